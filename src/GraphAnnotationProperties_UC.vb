' A user control that edits one or more graph annotations at once through a DevExpress property
' grid. Initialize must be called with the annotation array before the control is used. It stores
' that array, binds it to the grid, attaches custom editors to named rows, fills the junction and
' pipe lookup lists, and sets default editors for the active view style. Each cell edit reapplies
' properties to every selected annotation and marks the model unsaved. The scenario and
' quick-formatting buttons work on the first annotation only, and toggling the grid style re-runs
' Initialize.
Imports DevExpress.XtraCharts
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Utils

Public Class GraphAnnotationProperties_UC
    Inherits System.Windows.Forms.UserControl
    Dim RowImage As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow

    Friend Property CurrentAnnotations() As Annotation()
    ''' <summary>
    ''' The border pen and fill brush are created once with the control and reused by every
    ''' custom-draw call.
    ''' </summary>
    Dim borderpen As New Pen(New SolidBrush(Color.FromArgb(171, 171, 171)))
    Dim FillBrush As New SolidBrush(SystemColors.Control)
    Public Sub New()
        InitializeComponent()
        ' The height starts at 900 and is capped at 90% of the primary screen height. For example,
        ' on a 768-pixel screen, 768 * 0.9 = 691.2, which is converted to the Integer height 691.
        Me.Height = 900
        If Screen.PrimaryScreen.Bounds.Height < Me.Height Then
            Me.Height = Screen.PrimaryScreen.Bounds.Height * 0.9
        End If
        Me.Width = 400
        Me.BackColor = Color.White
    End Sub

    Private Sub AnnotationPropertyEditor_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        Me.mDefaultApp.Text = "Load " & AppName & " Default"
        ' The memo popup is given a minimum width equal to the control's width so it spans the
        ' panel. UpdateTextDropDown repeats this after each Initialize.
        RepositoryItemMemoExEdit1.PopupFormMinSize = New Size(Me.Width, 100)
    End Sub

    Friend Sub Initialize(ByVal annot As Annotation())
        ' The selection is cleared before the new array is bound. chkGrid_CheckedChanged relies on
        ' this when it passes the same array back after switching views.
        PropertyGridControl1.SelectedObjects = Nothing
        Me.CurrentAnnotations = annot
        PropertyGridControl1.SelectedObjects = annot

        Dim categoryrow As DevExpress.XtraVerticalGrid.Rows.CategoryRow

        ' Rows named here only exist once the selected objects are bound above, so these lookups
        ' must follow that assignment. The code assumes each named row is present.
        Dim RowBorderThickness As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow = Me.PropertyGridControl1.GetRowByName("rowBorderThickness")
        RowBorderThickness.Properties.RowEdit = RepositoryItemTrackBar1

        Dim RowScenarios As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow = Me.PropertyGridControl1.GetRowByName("rowScenarios")
        RowScenarios.Properties.RowEdit = Me.RepositoryItemButtonEdit2
        ' This editor serves the quick-formatting row below. Typing is disabled so the row can
        ' only be used through its button.
        RepositoryItemButtonEdit1.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor

        Dim RowQuickFormatting As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow = Me.PropertyGridControl1.GetRowByName("rowQuickFormatting")
        RowQuickFormatting.Properties.RowEdit = RepositoryItemButtonEdit1
        ' The quick-formatting category is hidden when several annotations are selected, because
        ' its button handler formats only CurrentAnnotations(0).
        If CurrentAnnotations.Count > 1 Then
            RowQuickFormatting.ParentRow.Visible = False
        End If
        ' The lookup list maps each junction's JctIndex to its display name, sorted by index and
        ' covering indices 1 to MaxJctIndex. A duplicate JctIndex would make Add throw, and a zero
        ' maximum leaves the list empty.
        Dim JctIndexObjs = New SortedDictionary(Of Integer, String)
        For i = 1 To MaxJctIndex
            JctIndexObjs.Add(JctObj(i).JctIndex, JctObj(i).NumberAndName(True, 1, False))
        Next
        RepositoryItemLookUpEdit1.DataSource = JctIndexObjs

        Dim PipeIndex = New SortedDictionary(Of Integer, String)
        For i = 1 To MaxPipeIndex
            PipeIndex.Add(PipeObj(i).PipeIndex, PipeObj(i).NumberAndName(True, 1, False))
        Next
        RepositoryItemLookUpEdit2.DataSource = PipeIndex

        ' Both view styles reset the default editors and use the color picker for Color values.
        ' Only the non-classic view also uses the check editor for Boolean values.
        If PropertyGridControl1.ActiveViewType = PropertyGridView.Classic Then
            Me.Padding = New Padding(0, 0, 0, 0)
            Me.PropertyGridControl1.DefaultEditors.Clear()
            Me.PropertyGridControl1.DefaultEditors.AddRange(New DevExpress.XtraVerticalGrid.Rows.DefaultEditor() {
            New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Color), Me.RepositoryItemColorPickEdit1)})

        Else
            Me.Padding = New Padding(0, 0, 0, 0)
            Me.PropertyGridControl1.DefaultEditors.Clear()
            Me.PropertyGridControl1.DefaultEditors.AddRange(New DevExpress.XtraVerticalGrid.Rows.DefaultEditor() {
            New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Color), Me.RepositoryItemColorPickEdit1),
            New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Boolean), Me.RepositoryItemCheckEdit1)})
        End If
        UpdateTextDropDown()

    End Sub

    Sub UpdateTextDropDown()
        ' Any exception raised while setting the popup size is caught and ignored.
        Try
            RepositoryItemMemoExEdit1.PopupFormMinSize = New Size(Me.Width, 100)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PropertyGridControl1_CellValueChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs) Handles PropertyGridControl1.CellValueChanged
        ' Each annotation is cast to GraphAnnotation, so any other Annotation type would throw
        ' here. Properties are applied first and the views invalidated afterward so the redraw
        ' shows the new values.
        For Each annot In CurrentAnnotations
            DirectCast(annot, GraphAnnotation).GraphAnnotationUI.ApplyProperties()
            annot.GoAnnotation.InvalidateViews()
        Next
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
    End Sub

    Private Sub PgAlphabeticalCheckButton1_Click(sender As Object, e As EventArgs) Handles PgAlphabeticalCheckButton1.Click
    End Sub

    Private Sub PgCategoryCheckButton1_Click(sender As Object, e As EventArgs) Handles PgCategoryCheckButton1.Click
    End Sub

    Private Sub PropertyGridControl1_CustomDrawRowValueCell(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowValueCellEventArgs) Handles PropertyGridControl1.CustomDrawRowValueCell
        ' Only rows edited with the trackbar, such as border thickness, are custom drawn. Their
        ' value is painted as plain text instead of a slider.
        If e.Row.Properties.RowEdit Is RepositoryItemTrackBar1 Then
            If PropertyGridControl1.ActiveViewType = PropertyGridView.Classic Then
                e.Graphics.DrawString(e.CellValue, Me.Font, Brushes.Black, New Point(e.Graphics.ClipBounds.Location.X, e.Graphics.ClipBounds.Location.Y + 2))
                e.Handled = True
            Else
                Dim b As RectangleF = e.Bounds
                b.Inflate(-1, -1)
                ' In the non-classic view, a grey border is drawn around the cell and the text is
                ' offset 2 pixels right and 4 pixels down.
                e.Graphics.DrawRectangle(borderpen, e.Bounds)

                e.Graphics.DrawString(e.CellValue, Me.Font, Brushes.Black, New Point(e.Bounds.Location.X + 2, e.Bounds.Location.Y + 4))
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub PropertyGridControl1_CustomDrawRowHeaderCell(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowHeaderCellEventArgs) Handles PropertyGridControl1.CustomDrawRowHeaderCell
        ' The classic view keeps the grid's own header drawing. The other view paints headers
        ' itself and marks them handled.
        If PropertyGridControl1.ActiveViewType = PropertyGridView.Classic Then
        Else
            Dim b As RectangleF = e.Bounds
            ' Top-level rows (categories) get a bold caption indented 24 pixels. Nested rows get a
            ' control-colored fill, inset by 1 pixel, with the caption split into words.
            If e.Row.Level = 0 Then
                Using boldFont As New Font(Me.Font, FontStyle.Bold)
                    e.Graphics.DrawString(e.Caption, boldFont, Brushes.Black, New Point(e.Bounds.Location.X + 24, e.Bounds.Location.Y + 2))
                End Using
            Else
                b.Inflate(-1, -1)
                e.Graphics.FillRectangle(FillBrush, b)
                e.Graphics.DrawString(SplitCamelCase(e.Caption), Me.Font, Brushes.Black, New Point(e.Bounds.Location.X + 2, e.Bounds.Location.Y + 6))
            End If
            e.Handled = True
        End If
    End Sub

    Friend Function SplitCamelCase(input As String) As String
        ' A space is inserted before every capital letter and the outer spaces are trimmed. For
        ' example, "BorderThickness" becomes "Border Thickness" and "XAxisTitle" becomes "X Axis
        ' Title".
        Return System.Text.RegularExpressions.Regex.Replace(input, "([A-Z])", " $1", System.Text.RegularExpressions.RegexOptions.Compiled).Trim()
    End Function
    Private Sub chkGrid_CheckedChanged(sender As Object, e As EventArgs) Handles chkGrid.CheckedChanged
        ' The grid is unbound before the view type changes. Initialize then rebinds it and
        ' rebuilds the default editors, which differ per view.
        PropertyGridControl1.SelectedObjects = Nothing
        If chkGrid.Checked Then
            PropertyGridControl1.ActiveViewType = PropertyGridView.Classic
            PropertyGridControl1.LookAndFeel.UseDefaultLookAndFeel = True
        Else
            PropertyGridControl1.ActiveViewType = PropertyGridView.Office
            PropertyGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        End If
        Initialize(CurrentAnnotations)
    End Sub

    Private Sub PropertyGridControl1_CustomPropertyDescriptors(sender As Object, e As Events.CustomPropertyDescriptorsEventArgs) Handles PropertyGridControl1.CustomPropertyDescriptors
        ' Automatic sorting is turned off so the grid keeps the order produced by Sort. The listed
        ' names come first in that order, and the remaining properties follow the collection's
        ' default sort.
        Me.PropertyGridControl1.OptionsBehavior.PropertySort = PropertySort.NoSort 'possibly base on a ui or option setting
        e.Properties = e.Properties.Sort(New String() {"Name", "Title", "TitleFont", "TitleShow", "LegendShow", "TextColor", "AxisTitleFont", "XAxisTitle", "XAxisShow", "Y1AxisText", "Y1AxisShow", "Y2AxisTitle", "Y2AxisShow", "XMinimum", "XMaximum", "Y1Minimum", "Y1Maximum", "Y2Minimum", "Y2Maximum"})

    End Sub

    Private Sub RepositoryItemButtonEdit2_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEdit2.ButtonPressed
        ' Scenario editing is ignored when several annotations are selected.
        If CurrentAnnotations.Count > 1 Then Return
        ' ScenarioMgr's selection is shared state. It is seeded from the annotation, edited by the
        ' dialog, read back here, and cleared on both the cancel and OK paths.
        ScenarioMgr.ClearSelectedScenarios()
        ' A setting of All selects scenarios 1 to NumScenarios. Otherwise, each stored scenario
        ' path is mapped back to its scenario index.
        If CurrentAnnotations(0).ShowInAllScenarios = AllScenarios.All Then
            Dim NumScen = ScenarioMgr.NumScenarios
            For i = 1 To NumScen
                ScenarioMgr.AddToSelectedScenarios(i)
            Next
        Else
            If CurrentAnnotations(0).NumScenariosShown > 0 Then
                For i = 1 To CurrentAnnotations(0).NumScenariosShown
                    ScenarioMgr.AddToSelectedScenarios(ScenarioMgr.GetScenarioIndex(CurrentAnnotations(0).ScenarioPathName(i)))
                Next
            End If
        End If
        Dim ScenariosResult As DialogResult
        Using ScenariosDialog As New SelectScenario_Form
            ScenariosResult = ScenariosDialog.ShowDialog(Me)
        End Using
        ' On cancel the annotation's scenario settings are left untouched.
        If ScenariosResult = DialogResult.Cancel Then
            ScenarioMgr.ClearSelectedScenarios()
            Exit Sub
        End If
        'copy selected scenarios to streams; first clear existing setting in stream
        CurrentAnnotations(0).ClearAllScenarios()
        ' Choosing every scenario is stored as All with a count of 0 rather than as a path list.
        ' For example, 3 of 3 selected gives All, while 2 of 3 gives None plus two added paths.
        If ScenarioMgr.NumberOfSelectedScenarios = ScenarioMgr.NumScenarios Then
            CurrentAnnotations(0).ShowInAllScenarios = AllScenarios.All
            CurrentAnnotations(0).NumScenariosShown = 0
        Else
            CurrentAnnotations(0).ShowInAllScenarios = AllScenarios.None
            For ai = 1 To ScenarioMgr.NumberOfSelectedScenarios
                CurrentAnnotations(0).AddScenario((ScenarioMgr.Scenario(ScenarioMgr.SelectedScenarios(ai)).FullPath))
            Next
        End If
        'reset flags for selected scenarios
        ScenarioMgr.ClearSelectedScenarios()
        ' Layers are reapplied so the annotation's visibility follows its new scenario settings.
        Workspace_Layers_Module.ApplyPipeAndJunctionLayersStandard()
    End Sub

    Private Sub RepositoryItemButtonEdit1_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEdit1.ButtonPressed
        ' The formatter needs a chart with at least one series. Otherwise the user is told to
        ' generate the graph first.
        If DirectCast(CurrentAnnotations(0), GraphAnnotation).GraphAnnotationUI.Chart.Series.Count > 0 Then
            Dim GraphFormatSeriesform As New GraphFormatSeries_Form
            GraphFormatSeriesform.StartPosition = FormStartPosition.CenterParent
            GraphFormatSeriesform.SetSeries(DirectCast(CurrentAnnotations(0), GraphAnnotation).GraphAnnotationUI.Chart, DirectCast(CurrentAnnotations(0), GraphAnnotation))
            ' The form is shown modally and disposed after it closes. The chart properties are
            ' then reapplied so the formatting takes effect.
            GraphFormatSeriesform.ShowDialog()
            GraphFormatSeriesform.Dispose()
            DirectCast(CurrentAnnotations(0), GraphAnnotation).GraphAnnotationUI.ApplyProperties()
        Else
            ShowMessage("There is no data to format. Specify a Graph Definition and Generate first.", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        ' Opens the help entry for graph annotations.
        HelpSource.HelpLinks(HelpSource.HelpEnum.GraphAnnotation).OpenHelpFile()
    End Sub
End Class
