Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The windows a job opens while it runs (message boxes, file dialogs, the program's own modal
''' windows), answered from a timer as a user would answer them. Shared by the fixtures.
''' </summary>
Friend Module TestDialogs

    ''' <summary>What was seen while a job ran.</summary>
    Friend Class DialogLog
        Public ReadOnly Messages As New List(Of String)
        Public ReadOnly Shown As New List(Of Form)
        Public Failure As Exception
    End Class

    <ThreadStatic> Private tAnswer As Func(Of Form, Boolean)
    <ThreadStatic> Private tLog As DialogLog
    <ThreadStatic> Private tMessageAnswer As DialogResult
    <ThreadStatic> Private tTicks As Integer

    ''' <summary>
    ''' Runs Job. Each window other than the main window that becomes visible meanwhile is handed
    ''' once to Answer, which may fill it, click in it (through AnswerNested when that opens another
    ''' modal window) or close it, and returns True when it took the window. Message boxes that
    ''' Answer does not take are noted in the log and answered with MessageAnswer. A modal window
    ''' still open after a minute is cancelled and noted as a failure, so a job never hangs.
    ''' </summary>
    Friend Function RunWithDialogs(ByVal Job As Action, Optional ByVal Answer As Func(Of Form, Boolean) = Nothing,
                                   Optional ByVal MessageAnswer As DialogResult = DialogResult.OK) As DialogLog
        Dim OldAnswer = tAnswer, OldLog = tLog, OldMessageAnswer = tMessageAnswer
        tAnswer = Answer : tLog = New DialogLog : tMessageAnswer = MessageAnswer : tTicks = 0
        Dim Log As DialogLog = tLog
        Try
            AnswerNested(Job)
        Finally
            tAnswer = OldAnswer : tLog = OldLog : tMessageAnswer = OldMessageAnswer
        End Try
        Return Log
    End Function

    ''' <summary>
    ''' Runs an action (a click that opens a modal window) with a ticker of its own: Mono does not
    ''' tick a timer again while its handler runs.
    ''' </summary>
    Friend Sub AnswerNested(ByVal Action As Action)
        Dim Ticker As New Timer With {.Interval = 150}
        AddHandler Ticker.Tick, AddressOf Tick
        Ticker.Start()
        Try
            Action()
        Finally
            Ticker.Stop()
            Ticker.Dispose()
        End Try
    End Sub

    Private Sub Tick(ByVal Sender As Object, ByVal E As EventArgs)
        Dim Log As DialogLog = tLog
        If Log Is Nothing Then Exit Sub
        tTicks += 1
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not F.Visible OrElse F Is FORMMDI OrElse Log.Shown.Contains(F) Then Continue For
            Log.Shown.Add(F)
            Dim Taken As Boolean = False
            Try
                If tAnswer IsNot Nothing Then Taken = tAnswer(F)
            Catch Ex As Exception
                If Log.Failure Is Nothing Then Log.Failure = Ex
                If F.Modal Then F.Close()
                Continue For
            End Try
            If Not Taken AndAlso F.GetType().Name = "MessageBoxForm" Then
                Log.Messages.Add(MessageText(F))
                F.DialogResult = tMessageAnswer
                F.Close()
            End If
        Next
        If tTicks > 400 Then
            For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                If F.Visible AndAlso F.Modal Then
                    If Log.Failure Is Nothing Then Log.Failure = New TimeoutException(F.GetType().Name & " was left open: " & F.Text)
                    F.DialogResult = DialogResult.Cancel
                    F.Close()
                End If
            Next
        End If
    End Sub

    ''' <summary>The caption and text of a message box.</summary>
    Friend Function MessageText(ByVal F As Form) As String
        Dim Parts As New List(Of String)
        For Each Fi In F.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            If Fi.FieldType Is GetType(String) AndAlso Fi.GetValue(F) IsNot Nothing Then Parts.Add(CStr(Fi.GetValue(F)))
        Next
        Return F.Text & ": " & String.Join(" | ", Parts)
    End Function

    ''' <summary>Answers Mono's open or save file window with a path, as typing it and pressing the button.</summary>
    Friend Sub AnswerFileDialog(ByVal DialogWindow As Form, ByVal FilePath As String)
        Dim Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Dialog As FileDialog = CType(DialogWindow.GetType().GetField("owner", Flags).GetValue(DialogWindow), FileDialog)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Dialog), ComboBox).Text = FilePath
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Flags).Invoke(Dialog, {Nothing, EventArgs.Empty})
    End Sub

    ' Analysis > Analysis Setup, the section whose header reads Header, the job done in its panel,
    ' then OK.
    Friend Function InSection(Of T As UserControl)(ByVal Header As String, ByVal Job As Action(Of T)) As DialogLog
        Return RunWithDialogs(Sub() FORMMDI.tb_Analysis_AnalysisSetup.PerformClick(),
            Function(F As Form)
                If Not TypeOf F Is AnalysisSetup_Form Then Return False
                ' The Goal Seek and Control group opens, then its section.
                For Each Title In {"Goal Seek and Control", Header}
                    Dim Label As Label = F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(L) L.Text.EndsWith(Title))
                    GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Label, {EventArgs.Empty})
                Next
                Job(F.Controls.Find("PNL_SectionUCSpace", True)(0).Controls.OfType(Of T)().First())
                CType(F.Controls.Find("BTN_OK", True)(0), Button).PerformClick()
                Return True
            End Function)
    End Function

    ' Shows a section of the open Analysis Setup window by a click on its header.
    Friend Sub ClickSection(ByVal F As Form, ByVal Header As String)
        Dim L As Label = F.Controls.Find("AccordionControl", True)(0).Controls.OfType(Of Label)().First(Function(X) X.Text.Trim() = Header)
        GetType(Label).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(L, {EventArgs.Empty})
    End Sub

    ''' <summary>Answers a name window with OK, after typing the name when one is given.</summary>
    Friend Function AnswerName(Optional ByVal Name As String = Nothing) As Func(Of Form, Boolean)
        Return Function(F As Form) As Boolean
                   If Not TypeOf F Is General_Textbox_Form Then Return False
                   If Name IsNot Nothing Then CType(F, General_Textbox_Form).TXT_Name.Text = Name
                   CType(F, General_Textbox_Form).BTN_OK.PerformClick()
                   Return True
               End Function
    End Function

    ''' <summary>Answers a file window with a path.</summary>
    Friend Function AnswerFile(ByVal FilePath As String) As Func(Of Form, Boolean)
        Return Function(F As Form) As Boolean
                   If F.GetType().Name <> "DialogForm" Then Return False
                   AnswerFileDialog(F, FilePath)
                   Return True
               End Function
    End Function

End Module
