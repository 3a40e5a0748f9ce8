' Handles the license buttons on the eLManager form: online activation, returning a license,
' creating and importing remote activation certificates, deactivation, closing and viewing the
' log. Most handlers wrap their work in ActionStart and ActionEnd and report results through
' ShowMessage and ShowStatus. Online activation and certificate generation both overwrite the
' registration file elGlobalRegFile with the typed license code and then call
' elLoadRegistrationInfo, so that file is state shared with the rest of the class. The oShafer
' calls return integer codes where zero means success, and Shafer.GetErrorMessage turns nonzero
' codes into text. After a license change, handlers call RefreshLicenseInfo and then read
' elLicenseActivated to decide the outcome.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Shafer
Imports System.Security
Imports System.Diagnostics

Partial Friend Class eLManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activates online in this order: check the typed code with IsKey, check in features, rebuild
    ''' the registration file while keeping its proxy settings, load the registration info, request
    ''' the license from the server, then refresh. Success is set only by the IsKey check, so the
    ''' block after the Try relies on elLicenseActivated to learn whether activation actually
    ''' worked.
    ''' </summary>
    Private Sub cmdActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        ' Logstring is reset here and later split into lines for the failure dialog, so entries
        ' from earlier attempts are not shown.
        Logstring = ""
        Dim Success As Boolean = True
        Try
            Dim nRetVal As Integer = 0
            Success = Success And IsKey(txtLicenseCode.Text)
            If Success Then
                ActionStart()

                checkinFeatures()

                Dim sb As New System.Text.StringBuilder
                Dim pIP As String = ""
                Dim pPort As String = ""
                Dim pUserName As String = ""
                Dim pPassword As String = ""

                ' Creates the per-user ApplicationData folder named after the upper-cased company
                ' name, plus its Licensing subfolder, when it is missing.
                If Not Directory.Exists((Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + ToUpperEL(My.Application.Info.CompanyName) + "\Licensing")) Then
                    Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\" + ToUpperEL(My.Application.Info.CompanyName) + "\Licensing")
                End If

                GetPrivateProfileString("Proxy Server", "IP", "", sb, sb.Capacity, elGlobalRegFile)
                pIP = sb.ToString.Trim()
                GetPrivateProfileString("Proxy Server", "Password", "", sb, sb.Capacity, elGlobalRegFile)
                pPassword = sb.ToString.Trim()
                GetPrivateProfileString("Proxy Server", "UserName", "", sb, sb.Capacity, elGlobalRegFile)
                pUserName = sb.ToString.Trim()
                GetPrivateProfileString("Proxy Server", "Port", "", sb, sb.Capacity, elGlobalRegFile)
                pPort = sb.ToString.Trim()

                ' Replaces the file's contents with only the license code, written as UTF-16. The
                ' proxy values read above and KeepCheckedOut are then written back as INI entries.
                My.Computer.FileSystem.WriteAllText(elGlobalRegFile, txtLicenseCode.Text, False, System.Text.Encoding.Unicode)

                WritePrivateProfileString("Proxy Server", "IP", pIP, elGlobalRegFile)
                WritePrivateProfileString("Proxy Server", "Port", pPort, elGlobalRegFile)
                WritePrivateProfileString("Proxy Server", "UserName", pUserName, elGlobalRegFile)
                WritePrivateProfileString("Proxy Server", "Password", pPassword, elGlobalRegFile)
                ' KeepCheckedOut is set to False on every activation, whatever it was before.
                WritePrivateProfileString("Network", "KeepCheckedOut", "False", elGlobalRegFile)
                Dim regmsg As String = ""

                ' If loading fails, regmsg holds the reason, which is shown as the status. The
                ' same variable is then passed on to the server request.
                If elLoadRegistrationInfo(regmsg) Then
                    ShowStatus("Loading Registration Info...OK")
                Else
                    ShowStatus(regmsg)
                End If

                ' The server request gives no return value that is checked here. Whatever text
                ' regmsg holds afterwards becomes the status, and an empty string is shown as
                ' Successful.
                elGetLicenseFromServer(regmsg)

                RefreshLicenseInfo()

                Dim strStatus As String = regmsg

                If strStatus = "" Then strStatus = "Successful"
                ShowStatus(strStatus)
            Else
                ShowMessage("A valid License Code is required.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ShowStatus("Invalid License Code")
            End If

        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try
        ' Runs after ActionEnd, and only when the code passed IsKey and the form was opened for
        ' activation. An activated license closes the form with OK. Otherwise the registration
        ' file is deleted and the log is offered with a Retry choice.
        If Success And (FormUsage = FormUsageEnum.Activate Or FormUsage = FormUsageEnum.ActivateFresh) Then
            If elLicenseActivated Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                ShowMessage("Your License Has been Activated.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                Dim strLicFile = elGlobalRegFile
                Try
                    ' Errors while deleting are ignored so that the failure dialog still appears.
                    File.Delete(strLicFile)
                Catch exd As Exception

                End Try

                Try
                    Dim frmInfo As New General_Info_Form

                    ' Each logged line becomes one item in the dialog, and sItems.Length - 1 is
                    ' passed as the last index.
                    Dim sItems() As String = Logstring.Split(vbCrLf)
                    frmInfo.BTN_OK.Text = "Retry"
                    frmInfo.BTN_Cancel.Text = "Close"
                    frmInfo.LBL_Question.Text = txtStatus.Text & vbCrLf & "Your Activation attempt was unsuccessful. " & vbCrLf & "Select 'Retry' to try again. Select 'Close' to exit."
                    frmInfo.ShowOKCancelWithArray(sItems, sItems.Length - 1, True, False)
                    frmInfo.BTN_File.Visible = False
                    frmInfo.BTN_Copy.AutoSize = True
                    frmInfo.BTN_Copy.Text = "Copy to Clipboard"
                    With frmInfo.BTN_Copy
                        .Width = .Width + 50
                    End With
                    ' Centres the widened Copy button in the dialog's client area. For example, a
                    ' client width of 400 and a button width of 150 give Left = 200 - 75 = 125.
                    frmInfo.BTN_Copy.Left = CInt((frmInfo.ClientRectangle.Width / 2) - (frmInfo.BTN_Copy.Width / 2))
                    frmInfo.Text = "eLicense Activation Failure"
                    frmInfo.LBL_Header.Text = "Log Information:"
                    ' OK (Retry) and No leave this form open so the user can try again. Only
                    ' Cancel (Close) closes the form, with DialogResult Cancel.
                    Select Case (frmInfo.ShowDialog())
                        Case Windows.Forms.DialogResult.OK

                        Case Windows.Forms.DialogResult.No

                        Case Windows.Forms.DialogResult.Cancel
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Me.Close()
                    End Select
                Catch ex As Exception
                    ShowMessage(ex, sender)
                    Me.Close()
                End Try
            End If
        End If
    End Sub

    Sub LinkClicked_dead()
        Diagnostics.Process.Start("https://www.vendor.example/documents/Students/FathomSVInstallationInstructions.pdf")
    End Sub
    ''' <summary>
    ''' Returns True as soon as an open form's caption exactly equals name. With no open forms, or
    ''' no match, it returns False.
    ''' </summary>
    Private Function CheckOpened(ByVal name As String) As Boolean

        Dim fc As FormCollection = Application.OpenForms()

        For Each frm As Form In fc
            If frm.Text = name Then Return True
        Next

        Return False

    End Function
    ''' <summary>
    ''' Requires a loaded license code and a passing internet test before it asks oShafer to return
    ''' the license.
    ''' </summary>
    Private Sub cmdReturnLicense_Click(sender As Object, e As EventArgs) Handles btnReturnLicense.Click
        Try
            ActionStart()
            Dim strMessage As String = ""
            If elLicenseCode = "" Then
                strMessage = "LicenseCode is required to return the license"
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                ShaferError = oShafer.NSLTestInternetConnection()
                If ShaferError <> 0 Then
                    'Client don't have internet connection.
                    strMessage = "No internet connection available"
                    ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ShaferError = oShafer.ReturnLicense(elLicenseCode)
                    ' Both zero and -1079 are treated as no error. Any other code shows its
                    ' message, but the refresh and the License Deactivated message still follow in
                    ' every case.
                    If ShaferError <> 0 AndAlso ShaferError <> -1079 Then
                        'Error in returning License
                        Shafer.GetErrorMessage(ShaferError, strMessage)
                        ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    RefreshLicenseInfo()
                    strMessage = "License Deactivated"
                    ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try
    End Sub
    ''' <summary>
    ''' Runs three steps in order: fetch the license, read its status, and check the status flags.
    ''' It shows a message and returns False at the first failure. A Nothing or empty regdata is
    ''' passed to GetLicense as Nothing.
    ''' </summary>
    Private Function ActivateLicense(ByVal code As String, ByVal regdata As String) As Boolean
        Dim errStr As String = ""
        Dim pertinentLicenseInfoFlags As Integer = 0
        If Not String.IsNullOrEmpty(regdata) Then
            ShaferError = oShafer.GetLicense(code, regdata)
        Else
            ShaferError = oShafer.GetLicense(code, Nothing)
        End If

        If ShaferError <> 0 Then
            Shafer.GetErrorMessage(ShaferError, errStr)

            ShowMessage(errStr, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ShaferError = oShafer.GetLicenseStatus(pertinentLicenseInfoFlags)
        If ShaferError <> 0 Then
            Shafer.GetErrorMessage(ShaferError, errStr)
            ShowMessage(errStr, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Negative status flags count as failure and are shown through the name of the matching
        ' Shafer.LicenseStatus value. Zero or any positive value returns True.
        If pertinentLicenseInfoFlags < 0 Then
            Dim msg As Shafer.LicenseStatus
            msg = CType(pertinentLicenseInfoFlags, Shafer.LicenseStatus)

            errStr = Shafer.ToStringEnums(msg)
            ShowMessage(errStr, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Replaces the registration file with a file the user picks, then reloads and displays the
    ''' registration info.
    ''' </summary>
    Private Sub cmdRegistraionLoad_Click(sender As Object, e As EventArgs)
        Try
            Dim regmsg As String
            Dim fDlg As New OpenFileDialog()
            Dim strLicFile As String = elGlobalRegFile
            fDlg.Filter = "txt Files (*.txt)|*.txt|All Files (*.*)|*.*"
            fDlg.Title = "Open Registration File"
            If fDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Delete the GlobalINI file.
                Try
                    ' The old file is deleted first and any error is ignored. A failure in the
                    ' following overwrite copy goes to the outer Catch and skips the reload.
                    File.Delete(strLicFile)
                Catch ex As Exception

                End Try
                'Copy the selected registration info file as GlobalINI.
                File.Copy(fDlg.FileName, strLicFile, True)

                regmsg = ""

                If elLoadRegistrationInfo(regmsg) Then
                    ShowStatus("Loading Registration Info...OK")
                Else
                    ShowStatus(regmsg)

                End If



                DisplayRegistrationInfo()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' CancelAndExit is set before Close so that code running when the form closes can tell that
    ''' the user chose to exit.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        CancelAndExit = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds an activation certificate for offline activation. Like online activation, it first
    ''' overwrites the registration file with the typed code and loads the registration info,
    ''' stopping on failure. It refuses while a license is already activated, and it passes
    ''' elRegistraionString as the registration data.
    ''' </summary>
    Private Sub cmdGenerateActivation_Click(sender As Object, e As EventArgs) Handles btnGenerateActivation.Click
        Dim strMessage As String = ""

        My.Computer.FileSystem.WriteAllText(elGlobalRegFile, txtLicenseCode.Text, False, System.Text.Encoding.Unicode)

        If elLoadRegistrationInfo(strMessage) Then
        Else
            ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        If elLicenseActivated Then
            strMessage = "You need to deactivate your current license to generate an Activation Certificate"
            ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Try
            Dim certificate As String = ""
            Dim tipString As String = ""
            Dim nRetVal As Integer
            Dim onLicenseCode As String = txtLicenseCode.Text

            nRetVal = oShafer.GetActivationCert(onLicenseCode, certificate, elRegistraionString)

            If nRetVal <> 0 Then
                'Error in generating activation certificate
                strMessage = ""
                Shafer.GetErrorMessage(nRetVal, strMessage)
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'After generating activation certificate
                txtRemoteActivationCertificate.Text = certificate
            End If
        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try

    End Sub

    ''' <summary>
    ''' Imports a certificate pasted into txtCert. Import and status errors are only shown; the
    ''' final result is decided by elLicenseActivated after refreshing.
    ''' </summary>
    Private Sub cmdImportCert_Click(sender As Object, e As EventArgs) Handles btnImportCert.Click

        Try
            ShaferError = oShafer.ImportActivationCert(txtLicenseCode.Text, txtCert.Text)
            Dim strMessage As String = ""
            Dim license_status As Integer = 0
            If ShaferError <> 0 Then
                Shafer.GetErrorMessage(ShaferError, strMessage)
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            license_status = 0
            ShaferError = oShafer.GetLicenseStatus(license_status)
            ' A status code of -1094 is tolerated in the same way as success.
            If (ShaferError <> 0) And (ShaferError <> -1094) Then    ' Successful return value is 0
                strMessage = ""
                Shafer.GetErrorMessage(ShaferError, strMessage)
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            ' A license status of -2 shows the message for the status call's return code.
            If (license_status = -2) Then
                strMessage = ""
                Shafer.GetErrorMessage(ShaferError, strMessage)
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            RefreshLicenseInfo()
            If elLicenseActivated Then
                strMessage = "License Activated"
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' A failed activation removes the registration file, and deletion errors are
                ' ignored.
                Try
                    File.Delete(elGlobalRegFile)
                Catch ex As Exception

                End Try
                strMessage = "License Activation Failed"
                ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' frmRemote is closed only if it has been assigned. Otherwise the handler returns, and
            ' Finally still runs ActionEnd.
            If frmRemote Is Nothing Then
                Return
            End If
            frmRemote.Close()

        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button, then creates a deactivation certificate
    ''' for the typed license code.
    ''' </summary>
    Private Sub cmdDeactivateCert_Click(sender As Object, e As EventArgs) Handles btnDeactivateCert.Click
        Dim DeactivateString As String = ""

        Try

            Dim strMessage As String = "Are you sure you want to deactivate your license?"

            If ShowMessage(strMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ActionStart()
                ' On success the certificate text goes into a text box so it can be carried to
                ' another machine, and the license display is refreshed.
                Dim nRetVal As Integer = oShafer.GetDeactivationCert(txtLicenseCode.Text, DeactivateString)

                If nRetVal <> 0 Then
                    'Error in generation Deactivation certificate
                    strMessage = ""
                    Shafer.GetErrorMessage(nRetVal, strMessage)
                    ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    'After generating deactivation certificate
                    txtRemoteDeActivationCertificate.Text = DeactivateString
                    RefreshLicenseInfo()
                End If
            End If

        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try

    End Sub

    Private Sub cmdCopyActCert_Click(sender As Object, e As EventArgs) Handles btnCopyActCert.Click
        My.Computer.Clipboard.SetText(txtRemoteActivationCertificate.Text)
    End Sub

    ''' <summary>
    ''' Shows the text accumulated in Logstring in a modal eLLog dialog.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnLog.Click
        Dim elDlg As New eLLog
        elDlg.DisplayText = Logstring
        elDlg.ShowDialog()
    End Sub
End Class
