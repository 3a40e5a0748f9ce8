' A row control that edits one chart series' legend text, colour, dash style, thickness and, for
' line views, marker visibility and kind. Series must be set before SetControlsFromSeries fills
' the controls and records a first-fill baseline; setting Series again clears that baseline. Every
' control change, and the colour dialog, ends in ApplyToSeries, which rewrites the series from all
' controls at once. The loading flag blocks those writes while the code itself is changing the
' controls.
Imports DevExpress.XtraCharts

''' <summary>
''' One row of the series formatting dialog: legend text, line colour, line style and thickness,
''' and for line views the marker switch and shape. Changes go straight to the series; Reset puts
''' back what the series had when the row was first filled.
''' </summary>
Friend Class GraphFormat_UC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents txtLegendText As TextBox
    Friend WithEvents btnLineColor As Button
    Friend WithEvents cmbLineStyle As RENVEVIAComboBox
    Friend WithEvents tbLineThick As AFTTrackBar
    Friend WithEvents chkShowMarker As CheckBox
    Friend WithEvents cmbShapeStyle As RENVEVIAComboBox

    Private mSeries As Series
    ''' <summary>
    ''' While True, ApplyToSeries exits at once, so change events raised while the code fills or
    ''' restores the controls don't write partial values into the series.
    ''' </summary>
    Private loading As Boolean = False

    ' What the series had when the row was first filled, for Reset.
    Private HaveOriginal As Boolean = False
    Private OrigLegend As String
    Private OrigColor As Color
    Private OrigDash As DashStyle
    Private OrigThick As Integer
    Private OrigMarker As Boolean
    Private OrigShape As MarkerKind

    Public Sub New()
        InitializeComponent()
        loading = True
        cmbLineStyle.BindEnum(GetType(DashStyle))
        cmbLineStyle.RENVEVIAList.RemoveAt(0) ' remove none
        cmbShapeStyle.BindEnum(GetType(MarkerKind))
        loading = False
    End Sub

    Private Sub InitializeComponent()
        Me.txtLegendText = New TextBox()
        Me.btnLineColor = New Button()
        Me.cmbLineStyle = New RENVEVIAComboBox()
        Me.tbLineThick = New AFTTrackBar()
        Me.chkShowMarker = New CheckBox()
        Me.cmbShapeStyle = New RENVEVIAComboBox()
        Me.SuspendLayout()
        '
        'txtLegendText
        '
        Me.txtLegendText.Location = New Point(3, 3)
        Me.txtLegendText.Name = "txtLegendText"
        Me.txtLegendText.Size = New Size(150, 20)
        Me.txtLegendText.TabIndex = 0
        '
        'btnLineColor
        '
        Me.btnLineColor.FlatStyle = FlatStyle.Flat
        Me.btnLineColor.Location = New Point(158, 3)
        Me.btnLineColor.Name = "btnLineColor"
        Me.btnLineColor.Size = New Size(22, 20)
        Me.btnLineColor.TabIndex = 1
        Me.btnLineColor.UseVisualStyleBackColor = False
        '
        'cmbLineStyle
        '
        Me.cmbLineStyle.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbLineStyle.Location = New Point(185, 3)
        Me.cmbLineStyle.Name = "cmbLineStyle"
        Me.cmbLineStyle.Size = New Size(90, 21)
        Me.cmbLineStyle.TabIndex = 2
        '
        'tbLineThick
        '
        Me.tbLineThick.BackColor = Color.Transparent
        Me.tbLineThick.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.tbLineThick.LargeChange = 1UI
        Me.tbLineThick.Location = New Point(280, 3)
        Me.tbLineThick.Maximum = 10
        Me.tbLineThick.Minimum = 1
        Me.tbLineThick.Name = "tbLineThick"
        Me.tbLineThick.Size = New Size(70, 20)
        Me.tbLineThick.SmallChange = 1UI
        Me.tbLineThick.TabIndex = 3
        Me.tbLineThick.ThumbSize = 5
        Me.tbLineThick.Value = 1
        '
        'chkShowMarker
        '
        Me.chkShowMarker.AutoSize = True
        Me.chkShowMarker.Location = New Point(356, 5)
        Me.chkShowMarker.Name = "chkShowMarker"
        Me.chkShowMarker.Size = New Size(15, 14)
        Me.chkShowMarker.TabIndex = 4
        '
        'cmbShapeStyle
        '
        Me.cmbShapeStyle.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cmbShapeStyle.Location = New Point(376, 3)
        Me.cmbShapeStyle.Name = "cmbShapeStyle"
        Me.cmbShapeStyle.Size = New Size(90, 21)
        Me.cmbShapeStyle.TabIndex = 5
        '
        'GraphFormat_UC
        '
        Me.Controls.Add(Me.txtLegendText)
        Me.Controls.Add(Me.btnLineColor)
        Me.Controls.Add(Me.cmbLineStyle)
        Me.Controls.Add(Me.tbLineThick)
        Me.Controls.Add(Me.chkShowMarker)
        Me.Controls.Add(Me.cmbShapeStyle)
        Me.Name = "GraphFormat_UC"
        Me.Size = New Size(470, 28)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The chart series this row edits.
    ''' </summary>
    Friend Property Series As Series
        Get
            Return mSeries
        End Get
        Set(value As Series)
            mSeries = value
            ' The next SetControlsFromSeries then records this series as the Reset baseline;
            ' without this, Reset would restore the previous series' values onto the new one.
            HaveOriginal = False
        End Set
    End Property

    ''' <summary>
    ''' Fills the row from the series. The first fill is remembered for Reset.
    ''' </summary>
    Friend Sub SetControlsFromSeries()
        If mSeries Is Nothing Then Exit Sub
        loading = True
        ' A null or empty LegendText shows the series Name instead, so that Name becomes the
        ' baseline legend text too.
        txtLegendText.Text = If(String.IsNullOrEmpty(mSeries.LegendText), mSeries.Name, mSeries.LegendText)
        btnLineColor.BackColor = mSeries.View.Color
        Dim isLine As Boolean = TypeOf mSeries.View Is LineSeriesView
        chkShowMarker.Visible = isLine
        cmbShapeStyle.Visible = isLine
        ' Views that are neither swift plot nor line keep whatever dash, thickness and marker
        ' values the controls already held.
        If TypeOf mSeries.View Is SwiftPlotSeriesView Then
            With DirectCast(mSeries.View, SwiftPlotSeriesView).LineStyle
                cmbLineStyle.RENVEVIAListSetSelectedItem(CInt(.DashStyle), True)
                tbLineThick.Value = .Thickness
            End With
        ElseIf isLine Then
            With DirectCast(mSeries.View, LineSeriesView)
                cmbLineStyle.RENVEVIAListSetSelectedItem(CInt(.LineStyle.DashStyle), True)
                tbLineThick.Value = .LineStyle.Thickness
                chkShowMarker.Checked = (.MarkerVisibility = DevExpress.Utils.DefaultBoolean.True)
                cmbShapeStyle.RENVEVIAListSetSelectedItem(CInt(.LineMarkerOptions.Kind), True)
            End With
        End If
        ' Only the first fill after Series is set is recorded; later refills leave the baseline
        ' alone. For non-line views OrigMarker is just the hidden checkbox's current state.
        If Not HaveOriginal Then
            HaveOriginal = True
            OrigLegend = txtLegendText.Text
            OrigColor = btnLineColor.BackColor
            OrigDash = CType(cmbLineStyle.RENVEVIAListSelectedValue(), DashStyle)
            OrigThick = tbLineThick.Value
            OrigMarker = chkShowMarker.Checked
            ' With no shape selected, 0 is stored and cast, so Reset then selects the MarkerKind
            ' member with value 0.
            OrigShape = CType(If(cmbShapeStyle.SelectedIndex >= 0, cmbShapeStyle.RENVEVIAListSelectedValue(), 0), MarkerKind)
        End If
        loading = False
    End Sub

    ''' <summary>
    ''' Puts back the legend text, colour, line and marker the series had when first shown.
    ''' </summary>
    Friend Sub Reset()
        If Not HaveOriginal Then Exit Sub
        ' Suppressing writes here means the six control changes cause no series updates; the one
        ' ApplyToSeries below writes them all after loading is cleared.
        loading = True
        txtLegendText.Text = OrigLegend
        btnLineColor.BackColor = OrigColor
        cmbLineStyle.RENVEVIAListSetSelectedItem(CInt(OrigDash), True)
        tbLineThick.Value = OrigThick
        chkShowMarker.Checked = OrigMarker
        cmbShapeStyle.RENVEVIAListSetSelectedItem(CInt(OrigShape), True)
        loading = False
        ApplyToSeries()
    End Sub

    ''' <summary>
    ''' Puts back only the line colour, e.g. when a palette choice is cancelled.
    ''' </summary>
    Friend Sub ResetColorOnly(ByVal c As Color)
        ' This changes neither the Reset baseline nor the other settings, and writes straight to
        ' the view without going through ApplyToSeries.
        btnLineColor.BackColor = c
        If mSeries IsNot Nothing Then mSeries.View.Color = c
    End Sub

    Private Sub ApplyToSeries()
        If loading OrElse mSeries Is Nothing Then Exit Sub
        mSeries.LegendText = txtLegendText.Text
        mSeries.View.Color = btnLineColor.BackColor
        ' Read for every view but only written to swift plot and line views.
        Dim dash As DashStyle = CType(cmbLineStyle.RENVEVIAListSelectedValue(), DashStyle)
        If TypeOf mSeries.View Is SwiftPlotSeriesView Then
            With DirectCast(mSeries.View, SwiftPlotSeriesView).LineStyle
                .DashStyle = dash
                .Thickness = tbLineThick.Value
            End With
        ElseIf TypeOf mSeries.View Is LineSeriesView Then
            With DirectCast(mSeries.View, LineSeriesView)
                .LineStyle.DashStyle = dash
                .LineStyle.Thickness = tbLineThick.Value
                .MarkerVisibility = If(chkShowMarker.Checked, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                ' With no shape selected, the series keeps its marker kind.
                If cmbShapeStyle.SelectedIndex >= 0 Then .LineMarkerOptions.Kind = CType(cmbShapeStyle.RENVEVIAListSelectedValue(), MarkerKind)
            End With
        End If
    End Sub

    Private Sub btnLineColor_Click(sender As Object, e As EventArgs) Handles btnLineColor.Click
        Using dlg As New ColorDialog
            dlg.Color = btnLineColor.BackColor
            ' On Cancel, neither the button nor the series changes. A BackColor change raises no
            ' handled event, so ApplyToSeries is called explicitly.
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                btnLineColor.BackColor = dlg.Color
                ApplyToSeries()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Whichever control changed, the whole row is written back, so the legend text, colour, dash
    ''' and thickness are rewritten on every change.
    ''' </summary>
    Private Sub Row_Changed(sender As Object, e As EventArgs) Handles txtLegendText.TextChanged, cmbLineStyle.SelectedIndexChanged,
            tbLineThick.ValueChanged, chkShowMarker.CheckedChanged, cmbShapeStyle.SelectedIndexChanged
        ApplyToSeries()
    End Sub

End Class
