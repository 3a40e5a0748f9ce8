' Exports graph data from the application's graph list into an Excel worksheet, and evaluates
' single pipe or junction output values for export. ProcessExcelExportItemGraph selects the named
' graph in the graph list and rebuilds it on the graph data form. It then captures the graph's
' series as GraphExports, closes the graph tab, and writes each captured graph as a block of
' columns starting at the item's start cell. Graph-list work is bracketed by GraphProcessStart and
' GraphProcessEnd, and each early exit also ends the process. CalculateSingleExcelExportValue
' fills a scratch array through the pipe or junction output routines and accepts the result only
' above the special output flag threshold.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports DevExpress.Spreadsheet
Imports System.Runtime.InteropServices
Imports System.Web
Imports System.Drawing

Partial Friend Class ExcelExportManager

    ''' <summary>
    ''' Returns True and sets calculatedValue only for a pipe or junction whose computed value
    ''' exceeds GetSpecialOutputFlags(). Every other type, including the summaries, the cost report
    ''' and 25, returns False and leaves calculatedValue unchanged.
    ''' </summary>
    Private Function CalculateSingleExcelExportValue(ByVal objectType As ComponentData.objtypesEnum, ByVal index As Integer, ByVal parameter As Integer, ByVal parameterUnits As String, ByVal timestep As String, ByRef calculatedValue As Double) As Boolean
        ' Vals has index + 1 elements so the output routine can write at position index; for
        ' example, index 4 gives Vals(0) to Vals(4), and only Vals(4) is read.
        Dim Vals(index) As Double
        Select Case objectType
            Case ComponentData.objtypesEnum.objtypePipe
                Dim bIsInternalCall As Boolean = False
                Dim bCalculateFlows As Boolean = True
                GetPipeOutputVars(Vals, parameter, parameterUnits, index, bIsInternalCall, bCalculateFlows, timestep, False)
                Dim CheckValue As Double = Vals(index)
                ' Values at or below the special flag threshold count as not available, so the
                ' caller gets False rather than the flag value.
                If CheckValue > GetSpecialOutputFlags() Then
                    calculatedValue = Vals(index)
                    Return True
                End If
                Return False
            Case ComponentData.objtypesEnum.objtypeJct

                Dim bForceRecalc As Boolean = True
                Dim bIsTransAndNoAveData As Boolean = False
                Dim tagOutputType As Integer = 3
                ' The junction branch converts timestep with CInt, so it needs a numeric timestep
                ' string; the pipe branch passes timestep on as text.
                GetJctOutputVars(Vals, parameter, parameterUnits, index, bForceRecalc, CInt(timestep), bIsTransAndNoAveData, tagOutputType)
                Dim CheckValue As Double = Vals(index)
                If CheckValue > GetSpecialOutputFlags() Then
                    calculatedValue = Vals(index)
                    Return True
                End If
                Return False
            Case ComponentData.objtypesEnum.objtypePumpSummary
                Return False

            Case ComponentData.objtypesEnum.objtypeValveSummary
                Return False

            Case ComponentData.objtypesEnum.objtypeHexSummary
                Return False

            Case ComponentData.objtypesEnum.objtypeTankSummary
                Return False

            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                Return False

            ' These two cases have empty bodies and reach the final Return False.
            Case ComponentData.objtypesEnum.objtypeCostReport
            Case 25
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Writes one graph export item to the worksheet, placing each captured graph's headers,
    ''' parameter labels, units and data side by side, with one empty column between graphs.
    ''' </summary>
    Private Sub ProcessExcelExportItemGraph(ByRef ExcelWorksheet As Excel.Worksheet, ByRef ExportItem As ExcelExportItem, ByVal ExportItemRow As Integer)
        Dim Col, Row As Integer
        Dim RowStr As String
        Dim UnitSystem As String = ""
        Dim DecimalPlaces As Integer = 0
        Dim SignificantDigits As Integer = 0
        Dim UnitValue As String = ""
        Dim Exponent As Integer = 0
        Dim Power As Integer = 0
        ' Row and Col are the numeric position of ExportItem.StartCell, and every write below is
        ' offset from them.
        ConvertExcelCellReferenceToRC(ExportItem.StartCell, Row, Col, RowStr)
        GlobalDeclarations.FORMMDI.GraphList.GraphProcessStart(True)
        Dim GraphChart As System.Windows.Forms.TreeNode = FindTreeNodeByText(GlobalDeclarations.FORMMDI.GraphList.lst_Current, ExportItem.GraphListName)
        ' A missing graph and a failed selection both record the same error and end the graph
        ' process before leaving, so GraphProcessStart is paired with GraphProcessEnd on those
        ' paths as well.
        If GraphChart Is Nothing Then
            AddError("The graph " & ExportItem.GraphListName & " could not be found.")
            GlobalDeclarations.FORMMDI.GraphList.GraphProcessEnd(True, False)
            Exit Sub
        Else
            Try

                GlobalDeclarations.FORMMDI.GraphList.lst_Current.SelectedNode = GraphChart
            Catch
                AddError("The graph " & ExportItem.GraphListName & " could not be found.")
                GlobalDeclarations.FORMMDI.GraphList.GraphProcessEnd(True, False)
                Exit Sub
            End Try
        End If

        ' The graph data form gets a new Graph_Cls built from the selected node's Tag, then loads
        ' its properties and builds the chart under the node's text.
        GlobalDeclarations.FORMGraphData.DataGraphSet = New Graph_Cls(CType(GlobalDeclarations.FORMMDI.GraphList.lst_Current.SelectedNode.Tag, Graph_Cls))
        GlobalDeclarations.FORMGraphData.GraphParamsLoad(GlobalDeclarations.FORMGraphData.DataGraphSet.GetProperties)
        GlobalDeclarations.FORMGraphData.BuildGraph(GraphChart.Text)

        ' Series data are captured from FORMGraph here, while its tab is still open; the tab is
        ' closed only afterwards.
        Dim graphExports As New Graph.GraphExports(GraphChart.Text, GlobalDeclarations.FORMGraph)

        'Close Graph Form
        CType(GlobalDeclarations.FormGraphTabber.TabbedView1.Controller, DevExpress.XtraBars.Docking2010.Views.IBaseViewController).Close(GlobalDeclarations.FORMGraph.docTabMain)

        GlobalDeclarations.FormGraphTabber.SetTabStyles()

        GlobalDeclarations.FORMGraphData.Visible = True
        GlobalDeclarations.FORMMDI.GraphList.GraphProcessEnd(True, False)

        ' FinalIndex is the column offset of the current graph's block from Col, and it grows
        ' after each graph.
        Dim FinalIndex As Integer = 0
        ' The collection is reversed before layout, so graphs are placed left to right in reverse
        ' of their captured order.
        graphExports.Reverse()
        For Each graph As Graph.GraphExport In graphExports

            Dim bExportHeader As Boolean = True
            Dim bExportParameters As Boolean = True
            Dim bExportUnits As Boolean = True
            Dim bExportComment As Boolean = True
            Dim RelCol As Integer = 0
            Dim HeaderRows As Integer = 0
            Dim ExportItemIsIdentical As Boolean = True
            Dim XValues As New List(Of String)
            Dim YValues As New List(Of String)
            Dim SeriesLegends As New List(Of String)
            Dim XAxisValues As New List(Of SortedDictionary(Of Integer, PointF))

            SetProcessBools(ExportItem, bExportHeader, bExportParameters, bExportUnits, bExportComment)

            Dim SeriesXIndices As New SortedList(Of Integer, List(Of Single))
            ' XIndexList is an Object used as a Boolean flag: it is False until the first series
            ' has recorded its X values, then True.
            Dim XIndexList As Object = False
            Dim ListOfXValues As New List(Of Single)
            For Each series As Graph.GraphExportSeries In graph.Series

                If ExportItemIsIdentical Then
                    ' The first series records its X values. Each later series must use only X
                    ' values from that set. Otherwise the graph switches to an X/Y column pair per
                    ' series, and the check stops for the remaining series. A later series must
                    ' also have as many points as the first.
                    For Each Coordinate As KeyValuePair(Of Integer, PointF) In series
                        Dim xKey As Integer = Coordinate.Key
                        Dim xCoordinate As PointF = Coordinate.Value
                        If CBool(XIndexList) Then
                            If Not ListOfXValues.Contains(xCoordinate.X) Then
                                ExportItemIsIdentical = False
                                Exit For
                            End If
                        Else
                            ListOfXValues.Add(xCoordinate.X)
                        End If
                    Next
                    If CBool(XIndexList) AndAlso ExportItemIsIdentical AndAlso series.Count <> ListOfXValues.Count Then
                        ExportItemIsIdentical = False
                    End If
                    XIndexList = True
                End If

                If bExportHeader Then
                    SeriesLegends.Add(series.Legend)
                End If
                XAxisValues.Add(series.GetSeriesValues())

            Next
            ' The X value set is needed only for the identical check above.
            ListOfXValues.Clear()
            ListOfXValues = Nothing
            ' XValues holds one parameter label per output column, in column order. With identical
            ' X values and 3 series it holds ParameterX, ParameterY, then series 1 and series 2
            ' ParameterY, which is 4 entries. Otherwise each series gets a ParameterX/ParameterY
            ' pair, which is 6 entries. The first Y label comes from the graph, not from series 0.
            If bExportParameters Or bExportComment Then
                XValues.Add(graph.ParameterX)
                XValues.Add(graph.ParameterY)

                If Not ExportItemIsIdentical Then
                    For i As Integer = 1 To graph.Series.Count - 1
                        XValues.Add(graph.ParameterX)
                        XValues.Add(graph.Series(i).ParameterY)
                    Next
                Else
                    For i As Integer = 1 To graph.Series.Count - 1
                        XValues.Add(graph.Series(i).ParameterY)
                    Next
                End If
            End If

            ' YValues mirrors XValues with unit labels, using the same column layout.
            If bExportUnits Or bExportComment Then
                YValues.Add(graph.UnitsX)
                YValues.Add(graph.UnitsY)
                If Not ExportItemIsIdentical Then
                    For i As Integer = 1 To graph.Series.Count - 1
                        YValues.Add(graph.UnitsX)
                        YValues.Add(graph.Series(i).UnitsY)
                    Next
                Else
                    For i As Integer = 1 To graph.Series.Count - 1
                        YValues.Add(graph.Series(i).UnitsY)
                    Next
                End If
            End If

            If bExportHeader Then
                ' z starts at 1 so legends sit above the Y columns, skipping the first X column.
                ' It steps by 2 across X/Y pairs, or by 1 when all series share one X column.
                Dim z As Integer = 1

                For Each Item As String In SeriesLegends

                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, Row, Col + z + FinalIndex)
                    ExcelWorksheet.Cells(Row, Col + z + FinalIndex).Value2 = Item
                    If Not ExportItemIsIdentical Then
                        z += 2
                    Else
                        z += 1
                    End If

                Next
                ' HeaderRows counts the label rows written so far, so the parameter, units and
                ' data rows stack directly beneath whichever header rows are enabled.
                HeaderRows += 1
            End If

            If bExportParameters Then
                Dim i As Integer = 0
                For Each Item As String In XValues
                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Header, ExportItemRow, Row + HeaderRows, Col + i + FinalIndex)
                    ExcelWorksheet.Cells(Row + HeaderRows, Col + i + FinalIndex).Value2 = Item
                    i += 1
                Next
                HeaderRows += 1
            End If
            If bExportUnits Then
                Dim i As Integer = 0
                For Each Item As String In YValues
                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Units, ExportItemRow, Row + HeaderRows, Col + i + FinalIndex)
                    ExcelWorksheet.Cells(Row + HeaderRows, Col + i + FinalIndex).Value2 = Item
                    i += 1
                Next
                HeaderRows += 1

            End If

            Dim StartDataRowExport As Boolean = False
            Dim i2 = 0
            For Each Values As SortedDictionary(Of Integer, PointF) In XAxisValues
                ' Each series starts on the first row below the headers, and its points go down
                ' one row each in ascending key order.
                Dim ExportX As Integer = HeaderRows
                For Each XY As KeyValuePair(Of Integer, PointF) In Values

                    Dim k As Integer = XY.Key
                    Dim Value As PointF = XY.Value
                    'Data exporting. If the series is not identical, then export the values
                    If Not ExportItemIsIdentical Or Not StartDataRowExport Then
                        CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, Row + ExportX, Col + RelCol + FinalIndex)
                        ExcelWorksheet.Cells(Row + ExportX, Col + RelCol + FinalIndex).Value2 = Value.X
                        If bExportComment Then
                            ' The comment index i2 matches the column: XValues(i2) and YValues(i2)
                            ' label this X column, and i2 + 1 labels the Y column beside it. Both
                            ' lists are filled whenever bExportComment is set.
                            ProcessComments(ExcelWorksheet, ExportItemRow, Row + ExportX, Col + RelCol + FinalIndex, XValues(i2), YValues(i2))
                        End If
                    End If
                    CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.Data, ExportItemRow, Row + ExportX, Col + 1 + RelCol + FinalIndex)
                    ExcelWorksheet.Cells(Row + ExportX, Col + 1 + RelCol + FinalIndex).Value2 = Value.Y
                    If bExportComment Then
                        ProcessComments(ExcelWorksheet, ExportItemRow, Row + ExportX, Col + 1 + RelCol + FinalIndex, XValues(i2 + 1), YValues(i2 + 1))
                    End If
                    ExportX += 1
                Next
                ' In the identical layout, series k writes Y at Col + 1 + k. In the paired layout,
                ' series k writes X at Col + 2k and Y at Col + 2k + 1, with FinalIndex added in
                ' both layouts.
                If ExportItemIsIdentical Then
                    RelCol += 1
                    i2 += 1
                Else
                    RelCol += 2
                    i2 += 2
                End If
                StartDataRowExport = True
            Next
            ' Advance past this graph's columns plus one empty column. Three series take 4 columns
            ' and advance 5 in the identical layout, or take 6 columns and advance 7 as pairs.
            If ExportItemIsIdentical Then
                FinalIndex += XAxisValues.Count + 1 + 1
            Else
                FinalIndex += (XAxisValues.Count * 2) + 1
            End If
        Next
    End Sub


End Class
