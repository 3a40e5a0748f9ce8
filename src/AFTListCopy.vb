' Adds a per-control property that gives multi-select list boxes a right-click menu and Ctrl+A /
' Ctrl+C shortcuts for selecting all items and copying the selected ones to the clipboard. Setting
' the property for a control registers it in the hashtable and attaches its key and mouse
' handlers. After that, each event first checks the component-wide Enabled switch and then the
' control's own flag. The mouse and key handlers store the sender in CurrentControl, and SelectAll
' and copySelected then act on it, so they only work after a handler has set it.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Text
<ProvideProperty("AFTListCopyEnabled",GetType(System.Windows.Forms.Control))> Public Class AFTListCopy

	Inherits System.ComponentModel.Component
	Implements IExtenderProvider
		''' <summary>
		''' Per-control settings, stored as values in htProvidedProperties and keyed by the control.
		''' </summary>
		Private Class AFTListCopyProperties

			Public AFTListCopyEnabled As Boolean = True
		End Class


		Private menu As ContextMenu = New ContextMenu()
		''' <summary>
		''' A control appears here only after its property has been set, and its presence also means
		''' its event handlers are attached.
		''' </summary>
		Friend htProvidedProperties As Hashtable = New Hashtable()

Public  Sub New()
			'adding some MenuItems that should be displayed in the menu
			Dim mi As MenuItem = New MenuItem("Select All", AddressOf MenuSelectAll)
			Me.menu.MenuItems.Add(mi)
			mi = New MenuItem("Copy", AddressOf MenuCopy)
			Me.menu.MenuItems.Add(mi)
		End Sub

''' <summary>
''' Only ListBoxes in MultiSimple or MultiExtended mode get the property; single-selection list
''' boxes and all other controls return False.
''' </summary>
Public  Function CanExtend(ByVal extendee As Object) As Boolean Implements IExtenderProvider.CanExtend
			If TypeOf extendee Is ListBox Then
				If CType(extendee, ListBox).SelectionMode = SelectionMode.MultiSimple Or CType(extendee, ListBox).SelectionMode = SelectionMode.MultiExtended Then
					Return True
				Else
					Return False
				End If
			End If
			Return False
		End Function

''' <summary>Enable or disable Copy</summary>
<Description("Enable or disable Copy"), DefaultValue(True)> _
	Public Property Enabled() As Boolean
		Get
			Return mEnabled
		End Get
		Set(ByVal Value As Boolean)
			mEnabled = Value
		End Set
	End Property

		''' <summary>
		''' When False, every handler exits at once, whatever the per-control flag says.
		''' </summary>
		Private mEnabled As Boolean = True

		''' <summary>
		''' Settings are created and handlers attached together on first use, so a control gets one
		''' set of handlers however often its property is set.
		''' </summary>
		Private Function GetAddControl(ByVal ctrl As Control) As AFTListCopyProperties
			If Me.htProvidedProperties.Contains(ctrl) Then
				Return CType(Me.htProvidedProperties(ctrl), AFTListCopyProperties)
			Else
				Dim a As New AFTListCopyProperties()
				Me.htProvidedProperties.Add(ctrl, a)
				AddHandler ctrl.KeyPress, AddressOf Me.KeyPress
				AddHandler ctrl.KeyUp, AddressOf Me.KeyUp
				AddHandler ctrl.MouseDown, AddressOf Me.ControlClick
				Return a
			End If
		End Function
		<Category("_AFT")> _
		Public Function GetAFTListCopyEnabled(ByVal ctrl As Control) As Boolean
			If Me.htProvidedProperties.Contains(ctrl) Then
				Return CType(Me.htProvidedProperties(ctrl), AFTListCopyProperties).AFTListCopyEnabled
			End If
			Return True
		End Function
		<Category("_AFT")> _
		Public Sub SetAFTListCopyEnabled(ByVal ctrl As Control, ByVal value As Boolean)
			Me.GetAddControl(ctrl).AFTListCopyEnabled = value
		End Sub
		Private Sub KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
			If Not Me.Enabled OrElse Not Me.GetAFTListCopyEnabled(CType(sender, Control)) Then Exit Sub
			' Ctrl+A selects all and Ctrl+C copies; any other key release is marked handled.
			If (e.KeyCode = Keys.A Or e.KeyCode = Keys.C) And e.Control Then
				If e.KeyCode = Keys.A Then
					Me.CurrentControl = CType(sender, Control)
					Me.SelectAll()
				End If
				If e.KeyCode = Keys.C Then
					Me.CurrentControl = CType(sender, Control)
					Me.copySelected()
				End If
			Else
				e.Handled = True
			End If

		End Sub

		Private Sub KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
			If Not Me.Enabled OrElse Not Me.GetAFTListCopyEnabled(CType(sender, Control)) Then Exit Sub
			' While copying is enabled for the control, every character key press is marked
			' handled.
			e.Handled = True
		End Sub

		Private Sub ControlClick(ByVal sender As Object, ByVal e As MouseEventArgs)
			If Not Me.Enabled OrElse Not Me.GetAFTListCopyEnabled(CType(sender, Control)) Then Exit Sub
			If e.Button = System.Windows.Forms.MouseButtons.Right Then
				Me.CurrentControl = CType(sender, Control)
				' Cursor.Position is in screen coordinates, and converting it to client
				' coordinates opens the menu at the mouse pointer.
				menu.Show(CurrentControl, CurrentControl.PointToClient(Cursor.Position))
			End If
		End Sub
		Private CurrentControl As Control

		'select all the items in the ListBox
		Private Sub MenuSelectAll(ByVal sender As Object, ByVal e As System.EventArgs)
			If TypeOf Me.CurrentControl Is ListBox Then
				Me.SelectAll()
			End If
		End Sub
		Public Sub SelectAll()
			If Me.CurrentControl Is Nothing Then Exit Sub
			Dim lb As ListBox = CType(Me.CurrentControl, ListBox)
			' The selection is cleared, then each index from 0 to Count-1 is selected; with no
			' items the loop does not run.
			lb.SelectedIndices.Clear()
			Dim i As Int32
			For i = 0 To lb.Items.Count - 1
				lb.SetSelected(i, True)
			Next
		End Sub
		'method that executes on the Click event in the context menu
		'copy the selected items into the clipboard
		Private Sub MenuCopy(ByVal sender As Object, ByVal e As System.EventArgs)
			If Me.CurrentControl Is Nothing Then Exit Sub
			If TypeOf Me.CurrentControl Is ListBox Then
				Me.copySelected()
			End If

		End Sub
		Private Sub copySelected()
			Dim str As StringBuilder = New StringBuilder()
			Dim lb As ListBox = CType(Me.CurrentControl, ListBox)

			Dim itm As Object
			' Each selected item adds one line ending in CRLF, and non-string items add an empty
			' line, so selecting "a" and "b" gives "a" CRLF "b" CRLF.
			For Each itm In lb.SelectedItems
				If TypeOf itm Is String Then
					str = str.Append(itm & vbCrLf)
				Else
					str = str.Append(vbCrLf)
				End If

			Next
			' The clipboard is cleared even when nothing is selected, so an empty selection leaves
			' it empty.
			Clipboard.Clear()
			If str.Length > 0 Then
				Clipboard.SetText(str.ToString())
			End If
		End Sub

End Class
