' Dialog that lets the user choose whether transient output is written for all times or only for
' start/end time ranges typed into a grid. On load it reads FORMOutput.TransientFileDataType (0
' all times, 1 user specified) to set the option buttons, and for 1 it fills the grid from
' FORMOutput.TransientFileData. OK writes the choice back and, for user specified, copies the grid
' into TransientFileData and gives it the transient time units. Cancel closes without touching
' FORMOutput. The option buttons enable or disable the controls in the time-frame container.
Imports C1.Win.C1FlexGrid

Friend Class OutputTimeFrame_Form

    Friend Cancelled As Boolean

    Dim RowOnFocus As Integer
    Dim ColOnFocus As Integer

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click

        HelpLinks(HelpEnum.Output_File_Time_Frame).OpenHelpFile()

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If OPT_TimeFrame_AllTimes.Checked Then
            ' Any state other than All Times checked is stored as 1, so only two values ever leave
            ' this form.
            FORMOutput.TransientFileDataType = 0
        Else
            FORMOutput.TransientFileDataType = 1
        End If

        If FORMOutput.TransientFileDataType = 1 Then
            ' Only the user-specified case copies grid rows; choosing all times leaves any earlier
            ' TransientFileData as it was.
            FORMOutput.TransientFileData.TransferDataFromGrid(GRD_TimeData, 1, 1, 1, 0)
            ' The X units and the first Y series both take the model's transient time units, since
            ' the Start and End columns are both times.
            FORMOutput.TransientFileData.XUnits = ComponentData.TransientControl.TimeUnits
            FORMOutput.TransientFileData.YUnits(1) = ComponentData.TransientControl.TimeUnits
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub OutputFileTimeForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Ctrl+K returns early, before the F1 check, and does nothing here.
        If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
            Exit Sub
        End If

        'Do something depending on the key pressed

        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                ' F1 reaches this handler from any control because KeyPreview is turned on during
                ' load.
                BTN_Help_Click(Me.BTN_Help, New System.EventArgs())
        End Select

    End Sub

    Private Sub OutputFileTimeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        SetFonts(Me)

        Me.KeyPreview = True

        Cancelled = False

        Select Case FORMOutput.TransientFileDataType
            Case 0
                OPT_TimeFrame_AllTimes.Checked = True
            Case 1
                OPT_TimeFrame_UserSpecified.Checked = True
        End Select

        With GRD_TimeData

            ' After the grid is sized, rows from 1 on get their number in column 0, and row 0
            ' holds the Start and End captions with the time units.
            SetGridMaxRows(GRD_TimeData, 1)

            Dim RW As Integer
            For RW = 1 To .Rows - 1
                .TextMatrix(RW, 0) = ToSTR(RW)
            Next

            .TextMatrix(0, 1) = "Start" & vbCr & AddParen(ComponentData.TransientControl.TimeUnits, False)
            .TextMatrix(0, 2) = "End" & vbCr & AddParen(ComponentData.TransientControl.TimeUnits, False)

            .Row = 1
            .Col = 1

            ' The grid is filled only for type 1, so with all times it opens empty.
            If FORMOutput.TransientFileDataType = 1 Then FORMOutput.TransientFileData.LoadDataIntoGrid(GRD_TimeData)

            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter

            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .ExtendLastCol = True
            ' Column widths are fitted after the data load so loaded values fit as well as the
            ' headers.
            .AutoSize(0, 2, False, 20)
        End With

    End Sub

    Private Sub GRD_TimeData_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TimeData.AfterEdit
    End Sub

    Private Sub GRD_TimeData_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TimeData.BeforeEdit
    End Sub

    Private Sub GRD_TimeData_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_TimeData.ValidateEdit

        With GRD_TimeData
            ' An empty cell is accepted so a value can be cleared; non-numeric text is wiped and
            ' the edit is cancelled.
            If String.IsNullOrEmpty(.EditText) Then
            Else
                ' Validate number
                If Not IsNumeric(.EditText) Then
                    .EditText = ""
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            eventArgs.Cancel = False
        End With


    End Sub

    Private Sub OPT_TimeFrame_AllTimes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_TimeFrame_AllTimes.CheckedChanged

        ' False disables the controls in FRM_TimeFrame; the user-specified handler passes True to
        ' enable them.
        EnableControlsInContainer(Me, FRM_TimeFrame, False, False, True)

    End Sub

    Private Sub OPT_TimeFrame_UserSpecified_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_TimeFrame_UserSpecified.CheckedChanged

        EnableControlsInContainer(Me, FRM_TimeFrame, True, False, True)
        With GRD_TimeData
            ' Moving to cell (1,1) and focusing the grid lets the user type the first start time
            ' at once.
            .Row = 1
            .Col = 1
            If .Enabled And .Visible Then .Focus()
        End With

    End Sub

    Private Sub GRD_TimeData_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_TimeData.MouseWheel
        With GRD_TimeData
            ' Each wheel notch scrolls five rows, with only the sign of Delta choosing the
            ' direction.
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With

    End Sub

End Class
