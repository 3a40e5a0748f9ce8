' Fills and maintains the license manager window's feature and registration grids.
' RefreshLicenseInfo is the entry point. It loads registration data, deleting the cache directory
' if that fails, then checks the license status, sets elLicenseActivated, initializes elFeatures
' and calls LoadInfo. LoadInfo logs machine and license details and builds grdFeatures in two
' passes over elFeatures: the first adds one row per feature, and the second writes each status
' into the row at the same position. PassiveLoadGrid runs the same two passes through
' oShaferPassive, never checking features out, while the remaining handlers colour, summarize and
' act on grid clicks.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.IO
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing.Design
Partial Friend Class eLManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the shared state prepared by RefreshLicenseInfo (elFeatures, elLicenseActivated,
    ''' elLicenseStandalone, elLicenseCode) and writes the computer ID, expiry date, log lines and
    ''' the feature grid. In the activation usages it stops before the grid is touched.
    ''' </summary>
    Public Sub LoadInfo()
        Dim feat As Shafer.FEATSTATUS
        Dim errn As Shafer.ErrorCodes
        ' Cleared here so that only a cancel raised during this run, while DoEvents lets UI events
        ' through, stops the floating-feature loop below.
        CancelAndExit = False
        ' Without the license DLL beside the executable, no oShafer call can be made, so the form
        ' closes with a Cancel result instead of loading anything.
        If Not File.Exists(My.Application.Info.DirectoryPath & "\AFTeLicense.dll") Then
            Dim msg4 As String = "The AFTeLicense.DLL file was not found."
            Common_Mod.ShowMessage(msg4, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.Cancel
            Close()

        Else
            ' The computer ID and expiry date arrive through ByRef string arguments that start
            ' empty.
            ShowStatus("Getting ComputerID...")
            Dim computerid As String = ""
            oShafer.NSAGetComputerID(computerid)
            txtComputerID.Text = computerid
            Dim ExpirationDate As String = ""
            ShowStatus("Getting Expiration Date...")
            oShafer.GetSubscriptionExpiryDate(ExpirationDate)
            If IsNothing(ExpirationDate) Then
                txtExpiry.Text = ""
            Else
                txtExpiry.Text = FormatDate(ExpirationDate.ToString)
            End If
            '======License Info====
            ShowStatus("eLicense Manager Version: " & My.Application.Info.Version.ToString.Substring(0, My.Application.Info.Version.ToString.IndexOf(".", 2)))
            ShowStatus("eLicense Manager Location: " & My.Application.Info.DirectoryPath)
            ' Stays "UNKNOWN" when the folder is missing, no license file is found, or any step in
            ' the Try throws, since the Catch does nothing.
            Dim numlicense As String = "UNKNOWN"
            If Directory.Exists(My.Application.Info.DirectoryPath) Then
                Try
                    ' The last folder name of the install path decides the product, for example a
                    ' folder ending "Name 12" gives rev "12".
                    Dim installtype As String = My.Application.Info.DirectoryPath.Substring(My.Application.Info.DirectoryPath.LastIndexOf("\") + 1)
                    ' Keeps the Programs special folder path up to and including "Roaming\" (8
                    ' characters, hence the +8), then appends the vendor folder under it.
                    Dim licensedir As String = My.Computer.FileSystem.SpecialDirectories.Programs.Substring(0, My.Computer.FileSystem.SpecialDirectories.Programs.IndexOf("Roaming\") + 8) & "Mimerix\"
                    Dim rev As String
                    ' Select Case True takes the first case whose test is true, so a folder name
                    ' containing two product names uses the earlier case. With no match,
                    ' licensedir stays at the vendor folder itself.
                    Select Case True
                        Case installtype.Contains("Fathom")
                            rev = installtype.Substring(installtype.LastIndexOf(" ") + 1)
                            licensedir = licensedir & "Fathom\" & rev & "\"
                        Case installtype.Contains("Arrow")
                            rev = installtype.Substring(installtype.LastIndexOf(" ") + 1)
                            licensedir = licensedir & "Arrow\" & rev & "\"
                        Case installtype.Contains("Impulse")
                            rev = installtype.Substring(installtype.LastIndexOf(" ") + 1)
                            licensedir = licensedir & "Impulse\" & rev & "\"
                        Case installtype.Contains("xStream")
                            rev = installtype.Substring(installtype.LastIndexOf(" ") + 1)
                            licensedir = licensedir & "xStream\" & rev & "\"
                    End Select
                    If Directory.Exists(licensedir) Then
                        ' Takes the first file whose path contains ".lic". The license number is
                        ' the third "|"-separated field of its first line; a shorter line throws
                        ' and is swallowed by the Catch.
                        For Each filename In Directory.GetFiles(licensedir)
                            If filename.Contains(".lic") Then
                                Dim aa As List(Of String) = New List(Of String)(File.ReadAllLines(filename))
                                numlicense = aa(0).Split("|")(2)
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            End If
            ShowStatus("License Number: " & numlicense)
            ' txtLicenseCode is not written in this method; its current text is logged, or
            ' "UNKNOWN" when blank.
            ShowStatus("Protection ID: " & If(Not String.IsNullOrWhiteSpace(txtLicenseCode.Text), txtLicenseCode.Text, "UNKNOWN"))
            ShowStatus("Computer Name: " & Environment.MachineName)
            ' The virtual-machine and remote-session flags are reset before ApplicationSendInfo
            ' runs.
            elVirtualOK = False
            elVirtualCode = "No Code"
            elRemoteOK = False
            elSessionName = ""
            Dim strCode As String = ""
            ApplicationSendInfo()
            ' Activation usages need only the machine details above, so the feature grid is
            ' neither rebuilt nor queried.
            If FormUsage = FormUsageEnum.Activate Or FormUsage = FormUsageEnum.ActivateFresh Then Return
            If elLicenseStandalone Or FormUsage = FormUsageEnum.Display Then
                chkCheckAll.Visible = False
                clCheck.Visible = False
            Else
                chkCheckAll.Visible = False
                clCheck.Visible = False

            End If
            '==================Load Version into the Features Grid============
            grdFeatures.Rows.Clear()
            grdFeatures.AllowUserToAddRows = False
            grdFeatures.AllowUserToDeleteRows = False
            grdFeatures.AllowUserToOrderColumns = False
            grdFeatures.AllowUserToResizeRows = False
            grdFeatures.RowHeadersVisible = False
            grdFeatures.SelectionMode = DataGridViewSelectionMode.CellSelect
            grdFeatures.ReadOnly = True
            grdFeatures.Columns("clFeature").SortMode = DataGridViewColumnSortMode.NotSortable
            grdFeatures.Columns("clCheck").SortMode = DataGridViewColumnSortMode.NotSortable
            grdFeatures.Columns("clCheck").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdFeatures.Columns("clcheck").HeaderText = CheckoutH
            grdFeatures.Columns("clVersion").SortMode = DataGridViewColumnSortMode.NotSortable
            grdFeatures.Columns("clVersion").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdFeatures.Columns("clStatus").SortMode = DataGridViewColumnSortMode.NotSortable
            grdFeatures.Columns("clStatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            grdFeatures.DefaultCellStyle.SelectionBackColor = grdFeatures.DefaultCellStyle.BackColor
            grdFeatures.DefaultCellStyle.SelectionForeColor = grdFeatures.DefaultCellStyle.ForeColor
            grdFeatures.ColumnHeadersDefaultCellStyle.BackColor = SystemColors.Control
            ' First pass: one row per feature, with the dictionary key stored in the feature
            ' cell's Tag so later handlers can map a row back to its feature.
            For Each kvp As String In elFeatures.Keys
                Dim name As String = elFeatures(kvp).Name
                ' Four slots (indexes 0 to 3) match the four columns; slot 0 (the check column)
                ' and slot 3 (status) are left empty here.
                Dim rowdata(3) As String
                ' Names containing any of these seven codes are indented by three spaces in the
                ' feature column.
                If name.Contains("GSC") Or name.Contains("NSL") Or name.Contains("SSL") Or name.Contains("XTS") Or name.Contains("APS") Or name.Contains("ANS") Or name.Contains("PFA") Then
                    rowdata(1) = name.Insert(0, "   ")
                Else
                    rowdata(1) = name
                End If
                rowdata(2) = elFeatures(kvp).Version

                Try
                    grdFeatures.Rows.Add(rowdata)
                    grdFeatures.Rows(grdFeatures.Rows.Count - 1).Cells("clFeature").Tag = kvp
                Catch ex As Exception
                    Common_Mod.ShowMessage(ex)
                End Try
                ' DoEvents and Refresh repaint each row as it is added and let pending UI events,
                ' such as a cancel, run during the loop.
                Application.DoEvents()
                grdFeatures.Refresh()
            Next
            gridinit = True

            '===================Load Status to Features=======================
            Dim version As String = ""
            Dim statusinfo As String = ""
            Dim myindex As Integer = 0
            ' Second pass: walks the keys in the same order as the first, using myindex as the row
            ' position. Each branch advances myindex by exactly one so the status lands on the
            ' matching row.
            For Each kvp As String In elFeatures.Keys
                version = elFeatures(kvp).Version
                If elLicenseActivated Then
                    '=================FEATURE STATUS================================================
                    'Check Feature Status
                    If elLicenseStandalone Then
                        ' Standalone licenses are queried by the feature's Code and only read;
                        ' nothing is checked out.
                        errn = oShafer.GetFeatureStatus(elFeatures.Item(kvp).Code, feat)
                        ' A non-zero error code is turned into readable text, which goes to the
                        ' log while the grid shows a fixed message.
                        If errn <> 0 Then
                            Dim e As Shafer.ErrorCodes = ShaferError
                            Dim error1 As String = ""
                            Shafer.GetErrorMessage(errn, error1)
                            statusinfo = error1
                            version = "Not Available (see log)"
                        Else
                            Select Case feat
                                Case Shafer.FEATSTATUS.FEATSTATUS_AUTH   'unlocked - usually a concurrent
                                    ' For an authorized feature, DateOverride decides the text. A
                                    ' past date shows "Expired: <date>", DateTime.MaxValue shows
                                    ' plain "Available", and any other future date shows
                                    ' "Available (<date>)".
                                    If elFeatures(kvp).DateOverride < Now() Then
                                        version = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                                        statusinfo = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                                    ElseIf Not elFeatures(kvp).DateOverride.Equals(DateTime.MaxValue) Then
                                        version = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                                        statusinfo = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                                    Else
                                        version = "Available"
                                        statusinfo = "Available"
                                    End If
                                Case Else
                                    version = elGetFeatureStatus(feat)
                                    statusinfo = elGetFeatureStatus(feat)
                            End Select
                        End If
                        'Display Features Status
                        grdFeatures.Rows(myindex).Cells("clStatus").Value = StrConv(version.Replace("NSL", "").Trim, VbStrConv.ProperCase)
                        ShowStatus("Feature Status " & elFeatures(kvp).Name & ": " & statusinfo)
                        myindex += 1
                    Else
                        ' Floating licenses are queried by the dictionary key rather than by Code.
                        ' FEATSTATUS_AUTH here means this client already holds the feature.
                        errn = oShafer.GetFeatureStatus(kvp, feat)
                        If feat <> Shafer.FEATSTATUS.FEATSTATUS_AUTH Then
                            ' When this client does not hold the feature, a checkout is tried only
                            ' to see whether a seat is free; the result is reported, and the
                            ' feature is checked back in just below.
                            errn = oShafer.CheckoutFloatingFeature(elLicenseCode, kvp, feat)
                            If errn <> 0 Then
                                Dim e As Shafer.ErrorCodes = ShaferError
                                Dim error1 As String = ""
                                Shafer.GetErrorMessage(errn, error1)
                                statusinfo = error1
                                version = "Not Available (see log)"
                            Else
                                Select Case feat
                                    Case Shafer.FEATSTATUS.FEATSTATUS_AUTH  'unlocked - usually a concurrent
                                        If elFeatures(kvp).DateOverride < Now() Then
                                            version = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                                            statusinfo = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                                        ElseIf Not elFeatures(kvp).DateOverride.Equals(DateTime.MaxValue) Then
                                            version = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                                            statusinfo = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                                        Else
                                            version = "Available"
                                            statusinfo = "Available"
                                        End If
                                    Case Else
                                        version = "Checked Out by Someone"
                                        statusinfo = elGetFeatureStatus(feat)
                                End Select
                            End If

                            ' Runs on both the success and the error path of the probe checkout,
                            ' so this status check does not keep a seat.
                            errn = oShafer.CheckinFloatingFeature(elLicenseCode, kvp)
                        Else
                            Select Case feat
                                Case Shafer.FEATSTATUS.FEATSTATUS_AUTH
                                    version = "Checked Out By Me"
                                    statusinfo = "Checked Out By Me"
                                Case Else
                                    version = "Checked Out by Someone"
                                    statusinfo = elGetFeatureStatus(feat)
                            End Select
                        End If
                        ' Returning here leaves any later rows without a status.
                        If CancelAndExit Then Return
                        Try
                            'Display Features Status
                            grdFeatures.Rows(myindex).Cells("clStatus").Value = StrConv(version.Replace("NSL", "").Trim, VbStrConv.ProperCase)
                            ShowStatus("Feature Status " & elFeatures(kvp).Name & ": " & statusinfo)
                            myindex += 1
                        Catch ex As Exception
                        End Try

                    End If
                Else
                    grdFeatures.Rows(myindex).Cells("clStatus").Value = "License Not Activated"
                    ShowStatus("Feature Status " & elFeatures(kvp).Name & ":" & "License Not Activated")
                    myindex += 1
                End If

                Application.DoEvents()
                grdFeatures.Refresh()
            Next
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds grdFeatures exactly as LoadInfo does, but reads every status from oShaferPassive by
    ''' feature Code in the standalone style, with no checkouts and no early exit.
    ''' </summary>
    Public Sub PassiveLoadGrid()
        grdFeatures.Rows.Clear()
        grdFeatures.AllowUserToAddRows = False
        grdFeatures.AllowUserToDeleteRows = False
        grdFeatures.AllowUserToOrderColumns = False
        grdFeatures.AllowUserToResizeRows = False
        grdFeatures.RowHeadersVisible = False
        grdFeatures.SelectionMode = DataGridViewSelectionMode.CellSelect
        grdFeatures.ReadOnly = True
        grdFeatures.Columns("clFeature").SortMode = DataGridViewColumnSortMode.NotSortable
        grdFeatures.Columns("clCheck").SortMode = DataGridViewColumnSortMode.NotSortable
        grdFeatures.Columns("clCheck").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdFeatures.Columns("clcheck").HeaderText = CheckoutH
        grdFeatures.Columns("clVersion").SortMode = DataGridViewColumnSortMode.NotSortable
        grdFeatures.Columns("clVersion").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        grdFeatures.Columns("clStatus").SortMode = DataGridViewColumnSortMode.NotSortable
        grdFeatures.Columns("clStatus").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdFeatures.DefaultCellStyle.SelectionBackColor = grdFeatures.DefaultCellStyle.BackColor
        grdFeatures.DefaultCellStyle.SelectionForeColor = grdFeatures.DefaultCellStyle.ForeColor
        grdFeatures.ColumnHeadersDefaultCellStyle.BackColor = SystemColors.Control
        For Each kvp As String In elFeatures.Keys
            Dim name As String = elFeatures(kvp).Name
            Dim rowdata(3) As String
            ' Uses the same seven codes and three-space indent as LoadInfo, so both grids look
            ' alike.
            If name.Contains("GSC") Or name.Contains("NSL") Or name.Contains("SSL") Or name.Contains("XTS") Or name.Contains("APS") Or name.Contains("ANS") Or name.Contains("PFA") Then
                rowdata(1) = name.Insert(0, "   ")
            Else
                rowdata(1) = name
            End If
            rowdata(2) = elFeatures(kvp).Version

            Try
                grdFeatures.Rows.Add(rowdata)
                grdFeatures.Rows(grdFeatures.Rows.Count - 1).Cells("clFeature").Tag = kvp
            Catch ex As Exception
                Common_Mod.ShowMessage(ex)
            End Try
            Application.DoEvents()
            grdFeatures.Refresh()
        Next
        gridinit = True

        '===================Load Status to Features=======================
        Dim feature As String = ""
        Dim statusinfo As String = ""
        Dim myindex As Integer = 0
        ' feat and errn are Integers here, so the Select below compares FEATSTATUS_AUTH against
        ' its numeric value.
        Dim feat As Integer = 0
        Dim errn As Integer = 0
        For Each kvp As String In elFeatures.Keys
            feature = elFeatures(kvp).Version
            If elLicenseActivated Then
                '=================FEATURE STATUS================================================
                'Check Feature Status
                errn = oShaferPassive.GetFeatureStatus(elFeatures.Item(kvp).Code, feat)
                If errn <> 0 Then
                    Dim e As Shafer.ErrorCodes = ShaferError
                    Dim error1 As String = ""
                    Shafer.GetErrorMessage(errn, error1)
                    statusinfo = error1
                    ' Unlike LoadInfo, the grid text does not add "(see log)", although the error
                    ' text is still logged below.
                    feature = "Not Available"
                Else
                    Select Case feat
                        Case Shafer.FEATSTATUS.FEATSTATUS_AUTH  'unlocked - usually a concurrent
                            If elFeatures(kvp).DateOverride < Now() Then
                                feature = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                                statusinfo = "Expired: " & elFeatures(kvp).DateOverride.ToShortDateString()
                            ElseIf Not elFeatures(kvp).DateOverride.Equals(DateTime.MaxValue) Then
                                feature = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                                statusinfo = "Available (" & elFeatures(kvp).DateOverride.ToShortDateString() & ")"
                            Else
                                feature = "Available"
                                statusinfo = "Available"
                            End If
                        Case Else
                            feature = elGetFeatureStatus(feat)
                            statusinfo = elGetFeatureStatus(feat)
                    End Select
                End If
                'Display Features Status
                grdFeatures.Rows(myindex).Cells("clStatus").Value = StrConv(feature.Replace("NSL", "").Trim, VbStrConv.ProperCase)
                ShowStatus("Feature Status " & elFeatures(kvp).Name & ": " & statusinfo)
                myindex += 1
            Else
                grdFeatures.Rows(myindex).Cells("clStatus").Value = "License Not Activated"
                ShowStatus("Feature Status " & elFeatures(kvp).Name & ":" & "License Not Activated")
                myindex += 1
            End If

            Application.DoEvents()
            grdFeatures.Refresh()
        Next
    End Sub

    ''' <summary>
    ''' Needs to run before LoadInfo, because it sets elLicenseActivated and calls
    ''' elInitializeFeatures, both of which LoadInfo reads.
    ''' </summary>
    Public Sub RefreshLicenseInfo()
        ShowStatus("Loading Registration Info...")
        Dim Info As String = ""
        Dim licstatus As Shafer.LicenseStatus
        ' When registration info cannot be loaded, the cache directory is deleted so the next
        ' activation starts over. If deleting fails, the user is told, and the End statement ends
        ' the whole application at once.
        If elLoadRegistrationInfo(Info) Then
            ShowStatus("Loading Registration Info...OK")
        Else
            ShowStatus(Info)
            If Directory.Exists(elCacheDir) Then
                Dim cachedir As New DirectoryInfo(elCacheDir)
                Try
                    cachedir.Delete(True)
                Catch ex As Exception
                    Dim msg2 As String = "There was a problem removing the existing license cache.  Make sure all all other AFT applications are closed and re-run the activation process"
                    Common_Mod.ShowMessage(msg2, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End
                End Try

            End If
        End If
        DisplayRegistrationInfo()
        ShowStatus("Checking License...")

        ' Both branches show the status text with "SOAP" removed and proper-cased, for example
        ' "ACTIVATED" becomes "Activated". They differ only in colour and in the
        ' elLicenseActivated value.
        If elCheckLicenseStatus(licstatus, Info) Then
            txtStatus.Text = StrConv(elGetLicenseStatus(licstatus, Info).ToString.ToUpper.Replace("SOAP", ""), VbStrConv.ProperCase)
            ShowStatus(Info)
            ShowStatus(txtStatus.Text)
            txtStatus.BackColor = ColorGreen
            elLicenseActivated = True
        Else
            txtStatus.Text = StrConv(elGetLicenseStatus(licstatus, Info).ToString.ToUpper.Replace("SOAP", ""), VbStrConv.ProperCase)
            ShowStatus(Info)
            ShowStatus(txtStatus.Text)
            txtStatus.BackColor = ColorRed
            elLicenseActivated = False
            ' The status value -99999 closes the form with a Cancel result. The rest of this
            ' method still runs after Close.
            If licstatus = -99999 Then
                DialogResult = DialogResult.Cancel
                Me.Close()
            End If
        End If

        ' The proxy description may span several lines, so it is split on carriage returns and
        ' each line is logged on its own.
        Dim str As String() = elProxyInfo.Split(vbCr)

        For Each line As String In str
            ShowStatus(line)
        Next
        elInitializeFeatures()
        ShowStatus("RemoteOK: " & elRemoteOK)
        ShowStatus("Virtual Machine: " & elVirtualString)
        ShowStatus("Virtual Code Match: " & elVirtualCodeMatch)
        ShowStatus("Virtual OK: " & elVirtualOK)
        ShowStatus("Use Standalone Features: " & elLicenseStandalone)
        LoadInfo()
        ShowStatus("Refresh Complete")
        ShowStatus("")
    End Sub
    ''' <summary>
    ''' Shows every non-empty cell of the double-clicked row in one message as "column name: value"
    ''' lines. Header clicks (row -1) are ignored.
    ''' </summary>
    Private Sub grd_Info_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdInfo.CellDoubleClick
        If e.RowIndex >= 0 Then
            Dim header As String = ""
            Dim data As String = ""
            For Each cell As DataGridViewCell In grdInfo.Rows(e.RowIndex).Cells
                If cell.Value Is Nothing Then
                Else
                    data = cell.Value.ToString
                    ' Values longer than 50 characters are cut to 50 and "..." is added; the
                    ' result is then cut again at its last space.
                    If data.Length > 50 Then
                        data = data.Substring(0, 50) & "..."
                        If data.LastIndexOf(" ") >= 0 Then data = data.Substring(0, data.LastIndexOf(" "))
                    End If
                    ' Column names are padded to 20 characters and followed by a tab so the values
                    ' line up in the message box.
                    header = header & (cell.OwningColumn.Name & ": ").PadRight(20) & vbTab & data & vbCrLf
                End If
            Next
            Common_Mod.ShowMessage(header, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Colours grdInfo cells as they paint. Column 3 holds the license status, and columns 1 and 2
    ''' are highlighted cyan when they relate to this computer's ID in txtComputerID.
    ''' </summary>
    Private Sub DataGridView1_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grdInfo.CellPainting
        If e.ColumnIndex = 3 And e.RowIndex >= 0 Then   'Licstatus
            ' Only the exact text "ACTIVATED" gives green; every other value, including an empty
            ' one, gives red.
            If e.Value = "ACTIVATED" Then
                e.CellStyle.BackColor = ColorGreen
                e.CellStyle.SelectionBackColor = ColorGreen
            Else
                e.CellStyle.BackColor = ColorRed
                e.CellStyle.SelectionBackColor = ColorRed
            End If
        End If
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then   'Primary Computer ID
            If e.Value = txtComputerID.Text Then
                e.CellStyle.BackColor = Color.Cyan
                e.CellStyle.SelectionBackColor = Color.Cyan

            Else
                e.CellStyle.BackColor = Color.GhostWhite
                e.CellStyle.SelectionBackColor = Color.GhostWhite
            End If
        End If

        If e.ColumnIndex = 2 And e.RowIndex >= 0 Then   'Backup Computer ID
            ' Column 2 is coloured from the row's first cell, not from its own value.
            If grdInfo.Rows(e.RowIndex).Cells(0).Value = txtComputerID.Text Then
                e.CellStyle.BackColor = Color.Cyan
                e.CellStyle.SelectionBackColor = Color.Cyan

            Else
                e.CellStyle.BackColor = Color.GhostWhite
                e.CellStyle.SelectionBackColor = Color.GhostWhite
            End If
        End If
        ' Selection text stays black so it remains readable on any of the background colours set
        ' above.
        e.CellStyle.SelectionForeColor = Color.Black

    End Sub
    ''' <summary>
    ''' Refreshes everything through RefreshLicenseInfo, showing any exception in a message.
    ''' ActionEnd runs in Finally whether the refresh succeeds or throws.
    ''' </summary>
    Private Sub cmd_Refresh_Click(sender As Object, e As EventArgs)
        Try
            RefreshLicenseInfo()
        Catch ex As Exception
            Common_Mod.ShowMessage(ex)
        Finally
            ActionEnd()
        End Try

    End Sub
    ''' <summary>
    ''' Locks the whole form and shows a wait cursor while a check-column click is handled, and
    ''' unlocks it in Finally even if the handler throws, since exceptions are swallowed.
    ''' </summary>
    Private Sub grd_Features_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles grdFeatures.CellContentClick
        Try
            Cursor = Cursors.WaitCursor
            EnableStuff(Me, False)
            ' Only content clicks in column 0 of a data row act. The row index and
            ' CheckState.Indeterminate go to CheckInOutFeature, and header clicks (row -1) do
            ' nothing.
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                CheckInOutFeature(e.RowIndex, CheckState.Indeterminate)
            ElseIf e.RowIndex = -1 Then
            End If
        Catch ex As Exception
        Finally
            Cursor = Cursors.Default
            EnableStuff(Me, True)
        End Try
    End Sub
End Class
