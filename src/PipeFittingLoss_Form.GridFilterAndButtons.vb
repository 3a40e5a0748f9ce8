' Filters the per-category fitting loss grids and handles this dialog's buttons. FilterGrid reads
' the grid's Tag as a category, builds a string of source letters from that category's check boxes
' and passes it to CollapseGridToUsed, then re-runs the valve or other type-combo handler.
' Deleting from the summary list goes by category to DeleteLossItemFromGrid, which blanks grid
' cells, lets AddLoss_Grids_AfterEdit update the totals and then calls LoadSummaryData. The arrays
' mvarCatCount, mvarCatTotalCount and mvarTotalCatK are indexed by category number. Option Compare
' Text makes the "=" string tests below case-insensitive, so "I" also matches "i".
Option Compare Text

#Region "Imports"

#End Region

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "

#End Region

#Region "Local Methods"

#Region "Fill Grid List"

    ''' <summary>
    ''' Each category tab has its own set of source check boxes, and the grid's Tag decides which
    ''' set is read. Every ticked box appends that source's letter in a fixed order (user, Crane,
    ''' Idelchik, Miller, Darby3K, other as present), so ticking user and Crane on the bends tab
    ''' gives the user letter followed by the Crane letter. The favorites box turns ShowType into 3;
    ''' otherwise it stays -1.
    ''' </summary>
    Private Sub FilterGrid(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Dim Sources As String
        Dim ShowType As Integer

        ' Only in EXE_Mode does a failing step get skipped so the rest of the filter still runs;
        ' otherwise errors surface normally.
        If EXE_Mode Then On Error Resume Next

        Sources = ""
        ShowType = -1

        ' A grid whose Tag matches none of these categories keeps an empty source string and
        ' ShowType -1.
        Select Case LocalGrid.Tag
            Case FittingLossItem.addlossCatEnum.addlossCatElbow
                If CHK_Bend_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Bend_Crane.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceCrane)
                If CHK_Bend_Darby3K.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceDarby3K)
                If CHK_ShowFavorites_Bend.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatValve
                If CHK_Valve_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Valve_Crane.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceCrane)
                If CHK_Valve_Idelchik.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik)
                If CHK_Valve_Miller.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceMiller)
                If CHK_Valve_Darby3K.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceDarby3K)
                If CHK_ShowFavorites_Valve.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                If CHK_CheckValve_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_CheckValve_Crane.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceCrane)
                If CHK_CheckValve_Idelchik.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik)
                If CHK_CheckValve_Miller.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceMiller)
                If CHK_CheckValve_Darby3K.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceDarby3K)
                If CHK_ShowFavorites_CheckValve.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                If CHK_Orifice_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Orifice_Crane.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceCrane)
                If CHK_Orifice_Idelchik.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik)
                If CHK_Orifice_Miller.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceMiller)
                If CHK_ShowFavorites_Orifice.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                If CHK_Entrance_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Entrance_Crane.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceCrane)
                If CHK_ShowFavorites_Entrance.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatOther
                If CHK_Other_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Other_Idelchik.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik)
                If CHK_Other_Miller.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceMiller)
                If CHK_ShowFavorites_Other.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

            Case FittingLossItem.addlossCatEnum.addlossCatFlange
                If CHK_Flange_User.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceUser)
                If CHK_Flange_Other.CheckState = CheckState.Checked Then Sources = Sources & ComponentData.AddLossMgr.GetSourceLetterFromNumber(FittingLossItem.addlossSourceEnum.addlossSourceOther)
                If CHK_ShowFavorites_Flange.CheckState = CheckState.Checked Then ShowType = 3 Else ShowType = -1

        End Select

        ' This runs once, after every check box has been read, so all ticked sources and the
        ' favorites choice apply in a single pass.
        CollapseGridToUsed(LocalGrid, 3, 0, Sources, 0, ShowType)

        ' The type-combo handlers run again after the source filter has reshaped the grid, so the
        ' type chosen in the combo applies to the newly filtered rows as well. Only the Other and
        ' Valve tabs have such a combo here.
        Select Case LocalGrid.Tag
            Case FittingLossItem.addlossCatEnum.addlossCatOther
                CMB_OtherTypes_SelectedIndexChanged(CMB_OtherTypes, New System.EventArgs())

            Case FittingLossItem.addlossCatEnum.addlossCatValve
                CMB_ValveTypes_SelectedIndexChanged(CMB_ValveTypes, New System.EventArgs())


        End Select

    End Sub

    ''' <summary>
    ''' Counts rows, not quantities. The Tag must convert to a valid index into mvarCatCount. Row 0
    ''' is skipped, so if rows 1 to 3 hold "2", "" and "1" in column 1, the count is 2.
    ''' </summary>
    Private Sub RecalcCount(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)

        Dim i As Integer
        Dim Cat As Integer

        ' CInt fails if the Tag is not numeric.
        Cat = CInt(LocalGrid.Tag)

        'Reset the local count
        mvarCatCount(Cat) = 0

        'Count the # of rows with something in the first column
        With LocalGrid
            For i = 1 To .Rows - 1
                If Not String.IsNullOrEmpty(.TextMatrix(i, 1)) Then mvarCatCount(Cat) = mvarCatCount(Cat) + 1
            Next

        End With

    End Sub

    ''' <summary>
    ''' Unlike RecalcCount, this adds up the quantities typed in column 1. For column 1 values "2",
    ''' "" and "1", the total is 3.
    ''' </summary>
    Private Sub RecalcTotalCount(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)


        Dim i As Integer
        Dim Cat As Integer

        ' The category index comes from the grid's Tag, as in RecalcCount.
        Cat = CInt(LocalGrid.Tag)


        'Reset the local count
        mvarCatTotalCount(Cat) = 0

        With LocalGrid
            'Sum the values of the rows with something in the first column
            For i = 1 To .Rows - 1
                ' Adding the cell text to the running total converts the text to a number, so any
                ' non-empty column 1 cell has to hold numeric text.
                If Not String.IsNullOrEmpty(.TextMatrix(i, 1)) Then mvarCatTotalCount(Cat) = mvarCatTotalCount(Cat) + .TextMatrix(i, 1)
            Next

        End With

    End Sub

    ''' <summary>
    ''' RowData carries a marker at its start. Rows starting with "i" (item rows) and rows with an
    ''' "s" anywhere are left alone, and rows starting with "t" are type headers whose last
    ''' character holds the type number. A ShowTypeValue of 0 expands every type header. Any other
    ''' value expands only the matching headers and collapses the rest. ShowTypeValue is only read.
    ''' </summary>
    Private Sub ShowTypesFromCombo(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ShowTypeValue As Integer)

        Dim cnt As Integer
        Dim firstrow As Integer

        firstrow = 0

        With LocalGrid
            For cnt = 1 To .Rows - 1
                ' The "=" test is case-insensitive under Option Compare Text, but the IndexOf test
                ' on the next line is not.
                If .RowData(cnt).Substring(0, 1) = "i" Then Continue For
                If .RowData(cnt).IndexOf("s") >= 0 Then Continue For
                If .RowData(cnt).Substring(0, 1) = "t" Then
                    If ShowTypeValue = 0 Then
                        .IsCollapsed(cnt) = False
                    Else
                        ' Only the final character is read, so a header such as "t...3" matches
                        ' ShowTypeValue 3.
                        Dim typestring As String = RightX(.RowData(cnt), 1)
                        If CInteger(typestring) = ShowTypeValue Then
                            .IsCollapsed(cnt) = False
                            ' With several matching headers, the last one found is kept.
                            firstrow = cnt
                        Else
                            .IsCollapsed(cnt) = True
                        End If
                    End If
                End If
            Next
            ' Scrolls so the matching header sits at the top of the view. If nothing matched, or
            ' ShowTypeValue is 0, the scroll position does not change.
            If firstrow > 0 Then .TopRow = firstrow
        End With

    End Sub

#End Region



#End Region

#Region "Event Methods"

    'BTN_Cancel - Defined in Form.Designer

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        ' Callers can check Cancelled after the form closes to tell a cancel apart from OK.
        Cancelled = True
        Close()
        ' The first tab is selected again after closing, so the next time the form opens it starts
        ' there.
        TAB_Losses.SelectedIndex = 0
        FORMMDI.BringToFront()


    End Sub

    'BTN_Clear - Defined in Form.Designer

    Private Sub BTN_Clear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Clear.Click

        Dim result As DialogResult
        ' Nothing to clear when the summary list is empty and no extra loss value has been typed,
        ' so no question is asked.
        If LST_Summary.RENVEVIAList.Count = 0 And String.IsNullOrEmpty(TXT_AdditionalLoss.Text) Then Exit Sub 'Button already cleared or disabled

        ' Only an explicit Yes goes on to ClearPreviousLists; No or closing the box leaves
        ' everything as it was.
        result = ShowMessage("Are you sure you want to clear all loss information?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)
        If result <> DialogResult.Yes Then Exit Sub

        ClearPreviousLists()


    End Sub

    'BTN_DeleteSummary - Defined in Form.Designer

    Private Sub BTN_DeleteSummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_DeleteSummary.Click

        ' The selected summary value encodes its origin. Values below -9000 are area-change
        ' entries offset by ACStartTag. Other negative values and 0 are ignored. Positive values
        ' are indexes into ComponentData.AddLossMgr.
        Dim choice1 As Integer
        Dim Choice2 As Integer
        Dim category As FittingLossItem.addlossCatEnum

        ' With EXE_Mode set, a failing removal is skipped and LoadSummaryData still runs.
        If EXE_Mode Then On Error Resume Next

        choice1 = LST_Summary.RENVEVIAListSelectedValue
        If choice1 < -9000 Then
            ' Choice2 is 1-based, which is why RemoveAt receives Choice2 - 1.
            Choice2 = choice1 - ACStartTag
            LST_PipeLosses.RENVEVIAList.RemoveAt(Choice2 - 1)
            ' Area changes use slot 0 of the category arrays, and their total K and count are
            ' rebuilt from the whole list after the removal.
            CalcTotalKInList(LST_PipeLosses, LBL_TotalK_AreaChanges, mvarTotalCatK(0), mvarCatCount(0))

        ElseIf choice1 < 0 Then

        ElseIf choice1 = 0 Then

        Else
            'delete the old one from the grid
            'delete the old from the summary box

            category = ComponentData.AddLossMgr.AddLossItem(choice1).Category
            ' The item's category picks the grid, the total K label and the count label. The row
            ' is then blanked in that grid, so the grid's own after-edit logic updates the totals.
            Select Case category
                Case FittingLossItem.addlossCatEnum.addlossCatElbow
                    DeleteLossItemFromGrid(GRD_AddLoss_Bends, LBL_TotalK_Bends, choice1, LBL_TotalBends)

                Case FittingLossItem.addlossCatEnum.addlossCatValve
                    DeleteLossItemFromGrid(GRD_AddLoss_Valves, LBL_TotalK_Valves, choice1, LBL_TotalValves)

                Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                    DeleteLossItemFromGrid(GRD_AddLoss_CheckValves, LBL_TotalK_CheckValves, choice1, LBL_TotalCheckValves)

                Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                    DeleteLossItemFromGrid(GRD_AddLoss_Orifices, LBL_TotalK_Orifices, choice1, LBL_TotalOrifices)

                Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                    DeleteLossItemFromGrid(GRD_AddLoss_EntranceExits, LBL_TotalK_EntranceExits, choice1, LBL_TotalEntExit)

                Case FittingLossItem.addlossCatEnum.addlossCatOther
                    DeleteLossItemFromGrid(GRD_AddLoss_Others, LBL_TotalK_Others, choice1, LBL_TotalOthers)

                Case FittingLossItem.addlossCatEnum.addlossCatFlange
                    DeleteLossItemFromGrid(GRD_AddLoss_Flanges, LBL_TotalK_Flanges, choice1, LBL_TotalFlanges)
            End Select
        End If

        ' The summary is rebuilt in every branch, even when nothing was removed.
        LoadSummaryData()


    End Sub

    ''' <summary>
    ''' Item rows carry "i" and the loss index in RowData, so "i42" refers to loss 42. Every
    ''' matching row has its columns 1 and 2 cleared, and AddLoss_Grids_AfterEdit then runs after
    ''' each clear. The loop keeps going after a match, so duplicates are cleared too.
    ''' </summary>
    Private Sub DeleteLossItemFromGrid(ByVal LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal LocalLabel As Label, ByVal LossIndex As Integer, ByVal LocalLabelTotal As Label)

        Dim rowcnt As Integer
        Dim temp As String
        Dim TestVal As Integer

        With LocalGrid
            For rowcnt = 1 To .Rows - 1
                If .RowData(rowcnt).Substring(0, 1) = "i" Then
                    temp = .RowData(rowcnt).Substring(1)
                    ' The text after the leading "i" is converted to the integer loss index.
                    TestVal = CInteger(temp)
                    If TestVal = LossIndex Then
                        .TextMatrix(rowcnt, 1) = ""
                        .TextMatrix(rowcnt, 2) = ""
                        AddLoss_Grids_AfterEdit(LocalGrid, LocalLabel, LocalLabelTotal)
                    End If
                End If
            Next 'row loop
        End With

    End Sub

    'BTN_Editor - Defined in Form.Designer

    Private Sub BTN_Editor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Editor.Click

        ' The editor is modal, so this handler waits until it closes before disposing it.
        Dim FLEdit As New DBEdit_FittingLoss_Form

        FLEdit.ShowDialog()
        FLEdit.Dispose()


    End Sub

    'BTN_Help - Defined in Form.Designer

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        ' Opens the help entry for additional minor losses.
        HelpLinks(HelpEnum.Additional_Minor_Losses).OpenHelpFile()

    End Sub

    'BTN_OK - Defined in Form.Designer


    'TAB_Losses - Defined in Form.Designer

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        'Data has been entered correctly

        If EXE_Mode Then On Error Resume Next

        ' The entered losses are transferred before the result is set, so whoever reads
        ' DialogResult.OK sees the data already in place.
        Call TransferAddLoss()
        DialogResult = DialogResult.OK

        Me.Close()
        ' Resets the tab after closing, in the same way as Cancel.
        TAB_Losses.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Adds the stored total K of categories 0 through 7, then the typed extra loss. The typed
    ''' value is added only when it is above zero, so with category totals 1.5 and 0.5 and a typed
    ''' "2", the result is 4.0.
    ''' </summary>
    Private Function SumAllCategoryK() As Single

        If EXE_Mode Then On Error Resume Next

        Dim SAK As Single
        Dim Cat As Integer

        SAK = 0

        ' Eight slots are read here, so mvarTotalCatK must have at least indexes 0 to 7.
        For Cat = 0 To 7
            SAK = SAK + mvarTotalCatK(Cat)
        Next

        If CSingle(TXT_AdditionalLoss.Text) > 0 Then
            SAK = SAK + CSingle(TXT_AdditionalLoss.Text)
        End If

        SumAllCategoryK = SAK

    End Function

    ''' <summary>
    ''' Results come back through the ByRef arguments. TempTotal gets the sum of quantity times K
    ''' over every list item, and LocalCount gets the number of items, not the sum of their
    ''' quantities. Two items with quantity 2 and K 0.3, and quantity 1 and K 0.5, give a total of
    ''' 1.1 and a count of 2.
    ''' </summary>
    Private Sub CalcTotalKInList(ByRef List1 As RENVEVIAListBox, ByRef Label1 As Label, ByRef TempTotal As Single, ByRef LocalCount As Integer)

        Dim i As Integer
        Dim Qty As Single
        Dim Total As Single


        Total = 0
        ' The caller's count is reset here, so it always reflects the current list.
        LocalCount = 0
        For i = 0 To List1.Items.Count - 1
            Qty = GetQuantity(List1, i)
            Total = Total + Qty * Get_K(List1, i)
            LocalCount = LocalCount + 1
        Next i

        ' "0.0#" always shows at least one decimal and at most two, so 2 shows as "2.0" and 1.125
        ' as "1.13".
        Label1.Text = Format$(Total, "0.0#")
        TempTotal = Total

    End Sub

    ''' <summary>
    ''' RefNumber from 10 upward is read as decimal text, and its third character picks a sub-image.
    ''' For example, 10305 gives "3", which on the valves tab shows the cylindrical valve picture.
    ''' Below 10 the modifier stays 0. Area changes (category 0) use RefNumber directly as an index
    ''' into IML_AreaChange. Category 7 has no branch here, so no image is set for it.
    ''' </summary>
    Private Sub ChangeImage(ByVal RefNumber As Integer, ByRef LossCategory As Integer)

        Dim refNumberModifier As Integer

        If EXE_Mode Then On Error Resume Next

        ' Substring(2, 1) needs at least three digits.
        If RefNumber >= 10 Then
            refNumberModifier = CInteger(ToSTR(RefNumber).Substring(2, 1))
        End If

        'Find which catalogue we are viewing and fill appropriate image
        Select Case LossCategory
            Case 0
                IMG_Component_AreaChanges.Image = IML_AreaChange.Images(RefNumber)
            Case 1
                If refNumberModifier = 0 Then IMG_Component_Bends.Image = My.Resources.fADDLOSS_BENDS_STANDARD
                If refNumberModifier = 1 Then IMG_Component_Bends.Image = My.Resources.fADDLOSS_BENDS_MITRE
                If refNumberModifier > 1 Then IMG_Component_Bends.Image = My.Resources.fADDLOSS_BENDS_SMOOTH
            Case 2
                If refNumberModifier = 0 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_ANGLE
                If refNumberModifier = 1 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_BALL
                If refNumberModifier = 2 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_BUTTERFLY
                If refNumberModifier = 3 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_CYLINDRICAL
                If refNumberModifier = 4 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_GATE
                If refNumberModifier = 5 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_GLOBE
                If refNumberModifier = 6 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_PLUG
                If refNumberModifier = 7 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_POPPET
                If refNumberModifier > 7 Then IMG_Component_Valves.Image = My.Resources.fADDLOSS_VALVE_THREEWAY
            Case 3
                If refNumberModifier = 0 Then IMG_Component_CheckValves.Image = My.Resources.fADDLOSS_CHKVALVE_SWING
                If refNumberModifier = 1 Then IMG_Component_CheckValves.Image = My.Resources.fADDLOSS_CHKVALVE_LIFT
                If refNumberModifier = 2 Then IMG_Component_CheckValves.Image = My.Resources.fADDLOSS_CHKVALVE_TILTINGDISC
                If refNumberModifier >= 3 Then IMG_Component_CheckValves.Image = My.Resources.fADDLOSS_CHKVALVE_STOPCHK
            Case 4
                If refNumberModifier = 0 Then IMG_Component_Orifices.Image = My.Resources.fADDLOSS_ORIFICE_SHORT
                If refNumberModifier >= 1 Then IMG_Component_Orifices.Image = My.Resources.fADDLOSS_ORIFICE_LONG
            Case 5
                If refNumberModifier = 0 Then IMG_Component_EntranceExits.Image = My.Resources.fADDLOSS_ENTRANCE
                If refNumberModifier >= 1 Then IMG_Component_EntranceExits.Image = My.Resources.fADDLOSS_EXIT
            Case 6
                If refNumberModifier = 0 Then IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_ORIFICE 'Orifice Flowmeter
                ' For the Others tab the whole RefNumber picks the picture. Every value reaches
                ' some branch of this Select, so the result always comes from here; for example,
                ' 600015 falls in the venturi range.
                Select Case RefNumber
                    Case 600001 To 600006 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_ORIFICE 'Orifice Flowmeter
                    Case 600007 To 600011 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_NOZZLE 'Nozzle Flowmeter
                    Case 600012 To 600021 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_VENTURI 'Venturi Flowmeter
                    Case 600022 To 600024 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_DALLTUBE 'Dall Tube
                    Case 601000 To 601099 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_HONEYCOMB 'Honeycomb Resistance
                    Case 602000 To 602099 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_SCREEN 'Screens Resistance
                    Case 603001 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_THRUTEE
                    Case 603002 : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_BRANCHTEE
                    Case Else : IMG_Component_Others.Image = My.Resources.fADDLOSS_OTHER_FLOMETER_DALLTUBE 'Others will go here for now
                End Select
        End Select

        ' Visibility follows the tab that is currently selected, not LossCategory, so only that
        ' tab's picture box is shown.
        Select Case TAB_Losses.SelectedIndex
            Case TAB_Losses.TabPages.IndexOf(TAB_AreaChanges) : IMG_Component_AreaChanges.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_Valves) : IMG_Component_Valves.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_Bends) : IMG_Component_Bends.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_CheckValves) : IMG_Component_CheckValves.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_EntranceExits) : IMG_Component_EntranceExits.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_Flanges) ' no picture.
            Case TAB_Losses.TabPages.IndexOf(TAB_Orifices) : IMG_Component_Orifices.Visible = True
            Case TAB_Losses.TabPages.IndexOf(TAB_Others) : IMG_Component_Others.Visible = True
        End Select

    End Sub
#End Region

#Region "Fill Grid List"

#End Region

End Class
