Partial Friend Class JunctionCommon
    Private mvarNumber As Int32
    Public rho As Single

    Private mvarPipeNumber() As Int32
    Private mvarJctElevation As Single 'holds the elavation to be used for this junction

    Private mvarNumCostTypeAmounts As Int32
    Private mvarCostType() As Int32
    Private mvarCostTypeAmount() As Double
    Private mvarCostTypeDBDesc() As String
    Private mvarContinousConstraintStatus(,) As Int32
    Private mvarMaxNumConstParams As Int32

    Public NumDiscreteCostInfo As Int32
    Private mvarDiscreteCostType() As Int32
    Private mvarDiscreteCostAmount() As Double
    Private mvarDiscreteCostSize() As Double
    Private mvarDiscreteCostDBDesc() As String
    Private mvarDiscreteCostTable() As String

    Private mvarNumKBaseCosts As Int32
    Private mvarKBaseCostIndex() As Int32
    Public OutputPressureStag As Double
    Public OutputTemperatureStag As Double
    Public OutputRg As Double
    Private mvarCdASolver As Double
    Private mvarOutputConc() As Double
    Private mvarOutputConcSave() As Double 'used to store last output concentration that was calculated
    Private mvarNumConcentrations As Int32
    Private mvarPipeIndex() As Int32
    Private mvarNumLegsAtJct As Int32 'holds the number of legs in the junction
    Private mvarLegsAtJct() As Int32 'holds the leg indices of the legs connected to the junction
    Public NumClosedLegsAtJct As Int32
    Public JctInWhichLeg As Int32
    Public LegPositionIndex As Int32 'for closed legs this holds the starting or end bit of the leg connected to this junction
    Public IsGSCGoal As Boolean 'indicats that this junction is a end GSC constraint
    Public IsGSCVariable As Boolean 'indicats that this junction is a variable in a GSC constraint
    Private mvarTank As Tank


    Public Function SpecialSymbolsExist() As Boolean
        SpecialSymbolsExist = False
        ' A JctIndex of 0 or below never shows symbols.
        If JctIndex > 0 Then
            If SpecialCondition > 0 Then 'all user defined special conditions (and transient junctions)
                SpecialSymbolsExist = True
            ElseIf IsGSCGoal And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                SpecialSymbolsExist = True
            ElseIf IsGSCVariable And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
                SpecialSymbolsExist = True
            ElseIf TransientDataExists() And (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH) Then
                SpecialSymbolsExist = True
            End If
        End If
    End Function

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)
        mvarInternalType.SetupTransientData()
    End Sub
    Public Sub ResetContinousConstraintStatus(ByRef MaxParams As Int32)

        If mvarInternalType.JctHasConstraints Then
            If mvarInternalType.NumConstraints = 0 Or MaxParams = 0 Then
                ' With no constraints the array is still sized (1,1) rather than left empty. A
                ' mvarMaxNumConstParams of 0 marks it as holding no real parameters.
                ReDim mvarContinousConstraintStatus(1, 1)
                mvarMaxNumConstParams = 0
            Else
                ReDim mvarContinousConstraintStatus(mvarInternalType.NumConstraints, MaxParams)
                mvarMaxNumConstParams = MaxParams
            End If
        Else
            ReDim mvarContinousConstraintStatus(1, 1)
            mvarMaxNumConstParams = 0
        End If

    End Sub

    Public Property CdASolver(Optional ByVal CalcCdA As Boolean = False) As Double
        Get
            Dim vdata As Boolean
            Dim CdAOrCv As Double
            Dim PipeFlowFlag As Double
            Dim press As Double, temp As Double
            Dim rhos As Single, z As Double

            ' Without CalcCdA this only returns the value stored by CdASolverSet, and nothing is
            ' calculated.
            If CalcCdA = False Then
                CdASolver = mvarCdASolver
                Exit Property
            End If


            'aded in FORMMDI version 1g to calculate a new CdA solver based on the input loss data - only handles simple input flow type
            '  if gamma > 1.4 iterations are needed but no need at this time with no expected users with gamma > 1.4
            If JctType = 8 Then 'valve
                ' Only loss types 0 and 7 are calculated. Type 7 input goes through Kv_To_Cv
                ' first, so both types share one formula. Other loss types and other junction
                ' types fall through to the stored value.
                If JValve.LossType = 0 Then
                    vdata = True
                    CdAOrCv = JValve.LossValue(diaChangeEnum.diaInput) * JValve.LossMultiplierValue
                    PipeFlowFlag = JValve.XT(diaChangeEnum.diaSolver)
                ElseIf JValve.LossType = 7 Then
                    vdata = True
                    CdAOrCv = JValve.LossValue(diaChangeEnum.diaInput) * JValve.LossMultiplierValue
                    CdAOrCv = Kv_To_Cv(CdAOrCv)
                    PipeFlowFlag = JValve.XT(diaChangeEnum.diaSolver)
                Else
                    vdata = False
                End If
            ElseIf JctType = 10 Then 'check valve
                If JCheckValve.LossType = 0 Then
                    vdata = True
                    CdAOrCv = JCheckValve.LossValue(diaChangeEnum.diaInput) * JCheckValve.LossMultiplierValue
                    PipeFlowFlag = JCheckValve.XtSolver
                ElseIf JCheckValve.LossType = 7 Then
                    vdata = True
                    CdAOrCv = JCheckValve.LossValue(diaChangeEnum.diaInput) * JCheckValve.LossMultiplierValue
                    CdAOrCv = Kv_To_Cv(CdAOrCv)
                    PipeFlowFlag = JCheckValve.XtSolver
                Else
                    vdata = False
                End If
            ElseIf JctType = 21 Then 'relief valve
                If JReliefValve.LossType = 0 Then
                    vdata = True
                    CdAOrCv = JReliefValve.LossValue(diaChangeEnum.diaInput) * JReliefValve.LossMultiplierValue
                    PipeFlowFlag = JReliefValve.XtSolver
                ElseIf JReliefValve.LossType = 7 Then
                    vdata = True
                    CdAOrCv = JReliefValve.LossValue(diaChangeEnum.diaInput) * JReliefValve.LossMultiplierValue
                    CdAOrCv = Kv_To_Cv(CdAOrCv)
                    PipeFlowFlag = JReliefValve.XtSolver
                Else
                    vdata = False
                End If
            End If

            If vdata = False Then
                CdASolver = mvarCdASolver
            Else
                Dim lTemp As Double, laVal As Double, lbVal As Double, lcpVal As Double

                ' This local PipeIndex hides the PipeIndex member, so the connected pipes are read
                ' through Me.PipeIndex in this block.
                Dim PipeIndex As Int32
                Dim PipePosition As Int32

                ' The sign of the outlet flow of the first connected pipe picks the upstream side.
                ' On a two-pipe junction with negative flow, the inlet state comes from the start
                ' of the second pipe instead.
                Dim Pout As Double = PipeObj(Me.PipeIndex(1)).OutputFlowPipe
                If Pout >= 0 Or NumberOfPipes = 2 Then
                    'flow traveling in positive direction
                    If Pout >= 0 Then
                        PipeIndex = Me.PipeIndex(1)
                        PipePosition = 2
                    Else
                        PipeIndex = Me.PipeIndex(2)
                        PipePosition = 1
                    End If

                    With PipeObj(PipeIndex)
                        laVal = .OutputPressureStag(PipePosition)
                        lbVal = .OutputTemperatureStag(PipePosition)
                        lTemp = .OutputGamma(PipePosition)
                        press = .OutputPressureStatic(PipePosition)
                        temp = .OutputTemperatureStatic(PipePosition)
                        rhos = .OutputRhoStatic(PipePosition)
                        z = .OutputZ(PipePosition)
                    End With
                Else
                    'reverse flow direction
                    PipeIndex = Me.PipeIndex(1)
                    PipePosition = 2
                    ' For reverse flow on other pipe counts, the junction's own stagnation
                    ' pressure and temperature also serve as the static values.
                    laVal = OutputPressureStag
                    lbVal = OutputTemperatureStag
                    press = laVal
                    temp = lbVal

                    With PipeObj(PipeIndex)
                        lTemp = .OutputGamma(PipePosition)
                        rhos = .OutputRhoStatic(PipePosition)
                        z = .OutputZ(PipePosition)
                    End With

                    ' The density read from the pipe above is replaced here by one computed from
                    ' the junction pressure, temperature, OutputRg and the pipe's z.
                    rhos = SOLVMOD2.rho(PipeIndex, press, temp, OutputRg, z)

                End If

                ' This is gamma scaled to 1.4, so it is 1 for gamma = 1.4; gamma = 1.3 gives about
                ' 0.929.
                lcpVal = lTemp / 1.4
                CdASolver = CommonNumbers.Sqrt(Math.Abs(lbVal)) / MachFunction(1, lTemp, z, OutputRg) / laVal * CdAOrCv * 0.667 * 63.3 * CommonNumbers.Sqrt(lcpVal * PipeFlowFlag * press * rhos)
                CdASolver = CdASolver / 3600

            End If
        End Get

        Set(ByVal value As Double)
        End Set
    End Property

    Public Function IsGSCVariableTypeUsed(ByRef GSCVarType As Int32) As Boolean
        IsGSCVariableTypeUsed = False
        Dim i As Int32

        For i = 1 To GSCManager.NumVariables
            With GSCManager.VariableObj(i)
                If .Apply Then
                    ' A variable belongs to this junction only when its object type equals JctType
                    ' and its tag equals this junction's number. Variables not applied are
                    ' skipped.
                    If .ObjectType = JctType And .ObjectTag = mvarNumber Then
                        If .ParameterType = GSCVarType Then
                            IsGSCVariableTypeUsed = True
                            Exit For
                        End If
                    End If
                End If
            End With
        Next i

    End Function

    Public Sub CdASolverSet(ByVal CdAValue As Double)
        mvarCdASolver = CdAValue
    End Sub

    Public Function CdASolverExists() As Boolean
        'Purpose        Determine if the CdA solver value needs to be calculated; this is always true for non-zero Xi loss values
        'Inputs         Class variables
        'Notes

        Dim SolverExists As Boolean 'set to true CdASolver values exists for this item


        If JctType = 8 Then 'valve
            If JValve.LossType = 0 Or JValve.LossType = 7 Then
                SolverExists = True
            Else
                SolverExists = False
            End If
        ElseIf JctType = 10 Then  'check valve
            If JCheckValve.LossType = 0 Or JCheckValve.LossType = 7 Then
                SolverExists = True
            Else
                SolverExists = False
            End If
        ElseIf JctType = 21 Then  'relief valve
            If JReliefValve.LossType = 0 Or JReliefValve.LossType = 7 Then
                SolverExists = True
            Else
                SolverExists = False
            End If
        End If

        ' Valves, check valves and relief valves with loss type 0 or 7 always count, whatever is
        ' stored. Any other item counts only if the stored CdASolver value is positive, since this
        ' call does not calculate.
        If SolverExists = True Then
            CdASolverExists = True
        ElseIf CdASolver > 0 Then
            CdASolverExists = True
        Else
            CdASolverExists = False
        End If

    End Function

    Public Sub AddDiscreteCostInfo(ByRef DCType As Int32, ByRef DCAmount As Double, ByRef DCSize As Double, ByRef DCDBDesc As String, ByRef DCTable As String)
        'Purpose        This subroutine adds discrete cost component information to this junction object
        'Inputs         DCType - type of discrete cost information
        '               Various variables needed for different discrete cost calculations
        '               Other class variables
        'Outputs        Class variables

        If EXE_Mode Then On Error Resume Next

        ' The count is raised before the ReDim Preserve calls, so the arrays are 1-based and index
        ' 0 is never used. All five arrays grow together to stay parallel.
        NumDiscreteCostInfo = NumDiscreteCostInfo + 1
        ReDim Preserve mvarDiscreteCostType(NumDiscreteCostInfo)
        ReDim Preserve mvarDiscreteCostAmount(NumDiscreteCostInfo)
        ReDim Preserve mvarDiscreteCostSize(NumDiscreteCostInfo)
        ReDim Preserve mvarDiscreteCostDBDesc(NumDiscreteCostInfo)
        ReDim Preserve mvarDiscreteCostTable(NumDiscreteCostInfo)
        mvarDiscreteCostType(NumDiscreteCostInfo) = DCType
        mvarDiscreteCostAmount(NumDiscreteCostInfo) = DCAmount
        mvarDiscreteCostSize(NumDiscreteCostInfo) = DCSize
        mvarDiscreteCostDBDesc(NumDiscreteCostInfo) = DCDBDesc
        mvarDiscreteCostTable(NumDiscreteCostInfo) = DCTable

    End Sub

    Public Sub AddKBaseCostIndex(ByRef vdata As Int32)


        ' The list is 1-based and grows by one per call. Duplicate indices are not checked.
        mvarNumKBaseCosts = mvarNumKBaseCosts + 1
        ReDim Preserve mvarKBaseCostIndex(mvarNumKBaseCosts)
        mvarKBaseCostIndex(mvarNumKBaseCosts) = vdata

    End Sub

    Public Sub ClearDiscreteCostInfo()
        'Purpose        This subroutine resets the number of discrete cost info elements and clears the discrete cost info data arrays
        'Inputs         None
        'Outputs        Class variables

        If NumDiscreteCostInfo = 0 Then Exit Sub
        ' The arrays are released here. The next AddDiscreteCostInfo recreates them through ReDim
        ' Preserve. When the count is already 0 the arrays are left as they are.
        NumDiscreteCostInfo = 0
        mvarDiscreteCostType = Nothing
        mvarDiscreteCostAmount = Nothing
        mvarDiscreteCostSize = Nothing
        mvarDiscreteCostDBDesc = Nothing
        mvarDiscreteCostTable = Nothing


    End Sub


    Public Sub AddLegToJct(ByRef LegIndex As Int32, Optional ByRef ClearAllLegs As Boolean = False)
        'Purpose        This subroutine records to the leg information to the junction
        'Inputs         LegIndex - index of the this leg
        '               ClearAllLegs - option used to clear the leg information (if true no other input data is needed
        '               Other class variables
        'Outputs        Class variables

        If EXE_Mode Then On Error Resume Next

        If ClearAllLegs = True Then
            mvarNumLegsAtJct = 0
            NumClosedLegsAtJct = 0
            ' Clearing keeps a small array rather than Nothing, so later ReDim Preserve and reads
            ' at index 1 still work.
            ReDim mvarLegsAtJct(1)
            JctInWhichLeg = 0
            LegPositionIndex = -1
            Exit Sub
        End If

        mvarNumLegsAtJct = mvarNumLegsAtJct + 1
        ReDim Preserve mvarLegsAtJct(mvarNumLegsAtJct)
        If mvarNumLegsAtJct = 2 Then
            ' This ordering is checked only when the second leg arrives. If the first leg is
            ' closed (negative) and the new one is open, the closed leg moves to position 2. Third
            ' and later legs are appended in arrival order.
            If mvarLegsAtJct(1) < 0 And LegIndex > 0 Then
                'this handles the special case of this junction is the end of a closed loop and
                'must be ordered with open pipe in (+) direction as leg 1 and
                'the closed loop pipe as leg 2  (closed pipes are always negative)
                mvarLegsAtJct(2) = mvarLegsAtJct(1)
                mvarLegsAtJct(1) = LegIndex
            Else
                mvarLegsAtJct(mvarNumLegsAtJct) = LegIndex
            End If
        Else
            mvarLegsAtJct(mvarNumLegsAtJct) = LegIndex
        End If

    End Sub

    Public Function GetJctState() As jctstatusEnum


        'Purpose        This function returns the current sate of the node (valves only)
        'Inputs         None
        'Outputs        JctState - a state variable
        If EXE_Mode Then On Error Resume Next

        Dim lJctState As Int32

        Select Case JctType
            ' Types 8 to 10 and 21 keep a valve state, and 17 keeps a pump state. Every other type
            ' reports 0.
            Case 8 To 10, 21
                lJctState = mvarInternalType.ValveState
            Case 17 'pump
                lJctState = mvarInternalType.PumpState
            Case Else
                lJctState = 0
        End Select

        GetJctState = lJctState

    End Function

    Public Function GetMaxCostGroup(ByRef MaxCostGrpType As optobjCostTypeEnum) As String
        'Purpose  This subroutine returns the maximum cost group of the given type
        Dim vdata As Int32

        ' "None" is returned when no group has the given type. Otherwise the first match is used.
        GetMaxCostGroup = "None"
        For vdata = 1 To mvarNumMaxCostGps
            If mvarMaxCostGroupType(vdata) = MaxCostGrpType Then
                GetMaxCostGroup = mvarMaxCostGroupName(vdata)
                Exit For
            End If
        Next vdata


    End Function
    Public Property OutputConc(ByVal FluidNumber As Int32) As Double
        Get
            ' A fluid number outside 1 to mvarNumConcentrations reads as 0, and a set with such a
            ' number is ignored.
            If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then OutputConc = mvarOutputConc(FluidNumber)
        End Get
        Set(ByVal Value As Double)
            If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then mvarOutputConc(FluidNumber) = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads are range-checked like OutputConc, and assignments are discarded, so saved values
    ''' cannot be changed through this property.
    ''' </summary>
    Public Property GetSavedConc(ByVal FluidNumber As Int32) As Double
        Get
            If FluidNumber > 0 And FluidNumber <= mvarNumConcentrations Then GetSavedConc = mvarOutputConcSave(FluidNumber)
        End Get
        Set(ByVal value As Double)
        End Set
    End Property
    Public Sub PutJctState(ByRef StateValue As jctstatusEnum)
        'Purpose        This subroutine stores the current state for the node to the state variable
        'Inputs         StateValue - a state variable
        'Outputs        Class variable
        If EXE_Mode Then On Error Resume Next

        Select Case JctType
            ' For other junction types the value is dropped, so GetJctState will not return it.
            Case 8 To 10, 21
                mvarInternalType.ValveState = StateValue
            Case 17 'pump
                mvarInternalType.PumpState = StateValue
        End Select

    End Sub
    Public Function NumberAndName(Optional ByRef ShowJ As Boolean = True, Optional ByRef NumSpaces As Int32 = 1, Optional ByRef HideNameIfDefaultName As Boolean = False) As String
        'Purpose    Returns the junction number and name if the junction name is not the default name
        'Inputs     ShowJ - shows number and name with 'J' prefix
        'Outputs    NumberAndName - string variable holding display information
        'Notes      If ShowJ = TRUE then the 'J' prefix is used

        NumberAndName = ""
        If ShowJ = True Then NumberAndName = "J"

        ' Unless hidden, any non-empty name is shown after the number, NumSpaces spaces and
        ' parentheses. With HideNameIfDefaultName set, the type's default name or an empty name is
        ' omitted.
        If HideNameIfDefaultName = False And Not String.IsNullOrEmpty(mvarName) Then
            NumberAndName = NumberAndName & ToSTR(mvarNumber) & "".PadLeft(NumSpaces) & "(" & mvarName & ")"
        Else
            If mvarName = JunctionTypeText(JctType) Or mvarName = "" Then
                'don't display the named if the name is the default name for the type
                NumberAndName = NumberAndName & ToSTR(mvarNumber)
            Else
                NumberAndName = NumberAndName & ToSTR(mvarNumber) & "".PadLeft(NumSpaces) & "(" & mvarName & ")"
            End If
        End If


    End Function

    Public Function GetCostMult(ByRef CostMultType As optobjCostTypeEnum) As Single
        Dim vdata As Int32

        ' With no entry for the type, the default is 100 under Percent units and 1 otherwise.
        If mvarCostMultUnits = "Percent" Then
            GetCostMult = 100
        Else
            GetCostMult = 1
        End If

        ' The first entry with a matching type wins.
        For vdata = 1 To mvarNumCostMults
            If mvarCostMultType(vdata) = CostMultType Then
                GetCostMult = mvarCostMultValue(vdata)
                Exit For
            End If
        Next vdata

    End Function

    Public Function PipeElevationFeet(ByRef PipeTag As Int32) As Single
        If EXE_Mode Then On Error Resume Next

        Dim ldata As Single

        Dim Position As Int32
        Position = PipeConnectedAt(PipeTag)

        ' Position 0 means the pipe is not connected here, so the plain junction elevation is
        ' used.
        If Position = 0 Then
            PipeElevationFeet = mvarJctElevation
        Else
            Select Case JctType
                Case 2 'tank
                    ' Tank pipes sit below the junction elevation by their pipe depth at that
                    ' position.
                    PipeElevationFeet = mvarJctElevation - mvarTank.PipeDepth(Position)
                Case 1, 4, 16, 24
                    With mvarInternalType
                        ' The elevation delta applies only when its units exist. It is converted
                        ' to feet before being added.
                        If UnitsExist(.ElevationDeltaUnits) Then
                            ldata = Convert_To_Feet(.ElevationDeltaUnits) * .ElevationDelta(Position)
                        Else
                            ldata = 0
                        End If
                    End With
                    PipeElevationFeet = mvarJctElevation + ldata
                Case 7, 26, 27
                    PipeElevationFeet = mvarJctElevation
                Case 17 'pump

                    ' A submerged pump reports the position 2 elevation for every connected pipe.
                    If JPump.SubmergedPump <> 0 Then
                        PipeElevationFeet = JctElevation(2)
                    Else
                        PipeElevationFeet = JctElevation(Position)
                    End If

                Case Else
                    PipeElevationFeet = JctElevation(Position)
            End Select
        End If

    End Function

    Public Function ReorderPipes(ByRef NumPipeTagOrder As Int32, ByRef PipeTagOrder() As Int32) As Boolean
        'Purpose    This function reorders the pipe array when more than 2  pipes connect to this junction and both the junction and the pipes are selected
        'Inputs     NumPipeTagOrder - number of pipes in the selection set connected to this junction
        '           PipeTagOrder - array holding the new ordering
        'Outputs    Class variables (including pipe ordering)
        'Notes      Returns TRUE if the arrangement was successful and FALSE if not; this is aborted.

        Dim ExactMatchFlag As Boolean 'indicates that all values match exactly for PipeTagOrder and mvarPipeTagNumber
        Dim ptr As Int32 'working pointer to array positions
        Dim jdata As Int32
        Dim k As Int32
        If EXE_Mode Then On Error Resume Next

        ReorderPipes = False

        'make sure that the number of pipes and junction connects are the same for special junctions (7-no connection, 27-transfer node)
        If NumPipeTagOrder <> mvarNumberOfPipes And JctType <> 7 And JctType <> 27 Then Exit Function

        ExactMatchFlag = True
        For jdata = 1 To NumPipeTagOrder 'replaces the current mvarPipeTagOrder with the new PipeTagOrder (second input variable)

            ptr = 0
            For k = 1 To mvarNumberOfPipes

                '2016.03.21
                If Math.Abs(PipeTagOrder(jdata)) = Math.Abs(mvarPipeNumber(k)) Then

                    ptr = k
                    If jdata <> k Then
                        ExactMatchFlag = False
                    Else
                        '2016.03.21
                        If Math.Sign(PipeTagOrder(jdata)) <> Math.Sign(mvarPipeNumber(k)) Then

                            ExactMatchFlag = False
                        End If
                    End If
                    Exit For 'found the match
                End If
            Next k

            ' A zero tag is accepted only for types 7 and 27, where it marks a position with no
            ' pipe.
            If ptr = 0 And (JctType = 7 Or JctType = 27) And PipeTagOrder(jdata) = 0 Then
                ExactMatchFlag = False 'add pipe 0 at the zero position (which was just found) where no pipe was connected
            Else
                If ptr = 0 Then
                    ' This exit leaves the pipe arrays untouched, because they are only written
                    ' after every tag has matched.
                    Exit Function 'can not find a match for the pipetagnumber value in PipeTagOrder
                End If
            End If

        Next jdata

        ' On an exact match the arrays stay as they are and the function still returns True.
        If ExactMatchFlag = False Then 'if an exact match then we're done; no need to further alter the array


            Dim PipeIndexCounter As Int32

            'else must rearrange the order of the junction connects to the pipe
            'we leave the pipe order intact as the pipe is still connected to way.

            PipeIndexCounter = 0
            For jdata = 1 To NumPipeTagOrder
                ' Tags are copied with their signs. Only tags that resolve to an index above 0 are
                ' counted. For example, tags (4, 0, 9) leave mvarNumberOfPipes at 2.
                mvarPipeNumber(jdata) = PipeTagOrder(jdata)
                mvarPipeIndex(jdata) = PipeIndexFromTag(PipeTagOrder(jdata))
                If mvarPipeIndex(jdata) > 0 Then
                    PipeIndexCounter = PipeIndexCounter + 1
                End If
            Next jdata

            If mvarNumberOfPipes <> PipeIndexCounter Then mvarNumberOfPipes = PipeIndexCounter

        End If

        ReorderPipes = True

    End Function



    Public Sub ResetCostTypeAmounts(ByRef NumCostTypes As Int32)
        'Purpose        This sub resets the arrays holding the cost type amounts associate with this jucntion
        'Inputs         NumCostTypes - number of different cost types
        'Outputs        Class variables
        Dim vdata As Int32

        If EXE_Mode Then On Error Resume Next

        ' ReDim without Preserve discards the previous amounts. mvarCostType entries stay 0, and
        ' each amount starts from GetSpecialOutputFlags(3, False).
        ReDim mvarCostTypeAmount(NumCostTypes)
        ReDim mvarCostType(NumCostTypes)
        ReDim mvarCostTypeDBDesc(NumCostTypes)
        mvarNumCostTypeAmounts = NumCostTypes

        For vdata = 1 To NumCostTypes
            mvarCostTypeAmount(vdata) = GetSpecialOutputFlags(3, False)
            mvarCostTypeDBDesc(vdata) = ""
        Next

        ' A cost type reset also removes all discrete cost entries.
        Call ClearDiscreteCostInfo()

    End Sub


End Class
