' Stand-in for the palettes and option classes of DevExpress.XtraCharts: Palette, PaletteEntry,
' PaletteRepository (the named colour sets series take their colours from) and CrosshairOptions.

Namespace DevExpress.XtraCharts

    ''' <summary>One colour of a palette.</summary>
    Public Class PaletteEntry
        Inherits ChartElement
        Public Sub New()
        End Sub
        Public Sub New(color As Color)
            Me.Color = color
            Color2 = color
        End Sub
        Public Sub New(color As Color, color2 As Color)
            Me.Color = color
            Me.Color2 = color2
        End Sub
        Public Property Color As Color
        Public Property Color2 As Color
    End Class

    ''' <summary>A named list of colours given to series in turn.</summary>
    Public Class Palette
        Inherits System.Collections.ObjectModel.Collection(Of PaletteEntry)
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, entries As PaletteEntry())
            Me.New(name)
            For Each e In entries
                Add(e)
            Next
        End Sub
        Public Property Name As String
        Public ReadOnly Property DisplayName As String
            Get
                Return Name
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The palettes a chart can use, by name.</summary>
    Public Class PaletteRepository
        Private ReadOnly _palettes As New List(Of Palette)

        Public Sub New()
            ' The stub starts the repository with only these five palettes, so a lookup by any
            ' other name finds nothing; the DevExpress repository starts with many more built-in
            ' palettes.
            Add(MakePalette("Default", "#4F81BD", "#C0504D", "#9BBB59", "#8064A2", "#4BACC6", "#F79646", "#2C4D75", "#772C2A", "#5F7530", "#4D3B62", "#276A7C", "#B65708"))
            Add(MakePalette("Office", "#4472C4", "#ED7D31", "#A5A5A5", "#FFC000", "#5B9BD5", "#70AD47", "#264478", "#9E480E", "#636363", "#997300"))
            Add(MakePalette("Grayscale", "#000000", "#404040", "#666666", "#808080", "#A0A0A0", "#C0C0C0"))
            Add(MakePalette("Bright", "#0000FF", "#FF0000", "#008000", "#FF00FF", "#00C0C0", "#FF8000", "#800080", "#808000"))
            Add(MakePalette("Pastel", "#A6CEE3", "#FB9A99", "#B2DF8A", "#FDBF6F", "#CAB2D6", "#FFFF99"))
        End Sub

        Private Shared Function MakePalette(name As String, ParamArray colors As String()) As Palette
            Return New Palette(name, colors.Select(Function(c) New PaletteEntry(ColorTranslator.FromHtml(c))).ToArray())
        End Function

        Public Sub Add(palette As Palette)
            RegisterPalette(palette)
        End Sub

        Public Sub RegisterPalette(palette As Palette)
            _palettes.RemoveAll(Function(p) p.Name = palette.Name)
            _palettes.Add(palette)
        End Sub

        Default Public ReadOnly Property Item(name As String) As Palette
            Get
                Return _palettes.FirstOrDefault(Function(p) p.Name = name)
            End Get
        End Property

        Public ReadOnly Property PaletteNames As String()
            Get
                Return _palettes.Select(Function(p) p.Name).ToArray()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _palettes.Count
            End Get
        End Property

        Friend ReadOnly Property Palettes As IEnumerable(Of Palette)
            Get
                Return _palettes
            End Get
        End Property
    End Class

    ''' <summary>How the crosshair shows.</summary>
    Public Class CrosshairOptions
        Inherits ChartElement
        Public Property CrosshairLabelMode As CrosshairLabelMode = CrosshairLabelMode.ShowCommonForAllSeries
        Public Property ShowArgumentLine As Boolean = True
        Public Property ShowValueLine As Boolean
        Public Property ShowArgumentLabels As Boolean
        Public Property ShowValueLabels As Boolean
        Public Property ShowCrosshairLabels As Boolean = True
        Public Property ArgumentLineColor As Color = Color.Empty
        Public Property ValueLineColor As Color = Color.Empty
    End Class

End Namespace
