Imports DevExpress.Utils
Imports DevExpress.XtraBars.Navigation
Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a 36x16 image. Any status not matched below yields a fully blank image.
    ''' </summary>
    Private Function GetStatusIcon(Status As AnalysisSetup.Status, Optional ForTooltip As Boolean = False) As Bitmap

        ' The bitmap is wider than two 16-pixel icons, and each status icon is drawn at x = 18.
        ' The left 18 pixels stay blank, so the icon sits at the right edge.
        Dim Img As New Bitmap(36, 16) ' one image is 16 pixels wide
        Dim G As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Img)

        Select Case Status

            Case AnalysisSetup.Status.Defined
                G.DrawImage(My.Resources.aft16_AnalysisSetup_Defined, New Point(18, 0))

            Case AnalysisSetup.Status.Undefined
                G.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, New Point(18, 0))

            Case AnalysisSetup.Status.Blocked
                G.DrawImage(My.Resources.aft16_warning_yellowOctagon, New Point(18, 0))

            Case AnalysisSetup.Status.OptionalUserDefined
                G.DrawImage(My.Resources.aft16_AnalysisSetup_UserDefined, New Point(18, 0))

            ' An optional section left at its default has no icon in the list. Only its tooltip
            ' shows the Defined icon.
            Case AnalysisSetup.Status.OptionalDefault
                If ForTooltip = True Then
                    G.DrawImage(My.Resources.aft16_AnalysisSetup_Defined, New Point(18, 0))
                End If

        End Select

        G.Dispose()
        Return Img

    End Function

    ''' <summary>
    ''' Highlights the selected section. Every visible child element is reset to the default color
    ''' first, so only the given element ends up light gray.
    ''' </summary>
    Private Sub SetAccordionColors(ByVal ACC As AccordionControlElement)

        For Each A As AccordionControlElement In Me.AccordionControl.Elements
            For Each E As AccordionControlElement In A.Elements
                If E.Visible = True Then E.Appearance.Normal.BackColor = System.Drawing.SystemColors.Control
            Next E
        Next A

        ACC.Appearance.Normal.BackColor = Color.LightGray

    End Sub

    ''' <summary>
    ''' Builds a title-and-body SuperToolTip and attaches it to the given accordion element. The
    ''' body text may contain HTML tags.
    ''' </summary>
    Private Sub CreateAndAssignSuperTip(TitleText As String, BodyText As String, Image As Bitmap, AccordionElementToAssign As AccordionControlElement)

        Dim ST As New DevExpress.Utils.SuperToolTip ' Super Tool Tip (Super TT) - the big tooltip box that pops up when you hover the mouse
        Dim TitleTextItem As New DevExpress.Utils.ToolTipTitleItem ' create a Super TT TitleTextItem object on the Super TT
        Dim TextItem As New DevExpress.Utils.ToolTipItem ' create a Super TT Item object (Image and Text) on the Super TT

        ST.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True ' enable Super TT coloring and html tagging
        TitleTextItem.Text = TitleText
        TextItem.Image = Image
        TextItem.Text = BodyText

        ST.Items.Add(TitleTextItem)
        ST.Items.Add(TextItem)

        ' DevExpress bug: anomalously small Super TT text unless the Super TT object AND its two components are assigned prior to assignment to the object of analysis 
        ST.DistanceBetweenItems = 10

        ' Assign the Super TT to the given section
        AccordionElementToAssign.SuperTip = ST

    End Sub

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click

        Dim AnalysisSetupDataCleared As Boolean

        ' if the provided data is invalid then exit the subroutine
        If TransferDataFromUCToAnalysisSetupData(CType(Me.AccordionControl.Tag, AccordionControlElement), False) = False Then Exit Sub

        ' display message if analysis setup data was previously defined and has been edited
        If Not InitialAnalysisData.IsEquivalentTo(WorkingAnalysisData) Then

            ' reset the delete alert flag
            Graphics.ClearOutputWindows(False, True, True, AnalysisSetupDataCleared, True)
            ' When the output-clearing step reports that the setup data was cleared, the form
            ' stays open and nothing below runs, so no settings are stored.
            If AnalysisSetupDataCleared = True Then Exit Sub

            ' clear drainage data if analysis sections change
            If Not InitialAnalysisData.SectioningData.IsEquivalentTo(WorkingAnalysisData.SectioningData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP) Then
                ' A change in sectioning makes the transient control checklist step incomplete for
                ' all child scenarios.
                ComponentData.ScenarioMgr.ClearChecklistFlagForAllChildren(GlobalDeclarations.ChecklistEnum.checkListTransientControl, True)
            End If

            ' clear intermediate calulated initial and boundary condition data from memory and update ModelData.FO_XXXX Forms
            ModelData_Mod.FormInputFillData() ' transfer loaded InputData() to respective FI_XXXX data structures
            ModelData_Mod.ArrangeFormInput() ' re-arrange FI inputs based on analysis setup data and changes to existing FI inputs

            ' Marks the model as unsaved without erasing output.
            ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
        End If

        ' check to see if there are changes to modules that will reset program solution and results.
        If ModulesConfirmation() = False Then
            'reset to autoshow active
            AccordionElementClicked(ACC_Modules, New EventArgs)
            ' When the module change is declined, the form stays open on the Modules section and
            ' the working data is not stored.
            Exit Sub
        End If

        ' Each queued pipe combine left one workspace undo action set. One set is removed per
        ' queued combine, and the undo/redo menus are rebuilt once at the end.
        If Me.CombinePipesQueued > 0 Then
            While Me.CombinePipesQueued <> 0
                GlobalDeclarations.UndoRedoManager.RemoveTopUndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
                Me.CombinePipesQueued -= 1
            End While
            LoadUndoRedoMenus(FORMMenus.tb_Workspace_Undo, FORMMenus.ts_Undo, FORMMenus.tb_Workspace_Redo, FORMMenus.ts_Redo, UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
        End If

        ' write working analysis data to other program objects
        WorkingAnalysisData.TransferDataToExternalObjects()

        ' check box statuses (completed or not)
        SetChecklistStatuses(WorkingAnalysisData)

        'Switch to the workspace if ANS is not enabled and the sizing form is active.
        If Not ANSEnabled Then If FORMMDI.DockLayer.ActiveMDIChild.Text = "Sizing" Then FORMMDI.SetActiveForm(FORMWorkspace)

        ' The layers are applied after the working data has been transferred, so they reflect the
        ' new settings.
        Workspace_Layers_Module.ApplyScenarioComparisonLayer()
        Workspace_Layers_Module.ApplyDesignAlertLayer()
        ' close the form (as OK, so that the close handler does not take Cancel's path)
        DialogResult = DialogResult.OK
        Me.Dispose()

    End Sub

    Public Sub ApplyForcingFunction_DEAD()

    End Sub


    Private Sub SetChecklistStatuses(AnalysisSetupData As AnalysisSetup.DataComplete)

        UpdateWorkspaceLabels(0)

        ComponentData.SetModelDefinedStatus(0, True)

        ' check box statuses (Analysis Setup completed or not)

        FORMMDI(0) = CInt(AnalysisSetupData.Status(AnalysisSetup.Group.SolutionControl) = AnalysisSetup.Status.Defined And AnalysisSetupData.MiscData.Status(AnalysisSetup.Section.AdvancedParameters) <> AnalysisSetup.Status.Undefined) ' "Model " checklist step in Rosetta & FORMMDI
        FORMMDI(2) = CInt(AnalysisSetupData.Status(AnalysisSetup.Group.FluidProperties) <> AnalysisSetup.Status.Undefined And AnalysisSetupData.Status(AnalysisSetup.Group.EnvironmentalProperties) <> AnalysisSetup.Status.Undefined) ' "System Setup" checklist step in Rosetta & FORMMDI

        ' Checklist slots 5 and 7 are written only while their module is on. Otherwise they keep
        ' whatever value they held before.
        If AnalysisSetupData.ModulesData.XTS_ON = True Then FORMMDI(5) = AnalysisSetupData.Status(AnalysisSetup.Group.TransientControl) = AnalysisSetup.Status.Defined
        FORMMDI(6) = AnalysisSetupData.Status(AnalysisSetup.Group.Cost) = AnalysisSetup.Status.Defined ' cost is always active in the model
        If AnalysisSetupData.ModulesData.GSC_ON = True Then FORMMDI(7) = AnalysisSetupData.Status(AnalysisSetup.Group.GSC) = AnalysisSetup.Status.Defined

        ' set statuses of AnalysisSetup Groups, Sections, and Fields defined by the current contents of the UserControl
        AnalysisSetupData.UpdateChecklistStatus()

    End Sub

    ''' <summary>
    ''' Vanilla empties the module filter. Every other item appends its module, so clicking the same
    ''' item twice adds it twice.
    ''' </summary>
    Private Sub menu_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles menu.ItemClicked

        Dim tsItem As ToolStripItem = DirectCast(e.ClickedItem, ToolStripItem)

        Select Case tsItem.Name
            Case "Vanilla"
                Modules.Clear()

            Case "GSC"
                Modules.Add(ModuleEnum.GSC)

            Case "XTS"
                Modules.Add(ModuleEnum.XTS)
                GRP_TransientControl.Expanded = True

            Case "ANS"
                Modules.Add(ModuleEnum.ANS)
            Case "PFA"
                Modules.Add(ModuleEnum.PFA)
            Case "SSL"
                Modules.Add(ModuleEnum.SSL)
                GRP_FluidProperties.Expanded = True


        End Select
        ' The accordion is refiltered after every click, including clicks on names not listed
        ' above.
        FilterAccordionToApplication()
    End Sub

End Class
