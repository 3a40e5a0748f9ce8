Friend Class OptionsFileLocations_UC

  Private Sub OptionsFileLocations_Load(sender As Object, e As EventArgs) Handles Me.Load
    Call SetFonts(Me)
    Call LoadOptionsFileLocations()
    ' Below complexity level 100 all three group boxes show; at 100 or above the library search
    ' box is hidden.
    If ComplexityLevel < 100 Then

    Else
      '-- Hide the database search group box
      FRM_DatabaseSearch.Visible = False
      FRM_ConfigFileBackup.Top = FRM_DatabaseSearch.Top
    End If
  End Sub

  ''' <summary>
  ''' Copies GeneralPref's 1-based folder arrays into the three lists; a count of zero leaves that
  ''' list empty.
  ''' </summary>
  Private Sub LoadOptionsFileLocations()

    With GeneralPref
      Dim i As Integer

      '-- Load the default file locations
      LST_DefaultFileLocations.BindStart()
      For i = 1 To .NumDefaultFolders
        LST_DefaultFileLocations.RENVEVIAListAdd(.DefaultFolders(i), -1)
      Next
      LST_DefaultFileLocations.BindEnd()

      ' With stored folders, the entry matching the active DefaultFolder is selected, as the group
      ' label asks the user to pick one.
      If .NumDefaultFolders > 0 Then
        LST_DefaultFileLocations.SelectedIndex = Find_ListBox_ListIndex(LST_DefaultFileLocations, .DefaultFolder, False, False)
      ElseIf Not EmptyString(.DefaultFolder) Then
        LST_DefaultFileLocations.RENVEVIAListAdd(.DefaultFolder, -1)
      End If

      '-- Load the database search locations and additional database locations for this session
      LST_DatabaseLocations.BindStart()
      For i = 1 To .NumDatabaseLocations
        LST_DatabaseLocations.RENVEVIAListAdd(.DatabaseLocations(i), -1)
      Next
      LST_DatabaseLocations.BindEnd()

      '-- Load the backup folder locations
      LST_ConfigFileBackupLocations.BindStart()
      For i = 1 To .NumConfigFileLocations
        LST_ConfigFileBackupLocations.RENVEVIAListAdd(.ConfigFileLocations(i), -1)
      Next
      LST_ConfigFileBackupLocations.BindEnd()

    End With

  End Sub

#Region "Managing the File Locations"
  Private Sub BTN_BrowseFileLocations_Click(sender As Object, e As EventArgs) Handles BTN_BrowseFileLocations.Click
    ' Errors in this handler are ignored only in EXE_Mode; otherwise they are raised.
    If EXE_Mode Then
      On Error Resume Next
    End If

    Dim CurIndex As Integer    'Current index of list box selection
    Dim FolderSelection As String
    Dim FileBrowser As FolderBrowserDialog

    ' Taken before the dialog opens so the previous active choice can be restored after BindEnd
    ' rebinds the list.
    CurIndex = LST_DefaultFileLocations.SelectedIndex

    '-- Direct the user to pick a file location
    FileBrowser = New FolderBrowserDialog
    FileBrowser.SelectedPath = FolderSelection

    FileBrowser.Description = "Default Model File Location"

    '-- Add a new item to the list of file locations
    If FileBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      FolderSelection = FileBrowser.SelectedPath
      ' The same path is never added twice.
      If Not ItemIsInList(LST_DefaultFileLocations, FolderSelection) Then
        LST_DefaultFileLocations.RENVEVIAListAdd(FolderSelection.Trim, -1)
        LST_DefaultFileLocations.BindEnd()
        If CurIndex >= 0 Then
          LST_DefaultFileLocations.SelectedIndex = CurIndex
        Else
          ' If nothing was selected before, the first entry becomes active, so the default list
          ' always has a selection after an add.
          LST_DefaultFileLocations.SelectedIndex = 0
        End If
      End If
    End If

  End Sub

  Private Sub BTN_DeleteFileLocations_Click(sender As Object, e As EventArgs) Handles BTN_DeleteFileLocations.Click
    If EXE_Mode Then
      On Error Resume Next
    End If

    With LST_DefaultFileLocations
      ' With no selection SelectedIndex is -1, so nothing is removed.
      If .SelectedIndex >= 0 Then
        '-- Remove the selected file location
        .RENVEVIAList.RemoveAt(.SelectedIndex)
      End If
    End With
  End Sub

  ''' <summary>
  ''' The designer starts each delete button disabled; this keeps it in step with the selection.
  ''' </summary>
  Private Sub LST_DefaultFileLocations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DefaultFileLocations.SelectedIndexChanged
    '-- Enable the delete option if the selection is valid
    BTN_DeleteFileLocations.Enabled = (LST_DefaultFileLocations.SelectedIndex >= 0)
  End Sub
#End Region

#Region "Managing the Database Search Locations"
  Private Sub BTN_BrowseDatabase_Click(sender As Object, e As EventArgs) Handles BTN_BrowseDatabase.Click
    If EXE_Mode Then
      On Error Resume Next
    End If

    Dim FolderSelection As String
    Dim FileBrowser As FolderBrowserDialog

    '-- Direct the user to pick a database search folder
    FileBrowser = New FolderBrowserDialog
    FileBrowser.SelectedPath = FolderSelection

    FileBrowser.Description = "Default Library Search Location"

    '-- Add a new item to the list of database locations
    If FileBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      FolderSelection = FileBrowser.SelectedPath
      ' Every library folder is searched, so no entry needs reselecting after an add.
      If Not ItemIsInList(LST_DatabaseLocations, FolderSelection) Then
        LST_DatabaseLocations.RENVEVIAListAdd(FolderSelection.Trim, -1)
      End If
    End If

  End Sub

  Private Sub BTN_DeleteDatabase_Click(sender As Object, e As EventArgs) Handles BTN_DeleteDatabase.Click
    If EXE_Mode Then
      On Error Resume Next
    End If

    With LST_DatabaseLocations
      If .SelectedIndex >= 0 Then
        '-- Remove the selected file location
        .RENVEVIAList.RemoveAt(.SelectedIndex)
      End If
    End With
  End Sub

  Private Sub LST_DatabaseLocations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DatabaseLocations.SelectedIndexChanged
    '-- Enable the delete option if the selection is valid
    BTN_DeleteDatabase.Enabled = (LST_DatabaseLocations.SelectedIndex >= 0)
  End Sub
#End Region

#Region "Managing the Backup Folder Locations"
  Private Sub BTN_BrowseBackupLocations_Click(sender As Object, e As EventArgs) Handles BTN_BrowseConfigFileLocations.Click
    If EXE_Mode Then
      On Error Resume Next
    End If

    Dim FolderSelection As String
    Dim FileBrowser As FolderBrowserDialog

    '-- Direct the user to pick a backup folder
    FileBrowser = New FolderBrowserDialog
    FileBrowser.SelectedPath = FolderSelection

    FileBrowser.Description = "File Backup Location"

    '-- Add a new item to the list of backup locations
    If FileBrowser.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      FolderSelection = FileBrowser.SelectedPath
      ' Every backup folder is used, so no active entry is chosen here.
      If Not ItemIsInList(LST_ConfigFileBackupLocations, FolderSelection) Then
        LST_ConfigFileBackupLocations.RENVEVIAListAdd(FolderSelection.Trim, -1)
      End If
    End If

  End Sub

  Private Sub BTN_DeleteBackupLocations_Click(sender As Object, e As EventArgs) Handles BTN_DeleteConfigFileLocations.Click
    If EXE_Mode Then
      On Error Resume Next
    End If

    With LST_ConfigFileBackupLocations
      If .SelectedIndex >= 0 Then
        '-- Remove the selected file location
        .RENVEVIAList.RemoveAt(.SelectedIndex)
      End If
    End With
  End Sub

  Private Sub LST_BackUpLocations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_ConfigFileBackupLocations.SelectedIndexChanged
    '-- Enable the delete option if the selection is valid
    BTN_DeleteConfigFileLocations.Enabled = (LST_ConfigFileBackupLocations.SelectedIndex >= 0)
  End Sub
#End Region

End Class
