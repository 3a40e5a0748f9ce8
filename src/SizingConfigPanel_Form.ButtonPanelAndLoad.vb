' Builds the sizing configuration form's row of step buttons on load and swaps the page in the
' upper split panel when a step is checked. Load tags each button with its own index, and the
' checked handler casts that tag to sizingpanelButtonsEnum to choose the page to build. The
' checked and unchecked handlers share CurrentButton, PreviousButton and SuppressCheckEvent.
' Unchecking the current step checks it again, which keeps one step selected while the panel is
' not refreshing. Load also fills the SizingIcons and IsDefined arrays and the undefinedItems
' lists, one slot per step from 0 to 6.
Partial Class SizingConfigPanel_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_Copy As Button
    Public WithEvents BTN_Save As Button

    Private Sub PNL_SizingButtonPanel_ButtonUnchecked(sender As Object, e As DevExpress.XtraBars.Docking2010.ButtonEventArgs) Handles PNL_SizingButtonPanel.ButtonUnchecked
        ' The tag holds the index set in Load, so it is compared with CurrentButton as a number.
        ' VB's And evaluates both sides; it does not short-circuit.
        If CurrentButton = e.Button.Properties.Tag And Not RefreshingPanel Then
            ' During a scenario refresh the flag stays False. Any ButtonChecked raised by the
            ' re-check below then runs in full and rebuilds the page.
            If Not RefreshingScenario Then SuppressCheckEvent = True
            e.Button.Properties.Checked = True
            ' Cleared straight away so the user's next check is handled normally.
            SuppressCheckEvent = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the page of the step just checked in the upper panel, where the program finds its pages
    ''' by name (ReloadActiveSizingPanel, FinalizeDesignRequirements), in place of the page shown
    ''' before, with the step's description below. Checking the current step again reloads its page.
    ''' </summary>
    Private Sub PNL_SizingButtonPanel_ButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.ButtonEventArgs) Handles PNL_SizingButtonPanel.ButtonChecked
        ' Skips the re-check made in the unchecked handler, so the page already shown is not
        ' rebuilt.
        If SuppressCheckEvent Then Exit Sub
        PreviousButton = CurrentButton
        ' The buttons are numbered in Load, so button 8 gives tag 8. Any tag that matches none of
        ' the listed members, such as 8, falls to Case Else and gets the summary page.
        CurrentButton = CType(e.Button.Properties.Tag, sizingpanelButtonsEnum)
        Dim Page As Control
        Select Case CurrentButton
            Case sizingpanelButtonsEnum.sizingpanelObjective : Page = New SizingObjective_UC
            Case sizingpanelButtonsEnum.sizingpanelSizeCostAssignments : Page = New SizingCostAssignments_UC
            Case sizingpanelButtonsEnum.sizingpanelCandidateSets : Page = New SizingCandidateSets_UC
            Case sizingpanelButtonsEnum.sizingpanelDesignRequirements : Page = New SizingDesignRequirements_UC
            Case sizingpanelButtonsEnum.sizingpanelCostDB : Page = New SizingCostDatabase_UC
            Case sizingpanelButtonsEnum.sizingpanelSizingMethod : Page = New SizingMethod_UC
            Case sizingpanelButtonsEnum.sizingpanelDependentDesignCases : Page = New SizingDependentDesignCase_UC
            Case Else : Page = New SizingSummary_UC
        End Select
        ' ToList copies the controls first because disposing a control removes it from
        ' Panel1.Controls, which would change the collection while the loop runs. Only
        ' UserControls are removed; other controls in Panel1 stay.
        For Each Shown As UserControl In SplitContainerControl1.Panel1.Controls.OfType(Of UserControl).ToList()
            Shown.Dispose()
        Next
        ' Fill docking makes the new page take the whole upper panel.
        Page.Dock = DockStyle.Fill
        SplitContainerControl1.Panel1.Controls.Add(Page)
        FillDescriptionText(CurrentButton)
    End Sub

    Private Sub SCL_SizingButtons_Resize(sender As Object, e As EventArgs) Handles SCL_SizingButtons.Resize
    End Sub

    ''' <summary>
    ''' Only the summary button (8) and steps 0 to 6 are captioned and styled here; button 7 is left
    ''' as the designer set it.
    ''' </summary>
    Private Sub SizingConfigPanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = CommonControls.IconFromBitmap(My.Resources.aft16_Ruler)
        CommonControls.SetFonts(Me)
        CommonControls.SetFormStyles(Me, 0)
        Me.ControlBox = True

        ' For Descriptions
        DescriptionHeight = 0
        ' Calls the resize handler directly, so layout is applied once with DescriptionHeight at
        ' zero before the form is shown.
        SizingConfigPanelForm_Resize(Me, e)

        ' Sizing Icons
        ReDim SizingIcons(6)
        SizingIcons(0) = My.Resources.Sizing_Objective_def
        SizingIcons(1) = My.Resources.Sizing_SizeCost_def
        SizingIcons(2) = My.Resources.Sizing_Candidates_def
        SizingIcons(3) = My.Resources.Sizing_DesignRequirements_def
        SizingIcons(4) = My.Resources.Sizing_CostDbs_def
        SizingIcons(5) = My.Resources.Sizing_Method_def
        SizingIcons(6) = My.Resources.Sizing_DesignCases_def

        ' IsDefined is True if the item is defined. The default values are all TRUE.
        ReDim IsDefined(6)
        For i As Integer = 0 To 6
            IsDefined(i) = True
        Next
        ' Each tag equals the button's position. The checked handler's enum cast and the unchecked
        ' handler's comparison depend on this numbering.
        For i = 0 To PNL_SizingButtonPanel.Buttons.Count - 1
            PNL_SizingButtonPanel.Buttons(i).Properties.Tag = i
        Next

        ' vbCrLf splits each caption over two lines; the alignment settings below centre both
        ' lines.
        PNL_SizingButtonPanel.Buttons(0).Properties.Caption = "Sizing" & vbCrLf & "Objective"
        PNL_SizingButtonPanel.Buttons(1).Properties.Caption = "Size/Cost" & vbCrLf & "Assignments"
        PNL_SizingButtonPanel.Buttons(2).Properties.Caption = "Candidate" & vbCrLf & "Sets"
        PNL_SizingButtonPanel.Buttons(3).Properties.Caption = "Design" & vbCrLf & "Requirements"
        PNL_SizingButtonPanel.Buttons(4).Properties.Caption = "Assign" & vbCrLf & "Cost Libraries"
        PNL_SizingButtonPanel.Buttons(5).Properties.Caption = "Sizing" & vbCrLf & "Method"
        PNL_SizingButtonPanel.Buttons(6).Properties.Caption = "Dependent" & vbCrLf & "Design Cases"

        PNL_SizingButtonPanel.Buttons(8).Properties.Caption = "Sizing" & vbCrLf & "Summary"

        PNL_SizingButtonPanel.Buttons(0).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(1).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(2).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(3).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(4).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(5).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(6).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        PNL_SizingButtonPanel.Buttons(8).Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

        ' Only the cost-library step and the summary get a new image here.
        PNL_SizingButtonPanel.Buttons(4).Properties.Image = My.Resources.aft16_Database_Tick
        PNL_SizingButtonPanel.Buttons(8).Properties.Image = My.Resources.Sizing_Summary

        BTN_DockTop.Image = My.Resources.DockTop
        BTN_DockBottom.Image = My.Resources.DockBottom

        BTN_ShowPanel.ImageOptions.Image = My.Resources.Sizing_16x16_ShowStatus
        BTN_Expand.Image = My.Resources.aft16_showAll
        BTN_Contract.Image = My.Resources.aft16_showSelected
        BTN_LockAll.ImageOptions.Image = My.Resources.Sizing_16x16_LockAll
        BTN_UnlockAll.ImageOptions.Image = My.Resources.Sizing_18x18_UnlockAll

        GRP_Objective.SmallImage = My.Resources.Sizing_16x16_Objective
        GRP_CostAssign.SmallImage = My.Resources.Sizing_16x16_SizeCost
        GRP_CandSets.SmallImage = My.Resources.Sizing_16x16_CandSets
        GRP_DesReqs.SmallImage = My.Resources.Sizing_16x16_DesignReq
        GRP_CostDBs.SmallImage = My.Resources.Sizing_16x16_CostDBs
        GRP_Method.SmallImage = My.Resources.Sizing_16x16_Method
        GRP_DDCs.SmallImage = My.Resources.Sizing_16x16_DesignCases
        PIC_Close.Image = My.Resources.Sizing_19x19_Cancel
        Splitter2.BackColor = System.Drawing.SystemColors.Control
        BTN_Copy.BackColor = System.Drawing.SystemColors.ButtonFace
        BTN_Save.BackColor = System.Drawing.SystemColors.ButtonFace
        Optimization_Mod.SetOptControlStatus()

        ' Initialize the undefinedItems() lists
        For i As Integer = 0 To 6
            ' undefinedItems is not resized here, so it must already have slots 0 to 6, or this
            ' loop fails.
            undefinedItems(i) = New Collections.Generic.List(Of String)()
        Next

        ' Runs after the captions and tags are set, so it works on buttons that are already
        ' configured.
        ShowOrHideDDCButton()

        Panel6.BackColor = System.Drawing.SystemColors.Control
        ' Hide the dockbottom button
        BTN_DockBottom.Visible = False

        ' Places the splitter at the container's full height when the form first opens.
        SplitContainerControl1.SplitterPosition = SplitContainerControl1.Height
    End Sub

    ''' <summary>
    ''' Passes straight through to PendingSummaryChange with no checks or side effects.
    ''' </summary>
    Friend Property PendingSizingSummaryChanges As Boolean
        Get
            Return PendingSummaryChange
        End Get
        Set(value As Boolean)
            PendingSummaryChange = value
        End Set
    End Property

End Class
