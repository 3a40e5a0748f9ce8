' Handles several actions for the main MDI form: the password dialogs, switching Workspace Layers
' on and off, exporting a sorted list of junctions and pipes to a text file, choosing between a
' plain run and a parametric study, and forwarding the special-conditions buttons. Each password
' routine reuses one Password_Form and keeps reshowing it until the matching Lock call succeeds or
' the user cancels. Both layer handlers flip the shared LayersUseSimplifiedView flag, update the
' Layers tab, and then call ApplyCurrentLayersToWorkspace. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    Friend Enum ArrangeWindowsEnum
        Tile4 = 0
        Vertical2 = 1
        Vertical3 = 2
        Horizontal2 = 3
        Horizontal3 = 4
        Reset = 5
    End Enum

    ''' <summary>
    ''' The values are fixed explicitly, so an uninitialised variable of this type defaults to
    ''' Unknown (0).
    ''' </summary>
    Friend Enum DockOptionsEnum
        Unknown = 0
        Float = 1
        DockTopAutoHide = 2
        DockLeftAutoHide = 3
        DockBottomAutoHide = 4
        DockRightAutoHide = 5
        Document = 6
        DockTop = 7
        DockLeft = 8
        DockBottom = 9
        DockRight = 10
        Hidden = 11
    End Enum

    ''' <summary>
    ''' Pairs a pipe-or-junction flag and a junction type with a special condition and its display
    ''' text.
    ''' </summary>
    Private Structure SpecialConditionActionItem
        Public IsPipe As Boolean
        Public JctType As GlobalDeclarations.JunctionTypeEnum
        Public SpecialCondition As GlobalDeclarations.SpecCondEnum
        Public SpecialConditionText As String
    End Structure

    ''' <summary>
    ''' Keeps reshowing the same dialog instance until Lock.ChangePassword returns True, so earlier
    ''' entries stay in the fields between attempts. Cancelling or leaving the new password blank
    ''' exits without changing ModelSavedFlag, and Using disposes the form even on Exit Sub.
    ''' </summary>
    Private Sub ChangePassword()
        Dim DSR As DialogResult = DialogResult.OK

        Using REQ As New Password_Form

        REQ.Format_ChangePassword()
        DSR = REQ.ShowDialog

        If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
            Do Until Lock.ChangePassword(REQ.TXT_ExistingPassword.Text, REQ.TXT_Password.Text)
                MsgBox("Validation Failed, Try Again")
                DSR = REQ.ShowDialog

                If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
                Else
                    Exit Sub
                End If
            Loop

            ' Reached only after Lock accepts the change. The model is then flagged as unsaved, so
            ' the new password has to be saved.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            MsgBox("Password Changed")
        End If
        End Using
    End Sub
    ''' <summary>
    ''' Follows the same retry loop as ChangePassword. Only TXT_Password is checked and passed on
    ''' here, as the password to validate against.
    ''' </summary>
    Private Sub RemovePassword()
        Dim DSR As DialogResult = DialogResult.OK

        Using REQ As New Password_Form

        REQ.Format_RemovePassword()
        DSR = REQ.ShowDialog

        If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
            Do Until Lock.RemovePassword(REQ.TXT_Password.Text)
                MsgBox("Validation Failed, Try Again")
                DSR = REQ.ShowDialog

                If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
                Else
                    Exit Sub
                End If
            Loop

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            MsgBox("Password Removed")
        End If
        End Using
    End Sub
    ''' <summary>
    ''' The checkbox is preloaded from Lock, so the dialog opens with the current read-only setting.
    ''' Whatever state it has on OK is applied together with the password check.
    ''' </summary>
    Private Sub ChangePasswordSettings()
        Dim DSR As DialogResult = DialogResult.OK

        Using REQ As New Password_Form

        REQ.Format_ChangePasswordSettings()
        REQ.CHK_AllowREADONLY.Checked = Lock.GetAllowReadOnly()

        DSR = REQ.ShowDialog

        If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
            Do Until Lock.ChangePasswordSettings(REQ.TXT_Password.Text, REQ.CHK_AllowREADONLY.Checked)
                MsgBox("Validation Failed, Try Again")
                DSR = REQ.ShowDialog

                If DSR = DialogResult.OK AndAlso REQ.TXT_Password.Text <> "" Then
                Else
                    Exit Sub
                End If
            Loop

            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            MsgBox("Password Settings Applied")
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Flips the shared flag instead of reading the toggle's own state, so the two stay consistent
    ''' only if nothing else changes the flag.
    ''' </summary>
    Private Sub TGL_SimpleLayersView_CheckedChanged(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles TGL_SimpleLayersView.CheckedChanged
        LayersUseSimplifiedView = Not LayersUseSimplifiedView

        If LayersUseSimplifiedView Then
            FORMMDIControls.tbLayers.Enabled = False
            FORMMDIControls.tbLayers.Tooltip = "Workspace Layers are currently disabled. To use Layers, re-enable them in the top right of the Workspace toolbar."
            TGL_SimpleLayersView.Caption = "Layers Disabled"
            ' If the Layers page is showing when it is disabled, the view moves to the Scenario
            ' page so a disabled page is not left on screen.
            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbLayers Then FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
        Else
            FORMMDIControls.tbLayers.Enabled = True
            FORMMDIControls.tbLayers.Tooltip = ""
            TGL_SimpleLayersView.Caption = "Layers Enabled"
        End If

        ApplyCurrentLayersToWorkspace()
    End Sub

    ''' <summary>
    ''' Pressed is cleared at once, so the button acts like a one-shot click. The image (index 0 =
    ''' disabled, 1 = enabled) shows the current state instead.
    ''' </summary>
    Private Sub tb_EnableLayers_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_EnableLayers.ItemClick
        LayersUseSimplifiedView = Not LayersUseSimplifiedView
        tb_EnableLayers.Pressed = False

        If LayersUseSimplifiedView Then
            ' Only the direct children of the first root node are visited. Nodes whose Tag is not
            ' a LayerRow are skipped.
            For Each CurrentNode As DevExpress.XtraTreeList.Nodes.TreeListNode In WorkspaceLayers.TreeList_Layer.Nodes.FirstNode.Nodes
                Dim CT As Workspace_Layers_DS.LayerRow = CType(CurrentNode.Tag, Workspace_Layers_DS.LayerRow)
                If CT Is Nothing Then Continue For
                ' Categories 1, 2 and 4 are hidden, and each tree cell is updated too so the grid
                ' matches the row.
                If CT.LayerCategory = 1 Or CT.LayerCategory = 2 Or CT.LayerCategory = 4 Then
                    CT.LayerVisible = False
                    CurrentNode.SetValue(WorkspaceLayers.cl_LayerVisible, CT.LayerVisible)
                End If
            Next
            ' Commits the visibility edits so the dataset no longer holds them as pending changes.
            WorkspaceLayersDS.AcceptChanges()

            FORMMDIControls.tbLayers.Enabled = False
            FORMMDIControls.tbLayers.Tooltip = "Workspace Layers are currently disabled. To use Layers, re-enable them in the top right of the Workspace toolbar."
            tb_EnableLayers.Image = ImageCollection1.Images(0)

            If FORMMDIControls.tabTop.SelectedTabPage Is FORMMDIControls.tbLayers Then FORMMDIControls.tabTop.SelectedTabPage = FORMMDIControls.tbScenario
        Else
            FORMMDIControls.tbLayers.Enabled = True
            FORMMDIControls.tbLayers.Tooltip = ""
            tb_EnableLayers.Image = ImageCollection1.Images(1)
        End If

        ApplyCurrentLayersToWorkspace()
    End Sub

    Private Sub tb_File_SaveListPipesAndJcts_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_File_SaveListPipesAndJcts.ItemClick

        ' The export runs only when there is at least one pipe or junction.
        If MaxPipeIndex <= 0 And MaxJctIndex <= 0 Then
            MessageBox.Show("There are no pipes or junctions to save to a list.")
            Exit Sub
        End If
        Dim jj As Integer
        Dim ii As Integer
        Dim kk As Integer
        'These 2 integer arrays will contain sorted indexes
        'They let us list the contents of the GoJunction and GoPipe in alpha-numeric order.
        Dim i_SortedPipe(MaxPipeIndex) As Integer
        ' The arrays are sized Max+1 and used 1-based. For example, MaxJctIndex = 3 gives slots
        ' 0..3, and slots 1..3 receive the sorted junction indexes.
        Dim i_SortedJct(MaxJctIndex) As Integer

        Dim d_jcts2 As New Dictionary(Of Integer, Tuple(Of Integer, String, String))
        Dim d_pipes As New Dictionary(Of Integer, Tuple(Of Integer, String))
        Dim s_pipefilename As String = ""
        With CMDialogSave
            .Filter = "Text Files|*.txt|Comma Separated Values|*.csv|All Files|*.*"
            .FileName = "*.csv"
            If .ShowDialog() = DialogResult.OK Then
                ' If the dialog is cancelled, s_pipefilename stays empty, and the Len check below
                ' ends the export.
                s_pipefilename = CMDialogSave.FileName
            End If
        End With

        'User hit 'cancel' or the form equivalent.
        If Len(s_pipefilename) = 0 Then Exit Sub

        'Sort the pipes
        If MaxPipeIndex >= 1 Then
            ' Sorting runs only when there are objects. For a zero count the loop below does not
            ' run, so the unsorted array is never read.
            SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetAll, kk, i_SortedPipe, 0)
        End If

        'Sort jcts
        If MaxJctIndex >= 1 Then
            'Sort the junctions
            SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetAll, kk, i_SortedJct, 0)
        End If

        Dim junct As JunctionCommon
        For jj = 1 To MaxJctIndex
            ' Looks up each junction through its sorted position. The dictionary key is that
            ' position (1..MaxJctIndex).
            junct = JctObj(i_SortedJct(jj))
            With junct
                d_jcts2.Add(jj, Tuple.Create(Of Integer, String, String)(.Number, ComponentData.JunctionTypeText(.JctType), .Name))
            End With
        Next
        Dim pipeP As Pipe_Cls

        For ii = 1 To MaxPipeIndex
            pipeP = PipeObj(i_SortedPipe(ii))
            With pipeP
                d_pipes.Add(ii, Tuple.Create(Of Integer, String)(.Number, .Name))
            End With
        Next

        ' The text is one line per object with comma-separated fields, under a "Junctions:" or
        ' "Pipes:" header. For example, junction number 5 named Tank gives "5,<type text>,Tank".
        Dim s_out As String = ""
        Dim s_delim As String = ","

        If MaxJctIndex > 0 Then
            s_out &= "Junctions:" & vbNewLine
        End If
        For Each pair In d_jcts2
            s_out &= pair.Value.Item1 & s_delim & pair.Value.Item2 & s_delim & pair.Value.Item3 & vbNewLine
        Next

        If MaxPipeIndex > 0 Then
            s_out &= "Pipes:" & vbNewLine
        End If
        For Each pair In d_pipes
            s_out &= pair.Value.Item1 & s_delim & pair.Value.Item2 & vbNewLine
        Next

        ' WriteAllText replaces any existing file at the chosen path.
        System.IO.File.WriteAllText(s_pipefilename, (s_out))
    End Sub

    ''' <summary>
    ''' A String item selects a normal run and turns parametric mode off. Any other item is cast to
    ''' Parametric.Study and selects that study.
    ''' </summary>
    Private Sub TB_ParaRepoItemComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TB_ParaRepoItemComboBox.SelectedIndexChanged
        Dim CB As DevExpress.XtraEditors.ComboBoxEdit = CType(sender, DevExpress.XtraEditors.ComboBoxEdit)
        If TypeOf CB.SelectedItem Is String Then
            ComponentData.SolutionUtilitiesData.ParametricStudyManager.RunParametric = False
            ' The run icon shows the undefined variant while the model is not ready.
            tb_Common_Run.Image = If(ModelReady, My.Resources.Run16, My.Resources.Run16Undefined)
            FORMMenus.tb_Common_Run.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Run Model", "", "", "", "", "", "")

        Else
            ComponentData.SolutionUtilitiesData.ParametricStudyManager.RunParametric = True
            FORMMenus.tb_Common_Run.ToolTipText = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, "Run Parametric", "", "", "", "", "", "")
            'on selecting a different para, set the combo image based on existing definition
            tb_Common_Run.Image = If(ModelReady AndAlso
                ComponentData.SolutionUtilitiesData.ParametricStudyManager.IsDefined(),
                My.Resources.FastForwardRun,
                My.Resources.FastForwardRunUndefined)

            ' IndexOf gives -1 if the study is not in Studies, and that -1 is stored as the
            ' selected index.
            Dim compareIndex As Integer = ComponentData.SolutionUtilitiesData.ParametricStudyManager.Studies.IndexOf(CType(CB.SelectedItem, Parametric.Study))
            ComponentData.SolutionUtilitiesData.ParametricStudyManager.SelectedStudyIndex = compareIndex
        End If
    End Sub

    ''' <summary>
    ''' Both the toolbar button and the menu item run the same routine.
    ''' </summary>
    Private Sub SpecialConditions_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles TB_Button_SpecialConditions.ItemClick, TS_SM_SpecialConditions.ItemClick
        TB_Button_SpecialConditions_ItemClick()
    End Sub

End Class
