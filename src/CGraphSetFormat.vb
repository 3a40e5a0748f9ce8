' Holds the display format of one chart control and moves it between three forms: a live Graph_UC,
' the properties of this object, and a delimited string. SetProperties(Graph_UC) reads titles,
' axes, legend, time-label settings, per-series plot styles and text annotations from a chart, and
' recurses into the child charts of a multi-graph panel. SetProperties(String) resets defaults and
' parses the string written by GetProperties or GetPropertiesWithoutTitles. ApplyProperties writes
' the stored values back onto a chart, using AnnotationsAdd for annotations and, for series no
' stored plot matches, the plots that GetDefaultPlots parses from CurrentGraphFormat. The Saved
' flag is shared by all these paths: only a saved format is serialized or fully applied.
Imports DevExpress.Utils
Imports DevExpress.XtraCharts

''' <summary>
''' Plot and Annotation, nested below, each hold one series or one annotation; each has a
''' constructor from the live chart object and one from its ':'-separated record in the serialized
''' string, which has three sections split by character code 20.
''' </summary>
Friend Class CGraphSetFormat
#Region "Property Definitions"
    '****************************************PROPERTY DEFINITIONS***************************************

    Friend Property FormatChildList As New List(Of CGraphSetFormat) 'children graphs
    Friend Property PrevGraphType As GraphData_Form.formusageEnum 'graph type of the last narmal or multigraph, used to determine if a child graph already exist matching a current plot

    Friend Property PrevXUnits As String = ""
    Friend Property PrevYUnits As String = ""
    Friend Property PrevY2Units As String = ""

    Friend Property NewXUnits As String = ""
    Friend Property NewYUnits As String = ""
    Friend Property NewY2Units As String = ""

    Friend Property PrevXParm As String = ""
    Friend Property PrevYParm As String = ""
    Friend Property PrevY2Parm As String = ""

    Friend Property NewXParm As String = ""
    Friend Property NewYParm As String = ""
    Friend Property NewY2Parm As String = ""

    Friend Property KeepHeader As String = ""
    Friend Property KeepX As String = "" 'Vertical keep column--if keeping any Y variables, this is always "Time"
    Friend Property KeepY As String = ""
    Friend Property KeepY2 As String = ""

    Friend Property GraphFormatIndex As Integer = -1 'array position index of format for a given child graph of the main graph, = -1 for the main graph

    ''' <summary>
    ''' SetProperties(Graph_UC) sets it True; SetProperties(String) sets it False and then reads it
    ''' from the first field. Both serializers return an empty string while it is False, and
    ''' ApplyProperties then applies only fixed defaults plus the legend, colour and junction-label
    ''' steps that follow its main branch.
    ''' </summary>
    Friend Property Saved As Boolean 'true when this format has been initialized for the graph associated with this set of properties; False when a default graph 
    '*********************TITLE PROPERTIES*****************
    Friend Property TitleText As String = ""
    Friend Property TitleFontSize As Single
    Friend Property TitleAlign As StringAlignment
    Friend Property AxisXTitleText As String = ""
    Friend Property AxisXTitleFontSize As Single
    Friend Property AxisXTitleAlign As StringAlignment
    ''' <summary>
    ''' The range and grid-spacing values of each axis are applied only when the matching AutoScale
    ''' flag is False and ApplyProperties is called with DoTitles True.
    ''' </summary>
    Friend Property AxisXMax As Double
    Friend Property AxisXMin As Double
    Friend Property AxisXGridSpacing As Double
    ''' <summary>
    ''' Zero when the axis had minor tick marks hidden, otherwise the axis MinorCount; the same rule
    ''' holds for the Y and Y2 counts.
    ''' </summary>
    Friend Property AxisXMinorTicks As Integer
    Friend Property AxisYTitleText As String = ""
    Friend Property AxisYTitleFontSize As Single
    Friend Property AxisyTitleAlign As StringAlignment
    Friend Property AxisYMax As Double
    Friend Property AxisYMin As Double
    Friend Property AxisYGridSpacing As Double
    Friend Property AxisYMinorTicks As Integer
    Friend Property AxisY2TitleText As String = ""
    Friend Property AxisY2TitleFontSize As Single
    Friend Property Axisy2TitleAlign As StringAlignment
    Friend Property AxisY2Max As Double
    Friend Property AxisY2Min As Double
    Friend Property AxisY2GridSpacing As Double
    Friend Property AxisY2MinorTicks As Integer

    '*********************LEGEND PROPERTIES****************
    Friend Property LegendAlignmentHorizontal As LegendAlignmentHorizontal
    Friend Property LegendAlignmentVertical As LegendAlignmentVertical
    Friend Property LegendVisible As DefaultBoolean
    Friend Property LegendFontSize As Single
    Friend Property LegendUseCheckBoxes As Boolean
    Friend Property ShowJunctionLabels As Boolean
    Friend Property AutoScaleX As Boolean = True
    Friend Property AutoScaleY As Boolean = True
    Friend Property AutoScaleY2 As Boolean = True
    ''' <summary>
    ''' ApplyProperties uses only the family name and style of this font, combined with each text
    ''' area's own stored size, so it must be set before a saved format is applied because every
    ''' text area reads it.
    ''' </summary>
    Friend Property Font As System.Drawing.Font
    Friend Property TimeLabelFontSize As Single = 14
    Friend Property TimeLabelUnits As String = ""
    Friend Property TimeLabelDecimals As Integer = 1
    Friend Property TimeLabelLocX As Integer = 9999
    Friend Property TimeLabelLocY As Integer = 9999
    Friend Property TimeLabelShow As Boolean = True
    ''' <summary>
    ''' Read from, and applied to, the left Y axis only, the latter through the chkLogarithmic
    ''' checkbox.
    ''' </summary>
    Friend Property LogarithmicScale As Boolean = False
    Friend Property LegendDirection As LegendDirection = LegendDirection.TopToBottom
    ''' <summary>
    ''' Color.Empty by default; SetProperties(String) replaces it only when its field is numeric,
    ''' converting with ColorTranslator.FromOle.
    ''' </summary>
    Friend Property BackColor As System.Drawing.Color = System.Drawing.Color.Empty
    ''' <summary>
    ''' Holds the Number of the JctObj entry behind each hidden junction label, not the label's
    ''' position; ApplyProperties maps each number back with JctIndexFromTag. Serialized as one
    ''' field joined by '~', so numbers 3 and 7 become "3~7".
    ''' </summary>
    Friend Property HiddenJunctionLabels As New List(Of Integer)
    Friend Property LegendShowFullScenarioPath As Boolean = False
    Friend Property LegendHiLiteScenarioPath As Boolean = False

    ''' <summary>
    ''' One entry per styled series; ApplyProperties matches entries to chart series by Tag and,
    ''' when the graph set has scenarios, also by ScenarioIndex.
    ''' </summary>
    Friend Property Plots As New List(Of Plot)
    Friend Property Annotations As New List(Of Annotation)
    '****************************************END PROPERTY DEFINITIONS***************************************
#End Region

#Region "Get & Set Properties"
    ''' <summary>
    ''' Captures the current look of gr into this object and marks it Saved. Each read sits in its
    ''' own Try, so a failing read keeps that property's previous value and the remaining reads
    ''' still run; the junction-label, plot, annotation and child loops at the end have no such
    ''' guard.
    ''' </summary>
    Public Sub SetProperties(ByVal gr As Graph_UC)
        'this sub loads the properties of the selected graph into the Graph Format object
        Saved = True
        Try
            ' Example: a header of "Pressure" & vbCrLf & "t = 2.0" stores "Pressure"; a header
            ' with no line break is stored whole.
            If gr.GraphHeader.Text.Contains(vbCrLf) Then
                TitleText = gr.GraphHeader.Text.Substring(0, gr.GraphHeader.Text.IndexOf(vbCrLf))
            Else
                TitleText = gr.GraphHeader.Text
            End If
        Catch
        End Try
        Try
            TitleFontSize = gr.GraphHeader.Font.Size
        Catch
        End Try
        Try
            TitleAlign = gr.GraphHeader.Alignment
        Catch
        End Try

        Try
            AxisXTitleText = gr.GraphAxisX.Title.Text
        Catch
        End Try
        Try
            AxisXTitleFontSize = gr.GraphAxisX.Title.Font.Size
        Catch
        End Try
        Try
            AxisXTitleAlign = gr.GraphAxisX.Title.Alignment
        Catch
        End Try

        Try
            ' WholeRange bounds are Objects; CDbl throws when a bound is Nothing or not numeric,
            ' and the catch then keeps the previous value.
            AxisXMin = CDbl(gr.GraphAxisX.WholeRange.MinValue)
        Catch
        End Try
        Try
            AxisXMax = CDbl(gr.GraphAxisX.WholeRange.MaxValue)
        Catch
        End Try

        Try
            ' The cast to ScaleGridOptionsBase is what exposes GridSpacing; if the cast or the
            ' read fails, the previous spacing stays.
            AxisXGridSpacing = CType(gr.GraphAxisX.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing
        Catch
        End Try

        ' Storing 0 for hidden minor ticks lets ApplyProperties pass one count to
        ' GraphAxisTickCountSet for both the visible and the hidden case.
        If gr.GraphAxisX.Tickmarks.MinorVisible Then
            Try
                AxisXMinorTicks = gr.GraphAxisX.MinorCount
            Catch
            End Try
        Else
            Try
                AxisXMinorTicks = 0
            Catch
            End Try
        End If

        'left Y axis
        Try
            AxisYTitleText = gr.GraphAxisY.Title.Text
        Catch
        End Try
        Try
            AxisYTitleFontSize = gr.GraphAxisY.Title.Font.Size
        Catch
        End Try
        Try
            AxisyTitleAlign = gr.GraphAxisY.Title.Alignment
        Catch
        End Try

        Try
            AxisYMin = CDbl(gr.GraphAxisY.WholeRange.MinValue)
        Catch
        End Try
        Try
            AxisYMax = CDbl(gr.GraphAxisY.WholeRange.MaxValue)
        Catch
        End Try

        Try
            AxisYGridSpacing = CType(gr.GraphAxisY.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing
        Catch
        End Try

        If gr.GraphAxisY.Tickmarks.MinorVisible Then
            Try
                AxisYMinorTicks = gr.GraphAxisY.MinorCount
            Catch
            End Try
        Else
            Try
                AxisYMinorTicks = 0
            Catch
            End Try
        End If

        'Y2 axis
        Try
            AxisY2TitleText = gr.GraphAxisY2.Title.Text
        Catch
        End Try
        Try
            AxisY2TitleFontSize = gr.GraphAxisY2.Title.Font.Size
        Catch
        End Try
        Try
            Axisy2TitleAlign = gr.GraphAxisY2.Title.Alignment
        Catch
        End Try

        Try
            AxisY2Min = CDbl(gr.GraphAxisY2.WholeRange.MinValue)
        Catch
        End Try
        Try
            AxisY2Max = CDbl(gr.GraphAxisY2.WholeRange.MaxValue)
        Catch
        End Try

        Try
            AxisY2GridSpacing = CType(gr.GraphAxisY2.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing
        Catch
        End Try

        If gr.GraphAxisY2.Tickmarks.MinorVisible Then
            Try
                AxisY2MinorTicks = gr.GraphAxisY2.MinorCount
            Catch
            End Try
        Else
            Try
                AxisY2MinorTicks = 0
            Catch
            End Try
        End If

        Try
            LegendAlignmentHorizontal = gr.GRA_Data.Legend.AlignmentHorizontal
        Catch
        End Try
        Try
            LegendAlignmentVertical = gr.GRA_Data.Legend.AlignmentVertical
        Catch
        End Try
        Try
            LegendVisible = gr.GRA_Data.Legend.Visibility
        Catch
        End Try
        Try
            LegendFontSize = gr.GRA_Data.Legend.Font.Size
        Catch
        End Try
        Try
            LegendUseCheckBoxes = gr.GRA_Data.Legend.UseCheckBoxes
        Catch
        End Try
        Try
            ' Stored for every graph type, but ApplyProperties honours it only on profile graphs.
            ShowJunctionLabels = gr.tb_Gr_ShowJctOverlay.Checked
        Catch
        End Try
        Try
            ' The header font object itself is kept; ApplyProperties later takes only its family
            ' name and style.
            Font = gr.GraphHeader.Font
        Catch
        End Try

        Try
            AutoScaleX = gr.AutoScaleX
        Catch
        End Try
        Try
            AutoScaleY = gr.AutoScaleY
        Catch
        End Try
        Try
            AutoScaleY2 = gr.AutoScaleY2
        Catch
        End Try

        Try
            TimeLabelDecimals = gr.TimeLabelDecimals
        Catch
        End Try
        Try
            TimeLabelFontSize = gr.TimeLabelFontSize
        Catch
        End Try
        Try
            TimeLabelLocX = gr.TimeLabelLocX
        Catch
        End Try
        Try
            TimeLabelLocY = gr.TimeLabelLocY
        Catch
        End Try
        Try
            TimeLabelUnits = gr.TimeLabelUnits
        Catch
        End Try
        Try
            TimeLabelShow = gr.TimeLabelShow
        Catch
        End Try
        Try
            ' Only the left Y axis is checked for a logarithmic scale.
            LogarithmicScale = gr.GraphAxisY.Logarithmic
        Catch
        End Try
        Try
            LegendDirection = gr.GRA_Data.Legend.Direction
        Catch
        End Try
        Try
            BackColor = gr.GraphBackColor
        Catch
        End Try

        'hidden junction labels
        HiddenJunctionLabels.Clear()
        ' Only labels that are not visible are recorded, each as the Number of JctObj at the
        ' label's JctIndex, which ApplyProperties converts back through JctIndexFromTag.
        For Each jl In gr.JunctionLabels
            If jl.Visible Then
                Continue For
            End If
            HiddenJunctionLabels.Add(JctObj(jl.JctIndex).Number)
        Next

        'legend items showing scenario path with +/- or checkboxes
        Try
            LegendShowFullScenarioPath = gr.chkShowScenarioPath.Checked
        Catch
        End Try
        Try
            LegendHiLiteScenarioPath = gr.chkHiLiteScenarioPath.Checked
        Catch
        End Try

        Plots.Clear()
        ' The palette is requested for the full series count so PaletteEntries(k) lines up with
        ' series k, including series skipped below; a Plot uses that colour only where the series
        ' view has no explicit colour.
        Dim PaletteEntries() As DevExpress.XtraCharts.PaletteEntry = gr.GRA_Data.GetPaletteEntries(gr.GRA_Data.Series.Count)
        For k As Integer = 0 To gr.GRA_Data.Series.Count - 1
            ' Series with no Tag, or tagged "Junctions", get no Plot entry; ApplyProperties
            ' likewise leaves untagged series unstyled.
            If gr.GRA_Data.Series(k).Tag Is Nothing Then
                Continue For
            End If
            If gr.GRA_Data.Series(k).Tag.ToString = "Junctions" Then
                Continue For
            End If
            Plots.Add(New Plot(gr.GRA_Data.Series(k), PaletteEntries(k).Color))
        Next

        Annotations.Clear() 'list of graph annotations
        For Each annot As DevExpress.XtraCharts.Annotation In gr.GRA_Data.AnnotationRepository
            ' Only text annotations are kept, and those named "temp" or "time" are left out, so
            ' they are neither serialized nor recreated by AnnotationsAdd.
            If TypeOf annot Is TextAnnotation Then
                If annot.Name <> "temp" And annot.Name <> "time" Then
                    Annotations.Add(New Annotation(CType(annot, TextAnnotation)))
                End If
            End If
        Next

        FormatChildList.Clear()
        ' Each child Graph_UC in the multi-graph panel gets its own format built by this same
        ' method, so a nested multi-graph is captured to any depth.
        If gr.pnlMultiGraph.Controls.Count > 0 Then
            For Each Ctrl As Control In gr.pnlMultiGraph.Controls
                If TypeOf Ctrl Is Graph_UC Then
                    Dim ChildGraphFormat As New CGraphSetFormat
                    ChildGraphFormat.SetProperties(CType(Ctrl, Graph_UC))
                    FormatChildList.Add(ChildGraphFormat)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds this object from a string made by GetProperties or GetPropertiesWithoutTitles.
    ''' Title, legend, colour, junction-label, plot and annotation values are first reset and Saved
    ''' set to False, so a Nothing or blank string leaves an unsaved default format. Axis ranges,
    ''' grid spacing, minor ticks, auto-scale flags, Font and time-label settings are not reset here
    ''' and keep their prior values when the string is too short to reach their fields.
    ''' </summary>
    Public Sub SetProperties(ByVal st As String)
        'this sub converts a property string into the standard graph format object
        If st Is Nothing Then
            st = ""
        End If

        Dim ft As New System.Drawing.Font("Tahoma", 10)

        '*************************INITIALIZE ALL PROPERTIES****************************
        Saved = False

        TitleText = ""
        TitleFontSize = 14
        TitleAlign = StringAlignment.Center

        AxisXTitleText = ""
        AxisXTitleFontSize = 10
        AxisXTitleAlign = StringAlignment.Center

        AxisYTitleText = ""
        AxisYTitleFontSize = 10
        AxisyTitleAlign = StringAlignment.Center

        AxisY2TitleText = ""
        AxisY2TitleFontSize = 10
        Axisy2TitleAlign = StringAlignment.Center

        ' The legend alignment and visibility defaults match what ApplyProperties writes to a
        ' chart for an unsaved format.
        LegendAlignmentHorizontal = LegendAlignmentHorizontal.Right
        LegendAlignmentVertical = LegendAlignmentVertical.Bottom
        LegendVisible = DefaultBoolean.True

        LegendFontSize = 14
        LegendUseCheckBoxes = False

        LegendDirection = LegendDirection.TopToBottom
        BackColor = System.Drawing.Color.Empty
        HiddenJunctionLabels.Clear()

        LegendShowFullScenarioPath = False
        LegendHiLiteScenarioPath = False
        Plots.Clear()

        Annotations.Clear()

        '******************do properties to be set from a string***********
        If st.Trim = "" Then
            ' An empty or all-blank string stops here with the reset defaults and Saved still
            ' False.
            Exit Sub
        End If
        Dim s1() As String = Nothing
        Dim s2() As String = Nothing
        Dim s3() As String = Nothing

        Dim s0() As String = Nothing
        Try
            ' Section 0 holds the graph settings, section 1 the plot records and section 2 the
            ' annotation records. A string without character 20 yields one section, so s2 and s3
            ' stay Nothing and no plots or annotations are read.
            s0 = (st.Split(Convert.ToChar(20)))
        Catch
        End Try

        Try
            If s0.Length >= 1 Then s1 = s0(0).Split(";"c) 'initial graph scalizing parameters
        Catch
        End Try
        Try
            If s0.Length >= 2 Then s2 = s0(1).Split(";"c) 'plot parameters
        Catch
        End Try
        Try
            If s0.Length >= 3 Then s3 = s0(2).Split(";"c) 'annotation parameters
        Catch
        End Try

        Try
            ' Fields are positional: the field at index n is read only when s1 has at least n+1
            ' entries, so a shorter string leaves later properties as they were. Each field has
            ' its own Try, so one unparsable value does not stop the rest, and character 21 is
            ' turned back into ';' in the free-text fields.
            If s1.Length >= 1 Then Saved = CBool(s1(0).Replace(Convert.ToChar(21), ";"))
        Catch
        End Try

        Try
            If s1.Length >= 2 Then TitleText = s1(1).Replace(Convert.ToChar(21), ";")
        Catch
        End Try
        Try
            ' Numbers are parsed with CSng, CDbl and CInt, which follow the current culture, as
            ' does the default string conversion GetProperties writes them with.
            If s1.Length >= 3 Then TitleFontSize = CSng(s1(2))
        Catch
        End Try
        Try
            ' Enum-valued fields are stored as integers and assigned back through CInt; for
            ' example a field of "1" gives StringAlignment.Center.
            If s1.Length >= 4 Then TitleAlign = CInt(s1(3))
        Catch
        End Try

        Try
            If s1.Length >= 5 Then AxisXTitleText = s1(4).Replace(Convert.ToChar(21), ";")
        Catch
        End Try
        Try
            If s1.Length >= 6 Then AxisXTitleFontSize = CSng(s1(5))
        Catch
        End Try
        Try
            If s1.Length >= 7 Then AxisXTitleAlign = CInt(s1(6))
        Catch
        End Try
        Try
            If s1.Length >= 8 Then AxisXMin = CDbl(s1(7))
        Catch
        End Try
        Try
            If s1.Length >= 9 Then AxisXMax = CDbl(s1(8))
        Catch
        End Try

        Try
            If s1.Length >= 10 Then AxisXGridSpacing = CDbl(s1(9))
        Catch
        End Try

        Try
            If s1.Length >= 11 Then AxisXMinorTicks = CInt(s1(10))
        Catch
        End Try

        Try
            If s1.Length >= 12 Then AxisYTitleText = s1(11).Replace(Convert.ToChar(21), ";")
        Catch
        End Try
        Try
            If s1.Length >= 13 Then AxisYTitleFontSize = CSng(s1(12))
        Catch
        End Try
        Try
            If s1.Length >= 14 Then AxisyTitleAlign = CInt(s1(13))
        Catch
        End Try
        Try
            If s1.Length >= 15 Then AxisYMin = CDbl(s1(14))
        Catch
        End Try
        Try
            If s1.Length >= 16 Then AxisYMax = CDbl(s1(15))
        Catch
        End Try

        Try
            If s1.Length >= 17 Then AxisYGridSpacing = CDbl(s1(16))
        Catch
        End Try

        Try
            If s1.Length >= 18 Then AxisYMinorTicks = CInt(s1(17))
        Catch
        End Try


        Try
            If s1.Length >= 19 Then AxisY2TitleText = s1(18).Replace(Convert.ToChar(21), ";")
        Catch
        End Try
        Try
            If s1.Length >= 20 Then AxisY2TitleFontSize = CSng(s1(19))
        Catch
        End Try
        Try
            If s1.Length >= 21 Then Axisy2TitleAlign = CInt(s1(20))
        Catch
        End Try
        Try
            If s1.Length >= 22 Then AxisY2Min = CDbl(s1(21))
        Catch
        End Try
        Try
            If s1.Length >= 23 Then AxisY2Max = CDbl(s1(22))
        Catch
        End Try

        Try
            If s1.Length >= 24 Then AxisY2GridSpacing = CDbl(s1(23))
        Catch
        End Try

        Try
            If s1.Length >= 25 Then AxisY2MinorTicks = CInt(s1(24))
        Catch
        End Try

        Try
            If s1.Length >= 26 Then LegendAlignmentHorizontal = CInt(s1(25))
        Catch
        End Try
        Try
            If s1.Length >= 27 Then LegendAlignmentVertical = CInt(s1(26))
        Catch
        End Try
        Try
            ' LegendVisible is a DefaultBoolean stored as its integer value.
            If s1.Length >= 28 Then LegendVisible = CInt(s1(27))
        Catch
        End Try
        Try
            If s1.Length >= 29 Then LegendFontSize = CSng(s1(28))
        Catch
        End Try
        Try
            If s1.Length >= 30 Then LegendUseCheckBoxes = CBool(s1(29))
        Catch
        End Try
        Try
            If s1.Length >= 31 Then ShowJunctionLabels = CBool(s1(30))
        Catch
        End Try
        Try
            ' FontFromString reads the text that FontToString wrote for this field in
            ' GetProperties.
            If s1.Length >= 32 Then Font = FontFromString(s1(31))
        Catch
        End Try
        Try
            If s1.Length >= 33 Then AutoScaleX = CBool(s1(32))
        Catch
        End Try
        Try
            If s1.Length >= 34 Then AutoScaleY = CBool(s1(33))
        Catch
        End Try
        Try
            If s1.Length >= 35 Then AutoScaleY2 = CBool(s1(34))
        Catch
        End Try
        Try
            ' A non-numeric decimals field falls back to 1; for example an empty field gives 1
            ' instead of failing.
            If s1.Length >= 36 Then TimeLabelDecimals = CInt(If(IsNumeric(s1(35)) = True, s1(35), 1))
        Catch
        End Try
        Try
            If s1.Length >= 37 Then TimeLabelFontSize = CSng(s1(36))
        Catch
        End Try
        Try
            If s1.Length >= 38 Then TimeLabelLocX = CInt(s1(37))
        Catch
        End Try
        Try
            If s1.Length >= 39 Then TimeLabelLocY = CInt(s1(38))
        Catch
        End Try
        Try
            If s1.Length >= 40 Then TimeLabelShow = CBool(s1(39))
        Catch
        End Try
        Try
            If s1.Length >= 41 Then TimeLabelUnits = s1(40)
        Catch
        End Try
        Try
            If s1.Length >= 42 Then
                ' Blank fields are skipped here and in the later flag fields, so the property
                ' keeps its value instead of failing CBool.
                If s1(41) <> "" Then LogarithmicScale = CBool(s1(41))
            End If
        Catch
        End Try
        Try
            If s1.Length >= 43 Then
                If s1(42) <> "" Then LegendDirection = CInt(s1(42))
            End If
        Catch
        End Try
        Try
            If s1.Length >= 44 Then
                ' The integer here is the OLE colour written by ColorTranslator.ToOle in
                ' GetProperties.
                If IsNumeric(s1(43)) = True Then BackColor = ColorTranslator.FromOle(CInt(s1(43)))
            End If
        Catch
        End Try

        Try
            HiddenJunctionLabels.Clear()
            If s1.Length >= 45 Then
                ' The '~'-joined list is split back and each part converted with Val, so "3~7"
                ' gives 3 and 7.
                Dim tempArr() As String = s1(44).Split("~"c)
                For Each tSt As String In tempArr
                    HiddenJunctionLabels.Add(CInt(Val(tSt)))
                Next
            End If
        Catch
        End Try

        Try
            If s1.Length >= 46 Then
                If s1(45) <> "" Then LegendShowFullScenarioPath = CBool(s1(45))
            End If
        Catch
        End Try
        Try
            If s1.Length >= 47 Then
                If s1(46) <> "" Then LegendHiLiteScenarioPath = CBool(s1(46))
            End If
        Catch
        End Try

        Try
            Plots.Clear()
            'read plots
            If s2 Is Nothing Then
                'no plots
            Else
                ' Every ';'-separated segment becomes a Plot. The segment after the final ';',
                ' which is empty in serialized output, yields a Plot with an empty Tag, and
                ' ApplyProperties skips plots with empty tags when matching series.
                For Each tSt As String In s2
                    Plots.Add(New Plot(tSt))
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            Annotations.Clear()
            'read annotations--careful--a nested split.
            If s3 Is Nothing Then
                'no annotations
            Else
                For Each tSt As String In s3
                    ' Segments shorter than 10 characters after trimming, such as the empty one
                    ' after the final ';', are dropped; a full annotation record has 15 ':'
                    ' separators, so any complete record is longer.
                    If tSt.Trim.Length < 10 Then
                        Continue For
                    End If
                    Annotations.Add(New Annotation(tSt))
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes this format onto gr. With Saved True every stored value is applied; DoTitles False
    ''' leaves title texts, axis ranges and auto-scale flags, scenario-path checkboxes and SwiftPlot
    ''' legend texts untouched. With Saved False only fixed default fonts and legend placement are
    ''' set. In both cases the legend toolbar checks, legend direction, back colour, junction-label
    ''' visibility and same-Y-parameter scaling follow, all inside one Try, so an exception silently
    ''' stops every later step.
    ''' </summary>
    Public Sub ApplyProperties(ByVal gr As Graph_UC, ByVal DoTitles As Boolean)
        ' Set whenever either junction-label block hides a label, so that
        ' AddAndResetJunctionLabels runs.
        Dim DidHide As Boolean = False
        Try
            'sub displays the format properties for this object on a particular graph
            If Saved = True Then
                If DoTitles = True Then

                    If gr.GraphHeader.Tag Is Nothing Then 'fudge fix for all Momentary data series in start/end text 
                        gr.GraphHeader.Tag = ""
                    End If
                    ' The first line of the Tag is replaced by TitleText and the rest kept; for
                    ' example TitleText "Flow" with a Tag of "X" & vbCrLf & "t = 3" gives "Flow" &
                    ' vbCrLf & "t = 3".
                    If gr.GraphHeader.Tag.ToString.Contains(vbCrLf) Then
                        gr.GraphHeader.Text = TitleText & gr.GraphHeader.Tag.ToString.Substring(gr.GraphHeader.Tag.ToString.IndexOf(vbCrLf))
                    Else
                        gr.GraphHeader.Text = TitleText
                    End If
                End If
                ' Each text area gets a new font built from this object's Font family and style
                ' with that area's own stored size.
                gr.GraphSetFonts(Graph_UC.GraphAreaEnum.Header,
                                 New System.Drawing.Font(Me.Font.FontFamily.Name, TitleFontSize, Me.Font.Style))
                gr.GraphHeader.Alignment = TitleAlign

                'set AxisX font
                If DoTitles = True Then
                    'set text and text color x axis--careful to preserve any neativity legenda and unit remarks
                    Dim NewText As String = AxisXTitleText.Replace(gr.GraphTitleGetUnits(AxisXTitleText), "").Trim
                    ' Whatever GraphTitleGetUnits returns for the saved title is removed and the
                    ' current axis Tag appended, so the stored wording is kept while the Tag text
                    ' comes from the chart being formatted; the X title gets this treatment even
                    ' when no units text is found.
                    NewText = NewText & " " & gr.GraphAxisX.Tag.ToString 'this tag is the legenda of negatives, if any are present
                    gr.GraphAxisX.Title.Text = NewText
                End If
                gr.GraphSetFonts(Graph_UC.GraphAreaEnum.XAxis, New System.Drawing.Font(Me.Font.FontFamily.Name, AxisXTitleFontSize, Me.Font.Style))
                gr.GraphAxisX.Title.Alignment = AxisXTitleAlign

                If DoTitles = True Then
                    'set Axis X autoscale
                    gr.AutoScaleX = AutoScaleX
                    ' With auto-scaling on, the chart keeps its own range; with it off, the stored
                    ' min, max and grid spacing replace it.
                    If AutoScaleX = True Then
                        'do nothing
                    Else
                        'set the Axis X min and max scale values
                        gr.GraphAxisX.WholeRange.MinValue = AxisXMin
                        gr.GraphAxisX.WholeRange.MaxValue = AxisXMax
                        'set the Axis X grid spacing
                        CType(gr.GraphAxisX.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = AxisXGridSpacing
                    End If
                End If

                'set Axis X minor ticks 
                gr.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.XAxis, AxisXMinorTicks)

                'set left y axis font
                If DoTitles = True Then
                    Dim NewText2 As String = gr.GraphTitleGetUnits(AxisYTitleText).Trim
                    ' When GraphTitleGetUnits finds nothing, the saved Y title is used as is and
                    ' the axis Tag is not appended; otherwise the units text is removed and the
                    ' Tag appended, as for X.
                    If NewText2 = "" Then
                        NewText2 = AxisYTitleText
                    Else
                        NewText2 = AxisYTitleText.Replace(gr.GraphTitleGetUnits(AxisYTitleText), "").Trim
                        NewText2 = NewText2 & " " & gr.GraphAxisY.Tag.ToString 'this tag is the legenda of negatives, if any are present

                    End If

                    gr.GraphAxisY.Title.Text = NewText2
                End If

                gr.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis, New System.Drawing.Font(Me.Font.FontFamily.Name, AxisYTitleFontSize, Me.Font.Style))
                gr.GraphAxisY.Title.Alignment = AxisyTitleAlign

                If DoTitles = True Then
                    'set Axis Y autoscale
                    gr.AutoScaleY = AutoScaleY
                    If AutoScaleY = True Then
                        'do nothing
                    Else
                        'set the Axis Y min and max scale values
                        gr.GraphAxisY.WholeRange.MinValue = AxisYMin
                        gr.GraphAxisY.WholeRange.MaxValue = AxisYMax
                        'set the Axis Y grid spacing
                        CType(gr.GraphAxisY.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = AxisYGridSpacing
                    End If
                End If
                'set Axis Y minor ticks 
                gr.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.YAxis, AxisYMinorTicks)

                If DoTitles = True Then
                    'set text and text color for Y2 axis
                    Dim NewText3 As String = gr.GraphTitleGetUnits(AxisY2TitleText)
                    ' Same rule as the left Y axis, here tested on the untrimmed units text.
                    If NewText3 = "" Then
                        NewText3 = AxisY2TitleText
                    Else
                        NewText3 = AxisY2TitleText.Replace(gr.GraphTitleGetUnits(AxisY2TitleText), "").Trim
                        NewText3 = NewText3 & " " & gr.GraphAxisY2.Tag.ToString 'this tag is the legenda of negatives, if any are present
                    End If

                    gr.GraphAxisY2.Title.Text = NewText3
                End If

                gr.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis2, New System.Drawing.Font(Me.Font.FontFamily.Name, AxisY2TitleFontSize, Me.Font.Style))
                gr.GraphAxisY2.Title.Alignment = Axisy2TitleAlign

                If DoTitles = True Then
                    'set Axis Y2 autoscale
                    gr.AutoScaleY2 = AutoScaleY2
                    If AutoScaleY2 = True Then
                        'do nothing
                    Else
                        'set the Axis Y min and max scale values
                        gr.GraphAxisY2.WholeRange.MinValue = AxisY2Min
                        gr.GraphAxisY2.WholeRange.MaxValue = AxisY2Max
                        'set the Axis Y2 grid spacing
                        CType(gr.GraphAxisY2.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = AxisY2GridSpacing
                    End If
                End If

                'set Axis Y2 minor ticks 
                gr.GraphAxisTickCountSet(Graph_UC.GraphAreaEnum.YAxis2, AxisY2MinorTicks)

                'set legend settings
                gr.GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal
                gr.GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical
                gr.GRA_Data.Legend.Visibility = LegendVisible
                gr.GraphSetFonts(Graph_UC.GraphAreaEnum.Legend, New System.Drawing.Font(Me.Font.FontFamily.Name, LegendFontSize, Me.Font.Style))
                gr.GRA_Data.Legend.UseCheckBoxes = LegendUseCheckBoxes

                ' Junction labels are shown only on profile graphs; any other graph type has the
                ' overlay toggle and labels turned off whatever ShowJunctionLabels holds.
                If gr.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphProfile Then
                    gr.tb_Gr_ShowJctOverlay.Checked = ShowJunctionLabels
                    gr.ShowJunctionLabels(ShowJunctionLabels)
                Else
                    gr.tb_Gr_ShowJctOverlay.Checked = False
                    gr.ShowJunctionLabels(False)
                End If
                '*******************time settings
                gr.TimeLabelDecimals = Me.TimeLabelDecimals
                ' The label font size is stored as Single but applied as Integer, so 12.6 becomes
                ' 13.
                gr.TimeLabelFontSize = CInt(Me.TimeLabelFontSize)
                gr.TimeLabelLocX = Me.TimeLabelLocX
                gr.TimeLabelLocY = Me.TimeLabelLocY
                gr.TimeLabelShow = Me.TimeLabelShow
                gr.TimeLabelUnits = TimeLabelUnits
                ' TimeSettingsApply is called only after all six time-label values are set, so it
                ' sees them together.
                gr.TimeSettingsApply()
                gr.chkLogarithmic.Checked = LogarithmicScale
                gr.GRA_Data.Legend.Direction = LegendDirection
                gr.GraphBackColor = BackColor

                'set hidden junction labels
                If gr.GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusageGraphProfile Then
                    ' On profile graphs every label is first made visible, then those whose index
                    ' comes from a stored number are hidden, so labels hidden earlier but no
                    ' longer listed reappear.
                    For Each jct In gr.JunctionLabels
                        jct.Visible = True
                    Next
                    For Each tjctNum As Integer In HiddenJunctionLabels
                        For Each jct In gr.JunctionLabels
                            ' Each stored number is converted with JctIndexFromTag and compared to
                            ' each label's JctIndex; the first match is hidden and the inner
                            ' search stops.
                            If jct.JctIndex = JctIndexFromTag(tjctNum) Then
                                jct.Visible = False
                                DidHide = True
                                Exit For
                            End If
                        Next
                    Next
                    If DidHide = True Then
                        gr.AddAndResetJunctionLabels()
                    End If
                End If

                'set legend items showing scenario path with +/- or checkboxes
                If DoTitles = True Then
                    gr.chkShowScenarioPath.Checked = LegendShowFullScenarioPath
                    gr.chkHiLiteScenarioPath.Checked = LegendHiLiteScenarioPath
                End If

                'first get default plot parameters 
                Dim DefaultPlots As List(Of Plot) = GetDefaultPlots()

                'apply plot properties
                Dim index As Integer = 0
                ' index counts every series in the chart, tagged or not, and is the position used
                ' to pick a default plot for an unmatched series.
                For Each sr As Series In gr.GRA_Data.Series
                    Dim IsPlotSet As Boolean = False
                    'plot parameters
                    If sr.Tag Is Nothing Then
                    Else
                        For Each Sp In Plots
                            ' A plot with an empty Tag never matches a series; such plots come
                            ' from empty segments or from strings written by
                            ' GetPropertiesWithoutTitles.
                            If Sp.Tag = "" Then
                                IsPlotSet = False
                                Continue For
                            End If
                            If sr.Tag.ToString = Sp.Tag Then

                                'match only the plot having the same scenario index, or any plot when there are no scenarios
                                If gr.GraphGraphset.Scenarios.Count = 0 OrElse (sr.ArgumentDataMember IsNot Nothing AndAlso sr.ArgumentDataMember.EndsWith(Sp.ScenarioIndex.ToString)) Then
                                    ' Example: with scenarios present, a plot with ScenarioIndex 2
                                    ' styles a series whose ArgumentDataMember is "Head (m)|2",
                                    ' because that text ends with "2". SwiftPlot views have no
                                    ' marker options, so only line colour, thickness and dash
                                    ' style are set on them.
                                    If TypeOf (sr.View) Is LineSeriesView Then
                                        Dim view As LineSeriesView = CType(sr.View, LineSeriesView)
                                        view.Color = Sp.LineColor
                                        view.LineMarkerOptions.Color = Sp.MarkerColor
                                        view.LineMarkerOptions.BorderColor = Sp.LineColor
                                        view.LineMarkerOptions.Kind = Sp.MarkerStyle
                                        view.MarkerVisibility = If(Sp.MarkerVisible, DefaultBoolean.True, DefaultBoolean.False)
                                        view.LineMarkerOptions.Size = Sp.MarkerSize
                                        view.LineStyle.Thickness = Sp.LineThickness
                                        view.LineStyle.DashStyle = Sp.LineStyle
                                        sr.LegendText = Sp.Text
                                        sr.CheckedInLegend = Sp.CheckedInLegend
                                    ElseIf TypeOf sr.View Is SwiftPlotSeriesView Then
                                        Dim view As SwiftPlotSeriesView = CType(sr.View, SwiftPlotSeriesView)
                                        view.Color = Sp.LineColor
                                        view.LineStyle.Thickness = Sp.LineThickness
                                        view.LineStyle.DashStyle = Sp.LineStyle
                                        If DoTitles = True Then
                                            sr.LegendText = Sp.Text
                                        End If
                                        sr.CheckedInLegend = Sp.CheckedInLegend
                                    End If
                                    ' The first matching plot wins; later plots with the same Tag
                                    ' and scenario are not looked at.
                                    IsPlotSet = True
                                    Exit For
                                End If
                            End If
                        Next

                        If IsPlotSet = True Then 'continue to the next series
                        Else
                            'this code is needed because this apply property sub is used over and over agan and may have a different
                            'number of series. So can't be sure that there are enough plot formats to use here
                            If DefaultPlots.Count > 0 Then 'user has specifed at least some plots not including any time series
                                ' Worked example: with three default plots, series 0 and 1 can
                                ' take defaults, but series 2 cannot because the test needs 3 > 3;
                                ' unmatched series beyond that keep their current style.
                                If DefaultPlots.Count > index + 1 Then 'there are sufficient plot properties here
                                    If TypeOf sr.View Is LineSeriesView Then
                                        Dim view As LineSeriesView = CType(sr.View, LineSeriesView)
                                        ' Series whose Tag contains MAX or MIN, in any letter
                                        ' case, keep their current line colour (and, for line
                                        ' views, marker colour) while taking the other default
                                        ' styles.
                                        If sr.Tag.ToString.ToUpper.Contains("MAX") Or sr.Tag.ToString.ToUpper.Contains("MIN") Then
                                        Else
                                            view.Color = DefaultPlots(index).LineColor
                                            view.LineMarkerOptions.Color = DefaultPlots(index).MarkerColor
                                        End If
                                        view.LineMarkerOptions.BorderColor = DefaultPlots(index).LineColor
                                        view.LineMarkerOptions.Kind = DefaultPlots(index).MarkerStyle
                                        view.MarkerVisibility = If(DefaultPlots(index).MarkerVisible, DefaultBoolean.True, DefaultBoolean.False)
                                        view.LineMarkerOptions.Size = DefaultPlots(index).MarkerSize
                                        view.LineStyle.Thickness = DefaultPlots(index).LineThickness
                                        view.LineStyle.DashStyle = DefaultPlots(index).LineStyle
                                        ' Line series styled from defaults are always checked in
                                        ' the legend; SwiftPlot series are checked only when
                                        ' DoTitles is True, and take the default legend text only
                                        ' when it is not blank.
                                        sr.CheckedInLegend = True
                                    ElseIf TypeOf sr.View Is SwiftPlotSeriesView Then
                                        Dim view As SwiftPlotSeriesView = CType(sr.View, SwiftPlotSeriesView)
                                        If sr.Tag.ToString.ToUpper.Contains("MAX") Or sr.Tag.ToString.ToUpper.Contains("MIN") Then
                                        Else
                                            view.Color = DefaultPlots(index).LineColor
                                        End If

                                        view.LineStyle.Thickness = DefaultPlots(index).LineThickness

                                        If DoTitles = True Then
                                            If DefaultPlots(index).Text.Trim = "" Then
                                            Else
                                                sr.LegendText = DefaultPlots(index).Text
                                            End If
                                            sr.CheckedInLegend = True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    index += 1
                Next

                '*************annotations
                gr.GRA_Data.AnnotationRepository.Clear()
                ' The repository is emptied first so repeated calls on the same chart do not stack
                ' copies, and AnnotationsAdd then rebuilds the set from Annotations.
                AnnotationsAdd(gr)

                'set visible axis equal to whole axis
                'fixes the problem (not hugely serious) of bargraphs showing additional gridlines if the last junction
                'index in the 1D array of junctions is bypassed.
                If gr.GraphAxisX.WholeRange.MaxValue IsNot Nothing Then
                    ' Only the X and left Y axes have their visual range set to the whole range,
                    ' each bound only when it is not Nothing.
                    gr.GraphAxisX.VisualRange.MaxValue = gr.GraphAxisX.WholeRange.MaxValue
                End If
                If gr.GraphAxisX.WholeRange.MinValue IsNot Nothing Then
                    gr.GraphAxisX.VisualRange.MinValue = gr.GraphAxisX.WholeRange.MinValue
                End If

                If gr.GraphAxisY.WholeRange.MaxValue IsNot Nothing Then
                    gr.GraphAxisY.VisualRange.MaxValue = gr.GraphAxisY.WholeRange.MaxValue
                End If
                If gr.GraphAxisY.WholeRange.MinValue IsNot Nothing Then
                    gr.GraphAxisY.VisualRange.MinValue = gr.GraphAxisY.WholeRange.MinValue
                End If


            Else 'the properties have not been set, use default values
                ' An unsaved format ignores the stored title, axis and legend values and applies
                ' fixed Tahoma fonts: 20 for the header, 16 for axis titles and 14 for the legend,
                ' with centred titles and the legend at bottom right.
                Dim ft As System.Drawing.Font = New System.Drawing.Font("Tahoma", 16)
                gr.GraphHeader.Font = New System.Drawing.Font(ft.FontFamily.Name, 20)
                gr.GraphHeader.Alignment = StringAlignment.Center
                gr.GraphAxisX.Title.Font = ft
                gr.GraphAxisX.Title.Alignment = StringAlignment.Center
                gr.GraphAxisY.Title.Font = ft
                gr.GraphAxisY.Title.Alignment = StringAlignment.Center
                gr.GraphAxisY2.Title.Font = ft
                gr.GraphAxisY2.Title.Alignment = StringAlignment.Center
                gr.GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                gr.GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
                gr.GRA_Data.Legend.Visibility = DefaultBoolean.True
                gr.GRA_Data.Legend.Font = New System.Drawing.Font(ft.FontFamily.Name, 14)
            End If

            ' Runs for saved and unsaved formats alike, syncing the toolbar buttons with the
            ' stored legend flags; any LegendVisible other than False checks the legend button.
            If LegendVisible = DefaultBoolean.False Then
                gr.tb_GR_Legend.Checked = False
            Else
                gr.tb_GR_Legend.Checked = True
            End If
            If LegendUseCheckBoxes = True Then
                gr.tb_gr_LegendShowCheckMarks.Checked = True
            Else
                gr.tb_gr_LegendShowCheckMarks.Checked = False
            End If
            gr.GRA_Data.Legend.Direction = LegendDirection
            gr.GraphBackColor = BackColor

            'set hidden junction labels
            'this code executes for profile, frequency and xy graphs
            For Each jct In gr.JunctionLabels
                jct.Visible = True
            Next
            ' Runs for every graph type, so even an unsaved format makes all labels visible again
            ' and re-hides those listed in HiddenJunctionLabels.
            For Each tjctNum As Integer In HiddenJunctionLabels
                For Each jct In gr.JunctionLabels
                    If jct.JctIndex = JctIndexFromTag(tjctNum) Then
                        jct.Visible = False
                        DidHide = True
                        Exit For
                    End If
                Next
            Next
            If DidHide = True Then
                gr.AddAndResetJunctionLabels()
            End If

            'set legend items showing scenario path with +/- or checkboxes
            If DoTitles = True Then
                gr.chkShowScenarioPath.Checked = LegendShowFullScenarioPath
                gr.chkHiLiteScenarioPath.Checked = LegendHiLiteScenarioPath
            End If

            'cope with the case where axis parameters have been set only for one axis but not both axis
            If gr.SameYParameterCheck = True Then
                ' Placed last so SameYParameterSetScale works on the ranges and auto-scale flags
                ' already set above.
                gr.SameYParameterSetScale()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds one chart text annotation to gr for each stored Annotation without clearing existing
    ''' ones; ApplyProperties clears the repository before calling it. Names are "A" plus the
    ''' current annotation count, so an empty chart gets A0, A1 and so on.
    ''' </summary>
    Friend Sub AnnotationsAdd(ByVal gr As Graph_UC)
        'create annotations
        For Each ann As Annotation In Annotations
            ' The Text held by an Annotation is escaped (';' as character 21, ':' as character 23)
            ' when captured from a chart and plain when parsed from a string; these replacements
            ' give plain text in both cases.
            Dim newAnnot As TextAnnotation = gr.GRA_Data.Annotations.AddTextAnnotation("A" & gr.GRA_Data.Annotations.Count, ann.Text.Replace(Convert.ToChar(21), ";").Replace(Convert.ToChar(23), ":"))
            'Note: the above 2 replacements when converting a serialized annotation to a line of text. A semicolon is replaced by character 21 (ship from space invaders), and a colon replaced by character 23, the rail from space invaders 
            newAnnot.RuntimeAnchoring = True
            ' Lets the annotation be moved, resized, rotated and re-anchored at run time.
            newAnnot.RuntimeMoving = True
            newAnnot.RuntimeResizing = True
            newAnnot.RuntimeRotation = True
            newAnnot.RuntimeAnchoring = True
            newAnnot.ShapeKind = ann.ShapeKind
            newAnnot.ConnectorStyle = ann.ConnectorStyle
            newAnnot.BackColor = ann.BackColor
            newAnnot.TextColor = ann.TextColor
            newAnnot.Border.Color = ann.BorderColor

            ' StringAlignment has the values 0 to 2 (Near, Center, Far); any other stored value
            ' falls back to Near.
            If ann.TextAlignment >= 0 AndAlso ann.TextAlignment <= 2 Then
                newAnnot.TextAlignment = ann.TextAlignment
            Else
                newAnnot.TextAlignment = StringAlignment.Near
            End If
            newAnnot.AutoSize = ann.AutoSize
            Try
                ' The font is rebuilt from the stored family, point size and style; if the stored
                ' Font cannot be used, the main form's font is taken instead.
                newAnnot.Font = New System.Drawing.Font(ann.Font.FontFamily, ann.Font.SizeInPoints, ann.Font.Style)
            Catch ex As Exception
                newAnnot.Font = FORMMDI.Font
            End Try

            ' The anchor is a pane anchor given in axis values: Left becomes the X axis value and
            ' Top the Y axis value, the same pair the TextAnnotation constructor reads back.
            newAnnot.AnchorPoint = New PaneAnchorPoint

            CType(newAnnot.AnchorPoint, PaneAnchorPoint).AxisXCoordinate.AxisValue = ann.Left
            CType(newAnnot.AnchorPoint, PaneAnchorPoint).AxisYCoordinate.AxisValue = ann.Top

            ' The shape is placed relative to the anchor by connector length and angle.
            newAnnot.ShapePosition = New RelativePosition
            Dim relpos As RelativePosition = TryCast(newAnnot.ShapePosition, RelativePosition)
            relpos.ConnectorLength = ann.ConnectorLength
            relpos.Angle = ann.Angle

            ' Width and Height are Single in Annotation and rounded by CInt, which rounds halves
            ' to even, so 80.5 becomes 80.
            newAnnot.Width = CInt(ann.Width)
            newAnnot.Height = CInt(ann.Height)
        Next
    End Sub

    ''' <summary>
    ''' Parses the CurrentGraphFormat string and returns its plots, which ApplyProperties uses by
    ''' position for series no stored plot matches. An empty CurrentGraphFormat gives an empty list,
    ''' which turns that fallback off.
    ''' </summary>
    Public Function GetDefaultPlots() As List(Of Plot)
        Dim pl As New List(Of Plot)
        If CurrentGraphFormat = "" Then
            Return New List(Of Plot)
        End If
        ' A separate format object is parsed so this object's own Plots and other properties are
        ' left as they are.
        Dim GFmt As New CGraphSetFormat
        GFmt.SetProperties(CurrentGraphFormat)
        Return GFmt.Plots
    End Function

    ''' <summary>
    ''' Serializes the format into the string SetProperties(String) reads: 47 ';'-terminated
    ''' settings fields, character 20, the plot records, character 20, then the annotation records.
    ''' An unsaved format gives an empty string, which SetProperties(String) turns back into
    ''' defaults.
    ''' </summary>
    Public Function GetProperties() As String 'this function returns a string of all properties      

        If Saved = False Then
            Return ""
        End If

        '*****************get graph settings
        Dim st As New System.Text.StringBuilder
        ' Saved is always "True" here, since unsaved formats returned above; CBool reads it back.
        st.Append(Saved & ";")
        ' ';' inside free text is written as character 21 so it cannot split the settings section.
        st.Append(TitleText.Replace(";", Convert.ToChar(21)) & ";")
        ' Numbers use the default string conversion, which follows the current culture like the
        ' CSng and CDbl reads in SetProperties(String).
        st.Append(TitleFontSize & ";")
        ' Enum values concatenate as their integer values, for example StringAlignment.Center
        ' becomes "1".
        st.Append(TitleAlign & ";")
        st.Append(AxisXTitleText.Replace(";", Convert.ToChar(21)) & ";")
        st.Append(AxisXTitleFontSize & ";")
        st.Append(AxisXTitleAlign & ";")
        st.Append(AxisXMin & ";")
        st.Append(AxisXMax & ";")
        st.Append(AxisXGridSpacing & ";")
        st.Append(AxisXMinorTicks & ";")
        st.Append(AxisYTitleText.Replace(";", Convert.ToChar(21)) & ";")
        st.Append(AxisYTitleFontSize & ";")
        st.Append(AxisyTitleAlign & ";")
        st.Append(AxisYMin & ";")
        st.Append(AxisYMax & ";")
        st.Append(AxisYGridSpacing & ";")
        st.Append(AxisYMinorTicks & ";")

        st.Append(AxisY2TitleText.Replace(";", Convert.ToChar(21)) & ";")
        st.Append(AxisY2TitleFontSize & ";")
        st.Append(Axisy2TitleAlign & ";")
        st.Append(AxisY2Min & ";")
        st.Append(AxisY2Max & ";")
        st.Append(AxisY2GridSpacing & ";")
        st.Append(AxisY2MinorTicks & ";")

        st.Append(LegendAlignmentHorizontal & ";")
        st.Append(LegendAlignmentVertical & ";")
        st.Append(LegendVisible & ";")
        st.Append(LegendFontSize & ";")
        st.Append(LegendUseCheckBoxes & ";")
        st.Append(ShowJunctionLabels & ";")
        st.Append(FontToString(Font) & ";")
        st.Append(AutoScaleX & ";")
        st.Append(AutoScaleY & ";")
        st.Append(AutoScaleY2 & ";")
        st.Append(TimeLabelDecimals & ";")
        st.Append(TimeLabelFontSize & ";")
        st.Append(TimeLabelLocX & ";")
        st.Append(TimeLabelLocY & ";")
        st.Append(TimeLabelShow & ";")
        st.Append(TimeLabelUnits & ";")
        st.Append(LogarithmicScale.ToString & ";")
        st.Append(LegendDirection & ";")
        ' ColorTranslator.ToOle gives an integer colour that SetProperties(String) converts back
        ' with FromOle.
        st.Append(ColorTranslator.ToOle(BackColor) & ";")
        Dim jctLabels As New System.Text.StringBuilder
        For Each tjctNum As Integer In HiddenJunctionLabels
            jctLabels.Append(tjctNum & "~")
        Next
        ' The trailing '~' is trimmed, so labels 3 and 7 give "3~7;", while no hidden labels give
        ' just ";", keeping the later fields at their fixed positions.
        If jctLabels.Length = 0 Then
            st.Append(";")
        Else
            jctLabels.Length -= 1
            st.Append(jctLabels.ToString & ";")
        End If

        st.Append(LegendShowFullScenarioPath.ToString & ";")
        st.Append(LegendHiLiteScenarioPath.ToString & ";")

        '************************************get plots
        st.Append(Convert.ToChar(20)) 'separator to plots
        ' Each plot record is 11 ':'-separated fields ending in ';', in the order the Plot string
        ' constructor reads them.
        For Each pl As Plot In Plots
            Try
                ' Tag and Text escape both ';' and ':' because each separates parts of the plot
                ' section.
                st.Append(pl.Tag.Replace(";", Convert.ToChar(21)).Replace(":", Convert.ToChar(23)) & ":")
                st.Append(pl.Text.ToString.Replace(";", Convert.ToChar(21)).Replace(":", Convert.ToChar(23)) & ":")
                st.Append(ColorTranslator.ToOle(pl.LineColor) & ":")
                st.Append(ColorTranslator.ToOle(pl.MarkerColor) & ":")
                st.Append(pl.MarkerStyle & ":")
                st.Append(pl.MarkerVisible & ":")
                st.Append(pl.MarkerSize & ":")
                st.Append(pl.LineThickness & ":")
                st.Append(pl.LineStyle & ":")
                st.Append(pl.CheckedInLegend & ":")
                st.Append(pl.ScenarioIndex & ";")
            Catch ex As Exception
            End Try
        Next

        '********************get annotations
        st.Append(Convert.ToChar(20)) 'separator to annotations
        ' Each annotation record is 16 ':'-separated fields ending in ';', in the order the
        ' Annotation string constructor reads them, with Top written before Left.
        For Each ann As Annotation In Annotations
            Try
                st.Append(ann.Text.Replace(";", Convert.ToChar(21)).Replace(":", Convert.ToChar(23)) & ":") 'see note about space invaders in AnnotationsAdd sub
                st.Append(ann.ShapeKind & ":")
                st.Append(ann.ConnectorStyle & ":")
                st.Append(ColorTranslator.ToOle(ann.BackColor) & ":")
                st.Append(ColorTranslator.ToOle(ann.TextColor) & ":")
                st.Append(ColorTranslator.ToOle(ann.BorderColor) & ":")
                st.Append(ann.TextAlignment & ":")
                st.Append(ann.AutoSize & ":")
                st.Append(FontToString(ann.Font) & ":")
                st.Append(ann.Top & ":")
                st.Append(ann.Left & ":")
                st.Append(ann.ConnectorLength & ":")
                st.Append(ann.Angle & ":")
                st.Append(ann.Width & ":")
                st.Append(ann.Height & ":")
                st.Append(ann.BorderThickness & ";")
            Catch ex As Exception
            End Try
        Next

        Return st.ToString
    End Function

    ''' <summary>
    ''' Builds the same layout as GetProperties but with empty title texts, plot records without Tag
    ''' or Text, and an empty annotation section after the second character 20. Parsed back, its
    ''' plots carry empty tags that ApplyProperties never matches by tag, so they can only act by
    ''' position, as default plots read through GetDefaultPlots do.
    ''' </summary>
    Public Function GetPropertiesWithoutTitles() As String 'this function returns a string of all properties, but without any titles
        If Saved = False Then
            Return ""
        End If
        Dim ret As String = ""
        Dim temp As String = ""

        '*****************get graph settings
        ret = ret & Saved & ";"
        ' An empty field keeps the field positions of GetProperties, so SetProperties(String)
        ' reads every later value from the same index.
        ret = ret & ";"
        ret = ret & TitleFontSize & ";"
        ret = ret & TitleAlign & ";"
        ret = ret & ";"
        ret = ret & AxisXTitleFontSize & ";"
        ret = ret & AxisXTitleAlign & ";"
        ret = ret & AxisXMin & ";"
        ret = ret & AxisXMax & ";"
        ret = ret & AxisXGridSpacing & ";"
        ret = ret & AxisXMinorTicks & ";"
        ret = ret & ";"
        ret = ret & AxisYTitleFontSize & ";"
        ret = ret & AxisyTitleAlign & ";"
        ret = ret & AxisYMin & ";"
        ret = ret & AxisYMax & ";"
        ret = ret & AxisYGridSpacing & ";"
        ret = ret & AxisYMinorTicks & ";"

        ret = ret & ";"
        ret = ret & AxisY2TitleFontSize & ";"
        ret = ret & Axisy2TitleAlign & ";"
        ret = ret & AxisY2Min & ";"
        ret = ret & AxisY2Max & ";"
        ret = ret & AxisY2GridSpacing & ";"
        ret = ret & AxisY2MinorTicks & ";"

        ret = ret & LegendAlignmentHorizontal & ";"
        ret = ret & LegendAlignmentVertical & ";"
        ret = ret & LegendVisible & ";"
        ret = ret & LegendFontSize & ";"
        ret = ret & LegendUseCheckBoxes & ";"
        ret = ret & ShowJunctionLabels & ";"
        ret = ret & FontToString(Font) & ";"
        ret = ret & AutoScaleX & ";"
        ret = ret & AutoScaleY & ";"
        ret = ret & AutoScaleY2 & ";"
        ret = ret & TimeLabelDecimals & ";"
        ret = ret & TimeLabelFontSize & ";"
        ret = ret & TimeLabelLocX & ";"
        ret = ret & TimeLabelLocY & ";"
        ret = ret & TimeLabelShow & ";"
        ret = ret & TimeLabelUnits & ";"
        ret = ret & LogarithmicScale.ToString & ";"
        ret = ret & LegendDirection & ";"
        ret = ret & ColorTranslator.ToOle(BackColor) & ";"

        temp = ""
        For Each tjctNum As Integer In HiddenJunctionLabels
            temp = temp & tjctNum & "~"
        Next
        ' Same '~' join as in GetProperties; an empty list still writes one empty field.
        If temp = "" Then
            ret = ret & ";"
        Else
            ret = ret & temp.Substring(0, temp.Length - 1) & ";"
        End If

        ' This character 20 opens the plot section.
        ret = ret & Convert.ToChar(20)
        '************************************get plots

        For Each pl As Plot In Plots
            Try
                ret = ret & ":" 'do not include the tag here as it should be unique and should not be used for all plots
                ret = ret & ":" 'do not include the text here as the load profile plot df does not use any user specified text
                ret = ret & ColorTranslator.ToOle(pl.LineColor) & ":"
                ret = ret & ColorTranslator.ToOle(pl.MarkerColor) & ":"
                ret = ret & pl.MarkerStyle & ":"
                ret = ret & pl.MarkerVisible & ":"
                ret = ret & pl.MarkerSize & ":"
                ret = ret & pl.LineThickness & ":"
                ret = ret & pl.LineStyle & ":"
                ret = ret & pl.CheckedInLegend & ":"
                ret = ret & pl.ScenarioIndex & ";"
            Catch ex As Exception
            End Try
        Next

        ' This character 20 opens an annotation section that stays empty, so no annotations are
        ' read back from this string.
        ret = ret & Convert.ToChar(20)
        Return ret
    End Function

#End Region

#Region "Internal Classes"
    '****************************************INTERNAL CLASS DEFINITIONS***************************************

    Friend Class Plot
        ''' <summary>
        ''' Holds the style of one chart series; defaults are a black solid line and black circle
        ''' markers, hidden markers, checked in the legend, scenario 0, with LineThickness and
        ''' MarkerSize at 0.
        ''' </summary>
        Friend Property LineColor As Color = Color.Black
        Friend Property LineThickness As Integer
        Friend Property LineStyle As DashStyle = DashStyle.Solid
        Friend Property MarkerColor As Color = Color.Black
        Friend Property MarkerStyle As MarkerKind = MarkerKind.Circle
        Friend Property MarkerSize As Integer
        Friend Property MarkerVisible As Boolean
        Friend Property Text As String = "" 'title for legend
        Friend Property Tag As String = "" 'used to find the correct data in the datatable
        Friend Property CheckedInLegend As Boolean = True
        ''' <summary>
        ''' Taken from the last '|'-separated part of the series ArgumentDataMember when numeric,
        ''' else 0; ApplyProperties compares it with the end of that member.
        ''' </summary>
        Friend Property ScenarioIndex As Integer = 0
        ''' <summary>
        ''' Copies the style of a live series. LColor, the palette colour for the series position,
        ''' replaces a line or marker colour the view leaves empty. Views other than LineSeriesView
        ''' and SwiftPlotSeriesView copy nothing and keep every default; SwiftPlot views have no
        ''' markers, so the marker fields keep their defaults.
        ''' </summary>
        Public Sub New(ByVal sr As Series, ByVal LColor As Color)
            If TypeOf (sr.View) Is LineSeriesView Then
                Dim view As LineSeriesView = CType(sr.View, LineSeriesView)
                If view.Color.IsEmpty = True Then
                    LineColor = LColor
                Else
                    LineColor = view.Color
                End If
                If view.LineMarkerOptions.Color.IsEmpty = True Then
                    MarkerColor = LColor
                Else
                    MarkerColor = view.LineMarkerOptions.Color
                End If
                MarkerStyle = view.LineMarkerOptions.Kind
                LineThickness = view.LineStyle.Thickness
                LineStyle = view.LineStyle.DashStyle
                ' DefaultBoolean.True becomes 1 and then True; Default and False both give False.
                MarkerVisible = If(view.MarkerVisibility = DefaultBoolean.True, 1, 0)
                MarkerSize = view.LineMarkerOptions.Size
                Text = sr.LegendText
                Tag = sr.Tag
                CheckedInLegend = sr.CheckedInLegend
                ' A series with no Name, or a blank one, is treated as scenario 0 whatever its
                ' data member holds.
                If sr.Name Is Nothing Then
                    ScenarioIndex = 0
                ElseIf sr.Name.Trim = "" Then
                    ScenarioIndex = 0
                ElseIf sr.ArgumentDataMember IsNot Nothing Then
                    'assume with Data Source is a string formatted like this: "Velocity (m/s)|6" the number is the scenario index
                    Try
                        ' Example: "Flow|2|11" splits into three parts and the last, "11", is
                        ' numeric, giving 11; "Flow" has one non-numeric part and gives 0.
                        If IsNumeric(sr.ArgumentDataMember.Split("|"c)(sr.ArgumentDataMember.Split("|"c).Length - 1)) Then
                            ScenarioIndex = sr.ArgumentDataMember.Split("|"c)(sr.ArgumentDataMember.Split("|"c).Length - 1)
                        Else
                            ScenarioIndex = 0
                        End If
                    Catch ex As Exception
                        ScenarioIndex = 0
                    End Try
                Else
                    ScenarioIndex = 0
                End If
            ElseIf TypeOf sr.View Is SwiftPlotSeriesView Then
                Dim view As SwiftPlotSeriesView = CType(sr.View, SwiftPlotSeriesView)
                If view.Color.IsEmpty = True Then
                    LineColor = LColor
                Else
                    LineColor = view.Color
                End If
                LineThickness = view.LineStyle.Thickness
                LineStyle = view.LineStyle.DashStyle
                Text = sr.LegendText
                Tag = sr.Tag
                CheckedInLegend = sr.CheckedInLegend
                ' Same scenario rule as for line views.
                If sr.Name Is Nothing Then
                    ScenarioIndex = 0
                ElseIf sr.Name.Trim = "" Then
                    ScenarioIndex = 0
                ElseIf sr.ArgumentDataMember IsNot Nothing Then
                    'assume with Data Source is a string formatted like this: "Velocity (m/s)|6" the number is the scenario index
                    Try
                        If IsNumeric(sr.ArgumentDataMember.Split("|"c)(sr.ArgumentDataMember.Split("|"c).Length - 1)) Then
                            ScenarioIndex = sr.ArgumentDataMember.Split("|"c)(sr.ArgumentDataMember.Split("|"c).Length - 1)
                        Else
                            ScenarioIndex = 0
                        End If
                    Catch ex As Exception
                        ScenarioIndex = 0
                    End Try
                Else
                    ScenarioIndex = 0
                End If

            End If
        End Sub

        ''' <summary>
        ''' Parses one plot record written by either serializer. Fields are positional, each in its
        ''' own Try, so a missing or bad field leaves that property at its default; an empty string
        ''' gives a plot with an empty Tag and otherwise default values.
        ''' </summary>
        Public Sub New(ByVal st As String)
            'form a plot property object from a colon delimited string
            Dim s0() As String = st.Split(":"c)
            Try
                ' Characters 21 and 23 are turned back into ';' and ':' in Tag and Text.
                If s0.Length >= 1 Then Tag = s0(0).Replace(Convert.ToChar(21), ";").Replace(Convert.ToChar(23), ":")
            Catch
            End Try
            Try
                If s0.Length >= 2 Then Text = s0(1).Replace(Convert.ToChar(21), ";").Replace(Convert.ToChar(23), ":")
            Catch
            End Try
            Try
                If s0.Length >= 3 Then LineColor = ColorTranslator.FromOle(CInt(s0(2)))
            Catch
            End Try
            Try
                If s0.Length >= 4 Then MarkerColor = ColorTranslator.FromOle(CInt(s0(3)))
            Catch
            End Try
            Try
                If s0.Length >= 5 Then MarkerStyle = CInt(s0(4))
            Catch
            End Try
            Try
                ' MarkerVisible and CheckedInLegend are stored as "True" or "False" and read with
                ' CBool.
                If s0.Length >= 6 Then MarkerVisible = CBool(s0(5))
            Catch
            End Try
            Try
                If s0.Length >= 7 Then MarkerSize = CInt(s0(6))
            Catch
            End Try
            Try
                If s0.Length >= 8 Then LineThickness = CInt(s0(7))
            Catch
            End Try
            Try
                If s0.Length >= 9 Then LineStyle = CInt(s0(8))
            Catch
            End Try
            Try
                If s0.Length >= 10 Then CheckedInLegend = CBool(s0(9))
            Catch
            End Try
            Try
                If s0.Length >= 11 Then ScenarioIndex = CInt(s0(10))
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Holds one text annotation's content, look and placement in a form that survives the string
    ''' round trip; Text stays escaped when captured from a chart and plain when parsed, and
    ''' AnnotationsAdd handles both.
    ''' </summary>
    Friend Class Annotation
        Friend Property Text As String = ""
        Friend Property ShapeKind As ShapeKind = ShapeKind.Rectangle
        Friend Property ConnectorStyle As AnnotationConnectorStyle = AnnotationConnectorStyle.Tail
        Friend Property BackColor As Color = Color.White
        Friend Property TextColor As Color = Color.Black
        Friend Property BorderColor As Color = Color.Black
        Friend Property BorderThickness As Integer = 1
        Friend Property TextAlignment As StringAlignment = StringAlignment.Center
        Friend Property AutoSize As Boolean = True
        ''' <summary>
        ''' The main form's font is the fallback when no font field is read.
        ''' </summary>
        Friend Property Font As System.Drawing.Font = FORMMDI.Font
        Friend Property Top As Double
        Friend Property Left As Double
        Friend Property Width As Single
        Friend Property Height As Single
        ''' <summary>
        ''' Set only when captured from a live annotation; the string form and AnnotationsAdd use
        ''' ConnectorLength and Angle instead.
        ''' </summary>
        Friend Property ShapePosition As Object = New RelativePosition
        Friend Property ConnectorLength As Integer
        Friend Property Angle As Integer
        ''' <summary>
        ''' Captures a live text annotation. Its anchor point must be a PaneAnchorPoint and its
        ''' shape position a RelativePosition, because both are read through TryCast with no Nothing
        ''' check; connector length and angle are rounded to whole numbers by CInt.
        ''' </summary>
        Public Sub New(ByVal annot As TextAnnotation)
            Text = annot.Text.Replace(";", Convert.ToChar(21)).Replace(":", Convert.ToChar(23)) 'note: semicolon replaced by space invaders ship; colon replaced by space invaders "wall"
            ShapeKind = annot.ShapeKind
            ConnectorStyle = annot.ConnectorStyle
            BackColor = annot.BackColor
            TextColor = annot.TextColor
            BorderColor = annot.Border.Color
            BorderThickness = annot.Border.Thickness
            TextAlignment = annot.TextAlignment
            AutoSize = annot.AutoSize
            Font = annot.Font

            Dim anchorpoint As PaneAnchorPoint = TryCast(annot.AnchorPoint, PaneAnchorPoint)
            ' Top and Left are the Y and X axis values of the anchor, which AnnotationsAdd writes
            ' back to the same axes.
            Top = CDbl(anchorpoint.AxisYCoordinate.AxisValue)
            Left = CDbl(anchorpoint.AxisXCoordinate.AxisValue)

            Dim relpos As RelativePosition = TryCast(annot.ShapePosition, RelativePosition)
            ShapePosition = annot.ShapePosition
            ConnectorLength = CInt(relpos.ConnectorLength)
            Angle = CInt(relpos.Angle)

            Width = annot.Width
            Height = annot.Height
        End Sub

        ''' <summary>
        ''' Parses one annotation record of 16 ':'-separated fields; an empty string returns at once
        ''' with all defaults. Each field is positional and guarded by its own Try, so a bad value
        ''' keeps that field's default.
        ''' </summary>
        Public Sub New(ByVal st As String)
            If st = "" Then
                Exit Sub
            End If
            Dim s0() As String = st.Split(":"c)
            Try
                If s0.Length >= 1 Then Text = s0(0).Replace(Convert.ToChar(21), ";").Replace(Convert.ToChar(23), ":") 'see note about space invaders code in sub AnnotationsAdd
            Catch
            End Try
            Try
                If s0.Length >= 2 Then ShapeKind = CInt(s0(1))
            Catch
            End Try
            Try
                If s0.Length >= 3 Then ConnectorStyle = CInt(s0(2))
            Catch
            End Try
            Try
                If s0.Length >= 4 Then BackColor = ColorTranslator.FromOle(CInt(s0(3)))
            Catch
            End Try
            Try
                If s0.Length >= 5 Then TextColor = ColorTranslator.FromOle(CInt(s0(4)))
            Catch
            End Try
            Try
                If s0.Length >= 6 Then BorderColor = ColorTranslator.FromOle(CInt(s0(5)))
            Catch
            End Try
            Try
                If s0.Length >= 7 Then TextAlignment = CInt(s0(6))
            Catch
            End Try
            Try
                If s0.Length >= 8 Then AutoSize = CBool(s0(7))
            Catch
            End Try
            Try
                ' FontFromString reads the text FontToString wrote in GetProperties; on failure
                ' the main form's font stays.
                If s0.Length >= 9 Then Font = FontFromString(s0(8))
            Catch
            End Try
            Try
                ' The tenth field is Top and the eleventh Left, the order GetProperties writes
                ' them in.
                If s0.Length >= 10 Then Top = CDbl(s0(9))
            Catch
            End Try
            Try
                If s0.Length >= 11 Then Left = CDbl(s0(10))
            Catch
            End Try
            Try
                If s0.Length >= 12 Then ConnectorLength = CInt(s0(11))
            Catch
            End Try
            Try
                If s0.Length >= 13 Then Angle = CInt(s0(12))
            Catch
            End Try
            Try
                If s0.Length >= 14 Then Width = CSng(s0(13))
            Catch
            End Try
            Try
                If s0.Length >= 15 Then Height = CSng(s0(14))
            Catch
            End Try
            Try
                If s0.Length >= 16 Then BorderThickness = CInt(s0(15))
            Catch
            End Try
        End Sub
    End Class

#End Region

End Class
