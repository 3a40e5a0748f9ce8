' Hosts one analysis-setup section editor at a time inside PNL_SectionUCSpace and keeps the
' accordion's status icons, tooltips and pending-change asterisks in step with the edited data.
' LoadSectionUC builds the user control for a section from a slice of WorkingAnalysisData.
' TransferDataFromUCToAnalysisSetupData later reads that same control back, validating some
' sections as it copies into WorkingAnalysisData. The two Select blocks must stay matched, because
' the transfer casts the panel's first control to the type that the load created for the same
' section. Pending-change markers and status tooltips compare WorkingAnalysisData against
' InitialAnalysisData section by section, so they reflect edits only after a transfer has run.
Imports DevExpress.XtraBars.Navigation

Partial Public Class AnalysisSetup_Form
  Inherits System.Windows.Forms.Form

#Region " Page Component Handling "

  ''' <summary>
  ''' Replaces the panel's content with the editor for Section, widens the form's minimum size to
  ''' fit it, and sets the title. Each editor is built from the slice of WorkingAnalysisData it
  ''' edits, so the editor and the working data start from the same values.
  ''' </summary>
  Private Sub LoadSectionUC(ByVal Section As AnalysisSetup.Section)
    ' The panel stays hidden during the swap and is shown again only after the new control is
    ' docked and the title is set.
    PNL_SectionUCSpace.Visible = False
    ' The previous editor is disposed rather than kept, so each visit to a section builds a fresh
    ' control from WorkingAnalysisData; edits not transferred beforehand are not carried over.
    For Each Ctrl As Control In PNL_SectionUCSpace.Controls
      Ctrl.Dispose()
    Next

    ' A Case label with no statements does nothing in VB (there is no fall-through), so those
    ' sections leave the panel empty; the transfer routine then finds zero controls and reports
    ' the section as acceptable.
    Select Case Section

      Case AnalysisSetup.Section.Modules
        Dim UC As New AS_ModulesUC(WorkingAnalysisData.ModulesData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
        ' ActiveModulesChanged runs after the control is added and docked, so it acts on a control
        ' that is already part of the form.
        UC.ActiveModulesChanged()

      Case AnalysisSetup.Section.Fluid
        Dim UC As New AS_Fluid_GasUC(WorkingAnalysisData.FluidData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.ViscosityModel
      Case AnalysisSetup.Section.HeatTransfer
      Case AnalysisSetup.Section.MultipleFluids
      Case AnalysisSetup.Section.LaminarNonNewtonianCorrections
      Case AnalysisSetup.Section.SSL_SlurryModel
      Case AnalysisSetup.Section.SSL_CarrierFluid
      Case AnalysisSetup.Section.SSL_SolidsDefinition
      Case AnalysisSetup.Section.SSL_SlurryDefinition
      Case AnalysisSetup.Section.PipesJunctions
        ' Of the preceding labels, only PipesJunctions builds this control. It receives no slice
        ' of WorkingAnalysisData, and the transfer routine has no body for this section, so
        ' nothing is copied back from it.
        Dim UC As New UndefinedObjects_UC
        UC.AnalysisSetupUsage = True
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.BarBTN_Close.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        UC.Dock = DockStyle.Fill
        ' This 400 by 100 minimum size feeds the form-size calculation at the end of this method.
        UC.MinimumSize = New Size(400, 100)
      Case AnalysisSetup.Section.PipeSectioning
      Case AnalysisSetup.Section.OutputStations
      Case AnalysisSetup.Section.OutputJunctions
      Case AnalysisSetup.Section.SimulationDuration
        Dim UC As New AS_TransientDurationUC_Fathom(WorkingAnalysisData.TransientControlData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
      Case AnalysisSetup.Section.Cavitation
      Case AnalysisSetup.Section.TransientFriction
      Case AnalysisSetup.Section.TransientCheckpoint
      Case AnalysisSetup.Section.PFA_PulseSetup

      Case AnalysisSetup.Section.GSC_Variables
        Dim UC As New AS_GSCVariablesUC(WorkingAnalysisData.GoalSeekData)
        ' SetInitialInfo is called before the control is added to the panel, unlike the modules
        ' editor, whose setup call comes after adding and docking.
        UC.SetInitialInfo()
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.GSC_Goals
        Dim UC As New AS_GSCGoalsUC(WorkingAnalysisData.GoalSeekData)
        UC.SetInitialInfo()
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.GSC_NumericalControls
        Dim UC As New AS_GSCNumericalCtrlsUC(WorkingAnalysisData.GoalSeekData)
        UC.SetInitialInfo()
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.Forces

      Case AnalysisSetup.Section.SolutionMethod
        Dim UC As New AS_SolutionMethodUC(WorkingAnalysisData.SolutionControlData)
        ' SolutionMethod sets CalledFromMenu to True unconditionally, while Tolerance and
        ' Iterations set it to the inverse of SolutionInProgress.
        UC.CalledFromMenu = True
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
      Case AnalysisSetup.Section.Tolerance
        Dim UC As New AS_ToleranceUC(WorkingAnalysisData.SolutionControlData)
        ' While a solution is in progress, this editor and the iterations editor get
        ' CalledFromMenu = False.
        UC.CalledFromMenu = Not SolutionInProgress
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.Iterations
        Dim UC As New AS_IterationsUC(WorkingAnalysisData.SolutionControlData)
        UC.CalledFromMenu = Not SolutionInProgress
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.PressureTemperatureLimits
        Dim UC As New AS_PressureTemperatureLimitsUC(WorkingAnalysisData.SolutionControlData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.TransientSolverInitiation
      Case AnalysisSetup.Section.EnvironmentalProperties
        Dim UC As New AS_EnvironmentalProperties_GasUC(WorkingAnalysisData.EnvironmentalPropertiesData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
      Case AnalysisSetup.Section.CostSettings
        Dim UC As New AS_CostUC(WorkingAnalysisData.CostData)
        ' ShowCST receives True only when the working cost mode is pump energy, and the flag is
        ' computed from the working data before the control is shown.
        UC.ShowCST(WorkingAnalysisData.CostData.CostMode = costcalcmodeEnum.costcalcPumpEnergy)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.SizingSummary
        Dim UC As New SizingSummary_UC
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.NFPA
      Case AnalysisSetup.Section.ArtificialTransientDetection
      Case AnalysisSetup.Section.Threading
      Case AnalysisSetup.Section.HeatTransferSectioning
        ' Alongside MiscData, the heat-transfer sectioning editor also gets the system's
        ' VariableProperties setting, converted to FluidVariablePropertiesEnum.
        Dim UC As New AS_HeatTransferSectioningUC(WorkingAnalysisData.MiscData,
                                                  CType(ComponentData.SystemData.VariableProperties,
                                                             FluidVariablePropertiesEnum))
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
      Case AnalysisSetup.Section.AdvancedParameters
        Dim UC As New AS_AdvancedControlsUC(WorkingAnalysisData.MiscData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill
      Case AnalysisSetup.Section.TransientSolverAdvancedParameters

      Case AnalysisSetup.Section.ParametricStudy
        Dim UC As New AS_ParametricStudyUC(WorkingAnalysisData.SolutionUtilitiesData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

      Case AnalysisSetup.Section.ThermalLink
        Dim UC As New AS_ThermalLinkUC(WorkingAnalysisData.SolutionUtilitiesData)
        PNL_SectionUCSpace.Controls.Add(UC)
        UC.Dock = DockStyle.Fill

    End Select

    ' The form's minimum size follows the new editor's own minimum. Example: editor minimum
    ' 400x100 and accordion width 250 give 400 + 250 + 30 = 680, which is raised to the 850 floor.
    ' The height is 100 + footer + title + 45.
    If PNL_SectionUCSpace.Controls.Count > 0 Then
      ' Only the first control in the panel is measured, matching the single-editor layout that
      ' the transfer routine also relies on.
      With PNL_SectionUCSpace.Controls(0).MinimumSize
        MinimumSize = New Size(.Width + AccordionControl.Width + 30,
                               .Height + PNL_Footer.Height + PNL_Title.Height + 30 + 15)
        If MinimumSize.Width < 850 Then
          MinimumSize = New Size(850, MinimumSize.Height)
        End If
      End With
    End If

    ' The title text comes from the section, not from the accordion element, so an asterisk on the
    ' element does not appear in the title.
    LBL_Title.Text = GetAnalysisSetupSectionText(Section)
    PNL_SectionUCSpace.Visible = True

  End Sub

  ''' <summary>
  ''' Reads the hosted editor back into WorkingAnalysisData for the section stored in
  ''' AccordionElement.Tag. That tag must name the section whose control LoadSectionUC placed in the
  ''' panel; otherwise the CType to that section's editor type fails. Each branch first tells the
  ''' editor to push its fields into its own data object, then copies that object into the matching
  ''' slice of WorkingAnalysisData.
  ''' </summary>
  Private Function TransferDataFromUCToAnalysisSetupData(ByVal AccordionElement As AccordionControlElement,
                                                         Optional ByVal ViaTimer As Boolean = False) As Boolean

    'NOTE: This subroutine performs validation checks as it transfers the data!
    'Therefore the routine including a return value to inform the calling routine
    'if the UC is in the higher, possibly invalid, state.
    'TFDFUTAD = True   => UC's state is acceptable (either not shown or no changes made)
    '         = False  => UC's state is invalid

    If PNL_SectionUCSpace.Controls.Count = 0 Then Return True

    'Page-Content-Specific Transfer
    Select Case CType(AccordionElement.Tag, AnalysisSetup.Section)

      Case AnalysisSetup.Section.Modules
        Dim UC As AS_ModulesUC = CType(PNL_SectionUCSpace.Controls(0), AS_ModulesUC)
        If UC IsNot Nothing Then
          UC.Transfer_ModulesData()
          WorkingAnalysisData.ModulesData.CopyMeFrom(UC.ModulesData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.Fluid
        Dim UC As AS_Fluid_GasUC = CType(PNL_SectionUCSpace.Controls(0), AS_Fluid_GasUC)
        If UC IsNot Nothing Then
          ' When the editor returns False, the method returns before CopyMeFrom, so rejected fluid
          ' input does not reach WorkingAnalysisData and the caller gets False.
          If Not UC.TransferSystemData(AS_Fluid_GasUC.SystemPropertiesDataBlock.Fluid, ViaTimer) Then Return False
          WorkingAnalysisData.FluidData.CopyMeFrom(UC.FluidData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.ViscosityModel
      Case AnalysisSetup.Section.HeatTransfer
      Case AnalysisSetup.Section.MultipleFluids
      Case AnalysisSetup.Section.LaminarNonNewtonianCorrections
      Case AnalysisSetup.Section.SSL_SlurryModel
      Case AnalysisSetup.Section.SSL_CarrierFluid
      Case AnalysisSetup.Section.SSL_SolidsDefinition
      Case AnalysisSetup.Section.SSL_SlurryDefinition
      Case AnalysisSetup.Section.PipesJunctions
      Case AnalysisSetup.Section.PipeSectioning
      Case AnalysisSetup.Section.OutputStations
      Case AnalysisSetup.Section.OutputJunctions

      Case AnalysisSetup.Section.SimulationDuration
        Dim UC As AS_TransientDurationUC_Fathom = CType(PNL_SectionUCSpace.Controls(0), AS_TransientDurationUC_Fathom)
        If UC IsNot Nothing Then
          UC.TransferData()
          WorkingAnalysisData.TransientControlData.CopyMeFrom(UC.DurationData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.Cavitation
      Case AnalysisSetup.Section.TransientFriction
      Case AnalysisSetup.Section.TransientCheckpoint
      Case AnalysisSetup.Section.PFA_PulseSetup

      Case AnalysisSetup.Section.GSC_Variables
        Dim UC As AS_GSCVariablesUC = CType(PNL_SectionUCSpace.Controls(0), AS_GSCVariablesUC)
        If UC IsNot Nothing Then
          ' The goal-seek variables and goals editors receive the inverse of ViaTimer. Their False
          ' result likewise skips the copy and is passed back to the caller.
          If UC.TransferData(Not ViaTimer) = False Then Return False
          WorkingAnalysisData.GoalSeekData.CopyMeFrom(UC.VariablesData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.GSC_Goals
        Dim UC As AS_GSCGoalsUC = CType(PNL_SectionUCSpace.Controls(0), AS_GSCGoalsUC)
        If UC IsNot Nothing Then
          If UC.TransferData(Not ViaTimer) = False Then Return False
          WorkingAnalysisData.GoalSeekData.CopyMeFrom(UC.GoalsData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.GSC_NumericalControls
        Dim UC As AS_GSCNumericalCtrlsUC = CType(PNL_SectionUCSpace.Controls(0), AS_GSCNumericalCtrlsUC)
        If UC IsNot Nothing Then
          ' Unlike the other two goal-seek editors, this TransferData result is not checked, so
          ' the copy into GoalSeekData proceeds regardless.
          UC.TransferData(Not ViaTimer)
          WorkingAnalysisData.GoalSeekData.CopyMeFrom(UC.NumericCtrlsData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.Forces

      Case AnalysisSetup.Section.SolutionMethod
        Dim UC As AS_SolutionMethodUC = CType(PNL_SectionUCSpace.Controls(0), AS_SolutionMethodUC)
        If UC IsNot Nothing Then
          ' SolutionMethod, Tolerance and Iterations all copy into the same SolutionControlData
          ' object. Each names the block of fields it pushes (Method, Tolerance, All) before the
          ' copy.
          UC.TransferSolutionData(AS_SolutionMethodUC.SolutionControlDataBlock.Method)
          WorkingAnalysisData.SolutionControlData.CopyMeFrom(UC.SolutionMethodData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.Tolerance
        Dim UC As AS_ToleranceUC = CType(PNL_SectionUCSpace.Controls(0), AS_ToleranceUC)
        If UC IsNot Nothing Then
          UC.TransferSolutionData(AS_ToleranceUC.SolutionControlDataBlock.Tolerance)
          WorkingAnalysisData.SolutionControlData.CopyMeFrom(UC.ToleranceData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.Iterations
        Dim UC As AS_IterationsUC = CType(PNL_SectionUCSpace.Controls(0), AS_IterationsUC)
        If UC IsNot Nothing Then
          UC.TransferSolutionData(AS_IterationsUC.SolutionControlDataBlock.All)
          WorkingAnalysisData.SolutionControlData.CopyMeFrom(UC.IterationData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.PressureTemperatureLimits
        Dim UC As AS_PressureTemperatureLimitsUC = CType(PNL_SectionUCSpace.Controls(0), AS_PressureTemperatureLimitsUC)
        If UC IsNot Nothing Then
          UC.TransferPressureTemperatureLimits()
          WorkingAnalysisData.SolutionControlData.CopyMeFrom(UC.PressureTemperatureLimitsData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If


      Case AnalysisSetup.Section.TransientSolverInitiation
      Case AnalysisSetup.Section.EnvironmentalProperties
        Dim UC As AS_EnvironmentalProperties_GasUC = CType(PNL_SectionUCSpace.Controls(0), AS_EnvironmentalProperties_GasUC)
        If UC IsNot Nothing Then
          UC.TransferEnvironmentalProperties()
          WorkingAnalysisData.EnvironmentalPropertiesData.CopyMeFrom(UC.EnvironmentalPropData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.CostSettings
        Dim UC As AS_CostUC = CType(PNL_SectionUCSpace.Controls(0), AS_CostUC)
        If UC IsNot Nothing Then
          UC.TransferData()
          WorkingAnalysisData.CostData.CopyMeFrom(UC.CostData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.SizingSummary
      Case AnalysisSetup.Section.NFPA
      Case AnalysisSetup.Section.ArtificialTransientDetection
      Case AnalysisSetup.Section.Threading
      Case AnalysisSetup.Section.HeatTransferSectioning
        Dim UC As AS_HeatTransferSectioningUC = CType(PNL_SectionUCSpace.Controls(0), AS_HeatTransferSectioningUC)
        If UC IsNot Nothing Then
          UC.TransferData()
          ' HeatTransferSectioning and AdvancedParameters both copy into MiscData, and each passes
          ' its own section as the copy scope instead of ALL_SECTIONS_IN_GROUP.
          WorkingAnalysisData.MiscData.CopyMeFrom(UC.HTSectioningData, AnalysisSetup.Section.HeatTransferSectioning)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.AdvancedParameters
        Dim UC As AS_AdvancedControlsUC = CType(PNL_SectionUCSpace.Controls(0), AS_AdvancedControlsUC)
        If UC IsNot Nothing Then
          UC.TransferData()
          WorkingAnalysisData.MiscData.CopyMeFrom(UC.AdvancedControlsData, AnalysisSetup.Section.AdvancedParameters)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.TransientSolverAdvancedParameters
      Case AnalysisSetup.Section.ParametricStudy
        Dim UC As AS_ParametricStudyUC = CType(PNL_SectionUCSpace.Controls(0), AS_ParametricStudyUC)
        If UC IsNot Nothing Then
          UC.TransferData()
          WorkingAnalysisData.SolutionUtilitiesData.CopyMeFrom(UC.SolutionUtilitiesData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

      Case AnalysisSetup.Section.ThermalLink
        Dim UC As AS_ThermalLinkUC = CType(PNL_SectionUCSpace.Controls(0), AS_ThermalLinkUC)
        If UC IsNot Nothing Then
          ' ThermalLink receives ViaTimer unchanged, like the fluid editor, rather than inverted
          ' as in the goal-seek editors.
          UC.TransferData(ViaTimer)
          WorkingAnalysisData.SolutionUtilitiesData.CopyMeFrom(UC.SolutionUtilitiesData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        Else
          Return False
        End If

    End Select

    ' Sections with no case body, and editors whose transfer result is not checked, reach this
    ' line and count as valid.
    Return True 'Current section is valid

  End Function

  ''' <summary>
  ''' Adds or removes a leading asterisk on the accordion entry for Section, depending on whether
  ''' its working data differs from InitialAnalysisData. With TransferDataFirst, the hosted editor
  ''' is read back first; the validity result of that transfer is not used here, so the asterisk
  ''' reflects whatever data was copied.
  ''' </summary>
  Private Sub UpdateSectionPendingChangesAsterisk(Section As AnalysisSetup.Section, TransferDataFirst As Boolean)

    If TransferDataFirst Then
      ' GetAccordionElementCorrespondingToSection supplies the element whose Tag the transfer
      ' switches on.
      TransferDataFromUCToAnalysisSetupData(GetAccordionElementCorrespondingToSection(Section), False)
    End If

    ' In VB, And evaluates both conditions. Sections that are not valid for the app, or are not
    ' backed by a data class, are left untouched, including their asterisk.
    If IsAnalysisSetupSectionValidForApp(Section) And DoesAnalysisSetupSectionUseDataClass(Section) Then
      If Not WorkingAnalysisData.AnalysisSetupSectionData(Section).IsEquivalentTo(
             InitialAnalysisData.AnalysisSetupSectionData(Section), Section) Then
        Dim AccordionElement As AccordionControlElement = GetAccordionElementCorrespondingToSection(Section)
        ' The Contains check keeps repeated calls from stacking asterisks: Fluid becomes *Fluid
        ' once and stays that way.
        If Not AccordionElement.Text.Contains("*") Then
          AccordionElement.Text = "*" & AccordionElement.Text
        End If
      Else
        With GetAccordionElementCorrespondingToSection(Section)
          ' Replace strips every asterisk in the text, so *Fluid returns to Fluid.
          .Text = .Text.Replace("*", "")
        End With
      End If
    End If

  End Sub

#End Region

#Region " Accordion Element Icons and Tooltips "

  ''' <summary>
  ''' GRP.Tag holds an AnalysisSetup.Group. The group's image combines its group icon with the group
  ''' status overlay. Its tooltip lists the visible child sections next to a vertical strip of their
  ''' status icons.
  ''' </summary>
  Private Sub UpdateGroupStatus(ByVal GRP As AccordionControlElement)

    Dim Group As AnalysisSetup.Group = CType(GRP.Tag, AnalysisSetup.Group)
    Dim GroupStatus As AnalysisSetup.Status = WorkingAnalysisData.Status(Group)
    GRP.Image = GetStatusIcon(Icons(CType(GRP.Tag, AnalysisSetup.Group)), GroupStatus)
    ' The text starts with a blank line and the strip with a 1 by 5 bitmap. Each visible child
    ' then adds one name followed by a blank line, plus one icon stacked 6 pixels below the
    ' previous one, in the same order, so the n-th name pairs with the n-th icon.
    Dim SuperToolTipText As String = vbNewLine
    Dim ImageVertIcon As Bitmap = New Bitmap(1, 5)
    For Each ACC As AccordionControlElement In GRP.Elements
      ' Hidden sections add neither text nor icon, which keeps the two lists the same length.
      If ACC.Visible Then
        SuperToolTipText &= ACC.Text & vbNewLine & vbNewLine
        Dim Section As AnalysisSetup.Section = CType(ACC.Tag, AnalysisSetup.Section)
        Dim Status As AnalysisSetup.Status = WorkingAnalysisData.Status(Section)
        ImageVertIcon = ConcatenateTwoImages(ImageVertIcon, GetStatusIcon(Status, True), ArrowDirection.Down, 6)
      End If
    Next
    CreateAndAssignSuperTip(GRP.Text & " Status:", SuperToolTipText, ImageVertIcon, GRP)

  End Sub

  ''' <summary>
  ''' Sets a status-specific tooltip message for one section entry, appends its pending changes when
  ''' there are any, and refreshes its asterisk and icon.
  ''' </summary>
  Private Sub UpdateSectionStatus(ByVal ACC As AccordionControlElement)

    Dim Section As AnalysisSetup.Section = CType(ACC.Tag, AnalysisSetup.Section)
    Dim SectionStatus As AnalysisSetup.Status = WorkingAnalysisData.Status(Section)
    Dim SuperToolTipText As String
    Select Case SectionStatus
      Case AnalysisSetup.Status.Undefined
        SuperToolTipText = "This section requires further input in order to run the model."
        ' For the three goal-seek sections, the message ends with a colon instead of a period. It
        ' is followed by a divider and GoalSeekData's own text describing what is still undefined
        ' for that section.
        If ACC.Tag = AnalysisSetup.Section.GSC_Goals Or
           ACC.Tag = AnalysisSetup.Section.GSC_Variables Or
           ACC.Tag = AnalysisSetup.Section.GSC_NumericalControls Then
          ' Replace changes each period, and the Undefined message holds only one, at its end.
          SuperToolTipText = SuperToolTipText.Replace(".", ":")
          SuperToolTipText &= vbNewLine & "- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -"
          SuperToolTipText &= vbNewLine & WorkingAnalysisData.GoalSeekData.GSCUndefinedText(CType(ACC.Tag, AnalysisSetup.Section))
        End If
      Case AnalysisSetup.Status.Defined
        SuperToolTipText = "This section is fully defined and does not need further input in order to run the model."
      Case AnalysisSetup.Status.OptionalDefault
        SuperToolTipText = "This section is optional and does not require any further input in order to run the model."
      Case AnalysisSetup.Status.OptionalUserDefined
        SuperToolTipText = "This section is optional, but has input that differs from the defaults. It does not need" &
                           " further input in order to run the model."
    End Select

    ' Unlike UpdateSectionPendingChangesAsterisk, this check does not consult
    ' IsAnalysisSetupSectionValidForApp.
    If DoesAnalysisSetupSectionUseDataClass(Section) Then
      If Not WorkingAnalysisData.AnalysisSetupSectionData(Section).IsEquivalentTo(
             InitialAnalysisData.AnalysisSetupSectionData(Section), Section) Then
        Dim Differences As String =
          WorkingAnalysisData.AnalysisSetupSectionData(Section).GetMyDifferencesListRelativeTo(
            InitialAnalysisData.AnalysisSetupSectionData(Section), Section).ToString
        ' If IsEquivalentTo reports a change but the differences list is empty, the asterisk is
        ' removed and no divider is added. A non-empty list sets the asterisk and is appended
        ' under a divider. When the data is equivalent, the text is not changed here.
        If Differences = "" Then
          ACC.Text = ACC.Text.Replace("*", "")
        Else
          If Not ACC.Text.Contains("*") Then ACC.Text = "*" & ACC.Text
          SuperToolTipText &= vbNewLine & "- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -" & Differences
        End If
      End If
    End If

    ' The accordion image and the tooltip image come from the two-argument GetStatusIcon with
    ' False and True respectively. The tooltip title uses ACC.Text, including any asterisk just
    ' set.
    ACC.Image = GetStatusIcon(SectionStatus, False)
    CreateAndAssignSuperTip(ACC.Text, SuperToolTipText, GetStatusIcon(SectionStatus, True), ACC)

  End Sub

  ''' <summary>
  ''' Composes a 36 by 16 bitmap with the group icon at the left edge and a status overlay drawn on
  ''' top. The overlay sits at x = 6 for Defined and x = 8 for Undefined, Blocked and
  ''' OptionalUserDefined; OptionalDefault leaves only the group icon. Each call returns a new
  ''' bitmap.
  ''' </summary>
  Private Function GetStatusIcon(GroupIcon As Bitmap, Status As AnalysisSetup.Status) As Bitmap

    Dim ResultBMP As New Bitmap(36, 16)
    Dim SRC As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(ResultBMP)
    SRC.DrawImage(GroupIcon, New Point(0, 0))
    Select Case Status
      Case AnalysisSetup.Status.Defined
        SRC.DrawImage(My.Resources.aft16_AnalysisSetup_Defined, New Point(6, 0))
      Case AnalysisSetup.Status.Undefined
        SRC.DrawImage(My.Resources.aft16_AnalysisSetup_Undefined, New Point(8, 0))
      Case AnalysisSetup.Status.Blocked
        SRC.DrawImage(My.Resources.aft16_warning_yellowOctagon, New Point(8, 0))
      Case AnalysisSetup.Status.OptionalUserDefined
        SRC.DrawImage(My.Resources.aft16_AnalysisSetup_UserDefined, New Point(8, 0))
      Case AnalysisSetup.Status.OptionalDefault
        'No additional icon
    End Select
    ' Only the Graphics is disposed here; the returned bitmap belongs to the caller.
    SRC.Dispose()
    Return ResultBMP

  End Function

#End Region

End Class
