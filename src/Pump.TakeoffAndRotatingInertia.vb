' Pump-side helpers for a hydraulic model: scaling pump curve-fit coefficients, linking two pumps
' as a takeoff pair, checking pump data consistency, estimating total rotating inertia, and
' building transient grid headers and display text. The takeoff methods work on the shared
' junction arrays (JctObj, JctPump). Each pump's UpstreamJctForTakeoffCalcs and
' DownstreamJctForTakeoffCalcs hold a junction number, or -1 for no link, and SyncTakeoffPumps
' always clears old links through ClearPumpLinksForTakeoff before writing new ones. The inertia
' estimate is split three ways: CanTotalRotatingInertiaBeCalculated checks the inputs,
' RecalcTotalRotatingInertia gathers and converts them from the pump and its pipes, and the shared
' calcTotalRotatingInertia holds the unit-bound formula.
#Region "Imports"

Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraSpreadsheet.Commands
Imports System.Linq
Imports DevExpress.XtraExport
Imports System.Data.OleDb
Imports DevExpress.XtraPrinting
Imports DevExpress.Charts.Native
Imports ASCCommon
Imports System.Text.Json

#End Region

Partial Friend Class Pump

#Region "Variables and Properties"

    ''' <summary>
    ''' Pairs a pipe tag with a single-precision head value.
    ''' </summary>
    Public Structure PDAccHeadItem
        Dim PipeTag As Integer
        Dim PDAccHead As Single
    End Structure

    Public Enum cylinderArrangement
        SingleCylinder = 0
        Opposed_180degree = 1
        Inline_0degree = 2
        V_90degree = 3
        Radial = 4
    End Enum

    Public Enum RotationalInertiaTypes
        Estimated = 0
        UserSpecified = 1
    End Enum

    ''' <summary>
    ''' Built on first access and cached in mvarSpecialConditionOptions, so the labels reflect
    ''' GetAppNumber at that moment and are never rebuilt. GetAppNumber 6 or 20 gets the compressor
    ''' wording; any other value gets the pump wording. The same three keys are added either way.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Generic.Dictionary(Of GlobalDeclarations.SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_NONE, "None")
                If GetAppNumber() = 6 OrElse GetAppNumber() = 20 Then
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_CLOSED, "Compressor Off No Flow")
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_OPEN, "Compressor Off Flow Through")
                Else
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_CLOSED, "Pump Off No Flow")
                    mvarSpecialConditionOptions.Add(GlobalDeclarations.SpecCondEnum.SPECIAL_OPEN, "Pump Off Flow Through")
                End If
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property

#End Region

#Region "Public Pump Functions"

    ''' <summary>
    ''' Writes scaled copies of SourceConfig's head, NPSH and efficiency curve-fit coefficients into
    ''' AdjustedConfig, using affinity-style factors for speed, impeller ratio and the head, flow
    ''' and efficiency multipliers. Only indices below SourceConfig's constant counts are written;
    ''' other entries in AdjustedConfig are left as they were.
    ''' </summary>
    Public Sub AdjustCurveFitsForPumpData(ByRef SourceConfig As PumpConfig, ByRef AdjustedConfig As PumpConfig, ByVal AdjustNPSH As Boolean, ByVal AdjustEff As Boolean, ByVal NewSpeed As Single, ByVal NewImpellerRatio As Single, ByVal NewCH As Single, ByVal NewCQ As Single, ByVal NewCE As Single, Optional ByVal AffinityExp As Single = 2)

        ' Zero speed, impeller ratio or CQ would divide by zero in the higher-order terms below,
        ' so the method returns without touching AdjustedConfig.
        If NewSpeed = 0 Or NewImpellerRatio = 0 Or NewCQ = 0 Then Exit Sub

        Dim iCounter As Integer

        With SourceConfig
            ' Coefficient i is multiplied by NewCH*(N*D)^(2-i)/CQ^i. For example, with NewSpeed
            ' 0.5, ratio 1, CH 1 and CQ 1, coefficients 0, 1 and 2 are scaled by 0.25, 0.5 and 1.
            For iCounter = 0 To .NumCurveFitConsts - 1
                AdjustedConfig.CurveFitConstantSolver(iCounter) = .CurveFitConstantSolver(iCounter) * NewCH * NewSpeed ^ (2 - iCounter) * NewImpellerRatio ^ (2 - iCounter) / NewCQ ^ iCounter
            Next

            If AdjustNPSH Then
                For iCounter = 0 To .NumNPSHCurveFitConsts - 1
                    ' With ImpellerVariationType 1 the NPSH coefficients follow speed only.
                    ' Otherwise the impeller ratio is raised to the same AffinityExp-i power as
                    ' speed.
                    If ImpellerVariationType = 1 Then
                        AdjustedConfig.NPSHCurveFitConstantSolver(iCounter) = .NPSHCurveFitConstantSolver(iCounter) * NewSpeed ^ (AffinityExp - iCounter) / NewCQ ^ iCounter
                    Else
                        AdjustedConfig.NPSHCurveFitConstantSolver(iCounter) = .NPSHCurveFitConstantSolver(iCounter) * NewSpeed ^ (AffinityExp - iCounter) * NewImpellerRatio ^ (AffinityExp - iCounter) / NewCQ ^ iCounter
                    End If
                Next
            End If

            If AdjustEff Then
                For iCounter = 0 To .NumEffCurveFitConsts - 1
                    ' PowerType 0 scales efficiency coefficients by CE/(N*D*CQ)^i. PowerType 1
                    ' scales power coefficients by CH*CQ/CE*(N*D)^(3-i)/CQ^i. Any other PowerType
                    ' leaves the efficiency coefficients in AdjustedConfig unchanged.
                    If PowerType = 0 Then
                        AdjustedConfig.EffCurveFitConstantSolver(iCounter) = .EffCurveFitConstantSolver(iCounter) * NewSpeed ^ (0 - iCounter) * NewImpellerRatio ^ (0 - iCounter) * NewCE / NewCQ ^ iCounter
                    ElseIf PowerType = 1 Then
                        AdjustedConfig.EffCurveFitConstantSolver(iCounter) = .EffCurveFitConstantSolver(iCounter) * NewCH * NewCQ / NewCE * NewSpeed ^ (3 - iCounter) * NewImpellerRatio ^ (3 - iCounter) / NewCQ ^ iCounter
                    End If
                Next
            End If
        End With

    End Sub

    ''' <summary>
    ''' Drops the pump back to TransientModel 0 when the first transient data set has no points.
    ''' Whatever AbsoluteTime is, the same check runs.
    ''' </summary>
    Public Sub CheckAndClearTransientModel()

        If TransientModel = 0 Then Exit Sub

        If AbsoluteTime < 1 Then
            If mvarTransientData(0).NumDataPoints = 0 Then TransientModel = 0
        Else
            If mvarTransientData(0).NumDataPoints = 0 Then TransientModel = 0
        End If

    End Sub

    ''' <summary>
    ''' Maps parameter codes 110 through 137 to their replacement codes and returns any other code
    ''' unchanged. Some outputs fall inside the input range (110 gives 118, and 118 gives 142), so
    ''' each stored value must be converted exactly once.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        Select Case OldI4Param
            Case 110
                Return 118
            Case 111
                Return 119
            Case 112
                Return 120
            Case 113
                Return 121
            Case 114
                Return 122
            Case 115
                Return 123
            Case 116
                Return 127
            Case 117
                Return 156
            Case 118
                Return 142
            Case 119
                Return 143
            Case 120
                Return 144
            Case 121
                Return 145
            Case 122
                Return 146
            Case 123
                Return 147
            Case 124
                Return 157
            Case 125
                Return 158
            Case 126
                Return 159
            Case 127
                Return 160
            Case 128
                Return 148
            Case 129
                Return 149
            Case 130
                Return 150
            Case 131
                Return 161
            Case 132
                Return 162
            Case 133
                Return 140
            Case 134
                Return 163
            Case 135
                Return 164
            Case 136
                Return 165
            Case 137
                Return 152
            Case Else
                Return OldI4Param
        End Select

    End Function

    ''' <summary>
    ''' Returns the impeller size as a fraction for the given configuration. Type 0 is always 1.
    ''' Type 1 uses the solver ratio when it is positive, otherwise the entered ratio. Type 2
    ''' divides the solver or entered size by that configuration's impeller diameter, so a size of 9
    ''' on a diameter of 10 gives 0.9. Any other type returns 0.
    ''' </summary>
    Friend Function GetImpellerRatio(ByVal LocalConfig As Integer) As Single

        Dim LocalRatio As Single

        Select Case ImpellerVariationType
            Case 0
                LocalRatio = 1
            Case 1
                If ImpellerRatioSolver > 0 Then
                    LocalRatio = ImpellerRatioSolver
                Else
                    LocalRatio = ImpellerRatio
                End If
            Case 2
                If ImpellerSizeSolver > 0 Then
                    LocalRatio = ImpellerSizeSolver / mvarPumpConfig(LocalConfig).ImpellerDiaSolver
                Else
                    LocalRatio = ImpellerSize / mvarPumpConfig(LocalConfig).ImpellerDiaSolver
                End If
        End Select

        Return LocalRatio

    End Function

    ''' <summary>
    ''' Resolves the parent junction's max-cost group name to a workspace group index of the pump
    ''' group type matching the cost type. An empty name, an unlisted cost type or any exception
    ''' gives 0.
    ''' </summary>
    Friend Function GetMaxCostGroupIndex(ByVal LocalCostType As GlobalDeclarations.optobjCostTypeEnum) As Integer

        Dim GroupName As String
        Dim GroupIndex As Integer = 0

        Try
            GroupName = JctObj(ParentJctIndex).GetMaxCostGroup(LocalCostType)
            If Not CommonStrings.EmptyString(GroupName) Then
                Select Case LocalCostType
                    Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                        GroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                    Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                        GroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall)
                    Case GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                        GroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(GroupName, Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint)
                End Select
            End If
            Return GroupIndex
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' For a two-pump takeoff pair, writes links into both pumps. Each pump's field names the other
    ''' pump's junction number, and the unused direction is set to -1. When LinkedPumpNumber is 0 or
    ''' less, the method only removes existing links to both pumps.
    ''' </summary>
    Public Sub SyncTakeoffPumps(ByRef TakeoffConfig As pumptakeoffConfig, ByRef LocalFormJctObj As JunctionCommon, ByRef LinkedPumpNumber As Integer, Optional ByVal UpdateLinksOnly As Boolean = False)
        'Sets the pump number which is linked to series or parallel configurations when the pump is a takeoff
        'Called from the joining and pump forms
        'If UpdateLinksonly is set to True, then then just the links are updated (no changes to other pump data)

        'Set in form by: comboUpstreamTakeoffConfig
        'Set/get in form by: comboUpstreamTakeoffComponent

        Dim iCounter As Integer
        Dim LocalJctIndex As Integer
        Dim LinkedJctIndex As Integer
        Dim LocalFormJctNum As Integer

        LocalFormJctNum = LocalFormJctObj.Number

        ' Clearing links to both pumps first means a pump that was paired elsewhere is no longer
        ' referenced by its old partner before the new pair is written.
        Call ClearPumpLinksForTakeoff(LocalFormJctNum)
        Call ClearPumpLinksForTakeoff(LinkedPumpNumber)

        If LinkedPumpNumber > 0 Then
            'Only set these once so that the various methods won't conflict
            LocalJctIndex = JctIndexFromTag(LocalFormJctNum)
            LinkedJctIndex = JctIndexFromTag(LinkedPumpNumber)

            Select Case TakeoffConfig
                Case pumptakeoffConfig.UpstreamOfTakeoff
                    'The downstream pump is the takeoff; the other pump is upstream
                    UpstreamJctForTakeoffCalcs = -1
                    DownstreamJctForTakeoffCalcs = LinkedPumpNumber
                    With JctObj(LinkedJctIndex).JPump
                        .UpstreamJctForTakeoffCalcs = LocalFormJctNum
                        .DownstreamJctForTakeoffCalcs = -1
                    End With
                Case pumptakeoffConfig.DownStreamOfTakeoff
                    'The upstream pump is the takeoff; the other pump is downstream
                    UpstreamJctForTakeoffCalcs = LinkedPumpNumber
                    DownstreamJctForTakeoffCalcs = -1
                    With JctObj(LinkedJctIndex).JPump
                        .UpstreamJctForTakeoffCalcs = -1
                        .DownstreamJctForTakeoffCalcs = LocalFormJctNum
                    End With
                Case Else
                    'Nothing to do!
            End Select  'TakeoffPumpConfig

            ' Unless only links are being updated, the linked pump is turned into a copy of this
            ' form's pump: category 2, the same type, elevation and special condition, and every
            ' hydraulic, control, transient, four-quadrant and inertia-estimate setting.
            If Not UpdateLinksOnly Then
                With JctObj(LinkedJctIndex).JPump
                    'Set up various data so that the linked pump is basically identical to this pump
                    If Not .PumpCategory = 2 Then .PumpCategory = 2
                    .PumpType = PumpType
                    ' Any PumpType other than 0 has its stored configurations cleared after the
                    ' type is copied.
                    If Not .PumpType = 0 Then .ClearConfigs()
                    With JctObj(LinkedJctIndex)
                        .Elevation = LocalFormJctObj.Elevation
                        .ElevationUnits = LocalFormJctObj.ElevationUnits
                        .ElevationOut = 0
                        .SecondElevationUsed = 0
                        .SpecialCondition = LocalFormJctObj.SpecialCondition
                    End With
                    .Stagnation = LocalFormJctObj.JPump.Stagnation
                    .PressureType = LocalFormJctObj.JPump.PressureType
                    .PressureUnits = LocalFormJctObj.JPump.PressureUnits
                    .FlowType = LocalFormJctObj.JPump.FlowType
                    .FlowUnits = LocalFormJctObj.JPump.FlowUnits
                    .PowerType = LocalFormJctObj.JPump.PowerType
                    .PowerUnits = LocalFormJctObj.JPump.PowerUnits
                    .Speed = LocalFormJctObj.JPump.Speed
                    .PumpState = LocalFormJctObj.JPump.PumpState
                    .ImpellerData = LocalFormJctObj.JPump.ImpellerData
                    .IntegralCheckValve = LocalFormJctObj.JPump.IntegralCheckValve
                    .ControlType = LocalFormJctObj.JPump.ControlType
                    .ControlValue = LocalFormJctObj.JPump.ControlValue
                    .ControlUnits = LocalFormJctObj.JPump.ControlUnits
                    .ControlIfExceeded = LocalFormJctObj.JPump.ControlIfExceeded
                    .ControlPressureStagnation = LocalFormJctObj.JPump.ControlPressureStagnation
                    .ViscosityCorrection = LocalFormJctObj.JPump.ViscosityCorrection
                    .ThermalEffType = LocalFormJctObj.JPump.ThermalEffType
                    .ThermalPercentage = LocalFormJctObj.JPump.ThermalPercentage
                    .ThermalPercentageUnits = LocalFormJctObj.JPump.ThermalPercentageUnits
                    .NPSHRefElevation = LocalFormJctObj.JPump.NPSHRefElevation
                    ' The motor and VFD efficiency data, and each transient data set below, are
                    ' cleared before CopyMeFrom, so no old entries remain beside the copied ones.
                    .ClearAllMotorAndVFDEffData()
                    .mvarMotorEfficiency.CopyMeFrom(LocalFormJctObj.JPump.MotorEfficiency)
                    .mvarVFDEfficiency.CopyMeFrom(LocalFormJctObj.JPump.VFDEfficiency)
                    .PctDependentValues = LocalFormJctObj.JPump.PctDependentValues
                    .TransientSpecialCondition = LocalFormJctObj.JPump.TransientSpecialCondition
                    .RepeatTransient(0) = LocalFormJctObj.JPump.RepeatTransient(0)
                    .RepeatTransient(1) = LocalFormJctObj.JPump.RepeatTransient(1)
                    .AbsoluteTime = LocalFormJctObj.JPump.AbsoluteTime
                    ' Event settings and transient data are kept as two parallel sets, indexed 0
                    ' and 1.
                    For iCounter = 0 To 1
                        .mvarEventParameter(iCounter) = LocalFormJctObj.JPump.EventParameter(iCounter)
                        .mvarEventOperator(iCounter) = LocalFormJctObj.JPump.EventOperator(iCounter)
                        .mvarEventValue(iCounter) = LocalFormJctObj.JPump.EventValue(iCounter)
                        .mvarEventValueUnits(iCounter) = LocalFormJctObj.JPump.EventValueUnits(iCounter)
                        .mvarEventFirstLocation(iCounter) = LocalFormJctObj.JPump.EventFirstLocation(iCounter)
                        .mvarEventFirstObject(iCounter) = LocalFormJctObj.JPump.EventFirstObject(iCounter)
                        .mvarEventSecondLocation(iCounter) = LocalFormJctObj.JPump.EventSecondLocation(iCounter)
                        .mvarEventSecondObject(iCounter) = LocalFormJctObj.JPump.EventSecondObject(iCounter)

                        .ClearAllTransientData(iCounter)
                        .mvarTransientData(iCounter).CopyMeFrom(LocalFormJctObj.JPump.TransientData(iCounter))
                    Next
                    .SubmergedPump = LocalFormJctObj.JPump.SubmergedPump
                    .TransientModel = LocalFormJctObj.JPump.TransientModel
                    .Inertia = LocalFormJctObj.JPump.Inertia
                    .InertiaUnits = LocalFormJctObj.JPump.InertiaUnits
                    .RatedSpeed = LocalFormJctObj.JPump.RatedSpeed
                    .FourQuadSource = LocalFormJctObj.JPump.FourQuadSource
                    .NumAngleIncr = LocalFormJctObj.JPump.NumAngleIncr
                    .FourQuadDataAngleType = LocalFormJctObj.JPump.FourQuadDataAngleType
                    .FourQuadData.CopyMeFrom(LocalFormJctObj.JPump.FourQuadData)
                    .FourQuadRatedConditions = LocalFormJctObj.JPump.FourQuadRatedConditions
                    .InertiaEstimate_RatedSpeed = LocalFormJctObj.JPump.InertiaEstimate_RatedSpeed
                    .InertiaEstimate_RatedHead = LocalFormJctObj.JPump.InertiaEstimate_RatedHead
                    .InertiaEstimate_RatedHeadUnits = LocalFormJctObj.JPump.InertiaEstimate_RatedHeadUnits
                    .InertiaEstimate_RatedFlow = LocalFormJctObj.JPump.InertiaEstimate_RatedFlow
                    .InertiaEstimate_RatedFlowUnits = LocalFormJctObj.JPump.InertiaEstimate_RatedFlowUnits
                    .InertiaEstimate_RatedEff = LocalFormJctObj.JPump.InertiaEstimate_RatedEff
                    .InertiaEstimate_RatedEffUnits = LocalFormJctObj.JPump.InertiaEstimate_RatedEffUnits
                    .InertiaEstimate_FluidDensity = LocalFormJctObj.JPump.InertiaEstimate_FluidDensity
                    .InertiaEstimate_FluidDensityUnits = LocalFormJctObj.JPump.InertiaEstimate_FluidDensityUnits
                    .InertiaEstimate_UseSystemProperties = LocalFormJctObj.JPump.InertiaEstimate_UseSystemProperties
                End With

                ' After the copy, the linked junction's final spec transfer runs so its derived
                ' data matches the new values.
                Call DoFinalJctSpecXfer(Nothing, LinkedJctIndex)
            Else
                'Then only update the other pump from this form's pump (which is not linked as a takeoff)
                'None of this to do!

            End If 'not UpdateLinksOnly

        End If 'Positive linked pump number

    End Sub
    ''' <summary>
    ''' Scans every pump junction and resets to -1 any upstream or downstream takeoff link equal to
    ''' PumpNumber. Pumps that point elsewhere keep their links. Passing a number no pump references
    ''' changes nothing.
    ''' </summary>
    Public Sub ClearPumpLinksForTakeoff(ByRef PumpNumber As Integer)

        Dim iCounter As Integer
        Dim AlreadySet_Up As Integer
        Dim PumpCount As Integer 'Temporary

        'Clear any pumps which point to this pump to be takeoff
        PumpCount = NumberOfComponentTypes(17)

        AlreadySet_Up = 0
        For iCounter = 1 To PumpCount
            AlreadySet_Up = 0
            If JctPump(iCounter).JPump.UpstreamJctForTakeoffCalcs = PumpNumber Then JctPump(iCounter).JPump.UpstreamJctForTakeoffCalcs = -1
            If JctPump(iCounter).JPump.DownstreamJctForTakeoffCalcs = PumpNumber Then JctPump(iCounter).JPump.DownstreamJctForTakeoffCalcs = -1

        Next

    End Sub

    Friend Function GetSuggested4QDataSetIndex(ByVal Ns As Single, ByVal ApplyFilter As Boolean) As Integer

        Return 0

    End Function

    ''' <summary>
    ''' Without an integral check valve, backflow is always allowed. With one, backflow is allowed
    ''' only when CloseVelocity is numeric and negative: -0.5 allows it, while 0, a positive value
    ''' or a non-numeric value blocks it.
    ''' </summary>
    Private Function ConfigurationAllowsBackflow() As Boolean

        If IntegralCheckValve Then
            If IsNumeric(CloseVelocity) Then
                If CloseVelocity >= 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Appends messages to the caller's ErrorList and returns False when the pump's category
    ''' forbids its transient model or its steady and transient data disagree. Any exception also
    ''' returns False.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Dim SteadyTransientErrors As String = Nothing
        Dim IsConsistent As Boolean = True

        Try
            Select Case PumpCategory
                ' Only categories 1 and 4 restrict the transient model. Category 1 allows models 0
                ' and 1, category 4 allows 0, 1 and 2, and the other listed categories pass
                ' without a check.
                Case 0
                Case 1
                    If Not (TransientModel = 0 OrElse TransientModel = 1) Then
                        IsConsistent = False
                        ErrorList = ErrorList & Chr(149) & " Positive Displacement pumps cannot have an inertial trip transient. Change the transient type or change the pump type to centrifugal." & vbCrLf
                    End If
                Case 4
                    If Not (TransientModel = 0 OrElse TransientModel = 1 OrElse TransientModel = 2) Then
                        IsConsistent = False
                        ErrorList = ErrorList & Chr(149) & " Pump as Turbine can only have flow vs time transient. Change the pump type or transient type." & vbCrLf
                    End If
                Case 5
                Case 2
                Case 3
            End Select

            If Parent.TransientDataExists() Then
                ' The steady/transient mismatch is ignored when the parent's system curve has
                ' fixed flow. Otherwise the first two characters of the collected errors are
                ' dropped before they are appended.
                If Not SteadyTransientConsistent(Parent, SteadyTransientErrors, True) AndAlso Not Parent.SystemCurveIsFixedFlow Then
                    IsConsistent = False
                    SteadyTransientErrors = SteadyTransientErrors.Substring(2)
                    ErrorList = ErrorList & SteadyTransientErrors
                End If
            End If

            ' Every line of ErrorList is added to the property definitions, including lines the
            ' caller passed in. Splitting on vbCrLf leaves an empty last piece after the final one,
            ' which the Count - 2 bound skips.
            If ErrorList.Length > 0 Then
                Dim ErrorLines() As String = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For iLine As Integer = 0 To ErrorLines.Count - 2
                    ' The property-definition arrays are grown one slot at a time and filled at
                    ' the new count, so entries occupy indices starting at 1.
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    ' Mid from position 3 strips the leading bullet character and space that each
                    ' message is built with. Every added entry gets status 0.
                    mvarPropDefString(mvarNumPropDefs) = Mid(ErrorLines(iLine), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            Return IsConsistent
        Catch ex As Exception
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Reports whether the inputs read by RecalcTotalRotatingInertia are present. These are
    ''' efficiency data for configuration 0, usable flow and pressure units, non-negative BEP head
    ''' and maximum efficiency, and a numeric rated speed. For mass flow, a non-negative density
    ''' with units is also needed. Category 4 pumps always return False.
    ''' </summary>
    Public Function CanTotalRotatingInertiaBeCalculated() As Boolean

        Dim CanCalculate As Boolean = True
        Dim UpstreamPipeIndex As Integer

        ' A negative ParentJctIndex is stored back as its absolute value, which changes the field
        ' for every later use, not just this check.
        If ParentJctIndex < 0 Then
            ParentJctIndex = ParentJctIndex * -1
        End If

        UpstreamPipeIndex = JctObj(ParentJctIndex).GetUpstreamPipeIndex(False)

        If EfficiencyDataExists(0) Then
            Select Case FlowType
                Case 0
                    If Not CommonStrings.UnitsExist(FlowUnits) Then CanCalculate = False
                ' Mass flow needs a density to become volumetric flow. With variable properties it
                ' comes from the upstream pipe, so a pump without an upstream pipe cannot be
                ' estimated. Otherwise the system density is used.
                Case 1
                    If ComponentData.SystemData.VariableProperties = 1 Then
                        If UpstreamPipeIndex > 0 Then
                            With PipeObj(UpstreamPipeIndex)
                                If .FluidDensity < 0 Then CanCalculate = False
                                If Not CommonStrings.UnitsExist(.FluidDensityUnits) Then CanCalculate = False
                            End With
                        Else
                            CanCalculate = False
                        End If
                    Else
                        With ComponentData.SystemData
                            If .Density < 0 Or Not CommonStrings.UnitsExist(.DensityUnits) Then CanCalculate = False
                        End With
                    End If
                    If BEP_Flow < 0 Or Not CommonStrings.UnitsExist(FlowUnits) Then CanCalculate = False
            End Select
            If BEP_DH < 0 Or Not CommonStrings.UnitsExist(PressureUnits) Then CanCalculate = False
            If MaxEfficiency < 0 Then CanCalculate = False
        Else
            CanCalculate = False
        End If

        If PumpCategory = 4 Then
            CanCalculate = False
        Else
            If Not String.IsNullOrEmpty(CStr(RatedSpeed)) Then
                If Not IsNumeric(CommonNumbers.CSingle(CStr(RatedSpeed))) Then CanCalculate = False
            Else
                CanCalculate = False
            End If
        End If

        ' System density units are required in every case, even when a pipe density is used above.
        If Not CommonStrings.UnitsExist(ComponentData.SystemData.DensityUnits) Then CanCalculate = False

        If CanCalculate Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds the estimate from the pump's own data: density in lbm/ft3, BEP flow in ft3/s, BEP
    ''' head in feet and efficiency as a fraction. It passes these to calcTotalRotatingInertia and
    ''' converts the result into RotatingInertia_UserUnits. Any exception returns -1.
    ''' </summary>
    Public Function RecalcTotalRotatingInertia(ByVal PumpObject As JunctionCommon, ByVal RatedSpeed_decimal As Single, ByVal RotatingInertia_UserUnits As String, Optional ByVal ShowMessages As Boolean = False) As Object

        Dim BEPFlow_ft3_s As Single
        Dim Density_lbm_ft3 As Single

        Try
            Dim BEPHead_ft As Single
            Dim BEPEff_decimal As Single
            Dim Inertia_lbm_ft2 As Single
            Dim UpstreamPipeIndex As Integer = PumpObject.GetUpstreamPipeIndex(False)

            ' With variable properties, density is read from the upstream pipe. If there is none,
            ' density stays 0, and the message is shown only when ShowMessages is True.
            If ComponentData.SystemData.VariableProperties = 1 Then
                If UpstreamPipeIndex > 0 Then
                    Density_lbm_ft3 = PipeObj(UpstreamPipeIndex).FluidDensity * Units_Mod.GetConversionFactor(8, PipeObj(UpstreamPipeIndex).FluidDensityUnits, "lbm/ft3")
                ElseIf ShowMessages Then
                    ShowMessage("At least one connecting pipe is required to enter 4Q data with variable fluid properties.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                End If
            Else
                Density_lbm_ft3 = ComponentData.SystemData.Density * Units_Mod.GetConversionFactor(8, ComponentData.SystemData.DensityUnits, "lbm/ft3")
            End If

            ' The BEP is recalculated for the current configuration before BEP_Flow, BEP_DH and
            ' MaxEfficiency are read, so the estimate uses current values rather than stale ones.
            PumpObject.JPump.UpdateBEP(PumpObject.JPump.CurrentConfig, 0, -1, 0)

            Select Case PumpObject.JPump.FlowType
                Case 0
                    BEPFlow_ft3_s = PumpObject.JPump.BEP_Flow * Units_Mod.GetConversionFactor(4, PumpObject.JPump.FlowUnits, "ft3/sec")
                ' Mass flow is converted to lbm/s and divided by density to give ft3/s. For
                ' example, 62.4 lbm/s at 62.4 lbm/ft3 gives 1 ft3/s.
                Case 1
                    BEPFlow_ft3_s = PumpObject.JPump.BEP_Flow * Units_Mod.GetConversionFactor(5, PumpObject.JPump.FlowUnits, "lbm/sec") / Density_lbm_ft3
            End Select

            ' Only PressureType 0 is converted from PressureUnits to feet. Other types are taken
            ' as already being a head in feet.
            If PumpObject.JPump.PressureType = 0 Then
                BEPHead_ft = PumpObject.JPump.BEP_DH * Units_Mod.GetConversionFactor(0, PumpObject.JPump.PressureUnits, "feet")
            Else
                BEPHead_ft = PumpObject.JPump.BEP_DH
            End If

            BEPEff_decimal = PumpObject.JPump.MaxEfficiency / 100

            Inertia_lbm_ft2 = calcTotalRotatingInertia(Density_lbm_ft3, BEPHead_ft, BEPFlow_ft3_s, BEPEff_decimal, RatedSpeed_decimal)

            Return Inertia_lbm_ft2 * Units_Mod.GetConversionFactor(32, "lbm-ft2", RotatingInertia_UserUnits)
        Catch ex As Exception
        End Try

        Return -1

    End Function

    ''' <summary>
    ''' Converts the inputs to SI units and computes shaft power in kW as
    ''' density*flow*head*9.8/efficiency/1000. It then adds an impeller term, 15e6*(P/N^3)^0.9556,
    ''' and a motor term, 118*(P/N)^1.48, giving kg-m2 that is returned in lbm-ft2. For example,
    ''' 1000 kg/m3, 0.1 m3/s, 50 m and efficiency 0.8 give P = 61.25 kW.
    ''' </summary>
    Public Shared Function calcTotalRotatingInertia(ByVal Density_lbm_ft3 As Single, ByVal BEP_Head_ft As Single, ByVal BEP_Flow_ft3_s As Single, ByVal BEP_Efficiency_decimal As Single, ByVal Speed_decimal As Single) As Double

        Dim Density_kg_m3 As Single = Density_lbm_ft3 * Units_Mod.Convert_From_lbm_ft3("kg/m3")
        Dim Head_m As Single = BEP_Head_ft * Units_Mod.Convert_From_Feet("meters")
        Dim Flow_m3_s As Single = BEP_Flow_ft3_s * Units_Mod.Convert_From_CFS("m3/sec")
        Dim Power_kW As Double = Density_kg_m3 * Flow_m3_s * Head_m / BEP_Efficiency_decimal / 1000 * 9.8
        Dim ImpellerInertia As Double = 15000000.0 * Math.Pow(Power_kW / Math.Pow(Speed_decimal, 3), 0.9556)
        Dim MotorInertia As Double = 118 * Math.Pow(Power_kW / Speed_decimal, 1.48)
        Dim TotalInertia As Double = ImpellerInertia + MotorInertia

        Return TotalInertia * Units_Mod.GetConversionFactor(32, "kg-m2", "lbm-ft2")

    End Function
#End Region

#Region "Public Grid Functions"

    ''' <summary>
    ''' Returns the first row whose RowData equals ItemID. When nothing matches it returns 0, which
    ''' looks the same as a match on row 0.
    ''' </summary>
    Public Function GetIndexForGridItem(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ItemID As Integer) As Integer

        Dim iRow As Integer

        With GEGrid
            For iRow = 0 To .Rows - 1
                If .RowData(iRow) = ItemID Then
                    Return iRow
                End If
            Next
        End With

        Return 0

    End Function

    Public Sub SetGlobalEditGridDependents(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridRow As Integer, ByRef GridCol As Integer, ByVal BoxChecked As C1.Win.C1FlexGrid.Classic.CellCheckedSettings)

    End Sub

    ''' <summary>
    ''' Column headings for the transient grid depend on TransientModel. Models 1 and 4 get a
    ''' data-point column, a time column and one value column. Models 5 and 6 get speed and torque
    ''' columns chosen by StartupSpeedType. Models 2 and 3 get fixed speed-percent and torque
    ''' columns. Any other model gives an empty list.
    ''' </summary>
    Private Function GetTransientGridHeaderNames() As List(Of String)

        Dim HeaderNames As New List(Of String)

        Select Case TransientModel
            Case 1, 4
                HeaderNames.Add("Data" & vbCrLf & "Point")
                HeaderNames.Add("Time")
                ' The value column's wording depends on whether values are absolute or a
                ' percentage of steady state. For category 0 it is then chosen by ControlType, and
                ' for category 1 by PD_FlowrateType and PumpType. Other categories add no value
                ' column.
                If PctDependentValues = 0 Then
                    If PumpCategory = 0 Then
                        Select Case ControlType
                            Case 0
                                HeaderNames.Add("Pump Speed")
                            Case 3
                                HeaderNames.Add("Disch. Head")
                            Case 4
                                HeaderNames.Add("Disch. Pressure")
                            Case 1
                                HeaderNames.Add("Vol. Flow")
                            Case 2
                                HeaderNames.Add("Mass Flow")
                            Case 5
                                HeaderNames.Add("Suction Head")
                            Case 6
                                HeaderNames.Add("Suction Pressure")
                        End Select
                    ElseIf PumpCategory = 1 Then
                        If PD_FlowrateType = 1 Or PD_FlowrateType = 2 Then
                            HeaderNames.Add("Pump Speed" & vbCrLf & "(Percent)")
                        Else
                            If PumpType = 1 Then
                                HeaderNames.Add("Vol. Flow")
                            ElseIf PumpType = 2 Then
                                HeaderNames.Add("Mass Flow")
                            End If
                        End If
                    End If
                Else
                    If PumpCategory = 0 Then
                        Select Case ControlType
                            Case 0
                                HeaderNames.Add("% Speed of" & vbCrLf & "Steady-State")
                            Case 3
                                HeaderNames.Add("% Disch. Head" & vbCrLf & "Steady-State")
                            Case 4
                                HeaderNames.Add("% Disch. Pressure" & vbCrLf & "Steady-State")
                            Case 1
                                HeaderNames.Add("% Vol. Flow" & vbCrLf & "Steady-State")
                            Case 2
                                HeaderNames.Add("% Mass Flow" & vbCrLf & "Steady-State")
                            Case 5
                                HeaderNames.Add("% Suction Head" & vbCrLf & "Steady-State")
                            Case 6
                                HeaderNames.Add("% Suction Pressure" & vbCrLf & "Steady-State")
                        End Select
                    ElseIf PumpCategory = 1 Then
                        ' Only in the percentage branch does application 9 with PumpType 6 also
                        ' get the speed-percent heading.
                        If (PD_FlowrateType = 1 Or PD_FlowrateType = 2) OrElse (GetAppNumber() = 9 AndAlso PumpType = 6) Then
                            HeaderNames.Add("Pump Speed" & vbCrLf & "(Percent)")
                        Else
                            If PumpType = 1 Then
                                HeaderNames.Add("Vol. Flow")
                            ElseIf PumpType = 2 Then
                                HeaderNames.Add("Mass Flow")
                            End If
                        End If
                    End If
                End If
            Case 5, 6
                HeaderNames.Add("Data" & vbCrLf & "Point")
                Select Case StartupSpeedType
                    Case 0
                        HeaderNames.Add("Shaft Speed" & vbCrLf & "(rpm)")
                        HeaderNames.Add("Motor or Driver" & vbCrLf & "Torque")
                    Case 1
                        HeaderNames.Add("Pump Speed" & vbCrLf & "(Percent)")
                        HeaderNames.Add("Motor or Driver" & vbCrLf & "Torque")
                    Case 2
                        HeaderNames.Add("Motor Speed" & vbCrLf & "(Percent)")
                        HeaderNames.Add("Motor or Driver" & vbCrLf & "Torque")
                End Select
            Case 2, 3
                HeaderNames.Add("Data" & vbCrLf & "Point")
                HeaderNames.Add("Pump Speed" & vbCrLf & "(Percent)")
                HeaderNames.Add("Motor or Driver" & vbCrLf & "Torque")
        End Select

        Return HeaderNames

    End Function

#End Region

#Region "Conversions"

    ''' <summary>
    ''' Returns the display name for a cylinder arrangement. A value outside the enum returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function PD_CylinderArrangementText(ByVal Arrangement As cylinderArrangement) As String

        Dim ArrangementText As String = Nothing

        Select Case Arrangement
            Case cylinderArrangement.Inline_0degree
                ArrangementText = "Inline"
            Case cylinderArrangement.Opposed_180degree
                ArrangementText = "Opposed"
            Case cylinderArrangement.SingleCylinder
                ArrangementText = "Single Cylinder"
            Case cylinderArrangement.V_90degree
                ArrangementText = "V"
            Case cylinderArrangement.Radial
                ArrangementText = "Radial"
        End Select

        Return ArrangementText

    End Function

#End Region

End Class
