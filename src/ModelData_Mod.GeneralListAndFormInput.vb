' Fills the model data input form from the loaded model: a general information list, pipe loss
' grid headings and rows, a junction design alert tab, a notes list, and layout and zoom settings.
' FormInputFillData runs the fill steps in a fixed order. It sorts the input data first, because
' the notes code reads pipes and junctions through PipeSortedListForInput and
' JctSortedListForInput. Every step writes into controls on the shared FORMInput form and reads
' the global pipe, junction and scenario objects. With Option Compare Text, string comparisons in
' this file ignore case.
Option Compare Text
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Workspace_Mod
Imports CodeBase.CommonControls
Imports C1.Win.C1FlexGrid.Classic
Imports CodeBase.ComponentData
#End Region
Partial Module ModelData_Mod


#Region "Recommended Features   /N"
#End Region

    '======================================
#Region " General List"
    ''' <summary>
    ''' Rebuilds the general input list from scratch: title, input file, counts, then sections
    ''' appended by Output_Mod. In EXE mode a failing line is skipped and the rest of the list is
    ''' still filled.
    ''' </summary>
    Friend Sub FillGeneralList()
        If EXE_Mode Then On Error Resume Next
        Dim InpList As ListBox = FORMInput.LST_GeneralInput
        With InpList
            .Items.Clear()
            .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Title", "", "", "", "", "", "") & ": " & OutputData.Title.Trim())
            .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Input File", "", "", "", "", "", "") & ": " & ProjectPathName)
            ' The scenario path line is added only when more than one scenario exists. A
            ' single-scenario model omits it.
            If ScenarioMgr.NumScenarios > 1 Then
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Scenario", "", "", "", "", "", "") & ": " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath)
            End If
            .Items.Add(" ")
            .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Number Of Pipes", "", "", "", "", "", "") & "= " & ToSTR(MaxPipeIndex))
            .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Number Of Junctions", "", "", "", "", "", "") & "= " & ToSTR(MaxJctIndex))

            .Items.Add(" ")

            ' The transient output file line appears only for the XTS and WH transient analysis
            ' types.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Output File", "", "", "", "", "", "") & ": " & ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath)
            End If

            Output_Mod.GeneralSolutionControlInfo(FORMInput.LST_GeneralInput, -1, -1)

            Output_Mod.GeneralFluidInfo_Arrow(FORMInput.LST_GeneralInput)

            Output_Mod.GeneralSystemInfo(FORMInput.LST_GeneralInput)

            If FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse Then Output_Mod.GeneralPFAInfo(FORMInput.LST_GeneralInput, True)

            ' Both bounds are inclusive. A split of 0.05 is listed, while 0.2 or any negative
            ' value is not.
            If UserMinFlowSplit >= 0 And UserMinFlowSplit <= 0.1 Then
                AddBlankLineIfNeeded(FORMInput.LST_GeneralInput)
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "User minimum tee flow split", "", "", "", "", "", "") & " = " & ToSTR(UserMinFlowSplit))
            End If

            ' This line is added only when the flag holds exactly -1.
            If UseStaticPressureAtDeadTee = -1 Then
                AddBlankLineIfNeeded(FORMInput.LST_GeneralInput)
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSOLUTION_INFO, "Use static pressure at detailed tees with dead branches", "", "", "", "", "", ""))
            End If

        End With

    End Sub
    Friend Function EstimatedOutFileSize() As Single
        Return 0
    End Function

    Friend Function EstimatedRunTime() As Single
        Dim RunTime As Single

        Return RunTime
    End Function
#End Region

    '======================================
#Region " Pipe Loss Grid"
    ''' <summary>
    ''' Writes header row 0 of the pipe loss grid. Column 0 is the pipe, column 1 is the total K,
    ''' and columns 2 and up take their text from AddLossCats and AddLossTypes at the same column
    ''' index.
    ''' </summary>
    Public Sub FillPipeLossColHead()
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer
        Dim GRD As RENVEVIAGrid
        GRD = FORMInput.GRD_PipeLossInput
        GRD.Row = 0
        For i = 0 To GRD.Cols - 1
            GRD.Col = i
            SetGridColAlignment(FORMInput.GRD_PipeLossInput, TextAlignEnum.CenterTop, i, 1, TextAlignEnum.CenterCenter)
            If i = 0 Then
                GRD.Text = "Pipe"
            ElseIf i = 1 Then
                GRD.Text = "Total K"
            Else
                ' Special categories show only the type text. Other categories show the category
                ' text and the type on two lines.
                If AddLossCats(i) = FittingLossItem.addlossCatEnum.addlossCatSpecial Then
                    GRD.Text = AddLossTypes(i)
                Else
                    GRD.Text = ComponentData.AddLossMgr.GetAddLossCatText(AddLossCats(i), 0) & ControlChars.NewLine & AddLossTypes(i)
                End If
            End If
            ' Stores the column index as the header cell's data string, so each header cell
            ' carries its own column number.
            SetGridCellDataString(FORMInput.GRD_PipeLossInput, i.ToString, 0, i)
        Next i
        ' Clears the current cell and scrolls back to the first data row and column after the
        ' header writes.
        GRD.Row = -1
        GRD.Col = -1
        GRD.TopRow = 1
        GRD.LeftCol = 1
        GRD = Nothing
    End Sub
    ''' <summary>
    ''' Builds one tab-separated row for a pipe: number (with " - scenario" when a scenario name is
    ''' given), then total K, then one cell per loss column. RowFill 0 appends a new row, and any
    ''' other value overwrites that existing row.
    ''' </summary>
    Private Sub FillMDPipeLossGrid(ByVal RowFill As Integer, ByRef FillPipeIndex As Integer, _
                                   ByRef ScenarioName As String, ByRef GridRowColor As Color, ByRef LossFound As Boolean)
        Dim ItemText As String
        Dim Sum As Single
        Dim Kval As Single
        Dim J As Integer
        Dim NegKFound As Boolean
                If FillPipeIndex < 0 Then Exit Sub
                ' LossFound reports, for this pipe only, whether any loss column had a nonzero K.
                ' ColData(J) is set but never cleared here, so a column stays marked once any pipe
                ' uses it.
                LossFound = False
                With FORMInput.GRD_PipeLossInput
                    Sum = 0
                    Kval = 0
                    ItemText = ""
                    For J = 2 To .Cols - 1
                        ItemText = ItemText & ControlChars.Tab & PipeLossCellString(FillPipeIndex, J, Kval)
                        If Kval < 0 Then
                            NegKFound = True
                            LossFound = True
                            .ColData(J) = True
                        ElseIf Kval > 0 Then
                            ' Only positive K values add to the total. For example, K values 0.5,
                            ' 0 and 1.2 sum to 1.7, and the 0 column does not set LossFound.
                            Sum = Sum + Kval
                            LossFound = True
                            .ColData(J) = True
                        End If
                    Next J
                    ' With "###0.0#", a sum of 2 shows as "2.0" and 1.7 as "1.7". If any column
                    ' has a negative K, the total shows "Variable" instead of a number.
                    If Not NegKFound Then
                        ItemText = Format(Sum, "###0.0#") & ItemText
                    Else
                        ItemText = "Variable" & ItemText
                    End If
                    If ScenarioName = "" Then
                        ItemText = Format(PipeObj(FillPipeIndex).Number, "###0") & ControlChars.Tab & ItemText
                    Else
                        ItemText = Format(PipeObj(FillPipeIndex).Number, "###0") & " - " & ScenarioName & ControlChars.Tab & ItemText
                    End If
                    If RowFill = 0 Then
                        .AddItem(ItemText)
                        .InitCellDataStructForRow(.Rows - 1)
                        ' White means no recolor. Otherwise the new row is colored from column 1
                        ' to the last column, so the pipe number cell keeps its color.
                        If GridRowColor <> Color.White Then
                            SetGridCellColor(FORMInput.GRD_PipeLossInput, GridRowColor, .Rows - 1, 1, .Rows - 1, .Cols - 1)
                        End If
                    Else
                        ' Selects the whole row from column 0 to the last column, so the
                        ' tab-separated Clip text fills the cells left to right.
                        .Row = RowFill
                        .Col = 0
                        .RowSel = RowFill
                        .ColSel = .Cols - 1
                        .Clip = ItemText
                    End If
                End With
        FORMInput.GRD_PipeLossInput.Row = -1
        FORMInput.GRD_PipeLossInput.Col = -1
        FORMInput.GRD_PipeLossInput.TopRow = 1
        FORMInput.GRD_PipeLossInput.LeftCol = 1
    End Sub
#End Region

    '======================================
#Region " Junction (Node Point) Grid"
    Public Function FindNextGridJctNumber_DEAD(ByVal JctType As Integer, ByRef j As Integer, ByRef JctIndex As Integer, ByRef JctTag As Integer) As Integer
        Return 0
    End Function
#End Region

    '===========================================================================================
#Region "ETAP Model Data Form"

    ''' <summary>
    ''' Shows a wait cursor and restores the previous cursor before the font is resized. The order
    ''' matters: sorting comes first, and design alert objects are remapped before the junction
    ''' alert list is filled.
    ''' </summary>
    Public Sub FormInputFillData()
        If EXE_Mode Then On Error Resume Next
        Dim save As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        SortInputDataByTag()
        FillMDPipeGrid(0)
        Dim IncludePipeFlag As Integer = 0
        FillMDJctGrid(0, IncludePipeFlag)
        FillMDJctTransient()
        FillOrHideJctRawData()
        FillGeneralList()
        FillMDNotes()
        FillMDGSC()

        ComponentData.DesignAlertMgr.ReMapAllObjectsAndSets()
        FillJctDesignAlerts()

        FillorHidePipeDesignAlerts()

        FillMDBillOfMaterials()

        SetFormStyles(FORMInput, 0)
        FORMInput.TAB_MDPipes.SelectedTab = FORMInput.TAB_Pipes
        Cursor.Current = save

        ' Scales the base 8.25 point font by the zoom percent. A zoom of 120 gives 9.9.
        Output_Form.SetFontsize(FORMInput, CSng(FORMInput.tb_ZoomGlobalTrack.EditValue / 100 * 8.25), 3)
    End Sub

    ''' <summary>
    ''' Keeps the junction Design Alerts tab in step with the preference. A ShowDesignAlerts of 1
    ''' adds the tab if missing, 0 removes it if present, and any other value leaves the tab as it
    ''' is.
    ''' </summary>
    Friend Sub FillJctDesignAlerts()
        Dim IsAlreadyThere As Boolean
        With FORMInput
            ' Only an index above 0 counts as the tab being present.
            If GetTabIndex(.TAB_MDJunctions, -9999, "Junction_Design_Alerts") > 0 Then
                IsAlreadyThere = True
            Else
                IsAlreadyThere = False
            End If
            If ComponentData.MDPref.ShowDesignAlerts = 1 And Not IsAlreadyThere Then
                With FORMInput.TAB_MDJunctions
                    Dim NP As New RENVEVIATabPage
                    With NP
                        .Name = "Junction_Design_Alerts"
                        .Text = "Design Alerts"
                        .Tag = ToSTR(-1)
                        .Padding = New System.Windows.Forms.Padding(8)
                        ' Moves the existing alert list box into the new page and docks it to fill
                        ' the page.
                        .Controls.Add(FORMInput.LST_JctDesignAlerts)
                        .BackColor = System.Drawing.SystemColors.Control
                    End With
                    FORMInput.LST_JctDesignAlerts.Dock = DockStyle.Fill
                    FORMInput.LST_JctDesignAlerts.Visible = True
                    .TabPages.Add(NP)
                End With
            ElseIf ComponentData.MDPref.ShowDesignAlerts = 0 And IsAlreadyThere Then
                RemoveTabFromTabStrip(.TAB_MDJunctions, "Junction_Design_Alerts")
            End If
            If ComponentData.MDPref.ShowDesignAlerts = 1 Then
                ' The junction call passes True and the pump, valve, heat exchanger and tank
                ' summary calls pass False, so they all build one shared list in that order.
                ComponentData.DesignAlertMgr.FillDesignAlertMDList(.LST_JctDesignAlerts, ComponentData.objtypesEnum.objtypeJct, -1, True)
                ComponentData.DesignAlertMgr.FillDesignAlertMDList(.LST_JctDesignAlerts, ComponentData.objtypesEnum.objtypePumpSummary, -1, False)
                ComponentData.DesignAlertMgr.FillDesignAlertMDList(.LST_JctDesignAlerts, ComponentData.objtypesEnum.objtypeValveSummary, -1, False)
                ComponentData.DesignAlertMgr.FillDesignAlertMDList(.LST_JctDesignAlerts, ComponentData.objtypesEnum.objtypeHexSummary, -1, False)
                ComponentData.DesignAlertMgr.FillDesignAlertMDList(.LST_JctDesignAlerts, ComponentData.objtypesEnum.objtypeTankSummary, -1, False)
            End If
        End With
    End Sub

    Friend Sub FillPipeDesignAlerts_DEAD()
    End Sub

    ''' <summary>
    ''' Lists notes in three sections: the current scenario, then pipes, then junctions. Pipes and
    ''' junctions appear in sorted input order, and only those shown in model data that have
    ''' nonempty notes.
    ''' </summary>
    Friend Sub FillMDNotes()
        If EXE_Mode Then On Error Resume Next
        Dim PipeIndex, JctIndex As Integer
        Dim AllNotes As String
        Dim indx As Integer
        Dim ListIndex As Integer
        With FORMInput.LST_GeneralNotes
            .Items.Clear()
            .Items.Add("=============== SCENARIO ===============")
            If ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Notes.Length > 0 Then
                AllNotes = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Notes
                ' Character code 21 separates note lines. "A", code 21, code 21, "B" yields "A",
                ' "", "B". A leading separator gives a blank first line, and the text after the
                ' last separator is always added, even when it is empty.
                indx = AllNotes.IndexOf(Convert.ToChar(21))
                Do Until indx = -1
                    If indx = 0 Then
                        .Items.Add("")
                    Else
                        .Items.Add(AllNotes.Substring(0, indx))
                    End If
                    AllNotes = AllNotes.Substring(indx + 1)
                    indx = AllNotes.IndexOf(Convert.ToChar(21))
                Loop
                .Items.Add(AllNotes)
            End If

            .Items.Add("")
            .Items.Add("")
            .Items.Add("=============== PIPES ===============")
            For ListIndex = 1 To MaxPipeIndex
                ' ListIndex runs from 1, but the sorted list is zero-based, so it must hold at
                ' least MaxPipeIndex entries.
                PipeIndex = PipeSortedListForInput.Values(ListIndex - 1)
                If PipeObj(PipeIndex).ShowInModelData Then
                    If PipeObj(PipeIndex).Notes.Length > 0 Then
                        .Items.Add("")
                        .Items.Add(">>>>> Pipe " & PipeObj(PipeIndex).NumberAndName(False, 2, False) & " <<<<<")
                        ' Split gives the same per-line result as the scenario loop, including
                        ' empty items for adjacent separators.
                        Dim strArray As String() = PipeObj(PipeIndex).Notes.Split(Convert.ToChar(21))
                        For Each REM_STR As String In strArray
                            .Items.Add(REM_STR)
                        Next
                    End If
                End If
            Next

            .Items.Add("")
            .Items.Add("")
            .Items.Add("================ JUNCTIONS ===============")
            For ListIndex = 1 To MaxJctIndex
                JctIndex = JctSortedListForInput.Values(ListIndex - 1)
                If JctObj(JctIndex).ShowInModelData Then
                    If JctObj(JctIndex).Notes.Length > 0 Then
                        .Items.Add("")
                        .Items.Add(">>>>> Junction " & JctObj(JctIndex).NumberAndName(False, 2, False) & " <<<<<")
                        Dim strArray As String() = JctObj(JctIndex).Notes.Split(Convert.ToChar(21))
                        For Each REM_STR As String In strArray
                            .Items.Add(REM_STR)
                        Next
                    End If
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' Returns at once when the form does not exist. Otherwise it resizes all input grids behind a
    ''' wait cursor.
    ''' </summary>
    Friend Sub ArrangeFormInput()
        If FORMInput Is Nothing Then Exit Sub
        If EXE_Mode Then On Error Resume Next
        Dim save As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        SizeAllInputGrids()
        ' Only for a visible form: resets the workspace undo state to no edit and refreshes the
        ' edit menus.
        If FORMInput.Visible Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            UpdateEditMenus()
        End If
        Cursor.Current = save
    End Sub
#End Region
End Module
