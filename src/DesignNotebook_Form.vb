' Hosts a notebook window where an accordion on the left picks a section and a central panel holds
' that section's user control. The constructor records which section to open. Load wires every
' accordion element's click to one handler and then replays a click on that section. The handler
' swaps in the section control, recolors the accordion and resizes the form to fit. The
' accordion's Tag holds the selected element, and each element's Tag holds its section value, so
' both must be set before any click is handled.
Imports System
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraTab

Public Class DesignNotebook_Form

#Region "Dimensions"

    Public Enum NotebookSection
        Libraries
    End Enum

    ''' <summary>
    ''' True only while Load runs, so the replayed click loads its section even though it matches
    ''' the element already selected.
    ''' </summary>
    Dim LoadFlag As Boolean
    Dim OpenToSection As NotebookSection = NotebookSection.Libraries

#End Region
#Region "Form Load"

    Public Sub New(ByVal OpenTo As NotebookSection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OpenToSection = OpenTo

    End Sub

    Private Sub DN_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' With the preference on, pressing Enter anywhere on the form triggers the Close button.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If

        PIC_FormGrip.Image = My.Resources.FormGrip

        LoadFlag = True

        For Each ac In AccordionControl.Elements
            AddHandler ac.Click, AddressOf AccordionElementClicked
        Next

        ' Each element's Tag must carry its section, because the click handler compares by it and
        ' loads by it.
        ACC_Libraries.Tag = NotebookSection.Libraries

        ' Seeds the selection so the click handler has a current element to read before any real
        ' click.
        AccordionControl.Tag = ACC_Libraries
        SetAccordionColors(ACC_Libraries)

        'Messyness could be avoided if a collection were used that groups and items and displayed all items and their corresponding groups.

        AccordionElementClicked(GetAccordionElementCorrespondingToPane(OpenToSection), New System.EventArgs)

        LoadFlag = False

    End Sub


#End Region

#Region "AccordionClick"

    Private Sub AccordionElementClicked(sender As Object, e As EventArgs)

        Dim allow As Boolean = True

        Dim Section As AnalysisSetup.Section = CType(AccordionControl.Tag.Tag, AnalysisSetup.Section)


        ' Clicking the section already selected does nothing, except during Load, when LoadFlag
        ' forces the first load.
        If Section = sender.Tag And Not LoadFlag Then
            Exit Sub
        End If


        'AccordionControl.Tag is always updated, even if allow is false
        Dim ACC As DevExpress.XtraBars.Navigation.AccordionControlElement = CType(AccordionControl.Tag, DevExpress.XtraBars.Navigation.AccordionControlElement)
        AccordionControl.Tag = sender
        SetAccordionColors(sender)

        LoadSectionUC(sender.tag)


    End Sub

#End Region

#Region "Load SectionUC"

    Private Sub LoadSectionUC(Section As NotebookSection)

        PNL_SectionUCSpace.Visible = False

        ' Earlier section controls are disposed before the new one is added, so the panel holds
        ' one section control and Controls(0) below refers to it.
        For Each ctl As Control In PNL_SectionUCSpace.Controls
            ctl.Dispose()
        Next

        Select Case Section

            Case NotebookSection.Libraries


                Dim SectUC As New DesignNotebook_Libraries_UC()
                PNL_SectionUCSpace.Controls.Add(SectUC)
                SectUC.Dock = DockStyle.Fill

        End Select

        If PNL_SectionUCSpace.Controls.Count > 0 Then
            ' The form's minimum is the section control's minimum plus the accordion width and 30
            ' across, and plus footer, title and 45 down. For example, a 600x400 control with a
            ' 200 wide accordion, a 40 footer and a 30 title gives 830x515, and the form is set to
            ' exactly that size.
            Dim SectMin As Drawing.Size = PNL_SectionUCSpace.Controls(0).MinimumSize
            'Add for footer and top.
            MinimumSize = New Drawing.Size(SectMin.Width + AccordionControl.Width + 30, SectMin.Height + PNL_Footer.Height + PNL_Title.Height + 30 + 15)
            Size = MinimumSize
        End If

        LBL_Title.Text = GetAnalysisSetupSectionText(Section)

        PNL_SectionUCSpace.Visible = True

    End Sub

#End Region

    Private Sub SetAccordionColors(ACC As DevExpress.XtraBars.Navigation.AccordionControlElement)
        'Sets all AC colors to standard/gray then sets correct color for current version.

        For Each accElement In AccordionControl.Elements
            If accElement.Visible Then
                accElement.Appearance.Normal.BackColor = SystemColors.Control
            End If
        Next
        ' Visible elements are first reset to the standard color, so only the selected one ends up
        ' light gray.
        ACC.Appearance.Normal.BackColor = Color.LightGray

    End Sub

    Private Function GetAnalysisSetupSectionText(ByVal Section As NotebookSection) As String

        Select Case Section
            Case NotebookSection.Libraries
                Return "Libraries"

        End Select

        ' Fallback title for any section with no case above.
        Return "MISSING_SEC"

    End Function
    ''' <summary>
    ''' Sections without a case return Nothing.
    ''' </summary>
    Private Function GetAccordionElementCorrespondingToPane(ByVal Section As NotebookSection) As DevExpress.XtraBars.Navigation.AccordionControlElement

        Select Case Section
            Case NotebookSection.Libraries
                Return ACC_Libraries
        End Select

    End Function

#Region "Message"

    Friend Sub DisplayMessage(ByVal Message As String)

        LBL_Message.Text = Message

        ' The flyout and its inner panels are widened to the text width plus 30 pixels of margin.
        ' Text measuring 170 pixels gives 200, the same width the Hidden handler restores.
        Dim newWidth As Integer = TextRenderer.MeasureText(Message, LBL_Message.Font).Width + 30

        FLY_Message.Width = newWidth
        FlyoutPanelControl1.Width = newWidth
        PNL_Message.Width = newWidth

        PNL_MessageSpace.Width = newWidth

        FLY_Message.ShowPopup()

    End Sub

    Private Sub FLY_Message_Hidden(sender As Object, e As FlyoutPanelEventArgs) Handles FLY_Message.Hidden

        ' Returns every part to the default width of 200 after DisplayMessage has widened them to
        ' fit its text.
        FLY_Message.Width = 200
        FlyoutPanelControl1.Width = 200
        PNL_Message.Width = 200
        PNL_MessageSpace.Width = 200

    End Sub

#End Region

#Region "Help"

    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click

        Select Case AccordionControl.Tag.Tag
            Case NotebookSection.Libraries

        End Select

    End Sub

#End Region

    Private Sub LibraryMgr_Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub BTN_Close_Click(sender As Object, e As EventArgs) Handles BTN_Close.Click


        Me.Close()

    End Sub
End Class
