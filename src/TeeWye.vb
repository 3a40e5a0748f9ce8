Friend Class TeeWye

    'Special type for dealing with Tee/Wye junctions

    Dim mvarResistance(3) As Single 'The resistance of each of the three pipes around the tee/wye. Put in this way so we can use iteration too
    ''' <summary>
    ''' Counts the filled ring slots, capped at MaxNumSplits.
    ''' </summary>
    Private mvarNumSplitsStored As Integer
    ''' <summary>
    ''' Stays 0 until InitializeFlowSplitParams(False) sets it to 10.
    ''' </summary>
    Private MaxNumSplits As Integer 'This is an integer variable that we probably will want to change later. For now I am just using 10 as a constant
    ''' <summary>
    ''' Holds the current ring slot, which is 0 before the first store.
    ''' </summary>
    Private mvarSplitPointer As Integer
    Private mvarFlowSplitTimeStep() As Long
    Private mvarPattern() As Integer 'This is the pattern from the VP HT file. I need to use it because the vp hydraulics look back based on this variable but the vp solver when solving for a new time step will look back based on last time step
    Private mvarFlowSplitFlow1() As Double 'I don't need to store all the flow info. I could get the same info using HT. But for now we will include that.
    Private mvarFlowSplitFlow2() As Double
    Private mvarFlowSplitFlow3() As Double
    Private mvarFlowSplitK1() As Single
    Private mvarFlowSplitK2() As Single
    Private mvarFlowSplitK3() As Single
    Private mvarFlowSplitDP1() As Single
    Private mvarFlowSplitDP2() As Single
    Private mvarFlowSplitDP3() As Single

    Public TYType As Integer
    Public Angle As Integer
    Public Rotation As Integer
    Public LossType As Integer
    Private mvarOptimizeFlag As Integer
    Public JctCostDBDesc As String 'Used for optimization
    Public TransKFactorCalcType As TransTeeOptEnum
    Public MaxKValue As Single
    Private mvarNumMDParameters As Integer 'How many parameters do we show for this junction type in the Model Data subform?
    Private mvarMDParameters() As Integer 'We keep an ordered list of parameters here.
    Private mvarMDStore As DynamicArray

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

    Private mvarTransientSpecialCondition As Integer
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'On the junction type form, the user can set the transient special condition. It should NOT be on the junction-specific form. But this varible is leftover from when I had three pipes on the junction specific data entry also 9/20/04
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public DiagramArrangementMode As arrangementMode
    Public DiagramFlipped As Boolean
    Public ResistanceDataExists As Boolean
    Public NumJctTypePopUpLines As Integer
    Private mvarDataOrigin(10) As String
    Private mvarDataOriginDisplay(10) As String
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Friend AutoArrangementCongruent As Boolean = False
    Private mvarSpecialConditionOptions As Generic.Dictionary(Of SpecCondEnum, String)


    Friend Enum arrangementMode
        AutoArrange = 0
        UserArrange = 1
        SyncArrange = 2
    End Enum

    Private Enum jctteewyelistItems
        jctteewyelistSpecialCondition = 101
        jctteewyelistType = 102
        jctteewyelistAngle = 103
        jctteewyelistRotation = 104
        jctteewyelistLossType = 105
        jctteewyelistOptFlag = 106
        jctteewyelistCostDBDesc = 107
        jctteewyelistTransKCalc = 108
        jctteewyelistAutoArrangement = 109
    End Enum

    ''' <summary>
    ''' Copies from SourceJct's tee/wye only the settings whose row is checked in column 1. Each row
    ''' is picked by its RowData ID, one of the jctteewyelistItems values. Rows for special
    ''' condition, rotation and cost description have no case here and copy nothing. The function
    ''' always returns False.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        'Copy the Junction Type data from the passed grid and into the class variables.

        'Called from CopyFromGridCommonData in the parent class when the user clicks the Apply for All button or closes the Junction Type Data form


        Dim N As Integer
        Dim VarValue As Object
        Dim InputError As Boolean
        Dim TeeWyeProperties As TeeWye

        ' In EXE_Mode a runtime error skips to the next statement, so a failing row leaves the
        ' rows already copied in place.
        If EXE_Mode Then On Error Resume Next

        InputError = False

        TeeWyeProperties = SourceJct.JTeeWye

        For N = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, N, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(N)
                    Case jctteewyelistItems.jctteewyelistType
                        TYType = TeeWyeProperties.TYType
                    Case jctteewyelistItems.jctteewyelistAngle
                        Angle = TeeWyeProperties.Angle
                    Case jctteewyelistItems.jctteewyelistLossType
                        LossType = TeeWyeProperties.LossType
                        ' Only Detailed loss (1) shows an arrangement row in the grid. Any other
                        ' loss type therefore resets the mode to UserArrange.
                        If Not LossType = 1 Then
                            DiagramArrangementMode = arrangementMode.UserArrange
                        End If
                    Case jctteewyelistItems.jctteewyelistAutoArrangement
                        DiagramArrangementMode = TeeWyeProperties.DiagramArrangementMode
                    Case jctteewyelistItems.jctteewyelistTransKCalc
                        TransKFactorCalcType = TeeWyeProperties.TransKFactorCalcType
                        MaxKValue = TeeWyeProperties.MaxKValue
                    Case jctteewyelistItems.jctteewyelistOptFlag
                        OptimizeFlag = TeeWyeProperties.OptimizeFlag
                End Select
            End If
        Next N

        TeeWyeProperties = Nothing
        CopyJctTypeDataFromGrid = InputError

    End Function
    ''' <summary>
    ''' Adds the tee/wye rows to the junction type grid. The numeric IDs given to each row (102,
    ''' 103, 105, 106, 109) are what CopyJctTypeDataFromGrid reads back through RowData. The
    ''' function returns nothing.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
        'This takes the properties stored in the JTeeWye collection and puts them onto the Grid JctTypeGrid for the JctType form

        '12/5/07 moved the transient K tab out of the junction type form into the modeldata sub form.
        '        so now this routine only deals with that part of the junction type grid that still stays
        'Called from FillTypeGrid_JunctionBase and from Frm_JunctionTypeData_Load. Also a few other places, I think
        Dim NumberOfRows As Integer
        Dim BaseLength As Single
        Dim ItemA As Integer
        Dim StartLength As Single
        Dim RoundOff As Single
        Dim ItemB As Integer
        Dim ItemC As Integer
        Dim RowUsed As Boolean
        Dim VarHolder As Object
        Dim j As Integer
        Dim F As Single
        Dim HasData As Boolean
        Dim SectionExists As Boolean
        Dim DisplayText As String
        Dim dummy As Object

        If EXE_Mode Then On Error Resume Next

        Const SectionHeader As String = "Tee/Wye Model"
        Const tvar As String = "Type"
        Const avar As String = "Angle"
        Const lvar As String = "Loss Type"
        Const imod As String = "Optional"
        Const cvar As String = "Cost"
        Const tvarsep As String = "Arrangement Mode"


        DisplayText = "Unspecified"

        With GEGrid
            ' Walks backward so RemoveItem does not shift rows still to be visited. Inlet
            ' elevation rows are relabeled as the single junction elevation, and outlet elevation
            ' rows are dropped.
            For j = .Rows - 1 To 0 Step -1
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, j, 3) = "Inlet Elevation" Then
                    .TextMatrix(j, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, j, 3) = "Outlet Elevation" Then
                    .RemoveItem(j)
                End If
            Next
        End With

        SectionExists = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, SectionHeader, 0, 0, False, False)

        ' A TYType outside 0 to 3 adds no Type row.
        Select Case TYType
            Case 0
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, tvar, "Tee - Sharp, Straight Run", 0, 102, "", False, "")
            Case 1
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, tvar, "Tee - Rounded, Straight Run", 0, 102, "", False, "")
            Case 2
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, tvar, "Tee - Sharp Area Change Run", 0, 102, "", False, "")
            Case 3
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, tvar, "Symmetrical Wye", 0, 102, "", False, "")
        End Select

        ' An angle of 0 or less gets no row.
        If Angle > 0 Then RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, avar, ToSTR(Angle) & " degrees", 0, 103, "", False, "")

        ' Loss type codes are 2 for simple, 0 for post-loss and 1 for detailed. Only detailed adds
        ' the arrangement row, and AutoArrange displays there as User-Specified.
        Select Case LossType
            Case 2
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, lvar, "Simple (no loss)", 0, 105, "", False, "")
            Case 0
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, lvar, "Fathom 2.0 (post-loss)", 0, 105, "", False, "")
            Case 1
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, lvar, "Detailed", 0, 105, "", False, "")
                RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, tvarsep, If(DiagramArrangementMode = arrangementMode.SyncArrange, "Synchronized with Workspace Arrangement", "User-Specified"), 0, 109, "", False, "")
        End Select

        'CostDB & Junction Sizing may expand benefits beyond considerations for geometric cost point to other TypeData criteria
        SectionExists = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, imod, 0, 0, False, False)
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        If Optimization_Mod.ShowFullCostInfo() Then
            SectionExists = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, cvar, 0, 0, False, False)
            ' Only flag 2 shows as included; 3 and 5 show as not included here.
            Select Case mvarOptimizeFlag
                Case 2
                    RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 106, "", False, "")
                Case Else
                    RowUsed = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 106, "", False, "")
            End Select
        End If

    End Function

    ''' <summary>
    ''' Only the pipe optimisation level can be changed. ChangeIntegerValue applies ChangeCode to
    ''' the current flag and reports any error through ErrVal.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        Dim CurrentValue As Integer
        Dim ErrVal As ChangeObjErrorEnum

        If EXE_Mode Then On Error Resume Next

        ErrVal = ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeOptLevel
                ' A current flag of -1 rejects every change.
                If Not OptimizeFlag = -1 Then
                    CurrentValue = OptimizeFlag
                    CommonNumbers.ChangeIntegerValue(ChangeCode, NewIntParam, CurrentValue, ErrVal)
                    If ErrVal = ChangeObjErrorEnum.chngerrNone Then
                        Select Case CurrentValue
                            ' Only 0, 2 and 3 are accepted. The value 5, shown elsewhere as Sized,
                            ' cannot be set this way.
                            Case 0, 2, 3
                                OptimizeFlag = CurrentValue
                            Case Else
                                ErrVal = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ErrVal = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If
            Case Else
                ErrVal = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        ChangeJctSpecificParams = ErrVal

    End Function
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        If EXE_Mode Then On Error Resume Next

        ' Returns InString unchanged.
        RemoveNonCustomData = InString

    End Function
    Public Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)

            If EXE_Mode Then On Error Resume Next

            mvarOptimizeFlag = Value

        End Set
    End Property
    Public ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    ''' <summary>
    ''' Positions are 1-based, and an Index outside 1 to NumMDParams returns 0.
    ''' </summary>
    Default Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get

            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If

        End Get
    End Property
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' Mirrors the value into the parent junction when ParentJctIndex is set, so
            ' InitializeJctType's assignment reaches the parent too.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    ''' <summary>
    ''' Walks the property-definition list filled by JctConnectionsOK and JctPropertiesOK. A status
    ''' of 0 means undefined and 1 means defined. PrevLineNumber both selects the mode and carries
    ''' the result back.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer, ByRef ReturnStatus As Integer, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)
        '0 = Undefined property to be returned
        '1 = Deined property to be returned
        '2 = Either deined or undefined to be returned
        '-2 Resets the counters
        '-1 Returns the current number of incomplete items, but does not change the pointer
        '0 set's pointer to zero and returns the first defined/undefined item based on the ReturnStatus above
        '1 points to this line and returns the text of this
        'if the ReturnStatus = 2 then return either defined of not.
        'if the ReturnStatus = 1, 0, or 2, DefinitionOnly means that you only get the definition, not property = defined
        Dim CheckingIndex As Integer
        Dim SearchLineNo As Integer
        Dim NumberIncompleteItems As Integer

        If EXE_Mode Then On Error Resume Next

        ' -2 empties the list. Entries 1 to 10 can then be appended; the appenders do not grow the
        ' arrays, so each reset allows at most ten entries.
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(mvarNumPropDefs + 10)
            ReDim mvarPropDefStatus(mvarNumPropDefs + 10)
        Else
            ' Any negative value other than -2 counts matching entries from the start instead of
            ' returning one.
            If PrevLineNumber < 0 Then
                'Must return the  number of incomplete items
                SearchLineNo = 1
            Else
                ' Example: statuses 1, 0, 1 with ReturnStatus 0 and PrevLineNumber 0 return entry
                ' 2 as "... = Undefined" and set PrevLineNumber to 2. The next call starts at 3,
                ' finds nothing, and returns PrevLineNumber 0 with an empty string.
                SearchLineNo = PrevLineNumber + 1
            End If

            ' This branch also covers an empty list in count mode, which then reports 0.
            If SearchLineNo > mvarNumPropDefs Then
                'Already at the end of the list
                PrevLineNumber = 0
                DefinedString = ""
            Else
                NumberIncompleteItems = 0
                For CheckingIndex = SearchLineNo To mvarNumPropDefs

                    If mvarPropDefStatus(CheckingIndex) = ReturnStatus Or ReturnStatus = 2 Then
                        If PrevLineNumber < 0 Then
                            NumberIncompleteItems = NumberIncompleteItems + 1
                        Else
                            'Have to return a value
                            If DefinitionOnly Then
                                DefinedString = mvarPropDefString(CheckingIndex)
                            Else
                                If mvarPropDefStatus(CheckingIndex) = 0 Then
                                    DefinedString = mvarPropDefString(CheckingIndex) & " = Undefined"
                                Else
                                    DefinedString = mvarPropDefString(CheckingIndex) & " = Defined"
                                End If
                            End If
                            ' PrevLineNumber is left on the returned entry so the next call
                            ' resumes after it.
                            PrevLineNumber = CheckingIndex
                            Exit For
                        End If
                    Else
                        If CheckingIndex = mvarNumPropDefs And PrevLineNumber >= 0 Then
                            'Searched to the end of the list
                            PrevLineNumber = 0
                            DefinedString = ""
                        End If
                    End If
                Next CheckingIndex

                ' Count mode hands its count back through PrevLineNumber.
                If PrevLineNumber < 0 Then
                    'we are after the number of incomplete items
                    PrevLineNumber = NumberIncompleteItems
                    DefinedString = ""
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Restores the MD column list saved by MakeTempJctTypeMDSettings. With ClearTempOnly it just
    ''' discards the saved copy. Restoring requires a saved copy to exist.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        Dim N As Integer

        If EXE_Mode Then On Error Resume Next

        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            ' Clearing first and then re-adding in stored order reproduces the saved column order.
            ' SetJctTypeMDParam ignores IDs already present.
            ClearAllJctTypeMDParams()
            With mvarMDStore
                For N = 1 To .NumElements
                    SetJctTypeMDParam(.Element(N), True)
                Next N
            End With
        End If

    End Sub

    ''' <summary>
    ''' Saves the current MD column IDs in order so the list can be restored after editing.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()

        Dim N As Integer

        If EXE_Mode Then On Error Resume Next

        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray

        For N = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(N), -1)
        Next N

    End Sub

    ''' <summary>
    ''' Replaces this junction's MD column list with the list held by AllJctTypeObj's tee/wye.
    ''' </summary>
    Public Sub TransferMDSettings()

        Dim N As Integer
        Dim TWyeObj As TeeWye

        If EXE_Mode Then On Error Resume Next

        TWyeObj = AllJctTypeObj.JTeeWye
        mvarNumMDParameters = TWyeObj.NumMDParams
        ReDim mvarMDParameters(mvarNumMDParameters)

        For N = 1 To mvarNumMDParameters
            mvarMDParameters(N) = TWyeObj.MDParam(N)
        Next N

        TWyeObj = Nothing

    End Sub

    ''' <summary>
    ''' Appends this junction's value for one MD column ID to the clipboard text, each field
    ''' preceded by a tab. The column IDs must match those in LoadJctTypeMDHeader.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)

        Dim ItemNumHolder As String
        Dim N As Integer

        If EXE_Mode Then On Error Resume Next

        Select Case ParamNum
            Case 102
                Select Case TYType
                    Case 0
                        ClipSB.Append(vbTab & "Sharp Straight")
                    Case 1
                        ClipSB.Append(vbTab & "Round Straight")
                    Case 2
                        ClipSB.Append(vbTab & "Area Change")
                    Case 3
                        ClipSB.Append(vbTab & "Sym. Wye")
                End Select
            Case 105
                Select Case LossType
                    ' Every loss type other than 2 shows as Detailed here, including 0.
                    Case 2
                        ClipSB.Append(vbTab & "Simple (no loss)")
                    Case Else
                        ClipSB.Append(vbTab & "Detailed")
                End Select
            Case 103
                ClipSB.Append(vbTab & ToSTR(Math.Abs(Angle)))
            Case 104
                ItemNumHolder = ""
                ' Always lists three pipe numbers as absolute values, whereas GetMDParameterValue
                ' lists only the connected ones.
                For N = 1 To 3
                    If N > 1 Then ItemNumHolder = ItemNumHolder & ", "
                    ItemNumHolder = ItemNumHolder & ToSTR(Math.Abs(ParentObj.PipeNumber(N)))
                Next N
                ClipSB.Append(vbTab & ItemNumHolder)
            ' This ID fills two columns, K option and K limit, to match the two headers
            ' LoadJctTypeMDHeader adds for 108. The limit field is empty except under LimitK.
            Case 108
                Select Case TransKFactorCalcType
                    Case TransTeeOptEnum.transteeNone
                        ClipSB.Append(vbTab & "Calculated" & vbTab)
                    Case TransTeeOptEnum.transteeLimitK
                        ClipSB.Append(vbTab & "Limited" & vbTab & MaxKValue.ToString)
                    Case TransTeeOptEnum.transteeKeepSteady
                        ClipSB.Append(vbTab & "Keep Steady-State" & vbTab)
                End Select
            Case 106
                If Me.mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf Me.mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf Me.mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Gives the text form of one MD column value, and returns Nothing for IDs not listed here.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As String

        Dim ItemNumHolder As String
        Dim N As Integer

        Select Case ModelDataID
            Case 102
                Select Case TYType
                    Case 0
                        GetMDParameterValue = "Sharp Straight"
                    Case 1
                        GetMDParameterValue = "Round Straight"
                    Case 2
                        GetMDParameterValue = "Area Change"
                    Case 3
                        GetMDParameterValue = "Sym. Wye"
                End Select
            Case 105
                Select Case LossType
                    Case 2
                        GetMDParameterValue = "Simple (no loss)"
                    Case Else
                        GetMDParameterValue = "Detailed"
                End Select
            Case 103
                GetMDParameterValue = ToSTR(Math.Abs(Angle))
            Case 104
                ItemNumHolder = ""
                For N = 1 To 3
                    ' Example: connected pipes 4 and -7 give "4, 7".
                    If ParentJct.NumberOfPipes >= N Then
                        If N > 1 Then ItemNumHolder = ItemNumHolder & ", "
                        ItemNumHolder = ItemNumHolder & ToSTR(Math.Abs(ParentJct.PipeNumber(N)))
                    End If
                Next N
                GetMDParameterValue = ItemNumHolder
            Case 108
                Select Case TransKFactorCalcType
                    Case TransTeeOptEnum.transteeNone
                        GetMDParameterValue = "Calculated"
                    Case TransTeeOptEnum.transteeLimitK
                        GetMDParameterValue = "Limited " & MaxKValue.ToString
                    Case TransTeeOptEnum.transteeKeepSteady
                        GetMDParameterValue = "Keep Steady-State"
                End Select
            Case 106
                If Me.mvarOptimizeFlag = 5 Then
                    GetMDParameterValue = "Sized"
                ElseIf Me.mvarOptimizeFlag = 3 Then
                    GetMDParameterValue = "Cost in Sizing"
                ElseIf Me.mvarOptimizeFlag = 2 Then
                    GetMDParameterValue = "Cost Report Only"
                Else
                    GetMDParameterValue = "None"
                End If
        End Select
    End Function


    ''' <summary>
    ''' Each known ID moves GridCol on by one column, and 108 by two. Unknown IDs leave it
    ''' unchanged.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        'Must increment col number by enough to account for any additional columns
        'Make sure to set GridCol to the next available column number

        If EXE_Mode Then On Error Resume Next

        With LocalGrid
            Select Case ParamNum
                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Tee/Wye" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 105
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Type"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 103
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Angle"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Pipes" & vbCrLf & "A, B, C"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 108
                    'The gridcol is tricky. Need to adjust the other items in here, and maybe headers, too, if sizing.
                    'May need to make a new subform, depending on what I decide to report
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Transient K Factor"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Transient K Limit"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 106
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    CommonControls.SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case Else
                    'Do nothing if we don't know what to do with that parameter number
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key, so the dictionary must not already hold these IDs.
    ''' IDs 106 and 107 are offered only when automated sizing is used, and 108 is not offered.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Generic.Dictionary(Of Integer, String))
        'Fully populate the passed dictionary of junction type MD parameters

        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(102, "Tee/Wye Type")
            .Add(105, "Loss Type")
            .Add(103, "Angle")
            .Add(104, "Pipes A, B, C")

            If IsAutomatedSizingUsedAny() Then
                .Add(106, "Sizing Level")
                .Add(107, "Cost Library")
            End If
        End With

    End Sub

    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        'Return True when ModelDataID = iModelDataID is in the option list for this junction type

        JctTypeMDParamIsSelected = (MDParamIndex(iMDParam) > 0)

    End Function

    ''' <summary>
    ''' Ticks each item by its Value, not its position in the list.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        'Select all items in the list passed as local list that are in the MD Param list used for the junction type owning this
        'NOTE: this function assumes that the list of MD params has already been filled. Thus the entries in the LocalList  
        '      may not be in exactly the same order as the options offered here. For that reason, we are not able to simply
        '      step through each option and tell if that option is selected. Instead we have to rely on getting the Value
        '      (in most cases) from the LocalList item.
        Dim i As Integer

        With LocalList
            For i = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, (JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value)))
            Next i
        End With

    End Sub

    ''' <summary>
    ''' Adds Param at the end when it is selected and absent, and removes it and closes the gap when
    ''' it is deselected and present. Any other combination changes nothing, so an ID is never
    ''' listed twice.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        'Either adds or removes the Param from the list of MD columns


        Dim N As Integer
        Dim ParamCount As Integer

        If EXE_Mode Then On Error Resume Next

        ParamCount = MDParamIndex(Param)

        If Selected And ParamCount = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And ParamCount > 0 Then
            ' Example: [102, 105, 103] with 105 removed becomes [102, 103], and the count drops to
            ' 2.
            For N = ParamCount + 1 To mvarNumMDParameters
                mvarMDParameters(N - 1) = mvarMDParameters(N)
            Next N
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first match, or 0 when Param is absent.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer

        'Looks at the current MD params and identifies Param's index in this list. If none,
        'it returns zero

        Dim NCount As Integer

        If EXE_Mode Then On Error Resume Next

        MDParamIndex = 0

        For NCount = 1 To mvarNumMDParameters

            If mvarMDParameters(NCount) = Param Then
                MDParamIndex = NCount
                Exit For
            End If
        Next NCount

    End Function
    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Tee/Wye List]"
    End Function
    ''' <summary>
    ''' Reads fields in the order BuildJctTypeData writes them. First come type, angle, rotation and
    ''' loss type. Full data then adds the optimize flag, cost description, transient K option and K
    ''' limit, and last the arrangement mode and flipped.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        Dim Tvar As Integer
        Dim CostDesc As String

        If EXE_Mode Then On Error Resume Next

        GetIntegerData(DataString, IPos, SepType, TYType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, Angle, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, Rotation, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetStringData(DataString, IPos, SepType, CostDesc, ErrFlag, True)
            ' AddFluidComma pairs with RemoveFluidComma in BuildJctTypeData.
            Me.JctCostDBDesc = AddFluidComma(CostDesc, True)
        End If

        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, Tvar, ErrFlag)
            TransKFactorCalcType = CType(Tvar, TransTeeOptEnum)
            GetSingleData(DataString, IPos, SepType, MaxKValue, ErrFlag)
        End If

        ' These fields are read only for full data, matching BuildJctTypeData.
        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, DiagramArrangementMode, ErrFlag)
            ' A nonzero ErrFlag here sets UserArrange and is then cleared. The flipped flag is still
            ' read, and the caller sees no error.
            If ErrFlag <> 0 Then
                DiagramArrangementMode = arrangementMode.UserArrange
                ErrFlag = 0
            End If

            GetBooleanData(DataString, IPos, SepType, DiagramFlipped, ErrFlag)
        End If

    End Sub

    '*******Initialization, Termination and Transient*******
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)

        If EXE_Mode Then On Error Resume Next

        ' Hands back the type name, a three-pipe maximum and -1 for the special condition through
        ' the ByRef arguments. It then resets every setting to its default: sharp straight tee, 90
        ' degrees, simple loss, no sizing, calculated transient K and synchronized arrangement.
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1


        TYType = 0
        Rotation = -1
        Angle = 90
        LossType = 2
        mvarOptimizeFlag = 0
        JctCostDBDesc = "NA"
        TransKFactorCalcType = TransTeeOptEnum.transteeNone
        MaxKValue = 0.0!

        JctHasPipeValues = False
        JctHasRestrictedArea = False
        JctHasConstraints = False
        JctHasEvents = False
        JctHasCostData = True
        JctSupportsSpecialCondition = False
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = False

        NumTransientOutput = 0
        NumTransientDataTypes = 0
        DiagramArrangementMode = arrangementMode.SyncArrange
        DiagramFlipped = False

        ' Goes through the property, so the parent junction also receives -1.
        TransientSpecialCondition = -1

    End Sub

    Public Sub TransientUpdate()

    End Sub

    '*******Optimization Solver Assisation*******

    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0.0!) As Single

        ReturnUnits = ""

    End Function


    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

    End Sub

    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub


    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

    End Sub

    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0.0!)

    End Sub
    '*******File Management*******

    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        ' Every field is preceded by a comma, so the result starts with one. Custom-only data has
        ' 4 fields and full data has 10.
        Dim TempString As New System.Text.StringBuilder

        If EXE_Mode Then On Error Resume Next


        TempString.Append("")
        TempString.Append("," & CDecimalWrite((ToSTR(TYType))))
        TempString.Append("," & CDecimalWrite((ToSTR(Angle))))
        TempString.Append("," & CDecimalWrite((ToSTR(Rotation))))
        TempString.Append("," & CDecimalWrite((ToSTR(LossType))))
        If Not CustomJctDataOnly Then
            TempString.Append("," & CDecimalWrite((ToSTR(mvarOptimizeFlag))))
            TempString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If

        If Not CustomJctDataOnly Then
            TempString.Append("," & CDecimalWrite((ToSTR(CInt(TransKFactorCalcType)))))
            TempString.Append("," & CDecimalWrite((ToSTR(MaxKValue))))
        End If

        If Not CustomJctDataOnly Then
            TempString.Append("," & CDecimalWrite(CStr(DiagramArrangementMode)))
            TempString.Append("," & CBooleanWrite(DiagramFlipped))
        End If

        BuildJctTypeData = TempString.ToString

    End Function
    ''' <summary>
    ''' Returns the pop-up text as a 1-based array, and NumJctTypePopUpLines holds how many lines
    ''' are used. At most eight lines are built, within the ten slots.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object

        'Local variable list follows:
        Dim MaxNumberOfLines As Integer
        Dim PipeListCount As Integer
        Dim PopUpString() As String
        Dim PopUpID() As Integer
        Dim DisplayText As String


        If EXE_Mode Then On Error Resume Next

        DisplayText = "Unspecified"
        MaxNumberOfLines = 10
        ReDim PopUpString(MaxNumberOfLines), PopUpID(MaxNumberOfLines)
        PipeListCount = 0

        PipeListCount = PipeListCount + 1
        PopUpID(PipeListCount) = 102

        Select Case TYType
            Case 0
                PopUpString(PipeListCount) = "Type= Tee - Sharp, Straight Run"
            Case 1
                PopUpString(PipeListCount) = "Type= Tee - Rounded, Straight Run"
            Case 2
                PopUpString(PipeListCount) = "Type= Tee - Sharp Area Change Run"
            Case 3
                PopUpString(PipeListCount) = "Type= Symmetrical Wye"
        End Select

        If Angle > 0 Then
            PipeListCount = PipeListCount + 1
            PopUpID(PipeListCount) = 103
            PopUpString(PipeListCount) = "Angle= " & ToSTR(Angle) & " degrees"
        End If

        PipeListCount = PipeListCount + 1
        PopUpID(PipeListCount) = 105
        Select Case LossType
            Case 2
                PopUpString(PipeListCount) = "Loss Type= Simple (no loss)"
            Case 0
                PopUpString(PipeListCount) = "Loss Type= Fathom 2.0 (post-loss)"
            Case 1
                PopUpString(PipeListCount) = "Loss Type= Detailed"
        End Select

        If LossType = 1 Then
            PipeListCount = PipeListCount + 1
            PopUpID(PipeListCount) = 109
            If DiagramArrangementMode = arrangementMode.SyncArrange Then
                PopUpString(PipeListCount) = "Arrangement Mode= Synchronized with Workspace Arrangement"
            Else
                PopUpString(PipeListCount) = "Arrangement Mode= User-Specified"
            End If
        End If

        ' TypeFlag 0 adds one line for each nonzero pipe position A, B and C, showing the absolute
        ' pipe number.
        If TypeFlag = 0 Then
            'We should show all pipes, not just those that are defined in the jct data
            If Parent.PipeNumber(1) <> 0 Then
                PipeListCount = PipeListCount + 1
                PopUpID(PipeListCount) = 104
                PopUpString(PipeListCount) = "Pipe A: " & ToSTR(Math.Abs(Parent.PipeNumber(1)))
            End If
            If Parent.PipeNumber(2) <> 0 Then
                PipeListCount = PipeListCount + 1
                PopUpID(PipeListCount) = 104
                PopUpString(PipeListCount) = "Pipe B: " & ToSTR(Math.Abs(Parent.PipeNumber(2)))
            End If
            If Parent.PipeNumber(3) <> 0 Then
                PipeListCount = PipeListCount + 1
                PopUpID(PipeListCount) = 104
                PopUpString(PipeListCount) = "Pipe C: " & ToSTR(Math.Abs(Parent.PipeNumber(3)))
            End If
        End If

        ' Sizing lines take precedence. The cost report line appears only when automated sizing is
        ' not used.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case 2, 3
                    PipeListCount = PipeListCount + 1
                    PopUpID(PipeListCount) = 106
                    If mvarOptimizeFlag = 3 Then
                        PopUpString(PipeListCount) = "Sizing Level= Cost Used in Sizing"
                    Else
                        PopUpString(PipeListCount) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    PipeListCount = PipeListCount + 1
                    PopUpID(PipeListCount) = 106
                    PopUpString(PipeListCount) = "Sizing Level= Sized"
                Case Else
                    PipeListCount = PipeListCount + 1
                    PopUpID(PipeListCount) = 106
                    PopUpString(PipeListCount) = "Sizing Level= None"
            End Select
        ElseIf Optimization_Mod.ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case 2
                    PipeListCount = PipeListCount + 1
                    PopUpID(PipeListCount) = 106
                    PopUpString(PipeListCount) = "Cost Report= Included"
                Case Else
                    PipeListCount = PipeListCount + 1
                    PopUpID(PipeListCount) = 106
                    PopUpString(PipeListCount) = "Cost Report= Not Included"
            End Select
        End If

        NumJctTypePopUpLines = PipeListCount

        FillJctTypePopUp = PopUpString

    End Function

    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
        'Called on from JctTypeChanged on the form and from the SpecificDataChanged.vbfunction in TJunction

        If EXE_Mode Then On Error Resume Next

        ' Copies only when the other junction is type 7, the type number whose name this class
        ' takes. The cost description is not copied.
        If OtherJct.JctType = JunctionTypeEnum.TEE_AND_WYE Then
            TYType = OtherJct.JTeeWye.TYType
            Angle = OtherJct.JTeeWye.Angle
            Rotation = OtherJct.JTeeWye.Rotation
            LossType = OtherJct.JTeeWye.LossType
            TransKFactorCalcType = OtherJct.JTeeWye.TransKFactorCalcType
            MaxKValue = OtherJct.JTeeWye.MaxKValue

            CopyOptimizationData(OtherJct.JTeeWye)

            DiagramArrangementMode = OtherJct.JTeeWye.DiagramArrangementMode
            DiagramFlipped = OtherJct.JTeeWye.DiagramFlipped

        End If

    End Sub

    Public Sub CopyOptimizationData(ByRef OtherTeeWye As TeeWye)

        Dim ChildJct As TeeWye

        If EXE_Mode Then On Error Resume Next

        ChildJct = OtherTeeWye

        ' Only the optimize flag is copied.
        mvarOptimizeFlag = ChildJct.OptimizeFlag

        ChildJct = Nothing
    End Sub
    ''' <summary>
    ''' Adds a "Pipe Connections" entry with status 1 when exactly three pipes connect, else 0. A -2
    ''' reset through GetPropertyDefinedString must come first, since that dimensions the list
    ''' arrays.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        Dim JCOK As Boolean

        JCOK = True

        If Parent.NumberOfPipes <> 3 Then JCOK = False

        ' NumJctTypePipes follows the parent's actual pipe count even when the check fails.
        If NumJctTypePipes <> Parent.NumberOfPipes Then
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"

        If JCOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

        JctConnectionsOK = JCOK

    End Function

    ''' <summary>
    ''' Only Detailed loss (LossType 1) with Sync or Auto arrangement depends on the workspace
    ''' drawing. Every other combination passes.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        Dim IsOK As Boolean

        IsOK = True

        'In these cases we know what pipes are connected to, but we still need to show which ones
        If (LossType = 1 AndAlso DiagramArrangementMode = arrangementMode.SyncArrange) And Not AutoArrangementCongruent Then
            'If pipes are in default arrangement and drawing is not congruent
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Pipe Auto-Arrangement cannot be determined based on Workspace placement. The junction may be defined by either changing Arrangement Type to User or by moving pipes on the Workspace to better match tee/wye shape."
            IsOK = False
        ElseIf (LossType = 1 AndAlso DiagramArrangementMode = arrangementMode.AutoArrange) And Not AutoArrangementCongruent Then
            'If pipes are not in default arrangement and drawing is not congruent
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Pipe Auto-Arrangement does not match current Workspace placement. The junction may be defined by either changing Arrangement Type to User or by re-opening the Property Form to re-sync pipe arrangement."
            IsOK = False
        End If

        JctPropertiesOK = IsOK
    End Function

    '*************Specific To This Component*************
    Public Sub SetPipeOrder(ByRef Parent As JunctionCommon, ByRef Pipe1 As Integer, ByRef Pipe2 As Integer, ByRef Pipe3 As Integer)

        Dim PipesGoodOrder As Boolean
        Dim ErrOut As Integer

        ' The pipe list is rebuilt only when any of the three positions differs from Pipe1, Pipe2
        ' or Pipe3. The rebuild adds the pipes in that order and ignores AddPipe's return value.
        PipesGoodOrder = False
        If Not (Parent.PipeNumber(1) = Pipe1) Then
            PipesGoodOrder = True
        ElseIf Not (Parent.PipeNumber(2) = Pipe2) Then
            PipesGoodOrder = True
        ElseIf Not (Parent.PipeNumber(3) = Pipe3) Then
            PipesGoodOrder = True
        End If

        If PipesGoodOrder Then
            Parent.RemoveAllPipes(False, False)
            ErrOut = Parent.AddPipe(Pipe1, -1, False, False)
            ErrOut = Parent.AddPipe(Pipe2, -1, False, False)
            ErrOut = Parent.AddPipe(Pipe3, -1, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Compares scenario and parent data field by field. Each GetStringData call advances its own
    ''' position, and CompareDataString builds the result into BuildStr.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Integer, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Integer, ByRef SepType As Integer, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Integer = -1, Optional ByRef ScenarioDataVer As Integer = 0, Optional ByRef ParentAppNum As Integer = 0, Optional ByRef ParentDataVer As Integer = 0) As String
        'ActionType as defined in CommonStrings
        '1 = Get string and set this junction to that string, then compare to parent.
        '2 = Compare to parent based on parent order, no set (ignore passed string differences) don't think I need this
        '3 = Get and set to parent. don't think I need this if get is done reguardless of set.
        '4 = Get to get parent string which becomes default for paste scenario
        'ScenarioString  strings delimited by period
        'SepType as defined in FileIO (Comma or period)

        'Local variable definitions
        Dim BuildStr As String
        Dim ScenarioData As String
        Dim ParentData As String
        Dim ScenarioDataLen As Integer
        Dim ParentDataLen As Integer

        Dim OutSource As datasourceEnum

        Dim SlotNumber As Integer

        If EXE_Mode Then On Error Resume Next

        BuildStr = ""

        ' A negative ScenarioAppNum means compare only, and both data versions are taken as this
        ' type's version.
        If ScenarioAppNum < 0 Then
            'This is compare to Parent with no get to Scenario
            ScenarioDataVer = JctTypeVerNum
            ParentDataVer = JctTypeVerNum
        End If

        'Compare junction-specific jct type data (present only if jct type not defined as unspecified (0))
        For SlotNumber = 1 To 4
            GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioDataLen, True)
            GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataLen, True)

            CompareDataString(ActionType, BuildStr, ScenarioData, ParentData, OutSource, JctTypeDataSource, ScenarioDataLen, ParentDataLen, 0)
            If ActionType = 4 And OutSource = datasourceEnum.datasourceScenario Then SetDataOrigin(SlotNumber, ScenarioName)
        Next SlotNumber


        'Not optimizable
        If Not ActionType = 3 Then
            For SlotNumber = 5 To 6
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioDataLen, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataLen, True)

                CompareDataString(ActionType, BuildStr, ScenarioData, ParentData, OutSource, JctTypeDataSource, ScenarioDataLen, ParentDataLen, 0)
                If ActionType = 4 And OutSource = datasourceEnum.datasourceScenario Then SetDataOrigin(SlotNumber, ScenarioName)
            Next SlotNumber
        End If

        'Not optimizable
        If Not ActionType = 3 Then
            For SlotNumber = 7 To 8
                GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioDataLen, True)
                GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataLen, True)

                CompareDataString(ActionType, BuildStr, ScenarioData, ParentData, OutSource, JctTypeDataSource, ScenarioDataLen, ParentDataLen, 0)
            Next SlotNumber
        End If

        'NOTE: GetsStringData moves IPos to the next item so following statements retrieve the following entries.
        GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioDataLen, True)
        GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataLen, True)

        CompareDataString(ActionType, BuildStr, ScenarioData, ParentData, OutSource, JctTypeDataSource, ScenarioDataLen, ParentDataLen, 0)
        GetStringData(ScenarioString, IPos, SepType, ScenarioData, ScenarioDataLen, True)
        GetStringData(ParentString, ParentPos, SepType, ParentData, ParentDataLen, True)

        CompareDataString(ActionType, BuildStr, ScenarioData, ParentData, OutSource, JctTypeDataSource, ScenarioDataLen, ParentDataLen, 0)

        BuildJctTypeScenarioData = BuildStr
    End Function

    Public Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        If EXE_Mode Then On Error Resume Next

    End Sub
    Private Sub Class_Initialize_Renamed()

        JctTypeName = JunctionTypeText(7)
        mvarMaxNumPipes = 3
        mvarNumMDParameters = 0
        ' This version number becomes both data versions in compare-only scenario builds.
        JctTypeVerNum = 8

    End Sub
    Public Sub New()
        MyBase.New()
        Call Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Builds the default column order: NumBefore common IDs, then the four tee/wye IDs, then
    ''' NumAfter common IDs. CommonArray is read from index 1 to NumBefore + NumAfter. Example:
    ''' NumBefore 2 and NumAfter 3 give nine columns, with 102, 105, 103 and 104 in positions 3 to 6
    ''' and CommonArray(3) to (5) in positions 7 to 9.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        Dim MDNumParams As Integer
        Dim loopindex As Integer

        If EXE_Mode Then On Error Resume Next

        'There is a common array of commonly used ID's. Next is a section for the
        'junction-specific default orders, then the common parameters that follow.

        MDNumParams = 4
        mvarNumMDParameters = NumBefore + MDNumParams + NumAfter
        ReDim mvarMDParameters(mvarNumMDParameters)

        For loopindex = 1 To NumBefore
            mvarMDParameters(loopindex) = CommonArray(loopindex)
        Next loopindex

        mvarMDParameters(NumBefore + 1) = 102
        mvarMDParameters(NumBefore + 2) = 105
        mvarMDParameters(NumBefore + 3) = 103
        mvarMDParameters(NumBefore + 4) = 104

        For loopindex = 1 To NumAfter
            mvarMDParameters(NumBefore + MDNumParams + loopindex) = CommonArray(NumBefore + loopindex)
        Next loopindex

    End Sub

    Public Sub ClearAllJctTypeMDParams()

        If EXE_Mode Then On Error Resume Next

        mvarNumMDParameters = 0
        ' Keeps the array dimensioned so later ReDim Preserve and indexing work with a count of 0.
        ReDim mvarMDParameters(1)

    End Sub

    ''' <summary>
    ''' IDs pass through unchanged.
    ''' </summary>
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer
        Dim N As Integer

        N = OldI4Param
        ConvertI4MDParam = OldI4Param

    End Function

    Private Sub Class_Terminate_Renamed()

        mvarMDStore = Nothing

    End Sub

    Public Sub finalterm()
        Class_Terminate_Renamed()
    End Sub
    ''' <summary>
    ''' Records one flow, K or pattern value for a transient time step into a ring of MaxNumSplits
    ''' slots, numbered 1 to MaxNumSplits. Calls carrying the same TimeStep fill the same slot, so
    ''' one slot collects all three pipes' flows and Ks for that step.
    ''' InitializeFlowSplitParams(False) must run first, since only that dimensions the arrays.
    ''' ParentJctIndex must point at this junction's entry in JctObj.
    ''' </summary>
    Public Sub StoreFlowSplitParams(ByVal TimeStep As Long, ByVal PipeIndex As Integer, ByVal ParamToSet As Integer, ByVal ValueDouble As Double, ByVal ValueSingle As Single, ByVal ValueInt As Integer)
        'Here we store data in arrays. We know that the user wants this if the K parameter is dynamic, or if the K parameter is steady and we are solving for a report option.
        Dim Location As Integer
        Dim PipeVariable As Integer
        Dim OutString As String

        Select Case TransKFactorCalcType
            Case TransTeeOptEnum.transteeNone
                'Then we should not even be here
                Exit Sub
            Case TransTeeOptEnum.transteeKeepSteady
                'If steady, only store the intial condition, not all other times
                If TimeStep > 0 Then Exit Sub
            Case Else
        End Select

        ' Only the junction's first three pipe indices are tracked. A value for any other pipe is
        ' dropped before a slot is claimed.
        If PipeIndex = JctObj(ParentJctIndex).PipeIndex(1) Then
            PipeVariable = 1
        ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(2) Then
            PipeVariable = 2
        ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(3) Then
            PipeVariable = 3
        Else
            Exit Sub
        End If


        'Does this K value represent another time step, or just a repeat of the last one (just another quality, but same time)
        If mvarFlowSplitTimeStep(mvarSplitPointer) <> TimeStep Or mvarSplitPointer <= 0 Then
            ' The debug line reports the slot being left, before the pointer moves. It is written
            ' only for the junction tagged by GeneralDebugValue and only for steps after 0.
            If GeneralDebugFlag = gendebugEnum.gendebugTees And GeneralDebugValue > 0 Then
                If ParentJctIndex = JctIndexFromTag(CInt(GeneralDebugValue)) Then
                    If TimeStep > 0 Then
                        FormatNum(mvarFlowSplitK1(mvarSplitPointer), 6, 0)
                        OutString = "TimeStep = " & mvarFlowSplitTimeStep(mvarSplitPointer).ToString
                        OutString = OutString & ", " & mvarPattern(mvarSplitPointer).ToString
                        OutString = OutString & ", Ks " & FormatNum(mvarFlowSplitK1(mvarSplitPointer), 6, 0) & ", " & FormatNum(mvarFlowSplitK2(mvarSplitPointer), 6, 0) & ", " & FormatNum(mvarFlowSplitK3(mvarSplitPointer), 6, 0)
                        OutString = OutString & ", Flow " & FormatNum(mvarFlowSplitFlow1(mvarSplitPointer), 6, 0) & ", " & FormatNum(mvarFlowSplitFlow2(mvarSplitPointer), 6, 0) & ", " & FormatNum(mvarFlowSplitFlow3(mvarSplitPointer), 6, 0)
                        WriteDebugLineToFile(OutString, 0, "", 8, 0, False)
                    End If
                End If
            End If
            'This is a new time step, we need to update the pointer and put upper bound on the array
            mvarSplitPointer = mvarSplitPointer + 1
            ' With MaxNumSplits 10, the 11th distinct step goes to slot 1 and the 12th to slot 2.
            ' mvarNumSplitsStored stays at 10, so once the ring is full the averages span the
            ' latest ten steps.
            If mvarSplitPointer > MaxNumSplits Then
                mvarSplitPointer = 1
            ElseIf mvarNumSplitsStored < MaxNumSplits Then
                mvarNumSplitsStored = mvarNumSplitsStored + 1
            End If
        End If

        ' The time step is written even when ParamToSet is 4 or unknown, so such a call still
        ' claims a slot.
        mvarFlowSplitTimeStep(mvarSplitPointer) = TimeStep
        Select Case ParamToSet
            Case 1 'Double values
                Select Case PipeVariable
                    Case 1
                        mvarFlowSplitFlow1(mvarSplitPointer) = ValueDouble
                    Case 2
                        mvarFlowSplitFlow2(mvarSplitPointer) = ValueDouble
                    Case 3
                        mvarFlowSplitFlow3(mvarSplitPointer) = ValueDouble
                End Select
            Case 2 'Single values
                Select Case PipeVariable
                    Case 1
                        mvarFlowSplitK1(mvarSplitPointer) = ValueSingle
                    Case 2
                        mvarFlowSplitK2(mvarSplitPointer) = ValueSingle
                    Case 3
                        mvarFlowSplitK3(mvarSplitPointer) = ValueSingle
                End Select
            Case 3 'Integer values
                ' The pattern is stored per time step, not per pipe, so the pipe matched above
                ' plays no part here.
                mvarPattern(mvarSplitPointer) = ValueInt
            Case 4
                'No flags are being passed.
        End Select

    End Sub
    ''' <summary>
    ''' True spreads slot 1 over every slot. False empties the ring and re-dimensions all arrays to
    ''' 0..10. False must run first, because until then MaxNumSplits is 0 and the arrays are not
    ''' dimensioned.
    ''' </summary>
    Public Sub InitializeFlowSplitParams(Optional ByVal InitToSteady As Boolean = True)

        Dim i As Integer

        'When setting up steady conditions, we set the dimension of array to 1 and no other value except the initial value are used.
        'We just need to make sure that it does not return values higher than it is dimensioned.


        If InitToSteady Then
            'The initial values at the first time step should be set and will be retained (all other times will be set to the same value.
            For i = 2 To MaxNumSplits
                mvarFlowSplitTimeStep(i) = mvarFlowSplitTimeStep(1)
                mvarPattern(i) = mvarPattern(1)
                mvarFlowSplitFlow1(i) = mvarFlowSplitFlow1(1)
                mvarFlowSplitFlow2(i) = mvarFlowSplitFlow2(1)
                mvarFlowSplitFlow3(i) = mvarFlowSplitFlow3(1)
                mvarFlowSplitK1(i) = mvarFlowSplitK1(1)
                mvarFlowSplitK2(i) = mvarFlowSplitK2(1)
                mvarFlowSplitK3(i) = mvarFlowSplitK3(1)
                mvarFlowSplitDP1(i) = mvarFlowSplitDP1(1)
                mvarFlowSplitDP2(i) = mvarFlowSplitDP2(1)
                mvarFlowSplitDP3(i) = mvarFlowSplitDP3(1)
            Next
            mvarNumSplitsStored = MaxNumSplits
        Else
            mvarNumSplitsStored = 0
            MaxNumSplits = 10
            mvarSplitPointer = 0
            ReDim mvarFlowSplitTimeStep(MaxNumSplits)
            ReDim mvarPattern(MaxNumSplits)
            ReDim mvarFlowSplitFlow1(MaxNumSplits)
            ReDim mvarFlowSplitFlow2(MaxNumSplits)
            ReDim mvarFlowSplitFlow3(MaxNumSplits)
            ReDim mvarFlowSplitK1(MaxNumSplits)
            ReDim mvarFlowSplitK2(MaxNumSplits)
            ReDim mvarFlowSplitK3(MaxNumSplits)
            ReDim mvarFlowSplitDP1(MaxNumSplits)
            ReDim mvarFlowSplitDP2(MaxNumSplits)
            ReDim mvarFlowSplitDP3(MaxNumSplits)
        End If

    End Sub

    ''' <summary>
    ''' Returns the K to use for a pipe under the transient K option. TempK is the K just computed
    ''' by the caller, and it comes back unchanged for the options under Case Else.
    ''' </summary>
    Public Function GetAvgFlowSplitK(ByVal PipeIndex As Integer, ByVal TempK As Single) As Single
        'This gets the average K values stored in the arrays.
        Dim i As Integer
        Dim Pipe As Integer
        Dim ReturnK As Single
        Dim OutString As String

        Select Case TransKFactorCalcType
            Case TransTeeOptEnum.transteeKFactorAvg
                ' A pipe that is not among the first three makes this function return 0, not
                ' TempK.
                If PipeIndex = JctObj(ParentJctIndex).PipeIndex(1) Then
                    Pipe = 1
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(2) Then
                    Pipe = 2
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(3) Then
                    Pipe = 3
                Else
                    'This should not happen
                    Exit Function
                End If
                ReturnK = 0
                For i = 1 To mvarNumSplitsStored
                    Select Case Pipe
                        Case 1
                            ReturnK = ReturnK + mvarFlowSplitK1(i)
                        Case 2
                            ReturnK = ReturnK + mvarFlowSplitK2(i)
                        Case 3
                            ReturnK = ReturnK + mvarFlowSplitK3(i)
                    End Select
                Next i
                ' With nothing stored the result is 0. Example: three stored Ks of 1.0, 2.0 and
                ' 3.0 give 2.0.
                If mvarNumSplitsStored > 0 Then
                    ReturnK = ReturnK / (mvarNumSplitsStored)
                End If
                GetAvgFlowSplitK = ReturnK
            Case TransTeeOptEnum.transteeLimitK
                ReturnK = TempK
                ' MaxKValue is used as the cap only when it is above 10. At 10 or less it is
                ' ignored and a fixed cap of 1,000,000 applies. With MaxKValue 50, a TempK of 80
                ' returns 50; with MaxKValue 5, a TempK of 80 returns 80.
                If MaxKValue > 10 Then
                    If ReturnK > MaxKValue Then
                        If GeneralDebugFlag = gendebugEnum.gendebugTees And GeneralDebugValue > 0 Then
                            If ParentJctIndex = JctIndexFromTag(CInt(GeneralDebugValue)) Then
                                OutString = "K limited: Changed from " & ReturnK.ToString & " to " & MaxKValue.ToString
                                WriteDebugLineToFile(OutString, 0, "", 8, 0, False)
                            End If
                        End If
                        ReturnK = MaxKValue
                    End If
                Else
                    If ReturnK > 1000000.0 Then
                        ReturnK = 1000000.0
                        If GeneralDebugFlag = gendebugEnum.gendebugTees And GeneralDebugValue > 0 Then
                            If ParentJctIndex = JctIndexFromTag(CInt(GeneralDebugValue)) Then
                                OutString = "K limited to " & ReturnK.ToString
                                WriteDebugLineToFile(OutString, 0, "", 8, 0, False)
                            End If
                        End If
                    End If
                End If
                GetAvgFlowSplitK = ReturnK
            Case TransTeeOptEnum.transteeKeepSteady
                If PipeIndex = JctObj(ParentJctIndex).PipeIndex(1) Then
                    Pipe = 1
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(2) Then
                    Pipe = 2
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(3) Then
                    Pipe = 3
                Else
                    'This should not happen
                    Exit Function
                End If
                ' KeepSteady always uses slot 1, which holds the time step 0 value kept by
                ' StoreFlowSplitParams.
                Select Case Pipe
                    Case 1
                        ReturnK = mvarFlowSplitK1(1)
                    Case 2
                        ReturnK = mvarFlowSplitK2(1)
                    Case 3
                        ReturnK = mvarFlowSplitK3(1)
                End Select
                If GeneralDebugFlag = gendebugEnum.gendebugTees And GeneralDebugValue > 0 Then
                    If ParentJctIndex = JctIndexFromTag(CInt(GeneralDebugValue)) Then
                        OutString = "K set to steady " & ReturnK.ToString
                        WriteDebugLineToFile(OutString, 0, "", 8, 0, False)
                    End If
                End If
                GetAvgFlowSplitK = ReturnK

            Case Else
                GetAvgFlowSplitK = TempK
                Exit Function
        End Select


    End Function

    ''' <summary>
    ''' Returns the flow to use for a pipe. Only the flow-average option replaces TempFlow; every
    ''' other option returns it as passed.
    ''' </summary>
    Public Function GetAvgFlowSplitFlow(ByVal PipeIndex As Integer, ByVal TempFlow As Double) As Double
        'This gets the average flow values stored in the arrays.
        Dim i As Integer
        Dim Pipe As Integer
        Dim ReturnFlow As Double

        Select Case TransKFactorCalcType
            Case TransTeeOptEnum.transteeFlowAvg
                If PipeIndex = JctObj(ParentJctIndex).PipeIndex(1) Then
                    Pipe = 1
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(2) Then
                    Pipe = 2
                ElseIf PipeIndex = JctObj(ParentJctIndex).PipeIndex(3) Then
                    Pipe = 3
                Else
                    'This should not happen
                    Exit Function
                End If
                ReturnFlow = 0
                For i = 1 To mvarNumSplitsStored
                    Select Case Pipe
                        Case 1
                            ReturnFlow = ReturnFlow + mvarFlowSplitFlow1(i)
                        Case 2
                            ReturnFlow = ReturnFlow + mvarFlowSplitFlow2(i)
                        Case 3
                            ReturnFlow = ReturnFlow + mvarFlowSplitFlow3(i)
                    End Select
                Next i
                ' With nothing stored the result is 0. A pipe that is not among the first three
                ' also returns 0.
                If mvarNumSplitsStored > 0 Then
                    ReturnFlow = ReturnFlow / (mvarNumSplitsStored)
                End If
                GetAvgFlowSplitFlow = ReturnFlow
            Case Else
                GetAvgFlowSplitFlow = TempFlow
                Exit Function
        End Select

    End Function
    ''' <summary>
    ''' Prints every slot from 1 to MaxNumSplits, filled or not.
    ''' </summary>
    Public Sub dbgPrintFlowSplitStored()
        Dim i As Integer
        Debug.Print("mvarNumSplitsStored = " & mvarNumSplitsStored.ToString)
        Debug.Print("mvarSplitPointer = " & mvarSplitPointer.ToString)
        For i = 1 To MaxNumSplits
            Debug.Print("n=" & i.ToString & " -> mvarFlowSplitFlow1 = " & mvarFlowSplitFlow1(i).ToString & " ** mvarFlowSplitFlow2 = " & mvarFlowSplitFlow2(i).ToString & " ** mvarFlowSplitFlow3 = " & mvarFlowSplitFlow3(i).ToString)
        Next

    End Sub
    Public ReadOnly Property SpecialConditionOptions() As Generic.Dictionary(Of SpecCondEnum, String)
        Get
            ' Created empty on first read; nothing in this class adds entries.
            If mvarSpecialConditionOptions Is Nothing Then mvarSpecialConditionOptions = New Generic.Dictionary(Of SpecCondEnum, String)
            Return mvarSpecialConditionOptions
        End Get
    End Property

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean
        Dim ConsistencyOK As Boolean
        ConsistencyOK = True

        Return ConsistencyOK
    End Function
End Class
