' Shows a small status or message window in several modes: modal Kbase build, read and validate,
' modeless startup license messages, generic messages and file-conversion notices. Each Show
' method sets the label text and the usage mode, then sizes the form to the label or to the cancel
' button below it. The Activated handler reads the mode once per load to position the startup
' message on screen. The class also offers a helper that asks, through a separate radio-button
' dialog, whether an existing Kbase component should be replaced.
Option Strict Off
Option Explicit On

Imports System.Xml.XPath
Imports System.IO.Path
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Windows.Forms.DialogResult
Imports VB = Microsoft.VisualBasic


Friend Class Cancel_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only formusageStartupMessage changes behaviour in this form, through the Activated handler;
    ''' the other values are stored but not read here.
    ''' </summary>
    Private Enum formusageEnum
        formusageStandardModeless = 0
        formusageKbaseBuild = 1
        formusageKbaseRead = 2
        formusageKbaseValidate = 3
        formusageStartupMessage = 4
        formusageGeneralMessage = 5
    End Enum
    Private FormUsage As formusageEnum = formusageEnum.formusageStandardModeless
    Friend HelpTopic As Integer
    ''' <summary>
    ''' Counts activations since Load, so the window is positioned only on its first activation and
    ''' is not moved again when it regains focus later.
    ''' </summary>
    Private NumFormLoad As Integer
    ''' <summary>
    ''' Tells ArangeForm whether to size the form down to the cancel button or only to the label.
    ''' </summary>
    Private CancelButtonShown As Boolean

    ''' <summary>
    ''' CurrentOption is both input and output: 0 to 3 preselect Always, Yes, No or Never. Any other
    ''' value leaves no option checked. After the dialog closes, the chosen option is written back
    ''' through the same parameter.
    ''' </summary>
    Friend Sub GetUserPreferenceForExistingAreas(ByRef ComponentName As String, ByRef CurrentOption As Integer)

        Dim G As New General_RadioButtons_Form

        With G
            .Text = "Kbase Component Already Exists"
            .ShowCancel = False
            .LBL_GeneralOptions.Text = "The component " & ComponentName & " already exists in Kbase. Should a new component be created (this will delete the existing one)?"
            .NumOptions = 4
            .OPT_GeneralOptions_Option1.Text = "Always"
            .OPT_GeneralOptions_Option2.Text = "Yes"
            .OPT_GeneralOptions_Option3.Text = "No"
            .OPT_GeneralOptions_Option4.Text = "Never"
            Select Case CurrentOption
                Case 0
                    .OPT_GeneralOptions_Option1.Checked = True
                Case 1
                    .OPT_GeneralOptions_Option2.Checked = True
                Case 2
                    .OPT_GeneralOptions_Option3.Checked = True
                Case 3
                    .OPT_GeneralOptions_Option4.Checked = True
            End Select
            .ArrangeForm(False)
            ' ShowDialog blocks until the user closes the dialog, so OptChosen is read only after
            ' a choice has been made, and the form is disposed after that.
            .ShowDialog()
            CurrentOption = .OptChosen
        End With
        G.Dispose()
    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' DialogResult is set before Close so that a caller waiting in ShowDialog receives Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub CancelForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        If NumFormLoad > 0 Then Exit Sub
        NumFormLoad = NumFormLoad + 1
        Select Case FormUsage
            Case formusageEnum.formusageStartupMessage
                ' Centres the form horizontally and places it a third of the way down the screen.
                ' For example, a 1920x1080 screen and a 400x150 form give X=(1920-400)/2=760 and
                ' Y=(1080-150)/3=310. The zero width and height are ignored because only X and Y
                ' are specified.
                SetBounds(CInt((Screen.PrimaryScreen.Bounds.Width - Width) / 2), _
                     CInt((Screen.PrimaryScreen.Bounds.Height - Height) / 3), 0, 0, _
                     BoundsSpecified.X Or BoundsSpecified.Y)
        End Select
    End Sub

    Friend Sub SetLabel(ByRef NewLabel As String)
        LBL_Info.Text = NewLabel
    End Sub

    ''' <summary>
    ''' FormUsage must be set before ShowDialog, because the Activated handler runs inside
    ''' ShowDialog and reads it.
    ''' </summary>
    Friend Sub ShowInitiateReadKbase()
        FormUsage = formusageEnum.formusageKbaseRead
        ShowDialog()
    End Sub

    Friend Sub ShowKbaseValidate()
        FormUsage = formusageEnum.formusageKbaseValidate
        ShowDialog()
    End Sub

    Friend Sub ShowInitiateBuildKbase()
        FormUsage = formusageEnum.formusageKbaseBuild
        ShowDialog()
    End Sub

    Friend Sub ShowGenericMessage(ByVal FormTitle As String, ByVal LocalMsg As String, ByVal ShowCancelButton As Boolean)
        FormUsage = formusageEnum.formusageGeneralMessage
        Me.Text = FormTitle
        LBL_Info.Text = LocalMsg
        ' AutoSize followed by Refresh updates LBL_Info.Height before ArangeForm uses it for
        ' layout.
        LBL_Info.AutoSize = True
        LBL_Info.Refresh()
        If ShowCancelButton = True Then
            BTN_Cancel.Visible = True
            CancelButtonShown = True
        Else
            BTN_Cancel.Visible = False
            CancelButtonShown = False
        End If
        ArangeForm()
        BringToFront()
        ' DoEvents lets the message paint before control returns to the caller, but it is skipped
        ' while AnyGraphAnnotationsGenerating reports True.
        If AnyGraphAnnotationsGenerating() = False Then Application.DoEvents()
    End Sub

    Friend Sub ShowFileConversion(ByRef LocalFileName As String)
        Me.Text = "File Conversion"
        LBL_Info.Text = "Converting '" & LocalFileName & "' to " & AFTAppNameVer & " format. Please wait."
        CancelButtonShown = True
        ArangeForm()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Places the button 5 pixels below the label. For example, a label with Top 20 and Height 40
    ''' puts the button's Top at 65.
    ''' </summary>
    Private Sub ArangeForm()
        If CancelButtonShown Then
            'display the cancel button
            BTN_Cancel.Top = LBL_Info.Top + LBL_Info.Height + 5

            Call SetFormHeight(Me, BTN_Cancel, 10)

        Else
            Call SetFormHeight(Me, LBL_Info, 10)

        End If
    End Sub


    Friend Sub ShowStartupMessage(ByRef LocalModule As ModuleEnum, ByRef AtStartup As Boolean)
        FormUsage = formusageEnum.formusageStartupMessage
        Select Case LocalModule
            Case ModuleEnum.ModuleGSC
                LBL_Info.Text = "Looking for GSC module license. This may take a minute or two. Please wait."
            Case ModuleEnum.ModuleSSL
                LBL_Info.Text = "Looking for SSL module license. This may take a minute or two. Please wait."
            Case ModuleEnum.ModulePFA
                LBL_Info.Text = "Looking for PFA module license. This may take a minute or two. Please wait."
            Case ModuleEnum.ModuleXTS
                LBL_Info.Text = "Looking for XTS module license. This may take a minute or two. Please wait."
            Case Else
                LBL_Info.Text = "Looking for application and module licenses. This may take a minute or two. Please wait."
        End Select
        If AtStartup Then
            Text = AFTAppNameVer & " Startup"
        Else
            Text = AFTAppNameVer & " Protection Check"
        End If
        BTN_Cancel.Visible = False
        ' Sizes the form to the label directly instead of calling ArangeForm, so CancelButtonShown
        ' is left unchanged here.
        Call SetFormHeight(Me, LBL_Info, 10)
        ' Show is modeless; the following DoEvents paints the message before the caller continues.
        Show()
        Application.DoEvents()
    End Sub

    Private Sub CancelForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        ' Resetting the counter on Load lets the first Activated event after each load apply the
        ' startup positioning.
        NumFormLoad = 0
    End Sub
End Class
