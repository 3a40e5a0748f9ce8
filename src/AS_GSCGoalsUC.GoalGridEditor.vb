' Drives the goals grid of a goal seek and control user control. When a goal cell is about to be
' edited, it fills the shared drop-down editor with the choices valid for that column, or cancels
' editing of cells that do not apply. These choices are built from the goal type, object type,
' first tag and parameter cells already in the same row. The cell values are read as they stand at
' edit time. Other handlers hide the tooltip on right click, scroll the grid by hand on the mouse
' wheel, redraw a darkened overlay with a centred notice panel, and open a modal list of goal
' inconsistencies.
Option Explicit On
Partial Friend Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"
    ''' <summary>
    ''' Column indexes of the goals grid, counting from the fixed column at 0. The editor handler
    ''' also reads columns 2 and 3 by number, which are grdGoalColGoalType and grdGoalColObjType
    ''' here, so reordering members changes those reads too.
    ''' </summary>
    Private Enum grdGoalColEnum
        grdGoalColFixed
        grdGoalColApply
        grdGoalColGoalType
        grdGoalColObjType
        grdGoalColObjParameter
        grdGoalColOperator
        grdGoalColValue
        grdGoalColValueUnits
        grdGoalColObj1Tag
        grdGoalColObj1Location
        grdGoalColObj2Tag
        grdGoalColObj2Location
        grdGoalColTransientTable
        grdGoalColWeightingFactors
        ''' <summary>
        ''' Equal to the last column's index, 13, so it stays a valid upper bound only while it
        ''' names the final member.
        ''' </summary>
        grdGoalColMax = grdGoalColWeightingFactors
    End Enum
    ''' <summary>
    ''' Column indexes of a variables grid, laid out the same way from a fixed column at 0; Max
    ''' equals the upper bound column's index, 8.
    ''' </summary>
    Private Enum grdVarColEnum
        grdVarColFixed
        grdVarColApply
        grdVarColObjType
        grdVarColObjSpecificType
        grdVarColObjTag
        grdVarColObjParameter
        grdVarColObjLinkTag
        grdVarColObjLowerBound
        grdVarColObjUpperBound
        grdVarColMax = grdVarColObjUpperBound
    End Enum

#End Region

#Region "GRD_Goals controls"
    ''' <summary>
    ''' Runs as the grid prepares an editor for a cell. When that editor is the shared combo box, it
    ''' replaces the combo's items with the choices for that column and row, or sets e.Cancel so the
    ''' cell cannot be edited.
    ''' </summary>
    Private Sub GRD_Goals_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.SetupEditor
        ' Skipped while the control is loading; this exit comes before the cursor is changed, so
        ' nothing needs restoring.
        If LoadFlag = True Then Exit Sub
        Dim TempIndex, TempGoalIndex As Integer, AllGoalItems() As String
        Dim InfluenceFlag As Integer
        Dim TempCursor As Cursor
        Dim UnitsPerSecond As Boolean

        ' The previous cursor is kept so the Finally block can put it back, including after the
        ' early Exit Sub branches inside the Try.
        TempCursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try

        ' Stored in fields shared with the rest of the class; from here on FilledGoalRow is used
        ' to read the other cells of the same row.
        FilledGoalRow = e.Row
        FilledGoalCol = e.Col
        ' Columns using other editors are left untouched. The combo is cleared first so items from
        ' the previously edited column never remain.
        If GRD_Goals.ColumnCollection(e.Col).Editor Is CMB_GoalEditor Then
            ' GoalEditor has just been setup so populate appropriately
            CMB_GoalEditor.Items.Clear()
            Select Case FilledGoalCol
                ' Leaves with the combo empty but the edit not cancelled.
                Case grdGoalColEnum.grdGoalColApply
                    Exit Sub
                Case grdGoalColEnum.grdGoalColGoalType
                    ' The group choice is offered only while at least one valid group max/min or
                    ' group sum goal exists.
                    If NumValidGroupMaxMinGoals + NumValidGroupSumGoals > 0 Then
                        AllGoalItems = {DifferentialConstant, GroupConstant, PointConstant}
                    Else
                        AllGoalItems = {DifferentialConstant, PointConstant}
                    End If
                    CMB_GoalEditor.Items.AddRange(AllGoalItems)
                    ' Preselects the cell's current text; if that text is not in the list, IndexOf
                    ' gives -1, which leaves nothing selected.
                    CMB_GoalEditor.SelectedIndex = CMB_GoalEditor.Items.IndexOf(GRD_Goals.TextMatrix(e.Row, e.Col))
                Case grdGoalColEnum.grdGoalColObjType
                    ' Column 2 is the goal type. A type matching none of the cases leaves
                    ' InfluenceFlag at its default 0, the same list as a differential goal.
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 2)
                        Case DifferentialConstant
                            InfluenceFlag = 0
                        Case PointConstant
                            InfluenceFlag = 1
                        Case GroupConstant
                            InfluenceFlag = 2
                    End Select
                    ' The list builders return one string with items separated by |, which is
                    ' split here into combo items.
                    AllGoalItems = BuildComboListGoalObjects(InfluenceFlag).Split("|")
                    CMB_GoalEditor.Items.AddRange(AllGoalItems)
                Case grdGoalColEnum.grdGoalColObjParameter
                    ' Column 3 is the object type, and every branch below uses the same index
                    ' convention. A group max/min goal takes a sorted object type found from the
                    ' first tag cell, and a group sum goal uses -1. A pipe uses 0, and any other
                    ' object type is looked up as a junction type by name.
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 3)
                        Case GroupMaxMinConstant
                            TempIndex = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            AllGoalItems = BuildComboListGoalParameters(objtypesEnum.objtypeGroup, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case GroupSumConstant
                            TempIndex = -1
                            AllGoalItems = BuildComboListGoalParameters(objtypesEnum.objtypeGroup, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case PipeConstant
                            TempIndex = 0
                            AllGoalItems = BuildComboListGoalParameters(objtypesEnum.objtypePipe, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case Else
                            TempIndex = GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            AllGoalItems = BuildComboListGoalParameters(objtypesEnum.objtypeJct, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                    End Select
                ' Both tag columns share one list. For group max/min the type is still taken from
                ' the first tag cell, even when the second tag is being edited.
                Case grdGoalColEnum.grdGoalColObj1Tag, grdGoalColEnum.grdGoalColObj2Tag
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 3)
                        Case GroupMaxMinConstant
                            TempIndex = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            AllGoalItems = BuildComboListGoalTags(objtypesEnum.objtypeGroup, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case GroupSumConstant
                            TempIndex = -1
                            AllGoalItems = BuildComboListGoalTags(objtypesEnum.objtypeGroup, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case PipeConstant
                            TempIndex = 0
                            AllGoalItems = BuildComboListGoalTags(objtypesEnum.objtypePipe, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case Else
                            TempIndex = GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            AllGoalItems = BuildComboListGoalTags(objtypesEnum.objtypeJct, TempIndex).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                    End Select
                Case grdGoalColEnum.grdGoalColObj1Location, grdGoalColEnum.grdGoalColObj2Location
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 3)
                        Case GroupMaxMinConstant
                            TempIndex = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            ' The parameter text becomes a goal index within the chosen type. When
                            ' that goal has no in/out distinction, the edit is cancelled rather
                            ' than shown with an empty list.
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(TempIndex, TempGoalIndex) Then
                                AllGoalItems = BuildComboListGoalInOut(TempIndex, TempGoalIndex).Split("|")
                                CMB_GoalEditor.Items.AddRange(AllGoalItems)
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        ' Group sum goals never have an editable location.
                        Case GroupSumConstant
                            e.Cancel = True
                            Exit Sub
                        Case PipeConstant
                            TempIndex = 0
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(TempIndex, TempGoalIndex) Then
                                AllGoalItems = BuildComboListGoalInOut(TempIndex, TempGoalIndex).Split("|")
                                CMB_GoalEditor.Items.AddRange(AllGoalItems)
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case Else
                            TempIndex = GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            If GetGSCGoalInOutType(TempIndex, TempGoalIndex) Then
                                AllGoalItems = BuildComboListGoalInOut(TempIndex, TempGoalIndex).Split("|")
                                CMB_GoalEditor.Items.AddRange(AllGoalItems)
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                    End Select
                ' Only group max/min goals take a comparison operator, offered as greater or
                ' lesser; every other object type cancels the edit.
                Case grdGoalColEnum.grdGoalColOperator
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 3)
                        Case GroupMaxMinConstant
                            CMB_GoalEditor.Items.Add(GreaterConstant)
                            CMB_GoalEditor.Items.Add(LesserConstant)
                        Case Else
                            e.Cancel = True
                            Exit Sub
                    End Select
                ' No items are added here, so the combo stays empty and the width step below is
                ' skipped.
                Case grdGoalColEnum.grdGoalColValue
                    TempIndex = 1
                Case grdGoalColEnum.grdGoalColValueUnits
                    Select Case GRD_Goals.TextMatrix(FilledGoalRow, 3)
                        Case GroupMaxMinConstant
                            TempIndex = GetGroupSortedObjTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObj1Tag))
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            ' Group goals always get units without the per-second form. Pipe and
                            ' junction goals instead pass whether the row is a differential goal.
                            UnitsPerSecond = False
                            AllGoalItems = BuildComboListGoalUnits(objtypesEnum.objtypeGroup, TempIndex, TempGoalIndex, UnitsPerSecond).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case GroupSumConstant
                            TempIndex = -1
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            UnitsPerSecond = False
                            AllGoalItems = BuildComboListGoalUnits(objtypesEnum.objtypeGroup, TempIndex, TempGoalIndex, UnitsPerSecond).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case PipeConstant
                            TempIndex = 0
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            UnitsPerSecond = IsDifferentialGoal(FilledGoalRow)
                            AllGoalItems = BuildComboListGoalUnits(objtypesEnum.objtypePipe, TempIndex, TempGoalIndex, UnitsPerSecond).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                        Case Else
                            TempIndex = GetJctTypeFromName(GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjType))
                            TempGoalIndex = GetGSCGoalIndexFromText(TempIndex, GRD_Goals.TextMatrix(FilledGoalRow, grdGoalColEnum.grdGoalColObjParameter))
                            UnitsPerSecond = IsDifferentialGoal(FilledGoalRow)
                            AllGoalItems = BuildComboListGoalUnits(objtypesEnum.objtypeJct, TempIndex, TempGoalIndex, UnitsPerSecond).Split("|")
                            CMB_GoalEditor.Items.AddRange(AllGoalItems)
                    End Select
                Case grdGoalColEnum.grdGoalColTransientTable
                    ' The transient table column offers only the single null choice.
                    CMB_GoalEditor.Items.Add(NullConstant)
            End Select

            ' setup max width of combo list so that it matches max text length
            If CMB_GoalEditor.Items.Count > 0 Then
                ' Items are measured with the combo's own Graphics and font so the width follows
                ' how they are drawn, each width rounded by CInt.
                Dim g As System.Drawing.Graphics = CMB_GoalEditor.CreateGraphics()
                Dim sTemp As String, iTemp As Integer
                ' Resetting to 1 lets the width shrink to fit this list instead of keeping a wider
                ' one from an earlier column. The padding is added once after the widest item is
                ' found, so items 100 and 110 px wide, with a 17 px scroll bar and more items than
                ' MaxDropDownItems, end at 132.
                CMB_GoalEditor.DropDownWidth = 1
                For Each sTemp In CMB_GoalEditor.Items
                    iTemp = CInt(g.MeasureString(sTemp, CMB_GoalEditor.Font).Width)
                    If CMB_GoalEditor.DropDownWidth < iTemp Then
                        CMB_GoalEditor.DropDownWidth = iTemp
                    End If
                Next
                If CMB_GoalEditor.Items.Count > CMB_GoalEditor.MaxDropDownItems Then CMB_GoalEditor.DropDownWidth += SystemInformation.VerticalScrollBarWidth + 5
                ' Graphics from CreateGraphics holds a device context, so it is released as soon
                ' as measuring ends.
                g.Dispose()
            End If
        End If

        Finally
            ' Runs on normal completion, on each Exit Sub inside the Try and on exceptions, so the
            ' wait cursor does not persist.
            Cursor.Current = TempCursor
        End Try
    End Sub

    Private Sub GRD_Goals_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Goals.MouseUp
        ' A right click hides the shared global tooltip.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    Private Sub GRD_Goals_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Goals.MouseWheel
        ' manually implement scroll bar in here as it seems scroll bar stops responding if started off in scroll
        With GRD_Goals
            ' Each wheel event moves five rows whatever the size of Delta. Scrolling up happens
            ' only while TopRow is at least 1, and scrolling down only while the bottom visible
            ' row is below the row count.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
#End Region

#Region "Private subs"

    Private Sub AS_GSCGoalsUC_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' refresh overlay as appropriate
        If LoadFlag = True Then Exit Sub
        ' The overlay is rebuilt on resize only when there are no pipes or no junctions.
        If MaxPipeIndex = 0 Or MaxJctIndex = 0 Then
            RefreshOverlay()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a darkened snapshot of the control with a notice panel centred on top.
    ''' </summary>
    Private Sub RefreshOverlay()
        ' Both overlay parts are hidden before capturing, so the new snapshot shows the control
        ' beneath rather than the previous overlay.
        PictureBox1.Visible = False
        PNL_NoPipesJcts.Visible = False
        Dim OldImage As System.Drawing.Image = PictureBox1.Image
        PictureBox1.Image = Graphics.DarkenImage(Graphics.CaptureControlAsImage(Me), 50)
        ' The old image is disposed only after the PictureBox holds the new one, so the box never
        ' points at a disposed image.
        If OldImage IsNot Nothing Then OldImage.Dispose()
        PictureBox1.Visible = True
        PictureBox1.Dock = DockStyle.Fill
        PNL_NoPipesJcts.BringToFront()
        ' The panel is 400 pixels narrower and shorter than the control and is centred using
        ' floored halves. For example, a 1000 by 800 control gives a 600 by 400 panel at (200,
        ' 200).
        PNL_NoPipesJcts.Size = New Size(Me.Width - 400, Me.Height - 400)
        PNL_NoPipesJcts.Location = New Point(CInt(Int((Me.Width / 2) - (PNL_NoPipesJcts.Width / 2))), CInt(Int((Me.Height / 2) - (PNL_NoPipesJcts.Height / 2))))
        ' The label is centred inside the panel the same way, using its current size.
        Label1.Location = New Point(CInt(Int((PNL_NoPipesJcts.Width / 2) - (Label1.Width / 2))), CInt(Int((PNL_NoPipesJcts.Height / 2) - (Label1.Height / 2))))
        PNL_NoPipesJcts.Visible = True
    End Sub
#End Region

#Region "Label Click events"

    ''' <summary>
    ''' Handles clicks on the undefined icon, the errors label and the errors panel alike.
    ''' </summary>
    Private Sub ShowErrors(ByVal sender As Object, ByVal e As System.EventArgs) Handles PIC_Undefined.Click, LBL_Errors.Click, PNL_Errors.Click
        Dim Errors As String, InfoForm As General_Info_Form
        ' Text of the undefined items for the goals section, which AddStringArrayToListBox loads
        ' into the form's list box.
        Errors = GoalsData.GSCUndefinedText(AnalysisSetup.Section.GSC_Goals)
        InfoForm = New General_Info_Form
        With InfoForm
            .Text = "Goals Inconsistencies"
            .HelpTopic = HelpSource.HelpEnum.Goal_Seek_And_Control_Inconsistencies
            AddStringArrayToListBox(.LST_Info, Errors, True)
            .ShowData(0, 0, True)
        End With
        ' Shown modally; a form shown with ShowDialog is not disposed on closing, so it is
        ' disposed explicitly once the dialog returns.
        InfoForm.ShowDialog()
        InfoForm.Dispose()
    End Sub

#End Region


End Class
