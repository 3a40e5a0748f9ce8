Partial Friend Class RENVEVIAGraph

    Private Sub InitializeComponent()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RENVEVIAGraph
        '
        Me.Legend.Name = "Default Legend"
        Me.SeriesSerializable = New DevExpress.XtraCharts.Series() {}
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
