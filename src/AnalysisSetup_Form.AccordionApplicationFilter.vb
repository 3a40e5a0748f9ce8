' Adapts the analysis setup form's accordion navigation to the running application and its active
' modules, builds the "same as parent" menu from whatever stays visible, and manages the
' highlighting of sections that still need input. ActiveModulesChanged is the main entry point. It
' rebuilds the shared Modules collection, marks undefined sections for highlighting, adjusts fluid
' corrections when the slurry module is switched on or off, then calls
' FilterAccordionToApplication, refreshes group and section status and starts TIM_Highlight.
' EndHighlight later resets the colours and the HighlightSection flags and stops that timer, while
' AlreadyHighlighted keeps its entries.
Imports DevExpress.XtraBars.Navigation

Partial Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visibility is rebuilt from scratch on each call, so it can be rerun whenever App, Modules or
    ''' the feature flag changes; the menu is rebuilt afterwards because it mirrors the visibility
    ''' just set.
    ''' </summary>
    Friend Sub FilterAccordionToApplication()
        ' Batching the changes between BeginUpdate and EndUpdate avoids a relayout for every
        ' single Visible assignment.
        AccordionControl.BeginUpdate()
        ' Everything is made visible first so that elements hidden on an earlier call (for another
        ' module set) reappear; the cases below only adjust this all-visible baseline.
        For Each grp As AccordionControlElement In AccordionControl.Elements
            grp.Visible = True
            For Each element As AccordionControlElement In grp.Elements
                element.Visible = True
            Next
        Next

        ' An App value with no matching case, like Everything, leaves the whole accordion visible.
        Select Case App
            Case application.Fathom
                ACC_MultiFluid.Visible = False
                GRP_PipeSectioning.Visible = False
                ' With XTS active only the cavitation and transient friction sections are hidden;
                ' without it the entire transient control group goes.
                If Modules.Contains(ModuleEnum.XTS) Then
                    ACC_Cavitation.Visible = False
                    ACC_TransientFriction.Visible = False
                Else
                    GRP_TransientControl.Visible = False
                End If
                GRP_PFA.Visible = False
                GRP_GSC.Visible = Modules.Contains(ModuleEnum.GSC)
                GRP_Forces.Visible = False
                ACC_SolutionMethod.Visible = False
                ACC_TransientInitiation.Visible = False
                ACC_TransientCheckpoint.Visible = False
                ACC_ArtificialTransient.Visible = False
                ACC_Threading.Visible = False
                ACC_TransientAdvancedParams.Visible = False
                ' Cost and ANS groups are mutually exclusive: exactly one of them shows, depending
                ' on whether ANS is active.
                GRP_Cost.Visible = Not Modules.Contains(ModuleEnum.ANS)
                GRP_ANS.Visible = Modules.Contains(ModuleEnum.ANS)
                ' With SSL the plain fluid sections are swapped for the slurry carrier, definition
                ' and solids sections.
                If Modules.Contains(ModuleEnum.SSL) Then
                    ACC_Fluid.Visible = False
                    ACC_Viscosity.Visible = False
                    ACC_HeatTransfer.Visible = False
                    ACC_LaminarCorrections.Visible = False
                    ACC_SlurryCarrier.Visible = True
                    ACC_SlurryDefinition.Visible = True
                    ACC_SlurryModel.Visible = False
                    ACC_SlurrySolids.Visible = True
                    If GlobalDeclarations.EnableJalbeliaFeatures Then
                        ACC_SlurryDefinition.Text = "Slurry Definition"
                        ' Removing before inserting keeps the element from appearing twice and
                        ' makes IndexOf work on the list without it. For example, a list of Fluid,
                        ' SlurryDefinition, SlurryCarrier becomes Fluid, SlurryCarrier, then
                        ' carrier index 1 gives insertion at 2, placing the definition right after
                        ' the carrier.
                        GRP_FluidProperties.Elements.Remove(ACC_SlurryDefinition)
                        GRP_FluidProperties.Elements.Insert(GRP_FluidProperties.Elements.IndexOf(ACC_SlurryCarrier) + 1, ACC_SlurryDefinition)
                    End If
                Else
                    ACC_SlurryCarrier.Visible = False
                    ' Without SSL the definition section appears only under the feature flag,
                    ' where it is relabelled "Slurry Data" and moved to sit just after the fluid
                    ' section.
                    ACC_SlurryDefinition.Visible = GlobalDeclarations.EnableJalbeliaFeatures
                    ACC_SlurryModel.Visible = False
                    ACC_SlurrySolids.Visible = False
                    If GlobalDeclarations.EnableJalbeliaFeatures Then
                        ACC_SlurryDefinition.Text = "Slurry Data"
                        GRP_FluidProperties.Elements.Remove(ACC_SlurryDefinition)
                        GRP_FluidProperties.Elements.Insert(GRP_FluidProperties.Elements.IndexOf(ACC_Fluid) + 1, ACC_SlurryDefinition)
                    End If
                End If
                ' Pressure and temperature limits stay visible only when Output_Mod reports that
                ' heat transfer is modelled.
                If Not Output_Mod.IsHeatTransferModeled() Then ACC_PressureTemperatureLimits.Visible = False

            Case application.Arrow
                ACC_Viscosity.Visible = False
                ACC_HeatTransfer.Visible = False
                ACC_MultiFluid.Visible = False
                ACC_LaminarCorrections.Visible = False
                GRP_PipeSectioning.Visible = False
                If Modules.Contains(ModuleEnum.XTS) Then
                    ACC_Cavitation.Visible = False
                    ACC_TransientFriction.Visible = False
                Else
                    GRP_TransientControl.Visible = False
                End If
                GRP_PFA.Visible = False
                GRP_GSC.Visible = Modules.Contains(ModuleEnum.GSC)
                GRP_Forces.Visible = False
                ACC_TransientInitiation.Visible = False
                ACC_TransientCheckpoint.Visible = False
                ACC_ArtificialTransient.Visible = False
                ACC_Threading.Visible = False
                ACC_TransientAdvancedParams.Visible = False
                GRP_Cost.Visible = Not Modules.Contains(ModuleEnum.ANS)
                GRP_ANS.Visible = Modules.Contains(ModuleEnum.ANS)
                ACC_SlurryCarrier.Visible = False
                ACC_SlurryDefinition.Visible = False
                ACC_SlurryModel.Visible = False
                ACC_SlurrySolids.Visible = False
                ACC_NFPA.Visible = False
                ACC_ThermalLink.Visible = True

            Case application.Impulse
                ACC_HeatTransfer.Visible = False
                GRP_PFA.Visible = Modules.Contains(ModuleEnum.PFA)
                ACC_PDSettings.Visible = False
                GRP_GSC.Visible = False
                ACC_SolutionMethod.Visible = False
                ACC_PressureTemperatureLimits.Visible = False
                ACC_TransientInitiation.Visible = False
                GRP_ANS.Visible = False
                GRP_Cost.Visible = False
                ACC_TransientAdvancedParams.Visible = False
                ACC_HeatTransferSectioning.Visible = False
                ' Unlike the Fathom branch, Impulse with SSL also hides the multi-fluid section
                ' and never relabels or moves the slurry definition.
                If Modules.Contains(ModuleEnum.SSL) Then
                    ACC_Fluid.Visible = False
                    ACC_Viscosity.Visible = False
                    ACC_MultiFluid.Visible = False
                    ACC_HeatTransfer.Visible = False
                    ACC_LaminarCorrections.Visible = False
                    ACC_SlurryCarrier.Visible = True
                    ACC_SlurryDefinition.Visible = True
                    ACC_SlurryModel.Visible = False
                    ACC_SlurrySolids.Visible = True
                Else
                    ACC_SlurryCarrier.Visible = False
                    ACC_SlurryDefinition.Visible = False
                    ACC_SlurryModel.Visible = False
                    ACC_SlurrySolids.Visible = False
                End If
                ACC_NFPA.Visible = False
                ACC_ThermalLink.Visible = False

            Case application.xStream
                ACC_Viscosity.Visible = False
                ACC_HeatTransfer.Visible = False
                ACC_MultiFluid.Visible = False
                ACC_LaminarCorrections.Visible = False
                ACC_SlurryCarrier.Visible = False
                ACC_SlurryDefinition.Visible = False
                ACC_SlurryModel.Visible = False
                ACC_SlurrySolids.Visible = False
                ACC_Cavitation.Visible = False
                ACC_TransientFriction.Visible = False
                ACC_OutputJcts.Visible = False
                ACC_OutputStations.Visible = False
                GRP_PFA.Visible = Modules.Contains(ModuleEnum.PFA)
                ACC_PDSettings.Visible = False
                GRP_GSC.Visible = False
                GRP_Cost.Visible = False
                GRP_ANS.Visible = False
                ACC_ArtificialTransient.Visible = False
                ACC_HeatTransferSectioning.Visible = False
                ACC_NFPA.Visible = False
                ACC_Threading.Visible = False
                ACC_ThermalLink.Visible = False

            ' Nothing is hidden here, so every element stays visible from the reset above.
            Case application.Everything

        End Select
        AccordionControl.EndUpdate()

        ' The menu is only built for a scenario other than number 1 when more than one scenario
        ' exists; otherwise the button is disabled. Items are cleared first so repeated calls
        ' don't stack duplicates.
        If ComponentData.ScenarioMgr.NumScenarios > 1 And Not (ComponentData.ScenarioMgr.CurrentNumber = 1) Then
            mSameAsParent.Items.Clear()
            For Each grp As AccordionControlElement In AccordionControl.Elements
                ' Modules, PipesJcts and ANS groups are never offered; the Sectioning group is
                ' offered only when GetAppNumber("") returns 20 or 9.
                Dim isExcludedGroup = grp.Tag = AnalysisSetup.Group.Modules Or grp.Tag = AnalysisSetup.Group.PipesJcts Or grp.Tag = AnalysisSetup.Group.ANS
                If isExcludedGroup Or (Not (Common_Mod.GetAppNumber("") = 20 Or Common_Mod.GetAppNumber("") = 9) And grp.Tag = AnalysisSetup.Group.Sectioning) Then
                    ' These groups are not offered in the menu
                ElseIf grp.Visible Then
                    Dim groupItem As New System.Windows.Forms.ToolStripMenuItem
                    groupItem.Name = grp.Text
                    groupItem.Text = grp.Text
                    ' Group header items carry -999, which differs from every other tag used here:
                    ' section items carry their element's tag, "All" carries the group tag and
                    ' "All Data" carries -1.
                    groupItem.Tag = -999
                    ' Per-section entries are listed only for groups that support them, and only
                    ' for sections still visible after filtering.
                    If AnalysisSetupGroupSupportsSameAsParentPerSection(CType(grp.Tag, AnalysisSetup.Group)) Then
                        For Each element As AccordionControlElement In grp.Elements
                            If element.Visible Then
                                Dim sectionItem As New System.Windows.Forms.ToolStripMenuItem
                                sectionItem.Name = element.Text
                                sectionItem.Text = element.Text
                                sectionItem.Tag = element.Tag
                                groupItem.DropDownItems.Add(sectionItem)
                            End If
                        Next
                    End If
                    ' "All" is added when there are at least two section entries, or when the
                    ' group doesn't support per-section copying. Three visible sections give three
                    ' entries, a separator and "All"; a non-supporting group gets just "All"; a
                    ' supporting group with one visible section gets only that one entry.
                    If groupItem.DropDownItems.Count > 1 OrElse Not AnalysisSetupGroupSupportsSameAsParentPerSection(CType(grp.Tag, AnalysisSetup.Group)) Then
                        If groupItem.DropDownItems.Count > 1 Then
                            Dim separator As New System.Windows.Forms.ToolStripSeparator
                            groupItem.DropDownItems.Add(separator)
                        End If
                        Dim allSectionItem As New System.Windows.Forms.ToolStripMenuItem
                        allSectionItem.Name = "AllSection"
                        allSectionItem.Text = "All"
                        allSectionItem.Tag = grp.Tag
                        groupItem.DropDownItems.Add(allSectionItem)
                    End If
                    mSameAsParent.Items.Add(groupItem)
                    ' Clicks on any entry of this group's drop-down, including "All", are routed
                    ' to mSameAsParent_ItemClicked, which can tell them apart by Tag.
                    AddHandler groupItem.DropDownItemClicked, AddressOf mSameAsParent_ItemClicked
                End If
            Next
            Dim allDataSeparator As New System.Windows.Forms.ToolStripSeparator
            mSameAsParent.Items.Add(allDataSeparator)
            Dim allDataItem As New System.Windows.Forms.ToolStripMenuItem
            allDataItem.Name = "AllData"
            allDataItem.Text = "All Data"
            allDataItem.Tag = -1
            mSameAsParent.Items.Add(allDataItem)
        Else
            BTN_SameAsParent.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The Expand flag is passed as the Collapse argument. When Expand is True (button reads
    ''' "Collapse all groups"), groups collapse, Expand flips to False and the text becomes "Expand
    ''' all groups".
    ''' </summary>
    Private Sub BTN_CollapseExpand_Click(sender As Object, e As EventArgs) Handles BTN_CollapseExpand.Click
        CollapseOrExpandAllGroups(Expand)
        Expand = Not Expand
        BTN_CollapseExpand.Text = If(Expand, "Collapse", "Expand") & " all groups"
    End Sub

    ''' <summary>
    ''' Only top-level groups change; the sections inside them keep their own Expanded state.
    ''' </summary>
    Private Sub CollapseOrExpandAllGroups(Collapse As Boolean)
        For Each grp As AccordionControlElement In AccordionControl.Elements
            grp.Expanded = Not Collapse
        Next
    End Sub

    ''' <summary>
    ''' Returns True for sections that must be filled in, matched by comparing the element's Tag
    ''' with the listed Section values; any other tag, including one that isn't a Section, gives
    ''' False.
    ''' </summary>
    Private Function SectionRequiresInput(AccordionElement As AccordionControlElement) As Boolean
        Select Case AccordionElement.Tag
            Case AnalysisSetup.Section.Fluid,
                 AnalysisSetup.Section.PipesJunctions,
                 AnalysisSetup.Section.PipeSectioning,
                 AnalysisSetup.Section.SimulationDuration,
                 AnalysisSetup.Section.PFA_PulseSetup,
                 AnalysisSetup.Section.SSL_CarrierFluid,
                 AnalysisSetup.Section.SSL_SolidsDefinition,
                 AnalysisSetup.Section.SSL_SlurryDefinition
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Resets the highlight tick counter, restores the background of every element that was
    ''' highlighted, clears all highlight flags for sections valid for the app, and stops the timer.
    ''' AlreadyHighlighted isn't touched, so a section is never re-highlighted by
    ''' ActiveModulesChanged.
    ''' </summary>
    Private Sub EndHighlight()
        NumTicksElapsed = 0
        For Each element As AccordionControlElement In HighlightSection.Keys
            If HighlightSection(element) Then
                ' The late-bound tag lookup on AccordionControl.Tag picks out one element, which
                ' gets LightGray instead of the normal control colour.
                If Not AccordionControl.Tag.tag = element.Tag Then
                    element.Appearance.Normal.BackColor = SystemColors.Control
                Else
                    element.Appearance.Normal.BackColor = Color.LightGray
                End If
            End If
        Next
        For Each section As AnalysisSetup.Section In [Enum].GetValues(GetType(AnalysisSetup.Section))
            If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(section) Then
                Dim element As AccordionControlElement = GetAccordionElementCorrespondingToSection(section)
                HighlightSection(element) = False
            End If
        Next
        TIM_Highlight.Stop()
    End Sub

    Friend Sub ActiveModulesChanged(UseWorkingData As Boolean)
        ' The SSL state is captured before Modules is cleared so that the on/off transition can be
        ' detected after the rebuild.
        Dim hadSSL As Boolean = Modules.Contains(ModuleEnum.SSL)
        Modules.Clear()
        Dim modulesData As AnalysisSetup.ModulesData
        If UseWorkingData Then
            modulesData = WorkingAnalysisData.ModulesData
        Else
            ' When the working data isn't used, the first control in PNL_SectionUCSpace must be an
            ' AS_ModulesUC; anything else makes CType throw.
            Dim modulesUC As AS_ModulesUC = CType(PNL_SectionUCSpace.Controls(0), AS_ModulesUC)
            modulesData = modulesUC.ModulesData
        End If
        With modulesData
            If .GSC_ON Then Modules.Add(ModuleEnum.GSC)
            ' SSL counts as active only when it's switched on in settling mode; other slurry modes
            ' leave it out of Modules.
            If .SSL_ON AndAlso .SSLMode = GlobalDeclarations.slurrymodulesAccessEnum.slurrymodulesSettling Then Modules.Add(ModuleEnum.SSL)
            If .XTS_ON Then Modules.Add(ModuleEnum.XTS)
            If .ANS_ON Then Modules.Add(ModuleEnum.ANS)
            If .PFA_ON Then Modules.Add(ModuleEnum.PFA)

            For Each section As AnalysisSetup.Section In [Enum].GetValues(GetType(AnalysisSetup.Section))
                ' Each valid section still Undefined gets its parent group expanded, but it's only
                ' flagged for highlighting the first time it's found.
                If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(section) AndAlso WorkingAnalysisData.Status(section) = AnalysisSetup.Status.Undefined Then
                    Dim element As AccordionControlElement = GetAccordionElementCorrespondingToSection(section)
                    element.OwnerElement.Expanded = True
                    If Not AlreadyHighlighted(element) Then
                        ' The animation state is restarted for every newly highlighted section, so
                        ' all highlights run in step from tick zero.
                        Ascending = True
                        NumTicksElapsed = 0
                        HighlightSection(element) = True
                        AlreadyHighlighted(element) = True
                    End If
                End If
            Next
        End With

        ' Corrections change only on a transition; if the SSL state is unchanged, the fluid data
        ' is left alone.
        If Not hadSSL And Modules.Contains(ModuleEnum.SSL) Then
            WorkingAnalysisData.FluidData.SetCorrectionsForSSL(True)
        ElseIf hadSSL And Not Modules.Contains(ModuleEnum.SSL) Then
            WorkingAnalysisData.FluidData.SetCorrectionsForSSL(False)
        End If

        ' Filtering must follow the rebuild of Modules, since it reads Modules. Status is then
        ' refreshed for groups and sections that may have just become visible.
        FilterAccordionToApplication()
        For Each grp As AccordionControlElement In AccordionControl.Elements
            UpdateGroupStatus(grp)
            For Each element As AccordionControlElement In grp.Elements
                UpdateSectionStatus(element)
            Next
        Next
        ' The timer starts even when no section was newly flagged; EndHighlight is what stops it.
        TIM_Highlight.Start()
    End Sub

End Class
