Option Explicit On

#Region "Imports"

Imports RENVEVIAModules.ComboNewText_Mod
Imports RENVEVIAModules.CommonControls_Mod
Imports RENVEVIAModules.NodeRENVEVIA_Mod
Imports RENVEVIAModules.UtilityModule_Mod
Imports System.Drawing
Imports CodeBase.DBCustom_Mod
Imports Arrow_ComponentData

#End Region

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinOptimization
	Implements iSpecWinCurveData


    Public WithEvents LST_Constraints As RENVEVIACheckedListBox
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LST_CostsInfo As RENVEVIAListBox

#Region "Load Functions"

	'this sub loads INPUT in the Grid
	Private Sub Load_CheckValveData()

		' When EXE_Mode is set, any error skips to the next statement, so a failed field leaves
		' its control as it was and loading goes on. Outside that mode, errors propagate to the
		' caller.
		If EXE_Mode Then On Error Resume Next

		Dim flag As Boolean
		Dim LocalIndex As Integer
		Dim index1 As Integer

        'clear the grids
        GRD_TransientData_OpeningTransient.Clear()
		GRD_TransientData_ClosingTransient.Clear()

		'load the name of the junction
		SetupJctName(Me)

		'load custom data
		OriginalCustomData = ""
		' With no custom name, OriginalCustomData stays "" and the custom combo is not set.
		If Not EmptyString(FormJctObj.CustomName) Then
			'this sub loads the custom data into the combo box
			SetCustomCombo(Me)
			' Taken after SetCustomCombo, so this snapshot is the valve's type data as it stood
			' when the form opened.
			OriginalCustomData = FormJctObj.JCheckValve.BuildJctTypeData(True)
		End If

		With FormJctObj.JCheckValve

            'if this junction is downstream of another junction,
            '  then this junction is a special junction
            If CurrentJctIndex > 0 Then
                SetConnectedPipeLabels()

            End If

            'load Cv
            TXT_Loss.Text = ""

            'load Valve Restricted Area
            TXT_RestrictedArea.Text = ""

            'load DeltaP
            TXT_DeltaPressure.Text = ""

            'load Close Velocity
            TXT_CloseVelocity.Text = ""

            'load xt
            TXT_xt.Text = ""

            'load FD
            TXT_FD.Text = ""

            'load FL
            TXT_FL.Text = ""

            'load ID
            TXT_ID.Text = ""

            'load Disk Internia
            TXT_DiskInertia.Text = ""

            'load LengthToCG
            TXT_LengthToCG.Text = ""

            'load Disk Area
            TXT_DiskArea.Text = ""

            'load Disk Weight
            TXT_DiskWeight.Text = ""

            'load Spring Constant
            TXT_SpringConstant.Text = ""

            'load Valve Closed Torque
            TXT_ValveClosedTorque.Text = ""

            'load Fully Open Angle
            TXT_FullyOpenAngle.Text = ""

            'load Fully Closed Angle
            TXT_FullyClosedAngle.Text = ""

            'load Initial Angle
            TXT_FullyOpenAngle.Text = ""

            'load Final Angle
            TXT_FullyClosedAngle.Text = ""

            'check option for LossType
            ClearOptions(FRM_LossModel)

            ' Cv and Kv values show only when above zero, but a K constant of 0 is shown. The cast
            ' model selects the Cv option and leaves the loss box blank.
            Select Case .LossType
                Case LossTypes.CheckValveK

                    TXT_Loss.Text = ""
                    OPT_Loss_Cv.Checked = True
                    If .LossValueUser > 0.0# Then
                        TXT_Loss.Text = ToSTR(.LossValueUser)
                    End If

                Case LossTypes.KvConstant

                    TXT_Loss.Text = ""
                    OPT_Loss_KvConstant.Checked = True
                    If .LossValueUser > 0.0# Then
                        TXT_Loss.Text = ToSTR(.LossValueUser)
                    End If

                Case LossTypes.Constant

                    TXT_Loss.Text = ""
                    OPT_Loss_KConstant.Checked = True
                    If .LossValueUser >= 0.0# Then
                        TXT_Loss.Text = ToSTR(.LossValueUser)
                    End If

                Case LossTypes.CheckValveCast

                    OPT_Loss_Cv.Checked = True

                Case LossTypes.CheckValveCurve

                    OPT_Loss_ResistanceCurve.Checked = True
                    ' Setting Checked raises CheckedChanged only when the value actually changes,
                    ' so the curve handler is also called directly.
                    OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())

            End Select

            'load DeltaP units
            '  ... units exist may need to come from custom data
            '  ... it may not be in the list of allowable/applicable units
            '  ... if it doesn't exist, put current units in list
            flag = Change_ComboBox_ListIndex(CMB_DeltaPressureUnits, .DeltaPressureUnits, False, False, False)
            ' The value is shown only if its units could be selected. Otherwise the box stays
            ' blank rather than showing a number against the wrong units.
            If flag Then
                TXT_DeltaPressure.Text = ToSTR(.DeltaPressure)
            End If

            'load CloseVelocity units
            '  ... units exist may need to come from custom data
            '  ... it may not be in list of allowable/applicable units
            '  ... if it doesn't exist, put current units in list
            'traditional inertia model has the default set to user-entered value of 0 for backward compatibility - but,
            '  backward compatibility is now not required with user-entered ability to select inertia model
            '  applies regardless of whether frm_v5 = true or false
            If .ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional Then
                ' The traditional model shows "0" by default. The stored close velocity replaces
                ' it below when its units exist and can be selected.
                TXT_CloseVelocity.Text = "0"
            End If
            If UnitsExist(.CloseVelocityUnits) Then
                flag = Change_ComboBox_ListIndex(CMB_CloseVelocityUnits, .CloseVelocityUnits, False, False, False)
                If flag Then
                    TXT_CloseVelocity.Text = ToSTR(.CloseVelocity)
                End If
            End If

            ' Only the Cv and Kv models load FD, FL and ID. All other models load the restricted
            ' area with its units instead.
            If .LossType = LossTypes.CheckValveK Or .LossType = LossTypes.KvConstant Then
                'check if Restricted Area is present
                If .RestrictedArea > 0.0# Then
                    TXT_xt.Text = ToSTR(.RestrictedArea)
                End If
                'check if FD is present
                If .FD > 0.0# Then
                    TXT_FD.Text = ToSTR(.FD)
                End If
                'check if FL is present
                If .FL > 0.0# Then
                    TXT_FL.Text = ToSTR(.FL)
                End If
                'check if ID is present
                '  ... units exist may need to come from custom data
                '  ... it may not be in list of allowable/applicable units
                '  ... if it doesn't exit, put current units in list
                If UnitsExist(.IDUnits) Then
                    flag = Change_ComboBox_ListIndex(CMB_IDUnits, .IDUnits, False, False, False)
                    If flag Then
                        TXT_ID.Text = ToSTR(.ID)
                    End If
                End If
            Else
                If UnitsExist(.RestrictedAreaUnits) Then
                    flag = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
                    If flag Then
                        TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
                    End If
                End If
            End If

			'load data into grid
            With FormJctObj.JCheckValve.LossMultipliers

                ' Grid rows are 1-based and match data point indices. Column 1 holds X, and
                ' columns 2 to 9 hold Y groups 1 to 8.
                For index1 = 1 To .NumDataPoints
                    GRD_LossMultiplier.set_TextMatrix(index1, 1, ToSTR(.XValue(index1)))

                    ' Values not above the GetSpecialOutputFlags(0, True) threshold are shown as
                    ' blank cells instead of numbers.
                    If .YValue(index1, 1) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(index1, 2, ToSTR(.YValue(index1, 1)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(index1, 2, "")
                    End If
                    'open
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
                        If .YValue(index1, 2) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(index1, 3, ToSTR(.YValue(index1, 2)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(index1, 3, "")
                        End If
                    End If
                    'close
                    If .YValue(index1, 3) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(index1, 4, ToSTR(.YValue(index1, 3)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(index1, 4, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 5 Then
                        If .YValue(index1, 4) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(index1, 5, ToSTR(.YValue(index1, 4)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(index1, 5, "")
                        End If
                    End If
                    'full open
                    If .YValue(index1, 5) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(index1, 6, ToSTR(.YValue(index1, 5)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(index1, 6, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 7 Then
                        If .YValue(index1, 6) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(index1, 7, ToSTR(.YValue(index1, 6)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(index1, 7, "")
                        End If
                    End If
                    'full closed
                    If .YValue(index1, 7) > GetSpecialOutputFlags(0, True) Then
                        GRD_LossMultiplier.set_TextMatrix(index1, 8, ToSTR(.YValue(index1, 7)))
                    Else
                        GRD_LossMultiplier.set_TextMatrix(index1, 8, "")
                    End If
                    If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 9 Then
                        If .YValue(index1, 8) > GetSpecialOutputFlags(0, True) Then
                            GRD_LossMultiplier.set_TextMatrix(index1, 9, ToSTR(.YValue(index1, 8)))
                        Else
                            GRD_LossMultiplier.set_TextMatrix(index1, 9, "")
                        End If
                    End If
                Next index1

                'load diameter units for Loss Coefficient Grid
                flag = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)

            End With

            'load area type
            CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)

            ' Base area value and units are loaded only for types at or beyond User in the enum
            ' order.
            If .BaseAreaType >= eBaseAreaType.User Then

                'load user base area texbox
                If UnitsExist(.BaseAreaUnits) Then
                    CMB_UserBaseAreaUnits.SelectedIndex = CMB_UserBaseAreaUnits.RENVEVIAListGetIndex(.BaseAreaUnits)

                    ' A units entry missing from the list gives index -1, and the area text then
                    ' stays blank.
                    If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
                        TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
                    End If
                End If
            End If

            'load options
            ClearOptions(FRM_Sizing)

            Select Case .OptimizeFlag

                Case eOptimizeFlag.None

                    OPT_IncludeCost_DoNotInclude.Checked = True

                Case eOptimizeFlag.CostOnly

                    OPT_IncludeCost_CostReportOnly.Checked = True

                Case eOptimizeFlag.CostAndReduced

                    If IsAutomatedSizingUsedAny() Then
                        OPT_IncludeCost_All.Checked = True
                    Else
                        ' Without automated sizing anywhere, a cost-and-reduced flag is shown as
                        ' cost report only.
                        OPT_IncludeCost_CostReportOnly.Checked = True
                    End If

            End Select

            'load cost information
            FillJctCostInfo(LST_CostsInfo, FormJctObj)

        End With

        'load common junction data
        LoadCommonJctData(Me)

        'remember the current raw filename when entering the frmJct
        RawDataFileName = FormJctObj.RawDataFileName

        With FormJctObj
            'save the current Design Alerts for comparison during form exit
            NumSaveDAIDs = .NumDesignAlerts
            ' The array is 1-based, with element 0 unused; for example, 3 alerts give indices 0 to
            ' 3.
            ReDim SaveDAIDs(NumSaveDAIDs)
            For index1 = 1 To .NumDesignAlerts
                SaveDAIDs(index1) = .DesignAlertSetID(index1)
            Next
            'load the JCT-specific list of Design Alerts in the CheckedListBox.
            ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 23, True)


            'show the DA's that were previously selected and saved as checked.
            For index1 = 1 To .NumDesignAlerts
                ' Only new-style alerts are shown checked. Older ones stay in SaveDAIDs but get no
                ' check mark.
                If .DesignAlertVersion(index1) >= eDAVersion.NewStyle Then
                    LocalIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(index1))
                    ' A saved ID that is not in the list is skipped.
                    If LocalIndex >= 0 Then
                        LST_DesignAlerts.SetItemChecked(LocalIndex, True)
                    End If
                End If
            Next index1
        End With

        'show the Design Alerts tab if the object has Design Alerts
        CheckOptionalDataOnTab()

        CheckDesignAlertsOnTab()

    End Sub

	''' <summary>
	''' The selected constraint count is passed with arguments that depend on the cost option. If no
	''' cost option is checked, the tab is not updated.
	''' </summary>
	Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		If OPT_IncludeCost_DoNotInclude.Checked Then

			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)

		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then

			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)

		ElseIf OPT_IncludeCost_All.Checked Then

			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)

		End If

	End Sub

	'use this function to load values into the units cmbboxes
	Private Sub Load_Units()

		' When EXE_Mode is set, a failed unit load is skipped and the remaining combos are still
		' filled.
		If EXE_Mode Then On Error Resume Next

		Dim index1 As Integer

		'load units into area units combobox
		Call Load_Area_Units(CMB_RestrictedAreaUnits)

		'load units into InitialTemp
		Call Load_Temperature_Units(CMB_InitialTemperatureUnits)

		'load units into diameter units combobox - used for loss coeff grid
		Call Load_Diameter_Units(CMB_MultiplierDiameterUnits)

		'load units into velocity units combobox - used for closing velocity
		Call Load_Velocity_Units(CMB_CloseVelocityUnits)

		' Torque units are reused for the spring constant, with "/deg" appended to each display
		' name. This must run once per load, or the suffix would repeat.
		Call Load_Torque_Units(CMB_SpringConstantUnits)
		'Spring Constant units display /deg
		For index1 = 0 To CMB_SpringConstantUnits.RENVEVIAList.Count - 1
			CMB_SpringConstantUnits.RENVEVIAList(index1).Name = CMB_SpringConstantUnits.RENVEVIAList(index1).Name & "/deg"
		Next index1

		' The closed torque combo is loaded separately, so its names carry no "/deg".
		Call Load_Torque_Units(CMB_ValveClosedTorqueUnits)

		Call Load_Diameter_Units(CMB_IDUnits)

		Call Load_PressureDifferential_Units(CMB_DeltaPressureUnits)

	End Sub

	''' <summary>
	''' Every integer from TurbulenceCoeff through FailModeFullOpen inclusive becomes an entry with
	''' that value as item data. The enum values in that span are therefore expected to be
	''' contiguous.
	''' </summary>
	Private Sub LoadCheckValveDynamicPerfTypes()
		Dim SourceIndex As Integer

		CMB_DynPerformance.BindStart()
		SourceIndex = checkvalvedynperfDataSource.TurbulenceCoeff
		While SourceIndex <= checkvalvedynperfDataSource.FailModeFullOpen
			CMB_DynPerformance.RENVEVIAListAdd(GetCheckValveDynamicPerformanceText(SourceIndex, True, False), SourceIndex)
			SourceIndex = SourceIndex + 1
		End While
		CMB_DynPerformance.BindEnd()

	End Sub

	Private Sub New_JctLoad()

		If EXE_Mode Then On Error Resume Next

		Dim index As Integer
		Dim iApparentParent As Integer

		'enable cancel button, allowing the user to exit the form prior to making any changes
		If BTN_Cancel.Enabled = False Then
			BTN_Cancel.Enabled = True
		End If

		'assume form data is being loaded
		LoadFlag = True

		'get the label for label_jct, txt_jctnumber and txt_jctdescr
		If CurrentJctIndex = 0 Then 'if global entering data 

			Call SetGlblEdt()


      ' Custom review copies the whole global object. Otherwise only the icon index and rotation
      ' come from JctObj(0), which the graph needs.
      If Me.FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
          FormJctObj.CopyMeFrom(JctObj(0), 1)
        Else
          'copy some data so that the graph works
          With FormJctObj
            .IconIndex = JctObj(0).IconIndex
            .IconRotation = JctObj(0).IconRotation
          End With
        End If

        ' Global edit starts from the full global object in JctObj(0).
        If Me.FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
          FormJctObj.CopyMeFrom(JctObj(0), 1)
        End If

      Else 'not global entering data

        'determine the connected pipes
        index = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)

        'copy data from array to form
        FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)

        'load junction number in the form (junction name is already correct)
        TXT_JctNumber.Text = ToSTR(FormJctObj.Number)

        'specify the index on the object for vessel object
        'in this case, the JctIndex is the same as the array index because upstream and downstream pipes are not in JctObj() array
        FormJctObj.JctIndex = CurrentJctIndex

        'set the ParentJctIndex (Flow Start 1 OR Flow Stop 1 OR Control Input 1OR Flow Start 2 OR Control Input 2 OR etc.) to return the parent (index to an array for realsimple case or index to special object array for special case)
        FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
      End If

      'load units comboboxes
      Call Load_Units()

      'load the custom data into combobox
      Call LoadCustomData(CMB_CustomList, FormTypeEnum.eForm_CheckValve)

      'load the same as combo box with jcts of same type
      Call LoadJctsIntoCombo(CMB_SameAs, FormTypeEnum.eForm_CheckValve, False, FormJctObj.Number, False, False, True, False)

      'load the area drop down combboxes
      Call LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)

      'add parent data to the sameas combobox if possible.
      iApparentParent = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)

      ' The parent entry goes first in the list only when a parent index above 0 is found. The
      ' selection is cleared so that adding it does not pick the parent's data.
      If iApparentParent > 0 Then
          CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", iApparentParent)
        CMB_SameAs.SelectedIndex = -1
      End If

      ' Must run after the unit, custom and base-area combos are filled, because it selects
      ' entries in them by value.
      Load_CheckValveData()

        ' Both review usages and a read-only active scenario make the form read-only. NormalNoJump
        ' only disables the jump button.
        If Me.FormUsage = specwinUsageEnum.specwinUsageDataReview Or Me.FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()
        Else
          If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
              SetupReadOnly()
          ElseIf Me.FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
              BTN_Jump.Enabled = False
          End If
        End If

        ' With no loss multiplier points and the graph tab visible, the second tab is selected.
        ' Otherwise the first tab is selected.
        If FormJctObj.JCheckValve.LossMultipliers.NumDataPoints = 0 And TAB_Curve_Graph.TabVisible = True Then
            TAB_Curve.SelectedIndex = 1
        Else
            TAB_Curve.SelectedIndex = 0
        End If

        HighlightOn = CheckHighlight()

		' This F2 is sent while LoadFlag is still True.
		CheckValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

		' From here on, ToggleHighlightTwice is no longer skipped.
		LoadFlag = False

        ' Elevation falls back to the last used value only when loading left the box empty.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then
            SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

	''' <summary>
	''' Two F2 presses return the highlight to its prior state and refresh it on the way. This is
	''' skipped while the form is loading.
	''' </summary>
	Private Sub ToggleHighlightTwice()

		'if loading data, then exit
    If Me.LoadFlag = True Then
      Exit Sub
    End If

        'turn off highlight
        CheckValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        'turn on highlight
        CheckValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

    End Sub

	Private Sub SetConnectedPipeLabels()

		SetPipeLabels(Me, True)

	End Sub

	''' <summary>
	''' Global editing has no single junction, so the number, jump and pipe labels are disabled and
	''' both pipes read "None".
	''' </summary>
	Private Sub SetGlblEdt()
        'set textbox values
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False

        'set labels
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False
        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False
        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False
    End Sub

#End Region

End Class
