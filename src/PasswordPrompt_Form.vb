''' <summary>
''' Dialog that takes a password and an access choice (password or read-only), returned as OptChosen
''' 1 or 2 with DialogResult OK; Cancel closes with DialogResult.Cancel and leaves OptChosen
''' unchanged. The password box is masked with "*" unless the visibility checkbox is ticked.
''' </summary>
Friend Class PasswordPrompt_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts at 1, so if OK is clicked with neither option button checked, the value stays as it
    ''' was.
    ''' </summary>
    Friend OptChosen As Integer = 1
    Friend RememberChecked As Boolean = False
    Private Const MaxOptions As Integer = 5
    Private mvarShowExplanationLabel As Boolean = True

    Friend HelpContextID As Integer = -1

#Region "Windows Forms Designer Code"
    Friend Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region "Windows Form Events"

    Private Sub GeneralOptionsForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags down to small values, e.g. Shift+A
        ' gives KeyData &H10041, and &H10041 \ &H10000 = 1.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
    End Sub

    Friend WriteOnly Property HelpID() As Integer
        Set(ByVal Value As Integer)
            Me.HelpContextID = Value
        End Set
    End Property

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If Me.OPT_Password.Checked = True Then
            Me.OptChosen = 1
        ElseIf Me.OPT_ReadOnly.Checked = True Then
            Me.OptChosen = 2
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub GeneralOptionsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetFonts(Me)
        ' Shows the form during Load, before the password box is selected.
        Me.Show()

        Me.TXT_Password.Select()
    End Sub

    Public Sub SelectPasswordText()
        ' Focuses the options panel, then the password box, so focus ends on the password box.
        Me.PNL_Options.Focus()
        Me.TXT_Password.Focus()
    End Sub

    Private Sub CHK_PasswordVisible_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_PasswordVisible.CheckedChanged
        If Me.CHK_PasswordVisible.Checked = True Then
            'remove password style
            Me.TXT_Password.PasswordChar = Char.MinValue
        Else
            'reapply password style
            Me.TXT_Password.PasswordChar = "*"c
        End If
    End Sub
#End Region

End Class
