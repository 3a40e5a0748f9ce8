' Part of a class that fills pipes with colors by result value, plus a graph annotation drawn on
' the workspace diagram. For a color map, one pipe's result is read from the output files and
' turned into label text, a spread-out hue is picked for a new color row, and the settings are
' written as one pipe-delimited line. For a graph annotation, the constructor places a hidden icon
' and a Replot button on the diagram, and ChangeGraphDefinition sets flags that make GenerateGraph
' rebuild, plot and rescale the chart. SameYParameterSetScale then lines up the two Y axes. Option
' Compare Text makes the string comparisons here ignore case.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Text
Imports DevExpress.XtraCharts
Imports ZustandsGroesse

Partial Module Graphics

#Region "Color Fill Features"

#Region "Structures"

    Partial Friend Class ColorMapInfo

        ''' <summary>
        ''' The explicit numbers matter because WriteToFile stores this option with CStr, which
        ''' writes the number and not the name.
        ''' </summary>
        Friend Enum ColorOptions
            Pipes = 0
            Labels = 1
            Both = 2
        End Enum

#Region "Generic Structure members apply only the case of numeric data mapping"

#End Region

        ''' <summary>
        ''' Ordinal positions of the first nine fields in the line built by WriteToFile; the order
        ''' here matches the order in which those fields are written.
        ''' </summary>
        Private Enum DataField
            ColorOption = 0
            DisplayAbsValue = 1

            Group = 2
            ParamID = 3
            Units = 4

            AddValueToWorkspace = 5
            UserInputExists = 6
            NumberOfConditions = 7
            ColorMap = 8
        End Enum

        ''' <summary>
        ''' The explicit integer values keep each operator's number fixed wherever it is stored as a
        ''' number.
        ''' </summary>
        Friend Enum Operators
            LessThan = 0
            LessThanEqual = 1
            Equal = 2
            GreaterThanEqual = 3
            GreaterThan = 4
        End Enum

        Friend Enum UserEditType
            Operand = 0
            Value = 1
            Color = 2
            AddRow = 3
            RemoveRow = 4
            ReverseColors = 5
        End Enum

        ''' <summary>
        ''' Builds a pipe's label as the parameter's VRText prefix, the formatted value and
        ''' optionally the units. Examples: "V=" with "3.2" and "ft/s" gives "V=3.2 ft/s", or "V=3.2
        ''' " when legend units are turned on.
        ''' </summary>
        Friend Function GetEvaluatedValueStringForPipe(PipeIndex As Integer) As String

            Dim OutputParamArray() As OutputParameter = GetOutputParamGroupFromGroupNumber(Me.Group)
            Dim InputDoub(MaxPipeIndex) As Double

            ' Not binds tighter than And, so this returns "" only when the parameter is not an
            ' input type and there is also no output. The absolute value of ParamID indexes the
            ' array, while the signed ParamID is passed on to GetPipeOutputVars.
            If Not OutputParamArray(Math.Abs(ParamID)).InputType And Not OutputData.IsThereOutput Then Return ""

            ' Remembers whether the transient file was already open, so that only a file opened
            ' here is closed again afterwards.
            Dim DisplayTransient As Boolean = TransOutFile.FileIsOpen

            If Not DisplayTransient Then
                CloseMSOutputFiles()
                TransOutFile.OpenFile(False, -1, False, False)
            End If

            Dim CurrentPrintFrequencyStep As Integer
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                ' Converts the slider's time step into a print step. For example, slider value 3
                ' with frequency 10 gives step 30. Other analysis types use -1.
                CurrentPrintFrequencyStep = FORMWorkspace.SLD_TimeStep_WS.Value * TransientControl.Frequency
            Else
                CurrentPrintFrequencyStep = -1
            End If

            If OutputParamArray(Math.Abs(Me.ParamID)).InputType = True Then
                ' Input-type parameters are read with pipe index 0 and print step -1, instead of
                ' the requested pipe and step.
                GetPipeOutputVars(InputDoub, Me.ParamID, Me.Units, 0, True, True, -1, False)
            Else
                If Me.Group = OutputParamGroupEnum.paramGroupPipe Or (XTSEnabled = True And SSLEnabled = False) Then
                    'Not a summation, but an average based on discrete point values within the pipe.
                    GetPipeOutputVars(InputDoub, Me.ParamID, Me.Units, PipeIndex, False, True, CurrentPrintFrequencyStep, True)
                Else
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                    Else
                        InputDoub(PipeIndex) = 0
                    End If
                End If
            End If

            ' Restores the earlier file state, so a transient file the caller already had open
            ' stays open.
            If Not DisplayTransient Then
                TransOutFile.CloseFile(False)
            End If

            Dim EvaluatedValue As String
            ' Values at or below the special-flag threshold count as having no result. They become
            ' NaN, which leads to the "n/a" text below.
            If InputDoub(PipeIndex) > GetSpecialOutputFlags(Nothing, False) Then
                EvaluatedValue = FormattedNumber(InputDoub(PipeIndex), InputDoub(PipeIndex), InputDoub(PipeIndex), GlobalLayerSettings.NumDigits)
            Else
                EvaluatedValue = Double.NaN
            End If

            If Double.IsNaN(EvaluatedValue) Then Return OutputParamArray(Math.Abs(Me.ParamID)).VRText & "n/a"

            ' When the legend shows units, the units are left off here but the trailing space is
            ' still added.
            If GlobalLayerSettings.TextOptions(WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits) Then
                Return OutputParamArray(Math.Abs(Me.ParamID)).VRText & EvaluatedValue & " "
            Else
                Return OutputParamArray(Math.Abs(Me.ParamID)).VRText & EvaluatedValue & " " & Me.Units
            End If
        End Function

        ''' <summary>
        ''' Picks a hue for a new color row that is as far as possible from the hues already used,
        ''' on a 0–240 scale with saturation 240 and luminance 120. An empty map gives hue 0. With
        ''' one hue h, it returns (240-h)/2 when h is below 120, otherwise h/2; for example h=40
        ''' gives 100 and h=200 gives 100.
        ''' </summary>
        Private Function GetNextBestUserColor() As AFTHSLColor
            If ColorMap.Count = 0 Then Return New AFTHSLColor(0, 240, 120)
            If ColorMap.Count = 1 Then
                If 240 - ColorMap.Keys(0).Hue > 120 Then
                    Return New AFTHSLColor((240 - ColorMap.Keys(0).Hue) / 2, 240, 120)
                Else
                    Return New AFTHSLColor(ColorMap.Keys(0).Hue / 2, 240, 120)
                End If
            End If

            Dim Hues As New List(Of Single)
            Dim Biggest As Single = Single.MinValue
            For Each Color As AFTHSLColor In ColorMap.Keys
                Hues.Add(Color.Hue)
            Next
            ' Adding both ends of the scale lets the gaps to 0 and 240 compete too. For example,
            ' hues {60} become {0, 60, 240}.
            If Not Hues.Contains(0) Then Hues.Add(0)
            If Not Hues.Contains(240) Then Hues.Add(240)
            Hues.Sort()
            Dim BiggestRange As Tuple(Of Integer, Integer)
            For i As Integer = 0 To Hues.Count - 2
                Dim Space As Single = Math.Abs(Hues(i) - Hues(i + 1))
                ' The strict comparison means that when two gaps are equal, the lower one wins.
                If Space > Biggest Then
                    Biggest = Space
                    BiggestRange = Tuple.Create(i, i + 1)
                End If
            Next i
            ' Takes the midpoint of the widest gap. For {0, 60, 240}, the gaps are 60 and 180, so
            ' the hue is 60 + 90 = 150.
            Dim Hue As Single = Hues(BiggestRange.Item1) + (Biggest / 2)
            Return New AFTHSLColor(Hue, 240, 120)
        End Function

        ''' <summary>
        ''' Appends one line of fields separated by "|". The first nine follow DataField order, then
        ''' the animation settings come in a fixed order. Any reader must split the line in this
        ''' same order.
        ''' </summary>
        Friend Sub WriteToFile(ByVal sb As StringBuilder)

#Region "Properties"
            Dim StringLine As String = ""

            StringLine = StringLine & CStr(ColorOption)
            StringLine = StringLine & "|" & CBooleanWrite(DisplayAbsValue)
            StringLine = StringLine & "|" & CStr(Group)
            StringLine = StringLine & "|" & ParamID
            StringLine = StringLine & "|" & Units
            StringLine = StringLine & "|" & CBooleanWrite(AddValueToWorkspace)
            StringLine = StringLine & "|" & CBooleanWrite(UserInputExists)
            StringLine = StringLine & "|" & CStr(NumberOfConditions)

            ' An empty color map still writes this separator, which leaves an empty field so the
            ' positions of later fields stay the same.
            StringLine = StringLine & "|"
            Dim f As Boolean = True
            For Each BackColor As AFTHSLColor In ColorMap.Keys
                ' Each entry is written as OLE color, the integer of Item1 and the decimal Item2,
                ' joined by ":". The flag f puts a comma only between entries, not before the
                ' first one.
                StringLine = StringLine & If(f = False, ",", "") & ColorTranslator.ToOle(BackColor) & ":" & CInt(ColorMap(BackColor).Item1) & ":" & CDecimalWrite(ColorMap(BackColor).Item2)
                f = False
            Next

            ' The animation fields always follow the color map field, with AnimParamString last.
            StringLine = StringLine & "|" & CBooleanWrite(IsAnimLayer)
            With Me.AnimSettings
                StringLine = StringLine & "|" & CInt(.AnimParameter)
                StringLine = StringLine & "|" & .AnimParamUnits
                StringLine = StringLine & "|" & CInt(.DataType)
                StringLine = StringLine & "|" & CBooleanWrite(.UseGradient)
                StringLine = StringLine & "|" & CBooleanWrite(.ShowBorders)
                StringLine = StringLine & "|" & CBooleanWrite(.ShowLines)
                StringLine = StringLine & "|" & CStr(.PipeThickness)
                StringLine = StringLine & "|" & CStr(.JunctionSize)
                StringLine = StringLine & "|" & CBooleanWrite(.AutoScale)
                StringLine = StringLine & "|" & CBooleanWrite(.InvertScale)
                StringLine = StringLine & "|" & CDecimalWrite(.ScaleMax)
                StringLine = StringLine & "|" & CDecimalWrite(.ScaleMin)
                StringLine = StringLine & "|" & .AnimParamString
            End With

#End Region

            sb.AppendLine(StringLine)

        End Sub


    End Class

#End Region

#End Region '"Color Fill Features"

    Partial Friend Class AFTView_GraphAnnotation
        Inherits AFTView_Annotation

#Region "Objects"
        ''' <summary>
        ''' Used by CreateGraphInstructionFromGraphCls to build GraphInstruction when no instruction
        ''' exists yet.
        ''' </summary>
        Friend GraphUIDefinition As Graph_Cls
        Friend GraphInstruction As AFTGraphInstruction
        ''' <summary>
        ''' When True, the next GenerateGraph rebuilds GraphData; it is cleared once a generation
        ''' has finished.
        ''' </summary>
        Friend RefreshGraph As Boolean = True
#End Region
#Region "GraphDataStructures and Generation"

        ''' <summary>
        ''' These controls are added to DiagramWS in the constructor and removed and disposed in
        ''' DeleteSubControls.
        ''' </summary>
        Private WithEvents UndefinedIcon As PictureBox
        Friend WithEvents Chart As ChartControl
        Friend WithEvents Button As Button

        Friend WithEvents Menu As New ContextMenuStrip
        ''' <summary>
        ''' Captured after the button's height has been increased by 5, so it includes that extra
        ''' height.
        ''' </summary>
        Friend ButtonBaseSize As Size

        ''' <summary>
        ''' Holds the built graph data; only the first item is ever plotted.
        ''' </summary>
        Private GraphData As List(Of AFTGraphData)
        Friend Generating As Boolean = False
        Private MouseDown As Boolean = False
        Private X As Single
        Private Y As Single
        Private UnlockPipes As New List(Of Integer)
        Private UnlockJcts As New List(Of Integer)
        Private DeselectingOtherGAs As Boolean = False
        Private ManuallySelecting As Boolean = False
        ''' <summary>
        ''' Set by ChangeGraphDefinition so that GenerateGraph rebuilds even when ReplotAfterRun is
        ''' off; cleared after a successful build.
        ''' </summary>
        Private ReplotInitiated As Boolean = False

        ''' <summary>
        ''' Gives access to the base annotation as GraphAnnotation.
        ''' </summary>
        Private ReadOnly Property GraphAnnotationData As GraphAnnotation
            Get
                Return AFTAnnotation
            End Get
        End Property

        ''' <summary>
        ''' The icon and the button start hidden on the diagram. The button's height is increased
        ''' before ButtonBaseSize is recorded.
        ''' </summary>
        Public Sub New()

            Chart = New ChartControl

            UndefinedIcon = New PictureBox
            UndefinedIcon.Image = My.Resources.aft16_AnalysisSetup_Undefined
            UndefinedIcon.Size = New Size(16, 16)
            UndefinedIcon.Visible = False
            FORMWorkspace.DiagramWS.Controls.Add(UndefinedIcon)

            Button = New Button
            Button.Text = "Replot"
            Button.Font = GlobalLayerPrefs.GraphAxesFont
            Button.BackColor = SystemColors.ButtonFace
            Button.Visible = False
            Button.AutoSize = False
            With Button
                .Height = .Height + 5
            End With
            FORMWorkspace.DiagramWS.Controls.Add(Button)
            ButtonBaseSize = Button.Size

            Me.Menu.Items.Add("Copy X-Y Data")
            Me.Menu.Items.Add("Generate in Graph Results")
            Me.Menu.Items.Add("Load from Graph List Item")
            Me.Menu.Items.Add("Quick Formatting...")
            Me.Menu.Items.Add("Reset to Default Scaling")
            Me.Menu.Items.Add("Save as Graph List Item")
        End Sub

        ''' <summary>
        ''' Each control is taken off the diagram before it is disposed, and the selection handles
        ''' are then removed.
        ''' </summary>
        Public Sub DeleteSubControls()
            FORMWorkspace.DiagramWS.Controls.Remove(Chart)
            FORMWorkspace.DiagramWS.Controls.Remove(Button)
            FORMWorkspace.DiagramWS.Controls.Remove(UndefinedIcon)
            Chart.Dispose()
            Button.Dispose()
            UndefinedIcon.Dispose()
            RemoveSelectionHandles(FORMWorkspace.DiagramWS.Selection)
        End Sub

        ''' <summary>
        ''' Switches to a new instruction and forces a full rebuild. Titles are reset to "N/A" and
        ''' ResetUserScale makes GenerateGraph work out the axes again. The model is marked as
        ''' unsaved while keeping the output.
        ''' </summary>
        Friend Sub ChangeGraphDefinition(ByVal GraphInstructionIn As AFTGraphInstruction)

            Generating = True
            GraphInstruction = GraphInstructionIn
            RefreshGraph = True
            ReplotInitiated = True

            For Each Style In GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex
                Style.Title = ""
            Next

            With GraphAnnotationData
                .Title = "N/A"
                .XTitle = "N/A"
                .Y1Title = "N/A"
                .Y2Title = "N/A"
                .ResetUserScale = True
            End With

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            Cursor.Current = Cursors.WaitCursor
            GenerateGraph()
            Cursor.Current = Cursors.Default
            Generating = False

            If FORMWorkspace.DiagramWS.Selection.Contains(Me) Then
                ' Raising the selection event again refreshes the selection state for the new
                ' graph.
                Me.OnGotSelection(FORMWorkspace.DiagramWS.Selection)
            End If

            FORMWorkspace.DiagramWS.Invalidate()

        End Sub

        Friend Sub CreateGraphInstructionFromGraphCls()

            ' Builds an instruction only once, and only when output exists and a UI definition is
            ' present, by loading its properties into FORMGraphData and then building from them.
            If OutputData.IsThereOutput AndAlso GraphUIDefinition IsNot Nothing And GraphInstruction Is Nothing Then
                FORMGraphData.GraphParamsLoad(GraphUIDefinition.GetProperties)
                GraphInstruction = FORMGraphData.BuildAFTGraphInstruction
            End If

        End Sub

        Friend Sub GenerateGraph()

            ' The graph is skipped when there is no output, no instruction, no reason to replot,
            ' or the annotation is hidden. In that case the chart is emptied and RefreshGraph is
            ' set, so the next call that can draw will rebuild.
            If (Not OutputData.IsThereOutput = True OrElse GraphInstruction Is Nothing OrElse (Not GraphAnnotationData.ReplotAfterRun And Not ReplotInitiated)) OrElse Not Visible Then
                Chart.Series.Clear()
                RefreshGraph = True
            Else

                ' When RefreshGraph is False, the GraphData already held is plotted again without
                ' being rebuilt.
                If RefreshGraph And (GraphAnnotationData.ReplotAfterRun Or ReplotInitiated) Then
                    Try
                        Me.Generating = True
                        GraphData = BuildRENVEVIAGraphDataFromInstruction(GraphInstruction)
                        Me.Generating = False
                        ReplotInitiated = False
                    Catch ex As Exception
                        ' A failed build leaves a single empty data item to plot, and
                        ' ReplotInitiated stays set.
                        GraphData = New List(Of AFTGraphData) From {New AFTGraphData}
                    End Try

                End If
                If GraphData.Count = 0 Then
                    Return
                End If

                GraphData(0).Plot(Chart, False)

                ApplyProperties()
                ' Best-fit scaling runs only on a reset; otherwise the scale the user kept stays
                ' in place.
                If GraphAnnotationData.ResetUserScale Then

                    FormatGraphVisualsBestFit(Chart, True, 10, False, False)

                    ' The second and third arguments choose the axis: X, primary Y or secondary Y.
                    Dim minX = GraphData(0).MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, True, False)
                    Dim minY1 = GraphData(0).MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, False)
                    Dim minY2 = GraphData(0).MaximumOrMinimumXValueInAnySeries(MaxMinEnum.MinFlag, False, True)

                    For Each Ser As Series In Chart.Series

                        ' An axis whose data never goes below zero is started at 0. For example, a
                        ' minimum X of 2.5 moves the axis start to 0, while a minimum of -1 leaves
                        ' it as it is.
                        If minX >= 0 Then
                            Dim swiftView = CType(Ser.View, SwiftPlotSeriesView)
                            swiftView.AxisX.WholeRange.MinValue = 0

                        End If
                        If minY1 >= 0 Then
                            Dim swiftView = CType(Ser.View, SwiftPlotSeriesView)
                            swiftView.AxisY.WholeRange.MinValue = 0

                        End If
                        If CType(Chart.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count > 0 Then
                            If minY2 >= 0 Then
                                CType(Chart.Diagram, SwiftPlotDiagram).SecondaryAxesY(0).WholeRange.MinValue = 0
                            End If
                        End If
                    Next

                    ' Copies the final axis ranges into the annotation, so later calls without a
                    ' reset keep using them.
                    Dim Diag As SwiftPlotDiagram = CType(Chart.Diagram, SwiftPlotDiagram)
                    If Diag IsNot Nothing Then
                        If Diag.AxisX IsNot Nothing Then
                            GraphAnnotationData.XMinimum = Diag.AxisX.WholeRange.MinValue
                            GraphAnnotationData.XMaximum = Diag.AxisX.WholeRange.MaxValue

                        End If
                        If Diag.AxisY IsNot Nothing Then
                            GraphAnnotationData.Y1Minimum = Diag.AxisY.WholeRange.MinValue
                            GraphAnnotationData.Y1Maximum = Diag.AxisY.WholeRange.MaxValue
                        End If
                        If Diag.SecondaryAxesY.Count > 0 Then
                            GraphAnnotationData.Y2Minimum = Diag.SecondaryAxesY(0).WholeRange.MinValue
                            GraphAnnotationData.Y2Maximum = Diag.SecondaryAxesY(0).WholeRange.MaxValue
                        End If
                    End If
                End If


                'Set the same scale when graph Y parameters are of the same type
                SameYParameterSetScale(GraphData(0))

                ' Clearing these flags means later calls replot the same data with the stored
                ' scale.
                GraphAnnotationData.ResetUserScale = False
                RefreshGraph = False
            End If
        End Sub

        ''' <summary>
        ''' Applies only when the first parameter of a standard instruction has a linked parameter
        ''' with the same name, meaning both axes show the same quantity. It then fixes the primary
        ''' Y range and sets the secondary Y range to match it.
        ''' </summary>
        Public Sub SameYParameterSetScale(ByVal GraphData As AFTGraphFunctions.AFTGraphData)
            Dim GrapInst As AFTGraphFunctions.AFTGraphInstruction_Standard
            If (GraphData IsNot Nothing AndAlso TypeOf (GraphData.GraphInstruction) Is AFTGraphInstruction_Standard) Then

                GrapInst = CType(GraphData.GraphInstruction, AFTGraphInstruction_Standard)
            Else
                Exit Sub
            End If
            If GrapInst.Parameters(0).LinkedParameters.Count = 0 Then
                Exit Sub
            End If

            If GrapInst.Parameters(0).LinkedParameters(0).ParameterName <> GrapInst.Parameters(0).ParameterName Then
                Exit Sub
            End If
            Try
                Dim Diag As SwiftPlotDiagram = CType(Me.Chart.Diagram, SwiftPlotDiagram)
                If Diag IsNot Nothing Then
                    ' Turning off auto range keeps the primary Y range fixed at the scale just
                    ' set.
                    Diag.AxisY.WholeRange.Auto = False

                End If
                Dim YaxisString As String = GrapInst.Parameters(0).YUnits
                Dim Y2axisString As String = GrapInst.Parameters(0).LinkedParameters.Item(0).YUnits

                ' When the unit strings differ, each end of the primary range is converted with
                ' ConvertValue to give the secondary range. When they match, the secondary axis is
                ' left as it is.
                If YaxisString <> Y2axisString Then
                    Diag.SecondaryAxesY(0).WholeRange.MaxValue = ConvertValue(TransObjTypeEnum.TransObjTypePipe, Diag.AxisY.WholeRange.MaxValue, Y2axisString, YaxisString, -1)
                    Diag.SecondaryAxesY(0).WholeRange.MinValue = ConvertValue(TransObjTypeEnum.TransObjTypePipe, Diag.AxisY.WholeRange.MinValue, Y2axisString, YaxisString, -1)
                End If
                ' Only swift plot series are checked; those bound to a secondary Y axis are made
                ' invisible.
                For i = 0 To Chart.Series.Count - 1 ' Hide the secondary series 
                    If TypeOf (Chart.Series.Item(i).View) Is SwiftPlotSeriesView Then
                        If TypeOf (CType((CType((Chart.Series.Item(i)), Series).View), SwiftPlotSeriesView).AxisY) Is _
                            SwiftPlotDiagramSecondaryAxisY Then
                            Chart.Series.Item(i).Visible = False
                        End If
                    End If
                Next
            Catch ex As Exception

            End Try


        End Sub

#End Region

    End Class

End Module
