' Dialog for adding a custom unit to a unit family or editing one already there, with the unit
' defined as a plain multiple of the family's base unit. Callers set FamilyType and UnitIndex
' before showing it, where a UnitIndex of 0 means a new unit. On the first activation, Activated
' fills the fields from UnitFamily. Each edit to the name or multiplier refreshes the example
' label. OK runs AddCustomUnit, and only a nonzero result closes the dialog. FormClosed clears
' FieldsLoaded so that a reused instance reloads its fields the next time it is shown.
Imports MatLibArrow11

Friend Class CustomUnit_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Index into UnitFamily for the family the unit belongs to.
	''' </summary>
	Friend FamilyType As Integer
	''' <summary>
	''' Zero means a new unit is being added; any positive value is the index of the UnitType being
	''' edited within FamilyType.
	''' </summary>
	Friend UnitIndex As Integer
	Friend Cancelled As Boolean
	
	Private Enum mvarformusageEnum
		formusageNew
		formusageExisting
	End Enum
	
	Private FormUsage As mvarformusageEnum
	
	''' <summary>
	''' Guards Activated so the fields load once per showing; reset in FormClosed.
	''' </summary>
	Private FieldsLoaded As Boolean
	
	''' <summary>
	''' Validates the name first and then the multiplier, showing a message and returning 0 at the
	''' first failure, so the caller can keep the dialog open.
	''' </summary>
	Private Function AddCustomUnit() As Integer
        'Adds or edits a custom unit.  Returns 0 if unsuccessful.
        '                         Else, returns the unit type index.

        If EXE_Mode Then On Error Resume Next

        Dim NewName As String = Clean_String(TXT_UnitName.Text, Nothing)

        If String.IsNullOrEmpty(NewName) Then
            ShowMessage("Please enter a valid name for the custom units.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Return 0
        End If

        Dim NewDescription As String = TXT_Description.Text.Trim

        ' Codes are 1 for English, 2 for SI and 0 for both, matching the Select Case in Activated;
        ' if no option is checked the code stays 0.
        Dim NewUnitSystem As Integer = 0

        If OPT_UnitSystem_English.Checked Then
            NewUnitSystem = 1
        ElseIf OPT_UnitSystem_SI.Checked Then
            NewUnitSystem = 2
        ElseIf OPT_UnitSystem_Both.Checked Then
            NewUnitSystem = 0
        End If

        Dim NewConvertMultiply As Single

        ' Non-numeric text is turned into 0 so that the single check below rejects it along with
        ' zero and negative entries, e.g. "abc" gives 0 and the warning.
        If IsNumeric(TXT_ConvertMultiply.Text) Then
            NewConvertMultiply = CSingle(TXT_ConvertMultiply.Text, False, False)
        Else
            NewConvertMultiply = 0
        End If

        If NewConvertMultiply <= 0 Then        'something wrong.  not a valid multiplier
            ShowMessage("Please enter a valid 'multiply by' value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            Return 0   '               abort
        End If

        ' AddUnitType does not return the index, so it is read from NewUnitTypeIndex right
        ' afterwards and the conversion is then set on that entry.
        If UnitIndex = 0 Then   'Adding a new unit

            UnitFamily(FamilyType).AddUnitType _
                (NewName, NewUnitSystem, 1, NewDescription, 1, unitcommonlevelEnum.unitcommonlevelCommon, True)

            Dim NewUnitType As Integer = UnitFamily(FamilyType).NewUnitTypeIndex

            With UnitFamily(FamilyType).UnitType(NewUnitType)
                ' Custom units carry no offset: a multiplier of 12 means one custom unit equals 12
                ' base units.
                .ConvertAdd = 0
                .ConvertMultiply = NewConvertMultiply
                .UsesOffset = False
            End With

            Return NewUnitType

        Else      'editing existing unit type

            With UnitFamily(FamilyType).UnitType(UnitIndex)
                ' The name box is disabled while editing, so this writes back the loaded name
                ' after Clean_String.
                .Name = NewName
                .Description = NewDescription
                .UnitSystem = NewUnitSystem
                .ConvertAdd = 0
                .ConvertMultiply = NewConvertMultiply
                .UsesOffset = False
            End With

            Return UnitIndex

        End If
    End Function
	
	Private Sub UpdateExample()
		'Sets the example label to show the converted values
		
		If EXE_Mode Then On Error Resume Next
		
		Dim ExampleStr As String
		
		' For example, name "ft", multiplier "0.3048" and base unit "m" give "Example: 1 ft =
		' 0.3048 m"; the raw multiplier text is shown without validation.
		If String.IsNullOrEmpty(TXT_UnitName.Text.Trim) Or String.IsNullOrEmpty(TXT_ConvertMultiply.Text.Trim) Then
			ExampleStr = ""
		Else
			ExampleStr = "1 " & TXT_UnitName.Text.Trim & " = " & _
			TXT_ConvertMultiply.Text.Trim & " " & LBL_BaseUnit.Text
		End If
		
		LBL_Example.Text = "Example: " & ExampleStr
		
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		
		Me.Close()
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		
		HelpLinks(HelpEnum.Customize_Units).OpenHelpFile()

	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim Results As Integer
		
		Results = AddCustomUnit
		
		' Zero means validation failed and a message was already shown, so the dialog stays open
		' for correction.
		If Results = 0 Then Exit Sub
		
		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	''' <summary>
	''' Activated runs each time the dialog regains focus, not only when first shown, so the fields
	''' are loaded from the stored unit only on the first activation after the dialog is shown.
	''' </summary>
	Private Sub CustomUnitForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Dim nIndex As Short
		
		If FieldsLoaded Then Exit Sub
		FieldsLoaded = True
		
		If EXE_Mode Then On Error Resume Next
		
		
		' Family name and base unit are shown in both modes; the base unit also feeds the example
		' text.
		LBL_UnitType.Text = UnitFamily(FamilyType).FamilyName
		LBL_BaseUnit.Text = UnitFamily(FamilyType).BaseUnit
		
		If UnitIndex > 0 Then
			
			'editing an existing unit type
			
			With UnitFamily(FamilyType).UnitType(UnitIndex)
				TXT_UnitName.Text = .Name
				EnableTextBox(TXT_UnitName, False, False, False)
				TXT_Description.Text = .Description
				Select Case .UnitSystem
					Case 0 : OPT_UnitSystem_Both.Checked = True
					Case 1 : OPT_UnitSystem_English.Checked = True
					Case 2 : OPT_UnitSystem_SI.Checked = True
				End Select
				TXT_ConvertMultiply.Text = ToSTR(.ConvertMultiply)
				
			End With
			
			' When editing, focus goes to Cancel because the name box is disabled.
			If BTN_Cancel.Enabled And BTN_Cancel.Visible Then BTN_Cancel.Focus()
			
		Else
			
			'adding a new unit type
			
			TXT_UnitName.Text = ""
			TXT_Description.Text = ""
			OPT_UnitSystem_Both.Checked = True
			TXT_ConvertMultiply.Text = ""
			
			If TXT_UnitName.Enabled And TXT_UnitName.Visible Then TXT_UnitName.Focus()
		End If
		
		
		' The offset field is kept empty and disabled because AddCustomUnit always stores
		' ConvertAdd as 0.
		TXT_ConvertAdd.Text = ""
		TXT_ConvertAdd.Enabled = False
		LBL_ConvertAdd.Enabled = False
		
		UpdateExample()
		
	End Sub
	
	Private Sub CustomUnitForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			BTN_Help_Click(BTN_Help, New System.EventArgs())
		End If
		
	End Sub
	
	Private Sub CustomUnitForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Lets the next showing of this instance load its fields again.
		FieldsLoaded = False

    End Sub
	
	Private Sub TXT_ConvertAdd_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_ConvertAdd.TextChanged
		UpdateExample()
	End Sub
	
	
	Private Sub TXT_ConvertMultiply_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_ConvertMultiply.TextChanged
		UpdateExample()
	End Sub
	
	Private Sub TXT_UnitName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_UnitName.TextChanged
		UpdateExample()
	End Sub

    Private Sub CustomUnitForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFonts(Me)
    End Sub
End Class
