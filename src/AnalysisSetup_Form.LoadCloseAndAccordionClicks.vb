' Sets up the Analysis Setup dialog when it loads, puts the model back when the user cancels or
' closes the window, and switches between accordion sections. On load, the form tags each group
' and section element with its enum value and hooks up their click handlers. It then works out
' their statuses, picks the section to open and highlights the undefined ones. It also takes
' snapshots of the fluid groups, the pipe fluid indices and, when PFA is on, the pump and
' known-flow junction transient data, which Cancel writes back along with InitialAnalysisData.
' AccordionControl.Tag holds the element currently shown, and every section switch is measured
' against it.
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports CodeBase.AnalysisSetup

Partial Public Class AnalysisSetup_Form
    Inherits Form

    Private Sub AnalysisSetup_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Or is not short-circuiting, so ScenarioMgr.ActiveScenario is read even in demo or viewer
        ' mode; any one of the three conditions makes the form read-only.
        If (DemoType = 4 Or ViewerVersion) Or ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag Then
            'Read Only mode
            BTN_OK.Visible = False
            BTN_Cancel.Text = "Close"
            With LBL_ReadOnly
                ' The read-only label goes in the spot of the hidden OK button, shifted 10 pixels
                ' left.
                .Left = BTN_OK.Left - 10
                .Top = BTN_OK.Top
                .Visible = True
            End With
        End If

        If GeneralPref.EnterToCloseForm Then
            AcceptButton = BTN_OK
        Else
            AcceptButton = Nothing
        End If
        ' Top-level elements are groups and their children are sections; each gets its own click
        ' handler, and each gets an entry in both highlight maps starting at False, so later Item
        ' assignments find an existing key.
        For Each h As AccordionControlElement In AccordionControl.Elements
            AddHandler h.Click, AddressOf AccordionGroupClicked
            HighlightSection.Add(h, False)
            AlreadyHighlighted.Add(h, False)
            For Each k As AccordionControlElement In h.Elements
                AddHandler k.Click, AddressOf AccordionElementClicked
                HighlightSection.Add(k, False)
                AlreadyHighlighted.Add(k, False)
            Next
        Next

        GRP_Modules.Tag = Group.Modules
        GRP_FluidProperties.Tag = Group.FluidProperties
        GRP_PipesJunctions.Tag = Group.PipesJcts
        GRP_PipeSectioning.Tag = Group.Sectioning
        GRP_SolutionUtilities.Tag = Group.SolutionUtilities
        GRP_TransientControl.Tag = Group.TransientControl
        GRP_PFA.Tag = Group.PFA
        GRP_GSC.Tag = Group.GSC
        GRP_Forces.Tag = Group.Forces
        GRP_SteadySolControl.Tag = Group.SolutionControl
        GRP_EnvironmentalProperties.Tag = Group.EnvironmentalProperties
        GRP_ANS.Tag = Group.ANS
        GRP_Cost.Tag = Group.Cost
        GRP_Misc.Tag = Group.Misc

        ' AccordionElementClicked casts and compares these Tags as Section values, so every
        ' section element must be tagged before the simulated clicks below.
        ACC_Modules.Tag = Section.Modules
        ACC_Fluid.Tag = Section.Fluid
        ACC_Viscosity.Tag = Section.ViscosityModel
        ACC_HeatTransfer.Tag = Section.HeatTransfer
        ACC_MultiFluid.Tag = Section.MultipleFluids
        ACC_LaminarCorrections.Tag = Section.LaminarNonNewtonianCorrections
        ACC_SlurryModel.Tag = Section.SSL_SlurryModel
        ACC_SlurryCarrier.Tag = Section.SSL_CarrierFluid
        ACC_SlurrySolids.Tag = Section.SSL_SolidsDefinition
        ACC_SlurryDefinition.Tag = Section.SSL_SlurryDefinition
        ACC_PipeJcts.Tag = Section.PipesJunctions
        ACC_Sectioning.Tag = Section.PipeSectioning
        ACC_OutputStations.Tag = Section.OutputStations
        ACC_OutputJcts.Tag = Section.OutputJunctions
        ACC_ParametricStudy.Tag = Section.ParametricStudy
        ACC_ThermalLink.Tag = Section.ThermalLink
        ACC_TransientDuration.Tag = Section.SimulationDuration
        ACC_Cavitation.Tag = Section.Cavitation
        ACC_TransientFriction.Tag = Section.TransientFriction
        ACC_TransientCheckpoint.Tag = Section.TransientCheckpoint
        ACC_PFA.Tag = Section.PFA_PulseSetup
        ACC_GSCVars.Tag = Section.GSC_Variables
        ACC_GSCGoals.Tag = Section.GSC_Goals
        ACC_GSCNumericalCtrls.Tag = Section.GSC_NumericalControls
        ACC_Forces.Tag = Section.Forces
        ACC_SolutionMethod.Tag = Section.SolutionMethod
        ACC_Tolerance.Tag = Section.Tolerance
        ACC_Iterations.Tag = Section.Iterations
        ACC_PressureTemperatureLimits.Tag = Section.PressureTemperatureLimits
        ACC_TransientInitiation.Tag = Section.TransientSolverInitiation
        ACC_EnvironmentalProps.Tag = Section.EnvironmentalProperties
        ACC_Cost.Tag = Section.CostSettings
        ACC_SizingSummary.Tag = Section.SizingSummary
        ACC_NFPA.Tag = Section.NFPA
        ACC_ArtificialTransient.Tag = Section.ArtificialTransientDetection
        ACC_Threading.Tag = Section.Threading
        ACC_HeatTransferSectioning.Tag = Section.HeatTransferSectioning
        ACC_AdvancedParams.Tag = Section.AdvancedParameters
        ACC_TransientAdvancedParams.Tag = Section.TransientSolverAdvancedParameters

        App = application.Arrow
        ActiveModulesChanged(True)
        FilterAccordionToApplication()

        For Each Group As AccordionControlElement In AccordionControl.Elements
            UpdateGroupStatus(Group)
            For Each Section As AccordionControlElement In Group.Elements
                UpdateSectionStatus(Section)
            Next
        Next

        If ViewingGroupProperties Or ViewingPipeProperties Then
            If SSLEnabled Then
                ' In pipe or group view, SSL opens on the slurry carrier section; otherwise the
                ' form starts from Fluid, and the click then moves to OpenToSection, which returns
                ' early if OpenToSection is Fluid.
                AccordionControl.Tag = ACC_SlurryCarrier
                SetAccordionColors(ACC_SlurryCarrier)
            Else
                AccordionControl.Tag = ACC_Fluid
                SetAccordionColors(ACC_Fluid)
                AccordionElementClicked(GetAccordionElementCorrespondingToSection(OpenToSection), New EventArgs)
            End If
        Else
            If OpenToFirstUndefinedSection Then
                Dim UndefinedFound As Boolean = False
                ' Enum.GetValues runs in order of underlying value, so the first undefined section
                ' valid for this app wins.
                For Each Section As Section In [Enum].GetValues(GetType(Section))
                    If IsAnalysisSetupSectionValidForApp(Section) Then
                        If WorkingAnalysisData.Status(Section) = Status.Undefined Then
                            UndefinedFound = True
                            OpenToSection = Section
                            Exit For
                        End If
                    End If
                Next
                ' If nothing is undefined and the last used section is invalid for this app,
                ' OpenToSection keeps the value it came in with.
                If UndefinedFound = False And IsAnalysisSetupSectionValidForApp(FORMMDI.AnalysisSetup_PreviousSection) Then   'Open to last used section since none are undefined
                    OpenToSection = FORMMDI.AnalysisSetup_PreviousSection
                End If
            End If
            AccordionControl.Tag = GetAccordionElementCorrespondingToSection(OpenToSection)
            SetAccordionColors(AccordionControl.Tag)
            ' AccordionElementClicked does nothing when the clicked section equals
            ' AccordionControl.Tag's section. Clicking TransientSolverInitiation first makes the
            ' second click a real switch whenever OpenToSection differs from it.
            AccordionElementClicked(GetAccordionElementCorrespondingToSection(Section.TransientSolverInitiation), New EventArgs)
            AccordionElementClicked(GetAccordionElementCorrespondingToSection(OpenToSection), New EventArgs)
        End If
        ' Everything is collapsed first; the loop below then expands only the groups that hold
        ' undefined sections, and the group of the opened section is expanded after it.
        CollapseOrExpandAllGroups(True)

        For Each Section As Section In [Enum].GetValues(GetType(Section))
            If IsAnalysisSetupSectionValidForApp(Section) Then  'Does current app have this section?
                If WorkingAnalysisData.Status(Section) = Status.Undefined Then
                    ' Example: if sections A and B are both undefined and A is OpenToSection, B's
                    ' group is expanded and B is flagged for highlighting, while A is skipped.
                    If Section = OpenToSection Then
                        'Leave expanded state to what it would normally be (current section) or same as AccordionControl.Tag
                        Continue For
                    Else
                        Dim Element As AccordionControlElement = GetAccordionElementCorrespondingToSection(Section)
                        Element.OwnerElement.Expanded = True
                        HighlightSection.Item(Element) = True
                        AlreadyHighlighted.Item(Element) = True
                    End If
                End If
            End If
        Next
        GetAccordionElementCorrespondingToSection(OpenToSection).OwnerElement.Expanded = True
        Text = "Analysis Setup"

        If ViewingPipeProperties Then
            ShowFluidProperties_PipeFluid()
        ElseIf ViewingGroupProperties Then
            ShowFluidProperties_FluidGroup()
        End If

        'Save before adding, deleting, changing fluids/Cd tables:
        For GroupIndex As Integer = 1 To WkspGroups.NumGroups
            InitialFluidGroupData.Add(GroupIndex, New GroupFluidData)
            InitialFluidGroupData.Item(GroupIndex).CopyFluidDataFrom(GroupIndex)
        Next
        For PipeIndex As Integer = 1 To MaxPipeIndex
            ' Only each pipe's fluid index is recorded, keyed by pipe index from 1 to
            ' MaxPipeIndex.
            InitialPipeFluidIndices.Add(PipeIndex, PipeObj(PipeIndex).FluidIndex)
        Next
        If PFAEnabled Then
            For Ejct As Integer = 1 To MaxJctIndex
                ' The snapshot is kept in new RawDataSet objects filled by CopyMeFrom, separate
                ' from the junction's own objects. Only pump and known-flow junctions are stored,
                ' and Cancel checks the same two types when restoring.
                Dim UpstreamTransientData As New RawDataSet
                Dim DownstreamTransientData As New RawDataSet
                If JctObj(Ejct).JctType = PropCode.jun_PUMP Then
                    UpstreamTransientData.CopyMeFrom(JctObj(Ejct).JPump.TransientData(0))
                    DownstreamTransientData.CopyMeFrom(JctObj(Ejct).JPump.TransientData(1))
                    InitialJctTransientData.Add(Ejct, Tuple.Create(UpstreamTransientData, DownstreamTransientData))
                ElseIf JctObj(Ejct).JctType = PropCode.jun_FLOW Then
                    UpstreamTransientData.CopyMeFrom(JctObj(Ejct).JFlowKnown.TransientData(0))
                    DownstreamTransientData.CopyMeFrom(JctObj(Ejct).JFlowKnown.TransientData(1))
                    InitialJctTransientData.Add(Ejct, Tuple.Create(UpstreamTransientData, DownstreamTransientData))
                End If
            Next
        End If

        If Not EXE_Mode Then
            PNL_AutoTransfer.Visible = True
        End If

        TIM_Highlight.Start()

        ' The refresh timer is not started for slurry pipe view, the same condition
        ' AccordionElementClicked uses when restarting it.
        If Not (SSLEnabled And ViewingPipeProperties) Then
            TIM_RefreshStatus.Start()
        End If

    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        ' The saved InitialAnalysisData is pushed back out first, then the fluid group, pipe fluid
        ' and junction snapshots taken in Load are restored on top of it.
        InitialAnalysisData.TransferDataToExternalObjects()
        For Each kvPair As KeyValuePair(Of Integer, GroupFluidData) In InitialFluidGroupData
            RestoreGroupFluidData(kvPair.Key, kvPair.Value)
        Next
        For Each PipeKey As Integer In InitialPipeFluidIndices.Keys
            PipeObj(PipeKey).FluidIndex = InitialPipeFluidIndices.Item(PipeKey)
        Next
        If PFAEnabled Then
            For Each JunctionKey As Integer In InitialJctTransientData.Keys
                If JctObj(JunctionKey).JctType = PropCode.jun_PUMP Then
                    JctObj(JunctionKey).JPump.TransientData(0).CopyMeFrom(InitialJctTransientData.Item(JunctionKey).Item1)
                    JctObj(JunctionKey).JPump.TransientData(1).CopyMeFrom(InitialJctTransientData.Item(JunctionKey).Item2)
                ElseIf JctObj(JunctionKey).JctType = PropCode.jun_FLOW Then
                    JctObj(JunctionKey).JFlowKnown.TransientData(0).CopyMeFrom(InitialJctTransientData.Item(JunctionKey).Item1)
                    JctObj(JunctionKey).JFlowKnown.TransientData(1).CopyMeFrom(InitialJctTransientData.Item(JunctionKey).Item2)
                End If
            Next
        End If
        ' The checklist statuses are reset from the initial data so they no longer reflect edits
        ' made in this session.
        SetChecklistStatuses(InitialAnalysisData)
        ' close the form as Cancel: Mono ends the modal loop (and enables the other windows again)
        ' only for a form whose DialogResult is set
        DialogResult = DialogResult.Cancel
        MyBase.Dispose()
    End Sub

    Private Sub AnalysisSetup_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing with the window X takes the same restore path as Cancel. Other close reasons,
        ' and the close that OK makes (Mono raises FormClosing from its Dispose), skip it.
        If e.CloseReason = CloseReason.UserClosing AndAlso DialogResult <> DialogResult.OK Then
            ' Nothing is passed for sender and e because the Cancel handler uses neither.
            BTN_Cancel_Click(Nothing, Nothing) 'User pressed X in upper corner of window.
        End If
        MyBase.Dispose()
    End Sub

    Private Sub AccordionGroupClicked(sender As Object, e As EventArgs)
        Dim Element As AccordionControlElement = CType(sender, AccordionControlElement)
        If Element Is Nothing Then Exit Sub
        ' Clicks whose client x position falls strictly inside these ranges are ignored; the range
        ' used depends on ScrollBarMode.
        Dim cursorpos As Point = AccordionControl.PointToClient(Cursor.Position)
        If AccordionControl.ScrollBarMode = 0 Then
            If cursorpos.X > 194 And cursorpos.X < 211 Then Exit Sub
        Else
            If cursorpos.X > 178 And cursorpos.X < 194 Then Exit Sub
        End If

        ' BeginUpdate and EndUpdate wrap the expansion so the control redraws once.
        AccordionControl.BeginUpdate()
        Element.Expanded = True
        AccordionControl.EndUpdate()
        If Element.Elements.Count > 0 Then
            ' Only visible sections are picked, so sections filtered out for this app are skipped;
            ' if none is visible, the group just expands.
            For Each g As AccordionControlElement In Element.Elements
                If g.Visible Then
                    AccordionElementClicked(g, New EventArgs)
                    Exit Sub
                End If
            Next
        End If
    End Sub


    Private Sub AccordionElementClicked(sender As Object, e As EventArgs)

        Dim TransferSuccess As Boolean = True
        ' AccordionControl.Tag must already hold an element, which Load sets before any simulated
        ' click.
        Dim LastSection As Section = CType(AccordionControl.Tag.Tag, Section)
        ' The highlight is cleared before the early exit, so clicking the section already shown
        ' still removes its highlight.
        HighlightSection.Item(sender) = False
        If LastSection = sender.Tag Then Exit Sub
        ' The refresh timer is stopped while data is transferred and the new control is loaded. It
        ' is restarted below on every path past the early exit, except in slurry pipe view.
        TIM_RefreshStatus.Stop()
        Dim LastElement As AccordionControlElement = CType(AccordionControl.Tag, AccordionControlElement)
        ' If the data in the current control can't be transferred, the form stays on that section
        ' and the new one is not loaded.
        TransferSuccess = TransferDataFromUCToAnalysisSetupData(LastElement, False)
        If TransferSuccess Then

            UpdateSectionStatus(LastElement)
            UpdateGroupStatus(LastElement.OwnerElement)

            ' GSC goals, variables and numerical controls affect each other. Leaving goals
            ' refreshes variables, leaving variables refreshes goals, and leaving numerical
            ' controls refreshes both, clearing their pending-change asterisks.
            If LastElement.Tag = Section.GSC_Goals Then
                UpdateSectionStatus(ACC_GSCVars)
                UpdateGroupStatus(ACC_GSCVars.OwnerElement)
                UpdateSectionPendingChangesAsterisk(ACC_GSCVars.Tag, False)
            ElseIf LastElement.Tag = Section.GSC_Variables Then
                UpdateSectionStatus(ACC_GSCGoals)
                UpdateGroupStatus(ACC_GSCGoals.OwnerElement)
                UpdateSectionPendingChangesAsterisk(ACC_GSCGoals.Tag, False)
            ElseIf LastElement.Tag = Section.GSC_NumericalControls Then
                UpdateSectionStatus(ACC_GSCVars)
                UpdateGroupStatus(ACC_GSCVars.OwnerElement)
                UpdateSectionPendingChangesAsterisk(ACC_GSCVars.Tag, False)
                UpdateSectionStatus(ACC_GSCGoals)
                UpdateGroupStatus(ACC_GSCGoals.OwnerElement)
                UpdateSectionPendingChangesAsterisk(ACC_GSCGoals.Tag, False)
            End If

            ' The clicked element becomes the current one, so the next switch transfers data out
            ' of it.
            AccordionControl.Tag = sender
            LoadSectionUC(sender.tag)

            SetAccordionColors(sender)
            UpdateSectionPendingChangesAsterisk(LastSection, False)
        End If

        ' This is recorded whether or not the switch happened; Load reopens here when no valid
        ' section is undefined.
        FORMMDI.AnalysisSetup_PreviousSection = sender.Tag
        If Not (SSLEnabled And ViewingPipeProperties) Then
            TIM_RefreshStatus.Start()
        End If

    End Sub

End Class
