' Dialog that lists each unit family whose status is 1, labelled with its name and its preferred
' unit in parentheses, so the user can pick families before closing with OK or Cancel. A caller
' fills the list through LoadPreferredUnits, which starts with every entry selected via the same
' handler as the Select All button. The choice is reported through DialogResult.
#Region "Imports"

Imports System.Windows.Forms
Imports MatUtilsDotNetProject

#End Region

Friend Class ApplyUnits_Form

	Friend Cancelled As Boolean


	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

		' DialogResult is set before Close so a ShowDialog caller can tell Cancel from OK.
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()

	End Sub


	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()

	End Sub


	Friend Sub LoadPreferredUnits()

		Dim Family As Integer
		With LST_Units
			.BindStart()
			' The loop includes NUM_UNITS itself, and each added item carries its family index
			' with its label.
			For Family = 0 To NUM_UNITS
				If UnitFamily(Family).FamilyStatus = 1 Then
					.RENVEVIAListAdd(GetUnitFamilyName(Family) _
						& AddParen(ComponentData.ParameterData.PreferredUnits(Family), True), Family)
				End If
			Next
			.BindEnd()
		End With

		' Reusing the Select All handler makes the list open fully selected. The current index is
		' then cleared, and the list scrolls to the top only when it holds items.
		Call BTN_Select_All_Click(BTN_Select_All, New System.EventArgs())
		LST_Units.SelectedIndex = -1
		If LST_Units.RENVEVIAList.Count > 0 Then
			LST_Units.TopIndex = 0
		End If

	End Sub

	Private Sub BTN_Select_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_All.Click
		ListSelect(-1, LST_Units, True)
	End Sub

	Private Sub BTN_Select_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_None.Click
		ListSelect(0, LST_Units, True)
	End Sub

	Private Sub BTN_Select_Inverse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Inverse.Click
		ListSelect(1, LST_Units, True)
	End Sub

	Private Sub ApplyUnitsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Enter triggers OK only when the general preference asks for it.
		If ComponentData.GeneralPref.EnterToCloseForm Then
			AcceptButton = Me.BTN_OK
		Else
			AcceptButton = Nothing
		End If

		Call SetFonts(Me)
		Cancelled = False
	End Sub

End Class
