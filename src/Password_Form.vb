''' <summary>
''' A password dialog whose layout and checking rules depend on which Format_ method is called on
''' it. Each Format_ method hides the controls it doesn't need, shrinks the form by their heights
''' and sets the form title. The two TextChanged handlers then read that title to choose a rule:
''' "READ-ONLY Settings" in the password handler, "Remove Password" and "Enter Password" need only a
''' non-empty password, and any other title requires both boxes to match. The title strings are
''' shared state between the Format_ methods and the handlers, so renaming a title in one place
''' means changing it in the other.
''' </summary>
Public Class Password_Form

    Private Sub TXT_PasswordConfirm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_ConfirmPassword.TextChanged
        ' IF NOT TRYING TO REMOVE THE PASSWORD
        If Text <> "Remove Password" AndAlso Text <> "Enter Password" Then
            ' NO CHARACTERS ENTERED
            If TXT_Password.Text.Length = 0 AndAlso TXT_ConfirmPassword.Text.Length = 0 Then
                ' With both boxes empty only the warning is cleared, and the OK button keeps
                ' whatever state it already had.
                LBL_PasswordsDoNotMatch.Text = ""
                ' 1 OR MORE CHARACTERS ENTERED AND THE VALUES MATCH
            ElseIf TXT_Password.Text.Length > 0 AndAlso TXT_Password.Text = TXT_ConfirmPassword.Text Then
                ' The same check runs in both handlers, so the result is the same whichever box
                ' was edited last: password "abc" with confirmation "ab" disables OK, and typing
                ' "c" into the confirmation enables it.
                BTN_OK.Enabled = True
                LBL_PasswordsDoNotMatch.Text = ""
            Else
                BTN_OK.Enabled = False
                LBL_PasswordsDoNotMatch.Text = "Passwords Do Not Match"
            End If
            ' TRYING TO REMOVE THE PASSWORD
        Else
            If TXT_Password.Text.Length = 0 Then
                BTN_OK.Enabled = False
            Else
                BTN_OK.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the confirmation handler, this one gives the READ-ONLY Settings title its own rule,
    ''' where any non-empty password enables OK.
    ''' </summary>
    Private Sub TXT_Password_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_Password.TextChanged
        ' IF TRYING TO SAVE PASSWORD READ-ONLY SETTINGS
        If Text = "READ-ONLY Settings" Then
            If TXT_Password.Text.Length > 0 Then
                BTN_OK.Enabled = True
            Else
                BTN_OK.Enabled = False
            End If
            ' IF NOT TRYING TO REMOVE THE PASSWORD
        ElseIf Text <> "Remove Password" AndAlso Text <> "Enter Password" Then
            ' NO CHARACTERS ENTERED
            If TXT_Password.Text.Length = 0 AndAlso TXT_ConfirmPassword.Text.Length = 0 Then
                LBL_PasswordsDoNotMatch.Text = ""
                ' 1 OR MORE CHARACTERS ENTERED AND THE VALUES MATCH
            ElseIf TXT_Password.Text.Length > 0 AndAlso TXT_Password.Text = TXT_ConfirmPassword.Text Then
                BTN_OK.Enabled = True
                LBL_PasswordsDoNotMatch.Text = ""
            Else
                BTN_OK.Enabled = False
                LBL_PasswordsDoNotMatch.Text = "Passwords Do Not Match"
            End If
            ' IF TRYING TO REMOVE THE PASSWORD
        Else
            ' ENTER VALUE TO ENABLE THE OK BUTTON
            If TXT_Password.Text.Length = 0 Then
                BTN_OK.Enabled = False
            Else
                BTN_OK.Enabled = True
            End If
        End If
    End Sub

    Private Sub CHK_PasswordVisible_CheckedChanged(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) Handles CHK_PasswordVisible.CheckedChanged
        ' The same mask setting is applied to all three boxes at once, including the
        ' existing-password box when it is hidden.
        If CHK_PasswordVisible.Checked = True Then
            TXT_Password.PasswordChar = ""
            TXT_ConfirmPassword.PasswordChar = ""
            TXT_ExistingPassword.PasswordChar = ""
        Else
            TXT_Password.PasswordChar = "*"
            TXT_ConfirmPassword.PasswordChar = "*"
            TXT_ExistingPassword.PasswordChar = "*"
        End If
    End Sub

    Private Sub Password_Form_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load

        SetFonts(Me)

    End Sub

    Sub Format_AddPassword()
        LBL_ExistingPassword.Visible = False
        TXT_ExistingPassword.Visible = False
        TXT_Password.Focus()
        LBL_Password.Text = "Enter Password"
        LBL_ConfirmPassword.Text = "Confirm Password"

        ' The form shrinks by the hidden controls' heights minus 28, so 28 pixels of that space
        ' are kept; with a 13-pixel label and a 20-pixel box it shrinks by only 5.
        Height = Height - (LBL_ExistingPassword.Height + TXT_ExistingPassword.Height - 28)

        Text = "Add Password"

    End Sub

    Sub Format_ChangePassword()
        CHK_AllowREADONLY.Visible = False
        ' Because 28 is taken from the checkbox height before subtracting, a 17-pixel checkbox
        ' makes the form 11 pixels taller.
        Height = Height - (CHK_AllowREADONLY.Height - 28)
    End Sub

    Sub Format_ChangePasswordSettings()
        LBL_ConfirmPassword.Visible = False
        TXT_ConfirmPassword.Visible = False
        LBL_ExistingPassword.Visible = False
        TXT_ExistingPassword.Visible = False
        LBL_PasswordsDoNotMatch.Visible = False
        TXT_Password.Focus()
        ' The form shrinks by the four hidden controls' heights less 10, so 10 pixels of that
        ' space are kept.
        Me.Height = Me.Height - (LBL_ExistingPassword.Height + TXT_ExistingPassword.Height _
                    + LBL_ConfirmPassword.Height + TXT_ConfirmPassword.Height - 10)
        LBL_Password.Text = "Enter Password"
        Me.Text = "READ-ONLY Settings"
    End Sub

    Sub Format_RemovePassword()
        LBL_ConfirmPassword.Visible = False
        TXT_ConfirmPassword.Visible = False
        LBL_ExistingPassword.Visible = False
        TXT_ExistingPassword.Visible = False
        LBL_PasswordsDoNotMatch.Visible = False
        TXT_Password.Focus()
        LBL_Password.Text = "Enter Password"
        CHK_AllowREADONLY.Visible = False
        ' This subtraction also includes the password-visible checkbox height, which the other
        ' layouts leave out.
        Me.Height = Me.Height - (LBL_ExistingPassword.Height + TXT_ExistingPassword.Height _
                    + LBL_ConfirmPassword.Height + TXT_ConfirmPassword.Height + CHK_PasswordVisible.Height - 10)
        Me.Text = "Remove Password"
    End Sub

    Sub Format_EnterPassword()
        LBL_ConfirmPassword.Visible = False
        TXT_ConfirmPassword.Visible = False
        LBL_ExistingPassword.Visible = False
        TXT_Password.Focus()
        TXT_ExistingPassword.Visible = False
        LBL_PasswordsDoNotMatch.Visible = False
        ' No margin is kept here, so the form shrinks by the full height of all four hidden
        ' controls.
        Me.Height = Me.Height - (LBL_ExistingPassword.Height + TXT_ExistingPassword.Height _
                              + LBL_ConfirmPassword.Height + TXT_ConfirmPassword.Height)
        Me.Text = "Enter Password"

    End Sub

End Class
