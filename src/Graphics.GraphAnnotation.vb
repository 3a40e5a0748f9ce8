Imports System.Text

Partial Module Graphics

    ''' <summary>
    ''' Annotation that shows a user-defined output graph on the workspace. Besides the annotation
    ''' data it keeps the graph's titles, fonts, display switches, the user's axis scale and the
    ''' style the user gave each series. Its diagram object is an AFTView_GraphAnnotation
    ''' (GraphAnnotationUI), which holds the graph definition and the chart.
    ''' In the file the record starts with "G", then the graph data as one Base64 field, then the
    ''' ordinary annotation fields, so AnnotationMgr_Cls can tell graph annotations apart.
    ''' </summary>
    Friend Class GraphAnnotation
        Inherits Annotation

        ''' <summary>
        ''' Style the user chose for one series, kept by series position.
        ''' </summary>
        Friend Class SeriesStyle
            Friend Property Color As Color = Color.Black
            Friend Property DashStyle As DevExpress.XtraCharts.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
            Friend Property Thickness As Integer = 2
            Friend Property Title As String = ""
        End Class

        ''' <summary>
        ''' Regenerate the graph after each run.
        ''' </summary>
        Friend Property ReplotAfterRun As Boolean = True
        ''' <summary>
        ''' Set when the axis scale must be refitted on the next plot instead of the user's scale.
        ''' </summary>
        Friend Property ResetUserScale As Boolean = True
        Friend Property HighlightConstituentObjects As Boolean = True
        Friend Property LegendShow As Boolean = True
        Friend Property ShowCrosshair As Boolean = False

        ''' <summary>
        ''' "N/A" means not set by the user: the text the chart generates is taken over.
        ''' </summary>
        Friend Property Title As String = "N/A"
        Friend Property XTitle As String = "N/A"
        Friend Property Y1Title As String = "N/A"
        Friend Property Y2Title As String = "N/A"
        Friend Property TitleShow As Boolean = True
        Friend Property XTitleShow As Boolean = True
        Friend Property Y1TitleShow As Boolean = True
        Friend Property Y2TitleShow As Boolean = True
        Friend Property TitleFont As Font
        Friend Property AxisTitleFont As Font

        Friend Property XMinimum As Double
        Friend Property XMaximum As Double
        Friend Property Y1Minimum As Double
        Friend Property Y1Maximum As Double
        Friend Property Y2Minimum As Double
        Friend Property Y2Maximum As Double

        Friend Property PreviouslyUsedStyleBySeriesIndex As New List(Of SeriesStyle)

        Friend Sub New(ByVal annot As AFTView_GraphAnnotation)
            MyBase.New(annot)
            TitleFont = GlobalLayerPrefs.GraphTitleFont
            AxisTitleFont = GlobalLayerPrefs.GraphAxesFont
            If TitleFont Is Nothing Then TitleFont = New Font(SystemFonts.DefaultFont.FontFamily, 12)
            If AxisTitleFont Is Nothing Then AxisTitleFont = New Font(SystemFonts.DefaultFont.FontFamily, 10)
        End Sub

        ''' <summary>
        ''' The diagram object that draws this graph.
        ''' </summary>
        Friend ReadOnly Property GraphAnnotationUI As AFTView_GraphAnnotation
            Get
                Return CType(GoAnnotation, AFTView_GraphAnnotation)
            End Get
        End Property

        ''' <summary>
        ''' Colour for the series at the given 1-based position: hues step by 40 on the 0..240
        ''' scale (red, yellow, green, cyan, blue, magenta), and the next round is darker.
        ''' </summary>
        Friend Function GetNextSeriesColor(ByVal position As Integer) As Color
            Dim n As Integer = Math.Max(0, position - 1)
            Dim hsl As New AFTHSLColor((n Mod 6) * 40, 240, If((n \ 6) Mod 2 = 0, 120, 80))
            Return hsl.Color
        End Function

        Friend Overrides Function BuildData() As String
            Dim fields As New List(Of String)
            fields.Add(ToSTR(ReplotAfterRun))
            fields.Add(ToSTR(ResetUserScale))
            fields.Add(ToSTR(HighlightConstituentObjects))
            fields.Add(ToSTR(LegendShow))
            fields.Add(ToSTR(ShowCrosshair))
            fields.Add(Title)
            fields.Add(XTitle)
            fields.Add(Y1Title)
            fields.Add(Y2Title)
            fields.Add(ToSTR(TitleShow))
            fields.Add(ToSTR(XTitleShow))
            fields.Add(ToSTR(Y1TitleShow))
            fields.Add(ToSTR(Y2TitleShow))
            fields.Add(FontToText(TitleFont))
            fields.Add(FontToText(AxisTitleFont))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(XMinimum)))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(XMaximum)))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(Y1Minimum)))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(Y1Maximum)))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(Y2Minimum)))
            fields.Add(CommonNumbers.CDecimalWrite(ToSTR(Y2Maximum)))
            Dim definition As Graph_Cls = Nothing
            If GraphAnnotationUI IsNot Nothing Then definition = GraphAnnotationUI.GraphUIDefinition
            fields.Add(If(definition Is Nothing, "", definition.GetProperties()))
            fields.Add(ToSTR(PreviouslyUsedStyleBySeriesIndex.Count))
            For Each style As SeriesStyle In PreviouslyUsedStyleBySeriesIndex
                fields.Add(ToSTR(ColorTranslator.ToOle(style.Color)))
                fields.Add(ToSTR(CInt(style.DashStyle)))
                fields.Add(ToSTR(style.Thickness))
                fields.Add(style.Title)
            Next
            Dim graphPart As String = Convert.ToBase64String(Encoding.UTF8.GetBytes(String.Join(vbLf, fields)))
            Return "G" & graphPart & "," & MyBase.BuildData()
        End Function

        ''' <summary>
        ''' Reads a record written by BuildData. A record without the leading "G" is read as a
        ''' plain annotation and keeps the graph defaults.
        ''' </summary>
        Friend Overrides Sub ParseData(ByRef DataString As String,
          Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent,
          Optional ByRef OrigFileVer As Single = 0)
            Dim s As String = If(DataString, "").Trim
            If s.StartsWith("G") AndAlso s.IndexOf(","c) > 0 Then
                Dim graphPart As String = s.Substring(1, s.IndexOf(","c) - 1)
                s = s.Substring(s.IndexOf(","c) + 1)
                Try
                    ReadGraphFields(Encoding.UTF8.GetString(Convert.FromBase64String(graphPart)).Split(CChar(vbLf)))
                Catch ex As FormatException
                End Try
            End If
            MyBase.ParseData(s, OrigFileAppNum, OrigFileVer)
            DataString = s
        End Sub

        Private Sub ReadGraphFields(ByVal f() As String)
            If f.Length < 23 Then Exit Sub
            ReplotAfterRun = CBool(f(0))
            ResetUserScale = CBool(f(1))
            HighlightConstituentObjects = CBool(f(2))
            LegendShow = CBool(f(3))
            ShowCrosshair = CBool(f(4))
            Title = f(5)
            XTitle = f(6)
            Y1Title = f(7)
            Y2Title = f(8)
            TitleShow = CBool(f(9))
            XTitleShow = CBool(f(10))
            Y1TitleShow = CBool(f(11))
            Y2TitleShow = CBool(f(12))
            TitleFont = TextToFont(f(13), TitleFont)
            AxisTitleFont = TextToFont(f(14), AxisTitleFont)
            XMinimum = CommonNumbers.CDecimalRead(f(15))
            XMaximum = CommonNumbers.CDecimalRead(f(16))
            Y1Minimum = CommonNumbers.CDecimalRead(f(17))
            Y1Maximum = CommonNumbers.CDecimalRead(f(18))
            Y2Minimum = CommonNumbers.CDecimalRead(f(19))
            Y2Maximum = CommonNumbers.CDecimalRead(f(20))
            If f(21) <> "" AndAlso GraphAnnotationUI IsNot Nothing Then
                GraphAnnotationUI.GraphUIDefinition = New Graph_Cls
                GraphAnnotationUI.GraphUIDefinition.SetProperties(f(21))
            End If
            PreviouslyUsedStyleBySeriesIndex.Clear()
            Dim count As Integer = CInt(f(22))
            For i As Integer = 0 To count - 1
                Dim k As Integer = 23 + i * 4
                If k + 3 >= f.Length Then Exit For
                Dim style As New SeriesStyle
                style.Color = ColorTranslator.FromOle(CInt(f(k)))
                style.DashStyle = CType(CInt(f(k + 1)), DevExpress.XtraCharts.DashStyle)
                style.Thickness = CInt(f(k + 2))
                style.Title = f(k + 3)
                PreviouslyUsedStyleBySeriesIndex.Add(style)
            Next
        End Sub

        Private Shared Function FontToText(ByVal fnt As Font) As String
            If fnt Is Nothing Then Return ""
            Return fnt.Name & ";" & CommonNumbers.CDecimalWrite(ToSTR(fnt.Size)) & ";" & ToSTR(CInt(fnt.Style))
        End Function

        Private Shared Function TextToFont(ByVal text As String, ByVal fallback As Font) As Font
            Dim p() As String = text.Split(";"c)
            If p.Length < 3 Then Return fallback
            Try
                Return New Font(p(0), CSng(CommonNumbers.CDecimalRead(p(1))), CType(CInt(p(2)), FontStyle))
            Catch ex As ArgumentException
                Return fallback
            End Try
        End Function

    End Class

End Module
