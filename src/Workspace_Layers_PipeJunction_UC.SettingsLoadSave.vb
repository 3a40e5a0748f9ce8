' Loads one workspace layer's pipe and junction display settings into two tree lists and writes
' them back to the layer dataset. SettingsLoad binds the layer held in a layer node's Tag, fills
' the trees, copies stored per-object rows onto nodes found by tag through NodesPipes and
' NodesJcts, and then calls SetUpVarianceValues for the thickness-variance controls. SettingsSave
' rebuilds the layer's object rows from the tree nodes, syncs the label tag lists and, unless
' suppressed, applies the layers to the workspace. LoadFlag is shared state: it is set in the
' constructor and for the whole of SettingsLoad, and while it is set SettingsSave writes nothing,
' so change events raised while the controls are being filled cannot save half-loaded values. The
' two special-selection handlers open a dialog seeded from the current tree selection and save
' again once the dialog returns OK.
Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Pairs the dialog's pipe list with the tree by position: item Index is checked exactly when
    ''' top-level node Index is selected, so both must list the same pipes in the same order for the
    ''' seeded checks to be right.
    ''' </summary>
    Private Sub tb_PipesSpecial_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tb_PipesSpecial.Click
        Dim TempSelectSpecial_Form As New SelectSpecial_Form(False)
        TempSelectSpecial_Form.AllowOnlyObjType = 2
        For Index As Integer = 0 To TreeList_Pipes.Nodes.Count - 1
            If TreeList_Pipes.Nodes(Index).Selected Then
                TempSelectSpecial_Form.LST_ShowPipes.SetItemChecked(Index, True)
            Else
                TempSelectSpecial_Form.LST_ShowPipes.SetItemChecked(Index, False)
            End If
        Next
        If TempSelectSpecial_Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Pipes.Nodes
                ' Every pipe node is unhidden before the selection is rebuilt, so a pipe hidden by
                ' an earlier filter can be selected and seen again.
                tn.Visible = True
            Next
            TreeList_Pipes.Selection.Clear()
            For Index As Integer = 0 To TempSelectSpecial_Form.LST_ShowPipes.RENVEVIAList.Count - 1
                If TempSelectSpecial_Form.LST_ShowPipes.GetItemChecked(Index) Then
                    ' A checked item is matched to its node by passing the item's Name to
                    ' RENVEVIAListGetValue and looking the result up in the tree's "Index" field,
                    ' not by position.
                    Dim ThisPipeNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeList_Pipes.FindNodeByFieldValue("Index", TempSelectSpecial_Form.LST_ShowPipes.RENVEVIAListGetValue(TempSelectSpecial_Form.LST_ShowPipes.Items(Index).Name))
                    TreeList_Pipes.Selection.Add(ThisPipeNode)
                Else
                End If
            Next
            ' Persists at once so the rebuilt selection and the unhidden nodes go into the layer
            ' rows and the workspace, since the argument does not suppress the workspace update.
            SettingsSave(False)

        End If
        ' Reached whether the dialog returned OK or not, so the dialog is disposed on both paths.
        TempSelectSpecial_Form.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as the pipe handler, but the dialog is limited to object type 1 and works on the
    ''' junction list and junction tree.
    ''' </summary>
    Private Sub tb_JunctionsSpecial_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles tb_JunctionsSpecial.Click
        Dim TempSelectSpecial_Form As New SelectSpecial_Form(False)
        TempSelectSpecial_Form.AllowOnlyObjType = 1
        For Index As Integer = 0 To TreeList_Jcts.Nodes.Count - 1
            If TreeList_Jcts.Nodes(Index).Selected Then
                TempSelectSpecial_Form.LST_ShowJcts.SetItemChecked(Index, True)
            Else
                TempSelectSpecial_Form.LST_ShowJcts.SetItemChecked(Index, False)
            End If
        Next
        If TempSelectSpecial_Form.ShowDialog() = Windows.Forms.DialogResult.OK Then
            For Each tn As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Jcts.Nodes
                tn.Visible = True
            Next

            TreeList_Jcts.Selection.Clear()
            For Index As Integer = 0 To TempSelectSpecial_Form.LST_ShowJcts.RENVEVIAList.Count - 1
                If TempSelectSpecial_Form.LST_ShowJcts.GetItemChecked(Index) Then
                    Dim ThisJctNode As DevExpress.XtraTreeList.Nodes.TreeListNode = TreeList_Jcts.FindNodeByFieldValue("Index", TempSelectSpecial_Form.LST_ShowJcts.RENVEVIAListGetValue(TempSelectSpecial_Form.LST_ShowJcts.Items(Index).Name))
                    TreeList_Jcts.Selection.Add(ThisJctNode)
                Else
                End If
            Next
            SettingsSave(False)
        End If
        TempSelectSpecial_Form.Dispose()
    End Sub

    ''' <summary>
    ''' LoadFlag starts True so that control events raised before the control is first shown cannot
    ''' reach SettingsSave; Me_Load clears it after the fonts are set.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadFlag = True
    End Sub

    Private Sub Me_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Binds the control to the layer row stored in LayerNode.Tag, which must be a
    ''' Workspace_Layers_DS.LayerRow, and rebuilds every setting shown from the dataset.
    ''' </summary>
    Friend Function SettingsLoad(LayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim Index2 As Integer

        Dim U_PipeDiameter As UnitFamily_Cls = UnitFamily(ParameterFamilies.Length)
        Dim Num_Units As Integer = U_PipeDiameter.NumUnits
        ' The unit combo is filled only while it is empty, so later loads reuse the list; only
        ' Active unit types from 1 to NumUnits are added, each carrying its 1-based unit index as
        ' its value.
        If CMB_ThicknessUnits.Items.Count <= 0 Then
            CMB_ThicknessUnits.BindStart()
            For Index2 = 1 To Num_Units
                If U_PipeDiameter.UnitType(Index2).Status = UnitType_Cls.StatusValues.Active Then
                    CMB_ThicknessUnits.RENVEVIAListAdd(U_PipeDiameter.UnitType(Index2).AlternateUnit, U_PipeDiameter.UnitType(Index2).Name, Index2)
                End If
            Next
            U_PipeDiameter = Nothing
            CMB_ThicknessUnits.BindEnd()
        End If

        If CurrentLayerRow Is Nothing Then

        ElseIf CurrentLayerRow.LayerID = CType(LayerNode.Tag, Workspace_Layers_DS.LayerRow).LayerID Then
        Else

        End If
        ' Held True until the end of this method, so handlers fired by the assignments below (for
        ' example setting CHK_MatchConnectedObjects.Checked) reach SettingsSave without writing
        ' anything.
        LoadFlag = True

        CurrentLayerRow = LayerNode.Tag
        CurrentLayerNode = LayerNode
        cl_PipeVisibility.OptionsColumn.AllowEdit = True
        cl_JctVisibility.OptionsColumn.AllowEdit = True
        mPipe_ShownOnLayer.Text = "Pipes Shown On " & CurrentLayerRow.LayerName
        mJct_ShownOnLayer.Text = "Junctions Shown On " & CurrentLayerRow.LayerName
        tb_DefaultsPipeAFT.Text = AppName & " Defaults"
        tb_DefaultsJctAFT.Text = AppName & " Defaults"
        m_DefaultsAFT.Text = "Reset New Pipe/Junction Settings To " & AppName & " Defaults"
        ' A layer ID below 1 or a non-spatial category disables the control and hides both panels;
        ' the trees are not refilled in that case, so they keep whatever they showed before.
        If CurrentLayerRow.LayerID < 1 Or CurrentLayerRow.LayerCategory <> ObjectCategory.Spatial Then
            Me.Enabled = False
            pnl_ShowJcts.Visible = False
            pnl_ShowPipes.Visible = False
        Else
            Me.Enabled = True
            pnl_ShowJcts.Visible = True
            pnl_ShowPipes.Visible = True
            ' When the layer's labels follow its objects, the label checkbox columns become
            ' read-only with grey headers and their select-all header checks are hidden, the same
            ' rule CHK_MatchConnectedObjects_CheckedChanged applies.
            CHK_MatchConnectedObjects.Checked = DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            cl_PipeLabelVisibility.OptionsColumn.AllowEdit = Not DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            cl_JctLabelVisibility.OptionsColumn.AllowEdit = Not DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            clh_chk_AllJctLabels.Visible = Not DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            clh_chk_AllPipeLabels.Visible = Not DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects
            cl_PipeLabelVisibility.AppearanceHeader.ForeColor = If(DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects, Drawing.Color.Gray, Drawing.Color.Black)
            cl_JctLabelVisibility.AppearanceHeader.ForeColor = If(DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects, Drawing.Color.Gray, Drawing.Color.Black)
            clh_chk_AllJcts.Visible = True
            clh_chk_AllPipes.Visible = True
            ToolStrip_PipesChecked.Visible = True
            ToolStrip_JctsChecked.Visible = True
            ' Expects a LayerSettingPipesJunctions row for every spatial layer; its colours are
            ' stored as OLE colour integers and converted with ColorTranslator.
            CurrentLayerSettingRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(CurrentLayerRow.LayerID)
            clr_PipeColorDefault.EditValue = ColorTranslator.FromOle(CurrentLayerSettingRow.PipeColor)
            tbr_PipeThicknessDefault.Value = CurrentLayerSettingRow.PipeThickness
            clr_PipeColorHeader.EditValue = ColorTranslator.FromOle(CurrentLayerSettingRow.PipeColor)
            tbr_PipeThicknessHeader.Value = CurrentLayerSettingRow.PipeThickness
            ' The junction colour header is always reset to Transparent rather than read from the
            ' row, matching SettingsSave, which always stores JunctionColor as -1.
            clr_JctColorHeader.EditValue = System.Drawing.Color.Transparent
            tbr_JctSizeDefault.Value = CurrentLayerSettingRow.JunctionSize
            tbr_JctSizeHeader.Value = CurrentLayerSettingRow.JunctionSize

            LoadPipesIntoTree()
            LoadJctsIntoTree()
            TreeList_Pipes.Sort(Nothing, cl_PipeName, Windows.Forms.SortOrder.Ascending, False)
            TreeList_Jcts.Sort(Nothing, cl_JctName, Windows.Forms.SortOrder.Ascending, False)
            ' Stored object rows overwrite the defaults that the tree loaders gave each node; rows
            ' whose tag has no node in NodesPipes or NodesJcts are skipped.
            Dim LayerObjectRows() As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CurrentLayerRow.LayerID)
            Dim JcDone As New List(Of Integer)
            TreeList_Pipes.BeginUpdate()
            TreeList_Jcts.BeginUpdate()
            For Each ThisLayerObject In LayerObjectRows
                If ThisLayerObject.LayerObjectType = ObjectLayerLibrary.LayOBJ_Pipe Then
                    If NodesPipes.ContainsKey(ThisLayerObject.LayerObjectTag) Then
                        NodesPipes(ThisLayerObject.LayerObjectTag).SetValue(cl_PipeVisibility, ThisLayerObject.Visible)
                        ' A pipe's label box is ticked only when its tag is a key of the layer's
                        ' AppliedPipeTags.
                        NodesPipes(ThisLayerObject.LayerObjectTag).SetValue(cl_PipeLabelVisibility, DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedPipeTags.ContainsKey(ThisLayerObject.LayerObjectTag))
                        NodesPipes(ThisLayerObject.LayerObjectTag).SetValue(cl_PipeColor, ColorTranslator.FromOle(ThisLayerObject.Color))
                        NodesPipes(ThisLayerObject.LayerObjectTag).SetValue(cl_PipeThickness, ThisLayerObject.Size)
                    End If
                ElseIf ThisLayerObject.LayerObjectType = ObjectLayerLibrary.LayOBJ_Junction Then
                    If NodesJcts.ContainsKey(ThisLayerObject.LayerObjectTag) Then
                        ' JcDone records which junctions had a stored row, so the loop after the
                        ' pipe tree's EndUpdate can size only the rest.
                        JcDone.Add(ThisLayerObject.LayerObjectTag)
                        NodesJcts(ThisLayerObject.LayerObjectTag).SetValue(cl_JctVisibility, ThisLayerObject.Visible)
                        NodesJcts(ThisLayerObject.LayerObjectTag).SetValue(cl_JctLabelVisibility, DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedJctTags.ContainsKey(ThisLayerObject.LayerObjectTag))
                        NodesJcts(ThisLayerObject.LayerObjectTag).SetValue(cl_JctSize, Val(ThisLayerObject.Size))

                        NodesJcts(ThisLayerObject.LayerObjectTag).SetValue(cl_JctColor, ColorTranslator.FromOle(ThisLayerObject.Color))
                    End If
                End If
            Next
            TreeList_Pipes.EndUpdate()
            ' Junctions with no stored row take the header size; for nodes tagged 3, 5 and 8 with
            ' rows only for 3 and 8, node 5 gets tbr_JctSizeHeader.Value. Pipes without a row get
            ' no such fix-up.
            For Each JcTag In NodesJcts.Keys
                If Not JcDone.Contains(JcTag) Then
                    NodesJcts(JcTag).SetValue(cl_JctSize, tbr_JctSizeHeader.Value)
                End If
            Next
            TreeList_Jcts.EndUpdate()
            ' Focus goes to the first node only when the tree is not empty, because Nodes(0) needs
            ' at least one node.
            If TreeList_Pipes.Nodes.Count <> 0 Then TreeList_Pipes.FocusedNode = TreeList_Pipes.Nodes(0)
            If TreeList_Jcts.Nodes.Count <> 0 Then TreeList_Jcts.FocusedNode = TreeList_Jcts.Nodes(0)
        End If
        ' The starting selection follows the workspace: with any pipes selected there, the
        ' workspace-selection handler runs, otherwise the select-none handler runs; both are
        ' called directly with Nothing arguments.
        If SelectedObjs.NumSelectedPipes > 0 Then
            tb_PipesWorkspace_Click(Nothing, Nothing)
        Else
            tb_PipesNone_Click(Nothing, Nothing)
        End If
        If SelectedObjs.NumSelectedJcts > 0 Then
            tb_JctsWorkspace_Click(Nothing, Nothing)
        Else
            tb_JctsNone_Click(Nothing, Nothing)
        End If
        SetUpVarianceValues()
        UpdatedCheckedItemCounts()
        checkChecks()
        LoadFlag = False
    End Function

    ''' <summary>
    ''' Each control's change handler is detached while its value is assigned and re-attached
    ''' straight after, so loading the layer's variance values does not run those handlers;
    ''' re-attaching before the assignment would make them fire.
    ''' </summary>
    Public Sub SetUpVarianceValues()

        RemoveHandler CHK_VariedPipeThickness.CheckedChanged, AddressOf CHK_VariedPipeThickness_CheckedChanged
        ' With variance on, the uniform thickness track bars in the header and in the grid
        ' repository are disabled and read-only, because thickness then varies per pipe instead.
        If CurrentLayerRow.VarianceEnabled Then
            CHK_VariedPipeThickness.Checked = True
            tbr_PipeThicknessHeader.Enabled = False
            RepositoryItemTrackBar1.Enabled = False
            tbr_PipeThicknessHeader.ReadOnly = True
            RepositoryItemTrackBar1.ReadOnly = True
            cl_PipeThickness.AppearanceHeader.ForeColor = Drawing.Color.DimGray
        Else
            CHK_VariedPipeThickness.Checked = False
            tbr_PipeThicknessHeader.Enabled = True
            RepositoryItemTrackBar1.Enabled = True
            tbr_PipeThicknessHeader.ReadOnly = False
            RepositoryItemTrackBar1.ReadOnly = False
            cl_PipeThickness.AppearanceHeader.ForeColor = Drawing.Color.FromArgb(64, 64, 64)
        End If
        AddHandler CHK_VariedPipeThickness.CheckedChanged, AddressOf CHK_VariedPipeThickness_CheckedChanged
        RemoveHandler CHK_CustomVariance.CheckedChanged, AddressOf CHK_CustomVariance_CheckedChanged
        ' Custom variance gates the unit combo, the minimum and maximum diameter boxes and their
        ' labels together.
        If CurrentLayerRow.CustomVarianceEnabled Then
            CHK_CustomVariance.Checked = True
            CMB_ThicknessUnits.Enabled = True
            NUD_MinimumDiameter.Enabled = True
            NUD_MaximumDiameter.Enabled = True
            LBL_Minimum.Enabled = True
            LBL_Maximum.Enabled = True
            LBL_Diameter.Enabled = True
        Else
            CHK_CustomVariance.Checked = False
            CMB_ThicknessUnits.Enabled = False
            NUD_MinimumDiameter.Enabled = False
            NUD_MaximumDiameter.Enabled = False
            LBL_Minimum.Enabled = False
            LBL_Maximum.Enabled = False
            LBL_Diameter.Enabled = False
        End If
        AddHandler CHK_CustomVariance.CheckedChanged, AddressOf CHK_CustomVariance_CheckedChanged


        RemoveHandler tbr_minThickness.EditValueChanged, AddressOf tbr_minThickness_EditValueChanged
        tbr_minThickness.Value = CurrentLayerRow.VarianceMinimumThickness
        LBL_MinThickness.Text = CStr(CurrentLayerRow.VarianceMinimumThickness)

        AddHandler tbr_minThickness.EditValueChanged, AddressOf tbr_minThickness_EditValueChanged
        RemoveHandler tbr_maxThickness.EditValueChanged, AddressOf tbr_maxThickness_EditValueChanged
        tbr_maxThickness.Value = CurrentLayerRow.VarianceMaximumThickness
        LBL_MaxThickness.Text = CStr(CurrentLayerRow.VarianceMaximumThickness)
        AddHandler tbr_maxThickness.EditValueChanged, AddressOf tbr_maxThickness_EditValueChanged

        RemoveHandler CMB_ThicknessUnits.SelectedIndexChanged, AddressOf CMB_ThicknessUnits_SelectedIndexChanged
        Dim idx As Integer
        ' Uses the layer's stored diameter unit; if it is not in the combo, falls back to the
        ' preferred length unit, and if that is missing too, SelectedIndex becomes -1 and nothing
        ' is selected.
        idx = Find_ComboBox_ListIndex(CMB_ThicknessUnits, CurrentLayerRow.VarianceDiameterUnits, False, False)
        If idx = -1 Then
            idx = Find_ComboBox_ListIndex(CMB_ThicknessUnits, ParameterData.PreferredUnits(ParameterFamilies.Length), False, False)
        End If
        CMB_ThicknessUnits.SelectedIndex = idx
        AddHandler CMB_ThicknessUnits.SelectedIndexChanged, AddressOf CMB_ThicknessUnits_SelectedIndexChanged
        ' The unit is selected above first, because a missing maximum is taken from
        ' WorkspacePref.MaxDiameter in feet times Convert_From_Feet of the selected unit text,
        ' capped at 1,000,000; a preference outside 0.01 to 1,000,000 gives 100. A stored value is
        ' used unconverted, and one out of range leaves the box unchanged.
        If CurrentLayerRow.VarianceMaximumDiameter Is Nothing Then
            If WorkspacePref.MaxDiameter >= 0.01 AndAlso WorkspacePref.MaxDiameter <= 1000000 Then NUD_MaximumDiameter.Value = CDec(Math.Min(WorkspacePref.MaxDiameter * Convert_From_Feet(CMB_ThicknessUnits.Text), 1000000)) Else NUD_MaximumDiameter.Value = 100
        ElseIf CurrentLayerRow.VarianceMaximumDiameter >= 0.01 AndAlso CurrentLayerRow.VarianceMaximumDiameter <= 1000000 Then
            NUD_MaximumDiameter.Value = CDec(CurrentLayerRow.VarianceMaximumDiameter)
        End If
        ' Same rule for the minimum, with range 0 to 999,999.99 and 0 as the fallback for an
        ' out-of-range preference.
        If CurrentLayerRow.VarianceMinimumDiameter Is Nothing Then
            If WorkspacePref.MinDiameter >= 0 AndAlso WorkspacePref.MinDiameter <= 999999.99 Then NUD_MinimumDiameter.Value = CDec(Math.Min(WorkspacePref.MinDiameter * Convert_From_Feet(CMB_ThicknessUnits.Text), 999999.99)) Else NUD_MinimumDiameter.Value = 0
        ElseIf CurrentLayerRow.VarianceMinimumDiameter >= 0 AndAlso CurrentLayerRow.VarianceMinimumDiameter <= 999999.99 Then
            NUD_MinimumDiameter.Value = CDec(CurrentLayerRow.VarianceMinimumDiameter)
        End If

    End Sub


    Public Sub TreelistSetItemChecked(Treelist As DevExpress.XtraTreeList.TreeList, IDColumn As DevExpress.XtraTreeList.Columns.TreeListColumn, IDValue As Integer, Value As Boolean)
    End Sub

    ''' <summary>
    ''' Writes nothing while LoadFlag is set, when no layer is bound, or when the layer ID is
    ''' negative, but in every case still refreshes the checked counts and runs checkChecks.
    ''' </summary>
    Friend Sub SettingsSave(Optional SuppressWSLayerUpdate As Boolean = False)
        If LoadFlag Then
        ElseIf CurrentLayerRow Is Nothing Then
        ElseIf CurrentLayerRow.LayerID >= 0 Then
            CurrentLayerRow.AcceptChanges()
            Dim LayerSettingPJRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow
            ' Layer defaults come from the default controls, not the header controls;
            ' JunctionColor is always stored as -1.
            LayerSettingPJRow = WorkspaceLayersDS.LayerSettingPipesJunctions.FindByLayerID(CurrentLayerRow.LayerID)
            LayerSettingPJRow.PipeColor = ColorTranslator.ToOle(clr_PipeColorDefault.EditValue)
            LayerSettingPJRow.PipeThickness = tbr_PipeThicknessDefault.Value
            LayerSettingPJRow.JunctionColor = -1
            LayerSettingPJRow.JunctionSize = tbr_JctSizeDefault.Value
            WorkspaceLayersDS.LayerSettingPipesJunctions.AcceptChanges()
            Dim LayerObjectRows() As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.Select("LayerID = " & CurrentLayerRow.LayerID)
            ' Removes the layer's existing row for each pipe node, found by the key of layer ID,
            ' object type and tag; nodes with no row are skipped, and rows whose tag has no node
            ' are left in place.
            For Each Pipe As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Pipes.Nodes
                Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(CurrentLayerRow.LayerID, ObjectLayerLibrary.LayOBJ_Pipe, CInt(Pipe.GetValue(cl_PipeTag)))
                If LayerObjectRow Is Nothing Then
                    Continue For
                End If
                LayerObjectRow.Delete()
            Next
            For Each Jct As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Jcts.Nodes
                Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.FindByLayerIDLayerObjectTypeLayerObjectTag(CurrentLayerRow.LayerID, ObjectLayerLibrary.LayOBJ_Junction, CInt(Jct.GetValue(cl_JctTag)))
                If LayerObjectRow Is Nothing Then
                    Continue For
                End If
                LayerObjectRow.Delete()
            Next
            ' The label tag lists are rebuilt only from ticked label boxes, and the first text
            ' sync runs before the new object rows are added.
            CurrentDisplayTextApplyPipeTags.Clear()
            For Index As Integer = 0 To TreeList_Pipes.Nodes.Count - 1
                If CBool(TreeList_Pipes.Nodes(Index).GetValue(cl_PipeLabelVisibility)) Then CurrentDisplayTextApplyPipeTags.Add(CInt(TreeList_Pipes.Nodes(Index).GetValue(cl_PipeTag)))
            Next
            CurrentDisplayTextApplyJctTags.Clear()
            For Index As Integer = 0 To TreeList_Jcts.Nodes.Count - 1
                If CBool(TreeList_Jcts.Nodes(Index).GetValue(cl_JctLabelVisibility)) Then CurrentDisplayTextApplyJctTags.Add(CInt(TreeList_Jcts.Nodes(Index).GetValue(cl_JctTag)))
            Next

            LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentSelectedParameters, -999, False, False)


            ' Each node gets a fresh row built from its current cell values, so the saved rows
            ' always match the tree, one row per node.
            For Each Pipe As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Pipes.Nodes
                Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                LayerObjectRow.LayerID = CurrentLayerRow.LayerID
                LayerObjectRow.LayerObjectType = ObjectLayerLibrary.LayOBJ_Pipe
                LayerObjectRow.LayerObjectTag = CInt(Pipe.GetValue(cl_PipeTag))
                LayerObjectRow.Color = ColorTranslator.ToOle(Pipe.GetValue(cl_PipeColor))
                ' CInt rounds the thickness cell half to even, so 2.5 is stored as 2 and 3.5 as 4.
                LayerObjectRow.Size = CInt(Pipe.GetValue(cl_PipeThickness))
                LayerObjectRow.Visible = CBool(Pipe.GetValue(cl_PipeVisibility))
                WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayerObjectRow)
            Next
            For Each Jct As DevExpress.XtraTreeList.Nodes.TreeListNode In TreeList_Jcts.Nodes
                Dim LayerObjectRow As Workspace_Layers_DS.LayerObjectRow = WorkspaceLayersDS.LayerObject.NewLayerObjectRow
                LayerObjectRow.LayerID = CurrentLayerRow.LayerID
                LayerObjectRow.LayerObjectType = ObjectLayerLibrary.LayOBJ_Junction
                LayerObjectRow.LayerObjectTag = CInt(Jct.GetValue(cl_JctTag))
                LayerObjectRow.Size = CInt(Jct.GetValue(cl_JctSize))
                LayerObjectRow.Color = ColorTranslator.ToOle(Jct.GetValue(cl_JctColor))
                LayerObjectRow.Visible = CBool(Jct.GetValue(cl_JctVisibility))
                WorkspaceLayersDS.LayerObject.AddLayerObjectRow(LayerObjectRow)
            Next
            ' Committing here drops the deleted rows for good and fixes the added ones before the
            ' second text sync reads the layer's objects.
            WorkspaceLayersDS.LayerObject.AcceptChanges()
            ' The second sync runs for this layer ID only after the new rows are committed.
            LayerUpdateSelectedTextParameters(LayerDisplayTextSyncType.CurrentLayerObjects, CurrentLayerRow.LayerID, True, False)
            ' Callers pass True to save the rows without applying the layers to the workspace.
            If SuppressWSLayerUpdate = False Then
                ApplyCurrentLayersToWorkspace()
            End If
        End If
        UpdatedCheckedItemCounts()
        checkChecks()
    End Sub

    ''' <summary>
    ''' Stores the choice on the layer's display text spec, toggles the label columns as
    ''' SettingsLoad does, repaints both trees and saves; during SettingsLoad the save is skipped
    ''' because LoadFlag is set.
    ''' </summary>
    Private Sub CHK_MatchConnectedObjects_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_MatchConnectedObjects.CheckedChanged
        If Not CurrentLayerRow Is Nothing Then
            DisplayTextSpecByLayer(CurrentLayerRow.LayerID).AppliedObjectsSameAsLayerObjects = CHK_MatchConnectedObjects.Checked
            cl_PipeLabelVisibility.OptionsColumn.AllowEdit = Not CHK_MatchConnectedObjects.Checked
            cl_PipeLabelVisibility.AppearanceHeader.ForeColor = If(CHK_MatchConnectedObjects.Checked, Drawing.Color.Gray, Drawing.Color.Black)
            cl_JctLabelVisibility.OptionsColumn.AllowEdit = Not CHK_MatchConnectedObjects.Checked
            cl_JctLabelVisibility.AppearanceHeader.ForeColor = If(CHK_MatchConnectedObjects.Checked, Drawing.Color.Gray, Drawing.Color.Black)
            clh_chk_AllJctLabels.Visible = Not CHK_MatchConnectedObjects.Checked
            clh_chk_AllPipeLabels.Visible = Not CHK_MatchConnectedObjects.Checked
            TreeList_Pipes.Refresh()
            TreeList_Jcts.Refresh()
            SettingsSave()
        End If
    End Sub

    Public Sub checkChecks()
    End Sub


#Region "Declarations"
    Dim settingCheckBoxState As Boolean = False

#Region "Tooltip Declarations"
    ''' <summary>
    ''' Maps each object tag to its tree node so SettingsLoad can apply stored rows by tag; because
    ''' the dictionary is sorted, its Keys run in ascending tag order.
    ''' </summary>
    Dim NodesPipes As New SortedDictionary(Of Integer, DevExpress.XtraTreeList.Nodes.TreeListNode)
    Dim NodesJcts As New SortedDictionary(Of Integer, DevExpress.XtraTreeList.Nodes.TreeListNode)
    Private TTController As New DevExpress.Utils.ToolTipController
#End Region
#End Region

End Class
