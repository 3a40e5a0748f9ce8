' Resets analysis setup groups to the current scenario's parent settings, maps each section value
' to its display title and accordion element, and copies edits from the displayed section control
' into the working analysis data on a timer. A timer tick transfers data only when
' MouseOverPanelUC is True, auto-transfer is on, no combobox list is open and no owned modal form
' is showing. After a successful transfer it refreshes the current section and any sections whose
' status depends on it. Mouse enter and leave on the accordion and footer set the shared
' MouseOverPanelUC flag. The same-as-parent menu calls SetSameAsParent for one group, one item or
' every group, then refreshes the accordion and reloads the selected section.
Imports CodeBase.AnalysisSetup
Imports DevExpress.XtraBars.Navigation

Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region


#Region "Methods"
#Region "sets"

    ''' <summary>
    ''' The mode is set to use only when GSC_ON is true, and the current mode is not checked. When
    ''' GSC is off, GSCMode keeps whatever value it had.
    ''' </summary>
    Friend Sub SetGSCFromIgnoreToUse()
        With WorkingAnalysisData.ModulesData
            If .GSC_ON Then
                .GSCMode = gscAccessEnum.gscAccessUse
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the parent scenario's settings for one group into the scenario at
    ''' ScenarioMgr.CurrentNumber. Each case calls the scenario method for that group, and some pass
    ''' the matching working data object. Passing Refresh = False lets a caller reset several groups
    ''' and then refresh the accordion once, as the "-1" menu item does.
    ''' </summary>
    Private Sub SetSameAsParent(Group As AnalysisSetup.Group, Optional Refresh As Boolean = True)
        Select Case Group
            Case AnalysisSetup.Group.FluidProperties
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(1)
            Case AnalysisSetup.Group.TransientControl
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(0, WorkingAnalysisData.TransientControlData)
            Case AnalysisSetup.Group.Sectioning
            Case AnalysisSetup.Group.PFA
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetPFAParametersSameAsParent(0)
            Case AnalysisSetup.Group.GSC
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetGSCSameAsParent(0, WorkingAnalysisData.GoalSeekData)
            Case AnalysisSetup.Group.Forces
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(8, WorkingAnalysisData.TransientControlData)
            Case AnalysisSetup.Group.SolutionControl
                ' Solution control is reset in four calls, one per subsection (tolerance,
                ' relaxation, iterations, temperature and pressure limits). Each call receives the
                ' same working SolutionControlData.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Tolerance, WorkingAnalysisData.SolutionControlData)
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Relaxation, WorkingAnalysisData.SolutionControlData)
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Iterations, WorkingAnalysisData.SolutionControlData)
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.TemperaturePressureLimits, WorkingAnalysisData.SolutionControlData)
            Case AnalysisSetup.Group.EnvironmentalProperties
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(3)
                ' After the scenario call, the form's working environmental data is swapped for a
                ' new instance, so earlier edits held in the old object no longer reach the form.
                ' The Cost case below does the same with CostData.
                WorkingAnalysisData.EnvironmentalPropertiesData = New AnalysisSetup.EnvironmentalPropertiesData
            Case AnalysisSetup.Group.Cost
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetCostSettingsSameAsParent(0)
                WorkingAnalysisData.CostData = New AnalysisSetup.CostData
            Case AnalysisSetup.Group.Misc
                ' Misc passes ALL_SECTIONS_IN_GROUP, so the whole misc group is reset in one call
                ' instead of section by section.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetMiscSettingsSameAsParent(AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, WorkingAnalysisData.MiscData)
        End Select

        ' AccordionControl.Tag holds the selected accordion element, and that element's Tag holds
        ' its Section, so AccordionControl.Tag.tag is the selected section through late binding.
        ' The block updates that section's pending-changes marker, recomputes the status of every
        ' group and each of its sections, and then reloads the section control so it shows the
        ' reset data.
        If Refresh Then
            UpdateSectionPendingChangesAsterisk(CType(AccordionControl.Tag.tag, Section), False)
            For Each GroupElement As AccordionControlElement In AccordionControl.Elements
                UpdateGroupStatus(GroupElement)
                For Each SectionElement As AccordionControlElement In GroupElement.Elements
                    UpdateSectionStatus(SectionElement)
                Next
            Next
            LoadSectionUC(CType(AccordionControl.Tag.tag, Section))
        End If
    End Sub

#End Region

#Region "gets"


    ''' <summary>
    ''' Returns the display title for a section. It lists the same sections as
    ''' GetAccordionElementCorrespondingToSection, so a section added to one should be added to the
    ''' other.
    ''' </summary>
    Private Function GetAnalysisSetupSectionText(Section As AnalysisSetup.Section) As String
        Select Case Section
            Case AnalysisSetup.Section.Modules
                Return "Modules"
            Case AnalysisSetup.Section.Fluid
                Return "Fluid"
            Case AnalysisSetup.Section.ViscosityModel
                Return "Viscosity Model"
            Case AnalysisSetup.Section.HeatTransfer
                Return "Heat Transfer/Variable Fluids"
            Case AnalysisSetup.Section.MultipleFluids
                Return "Variable Fluids"
            Case AnalysisSetup.Section.LaminarNonNewtonianCorrections
                Return "Laminar and Non-Newtonian Corrections"
            Case AnalysisSetup.Section.SSL_SlurryModel
                Return "Slurry Model"
            Case AnalysisSetup.Section.SSL_CarrierFluid
                Return "Carrier Fluid"
            Case AnalysisSetup.Section.SSL_SolidsDefinition
                Return "Solids Definition"
            Case AnalysisSetup.Section.SSL_SlurryDefinition
                Return "Slurry Definition"
            Case AnalysisSetup.Section.PipesJunctions
                Return "Pipes and Junctions"
            Case AnalysisSetup.Section.PipeSectioning
                Return "Pipe Sectioning"
            Case AnalysisSetup.Section.OutputStations
                Return "Output Pipe Stations"
            Case AnalysisSetup.Section.OutputJunctions
                Return "Output Junctions"
            Case AnalysisSetup.Section.SimulationDuration
                Return "Simulation Duration"
            Case AnalysisSetup.Section.Cavitation
                Return "Transient Cavitation"
            Case AnalysisSetup.Section.TransientFriction
                Return "Transient Friction"
            Case AnalysisSetup.Section.TransientCheckpoint
                Return "Transient Checkpoints"
            Case AnalysisSetup.Section.PFA_PulseSetup
                Return "Pulsation Frequency Analysis"
            Case AnalysisSetup.Section.GSC_Variables
                Return "Variables"
            Case AnalysisSetup.Section.GSC_Goals
                Return "Goals"
            Case AnalysisSetup.Section.GSC_NumericalControls
                Return "Numerical Controls"
            Case AnalysisSetup.Section.Forces
                Return "Forces"
            Case AnalysisSetup.Section.SolutionMethod
                Return "Solution Method"
            Case AnalysisSetup.Section.Tolerance
                Return "Tolerance"
            Case AnalysisSetup.Section.Iterations
                Return "Iterations"
            Case AnalysisSetup.Section.PressureTemperatureLimits
                Return "Pressure and Temperature Solver Limits"
            Case AnalysisSetup.Section.TransientSolverInitiation
                Return "Transient Solver Initialization"
            Case AnalysisSetup.Section.EnvironmentalProperties
                Return "Environmental Properties"
            Case AnalysisSetup.Section.CostSettings
                Return "Cost Settings"
            Case AnalysisSetup.Section.SizingSummary
                Return "Sizing Summary"
            Case AnalysisSetup.Section.NFPA
                Return "NFPA"
            Case AnalysisSetup.Section.ArtificialTransientDetection
                Return "Artificial Transient Detection"
            Case AnalysisSetup.Section.Threading
                Return "Threading"
            Case AnalysisSetup.Section.HeatTransferSectioning
                Return "Heat Transfer Sectioning"
            Case AnalysisSetup.Section.AdvancedParameters
                Return "Advanced Parameters"
            Case AnalysisSetup.Section.TransientSolverAdvancedParameters
                Return "Transient Solver Advanced Parameters"
            Case AnalysisSetup.Section.ParametricStudy
                Return "Parametric Study"
            Case AnalysisSetup.Section.ThermalLink
                Return "Thermal Link"
            ' Any section without a case, including one added to the enum later, gets the
            ' placeholder text "MISSING_SEC" instead of an error.
            Case Else
                Return "MISSING_SEC"
        End Select
    End Function

    ''' <summary>
    ''' Maps a section to its designer accordion element. Element starts as Nothing and no Case Else
    ''' assigns it, so a section without a case returns Nothing and callers must handle that.
    ''' </summary>
    Private Function GetAccordionElementCorrespondingToSection(Section As AnalysisSetup.Section) As AccordionControlElement
        Dim Element As AccordionControlElement = Nothing
        Select Case Section
            Case AnalysisSetup.Section.Modules
                Element = ACC_Modules
            Case AnalysisSetup.Section.Fluid
                Element = ACC_Fluid
            Case AnalysisSetup.Section.ViscosityModel
                Element = ACC_Viscosity
            Case AnalysisSetup.Section.HeatTransfer
                Element = ACC_HeatTransfer
            Case AnalysisSetup.Section.MultipleFluids
                Element = ACC_MultiFluid
            Case AnalysisSetup.Section.LaminarNonNewtonianCorrections
                Element = ACC_LaminarCorrections
            Case AnalysisSetup.Section.SSL_SlurryModel
                Element = ACC_SlurryModel
            Case AnalysisSetup.Section.SSL_CarrierFluid
                Element = ACC_SlurryCarrier
            Case AnalysisSetup.Section.SSL_SolidsDefinition
                Element = ACC_SlurrySolids
            Case AnalysisSetup.Section.SSL_SlurryDefinition
                Element = ACC_SlurryDefinition
            Case AnalysisSetup.Section.PipesJunctions
                Element = ACC_PipeJcts
            Case AnalysisSetup.Section.PipeSectioning
                Element = ACC_Sectioning
            Case AnalysisSetup.Section.OutputStations
                Element = ACC_OutputStations
            Case AnalysisSetup.Section.OutputJunctions
                Element = ACC_OutputJcts
            Case AnalysisSetup.Section.SimulationDuration
                Element = ACC_TransientDuration
            Case AnalysisSetup.Section.Cavitation
                Element = ACC_Cavitation
            Case AnalysisSetup.Section.TransientFriction
                Element = ACC_TransientFriction
            Case AnalysisSetup.Section.TransientCheckpoint
                Element = ACC_TransientCheckpoint
            Case AnalysisSetup.Section.PFA_PulseSetup
                Element = ACC_PFA
            Case AnalysisSetup.Section.GSC_Variables
                Element = ACC_GSCVars
            Case AnalysisSetup.Section.GSC_Goals
                Element = ACC_GSCGoals
            Case AnalysisSetup.Section.GSC_NumericalControls
                Element = ACC_GSCNumericalCtrls
            Case AnalysisSetup.Section.Forces
                Element = ACC_Forces
            Case AnalysisSetup.Section.SolutionMethod
                Element = ACC_SolutionMethod
            Case AnalysisSetup.Section.Tolerance
                Element = ACC_Tolerance
            Case AnalysisSetup.Section.Iterations
                Element = ACC_Iterations
            Case AnalysisSetup.Section.PressureTemperatureLimits
                Element = ACC_PressureTemperatureLimits
            Case AnalysisSetup.Section.TransientSolverInitiation
                Element = ACC_TransientInitiation
            Case AnalysisSetup.Section.EnvironmentalProperties
                Element = ACC_EnvironmentalProps
            Case AnalysisSetup.Section.CostSettings
                Element = ACC_Cost
            Case AnalysisSetup.Section.SizingSummary
                Element = ACC_SizingSummary
            Case AnalysisSetup.Section.NFPA
                Element = ACC_NFPA
            Case AnalysisSetup.Section.ArtificialTransientDetection
                Element = ACC_ArtificialTransient
            Case AnalysisSetup.Section.Threading
                Element = ACC_Threading
            Case AnalysisSetup.Section.HeatTransferSectioning
                Element = ACC_HeatTransferSectioning
            Case AnalysisSetup.Section.AdvancedParameters
                Element = ACC_AdvancedParams
            Case AnalysisSetup.Section.TransientSolverAdvancedParameters
                Element = ACC_TransientAdvancedParams
            Case AnalysisSetup.Section.ParametricStudy
                Element = ACC_ParametricStudy
            Case AnalysisSetup.Section.ThermalLink
                Element = ACC_ThermalLink
        End Select
        Return Element
    End Function

#End Region

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Copies data from the visible section control into the working analysis data on each tick
    ''' while auto-transfer is on. The guards run in order: pointer flag, toggle state, excluded
    ''' sections, open combobox list, open modal form. Any guard that fails ends the tick without
    ''' transferring.
    ''' </summary>
    Private Sub TIM_RefreshStatus_Tick(sender As Object, e As EventArgs) Handles TIM_RefreshStatus.Tick
        ' MouseOverPanelUC is False while the pointer is over the accordion or the footer, so no
        ' transfer happens while the user works in those areas.
        If MouseOverPanelUC = False Then Exit Sub
        If TOG_AutoTransfer.IsOn = False Then
            ' When the toggle is off, the timer stops itself and not just this tick. Ticks resume
            ' only after other code starts the timer again.
            TIM_RefreshStatus.Stop()
        Else
            Dim MainSection As AccordionControlElement = CType(AccordionControl.Tag, AccordionControlElement)
            ' Pipes and Junctions and Sizing Summary are never auto-transferred by the timer. Both
            ' comparisons run because Or does not short-circuit.
            If MainSection.Tag = AnalysisSetup.Section.PipesJunctions Or MainSection.Tag = AnalysisSetup.Section.SizingSummary Then Exit Sub
            ' The first control in the section panel is taken to be the user control for the
            ' selected section.
            Dim SectionUserControl As Windows.Forms.UserControl = CType(PNL_SectionUCSpace.Controls.Item(0), Windows.Forms.UserControl) 'i.e. the UC currently on the form
            If SectionUserControl IsNot Nothing Then
                ' Transfer waits while any combobox inside the section control, at any depth, has
                ' its list open.
                If AnyComboboxDroppedDown(SectionUserControl) Then Exit Sub
            End If
            ' If any form owned by this one is open modally, the tick skips the transfer.
            For Each Frm As Form In OwnedForms
                If Frm.Modal Then
                    Exit Sub
                End If
            Next
            ' Status is refreshed only when the transfer reports success, passing True as its
            ' second argument. When it returns False, the accordion is left unchanged for this
            ' tick.
            If TransferDataFromUCToAnalysisSetupData(MainSection, True) Then
                UpdateSectionStatus(MainSection)
                UpdateGroupStatus(MainSection.OwnerElement)
                UpdateSectionPendingChangesAsterisk(CType(MainSection.Tag, Section), False)

                ' A fluid change can affect both the viscosity and heat transfer sections, so both
                ' are refreshed with their groups and markers.
                If MainSection.Tag = AnalysisSetup.Section.Fluid Then
                    'Force update of viscosity section status in case a change in fluid results in cetain options being shown or hidden
                    UpdateSectionStatus(ACC_Viscosity)
                    UpdateGroupStatus(ACC_Viscosity.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_Viscosity.Tag, Section), False)

                    UpdateSectionStatus(ACC_HeatTransfer)
                    UpdateGroupStatus(ACC_HeatTransfer.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_HeatTransfer.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.SSL_SlurryDefinition Then
                    'Force update of slurry solids section status in case a change in slurry results in cetain items disabled
                    UpdateSectionStatus(ACC_SlurrySolids)
                    UpdateGroupStatus(ACC_SlurrySolids.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_SlurrySolids.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.SSL_SolidsDefinition Then
                    'Force update of slurry definition section status in case a solid is added/removed
                    UpdateSectionStatus(ACC_SlurryDefinition)
                    UpdateGroupStatus(ACC_SlurryDefinition.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_SlurryDefinition.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.HeatTransfer Then
                    ' A heat transfer change affects the tolerance and viscosity sections, which
                    ' may sit in other groups, so each owner group is refreshed too.
                    UpdateSectionStatus(ACC_Tolerance)
                    UpdateGroupStatus(ACC_Tolerance.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_Tolerance.Tag, Section), False)

                    UpdateSectionStatus(ACC_Viscosity)
                    UpdateGroupStatus(ACC_Viscosity.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_Viscosity.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.ViscosityModel Then
                    ' A viscosity model change refreshes the laminar and non-Newtonian corrections
                    ' section.
                    UpdateSectionStatus(ACC_LaminarCorrections)
                    UpdateGroupStatus(ACC_LaminarCorrections.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_LaminarCorrections.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.PipeSectioning Then

                ElseIf MainSection.Tag = AnalysisSetup.Section.Modules Then
                    ' Fluid data is synced first so the fluid status below reflects the new module
                    ' settings. The fluid section's group status is not updated here, while the
                    ' heat transfer section's group is.
                    WorkingAnalysisData.FluidData.SyncInternalData()
                    UpdateSectionStatus(ACC_Fluid)
                    UpdateSectionPendingChangesAsterisk(AnalysisSetup.Section.Fluid, False)

                    UpdateSectionStatus(ACC_HeatTransfer)
                    UpdateGroupStatus(ACC_HeatTransfer.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(AnalysisSetup.Section.HeatTransfer, False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.GSC_Goals Then
                    ' Goals and variables depend on each other. Editing one refreshes the other,
                    ' and editing numerical controls refreshes both.
                    UpdateSectionStatus(ACC_GSCVars)
                    UpdateGroupStatus(ACC_GSCVars.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_GSCVars.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.GSC_Variables Then
                    UpdateSectionStatus(ACC_GSCGoals)
                    UpdateGroupStatus(ACC_GSCGoals.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_GSCGoals.Tag, Section), False)

                ElseIf MainSection.Tag = AnalysisSetup.Section.GSC_NumericalControls Then
                    UpdateSectionStatus(ACC_GSCVars)
                    UpdateGroupStatus(ACC_GSCVars.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_GSCVars.Tag, Section), False)

                    UpdateSectionStatus(ACC_GSCGoals)
                    UpdateGroupStatus(ACC_GSCGoals.OwnerElement)
                    UpdateSectionPendingChangesAsterisk(CType(ACC_GSCGoals.Tag, Section), False)
                ElseIf MainSection.Tag = AnalysisSetup.Section.SimulationDuration Then

                ElseIf MainSection.Tag = AnalysisSetup.Section.PFA_PulseSetup Then
                    ' A pulsation frequency analysis change filters the accordion again instead of
                    ' refreshing individual sections.
                    FilterAccordionToApplication()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches the control tree depth first and checks a child's descendants before the child
    ''' itself. It returns True at the first ComboBox whose list is open, and returns False for
    ''' Nothing or for a tree with no open list. Controls that do not derive from ComboBox are never
    ''' counted, whatever dropdown they show.
    ''' </summary>
    Private Function AnyComboboxDroppedDown(Parent As Control) As Boolean
        If Parent IsNot Nothing Then
            For Each child As Control In Parent.Controls 'recursion
                If AnyComboboxDroppedDown(child) = True Then Return True
                If TypeOf child Is ComboBox Then
                    Dim cmb As ComboBox = CType(child, ComboBox)
                    If cmb.DroppedDown = True Then Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' These four handlers drive the flag read by the timer. Entering the accordion or footer
    ''' clears it, and leaving either one sets it, so the flag is True only after the pointer has
    ''' left one of those areas.
    ''' </summary>
    Private Sub AccordionControl_MouseEnter(sender As Object, e As EventArgs) Handles AccordionControl.MouseEnter
        MouseOverPanelUC = False
    End Sub

    Private Sub AccordionControl_MouseLeave(sender As Object, e As EventArgs) Handles AccordionControl.MouseLeave
        MouseOverPanelUC = True
    End Sub

    Private Sub PNL_Footer_MouseEnter(sender As Object, e As EventArgs) Handles PNL_Footer.MouseEnter
        MouseOverPanelUC = False
    End Sub

    Private Sub PNL_Footer_MouseLeave(sender As Object, e As EventArgs) Handles PNL_Footer.MouseLeave
        MouseOverPanelUC = True
    End Sub

    Private Sub CHK_AdvancedOptions_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_AdvancedOptions.CheckedChanged
    End Sub

    ''' <summary>
    ''' The clicked item's Tag selects the action. A Tag of -999 does nothing, -1 resets every
    ''' group, an item whose Text is "All" resets the group in its Tag, and any other item's Tag is
    ''' converted to Section and passed with refresh on.
    ''' </summary>
    Private Sub mSameAsParent_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mSameAsParent.ItemClicked
        If e.ClickedItem.Tag = -999 Then Exit Sub
        If e.ClickedItem.Tag = -1 Then
            ' Every Group value is reset with refresh turned off, so the accordion is refreshed
            ' and the section reloaded only once, below, instead of once per group. The Sectioning
            ' group changes nothing in SetSameAsParent.
            For Each GroupItem As AnalysisSetup.Group In [Enum].GetValues(GetType(AnalysisSetup.Group))
                SetSameAsParent(GroupItem, False)
            Next
            UpdateSectionPendingChangesAsterisk(CType(AccordionControl.Tag.tag, Section), False)
            For Each GroupElement As AccordionControlElement In AccordionControl.Elements
                UpdateGroupStatus(GroupElement)
                For Each SectionElement As AccordionControlElement In GroupElement.Elements
                    UpdateSectionStatus(SectionElement)
                Next
            Next
            LoadSectionUC(CType(AccordionControl.Tag.tag, Section))
        ElseIf e.ClickedItem.Text = "All" Then
            Dim SelectedGroup As AnalysisSetup.Group = CType(e.ClickedItem.Tag, AnalysisSetup.Group)
            SetSameAsParent(SelectedGroup, True)
        Else
            Dim SelectedSection As Section = CType(e.ClickedItem.Tag, Section)
            SetSameAsParent(SelectedSection)
        End If
        ' The menu is closed after every handled click, but a -999 item exits before reaching this
        ' line, so the menu stays open for those items.
        mSameAsParent.Close()
    End Sub

#End Region

End Class
