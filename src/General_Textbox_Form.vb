''' <summary>
''' A single-text-entry dialog whose caller sets the four validation fields before showing it, then
''' reads DialogResult to learn whether the user confirmed. The OK handler checks TXT_Name in a
''' fixed order: forbidden characters, then blank, then the numeric rules. Only when every check
''' passes does it close with OK; otherwise it shows a message and leaves the form open for
''' correction. Cancel always closes with Cancel. A contact variant reveals phone and location
''' fields, and a help picture shows a DevExpress hint that stays up until the mouse leaves it.
''' </summary>
Friend Class General_Textbox_Form
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each character in this string is tested on its own, so "/\" rejects any name containing
    ''' either a slash or a backslash; the empty default skips the check.
    ''' </summary>
    Friend CharsNotAllowed As String = ""
    Friend DontAllowOnlyNumericNames As Boolean = False
    Friend OnlyNumericData As Boolean = False
    Friend OnlyPositiveNoneZero As Boolean = False

    ''' <summary>
    ''' One shared controller, so the hint shown on hover is the same one that MouseLeave hides.
    ''' </summary>
    Dim TTController As New DevExpress.Utils.ToolTipController

    Friend Sub ShowContactForm_DEAD(ByRef LocalParentForm As System.Windows.Forms.Form)
        ' When EXE_Mode is set, any runtime error here is skipped and execution continues with the
        ' next statement.
        If EXE_Mode Then On Error Resume Next


        LBL_Phone.Visible = True
        TXT_Phone.Visible = True
        LBL_Location.Visible = True
        TXT_Location.Visible = True
        chkOption.Visible = False
        Text = AFTAppName & " User Log Contact Information"
        LBL_Header.Text = "Contact &Name"


        ' The resize comes after the visibility changes, repeating the call made on Load with the
        ' same panel and margin.
        SetFormHeight(Me, pnlOK, 10)

    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If EXE_Mode Then On Error Resume Next

        Dim MsgText As String

        ' The character check runs before the blank check, so forbidden characters are reported
        ' even when the rest of the name is empty.
        For I As Integer = 0 To CharsNotAllowed.Length - 1
            If TXT_Name.Text.Contains(CharsNotAllowed(I)) Then
                MsgText = "The name cannot contain any of the following characters: " & CharsNotAllowed
                ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If
        Next

        If String.IsNullOrWhiteSpace(TXT_Name.Text) Then
            If OnlyNumericData Then
                MsgText = "No number was entered."
                ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            Else
                MsgText = "No name was entered."
                ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            End If
            Exit Sub
        Else
            ' Any text that Single.TryParse accepts after trimming counts as only numeric, for
            ' example "12" or "3.5", while "12a" passes.
            If DontAllowOnlyNumericNames Then
                Dim ThisResult As Single
                If Single.TryParse(TXT_Name.Text.Trim, ThisResult) Then
                    MsgText = "The name cannot be only numeric."
                    ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            End If

            If OnlyNumericData Then
                Dim ThisResult As Single
                If Single.TryParse(TXT_Name.Text.Trim, ThisResult) Then
                    If OnlyPositiveNoneZero Then
                        ' This is reached only after TryParse has succeeded. With
                        ' OnlyPositiveNoneZero set, "0" or "-2" gives a value of zero or less and
                        ' is rejected, while "0.5" passes.
                        Dim ThisNumber As Single = CommonNumbers.CSingle(TXT_Name.Text.Trim, False, False)
                        If ThisNumber <= 0 Then
                            MsgText = "Only positive numbers can be entered."
                            ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                            Exit Sub
                        End If
                    End If
                Else
                    MsgText = "Only numeric data can be entered."
                    ShowMessage(MsgText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Exit Sub
                End If
            End If
        End If


        ' This is reached only when no check has exited early. Setting DialogResult before Close
        ' lets the caller read OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub NameForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        With TXT_Name
            ' Focus is given only when the box can take it, but the whole text is selected either
            ' way, so typing replaces the old value.
            If .Enabled And .Visible Then .Focus()
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With

    End Sub
    Private Sub NameForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        End If

    End Sub
    Private Sub NameForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetFonts(Me)
        SetFormHeight(Me, pnlOK, 10)

    End Sub

    Private Sub PIC_MultiScenarioHelp_Hover(sender As Object, e As EventArgs) Handles PIC_MultiScenarioHelp.MouseHover
        ' The multi-scenario help text is fixed here regardless of how the form is being used.
        ShowTooltip("Multi-Scenario Folder", "A Multi-Scenario Pump vs. System Curve folder contains data that is DISCONNECTED from the original scenario and static." & vbCrLf & vbCrLf &
                    "Which means that any changes to the original scenario will NOT be reflected in this data and the data will become ‘out-of-date’ from the scenario.")
    End Sub

    Private Sub PIC_MultiScenarioHelp_MouseLeave(sender As Object, e As EventArgs) Handles PIC_MultiScenarioHelp.MouseLeave
        TTController.HideHint()
    End Sub

    Private Sub ShowTooltip(Title As String, Tip As String, Optional Image As System.Drawing.Bitmap = Nothing,
                            Optional Animated As Boolean = False)
        Dim TargetLocation As Point = Windows.Forms.Cursor.Position
        ' The hint is placed 10 pixels right of and 30 pixels above the cursor, so the pointer
        ' does not cover it.
        TargetLocation.X += 10
        TargetLocation.Y += -30
        ' Show the hint for a specific position on the screen. 
        Dim args As DevExpress.Utils.ToolTipControllerShowEventArgs = New DevExpress.Utils.ToolTipControllerShowEventArgs()
        ' HTML is turned off, so any markup in Title or Tip appears as literal text.
        args.AllowHtmlText = DevExpress.Utils.DefaultBoolean.False
        args.Title = Title
        args.ToolTip = Tip
        args.ImageOptions.Image = Image
        args.ShowBeak = True

        ' AutoHide is off, so the hint stays visible until MouseLeave calls HideHint.
        args.AutoHide = False
        TTController.ShowHint(args, TargetLocation)
    End Sub

End Class
