' Loads a general component junction into its specification window, checks the entries when the
' window closes, and handles the window's keys and check boxes. SetupFormBeforeLoad prepares the
' form and calls New_JctLoad. New_JctLoad copies the stored junction, or the index-0 template,
' into FormJctObj, fills the lookup combos, and calls Load_GenCompData to put FormJctObj.JGenComp
' values into the controls. It then applies read-only rules and replays an F2 key press while
' LoadFlag is set, so the highlight colours are painted. DataOnCloseOK runs every field check
' against one shared failure flag and returns -1 when the form may close and 0 when it may not.
#If DATACHECKER = 0 Then

#Region "Imports"

Imports System.Windows.Forms

#End Region

#Region "General Junction Form Declarations"

Partial Friend Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
	Implements iSpecWinCurveData
	Implements iCommonJunctionForm
    Implements iSpecWinOptimization

    'generally accessible form variables - to be used where FormJctObj might not be desired

#End Region

#Region "Junction Form General Declarations and Functions"

    Private Function DataOnCloseOK() As Integer
        ' In EXE_Mode a runtime error skips to the next statement, so one failing check does not
        ' stop the later checks or the return value.
        If EXE_Mode Then On Error Resume Next

        ' The result starts as -1 (accept), and CloseFormFlag starts as True; later steps can only
        ' turn these into a refusal.
        DataOnCloseOK = -1
        CloseFormFlag = True

        ' Every check below receives this flag, and it is only ever set toward failure; if it ends
        ' True, the function returns 0.
        Dim NumFailMsgs As Boolean
        NumFailMsgs = False

        'Check to Make Sure Jct Num is not Blank
        '---------------------------------------
        If CurrentJctIndex > 0 Then
            ' A blank number on an existing junction (index above 0) is put back from the stored
            ' junction instead of being rejected; the index-0 template skips the number check
            ' entirely.
            If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
            Else
                ChkJctNum(Me, NumFailMsgs)
            End If
        End If
        '---------------------------------------

        Call CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0.0F, _
                magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NumFailMsgs, False, True, "")


        Call CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", NumFailMsgs, True)
        Call CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, NumFailMsgs, True, "")

        ' Design factor must be strictly above zero, while the loss factor above may be exactly
        ' zero.
        Call CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0F, _
                  magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NumFailMsgs, False, True, "")

        ' The base area box is validated only while it is enabled, which depends on the chosen
        ' base area type.
        If TXT_UserBaseArea.Enabled Then
            Call CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NumFailMsgs, False, True, "")
        End If

		Call CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NumFailMsgs, False, True, "")




        ' CheckRawData can set this to -1. That value is reset to 0 here and clears CloseFormFlag,
        ' which later forces NumFailMsgs and a return of 0.
        TempRawDataOverwrite = 0

        If Not TempRawDataObj Is Nothing Then
            CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)

            If TempRawDataOverwrite = -1 Then
                TempRawDataOverwrite = 0
                CloseFormFlag = False
            End If
        End If

        'Check Constants Grid
        '--------------------
        CheckGRD_Constants(NumFailMsgs)
        'NOTE: if you change anything here, check NEW_JCTCANCEL Sub
        If Not CloseFormFlag Then NumFailMsgs = True

        'Return and Exit
        '-------------------------------
        If NumFailMsgs Then DataOnCloseOK = 0

    End Function

	''' <summary>
	''' A double click replays the F2 handler, so it toggles highlighting exactly like the key.
	''' </summary>
	Private Sub GeneralComponentForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		Call GeneralComponentForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub

	Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged

		' Checked: the outlet elevation box is emptied and disabled and made to look like the form
		' background. Unchecked: the box is re-enabled and seeded with the inlet elevation text.
		' Indeterminate changes nothing, but inputs are still revalidated.
		Select Case CHK_ElevationSame.CheckState
			Case System.Windows.Forms.CheckState.Checked
				With TXT_ElevationOut
					.Enabled = False
					.Cursor = Me.Cursor
					.BackColor = Me.BackColor
					.Text = ""
				End With
			Case System.Windows.Forms.CheckState.Unchecked
				With TXT_ElevationOut
					.Enabled = True
					.Cursor = System.Windows.Forms.Cursors.IBeam
					.BackColor = TXT_Elevation.BackColor
					.Text = TXT_Elevation.Text
					' Focus is requested only when the box can actually take it.
					If .Enabled And .Visible Then .Focus()
				End With
			Case Else
				'DO NOTHING
		End Select

		Call ValidateControlInputs()

	End Sub

	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged

		' The icon size label and combo are enabled only when the default size box is not set; the
		' combo copies the label's state.
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Try
				' The workspace preference picks the initial size. If the lookup fails and the
				' assignment throws, the exception is swallowed and the previous selection stays.
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As Exception
				'ACCEPT SelectedIndex will be set to -1 and cause an error
			End Try
		End If

	End Sub

	Private Sub GeneralComponentForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' KeyData shifted down 16 bits leaves only the modifier flags, e.g. Keys.Control (&H20000)
		' gives 2.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000

		If EXE_Mode Then On Error Resume Next

		'Colour
		'------
        If KeyCode = 113 Then 'F2 
            ' F2 flips the highlight state. If the result no longer matches
            ' ParameterData.Highlight, the main window's highlight menu option is invoked to bring
            ' the two back into step.
            HighlightOn = Not HighlightOn
            If HighlightOn <> ParameterData.Highlight Then FORMMDI.MNU_OptionsHighlight((True))

            Dim StdInputBackColor As System.Drawing.Color
            Dim StdNoInputBackColor As System.Drawing.Color

            ' In highlight mode, input and non-input controls share the highlight colour. The loss
            ' box is coloured only when the K constant option is selected, and the user base area
            ' only for base area types 2 and 3.
            If HighlightOn = -1 Then
                StdInputBackColor = GetHighlightColor()
                StdNoInputBackColor = StdInputBackColor
                If OPT_Loss_KConstant.Checked Then TXT_Loss.BackColor = StdInputBackColor

                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    Case 2, 3
                        TXT_UserBaseArea.BackColor = StdInputBackColor
                End Select

            Else
                ' In normal mode, inputs get the Window colour and read-only areas get the Control
                ' colour; the base area box follows its enabled state.
                StdInputBackColor = System.Drawing.SystemColors.Window
                StdNoInputBackColor = System.Drawing.SystemColors.Control
                TXT_Loss.BackColor = StdInputBackColor

                With TXT_UserBaseArea
                    If .Enabled Then
                        .BackColor = StdInputBackColor
                    Else
                        .BackColor = StdNoInputBackColor
                    End If
                End With
            End If
            LBL_ConnectedPipe_Upstream.BackColor = StdNoInputBackColor
            LBL_ConnectedPipe_Downstream.BackColor = StdNoInputBackColor
            TXT_Elevation.BackColor = StdInputBackColor
            ' The outlet elevation box is painted as input only while it is editable, i.e. while
            ' the same-elevation box is unchecked.
            If CHK_ElevationSame.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                TXT_ElevationOut.BackColor = StdInputBackColor
            Else
                TXT_ElevationOut.BackColor = System.Drawing.SystemColors.Control
            End If

            Call ValidateControlInputs()
            ' F2 ends here, so the jump and help handling below never runs for it.
            Exit Sub

        End If

		'CTRL+K
        '------
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
            ' Ctrl+K is consumed with no action.
            Exit Sub
        End If

        'F5 Jump
        '--------
        If KeyCode = 116 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
            Select Case eventArgs.Modifiers
                Case System.Windows.Forms.Keys.Control 'CTRL+F5
                    JumpToJctIndex = FindNextJct(0 - CurrentJctIndex, False)
                Case System.Windows.Forms.Keys.Shift 'SHIFT+F5
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control 'SHIFT+CTRL+F5
                    JumpToJctIndex = FindNextJct(0 - CurrentJctIndex, True)
                Case Else 'F5 Only
                    JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
            End Select
            ' The jump itself is carried out by the Jump button handler, using the JumpToJctIndex
            ' just set.
            Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
            KeyCode = 0
            Exit Sub
        End If

        'HELP REQUEST
        '------------
        If KeyCode = 112 Then 'F1
            ' F1 is routed through the Help button handler.
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0
            Exit Sub
        End If


    End Sub

#End Region

#Region "Junction Form Specifc Subroutines for Junction Types"

	''' <summary>
	''' Order matters here. The tab images must exist before the ImageList is attached, and
	''' SetFormObj must run before New_JctLoad, which fills FormJctObj. The grids are sized only
	''' after loading has filled them.
	''' </summary>
	Private Sub SetupFormBeforeLoad()


        SetTabIconImages()
        TAB_Specs.ImageList = TabIcons

		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		Me.ForeColor = System.Drawing.SystemColors.WindowText

		SetFormObj()

        ' A placeholder name that Load_GenCompData replaces with the junction's own raw data file
        ' name.
        RawDataFileName = "None"

		Call ArrangeForm()

		Call New_JctLoad()

        SizeGridGeneric(GRD_Constants, 10, 0, False, False)
        SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)

	End Sub

    ''' <summary>
    ''' Copies FormJctObj values into the controls. Each value with units is shown only when its
    ''' units are found in the matching combo, so a number is never displayed beside the wrong
    ''' units.
    ''' </summary>
    Private Sub Load_GenCompData()
        If EXE_Mode Then On Error Resume Next

        Dim UnitsFound As Boolean

        'LOAD JUNCTION NAME
        '------------------
        Call SetupJctName(Me)

        'LOAD CONNECTED PIPES
        '--------------------
        If CurrentJctIndex > 0 Then
            SetConnectedPipeLabels()
        End If

        'LOAD CUSTOM LIST DATA
        '---------------------
        OriginalCustomData = ""
        ' For a named custom type, the combo is set and the type data built from the current
        ' object is recorded in OriginalCustomData; otherwise it stays empty.
        If Not EmptyString(FormJctObj.CustomName) Then
            Call SetCustomCombo(Me)
            OriginalCustomData = FormJctObj.JGenComp.BuildJctTypeData(True)
        End If

        With FormJctObj.JGenComp
            'LOAD LOSS DATA
            '--------------
            If .LossType = 0 Then .LossType = 1

            ' A LossType of 0 has already been turned into 1. Type 1 selects K constant and shows
            ' the user value. Type 2 selects K constant but leaves the text alone. Type 3 selects
            ' the resistance curve and calls its handler directly, so the dependent controls
            ' update.
            Select Case .LossType
                Case 1
                    OPT_Loss_KConstant.Checked = True
                    TXT_Loss.Text = ToSTR(.LossValueUser)
                Case 2
                    OPT_Loss_KConstant.Checked = True
                Case 3
                    OPT_Loss_ResistanceCurve.Checked = True
                    OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
            End Select

            'LOAD RESTRICTED FLOW DATA
            '-------------------------
            If UnitsExist(.RestrictedAreaUnits) Then
                UnitsFound = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                If UnitsFound Then
                    TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
                End If
            End If
            'LOAD LOSS MULTIPLIER DATA
            '-------------------------
            Dim RawData As RawDataSet = FormJctObj.JGenComp.LossMultipliers
            Dim R As Integer

            ' Row R takes the X value in column 1 and Y groups 1 and 3 in columns 2 and 4. Groups
            ' 2 and 4 go into columns 3 and 5 only when there is more than one Y group and the
            ' grid is wide enough. Any Y at or below the GetSpecialOutputFlags(0, True) threshold
            ' is shown as an empty cell.
            For R = 1 To RawData.NumDataPoints
                GRD_LossMultiplier.set_TextMatrix(R, 1, ToSTR(RawData.XValue(R)))
                If RawData.YValue(R, 1) > GetSpecialOutputFlags(0, True) Then
                    GRD_LossMultiplier.set_TextMatrix(R, 2, ToSTR(RawData.YValue(R, 1)))
                Else
                    GRD_LossMultiplier.set_TextMatrix(R, 2, "")
                End If
                If RawData.NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
                    If RawData.YValue(R, 2) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(R, 3, ToSTR(RawData.YValue(R, 2)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(R, 3, "")
                    End If
                End If


                'Get Lower limit in column 3 (GRD_LossMultiplier.col 4)
                If RawData.YValue(R, 3) > GetSpecialOutputFlags(0, True) Then
                    GRD_LossMultiplier.set_TextMatrix(R, 4, ToSTR(RawData.YValue(R, 3)))
                Else
                    GRD_LossMultiplier.set_TextMatrix(R, 4, "")
                End If
                If RawData.NumYGroups > 1 And GRD_LossMultiplier.Cols > 5 Then
                    If RawData.YValue(R, 4) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(R, 5, ToSTR(RawData.YValue(R, 4)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(R, 5, "")
                    End If
                End If
            Next R

            UnitsFound = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, RawData.XUnits, False, False, False)

            RawData = Nothing

            'LOAD BASE AREA/DIAMETER DATA
            '----------------------------
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)

            ' Base area units and value are loaded only for types 2 and up. The value is shown
            ' only when the units combo found a match (index 0 or more).
            If .BaseAreaType >= 2 Then
                If UnitsExist(.BaseAreaUnits) Then
                    CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
                    If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                    End If
                End If
            End If

            'LOAD JUNCTION CONSTRAINTS
            '-------------------------
            Call JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)

            Dim CheckListBoxIndex As Integer
            ' Stored constraint names missing from the list for this junction type are ignored
            ' rather than added.
            For Index1 As Integer = 1 To .NumConstraints
                CheckListBoxIndex = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(Index1), False, False)
                If CheckListBoxIndex >= 0 Then
                    LST_Constraints.SetItemChecked(CheckListBoxIndex, True)
                End If
            Next Index1
            ' The select all, none and invert buttons are usable only when the constraint list has
            ' at least one item.
            BTN_SelectConstraint_All.Enabled = LST_Constraints.RENVEVIAList.Count > 0
            BTN_SelectConstraint_None.Enabled = LST_Constraints.RENVEVIAList.Count > 0
            BTN_SelectConstraint_Invert.Enabled = LST_Constraints.RENVEVIAList.Count > 0
            'LOAD INCLUDE IN COSTS FLAG
            '--------------------------
            ClearOptions(FRM_Sizing)
            ' After the options are cleared, flag 0 selects do-not-include and flag 2 selects cost
            ' report only. Flag 3 selects cost report only when no automated sizing is used
            ' anywhere. Any other flag leaves every option cleared.
            Select Case .OptimizeFlag
                Case 0
                    OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2
                    OPT_IncludeCost_CostReportOnly.Checked = True
                Case 3
                    If Not IsAutomatedSizingUsedAny() Then OPT_IncludeCost_CostReportOnly.Checked = True
            End Select
            'FILL COSTS LISTBOX
            '------------------
            Call FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End With

        'DESIGN ALERTS CHECK BOX
        '-----------------------

        'Get A copy of the DAIDs incase they press cancel
        '------------------------------------------------
        With FormJctObj
            ' The array is sized to NumSaveDAIDs and filled from index 1, matching the object's
            ' 1-based alert indexing.
            NumSaveDAIDs = .NumDesignAlerts
            ReDim SaveDAIDs(NumSaveDAIDs)
            For Index1 As Integer = 1 To .NumDesignAlerts
                SaveDAIDs(Index1) = .DesignAlertSetID(Index1)
            Next Index1

            'Fill Listbox and Handle Newly added ones (this will do all the checking)
            DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

            'Handle already existing ones
            For Index1 As Integer = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or higher are checked by set ID here; others rely on
                ' what FillDesignAlertCheckedList already did.
                If .DesignAlertVersion(Index1) >= 2 Then
                    Dim CheckListBoxIndex As Integer = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(Index1))
                    If CheckListBoxIndex >= 0 Then
                        LST_DesignAlerts.SetItemChecked(CheckListBoxIndex, True)
                    End If
                End If
            Next
        End With

        'COMMON VALUES
        '-------------
        Call LoadCommonJctData(Me)

        RawDataFileName = FormJctObj.RawDataFileName

        'Optional data check
        '-------------------
        CheckOptionalDataOnTab()

        'Design Alerts
        '-------------
        CheckDesignAlertsOnTab()

    End Sub

    ''' <summary>
    ''' Transferring the controls first makes the status list reflect unsaved edits, not the last
    ''' saved values.
    ''' </summary>
    Private Sub UpdateStatusList()
        If EXE_Mode Then On Error Resume Next

        'TRANSFER DATA FROM CONTROLS TO FORM OBJECT
        '------------------------------------------
        Call Transfer_GenComp_Data(False)

        'DISPLAY NEW SPECWINDOW STATUS
        '-----------------------------
        FormJctObj.ShowSpecWindowStatus(LST_Undefined)
    End Sub

    Private Sub New_JctLoad()
        If EXE_Mode Then On Error Resume Next

        'Enable Cancel Button to not have to worry about xfer data
        'back and forth if user messes with something and closes
        'from menu instead of here
        '-----------------------------------------------------
        BTN_Cancel.Enabled = True

        ' LoadFlag stays True through control filling and the F2 replay, and is cleared only
        ' afterwards.
        LoadFlag = True
        'TRANSFER DATA FROM JCTOBJ TO FORM AND VALIDATE
        '----------------------------------------------
        If CurrentJctIndex = 0 Then
            ' With index 0, custom review and global edit copy the whole template object. Other
            ' usages take only its icon index and rotation.
            Call SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            ' Connected pipes are refreshed on the stored junction before it is copied, so the
            ' copy carries the current connections.
            Dim PipesConnected As Integer = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)

            FormJctObj.JctIndex = CurrentJctIndex
            'Need to reset Variable ParentJctIndex as junction could have been moved by user
            '-------------------------------------------------------------------------------
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex

        End If

        LoadCustomData(CMB_CustomList, 20)

        'GET LIST OF ALL OBJECTS WITH SAME TYPE AND REGULAR UNITS SYTEM
        '--------------------------------------------------------------
        LoadJctsIntoCombo(CMB_SameAs, 20, False, FormJctObj.Number, False, False, True, False)

        LoadUserBaseAreaTypes(Me.CMB_BaseAreaType, 0, False)

        'Initialize Temp and Press Units with default
        '--------------------------------------------
        Call Load_Temperature_Units(CMB_InitialTemperatureUnits)

        Call Load_Diameter_Units(CMB_MultiplierDiameterUnits)

        Call Load_Area_Units(CMB_RestrictedAreaUnits)

        'Get parent of this junction in TANK
        '-----------------------------------
        Dim ParentJctIndex As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        ' When a parent exists, a "Parent Junction Data" entry carrying the parent index goes at
        ' the top of the same-as combo, and the selection is cleared so nothing is preselected.
        If ParentJctIndex > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ParentJctIndex)
            CMB_SameAs.SelectedIndex = -1
        End If

        'LOAD FORM CONTROLS
        '------------------
        Call Load_GenCompData()

        ' Data review and custom review are always read-only, and so is any usage when the active
        ' scenario is flagged read-only. Otherwise only the no-jump usage changes anything, by
        ' disabling the Jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        Else
            If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                Call SetupReadOnly()
            ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                BTN_Jump.Enabled = False
            End If
        End If

        ' With no multiplier points and a visible graph tab, the second curve tab is shown;
        ' otherwise the first.
        If FormJctObj.JGenComp.LossMultipliers.NumDataPoints = 0 And TAB_Curve_Graph.TabVisible Then
            TAB_Curve.SelectedIndex = 1
        Else
            TAB_Curve.SelectedIndex = 0

        End If
        HighlightOn = CheckHighlight()



        ' The replayed F2 flips the HighlightOn value just set before painting, so the colours
        ' follow the inverse of that value.
        GeneralComponentForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))


        LoadFlag = False


        ' Runs after LoadFlag is cleared. An empty elevation is filled from the last elevation
        ' data, together with its units combo.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

	Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
		' The typed maximum X is stored on the junction, and then the curve is redrawn from
		' FormJctObj.
		FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
		Call DisplaySpecWinCurveData(Me, FormJctObj, 0)
	End Sub

#End Region

End Class

#End If
