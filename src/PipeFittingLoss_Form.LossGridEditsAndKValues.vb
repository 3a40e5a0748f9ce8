' Handles the loss-category grids and area-change controls of a pipe fitting loss form.
' Per-category K totals live in mvarTotalCatK, indexed by each grid's group number.
' AddLoss_Grids_BeforeEdit decides which cells of a row can be edited and fills that row's
' item-info labels and image. AddLoss_Grids_AfterEdit then takes the row's previously added K
' (kept in column 2's cell data) off the total, works out quantity times item K, adds it back and
' refreshes the counts. The area-change combos recompute one K from shape, angle and area ratio,
' and LoadACAreaRatio rebuilds the ratio choices for the chosen change type. Option Compare Text
' makes the string comparisons below case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the third tab-separated field (the quantity) of the selected entry with the trimmed
    ''' new value and leaves the first two fields as they are. For example,
    ''' "Elbow&lt;tab&gt;0.30&lt;tab&gt;2" with "5" becomes "Elbow&lt;tab&gt;0.30&lt;tab&gt;5". An
    ''' entry that does not split into exactly three fields is left unchanged.
    ''' </summary>
    Private Sub ChngQuantity(ByRef List1 As CodeBase.RENVEVIAListBox, ByVal NewQuantity As String)
        Dim FullLine As String
        Dim Index As Integer
        Dim Parts() As String
        Dim NewName As String

        'Change first occurence of item with this name
        If List1.SelectedIndex < 0 Then Exit Sub

        FullLine = List1.RENVEVIAListSelectedNameText
        ' The index is found by matching the full text, so the line that gets rewritten is the one
        ' that lookup returns for that text.
        Index = List1.RENVEVIAListGetIndex(FullLine)

        Parts = FullLine.Split(CChar(vbTab))
        If Parts.Length = 3 Then
            NewName = Parts(0) & vbTab & Parts(1) & vbTab & NewQuantity.Trim
            List1.RENVEVIAListChangeNameText(Index, NewName)
        End If
    End Sub

    ''' <summary>
    ''' Resets the form to an empty state: it zeroes the per-category totals and counts, blanks the
    ''' quantity and K cells of every grid, and sets the total labels back to 0.0.
    ''' </summary>
    Private Sub ClearPreviousLists()
        Dim i As Integer
        Dim j As Integer

        LBL_TotalK_AreaChanges.Text = "0.0"

        'Clear array
        For i = 0 To 7
            mvarTotalCatK(i) = 0
            mvarCatCount(i) = 0
        Next i

        'Clear grids
        With GRD_AddLoss_Bends
            ' Row 0 is the header row, so clearing starts at row 1; column 1 holds the quantity
            ' and column 2 holds the K for that row.
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_Valves
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_CheckValves
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_Orifices
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_EntranceExits
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_Others
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
                .set_TextMatrix(j, 2, "")
            Next j
        End With
        With GRD_AddLoss_Flanges
            ' Flanges have no loss data, so only the quantity column is cleared.
            For j = 1 To .Rows - 1
                .set_TextMatrix(j, 1, "")
            Next j
        End With
        LST_PipeLosses.BindStart()
        LST_PipeLosses.BindEnd()
        LST_Summary.BindStart()
        LST_Summary.BindEnd()

        TXT_AdditionalLoss.Text = ""
        LBL_TotalLossFactor.Text = "0.0"
    End Sub

    Private Sub CMB_AreaChangeAngle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_AreaChangeAngle.SelectedIndexChanged
        CurrentAC_K()
    End Sub

    Private Sub CMB_AreaChangeAreaRatio_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_AreaChangeAreaRatio.SelectedIndexChanged
        ' The selected index is -1 while the ratio list is being rebuilt or is empty, and this
        ' guard keeps CurrentAC_K from parsing blank text at that moment.
        If CMB_AreaChangeAreaRatio.SelectedIndex < 0 Then Exit Sub

        CurrentAC_K()
    End Sub

    Private Sub CMB_OtherTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_OtherTypes.SelectedIndexChanged
        ShowTypesFromCombo(GRD_AddLoss_Others, CMB_OtherTypes.RENVEVIAListSelectedValue)
    End Sub

    Private Sub CMB_ValveTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ValveTypes.SelectedIndexChanged
        ShowTypesFromCombo(GRD_AddLoss_Valves, CMB_ValveTypes.RENVEVIAListSelectedValue)
    End Sub

    ''' <summary>
    ''' Computes the K for one area change and shows it with two decimals. Codes 1 to 4 select the
    ''' contraction or expansion case from whichever option button is checked. If no option is
    ''' checked, LossK keeps its default of 0 and the label shows 0.00.
    ''' </summary>
    Private Sub CurrentAC_K()
        Dim Angle As Single
        Dim AreaRatio As Single
        Dim LossK As Single
        Dim MinorLossCode As Integer

        ' An abrupt change always uses 180 degrees, whatever the angle combo holds; the angle list
        ' itself only runs from 5 to 175.
        If OPT_Shape_Abrupt.Checked Then
            Angle = 180
        Else
            Angle = CommonNumbers.CSingle(CMB_AreaChangeAngle.Text)
        End If
        AreaRatio = CommonNumbers.CSingle(CMB_AreaChangeAreaRatio.Text)

        If OPT_AreaChangeType_Cont_to_SmallArea.Checked Then
            LossK = Calc_PipeAreaChange_K(1, Angle, AreaRatio)
        ElseIf OPT_AreaChangeType_Exp_to_PipeArea.Checked Then
            LossK = Calc_PipeAreaChange_K(2, Angle, AreaRatio)
        ElseIf OPT_AreaChangeType_Cont_to_PipeArea.Checked Then
            ' For cases 3 and 4 the K returned is divided by the square of the area ratio. For
            ' example, a K of 0.40 at a ratio of 2.00 gives 0.40 / 4 = 0.10.
            LossK = Calc_PipeAreaChange_K(3, Angle, AreaRatio) / (AreaRatio ^ 2)
        ElseIf OPT_AreaChangeType_Exp_to_LargerArea.Checked Then
            LossK = Calc_PipeAreaChange_K(4, Angle, AreaRatio) / (AreaRatio ^ 2)
        End If

        LBL_LossK_AreaChanges.Text = Format(LossK, "###0.00")
    End Sub

    Private Sub AddLossPipeForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' Resets the cancel flag every time the form gains focus, so a value left over from an
        ' earlier showing is not kept.
        Cancelled = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub AddLossPipeForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then

        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 calls the help button's click handler directly, so the help path is the same as
            ' clicking the button.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
        End If
    End Sub

    ''' <summary>
    ''' Loads the form: it sets fonts and styles, fills the four area-change images in resource
    ''' order, builds the area-ratio list, selects the first tab and sizes every category grid with
    ''' the same settings.
    ''' </summary>
    Private Sub AddLossPipeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)

        IML_AreaChange.Images.Clear()
        IML_AreaChange.Images.Add(My.Resources.AddLoss_AreaChange00)
        IML_AreaChange.Images.Add(My.Resources.AddLoss_AreaChange01)
        IML_AreaChange.Images.Add(My.Resources.AddLoss_AreaChange02)
        IML_AreaChange.Images.Add(My.Resources.AddLoss_AreaChange03)

        If EXE_Mode Then
            ' In EXE_Mode any error in the remaining setup steps is skipped and loading goes on.
            On Error Resume Next
        End If

        SetFormStyles(Me, 0)
        ' The ratio list is built for whichever area-change option button is checked at load time.
        LoadACAreaRatio()
        CenterForm(Me)

        Call SetListTabs()

        TAB_Losses.SelectedIndex = 0
        _FRM_TabFolder_0.Enabled = True

        SizeGridGeneric(GRD_AddLoss_Bends, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_CheckValves, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_EntranceExits, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_Flanges, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_Orifices, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_Others, 10, 0, False, False)

        SizeGridGeneric(GRD_AddLoss_Valves, 10, 0, False, False)

    End Sub

    ''' <summary>
    ''' Returns the second-to-last tab-separated field of a list entry as a number. It walks back
    ''' from the end to the last tab, then back again to the tab before it. Tracing
    ''' "Elbow&lt;tab&gt;0.30&lt;tab&gt;2": Pos2 stops at 10 and Pos1 at 5, so Substring(5, 5)
    ''' trimmed gives "0.30". A negative index or an empty name returns the default 0.
    ''' </summary>
    Private Function Get_K(ByRef List1 As CodeBase.RENVEVIAListBox, ByVal Index As Integer) As Single
        Dim LookupStr As String
        Dim Pos1 As Integer
        Dim Pos2 As Integer
        Dim SubStr As String
        Dim J As Integer

        If Index < 0 Then Exit Function

        LookupStr = List1.RENVEVIAList(Index).Name.Trim

        Pos1 = LookupStr.Length - 1
        Pos2 = LookupStr.Length - 1

        If Pos1 = -1 Then Exit Function

        Do Until LookupStr.Substring(Pos2, 1) = vbTab Or Pos2 = 1
            Pos2 = Pos2 - 1
        Loop
        Pos1 = Pos2 - 1

        Do Until LookupStr.Substring(Pos1, 1) = vbTab Or Pos1 = 0
            Pos1 = Pos1 - 1
        Loop

        ' Pos1 reaching 0 means no earlier tab was found, so there is no K field and 0 is
        ' returned.
        If Pos1 < 1 Then
            Get_K = 0
        Else
            SubStr = LookupStr.Substring(Pos1, Pos2 - Pos1).Trim
            Get_K = CommonNumbers.CSingle(SubStr)
        End If
    End Function

    ''' <summary>
    ''' Brings one category's K total, its label and its applied count up to date after a cell edit.
    ''' GroupIndex comes from the grid's Tag and picks the slot in mvarTotalCatK.
    ''' </summary>
    Private Sub AddLoss_Grids_AfterEdit(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef LocalLabel As System.Windows.Forms.Label, ByRef LocalLabelCount As System.Windows.Forms.Label)
        Dim GroupIndex As Integer
        Dim LossIndex As Integer
        Dim LocalItemK As Single
        Dim LocalItemQty As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If
        GroupIndex = CInt(LocalGrid.Tag)

        ' Column 3 is the favorite checkbox. Its checked state is copied to the loss item, and the
        ' method returns before any totals are touched.
        If LocalGrid.Col = 3 Then
            LossIndex = CommonNumbers.CInteger(CommonStrings.RightX(LocalGrid.get_RowData(LocalGrid.Row), 1))
            If LossIndex > 0 Then
                If LocalGrid.Cell(CellPropertySettings.flexcpChecked, LocalGrid.Row, 3) = CellCheckedSettings.flexChecked Then
                    AddLossMgr.AddLossItem(LossIndex).IsFavorite = True
                Else
                    AddLossMgr.AddLossItem(LossIndex).IsFavorite = False
                End If
            End If

            Exit Sub
        End If

        'Bypass for Flanges (No loss data, only quantities)
        If GroupIndex <> 7 Then
            ' Column 2's cell data holds the K this row added last time. Taking it off first means
            ' a re-edit replaces that amount instead of adding to it. For example, changing the
            ' quantity from 2 to 3 on a 0.30 item takes off 0.60 and adds 0.90.
            If Not String.IsNullOrEmpty(LocalGrid.get_TextMatrix(LocalGrid.Row, 2)) Then mvarTotalCatK(GroupIndex) = mvarTotalCatK(GroupIndex) - LocalGrid.Cell(CellPropertySettings.flexcpData, LocalGrid.Row, 2)

            If Not String.IsNullOrEmpty(LocalGrid.get_TextMatrix(LocalGrid.Row, 1)) Then
                'This item is checked . . . calculate loss for this item
                LocalItemQty = CommonNumbers.CInteger(LocalGrid.get_TextMatrix(LocalGrid.Row, 1))
            Else
                LocalItemQty = 0
            End If

            If LocalItemQty > 0 Then
                'Calculate K for this item
                LossIndex = CommonNumbers.CInteger(CommonStrings.RightX(LocalGrid.get_RowData(LocalGrid.Row), 1))

                ' Items with a dynamic K show special text and store 0, so they add nothing to the
                ' category total.
                If AddLossMgr.AddLossItem(LossIndex).IsDynamicK Then
                    LocalGrid.set_TextMatrix(LocalGrid.Row, 2, GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    LocalGrid.Cell(CellPropertySettings.flexcpData, LocalGrid.Row, 2) = 0
                Else
                    ' The item's single K is worked out at the current PipeDiameter and then
                    ' multiplied by the quantity. The product is kept both as display text and as
                    ' cell data, so the next edit can take it off again.
                    LocalItemK = AddLossMgr.AddLossItem(LossIndex).CalcLossForItem(-1, PipeDiameter, 0)

                    LocalItemK = LocalItemK * LocalItemQty
                    LocalGrid.set_TextMatrix(LocalGrid.Row, 2, Format(LocalItemK, "###0.00"))
                    LocalGrid.Cell(CellPropertySettings.flexcpData, LocalGrid.Row, 2) = LocalItemK

                    mvarTotalCatK(GroupIndex) = mvarTotalCatK(GroupIndex) + LocalItemK
                End If
            Else
                ' A blank, zero or negative quantity clears the row's cells, which leaves the
                ' total already reduced by the old K. It also hides the three-value fields; the
                ' hide path does not read the loss index.
                LocalGrid.set_TextMatrix(LocalGrid.Row, 1, "")

                If GroupIndex <> 7 Then
                    LocalGrid.set_TextMatrix(LocalGrid.Row, 2, "")
                    LocalGrid.Cell(CellPropertySettings.flexcpData, LocalGrid.Row, 2) = 0
                End If

                ShowHide3KLossFields(False, TAB_Losses.SelectedTab.Tag, LossIndex)
            End If

            LocalLabel.Text = Format(mvarTotalCatK(GroupIndex), "###0.00")
        End If

        ' Counts are recalculated for every group, including flanges, which count quantities but
        ' carry no K.
        Call RecalcCount(LocalGrid)
        Call RecalcTotalCount(LocalGrid)
        LocalLabelCount.Text = "Total Applied:" & Str(mvarCatTotalCount(GroupIndex))

    End Sub

    ''' <summary>
    ''' Shows or hides the three-value K labels for the tab whose page index matches LocalTabIndex.
    ''' Only the bends, valves and check valves tabs have these labels; any other index changes
    ''' nothing. When shown, the labels take LossValue, LossValue2 and LossValue3 of the item; when
    ''' hidden, their text is cleared.
    ''' </summary>
    Private Sub ShowHide3KLossFields(ByRef Show3KControls As Boolean, ByRef LocalTabIndex As Integer, ByRef LocalLossIndex As Integer)
        If Show3KControls Then
            If LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_Bends) Then
                LBL_K1_Bends.Visible = True
                LBL_Ki_Bends.Visible = True
                LBL_Kd_Bends.Visible = True
                LBL_LossK1_Bends.Visible = True
                LBL_LossKi_Bends.Visible = True
                LBL_LossKd_Bends.Visible = True
                LBL_LossK1_Bends.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue)
                LBL_LossKi_Bends.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue2)
                LBL_LossKd_Bends.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue3)
            ElseIf LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_Valves) Then
                LBL_K1_Valves.Visible = True
                LBL_Ki_Valves.Visible = True
                LBL_Kd_Valves.Visible = True
                LBL_LossK1_Valves.Visible = True
                LBL_LossKi_Valves.Visible = True
                LBL_LossKd_Valves.Visible = True
                LBL_LossK1_Valves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue)
                LBL_LossKi_Valves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue2)
                LBL_LossKd_Valves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue3)
            ElseIf LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_CheckValves) Then
                LBL_K1_CheckValves.Visible = True
                LBL_Ki_CheckValves.Visible = True
                LBL_Kd_CheckValves.Visible = True
                LBL_LossK1_CheckValves.Visible = True
                LBL_LossKi_CheckValves.Visible = True
                LBL_LossKd_CheckValves.Visible = True
                LBL_LossK1_CheckValves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue)
                LBL_LossKi_CheckValves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue2)
                LBL_LossKd_CheckValves.Text = CStr(AddLossMgr.AddLossItem(LocalLossIndex).LossValue3)
            End If
        Else
            If LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_Bends) Then
                LBL_K1_Bends.Visible = False
                LBL_Ki_Bends.Visible = False
                LBL_Kd_Bends.Visible = False
                LBL_LossK1_Bends.Visible = False
                LBL_LossKi_Bends.Visible = False
                LBL_LossKd_Bends.Visible = False
                LBL_LossK1_Bends.Text = ""
                LBL_LossKi_Bends.Text = ""
                LBL_LossKd_Bends.Text = ""
            ElseIf LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_Valves) Then
                LBL_K1_Valves.Visible = False
                LBL_Ki_Valves.Visible = False
                LBL_Kd_Valves.Visible = False
                LBL_LossK1_Valves.Visible = False
                LBL_LossKi_Valves.Visible = False
                LBL_LossKd_Valves.Visible = False
                LBL_LossK1_Valves.Text = ""
                LBL_LossKi_Valves.Text = ""
                LBL_LossKd_Valves.Text = ""
            ElseIf LocalTabIndex = TAB_Losses.TabPages.IndexOf(TAB_CheckValves) Then
                LBL_K1_CheckValves.Visible = False
                LBL_Ki_CheckValves.Visible = False
                LBL_Kd_CheckValves.Visible = False
                LBL_LossK1_CheckValves.Visible = False
                LBL_LossKi_CheckValves.Visible = False
                LBL_LossKd_CheckValves.Visible = False
                LBL_LossK1_CheckValves.Text = ""
                LBL_LossKi_CheckValves.Text = ""
                LBL_LossKd_CheckValves.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets AllowEdit for the current cell and fills the item-info labels and image before an edit.
    ''' The group comes from the selected tab's Tag and is compared with the flanges page index, so
    ''' the tags have to match the page positions.
    ''' </summary>
    Private Sub AddLoss_Grids_BeforeEdit(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef LocalLabel_ItemLoss As System.Windows.Forms.Label, ByRef LocalLabel_LossK As System.Windows.Forms.Label, ByRef LocalImage As System.Windows.Forms.PictureBox, ByRef AllowEdit As Boolean)
        Dim LossIndex As Integer
        Dim GroupIndex As Integer
        Dim ShowItemInfo As Boolean

        If EXE_Mode Then
            On Error Resume Next
        End If

        GroupIndex = CInt(Me.TAB_Losses.SelectedTab.Tag)

        ' Only rows whose data starts with "i" (either case under Option Compare Text) are item
        ' rows; other rows, and item rows whose index parses to 0, are locked and show no info.
        If LocalGrid.get_RowData(LocalGrid.Row).Substring(0, 1) <> "i" Then
            AllowEdit = False
            ShowItemInfo = False
        Else
            LossIndex = CommonNumbers.CInteger(CommonStrings.RightX(LocalGrid.get_RowData(LocalGrid.Row), 1))

            If LossIndex = 0 Then
                AllowEdit = False
                ShowItemInfo = False
            Else
                ' Only column 1 (quantity) and column 3 (favorite) can be edited. Item info still
                ' shows on read-only columns, but never for flanges or the favorite column.
                If LocalGrid.Col = 1 Then
                    'Enable only the Quantity column for editing
                    AllowEdit = True
                    If GroupIndex = Me.TAB_Losses.TabPages.IndexOf(Me.TAB_Flanges) Then
                        ShowItemInfo = False
                    Else
                        ShowItemInfo = True
                    End If
                ElseIf LocalGrid.Col = 3 Then
                    'Enable only favorite checkbox for editing
                    AllowEdit = True
                    ShowItemInfo = False
                Else
                    'Disable editing on other columns
                    AllowEdit = False
                    If GroupIndex = Me.TAB_Losses.TabPages.IndexOf(Me.TAB_Flanges) Then
                        ShowItemInfo = False
                    Else
                        ShowItemInfo = True
                    End If
                End If
            End If
        End If

        If ShowItemInfo Then
            With AddLossMgr.AddLossItem(LossIndex)
                ' The label prefix names the loss model. Every model that gives a single K shows
                ' it worked out at the current PipeDiameter with the same arguments AfterEdit
                ' uses, so the shown K matches the per-unit amount that gets totaled.
                Select Case .LossModelType
                    Case lossModelEnum.lossModelKConstant
                        '"Constant K generally used for User input"
                        LocalLabel_ItemLoss.Text = "K:"
                        LocalLabel_LossK.Text = Format(.CalcLossForItem(-1, PipeDiameter, 0), "###0.00")
                        Call ShowHide3KLossFields(False, GroupIndex, LossIndex)
                    Case lossModelEnum.lossModelKdivfT, lossModelEnum.lossModelCraneSmthBend
                        '"K as function of fT"
                        LocalLabel_ItemLoss.Text = "K(fT):"
                        LocalLabel_LossK.Text = Format(.CalcLossForItem(-1, PipeDiameter, 0), "###0.00")
                        Call ShowHide3KLossFields(False, GroupIndex, LossIndex)
                    Case lossModelEnum.lossModelKvsD
                        '"K as function of D"
                        LocalLabel_ItemLoss.Text = "K(D):"
                        LocalLabel_LossK.Text = Format(.CalcLossForItem(-1, PipeDiameter, 0), "###0.00")
                        Call ShowHide3KLossFields(False, GroupIndex, LossIndex)
                    Case lossModelEnum.lossModelKvsDdivfT
                        '"K as function of D and fT"
                        LocalLabel_ItemLoss.Text = "K(D,fT):"
                        LocalLabel_LossK.Text = Format(.CalcLossForItem(-1, PipeDiameter, 0), "###0.00")
                        Call ShowHide3KLossFields(False, GroupIndex, LossIndex)
                    ' This model's K depends on flow rate, so "Calculated" is shown in place of a
                    ' number and the three-value fields are made visible.
                    Case lossModelEnum.lossModelDarby3K
                        LocalLabel_ItemLoss.Text = "K(flowrate)"
                        LocalLabel_LossK.Text = "Calculated"
                        Call ShowHide3KLossFields(True, GroupIndex, LossIndex)
                    Case Else
                        LocalLabel_ItemLoss.Text = "K(flowrate)"
                        LocalLabel_LossK.Text = "N/A"
                        Call ShowHide3KLossFields(False, GroupIndex, LossIndex)
                End Select
            End With
            LocalLabel_ItemLoss.Visible = True
            LocalLabel_LossK.Visible = True

            ' An image is looked up by item ID only for the three literature sources listed; items
            ' from any other source hide the picture.
            Select Case AddLossMgr.AddLossItem(LossIndex).Source
                Case FittingLossItem.addlossSourceEnum.addlossSourceCrane, FittingLossItem.addlossSourceEnum.addlossSourceIdelchik, FittingLossItem.addlossSourceEnum.addlossSourceMiller
                    Call ChangeImage(AddLossMgr.AddLossItem(LossIndex).ID, GroupIndex)
                Case Else
                    LocalImage.Visible = False
            End Select
        Else
            LocalLabel_ItemLoss.Visible = False
            LocalLabel_LossK.Visible = False
            LocalImage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the citation text for a loss item's source, with the page number trimmed and placed
    ''' into it. For user data the page number is used as the reference text. A source value not
    ''' listed leaves the result as Nothing.
    ''' </summary>
    Private Function LiteratureText(ByVal SourceType As FittingLossItem.addlossSourceEnum, ByVal PageNumber As String) As String
        Select Case SourceType
            Case FittingLossItem.addlossSourceEnum.addlossSourceCrane
                LiteratureText = "Crane Technical Paper No. 410, Page " & PageNumber.Trim & ", Crane Co., Joliet, IL, USA, 1991"
            Case FittingLossItem.addlossSourceEnum.addlossSourceIdelchik
                LiteratureText = "I.E. Idelchik, Handbook of Hydraulic Resistance, 3rd Ed., Page " & PageNumber.Trim & ", CRC Press, Boca Raton, FL, USA, 1994"
            Case FittingLossItem.addlossSourceEnum.addlossSourceMiller
                LiteratureText = "D.S. Miller, Internal Flow Systems, 2nd Ed., Page " & PageNumber.Trim & ", Gulf Publishing, Houston, TX, USA, 1990"
            Case FittingLossItem.addlossSourceEnum.addlossSourceUser
                LiteratureText = "User loss data, Reference " & PageNumber.Trim
        End Select
    End Function

    ''' <summary>
    ''' Fills the angle combo with 5 to 175 degrees in steps of 5, which is 35 entries, and selects
    ''' 5.
    ''' </summary>
    Private Sub LoadACAngles()
        Dim i As Integer

        CMB_AreaChangeAngle.BindStart()
        For i = 5 To 175 Step 5
            CMB_AreaChangeAngle.RENVEVIAListAdd(ToSTR(i), -1)
        Next
        CMB_AreaChangeAngle.BindEnd()
        CMB_AreaChangeAngle.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Rebuilds the area-ratio choices for the checked change type. Each end value sits a hundredth
    ''' past the last wanted ratio, so rounding in the summed Single step cannot drop that last
    ''' value.
    ''' </summary>
    Private Sub LoadACAreaRatio()
        Dim AreaRatio As Single

        CMB_AreaChangeAreaRatio.BindStart()

        If OPT_AreaChangeType_Cont_to_SmallArea.Checked Or OPT_AreaChangeType_Exp_to_PipeArea.Checked Then
            ' Cases 1 and 2 use ratios below 1: 0.05 to 0.95 in steps of 0.05. The last entry,
            ' 0.95, is selected.
            For AreaRatio = 0.05 To 0.96 Step 0.05
                CMB_AreaChangeAreaRatio.RENVEVIAListAdd(Format(AreaRatio, "0.00"), -1)
            Next AreaRatio
            CMB_AreaChangeAreaRatio.BindEnd()
            CMB_AreaChangeAreaRatio.SelectedIndex = CMB_AreaChangeAreaRatio.RENVEVIAList.Count - 1
        ElseIf OPT_AreaChangeType_Cont_to_PipeArea.Checked Or OPT_AreaChangeType_Exp_to_LargerArea.Checked Then
            ' Cases 3 and 4 use ratios above 1, with coarser steps as the ratio grows: 1.05 to
            ' 2.00 by 0.05, 2.10 to 4.00 by 0.1 and 4.25 to 10.00 by 0.25. The first entry, 1.05,
            ' is selected.
            For AreaRatio = 1.05 To 2.01 Step 0.05
                CMB_AreaChangeAreaRatio.RENVEVIAListAdd(Format(AreaRatio, "0.00"), -1)
            Next AreaRatio
            For AreaRatio = 2.1 To 4.01 Step 0.1
                CMB_AreaChangeAreaRatio.RENVEVIAListAdd(Format(AreaRatio, "0.00"), -1)
            Next AreaRatio
            For AreaRatio = 4.25 To 10.01 Step 0.25
                CMB_AreaChangeAreaRatio.RENVEVIAListAdd(Format(AreaRatio, "0.00"), -1)
            Next AreaRatio
            CMB_AreaChangeAreaRatio.BindEnd()
            CMB_AreaChangeAreaRatio.SelectedIndex = 0
        End If
    End Sub
End Class
