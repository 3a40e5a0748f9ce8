' Holds the separator junction's own data and moves it between a comma-led data string, edit
' grids, pop-up text and optimization scenario files. That data is a separator type, flowrate
' units, a 1-based list of named species with flowrates, an optimize flag and a cost database
' description. BuildJctTypeData writes the fields in the order ParseJctTypeData reads them, and
' BuildJctTypeScenarioData walks the same order when merging a scenario string with its parent. A
' second 1-based list of model-data parameter ids decides which columns LoadJctTypeMDHeader,
' FillJctTypeMDGrid and GetMDParameterValue produce; SetMDDefaults, SetJctTypeMDParam and
' TransferMDSettings maintain it, and MakeTempJctTypeMDSettings snapshots it so
' ResetJctTypeMDToTempSettings can restore it. JctConnectionsOK and JctPropertiesOK append entries
' to a property-definition list that GetPropertyDefinedString resets when given -2 and then reads
' back one entry per call, so the reset must come first.
Imports C1.Win.C1FlexGrid.Classic

Friend Class Separator

    ''' <summary>
    ''' A value of 0 is shown and copied as External and any other value as Internal;
    ''' JctConnectionsOK expects 2 pipes for 0 and 3 pipes otherwise.
    ''' </summary>
    Public SeparatorType As Short
    ''' <summary>
    ''' Holds a units name that is tested with UnitsExist before it is displayed; InitializeJctType
    ''' sets it to "None".
    ''' </summary>
    Public FlowrateUnits As String
    ''' <summary>
    ''' Count of species in use; the name and flowrate arrays are 1-based, so slot 0 is never used
    ''' and valid indexes run from 1 to this count.
    ''' </summary>
    Private mvarNumSpecies As Short
    Private mvarSpeciesName() As String
    Private mvarFlowRate() As Single
    Public Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Short = 0, _
                                Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

        ReturnUnits = ""
        Return 0

    End Function
    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)


    End Sub
    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

    End Sub
    Public Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Short = 0, Optional ByRef ResetFlag As Boolean = False)

    End Sub
    Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Short = 0, _
                                                Optional ByRef ValueToSet As Single = 0)

    End Sub
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ComponentData.ChangeParamsEnum, ByRef ChangeCode As ComponentData.ChangeCodeEnum, _
                                            ByRef NewSingleParam As Single, ByRef NewIntParam As Short, ByRef NewStringParam As String, _
                                            Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ComponentData.ChangeObjErrorEnum

        ' With EXE_Mode set, any runtime error below is skipped and execution resumes at the next
        ' statement, so ReturnStatus keeps whatever value it last held.
        If EXE_Mode Then On Error Resume Next

        Dim ReturnStatus As ComponentData.ChangeObjErrorEnum
        Dim IsOK As Boolean

        Dim SepType As Short

        ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrNone

        Select Case PrameterID

            ' Special condition codes are only validated here: 0 and 2 are accepted, anything else
            ' such as 1 reports an invalid value, and no field of this object is changed.
            Case ComponentData.ChangeParamsEnum.prmPipeSpecialCond
                SepType = NewIntParam
                If SepType = 0 Or SepType = 2 Then
                    ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrNone
                Else
                    ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ComponentData.ChangeParamsEnum.prmPipeOptLevel
                ' While OptimizeFlag is -1 no change is allowed and an invalid value is reported.
                If mvarOptimizeFlag <> -1 Then

                    SepType = mvarOptimizeFlag
                    ' ChangeIntegerValue gets ChangeCode, NewIntParam and a copy of the current
                    ' flag in SepType; only when it leaves ReturnStatus at chngerrNone is the
                    ' value then in SepType checked. Only 0, 2 or 3 is stored, so a result of 1
                    ' leaves the flag unchanged and returns invalid.
                    Call ChangeIntegerValue(ChangeCode, NewIntParam, SepType, ReturnStatus)
                    If ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrNone Then
                        Select Case SepType
                            Case 0, 2, 3

                                mvarOptimizeFlag = SepType
                            Case Else
                                ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            ' Any other parameter id is reported as not handled by this junction type.
            Case Else
                ReturnStatus = ComponentData.ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        Return ReturnStatus

    End Function
    ''' <summary>
    ''' Appends a species only when no existing name matches, so a repeated name is ignored and the
    ''' first flowrate given for it is kept. Example: with two species held, a new name grows both
    ''' arrays to index 3 and is stored there.
    ''' </summary>
    Public Sub AddSpecies(ByRef SpeciesName As String, ByRef Flowrate As Single)

        Dim Index As Short

        Index = GetSpeciesNumber(SpeciesName)
        If Index = 0 Then
            mvarNumSpecies = mvarNumSpecies + 1
            ReDim Preserve mvarSpeciesName(mvarNumSpecies)
            ReDim Preserve mvarFlowRate(mvarNumSpecies)
            mvarSpeciesName(mvarNumSpecies) = SpeciesName
            mvarFlowRate(mvarNumSpecies) = Flowrate
        End If

    End Sub
    ''' <summary>
    ''' Resets the count to 0 and recreates both arrays empty with slots 0 and 1; slot 1 holds
    ''' nothing meaningful until AddSpecies writes it.
    ''' </summary>
    Public Sub ClearAllSpecies()

        mvarNumSpecies = 0
        ReDim mvarSpeciesName(1)
        ReDim mvarFlowRate(1)

    End Sub
    ''' <summary>
    ''' Linear search that compares both names after passing them through ToUpperAFT. It returns the
    ''' 1-based index of the first match, or 0 when nothing matches or the list is empty, and
    ''' AddSpecies reads 0 as "not present".
    ''' </summary>
    Public Function GetSpeciesNumber(ByRef SpeciesName As String) As Short

        Dim Index As Short
        Dim LocalName As String

        LocalName = ToUpperAFT(SpeciesName)
        GetSpeciesNumber = 0
        For Index = 1 To mvarNumSpecies
            If ToUpperAFT(mvarSpeciesName(Index)) = LocalName Then
                GetSpeciesNumber = Index
                Exit For
            End If
        Next Index

    End Function
    Public ReadOnly Property NumSpecies() As Short
    Get

        NumSpecies = mvarNumSpecies

    End Get
    End Property
    ''' <summary>
    ''' Ids for the separator's own list items, starting at 101; the same numbers serve as grid row
    ''' tags, model-data parameter ids, pop-up status codes and dictionary keys.
    ''' </summary>
    Private Enum jctseparlistItems

        jctseparlistSpecialCondition = 101
        jctseparlistSeparatorType = 102
        jctseparlistFlowUnits = 103
        jctseparlistSpecies = 104
        jctseparlistOptFlag = 105
        jctseparlistCostDBDesc = 106

    End Enum
    Private mvarOptimizeFlag As Short
    ''' <summary>
    ''' ChangeJctSpecificParams only stores new values 0, 2 or 3 here and refuses any change while
    ''' this is -1; the setter itself stores any value.
    ''' </summary>
    Public Property OptimizeFlag As Short

        Get
            If EXE_Mode Then On Error Resume Next
            OptimizeFlag = mvarOptimizeFlag
        End Get

        Set(ByVal Value As Short)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set

    End Property
    Public JctCostDBDesc As String

    Private mvarNumMDParameters As Short
    Private mvarMDParameters() As Short
    ''' <summary>
    ''' Default indexed property over the 1-based model-data parameter list; an index of 0, a
    ''' negative index or one past NumMDParams returns 0 instead of raising.
    ''' </summary>
    Default Public ReadOnly Property MDParam(ByVal Index As Short) As Short
        Get
            If EXE_Mode Then On Error Resume Next
            MDParam = 0
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property NumMDParams As Short
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property
    ''' <summary>
    ''' Snapshot of the model-data parameter list, made by MakeTempJctTypeMDSettings and replayed by
    ''' ResetJctTypeMDToTempSettings.
    ''' </summary>
    Private mvarMDStore As DynamicArray

    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasCostData As Boolean
    Public JctHasConstraints As Boolean
    Public JctTypeName As String
    Public JctTypeVerNum As Short
    Public JctSupportsSpecialCondition As Boolean
    Public JctHasEvents As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctDirectionalType As Boolean
    Private mvarTransientSpecialCondition As Short
    ''' <summary>
    ''' InitializeJctType sets this to -1.
    ''' </summary>
    Public Property TransientSpecialCondition As Short

        Set(ByVal value As Short)

            mvarTransientSpecialCondition = Value

        End Set

        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range indexes, including 0, return the text "None" rather than an empty string.
    ''' </summary>
    Public ReadOnly Property SpeciesName(ByVal Index As Short) As String
        Get
            If EXE_Mode Then On Error Resume Next
            SpeciesName = ""
            If Index <= 0 Or Index > mvarNumSpecies Then
                SpeciesName = "None"
            Else
                SpeciesName = mvarSpeciesName(Index)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Out-of-range indexes return 0.
    ''' </summary>
    Public ReadOnly Property SpeciesFlowrate(ByVal Index As Short) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            SpeciesFlowrate = 0
            If Index <= 0 Or Index > mvarNumSpecies Then
                'Do Nothing
            Else
                SpeciesFlowrate = mvarFlowRate(Index)
            End If
        End Get
    End Property
    Public JctSupportsReferencePressure As Boolean
    Public ParentJctIndex As Short
    Public NumJctTypePipes As Short
    Private mvarMaxNumPipes As Short
    Public NumJctTypePopUpLines As Short

    ''' <summary>
    ''' Indexed 0 to 10; SetDataOrigin fills entries 2 through 6 with the name of the scenario that
    ''' supplied each field group.
    ''' </summary>
    Private mvarDataOrigin(10) As String
    Private mvarDataOriginDisplay(10) As String
    ''' <summary>
    ''' Property-definition list read by GetPropertyDefinedString; entries are 1-based, and a status
    ''' of 1 means defined while 0 means undefined.
    ''' </summary>
    Private mvarNumPropDefs As Short
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Short
    Public Function RemoveNonCustomData(ByRef InString As String) As String

        If EXE_Mode Then On Error Resume Next
        RemoveNonCustomData = InString

    End Function
    ''' <summary>
    ''' Works as an iterator driven by PrevLineNumber. A value of -2 clears the list and returns 0;
    ''' any other negative value counts the entries that match ReturnStatus and returns the count in
    ''' PrevLineNumber. A value of 0 or a previous index returns the next matching entry after it,
    ''' with that entry's index in PrevLineNumber, or returns 0 and an empty string when none
    ''' remain.
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Short, ByRef ReturnStatus As Short, ByRef DefinitionOnly As Boolean, ByRef DefinedString As String)

        'Returns the next defined/undefined property string. Defined/undefined status is set by the
        'Return status variable: 0 for undefined, 1 for defined, 2 for both
        Dim LocalLineNum As Short
        Dim DefinedCount As Short
        Dim Index As Short

        'Should be called with Prevlinenumber set to -2 to initialize
        If EXE_Mode Then On Error Resume Next
        ' The reset creates slots 0 to 10, all with status 0; JctConnectionsOK and JctPropertiesOK
        ' write into these slots without growing them.
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim mvarPropDefString(10)
            ReDim mvarPropDefStatus(10)
        End If

        If PrevLineNumber < 0 Then
            LocalLineNum = 1
        Else
            LocalLineNum = PrevLineNumber + 1
        End If

        ' Past the end, 0 signals completion; the -2 reset call also ends here, because the list
        ' is then empty.
        If LocalLineNum > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
        Else
            DefinedCount = 0
            For Index = LocalLineNum To mvarNumPropDefs
                ' Example with entry 1 "Pipe Connections" at status 1, entry 2 "Flowrate Units" at
                ' status 0, and ReturnStatus 0. A call with -1 skips entry 1, counts entry 2 and
                ' returns 1; a call with 0 returns "Flowrate Units = Undefined" and 2; a call with
                ' 2 returns 0 and an empty string.
                If mvarPropDefStatus(Index) = ReturnStatus Or ReturnStatus = 2 Then
                    If PrevLineNumber < 0 Then 'First count up matching status
                        DefinedCount = DefinedCount + 1
                    Else
                        If DefinitionOnly Then
                            DefinedString = mvarPropDefString(Index)
                        Else
                            If mvarPropDefStatus(Index) = 0 Then
                                DefinedString = mvarPropDefString(Index) & " = Undefined"
                            Else
                                DefinedString = mvarPropDefString(Index) & " = Defined"
                            End If
                        End If
                        PrevLineNumber = Index
                        Exit For
                    End If
                Else
                    ' During a fetch, a non-matching last entry means no later match exists, so
                    ' the end marker 0 is returned.
                    If Index = mvarNumPropDefs And PrevLineNumber >= 0 Then
                        PrevLineNumber = 0
                        DefinedString = ""
                    End If
                End If
            Next Index
            ' A value that is still negative means this was a counting call, so the count replaces
            ' the marker.
            If PrevLineNumber < 0 Then
                PrevLineNumber = DefinedCount
                DefinedString = ""
            End If
        End If

    End Sub
    ''' <summary>
    ''' Maps field numbers to origin entries: 1 goes to entry 2, 2 to entry 3, 3, 4 and 5 share
    ''' entry 4, 6 goes to entry 5 and 7 to entry 6. Any other number is ignored.
    ''' BuildJctTypeScenarioData passes 1 to 3 and 5 to 6.
    ''' </summary>
    Public Sub SetDataOrigin(ByRef SlotNumber As Short, ByRef ScenarioName As String)
        'Saves the data origin scenario number for the specified slot

        If EXE_Mode Then On Error Resume Next
        Select Case SlotNumber
            Case 1
                mvarDataOrigin(2) = ScenarioName
            Case 2
                mvarDataOrigin(3) = ScenarioName
            Case 3, 4, 5
                mvarDataOrigin(4) = ScenarioName
            Case 6
                mvarDataOrigin(5) = ScenarioName
            Case 7
                mvarDataOrigin(6) = ScenarioName
        End Select

    End Sub
    ''' <summary>
    ''' With ClearTempOnly set, only the snapshot is dropped and the live list is kept. Otherwise
    ''' the live list is emptied and rebuilt from the snapshot through SetJctTypeMDParam, which
    ''' needs an earlier MakeTempJctTypeMDSettings call; rebuilding that way also drops any repeated
    ''' id, keeping its first position.
    ''' </summary>
    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)

        'Clears the custom junction data parameters and retunr to the
        'list created by DefaultJctTypeMDParameters
        Dim Index As Short

        If EXE_Mode Then On Error Resume Next
        If ClearTempOnly Then
            mvarMDStore = Nothing
        Else
            ClearAllJctTypeMDParams()
            ' Put back all the ones that where set
            With mvarMDStore
                For Index = 1 To .NumElements
                    SetJctTypeMDParam(.Element(Index), True)
                Next Index
            End With
        End If

    End Sub
    ''' <summary>
    ''' Copies the current model-data list, in order, into a new snapshot.
    ''' </summary>
    Public Sub MakeTempJctTypeMDSettings()

        Dim Index As Short

        If EXE_Mode Then On Error Resume Next

        ' Any earlier snapshot is discarded, so the new one holds exactly the current list.
        mvarMDStore = Nothing
        mvarMDStore = New DynamicArray

        'Turn on all the model data parameters so you can make all your changes
        For Index = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(Index))
        Next Index

    End Sub
    ''' <summary>
    ''' Leaves the count at 0 with slots 0 and 1, so MDParam returns 0 for every index.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        'Initializes the custom model data parameter array

        If EXE_Mode Then On Error Resume Next
        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

    End Sub
    ''' <summary>
    ''' Only Separator Type, Number of Species and Flowrate Units write a header. For those, GridCol
    ''' is advanced before writing, so it ends on the column just filled; any other ParamNum leaves
    ''' GridCol and the grid untouched.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Short, ByRef ParamNum As Short)
        'Loads the column header for custom properties
        With LocalGrid

            If EXE_Mode Then On Error Resume Next

            Select Case ParamNum
                Case CInt(jctseparlistItems.jctseparlistSeparatorType)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Separator" & vbCrLf & "Type"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case CInt(jctseparlistItems.jctseparlistSpecies)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Number of" & vbCrLf & "Species"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case CInt(jctseparlistItems.jctseparlistFlowUnits)
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Flowrate" & vbCrLf & "Units"
                    Call SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Each handled parameter appends a tab and then its text, matching one column from
    ''' LoadJctTypeMDHeader. Missing flowrate units still append the tab so later columns stay
    ''' aligned, and unhandled ids append nothing.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        'Fills a line of the copy clipboard string with custom data parameters
        'Note that some parameters rely on external presentation data for formatting

        If EXE_Mode Then On Error Resume Next
        Select Case ParamNum
            Case CInt(jctseparlistItems.jctseparlistSeparatorType)
                If Me.SeparatorType = 0 Then
                    ClipSB.Append(vbTab & "External")
                Else
                    ClipSB.Append(vbTab & "Internal")
                End If
            Case CInt(jctseparlistItems.jctseparlistSpecies)
                ClipSB.Append(vbTab & mvarNumSpecies.ToString)
            Case CInt(jctseparlistItems.jctseparlistFlowUnits)
                If UnitsExist(Me.FlowrateUnits) Then
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(5, Me.FlowrateUnits).Trim)
                Else
                    ClipSB.Append(vbTab)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Field values come from SourceJct's separator, not from the grid text. The grid only decides
    ''' which fields are copied, through rows whose column-1 checkbox is checked and whose RowData
    ''' equals a list-item id. The result is the BadData flag, which stays False here.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        'Reads property data from the grid
        Dim Row As Short
        Dim SpcCondRow As Short
        Dim JctRowStart As Short
        Dim Index As Short

        Dim BadData As Boolean
        With SourceJct.JSeparator
            If EXE_Mode Then On Error Resume Next
            BadData = False

            For Row = 0 To GEGrid.Rows - 1

                If GEGrid.Cell(CellPropertySettings.flexcpChecked, Row, 1) = CellCheckedSettings.flexChecked Then
                    Select Case GEGrid.RowData(Row)
                        Case jctseparlistItems.jctseparlistSeparatorType
                            Me.SeparatorType = .SeparatorType

                        Case jctseparlistItems.jctseparlistFlowUnits
                            Me.FlowrateUnits = .FlowrateUnits

                        ' The species list is replaced rather than merged: it is cleared first and
                        ' rebuilt through AddSpecies, so repeated names collapse to the first one.
                        Case jctseparlistItems.jctseparlistSpecies
                            ClearAllSpecies()
                            For Index = 1 To .NumSpecies
                                AddSpecies(.SpeciesName(Index), .SpeciesFlowrate(Index))
                            Next Index

                        Case jctseparlistItems.jctseparlistOptFlag
                            Me.OptimizeFlag = .OptimizeFlag

                    End Select
                End If
            Next Row
        End With
        Return BadData
    End Function
    ''' <summary>
    ''' Adjusts the common rows and then appends the separator rows, each tagged with its list-item
    ''' id. The value returned is the result of the last grid row or header call made.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)

        Dim SepChar As String
        Dim UnitsString As String
        Dim Row As Short
        Dim RetVal As Boolean

        If EXE_Mode Then On Error Resume Next

        If DecimalSymbol <> CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            SepChar = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            SepChar = CommonStrings.GetSepTypeCharacter(sepTypeEnum.SepTypeColon)
        End If


        UnitsString = "Unspecified"

        With GEGrid
            ' Walked from the bottom up so that RemoveItem does not shift rows that have not yet
            ' been visited; the common rows end up with a single Elevation row in place of the
            ' inlet and outlet pair.
            For Row = .Rows - 1 To 0 Step -1

                If .Cell(CellPropertySettings.flexcpText, Row, 3, 0, 0) = "Inlet Elevation" Then
                    .TextMatrix(Row, 3) = "Elevation"
                ElseIf .Cell(CellPropertySettings.flexcpText, Row, 3, 0, 0) = "Outlet Elevation" Then
                    .RemoveItem(Row)
                End If
            Next Row
        End With

        RetVal = AddCheckBoxGridHeaderSection(GEGrid, "Separator Model", 0, 0, False, False)

        ' An empty species list is shown as "None" rather than 0.
        If mvarNumSpecies > 0 Then
            RetVal = AddCheckBoxGridRow(GEGrid, "Number of Species", CStr(mvarNumSpecies), 0, jctseparlistItems.jctseparlistSpecies, "", False, "")
        Else
            RetVal = AddCheckBoxGridRow(GEGrid, "Number of Species", "None", 0, jctseparlistItems.jctseparlistSpecies, "", False, "")
        End If

        If UnitsExist(Me.FlowrateUnits) Then
            RetVal = AddCheckBoxGridRow(GEGrid, "Flowrate Units", GetCustomDisplayUnit(5, Me.FlowrateUnits), 0, jctseparlistItems.jctseparlistFlowUnits, "", False, "")
        Else
            RetVal = AddCheckBoxGridRow(GEGrid, "Flowrate Units", "None", 0, jctseparlistItems.jctseparlistFlowUnits, "", False, "")
        End If

        RetVal = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)

        Call Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' Only None and No Separation get a row; any other special condition adds no row here.
        Select Case Parent.SpecialCondition
            Case SpecCondEnum.SPECIAL_NONE
                RetVal = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, jctseparlistItems.jctseparlistSpecialCondition, "", False, "")
            Case SpecCondEnum.SPECIAL_OPEN
                RetVal = AddCheckBoxGridRow(GEGrid, "Special Condition", "No Separation", 0, jctseparlistItems.jctseparlistSpecialCondition, "", False, "")
        End Select

        Return RetVal

    End Function
    ''' <summary>
    ''' Returns a fixed section header and reads no object state.
    ''' </summary>
    Public Function GetCustomHeader() As String

        GetCustomHeader = "[Separator List]"

    End Function
    ''' <summary>
    ''' Reads fields in the order BuildJctTypeData writes them: separator type, flowrate units,
    ''' species count, then one name and flowrate per species. Unless CustomJctDataOnly is set, it
    ''' then reads the optimize flag and the cost database description. IPos is passed to each read
    ''' in turn, so the reads consume the string in sequence.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Short, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Short, ByRef ErrFlag As Short, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        Dim WorkString As String
        Dim SpeciesIndex As Short
        Dim ArraySize As Short
        Dim Index As Short

        Dim IntegerTemp As Integer
        Dim SingleTemp As Single

        If EXE_Mode Then On Error Resume Next

        WorkString = DataString
        GetIntegerData(WorkString, IPos, SepType, Me.SeparatorType, ErrFlag)
        GetStringData(DataString, IPos, SepType, Me.FlowrateUnits, ErrFlag, True)
        GetIntegerData(DataString, IPos, SepType, ArraySize, ErrFlag)
        ' Species are appended to whatever list is already held, because nothing here clears it,
        ' and AddSpecies skips a name already present; a count of 0 skips the loop.
        For SpeciesIndex = 1 To ArraySize
            GetStringData(DataString, IPos, SepType, WorkString, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, SingleTemp, ErrFlag)
            Call Me.AddSpecies(WorkString, SingleTemp)
        Next SpeciesIndex
        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetStringData(DataString, IPos, SepType, WorkString, ErrFlag, True)
            ' The description passes through AddFluidComma here and through RemoveFluidComma in
            ' BuildJctTypeData.
            Me.JctCostDBDesc = AddFluidComma(WorkString, True)
        End If

    End Sub
    ''' <summary>
    ''' Returns the type name and maximum pipe count through the ByRef arguments and sets SpcCond to
    ''' 0. It then resets this object's data to defaults: no species, type 0, units "None", optimize
    ''' flag 0 and a cost description covering all databases.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Short, ByRef SpcCond As Short)

        'Use the Sub New for the super class to initialize the properties
        If EXE_Mode Then On Error Resume Next
        JctName = Me.JctTypeName

        MaxNumPipes = mvarMaxNumPipes

        SpcCond = 0

        mvarNumSpecies = 0
        ReDim mvarSpeciesName(1)
        Me.SeparatorType = 0
        Me.FlowrateUnits = "None"
        mvarOptimizeFlag = 0
        Me.JctCostDBDesc = "All Cost Databases"

        ' Capability flags: cost data and special conditions are supported; pipe values,
        ' restricted area, constraints, transient data, events, direction and reference pressure
        ' are not.
        Me.JctHasPipeValues = False
        Me.JctHasRestrictedArea = False
        Me.JctHasCostData = True
        Me.JctHasConstraints = False
        Me.JctSupportsSpecialCondition = True
        Me.JctSupportsTransientData = False
        Me.JctHasEvents = False
        Me.JctDirectionalType = False
        Me.JctSupportsReferencePressure = False
        Me.TransientSpecialCondition = -1

    End Sub
    Public Sub TransientUpdate()
    End Sub
    ''' <summary>
    ''' Every field, including the first, is preceded by a comma. Example: type 1, units "kg/s", one
    ''' species "Water" at 2.5 and CustomJctDataOnly False give the fields 1, kg/s, 1, Water, 2.5,
    ''' the optimize flag and the cost description, with numbers as formatted by CDecimalWrite.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        'Converts internal data to data strings for up to 2 junctions
        Dim Key As String
        Dim Index As Short

        Dim NumPipes As Short

        If EXE_Mode Then On Error Resume Next
        Key = ""

        Key = Key & "," & CDecimalWrite(SeparatorType)
        Key = Key & "," & FlowrateUnits.Trim
        Key = Key & "," & CDecimalWrite(mvarNumSpecies)

        ' The count written just before this loop tells ParseJctTypeData and
        ' BuildJctTypeScenarioData how many name and flowrate pairs follow.
        For Index = 1 To mvarNumSpecies
            Key = Key & "," & mvarSpeciesName(Index).Trim
            Key = Key & "," & CDecimalWrite(mvarFlowRate(Index))
        Next Index
        If Not CustomJctDataOnly Then
            Key = Key & "," & CDecimalWrite(mvarOptimizeFlag)
            Key = Key & "," & RemoveFluidComma(Me.JctCostDBDesc, "", True)
        End If
        BuildJctTypeData = Key

    End Function

    ''' <summary>
    ''' Builds 1-based text lines and stores their count in NumJctTypePopUpLines. TypeFlag 2 also
    ''' lists fields at their defaults (special condition None, zero species, no units); other
    ''' values list only No Separation, a non-empty species list and defined units. At most three of
    ''' the ten slots are filled.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Short, ByRef Parent As JunctionCommon)

        'Fills either the tooltip or edit grid information
        Dim Index As Short
        Dim JctRowStart As Short
        Dim Key As String

        If EXE_Mode Then On Error Resume Next
        Key = "Unspecified"

        Dim MaxLines As Short = 10

        Dim PopUpLines(MaxLines) As String
        Dim PopUpStatus(MaxLines) As Short
        Index = 0

        Select Case Parent.SpecialCondition
            Case SpecCondEnum.SPECIAL_NONE
                If TypeFlag = 2 Then
                    Index = Index + 1
                    PopUpLines(Index) = "Special Condition: None"
                    PopUpStatus(Index) = jctseparlistItems.jctseparlistSpecialCondition
                End If
            Case SpecCondEnum.SPECIAL_OPEN
                Index = Index + 1
                PopUpLines(Index) = "Special Condition: No Separation"
                PopUpStatus(Index) = jctseparlistItems.jctseparlistSpecialCondition
        End Select

        If mvarNumSpecies > 0 Then
            Index = Index + 1
            PopUpStatus(Index) = jctseparlistItems.jctseparlistSpecies
            PopUpLines(Index) = "Number of Species= " & CStr(mvarNumSpecies)
        Else
            If TypeFlag = 2 Then
                Index = Index + 1
                PopUpStatus(Index) = jctseparlistItems.jctseparlistSpecies
                PopUpLines(Index) = "Number of Species= 0"
            End If
        End If

        If UnitsExist(Me.FlowrateUnits) Then
            Index = Index + 1
            PopUpStatus(Index) = CShort(jctseparlistItems.jctseparlistFlowUnits)
            PopUpLines(Index) = "Flowrate Units= " & GetCustomDisplayUnit(5, Me.FlowrateUnits)
        Else
            If TypeFlag = 2 Then
                Index = Index + 1
                PopUpStatus(Index) = CShort(jctseparlistItems.jctseparlistFlowUnits)
                PopUpLines(Index) = "Flowrate Units= None"
            End If
        End If

        NumJctTypePopUpLines = Index
        Return PopUpLines

    End Function

    ''' <summary>
    ''' Adds the four separator ids with their labels; Dictionary.Add throws on a key already
    ''' present, and that error is skipped only when EXE_Mode is set.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As System.Collections.Generic.Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next
        With LocalDictionary
            .Add(CInt(jctseparlistItems.jctseparlistSpecialCondition), "Special Condition")
            .Add(CInt(jctseparlistItems.jctseparlistSeparatorType), "Separator Type")
            .Add(CInt(jctseparlistItems.jctseparlistSpecies), "Number of Species")
            .Add(CInt(jctseparlistItems.jctseparlistFlowUnits), "Flowrate Units")
        End With

    End Sub
    ''' <summary>
    ''' True when the id is present anywhere in the model-data list.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean

        Return MDParamIndex(iMDParam) > 0

    End Function

    ''' <summary>
    ''' Sets every item's checked state to match the model-data list, which also unchecks items that
    ''' are not in it.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)

        With LocalList
            For Index As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(Index, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(Index).Value))
            Next Index
        End With

    End Sub

    Public Sub FillJctTypeMDSelection(ByRef LocalList As RENVEVIACheckedListBox, ByRef InsertLineNum As Short)

        'This puts the menu entries in LocalList and then calls the code at the bottom of this sub to
        'modify the checked status
        Dim Index As Short

        If EXE_Mode Then On Error Resume Next
        With LocalList
        End With

        'Modify the checked status of the items in the menu to indicate which have been
        'selected by this optimization scenario
        With LocalList
            ' Unlike SelectJctTypeMDParamsInListBox, this loop only checks items and never
            ' unchecks one that is already checked.
            For Index = 0 To .RENVEVIAList.Count - 1
                If MDParamIndex(LocalList.RENVEVIAList(Index).Value) > 0 Then .SetItemChecked(Index, True)
            Next Index
        End With

    End Sub

    ''' <summary>
    ''' Returns display text for the three separator ids; the species id gives "N/A", and any other
    ''' id leaves the result as Nothing.
    ''' </summary>
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As String

        'Converts the value of the specified ModelDataID into a string
        'PropValueString is developed outside this routine

        Select Case ModelDataID
            Case CInt(jctseparlistItems.jctseparlistSeparatorType)
                If Me.SeparatorType = 0 Then
                    GetMDParameterValue = "External"
                Else
                    GetMDParameterValue = "Internal"
                End If
            Case CInt(jctseparlistItems.jctseparlistSpecies)
                GetMDParameterValue = "N/A"
            Case CInt(jctseparlistItems.jctseparlistFlowUnits)
                If UnitsExist(Me.FlowrateUnits) Then
                    GetMDParameterValue = GetCustomDisplayUnit(5, Me.FlowrateUnits).Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If
        End Select

    End Function
    ''' <summary>
    ''' Adding an id that is already present, or removing one that is absent, changes nothing.
    ''' Removal shifts later ids down one place: removing 103 from 102, 103, 104 copies 104 into
    ''' slot 2, drops the count to 2 and leaves 102, 104 in order.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Short, ByRef Selected As Boolean)

        'Adds or removes (as requested) the specified parameter to the array of MD parameters
        Dim Index As Short
        Dim Offset As Short

        If EXE_Mode Then On Error Resume Next
        'Find out if the param has aready been added
        Index = MDParamIndex(Param)

        If Selected And Index = 0 Then          'If selected and not yet added increment the array
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And Index > 0 Then
            For Offset = Index + 1 To mvarNumMDParameters
                mvarMDParameters(Offset - 1) = mvarMDParameters(Offset)
            Next Offset
            mvarNumMDParameters = mvarNumMDParameters - 1

            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub
    ''' <summary>
    ''' Returns the 1-based position of the first occurrence, or 0 when the id is absent;
    ''' SetJctTypeMDParam relies on 0 meaning "not in the list".
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Short) As Short

        'Returns which place in the array of MDParams has the passed param
        Dim Index As Short

        If EXE_Mode Then On Error Resume Next
        MDParamIndex = 0
        For Index = 1 To mvarNumMDParameters
            If mvarMDParameters(Index) = Param Then
                MDParamIndex = CShort(Index)
                Exit For
            End If
        Next Index

    End Function
    ''' <summary>
    ''' Copies only from another separator junction; any other junction type leaves this object
    ''' unchanged. Species are rebuilt through AddSpecies, and the optimize flag is copied by
    ''' CopyOptimizationData.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)
        'Copies the data from one model to this one

        Dim Index As Short
        Dim SpeciesName As String
        Dim Flowrate As Single

        If EXE_Mode Then On Error Resume Next
        If OtherJct.JctType = JunctionTypeEnum.SEPARATOR_JCT Then
            With OtherJct.JSeparator
                Me.SeparatorType = .SeparatorType
                Me.FlowrateUnits = .FlowrateUnits
                Call ClearAllSpecies()
                For Index = 1 To .NumSpecies
                    SpeciesName = .SpeciesName(Index)
                    Flowrate = .SpeciesFlowrate(Index)
                    AddSpecies(SpeciesName, Flowrate)
                Next Index
                CopyOptimizationData(OtherJct.JSeparator)

            End With
        End If

    End Sub
    ''' <summary>
    ''' Copies only the optimize flag, without the 0, 2 or 3 check that ChangeJctSpecificParams
    ''' applies.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherSeparator As Separator)

        If EXE_Mode Then On Error Resume Next
        With OtherSeparator
            mvarOptimizeFlag = .OptimizeFlag
        End With

    End Sub
    ''' <summary>
    ''' Type 0 needs exactly 2 pipes, with pipe 1 positive and pipe 2 of opposite sign: 5 and -7
    ''' pass because the signs sum to 0, while -5 and 7 fail on pipe 1. Other types need exactly 3
    ''' pipes, with pipes 1 and 2 of opposite signs, pipe 1 nonzero and pipe 3 zero or negative.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        'Checks that there are exactly 2 pipes and that the first pipe is on the left
        'and the second is on the right
        Dim TestCounter As Short
        JctConnectionsOK = True  'Default value is true

        If Me.SeparatorType = 0 Then
            If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
            If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) <= 0 Then JctConnectionsOK = False
        Else
            If Parent.NumberOfPipes <> 3 Then JctConnectionsOK = False
            If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
            If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False
            If Math.Sign(Parent.PipeNumber(3)) > 0 Then JctConnectionsOK = False
        End If

        NumJctTypePipes = Parent.NumberOfPipes

        ' Each call appends a "Pipe Connections" entry, with status 1 when the check passed and 0
        ' otherwise, into the slots created by the -2 reset in GetPropertyDefinedString.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If


    End Function
    ''' <summary>
    ''' Missing flowrate units only add an entry to the property-definition list. Its status is left
    ''' at 0 from the reset, so it reads back as Undefined, and the return value depends only on the
    ''' species flowrates.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

        Dim Index As Short
        Dim WFPMethodOK As String

        JctPropertiesOK = True

        'Check that the flowrate units are set
        If Not UnitsExist(Me.FlowrateUnits) Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Flowrate Units"
        End If

        For Index = 1 To mvarNumSpecies
            ' A flowrate below 0 fails unless it is exactly -1, so -1 and 0 pass while -0.5 fails.
            If mvarFlowRate(Index) < 0 And mvarFlowRate(Index) <> -1 Then
                JctPropertiesOK = False
            End If
        Next Index

    End Function

    ''' <summary>
    ''' Builds the default list from the first NumBefore common ids, then the three separator ids,
    ''' then NumAfter more common ids, reading CommonArray 1-based. Example: NumBefore 2 and
    ''' NumAfter 1 give six entries: common 1, common 2, 102, 104, 103, common 3.
    ''' </summary>
    Public Sub SetMDDefaults(ByRef CommonArray() As Integer, ByRef NumBefore As Integer, ByRef NumAfter As Integer)

        Dim Index As Short
        If EXE_Mode Then On Error Resume Next
        Dim LocalDefault As Short = 3

        mvarNumMDParameters = CShort(NumBefore + LocalDefault + NumAfter)
        ReDim mvarMDParameters(mvarNumMDParameters)

        For Index = 1 To NumBefore
            mvarMDParameters(Index) = CommonArray(Index)
        Next Index

        'Identify the parameters unique to this component
        mvarMDParameters(NumBefore + 1) = CShort(jctseparlistItems.jctseparlistSeparatorType)
        mvarMDParameters(NumBefore + 2) = CShort(jctseparlistItems.jctseparlistSpecies)
        mvarMDParameters(NumBefore + 3) = CShort(jctseparlistItems.jctseparlistFlowUnits)

        For Index = 1 To NumAfter
            mvarMDParameters(NumBefore + LocalDefault + Index) = CShort(CommonArray(NumBefore + Index))
        Next Index

    End Sub
    ''' <summary>
    ''' Reads the scenario and parent strings in step, field by field in BuildJctTypeData's order,
    ''' and passes each pair to CompareDataString together with ReturnString, which is returned at
    ''' the end. When ActionType is 4 and a field's final source is the scenario, SetDataOrigin
    ''' records ScenarioName under that field's number.
    ''' </summary>
    Public Function BuildJctTypeScenarioData(ByRef ActionType As Short, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef NumScenarioPipes As Short, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef NumParentPipes As Short, ByRef SepType As Short, ByRef JctTypeDataSource As datasourceEnum, Optional ByRef ScenarioName As String = "", Optional ByRef ScenarioAppNum As Short = -1, Optional ByRef ScenarioDataVer As Short = 0, Optional ByRef ParentAppNum As Short = 0, Optional ByRef ParentDataVer As Short = 0) As String

        'Builds the scenario data for an optimization scenario file
        Dim ReturnString As String
        Dim ScenarioVal As String
        Dim ParentVal As String
        Dim ScenarioValStatus As Short
        Dim ParentValStatus As Short
        Dim NumScenarioArrayVars As Short
        Dim NumParentArrayVars As Short
        Dim DataStatus As datasourceEnum
        Dim FinalStatus As datasourceEnum
        Dim ArrayIndex As Short
        Dim RetVal As Integer
        Dim NumScenarioExtraLines As Short
        Dim NumParentExtraLines As Integer

        If EXE_Mode Then On Error Resume Next

        ReturnString = ""
        ' Without a scenario application number, both data versions take this type's version
        ' number, which is set to 8 on construction.
        If ScenarioAppNum < 0 Then ScenarioDataVer = JctTypeVerNum
        If ScenarioAppNum < 0 Then ParentDataVer = JctTypeVerNum

        For ArrayIndex = 1 To 3
            Call GetStringData(ScenarioString, IPos, SepType, ScenarioVal, ScenarioValStatus, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentVal, ParentValStatus, True)
            ' The third field is the species count, which SetCounterFieldInfo receives together
            ' with the array-count variables before it is compared; the first two fields pass a
            ' parent array count of 0.
            If ArrayIndex = 3 Then
                Call SetCounterFieldInfo(ActionType, 1, NumScenarioArrayVars, IPos, ScenarioString, NumScenarioExtraLines, ParentPos, ParentString, SepType, ScenarioVal, ParentVal, ScenarioValStatus, NumParentArrayVars, 0)
            Else
                NumParentArrayVars = 0
            End If

            Call CompareDataString(ActionType, ReturnString, ScenarioVal, ParentVal, FinalStatus, JctTypeDataSource, ScenarioValStatus, ParentValStatus, NumParentArrayVars)
            If ActionType = 4 And FinalStatus = datasourceEnum.datasourceScenario Then
                Call SetDataOrigin(ArrayIndex, ScenarioName)
            End If
        Next ArrayIndex

        ' Handles the variable-length species part that follows the count, using the array counts
        ' left after the third field.
        Call CompareVariableDataString(ActionType, 1, AFTParameterEnum.datalistSeparatorType, 2, ReturnString, NumScenarioArrayVars, IPos, ScenarioString, NumScenarioExtraLines, ParentPos, ParentString, SepType, JctTypeDataSource, ScenarioName, NumParentArrayVars, False, -999)

        ' When ActionType is 3, the method stops after the species data, so the optimize flag and
        ' cost description (fields 5 and 6) are neither read nor compared.
        If ActionType <> 3 Then
            For ArrayIndex = 5 To 6
                Call GetStringData(ScenarioString, IPos, SepType, ScenarioVal, ScenarioValStatus, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentVal, ParentValStatus, True)
                Call CompareDataString(ActionType, ReturnString, ScenarioVal, ParentVal, FinalStatus, JctTypeDataSource, ScenarioValStatus, ParentValStatus, 0)
                If ActionType = 4 And FinalStatus = datasourceEnum.datasourceScenario Then
                    Call SetDataOrigin(ArrayIndex, ScenarioName)
                End If
            Next ArrayIndex

        End If
        Return ReturnString

    End Function
    ''' <summary>
    ''' Replaces this object's model-data list with a copy of the list on AllJctTypeObj.JSeparator,
    ''' read through NumMDParams and MDParam.
    ''' </summary>
    Public Sub TransferMDSettings()

        'Copies the global model data parameter array
        Dim Index As Short

        If EXE_Mode Then On Error Resume Next
        With AllJctTypeObj.JSeparator
            mvarNumMDParameters = .NumMDParams

            ReDim mvarMDParameters(mvarNumMDParameters)
            For Index = 1 To mvarNumMDParameters
                mvarMDParameters(Index) = .MDParam(Index)
            Next Index

        End With

    End Sub
    Public Sub TransferNonCustomJctType(ByRef CustJct As CustomJct)

        If EXE_Mode Then On Error Resume Next
    End Sub
    Public Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        ConvertI4MDParam = OldI4Param

    End Function
    ''' <summary>
    ''' Sets the type name from JunctionTypeText, a two-pipe maximum that InitializeJctType hands
    ''' back, an empty model-data list and type version 8.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        JctTypeName = ComponentData.JunctionTypeText(26)
        mvarMaxNumPipes = 2

        mvarNumMDParameters = 0

        JctTypeVerNum = 8

    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()

        mvarMDStore = Nothing

    End Sub

#Region "New Class Methods"
    Private mvarSpecialConditionOptions As System.Collections.Generic.Dictionary(Of SpecCondEnum, String)
    ''' <summary>
    ''' Created on first read and reused afterwards; its two labels match the special condition
    ''' texts used in FillJctTypeGrid and FillJctTypePopUp.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions As System.Collections.Generic.Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                'Fill with names corresponding to possible special conditions
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN, "No Separation")
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property
#End Region
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean

        Return True

    End Function
End Class
