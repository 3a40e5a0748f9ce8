' A user control that shows a vertical checklist of analysis setup steps. Each row has a picture
' box for a tick or exclamation mark, a link label and an open button. SetupUCBeforeLoad must run
' before the control is shown: it stacks the rows that apply at a fixed 22-unit pitch, hides or
' greys rows according to global feature flags and FORMMDI modes, sets the control height, and
' then calls ShowCheckMarks. ShowCheckMarks reads FORMMDI.CheckList_Status for each row to choose
' the mark, and hides the mark of any disabled row. Every label handler opens the matching editor
' through FORMMDI, clears FORMWorkspace.UndoFlag and redraws the marks; image and button clicks
' are routed to those label handlers.
Option Strict Off
Option Explicit On

Friend Class CheckList_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Indexes used only by the ShowCheckMarks loop. This is not the display order:
    ''' SetupUCBeforeLoad stacks the rows as Solution, System Properties, Pipes/Junctions, Cost,
    ''' GSC, Transient, Optimisation. ControlIndexMax shares the value 7 with SectionPipes so the
    ''' loop reaches every case, and it must be raised if a row is added.
    ''' </summary>
    Private Enum ControlIndexEnum
        ControlIndexSolutionControl = 0
        ControlIndexSystemProperties = 1
        ControlIndexDefinePipesJcts = 2
        ControlIndexOptimizationControl = 3
        ControlIndexTransientControl = 4
        ControlIndexCostSettings = 5
        ControlIndexGSC = 6
        ControlIndexSectionPipes = 7
        ControlIndexMax = 7
    End Enum

    Friend Sub SetupUCBeforeLoad()
        ' Arrays have slots 0 to 8, and the loop fills 0 to 7. At most six rows are ever placed
        ' (slots 0 to 5), because the cost and optimisation rows are never both shown.
        Dim ControlPos(8) As Single
        Dim LabelPos(8) As Single
        Dim ButtonPos(8) As Single
        Dim iDelta As Integer
        Dim i As Integer

        ' In EXE_Mode any failing statement is skipped, and layout continues with the rest of the
        ' rows.
        If EXE_Mode Then On Error Resume Next
        If Me.DesignMode Then
            'Certain values cannot be set if the control is in Design mode.
            Exit Sub
        End If

        ' Each row sits 22 units below the previous one. The label offset is 3 units lower than
        ' the image and the button, so its text lines up with them. For example, slot 2 gives
        ' 15+44=59 for the image and the button, and 18+44=62 for the label.
        iDelta = 22
        ControlPos(0) = 15 : LabelPos(0) = 18 : ButtonPos(0) = 15
        For i = 1 To 7
            ControlPos(i) = ControlPos(0) + (i * iDelta)
            LabelPos(i) = LabelPos(0) + (i * iDelta)
            ButtonPos(i) = ButtonPos(0) + (i * iDelta)
        Next i

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Starts at -1 so the first increment lands on slot 0. A row takes the next slot only when
        ' it is shown, so hidden rows leave no gap.
        i = -1

        i = i + 1
        IMG_Check_SolutionControl.Top = ControlPos(i)
        LBL_Check_SolutionControl.Top = LabelPos(i)
        BTN_Open_SolutionControl.Top = ButtonPos(i)

        i = i + 1
        IMG_Check_SysProperties.Top = ControlPos(i)
        LBL_Check_SysProperties.Top = LabelPos(i)
        BTN_Open_SysProperties.Top = ButtonPos(i)

        i = i + 1
        IMG_Check_PipesAndJct.Top = ControlPos(i)
        LBL_Check_PipesAndJct.Top = LabelPos(i)
        BTN_Open_PipesAndJct.Top = ButtonPos(i)

        ' The cost row and the optimisation row depend on the same test in opposite ways. With
        ' automated sizing, the cost row is hidden and takes no slot, and the optimisation row is
        ' placed last. The cost image's visibility is left to ShowCheckMarks.
        If IsAutomatedSizingUsedAny() Then
            IMG_Check_CostSettings.Visible = False
            LBL_Check_CostSettings.Visible = False
            BTN_Open_CostSettings.Visible = False
        Else
            i = i + 1
            IMG_Check_CostSettings.Top = ControlPos(i)
            LBL_Check_CostSettings.Top = LabelPos(i)
            BTN_Open_CostSettings.Top = ButtonPos(i)
            LBL_Check_CostSettings.Visible = True
            BTN_Open_CostSettings.Visible = True
            ' When costs are not calculated, the row keeps its slot but is greyed out.
            ' ShowCheckMarks later sets the image again, then hides it because it is disabled.
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc Then
                IMG_Check_CostSettings.Enabled = False
                IMG_Check_CostSettings.Image = IMG_CheckDisabled.Image
                LBL_Check_CostSettings.Enabled = False
                BTN_Open_CostSettings.Enabled = False
            Else
                IMG_Check_CostSettings.Enabled = True
                LBL_Check_CostSettings.Enabled = True
                BTN_Open_CostSettings.Enabled = True
            End If
        End If

        ' Without GSC the row is hidden and also disabled. Disabling matters because
        ' ShowCheckMarks makes the GSC image visible unconditionally, and only the Enabled check
        ' hides it again.
        If GSCEnabled Then
            i = i + 1
            IMG_Check_GSCSettings.Top = ControlPos(i)
            LBL_Check_GSCSettings.Top = LabelPos(i)
            BTN_Open_GSCSettings.Top = ButtonPos(i)
            IMG_Check_GSCSettings.Visible = True
            LBL_Check_GSCSettings.Visible = True
            BTN_Open_GSCSettings.Visible = True
            ' When GSC access is ignored, the row keeps its slot but is greyed out.
            If FORMMDI.gscAccess = gscAccessEnum.gscAccessIgnore Then
                IMG_Check_GSCSettings.Enabled = False
                IMG_Check_GSCSettings.Image = IMG_CheckDisabled.Image
                LBL_Check_GSCSettings.Enabled = False
                BTN_Open_GSCSettings.Enabled = False
            Else
                IMG_Check_GSCSettings.Enabled = True
                LBL_Check_GSCSettings.Enabled = True
                BTN_Open_GSCSettings.Enabled = True
            End If
        Else
            IMG_Check_GSCSettings.Visible = False
            LBL_Check_GSCSettings.Visible = False
            BTN_Open_GSCSettings.Visible = False
            IMG_Check_GSCSettings.Enabled = False
            LBL_Check_GSCSettings.Enabled = False
            BTN_Open_GSCSettings.Enabled = False
        End If

        ' Same pattern as GSC. Without XTS the row takes no slot, and disabling it keeps
        ' ShowCheckMarks from showing its image.
        If XTSEnabled Then
            i = i + 1
            IMG_Check_TransientControl.Top = ControlPos(i)
            LBL_Check_TransientControl.Top = LabelPos(i)
            BTN_Open_TransientControl.Top = ButtonPos(i)
            IMG_Check_TransientControl.Visible = True
            LBL_Check_TransientControl.Visible = True
            BTN_Open_TransientControl.Visible = True
            ' A steady-state analysis greys the transient row out but leaves it in its slot.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                IMG_Check_TransientControl.Enabled = False
                IMG_Check_TransientControl.Image = IMG_CheckDisabled.Image
                LBL_Check_TransientControl.Enabled = False
                BTN_Open_TransientControl.Enabled = False
            Else
                IMG_Check_TransientControl.Enabled = True
                LBL_Check_TransientControl.Enabled = True
                BTN_Open_TransientControl.Enabled = True
            End If
        Else
            IMG_Check_TransientControl.Visible = False
            LBL_Check_TransientControl.Visible = False
            BTN_Open_TransientControl.Visible = False
            IMG_Check_TransientControl.Enabled = False
            LBL_Check_TransientControl.Enabled = False
            BTN_Open_TransientControl.Enabled = False
        End If

        ' Placed after every other row, so the optimisation row is always the last visible one
        ' when automated sizing is used.
        If IsAutomatedSizingUsedAny() Then
            i = i + 1
            IMG_Check_OptControl.Top = ControlPos(i)
            LBL_Check_OptControl.Top = LabelPos(i)
            BTN_Open_OptControl.Top = ButtonPos(i)
            IMG_Check_OptControl.Visible = True
            LBL_Check_OptControl.Visible = True
            BTN_Open_OptControl.Visible = True
       Else
            IMG_Check_OptControl.Visible = False
            LBL_Check_OptControl.Visible = False
            BTN_Open_OptControl.Visible = False
        End If

        ' The section-pipes row is always hidden and never takes a slot.
        IMG_Check_SectionPipes.Visible = False
        LBL_Check_SectionPipes.Visible = False
        BTN_Open_SectionPipes.Visible = False

        ' Height is the top of the last used slot, plus one pitch, plus the 15-unit top margin as
        ' a bottom margin. Example: with cost, GSC and transient rows all shown, i is 5, so
        ' 125+22+15=162. With only the three fixed rows plus the cost row, i is 3, so
        ' 81+22+15=118.
        Me.Height = System.Math.Floor(ControlPos(i) + iDelta + ControlPos(0))

        ' Runs after the Enabled flags are set, because ShowCheckMarks uses them to hide the
        ' images of greyed rows.
        Call ShowCheckMarks()
    End Sub

    Private Sub CheckListUC_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub

    ''' <summary>
    ''' Walks the enum indices and updates one picture box per case. Each shown image is made
    ''' visible, auto-sized and borderless, then gets a tick when its CheckList_Status entry is true
    ''' and an exclamation mark otherwise. It is hidden again if its row is disabled. Only the
    ''' images are changed; labels, buttons and positions are left as SetupUCBeforeLoad set them.
    ''' </summary>
    Private Sub ShowCheckMarks()
        Dim iControlIndex As Integer

        For iControlIndex = 0 To ControlIndexEnum.ControlIndexMax Step 1
            Select Case iControlIndex
                Case ControlIndexEnum.ControlIndexSolutionControl
                    IMG_Check_SolutionControl.Visible = True
                    IMG_Check_SolutionControl.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                    IMG_Check_SolutionControl.BorderStyle = Windows.Forms.BorderStyle.None
                    ' Each control reads its own MDI checklist entry (ChecklistEnum), whose numbers differ from ControlIndexEnum.
                    If FORMMDI.CheckList_Status(ChecklistEnum.checkListSolutionControl) Then
                        IMG_Check_SolutionControl.Image = My.Resources.checktick
                    Else
                        IMG_Check_SolutionControl.Image = My.Resources.checkexclamation
                    End If
                    ' A disabled row shows no mark at all, whatever its status.
                    If Not IMG_Check_SolutionControl.Enabled Then
                        IMG_Check_SolutionControl.Visible = False
                    End If
                Case ControlIndexEnum.ControlIndexSystemProperties
                    IMG_Check_SysProperties.Visible = True
                    IMG_Check_SysProperties.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                    IMG_Check_SysProperties.BorderStyle = Windows.Forms.BorderStyle.None
                    If FORMMDI.CheckList_Status(ChecklistEnum.checkListSystemProperties) Then
                        IMG_Check_SysProperties.Image = My.Resources.checktick
                    Else
                        IMG_Check_SysProperties.Image = My.Resources.checkexclamation
                    End If
                    If Not IMG_Check_SysProperties.Enabled Then
                        IMG_Check_SysProperties.Visible = False
                    End If
                Case ControlIndexEnum.ControlIndexDefinePipesJcts
                    IMG_Check_PipesAndJct.Visible = True
                    IMG_Check_PipesAndJct.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                    IMG_Check_PipesAndJct.BorderStyle = Windows.Forms.BorderStyle.None
                    If FORMMDI.CheckList_Status(ChecklistEnum.checkListDefinePipesJcts) Then
                        IMG_Check_PipesAndJct.Image = My.Resources.checktick
                    Else
                        IMG_Check_PipesAndJct.Image = My.Resources.checkexclamation
                    End If
                    If Not IMG_Check_PipesAndJct.Enabled Then
                        IMG_Check_PipesAndJct.Visible = False
                    End If
                Case ControlIndexEnum.ControlIndexTransientControl
                    IMG_Check_TransientControl.Visible = True
                    IMG_Check_TransientControl.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                    IMG_Check_TransientControl.BorderStyle = Windows.Forms.BorderStyle.None
                    If FORMMDI.CheckList_Status(ChecklistEnum.checkListTransientControl) Then
                        IMG_Check_TransientControl.Image = My.Resources.checktick
                    Else
                        IMG_Check_TransientControl.Image = My.Resources.checkexclamation
                    End If
                    If Not IMG_Check_TransientControl.Enabled Then
                        IMG_Check_TransientControl.Visible = False
                    End If
                ' The section-pipes image is forced hidden every time, matching SetupUCBeforeLoad.
                Case ControlIndexEnum.ControlIndexSectionPipes
                    IMG_Check_SectionPipes.Visible = False
                Case ControlIndexEnum.ControlIndexOptimizationControl
                    ' IsAutomatedSizingUsedAny is tested again here. If its result changes after
                    ' SetupUCBeforeLoad, only the image follows the new result; the row's
                    ' position, label and button change only when SetupUCBeforeLoad runs again.
                    If IsAutomatedSizingUsedAny() Then
                        IMG_Check_OptControl.Visible = True
                        IMG_Check_OptControl.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                        IMG_Check_OptControl.BorderStyle = Windows.Forms.BorderStyle.None
                        If FORMMDI.CheckList_Status(ChecklistEnum.checkListOptimizationControl) Then
                            IMG_Check_OptControl.Image = My.Resources.checktick
                        Else
                            IMG_Check_OptControl.Image = My.Resources.checkexclamation
                        End If
                        If Not IMG_Check_OptControl.Enabled Then
                            IMG_Check_OptControl.Visible = False
                        End If
                    Else
                        IMG_Check_OptControl.Visible = False
                    End If
                Case ControlIndexEnum.ControlIndexCostSettings
                    ' This is the inverse of the optimisation test, so exactly one of the two
                    ' images can be shown.
                    If Not IsAutomatedSizingUsedAny() Then
                        IMG_Check_CostSettings.Visible = True
                        IMG_Check_CostSettings.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                        IMG_Check_CostSettings.BorderStyle = Windows.Forms.BorderStyle.None
                        If FORMMDI.CheckList_Status(ChecklistEnum.checkListCostSettings) Then
                            IMG_Check_CostSettings.Image = My.Resources.checktick
                        Else
                            IMG_Check_CostSettings.Image = My.Resources.checkexclamation
                        End If
                        If Not IMG_Check_CostSettings.Enabled Then
                            IMG_Check_CostSettings.Visible = False
                        End If
                    Else
                        IMG_Check_CostSettings.Visible = False
                    End If
                Case ControlIndexEnum.ControlIndexGSC
                    ' Shown unconditionally here; it stays hidden when GSC is off only because
                    ' SetupUCBeforeLoad disabled it.
                    IMG_Check_GSCSettings.Visible = True
                    IMG_Check_GSCSettings.SizeMode = Windows.Forms.PictureBoxSizeMode.AutoSize
                    IMG_Check_GSCSettings.BorderStyle = Windows.Forms.BorderStyle.None
                    If FORMMDI.CheckList_Status(ChecklistEnum.checkListGSCSettings) Then
                        IMG_Check_GSCSettings.Image = My.Resources.checktick
                    Else
                        IMG_Check_GSCSettings.Image = My.Resources.checkexclamation
                    End If
                    If Not IMG_Check_GSCSettings.Enabled Then
                        IMG_Check_GSCSettings.Visible = False
                    End If

            End Select
        Next iControlIndex
    End Sub

    ''' <summary>
    ''' Runs on LinkClicked, as the Handles clause shows, and also when the cost image or button is
    ''' clicked. It opens the editor through FORMMDI.MNU_AnalysisOptimization, clears the workspace
    ''' undo flag, and redraws the marks so a status changed by the editor shows at once. The wait
    ''' cursor is set before the call and restored after it.
    ''' </summary>
    Private Sub LBL_Check_CostSettings_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_CostSettings.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FORMMDI.MNU_AnalysisOptimization()
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Friend, so it can be called from outside the control. It activates FORMSizingPanel and
    ''' updates the optimisation status before refreshing the panel and the marks, so both show the
    ''' new status.
    ''' </summary>
    Friend Sub LBL_Check_OptControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_OptControl.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FORMMDI.SetActiveForm(FORMSizingPanel)
        SetOptControlStatus()
        FORMSizingPanel.RefreshSizingStatusPanel(True)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' No editor is opened; the click only clears the undo flag and redraws the marks.
    ''' </summary>
    Private Sub LBL_Check_GSC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_GSCSettings.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Edit Goal Seek Information - THIS FUNCTIONALITY HAS NOW BEEN ABSORBED INTO THE SIZING OPTIONS CONTROL PANEL
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The object-status view is switched on first if its toolbar toggle is not pressed. Undefined
    ''' objects are then shown on the modal parent form when there is one, otherwise on the
    ''' workspace. ParentForm is dereferenced, so the control must be hosted on a form.
    ''' </summary>
    Private Sub LBL_Check_PipesAndJct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_PipesAndJct.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Not FORMMenus.tb_View_ShowObjectStatus.Pressed Then
            ShowObjStatus(True, True, False)
        End If
        If Me.ParentForm.Modal Then
            FORMMDI.MNU_ViewUndefined(Me.ParentForm)
        Else
            FORMMDI.MNU_ViewUndefined(FORMWorkspace)
        End If
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The editor opens only if the label is enabled. The undo flag is cleared and the marks are
    ''' redrawn in either case.
    ''' </summary>
    Private Sub LBL_Check_SectionPipes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_SectionPipes.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If LBL_Check_SectionPipes.Enabled Then
            FORMMDI.MNU_AnalysisSectionPipes()
        End If
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the solution settings through FORMMDI.MNU_AnalysisSolution, then clears the undo flag
    ''' and redraws the marks.
    ''' </summary>
    Private Sub LBL_Check_SolutionControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_SolutionControl.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FORMMDI.MNU_AnalysisSolution()
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Opens the fluid and system properties through FORMMDI.MNU_AnalysisFluid, then follows the
    ''' same clear-and-refresh steps.
    ''' </summary>
    Private Sub LBL_Check_SysProperties_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_SysProperties.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        FORMMDI.MNU_AnalysisFluid()
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub LBL_Check_TransientControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_Check_TransientControl.LinkClicked
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The arguments are passed through as they are; this handler does not inspect them.
        FORMMDI.MNU_AnalysisTransientControl(Nothing, False)
        FORMWorkspace.UndoFlag = editEnum.EditNone
        Call ShowCheckMarks()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Each image click is routed to its row's label handler. The label handlers ignore sender and
    ''' e, so passing the label and an empty EventArgs only keeps the signature.
    ''' </summary>
    Private Sub IMG_Check_CostSettings_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_CostSettings.Click
        Call LBL_Check_CostSettings_DoubleClick(LBL_Check_CostSettings, New System.EventArgs())
    End Sub

    Private Sub IMG_Check_OptControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_OptControl.Click
        Call LBL_Check_OptControl_DoubleClick(LBL_Check_OptControl, New System.EventArgs())
    End Sub

    Private Sub IMG_Check_GSC_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_GSCSettings.Click
        Call LBL_Check_GSC_DoubleClick(LBL_Check_GSCSettings, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The pipes image runs the whole pipes-and-junctions routine, including the choice between the
    ''' modal parent form and the workspace.
    ''' </summary>
    Private Sub IMG_Check_PipesAndJct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_PipesAndJct.Click
        Call LBL_Check_PipesAndJct_DoubleClick(LBL_Check_PipesAndJct, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The section-pipes image is always hidden, but its click still routes to the label handler,
    ''' which checks whether the label is enabled.
    ''' </summary>
    Private Sub IMG_Check_SectionPipes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_SectionPipes.Click
        Call LBL_Check_SectionPipes_DoubleClick(LBL_Check_SectionPipes, New System.EventArgs())
    End Sub

    Private Sub IMG_Check_SolutionControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_SolutionControl.Click
        Call LBL_Check_SolutionControl_DoubleClick(LBL_Check_SolutionControl, New System.EventArgs())
    End Sub

    Private Sub IMG_Check_SysProperties_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_SysProperties.Click
        Call LBL_Check_SysProperties_DoubleClick(LBL_Check_SysProperties, New System.EventArgs())
    End Sub

    Private Sub IMG_Check_TransientControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IMG_Check_TransientControl.Click
        Call LBL_Check_TransientControl_DoubleClick(LBL_Check_TransientControl, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Each open button is routed to the same label handler as its row's image, so image, label and
    ''' button all act the same.
    ''' </summary>
    Private Sub BTN_Open_CostSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_CostSettings.Click
        Call LBL_Check_CostSettings_DoubleClick(LBL_Check_CostSettings, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Runs the Friend optimisation handler, which also activates the sizing panel.
    ''' </summary>
    Private Sub BTN_Open_OptControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_OptControl.Click
        Call LBL_Check_OptControl_DoubleClick(LBL_Check_OptControl, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Like the GSC label, this button opens no editor; it only clears the undo flag and redraws
    ''' the marks.
    ''' </summary>
    Private Sub BTN_Open_GSC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_GSCSettings.Click
        Call LBL_Check_GSC_DoubleClick(LBL_Check_GSCSettings, New System.EventArgs())
    End Sub

    Private Sub BTN_Open_PipesAndJct_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_PipesAndJct.Click
        Call LBL_Check_PipesAndJct_DoubleClick(LBL_Check_PipesAndJct, New System.EventArgs())
    End Sub

    Private Sub BTN_Open_SectionPipes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_SectionPipes.Click
        Call LBL_Check_SectionPipes_DoubleClick(LBL_Check_SectionPipes, New System.EventArgs())
    End Sub

    Private Sub BTN_Open_SolutionControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_SolutionControl.Click
        Call LBL_Check_SolutionControl_DoubleClick(LBL_Check_SolutionControl, New System.EventArgs())
    End Sub

    Private Sub BTN_Open_SysProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_SysProperties.Click
        Call LBL_Check_SysProperties_DoubleClick(LBL_Check_SysProperties, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Runs the transient handler, which opens the transient editor even for a steady analysis; in
    ''' that case the button itself is disabled by SetupUCBeforeLoad.
    ''' </summary>
    Private Sub BTN_Open_TransientControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Open_TransientControl.Click
        Call LBL_Check_TransientControl_DoubleClick(LBL_Check_TransientControl, New System.EventArgs())
    End Sub

    Private Sub LBL_Check_SectionPipes_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LBL_Check_SectionPipes.LinkClicked

    End Sub

    Private Sub IMG_Check_OptControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IMG_Check_OptControl.Click


    End Sub
End Class
