' Nested helper types for chart labels and pick targets sit beside handlers that keep every graph
' from GetGraphs in step with this one. The scenario-path handlers read SeriesScenarioIDX, which
' GetSeriesScenarioIndexes fills, to add or strip each series' scenario folder prefix in its
' legend text. The highlight handler copies its state to every graph and then reapplies that text.
' Mouse enter and mouse leave turn crosshairs on or off for all graphs together. Labels placed on
' the chart share the MousePressed flag: mouse down sets it, mouse up clears it, and mouse move
' drags the label only while it is set.
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.Windows.Forms
Imports C1.Win.C1Report
Imports C1.Win.C1FlexGrid
Imports System.IO
Imports System.Security.AccessControl
Imports System.Xml.Serialization
Imports Northwoods.Go
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports DevExpress.XtraCharts.Annotation
Imports System.ServiceModel.Channels
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports RENVEVIA

Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    Friend Delegate Sub AnimationSteppedEventHandler(ByVal Graph As Graph_UC, ByVal Mode As GlobalDeclarations.AnimationModeEnum)


    ''' <summary>
    ''' Holds a pipe number with a section number; the constructor sets both, and both stay writable
    ''' afterwards.
    ''' </summary>
    Friend Class PipeAndSection
        Public Sub New(iPipe As Integer, iSection As Integer)
            Pipe = iPipe
            Section = iSection
        End Sub

        Friend Property Pipe() As Integer
        Friend Property Section() As Integer
    End Class

    ''' <summary>
    ''' Bundles a screen rectangle with its text, the series and point it refers to, and whether it
    ''' is shown.
    ''' </summary>
    Public Structure Jrect
        Public rect As System.Drawing.Rectangle
        Public text As String
        Public point As SeriesAndPointIndex
        Public visible As Boolean
    End Structure

    Friend Enum GraphAreaEnum
        XAxis
        YAxis
        YAxis2
        Header
        Legend
        Series
        Graph
        XAxisScale
        YAxisScale
        Yaxis2Scale
        TimeLabel
    End Enum

    ''' <summary>
    ''' Identifies one chart point by series index and point index, and carries its frequency value
    ''' alongside.
    ''' </summary>
    Friend Class SeriesAndPointIndex
        Public Sub New(ByVal iSeries As Integer, iPointIndex As Integer, ByVal dFrequency As Double)
            Series = iSeries
            PointIndex = iPointIndex
            Frequency = dFrequency
        End Sub
        Friend Property Series() As Integer
        Friend Property PointIndex() As Integer
        Friend Property Frequency() As Double
    End Class

    Private Sub chkShowScenarioPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowScenarioPath.CheckedChanged
        ' Any exception is swallowed, so a failure part way through leaves earlier graphs updated
        ' and later ones unchanged.
        Try
            ' SeriesScenarioIDX is refreshed first; series whose index has no entry there keep
            ' their legend text unchanged.
            GetSeriesScenarioIndexes()
            Dim graphList As List(Of Graph_UC) = GetGraphs()
            For Each graph In graphList
                For i = 0 To graph.GRA_Data.Series.Count - 1
                    If SeriesScenarioIDX.ContainsKey(i) Then
                        ' This control's series-to-scenario map is applied to each graph in the
                        ' list by series position.
                        Dim scenarioPath As String = ComponentData.ScenarioMgr.Scenario(SeriesScenarioIDX(i)).FullPath
                        If scenarioPath.Contains("/") Then
                            ' Keeps the folder part including the final slash, e.g.
                            ' "Base/Case1/Run" gives "Base/Case1/"; a path with no slash gives an
                            ' empty prefix.
                            scenarioPath = scenarioPath.Substring(0, scenarioPath.LastIndexOf("/") + 1)
                        Else
                            scenarioPath = ""
                        End If
                        ' The assignments below give the same text however often they run, so
                        ' repeating them for each j leaves a single result.
                        For j = 0 To graph.GRA_Data.Series.Count
                            If Len(scenarioPath) = 0 Then
                                ' With no prefix to show, a checked box leaves the legend text as
                                ' it is.
                                If chkShowScenarioPath.Checked Then
                                    Exit For
                                Else
                                    graph.GRA_Data.Series(i).LegendText = graph.GRA_Data.Series(i).LegendText.Trim() & "  " 'add a few spaces so we'll always redraw scenario path changes
                                End If
                            Else
                                If chkShowScenarioPath.Checked Then
                                    ' Replace strips any earlier copy of the prefix before it is
                                    ' put back in front, so applying it twice does not double it:
                                    ' "Base/Case1/Flow" stays "Base/Case1/Flow".
                                    graph.GRA_Data.Series(i).LegendText = scenarioPath & graph.GRA_Data.Series(i).LegendText.Replace(scenarioPath, "")
                                Else
                                    graph.GRA_Data.Series(i).LegendText = graph.GRA_Data.Series(i).LegendText.Replace(scenarioPath, "").Trim() & "  " 'add a few spaces so we'll always redraw scenario path changes
                                End If

                            End If
                        Next
                    End If
                Next
                graph.lblError_textchanged(Nothing, Nothing)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkHiLiteScenarioPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkHiLiteScenarioPath.CheckedChanged
        GetSeriesScenarioIndexes()
        Dim graphList = GetGraphs()
        For Each graph In graphList
            ' Setting Checked on another graph's box raises that graph's own CheckedChanged
            ' handler whenever the value actually changes.
            graph.chkHiLiteScenarioPath.Checked = chkHiLiteScenarioPath.Checked
            'force legend update
            graph.GRA_Data.Legend.TextColor = Color.Red
            graph.GRA_Data.Legend.TextColor = Color.Black
        Next
        'draw lines
        chkShowScenarioPath_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub GRA_Data_MouseLeave(sender As Object, e As EventArgs) Handles GRA_Data.MouseLeave
        Dim graphList As List(Of Graph_UC) = GetGraphs()
        ' With a single graph, the crosshair is left as it was when the mouse leaves.
        If graphList.Count > 1 Then
            For Each graph In graphList
                graph.GRA_Data.CrosshairEnabled = DefaultBoolean.False
            Next
        End If
    End Sub
    Private Sub GRA_Data_MouseEnter(sender As Object, e As EventArgs) Handles GRA_Data.MouseEnter
        Dim anyCrossHairChecked As Boolean = False
        Dim graphList As List(Of Graph_UC) = GetGraphs()
        ' With several graphs, one checked crosshair button enables crosshairs on all of them, so
        ' the lines follow across charts; a lone graph obeys only its own button.
        If graphList.Count > 1 Then
            For Each graph In graphList
                If graph.tb_gr_CrossHair.Checked Then anyCrossHairChecked = True : Exit For
            Next
            If anyCrossHairChecked Then
                For Each graph In graphList
                    'patch for crosshair lines
                    graph.GRA_Data.CrosshairEnabled = DefaultBoolean.True
                Next
            End If
        Else
            If tb_gr_CrossHair.Checked Then GRA_Data.CrosshairEnabled = DefaultBoolean.True
        End If
    End Sub

    Private Sub lblErrorInternal_Click(sender As Object, e As EventArgs) Handles lblErrorInternal.Click
        ' The error label is swapped for the error button only when a graph exists.
        If GraphExists Then
            btnError.Visible = True
            lblError.Visible = False
        End If
    End Sub

    Friend Function RemoveSeriesNotShownLabel() As Object
        Dim labelList As New List(Of Control)
        ' Labels are gathered first because removing items from Controls while iterating it would
        ' break the enumeration.
        For Each ctrl As Control In GRA_Data.Controls
            If TypeOf ctrl Is Label Then labelList.Add(ctrl)
        Next
        For Each lbl As Control In labelList
            ' Drag handlers are detached before removal so the removed labels no longer respond to
            ' mouse events.
            RemoveHandler lbl.MouseDown, AddressOf LabelMouseDown
            RemoveHandler lbl.MouseUp, AddressOf LabelMouseUp
            RemoveHandler lbl.MouseMove, AddressOf LabelMouseMove
            GRA_Data.Controls.Remove(lbl)
        Next
        ' Always returns Nothing; callers get no value from it.
        Return Nothing
    End Function

    Friend Sub LabelMouseDown(ByVal s As Object, ByVal e As EventArgs)
        MousePressed = True
    End Sub

    Friend Sub LabelMouseUp(ByVal s As Object, ByVal e As EventArgs)
        MousePressed = False
    End Sub

    Friend Sub LabelMouseMove(ByVal s As Object, ByVal e As MouseEventArgs)
        ' Moves are ignored unless a drag started with a mouse down on a label.
        If MousePressed = False Then Exit Sub
        Dim lbl As Label = CType(s, Label)

        ' e.X and e.Y are relative to the label, so the label shifts by the cursor's offset from
        ' its top-left corner: with the cursor at (14, 8) inside the label, it moves 14 right and
        ' 8 down.
        lbl.Left += e.X
        lbl.Top += e.Y
    End Sub

End Class
