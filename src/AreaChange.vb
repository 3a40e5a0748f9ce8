Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Collections.Generic
Imports System.ComponentModel

Friend Class AreaChange
	Public ACType As Integer , Transition As Integer
    Public Angle As Single
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    Private mvarBaseAreaType As Integer
	Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String
    Private mvarUserLossValue As String
	Private mvarOptimizeFlag As Integer
    Public JctCostDBDesc As String
    'Model data parameters
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    'Non-class values
    Private mvarBaseAreaSqFt As Single
    Private mvarSolverLossValue As Single
    ' ***  change for fix of TFS 542
    Public RestrictedAreaSqFt As Single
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
    Private mvarTransientSpecialCondition As Integer
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String , JctTypeVerNum As Integer
    Public ParentJctIndex As Integer
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer
    Private mvarDataOrigin(10) As String
    Private mvarDataOriginDisplay(10) As String
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Public SteadyCV As Single
    Private LoadFlag As Boolean
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

    End Sub
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

        Dim mdParamId As Integer, j As Integer
        Dim MaxMagnitude As Double


    End Sub

    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)
        'Added only for compiling purposes

    End Sub

    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
        'Set the loat flag to the variable in the object

        LoadFlag = LoadFlagValue <> 0

    End Sub

    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0#)
        'Added only for compiling purposes

    End Sub
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        'XTS
        'This code is a modified version of the code used to set in the A167 MultiD datagrid and in JctTypeMDChange in the Global Edit menu.

        On Error Resume Next
        Dim CurrentValueSingle As Single, CurrentValueInt As Integer
        Dim ObjError As ChangeObjErrorEnum = ChangeObjErrorEnum.chngerrNone

        'Select what parameter to change
        Select Case PrameterID

            Case ChangeParamsEnum.prmPipeOptLevel
                'Checked against MultiD datagrids

                'Check to see if the jcttype has Optimize flag value.
                If Me.OptimizeFlag <> -1 Then
                    'Get current value and use that as a default during error checking.
                    CurrentValueInt = Me.OptimizeFlag
                    CommonNumbers.ChangeIntegerValue(ChangeCode, NewIntParam, CurrentValueInt, ObjError)
                    'If valid, set value.
                    If ObjError = ChangeObjErrorEnum.chngerrNone Then
                        'Based on definition of OptimizeFlag, only 0, 2 or 3 is valid
                        Select Case CurrentValueInt
                            ' Only 0, 2 or 3 are accepted. Any other value leaves the flag
                            ' unchanged and reports the value as invalid.
                            Case 0, 2, 3
                                Me.OptimizeFlag = CurrentValueInt
                            Case Else
                                ObjError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select

                    End If
                Else
                    'If it has no optimize flag error.
                    ObjError = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
                Return ObjError

            Case ChangeParamsEnum.prmJctAChangeLossValue
                'Determine if the jcttype is Area change with user specified parameter.
                If Me.ACType = 2 Then
                    'If SetInfo is not empty set the previous value object before modifying them
                    If Not SetInfo Is Nothing Then
                        'Set the info with the old value for undo.
                        SetInfo.ParamPreviousValue = Me.LossValueUser
                    End If
                    'Get current value and use that as a default during error checking.
                    CurrentValueSingle = Me.LossValueUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurrentValueSingle, ObjError)
                    'If valid, set value
                    If ObjError = ChangeObjErrorEnum.chngerrNone Then
                        ' If value invalid, error.
                        If CurrentValueSingle >= 0 Then
                            Me.LossValueUser = CurrentValueSingle
                        Else
                            ObjError = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    'Set the info with the error string if not empty
                    If Not SetInfo Is Nothing Then
                        SetInfo.ObjectInfo.ObjError = "J" & CStr(JctObj(Me.ParentJctIndex).Number) & " cannot accept the given input. Area Change Type must be User Specified."
                    End If
                    'If Area Change Type is not user specified then there is a parameter conflict.
                    ObjError = ChangeObjErrorEnum.chngerrParamConflict
                End If
                Return ObjError

            Case ChangeParamsEnum.prmJctAChangeCdA
                'Code for Restricted Area
                'If unit passed is empty string set to default unit
                'the vbNullString is 0 when used and passed to APIs and not a null string anymore.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    'If no unit given, assume Feet Squared
                    If UnitsExist(Me.RestrictedAreaUnits) = False Then
                        Me.RestrictedAreaUnits = SolverUnits(1)
                    End If
                Else
                    Me.RestrictedAreaUnits = NewUnitsParam
                End If
                'Check set of param values. Check against SetMultiDParam method.
                'If SetInfo is not empty set the previous value object before setting them
                If Not SetInfo Is Nothing Then
                    'Set the info with the old value for undo.
                    SetInfo.ParamPreviousValue = Me.RestrictedArea
                End If
                'Get current value and use that as a default during error checking.
                CurrentValueSingle = Me.RestrictedArea
                CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurrentValueSingle, ObjError)
                'If valid set value
                If ObjError = ChangeObjErrorEnum.chngerrNone Then
                    'If value is out of bounds set greater than zero for CdA.
                    'Upper bounds none for this parameter

                    If CurrentValueSingle > 0 Then
                        Me.RestrictedArea = CurrentValueSingle
                    Else
                        ObjError = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
                Return ObjError

            Case Else
                ObjError = ChangeObjErrorEnum.chngerrInvalidParamID
                Return ObjError
        End Select

    End Function

    Public Sub TransientUpdate()

    End Sub

    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0#) As Single
        'XTS
        ' added to compile
        ReturnUnits = ""
        Return 0
    End Function
    Public Function GetTransientTextData() As String
        'XTS
        'Used to retrieve the labels for the transient data when participating in TM.

    End Function

    Public ReadOnly Property CdAMultiplier() As Single
        'XTS
        'Return the CdA multiplier, used to convert CdA into equivalent flow area
        'This is the "1.0" term under the radical used to calculate junction flow from CdA
        Get

            ' The multiplier is fixed at 1 for this junction type.
            CdAMultiplier = 1

        End Get
    End Property
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            ' RestrictedAreaSqFt is refreshed only while the units are known. With unknown units
            ' it keeps its previous value. Both this setter and the units setter recompute it, so
            ' either order of assignment ends consistent once both are set.
            If UnitsExist(mvarRestrictedAreaUnits) Then _
            RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)

        End Set
    End Property
    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            If UnitsExist(mvarRestrictedAreaUnits) Then _
            RestrictedAreaSqFt = mvarRestrictedArea * Convert_To_Feet_Squared(mvarRestrictedAreaUnits)

        End Set
    End Property
    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' The loss factor is recomputed only on a real change. Callers that need a recompute
            ' regardless must call UpdateLossFactor themselves, as CopyJctTypeDataFromGrid does.
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                Me.UpdateLossFactor()
            End If
        End Set
    End Property
    Public Property BaseAreaType() As BaseAreaTypeEnum
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As BaseAreaTypeEnum)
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
    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    ' The user loss value is held as a string, so it is converted back here.
                    ' Values of diaChangeType other than the four listed leave the result at 0.
                    LossValue = CSng(mvarUserLossValue)
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property
    Public Property LossValueUser() As Single
        Get
            LossValueUser = CSng(mvarUserLossValue)
        End Get
        Set(ByVal Value As Single)
            ' The user loss value is stored as text, and the solver value is reset to the same
            ' number. The two stay equal until UpdateLossFactor runs for a solver area type.
            mvarUserLossValue = ToSTR(Value)
            mvarSolverLossValue = CSng(mvarUserLossValue)
        End Set
    End Property
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            'Purpose: Returns the specified model data parameter
            'Inputs: Index - Integer index of the parameter desired

            On Error Resume Next
            ' Valid indexes run from 1 to NumMDParams. Any other index returns 0.
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property
    Public Property TransientSpecialCondition() As Integer
        'XTS
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored to the parent junction once one is attached.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property
    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            On Error Resume Next
            mvarOptimizeFlag = Value

        End Set
    End Property
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        'Purpose: Discard data which cannot be assigned through the datagrid.
        On Error Resume Next
        RemoveNonCustomData = InString
        'Note that the area change type and geometry are set through the LossValueUser parameter
        RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 3, sepTypeEnum.SepTypeComma)
        ' Field 3 is always cleared. Field 5 is cleared only for ACType below 2, the types whose
        ' loss factor UpdateLossFactor computes.
        If ACType < 2 Then
            RemoveNonCustomData = NullFieldInString(RemoveNonCustomData, 5, sepTypeEnum.SepTypeComma)
        End If
    End Function
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)
        'Update the associated value, mvarSolverLossValue and mvarUserLossValue, based on the current Area values
        Dim JctIndex As Integer
        Dim AreaRatio As Single, K As Single, AreaRatioBasis As Single, LastTransition As Integer
        Dim Pipe1Index As Integer, Pipe2Index As Integer
        Dim UpPipeArea As Single, DownPipeArea As Single
        Dim diaSolverReducedOrSolver As diaChangeEnum

        ' ParentJctIndex may be stored negative, so its absolute value is used. Zero means the
        ' object is not yet attached to a junction.
        JctIndex = System.Math.Abs(ParentJctIndex)
        If JctIndex = 0 Then Exit Sub   'If data not integrated yet
        'Calculate loss factors for the unspecified area change type.
        If ACType <= 1 Then
            ' The reduced base area types switch the pipe area lookup to the matching reduced
            ' variant, so that the pipe areas and the base area share one basis.
            Select Case BaseAreaType
                Case BaseAreaTypeEnum.baseareaUpstreamReduced, BaseAreaTypeEnum.baseareaDownstreamReduced
                    Select Case diaChangeType
                        Case diaChangeEnum.diaInput
                            diaSolverReducedOrSolver = diaChangeEnum.diaInputReduced
                        Case diaChangeEnum.diaSolver
                            diaSolverReducedOrSolver = diaChangeEnum.diaSolverReduced
                        Case Else
                            diaSolverReducedOrSolver = diaChangeType
                    End Select
                Case Else
                    diaSolverReducedOrSolver = diaChangeType
            End Select

            AreaRatioBasis = JctObj(JctIndex).BaseAreaRatio
            Pipe1Index = PipeIndexFromTag(System.Math.Abs(JctObj(JctIndex).PipeNumber(1)))
            Pipe2Index = PipeIndexFromTag(System.Math.Abs(JctObj(JctIndex).PipeNumber(2)))
            If Pipe1Index > 0 Then UpPipeArea = PipeObj(Pipe1Index).Area(diaSolverReducedOrSolver)
            If Pipe2Index > 0 Then DownPipeArea = PipeObj(Pipe2Index).Area(diaSolverReducedOrSolver)
            If UpPipeArea = 0 And DownPipeArea = 0 Then
                K = 0
                Exit Sub
            End If
            ' AreaRatio is always the smaller pipe area over the larger one, so it never exceeds
            ' 1. For example, 0.2 and 0.5 sq ft give 0.4 whichever pipe is upstream. With no
            ' downstream area the ratio is taken as 1.
            If DownPipeArea > 0 Then
                If UpPipeArea < DownPipeArea Then
                    AreaRatio = UpPipeArea / DownPipeArea
                Else
                    AreaRatio = DownPipeArea / UpPipeArea
                End If
            Else
                AreaRatio = 1
            End If
            LastTransition = Transition
            ' Equal pipe areas count as an expansion, because only a strictly larger upstream area
            ' selects contraction.
            If UpPipeArea > DownPipeArea Then
                Transition = iTransitionOption.transContraction
            Else
                Transition = iTransitionOption.transExpansion
            End If
            ' When the recomputed geometry flips between contraction and expansion, the workspace
            ' is marked as changed, since Transition is stored in the file and shown in the grids.
            If LastTransition <> Transition Then WorkspaceChangeFlag = True
            'Look up loss factors for specific loss cases (currently only conical transitions)
            If mvarBaseAreaSqFt > 0 Then
                Select Case ACType
                    Case iChangeType.jctablchgConicalChange
                        Select Case Transition
                            Case iTransitionOption.transContraction
                                K = K_Contraction_Conical(AreaRatio, Angle)

                            Case iTransitionOption.transExpansion
                                K = K_Expansion_Conical(AreaRatio, Angle)

                        End Select
                    Case iChangeType.jctablchgAbruptChange
                        Select Case Transition
                            Case iTransitionOption.transContraction
                                K = K_Contraction_Abrupt(AreaRatio)

                            Case iTransitionOption.transExpansion
                                K = K_Expansion_Abrupt(AreaRatio)

                        End Select
                End Select
                ' K is scaled by the square of the parent junction's base area ratio. For example,
                ' K = 0.5 and BaseAreaRatio = 0.8 give 0.5 * 0.64 = 0.32.
                K = K * AreaRatioBasis ^ 2
            Else
                K = 0
            End If

            ' Input results go to the user loss string and solver results go to the solver single.
            ' The reduced variants land in the same slots as their plain counterparts.
            Select Case diaSolverReducedOrSolver
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    mvarUserLossValue = ToSTR(K)

                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    mvarSolverLossValue = K
            End Select
        End If
        ' The parent junction always receives the restricted area in sq ft, whatever ACType is. It
        ' is passed as text through CDouble rather than as a direct Single-to-Double conversion.
        With JctObj(JctIndex)
            .CdASolverSet(CommonNumbers.CDouble(CStr(Me.RestrictedAreaSqFt), False, False))
        End With

    End Sub
    Private Sub CalcBaseArea()

        ' Loaders set LoadFlag while they assign several area fields, so that the base area is not
        ' recomputed from half-set data. They then clear the flag, call CalcBaseArea once, and
        ' restore the flag.
        If LoadFlag Then Exit Sub
        Dim JIndex As Integer, Pipe1Index As Integer, Pipe2Index As Integer, PipeTag As Integer
        Dim OldBaseArea As Single, NewBaseArea As Single
        OldBaseArea = BaseAreaSqFt

        ' -1 is kept when no area can be derived (unknown units or no pipe found). Because it
        ' differs from the old value, it is stored in BaseAreaSqFt and UpdateLossFactor then
        ' yields K = 0.
        NewBaseArea = -1

        JIndex = System.Math.Abs(Me.ParentJctIndex)
        If JIndex = 0 Then Exit Sub 'If data not integrated yet

        Select Case mvarBaseAreaType
            Case BaseAreaTypeEnum.baseareaUserArea
                'Area, sq. ft.
                If UnitsExist(mvarBaseAreaUnits) Then _
                    NewBaseArea = mvarBaseAreaValue * Convert_To_Feet_Squared(mvarBaseAreaUnits)
            Case BaseAreaTypeEnum.baseareaUserDiameter
                'Area, diameter
                If UnitsExist(mvarBaseAreaUnits) Then _
                    NewBaseArea = 3.1415927 / 4 * (mvarBaseAreaValue * Convert_To_Feet(mvarBaseAreaUnits)) ^ 2
            Case BaseAreaTypeEnum.baseareaUpstream, BaseAreaTypeEnum.baseareaUpstreamReduced
                PipeTag = System.Math.Abs(JctObj(JIndex).PipeNumber(1))
                Pipe1Index = PipeIndexFromTag(PipeTag)
                If Pipe1Index Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstream Then
                        NewBaseArea = PipeObj(Pipe1Index).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstreamReduced Then
                        NewBaseArea = PipeObj(Pipe1Index).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                ' For pipe-based types the typed value and units are cleared, so files and grids
                ' hold 0 and "None" for them.
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
            Case BaseAreaTypeEnum.baseareaDownstream, BaseAreaTypeEnum.baseareaDownstreamReduced
                ' When only one pipe is connected, the downstream base falls back to pipe 1.
                If JctObj(JIndex).NumberOfPipes > 1 Then
                    PipeTag = System.Math.Abs(JctObj(JIndex).PipeNumber(2))   'Find the downstream (2) pipe
                Else
                    PipeTag = System.Math.Abs(JctObj(JIndex).PipeNumber(1))   'Only one pipe connected
                End If
                Pipe2Index = PipeIndexFromTag(PipeTag)
                If Pipe2Index Then
                    If mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstream Then
                        NewBaseArea = PipeObj(Pipe2Index).Area(diaChangeEnum.diaSolver)
                    ElseIf mvarBaseAreaType = BaseAreaTypeEnum.baseareaDownstreamReduced Then
                        NewBaseArea = PipeObj(Pipe2Index).Area(diaChangeEnum.diaSolverReduced)
                    End If
                End If
                mvarBaseAreaValue = 0
                mvarBaseAreaUnits = "None"
        End Select
        'Reset the A max value based on this base size change
        If NewBaseArea <> OldBaseArea Then
            BaseAreaSqFt = NewBaseArea
        End If
    End Sub
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        'Purpose: Returns the next property definition string (including a blank line to separate null sections)
        'Inputs: PrevLineNumber - Integer index of the previously reported defined string
        '        ReturnStatus - Integer status response for conditional test: 0 = not defined, 1 = defined, 2 is unconditional
        '        DefinitionOnly - Boolean status which returns only the definition string if true
        'Outputs: PrevLineNumber - Integer index of the next reported defined string, 0 if end of listing
        '         ReturnStatus - Integer status response for conditional test: 0 = not defined, 1 = defined, 2 is unconditional
        '         DefinitionOnly - Boolean status which returns only the definition string if true
        Dim ListIndex As Integer, LineCount As Integer, I As Integer

        On Error Resume Next
        ' Calling protocol: -2 clears the list. Any other negative value returns in PrevLineNumber
        ' the count of entries matching ReturnStatus. 0 or a previously returned index returns the
        ' next matching string and its index. 0 comes back at the end.
        If PrevLineNumber = -2 Then         'Reset the data
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
            Exit Sub
        End If

        If PrevLineNumber < 0 Then          'New ReturnStatus being tested, restart at the first position
            ListIndex = 1
        Else
            ListIndex = PrevLineNumber + 1
        End If

        'Quit if ListIndex greater than number of items
        If ListIndex > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If
        'Loop through the predefined list
        LineCount = 0
        For I = ListIndex To mvarNumPropDefs
            ' A ReturnStatus of 2 matches every entry whatever its status.
            If mvarPropDefStatus(I) = ReturnStatus Or ReturnStatus = 2 Then
                If PrevLineNumber < 0 Then      'Return the index count
                    LineCount = LineCount + 1
                Else                                'Return the index string
                    If DefinitionOnly Then
                        DefinedString = mvarPropDefString(I)
                    Else
                        If mvarPropDefStatus(I) = 0 Then
                            DefinedString = mvarPropDefString(I) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(I) & " = Defined"
                        End If
                    End If
                    PrevLineNumber = I
                    Exit For
                End If
            Else
                ' When the last entry does not match, end of list is signalled with 0.
                If I = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            End If
        Next I
        ' In counting mode, the count is returned through PrevLineNumber.
        If PrevLineNumber < 0 Then
            PrevLineNumber = LineCount
            DefinedString = ""
        End If

    End Sub
    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)
        'Calls from modMultiD. Methods renamed.
        'Inputs: SlotNumber - integer specifying which data type to set
        '        ScenarioName - name of the scenario specifiying the data

        'Create setters for list of items
        ' Be sure to add new items below
        On Error Resume Next
        Exit Sub
        Select Case SlotNumber
            Case 1, 2
                mvarDataOrigin(2) = ScenarioName
            Case 3
                mvarDataOrigin(3) = ScenarioName
            Case 4
                mvarDataOrigin(4) = ScenarioName
            Case 5, 6
                mvarDataOrigin(6) = ScenarioName
            Case 7, 8, 9
                mvarDataOrigin(7) = ScenarioName
            Case 10
                mvarDataOrigin(8) = ScenarioName
            Case 11
                mvarDataOrigin(9) = ScenarioName
        End Select

    End Sub
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)
        'Purpose:  Initialize the defintive ModelData Parameter array
        'Inputs:   CommonArray - The array of common parameters
        '          NumBefore - Number of common parameters to include before class specific parameters
        '          NumAfter - Number of common parameters to include after class specific parameters

        Dim NumSpecific As Integer, I As Integer
        'These are the four class-specific parameters which precede or follow the Common Params
        'If a change is made to numspecific, CalcMDParams must also be updated.
        On Error Resume Next
        ' NumSpecific must equal the number of class-specific assignments below, 4.
        NumSpecific = 4
        mvarNumMDParameters = NumBefore + NumSpecific + NumAfter
        ' The parameter array is 1-based, and slot 0 is unused.
        ReDim mvarMDParameters(mvarNumMDParameters)
        For I = 1 To NumBefore
            ' CommonArray supplies NumBefore entries first and NumAfter entries after them. The
            ' class-specific IDs are inserted between the two groups.
            mvarMDParameters(I) = CommonArray(I)
        Next I
        'Transfer jcttype specific parameters.
        mvarMDParameters(NumBefore + 1) = jctachnglistItems.jctachnglistType
        mvarMDParameters(NumBefore + 2) = jctachnglistItems.jctachnglistGeometry
        mvarMDParameters(NumBefore + 3) = jctachnglistItems.jctachnglistAngle
        mvarMDParameters(NumBefore + 4) = jctachnglistItems.jctachnglistLossValue
        For I = 1 To NumAfter
            mvarMDParameters(NumBefore + NumSpecific + I) = CommonArray(NumBefore + I)
        Next I

    End Sub
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        'Purpose: Adds the column headers in the dynamic grid
        'Inputs: LocalGrid - the MSFlexGrid to add headers to
        '        GridCol - the specific column to add the header
        '        ParamNum - Integer index of the model data parameter

        With LocalGrid
            On Error Resume Next
            Select Case ParamNum
                Case jctachnglistItems.jctachnglistType
                    ' GridCol is advanced by each header, and the caller gets it back by
                    ' reference. Base Area and CdA each take two columns, value then units.
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistGeometry
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Geometry"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistAngle
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Angle"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistLossValue
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Factor"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistBaseArea
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    'Use two columns
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Base Area" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistCdA
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    'Use two columns
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "CdA" & vbCrLf & "Units"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistOptFlag
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case jctachnglistItems.jctachnglistCostDBDesc
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    CommonControls.SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With

    End Sub

    Public Sub TransferMDSettings()
        'Transfer the values from a prior area change object to the current one.

        On Error Resume Next
        Dim I As Integer
        Dim ThisObj As AreaChange
        ' Settings are copied from the shared AreaChange held in AllJctTypeObj, not from a
        ' junction.
        ThisObj = AllJctTypeObj.JAreaChange
        mvarNumMDParameters = ThisObj.NumMDParams
        ReDim mvarMDParameters(mvarNumMDParameters)
        For I = 1 To mvarNumMDParameters
            mvarMDParameters(I) = ThisObj.MDParam(I)
        Next I
        ThisObj = Nothing
    End Sub

    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        'Purpose: Fills a list of values into a pipe data grid
        'Inputs: ByRef ClipSB As System.Text.StringBuilder - Stringbuilder to add fixed headers and values to
        '        ParamNum - Integer index of the model data parameter
        On Error Resume Next
        Select Case ParamNum
            Case jctachnglistItems.jctachnglistType
                If ACType = iChangeType.jctablchgConicalChange Then
                    ClipSB.Append(vbTab & "Conical")
                ElseIf ACType = iChangeType.jctablchgAbruptChange Then
                    ClipSB.Append(vbTab & "Abrupt")
                Else
                    ClipSB.Append(vbTab & "Custom")
                End If
            Case jctachnglistItems.jctachnglistGeometry
                If Transition = iTransitionOption.transContraction Then
                    ClipSB.Append(vbTab & "Contraction")
                ElseIf Transition = iTransitionOption.transExpansion Then
                    ClipSB.Append(vbTab & "Expansion")
                Else
                    ClipSB.Append(vbTab & "Unspecified")
                End If
            Case jctachnglistItems.jctachnglistAngle
                ' A negative angle leaves the cell empty, in the same way GetMDParameterValue
                ' shows N/A.
                If Angle >= 0 Then
                    ClipSB.Append(vbTab & Format(Angle, "##0.###"))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case jctachnglistItems.jctachnglistLossValue
                If LossValueUser >= 0 Then
                    'This change is needed otherwise the E format will not be copied correctly.
                    ClipSB.Append(vbTab & ToSTR(LossValueUser))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case jctachnglistItems.jctachnglistBaseArea
                Select Case mvarBaseAreaType
                    Case BaseAreaTypeEnum.baseareaUserArea
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & _
                            GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim())
                    Case BaseAreaTypeEnum.baseareaUserDiameter
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & _
                            GetCustomDisplayUnit(10, mvarBaseAreaUnits).Trim())
                    Case BaseAreaTypeEnum.baseareaUpstream
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case BaseAreaTypeEnum.baseareaDownstream
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case BaseAreaTypeEnum.baseareaUpstreamReduced
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case BaseAreaTypeEnum.baseareaDownstreamReduced
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                End Select
            Case jctachnglistItems.jctachnglistCdA
                ' Without known units the CdA value is left blank, and both of its columns are
                ' still written so the tab count stays aligned.
                If UnitsExist(RestrictedAreaUnits) = True Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim())
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case jctachnglistItems.jctachnglistOptFlag
                ' Only the three auto-size options have labels, and any other flag value is shown
                ' as None.
                If mvarOptimizeFlag = AutoSizeOptionEnum.autosizeType Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = AutoSizeOptionEnum.autosizeCostIncluded Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = AutoSizeOptionEnum.autosizeCostOnly Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            Case jctachnglistItems.jctachnglistCostDBDesc

                End Select

    End Sub
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As String
        'XTS
        'Return the value of the parameters to display

        Select Case ModelDataID
            Case jctachnglistItems.jctachnglistType
                If ACType = iChangeType.jctablchgConicalChange Then
                    GetMDParameterValue = "Conical"
                ElseIf ACType = iChangeType.jctablchgAbruptChange Then
                    GetMDParameterValue = "Abrupt"
                Else
                    GetMDParameterValue = "Custom"
                End If
            Case jctachnglistItems.jctachnglistGeometry
                If Transition = iTransitionOption.transContraction Then
                    GetMDParameterValue = "Contraction"
                ElseIf Transition = iTransitionOption.transExpansion Then
                    GetMDParameterValue = "Expansion"
                Else
                    GetMDParameterValue = "Unspecified"
                End If
            Case jctachnglistItems.jctachnglistAngle
                If Angle >= 0 Then
                    GetMDParameterValue = Format(Angle, "##0.###")
                Else
                    GetMDParameterValue = "N/A"
                End If
            Case jctachnglistItems.jctachnglistLossValue
                If LossValueUser >= 0 Then
                    GetMDParameterValue = ToSTR(LossValueUser)
                Else
                    GetMDParameterValue = "N/A"
                End If

            Case jctachnglistItems.jctachnglistBaseArea
                Select Case mvarBaseAreaType
                    Case BaseAreaTypeEnum.baseareaUserArea
                        GetMDParameterValue = ToSTR(mvarBaseAreaValue) & " " & _
                            GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim()
                    Case BaseAreaTypeEnum.baseareaUserDiameter
                        GetMDParameterValue = ToSTR(mvarBaseAreaValue) & " " & _
                            GetCustomDisplayUnit(10, mvarBaseAreaUnits).Trim()
                    Case BaseAreaTypeEnum.baseareaUpstream
                        GetMDParameterValue = "Upstream Pipe"
                    Case BaseAreaTypeEnum.baseareaDownstream
                        GetMDParameterValue = "Downstream Pipe"
                    Case BaseAreaTypeEnum.baseareaUpstreamReduced
                        GetMDParameterValue = "Upstream Pipe Reduced"
                    Case BaseAreaTypeEnum.baseareaDownstreamReduced
                        GetMDParameterValue = "Downstream Pipe Reduced"
                    Case Else
                End Select

            Case jctachnglistItems.jctachnglistCdA
                If UnitsExist(RestrictedAreaUnits) = True Then
                    GetMDParameterValue = ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim()
                Else
                    GetMDParameterValue = "N/A"
                End If

            Case jctachnglistItems.jctachnglistOptFlag
                If mvarOptimizeFlag = AutoSizeOptionEnum.autosizeType Then
                    GetMDParameterValue = "Sized"
                ElseIf mvarOptimizeFlag = AutoSizeOptionEnum.autosizeCostIncluded Then
                    GetMDParameterValue = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = AutoSizeOptionEnum.autosizeCostOnly Then
                    GetMDParameterValue = "Cost Report Only"
                Else
                    GetMDParameterValue = "None"
                End If
            Case jctachnglistItems.jctachnglistCostDBDesc

        End Select
    End Function
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        'Purpose: Set up the dictionary for the Area change options
        'Inputs: LocalDictionary - the jct type dictionary
        On Error Resume Next
        With LocalDictionary
            .Add(jctachnglistItems.jctachnglistType, "Area Change Type")
            .Add(jctachnglistItems.jctachnglistGeometry, "Geometry")
            .Add(jctachnglistItems.jctachnglistAngle, "Angle")
            .Add(jctachnglistItems.jctachnglistLossValue, "Loss Factor")
            .Add(jctachnglistItems.jctachnglistBaseArea, "Base Area")
            .Add(jctachnglistItems.jctachnglistCdA, "CdA")
        End With

    End Sub
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        'Purpose: Does the pipe have a specific option selected?
        'Inputs: iMDParam - the parameter to find
        'Returns: True if selected, false if not
        Return (MDParamIndex(iMDParam) > 0)

    End Function
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        'Purpose: select the appropriate parameters in a listbox;
        'Inputs: LocalList - the listbox of options
        With LocalList
            For I As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(I, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(I).Value))
            Next I
        End With

    End Sub
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        On Error Resume Next
        ' ClearTempOnly only drops the saved copy. Otherwise the parameters are cleared and
        ' rebuilt from the copy made by MakeTempJctTypeMDSettings.
        If ClearTempOnly Then
            mvarMDStore = Nothing
            Exit Sub
        End If
        Dim I As Integer
        'Clear out the model data parameters
        ClearAllJctTypeMDParams()
        'Transfer the old settings back to the model data parameters
        With mvarMDStore
            For I = 1 To .NumElements
                SetJctTypeMDParam(mvarMDStore(I), True)
            Next I
        End With

    End Sub
    Public Sub MakeTempJctTypeMDSettings()
        'Purpose:  Make a temporary list of model data parameters
        Dim I As Integer
        On Error Resume Next

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray
        ' This snapshot is what ResetJctTypeMDToTempSettings restores.
        For I = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(I), -1)
        Next I


    End Sub
    Public Function GetCustomHeader() As String
        'Purpose:  Identify start of custom JctType data
        '          This function should be modified for junctypes
        '          whose customer data has been changed.
        GetCustomHeader = "[Area Change List]"
    End Function

    ''' <summary>
    ''' The search is linear over the 1-based array and returns the first match. 0 means the
    ''' parameter is not selected.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        'Purpose: Find the index of a given Param
        'Inputs: Param - Integer index of the parameter
        'Returns index of Param if present, zero if not.
        Dim I As Integer

        On Error Resume Next
        MDParamIndex = 0
        For I = 1 To mvarNumMDParameters
            If mvarMDParameters(I) = Param Then
                MDParamIndex = I
                Exit For
            End If
        Next I

    End Function

    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        'Purpose: Extracts Jct Type Data from a line of text data obtained from a data file
        'Inputs: DataString - Text string containing the delimited jct data
        '        IPos - Current field to read from (index of 1st value is 1)
        '        CustomJctDataOnly - Subroutine should return only the data at are unique to a specific JctType
        '        ErrFlag - Error flag. Should be 0 to start off and subroutine will be incremented for each error.

        On Error Resume Next
        Dim DummyInt As Integer, DummySingle As Single, SavedLoadFlag As Boolean, Dummystring As String
        ' The read order must match BuildJctTypeData field for field: ACType, Transition, Angle,
        ' loss value, restricted area, its units, base area type, value, units, then the optimize
        ' flag and cost description when not custom-only.
        SavedLoadFlag = LoadFlag
        ' LoadFlag is held true so that the BaseArea* setters skip CalcBaseArea while fields are
        ' half read. It is forced false for the single recompute at the end, then the caller's
        ' setting is restored.
        LoadFlag = True
        GetIntegerData(DataString, IPos, SepType, ACType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, Transition, ErrFlag)
        GetSingleData(DataString, IPos, SepType, Angle, ErrFlag)
        GetSingleData(DataString, IPos, SepType, DummySingle, ErrFlag)
        LossValueUser = DummySingle
        GetSingleData(DataString, IPos, SepType, DummySingle, ErrFlag)
        ' The restricted area is assigned before its units, so its sq ft value is first computed
        ' with the old units. The units assignment just after recomputes it.
        RestrictedArea = DummySingle
        GetStringData(DataString, IPos, SepType, Dummystring, ErrFlag, True)
        RestrictedAreaUnits = Dummystring
        GetIntegerData(DataString, IPos, SepType, DummyInt, ErrFlag)
        BaseAreaType = DummyInt
        GetSingleData(DataString, IPos, SepType, DummySingle, ErrFlag)
        BaseAreaValue = DummySingle
        GetStringData(DataString, IPos, SepType, Dummystring, ErrFlag, True)
        BaseAreaUnits = Dummystring

        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetStringData(DataString, IPos, SepType, Dummystring, ErrFlag, True)
            ' AddFluidComma is paired with RemoveFluidComma in BuildJctTypeData for the cost
            ' description.
            JctCostDBDesc = AddFluidComma(Dummystring, True)

        End If
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = SavedLoadFlag

    End Sub

    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        'Purpose: Make the X-Function available only after the data has been set
        'such as after a workspace-open or model integration
        On Error Resume Next
        LoadFlag = False
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1 'Initializes the junction type special condition to none
        ACType = iChangeType.jctablchgConicalChange
        Transition = iTransitionOption.transExpansion
        ' -1 marks the angle as not set. JctPropertiesOK rejects it for the conical type, and the
        ' grids show N/A for it.
        Angle = -1
        LossValueUser = 0
        RestrictedArea = 0
        RestrictedAreaUnits = "None"
        ' The private fields are set directly so that CalcBaseArea does not run on the partially
        ' set defaults.
        mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstream
        mvarBaseAreaValue = 0
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0
        mvarOptimizeFlag = AutoSizeOptionEnum.autosizeDisabled
        JctCostDBDesc = "NA"
        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasCostData = True
        JctHasConstraints = False
        JctHasEvents = False
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        TransientSpecialCondition = -1
        NumTransientOutput = 0 '0=detailed solver  1=steady and quasi-steady
        NumTransientDataTypes = 0
    End Sub

    Public Function BuildJctTypeData( _
                            Optional ByRef CustomJctDataOnly As Boolean = False) As String

        'Purpose: The purpose of this function is to extract the custom data
        '         from the JctType associated with the current junction.
        '         It will return either the X-Function data or custom data
        '         depending on which "version" of the file is being written
        'Inputs: If CustomJctDataOnly is true, only the data unique to this junction type is written
        'Returns:  An SQL viable string with all of the custom filedata
        Dim BuildString As New System.Text.StringBuilder
        On Error Resume Next

        ' Every field, the first included, is written with a leading comma.
        BuildString.Append("")
        BuildString.Append("," & CDecimalWrite(ToSTR(ACType)))
        BuildString.Append("," & CDecimalWrite(ToSTR(Transition)))
        BuildString.Append("," & CDecimalWrite(ToSTR(Angle)))
        BuildString.Append("," & CDecimalWrite(ToSTR(LossValueUser)))
        BuildString.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        BuildString.Append("," & RestrictedAreaUnits.Trim())
        BuildString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        BuildString.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        BuildString.Append("," & mvarBaseAreaUnits.Trim())
        ' The optimize flag and cost description are appended only for full data. ParseJctTypeData
        ' reads them under the same condition.
        If Not CustomJctDataOnly Then
            BuildString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            BuildString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If


        BuildJctTypeData = BuildString.ToString

    End Function

    Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon)
        'Purpose: The purpose of this function is to organize the data from the junction type into
        '         the appropriate layout for the area change junction type grid
        'Inputs: ParentJct - JID of the associated Junction
        'Outputs: Set the correct parameters into the junction type grid
        On Error Resume Next
        Dim Row As Integer, Noneedit As Boolean, mStringval As String, Header As Boolean
        mStringval = "Unspecified"
        With GEGrid
            For Row = GEGrid.Rows - 1 To 0 Step -1
                ' The inlet elevation row is relabelled as Elevation, and the outlet elevation row
                ' is dropped, so that a single elevation is shown.
                If .Cell(CellPropertySettings.flexcpText, Row, 3) = "Inlet Elevation" Then
                    .TextMatrix(Row, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, Row, 3) = "Outlet Elevation" Then
                    .RemoveItem(Row)
                End If
            Next
        End With
        Header = AddCheckBoxGridHeaderSection(GEGrid, "Area Change Model", 0, 0, False, False)
        ' ACType 0 is shown as Conical, 1 as Abrupt, and any other value as User Specified.
        If ACType = 0 Then
            Noneedit = AddCheckBoxGridRow(GEGrid, "Geometry", "Conical", 0, 102, "", False, "")
        Else
            If ACType = 1 Then
                Noneedit = AddCheckBoxGridRow(GEGrid, "Geometry", "Abrupt", 0, 102, "", False, "")
            Else
                Noneedit = AddCheckBoxGridRow(GEGrid, "Geometry", "User Specified", 0, 102, "", False, "")
            End If
        End If

        ' The angle row is shown only for a positive angle. A value of -1 marks it as not set.
        If Angle > 0 Then
            Noneedit = AddCheckBoxGridRow(GEGrid, "Angle", ToSTR(Angle) & " degrees", 0, 103, "", False, "")
        End If

        If ACType > 1 Then
            ' A loss value of -1 is shown as Unspecified.
            If LossValueUser = -1 Then
                Noneedit = AddCheckBoxGridRow(GEGrid, "Loss Factor", mStringval, 0, 104, "", False, "")
            Else
                Noneedit = AddCheckBoxGridRow(GEGrid, "Loss Factor", ToSTR(LossValueUser), 0, 104, "", False, "")
            End If
        End If
        Select Case mvarBaseAreaType
            Case BaseAreaTypeEnum.baseareaUserArea
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Area", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits), 0, 107, "", False, "")
            Case BaseAreaTypeEnum.baseareaUserDiameter
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Diameter", ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits), 0, 107, "", False, "")

            Case BaseAreaTypeEnum.baseareaUpstream
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area", 0, 107, "", False, "")
            Case BaseAreaTypeEnum.baseareaDownstream
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area", 0, 107, "", False, "")
            Case BaseAreaTypeEnum.baseareaUpstreamReduced
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Area", "Upstream Pipe Area Reduced", 0, 107, "", False, "")
            Case BaseAreaTypeEnum.baseareaDownstreamReduced
                Noneedit = AddCheckBoxGridRow(GEGrid, "Base Area", "Downstream Pipe Area Reduced", 0, 107, "", False, "")
        End Select
        If UnitsExist(RestrictedAreaUnits) = True Then
            Noneedit = AddCheckBoxGridRow(GEGrid, "CdA", ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits), 0, 106, "", False, "")
        Else
            Noneedit = AddCheckBoxGridRow(GEGrid, "CdA", mStringval, 0, 106, "", False, "")
        End If

        Header = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' The cost section is left out whenever automated sizing is used.
        If IsAutomatedSizingUsedAny Then Exit Function

        If Optimization_Mod.ShowFullCostInfo Then
            Header = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case AutoSizeOptionEnum.autosizeCostOnly
                    Noneedit = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 108, "", False, "")
                Case Else
                    Noneedit = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 108, "", False, "")
            End Select
        End If

    End Function

    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
        'Purpose: The purpose of this function is to transfer the data from a
        '          global edit grid to an initiated Junction Type object.
        'Inputs: None
        'Outputs: Object data in associated junction type object
        'Declare variables
        On Error Resume Next
        Dim I As Integer
        Dim ErrorFlag As Boolean, JctAreaChangeObj As AreaChange
        Dim LocalLoadFlag As Boolean

        ErrorFlag = False

        'Optional jct purpose:This subroutine can be called from 1) the global edit subroutine to set the junction
        'type intialization from the GE grid or from 2) the ModelLib subroutine to set the initialization to
        'the values in the current library or from 3) the api listener as junction is being added to a model.
        'We want the LoadDate routine called only when it is to change the jct in the workspace. In all other cases
        'we want to avoid LoadData routine being called. When LoadData is called for the DWF it gives dll errors and
        'is not needed except at the time of GE changes.

        LocalLoadFlag = LoadFlag
        ' LoadFlag is held true so that the BaseArea* setters do not recompute the base area while
        ' fields are copied one by one.
        LoadFlag = True

        JctAreaChangeObj = SourceJct.JAreaChange
        For I = 0 To GEGrid.Rows - 1
            ' Only rows whose check box is ticked are copied from the source junction. The Type
            ' and Angle rows both copy the type and the angle together.
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(I)
                    Case jctachnglistItems.jctachnglistType
                        ACType = JctAreaChangeObj.ACType
                        Angle = JctAreaChangeObj.Angle
                    Case jctachnglistItems.jctachnglistAngle
                        ACType = JctAreaChangeObj.ACType
                        Angle = JctAreaChangeObj.Angle
                    Case jctachnglistItems.jctachnglistLossValue
                        LossValueUser = JctAreaChangeObj.LossValueUser
                    Case jctachnglistItems.jctachnglistBaseArea
                        BaseAreaType = JctAreaChangeObj.BaseAreaType
                        BaseAreaValue = JctAreaChangeObj.BaseAreaValue
                        BaseAreaUnits = JctAreaChangeObj.BaseAreaUnits
                    Case jctachnglistItems.jctachnglistCdA
                        RestrictedArea = JctAreaChangeObj.RestrictedArea
                        RestrictedAreaUnits = JctAreaChangeObj.RestrictedAreaUnits
                    Case jctachnglistItems.jctachnglistOptFlag
                        OptimizeFlag = JctAreaChangeObj.OptimizeFlag
                End Select
            End If
        Next I

        JctAreaChangeObj = Nothing
        LoadFlag = False
        CalcBaseArea()
        ' The loss factor is recomputed explicitly, because CalcBaseArea triggers it only when the
        ' base area value changes.
        UpdateLossFactor()
        LoadFlag = LocalLoadFlag

    End Function
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon)
        'Purpose: The purpose of this function is to organize the data from the EditJct into
        '         the appropriate layout for the List box either in the mail window layout or Datagrid
        'Inputs: ParentJct - JID of the associated Junction
        'Outputs: Set the correct parameters into the junction type list and PopupHelp
        On Error Resume Next
        Dim mStringval As String
        mStringval = "Unspecified"
        'Initialize
        'Parent junction type, area limit ,and not needed data is filtered out by the constants for Ending and increment
        Const EndPos As Integer = 10
        Dim I As Integer
        Dim ReturnString(EndPos) As String
        Dim RowData(EndPos) As Integer
        I = 0
        I = I + 1 'Geometry
        ReturnString(I) = "Geometry: "
        RowData(I) = jctachnglistItems.jctachnglistType
        ' Datagrid mode names only the type. Other modes combine type and geometry, and anything
        ' unmatched shows as User Specified.
        If TypeFlag = TypePopUpType.datagridType Then ' the below change is done to display the unspecified area change in global edit datagrid.
            If ACType = 0 Then
                ReturnString(I) = ReturnString(I) & "Conical"
            Else
                If ACType = 1 Then
                    ReturnString(I) = ReturnString(I) & "Abrupt"
                Else
                    ReturnString(I) = ReturnString(I) & "User Specified"
                End If
            End If
        Else
            If ACType = 0 And Transition = iTransitionOption.transContraction Then
                ReturnString(I) = ReturnString(I) & "Conical Contraction"
            ElseIf ACType = 0 And Transition = iTransitionOption.transExpansion Then
                ReturnString(I) = ReturnString(I) & "Conical Expansion"
            ElseIf ACType = 1 And Transition = iTransitionOption.transContraction Then
                ReturnString(I) = ReturnString(I) & "Abrupt Contraction"
            ElseIf ACType = 1 And Transition = iTransitionOption.transExpansion Then
                ReturnString(I) = ReturnString(I) & "Abrupt Expansion"
            Else
                ReturnString(I) = ReturnString(I) & "User Specified"
            End If
        End If

        If Angle > 0 Then
            I = I + 1 'Angle
            ReturnString(I) = "Angle= " & ToSTR(Angle) & " degrees"
            RowData(I) = jctachnglistItems.jctachnglistAngle
        End If

        ' A zero or negative loss factor is omitted from the popup but listed as 0 in datagrid
        ' mode.
        If LossValueUser > 0 Then
            I = I + 1
            ReturnString(I) = "Loss Factor= " & ToSTR(LossValueUser)
            RowData(I) = jctachnglistItems.jctachnglistLossValue
        Else
            If TypeFlag = TypePopUpType.datagridType Then
                I = I + 1 'Loss
                ReturnString(I) = "Loss Factor= 0"
                RowData(I) = jctachnglistItems.jctachnglistLossValue
            End If
        End If

        'the below change is done to display the base area in global edit datagrid.
        If mvarBaseAreaType >= BaseAreaTypeEnum.baseareaUserArea Or TypeFlag = TypePopUpType.datagridType Then
            I = I + 1
            RowData(I) = jctachnglistItems.jctachnglistBaseArea
            Select Case mvarBaseAreaType
                Case BaseAreaTypeEnum.baseareaUserArea
                    ReturnString(I) = "Base Area= " _
                    & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits)

                Case BaseAreaTypeEnum.baseareaUserDiameter
                    ReturnString(I) = "Base Diameter= " _
                    & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits)

                Case BaseAreaTypeEnum.baseareaUpstream
                    If TypeFlag = TypePopUpType.datagridType Then
                        ReturnString(I) = "Base Area= " & "Upstream Pipe Area"
                    End If
                Case BaseAreaTypeEnum.baseareaDownstream
                    If TypeFlag = TypePopUpType.datagridType Then
                        ReturnString(I) = "Base Area= " & "Downstream Pipe Area"
                    End If
                Case BaseAreaTypeEnum.baseareaUpstreamReduced
                    If TypeFlag = TypePopUpType.datagridType Then
                        ReturnString(I) = "Base Area= " & "Upstream Pipe Area Reduced"
                    End If
                Case BaseAreaTypeEnum.baseareaDownstreamReduced
                    If TypeFlag = TypePopUpType.datagridType Then
                        ReturnString(I) = "Base Area= " & "Downstream Pipe Area Reduced"
                    End If
            End Select
        End If

        If UnitsExist(RestrictedAreaUnits) = True Then
            I = I + 1
            RowData(I) = jctachnglistItems.jctachnglistCdA
            ReturnString(I) = "CdA= " _
            & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits)
        Else
            If TypeFlag = TypePopUpType.datagridType Then
                I = I + 1
                RowData(I) = jctachnglistItems.jctachnglistCdA
                ReturnString(I) = "CdA= " _
                & mStringval
            End If
        End If

        ' The cost line appears only when no automated sizing is used and full cost info is shown,
        ' the same condition as in FillJctTypeGrid.
        If Not IsAutomatedSizingUsedAny Then
            If Optimization_Mod.ShowFullCostInfo Then
                Select Case mvarOptimizeFlag
                    Case AutoSizeOptionEnum.autosizeCostOnly
                        I = I + 1
                        RowData(I) = jctachnglistItems.jctachnglistOptFlag
                        ReturnString(I) = "Cost Report= Included"
                    Case Else
                        I = I + 1
                        RowData(I) = jctachnglistItems.jctachnglistOptFlag
                        ReturnString(I) = "Cost Report= Not Included"
                End Select
            End If
        End If

        NumJctTypePopUpLines = I
        FillJctTypePopUp = ReturnString

    End Function

    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
        'Purpose: Copies jct type data from another jct
        'Inputs: OtherObj - the jctype to copy data from
        Dim LocalLoadFlag As Boolean
        On Error Resume Next

        LocalLoadFlag = LoadFlag
        LoadFlag = True

        ' Data is copied only from another area change junction. The base area is recomputed in
        ' either case.
        If OtherJct.JctType = JunctionTypeEnum.AREA_CHANGE Then
            Dim OtherJctTypeObj As AreaChange
            OtherJctTypeObj = OtherJct.JAreaChange
            ACType = OtherJctTypeObj.ACType
            ' Transition is copied as stored. UpdateLossFactor can overwrite it later for computed
            ' types.
            Transition = OtherJctTypeObj.Transition
            Angle = OtherJctTypeObj.Angle
            LossValueUser = OtherJctTypeObj.LossValueUser
            RestrictedArea = OtherJctTypeObj.RestrictedArea
            RestrictedAreaUnits = OtherJctTypeObj.RestrictedAreaUnits
            BaseAreaType = OtherJctTypeObj.BaseAreaType
            BaseAreaValue = OtherJctTypeObj.BaseAreaValue
            BaseAreaUnits = OtherJctTypeObj.BaseAreaUnits
            'Call the copy optimization data procedure.
            CopyOptimizationData(OtherJct.JAreaChange)
            OtherJctTypeObj = Nothing
        End If

        LoadFlag = False
        CalcBaseArea()
        LoadFlag = LocalLoadFlag

    End Sub
    Public Sub CopyOptimizationData(ByRef OtherAreaChange As AreaChange)
        ' this function copies all the data relating to optimization from one jcttype to another(It creates a new jcttype next pert tree node and jcttype
        'spreadsheet line under editjunction ) to another after a new jcttype  is selected which is not the converse of
        'CopyJctTypeFrom which copies data from one JCTTYPE table to another

        Dim OtherJctTypeObj As AreaChange
        On Error Resume Next
        OtherJctTypeObj = OtherAreaChange
        mvarOptimizeFlag = OtherJctTypeObj.OptimizeFlag
        OtherJctTypeObj = Nothing

    End Sub
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        'Purpose: Check to see if the connections are ok for an area change junction
        'Inputs: ParentJct - the associated Junction

        'Set local variables
        JctConnectionsOK = True

        'Can only have 2 pipes connected
        If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False

        'Must have one up and one down pipe
        If System.Math.Sign(Parent.PipeNumber(1)) + System.Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False

        'Must have at least one pipe
        If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False

        'Set the maximum number of pipes
        If NumJctTypePipes <> Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        ' This appends to the property definition arrays without growing them. They must have been
        ' reset through GetPropertyDefinedString with -2, which sizes them to 10 entries.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropConnectionsDefined
        Else
            mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropConnectionsUndefined
        End If

    End Function
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        'Purpose: Set the OK status for the area change junction. Included here to parallel other jct classes
        'Inputs: ParentJct - the associated Junction
        'Outputs: True if the properties are all defined

        'Set local variables
        JctPropertiesOK = True

        'Check to see if the jct is defined
        If ACType = 0 Then
            'Define the angle if the Type is conical
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Angle"
            ' An angle is required only for the conical type, ACType 0, and a negative angle
            ' counts as undefined.
            If Angle < 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueDefined
            End If
        End If

        'Check to see if the Value is OK
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"
        ' A negative loss value fails the check only for the user-specified type, or when extended
        ' results are not allowed. Computed types may leave it negative otherwise.
        If LossValueUser < 0 Then
            'Return false if the Type is user-specified or Extended calculations are not allowed
            If ACType = 2 Or AllowExtendedResults = False Then JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueNotDefined
        Else
            mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueDefined
        End If

        'Check the base area value
        If mvarBaseAreaType >= BaseAreaTypeEnum.baseareaUserArea Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            ' A typed base area needs both a positive value and known units.
            If mvarBaseAreaValue <= 0 Or UnitsExist(mvarBaseAreaUnits) = False Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueNotDefined
            Else
                mvarPropDefStatus(mvarNumPropDefs) = JctPropertiesEnum.jctpropValueDefined
            End If
        End If
    End Function
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        'Purpose: The purpose of this function is to compare a custom string with the custom data from
        '         the eriginal JctType and to build a string which contains the new data when appropriate
        'Inputs: ActionType - Integer variable indicating the type of action required.
        '        IPos - Integer pointer to the scenario position
        '        ScenarioString -  String containing the next line of scenario data
        '        NumScenarioPipes - Integer indicating the number of pipes in the scenario string
        '        ParentPos - Integer pointer to the parent string position
        '        ParentString - String containing the next line of parent junction data
        '        NumParentPipes - Integer indicating the number of pipes in the parent junction
        '        SepType - Integer value indicating the type of delimitor.
        'NOTE:  COMPARED vs. Compared for Variable Array.
        'NOTE:    Added SpecCond as a Parameter.
        'NOTE:    Added Appnums, DataVers, and ParentPropertyAppnums since
        '              these methods compare data from version types and lengths that mighe be different.
        'Returns: The string containing the new data. If the new data matches the old data, a blank string is returned

        Dim BuildString As String, ObjectString1 As String, ParentString1 As String, ObjectSpecCond As datasourceEnum, I As Integer
        Dim ScenarioStringLen As Integer, ParentStringLen As Integer
        On Error Resume Next

        BuildString = ""

        'Find the appropriate scenario data type to process
        If ScenarioAppNum < 0 Then
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        'Read, compare and update all variable String data for the custom junction
        For I = 1 To 9
            Call GetStringData(ScenarioString, IPos, SepType, ObjectString1, ScenarioStringLen, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentString1, ParentStringLen, True)

            Call CompareDataString(ActionType, BuildString, _
            ObjectString1, ParentString1, ObjectSpecCond, JctTypeDataSource, ScenarioStringLen, _
            ParentStringLen, 0)
            ' The origin scenario is recorded only for ActionType 4, and only when the compared
            ' field comes from the scenario.
            If ActionType = 4 And ObjectSpecCond = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(I, ScenarioName)
            End If
        Next I

        'Values already written to scenario string, unsure why this is needed
        If ActionType <> 3 Then
            For I = 10 To 11
                Call GetStringData(ScenarioString, IPos, SepType, ObjectString1, ScenarioStringLen, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentString1, ParentStringLen, True)

                Call CompareDataString(ActionType, BuildString, _
                ObjectString1, ParentString1, ObjectSpecCond, JctTypeDataSource, ScenarioStringLen, _
                ParentStringLen, 0)
                If ActionType = 4 And ObjectSpecCond = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(I, ScenarioName)
                End If
            Next I
        End If

        BuildJctTypeScenarioData = BuildString

    End Function



    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        'Purpose: Checks to see if a jctType is ok and add any errors to the errorlist. The function returns
        '         true if the error list does not end in false
        'Inputs: Informational purposes only
        'Outputs: True if no errors

        CheckDataConsistency = True
    End Function
    ' Purpose: This Function sets the parameters to be
    '          displayed in a multi-d grid.
    '
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        'Purpose: Adds or remove a param from a pipe jctType
        'Inputs: Param - Integer code of the parameter to add
        '        Selected - flag indicating whether to add or remove item
        'Outputs: mvarModelData array

        'Set local variables
        Dim Index As Integer, I As Integer

        On Error Resume Next
        ' Adding an ID that is already present, or removing one that is absent, leaves the list
        ' unchanged.
        Index = MDParamIndex(Param)

        'See if we should be adding
        If Selected = True And Index = 0 Then
            'Add this item
            mvarNumMDParameters = mvarNumMDParameters + 1
            ' A new parameter is appended at the end. On removal, later entries shift down one
            ' slot before the array shrinks, keeping the order.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Selected = False And Index > 0 Then
            'Remove the item
            For I = Index + 1 To mvarNumMDParameters
                mvarMDParameters(I - 1) = mvarMDParameters(I)
            Next I
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Initialize_Renamed()
        'Purpose: Set the default values of the class
        JctTypeName = JunctionTypeText(JunctionTypeEnum.AREA_CHANGE)
        ' At most two pipes can connect to this junction type, matching the check in
        ' JctConnectionsOK.
        mvarMaxNumPipes = 2
        mvarNumMDParameters = 0
        JctTypeVerNum = 8
    End Sub
    Public Sub ClearAllJctTypeMDParams()
        On Error Resume Next
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub
    'This function coverts I4 values to recently added value, RestrictedArea for the parameters like base area and cda.
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        ' An old CdA parameter ID maps to the base area ID, and every other ID is returned
        ' unchanged.
        ConvertI4MDParam = OldI4Param
        Select Case OldI4Param
            Case jctachnglistItems.jctachnglistCdA
                Return jctachnglistItems.jctachnglistBaseArea
            Case Else
        End Select
    End Function

    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
    End Sub
    Public ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            'Dictionary isn't initalized until a jct type is loaded
            If mvarSpecialConditionOptions Is Nothing Then mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
            Return mvarSpecialConditionOptions
        End Get
    End Property

#Region "Enums"

    Private Enum jctachnglistItems
        jctachnglistSpecialCondition = 101
        jctachnglistType = 102
        jctachnglistAngle = 103
        jctachnglistLossValue = 104
        jctachnglistGeometry = 105
        jctachnglistCdA = 106
        jctachnglistBaseArea = 107
        jctachnglistOptFlag = 108
        jctachnglistCostDBDesc = 109

    End Enum

#End Region


End Class
