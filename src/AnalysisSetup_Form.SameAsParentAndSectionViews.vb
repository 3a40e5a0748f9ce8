' Resets individual analysis-setup sections of the current scenario so they inherit from the
' parent scenario, decides for each group whether the same-as-parent button applies, and handles
' section visibility, help lookup and the auto-transfer timer. SetSameAsParent picks a
' scenario-manager method by section and passes it a part of the form's WorkingAnalysisData. It
' then clears that section's pending-changes asterisk, refreshes the status of every accordion
' group and section, and reloads the section's user control when it is the one on screen. The
' accordion's Tag.Tag holds the section currently displayed, and both SetSameAsParent and the help
' button read it. The solution-progress views first hide every section, then reveal only those
' relevant while a solution runs.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports System.Windows.Forms
Imports LiquidMachineryEnums
Imports DevExpress.Utils
Imports DevExpress.Data.Helpers

Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

#Region "Same As Parent"

    ''' <summary>
    ''' Each listed section is routed to the scenario method for its data area, and the form's
    ''' working copy of that area is passed along. Sections listed with empty bodies make no data
    ''' change but still reach the asterisk clear, status refresh and reload below. Sections not
    ''' listed at all hit Case Else and leave before any of that runs.
    ''' </summary>
    Private Sub SetSameAsParent(ByVal Section As AnalysisSetup.Section)

        'Set scenario data to "same as basis"

        Select Case Section

            ' These cases are deliberately empty, so they fall through to the common refresh steps
            ' after End Select rather than exiting early like Case Else.
            Case AnalysisSetup.Section.TransientControl, AnalysisSetup.Section.SolutionControl
                'No BS

            Case AnalysisSetup.Section.Modules, AnalysisSetup.Section.FluidOptions, AnalysisSetup.Section.Fluid, AnalysisSetup.Section.PipeSectioning
                'No BS

            Case AnalysisSetup.Section.EnvironmentalProperties
                'No BS

            Case AnalysisSetup.Section.ViscosityModel
                ' Unlike the other cases, this one targets ActiveScenario instead of
                ' Scenario(CurrentNumber), and it passes the literal 999 as its argument rather
                ' than an enum member.
                ComponentData.ScenarioMgr.ActiveScenario.SetSysPropsSameAsParent_Arrow(999)

            Case AnalysisSetup.Section.HeatTransfer
                ' Uses the same method as the viscosity case, but on the scenario indexed by
                ' CurrentNumber and with FluidNumberEnum.All as the fluid argument.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSysPropsSameAsParent_Arrow(AnalysisSetup.FluidNumberEnum.All)

            Case AnalysisSetup.Section.PFA_PulseSetup

            Case AnalysisSetup.Section.PipesJunctions

            Case AnalysisSetup.Section.GasTransientControl
                ' The gas transient section is passed together with the working
                ' SolutionControlData, not TransientControlData.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetGasTransientControlSameAsParent(AnalysisSetup.Section.GasTransientControl, WorkingAnalysisData.SolutionControlData)

            Case AnalysisSetup.Section.MultipleFluids, AnalysisSetup.Section.SolutionUtilities

            Case AnalysisSetup.Section.LaminarNonNewtonianCorrections

            Case AnalysisSetup.Section.Solver

            Case AnalysisSetup.Section.Cavitation
                ' The four transient sections all call SetTransientControlSameAsParent with the
                ' same working TransientControlData. Only the TransientSection value differs, and
                ' it selects which part is reset.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(AnalysisSetup.TransientSection.Cavitation, WorkingAnalysisData.TransientControlData)

            Case AnalysisSetup.Section.SimulationDuration
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(AnalysisSetup.TransientSection.SimulationDuration, WorkingAnalysisData.TransientControlData)

            Case AnalysisSetup.Section.TransientSolverInitiation
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(AnalysisSetup.TransientSection.TransientSolverInitiation, WorkingAnalysisData.TransientControlData)

            Case AnalysisSetup.Section.TransientFriction
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetTransientControlSameAsParent(AnalysisSetup.TransientSection.TransientFriction, WorkingAnalysisData.TransientControlData)

            Case AnalysisSetup.Section.GSC_Goals
                'goals dont have a same as parent because they are scenario specific
            Case AnalysisSetup.Section.GSC_Variables
                ' Goal-seek variables and numerical controls share the working GoalSeekData and
                ' are told apart by GoalSeekSameAsParentSection.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetGSCSameAsParent(Scenario.GoalSeekSameAsParentSection.Variables, WorkingAnalysisData.GoalSeekData)

            Case AnalysisSetup.Section.GSC_NumericalControls
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetGSCSameAsParent(Scenario.GoalSeekSameAsParentSection.NumericalControls, WorkingAnalysisData.GoalSeekData)

            Case AnalysisSetup.Section.SolutionMethod
                ' The solution-control sections share the working SolutionControlData. A
                ' SolutionControlSameAsParentSection value picks which part is reset.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.SolutionMethod, WorkingAnalysisData.SolutionControlData)

            Case AnalysisSetup.Section.Tolerance
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Tolerance, WorkingAnalysisData.SolutionControlData)

            Case AnalysisSetup.Section.Iterations
                ' A single Iterations section in the UI resets two scenario subsections,
                ' Relaxation first and then Iterations. Both calls are needed, or relaxation
                ' settings would keep their scenario-specific values.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Relaxation, WorkingAnalysisData.SolutionControlData)
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.Iterations, WorkingAnalysisData.SolutionControlData)

            Case AnalysisSetup.Section.PressureTemperatureLimits
                ' The UI section PressureTemperatureLimits maps to the enum member named
                ' TemperaturePressureLimits.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetSolutionControlSettingsSameAsParent(Scenario.SolutionControlSameAsParentSection.TemperaturePressureLimits, WorkingAnalysisData.SolutionControlData)

            Case AnalysisSetup.Section.CostSettings, AnalysisSetup.Section.SizingSummary, AnalysisSetup.Section.NFPA

            Case AnalysisSetup.Section.TransientCheckpoint

            Case AnalysisSetup.Section.GeneralScenarioData
                'Do nothing

            Case AnalysisSetup.Section.ArtificialTransientDetection
                ' The misc sections pass the AnalysisSetup.Section value itself, not a separate
                ' sub-enum, together with the working MiscData.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetMiscSettingsSameAsParent(AnalysisSetup.Section.ArtificialTransientDetection, WorkingAnalysisData.MiscData)

            Case AnalysisSetup.Section.Threading
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetMiscSettingsSameAsParent(AnalysisSetup.Section.Threading, WorkingAnalysisData.MiscData)

            Case AnalysisSetup.Section.HeatTransferSectioning
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetMiscSettingsSameAsParent(AnalysisSetup.Section.HeatTransferSectioning, WorkingAnalysisData.MiscData)

            Case AnalysisSetup.Section.AdvancedParameters
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetMiscSettingsSameAsParent(AnalysisSetup.Section.AdvancedParameters, WorkingAnalysisData.MiscData)
            Case AnalysisSetup.Section.TransientSolverAdvancedParameters
                ' This section goes through SetGasTransientControlSameAsParent, like
                ' GasTransientControl, but passes MiscData instead of SolutionControlData.
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).SetGasTransientControlSameAsParent(AnalysisSetup.Section.TransientSolverAdvancedParameters, WorkingAnalysisData.MiscData)

            Case Else
                ' Unknown sections leave without clearing the asterisk or refreshing any status,
                ' so the UI is left untouched.
                Exit Sub

        End Select

        ' Clears the pending-changes marker for just this section, since its data was reset above.
        UpdateSectionPendingChangesAsterisk(Section, False)

        ' Walks every group in the accordion, not only the one holding Section. Each group's
        ' status is updated before the status of its child sections.
        For Each GroupCntrl As DevExpress.XtraBars.Navigation.AccordionControlElement In AccordionControl.Elements
            'toggle update the status of the group first and then each individual element
            UpdateGroupStatus(GroupCntrl)
            For Each SectionCntrl As DevExpress.XtraBars.Navigation.AccordionControlElement In GroupCntrl.Elements
                UpdateSectionStatus(SectionCntrl)
            Next
        Next

        ' Tag is late-bound here, and Tag.tag holds the section currently shown. The user control
        ' is reloaded only when the reset section is the visible one. Otherwise the next
        ' navigation loads it fresh.
        If AccordionControl.Tag.tag = Section Then 'if the same as parent button was clicked to change the section, then update the screen
            LoadSectionUC(Section)
        End If

    End Sub

    ''' <summary>
    ''' The Select has no Case Else. Any group not listed leaves the function without a Return and
    ''' so yields the Boolean default, False, which hides the button.
    ''' </summary>
    Private Function AnalysisSetupGroupSupportsSameAsParentPerSection(ByVal Group As AnalysisSetup.Group) As Boolean
        'Certain groups dont have the whole "same as parent per section" thing worked out. Some just said "BS"
        'This function is the central indicator of whether or not to show the same as parent button.
        'If I decided to do the whole "BS" (aka workout if same as parent and the section it is pointing to is actually
        'same as parent), the whole concept of "same as parent" would make more sense.

        'Some systems 2.0 components had a colleciton of acitve stuff, and a same as parent collection, what should be the state, etc... At any place in the UI you had to decide what to show.
        'In systems 3.0 the same as parent is a boolean on the main objec, and all other data is stored in the objects like it is not same as parent using kind of the "Array" concept. This is a very
        'common design pattern. In theory you could have a system where the value is created on the fly by pointing to a section in the "Array" that has the data. Thus you would not have to copy data.
        'This was never implimented

        Select Case Group

            ' These groups, along with PFA, Forces, EnvironmentalProperties, Cost and
            ' SolutionUtilities, never show the button.
            Case AnalysisSetup.Group.PipesJcts, AnalysisSetup.Group.Modules, AnalysisSetup.Group.ANS
                Return False

            Case AnalysisSetup.Group.FluidProperties
                ' True only when SSL is disabled and the application is not IPT. VB's And does not
                ' short-circuit, so GetAppNumber runs even when SSLEnabled is True.
                Return Not GlobalDeclarations.SSLEnabled And GetAppNumber("") <> ApplicationNumber.IPT

            Case AnalysisSetup.Group.Sectioning
                Return True

            Case AnalysisSetup.Group.TransientControl
                ' Transient control supports per-section same-as-parent only in the CAV
                ' application.
                Return GetAppNumber("") = ApplicationNumber.CAV

            Case AnalysisSetup.Group.PFA
                Return False

            Case AnalysisSetup.Group.GSC
                Return True

            Case AnalysisSetup.Group.Forces
                Return False

            Case AnalysisSetup.Group.SolutionControl
                Return True

            Case AnalysisSetup.Group.EnvironmentalProperties
                Return False

            Case AnalysisSetup.Group.Cost
                Return False

            Case AnalysisSetup.Group.Misc
                Return True

            Case AnalysisSetup.Group.SolutionUtilities
                Return False
        End Select
    End Function

#End Region

#Region "Sections"

    ''' <summary>
    ''' Sets exactly one viewing flag to True, by GroupProperties, and leaves the other flag as it
    ''' was. The same pipe object is stored both on the form and on the working fluid data, so both
    ''' refer to it.
    ''' </summary>
    Friend Sub SetFluidPropertiesPipe(ByVal FormPipeObjIn As Pipe_Cls, ByVal GroupProperties As Boolean)

        If GroupProperties Then
            ViewingGroupProperties = True
        Else
            ViewingPipeProperties = True
        End If
        FormPipeObj = FormPipeObjIn
        WorkingAnalysisData.FluidData.LocalPipeObj = FormPipeObjIn

    End Sub

    Friend Sub ShowFluidProperties_PipeFluid()

    End Sub

    Friend Sub ShowFluidProperties_FluidGroup()

    End Sub

    ''' <summary>
    ''' HideAllSections must run first, otherwise the elements shown below would be hidden again. It
    ''' also hides the same-as-parent button. Only the steady solution-control group with its
    ''' Tolerance and Iterations sections stays visible while SolutionInProgress is True.
    ''' </summary>
    Friend Sub ShowSolutionControl_SolutionProgress()

        HideAllSections()

        SolutionInProgress = True

        GRP_SteadySolControl.Visible = True
        ACC_Tolerance.Visible = True
        ACC_Iterations.Visible = True

    End Sub

    ''' <summary>
    ''' Same pattern as the steady view, but only the transient-control group and its duration
    ''' section stay visible.
    ''' </summary>
    Friend Sub ShowTransientControl_SolutionProgress()

        HideAllSections()

        SolutionInProgress = True

        GRP_TransientControl.Visible = True
        ACC_TransientDuration.Visible = True

    End Sub

    ''' <summary>
    ''' Covers just two levels, groups and their direct child sections. The same-as-parent button is
    ''' hidden as well, since no section is selected afterwards.
    ''' </summary>
    Private Sub HideAllSections()

        For Each GroupItem As DevExpress.XtraBars.Navigation.AccordionControlElement In AccordionControl.Elements
            GroupItem.Visible = False
            For Each SectionItem As DevExpress.XtraBars.Navigation.AccordionControlElement In GroupItem.Elements
                SectionItem.Visible = False
            Next
        Next

        BTN_SameAsParent.Visible = False

    End Sub

    ''' <summary>
    ''' Maps the section shown, read from the accordion's Tag.Tag, to a help topic. Any section
    ''' without its own entry opens the analysis-setup overview topic.
    ''' </summary>
    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        Select Case AccordionControl.Tag.Tag
            Case AnalysisSetup.Section.Modules : HelpSource.HelpLinks(HelpSource.HelpEnum.Module_Overview).OpenHelpFile()
            Case AnalysisSetup.Section.Fluid : HelpSource.HelpLinks(HelpSource.HelpEnum.System_Properties).OpenHelpFile()
            Case AnalysisSetup.Section.ViscosityModel : HelpSource.HelpLinks(HelpSource.HelpEnum.Viscosity_Model_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.HeatTransfer : HelpSource.HelpLinks(HelpSource.HelpEnum.Heat_Transfer_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.MultipleFluids : HelpSource.HelpLinks(HelpSource.HelpEnum.Multiple_Fluids).OpenHelpFile()
            Case AnalysisSetup.Section.LaminarNonNewtonianCorrections : HelpSource.HelpLinks(HelpSource.HelpEnum.System_Properties_ATKF_Info).OpenHelpFile()
            Case AnalysisSetup.Section.SSL_CarrierFluid : HelpSource.HelpLinks(HelpSource.HelpEnum.Carrier_Fluid_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.SSL_SlurryDefinition : HelpSource.HelpLinks(HelpSource.HelpEnum.Slurry_Definition_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.SSL_SlurryModel : HelpSource.HelpLinks(HelpSource.HelpEnum.Slurry_Model_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.SSL_SolidsDefinition : HelpSource.HelpLinks(HelpSource.HelpEnum.Solids_Definition_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.PipesJunctions : HelpSource.HelpLinks(HelpSource.HelpEnum.Pipes_and_Junctions_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.PipeSectioning : HelpSource.HelpLinks(HelpSource.HelpEnum.Section_Pipes).OpenHelpFile()
            Case AnalysisSetup.Section.OutputStations : HelpSource.HelpLinks(HelpSource.HelpEnum.Output_Stations_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.OutputJunctions : HelpSource.HelpLinks(HelpSource.HelpEnum.Output_Junctions_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.SimulationDuration : HelpSource.HelpLinks(HelpSource.HelpEnum.Simulation_Duration_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.Cavitation : HelpSource.HelpLinks(HelpSource.HelpEnum.Cavitation_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.TransientFriction : HelpSource.HelpLinks(HelpSource.HelpEnum.Transient_Friction_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.TransientCheckpoint : HelpSource.HelpLinks(HelpSource.HelpEnum.TransientCheckpoint).OpenHelpFile()
            Case AnalysisSetup.Section.PFA_PulseSetup : HelpSource.HelpLinks(HelpSource.HelpEnum.Pulsation_Setup_Window).OpenHelpFile()
            Case AnalysisSetup.Section.GSC_Goals : HelpSource.HelpLinks(HelpSource.HelpEnum.Goals_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.GSC_Variables : HelpSource.HelpLinks(HelpSource.HelpEnum.Variables_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.GSC_NumericalControls : HelpSource.HelpLinks(HelpSource.HelpEnum.Numerical_Controls_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.Forces : HelpSource.HelpLinks(HelpSource.HelpEnum.Defining_Force_Sets).OpenHelpFile()
            Case AnalysisSetup.Section.SolutionMethod : HelpSource.HelpLinks(HelpSource.HelpEnum.Solution_Control).OpenHelpFile()
            Case AnalysisSetup.Section.Tolerance : HelpSource.HelpLinks(HelpSource.HelpEnum.Tolerance_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.Iterations : HelpSource.HelpLinks(HelpSource.HelpEnum.Iterations_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.PressureTemperatureLimits : HelpSource.HelpLinks(HelpSource.HelpEnum.Pressure_Temperature_Limits_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.TransientSolverInitiation : HelpSource.HelpLinks(HelpSource.HelpEnum.MOC_Steady_Solution).OpenHelpFile()
            Case AnalysisSetup.Section.EnvironmentalProperties : HelpSource.HelpLinks(HelpSource.HelpEnum.Environmental_Properties).OpenHelpFile()
            Case AnalysisSetup.Section.CostSettings : HelpSource.HelpLinks(HelpSource.HelpEnum.Cost_Settings_Window).OpenHelpFile()
            Case AnalysisSetup.Section.SizingSummary : HelpSource.HelpLinks(HelpSource.HelpEnum.Sizing_Summary_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.NFPA : HelpSource.HelpLinks(HelpSource.HelpEnum.UserOptions_NFPA).OpenHelpFile()
            Case AnalysisSetup.Section.ArtificialTransientDetection : HelpSource.HelpLinks(HelpSource.HelpEnum.Artificial_Transient_Detection_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.Threading : HelpSource.HelpLinks(HelpSource.HelpEnum.Threading_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.HeatTransferSectioning : HelpSource.HelpLinks(HelpSource.HelpEnum.Heat_Transfer_Sectioning_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.AdvancedParameters : HelpSource.HelpLinks(HelpSource.HelpEnum.Advanced_Parameters_Panel).OpenHelpFile()
            Case AnalysisSetup.Section.TransientSolverAdvancedParameters : HelpSource.HelpLinks(HelpSource.HelpEnum.Advanced_Transient_Parametrs).OpenHelpFile()
            Case AnalysisSetup.Section.ParametricStudy : HelpSource.HelpLinks(HelpSource.HelpEnum.ParametricStudy).OpenHelpFile() : Exit Sub
            Case AnalysisSetup.Section.ThermalLink : HelpSource.HelpLinks(HelpSource.HelpEnum.ThermalLink).OpenHelpFile() : Exit Sub
            Case Else : HelpSource.HelpLinks(HelpSource.HelpEnum.Analysis_Setup_Overview).OpenHelpFile()
        End Select

    End Sub

#End Region

    ''' <summary>
    ''' The toggle drives the refresh timer directly: switching it off stops TIM_RefreshStatus and
    ''' switching it on starts it again.
    ''' </summary>
    Private Sub TOG_AutoTransfer_Toggled(sender As Object, e As EventArgs) Handles TOG_AutoTransfer.Toggled

        If Not TOG_AutoTransfer.IsOn Then
            TIM_RefreshStatus.Stop()
        Else
            TIM_RefreshStatus.Start()
        End If

    End Sub

End Class
