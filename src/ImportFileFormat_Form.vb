''' <summary>
''' Previews the start of an import file and collects two parsing choices: whether to skip the first
''' line and which separator to use. A caller fills the preview through ShowResistanceFormat or
''' ShowPumpFormat, then reads IgnoreFirstLine and Separator once the dialog closes with OK or
''' Cancel. Load resets both choices, and the check box and option buttons update them.
''' </summary>
Friend Class ImportFileFormat_Form
    Inherits System.Windows.Forms.Form

    Friend IgnoreFirstLine As Boolean
    ''' <summary>
    ''' Separator code set by the option handlers: 0 comma, 1 space, 2 tab.
    ''' </summary>
    Friend Separator As Integer

    Const UTF8_BYTEORDERMARK As String = "ï»¿"

    Private Sub DataFormatForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
        End If
    End Sub

    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CHK_IgnoreFirstLine_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_IgnoreFirstLine.CheckStateChanged
        IgnoreFirstLine = CommonNumbers.CBoolean(CommonStrings.ToSTR(CInt(CHK_IgnoreFirstLine.CheckState)))
    End Sub

    Friend Sub ShowResistanceFormat(ByRef FileName As String, ByRef FormatText As String)
        ' The current cursor is saved, the default one is shown while the file loads, and the
        ' saved cursor is restored afterwards.
        Dim CCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.Default
        LoadFileIntoList(FileName)
        LBL_Contents.Text = "Contents: " + FormatText
        Cursor.Current = CCursor
    End Sub

    ''' <summary>
    ''' Same steps as ShowResistanceFormat; only the format text passed by the caller differs.
    ''' </summary>
    Friend Sub ShowPumpFormat(ByRef FileName As String, ByRef FormatText As String)
        Dim CCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.Default
        LoadFileIntoList(FileName)
        LBL_Contents.Text = "Contents: " + FormatText
        Cursor.Current = CCursor
    End Sub

    ''' <summary>
    ''' Fills the list with the file's leading lines, one item per line, for preview only; nothing
    ''' here parses them.
    ''' </summary>
    Private Sub LoadFileIntoList(ByRef FileName As String)

        Me.ForeColor = Color.FromKnownColor(KnownColor.WindowText)

        'Open File
        Dim F As Integer = FreeFile()
        FileOpen(F, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        'Read File Contents into List Box
        Dim LineCount As Integer
        Dim TLine As String
        LineCount = 0

        LST_FileContents.BindStart()
        ' The counter starts at 0 and the test is <=, so with a maximum of 100, counts 0 through
        ' 101 pass and up to 102 lines are read, fewer if the file ends first.
        Do While LineCount <= ComponentData.GeneralPref.MaxDataPointsInTables + 1 And Not EOF(F)

            'Get next line from input file and remove BOM
            TLine = LineInput(F).Replace(UTF8_BYTEORDERMARK, "")

            'Add to list
            LST_FileContents.RENVEVIAListAdd(TLine, -1)

            'increment line counter
            LineCount += 1

        Loop
        LST_FileContents.BindEnd()

        'Close file
        FileClose(F)

    End Sub

    Private Sub DataFormatForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CommonControls.SetFonts(Me)
        Me.ForeColor = Color.FromKnownColor(KnownColor.WindowText)
        IgnoreFirstLine = False
        Separator = 0
    End Sub

    Private Sub OPT_Separator_Comma_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Separator_Comma.CheckedChanged
        Separator = 0
    End Sub

    Private Sub OPT_Separator_Space_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Separator_Space.CheckedChanged
        Separator = 1
    End Sub

    Private Sub OPT_Separator_Tab_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Separator_Tab.CheckedChanged
        Separator = 2
    End Sub

End Class
