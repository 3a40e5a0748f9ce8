' Keeps a rotating set of numbered backup copies of the project file and a single recovery file,
' both stored beside the project or in GeneralPref.BackupLocation when that is set. The recovery
' path is built the same way in four methods, so those must stay in step.
' CreateOrUpdateRecoveryFile writes the recovery file through SaveBuildFile, and
' RecoveryFileExists checks for it. UseRecoveryFile then swaps it in for the project file, keeps
' the old file under an "(Original) " name, and deletes the recovery copy. Failures are reported
' in message boxes rather than raised to the caller.
Option Compare Text

Partial Module FileIO_Mod

  Friend Sub BackupModelFile()
    Try
      If Not FileExists(ProjectPathName) Then
        Exit Sub
      End If
      ' A backup count of zero turns backups off.
      If GeneralPref.NumBackups = 0 Then
        Exit Sub
      End If
      Dim savePath As String
      Dim saveExtension As String = ".bakA-"
      Dim s0 As String
      Dim s1 As String
      Dim s2 As String
      If Not EmptyString(GeneralPref.BackupLocation) Then
        savePath = GeneralPref.BackupLocation & "\" & IO.Path.GetFileNameWithoutExtension(ProjectName)
      Else
        savePath = ProjectPathNameNoExt()
      End If
      ' Slots use three-digit numbers. With NumBackups = 3, "x.bakA-003" is deleted first. The
      ' loop then moves 002 to 003 and 001 to 002, and the current file is copied to 001.
      s0 = savePath & saveExtension & Format(GeneralPref.NumBackups, "00#")
      If FileExists(s0) Then
        Kill(s0)
      End If
      Dim i As Integer
      ' The loop runs from high to low so that each rename targets a slot that has already been
      ' freed.
      For i = GeneralPref.NumBackups - 1 To 1 Step -1
        s1 = savePath & saveExtension & Format(i, "00#")
        If FileExists(s1) Then
          s2 = savePath & saveExtension & Format(i + 1, "00#")
          Rename(s1, s2)
        End If
      Next
      s2 = savePath & saveExtension & Format(1, "00#")
      FileCopy(ProjectPathName, s2)
    Catch ex As Exception
      ShowMessage("An error occurred creating a backup of the model file.", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Err.Clear()
    End Try
  End Sub

  Friend Sub CreateOrUpdateRecoveryFile()
    Try
      ' The name is trimmed and upper-cased before the comparison, so any casing of Untitled skips
      ' the save.
      If ToUpperAFT(ProjectName).Trim = "UNTITLED" Then
        Exit Sub
      End If
      SaveStatus = SaveStateEnum.Started
      Dim s1 As String = ProjectPathNameNoExt() & GetRecoveryExtenstion()
      If Not EmptyString(GeneralPref.BackupLocation) Then
        s1 = GeneralPref.BackupLocation & "\" & IO.Path.GetFileNameWithoutExtension(ProjectName) & GetRecoveryExtenstion()
      End If
      ' The saved flag is captured and restored around the save, so writing a recovery file leaves
      ' the model's saved state as it was.
      Dim s2 As ModelSaveFlagEnum = ModelSavedFlag
      SaveBuildFile(0, 0, True, False, False, s1)
      ModelSavedFlag = s2
    Catch ex As Exception
      ShowMessage("An error occurred creating or updating the recovery file.", MessageBoxButtons.OK, MessageBoxIcon.Error, , , , , MessageBoxOptions.DefaultDesktopOnly)
      Err.Clear()
      ' After a failed write, any recovery file at that path is removed.
      DeleteRecoveryFile()
    End Try

  End Sub

  Friend Sub DeleteRecoveryFile()
    Dim s As String = ProjectPathNameNoExt() & GetRecoveryExtenstion()
    If Not EmptyString(GeneralPref.BackupLocation) Then
      s = GeneralPref.BackupLocation & "\" & IO.Path.GetFileNameWithoutExtension(ProjectName) & GetRecoveryExtenstion()
    End If
    If FileExists(s) Then
      Try
        Kill(s)
      Catch ex As Exception
        ShowMessage("An error occurred attempting to delete the recovery file. It is likely that the file is open in another process.", MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Try
    End If
  End Sub

  Friend Function RecoveryFileExists() As Boolean
    Dim s As String = ProjectPathNameNoExt() & GetRecoveryExtenstion()
    If Not EmptyString(GeneralPref.BackupLocation) Then
      s = GeneralPref.BackupLocation & "\" & IO.Path.GetFileNameWithoutExtension(ProjectName) & GetRecoveryExtenstion()
    End If
    Return FileExists(s)
  End Function

  Friend Sub UseRecoveryFile()
    Dim recoveryFile As String = ProjectPathNameNoExt() & GetRecoveryExtenstion()
    If Not EmptyString(GeneralPref.BackupLocation) Then
      recoveryFile = GeneralPref.BackupLocation & "\" & IO.Path.GetFileNameWithoutExtension(ProjectName) & GetRecoveryExtenstion()
    End If
    Dim projectFile As String = ProjectPathNameNoExt()
    Dim aryString As String() = ProjectPathName.Split("."c)
    Dim projectExt As String = aryString(aryString.Length - 1)
    Dim originalFile As String = ProjectPathName
    Dim renamedFile As String = "(Original) " & ProjectName
    ' Scans back to the last backslash to get the folder. For "C:\m\a.aro", i stops at 4, giving
    ' "C:\m\(Original) a.aro".
    Dim i As Integer = originalFile.Length - 1
    Do While originalFile.Substring(i, 1) <> "\"
      i = i - 1
    Loop
    Dim renamedPath As String = originalFile.Substring(0, i + 1) & renamedFile
    If FileExists(renamedPath) Then
      Kill(renamedPath)
    End If
    ' RenameFile takes only the new file name, not a full path.
    My.Computer.FileSystem.RenameFile(ProjectPathName, renamedFile)
    FileCopy(recoveryFile, ProjectPathName)
    DeleteRecoveryFile()
    OutputFilePathName = ""
  End Sub

  Friend Function GetRecoveryExtenstion() As String
    Dim result As String
    ' Any other app type leaves result unset, so Nothing is returned.
    Select Case GetAppNumber("")
      Case TypeOfApp_Enum.Fathom
        result = ".Recv-FTH"
      Case TypeOfApp_Enum.Aro
        result = ".Recv-ARO"
      Case TypeOfApp_Enum.Impact
        result = ".Recv-IMP"
      Case TypeOfApp_Enum.Triad
        result = ".Recv-XTR"
    End Select
    Return result
  End Function

  Friend Function ProjectPathNameNoExt() As String
    Dim pname As String = ProjectPathName
    ' Cuts the path at the first ".aro", so "C:\m\pipe.aro" becomes "C:\m\pipe". A path without
    ' ".aro" is returned whole, extension included.
    Dim pos As Integer = pname.IndexOf(".aro")
    If pos > 0 Then
      Return pname.Substring(0, pos)
    Else
      Return pname
    End If
  End Function

End Module
