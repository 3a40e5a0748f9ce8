' Holds one control valve junction's state as public and private fields: valve and control type,
' setpoint, loss data, failure actions, override settings, rate limits, events, and working
' values. CopyJctTypeDataFromGrid fills this instance from another junction's valve, one setting
' group per checked grid row. FindConstraint searches a 1-based list of constraint names, and
' GetContolUnitFamily picks a units family from a valve kind and the current ControlType. The copy
' works on this instance's own fields in grid row order, so a group copied earlier can change how
' a later group is handled.
Option Strict Off
Option Explicit On

Imports DevExpress.Data
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ControlValve
    Friend FCV_ControlledClosed As Boolean
    Public LastCv As Single
    Public LastFlow As Single
    Public LastPressure As Single
    Public OverrideState As cvoverrideStateEnum
    Public StartIndexClosing As Integer
    Public StartIndexOpening As Integer
    Public TransientStartTime As Single
    Public TransientState As Integer
    Public ValveState As Integer
    Public LastK As Single
    Public ValveType As Integer
    Public ControlType As Integer
    Public Stagnation As Integer
    Public ControlValue As Single
    Public ControlUnits As String
    Public RemoteJct As Integer
    Public RemoteJctInOut As Integer
    Public CurveFitType As Integer
    Public ClosedType As Integer
    Public AlwaysControl As Boolean
    Public UseDefaultFailureAction As Boolean
    Public FailureActionInlet As Integer
    Public FailureActionOutlet As Integer
    Public LossType As Integer
    Public CvKvFromTable As Integer
    Public FullOpenLoss As Single
    Public FullOpenXt As Single
    Public FD As Single
    Public FL As Single
    Private mvarID As Single
    Private mvarIDUnits As String

    ''' <summary>
    ''' Open-percent table. CopyJctTypeDataFromGrid replaces it through CopyMeFrom and can read it
    ''' at 100 percent to reset FullOpenLoss.
    ''' </summary>
    Private mvarOpenPctInfo As RawDataSet
    Public OpenPctProfile As OpenPctProfileEnum
    Private mvarFlowControlVolFlow As Single
    Private mvarFlowControlVolFlowSolver As Single

    Public PctDependentValuesFailure As Integer
    Public PctDependentValues As Integer
    Private mvarTransientSpecialCondition As Integer
    Public AbsoluteTime As Integer
    Friend TransientParameter_Cv As Integer

    Public OverrideFunction As cvoverrideFunctionEnum
    Public OverrideType As Integer
    Public OverrideStagnation As Integer
    Public OverrideValue As Single
    Public OverrideUnits As String
    Public OverrideAtSteady As Integer
    Public OverrideControlSolver As Single
    Private mvarOptimizeFlag As Integer
    Public CVListName As String
    Public LinkData As Integer
    ''' <summary>
    ''' Upper bound for FindConstraint's search; it must not exceed the last index of
    ''' mvarConstraintName.
    ''' </summary>
    Private mvarNumConstraints As Integer
    ''' <summary>
    ''' Constraint names are used from index 1 up to mvarNumConstraints; FindConstraint never reads
    ''' index 0.
    ''' </summary>
    Private mvarConstraintName() As String
    Public JctCostDBDesc As String
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    Public PrSet As Single
    Public SolverFailureState As Integer
    Public FailureActionInletSolver As Integer
    Public FailureActionOutletSolver As Integer

    ''' <summary>
    ''' FromRatePercent, ToRatePercent, MaxUserOpeningRate and MaxUserClosingRate are parallel
    ''' arrays filled from index 1 to NumberofRateDataPoints. Each entry n of one array belongs with
    ''' entry n of the others.
    ''' </summary>
    Public FromRatePercent() As Single
    Public ToRatePercent() As Single
    Public MaxUserOpeningRate() As Single
    Public MaxUserClosingRate() As Single
    ''' <summary>
    ''' Count of rate rows. It sizes all four rate arrays when they are copied, so the arrays and
    ''' this count must change together.
    ''' </summary>
    Public NumberofRateDataPoints As Integer
    Public ApplyOpeningRate As Boolean
    Public ApplyClosingRate As Boolean

    ' Variables used for control valve remote Junction
    Public IDSolver As Single
    Public XtSolver As Single
    Public XtpSolver As Single
    Private ZetaSum As Single
    Public FP As Single

    'Control Valve Network Variables
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer

    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer

    Public NumJctTypePopUpLines As Integer

    Private mvarStoredControlValue As Single

    Public PressureControlSteady As Single
    Public FlowControlSteady As Single
    Public TransientExistsOpening As Boolean
    Public TransientExistsClosing As Boolean
    Public TransientExists As Boolean
    Public PressureControlSolver As Single
    Public FlowControlSolver As Single
    Public FullyOpenCV As Single
    Public DeltaPressureSolver As Single
    Public StaticMultiplier As Single
    Public StartIndex As Integer

    Public OutputVolFlowAcc As Single
    Public OutputMassFlowAcc As Single

    Public ValveFailed As Boolean
    Public ValveAddedPressure As Boolean
    Public ValveFailureTime As Single

    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    ''' <summary>
    ''' Returns True only if at least one transient data group was refused because its units did not
    ''' match; every other checked group is copied without a status. Grid rows are read from top to
    ''' bottom, and each group reads this valve's fields as they stand at that moment. So LossType
    ''' for the open-percent step, and ValveType for the override step, come from the source only if
    ''' their rows were checked and sit higher in the grid.
    ''' </summary>
    Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon,
                                     ByRef GEGrid As C1FlexGridClassic) As Boolean

        ' In EXE_Mode, a runtime error here does not stop the copy; execution moves on to the next
        ' statement.
        If EXE_Mode Then On Error Resume Next
        '------------------------------------------------------------------------------------------------------
        'This method copies the Control Valve properties as defined in the JctCopyDefinedJctTypeData() routine
        'to the target Control Valves based on the target grid selection items for data categories to be copied
        'into the target Junctions.
        '------------------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim n As Integer
        Dim SourceCV As ControlValve
        Dim ReportFailure As Boolean

        ' Starts False, and only the two transient data branches set it to True.
        ReportFailure = False
        ' Only the source's control valve object is used; the local is cleared again before
        ' returning.
        SourceCV = SourceJct.JControlValve

        ' RowData on each grid row holds a jctctrlvlvlistItems value that chooses which group to
        ' copy.
        For i = 0 To GEGrid.Rows - 1
            ' Column 1 holds the check box, and a row whose box is not ticked is skipped.
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(i)
                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistApplyRateLimits
                        ' The count is copied first because it sizes the four arrays below.
                        NumberofRateDataPoints = SourceCV.NumberofRateDataPoints
                        ' ReDim(N) gives indices 0 to N, and only 1 to N are filled. With N = 0
                        ' each array holds one unused slot and the loop below does not run.
                        ReDim FromRatePercent(NumberofRateDataPoints)
                        ReDim ToRatePercent(NumberofRateDataPoints)
                        ReDim MaxUserClosingRate(NumberofRateDataPoints)
                        ReDim MaxUserOpeningRate(NumberofRateDataPoints)
                        For n = 1 To SourceCV.NumberofRateDataPoints
                            FromRatePercent(n) = SourceCV.FromRatePercent(n)
                            ToRatePercent(n) = SourceCV.ToRatePercent(n)
                            MaxUserClosingRate(n) = SourceCV.MaxUserClosingRate(n)
                            MaxUserOpeningRate(n) = SourceCV.MaxUserOpeningRate(n)
                        Next
                        ApplyClosingRate = SourceCV.ApplyClosingRate
                        ApplyOpeningRate = SourceCV.ApplyOpeningRate

                    ' Both rows copy the same five fields, so ticking either one brings over the
                    ' valve type, control type, stagnation flag and setpoint with its units.
                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistValveType, ControlValve.jctctrlvlvlistItems.jctctrlvlvListControlSetting
                        ValveType = SourceCV.ValveType
                        ControlType = SourceCV.ControlType
                        Stagnation = SourceCV.Stagnation

                        ControlValue = SourceCV.ControlValue
                        ControlUnits = SourceCV.ControlUnits

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistRemoteJct
                        RemoteJct = SourceCV.RemoteJct
                        RemoteJctInOut = SourceCV.RemoteJctInOut

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistAlwaysControl
                        AlwaysControl = SourceCV.AlwaysControl

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistCloseType
                        UseDefaultFailureAction = SourceCV.UseDefaultFailureAction
                        FailureActionInlet = SourceCV.FailureActionInlet
                        FailureActionOutlet = SourceCV.FailureActionOutlet
                        ' Called after the three failure-action values are copied, so it works
                        ' from the source's settings rather than the old ones.
                        SetDefaultFailureActions()

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistFullOpenLoss
                        LossType = SourceCV.LossType
                        CvKvFromTable = SourceCV.CvKvFromTable
                        FullOpenLoss = SourceCV.FullOpenLoss

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistFullOpenXt
                        FullOpenXt = SourceCV.FullOpenXt

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistOpenPct
                        ' This valve's existing open-percent data is cleared before the source
                        ' table is copied in.
                        Call ClearAllOpenPctData(False)
                        Call mvarOpenPctInfo.CopyMeFrom(SourceCV.OpenPctInfo)

                        OpenPctProfile = SourceCV.OpenPctProfile
                        ' LossType and CvKvFromTable are this valve's current values. They are the
                        ' source's only if the full-open loss row came earlier in the grid.
                        Select Case LossType
                            Case ValveLossTypeEnum.ValveLossCV,
                                 ValveLossTypeEnum.ValveLossK
                                If CvKvFromTable = 0 Then

                                Else
                                    ' When Cv or K comes from the table, the full-open loss is
                                    ' taken from the table interpolated at 100 percent open.
                                    FullOpenLoss = OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)

                                End If
                        End Select

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistFirstTransientData
                        ' The source data is refused only when its units differ from this valve's
                        ' ControlUnits and are also not "Percent". For example, "kPa" data against
                        ' a "psia" setpoint is refused, but "Percent" data is always accepted. A
                        ' refusal adds three lines to the parent junction's error list and leaves
                        ' this valve's transient data untouched.
                        If ControlUnits <> SourceCV.TransientData(0).YUnits(1) And
                            SourceCV.TransientData(0).YUnits(1) <> "Percent" Then
                            ' incompatible transient data -- not allowed (no poly conversion)
                            Call GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) &
                                    " - New transient data units (" & SourceCV.TransientData(0).YUnits(1) &
                                     ") do not match original Control Setpoint units (" & ControlUnits & ").")
                            Call JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) &
                                     " by selecting the correct Valve Type and Control Setpoint units")
                            Call JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("  -- on the Control Valve Model tab, or by applying changes to the J" &
                                    ToSTR(JctObj(ParentJctIndex).Number) & " Control Type and Setpoint")
                            ReportFailure = True
                        Else
                            ' Existing slot 0 data is cleared before copying. PctDependentValues
                            ' and TransientParameter_Cv are copied with it, so they match the new
                            ' data.
                            Call ClearAllTransientData(0, False)
                            Call TransientData(0).CopyMeFrom(SourceCV.TransientData(0))
                            PctDependentValues = SourceCV.PctDependentValues
                            TransientParameter_Cv = SourceCV.TransientParameter_Cv
                        End If

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistSecondTransientData
                        ' Same unit check and error reporting as the first transient data group,
                        ' but for slot 1.
                        If ControlUnits <> SourceCV.TransientData(1).YUnits(1) And
                        SourceCV.TransientData(1).YUnits(1) <> "Percent" Then
                            ' incompatible transient data -- not allowed (no poly conversion)
                            Call GlobalDeclarations.JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) &
                                    " - New transient data units (" & SourceCV.TransientData(1).YUnits(1) &
                                    ") do not match original Control Setpoint units (" & ControlUnits & ").")
                            Call JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) &
                                     " by selecting the correct Valve Type and Control Setpoint units")
                            Call JctObj(ParentJctIndex).AddStringToErrorArray _
                                    ("  -- on the Control Valve Model tab, or by applying changes to the J" &
                                    ToSTR(JctObj(ParentJctIndex).Number) & " Control Type and Setpoint")
                            ReportFailure = True
                        Else
                            ' Slot 1 is replaced only after the unit check passes; the shared
                            ' flags follow it as in slot 0.
                            Call ClearAllTransientData(1, False)
                            Call TransientData(1).CopyMeFrom(SourceCV.TransientData(1))
                            PctDependentValues = SourceCV.PctDependentValues
                            TransientParameter_Cv = SourceCV.TransientParameter_Cv
                        End If

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistOverrideInfo
                        ' When the source has no override, this valve's override is reset to none
                        ' with pressure type, its own Stagnation, zero value and "None" units;
                        ' OverrideAtSteady is left as it was.
                        If SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionNone Then
                            OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionNone
                            OverrideType = ComponentData.ParameterData.PressureType
                            OverrideStagnation = Stagnation
                            OverrideValue = 0.0
                            OverrideUnits = "None"
                        End If
                        ' A source override is taken only if it fits this valve's current
                        ' ValveType. If it does not fit, this valve keeps its own override unless
                        ' the reset above already cleared it. Any other ValveType gets no override
                        ' from the source.
                        Select Case ValveType
                            ' Valve type 0 accepts only low inlet pressure or high flow overrides.
                            Case 0
                                If SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure Or
                                   SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighFlow Then
                                    OverrideFunction = SourceCV.OverrideFunction
                                    OverrideType = SourceCV.OverrideType
                                    OverrideStagnation = SourceCV.OverrideStagnation
                                    OverrideValue = SourceCV.OverrideValue
                                    OverrideUnits = SourceCV.OverrideUnits
                                    OverrideAtSteady = SourceCV.OverrideAtSteady
                                End If

                            ' Valve type 1 accepts only high outlet pressure or high flow
                            ' overrides.
                            Case 1
                                If SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure Or
                                   SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighFlow Then
                                    OverrideFunction = SourceCV.OverrideFunction
                                    OverrideType = SourceCV.OverrideType
                                    OverrideStagnation = SourceCV.OverrideStagnation
                                    OverrideValue = SourceCV.OverrideValue
                                    OverrideUnits = SourceCV.OverrideUnits
                                    OverrideAtSteady = SourceCV.OverrideAtSteady
                                End If

                            ' Valve type 2 accepts only low inlet pressure or high outlet pressure
                            ' overrides.
                            Case 2
                                If SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure Or
                                   SourceCV.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure Then
                                    OverrideFunction = SourceCV.OverrideFunction
                                    OverrideType = SourceCV.OverrideType
                                    OverrideStagnation = SourceCV.OverrideStagnation
                                    OverrideValue = SourceCV.OverrideValue
                                    OverrideUnits = SourceCV.OverrideUnits
                                    OverrideAtSteady = SourceCV.OverrideAtSteady
                                End If
                        End Select

                    ' Assigned through the property rather than straight to
                    ' mvarTransientSpecialCondition.
                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistTransientSpecialCondition
                        TransientSpecialCondition = SourceCV.TransientSpecialCondition

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistRepeatTransient
                        ' Both repeat settings, indices 0 and 1, are copied together under one
                        ' row.
                        RepeatTransient(0) = SourceCV.RepeatTransient(0)
                        RepeatTransient(1) = SourceCV.RepeatTransient(1)

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistAbsoluteTime
                        AbsoluteTime = SourceCV.AbsoluteTime

                    ' Event slots 0 and 1 are copied separately. Each copies its parameter,
                    ' operator, value with units, and both location and object pairs.
                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistFirstEvent
                        EventParameter(0) = SourceCV.EventParameter(0)
                        EventOperator(0) = SourceCV.EventOperator(0)
                        EventValue(0) = SourceCV.EventValue(0)
                        EventValueUnits(0) = SourceCV.EventValueUnits(0)
                        EventFirstLocation(0) = SourceCV.EventFirstLocation(0)
                        EventFirstObject(0) = SourceCV.EventFirstObject(0)
                        EventSecondLocation(0) = SourceCV.EventSecondLocation(0)
                        EventSecondObject(0) = SourceCV.EventSecondObject(0)

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistSecondEvent
                        EventParameter(1) = SourceCV.EventParameter(1)
                        EventOperator(1) = SourceCV.EventOperator(1)
                        EventValue(1) = SourceCV.EventValue(1)
                        EventValueUnits(1) = SourceCV.EventValueUnits(1)
                        EventFirstLocation(1) = SourceCV.EventFirstLocation(1)
                        EventFirstObject(1) = SourceCV.EventFirstObject(1)
                        EventSecondLocation(1) = SourceCV.EventSecondLocation(1)
                        EventSecondObject(1) = SourceCV.EventSecondObject(1)

                    Case ControlValve.jctctrlvlvlistItems.jctctrlvlvlistOptFlag
                        OptimizeFlag = SourceCV.OptimizeFlag

                End Select
            End If
        Next

        ' Releases only this local reference; the source junction's valve is not changed.
        SourceCV = Nothing
        ' The result is the OR of all unit-mismatch refusals found during the loop.
        CopyJctTypeDataFromGrid = ReportFailure
    End Function

    ''' <summary>
    ''' Returns True on the first name that matches and writes its 1-based position to
    ''' ConstraintIndex. If no name matches, it returns False and leaves ConstraintIndex unchanged,
    ''' so a caller should check the result before using the index. ConstraintName is only read.
    ''' </summary>
    Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean

        ' In EXE_Mode, an error inside the search skips ahead instead of stopping.
        If EXE_Mode Then On Error Resume Next

        Dim ReturnValue As Boolean
        Dim ConTotal As Integer
        Dim i As Integer

        ReturnValue = False
        ConTotal = mvarNumConstraints
        ' Linear search from 1 to mvarNumConstraints; a count of zero skips the loop and gives
        ' False.
        For i = 1 To ConTotal
            If mvarConstraintName(i) = ConstraintName Then
                ReturnValue = True
                ' Exit For keeps the first match if the same name appears more than once.
                ConstraintIndex = i
                Exit For
            End If
        Next

        FindConstraint = ReturnValue
    End Function

    ''' <summary>
    ''' The units family depends on the valveKind argument and on this instance's ControlType field,
    ''' so set ControlType before calling. For example, valveKind 2 with ControlType 1 gives the Cvc
    ''' back-pressure family, and valveKind 0 with ControlType 0 gives UnitsNone.
    ''' </summary>
    Private Function GetContolUnitFamily(ByVal valveKind As Integer) As Integer

        ' Only kind 2 uses the Cvc families; every other kind uses the "Other" back-pressure
        ' family or none.
        If valveKind = 2 Then
            If ControlType = 1 Then
                Return UnitsFamily.UnitsControlValveCvcBackPressure
            Else
                Return UnitsFamily.UnitsControlValveCvcUpstream
            End If
        Else
            If ControlType = 1 Then
                Return UnitsFamily.UnitsControlValveOtherBackPressure
            Else
                Return UnitsFamily.UnitsNone  'used for other control types.
            End If
        End If
    End Function

End Class
