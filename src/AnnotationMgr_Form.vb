' Lists the workspace's annotations in a DevExpress TreeList and stores each one's checked state
' as a row for the current workspace layer. SettingsLoad builds one root node per annotation from
' ComponentData.AnnotationMgr, takes each checkbox state from a LayerObject row and stores the
' annotation ID in the node's Tag, which the handlers use to find the annotation again. Check,
' click and cell-change handlers call SettingsSave, which rewrites all of the layer's annotation
' rows and then applies the layers; LoadFlag stops those saves while SettingsLoad is filling the
' list. A click on the scenario column opens a scenario picker that rewrites the annotation's
' scenario list. HoverNode, updated on mouse move, decides both where the scenario-column icon is
' drawn and whether that click opens the picker.
Option Strict On
Option Explicit On 

Imports Northwoods.Go
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' A caller may set CurrentLayerRow before the form loads; otherwise a modal form falls back to the
''' layer with ID 1 in SettingsLoad.
''' </summary>
Friend Class AnnotationMgr_Form

    Private SelectedDynArray As DynamicArray
    ''' <summary>
    ''' Layer whose LayerObject rows hold the checkbox states; SettingsLoad and SettingsSave both
    ''' build their lookups from its LayerID.
    ''' </summary>
    Friend CurrentLayerRow As Workspace_Layers_DS.LayerRow

    ''' <summary>
    ''' True only while SettingsLoad rebuilds the nodes, so check and cell events raised by that
    ''' rebuild return before SettingsSave rewrites the layer rows.
    ''' </summary>
    Private LoadFlag As Boolean = False

    ''' <summary>
    ''' Used by ShowTooltip; the hint it shows does not hide by itself, so MouseLeave hides it.
    ''' </summary>
    Private TTController As New DevExpress.Utils.ToolTipController

    ''' <summary>
    ''' Node under the mouse, or Nothing when the mouse is off every node; kept current by
    ''' MouseMove.
    ''' </summary>
    Private HoverNode As DevExpress.XtraTreeList.Nodes.TreeListNode

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Sets up the annotation list on the treelist
    ''' </summary>
    ''' <param name="AnnotNum">ID of the Annotation to view (0 if all)</param>
    ''' <remarks></remarks>
    Private Sub SettingsLoad(ByRef AnnotNum As Integer)
        Dim i As Integer
        Dim AnnotFromNum As Integer
        Dim AnnotToNum As Integer
        Dim att As Annotation
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim LOR As Workspace_Layers_DS.LayerObjectRow

        ' Runs after Form_Load has made the base-layer link visible, so when a layer was given the
        ' link is hidden again here.
        If CurrentLayerRow Is Nothing Then
            If Modal Then
                CurrentLayerRow = WorkspaceLayersDS.Layer.FindByLayerID(1)
                tbClose.Visible = True
            End If
        Else
            LinkLBL_ViewBaseLayer.Visible = False
        End If
        chk_All.Visible = True

        LoadFlag = True

        'turn off error handler for refreshing
        If EXE_Mode = True Then On Error Resume Next

        If AnnotNum = 0 Then
            AnnotFromNum = 1
            AnnotToNum = ComponentData.AnnotationMgr.NumAnnotations
        Else
            AnnotFromNum = AnnotNum
            AnnotToNum = AnnotNum
        End If

        TreeList_Annotations.BeginUpdate()
        TreeList_Annotations.BeginUnboundLoad()
        TreeList_Annotations.Nodes.Clear() 'need to do this so events (surfacemode change and line type change dont flag usercheck flag)
        With ComponentData.AnnotationMgr
            For i = AnnotFromNum To AnnotToNum
                att = .Annotation(i)
                tn = TreeList_Annotations.Nodes.Add
                'get layerobject for setting checkboxes
                LOR = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag( _
                      CurrentLayerRow.LayerID, 4, att.ID)
                ' With no row for this layer, the value 4 and this annotation ID, the box starts
                ' unchecked; otherwise the stored Visible value is used.
                If LOR Is Nothing Then
                    tn.Checked = False
                Else
                    tn.Checked = LOR.Visible
                End If

                ' An annotation with a blank name is listed by its text, cut to 30 characters; for
                ' example, a 45-character text shows characters 0 to 29. A Nothing text is
                ' replaced with "" on the annotation itself.
                If att.Name.Trim = "" Then
                    If att.Text Is Nothing Then att.Text = ""
                    If att.Text.Length > 30 Then
                        tn.SetValue(cl_Name, att.Text.Substring(0, 30))
                    Else
                        tn.SetValue(cl_Name, att.Text)
                    End If
                Else
                    tn.SetValue(cl_Name, att.Name)
                End If

                ' A pipe anchor with tag 12 shows "P12", and a junction anchor shows "J" plus its
                ' tag. Any other anchor type leaves the cell empty.
                If att.AnchorType = Annotation.AnnotationAnchorTypeEnum.Workspace Then
                    tn.SetValue(cl_Anchor, "Workspace")
                Else
                    If att.AnchorType = Annotation.AnnotationAnchorTypeEnum.Pipe Then
                        tn.SetValue(cl_Anchor, "P" & ToSTR(att.AnchorObjectTag))
                    Else
                        If att.AnchorType = Annotation.AnnotationAnchorTypeEnum.Junction Then
                            tn.SetValue(cl_Anchor, "J" & ToSTR(att.AnchorObjectTag))
                        End If
                    End If
                End If


                ' Graph annotations show their Title in the text column and others show their
                ' Text; both are cut to 30 characters.
                If TypeOf (ComponentData.AnnotationMgr.Annotation(i)) Is GraphAnnotation Then
                    If CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).Title.Length > 30 Then
                        tn.SetValue(cl_Text, CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).Title.Substring(0, 30))
                    Else
                        tn.SetValue(cl_Text, CType(ComponentData.AnnotationMgr.Annotation(i), GraphAnnotation).Title)
                    End If
                Else
                    If att.Text Is Nothing Then att.Text = ""
                    If att.Text.Length > 30 Then
                        tn.SetValue(cl_Text, att.Text.Substring(0, 30))
                    Else
                        tn.SetValue(cl_Text, att.Text)
                    End If
                End If

                ' The Id column holds a kind label, not the ID; the ID itself goes into Tag below.
                If TypeOf (ComponentData.AnnotationMgr.Annotation(i)) Is GraphAnnotation Then
                    tn.SetValue(cl_Id, "Graph Annotation")
                Else
                    tn.SetValue(cl_Id, "Annotation")
                End If
                tn.Tag = att.ID

                ' Must come after Tag is set, because UpdateScenarioCount finds the annotation
                ' through node.Tag.
                UpdateScenarioCount(tn)

                att = Nothing
            Next
        End With

        ' LoadFlag is cleared only after EndUnboundLoad and EndUpdate, so any events raised while
        ' the update ends are still ignored by SettingsSave.
        TreeList_Annotations.EndUnboundLoad()
        TreeList_Annotations.EndUpdate()
        LoadFlag = False
    End Sub
    ''' <summary>
    ''' A ShowInAllScenarios value of -1 shows "All". Otherwise a count of 0 shows "None" and any
    ''' other count shows that number, for example 3 gives "      3"; the leading spaces are part of
    ''' the displayed text.
    ''' </summary>
    Private Sub UpdateScenarioCount(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim annot As Annotation = ComponentData.AnnotationMgr.GetAnnotationByID(CType(node.Tag, Integer))
        Dim NumScenariosAnnotIncludedIn As String = "      All"

        If (annot.ShowInAllScenarios <> -1) Then
            If (annot.NumScenariosShown = 0) Then
                NumScenariosAnnotIncludedIn = "      None"
            Else
                NumScenariosAnnotIncludedIn = "      " & annot.NumScenariosShown
            End If
        End If
        node.SetValue(cl_Scenario, NumScenariosAnnotIncludedIn)

        annot = Nothing
    End Sub
    ''' <summary>
    ''' Each check change made in the list is written to the layer straight away.
    ''' </summary>
    Private Sub TreeList_Annotations_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles TreeList_Annotations.AfterCheckNode
        SettingsSave()
    End Sub
    ''' <summary>
    ''' Rewrites rather than updates. It deletes every LayerObject row of this layer with type value
    ''' 4, then adds one row per root node, using the node's Tag as the annotation ID and its
    ''' Checked state. Annotations that have no node lose their row.
    ''' </summary>
    Public Sub SettingsSave()
        Dim LST() As System.Data.DataRow
        Dim r As Integer
        Dim LOR As Workspace_Layers_DS.LayerObjectRow
        Dim tn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' Skips the whole rewrite while SettingsLoad is filling the tree.
        If LoadFlag = True Then Exit Sub

        Try
            'save settings from annotation mgr & workspace annotations to current workspace layer
            LST = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CurrentLayerRow.LayerID & _
                                                       " and LayerObjectType = " & 4)
            For r = 0 To LST.Length - 1
                LOR = DirectCast(LST(r), Workspace_Layers_DS.LayerObjectRow)
                LOR.Delete() 'delete all layerobject rows for this layer, will readd later in loop below
            Next
            ' Commits the deletions so those rows are gone from the table before the replacement
            ' rows are added.
            WorkspaceLayersDS.AcceptChanges()

            For Each tn In TreeList_Annotations.Nodes
                WorkspaceLayersDS.LayerObject.AddLayerObjectRow(CurrentLayerRow, 4, CInt(tn.Tag), 0, 0, tn.Checked)
            Next
            WorkspaceLayersDS.AcceptChanges()
            ' Runs only after the new rows are committed, so it sees the current check states.
            ApplyPipeAndJunctionLayers()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call HelpLinks(HelpEnum.Annotations).OpenHelpFile
    End Sub

    ''' <summary>
    ''' Settings were already saved as they changed, so OK only marks the model unsaved and closes.
    ''' An existing "erase output required" state is kept, because it is stronger than the state set
    ''' here.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            'Doesn't change state if output already required
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
        Me.Close()
    End Sub

    ''''*********************************************************************/
    '' Function name:	AnnotationManagerForm_KeyDown
    '' Function action:	Form key down events
    ''
    '' 
    Private Sub AnnotationManagerForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        ' F1 is routed to the Help button's handler, so both open the same help entry.
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        'Holding CONTROL DOWN?
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
            KeyCode = 0


        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            'F1
            Call Me.BTN_Help_Click(BTN_Help, New System.EventArgs())
            KeyCode = 0

        End If


    End Sub


    ''' <summary>
    ''' Applies fonts, chooses the modal or docked layout, fills the scenario list and then loads
    ''' every annotation. SettingsLoad must come after the layout step so that its hiding of the
    ''' base-layer link wins.
    ''' </summary>
    Private Sub AnnotationManagerForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call SetFonts(Me)

        'turn off error handler for refreshing
        If EXE_Mode = True Then On Error Resume Next

        ' The modal layout hides AftPanel1, shows the directions text and a close button, and
        ' shrinks the form to a height of 145.
        If Modal = True Then

            AftPanel1.Visible = False
            LBL_Directions.Visible = True
            LinkLBL_ViewBaseLayer.Visible = True
            btnClose.Visible = True
            Me.Height = 145
        Else
            AftPanel1.Visible = True
            LBL_Directions.Visible = False
            LinkLBL_ViewBaseLayer.Visible = True
            btnClose.Visible = False
        End If
        ComponentData.ScenarioMgr.LoadScenariosIntoList(LST_Scenarios, 0)

        LBL_Directions.Text = "In " & AppNameVer & ", Annotations are now incorporated into the Workspace through the Workspace Layers feature set."

        SettingsLoad(0)
    End Sub
    ''' <summary>
    ''' Changes row selection only, not check state; chk_All then applies its check state to the
    ''' selected rows.
    ''' </summary>
    Private Sub tb_All_Click(sender As Object, e As EventArgs) Handles tb_All.Click
        TreeList_Annotations.SelectAll()
    End Sub
    Private Sub tb_None_Click(sender As Object, e As EventArgs) Handles tb_None.Click
        TreeList_Annotations.Selection.Clear()
    End Sub
    ''' <summary>
    ''' The selection is copied first because Selection.Clear empties it. Every root node not in the
    ''' copy is then selected; for example, with A, B and C and only B selected, A and C end up
    ''' selected.
    ''' </summary>
    Private Sub tb_Invert_Click(sender As Object, e As EventArgs) Handles tb_Invert.Click
        Dim selectedNodes As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode

        For Each node In TreeList_Annotations.Selection
            selectedNodes.Add(node)
        Next node
        TreeList_Annotations.Selection.Clear()

        For Each node In TreeList_Annotations.Nodes
            If selectedNodes.Contains(node) Then
                Continue For
            Else
                TreeList_Annotations.Selection.Add(node)
            End If
        Next
    End Sub
    Private Sub tb_Delete_Click(sender As Object, e As EventArgs) Handles tb_Delete.Click
    End Sub
    ''' <summary>
    ''' Returns silently for an unknown ID. GoCurrentAnnotation is set before the annotation form is
    ''' loaded.
    ''' </summary>
    Public Sub EditAnnotation(ByVal ID As Integer)
        Dim att As Annotation

        att = ComponentData.AnnotationMgr.GetAnnotationByID(ID)
        If att Is Nothing Then
            Return
        End If

        FORMWorkspace.GoCurrentAnnotation = att.GoAnnotation
        FORMWorkspace.LoadAnnotationForm(att, True)
    End Sub
    ''' <summary>
    ''' The ID is turned into the annotation, and its GoAnnotation is turned into a manager index
    ''' for the delete. The diagram is then redrawn and every row is reloaded, so the deleted
    ''' annotation's node disappears.
    ''' </summary>
    Public Sub DeleteAnnotation(ByVal ID As Integer)
        Dim att As Annotation
        Dim AnnotIndex As Integer
        att = ComponentData.AnnotationMgr.GetAnnotationByID(ID)
        If att Is Nothing Then
            att = Nothing
            Return
        End If
        AnnotIndex = ComponentData.AnnotationMgr.GetAnnotationIndex(att.GoAnnotation)
        ComponentData.AnnotationMgr.SwitchAndDeleteAnnotation(AnnotIndex, False, True)
        FORMWorkspace.DiagramWS.Invalidate()
        SettingsLoad(0)
        att = Nothing

    End Sub

    ''' <summary>
    ''' Edits the annotation behind the focused row; any exception from the edit is reported in a
    ''' message box.
    ''' </summary>
    Private Sub tb_Edit_Click(sender As Object, e As EventArgs) Handles tb_Edit.Click
        Try
            ' Any exception from editing is shown in a message box.
            If TreeList_Annotations.FocusedNode Is Nothing Then Exit Sub
            EditAnnotation(CType(TreeList_Annotations.FocusedNode.Tag, Integer))
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A right click focuses the node under the cursor and opens the context menu at the cursor, so
    ''' mEdit and mDelete act on that node.
    ''' </summary>
    Private Sub TreeList_Annotations_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeList_Annotations.MouseDown
        Dim SelIndex As Integer = 0
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        Dim node As TreeListNode
        Dim column As TreeListColumn

        hitInfo = TreeList_Annotations.CalcHitInfo(e.Location)
        If hitInfo.Node Is Nothing Then Exit Sub
        node = hitInfo.Node
        column = hitInfo.Column

        If e.Button = MouseButtons.Right Then
            'Select node under cursoor
            TreeList_Annotations.FocusedNode = node 'for show/hide readout on checkchange event
            mTreelist_Annotations.Show(Cursor.Position)
        End If

        ' With any button, a click on the scenario column opens the picker only if MouseMove has
        ' already recorded this node as HoverNode. BeginUpdate followed by EndUpdate forces the
        ' tree to repaint the new count.
        If column Is cl_Scenario AndAlso node Is HoverNode Then
            OpenScenarioSelectForAnnotation(ComponentData.AnnotationMgr.GetAnnotationByID(CType(node.Tag, Integer)))
            UpdateScenarioCount(node)
            TreeList_Annotations.BeginUpdate()
            TreeList_Annotations.EndUpdate()
        End If
    End Sub
    ''' <summary>
    ''' The selection is shared with SelectScenario_Form through ScenarioMgr's selected list: it is
    ''' seeded here, edited in the dialog and read back afterwards. With 5 scenarios and 2 chosen,
    ''' ShowInAllScenarios becomes 0 and two paths are added; with all 5 chosen, it becomes -1 and
    ''' no paths are stored.
    ''' </summary>
    Private Sub OpenScenarioSelectForAnnotation(ByVal annot As Annotation)
        Dim frm As New SelectScenario_Form
        frm.StartPosition = FormStartPosition.CenterScreen

        'Initialize which scenarios are selected
        ComponentData.ScenarioMgr.ClearSelectedScenarios()
        ' Any nonzero ShowInAllScenarios preselects scenarios 1 to NumScenarios. Otherwise each
        ' stored path is mapped back to its scenario index.
        If (annot.ShowInAllScenarios <> 0) Then     'Show In All Scenarios
            For ind As Integer = 1 To ComponentData.ScenarioMgr.NumScenarios
                ComponentData.ScenarioMgr.AddToSelectedScenarios(ind)
            Next
        ElseIf annot.NumScenariosShown > 0 Then
            For ind As Integer = 1 To annot.NumScenariosShown
                ComponentData.ScenarioMgr.AddToSelectedScenarios(ComponentData.ScenarioMgr.GetScenarioIndex(annot.ScenarioPathName(ind)))
            Next
        End If

        'Show Form
        frm.ShowDialog(Me)

        'Assign selected scenarios to annotation
        If frm.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            ' Cancel leaves the annotation untouched and only clears the shared selection.
            ComponentData.ScenarioMgr.ClearSelectedScenarios()
        Else
            annot.ClearAllScenarios()
            If ComponentData.ScenarioMgr.NumberOfSelectedScenarios = ComponentData.ScenarioMgr.NumScenarios Then        '(1) If all scenarios are selected
                annot.ShowInAllScenarios = -1
                annot.NumScenariosShown = 0
            Else
                annot.ShowInAllScenarios = 0
                For i As Integer = 1 To ComponentData.ScenarioMgr.NumberOfSelectedScenarios
                    ' The i-th selected entry is looked up through Scenario(...) to store its
                    ' FullPath on the annotation.
                    annot.AddScenario(ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr(i)).FullPath)
                Next
            End If

            ' Clears the shared selection so the next use of the picker starts from an empty list.
            ComponentData.ScenarioMgr.ClearSelectedScenarios()
        End If
    End Sub
    Private Sub mEdit_Click(sender As Object, e As EventArgs) Handles mEdit.Click
        If TreeList_Annotations.FocusedNode Is Nothing Then Exit Sub
        EditAnnotation(CType(TreeList_Annotations.FocusedNode.Tag, Integer))
    End Sub
    Private Sub mDelete_Click(sender As Object, e As EventArgs) Handles mDelete.Click
        If TreeList_Annotations.FocusedNode Is Nothing Then Exit Sub
        DeleteAnnotation(CType(TreeList_Annotations.FocusedNode.Tag, Integer))
    End Sub

    Private Sub TreeList_Annotations_LayoutUpdated(sender As Object, e As EventArgs) Handles TreeList_Annotations.LayoutUpdated
        SetTreeControls()
    End Sub
    Private Sub TreeList_Annotations_Resize(sender As Object, e As EventArgs) Handles TreeList_Annotations.Resize
        SetTreeControls()
    End Sub
    ''' <summary>
    ''' chk_All is shown only while the first row has view info. With no nodes, its visibility is
    ''' left as it was.
    ''' </summary>
    Public Sub SetTreeControls()
        If TreeList_Annotations.Nodes.Count > 0 Then
            If TreeList_Annotations.ViewInfo.RowsInfo(0) Is Nothing Then
                chk_All.Visible = False
            Else
                chk_All.Visible = True
            End If
        End If
    End Sub

    Private Sub TreeList_Annotations_NodeChanged(sender As Object, e As DevExpress.XtraTreeList.NodeChangedEventArgs) Handles TreeList_Annotations.NodeChanged
    End Sub

    ''' <summary>
    ''' PostEditor commits the edited value to the node before SettingsSave reads the Checked
    ''' states.
    ''' </summary>
    Private Sub TreeList_Annotations_CellValueChanged(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles TreeList_Annotations.CellValueChanged
        If LoadFlag = True Then Exit Sub
        TreeList_Annotations.PostEditor()
        SettingsSave()
    End Sub
    ''' <summary>
    ''' Every click on the tree rewrites the layer rows, even when nothing changed.
    ''' </summary>
    Private Sub TreeList_Annotations_Click(sender As Object, e As EventArgs) Handles TreeList_Annotations.Click
        TreeList_Annotations.PostEditor()
        SettingsSave()
    End Sub
    ''' <summary>
    ''' The editor is posted and closed so the node holds the new check state before the save.
    ''' </summary>
    Private Sub RepositoryItemCheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit1.CheckedChanged
        If LoadFlag = True Then Exit Sub
        TreeList_Annotations.PostEditor()
        TreeList_Annotations.CloseEditor()
        SettingsSave()
    End Sub
    ''' <summary>
    ''' Sets each selected node to chk_All's state and then saves once for the whole batch.
    ''' </summary>
    Private Sub chk_All_CheckedChanged(sender As Object, e As EventArgs) Handles chk_All.CheckedChanged
        For Each node In TreeList_Annotations.Selection
            node.Checked = chk_All.Checked
        Next
        SettingsSave()
    End Sub

    ''' <summary>
    ''' Draws its own 16x16 checkbox two pixels below the cell top, and Handled stops the default
    ''' box. An annotation not shown in the current scenario always gets image 0. Otherwise it gets
    ''' image 1 when checked and image 0 when not.
    ''' </summary>
    Private Sub TreeList_CustomDrawNodeCheckBox(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles TreeList_Annotations.CustomDrawNodeCheckBox
        If ComponentData.AnnotationMgr.IsAnnotationShownInCurrentScenario(ComponentData.AnnotationMgr.GetAnnotationByID(CType(e.Node.Tag, Integer))) = False Then
            e.Graphics.DrawImage(ImageCollection1.Images(0), e.Bounds.X, e.Bounds.Y + 2, 16, 16)
        Else
            If e.Node.Checked Then
                e.Graphics.DrawImage(ImageCollection1.Images(1), e.Bounds.X, e.Bounds.Y + 2, 16, 16)
            Else
                e.Graphics.DrawImage(ImageCollection1.Images(0), e.Bounds.X, e.Bounds.Y + 2, 16, 16)
            End If
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Checking is blocked only when ShowInAllScenarios is not -1 and the annotation is not shown
    ''' in the current scenario.
    ''' </summary>
    Private Sub TreeList_Annotations_BeforeCheckNode(sender As Object, e As DevExpress.XtraTreeList.CheckNodeEventArgs) Handles TreeList_Annotations.BeforeCheckNode
        If ComponentData.AnnotationMgr.GetAnnotationByID(CType(e.Node.Tag, Integer)).ShowInAllScenarios <> -1 Then
            If ComponentData.AnnotationMgr.IsAnnotationShownInCurrentScenario(ComponentData.AnnotationMgr.GetAnnotationByID(CType(e.Node.Tag, Integer))) = False Then
                e.CanCheck = False
            End If
        End If

    End Sub

    Private Sub tbClose_Click(sender As Object, e As EventArgs) Handles tbClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Places the hint 10 pixels right of and 30 pixels above the cursor. AutoHide is False, so the
    ''' hint stays until MouseLeave hides it.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional ByVal Image As Bitmap = Nothing)
        Dim MouseLoc As Point = Cursor.Position
        MouseLoc.X += 10
        MouseLoc.Y -= 30
        Dim Args As New DevExpress.Utils.ToolTipControllerShowEventArgs
        Args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        Args.Title = Title
        Args.ToolTip = Tip
        Args.ImageOptions.Image = Image
        Args.ShowBeak = True
        Args.AutoHide = False
        TTController.ShowHint(Args, MouseLoc)
    End Sub
    Private Sub TreeList_Annotations_MouseLeave(sender As Object, e As EventArgs) Handles TreeList_Annotations.MouseLeave
        TTController.HideHint()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Switches the main window to the layers panel and tab, then opens the options for layer 1.
    ''' DoEvents lets the setup form open before the loop looks for it. If several are open, the
    ''' last one found is switched to its Annotations page. This form closes either way.
    ''' </summary>
    Private Sub LinkLBL_ViewBaseLayer_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLBL_ViewBaseLayer.LinkClicked
        FORMMDI.DockLayer.DockManager1.ActivePanel = FORMMDI.DockLayer.DockPanel1

        FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbLayers
        FORMMDI.WorkspaceLayers.ShowLayerOptionsFromVR(1)
        Application.DoEvents()

        Dim frm As Workspace_Layers_Setup_Form = Nothing
        For Each fm As Form In My.Application.OpenForms
            If TypeOf fm Is Workspace_Layers_Setup_Form Then frm = CType(fm, Workspace_Layers_Setup_Form)
        Next
        If frm IsNot Nothing Then
            frm.ShowControl(Workspace_Layers_Setup_Form.CurrentControlEnum.Annotations)
        End If
        Me.Close()


    End Sub

    ''' <summary>
    ''' In the scenario column, image 4 is drawn one pixel down for the hovered or focused node.
    ''' Handled is not set, so the default cell drawing still happens.
    ''' </summary>
    Private Sub TreeList_Annotations_CustomDrawNodeCell(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles TreeList_Annotations.CustomDrawNodeCell
        Dim Rect As Rectangle = e.Bounds

        'Bring rect down 1 pixel
        Rect.Y += 1

        If e.Column Is cl_Scenario And ((Not HoverNode Is Nothing AndAlso e.Node Is HoverNode) Or e.Node Is TreeList_Annotations.FocusedNode) Then
            e.Cache.DrawImage(ImageCollection1.Images(4), Rect.Location)
        End If
    End Sub

    ''' <summary>
    ''' Only records the node; cell drawing and the scenario-column click read HoverNode later.
    ''' </summary>
    Private Sub TreeList_Annotations_MouseMove(sender As Object, e As MouseEventArgs) Handles TreeList_Annotations.MouseMove
        Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo = TreeList_Annotations.CalcHitInfo(e.Location)
        If hitInfo.Node Is Nothing Then
            HoverNode = Nothing
        Else
            HoverNode = hitInfo.Node
        End If
    End Sub

    ''' <summary>
    ''' A tip is given only over the name column, for an annotation that is not set to all scenarios
    ''' and is not shown in the current scenario. In every other case the handler exits without
    ''' setting e.Info, so no tip appears. The text wraps at a width of 400.
    ''' </summary>
    Private Sub Treelist_Annotations_TTController_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles Treelist_Annotations_TTController.GetActiveObjectInfo
        If e.SelectedControl IsNot TreeList_Annotations Then Exit Sub
        Dim ToolTipText As String
        Dim HitInfo As DevExpress.XtraTreeList.TreeListHitInfo
        HitInfo = TreeList_Annotations.CalcHitInfo(e.ControlMousePosition)
        If HitInfo.Node Is Nothing Then Exit Sub
        Dim annot As Annotation = ComponentData.AnnotationMgr.GetAnnotationByID(CType(HitInfo.Node.Tag, Integer))
        If annot Is Nothing Then Exit Sub
        If HitInfo.Column Is cl_Name Then
            If annot.ShowInAllScenarios <> -1 Then
                If Not ComponentData.AnnotationMgr.IsAnnotationShownInCurrentScenario(annot) Then
                    ToolTipText = "This annotation is not included in this scenario. To alter layer visibility for this annotation, it must be included in this scenario."
                End If
            End If
        End If
        If ToolTipText = "" Then Exit Sub

        Dim superTip1 As New DevExpress.Utils.SuperToolTip()

        Dim toolTipItem1 As New DevExpress.Utils.ToolTipItem
        toolTipItem1.Text = ToolTipText
        superTip1.Items.Add(toolTipItem1)
        superTip1.MaxWidth = 400
        Dim toolTipInfo As New DevExpress.Utils.ToolTipControlInfo(New DevExpress.XtraTreeList.ViewInfo.TreeListCellToolTipInfo _
                                (HitInfo.Node, HitInfo.Column, Nothing), "")
        toolTipInfo.SuperTip = superTip1
        toolTipInfo.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
        e.Info = toolTipInfo
    End Sub

    ''' <summary>
    ''' A graph annotation opens its definition UI; any other annotation loads into the properties
    ''' panel and that tab is selected. The annotation's diagram object is then made the only
    ''' selection. SaveLastViewFlag is False only for the ChangeWorkspaceCenter call and is set back
    ''' to True right after it.
    ''' </summary>
    Private Sub TreeList_Annotations_DoubleClick(sender As Object, e As EventArgs) Handles TreeList_Annotations.DoubleClick
        Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeList_Annotations.FocusedNode
        If node Is Nothing Then Exit Sub
        Dim annot As Annotation = ComponentData.AnnotationMgr.GetAnnotationByID(CInt(node.Tag))
        If annot Is Nothing Then Exit Sub

        If TypeOf (annot) Is GraphAnnotation Then
            CType(annot, GraphAnnotation).GraphAnnotationUI.ShowGraphDefinitionUI()
        Else
            FORMMDI.WrkspaceObjProps1.LoadData({annot})
            FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbProperties
        End If
        FORMWorkspace.DiagramWS.Selection.Clear()
        FORMWorkspace.DiagramWS.Selection.Add(annot.GoAnnotation)
        FORMWorkspace.SaveLastWorkspaceView(False)
        FORMWorkspace.SaveLastViewFlag = False
        Call ChangeWorkspaceCenter(ObjSelectEnum.ObjSelectWorkspaceSelected)
        FORMWorkspace.SaveLastViewFlag = True
    End Sub
End Class
