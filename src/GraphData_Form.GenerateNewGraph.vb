' Turns selections on the graph data window into graphs. It records pump entries for multi-pump
' graphs, rewrites stored pipe entries into prefixed six-digit codes, fills unit combo boxes for
' transient output parameters, and resolves a time window against the transient output file.
' GenerateNewGraph is the main path. In the workspace with formatting kept, it applies one rebuilt
' instruction to every selected graph annotation. Otherwise it captures the current graph
' formatting through BuildSavedGraphSetFormats, calls BuildGraph, and reapplies that formatting
' afterwards. GetTimeStepRangeForScenario reads the user's window from GetUserTimeRange, which
' depends on the selected tab, and closes the output file in a Finally block.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports DevExpress.XtraTab

Partial Friend Class GraphData_Form
  Inherits System.Windows.Forms.Form

  ''' <param name="tag">0=composite, not 0 = junction pipe ID number</param>
  Public Sub SetMultiPumpItem(ByVal tag As Integer)
    ' Builds one multi-pump entry and appends it to DataGraphSet.MultiPumps. A tag of 0 marks the
    ' composite curve; any other tag is looked up to get the pump's data index.
    Dim item As New GraphMultiPump
    item.Tag = tag    'is the junction pipe ID number
    If tag = 0 Then   'composite
      ' The composite's tag is replaced by 99999999 so it cannot match a real junction number
      ' during pipe conversion, and its index is fixed at 0.
      item.Tag = 99999999   'changed to a high ID number to avoid convert to pipe problems
      item.index = 0
    Else
      item.index = GetPumpDataIndexFromJctTag(tag)
    End If
    item.show = True
    item.showCatalog = True
    ' PORAOR works as two flags: 1 turns on showPOR, 2 turns on showAOR, 3 turns on both and 0
    ' turns on neither. Any other value leaves both flags unset here.
    Select Case DataGraphSet.PORAOR
      Case 0
        item.showAOR = False
        item.showPOR = False
      Case 1
        item.showAOR = False
        item.showPOR = True
      Case 2
        item.showAOR = True
        item.showPOR = False
      Case 3
        item.showAOR = True
        item.showPOR = True
    End Select
    DataGraphSet.MultiPumps.Add(item)
  End Sub
  ''' <summary>
  ''' Rewrites List1 entries of the form ID, Chr(19), location (and Chr(20), station) into codes.
  ''' The prefix is pi for INLET and pe for OUTLET; any other location gives po with suffix "s" plus
  ''' the station. The ID is zero-padded to six digits. For example, "12",Chr(19),"INLET" becomes
  ''' pi000012, and "7",Chr(19),"X",Chr(20),"3" becomes po000007s3.
  ''' </summary>
  Public Sub ConvertPipeList()
    'Pipe list as transient
    Dim Alist As New List(Of String)
    If DataGraphSet.List1.Count > 0 Then
      ' Only the first entry is checked for Chr(19), so a list that is already converted, or a
      ' list with an unconverted entry further down, is left as it is.
      If DataGraphSet.List1(0).Contains(Convert.ToChar(19)) Then
        For Each alist1 As String In DataGraphSet.List1
          ' An entry that fails to parse is dropped without notice, because the empty Catch skips
          ' the Add. This happens with a non-numeric ID, or with a non-inlet/outlet entry that has
          ' no Chr(20) station part.
          Try
            Dim temp As String = ""
            Dim tempSuffix As String = ""
            Dim templist As String() = alist1.Split(Convert.ToChar(19))
            Dim ID As Integer = CInt(templist(0))
            Dim templist2 As String() = templist(1).Split(Convert.ToChar(20))
            Select Case templist2(0).ToString.ToUpper
              Case "INLET"
                temp = "pi"
              Case "OUTLET"
                temp = "pe"
              Case Else
                temp = "po"
                tempSuffix = "s" + templist2(1)
            End Select
            Alist.Add(temp + CInt(templist(0)).ToString.PadLeft(6, CChar("0")) + tempSuffix)
          Catch ex As Exception

          End Try
        Next
        ' List1 is cleared only after every entry has been parsed, then refilled from Alist in the
        ' original order.
        DataGraphSet.List1.Clear()
        For Each i As String In Alist
          DataGraphSet.List1.Add(i)
        Next

      End If
    End If
  End Sub
  Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
    HelpSource.HelpLinks(HelpSource.HelpEnum.Select_Graph_Data_Window).OpenHelpFile()
  End Sub

  ''' <summary>
  ''' Loads the units for the pipe output parameter's unit type into the combo, then selects Units
  ''' if that unit name exists. A UnitType of -1 means the parameter has no units, and the combo is
  ''' left untouched.
  ''' </summary>
  Public Sub LoadPipeTransientGraphComboBox(ByRef Combo As UnitComboBox, ByVal Index As Integer, ByVal Units As String)
    Try
      If ComponentData.PipeTransOutputParams(Index).UnitType = -1 Then Exit Sub
      LoadUnitsInCombo(Combo, ComponentData.PipeTransOutputParams(Index).UnitType)
      If UnitsExist(Units) Then Change_ComboBox_ListIndex(Combo, Units)
    Catch ex As Exception

      ' Errors are logged silently in EXE mode and shown to the user otherwise.
      If EXE_Mode Then
        WriteLog(ex)
      Else
        MsgBoxtoErrorMsg(ex.ToString, Nothing, Nothing)
      End If
    End Try
  End Sub

  ''' <summary>
  ''' Works the same way for junction output parameters, but error handling differs. In EXE mode, On
  ''' Error Resume Next makes any failing step continue to the next line. Outside EXE mode, errors
  ''' propagate to the caller.
  ''' </summary>
  Friend Sub LoadJctTransientComboBox(ByRef Combo As UnitComboBox, ByVal Index As Integer, ByVal Units As String)
    If EXE_Mode Then
      On Error Resume Next
    End If

    Dim OutParam As OutputParameter
    OutParam = ComponentData.JctTransGraphOutputParams(Index)

    If OutParam.UnitType = -1 Then Exit Sub

    LoadUnitsInCombo(Combo, OutParam.UnitType)

    If UnitsExist(Units) Then Change_ComboBox_ListIndex(Combo, Units)

    OutParam = Nothing
  End Sub
  ''' <summary>
  ''' Each selection or check change below reruns ValidateMe so the form's allowed options stay
  ''' consistent with the new choice.
  ''' </summary>
  Private Sub CHKLST_ComponentsSelectedSolutions_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles chklst_SolutionsComponents.SelectedIndexChanged
    ValidateMe()
  End Sub

  Private Sub CHKLST_PipesGradeline_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles chklst_GradelinePipes.SelectedIndexChanged
    ValidateMe()
  End Sub

  Private Sub CHK_ShowIndividualPumpCurves_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chk_PvSShowIndividualPumpCurves.CheckedChanged
    ' The composite pump curve option is enabled only when individual curves are shown, more than
    ' two pumps are checked, and the curves are identical. Otherwise it is disabled and unchecked,
    ' so a hidden selection cannot reach the graph. Because And does not short-circuit,
    ' CheckPumpCurvesIdentical runs every time.
    If chk_PvSShowIndividualPumpCurves.Checked And chklst_PvSMultiplePumps.CheckedItems.Count > 2 And _
      CheckPumpCurvesIdentical() Then
      chk_PvSShowCompositePumpCurvesEnabled(True)
    Else
      chk_PvSShowCompositePumpCurvesEnabled(False)
      chk_PvSShowCompositePumpCurves.CheckState = CheckState.Unchecked
    End If
    ValidateMe()
  End Sub

  Private Sub CHK_ValveStateChangesPumpSystem_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chk_PvSValveStateChanges.CheckedChanged
    ValidateMe()
  End Sub

  Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) _
    Handles cmb_PvSGenerationMethod.SelectedIndexChanged
    ValidateMe()
  End Sub

  Private Sub CHK_ShowCompositePumpCurves_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chk_PvSShowCompositePumpCurves.CheckedChanged
    ValidateMe()
  End Sub

  Private Sub CHK_CompositeEfficiencyCurve_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chk_PvSShowCompositeEfficiencyCurve.CheckedChanged
    ValidateMe()
  End Sub
  
  ''' <summary>
  ''' Opens the scenario's transient output and reads its start, stop, step and frequency. It then
  ''' chooses either the full file range or the user's window, clamps the window to the file bounds,
  ''' and converts both ends to the nearest stored time steps.
  ''' </summary>
  Friend Function GetTimeStepRangeForScenario(ByVal ScenarioIndex As Integer,
                                              Optional ByVal UserTimeUnits As String = "seconds",
                                              Optional ByVal ForceFullTimeRange As Boolean = False) As AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo
    With TransOutFile
      Call .OpenFile(False, ScenarioIndex, False, False)
      Try
      Dim FileStartTime_s = TransOutFile.GetStartTimeSecondsForData
      Dim FileStopTime_s = TransOutFile.GetStopTimeSecondsForData
      Dim FileDeltaT_s = TransOutFile.GetTimeStepSecondsForData
      Dim FileFreq = TransOutFile.GetFrequencyForData
      Dim UseFullTimeRange As Boolean
      Dim UserTimeRange As Tuple(Of Single, Single)  'as seconds
      ' When ForceFullTimeRange is set, GetUserTimeRange is not called and UseFullTimeRange stays
      ' False, but the Or below still selects the full range.
      If ForceFullTimeRange = False Then UserTimeRange = GetUserTimeRange(UseFullTimeRange)

      Dim StartTime_s, StopTime_s As Single
      If UseFullTimeRange = True Or ForceFullTimeRange = True Then
        StartTime_s = FileStartTime_s
        StopTime_s = FileStopTime_s
      Else
        ' The user's values are divided by the scale factor for UserTimeUnits to get seconds. They
        ' are then clamped, so a window that extends past the data stops at FileStopTime_s.
        Dim ScaleFactor = Convert_From_seconds(UserTimeUnits)
        StartTime_s = UserTimeRange.Item1 / ScaleFactor
        StopTime_s = UserTimeRange.Item2 / ScaleFactor
        If StartTime_s < FileStartTime_s Then StartTime_s = FileStartTime_s
        If StopTime_s > FileStopTime_s Then StopTime_s = FileStopTime_s
      End If

      ' A zero-width window falls back to the whole file range. This happens when start equals
      ' stop, or when both ends clamp to the same bound.
      If StopTime_s - StartTime_s = 0 Then
        StartTime_s = FileStartTime_s
        StopTime_s = FileStopTime_s
      End If

      Dim StartTimeStepInFile As Integer = TransOutFile.GetNearestTimeStepInFile(StartTime_s)
      Dim StopTimeStepInFile As Integer = TransOutFile.GetNearestTimeStepInFile(StopTime_s)
      ' The times go in as strings together with their step indices.
      Return New AFTGraphFunctions.AFTGraphInstruction_Standard.TimeRangeInfo(StartTimeStepInFile, CStr(StartTime_s),
                                                                              StopTimeStepInFile, CStr(StopTime_s),
                                                                              FileFreq)
      Finally
        ' The output file is closed in Finally, so it is closed after the Return and also when
        ' reading throws.
        Call TransOutFile.CloseFile(False)
      End Try
    End With
  End Function

  ''' <summary>
  ''' Returns the start and stop text from whichever tab is selected and sets UseFullTimeRange
  ''' through ByRef. The Profile tab always uses the full range. When the full range is chosen, both
  ''' values stay NaN. When no listed tab is selected, UseFullTimeRange is not assigned here.
  ''' </summary>
  Private Function GetUserTimeRange(ByRef UseFullTimeRange As Boolean) As Tuple(Of Single, Single)
    Dim StartTime As Single = Single.NaN
    Dim StopTime As Single = Single.NaN 'default as seconds

    If tab_Specs.SelectedTabPage Is tab_Profile Then
      UseFullTimeRange = True

    ElseIf tab_Specs.SelectedTabPage Is tab_TransientJct Then
      If opt_TransientJunctionsTimeUserSpecified.Checked = True Then
        UseFullTimeRange = False
        StartTime = CSingle(txt_TransientJunctionsStartTime.Text, False, False)
        StopTime = CSingle(txt_TransientJunctionsStoptime.Text, False, False)
      Else
        UseFullTimeRange = True
      End If

    ElseIf tab_Specs.SelectedTabPage Is tab_XTS Then
      If opt_XTSTimeRange_UserSpecified.Checked = True Then
        UseFullTimeRange = False
        StartTime = CSingle(txt_XTSTimeRangeStart.Text, False, False)
        StopTime = CSingle(txt_XTSTimeRangeStop.Text, False, False)
      Else
        UseFullTimeRange = True
      End If

    ElseIf tab_Specs.SelectedTabPage Is tab_TransientPipe Then
      If opt_TransientPipeStartStoptimeUserSpecified.Checked = True Then
        UseFullTimeRange = False
        StartTime = CSingle(txt_TransientPipeStartTime.Text, False, False)
        StopTime = CSingle(txt_TransientPipeStoptime.Text, False, False)
      Else
        UseFullTimeRange = True
      End If

    ElseIf tab_Specs.SelectedTabPage Is tab_Forces Then
      If opt_StartStoptimeForce_UserSpecified.Checked = True Then
        UseFullTimeRange = False
        StartTime = CSingle(txt_StartTimeForce.Text, False, False)
        StopTime = CSingle(txt_Stoptimeforce.Text, False, False)
      Else
        UseFullTimeRange = True
      End If
    End If

    Return Tuple.Create(StartTime, StopTime)
  End Function

  Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Apply.Click
    'Apply New Parameters to existing graph
    GenerateNewGraph(True)
  End Sub

  Friend Function GenerateNewGraph(ByVal KeepPreviousFormatting As Boolean) As Boolean
    ' The load error text is reset before each attempt.
    GraphParamsLoadError = ""

    '9/24/07 - Clear out any graphs on the tiler so as not to leave behind any extra closed graphs with no series stuff on them
    FORMGraph.docGraphTiler.GraphsAndChildren.Clear() 'Does not need update because the controls are being removed when added
    Call FORMMDI.DeactivateHelperForms(False)
    Call CloseMSOutputFiles()

    Dim AFTGraphInstruction As AFTGraphFunctions.AFTGraphInstruction

    ' In the workspace with formatting kept, the selected graph annotations are updated in place
    ' instead of a new graph being built.
    If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.WORKSPACE_WINDOW And KeepPreviousFormatting = True Then
      Try
        ' If building the instruction fails, the error is logged and False is returned before any
        ' annotation changes.
        AFTGraphInstruction = BuildAFTGraphInstruction()
      Catch ex As Exception
        WriteLog(ex)
        Return False
      End Try

      If NumGraphAnnotationsSelected() > 1 Then
        ' Answering No returns False with nothing changed.
        If ShowMessage("More than one Graph Annotation is selected. New definition will be applied to all. Continue?", MessageBoxButtons.YesNo,
                       MessageBoxIcon.Question, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1,
                       Nothing, CType(0, MessageBoxOptions)) = DialogResult.No Then
          Return False 'exit
        End If
      End If

      Call FORMMDI.FilterGraphInputOptions(PrimaryWindowEnum.WORKSPACE_WINDOW)

      If TypeOf (AFTGraphInstruction) Is AFTGraphFunctions.AFTGraphInstruction_Standard Then
        Dim AFTGraphInstruction_Standard As AFTGraphFunctions.AFTGraphInstruction_Standard = CType(AFTGraphInstruction, AFTGraphFunctions.AFTGraphInstruction_Standard)        'used here only
        Dim ShownAlready As Boolean = False
        ' A graph annotation shows a single parameter, so extra parameters are removed from the
        ' end until one remains. The message appears only once.
        Do While AFTGraphInstruction_Standard.Parameters.Count <> 1
          If ShownAlready = False Then
            ShowMessage("The selected Graph List Item is specified with more than one parameter (stacked graph). The extra parameter(s) will not be shown.", MessageBoxButtons.OK, MessageBoxIcon.Information,
                        FORMWorkspace, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            ShownAlready = True
          End If
          AFTGraphInstruction_Standard.Parameters.RemoveAt(AFTGraphInstruction_Standard.Parameters.Count - 1)
        Loop
      End If

      ' Annotations are collected first, each one receiving a fresh Graph_Cls loaded from
      ' GraphParamsSave. They are then processed in selection order.
      Dim GraphAnnotationQueue As New Queue(Of AFTView_GraphAnnotation)

      For Each SelectedObject In FORMWorkspace.DiagramWS.Selection
        If TypeOf SelectedObject Is AFTView_GraphAnnotation Then
          GraphAnnotationQueue.Enqueue(CType(SelectedObject, AFTView_GraphAnnotation))
          With CType(SelectedObject, AFTView_GraphAnnotation)
            .GraphUIDefinition = New Graph_Cls
            .GraphUIDefinition.SetProperties(GraphParamsSave)
          End With
        End If

      Next

      If GraphAnnotationQueue.Count > 0 Then
        FORMMDI.displayStatus("Plotting Graph Annotation")   '9/4/07 - Replace Changing text with plotting for clarity
      End If
      ' Each annotation is updated independently. A failure is logged, and the loop moves on to
      ' the next annotation.
      Do While GraphAnnotationQueue.Count <> 0
        With GraphAnnotationQueue.Dequeue
          Try
            .ChangeGraphDefinition(AFTGraphInstruction)
            FORMMDI.GraphAnnotationProperties.Initialize({.AFTAnnotation})        'Update properties form
            .ShowGraphDefinitionUI()
          Catch ex As Exception
            WriteLog(ex)
          End Try
        End With
      Loop
      ' The current scenario path replaces the plotting text on the status bar.
      FORMMDI.displayStatus(ComponentData.ScenarioMgr.CurrentPathName)   '9-26-07 Put the scenario name back on the status bar
      Return True
    Else
      Try
        If FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.GRAPH_RESULTS_WINDOW Then
          FORMMDI.SetActiveForm(FormGraphTabber)
        End If

        ' The list is frozen here, and GraphProcessEnd in Finally releases it on every path,
        ' including the Returns and exceptions.
        Call FORMMDI.GraphList.GraphProcessStart(False) 'Freeze the list view until we are done updating the items
        FORMGraph.AnimationMode = AnimationModeEnum.AnimationModeStop    '4-18-07 Stop animation if we make a graph

        Dim sName As String = ""
        Dim oFormat As New CGraphSetFormat
        ' Formatting is captured before BuildGraph replaces the graph, and sName receives the
        ' current graph set name. If no graph exists, KeepPreviousFormatting is set to False
        ' through ByRef, so the formatting is not reapplied below.
        Dim SavedGraphFormats As Hashtable = BuildSavedGraphSetFormats(KeepPreviousFormatting, oFormat, sName)

        FORMGraph.Generated = True

        Dim ok As Boolean = BuildGraph("")

        If ok = True Then
          ' DoEvents lets the new plot redraw before the saved formatting is applied to it.
          Application.DoEvents()  '-4-17-07 let the plot all get redrawn first

          If KeepPreviousFormatting = True Then
            Call SaveGraphFormat(oFormat, SavedGraphFormats)
          End If

          Me.Cursor = Cursors.Default

          'v5.0 updates - Once built, the entire window will close instead of returning the user to the form. User can reselect "Create New Graph" from Graph menu if desired
          If Me.Modal = True Then
            ' On success, a modal window closes and reports OK.
            Me.Close()
            Me.DialogResult = DialogResult.OK
          End If

          ' The graph set keeps the name it had before the rebuild.
          FORMGraph.GraphGraphset.Name = sName
          FORMGraph.GraphPropertiesChanged(FORMGraph.GraphGraphset)

          Dim docGraphs = FORMGraph.GetGraphs
          ' Stacked formatting is applied to the last graph returned by GetGraphs.
          docGraphs(docGraphs.Count - 1).FormatStackedGraphs()
          Return True
        Else
          Return False
        End If
      Catch ex As Exception
        ShowMessage(ex, Me, "")
        Return False
      Finally
        '9/20/2007 - Leave the happy lil list matching the tabs
        Call FORMMDI.GraphList.GraphProcessEnd(False, True)
        ' With Y autoscaling off, junction series are reset and the stacked graphs are re-zoomed
        ' to the scaling already active. With autoscaling on, nothing is done here.
        If FORMGraph.GraphGraphset.Format.AutoScaleY = True Then
        Else
          FORMGraph.ResetJunctionSeries()
          Call FORMGraph.ZoomStackedGraphs()   '9-26-07 NOT RESETTING THE SCALES but want to update whatever scaling is currently active
        End If
      End Try
    End If

  End Function
  ''' <summary>
  ''' Captures the existing graph's formatting so it can be reapplied after a rebuild. Graph 0 fills
  ''' Format itself, and graph n fills FormatChildList(n-1). The result is a Hashtable keyed by
  ''' GraphFormatIndexes, mapping the first index to Format and each later index to its child. With
  ''' no graph, SaveFormatting is set to False and the table stays empty.
  ''' </summary>
  Private Function BuildSavedGraphSetFormats(ByRef SaveFormatting As Boolean, ByRef Format As CGraphSetFormat,
                                                  ByRef CurrentGraphSetName As String) As Hashtable
    Dim Item As Integer
    Dim FormatIndex As Integer
    Dim SavedGraphFormats As New Hashtable
    Dim docGraphs As List(Of Graph_UC)

    With FORMGraph

      If .GraphExists Then
        'Sets me up to apply the  the same graph formatting
        'Fill in old format with current graph after the graph is redrawn
        Call Format.SetProperties(FORMGraph)

        CurrentGraphSetName = .GraphGraphset.Name

        'Take the Y axis and Go through the graphs and get the current units    

        docGraphs = FORMGraph.GetGraphs	'12-4-06
        For Item = 0 To docGraphs.Count - 1
          ' A graph whose X and Y titles both have no Tag is skipped. Otherwise the Tag holds the
          ' generated title text, and a Title text that differs from it is kept as a user edit.
          If CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag Is Nothing And
            CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag Is Nothing Then

          ElseIf Item = 0 Then
            Format.PrevGraphType = docGraphs(Item).GraphGraphset.GraphType
            Format.PrevXUnits = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag)
            Format.PrevYUnits = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag)
            ' Previous units, parameters and graph type are recorded so later code can compare
            ' them with the new graph.
            Format.PrevY2Units = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag)
            Format.PrevXParm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag)
            Format.PrevYParm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag)
            Format.PrevY2Parm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag)
            If CType(docGraphs(Item).GraphHeader, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphHeader, Title).Text Then Format.KeepHeader = docGraphs(Item).GraphHeaderNoTime
            If CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphAxisX.Title, Title).Text Then Format.KeepX = CType(docGraphs(Item).GraphAxisX.Title, Title).Text
            If CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphAxisY.Title, Title).Text Then Format.KeepY = CType(docGraphs(Item).GraphAxisY.Title, Title).Text
            If CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag Is Nothing Then
            Else
              ' The Y2 comparison reads the title from FORMGraph itself, not from docGraphs(Item).
              If CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag.ToString <> CType(FORMGraph.GraphAxisY2.Title, Title).Text Then Format.KeepY2 = CType(docGraphs(Item).GraphAxisY2.Title, Title).Text
            End If
          Else

            ' Child formats are filled only when a matching child entry exists. Graphs beyond
            ' FormatChildList are ignored.
            If Item - 1 < Format.FormatChildList.Count Then
              Format.FormatChildList(Item - 1).PrevGraphType = docGraphs(Item).GraphGraphset.GraphType
              Format.FormatChildList(Item - 1).PrevXUnits = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag)
              Format.FormatChildList(Item - 1).PrevYUnits = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag)
              Format.FormatChildList(Item - 1).PrevY2Units = docGraphs(Item).GraphTitleGetUnits(CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag)
              Format.FormatChildList(Item - 1).PrevXParm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag)
              Format.FormatChildList(Item - 1).PrevYParm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag)
              Format.FormatChildList(Item - 1).PrevY2Parm = docGraphs(Item).GraphTitleGetParm(CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag)
              If CType(docGraphs(Item).GraphHeader, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphHeader, Title).Text Then Format.FormatChildList(Item - 1).KeepHeader = docGraphs(Item).GraphHeaderNoTime
              If CType(docGraphs(Item).GraphAxisX.Title, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphAxisX.Title, Title).Text Then Format.FormatChildList(Item - 1).KeepX = CType(docGraphs(Item).GraphAxisX.Title, Title).Text
              If CType(docGraphs(Item).GraphAxisY.Title, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphAxisY.Title, Title).Text Then Format.FormatChildList(Item - 1).KeepY = CType(docGraphs(Item).GraphAxisY.Title, Title).Text
              If CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag Is Nothing Then
              Else
                If CType(docGraphs(Item).GraphAxisY2.Title, ChartElement).Tag.ToString <> CType(docGraphs(Item).GraphAxisY2.Title, Title).Text Then Format.FormatChildList(Item - 1).KeepY2 = CType(docGraphs(Item).GraphAxisY2.Title, Title).Text
              End If
            End If

          End If
        Next
        ' With no format indexes, a -1 key is added so Format is always stored and can be looked
        ' up below.
        If FORMGraph.GraphFormatIndexes.Count = 0 Then FORMGraph.GraphFormatIndexes.Add(-1)
        For FormatIndex = 0 To FORMGraph.GraphFormatIndexes.Count - 1
          ' Hashtable.Add throws on a duplicate key, and the empty Catch skips that entry, so the
          ' first format stored under a key stays.
          Try
            If FormatIndex = 0 Then
              SavedGraphFormats.Add(FORMGraph.GraphFormatIndexes(FormatIndex), Format)
            Else
              If Format.FormatChildList.Count > FormatIndex - 1 Then
                SavedGraphFormats.Add(FORMGraph.GraphFormatIndexes(FormatIndex), Format.FormatChildList(FormatIndex - 1))
              End If
            End If
          Catch ex As Exception
          End Try
        Next FormatIndex

        ' The top entry's child list is cleared after each child has been stored under its own
        ' key. The children stay reachable through the table, so they are not held twice.
        CType(SavedGraphFormats(FORMGraph.GraphFormatIndexes(0)), CGraphSetFormat).FormatChildList.Clear()

      Else
        ' The caller's flag is turned off so no saved format is applied when there was no graph to
        ' copy from.
        SaveFormatting = False
      End If
      Return SavedGraphFormats
    End With
  End Function
End Class
