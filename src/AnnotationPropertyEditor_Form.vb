''' <summary>
''' Edits the properties of one or more Annotation objects in a DevExpress property grid, choosing
''' an editor for each row and pushing every change back to the annotations' diagram views.
''' Initialize is the central step: it binds the array to the grid, assigns track-bar, button, memo,
''' image-combo and lookup editors by row name, and hides or disables rows that apply only to a
''' single annotation. The view toggle, the default-loading menu items and the shape glyph button
''' all clear the grid and call Initialize again to rebuild it. CurrentAnnotations is the state
''' every handler shares, so Initialize must run before any edit arrives. Value-change handlers post
''' the editor, invalidate each annotation's views and mark the model unsaved, while the draw
''' handlers repaint headers and track-bar cells.
''' </summary>
Public Class AnnotationPropertyEditor_Form
    ''' <summary>
    ''' Set only by Initialize. Several handlers treat element 0 as the single annotation being
    ''' edited, and the rest loop over the whole array.
    ''' </summary>
    Friend Property CurrentAnnotations As Annotation()
    ''' <summary>
    ''' Kept as a field so the key handlers and the file dialog can compare it with the focused row
    ''' and write the image path without looking the row up again.
    ''' </summary>
    Dim RowImage As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Me.Height = 900
        'If the height of the form would exceed the height of the screen, set the height to 90% of the height of the screen.
        If Screen.PrimaryScreen.Bounds.Height < Height Then
            ' For example, on a screen 768 pixels tall the height becomes 768 * 0.9 = 691.2, which
            ' is stored as 691.
            Height = Screen.PrimaryScreen.Bounds.Height * 0.9
        End If
        Me.Width = 400
        Me.BackColor = Color.White

    End Sub
    Private Sub AnnotationPropertyEditor_Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
        mDefaultApp.Text = "Load " & AppName & " Default"
        ' The memo popup is at least as wide as the form and 100 pixels tall. UpdateTextDropDown
        ' reapplies this later.
        RepositoryItemMemoExEdit1.PopupFormMinSize = New System.Drawing.Size(Width, 100)


    End Sub

    Friend Sub Initialize(ByVal annot() As Annotation)
        ' While the lock is read-only the whole form is disabled, so no row can be edited.
        If Lock.GetIsReadOnly Then
            Enabled = False
        Else
            Enabled = True
        End If
        ' The grid is cleared before the new array is bound. This lets the handlers that pass the
        ' same CurrentAnnotations back in get a fresh binding.
        PropertyGridControl1.SelectedObjects = Nothing
        CurrentAnnotations = annot
        PropertyGridControl1.SelectedObjects = annot
        ' For a single annotation with ID 7 the caption reads "Annotation (ID = 7)".
        Dim categoryNameText As DevExpress.XtraVerticalGrid.Rows.CategoryRow = PropertyGridControl1.GetRowByName("category_Name_Text")
        If CurrentAnnotations.Length = 1 Then
            categoryNameText.Properties.Caption = "Annotation (ID = " & CurrentAnnotations(0).ID & ")"
        Else
            categoryNameText.Properties.Caption = "Annotation (Multiple)"
        End If
        ' These three rows share one track-bar item. Its range is set for each row in
        ' FocusedRowChanged when that row gets focus.
        Dim rowLine As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow = PropertyGridControl1.GetRowByName("rowBorderThickness")
        rowLine.Properties.RowEdit = RepositoryItemTrackBar1
        rowLine = PropertyGridControl1.GetRowByName("rowArrowSize")
        rowLine.Properties.RowEdit = RepositoryItemTrackBar1
        rowLine = PropertyGridControl1.GetRowByName("rowLineThickness")
        rowLine.Properties.RowEdit = RepositoryItemTrackBar1

        RowImage = PropertyGridControl1.GetRowByName("rowImage")
        RowImage.Properties.RowEdit = RepositoryItemButtonEdit1
        rowLine = PropertyGridControl1.GetRowByName("rowScenarios")
        rowLine.Properties.RowEdit = RepositoryItemButtonEdit2
        'If there are multiple annotations, hide the rowScenarios row because it is not applicable for multiple objects
        If annot.Count > 1 Then
            ' The parent row is hidden, not just the scenarios row itself.
            rowLine.ParentRow.Visible = False
        End If
        rowLine = PropertyGridControl1.GetRowByName("rowText")
        rowLine.Properties.RowEdit = RepositoryItemMemoExEdit1
        rowLine = PropertyGridControl1.GetRowByName("rowShape")
        rowLine.Properties.RowEdit = RepositoryItemImageComboBox1

        ' AddEnum appends items, so the list is cleared first. Without this, each repeated
        ' Initialize call would add the shape entries again.
        RepositoryItemImageComboBox1.Items.Clear()
        RepositoryItemImageComboBox1.AddEnum(GetType(Annotation.AnnotationShapeEnum))
        'If the user creates a new junction while the pipe editor is open, the new 
        'junctions will not appear in the list until the form is closed and reopened
        '1. Same junction numbering and naming as in junction reports
        'Fill lookup dictionary for pipe and junction tags:
        'Fill junction dictionary:
        Dim data1 As New SortedDictionary(Of Integer, String)
        ' Objects are indexed from 1 to the maximum index, and each one is keyed by its own index.
        ' SortedDictionary.Add throws on a duplicate key, so these indexes must be unique. The
        ' lists are built only here, so objects added later appear only after the next Initialize.
        For i As Integer = 1 To MaxJctIndex
            data1.Add(JctObj(i).JctIndex, JctObj(i).NumberAndName(True, 1, False))
        Next
        RepositoryItemLookUpEdit1.DataSource = data1
        'Fill pipe dictionary:
        Dim data2 As New SortedDictionary(Of Integer, String)
        For i As Integer = 1 To MaxPipeIndex
            data2.Add(PipeObj(i).PipeIndex, PipeObj(i).NumberAndName(True, 1, False))
        Next
        RepositoryItemLookUpEdit2.DataSource = data2

        rowLine = PropertyGridControl1.GetRowByName("rowAnchorObjectTag")
        ' For one annotation, the anchor tag editor follows the anchor type: the junction lookup,
        ' the pipe lookup, or no editor for a workspace anchor. With several annotations the row
        ' loses its editor and is disabled.
        If CurrentAnnotations.Length = 1 Then
            Select Case CurrentAnnotations(0).AnchorType
                Case Annotation.AnnotationAnchorTypeEnum.Junction
                    rowLine.Properties.RowEdit = RepositoryItemLookUpEdit1
                Case Annotation.AnnotationAnchorTypeEnum.Pipe
                    rowLine.Properties.RowEdit = RepositoryItemLookUpEdit2
                Case Annotation.AnnotationAnchorTypeEnum.Workspace
                    rowLine.Properties.RowEdit = Nothing
            End Select
        Else   'multiple annotations selected
            rowLine.Properties.RowEdit = Nothing
            rowLine.Enabled = False
        End If
        rowLine = PropertyGridControl1.GetRowByName("rowAnchorType")
        If CurrentAnnotations.Length = 1 Then
            rowLine.Enabled = True
        Else   'multiple annotations selected
            rowLine.Enabled = False
        End If


        ' The Classic view gets only the colour-picker default editor. Other views also get the
        ' check editor for Boolean properties.
        If PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Classic Then
            Padding = New Padding(0, 0, 0, 0)
            PropertyGridControl1.DefaultEditors.Clear()
            PropertyGridControl1.DefaultEditors.AddRange(New DevExpress.XtraVerticalGrid.Rows.DefaultEditor() {
                                        New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Color), RepositoryItemColorPickEdit1)})
        Else
            Padding = New Padding(0, 0, 0, 0)
            PropertyGridControl1.DefaultEditors.Clear()
            PropertyGridControl1.DefaultEditors.AddRange(New DevExpress.XtraVerticalGrid.Rows.DefaultEditor() {
                                        New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Color), RepositoryItemColorPickEdit1),
                                        New DevExpress.XtraVerticalGrid.Rows.DefaultEditor(GetType(Boolean), RepositoryItemCheckEdit1)
                                    })
        End If
        UpdateTextDropDown()
    End Sub
#Region "Event Handlers"
    Private Sub PropertyGridControl1_FocusedRowChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.FocusedRowChangedEventArgs) Handles PropertyGridControl1.FocusedRowChanged
        ' The track-bar item is shared, so its range is reapplied each time focus moves. Border
        ' thickness, arrow size and line thickness get 1–20, corner radius gets 1–40, and any
        ' other row gets 1–100.
        If e.Row Is Nothing Then Exit Sub
        Select Case e.Row.Name.ToLower
            Case "rowborderthickness"
                RepositoryItemTrackBar1.Minimum = 1
                RepositoryItemTrackBar1.Maximum = 20
            Case "rowcornerradius"
                RepositoryItemTrackBar1.Minimum = 1
                RepositoryItemTrackBar1.Maximum = 40
            Case "rowarrowsize"
                RepositoryItemTrackBar1.Minimum = 1
                RepositoryItemTrackBar1.Maximum = 20
            Case "rowlinethickness"
                RepositoryItemTrackBar1.Minimum = 1
                RepositoryItemTrackBar1.Maximum = 20
            Case Else
                RepositoryItemTrackBar1.Minimum = 1
                RepositoryItemTrackBar1.Maximum = 100
        End Select
        If CurrentAnnotations Is Nothing Then Exit Sub
        ' The anchor tag editor is reassigned on every focus change. An AnchorType changed in the
        ' grid therefore gets its matching lookup once the user moves to another row.
        Dim rowLine As DevExpress.XtraVerticalGrid.Rows.PGridEditorRow = PropertyGridControl1.GetRowByName("rowAnchorObjectTag")
        If CurrentAnnotations.Length = 1 Then
            Select Case CurrentAnnotations(0).AnchorType
                Case Annotation.AnnotationAnchorTypeEnum.Junction
                    rowLine.Properties.RowEdit = RepositoryItemLookUpEdit1
                Case Annotation.AnnotationAnchorTypeEnum.Pipe
                    rowLine.Properties.RowEdit = RepositoryItemLookUpEdit2
                Case Annotation.AnnotationAnchorTypeEnum.Workspace
                    rowLine.Properties.RowEdit = Nothing
            End Select
        End If
    End Sub

    Private Sub PropertyGridControl1_CustomDrawRowValueCell(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowValueCellEventArgs) Handles PropertyGridControl1.CustomDrawRowValueCell
        ' Track-bar cells are painted as the plain text of their value. The Classic view draws at
        ' the clip origin; other views also draw a grey border.
        If e.Row.Properties.RowEdit Is RepositoryItemTrackBar1 Then
            If PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Classic Then
                e.Graphics.DrawString(CStr(e.CellValue), Me.Font, Brushes.Black, New Point(CInt(e.Graphics.ClipBounds.Location.X), CInt(e.Graphics.ClipBounds.Location.Y + 2)))
                e.Handled = True
            Else
                Dim newBounds As RectangleF = e.Bounds
                newBounds.Inflate(-1, -1)
                e.Graphics.DrawRectangle(borderpen, e.Bounds)
                e.Graphics.DrawString(CStr(e.CellValue), Me.Font, Brushes.Black, New Point(e.Bounds.Location.X + 2, e.Bounds.Location.Y + 4))
                e.Handled = True
            End If
        End If
    End Sub

    Private borderpen As New Pen(New SolidBrush(Color.FromArgb(171, 171, 171)))
    ' Brush for fill - using System Color for Control
    Private FillBrush As New SolidBrush(SystemColors.Control)

    Private Sub PropertyGridControl1_CustomDrawRowHeaderCell(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CustomDrawRowHeaderCellEventArgs) Handles PropertyGridControl1.CustomDrawRowHeaderCell
        ' The Classic view keeps the grid's own header painting.
        If PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Classic Then Exit Sub
        Dim newBounds As RectangleF = e.Bounds
        ' Top-level rows get a bold caption indented 24 pixels. Nested rows get a filled
        ' background and a caption split at capital letters.
        If e.Row.Level = 0 Then
            Using boldFont As New System.Drawing.Font(Font, FontStyle.Bold)
                e.Graphics.DrawString(e.Caption, boldFont, Brushes.Black, New Point(e.Bounds.Location.X + 24, e.Bounds.Location.Y + 2))
            End Using
        Else
            newBounds.Inflate(-1, -1)
            e.Graphics.FillRectangle(FillBrush, newBounds)
            e.Graphics.DrawString(SplitCamelCase(e.Caption), Me.Font, Brushes.Black, New Point(e.Bounds.Location.X + 2, e.Bounds.Location.Y + 6))
        End If
        e.Handled = True
    End Sub
    Private Sub PropertyGridControl1_CellValueChanging(ByVal sender As System.Object, ByVal e As DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs) Handles PropertyGridControl1.CellValueChanging
        ' Non-text values such as track-bar, colour and check values are posted while they change,
        ' so the diagram updates as the user drags or picks.
        If TypeOf e.Value Is String Then Exit Sub 'textual values are posted when the edit is finished
        PropertyGridControl1.PostEditor()
        InvalidateViews()
    End Sub

    Private Sub PropertyGridControl1_CellValueChanged(sender As Object, e As DevExpress.XtraVerticalGrid.Events.CellValueChangedEventArgs) Handles PropertyGridControl1.CellValueChanged
        PropertyGridControl1.PostEditor()
        ' Display the changes.
        InvalidateViews()
        ' Turning the line on adds each annotation's line to the workspace diagram selection.
        If e.Row.Name = "rowLineShow" Then
            If e.Row.Properties.Value = True Then
                For Each annot As Annotation In CurrentAnnotations
                    FORMWorkspace.DiagramWS.Selection.Add(annot.GoAnnotation.Line)
                Next
            End If
        End If
        UpdateTextDropDown()
        ' The model is marked unsaved without erasing output.
        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
    End Sub
    Public Sub UpdateTextDropDown()
        Try
            RepositoryItemMemoExEdit1.PopupFormMinSize = New System.Drawing.Size(Width, 100)
        Catch ex As Exception
            'Sometimes, the control will have the focus while the memo dropdown is being shown,
            'so setting the size at this time will cause an error. If not, moving onto the next section of code will work fine.
        End Try
    End Sub

    Private Sub RepositoryItemButtonEdit1_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEdit1.ButtonPressed
        Dim dlgOpen As New OpenFileDialog()
        ' The current path fills in the dialog's file name.
        dlgOpen.FileName = Convert.ToString(RowImage.Properties.Value)  ' default file name
        dlgOpen.Multiselect = False
        dlgOpen.Filter = "Images (*.jpg;*.png)|*.jpg;*.png|Bitmaps (*.bmp)|*.bmp|All files (*.*)|*.*"
        If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
            RowImage.Properties.Value = dlgOpen.FileName
        End If
        ' The editor is posted and the views are invalidated whether or not a file was chosen.
        PropertyGridControl1.PostEditor()
        ' Display the changes.
        InvalidateViews()

    End Sub
    Private Sub RepositoryItemButtonEdit2_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemButtonEdit2.ButtonPressed
        Dim form_2 As SelectScenario_Form = New SelectScenario_Form
        ' Scenario choice applies to one annotation only, so the dialog is disposed unused when
        ' several are selected.
        If CurrentAnnotations.Count > 1 Then
            form_2.Dispose()
            Exit Sub
        End If

        ' The ScenarioMgr selection passes state to and from SelectScenario_Form. It is seeded
        ' from the annotation: every scenario when ShowInAllScenarios is nonzero, otherwise the
        ' index of each stored scenario path.
        ScenarioMgr.ClearSelectedScenarios()
        'Use CurrentAnnotations(0) instead of CurrentAnnotation when dealing with multiple entities
        If CurrentAnnotations(0).ShowInAllScenarios <> 0 Then
            For i As Integer = 1 To ScenarioMgr.NumScenarios
                ScenarioMgr.AddToSelectedScenarios(i)
            Next i
        ElseIf CurrentAnnotations(0).NumScenariosShown > 0 Then
            For i As Integer = 1 To CurrentAnnotations(0).NumScenariosShown
                ScenarioMgr.AddToSelectedScenarios(ScenarioMgr.GetScenarioIndex((CurrentAnnotations(0).ScenarioPathName(i))))
            Next i
        End If
        Dim dlgResult As DialogResult = form_2.ShowDialog(Me)
        form_2.Dispose()

        If dlgResult = vbCancel Then
            ScenarioMgr.ClearSelectedScenarios()
            Exit Sub
        End If
        ' If every scenario was selected (for example 3 of 3), the annotation is stored as shown
        ' in all, with -1 and no listed scenarios. Otherwise the flag is 0 and the full path of
        ' each selected scenario is added.
        CurrentAnnotations(0).ClearAllScenarios()
        If ScenarioMgr.NumberOfSelectedScenarios = ScenarioMgr.NumScenarios Then
            CurrentAnnotations(0).ShowInAllScenarios = -1 'TriState.True
            CurrentAnnotations(0).NumScenariosShown = 0
        Else
            CurrentAnnotations(0).ShowInAllScenarios = 0 'TriState.False
            For i As Integer = 1 To ScenarioMgr.NumberOfSelectedScenarios
                CurrentAnnotations(0).AddScenario(ScenarioMgr.Scenario(ScenarioMgr(i)).FullPath)
            Next i
        End If
        ' The shared selection is cleared again after use. Layers are then reapplied so the
        ' annotation's visibility follows its new scenarios.
        ScenarioMgr.ClearSelectedScenarios()
        ApplyPipeAndJunctionLayersStandard()
    End Sub

    ''' <summary>
    ''' Called after each posted change so every edited annotation repaints in the diagram.
    ''' </summary>
    Sub InvalidateViews()
        For Each annot As Annotation In CurrentAnnotations
            annot.GoAnnotation.InvalidateViews()
        Next
    End Sub
    Private Sub PropertyGridControl1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PropertyGridControl1.KeyPress
        ' Typed keys are swallowed on the image row. The path can then change only through the
        ' file dialog or the Delete key.
        If PropertyGridControl1.FocusedRow Is RowImage Then
            e.Handled = True
        End If
    End Sub
    Private Sub PropertyGridControl1_EditorKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PropertyGridControl1.EditorKeyDown
        If PropertyGridControl1.FocusedRow Is RowImage Then
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub RepositoryItemButtonEdit1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RepositoryItemButtonEdit1.KeyDown
        ' Delete clears the image path. The editor is then posted like any other change.
        If e.KeyCode = Keys.Delete Then
            RowImage.Properties.Value = ""
        End If
        ' Post any changes back to the grid.
        PropertyGridControl1.PostEditor()
        ' Display the changes.
        InvalidateViews()
    End Sub
    Private Sub chkGrid_CheckedChanged(sender As Object, e As EventArgs) Handles chkGrid.CheckedChanged
        ' The editors and default editors depend on the view type, so the grid is cleared, the
        ' view switched and Initialize called to rebuild everything.
        PropertyGridControl1.SelectedObjects = Nothing
        If chkGrid.Checked Then
            PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Classic
            PropertyGridControl1.LookAndFeel.UseDefaultLookAndFeel = True
        Else
            PropertyGridControl1.ActiveViewType = DevExpress.XtraVerticalGrid.PropertyGridView.Office
            PropertyGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
        End If
        Initialize(CurrentAnnotations)

    End Sub
#End Region
    Private Sub RepositoryItemColorPickEdit1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RepositoryItemColorPickEdit1.KeyPress
        'Keep custom colors, but don't allow text input (make it a drop-down only list of options.
        e.Handled = True
    End Sub

    Friend Function SplitCamelCase(input As String) As String
        ' A space is inserted before each capital letter and the leading space trimmed. For
        ' example, "BorderThickness" becomes "Border Thickness", and "ID" becomes "I D".
        Return System.Text.RegularExpressions.Regex.Replace(input, "([A-Z])", " $1", System.Text.RegularExpressions.RegexOptions.Compiled).Trim()
    End Function

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Annotations).OpenHelpFile()
    End Sub

    Private Sub mDefaultSet_Click(sender As Object, e As EventArgs) Handles mDefaultSet.Click
        ' In EXE mode, errors in this handler are skipped.
        If EXE_Mode Then On Error Resume Next
        Dim message As String = "Setting current annotation style as the default will erase all previous user default settings."
        message &= " Are you sure you want to change the annotation user defaults?"
        If ShowMessage(message, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing) = vbYes Then
            ' Only the first annotation's style is written as the user default.
            Write_INI_AnnotDefault(CurrentAnnotations(0).BuildData())
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub RenveviaButtonSplit1_Click(sender As Object, e As EventArgs) Handles RenveviaButtonSplit1.Click
        ' The defaults menu opens directly below the split button.
        mDefault.Show(RenveviaButtonSplit1, 0, RenveviaButtonSplit1.Height)
    End Sub

    Private Sub mDefaultApp_Click(sender As Object, e As EventArgs) Handles mDefaultApp.Click
        ' The False flag asks AnnotationMgr for the application defaults, and the True flag in
        ' mDefaultUser_Click asks for the user defaults. In both handlers the grid is cleared
        ' first and rebuilt by Initialize afterwards.
        PropertyGridControl1.SelectedObjects = Nothing
        For Each annot As Annotation In CurrentAnnotations
            annot = ComponentData.AnnotationMgr.SetDefaults(annot, False)
        Next
        Initialize(CurrentAnnotations)
    End Sub

    Private Sub mDefaultUser_Click(sender As Object, e As EventArgs) Handles mDefaultUser.Click
        PropertyGridControl1.SelectedObjects = Nothing
        For Each annot As Annotation In CurrentAnnotations
            annot = ComponentData.AnnotationMgr.SetDefaults(annot, True)
        Next
        Initialize(CurrentAnnotations)
    End Sub

    Private Sub RepositoryItemImageComboBox1_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemImageComboBox1.ButtonClick
        ' The glyph button makes each annotation square by setting its height to its width; for
        ' example, 120 x 80 becomes 120 x 120. Initialize then reloads the grid so it shows the
        ' new size.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then
            For Each annot As Annotation In CurrentAnnotations
                annot.GoAnnotation.Height = annot.GoAnnotation.Width
            Next
            Initialize(CurrentAnnotations)
        End If
    End Sub

End Class
