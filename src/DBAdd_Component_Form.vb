' A dialog that stores the first selected junction in a chosen component database under a custom
' name. On load it fills the database combo and lists the existing entries of the junction's type
' in that database. It also shows the junction's type, number and name, and puts the junction's
' name in the name box. OK checks that the name is not blank and not already in use, then adds the
' entry; on success it copies the cleaned name onto the junction and closes. Two flags stop event
' handlers from acting while the combo is filled or the list is reloaded.
Option Strict Off
Option Explicit On
Friend Class DBAdd_Component_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' True only while Load fills the database combo, so the combo's change handler does not reload
	''' the list partway through filling.
	''' </summary>
	Private LoadFlag As Boolean
	''' <summary>
	''' Set while the list is reloaded after a database change, so the list's selection event does
	''' not overwrite the name the user has typed.
	''' </summary>
	Private KeepText As Boolean
	
	''' <summary>
	''' ErrorCode is set by AddCustomCompData, and the OK handler reads it to decide whether to
	''' update the junction and close.
	''' </summary>
	Private Sub AddComponent(ByRef ErrorCode As Integer)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim SelectedIndex As Integer = SelectedObjs.GetSelectedJct(1)
        Dim NewName As String = TXT_Name.Text

        DBCustom_Mod.AddCustomCompData(CurrentDBIndex, SelectedIndex, NewName, 0, ErrorCode)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		Me.Close()
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim ErrorCode As Integer
		Dim NewMessage As String
		Dim TestIndex As Integer
		
		' In EXE_Mode a runtime error moves on to the next statement instead of being raised.
		If EXE_Mode Then On Error Resume Next
		
		ErrorCode = 0
		If TXT_Name.Text.Trim = vbNullString Then
			NewMessage = "Name not entered."
			Call ShowMessage(NewMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			TXT_Name.Focus()
			Exit Sub
		Else
			' The cleaned name is used for the duplicate lookup and, on success, as the junction's
			' CustomName; an index above zero means the name is taken.
			NewMessage = Clean_String(TXT_Name.Text, Nothing)
			TestIndex = DBCustom_Mod.GetCustomCompIndex(NewMessage)
			If TestIndex > 0 Then
				NewMessage = "That custom name is already in use. Please choose another name."
                Call ShowMessage(NewMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If
		End If

        AddComponent(ErrorCode)
		If ErrorCode = 0 Then
            Dim JctIdx As Integer = SelectedObjs.GetSelectedJct(1)
            JctObj(JctIdx).CustomName = NewMessage
            ' Closes the form through the Cancel handler.
            BTN_Cancel_Click(BTN_Cancel, New System.EventArgs())
			
		End If
		
	End Sub
	
	
	Private Function CurrentDBIndex() As Integer
		
		' The database index is the combo's selected value, not its list position.
		Return CMB_DataBase.RENVEVIAListSelectedValue()
		
	End Function
	
	Private Sub ChangeDescriptiveText()
		
		Dim SelectedIndex As Integer
		
        SelectedIndex = SelectedObjs.GetSelectedJct(1)
        LBL_JctType.Text = JunctionTypeText(JctObj(SelectedIndex).JctType)
        LBL_JctNumber.Text = ToSTR(JctObj(SelectedIndex).Number)
        LBL_JctName.Text = JctObj(SelectedIndex).Name
		
	End Sub
	
    Private Sub CMB_DataBase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_DataBase.SelectedIndexChanged

        If LoadFlag Then Exit Sub

        KeepText = True
        LoadExistingDatabaseItems()
        KeepText = False

    End Sub
	
    Private Sub DataAddForm_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		
		With TXT_Name
			If .Visible And .Enabled Then .Focus()
		End With
		
	End Sub
	
	
	Private Sub DataAddForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyAscii As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		' Ctrl+K takes no action; otherwise F1 opens the same help topic as the Help button.
		If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
		Else
			If KeyAscii = System.Windows.Forms.Keys.F1 Then
                BTN_Help_Click(BTN_Help, New System.EventArgs())
                KeyAscii = 0
			End If
        End If
		
	End Sub
	
    Private Sub DataAddForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Call SetFonts(Me)

        Call AddOrRemoveControlBox(Me, False)

        Me.ForeColor = System.Drawing.SystemColors.WindowText

        '=== modeless form - just fill in the blanks

        LoadFlag = True
        Call DBCustom_Mod.LoadUserEngDBCombo(CMB_DataBase, 0, True)
        LoadFlag = False

        ' Setting the index after LoadFlag is cleared can fire the change handler, which reloads
        ' the list with KeepText set; the next line reloads it again either way.
        CMB_DataBase.SelectedIndex = 0

        LoadExistingDatabaseItems()
        ChangeDescriptiveText()

        ' The name box starts with the junction's own name, fully selected so that typing replaces
        ' it.
        TXT_Name.Text = JctObj(SelectedObjs.GetSelectedJct(1)).Name
        TXT_Name.SelectionStart = 0
        TXT_Name.SelectionLength = TXT_Name.Text.Length


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub

    Private Sub LoadExistingDatabaseItems()

        '   loads associated database items into the list on the form

        If EXE_Mode Then On Error Resume Next
        Dim SelectedJctType As Integer = JctObj(SelectedObjs.GetSelectedJct(1)).JctType

        DBCustom_Mod.LoadDBJctsIntoList(LST_ExistingComponents, CurrentDBIndex(), SelectedJctType, True)

    End Sub

    Private Sub LST_ExistingComponents_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_ExistingComponents.SelectedIndexChanged

        ' update text box to match what's selected in the existing component list

        If KeepText Then Exit Sub ' this keeps what's already typed in Name box when changing databases

        ' An index of -1 means nothing is selected, for example after the list has been cleared
        ' during a reload.
        If LST_ExistingComponents.SelectedIndex <= -1 Then Exit Sub
        TXT_Name.Text = LST_ExistingComponents.RENVEVIAListSelectedNameText()

    End Sub

End Class
