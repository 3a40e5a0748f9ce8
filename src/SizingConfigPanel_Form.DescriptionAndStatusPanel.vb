' Builds the help text shown for each sizing step and sends its numbered links to help topics. It
' also keeps the step buttons, the status panel of undefined items, the lock state and the undo
' buttons in line with the sizing data. The seven steps are indexed 0 to 6 in IsDefined,
' undefinedItems, PanelLockStatus and the button strip. RefreshSizingIconsStatus stores the flags
' and lists, then calls RefreshSizingStatusPanel, which reads them. The flags
' SuppressNavGroupResize and ContractingOrExpandingAll are raised around bulk changes to the
' status groups so that height handling runs once, at the end.
Partial Class SizingConfigPanel_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each link is written as &lt;href=N&gt;, and N comes back as e.Link in
    ''' LBL_DescriptionTextHTML_HyperlinkClick. A new link number therefore needs a matching Case
    ''' there. AdditionalText is added after the step's text. A step with no Case here gets only
    ''' AdditionalText.
    ''' </summary>
    Friend Sub FillDescriptionText(ByVal TextControlID As sizingpanelButtonsEnum, Optional ByVal AdditionalText As String = "")

        Dim descriptionStringBuilder As New System.Text.StringBuilder
        ' The text used depends on the wording GetSizingCostString(False) returns. The lower-case
        ' copy is for use mid-sentence, so "Cost" becomes "cost".
        Dim costOrSize As String = GetSizingCostString(False) : Dim costOrSizelower As String = costOrSize.ToLower()
        ' Only an exact, case-sensitive "Cost" chooses the "Size/Cost Assignments" label, which
        ' the candidate set text uses for its link to the assignments panel.
        Dim sizeCostAssignmentsText As String = If(costOrSize = "Cost", "Size/Cost Assignments", "Sizing Assignments")

        Select Case TextControlID

            Case sizingpanelButtonsEnum.sizingpanelObjective
                descriptionStringBuilder.AppendLine("<b>Sizing Level</b>")
                descriptionStringBuilder.AppendLine()
                ' (1).ToString gives "1", so the markup reads <href=1>, which the click handler
                ' opens as the objective fundamentals topic.
                descriptionStringBuilder.AppendLine("    Perform Sizing - ANS will automatically size the system based on the <b><href=" & (1).ToString & ">Objective</href></b> and selected options.")
                descriptionStringBuilder.AppendLine("    Calculate " & costOrSize & ", Do Not Size - ANS will determine the " & costOrSizelower & " of the system based on the original model.")
                descriptionStringBuilder.AppendLine("    Do Not Size - ANS will run the model as though it is a normal Fathom run, without any sizing or " & costOrSizelower & " calculations.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("The <b><href=" & (1).ToString & ">Objective</href></b> is the goal of the sizing process. " &
                    "Physical quantities such as pipe weight or volume can be minimized or maximized, " &
                    "which is often a good approximation for the actual system monetary cost. " &
                    "Monetary Cost can also be used as the Objective.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("The <b><href=" & (2).ToString & ">Monetary Cost</href></b> Objective can size for both <b><href=" & (3).ToString & ">Initial Costs And Recurring Costs</href></b>, " &
                    "and various combinations thereof. Initial Costs (Material and Installation) describe costs that " &
                    "are only paid one time, and thus do not require any System Life data. " &
                    "Recurring Costs (Energy and Maintenance) describe costs that will accumulate over the lifetime of the system, " &
                    "and will require System Life data. Cost Types can be placed in the ‘Cost Report Only’ column if that type " &
                    "should not influence the Sizing calculations, but desired to be calculated and displayed.")
                descriptionStringBuilder.AppendLine()
                ' Link 4 opens the objective panel's help page, unlike link 1 above, which opens
                ' the fundamentals topic.
                descriptionStringBuilder.AppendLine("<b><href=" & (4).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelSizeCostAssignments
                descriptionStringBuilder.AppendLine("Automatically Size - The best size for this pipe, with respect to the specified Sizing Objective, will be selected.")
                descriptionStringBuilder.AppendLine("    -Always Include In " & costOrSize & " - " & costOrSize & " for this pipe will be considered.")
                ' Link 5 leads to the automatically selected pipe size topic; the sizing method
                ' text reuses the same number.
                descriptionStringBuilder.AppendLine("    -Include in " & costOrSize & " if Size Changes - Only considers pipe " & costOrSizelower & " if the <b><href=" & (5).ToString & ">Automatically Selected Pipe Size</href></b> is different than the initial size.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("Do Not Size - The pipe will not change from the initial size.")
                descriptionStringBuilder.AppendLine("    -Include in " & costOrSize & " - The " & costOrSizelower & " of the pipe will be included in the <b><href=" & (6).ToString & ">" & costOrSize & " Report</href></b>, but it will not be sized. This may represent a pipe that impacts " & costOrSizelower & " but must be a certain size for an unrelated reason.")
                descriptionStringBuilder.AppendLine("    -Do Not Include in " & costOrSize & " - The pipe is not sized or included in the " & costOrSize & " Report. Useful for existing pipes that cannot be replaced.")
                descriptionStringBuilder.AppendLine()
                ' Link 7, the common size group topic, is shared by the candidate set and design
                ' requirement texts.
                descriptionStringBuilder.AppendLine("<b><href=" & (7).ToString & ">Common Size Group</href></b> – Sometimes it is necessary or desirable for pipes to be the same size. For example, multiple pipes on the Workspace may represent one pipe in the field, such as a header with branching pipes. In this case, the individual pipe sections along the header are not typically sized independently. Adding pipes to a Common Size Group forces them all to be selected as the same size.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("<b><href=" & (8).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelCandidateSets
                descriptionStringBuilder.AppendLine("A <b><href=" & (9).ToString & ">Candidate Set</href></b> contains a list of all possible pipe sizes that are considered during sizing.")
                descriptionStringBuilder.AppendLine()
                ' Link 8 opens the assignments panel help whichever label sizeCostAssignmentsText
                ' gives it.
                descriptionStringBuilder.AppendLine("Pipes marked under 'Automatically Size' in the <b><href=" & (8).ToString & ">" & sizeCostAssignmentsText & "</href></b> Panel will require a Candidate Set assignment in order to be sized. All pipes that share a <b><href=" & (7).ToString & ">Common Size Group</href></b> are assigned to the same Candidate Set.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("Multiple Candidate Sets may be defined, but only one set may be assigned to any given pipe or Common Size Group.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("<b><href=" & (10).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelDesignRequirements
                descriptionStringBuilder.AppendLine("<b><href=" & (11).ToString & ">Design Requirements</href></b> ensure that the system will meet design criteria, such as minimum or maximum flow rates, pressures, or temperatures. They can be assigned to any compatible pipe or junction, and multiple Design Requirements can be assigned to individual pipes or junctions.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("Design Requirements can be assigned to entire <b><href=" & (7).ToString & ">Common Size Groups</href></b> or, if necessary, to individual pipes within the Common Size Group.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("Note that system requirements are sometimes defined as boundaries. Defining a requirement as a boundary instead of a Design Requirement is more restrictive and may have unintended consequences. See <b><href=" & (12).ToString() & ">Boundaries vs. Design Requirements</href></b>.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("<b><href=" & (13).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelCostDB
                ' In this step, "Objective" uses link 4, the objective panel page, and "Candidate
                ' Sets" below uses link 10, the candidate set panel page, not the fundamentals
                ' topics.
                descriptionStringBuilder.AppendLine("If the <b><href=" & (4).ToString & ">Objective</href></b> is based on <b><href=" & (2).ToString & ">Monetary Cost</href></b>, then cost information for each sized component must be available. These costs are defined with <b><href=" & (14).ToString & ">Cost Libraries</href></b>.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("All costs that can be potentially encountered during the sizing process must be defined. For example, if Material cost is considered as part of the <b><href=" & (4).ToString & ">Objective</href></b>, then every candidate pipe in assigned <b><href=" & (10).ToString & ">Candidate Sets</href></b> must have a Material cost defined.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("If a cost type (e.g. Maintenance) is not included in the Objective or Cost Report, then components do not need to have costs of that type defined in the Cost Library.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("A Cost Library must be associated with an <b><href=" & (15).ToString & ">Engineering Library</href></b>. An Engineering Library contains physical definitions of a component such as a pipe or junction. To define costs for components, such as pumps or valves, they must first be defined and added to an Engineering Library.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("<b><href=" & (16).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelSizingMethod
                ' Links 17 and 18 open the discrete versus continuous topic and the search methods
                ' topic.
                descriptionStringBuilder.AppendLine("<b><href=" & (17).ToString & ">Sizing Type</href></b> describes how the chosen <b><href=" & (18).ToString & ">Search Method</href></b> will select pipe sizes.")
                descriptionStringBuilder.AppendLine("    -Continuous Sizing will seek to find the best theoretical pipe size. While this represents the best possible system, the <b><href=" & (5).ToString & ">Automatically Selected Pipe Sizes</href></b> will likely not be commercially available.")
                descriptionStringBuilder.AppendLine("    -Discrete Sizing will seek to find the ideal pipe size listed in the Candidate Set. These solutions are usually near, but never better than, the continuous solution.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("There are numerous Search Methods available for Sizing. The best Method may vary depending on the situation, and different Search Methods may yield different results for an equivalent system, so it is a good practice to compare several Methods for any sizing problem. Note that some of these Search Methods will not be available unless the Sizing Type is 'Discrete Sizing'.")
                descriptionStringBuilder.AppendLine()
                descriptionStringBuilder.AppendLine("<b><href=" & (19).ToString() & ">Read More...</href></b>")

            Case sizingpanelButtonsEnum.sizingpanelDependentDesignCases
                ' Link 13 here opens the design requirement panel help, the same target as that
                ' step's Read More link.
                descriptionStringBuilder.AppendLine("Many systems have multiple <b><href=" & (13).ToString & ">Design Requirements</href></b> that apply for different operating conditions which must be accounted for in the overall system design. These variable conditions may be due to seasonal effects, or variations in system operation.")
                descriptionStringBuilder.AppendLine()
                ' Link 21 is the only number that opens the dependent design cases panel topic.
                descriptionStringBuilder.AppendLine("<b><href=" & (21).ToString() & ">Read More...</href></b>")

            ' The summary step has no links and no Read More entry.
            Case sizingpanelButtonsEnum.sizingpanelSummary
                descriptionStringBuilder.AppendLine("This Panel summarizes the Sizing parameters that have been selected in the preceding Sizing Panels.")
                descriptionStringBuilder.AppendLine()

        End Select

        ' In Visual Basic, a Nothing string compares equal to "", so both Nothing and an empty
        ' string skip this append.
        If AdditionalText <> "" Then
            descriptionStringBuilder.AppendLine(AdditionalText)
        End If

        LBL_DescriptionTextHTML.Height = 0
        LBL_DescriptionTextHTML.Text = descriptionStringBuilder.ToString
        ' DevExpress applies TextOptions such as WordWrap only when Options.UseTextOptions is
        ' True, so both settings are needed for the text to wrap.
        LBL_DescriptionTextHTML.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        LBL_DescriptionTextHTML.Appearance.Options.UseTextOptions = True
    End Sub

    ''' <summary>
    ''' Maps the link number from the description markup to a help topic and opens it.
    ''' </summary>
    Private Sub LBL_DescriptionTextHTML_HyperlinkClick(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles LBL_DescriptionTextHTML.HyperlinkClick

        ' Any link number with no Case below, as well as 0, opens the introduction topic.
        Dim HelpIdx As HelpSource.HelpEnum = HelpSource.HelpEnum.ANS_Introduction

        Select Case e.Link
            Case 0
                HelpIdx = HelpSource.HelpEnum.ANS_Introduction
            Case 1
                HelpIdx = HelpSource.HelpEnum.Objective_Fundamentals
            Case 2
                HelpIdx = HelpSource.HelpEnum.Cost_Overview
            Case 3
                HelpIdx = HelpSource.HelpEnum.Initial_and_Recurring_Costs
            Case 4
                HelpIdx = HelpSource.HelpEnum.Sizing_Objective_Panel
            Case 5
                HelpIdx = HelpSource.HelpEnum.Automatically_Selected_Pipe_Size
            Case 6
                HelpIdx = HelpSource.HelpEnum.Cost_Report
            Case 7
                HelpIdx = HelpSource.HelpEnum.Common_Size_Group
            Case 8
                HelpIdx = HelpSource.HelpEnum.Size_Cost_Assignments_Panel
            Case 9
                HelpIdx = HelpSource.HelpEnum.Candidate_Set_Fundamentals
            Case 10
                HelpIdx = HelpSource.HelpEnum.Candidate_Set_Panel
            Case 11
                HelpIdx = HelpSource.HelpEnum.Design_Requirement_Fundamentals
            Case 12
                HelpIdx = HelpSource.HelpEnum.Boundaries_vs_Design_Requirements
            Case 13
                HelpIdx = HelpSource.HelpEnum.Design_Requirement_Panel
            Case 14
                HelpIdx = HelpSource.HelpEnum.Cost_Database_Overview
            Case 15
                HelpIdx = HelpSource.HelpEnum.Engineering_Database
            Case 16
                HelpIdx = HelpSource.HelpEnum.Assign_Cost_Databases_Panel
            Case 17
                HelpIdx = HelpSource.HelpEnum.Discrete_vs_Continuous_Fundamentals
            Case 18
                HelpIdx = HelpSource.HelpEnum.Search_Methods
            Case 19
                HelpIdx = HelpSource.HelpEnum.Sizing_Method_Panel
            ' Links 18 and 20 both open the search methods topic.
            Case 20
                HelpIdx = HelpSource.HelpEnum.Search_Methods
            Case 21
                HelpIdx = HelpSource.HelpEnum.Dependent_Design_Cases_Panel
        End Select

        ' HelpLinks is indexed by the chosen HelpEnum value.
        HelpSource.HelpLinks(HelpIdx).OpenHelpFile()

    End Sub

    ''' <summary>
    ''' Collapses or restores the description area below the splitter. Panel2 is treated as
    ''' collapsed only when its height is exactly 30; any other height counts as open.
    ''' </summary>
    Private Sub PNL_Description_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles PNL_Description.CustomButtonClick
        'close the description panel
        If SplitContainerControl1.Panel2.Height <> 30 Then
            ' The current splitter position is kept in Panel1.Tag so that reopening can return to
            ' it.
            SplitContainerControl1.Panel1.Tag = SplitContainerControl1.SplitterPosition
            SplitContainerControl1.SplitterPosition = SplitContainerControl1.Height
            e.Button.Properties.Image = My.Resources.chevronup
        Else 'reopen the description panel
            If SplitContainerControl1.Panel1.Tag Is Nothing Then
                ' With no saved position, the splitter goes to three quarters of the height. For a
                ' height of 800, it is 800 - 200 = 600.
                SplitContainerControl1.Panel1.Tag = SplitContainerControl1.Height - (SplitContainerControl1.Height / 4)
            End If
            SplitContainerControl1.SplitterPosition = SplitContainerControl1.Panel1.Tag
            e.Button.Properties.Image = My.Resources.chevrondown
        End If
    End Sub


    ''' <summary>
    ''' Each dock button hides itself and shows the other, so only the opposite placement is
    ''' offered. The choice is stored in SizingPrefs.SNPOrientation.
    ''' </summary>
    Private Sub BTN_DockBottom_Click(sender As Object, e As EventArgs) Handles BTN_DockBottom.Click
        PNL_SizingButtonControl.Dock = DockStyle.Bottom
        BTN_DockBottom.Visible = False
        BTN_DockTop.Visible = True

        SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientBottom

    End Sub

    Private Sub BTN_DockTop_Click(sender As Object, e As EventArgs) Handles BTN_DockTop.Click
        PNL_SizingButtonControl.Dock = DockStyle.Top
        BTN_DockBottom.Visible = True
        BTN_DockTop.Visible = False
        SizingPrefs.SNPOrientation = sizingPreferences.SNPOrientationEnum.SNPOrientTop

    End Sub

    ''' <summary>
    ''' IsDefinedIn must hold at least seven flags, and undefinedItemsIn must hold seven lists for
    ''' the status panel refresh at the end. Index i belongs to button i of PNL_SizingButtonPanel.
    ''' </summary>
    Friend Sub RefreshSizingIconsStatus(ByVal undefinedItemsIn As List(Of String)(), ByVal IsDefinedIn As Boolean())
        'refresh the status icons on each button

        Dim surface As System.Drawing.Graphics
        Dim drawimage As Bitmap


        For index As Integer = 0 To 6
            IsDefined(index) = IsDefinedIn(index)
        Next

        For index As Integer = 0 To 6
            ' Each image is drawn on a clone, so the stored SizingIcons stay unmarked and overlays
            ' do not pile up over repeated refreshes.
            drawimage = SizingIcons(index).Clone
            surface = System.Drawing.Graphics.FromImage(drawimage)
            ' The lock overlay goes at (25, 0) and the defined or undefined mark at (0, 25), both
            ' taken from the step's lock and defined state.
            If OptimizationData.PanelLockStatus(index) Then surface.DrawImage(LockImage, New Point(25, 0))
            If IsDefined(index) = True Then
                surface.DrawImage(DefinedImage, New Point(0, 25))
            Else
                surface.DrawImage(UndefinedImage, New Point(0, 25))
            End If
            surface.Dispose()

            PNL_SizingButtonPanel.Buttons(index).Properties.Image = drawimage
        Next

        ' The caller's array itself is kept, not a copy, so RefreshSizingStatusPanel reads
        ' whatever lists it holds at the time of each refresh.
        undefinedItems = undefinedItemsIn

        RefreshSizingStatusPanel()

    End Sub

    ''' <summary>
    ''' Rewrites the seven text boxes from undefinedItems, one item per line, and redraws the group
    ''' icons from IsDefined. With OpenPanel True, it also shows the status panel with only the
    ''' undefined steps expanded.
    ''' </summary>
    Friend Sub RefreshSizingStatusPanel(Optional ByVal OpenPanel As Boolean = False)

        'update the items in the undefined panel
        Dim Objectivesb As New System.Text.StringBuilder
        Dim Costsb As New System.Text.StringBuilder
        Dim Candidatesetsb As New System.Text.StringBuilder
        Dim DesignReqsb As New System.Text.StringBuilder
        Dim Databasesb As New System.Text.StringBuilder
        Dim Methodsb As New System.Text.StringBuilder
        Dim DependentDesignCasesb As New System.Text.StringBuilder

        If OpenPanel Then

            ' If we are opening or closing the status panel, we need to suppress the resize event so that we can control the heights of the groups
            SuppressNavGroupResize = True ' Suppress other resize events
            ' Every group is collapsed first so that only the steps still undefined open below.
            For Each group As DevExpress.XtraNavBar.NavBarGroup In NVB_Status.Groups
                group.Expanded = False
            Next
            PNL_UndefinedItems.Visible = True
            Splitter2.Visible = True
            Splitter2.SplitPosition = 400
            ' The index order is objective 0, assignments 1, candidate sets 2, design requirements
            ' 3, cost libraries 4, method 5 and dependent design cases 6. The cost library line
            ' comes before design requirements, but the indexes still match.
            GRP_Objective.Expanded = Not IsDefined(0)
            GRP_CostAssign.Expanded = Not IsDefined(1)
            GRP_CandSets.Expanded = Not IsDefined(2)
            GRP_CostDBs.Expanded = Not IsDefined(4)
            GRP_DesReqs.Expanded = Not IsDefined(3)
            GRP_Method.Expanded = Not IsDefined(5)
            GRP_DDCs.Expanded = Not IsDefined(6)
            ' An engineering objective gives "Sizing Assignments"; any other category gives "Cost
            ' Assignments".
            GRP_CostAssign.Caption = If(OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering, "Sizing", "Cost") & " Assignments"
            SuppressNavGroupResize = False
        End If

        ' Each list must exist. An empty list leaves its box blank, and every item ends with a
        ' line break.
        For index As Integer = 0 To undefinedItems(0).Count - 1
            Objectivesb.AppendLine(undefinedItems(0).Item(index))
        Next
        RTB_ObjectiveItems.Text = Objectivesb.ToString()

        For index As Integer = 0 To undefinedItems(1).Count - 1
            Costsb.AppendLine(undefinedItems(1).Item(index))
        Next
        RTB_CostAssignments.Text = Costsb.ToString()

        For index As Integer = 0 To undefinedItems(2).Count - 1
            Candidatesetsb.AppendLine(undefinedItems(2).Item(index))
        Next
        RTB_CandidateSetstems.Text = Candidatesetsb.ToString()

        For index As Integer = 0 To undefinedItems(3).Count - 1
            DesignReqsb.AppendLine(undefinedItems(3).Item(index))
        Next
        RTB_DesignReqItems.Text = DesignReqsb.ToString()

        For index As Integer = 0 To undefinedItems(4).Count - 1
            Databasesb.AppendLine(undefinedItems(4).Item(index))
        Next
        RTB_CostDBsItems.Text = Databasesb.ToString()

        For index As Integer = 0 To undefinedItems(5).Count - 1
            Methodsb.AppendLine(undefinedItems(5).Item(index))
        Next
        RTB_Method.Text = Methodsb.ToString()

        For index As Integer = 0 To undefinedItems(6).Count - 1
            DependentDesignCasesb.AppendLine(undefinedItems(6).Item(index))
        Next
        RTB_DDCs.Text = DependentDesignCasesb.ToString()

        ' The group icons are rebuilt on every refresh, so they follow the current IsDefined
        ' values.
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_Objective, IsDefined(0), GRP_Objective)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_SizeCost, IsDefined(1), GRP_CostAssign)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_CandSets, IsDefined(2), GRP_CandSets)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_DesignReq, IsDefined(3), GRP_DesReqs)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_CostDBs, IsDefined(4), GRP_CostDBs)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_Method, IsDefined(5), GRP_Method)
        DrawAndSetStatusPanelIcons(My.Resources.Sizing_16x16_DesignCases, IsDefined(6), GRP_DDCs)

        ' Heights are set last, after the expanded states above are settled, because only
        ' expanded, visible groups share the space.
        SetStatusGroupHeights()

    End Sub

    ''' <summary>
    ''' The image is 36 by 16. The defined or undefined mark fills x 0 to 15, and the panel icon
    ''' starts at x 18, leaving a 2 pixel gap.
    ''' </summary>
    Private Sub DrawAndSetStatusPanelIcons(ByVal panelIcon As Bitmap, ByVal status As Boolean, ByVal group As DevExpress.XtraNavBar.NavBarGroup)

        'draws a new icon with the appropriate panel icon plus the defined/undefined icon
        Dim drawimage As New Bitmap(36, 16)
        Dim surface As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(drawimage)
        If status Then
            surface.DrawImage(My.Resources.Sizing_16x16_Defined, New Point(0, 0))
        Else
            surface.DrawImage(My.Resources.Sizing_16x16_Undefined, New Point(0, 0))
        End If
        surface.DrawImage(panelIcon, New Point(18, 0))
        surface.Dispose()

        group.SmallImage = drawimage

    End Sub

    ''' <summary>
    ''' The splitter and the panel are toggled together so that they are always shown or hidden as a
    ''' pair.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Splitter2.Visible = Not Splitter2.Visible
        PNL_UndefinedItems.Visible = Not PNL_UndefinedItems.Visible
    End Sub

    ''' <summary>
    ''' Called from BTN_ShowPanel_ItemClick to hide the status panel. It also resets that button's
    ''' caption to "Show Status Panel".
    ''' </summary>
    Private Sub PIC_Close_Click(sender As Object, e As EventArgs)
        Splitter2.Visible = Not Splitter2.Visible
        FORMSizingPanel.BTN_ShowPanel.Links(0).Caption = "Show Status Panel"
        PNL_UndefinedItems.Visible = Not PNL_UndefinedItems.Visible
    End Sub

    Private Sub PIC_Close_MouseEnter(sender As Object, e As EventArgs)
        PIC_Close.Image = My.Resources.Sizing_19x19_CancelHover
    End Sub

    Private Sub PIC_Close_MouseLeave(sender As Object, e As EventArgs)
        PIC_Close.Image = My.Resources.Sizing_19x19_Cancel
    End Sub
    ''' <summary>
    ''' The flag makes SetStatusGroupHeights return at once for any call made while groups change.
    ''' Heights are then split once, after EndUpdate, by the call at the end.
    ''' </summary>
    Private Sub BTN_Expand_Click(sender As Object, e As EventArgs) Handles BTN_Expand.Click
        ContractingOrExpandingAll = True ' Flag to indicate we're contracting or expanding all groups per user selection
        NVB_Status.BeginUpdate()
        For Each group As DevExpress.XtraNavBar.NavBarGroup In NVB_Status.Groups
            group.Expanded = True
        Next
        NVB_Status.EndUpdate()
        ContractingOrExpandingAll = False
        SetStatusGroupHeights()
    End Sub

    ''' <summary>
    ''' No height split is needed after collapsing all groups. SetStatusGroupHeights would find no
    ''' expanded group and return anyway.
    ''' </summary>
    Private Sub BTN_Contract_Click(sender As Object, e As EventArgs) Handles BTN_Contract.Click
        ContractingOrExpandingAll = True ' Flag to indicate we're contracting or expanding all groups per user selection
        NVB_Status.BeginUpdate()
        For Each group As DevExpress.XtraNavBar.NavBarGroup In NVB_Status.Groups
            group.Expanded = False
        Next
        NVB_Status.EndUpdate()
        ContractingOrExpandingAll = False

    End Sub

    ''' <summary>
    ''' Splits the height left after 20 pixels per group caption and a 10 pixel margin evenly over
    ''' the expanded, visible status groups. Skipped while all groups are expanded or contracted.
    ''' </summary>
    Private Sub SetStatusGroupHeights()
        ' Suppose the bar is 500 high with seven groups and three expanded. Each expanded group
        ' gets CInt((500 - 140 - 10) / 3) = CInt(116.67) = 117. The caption allowance counts every
        ' group, including hidden ones.
        If ContractingOrExpandingAll Then Exit Sub
        Dim numGroups As Integer = 0
        For Each group As DevExpress.XtraNavBar.NavBarGroup In NVB_Status.Groups
            If group.Expanded And group.Visible Then numGroups += 1
        Next
        If numGroups = 0 Then Exit Sub
        Dim AvailableHeight As Integer = CInt((NVB_Status.Height - 20 * NVB_Status.Groups.Count - 10) / numGroups)
        ' Raised while heights are written so that code checking SuppressNavGroupResize does not
        ' react to these changes.
        SuppressNavGroupResize = True
        NVB_Status.BeginUpdate()
        For Each group As DevExpress.XtraNavBar.NavBarGroup In NVB_Status.Groups
            If group.Expanded And group.Visible Then group.GroupClientHeight = AvailableHeight
        Next
        NVB_Status.EndUpdate()
        SuppressNavGroupResize = False
    End Sub

    ''' <summary>
    ''' The arrows shown on a narrow panel step to the previous or next available sizing step.
    ''' </summary>
    Private Sub BTN_ButtonPanelLeft_Click(sender As Object, e As EventArgs) Handles BTN_ButtonPanelLeft.Click
        CheckNext(True)
    End Sub

    Private Sub BTN_ButtonPanelRight_Click(sender As Object, e As EventArgs) Handles BTN_ButtonPanelRight.Click
        CheckNext(False)
    End Sub

    ''' <summary>
    ''' With the arrows hidden the whole strip of steps fits, so it is scrolled back to its start.
    ''' </summary>
    Private Sub BTN_ButtonPanelLeft_VisibleChanged(sender As Object, e As EventArgs) Handles BTN_ButtonPanelLeft.VisibleChanged
        ' Setting AutoScrollPosition to (0, 0) puts the first step back in view.
        If Not BTN_ButtonPanelLeft.Visible Then SCL_SizingButtons.AutoScrollPosition = New Point(0, 0)
    End Sub

    ''' <summary>
    ''' The sizing level is chosen on the objective step, which this opens.
    ''' </summary>
    Private Sub BTN_SizingLevel_Click(sender As Object, e As EventArgs) Handles BTN_SizingLevel.Click
        ' The button collection is indexed by the enum value, so button order must follow the
        ' enum.
        PNL_SizingButtonPanel.Buttons.Item(sizingpanelButtonsEnum.sizingpanelObjective).Properties.Checked = True
    End Sub

    ''' <summary>
    ''' The lock handlers are also called from the MDI Tools menu with no sender or arguments.
    ''' </summary>
    Friend Sub BTN_Lock_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_Lock.ItemClick
        ' The page locked is CurrentButton, and the new state is read from the lock button's Down
        ' state.
        SetLockStatus(CurrentButton, BTN_Lock.Down)
    End Sub

    Friend Sub BTN_LockAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_LockAll.ItemClick
        LockAllSizingControls()
    End Sub

    Friend Sub BTN_UnlockAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_UnlockAll.ItemClick
        ' UBound covers every entry of PanelLockStatus. Each call also sets the lock button and
        ' the save flag, so one unlock-all marks the model changed.
        For Panel As Integer = 0 To UBound(OptimizationData.PanelLockStatus)
            SetLockStatus(Panel, False)
        Next
        BTN_Lock.Down = False
    End Sub

    Friend Sub BTN_ShowPanel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_ShowPanel.ItemClick
        ' Works as a toggle. Hiding goes through PIC_Close_Click; showing rebuilds the panel with
        ' undefined groups expanded and changes the caption.
        If PNL_UndefinedItems.Visible Then
            PIC_Close_Click(sender, e)
        Else
            RefreshSizingStatusPanel(True)
            BTN_ShowPanel.Links(0).Caption = "Hide Status Panel"
        End If
    End Sub

    ''' <summary>
    ''' Undoes the last sizing change; the dropdown lists earlier ones.
    ''' </summary>
    Friend Sub BTN_Undo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_Undo.ItemClick
        ' A count of 1 undoes only the most recent sizing action set. The buttons are then
        ' rechecked, because the undo and redo lists have changed.
        UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing, 1)
        CheckForEnableUndo()
    End Sub

    ''' <summary>
    ''' Marks the model unsaved after a sizing edit. An "erase output required" state is kept.
    ''' </summary>
    Friend Sub SetModelSaveFlag()
        ' For example, a flag already at modelNotSavedEraseOutputRequired stays as it is. Any
        ' other value becomes modelNotSavedDoNotEraseOutput.
        If ModelSavedFlag <> ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
    End Sub

    ''' <summary>
    ''' Returns the step currently open, as stored in CurrentButton.
    ''' </summary>
    Friend ReadOnly Property GetCurrentSizingPanel As sizingpanelButtonsEnum
        Get
            Return CurrentButton
        End Get
    End Property

    ''' <summary>
    ''' Shows the lock state of the page just loaded on the lock button.
    ''' </summary>
    Friend Sub SetNavBarLockText(ByVal Locked As Boolean)
        BTN_Lock.Down = Locked
    End Sub

    ''' <summary>
    ''' Stores a page's lock state, shows it on the lock button and marks the model changed.
    ''' </summary>
    Friend Sub SetLockStatus(ByVal Panel As Integer, ByVal Locked As Boolean)
        ' PanelLockStatus is what RefreshSizingIconsStatus reads for the lock overlay. This method
        ' does not redraw the icons itself.
        OptimizationData.PanelLockStatus(Panel) = Locked
        BTN_Lock.Down = Locked
        SetModelSaveFlag()
    End Sub

    ''' <summary>
    ''' Undo and Redo are enabled only while the sizing lists hold entries.
    ''' </summary>
    Friend Sub CheckForEnableUndo()
        BTN_Undo.Enabled = UndoRedoManager.NumUndoSets(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing) > 0
        BTN_Redo.Enabled = UndoRedoManager.NumRedoSets(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing) > 0
    End Sub

    ''' <summary>
    ''' Opens a sizing step by checking its button, as BTN_SizingLevel_Click does.
    ''' </summary>
    Friend Sub SetPanel(ByVal Panel As sizingpanelButtonsEnum)
        PNL_SizingButtonPanel.Buttons.Item(Panel).Properties.Checked = True
    End Sub

    ''' <summary>
    ''' Undo dropdown entry: UserData holds how many sizing action sets to undo.
    ''' </summary>
    Friend Sub MNU_Undo_SubItemClick(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' The clicked item must be an AFTBarButtonItem whose UserData converts to Integer;
        ' otherwise the casts throw.
        UndoRedoManager.UndoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing, CType(CType(e.Item, AFTBarButtonItem).UserData, Integer))
        CheckForEnableUndo()
    End Sub

    ''' <summary>
    ''' Redo dropdown entry: UserData holds how many sizing action sets to redo.
    ''' </summary>
    Friend Sub MNU_Redo_SubItemClick(ByVal o As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        UndoRedoManager.RedoActionSet(UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing, CType(CType(e.Item, AFTBarButtonItem).UserData, Integer))
        CheckForEnableUndo()
    End Sub

    ''' <summary>
    ''' The Tools menu item toggles the current page's lock, so its text offers the opposite of the
    ''' lock button's state.
    ''' </summary>
    Friend Sub RefreshMenuLockText()
        ' The text is looked up through LanguageObj in the menus group, using the key that matches
        ' the lock button's state.
        FORMMenus.tb_Tools_SizingLockCurrent.Text = LanguageObj.GetLangString(LangGroupEnum.langgroupMENUS, If(BTN_Lock.Down, "Unlock Panel", "Lock Panel"))
    End Sub

    ''' <summary>
    ''' Commits an edit still open in the design requirements grid, so its value is stored before
    ''' the sizing data is read.
    ''' </summary>
    Friend Sub FinalizeDesignRequirements()
        ' Controls.Find with True searches nested controls by name. Only the first match is used,
        ' and if none is found nothing happens.
        Dim DesignReqs() As Control = SplitContainerControl1.Panel1.Controls.Find("SizingDesignRequirements_UC", True)
        If DesignReqs.Length > 0 Then CType(DesignReqs(0), SizingDesignRequirements_UC).GRD_DesignRequirements.FinishEditing()
    End Sub

    ''' <summary>
    ''' After a model load the panel starts again on the objective step and reloads it for the new
    ''' model; the undo buttons follow the new model's lists.
    ''' </summary>
    Friend Sub ResetSizingPanelOnLoad()
        ' PreviousButton is reset too, so no step from the earlier model is remembered as the
        ' previous one.
        PreviousButton = sizingpanelButtonsEnum.sizingpanelObjective
        CurrentButton = sizingpanelButtonsEnum.sizingpanelObjective
        ReloadActiveSizingPanel(WorkspaceSizingChangeEnum.workspaceJctAndPipeChanged)
        CheckForEnableUndo()
    End Sub

End Class
