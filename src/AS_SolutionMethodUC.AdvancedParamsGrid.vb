' Builds and drives the advanced solution parameters grid and the solution method controls of this
' user control. FillAdvancedGrid lays out header and parameter rows, tags each row with a
' grdAdvancedEnum value as RowData, and then fills the rows from
' SolutionMethodData.SolutionCtrlInfo. Every handler after that branches on the RowData tag, not
' on the row position. Column 1 is a Use Default checkbox and column 2 holds the value: when the
' box is checked the value cell is greyed and BeforeEdit refuses to edit it, and AfterEdit swaps
' the text and colour whenever the box changes. The two default buttons read or write the advanced
' parameters in the INI file and put SolutionCtrlInfo back to its earlier value afterwards, while
' the method combo enables only the inputs that suit the chosen method.
Option Compare Text
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    ' Row data of the advanced parameters grid, as in AS_ToleranceUC and AS_IterationsUC.
    Private Enum grdAdvancedEnum
        ''' <summary>
        ''' Values run from 0 for headers to 7 in declaration order. FillAdvancedGrid stores them as
        ''' RowData and also looks rows up by the numbers 1 to 7, so a new member must keep both in
        ''' step.
        ''' </summary>
        grdAdvHeader = 0
        grdAdvCheckResRelax
        grdAdvResRelTol
        grdAdvDisableMassBal
        grdAdvDisableEnergyBal
        grdAdvDisableEnthalpyMatch
        grdAdvUseImprovedStagStatic
        grdAdvMinPressure
    End Enum

#Region " ----- Advanced Parameters (Initializing)----- "

    ''' <summary>
    ''' Rebuilds the grid from scratch, so calling it again drops any unsaved edits. The layout
    ''' comes first because the second block finds each row by its index and needs every row to
    ''' exist.
    ''' </summary>
    Private Sub FillAdvancedGrid()
        Dim Row As Integer

        With GRD_AdvancedParams
            .Clear()
            ' Only the caption row is left. AddItem below appends each parameter row after it, and
            ' .Rows - 1 always points at the row just added.
            .Rows = 1
            .Cols = 3
            .FixedRows = 1
            .FixedCols = 1
            .set_TextMatrix(0, 0, "Parameter")
            ' Column 1 carries the Use Default checkbox. When it is checked, the value in column 2
            ' is the built-in default and cannot be edited.
            .set_TextMatrix(0, 1, "Use" & vbCrLf & "Default")
            .set_TextMatrix(0, 2, "Value")
            .set_RowHeight(0, 450)

            'Resistance
            .AddItem("Resistance Parameters" & " ---" & vbTab & vbTab)
            ' The two tabs split the item text over three columns, leaving columns 1 and 2 empty.
            ' Header rows are shaded across all columns and tagged grdAdvHeader, so BeforeEdit
            ' blocks every edit on them.
            .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.LightSteelBlue
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvHeader)
            .AddItem("  Check Relaxation" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvCheckResRelax)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            ' The Yes/No rows get 1 stored as data in their value cell; the two numeric rows,
            ' tolerance and minimum pressure, do not.
            .set_Cell(CellPropertySettings.flexcpData, .Rows - 1, 2, .Rows - 1, 2, 1)
            .AddItem("  Relative Tolerance" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvResRelTol)
            ' Every parameter row starts unchecked here; the second block checks the boxes whose
            ' stored value counts as the default.
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            'Other Parameters
            .AddItem("Other Calculation Parameters" & " ---" & vbTab & vbTab)
            .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 0, .Rows - 1, .Cols - 1) = Color.LightSteelBlue
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvHeader)
            .AddItem("  Disable Global Mass Balance" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvDisableMassBal)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            .set_Cell(CellPropertySettings.flexcpData, .Rows - 1, 2, .Rows - 1, 2, 1)
            .AddItem("  Disable Global Energy Balance" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvDisableEnergyBal)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            .set_Cell(CellPropertySettings.flexcpData, .Rows - 1, 2, .Rows - 1, 2, 1)
            .AddItem("  Disable Enthalpy Match Logic" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvDisableEnthalpyMatch)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            .set_Cell(CellPropertySettings.flexcpData, .Rows - 1, 2, .Rows - 1, 2, 1)
            .AddItem("  Use Improved Stag/Static Method" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvUseImprovedStagStatic)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked
            .set_Cell(CellPropertySettings.flexcpData, .Rows - 1, 2, .Rows - 1, 2, 1)
            .AddItem("  Minimum Pressure Allowed" & vbTab & vbTab)
            .set_RowData(.Rows - 1, grdAdvancedEnum.grdAdvMinPressure)
            .Cell(CellPropertySettings.flexcpChecked, .Rows - 1, 1) = CellCheckedSettings.flexUnchecked

            ' Column widths are set after all rows exist, and the value column is then fixed at 80
            ' whatever the sizing routine chose.
            SizeGridGeneric(GRD_AdvancedParams, 10, 0, False, False)
            .set_ColWidth(2, 80)
            .set_FixedAlignment(0, AlignmentSettings.flexAlignLeftCenter)
            .set_ColAlignment(1, AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(1, AlignmentSettings.flexAlignCenterCenter)
            ' Centres the checkbox pictures of column 1 from row 1 down; the caption row 0 is left
            ' to the fixed alignment below.
            .Cell(CellPropertySettings.flexcpPictureAlignment, 1, 1, .Rows - 1, 1) = AlignmentSettings.flexAlignCenterCenter
            .set_ColAlignment(2, AlignmentSettings.flexAlignLeftCenter)
            .set_FixedAlignment(2, AlignmentSettings.flexAlignCenterCenter)
            .Cell(CellPropertySettings.flexcpAlignment, 0, 0, 0, .Cols - 1) = AlignmentSettings.flexAlignCenterCenter
        End With

        With SolutionMethodData.SolutionCtrlInfo
            ' Yes is the default state here: a true flag checks Use Default and greys the value,
            ' while false shows No in an editable cell.
            Row = GridRowForObjIndex(GRD_AdvancedParams, 1, 1)
            If .CheckRelaxResistance = True Then
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "Yes")
            Else
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "No")
            End If

            Row = GridRowForObjIndex(GRD_AdvancedParams, 2, 1)
            ' A tolerance in (0, 1] that NearRealNumbers does not judge near 0.001 is shown as a
            ' custom value. For example, 0.05 shows 0.05 unchecked, while 0, 1.5 or a value near
            ' 0.001 checks Use Default and leaves the value cell blank.
            If (.ResistanceTol > 0 And .ResistanceTol <= 1) And Not (NearRealNumbers(.ResistanceTol, 0.001, 0.99999)) Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, .ResistanceTol.ToString)
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
            End If


            Row = GridRowForObjIndex(GRD_AdvancedParams, 3, 1)
            ' The row asks whether the balance is disabled, so the flag is inverted. FlowBalance
            ' False shows Yes as a custom choice, and FlowBalance True, the default, shows No with
            ' the box checked.
            If .FlowBalance = False Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "Yes")
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "No")
            End If

            ' Same inversion as the mass balance row, applied to EnergyBalance.
            Row = GridRowForObjIndex(GRD_AdvancedParams, 4, 1)
            If .EnergyBalance = False Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "Yes")
            Else
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "No")
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
            End If

            Row = GridRowForObjIndex(GRD_AdvancedParams, 5, 1)
            ' Here the flag is not inverted: a true flag is the custom choice Yes, and false is
            ' the default No with Use Default checked.
            If .DisableEnthalpyMatchLogic = True Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "Yes")
            Else
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "No")
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
            End If

            Row = GridRowForObjIndex(GRD_AdvancedParams, 6, 1)
            ' As with the enthalpy match row, only a false flag counts as the default.
            If .UseImprovedStagStaticMethod = True Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "Yes")
            Else
                GRD_AdvancedParams.set_TextMatrix(Row, 2, "No")
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
            End If

            Row = GridRowForObjIndex(GRD_AdvancedParams, 7, 1)
            ' No upper bound applies here. Any positive pressure that NearRealNumbers does not
            ' judge near 0.0001 shows as a custom value; otherwise the default is checked and the
            ' cell stays blank.
            If .PressureMinAllowed > 0 And Not (NearRealNumbers(.PressureMinAllowed, 0.0001, 0.99999)) Then
                GRD_AdvancedParams.set_TextMatrix(Row, 2, .PressureMinAllowed.ToString)
            Else
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                GRD_AdvancedParams.Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
            End If
        End With
    End Sub

    ''' <summary>
    ''' Acts only after a Use Default checkbox in column 1 changes, and rewrites column 2 to match
    ''' the new state so that the text and shading always agree with the box.
    ''' </summary>
    Private Sub GRD_AdvancedParams_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AdvancedParams.AfterEdit
        With GRD_AdvancedParams
            If e.Col = 1 Then
                ' Box just cleared: the user wants a custom value, so the cell is seeded with a
                ' starting value and turned white to show it can be edited. The numeric rows start
                ' from CDecimalRead of 0.001 and 0.0001, the same numbers FillAdvancedGrid treats
                ' as defaults.
                If .Cell(CellPropertySettings.flexcpChecked, e.Row, 1) = CellCheckedSettings.flexUnchecked Then
                    Select Case .get_RowData(e.Row)
                        Case Is = grdAdvancedEnum.grdAdvCheckResRelax : .set_TextMatrix(e.Row, 2, "Yes")
                        Case Is = grdAdvancedEnum.grdAdvResRelTol : .set_TextMatrix(e.Row, 2, CDecimalRead("0.001"))
                        Case Is = grdAdvancedEnum.grdAdvDisableMassBal : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvDisableEnergyBal : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvDisableEnthalpyMatch : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvUseImprovedStagStatic : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvMinPressure : .set_TextMatrix(e.Row, 2, CDecimalRead("0.0001"))
                        Case Else : .set_TextMatrix(e.Row, 2, "")
                    End Select
                    .Cell(CellPropertySettings.flexcpBackColor, e.Row, 2) = SystemColors.Window
                Else
                    ' Box just checked: the default text goes back in. The two numeric rows fall
                    ' to Case Else and are blanked, as FillAdvancedGrid leaves them. Check
                    ' Relaxation writes Yes in both branches, since Yes is its default.
                    Select Case .get_RowData(e.Row)
                        Case Is = grdAdvancedEnum.grdAdvCheckResRelax : .set_TextMatrix(e.Row, 2, "Yes")
                        Case Is = grdAdvancedEnum.grdAdvDisableMassBal : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvDisableEnergyBal : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvDisableEnthalpyMatch : .set_TextMatrix(e.Row, 2, "No")
                        Case Is = grdAdvancedEnum.grdAdvUseImprovedStagStatic : .set_TextMatrix(e.Row, 2, "No")
                        Case Else : .set_TextMatrix(e.Row, 2, "")
                    End Select
                    .Cell(CellPropertySettings.flexcpBackColor, e.Row, 2) = SystemColors.ButtonFace
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Decides which cells may be edited; setting e.Cancel stops the editor from opening. Checkbox
    ''' edits in column 1 pass through, which is what lets AfterEdit react to them.
    ''' </summary>
    Private Sub GRD_AdvancedParams_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AdvancedParams.BeforeEdit
        If e.Row = 0 Then
            e.Cancel = True
            Exit Sub
        Else
            With GRD_AdvancedParams
                ' Cleared on every edit so that the Yes/No list set for one row does not appear as
                ' a drop-down on the numeric rows.
                .ComboList = ""
                If e.Col = 0 Then
                    e.Cancel = True
                    Exit Sub
                ElseIf .get_RowData(e.Row) = grdAdvancedEnum.grdAdvHeader Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If e.Col = 2 Then
                        ' A checked Use Default locks the value. The user must clear the box
                        ' first, which also seeds a starting value through AfterEdit.
                        If .Cell(CellPropertySettings.flexcpChecked, e.Row, 1) = CellCheckedSettings.flexChecked Then
                            e.Cancel = True
                        Else
                            Select Case .get_RowData(e.Row)
                                Case Is = grdAdvancedEnum.grdAdvCheckResRelax, _
                                    grdAdvancedEnum.grdAdvDisableMassBal, _
                                    grdAdvancedEnum.grdAdvDisableEnergyBal, _
                                    grdAdvancedEnum.grdAdvDisableEnthalpyMatch, _
                                    grdAdvancedEnum.grdAdvUseImprovedStagStatic
                                    ' These rows take only the two listed answers from a
                                    ' drop-down; tolerance and minimum pressure get a free text
                                    ' editor that ValidateEdit checks later.
                                    .ComboList = "No|Yes"
                            End Select
                        End If
                    End If
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shows help text for the current row. The label is reset first, so header rows and rows
    ''' without a case show the bare caption.
    ''' </summary>
    Private Sub GRD_AdvancedParams_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_AdvancedParams.Click
        LBL_Description.Text = "Description:"

        Select Case GRD_AdvancedParams.get_RowData(GRD_AdvancedParams.Row)
            Case Is = grdAdvancedEnum.grdAdvCheckResRelax : LBL_Description.Text = "Description: ."
            Case Is = grdAdvancedEnum.grdAdvResRelTol : LBL_Description.Text = "Description: ."
            Case Is = grdAdvancedEnum.grdAdvDisableMassBal : LBL_Description.Text = "Description: " & _
            "Disables the mass/flow balance in the system. ONLY to be " & _
            "used for troublesooting the model convergence."
            Case Is = grdAdvancedEnum.grdAdvDisableEnergyBal : LBL_Description.Text = "Description:" & _
            "Disables the energy balance in the system. ONLY to be " & _
            "used for troublesooting the model convergence."
            Case Is = grdAdvancedEnum.grdAdvDisableEnthalpyMatch : LBL_Description.Text = "Description: ."
            Case Is = grdAdvancedEnum.grdAdvUseImprovedStagStatic : LBL_Description.Text = "Description: ."
            Case Is = grdAdvancedEnum.grdAdvMinPressure : LBL_Description.Text = "Description: ."
        End Select
    End Sub

    ''' <summary>
    ''' Checks only the numeric value cells. An empty entry is accepted. Text must parse as a Single
    ''' in the current culture and be greater than 0 and no greater than 1, matching the (0, 1]
    ''' test FillAdvancedGrid applies to stored values. Setting e.Cancel keeps the editor open for a
    ''' new entry.
    ''' </summary>
    Private Sub GRD_AdvancedParams_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_AdvancedParams.ValidateEdit
        Dim Variable As Single
        Dim Message As String

        With GRD_AdvancedParams
            ' Only the value column needs checking. The Yes/No rows are limited by their combo
            ' list, so only the two numeric rows have cases.
            If e.Col = 2 Then
                Select Case .get_RowData(e.Row)
                    Case Is = grdAdvancedEnum.grdAdvResRelTol
                        If .EditText = "" Then
                            'Do nothing
                        Else
                            If Single.TryParse(.EditText, Variable) = False Then
                                Message = "Only real numbers are allowed for the tolerance. Please enter a new tolerance."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                e.Cancel = True
                            Else
                                ' Example: 0.5 passes, 0 and 1.2 are refused, and 1 itself is
                                ' allowed.
                                If Variable <= 0 Or Variable > 1 Then
                                    Message = "The tolerance must be greater than 0 and no greater than 1. Please enter a new tolerance."
                                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                    e.Cancel = True
                                End If
                            End If
                        End If
                    Case Is = grdAdvancedEnum.grdAdvMinPressure
                        If .EditText = "" Then
                            'Do nothing
                        Else
                            If Single.TryParse(.EditText, Variable) = False Then
                                Message = "Only real numbers are allowed for the minimum pressure. Please enter a new pressure."
                                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                e.Cancel = True
                            Else
                                ' Only a lower bound applies to pressure, unlike the tolerance:
                                ' 0.0001 and 500 both pass, while 0 and -1 do not.
                                If Variable <= 0 Then
                                    Message = "The minimum pressure must be greater than 0. Please enter a new pressure."
                                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                                    e.Cancel = True
                                End If
                            End If
                        End If
                End Select
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resets only the grid, not SolutionCtrlInfo. Every parameter row gets Use Default checked and
    ''' greyed with its default text; header rows match no case and are left as they are.
    ''' </summary>
    Private Sub BTN_Defaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_AdvDefaults.Click
        Dim Row As Integer

        With GRD_AdvancedParams
            For Row = 1 To .Rows - 1
                Select Case .get_RowData(Row)
                    Case Is = grdAdvancedEnum.grdAdvResRelTol, grdAdvancedEnum.grdAdvMinPressure
                        .Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
                        ' Numeric defaults show as a blank cell, matching what FillAdvancedGrid
                        ' and AfterEdit produce for a checked box.
                        .set_TextMatrix(Row, 2, "")
                    Case Is = grdAdvancedEnum.grdAdvCheckResRelax
                        .Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
                        .set_TextMatrix(Row, 2, "Yes")
                    Case Is = grdAdvancedEnum.grdAdvDisableMassBal, _
                                grdAdvancedEnum.grdAdvDisableEnergyBal, _
                                grdAdvancedEnum.grdAdvDisableEnthalpyMatch, _
                                grdAdvancedEnum.grdAdvUseImprovedStagStatic
                        .Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked
                        .Cell(CellPropertySettings.flexcpBackColor, Row, 2) = SystemColors.ButtonFace
                        .set_TextMatrix(Row, 2, "No")
                End Select
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows the user defaults from the INI file while leaving the stored solution data as it was.
    ''' </summary>
    Private Sub BTN_AdvUserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AdvUserDefault.Click
        ' In EXE_Mode a failing step does not stop the handler; the later lines still run,
        ' including the cursor reset.
        If EXE_Mode = True Then On Error Resume Next
        Dim TempBhm As ComponentData.SolutionInfo
        Dim ErrCode As Integer = 0

        Call CheckINIFile(ErrCode)
        ' A result of -1 from CheckINIFile ends the handler before the cursor changes or any data
        ' is touched.
        If ErrCode = -1 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor

        With SolutionMethodData.SolutionCtrlInfo
            ' The current settings are saved first because the INI read writes straight into
            ' SolutionCtrlInfo. Load_SolutionData then runs while the INI values are in place, and
            ' the saved value is put back afterwards, so the order of these three steps matters.
            TempBhm = SolutionMethodData.SolutionCtrlInfo
            Call Read_INI_AdvancedSolutionParameters(SolutionMethodData.SolutionCtrlInfo)
            Call Load_SolutionData()
            SolutionMethodData.SolutionCtrlInfo = TempBhm
        End With
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' As BTN_SetAsDefault on the method tab, with the advanced parameters written as the user
    ''' defaults.
    ''' </summary>
    Private Sub BTN_AdvSetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AdvSetAsDefault.Click
        Dim solutionDataInfo As ComponentData.SolutionInfo

        Try
            ' Button2 makes No the preselected answer; choosing No leaves before anything is
            ' written.
            If ShowMessage("Setting the current advanced parameters as the default will erase all previous user default settings. Are you sure you want to change the user defaults?", DialogType.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            Cursor.Current = Cursors.WaitCursor

            ' Kept aside because the next two calls move the on-screen values into the data and
            ' out to the external objects before the INI write. The saved value is put back after
            ' writing.
            solutionDataInfo = SolutionMethodData.SolutionCtrlInfo
            Call TransferSolutionData(SolutionControlDataBlock.All)
            Call SolutionMethodData.TransferDataToExternalObjects(AnalysisSetup.Section.SolutionMethod)
            Call Write_INI_AdvancedSolutionParameters()
            SolutionMethodData.SolutionCtrlInfo = solutionDataInfo

            Cursor.Current = Cursors.Default
        Catch ex As System.Exception
            ' Any failure in the transfers or the INI write is shown to the user rather than
            ' raised.
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls three rows per wheel notch. Scrolling up needs TopRow at 1 or more, and scrolling
    ''' down happens only while BottomRow is below Rows.
    ''' </summary>
    Private Sub GRD_AdvancedParams_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_AdvancedParams.MouseWheel
        With GRD_AdvancedParams
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub

    ''' <summary>
    ''' The method can be picked only when the user specifies it.
    ''' </summary>
    Private Sub OPT_Recommended_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Recommended.CheckedChanged, OPT_UserSpecified.CheckedChanged
        ' Both option buttons are handled here, so the combo state stays right whichever of them
        ' raises the event.
        CMB_MethodType.Enabled = OPT_UserSpecified.Checked
    End Sub

    ''' <summary>
    ''' Enables the inputs that TransferMethod reads for the chosen method: the isothermal
    ''' temperature, the length increment and the Mach increment.
    ''' </summary>
    Private Sub CMB_MethodType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_MethodType.SelectedIndexChanged
        Dim Method As SolutionMethodEnum = SolutionMethodFromIndex()
        Dim Isothermal As Boolean = (Method = SolutionMethodEnum.IsothermalPipeModel)
        ' The Or is grouped before the And. A method counts when it is ModifiedPressureLoss or at
        ' or after PressureLoss in the enum, and in both cases not after AdiabaticSteamSolution,
        ' so the test depends on the enum's member order.
        Dim ByLength As Boolean = (Method = SolutionMethodEnum.ModifiedPressureLoss OrElse Method >= SolutionMethodEnum.PressureLoss) AndAlso Method <= SolutionMethodEnum.AdiabaticSteamSolution
        ' Same shape as ByLength, with NodeEnergyBalanceMethod as the single extra member.
        Dim ByMach As Boolean = (Method = SolutionMethodEnum.NodeEnergyBalanceMethod OrElse Method >= SolutionMethodEnum.PressureLoss) AndAlso Method <= SolutionMethodEnum.AdiabaticSteamSolution

        LBL_IsothermalTemperature.Enabled = Isothermal
        TXT_IsothermalTemperature.Enabled = Isothermal
        CMB_IsothermalTemperatureUnits.Enabled = Isothermal
        CHK_AllowIsothermalPipeOverride.Enabled = Isothermal
        ' The isothermal row shares its slot with the lumped-initialization box.
        LBL_IsothermalTemperature.Visible = Isothermal
        TXT_IsothermalTemperature.Visible = Isothermal
        CMB_IsothermalTemperatureUnits.Visible = Isothermal
        CHK_AllowIsothermalPipeOverride.Visible = Isothermal
        CHK_UseLumpedMethodFirst.Visible = Not Isothermal
        ' The lumped box is offered only for methods that step by length or by Mach number.
        CHK_UseLumpedMethodFirst.Enabled = ByLength Or ByMach

        FRM_Control.Enabled = ByLength
        LBL_MachIncrement.Enabled = ByMach
        TXT_MachIncrement.Enabled = ByMach

        ' Called directly because the enabled set has just changed, so the icons must be redrawn
        ' even though no text changed.
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Flags the enabled method inputs that fail the checks TransferMethod and the OK checks make.
    ''' Skipped while the panel loads.
    ''' </summary>
    Private Sub ValidateControlInputs(Sender As Object, EventArg As EventArgs) Handles TXT_IsothermalTemperature.TextChanged, TXT_LengthSegments.TextChanged, TXT_MachIncrement.TextChanged, TXT_NumSegments.TextChanged
        ' LoadFlag is set while the panel loads, so no icons appear for half-filled boxes.
        If LoadFlag = True Then Exit Sub
        For Each Box As TextBox In {TXT_LengthSegments, TXT_NumSegments, TXT_MachIncrement}
            ' Disabled boxes always lose their icon. Enabled boxes are checked by ValueOK with 0
            ' as the lower limit and an upper limit of 1 for the Mach increment, or
            ' Single.MaxValue for the others.
            If Box.Enabled AndAlso Not ValueOK(Box.Text, 0, False, If(Box Is TXT_MachIncrement, 1, Single.MaxValue), True, ValidationDataType.Float) Then
                ShowControlUndefinedIcon(Box, ArrowDirection.Right)
            Else
                HideControlUndefinedIcon(Box)
            End If
        Next
        ' The temperature only has to be numeric; no range is checked here.
        If TXT_IsothermalTemperature.Enabled AndAlso Not IsNumeric(TXT_IsothermalTemperature.Text) Then
            ShowControlUndefinedIcon(TXT_IsothermalTemperature, ArrowDirection.Right)
        Else
            HideControlUndefinedIcon(TXT_IsothermalTemperature)
        End If
    End Sub

#End Region
End Class
