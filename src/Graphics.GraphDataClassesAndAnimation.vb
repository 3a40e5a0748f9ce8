' Holds the visual-report and graph data helpers, the color-map animation settings, and two
' diagram nodes that paint a color-scale legend and a timestep label.
' GetVRDesignRequirementStringForFileWrite turns the per-mode design requirement tables into one
' keyword line, and the three GetVR…GroupArray functions map an output group to its count, ID and
' units tables. For export, traces are loaded into GraphData_AllData, CollectUniqueX merges traces
' that share identical X data through GraphData_X_Comparer, and UniqueSetToText lays the merged
' sets out as delimited rows. Both annotation nodes resize themselves inside Paint. Option Compare
' Text makes = and <> string tests here case-insensitive.
Option Compare Text

Imports CodeBase.ComponentData
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Text
Imports Northwoods.Go
Imports System.ComponentModel

Partial Module Graphics

    Partial Public Structure VisualPrefInfo

        ''' <summary>VRParamFilter values, as VisualReportControl_Form stores them: 0 Output Control parameters, 1 all available.</summary>
        Public Enum VRFilter
            OutputControlParameters = 0
            AllAvailableParams = 1
        End Enum

        ''' <summary>
        ''' Builds "VR" + optional "Transient" + type keyword + "Input"/"Output" + "= " + count,
        ''' then each requirement ID after a comma, with a trailing space. For example, pipes in
        ''' transient output mode with two requirements 4 and 7 give "VRTransientPipeDROutput= 2,4,7
        ''' " (numbers as ToSTR renders them). DRType and VRMode must be one of the listed cases, or
        ''' the lookups below have no array to read.
        ''' </summary>
        Friend Function GetVRDesignRequirementStringForFileWrite(ByVal DRType As DesignRequirementTypeEnum, ByVal VRMode As VRModeEnum) As String
            Dim sb As New System.Text.StringBuilder
            Dim VRModeString As String
            Dim DRTypeKeyword As String

            Dim TransString As String = ""
            ' Row selector into the per-mode tables: 0 input, 1 steady output, 2 transient output.
            ' Steady and transient output share the "Output" word and differ only by the
            ' "Transient" prefix.
            Dim ModeInputOrOutput As Integer
            Select Case VRMode
                Case VRModeEnum.ModeInput
                    VRModeString = "Input"
                    ModeInputOrOutput = 0
                Case VRModeEnum.ModeSteadyOutput
                    VRModeString = "Output"
                    ModeInputOrOutput = 1
                Case VRModeEnum.ModeTransientOutput
                    VRModeString = "Output"
                    TransString = "Transient"
                    ModeInputOrOutput = 2
            End Select

            ' NumDesignReqs(mode) holds the count for a mode, and DesignReqs(mode, i) holds the
            ' IDs at i = 1 to that count. Index 0 of the second dimension is not written.
            Dim NumDesignReqs() As Integer
            Dim DesignReqs(,) As Integer
            Select Case DRType
                Case DesignRequirementTypeEnum.DesReqsPipes
                    DRTypeKeyword = "PipeDR"
                    NumDesignReqs = VisualOutput.NumPipeDesignRequirements
                    DesignReqs = VisualOutput.PipeDesignRequirements
                Case DesignRequirementTypeEnum.DesReqsJcts
                    DRTypeKeyword = "JctDR"
                    NumDesignReqs = VisualOutput.NumJctDesignRequirements
                    DesignReqs = VisualOutput.JctDesignRequirements
                Case DesignRequirementTypeEnum.DesReqsPmps
                    DRTypeKeyword = "PumpDR"
                    NumDesignReqs = VisualOutput.NumPumpDesignRequirements
                    DesignReqs = VisualOutput.PumpDesignRequirements
                Case DesignRequirementTypeEnum.DesReqsValves
                    DRTypeKeyword = "ValveDR"
                    NumDesignReqs = VisualOutput.NumValveDesignRequirements
                    DesignReqs = VisualOutput.ValveDesignRequirements
            End Select
            sb.Append("VR" & TransString & DRTypeKeyword & VRModeString & "= " & ToSTR(NumDesignReqs(ModeInputOrOutput)))
            For i As Integer = 1 To NumDesignReqs(ModeInputOrOutput)
                sb.Append("," & ToSTR(DesignReqs(ModeInputOrOutput, i)))
            Next
            ' The trailing space separates this entry from whatever text is appended after it.
            sb.Append(" ")
            Return sb.ToString
        End Function
        ''' <summary>
        ''' Returns the parameter-count array for an output group, with steady and transient
        ''' variants of a group sharing one array. Groups not listed fall through and return
        ''' Nothing. This function must stay in step with GetVRParamIDGroupArray and
        ''' GetVRUnitsGroupArray, so that a group's count, ID and units tables line up.
        ''' </summary>
        Friend Function GetVRNumGroupArray(ByVal GroupEnum As OutputParamGroupEnum) As Integer()
            Select Case GroupEnum
                Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient
                    Return NumPipeParams
                Case OutputParamGroupEnum.paramGroupPipeHT
                    Return NumHTParams
                Case OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient
                    Return NumPipeSlurryParams
                Case OutputParamGroupEnum.paramGroupPipeSizing
                    Return NumPipeSizingParams
                Case OutputParamGroupEnum.paramGroupForces
                    Return NumForceParams
                Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                    Return NumJctParams
                Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                    Return NumPumpParams
                Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                    Return NumValveParams
                Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                    Return NumHEXParams
                Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                    Return NumReservoirParams
            End Select


        End Function
        ''' <summary>
        ''' Same group mapping as GetVRNumGroupArray, but it returns the two-dimensional parameter
        ''' ID table. An unlisted group returns Nothing.
        ''' </summary>
        Friend Function GetVRParamIDGroupArray(ByVal GroupEnum As OutputParamGroupEnum) As Integer(,)
            Select Case GroupEnum
                Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient
                    Return PipeParameters
                Case OutputParamGroupEnum.paramGroupPipeHT
                    Return HTParameters
                Case OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient
                    Return PipeSlurryParameters
                Case OutputParamGroupEnum.paramGroupPipeSizing
                    Return PipeSizingParameters
                Case OutputParamGroupEnum.paramGroupForces
                    Return ForceParameters
                Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                    Return JctParameters
                Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                    Return PumpParameters
                Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                    Return ValveParameters
                Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                    Return HEXParameters
                Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                    Return ReservoirParameters
            End Select

        End Function
        ''' <summary>
        ''' Same group mapping again, returning the units table that sits alongside the ID table
        ''' from GetVRParamIDGroupArray. An unlisted group returns Nothing.
        ''' </summary>
        Friend Function GetVRUnitsGroupArray(ByVal GroupEnum As OutputParamGroupEnum) As String(,)
            Select Case GroupEnum
                Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient
                    Return PipeUnits
                Case OutputParamGroupEnum.paramGroupPipeHT
                    Return HTUnits
                Case OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient
                    Return PipeSlurryUnits
                Case OutputParamGroupEnum.paramGroupPipeSizing
                    Return PipeSizingUnits
                Case OutputParamGroupEnum.paramGroupForces
                    Return ForceUnits
                Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                    Return JctUnits
                Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                    Return PumpUnits
                Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                    Return ValveUnits
                Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                    Return HEXUnits
                Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                    Return ReservoirUnits
            End Select

        End Function
    End Structure

    ''' <summary>
    ''' The arrays are Nothing in a fresh structure, so call Initialize before indexing them.
    ''' </summary>
    Public Structure GraphStyleType
        Public BackgroundColor As Color
        Public GraphLineThickness() As Integer
        Public GraphLineColor() As Color
        Public Palette As Integer
        Friend Sub Initialize()
            ' ReDim with an upper bound of 50 gives 51 slots, indices 0 to 50.
            ReDim GraphLineThickness(50)
            ReDim GraphLineColor(50)
        End Sub
    End Structure

#Region "DataStructures for turning a graph into text"
    ''' <summary>
    ''' Gathers the traces of one or more graphs and flattens them into a text table whose columns
    ''' are X series followed by their Y series.
    ''' </summary>
    Private Class GraphData_AllData
        Friend TotalTraceCount As Integer
        ''' <summary>
        ''' Number of data rows to write. CollectUniqueX does not set this, so the caller must set
        ''' it before UniqueSetToText, typically to the longest series length.
        ''' </summary>
        Friend TotalRowCount As Integer
        Friend TotalUniqueCols As Integer
        Friend TotalUniqueSets As Integer
        Friend Graphs As New List(Of GraphData_SingleGraph)
        Friend UniqueSet As Dictionary(Of GraphData_X, List(Of GraphData_Y))
        ''' <summary>
        ''' Reverses Graphs in place, so calling this twice restores the original order while still
        ''' rebuilding the set each time. Traces whose X title and X values match go under one key.
        ''' TotalUniqueCols counts output columns: a new X adds 2 (its X column and first Y), and a
        ''' repeat adds 1. For example, traces (X1,Ya), (X1,Yb), (X2,Yc) give 2+1+2 = 5 columns and
        ''' TotalUniqueSets = 1.
        ''' </summary>
        Friend Sub CollectUniqueX()
            Graphs.Reverse()
            ' The comparer is required because GraphData_X only shadows GetHashCode and overloads
            ' Equals. Without it, the dictionary would use reference equality and never merge
            ' traces.
            UniqueSet = New Dictionary(Of GraphData_X, List(Of GraphData_Y))(New GraphData_X_Comparer)
            TotalUniqueCols = 0
            TotalUniqueSets = 0
            For Each g As GraphData_SingleGraph In Graphs
                For Each t As GraphData_SingleTrace In g.Traces
                    If UniqueSet.ContainsKey(t.X) Then
                        UniqueSet(t.X).Add(t.Y)
                        TotalUniqueCols += 1
                        TotalUniqueSets += 1
                    Else
                        UniqueSet.Add(t.X, New List(Of GraphData_Y) From {t.Y})
                        TotalUniqueCols += 2
                    End If
                Next
            Next
        End Sub
        ''' <summary>
        ''' Writes TotalRowCount data rows, plus two header rows when IncludeHeaders is set. Header
        ''' row 0 holds the axis titles. Header row 1 is blank under each X column and holds the
        ''' legend name under each Y column. Series shorter than a row index are padded with
        ''' WriteBlanksAs. Columns follow the dictionary's key enumeration.
        ''' </summary>
        Friend Function UniqueSetToText(Optional ByVal IncludeHeaders As Boolean = True, Optional ByVal WriteBlanksAs As String = "BLANK", Optional ByVal SpacesBetweenSets As Integer = 1, Optional ByVal Separator As String = vbTab, Optional ByVal NewLine As String = vbNewLine) As String
            Dim TotalRows As Integer = TotalRowCount
            If IncludeHeaders Then TotalRows += 2
            Dim sb As New System.Text.StringBuilder
            Dim ColIndex As Integer
            Dim RowIndex As Integer
            Dim colcount As Integer
            For RowIndex = 0 To TotalRows - 1
                ' ColIndex is the index into the data lists, shifted past the two header rows when
                ' they are written.
                If IncludeHeaders Then ColIndex = RowIndex - 2 Else ColIndex = RowIndex
                colcount = 0
                For Each xset As GraphData_X In UniqueSet.Keys
                    colcount += 1
                    If IncludeHeaders AndAlso RowIndex <= 1 Then
                        If RowIndex = 0 Then
                            sb.Append(xset.XAxisTitle)
                        Else
                            sb.Append("")
                        End If
                    Else
                        'xdata
                        If xset.XData.Count <= ColIndex Then
                            sb.Append(WriteBlanksAs)
                        Else
                            ' Append(Double) formats with the current culture, so decimal
                            ' separators follow the machine settings.
                            sb.Append(xset.XData(ColIndex))
                        End If
                    End If
                    sb.Append(Separator)
                    For Each yset As GraphData_Y In UniqueSet(xset)
                        colcount += 1
                        If IncludeHeaders AndAlso RowIndex <= 1 Then
                            If RowIndex = 0 Then
                                sb.Append(yset.YAxisTitle)
                            Else
                                sb.Append(yset.LegendName)
                            End If
                        Else
                            If yset.YData.Count <= ColIndex Then
                                sb.Append(WriteBlanksAs)
                            Else
                                sb.Append(yset.YData(ColIndex))
                            End If
                        End If
                        ' Stopping at the last counted column keeps a trailing separator off the
                        ' end of each row. For sets A(x,y1,y2) and B(x,y) with one space between
                        ' sets, a row reads x⇥y1⇥y2⇥⇥x⇥y.
                        If colcount = TotalUniqueCols Then Exit For
                        sb.Append(Separator)
                    Next
                    ' The last set reaches TotalUniqueCols and gets no gap. Every earlier set gets
                    ' SpacesBetweenSets extra separators, which appear as empty columns.
                    If colcount = TotalUniqueCols Then
                    Else
                        For i As Integer = 1 To SpacesBetweenSets
                            sb.Append(Separator)
                        Next
                    End If
                Next
                sb.Append(NewLine)
            Next
            Return sb.ToString
        End Function


    End Class
    Private Class GraphData_SingleGraph
        Friend Traces As New List(Of GraphData_SingleTrace)
    End Class
    Private Class GraphData_SingleTrace
        Friend X As New GraphData_X
        Friend Y As New GraphData_Y
    End Class
    ''' <summary>
    ''' Key type for merging traces, where two X series match only when their titles and values both
    ''' match.
    ''' </summary>
    Private Class GraphData_X
        Friend XAxisTitle As String
        Friend XData As New List(Of Double)

        ''' <summary>
        ''' Compares values element by element in order. String.Equals is ordinal, so the title
        ''' comparison is case-sensitive despite Option Compare Text.
        ''' </summary>
        Public Overloads Function Equals(ByVal Other As GraphData_X) As Boolean
            If Other Is Nothing Then Return False
            If Not Me.GetType.Equals(Other.GetType) Then Return False
            Return XData.SequenceEqual(Other.XData) AndAlso XAxisTitle.Equals(Other.XAxisTitle)
        End Function

        ''' <summary>
        ''' Equal titles and equal data give equal hashes, which keeps this consistent with Equals.
        ''' The Long accumulator and Mod 2147483647 keep the magnitude below Integer.MaxValue, so
        ''' CInt cannot overflow; a negative starting hash stays negative.
        ''' </summary>
        Public Shadows Function GetHashCode() As Integer
            Dim hash As Long = XAxisTitle.GetHashCode
            For Each dbl As Double In XData
                hash = (hash * 31 + dbl.GetHashCode) Mod 2147483647
            Next
            Return CInt(hash)
        End Function

    End Class
    ''' <summary>
    ''' Routes the dictionary to the typed Equals and GetHashCode on GraphData_X, which the default
    ''' comparer would not call.
    ''' </summary>
    Private Class GraphData_X_Comparer
        Implements IEqualityComparer(Of GraphData_X)

        Public Overloads Function Equals(ByVal x As GraphData_X, ByVal y As GraphData_X) As Boolean Implements IEqualityComparer(Of GraphData_X).Equals
            Return x.Equals(y)
        End Function

        Public Overloads Function GetHashCode(ByVal obj As GraphData_X) As Integer Implements IEqualityComparer(Of GraphData_X).GetHashCode
            Return obj.GetHashCode
        End Function
    End Class
    Private Class GraphData_Y
        Friend YAxisTitle As String
        Friend LegendName As String
        Friend YData As New List(Of Double)
    End Class
#End Region

    Friend Class AnimationSettings
        ''' <summary>
        ''' Members are numbered explicitly from 9 to 22. IsAnimLayer corresponds to
        ''' ColorMapInfo.IsAnimLayer rather than to a field of this class.
        ''' </summary>
        Enum AnimDataField

            IsAnimLayer = 9 'Colormap only
            Parameter = 10
            Units = 11
            Type = 12
            Gradient = 13
            Borders = 14
            JctLines = 15
            PipeThick = 16
            JctSize = 17
            AutoScale = 18
            Invert = 19
            Max = 20
            Min = 21
            ParamString = 22

        End Enum

        ''' <summary>
        ''' Defaults give static pressure in psia, shown as absolute values, with automatic scaling.
        ''' </summary>
        Friend AnimParameter As transFilePipeEnum = transFilePipeEnum.transFilePipePressureStatic
        Friend AnimParamUnits As String = "psia"
        Friend DataType As AnimDataTypeEnum = AnimDataTypeEnum.AbsValue
        Friend UseGradient As Boolean = False
        Friend ShowBorders As Boolean = True
        Friend ShowLines As Boolean = False
        Friend PipeThickness As Integer = 10
        Friend JunctionSize As Integer = 10
        Friend AutoScale As Boolean = True
        Friend InvertScale As Boolean = False
        ''' <summary>
        ''' Both limits start at zero. With AutoScale on, they are expected to be filled before the
        ''' scale annotation shows meaningful ticks.
        ''' </summary>
        Friend ScaleMax As Single = 0.0
        Friend ScaleMin As Single = 0.0
        ''' <summary>
        ''' The initializer runs for each new instance, so every settings object gets its own
        ''' 1000-color spectrum.
        ''' </summary>
        Friend AnimColors() As System.Drawing.Color = Common_Mod.GenerateColorSpectrum(1000)
        Friend AnimParamString As String = "Pressure Static"

    End Class

    ''' <summary>
    ''' Diagram node that paints the legend for the current color-map layer: a title with units, the
    ''' data-type line, a heat-map bar and eleven tick labels. Height starts at 0 and is set during
    ''' Paint.
    ''' </summary>
    Friend Class AFTAnimationScaleAnnotation
        Inherits GoNode

        Public Sub New()
            Selectable = True
            Movable = True
            Resizable = False
            PickableBackground = True
            Width = 150
            Height = 0
        End Sub

        ''' <summary>
        ''' Any exception ends painting silently. Finally disposes only the two fonts created here;
        ''' the global legend font is not owned by this method.
        ''' </summary>
        Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
            Dim curTitleFont As Font = Nothing
            Dim font As Font = Nothing
            Try
                Dim loc As System.Drawing.Point = New Point(CInt(Location.X), CInt(Location.Y))


                Dim curFont As Font = GlobalLayerSettings.LegendFont
                curTitleFont = New Font(curFont, curFont.Style Or FontStyle.Bold)
                Dim fontBrush As Brush = Brushes.Black

                ' With no current color-map layer, nothing is drawn and the node keeps its
                ' previous size.
                Dim layerid As Integer = FORMMDI.WorkspaceLayers.CurrentColorMapLayerID
                If layerid = LAYERID_NULL_VALUE Then
                    Exit Sub
                End If
                Dim colormapInfo As ColorMapInfo
                If layerid > LAYERID_NULL_VALUE Then
                    If ColorMapInfoByLayer.ContainsKey(layerid) Then
                        colormapInfo = ColorMapInfoByLayer(layerid)
                    End If
                End If

                Dim AnimDataTypeString As String
                Select Case colormapInfo.AnimSettings.DataType
                    Case AnimDataTypeEnum.AbsValue
                        AnimDataTypeString = "Absolute Values"
                    Case AnimDataTypeEnum.RelChange
                        AnimDataTypeString = "Relative Changes"
                    Case AnimDataTypeEnum.MaxValues
                        AnimDataTypeString = "Maximum Values"
                    Case AnimDataTypeEnum.MinValues
                        AnimDataTypeString = "Minimum Values"
                End Select


                Dim temptext As String = colormapInfo.AnimSettings.AnimParamString
                Dim TempUnits As String = colormapInfo.AnimSettings.AnimParamUnits
                ' With Option Compare Text, units of "none" or "NONE" also suppress the bracketed
                ' units.
                Dim titleText As String = temptext & IIf(TempUnits = "None", "", " (" & TempUnits & ")")
                Dim titleTextSize As SizeF = g.MeasureString(titleText, curTitleFont)
                Dim titleTextHeight As Single = titleTextSize.Height
                ' Tick labels use the legend font two points smaller.
                font = New Font(curFont.FontFamily.Name, curFont.SizeInPoints - 2, curFont.Style)
                Dim fontsize As SizeF = g.MeasureString(titleText, font)
                Dim txtHeight As Single = fontsize.Height
                ' The bar starts 10 px in, below two title-line heights plus one tick-line height,
                ' and is 50 px wide. Its height is 10 tick lines, so 11 labels spaced one line
                ' apart run from the top edge to the bottom edge.
                Dim legendtextBounds As Rectangle = New Rectangle(loc.X + 10, CInt(loc.Y + (2 * titleTextHeight) + fontsize.Height), 50, CInt(10 * fontsize.Height))

                ' For ScaleMax 100 and ScaleMin 0 this returns 90, 80, …, 10. Slots 0 and 10 take
                ' the exact max and min, giving 11 labels from top to bottom.
                Dim values As List(Of Single) = CalculateScaleIntermediateValues(colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin)
                Dim tickMarkText(10) As String
                tickMarkText(0) = CommonNumbers.FormattedNumber(colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(1) = CommonNumbers.FormattedNumber(values(0), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(2) = CommonNumbers.FormattedNumber(values(1), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(3) = CommonNumbers.FormattedNumber(values(2), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(4) = CommonNumbers.FormattedNumber(values(3), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(5) = CommonNumbers.FormattedNumber(values(4), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(6) = CommonNumbers.FormattedNumber(values(5), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(7) = CommonNumbers.FormattedNumber(values(6), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(8) = CommonNumbers.FormattedNumber(values(7), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(9) = CommonNumbers.FormattedNumber(values(8), colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)
                tickMarkText(10) = CommonNumbers.FormattedNumber(colormapInfo.AnimSettings.ScaleMin, colormapInfo.AnimSettings.ScaleMax, colormapInfo.AnimSettings.ScaleMin, GlobalLayerSettings.NumDigits)

                ' Starting half a line above the bar top centers the first label on the top edge
                ' and, after ten steps, the last on the bottom edge.
                Dim txtStartPt As PointF = New PointF(legendtextBounds.Right + 4, legendtextBounds.Top - (txtHeight / 2))


                'adjust the height based on the number of legend entries
                Height = txtStartPt.Y + (tickMarkText.Length * txtHeight) - loc.Y
                Width = Math.Max(150, (titleTextSize.Width + 12))

                ' Bounds already reflects the Width and Height just set, so the background matches
                ' the new size in this same paint.
                g.FillRectangle(Brushes.White, Me.Bounds)


                g.DrawString(titleText, curTitleFont, fontBrush, loc.X + 6, loc.Y + 8)
                g.DrawString(AnimDataTypeString, curFont, fontBrush, loc.X + 6, loc.Y + titleTextHeight + 8)
                g.DrawImage(My.Resources.HeatMap, legendtextBounds)
                g.DrawRectangle(Pens.Black, legendtextBounds)

                For i As Integer = 0 To tickMarkText.Length - 1
                    g.DrawString(tickMarkText(i), font, fontBrush, txtStartPt)
                    txtStartPt.Y += txtHeight
                Next

                ' The frame is drawn one pixel inside Width and Height so its right and bottom
                ' edges fall within the bounds.
                g.DrawRectangle(Pens.Black, Left, Top, Width - 1, Height - 1)
            Catch ex As Exception
            Finally
                If curTitleFont IsNot Nothing Then curTitleFont.Dispose()
                If font IsNot Nothing Then font.Dispose()
            End Try
        End Sub
        ''' <summary>
        ''' Returns nine evenly spaced values strictly between max and min, stepping a tenth of (max
        ''' − min) at a time. The step uses max and min in the order given. With max 0 and min 100
        ''' the step is −10, giving 10, 20, …, 90, so the labels still run from max to min.
        ''' </summary>
        Private Function CalculateScaleIntermediateValues(ByVal max As Single, ByVal min As Single) As List(Of Single)
            Dim values As New List(Of Single)
            Dim maxval As Single
            Dim minval As Single
            If max >= min Then
                maxval = max
                minval = min
            Else
                maxval = min
                minval = max
            End If
            Dim valdiff As Double = (max - min) / 10.0F
            Dim curval As Double = max - valdiff
            For i As Integer = 1 To 9
                values.Add(CSng(curval))
                curval -= valdiff
            Next
            Return values
        End Function
        Public Overrides Property Bounds() As System.Drawing.RectangleF
            Get
                Return MyBase.Bounds
            End Get
            Set(ByVal value As System.Drawing.RectangleF)
                MyBase.Bounds = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Diagram node showing one line of text in a box. It is resized to the text on every paint.
    ''' </summary>
    Friend Class AFTAnimationTimestepAnnotation
        Inherits GoNode

        Private timeText As String

        Public Sub New()
            Selectable = True
            Movable = True
            Resizable = False
            PickableBackground = True
            Width = 100
            Height = 0
            timeText = ""
        End Sub

        Public Overrides Sub Paint(ByVal g As System.Drawing.Graphics, ByVal view As GoView)
            Try
                Dim fontBrush As Brush = Brushes.Black
                Dim loc As System.Drawing.Point = New Point(CInt(Location.X), CInt(Location.Y))

                Dim textsize As SizeF = g.MeasureString(timeText, GlobalLayerSettings.LegendFont)
                Dim w As Integer, h As Integer
                w = CInt(textsize.Width)
                h = CInt(textsize.Height)

                ' Five pixels of padding on each side. For example, text measuring 80 by 14 gives
                ' a 90 by 24 node.
                Width = w + 10
                Height = h + 10

                g.DrawString(timeText, GlobalLayerSettings.LegendFont, fontBrush, New PointF(loc.X + 5, loc.Y + 5))
                g.DrawRectangle(Pens.Black, Left, Top, Width - 1, Height - 1)
            Catch ex As Exception
            End Try
        End Sub

        Public Overrides Property Bounds() As System.Drawing.RectangleF
            Get
                Return MyBase.Bounds
            End Get
            Set(ByVal Value As System.Drawing.RectangleF)
                MyBase.Bounds = Value
            End Set
        End Property
        ''' <summary>
        ''' The setter only stores the text. The node's size catches up on its next Paint.
        ''' </summary>
        Public Property TimestepText() As String
            Get
                Return timeText
            End Get
            Set(ByVal value As String)
                timeText = value
            End Set
        End Property
    End Class
    Partial Friend Class ColorMapInfo
        ''' <summary>
        ''' Backing values for Max and Min. The properties return them through
        ''' FormatToProperNumberOfDigits instead of raw, with the first flag true only for Min.
        ''' </summary>
        Private _Max As Single
        Private _Min As Single
        Friend AutoChooseParameter As Boolean = True
        Friend ColorOption As ColorOptions = ColorOptions.Pipes
        Friend ShowInLegend As Boolean = True
        Friend DisplayAbsValue As Boolean = False
        Friend IsAnimLayer As Boolean = False
        ''' <summary>
        ''' Each color map owns its own AnimationSettings instance, which the scale annotation reads
        ''' for its title, units, data type and limits.
        ''' </summary>
        Friend AnimSettings As New AnimationSettings
        Friend ReadOnly Property Max As Decimal
            Get
                Return FormatToProperNumberOfDigits(_Max, False, False)
            End Get
        End Property

        Friend ReadOnly Property Min As Decimal
            Get
                Return FormatToProperNumberOfDigits(_Min, True, False)
            End Get
        End Property
        Friend UserInputExists As Boolean = False
        ''' <summary>
        ''' Group and ParamID together choose the output parameter, defaulting to parameter 1 of the
        ''' pipe group.
        ''' </summary>
        Friend Group As OutputParamGroupEnum = OutputParamGroupEnum.paramGroupPipe
        Friend ParamID As Integer = 1
        Friend Units As String
        Friend NumberOfConditions As Integer = 5
        'true if this value should be included in the workspace value field
        Friend AddValueToWorkspace As Boolean = False   'Default to false because "Selected value" does not display in Workspace Window for color value legend's by default

        ''' <summary>
        ''' Maps each color to a comparison operator and a Single threshold value.
        ''' </summary>
        Friend ColorMap As New Dictionary(Of AFTHSLColor, Tuple(Of Operators, Single))
    End Class

End Module
