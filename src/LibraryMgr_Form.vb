' Hosts a library manager window that shows one section editor at a time inside
' PNL_SectionUCSpace, chosen from accordion elements whose Tag holds a LibrarySection value. The
' accordion's own Tag stores the selected element, so AccordionControl.Tag.Tag is the active
' section read by click handling, help and closing. AccordionElementClicked is the switching path:
' it saves pending pipe material edits, recolors the accordion and calls LoadSectionUC, which
' disposes the old editor and sizes the form around the new one. Load snapshots library
' connections by description, and the Close button compares against that snapshot to decide
' whether output windows are cleared.
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed

Public Class LibraryMgr_Form
    ''' <summary>
    ''' Values are stored in accordion element Tags and read back as the active section; Costs opens
    ''' a modal dialog instead of an embedded editor.
    ''' </summary>
    Public Enum LibrarySection
        LibraryBrowser
        Junctions
        Fittings
        Fluids
        Insulations
        PipeMaterials
        Solids
        Costs
    End Enum

    ''' <summary>
    ''' True only during Load, so AccordionElementClicked still loads the opening section even when
    ''' it equals the preselected LibraryBrowser element.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Set by the constructor and used once in Load to pick the first section shown.
    ''' </summary>
    Private OpenToSection As LibrarySection = LibrarySection.LibraryBrowser
    ''' <summary>
    ''' Limits the output-clearing warning in LoadSectionUC to the first browser visit per form
    ''' instance.
    ''' </summary>
    Private BrowserVisited As Boolean = False

    ''' <summary>
    ''' Checked in BTN_Close_Click to tell the user that fluid properties must be recalculated in
    ''' Analysis Setup.
    ''' </summary>
    Friend FluidInUseWasAltered As Boolean = False

    ''' <summary>
    ''' Keyed by DatabaseObj Description, so two connections sharing a description would make Add
    ''' throw during Load.
    ''' </summary>
    Private InitialLibraryConnections As New Generic.Dictionary(Of String, DatabaseObject)

    Public Sub New(ByVal OpenTo As LibrarySection)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OpenToSection = OpenTo

    End Sub

    Private Sub AnalysisSetup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If GeneralPref.EnterToCloseForm Then
            AcceptButton = BTN_Close
        Else
            AcceptButton = Nothing
        End If

        PIC_FormGrip.Image = My.Resources.FormGrip

        LBL_AFTInternalKey.BackColor = Color.LightBlue
        LBL_ReadOnlyKey.BackColor = Color.BlanchedAlmond

        ' Must be set before the first AccordionElementClicked call below and cleared only after
        ' it.
        LoadFlag = True

        For Each Element As DevExpress.XtraBars.Navigation.AccordionControlElement In AccordionControl.Elements
            AddHandler Element.Click, AddressOf AccordionElementClicked
        Next Element

        ACC_AvailableLibraries.Tag = LibrarySection.LibraryBrowser
        ACC_Junctions.Tag = LibrarySection.Junctions
        ACC_Fittings.Tag = LibrarySection.Fittings
        ACC_Fluids.Tag = LibrarySection.Fluids
        ACC_Insulations.Tag = LibrarySection.Insulations
        ACC_PipeMaterials.Tag = LibrarySection.PipeMaterials
        ACC_Solids.Tag = LibrarySection.Solids
        ACC_CostLib.Tag = LibrarySection.Costs

        ' The cost library element is made visible only when costcalcMode is 1 or more.
        If FORMMDI.costcalcMode >= 1 Then ACC_CostLib.Visible = True

        ' Seeds the current selection so AccordionElementClicked can read AccordionControl.Tag.Tag
        ' on its first call.
        AccordionControl.Tag = ACC_AvailableLibraries
        SetAccordionColors(ACC_AvailableLibraries)
        AccordionElementClicked(GetAccordionElementCorrespondingToPane(OpenToSection), New EventArgs)

        ' Starts at index 1, so DatabaseObj(0) is never recorded or compared on close.
        For i As Integer = 1 To DatabaseObj.Length - 1
            InitialLibraryConnections.Add(DatabaseObj(i).Description, DatabaseObj(i))
        Next

        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Shared by accordion clicks and by direct calls from this form, some of which pass Nothing
    ''' for e.
    ''' </summary>
    Private Sub AccordionElementClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim LoadNewSection As Boolean = True

        ' Reads the section of the element selected before this click.
        Dim NewSection As AnalysisSetup.Section = CType(AccordionControl.Tag.Tag, Integer)
        ' Clicking the already selected element does nothing, keeping its editor and unsaved
        ' state, except during Load.
        If (NewSection = sender.Tag) And Not LoadFlag Then Exit Sub

        Dim OldElement As DevExpress.XtraBars.Navigation.AccordionControlElement
        OldElement = CType(AccordionControl.Tag, DevExpress.XtraBars.Navigation.AccordionControlElement)

        If (sender Is ACC_AvailableLibraries Or sender Is ACC_PipeMaterials) Then
            'Show the color Key
            PNL_Key.Visible = True
        Else
            'Hide the color Key
            PNL_Key.Visible = False
        End If

        ' Leaving the pipe materials section writes its edits through UpdatePipeMaterialFile,
        ' relying on Controls(0) being the material editor that LoadSectionUC placed there.
        If AccordionControl.Tag.Tag = LibrarySection.PipeMaterials Then
            Dim PipeMatForm As DBManage_Material_Form = TryCast(PNL_SectionUCSpace.Controls(0), DBManage_Material_Form)
            PipeMatForm.UpdatePipeMaterialFile()
        End If

        ' Selection is recorded before loading, so the nested call made by the Costs case sees
        ' Costs as the previous section.
        AccordionControl.Tag = sender
        SetAccordionColors(sender)

        LoadSectionUC(CType(sender.tag, LibrarySection))
    End Sub

    Private Sub LoadSectionUC(ByVal Section As LibrarySection)
        ' Hidden while the editor is swapped and the form resized, then shown again at the end.
        PNL_SectionUCSpace.Visible = False

        'Clear the UC Space
        For Each ctrl As Control In PNL_SectionUCSpace.Controls
            ctrl.Dispose()
        Next

        Select Case Section
            Case LibrarySection.LibraryBrowser
                Dim LibBrowser As New LibraryBrowser_UC
                PNL_SectionUCSpace.Controls.Add(LibBrowser)
                LibBrowser.Dock = DockStyle.Fill

                ' The first visit only: with output present and the confirm preference on, the
                ' user is warned once that library changes clear output.
                If Not BrowserVisited Then
                    BrowserVisited = True
                    If OutputData.IsThereOutput And GeneralPref.ConfirmClearOutput Then
                        Dim Msg As String = "If you make any changes to Library availability or connectivity, then the Output window results will be cleared."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    End If
                End If
            Case LibrarySection.Junctions
                Dim JunctionMgr As New DBManage_Component_Form
                ShowFormInControl(PNL_SectionUCSpace, JunctionMgr, DockStyle.Fill)
            Case LibrarySection.Fittings
                Dim FittingEditor As New DBEdit_FittingLoss_Form
                ShowFormInControl(PNL_SectionUCSpace, FittingEditor, DockStyle.Fill)
            Case LibrarySection.Fluids
                Dim FluidMgr As New DBManage_Fluid_Form
                ShowFormInControl(PNL_SectionUCSpace, FluidMgr, DockStyle.Fill)
            Case LibrarySection.Insulations
                Dim InsulationMgr As New DBManage_Insulation_Form
                ShowFormInControl(PNL_SectionUCSpace, InsulationMgr, DockStyle.Fill)
            Case LibrarySection.PipeMaterials
                Dim MaterialMgr As New DBManage_Material_Form
                ShowFormInControl(PNL_SectionUCSpace, MaterialMgr, DockStyle.Fill)
            ' Nothing is added for Solids, so the panel stays empty and the sizing block below is
            ' skipped.
            Case LibrarySection.Solids

            ' Runs the cost editor modally, then switches back to the browser through
            ' AccordionElementClicked; Section is reassigned so the title and sizing below match
            ' the browser.
            Case LibrarySection.Costs
                Dim Costs As New DBCreate_Cost_Form
                Costs.ShowDialog()
                Costs.Dispose()
                AccordionElementClicked(ACC_AvailableLibraries, Nothing)
                Section = LibrarySection.LibraryBrowser
        End Select

        ' Form size is derived from the child's MinimumSize, e.g. child 600x400, accordion 200
        ' wide, footer 40, title 50 gives 830x535 (600+200+30, 400+40+50+30+15). The fixed sizes
        ' below then override this for the browser, fluids, insulations and fittings.
        If PNL_SectionUCSpace.Controls.Count > 0 Then
            Dim Size1 As Size = PNL_SectionUCSpace.Controls(0).MinimumSize
            Me.MinimumSize = New Drawing.Size(Size1.Width + (AccordionControl.Width) + 30, Size1.Height + PNL_Footer.Height + PNL_Title.Height + 30 + 15)
            Me.Size = Me.MinimumSize

            If Section = LibrarySection.LibraryBrowser Then
                Me.MinimumSize = New Drawing.Size(860, 768)
                Me.Size = New Drawing.Size(860, 768)
            ElseIf Section = LibrarySection.Fluids Or Section = LibrarySection.Insulations Or Section = LibrarySection.Solids Then
                Me.MinimumSize = New Drawing.Size(1024, 650)
                Me.Size = New Drawing.Size(1024, 650)
            ElseIf Section = LibrarySection.Fittings Then
                Me.MinimumSize = New Drawing.Size(950, 670)
                Me.Size = New Drawing.Size(950, 670)
            End If

        End If

        LBL_Title.Text = GetAnalysisSetupSectionText(Section)
        PNL_SectionUCSpace.Visible = True
    End Sub

    ''' <summary>
    ''' Visible elements are reset to the control color and the selected one is drawn light gray;
    ''' hidden elements keep their color.
    ''' </summary>
    Private Sub SetAccordionColors(ByVal ACC As DevExpress.XtraBars.Navigation.AccordionControlElement)
        For Each Element As DevExpress.XtraBars.Navigation.AccordionControlElement In AccordionControl.Elements
            If Element.Visible = True Then Element.Appearance.Normal.BackColor = SystemColors.Control
        Next
        ACC.Appearance.Normal.BackColor = Color.LightGray
    End Sub

    Private Function GetAnalysisSetupSectionText(ByVal Section As LibrarySection) As String
        Select Case Section
            Case LibrarySection.LibraryBrowser
                Return "Library Browser"
            Case LibrarySection.Junctions
                Return "Edit Junctions"
            Case LibrarySection.Fittings
                ' The doubled ampersand displays as a single ampersand in a label instead of
                ' marking a mnemonic.
                Return "Edit Fittings && Losses"
            Case LibrarySection.Fluids
                Return "Edit Fluids"
            Case LibrarySection.Insulations
                Return "Edit Insulations"
            Case LibrarySection.PipeMaterials
                Return "Edit Pipe Materials"
            Case LibrarySection.Solids
                Return "Edit Solids"
            Case LibrarySection.Costs
                Return "Edit Costs..."
            Case Else
                Return "MISSING_SEC"
        End Select
    End Function

    ''' <summary>
    ''' Returns Nothing for a value outside the enum.
    ''' </summary>
    Private Function GetAccordionElementCorrespondingToPane(ByVal Section As LibrarySection) As DevExpress.XtraBars.Navigation.AccordionControlElement
        Select Case Section
            Case LibrarySection.LibraryBrowser
                Return ACC_AvailableLibraries
            Case LibrarySection.Junctions
                Return ACC_Junctions
            Case LibrarySection.Fittings
                Return ACC_Fittings
            Case LibrarySection.Fluids
                Return ACC_Fluids
            Case LibrarySection.Insulations
                Return ACC_Insulations
            Case LibrarySection.PipeMaterials
                Return ACC_PipeMaterials
            Case LibrarySection.Solids
                Return ACC_Solids
            Case LibrarySection.Costs
                Return ACC_CostLib
        End Select

        Return Nothing
    End Function

    Friend Sub DisplayMessage(ByVal Message As String)
        LBL_Message.Text = Message

        ' The flyout and its nested panels all get the measured text width plus 30 pixels of
        ' padding; FLY_Message_Hidden restores 200.
        Dim Width As Integer = TextRenderer.MeasureText(Message, LBL_Message.Font).Width + 30

        FLY_Message.Width = Width
        FlyoutPanelControl1.Width = Width
        PNL_Message.Width = Width
        PNL_MessageSpace.Width = Width

        FLY_Message.ShowPopup()
        Exit Sub
    End Sub

    ''' <summary>
    ''' If Junctions is already selected the reload is skipped and the existing editor receives the
    ''' request, so unsaved edits there stay in place.
    ''' </summary>
    Friend Sub EditJunction(ByVal LibrarySourceDesc As String, ByVal JunctionName As String)
        AccordionElementClicked(ACC_Junctions, New EventArgs) 'Load the Junctions Section
        Dim JunctionMgr As DBManage_Component_Form = CType(PNL_SectionUCSpace.Controls(0), DBManage_Component_Form)
        JunctionMgr.EditJunction(LibrarySourceDesc, JunctionName)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same pattern as EditJunction: select the Fittings section, then forward to the editor found
    ''' in Controls(0).
    ''' </summary>
    Friend Sub EditFitting(ByVal Category As String, ByVal Type As String, ByVal SubType As String, ByVal Geometry As String)
        AccordionElementClicked(ACC_Fittings, New EventArgs) 'Load the Fitting & Loss Section
        Dim FittingEdit As DBEdit_FittingLoss_Form = CType(PNL_SectionUCSpace.Controls(0), DBEdit_FittingLoss_Form)
        FittingEdit.EditFitting(Category, Type, SubType, Geometry)
    End Sub

    ''' <summary>
    ''' Opens the cost editor modally with FileName preset, independently of the accordion
    ''' selection.
    ''' </summary>
    Friend Sub EditCostLibrary(ByVal FileName As String)
        Dim CostLibForm As New DBCreate_Cost_Form
        CostLibForm.LoadCostLib = FileName
        CostLibForm.ShowDialog()
    End Sub

    ''' <summary> Close button clicked </summary>
    ''' <remarks></remarks>
    Private Sub BTN_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_Close.Click
        Try
            ' The active section gets its closing step first: the browser runs BrowserClosing,
            ' pipe materials saves its file.
            If AccordionControl.Tag.Tag = LibrarySection.LibraryBrowser Then
                Dim LibBrowser As LibraryBrowser_UC = TryCast(PNL_SectionUCSpace.Controls(0), LibraryBrowser_UC)
                LibBrowser.BrowserClosing()
            ElseIf AccordionControl.Tag.tag = LibrarySection.PipeMaterials Then
                Dim PipeMatForm As DBManage_Material_Form = TryCast(PNL_SectionUCSpace.Controls(0), DBManage_Material_Form)
                PipeMatForm.UpdatePipeMaterialFile()
            End If

            Dim LibraryWasAltered As Boolean = False

            ' A library counts as altered when a current description is absent from the snapshot
            ' or its BuildDBString differs; only descriptions present now are checked.
            For i As Integer = 1 To DatabaseObj.Length - 1
                If InitialLibraryConnections.ContainsKey(DatabaseObj(i).Description) Then
                    If Not InitialLibraryConnections(DatabaseObj(i).Description).BuildDBString = DatabaseObj(i).BuildDBString Then
                        LibraryWasAltered = True
                        Exit For
                    End If
                Else
                    LibraryWasAltered = True
                    Exit For
                End If
            Next

            If LibraryWasAltered Then
                ' Output windows are cleared only when the connection comparison above found a
                ' change.
                ClearOutputWindows(False, True, False, False, True)
            End If

            If FluidInUseWasAltered Then
                Dim Msg As String = "One or more custom fluids that are used in the model have been altered. To recalculate fluid properties, the Fluid panel must be visited in Analysis Setup."
                ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            ' When ANSEnabled, the sizing panel is reloaded for cost database changes if a
            ' floating document holds a control named SizingConfigPanelForm three levels down, or
            ' if the active child is Sizing showing its cost DB panel.
            If ANSEnabled Then
                Dim SizingDocuVis As Boolean = False
                With FORMMDI.DockLayer.TabbedView1
                    For Each Child As Document In .FloatPanels
                        If Child.Control.Controls(0).Controls(0).Controls(0).Name = "SizingConfigPanelForm" Then SizingDocuVis = True
                    Next
                End With

                If SizingDocuVis Then
                    FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceCostDBsChanged)
                ElseIf (FORMMDI.DockLayer.ActiveMDIChild.Text = "Sizing") AndAlso (FORMSizingPanel.GetCurrentSizingPanel = SizingConfigPanel_Form.sizingpanelButtonsEnum.sizingpanelCostDB) Then
                    FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceCostDBsChanged)

                End If
            End If

        Catch ex As Exception
            ShowMessage(ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
        End Try

        ' Runs even if any step above throws, because the exception is caught and reported.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the 200 pixel default width that DisplayMessage widened for its last message.
    ''' </summary>
    Private Sub FLY_Message_Hidden(ByVal sender As System.Object, ByVal e As DevExpress.Utils.FlyoutPanelEventArgs) Handles FLY_Message.Hidden
        FLY_Message.Width = 200
        FlyoutPanelControl1.Width = 200
        PNL_Message.Width = 200
        PNL_MessageSpace.Width = 200
    End Sub

    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click
        ' Opens the help topic for the active section; Costs has no case, so no help opens there.
        Select Case AccordionControl.Tag.Tag
            Case LibrarySection.LibraryBrowser
                HelpLinks(HelpEnum.Database_Manager).OpenHelpFile()
            Case LibrarySection.Junctions
                HelpLinks(HelpEnum.Editing_the_Component_Database).OpenHelpFile()
            Case LibrarySection.Fittings
                HelpLinks(HelpEnum.Customizing_Additional_Pipe_Losses).OpenHelpFile()
            Case LibrarySection.Fluids
                HelpLinks(HelpEnum.Adding_Custom_Fluid_Properties_to_the_Fluid_Database).OpenHelpFile()
            Case LibrarySection.Insulations
                HelpLinks(HelpEnum.Adding_Custom_Pipe_Insulations_to_the_Insulation_Database).OpenHelpFile()
            Case LibrarySection.PipeMaterials
                HelpLinks(HelpEnum.Adding_Custom_Pipe_Materials_to_the_Material_Database).OpenHelpFile()
            Case LibrarySection.Solids
                HelpLinks(HelpEnum.Solids_Databases).OpenHelpFile()

        End Select

    End Sub

    Private Sub LibraryMgr_Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown on every opening; when the form opens on the browser with output present, the
        ' first-visit warning in LoadSectionUC can appear as well.
        If OutputData.IsThereOutput And GeneralPref.ConfirmClearOutput Then
            Dim Msg As String = "If you make any changes to the Libraries, then the Output window results will be cleared."
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
        End If

    End Sub

End Class
