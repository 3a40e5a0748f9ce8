' Adds scenarios to the manager and loads every scenario's data from an open project file.
' AddScenario rejects a path that is already used, ignoring case, unless told to force it. It then
' appends a Scenario to the 1-based array, maps the path to its index and registers the path in
' the hierarchy dictionary, where each ancestor lists all of its descendants. ReadAllScenarios
' first decides from the source application number and version whether the file must be converted.
' It then reads each scenario's sections from FileNum in a fixed sequence, where only a failed
' core section aborts the load. Post-processing follows: joint conversion, sizing import, building
' per-scenario structures, tag registers and group setup, with the saved-model flag kept
' unchanged.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms

Partial Friend Class ScenarioManager

  ''' <summary>
  ''' Returns 0 on success, -1 when the path is already used (after warning the user), and 1 when an
  ''' error is caught in EXE_Mode. ForceAddingName skips only the duplicate check, not the
  ''' dictionary insert.
  ''' </summary>
  Friend Function AddScenario(ByRef NewName$, ByRef NewPath$, ByRef ParentPath$, Optional ByRef NewNotes As String = "", Optional ByRef DisconnectedScenarioFlag As Integer = 0, Optional ByRef NewBatch As Boolean = False, Optional ByRef ForceAddingName As Boolean = False, Optional TempReadOnlyFlag As Integer = 0, Optional TempScenarioType As Integer = 0, Optional ReadingFromFile As Boolean = False, Optional ScenarioLayerPresetID As Integer = 0) As Integer
    ' When EXE_Mode is False no handler is installed, so runtime errors propagate to the caller as
    ' exceptions instead of returning 1.
    If EXE_Mode Then On Error GoTo ERRHandler
    Dim Msg As System.Text.StringBuilder
    Dim tempScenarioName As String

    AddScenario = 0

    'Don't allow adding scenarios with duplicate names
    If Not ForceAddingName Then 'Number added to folder upon SaveAs
      ' The check compares full paths, not bare names, and upper-cases both sides so it is
      ' case-insensitive whatever comparer the dictionary uses. For example, an existing
      ' "Base\Case A" rejects a NewPath of "base\case a", though the message quotes NewName.
      For Each tempScenarioName In mvarScenarioNameIndexDictionary.Keys.ToList
        If tempScenarioName.ToUpper = NewPath.ToUpper Then
          Msg = New System.Text.StringBuilder
          Msg.AppendLine("The scenario name """ & NewName & """ cannot be used because another child scenario has that name. Note that names are not case-sensitive.")
          Msg.AppendLine()
          Msg.AppendLine("Please choose another name.")
          ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, , HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, vbNullString)
          AddScenario = -1
          Exit Function
        End If
      Next
    End If

    ' Scenarios are stored from index 1 upward, and the array grows by one slot per call. With 3
    ' scenarios, the new one lands at index 4 and the count becomes 4.
    mvarNumScenarios = mvarNumScenarios + 1
    ReDim Preserve mvarScenario(mvarNumScenarios)
    mvarScenario(mvarNumScenarios) = New Scenario
    With mvarScenario(mvarNumScenarios)
      .Name = NewName
      .FullPath = NewPath
      .Parent = ParentPath
      .Notes = NewNotes
      .DisconnectedFlag = DisconnectedScenarioFlag
      .IncludeInBatchFile = NewBatch
      .ReadOnlyScenarioFlag = TempReadOnlyFlag
      .ScenarioTypeFlag = TempScenarioType
      .ScenarioLayerPresetID = ScenarioLayerPresetID
    End With
    ' Dictionary.Add throws on an existing key. A forced add whose path is already present
    ' therefore reaches the error handler after the array has already grown.
    mvarScenarioNameIndexDictionary.Add(NewPath, mvarNumScenarios)
    ' Runs after the index entry exists, because the hierarchy step looks the new path up by index
    ' to find its parent.
    AddRootScenarioToHeirarchyDictionary(NewPath, ReadingFromFile)
    Exit Function

ERRHandler:
    ' Err.Description is shown to the user, and the return value 1 tells the caller the add did
    ' not complete.
    ShowMessage("Error in AddScenario." & vbNewLine & vbNewLine & Err.Description) : AddScenario = 1
  End Function

  ''' <summary>
  ''' Every scenario path gets its own key, even if it has no descendants yet. When ReadingFromFile
  ''' is True, only that key is created and no ancestor lists are touched here.
  ''' </summary>
  Private Sub AddRootScenarioToHeirarchyDictionary(RootPath As String, ByVal ReadingFromFile As Boolean)
    Dim RootScenarioIndex As Integer

    If Not mvarScenarioHierarchyDictionary.ContainsKey(RootPath) Then
      mvarScenarioHierarchyDictionary.Add(RootPath, New List(Of String))
    End If

    If Not ReadingFromFile Then
      RootScenarioIndex = GetScenarioIndex(RootPath)

      ' Root scenarios have an empty Parent and so receive only their own entry. Ancestor
      ' registration needs both an index above 0 and a non-empty Parent.
      If RootScenarioIndex > 0 AndAlso Scenario(RootScenarioIndex).Parent <> vbNullString Then
        AddDescendantsToHeirarchyDictionary(Scenario(RootScenarioIndex).Parent, Scenario(RootScenarioIndex).FullPath)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Walks up the parent chain, adding DescendantPath to the list of every ancestor. Example: with
  ''' A as root, B as a child of A and C as a child of B, adding C puts C in B's list, then in A's
  ''' list. The walk stops because A.Parent is empty.
  ''' </summary>
  Private Sub AddDescendantsToHeirarchyDictionary(ParentPath As String, DescendantPath As String)
    If ParentPath <> vbNullString Then
      'ParentPath and DescendantPath are both full paths
      If Not mvarScenarioHierarchyDictionary.ContainsKey(ParentPath) Then
        mvarScenarioHierarchyDictionary.Add(ParentPath, New List(Of String))
      End If

      ' Guards against listing the same descendant twice when a path is registered more than once.
      If Not mvarScenarioHierarchyDictionary(ParentPath).Contains(DescendantPath) Then
        mvarScenarioHierarchyDictionary(ParentPath).Add(DescendantPath)
      End If

      ' The parent's path must already be a key in the name index dictionary. Otherwise the lookup
      ' throws before the next level is reached.
      AddDescendantsToHeirarchyDictionary(mvarScenario(mvarScenarioNameIndexDictionary(ParentPath)).Parent, DescendantPath)
    End If
  End Sub

  ''' <summary>
  ''' Returns 0 on success. It returns appErrOpeningProjectFile when the user declines conversion,
  ''' cancels it, or an error is caught, and -1 when a scenario section fails to read.
  ''' </summary>
  Friend Function ReadAllScenarios( _
      ByRef FileNum As Integer, _
      ByRef OrigFileAppNum As appNumbers, _
      ByRef OrigFileVer As Single) As Integer

    If EXE_Mode Then On Error GoTo ERRHandler

    Dim X As Integer, H As Integer, R As Integer, Msg As String, subname As String
    Dim retest As Boolean, convAns As DialogResult
    Dim NewVer As Boolean, convFile As Boolean
    Dim ModelSavedFlagStored As ModelSaveFlagEnum
    Dim oldFileVers As Boolean
    Dim bakExt As String

    ReadAllScenarios = 0

    '-------------------------------------------------------------
    ' IF this is an ARROW file, check the version #. If the version number is less than
    ' the version number of this app, then we need to convert the file. Conversion
    ' includes adding the Scenario data to the necessary arrays, and creating a folder
    ' which holds the serparate scenario data files. After the conversion, the original
    ' ARROW file will not have a scenario heading in it.
    'OrigFileAppNum holds the previous app number... it will not equal appNumberArrow if this
    'is a conversion
    '-------------------------------------------------------------

    retest = False
    convFile = False

    ' Arrow files at or above the running version, or at version 5 or later, are read as they are.
    ' Every other combination is converted: for example, an Arrow 4 file or any file from another
    ' application.
    If OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer >= GetAppVersion() Then
      '>>>>> The file was made in a newer version of Arrow, and doesn't need to
      'be converted... it's current. There is no reason to convert it, so just continue
      'loading it, and don't update the version (or do any other conversion things)
      NewVer = False
    ElseIf OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer >= 5 Then
      NewVer = False
    Else
      ' The backup extension carries the source version formatted with "##", so version 4 gives
      ' ".bak_A4".
      bakExt = ".bak_A" & OrigFileVer.ToString("##")

      ' Batch conversion goes straight to backup and conversion with no prompt.
      If BatchFlagConvertFiles Then
        '>>>>> Skip the message and continue converting the file
      Else
        '>>>>> Send MsgBox asking user if they want to continue with the conversion.
        If (OrigFileVer <= 7 And OrigFileAppNum = appNumbers.appNumberFathom) _
          Or (OrigFileVer <= 4 And OrigFileAppNum = appNumbers.appNumberArrow) _
          Or (OrigFileVer <= 4 And OrigFileAppNum = appNumbers.appNumberImpulse) Then
          ' Older versions are shown with one decimal place, so Fathom 6.5 reads "6.5" and Arrow 4
          ' reads "4.0". Other sources show a whole number.
          Msg = ProjectName & " was built in " & GetAppNameFromNumber(OrigFileAppNum) & " " & OrigFileVer.ToString("##.0") & " and must be updated before it can be opened."
        Else
          Msg = ProjectName & " was built in " & GetAppNameFromNumber(OrigFileAppNum) & " " & OrigFileVer.ToString("##") & " and must be updated before it can be opened."
        End If
        Msg = Msg & vbNewLine & vbNewLine & _
            "A copy of the original file will be created with the extension '" & bakExt & "'."
        Msg = Msg & vbNewLine & vbNewLine & _
                          "Do you want to continue and open the file?"

        ' Answering No returns before any backup is made or any data is converted.
        convAns = ShowMessage(Msg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, , HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1)
        If convAns = DialogResult.No Then
          'Dont continue opening this file
          Return appErrorCodes.appErrOpeningProjectFile
        End If
      End If
      'Copy the project file so we make a backup version before upgrading
      FileCopy(ProjectPathName, ProjectPathNameNoExt() & bakExt)

      'Mark that a backup was created for the file
      BackupCreated = True

      ' The cancel form is shown modelessly, and DoEvents lets it paint before the long conversion
      ' call blocks the UI thread.
      FormCancelGlobal = New Cancel_Form
      FormCancelGlobal.ShowFileConversion(ProjectName)
      FormCancelGlobal.Show()
      Application.DoEvents()

      '>>>>> Read in and convert all the information from the file - prepare the file so it can be read in by
      'the newer version of Arrow. Create scenarios as necessary
      ReadAndConvertAllScenarios(FileNum, OrigFileAppNum, OrigFileVer)

      'Cancel stops the Model Update process
      If FormCancelGlobal.DialogResult = DialogResult.Cancel Then
        ' The form's DialogResult is checked only after the conversion call returns, and Cancel
        ' abandons the whole load.
        FormCancelGlobal.Close()
        Return appErrorCodes.appErrOpeningProjectFile
      Else
        FormCancelGlobal.Close()
        'The file has been UPDATED (converted) to the current version
        NewVer = True
        ' After conversion, NewVer skips the junction and pipe headings below, and retest discards
        ' any archive data instead of reading it.
        convFile = True
        retest = True
      End If
    End If

    ' Refreshes DisplayInterval before the loop uses it as a divisor.
    UpdateDisplayInterval()

    For X = 1 To mvarNumScenarios
      ' Status text is only refreshed on every DisplayInterval-th scenario: with an interval of 5,
      ' on scenarios 5, 10, 15 and so on.
      UpdateStatusDisplay = X Mod DisplayInterval = 0
      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Library Connections")
      ' Each reader leaves subname empty on success or sets it to the failing part's name. Any
      ' non-empty value jumps to ScenarioReadFailure and stops reading all remaining scenarios.
      mvarScenario(X).ReadScenarioDBConnections(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Solution Control")
      mvarScenario(X).ReadScenarioSettings(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Transient Control")
      mvarScenario(X).ReadScenarioTransientControl(FileNum, X, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Fluid Data")
      mvarScenario(X).ReadScenarioFluids_Arrow(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Output Parameters")
      mvarScenario(X).ReadScenarioOutput(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Visual Report Parameters")
      mvarScenario(X).ReadScenarioVRControl(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Sizing Control")
      mvarScenario(X).ReadScenarioOptControl(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      ' Cost settings are read only for these sources and versions: Fathom 6 or later, Mercury
      ' above 5, any PSIM file, and Arrow or Titan 4 or later. Any other application number skips
      ' the section.
      oldFileVers = False
      Select Case OrigFileAppNum
        Case appNumbers.appNumberFathom
          If OrigFileVer >= 6 Then
            oldFileVers = True
          End If
        Case appNumbers.appNumberMercury
          If OrigFileVer > 5 Then
            oldFileVers = True
          End If
        Case appNumbers.appNumberPSIM
          oldFileVers = True
        Case appNumbers.appNumberArrow
          If OrigFileVer >= 4 Then
            oldFileVers = True
          End If
        Case appNumbers.appNumberTitan
          If OrigFileVer >= 4 Then
            oldFileVers = True
          End If
      End Select
      ' Still inside the per-scenario read sequence, so a failure here aborts the load like the
      ' sections before it.
      If oldFileVers Then
        FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Cost Settings")
        mvarScenario(X).ReadScenarioCostSettings(FileNum, X, subname)
        If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure
      End If

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- GSC Control")
      mvarScenario(X).ReadScenarioGSCControl(FileNum, X, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Excel Export Apply")
      mvarScenario(X).ReadScenarioExcelExportApply(FileNum, X, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Group Settings")
      mvarScenario(X).ReadScenarioGroupSettings(FileNum, X, OrigFileAppNum, OrigFileVer, subname)
      If Not String.IsNullOrEmpty(subname) Then GoTo ScenarioReadFailure

      '------------------------------------------------------------
      'Read in the junction information.
      '------------------------------------------------------------
      If Not NewVer Then
        ' subname is set before searching, so a missing heading (H above 0) reaches the failure
        ' label with a non-empty name and returns -1.
        subname = "Scenario Junctions"
        Msg = "[JUNCTIONS -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H > 0 Then GoTo ScenarioReadFailure

        FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Junction Data")
        ' A non-success code from the junction reader also jumps to the failure label, where
        ' subname replaces H with -1.
        H = mvarScenario(X).ReadScenarioJctData(FileNum, OrigFileAppNum, OrigFileVer)
        If H <> appErrorCodes.appSuccess Then GoTo ScenarioReadFailure

        '------------------------------------------------------------
        ' Next, get all pipe objects
        '------------------------------------------------------------
        subname = "Scenario Pipes"
        ' The pipe heading is searched by scenario number and name, so a renamed or renumbered
        ' scenario will not find its section.
        Msg = "[PIPES -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H > 0 Then GoTo ScenarioReadFailure
        FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Pipe Data")
        H = mvarScenario(X).ReadScenarioPipeData(FileNum, OrigFileAppNum, OrigFileVer)
        If H <> appErrorCodes.appSuccess Then GoTo ScenarioReadFailure
      End If

      '------------------------------------------------------------
      ' Next, get the archive settings
      '------------------------------------------------------------
      If retest Then
        'Clear out the existing archive data if this is a converted file, since the
        'legacy file may have partial archive information saved
        mvarScenario(X).ClearAllArchives()
      Else
        ' For a file that was not converted, archive info is loaded only if the heading yields
        ' data (R above 0). A reader failure clears the archives rather than aborting the load.
        subname = "Archive Info"
        Msg = "[ARCHIVE INFO -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWLoadHeadingData(FileNum, Msg, R, False, False, True)
        If R > 0 Then
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived General Data")
          mvarScenario(X).ReadScenarioArchiveInfo(subname)
          If Not String.IsNullOrEmpty(subname) Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      ' Every archive section below re-checks IsThereOutputDataAvailable first. "If H" treats any
      ' non-zero code as a missing heading. A missing messages heading is skipped silently, while
      ' a failed read clears all archives.
      If mvarScenario(X).IsThereOutputDataAvailable() Then
        '------------------------------------------------------------
        ' Read Archive Transient Messages
        '------------------------------------------------------------
        subname = "Archive Transient Messages"
        Msg = "[ARCHIVE MESSAGES -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        ' An empty Then branch means a missing heading leaves the archives as they are and moves
        ' on.
        If H Then
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Transient Messages")
          H = mvarScenario(X).ReadScenarioArchiveMessage(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      If mvarScenario(X).IsThereOutputDataAvailable() Then
        '------------------------------------------------------------
        ' Read Message Manager lines
        '------------------------------------------------------------
        subname = "Archive Message Manager"
        ' Handled the same way as transient messages: a missing heading is skipped, and a failed
        ' read clears all archives.
        Msg = "[ARCHIVE MESSAGE MANAGER LINES -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H Then
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Message Manager Lines")
          H = mvarScenario(X).ReadScenarioArchiveMsgMgrLines(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      If mvarScenario(X).IsThereOutputDataAvailable() Then
        '------------------------------------------------------------
        ' Next, get Archive Junction object information
        '------------------------------------------------------------
        subname = "Junction Archive Output"
        ' Unlike the messages sections, a missing junction archive heading also clears all
        ' archives.
        Msg = "[JUNCTION ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H Then
          mvarScenario(X).ClearAllArchives()
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Junction Data")
          H = mvarScenario(X).ReadScenarioArchiveJctData(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      '------------------------------------------------------------
      ' Next, get Archive pipe object information
      '------------------------------------------------------------
      If mvarScenario(X).IsThereOutputDataAvailable() Then
        subname = "Pipe Archive Output"
        ' A missing pipe archive heading clears all archives, just like a failed read.
        Msg = "[PIPE ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H Then
          mvarScenario(X).ClearAllArchives()
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Pipe Data")
          H = mvarScenario(X).ReadScenarioArchivePipeData(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      '------------------------------------------------------------
      ' next, get the leg archive object information.
      '------------------------------------------------------------
      If mvarScenario(X).IsThereOutputDataAvailable() Then
        subname = "Leg Archive Output"
        ' A missing leg archive heading clears all archives, just like a failed read.
        Msg = "[LEG ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H Then
          mvarScenario(X).ClearAllArchives()
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Leg Data")
          H = mvarScenario(X).ReadScenarioArchiveLegData(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      '------------------------------------------------------------
      ' next, get the GSC variable object information.
      '------------------------------------------------------------
      If GSCEnabled Then
        ' GSC sections run only when GSCEnabled. A missing heading or a failed read leaves the
        ' archives untouched, because both branches are empty.
        If mvarScenario(X).IsThereOutputDataAvailable() Then
          subname = "GSC Variable Archive Output"
          Msg = "[GSC VARIABLE ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
          NEWFindHeading(FileNum, Msg, H)
          If H Then
          Else
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived GSC Variable Data")
            H = mvarScenario(X).ReadScenarioArchiveGSCVariableData(FileNum)
            If H <> appErrorCodes.appSuccess Then
            End If
          End If
        End If
      End If

      '------------------------------------------------------------
      ' next, get the GSC goal object information.
      '------------------------------------------------------------
      If GSCEnabled Then
        ' Same handling as the GSC variables: both outcomes leave the archives as they are.
        If mvarScenario(X).IsThereOutputDataAvailable() Then
          subname = "GSC Goal Archive Output"
          Msg = "[GSC GOAL ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
          NEWFindHeading(FileNum, Msg, H)
          If H Then
          Else
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived GSC Goal Data")
            H = mvarScenario(X).ReadScenarioArchiveGSCGoalData(FileNum)
            If H <> appErrorCodes.appSuccess Then
            End If
          End If
        End If
      End If

      '------------------------------------------------------------
      'next, get the pipe sizing archive object information.
      '------------------------------------------------------------
      If APSEnabled Or ANSEnabled Then
        ' Pipe sizing archives are read only when APSEnabled or ANSEnabled. A missing heading and
        ' a failed read both clear all archives.
        If mvarScenario(X).IsThereOutputDataAvailable() Then
          subname = "Pipe Sizing Archive Output"
          Msg = "[PIPE SIZING ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
          NEWFindHeading(FileNum, Msg, H)
          If H Then
            mvarScenario(X).ClearAllArchives()
          Else
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Pipe Sizing Data")
            H = mvarScenario(X).ReadScenarioArchiveOptPipeData(FileNum)
            If H <> appErrorCodes.appSuccess Then
              mvarScenario(X).ClearAllArchives()
            End If
          End If
        End If
      End If

      '------------------------------------------------------------
      ' NEXT, get Archived Junction Cost object information
      '------------------------------------------------------------
      If mvarScenario(X).IsThereOutputDataAvailable() Then
        ' A missing junction cost heading is skipped, while a failed read clears all archives.
        subname = "Junction Cost Archive Output"
        Msg = "[JUNCTION COST ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
        NEWFindHeading(FileNum, Msg, H)
        If H Then
        Else
          FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Junction Cost Data")
          H = mvarScenario(X).ReadScenarioArchiveCostJctData(FileNum)
          If H <> appErrorCodes.appSuccess Then
            mvarScenario(X).ClearAllArchives()
          End If
        End If
      End If

      '------------------------------------------------------------
      'next, get Archived Pipe Cost object information
      '------------------------------------------------------------
      If mvarScenario(X).IsThereOutputDataAvailable() Then
        ' Pipe cost archives are read only when ShowFullCostInfo returns True, and otherwise the
        ' section is not looked for.
        If ShowFullCostInfo() Then
          subname = "Pipe Cost Archive Output"
          Msg = "[PIPE COST ARCHIVE DATA -- SCENARIO #" & ToSTR(X) & " -- " & mvarScenario(X).Name & "]"
          NEWFindHeading(FileNum, Msg, H)
          If H Then
          Else
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios) & " -- Archived Pipe Cost Data")
            H = mvarScenario(X).ReadScenarioArchiveCostPipeData(FileNum)
            If H <> appErrorCodes.appSuccess Then
              mvarScenario(X).ClearAllArchives()
            End If
          End If
        End If
      End If

    Next X

    'Check if need to update joints in old versions of Arrow files if the
    'length is inconsistent
    'A new flag was added in V5 to import previous still loss method differences for
    'joints during calculations.
    If OrigFileAppNum = appNumbers.appNumberFathom _
        Or OrigFileAppNum = appNumbers.appNumberMercury _
           Or OrigFileAppNum = appNumbers.appNumberArrow _
           Or OrigFileAppNum = appNumbers.appNumberTitan Then
      ' convFile is only True after a conversion, so Arrow files read directly never reach
      ' ConvertJctInAllScenarios. An Impulse or PSIM source is excluded by the outer test.
      If OrigFileVer < GetAppVersion() And convFile Then
        'The original version is older, and flag is TRUE
        ConvertJctInAllScenarios()
      End If
    End If

    'Add sizing results to archive data due to previous import issue from Merc
    'Usually this won't apply, but may not be correct to add for Mercury if user
    'purposely removed the sizing data.
    If OrigFileAppNum = appNumbers.appNumberMercury _
       Or OrigFileAppNum = appNumbers.appNumberTitan Then
      ' Runs on every load of a Mercury or Titan source, converted or not, once for each scenario.
      For X = 1 To mvarNumScenarios
        mvarScenario(X).AddSizingForMercuryImport()
      Next X
    End If

    ' Builds each scenario's structures only after all sections and post-processing are done,
    ' passing False each time.
    For X = 1 To mvarNumScenarios
      UpdateStatusDisplay = X Mod DisplayInterval = 0
      FORMMDI.displayStatus("Configuring Scenario #" & ToSTR(X) & " of " & ToSTR(mvarNumScenarios))
      mvarScenario(X).BuildScenarioUDTs(False)
    Next

    ' Restores status refreshes for every message once the per-scenario loops no longer limit
    ' them.
    UpdateStatusDisplay = True

    'Setup nodal junction ID register & junction ID register
    FORMMDI.displayStatus("Setting Up Registries")
    ' The two registers differ only in dictionary type, which selects between the two
    ' SetTagRegisterOnReadIn calls. Both are passed 1.
    Dim jctNodalReg As New Dictionary(Of Integer, String)
    Call SetTagRegisterOnReadIn(1, jctNodalReg)
    Dim jctReg As New Dictionary(Of Integer, Tuple(Of String, Integer))
    Call SetTagRegisterOnReadIn(1, jctReg)

    ' Whatever SetupScenarioGroupsRecursive does to ModelSavedFlag is undone, so the flag keeps
    ' its value from before group setup.
    ModelSavedFlagStored = ModelSavedFlag
    ScenarioMgr.SetupScenarioGroupsRecursive(1, 0)
    ModelSavedFlag = ModelSavedFlagStored

    Exit Function

' Every jump from the loop arrives with subname set, so this path returns -1 rather than the
' reader's own code.
ScenarioReadFailure:
    If Not String.IsNullOrEmpty(subname) Then H = -1
    ReadAllScenarios = H
    Exit Function

ERRHandler:
    ' Closes the conversion cancel form if the error struck while it was still open, so the form
    ' does not stay on screen.
    If FormCancelGlobal IsNot Nothing AndAlso Not FormCancelGlobal.IsDisposed Then
      FormCancelGlobal.Close()
      FormCancelGlobal.Dispose()
    End If
    ShowMessage("Error in ReadAllScenarios." & vbNewLine & vbNewLine & Err.Description) : Err.Clear()
    ' Any caught error is reported as a project-open failure to the caller.
    ReadAllScenarios = appErrorCodes.appErrOpeningProjectFile
    Exit Function

  End Function

End Class
