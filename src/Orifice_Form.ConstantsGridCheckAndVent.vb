' Validates the constants grid, hides the grid's tooltip when the pointer leaves a cell, and
' resizes the vent-properties frame to follow its checkbox. CheckGRD_Constants reports failure
' through its ByRef flag and stops at the first bad value.
Option Compare Text
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Orifice_Form
   Inherits System.Windows.Forms.Form
   Implements Junction_Mod.iCommonJunctionForm
   Implements Junction_Mod.iSpecWinCurveData
   Implements Junction_Mod.iSpecWinOptimization
   Implements Junction_Mod.iFillingDraining

#Region "Form Controls"

#End Region

   Private Sub CheckGRD_Constants(ByRef ErrorsExist As Boolean)

      Dim Value As String
      ' Rows below 4 are never checked.
      For i As Integer = 4 To GRD_Constants.Rows - 1
         Value = GRD_Constants.GetData(i, 1)


         If Not String.IsNullOrEmpty(Value) Then
            ' A value whose row has an empty name in column 0 is skipped.
            If GRD_Constants.GetData(i, 0) IsNot Nothing AndAlso GRD_Constants.GetData(i, 0).ToString <> "" Then

               ' "1e3" and "-2.5" parse and pass; "abc" fails.
               If Not Double.TryParse(Value, Nothing) Then
                  Common_Mod.ShowMessage("Only real numbers are allowed for constants.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                  ' The flag is only ever set to True here, so the caller must pass it in as
                  ' False.
                  ErrorsExist = True
                  Exit For
               End If
            End If
         End If
      Next

   End Sub

   Private Sub GRD_Constants_LeaveCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.MouseLeaveCell
      TTController.HideHint()
   End Sub

   Private Sub CHK_FillingDrainingVentProperties_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_FillingDrainingVentProperties.CheckStateChanged
      ' Runs on every check-state change.
      SetFillingDrainingVentTabHeight()
   End Sub

   Private Sub SetFillingDrainingVentTabHeight()
      If CHK_FillingDrainingVentProperties.Checked Then
         FRM_FillingDrainingVentProperties.Height = 96
      Else
         FRM_FillingDrainingVentProperties.Height = 26
      End If
   End Sub

End Class
