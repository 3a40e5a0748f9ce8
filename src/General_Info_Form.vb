' Shows a block of text lines to the user, either as an information box or as an OK/Cancel or
' Yes/No/Cancel question, and reports the choice through DialogResult and the Cancelled and
' ResponseYesorNo fields. Callers first fill the list (LST_Info, or the multi-column LSV_Info)
' through the Load... or Show...With... methods, which end in BindEnd. Then ShowData, ShowOKCancel
' or ShowYesNoCancel records the mode in mvarFormUsage and rearranges the buttons. ShowData only
' lays the form out and does not open it, while the two question methods also open it modally. In
' BatchMode the text goes to the batch error array and the Close/OK handlers are invoked instead
' of waiting for a user.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class General_Info_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Cancel handler sets this True; Yes and No set it False, and OK and Close leave the
    ''' False that Load put here.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' Load resets this to Cancel, and only Yes, No and Cancel change it, so a dialog closed with
    ''' OK, Close or the title-bar box reports Cancel here; read DialogResult to tell OK apart.
    ''' </summary>
    Friend ResponseYesorNo As System.Windows.Forms.DialogResult

    ''' <summary>
    ''' Chooses which button InfoForm_Activated focuses: Close for plain information, OK for
    ''' question dialogs.
    ''' </summary>
    Private Enum formusageEnum
        formusageInfo = 1
        formusageInfoQuestion = 2
    End Enum

    ''' <summary>
    ''' Written by ShowData and the two question methods before the form is shown, read by
    ''' InfoForm_Activated.
    ''' </summary>
    Dim mvarFormUsage As formusageEnum
    ''' <summary>
    ''' -1 means no help topic: the question layouts then hide Help and center Copy and File as a
    ''' pair.
    ''' </summary>
    Friend HelpTopic As HelpSource.HelpEnum = -1
    ''' <summary>
    ''' Backing store for SizeInfo; 0 keeps the designed list height.
    ''' </summary>
    Private mvarSizeInfo As Integer = 0


    ''' <summary>
    ''' Nothing in this form sets BTN_Help visible again, so the button stays hidden for the life of
    ''' this instance.
    ''' </summary>
    Friend Sub HideHelp()

        BTN_Help.Visible = False

    End Sub

    ''' <summary>
    ''' Copies the header label and every LST_Info line into the batch error array, staging each
    ''' through the shared SolveMod.BatchErrorArrayString. With ShowHeaderAndTabs each of those
    ''' lines gets a tab prefix and is preceded by an error marker line and the form caption;
    ''' otherwise they are written unprefixed. Rows shown in LSV_Info are not logged.
    ''' </summary>
    Friend Sub PrintFormToBatchLog(Optional ShowHeaderAndTabs As Boolean = False)


        Dim intLine As Integer
        Dim PrintString As String = ""


        If ShowHeaderAndTabs Then

            PrintString = vbTab

            'Print/Record in batch error list array
            SolveMod.BatchErrorArrayString = "  - Error: See information below"
            AddStringToBatchErrorArray(SolveMod.BatchErrorArrayString)
            SolveMod.BatchErrorArrayString = vbTab & Me.Text
            AddStringToBatchErrorArray(SolveMod.BatchErrorArrayString)

        End If


        'Print/Record in batch error list array
        SolveMod.BatchErrorArrayString = PrintString & (Me.LBL_Header.Text)
        AddStringToBatchErrorArray(SolveMod.BatchErrorArrayString)

        For intLine = 0 To Me.LST_Info.RENVEVIAList.Count - 1
            SolveMod.BatchErrorArrayString = PrintString & (Me.LST_Info.RENVEVIAList(intLine).Name)
            AddStringToBatchErrorArray(SolveMod.BatchErrorArrayString)
        Next intLine
    End Sub


    ''' <summary>
    ''' Mirrors Cancel into ResponseYesorNo for callers that read that field instead of
    ''' DialogResult.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        Me.Cancelled = True
        Me.ResponseYesorNo = System.Windows.Forms.DialogResult.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' Close and OK set only DialogResult, leaving Cancelled and ResponseYesorNo at their Load
    ''' values.
    ''' </summary>
    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Close.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub


    ''' <summary>
    ''' Any HelpTopic without an entry in HelpLinks falls back to the Home entry, so the indexer is
    ''' only used with a key known to be present.
    ''' </summary>
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        'Open appropriate help topic

        If Not HelpSource.HelpLinks.Keys.Contains(HelpTopic) Then
            HelpSource.HelpLinks(HelpSource.HelpEnum.Home).OpenHelpFile()
        Else
            HelpSource.HelpLinks(HelpTopic).OpenHelpFile()
        End If

    End Sub

    Private Sub BTN_No_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_No.Click

        Me.Cancelled = False
        Me.ResponseYesorNo = System.Windows.Forms.DialogResult.No
        Me.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Close()

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub BTN_Yes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Yes.Click

        Me.Cancelled = False
        Me.ResponseYesorNo = System.Windows.Forms.DialogResult.Yes
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()

    End Sub


    ''' <summary>
    ''' Focuses the default button each time the form is activated. In Yes/No/Cancel mode OK is
    ''' hidden and disabled, so no button is focused. Errors raised while focusing are swallowed.
    ''' </summary>
    Private Sub InfoForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try

            If mvarFormUsage = formusageEnum.formusageInfo Then
                With BTN_Close
                    If .Visible And .Enabled Then
                        .Focus()
                    End If
                End With
            Else
                With BTN_OK
                    If .Visible And .Enabled Then
                        .Focus()
                    End If
                End With
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+K is ignored outright; F1 runs the same code as the Help button.
    ''' </summary>
    Private Sub InfoForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Windows.Forms.Keys.Control And eventArgs.KeyCode = Keys.K Then
            Exit Sub
        Else
            If KeyCode = System.Windows.Forms.Keys.F1 Then
                'simulate help option selection
                Call BTN_Help_Click(BTN_Help, New System.EventArgs())

            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs when the form is first displayed, before any button can be pressed, so these are the
    ''' values a caller sees if the form is closed from the title bar. Also applies the shared
    ''' fonts.
    ''' </summary>
    Private Sub InfoForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        CommonControls.SetFonts(Me)
        Cancelled = False
        ResponseYesorNo = System.Windows.Forms.DialogResult.Cancel

    End Sub


    ''' <summary>
    ''' Joins the Name of every LST_Info line with CRLF and replaces the clipboard with it; lines
    ''' "A" and "B" give "A" &amp; vbCrLf &amp; "B".
    ''' </summary>
    Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click

        Dim intLine As Integer
        Dim ClipText As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        With LST_Info
            ' Returns before the clipboard is cleared, so an empty list leaves the previous
            ' clipboard content in place.
            If .RENVEVIAList.Count = 0 Then Exit Sub

            ClipText = .RENVEVIAList(0).Name

            For intLine = 1 To .RENVEVIAList.Count - 1
                ClipText = ClipText & vbCrLf & LST_Info.RENVEVIAList(intLine).Name
            Next intLine
        End With

        My.Computer.Clipboard.Clear()

        My.Computer.Clipboard.SetText(ClipText)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for a file name, then writes the header label, one blank line and each LST_Info line in
    ''' order. Output mode replaces any existing file at that path.
    ''' </summary>
    Private Sub BTN_File_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_File.Click


        Dim intLine As Integer
        Dim intFileNum As Integer

        Dim dlgTitle As String = "Save Information As"
        Dim dlgFilter As String = "Text (*.txt)|*.txt|" & "Data (*.dat)|*.dat"
        Dim DlgDefaultExt As String = ".txt"
        Dim DlgDefaultFile As String = "*.txt"

        ' Any result other than OK, including a cancelled dialog, leaves without creating a file.
        If DisplaySaveFileDialog(dlgTitle, dlgFilter, DlgDefaultExt, DlgDefaultFile, Me, Nothing, True) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' FreeFile supplies an unused file number; the path is read from
        ' FORMMDI.CMDialogSave.FileName after the dialog returned OK.
        intFileNum = FreeFile()

        ' Open file
        FileOpen(intFileNum, FORMMDI.CMDialogSave.FileName, OpenMode.Output)

        With LST_Info
            'Print heading information 
            PrintLine(intFileNum, LBL_Header.Text)
            PrintLine(intFileNum, "")

            For intLine = 0 To .RENVEVIAList.Count - 1
                'Print each element in list block
                PrintLine(intFileNum, LST_Info.RENVEVIAList(intLine).Name)
            Next intLine
        End With
        FileClose(intFileNum)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub


    'Takes text from stringgrid and displays it in this form
    Friend Sub ShowData(ByVal x As Integer, ByVal y As Integer, Optional ByVal BindListData As Boolean = True)

        ' Lays the form out as an information box at (x, y) without showing it; the caller opens
        ' it afterwards. When EXE_Mode is set, any error below is skipped and execution resumes at
        ' the next statement.
        If EXE_Mode Then On Error Resume Next

        mvarFormUsage = formusageEnum.formusageInfo

        ' ShowDataWithArray calls BindEnd itself and then reaches here with the default True, so
        ' BindEnd runs twice on that path; pass False to skip this call.
        If BindListData Then LST_Info.BindEnd()


        ' The Close and OK handlers set DialogResult to OK and close the form; unlike the question
        ' methods, this path does not return and carries on with the layout below.
        If BatchMode Then
            PrintFormToBatchLog()
            If BTN_Close.Visible Then
                Call BTN_Close_Click(BTN_Close, New System.EventArgs())
            End If
            If BTN_OK.Visible Then
                Call BTN_OK_Click(BTN_OK, New System.EventArgs())
            End If

        End If

        PNL_YesNoOkCancel.Visible = False
        FRM_QuestionControls.Visible = False

        Dim QuestionBoxHeight As Single

        Dim ResizeBoxesBy As Single
        ' SizeInfo picks the extra list height: 1 adds 1500, 2 adds 3000, and 0 or any other value
        ' leaves ResizeBoxesBy at 0.
        Select Case SizeInfo
            Case 0
                ResizeBoxesBy = 0
            Case 1
                ResizeBoxesBy = 1500

            Case 2
                ResizeBoxesBy = 3000

        End Select

        'move Info form down to bottom of question form since no button is there
        QuestionBoxHeight = FRM_InfoControls.Top - FRM_QuestionControls.Top

        ' QuestionBoxHeight is the vertical space between the tops of the hidden question frame
        ' and the info frame. Moving the info frame up to the question frame's top reclaims it;
        ' tops of 100 and 260 give 160.
        FRM_InfoControls.Top = FRM_QuestionControls.Top

        'Set new locations for buttons
        FRM_InfoControls.Height = FRM_InfoControls.Height + ResizeBoxesBy
        ' The frame and list grow by the same amount, and the four buttons below the list move
        ' down by it, keeping their distance from the list bottom. Every adjustment is relative to
        ' the current position.
        LST_Info.Height = LST_Info.Height + ResizeBoxesBy

        BTN_Copy.Top = BTN_Copy.Top + ResizeBoxesBy
        BTN_File.Top = BTN_File.Top + ResizeBoxesBy
        BTN_Help.Top = BTN_Help.Top + ResizeBoxesBy
        BTN_Close.Top = BTN_Close.Top + ResizeBoxesBy

        'Have to deal with auto-scaling
        Me.Height = Me.Height - QuestionBoxHeight + ResizeBoxesBy + 25.0!

        ' The form height has just become old height minus QuestionBoxHeight plus ResizeBoxesBy
        ' plus 25, e.g. 500 - 160 + 1500 + 25 = 1865. If the bottom edge now lies below the
        ' primary screen, the form moves up so its bottom meets the screen edge.
        If Me.Top + Me.Height > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height Then
            Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height

        End If

        ' Same for the right edge; only the primary screen's bounds are consulted.
        If Me.Left + Me.Width > System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width Then
            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width

        End If


        ' Switches to the default arrow while positioning and restores the caller's cursor
        ' afterwards, so a wait cursor set by the caller survives.
        Dim tmpCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' (0, 0) means no position requested, so the form is centered on its parent; any other
        ' pair sets Left and Top directly, overriding the clamp above.
        If x = 0 And y = 0 Then
            Me.StartPosition = FormStartPosition.CenterParent
        Else
            Me.Left = x
            Me.Top = y
        End If

        System.Windows.Forms.Cursor.Current = tmpCursor

    End Sub
    ''' <summary>
    ''' Turns the form into an OK/Cancel question and shows it modally; on return DialogResult is
    ''' OK, or Cancel with Cancelled True.
    ''' </summary>
    Friend Sub ShowOKCancel()

        If EXE_Mode Then On Error Resume Next

        mvarFormUsage = formusageEnum.formusageInfoQuestion
        LST_Info.BindEnd()
        ' The text is only logged, the visible Close/OK handler fires, and the method returns
        ' before any layout or ShowDialog.
        If BatchMode Then
            PrintFormToBatchLog()
            If BTN_Close.Visible Then
                Call BTN_Close_Click(BTN_Close, New System.EventArgs())
            End If
            If BTN_OK.Visible Then
                Call BTN_OK_Click(BTN_OK, New System.EventArgs())
            End If
            Exit Sub
        End If

        BTN_Yes.Visible = False
        BTN_Yes.Enabled = False
        BTN_No.Visible = False
        BTN_No.Enabled = False
        BTN_OK.Visible = True
        BTN_OK.Enabled = True

        PNL_YesNoOkCancel.BorderShowTop = False
        PNL_YesNoOkCancel.BorderShowBottom = True

        PNL_SecondayButtons.Dock = System.Windows.Forms.DockStyle.Top

        Dim PNL_YesNoOkCancelCenter As Single = (PNL_YesNoOkCancel.Width / 2)
        Dim ButtonLeft As Single

        'Position OK & Cancel
        ButtonLeft = BTN_Cancel.Left - BTN_OK.Left - BTN_OK.Width
        ' ButtonLeft is the gap between OK's right edge and Cancel's left edge. The pair is
        ' centered on the panel with that gap kept: center 200, OK width 75 and gap 10 put OK at
        ' 120 and Cancel at 205.
        BTN_OK.Left = PNL_YesNoOkCancelCenter - (ButtonLeft / 2) - BTN_OK.Width
        BTN_Cancel.Left = PNL_YesNoOkCancelCenter + (ButtonLeft / 2)

        BTN_Close.Visible = False

        Dim PNL_SecondayButtonsCenter As Single = (PNL_SecondayButtons.Width / 2)

        ' Without a help topic, Copy and File are centered as a pair the same way as OK/Cancel,
        ' and Help is hidden. Otherwise File is centered and Copy and Help flank it with the gap
        ' Copy and File had before this call: center 200, File width 80 and gap 10 put File at 160
        ' and Help at 250.
        If HelpTopic = -1 Then 'Set to -1 when no help topic available
            'Position Copy & File
            ButtonLeft = BTN_File.Left - BTN_Copy.Left - BTN_Copy.Width

            BTN_Copy.Left = PNL_SecondayButtonsCenter - (ButtonLeft / 2) - BTN_Copy.Width
            BTN_File.Left = PNL_SecondayButtonsCenter + (ButtonLeft / 2)
            BTN_Help.Visible = False 'prevents calculating center (relative to form center)
        Else
            ButtonLeft = BTN_File.Left - BTN_Copy.Left - BTN_Copy.Width

            'Position File in center
            BTN_File.Left = PNL_SecondayButtonsCenter - (BTN_File.Width / 2)
            'Position Copy and Help so there is a space of ButtonLeft between buttons
            BTN_Copy.Left = BTN_File.Left - ButtonLeft - BTN_Copy.Width
            BTN_Help.Left = BTN_File.Left + BTN_File.Width + ButtonLeft
        End If

        Dim tmpCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Cursor.Current = tmpCursor

        ' ShowDialog blocks until a button handler or the title bar closes the form.
        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same flow as ShowOKCancel, but with Yes, No and Cancel visible and OK hidden; the answer
    ''' ends up in both DialogResult and ResponseYesorNo.
    ''' </summary>
    Friend Sub ShowYesNoCancel()

        If EXE_Mode Then On Error Resume Next

        mvarFormUsage = formusageEnum.formusageInfoQuestion
        LST_Info.BindEnd()

        If BatchMode Then
            PrintFormToBatchLog()
            If BTN_Close.Visible Then
                Call BTN_Close_Click(BTN_Close, New System.EventArgs())
            End If
            If BTN_OK.Visible Then
                Call BTN_OK_Click(BTN_OK, New System.EventArgs())
            End If
            Exit Sub
        End If

        BTN_Yes.Visible = True
        BTN_Yes.Enabled = True
        BTN_No.Visible = True
        BTN_No.Enabled = True
        BTN_OK.Visible = False
        BTN_OK.Enabled = False

        PNL_YesNoOkCancel.Visible = True

        PNL_SecondayButtons.Dock = System.Windows.Forms.DockStyle.Top

        PNL_YesNoOkCancel.BorderShowTop = False
        PNL_YesNoOkCancel.BorderShowBottom = True


        Dim PNL_YesNoOkCancelCenter As Single = CSng(PNL_YesNoOkCancel.Width / 2)
        Dim ButtonLeft As Single

        'Position Yes & No
        ButtonLeft = BTN_No.Left - BTN_Yes.Left - (BTN_Yes.Width)

        ' ButtonLeft is the Yes-to-No gap. No is centered, and Yes and Cancel are placed that gap
        ' away on either side: center 200, widths of 80 and gap 10 put Yes at 70, No at 160 and
        ' Cancel at 250.
        BTN_No.Left = PNL_YesNoOkCancelCenter - (BTN_No.Width / 2)
        BTN_Yes.Left = BTN_No.Left - ButtonLeft - BTN_Yes.Width
        BTN_Cancel.Left = BTN_No.Left + BTN_No.Width + ButtonLeft
        BTN_Close.Visible = False

        Dim PNL_SecondayButtonsCenter As Single = CSng(PNL_SecondayButtons.Width / 2)

        ' Same Copy/File/Help arrangement as in ShowOKCancel.
        If HelpTopic = -1 Then 'Set to -1 when no help topic available
            'Position Copy & File
            ButtonLeft = BTN_File.Left - BTN_Copy.Left - BTN_Copy.Width

            BTN_Copy.Left = PNL_SecondayButtonsCenter - (ButtonLeft / 2) - BTN_Copy.Width
            BTN_File.Left = PNL_SecondayButtonsCenter + (ButtonLeft / 2)
            BTN_Help.Visible = False 'prevents calculating center (relative to form center)
        Else
            ButtonLeft = BTN_File.Left - BTN_Copy.Left - BTN_Copy.Width

            'Position File in center
            BTN_File.Left = PNL_SecondayButtonsCenter - (BTN_File.Width / 2)
            'Position Copy and Help so there is a space of ButtonLeft between buttons
            BTN_Copy.Left = BTN_File.Left - ButtonLeft - BTN_Copy.Width
            BTN_Help.Left = BTN_File.Left + BTN_File.Width + ButtonLeft

        End If

        Dim tmpCursor = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        System.Windows.Forms.Cursor.Current = tmpCursor

        Me.ShowDialog()

    End Sub

    ''' <summary>
    ''' Returns LBL_Question's own height, whereas ShowData measures the reclaimed space from the
    ''' frame positions.
    ''' </summary>
    Private Function GetQuestionBoxHeight() As Single
        'gets height of question box to calculate offset due to autoscaling
        GetQuestionBoxHeight = LBL_Question.Height

    End Function

    ''' <summary>
    ''' Loads DataString(1) through DataString(NumLines) into LST_Info; element 0 is skipped, so the
    ''' array needs at least NumLines + 1 elements. ClearList False appends to the existing lines.
    ''' With ShowFormNow it goes on to ShowData, after which the caller still has to open the form.
    ''' </summary>
    Friend Sub ShowDataWithArray(ByVal x As Integer, ByVal y As Integer, ByRef DataString() As String, ByRef NumLines As Integer, Optional ByRef ClearList As Boolean = True, Optional ByRef ShowFormNow As Boolean = True)

        Dim intLine As Integer

        With LST_Info
            If ClearList Then

                'Set list box's initial values, columns, etc
                .BindStart()

            End If

            For intLine = 1 To NumLines
                .RENVEVIAListAdd(DataString(intLine), -1)
            Next

            .BindEnd()
        End With

        If ShowFormNow Then ShowData(x, y)


    End Sub
    ''' <summary>
    ''' Shifts the list into a one-based array so ShowDataWithArray can read it: ["a", "b"] becomes
    ''' {Nothing, "a", "b"} with NumLines 2. An empty list gives NumLines 0 and adds nothing.
    ''' </summary>
    Friend Sub ShowDataWithList(ByVal x As Integer, ByVal y As Integer, ByRef DataList As List(Of String), Optional ByRef ClearList As Boolean = True, Optional ByRef ShowFormNow As Boolean = True)


        Dim tmpDataList As String() = DataList.ToArray
        Dim tmpDataList2(tmpDataList.Length) As String

        For n As Integer = 0 To tmpDataList.Length - 1
            tmpDataList2(n + 1) = tmpDataList(n)
        Next

        ShowDataWithArray(x, y, tmpDataList2, tmpDataList2.Length - 1, ClearList, ShowFormNow)


    End Sub

    ''' <summary>
    ''' Splits on Environment.NewLine and keeps empty pieces, so "a" &amp; NewLine &amp; "b" &amp;
    ''' NewLine yields three lines, the last one empty, and an empty builder yields one empty line.
    ''' The pieces are then shifted to one-based as in ShowDataWithList.
    ''' </summary>
    Friend Sub ShowDataWithStringBuilder(ByVal x As Integer, ByVal y As Integer, ByRef StringBuilder As System.Text.StringBuilder, Optional ByRef ClearList As Boolean = True, Optional ByRef ShowFormNow As Boolean = True)


        Dim tmpDataList As String() = StringBuilder.ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

        Dim tmpDataList2(tmpDataList.Length) As String

        For n As Integer = 0 To tmpDataList.Length - 1
            tmpDataList2(n + 1) = tmpDataList(n)
        Next

        ShowDataWithArray(x, y, tmpDataList2, tmpDataList2.Length - 1, ClearList, ShowFormNow)


    End Sub

    ''' <summary>
    ''' Fills LST_Info from a zero-based array, every element included, without changing the layout
    ''' or showing the form.
    ''' </summary>
    Friend Sub LoadListViewData(ByRef DataString() As String, Optional ByRef ClearList As Boolean = True)

        Dim NumLines As Integer = DataString.Length - 1
        Dim intLine As Integer

        With LST_Info
            If ClearList Then

                'Set list box's initial values, columns, etc
                .BindStart()

            End If

            For intLine = 0 To NumLines
                .RENVEVIAListAdd(DataString(intLine), -1)
            Next

            .BindEnd()
        End With


    End Sub
    ''' <summary>
    ''' Converts the list to an array and reuses the array overload.
    ''' </summary>
    Friend Sub LoadListViewData(ByRef DataList As List(Of String), Optional ByRef ClearList As Boolean = True)

        Dim TempArray As String() = DataList.ToArray

        LoadListViewData(TempArray, ClearList)

    End Sub
    ''' <summary>
    ''' Uses the same split rule as ShowDataWithStringBuilder, so a trailing newline adds an empty
    ''' last line.
    ''' </summary>
    Friend Sub LoadListViewData(ByRef DataList As System.Text.StringBuilder, Optional ByRef ClearList As Boolean = True)
        Dim tmpDataList As String() = DataList.ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
        LoadListViewData(tmpDataList, ClearList)

    End Sub

    ''' <summary>
    ''' NumLines is the last index read in both cases; ZeroIndexArray only decides whether element 0
    ''' is added too. The form is then opened as an OK/Cancel question.
    ''' </summary>
    Friend Sub ShowOKCancelWithArray(ByRef DataString() As String, ByRef NumLines As Integer, Optional ByRef ClearList As Boolean = True, Optional ByVal ZeroIndexArray As Boolean = False)

        Dim intLine As Integer

        With LST_Info
            If ClearList Then

                'Set list box's initial values, columns, etc
                .BindStart()

            End If

            For intLine = If(ZeroIndexArray, 0, 1) To NumLines
                .RENVEVIAListAdd(DataString(intLine), -1)
            Next

            .BindEnd()
        End With

        ShowOKCancel()

    End Sub
    ''' <summary>
    ''' One-based like ShowDataWithArray, with element 0 skipped, then opened as a Yes/No/Cancel
    ''' question.
    ''' </summary>
    Friend Sub ShowYesNoCancelWithArray(ByRef DataString() As String, ByRef NumLines As Integer, Optional ByRef ClearList As Boolean = True)

        Dim intLine As Integer

        With LST_Info
            If ClearList Then

                'Set list box's initial values, columns, etc
                .BindStart()

            End If

            For intLine = 1 To NumLines
                .RENVEVIAListAdd(DataString(intLine), -1)
            Next

            .BindEnd()
        End With

        ShowYesNoCancel()

    End Sub

    ''' <summary>
    ''' Shows a table instead of the single-column list, with LSV_Info taking LST_Info's place, then
    ''' ShowOKCancel opens the dialog. HeaderCols and both dimensions of DataString are one-based;
    ''' column 1 of each row becomes the item text and columns 2 to NumCols its subitems.
    ''' </summary>
    Friend Sub ShowOKCancelAsListViewWithArrays(ByRef HeaderCols() As String, ByRef NumCols As Integer, ByRef DataString(,) As String, ByRef NumLines As Integer, Optional ByRef ClearList As Boolean = True, Optional ByVal IsFirstColNumeric As Boolean = False)


        Dim intLine As Integer
        Dim intCol As Integer

        ' Copy, File and the batch log all read LST_Info, so they see none of this table's rows.
        LST_Info.Visible = False
        LSV_Info.Visible = True

        With LSV_Info
            ' ListView.Clear removes columns as well as items; with ClearList False the existing
            ' columns keep their headers and only missing ones are appended.
            If ClearList Then

                'Set list box's initial values, columns, etc
                .Clear()

            End If

            For intCol = 1 To NumCols

                ' if the first col is numberic assume the delta 0 and remaining as delta 0 elements
                ' adjust the width of each column
                If .Columns.Count < intCol Then .Columns.Add(HeaderCols(intCol))

            Next

            ' A numeric first column gets 100 pixels and the others share the rest equally,
            ' rounded down: width 700 and 4 columns give 100 then 200 each. Otherwise each column
            ' gets Width / NumCols, e.g. 600 / 4 = 150. Widths go to every existing column, which
            ' can be more than NumCols when the list was not cleared.
            If IsFirstColNumeric Then
                Dim delta0Width As Integer = 100
                Dim deltaOtherWidth As Integer = Int((.Width - delta0Width) / (NumCols - 1))
                .Columns(0).Width = delta0Width
                For i As Integer = 1 To .Columns.Count - 1
                    .Columns(i).Width = deltaOtherWidth
                Next
            Else
                Dim ColumnWidth As Integer = Int((.Width) / (NumCols))
                For i As Integer = 0 To .Columns.Count - 1
                    .Columns(i).Width = ColumnWidth
                Next
            End If

            For intLine = 1 To NumLines

                Dim NewListItem As New ListViewItem()
                NewListItem.Text = DataString(intLine, 1)

                For intCol = 2 To NumCols
                    NewListItem.SubItems.Add(DataString(intLine, intCol))
                Next

                .Items.Add(NewListItem)

            Next

        End With

        ShowOKCancel()


    End Sub

    ''' <summary>
    ''' Clearing the selection every time it changes keeps lines from staying highlighted.
    ''' </summary>
    Private Sub LST_Info_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Info.SelectedIndexChanged

        'avoids showing selection
        LST_Info.SelectedIndex = -1

    End Sub


    ''' <summary>
    ''' Chooses ShowData's extra list height (0 none, 1 adds 1500, 2 adds 3000), so it must be set
    ''' before ShowData runs.
    ''' </summary>
    Friend Property SizeInfo() As Integer
        Get
            Return mvarSizeInfo
        End Get
        Set(ByVal Value As Integer)
            mvarSizeInfo = Value
        End Set
    End Property

End Class
