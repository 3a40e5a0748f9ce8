' Handlers for the main MDI window's Edit, File and developer View menu commands, plus a routine
' that fills the equation image list. Most handlers either open a modal dialog form or hand off to
' module routines such as SolveMod, Dialog_Mod, Printer_Mod and GSCManager, sharing global state
' like FORMMDI, ModelSavedFlag and PipeObj. The results-transfer command picks one of three flows
' from the GSC access mode and the sizing mode. When it is not cancelled, it ends by updating the
' model status. The developer toggles flip global flags and copy them into toolbar check states.
#Region "Imports"
Imports System.Math
Imports System.ServiceModel
Imports System.Text
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Svg
Imports C1.Win
Imports EGIS.ShapeFileLib
#End Region ' Imports

Partial Friend Class MDI_Form
    Inherits System.Windows.Forms.Form

#Region "MDI Menu Sub Procedures"

#Region "Edit Menu"

    Friend Sub MNU_EditGroupManager()
        Dim frm As New GroupMgr_Form
        ' The group type argument is -1 converted to the enum, not a named member of it.
        frm.SetUpGroupManagerForm(False, CType(-1, Group_Cls.grouptypeEnum))
    End Sub

    Friend Sub MNU_EditGroupSelect()
        Dim frm As New GroupSelect_Form
        ' Shown modally with the main form as owner, so this handler returns only after the dialog
        ' closes.
        frm.ShowDialog(Me)
    End Sub

    Friend Sub MNU_EditSelectLinkedPipes()

        ' All link-group selection logic lives in Optimization_Mod; this handler only forwards the
        ' menu click.
        Optimization_Mod.SelectPipesInLinkGroup()

    End Sub

    Friend Sub MNU_EditSpecialConditions_DEAD()

    End Sub

    ''' <summary>
    ''' The branch is chosen by access mode and sizing mode. For example, gscAccess = gscAccessUse
    ''' with sizing mode None takes the second branch, while any sizing mode other than None or
    ''' Unavailable takes the last branch whatever the access mode.
    ''' </summary>
    Friend Sub MNU_EditTransfer()
        Dim Response As DialogResult
        Dim M As Integer
        Dim TransferCanceled As Boolean
        ' No GSC use and no sizing, so the only possible transfer is results to initial guesses,
        ' confirmed by a yes/no prompt.
        If (FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse) And (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable) Then
            Response = ShowMessage("Save the current results as the new initial guesses?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            If Response = DialogResult.Yes Then
                SolveMod.SaveResultsAsInitialGuess(False)
            End If
        ElseIf (FORMMDI.gscAccess = gscAccessEnum.gscAccessUse) And (FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeNone Or FORMMDI.APS_ANS_SizingMode = aps_ans_sizingmodeEnum.aps_ans_sizingmodeUnavailable) Then
            Dim frmRadioButtons As New General_RadioButtons_Form
            With frmRadioButtons
                .Text = "Transfer Results Options"
                .ShowRemember = False
                .LBL_GeneralOptions.Text = "Transfer which data?"
                .NumOptions = 3
                .OPT_GeneralOptions_Option1.Text = "&Both GSC Variable Data and Calculated Results"
                .OPT_GeneralOptions_Option2.Text = "&GSC Variable Data Only"
                .OPT_GeneralOptions_Option3.Text = "&Calculated Results only"
                .OPT_GeneralOptions_Option1.Checked = True
                .ArrangeForm(False)
                .HelpID = 68
                Response = .ShowDialog()
                If Response <> DialogResult.OK Then Exit Sub
                ' OptChosen is zero-based here: 0 is both, 1 is GSC data only, and 2 is results
                ' only. The cancel check runs only when GSC data will be transferred, and a True
                ' return aborts before anything changes.
                If (.OptChosen = 0 Or .OptChosen = 1) Then
                    TransferCanceled = UserCancelCheck(False, False)
                    If TransferCanceled = True Then
                        Exit Sub
                    End If
                End If
                If (.OptChosen = 0 Or .OptChosen = 1) Then
                    ' GSC variable values are transferred before the results are saved as initial
                    ' guesses, so option 0 performs both in that order.
                    GSCManager.TransferSolverValuesToUser(False)
                End If
                If (.OptChosen = 0 Or .OptChosen = 2) Then
                    SolveMod.SaveResultsAsInitialGuess(False)
                End If
                If (.OptChosen = 0 Or .OptChosen = 1) Then
                    ' Output windows are cleared only after a GSC transfer, and TransferCanceled
                    ' is checked again after the call.
                    ClearOutputWindows(False, True, False, TransferCanceled, False)
                    If TransferCanceled = True Then
                        Response = DialogResult.Cancel
                    End If
                End If
            End With
        Else
            ' Sizing mode is active, so the choice is between calculated pipe sizes and calculated
            ' results.
            Dim frmRadioButtons As New General_RadioButtons_Form
            With frmRadioButtons
                .Text = "Transfer Results Options"
                .ShowRemember = False
                .LBL_GeneralOptions.Text = "Transfer which data?"
                .NumOptions = 3
                .OPT_GeneralOptions_Option1.Text = "Both Calculated Pipe Sizes and Calculated Results"
                .OPT_GeneralOptions_Option2.Text = "Calculated Pipe Sizes Only"
                .OPT_GeneralOptions_Option3.Text = "Calculated Results only"
                ' The default choice follows the optimisation level: level 5 preselects both, and
                ' every other level preselects results only.
                If OptimizationData.OptimizeLevel = 5 Then
                    .OPT_GeneralOptions_Option1.Checked = True
                Else
                    .OPT_GeneralOptions_Option3.Checked = True
                End If
                .ArrangeForm(False)
                .HelpID = 68
                Response = .ShowDialog()
                If Response <> DialogResult.OK Then Exit Sub
                If .OptChosen = 0 Or .OptChosen = 1 Then
                    ' At level 4 the optimum holds continuous diameters; answering No leaves every
                    ' pipe size unchanged.
                    If OptimizationData.OptimizeLevel = 4 Then
                        Response = ShowMessage("The current optimum is for continuous pipe sizes only. Are you sure you want to transfer the continuous pipe diameters?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        If Response = DialogResult.No Then Exit Sub
                    End If
                    ' Pipe objects are indexed from 1 to MaxPipeIndex, so index 0 is never
                    ' touched.
                    For M = 1 To MaxPipeIndex
                        PipeObj(M).SetPipeSizeToOptimum(False)
                    Next M
                End If
                If .OptChosen = 0 Or .OptChosen = 2 Then
                    SolveMod.SaveResultsAsInitialGuess(False)
                End If
            End With
        End If
        ' Reached on every path that does not exit early, including the first branch when the user
        ' answers No to the prompt.
        SolveMod.SetModelStatus(False, False, True)
    End Sub

#End Region ' Edit Menu

#Region "File Menu"

    Friend Sub MNU_FileExportPicture()
        Printer_Mod.PrintReport(Printer_Mod.ExportEnum.jpg)

    End Sub

    Friend Sub MNU_FileLoadBackgroundPicture()
        Dim ErrNumber As Integer, M As Integer
        ' Marks the model unsaved without downgrading an existing erase-output-required flag to
        ' the weaker state.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If
        Dim Response As DialogResult
        ' Acts as a toggle: if a background picture is already present, its path is cleared and no
        ' file dialog is shown.
        If FORMWorkspace.BackgroundPictureExists Then
            FORMWorkspace.BackgroundPicturePath = ""
        Else
            Response = Common_Mod.DisplayOpenFileDialog("Load Picture", "Pictures (*.bmp;*.emf;*.gif;*.jpg;*.png;*.rle;*.wmf)|*.bmp;*.emf;*.gif;*.jpg;*.png;*.rle;*.wmf|Bitmap (*.bmp)|*.bmp|Enhanced Metafile(*.emf)|*.emf|GIF (*.gif)|*.gif|JPEG (*.jpg)|*.jpg|Run-length encoded (*.rle)|*.rle|Metafile (*.wmf)|*.wmf|All (*.*)|*.*", "*.*", "*.bmp;*.emf;*.gif;*.jpg;*.png;*.rle;*.wmf", Me, Nothing)
            If Response = DialogResult.OK Then
                ' The VB Err object is checked after the dialog returns OK, and a nonzero number
                ' is reported instead of loading the file.
                If Err.Number = 0 Then
                    ' The path is read from CMDialogOpen rather than from the helper's return
                    ' value.
                    FORMWorkspace.BackgroundPicturePath = (CMDialogOpen.FileName)
                Else
                    Dim Message As New StringBuilder
                    Message.AppendLine("The following error occurred while opening the file:")
                    Message.AppendLine()
                    ' Indents the error text by six spaces under the heading line.
                    Message.Append(" "c, 6).AppendLine(Workspace_Mod.CMDialogErrorCheck(Err.Number))
                    ShowMessage(Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                End If
            End If
        End If
    End Sub

    Friend Sub MNU_FileSaveGraphAs()
        Dialog_Mod.SaveGraphDialog()
    End Sub

    Friend Sub MNU_FileSaveOutputToFile()
        ' The input form is refreshed before the format dialog is created; SetUpFormBeforeLoad
        ' then runs before FormatType is assigned and the dialog is shown.
        FORMInput.RefreshForm()
        Dim frm As New PrintFormat_Form
        With frm
            .SetUpFormBeforeLoad()
            .FormatType = FormatOutputEnum.SaveText
            .ShowDialog(Me)
        End With
    End Sub

    Friend Sub MNU_FileSaveOutputToFileAs()
        ' Same sequence as the plain save command; only the SaveTextAs format type differs.
        FORMInput.RefreshForm()
        Dim frm As New PrintFormat_Form
        With frm
            .SetUpFormBeforeLoad()
            .FormatType = FormatOutputEnum.SaveTextAs
            .ShowDialog(Me)
        End With
    End Sub

    Friend Sub MNU_FileSuperfile()
        Dialog_Mod.SaveSuperfile()
    End Sub

#End Region ' File Menu

#Region "View Menu"

    Friend Sub MNU_Dev_EXEMode()

        ' The flag and the toolbar button's check state are updated together so they stay in step.
        EXE_Mode = Not EXE_Mode
        FORMMenus.TB_DEVELOPER_EXEMODE.Checked = EXE_Mode
    End Sub

    Friend Sub MNU_DevErrorTrapping()

        ' Toggles solver error trapping and mirrors the new state into the developer toolbar
        ' button.
        MenuStateSolverErrorTrapping = Not MenuStateSolverErrorTrapping
        FORMMenus.TB_DEVELOPER_SOLVERERRORTRAPPING.Checked = MenuStateSolverErrorTrapping
    End Sub

#End Region ' View Menu

#End Region ' MDI Menu Sub Procedures

#Region "Public SubProcedurs"

    ''' <summary>
    ''' The list is cleared first, so calling this again rebuilds it instead of appending
    ''' duplicates. Each image's index is its position in the Add sequence. Because eqDH_Q is added
    ''' twice, it occupies indexes 0 and 1, and every later image sits one place higher than it
    ''' would otherwise.
    ''' </summary>
    Public Sub LoadImages()

        Try

            IML_Equations.Clear()
            IML_Equations.Add(My.Resources.eqDH_Q)
            IML_Equations.Add(My.Resources.eqDH_Q)
            IML_Equations.Add(My.Resources.eqDP_Q)
            IML_Equations.Add(My.Resources.eqDH_M)
            IML_Equations.Add(My.Resources.eqDP_M)
            IML_Equations.Add(My.Resources.eqDH_V)
            IML_Equations.Add(My.Resources.eqDP_V)
            IML_Equations.Add(My.Resources.eqDH_R)
            IML_Equations.Add(My.Resources.eqDP_R)
            IML_Equations.Add(My.Resources.eqK_Q)
            IML_Equations.Add(My.Resources.eqK_M)
            IML_Equations.Add(My.Resources.eqK_V)
            IML_Equations.Add(My.Resources.eqK_R)
            IML_Equations.Add(My.Resources.eqNPSH_Q)
            IML_Equations.Add(My.Resources.eqNPSP_Q)
            IML_Equations.Add(My.Resources.eqNPSH_M)
            IML_Equations.Add(My.Resources.eqNPSP_M)
            IML_Equations.Add(My.Resources.eqNPSH_N)
            IML_Equations.Add(My.Resources.eqNPSP_N)
            IML_Equations.Add(My.Resources.eqEFF_Q)
            IML_Equations.Add(My.Resources.eqEFF_M)
            IML_Equations.Add(My.Resources.eqPOWER_Q)
            IML_Equations.Add(My.Resources.eqPOWER_M)
            IML_Equations.Add(My.Resources.eqNPSHR_N)
            IML_Equations.Add(My.Resources.eqNPSPR_N)
            IML_Equations.Add(My.Resources.eqRHO_T)
            IML_Equations.Add(My.Resources.eqMU_T)
            IML_Equations.Add(My.Resources.eqCP_T)
            IML_Equations.Add(My.Resources.eqK_T)
            IML_Equations.Add(My.Resources.eqPV_T)
            IML_Equations.Add(My.Resources.eqRHO_S)
            IML_Equations.Add(My.Resources.eqMu_s)
            IML_Equations.Add(My.Resources.eqXY_DH_Q)
            IML_Equations.Add(My.Resources.eqXY_DP_Q)
            IML_Equations.Add(My.Resources.eqXY_DH_M)
            IML_Equations.Add(My.Resources.eqXY_DP_M)
            IML_Equations.Add(My.Resources.eqXY_DH_V)
            IML_Equations.Add(My.Resources.eqXY_DP_V)
            IML_Equations.Add(My.Resources.eqXY_DH_R)
            IML_Equations.Add(My.Resources.eqXY_DP_R)
            IML_Equations.Add(My.Resources.eqXY_NPSH_Q)
            IML_Equations.Add(My.Resources.eqXY_NPSP_Q)
            IML_Equations.Add(My.Resources.eqXY_NPSH_M)
            IML_Equations.Add(My.Resources.eqXY_NPSP_M)
            IML_Equations.Add(My.Resources.eqXY_EFF_Q)
            IML_Equations.Add(My.Resources.eqXY_EFF_M)
            IML_Equations.Add(My.Resources.eqQR_Q)
            IML_Equations.Add(My.Resources.eqQR_M)
            IML_Equations.Add(My.Resources.eqCV_H)
            IML_Equations.Add(My.Resources.eqCV_P)
            IML_Equations.Add(My.Resources.eqXY_CV_H)
            IML_Equations.Add(My.Resources.eqXY_CV_P)
            IML_Equations.Add(My.Resources.Eqn_Kv_dH)
            IML_Equations.Add(My.Resources.Eqn_Kv_dP)
            IML_Equations.Add(My.Resources.Eqn_Kv_f_dH)
            IML_Equations.Add(My.Resources.Eqn_Kv_f_dP)
        Catch ex As Exception
            ' Any exception is logged and swallowed, leaving the list with only the images added
            ' before the failure.
            WriteLog(ex)
        End Try

    End Sub

    Public Sub ShowMainForms()

    End Sub

#End Region ' Public SubProcedurs

End Class
