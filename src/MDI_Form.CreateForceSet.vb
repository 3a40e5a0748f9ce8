Partial Friend Class MDI_Form

    ''' <summary>
    ''' Force sets hold no data in this program (Read_INI_ForceSets reads nothing), so creating one
    ''' does nothing, like the other menu routines of features this program leaves out.
    ''' </summary>
    Friend Sub CreateForceSet()
    End Sub

    ''' <summary>
    ''' The mode items the model checks read (liquids, natural gas, steam, air, whole object), by
    ''' submenu number. They are menu items kept in memory and start unchecked.
    ''' </summary>
    Private mSubmenus As New Dictionary(Of Integer, MDISubmenu)
    Friend ReadOnly Property Submenu(ByVal Index As Integer) As MDISubmenu
        Get
            If Not mSubmenus.ContainsKey(Index) Then mSubmenus.Add(Index, New MDISubmenu)
            Return mSubmenus(Index)
        End Get
    End Property

    Friend Class MDISubmenu
        Private mItems As New Dictionary(Of FANSModeEnum, ToolStripMenuItem)
        Friend ReadOnly Property Submenu_Item(ByVal Mode As FANSModeEnum) As ToolStripMenuItem
            Get
                If Not mItems.ContainsKey(Mode) Then mItems.Add(Mode, New ToolStripMenuItem(Mode.ToString))
                Return mItems(Mode)
            End Get
        End Property
    End Class
End Class
