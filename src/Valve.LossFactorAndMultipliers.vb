' Keeps a valve's loss settings and rescales them when automated sizing changes the valve's base
' area. UpdateLossFactor reads the parent junction through JctObj(Abs(ParentJctIndex)) and turns
' mvarBaseAreaSqFt into an equivalent diameter. It uses that diameter to look up loss, CdA, FL and
' ID multipliers from the rows that AddLossMultiplier_Arrow stores. For Cv/Kv valves it then
' derives a piping factor FP and an adjusted XtpSolver from the connected pipe diameters. The
' diaChangeType argument selects whether results go to the user (input) values or the solver
' values, and the OpenPctSolver setter reloads solver loss and Xt from the open-percent table
' before calling UpdateLossFactor in solver mode.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Partial Friend Class Valve
	
    ''' <summary>
    ''' Each of these paired arrays is declared with upper bound 1, so it has two slots, indexes 0
    ''' and 1.
    ''' </summary>
    Private mvarTransientData(1) As RawDataSet
    Private mvarRepeatTransient(1) As Integer
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValue(1) As Single
    Private mvarEventValueUnits(1) As String
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer
    ''' <summary>
    ''' Solver-side loss value. UpdateLossFactor writes it for characteristic valves in solver mode,
    ''' and the OpenPctSolver setter writes it from column 1 of the open-percent table.
    ''' </summary>
    Private mvarSolverLossValue As Single
    ''' <summary>
    ''' UpdateLossFactor multiplies this area by the CdA multiplier and passes the result to the
    ''' parent junction's CdASolverSet.
    ''' </summary>
    Public RestrictedAreaSqFt As Single
    ''' <summary>
    ''' Starts each Cv/Kv update as the scaled solver Xt. It is reduced further only when IDSolver
    ''' &gt; 0 and ZetaSum &gt; 0.
    ''' </summary>
    Public XtpSolver As Single
    ''' <summary>
    ''' Valve bore in feet, in the same units as the pipes' IDFeet. A value of zero or less skips
    ''' the face-loss and FP calculation entirely.
    ''' </summary>
    Public IDSolver As Single
    ''' <summary>
    ''' UpdateLossFactor resets this to 0 on every call, so it only holds the result of the latest
    ''' two-face calculation.
    ''' </summary>
    Private ZetaSum As Single
    ''' <summary>
    ''' UpdateLossFactor resets this to 1, and it stays 1 unless the Cv/Kv path finds a positive
    ''' ZetaSum.
    ''' </summary>
    Public FP As Single
    Private mvarOpenPctSolver As Single
    Private mvarXTSolver As Single
    Public ValveTypeSupportsOpenPct As Boolean = True
    ''' <summary>
    ''' UpdateLossFactor replaces a lookup result of zero or less with 1, so after a sizing update
    ''' these are positive.
    ''' </summary>
    Private mvarFLMultiplierValue As Single
    Private mvarIDMultiplierValue As Single
    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer
    Private mvarMDStore As DynamicArray
    Private mvarDataOrigin(33) As String
    Private mvarDataOriginDisplay(33) As String
    ''' <summary>
    ''' Holds 11 display names with Ball Valve first. Its order is not that of RedPortTypeEnum, so a
    ''' position in this array does not line up with an enum value.
    ''' </summary>
    Private RedPortTypeNames() As String = {"Ball Valve", "Gate Valve Type 1", "Gate Valve Type 2", "Globe Valve Type 1", "Globe Valve Type 2", "Angle Valve Type 1", "Angle Valve Type 2", "Angle Valve Type 3", "Plug Valve Type 1", "Plug Valve Type 2", "Plug Valve Type 3"}


    ''' <summary>
    ''' Members take the default values 0 to 18, so EndOflist equals 19, the number of real entries,
    ''' and can serve as a loop bound.
    ''' </summary>
    Public Enum RedPortTypeEnum
        GateValve_Type1
        GateValve_Type2
        GlobeValve_Type1
        GlobeValve_Type2
        AngleValve_Type1
        AngleValve_Type2
        AngleValve_Type3
        LiftCheckValve_Type1
        LiftCheckValve_Type2
        StopCheckValve_Type1
        StopCheckValve_Type2
        StopCheckValve_Type3
        StopCheckValve_Type4
        StopCheckValve_Type5
        StopCheckValve_Type6
        BallValve
        PlugValve_Type1
        PlugValve_Type2
        PlugValve_Type3
        EndOflist
    End Enum
	
	''' <summary>
	''' Parameter codes stored in mvarMDParameters. ConvertI4MDParam maps older codes into this
	''' 101–144 range.
	''' </summary>
	Private Enum jctvalvelistItems
        jctvalvelistSpecialCondition = 101
        jctvalvelistLossType = 102
        jctvalvelistLossValue = 103
        jctvalvelistCurveParams = 104
        jctvalvelistLossConstants = 105
        jctvalvelistExitType = 106
        jctvalvelistExitPressure = 107
        jctvalvelistExitTemperature = 108
        jctvalvelistCdA = 109
        jctvalvelistBaseArea = 110
        jctvalvelistLossSource = 111
        jctvalvelistOptFlag = 112
        jctvalvelistOptConstraint = 113
        jctvalvelistLossMultipliers = 114
        jctvalvelistCostDBDesc = 115
        jctvalvelistFirstTransientData = 116
        jctvalvelistSecondTransientData = 117
        jctvalvelistPctValues = 118
        jctvalvelistTransientSpecialCondition = 119
        jctvalvelistRepeatTransient = 120
        jctvalvelistAbsoluteTime = 121
        jctvalvelistFirstEvent = 122
        jctvalvelistSecondEvent = 123
        jctvalvelistCvKvSource_DEAD = 124
        jctvalvelistOpenPct = 125
        jctvalvelistOpenPctValue = 126
        jctvalvelistFD = 127
        jctvalvelistFL = 128
        jctvalvelistID = 129
        jctvalvelistXT = 130
        jctvalvelistGrove = 131
        jctvalvelistRedPort = 132
        jctvalvelistRefDensity = 133
        jctvalvelistDarby3KLossType = 134
        jctvalvelistLossValue2 = 135
        jctvalvelistLossValue3 = 136
        jctvalvelistEquivLengthLossType = 137
        jctvalvelistEquivLengthUnits = 138
        jctvalvelistEquivLengthAdjusted = 139
        jctvalvelistValveType = 140
        jctvalvelistChararactisticSource = 141
        jctvalvelistFillDrainVentable = 142
        jctvalvelistFillDrainCdA = 143
        jctvalvelistFillDrainTemperature = 144
    End Enum

	''' <summary>
	''' The constructor has to run Class_Initialize_Renamed so the class starts in its initialized
	''' state.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	''' <summary>
	''' Builds a 1-based list: NumBefore common codes, then the 13 valve codes, then NumAfter common
	''' codes. With NumBefore = 2 and NumAfter = 3, the list holds 18 entries. Positions 1–2 come
	''' from CommonArray(1..2), positions 3–15 are the valve codes, and positions 16–18 come from
	''' CommonArray(3..5). Index 0 is left unused.
	''' </summary>
	Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
		
		Dim F As Integer
		Dim NumItemsInList As Integer
		
		' When EXE_Mode is True, any runtime error below is ignored and execution carries on with
		' the next statement.
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		
		' This count must equal the number of valve codes assigned below, because it sizes the
		' array and offsets the trailing common codes.
		NumItemsInList = 13
		mvarNumMDParameters = NumBefore + NumItemsInList + NumAfter
		ReDim mvarMDParameters(mvarNumMDParameters)
		
		For F = 1 To NumBefore
			mvarMDParameters(F) = CommonArray(F)
		Next F
		
		mvarMDParameters(NumBefore + 1) = jctvalvelistItems.jctvalvelistSpecialCondition
		mvarMDParameters(NumBefore + 2) = jctvalvelistItems.jctvalvelistExitType
		mvarMDParameters(NumBefore + 3) = jctvalvelistItems.jctvalvelistExitPressure
		mvarMDParameters(NumBefore + 4) = jctvalvelistItems.jctvalvelistCdA
		mvarMDParameters(NumBefore + 5) = jctvalvelistItems.jctvalvelistLossSource
		mvarMDParameters(NumBefore + 6) = jctvalvelistItems.jctvalvelistLossType
		mvarMDParameters(NumBefore + 7) = jctvalvelistItems.jctvalvelistLossValue
		mvarMDParameters(NumBefore + 8) = jctvalvelistItems.jctvalvelistValveType
		mvarMDParameters(NumBefore + 9) = jctvalvelistItems.jctvalvelistChararactisticSource
		mvarMDParameters(NumBefore + 10) = jctvalvelistItems.jctvalvelistOpenPctValue
		mvarMDParameters(NumBefore + 11) = jctvalvelistItems.jctvalvelistOpenPct
		mvarMDParameters(NumBefore + 12) = jctvalvelistItems.jctvalvelistCurveParams
		mvarMDParameters(NumBefore + 13) = jctvalvelistItems.jctvalvelistLossConstants
		
		For F = 1 To NumAfter
			mvarMDParameters(NumBefore + NumItemsInList + F) = CommonArray(NumBefore + F)
		Next F
		
	End Sub
	
	''' <summary>
	''' Empties the parameter list by setting the count to 0 and shrinking the array back to two
	''' elements.
	''' </summary>
	Public Sub ClearAllJctTypeMDParams()
		
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		
		mvarNumMDParameters = 0
		ReDim mvarMDParameters(1)
		
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		
		' clean up mvarMDStore
		mvarMDStore = Nothing
		
	End Sub
	
	''' <summary>
	''' Does nothing unless ParentJctIndex is nonzero and mvarBaseAreaSqFt is positive. In input
	''' modes it writes the user loss values; in solver modes it writes the solver loss values and
	''' Xt. CdA, FL and ID multipliers are refreshed on every qualifying call.
	''' </summary>
	Public Sub UpdateLossFactor(Optional ByRef diaChangeType As GlobalDeclarations.diaChangeEnum = diaChangeEnum.diaInput)
        Dim BaseAreaRatio_Renamed As Single

        ZetaSum = 0
        FP = 1
        'Get the diameter corresponding to the valve base area and pass it to the loss curve to get the change in loss by diameter
        With GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex))
            If ParentJctIndex <> 0 Then
                If mvarBaseAreaSqFt > 0 Then
                    Dim bareaDiaChangeType As GlobalDeclarations.diaChangeEnum
                    Dim SizeDiam As Single, D2 As Single, D3 As Single
                    ' For the _Other base-area types, plain input and solver modes become their
                    ' reduced variants. Every Select in this method groups each plain mode with
                    ' its reduced twin, so both lead to the same stored value.
                    Select Case BaseAreaType
                        Case BaseArea_Types.Bases_Reduced_Other, BaseArea_Types.Bases_Expanded_Other
                            Select Case diaChangeType
                                Case diaChangeEnum.diaInput : bareaDiaChangeType = diaChangeEnum.diaInputReduced
                                Case diaChangeEnum.diaSolver : bareaDiaChangeType = diaChangeEnum.diaSolverReduced
                                Case Else : bareaDiaChangeType = diaChangeType
                            End Select
                        Case Else : bareaDiaChangeType = diaChangeType
                    End Select

                    ' The characteristic path is taken only when the loss type is neither
                    ' equivalent length nor Cv. SizeDiam is the diameter of a circle with the base
                    ' area: an area of 0.7854 sq ft gives 1 ft.
                    If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic And LossType <> LossTypes.optEquiv And LossType <> LossTypes.optLossCv Then
                        ' characteristic
                        SizeDiam = Math.Sqrt(4 * mvarBaseAreaSqFt / 3.1415927)

                        With GlobalDeclarations.JctObj(System.Math.Abs(ParentJctIndex))
                            'if there is an AddLossID, use fitting to calc new loss coef given new pipe size/base area
                            If AddLossIndex = 0 Then
                                ' AddLossIndex caches the lookup from AddLossID. A result of 0
                                ' leaves it uncached, so the lookup is tried again on the next
                                ' call.
                                AddLossIndex = AddLossMgr.GetAddLossIndex(.JValve.AddLossID)
                            End If
                            If AddLossIndex > 0 Then
                                Select Case bareaDiaChangeType
                                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                        ' Input modes overwrite the user loss value and solver
                                        ' modes overwrite the solver loss value. Any other mode
                                        ' changes neither.
                                        mvarUserLossValue = CalcJctValve_K(AddLossIndex, SizeDiam, 1)
                                    Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                        mvarSolverLossValue = CalcJctValve_K(AddLossIndex, SizeDiam, 1)
                                End Select
                            End If
                        End With
                    Else
                        ' Equivalent-length valves use the diameter of a connected pipe rather
                        ' than the base area. User-entered values are left unchanged here.
                        If Me.LossType = LossTypes.optEquiv Then
                            If EquivLengthLossType = GlobalDeclarations.equivLengthLossTypeValveEnum.ELPUserValues Then
                                'no associated loss...just update the area, since the user-entered losses do not vary with area by default
                            Else
                                Dim index As Integer
                                ' Expanded types use the second connected pipe. Reduced types and
                                ' every other type use the first.
                                Select Case BaseAreaType
                                    Case BaseArea_Types.Bases_Reduced, BaseArea_Types.Bases_Reduced_Other
                                        index = .PipeIndex(1)
                                    Case BaseArea_Types.Bases_Expanded, BaseArea_Types.Bases_Expanded_Other
                                        index = .PipeIndex(2)
                                    Case Else
                                        index = .PipeIndex(1)
                                End Select
                                ' A PipeIndex of 0 means no index was stored, so the pipe is found
                                ' from its tag number instead.
                                If index = 0 Then
                                    Select Case BaseAreaType
                                        Case BaseArea_Types.Bases_Reduced, BaseArea_Types.Bases_Reduced_Other
                                            index = PipeIndexFromTag(.PipeNumber(1))
                                        Case BaseArea_Types.Bases_Expanded, BaseArea_Types.Bases_Expanded_Other
                                            index = PipeIndexFromTag(.PipeNumber(2))
                                        Case Else
                                            index = PipeIndexFromTag(.PipeNumber(1))
                                    End Select
                                End If
                                ' The pipe diameter is passed in inches (IDFeet * 12).
                                ' RoughnessType 3 also passes the pipe's own roughness. D2 and D3
                                ' get no other assignment here and are then copied into
                                ' LossValueUser and LossValueUser2.
                                If index > 0 Then
                                    'Juncton has associated pipe
                                    'get pipe size
                                    'adjust default loss value based on pipe Id and unversal roughness

                                    If PipeObj(index).RoughnessType = 3 Then
                                        'use universal roughness
                                        EquivLengthLossTypeValues_Valves(EquivLengthLossType, PipeObj(index).IDFeet * 12, D2, D3, PipeObj(index).Roughness)
                                    Else
                                        'Use Hazen Williams standard roughness for pipe type
                                        EquivLengthLossTypeValues_Valves(EquivLengthLossType, PipeObj(index).IDFeet * 12, D2, D3)
                                    End If
                                    ' Both branches write the user values, so a solver-mode call
                                    ' also overwrites LossValueUser and LossValueUser2.
                                    Select Case bareaDiaChangeType
                                        Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                                            LossValueUser = D2
                                            LossValueUser2 = D3
                                        Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                                            LossValueUser = D2
                                            LossValueUser2 = D3
                                    End Select
                                End If
                            End If
                            'Note: The Valve usually behaves as a Global Valve and the BaseAreaRatio is 1.
                        Else
                            'general valve, global valve or fixed Cv or KV
                            BaseAreaRatio_Renamed = .BaseAreaRatio
                            ' Dividing by BaseAreaRatio gives the diameter behind the ratio. For
                            ' example, an area of 0.7854 sq ft with a ratio of 4 gives 0.5 ft. A
                            ' ratio of 0 gives an infinite diameter rather than an exception,
                            ' because the arithmetic is floating point.
                            SizeDiam = Math.Sqrt(4 * mvarBaseAreaSqFt / BaseAreaRatio_Renamed / 3.1415927)
                            ' For table valves, only input modes read the table at PctOpen: column
                            ' 1 gives the user loss and column 3 gives the solver Xt. Solver modes
                            ' leave the values that the OpenPctSolver setter loaded.
                            If CvKvFromTable = 1 Then ' table
                                Select Case bareaDiaChangeType
                                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced : LossValueUser = OpenPctInfo.GetInterpolatedValue(PctOpen, 1)
                                End Select
                                Select Case bareaDiaChangeType
                                    Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced : XtSet(OpenPctInfo.GetInterpolatedValue(PctOpen, 3), diaChangeEnum.diaSolver)
                                End Select
                            Else
                                ' Reseeding the solver Xt from the user Xt on every call means the
                                ' CdA scaling applied further down acts once rather than
                                ' compounding on repeated calls.
                                If Me.LossType = LossTypes.optLoss Or Me.LossType = LossTypes.optCVCdA Then XtSet(Me.XT(diaChangeEnum.diaInput), diaChangeEnum.diaSolver)

                            End If
                            'get multiplier for Base Area diameter size based on EGP file
                            mvarLossMultiplierValue = Me.GetLossMultiplierFromDiameter(SizeDiam)
                            'Initialized: LossMultiplierValue = 0
                            If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
                        End If
                    End If

                    'get multiplier for Base Area diameter size based on EGP file
                    mvarCdAMultiplierValue = Me.GetCdAMultiplierFromDiameter(SizeDiam)
                    'Initialized: CdAMultiplierValue = 0
                    If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1

                    'changing size changes restricted area
                    .CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)

                    ' FL and ID multipliers come from the stored rows for this diameter. A result
                    ' of zero or less is treated as no scaling.
                    mvarFLMultiplierValue = Me.GetFLMultiplierFromDiameter(SizeDiam)
                    If mvarFLMultiplierValue <= 0 Then
                        mvarFLMultiplierValue = 1
                    End If
                    mvarIDMultiplierValue = Me.GetIDMultiplierFromDiameter(SizeDiam)
                    If mvarIDMultiplierValue <= 0 Then
                        mvarIDMultiplierValue = 1
                    End If

                    ' Only Kv (optLoss) and Cv (optCVCdA) valves get Xt scaling and the two-face
                    ' piping correction.
                    If LossType = LossTypes.optLoss Or LossType = LossTypes.optCVCdA Then
                        ' Scales the solver Xt by the CdA multiplier. In solver mode for table
                        ' valves, this acts on the value just loaded by OpenPctSolver.
                        XtSet(Me.XT(diaChangeEnum.diaSolver) * mvarCdAMultiplierValue, diaChangeEnum.diaSolver)
                        XtpSolver = Me.XT(diaChangeEnum.diaSolver)
                        'Note: the leading Loss is to the TOP (bottom face ID) - ONLY for IDMultiplier
                        Dim Zeta1, Zeta2 As Single
                        ' Despite their names, these Integer variables hold pipe indexes, not
                        ' diameters.
                        Dim LeadingFaceIDFeet, TrailingFaceIDFeet As Integer
                        Dim LeadingFaceID, TrailingFaceID As Single
                        Dim LeadingPipeIndex, TrailingPipeIndex As Integer
                        Dim LeadingK, TrailingK As Single
                        'add a two face valve layer
                        Zeta1 = 0
                        Zeta2 = 0
                        LeadingK = 0 : TrailingK = 0
                        ' With no positive IDSolver, FP stays 1 and XtpSolver stays equal to the
                        ' scaled solver Xt.
                        If IDSolver > 0 Then
                            'Default Case (Non-Downward)
                            LeadingFaceID = IDSolver
                            TrailingFaceID = IDSolver
                            'Order the faces
                            If .NumberOfPipes >= 1 Then LeadingPipeIndex = PipeIndexFromTag(.PipeNumber(1))
                            If .NumberOfPipes = 2 Then TrailingPipeIndex = PipeIndexFromTag(.PipeNumber(2))

                            'Two pipes and not Exit
                            If Not ExitType And .NumberOfPipes = 2 Then
                                ' With two pipes, a first pipe with OutputFlowPipe >= 0 becomes
                                ' the leading face. Otherwise the two indexes swap. The nested
                                ' block then re-tests the chosen leading pipe's OutputFlowPipe to
                                ' decide which pipe's IDFeet goes to which face.
                                If PipeObj(LeadingPipeIndex).OutputFlowPipe >= 0 Then
                                    LeadingFaceIDFeet = LeadingPipeIndex
                                    TrailingFaceIDFeet = TrailingPipeIndex
                                Else
                                    TrailingFaceIDFeet = LeadingPipeIndex
                                    LeadingFaceIDFeet = TrailingPipeIndex
                                End If
                                With PipeObj(LeadingFaceIDFeet)
                                    If .OutputFlowPipe >= 0 Then
                                        LeadingFaceID = .IDFeet
                                        If TrailingFaceIDFeet > 0 Then TrailingFaceID = PipeObj(TrailingFaceIDFeet).IDFeet
                                    Else
                                        TrailingFaceID = .IDFeet
                                        If TrailingFaceIDFeet > 0 Then LeadingFaceID = PipeObj(TrailingFaceIDFeet).IDFeet
                                    End If
                                End With
                            ElseIf ExitType And .NumberOfPipes = 1 Then  'One pipe and Exit type
                                If PipeObj(LeadingPipeIndex).OutputFlowPipe >= 0 Then
                                    LeadingFaceIDFeet = LeadingPipeIndex
                                Else
                                    TrailingFaceIDFeet = LeadingPipeIndex
                                End If
                                With PipeObj(LeadingPipeIndex)
                                    If .OutputFlowPipe >= 0 Then
                                        LeadingFaceID = .IDFeet
                                    Else
                                        TrailingFaceID = .IDFeet
                                    End If
                                End With
                            End If

                            ' With beta = IDSolver / face: Zeta1 = 0.5(1 - beta²)², Zeta2 = (1 -
                            ' beta²)², and K = 1 - beta⁴. Take IDSolver 0.5 ft with both faces 1
                            ' ft: Zeta1 = 0.28125, Zeta2 = 0.5625, and LeadingK = TrailingK =
                            ' 0.9375. That makes ZetaSum = 0.84375. A face equal to IDSolver gives
                            ' 0 for all its terms. A face of 0 falls back to the constants below.
                            If LeadingFaceID > 0 Then
                                Zeta1 = 0.5 * (1 - (IDSolver / LeadingFaceID) ^ 2) ^ 2
                                LeadingK = 1 - (IDSolver / LeadingFaceID) ^ 4
                            Else
                                Zeta1 = 0.5
                                LeadingK = 1
                            End If
                            If TrailingFaceID > 0 Then
                                Zeta2 = (1 - (IDSolver / TrailingFaceID) ^ 2) ^ 2
                                TrailingK = 1 - (IDSolver / TrailingFaceID) ^ 4
                            Else 'use Leading values
                                Zeta2 = 1
                                TrailingK = 1
                            End If
                            ' The Zetas are squares and cannot be negative, but the K terms turn
                            ' negative once IDSolver exceeds the face diameter. Clamping them
                            ' keeps ZetaSum from being driven down by an oversized bore.
                            If Zeta1 < 0 Then Zeta1 = 0
                            If Zeta2 < 0 Then Zeta2 = 0
                            If LeadingK < 0 Then LeadingK = 0
                            If TrailingK < 0 Then TrailingK = 0

                            'cast backwards to Zetas and add offpage loss
                            ZetaSum = Zeta1 + Zeta2 + LeadingK - TrailingK
                            ' FP is reset here, so an update whose ZetaSum is not positive reports
                            ' an FP of exactly 1.
                            FP = 1
                            ' FP = 1 / sqrt(1 + ZetaSum / 890 * (Cv / d²)²), with d in inches. For
                            ' ZetaSum 0.84375, Cv 36 and d 6, Cv / d² = 1, so FP = 1 /
                            ' sqrt(1.000948), about 0.99953.
                            If ZetaSum > 0 Then
                                Dim RedPortDimKVorCV, LossValue, SystemDimKvorCv, ZetaRed As Single
                                RedPortDimKVorCV = 890
                                LossValue = LossValueUser * mvarLossMultiplierValue
                                ' A Kv (optLoss) value is converted to Cv so the formula always
                                ' works on Cv.
                                If LossType = LossTypes.optLoss Then LossValue = Kv_To_Cv(LossValue)
                                ' Dividing feet by 0.08333333 converts IDSolver to inches, so 0.5
                                ' ft becomes 6 in.
                                SystemDimKvorCv = IDSolver / 0.08333333
                                FP = 1 / ((1 + ZetaSum / RedPortDimKVorCV * (LossValue / (SystemDimKvorCv ^ 2)) ^ 2) ^ 0.5)
                                ZetaRed = 1000 'create blind offpage zeta to lower Xt
                                ' XtpSolver = Xt / FP² / (1 + Xt(Zeta1 + LeadingK) / 1000 * (Cv /
                                ' d²)²). Continuing the example with a solver Xt of 0.7: 0.7 /
                                ' 0.999053 = 0.70066, and dividing by 1.000853 gives about 0.7001.
                                XtpSolver = Me.XT(diaChangeEnum.diaSolver) / (FP ^ 2) / (1 + Me.XT(diaChangeEnum.diaSolver) * (Zeta1 + LeadingK) / ZetaRed * (LossValue / (SystemDimKvorCv ^ 2)) ^ 2)
                            End If
                        End If
                    End If
                End If
            End If
        End With 'JctObj(Abs(ParentJctIndex))
	End Sub
	
	''' <summary>
	''' Stores one table row keyed by Diam. The column 1 call returns the row index, and columns 2–8
	''' reuse it so all values land in that row. The columns are: loss multiplier, actual loss, CdA
	''' multiplier, actual CdA, FL multiplier, actual FL, ID multiplier, actual ID. The defaults
	''' give multipliers of 1 and an actual ID of 0.
	''' </summary>
	Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single, Optional ByVal FLMultiplier As Single = 1, Optional ByVal FLActual As Single = 1, Optional ByVal IDMultiplier As Single = 1, Optional ByVal IDActual As Single = 0)
		Dim irow As Integer
		Dim icol As Integer
		
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		With mvarLossMultipliers
			irow = .AddXYData(Diam, Multiplier, 1,  - 2)
			icol = .AddXYData(Diam, LossActual, 2, irow)
			
			icol = .AddXYData(Diam, CdAMultiplier, 3, irow)
			icol = .AddXYData(Diam, CdAActual, 4, irow)

			icol = .AddXYData(Diam, FLMultiplier, 5, irow)
            icol = .AddXYData(Diam, FLActual, 6, irow)

            icol = .AddXYData(Diam, IDMultiplier, 7, irow)
            icol = .AddXYData(Diam, IDActual, 8, irow)
        End With
		
	End Sub
	
	''' <summary>
	''' Returns the stored multiplier only while automated sizing is in use and the value is
	''' positive. In every other case it returns 1.
	''' </summary>
	Public ReadOnly Property CdAMultiplier() As Single
		Get
            If GlobalDeclarations.IsAutomatedSizingUsedAny Then
                If mvarCdAMultiplierValue > 0 Then
                    Return mvarCdAMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as CdAMultiplier. The setter stores nothing, so the value changes only
    ''' through UpdateLossFactor.
    ''' </summary>
    Public Property FLMultiplier() As Single
        Get
            If GlobalDeclarations.IsAutomatedSizingUsedAny Then
                If mvarFLMultiplierValue > 0 Then
                    Return mvarFLMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Single)
        End Set
    End Property
    Public Property IDMultiplier() As Single
        Get
            If GlobalDeclarations.IsAutomatedSizingUsedAny Then
                If mvarIDMultiplierValue > 0 Then
                    Return mvarIDMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    ''' <summary>
    ''' For Kv/Cv table valves, setting this loads the solver loss and Xt from table columns 1 and 3
    ''' at the new percentage, then recomputes in solver mode. The Xt must be loaded first because
    ''' UpdateLossFactor scales it.
    ''' </summary>
    Public Property OpenPctSolver() As Single
		Get
			OpenPctSolver = mvarOpenPctSolver
		End Get
		Set(ByVal Value As Single)
			mvarOpenPctSolver = Value
			'check for table valve/loss value
			If LossType = LossTypes.optLoss Or LossType = LossTypes.optCVCdA Then ' this is a KV or Cv valve
                'the user cannot set the loss value for KV/CV
                If CvKvFromTable = 1 Then 'from table

                    mvarSolverLossValue = mvarOpenPctInfo.GetInterpolatedValue(mvarOpenPctSolver, 1)
                    mvarXTSolver = mvarOpenPctInfo.GetInterpolatedValue(mvarOpenPctSolver, 3)

                    UpdateLossFactor(diaChangeEnum.diaSolver)
                End If
            End If
        End Set
	End Property

    ' if diaChangeType is present, Xt is returned for either input or solver case for either reduced or expanded size changes
    Public ReadOnly Property XT(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInput) As Single
        Get
            'called from Junction_Solver.GetSpecialConditionPressure
            Select Case diaChangeType
                ' Plain and reduced variants of a mode read the same stored Xt. Any other mode
                ' returns 0.
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    XT = mvarXTUser
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    XT = mvarXTSolver
            End Select
        End Get
    End Property
	''' <summary>
	''' Only plain diaInput and diaSolver store a value. Reduced variants are silently ignored.
	''' </summary>
	Public Sub XtSet(ByVal vdata As Double, Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = diaChangeEnum.diaInput)
        Select Case diaChangeType
            Case diaChangeEnum.diaInput
                mvarXTUser = vdata
            Case diaChangeEnum.diaSolver
                mvarXTSolver = vdata
        End Select
    End Sub
    ''' <summary>
    ''' Returns the same stored value as XT(diaSolver).
    ''' </summary>
    Public ReadOnly Property XtSolver() As Single
        Get
            XtSolver = mvarXTSolver
        End Get
    End Property


	''' <summary>
	''' Maps a code from an older numbering to the current jctvalvelistItems code. Each code is
	''' mapped once, so 110 becomes 116 and is not mapped again to 122. Both 109 and 119 map to 111.
	''' Unlisted codes, such as 101–107, are returned unchanged.
	''' </summary>
	Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
		
		Select Case OldI4Param
			Case 108
				ConvertI4MDParam = 110
			Case 109
				ConvertI4MDParam = 111
			Case 110
				ConvertI4MDParam = 116
			Case 111
				ConvertI4MDParam = 117
			Case 112
				ConvertI4MDParam = 118
			Case 113
				ConvertI4MDParam = 119
			Case 114
				ConvertI4MDParam = 120
			Case 115
				ConvertI4MDParam = 121
			Case 116
				ConvertI4MDParam = 122
			Case 117
				ConvertI4MDParam = 123
			Case 119
				ConvertI4MDParam = 111
			Case 120
				ConvertI4MDParam = 125
			Case 121
				ConvertI4MDParam = 126
			Case 118
				ConvertI4MDParam = 131
			Case Else
				ConvertI4MDParam = OldI4Param
		End Select
		
	End Function
	
	''' <summary>
	''' Returns False when a characteristic valve at 0% open is not set to Closed, or when steady
	''' and transient data disagree on a system that is not fixed-flow. If an exception occurs, the
	''' empty Catch lets the function end with the Boolean default, False.
	''' </summary>
	Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Dim ErrorText As String
        Dim IsConsistent As Boolean = True
        Try

            'check closed type
            If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic Then
                ' A characteristic valve at 0% open must carry the Closed special condition.
                If PctOpen = 0 And Not Parent.SpecialCondition = GlobalDeclarations.SpecCondEnum.SPECIAL_CLOSED Then
                    IsConsistent = False
                    ' Each entry is a bullet character, a space, the message and CrLf. The
                    ' Mid(..., 3) below relies on that two-character prefix.
                    ErrorList = ErrorList & Chr(149) & " The Special Conditions must be set to Closed when the Open Percentage is 0%." & vbCrLf
                End If
            End If

            ' A transient mismatch is ignored when the system curve has fixed flow.
            If Parent.TransientDataExists Then
                If Not SteadyTransientConsistent(Parent, ErrorText, True) Then
                    If Not Parent.SystemCurveIsFixedFlow Then
                        IsConsistent = False
                        ' The first two characters of the returned text are dropped before it is
                        ' appended.
                        ErrorText = ErrorText.Substring(2)
                        ErrorList = ErrorList & ErrorText
                    End If
                End If
            End If
            ' Splitting on CrLf leaves an empty last element after the final line break, so the
            ' loop stops at Count - 2. For example, two messages give three pieces and add two
            ' definitions with status 0. Entries already in ErrorList on entry are added as well.
            If ErrorList.Length > 0 Then
                'build proper string array
                Dim SubString() As String = ErrorList.Split(New String() {ControlChars.CrLf}, StringSplitOptions.None)
                For i As Integer = 0 To SubString.Count - 2
                    mvarNumPropDefs += 1
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)
                    mvarPropDefString(mvarNumPropDefs) = Mid(SubString(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If

            Return IsConsistent
        Catch ex As Exception
        End Try

    End Function
	
	''' <summary>
	''' Any profile not listed here gets an empty name.
	''' </summary>
	Friend Function GetCharacteristicName(ByRef OpenPctProfileID As GlobalDeclarations.OpenPctProfileEnum) As String
		
		Select Case OpenPctProfileID
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfileOptionUserDefined
				GetCharacteristicName = "User Defined"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedBall
				GetCharacteristicName = "Ball"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly
				GetCharacteristicName = "Butterfly"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedEqual
				GetCharacteristicName = "Equal Percentage"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe
				GetCharacteristicName = "Globe"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfileOptionLinear
				GetCharacteristicName = "Linear"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedPlug
				GetCharacteristicName = "Plug"
			Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedQuick
				GetCharacteristicName = "Quick Opening"
			Case Else
				GetCharacteristicName = ""
		End Select
		
	End Function
	
    ''' <summary>
    ''' The dictionary is built once, on first read. Later reads return that same instance, so a
    ''' change made by a caller persists for every later caller.
    ''' </summary>
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
            End If

            Return mvarSpecialConditionOptions
        End Get
    End Property
End Class
