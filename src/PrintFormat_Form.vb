' A dialog for choosing which general, pipe, junction and special sections go into printed, saved
' or exported output, and how an export is delimited. SetUpFormBeforeLoad picks the
' PrintFormatProps to use: the output window's in batch mode, otherwise the active output or model
' data window's. LoadSelections then fills the checked lists from that object's Show and Selected
' flags. On OK, Transfer_PrintFormats writes the checks back into the same object by matching item
' text, and BTN_OK_Click then closes, exports to Excel, calls SaveOutputFileAsDialog or writes a
' delimited file. The FormatType setter reads mvarFormUsageType, which only LoadSelections sets,
' so the order of these calls decides the window title.
Option Strict Off
Option Explicit On
Imports MatLibArrow

Imports System.Drawing.Printing
Imports System.Text
Imports AftEarthLibrary
Friend Class PrintFormat_Form
	Inherits System.Windows.Forms.Form

	' The selected print options are saved to form modvar data.
	' The print options are loaded from modvar data when a print
	' format dialog is openned.
	
	'Event is called by the cancel button and escape.
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		' Setting DialogResult before Close lets a caller that showed the form modally see Cancel.
		DialogResult = Windows.Forms.DialogResult.Cancel
		Close()
	End Sub
	
	''' <summary>
	''' Reset to False each time SetUpFormBeforeLoad runs.
	''' </summary>
	Friend Cancelled As Boolean
	
	'Typical usage from Output_Form:
	'FormatType = Print  'show Font and relavent printing options
	'FormatType = Save   'hide font and relavent printing options
	'FormatType = Export 'hide font and show export
	
	' The form is setup before it loads. The options and font are loaded
	' from the form data of the active window.
	Friend Sub SetUpFormBeforeLoad()
		ForeColor = System.Drawing.SystemColors.WindowText
		
		Cancelled = False
        ' The special list and its three selection buttons are shown when automated sizing is used
        ' anywhere or the main window's costcalcMode flag is set. Otherwise their visibility is
        ' left as designed. LoadSelections fills LST_Special only in the automated sizing case.
        If IsAutomatedSizingUsedAny() Then
            LBL_Special.Visible = True
            LST_Special.Visible = True
            BTN_SelectSpecial_All.Visible = True
            BTN_SelectSpecial_Invert.Visible = True
            BTN_SelectSpecial_None.Visible = True
        ElseIf FORMMDI.costcalcMode Then
            LBL_Special.Visible = True
            LST_Special.Visible = True
            BTN_SelectSpecial_All.Visible = True
            BTN_SelectSpecial_Invert.Visible = True
            BTN_SelectSpecial_None.Visible = True
        End If
		
		If IsNothing(FormatType) Then
			FormatType = FormatOutputEnum.Print
		End If
        ' In batch mode the output window's print format is used whichever window is active.
        If BatchMode Then
            LoadSelections(FORMOutput.PrintFormat)
            ShowFont(FORMOutput.PrintFormat)

        Else

            ' Only the output and model data windows are handled; with any other window active, no
            ' selections or font are loaded here.
            Select Case FORMMDI.PrimaryWindowActive
                Case PrimaryWindowEnum.OUTPUT_WINDOW
                    FRM_GeneralOptions.Visible = True
                    LoadSelections(FORMOutput.PrintFormat)
                    ShowFont(FORMOutput.PrintFormat)
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                    ' LoadSelections sets FRM_GeneralOptions visible again, and the Load handler
                    ' later sets it from the active window, so this value does not last.
                    FRM_GeneralOptions.Visible = False
                    FORMInput.RefreshForm()
                    LoadSelections(FORMInput.PrintFormat)
                    ShowFont(FORMInput.PrintFormat)
            End Select
        End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	' The font can be changed by the user. This modifies the
	' corresponding PrintSetupProperties.Font property
	Private Sub BTN_Font_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Font.Click
		' Picks the print format from mvarFormUsageType rather than the active window. pf.Font is
		' replaced only when the font dialog returns OK, and the label is then redrawn in the new
		' font.
		Dim fd As New FontDialog
		Dim pf As PrintFormatProps
		Select Case mvarFormUsageType
			Case formusageEnum.formUsageOutput
				pf = FORMOutput.PrintFormat
			Case formusageEnum.formUsageInput
				pf = FORMInput.PrintFormat
		End Select
		fd.Font = pf.Font
		If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
			pf.Font = fd.Font
			ShowFont(pf)
		End If
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		' Print uses the content topic; Export, SaveText and SaveTextAs all fall to the export
		' file topic.
		Select Case mvarFormatType
			Case FormatOutputEnum.Print
				HelpLinks(HelpEnum.Print_Format_Content_Tools_Menu).OpenHelpFile()
			Case Else
				HelpLinks(HelpEnum.Print_Format_Export_File_Menu).OpenHelpFile()
        End Select
    End Sub


	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim InquireStr As String
		Dim delimitChar As String
		
		' Returns the print option selections to the print options that are
		' currently loaded for the corresponding SSA/LSA.
		
		Transfer_PrintFormats()
		
		' Selections have already been written back for every format type, so Print just closes
		' and leaves the updated print format for the caller.
		Select Case FormatType
			Case FormatOutputEnum.Print
				Close()
				Exit Sub
			Case Else
				'Export to file selected
				
				If Opt_Format_Excel.Checked Then
					' An Excel export is checked first and wins over the other options.
					' ExportToExcel closes the form itself, and only on success.
					ExportToExcel()
					Exit Sub
				ElseIf OPT_PreFormatted.Checked Then
                    ' Preformatted output goes to SaveOutputFileAsDialog, and the form closes
                    ' whatever that returns.
                    SaveOutputFileAsDialog()
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
					Close()
					Exit Sub
				End If
				' Print has already exited above, so only Export reaches the delimited-file path
				' here. The save types with the delimited option fall through without closing.
				Select Case FormatType
					Case FormatOutputEnum.Print
						Close()
					Case FormatOutputEnum.Export
						
						Dim caption As String
						Dim result As DialogResult
						If mvarFormUsageType = formusageEnum.formUsageInput Then
							caption = "Export Model Data As"
						Else
							caption = "Export Output As"
						End If
						' ExportOutput is later given FORMMDI.CMDialogSave.FileName, so that
						' dialog's FileName holds the path chosen here.
						result = DisplaySaveFileDialog(caption, "Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv", ".txt", "*.txt", Me, Nothing, True)
						If result = Windows.Forms.DialogResult.Cancel Then
							Exit Sub
						End If
						
						' Err.Number is the legacy VB error state. A nonzero value is turned into
						' text by CMDialogErrorCheck, shown indented by six spaces, and the export
						' stops with the form still open.
						If Err.Number Then
							Dim msg As New StringBuilder
							msg.AppendLine("The following error occurred while saving to file:")
							msg.AppendLine()
							msg.Append(" "c, 6).AppendLine(CMDialogErrorCheck(Err.Number))
							ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpEnum.NONE, MessageBoxDefaultButton.Button1, Nothing)
							Exit Sub
						End If
						System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
						' The combo's index order is comma, tab, double space, blank. The Load
						' handler selects index 0, so comma is the default each time the form
						' opens. An index outside 0 to 3 leaves delimitChar unset.
						Select Case cmb_Delimiter.SelectedIndex
							Case 0 'Comma sep.
								delimitChar = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
							Case 1 'Tab sep.
								delimitChar = GetSepTypeCharacter(sepTypeEnum.sepTypeTab)
							Case 2
								delimitChar = GetSepTypeCharacter(sepTypeEnum.septypeDoubleSpace)
							Case 3
								delimitChar = GetSepTypeCharacter(sepTypeEnum.septypeBlank)
						End Select
						' When quoting is checked, the double quote character (code 34) is passed
						' as the quote string; otherwise an empty string is passed.
						If CHK_Quotes.CheckState = System.Windows.Forms.CheckState.Checked Then
							InquireStr = System.Convert.ToChar(34)
						Else
							InquireStr = ""
							
						End If
						Call ExportOutput(FORMMDI.CMDialogSave.FileName, delimitChar, InquireStr, False)
						System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
						Close()
				End Select
		End Select
		
	End Sub
	
	' Called when the OK button is pressed. This function transfers the form
	' print format controls into Print Setup Properties 
	Private Sub Transfer_PrintFormats()
		
		' Chooses the print format the same way SetUpFormBeforeLoad did. For each list item it
		' then searches every key for the entry whose Text equals the item's name and copies the
		' item's check state into Selected. Matching is by display text, so entries that share a
		' Text all receive the same state. The junction list is the exception: its inner loop
		' stops at the first match.
		Dim i As Integer
		Dim j As String
		Dim pf As PrintFormatProps
		If BatchMode Then
			pf = FORMOutput.PrintFormat
		Else
			Select Case FORMMDI.PrimaryWindowActive
				Case PrimaryWindowEnum.OUTPUT_WINDOW
					pf = FORMOutput.PrintFormat
				Case PrimaryWindowEnum.MODEL_DATA_WINDOW
					pf = FORMInput.PrintFormat
			End Select
		End If
		
		If CHK_NewPage.CheckState = System.Windows.Forms.CheckState.Checked Then
			pf.PrintSectionNewPage = True
		Else
			pf.PrintSectionNewPage = False
		End If
		
		
		With LST_General
			For i = 0 To .RENVEVIAList.Count - 1
				For Each j In pf.General.Keys
					If pf.General(j).Text = LST_General.RENVEVIAList.Item(i).Name Then
						pf.General(j).Selected = .GetItemChecked(i)
					End If
				Next
			Next
		End With
		With LST_Pipes
			For i = 0 To .RENVEVIAList.Count - 1
				For Each j In pf.Pipe.Keys
					If pf.Pipe(j).Text = LST_Pipes.RENVEVIAList.Item(i).Name Then
						pf.Pipe(j).Selected = .GetItemChecked(i)
					End If
				Next
			Next
		End With
		With LST_Junctions
			For i = 0 To .RENVEVIAList.Count - 1
				For Each j In pf.Junction.Keys
					If pf.Junction(j).Text = LST_Junctions.RENVEVIAList.Item(i).Name Then
						pf.Junction(j).Selected = .GetItemChecked(i)
						Exit For
					End If
				Next
			Next
		End With
		
		With LST_Special
			For i = 0 To .RENVEVIAList.Count - 1
				For Each j In pf.Special.Keys
					If pf.Special(j).Text = LST_Special.RENVEVIAList.Item(i).Name Then
						pf.Special(j).Selected = .GetItemChecked(i)
					End If
				Next
			Next
		End With
        ' The model data extra flag is written back only for the output window or in batch mode;
        ' for the model data window the stored value is kept.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Or BatchMode Then
            If CHK_ModelData.CheckState = System.Windows.Forms.CheckState.Checked Then
                pf.PrintModelDataExtra = True
            Else
                pf.PrintModelDataExtra = False
            End If
        End If
		
	End Sub
	
	' Handles hot keys for the form. Any keydown events must be passed here to be handled properly
	Private Sub PrintFormatForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		' Ctrl+K takes an empty branch. F1 calls the help button handler directly with a new
		' EventArgs.
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub
	
	' Loads the form. 
	Private Sub PrintFormatForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetFonts(Me)
		lblstatus.Text = ""
		' This handler runs when the form is shown, after SetUpFormBeforeLoad, so it decides the
		' final visibility of the general options.
		If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Then
			FRM_GeneralOptions.Visible = True
		Else
			FRM_GeneralOptions.Visible = False
		End If
		
		' Index 0 is comma, so the delimiter resets to comma on every load instead of keeping the
		' last choice.
		cmb_Delimiter.SelectedIndex = 0
		lblSep1.BackColor = System.Drawing.SystemColors.Control
		lblSep2.BackColor = System.Drawing.SystemColors.Control
		lblSep3.BackColor = System.Drawing.SystemColors.Control
		BTN_OK.Focus()
	End Sub
	
	' Shows the selected font in the dialog
	Private Sub ShowFont(ByVal pf As PrintFormatProps)
		' The label shows the font name, a line break and the size, for example "10.5 pts" for a
		' 10.5 point font. It is drawn in that font as a sample.
		LBL_Font.Text = pf.Font.Name & vbNewLine & pf.Font.SizeInPoints.ToString & " pts"
		LBL_Font.Font = pf.Font
	End Sub
	
	' Loads the print options for the corresponding Print setup properties of the
	' SSA/LSA
	Private Sub LoadSelections(ByVal pf As PrintFormatProps)
		Dim i As Integer
		Dim j As String
		Dim selectedVals As New List(Of Integer)
		' Usage type comes from the type of the print format's parent form. Any other parent type
		' leaves mvarFormUsageType as it was.
		If TypeOf pf.ParentForm Is Output_Form Then
			mvarFormUsageType = formusageEnum.formUsageOutput
		ElseIf TypeOf pf.ParentForm Is ModelData_Form Then         'model input data form selected
			mvarFormUsageType = formusageEnum.formUsageInput
		End If
		
		FRM_GeneralOptions.Visible = True
		
		If pf.PrintModelDataExtra = True Then
			CHK_ModelData.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			CHK_ModelData.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		If pf.PrintSectionNewPage = True Then
			CHK_NewPage.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			CHK_NewPage.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		' Only entries whose Show flag is set are added, numbered 0, 1, 2 in key order by the
		' counter i, which is also the value passed to RENVEVIAListAdd. Example: keys A (shown,
		' selected), B (hidden), C (shown, unselected) add A as 0 and C as 1, and only position 0
		' is recorded for checking. Items are appended without clearing the list first.
		i = 0
		For Each j In pf.General.Keys
			If pf.General.Item(j).Show Then
				LST_General.RENVEVIAListAdd(pf.General.Item(j).Text, i)
				If pf.General.Item(j).Selected Then
					selectedVals.Add(i)
				End If
				i = i + 1
			End If
		Next j
		' The highlight is cleared and checks are applied only after every item is added, using
		' the positions collected above.
		LST_General.SelectedIndex = -1
		For Each Index In selectedVals
			LST_General.SetItemChecked(Index, True)
		Next
		' The collected positions and the counter are reset after each list so the next list
		' starts again at 0.
		selectedVals.Clear()
		
		i = 0
		For Each j In pf.Pipe.Keys
			If pf.Pipe.Item(j).Show Then
				LST_Pipes.RENVEVIAListAdd(pf.Pipe.Item(j).Text, i)
				If pf.Pipe.Item(j).Selected Then
					selectedVals.Add(i)
				End If
				i = i + 1
			End If
		Next j
		LST_Pipes.SelectedIndex = -1
        For Each Index In selectedVals
            LST_Pipes.SetItemChecked(Index, True)
        Next
        selectedVals.Clear()
        i = 0
		
        For Each j In pf.Junction.Keys
            If pf.Junction.Item(j).Show Then
                LST_Junctions.RENVEVIAListAdd(pf.Junction.Item(j).Text, i)
                If pf.Junction.Item(j).Selected Then
                    selectedVals.Add(i)
                End If
                i = i + 1
            End If
		Next j
		LST_Junctions.SelectedIndex = -1
		For Each Index In selectedVals
			LST_Junctions.SetItemChecked(Index, True)
		Next
        selectedVals.Clear()
        i = 0
        ' Special entries are loaded only when automated sizing is used somewhere, matching one of
        ' the two conditions that show LST_Special.
        If IsAutomatedSizingUsedAny() Then
            For Each j In pf.Special.Keys
                If pf.Special.Item(j).Show Then
                    LST_Special.RENVEVIAListAdd(pf.Special.Item(j).Text, i)
                    If pf.Special.Item(j).Selected Then
                        selectedVals.Add(i)
                    End If
                    i = i + 1
                End If
            Next j
            LST_Special.SelectedIndex = -1
            For Each Index In selectedVals
                LST_Special.SetItemChecked(Index, True)
            Next
            selectedVals.Clear()
            i = 0
        End If
    End Sub
	
	' Selections in the LST_Pipes lstbox are checked so that pressure drop
	' and flowrate are not both selected for print output. Checking one
	' of them unchecks the other.
	Private Sub LST_Pipes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Pipes.SelectedIndexChanged
        ' Applies only for the output window or in batch mode. When the user checks an item with
        ' value 1 or 2, RENVEVIAListGetIndex finds the list position of the other value, and that
        ' item is unchecked. Example: checking value 1 looks up value 2, finds it at, say,
        ' position 4, and unchecks item 4. Any other value leaves flowrateidx at -1, so nothing
        ' changes.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Or BatchMode Then
            Dim pressurermidx As Integer
            Dim flowrateidx As Integer
            With LST_Pipes
                ' With no selection, or with the selected item unchecked, there is nothing to
                ' enforce, so unchecking never touches the partner item.
                If Not .SelectedIndex >= 0 Then
                    Exit Sub
                End If
                If Not .GetItemChecked(.SelectedIndex) Then
                    Exit Sub
                End If
                pressurermidx = LST_Pipes.RENVEVIAListSelectedValue
            End With
            flowrateidx = -1
            Select Case pressurermidx
                Case 1 'pressure drop
                    flowrateidx = LST_Pipes.RENVEVIAListGetIndex(2)
                Case 2 'flowrate
                    flowrateidx = LST_Pipes.RENVEVIAListGetIndex(1)
            End Select
            With LST_Pipes
                If flowrateidx >= 0 Then
                    .SetItemChecked(flowrateidx, False)
                End If
            End With
        End If
	End Sub
	
	' Sets up for each of the print format types
	Friend Property FormatType() As FormatOutputEnum
		Get
			FormatType = mvarFormatType
		End Get
		Set(ByVal Value As FormatOutputEnum)
			' The setter reconfigures the controls at once. Print shows the font and format frames
			' and hides FRM_Format. Export does the reverse and also hides lblSep1. SaveText and
			' SaveTextAs hide all of them. The Export and save titles read mvarFormUsageType, so
			' they reflect the usage type current when the setter runs.
			mvarFormatType = Value
			Select Case mvarFormatType
				Case FormatOutputEnum.Print
					FRA_Font.Visible = True
					FRA_Format.Visible = True
					BTN_Font.Visible = True
					FRM_Format.Visible = False
					Me.Text = "Print Content"
				Case FormatOutputEnum.Export
					FRA_Font.Visible = False
					lblSep1.Visible = False
					FRA_Format.Visible = False
					BTN_Font.Visible = False
					FRM_Format.Visible = True
					If mvarFormUsageType = formusageEnum.formUsageInput Then
						Me.Text = "Export Model Data"
					ElseIf mvarFormUsageType = formusageEnum.formUsageOutput Then
						Me.Text = "Export Output"
					End If
				Case FormatOutputEnum.SaveText, FormatOutputEnum.SaveTextAs
					FRA_Font.Visible = False
					FRA_Format.Visible = False
					BTN_Font.Visible = False
					FRM_Format.Visible = False
					If mvarFormUsageType = formusageEnum.formUsageInput Then
						Me.Text = "Save Model Data to File"
					ElseIf mvarFormUsageType = formusageEnum.formUsageOutput Then
						Me.Text = "Save Output"
					End If
			End Select
		End Set
	End Property
	
	Private Sub BTN_SelectGeneral_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGeneral_All.Click
		' Each All, Invert and None trio passes -1, 1 and 0 respectively to ListSelect, together
		' with the list to act on.
		ListSelect(-1, LST_General, True)
	End Sub
	Private Sub BTN_SelectGeneral_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGeneral_Invert.Click
		ListSelect(1, LST_General, True)
	End Sub
	Private Sub BTN_SelectGeneral_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGeneral_None.Click
		ListSelect(0, LST_General, True)
	End Sub
	
	Private Sub BTN_SelectPipe_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipe_All.Click
		' In EXE_Mode, On Error Resume Next means errors raised in this handler, including from
		' ListSelect, are skipped over; otherwise they propagate.
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		ListSelect(-1, LST_Pipes, True)
	End Sub
	Private Sub BTN_SelectPipe_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipe_Invert.Click
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		ListSelect(1, LST_Pipes, True)
	End Sub
	Private Sub BTN_SelectPipe_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectPipe_None.Click
		If EXE_Mode = True Then
			On Error Resume Next
		End If
		ListSelect(0, LST_Pipes, True)
	End Sub
	
	Private Sub BTN_SelectJct_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJct_All.Click
		ListSelect(-1, LST_Junctions, True)
	End Sub
	Private Sub BTN_SelectJct_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJct_Invert.Click
		ListSelect(1, LST_Junctions, True)
	End Sub
	Private Sub BTN_SelectJct_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectJct_None.Click
		ListSelect(0, LST_Junctions, True)
	End Sub

    Private Sub BTN_SelectSpecial_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectSpecial_All.Click
        ListSelect(-1, LST_Special, True)
    End Sub
    Private Sub BTN_SelectSpecial_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectSpecial_Invert.Click
        ListSelect(1, LST_Special, True)
    End Sub
    Private Sub BTN_SelectSpecial_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectSpecial_None.Click
        ListSelect(0, LST_Special, True)
    End Sub
    Private Sub ExportToExcel()
		'Export the current page of the printform to excel in tabular format
		Dim PFOutput As PrintFormatProps = FORMOutput.PrintFormat
		Dim pfInput As PrintFormatProps = FORMInput.PrintFormat
		' Both print formats are set up again from their window's current tabs before export. The
		' input format gets True as the last argument and the output format False.
		pfInput.Setup(FORMInput.TAB_MDGeneral, FORMInput.TAB_MDPipes, FORMInput.TAB_MDJunctions, Nothing, True)
		PFOutput.Setup(FORMOutput.TAB_GeneralOutput, FORMOutput.TAB_PipeOutput, FORMOutput.TAB_JunctionOutput, Nothing, False)

		Dim lst As New ExportControls
		' The model data window exports the input format only. The output window exports the input
		' format first when CHK_ModelData is checked, and then the output format. Any other active
		' window leaves lst empty, so no sheets are written.
		If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
			lst.AddPrintformat(pfInput)
		ElseIf FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Then
			If CHK_ModelData.Checked Then
				lst.AddPrintformat(pfInput)
			End If
			lst.AddPrintformat(PFOutput)
		End If
		Dim dr = DisplaySaveFileDialog("Save to Excel", "Excel Workbook (*.xlsx)|*.xlsx|All (*.*)|*.*", ".xlsx", "*.xlsx", Me, Nothing, False)
		Dim number As String
		If dr = Windows.Forms.DialogResult.OK Then
			' For an existing file, Yes deletes it so the sheets go into a new workbook. No keeps
			' it, which the prompt describes as appending. Cancel, the default button, aborts.
			If IO.File.Exists(FORMMDI.CMDialogSave.FileName) Then
				Dim msg As New StringBuilder
				msg.AppendLine("File already exists. Do you want to overwrite the existing file or append to the existing file?")
				msg.AppendLine()
				msg.AppendLine("Select 'Yes' to overwrite the existing file.")
				msg.AppendLine("Select 'No' to append to the existing file.")
				msg.AppendLine("Select 'Cancel' to cancel this process.")
				dr = ShowMessage(msg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, Me, HelpEnum.NONE, MessageBoxDefaultButton.Button3, Nothing)
				Select Case dr
					Case Windows.Forms.DialogResult.No
					'Do nothing
					Case Windows.Forms.DialogResult.Cancel
						Exit Sub
					Case Windows.Forms.DialogResult.Yes
						Try
							IO.File.Delete(FORMMDI.CMDialogSave.FileName)
						Catch ex As Exception
							' A locked file is recognised by the ending of the exception message
							' text. Any other delete error is shown as it is, and either way the
							' export stops.
							If ex.Message.EndsWith("being used by another process.") Then
								ShowMessage("The chosen file is locked by a separate application. Close any other processes using the file and try again.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpEnum.NONE, MessageBoxDefaultButton.Button1, Nothing, 0)
							Else
								ShowMessage(ex, Me, "")
							End If
							Exit Sub
						End Try
				End Select
			End If
			Try
				For Each itm In lst
					' Print formats whose Name starts with "I" prefix every sheet name with "(I)
					' "; others add no prefix. Example: a table named "Pipes" becomes the sheet
					' "(I) Pipes". An empty Name throws, and the outer handler catches it.
					If itm.Name.Substring(0, 1) = "I" Then
						number = "(" & itm.Name.Substring(0, 1) & ") "
					Else
						number = ""
					End If
					For Each child In itm.Children
						' Each child is exported according to its control type. C1 flex grids are
						' saved directly; list boxes and DevExpress tree lists go through a
						' temporary one-column grid. Other control types are skipped.
						If TypeOf (child.CTRL) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
							Try
								' Controls that have a parent but no grandparent are skipped. If
								' reading Parent.Parent throws, the exception is swallowed and the
								' control is still exported.
								If child.CTRL.Parent.Parent Is Nothing Then Continue For
							Catch ex As Exception
							End Try
							ShowStatus("Exporting Table " & child.Name & "...")
							Application.DoEvents()
							With CType(child.CTRL, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
								'This code copies the values from the grid to the excel spreadsheet
								Dim tbl_name As String = child.Name.Replace("&&", "&").Replace("/", "").Replace(" Results", "")
								' The sheet name, prefix included, is cut to 30 characters
								' because Excel limits sheet names to 31.
								If (number & tbl_name).Length > 30 Then tbl_name = tbl_name.Substring(0, 30 - number.Length)
								' hold keeps every cell's original data, because the loop below
								' overwrites each cell with its display text.
								Dim hold(.Rows - 1, 0 To .Cols - 1) As Object
							Dim flag As Boolean = False
							' In each column, the first cell with numeric text switches the
							' column's data type to Single so Excel receives numbers, and every
							' cell is then set from its text. If that step throws, the text is
							' converted to Single explicitly, and a failure there escapes to the
							' outer handler.
							For c = 0 To .Cols - 1
								flag = False
								For r = 0 To .Rows - 1
									Try
										If Not flag AndAlso IsNumeric(.TextMatrix(r, c)) Then
											flag = True
											.ColDataType(c) = GetType(Single)
										End If
										hold(r, c) = .GetData(r, c)
										.SetData(r, c, .TextMatrix(r, c))
									Catch ex As Exception
										.SetData(r, c, Convert.ToSingle(.TextMatrix(r, c)))
									End Try
								Next
							Next
							' The Finally clears the column types and restores every saved value,
							' so the grid on screen is unchanged even if SaveExcel throws.
							Try
								.SaveExcel(FORMMDI.CMDialogSave.FileName, number & tbl_name, C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
							Finally
								For c = 0 To .Cols - 1
									.ColDataType(c) = Nothing
									For r = 0 To .Rows - 1
										.SetData(r, c, hold(r, c))
									Next
								Next
							End Try
							End With
						ElseIf TypeOf (child.CTRL) Is ListBox Then
							Try
								If child.CTRL.Parent.Parent Is Nothing Then Continue For
							Catch ex As Exception
							End Try
							ShowStatus("Exporting Text " & child.Name & "...")
							Application.DoEvents()
							Dim lb As ListBox = child.CTRL
							'Make a temporary grid to add the listbox to in order to apply SaveExcel
							Dim temp As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
							' Each list box item becomes one row in column 0, using its ToString.
							' Fixed rows and columns are set to zero so every row is data.
							temp.Rows = lb.Items.Count
							For m = 0 To lb.Items.Count - 1
								temp.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, m, 0) = lb.Items(m).ToString
							Next
							temp.AutoSizeCol(0)
							temp.FixedRows = 0
							temp.FixedCols = 0
							' This sheet name is not shortened to 30 characters as grid table
							' names are.
							temp.SaveExcel(FORMMDI.CMDialogSave.FileName, number & child.Name.Replace("&&", "&"), C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
						ElseIf TypeOf (child.CTRL) Is DevExpress.XtraTreeList.TreeList Then
							'Make into a grid
							Try
								If child.CTRL.Parent.Parent Is Nothing Then Continue For
							Catch ex As Exception
							End Try
							ShowStatus("Exporting Text " & child.Name & "...")
							Application.DoEvents()
							' The tree is flattened into indented lines. Each piece still begins
							' with the line feed left by the carriage-return split, which is
							' stripped before the piece is added as a row.
							Dim data() As String = BuildTreeListData(child.CTRL, child.Name)
							Dim temp As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
							temp.Rows = 0
							For m = 0 To data.Length - 1
								temp.AddItem(data(m).Replace(Convert.ToChar(10), ""))
							Next
							temp.AutoSizeCol(0)
							temp.FixedRows = 0
							temp.FixedCols = 0
							temp.SaveExcel(FORMMDI.CMDialogSave.FileName, number & child.Name.Replace("&&", "&"), C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
						End If
					Next
					' This sits inside the loop over lst, which for the model data window holds
					' only the input format, so the summary is written once. It also requires the
					' summary form to exist.
					If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
						If IsAutomatedSizingUsedAny() And FormSizingSummary IsNot Nothing Then
							ShowStatus("Exporting Text Sizing Summary...")
							Application.DoEvents()
							Dim data() As String = FormSizingSummary.BuildTreeData.Split(Convert.ToChar(13))
							Dim temp As New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
							temp.Rows = 0
							temp.FixedCols = 0
							For m = 0 To data.Length - 1
								temp.AddItem(data(m).Replace(Convert.ToChar(10), ""))
							Next
							temp.AutoSizeCol(0)
							temp.FixedRows = 0
							temp.SaveExcel(FORMMDI.CMDialogSave.FileName, "Sizing Summary", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
						End If
					End If
				Next
			Catch ex As Exception
				' Any failure while writing shows the exception and stops. Sheets already saved
				' stay in the file, and the form stays open.
				ShowMessage(ex, Me, "")
				Exit Sub
			End Try
		Else
			Exit Sub
		End If
		' Reached only when the save dialog returned OK and every sheet was written.
		ShowStatus("Export Complete")
		ShowMessage("Export Complete.", MessageBoxButtons.OK, MessageBoxIcon.Information, Me, HelpEnum.NONE, MessageBoxDefaultButton.Button1, Nothing, 0)
		Close()
	End Sub

	''' <summary>
	''' For each root node, appends the text from the "Messages" column for type "Warnings" or from
	''' the "Design Alerts" column for "Design Alerts", then recurses into its children. Any other
	''' type appends line breaks only. The result is split on carriage returns, which
	''' Environment.NewLine contains on Windows. Example: root "A" with child "B" gives "A", a line
	''' feed plus four spaces and "B", and a final lone line feed, which callers turn into the rows
	''' "A", "    B" and an empty row.
	''' </summary>
	Private Function BuildTreeListData(tree As DevExpress.XtraTreeList.TreeList, type As String) As String()
		Dim s As New StringBuilder
		For Each rootnode As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes
			Select Case type
				Case "Warnings"
					s.Append(rootnode.GetValue("Messages"))
				Case "Design Alerts"
					s.Append(rootnode.GetValue("Design Alerts"))
			End Select
			s.Append(System.Environment.NewLine)
			For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In rootnode.Nodes
					BuildTreeListNodeString(node, s, rootnode.Level, type)
			Next
		Next
		BuildTreeListData = s.ToString.Split(Convert.ToChar(13))
	End Function

	''' <summary>
	''' Indents by four spaces for each level below startlevel. startlevel stays at the root's level
	''' through the recursion, so a level-3 node under a level-0 root gets 12 spaces. The buffer is
	''' only appended to, depth first, so children follow their parent line.
	''' </summary>
	Private Sub BuildTreeListNodeString(ByVal rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef buffer As System.Text.StringBuilder, startlevel As Integer, type As String)
		' Indents the item in the tree to the appropriate level, and then apply the text
		buffer.Append(New String(Convert.ToChar(32), (rootNode.Level - startlevel) * 4))
		Select Case type
			Case "Warnings"
			buffer.Append(rootNode.GetValue("Messages"))
			Case "Design Alerts"
			buffer.Append(rootNode.GetValue("Design Alerts"))
		End Select
		buffer.Append(System.Environment.NewLine)
		' If no leaves or branches under the root node, return the buffer (reached the end of this particular chain)
        For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In rootNode.Nodes
				BuildTreeListNodeString(node, buffer, startlevel, type)
		Next
	End Sub

	Public Sub ShowStatus(txt As String)
		lblstatus.Text = txt
		' Moves the label to a fixed position and processes pending messages so the text paints
		' during the long export loop.
		lblstatus.Location = New Point(145, 510)
		Application.DoEvents()
	End Sub

	Public Sub CheckChecks(chklist As System.Windows.Forms.CheckedListBox)
		For i As Integer = 0 To chklist.Items.Count - 1
			' Each item's export member is read late-bound, which Option Strict Off allows, and
			' used as the checked state. Every item must therefore have an export member
			' convertible to Boolean.
			chklist.SetItemChecked(i, chklist.Items(i).export)
		Next
	End Sub

	'Decides if UI elements related to text formatting are enabled
	Private Sub OPT_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Delimit.CheckedChanged, OPT_PreFormatted.CheckedChanged, Opt_Format_Excel.CheckedChanged
		' Handles all three format options, so the delimiter combo and the quotes box are enabled
		' only while the delimited option is checked.
		If OPT_Delimit.Checked Then
			CHK_Quotes.Enabled = True
			cmb_Delimiter.Enabled = True
		Else
			CHK_Quotes.Enabled = False
			cmb_Delimiter.Enabled = False
		End If
	End Sub


	''' <summary>
	''' Backing field for FormatType; the help button also reads it directly to pick a topic.
	''' </summary>
	Private mvarFormatType As FormatOutputEnum
	''' <summary>
	''' Set only by LoadSelections. It selects which print format the font button edits and which
	''' Export and save titles are shown.
	''' </summary>
	Private mvarFormUsageType As formusageEnum
	
	''' <summary>
	''' Distinguishes model data input (0) from output (1). The field's default of 0 means input
	''' until LoadSelections runs.
	''' </summary>
	Private Enum formusageEnum
        formUsageInput = 0
        formUsageOutput = 1
    End Enum
End Class
