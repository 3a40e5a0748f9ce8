' Builds the per-junction design requirement table on the output window and posts a message for
' each violated requirement, alongside small lookups used by the optimization module.
' DispJctConstraintOutput works in a fixed order. It picks the constraint manager for the junction
' type, collects the junctions to show, gives each constraint set that those junctions use a block
' of grid columns, and computes one value per junction and parameter. It then fills, colors and
' scrolls the grid. Results pass between these steps through parallel 1-based arrays indexed by
' junction position k and grid column, so the column map must exist before any values are
' computed. The other functions check range-set membership, decode cost-per codes, find CV and
' pump lists by name, and test the ConstraintValue array for a violation.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Module Optimization_Mod

    ''' <summary>
    ''' Values scanned by ConstraintViolated for their maximum. Only that function reads them in
    ''' this module.
    ''' </summary>
    Private ConstraintValue() As Double


    ''' <summary>
    ''' Count of CV lists in the project. GetCVListIndex searches CVLists from this index down to 1.
    ''' </summary>
    Friend NumberOfProjectCVLists As Integer
    Friend CVLists() As CVListData
    ''' <summary>
    ''' Count of pump lists. GetPumpListIndex searches PumpLists from this index down to 1.
    ''' </summary>
    Friend NumberOfProjectPumpLists As Integer
    Friend PumpLists() As PumpListData
    Friend NumberOfProjectJctLists As Integer
    Friend JctLists() As JctListData


    ''' <summary>
    ''' Fills the constraint grid for one junction type. JctIndexFromRow gives the junction index
    ''' for each row position, so the grid rows follow that order. A ShowJctType of 0 selects
    ''' junctions that use the general constraints.
    ''' </summary>
    Friend Sub DispJctConstraintOutput(ByRef ShowJctType As Integer, ByRef JctIndexFromRow() As Integer)
        ' In EXE_Mode a failing statement is skipped and execution continues with the next one, so
        ' later steps can run on partly filled arrays.
        If EXE_Mode Then On Error Resume Next


        ' Nothing is shown or reported unless automated sizing is in use somewhere.
        If Not IsAutomatedSizingUsedAny() Then Exit Sub

        Dim i, j, k, l As Integer
        Dim m, n As Integer
        Dim ConstraintNameList() As String
        Dim RWConstraintLocation As Integer
        ' Set to 1, so only constraint sets used by a listed junction get columns. A value of 0
        ' would give every set columns.
        Dim ConstraintOrderType As Integer = 1
        Dim MinCount, MaxCount As Integer
        Dim MaxGridCount As Integer
        Dim iStr, jStr, kStr, lstr As String
        Dim VarName As String
        Dim ConstraintMgr As DesignRequirementMgr
        Dim NumConstraints As Integer
        Dim ConstraintType As Integer
        Dim ConstraintValueOrig As Double
        Dim ConstraintUnitsOrig As String
        Dim ConstraintUnitType As Integer
        Dim ConstraintValueInOutputUnits As Double
        Dim ContinuousConstraintStatus As Integer
        Dim ConstraintViolationOrder As Integer
        Dim ConstraintLabelLoc As Long
        Dim ConstraintColor As System.Drawing.Color
        Dim JctType, JctNum As Integer
        Dim MinMaxConstraintValue(,) As Double
        Dim MinConstraintValue, MaxConstraintValue As Double
        Dim ConstraintNumber As Integer
        Dim ConstraintNumFoundValue As Integer
        Dim ViolationFound As Long
        ' Stays False in this routine, so each cell gets a formatted number instead of a Used,
        ' Active or Violated label.
        Dim GetInputValue As Boolean = False

        Dim GridRow As Integer
        Dim JctIndexAll() As Integer
        Dim NumJctsWithConstraints As Integer
        Dim JctIndexAllWithConstraints() As Integer
        Dim JctIsClosed() As Boolean
        Dim JctDesignReqNameAll() As String
        Dim JctDesignReqExistAll() As Boolean
        Dim JctNumber() As Integer
        Dim ConstraintValueExists(,) As Integer
        Dim JctNumberArray() As String
        Dim JctOuptutInfo() As String
        Dim ConstraintToSetMap() As Integer
        Dim ConstraintToParamMap() As Integer
        Dim MaxConstraintValue2() As Double
        Dim tmpArray() As Double
        Dim GridConstraintLocation() As Integer
        Dim NumConstraintSetsWithJctWithConstraints As Integer
        Dim eCol, Jct, JctJctInEditSet, ConstraintSet, ConstraintParam As Integer
        Dim AJunction As JunctionCommon
        Dim JctHasConstraintsToShow As Boolean
        Dim ConstraintsRange As String

        Dim JctString As String
        Dim JctConstraintSet As Integer
        Dim ViolationMessage As List(Of String)

        ' Control valves and pumps have their own managers. Every other type, including 0, uses
        ' the general junction constraints.
        Select Case ShowJctType
            Case JunctionTypeEnum.CONTROL_VALVE
                ConstraintMgr = CVConstraints

            Case JunctionTypeEnum.PUMP
                ConstraintMgr = PumpConstraints
            Case Else
                ConstraintMgr = JctConstraints
        End Select


        ' The grid is hidden before any work, even in batch mode, and is only refilled later when
        ' not in batch mode.
        FORMOutput.GRDLST_JunctionConstraints(ShowJctType).Visible = False

        ' With no constraint sets at all, the grid is reduced to a single empty cell and no
        ' violation messages are posted.
        If ConstraintMgr.NumConstraintSets = 0 Then
            If Not BatchMode Then
                With FORMOutput.GRDLST_JunctionConstraints(ShowJctType)
                    .Clear()
                    .Rows = 1
                    .Cols = 1
                End With
            End If
            Exit Sub
        End If

        'Get list of Junctions with constraint set
        NumJctsWithConstraints = 0
        ' Sized for the worst case here and trimmed with ReDim Preserve once the real count is
        ' known.
        ReDim JctIndexAllWithConstraints(MaxJctIndex)
        ReDim JctIsClosed(MaxJctIndex)

        For Jct = 1 To MaxJctIndex
            JctNum = JctIndexFromRow(Jct)
            JctHasConstraintsToShow = False
            With JctObj(JctNum)
                ' A junction qualifies either by matching the requested type and having
                ' constraints, or, when type 0 is requested, by using the general constraints.
                ' Either way it must be marked to show in output.
                If (.JctType = ShowJctType) And .ShowInOutput And .SpecificJunctionType.JctHasConstraints Then
                    JctHasConstraintsToShow = True
                ElseIf (ShowJctType = 0) And .JctUsesGeneralConstraints And .ShowInOutput Then
                    JctHasConstraintsToShow = True
                End If
                If JctHasConstraintsToShow Then
                    ' Junctions that are not closed are listed outright. Closed ones, where
                    ' JctClosedBy is filled, are listed only if at least one of their parameters
                    ' is valid while closed.
                    If (.SpecificJunctionType.NumConstraints > 0) And String.IsNullOrEmpty(.JctClosedBy) Then
                        NumJctsWithConstraints = NumJctsWithConstraints + 1
                        JctIndexAllWithConstraints(NumJctsWithConstraints) = JctNum
                        JctIsClosed(NumJctsWithConstraints) = False
                    ElseIf (.SpecificJunctionType.NumConstraints > 0) Then
                        JctHasConstraintsToShow = False
                        For i = 1 To .SpecificJunctionType.NumConstraints
                            ' A name with no matching set returns 0 or less and is skipped.
                            ConstraintSet = ConstraintMgr.GetConstraintSetIndex(.SpecificJunctionType.ConstraintName(i))
                            If ConstraintSet > 0 Then
                                For j = 1 To ConstraintMgr.ConstraintSet(ConstraintSet).NumConstraintParams
                                    With ConstraintMgr.ConstraintSet(ConstraintSet)
                                        If ConstraintMgr.ConstraintValidClosed(.ConstraintIndex(j)) Then
                                            JctHasConstraintsToShow = True
                                            ' This leaves only the inner parameter loop. The Exit
                                            ' For at the outer level stops after the first
                                            ' qualifying set, so a junction is never listed twice.
                                            Exit For
                                        End If
                                    End With
                                Next j
                                If JctHasConstraintsToShow Then
                                    NumJctsWithConstraints = NumJctsWithConstraints + 1
                                    JctIndexAllWithConstraints(NumJctsWithConstraints) = JctNum
                                    ' Records that this junction is closed, so the value pass
                                    ' evaluates only the parameters valid when closed.
                                    JctIsClosed(NumJctsWithConstraints) = True
                                    Exit For
                                End If
                            End If
                        Next i

                    End If
                End If
            End With
        Next Jct

        'Get All of the Constraint names that may be used by any of the Junctions in JctIndexAllWithConstraints that have constraints
        ReDim GridConstraintLocation(ConstraintMgr.NumConstraintSets)

        ' Columns are assigned in set order. For example, set A with 2 parameters used by a
        ' junction, set B with 3 unused, and set C with 1 used give A columns 1-2, B -1 and C
        ' column 3, with NumConstraints 3.
        NumConstraints = 0
        For i = 1 To ConstraintMgr.NumConstraintSets
            If ConstraintOrderType = 0 Then
                GridConstraintLocation(i) = NumConstraints + 1
                NumConstraints = NumConstraints + ConstraintMgr.ConstraintSet(i).NumConstraintParams
            Else
                JctHasConstraintsToShow = False
                With ConstraintMgr.ConstraintSet(i)
                    For k = 1 To NumJctsWithConstraints
                        JctNum = JctIndexAllWithConstraints(k)
                        ' A positive result means the junction uses the set, and that index is its
                        ' own position for the set.
                        JctConstraintSet = JctObj(JctNum).SpecificJunctionType.GetConstraintIndexForJunction(.SetName)
                        If JctConstraintSet > 0 Then
                            JctHasConstraintsToShow = True
                            Exit For
                        End If
                    Next k
                    If JctHasConstraintsToShow Then
                        GridConstraintLocation(i) = NumConstraints + 1
                        NumConstraints = NumConstraints + .NumConstraintParams
                    Else
                        ' -1 marks a set that gets no columns. Later loops skip it by testing for
                        ' a value greater than 0.
                        GridConstraintLocation(i) = -1
                    End If
                End With
            End If
        Next i

        ' If no junction or no column survived the filters, the grid is cleared and the routine
        ' exits without posting messages.
        If (NumJctsWithConstraints = 0) Or (NumConstraints = 0) Then
            If Not BatchMode Then
                With FORMOutput.GRDLST_JunctionConstraints(ShowJctType)
                    .Clear()
                    .Rows = 1
                    .Cols = 1
                End With
            End If
            Exit Sub
        End If

        ReDim Preserve JctIndexAllWithConstraints(NumJctsWithConstraints)
        ReDim Preserve JctIsClosed(NumJctsWithConstraints)


        ReDim JctNumber(NumJctsWithConstraints)
        ReDim JctNumberArray(NumJctsWithConstraints)
        ReDim JctOuptutInfo(NumJctsWithConstraints)
        ' Rows are junction positions k and columns are grid columns, both 1-based. Column 0 of
        ' the name list holds the junction header.
        ReDim MinMaxConstraintValue(NumJctsWithConstraints, NumConstraints)
        ReDim ConstraintValueExists(NumJctsWithConstraints, NumConstraints)

        ' These maps let the violation pass turn a grid column back into its constraint set and
        ' parameter.
        ReDim ConstraintToSetMap(NumConstraints)
        ReDim ConstraintToParamMap(NumConstraints)

        jStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Used")
        kStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Active")
        lstr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Violated")


        With ConstraintMgr

            ReDim ConstraintNameList(NumConstraints)
            ' The header is translated only when an output language is chosen.
            If LanguageObj.OutputLanguage > 0 Then
                ConstraintNameList(0) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
            Else
                ConstraintNameList(0) = "Jct"
            End If

            For i = 1 To ConstraintMgr.NumConstraintSets
                If (GridConstraintLocation(i) > 0) Then
                    With ConstraintMgr.ConstraintSet(i)
                        For j = 1 To .NumConstraintParams
                            ' A set's parameters fill consecutive columns from its starting
                            ' column. In the example above, set C's first parameter lands at 3 + 1
                            ' - 1 = 3.
                            RWConstraintLocation = GridConstraintLocation(i) + j - 1
                            iStr = ConstraintMgr.ConstraintTypeName(.ConstraintIndex(j))
                            iStr = LanguageObj.GetLangString(LangGroupEnum.langgroupCONSTRAINTS, iStr)

                            ' The sign of this value picks the header form. A negative value gives
                            ' "> limit", a positive one gives "< limit", and zero gives the bare
                            ' limit. The set name in brackets follows.
                            Select Case ConstraintMgr(.ConstraintIndex(j))
                                Case Is < 0
                                    iStr = iStr & vbNewLine & "> " & .ConstraintValue(j) & " " & GetCustomDisplayUnit(.ConstraintUnitType(j), .ConstraintUnits(j))
                                Case Is > 0
                                    iStr = iStr & vbNewLine & "< " & .ConstraintValue(j) & " " & GetCustomDisplayUnit(.ConstraintUnitType(j), .ConstraintUnits(j))
                                Case Else
                                    iStr = iStr & vbNewLine & .ConstraintValue(j) & " " & GetCustomDisplayUnit(.ConstraintUnitType(j), .ConstraintUnits(j))
                            End Select
                            iStr = iStr & vbNewLine & "[" & .SetName & "]"
                            ConstraintNameList(RWConstraintLocation) = iStr

                            ConstraintToSetMap(RWConstraintLocation) = i
                            ConstraintToParamMap(RWConstraintLocation) = j
                        Next j
                    End With
                End If
            Next i
        End With


        If Not BatchMode Then
            For k = 1 To NumJctsWithConstraints
                ' Each row starts as NumConstraints tab characters. Text is inserted after the Nth
                ' tab, so each value lines up with its column and empty cells stay blank.
                JctOuptutInfo(k) = New String(ControlChars.Tab, NumConstraints)
                JctNum = JctIndexAllWithConstraints(k)
                JctNumber(k) = JctObj(JctNum).Number
                JctNumberArray(k) = Format(JctNumber(k), "###0")
                ' A SpecialCondition of 1 puts the workspace's closed-junction symbol before the
                ' number.
                If JctObj(JctNum).SpecialCondition = 1 Then JctNumberArray(k) = ComponentData.WorkspacePref.ClosedJctSymbol.ToString.Trim & JctNumberArray(k)
            Next k
        End If

        For ConstraintSet = 1 To ConstraintMgr.NumConstraintSets
            If (GridConstraintLocation(ConstraintSet) > 0) Then
                With ConstraintMgr.ConstraintSet(ConstraintSet)
                    For k = 1 To NumJctsWithConstraints
                        JctNum = JctIndexAllWithConstraints(k)
                        JctConstraintSet = JctObj(JctNum).SpecificJunctionType.GetConstraintIndexForJunction(.SetName)
                        If JctConstraintSet > 0 Then
                            For j = 1 To .NumConstraintParams
                                RWConstraintLocation = GridConstraintLocation(ConstraintSet) + j - 1
                                ' For a closed junction, parameters not valid while closed are
                                ' marked -1 and get no value.
                                If (Not JctIsClosed(k)) Or ConstraintMgr.ConstraintValidClosed(.ConstraintIndex(j)) Then
                                    ConstraintType = ConstraintMgr.ConstraintType(.ConstraintIndex(j))

                                    If GetInputValue Then
                                        ConstraintValueInOutputUnits = GetConstraintInputValue(ConstraintType, .ConstraintValue(j), .ConstraintUnits(j))
                                        ConstraintUnitsOrig = "None"
                                    Else
                                        ConstraintValueInOutputUnits = .ConstraintValue(j)
                                        ConstraintUnitsOrig = .ConstraintUnits(j)
                                        ConstraintUnitType = ConstraintMgr.ConstraintUnitType(.ConstraintIndex(j))
                                    End If

                                    ' Returns through its arguments the junction's value for this
                                    ' parameter, in ConstraintValueOrig, and a violation order, in
                                    ' ConstraintViolationOrder. Both are used just below.
                                    CalcConstraintValue_Arrow(ConstraintType, JctNum, ConstraintValueInOutputUnits, .ConstraintUnits(j), _
                                        GetInputValue, ConstraintUnitType, ConstraintUnitsOrig, ConstraintValueOrig, ConstraintViolationOrder, False, True)

                                    ' Continuous status is read only at optimization level 5. It
                                    ' is indexed by the junction's own set index and the parameter
                                    ' number.
                                    If OptimizationData.OptimizeLevel = 5 Then
                                        ContinuousConstraintStatus = JctObj(JctNum).ContinousConstraintStatus(JctConstraintSet, j)
                                    Else
                                        ContinuousConstraintStatus = 0
                                    End If
                                    ' A violation order takes priority over continuous status.
                                    ' Cell code 1 is shown yellow and 2 red, and only 2 is
                                    ' reported as a violation. Code 3 marks continuous status and
                                    ' is shown cyan. Code 0 means the cell is uncolored.
                                    If ConstraintViolationOrder > 0 Then
                                        ConstraintValueExists(k, RWConstraintLocation) = ConstraintViolationOrder
                                    ElseIf ContinuousConstraintStatus > 0 Then
                                        ConstraintValueExists(k, RWConstraintLocation) = 3
                                    Else
                                        ConstraintValueExists(k, RWConstraintLocation) = 0
                                    End If

                                    If GetInputValue Then
                                        Select Case ConstraintViolationOrder
                                            Case 0
                                                iStr = jStr
                                            Case 1
                                                iStr = kStr
                                            Case Else
                                                iStr = lstr
                                        End Select
                                        ConstraintLabelLoc = GetPosOfNthCharacter(JctOuptutInfo(k), vbTab, RWConstraintLocation)
                                        JctOuptutInfo(k) = InsertString(JctOuptutInfo(k), iStr, ConstraintLabelLoc + 1)
                                    Else
                                        MinMaxConstraintValue(k, RWConstraintLocation) = ConstraintValueOrig
                                    End If


                                Else
                                    ' -1 in the code array and -1.0E+30 as the value mark a cell
                                    ' that does not apply. Neither coloring nor messages act on
                                    ' it.
                                    ConstraintValueExists(k, RWConstraintLocation) = -1
                                    MinMaxConstraintValue(k, RWConstraintLocation) = -1.0E+30
                                End If

                            Next

                        Else
                            ' The junction does not use this set, so every column of the set is
                            ' marked not applicable for it.
                            For j = 1 To .NumConstraintParams
                                RWConstraintLocation = GridConstraintLocation(ConstraintSet) + j - 1
                                ConstraintValueExists(k, RWConstraintLocation) = -1
                                MinMaxConstraintValue(k, RWConstraintLocation) = -1.0E+30
                            Next
                        End If

                    Next k
                    If Not GetInputValue Then
                        For j = 1 To .NumConstraintParams
                            ' Each column is formatted on its own. Its values are copied out so
                            ' the minimum and maximum handed to FormattedNumber cover only that
                            ' column.
                            ReDim tmpArray(NumJctsWithConstraints)
                            RWConstraintLocation = GridConstraintLocation(ConstraintSet) + j - 1
                            For k = 1 To NumJctsWithConstraints
                                tmpArray(k) = MinMaxConstraintValue(k, RWConstraintLocation)
                            Next
                            Find_MaxMin_AbsoluteValues_In_Array(tmpArray, NumJctsWithConstraints, MinConstraintValue, MaxConstraintValue)

                            For k = 1 To NumJctsWithConstraints
                                ' Only values above the threshold from GetSpecialOutputFlags(0,
                                ' True) are written. Anything else leaves the cell empty.
                                If tmpArray(k) > GetSpecialOutputFlags(0, True) Then
                                    iStr = FormattedNumber(tmpArray(k), MinConstraintValue, MaxConstraintValue, ComponentData.OutputData.Digits)
                                    ' The text goes after the tab that starts this column, which
                                    ' is why the row string needs exactly NumConstraints tabs.
                                    ConstraintLabelLoc = GetPosOfNthCharacter(JctOuptutInfo(k), vbTab, RWConstraintLocation)
                                    JctOuptutInfo(k) = InsertString(JctOuptutInfo(k), iStr, ConstraintLabelLoc + 1)
                                End If
                            Next
                        Next
                    End If
                End With
            End If
        Next ConstraintSet

        If Not BatchMode Then

            With FORMOutput.GRDLST_JunctionConstraints(ShowJctType)
                .Visible = False
                .Clear()

                ' The tag and the layout calls below run after Clear and before the row and column
                ' counts are set.
                .Tag = FORMOutput.GridTagJctConstraints(ShowJctType)

                .Dock = System.Windows.Forms.DockStyle.Fill

                .InitRENVEVIAGrid(FORMOutput.Name, True)
                .Rows = NumJctsWithConstraints + 1
                ' One extra row holds the headers and one extra column holds the junction numbers.
                .Cols = NumConstraints + 1

                For k = 1 To NumJctsWithConstraints
                    ' The junction number is added in front of the row's tabs, so it fills column
                    ' 0 and the values keep their columns.
                    JctOuptutInfo(k) = JctNumberArray(k) & JctOuptutInfo(k)
                    .Cell(CellPropertySettings.flexcpText, k, 0, k, .Cols - 1) = JctOuptutInfo(k)
                    .InitCellDataStructForRow(k)
                    ' Each row stores its junction index, so a selected row can be mapped back to
                    ' its junction.
                    .RowData(k) = JctIndexAllWithConstraints(k)
                Next k

                For RWConstraintLocation = 0 To NumConstraints
                    .Col = RWConstraintLocation
                    .Row = 0

                    SetGridColAlignment(FORMOutput.GRDLST_JunctionConstraints(ShowJctType), TextAlignEnum.CenterBottom, RWConstraintLocation, 1, TextAlignEnum.CenterCenter)
                    .Text = ConstraintNameList(RWConstraintLocation)

                    If RWConstraintLocation = 0 Then
                        ' The junction-number column copies the width of the first column of the
                        ' junction output grid.
                        l = FORMOutput.GRDLST_JunctionOutput(0).ColWidth(0)
                        .ColWidth(RWConstraintLocation) = l
                    Else
                        .AutoSizeCol(RWConstraintLocation, 10)
                    End If

                Next RWConstraintLocation
                For k = 1 To NumJctsWithConstraints
                    For RWConstraintLocation = 1 To NumConstraints
                        ' Only positive codes are colored. Both 0 and -1 leave the default cell
                        ' color.
                        If ConstraintValueExists(k, RWConstraintLocation) > 0 Then

                            Select Case ConstraintValueExists(k, RWConstraintLocation)
                                Case 1
                                    ConstraintColor = System.Drawing.Color.Yellow
                                Case 2
                                    ConstraintColor = System.Drawing.Color.Red
                                Case 3
                                    ConstraintColor = System.Drawing.Color.Cyan
                            End Select
                            SetGridCellColor(FORMOutput.GRDLST_JunctionConstraints(ShowJctType), ConstraintColor, k, RWConstraintLocation)
                        End If

                    Next
                Next k
            End With
        End If


        'Put violated design requirement into message list
        ViolationFound = 0

        ' Messages are built outside the batch-mode check, so violations are reported in batch
        ' runs as well.
        For k = 1 To NumJctsWithConstraints
            For RWConstraintLocation = 1 To NumConstraints
                ' Only code 2 is reported. Code 1 cells are colored but post no message.
                If ConstraintValueExists(k, RWConstraintLocation) = 2 Then

                    ViolationMessage = New List(Of String)
                    ' The message holds the junction's number and name, the constraint type name,
                    ' the computed value and the limit with its display unit, in that order.
                    ViolationMessage.Add(JctObj(JctIndexAllWithConstraints(k)).NumberAndName(True, 1, False))

                    With ConstraintMgr.ConstraintSet(ConstraintToSetMap(RWConstraintLocation))

                        ViolationMessage.Add(ConstraintMgr.ConstraintTypeName(.ConstraintIndex(ConstraintToParamMap(RWConstraintLocation))))
                        If Not GetInputValue Then
                            ConstraintValueOrig = MinMaxConstraintValue(k, RWConstraintLocation)
                            ' Passing the same value as minimum and maximum formats it by itself
                            ' rather than against a column range.
                            ViolationMessage.Add(FormattedNumber(ConstraintValueOrig, ConstraintValueOrig, ConstraintValueOrig, ComponentData.OutputData.Digits))
                            ConstraintValueOrig = .ConstraintValue(ConstraintToParamMap(RWConstraintLocation))
                            ViolationMessage.Add(FormattedNumber(ConstraintValueOrig, ConstraintValueOrig, ConstraintValueOrig, ComponentData.OutputData.Digits) & " " & _
                                GetCustomDisplayUnit(.ConstraintUnitType(ConstraintToParamMap(RWConstraintLocation)), .ConstraintUnits(ConstraintToParamMap(RWConstraintLocation))))
                        End If
                    End With

                    MessageManager.addMessage(MessageMgr.messageTypeEnum.JctDesignReqViolated, ViolationMessage, JctObj(JctIndexAllWithConstraints(k)).Number, False)

                End If
            Next
        Next k

        If Not BatchMode Then
            With FORMOutput.GRDLST_JunctionConstraints(ShowJctType)
                ' Clears the current cell and scrolls back to the first data row and column.
                .Row = -1
                .Col = -1

                .TopRow = 1
                .LeftCol = 1
            End With
        End If

        ConstraintMgr = Nothing

    End Sub

    ''' <summary>
    ''' Returns True when the range set named LocalRangeSetName has a discrete size whose size and
    ''' type match, provided the set's material equals localMaterial. An unknown range set,
    ''' indicated by number 0, returns False.
    ''' </summary>
    Friend Function MSTInRangeSet(ByRef localMaterial As String, ByRef LocalSize As String, ByRef localMaterialType As String, ByRef LocalRangeSetName As String) As Boolean

        Dim j As Integer
        Dim RangeSetNum As Integer
        Dim i As Integer

        RangeSetNum = GetPipeSizeRangeNumber(LocalRangeSetName)
        MSTInRangeSet = False
        If RangeSetNum = 0 Then Exit Function

        With PipeSizeRange(RangeSetNum)
            For j = 1 To .NumDiscreteSizes
                ' The material belongs to the whole range set, so the check gives the same result
                ' on every pass. A different material never matches.
                If localMaterial = .Material Then
                    If LocalSize = .DiscreteSizeList(j).MSize Then
                        If localMaterialType = .DiscreteSizeList(j).MType Then
                            MSTInRangeSet = True
                            Exit For
                        End If
                    End If
                End If

            Next
        End With

    End Function

    ''' <summary>
    ''' Reports whether the largest entry in ConstraintValue exceeds CTMIN(AddPad) by more than 1
    ''' percent. For example, if CTMIN gives 2.0, a maximum of 2.01 is not a violation but 2.03 is.
    ''' ViolatedValue returns that maximum, or 0 when there are no constraints.
    ''' </summary>
    Friend Function ConstraintViolated(ByRef ViolatedValue As Single, Optional ByRef AddPad As Boolean = True) As Boolean
        If NumConstraints = 0 Then
            ConstraintViolated = False
            ViolatedValue = 0.0#
        Else
            ViolatedValue = MaxMinSet(ConstraintValue, MaxMinEnum.MaxFlag)
            If ViolatedValue > CTMIN(AddPad) * 1.01 Then
                ConstraintViolated = True
            Else
                ConstraintViolated = False
            End If
        End If
    End Function

    ''' <summary>
    ''' Always returns 0, because ModSize is set to 0 and never changed.
    ''' </summary>
    Friend Function CheckModelSize() As Integer
        Dim ModSize As Integer
        ModSize = 0
        CheckModelSize = ModSize
    End Function


    ''' <summary>
    ''' Returns the value unchanged, widened to Double. The type and units arguments are not used.
    ''' </summary>
    Private Function GetConstraintInputValue(ByRef ConstraintType As Integer, ByRef ConstraintValue As Single, ByRef ConstraintUnits As String) As Double
        If EXE_Mode Then On Error Resume Next

        GetConstraintInputValue = ConstraintValue

    End Function

    ''' <summary>
    ''' Reads the cost-per code from digits in the middle of the cost ID. For ID 123456, the last
    ''' four characters are "3456", and their first two give 34. An ID with fewer than four
    ''' characters makes Substring raise an exception.
    ''' </summary>
    Friend Function GetCostPerFromID(ByRef LocalCostID As Integer) As costperEnum
        If EXE_Mode Then On Error Resume Next

        Dim tmpStr As String


        tmpStr = ToSTR(LocalCostID)
        tmpStr = tmpStr.Substring(tmpStr.Length - 4).Substring(0, 2)
        GetCostPerFromID = CInteger(tmpStr, False)

    End Function

    ''' <summary>
    ''' Converts the code decoded from the ID into its display text.
    ''' </summary>
    Friend Function GetCostPerTextFromID(ByRef LocalCostID As Integer) As String
        If EXE_Mode Then On Error Resume Next


        Return GetCostPerText(GetCostPerFromID(LocalCostID))
    End Function

    ''' <summary>
    ''' Returns the 1-based index of the CV list with the given name. It returns 0 for "None" or a
    ''' name not found.
    ''' </summary>
    Friend Function GetCVListIndex(ByRef CVListName As String) As Integer
        If EXE_Mode Then On Error Resume Next


        Dim j As Integer

        GetCVListIndex = 0
        If CVListName = "None" Then Exit Function

        ' The search runs from the last list down, so when names repeat the highest index is
        ' returned.
        For j = NumberOfProjectCVLists To 1 Step -1
            If CVListName = CVLists(j).ListName Then
                GetCVListIndex = j
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Returns the 1-based index of the pump list with the given name. It returns 0 for "None" or a
    ''' name not found. When names repeat, the highest index wins, because the search runs downward.
    ''' </summary>
    Friend Function GetPumpListIndex(ByRef PumpListName As String) As Integer
        If EXE_Mode Then On Error Resume Next

        Dim j As Integer

        GetPumpListIndex = 0
        If PumpListName = "None" Then Exit Function

        For j = NumberOfProjectPumpLists To 1 Step -1
            If PumpListName = PumpLists(j).ListName Then
                GetPumpListIndex = j
                Exit For
            End If
        Next

    End Function

End Module
