' Handles three jobs for the pump editing form: copying another junction's data (or parent data)
' into the form, checking every input before the form may close, and running the motor/VFD
' efficiency grid with its shared edit menu. A copy snapshots the form's controls into the scratch
' slot JctObj(0), lets a selection dialog work on it, copies the result into FormJctObj and
' reloads the controls while LoadFlag is set. DataOnCloseOK runs every check in turn, gathering
' failures in ErrorFound and CloseFormFlag, and returns -1 when the data is acceptable and 0
' otherwise. The grid handlers share RowOnFocusEff and ColOnFocusEff, where 0,0 means no cell is
' being edited, and the context menu acts on whichever grid the selected tab shows.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid

Partial Friend Class Pump_Form
	Inherits System.Windows.Forms.Form

    Public WithEvents TXT_PolytropicConstant As System.Windows.Forms.TextBox
    Public WithEvents TXT_NominalEfficiency As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Supplies the units for TXT_ControlSetpoint when the control setpoint is checked as a
    ''' pressure in DataOnCloseOK.
    ''' </summary>
    Public WithEvents CMB_ControlSetpointUnits As UnitComboBox
    ''' <summary>
    ''' GetOption on this group gives the control mode number that selects which setpoint check runs
    ''' and which modes conflict with a submerged pump.
    ''' </summary>
    Public WithEvents FRM_Control As System.Windows.Forms.GroupBox
    Public WithEvents FRM_Speed As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These three type buttons decide which lower bound and label DataOnCloseOK applies to
    ''' TXT_AssignedFlowPressure.
    ''' </summary>
    Public WithEvents OPT_Type_FixedCompressionRatio As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Type_CompressorMap As System.Windows.Forms.RadioButton
	Public WithEvents OPT_ReciprocatingCompressor As System.Windows.Forms.RadioButton

    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        ' Errors are skipped only in EXE_Mode; otherwise they surface normally.
        If EXE_Mode Then On Error Resume Next
        ' LoadFlag is set while CopyOtherJct reloads the controls, so a programmatic change of
        ' this combo cannot start another copy.
        If LoadFlag Then Exit Sub

        Dim OtherJctIndex As Integer
        Dim OtherJctTag As Integer

        Dim CopyParentData As Boolean

        'Make sure that an actual selection was made.
        If String.IsNullOrEmpty(CMB_SameAs.Text) Then
            Exit Sub
        End If

        With CMB_SameAs
            Dim ParentText As Boolean
            ' Option Compare Text makes this comparison case-insensitive.
            ParentText = .Text = "Parent Junction Data"
            ' The parent path is taken only when the text matches and the selected item is the
            ' first entry of the list.
            If ParentText And .RENVEVIAListGetIndex(CMB_SameAs.SelectedItem.value) = 0 Then
                OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
                OtherJctTag = 0
                CopyParentData = True
                CopyOtherJct(OtherJctIndex, OtherJctTag, CopyParentData)
            Else
                OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
                ' The external number of the chosen junction is passed to the dialog as its tag.
                OtherJctTag = JctObj(OtherJctIndex).Number
                ' Choosing the junction being edited would copy it onto itself, so nothing
                ' happens.
                If OtherJctIndex = CurrentJctIndex Then
                    Exit Sub
                Else
                    CopyParentData = False
                End If
                CopyOtherJct(OtherJctIndex, OtherJctTag, CopyParentData)
            End If
        End With

        'Reset the combobox so that the copied objects data is not reset to "same as data".
        CMB_SameAs.SelectedIndex = -1

        ' With highlighting on, toggling twice leaves it on in the end while the highlight is
        ' redone for the newly loaded values.
        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' The parameters are ByRef but are only read here. The current form values are snapshotted
    ''' into JctObj(0) and the dialog is shown. Whatever JctObj(0) holds afterwards becomes the form
    ''' data, and the controls are rebuilt from it.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)

        ' Copy from other junction data of same type
        ' OtherJctIndex = Index of object to be copied from
        ' OtherJctTag = External ID of object to be copied from
        ' CopyParentData = Whether or not parent object data should be copied or not
        ' OtherJctIndex and OtherJctTag should be equal if CopyParentData = False
        ' OtherJctIndex should equal 0 and OtherJctTag set to chosen ID if CopyParentData = True

        If EXE_Mode Then On Error Resume Next
        ' An index of 0 means no source junction was chosen.
        If OtherJctIndex = 0 Then Exit Sub
        ' Parent data can only be copied for an existing junction, one with CurrentJctIndex above
        ' 0.
        If CopyParentData And CurrentJctIndex = 0 Then Exit Sub
        Dim frm As CopyDataFromPipeJct_Form
        'Create JctObj(0) - represents "data from form"
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(JctType.Pump)
        End If
        'Transfer data from PumpData form to JctObj.
        Transfer_Pump_Data(False) ' False -> for junction
        JctObj(0).CopyMeFrom(FormJctObj, JunctionCommon.CopyToEnum.CopyFullData) ' copy all local data including EPG constants to JctObj()
        'Configure the select other object form
        frm = New CopyDataFromPipeJct_Form
        With frm
            .OtherObjTag = OtherJctTag
            .OtherObjIndex = OtherJctIndex
            If CopyParentData Then
                .OtherJctType = FormJctObj.JctType
                'Show the select other object form as a dialog box.
                .ShowJctSameAsParent(Me)
            Else
                'Show the select other object form as a dialog box.
                .ShowJctSameAs(Me)
            End If
        End With

        ' On cancel the form data stays untouched and only the scratch slot is released.
        If frm.Cancelled Then
            frm = Nothing
            'Reset Data in JctObj to current junction
            If CurrentJctIndex > 0 Then
                JctObj(0) = Nothing
            End If
            Exit Sub
        End If
        frm = Nothing


        'Perform operations on the data in the JctObj from the selected object form.

        'Clear out temporary raw data arrays
        For i As Integer = 1 To NumTempRawData
            mvarTempRawDataObj(i) = Nothing
        Next
        NumTempRawData = 0
        'Load the data from the form into the FormJctObj
        FormJctObj.CopyMeFrom(JctObj(0), JunctionCommon.CopyToEnum.CopyFullData)

        ' The reload order matters: pump data, then current configuration, then its combos, then
        ' its raw data, all with LoadFlag set so change handlers ignore the updates.
        LoadFlag = True
        Load_PumpData()
        LoadCurrentConfig()
        SetCurrentConfigCombos()
        SetupConfigRawData()
        LoadFlag = False
        'Reset Data in JctObj to current junction
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
        End If

        If HighlightOn = -1 Then
            ToggleHighlightTwice()
        End If

    End Sub

    Private Function DataOnCloseOK() As Integer
        If EXE_Mode Then On Error Resume Next
        ' The result starts at -1, meaning acceptable; any failure sets it to 0 at the end. Later
        ' checks still run after an earlier one fails.
        DataOnCloseOK = -1
        ' CloseFormFlag starts true; the raw data loop can clear it, and that is turned into an
        ' error near the end.
        CloseFormFlag = True
        Dim ErrorFound As Boolean
        ErrorFound = False
        If CurrentJctIndex > 0 Then
            ' A blank junction number is restored from the stored junction instead of being
            ' validated.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = CommonStrings.ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                Junction_Mod.ChkJctNum(Me, ErrorFound)
            End If
        End If

        Junction_Mod.CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ErrorFound, True)

        Junction_Mod.CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ErrorFound, True, "")

        ' Efficiency must satisfy 0 < value <= 100, so 0 is rejected and 100 accepted.
        CheckParameterMagnitude(TXT_NominalEfficiency, "Nominal Efficiency", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 100, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")

        'Check for positive and non-zero values for parameters used later in pump eq.

        If OPT_Type_CompressorMap.Checked Then
            CheckParameterMagnitude(TXT_RatedPumpSpeedRPM, "Rated Pump Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")
        End If
        ' The same text box means different things by type. A fixed compression ratio must be at
        ' least 1; otherwise the value must be at least 0. For a reciprocating compressor the Else
        ' branch also runs, so the value is checked against 0 and then against 1 as a pressure
        ' ratio.
        If OPT_Type_FixedCompressionRatio.Checked Then
            CheckParameterMagnitude(TXT_AssignedFlowPressure, "Compression Ratio", 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")
        Else
            CheckParameterMagnitude(TXT_AssignedFlowPressure, "Compressor Flow/Pressure", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")
        End If
        If OPT_ReciprocatingCompressor.Checked Then
            CheckParameterMagnitude(TXT_AssignedFlowPressure, "Pressure Ratio", 1, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")
        End If
        CheckParameterMagnitude(TXT_PolytropicConstant, "Polytropic Constant", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")

        ' Setpoints are checked only when speed option 1 is chosen: control modes 1 and 2 need a
        ' positive flow, and modes 4 and 6 a valid pressure.
        If GetOption(FRM_Speed, -1) = 1 Then
            Select Case GetOption(FRM_Control, -1)
                Case 1, 2
                    CheckParameterMagnitude(TXT_ControlSetpoint, "Flow", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")
                Case 4, 6
                    Junction_Mod.CheckSpecWinPressure(TXT_ControlSetpoint, CMB_ControlSetpointUnits, "Control Pressure", ErrorFound, True)
            End Select
        End If
        CheckParameterMagnitude(TXT_Speed, "Speed", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")

        CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFound, False, True, "")

        'Check for non-sensical options
        Dim PumpDriveOpt As Integer
        PumpDriveOpt = GetOption(FRM_Control, -1)

        ' Control modes 5 and 6 conflict with the submerged pump option, as the message states.
        If PumpDriveOpt = 5 Or PumpDriveOpt = 6 Then
            If FRM_SubmergedPump.AFTCheckBox.CheckState = System.Windows.Forms.CheckState.Checked Then
                Dim xMsg As String = "Cannot have a controlled suction pressure or head on a submerged pump."
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Call Common_Mod.ShowMessage(xMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                ErrorFound = True
            End If
        End If

        ' Each pending raw data set gets an overwrite flag: -2 for sets whose configuration index
        ' is -1, otherwise 0 unless CheckRawData changes it. The label passed depends on whether
        ' this is a fan, a compressor map or a compressor curve.
        Dim i As Integer
        For i = 1 To NumTempRawData
            mvarTempRawDataOverwrite(i) = 0
            If mvarRawDataConfigIndex(i) = -1 Then
                mvarTempRawDataOverwrite(i) = -2
            ElseIf (Not mvarTempRawDataObj(i) Is Nothing) Then
                If OPT_Category_Fan.Checked Then
                    Call CheckRawData(mvarTempRawDataObj(i), "fan curve raw data set", mvarTempRawDataOverwrite(i), FormJctObj.Number)
                ElseIf OPT_Type_CompressorMap.Checked Then
                    Call CheckRawData(mvarTempRawDataObj(i), "compressor map raw data set", mvarTempRawDataOverwrite(i), FormJctObj.Number)
                Else
                    Call CheckRawData(mvarTempRawDataObj(i), "compressor curve raw data set", mvarTempRawDataOverwrite(i), FormJctObj.Number)
                End If

                ' A result of -1 keeps the form open: the flag is reset to 0, CloseFormFlag is
                ' cleared and the remaining sets are not checked.
                If mvarTempRawDataOverwrite(i) = -1 Then
                    mvarTempRawDataOverwrite(i) = 0
                    CloseFormFlag = False
                    Exit For
                End If

            End If
        Next

        With CMB_DeratingMethod
            Dim xMsg As String

            If .SelectedValue > 0 And FormJctObj.JPump.NumConfigs = 0 Then
            End If
            ' Derating methods at or above the HI value get parameter checks. HI needs percent
            ' fines from 0 to 100 inclusive. User needs three factors in the range 0 < f <= 1, so
            ' 1 passes and 0 fails.
            If .SelectedValue >= SlurryDerateMethodEnum.SlurryDerateMethodHI Then
                Select Case .SelectedValue
                    Case SlurryDerateMethodEnum.SlurryDerateMethodHI
                        CheckParameterMagnitude(TXT_DeratePercentFines, "Slurry Percent Fines", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")
                    Case SlurryDerateMethodEnum.SlurryDerateMethodUser
                        CheckParameterMagnitude(TXT_UserHeadDerating, "User Head Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")
                        CheckParameterMagnitude(TXT_UserFlowDerating, "User Flow Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")
                        CheckParameterMagnitude(TXT_UserEffDerating, "User Efficiency Derating", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")
                End Select
                ' Efficiency derating option 1 uses a user factor with the same 0 < f <= 1 rule.
                If GetOption(FRM_EffDerating, -1) = 1 Then
                    CheckParameterMagnitude(TXT_EffDerating, "User-Specified Efficiency Derating Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFound, False, True, "")
                End If
            ElseIf EnableJalbeliaFeatures Then
                ' Warman derating in this mode needs a pump configuration whose impeller diameter
                ' has units set.
                If OPT_HeadCorrection_WarmanDerating.Checked Then
                    If FormJctObj.JPump.NumConfigs = 0 Or Not UnitsExist(FormJctObj.JPump.PumpConfig(FormJctObj.JPump.CurrentConfig).ImpellerDiaUnits) Then
                        xMsg = "Jalbelia Implementation of the Warman Slurry Derating requires a pump configuration with an impeller diameter specified."
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        Call Common_Mod.ShowMessage(xMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                        ErrorFound = True
                    End If
                End If
            End If
        End With

        ' The first transient row is loaded before the transient grids are checked.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
        CheckGRDS_Transient(ErrorFound)


        CheckGRD_EfficiencyData(ErrorFound)

        ' A cleared CloseFormFlag from the raw data loop counts as an error, so the return value
        ' becomes 0.
        If Not CloseFormFlag Then ErrorFound = True

        If ErrorFound Then DataOnCloseOK = 0

    End Function

    ''' <summary>
    ''' A double-click on the form acts the same as pressing F2.
    ''' </summary>
    Private Sub PumpForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick

        Call PumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

    End Sub

    ''' <summary>
    ''' Rebuilds the efficiency grid: five columns, headers in row 0, row numbers in column 0 for
    ''' the rows SetGridMaxRows leaves, and the optional-data color on every data cell.
    ''' </summary>
    Private Sub LoadEffGridHeaders()
        Dim i As Integer
        'Clear the flexgrid and reset its rows.
        CommonControls.SetGridMaxRows(GRD_EfficiencyData, 1)


        With GRD_EfficiencyData
            .Clear()
            .Cols = 5
            .set_TextMatrix(0, 0, "")
            .set_TextMatrix(0, 1, "Motor" & vbCrLf & "Power")
            .set_TextMatrix(0, 2, "Motor" & vbCrLf & "Eff. (%)")
            .set_TextMatrix(0, 3, "VFD" & vbCrLf & "Power")
            .set_TextMatrix(0, 4, "VFD" & vbCrLf & "Eff. (%)")
            For i = 1 To .Rows - 1
                .set_TextMatrix(i, 0, CommonStrings.ToSTR(i))
            Next i

            .set_ColAlignment(0, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)
            For i = 1 To .Cols - 1
                .set_ColAlignment(i, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter)
                .set_FixedAlignment(i, C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter)
            Next i
            .AutoSize(0)

            ' The data cells, rows 1 to the last and columns 1 to 4, get OptionalColor, and the
            ' label beside the grid shows the same color as its legend.
            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, .Rows - 1, 4) = OptionalColor

        End With
        LBL_OptionalColor.BackColor = OptionalColor

    End Sub

    Private Sub GRD_EfficiencyData_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EfficiencyData.AfterEdit
        ' Editing has finished, so the 0,0 marker for no cell being edited is restored.
        RowOnFocusEff = 0
        ColOnFocusEff = 0
    End Sub

    Private Sub GRD_EfficiencyData_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EfficiencyData.BeforeEdit

        ' Column 0 holds the row numbers and cannot be edited.
        If eventArgs.Col < 1 Then
            ColOnFocusEff = 0
            RowOnFocusEff = 0
            eventArgs.Cancel = True
        Else
            ' Only the first cell entered is recorded while no other cell is marked as being
            ' edited.
            If ColOnFocusEff = 0 And RowOnFocusEff = 0 Then
                ColOnFocusEff = eventArgs.Col
                RowOnFocusEff = eventArgs.Row
            End If
        End If

    End Sub

    Private Sub GRD_EfficiencyData_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_EfficiencyData.BeforeMouseDown

        ' A right-click shows the grid edit menu at the pointer, and the grid's own mouse handling
        ' is cancelled.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        End If

    End Sub

    Private Sub GRD_EfficiencyData_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_EfficiencyData.SetupEditor
        ' While a cell editor is open, right-clicking inside it shows the same menu.
        GRD_EfficiencyData.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_EfficiencyData_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim GridValue As Single
        Dim ErrorFound As Boolean
        Dim ErrorMsg As String

        With GRD_EfficiencyData
            ' An empty entry is accepted as a blank cell.
            If Not String.IsNullOrEmpty(.EditText) Then

                'Check if the value is a number.
                Dim TestValue As Double
                ' For example "abc" fails here, while "-5" parses but is then rejected by the
                ' check for values of at least 0.
                If Not Double.TryParse(.EditText, TestValue) Then
                    ErrorMsg = "Only real numbers are allowed. Please enter a new value."
                    Call Common_Mod.ShowMessage(ErrorMsg, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                    eventArgs.Cancel = True
                    Exit Sub
                End If

                'Check to see if is a valid text entry, not checking the units.
                ErrorFound = False
                GridValue = CommonNumbers.CSingle(.EditText, False, False)
                ' The column header in row 0 serves as the parameter name in any error message.
                CheckParameterMagnitudeAsValue(GridValue, .get_TextMatrix(0, eventArgs.Col), 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, True, "", ErrorFound)
                If ErrorFound Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If

            End If

            eventArgs.Cancel = False

        End With

    End Sub

    Private Sub BTN_EditLossGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)

        'Set visibility of options which are not enabled when on an element other than the form.
        mAddTime.Visible = False
        ToolStripSeparator1.Visible = False
        ' The menu opens just below the button, at a vertical offset equal to the button height,
        ' with the add-time item and its separator hidden.
        mEditGrid.Show(Sender, 0, CType(Sender, System.Windows.Forms.Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim FocusGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        'Determine which grid is currently visible.
        If TAB_Specs.SelectedTab Is TAB_Optional Then
            'focus is on the options grid.
            FocusGrid = GRD_EfficiencyData
        ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then
            'focus is on the transient grids.
            If GRD_TransientData_FirstTransient.Visible Then
                FocusGrid = GRD_TransientData_FirstTransient
            ElseIf GRD_TransientData_SecondTransient.Visible Then
                FocusGrid = GRD_TransientData_SecondTransient
            End If
        End If

        ' The menu is hidden before the action runs, so any dialog it opens is not covered by the
        ' menu.
        mEditGrid.Hide()
        Select Case e.ClickedItem.Name
            Case mPaste.Name
                SpecWindowPasteMultipliers(FocusGrid, False)
            Case mClear.Name
                ClearGridGeneralized(FocusGrid, 0, C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearScrollable, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)
                ' After a clear on the transient tab, the transient headers are reloaded.
                If TAB_Specs.SelectedTab Is TAB_Transient Then
                    LoadTransientGridHeaders()
                End If
            Case mImport.Name
                SpecWindowImportMultipliers(FocusGrid, 0, False)
            Case mCopy.Name
                ' Copying passes the four-quadrant flag only when the selected transient tab is
                ' titled "Four Quadrant Data", compared without regard to case.
                If (TAB_TransientData_FirstTransient.IsSelected And TAB_TransientData_FirstTransient.Text = "Four Quadrant Data") Or (TAB_TransientData_SecondTransient.IsSelected And TAB_TransientData_SecondTransient.Text = "Four Quadrant Data") Then
                    SpecWindowCopyMultipliers(FocusGrid, True, False)
                Else
                    SpecWindowCopyMultipliers(FocusGrid, False, False)
                End If
            Case mAddTime.Name
                SpecWindowAddTimeOffset(FocusGrid, Me)
            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(FocusGrid, Me)
        End Select
        ' The wait cursor set at the start is restored once the action ends.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

End Class
