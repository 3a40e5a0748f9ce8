' Holds shared graphing state and helpers: plot settings, pipe-profile tables, resetting worksheet
' labels that sit at negative positions, bringing the VR parameter lists back in line with what
' the output options currently display, and turning chart series into delimited text.
' LoadPipeProfileParameters fills the table that GetProfileParameterIndexByID searches, so a
' lookup made before loading returns 0. Option Compare Text makes every string comparison in this
' file case-insensitive, including the "Junctions" series name, the "Yaxis2" axis name and the
' unit strings compared in CompareVRParamGroupToOutput.
Option Compare Text

Imports System.Text
Imports DevExpress.XtraCharts

Partial Module Graphics

#Region "TeeChart properties:"
    Private defaultfont As New Font("Arial", 8.5!)  'THIS SHOULD NO LONGER BE USED WITH NEW CALCALCTOR
    Friend CurrentDPI As Integer
    ''' <summary>
    ''' Its VR arrays are passed ByRef into CompareVRParamGroupToOutput, so pruning and unit changes
    ''' made there are written straight back into these settings.
    ''' </summary>
    Friend VisualOutput As VisualPrefInfo ' ALL PLOT SETTINGS


    Friend NumSetTitles() As String ' GRAPH TITLE (See SetAxisAndTitleSettings() which is in UpdateGraphProperties() which is in GraphStyle_Form
    Friend NumSetTitlesVisible() As Boolean

    Friend GraphPreference As New GraphStyleType
#End Region

#Region "Pipe Profile Graphing:"

    Friend NumPipeProfileParameters As Integer
    ' Array is set up by the LoadPipeProfileParameters() below.
    Friend PipeProfileParameters() As PipeProfileParameterInfo

    Private LayerPipeStrArray() As String
    Private LayerPipeIndexArray() As Integer
    Private LayerPipeDataArray() As Double

    Private LayerJctStrArray() As String
    Private LayerJctIndexArray() As Integer
    Private LayerJctDataArray() As Double

    ''' <summary>
    ''' Declared with upper bound MaxPipeIndex, so it holds indexes 0 through MaxPipeIndex, matching
    ''' the 1-based pipe loops with slot 0 spare.
    ''' </summary>
    Private PipeIndexArray(GlobalDeclarations.MaxPipeIndex) As Integer

    ''' <summary>
    ''' Same bound as PipeIndexArray, giving one slot per possible pipe index.
    ''' </summary>
    Private TempStrArray(GlobalDeclarations.MaxPipeIndex) As String
    Private TempArray(GlobalDeclarations.MaxPipeIndex) As Double

    Friend SolvingTeeAutoArrange As Boolean = False

    ''' <summary>
    ''' WithEvents lets handlers in the module bind to this worker's events with Handles clauses.
    ''' </summary>
    Friend WithEvents TeeWyeAutoOrientBackgroundWorker As New System.ComponentModel.BackgroundWorker

    Public GraphAnnotationMoving As Boolean = False

#End Region

#Region "Help Style Buttons:"

#End Region


#Region "TeeClick Related Events:"

    ''' <summary>
    ''' One tooltip instance shared by every caller that uses GraphTT.
    ''' </summary>
    Public GraphTT As New ToolTip


#End Region


#Region "Printing, Printing, Print If You Must"


#Region "Preview"


#End Region

#Region "Page Setup"


#End Region

#End Region

#Region "Report Generation"


#End Region
#Region "Basic Annotation Procedures"


#End Region

#Region "Basic Graphing:"

    ''' <summary>
    ''' Resets any pipe or junction label whose absolute X or Y is negative back to its default
    ''' location. Labels at zero or positive coordinates are left untouched.
    ''' </summary>
    Friend Sub CheckOutOfBoundsWSLabels()
        Dim Index As Integer
        Dim JctIndex As Integer
        Dim OutOfBounds As Boolean

        ' Pipes are scanned from 1, so element 0 of PipeObj is never checked.
        For Index = 1 To MaxPipeIndex
            OutOfBounds = False
            With PipeObj(Index)
                ' Either coordinate alone being negative is enough; for example a label at (120,
                ' -3) is reset.
                If (.AbsoluteLabelX < 0) Or (.AbsoluteLabelY < 0) Then
                    OutOfBounds = True
                End If

                If OutOfBounds Then
                    ' Setting the default-location flag before UpdateLabel(True) makes the refresh
                    ' place the label at its default spot rather than at the stored bad
                    ' coordinates.
                    .WSLabelDefaultLocation = True
                    .UpdateLabel(True)
                End If
            End With
        Next Index

        ' Junctions use the same rule as pipes, but refresh through UpdateJctLabel.
        For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
            OutOfBounds = False
            With JctObj(JctIndex)

                If (.AbsoluteLabelX < 0) Or (.AbsoluteLabelY < 0) Then
                    OutOfBounds = True
                End If

                If OutOfBounds Then
                    .WSLabelDefaultLocation = True
                    .UpdateJctLabel(True)
                End If
            End With
        Next
    End Sub

#End Region

#Region "VisualOutput Functions"

    ''' <summary>
    ''' Runs CompareVRParamGroupToOutput once per output group, pairing each group's count, display
    ''' order and output parameter table with the matching arrays in VisualOutput.
    ''' </summary>
    Friend Sub CompareAllVRParamsToOutput()
        ' Purpose: This procedure makes sure that every output parameter that is selected for
        '          graphing or VR is valid based on the options selection (valid parameters are 
        '          drawn from the other output option setting)

        ' Update all plot VR arrays through procedure
        With VisualOutput
            ' In EXE_Mode a failure inside one group's comparison skips that statement, so the
            ' remaining groups are still checked.
            If EXE_Mode Then On Error Resume Next

            If VisualOutput.VRParamFilter(1) = 1 Then Exit Sub       ' VR Params are turned off

            ' Pipe, junction, pump, valve, heat exchanger and tank groups are always checked; heat
            ' transfer, slurry and sizing groups only when their feature is active, so their lists
            ' are left as they were otherwise.
            CompareVRParamGroupToOutput(OutputData.NumPipeParamsUsed, .NumPipeParams, .PipeParameters, .PipeUnits, PipeOutputParams, OutputData.DisplayOrderPipe)
            If Output_Mod.IsHeatTransferModeled Then
                CompareVRParamGroupToOutput(OutputData.NumPipeHTParamsUsed, .NumHTParams, .HTParameters, .HTUnits, PipeHTOutputParams, OutputData.DisplayOrderPipeHT)
            End If
            If SSLEnabled Then
                CompareVRParamGroupToOutput(OutputData.NumSlurryParamsUsed, .NumPipeSlurryParams, .PipeSlurryParameters, .PipeSlurryUnits, SlurryOutputParams, OutputData.DisplayOrderSlurry)
            End If
            If ANSEnabled Then
                CompareVRParamGroupToOutput(OutputData.NumPipeOptParamsUsed, .NumPipeSizingParams, .PipeSizingParameters, .PipeSizingUnits, PipeOptOutputParams, OutputData.DisplayOrderPipeOpt)
            End If

            CompareVRParamGroupToOutput(OutputData.NumJctParamsUsed, .NumJctParams, .JctParameters, .JctUnits, JctOutputParams, OutputData.DisplayOrderJct)
            CompareVRParamGroupToOutput(OutputData.NumPumpSumParamsUsed, .NumPumpParams, .PumpParameters, .PumpUnits, PumpSumOutputParams, OutputData.DisplayOrderPumpSum)
            CompareVRParamGroupToOutput(OutputData.NumValveSumParamsUsed, .NumValveParams, .ValveParameters, .ValveUnits, ValveSumOutputParams, OutputData.DisplayOrderValveSum)
            CompareVRParamGroupToOutput(OutputData.NumHexSumParamsUsed, .NumHEXParams, .HEXParameters, .HEXUnits, HexSumOutputParams, OutputData.DisplayOrderHexSum)
            CompareVRParamGroupToOutput(OutputData.NumTankSumParamsUsed, .NumReservoirParams, .ReservoirParameters, .ReservoirUnits, TankSumOutputParams, OutputData.DisplayOrderTankSum)
        End With
    End Sub

    ''' <summary>
    ''' Only row 1 of ParameterArray and UnitArray, and element 1 of NumArray, are read or changed.
    ''' A selected parameter whose ID is absent from the first NumParamsUsed display entries is
    ''' removed; one that is present but whose unit matches no entry takes the unit of the first
    ''' matching entry.
    ''' </summary>
    Private Sub CompareVRParamGroupToOutput(ByVal NumParamsUsed As Integer, ByRef NumArray() As Integer, ByRef ParameterArray(,) As Integer,
                                            ByRef UnitArray(,) As String, ByRef OutputParamArray() As OutputParameter,
                                            ByRef DisplayOrderArray() As OutputDisplayStruct)
        Dim ParamID As Integer
        Dim Index As Integer
        Dim IndexFound As Integer
        Dim ParameterValid As Boolean
        Dim WeNeedToDeleteAParam As Boolean = False
        ' Each selected parameter is checked against the display order list, which is 1-based up
        ' to NumParamsUsed.
        For Index = 1 To NumArray(1)
            ParamID = ParameterArray(1, Index)
            IndexFound = 0
            ParameterValid = False
            For Ndx1 As Integer = 1 To NumParamsUsed
                If DisplayOrderArray(Ndx1).ParamID = ParamID Then
                    ' IndexFound keeps the first display entry with this ID, so a later entry with
                    ' the same ID but matching units can still make the parameter valid while the
                    ' fallback unit comes from the first one.
                    If IndexFound = 0 Then IndexFound = Ndx1
                    ' A parameter without units is valid as soon as its ID is found, whatever unit
                    ' strings are stored.
                    If Not OutputParamArray(ParamID).UsesUnits Then
                        ParameterValid = True
                        Exit For
                    End If
                    ' Unit strings are compared case-insensitively because of Option Compare Text.
                    If DisplayOrderArray(Ndx1).OutputDisplayUnits = UnitArray(1, Index) Then
                        ParameterValid = True
                        Exit For
                    End If
                End If
            Next
            ' -1 marks the slot for removal; the compaction pass below treats any negative ID as
            ' removed.
            If Not ParameterValid And IndexFound = 0 Then
                WeNeedToDeleteAParam = True
                ParameterArray(1, Index) = -1
            ElseIf Not ParameterValid Then
                ' The parameter stays selected but is switched to the unit currently displayed for
                ' it.
                UnitArray(1, Index) = DisplayOrderArray(IndexFound).OutputDisplayUnits
            End If
        Next Index
        ' Compaction shifts kept entries left by the number of removed entries seen so far.
        ' Example with 4 IDs [5, 7, 9, 3] where 7 was marked -1: 5 stays at 1, 9 moves to 2, 3
        ' moves to 3, and the count drops from 4 to 3.
        If WeNeedToDeleteAParam Then
            Dim NextAssignIndex As Integer
            NextAssignIndex = 0
            For Index = 1 To NumArray(1)
                If ParameterArray(1, Index) < 0 Then
                    NextAssignIndex = NextAssignIndex + 1
                ElseIf NextAssignIndex > 0 Then
                    ParameterArray(1, Index - NextAssignIndex) = ParameterArray(1, Index)
                    UnitArray(1, Index - NextAssignIndex) = UnitArray(1, Index)
                End If
            Next
            ' Only the count shrinks; slots past the new count keep their old values and are
            ' simply no longer counted.
            NumArray(1) -= NextAssignIndex

        End If

    End Sub

#End Region

#Region "Methods to Load Transient Arrays"


#End Region


    ''' <summary>
    ''' Builds the table of pipe-profile quantities, each pairing a description with the output
    ''' types used at the pipe inlet and outlet. Where both types are equal, one output type serves
    ''' both ends.
    ''' </summary>
    Public Sub LoadPipeProfileParameters()

        ' In EXE_Mode a failing assignment is skipped and loading carries on with the next
        ' statement.
        If EXE_Mode Then On Error Resume Next

        ' The array size follows the enum's profile quantities (0 to GraphProfileGrashoffNumberExt),
        ' so a new profile quantity needs both an enum value and a matching entry below. The axial
        ' distance names numbered after them are no profile quantity and have no entry.
        NumPipeProfileParameters = GlobalDeclarations.GraphProfileEnum.GraphProfileGrashoffNumberExt + 1

        Dim EXEName As String = ""
        If GetAppNumber(EXEName) = ProgramIdentifier.Norlatra Then
            ' Norlatra gets four fewer slots than the enum has values, so the highest four indexes
            ' are not part of its array.
            NumPipeProfileParameters -= 4
        End If

        ' Entries are filled by index, not in the order written below. Each entry's ID is set
        ' equal to its array index.
        ReDim PipeProfileParameters(NumPipeProfileParameters - 1)

        ' Entry 0 matters to GetProfileParameterIndexByID, which also returns 0 for an unknown ID,
        ' so that index is shared with the not-found result.
        With PipeProfileParameters(0)
            .Description = "Compressibility Factor"
            .ID = 0
            .InletPipeOutputType = 93
            .OutletPipeOutputType = 94
        End With

        With PipeProfileParameters(1)
            .Description = "Conductivity Thermal"
            .ID = 1
            .InletPipeOutputType = 62
            .OutletPipeOutputType = 63
        End With

        ' Index 23 is written here out of order; only the index in the With decides where an entry
        ' lands.
        With PipeProfileParameters(23)
            .Description = "Convection Coefficient External"
            .ID = 23
            .InletPipeOutputType = 168
            .OutletPipeOutputType = 168
        End With

        With PipeProfileParameters(2)
            .Description = "Convection Coefficient Inside Pipe"
            .ID = 2
            .InletPipeOutputType = 80
            .OutletPipeOutputType = 80
        End With

        With PipeProfileParameters(3)
            .Description = "Convection Coefficient Overall"
            .ID = 3
            .InletPipeOutputType = 81
            .OutletPipeOutputType = 81
        End With

        With PipeProfileParameters(4)
            .Description = "Density Stagnation"
            .ID = 4
            .InletPipeOutputType = 53
            .OutletPipeOutputType = 54
        End With

        With PipeProfileParameters(5)
            .Description = "Density Static"
            .ID = 5
            .InletPipeOutputType = 50
            .OutletPipeOutputType = 51
        End With

        With PipeProfileParameters(6)
            .Description = "Enthalpy Stagnation"
            .ID = 6
            .InletPipeOutputType = 42
            .OutletPipeOutputType = 43
        End With

        With PipeProfileParameters(7)
            .Description = "Enthalpy Static"
            .ID = 7
            .InletPipeOutputType = 39
            .OutletPipeOutputType = 40
        End With

        With PipeProfileParameters(8)
            .Description = "Friction Factor"
            .ID = 8
            .InletPipeOutputType = 86
            .OutletPipeOutputType = 86
        End With

        With PipeProfileParameters(9)
            .Description = "Mach Number"
            .ID = 9
            .InletPipeOutputType = 83
            .OutletPipeOutputType = 84
        End With


        With PipeProfileParameters(11)
            .Description = "Pressure Stagnation"
            .ID = 11
            .InletPipeOutputType = 11
            .OutletPipeOutputType = 12
        End With

        With PipeProfileParameters(12)
            .Description = "Pressure Static"
            .ID = 12
            .InletPipeOutputType = 8
            .OutletPipeOutputType = 9
        End With

        With PipeProfileParameters(13)
            .Description = "Reynolds Number"
            .ID = 13
            .InletPipeOutputType = 87
            .OutletPipeOutputType = 88
        End With

        With PipeProfileParameters(19)
            .Description = "Velocity Sonic"
            .ID = 19
            .InletPipeOutputType = 75
            .OutletPipeOutputType = 76
        End With


        With PipeProfileParameters(14)
            .Description = "Specific Heat Constant Pressure"
            .ID = 14
            .InletPipeOutputType = 65
            .OutletPipeOutputType = 66
        End With

        With PipeProfileParameters(15)
            .Description = "Temperature Stagnation"
            .ID = 15
            .InletPipeOutputType = 35
            .OutletPipeOutputType = 36
        End With

        With PipeProfileParameters(16)
            .Description = "Temperature Static"
            .ID = 16
            .InletPipeOutputType = 32
            .OutletPipeOutputType = 33
        End With

        With PipeProfileParameters(24)
            .Description = "Temperature Saturation"
            .ID = 24
            .InletPipeOutputType = 123
            .OutletPipeOutputType = 124
        End With

        With PipeProfileParameters(25)
            .Description = "Temperature Superheat"
            .ID = 25
            .InletPipeOutputType = 125
            .OutletPipeOutputType = 126
        End With


        With PipeProfileParameters(18)
            .Description = "Velocity"
            .ID = 18
            .InletPipeOutputType = 5
            .OutletPipeOutputType = 6
        End With

        With PipeProfileParameters(20)
            .Description = "Viscosity"
            .ID = 20
            .InletPipeOutputType = 59
            .OutletPipeOutputType = 60
        End With

        With PipeProfileParameters(21)
            .ID = 21
            .Description = "Volumetric Flow Rate"
            .InletPipeOutputType = 1
            .OutletPipeOutputType = 2
        End With

        With PipeProfileParameters(17)
            .Description = "Temperature Wall"
            .ID = 17
            .InletPipeOutputType = 71
            .OutletPipeOutputType = 72
        End With

        With PipeProfileParameters(22)
            .Description = "Temperature Outer Surface"
            .ID = 22
            .InletPipeOutputType = 165
            .OutletPipeOutputType = 166
        End With

        ' Index 10 is filled last but still occupies slot 10, between the entries for 9 and 11.
        With PipeProfileParameters(10)
            .Description = "Mass Flow Rate"
            .ID = 10
            .InletPipeOutputType = 4
            .OutletPipeOutputType = 4
        End With
        With PipeProfileParameters(26)
            .Description = "Nusselt Number"
            .ID = 26
            .InletPipeOutputType = 179
            .OutletPipeOutputType = 180
        End With

        With PipeProfileParameters(27)
            .Description = "Nusselt Number External"
            .ID = 27
            .InletPipeOutputType = 181
            .OutletPipeOutputType = 182
        End With

        With PipeProfileParameters(28)
            .Description = "Rayleigh Number External"
            .ID = 28
            .InletPipeOutputType = 187
            .OutletPipeOutputType = 188
        End With

        With PipeProfileParameters(29)
            .Description = "Grashoff Number External"
            .ID = 29
            .InletPipeOutputType = 185
            .OutletPipeOutputType = 186
        End With

    End Sub

    ''' <summary>
    ''' Linear search for the array position of an entry with the given ID. Because the loader sets
    ''' each ID equal to its index, a found ID returns itself.
    ''' </summary>
    Friend Function GetProfileParameterIndexByID(ID As Integer) As Integer
        Dim Index As Integer

        ' A table not yet loaded returns 0 instead of failing.
        If PipeProfileParameters Is Nothing Then Return 0

        For Index = 0 To PipeProfileParameters.Length - 1
            If PipeProfileParameters(Index).ID = ID Then Return Index
        Next

        ' An unknown ID also returns 0, the same value as the first entry's position.
        Return 0

    End Function

    ''' <summary>
    ''' Puts the text produced by the graph's GetDataString on the clipboard, replacing what was
    ''' there; ParentForm is passed through unchanged and may be Nothing.
    ''' </summary>
    Public Sub CopyGraphData(LocalGraph As RENVEVIAGraph,
                                Optional ParentForm As System.Windows.Forms.Form = Nothing)

        Clipboard.SetText(LocalGraph.GetDataString(ParentForm))

    End Sub

    ''' <summary>
    ''' Types other than Dialog and Website leave the button's text and font as they were. A new
    ''' Font object is created on each call.
    ''' </summary>
    Public Sub StyleHelpButton(Button As Windows.Forms.Button,
                          Type As HelpButtonType)

        Select Case Type
            Case HelpButtonType.Dialog
                Button.Text = "?"
                Button.Font = New Font("Microsoft Sans Serif", 7, FontStyle.Bold)
            Case HelpButtonType.Website
                Button.Text = "i"
                Button.Font = New Font("Segoe UI", 8.25!, FontStyle.Italic)
        End Select

    End Sub


#Region "Copy Graph Data Functions"

    ''' <summary>
    ''' With no chart given, gathers every graph of the current graph set; with a chart, only that
    ''' chart. The return type is not declared, so callers receive an Object holding the text. On
    ''' any exception a single space is returned after a message is shown.
    ''' </summary>
    Friend Function CopyGraphDataToStr(Optional graphData As ChartControl = Nothing, Optional Series As Series = Nothing, Optional Separator As String = vbTab)

        ' Mult, isStackedGraph, isGraphSet and isTransientGraph are set before any data is read,
        ' so the memory-error advice in the Catch can use them even when building the text fails.
        Dim Mult = False
        Dim isTransientGraph As Boolean = False
        Dim isGraphSet As Boolean = False
        Dim isStackedGraph As Boolean = False

        Try
            Cursor.Current = Cursors.WaitCursor

            'Arrage the data and get a string object of the data.
            Dim GraphList As List(Of Graph_UC) = New List(Of Graph_UC)
            Dim notFirst As Boolean = False
            Dim GraphStrCollection As List(Of StringBuilder) = New List(Of StringBuilder)
            Dim AllGraphsStr As StringBuilder = New StringBuilder

            ' Equals is used so that an omitted ChartControl selects the graph-set path.
            If Equals(graphData, Nothing) Then
                '--------------------------------------------------------------------------------------------
                'Sorting out the data.

                '---GET ALL THE GRAPHS IN THE GRAPHSET TO BUILD UP THE GRAPHDATA CLASS
                GraphList = GlobalDeclarations.FORMGraph.GetGraphs()

                If GlobalDeclarations.FORMGraph.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageTransientWHJctData Or
                   GlobalDeclarations.FORMGraph.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageTransientWHPipeData Then
                    isTransientGraph = True
                End If

                ' Only the first graph's series count decides isStackedGraph; reading GraphList(0)
                ' needs the set to hold at least one graph.
                If GraphList(0).GRA_Data.Series.Count > 1 Then isStackedGraph = True
                If GraphList.Count > 1 Then Mult = True

                isGraphSet = True

                ' This path returns its own text and never reaches the per-graph builder loop or
                ' the Separator argument; it always uses tab between fields and CRLF between rows.
                If UseNewGraphCopyMethod Then
                    Dim DataObj As New GraphData_AllData
                    For Each GraphItem As Graph_UC In GraphList
                        Dim CurGraphData As New GraphData_SingleGraph
                        For Each ser As DevExpress.XtraCharts.Series In GraphItem.GRA_Data.Series
                            ' Hidden series and any series named "Junctions" (in any letter case)
                            ' are left out of the copy and the trace count.
                            If ser.Visible AndAlso ser.Name <> "Junctions" Then
                                DataObj.TotalTraceCount += 1
                                Dim V As New GraphData_SingleTrace
                                V.Y.LegendName = ser.LegendText
                                ' The chart diagram and series view are treated as swift-plot
                                ' types, which is what provides AxisX, AxisY and SecondaryAxesY
                                ' here.
                                Dim TeeChartDiagram As DevExpress.XtraCharts.SwiftPlotDiagram = GraphItem.GRA_Data.Diagram
                                Dim TeeChartView As DevExpress.XtraCharts.SwiftPlotSeriesView = ser.View
                                V.X.XAxisTitle = TeeChartDiagram.AxisX.Title.Text
                                V.Y.YAxisTitle = TeeChartDiagram.AxisY.Title.Text
                                ' A series drawn against the axis named "Yaxis2" takes its title
                                ' from the first secondary Y axis instead of the primary one.
                                If TeeChartView.AxisY.Name = "Yaxis2" Then
                                    V.Y.YAxisTitle = TeeChartDiagram.SecondaryAxesY(0).Title.Text
                                End If

                                Dim DatumPoly As DevExpress.XtraCharts.SeriesPoint
                                For Each DatumPoly In ser.Points
                                    V.X.XData.Add(DatumPoly.NumericalArgument)
                                    ' Only the first value of each point is copied, paired with
                                    ' its numeric argument.
                                    V.Y.YData.Add(DatumPoly.Values(0))
                                Next
                                ' TotalRowCount ends up as the length of the longest trace; for
                                ' traces of 50 and 80 points it is 80.
                                If V.X.XData.Count > DataObj.TotalRowCount Then DataObj.TotalRowCount = V.X.XData.Count
                                CurGraphData.Traces.Add(V)
                            End If
                        Next
                        DataObj.Graphs.Add(CurGraphData)
                    Next

                    DataObj.CollectUniqueX()
                    ' Batch and interactive runs call the same text builder with different
                    ' argument sets.
                    If BatchMode Then
                        Return DataObj.UniqueSetToText(False, "0", 0, vbTab, vbCrLf)
                    Else
                        Return DataObj.UniqueSetToText(True, "", 1, vbTab, vbCrLf)
                    End If
                End If

                '---ITERATE THROUGH EACH GRAPH AND GATHER THE DATA.
                For i As Integer = GraphList.Count - 1 To 0 Step -1
                    BuildGraphDataStr(GraphList(i).GRA_Data, Series, GraphStrCollection, notFirst, Separator, Mult)
                    notFirst = True
                Next
                '--------------------------------------------------------------------------------------------
            Else
                '---ONLY ONE GRAPH HAS TO BE CONSIDERED.
                BuildGraphDataStr(graphData, Series, GraphStrCollection, notFirst, Separator, Mult)
            End If

            '--------------------------------------------------------------------------------------------
            'Building the graph data string.
            For Each GraphStrItem As StringBuilder In GraphStrCollection
                ' Each graph's block is followed by a line break, so blocks end up on separate
                ' lines in the combined text.
                AllGraphsStr.Append(GraphStrItem.ToString & vbCrLf)
            Next
            GraphStrCollection.Clear()
            '--------------------------------------------------------------------------------------------

            Return AllGraphsStr.ToString

        Catch ex As Exception

            ' The message is upper-cased before the search, so "memory" in any letter case selects
            ' the out-of-memory advice.
            If ex.Message.ToUpper.Contains("MEMORY") Then

                Dim MsgStr As String = "System has exceeded available memory. Cannot complete the copy operation."
                MsgStr += ControlChars.NewLine & ControlChars.NewLine & "Do you want to see suggestions to resolve this issue?"

                Dim Result As DialogResult = ShowMessage(MsgStr, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                If Result = DialogResult.Yes Then

                    MsgStr = "Suggestions to resolve the 'exceeded available memory' issue:"
                    MsgStr += ControlChars.NewLine & ControlChars.NewLine & " - Set your 'User Options > Other > Data Points per Graph' to a smaller number."

                    ' Advice lines are added only for the conditions recorded before the failure,
                    ' so a single graph outside a set gets only the first suggestion.
                    If isStackedGraph Then
                        MsgStr += ControlChars.NewLine & ControlChars.NewLine & " - Remove some of the selected plots for this graph."
                    End If

                    If isGraphSet Then
                        MsgStr += ControlChars.NewLine & ControlChars.NewLine & " - Remove some of the graphs from the list of stacked graphs."
                    End If

                    If isTransientGraph Then
                        MsgStr += ControlChars.NewLine & ControlChars.NewLine & " - Narrow the time range for this transient graph."
                    End If

                    ShowMessage(MsgStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                End If

            Else
                ShowMessage(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' A single space is returned on failure.
            Return " "

        Finally
            ' Runs on every exit, including the early returns, so the wait cursor is always
            ' cleared.
            Cursor.Current = Cursors.Default
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Count distinct colours, full saturation at the given luminosity (0..240 as in AFTHSLColor),
    ''' with hues spread evenly round the colour circle starting at red.
    ''' </summary>
    Friend Function GetNumberOfUniqueColors(ByVal Count As Integer, ByVal Luminosity As Double) As List(Of Color)
        ' Hue for colour i is i * 240 / Count. For Count 3 the hues are 0, 80 and 160. A Count of
        ' 0 runs no iterations and returns an empty list.
        Dim Colors As New List(Of Color)
        For i As Integer = 0 To Count - 1
            Colors.Add(New AFTHSLColor(i * 240.0 / Count, 240, Luminosity).Color)
        Next
        Return Colors
    End Function

End Module
