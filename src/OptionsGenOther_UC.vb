''' <summary>
''' Fills this options panel from GeneralPref and GraphMaxTotalPoints when it loads, and keeps its
''' fields within bounds as the user edits them. Fonts are set before the fields are filled.
''' Toggling the flash frame enables its controls and supplies a default count, or disables them and
''' clears the count. The graph point box is checked and corrected each time focus leaves it.
''' </summary>
Friend Class OptionsGenOther_UC

#Region "Form Events"

   Private Sub OptionGenOther_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      SetFonts(Me)
      LoadGeneralOtherOptions()
   End Sub

#End Region

#Region "Load Data"

   '******************************************************************************************************************
   'LoadGeneralOtherOptions
   '
   '
   '******************************************************************************************************************
   Private Sub LoadGeneralOtherOptions()
      With GeneralPref
         ' Stored values under 50 are shown as 100 instead; e.g. 30 shows 100, while 75 shows 75.
         If .MaxDataPointsInTables < 50 Then
            TXT_MaxTablePoints.Text = "100"
         Else
            TXT_MaxTablePoints.Text = .MaxDataPointsInTables.ToString
         End If

         ' A count of zero means flashing is off, so the frame is unchecked and the count box is
         ' left as it is.
         If .NumFlashes = 0 Then
            Me.FRM_Flash.AFTChecked = False
         Else
            Me.FRM_Flash.AFTChecked = True
            TXT_Flash.Text = .NumFlashes.ToString
         End If

         If .EnterToCloseForm Then
            Me.CHK_EnterToCloseForm.Checked = True
         Else
            Me.CHK_EnterToCloseForm.Checked = False
         End If
      End With

      ' A value of zero or below shows the 500000 default.
      If GraphMaxTotalPoints > 0 Then
         TXT_MaxGraphPoints.Text = GraphMaxTotalPoints.ToString
      Else
         TXT_MaxGraphPoints.Text = "500000"
      End If
   End Sub

   Private Sub FRM_Flash_CheckedChanged() Handles FRM_Flash.CheckedChanged
      If Me.FRM_Flash.AFTChecked Then
         EnableControlsInContainer(UserOptions_Form, FRM_Flash, True, True, True)
         With TXT_Flash
            ' An empty box gets 20, so turning flashing on always leaves a count in the box.
            If String.IsNullOrEmpty(.Text) Then .Text = "20"

            ' Focus is moved only when the box can take it.
            If .Visible And .Enabled Then .Focus()
         End With
      Else
         EnableControlsInContainer(UserOptions_Form, FRM_Flash, False, True, True)
         TXT_Flash.Text = ""
      End If
   End Sub

   '******************************************************************************************************************
   'TXT_MaxGraphPoints_Leave
   '
   '
   '******************************************************************************************************************
   Private Sub TXT_MaxGraphPoints_Leave(sender As Object, e As EventArgs) Handles TXT_MaxGraphPoints.Leave
      Try
         ' Text that is not a whole number, or that is too large for an Integer, throws here and
         ' the catch restores 500000.
         Dim MaxGraphPoints As Integer = Convert.ToInt32(sender.Text)

         ' Values below 10000 reset to the 500000 default rather than to the minimum, while values
         ' above 1000000 are capped; e.g. 5000 becomes 500000 and 2000000 becomes 1000000.
         If MaxGraphPoints < 10000 Then
            TXT_MaxGraphPoints.Text = "500000"
         ElseIf MaxGraphPoints > 1000000 Then
            TXT_MaxGraphPoints.Text = "1000000"
         Else
            TXT_MaxGraphPoints.Text = MaxGraphPoints.ToString
         End If
      Catch ex As Exception
         TXT_MaxGraphPoints.Text = "500000"
      End Try
   End Sub

#End Region

End Class
