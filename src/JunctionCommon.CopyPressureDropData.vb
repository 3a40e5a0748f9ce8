' Copies pressure-drop settings from one junction's component into this junction's component, and
' also updates a cost multiplier by type and builds a comma-separated parameter string.
' CopyPressureDropData works in two passes over shared local variables. First it reads the source
' component, chosen by the source's JctType and gated by per-type loss-type tests. Then, unless
' that pass left LossType at -1, it writes the locals into the component chosen by this junction's
' own JctType. This junction's RawDataFileName, not the source's, drives both the data-set lookup
' and the raw-data registration. BuildMDParams relies on SetInternalToJctType being called first
' so that mvarInternalType reflects the requested type.
Option Strict Off
Option Explicit On

Partial Friend Class JunctionCommon

    'NPSHR DataSet name and base gpm.
    ''' <summary>
    ''' This name is both the data set key for relief valve loss values and the file registered when
    ''' a copied curve fit is type 2. An empty name skips both.
    ''' </summary>
    Public RawDataFileName As String

    '18feb2011 scenario Name is used to set outliet stream ComesFromStreamID
    Public ScenarioName As String

    ''' <summary>
    ''' There is one private member per component type. In this file they are read only by
    ''' SetDataOrigin's slot routing.
    ''' </summary>
    Private mvarAreaChange As AreaChange
    Private mvarBranch As Branch
    Private mvarCheckValve As CheckValve
    Private mvarControlValve As ControlValve
    Private mvarDeadEnd As DeadEnd
    Private mvarElbow As Bend
    Private mvarFlowKnown As AssignedFlow
    Private mvarGenComp As GeneralComponent
    Private mvarHeatExch As HeatExchanger
    Private mvarOrifice As Orifice
    Private mvarPressureKnown As AssignedPressure
    Private mvarPump As Pump
    Private mvarReliefValve As ReliefValve
    Private mvarScreen As Screen_Cls
    Private mvarSeparator As Separator
    Private mvarSpray As Spray
    Private mvarTeeWye As TeeWye
    Private mvarThreeWayValve As ThreeWayValve
    Private mvarValve As Valve
    Private mvarVenturi As Venturi

    ''' <summary>
    ''' OtherJct is the source and Me is the target, and the two types may differ, as with a check
    ''' valve source copied into a valve target. Nine source types are handled: check valve, general
    ''' component, heat exchanger, orifice, relief valve, screen, spray, valve and venturi. Any
    ''' other source type, or a failed gate, leaves LossType at -1, and the method returns with
    ''' nothing changed.
    ''' </summary>
    Public Sub CopyPressureDropData(ByRef OtherJct As JunctionCommon)

        'This subroutine copies pressure drop data from one like junction
        'to another; used for combinning identical junctions.

        Dim CurvFitNum As Integer
        ' This is only set on the relief valve path for loss types 5 and 8, where it indexes this
        ' junction's raw data set.
        Dim DataSetIndex As Integer
        Dim BaseAreaType As Integer
        Dim BaseAreaValue As Single
        Dim BaseAreaUnits As String
        Dim LossType As Integer
        Dim PressureType As Integer
        Dim PressureUnits As String
        Dim FlowType As Integer
        Dim FlowUnits As String
        Dim MaxGraphX As Single
        Dim LossValueUser As Single
        Dim RestrictedArea As Single
        ' Every source branch sets this True except spray. It gates the target's LossMultipliers
        ' assignment, and the spray target never reads it.
        Dim CopyLossMults As Boolean
        ' This holds the source's LossMultipliers object between the two passes. It is cleared at
        ' the end of the method.
        Dim LossMultipliers As RawDataSet
        Dim CurveFitType As Integer
        Dim CurveFitNumConst As Integer
        ' This is only allocated and filled when the source fit is type 1. The writers index it
        ' only under type 1, so for other fit types it is never read while unallocated.
        Dim CurveFitConst As Single()

        ' These defaults survive in branches that don't overwrite them. A spray source leaves the
        ' base area type at 0, the value at 0 and the units at "None". The relief valve 5/8 branch
        ' leaves PressureType, FlowType, MaxGraphX and CurveFitType at their zero defaults.
        BaseAreaType = 0
        BaseAreaUnits = "None"
        ' -1 is the "nothing read" marker that the check before the second pass looks for. Every
        ' admitted branch stores 0 or more in its place, unless the source itself holds a negative
        ' loss type.
        LossType = -1

        With OtherJct
            ' The choice is made on the source's type. The gate inside each case decides whether
            ' anything is captured at all.
            Select Case .JctType
                Case JunctionTypeEnum.CHECK_VALVE
                    With .JCheckValve
                        ' And binds tighter than Or, so this reads (LossType > 0 And LossType <>
                        ' 7) Or JctType = JunctionTypeEnum.VALVE. The unqualified JctType is this junction's
                        ' type, not the source's. A valve target therefore takes check valve data
                        ' of any loss type, including 0 and 7.
                        If .LossType > 0 And .LossType <> 7 Or JctType = JunctionTypeEnum.VALVE Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ' ReDim takes an upper bound, so NumCurveFitConsts = 3 gives four
                                ' slots, 0 through 3. The loop and the later write loop both cover
                                ' that full 0 To N range.
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ' For a type 2 fit nothing is captured from the source. The target
                            ' side instead registers this junction's own RawDataFileName.
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            ' Loss types 0 and 7 fail the first clause of the gate above, so they
                            ' reach this line only when the target is a valve. That makes the
                            ' restricted area a valve-bound value here.
                            If .LossType = 0 Or .LossType = 7 Then RestrictedArea = .RestrictedArea
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

                ' General component and heat exchanger sources have no gate and are always
                ' captured, whatever their loss type.
                Case JunctionTypeEnum.GENCOMP
                    With .JGenComp
                        BaseAreaType = .BaseAreaType
                        BaseAreaValue = .BaseAreaValue
                        BaseAreaUnits = .BaseAreaUnits
                        LossType = .LossType
                        PressureType = .PressureType
                        PressureUnits = .PressureUnits
                        FlowType = .FlowType
                        FlowUnits = .FlowUnits
                        MaxGraphX = .MaxGraphX
                        CurveFitType = .CurveFitType
                        If .CurveFitType = 1 Then
                            CurveFitNumConst = .NumCurveFitConsts
                            ReDim CurveFitConst(CurveFitNumConst)
                            For CurvFitNum = 0 To CurveFitNumConst
                                CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                            Next
                        ElseIf .CurveFitType = 2 Then
                        End If
                        LossValueUser = .LossValueUser
                        CopyLossMults = True
                        LossMultipliers = .LossMultipliers
                    End With

                Case JunctionTypeEnum.HEAT_EXCH
                    With .JHeatExch
                        BaseAreaType = .BaseAreaType
                        BaseAreaValue = .BaseAreaValue
                        BaseAreaUnits = .BaseAreaUnits
                        LossType = .LossType
                        PressureType = .PressureType
                        PressureUnits = .PressureUnits
                        FlowType = .FlowType
                        FlowUnits = .FlowUnits
                        MaxGraphX = .MaxGraphX
                        CurveFitType = .CurveFitType
                        If .CurveFitType = 1 Then
                            CurveFitNumConst = .NumCurveFitConsts
                            ReDim CurveFitConst(CurveFitNumConst)
                            For CurvFitNum = 0 To CurveFitNumConst
                                CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                            Next
                        ElseIf .CurveFitType = 2 Then
                        End If
                        LossValueUser = .LossValueUser
                        CopyLossMults = True
                        LossMultipliers = .LossMultipliers
                    End With

                Case JunctionTypeEnum.ORIFICE
                    With .JOrifice
                        ' An orifice is captured if either its OrificeType is 2 or its loss type
                        ' is positive. For example, OrificeType 1 with loss type 0 captures
                        ' nothing, and the method then exits.
                        If .OrificeType = 2 Or .LossType > 0 Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

                Case JunctionTypeEnum.RELIEF_VALVE
                    With .JReliefValve
                        ' Loss types 5 and 8 are tested first, so the ElseIf below never sees
                        ' them. They are turned into a loss-type-0 entry with a single loss value
                        ' taken from this junction's raw data set.
                        If .LossType = 5 Or .LossType = 8 Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            ' LossType is forced to 0 for both 5 and 8, so the target receives a
                            ' plain loss value rather than a curve.
                            LossType = 0
                            '18Oct2006 don't copy design flow... set to negative number
                            'Note: NPSHr is no longer supported.
                            If Not EmptyString(RawDataFileName) Then
                                DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(RawDataFileName)
                                With ComponentData.RawDataManager(DataSetIndex)
                                    ' This reads the Y value at index NumDataPoints in column 1 of
                                    ' the data set found by name.
                                    LossValueUser = .YValue(.NumDataPoints, 1)
                                End With
                                ' Any negative reading is normalised to -1. For example, -2.5
                                ' becomes -1.0, while 0 or 40 is kept as it is.
                                If LossValueUser < 0 Then LossValueUser = -1.0#
                            Else
                                LossValueUser = -1.0#
                            End If
                            ' Units become "None". PressureType, FlowType, MaxGraphX and
                            ' CurveFitType are not read here and stay 0, so the target gets
                            ' curve-fit type 0 and skips both fit branches.
                            PressureUnits = "None"
                            FlowUnits = "None"
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        ' The same And/Or grouping as the check valve gate applies. A valve target
                        ' therefore also takes relief valve data of loss type 0 or 7 through this
                        ' branch.
                        ElseIf .LossType > 0 And .LossType <> 7 Or JctType = JunctionTypeEnum.VALVE Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

                Case JunctionTypeEnum.SCREEN_LOSS
                    With .JScreen
                        ' A screen is captured when either ScreenType is 4 or its loss type is
                        ' positive, mirroring the orifice rule.
                        If .ScreenType = 4 Or .LossType > 0 Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

                Case JunctionTypeEnum.SPRAY
                    With .JSpray
                        ' Only spray loss type 3 is captured. Base area stays at the defaults set
                        ' before the Select.
                        If .LossType = 3 Then
                            'Note: A NPSHr is not copied because it could have a different XZero.
                            '  One problem is the XZero field (see also orifice, screen, etc.)
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            ' The loss value is fixed at 0 and multipliers are not flagged. A
                            ' non-spray target receiving this data gets a zero loss value and
                            ' keeps its own multipliers.
                            LossValueUser = 0.0#
                            CopyLossMults = False
                        End If
                    End With

                Case JunctionTypeEnum.VALVE
                    With .JValve
                        ' This reads as (LossType > 0 And LossType <> 7) Or target JctType = 21 Or
                        ' target JctType = 10. A target of type 21 or 10 therefore takes valve
                        ' data of any loss type. Both numbers are compared against this junction's
                        ' type.
                        If .LossType > 0 And .LossType <> 7 Or JctType = 21 Or JctType = 10 Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            ' This is taken from XT(diaInput) whatever the loss type. It is
                            ' written back only when the copied loss type is 0 or 7.
                            RestrictedArea = .XT(diaChangeEnum.diaInput)
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

                Case JunctionTypeEnum.VENTURI
                    With .JVenturi
                        ' A venturi is captured only when its loss type is positive.
                        If .LossType > 0 Then
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits
                            LossType = .LossType
                            PressureType = .PressureType
                            PressureUnits = .PressureUnits
                            FlowType = .FlowType
                            FlowUnits = .FlowUnits
                            MaxGraphX = .MaxGraphX
                            CurveFitType = .CurveFitType
                            If .CurveFitType = 1 Then
                                CurveFitNumConst = .NumCurveFitConsts
                                ReDim CurveFitConst(CurveFitNumConst)
                                For CurvFitNum = 0 To CurveFitNumConst
                                    CurveFitConst(CurvFitNum) = .CurveFitConstant(CurvFitNum)
                                Next
                            ElseIf .CurveFitType = 2 Then
                            End If
                            LossValueUser = .LossValueUser
                            CopyLossMults = True
                            LossMultipliers = .LossMultipliers
                        End If
                    End With

            End Select
        End With

        ' Exiting here leaves the target untouched, and no raw-data reference is added.
        If LossType < 0 Then Exit Sub

        ' The write target is chosen by this junction's own type. A target type outside the nine
        ' cases below receives nothing, even though data was captured.
        Select Case JctType
            Case JunctionTypeEnum.CHECK_VALVE
                With JCheckValve
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    ' The loop bound is read back from the target's NumCurveFitConsts just
                    ' assigned, and the values come from the 0..N array filled in the first pass.
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            ' For a type 2 fit, this junction's RawDataFileName is registered
                            ' against its Number and the scenario manager's current number. An
                            ' empty name skips registration, so the fit has no data reference
                            ' added.
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    ' The check valve target stores a restricted area only for loss types 0 and 7,
                    ' the same test the source side used when capturing it.
                    If .LossType = 0 Or .LossType = 7 Then .RestrictedArea = RestrictedArea
                    ' A spray source leaves the flag False. For example, spray loss type 3 copied
                    ' into a check valve writes "None" base-area units and a zero loss value, and
                    ' leaves the target's multipliers as they were.
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            ' General component and heat exchanger targets take every captured field, with no
            ' type-specific extras.
            Case JunctionTypeEnum.GENCOMP
                With JGenComp
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            Case JunctionTypeEnum.HEAT_EXCH
                With JHeatExch
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            Case JunctionTypeEnum.ORIFICE
                With JOrifice
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    ' OrificeType is forced to 2, which satisfies the orifice source gate. A later
                    ' copy from this junction is then captured even when its loss type is 0.
                    .OrificeType = 2
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            ' A relief valve target just receives the captured fields. If the source was a relief
            ' valve of type 5 or 8, this stores loss type 0 with the data-set loss value.
            Case JunctionTypeEnum.RELIEF_VALVE
                With JReliefValve
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            Case JunctionTypeEnum.SCREEN_LOSS
                With JScreen
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    ' ScreenType is forced to 4, matching the screen source gate in the same way
                    ' the orifice target does.
                    .ScreenType = 4
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            Case JunctionTypeEnum.SPRAY
                With JSpray
                    ' The spray target accepts only loss type 3, even though the early exit has
                    ' passed. For example, a valve source with loss type 2 writes nothing here.
                    ' Loss value and multipliers are never written to a spray.
                    If LossType = 3 Then
                        'Neither baset area nor XZero are copied.
                        .LossType = LossType
                        .PressureType = PressureType
                        .PressureUnits = PressureUnits
                        .FlowType = FlowType
                        .FlowUnits = FlowUnits
                        .MaxGraphX = MaxGraphX
                        .CurveFitType = CurveFitType
                        If .CurveFitType = 1 Then
                            .NumCurveFitConsts = CurveFitNumConst
                            For CurvFitNum = 0 To .NumCurveFitConsts
                                .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                            Next
                        ElseIf .CurveFitType = 2 Then
                            ' EGIS will get next free data set handle number
                            If Not EmptyString(RawDataFileName) Then
                                CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                            End If
                        End If
                    End If
                End With

            Case JunctionTypeEnum.VALVE
                With JValve
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    ' The restricted area goes through XtSet with diaInput, the counterpart of the
                    ' XT read in the valve source branch. A check valve source supplies its
                    ' RestrictedArea instead.
                    If .LossType = 0 Or .LossType = 7 Then .XtSet(RestrictedArea, diaChangeEnum.diaInput)
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With

            Case JunctionTypeEnum.VENTURI
                With JVenturi
                    .BaseAreaType = BaseAreaType
                    .BaseAreaValue = BaseAreaValue
                    .BaseAreaUnits = BaseAreaUnits
                    .LossType = LossType
                    .PressureType = PressureType
                    .PressureUnits = PressureUnits
                    .FlowType = FlowType
                    .FlowUnits = FlowUnits
                    .MaxGraphX = MaxGraphX
                    .CurveFitType = CurveFitType
                    ' Unlike the other targets, the venturi sets the constant count before the
                    ' fit-type check. A non-type-1 fit therefore stores CurveFitNumConst, which is
                    ' only assigned when the fit is type 1.
                    .NumCurveFitConsts = CurveFitNumConst
                    If .CurveFitType = 1 Then
                        .NumCurveFitConsts = CurveFitNumConst
                        For CurvFitNum = 0 To .NumCurveFitConsts
                            .CurveFitConstant(CurvFitNum) = CurveFitConst(CurvFitNum)
                        Next
                    ElseIf .CurveFitType = 2 Then
                        ' EGIS will get next free data set handle number
                        If Not EmptyString(RawDataFileName) Then
                            CurvFitNum = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                        End If
                    End If
                    .LossValueUser = LossValueUser
                    If CopyLossMults Then .LossMultipliers = LossMultipliers
                End With
        End Select

        ' This clears the local variable only. Whatever the target's LossMultipliers setter stored
        ' is not affected.
        LossMultipliers = Nothing

    End Sub

    ''' <summary>
    ''' Exit Sub is the first statement, so a call returns at once and changes no state.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        Exit Sub

        '20Mar09 - Scenario Data tracking not used right now.

        'This sub is used to track the scenario where you get your
        'data for the individual fields.

        'mvarDataOrigin is a string array that has the scenario Or program
        'name you got that specific data field from. Basically, when the
        ' program calculates junctions, branches, red box data And so forth
        'that folder slot in mvarDataOrigin And the scenario would be updated.

        If EXE_Mode Then On Error Resume Next

        Select Case SlotNumber
            Case 3 'water supply "to" upstream boundary pressure
                mvarDataOrigin(2) = ScenarioName
            Case 4, 5 'water supply "To" or "From"
                mvarDataOrigin(10) = ScenarioName
            Case 13, 15 'Assigned Flow, Heat Exchanger: Pseudonode Equivalent Pipe
                mvarDataOrigin(5) = ScenarioName
            Case 14 'Assigned Pressure:  Pseudonode Equivalent Pipe
                mvarDataOrigin(16) = ScenarioName
            Case 16
                mvarDataOrigin(17) = ScenarioName
            Case 21 'Flow Regulating Valve: Dummy Branch Pipe
                mvarDataOrigin(14) = ScenarioName
            Case 22, 23, 24 'Flow Regulating Valve: Diversion flow
                mvarDataOrigin(6) = ScenarioName
            Case 25, 26 'Flow Regulating Valve: K factor
                mvarDataOrigin(7) = ScenarioName
            Case 29 'Pump: Associated Bend type "From"
                mvarDataOrigin(3) = ScenarioName
            Case 31
                mvarDataOrigin(101) = ScenarioName 'Pump: Associated Bend type "To"
            Case 44, 45 'Custom pstream boundary pressure
                mvarDataOrigin(8) = ScenarioName
            Case 100 To 199
                mvarBranch.SetDataOrigin(SlotNumber - 100, ScenarioName)
            Case 200 To 299
                mvarTank.SetDataOrigin(SlotNumber - 200, ScenarioName)
            Case 300 To 399
                mvarFlowKnown.SetDataOrigin(SlotNumber - 300, ScenarioName)
            Case 400 To 499
                mvarPressureKnown.SetDataOrigin(SlotNumber - 400, ScenarioName)
            Case 500 To 599
                mvarAreaChange.SetDataOrigin(SlotNumber - 500, ScenarioName)
            Case 600 To 699
                mvarElbow.SetDataOrigin(SlotNumber - 600, ScenarioName)
            Case 700 To 799
                mvarTeeWye.SetDataOrigin(SlotNumber - 700, ScenarioName)
            Case 800 To 899
                mvarValve.SetDataOrigin(SlotNumber - 800, ScenarioName)
            Case 900 To 999
                mvarControlValve.SetDataOrigin(SlotNumber - 900, ScenarioName)
            Case 1000 To 1099
                mvarCheckValve.SetDataOrigin(SlotNumber - 1000, ScenarioName)
            Case 1100 To 1199
                mvarDeadEnd.SetDataOrigin(SlotNumber - 1100, ScenarioName)
            Case 1200 To 1299
                mvarOrifice.SetDataOrigin(SlotNumber - 1200, ScenarioName)
            Case 1300 To 1399
                mvarVenturi.SetDataOrigin(SlotNumber - 1300, ScenarioName)
            Case 1400 To 1499
                mvarScreen.SetDataOrigin(SlotNumber - 1400, ScenarioName)
            Case 1500 To 1599
                mvarHeatExch.SetDataOrigin(SlotNumber - 1500, ScenarioName)
            Case 1600 To 1699
                mvarSpray.SetDataOrigin(SlotNumber - 1600, ScenarioName)
            Case 1700 To 1799
                mvarPump.SetDataOrigin(SlotNumber - 1700, ScenarioName)
            Case 1800 To 1899 'Reducer
            Case 1900 To 1999 'Enlargement
            Case 2000 To 2099
                mvarGenComp.SetDataOrigin(SlotNumber - 2000, ScenarioName)
            Case 2100 To 2199
                mvarReliefValve.SetDataOrigin(SlotNumber - 2100, ScenarioName)
            Case 2600 To 2699
                mvarSeparator.SetDataOrigin(CType(SlotNumber - 2600, Short), ScenarioName)
            Case 2700 To 2799
                mvarThreeWayValve.SetDataOrigin(SlotNumber - 2700, ScenarioName)
        End Select

    End Sub

    ''' <summary>
    ''' This updates the value of an existing multiplier entry whose type matches. It never adds an
    ''' entry, so an unknown type is silently ignored.
    ''' </summary>
    Public Sub SetCostMult(ByRef CostMultType As optobjCostTypeEnum, ByRef CostMultValue As Single)

        Dim CostMultNum As Integer

        ' The arrays are scanned from index 1 to mvarNumCostMults. A count of 0 means the loop
        ' body never runs.
        For CostMultNum = 1 To mvarNumCostMults
            If mvarCostMultType(CostMultNum) = CostMultType Then
                mvarCostMultValue(CostMultNum) = CostMultValue
                ' The loop stops at the first match, so if a type appears twice only the
                ' lower-indexed entry changes.
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' The result is the internal type's parameter count followed by each parameter, joined by
    ''' commas. When EXE_Mode is on, a failing statement is skipped and the build continues with the
    ''' next one.
    ''' </summary>
    Public Function BuildMDParams(ByRef LocalJctType As Integer) As String
        ' Here, the Number d  is the index Number.  The MDParam (d) is the value of the
        '  d-th index.

        If EXE_Mode Then On Error Resume Next

        Dim Temp1 As String

        Dim Test As Integer
        Dim Index As Integer

        ' This must run before the reads below, because it selects the type whose parameters
        ' mvarInternalType exposes.
        Test = SetInternalToJctType(LocalJctType, False)
        ' Test is an Integer. A Boolean True stored in it becomes -1, so Not Test gives 0 and the
        ' build continues, while False becomes 0 and Not Test is true.
        If Not Test Then
            ' A failed selection yields "0", the same text a type with zero parameters produces.
            BuildMDParams = "0"
            Exit Function
        End If
        ' The count comes first, so a reader can tell how many values follow.
        Temp1 = ToSTR(mvarInternalType.NumMDParams)
        For Index = 1 To mvarInternalType.NumMDParams
            ' Parameters are indexed from 1. For example, with two parameters the string takes the
            ' form count,first,second, each value passed through ToSTR and then CDecimalWrite.
            Temp1 = Temp1 & "," & CDecimalWrite(ToSTR(mvarInternalType.MDParam(Index)))
        Next
        BuildMDParams = Temp1
    End Function

End Class
