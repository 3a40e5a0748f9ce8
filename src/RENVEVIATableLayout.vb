Imports System.Windows.Forms

''' <summary>
''' This is a two-column property table with labels in column 0 and values in column 1. While
''' RENVEVIAPerformLayout is True, every layout pass restyles the cells and resizes the panel to the
''' sum of its row heights.
''' </summary>
Public Class RENVEVIATableLayout
	Inherits TableLayoutPanel
	Public Property RENVEVIAControlborder As Integer = 1
	Public Property RENVEVIAControlPadding As Integer = 4
	Public Property RENVEVIAColorLeft As Color = Color.Gainsboro
	Public Property RENVEVIAColorRight As Color = Color.FromArgb(232, 232, 232)
	Public Property RENVEVIACellHeight As Integer = 20
	Public Property RENVEVIAPerformLayout As Boolean = False
	Public Property RENVEVIAHeightAdjust As Integer = 1
  Private leftWidthPCT As Single = 0.0
  Private StartSplit As Drawing.Point

	Protected Overrides Sub OnLayout(levent As Windows.Forms.LayoutEventArgs)
		' Base layout runs first so GetCellPosition reflects the current cell positions.
		MyBase.OnLayout(levent)
		If RENVEVIAPerformLayout Then
			Try
				' This stops the margin, dock and padding changes below from starting nested
				' layouts. ResumeLayout sits in Finally so an exception cannot leave layout
				' suspended.
				Me.SuspendLayout()
				'fix cells
				For Each ctrl As Control In MyBase.Controls
					' A failure on one control skips only that control.
					Try
						Dim ctrlPos As TableLayoutPanelCellPosition = GetCellPosition(ctrl)
						If Not ctrl.Dock = DockStyle.Fill Then
							ctrl.Dock = System.Windows.Forms.DockStyle.Fill
						End If
						If ctrlPos.Column = 0 Then
							ctrl.Padding = New Windows.Forms.Padding(RENVEVIAControlPadding)
							If TypeOf (ctrl) Is Label AndAlso CType(ctrl, Label).AutoSize Then
								CType(ctrl, Label).AutoSize = False
							End If
							If TypeOf ctrl Is ListBox Or TypeOf ctrl Is Panel Then
								'this one doesn't need a margin
							Else
							End If
							' Only the last row gets a bottom margin. Every other row relies on
							' the top margin of the row below, so each line between rows is
							' RENVEVIAControlborder wide rather than double.
							If ctrlPos.Row < RowCount - 1 Then
								' Each value is compared before it is assigned, so a pass that
								' finds nothing to change sets nothing.
								If Not ctrl.Margin.Left = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Top = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Right = 0 _
								 Or Not ctrl.Margin.Bottom = 0 Then
									ctrl.Margin = New System.Windows.Forms.Padding(RENVEVIAControlborder, RENVEVIAControlborder, 0, 0)
								End If
							Else
								If Not ctrl.Margin.Left = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Top = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Right = 0 _
								 Or Not ctrl.Margin.Bottom = RENVEVIAControlborder Then
									ctrl.Margin = New System.Windows.Forms.Padding(RENVEVIAControlborder, RENVEVIAControlborder, 0, RENVEVIAControlborder)
								End If
							End If

						Else
							'paint color
							If TypeOf (ctrl) Is Label Or TypeOf (ctrl) Is TextBox Then
								If ctrl.Padding.Left <> 0 _
					 				Or Not ctrl.Padding.Top = RENVEVIAControlPadding _
					 				Or Not ctrl.Padding.Right = RENVEVIAControlPadding _
					 				Or Not ctrl.Padding.Bottom = RENVEVIAControlPadding Then
									ctrl.Padding = New Windows.Forms.Padding(0, RENVEVIAControlPadding, RENVEVIAControlPadding, RENVEVIAControlPadding)
								End If
							End If
							' A collapsed drop-down header takes the value-column colour, and an
							' expanded one takes the label-column colour.
							If TypeOf ctrl Is RENVEVIATableLayoutDropDown Then
								If CType(ctrl, RENVEVIATableLayoutDropDown).RENVEVIACollapse Then
									ctrl.BackColor = RENVEVIAColorRight
								Else
									ctrl.BackColor = RENVEVIAColorLeft
								End If
							End If
							' Value cells get a right margin but label cells do not, so the line
							' between the columns is also single width.
							If ctrlPos.Row < RowCount - 1 Then
								If Not ctrl.Margin.Left = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Top = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Right = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Bottom = 0 Then
									ctrl.Margin = New System.Windows.Forms.Padding(RENVEVIAControlborder, RENVEVIAControlborder, RENVEVIAControlborder, 0)
								End If
							Else
								If Not ctrl.Margin.Left = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Top = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Right = RENVEVIAControlborder _
								 Or Not ctrl.Margin.Bottom = RENVEVIAControlborder Then
									ctrl.Margin = New System.Windows.Forms.Padding(RENVEVIAControlborder, RENVEVIAControlborder, RENVEVIAControlborder, RENVEVIAControlborder)
								End If
							End If
						End If
						If TypeOf ctrl Is ComboBox Then
							' A ComboBox with a Tag keeps its own styles.
							If ctrl.Tag Is Nothing Then
								Dim cbo As ComboBox = CType(ctrl, ComboBox)
								' FlatStyle 0 is FlatStyle.Flat, and DropDownStyle 2 is
								' ComboBoxStyle.DropDownList.
								If Not cbo.FlatStyle = 0 Then
									cbo.FlatStyle = FlatStyle.Flat
								End If
								If Not cbo.DropDownStyle = 2 Then
									cbo.DropDownStyle = ComboBoxStyle.DropDownList
								End If
							End If
						End If
						If TypeOf ctrl Is TextBox Then
							Dim tb As TextBox = CType(ctrl, TextBox)
							If Not tb.TextAlign = 0 Then
								tb.TextAlign = HorizontalAlignment.Left
							End If
						End If
						' For visible value cells and for label cells spanning both columns, the
						' loop below overwrites this with Absolute.
						If Not RowStyles(ctrlPos.Row).SizeType = SizeType.AutoSize Then
							RowStyles(ctrlPos.Row).SizeType = SizeType.AutoSize
						End If
						ctrl.Invalidate()
						' Removing before adding keeps a single handler across repeated layout
						' passes.
						RemoveHandler ctrl.MouseMove, AddressOf CtrlMouseMove
						AddHandler ctrl.MouseMove, AddressOf CtrlMouseMove
					Catch ex As Exception

					End Try
				Next
				'resize table layout
				Dim totalHeight As Integer = 0
				' Each row is counted once, either through its value cell or through a label
				' spanning two columns. Example with 20 px controls and a border of 1 over three
				' rows: 21 + 21 + 22 = 64, so the height is 65 with RENVEVIAHeightAdjust at 1.
				For Each ctrl As Control In MyBase.Controls
					Dim ctrlPos As TableLayoutPanelCellPosition = GetCellPosition(ctrl)
					If ctrlPos.Column = 1 And ctrl.Visible Then
						totalHeight += ctrl.Height + ctrl.Margin.Top + ctrl.Margin.Bottom
						MyBase.RowStyles(ctrlPos.Row).SizeType = SizeType.Absolute
						MyBase.RowStyles(ctrlPos.Row).Height = ctrl.Height + ctrl.Margin.Top
					ElseIf ctrlPos.Column = 0 And GetColumnSpan(ctrl) = 2 Then
						totalHeight += ctrl.Height + ctrl.Margin.Top + ctrl.Margin.Bottom
						MyBase.RowStyles(ctrlPos.Row).SizeType = SizeType.Absolute
						MyBase.RowStyles(ctrlPos.Row).Height = ctrl.Height + ctrl.Margin.Top
					End If
				Next
				If Not Me.Height = (totalHeight + RENVEVIAHeightAdjust) Then
					Me.Height = (totalHeight + RENVEVIAHeightAdjust)
				End If
				' Column 1 takes the remaining width. It is left unchanged when that width would
				' be zero or less.
				If ColumnStyles(1).Width <> Me.Width - ColumnStyles(0).Width Then
					If Me.Width - ColumnStyles(0).Width > 0 Then
						ColumnStyles(1).Width = Me.Width - ColumnStyles(0).Width
					End If
				End If

			Catch ex As Exception
			Finally
				Me.ResumeLayout()
			End Try
		End If
	End Sub
	Private Sub ComboBoxKeyPress(sender As Object, e As KeyEventArgs)
		e.Handled = True
		e.SuppressKeyPress = True
		CType(sender, ComboBox).DroppedDown = True
	End Sub
	Private Sub ComboBoxEnter(sender As Object, e As EventArgs)
		CType(sender, ComboBox).SelectedText = ""
		If CType(sender, ComboBox).DroppedDown Then
			CType(sender, ComboBox).DroppedDown = True
		Else
			CType(sender, ComboBox).DroppedDown = True
		End If
	End Sub
	''' <summary>
	''' Child controls keep the default cursor, so the split cursor only appears over the panel
	''' itself.
	''' </summary>
	Private Sub CtrlMouseMove(o As Object, e As System.Windows.Forms.MouseEventArgs)
		o.Cursor = Cursors.Default
	End Sub
  Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
    MyBase.OnMouseMove(e)
    ' lock splitter position
    Dim Column1 As ColumnStyle = ColumnStyles(0)
    Dim Column2 As ColumnStyle = ColumnStyles(1)
    ' Dragging keeps the divider at least 10 px from either edge. Example at width 300: X 5 gives
    ' 10/290, and X 295 gives 290/10.
    If e.Button = Windows.Forms.MouseButtons.Left AndAlso Not StartSplit.IsEmpty Then
		If e.X < 10 Then
			Column1.Width = 10
			Column2.Width = Me.Width - 10
		ElseIf e.X > Me.Width - 10 Then
			Column1.Width = Me.Width - 10
			Column2.Width = 10
		Else
			Column1.Width = e.X
			Column2.Width = Me.Width - e.X
		End If

	ElseIf e.Button = System.Windows.Forms.MouseButtons.None Then
      ' change cursor when hovering over splitter
      If e.X < Column1.Width + 2 And e.X > Column1.Width - 2 Then
        Me.Cursor = Cursors.VSplit
      Else
        Me.Cursor = Cursors.Default
      End If
    End If
  End Sub

  Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
    MyBase.OnMouseDown(e)
    ' if grabbing the splitter, get the start position
    If Me.Cursor = Cursors.VSplit Then StartSplit = e.Location Else StartSplit = Drawing.Point.Empty
  End Sub
End Class

''' <summary>
''' A label used as a collapsible header. While collapsed, it lists the items chosen in
''' RENVEVIAListControl. While expanded, it shows RENVEVIAExpandText and reveals the linked controls.
''' </summary>
Public Class RENVEVIATableLayoutDropDown
	Inherits Label
	Public Property RENVEVIACollapseButton As New Label
	Public Property RENVEVIACollapseControlRight As Control
	Public Property RENVEVIACollapseControlLeft As Control
	Public Property RENVEVIAListControl As Control
	Public Property RENVEVIACollapseText As String = "<none>"
	Public Property RENVEVIAExpandText As String = "Select Items Below:"
	Public Property RENVEVIADisplayAllItems As Boolean = False
	Public Event Collapse(collapsed As Boolean)
	Private mCollapse As Boolean = True
	Private mButtonFont As Drawing.Font
	Friend Property RENVEVIACollapse As Boolean
		Get
			Return mCollapse
		End Get
		Set(value As Boolean)
			mCollapse = value
			If mCollapse Then
				RENVEVIACollapseButton.Text = "+"
				' UpdateText writes Text only while collapsed, so it must run after mCollapse is
				' set.
				UpdateText()
				If Me.DesignMode Then
					'don't update right control in design mode, because it sets the control
					'not visible which in turn shows when at design time
					'not a huge issue, but it is annoying
				Else
					If RENVEVIACollapseControlLeft IsNot Nothing Then
						RENVEVIACollapseControlLeft.Visible = False
					End If
					If RENVEVIACollapseControlRight IsNot Nothing Then
						RENVEVIACollapseControlRight.Visible = False
					End If
				End If
			Else
				RENVEVIACollapseButton.Text = "-"
				If RENVEVIACollapseControlLeft IsNot Nothing Then
					RENVEVIACollapseControlLeft.Visible = True
				End If
				If RENVEVIACollapseControlRight IsNot Nothing Then
					RENVEVIACollapseControlRight.Visible = True
				End If
				Me.Text = RENVEVIAExpandText
			End If
			Try
				' Parent layout lets RENVEVIATableLayout recompute row heights and the header
				' colour for the new state.
				Me.PerformLayout()
				If Me.Parent IsNot Nothing Then
					Me.Parent.PerformLayout()
					Me.Parent.Invalidate()
					Me.Parent.Parent.Invalidate()
				End If
			Catch ex As Exception

			End Try
		End Set
	End Property
	''' <summary>
	''' The list control must be an RENVEVIACheckedListBox, an RENVEVIAListBox or a classic FlexGrid
	''' whose checks are in column 0 and names in column 1. Any other case throws in a cast, and
	''' Text is left unchanged.
	''' </summary>
	Friend Sub UpdateText()
		Dim s As String = ""

    If (Me.RENVEVIAListControl Is Nothing) Then Exit Sub

		Try
			Dim i As Integer = 0
      If RENVEVIADisplayAllItems Then
        ' update text with all items whether they are selected or not
        If TypeOf Me.RENVEVIAListControl Is CheckedListBox Then
          Dim CList As RENVEVIACheckedListBox = CType(Me.RENVEVIAListControl, RENVEVIACheckedListBox)
          For Each item As AFTListItem In CList.Items
            s &= item.Name & vbCrLf
            i += 1
          Next
        ElseIf TypeOf Me.RENVEVIAListControl Is ListBox Then
          Dim CList As RENVEVIAListBox = CType(Me.RENVEVIAListControl, RENVEVIAListBox)
          For Each item As AFTListItem In CList.Items
            s &= item.Name & vbCrLf
            i += 1
          Next
        ElseIf TypeOf Me.RENVEVIAListControl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
          Dim grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(Me.RENVEVIAListControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
          ' All grid rows from 0 are read, including any fixed rows.
          For r As Integer = 0 To grid.Rows - 1
            s &= grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, r, 1) & vbCrLf
            i += 1
          Next
        End If
      Else
        ' update text with only selected items
        If TypeOf Me.RENVEVIAListControl Is CheckedListBox Then
          Dim CList As RENVEVIACheckedListBox = CType(Me.RENVEVIAListControl, RENVEVIACheckedListBox)
          For Each item As AFTListItem In CList.CheckedItems
            s &= item.Name & vbCrLf
            i += 1
          Next
        ElseIf TypeOf Me.RENVEVIAListControl Is ListBox Then
          Dim CList As RENVEVIAListBox = CType(Me.RENVEVIAListControl, RENVEVIAListBox)
          For Each item As AFTListItem In CList.SelectedItems
            s &= item.Name & vbCrLf
            i += 1
          Next
        ElseIf TypeOf Me.RENVEVIAListControl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
          Dim grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = CType(Me.RENVEVIAListControl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
          For r As Integer = 0 To grid.Rows - 1
            If grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, r, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
              s &= grid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, r, 1) & vbCrLf
              i += 1
            End If
          Next
        End If
      End If
      ' Example: 7 chosen items show the first 5 names followed by ...<more>.
      If i > 5 Then
        'show only the first 5 and then <more>
        Dim NameLines() As String = s.Split(vbCrLf)
        s = ""
        For x As Integer = 0 To 4
          s &= NameLines(x)
        Next
        s &= "...<more>"
      End If
      ' Tabs in names are shown as two spaces.
      s = s.Replace(vbTab, "  ")
      If mCollapse Then
        ' An empty choice shows RENVEVIACollapseText.
        If s = "" Then
          Me.Text = RENVEVIACollapseText
        Else
          Me.Text = s
        End If

      End If
		Catch ex As Exception

		End Try
	End Sub
	Public Sub New()
		MyBase.Controls.Add(RENVEVIACollapseButton)
		AddHandler RENVEVIACollapseButton.Click, AddressOf ButtonClick
		' Clicking either the header or the +/- button toggles the state.
		AddHandler Me.Click, AddressOf ButtonClick
		' Set through the property so the button text and the linked controls start out collapsed.
		' UpdateText returns early here because no list control is set yet.
		RENVEVIACollapse = True
	End Sub
	Protected Overrides Sub OnLayout(levent As Windows.Forms.LayoutEventArgs)
		MyBase.OnLayout(levent)
		RENVEVIACollapseButton.Width = 16
		RENVEVIACollapseButton.Padding = New Windows.Forms.Padding(0, 4, 0, 0)
		' The font is rebuilt from the label's font on every pass, so it follows font changes.
		' An equal font is not taken by the button, so it is dropped and the one in use is kept.
		Dim newFont As New Drawing.Font(MyBase.Font, Drawing.FontStyle.Bold)
		If newFont.Equals(mButtonFont) Then
			newFont.Dispose()
		Else
			Dim oldFont As Drawing.Font = mButtonFont
			mButtonFont = newFont
			RENVEVIACollapseButton.Font = mButtonFont
			If oldFont IsNot Nothing Then oldFont.Dispose()
		End If
		RENVEVIACollapseButton.Dock = DockStyle.Right
	End Sub
	Private Sub ButtonClick(sender As Object, e As EventArgs)
		RENVEVIACollapse = Not RENVEVIACollapse
		' The event carries the new state, raised after it has been applied.
		RaiseEvent Collapse(RENVEVIACollapse)
	End Sub
End Class
