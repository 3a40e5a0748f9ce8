' Runs batch and bulk graph operations for the graph list form. It can build a multi-scenario
' graph into its own folder and export every graph of the unnamed group as PNG and tab-separated
' text. It can also close or delete all graphs in the selected folder, or load a folder's graphs
' into separate tabs or into one combined multi-scenario chart. The tree lst_Current supplies the
' work: top-level nodes carry a CGraphGroup in Tag and their children carry graph sets. Building
' shares one pipeline: FORMGraphData gets a Graph_Cls made from a node's Tag, loads its
' parameters, and BuildGraph renders into FORMGraph. The loading and export routines bracket their
' work with GraphProcessStart and GraphProcessEnd and make the data form visible again when done.
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraCharts
Imports System.IO

Partial Friend Class GraphList_Form
    Inherits System.Windows.Forms.Form

#Region "Menu clicks"
    ''' <summary>
    ''' Ensures the multi-scenario folder exists, builds the graph named BatchMultiScenarioGraphName
    ''' in a fresh tab, offers to save it under a chosen name, then closes the working tab.
    ''' </summary>
    Friend Sub BatchMultiScenario()
        Dim id As String = ""

        GlobalDeclarations.FORMMDI.SetActiveForm(GlobalDeclarations.FormGraphTabber)


        GraphProcessStart(True)
        GlobalDeclarations.FORMGraphData.Visible = False
        Try
            ' The folder and its CGraphGroup are created only once; later calls reuse the existing
            ' group.
            If CurrentGraphGroups.Keys.Contains(BatchMultiScenarioGraphFolder) Then
                'do nothing
            Else
                Dim nodenew As New TreeNode(BatchMultiScenarioGraphFolder)
                nodenew.ImageIndex = 12
                nodenew.SelectedImageIndex = 12
                Dim bol As Boolean = False
                ' Keeps folders in alphabetical order. The scan starts at index 1, so node 0 never
                ' moves. The new node goes before the first node whose trimmed text sorts after
                ' the name, ignoring case. Example: with nodes [root, Alpha, Delta] and the name
                ' Beta, Alpha compares greater and Delta compares less, so Beta is inserted at
                ' index 2. If no node sorts after the name, the folder is appended.
                For n As Integer = 1 To lst_Current.Nodes.Count - 1
                    If String.Compare(BatchMultiScenarioGraphFolder.ToUpper, lst_Current.Nodes(n).Text.Trim, StringComparison.OrdinalIgnoreCase) < 0 Then
                        lst_Current.Nodes.Insert(n, nodenew)
                        bol = True
                        Exit For
                    End If
                Next
                If bol = False Then
                    lst_Current.Nodes.Add(nodenew)
                End If

                Dim graphgroup As New CGraphGroup(nodenew.Text)
                ' Marks the group as multi-scenario before registration so GraphStateLoadList sees
                ' the flag.
                graphgroup.MultiScenario = True
                CurrentGraphGroups.Add(nodenew.Text, graphgroup)
                Me.GraphStateLoadList(nodenew.Text)
            End If

            lst_Current.SelectedNode = CommonControls.FindTreeNodeByText(lst_Current, BatchMultiScenarioGraphFolder)

            Dim doc As BaseDocument
            Dim iNewX As Integer = 10
            Dim iNewY As Integer = 10


            doc = FormGraphTabber.AddNewGraph(Nothing, Nothing, True)

            ' Lets the new tab finish creating before BuildGraph draws into FORMGraph.
            My.Application.DoEvents()

            Dim selectednode As TreeNode
            ' The graph must already exist under this name somewhere in the tree;
            ' FindTreeNodeByText supplies the node whose Tag seeds the graph set.
            selectednode = CommonControls.FindTreeNodeByText(lst_Current, BatchMultiScenarioGraphName)
            FORMGraphData.DataGraphSet = New Graph_Cls(selectednode.Tag)
            FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
            FORMGraphData.BuildGraph(BatchMultiScenarioGraphName)

            My.Application.DoEvents()

            Dim graph As Graph_UC = FORMGraph.GetGraphs()(0)

            ' menuNew returns the name to save under. A blank result skips saving entirely.
            Dim graphS As String = menuNew(BatchMultiScenarioGraphFolder, BatchMultiScenarioGraphName)
            If graphS.Trim <> "" Then
                Dim sErrorMessage As String = ""
                graph.GraphGraphset.Name = graphS
                ' The first save stores the graph under its new name. OriginalFormat is then
                ' captured as the saved format, and the graph is saved a second time after the tab
                ' styles are refreshed.
                graph.saveGraph(sErrorMessage)
                graph.GraphGraphset.OriginalFormat = graph.GraphGraphset.Format.GetProperties
                FormGraphTabber.SetTabStyles()
                graph.saveGraph(sErrorMessage)
            End If
        Catch ex As Exception
            ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        End Try

        ' Cleanup runs even after a failure, because the Catch above handles every exception.
        FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
        FormGraphTabber.SetTabStyles()
        GlobalDeclarations.FORMGraphData.Visible = True
        GraphProcessEnd(True, False)


        GlobalDeclarations.FORMMDI.SetActiveForm(GlobalDeclarations.FORMOutput)

        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Exports every graph under the group with a blank name. Each graph produces a PNG image and a
    ''' tab-separated text file in path, named with Prefix and the node index. With no graph sets at
    ''' all, nothing happens.
    ''' </summary>
    Friend Sub BatchExport(ByVal path As String, ByVal Prefix As String)
        If CurrentGraphSets.Count = 0 Then
            Exit Sub
        End If
        Dim id As String = ""

        GlobalDeclarations.FORMMDI.SetActiveForm(GlobalDeclarations.FormGraphTabber)

        GraphProcessStart(True)
        ' One working tab is opened up front. Every graph in the loop is rebuilt into it and it is
        ' closed at the end.
        Dim doc As BaseDocument = FormGraphTabber.AddNewGraph(Nothing, Nothing, True)
        Dim canform As Cancel_Form = Nothing
        Try

            ' Selects the first top-level group whose name is blank. If there is none, the
            ' previous selection stays and that folder is exported instead.
            For Each node As TreeNode In lst_Current.Nodes
                If DirectCast(node.Tag, CGraphGroup).Name.Trim = "" Then
                    lst_Current.SelectedNode = node
                    Exit For
                End If
            Next


            canform = New Cancel_Form


            Dim iNewX As Integer = 10
            Dim iNewY As Integer = 10
            canform.ShowGenericMessage("Export Graph Data and Images", "Generating Graphs...", True)
            canform.Owner = Me
            ' The progress counter is 1-based, while file names use node.Index, which is
            ' zero-based.
            Dim nodecount As Integer = 1
            canform.Show()
            canform.Refresh()

            For Each node As TreeNode In lst_Current.SelectedNode.Nodes
                My.Application.DoEvents()

                canform.ShowGenericMessage("Export Graph Data and Images", "Generating Graphs..." & node.Text & " (" & nodecount & " of " & lst_Current.SelectedNode.Nodes.Count & ")", True)
                canform.TopMost = True

                FORMGraphData.DataGraphSet = New Graph_Cls(node.Tag)
                FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                FORMGraphData.BuildGraph(node.Text)
                canform.Visible = False

                Dim img As Image
                My.Application.DoEvents()
                ' The new copy method trims 3 pixels from every edge of the captured image.
                ' Drawing at (-3,-3) onto a bitmap 6 pixels smaller does this: an 800x600 capture
                ' becomes a 794x594 file.
                If UseNewGraphCopyMethod Then
                    img = FORMGraph.GraphGetImage(System.Drawing.Imaging.ImageFormat.Png)
                    Dim cheight As Integer = 6
                    Dim cwidth As Integer = 6
                    Dim rect As Rectangle = New Rectangle(-(cheight \ 2), -(cwidth \ 2), img.Width - cwidth, img.Height - cheight)
                    Dim img2 As Image = New Bitmap(rect.Width, rect.Height)
                    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img2)
                    g.DrawImage(img, rect.X, rect.Y)
                    ' Example: with path "out" and Prefix "Run", the node at index 3 becomes
                    ' "out\Run Graph 3.png". Its data goes to "out\Run Graph 3.txt".
                    img2.Save(path & "\" & Prefix & " Graph " & node.Index & ".png")
                    g.Dispose()
                    img2.Dispose()
                    img.Dispose()
                    ' The new method passes Nothing for the chart, whereas the other branch passes
                    ' GRA_Data explicitly.
                    id = Graphics.CopyGraphDataToStr(Nothing, Nothing, vbTab)
                Else
                    FORMGraph.GRA_Data.ExportToImage(path & "\" & Prefix & " Graph " & node.Index & ".png", System.Drawing.Imaging.ImageFormat.Png)
                    id = Graphics.CopyGraphDataToStr(FORMGraph.GRA_Data, Nothing, vbTab)
                End If
                ' Passing False overwrites any existing text file from an earlier export.
                My.Computer.FileSystem.WriteAllText(path & "\" & Prefix & " Graph " & node.Index & ".txt", id, False)
                nodecount = nodecount + 1
                canform.Visible = False
            Next node
            canform.Close()
        Catch ex As Exception
            If canform IsNot Nothing Then canform.Close()
            ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        End Try

        ' Reached after any failure in the loop too, because the Catch handles every exception.
        FormGraphTabber.TabbedView1.Controller.Close(FORMGraph.docTabMain)
        FormGraphTabber.SetTabStyles()
        GlobalDeclarations.FORMGraphData.Visible = True
        GraphProcessEnd(True, False)
    End Sub

    ''' <summary>
    ''' Strips every character the file system rejects in a file name. Example: "a/b:c" becomes
    ''' "abc" on Windows.
    ''' </summary>
    Private Function RemoveInvalidFileNameChars(ByVal Input As String) As String
        Dim invalidFileNameChars As Char() = Path.GetInvalidFileNameChars()
        For Each c As Char In invalidFileNameChars
            Input = Input.Replace(c, "")
        Next
        Return Input
    End Function


    ''' <summary>
    ''' Closes every open tab whose graph belongs to the selected folder. Returns False if the user
    ''' declines to discard changes or if anything throws, and True otherwise.
    ''' </summary>
    Public Function MenuCloseAll(ByVal Prompt As Boolean) As Boolean
        Try
            Dim graphsChanged As Boolean
            Dim AllGraphsToClose As List(Of String) = New List(Of String)
            Dim doitresult As DialogResult

            'First Check to see if any of them have been changed
            For Each node As TreeNode In lst_Current.SelectedNode.Nodes
                If FormGraphTabber.GraphTabInfos.Contains(node.Text.Trim) Then
                    AllGraphsToClose.Add(node.Text)
                    If FormGraphTabber.GraphTabInfos(node.Text.Trim).Changed Then
                        graphsChanged = True
                    End If
                End If
            Next

            ' The prompt appears only when changes would be lost and the caller asked for it.
            ' MenuDeleteAll passes False to skip it.
            If graphsChanged And Prompt = True Then
                doitresult = ShowMessage("This operation will reload one or more open Graphs and discard the changes for those graphs.  Do you want to proceed?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                If doitresult = Windows.Forms.DialogResult.Yes Then
                    'do nothing
                Else
                    Return False
                End If
            End If

            For Each graphname As String In AllGraphsToClose
                Dim ti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(graphname)
                ' CloseOverride is set before each close so the tabber closes the tab without its
                ' own handling. It is reset for every tab.
                FormGraphTabber.CloseOverride = True
                FormGraphTabber.TabbedView1.Controller.Close(ti.Tab)
            Next

            ' Focus moves to the first document, which assumes at least one tab remains open.
            FormGraphTabber.TabbedView1.Controller.Activate(FormGraphTabber.TabbedView1.Documents(0))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' After confirmation, closes the folder's open graphs without a further prompt and removes
    ''' each child's graph set from CurrentGraphSets. It then reloads the list. Exceptions are
    ''' swallowed.
    ''' </summary>
    Public Function MenuDeleteAll() As Boolean
        Try
            Dim doitresult As DialogResult = ShowMessage("This operation will delete all the Graph Items in the selected Folder.  Do you want to proceed?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

            If doitresult = Windows.Forms.DialogResult.Yes Then
                Me.MenuCloseAll(False)
                Dim newGraphGroup As CGraphGroup = lst_Current.SelectedNode.Tag


                ' Any tab still open for a removed set gets a blank name and a property refresh,
                ' detaching it from the deleted entry.
                For Each node As TreeNode In lst_Current.SelectedNode.Nodes
                    CurrentGraphSets.Remove(node.Tag)
                    If FormGraphTabber.GraphTabInfos.ContainsKey(DirectCast(node.Tag, Graph_Cls).Name) Then
                        Dim ti As GraphTabber_Form.GraphTabInfo = FormGraphTabber.GraphTabInfos(DirectCast(node.Tag, Graph_Cls).Name)
                        ti.Graph.GraphGraphset.Name = ""
                        ti.Graph.GraphPropertiesChanged(ti.Graph.GraphGraphset)
                    End If
                Next
                Me.GraphStateLoadList(0)
            End If
        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Reloads every graph of the selected folder into its own tab, after closing those already
    ''' open. Closing can be cancelled when unsaved changes exist, in which case nothing is loaded.
    ''' </summary>
    Public Sub menuLoadSetsInNewTabs()
        Dim sLastLoaded As String
        GraphProcessStart(False)
        FORMGraphData.Visible = False


        Try
            Dim closetabs As Boolean = MenuCloseAll(True)
            If closetabs Then
                For Each node As TreeNode In lst_Current.SelectedNode.Nodes
                    ' Graphs still open after MenuCloseAll are left as they are rather than opened
                    ' a second time.
                    If FormGraphTabber.GraphTabInfos.Contains(node.Text.Trim) Then
                    Else
                        Dim doc As BaseDocument
                        doc = CodeBase.FormGraphTabber.AddNewGraph(Nothing, node.Tag, False)

                        FORMGraphData.DataGraphSet = New Graph_Cls(node.Tag)
                        FORMGraphData.GraphParamsLoad(FORMGraphData.DataGraphSet.GetProperties)
                        FORMGraphData.BuildGraph(node.Text)

                        GlobalDeclarations.FORMGraph.GraphPropertiesChanged(GlobalDeclarations.FORMGraph.GraphGraphset)
                    End If
                    ' Records every node visited, loaded or not, so the last graph of the folder
                    ' becomes the active tab afterwards.
                    sLastLoaded = node.Text

                Next
            End If
        Catch ex As Exception
        Finally
            ' GraphProcessEnd runs in Finally so the busy state ends even if loading throws.
            ' Exceptions in the loop are swallowed.
            GraphProcessEnd(False, False)
        End Try

        FormGraphTabber.SetTabStyles()
        If sLastLoaded <> "" Then
            FormGraphTabber.ActiveTabSet(sLastLoaded)
        End If
        FORMGraphData.Visible = True
    End Sub

    ''' <summary>
    ''' Combines the series of every graph in a folder into one pump or fan versus system chart. The
    ''' options come from a dialog prefilled from the folder's CGraphGroup. Choosing Cancel ends
    ''' processing without building anything.
    ''' </summary>
    Public Sub menuLoadMultiScenario()
        GraphProcessStart(False)
        Dim graphseries As Graph_Cls
        Dim selectedGroup As TreeNode
        ' A level 0 node is the folder itself; for a selected graph, its parent folder is used.
        If lst_Current.SelectedNode.Level = 0 Then
            selectedGroup = lst_Current.SelectedNode
        Else
            selectedGroup = lst_Current.SelectedNode.Parent
        End If

        Dim series1 As New List(Of Graph_Cls)

        For Each Node As TreeNode In selectedGroup.Nodes
            graphseries = Node.Tag
            series1.Add(graphseries)
        Next

        Dim dialog As GraphMultiScenarioPumpVsSys_Form = New GraphMultiScenarioPumpVsSys_Form
        dialog.SeriesList = series1
        dialog.txtWorkbook.Text = CType(selectedGroup.Tag, CGraphGroup).ExcelPath
        dialog.tbShowScenarioFullPath.Checked = CType(selectedGroup.Tag, CGraphGroup).ShowScenarioFullPath
        dialog.ShowScenarioFullPath = dialog.tbShowScenarioFullPath.Checked
        dialog.tbShowColors.Checked = CType(selectedGroup.Tag, CGraphGroup).ShowColorChecks
        dialog.ShowColors = dialog.tbShowColors.Checked

        'SortPlotsbyCurveType Property was not part of ApplySettings and ApplyProperties so this fix is needed
        dialog.SortPlotsbyCurveType = dialog.tbSortPlotsByCurveType.Checked
        ' Defaults the workbook to Export.xlsx beside the project file. Example: "proj\model.dat"
        ' gives "proj\Export.xlsx". ProjectPathName must contain a backslash.
        If dialog.txtWorkbook.Text = "" Then dialog.txtWorkbook.Text = ProjectPathName.Substring(0, ProjectPathName.LastIndexOf("\")) & "\Export.xlsx"

        dialog.chkHeaders.Checked = CType(selectedGroup.Tag, CGraphGroup).ShowHeaders

        If (dialog.ShowDialog(FORMMDI) = DialogResult.OK) Then
            Dim doc As BaseDocument = Nothing


            ' The new tab is tied to the folder's CGraphGroup rather than to a single graph set.
            doc = CodeBase.FormGraphTabber.AddNewGraph(selectedGroup.Tag, Nothing, True)

            FORMGraph.ErrorMessages.Clear()

            FORMGraphData.Visible = False

            Application.DoEvents()

            '-------
            'Check Series for Moved Scenario
            '-------
            For Each graphseries In dialog.SeriesList
                If graphseries.ScenarioData.UpToDateStatus = CGraphScenario.UpToDateStatusEnum.OutOfDate Then
                    If FORMGraph.ErrorMessages.Count = 0 Then FORMGraph.ErrorMessages.Add("The following disconnected curve data is out-of-date:")
                    FORMGraph.ErrorMessages.Add("   - " & graphseries.ScenarioData.ScenarioFullPath)
                End If
            Next

            Try
                Dim seriesAdd As Series

                '-------
                'Add Series to Graph
                '-------
                If dialog.SortPlotsbyCurveType Then
                    'get a list of all the series in the graph
                    'Get each series and create a key for the generic list based on the curve description, prefixed with a letter
                    'for the curve type (the Zckey will be used for sorting the series by curve type)
                    Dim myseriesList As SortedDictionary(Of String, DevExpress.XtraCharts.Series) = New SortedDictionary(Of String, Series)
                    Dim zcKey As String = ""
                    Dim zcCounter As String = "00000"
                    For Each graphitem As Graph_Cls In dialog.SeriesList
                        For Each seriesitem As Series In graphitem.ScenarioData.GetAllSeries(False, True)
                            zcKey = ""
                            If seriesitem.Tag Is Nothing Then
                                zcKey = ""
                            Else
                                ' Each non-empty tag must contain " - "; otherwise LastIndexOf
                                ' returns -1, Substring throws, and the Catch below records the
                                ' message. The key keeps the text from the last " - " onward,
                                ' including the separator.
                                zcKey = seriesitem.Tag.ToString.Substring(seriesitem.Tag.ToString.LastIndexOf(" - "))
                            End If
                            'Shifting the curvename based on curve text defined in GraphScenario.InitializeScurves
                            If zcKey.ToUpper.Contains("SYSTEM") Then
                                zcKey = "A " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("COMPOSITE") Then
                                zcKey = "B " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("CORRECTED") Then
                                zcKey = "C " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("100%") Then
                                zcKey = "E " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("MIN") Then
                                zcKey = "F " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("CORRECTION") Then
                                zcKey = "G " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("POR") Then
                                zcKey = "H " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("AOR") Then
                                zcKey = "I " & zcCounter & " " & zcKey
                            ElseIf zcKey.ToUpper.Contains("EFFICIENCY") Then
                                zcKey = "J " & zcCounter & " " & zcKey
                            Else 'Any other Curve
                                zcKey = "D " & zcCounter & " " & zcKey
                            End If
                            myseriesList.Add(zcKey, seriesitem)
                            ' The counter starts with five digits but is reformatted to six. The
                            ' keys "A 00000 …" then "A 000001 …" still sort in insertion order,
                            ' because a space sorts before a digit.
                            zcCounter = Format(CInt(zcCounter) + 1, "000000")
                        Next
                    Next

                    'Add ordered list to graph
                    For Each key As String In myseriesList.Keys
                        FORMGraph.GRA_Data.Series.Add(myseriesList(key))
                        ' Series whose tag mentions Efficiency move onto a secondary Y axis.
                        If myseriesList(key).Tag IsNot Nothing AndAlso myseriesList(key).Tag.ToString.Contains("Efficiency") Then CType(FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1).View, SwiftPlotSeriesView).AxisY = FORMGraph.GraphAxisY2AddSwift()
                    Next

                Else
                    For Each graphitem As Graph_Cls In dialog.SeriesList
                        For Each seriesitem As Series In graphitem.ScenarioData.GetAllSeries(False, True)
                            FORMGraph.GRA_Data.Series.Add(seriesitem)
                            If seriesitem.Tag.ToString.Contains("Efficiency") Then CType(FORMGraph.GRA_Data.Series(FORMGraph.GRA_Data.Series.Count - 1).View, SwiftPlotSeriesView).AxisY = FORMGraph.GraphAxisY2AddSwift()
                        Next
                    Next
                End If

                ' NumSetTitles is filled from index 1, matching series 0 to Count-1 shifted by
                ' one.
                ReDim Graphics.NumSetTitles(FORMGraph.GRA_Data.Series.Count + 1)


                For i As Integer = 1 To FORMGraph.GRA_Data.Series.Count
                    Graphics.NumSetTitles(i) = CType(FORMGraph.GRA_Data.Series(i - 1).Tag, String)
                Next i

                FORMGraph.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve
                FORMGraph.GraphAxisX.Title.Text = ""
                FORMGraph.GraphAxisY.Title.Text = ""
                FORMGraph.GraphAxisY2.Title.Text = ""

                ' Header text depends on the application number. Numbers not listed leave the
                ' header as it was.
                If GetAppNumber("") = 1 Or GetAppNumber("") = 9 Then
                    FORMGraph.GraphHeader.Text = "Pump vs. System - Multi-Scenario"
                ElseIf GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then
                    FORMGraph.GraphHeader.Text = "Compressor/Fan vs. System - Multi-Scenario"
                End If

                ' The axis titles use the flow and pressure types and the units of the last series
                ' examined, not each series.
                FORMGraph.GraphAxisX.Title.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, FlowParameterText(graphseries.FlowType, 0), "", "", "", "", "", "") & " (" & graphseries.XUnits & ")"
                FORMGraph.GraphAxisY.Title.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PressureParameterText(graphseries.PressureType, 2, 0, False), "", "", "", "", "", "") & " (" & graphseries.YUnits & ")"
                FORMGraph.GraphAxisY2.Title.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Efficiency", "", "", "", "", "", ""), "", "", "", "", "", "") & " (Percent)"

                FORMGraph.GraphExists = True

                ' The group's saved format is copied into the graph set before ShowData, then
                ' applied to the chart afterwards.
                FORMGraph.GraphGraphset.Format.SetProperties(CType(selectedGroup.Tag, CGraphGroup).Format.GetProperties)

                FORMGraph.ShowData(True)

                CType(selectedGroup.Tag, CGraphGroup).Format.ApplyProperties(FORMGraph, True)

                FORMGraph.AddPFARecords(True)

            Catch ex As Exception
                'Cancel Load of GraphSeries
                FORMGraph.ErrorMessages.Add(ex.Message)
            Finally
                ' The Finally shows any out-of-date or exception messages and refreshes the tab
                ' whether building succeeded or not.
                Application.DoEvents()
                FORMGraph.ShowErrorMessages()
                FORMGraph.GraphPropertiesChanged(FORMGraph.GraphGraphset)

                Application.DoEvents()
                GraphProcessEnd(False, False)
            End Try

        Else
            ' The Cancel path must also call GraphProcessEnd, because GraphProcessStart ran before
            ' the dialog.
            GraphProcessEnd(False, False)
        End If

        ' Tab styles and data-form visibility are restored after either dialog outcome.
        FormGraphTabber.SetTabStyles()
        FORMGraphData.Visible = True
    End Sub

#End Region
End Class
