''' <summary>
''' Fills the File &amp; Backup options tab from ComponentData.GeneralPref when the control loads,
''' and lets the user change the backup folder shown in a label. Three combo boxes get fixed choices
''' before the stored values are selected by matching their text. Each check box handler enables or
''' disables its minutes combo and label, and when checked it also selects a fixed default. The load
''' code therefore runs each handler before selecting the stored minutes. The marker text "**Using
''' Default Folder**" stands for an empty location and is compared by exact text.
''' </summary>
Friend Class OptionsFileBackup_UC

    Private Sub OptionsFileBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call CommonControls.SetFonts(Me)
        Call LoadOptionsFileBackup()
    End Sub


    Private Sub LoadOptionsFileBackup()
        ' Purpose : populate Options File & Backup tab controls

        Dim i As Integer
        Dim EditHasSel As Boolean

        ' Backup and Recovery Files
        With CMB_NumBackups
            .BindStart()
            ' Gives eleven entries, 0 to 10, so a stored count of zero can be selected.
            For i = 0 To 10
                Call .RENVEVIAListAdd(ToSTR(i), -1)
            Next
            .BindEnd()
        End With

        With CMB_AutoSaveTime
            .BindStart()
            ' Gives 1 to 9, then 10, 15 … 60, which is 20 entries in all; a stored value such as
            ' 12 has no matching entry.
            For i = 1 To 9
                Call .RENVEVIAListAdd(ToSTR(i), -1)
            Next
            For i = 10 To 60 Step 5
                Call .RENVEVIAListAdd(ToSTR(i), -1)
            Next
            .BindEnd()
        End With

        With CMB_RecoveryMinutes
            .BindStart()
            ' Gives twelve entries: 5, 10 … 60.
            For i = 5 To 60 Step 5
                Call .RENVEVIAListAdd(ToSTR(i), -1)
            Next
            .BindEnd()
        End With

 
        With ComponentData.GeneralPref
            ' Backup and Recovery Files
            EditHasSel = CommonControls.Change_ComboBox_ListIndex(CMB_NumBackups, ToSTR(.NumBackups), False, False, False)

            If .AutoSave Then
                CHK_AutoSave.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_AutoSave.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' Called directly because setting CheckState to the value it already has raises no
            ' CheckedChanged, so the enabled state would not be refreshed. The handler selects
            ' "10" when checked, so the next line must come after it to restore the stored
            ' minutes.
            CHK_AutoSave_CheckStateChanged(CHK_AutoSave, New System.EventArgs())
            EditHasSel = CommonControls.Change_ComboBox_ListIndex(CMB_AutoSaveTime, ToSTR(.AutoSaveMinutes), False, False, False)

            If .RecoveryFileEnabled Then
                CHK_RecoveryFile.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                CHK_RecoveryFile.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            ' Same order as for auto save: the handler selects "5" when checked, and the stored
            ' minutes are selected afterwards.
            CHK_RecoveryFile_CheckedChanged(CHK_RecoveryFile, New System.EventArgs())
            EditHasSel = CommonControls.Change_ComboBox_ListIndex(CMB_RecoveryMinutes, ToSTR(.RecoveryFileMinutes), False, False, False)

            ' An empty location is shown as the marker text, which the browse button later checks
            ' for.
            If EmptyString(.BackupLocation) Then
                LBL_FileBackupLocationPath.Text = "**Using Default Folder**"
            Else
                LBL_FileBackupLocationPath.Text = .BackupLocation
            End If

            If ComponentData.GeneralPref.FilesInUnicode Then
                OPT_FileEncodingUnicode.Checked = True
            Else
                OPT_FileEndodingDefault.Checked = True
            End If
        End With

    End Sub

    Private Sub CHK_AutoSave_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_AutoSave.CheckedChanged
        ' Purpose: enable/disable auto save minutes combobox based on check state
        Dim EditHasSel As Boolean

        If CHK_AutoSave.CheckState = CheckState.Checked Then
            ' Enable auto save minutes combobox
            CMB_AutoSaveTime.Enabled = True
            ' Checking the box by hand always resets the interval to 10, dropping any earlier
            ' choice.
            EditHasSel = CommonControls.Change_ComboBox_ListIndex(CMB_AutoSaveTime, "10", False, False, False)
            LBL_Mins.Enabled = True
        Else
            ' Disable auto save minutes combobox
            CMB_AutoSaveTime.Enabled = False
            LBL_Mins.Enabled = False
        End If

    End Sub

    Private Sub CHK_RecoveryFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_RecoveryFile.CheckedChanged
        ' Purpose: enable/disable recovery minutes combobox based on check state
        Dim EditHasSel As Boolean

        If CHK_RecoveryFile.CheckState = CheckState.Checked Then
            ' Enable recovery minutes combobox
            CMB_RecoveryMinutes.Enabled = True
            ' Checking the box by hand always resets the interval to 5.
            EditHasSel = CommonControls.Change_ComboBox_ListIndex(CMB_RecoveryMinutes, "5", False, False, False)
            LBL_Recovery.Enabled = True
        Else
            ' Disable recovery minutes combobox
            CMB_RecoveryMinutes.Enabled = False
            LBL_Recovery.Enabled = False
        End If

    End Sub


    Private Sub BTN_FileBackupLocation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_FileBackupLocation.Click
        ' Purpose:      Show Folder Browser Dialog to allow user to select Backup/Recovery File Path
        Dim FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

        If EXE_Mode Then
            ' Only in EXE_Mode are errors from the dialog code below ignored, so a failure leaves
            ' the label as it was.
            On Error Resume Next
        End If

        FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog

        ' Start from the current backup folder if one is set.
        If LBL_FileBackupLocationPath.Text <> "**Using Default Folder**" Then
            FolderBrowserDialog1.SelectedPath = LBL_FileBackupLocationPath.Text
        Else
            ' With the default marker shown, an empty path lets the dialog open at its own
            ' starting folder.
            FolderBrowserDialog1.SelectedPath = ""
        End If
        FolderBrowserDialog1.Description = "Backup and Recovery File Location"

        ' Show the FolderBrowserDialog.
        If FolderBrowserDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' On Cancel the label keeps its old text. Surrounding spaces are trimmed from the
            ' chosen path.
            LBL_FileBackupLocationPath.Text = FolderBrowserDialog1.SelectedPath.Trim
        End If


    End Sub

    ''' <summary>
    ''' Sets the marker text, which the load code uses for an empty location.
    ''' </summary>
    Private Sub BTN_FileBackupDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_FileBackupDefault.Click
        ' Purpose:      Set Backup/Recovery File Path to default
        LBL_FileBackupLocationPath.Text = "**Using Default Folder**"

    End Sub
End Class
