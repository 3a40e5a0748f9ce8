' Writes the tab pages of the model data window or the output window to a plain text file, and
' provides the Save As and quick-save entry points that choose the file name.
' SaveOutputFileAsDialog proposes a name from the project name and shows the save dialog. For the
' output window it also remembers the chosen path in OutputFilePathName, which
' SaveOutputFileDialog later reuses, falling back to Save As when no path is stored.
' SaveOutputFile walks the general, pipe, junction and special tab collections of the chosen
' form's PrintFormat in that order, and hands list, grid and tree controls to SaveOutputList,
' SaveOutputGrid and SaveOutputTree. When the output print format also asks for model data, it
' makes two passes, input first and then output, each headed by a banner.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports DevExpress.Spreadsheet
Imports Northwoods.Go


Partial Module Dialog_Mod
    ''' <summary>
    ''' PrimaryWindowFlag 2 selects the model data form and 3 selects the output form; only these
    ''' two values assign PrintFormatObj in the Select below.
    ''' </summary>
    Friend Sub SaveOutputFile(ByVal FileName As String, ByVal PrimaryWindowFlag As Integer)

        Dim H As Windows.Forms.Form
        Dim PrintFormatObj As PrintFormatProps
        Dim intCount As Integer
        Dim intFileNum As Integer
        Dim strMessage As String
        Dim FORMFlexGridInput As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim LIST1 As RENVEVIAListBox
        Dim strStarRule As String
        Dim strPoundRule As String
        Dim print_model_data As Boolean, print_model_data_extra As Boolean
        Dim StartDataLine As String, StartDataLine2 As String
        Dim FirstLine1 As String
        Dim ModelReferenceDone As Boolean
        Dim FirstRunFlag As Boolean
        Dim OutputReferenceFound As Boolean
        Const APOSTROPHE As String = "'"

        ' Runtime errors are ignored only when the ErrorTrap bit is set in EXE_Mode; otherwise
        ' they propagate to the caller.
        If (EXE_Mode And SolveMod.ErrorTrap) <> 0 Then On Error Resume Next

        ' Every section header is built from these two pieces, e.g. "*** Warnings
        ' *********************".
        strStarRule = "*** "
        strPoundRule = " *********************"

        ' Demo option 1 refuses before any file is opened, so an existing file at FileName is left
        ' untouched.
        If DemoType = (1) Then

            If PrimaryWindowFlag = 2 Then
                strMessage = "Cannot save Model Data to file in Demo Option 1."
            Else
                strMessage = "Cannot save output to file in Demo Option 1."
            End If
            Call ShowMessage(strMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing)

            Exit Sub

        End If

        ' OpenMode.Output creates the file or truncates an existing one; the number from FreeFile
        ' is the handle every PrintLine below writes to and FileClose releases.
        intFileNum = FreeFile()
        FileOpen(intFileNum, FileName, OpenMode.Output)

        ' FirstRunFlag records that the output pass of a combined save has begun, and
        ' ModelReferenceDone keeps the reference block from being written twice across both
        ' passes.
        FirstRunFlag = False
        print_model_data_extra = False
        ModelReferenceDone = False
        OutputReferenceFound = False

        Select Case PrimaryWindowFlag
            Case 2
                H = FORMInput
                PrintFormatObj = FORMInput.PrintFormat
            Case 3
                PrintFormatObj = FORMOutput.PrintFormat
                ' With PrintModelDataExtra the first pass uses the input form, refilled first if
                ' the workspace changed so stale values are not written; the flag is rewritten to
                ' 2 so the Select at the end of the loop schedules the output pass.
                If FORMOutput.PrintFormat.PrintModelDataExtra Then
                    If WorkspaceChangeFlag Then
                        FormInputFillData()
                    End If
                    PrimaryWindowFlag = 2
                    H = FORMInput
                    PrintFormatObj = FORMInput.PrintFormat
                    print_model_data_extra = True
                Else
                    H = FORMOutput
                End If
        End Select

        If print_model_data_extra Then
            StartDataLine2 = "="
            FirstLine1 = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "BEGINNING OF INPUT DATA")
            ' The banner is the title padded with "== " and " ==", and the rule lines match its
            ' length: a 23-character title gives a 29-character line between two rows of 29 "=".
            FirstLine1 = StrDup(2, StartDataLine2) & " " & FirstLine1 & " " & StrDup(2, StartDataLine2)
            intCount = Len(FirstLine1)
            StartDataLine = StrDup(intCount, StartDataLine2)
            PrintLine(intFileNum, StartDataLine)
            PrintLine(intFileNum, FirstLine1)
            PrintLine(intFileNum, StartDataLine)
            PrintLine(intFileNum, "")
            PrintLine(intFileNum, "")
        End If

        ' The loop body runs once for a single window and twice for a combined input-then-output
        ' save.
        Do 'main loop

            'Model Output

            For Each TabInfo As PrintInfo In PrintFormatObj.General.Values
                If TabInfo.Selected And TabInfo.Show Then
                    ' The Warnings tab is skipped entirely when any entry of its list reads "No
                    ' Warnings", so no empty warnings section is written.
                    If TabInfo.Text = "Warnings" Then
                        If TypeOf TabInfo.TabPage.Controls.Item(0) Is ListBox Then
                            Dim WarningList As ListBox = CType(TabInfo.TabPage.Controls.Item(0), ListBox)
                            For Each item As String In WarningList.Items
                                If item = "No Warnings" Then
                                    GoTo NextPageGeneral
                                End If
                            Next
                        End If
                    End If
                    ' Each other tab that has a control gets a header and the content of its first
                    ' control; an unrecognised control type is written only as its type name in
                    ' apostrophes.
                    If TabInfo.Text <> "Model Reference Information" Then
                        If TabInfo.TabPage.Controls.Count > 0 Then
                            PrintLine(intFileNum, strStarRule & TabInfo.Text & strPoundRule)
                            PrintLine(intFileNum, "")
                            If TypeOf TabInfo.TabPage.Controls.Item(0) Is ListBox Then
                                Dim ListBox_ As ListBox = CType(TabInfo.TabPage.Controls.Item(0), ListBox)
                                SaveOutputList(intFileNum, ListBox_)
                            ElseIf TypeOf TabInfo.TabPage.Controls.Item(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                                FORMFlexGridInput = CType(TabInfo.TabPage.Controls.Item(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                                SaveOutputGrid(intFileNum, FORMFlexGridInput)
                            ElseIf TypeOf TabInfo.TabPage.Controls.Item(0) Is DevExpress.XtraTreeList.TreeList Then
                                Dim TreeList_ As DevExpress.XtraTreeList.TreeList = CType(TabInfo.TabPage.Controls.Item(0), DevExpress.XtraTreeList.TreeList)
                                SaveOutputTree(intFileNum, TreeList_)
                            Else
                                PrintLine(intFileNum, APOSTROPHE & TypeName(TabInfo.TabPage.Controls.Item(0)) & APOSTROPHE)
                                PrintLine(intFileNum, "")
                            End If
                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, "")
                        End If
                    Else
                        ' The reference text comes from ComponentData, not from the tab control,
                        ' and is written only when it is non-empty and has not yet been written.
                        If Not ModelReferenceDone Then
                            If Not String.IsNullOrEmpty(ComponentData.OutputData.OutputReference) Then
                                PrintLine(intFileNum, strStarRule & TabInfo.Text & strPoundRule)
                                PrintLine(intFileNum, "")
                                PrintLine(intFileNum, ComponentData.OutputData.OutputReference)
                                ModelReferenceDone = True
                                PrintLine(intFileNum, "")
                                PrintLine(intFileNum, "")
                            End If
                        End If
                    End If
                End If
' Jump target that skips the rest of a general tab, used by the "No Warnings" check.
NextPageGeneral:
            Next

            'Pipe Input &/or Output

            For Each TabInfo As PrintInfo In PrintFormatObj.Pipe.Values
                If TabInfo.Selected And TabInfo.Show Then
                    If TabInfo.TabPage.Controls.Count > 0 Then
                        ' The "Pipes" tab header says input or output table depending on which
                        ' pass is running.
                        If TabInfo.TabPage.Text = "Pipes" Then
                            If PrimaryWindowFlag = 2 Then
                                PrintLine(intFileNum, strStarRule & "Pipe Input Table" & strPoundRule)
                            Else
                                PrintLine(intFileNum, strStarRule & "Pipe Output Table" & strPoundRule)
                            End If
                        Else
                            PrintLine(intFileNum, strStarRule & TabInfo.TabPage.Text & strPoundRule)
                        End If
                        PrintLine(intFileNum, "")

                        ' A list box section ends with five blank lines; a grid section ends with
                        ' two, or three outside batch mode.
                        If TypeOf TabInfo.TabPage.Controls.Item(0) Is ListBox Then
                            Dim ListBox_ As ListBox = CType(TabInfo.TabPage.Controls.Item(0), ListBox)
                            SaveOutputList(intFileNum, ListBox_)

                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, "")
                        ElseIf TypeOf TabInfo.TabPage.Controls.Item(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                            FORMFlexGridInput = CType(TabInfo.TabPage.Controls.Item(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                            SaveOutputGrid(intFileNum, FORMFlexGridInput)
                            If Not BatchMode Then
                                PrintLine(intFileNum, "")
                            End If
                        End If

                        PrintLine(intFileNum, "")
                        PrintLine(intFileNum, "")
                    End If
                End If
            Next

            'Junction Input &/or Output

            For Each TabInfo As PrintInfo In PrintFormatObj.Junction.Values
                If TabInfo.Selected And TabInfo.Show Then
                    ' The "Multiple Losses" tab is never written.
                    If TabInfo.TabPage.Text = "Multiple Losses" Then
                        Continue For
                    ElseIf TabInfo.TabPage.Controls.Count > 0 Then
                        ' In batch mode junction sections are written without a leading blank line
                        ' or header.
                        If Not BatchMode Then
                            PrintLine(intFileNum, "")
                            If TabInfo.TabPage.Text = "All Junctions" Then
                                PrintLine(intFileNum, strStarRule & "All Junction Table" & strPoundRule)

                            ElseIf TabInfo.TabPage.Text = "Transient" Then
                                PrintLine(intFileNum, strStarRule & "Junction Transient Data" & strPoundRule)
                            Else
                                PrintLine(intFileNum, strStarRule & TabInfo.TabPage.Text & " Table" & strPoundRule)
                            End If
                            PrintLine(intFileNum, "")
                        End If

                        If TypeOf TabInfo.TabPage.Controls.Item(0) Is ListBox Then
                            Dim ListBox_ As ListBox = CType(TabInfo.TabPage.Controls.Item(0), ListBox)
                            SaveOutputList(intFileNum, ListBox_)
                        ElseIf TypeOf TabInfo.TabPage.Controls.Item(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                            FORMFlexGridInput = CType(TabInfo.TabPage.Controls.Item(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                            SaveOutputGrid(intFileNum, FORMFlexGridInput)
                        End If

                        PrintLine(intFileNum, "")
                        PrintLine(intFileNum, "")
                    End If
                End If
            Next

            ' The sizing summary is written only when automated sizing is used somewhere and the
            ' sizing summary form exists; of the special tabs only "Sizing Summary" is handled.
            If IsAutomatedSizingUsedAny() And DiagramTreeModule.FormSizingSummary IsNot Nothing Then
                'Sizing Summary output
                For Each TabInfo As PrintInfo In PrintFormatObj.Special.Values

                    If TabInfo.Selected And TabInfo.Show Then
                        If TabInfo.Text = "Sizing Summary" Then
                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, strStarRule & "Sizing Summary" & strPoundRule)
                            PrintLine(intFileNum, "")
                            ' The tree text is split on carriage returns and line feeds are
                            ' stripped, so a CR LF pair ends one output line.
                            For Each line As String In DiagramTreeModule.FormSizingSummary.BuildTreeData.Split(New Char() {Convert.ToChar(13)})
                                PrintLine(intFileNum, line.Replace(Convert.ToChar(10), ""))
                            Next
                            PrintLine(intFileNum, "")
                        End If
                    End If
                Next

            End If

            If IsAutomatedSizingUsedAny() Then
            End If

            ' After the input pass of a combined save, this writes the output banner, switches to
            ' the output print format and sets FirstRunFlag; the second pass then has flag 3 and
            ' ends the loop through Case Else, as does any single-window save.
            Select Case PrimaryWindowFlag
                Case 2
                    If print_model_data_extra Then
                        If FORMOutput.PrintFormat.PrintModelDataExtra And Not FirstRunFlag Then
                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, "")
                            StartDataLine2 = "="
                            FirstLine1 = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "BEGINNING OF OUTPUT DATA")
                            FirstLine1 = New String(CChar(StartDataLine2), 2) & " " & FirstLine1 & " " & New String(CChar(StartDataLine2), 2)
                            intCount = Len(FirstLine1)
                            StartDataLine = New String(CChar(StartDataLine2), intCount)
                            PrintLine(intFileNum, StartDataLine)
                            PrintLine(intFileNum, FirstLine1)
                            PrintLine(intFileNum, StartDataLine)
                            PrintLine(intFileNum, "")
                            PrintLine(intFileNum, "")
                            FirstRunFlag = True
                            PrimaryWindowFlag = 3
                            H = Output_Form
                            PrintFormatObj = FORMOutput.PrintFormat
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Case Else
                    Exit Do
            End Select

        Loop

        H = Nothing
        FORMFlexGridInput = Nothing
        LIST1 = Nothing

        ' Closing the handle flushes the text to disk; it is reached only when the loop exits
        ' normally.
        FileClose(intFileNum)

    End Sub

    ''' <summary>
    ''' Asks for a file name and saves the active primary window: "inp" files for the model data
    ''' window, "dat" files otherwise.
    ''' </summary>
    Public Sub SaveOutputFileAsDialog()

        Dim MsgText As New StringBuilder

        Dim dlgResult As System.Windows.Forms.DialogResult
        Dim outputfilepath As String
        Dim outputfilename As String
        Dim filetype As String
        Dim filtertext As String
        Dim DefaultExt As String

        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            filetype = "inp"

        Else
            filetype = "dat"
        End If

        outputfilepath = ""
        Dim DialogTitleCommon As String
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then
            DialogTitleCommon = "Save Model Data As"
            filtertext = AFTAppName & " Input (*." & filetype & ")|" & "*." & filetype
        Else
            DialogTitleCommon = "Save Output As"
            filtertext = AFTAppName & " Output (*." & filetype & ")|" & "*." & filetype
        End If

        DefaultExt = "." & filetype
        ' The last four characters, dot included, decide the proposed name: with the output window
        ' active "Pump.fth" proposes "Pump.dat", while "Untitled" or any other extension proposes
        ' "*.dat".
        If ProjectName <> "Untitled" And (ProjectName.Substring(ProjectName.Length - 4) = ".fth" Or ProjectName.Substring(ProjectName.Length - 4) = ".aro" Or ProjectName.Substring(ProjectName.Length - 4) = ".imp" Or ProjectName.Substring(ProjectName.Length - 4) = ".xtr") Then
            outputfilename = ProjectName.Substring(0, ProjectName.Length - 4) & "." & filetype
        ElseIf ProjectName <> "Untitled" And (ProjectName.Substring(ProjectName.Length - 4) = ".mrc" Or ProjectName.Substring(ProjectName.Length - 4) = ".ttn") Then
            outputfilename = ProjectName.Substring(0, ProjectName.Length - 4) & "." & filetype


        Else
            outputfilename = "*." & filetype
        End If


        ' The dialog's chosen path is read back afterwards from FORMMDI.CMDialogSave.FileName.
        dlgResult = Common_Mod.DisplaySaveFileDialog(DialogTitleCommon, filtertext, DefaultExt, outputfilename, Nothing, Nothing, True)

        ' Cancelling returns without writing anything.
        If dlgResult = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' A pending error is translated by CMDialogErrorCheck and shown indented six spaces, and
        ' nothing is saved.
        If Err.Number <> 0 Then

            MsgText.AppendLine("The following error occurred while saving to file:")
            MsgText.AppendLine()
            MsgText.Append(" "c, 6)
            MsgText.AppendLine(CMDialogErrorCheck(Err.Number))

            ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing)


            Exit Sub

        Else

            'change cursor
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            'Save the output file
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.OUTPUT_WINDOW Then
                ' Only an output window save is remembered, so a later quick save through
                ' SaveOutputFileDialog always writes output and never model data.
                OutputFilePathName = FORMMDI.CMDialogSave.FileName
            End If
            ' The active window value is passed as the flag that SaveOutputFile compares with 2
            ' and 3.
            SaveOutputFile(FORMMDI.CMDialogSave.FileName, FORMMDI.PrimaryWindowActive)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Quick save: writes the output window (flag 3) to the remembered OutputFilePathName without
    ''' prompting.
    ''' </summary>
    Friend Sub SaveOutputFileDialog()

        'Saves output to an already named text file.

        If Not String.IsNullOrEmpty(OutputFilePathName) Then
            'change cursor
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Save the output file
            SaveOutputFile(OutputFilePathName, 3)

            ' The wait cursor is restored here; SaveOutputFile itself does not change the cursor.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            ' With no remembered path, the user is asked for one and the save continues through
            ' the Save As flow.
            SaveOutputFileAsDialog()
        End If

    End Sub


End Module
