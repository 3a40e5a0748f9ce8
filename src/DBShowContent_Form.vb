' Lets the user browse the sections of a library file and view or print their text. The file comes
' either from ShowPredefinedFile, which also hides the Select button, or from a DBSelect_Form
' dialog, and both routes fill the section list through DatabaseObj(1). Show copies each selected
' section to a temporary file with CopyDBSect, reads it into the item list line by line, and
' deletes it. Picking a new file or changing the section selection resets the item list until Show
' is pressed again. CurrentFileName links all of these steps.
Option Strict Off
Option Explicit On

Friend Class DBShowContent_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Path of the library being browsed. Both file-loading routes set it, and Show reads it to
	''' copy sections.
	''' </summary>
	Dim CurrentFileName As String
    Private Sub ShowDBForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
            Call BTN_Help_Click(BTN_Help, New System.EventArgs())
            'Help
        End If
    End Sub

    Friend Sub ShowPredefinedFile(ByRef LocalParentForm As System.Windows.Forms.Form, ByRef FileName As String, ByRef FileDescription As String)
        ' In EXE mode a failing statement is skipped, so the form still opens with whatever was
        ' filled in.
        If EXE_Mode Then On Error Resume Next

        CurrentFileName = FileName

        LBL_DBFileName.Text = TrimFileName(CurrentFileName, 50)
        LBL_DBName.Text = FileDescription

        Call DatabaseObj(1).FillDBSections_List(Me.LST_DBSections, -1, CurrentFileName, False)

        Me.BTN_Show.Enabled = True
        Me.BTN_Print.Enabled = True

        ' The file is fixed here, so Select is hidden and both labels take its left margin on both
        ' sides. For example, with Select.Left 10 and a client width of 400, each label is 380
        ' wide.
        Me.BTN_Select.Visible = False
        With Me.LBL_DBFileName
            .Left = Me.BTN_Select.Left
            .Width = Me.ClientSize.Width - 2 * Me.BTN_Select.Left
        End With
        With Me.LBL_DBName
            .Left = Me.BTN_Select.Left
            .Width = Me.ClientSize.Width - 2 * Me.BTN_Select.Left
        End With

        ' For an empty library every action button is disabled, and a placeholder line is added
        ' with nothing left selected.
        If Me.LST_DBSections.RENVEVIAList.Count = 0 Then
            Me.BTN_SelectDB_All.Enabled = False
            Me.BTN_SelectDB_None.Enabled = False
            Me.BTN_Show.Enabled = False
            Me.BTN_Print.Enabled = False
            Me.LST_DBSections.RENVEVIAListAdd("There are no sections in this library.")
            Me.LST_DBSections.SelectedItems.Clear()
        End If
    End Sub

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click
        Me.Close()
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call HelpLinks(HelpSource.HelpEnum.Browsing_Content_of_Databases).OpenHelpFile()
    End Sub

    Private Sub BTN_Print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Print.Click
        Call PrintText(LST_DBItems)
    End Sub

    Private Sub BTN_Select_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select.Click
        Dim DBFileOpen As New DBSelect_Form
        If EXE_Mode Then On Error Resume Next

        With DBFileOpen
            .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
            .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
            .LoadDBList()
            Call .ShowDialog()
            ' On cancel the dialog is disposed and the previous file stays current.
            If .DialogResult = System.Windows.Forms.DialogResult.OK Then
            Else
                .Dispose()
                Exit Sub
            End If
            CurrentFileName = .SelectedDBFilename
            .Dispose()
        End With

        LBL_DBFileName.Text = TrimFileName(CurrentFileName, 50)
        LBL_DBName.Text = GetDBName(CurrentFileName, False)
        Call DatabaseObj(1).FillDBSections_List(Me.LST_DBSections, -1, CurrentFileName, False)

        ' Resets the item list so lines from the previous file are not left showing.
        Me.LST_DBItems.BindStart()
        Me.LST_DBItems.BindEnd()
        Me.BTN_Show.Enabled = True
        Me.BTN_Print.Enabled = True

    End Sub

    Private Sub BTN_Show_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Show.Click
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Dim SectionNum As Integer
        Dim TempFileName As String
        Dim FileNum As Integer
        Dim BufferString As String
        Dim WriteString As String

        Call Me.LST_DBItems.BindStart()

        ' One temporary path is reused for every section. Each copy is deleted after reading, so
        ' the FileExists check below only sees output from the current CopyDBSect call.
        TempFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeLocalDBConnect)
        For I = 0 To Me.LST_DBSections.RENVEVIAList.Count - 1
            ' A section value of 0 falls back to the row index. For example, the third row with
            ' value 0 copies section 2.
            SectionNum = LST_DBSections.RENVEVIAList.Item(I).Value
            'the default value is 0
            If SectionNum = 0 Then SectionNum = I
            If Me.LST_DBSections.GetSelected(I) Then
                Call CopyDBSect("", CurrentFileName, SectionNum, 2)
                If FileExists(TempFileName) Then
                    FileNum = FreeFile()
                    FileOpen(FileNum, TempFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                    Do Until EOF(FileNum)
                        BufferString = LineInput(FileNum)
                        ' Leading and trailing spaces are dropped from each line before it is
                        ' listed.
                        WriteString = BufferString.Trim()
                        Me.LST_DBItems.RENVEVIAListAdd(WriteString, -1)
                    Loop
                    'Close Open Files
                    FileClose(FileNum)
                    Kill(TempFileName)
                End If
            End If
        Next I

        Call Me.LST_DBItems.BindEnd()

        ' If no selected section produced any lines, "Empty" is shown.
        If Me.LST_DBItems.RENVEVIAList.Count = 0 Then
            Me.LST_DBItems.RENVEVIAListAdd("Empty", -1)
        End If

    End Sub

    Private Sub ShowDBForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next

        Call SetFonts(Me)

        ' Removes the window's control box.
        Call AddOrRemoveControlBox(Me, False)
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub LST_DBSections_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_DBSections.SelectedIndexChanged

        ' Any change in section selection clears the shown lines, so the item list always matches
        ' the last Show press.
        LST_DBItems.BindStart()
        LST_DBItems.BindEnd()

    End Sub

    Private Sub BTN_SelectDB_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectDB_All.Click
        ' Select All and Select None both go through ListSelect and differ only in the first
        ' argument.
        Call ListSelect(-1, Me.LST_DBSections, True)
    End Sub

    Private Sub BTN_SelectDB_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectDB_None.Click
        Call ListSelect(0, Me.LST_DBSections, True)
    End Sub

End Class
