Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Text
Imports ArrowVBClassLibrary
Imports CodeBase.ComponentData
Imports CodeBase.FileIO_Mod
Imports CodeBase.ModelFileRead_Mod

''' <summary>
''' Orifice junction data: the loss model, the flow area, exit pressure and temperature, and cost
''' settings. User values and solver values are kept apart. Many setters recompute derived
''' square-foot areas and loss values as soon as they are assigned.
''' </summary>
Friend Class Orifice

#Region " Class Data "
    ' Component specific data
    Public OrificeType As Integer  ' 0 = sharp edge, 1 = round edge
    Private mvarLossType As Integer  'modified to add new Loss types for user specified loss and mult for k factor types
    Public PressureType As Integer
    Public PressureUnits As String
    Public FlowType As Integer
    Public FlowUnits As String
    Public MaxGraphX As Single 'max flow for loss constants given
    Public CurveFitType As Integer 'normally 1 for constants, 2 more more sets of values for 1 dependent, up to 3 independent parameters
    Public NumCurveFitConsts As Integer
    Private mvarCurveFitConstant() As Single
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    Private mvarFlowAreaType As Integer
    Private mvarFlowArea As Single
    Private mvarFlowAreaUnits As String
    Public R_D As Single 'used for orifice plate definition
    Public mvarUserLossValue As Single '(orifice-Cd)
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String
    Private mvarLossMultipliers As RawDataSet 'collection of values to multiply loss value when pipe diameter changes
    Private mvarOptimizeFlag As Integer
    Private mvarNumConstraints As Integer
    Private mvarConstraintName() As String
    Public JctCostDBDesc As String
    Public RefDensityType As GlobalDeclarations.refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    Private mvarExitType As Integer
    Public BackPressureType As Integer
    Public BackPressure As Single
    Public BackPressureUnits As String
    Public BackPressureSolver As Single
    Public BackTemperature As Single
    Public BackTemperatureUnits As String
    Public FillingDrainingVentable As Boolean
    Public FillingDrainingCdArea As Single
    Public FillingDrainingCdAreaUnits As String
    Public FillingDrainingCdASolver As Single
    Public FillingDrainingExternalTemperature As Single
    Public FillingDrainingExternalTemperatureUnits As String
    Public FillingDrainingExternalTemperatureSolver As Single
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    Private mvarBaseAreaSqFt As Single
    Private mvarSolverLossValue As Single '(orifice-Cd)
    Public RestrictedAreaSqFt As Single
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasCostData As Boolean
    Public JctHasConstraints As Boolean
    Public JctTypeName As String ' used as applicable with components consisting of only one element
    Public JctTypeVerNum As Integer
    Public JctSupportsSpecialCondition As Boolean
    Public JctHasEvents As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctDirectionalType As Boolean
    Private mvarTransientSpecialCondition As Integer
    Public JctSupportsReferencePressure As Boolean
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer  'number of lines in pop-up information, set by FillJctTypePopUp
    ' Note that this variable is not picked up on copy or load from file operations
    Private mvarStoredLossValueUser As Single
    Private mvarStoredFlowArea As Single
    Private mvarStoredElevation As Single
    Private mvarStoredRestrictedArea As Single
    Private mvarFlowAreaSolver As Single
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Private mvarDataOrigin() As String
    Private mvarDataOriginDisplay() As String
    Public SteadyCV As Single
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Private OrificeFlowAreaSqFt As Single   'orifice area for unit conversion
    Private lossMultDiamUnitFactor As Single 'factor to apply to diameter to convert diam units to loss multiplier diam units
    Private mvarLossMultiplierValue As Single 'current value based on diameter change during design process
    Private mvarCdAMultiplierValue As Single 'current value based on diameter change during design process

    ''' <summary>
    ''' While True, CalcBaseArea returns at once. This lets loads and copies set base-area fields in
    ''' any order. Every method that sets it saves the caller's value and restores it at the end.
    ''' </summary>
    Private LoadFlag As Boolean

    Private Enum jctorificelistItems
        jctorificelistSpecialCondition = 101
        jctorificelistLossType = 102
        jctorificelistLossValue = 103
        jctorificelistCurveParams = 104
        jctorificelistLossConstants = 105
        jctorificelistOrificeType = 106
        jctorificelistR_D = 107
        jctorificelistFlowArea = 108
        jctorificelistCdA = 109
        jctorificelistBaseArea = 110
        jctorificelistOptFlag = 111
        jctorificelistOptConstraint = 112
        jctorificelistLossMultipliers = 113
        jctorificelistCostDBDesc = 114
        jctorificelistExitType = 115
        jctorificelistExitPressure = 116
        jctorificelistExitTemperature = 117
        jctorificelistRefDensity = 118
        jctorificelistFillDrainVentable = 119
        jctorificelistFillDrainCdA = 120
        jctorificelistFillDrainTemperature = 121
    End Enum

#End Region

#Region " Component Methods "
    ''' <summary>
    ''' Copies only the rows that are checked in the edit grid. Each row's RowData holds a
    ''' jctorificelistItems code that selects which group of fields to copy from SourceJct.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
        If EXE_Mode Then On Error Resume Next

        'get the orifice data from the junction
        Dim i As Integer
        Dim SourceJctOrifice As Orifice
        Dim PropInfoLoc As Object
        Dim CopyFailure As Boolean
        Dim j As Integer
        Dim ParentJct As JunctionCommon
        Dim RawDataIndex As Integer

        ' The caller's LoadFlag is saved so nested copies leave it as they found it.
        Dim SaveLoadFlag As Boolean = LoadFlag
        LoadFlag = True
        CopyFailure = False
        SourceJctOrifice = SourceJct.JOrifice

        For i = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
                'only process checked data (use prop info for clarity
                PropInfoLoc = GEGrid.RowData(i)
                Select Case PropInfoLoc
                    ' Loss type, loss value, constants and reference density are one group.
                    ' Checking any of those rows copies the whole group.
                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistLossType, Long), CType(Orifice.jctorificelistItems.jctorificelistLossValue, Long), CType(Orifice.jctorificelistItems.jctorificelistLossConstants, Long), CType(Orifice.jctorificelistItems.jctorificelistRefDensity, Long)
                        'write data for first row in group if any row in group has been checked

                        'always get curve-fit-type related data
                        LossType = SourceJctOrifice.LossType
                        PressureType = SourceJctOrifice.PressureType
                        FlowType = SourceJctOrifice.FlowType
                        PressureUnits = SourceJctOrifice.PressureUnits
                        FlowUnits = SourceJctOrifice.FlowUnits
                        MaxGraphX = SourceJctOrifice.MaxGraphX
                        CurveFitType = SourceJctOrifice.CurveFitType
                        NumCurveFitConsts = SourceJctOrifice.NumCurveFitConsts
                        ' Copies into the existing constants array without resizing. The array
                        ' must already hold NumCurveFitConsts entries.
                        For j = 0 To NumCurveFitConsts - 1
                            mvarCurveFitConstant(j) = SourceJctOrifice.CurveFitConstant(j)
                        Next j
                        ' The LossValueUser setter also resets the solver loss value.
                        LossValueUser = SourceJctOrifice.LossValueUser
                        ' Reference density only applies to resistance curves (loss type 3). Other
                        ' types get no correction.
                        Select Case LossType
                            Case Is = 3
                                RefDensityType = SourceJctOrifice.RefDensityType
                                RefDensityUserValue = SourceJctOrifice.RefDensityUserValue
                                RefDensityUserUnits = SourceJctOrifice.RefDensityUserUnits
                            Case Else
                                RefDensityType = refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                        End Select

                        'now update the temporary raw data key in the parent junction
                        ParentJct = JctObj(ParentJctIndex)
                        ' The parent junction's raw data reference is moved: the old reference is
                        ' removed before the new one is added. If the add fails (returns 0), the
                        ' key becomes "None".
                        If ParentJct.RawDataFileName <> SourceJct.RawDataFileName Then
                            'remove the old reference
                            If Not EmptyString(ParentJct.RawDataFileName) Then
                                RawDataManager.RemoveRawDataReference(ParentJct.RawDataFileName, ParentJct.Number, ScenarioMgr.CurrentNumber)
                            End If
                            ParentJct.RawDataFileName = SourceJct.RawDataFileName
                            If Not EmptyString(ParentJct.RawDataFileName) Then
                                RawDataIndex = RawDataManager.AddRawDataReference(ParentJct.RawDataFileName, ParentJct.Number, ScenarioMgr.CurrentNumber, 1)
                                If RawDataIndex = 0 Then
                                    ParentJct.RawDataFileName = "None"
                                End If
                            End If
                        End If
                        ParentJct = Nothing

                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistOrificeType, Long), CType(Orifice.jctorificelistItems.jctorificelistR_D, Long)
                        OrificeType = SourceJctOrifice.OrificeType
                        R_D = SourceJctOrifice.R_D
                        ' Sharp- and round-edged orifices always use a K factor, which
                        ' UpdateLossFactor computes from the areas.
                        If OrificeType <= 1 Then 'not user specified, loss model is a k factor
                            mvarLossType = 1 'k factor
                        End If
                    Case Is = Orifice.jctorificelistItems.jctorificelistFlowArea
                        ' Units are cleared first so that the type and value setters compute a
                        ' zero area. Only the final units assignment computes the real area from
                        ' matching type, value and units.
                        FlowAreaUnits = "None"
                        FlowAreaType = SourceJctOrifice.FlowAreaType
                        FlowArea = SourceJctOrifice.FlowArea
                        FlowAreaUnits = SourceJctOrifice.FlowAreaUnits

                    Case Is = Orifice.jctorificelistItems.jctorificelistCdA
                        RestrictedArea = SourceJctOrifice.RestrictedArea
                        RestrictedAreaUnits = SourceJctOrifice.RestrictedAreaUnits.Trim
                    Case Is = Orifice.jctorificelistItems.jctorificelistBaseArea
                        BaseAreaType = SourceJctOrifice.BaseAreaType
                        BaseAreaValue = SourceJctOrifice.BaseAreaValue
                        BaseAreaUnits = SourceJctOrifice.BaseAreaUnits
                    Case Is = Orifice.jctorificelistItems.jctorificelistLossMultipliers
                        ' The set is cleared before copying so that no old points remain. The
                        ' diameter factor follows the copied X units.
                        ClearAllLossMultipliers(False)
                        mvarLossMultipliers.CopyMeFrom(SourceJctOrifice.LossMultipliers)
                        SetLossMultDiamUnitFactor()

                        'dimensions will be updated automatically in OrificeType and BaseAreaType settings for orifice type

                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistOptFlag, Long)
                        OptimizeFlag = SourceJctOrifice.OptimizeFlag
                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistExitPressure, Long)
                        ExitType = SourceJctOrifice.ExitType
                        BackPressureType = SourceJctOrifice.BackPressureType
                        BackPressure = SourceJctOrifice.BackPressure
                        BackPressureUnits = SourceJctOrifice.BackPressureUnits.Trim
                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistExitTemperature, Long)
                        ExitType = SourceJctOrifice.ExitType
                        BackTemperature = SourceJctOrifice.BackTemperature
                        BackTemperatureUnits = SourceJctOrifice.BackTemperatureUnits.Trim

                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistFillDrainVentable, Long)
                        FillingDrainingVentable = SourceJctOrifice.FillingDrainingVentable
                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistFillDrainCdA, Long)
                        FillingDrainingCdArea = SourceJctOrifice.FillingDrainingCdArea
                        FillingDrainingCdAreaUnits = SourceJctOrifice.FillingDrainingCdAreaUnits
                    Case Is = CType(Orifice.jctorificelistItems.jctorificelistFillDrainTemperature, Long)
                        FillingDrainingExternalTemperature = SourceJctOrifice.FillingDrainingExternalTemperature
                        FillingDrainingExternalTemperatureUnits = SourceJctOrifice.FillingDrainingExternalTemperatureUnits

                End Select

            End If

        Next i

        SourceJctOrifice = Nothing
        ' LoadFlag must be False here, or CalcBaseArea returns without converting the base area.
        LoadFlag = False
        ' The base area is converted before the loss update, which reads BaseAreaSqFt.
        CalcBaseArea() 'convert to sq. ft. immed.
        UpdateLossFactor()

        LoadFlag = SaveLoadFlag

        Return CopyFailure

    End Function

    ''' <summary>
    ''' Maps FlowType to the unit family used for display: volumetric 4, mass 5, velocity 3. Any
    ''' other type, such as Reynolds number, returns 0.
    ''' </summary>
    Private Function GetFlowUnitFamily() As Integer
        If FlowType = 0 Then
            Return 4
        ElseIf FlowType = 1 Then
            Return 5
        ElseIf FlowType = 2 Then
            Return 3
        End If
    End Function

    Private Function GetPressureUnitFamily() As Integer
        ' Pressure type 1 uses pressure units (family 6). Anything else uses head units (family
        ' 0).
        If PressureType = 1 Then Return 6 Else Return 0
    End Function
    Private Function GetBackPressureUnitFamily() As Integer
        If BackPressureType = 1 Then Return 6 Else Return 0
    End Function
    Private Function GetFlowAreaUnitFamily() As Integer
        ' FlowAreaType 0 is an area (family 1). Anything else is a diameter in length units
        ' (family 10).
        If FlowAreaType = 0 Then Return 1 Else Return 10
    End Function

    ''' <summary>
    ''' Adds the orifice rows to the edit grid. Each row's RowData code is what
    ''' CopyJctTypeDataFromGrid later matches on.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon)
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim SepChar As String
        Dim j As Integer
        Dim JctLabel As String
        Dim RowOK As Boolean
        Dim DecimalHeader As Boolean
        Dim HeaderString As String

        ' Constants are joined with a comma, or with a colon where the comma is the decimal
        ' symbol, so values stay separable.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepChar = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepChar = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        JctLabel = "Unspecified"
        With GEGrid
            'replace 'inlet elevation' with 'elevation'
            For i = .Rows - 1 To 0 Step -1
                ' An orifice has a single elevation. The inlet row is renamed and the outlet row
                ' is removed.
                If .Cell(CellPropertySettings.flexcpText, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next i
        End With
        'add dividers and add properties
        DecimalHeader = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Loss Model", 0, 0, False, False)
        Select Case OrificeType
            Case 0
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Orifice Type", "Sharp-Edged", 0, CInt(jctorificelistItems.jctorificelistOrificeType), "", False, "")
            Case 1
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Orifice Type", "Round-Edged", 0, CInt(jctorificelistItems.jctorificelistOrificeType), "", False, "")

                If R_D > 0 Then RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "r/D", ToSTR(R_D), 0, CInt(jctorificelistItems.jctorificelistR_D), "", False, "")
            Case 2
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Orifice Type", "User Specified", 0, CInt(jctorificelistItems.jctorificelistOrificeType), "", False, "")
        End Select
        Select Case LossType
            Case 0
                If mvarUserLossValue >= 0 Then RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cd (Exit) = " & ToSTR(mvarUserLossValue), 0, CInt(jctorificelistItems.jctorificelistLossType), "", False, "")
            Case 14 'inline Cd
                If mvarUserLossValue >= 0 Then RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "Cd (Inline) = " & ToSTR(mvarUserLossValue), 0, CInt(jctorificelistItems.jctorificelistLossType), "", False, "")

            Case 1
                If mvarUserLossValue >= 0 Then RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Constant Loss Type", "K = " & ToSTR(mvarUserLossValue), 0, CInt(jctorificelistItems.jctorificelistLossType), "", False, "")

            Case 2, 3
                HeaderString = GEGridCommonString(LossType, PressureType, FlowType, Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits), False)
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Variable Loss Type", HeaderString, 0, CInt(jctorificelistItems.jctorificelistLossType), "", False, "")

                ' Curve fit types 1 and -2 hold a list of constants; type 2 holds an X-Y table.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", JctLabel, 0, CInt(jctorificelistItems.jctorificelistLossConstants), "", False, "")
                    Else
                        ' The list is built in index order, for example "1.2,0.5,0" with a comma
                        ' separator.
                        HeaderString = ToSTR(CurveFitConstant(0))
                        For j = 1 To NumCurveFitConsts - 1
                            HeaderString = HeaderString & SepChar & ToSTR(CurveFitConstant(j))
                        Next j
                        RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Constants", HeaderString, 0, CInt(jctorificelistItems.jctorificelistLossConstants), "", False, "")
                    End If
                ElseIf CurveFitType = 2 Then
                    RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Values", "X-Y Interpolated", 0, CInt(jctorificelistItems.jctorificelistLossConstants), "", False, "")

                End If

                Select Case RefDensityType 'hide if not applicable to save space
                    Case refdensityEnum.NoCorrection
                        RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, CInt(jctorificelistItems.jctorificelistRefDensity), "", False, "")
                    Case refdensityEnum.WaterAtSTP
                        RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, CInt(jctorificelistItems.jctorificelistRefDensity), "", False, "")
                    Case refdensityEnum.UserSpecified
                        RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString & " " _
                                                                  & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, CInt(jctorificelistItems.jctorificelistRefDensity), "", False, "")
                End Select
        End Select

        'loss multipliers
        If mvarLossMultipliers.NumDataPoints > 0 Then
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Loss Multipliers", "Losses Change with Diameter", 0, CInt(jctorificelistItems.jctorificelistLossMultipliers), "", False, "")

        End If

        'flow
        If UnitsExist(FlowAreaUnits) Then
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Dimension", ToSTR(mvarFlowArea) & " " & Units_Mod.GetCustomDisplayUnit(GetFlowAreaUnitFamily, FlowAreaUnits), 0, CInt(jctorificelistItems.jctorificelistFlowArea), "", False, "")
        Else
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Flow Dimension", JctLabel, 0, CInt(jctorificelistItems.jctorificelistFlowArea), "", False, "")
        End If

        If UnitsExist(BackPressureUnits) Then
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", ToSTR(BackPressure) & " " & Units_Mod.GetCustomDisplayUnit(GetBackPressureUnitFamily, BackPressureUnits).Trim, 0, CInt(jctorificelistItems.jctorificelistExitPressure), "", False, "")
        Else
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Pressure/HGL", JctLabel, 0, CInt(jctorificelistItems.jctorificelistExitPressure), "", False, "")
        End If

        If UnitsExist(BackTemperatureUnits) Then
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Temperature", ToSTR(BackTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, BackTemperatureUnits).Trim, 0, CInt(jctorificelistItems.jctorificelistExitTemperature), "", False, "")
        Else
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Exit Temperature", JctLabel, 0, CInt(jctorificelistItems.jctorificelistExitTemperature), "", False, "")
        End If

        Select Case BaseAreaType
            Case 2 'base area
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits), 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")
            Case 3 'base diameter
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits), 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")

            Case 0
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")
            Case 1
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")
            Case 4
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")
            Case 5
                RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, CInt(jctorificelistItems.jctorificelistBaseArea), "", False, "")

        End Select

        'restricted area
        If UnitsExist(RestrictedAreaUnits) Then
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, CInt(jctorificelistItems.jctorificelistCdA), "", False, "")
        Else
            RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "CdA", JctLabel, 0, CInt(jctorificelistItems.jctorificelistCdA), "", False, "")
        End If

        DecimalHeader = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' The cost section appears only when full cost information is shown. A flag of 2 means the
        ' junction is included in the cost report.
        If ShowFullCostInfo() Then
            DecimalHeader = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case Is = 2 'cost in cost report

                    RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, CInt(jctorificelistItems.jctorificelistOptFlag), "", False, "")
                Case Else 'no cost report
                    RowOK = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, CInt(jctorificelistItems.jctorificelistOptFlag), "", False, "")
            End Select

        End If

    End Function

    ''' <summary>
    ''' Returns True on the first name that matches exactly. ConstraintIndex is set only on a match;
    ''' otherwise it keeps its input.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        Dim n As Integer
        If EXE_Mode Then On Error Resume Next

        'NOTE: ConstraintIndex is SET to the index of the found value, and is not used to find
        'NOTE: This function returns TRUE if the constraint is found, FALSE if not

        FindConstraint = False
        For n = 1 To mvarNumConstraints
            If mvarConstraintName(n) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = n
                Exit For
            End If
        Next n

    End Function

    ''' <summary>
    ''' Removes the entry at ConstraintIndex (1-based) by shifting later names up and shrinking the
    ''' list. The name argument is not read.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        Dim n As Integer

        If EXE_Mode Then On Error Resume Next

        If ConstraintIndex < mvarNumConstraints Then
            For n = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(n) = mvarConstraintName(n + 1)
            Next n   'n
        End If

        'remove last constraint that was already moved up
        mvarConstraintName(n) = ""

        'reduce numconstraints
        mvarNumConstraints = mvarNumConstraints - 1

        'redimension the arrays
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

    End Function

#End Region

#Region "Transient Methods And Data"

#Region "Transient FlowArea Methods"
    ''' <summary>
    ''' Used by the solver during sizing. A change replaces the working orifice area and recomputes
    ''' the solver loss from reduced diameters.
    ''' </summary>
    Public Property FlowAreaSolver() As Single
        Get
            FlowAreaSolver = mvarFlowAreaSolver
        End Get
        Set(ByVal Value As Single)
            If mvarFlowAreaSolver <> Value Then
                mvarFlowAreaSolver = Value
                ' The working area now follows the solver. It returns to the user area on the next
                ' UpdateOrificeFlowArea.
                OrificeFlowAreaSqFt = mvarFlowAreaSolver
                UpdateLossFactor(diaChangeEnum.diaSolverReduced)
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Orifice Specific"
    'SUPPORTING FUNCTIONS======================================================================================
    Public ReadOnly Property LossMultiplierValue() As Single
        Get 'transient value
            ' The multiplier is used only when automated sizing is active. A stored value of 0 or
            ' less counts as 1.
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then
                    LossMultiplierValue = mvarLossMultiplierValue
                Else
                    LossMultiplierValue = 1.0
                End If
            Else 'steady state solution
                LossMultiplierValue = 1.0
            End If
        End Get
    End Property

    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            SetLossMultDiamUnitFactor()
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        'NOTE: As of Version 3, this property is interpreted as follows:
        ' - 0 = do not include in the cost output report (bit 0 = 0)
        ' - 1 = Cost returned but not included in output report
        ' - 2 = included in cost report (bit 0 = 1)
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set
    End Property

    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property

    Default Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            ' Constraint indexes are 1-based. An out-of-range index returns an empty string.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            ' MD parameter indexes are 1-based. An out-of-range index returns 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    Public Property ExitType() As Integer
        Get
            ExitType = mvarExitType
        End Get
        Set(ByVal value As Integer)
            mvarExitType = value
        End Set
    End Property


    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Constant indexes are 0-based and bounded by NumCurveFitConsts. An out-of-range read
            ' returns 0 and an out-of-range write is ignored.
            If Index >= 0 And Index < NumCurveFitConsts Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumCurveFitConsts Then
                mvarCurveFitConstant(Index) = Value
            End If
        End Set
    End Property


    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal value As Integer)
            mvarTransientSpecialCondition = value
            ' The value is mirrored to the parent junction only when one is attached.
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
            End If
        End Set
    End Property


    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            Dim i As Integer
            If EXE_Mode Then On Error Resume Next
            'on input, ConstraintName holds the
            'Constraint to find.
            'returns the index of the constraint to be used for this junction, or 0 if the
            'constraint is not found

            GetConstraintIndexForJunction = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForJunction = i
                    Exit For
                End If
            Next
        End Get

    End Property

    Public Property LossType() As Integer
        'NOTE: This procedure re-processes the OrificeType if it is set to
        'anything other than 0 or 1 to enforce data compatibility
        Get
            LossType = mvarLossType
        End Get
        Set(ByVal Value As Integer)
            'set the value, then reset the OrificeType if appropriate
            mvarLossType = Value
            ' A loss type of 2 or more (variable K, resistance curve, Cd inline) forces a
            ' user-specified orifice. Types 0 and 1 leave OrificeType as it is.
            If Value >= 2 Then OrificeType = 2
        End Set
    End Property


    Public Property BaseAreaSqFt() As Single
        'This property holds the pipe area of the basetype in a base arear ratio
        'loss model
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' Recomputing only on change avoids repeated loss updates from CalcBaseArea.
            If mvarBaseAreaSqFt <> Value Then
                'only update loss factor if there is a change
                mvarBaseAreaSqFt = Value
                UpdateLossFactor()

            End If
        End Set
    End Property

    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        'General function to provide the loss value to the pipe common routine for
        'changes in diameter
        'Input is the character identifying the diameter type (Input, Solver or Transient)
        'value defaults to the user input diameter
        Get
            ' Input diameter types give the user value and solver types the solver value. Any
            ' other type returns 0.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property

    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue = Value
            ' Setting the user value discards any solver override.
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    Public Property BaseAreaType() As Integer
        'defines whether the base area is inlet, outlet, or a user specified input (base area ratio)
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            mvarBaseAreaType = Value
            ' These setters have no effect on BaseAreaSqFt while LoadFlag is set.
            CalcBaseArea()

        End Set
    End Property

    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            mvarBaseAreaValue = Value
            CalcBaseArea()

        End Set
    End Property

    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarBaseAreaUnits = Value
            CalcBaseArea()

        End Set
    End Property

    Public Property FlowAreaType() As Integer
        Get
            FlowAreaType = mvarFlowAreaType
        End Get
        Set(ByVal Value As Integer)
            mvarFlowAreaType = Value
            ' Each of the flow-area setters recomputes the ft² area, and the loss if that area
            ' changed.
            UpdateOrificeFlowArea()

        End Set
    End Property

    Public Property FlowArea() As Single

        Get
            FlowArea = mvarFlowArea
        End Get
        Set(ByVal Value As Single)
            mvarFlowArea = Value
            UpdateOrificeFlowArea()
        End Set
    End Property

    Public Property FlowAreaUnits() As String
        Get
            FlowAreaUnits = mvarFlowAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarFlowAreaUnits = Value
            UpdateOrificeFlowArea()
        End Set
    End Property

#End Region

#Region "Transient Specific"

    ''' <summary>
    ''' Pushes a sizing value to the solver. GSCParameter 0 is flow area, 1 is loss value and 3 is
    ''' CdA. ValueToSet is used without unit conversion, so it must already be in feet or square
    ''' feet.
    ''' </summary>
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)
        'pass the value to the solver for the parameter being changed
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0 'flow area
                    ' A diameter is stored as an area: D²·π/4. For example, 0.5 ft gives about
                    ' 0.196 ft².
                    If mvarFlowAreaType = 0 Then
                        FlowAreaSolver = ValueToSet
                    Else
                        'value is a diameter
                        FlowAreaSolver = ValueToSet ^ 2 * PI / 4
                    End If
                Case 1 'loss value
                    ' Only the solver loss changes. The user value is kept for the reset in
                    ' TransferSolverValuesToUser.
                    mvarSolverLossValue = ValueToSet
                Case 3 'restricted area (CdA)
                    JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
            End Select
        End If
    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
        'define to avoid errors when called for each time step prior to solution
    End Sub

    ''' <summary>
    ''' Copies solver results back to user values. A normal call first saves the current user value;
    ''' ResetFlag restores it. Each parameter has one saved slot, so a second normal call before a
    ''' reset overwrites the first original.
    ''' </summary>
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        'override the default behavior, which is to check all parameters, instead
        'process only those for which the solverValueType is ALL or GSC
        'pass the change to the solverValueType to the GetSolverValueInUserUnits procedure
        If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then
            Select Case GSCParameter
                Case 0 'jctTransientFlowArea
                    If Not ResetFlag Then
                        ' Saved before the setter runs, because the FlowArea setter recomputes the
                        ' area and the loss.
                        mvarStoredFlowArea = FlowArea
                        FlowArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        'this is a reset to go back to the original values based on reaching a steady state value
                        'or milestone if transient
                        FlowArea = mvarStoredFlowArea
                    End If

                Case 1 'loss value
                    If Not ResetFlag Then
                        mvarStoredLossValueUser = LossValueUser
                        LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        'this is a reset to go back to the original values based on reaching a steady state value
                        'or milestone if transient
                        LossValueUser = mvarStoredLossValueUser
                    End If
                Case 3 'restricted area
                    If Not ResetFlag Then
                        'save the original value, then pass the solver value to the userr value
                        mvarStoredRestrictedArea = RestrictedArea
                        RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        'this is a reset to go back to the original values based on reaching a steady state value
                        'or milestone if transient
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
                ' Parameters 3 and 4 share the saved restricted-area slot. After the restore, for
                ' Cd loss types the flow area field is rewritten directly from the solver area,
                ' bypassing the FlowArea setter.
                Case 4
                    If Not ResetFlag Then
                        'save the original value, then pass the solver value to the userr value
                        mvarStoredRestrictedArea = RestrictedArea
                        RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                    Else
                        'this is a reset to go back to the original values based on reaching a steady state value
                        'or milestone if transient
                        RestrictedArea = mvarStoredRestrictedArea
                    End If
                    'this parameter applies also to pipes with inline oriface plates
                    If mvarLossType = 0 Or mvarLossType = 14 Then mvarFlowArea = FlowAreaSolver * Convert_From_Feet_Squared(mvarFlowAreaUnits)

            End Select
        End If


    End Sub

    ''' <summary>
    ''' Returns a solver value in the user's units. SolverValue receives the raw solver value and
    ''' ReturnUnits the units. The result is 0 for parameters or unit states with no branch.
    ''' </summary>
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
        ReturnUnits = ""
        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        'flow area
                        If mvarFlowAreaType = 0 Then
                            ' The solver area is kept in ft². When the user entered a diameter, it
                            ' is converted back: D = sqrt(4A/π). For example, 0.196 ft² gives 0.5
                            ' ft.
                            SolverValue = mvarFlowAreaSolver
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(mvarFlowAreaUnits)
                            ReturnUnits = mvarFlowAreaUnits
                        ElseIf mvarFlowAreaType = 1 Then
                            SolverValue = CommonNumbers.Sqrt(mvarFlowAreaSolver * 4 / PI)
                            GetSolverValueInUserUnits = SolverValue * Convert_From_Feet(mvarFlowAreaUnits)
                            ReturnUnits = mvarFlowAreaUnits

                        End If
                    Case 1
                        SolverValue = mvarSolverLossValue
                        GetSolverValueInUserUnits = mvarSolverLossValue
                        ReturnUnits = "None"

                    Case 3
                        'restricted area (cdA)
                        SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                        ' With no CdA units, no conversion is possible and 0 is returned.
                        If UnitsExist(RestrictedAreaUnits) Then GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                        ReturnUnits = RestrictedAreaUnits
                    Case 4
                        ' With the first pipe choked, the junction's solver CdA is reported.
                        ' Otherwise CdA is the solver area times the solver loss. For example, 0.1
                        ' ft² × Cd 0.6 = 0.06 ft².
                        If PipeObj(JctObj(ParentJctIndex).PipeIndex(1)).ChokeStatus > 0 Then
                            SolverValue = JctObj(ParentJctIndex).CdASolver(False)
                            If UnitsExist(RestrictedAreaUnits) Then GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                            ReturnUnits = RestrictedAreaUnits
                        Else
                            SolverValue = mvarFlowAreaSolver * LossValue(diaChangeEnum.diaSolverReduced)
                            If UnitsExist(RestrictedAreaUnits) Then GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
                            ReturnUnits = RestrictedAreaUnits
                        End If

                End Select
        End Select

    End Function

    ''' <summary>
    ''' Prepares solver values before a solve. Reference density goes to the parent junction in
    ''' lbm/ft³, with -1 meaning no correction.
    ''' </summary>
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)
        Dim ParentJct As JunctionCommon
        'Setup data for initial solve process (steady state or transient)
        'Initialize loss structures
        If ParentJctIndex > 0 Then
            ParentJct = JctObj(ParentJctIndex)

            'initialize base density based on options, then call the converstion function
            Select Case RefDensityType
                Case refdensityEnum.NoCorrection
                    ParentJct.CurveRefDensitySolver = -1
                ' Water at STP is taken as 62.375 lbm/ft³. A user density without units falls back
                ' to -1, meaning no correction.
                Case refdensityEnum.WaterAtSTP
                    'use standard density of water
                    ParentJct.CurveRefDensitySolver = 62.375
                Case refdensityEnum.UserSpecified
                    If UnitsExist(RefDensityUserUnits) Then
                        ParentJct.CurveRefDensitySolver = RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits)
                    Else
                        ParentJct.CurveRefDensitySolver = -1
                    End If
            End Select

            ParentJct = Nothing
        End If

        ' The area is refreshed from user input before it is copied, so the solver starts from the
        ' current flow dimension.
        UpdateOrificeFlowArea()
        FlowAreaSolver = OrificeFlowAreaSqFt
        ' Must come after the area is set. For orifice types 0 and 1, the solver loss comes from
        ' the area change, not from this value.
        SetSolverLossValue(LossValueUser)
    End Sub

    ''' <summary>
    ''' Only user-specified orifices take the loss value directly. The value is narrowed from Double
    ''' to Single.
    ''' </summary>
    Public Sub SetSolverLossValue(ByRef NewValue As Double)
        'Orifice can have a user specified loss coeff for the orifice plate or a more complex loss value
        'including the change with flow and plate opening
        'There are three potential values for the loss: user value (models a change), solver value
        'and a value from the start of a regime segment
        Select Case OrificeType
            Case 0, 1
                'do nothing for these types
            Case 2
                mvarSolverLossValue = NewValue
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Applies one parameter change from an external request. The result is chngerrNone on success;
    ''' otherwise the value is left unchanged and an error code is returned.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, _
      ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, _
      Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum


        If EXE_Mode Then On Error Resume Next
        'Calls that change junction or pipe parameter based on ChangeParamNum (all params are single for pipes)
        'NewSingleParam holds new value to use, ChangeCode holds how to use it. Generally, all parameters
        'are set to the current or user supplied value by NOT changing it. This sub handles that process
        'and can be easily adapted for handling other change codes for individual parameters

        '------------------------------------------------------------------------------------
        Dim NewValue As Single
        Dim OutValue As Integer
        Dim PortArea As Single
        Dim MaxAreaPipe As Single
        Dim MinAreaPipe As Single
        Dim PipeIndex As Integer
        '------------------------------------------------------------------------------------
        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone
        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeOptLevel 'Cost report level, new integer value
                'NOTE: Number codes for cost level are not consistant for pipes and junctions (pipes had a constraint added to the level legend)
                'Can not change if there is no cost info
                If OptimizeFlag <> -1 Then
                    ' An OptimizeFlag of -1 marks a junction with no cost data. Only levels 0, 2
                    ' and 3 are accepted.
                    OutValue = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, OutValue, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                        'set if the new value is valid
                        Select Case OutValue
                            Case 0, 2, 3

                                OptimizeFlag = OutValue
                            Case Else
                                'the value is not valid, so return an error
                                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    'Cost status does not exist
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmJctOrificeLossValue 'orifice loss value (cd, k), user units
                'Confirm that the orifice type is one to which this property applies
                If LossType = 0 OrElse LossType = 1 OrElse LossType = 14 Then
                    ' The loss value applies only to Cd (Exit), K factor and Cd (Inline).
                    NewValue = LossValueUser
                    ChangeSingleValue(ChangeCode, NewSingleParam, NewValue, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                        'Value must be > 0 unless == 0 and the orifice type is k factor
                        If NewValue > 0 Then
                            ' A value above 0 is always accepted. A value of 0 is accepted only
                            ' for K factor, meaning no loss.
                            LossValueUser = NewValue
                        ElseIf NewValue = 0 And LossType = 1 Then
                            LossValueUser = NewValue
                        Else
                            ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctOrificeBackPres
                'back pressure
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    ' Units are set before the exit-type check. A request with new units changes
                    ' the units even when the value is then rejected as a conflict.
                    If Not UnitsExist(BackPressureUnits) Then
                        BackPressureUnits = SolverUnits(6)
                    End If
                Else
                    BackPressureUnits = NewUnitsParam
                End If

                ' Back pressure applies only to exit orifices (ExitType -1).
                If ExitType = -1 Then
                    NewValue = BackPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, NewValue, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                        'accept value
                        BackPressure = NewValue
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                End If


            Case ChangeParamsEnum.prmJctOrificeBackTemp
                ' Back temperature needs heat transfer modelling as well as an exit orifice.
                If IsHeatTransferModeled() And ExitType = -1 Then
                    If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                        If Not UnitsExist(BackTemperatureUnits) Then
                            BackTemperatureUnits = SolverUnits(7)
                        End If
                    Else
                        BackTemperatureUnits = NewUnitsParam
                    End If
                    NewValue = BackTemperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, NewValue, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                        'accept value
                        BackTemperature = NewValue
                    End If
                Else
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctOrificeAreaOrDiameter 'FLow area or diameter, user units
                'Select case if diameter or area based on the Jct parameter
                If LossType = 0 OrElse LossType = 1 OrElse LossType = 14 Then
                    NewValue = FlowArea
                    ChangeSingleValue(ChangeCode, NewSingleParam, NewValue, ChangeJctSpecificParams)
                    If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                        'Value must be > 0
                        If NewValue > 0 Then
                            ' The proposed dimension is converted to ft² for the pipe check. For
                            ' example, a 2 in diameter gives (2/12)²·π/4 ≈ 0.0218 ft².
                            Select Case FlowAreaType
                                Case 0 'user value is an area

                                    PortArea = Convert_To_Feet_Squared(FlowAreaUnits) * NewValue
                                Case 1 'user value is diameter
                                    PortArea = (Convert_To_Feet(FlowAreaUnits) ^ 2 * NewValue ^ 2 * PI / 4)
                            End Select
                            'check pipes
                            MaxAreaPipe = 0
                            PipeIndex = JctObj(ParentJctIndex).PipeIndex(1)
                            If PipeIndex > 0 Then
                                MaxAreaPipe = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                            End If
                            MinAreaPipe = 0
                            PipeIndex = JctObj(ParentJctIndex).PipeIndex(2)
                            If PipeIndex > 0 Then
                                MinAreaPipe = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                            End If
                            ' The port must not be larger than either connected pipe's reduced
                            ' solver area. A missing pipe or one with zero area is not checked.
                            If (MaxAreaPipe > 0 And PortArea > MaxAreaPipe) Then
                                'both area must not be > connected pipe area
                                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            ElseIf MinAreaPipe > 0 And PortArea > MinAreaPipe Then
                                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            Else
                                FlowArea = NewValue
                            End If
                        Else
                            ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    'this parameter is not available for this orifice loss type
                    ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctOrificeCdA
                'restricted area CdA
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(RestrictedAreaUnits) Then
                        RestrictedAreaUnits = SolverUnits(1)
                    End If
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                NewValue = RestrictedArea
                ChangeSingleValue(ChangeCode, NewSingleParam, NewValue, ChangeJctSpecificParams)
                If ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone Then
                    ' CdA must be strictly positive.
                    If NewValue > 0 Then
                        RestrictedArea = NewValue
                    Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
            Case Else
                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select




    End Function

    ''' <summary>
    ''' For orifice types 0 and 1, the curve fields are not user data. Fields up to 17 +
    ''' NumCurveFitConsts are blanked, for example 22 with five constants.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        Dim nCommas As Integer
        RemoveNonCustomData = InString
        'remove all data up through column (17 + NumCurveFitConsts), saving blanks for all data up through that column
        If OrificeType < 2 Then
            nCommas = 17 + NumCurveFitConsts

            RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, nCommas, sepTypeEnum.SepTypeComma)
        End If

    End Function
#Region "Loss Multiplier Data"
    '   Loss Multiplier are used to adjust the loss obtained from a data table based on
    '  how the diameter changes during sizing.
    '   For each designated diameter, the multiplier that adjust, if any is the multiplier.
    '  A value of 1 is assumed for diameters with no specific multipler. The multiplier is
    '  applied only to the Cd(Exit) for the orifice, and not to the actual value of Cd.
    '   There are other methods to accomodate this type of change through the loss value itself,
    '  but they take longer to define so in most cases the loss multiplier is the preferred
    '  method.
    'Methods used to manage these multipliers project include:
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)
        'Clears ALL constant data for the device
        'NOTE: Passing TerminateObject = TRUE releases the object
        If TerminateObject Then
            ' After a release, the set must be recreated before these methods are used again.
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                'ensure that the object properties are properly set up
                .ClearAllXYData()
                ' Four Y groups: loss multiplier, actual loss, CdA multiplier, actual CdA. None of
                ' them has units.
                .ResetNumYGroups(4) 'will hold creator (value or actual) and loss multipler (or CdA multiplier)
                .XUnits = "None"
                .YUnits(1) = "None" 'the multipliers are always without units!
                .YUnits(2) = "None" 'the multipliers are always without units!
                .YUnits(3) = "None" 'the multipliers are always without units!
                .YUnits(4) = "None" 'the multipliers are always without units!
            End With
        End If

        ' The current multiplier returns to 1, meaning no change, until the next loss update.
        mvarLossMultiplierValue = 1.0

    End Sub

    Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, LossActual As Single, CdAMultiplier As Single, CdAActual As Single)
        'add a loss multiplier value to the LossMultiplier data set. The value changes should be
        'in order by diameter values in increasing order.
        If EXE_Mode Then On Error Resume Next

        Dim TempIndex0 As Integer
        Dim TempIndex2 As Integer
        'find the index for the diameter value and add the data set value
        With mvarLossMultipliers
            ' The first group creates the diameter row. The other three are attached at the
            ' returned index so all four values share one diameter.
            TempIndex0 = .AddXYData(Diam, Multiplier, 1, -2, False)
            TempIndex2 = .AddXYData(Diam, LossActual, 2, TempIndex0, False)
            TempIndex2 = .AddXYData(Diam, CdAMultiplier, 3, TempIndex0, False)
            TempIndex2 = .AddXYData(Diam, CdAActual, 4, TempIndex0, False)
        End With

    End Sub


    Public ReadOnly Property CdAMultiplier() As Single
        'return the CdA multiplier for the current diameter
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarCdAMultiplierValue > 0 Then
                    Return mvarCdAMultiplierValue
                Else
                    Return 1.0
                End If
            Else 'steady state solution
                Return 1.0
            End If

        End Get

    End Property
    ''' <summary>
    ''' Looks up the multiplier at a diameter given in feet. The diameter is first scaled to the
    ''' table's X units; for example, with a factor of 12, 0.25 ft becomes 3.
    ''' </summary>
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next
        'return the loss multiplier at the specified diameter


        Dim ReferenceX As Single
        Dim TempMultVal As Single

        ReferenceX = lossMultDiamUnitFactor * LocalDiamFt

        With mvarLossMultipliers
            TempMultVal = .GetInterpolatedValue(ReferenceX, 1, True, False, 0)
            ' Results below the special-output threshold are flag values. They are passed back as
            ' flag 3. Other negative values become 0, which callers replace with 1.
            If TempMultVal < GetSpecialOutputFlags(0, True) Then
                Return GetSpecialOutputFlags(3, False)

            ElseIf TempMultVal < 0 Then
                'can not be negative
                Return 0
            Else
                Return TempMultVal
            End If

        End With

    End Function

    Public Function GetCdAMultiplierFromDiameter(LocalDiamFt As Single) As Single
        If EXE_Mode Then On Error Resume Next
        'return the CdA multiplier at the specified diameter


        Dim ReferenceX As Single
        Dim TempMultVal As Single

        ReferenceX = lossMultDiamUnitFactor * LocalDiamFt

        With mvarLossMultipliers
            TempMultVal = .GetInterpolatedValue(ReferenceX, 3, True, False, 0)
            If TempMultVal < GetSpecialOutputFlags(0, True) Then
                Return GetSpecialOutputFlags(3, False)

            ElseIf TempMultVal < 0 Then
                'can not be negative
                Return 0
            Else
                Return TempMultVal
            End If

        End With

    End Function
    Public Sub SetLossMultDiamUnitFactor()
        'Conversion from diameter to loss multiplier units for unit conversion
        'Factor to apply to diameter to convert diam units to loss multiplier diam units
        With mvarLossMultipliers
            ' With no X units, the diameter is compared in feet.
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With

    End Sub
#End Region


    ''' <summary>
    ''' A paging protocol over the property status list. PrevLineNumber = -2 clears the list. Any
    ''' other negative value returns the count of matching entries in PrevLineNumber. A value of 0
    ''' or more returns the next matching entry after that index and sets PrevLineNumber to it, or 0
    ''' at the end. ReturnStatus 2 matches all entries.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        If EXE_Mode Then On Error Resume Next

        'Function returns total # of lines on the first call (with PrevLIneNumber = -2) and is followed by subsequent calls to get
        '  each entry. With PrevLineNumber equal to -2, PreiLineNumber returns total of the specified return status
        '  otherwise, increment PrevLineNumber to find next property. If not found, return with # of lines = 0
        'Input ReturnStatus (0 = non-defined props, 1 = defined props, 2 = all props ) is used to filter returns
        'For top call, build list of available properties

        Dim StartLine As Integer

        If PrevLineNumber = -2 Then
            'initializing call, reset array
            mvarNumPropDefs = 0
            ' Eleven slots (0 to 10) with entries from 1. JctConnectionsOK and JctPropertiesOK add
            ' at most eight entries without growing the arrays. CheckDataConsistency grows them
            ' for its extra lines.
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        Else
            If PrevLineNumber < 0 Then
                StartLine = 1
            Else
                StartLine = PrevLineNumber + 1

            End If
            If StartLine > mvarNumPropDefs Then
                'reached end of items (or property has no valid entries)
                PrevLineNumber = 0 'ends function
                DefinedString = "" 'with no code

            Else
                'return current property (can only be of required status or both, not one or the other)
                Dim TempCounter As Integer = 0
                Dim n As Integer
                For n = StartLine To mvarNumPropDefs
                    'match required property by comparing Retuns StatusId to specified requirements
                    If mvarPropDefStatus(n) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            'incrementing lines for type list
                            TempCounter = TempCounter + 1
                        Else
                            If DefinitionOnly Then
                                'return just the property string name
                                DefinedString = mvarPropDefString(n)
                            Else
                                If mvarPropDefStatus(n) = 0 Then DefinedString = mvarPropDefString(n) & " = Undefined" Else DefinedString = mvarPropDefString(n) & " = Defined"
                            End If
                            'Note: Setting PrevLineNumber to desired line # ends loop before count finished
                            PrevLineNumber = n
                            Exit For
                        End If

                    Else
                        'Showing properties of a specific status only, going thru entire
                        'array but not at specific requested status
                        'Loop ends here if reach top of array without finding another line of desired status
                        If n = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next n
                If PrevLineNumber < 0 Then
                    'loop counted but did not find any lines of required status or ended with matching lines
                    'return total counted
                    PrevLineNumber = TempCounter
                    DefinedString = ""
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reset JctType MD params to include only the selected params
    ''' </summary>
    ''' <param name="ClearTempOnly">Set to true when only the temp selections are being reset (cancelled), set to false when the 
    ''' current settings are being based on the temp data</param>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next

        ' Cancelling only drops the temporary copy. Otherwise the live list is rebuilt from it, so
        ' MakeTempJctTypeMDSettings must have run first.
        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            Dim i As Integer

            'reset all (used for default setting only)
            ClearAllJctTypeMDParams()
            With mvarMDStore
                For i = 1 To .NumElements
                    SetJctTypeMDParam(.Element(i), True)
                Next
            End With
        End If


    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        'make current settings the temp settings
        mvarMDStore = Nothing
        ' The temporary copy keeps the current order of the parameter codes.
        mvarMDStore = New DynamicArray
        With mvarMDStore
            For i = 1 To mvarNumMDParameters
                .AddElement(mvarMDParameters(i), -1)
            Next
        End With

    End Sub

    Public Sub TransferMDSettings()
        'used only on first instance of junction to copy the MD settings from the temporary preference variables
        'NOTE: These do NOT save until accepted

        'These are the settings that will be applied on the copy process or with defaults on creation
        'Once applied to a specific junction, these settings are NOT used
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Dim CurOrifice As Orifice
        ' Copies the MD selection from the shared orifice template.
        CurOrifice = AllJctTypeObj.JOrifice

        'reset all (used for default setting only)
        mvarNumMDParameters = CurOrifice.NumMDParams
        ReDim mvarMDParameters(mvarNumMDParameters)
        For i = 1 To mvarNumMDParameters
            mvarMDParameters(i) = CurOrifice.MDParam(i)
        Next


        CurOrifice = Nothing
    End Sub

    ''' <summary>
    ''' Adds one MD grid row's cells for a parameter code. Each case must append as many tab-led
    ''' cells as LoadJctTypeMDHeader adds columns for that code, empty cells included, or later
    ''' columns shift.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)
        If EXE_Mode Then On Error Resume Next

        Dim i As Integer
        Select Case ParamNum
            Case 106
                'Loss model: addes as two columns
                If OrificeType = 0 Then
                    ClipSB.Append(vbTab & "Sharp-Edged")
                ElseIf OrificeType = 1 Then
                    ClipSB.Append(vbTab & "Round-Edged")
                ElseIf OrificeType = 2 Then
                    ClipSB.Append(vbTab & "Custom")
                End If
            Case 108
                'flow area or diameter
                If UnitsExist(FlowAreaUnits) Then
                    If FlowAreaType = 0 Then
                        ClipSB.Append(vbTab & "Area")
                        ClipSB.Append(vbTab & ToSTR(FlowArea))
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(1, FlowAreaUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & "Diameter")
                        'diamter always in len dimension regardless of reference value
                        ClipSB.Append(vbTab & ToSTR(FlowArea))
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(10, FlowAreaUnits).Trim)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab)
                End If
            Case 107
                If R_D > 0 Then
                    ClipSB.Append(vbTab & ToSTR(R_D))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 109
                'restricted area
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 102
                'loss type
                If LossType = 0 Then
                    If mvarUserLossValue > 0 Then ClipSB.Append(vbTab & "Cd (Exit)") Else ClipSB.Append(vbTab)
                ElseIf LossType = 14 Then
                    If mvarUserLossValue > 0 Then ClipSB.Append(vbTab & "Cd (Inline)") Else ClipSB.Append(vbTab)
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf LossType = 2 Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf LossType = 3 Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                End If
            Case 103
                'constant loss value
                If LossType = 0 OrElse LossType = 14 Then
                    'only add the cd(exit) or cd(inline) values
                    If mvarUserLossValue > 0 Then ClipSB.Append(vbTab & ToSTR(mvarUserLossValue)) Else ClipSB.Append(vbTab)
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                ElseIf LossType = 2 Then
                    'variable K - using stored Kfactor formed from number of pipes and loss constants, entered via expression
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 3 Then
                    'resistance factor curve
                    ClipSB.Append(vbTab & "Variable")
                End If
            Case 104
                'additional data for LossType 2 and 3
                Select Case LossType
                    Case Is = 2, 3
                        If FlowType = 0 Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(4, FlowUnits).Trim)
                        ElseIf FlowType = 1 Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(5, FlowUnits).Trim)
                        ElseIf FlowType = 2 Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(3, FlowUnits).Trim)
                        ElseIf FlowType = 3 Then
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                        End If
                        If LossType = 2 Then
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf LossType = 3 Then
                            If PressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(0, PressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(6, PressureUnits).Trim)
                            End If
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                End Select

            Case 105
                'variable k coefficients, or cv or cd table
                Select Case LossType
                    Case Is = 2, 3
                        If CurveFitType = 1 Or CurveFitType = -2 Then
                            ' Always five constant cells, padded with 0 beyond the defined
                            ' constants.
                            For i = 0 To 4
                                If i < NumCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(mvarCurveFitConstant(i)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next i
                        ElseIf CurveFitType = 2 Then
                            For i = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End Select

            Case 118
                'reference density for resistance curve
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case refdensityEnum.UserSpecified
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString & vbTab & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select

            Case 110
                Select Case BaseAreaType
                    Case 2
                        ClipSB.Append(vbTab & ToSTR(BaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits).Trim)
                    Case 3
                        ClipSB.Append(vbTab & ToSTR(BaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits).Trim)
                    Case 0 'upstream pipe
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case 1 'downstream pipe
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case 4 'upstream pipe reduced
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case 5 'downstream pipe reduced
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)

                End Select

            Case 111
                If mvarOptimizeFlag = 5 Then ClipSB.Append(vbTab & "Sized") Else If mvarOptimizeFlag = 3 Then ClipSB.Append(vbTab & "Cost in Sizing") Else If mvarOptimizeFlag = 2 Then ClipSB.Append(vbTab & "Cost Report Only") Else ClipSB.Append(vbTab & "None")
            Case 112
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    'all component formats should be pre-loaded with nothing more than the correct number of field dividers (commas) required for each field
                    Dim ConstStr As String = ""
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then ConstStr = ConstStr & ", "
                        ConstStr = ConstStr & mvarConstraintName(i)

                    Next i  'i
                    ClipSB.Append(vbTab & ConstStr)

                End If
            Case 114
                ClipSB.Append(vbTab & JctCostDBDesc)
            Case 115
                If ExitType = -1 Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")

            Case 116
                If UnitsExist(BackPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(BackPressure))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(GetBackPressureUnitFamily(), BackPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 117
                If UnitsExist(BackTemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(BackTemperature))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(7, BackTemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 119
                If FillingDrainingVentable Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")

            Case 120
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingCdArea))
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")

                End If
            Case 121
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingExternalTemperature))
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Returns the display value for one MD parameter code. Code 105 can return a Tuple of text and
    ''' RawDataSet instead of a string, so callers must handle both. Codes without a branch return
    ''' Nothing.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Select Case ModelDataID
            Case 106
                'Loss model: addes as two columns
                If OrificeType = 0 Then
                    Return "Sharp-Edged"
                ElseIf OrificeType = 1 Then
                    Return "Round-Edged"
                ElseIf OrificeType = 2 Then
                    Return "Custom"
                End If
            Case 108
                'flow area or diameter
                If UnitsExist(FlowAreaUnits) Then
                    If mvarFlowAreaType = 0 Then
                        Return "Area - " & ToSTR(FlowArea) & " " & Units_Mod.GetCustomDisplayUnit(1, FlowAreaUnits).Trim
                    Else
                        Return "Diameter - " & ToSTR(FlowArea) & " " & Units_Mod.GetCustomDisplayUnit(10, FlowAreaUnits).Trim
                    End If
                Else
                    Return "Undefined"
                End If
            Case 107
                If R_D > 0 Then
                    Return ToSTR(R_D)
                ElseIf OrificeType = 1 Then
                    Return "Undefined"
                Else
                    Return "N/A"
                End If
            Case 109
                'restricted area
                If UnitsExist(RestrictedAreaUnits) Then
                    Return ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                Else
                    Return "N/A"
                End If
            Case 102
                'loss type
                If LossType = 0 Then
                    If mvarUserLossValue > 0 Then
                        Return "Cd (Exit)"
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = 14 Then
                    If mvarUserLossValue > 0 Then
                        Return "Cd (Inline)"
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = 1 Then
                    Return "K Factor"
                ElseIf LossType = 2 Then
                    Return "K Variable"
                ElseIf LossType = 3 Then
                    Return "Resistance Curve"

                End If
            Case 103
                'constant loss value
                If LossType = 0 OrElse LossType = 14 Then
                    If mvarUserLossValue > 0 Then
                        Return ToSTR(mvarUserLossValue)
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = 1 Then
                    Return ToSTR(mvarUserLossValue)
                ElseIf LossType = 2 Then
                    'variable K - using stored Kfactor formed from number of pipes and loss constants, entered via expression
                    Return "Variable"

                ElseIf LossType = 3 Then
                    'resistance factor curve
                    Return "Variable"
                End If
            Case 104
                'additional data for LossType 2 and 3
                Select Case LossType
                    Case Is = 2, 3
                        Dim StrVal As String = "Flow: "

                        If FlowType = 0 Then
                            StrVal &= "Vol. Flow Rate, " & Units_Mod.GetCustomDisplayUnit(4, FlowUnits).Trim
                        ElseIf FlowType = 1 Then
                            StrVal = StrVal & "Mass Flow Rate, " & Units_Mod.GetCustomDisplayUnit(5, FlowUnits).Trim
                        ElseIf FlowType = 2 Then
                            StrVal = StrVal & "Velocity, " & Units_Mod.GetCustomDisplayUnit(3, FlowUnits).Trim
                        ElseIf FlowType = 3 Then
                            StrVal = StrVal & "Reynolds No."
                        End If
                        StrVal = StrVal & vbCrLf & "Loss: "
                        If LossType = 2 Then
                            StrVal = StrVal & "K"
                        ElseIf LossType = 3 Then
                            If PressureType = 0 Then
                                StrVal = StrVal & "Head Loss, " & Units_Mod.GetCustomDisplayUnit(0, PressureUnits).Trim
                            Else
                                StrVal = StrVal & "Pressure Loss, " & Units_Mod.GetCustomDisplayUnit(6, PressureUnits).Trim
                            End If
                        End If
                        Return StrVal
                    Case Else
                        Return "N/A"
                End Select

            Case 105
                'variable k coefficients, or cv or cd table
                Select Case LossType
                    Case Is = 2, 3
                        If CurveFitType = 1 Or CurveFitType = -2 Then
                            Dim StrVal As String = ""
                            Dim i As Integer
                            For i = 0 To 4
                                If i < NumCurveFitConsts Then
                                    If i <> 0 Then StrVal &= ", "
                                    StrVal &= ToSTR(mvarCurveFitConstant(i))
                                Else
                                    If i <> 0 Then StrVal &= ", "
                                    StrVal &= "0"
                                End If
                            Next i
                            Dim rds As RawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                            If rds Is Nothing Then
                                Return StrVal
                            Else
                                ' The header names and curve type are set on the data set held by
                                ' RawDataManager before it is returned.
                                rds.HeaderColumnNames.Clear()
                                rds.HeaderColumnNames.Add("")
                                rds.HeaderColumnNames.Add("Flow")
                                rds.HeaderColumnNames.Add("Head/Pressure")
                                rds.CurveType = CType(CurveFitType, curvefittypeEnums)
                                Return Tuple.Create(StrVal, rds)
                            End If
                        ElseIf CurveFitType = 2 Then
                            Dim rds As RawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                            If rds Is Nothing Then
                                Return "Undefined"
                            Else
                                rds.HeaderColumnNames.Clear()
                                rds.HeaderColumnNames.Add("")
                                rds.HeaderColumnNames.Add("Flow")
                                rds.HeaderColumnNames.Add("Head/Pressure")
                                rds.CurveType = CType(CurveFitType, curvefittypeEnums)
                                Return Tuple.Create("XY-Data", rds)
                            End If
                        End If
                    Case Else
                        Return "N/A"
                End Select

            Case 118
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case refdensityEnum.UserSpecified
                        Return RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits)
                    Case Else

                End Select
            Case 110
                Select Case mvarBaseAreaType
                    Case 2
                        Return ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits).Trim
                    Case 3
                        Return ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits).Trim
                    Case 0 'upstream pipe
                        Return "Upstream Pipe"
                    Case 1 'downstream pipe
                        Return "Downstream Pipe"
                    Case Else
                End Select
            Case 111
                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If
            Case 112
                If mvarNumConstraints = 0 Then
                    Return "None"
                Else
                    'all component formats should be pre-loaded with nothing more than the correct number of field dividers (commas) required for each field
                    Dim ConstStr As String = ""
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then ConstStr = ConstStr & ", "
                        ConstStr = ConstStr & mvarConstraintName(i)

                    Next i  'i
                    Return ConstStr

                End If
            Case 115
                If ExitType = -1 Then
                    Return "Yes"
                Else
                    Return "No"
                End If

            Case 116
                If UnitsExist(BackPressureUnits) Then
                    Return ToSTR(BackPressure) & " " & Units_Mod.GetCustomDisplayUnit(GetBackPressureUnitFamily(), BackPressureUnits).Trim
                Else
                    Return "N/A"
                End If
            Case 117
                If UnitsExist(BackTemperatureUnits) Then
                    Return ToSTR(BackTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, BackTemperatureUnits).Trim
                Else
                    Return "N/A"
                End If
            Case 119
                If FillingDrainingVentable Then Return "Yes" Else Return "No"

            Case 120
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        Return ToSTR(FillingDrainingCdArea) & " " & Units_Mod.GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If
            Case 121
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        Return ToSTR(FillingDrainingExternalTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If
        End Select

    End Function

    ''' <summary>
    ''' Adds the header columns for one parameter code. GridCol is advanced by one per column and
    ''' passed back to the caller.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        If EXE_Mode Then On Error Resume Next

        With LocalGrid
            Select Case ParamNum
                Case 106

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Orifice" & vbNewLine & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 108
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flow Area" & vbNewLine & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dimension"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dimension" & vbNewLine & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "R/D"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                Case 109
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbNewLine & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 102
                    'loss type
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Model"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 103
                    'constant loss value
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Value"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

                Case 118
                    'reference density for resistance curve
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbNewLine & "Density"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Reference" & vbNewLine & "Density Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Independent" & vbNewLine & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbNewLine & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dependent" & vbNewLine & "Variable"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Dep. Variable" & vbNewLine & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

                Case 105
                    'variable k coefficients, or cv or cd table
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant a"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant b"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant c"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant d"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbNewLine & "Constant e"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)

                Case 110
                    'base area/area ratio
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbNewLine & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 111
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbNewLine & "Level"
                    CommonControls.SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)

                Case 112
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & vbNewLine & "Requirements"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 114
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbNewLine & "Library"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 115
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbNewLine & "Orifice"
                    CommonControls.SetGridColAlignment(LocalGrid, 5, GridCol, 1, 3)

                Case 116
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbNewLine & "Pressure"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbNewLine & "Pressure Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 117
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbNewLine & "Temperature"
                    CommonControls.SetGridColAlignment(LocalGrid, 8, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Exit" & vbNewLine & "Temperature Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 119
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas Vent Enabled"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case 120
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "Gas CdA Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                Case 121
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbNewLine & "External Gas Temperature"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Fill/Drain External" & vbNewLine & "Gas Temperature Units"
                    CommonControls.SetGridColAlignment(LocalGrid, 2, GridCol, 1, 3)

                Case Else
            End Select
        End With

    End Sub
    ''' <summary>
    ''' Adds a code to the end of the 1-based list or removes it and shifts later codes up. Adding
    ''' an existing code or removing an absent one does nothing.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        Dim ParamIndex As Integer
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next


        'get parameter index in array - position in the grid
        ParamIndex = MDParamIndex(Param)

        If Selected And ParamIndex = 0 Then
            'need to add parameter to end of list
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(0 To mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And ParamIndex > 0 Then
            'need to remove parameter and move up all at higher index
            For i = ParamIndex + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)

            Next i  'ParamIndex

            'reduce number of parameters
            mvarNumMDParameters = mvarNumMDParameters - 1

            'redimension the arrays
            ReDim Preserve mvarMDParameters(0 To mvarNumMDParameters)

        End If
        'nothing done if already selected and should be, if already deselected and should be
    End Sub
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next


        MDParamIndex = 0
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                Exit For
            End If
        Next i  'ParamNum

    End Function

    ''' <summary>
    ''' Adds the orifice MD codes. Dictionary.Add throws on a duplicate key, so the dictionary must
    ''' not already hold these codes. Reference density is offered only below complexity level 100,
    ''' and sizing codes only when automated sizing is used.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        'orifice not yet converted to Dictionary based list
        If EXE_Mode Then On Error Resume Next
        With LocalDictionary
            .Add(106, "Orifice Type")
            .Add(108, "Flow Area")
            .Add(107, "R/D")
            .Add(109, "CdA")
            .Add(102, "Loss Model")
            .Add(103, "Loss Value")
            If ComplexityLevel < 100 Then .Add(118, "Reference Density")
            .Add(110, "Base Area")
            .Add(104, "Curve Fit Parameters")
            .Add(105, "Polynomial Constants")
            If IsAutomatedSizingUsedAny() Then
                .Add(111, "Sizing Level")
                .Add(112, "Design Requirement List")
                .Add(114, "Cost Library")
            End If
            .Add(115, "Exit Orifice")
            .Add(116, "Exit Pressure")
            .Add(117, "Exit Temperature")

        End With

    End Sub

    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean

        'returns index into the MDParams array
        Return MDParamIndex(iMDParam) > 0


    End Function

    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)
        With LocalList
            For i = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(.RENVEVIAList.Item(i).Value))
            Next
        End With

    End Sub

    Public Function GetCustomHeader() As String
        Return "[Orifice List]"
    End Function

    ''' <summary>
    ''' Reads fields in exactly the order BuildJctTypeData writes them. Any field added to one must
    ''' be added at the same place in the other, or every later field shifts.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, _
                                    ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, _
                                    Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        If EXE_Mode Then On Error Resume Next
        'purpose of ConvertedFromVer is to pass the original data version number when getting an arrow collection
        'that is in an older version (any pre-NHA version) and converting it to a newer version
        Dim i As Integer
        Dim TempNum2 As Integer
        Dim TempSInt As Integer
        Dim TmpStg As String
        Dim OrifDef As Boolean
        Dim TempReal As Single
        Dim SaveLoadFlag As Boolean = LoadFlag
        LoadFlag = True
        OrifDef = False
        'read general section first
        GetIntegerData(DataString, IPos, SepType, OrificeType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, TempSInt, ErrFlag)
        ' Assigned through the property, so a loss type of 2 or more resets OrificeType to 2 and
        ' overrides the orifice type just read.
        LossType = TempSInt
        GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' A pressure type of 0 marks curve data that was never customised. It is reset further
        ' down.
        If PressureType = 0 Then OrifDef = True
        GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' The constants array is not resized here. It must already hold NumCurveFitConsts entries
        ' (InitializeJctType allocates 5).
        For TempNum2 = 0 To NumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(TempNum2), ErrFlag)
        Next TempNum2

        GetSingleData(DataString, IPos, SepType, TempReal, ErrFlag)
        RestrictedArea = TempReal
        GetStringData(DataString, IPos, SepType, TmpStg, ErrFlag, True)
        RestrictedAreaUnits = TmpStg
        GetIntegerData(DataString, IPos, SepType, TempSInt, ErrFlag)
        FlowAreaType = TempSInt
        GetSingleData(DataString, IPos, SepType, TempReal, ErrFlag)
        FlowArea = TempReal
        GetStringData(DataString, IPos, SepType, TmpStg, ErrFlag, True)
        FlowAreaUnits = TmpStg
        GetSingleData(DataString, IPos, SepType, R_D, ErrFlag)
        GetSingleData(DataString, IPos, SepType, mvarUserLossValue, ErrFlag)
        ' Version 2 data kept the constant loss value in the first curve constant. It is moved to
        ' the user loss value and the constant is cleared.
        If ConvertFromVer = 2 And (LossType = 0 Or LossType = 1 Or LossType = 14) Then
            'NOTE: this will never convert unaccetable data because that would ALWAYS be without units, and cause
            '  the above branch to be true so that caution is not needed in this conversion
            mvarUserLossValue = mvarCurveFitConstant(0)
            mvarCurveFitConstant(0) = 0
        End If
        GetIntegerData(DataString, IPos, SepType, TempSInt, ErrFlag)
        BaseAreaType = TempSInt
        GetSingleData(DataString, IPos, SepType, TempReal, ErrFlag)
        BaseAreaValue = TempReal
        GetStringData(DataString, IPos, SepType, TmpStg, ErrFlag, True)
        BaseAreaUnits = TmpStg
        ' The multiplier set is cleared first so that parsed points are not added to old ones. The
        ' unit factor is then recomputed for the parsed X units.
        ClearAllLossMultipliers(False)
        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        SetLossMultDiamUnitFactor()
        ' Cost level, constraints and cost library are present only in full data, not in
        ' custom-data-only strings.
        If Not CustomJctDataOnly Then
            'not reading custom data versions only
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, TempNum2, ErrFlag)
            For i = 1 To TempNum2
                GetStringData(DataString, IPos, SepType, TmpStg, ErrFlag, True)
                ' Names are written with RemoveFluidComma and decoded with AddFluidComma here, so
                ' commas inside names do not split fields.
                AddConstraint(AddFluidComma(TmpStg, True))

            Next i
            'save the cost data base name from the file data
            GetStringData(DataString, IPos, SepType, TmpStg, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(TmpStg, True)
        End If
        '-------------------------------------------------
        If DataStringVersion >= 1 Then
            'one variable added for version 1
            GetIntegerData(DataString, IPos, SepType, mvarExitType, ErrFlag)

            ' Present only from data version 1, like the exit type read just above.
            GetIntegerData(DataString, IPos, SepType, BackPressureType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, BackPressure, ErrFlag)
            GetStringData(DataString, IPos, SepType, BackPressureUnits, ErrFlag, True)
            ' A stored back pressure type of 0 is replaced by type 1 with value 0 and no units.
            ' This leaves the exit pressure undefined until it is entered again.
            If BackPressureType = 0 Then
                BackPressureType = 1
                BackPressure = 0
                BackPressureUnits = "None"
            End If
            GetSingleData(DataString, IPos, SepType, BackTemperature, ErrFlag)
            GetStringData(DataString, IPos, SepType, BackTemperatureUnits, ErrFlag, True)

        End If
        'next group always present
        GetIntegerData(DataString, IPos, SepType, TempSInt, ErrFlag)
        ' Reference density fields are read only if no read error has occurred so far.
        If ErrFlag = 0 Then
            RefDensityType = CType(TempSInt, refdensityEnum)
            GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        '------------------------------------------------
        'If loaded data is not customized, reset the curve data
        If OrifDef Then
            ' Uncustomised curve data is reset to type 1 pressure and type 1 flow with no units
            ' and zero constants.
            PressureType = 1 ' psi
            PressureUnits = "None"
            FlowType = 1 'gpm
            FlowUnits = "None"
            For TempNum2 = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(TempNum2) = 0
            Next TempNum2
        End If

        '-------------------------------
        'If the loaded data has a loss type of 2, then return the loss type to K Factor
        If LossType = 2 Then
            ' Loss type 2 is loaded as a K factor of 0, and the junction is marked undefined so a
            ' value must be entered.
            LossType = 1
            LossValueUser = 0
            If ParentJctIndex > 0 Then
                JctObj(ParentJctIndex).Defined = False
            End If

        End If
        '----------------------------
        'filling/draining data
        If DataStringVersion >= 9 Then

            ' Filling/draining fields exist only from data version 9.
            GetBooleanData(DataString, IPos, SepType, FillingDrainingVentable, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FillingDrainingCdArea, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingCdAreaUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, FillingDrainingExternalTemperature, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingExternalTemperatureUnits, ErrFlag, True)
        End If


        ' Base area is converted once, after all fields are read.
        LoadFlag = False
        CalcBaseArea() 'convert to sq. ft. immed.
        LoadFlag = SaveLoadFlag

    End Sub

    ''' <summary>
    ''' The ft² value is refreshed only when units exist; otherwise the previous value stays. For
    ''' example, 2 in² gives 2/144 ≈ 0.0139 ft².
    ''' </summary>
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then
                RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Appends a trimmed name. Empty or Nothing names are ignored. There is no duplicate check.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        If EXE_Mode Then On Error Resume Next

        'IMPORTANT: Caller must first check that the property does not already exist!
        If String.IsNullOrEmpty(Name) Then Exit Sub
        'now add the constraint
        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim

    End Sub

    ''' <summary>
    ''' The list is 1-based, so slot 0 is never used.
    ''' </summary>
    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ReDim mvarConstraintName(1)
    End Sub

    ''' <summary>
    ''' Resets every field to the defaults for a new orifice. A sharp-edged orifice with a K factor
    ''' and no flow dimension starts undefined.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        'used when creating a new junction to initialize all values
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next


        ' Cleared so the base-area setters called later run normally.
        LoadFlag = False
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1
        ExitType = 0
        OrificeType = 0
        LossType = 1
        PressureType = ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ParameterData.FlowType
        FlowUnits = "None"
        MaxGraphX = -1
        CurveFitType = 1
        NumCurveFitConsts = 5
        ' Five constants are allocated. Copy and parse loops rely on this size.
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        For i = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(i) = 0
        Next i
        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        ' Backing fields are set directly so that no area or loss update runs before the data is
        ' complete.
        mvarFlowAreaType = 0
        mvarFlowArea = 0
        mvarFlowAreaUnits = "None"
        ' An r/D of -1 means undefined. Grids show r/D only when it is positive.
        R_D = -1
        LossValueUser = 0
        mvarBaseAreaType = 0
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0
        mvarLossMultipliers = New RawDataSet
        With mvarLossMultipliers
            'ensure that the object properties are properly set up
            .ResetNumYGroups(4) 'will hold creator (value or actual) and loss multipler (or CdA multiplier)
            .XUnits = "None"
            .YUnits(1) = "None" 'the multipliers are always without units!
            .YUnits(2) = "None" 'the multipliers are always without units!
            .YUnits(3) = "None" 'the multipliers are always without units!
            .YUnits(4) = "None" 'the multipliers are always without units!
        End With
        mvarLossMultiplierValue = 1.0

        mvarOptimizeFlag = 0
        ClearConstraints()
        JctCostDBDesc = "NA"
        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"
        ExitType = 0
        BackPressureType = ParameterData.PressureType
        BackPressure = 0
        BackPressureUnits = "None"
        BackTemperature = 0
        BackTemperatureUnits = "None"

        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasCostData = True
        JctHasConstraints = True
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctHasEvents = False
        JctDirectionalType = True
        JctSupportsReferencePressure = False
        NumTransientOutput = 0
        NumTransientDataTypes = 0
        ' Assigned through the property, so the parent junction is updated as well when one is
        ' attached.
        TransientSpecialCondition = -1
        FillingDrainingVentable = False
        FillingDrainingCdArea = 0
        FillingDrainingCdAreaUnits = "None"
        FillingDrainingExternalTemperature = 0
        FillingDrainingExternalTemperatureUnits = "None"

    End Sub

    Public Sub TransientUpdate()

    End Sub

    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        'IMPORTANT: Caller must first check that the property does not already exist!
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If

    End Sub

    ''' <summary>
    ''' Builds the save string in the field order ParseJctTypeData reads.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        'builds the string to be written to the output file
        'This version supports multiple constraints and cost data
        Dim NewStr As New StringBuilder
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next


        ' Every field is written with a leading comma, so the result starts with a separator.
        NewStr.Append("")
        NewStr.Append("," & CDecimalWrite(ToSTR(OrificeType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(LossType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(PressureType)))
        NewStr.Append("," & PressureUnits.Trim)
        NewStr.Append("," & CDecimalWrite(ToSTR(FlowType)))
        NewStr.Append("," & FlowUnits.Trim)
        NewStr.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        NewStr.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        For i = 0 To NumCurveFitConsts - 1
            NewStr.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(i))))
        Next i
        NewStr.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        NewStr.Append("," & RestrictedAreaUnits.Trim)
        NewStr.Append("," & CDecimalWrite(ToSTR(mvarFlowAreaType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(mvarFlowArea)))
        NewStr.Append("," & mvarFlowAreaUnits.Trim)
        NewStr.Append("," & CDecimalWrite(ToSTR(R_D)))
        NewStr.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
        NewStr.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        NewStr.Append("," & mvarBaseAreaUnits.Trim)
        'loss multiplier raw data
        'saved differently from raw data, with possible line break
        NewStr.Append("," & mvarLossMultipliers.BuildDataSetData(True))

        ' The cost block is left out for custom-data-only strings, matching the CustomJctDataOnly
        ' branch in ParseJctTypeData.
        If Not CustomJctDataOnly Then
            NewStr.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            NewStr.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            For i = 1 To mvarNumConstraints
                NewStr.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
            Next i
            NewStr.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        '-----------------------------------------------------
        NewStr.Append("," & CDecimalWrite(ToSTR(ExitType)))

        ' Exit, reference density and fill/drain fields are always written. The reader takes them
        ' according to the data version.
        NewStr.Append("," & CDecimalWrite(ToSTR(BackPressureType)))
        NewStr.Append("," & CDecimalWrite(ToSTR(BackPressure)))
        NewStr.Append("," & BackPressureUnits.Trim)

        NewStr.Append("," & CDecimalWrite(ToSTR(BackTemperature)))
        NewStr.Append("," & BackTemperatureUnits.Trim)

        NewStr.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
        NewStr.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        NewStr.Append("," & RefDensityUserUnits.Trim)

        NewStr.Append("," & CBooleanWrite(ToSTR(FillingDrainingVentable)))
        NewStr.Append("," & CDecimalWrite(ToSTR(FillingDrainingCdArea)))
        NewStr.Append("," & FillingDrainingCdAreaUnits.Trim)
        NewStr.Append("," & CDecimalWrite(ToSTR(FillingDrainingExternalTemperature)))
        NewStr.Append("," & FillingDrainingExternalTemperatureUnits.Trim)

        BuildJctTypeData = NewStr.ToString

    End Function

    ''' <summary>
    ''' Only variable K and resistance curves use raw data. For other loss types the reference is
    ''' dropped and the key reset to "None". An empty key does nothing.
    ''' </summary>
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        '
        'Determines what to do given current status of each raw data file type:
        ' Removes the reference as required
        Dim RefAdded As Integer
        If EXE_Mode Then On Error Resume Next


        'If the file is to be added, add the reference
        If Not EmptyString(RawDataKey) Then
            If LossType = 2 Or LossType = 3 Then
                RefAdded = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
                If RefAdded = 0 Then
                    'The file is not loaded or was not added.
                    RawDataKey = "None"
                End If
            Else
                'Not required adding it
                RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                RawDataKey = "None" 'Reset the data value.

            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the pop-up or label lines. The array is filled from index 1 and NumJctTypePopUpLines
    ''' holds the count. TypeFlag 2 also lists undefined items as "Unspecified"; TypeFlag 1 lists
    ''' only defined ones.
    ''' </summary>
    Public Function FillJctTypePopUp(TypeFlag As Integer, ByRef Parent As JunctionCommon)
        'NOTE: TypeFlag is 2 for pop-up information box or simulation label,
        '                  1 for label under the symbol on the map only
        If EXE_Mode Then On Error Resume Next

        Dim SepChar As String
        Dim i As Integer
        Dim JctLabel As String
        ' Room for 27 lines (index 0 unused).
        Dim OrificeArray(27) As String
        Dim OrificeCodeArray(27) As Integer
        Dim OrificeLines As Integer
        ' Same separator rule as the edit grid.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepChar = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepChar = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        JctLabel = "Unspecified"
        '-----------------------------------------------------------------------------------------

        OrificeLines = 0
        OrificeLines = OrificeLines + 1
        OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOrificeType
        Select Case OrificeType
            Case 0
                OrificeArray(OrificeLines) = "Orifice Type: Sharp-Edged"
            Case 1
                OrificeArray(OrificeLines) = "Orifice Type: Round-Edged"
                'r/d
                If R_D > 0 Then
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistR_D
                    OrificeArray(OrificeLines) = "r/D= " & ToSTR(R_D)
                End If
            Case 2
                OrificeArray(OrificeLines) = "Orifice Type: User Specified"

        End Select

        Select Case LossType
            Case 0
                If mvarUserLossValue >= 0 Then
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossType
                    OrificeArray(OrificeLines) = "Cd (Exit)= " & ToSTR(mvarUserLossValue)
                End If
            Case 14 'inline Cd
                If mvarUserLossValue >= 0 Then
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossType
                    OrificeArray(OrificeLines) = "Cd (Inline)= " & ToSTR(mvarUserLossValue)
                End If
            Case 1
                'user input k factor or derived k factor if LossType is variable
                If mvarUserLossValue >= 0 Then
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossType
                    OrificeArray(OrificeLines) = "K= " & ToSTR(mvarUserLossValue)
                End If
            Case 2, 3
                'additional data for LossType 2 and 3
                OrificeLines = OrificeLines + 1
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossType
                OrificeArray(OrificeLines) = PopupCommonString(LossType, PressureType, FlowType, _
                        Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily, PressureUnits), _
                        Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily, FlowUnits))

                OrificeLines = OrificeLines + 1
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossConstants
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        OrificeArray(OrificeLines) = "Constants= " & JctLabel
                    Else
                        OrificeArray(OrificeLines) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For i = 1 To NumCurveFitConsts - 1
                            OrificeArray(OrificeLines) = OrificeArray(OrificeLines) & SepChar & ToSTR(CurveFitConstant(i))
                        Next i
                    End If
                ElseIf CurveFitType = 2 Then
                    OrificeArray(OrificeLines) = "Loss Data: X-Y Interpolated"
                End If
                ' A reference density line is shown only for mass flow or pressure loss, where
                ' density correction can apply.
                If FlowType = 1 Or PressureType = 1 Then 'for mass flow or pressure values, density correction may or may not apply
                    Select Case RefDensityType 'hide if not applicable to save space
                        Case refdensityEnum.NoCorrection
                            ' "No Correction" is shown for any non-zero TypeFlag, so labels
                            ' include it too.
                            If TypeFlag <> 0 Then 'label
                                OrificeLines = OrificeLines + 1
                                OrificeArray(OrificeLines) = "Reference Density= No Correction"

                            End If
                        Case refdensityEnum.WaterAtSTP
                            OrificeLines = OrificeLines + 1
                            OrificeArray(OrificeLines) = "Reference Density= Water @STP"
                        Case refdensityEnum.UserSpecified
                            OrificeLines = OrificeLines + 1
                            OrificeArray(OrificeLines) = "Reference Density= " & RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits)
                    End Select
                End If
        End Select

        If TypeFlag = 2 Then
            If mvarLossMultipliers.NumDataPoints > 0 Then
                OrificeLines = OrificeLines + 1
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistLossMultipliers
                OrificeArray(OrificeLines) = "Losses Change with Diameter"

            End If
        End If

        If UnitsExist(FlowAreaUnits) Then
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistFlowArea
            OrificeArray(OrificeLines) = "Flow Dimension: " & ToSTR(FlowArea) & " " & Units_Mod.GetCustomDisplayUnit(GetFlowAreaUnitFamily, FlowAreaUnits)
        ElseIf TypeFlag = 2 Then
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistFlowArea
            OrificeArray(OrificeLines) = "Flow Dimension: " & JctLabel
        End If

        If UnitsExist(RestrictedAreaUnits) Then
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistCdA
            OrificeArray(OrificeLines) = "CdA= " & ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
        ElseIf TypeFlag = 2 Then
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistCdA
            OrificeArray(OrificeLines) = "CdA= " & JctLabel
        End If
        'end restricted area


        If ExitType = -1 Or TypeFlag = 2 Then
            ' Exit values appear on labels only for exit orifices. The full pop-up always shows
            ' them.
            If UnitsExist(BackPressureUnits) Then
                OrificeLines = OrificeLines + 1
                OrificeArray(OrificeLines) = "Exit Pressure= " & ToSTR(BackPressure) & " " & Units_Mod.GetCustomDisplayUnit(GetBackPressureUnitFamily(), BackPressureUnits).Trim
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistExitPressure
            ElseIf TypeFlag = 2 Then
                OrificeLines = OrificeLines + 1
                OrificeArray(OrificeLines) = "Exit Pressure= " & JctLabel
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistExitPressure
            End If

            If UnitsExist(BackTemperatureUnits) Then
                OrificeLines = OrificeLines + 1
                OrificeArray(OrificeLines) = "Exit Temperature= " & ToSTR(BackTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, BackTemperatureUnits).Trim
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistExitTemperature
            ElseIf TypeFlag = 2 Then
                OrificeLines = OrificeLines + 1
                OrificeArray(OrificeLines) = "Exit Temperature= " & JctLabel
                OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistExitTemperature
            End If

        End If

        ' Pipe-based base areas are shown only in the full pop-up.
        If mvarBaseAreaType = 2 Or mvarBaseAreaType = 3 Or TypeFlag = 2 Then
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistBaseArea
            Select Case BaseAreaType
                Case 2
                    OrificeArray(OrificeLines) = "Base Area= " & ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits)
                Case 3
                    OrificeArray(OrificeLines) = "Base Diameter= " & ToSTR(BaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits)

                Case 0 'upstream pipe
                    If TypeFlag = 2 Then OrificeArray(OrificeLines) = "Base Area= Upstream Pipe Area"

                Case 1 'downstream pipe
                    If TypeFlag = 2 Then OrificeArray(OrificeLines) = "Base Area= Downstream Pipe Area"
                Case 4 'upstream pipe reduced
                    OrificeArray(OrificeLines) = "Base Area= Upstream Pipe Area Reduced"
                Case 5 'downstream pipe reduced
                    OrificeArray(OrificeLines) = "Base Area= Downstream Pipe Area Reduced"
            End Select
        End If

        'cost options
        If IsAutomatedSizingUsedAny() Then
            'cost report
            Select Case mvarOptimizeFlag
                Case Is = 3, 2, 5
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOptFlag
                    If mvarOptimizeFlag = 5 Then
                        OrificeArray(OrificeLines) = "Sizing Level= Sized"
                    ElseIf mvarOptimizeFlag = 3 Then
                        OrificeArray(OrificeLines) = "Sizing Level= Cost Used in Sizing"
                    Else
                        'report only
                        OrificeArray(OrificeLines) = "Sizing Level= Cost Report Only"
                    End If
                Case Else
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOptFlag
                    OrificeArray(OrificeLines) = "Sizing Level= None"
            End Select
            OrificeLines = OrificeLines + 1
            OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOptConstraint
            OrificeArray(OrificeLines) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            If NumConstraints = 1 Then OrificeArray(OrificeLines) = OrificeArray(OrificeLines) & " (" & mvarConstraintName(1) & ")"

        ElseIf ShowFullCostInfo() Then
            'just show the cost
            Select Case mvarOptimizeFlag
                Case Is = 2
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOptFlag
                    OrificeArray(OrificeLines) = "Cost Report= Included"
                Case Else
                    OrificeLines = OrificeLines + 1
                    OrificeCodeArray(OrificeLines) = jctorificelistItems.jctorificelistOptFlag
                    OrificeArray(OrificeLines) = "Cost Report= Not Included"
            End Select
        End If

        NumJctTypePopUpLines = OrificeLines
        FillJctTypePopUp = OrificeArray

    End Function

    ''' <summary>
    ''' Copies data from another orifice junction (type 12). CopyLevel 6 copies only curve and
    ''' reference density data and returns without recomputing areas.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
        'CopyLevel is used so that fluid replacement can copy data only back to change fluid, used in versions later than 2.08
        Dim i As Integer
        Dim OtherOrifice As Orifice
        If EXE_Mode Then On Error Resume Next

        Dim SaveLoadFlag As Boolean = LoadFlag
        LoadFlag = True
        'Orifice junction
        If OtherJct.JctType = JunctionTypeEnum.ORIFICE Then
            OtherOrifice = OtherJct.JOrifice
            If CopyLevel = 6 Then
                PressureType = OtherOrifice.PressureType 'if loss type = 2 or 3
                PressureUnits = OtherOrifice.PressureUnits
                FlowType = OtherOrifice.FlowType
                FlowUnits = OtherOrifice.FlowUnits
                MaxGraphX = OtherOrifice.MaxGraphX
                CurveFitType = OtherOrifice.CurveFitType 'for loss type = 2, 3
                NumCurveFitConsts = OtherOrifice.NumCurveFitConsts
                For i = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(i) = OtherOrifice.CurveFitConstant(i)
                Next i  'i
                RefDensityType = OtherOrifice.RefDensityType
                RefDensityUserValue = OtherOrifice.RefDensityUserValue
                RefDensityUserUnits = OtherOrifice.RefDensityUserUnits
                ' The early return restores LoadFlag here because the common tail is skipped.
                LoadFlag = SaveLoadFlag
                Exit Sub

            Else
                OrificeType = OtherOrifice.OrificeType

                ' Set after OrificeType because loss types of 2 and above override it. Reversing
                ' the order would lose the copied orifice type.
                LossType = OtherOrifice.LossType
                PressureType = OtherOrifice.PressureType 'if loss type = 2 or 3
                PressureUnits = OtherOrifice.PressureUnits
                FlowType = OtherOrifice.FlowType
                FlowUnits = OtherOrifice.FlowUnits
                MaxGraphX = OtherOrifice.MaxGraphX
                CurveFitType = OtherOrifice.CurveFitType 'for loss type = 2, 3
                NumCurveFitConsts = OtherOrifice.NumCurveFitConsts
                For i = 0 To NumCurveFitConsts - 1
                    mvarCurveFitConstant(i) = OtherOrifice.CurveFitConstant(i)
                Next i  'i
                RefDensityType = OtherOrifice.RefDensityType
                RefDensityUserValue = OtherOrifice.RefDensityUserValue
                RefDensityUserUnits = OtherOrifice.RefDensityUserUnits

                ' Value before units: the ft² area is computed once both are present.
                RestrictedArea = OtherOrifice.RestrictedArea
                RestrictedAreaUnits = OtherOrifice.RestrictedAreaUnits
                FlowAreaType = OtherOrifice.FlowAreaType
                FlowArea = OtherOrifice.FlowArea
                FlowAreaUnits = OtherOrifice.FlowAreaUnits
                R_D = OtherOrifice.R_D
                LossValueUser = OtherOrifice.LossValueUser
                BaseAreaType = OtherOrifice.BaseAreaType
                BaseAreaValue = OtherOrifice.BaseAreaValue
                BaseAreaUnits = OtherOrifice.BaseAreaUnits

                ' Cleared first so that the copy does not merge with existing points.
                ClearAllLossMultipliers(False)
                mvarLossMultipliers.CopyMeFrom(OtherOrifice.LossMultipliers)
                SetLossMultDiamUnitFactor()
                CopyOptimizationData(OtherJct.JOrifice)
                ExitType = OtherOrifice.ExitType
                BackPressureType = OtherOrifice.BackPressureType
                BackPressure = OtherOrifice.BackPressure
                BackPressureUnits = OtherOrifice.BackPressureUnits

                BackTemperature = OtherOrifice.BackTemperature
                BackTemperatureUnits = OtherOrifice.BackTemperatureUnits

            End If

            OtherOrifice = Nothing

        End If

        LoadFlag = False
        CalcBaseArea() 'convert to sq. ft. immed.
        ' The loss is recomputed with reduced input diameters, and only when a parent junction
        ' exists.
        If ParentJctIndex > 0 Then UpdateLossFactor(diaChangeEnum.diaInputReduced)

        LoadFlag = SaveLoadFlag

    End Sub

    ''' <summary>
    ''' Replaces this orifice's cost level and constraint list with the other orifice's.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherOrifice As Orifice)
        Dim NumConsts As Integer
        Dim TempString As String
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next
        With OtherOrifice

            ClearConstraints()
            OptimizeFlag = .OptimizeFlag
            NumConsts = .NumConstraints
            For i = 1 To NumConsts
                TempString = .ConstraintName(i)
                AddConstraint(TempString)
            Next i  'i
        End With

    End Sub

    ''' <summary>
    ''' Checks the pipe count and direction and records the result as the first status entry. It
    ''' must run after the -2 reset and before JctPropertiesOK.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        Dim NetFlowDirection As Integer

        JctConnectionsOK = True

        'need to check that the # of pipes is correct for the option chosen
        If mvarExitType = -1 Then
            'exit orifice must have exactly 1 pipe
            If Parent.NumberOfPipes <> 1 Then JctConnectionsOK = False
            ' An exit orifice needs exactly one pipe, and its number must be positive.
            If Parent.PipeNumber(1) <= 0 Then JctConnectionsOK = False
        Else
            'for inline conditions, must have directional flow specified
            'need to check signs or flow direction to be sure that there is not reverse flow for apportioneing
            If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
            ' An inline orifice needs two pipes with opposite signs, one in and one out. For
            ' example, +3 and -7 give 0.
            NetFlowDirection = Sign(Parent.PipeNumber(1)) + Sign(Parent.PipeNumber(2))
            If NetFlowDirection <> 0 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False
        End If
        ' The stored pipe count follows the parent junction's count.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        'need to update property status array. This routine is called first.
        'Property string often repeated in subsequent routines, adjust as necessary
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

    End Function

    ''' <summary>
    ''' Adds one status entry per required property and returns False if any is undefined.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim i As Integer
        Dim TempRDSIndex As Integer
        Dim DataExists As Boolean

        JctPropertiesOK = True

        ' A flow dimension is required for computed K (orifice types 0 and 1) and for both Cd
        ' models.
        If OrificeType <= 1 Or LossType = 0 Or LossType = 14 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Flow Dimension"
            If Not UnitsExist(mvarFlowAreaUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If OrificeType = 1 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "r/D"
            If R_D <= 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If ExitType = -1 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Back Pressure"
            If Not UnitsExist(BackPressureUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Back Temperature"
            If Not UnitsExist(BackTemperatureUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

        'orifice loss value:
        '1. Value must be >0 for user loss value (Cd)
        '2. If loss type is K factor, the value must be >= 0
        '3. If loss type is variable, constants or a table must be given
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"

        Select Case LossType
            Case 0
                'user loss value (Cd)
                If mvarUserLossValue <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 14 'inline Cd
                'user loss value (Cd)
                If mvarUserLossValue <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            ' A negative K fails for user-specified orifices. For computed K, it fails only when
            ' AllowExtendedResults is False. The status is marked undefined in both cases.
            Case 1
                'user loss value for k-factor, value must be >= 0
                If mvarUserLossValue < 0 Then
                    'For these cases, AllowExtendedResults is checked to bypass an actual
                    'error if it is reset to zero in the SolverMain
                    If OrificeType = 2 Or Not AllowExtendedResults Then JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            Case 2, 3
                DataExists = False 'just starting code in case there is no table
                If CurveFitType = 2 Then
                    TempRDSIndex = RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If TempRDSIndex > 0 Then
                        ' An X-Y table needs at least two points to interpolate.
                        If RawDataManager(TempRDSIndex).NumDataPoints > 1 Then
                            DataExists = True
                        End If

                    End If
                Else
                    ' A constants list counts as defined when any constant is non-zero.
                    For i = 0 To NumCurveFitConsts - 1
                        If mvarCurveFitConstant(i) <> 0 Then
                            DataExists = True
                            Exit For
                        End If
                    Next i  'i
                End If
                'orifice consts were not entered when required
                If Not DataExists Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
        End Select

        Select Case LossType
            Case 3
                'reference density for resistance curve
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Reference Density"
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    Case refdensityEnum.WaterAtSTP
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    Case refdensityEnum.UserSpecified
                        If RefDensityUserValue <= 0 Or Not UnitsExist(RefDensityUserUnits) Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                End Select
        End Select

        If mvarBaseAreaType >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0 Or Not UnitsExist(mvarBaseAreaUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

    End Function

    ''' <summary>
    ''' Walks the scenario string and the parent string field by field, in the order
    ''' BuildJctTypeData writes them. Every GetStringData pair must stay in step, or later fields
    ''' are compared against the wrong values.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String

        ''' <summary>
        ''' Builds a string of Junction Type data that is different (ScenarioString when ActionType is WriteFile, ParentString when
        ''' ActionType is ResetToParent) or differs (in either direction, when ActionType is CompareToParent) than the parent data.
        ''' </summary>
        ''' <param name="ActionType">An appropriate constant (WriteFile, ResetToParent, CompareToParent)</param>
        ''' <param name="IPos">Current point in the ScenarioString (IPos += # of chars used by call)</param>
        ''' <param name="ScenarioString">Comma separated list of values for the junction data</param>
        ''' <param name="ParentPos">Current point in the ParentString </param>
        ''' <param name="ParentString">Comma separated list of values for the parent data, used when ActionType is CompareToParent or ResetToParent</param>
        ''' <param name="SepType"></param>
        ''' <param name="JctTypeDataSource"></param>
        ''' <param name="ScenarioName"></param>
        ''' <param name="ScenarioAppNum"></param>
        ''' <param name="ScenarioDataVer"></param>
        ''' <returns></returns>

        If EXE_Mode Then On Error Resume Next

        Dim Position As Integer
        Dim ParentData As String = ""
        Dim ScenarioData As String
        Dim LineCountPos As Integer
        Dim LineCountScenario As Integer
        Dim NumChars As Integer
        Dim LineCountParent As Integer
        Dim PropCount As Integer
        Dim DataSource As datasourceEnum
        Dim NumPropLines As Integer
        Dim FluidContainingString As Boolean

        '-----------------------------------------------------
        'Assume que the closed end junctions are fully compatible and don't need special processing
        If ScenarioAppNum < 0 Then
            ' Without a scenario application number, both strings are treated as the current
            ' version.
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If
        'First values are general data for any Junction type
        For Position = 1 To 9
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
            'when the length count of the scenario value = 0, get the number of lines in the scenario string to add
            If Position = 9 Then
                'get the number of lines that would be dropped due to missing value
                SetCounterFieldInfo(ActionType, 1, LineCountPos, IPos, ScenarioString, LineCountScenario, ParentPos, _
                                  ParentString, SepType, ScenarioData, ParentData, NumChars, PropCount, 0)
                If FluidContainingString Then
                    NumChars = 0
                    ScenarioData = "0"
                End If

            ElseIf Position = 3 Then
                'this indicates that there are no more columns, but LineCount Pos has not been set yet
                'but if the curvefittype is 2 and ther are numbers for the curve-fitted heading data,
                'then copy the heading data
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    ' A value of 0 in this field flags the set through FluidContainingString,
                    ' except for application 6 at data version 0, where it is read as 1.
                    Select Case CInteger(ScenarioData, False)
                        Case 0
                            If (ScenarioAppNum = 6) And (ScenarioDataVer = 0) Then
                                ScenarioData = ToSTR(1)
                            Else
                                FluidContainingString = True
                            End If

                    End Select
                ElseIf Not String.IsNullOrEmpty(ParentData) Then
                    Select Case CInteger(ParentData, False)
                        Case 0
                            FluidContainingString = True
                    End Select
                End If
            Else
                PropCount = 0

            End If


            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, PropCount)
            ' ActionType 4 records which scenario supplied each field.
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)




        Next Position

        NumPropLines = 1210
        CompareVariableDataString(ActionType, 1, NumPropLines, 1, BuildJctTypeScenarioData, LineCountPos, IPos, ScenarioString, LineCountScenario, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, PropCount, FluidContainingString, -999)
        'next value is a count of the condition data values
        For Position = 11 To 20
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, 0)
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)

        Next Position

        'get the value for raw data count for reading scenario data but JctTypeDataSource dependent
        NumPropLines = 21
        ScenarioData = ScenarioMgr.BuildRawDataScenarioData(ActionType, IPos, ScenarioString, ParentPos, ParentString, SepType, DataSource, JctTypeDataSource, ScenarioName)


        'need a separate function to find DataSource and conflicting values parent or scenario
        BuildJctTypeScenarioData = BuildJctTypeScenarioData & ScenarioData
        If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(NumPropLines, ScenarioName)

        'Add data values
        If ActionType <> 3 Then
            'write file option only uses total line count in the property
            For Position = 22 To 23
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
                'set counter value and validate
                If Position = 23 Then
                    SetCounterFieldInfo(ActionType, 1, LineCountPos, IPos, ScenarioString, LineCountScenario, ParentPos, ParentString, SepType, _
                                    ScenarioData, ParentData, NumChars, PropCount, 0)
                Else
                    PropCount = 0
                End If
                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, PropCount)
                If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)
            Next Position

            'change in data count value is subject to association, so must be done carefully
            NumPropLines = 1224
            'the next value is a count of the data values, unlike the flow rate matrix (LineCountPos) is not at end of the line, prior to next line begin
            CompareVariableDataString(ActionType, 1, NumPropLines, 1, BuildJctTypeScenarioData, LineCountPos, IPos, ScenarioString, LineCountScenario, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, PropCount, False, -999)
            For Position = 25 To 25
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
                CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, 0)
                If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)

            Next Position
        End If         'write file

        'next data values are preserved (non-flow-dependant), processed similarly to general data
        'followed by raw data values
        FluidContainingString = False
        For Position = 26 To 31
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
            ' When the set is flagged, the next two fields are forced to 0 and "None".
            If Position = 27 Then
                'validate the set of raw data
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    Select Case CInteger(ScenarioData, False)
                        Case 0
                            If (ScenarioAppNum = 6) And (ScenarioDataVer = 0) Then
                                ScenarioData = ToSTR(1)
                            Else
                                FluidContainingString = True
                            End If

                    End Select
                ElseIf Not String.IsNullOrEmpty(ParentData) Then
                    Select Case CInteger(ParentData, False)
                        Case 0
                            FluidContainingString = True
                    End Select
                End If
            ElseIf Position = 28 And FluidContainingString Then
                'set any invalid data values is the set is to be deleted
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    NumChars = 0
                    ScenarioData = "0"
                End If
            ElseIf Position = 29 And FluidContainingString Then
                'set any invalid data values is the set is to be deleted
                If Not String.IsNullOrEmpty(ScenarioData) Then
                    NumChars = 0
                    ScenarioData = "None"
                End If

            End If
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, 0)
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)

        Next Position
        For Position = 32 To 34
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, 0)
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)

        Next Position
        For Position = 35 To 39
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, NumChars, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, LineCountParent, True)
            CompareDataString(ActionType, BuildJctTypeScenarioData, ScenarioData, ParentData, DataSource, JctTypeDataSource, NumChars, LineCountParent, 0)
            If ActionType = 4 And DataSource = datasourceEnum.datasourceScenario Then SetDataOrigin(Position, ScenarioName)

        Next Position


    End Function
    ''' <summary>
    ''' Maps a field position to its origin slot (2 to 17). The array has slots 0 to 18, sized in
    ''' New.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        If EXE_Mode Then On Error Resume Next

        Select Case SlotNumber
            Case 1
                mvarDataOrigin(6) = ScenarioName

            Case 2, 17
                mvarDataOrigin(2) = ScenarioName

            Case 3, 4, 5, 6
                mvarDataOrigin(4) = ScenarioName
                '-----------
            Case 8, 9, 10
                mvarDataOrigin(5) = ScenarioName

            Case 11, 12
                mvarDataOrigin(9) = ScenarioName

            Case 13, 14, 15
                mvarDataOrigin(8) = ScenarioName

            Case 16
                mvarDataOrigin(7) = ScenarioName
            Case 18, 19, 20
                mvarDataOrigin(10) = ScenarioName

            Case 21
                mvarDataOrigin(13) = ScenarioName

            Case 22
                mvarDataOrigin(11) = ScenarioName

            Case 23, 24
                mvarDataOrigin(12) = ScenarioName

            Case 25
                mvarDataOrigin(14) = ScenarioName
            Case 26
                mvarDataOrigin(15) = ScenarioName

            Case 27, 28, 29
                mvarDataOrigin(16) = ScenarioName

            Case 30, 31
                mvarDataOrigin(17) = ScenarioName


        End Select


    End Sub
#Region " Initialization/Termintation Methods "
    Private Sub Class_Initialize_Renamed()
        JctTypeName = ComponentData.JunctionTypeText(12)
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 9 'included cost data retrieval and fluid comparison in data members

    End Sub

    Public Sub New()
        MyBase.New()
        ' Sized before Class_Initialize_Renamed so that origin slots exist from construction.
        ReDim mvarDataOrigin(18)
        ReDim mvarDataOriginDisplay(18)
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' The layout is CommonArray entries before, then the orifice codes, then CommonArray entries
    ''' after, taken from NumBefore + 1 onward.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        Dim NumItems As Integer
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next

        NumItems = 8 'number of new values
        mvarNumMDParameters = NumBefore + NumItems + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)
        For i = 1 To NumBefore
            mvarMDParameters(i) = CommonArray(i)
        Next i
        mvarMDParameters(NumBefore + 1) = jctorificelistItems.jctorificelistOrificeType
        mvarMDParameters(NumBefore + 2) = jctorificelistItems.jctorificelistFlowArea
        mvarMDParameters(NumBefore + 3) = jctorificelistItems.jctorificelistR_D
        mvarMDParameters(NumBefore + 4) = jctorificelistItems.jctorificelistCdA
        mvarMDParameters(NumBefore + 5) = jctorificelistItems.jctorificelistLossType
        mvarMDParameters(NumBefore + 6) = jctorificelistItems.jctorificelistLossValue
        mvarMDParameters(NumBefore + 7) = jctorificelistItems.jctorificelistCurveParams
        mvarMDParameters(NumBefore + 8) = jctorificelistItems.jctorificelistLossConstants
        For i = 1 To NumAfter
            mvarMDParameters(NumBefore + NumItems + i) = CommonArray(NumBefore + i)
        Next i


    End Sub

    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        'redimension the arrays
        ReDim mvarMDParameters(1)

    End Sub
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub

#End Region
#Region "Automated Orifice Sizing Methods"
    ''' <summary>
    ''' Recomputes the orifice loss value from the orifice area and the pipe areas. Solver and user
    ''' losses are only computed when the base area is positive and ParentJctIndex is positive. A
    ''' negative index still finds the junction for the CdA step, but only when the base area is
    ''' positive.
    ''' </summary>
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)
        'Orifice Sizing specific function to update the loss value based on the change in orifice
        'diameter.  This calculation then triggers all of the other dependant calculations needed
        Dim LocalPipeAInd As Integer
        Dim LocalPipeBInd As Integer
        Dim PipeAArea As Single
        Dim PipeBArea As Single
        Dim DiameterFt As Single
        Dim LocalBR As Single
        Dim AFactor As Single
        Dim BFactor As Single
        Dim DiaChangeLoc As diaChangeEnum
        Dim LocalJctInd As Integer

        'NOTE: This routine does nothing if a value is changed that does not effect this area, whether or not
        '      this area can in fact change based on how the area is being defined for the loss value

        LocalJctInd = Math.Abs(ParentJctIndex)
        ' Orifices that are not attached to a junction have no pipes to compare against, so
        ' nothing is computed.
        If LocalJctInd = 0 Then Exit Sub

        'This check to avoid having errors when these properties are loading
        If mvarBaseAreaSqFt > 0 And ParentJctIndex > 0 Then
            ' Base area types 4 and 5 use reduced pipe areas, so plain input or solver requests
            ' are switched to their reduced forms.
            Select Case BaseAreaType
                Case 4, 5
                    'reduced pipe areas are used as the base
                    Select Case diaChangeType
                        Case diaChangeEnum.diaInput
                            DiaChangeLoc = diaChangeEnum.diaInputReduced
                        Case diaChangeEnum.diaSolver
                            DiaChangeLoc = diaChangeEnum.diaSolverReduced
                        Case Else
                            DiaChangeLoc = diaChangeType
                    End Select
                Case Else
                    DiaChangeLoc = diaChangeType
            End Select

            ' For sharp-edged and round-edged orifices, K is calculated from the area ratios. For
            ' a user-specified orifice, only the loss multiplier for the current diameter is
            ' updated.
            If OrificeType < 2 Then 'not userspecified

                ' A zero orifice area means the flow dimension is missing or has unusable units.
                ' The junction is then marked undefined rather than given a loss.
                If OrificeFlowAreaSqFt <= 0 Then
                    'orifice area has not been determined
                    'This may be due to some calc somewhere, but most likely it is due to some
                    'process of copying the orifice, increasing the number of pipes beyond 2, deleting
                    ', trying to update the area and failing
                    JctObj(LocalJctInd).Defined = False
                Else
                    LocalBR = JctObj(LocalJctInd).BaseAreaRatio()
                    LocalPipeAInd = PipeIndexFromTag(Math.Abs(JctObj(LocalJctInd).PipeNumber(1)))
                    LocalPipeBInd = PipeIndexFromTag(Math.Abs(JctObj(LocalJctInd).PipeNumber(2)))

                    If LocalPipeAInd > 0 Then
                        PipeAArea = PipeObj(LocalPipeAInd).Area(DiaChangeLoc)
                        If PipeAArea > 0 Then
                            ' Area ratio of orifice to upstream pipe. For example, 0.05 ft² over
                            ' 0.2 ft² gives 0.25. A pipe with no area gives a ratio of 1.
                            AFactor = OrificeFlowAreaSqFt / PipeAArea
                        Else
                            AFactor = 1.0
                        End If

                        If LocalPipeBInd > 0 Then
                            PipeBArea = PipeObj(LocalPipeBInd).Area(DiaChangeLoc)
                            If PipeBArea > 0 Then
                                BFactor = OrificeFlowAreaSqFt / PipeBArea
                            Else
                                BFactor = 1.0
                            End If
                        Else
                            BFactor = 1.0
                        End If
                        If ExitType = -1 Then
                            ' An exit orifice has no downstream pipe. A near-zero ratio is used so
                            ' the K formulas treat the downstream area as unbounded.
                            BFactor = 0.0000000001
                        End If
                        'avoid div by 0
                        If AFactor > 1.0 Then AFactor = 1.0
                        ' Ratios are capped at 1 because an orifice larger than its pipe is out of
                        ' range for the K formulas.
                        If BFactor > 1.0 Then BFactor = 1.0
                        'Related equations work ok even for ratios near 1.0 (cal small), so no external limit check needed
                        'Note that the value is checked by subroutines to determine if they are in range, and return a 0 otherwise to
                        'be sure the subroutine is not called if the values are not in range
                        Select Case DiaChangeLoc
                            ' Input diameters write the user loss value. Solver diameters write
                            ' only the solver loss value, so the user's value survives a sizing
                            ' run.
                            Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                'it is important that all of these parameters be correct for the temporary values being set
                                If mvarBaseAreaSqFt > 0 And AFactor > 0 And BFactor > 0 And AFactor <= 1 And BFactor <= 1 Then
                                    'the orifice type is no longer stored! get from junction property
                                    If OrificeType = 0 Then
                                        mvarUserLossValue = K_Orifice_SquareEdged(AFactor, BFactor, LocalBR)
                                    Else
                                        mvarUserLossValue = K_Orifice_RoundEdge(AFactor, BFactor, R_D, LocalBR)
                                    End If
                                Else
                                    ' Out-of-range inputs give K = 0, and the junction is marked
                                    ' undefined so the model cannot run with it.
                                    mvarUserLossValue = 0
                                    JctObj(LocalJctInd).Defined = False
                                End If


                            Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                'it is important that all of these parameters be correct for the solver values being set
                                If mvarBaseAreaSqFt > 0 And AFactor > 0 And BFactor > 0 And AFactor <= 1 And BFactor <= 1 Then
                                    'the orifice type is no longer stored! get from junction property
                                    If OrificeType = 0 Then
                                        mvarSolverLossValue = K_Orifice_SquareEdged(AFactor, BFactor, LocalBR)
                                    Else
                                        mvarSolverLossValue = K_Orifice_RoundEdge(AFactor, BFactor, R_D, LocalBR)
                                    End If
                                Else
                                    mvarSolverLossValue = 0
                                End If


                        End Select
                    End If
                End If
            Else
                'orifice is userspecified, so base Loss multiplier on the diameter change
                With JctObj(LocalJctInd)
                    LocalBR = .BaseAreaRatio()
                    ' Base diameter comes from the base area and the base area ratio: D =
                    ' sqrt(4·A/BR/π). For example, A = 0.2 ft² with BR = 1 gives D ≈ 0.505 ft.
                    DiameterFt = Math.Sqrt(4 * mvarBaseAreaSqFt / LocalBR / PI)
                End With


                ' A non-positive multiplier from the table would remove or flip the loss, so it is
                ' replaced by 1 (no change).
                mvarLossMultiplierValue = GetLossMultiplierFromDiameter(DiameterFt)
                If mvarLossMultiplierValue <= 0 Then
                    mvarLossMultiplierValue = 1.0

                End If

            End If

            'Add CdA Multiplier adjustment

            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(Math.Sqrt(4 * mvarBaseAreaSqFt / JctObj(LocalJctInd).BaseAreaRatio() / PI))
            ' The same rule applies to the CdA multiplier: zero or negative means no adjustment.
            If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1.0
            'Make sure CdA value has at leat 1 value, Cd*Area if none is given
            If RestrictedAreaSqFt = 0 AndAlso LossType = 14 AndAlso ParentJctIndex > 0 AndAlso OrificeFlowAreaSqFt > 0 AndAlso LossValueUser > 0 Then
                ' For Cd (Inline) with no CdA entered, CdA is derived as area × Cd × multiplier.
                ' For example, 0.05 ft² × 0.6 × 1 = 0.03 ft². Otherwise the entered CdA (0 if
                ' none) is used.
                JctObj(LocalJctInd).CdASolverSet(OrificeFlowAreaSqFt * LossValueUser * mvarCdAMultiplierValue)
            Else
                'this is the default condition allows for using CdA at any condition
                JctObj(LocalJctInd).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)

            End If
        End If


    End Sub
#End Region
    ''' <summary>
    ''' Converts the base area definition to square feet and stores it through BaseAreaSqFt, which
    ''' triggers a loss update only on change. It does nothing while LoadFlag is set or when there
    ''' is no parent junction.
    ''' </summary>
    Friend Sub CalcBaseArea()

        Dim TempArea As Single
        Dim CurrentArea As Single
        Dim LocalJctInd As Integer
        Dim TestPipeNum As Integer
        Dim LocalPipeInd As Integer

        ' Skipped during bulk loads and copies. Callers clear LoadFlag and call this once at the
        ' end, after all base-area fields are in place.
        If LoadFlag Then Exit Sub

        ' The value -1 remains when units or pipes are missing. UpdateLossFactor then skips the
        ' calculation because the base area is not positive.
        TempArea = -1
        CurrentArea = BaseAreaSqFt

        LocalJctInd = Math.Abs(ParentJctIndex)
        If LocalJctInd = 0 Then Exit Sub
        Select Case mvarBaseAreaType
            Case 2 'user specified area
                'convert value to sq. ft.
                If UnitsExist(mvarBaseAreaUnits) Then
                    TempArea = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
                End If
            Case 3 'user specified diameter
                'convert from diameter
                If UnitsExist(mvarBaseAreaUnits) Then
                    ' Diameter to area: π/4·(D·f)², where f converts the units to feet. For
                    ' example, 6 in with f = 1/12 gives about 0.1963 ft².
                    TempArea = PI / 4 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
                End If
            Case 0, 4 'upstream pipe, upstream pipe reduced
                'base area is inlet pipe, sqft
                'Get inlet pipe area based on what type of condition we're in
                TestPipeNum = Math.Abs(JctObj(LocalJctInd).PipeNumber(1))
                ' Pipe numbers can be signed, so the absolute value is used to find the pipe.
                LocalPipeInd = PipeIndexFromTag(TestPipeNum)
                If LocalPipeInd <> 0 Then
                    TempArea = PipeObj(LocalPipeInd).Area(If(mvarBaseAreaType = 0, diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced))
                End If
                'Erase the actual ratio for this condition
                'since it will not change this will retain it in case the base condition changes
                mvarBaseAreaValue = 0
                ' For pipe-based types, the user value and units are cleared. The area comes from
                ' the pipe each time.
                mvarBaseAreaUnits = "None"
            Case 1, 5 'downstream pipe, downstream pipe reduced
                'base area is outlet or other downstream pipe, sqft
                If JctObj(LocalJctInd).NumberOfPipes > 1 Then
                    ' With only one pipe, that pipe is used as the downstream pipe.
                    TestPipeNum = Math.Abs(JctObj(LocalJctInd).PipeNumber(2))
                Else
                    TestPipeNum = Math.Abs(JctObj(LocalJctInd).PipeNumber(1))
                End If
                LocalPipeInd = PipeIndexFromTag(TestPipeNum)
                If LocalPipeInd <> 0 Then
                    If mvarBaseAreaType = 1 Then
                        ' Type 1 uses the unreduced solver area; type 5 uses the reduced one.
                        TempArea = PipeObj(LocalPipeInd).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = 5 Then
                        TempArea = PipeObj(LocalPipeInd).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                'Erase the actual ratio for this condition
                'since it will not change this will retain it in case the base condition changes
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"

        End Select

        If TempArea <> CurrentArea Then BaseAreaSqFt = TempArea
    End Sub
    ''' <summary>
    ''' Converts the flow dimension to OrificeFlowAreaSqFt. The loss is recomputed only when that
    ''' area actually changes.
    ''' </summary>
    Private Sub UpdateOrificeFlowArea()
        'Get flow area value based on type
        Dim OldFlowArea As Single
        OldFlowArea = OrificeFlowAreaSqFt
        If UnitsExist(mvarFlowAreaUnits) Then
            ' The unit family decides how the value is read. Area units give an area only when
            ' FlowAreaType is 0. Any length unit is read as a diameter, whatever FlowAreaType
            ' says. A diameter of 2 in gives (2/12)²·π/4 ≈ 0.0218 ft².
            If mvarFlowAreaType = 0 And IsUnitsInFamily(1, mvarFlowAreaUnits) Then
                'convert to ft2 and rate value
                OrificeFlowAreaSqFt = Convert_To_Feet_Squared(mvarFlowAreaUnits) * mvarFlowArea
            ElseIf IsUnitsInFamily(10, mvarFlowAreaUnits) Then
                'convert to ft and Rate value
                OrificeFlowAreaSqFt = (Convert_To_Feet(mvarFlowAreaUnits) ^ 2 * mvarFlowArea ^ 2 * PI / 4)
            Else
                'no valid area type has been given
                OrificeFlowAreaSqFt = 0
            End If
        Else
            ' No units means the flow dimension is undefined. An area of 0 makes UpdateLossFactor
            ' mark the junction undefined.
            OrificeFlowAreaSqFt = 0
        End If

        If OldFlowArea <> OrificeFlowAreaSqFt Then
            UpdateLossFactor(diaChangeEnum.diaInputReduced)
        End If
    End Sub

#Region "Read old orifice model data"

    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Dim NewI4Param As Integer
        NewI4Param = OldI4Param

        Return OldI4Param
    End Function
#End Region

#Region "Special Condition"
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

#End Region

#Region "Data Consistency Checking"

    ''' <summary>
    ''' Orifice-specific data consistency checks
    ''' </summary>
    ''' <param name="ErrorList"></param>
    ''' <returns></returns>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        ' Adds model-level checks to ErrorList and to the status list. It returns False on any
        ' failure, including an exception, which is caught here.
        Dim CheckOK As Boolean = True

        Try
            'If Cd(Inline) is selected, the Exit Orifice option should not be used
            If LossType = 14 Then
                ' Cd (Inline) needs ExitType 0. Exit orifices use Cd (Exit).
                If ExitType <> 0 Then
                    CheckOK = False
                    ErrorList &= Chr(149) & " Cannot use the Cd (Inline) loss model with the Exit Orifice option. The Cd (Exit) model should be used." & vbCrLf
                End If
            End If

            'Make sure the flow area of the orifice is less than the flow area of upstream and downstream pipes. If not, throw an error
            If OrificeFlowAreaSqFt > 0 AndAlso Parent.NumberOfPipes > 0 Then
                For p = 1 To Parent.NumberOfPipes
                    If PipeObj(Parent.PipeIndex(p)).Area(diaChangeEnum.diaSolverReduced) > 0 Then 'Verify valid area on connected pipe
                        ' The orifice area must be strictly smaller than each connected pipe's
                        ' reduced area. Pipes without an area are skipped, and only the first
                        ' failure is reported.
                        If OrificeFlowAreaSqFt >= PipeObj(Parent.PipeIndex(p)).Area(diaChangeEnum.diaSolverReduced) Then
                            CheckOK = False
                            ErrorList &= Chr(149) & " Orifice area must be less than flow area of connected pipes." & vbCrLf
                            Exit For
                        End If
                    End If
                Next
            End If

            'The specific error strings above end with a return. We first split the list into an array, then add data to mvarPropDefString and set mvarPropDefStatus to 0
            If ErrorList.Length > 0 Then
                Dim ErrorArray() As String
                ErrorArray = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For i = 0 To ErrorArray.Count - 2 'Last entry avoided because it is empty since splitting on vbCrLf
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    ' Each error line starts with a bullet and a space, which are dropped for the
                    ' status text. Text already in ErrorList from the caller is split and added as
                    ' well.
                    mvarPropDefString(mvarNumPropDefs) = Mid(ErrorArray(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            Return CheckOK

        Catch
        End Try

    End Function

#End Region

End Class
