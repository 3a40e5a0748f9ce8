' Edits the junction settings shared by a global junction edit and writes them into the first
' junction object, JctObj(0). On load it fills the unit lists, the icon size list and the design
' alert list, and enables the temperature inputs only when heat transfer is modeled. OK re-runs
' the pressure validator, and the temperature validator when heat transfer is modeled. Only if
' neither clears CloseFormFlag does it copy every control into the junction object and close with
' an OK result. Cancel closes with a Cancel result and leaves the object unchanged.
Option Strict Off
Option Explicit On

Friend Class GlobalEdit_JctCommon_Form
	Inherits System.Windows.Forms.Form
	
	Friend Cancelled As Boolean
	''' <summary>
	''' Set True at the start of the OK click and cleared by either validator when its check
	''' cancels; the data transfer runs only while it is still True.
	''' </summary>
	Private CloseFormFlag As Boolean
	
	Private Sub FrmClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		
		Try
			' Any exception from disposing the controls is swallowed, so closing the form cannot
			' fail at this step.
			Call CommonControls.DisposeControls(Me)
		Catch ex As Exception
		End Try
		
	End Sub
	
	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		
		' This must be reset before the validators are called, because they can only set it to
		' False.
		CloseFormFlag = True
		
		'First Check the current TextBoxes
		Call TXT_InitialPressure_Leave(TXT_InitialPressure, New System.EventArgs())
		' The temperature is validated only when it was enabled at load, so a disabled, empty box
		' cannot block OK.
		If Output_Mod.IsHeatTransferModeled Then Call TXT_InitialTemperature_Leave(TXT_InitialTemperature, New System.EventArgs())
		
		'Check if any error.
		If CloseFormFlag = False Then Exit Sub
		
		'Load to Data Structures
		Call TransferJctCommonData(Me)
		DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
		
	End Sub
	
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		' The label and combo are enabled only while the default size box is unchecked; the check
		' state goes through a string before its boolean conversion.
		LBL_IconSize.Enabled = Not CommonNumbers.CBoolean(CommonStrings.ToSTR(CHK_DefaultIconSize.CheckState))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		
		If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Try
				' When the box is unchecked, the combo preselects the entry for the workspace's
				' preferred junction icon size; if that lookup throws, the current selection is
				' kept.
				CMB_IconSize.SelectedIndex = Junction_Mod.GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
			Catch ex As Exception
			End Try
		End If
		
	End Sub
	
	Private Sub GlobalJctCommonForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		'Set Press Enter To Close Form
		If ComponentData.GeneralPref.EnterToCloseForm Then
			Me.AcceptButton = BTN_OK
		Else
			Me.AcceptButton = Nothing
		End If
		
		Call CommonControls.SetFonts(Me)
		
		'Set Control Box
		Call CommonControls.AddOrRemoveControlBox(Me, False)
		
		'fill cmb elev units
		Call Units_Mod.Load_Length_Units(CMB_ElevationUnits)
		
		' Checking this option fires its CheckedChanged handler, which loads the pressure units
		' (type 1). Both options are then hidden, so the user cannot switch to head.
		OPT_InitialPressure.Checked = True
		
		OPT_InitialHead.Visible = False
		OPT_InitialPressure.Visible = False
		
		If Output_Mod.IsHeatTransferModeled Then
			LBL_InitialTemperature.Enabled = True
			TXT_InitialTemperature.Enabled = True
			CMB_InitialTemperatureUnits.Enabled = True
			Call Units_Mod.Load_Temperature_Units(CMB_InitialTemperatureUnits)
		Else
			LBL_InitialTemperature.Enabled = False
			TXT_InitialTemperature.Enabled = False
			CMB_InitialTemperatureUnits.Enabled = False
		End If
		
		With CMB_IconSize
			.BindStart()
			
			' Each entry pairs its text with the percent as its value. TransferJctCommonData
			' stores the selected value, for example 150, as ImageSize.
			.RENVEVIAListAdd("200%", 200)
			.RENVEVIAListAdd("150%", 150)
			.RENVEVIAListAdd("100%", 100)
			.RENVEVIAListAdd("75%", 75)
			.RENVEVIAListAdd("50%", 50)
			.RENVEVIAListAdd("25%", 25)
			
			.BindEnd()
		End With
		
		Call ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
		
		Call ArrangeForm()
		
		'set the cursor to default
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	Private Sub TXT_InitialPressure_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_InitialPressure.Leave
		Dim Cancel As Boolean = False
		
		' The check reports failure through Cancel, which then blocks the OK path.
		Call Junction_Mod.CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", Cancel, OPT_InitialPressure.Checked)
		
		If Cancel Then
			CloseFormFlag = False
		End If
		
	End Sub
	
	Private Sub TXT_InitialTemperature_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_InitialTemperature.Leave
		Dim Cancel As Boolean = False
		
		Call Junction_Mod.CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, Cancel, True, "")
		
		If Cancel Then
			CloseFormFlag = False
		End If
		
	End Sub
	
	Private Sub ArrangeForm()
		
	End Sub
	
	Private Sub TransferJctCommonData(ByRef CurrentForm As System.Windows.Forms.Form)
		Dim CurrentJunctionObject As JunctionCommon ' Current Junction Object
		
		' In EXE mode, an error in one assignment is skipped so that the remaining fields are
		' still written.
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next
		
		CurrentJunctionObject = JctObj(0)
		
		
		' An empty box stores 0 with the units "None"; pressure and temperature follow the same
		' rule below.
		If TXT_Elevation.Text <> "" Then
			CurrentJunctionObject.Elevation = CommonNumbers.CSingle(TXT_Elevation.Text, False, False)
			CurrentJunctionObject.ElevationUnits = CMB_ElevationUnits.Text
		Else
			CurrentJunctionObject.Elevation = 0
			CurrentJunctionObject.ElevationUnits = "None"
		End If
		
		' Head maps to 0 and pressure to 1; if neither option is checked, the existing type is
		' kept.
		If OPT_InitialHead.Checked = True Then
			CurrentJunctionObject.InitialPressureType = 0
		ElseIf OPT_InitialPressure.Checked = True Then 
			CurrentJunctionObject.InitialPressureType = 1
		End If
		If TXT_InitialPressure.Text <> "" Then
			CurrentJunctionObject.InitialPressure = CommonNumbers.CSingle(TXT_InitialPressure.Text, False, False)
			CurrentJunctionObject.InitialPressureUnits = CMB_InitialPressureUnits.Text
		Else
			CurrentJunctionObject.InitialPressure = 0
			CurrentJunctionObject.InitialPressureUnits = "None"
		End If
		
		If TXT_InitialTemperature.Text <> "" Then
			CurrentJunctionObject.InitialTemperature = CommonNumbers.CSingle(TXT_InitialTemperature.Text, False, False)
			CurrentJunctionObject.InitialTemperatureUnits = CMB_InitialTemperatureUnits.Text
		Else
			CurrentJunctionObject.InitialTemperature = 0
			CurrentJunctionObject.InitialTemperatureUnits = "None"
		End If
		
		'Junction Display Type
		CurrentJunctionObject.ShowNameNum = 0
		' Number adds 1 and name adds 2, so both give 3 and neither gives 0.
		If CHK_DisplayNumber.Checked = True Then CurrentJunctionObject.ShowNameNum = 1
		If CHK_DisplayName.Checked = True Then CurrentJunctionObject.ShowNameNum = CurrentJunctionObject.ShowNameNum + 2
		
		'Junction Image Sizes
		Select Case CHK_DefaultIconSize.Checked
			Case False
				' If nothing is selected in the combo, SelectedItem is Nothing and reading its
				' value fails.
				CurrentJunctionObject.ImageSize = CMB_IconSize.SelectedItem.value
			Case True
				' -1 is stored when the default size is chosen, in place of a percent.
				CurrentJunctionObject.ImageSize = -1
		End Select
		
		'Design Factor
		If TXT_DesignFactorJct.Text <> "" Then
			CurrentJunctionObject.DesignFactor = CommonNumbers.CSingle(TXT_DesignFactorJct.Text, False, False)
		Else
			' An empty design factor defaults to 1.0.
			CurrentJunctionObject.DesignFactor = 1.0#
		End If
		
		'Delete Current Design Alerts
		Call CurrentJunctionObject.ClearAllDesignAlerts()
		
		Dim Item As AFTListItem
		
		For Each Item In LST_DesignAlerts.CheckedItems
			Call CurrentJunctionObject.AddDesignAlert(Item.Value, 2, ComponentData.objtypesEnum.objtypeJct)
		Next Item
		
		
		CurrentJunctionObject.Notes = CommonStrings.RemoveNotesCRLF(TXT_Notes.Text, "", True)
		CurrentJunctionObject = Nothing
	End Sub
	
	Private Sub OPT_InitialHead_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialHead.CheckedChanged
		' The units list is reloaded for the chosen input type: 0 for head here, 1 for pressure
		' below.
		Call Junction_Mod.LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
	End Sub
	
	Private Sub OPT_InitialPressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure.CheckedChanged
		Call Junction_Mod.LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
	End Sub
	
    Private Sub BTN_DAAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click
        ' The first argument picks the action for the three buttons: -1 here, 0 for None and 1 for
        ' Invert.
        Call CommonControls.ListSelect(-1, LST_DesignAlerts, True)
    End Sub
	
    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click
        Call CommonControls.ListSelect(0, LST_DesignAlerts, True)
    End Sub
	
    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click
        Call CommonControls.ListSelect(1, LST_DesignAlerts, True)
    End Sub
	
	Private Sub BTN_Help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_Help.Click
		Call HelpSource.HelpLinks(HelpSource.HelpEnum.Global_Junction_Editing).OpenHelpFile()
	End Sub
	
End Class
