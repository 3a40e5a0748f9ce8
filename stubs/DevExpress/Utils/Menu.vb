' Stand-in for DevExpress.Utils.Menu: menu items (DXMenuItem, DXMenuCheckItem, DXSubMenuItem,
' DXPopupMenu) that are shown as a Windows Forms context menu.

Namespace DevExpress.Utils.Menu

    Public Class DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            If click IsNot Nothing Then AddHandler Me.Click, click
        End Sub
        Public Sub New(caption As String, click As EventHandler, image As Image)
            Me.New(caption, click)
            Me.Image = image
        End Sub

        Public Event Click As EventHandler

        Public Property Caption As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Property BeginGroup As Boolean
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True

        ''' <summary>Raises Click, as a choice of this item does.</summary>
        Public Overridable Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The Windows Forms menu item that shows this item.</summary>
        Friend Overridable Function CreateToolStripItem() As ToolStripItem
            Dim mi As New ToolStripMenuItem(Caption, Image)
            mi.Enabled = Enabled
            AddHandler mi.Click, Sub(s, e) OnClick()
            Return mi
        End Function
    End Class

    Public Class DXMenuCheckItem
        Inherits DXMenuItem

        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub
        Public Sub New(caption As String, check As Boolean)
            MyBase.New(caption)
            _checked = check
        End Sub

        Public Event CheckedChanged As EventHandler
        Private _checked As Boolean

        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If _checked = value Then Return
                _checked = value
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>A choice toggles the check, then raises Click.</summary>
        Public Overrides Sub OnClick()
            Checked = Not Checked
            MyBase.OnClick()
        End Sub

        Friend Overrides Function CreateToolStripItem() As ToolStripItem
            Dim mi As ToolStripMenuItem = DirectCast(MyBase.CreateToolStripItem(), ToolStripMenuItem)
            mi.Checked = Checked
            Return mi
        End Function
    End Class

    Public Class DXMenuItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of DXMenuItem)
    End Class

    Public Class DXSubMenuItem
        Inherits DXMenuItem

        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        Public ReadOnly Property Items As New DXMenuItemCollection()

        Friend Overrides Function CreateToolStripItem() As ToolStripItem
            Dim mi As New ToolStripMenuItem(Caption, Image)
            mi.Enabled = Enabled
            FillItems(mi.DropDownItems, Items)
            Return mi
        End Function

        Friend Shared Sub FillItems(target As ToolStripItemCollection, items As IEnumerable(Of DXMenuItem))
            For Each it As DXMenuItem In items
                If Not it.Visible Then Continue For
                If it.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator())
                target.Add(it.CreateToolStripItem())
            Next
        End Sub
    End Class

    ''' <summary>A menu of items that pops up at a point of a control.</summary>
    Public Class DXPopupMenu
        Inherits DXSubMenuItem

        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        ''' <summary>Shows the items as a context menu at a point in the control's client area.</summary>
        Public Overridable Sub ShowPopup(control As Control, pt As Point)
            ' A new ContextMenuStrip is built on each call and disposed after it closes. The
            ' disposal is queued with BeginInvoke so that the Closed handler finishes first.
            ' DevExpress shows this menu through its own skinned popup, not a Windows Forms
            ' context menu.
            Dim cms As New ContextMenuStrip()
            FillItems(cms.Items, Items)
            AddHandler cms.Closed, Sub(s, e) cms.BeginInvoke(New MethodInvoker(AddressOf cms.Dispose))
            cms.Show(control, pt)
        End Sub
    End Class

End Namespace
