' Backs the selection lists and pipe-thickness-variance controls of a layer editor for pipes and
' junctions. Menu clicks are forwarded to toolbar buttons or pick tree nodes from their shown
' state, and help icons raise tooltips that stay until the pointer leaves. The variance flyout's
' handlers write each change into CurrentLayerRow, call AcceptChanges, then call
' SettingsSave(False). Several paired controls adjust each other so that minimum stays below
' maximum. When CurrentLayerRow is Nothing, the handlers leave the row untouched, and some also
' leave the UI unchanged.
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils.Filtering
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.ViewInfo
Imports ParametricDataDotNetStandard

Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Layer row that the variance handlers read from and write to. While it is Nothing, those
    ''' handlers return early, although the thickness sliders still correct each other and update
    ''' their labels first.
    ''' </summary>
    Friend Property CurrentLayerRow As Workspace_Layers_DS.LayerRow

#Region "Events & Methods"

    '---- Load Form Stuff ----

#Region "Selection Bar Items"


    ''' <summary>
    ''' Replaces the tree's ordering only for the name and color columns; other columns keep their
    ''' default comparison. Names compare by the number before the first space, so "9 B" sorts
    ''' before "10 A" (9 - 10 = -1), where plain text order would put "10 A" first.
    ''' </summary>
    Private Sub TreeList_Jcts_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles TreeList_Jcts.CustomColumnSort
        If CType(e, CompareNodeValuesEventArgs).Column Is cl_JctName Or CType(e, CompareNodeValuesEventArgs).Column Is cl_JctColor Then
            Dim i0, i1 As Integer
            Try
                If CType(e, CompareNodeValuesEventArgs).Column Is cl_JctName Then
                    ' If the leading token is not numeric, CInt throws and the empty Catch leaves
                    ' Result as it was, so that pair keeps the grid's own comparison.
                    i0 = CInt(CStr(CType(e, CompareNodeValuesEventArgs).NodeValue1).Split(New Char() {Chr(32)})(0))
                    i1 = CInt(CStr(CType(e, CompareNodeValuesEventArgs).NodeValue2).Split(New Char() {Chr(32)})(0))
                ElseIf CType(e, CompareNodeValuesEventArgs).Column Is cl_JctColor Then
                    ' ColorTranslator.ToOle packs the color into an integer, so colors sort by
                    ' that integer value rather than by name or hue.
                    i0 = ColorTranslator.ToOle(CType(CType(e, CompareNodeValuesEventArgs).NodeValue1, Color))
                    i1 = ColorTranslator.ToOle(CType(CType(e, CompareNodeValuesEventArgs).NodeValue2, Color))
                End If
                ' Only the sign matters: 3 and 7 give -4, so the first node sorts ahead. A
                ' difference too large for Integer throws and is swallowed by the Catch like a
                ' parse failure.
                CType(e, CompareNodeValuesEventArgs).Result = i0 - i1
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Shared by both trees. Removing the inner elements (such as sort or filter glyphs) and
    ''' stretching the caption rectangle to the full header bounds lets the caption use the whole
    ''' header width. e.Handled is not set, so default painting still runs with these altered
    ''' values.
    ''' </summary>
    Private Sub TreeList_Pipes_CustomDrawColumnHeader(ByVal sender As Object, ByVal e As CustomDrawColumnHeaderEventArgs) Handles TreeList_Pipes.CustomDrawColumnHeader, TreeList_Jcts.CustomDrawColumnHeader
        Dim hdrObjectInfoArgs As ColumnInfo = CType(e.ObjectArgs, ColumnInfo)
        hdrObjectInfoArgs.InnerElements.Clear()
        hdrObjectInfoArgs.CaptionRect = New Rectangle(hdrObjectInfoArgs.CaptionRect.X, hdrObjectInfoArgs.CaptionRect.Y, hdrObjectInfoArgs.Bounds.Width, hdrObjectInfoArgs.Bounds.Height)
    End Sub

#End Region

#Region "Pipe/Jct Selection Menu Items"

    ''' <summary>
    ''' Most items forward to the matching toolbar button through PerformClick, so the menu and the
    ''' toolbar run the same Click handler. "Shown on layer" calls SelectObjsFromShown directly, as
    ''' tb_PipesShown does.
    ''' </summary>
    Private Sub mPipeSelection_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mPipeSelection.ItemClicked
        Select Case e.ClickedItem.Name
            Case mPipe_All.Name
                tb_PipesAll.PerformClick()
            Case mPipe_None.Name
                tb_PipesNone.PerformClick()
            Case mPipe_Invert.Name
                tb_PipesInvert.PerformClick()
            Case mPipe_Wksp.Name
                tb_PipesWorkspace.PerformClick()
            Case mPipe_Special.Name
                tb_PipesSpecial.PerformClick()
            Case mPipe_ShownOnLayer.Name
                SelectObjsFromShown(ComponentData.objtypesEnum.objtypePipe)
        End Select
    End Sub
    Private Sub mJctSelection_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mJctSelection.ItemClicked
        Select Case e.ClickedItem.Name
            Case mJct_All.Name
                tb_JctsAll.PerformClick()
            Case mJct_None.Name
                tb_JctsNone.PerformClick()
            Case mJct_Invert.Name
                tb_JctsInvert.PerformClick()
            Case mJct_Wksp.Name
                tb_JctsWorkspace.PerformClick()
            Case mJct_Special.Name
                tb_JunctionsSpecial.PerformClick()
            Case mJct_ShownOnLayer.Name
                SelectObjsFromShown(ComponentData.objtypesEnum.objtypeJct)
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the current selection rather than adding to it. Pipes count as shown by their
    ''' visibility column value, junctions by their node check box. Only top-level nodes are
    ''' visited, and any type other than pipe is treated as a junction.
    ''' </summary>
    Private Sub SelectObjsFromShown(ByVal Type As ComponentData.objtypesEnum)
        If Type = ComponentData.objtypesEnum.objtypePipe Then
            Dim tl = TreeList_Pipes
            tl.Selection.Clear()
            For Each chNode As TreeListNode In tl.Nodes
                ' CBool turns a Nothing cell into False, so pipes with no visibility value are
                ' left unselected.
                If CBool(chNode.GetValue(cl_PipeVisibility)) Then
                    tl.Selection.Add(chNode)
                End If
            Next
        Else
            Dim tl = TreeList_Jcts
            tl.Selection.Clear()
            For Each chNode As TreeListNode In tl.Nodes
                If chNode.Checked Then
                    tl.Selection.Add(chNode)
                End If
            Next
        End If
    End Sub

#End Region

#Region "Tooltips"

    ''' <summary>
    ''' Places the hint 10 px right of and 30 px above the cursor. AutoHide is False, so the hint
    ''' stays up until a MouseLeave handler calls TTController.HideHint. AllowHtmlText means Title
    ''' and Tip are parsed for markup.
    ''' </summary>
    Private Sub ShowTooltip(ByVal Title As String, ByVal Tip As String, Optional Image As Bitmap = Nothing)
        Dim loc = Cursor.Position
        loc.X += 10
        loc.Y -= 30

        Dim tooltipArgs As New DevExpress.Utils.ToolTipControllerShowEventArgs()
        tooltipArgs.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True
        tooltipArgs.Title = Title
        tooltipArgs.ToolTip = Tip
        tooltipArgs.ImageOptions.Image = Image

        tooltipArgs.ShowBeak = True
        tooltipArgs.AutoHide = False
        TTController.ShowHint(tooltipArgs, loc)
    End Sub

    ''' <summary>
    ''' Hover raises the help text and the matching MouseLeave handler below hides it again.
    ''' </summary>
    Private Sub IMG_NewObjSettingsHelp_MouseHover(sender As Object, e As EventArgs) Handles IMG_NewObjSettingsHelp.MouseHover

        Dim Tip = "Any pipes/junctions added to the Workspace will be given these settings for this Layer automatically." + vbNewLine + vbNewLine +
            "For example, setting 'New Pipe Color' to blue will make any new pipes added to the Workspace be set as blue on this Layer."

        ShowTooltip("New Pipe/Junction Settings", Tip)
    End Sub

    Private Sub IMG_PipeThicknessVarianceHelp_Hover(sender As Object, e As EventArgs) Handles IMG_PipeThicknessVarianceHelp.MouseHover
        Dim Tip = "When this option is toggled on, all pipes will be sized according to their diameters and the specified variance settings. " +
            "This setting will override existing pipe thickness slider settings."

        ShowTooltip("Pipe Thickness Variance", Tip)
    End Sub

    Private Sub IMG_PipeThicknessVarianceHelp_MouseLeave(sender As Object, e As EventArgs) Handles IMG_PipeThicknessVarianceHelp.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub IMG_NewObjSettingsHelp_MouseLeave(sender As Object, e As EventArgs) Handles IMG_NewObjSettingsHelp.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub IMG_LabelMatchHelp_MouseHover(sender As Object, e As EventArgs) Handles IMG_LabelMatchHelp.MouseHover
        Dim Tip = "When checked, this setting automatically matches shown pipes/junctions (on the Show/Hide && Style panel) to shown labels. " +
            "This means that labels on this Layer are only shown for pipes/junctions that are also shown on this Layer."

        ShowTooltip("Force Shown Labels To Match Shown Objects", Tip)
    End Sub

    Private Sub IMG_ListFromAllScenariosHelp_MouseHover(sender As Object, e As EventArgs) Handles IMG_ListFromAllScenariosHelp.MouseHover
        Dim Tip = "This option allows you to view/edit Layer settings for pipes/junctions from all scenarios, even if they are not present in the active scenario." + vbNewLine + vbNewLine +
            "NOTE: care should be taken when adjusting the Layer settings of pipes/junctions not in the active scenario, as changes will not be shown until a scenario with" +
            " that pipe/junction is loaded and the pipe/junction is shown on this Layer."

        ShowTooltip("List Pipes && Junctions from All Scenarios", Tip)
    End Sub

    Private Sub IMG_ListFromAllScenariosHelp_MouseLeave(sender As Object, e As EventArgs) Handles IMG_ListFromAllScenariosHelp.MouseLeave
        TTController.HideHint()
    End Sub


#End Region

#End Region

#Region "Varied Pipe Thickness Events & Methods"
    ''' <summary>
    ''' Lists the five selection modes that match the All, None, Invert, Workspace and Special
    ''' buttons.
    ''' </summary>
    Friend Enum TreelistSelectionEnum
        None
        All
        Invert
        Workspace
        Special
    End Enum


    Private Sub tb_PipesShown_Click(sender As Object, e As EventArgs) Handles tb_PipesShown.Click
        SelectObjsFromShown(ComponentData.objtypesEnum.objtypePipe)
    End Sub
    Private Sub tb_JctsShown_Click(sender As Object, e As EventArgs) Handles tb_JctsShown.Click
        SelectObjsFromShown(ComponentData.objtypesEnum.objtypeJct)
    End Sub


    ''' <summary>
    ''' Saves only when LoadFlag is False, so a color assigned while LoadFlag is set is not written
    ''' back.
    ''' </summary>
    Private Sub clr_PipeColorDefault_EditValueChanged(sender As Object, e As EventArgs) Handles clr_PipeColorDefault.EditValueChanged
        If Not LoadFlag Then SettingsSave(False)
    End Sub

#Region "Pipe Thickness Variance Flyout"

    ''' <summary>
    ''' Acts as a toggle: a second click closes the flyout it opened.
    ''' </summary>
    Private Sub BTN_VariedPipeThicknessEdit_Click(sender As Object, e As EventArgs) Handles BTN_VariedPipeThicknessEdit.Click
        If Not FLY_VariedPipeThicknessEdit.IsPopupOpen Then
            FLY_VariedPipeThicknessEdit.ShowBeakForm()
        Else
            FLY_VariedPipeThicknessEdit.HideBeakForm()
        End If
    End Sub

    ''' <summary>
    ''' Returns before touching the UI when no row is bound, so the thickness slider is not locked
    ''' until a layer is present. When checked, both the header track bar and the in-cell track bar
    ''' are disabled and made read-only, and the column header is greyed, because variance then
    ''' decides each pipe's thickness.
    ''' </summary>
    Private Sub CHK_VariedPipeThickness_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_VariedPipeThickness.CheckedChanged
        If CurrentLayerRow Is Nothing Then Exit Sub

        If CHK_VariedPipeThickness.Checked Then
            tbr_PipeThicknessHeader.Enabled = False
            RepositoryItemTrackBar1.Enabled = False

            tbr_PipeThicknessHeader.ReadOnly = True
            RepositoryItemTrackBar1.ReadOnly = True

            cl_PipeThickness.AppearanceHeader.ForeColor = Color.DimGray
            CurrentLayerRow.VarianceEnabled = True
            CurrentLayerRow.AcceptChanges()
        Else
            tbr_PipeThicknessHeader.Enabled = True
            RepositoryItemTrackBar1.Enabled = True

            tbr_PipeThicknessHeader.ReadOnly = False
            RepositoryItemTrackBar1.ReadOnly = False

            cl_PipeThickness.AppearanceHeader.ForeColor = Color.FromArgb(64, 64, 64)
            CurrentLayerRow.VarianceEnabled = False
            CurrentLayerRow.AcceptChanges()
        End If

        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Keeps minimum strictly below maximum. When they meet and max is 10 or more, min steps back:
    ''' min 10 against max 10 becomes 9. Otherwise max steps up: min 4 against max 4 makes max 5.
    ''' Each assignment raises the other bar's handler, which repeats the check and also saves.
    ''' </summary>
    Private Sub tbr_minThickness_EditValueChanged(sender As Object, e As EventArgs) Handles tbr_minThickness.EditValueChanged
        If tbr_minThickness.Value >= tbr_maxThickness.Value Then
            If tbr_maxThickness.Value >= 10 Then
                tbr_minThickness.Value -= 1
            Else
                tbr_maxThickness.Value += 1
            End If
        End If
        LBL_MinThickness.Text = CStr(tbr_minThickness.Value)
        LBL_MaxThickness.Text = CStr(tbr_maxThickness.Value)
        If CurrentLayerRow Is Nothing Then Exit Sub
        CurrentLayerRow.VarianceMaximumThickness = tbr_maxThickness.Value
        CurrentLayerRow.VarianceMinimumThickness = tbr_minThickness.Value
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Mirrors the minimum handler from the other side. If max falls to min and min is above 1, min
    ''' drops: max 3 against min 3 makes min 2. At min 1, max is pushed back up to 2, so min never
    ''' goes below 1 through this path.
    ''' </summary>
    Private Sub tbr_maxThickness_EditValueChanged(sender As Object, e As EventArgs) Handles tbr_maxThickness.EditValueChanged
        If tbr_maxThickness.Value <= tbr_minThickness.Value Then
            If tbr_minThickness.Value > 1 Then
                tbr_minThickness.Value -= 1
            Else
                tbr_maxThickness.Value += 1
            End If
        End If
        LBL_MinThickness.Text = CStr(tbr_minThickness.Value)
        LBL_MaxThickness.Text = CStr(tbr_maxThickness.Value)
        If CurrentLayerRow Is Nothing Then Exit Sub
        CurrentLayerRow.VarianceMaximumThickness = tbr_maxThickness.Value
        CurrentLayerRow.VarianceMinimumThickness = tbr_minThickness.Value
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' The custom diameter inputs, units box and their labels are usable only while this box is
    ''' checked. The flag itself is stored on the row either way.
    ''' </summary>
    Private Sub CHK_CustomVariance_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_CustomVariance.CheckedChanged
        If CurrentLayerRow Is Nothing Then Exit Sub
        If CHK_CustomVariance.Checked Then
            NUD_MaximumDiameter.Enabled = True
            NUD_MinimumDiameter.Enabled = True
            CMB_ThicknessUnits.Enabled = True
            LBL_Minimum.Enabled = True
            LBL_Maximum.Enabled = True
            LBL_Diameter.Enabled = True
        Else
            NUD_MaximumDiameter.Enabled = False
            NUD_MinimumDiameter.Enabled = False
            CMB_ThicknessUnits.Enabled = False
            LBL_Minimum.Enabled = False
            LBL_Maximum.Enabled = False
            LBL_Diameter.Enabled = False
        End If
        CurrentLayerRow.CustomVarianceEnabled = CHK_CustomVariance.Checked
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Stores the selected item's Name as the units text. With no selection the row keeps its old
    ''' units but is still accepted and saved.
    ''' </summary>
    Private Sub CMB_ThicknessUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ThicknessUnits.SelectedIndexChanged
        If CurrentLayerRow Is Nothing Then Exit Sub
        If CMB_ThicknessUnits.SelectedItem IsNot Nothing Then
            CurrentLayerRow.VarianceDiameterUnits = CStr(CMB_ThicknessUnits.SelectedItem.Name)
        End If
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

    Private Sub BTN_CloseFlyout_Click(sender As Object, e As EventArgs) Handles BTN_CloseFlyout.Click
        FLY_VariedPipeThicknessEdit.HideBeakForm()
    End Sub

    ''' <summary>
    ''' A minimum at or above the maximum pushes the maximum to min + 1, capped at 1000. Setting min
    ''' to 1000 against max 500 sets max to 1000. Its handler then finds them equal and lowers min
    ''' to 999, so the value finally stored here is 999.
    ''' </summary>
    Private Sub NUD_MinimumDiameter_ValueChanged(sender As Object, e As EventArgs) Handles NUD_MinimumDiameter.ValueChanged
        If NUD_MinimumDiameter.Value >= NUD_MaximumDiameter.Value Then
            NUD_MaximumDiameter.Value = Math.Min(NUD_MinimumDiameter.Value + 1, 1000D)
        End If
        If CurrentLayerRow Is Nothing Then Exit Sub
        ' CStr formats the decimal with the current culture, so the stored text follows the
        ' machine's decimal separator.
        CurrentLayerRow.VarianceMinimumDiameter = CStr(NUD_MinimumDiameter.Value)
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

    ''' <summary>
    ''' Mirror of the minimum rule: a maximum at or below the minimum pulls the minimum to max - 1,
    ''' floored at 0. For example, max 0 against min 0 leaves both at 0, and that pair is stored as
    ''' is.
    ''' </summary>
    Private Sub NUD_MaximumDiameter_ValueChanged(sender As Object, e As EventArgs) Handles NUD_MaximumDiameter.ValueChanged
        If NUD_MinimumDiameter.Value >= NUD_MaximumDiameter.Value Then
            NUD_MinimumDiameter.Value = Math.Max(NUD_MaximumDiameter.Value - 1, 0D)
        End If
        If CurrentLayerRow Is Nothing Then Exit Sub
        CurrentLayerRow.VarianceMaximumDiameter = CStr(NUD_MaximumDiameter.Value)
        CurrentLayerRow.AcceptChanges()
        SettingsSave(False)
    End Sub

#End Region

#End Region

End Class
