Partial Module CommonRootFinders

    Partial Private Class EvaluationChart
        Inherits System.Windows.Forms.Form

        Private components As System.ComponentModel.IContainer = Nothing
        Private chart1 As System.Windows.Forms.DataVisualization.Charting.Chart

        'Form overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Disposing And components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(Disposing)
        End Sub

        'Required by the Windows Form Designer
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
            Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
            Me.chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
            Me.chart1.BeginInit()
            Me.SuspendLayout()
            '
            'chart1
            '
            ChartArea1.Name = "ChartArea1"
            Dim NoOfIntervals As Integer = 10

            Dim XSpan As Double = Math.Floor(MaxVarEval) - Math.Ceiling(MinVarEval)
            If XSpan <= 0 Then XSpan = Math.Max(Math.Ceiling(MaxVarEval) - Math.Floor(MinVarEval), 1)
            ChartArea1.AxisX.Interval = XSpan / NoOfIntervals
            ChartArea1.AxisX.Maximum = Math.Ceiling(MaxVarEval) - Math.Ceiling(MaxVarEval) Mod ChartArea1.AxisX.Interval + ChartArea1.AxisX.Interval
            ChartArea1.AxisX.Minimum = Math.Floor(MinVarEval) - Math.Floor(MinVarEval) Mod ChartArea1.AxisX.Interval - ChartArea1.AxisX.Interval

            Dim YSpan As Double = Math.Floor(MaxObjEval) - Math.Ceiling(MinObjEval)
            If YSpan <= 0 Then YSpan = Math.Max(Math.Ceiling(MaxObjEval) - Math.Floor(MinObjEval), 1)
            ChartArea1.AxisY.Interval = YSpan / NoOfIntervals
            ChartArea1.AxisY.Minimum = Math.Floor(MinObjEval) - Math.Floor(MinObjEval) Mod ChartArea1.AxisY.Interval - ChartArea1.AxisY.Interval
            ChartArea1.AxisY.Maximum = Math.Ceiling(MaxObjEval) - Math.Ceiling(MaxObjEval) Mod ChartArea1.AxisY.Interval + ChartArea1.AxisY.Interval

            ChartArea1.AxisX.IntervalAutoMode = System.Windows.Forms.DataVisualization.Charting.IntervalAutoMode.VariableCount
            Me.chart1.ChartAreas.Add(ChartArea1)
            Me.chart1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.chart1.Location = New System.Drawing.Point(0, 50)
            Me.chart1.Name = "chart1"
            Me.chart1.TabIndex = 0
            Me.chart1.Text = "chart1"
            '
            'Form1
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(284, 262)
            Me.Controls.Add(Me.chart1)
            Me.Name = "Form1"
            Me.Text = "Evaluations"
            AddHandler Me.Load, AddressOf Form1_Load
            Me.chart1.EndInit()
            Me.ResumeLayout(False)

        End Sub

    End Class

End Module
