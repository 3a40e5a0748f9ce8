' Builds the grid headers and unit lists of the relief valve form and loads one junction, or the
' global-edit defaults, into it. New_JctLoad copies the stored junction into FormJctObj and fills
' the unit, pipe and junction lists. It then loads the valve data, picks read-only or editable
' mode and sends one F2 highlight toggle while LoadFlag is still True. Both header loaders read
' the loss and absolute/relative option buttons at the moment they run. ToggleHighlightTwice acts
' only once LoadFlag is False again.
Imports ParametricDataDotNetStandard

Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

#Region "  -------------------------- VARIABLES --------------------------------  "
#End Region

#Region "  -------------------------- CONTROLS --------------------------------  "
    Public WithEvents LBL_JctNumber As Label
    ''' <summary>
    ''' Filled with the pipe list by LoadPipeListCombo during New_JctLoad.
    ''' </summary>
    Public WithEvents CMB_RemotePipe As RENVEVIAComboBox
    ''' <summary>
    ''' This combo and the overpressure combo get pressure-differential units in Load_Units, not
    ''' absolute pressure units.
    ''' </summary>
    Public WithEvents CMB_BlowdownPressureUnits As UnitComboBox
    Public WithEvents CMB_OverpressureUnits As UnitComboBox
#End Region

#Region "  ------------------- Form Specific -------------------  "

    ''' <summary>
    ''' Gives the opening and closing transient grids the same layout. The column 2 header follows
    ''' the checked loss option: absolute Cv variable shows "Cv" with the base Cv unit, while
    ''' relative Cv constant or variable shows "% Cv of Steady State". If no loss option is checked,
    ''' column 2 keeps its old header.
    ''' </summary>
    Private Sub LoadTransientGridHeaders()
        Dim r As Integer
        Dim i As Integer
        Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = Nothing
        For i = 0 To 1  'cycle thru opening and closing
            Select Case i
                Case 0
                    grd = GRD_TransientData_OpeningTransient
                Case 1
                    grd = GRD_TransientData_ClosingTransient
            End Select
            With grd
                .Cols = 3
                ' Sets the row limit before the row labels below are written, so the numbering
                ' loop follows the grid's new row count.
                CommonControls.SetGridMaxRows(grd, 1)   'let the user add more if desired
                .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
                ' The time unit is the model's preferred time unit, turned into display text when
                ' this runs.
                .TextMatrix(0, 1) = "Time" + vbCrLf + "(" & GetCustomDisplayUnit(UnitsOfMeasureCategory.Time, ComponentData.ParameterData.PreferredUnits(UnitsOfMeasureCategory.Time)) & ")"
                If OPT_AbsoluteTransient_Absolute.Checked Then  'absolute
                    If OPT_Loss_CvConstant.Checked Then
                        .TextMatrix(0, 2) = "Cv"
                    ElseIf OPT_Loss_KvConstant.Checked Then
                        .TextMatrix(0, 2) = "Kv"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        .TextMatrix(0, 2) = "K"
                    ElseIf OPT_Loss_CvVariable.Checked Then
                        .TextMatrix(0, 2) = "Cv" + vbCrLf + "(" & GetCustomDisplayUnit(UnitsOfMeasureCategory.Cv, Units_Mod.UnitFamily(UnitsOfMeasureCategory.Cv).BaseUnit) & ")"
                    ElseIf OPT_Loss_KvVariable.Checked Then
                        .TextMatrix(0, 2) = "Kv" + vbCrLf + "(" & GetCustomDisplayUnit(UnitsOfMeasureCategory.Kv, Units_Mod.UnitFamily(UnitsOfMeasureCategory.Kv).BaseUnit) & ")"
                    ElseIf OPT_Loss_CdAConstant.Checked Then
                        ' Copies the unit name selected in the orifice area combo at this moment,
                        ' so the header does not follow later changes to that combo until the
                        ' method runs again.
                        .TextMatrix(0, 2) = "Area" + vbCrLf + "(" & CMB_OrificeEffArea_Units.RENVEVIAListSelectedNameDisplayText & ")"
                    End If
                Else  '  relative
                    If OPT_Loss_CvConstant.Checked Or OPT_Loss_CvVariable.Checked Then
                        .TextMatrix(0, 2) = "% Cv of " + vbCrLf + "Steady State"
                    ElseIf OPT_Loss_KvConstant.Checked Or OPT_Loss_KvVariable.Checked Then
                        .TextMatrix(0, 2) = "% Kv of " + vbCrLf + "Steady State"
                    ElseIf OPT_Loss_KConstant.Checked Then
                        .TextMatrix(0, 2) = "% K of " + vbCrLf + "Steady State"
                    ElseIf OPT_Loss_CdAConstant.Checked Then
                        .TextMatrix(0, 2) = "% Area of " + vbCrLf + "Steady State"
                    End If
                End If
                ' Row 0 holds the headers, so data rows are numbered 1 through Rows-1.
                For r = 1 To .Rows - 1
                    .TextMatrix(r, 0) = CommonStrings.ToSTR(r)
                Next

                .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom
                .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightBottom

            End With
        Next
        ' Sizing runs only after both grids are formatted.
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_ClosingTransient, 10, 0)
        CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_TransientData_OpeningTransient, 10, 0)

    End Sub

    ''' <summary>
    ''' Builds five columns but sets columns 3 and 4 (Open Pct. and Flow Area) to zero width, so
    ''' only the point, Cv/Kv and xT columns show in a 230-wide grid.
    ''' </summary>
    Private Sub LoadCvXtGridHeaders()
        Dim r As Integer
        CommonControls.SetGridMaxRows(GRD_Cv_Xt, 1)   'let the user add more if desired
        With GRD_Cv_Xt
            .Cols = 5
            .TextMatrix(0, 0) = ""
            ' The label is "Kv" only when a Kv option is checked. Every other loss option,
            ' including K and area, gets "Cv".
            If OPT_Loss_KvConstant.Checked Or OPT_Loss_KvVariable.Checked Then
                .TextMatrix(0, 1) = "Kv"
            Else
                .TextMatrix(0, 1) = "Cv"
            End If
            .TextMatrix(0, 2) = "xT"
            .TextMatrix(0, 3) = "Open Pct."
            .TextMatrix(0, 4) = "Flow Area"
            For r = 1 To .Rows - 1
                .TextMatrix(r, 0) = CommonStrings.ToSTR(r)
            Next

            ' The fixed widths are set after this sizing call, so any width it gives columns 1–4
            ' is overwritten.
            CommonControls.SizeGridGenericTopBottomRowsOnly(GRD_Cv_Xt, 10, 0)
            .ColWidth(1) = 85
            .ColWidth(2) = 85
            .ColWidth(3) = 0
            .ColWidth(4) = 0
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(4) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .Width = 230
            ' Hides the check field and the optional open-percent label, in step with the hidden
            ' columns 3 and 4.
            TXT_CheckCvXt.Visible = False
            LBL_OpenPctOptionalData.Visible = False
        End With
    End Sub

    'comboboxes combined instead of separate loads
    Private Sub Load_Units()
        ' In EXE_Mode an error in one loader moves on to the next line, so the remaining combos
        ' still fill. Outside that mode the error is raised to the caller.
        If EXE_Mode = True Then On Error Resume Next    'if production mode then ignore errors
        Load_Area_Units(CMB_RestrictedAreaUnits)
        Load_Temperature_Units(CMB_InitialTemperatureUnits)
        Load_Diameter_Units(CMB_MultiplierDiameterUnits)

        ' Back pressure gets absolute pressure units, while the set pressure, overpressure and
        ' blowdown combos below get differential units.
        Load_Pressure_Units(CMB_BackPressureUnits)
        Load_PressureDifferential_Units(CMB_PressureUnits)
        Load_PressureDifferential_Units(CMB_OverpressureUnits)
        Load_PressureDifferential_Units(CMB_BlowdownPressureUnits)

        Load_Diameter_Units(CMB_IDUnits)
        Load_Temperature_Units(CMB_ExitTemperatureUnits)
        ' Offers point counts from 1 up to the model's table limit in steps of 1.
        CommonControls.FillComboNumbers(CMB_NumRatePoints, 1, ComponentData.ParameterData.MaxDataPointsInTablesThisModel, 1, "", True)
    End Sub


    ''' <summary>
    ''' Index 0 means global edit with no single junction behind the form. Any other index loads
    ''' that junction.
    ''' </summary>
    Private Sub New_JctLoad()
        Dim X As Integer
        Dim ParentIndex As Integer
        BTN_Cancel.Enabled = True
        LoadFlag = True
        If CurrentJctIndex = 0 Then   'global edit variables
            SetGlblEdt()
            ' Custom junction review copies all of junction 0. Other global uses copy only the
            ' icon and its rotation, though global edit then copies junction 0 in full as well.
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'not a deep copy, don't change the connected pipe ptrs
            Else
                FormJctObj.IconIndex = JctObj(0).IconIndex
                FormJctObj.IconRotation = JctObj(0).IconRotation
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                FormJctObj.CopyMeFrom(JctObj(0), 1) 'not a deep copy, don't change the connected pipe ptrs
            End If
        Else
            ' Runs on the stored junction before the shallow copy, so the copied object keeps the
            ' stored junction's connected-pipe references.
            X = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)  'not a deep copy, don't change the connected pipe ptrs
            TXT_JctNumber.Text = CommonStrings.ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' The parent index is stored as the negative of the junction index.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If

        Call Load_Units()
        Call Junction_Mod.LoadCustomData(CMB_CustomList, GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE)
        Call LoadPipeListCombo(CMB_RemotePipe)

        Call Junction_Mod.LoadJctsIntoCombo(CMB_SameAs, GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE, False, FormJctObj.Number, False, False, True, False)
        Call Junction_Mod.LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)

        ' In global edit CurrentJctIndex is 0, so the lookup uses junction 0's number.
        ParentIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If ParentIndex > 0 Then
            ' The parent entry goes first in the list with its index as item data. Clearing the
            ' selection afterwards keeps the insert from choosing it.
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ParentIndex)
            CMB_SameAs.SelectedIndex = -1
        End If

        Call Load_ReliefValveData()
        ' Review modes and read-only scenarios both lock the form. The Jump button is turned off
        ' separately, only in the normal no-jump mode.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        Else
            If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
                Call SetupReadOnly()
            Else
                If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
                    BTN_Jump.Enabled = False
                End If
            End If
        End If

        'setup for curves
        If FormJctObj.JReliefValve.LossMultipliers.NumDataPoints = 0 And TAB_Curve_Graph.TabVisible Then
            TAB_Curve.SelectedIndex = 1   'set the focus to the datagrid
        Else
            TAB_Curve.SelectedIndex = 0
        End If
        HighlightOn = CheckHighlight()

        'loadflag=false & highlight toggle to change font from regular to bold for loading existing data.
        ReliefValveForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        LoadFlag = False

        ' An empty elevation is filled from the last elevation entered.
        If String.IsNullOrEmpty(TXT_Elevation.Text) Then Junction_Mod.SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' SetProfileDefaultSettings is False only for the length of this configure call and is set
        ' back to True afterwards.
        SetProfileDefaultSettings = False
        Call ConfigureReliefValveControls(False)
        SetProfileDefaultSettings = True
        Exit Sub
        Stop
        Resume Next
    End Sub

    ''' <summary>
    ''' An exit-type valve has no downstream pipe, so its label is forced to "None" and disabled.
    ''' Otherwise both labels are enabled and keep the text SetPipeLabels gave them.
    ''' </summary>
    Private Sub SetConnectedPipeLabels()
        Call SetPipeLabels(Me, True)
        If OPT_ValveType_Exit.Checked Then
            LBL_ConnectedPipe_Downstream.Text = "None"
            LBL_ConnectedPipe_Downstream.Enabled = False
            HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)   '20150804 - AFT-533
            LBL_DownstreamPipe.Enabled = False
        Else
            LBL_ConnectedPipe_Downstream.Enabled = True
            LBL_DownstreamPipe.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' With no single junction in global edit, this clears the junction number and both pipe labels
    ''' and disables jumping.
    ''' </summary>
    Private Sub SetGlblEdt()
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
        LBL_UpstreamPipe.Enabled = False
        LBL_DownstreamPipe.Enabled = False
        LBL_ConnectedPipe_Upstream.Text = "None"
        LBL_ConnectedPipe_Upstream.Enabled = False
        LBL_ConnectedPipe_Downstream.Text = "None"
        LBL_ConnectedPipe_Downstream.Enabled = False
    End Sub

    ''' <summary>
    ''' Two F2 toggles leave the highlight where it started while refreshing the fonts. It does
    ''' nothing while LoadFlag is True.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        'toggle highlight twice for fonts
        If LoadFlag = False Then
            Call ReliefValveForm_KeyDown(Me, New KeyEventArgs(Keys.F2))  'to set background back to whatever it was
            Call ReliefValveForm_KeyDown(Me, New KeyEventArgs(Keys.F2))  'to set it back to orig value
        End If
    End Sub

#End Region

End Class
