Imports DevExpress.XtraCharts

Partial Class Graph_UC

    ''' <summary>
    ''' X axis of the graph's diagram; Nothing while the chart has no XY or swift plot diagram.
    ''' </summary>
    Friend ReadOnly Property GraphAxisX() As Axis2D
        Get
            If TypeOf GRA_Data.Diagram Is XYDiagram Then Return CType(GRA_Data.Diagram, XYDiagram).AxisX
            If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then Return CType(GRA_Data.Diagram, SwiftPlotDiagram).AxisX
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Primary Y axis of the graph's diagram; Nothing while the chart has no XY or swift plot
    ''' diagram.
    ''' </summary>
    Friend ReadOnly Property GraphAxisY() As Axis2D
        Get
            If TypeOf GRA_Data.Diagram Is XYDiagram Then Return CType(GRA_Data.Diagram, XYDiagram).AxisY
            If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then Return CType(GRA_Data.Diagram, SwiftPlotDiagram).AxisY
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The graph's title, the first title of the chart (made when the chart has none).
    ''' </summary>
    Friend ReadOnly Property GraphHeader() As ChartTitle
        Get
            If GRA_Data.Titles.Count = 0 Then GRA_Data.Titles.Add(New ChartTitle())
            Return GRA_Data.Titles(0)
        End Get
    End Property

End Class
