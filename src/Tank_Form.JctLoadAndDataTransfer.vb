' Loads a tank junction into this dialog and writes the dialog's entries back to the junction.
' New_JctLoad runs each time the form is shown. It copies either the global template junction
' (index 0) or the chosen junction into the working object FormJctObj, fills the combos and grids,
' and then applies read-only or no-jump limits. Transfer_Tank_Data goes the other way: it reads
' every tank field, the loss coefficient grid, custom data and design alerts back into
' FormJctObj.JTank. LoadFlag is set only while loading, so handlers such as ToggleHighlightTwice
' do nothing until the load ends. The rest are helpers for grid layout, tab status icons, key
' filtering and transient graphs.
Option Compare Text
Imports DevExpress
Imports DevExpress.Utils.Frames

Partial Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform


    Private Sub New_JctLoad()

        ' In EXE_Mode any failing step is skipped and loading goes on, so a partly filled form is
        ' possible rather than an exception.
        If EXE_Mode Then On Error Resume Next
        If Not isShown Then Exit Sub   'can be fired whenever visibility changes to true

        BTN_Cancel.Enabled = True

        ' Stays True until the end of this method; other handlers check it so that setting control
        ' values here does not act as a user edit.
        LoadFlag = True
        Popup = 0 '0=main form, 1=submenu

        'set tank form global edit attributes
        If CurrentJctIndex = 0 Then
            'set form attributes specific to global junction edit
            SetGlblEdt()
            ' Index 0 is the global template. In custom review mode the whole template is copied.
            ' Otherwise only the icon index and rotation are copied here, and the full copy for
            ' global edit follows below.
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex
                    .IconRotation = JctObj(0).IconRotation
                End With

                If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                    JctObj(0).AddPipe(0, 0, False, False)  'add a pipe count of zero to mimic the normal junction list requirement
                    FormJctObj.AddPipe(0, 0, False, False) 'add a pipe count of zero to mimic the normal junction list requirement
                End If
            End If

            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then FormJctObj.CopyMeFrom(JctObj(0), 1)
        Else
            'preserve form copy to enable restore of previous state upon abort
            Dim retval As Integer
            ' Refreshes the junction's connected pipe list before copying, so the pipe grid filled
            ' later shows the current connections. retval is not checked.
            retval = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            ' Edits go to FormJctObj, a copy, so the stored junction stays unchanged if the dialog
            ' is cancelled.
            FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)

            TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' Stored as a negative value, for example junction index 5 gives -5.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex

        End If

        GRD_PipeData.Cols = 4

        CHK_BalanceTankEnergy.Enabled = True
        CHK_BalanceTankConcentration.Enabled = True

        LoadUnits()

        Load_ProjectFluids(Me.CMB_TankFluid)

        LoadCustomData(Me.CMB_CustomList, 2)

        LoadJctsIntoCombo(Me.CMB_SameAs, 2, False, FormJctObj.Number, False, False, True, False)

        Dim parentObjIndex As Integer = ComponentData.ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        ' A result of zero or less means no parent scenario junction exists, and no parent entry
        ' is added.
        If parentObjIndex > 0 Then
            CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", parentObjIndex) 'convert index from zero based in the scenario collection to 1 based for GetSpec
            CMB_SameAs.SelectedIndex = -1
        End If

        ' Set before Load_TankData so that the load fills the pipe data grid.
        FillGrid = True

        Load_TankData()

        'call to set focus and set up read only if nexessary
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            SetupReadOnly()

        ElseIf ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            SetupReadOnly()

            'determine if the jump command button should be grayed out
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            BTN_Jump.Enabled = False
        End If
        'set current selection cell in Grid
        GRD_PipeData.Col = 1
        ' With no pipes only the header row exists, so row 0 is selected. The selection-change
        ' handler is then called directly so dependent controls match the starting cell.
        If FormJctObj.NumberOfPipes > 0 Then
            GRD_PipeData.Row = 1
        Else
            GRD_PipeData.Row = 0
        End If
        GRD_PipeData_SelChange(GRD_PipeData, New System.EventArgs())
        LoadFlag = False
        CloseFormFlag = False

        HighlightOn = CheckHighlight()
        ' Called only after LoadFlag is cleared and HighlightOn is computed, so the F2 handler
        ' sees the finished load state.
        TankForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

        'sub  to lookup last entry for default value

        Dim elevationString As String
        elevationString = TXT_Elevation.Text
        ' Only fills a default elevation when loading left the field empty. Under Option Compare
        ' Text this is a plain empty-string test.
        If elevationString = vbNullString Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
        'ensure that cursor is reset
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Clears any selection that the combo loading or the parent entry insert may have set, so
        ' no "same as" source is chosen when the form opens.
        CMB_SameAs.SelectedIndex = -1
    End Sub
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        With LST_Undefined
            ' Any selection is cleared as soon as it is made, so the list only displays items.
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub
    ''' <summary>
    ''' Returns the entrance loss coefficient for a rounded inlet from its radius-to-diameter ratio.
    ''' It picks the table band that contains the ratio and passes that band's end points to
    ''' Interpolate_Y. For example, 0.03 falls in the 0.02–0.04 band, with end coefficients 0.28 and
    ''' 0.24. A ratio outside 0 to 0.5 shows a message and returns 0. Any ratio above 0.15 returns
    ''' the flat value 0.04.
    ''' </summary>
    Private Function RoundLoss(ByVal R_D As Single) As Single

        'function to calculate the loss coefficient for a rounded inlet using the set of equations in chapter 3 of
        'handbook of fluid dynamics
        '****************************
        ' Equations for chapeter 3, Fluid Dynamics Handbook
        'Dimensionless Ratio          Loss
        'r/D                          Coefficient
        '0 Known Entrance loss= 0.5
        '0.02 Known Entrance Loss = 0.28
        '0.04 Known Entrance Loss = 0.24
        '0.06 Known Entrance Loss = 0.15
        '0.1 Known Entrance Loss = 0.09
        '0.15 Known Entrance Loss = 0.04

        If R_D < 0 Or R_D > 0.5 Then
            'define message string
            Dim message As String = "r/D ratios below 0 or above 0.5 are not physically possible. Please select an r/D ratio between 0 and 0.5."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            RoundLoss = 0
            Exit Function
        End If
        ' Exactly zero returns the sharp-edged value directly and skips interpolation.
        If R_D = 0 Then
            RoundLoss = 0.5
            Exit Function
        End If
        If R_D <= 0.02 Then
            RoundLoss = Interpolate_Y(R_D, 0, 0.02, 0.5, 0.28)
        ElseIf R_D <= 0.04 Then
            RoundLoss = Interpolate_Y(R_D, 0.02, 0.04, 0.28, 0.24)
        ElseIf R_D <= 0.06 Then
            RoundLoss = Interpolate_Y(R_D, 0.04, 0.06, 0.24, 0.15)
        ElseIf R_D <= 0.1 Then
            RoundLoss = Interpolate_Y(R_D, 0.06, 0.1, 0.15, 0.09)
        ElseIf R_D <= 0.15 Then
            RoundLoss = Interpolate_Y(R_D, 0.1, 0.15, 0.09, 0.04)
        Else
            RoundLoss = 0.04
        End If
    End Function
    ''' <summary>
    ''' Used for the global template (CurrentJctIndex = 0), which has no single junction number, so
    ''' the number field and the jump button are turned off.
    ''' </summary>
    Private Sub SetGlblEdt()
        'specific changes to tank form for global level edit
        'remove junction number
        TXT_JctNumber.Text = ""
        TXT_JctNumber.Enabled = False
        LBL_JctNumber.Enabled = False
        BTN_Jump.Enabled = False
    End Sub

    ''' <summary>
    ''' Formats the pipe loss grid. NRows only decides the scroll bar: more than 4 rows turns on
    ''' vertical scrolling.
    ''' </summary>
    Private Sub SizeGrid(ByVal NRows As Integer)

        Dim I As Integer

        With GRD_PipeData
            For I = 0 To .Cols - 1
                .FixedAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                If I >= .FixedCols Then .ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
                ' Columns 0 and 1 hold the pipe number and direction, which come from
                ' connectivity, so only the two K columns can be edited.
                If I < 2 Then .ColumnCollection(I).AllowEditing = False
            Next

            ' An empty or "0" pipe cell in row 1 means the junction has no connected pipes, so
            ' that placeholder row is hidden.
            If String.IsNullOrEmpty(.TextMatrix(1, 0)) Or .TextMatrix(1, 0) = "0" Then
                .RowHidden(1) = True
            Else
                .RowHidden(1) = False
            End If

            .TextMatrix(0, 0) = "Pipe"
            .TextMatrix(0, 1) = "Dir."
            .TextMatrix(0, 2) = "K - Flow" & vbCrLf & "into pipe"
            .TextMatrix(0, 3) = "K - Flow" & vbCrLf & "out of pipe"

            .AutoSizeCols(0, 0, GRD_PipeData.Rows - 1, GRD_PipeData.Cols - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)
            .AutoSizeRows(0, 0, GRD_PipeData.Rows - 1, GRD_PipeData.Cols - 1, 0, C1.Win.C1FlexGrid.AutoSizeFlags.None)

            ' Set after autosizing, so this fixed width replaces the autosized width for column 2.
            .ColWidth(2) = 80

            If NRows > 4 Then
                .ScrollBars = ScrollBars.Vertical
            Else
                .ScrollBars = ScrollBars.None
            End If
        End With
    End Sub
    ''' <summary>
    ''' Two F2 presses leave the highlight where it started while the F2 handler runs twice. Nothing
    ''' happens while loading.
    ''' </summary>
    Private Sub ToggleHighlightTwice()   'toggle highlight, simulate two mouse clicks when jumped into Junction dialog

        If LoadFlag Then Exit Sub
        TankForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
        TankForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
    End Sub
    ''' <summary>
    ''' Writes the dialog back into FormJctObj. Common junction fields go through XferCommonJctData,
    ''' and ChangeTag is passed on to it. The tank fields follow, then the optimization and
    ''' transient panels, then the pipe K values, custom data and design alerts. An empty numeric
    ''' field always stores 0 with units "None", so a blank entry never keeps an old value.
    ''' </summary>
    Private Sub Transfer_Tank_Data(ByVal ChangeTag As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim datasource As datasourceEnum
        Dim BuildString As String
        Dim BalanceData As String
        Dim Count As Integer

        XferCommonJctData(Me, ChangeTag)

        With FormJctObj.JTank
            'NOW TRANSFER DATA SPECIFIC TO TANKS
            If Not String.IsNullOrEmpty(TXT_TankPressure.Text) Then
                .SurfacePressure = CSingle(TXT_TankPressure.Text, False, False)
                .SurfacePressureUnits = CMB_TankPressureUnits.Text
            Else
                .SurfacePressure = 0
                .SurfacePressureUnits = "None"
            End If

            If Not String.IsNullOrEmpty(TXT_TankTemperature.Text) Then
                .Temperature = CSingle(TXT_TankTemperature.Text, False, False)
                .TemperatureUnits = CMB_TankTemperatureUnits.Text
            Else
                .Temperature = 0
                .TemperatureUnits = "None"
            End If

            If OPT_HeatType_Temperature.Checked Then
                ' 0 means a known temperature is given. Any other heat option stores 1.
                .HeatType = 0
            Else
                .HeatType = 1
            End If

            'zero out the transient model if a reservoir
            If OPT_ReservoirModel_FiniteClosed.Checked Then
                ' This first pass only tells closed tanks from the rest. In the DesignWater/XTS
                ' block below, TankType is set again from the three model options, and it keeps
                ' this value only if none of them is checked.
                .TankType = 2
            Else
                .TankType = 0  'gets changed to 1 or 2 just below, if type 2 retains zero for Transient type, which is constant area or level
                .TransientModel = 2
            End If

            If Not String.IsNullOrEmpty(TXT_InitialVolume.Text) Then
                .InitialTankVolume = CSingle(TXT_InitialVolume.Text, False, False)
                .InitialTankVolume_Units = CMB_InitialVolumeUnits.Text
            Else
                .InitialTankVolume = 0
                .InitialTankVolume_Units = "None"
            End If

            If OPT_InitialCondition_Known.Checked Then
                .KnownInitialConditions = True
            Else
                .KnownInitialConditions = False
            End If

            If Not String.IsNullOrEmpty(CMB_HeatUnits.Text) Then
                .FiniteTankHeat_Units = CMB_HeatUnits.Text
            Else
                .FiniteTankHeat_Units = "None"
            End If

            If OPT_ThermoAdiabatic.Checked Then
                .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.Adiabatic
            ElseIf OPT_ThermoIsothermal.Checked Then
                .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.Isothermal
            Else
                .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.KnownHeatAndVolume
            End If

            If CHK_BalanceTankEnergy.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Checked is stored as -1, matching Visual Basic's True, and unchecked as 0.
                .BalanceEnergy = -1
            Else
                .BalanceEnergy = 0
            End If

            If CHK_BalanceTankConcentration.CheckState = System.Windows.Forms.CheckState.Checked Then
                .BalanceConcentration = -1
            Else
                .BalanceConcentration = 0
            End If

            If XTSEnabled Or GetAppNumber("") = ApplicationEnum.Xylem_Water_Solutions Then
                ' For the XTS or tested application case, energy and concentration balancing are
                ' forced off whatever the check boxes show.
                .BalanceEnergy = 0
                .BalanceConcentration = 0

            End If

            'CHoose fluid name
            If Not String.IsNullOrEmpty(CMB_TankFluid.Text) Then
                .FluidName = CMB_TankFluid.Text
            Else
                .FluidName = "None"
            End If

            If XTSEnabled Or GetAppNumber("") = ApplicationEnum.DesignWater Then
                'call code to update tank type; do this first, before reading
                If OPT_ReservoirModel_InfiniteReservoir.Checked Then
                    .TankType = 0
                ElseIf OPT_ReservoirModel_FiniteOpen.Checked Then
                    .TankType = 1
                ElseIf OPT_ReservoirModel_FiniteClosed.Checked Then
                    .TankType = 2
                End If

                'call code to update Liquid Surface Type
                If OPT_LiquidSurfaceType_Absolute.Checked Then
                    .LiquidSurfaceType = 0
                ElseIf OPT_LiquidSurfaceType_HeightFromBottom.Checked Then
                    .LiquidSurfaceType = 1
                End If

                'call code to update area variability
                If OPT_TankArea_Constant.Checked Then
                    .UseTankVolumeData = 0
                ElseIf OPT_TankArea_Variable.Checked Then
                    .UseTankVolumeData = 1
                End If

                'call code to update known parameters initially
                .KnownParametersInitially = CMB_Known_Initially.SelectedValue


                'this should be the bottom height above/below reference line
                If Not String.IsNullOrEmpty(TXT_TankBottom.Text) Then
                    .TankElevationBottom = CSingle(TXT_TankBottom.Text, False, False)
                    .TankElevationBottomUnits = CMB_TankBottomUnits.Text
                Else
                    .TankElevationBottom = 0
                    .TankElevationBottomUnits = "None"
                End If

                If Not String.IsNullOrEmpty(TXT_TankHeight.Text) Then
                    .TankHeightUnits = CMB_TankHeightUnits.Text
                    .TankHeight = CSingle(TXT_TankHeight.Text, False, False)
                Else
                    .TankHeight = 0
                    .TankHeightUnits = "None"
                End If

                ' Constant area reads a single area field. Variable area reads the height/area
                ' table from GRD_TankVolume instead.
                If .UseTankVolumeData = 0 Then
                    If Not String.IsNullOrEmpty(TXT_TankArea.Text) Then
                        .TankAreaUnits = CMB_TankAreaUnits.Text
                        .TankArea = CSingle(TXT_TankArea.Text, False, False)
                    Else
                        .TankArea = 0
                        .TankAreaUnits = "None"
                    End If
                Else
                    .TankVolumeData.TransferDataFromGrid(GRD_TankVolume, 1, 1, 1, 0)
                    If .TankVolumeData.NumDataPoints > 0 Then
                        'Tank Volume data is held as an XYDataset with XUnits = HeightUnits and YUnits(1) = AreaUnits
                        .TankAreaUnits = CMB_TankVolumeUnits.Text
                        .TankVolumeData.YUnits(1) = .TankAreaUnits
                        .TankHeightUnits = CMB_TankHeightUnits.Text
                        .TankVolumeData.XUnits = .TankHeightUnits
                        ' TankHeight comes from the largest height in the table. For example,
                        ' points at heights 0, 5 and 12 give a height of 12, in the units from
                        ' CMB_TankHeightUnits.
                        .TankHeight = .TankVolumeData.GetMaxXValue
                        .TankHeightUnits = CMB_TankHeightUnits.Text
                    Else
                        .TankAreaUnits = "None"
                        .TankHeightUnits = "None"
                    End If
                End If

                'delete reference to pressure max, min if reservoir
                .PressureMaxUnits = "None"
                .PressureMinUnits = "None"

                If .TankType = 2 Then
                    ' Zero or negative polytropic entries are stored as 0. Tanks that are not
                    ' closed always get 1.
                    If CSingle(TXT_Polytropic.Text, False, False) > 0 Then
                        .PolytropicConstant = CSingle(TXT_Polytropic.Text, False, False)
                    Else
                        .PolytropicConstant = 0
                    End If

                    ' A limit is stored only when its box is checked and its field has text.
                    ' Otherwise its units stay "None".
                    If CHK_MaxPressure.CheckState = System.Windows.Forms.CheckState.Checked And Not String.IsNullOrEmpty(TXT_MaxPressure.Text) Then
                        .PressureMax = CSingle(TXT_MaxPressure.Text, False, False)
                        .PressureMaxUnits = CMB_MaxPressureUnits.Text
                    End If
                    If CHK_MinPressure.CheckState = System.Windows.Forms.CheckState.Checked And Not String.IsNullOrEmpty(TXT_MinPressure.Text) Then
                        .PressureMin = CSingle(TXT_MinPressure.Text, False, False)
                        .PressureMinUnits = CMB_MinPressureUnits.Text
                    End If
                Else
                    'this has no system heat, so set polytropic constant to unity
                    .PolytropicConstant = 1
                End If


            End If
        End With

        TransferOptimizationData()

        'transfer transient spec panel data 
        TransferTransientData()

        'GRAB DATA FROM TANK FLOWRATES GRID
        GRD_PipeData.Col = 0
        GRD_PipeData.Row = 1
        ' The same empty or "0" test used in SizeGrid: no connected pipes means there are no K
        ' values to read.
        If String.IsNullOrEmpty(GRD_PipeData.Text) Or GRD_PipeData.Text = "0" Then
        Else
            'SET K values for tank in and out pipes
            With FormJctObj.JTank
                For Count = 1 To GRD_PipeData.Rows - 1
                    ' The K arrays are indexed by grid row, so row n maps to the junction's nth
                    ' pipe. Column 2 is flow into the pipe and column 3 is flow out of it.
                    .K_In(Count) = CSingle(GRD_PipeData.TextMatrix(Count, 2), False, False)
                Next Count

                For Count = 1 To GRD_PipeData.Rows - 1
                    .K_Out(Count) = CSingle(GRD_PipeData.TextMatrix(Count, 3), False, False)
                Next Count
            End With
        End If

        'modify to depopulate custom data and store result
        If Not CommonStrings.EmptyString(FormJctObj.CustomName) Then
            ' For a junction linked to a custom entry, the current tank data is built and compared
            ' against OriginalCustomData to get the scenario data.
            BuildString = FormJctObj.JTank.BuildJctTypeData(True)
            BalanceData = FormJctObj.JTank.BuildJctTypeScenarioData(3, 2, BuildString, 0, 2, OriginalCustomData, 0, 0, datasource, "", -1, 0, 0, 0)

            'store the custom data
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then BalanceData = FormJctObj.JTank.RemoveNonCustomData(BalanceData)

            ' If any field is left after filtering, as judged by AreAllFieldsNull, the custom name
            ' is set to "None".
            If Not AreAllFieldsNull(BalanceData, 0) Then FormJctObj.CustomName = "None"
        End If

        'CHECK AND ADD DESIGN Alerts
        With FormJctObj
            ' All alerts are cleared before the checked ones are added again, so an alert that was
            ' unchecked is removed.
            .ClearAllDesignAlerts()
            For Each Item As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(Item.Value, 2, ComponentData.objtypesEnum.objtypeJct)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Shows image 3 on the Design Alerts tab when at least one alert is checked, and removes it
    ''' otherwise.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        DisableTabs(TAB_Specs)
        ' While the spec window is still opening, pending messages are processed and the tab
        ' refresh below is skipped.
        If FORMWorkspace.OpeningSpecWindow Then Application.DoEvents() : Exit Sub ' control tab

        ' The last tab holds the status list, so it is rebuilt only when that tab is selected.
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then UpdateStatusList()

        ' One height-units combo is shared between two tabs. Adding it to another frame's Controls
        ' moves it, because a WinForms control has only one parent, and each frame needs its own
        ' location.
        If OPT_TankArea_Variable.Checked Then
            'move tank height combo box to reservoir page if present
            If TAB_Specs.SelectedTab.TabIndex = TAB_ReservoirModel.TabIndex Then
                'move CMB_TankHeightUnits box there
                FRM_TankHeight.Controls.Add(CMB_TankHeightUnits)
                CMB_TankHeightUnits.Location = New System.Drawing.Point(68, 3)
            ElseIf TAB_Specs.SelectedTab.TabIndex = TAB_PipeDepthAndLossCoefficiencts.TabIndex Then
                'move CMB_TankHeightUnits to tank geometry tab
                FRM_TankGeometry.Controls.Add(CMB_TankHeightUnits)
                CMB_TankHeightUnits.Location = New System.Drawing.Point(156, 16)
            End If
        End If

        ' Refreshed on every tab change, together with the icon checks below, so the tab icons
        ' follow the latest edits.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

        Junction_Mod.CheckNotesOnTab(cTab_Specs, cTXT_Notes.Text)
    End Sub
    ''' <summary>
    ''' Shows image 4 when the design factor text is anything other than "1". The test compares
    ''' text, so "1.0" also shows the icon.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()
        With TAB_Optional
            .Text = TAB_Optional.Text.Trim
            If TXT_DesignFactorJct.Text <> "1" Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub
    ''' <summary>
    ''' When properties are not variable, or density is constant, Delete and Insert are blocked: a
    ''' message is shown and KeyCode is set to 0 for the caller.
    ''' </summary>
    Private Sub TXT_Density_KeyDown(ByRef KeyCode As Integer, ByRef Shift As Integer)
        If (ComponentData.SystemData.VariableProperties = False Or ComponentData.SystemData.ConstantDensity = True) And (KeyCode = System.Windows.Forms.Keys.Delete Or KeyCode = System.Windows.Forms.Keys.Insert) Then
            Dim msg As String = "Cannot change density because the current model is for a constant density. Variable density can be selected on the " & "Heat Transfer/Variable Fluids" & " panel in Analysis Setup."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            KeyCode = 0
        End If
    End Sub
    ''' <summary>
    ''' Under the same condition as the KeyDown handler, every typed character is refused by setting
    ''' KeyAscii to 0.
    ''' </summary>
    Private Sub TXT_Density_KeyPress(ByRef KeyAscii As Integer)
        If ComponentData.SystemData.VariableProperties = False Or ComponentData.SystemData.ConstantDensity = True Then
            Dim msg As String = "Cannot change density because the current model is for a constant density. Variable density can be selected on the " & "Heat Transfer/Variable Fluids" & " panel in Analysis Setup."
            ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Index 0 uses the first transient grid and index 1 the second. Any other value does nothing.
    ''' The chosen data set is cleared, set to two Y groups and refilled from the grid before
    ''' graphing.
    ''' </summary>
    Private Sub UpdateTransGraph(ByRef Index As Integer)

        'redraw graph of transient data
        Select Case Index
            Case 0
                'PUT DATA INTO FIRST TRANSIENT COLLECTION
                FormJctObj.JTank.ClearAllTransientData(Index, False, 1)
                FormJctObj.JTank(Index).ResetNumYGroups(2)
                FormJctObj.JTank(Index).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)

                With FormJctObj.JTank.TransientData(Index)
                    ' Units are read from the grid's header row: column 1 gives the X units and
                    ' columns 2 and 3 give the two Y units. The graph is drawn only when the grid
                    ' held data points.
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_FirstTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_FirstTransient.TextMatrix(0, 2)
                        .YUnits(2) = GRD_TransientData_FirstTransient.TextMatrix(0, 3)
                        ' Line breaks in the Y units are replaced by spaces so that the axis
                        ' labels stay on one line.
                        DisplayQuickGraphData(Me, FormJctObj.JTank(Index), "", "", "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JTank(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "), 1, -1, 100000, -1, -1, True)
                    End If
                End With

            Case 1
                'PUT DATA INTO SECOND TRANSIENT COLLECTION
                FormJctObj.JTank.ClearAllTransientData(Index, False, 1)
                FormJctObj.JTank(Index).ResetNumYGroups(2)
                FormJctObj.JTank(Index).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)

                With FormJctObj.JTank.TransientData(Index)
                    If .NumDataPoints > 0 Then
                        .XUnits = GRD_TransientData_SecondTransient.TextMatrix(0, 1)
                        .YUnits(1) = GRD_TransientData_SecondTransient.TextMatrix(0, 2)
                        .YUnits(2) = GRD_TransientData_SecondTransient.TextMatrix(0, 3)
                        DisplayQuickGraphData(Me, FormJctObj.JTank(Index), "", "", "Junction J" & FormJctObj.Number.ToString & " Transient Data", 2, FormJctObj.JTank(Index).YUnits(2), .YUnits(1).Replace(Environment.NewLine, " "), .YUnits(2).Replace(Environment.NewLine, " "), 1, -1, 100000, -1, -1, True)
                    End If
                End With
        End Select
    End Sub

End Class
