' Lets the user restyle the line series of a chart, one GraphFormat_UC row per series, and can
' write the result into a GraphAnnotation. SetSeries must run before the form is shown: it picks
' or builds the chart, fills pnlLines with rows and sizes the form. The top-row controls copy
' their value into every row, except while the loading flag is set during setup. The palette
' button shows pnlPalette in a temporary modal form. Palette changes recolor the chart and refresh
' the rows, and a palette cancel restores the colors saved just before. OK pushes row values into
' the annotation.
Imports DevExpress.XtraCharts

Friend Class GraphFormatSeries_Form
  Private chart As ChartControl
  Private annotation As GraphAnnotation
  ''' <summary>
  ''' True while SetSeries configures the shared controls, so their change handlers do not copy
  ''' setup values into the rows.
  ''' </summary>
  Private loading As Boolean

  Private frmPallete As Form
  ''' <summary>
  ''' Row colors saved in pnlLines order when the palette dialog opens; btnCancelPalette_Click
  ''' restores them by the same index.
  ''' </summary>
  Private currentColors As New List(Of Color)

  ''' <summary>
  ''' With no chart given, builds a sample chart of four swift-plot series and replaces the contents
  ''' of DefaultSeriesByKey with their keys, colors and styles.
  ''' </summary>
  Friend Sub SetSeries(ByVal gr As ChartControl, Optional ByVal GrAnnIn As GraphAnnotation = Nothing)
    If gr Is Nothing Then
      chart = New ChartControl()
      DefaultSeriesByKey.Clear()

      DefaultSeriesByKey.Add(New SeriesByKey("System", Color.Aqua, 1, DashStyle.Solid))
      DefaultSeriesByKey.Add(New SeriesByKey("Composite", Color.Red, 1, DashStyle.Solid))
      DefaultSeriesByKey.Add(New SeriesByKey("AOR", Color.Bisque, 1, DashStyle.Solid))
      DefaultSeriesByKey.Add(New SeriesByKey("POR", Color.BurlyWood, 1, DashStyle.Solid))

      For Each series In DefaultSeriesByKey
        Dim newSeries = FORMGraph.GraphSeriesSwiftNew()
        DirectCast(newSeries.View, SwiftPlotSeriesView).LineStyle.Thickness = series.LineThick
        DirectCast(newSeries.View, SwiftPlotSeriesView).LineStyle.DashStyle = series.LineDashStyle
        DirectCast(newSeries.View, SwiftPlotSeriesView).Color = series.LineColor
        newSeries.LegendText = series.Key
        chart.Series.Add(newSeries)
      Next
    Else
      chart = gr
    End If
    annotation = GrAnnIn

    pnlLines.Visible = False
    loading = True

    cmbShapeStyle.BindEnum(GetType(MarkerKind))
    cmbLineStyle.BindEnum(GetType(DashStyle))
    cmbLineStyle.RENVEVIAList.RemoveAt(0) ' remove none

    cmbShapeStyle.SelectedIndex = 0
    tbLineThick.Value = 1
    cmbShapeStyle.RENVEVIAListSetSelectedItem("Circle", True)
    chkShowMarker.Checked = False

    PaletteEditControl1.PaletteRepository = chart.PaletteRepository
    For Each ctrl As Control In PaletteEditControl1.Controls
      If TypeOf ctrl Is DevExpress.XtraEditors.SimpleButton Then
        ctrl.Visible = False
      End If
    Next

    ' Each row docks Top and is brought to front, so later series stack below earlier ones and the
    ' rows keep chart order; Junctions and hidden series get no row.
    pnlLines.Controls.Clear()
    Dim beginSwiftHeight As Integer
    For n As Integer = 0 To chart.Series.Count - 1
      If (chart.Series(n).Name = "Junctions") Or (chart.Series(n).Visible = False) Then Continue For
      Dim NewFmtUC As New GraphFormat_UC
      beginSwiftHeight = NewFmtUC.Height
      NewFmtUC.Series = chart.Series(n)
      NewFmtUC.SetControlsFromSeries()
      NewFmtUC.Dock = DockStyle.Top
      pnlLines.Controls.Add(NewFmtUC)
      NewFmtUC.BringToFront()
    Next
    ' beginSwiftHeight is the height of the last row created, and stays 0 when no row was added.
    ' For example, 5 rows of height 30 make both panel and visible area 150; 12 rows make the
    ' panel 360 but the visible series area only 90.
    pnlLines.Height = pnlLines.Controls.Count * beginSwiftHeight
    Dim pnlSeriesHeight As Integer
    If pnlLines.Controls.Count > 10 Then
      pnlSeriesHeight = 3 * beginSwiftHeight
    Else
      pnlSeriesHeight = pnlLines.Controls.Count * beginSwiftHeight
    End If
    Me.ClientSize = New System.Drawing.Size(ClientSize.Width, pnlTop.Height + pnlSeriesHeight + pnlSep.Height)

    ' Only the first series decides whether the marker controls show; a swift-plot view hides
    ' them.
    If chart.Series.Count > 0 Then
      If TypeOf chart.Series(0).View Is SwiftPlotSeriesView Then
        Label2.Visible = False
        cmbShapeStyle.Visible = False
        chkShowMarker.Visible = False
        lblMarker.Visible = False
      Else
        Label2.Visible = True
        cmbShapeStyle.Visible = True
        chkShowMarker.Visible = True
        lblMarker.Visible = True
      End If
    End If
    loading = False
    pnlLines.Visible = True
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    UpdateAnnotationStyle()
    Me.Close()
    Return
  End Sub

  ''' <summary>
  ''' pnlPalette is moved from Panel19 into a throwaway form, shown modally, then returned to
  ''' Panel19 before that form is disposed.
  ''' </summary>
  Private Sub btnPalette_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPalette.Click
    frmPallete = New Form
    frmPallete.FormBorderStyle = FormBorderStyle.FixedToolWindow
    frmPallete.ControlBox = False
    frmPallete.Text = "Palette"
    frmPallete.MaximizeBox = False
    frmPallete.Controls.Add(pnlPalette)
    pnlPalette.Top = 0 : pnlPalette.Left = 0
    frmPallete.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
    frmPallete.ClientSize = pnlPalette.Size
    pnlPalette.Visible = True
    ' Without a parent the palette form sits centered above this form and is clamped at 0. For
    ' example, Left 100 and Width 400 with a 200-wide palette gives Left 100 + 200 - 100 = 200.
    If Me.Parent Is Nothing Then
      frmPallete.StartPosition = FormStartPosition.Manual
      frmPallete.Left = Me.Left + Me.Width / 2 - frmPallete.Width / 2
      frmPallete.Top = Me.Top - frmPallete.Height
      If frmPallete.Top < 0 Then frmPallete.Top = 0
      If frmPallete.Left < 0 Then frmPallete.Left = 0
      frmPallete.AutoSize = True
      frmPallete.ControlBox = False
      frmPallete.Text = "Select Palette"
    Else
      frmPallete.StartPosition = FormStartPosition.CenterParent
    End If
    ' Snapshot taken before ShowDialog, so a palette cancel can undo colors already applied by
    ' OnPaletteChanged.
    currentColors.Clear()
    For Each G As GraphFormat_UC In pnlLines.Controls
      currentColors.Add(G.btnLineColor.BackColor)
    Next
    frmPallete.ShowDialog()
    frmPallete.Controls.Remove(pnlPalette)
    pnlPalette.Visible = False
    Panel19.Controls.Add(pnlPalette)
    frmPallete.Dispose()
  End Sub

  Private Sub btnOKPalette_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKPalette.Click
    frmPallete.Close()
  End Sub

  ''' <summary>
  ''' Clears each series color so the palette decides, switches the chart to the chosen palette,
  ''' then copies its entries into each view by series index. The PaletteName is set back to
  ''' "Default" at the end, leaving the explicit colors in place. Junctions takes an entry slot by
  ''' position but is never recolored.
  ''' </summary>
  Private Sub PaletteEditControl1_OnPaletteChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PaletteEditControl1.OnPaletteChanged
    ' loop thru palettes and apply color to chart and controls
    If loading Then Exit Sub

    ' XY diagrams are treated as line views with markers to recolor, and any other diagram as
    ' swift-plot views.
    If TypeOf chart.Diagram Is XYDiagram Then
      For Each s As Series In chart.Series
        If s.Name = "Junctions" Then
        Else
          s.View.Color = Color.Empty
          DirectCast(s.View, LineSeriesView).LineMarkerOptions.Color = Color.Empty
          DirectCast(s.View, LineSeriesView).LineMarkerOptions.BorderColor = Color.Empty
        End If
      Next
      chart.PaletteName = PaletteEditControl1.SelectedPalette.Name
      Dim entries() As PaletteEntry = chart.GetPaletteEntries(chart.Series.Count)
      For n As Integer = 0 To chart.Series.Count - 1
        If chart.Series(n).Name = "Junctions" Then
        Else
          With DirectCast(chart.Series(n).View, LineSeriesView)
            .Color = entries(n).Color
            .LineMarkerOptions.Color = entries(n).Color
            .LineMarkerOptions.BorderColor = entries(n).Color
            .LineMarkerOptions.FillStyle.FillMode = FillMode.Solid
          End With
        End If
      Next
      ' Rows re-read their series so their color buttons show the new palette.
      For n As Integer = 0 To pnlLines.Controls.Count - 1
        Dim UC As GraphFormat_UC = pnlLines.Controls.Item(n)
        UC.SetControlsFromSeries()
      Next
    Else
      For Each s As Series In chart.Series
        If s.Name = "Junctions" Then
        Else
          s.View.Color = Color.Empty
        End If
      Next
      chart.PaletteName = PaletteEditControl1.SelectedPalette.Name
      Dim entries() As PaletteEntry = chart.GetPaletteEntries(chart.Series.Count)
      For n As Integer = 0 To chart.Series.Count - 1
        If chart.Series(n).Name = "Junctions" Then
        Else
          With DirectCast(chart.Series(n).View, SwiftPlotSeriesView)
            .Color = entries(n).Color
          End With
        End If
      Next
      For n As Integer = 0 To pnlLines.Controls.Count - 1
        Dim UC As GraphFormat_UC = pnlLines.Controls.Item(n)
        UC.SetControlsFromSeries()
      Next
    End If
    chart.PaletteName = "Default"
  End Sub

  Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
    ' Resets the chart series through FORMGraph and reloads every row from it. Setting
    ' tbLineThick.Value in code raises ValueChanged, not Scroll, so the rows are not overwritten
    ' with 2.
    FORMGraph.GraphReset(Graph_UC.GraphAreaEnum.Series)
    For Each G As GraphFormat_UC In pnlLines.Controls
      G.SetControlsFromSeries()
    Next
    tbLineThick.Value = 2
    lblLineThick.Text = 2
  End Sub

  Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
    ' Only the rows are reset here; their own Reset decides what happens to the series.
    For Each G As GraphFormat_UC In pnlLines.Controls
      G.Reset()
    Next
    tbLineThick.Value = 2
    lblLineThick.Text = 2
  End Sub

  Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
    ' Reverts every row and closes without touching the annotation.
    For Each G As GraphFormat_UC In pnlLines.Controls
      G.Reset()
    Next
    Close()
  End Sub

  Private Sub btnCancelPalette_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelPalette.Click
    ' Closing lets ShowDialog in btnPalette_Click return. Colors are restored by row index and
    ' assume pnlLines still has the rows it had when the snapshot was taken.
    frmPallete.Close()
    Dim UC As GraphFormat_UC
    For n As Integer = 0 To pnlLines.Controls.Count - 1
      UC = pnlLines.Controls.Item(n)
      UC.ResetColorOnly(currentColors(n))
    Next
  End Sub

  Friend Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
  End Sub

  Private Sub GraphFmtSeries_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Enter triggers OK only when the user preference asks for it.
    If GeneralPref.EnterToCloseForm Then
      Me.AcceptButton = btnOK
    Else
      Me.AcceptButton = Nothing
    End If
    SetFonts(Me)
  End Sub

  Private Sub tbLineThick_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLineThick.ValueChanged
    lblLineThick.Text = tbLineThick.Value
  End Sub

  Private Sub cmbLineStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLineStyle.SelectedIndexChanged
    If Not loading Then
      For Each G As GraphFormat_UC In pnlLines.Controls
        G.cmbLineStyle.SelectedIndex = cmbLineStyle.SelectedIndex
      Next
    End If
  End Sub

  ''' <summary>
  ''' Scroll fires only on user interaction, so only dragging the bar pushes the thickness to every
  ''' row.
  ''' </summary>
  Private Sub tbLineThick_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles tbLineThick.Scroll
    If Not loading Then
      For Each G As GraphFormat_UC In pnlLines.Controls
        G.tbLineThick.Value = tbLineThick.Value
      Next
    End If
  End Sub

  Private Sub chkShowMarker_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowMarker.CheckedChanged
    If Not loading Then
      For Each G As GraphFormat_UC In pnlLines.Controls
        G.chkShowMarker.Checked = chkShowMarker.Checked
      Next
    End If
  End Sub

  Private Sub cmbShapeStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShapeStyle.SelectedIndexChanged
    If Not loading Then
      For Each G As GraphFormat_UC In pnlLines.Controls
        G.cmbShapeStyle.SelectedIndex = cmbShapeStyle.SelectedIndex
      Next
    End If
  End Sub

  ''' <summary>
  ''' Does nothing without an annotation or while loading. Each row's style is fetched by the index
  ''' of its series in chart.Series, so rows skipped for Junctions or hidden series do not shift the
  ''' indexes. Color, thickness, dash style and title are set on the returned style. Setting style
  ''' to Nothing only clears the local variable.
  ''' </summary>
  Private Sub UpdateAnnotationStyle()
    If annotation Is Nothing Then Return

    If Not loading Then
      ' Each row's style is looked up by the position of the row's own series in the chart.
      For Each G As GraphFormat_UC In pnlLines.Controls

        Dim style As GraphAnnotation.SeriesStyle = annotation.PreviouslyUsedStyleBySeriesIndex(chart.Series.IndexOf(G.Series))
        style.Color = G.btnLineColor.BackColor
        style.Thickness = G.tbLineThick.Value
        style.DashStyle = CType(G.cmbLineStyle.RENVEVIAListSelectedValue(), DashStyle)
        style.Title = G.txtLegendText.Text
        style = Nothing
      Next
    End If
  End Sub
End Class
