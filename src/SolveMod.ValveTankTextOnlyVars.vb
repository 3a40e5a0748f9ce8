' Builds the text shown in valve and tank summary output columns, and resolves heat exchanger
' summary rows to either a junction index or a value read from a transient output file. Each text
' routine turns its Index argument into a row range and asks a row helper for the junction behind
' each row. It then reads that junction from JctObj, or falls back to stored status codes or a
' not-available text. Labels are looked up through LanguageObj, so the text follows the active
' language. Results are written into caller-owned arrays at each row's position.
Option Strict Off
Option Explicit On

#Region "Option Statements"

#End Region

Partial Module SolveMod

#Region "Enums"
#End Region

#Region "Variables"
#Region "Global Variables"
#End Region

#Region "Module Level Variables"
#End Region
#End Region

#Region "Public Procedures"
#Region "Privdate Procedures"


#End Region
#End Region

#Region "Friend Procedures"

#Region "Private Procedures"
    ''' <summary>
    ''' Resolves one heat exchanger summary row and returns the result through the ByRef JctIndex
    ''' and TransValue. Index -1 reads the multi-scenario header table; any other Index reads the
    ''' per-row index array. In the transient branch JctIndex comes back as 0 and TransValue holds
    ''' the value. Without transient data a junction index is returned, or -1 for a header row of
    ''' another scenario.
    ''' </summary>
    Private Sub GetHexSumJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer,
                                 ByRef RowHexIndex() As Integer, ByRef OutType As Integer,
                                 ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean,
                                 ByRef JctIndex As Integer, ByRef TransValue As Double)
        ' KObjIndex is the object's position inside a transient file. KFileIndex picks the file: 0
        ' is the main TransOutFile, a positive value is an entry of MSOutputTransFile, and a
        ' negative value routes to the special flag value.
        Dim KObjIndex As Integer
        Dim KFileIndex As Integer
        Dim JctNum As Integer
        Dim KSolnType As TransObjTypeEnum
        Dim ObjNum As Integer

        ' In header mode the file and object positions come precomputed from the multi-scenario
        ' table, so the transient branch below does not repeat the lookup.
        If Index = -1 Then
            'All Headers
            JctIndex = MSHexSumOutput(OutputRow)
            KObjIndex = MSHexSumOutput.ObjTypeIndex(OutputRow)

            'Get the trans file index
            JctNum = MSHexSumOutput.MSOutScenIndex(OutputRow)
            KFileIndex = MSOutputTransFileIndex(JctNum)
        Else
            'All rows
            JctIndex = RowHexIndex(OutputRow)
        End If

        If JctIndex > 0 Then
            'Make sure that the guy exists before?
            If GetDataFromTransientFile = True Then
                ' Only row mode looks the object up by tag; header mode keeps the positions set
                ' above.
                If Not (Index < 0) Then
                    'Get the trans file index
                    KFileIndex = GetCurrentScenarioTransOutFileIndex()
                    ' A positive index names a scenario-specific file; if that file is closed the
                    ' index drops to 0, the main transient file.
                    If KFileIndex > 0 Then
                        If MSOutputTransFile(KFileIndex).FileIsOpen = True Then
                            KSolnType = TransObjTypeEnum.TransObjTypeHex
                            JctNum = JctObj(JctIndex).Number
                            KObjIndex = GetTransFileIndexFromTag(KFileIndex, KSolnType, JctNum, 0)
                        Else
                            KFileIndex = 0
                        End If
                    End If
                    ' The fallback lookup passes ObjNum 0 as the file index, matching the
                    ' TransOutFile read below; if that file is closed too, -1 routes to the
                    ' special flag value.
                    If KFileIndex = 0 Then
                        If TransOutFile.FileIsOpen = True Then
                            'Open
                            ObjNum = 0
                            KSolnType = TransObjTypeEnum.TransObjTypeHex
                            JctNum = JctObj(JctIndex).Number
                            KObjIndex = GetTransFileIndexFromTag(ObjNum, KSolnType, JctNum, 0)
                        Else
                            'File is closed
                            KFileIndex = -1
                        End If
                    End If
                End If

                ' Any negative KFileIndex, including one returned by the scenario lookup, ends in
                ' the value from GetSpecialOutputFlags(3).
                If KFileIndex = 0 Then
                    TransValue = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypeHex, KObjIndex, OutType, 0, TimeStep, "None", True, 0)
                ElseIf KFileIndex > 0 Then
                    TransValue = MSOutputTransFile(KFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeHex, KObjIndex, OutType, 0, TimeStep, "None", True, 0)
                Else
                    TransValue = CDbl(GetSpecialOutputFlags(3, False))
                End If
                ' JctIndex is cleared so the caller uses TransValue instead of reading a junction.
                JctIndex = 0

            Else
                TransValue = 0
                If Index = -1 Then
                    ' Header rows switch to the current scenario's object index, so one header row
                    ' can point at different junctions as the scenario changes.
                    JctIndex = MSHexSumOutput.CurrentScenarioObjIndex(OutputRow)
                    'Remove headers for scenarios that a text-only val doesn't belong to.
                    If HexSumOutputParams(OutType).TextOnlyOutput Then
                        ' Example: a text-only output on a row with ScenIndex 2 while scenario 3
                        ' is current gets JctIndex -1. With scenario 2 current, the row keeps its
                        ' object index.
                        If MSHexSumOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then
                            JctIndex = -1
                        End If
                    End If
                End If
            End If
        Else
            'Force to be text if headers are populated by some other scenario
            TransValue = CDbl(GetSpecialOutputFlags(3, False))
            ' A row without a junction gets the same contract as a transient read: JctIndex 0 and
            ' the special flag value.
            JctIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Fills TempStrArray with valve summary text: valve type for OutType 1, status for 11, name
    ''' for 12, and not-available for any other OutType. Rows outside the range are untouched. In
    ''' OutType 1 an unmatched junction type or subtype leaves the old entry in place. localTimeStep
    ''' overrides the output form's step, and DataType 1 requests header text at step 0.
    ''' </summary>
    Friend Sub GetValveSumTextOnlyVars(ByRef NumDataObjs As Integer, ByRef RowValveIndex() As Integer, ByRef TempStrArray() As String,
                                      ByRef OutType As Integer, ByRef Index As Integer, Optional ByRef localTimeStep As Integer = -1, Optional DataType As Integer = 0)
        Dim J As Integer
        Dim KLIndex As Integer
        Dim SpecCond As Integer
        Dim ModelStat As Integer
        Dim JctState As Integer
        Dim QStrVar As String
        Dim PipeIDX As Integer
        Dim QFlowPipe As Single

        Dim LocalRowStart As Integer                'Starting row
        Dim LocalRowEnd As Integer                  'Ending row
        Dim LocalJctIndex As Integer                'Junction index

        Dim GetDataFromTransientFile As Boolean     'Get data from the file or ignore?
        Dim OutputTimeStep As Integer               'Current Time Step
        Dim TempValve As Double

        ' Steady runs have no transient file, so lookups use in-memory junction data at step 0.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            GetDataFromTransientFile = False
            OutputTimeStep = 0
        Else
            ' Header text is built at step 0 without reading the file, even in a transient run.
            If DataType = 1 Then
                OutputTimeStep = 0  'Time step for header
                GetDataFromTransientFile = False
            Else
                GetDataFromTransientFile = True
                ' Example: localTimeStep 5 reads step 5; the default -1 falls back to the step
                ' shown on the output form.
                If localTimeStep >= 0 Then
                    OutputTimeStep = localTimeStep
                Else
                    OutputTimeStep = FORMOutput.CurrentStep
                End If
            End If
        End If

        ' Index 4 fills only row 4, -1 covers every multi-scenario valve row, and 0 or any other
        ' negative covers rows 1 to NumDataObjs. TempStrArray must be indexable over that range.
        If Index > 0 Then
            LocalRowStart = Index
            LocalRowEnd = Index
        ElseIf Index = -1 Then
            LocalRowStart = 1
            LocalRowEnd = MSValveSumOutput.NumItems
        Else
            LocalRowStart = 1
            LocalRowEnd = NumDataObjs
        End If

        Select Case OutType

            Case 1
                For J = LocalRowStart To LocalRowEnd
                    ' Valve type does not change over time, so the helper is called at step 0 with
                    ' transient reading off.
                    GetValveSumJctIndexOrValueFromOutFile(Index, J, RowValveIndex, OutType, 0, False, LocalJctIndex, TempValve)
                    If LocalJctIndex > 0 Then
                        KLIndex = JctObj(LocalJctIndex).JctType
                    Else
                        ' Without a live junction index, the junction is taken from the current
                        ' scenario's object index for row J.
                        KLIndex = JctObj(MSValveSumOutput.CurrentScenarioObjIndex(J)).JctType
                    End If

                    ' Junction types 8, 21, 10, 9 and 27 map to the regular, relief, check,
                    ' control-valve and three-way keys; any other type leaves TempStrArray(J)
                    ' unchanged.
                    Select Case KLIndex
                        Case 8
                            TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "REGULAR", "", "", "", "", "", "")
                        Case 21
                            TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "RELIEF", "", "", "", "", "", "")
                        Case 10
                            TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "CHECK", "", "", "", "", "", "")
                        Case 9
                            ' The control valve subtype comes from the junction, or from stored
                            ' status code 63 at the output step. Subtypes 0 to 3 pick PRV, PSV,
                            ' FCV or PDCV; any other value leaves the entry unchanged.
                            If LocalJctIndex > 0 Then
                                KLIndex = JctObj(LocalJctIndex).JControlValve.ValveType
                            Else
                                KLIndex = GetSpecCondAndStatus(objtypesEnum.objtypeValveSummary, J, 63, OutputTimeStep)
                            End If
                            Select Case KLIndex
                                Case 0
                                    TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "PRV", "", "", "", "", "", "")
                                Case 1
                                    TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "PSV", "", "", "", "", "", "")
                                Case 2
                                    TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "FCV", "", "", "", "", "", "")
                                Case 3
                                    TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "PDCV", "", "", "", "", "", "")
                            End Select
                        Case 27
                            TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupVALVE_INFO, "THREE-WAY", "", "", "", "", "", "")
                    End Select
                Next

            Case 11
                ' Status depends on time, so this loop passes the output step and the transient
                ' flag to the helper.
                For J = LocalRowStart To LocalRowEnd
                    ' This routine is unique - adjust all possible variables!
                    GetValveSumJctIndexOrValueFromOutFile(Index, J, RowValveIndex, OutType, OutputTimeStep, GetDataFromTransientFile, LocalJctIndex, TempValve)
                    ' A live junction supplies its own solver condition, model status and state.
                    ' Otherwise the same three come from stored status codes 61, 59 and 62 for row
                    ' J at the output step.
                    If LocalJctIndex > 0 Then
                        KLIndex = JctObj(LocalJctIndex).JctType
                        SpecCond = JctObj(LocalJctIndex).SpecialConditionSolver
                        ModelStat = JctObj(LocalJctIndex).ModelStatus()
                        JctState = JctObj(LocalJctIndex).GetJctState()
                    Else
                        KLIndex = JctObj(MSValveSumOutput.CurrentScenarioObjIndex(J)).JctType
                        SpecCond = GetSpecCondAndStatus(objtypesEnum.objtypeValveSummary, J, 61, OutputTimeStep)
                        ModelStat = GetSpecCondAndStatus(objtypesEnum.objtypeValveSummary, J, 59, OutputTimeStep)
                        JctState = GetSpecCondAndStatus(objtypesEnum.objtypeValveSummary, J, 62, OutputTimeStep)
                    End If
                    ' "Open" stays whenever no branch below matches; for example, a check valve
                    ' with ModelStat 0, SpecCond 0 and JctState 0 reads "Open".
                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Open", "", "", "", "", "", "")
                    Select Case KLIndex
                        Case 8
                            If SpecCond = 1 Then QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                        Case 21
                            ' Model statuses 7 and 8 take priority over the user condition.
                            ' Otherwise the relief valve reads "Opened By User" for SpecCond 2 and
                            ' "Closed" for anything else, never "Open".
                            Select Case ModelStat
                                Case 7
                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Cracked Open", "", "", "", "", "", "")
                                Case 8
                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", "")
                                Case Else
                                    If SpecCond = 2 Then
                                        QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Opened By User", "", "", "", "", "", "")
                                    Else
                                        QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed", "", "", "", "", "", "")
                                    End If
                            End Select
                        Case 10
                            ' Checks run in order: model status 5, then user condition 1 or 2,
                            ' then junction state 1; the first match wins.
                            If ModelStat = 5 Then
                                QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed Closed", "", "", "", "", "", "")
                            Else
                                If SpecCond = 1 Then
                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                                Else
                                    If SpecCond = 2 Then
                                        QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Opened By User", "", "", "", "", "", "")
                                    Else
                                        If JctState = 1 Then
                                            QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed Closed", "", "", "", "", "", "")
                                        End If
                                    End If
                                End If
                            End If
                        Case 9
                            ' Model statuses 5, 6, 3, 4 and 11 are tested before the user
                            ' condition, so a solver result hides a user override.
                            If ModelStat = 5 Then
                                QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed Closed", "", "", "", "", "", "")
                            Else
                                If ModelStat = 6 Then
                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed Open", "", "", "", "", "", "")
                                Else
                                    If ModelStat = 3 Then
                                        ' The closing object's name is appended only with a live
                                        ' junction; otherwise the generic "Another Object" text is
                                        ' used.
                                        If LocalJctIndex > 0 Then
                                            QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By", "", "", "", "", "", "") & " " & JctObj(LocalJctIndex).JctClosedBy           'Get name of closing entity
                                        Else
                                            QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Another Object", "", "", "", "", "", "")           'Get name of closing entity
                                        End If
                                    Else
                                        If ModelStat = 4 Then
                                            If LocalJctIndex > 0 Then
                                                QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By", "", "", "", "", "", "") & " " & FirstClsBy(JctObj(LocalJctIndex).JctClosedBy)             'Get name of closing entity
                                            Else
                                                QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By", "", "", "", "", "", "") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Another Object", "", "", "", "", "", "")           'Get name of closing entity
                                            End If
                                        Else
                                            If ModelStat = 11 Then
                                                If LocalJctIndex > 0 Then
                                                    ' The flow of the junction's first connected pipe
                                                    ' picks the text: zero or positive gives the plain
                                                    ' failure text, negative the reverse-flow text.
                                                    ' Without a live junction the flow is taken as 0, so
                                                    ' the plain text shows.
                                                    PipeIDX = JctObj(LocalJctIndex).PipeIndex(1)
                                                    QFlowPipe = PipeObj(PipeIDX).OutputFlowPipe
                                                Else
                                                    QFlowPipe = 0.0
                                                End If
                                                If QFlowPipe >= 0 Then
                                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed - Had to add pressure", "", "", "", "", "", "")
                                                Else
                                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Failed - Reverse Flow/Had to add pressure", "", "", "", "", "", "")
                                                End If

                                            Else
                                                If SpecCond = 1 Then
                                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                                                Else
                                                    ' SpecCond 6 is treated like 2 here; any other value
                                                    ' keeps "Open".
                                                    If SpecCond = 2 OrElse SpecCond = 6 Then
                                                        QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Opened By User", "", "", "", "", "", "")
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Case 27
                            ' "Closed By User" is shown for condition 1, for condition 3 with a
                            ' positive row valve index, or for condition 4 with a negative one.
                            ' Since 'And' evaluates both sides, RowValveIndex(J) must be indexable
                            ' for every row reaching this case.
                            If SpecCond = 1 Then
                                QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                            Else
                                If SpecCond = 3 And RowValveIndex(J) > 0 Then  'conditions must have been opened
                                    QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                                Else
                                    If SpecCond = 4 And RowValveIndex(J) < 0 Then
                                        QStrVar = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Closed By User", "", "", "", "", "", "")
                                    End If
                                End If
                            End If
                    End Select
                    ' Every row in the range gets a status string, at least the default.
                    TempStrArray(J) = QStrVar
                Next
            Case 12
                For J = LocalRowStart To LocalRowEnd
                    ' This routine is unique - adjust all possible variables!
                    GetValveSumJctIndexOrValueFromOutFile(Index, J, RowValveIndex, OutType, 0, False, LocalJctIndex, TempValve)
                    ' Name column: the junction name with a live index, else the not-available
                    ' text.
                    If LocalJctIndex > 0 Then
                        TempStrArray(J) = JctObj(LocalJctIndex).Name
                    Else
                        TempStrArray(J) = GetSpecialOutputTextNA()
                    End If
                Next
            ' Other OutTypes have no text form here, so every row in the range is set to
            ' not-available.
            Case Else
                'Need some values for the rest!
                For J = LocalRowStart To LocalRowEnd
                    TempStrArray(J) = GetSpecialOutputTextNA()
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Fills TempStrArray with tank summary text: name for OutType 1, tank type for 2,
    ''' thermodynamic setting for 16, and not-available otherwise. Lookups use step 0 without
    ''' transient reading, since these values come from the junction definition. Index selects rows
    ''' as in the valve routine, with MSTankSumOutput giving the count for -1.
    ''' </summary>
    Friend Sub GetTankSumTextOnlyVars(ByRef NumDataObjs As Integer, ByRef RowTankIndex() As Integer, ByRef TempStrArray() As String,
                                     ByRef OutType As Integer, ByRef Index As Integer)

        Dim J As Integer
        Dim TempValue As Double
        Dim JctIndex As Integer

        Dim LocalRowStart As Integer    'Starting row
        Dim LocalRowEnd As Integer      'Ending row

        ' Example: Index 0 with NumDataObjs 3 fills rows 1, 2 and 3.
        If Index > 0 Then
            LocalRowStart = Index
            LocalRowEnd = Index
        ElseIf Index = -1 Then
            LocalRowStart = 1
            LocalRowEnd = MSTankSumOutput.NumItems
        Else
            LocalRowStart = 1
            LocalRowEnd = NumDataObjs
        End If

        Select Case OutType

            Case 2

                'Type of tank (surge, finite with adiabatic, etc.)
                For J = LocalRowStart To LocalRowEnd
                    'Get the tank output index
                    GetTankSumJctIndexOrValueFromOutFile(Index, J, RowTankIndex, OutType, 0, False, JctIndex, TempValue)
                    ' GetTankTypeText turns the tank's type into a key, which is then looked up in
                    ' the tank info language group.
                    If JctIndex > 0 Then
                        TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupTANK_INFO, GetTankTypeText(JctObj(JctIndex).JTank.TankType), "", "", "", "", "", "")
                    Else
                        TempStrArray(J) = GetSpecialOutputTextNA()
                    End If
                Next
            Case 1

                'The tank name
                For J = LocalRowStart To LocalRowEnd
                    'Get the tank output index
                    GetTankSumJctIndexOrValueFromOutFile(Index, J, RowTankIndex, OutType, 0, False, JctIndex, TempValue)
                    ' Only a live junction supplies a name; other rows get the not-available text.
                    If JctIndex > 0 Then
                        TempStrArray(J) = JctObj(JctIndex).Name
                    Else
                        TempStrArray(J) = GetSpecialOutputTextNA()
                    End If
                Next

                'Thermodynamic setting - isothermal or adiabatic
            Case 16
                For J = LocalRowStart To LocalRowEnd
                    GetTankSumJctIndexOrValueFromOutFile(Index, J, RowTankIndex, OutType, 0, False, JctIndex, TempValue)
                    If JctIndex > 0 Then
                        ' A FiniteTankThermodynamics of 0 reads "Adiabatic" and any other value
                        ' "Isothermal"; the key is looked up in the pipe specs language group.
                        TempStrArray(J) = LanguageObj.GetLangString(LangGroupEnum.langgroupPIPE_SPECS, If(JctObj(JctIndex).JTank.FiniteTankThermodynamics = 0, "Adiabatic", "Isothermal"), "", "", "", "", "", "")
                    Else
                        TempStrArray(J) = GetSpecialOutputTextNA()
                    End If
                Next
            Case Else
                ' Other OutTypes set every row in the range to not-available.
                For J = LocalRowStart To LocalRowEnd
                    TempStrArray(J) = GetSpecialOutputTextNA()
                Next
        End Select
    End Sub

#End Region

#End Region

End Module
