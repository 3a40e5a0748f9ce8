' Manages floating license features and connection settings from the eLManager form. Feature rows
' in grdFeatures carry a display name in the cell Value and a feature identifier in its Tag, and
' the text in the status column is the shared state. CheckInOutFeature reads and rewrites that
' status, and the paint handler recolours the row and resets its checkbox from it. Remote
' activation and proxy settings borrow a panel from this form, host it in a temporary modal form,
' and take it back before that form is disposed. A timer shows the remaining lease time, and other
' handlers refresh the license, open web pages or start USB key diagnostics.
Imports System.Drawing
Imports System.Web
Imports C1.Win.C1FlexGrid
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Windows.Forms.Timer
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Partial Friend Class eLManager
    Inherits System.Windows.Forms.Form

#Region " Event Handlers "

    ''' <summary>
    ''' Checks a feature out or in according to Action, and acts only on rows whose status is
    ''' "Available" or "Checked Out By Me". Indeterminate toggles the current state, Checked means
    ''' "ensure checked out" and Unchecked means "ensure checked in". The feature identifier passed
    ''' to the library comes from the name cell's Tag, not its text.
    ''' </summary>
    Public Sub CheckInOutFeature(ByVal row As Integer, ByVal Action As CheckState)
        Dim ok As Integer
        Dim fstatus As Shafer.FEATSTATUS
        Dim checkbox As DataGridViewCheckBoxCell = DirectCast(grdFeatures.Rows(row).Cells("clCheck"), DataGridViewCheckBoxCell)

        ' Rows showing any other status (for example a text returned by elGetFeatureStatus after a
        ' failed checkout) are left alone on every later call.
        If Not (grdFeatures.Rows(row).Cells("clStatus").Value = "Available" Or grdFeatures.Rows(row).Cells("clStatus").Value = "Checked Out By Me") Then
            Exit Sub
        End If

        ' Indeterminate is the toggle path: an Available row is checked out and a row held by this
        ' user is checked in.
        If Action = CheckState.Indeterminate Then
            If grdFeatures.Rows(row).Cells("clStatus").Value = "Available" Then
                ShowStatus("Checking Out " & grdFeatures.Rows(row).Cells("clFeature").Value.trim)
                ok = oShafer.CheckoutFloatingFeature(elLicenseCode, grdFeatures.Rows(row).Cells("clFeature").Tag, fstatus)
                ' Only an authorised result marks the row as held by this user; any other result
                ' is turned into status text, which also takes the row out of the guard above.
                If fstatus = Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    grdFeatures.Rows(row).Cells("clStatus").Value = "Checked Out By Me"
                Else
                    grdFeatures.Rows(row).Cells("clStatus").Value = elGetFeatureStatus(fstatus)
                End If
            ElseIf grdFeatures.Rows(row).Cells("clStatus").Value = "Checked Out By Me" Then
                ShowStatus("Checking In " & grdFeatures.Rows(row).Cells("clFeature").Value.trim)
                ok = oShafer.CheckinFloatingFeature(elLicenseCode, grdFeatures.Rows(row).Cells("clFeature").Tag)
                ' After a check-in call the row is shown as Available again.
                grdFeatures.Rows(row).Cells("clStatus").Value = "Available"
            End If
        ElseIf Action = CheckState.Checked Then
            ' Checked is idempotent: a row already held is not checked out a second time.
            If grdFeatures.Rows(row).Cells("clStatus").Value = "Checked Out By Me" Then
                Exit Sub
            Else
                ShowStatus("Checking Out " & grdFeatures.Rows(row).Cells("clFeature").Value.trim)
                ok = oShafer.CheckoutFloatingFeature(elLicenseCode, grdFeatures.Rows(row).Cells("clFeature").Tag, fstatus)
                If fstatus = Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                    grdFeatures.Rows(row).Cells("clStatus").Value = "Checked Out By Me"
                Else
                    grdFeatures.Rows(row).Cells("clStatus").Value = elGetFeatureStatus(fstatus)
                End If
            End If
        Else
            ' Unchecked on an Available row does nothing, so clearing check-all only releases rows
            ' this user holds.
            If grdFeatures.Rows(row).Cells("clStatus").Value = "Available" Then
                Exit Sub
            Else
                ShowStatus("Checking In " & grdFeatures.Rows(row).Cells("clFeature").Value.trim)
                ok = oShafer.CheckinFloatingFeature(elLicenseCode, grdFeatures.Rows(row).Cells("clFeature").Tag)
                grdFeatures.Rows(row).Cells("clStatus").Value = "Available"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours grid cells on every paint. Column 3 is the status column: text starting "Available"
    ''' is green, text starting "Checked Out" is blue, and anything else, including a Nothing value,
    ''' is red. Other data cells are GhostWhite and header cells (row -1) Gainsboro. The selection
    ''' colour is set to match so selecting a row does not hide the status colour.
    ''' </summary>
    Private Sub DataGridView2_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) _
        Handles grdFeatures.CellPainting
        If e.ColumnIndex = 3 And e.RowIndex >= 0 Then
            Dim Status As String = ""
            If e.Value Is Nothing Then
            Else
                Status = e.Value.ToString()
            End If
            If Status.StartsWith("Available") Then
                e.CellStyle.BackColor = ColorGreen
                e.CellStyle.SelectionBackColor = ColorGreen
            ElseIf Status.StartsWith("Checked Out") Then
                e.CellStyle.BackColor = ColorBlue
                e.CellStyle.SelectionBackColor = ColorBlue
            Else
                e.CellStyle.BackColor = ColorRed
                e.CellStyle.SelectionBackColor = ColorRed
            End If
        ElseIf e.RowIndex >= 0 Then
            e.CellStyle.BackColor = Color.GhostWhite
            e.CellStyle.SelectionBackColor = Color.GhostWhite
        ElseIf e.RowIndex = -1 Then
            e.CellStyle.BackColor = Color.Gainsboro
            e.CellStyle.SelectionBackColor = Color.Gainsboro
        End If
        ' The checkbox in column 0 is re-synced from the exact status text at each paint and made
        ' read-only for any status other than "Available" or "Checked Out".
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            Dim checkbox As DataGridViewCheckBoxCell = DirectCast(grdFeatures.Rows(e.RowIndex). _
                Cells("clCheck"), DataGridViewCheckBoxCell)
            If grdFeatures.Rows(e.RowIndex).Cells(3).Value = "Available" Then
                checkbox.Value = False
                checkbox.ToolTipText = "Check Out Feature"
                checkbox.ReadOnly = False
            ElseIf grdFeatures.Rows(e.RowIndex).Cells(3).Value = "Checked Out" Then
                checkbox.Value = True
                checkbox.ToolTipText = "Check In Feature"
                checkbox.ReadOnly = False
            Else
                checkbox.Value = False
                checkbox.ToolTipText = ""
                checkbox.ReadOnly = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the check-all state to every row in turn, with buttons disabled and a wait cursor
    ''' shown. An exception stops the loop and is shown to the user. ActionEnd runs in Finally in
    ''' every case.
    ''' </summary>
    Private Sub chk_CheckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkCheckAll.CheckedChanged
        chkCheckAll.Invalidate()
        Me.Cursor = Cursors.WaitCursor
        EnableStuff(Me, False)
        Try
            Dim I As Integer
            For I = 0 To grdFeatures.Rows.Count - 1
                If chkCheckAll.Checked Then
                    CheckInOutFeature(I, CheckState.Checked)
                Else
                    CheckInOutFeature(I, CheckState.Unchecked)
                End If
                ' DoEvents lets the grid repaint between the library calls, and the cursor is set
                ' again afterwards in case processed messages changed it.
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor
                grdFeatures.Invalidate()
            Next
        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the whole control tree recursively and switches only Button controls. btnUsage is then
    ''' always re-enabled, and btnClose too in Display mode, so these stay usable while everything
    ''' else is locked.
    ''' </summary>
    Public Sub EnableStuff(ByVal ctrl As Control, ByVal enable As Boolean)
        For Each c As Control In ctrl.Controls
            If TypeOf c Is Button Then
                c.Enabled = enable
            End If
            EnableStuff(c, enable)
        Next
        btnUsage.Enabled = True
        If FormUsage = FormUsageEnum.Display Then btnClose.Enabled = True
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemote.Click
        Dim allowed As Boolean
        allowed = True
        ' Remote activation needs a license code that IsKey accepts; otherwise only a warning is
        ' shown.
        allowed = allowed And IsKey(txtLicenseCode.Text)
        If allowed Then
            frmRemote = New Form
            txtRemoteActivationCertificate.Text = ""
            txtCert.Text = ""
            frmRemote.ClientSize = pnlRemoteAct.Size
            frmRemote.FormBorderStyle = FormBorderStyle.FixedDialog
            ' pnlRemoteAct is moved into the temporary form and filled.
            pnlRemoteAct.Dock = DockStyle.Fill
            frmRemote.Controls.Add(pnlRemoteAct)
            frmRemote.ControlBox = False
            frmRemote.Text = "Remote Activation/Deactivation"
            frmRemote.StartPosition = FormStartPosition.CenterScreen
            frmRemote.ShowDialog()
            ' The panel is removed before Dispose so it is not disposed with the temporary form
            ' and can be hosted again on the next click.
            frmRemote.Controls.Remove(pnlRemoteAct)
            frmRemote.Dispose()
        Else
            Dim message As String
            message = "A Valid License Code is required for remote Activation or De-Activation."
            ShowMessage(message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
    End Sub

    Private Sub cmdCloseRemote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseRemote.Click
        ' frmRemote is Nothing until the remote dialog has been opened once.
        If frmRemote Is Nothing Then
            Exit Sub
        Else
            frmRemote.Close()
        End If
    End Sub

    Private Sub cmdCloseInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseInfo.Click
        If frmInfo Is Nothing Then
            Exit Sub
        Else
            frmInfo.Close()
        End If
    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDeActivationCert.Click
        ' Copies the deactivation certificate text so the user can paste it into the portal.
        My.Computer.Clipboard.SetText(txtRemoteDeActivationCertificate.Text)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkActivate.LinkClicked
        ' Opens the self-service activation page in the default browser.
        Process.Start("https://www.activationportal.me/selfservice/activation.aspx?Type=1&cid=YOUR_CUSTOMER_ID&pid=YOUR_PRODUCT_ID&lang=en-US")
    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkDeactivate.LinkClicked
        ' Opens the self-service deactivation page in the default browser.
        Process.Start("https://www.activationportal.me/selfservice/deactivation.aspx?Type=2&cid=YOUR_CUSTOMER_ID&pid=YOUR_PRODUCT_ID&lang=en-US")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyLink.Click
        My.Computer.Clipboard.SetText("https://www.activationportal.me/selfservice/activation.aspx?Type=1&cid=YOUR_CUSTOMER_ID&pid=YOUR_PRODUCT_ID&lang=en-US")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyDeactivationLink.Click
        My.Computer.Clipboard.SetText("https://www.activationportal.me/selfservice/deactivation.aspx?Type=2&cid=YOUR_CUSTOMER_ID&pid=YOUR_PRODUCT_ID&lang=en-US")
    End Sub


    Private Sub grd_Info_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdInfo.CellContentClick
        If e.ColumnIndex = 0 Then
            ' A click on column 0 content is handled the same way as a double-click.
            grd_Info_CellDoubleClick(sender, e)
        End If
    End Sub


    Private Sub cmdUsage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnUsage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUsage.Click
        ' Encrypts the license code with RijndaelSimple and URL-encodes the result, so characters
        ' that are reserved in a query string reach the usage page intact.
        Process.Start("https://license-usage.example/eLicenseDetail.aspx?Code=" + HttpUtility.UrlEncode(RijndaelSimple.Encrypt(elLicenseCode, "YOUR_PASSPHRASE", "YOUR_SALT", "MD5", 2, "YOUR_16_CHAR_IV_", 128)))
    End Sub


#Region " Proxy Information "

    ''' <summary>
    ''' Shows the proxy panel in a temporary modal form, following the same borrow-and-return
    ''' pattern as the remote activation dialog. The text boxes are pre-filled from the stored proxy
    ''' values, so Cancel leaves the stored settings unchanged.
    ''' </summary>
    Private Sub btnProxyInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyInfo.Click
        frmProxy = New Form
        frmProxy.Controls.Add(pnlProxy)
        frmProxy.FormBorderStyle = FormBorderStyle.FixedDialog
        pnlProxy.Top = 0
        pnlProxy.Left = 0
        frmProxy.Size = pnlProxy.Size
        frmProxy.StartPosition = FormStartPosition.CenterParent
        frmProxy.AutoSize = True
        frmProxy.ControlBox = False
        frmProxy.Text = "Enter Proxy Information"
        txtProxyIP.Text = elProxyIP
        txtProxyPassword.Text = elProxyPassword
        txtProxyPort.Text = elProxyPort
        txtProxyUserName.Text = elProxyUsername
        frmProxy.ShowDialog()
        frmProxy.Controls.Remove(pnlProxy)
        frmProxy.Dispose()
    End Sub

    ''' <summary>
    ''' Applies new proxy settings in a fixed order: end the current licensing session, store the
    ''' values, close the dialog, then refresh and test the connection. Error -1079 from ending the
    ''' session is ignored; other non-zero codes are shown with the library's message, with its name
    ''' replaced by "eLicense".
    ''' </summary>
    Private Sub btnProxyOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyOK.Click
        Dim Etext As String
        pnlProxy.Enabled = False
        ShaferError = oShafer.ApplicationEndNSL()
        If ShaferError <> 0 Then
            If ShaferError = -1079 Then
                'do nothing
            Else
                Dim ErrorCode As Shafer.ErrorCodes
                ErrorCode = CType(ShaferError, Shafer.ErrorCodes)
                Etext = ""
                Shafer.GetErrorMessage(ErrorCode, Etext)
                Etext = Etext.Replace("shafer", "eLicense")
                ShowMessage(Etext, , MessageBoxIcon.Error)
            End If
        End If
        elProxyIP = txtProxyIP.Text
        elProxyPort = txtProxyPort.Text
        elProxyUsername = txtProxyUserName.Text
        elProxyPassword = txtProxyPassword.Text
        ' Values are persisted to elGlobalRegFile under the "Proxy Server" section, in addition to
        ' the in-memory fields.
        WritePrivateProfileString("Proxy Server", "IP", elProxyIP, elGlobalRegFile)
        WritePrivateProfileString("Proxy Server", "Port", elProxyPort, elGlobalRegFile)
        WritePrivateProfileString("Proxy Server", "UserName", elProxyUsername, elGlobalRegFile)
        WritePrivateProfileString("Proxy Server", "Password", elProxyPassword, elGlobalRegFile)
        frmProxy.Close()
        ' Cleared before RefreshLicenseInfo runs, so the refresh does not treat the library as
        ' already initialised after the session was ended above.
        elDLLInitialized = False
        Try
            ActionStart()
            RefreshLicenseInfo()
            ShaferError = oShafer.NSLTestInternetConnection()
            If ShaferError <> 0 Then
                ShowMessage("Connection to license server failed.  Check proxy settings.", _
                    , MessageBoxIcon.Error)
            Else
                ShowMessage("Connection to license server successful.", , MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ShowMessage(ex)
        Finally
            ActionEnd()
            ' The panel was disabled at the start to block repeat clicks and is re-enabled here
            ' whatever the outcome.
            pnlProxy.Enabled = True
        End Try
    End Sub

    Private Sub btnProxyCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyCancel.Click
        frmProxy.Close()
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProxyClear.Click
        ' Only the text boxes are cleared; nothing is stored until OK is pressed.
        txtProxyIP.Text = ""
        txtProxyPort.Text = ""
        txtProxyPassword.Text = ""
        txtProxyUserName.Text = ""
    End Sub
#End Region

#End Region

#Region "Mouse Status Updates"

    Private Sub btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnUsage.MouseEnter, btnClose.MouseEnter
        ' The hand cursor appears only over enabled buttons.
        If CType(sender, Button).Enabled Then Cursor = Cursors.Hand
    End Sub

    Private Sub btn_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnUsage.MouseHover, btnClose.MouseHover
        If CType(sender, Button).Enabled Then Cursor = Cursors.Hand
    End Sub

    Private Sub btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btnUsage.MouseLeave, btnClose.MouseLeave
        If CType(sender, Button).Enabled Then Cursor = Cursors.Default
    End Sub
#End Region

    ''' <summary>
    ''' Selects how the form behaves; in this code only Display is tested, to keep btnClose enabled
    ''' in EnableStuff.
    ''' </summary>
    Friend Enum FormUsageEnum
        Normal
        Activate
        Display
        ActivateFresh
    End Enum

    Private Sub btnEULA_Click(sender As Object, e As EventArgs) Handles btnEULA.Click
        Dim elPrivacyFrom As New elPrivacy
        elPrivacyFrom.ShowDialog()
    End Sub


    Private Sub timCheckoutTime_Tick(sender As Object, e As EventArgs) Handles timCheckoutTime.Tick
        ' elCheckLease returns seconds, and a TimeSpan tick is 100 ns, so the value is multiplied
        ' by 10,000,000.
        Dim remainingseconds As Long = elMod.elCheckLease()
        Dim span As New TimeSpan(10000000L * remainingseconds)
        ' Days are folded into hours so the display shows total hours. For example, 90061 s is 1
        ' day, 1 h, 1 min and 1 s, shown as "25:01:01". More than 99 hours simply shows more
        ' digits.
        txtCheckoutTime.Text = (span.Days * 24 + span.Hours).ToString("00") + ":" + span.Minutes.ToString("00") + ":" + span.Seconds.ToString("00")
    End Sub

    Private Sub btnCheckoutTimeRefresh_Click(sender As Object, e As EventArgs) Handles btnCheckoutTimeRefresh.Click
        EnableStuff(Me, False)
        ' Re-requests the license. On failure, the library message is placed in Tag and the form
        ' closes with Abort, so the caller can read the reason from Tag.
        elMod.ShaferError = oShafer.GetLicense(elMod.elLicenseCode, elMod.elRegistraionString)
        If ShaferError <> 0 Then
            Dim ErrorCode As Shafer.ErrorCodes
            ErrorCode = CType(ShaferError, Shafer.ErrorCodes)
            Dim Etext As String
            Shafer.GetErrorMessage(ErrorCode, Etext)
            Me.Tag = Etext
            Me.DialogResult = DialogResult.Abort
            Me.Close()
        End If
        EnableStuff(Me, True)
    End Sub

    Private Sub btnCheckoutHelp_Click(sender As Object, e As EventArgs) Handles btnCheckoutHelp.Click
        ' Shows, on click, the tooltip text already assigned to the help button.
        ToolTip1.Show(ToolTip1.GetToolTip(btnCheckoutHelp), btnCheckoutHelp)
    End Sub

#Region "Previous change tracking functions"
    Private Sub eLManager_ImeModeChanged(sender As Object, e As EventArgs) Handles Me.ImeModeChanged
    End Sub
#End Region

    Private Sub BTN_USBInstead_Click(sender As Object, e As EventArgs) Handles BTN_USBInstead.Click
        If FormGlobalMesssage IsNot Nothing Then
            ' The status label is updated and DoEvents lets it repaint before the diagnostics run;
            ' this form is then closed.
            FormGlobalMesssage.LBL_Info.Text = "Performing USB key diagnostics. Please wait."
            FormGlobalMesssage.LBL_Info.ForeColor = Color.Blue
        End If
        Application.DoEvents()
        ShowUSBKeyDiag(aftHASPProdNumEnum.aftHASPProdNumArrow, USBKeyTypeLocal)
        Close()
    End Sub

End Class
