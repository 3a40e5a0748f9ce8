' Collects a solved model's results into a Compare_Export.Model and writes them as JSON files that
' can be compared. GenerateModelExport is the entry point. It calls GetParameters to pull solver
' values per pipe, junction and summary group, GetLists to copy text from list boxes and tree
' lists on the output form, and GetGraphs to rebuild each saved graph and write one JSON file per
' plotted trace. The three gatherers append progress and errors to the model's shared ExportLog.
' Their inner Try blocks return whatever was gathered before a failure. WriteBatchToJSON
' separately serializes the whole batch to a summary file in the batch's result directory.
Imports System.IO
Imports System.Text.Json
Imports CodeBase.AFTGraphFunctions
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Namespace CompareTools

''' <summary>
''' Holds no fields of its own; every input comes from the global forms, ComponentData, JctObj,
''' PipeObj and SolveMod.
''' </summary>
Public Module Tools

#Region "Entry Point"

    ''' <summary>
    ''' Generate a Model object created by the parser and add post processed values.
    ''' </summary>
    ''' <param name="Batch"></param>
    ''' <returns></returns>
    Public Function GenerateModelExport(ByRef Batch As Compare_Export) As Compare_Export.Model
        'Initialize the model
        Dim ExportModel As New Compare_Export.Model
        ' FileName uses the same CommonStrings.FileNameWithoutExtension base that GetGraphs uses
        ' to name trace files. The gatherers then run in the order parameters, lists, graphs, and
        ' each gets the model's ExportLog, so their messages land in one list in call order. Batch
        ' is only passed on to GetGraphs, which writes trace files to its OriginalResultDirectory.
        ExportModel.FileName = CommonStrings.FileNameWithoutExtension("")

        'Gather the parameters
        ExportModel.ParameterData = GetParameters(ExportModel.ExportLog)

        'Gather the lists
        ExportModel.Lists = GetLists(ExportModel.ExportLog)

        'Gather graph data
        ExportModel.Graphs = GetGraphs(Batch, ExportModel.ExportLog)

        Return ExportModel

    End Function

#End Region


#Region "Export Parameters"

    ''' <summary>
    ''' Builds a dictionary of text lines from the output form, keyed by tab page name with dots
    ''' removed. It walks the three listed top-level tabs, expects each child to be a
    ''' RENVEVIATabPage, and looks inside each page for a ListBox, TreeList or RENVEVIAGrid. Other
    ''' controls are logged and skipped. A ListBox contributes each item's ToString, and a TreeList
    ''' contributes its node text in pre-order from ExportVisibleOutputTreeNode.
    ''' </summary>
    Public Function GetLists(ByRef ExportLog As List(Of String)) As Dictionary(Of String, List(Of String))
        Dim ExportData As New Dictionary(Of String, List(Of String))

        ' Any exception stops the whole walk, including a duplicate key from Dictionary.Add when
        ' one page holds two list controls. The dictionary keeps the pages already added, and the
        ' error is logged.
        Try
            Dim JunctionCount = 0
            Dim PipeCount = 0

            ExportLog.Add("Starting List Export.")

            'Start with the standard tabs
            For Each T As RENVEVIATab In New List(Of RENVEVIATab) From {FORMOutput.TAB_GeneralOutput, FORMOutput.TAB_PipeOutput, FORMOutput.TAB_JunctionOutput} 'Must put in copy so can loop through the
                'graphs tabs
                ExportLog.Add($"Processing Top Level Tab: {T.Name}")
                For Each C As Control In T.Controls
                    ExportLog.Add($"Processing Control: {C.Name}")
                    ' Only tab pages are searched; any other control placed directly on a tab is
                    ' logged and not searched for lists.
                    If TypeOf C Is RENVEVIATabPage = False Then
                        ExportLog.Add($"WARNING: Unexpected Control Type Encountered: '{C.GetType.ToString}'. Control skipped!")
                        Continue For
                    End If

                    For Each subC As Control In C.Controls
                        ExportLog.Add($"Processing Child Control: {subC.Name}")
                        ' A RENVEVIAGrid passes this filter, but neither branch below handles it,
                        ' so a grid is logged as processed yet adds no entry.
                        If TypeOf subC Is RENVEVIAGrid = False AndAlso TypeOf subC Is System.Windows.Forms.ListBox = False AndAlso TypeOf subC Is TreeList = False Then
                            ExportLog.Add($"WARNING: Child Control is unexpected type:'{subC.GetType.ToString}'. Control skipped!")
                            Continue For
                        End If


                        Dim DataList As New List(Of String)
                        Dim ExportFormatted As Boolean = True

                        If TypeOf subC Is System.Windows.Forms.ListBox Then 'could be listbox

                            ExportLog.Add($"Processing child control of type ListBox: {C.Name}")
                            'INPUT
                            Dim LBoxTempList As New List(Of String)
                            Dim LBOX As System.Windows.Forms.ListBox = subC
                            Dim LBOXName As String
                            Dim Val As System.Windows.Forms.ListBox.ObjectCollection

                            Val = LBOX.Items
                            For Each sVal As Object In Val
                                LBoxTempList.Add(sVal.ToString)
                            Next
                            ' The key is the tab page's name, not the list box's, with every "."
                            ' removed; e.g. a page named "Out.Summary" gives "OutSummary".
                            LBOXName = C.Name.Replace(".", "")
                            ExportData.Add(LBOXName, LBoxTempList)
                        ElseIf TypeOf subC Is TreeList Then 'could be output treelist
                            ExportLog.Add($"Processing child control of type TreeList: {C.Name}")
                            'OUTPUT
                            Dim DataListSubTemp As New List(Of String)
                            Dim OutputTreeList As TreeList = subC
                            Dim Nodes As TreeListNodes = OutputTreeList.Nodes
                            ' Tree nodes are flattened depth first into DataListSubTemp, which is
                            ' then stored under the page name just like a list box.
                            ExportVisibleOutputTreeNode(Nodes, DataListSubTemp)
                            Dim OutputPageName As String = C.Name.Replace(".", "")
                            ExportData.Add(OutputPageName, DataListSubTemp)
                        End If


                    Next

                Next
            Next
            ExportLog.Add("Grid export complete.")
        Catch ex As Exception
            ' Logs the inner exception when one exists, otherwise the exception itself.
            ExportLog.Add($"ERROR: Unexpected error in grid export: {If(ex.InnerException, ex).ToString}")
        End Try

        Return ExportData

    End Function

    ''' <summary>
    ''' Get all the parameter data values.
    ''' </summary>
    ''' <returns></returns>
    Public Function GetParameters(ByRef ExportLog As List(Of String)) As Dictionary(Of String, Dictionary(Of String, Compare_Export.Model.Parameter))

        ' Reads solver results into groups keyed by names such as "pipe_parameters". Each group
        ' maps "prefix_ID" to a Parameter whose Data maps an element number, as text, to its value
        ' as text. For each group, the method walks a fixed range of OutputParameter slots and
        ' asks SolveMod for one value per element. PipeOptExtVars and PipeOptExtRes are shared
        ' result buffers for the pipe, pipe opt and pipe HT groups. They are sized MaxPipeIndex,
        ' so indices 0 through MaxPipeIndex exist.
        Dim PipeOptExtVars(MaxPipeIndex) As Double, PipeOptExtRes(MaxPipeIndex) As String

        ' UnitsFromCombo only receives TryGetValue's output. When a unit type is missing from
        ' SolverUnits, the If falls back to "None", so a value left from an earlier parameter is
        ' never used.
        Dim UnitsFromCombo As String = ""

        Dim AllParams As New Dictionary(Of String, Dictionary(Of String, Compare_Export.Model.Parameter))

        ExportLog.Add("Starting Parameter Export.")

        'Gather the junction ids and index
        Dim JctIDVals As New List(Of Integer)
        ' Each index list starts with a 0 placeholder while its ID list does not, so Index(k) and
        ' IDVals(k - 1) describe the same junction. The summary calls get Count - 1 as the number
        ' of real entries, and results are read from slot 1 on. For example, two junctions with
        ' JctType 17 give CvJctIndex {0, a, b}, so 2 is passed, PumpSumExtVars has slots 0 to 2,
        ' and two pairs are zipped.
        Dim CvJctIndex As New List(Of Integer) From {0}
        Dim CvJctIDVals As New List(Of Integer)
        Dim AddJctIndex As New List(Of Integer) From {0}
        Dim AddJctIDVals As New List(Of Integer)
        Dim An1JctIndex As New List(Of Integer) From {0}
        Dim An1JctIDVals As New List(Of Integer)
        Dim An2JctIndex As New List(Of Integer) From {0}
        Dim An2JctIDVals As New List(Of Integer)


        Dim PipeIDVals As New List(Of Integer)

        'Get a pipe and junction list
        For i = 1 To JctObj.Length - 1
            ' Index 0 of JctObj and PipeObj is not read. JctIDVals takes every junction in array
            ' order, while the four typed lists take only junctions matching a listed JctType;
            ' other types appear only in JctIDVals.
            JctIDVals.Add(JctObj(i).Number)
            Select Case JctObj(i).JctType
                Case 8
                    An1JctIndex.Add(JctObj(i).JctIndex)
                    An1JctIDVals.Add(JctObj(i).Number)
                Case 2
                    An2JctIndex.Add(JctObj(i).JctIndex)
                    An2JctIDVals.Add(JctObj(i).Number)
                Case 15
                    AddJctIndex.Add(JctObj(i).JctIndex)
                    AddJctIDVals.Add(JctObj(i).Number)
                Case 17
                    CvJctIndex.Add(JctObj(i).JctIndex)
                    CvJctIDVals.Add(JctObj(i).Number)
            End Select
        Next

        For i = 1 To PipeObj.Length - 1
            ' Pipe numbers are kept in PipeObj order, so PipeIDVals(k - 1) pairs with result slot
            ' k after Skip(1).
            PipeIDVals.Add(PipeObj(i).Number)
        Next

        ' Everything from here on is in one Try, so a failure in any group ends the remaining
        ' groups. AllParams keeps only what was stored before the failure. The internal group is
        ' stored as soon as it is built, but the other groups are stored only at the end, so a
        ' failure in between leaves pipe_internal_parameters as the only entry.
        Try
            ExportLog.Add("Exporting Pipe Parameters")

            Dim PipeParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            If ComponentData.PipeOutputParams IsNot Nothing Then
                ' The slot range is fixed, so ComponentData.PipeOutputParams must have entries
                ' through index 198, or indexing throws and ends the export. The later groups'
                ' upper bounds work the same way.
                For i = 1 To 198
                    Dim Param As OutputParameter = ComponentData.PipeOutputParams(i)
                    ' Slots named "Undefined" or with DisplayStatus below zero are skipped. A
                    ' DisplayStatus of zero is kept with the flag below set to false, and a
                    ' positive one with it true.
                    If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                    ' Arguments in order: ID, control name, value type ("String" when
                    ' TextOnlyOutput, otherwise "Double"), DisplayStatus > 0, and the unit text or
                    ' "None".
                    Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                 "String"), Param.DisplayStatus > 0,
                                                                                 If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                    If Param.TextOnlyOutput = True Then
                        SolveMod.GetPipeInputVars(PipeOptExtRes, Param.ID, 0, 1, -1)
                        ' Zip pairs pipe numbers with results from slot 1 and stops at the shorter
                        ' sequence, so buffer slots beyond the pipe count are dropped. For
                        ' example, pipes 5 and 9 with slot1 "A" and slot2 "B" give {"5": "A", "9":
                        ' "B"}. ToDictionary throws on a repeated pipe number, which ends the
                        ' parameter export through the outer Catch.
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    Else
                        SolveMod.GetPipeOutputVars(PipeOptExtVars, Param.ID, "", 0, False, False, -1, False)
                        ' Numbers become text through Double.ToString, so the written format
                        ' follows the current culture.
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    End If
                    ' Keys join a group prefix with the parameter ID; e.g. ID 12 gives
                    ' "pipe_parameter_12". Two slots with the same ID would make Add throw.
                    PipeParams.Add("pipe_parameter_" & NewParam.ID.ToString, NewParam)
                Next
            End If

            ExportLog.Add("Exporting Pipe Opt Parameters")

            Dim PipeOptParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            ' RCTindex is a zero-filled Integer array of MaxPipeIndex + 1 entries; nothing in this
            ' method writes to it before the opt calls receive it.
            Dim RCTindex(MaxPipeIndex) As Integer

            If ComponentData.PipeOptOutputParams IsNot Nothing Then
                For i = 1 To 19
                    Dim Param As OutputParameter = ComponentData.PipeOptOutputParams(i)
                    If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                    Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                 "String"), Param.DisplayStatus > 0,
                                                                                 If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                    If Param.TextOnlyOutput = True Then
                        SolveMod.GetPipeOptInputVars(MaxPipeIndex, RCTindex, PipeOptExtRes, Param.ID, 0, False)
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    Else
                        SolveMod.GetPipeOptOutputVars(MaxPipeIndex, RCTindex, PipeOptExtVars, Param.ID, "",
                                                           0, False, False)
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    End If
                    PipeOptParams.Add("pipe_opt_parameter_" & NewParam.ID.ToString, NewParam)
                Next
            End If

            ExportLog.Add("Exporting Pipe Internal Parameters")

            Dim PipeIntParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            ' This group needs at least one pipe beyond the unused index 0. Unlike the fixed-range
            ' groups, it walks every slot of PipeInternalParams and skips Nothing entries.
            If ComponentData.PipeInternalParams IsNot Nothing AndAlso PipeObj IsNot Nothing AndAlso PipeObj.Length > 1 Then
                For n = 1 To ComponentData.PipeInternalParams.Length - 1
                    Dim Param As OutputParameter = ComponentData.PipeInternalParams(n)
                    If Param Is Nothing Then Continue For
                    If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                    Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                 "String"), Param.DisplayStatus > 0,
                                                                                 If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                    Dim Data As New Dictionary(Of String, String)
                    For j = 1 To PipeObj.Length - 1
                        Dim VarCount As Long = PipeObj(j).NumCompSections
                        ' Each pipe gets a fresh buffer with indices 0 to VarCount + 1, and values
                        ' 1 through VarCount + 1 are read back. For example, pipe 7 with 3
                        ' sections gives keys "7-1" through "7-4". The indexer assignment
                        ' overwrites, rather than throws, if two pipes share a number.
                        Dim PipeIntVars(VarCount + 1) As Single
                        SOLVMOD2.GetPipeInternalVars(PipeIntVars, Param.ID, If(SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"), j, VarCount, True)
                        Dim topsection As Integer = VarCount + 1
                        For k = 1 To topsection
                            Data($"{PipeObj(j).Number}-{k}") = PipeIntVars(k).ToString
                        Next
                    Next
                    NewParam.Data = Data
                    PipeIntParams.Add("pipe_internal_parameter_" & NewParam.ID.ToString(), NewParam)
                Next
            End If
            ' Stored right away, before the remaining groups are built; see the note at the start
            ' of the Try.
            AllParams.Add("pipe_internal_parameters", PipeIntParams)

            ExportLog.Add("Exporting Pipe HT Parameters")

            Dim PipeHTParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            If ComponentData.PipeHTOutputParams IsNot Nothing Then
                For i = 1 To 30
                    Dim Param As OutputParameter = ComponentData.PipeHTOutputParams(i)
                    If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                    Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                 "String"), Param.DisplayStatus > 0,
                                                                                 If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                    If Param.TextOnlyOutput = True Then
                        SolveMod.GetPipeHTInputVars(PipeOptExtRes, Param.ID, 0)
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    Else
                        SolveMod.GetPipeHTOutputVars(PipeOptExtVars, Param.ID, "", 0, False, False)
                        NewParam.Data = PipeIDVals.Zip(PipeOptExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    End If
                    PipeHTParams.Add("pipe_ht_parameter_" & NewParam.ID.ToString, NewParam)
                Next
            End If

            ExportLog.Add("Exporting Junction Parameters")

            Dim JctParams As New Dictionary(Of String, Compare_Export.Model.Parameter)
            ' Junction buffers are sized MaxJctIndex, and their results are zipped with JctIDVals,
            ' which holds every junction rather than one type.
            Dim PipeJctExtVars(MaxJctIndex) As Double, PipeJctExtRes(MaxJctIndex) As String

            If ComponentData.JctOutputParams IsNot Nothing Then
                For i = 1 To 70
                    Dim Param As OutputParameter = ComponentData.JctOutputParams(i)
                    If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                    Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                 "String"), Param.DisplayStatus > 0,
                                                                                 If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                    If Param.TextOnlyOutput = True Then
                        SolveMod.GetJctInputVars(PipeJctExtRes, Param.ID, 0, -1, 1)
                        NewParam.Data = JctIDVals.Zip(PipeJctExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    Else
                        SolveMod.GetJctOutputVars(PipeJctExtVars, Param.ID, "", 0, False, 0, False, 3, False)
                        NewParam.Data = JctIDVals.Zip(PipeJctExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                    End If
                    JctParams.Add("junction_parameter_" & NewParam.ID.ToString, NewParam)
                Next
            End If

            ExportLog.Add("Exporting Pump Summary Parameters")

            Dim PumpSumParams As New Dictionary(Of String, Compare_Export.Model.Parameter)
            ' Sized by the number of JctType 17 IDs, giving slots 0 through that count; slot 0 is
            ' skipped when zipping. The heat exchanger, valve and tank groups size their buffers
            ' the same way from their own ID lists.
            Dim PumpSumExtVars(CvJctIDVals.Count) As Double, PumpSumExtRes(CvJctIDVals.Count) As String

            If ComponentData.PumpSumOutputParams IsNot Nothing Then
                If CvJctIndex.Count > 0 Then
                    For i = 1 To 55
                        Dim Param As OutputParameter = ComponentData.PumpSumOutputParams(i)
                        If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                        Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                     "String"), Param.DisplayStatus > 0,
                                                                                     If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                        If Param.TextOnlyOutput = True Then
                            ' ToArray passes the placeholder as well, so array position k holds
                            ' the index of the k-th junction of this type, matching result slot k.
                            SolveMod.GetPumpSumTextOnlyVars(CvJctIndex.Count - 1, CvJctIndex.ToArray, PumpSumExtRes, Param.ID, 0)
                            NewParam.Data = CvJctIDVals.Zip(PumpSumExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        Else
                            SolveMod.GetPumpSumOutputVars(CvJctIndex.Count - 1, CvJctIndex.ToArray, PumpSumExtVars, Param.ID, "", 0, SolveMod.ViscousPumpCorrectionsExist(0), False, -1, False)
                            NewParam.Data = CvJctIDVals.Zip(PumpSumExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        End If
                        PumpSumParams.Add("pump_sum_parameter_" & NewParam.ID.ToString, NewParam)
                    Next
                End If
            End If

            ExportLog.Add("Exporting Heat Exchanger Summary Parameters")

            Dim HexSumParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            Dim HexSumExtVars(AddJctIDVals.Count) As Double, HexSumExtRes(AddJctIDVals.Count) As String

            If ComponentData.HexSumOutputParams IsNot Nothing Then
                If AddJctIndex.Count > 0 Then
                    For i = 1 To 25
                        Dim Param As OutputParameter = ComponentData.HexSumOutputParams(i)
                        If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                        Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                     "String"), Param.DisplayStatus > 0,
                                                                                     If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                        If Param.TextOnlyOutput = True Then
                            SolveMod.GetHexSumTextOnlyVars(AddJctIndex.Count - 1, AddJctIndex.ToArray, HexSumExtRes, Param.ID, 0)
                            NewParam.Data = AddJctIDVals.Zip(HexSumExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        Else
                            SolveMod.GetHexSumOutputVars(AddJctIndex.Count - 1, AddJctIndex.ToArray, HexSumExtVars, Param.ID, "", 0, False, -1, False)
                            NewParam.Data = AddJctIDVals.Zip(HexSumExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        End If
                        HexSumParams.Add("hex_sum_parameter_" & NewParam.ID.ToString, NewParam)
                    Next
                End If
            End If

            ExportLog.Add("Exporting Valve Summary Parameters")

            Dim ValveSumParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            ' The valve group reads the junctions collected under JctType 8; the tank group below
            ' uses those collected under JctType 2.
            Dim ValveSumExtVars(An1JctIDVals.Count) As Double, ValveSumExtRes(An1JctIDVals.Count) As String

            If ComponentData.ValveSumOutputParams IsNot Nothing Then
                If An1JctIndex.Count > 0 Then
                    For i = 1 To 31
                        Dim Param As OutputParameter = ComponentData.ValveSumOutputParams(i)
                        If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                        Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                     "String"), Param.DisplayStatus > 0,
                                                                                     If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                        If Param.TextOnlyOutput = True Then
                            SolveMod.GetValveSumTextOnlyVars(
                                An1JctIndex.Count - 1, An1JctIndex.ToArray, ValveSumExtRes, Param.ID,
                                0, -1, 1)
                            NewParam.Data = An1JctIDVals.Zip(ValveSumExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        Else
                            SolveMod.GetValveSumOutputVars(
                                An1JctIndex.Count - 1, An1JctIndex.ToArray, ValveSumExtVars, Param.ID, "", 0, False,
                                -1, False)
                            NewParam.Data = An1JctIDVals.Zip(ValveSumExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        End If
                        ValveSumParams.Add("valve_sum_parameter_" & NewParam.ID.ToString, NewParam)
                    Next
                End If
            End If

            ExportLog.Add("Exporting Tank Summary Parameters")

            Dim TankSumParams As New Dictionary(Of String, Compare_Export.Model.Parameter)

            Dim TankSumExtVars(An2JctIDVals.Count) As Double, TankSumExtRes(An2JctIDVals.Count) As String

            If ComponentData.TankSumOutputParams IsNot Nothing Then
                If An2JctIndex.Count > 0 Then
                    For i = 1 To 16
                        Dim Param As OutputParameter = ComponentData.TankSumOutputParams(i)
                        If Param.OutputCtrlName = "Undefined" OrElse Param.DisplayStatus < 0 Then Continue For

                        Dim NewParam As New Compare_Export.Model.Parameter(Param.ID, Param.OutputCtrlName, If(Not Param.TextOnlyOutput, "Double",
                                                                                     "String"), Param.DisplayStatus > 0,
                                                                                     If(GlobalDeclarations.SolverUnits.TryGetValue(Param.UnitType, UnitsFromCombo), UnitsFromCombo, "None"))

                        If Param.TextOnlyOutput = True Then
                            SolveMod.GetTankSumTextOnlyVars(An2JctIndex.Count - 1, An2JctIndex.ToArray, TankSumExtRes,
                                                                 Param.ID, 0)
                            NewParam.Data = An2JctIDVals.Zip(TankSumExtRes.Skip(1), Function(n, v) New With {.Key = n, .Val = v}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        Else
                            SolveMod.GetTankSumOutputVars(An2JctIndex.Count - 1, An2JctIndex.ToArray, TankSumExtVars, Param.ID,
                                                               "", 0, False, -1, False)
                            NewParam.Data = An2JctIDVals.Zip(TankSumExtVars.Skip(1), Function(n, v) New With {.Key = n, .Val = v.ToString}).ToDictionary(Function(x) x.Key.ToString, Function(x) x.Val)
                        End If
                        TankSumParams.Add("tank_sum_parameter_" & NewParam.ID.ToString, NewParam)
                    Next
                End If
            End If

            ' A group whose source array was Nothing is still stored here, as an empty dictionary.
            AllParams.Add("pipe_parameters", PipeParams)
            AllParams.Add("pipe_opt_parameters", PipeOptParams)
            AllParams.Add("pipe_ht_parameters", PipeHTParams)
            AllParams.Add("junction_parameters", JctParams)
            AllParams.Add("pump_sum_parameters", PumpSumParams)
            AllParams.Add("hex_sum_parameters", HexSumParams)
            AllParams.Add("valve_sum_parameters", ValveSumParams)
            AllParams.Add("tank_sum_parameters", TankSumParams)

            ' The GSC variables, GSC goals and cost report come ready-built from SolveMod, which
            ' receives the same ExportLog. The cost report also gets SolveMod's row-to-index maps
            ' for pipes and junctions.
            AllParams.Add("gsc_variables", SolveMod.GetGSCVariables(ExportLog))

            AllParams.Add("gsc_goals", SolveMod.GetGSCGoals(ExportLog))

            AllParams.Add("cost_report", SolveMod.GetCostReport(ExportLog, SolveMod.PipeIndexFromRow, SolveMod.JctIndexFromRow))

        Catch ex As Exception
            ' Only the message and stack trace are logged, and AllParams is still returned with
            ' the groups stored so far.
            ExportLog.Add($"Parameter Export Failed: {ex.Message}")
            ExportLog.Add(ex.StackTrace)
        End Try

        Return AllParams

    End Function


#End Region

#Region "Export Lists"

    ''' <summary>
    ''' Appends the column 0 display text of each node, then recurses into its children before
    ''' moving to the next sibling. For example, root A with children B (which has child D) and C
    ''' gives A, B, D, C. No node state is checked here. DataList is filled in place and shared
    ''' across the recursion.
    ''' </summary>
    Public Sub ExportVisibleOutputTreeNode(Nodes As TreeListNodes, ByRef DataList As List(Of String))

        For Each rn As TreeListNode In Nodes
            DataList.Add(rn.GetDisplayText(0))
            ExportVisibleOutputTreeNode(rn.Nodes, DataList)
        Next

    End Sub

#End Region

#Region "Export Graphs"

    ''' <summary>
    ''' Rebuilds each graph in the current graph list and returns its plotted traces, keyed by list
    ''' item name with dots removed. Each trace's points are written to their own JSON file in the
    ''' batch's result directory. The method briefly activates the graph tabber with the graph guide
    ''' off, restores the earlier window and guide setting, and then starts the graph process. Each
    ''' path after the start ends the process, either through the closing steps after the loop or
    ''' through CloseGraphProcess.
    ''' </summary>
    Public Function GetGraphs(ByRef Batch As Compare_Export, ByRef ExportLog As List(Of String)) As Dictionary(Of String, Compare_Export.Model.Graph)
        Dim ExportData As New Dictionary(Of String, Compare_Export.Model.Graph)
        ' Tells the Catch whether the closing steps still need to run. It is cleared just before
        ' each normal close, so a failure inside those steps is not followed by a second close
        ' attempt.
        Dim GraphProcessStarted As Boolean = False

        Try
            ExportLog.Add("Starting Graph Export.")

            ' Save starting window and graph guide setting
            Dim StartingWindow As PrimaryWindowEnum = FORMMDI.PrimaryWindowActive
            ' Both values are captured before anything changes them, so the restore below can put
            ' them back.
            Dim GraphGuideSetting As Boolean = ComponentData.GuideSettings.AutoShowGraphGuide

            ExportLog.Add($"Disable graph guide, set graph tab active, do events.")

            ' Hide graph guide
            ComponentData.GuideSettings.AutoShowGraphGuide = False

            ' Activate graph tabber so that the dropdown control for axis selection will be visible
            FORMMDI.SetActiveForm(FormGraphTabber)

            ' Do events
            Application.DoEvents()

            ExportLog.Add("Reset graph guide setting and active window.")

            ' Reset active window to where we started
            If StartingWindow <> FORMMDI.PrimaryWindowActive Then
                ' Runs only when activating the tabber changed the primary window. The earlier
                ' form is reactivated and PrimaryWindowActive is set back explicitly. For a
                ' StartingWindow outside these cases, no form is activated, but
                ' PrimaryWindowActive is still reset.
                Select Case StartingWindow
                    Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                        FORMMDI.SetActiveForm(FormGraphTabber)
                    Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                        FORMMDI.SetActiveForm(FORMInput)
                    Case PrimaryWindowEnum.OUTPUT_WINDOW
                        FORMMDI.SetActiveForm(FORMOutput)
                    Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                        FORMMDI.SetActiveForm(FORMVisual)
                    Case PrimaryWindowEnum.WORKSPACE_WINDOW
                        FORMMDI.SetActiveForm(FORMWorkspace)
                End Select
                FORMMDI.PrimaryWindowActive = StartingWindow
            End If

            ' Return graph guide setting to original value
            ComponentData.GuideSettings.AutoShowGraphGuide = GraphGuideSetting

            ExportLog.Add($"Graph Process Start.")

            ' Save graph to disk
            FORMMDI.GraphList.GraphProcessStart(True)
            ' Set only after the start call returns, so a failure inside the start does not
            ' trigger the closing steps.
            GraphProcessStarted = True

            ' Returning here leaves before the closing steps at the end of the loop, so the graph
            ' tab is closed and the graph process ended before returning.
            If CurrentGraphSets.Count = 0 Then
                ExportLog.Add("There are no graph list items. Stop export.")
                GraphProcessStarted = False
                CloseGraphProcess()
                Return New Dictionary(Of String, Compare_Export.Model.Graph)()
            End If
            Dim FolderCount = 0
            Dim ListItemCount = 0
            ExportLog.Add("Begin loop of graph list items. First level nodes are folders.")
            ' Only two levels are read: top-level nodes are folders, and their direct children are
            ' list items. Deeper nodes are ignored. ListItemCount runs across all folders, so
            ' graph numbers and trace file names stay distinct between folders.
            For Each FolderNode As TreeNode In FORMMDI.GraphList.lst_Current.Nodes
                ExportLog.Add($"Processing graph folder: {FolderNode.Text}")

                For Each ListItemNode As TreeNode In FolderNode.Nodes
                    ExportLog.Add($"Processing graph list item: {ListItemNode.Text}")
                    Dim ThisGraph As New Compare_Export.Model.Graph With {.GraphListItemName = ListItemNode.Text, .GraphListItemNumber = ListItemCount}
                    ' Save graph parameters to data graph form
                    ExportLog.Add($"Create new graph class, load parameters, and build graph.")
                    ' The list item's Tag must hold a Graph_Cls, or CType throws and ends the
                    ' export through the Catch. DataGraphSet is replaced and its properties
                    ' loaded, in that order, before BuildAFTGraphData is called.
                    FORMGraphData.DataGraphSet = New Graph_Cls(CType(ListItemNode.Tag, Graph_Cls))
                    FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                    Dim AFTGraphData As List(Of AFTGraphData) = FORMGraphData.BuildAFTGraphData
                    ' Write graph data to file
                    Dim AxisCount = 0
                    ' TraceCount restarts at 0 for each list item and counts only plotted series
                    ' across all axes of that graph, so skipped series leave no gaps in the
                    ' numbering.
                    Dim TraceCount = 0
                    For Each Axis In AFTGraphData
                        ExportLog.Add($"Processing graph data object.")
                        For Each Trace In Axis.Series
                            ExportLog.Add($"Processing graph series: {Trace.Name}")
                            If Trace.PlotSeries = False Then
                                ExportLog.Add($"Series is not visible. Skipped.")
                                Continue For
                            End If

                            ' For a standard instruction, DisplayAxis 2 selects YTitles(1) and any
                            ' other value selects YTitles(0); other instructions always use
                            ' YTitles(0).
                            Dim RightYAxis As Boolean = 2 = Trace.DisplayAxis
                            Dim NewTrace As New Compare_Export.Model.Graph.TraceInfo() With {.GraphSeriesNumber = TraceCount}

                            ' For example, graph 4, trace 2 gives the model base name followed by
                            ' ".GRAPH#4.TRACE#2.AFTTRACE". The same string is passed to
                            ' WriteTraceToJSON as the file to write and kept in DataFile.
                            NewTrace.DataFile = CommonStrings.FileNameWithoutExtension("") & ".GRAPH#" & ListItemCount.ToString & ".TRACE#" & TraceCount.ToString & ".AFTTRACE"

                            NewTrace.LegendName = Trace.Name
                            NewTrace.XAxisTitle = Axis.XTitle
                            ' Titles are expected in the form "Name (Unit)". For "Temperature
                            ' (F)", "(" is at 12, so Substring(0, 11) gives "Temperature" with the
                            ' space dropped. If the title has no "(" after its first character,
                            ' the whole title is used.
                            NewTrace.XAxisParameter = If(Axis.XTitle.IndexOf("(") > 0, Axis.XTitle.Substring(0, Axis.XTitle.IndexOf("(") - 1), Axis.XTitle)

                            ' Output axis strings (e.g., temperature (Fahrenheit))
                            If TypeOf (Axis.GraphInstruction) Is AFTGraphInstruction_Standard Then

                                ' Standard instructions take both units and the Y parameter name
                                ' from the series' ParameterInfo; only the X parameter comes from
                                ' parsing the title.
                                NewTrace.XAxisUnit = Trace.ParameterInfo.XUnits
                                If RightYAxis Then
                                    NewTrace.YAxisTitle = Axis.YTitles(1)
                                Else
                                    NewTrace.YAxisTitle = Axis.YTitles(0)
                                End If
                                NewTrace.YAxisParameter = Trace.ParameterInfo.ParameterName
                                NewTrace.YAxisUnit = Trace.ParameterInfo.YUnits

                            Else
                                ' Units come from the title text between the first "(" and the
                                ' final character, which is taken to be ")". For "Temperature
                                ' (F)", "(" is at 12, so Substring(13, 15 - 12 - 2) gives "F". The
                                ' Y title is split the same way.
                                NewTrace.XAxisUnit = Axis.XTitle.Substring(Axis.XTitle.IndexOf("(") + 1, Axis.XTitle.Length - Axis.XTitle.IndexOf("(") - 2)
                                NewTrace.YAxisTitle = Axis.YTitles(0)
                                NewTrace.YAxisParameter = If(Axis.YTitles(0).IndexOf("(") > 0, Axis.YTitles(0).Substring(0, Axis.YTitles(0).IndexOf("(") - 1), Axis.YTitles(0))
                                NewTrace.YAxisUnit = Axis.YTitles(0).Substring(Axis.YTitles(0).IndexOf("(") + 1, Axis.YTitles(0).Length - Axis.YTitles(0).IndexOf("(") - 2)
                            End If

                            Dim TraceData As New Compare_Export.Model.Graph.TraceData
                            Dim coords As New List(Of PointF)
                            ' X and Y are read at the same index, so YData must have at least as
                            ' many points as XData. Each point widens the bounds on NewTrace,
                            ' which start from whatever TraceInfo sets, and the ranges are taken
                            ' from those bounds after the loop.
                            For i = 0 To Trace.XData.Count - 1
                                Dim x As Single = Trace.XData.Item(i)
                                Dim y As Single = Trace.YData.Item(i)
                                If y < NewTrace.YMin Then NewTrace.YMin = y
                                If y > NewTrace.YMax Then NewTrace.YMax = y
                                If x < NewTrace.XMin Then NewTrace.XMin = x
                                If x > NewTrace.XMax Then NewTrace.XMax = x
                                Dim coord As New PointF(x, y)
                                coords.Add(coord)
                            Next
                            TraceData.Data = coords.ToArray
                            NewTrace.XRange = NewTrace.XMax - NewTrace.XMin
                            NewTrace.YRange = NewTrace.YMax - NewTrace.YMin
                            ' WriteTraceToJSON logs and swallows its own errors, so the trace is
                            ' still listed in ThisGraph even if its file was not written.
                            WriteTraceToJSON(Batch, TraceData, NewTrace.DataFile)
                            ' Trace keys join the legend name and series number, then drop dots;
                            ' e.g. legend "P.1" as series 3 gives "P13".
                            ThisGraph.Traces.Add((NewTrace.LegendName & NewTrace.GraphSeriesNumber.ToString).Replace(".", ""), NewTrace)
                            TraceCount += 1
                        Next
                        AxisCount += 1
                    Next
                    ' Graph keys are list item names with dots removed. Two items whose names
                    ' match after that make Add throw, which ends the export through the Catch
                    ' while keeping the graphs gathered so far.
                    ExportData.Add(ThisGraph.GraphListItemName.Replace(".", ""), ThisGraph)
                    ListItemCount += 1
                Next
                FolderCount += 1
            Next
            ' Finally, close graph
            ExportLog.Add("Close graph tab, reset views, end graph process.")
            GraphProcessStarted = False
            ' These steps match CloseGraphProcess, so a change to one should be made to the other.
            FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
            FormGraphTabber.SetTabStyles()
            FORMGraphData.Visible = True
            FORMMDI.GraphList.GraphProcessEnd(True, False)
            ExportLog.Add("Graph Export complete.")
        Catch ex As Exception
            ' An exception after the graph process started runs the closing steps here. The window
            ' and graph guide were already restored above.
            ExportLog.Add($"ERROR: Unexpected error in graph export: {ex.ToString}")
            If GraphProcessStarted Then
                Try
                    CloseGraphProcess()
                Catch closeEx As Exception
                    ExportLog.Add($"ERROR: Unexpected error closing graph process: {closeEx.ToString}")
                End Try
            End If
        End Try

        ' Returns the graphs gathered so far, including after a failure.
        Return ExportData

    End Function

#End Region

#Region "Support Functions"

    ''' <summary>
    ''' Closes the main graph document tab, restores the tab styles, shows FORMGraphData again and
    ''' ends the graph process. GetGraphs calls this on its empty-list and failure paths and runs
    ''' the same steps inline after a normal loop.
    ''' </summary>
    Private Sub CloseGraphProcess()
        FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
        FormGraphTabber.SetTabStyles()
        FORMGraphData.Visible = True
        FORMMDI.GraphList.GraphProcessEnd(True, False)
    End Sub

    ''' <summary>
    ''' Serializes the whole Batch as indented JSON to ParameterOutput.AFTTESTSUMMARY in
    ''' Batch.OriginalResultDirectory, creating the directory first. Progress and timing go to the
    ''' console. Unlike WriteTraceToJSON, a failure prints the elapsed time and then rethrows to the
    ''' caller.
    ''' </summary>
    Public Sub WriteBatchToJSON(ByVal Batch As Compare_Export)

        Dim DirectoryOutput = Batch.OriginalResultDirectory
        Dim Watch = New Stopwatch()

        Directory.CreateDirectory(DirectoryOutput)
        Dim ParameterSummaryFile = "ParameterOutput.AFTTESTSUMMARY"
        Dim fullPath = Path.Combine(DirectoryOutput, ParameterSummaryFile)
        Dim Options = New JsonSerializerOptions With {.WriteIndented = True}

        Console.WriteLine("Creating ParameterOutput.AFTTESTSUMMARY file.")

        Try
            ' FileMode.OpenOrCreate does not truncate, so an existing file is deleted first to
            ' keep bytes from a longer earlier file from trailing the new JSON.
            If File.Exists(fullPath) Then File.Delete(fullPath)
            Watch.Restart()
            Using createStream = New FileStream(fullPath, FileMode.OpenOrCreate)
                JsonSerializer.Serialize(createStream, Batch, Options)
            End Using
            Console.WriteLine($"Stream operation succeeeded in {Watch.ElapsedMilliseconds} milliseconds.")
            Watch.Stop()
        Catch
            Console.WriteLine("Stream failed after " & Watch.ElapsedMilliseconds & " milliseconds.")
            Watch.Stop()
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Writes one trace's point data as indented JSON to FileName inside the batch's result
    ''' directory, using the same delete-then-create step as WriteBatchToJSON. Batch is only read
    ''' here. Any exception, including from directory creation or the delete, goes to
    ''' CommonFiles.WriteLog and is not rethrown, so GetGraphs carries on with the next trace.
    ''' </summary>
    Public Sub WriteTraceToJSON(ByRef Batch As Compare_Export, ByVal Trace As Compare_Export.Model.Graph.TraceData, ByVal FileName As String)

        Dim DirectoryOutput = Batch.OriginalResultDirectory

        Try
            Directory.CreateDirectory(DirectoryOutput)
            Dim fullPath = Path.Combine(DirectoryOutput, FileName)
            Dim Options = New JsonSerializerOptions With {.WriteIndented = True}
            If File.Exists(fullPath) Then File.Delete(fullPath)
            Using createStream = New FileStream(fullPath, FileMode.OpenOrCreate)
                JsonSerializer.Serialize(createStream, Trace, Options)
            End Using
        Catch ex As Exception
            CommonFiles.WriteLog(ex)
        End Try

    End Sub


#End Region

End Module
End Namespace
