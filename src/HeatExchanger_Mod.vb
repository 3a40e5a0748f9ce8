' Keeps a component's curve-fit constants, base-area settings, per-index transient data and event
' tables, a diameter-keyed loss-multiplier table and a list of MD parameters, and derives values
' from them for its parent junction in JctObj. Each base-area setter calls CalcBaseArea, which
' turns a user area or diameter, or the area of a connected pipe, into BaseAreaSqFt.
' UpdateLossFactor turns that area and the junction's BaseAreaRatio into a diameter, then looks up
' the loss multiplier through GetLossMultiplierFromDiameter. That lookup scales by
' lossMultDiamUnitFactor, so SetLossMultDiamUnitFactor must run after the table's X units are set.
' MakeTempJctTypeMDSettings takes a snapshot of the MD parameters that
' ResetJctTypeMDToTempSettings later restores or discards.
Option Strict Off
Option Explicit On

Partial Friend Class HeatExchanger

    ' *** Special Properties ***

    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            ' When EXE_Mode is set, any runtime error in the rest of this procedure is skipped and
            ' execution goes on with the next statement; the same pattern recurs below.
            If EXE_Mode Then On Error Resume Next

            ' Indexes are zero-based, from 0 to NumCurveFitConsts - 1. An index outside that range
            ' leaves the getter at its default of 0 and makes the setter do nothing.
            If Index >= 0 And Index < NumCurveFitConsts Then CurveFitConstant = mvarCurveFitConstant(Index)

        End Get
        Set(ByVal Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumCurveFitConsts Then mvarCurveFitConstant(Index) = Value

        End Set
    End Property

    ''' <summary>
    ''' Uses the same zero-based range check as CurveFitConstant, but the bound is
    ''' NumHeatRateCurveFitConsts.
    ''' </summary>
    Public Property HeatRateCurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumHeatRateCurveFitConsts Then HeatRateCurveFitConstant = mvarHeatRateCurveFitConstant(Index)

        End Get
        Set(ByVal Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumHeatRateCurveFitConsts Then mvarHeatRateCurveFitConstant(Index) = Value

        End Set
    End Property

    Public Property BaseAreaType() As Integer
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)

            ' Each base-area setter recomputes the area at once, so setting type, value and units
            ' one after another recomputes three times. Only the call made after the last of them
            ' decides the final area.
            mvarBaseAreaType = Value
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

    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Friend Set(ByVal Value As Integer)

            If EXE_Mode Then On Error Resume Next

            mvarOptimizeFlag = Value

        End Set
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            ' MD parameters are one-based, from 1 to mvarNumMDParameters, with slot 0 unused. Any
            ' other index returns 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If

        End Get
    End Property

    ''' <summary>
    ''' This array is kept apart from mvarHeatRateCurveFitConstant even though it uses the same
    ''' bounds, so changing one leaves the other unchanged.
    ''' </summary>
    Public Property HeatRateCurveFitConstantSolver(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumHeatRateCurveFitConsts Then HeatRateCurveFitConstantSolver = mvarHeatRateCurveFitConstantSolver(Index)

        End Get
        Set(ByVal Value As Single)

            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index < NumHeatRateCurveFitConsts Then mvarHeatRateCurveFitConstantSolver(Index) = Value

        End Set
    End Property

    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)

            mvarTransientSpecialCondition = Value
            ' The value is pushed to the junction only when ParentJctIndex is positive. The other
            ' methods here use its absolute value, so a negative index is skipped at this point.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition

        End Set
    End Property

    ' *********************  Property Procedures  ********************

    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            ' This and the event properties below index their arrays directly with no range check,
            ' so an out-of-range Index raises an error.
            TransientData = mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property

    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            EventValue = mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            EventValueUnits = mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property

    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            RepeatTransient = mvarRepeatTransient(Index) <> 0
        End Get
        Set(ByVal Value As Boolean)
            ' CInt(True) gives -1 and CInt(False) gives 0, and the getter treats any nonzero value
            ' as True.
            mvarRepeatTransient(Index) = CInt(Value)
        End Set
    End Property


    ' ********************  Public Subroutines  **********************

    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)

        If EXE_Mode Then On Error Resume Next

        Dim Dummy As Integer

        With mvarTransientData(Index)
            ' Adds the point (Time, Trans) to Y group 1 of the data set at Index; the returned
            ' position is not used.
            Dummy = .AddXYData(Time, Trans, 1, -2, False)
        End With

    End Sub

    Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)

        ' TerminateObject releases the data set entirely, so later calls that use that Index need
        ' a new object there. Otherwise the set is emptied and left with one Y group.
        If TerminateObject Then
            mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(1)
                .XUnits = ComponentData.ParameterData.PreferredUnits(24)
                .YUnits(1) = "None"
            End With
        End If

    End Sub

    ''' <summary>
    ''' Leaves four Y groups. Group 1 holds multipliers and group 2 holds the matching LossActual
    ''' values added by AddLossMultiplier.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)

        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                .ClearAllXYData()
                .ResetNumYGroups(4)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
            End With
        End If

        ' Resets the applied multiplier to 1 in both branches, so no earlier interpolated value is
        ' kept.
        mvarLossMultiplierValue = 1

    End Sub

    Public Sub AddLossMultiplier(ByRef Diam As Single, ByRef Multiplier As Single, ByRef LossActual As Single)

        If EXE_Mode Then On Error Resume Next

        Dim Dummy As Integer
        Dim Index As Integer

        With mvarLossMultipliers
            ' The multiplier goes in first and its returned position is passed with LossActual
            ' into group 2, so both values share the same Diam row.
            Index = .AddXYData(Diam, Multiplier, 1, -2, False)
            Dummy = .AddXYData(Diam, LossActual, 2, Index, False)
        End With

    End Sub

    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single

        If EXE_Mode Then On Error Resume Next

        Dim LocalDiam As Single, Multi As Single

        ' LocalDiamFt is in feet, and the factor converts it to the table's X units. Example: with
        ' a factor of 12 and LocalDiamFt = 0.5, the lookup runs at 6.
        LocalDiam = lossMultDiamUnitFactor * LocalDiamFt

        Multi = mvarLossMultipliers.GetInterpolatedValue(LocalDiam, 1, True, False, 0)
        ' A value below the threshold from GetSpecialOutputFlags(0, True) is replaced by
        ' GetSpecialOutputFlags(3, False). Any other negative value becomes 0, and the rest pass
        ' through unchanged.
        If Multi < GetSpecialOutputFlags(0, True) Then
            GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        ElseIf Multi < 0 Then
            GetLossMultiplierFromDiameter = 0
        Else
            GetLossMultiplierFromDiameter = Multi
        End If

    End Function

    Public Sub SetLossMultDiamUnitFactor()

        With mvarLossMultipliers
            ' If the table's X units are not recognised, a factor of 1 is used and diameters are
            ' looked up in feet as they are.
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With

    End Sub

    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)

        Dim ElementID As Integer
        Dim CdA As Single, BaseAreaRatio As Single

        ' Both signs of ParentJctIndex name the same junction; 0 means there is none, and nothing
        ' is updated.
        ElementID = System.Math.Abs(ParentJctIndex)

        If ElementID = 0 Then Exit Sub

        If mvarBaseAreaSqFt > 0 Then
            With JctObj(ElementID)
                BaseAreaRatio = .BaseAreaRatio()
                ' Gives the diameter of a circle whose area is the base area divided by the
                ' junction's ratio. Example: area 3.1415927 sq ft with ratio 1 gives sqrt(4) = 2
                ' ft.
                CdA = System.Math.Sqrt(4 * mvarBaseAreaSqFt / BaseAreaRatio / 3.1415927)
            End With
            mvarLossMultiplierValue = GetLossMultiplierFromDiameter(CdA)
            ' A lookup that yields zero or less, including the clamped negatives, falls back to a
            ' multiplier of 1.
            If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
            JctObj(ElementID).CdASolverSet(0)
        End If

    End Sub

    Private Sub CalcBaseArea()

        ' Skipped while LoadFlag is set, so loading the value, units and type in any order does
        ' not recompute the area from half-loaded state.
        If LoadFlag Then Exit Sub

        Dim PipeID As Integer, PipeIndex As Integer
        Dim Area As Single, AreaCur As Single
        Dim JunctionID As Integer

        ' AreaCur stays at -1 when the units are unknown or no pipe is found. BaseAreaSqFt then
        ' receives -1, which UpdateLossFactor's positive-area test skips.
        AreaCur = -1
        Area = BaseAreaSqFt
        JunctionID = System.Math.Abs(ParentJctIndex)
        If JunctionID = 0 Then Exit Sub

        Select Case mvarBaseAreaType
            Case BaseAreaTypeEnum.baseareaUserArea
                If UnitsExist(mvarBaseAreaUnits) Then AreaCur = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
            Case BaseAreaTypeEnum.baseareaUserDiameter
                ' Converts the diameter to feet and then takes pi/4 times its square. Example: 2
                ' ft gives 3.1415927 sq ft.
                If UnitsExist(mvarBaseAreaUnits) Then AreaCur = (3.1415927 / 4) * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
            Case BaseAreaTypeEnum.baseareaUpstream, BaseAreaTypeEnum.baseareaUpstreamReduced
                ' Upstream uses the junction's first pipe. The absolute value is taken because
                ' PipeNumber can be negative.
                PipeID = System.Math.Abs(JctObj(JunctionID).PipeNumber(1))
                PipeIndex = PipeIndexFromTag(PipeID)
                ' With Option Strict Off, any nonzero PipeIndex counts as True, and 0 means no
                ' pipe matched the tag.
                If PipeIndex Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstream Then
                        AreaCur = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstreamReduced Then
                        AreaCur = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                ' For pipe-derived areas the user value and units are cleared, since the area now
                ' comes from the pipe.
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
            Case BaseAreaTypeEnum.baseareaDownstream, BaseAreaTypeEnum.baseareaDownstreamReduced
                ' Downstream uses the second pipe when the junction has more than one pipe, and
                ' otherwise the first.
                If JctObj(JunctionID).NumberOfPipes > 1 Then
                    PipeID = System.Math.Abs(JctObj(JunctionID).PipeNumber(2))
                Else
                    PipeID = System.Math.Abs(JctObj(JunctionID).PipeNumber(1))
                End If
                PipeIndex = PipeIndexFromTag(PipeID)
                If PipeIndex Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstream Then
                        AreaCur = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstreamReduced Then
                        AreaCur = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
        End Select

        ' BaseAreaSqFt is written only when the value changes.
        If AreaCur <> Area Then BaseAreaSqFt = AreaCur

    End Sub

    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        If EXE_Mode Then On Error Resume Next

        Dim CurrentLineNum As Integer, i As Integer, DefinedLines As Integer

        ' Passing -2 empties the list and sizes both arrays to indexes 0 to 15; entries start at
        ' index 1.
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(15)
            ReDim mvarPropDefStatus(15)
            Exit Sub
        End If

        ' Any other negative value asks for a count: PrevLineNumber comes back holding the number
        ' of matching entries, with an empty string. Non-negative values step to the next match
        ' after that index.
        If PrevLineNumber < 0 Then
            CurrentLineNum = 1
        Else
            CurrentLineNum = PrevLineNumber + 1
        End If

        If CurrentLineNum <= mvarNumPropDefs Then

            DefinedLines = 0

            For i = CurrentLineNum To mvarNumPropDefs
                ' ReturnStatus 2 matches every entry; otherwise only entries with that exact
                ' status match. Example: statuses 1,0,1 with ReturnStatus 1 count 2, then step to
                ' index 1, then to 3, then return 0.
                If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
                    If PrevLineNumber < 0 Then
                        DefinedLines = DefinedLines + 1
                        ' In count mode the jump skips the end-of-list check below, so only the
                        ' count set after the loop is returned.
                        GoTo NextPropDefLine_1
                    End If
                    If DefinitionOnly Then
                        DefinedString = mvarPropDefString(i)
                    Else
                        ' Status 0 is reported as Undefined and any other status as Defined.
                        If mvarPropDefStatus(i) = 0 Then
                            DefinedString = mvarPropDefString(i) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(i) & " = Defined"
                        End If
                    End If
                    PrevLineNumber = i
                    Exit For
                End If
                ' Reaching the last entry with no match ends the walk: PrevLineNumber becomes 0
                ' and the string empty.
                If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
NextPropDefLine_1:
            Next i
            If PrevLineNumber < 0 Then
                PrevLineNumber = DefinedLines
                DefinedString = ""
            End If
        Else
            ' Starting past the end, including from an empty list, also returns 0 and an empty
            ' string.
            PrevLineNumber = 0
            DefinedString = ""
        End If

    End Sub

    ' *********************  Public Subroutines  *******************

    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        ' ClearTempOnly only discards the snapshot. Otherwise the current parameters are cleared
        ' and each stored element is applied again, so MakeTempJctTypeMDSettings must have filled
        ' mvarMDStore first.
        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            ClearAllJctTypeMDParams()
            With mvarMDStore
                For i = 1 To .NumElements
                    SetJctTypeMDParam(.Element(i), True)
                Next i
            End With
        End If

    End Sub

    Public Sub MakeTempJctTypeMDSettings()

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        mvarMDStore = Nothing
        ' A new DynamicArray replaces any earlier snapshot, and parameters 1 to
        ' mvarNumMDParameters are copied into it in order.
        mvarMDStore = New DynamicArray
        For i = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(i), -1)
        Next i

    End Sub

    Public Sub TransferMDSettings()

        If EXE_Mode Then On Error Resume Next

        Dim i As Integer

        With AllJctTypeObj.JHeatExch
            mvarNumMDParameters = .NumMDParams
            ' ReDim to the count gives indexes 0 to the count, so the one-based copy below fits
            ' and slot 0 stays unused.
            ReDim mvarMDParameters(mvarNumMDParameters)
            For i = 1 To mvarNumMDParameters
                mvarMDParameters(i) = .MDParam(i)
            Next i
        End With

    End Sub

End Class
