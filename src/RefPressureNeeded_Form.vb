''' <summary>
''' Shows a dialog listing the junctions that lack a reference pressure upstream, downstream or
''' both, with buttons to copy the grid, open help or close. The Load handler sizes the grid, turns
''' on key preview so F1 reaches the form from any control, and writes the default explanation into
''' the message label. The IsSystemCurve and IsAfterSpecialJctChange properties each replace that
''' label text with a situation-specific message when set to True. Because Load resets IsSystemCurve
''' to False and then overwrites the label, a True flag has to be set after the form has loaded for
''' its message to stay visible.
''' </summary>
Friend Class RefPressureNeeded_Form
    Inherits System.Windows.Forms.Form


#Region "vb6 code - migrated"

    Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click
        ' Sends the contents of the junction grid to the clipboard through the shared helper, so
        ' users can paste the list elsewhere.
        Call CommonControls.CopyGridToClipboard(GRD_PressuresNotDefined)
    End Sub

    Private Sub PressureNotDefinedForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        'Do not change this code
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
            ' necessary because these shortcuts conflict with Visual Studio CTRL-K and, if not handled, will cause Visual Studio to hang.
            Exit Sub
        End If

        ' F1 runs the same handler as the Help button. It works even when a child control has
        ' focus because KeyPreview is turned on in Load.
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                Call BTN_Help_Click(BTN_Help, New System.EventArgs())
        End Select

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        Call HelpSource.HelpLinks(HelpSource.HelpEnum.The_Role_of_Pressure_Junctions).OpenHelpFile()

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        Me.Close()

    End Sub

    Private Sub BTN_Print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Print.Click

    End Sub

    Private Sub PressureNotDefinedForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' Set on every activation so that pressing Enter triggers OK and closes the dialog.
        AcceptButton = BTN_OK

    End Sub


    Private Sub PressureNotDefinedForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        Call CommonControls.SetFonts(Me)

        ' Without key preview, F1 pressed while the grid has focus would never reach the form's
        ' KeyDown handler.
        Me.KeyPreview = True

        ' Assigning False only stores the flag, because the setter changes the label only for
        ' True. The default text on the next line therefore stands unless a flag is set to True
        ' later.
        Me.IsSystemCurve = False

        Me.LBL_Message.Text = AFTAppName & " requires a pressure to be defined somewhere in " & _
            "the network to be used as a reference point.  Additional reference pressures must also be supplied in " & _
            "certain cases, such as upstream of a PRV.  Below is a list of the junctions that do not have a reference " & _
            "pressure defined on the upstream side, downstream side or both.  Please click on OK and correct the " & _
            "problems.  " & _
            "Click the Help button for additional information."

        Call CommonControls.SizeGridGeneric(GRD_PressuresNotDefined, 10, 0, False, False)

    End Sub

    Private Sub PressureNotDefinedForm_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub GRD_PressuresNotDefined_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PressuresNotDefined.MouseWheel

        With GRD_PressuresNotDefined

            ' Each wheel notch scrolls five rows whatever the size of Delta. A positive Delta
            ' scrolls up while the top row is at least 1, and a negative Delta scrolls down while
            ' the last visible row is below the row count.
            If e.Delta > 0 And .TopRow >= 1 Then

                .TopRow = .TopRow - 5

            ElseIf e.Delta < 0 And .BottomRow < .Rows Then

                .TopRow = .TopRow + 5

            End If

        End With

    End Sub

    ''' <summary>
    ''' Backing field for IsSystemCurve. It is read back by the getter and is not used anywhere else
    ''' in the form.
    ''' </summary>
    Private mvarIsSystemCurve As Boolean
    Friend Property IsSystemCurve() As Boolean
        Get

            IsSystemCurve = mvarIsSystemCurve

        End Get
        Set(ByVal Value As Boolean)

            mvarIsSystemCurve = Value

            ' Only a True value rewrites the label. Setting False leaves whatever message is
            ' currently shown.
            If Value Then

                Dim MessageString As String = Nothing

                MessageString = "The process of making a pump/system curve requires " & AFTAppName
                MessageString = MessageString & " to change pumps with curves to pumps with assigned flows. Click the Graph Data window Information button."
                MessageString = MessageString & " The system curve cannot be created because this mode configuration " & _
                    "lacks a reference pressure."
                MessageString = MessageString & " Click the Help button for additional information."

                Me.LBL_Message.Text = MessageString

            End If

        End Set
    End Property

    Private mvarIsAfterSpecialJctChange As Boolean
    Friend Property IsAfterSpecialJctChange() As Boolean
        Get

            IsAfterSpecialJctChange = mvarIsAfterSpecialJctChange

        End Get
        Set(ByVal Value As Boolean)

            mvarIsAfterSpecialJctChange = Value

            ' As with IsSystemCurve, only True changes the label. If both flags are set to True,
            ' the one assigned last decides the text shown.
            If Value Then

                Dim MessageString As String = Nothing

                MessageString = AFTAppName & " has changed a junction state that has isolated part of the system."
                MessageString += " This can happen, for example, when a valve closes or a pump starts operating in a controlled manner."
                MessageString += " This new model configuration now is NOT defined beacuse there is one or more areas that do not have a reference pressure defined."
                MessageString += " Below is a list of the junctions that do not have a reference pressure, defined on the upstream side, downstream side or both."
                MessageString += " Please click OK and change the model to include the required reference pressures. Click the Help button for more information on this issue."

                Me.LBL_Message.Text = MessageString

            End If

        End Set
    End Property

#End Region

End Class
