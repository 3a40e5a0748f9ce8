Partial Module PrimaryWindowTools

#Region "Toolbar management"

    ''' <summary>
    ''' Make a tool to begin a group
    ''' </summary>
    ''' <param name="m">Menu </param>
    Friend Sub SetToolBeginGroup(ByVal m As Object, ByVal c As AFTBarItem, ByVal BeginGroup As Boolean)
        c.Delimiter = BeginGroup
    End Sub

    ''' <summary>
    ''' Change if tool is visible by clicking on the tool.
    ''' </summary>
    Friend Sub ChangeVisibleToolbars()
        Try
            Try
            Catch ex As Exception
                ' nop
            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Set the lock state on most adjustable toolbars.
    ''' </summary>
    Friend Sub SetLockState(ByVal NewState As Integer)
        Select Case NewState
            ' -1 and 1 both show the lock buttons pressed.
            Case -1, 1
                FORMMenus.tb_Arrange_lock.Pressed = True
                FORMMenus.tb_Workspace_lock.Pressed = True
            Case 0
                FORMMenus.tb_Arrange_lock.Pressed = False
                FORMMenus.tb_Workspace_lock.Pressed = False
        End Select
        ' Stored even when NewState matched no case, which leaves the buttons as they were.
        MenuLockedState = NewState
    End Sub

    ''' <summary>
    ''' Gets the lock state.
    ''' </summary>
    ''' <returns>Returns the lock state index.</returns>
    Friend Function GetLockState() As Integer
        Return MenuLockedState
    End Function

    ''' <summary>
    ''' Enables all toolbar items.
    ''' </summary>
    Friend Sub EnableAllToolbarItems()
        Dim item As DevExpress.XtraBars.BarItem
        ' Every item registered with the bar manager, whether or not it sits on a bar.
        For Each item In FORMMenus.BarManager1.Items
            item.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Changes text to custom
    ''' </summary>
    Friend Sub SetCustomZoomText(ByRef otool As ComboBox, Optional ByRef NewText As String = "Custom...")
        ' get rid of last item
        otool.Items.RemoveAt(otool.Items.Count - 1)
        ' Takes the place of the removed last entry, so the item count stays the same. An empty
        ' list throws at the RemoveAt above.
        otool.Items.Add(NewText)

    End Sub

    ''' <summary>
    ''' Returns the string of the primary window for toolbar dropdown menu
    ''' </summary>
    Friend Function GetPrimaryWindowText(ByRef Index As Integer) As String
        Dim TheText As String = Nothing

        Select Case Index
            Case 1 ' Workspace
                TheText = "Workspace"
            Case 2 ' model data
                TheText = "Model Data"
            Case 3 ' output
                TheText = "Output"
            Case 4 ' Graph results
                TheText = "Graph Results"
            Case 5 ' visual reporting
                TheText = "Visual Report"
        End Select
        ' Nothing for any index outside 1 to 5.
        Return TheText
    End Function

#End Region

#Region "Arrange window toolbars"

#End Region

    ''' <summary>
    ''' Checks whether  the provided tool, and primary window combination 
    ''' for a existing row in the toolbar table that has the VISIBLE index ON
    ''' </summary>
    Private Function CheckToolVisible(ByRef PrimaryWindowIndex As Integer, ByRef ToolIndex As DevExpress.XtraBars.BarItemLink) As Integer
        ' These two items return 1 for every primary window. Any other item must be an AFTBarItem.
        If ToolIndex.Item Is FORMMDI.TGL_SimpleLayersView Or ToolIndex.Item Is FORMMDI.txt_LayersON Then ' don't remember this item
            ' always invisible
            Return 1 ' turn off
        Else
            Return CheckToolVisible(PrimaryWindowIndex, CType(ToolIndex.Item, AFTBarItem))
        End If
    End Function

    ''' <summary>
    ''' The toolbar table is not in the source; the main window's per-window toolbars stand for it,
    ''' numbered as PrimaryWindowEnum (tsb_Workspace 1 ... tsb_Optimization 6). The item shows in
    ''' the window when one of its links is on that window's toolbar, or when it is on no window's
    ''' toolbar. Returns 1 to show, 0 to hide.
    ''' </summary>
    Private Function CheckToolVisible(ByRef PrimaryWindowIndex As Integer, ByRef ToolIndex As AFTBarItem) As Integer
        Dim WindowBars() As DevExpress.XtraBars.Bar = {FORMMenus.tsb_Workspace, FORMMenus.tsb_Input, FORMMenus.tsb_Output, FORMMenus.tsb_Graph_Results, FORMMenus.tsb_Visual_Report, FORMMenus.tsb_Optimization}
        Dim OnAWindowBar As Boolean = False
        For BarIndex As Integer = 1 To WindowBars.Length
            For Each DLink As DevExpress.XtraBars.BarItemLink In WindowBars(BarIndex - 1).ItemLinks
                If DLink.Item Is ToolIndex Then
                    If BarIndex = PrimaryWindowIndex Then Return 1
                    OnAWindowBar = True
                End If
            Next
        Next
        Return If(OnAWindowBar, 0, 1)
    End Function

End Module
