' Event handlers for the output-control form that limit the title to 100 characters, reorder the
' delta list, the shown-parameter grid and the scenario colour grid, and save or recall output
' preferences from the INI file, a .dat file or a database file. They also bulk-select pipes and
' junctions and disable the scenario controls when only the current scenario is shown. The
' handlers share the form flags LoadFlag, ScrollFlag and FormIsLoaded, the OutputData structure
' and the TempDelta array. Each recall path follows the same order: fill OutputData, put back the
' typed title and reference, push the data to the controls with LoadOutputData, then rebuild the
' output-type tab while LoadFlag is True.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Collections.Generic

Partial Friend Class OutputControl_Form
	Inherits System.Windows.Forms.Form

    'used to track when the form has loaded/does not need update routines execcuted
    'used to identify sub routines called by scroll bars for processing
	
	Public WithEvents CMB_TimeFormat As UnitComboBox

    ''' <summary>
    ''' Keeps the title at 100 characters or fewer by cutting the text back to exactly 100
    ''' characters whenever an edit makes it longer.
    ''' </summary>
    Private Sub TXT_Title_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Title.TextChanged

        ' In EXE_Mode any runtime error is ignored and the next statement runs, so a bad substring
        ' range does not stop the form.
        If EXE_Mode Then On Error Resume Next

        'Check to see if the Title length is valid (100 spaces max)
        If Len(TXT_Title.Text) > 100 Then
            Call ShowMessage("Titles are allowed a maximum of 100 characters.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Dim StartPos As Integer = TXT_Title.SelectionStart
            Dim TempText As String
            Dim DeletedText As String
            ' If the caret is past position 100, only the first 100 characters are kept. Otherwise
            ' the character just before the caret (the one just typed) is dropped, along with
            ' anything past the 100th. Example: 101 characters with the caret at 51 keeps
            ' characters 0 to 49 plus 51 to 100, which is 50 + 50 = 100 characters.
            If StartPos > 100 Then
                TempText = TXT_Title.Text.Substring(0, 100)
                DeletedText = ""
            Else
                DeletedText = TXT_Title.Text.Substring(StartPos, 100 + 1 - StartPos)
                TempText = TXT_Title.Text.Substring(0, StartPos - 1)
            End If
            ' The two pieces always add up to 100 characters: (StartPos - 1) + (101 - StartPos).
            TXT_Title.Text = TempText & DeletedText
            'put the cursor back where it was before deleting the extra
            TXT_Title.SelectionStart = StartPos - 1
        End If

    End Sub


    'UPGRADE_WARNING: Event VSC_DeltaList.Scroll may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
    Private Sub VSC_DeltaList_Change(ByVal newScrollValue As Integer)
        ' Moves the selected delta from its current list position to the scroll value, then shifts
        ' the matching TempDelta records so the array stays in the same order as LST_Deltas.
        Dim DownIndex, UpIndex As Integer
        Dim s As String
        Dim UpValue As Integer

		With LST_Deltas
			
			' Nothing moves when no item is selected or when ScrollFlag is zero.
			If .SelectedIndex < 0 Or ScrollFlag = 0 Then Exit Sub
			
			UpIndex = .SelectedIndex
			s = .RENVEVIAList(UpIndex).Name
			UpValue = .RENVEVIAList(UpIndex).Value
			DownIndex = newScrollValue
			' The item is removed and then reinserted at the new index, so the entries in between
			' shift one place toward the old position.
			.RENVEVIAList.RemoveAt(UpIndex)
			
			.RENVEVIAListInsert(newScrollValue, s, UpValue)
			.SelectedIndex = newScrollValue
			
		End With
		
		' TempDelta is offset by one from the list, so list index i matches TempDelta(i + 1). Stp
		' gives the direction of the move.
		Dim i, Stp As Integer
		If DownIndex > UpIndex Then Stp = 1 Else Stp = -1
		' Each pass swaps neighbouring records, which carries the moved record along like a
		' bubble. Example: UpIndex 1 and DownIndex 3 swap TempDelta 2 with 3, then 3 with 4, so
		' record 2 ends at 4 and records 3 and 4 move up one. When both indexes are equal, Stp is
		' -1 and the loop does not run.
		For i = UpIndex To DownIndex - Stp Step Stp
			' Only DeltaType, JctDeltaUnits, UpJct and DownJct travel with the moved entry.
			' JctDeltaUnits is a string, so it is swapped by hand through s.
			SwapIntegers(TempDelta(i + 1).DeltaType, TempDelta(i + 1 + Stp).DeltaType)
			s = TempDelta(i + 1).JctDeltaUnits
			TempDelta(i + 1).JctDeltaUnits = TempDelta(i + 1 + Stp).JctDeltaUnits
			TempDelta(i + 1 + Stp).JctDeltaUnits = s
			SwapIntegers(TempDelta(i + 1).UpJct, TempDelta(i + 1 + Stp).UpJct)
			SwapIntegers(TempDelta(i + 1).DownJct, TempDelta(i + 1 + Stp).DownJct)
		Next i
		
	End Sub


    ''' <summary>
    ''' Moves the selected grid row exactly one step, whatever the scroll value is. The value only
    ''' decides the direction, by comparing it with the current row.
    ''' </summary>
    Private Sub VSC_ReorderShowParams_Change(ByVal newScrollValue As Integer)

        Dim OldParamIndex, NewParamIndex As Integer

        If EXE_Mode Then On Error Resume Next

        'exit if the form is not completely loaded
        If LoadFlag Then Exit Sub 'don't do anything if the control is being loaded

        'make sure there are more than 1 items in the list
        If GRD_OutputTypeParamsShown.Rows <= 1 Or ScrollFlag = 0 Then
            Exit Sub
        End If

        'make the default flex grid change from 'db default' to 'user default' if any changes are made to the order of the parameters shown
        If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        With GRD_OutputTypeParamsShown
            OldParamIndex = .Row
            ' Row 0 is not moved, so the first movable row is 1 and the last is Rows - 1. A move
            ' past either end exits before anything changes.
            Select Case OldParamIndex > newScrollValue
                Case True
                    If .Row = 1 Then Exit Sub
                    ' RowPosition moves the grid row itself. Setting .Row afterwards keeps the
                    ' moved row selected, and ShowCell scrolls it into view.
                    .RowPosition(.Row) = .Row - 1
                    .Row = .Row - 1
                    .ShowCell(.Row, 0)
                    NewParamIndex = OldParamIndex - 1
                Case Else
                    If .Row = .Rows - 1 Then Exit Sub
                    .RowPosition(.Row) = .Row + 1
                    .Row = .Row + 1
                    .ShowCell(.Row, 0)
                    NewParamIndex = OldParamIndex + 1
            End Select
        End With

        ' MoveShownParam is called with the old and new row numbers so that the stored parameter
        ' order follows the grid.
        Call MoveShownParam(OldParamIndex, NewParamIndex)

    End Sub

    ''' <summary>
    ''' Rebuilds the description list with three label/value rows: the table header, the workspace
    ''' layer abbreviation and the description. Values are shown in blue, so UseItemStyleForSubItems
    ''' is turned off on each row.
    ''' </summary>
    Private Sub UpdateParamDescription(ByRef LocalOutParam As OutputParameter)

        LVW_OutParamDescription.Items.Clear()
        'one row for each line 

        With LocalOutParam
            'Put the header abbreviation
            Dim HeaderNoUnitsRow As New ListViewItem, HeaderNoUnitsSubItem As New ListViewItem.ListViewSubItem
            With HeaderNoUnitsRow
                .UseItemStyleForSubItems = False
                .Text = "Output Window Table Header: "
                HeaderNoUnitsSubItem.Text = Clean_String(LocalOutParam.HeaderNoUnits, Nothing)
                HeaderNoUnitsSubItem.ForeColor = Color.Blue
                .SubItems.Add(HeaderNoUnitsSubItem)
                LVW_OutParamDescription.Items.Add(HeaderNoUnitsRow)
            End With

            'put the VR text in the row
            Dim VRTextTableRow As New ListViewItem, VRTextSubItem As New ListViewItem.ListViewSubItem
            With VRTextTableRow
                .UseItemStyleForSubItems = False
                .Text = "Workspace Layers Abbreviation: "
                If String.IsNullOrEmpty(LocalOutParam.VRText) = False Then
                    ' A trailing "=" is removed before display, so "Q=" shows as "Q". An empty or
                    ' missing VRText shows as blank.
                    If LocalOutParam.VRText.Substring(LocalOutParam.VRText.Length - 1) = "=" Then
                        VRTextSubItem.Text = LocalOutParam.VRText.Substring(0, LocalOutParam.VRText.Length - 1)
                    Else
                        VRTextSubItem.Text = (LocalOutParam.VRText)
                    End If
                Else : VRTextSubItem.Text = ""
                End If
                VRTextSubItem.ForeColor = Color.Blue
                .SubItems.Add(VRTextSubItem)
                LVW_OutParamDescription.Items.Add(VRTextTableRow)
            End With

            LVW_OutParamDescription.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent) 'resize first column to show all description text
            ' Column 1 takes the remaining list width less 10 pixels, after column 0 has been
            ' sized to fit its labels.
            LVW_OutParamDescription.Columns(1).Width = LVW_OutParamDescription.Width - LVW_OutParamDescription.Columns(0).Width - 10 'resize second column to show all description text

            'put the Description in a row
            Dim ParameterDescriptionTableRow As New ListViewItem, ParameterDescriptionSubItem As New ListViewItem.ListViewSubItem
            With ParameterDescriptionTableRow
                .UseItemStyleForSubItems = False
                .Text = "Description: "
                .ToolTipText = LocalOutParam.Description
                ParameterDescriptionSubItem.Text = LocalOutParam.Description
                ParameterDescriptionSubItem.ForeColor = Color.Blue
                .SubItems.Add(ParameterDescriptionSubItem)
                LVW_OutParamDescription.Items.Add(ParameterDescriptionTableRow)
            End With


        End With

        ' The columns are sized again after the description row is added, so the final widths
        ' allow for all three rows.
        LVW_OutParamDescription.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent) 'resize first column to show all description text
        LVW_OutParamDescription.Columns(1).Width = LVW_OutParamDescription.Width - LVW_OutParamDescription.Columns(0).Width - 10 'resize second column to show all description text

    End Sub

    ''' <summary>
    ''' ListText is not read, so every item passes the filter.
    ''' </summary>
    Private Function FilterAccept(ByRef ListText As String) As Boolean
        'used to load dialog types of lists that have all items 
        'always return true
        FilterAccept = True
    End Function

    ''' <summary>
    ''' Fills the time format combo with the time units that have usCurrent status (unit indexes 1
    ''' to NumUnits), followed by three number-format entries.
    ''' </summary>
    Private Sub LoadTimeFormats()
        'Load unit type formatting strings
        Dim i As Integer
        With CMB_TimeFormat
            ' BindStart and BindEnd enclose all the additions, so the list is filled in one batch.
            .BindStart()
            For i = 1 To UnitFamily(modeTIME_FIND).NumUnits
                If UnitFamily(modeTIME_FIND).UnitType(i).Status = UnitStatus.usCurrent Then
                    .RENVEVIAListAdd(UnitFamily(modeTIME_FIND).UnitType(i).AlternateUnit, UnitFamily(modeTIME_FIND).UnitType(i).Name, i)
                End If
            Next i

            ' Each number-format entry uses the same text for both of its first two arguments and
            ' takes i (1 to 3) as its value.
            For i = 1 To 3
                .RENVEVIAListAdd(GetNumberFormatTextFromIndex(i), GetNumberFormatTextFromIndex(i), i)
            Next
            .BindEnd()

            ' Selects the preferred time unit. If that leaves nothing selected, the first entry is
            ' chosen, so the combo is never left empty after loading.
            .RENVEVIAListSetSelectedItem(ParameterData.PreferredUnits(modeTIME_FIND))
            If .SelectedIndex = -1 Then .SelectedItem = .RENVEVIAList(0)
        End With
    End Sub

    ''' <summary>
    ''' Only EndScroll is acted on, so the delta is reordered once, when the user releases the
    ''' scroll bar, and not at every intermediate value.
    ''' </summary>
    Private Sub VSC_DeltaList_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VSC_DeltaList.Scroll

        With eventArgs
            Select Case .Type
                Case System.Windows.Forms.ScrollEventType.EndScroll
                    VSC_DeltaList_Change(.NewValue)
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Handles both move buttons. The sender decides the direction, and the selected parameter row
    ''' moves one place up or down.
    ''' </summary>
    Private Sub VSC_ReorderShowParams_Scroll(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_MoveParameter_Up.Click, _
BTN_MoveParameter_Down.Click

        Dim OldParamIndex, NewParamIndex As Integer

        If EXE_Mode Then On Error Resume Next

        'exit if the form is not completely loaded
        If LoadFlag Then Exit Sub 'don't do anything if the control is being loaded

        'make sure there are more than 1 items in the list
        If GRD_OutputTypeParamsShown.Rows <= 1 Or ScrollFlag = 0 Then
            Exit Sub
        End If

        'make the default flex grid change from 'db default' to 'user default' if any changes are made to the order of the parameters shown
        If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then CHK_DB.CheckState = System.Windows.Forms.CheckState.Unchecked

        With GRD_OutputTypeParamsShown
            ' Row 0 is never treated as a parameter row, so a selection there is ignored.
            If .Row < 1 Then Exit Sub
            OldParamIndex = .Row
            ' MoveShownParam runs before the reselect, so the stored order already matches the
            ' grid when the new row becomes selected.
            Select Case eventSender Is BTN_MoveParameter_Up
                Case True
                    If .Row = 1 Then Exit Sub
                    .RowPosition(.Row) = .Row - 1
                    .ShowCell(.Row, 0)
                    NewParamIndex = OldParamIndex - 1
                    Call MoveShownParam(OldParamIndex, NewParamIndex)
                    .Select(NewParamIndex, 0, NewParamIndex, 0)
                Case Else
                    If .Row = .Rows - 1 Then Exit Sub
                    .RowPosition(.Row) = .Row + 1
                    .ShowCell(.Row, 0)
                    NewParamIndex = OldParamIndex + 1
                    Call MoveShownParam(OldParamIndex, NewParamIndex)
                    .Select(NewParamIndex, 0, NewParamIndex, 0)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Moves the selected scenario row down one place, then updates both move buttons for the row's
    ''' new position.
    ''' </summary>
    Private Sub BTN_MoveScenario_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveScenario_Down.Click

        If EXE_Mode Then On Error Resume Next
        If GRD_ScenarioColors.Rows <= 1 Then Exit Sub
        With GRD_ScenarioColors
            If .Row = .Rows - 1 Then Exit Sub
            .RowPosition(.Row) = .Row + 1
            .Row = .Row + 1
            .ShowCell(.Row, 0)
        End With

        'check the selected move row and disable the up or down scroll button when appropriate
        'make sure the increment button or decrement button are disabled when the variable value
        With GRD_ScenarioColors
            ' Up is disabled on the first movable row (1) and Down on the last (Rows - 1), so
            ' neither button can push a row past an end.
            If .Row = 1 Then
                BTN_MoveScenario_Up.Enabled = False
            Else
                BTN_MoveScenario_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveScenario_Down.Enabled = False
            Else
                BTN_MoveScenario_Down.Enabled = True
            End If

        End With

    End Sub

    ''' <summary>
    ''' Mirror of the down handler: moves the selected scenario row up one place and updates both
    ''' move buttons in the same way.
    ''' </summary>
    Private Sub BTN_MoveScenario_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveScenario_Up.Click

        If EXE_Mode Then On Error Resume Next
        If GRD_ScenarioColors.Rows <= 1 Then Exit Sub
        With GRD_ScenarioColors
            If .Row = 1 Then Exit Sub
            .RowPosition(.Row) = .Row - 1
            .Row = .Row - 1
            .ShowCell(.Row, 0)
        End With

        'check the selected move row and disable the up or down scroll button when appropriate
        'make sure the increment button or decrement button are disabled when the variable value
        With GRD_ScenarioColors
            If .Row = 1 Then
                BTN_MoveScenario_Up.Enabled = False
            Else
                BTN_MoveScenario_Up.Enabled = True
            End If

            If .Row = .Rows - 1 Then
                BTN_MoveScenario_Down.Enabled = False
            Else
                BTN_MoveScenario_Down.Enabled = True
            End If

        End With

    End Sub

    ''' <summary>
    ''' Writes the form's current selections as the user defaults, after the user confirms.
    ''' </summary>
    Private Sub BTN_SaveAsDefaults_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SaveAsDefaults.Click

        Dim DialogResp As System.Windows.Forms.DialogResult

        ' Button2, which is No, is the default answer, so pressing Enter does not overwrite the
        ' defaults.
        DialogResp = ShowMessage("Setting current window output selections as the default will erase all previous user default settings. Are you sure you want to change the user defaults?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , System.Windows.Forms.MessageBoxDefaultButton.Button2)

        'update screen and write defaults 
        If DialogResp = System.Windows.Forms.DialogResult.Yes Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' The form's controls are copied into the output data before the INI write, so the
            ' write saves what is on screen.
            Call Transfer_OutputData(False)
            Call Write_INI_OutputPref()

            With BTN_OK
                If .Visible And .Enabled Then .Focus()
            End With

            'change cursor type
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Saves the current output preferences to a .dat file chosen by the user. The file holds a
    ''' program line, the output-preferences section header, and then the data written by
    ''' SaveOutputPref.
    ''' </summary>
    Private Sub BTN_SaveControlFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SaveControlFormat.Click

        ' Declare the variables.
        Dim DialogResp As System.Windows.Forms.DialogResult
        Dim OutFile As System.IO.StreamWriter
        Dim ErrorMessage As System.Text.StringBuilder

        'bring up the save file dialog box in the Open File section of the common dialog
        DialogResp = DisplaySaveFileDialog("Save Output Preferences As", "Data (*.dat)|*.dat", ".dat", "*.dat", Me, Nothing, True)
        If DialogResp = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

        ' Errors from the dialog are read from the VB Err object and reported with the text from
        ' CMDialogErrorCheck, and nothing is written.
        If Err.Number <> 0 Then
            ErrorMessage = New Text.StringBuilder
            With ErrorMessage
                .AppendLine("The following error occurred while saving to file:")
                .AppendLine()
                .Append(" "c, 6)
                .AppendLine(CMDialogErrorCheck(Err.Number))
            End With
            ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
            Exit Sub
        End If

        'change cursor type
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Call Transfer_OutputData(False)

        'open the file for output
        OutFile = New System.IO.StreamWriter(FORMMDI.CMDialogSave.FileName, False, System.Text.Encoding.Default) 'Open file for output

        ' The writer overwrites any existing file and uses the system default encoding. The
        ' Finally block closes it even if a write throws.
        Try
            OutFile.WriteLine(AppNameVer & " Output Preferences")
            OutFile.WriteLine(DatabaseObj(1).GetDBSectionHeader((GuidesDBSections.OutputPreferences), False))

            Call SaveOutputPref(OutFile)
        Finally
            'close the data file
            OutFile.Close()
        End Try

        'change cursor type
        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Reloads record 0 of the INI output preferences into OutputData while keeping the title and
    ''' reference the user has typed.
    ''' </summary>
    Private Sub BTN_UserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click

        Dim TempFileVersion, RecNum As Integer
        Dim RecallTitleString, RecallReferenceString As String

        RecNum = 0
        RecallTitleString = Me.TXT_Title.Text.Trim
        RecallReferenceString = Me.TXT_ReferenceInfo.Text.Trim

        ' CheckINIFile returns -1 as the version when the INI file cannot be used. In that case
        ' nothing is loaded.
        Call CheckINIFile(TempFileVersion)
        'always use the current program file version when saving a run
        If TempFileVersion = -1 Then Exit Sub

        'change cursor type
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' CHK_DB is cleared because the settings now come from the user defaults and not from the
        ' database.
        CHK_DB.CheckState = CheckState.Unchecked
        Call Read_INI_OutputPref(0, OutputData)

        'transfer the default output text data to the data structure
        OutputData.Title = RecallTitleString
        ' Title and reference are put back after the read, because the INI read would otherwise
        ' replace what the user typed.
        OutputData.OutputReference = RecallReferenceString

        Call LoadOutputData(False)

        ' LoadFlag is True while the output-type tab is rebuilt, so handlers that test it, such as
        ' the parameter reorder routines, do nothing during the refresh.
        LoadFlag = True
        Call TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
        LoadFlag = False

        'change cursor type
        Cursor.Current = System.Windows.Forms.Cursors.Default

        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Recalls output preferences, either from a .dat file the user picks or, when CHK_DB is
    ''' enabled and checked, from the database file whose index is stored in CHK_DB.Tag.
    ''' </summary>
    Private Sub BTN_LoadControlFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LoadControlFormat.Click

        ' Declare the variables.
        'for reading the input file
        Dim InFile As Integer
        Dim DialogResp As System.Windows.Forms.DialogResult

        ' Err is cleared first so that the Err.Number test after the dialog only sees errors
        ' raised by the dialog.
        Err.Clear()


        Dim GetFromDBFlag As Boolean = False

        If CHK_DB.Enabled Then If CHK_DB.CheckState = System.Windows.Forms.CheckState.Checked Then GetFromDBFlag = True

        Dim GetFromDB As Integer = 0
        Dim FileToReadFrom As String

        Dim RecallTitleString, RecallReferenceString As String

        RecallTitleString = Me.TXT_Title.Text.Trim
        RecallReferenceString = Me.TXT_ReferenceInfo.Text.Trim

        If GetFromDBFlag = False Then

            DialogResp = DisplayOpenFileDialog("Recall Output Preferences", "Data (*.dat)|*.dat|All (*.*)|*.*", ".dat", "*.dat", Me, Nothing)
            If DialogResp <> System.Windows.Forms.DialogResult.OK Then Exit Sub

            'check for file error
            If Err.Number <> 0 Then
                Dim ErrorMessage As New Text.StringBuilder
                With ErrorMessage
                    .AppendLine("The following error occurred while reading file:")
                    .AppendLine()
                    .Append(" "c, 6)
                    .AppendLine(CMDialogErrorCheck(Err.Number))
                End With
                ShowMessage(ErrorMessage, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)
                Exit Sub
            End If

            FileToReadFrom = FORMMDI.CMDialogOpen.FileName
        Else
            ' CHK_DB.Tag is converted to the index into DatabaseObj of the database to read.
            GetFromDB = CInteger(CStr(CHK_DB.Tag), False)
            FileToReadFrom = DatabaseObj(GetFromDB).CheckDBFileName()
        End If

        'change cursor type
        If FileExists(FileToReadFrom) = True Then
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' A missing file returns silently. An existing file is opened read-only with legacy VB
            ' file I/O under a FreeFile number.
            InFile = FreeFile()
            FileOpen(InFile, FileToReadFrom, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)
        Else : Exit Sub
        End If

        'get the file version
        Dim tempFileVersion As Integer
        ' The Finally block closes the file on every path, including the Exit Sub for old-format
        ' files.
        Try
        Call LoadHeadingData(InFile, DatabaseObj(1).GetDBSectionHeader((GuidesDBSections.OutputPreferences), False), tempFileVersion, False, False)
        ' A version of 0 from LoadHeadingData means the preferences are in the old format, so the
        ' load stops and the user is told.
        If tempFileVersion = 0 Then
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Call ShowMessage("Cannot open old format output preferences", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Exit Sub
        End If

        Dim DefaultCurrentUnit As Integer = 0
        Dim ReadMessage As String
        ' BuildOutputData fills OutputData from the open file, so it must run before the file is
        ' closed.
        Call BuildOutputData(-1, OutputData, ReadMessage)
        Finally
            'close the input file
            FileClose(InFile)
        End Try

        'transfer the default output text data to the data structure
        OutputData.Title = RecallTitleString
        OutputData.OutputReference = RecallReferenceString

        ' The following steps repeat the recall order used by the user-default handler: push the
        ' data to the controls, then refresh the tab with LoadFlag set.
        Call LoadOutputData(False)

        LoadFlag = True
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
        LoadFlag = False
        'change cursor type
        Cursor.Current = System.Windows.Forms.Cursors.Default

        With BTN_OK
            If .Visible And .Enabled Then .Focus()
        End With

    End Sub

    ''' <summary>
    ''' The pipe and junction buttons pass a mode code to ListSelect: -1 for All, 0 for None and 1
    ''' for Invert. Workspace uses 2 for pipes and 3 for junctions. Each handler then resets
    ''' SelectedIndex and updates the count label against the maximum index.
    ''' </summary>
    Private Sub BTN_SelectPipes_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_All.Click
        Call ListSelect(-1, LST_ShowPipes, True)
        LST_ShowPipes.SelectedIndex = -1
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectPipes_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Invert.Click
        Call ListSelect(1, LST_ShowPipes, True)
        LST_ShowPipes.SelectedIndex = -1
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectPipes_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_None.Click
        Call ListSelect(0, LST_ShowPipes, True)
        LST_ShowPipes.SelectedIndex = -1
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectPipes_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipes_Workspace.Click
        Call ListSelect(2, LST_ShowPipes, True)
        LST_ShowPipes.SelectedIndex = -1
        Me.LBL_PipeCount.Text = BuildSelectedItemCountDescription(LST_ShowPipes, MaxPipeIndex, "Selected:")
    End Sub

    ''' <summary>
    ''' Same pattern as the pipe buttons, applied to the junction list and its count label.
    ''' </summary>
    Private Sub BTN_SelectJcts_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_All.Click
        Call ListSelect(-1, LST_ShowJcts, True)
        LST_ShowJcts.SelectedIndex = -1
        Me.LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectJcts_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Invert.Click

        Call ListSelect(1, LST_ShowJcts, True)
        LST_ShowJcts.SelectedIndex = -1
        Me.LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectJcts_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_None.Click
        Call ListSelect(0, LST_ShowJcts, True)
        LST_ShowJcts.SelectedIndex = -1
        Me.LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub

    Private Sub BTN_SelectJcts_Workspace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJcts_Workspace.Click
        ' The junction workspace selection uses mode 3, not the 2 used for pipes.
        Call ListSelect(3, LST_ShowJcts, True)
        LST_ShowJcts.SelectedIndex = -1
        Me.LBL_JctCount.Text = BuildSelectedItemCountDescription(LST_ShowJcts, MaxJctIndex, "Selected:")
    End Sub


    ''' <summary>
    ''' Each output filter checkbox rebuilds the output-type tab, but only once the form has
    ''' finished loading, so setting the boxes during load causes no rebuilds.
    ''' </summary>
    Private Sub CHK_OutputFilter_Average_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_OutputFilter_Average.CheckStateChanged
        If Not FormIsLoaded Then Exit Sub
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
    End Sub

    Private Sub CHK_OutputFilter_Inlet_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_OutputFilter_Inlet.CheckStateChanged
        If Not FormIsLoaded Then Exit Sub
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
    End Sub

    Private Sub CHK_OutputFilter_Other_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_OutputFilter_Other.CheckStateChanged
        If Not FormIsLoaded Then Exit Sub
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
    End Sub

    Private Sub CHK_OutputFilter_Outlet_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_OutputFilter_Outlet.CheckStateChanged
        If Not FormIsLoaded Then Exit Sub
        TBS_OutputType_Click(TBS_OutputType, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Acts only when this option becomes checked, and it disables the scenario selection, colour
    ''' and ordering controls. This handler never enables them again.
    ''' </summary>
    Private Sub OPT_DisplayType_CurrentScenario_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_DisplayType_CurrentScenario.CheckedChanged
        If Not OPT_DisplayType_CurrentScenario.Checked Then Return

        Dim EnableFlag As Boolean = False
        BTN_SelectScenarios.Enabled = EnableFlag
        LBL_ScenarioColor.Enabled = EnableFlag
        Call EnableGrid(GRD_ScenarioColors, EnableFlag, False)
        BTN_MoveScenario_Up.Enabled = EnableFlag
        BTN_MoveScenario_Down.Enabled = EnableFlag
        BTN_ChangeColor.Enabled = EnableFlag
        BTN_ResetColor.Enabled = EnableFlag
        BTN_ClearColors.Enabled = EnableFlag
        ' The name-format and current-scenario frames are disabled through
        ' EnableControlsInContainer, which covers every control inside each frame.
        Call EnableControlsInContainer(Me, FRM_NameFormat, EnableFlag, False, True)
        Call EnableControlsInContainer(Me, FRM_DisplayCurrentScenario, EnableFlag, False, True)

    End Sub

End Class
