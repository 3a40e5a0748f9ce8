Imports System.Windows.Forms.DataVisualization.Charting

Partial Module CommonRootFinders

#Region " Root Finder Chart "

    Partial Private Class EvaluationChart

        ''' <summary>
        ''' Each record holds the variable at index 0 and the objective at index 1. The caller's
        ''' list is kept by reference.
        ''' </summary>
        Private ReadOnly evals As List(Of Double())

        Friend Sub New(ByVal evals As List(Of Double()))

            ' This must be set before InitializeComponent, because the designer reads the
            ' Min/Max properties to size the axes. The list must not be empty, since those
            ' properties index evals(0).
            Me.evals = evals

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
        End Sub


        Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs)

            Dim series1 As System.Windows.Forms.DataVisualization.Charting.Series

            chart1.Series.Clear()

            series1 = New System.Windows.Forms.DataVisualization.Charting.Series

            ' Change the serie name in chart1
            series1.Name = "Series1"

            series1.ChartType = SeriesChartType.Point
            chart1.Series.Add(series1)

            Debug.Print("Datapoints In Chart")

            For Each Rec As Double() In evals
                Dim MyPoint As DataPoint

                ' Failed evaluations are drawn in red on the y=0 line, so they show where the
                ' function was undefined.
                If Double.IsNaN(Rec(1)) Then
                    MyPoint = New DataPoint(Rec(0), 0)
                    MyPoint.Color = Color.Red
                    series1.Points.Add(MyPoint)
                Else
                    MyPoint = New DataPoint(Rec(0), Rec(1))
                    MyPoint.Color = Color.Green
                    series1.Points.Add(MyPoint)

                End If

                Debug.Print("Variable: " & String.Format("{0,24:E16}", Rec(0)) & _
                                vbTab & "Objective: " & String.Format("{0,24:E16}", Rec(1)))

            Next


            chart1.Invalidate()

        End Sub

        Private ReadOnly Property MaxVarEval() As Double
            Get
                Dim MaxVar As Double = evals(0)(0)

                For Each Rec As Double() In evals
                    If Rec(0) > MaxVar Then MaxVar = Rec(0)
                Next

                Return MaxVar
            End Get
        End Property
        Private ReadOnly Property MinVarEval() As Double
            Get
                Dim MinVar As Double = evals(0)(0)

                For Each Rec As Double() In evals
                    If Rec(0) < MinVar Then MinVar = Rec(0)
                Next

                Return MinVar
            End Get
        End Property

        ''' <summary>
        ''' The running max starts at 0, so the result is never below zero and the red failure
        ''' points at y=0 always fall inside the axis. A NaN objective never wins a comparison.
        ''' </summary>
        Private ReadOnly Property MaxObjEval() As Double
            Get
                Dim MaxObj As Double = 0

                For Each Rec As Double() In evals
                    If Rec(1) > MaxObj Then MaxObj = Rec(1)
                Next

                Return MaxObj

            End Get
        End Property

        Private ReadOnly Property MinObjEval() As Double
            Get
                Dim MinObj As Double = 0

                For Each Rec As Double() In evals
                    If Rec(1) < MinObj Then MinObj = Rec(1)
                Next

                ' The running min starts at 0 for the same reason as in MaxObjEval.
                Return MinObj
            End Get
        End Property

    End Class

#End Region

End Module
