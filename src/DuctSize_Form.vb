' Dialog that gathers maximum, minimum and increment values for duct width and height, and closes
' with OK only when they pass validation. Load wires the Enter key and the units list, and
' Activated puts focus on the maximum width box. On OK, DataOK first requires all six boxes to be
' numeric, then runs magnitude checks that stop at the first failure, then applies cross-field
' rules where only the first broken rule is reported and focused. Cancel closes without checking
' anything.
Option Explicit On
Imports System.Text

Friend Class DuctSize_Form

    Private Sub DuctSizeForm_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        With TXT_MaxWidth
            If .Visible And .Enabled Then .Focus()
        End With
    End Sub

    Private Sub DuctSizeForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' When the preference is set, pressing Enter acts as clicking OK and so goes through the
        ' same validation.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        ' Resets any wait cursor left from before the form opened.
        Cursor.Current = System.Windows.Forms.Cursors.Default


        CommonControls.SetFonts(Me)

        'Setup the units combo boxes
        Call Load_Diameter_Units(CMB_Units)

    End Sub

    Private Function DataOK() As Boolean

        Dim s As StringBuilder = New StringBuilder
        Dim ErrorFlag As Boolean = False

        'Check for numeric input for all text boxes
        If IsNumeric(TXT_MaxWidth.Text) = True And _
           IsNumeric(TXT_MinWidth.Text) = True And _
           IsNumeric(TXT_IncrWidth.Text) = True And _
           IsNumeric(TXT_MaxHeight.Text) = True And _
           IsNumeric(TXT_MinHeight.Text) = True And _
           IsNumeric(TXT_IncrHeight.Text) = True Then

            'OK, keep checking value magnitude
        Else
            ErrorFlag = True
            s.Append("All fields must have valid numeric values.")
            ShowMessage(s.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            Return False

        End If

        ' Each check runs only if the earlier ones left ErrorFlag False. Per the enum values
        ' passed, widths and heights must be above zero with no upper limit.
        Call CommonControls.CheckParameterMagnitude(TXT_MaxWidth, "Maximum Width", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        If Not ErrorFlag Then Call CommonControls.CheckParameterMagnitude(TXT_MinWidth, "Minimum Width", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        ' The increment's upper bound is the maximum width just checked, so a maximum of 24 with
        ' an increment of 30 is rejected. Parsing is possible because the numeric test above
        ' passed.
        If Not ErrorFlag Then Call CommonControls.CheckParameterMagnitude(TXT_IncrWidth, "Width Increment", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, CommonNumbers.CSingle(TXT_MaxWidth.Text), GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFlag)

        If Not ErrorFlag Then Call CommonControls.CheckParameterMagnitude(TXT_MaxHeight, "Maximum Height", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        If Not ErrorFlag Then Call CommonControls.CheckParameterMagnitude(TXT_MinHeight, "Minimum Height", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag)
        If Not ErrorFlag Then Call CommonControls.CheckParameterMagnitude(TXT_IncrHeight, "Height Increment", 0.0#, GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, CommonNumbers.CSingle(TXT_MaxHeight.Text), GlobalDeclarations.magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrorFlag)

        'Check that max is >= min
        If Not ErrorFlag Then
            ' The ElseIf chain reports only the first rule broken and moves focus to the box most
            ' likely to need editing.
            If CommonNumbers.CSingle(TXT_MaxWidth.Text) < CommonNumbers.CSingle(TXT_MinWidth.Text) Then
                s.Append("Maximum width must be greater than or equal to the minimum width.")
                ErrorFlag = True
                With TXT_MaxWidth
                    If .Visible And .Enabled Then .Focus()
                End With

            ElseIf CommonNumbers.CSingle(TXT_MaxHeight.Text) < CommonNumbers.CSingle(TXT_MinHeight.Text) Then
                s.Append("Maximum height must be greater than or equal to the minimum height.")
                ErrorFlag = True
                With TXT_MaxHeight
                    If .Visible And .Enabled Then .Focus()
                End With

                'Check for zero increment
            ElseIf (TXT_MaxWidth.Text <> TXT_MinWidth.Text) And CommonNumbers.CSingle(TXT_IncrWidth.Text) = 0 Then
                s.Append("Width increment must be greater than zero if maximum and minimum duct width are different.")
                ErrorFlag = True
                With TXT_IncrWidth
                    If .Visible And .Enabled Then .Focus()
                End With

            ElseIf (TXT_MaxHeight.Text <> TXT_MinHeight.Text) And CommonNumbers.CSingle(TXT_IncrHeight.Text) = 0 Then
                s.Append("Height increment must be greater than zero if maximum and minimum duct height are different.")
                ErrorFlag = True

                With TXT_IncrHeight
                    If .Visible And .Enabled Then .Focus()
                End With

            ElseIf TXT_MaxHeight.Text = TXT_MinHeight.Text And (1.00001 * CommonNumbers.CSingle(TXT_MinWidth.Text)) < CommonNumbers.CSingle(TXT_MinHeight.Text) Then
                s.AppendLine("If the maximum and minimum height are the same, the minimum width must be greater than or equal to the minimum height.")
                s.AppendLine()
                s.Append("Suggest using ").Append(TXT_MinHeight.Text).AppendLine(" for the minimum width.")
                ErrorFlag = True
                With TXT_MinWidth
                    If .Visible And .Enabled Then .Focus()
                End With
            ElseIf TXT_MaxWidth.Text = TXT_MinWidth.Text And (1.00001 * CommonNumbers.CSingle(TXT_MinHeight.Text)) < CommonNumbers.CSingle(TXT_MinWidth.Text) Then
                s.AppendLine("If maximum and minimum width are the same, the minimum height must be greater than or equal to the minimum width.")
                s.AppendLine()
                s.Append("Suggest using ").Append(TXT_MinWidth.Text).AppendLine(" for the minimum height.")
                ErrorFlag = True
                With TXT_MinHeight
                    If .Visible And .Enabled Then .Focus()
                End With
            End If

            ' Only the cross-field rules add text to s, so a failed magnitude check shows nothing
            ' here.
            If Not String.IsNullOrEmpty(s.ToString) Then
                ShowMessage(s.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End If

        ' ErrorFlag may also have been set by the magnitude checks through their last argument.
        Return Not ErrorFlag

    End Function

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click

        ' On invalid data the form stays open so the user can correct the focused field.
        If DataOK() Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click

        ' Callers can tell a cancel from an accepted entry by DialogResult.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
