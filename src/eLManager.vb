' A Windows Forms window for viewing, activating and managing a license. The window changes its
' layout according to FormUsage. On load it either takes the passive trial path or refreshes the
' license details. On closing it reports to the licensing object and ends the session, except in
' display and activation modes or when passive. ActionStart and ActionEnd bracket long operations
' by disabling the form's controls and showing a wait cursor. ShowStatus appends timestamped lines
' to the shared Logstring and puts the latest message in txtLog.
Imports System.ServiceModel
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Partial Friend Class eLManager
	Inherits System.Windows.Forms.Form

	Private WithEvents lblPasteRemote As System.Windows.Forms.Label
	Private WithEvents txtProxyPassword As System.Windows.Forms.TextBox
	Private WithEvents lblProxyPassword As System.Windows.Forms.Label
	Private WithEvents txtProxyUserName As System.Windows.Forms.TextBox
	Private WithEvents lblProxyUser As System.Windows.Forms.Label
	Private WithEvents txtProxyPort As System.Windows.Forms.TextBox
	Private WithEvents lblProxyPort As System.Windows.Forms.Label
	Private WithEvents txtProxyIP As System.Windows.Forms.TextBox
	Private WithEvents lblProxyIP As System.Windows.Forms.Label
	Private WithEvents lblProxyPasswordO As System.Windows.Forms.Label
	Private WithEvents lblProxyUserO As System.Windows.Forms.Label
	Private WithEvents lblProxyPortR As System.Windows.Forms.Label
	Private WithEvents lblProxyIPR As System.Windows.Forms.Label

	Public Property FormUsage() As FormUsageEnum
		Get
			Return _FormUsage
		End Get
		Set(ByVal Value As FormUsageEnum)
			_FormUsage = Value
		End Set
	End Property

	Private Sub elManager_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		ActionStart()

		If elIsPassive Then Exit Sub

		Try

			' These three modes skip the end-of-application calls. Exit Try still runs Finally, so
			' ActionEnd re-enables the form.
			If FormUsage = FormUsageEnum.Display Or FormUsage = FormUsageEnum.Activate Or FormUsage = FormUsageEnum.ActivateFresh Then
				Exit Try
			End If

			Call ApplicationSendInfo()
			ShaferError = oShafer.ApplicationEndNSL()
			' Zero and -1079 are both treated as no error. Any other code is cast to the error
			' enum, and its message is shown with "shafer" replaced in the text.
			If ShaferError <> 0 AndAlso Not ShaferError = -1079 Then
				Dim ErrorCode As Shafer.ErrorCodes = CType(ShaferError, Shafer.ErrorCodes)
				Dim msg As String = ""
				Shafer.GetErrorMessage(ErrorCode, msg)
				msg = msg.Replace("shafer", "eLicense")
				ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Catch ex As Exception
			ShowMessage(ex)
		Finally
			ActionEnd()
		End Try

	End Sub

	Public Sub checkinFeatures()
		' Rows are checked in only when the form is not in Display mode and no network license is
		' checked out. The check-all box is cleared in every case.
		If Not (FormUsage = FormUsageEnum.Display Or NetworkLicenseCheckedOut) Then
			For i As Integer = 0 To grdFeatures.Rows.Count - 1
				CheckInOutFeature(i, CheckState.Unchecked)
				Application.DoEvents()
				' The wait cursor is set again after each DoEvents so it stays showing while
				' pending messages run between rows.
				Me.Cursor = Cursors.WaitCursor
			Next i
		End If
		chkCheckAll.Checked = False
	End Sub

	Public Sub ActionStart()
		Me.Cursor = Cursors.WaitCursor
		' EnableStuff is given the form itself, so its controls are disabled until ActionEnd
		' passes True.
		EnableStuff(Me, False)
	End Sub

	Public Sub ActionEnd()
		Me.Cursor = Cursors.Default
		EnableStuff(Me, True)
	End Sub


	Private Sub NSLExample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		btnCheckoutHelp.Image = My.Resources.aft16_Help
		Application.DoEvents()

		clCheck.Visible = False
		chkCheckAll.Visible = False
		pnlCheckoutTime.Visible = False
		' By default the checkbox column and the checkout-time panel are hidden, and the grid
		' moves up into the panel's place.
		grdFeatures.Top = pnlCheckoutTime.Top
		grdFeatures.Height = 248

		Try


			If FormUsage = FormUsageEnum.Activate Or FormUsage = FormUsageEnum.ActivateFresh Then
				'reduce form size to only show activation
				pnl2.Visible = False
				pnl3.Visible = False
				Pnl4.Visible = False
				pnl5.Visible = False
				btnReturnLicense.Visible = False

				pnl1.Controls.Add(btnClose)
				btnClose.Top = btnActivate.Top
				btnClose.Text = "Cancel"

				btnProxyInfo.Visible = False

				If FormUsage = FormUsageEnum.ActivateFresh Then
					' Fresh activation adds 25 pixels to the panel and moves the buttons down by
					' the same amount, making room for BTN_USBInstead below the code box.
					pnl1.Height += 25
					btnActivate.Top += 25
					btnClose.Top = btnActivate.Top
					lblActivation.Text = "eLicense Activation Code (32-digit alphanumeric):"
					BTN_USBInstead.Top = txtLicenseCode.Bottom + 5
					BTN_USBInstead.Visible = True
				End If
				Me.ClientSize = New Size(Me.pnlMain.Width, pnl1.Height)
			ElseIf FormUsage = FormUsageEnum.Display Then
				'reduce form size to only show license code
				pnl1.Visible = True

				lblTopBorder1.Visible = False
				lblTopBorder2.Visible = False


				' In Display mode the panel is cut off at the bottom edge of the license code box.
				pnl1.Height = txtLicenseCode.Top + txtLicenseCode.Height

				txtLicenseCode.ReadOnly = True
				txtLicenseCode.BackColor = Color.WhiteSmoke
				btnActivate.Visible = False


				btnReturnLicense.Visible = False
				pnl2.Visible = False
				btnProxyInfo.Visible = False

				If elLicenseStandalone Then
					pnlCheckoutTime.Visible = False
					grdFeatures.Top = pnlCheckoutTime.Top
					grdFeatures.Height = 248
				Else
					' Network licenses show the checkout-time panel and start its timer. The grid
					' starts at 127 and is cut from 248 to 214 to fit.
					pnlCheckoutTime.Visible = True
					timCheckoutTime.Enabled = True
					grdFeatures.Top = 127
					grdFeatures.Height = 214
				End If

				btnReturnLicense.Visible = False

				Me.ClientSize = New Size(Me.pnlMain.Width, pnl1.Height + pnl3.Height + Pnl4.Height + pnl5.Height)
			Else
				'show all stuff
				Me.ClientSize = New Size(Me.pnlMain.Width, Me.pnlMain.Height)
				Dim Apps As String = elAFTAppsRunning()
				' In full-manager mode, End stops the whole process if elAFTAppsRunning returns
				' any names.
				If Apps <> "" Then
					ShowMessage("Please close the following RENVEVIA Applications before using the eLicense Manager:" & vbCrLf & vbCrLf & Apps, MessageBoxButtons.OK, MessageBoxIcon.Error)
					End
				End If

			End If
			If FormUsage = FormUsageEnum.ActivateFresh Then
				Me.Text = "Activate " & AFTAppNameVer & " eLicense"
			ElseIf My.Application.Info.ProductName.Contains("eLicense") Then
				Me.Text = My.Application.Info.ProductName & " v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
			Else
				Me.Text = My.Application.Info.ProductName
			End If

			Dim vXYScreenSize As Rectangle = Screen.PrimaryScreen.WorkingArea
			' The form is centred with integer division. For example, a working area 1080 high and
			' a form 400 high give Top = 540 - 200 = 340.
			Me.Top = (vXYScreenSize.Height \ 2) - (Me.Height \ 2)
			Me.Left = (vXYScreenSize.Width \ 2) - (Me.Width \ 2)
			Me.Visible = True

			ActionStart()


			' The passive trial path is taken only when trial.dll is in the application folder and
			' elTrialFileExists is also true. Otherwise the license details are refreshed.
			If File.Exists(My.Application.Info.DirectoryPath & "\trial.dll") And elTrialFileExists() Then
				elIsPassive = True
				elValidRegistrationFile = True
			Else
				RefreshLicenseInfo()
			End If

		Catch ex As Exception
			ShowMessage(ex)
		Finally
			ActionEnd()
		End Try

		If elIsPassive Then
			' This runs after Finally has already called ActionEnd, so the form is disabled again
			' before the passive import.
			ActionStart()
			PassiveActivate()
		End If

	End Sub

	Friend Sub PassiveActivate()

		' Only the close and log buttons are turned back on, so the rest of the form stays
		' disabled in passive mode.
		Me.Cursor = Cursors.Default
		btnClose.Enabled = True
		btnLog.Enabled = True

		txtLicenseCode.ReadOnly = True
		txtLicenseCode.Text = "TRIAL"

		btnUsage.Enabled = False

		grdFeatures.AllowUserToAddRows = False

		Dim Statuses As New List(Of String)

		' The import fills Statuses on both success and failure, so both branches log them.
		If elMod.PassiveLicenseImport(Statuses) Then

			ShowStatus(Statuses)
			PassiveLoadGrid()
			ShowStatus("Activation Succesful")
			txtStatus.Text = elMod.elPassiveStatus

		Else

			ShowStatus(Statuses)
			txtStatus.Text = "Activation Failure"
			txtStatus.BackColor = elMod.ColorRed
			txtLog.BackColor = elMod.ColorRed

		End If

		' The code, expiry and computer ID are shown from module values whatever the import
		' result.
		txtLicenseCode.Text = elLicenseCode
		txtExpiry.Text = elPassiveExpirationDate
		txtComputerID.Text = elPassiveComputerID

	End Sub

	Sub ShowStatus(ByVal txt As String)
		If txt = "" Then
			' An empty message adds only a blank line to the log and leaves txtLog unchanged.
			Logstring += vbCrLf
		Else
			' The timestamp is padded to 30 characters to line up the messages. Refresh and
			' DoEvents let the text paint while blocking work continues.
			Logstring += DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.ffff").PadRight(30) & txt & vbCrLf
			txtLog.Text = txt
			txtLog.Refresh()
			Application.DoEvents()
		End If

	End Sub
	''' <summary>
	''' Does the same as the single-string overload for each item in the list, in order.
	''' </summary>
	Sub ShowStatus(ByVal txtlist As List(Of String))
		For Each txt As String In txtlist
			If txt = "" Then
				Logstring += vbCrLf
			Else
				Logstring += DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.ffff").PadRight(30) & txt & vbCrLf
				txtLog.Text = txt
				txtLog.Refresh()
				Application.DoEvents()
			End If
		Next

	End Sub

	Public Sub DisplayRegistrationInfo()
		Dim TxtB As String

		If elRegistrationInfo.ContainsKey("LicenseCode") Then
			' In this protection mode, codes longer than 12 characters are masked to the first 6,
			' then "***", then the last 6. For example, a 20-character code shows as 15
			' characters. Shorter codes are shown in full, and a missing key leaves the text box
			' unchanged.
			If ProtectionMode = protectmodeEnum.protectmodeELicense AndAlso elRegistrationInfo("LicenseCode").Length > 12 Then
				TxtB = elRegistrationInfo("LicenseCode").Substring(0, 6) & "***" & elRegistrationInfo("LicenseCode").Substring(elRegistrationInfo("LicenseCode").Length - 6)
			Else
				TxtB = elRegistrationInfo("LicenseCode")
			End If
			txtLicenseCode.Text = TxtB
		End If
	End Sub

End Class
