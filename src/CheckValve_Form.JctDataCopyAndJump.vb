' Drives the check valve specifications window: it loads junction data into the form, labels the
' data grids for the chosen loss option, and writes validated form data back into the global
' junction array. Data arrives in FormJctObj from a custom library entry, from another junction
' staged in JctObj(0), or through New_JctLoad, and Load_CheckValveData then fills the controls
' from it. On OK or Jump, Transfer_CheckValve_Data pulls the controls into FormJctObj and
' UnloadJctData copies FormJctObj into JctObj(CurrentJctIndex). LoadFlag is raised around
' programmatic loads so that combo and timer handlers ignore the events those loads fire.
' TempRawDataObj carries curve raw data between the custom load, the Constants dialog and a jump.
Option Compare Text
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class CheckValve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization
	
	''' <summary>
	''' The closing grid is laid out exactly like the opening grid by LoadTransientGridHeaders, and
	''' CheckTransientOnTab reads it only when the opening table shows no variation.
	''' </summary>
	Public WithEvents GRD_TransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
	Public WithEvents OPT_ApplyTransient_None As System.Windows.Forms.RadioButton
	Public WithEvents TAB_Transient As CodeBase.RENVEVIATabPage
	Public WithEvents OPT_SpecialCondition_Closed As System.Windows.Forms.RadioButton
	Public WithEvents OPT_SpecialCondition_Open As System.Windows.Forms.RadioButton
	''' <summary>
	''' Any text other than exactly "1" counts as a changed design factor for the Optional tab icon.
	''' </summary>
	Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
	Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
	Public WithEvents TAB_Optional As CodeBase.RENVEVIATabPage

	''' <summary>
	''' Copies custom library entry CustomIndex into FormJctObj, rebuilds TempRawDataObj from that
	''' entry's first raw data set if it has one, then repaints the controls from FormJctObj.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		
		' In EXE_Mode errors are skipped, so a failing step does not stop the later steps or the
		' reset of LoadFlag.
		If EXE_Mode Then On Error Resume Next
		
		Dim RawData_Key As String
		Dim TempErrorCode As Integer
        Dim TempErrorStr As String = ""
		
		' Load_CheckValveData changes many controls, and their handlers check LoadFlag so they do
		' not react to values set by code; the flag is cleared once the load is done.
		LoadFlag = True
		
		With ComponentData.CustomJctObj(CustomIndex)
			
			'*******************************************************************
			'*** Pass Empty Error String To Send Error Messages To Screen ***
			'*** Returns Null if TempErrorCode = GoodReturn                 ***
            .SetUpCustomData(TempErrorCode, TempErrorStr)
            '*******************************************************************
			
			'*****************************************************
			'*** Transfer CustomJct Data Into General Variables
			'*******************************************************
            FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))

            'Load CheckValve General Data Into Form
            FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
            Call TransferOptimizationData()

            With ComponentData.CustomJctObj(CustomIndex)
				
				'************************************************************
				'*** Check For Existence Of Raw Data In CustomJct Object ***
				'************************************************************
				If .IsThereRawData(1) Then
					
					'*****************************************
					'*** General Raw Data Filename String ***
					'*****************************************
					TempRawDataObj = Nothing
					'UPGRADE_NOTE: Object TempRawDataObj may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					TempRawDataObj = New RawDataSet
					' Raw data taken from a custom entry is not linked to any raw data file, so
					' the file name here and the RefKey below are both set to "None".
					FormJctObj.RawDataFileName = "None"
					
					'*******************************************************
					'*** Take Form Specific Raw Data From CustomJct File ***
					'*******************************************************
					RawData_Key = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
					' Set 1 is written out as a string by BuildDataSetData and parsed into the new
					' RawDataSet, so TempRawDataObj is built from that string and does not point
					' at the custom entry's set, which is unloaded just below.
					Call TempRawDataObj.ParseDataSetData(RawData_Key, 1, True)
					TempRawDataObj.RefKey = "None"
					
				End If
				
            End With

            '**********************
            '*** General Cleanup
            '**********************
            ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        End With
		
		' Runs after UnloadCustomData, so it reads only what was already copied into FormJctObj.
		Call Load_CheckValveData()
		
		LoadFlag = False
		
		' When highlighting is on (-1), it is toggled off and back on so it is reapplied to the
		' values just loaded.
		If HighlightOn = -1 Then
			Call ToggleHighlightTwice()
		End If
		
	End Sub
	
	''' <summary>
	''' Sets up the opening and closing transient grids the same way: column 0 holds the point
	''' number, column 1 the time, column 2 the loss value. When OPT_ApplyTransient_None is checked,
	''' column 2 is headed with the loss quantity itself; otherwise it is headed as a percent of the
	''' steady state value.
	''' </summary>
	Private Sub LoadTransientGridHeaders()
		
		Dim RowIndex As Integer
		
        With GRD_TransientData_OpeningTransient

            .Cols = 3
            SetGridMaxRows(GRD_TransientData_OpeningTransient, 1)

            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
            ' The time unit comes from PreferredUnits(24), the same index CheckTransientOnTab uses
            ' for XUnits, so the header and the checked data share one unit.
            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & ComponentData.ParameterData.PreferredUnits(24) & ")"
            If OPT_ApplyTransient_None.Checked Then
                If OPT_Loss_Cv.Checked Then
                    .TextMatrix(0, 2) = "Cv"
                ElseIf OPT_Loss_KvConstant.Checked Then 
                    .TextMatrix(0, 2) = "Kv"
                ElseIf OPT_Loss_KConstant.Checked Then 
                    .TextMatrix(0, 2) = "K"
                ElseIf OPT_Loss_ResistanceCurve.Checked Then 
                    .TextMatrix(0, 2) = "Loss" & vbCrLf & "Multiplier"
                End If
            Else 
                If OPT_Loss_Cv.Checked Then 
                    .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                ElseIf OPT_Loss_KvConstant.Checked Then 
                    .TextMatrix(0, 2) = "% Kv of " & vbCrLf & "Steady State"
                ElseIf OPT_Loss_KConstant.Checked Then 
                    .TextMatrix(0, 2) = "% K of " & vbCrLf & "Steady State"
                End If
            End If
            ' Row 0 is the fixed header, so numbering starts at 1; with a single row the loop does
            ' not run.
            For RowIndex = 1 To .Rows - 1
                .TextMatrix(RowIndex, 0) = ToSTR(RowIndex)
            Next 
            .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = AlignmentSettings.flexAlignRightBottom
            .ColAlignment(2) = AlignmentSettings.flexAlignRightBottom

            SizeGridGenericTopBottomRowsOnly(GRD_TransientData_OpeningTransient, 10, 0)
        
        End With
		
        ' This block repeats the opening grid setup, so a change to one grid's layout needs the
        ' same change here.
        With GRD_TransientData_ClosingTransient

            .Cols = 3
            SetGridMaxRows(GRD_TransientData_ClosingTransient, 1)

            .TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
            .TextMatrix(0, 1) = "Time" & vbCrLf & "(" & ComponentData.ParameterData.PreferredUnits(24) & ")"
            If OPT_ApplyTransient_None.Checked Then
                If OPT_Loss_Cv.Checked Then
                    .TextMatrix(0, 2) = "Cv"
                ElseIf OPT_Loss_KvConstant.Checked Then 
                    .TextMatrix(0, 2) = "Kv"
                ElseIf OPT_Loss_KConstant.Checked Then 
                    .TextMatrix(0, 2) = "K"
                ElseIf OPT_Loss_ResistanceCurve.Checked Then 
                    .TextMatrix(0, 2) = "Loss" & vbCrLf & "Multiplier"
                End If
            Else
                If OPT_Loss_Cv.Checked Then 
                    .TextMatrix(0, 2) = "% Cv of " & vbCrLf & "Steady State"
                ElseIf OPT_Loss_KvConstant.Checked Then 
                    .TextMatrix(0, 2) = "% Kv of " & vbCrLf & "Steady State"
                ElseIf OPT_Loss_KConstant.Checked Then 
                    .TextMatrix(0, 2) = "% K of " & vbCrLf & "Steady State"
                End If
            End If
            For RowIndex = 1 To .Rows - 1
                .TextMatrix(RowIndex, 0) = ToSTR(RowIndex)
            Next 
            .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = AlignmentSettings.flexAlignRightBottom
            .ColAlignment(2) = AlignmentSettings.flexAlignRightBottom

            SizeGridGenericTopBottomRowsOnly(GRD_TransientData_ClosingTransient, 10, 0)
        
        End With
		
	End Sub
	
	''' <summary>
	''' GRD_CvVsTheta serves two uses: with OPT_Inertia_Decelerate checked it holds max reverse
	''' velocity against deceleration, otherwise valve angle against Cv or Kv. Both layouts use
	''' three columns.
	''' </summary>
	Private Sub LoadValveCvDataGridHeaders()
		
		Dim RowIndex As Integer
		
		With GRD_CvVsTheta
			
			If OPT_Inertia_Decelerate.Checked Then
				
				.Cols = 3
				.TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
				.TextMatrix(0, 1) = "Max Reverse" & vbCrLf & "Velocity"
				.TextMatrix(0, 2) = "Deceleration"
				
			Else
				
				.Cols = 3
				.TextMatrix(0, 0) = "Data" & vbCrLf & "Point"
				.TextMatrix(0, 1) = "Θ (deg)"
				' If neither Cv nor Kv is selected, column 2 keeps whatever header it had before.
				If OPT_Loss_Cv.Checked Then 
					.TextMatrix(0, 2) = "Cv"
				ElseIf OPT_Loss_KvConstant.Checked Then 
					.TextMatrix(0, 2) = "Kv"
				End If
			End If
			
			For RowIndex = 1 To .Rows - 1
				.TextMatrix(RowIndex, 0) = ToSTR(RowIndex)
			Next 
			
			.FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
			.FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
			.FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
			.ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
			.ColAlignment(1) = AlignmentSettings.flexAlignRightBottom
			.ColAlignment(2) = AlignmentSettings.flexAlignRightBottom
			SizeGridGenericTopBottomRowsOnly(GRD_CvVsTheta, 10, 0)
			
		End With
		
	End Sub
	
	''' <summary>
	''' Returns True only after validation, the tag change check and the copy into
	''' JctObj(CurrentJctIndex). Every False return happens before CopyMeFrom writes to the global
	''' junction, so a refused close leaves it as it was.
	''' </summary>
	Private Function UnloadJctData() As Boolean
		
		' **********************************************************************
		'  Procedure - UnloadJctData
		' **********************************************************************
		'  Finds The Data Entered In The Form And Saves It In The Jct Object.
		' **********************************************************************
		'=============================================================================
		' Declare Local Variables
		'=============================================================================
		Dim RawDataFileNameOrig As String
        ' VB sizes the array as upper bound NumParentJcts, so it has NumParentJcts + 1 entries,
        ' all False, which are passed to UpdateScenarioJct below.
        Dim ListToggle(ComponentData.ScenarioMgr.NumParentJcts) As Boolean
        Dim TagChangeOK As Boolean = True
		
		'=============================================================================
		' Error handling
		'=============================================================================
		
		If EXE_Mode Then On Error Resume Next
		
		'=================================================================================================
		' Perform Data Quality Check On All Fields.
		' Allow To Proceed Only If Data Passes Data Test...
		'=================================================================================================
		
		If DataOnCloseOK() = 0 Then
			
			UnloadJctData = False
			Exit Function
			
		End If
		
		'=================================================================================================
		' Before Any Of The Information Is Stored In The Jct Object, Make Sure There Is No Error With   *
		' The Jct Tag That Was ENTERED.                                                                  *
		'=================================================================================================
		
		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			
			' A tag typed in cTXT_JctNumber that differs from FormJctObj.Number on an existing
			' junction asks the user through UserCancelCheck. TagChangeOK becomes False so the
			' property change check below is skipped, because the output question has already been
			' settled here.
			If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
				If cCurrentJctIndex > 0 Then
					TagChangeOK = False
					SuppressClearOutput = False
					' On cancel, the clear output flag and the saved state are restored and the
					' form stays open.
					If UserCancelCheck(False, False) Then
						SuppressClearOutput = True 
						ModelSavedStateAfterClose = ModelSavedFlag
						UnloadJctData = False
						Exit Function
					Else
						' If the user accepts, the model is marked as needing its output erased.
						ModelSavedStateAfterClose = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
					End If
				End If
				
			End If
			
		End If
		
		'=================================================================================================
		' Store Form Data In The Form Junction Object
		'=================================================================================================

        Call Transfer_CheckValve_Data(True)
        '=================================================================================================
        '* Check If User Cancelled After Clear Output Was Requested
        '=================================================================================================
        If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal And TagChangeOK Then
            ' Compares the build strings captured when the form was entered with the current data
            ' to decide the saved state; -999 means the close is abandoned and the earlier flag is
            ' restored.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                UnloadJctData = False
                Exit Function
            End If

        End If

        If Not FormJctObj.Number = CInteger(cTXT_JctNumber.Text, False) Then
            ' Records the old and new tag numbers as one undo set.
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        ''**************************************************************************************************
        ''* Assign Copy Of Form Object To JctObj That Is Stored In The Global Module (GlobalData.bas)		*
        ''* Check If The File Being Used By The Jct Matches The Original File. If Not, Then Remove The	*
        ''* Link Between The Jct And The Original File.													*
        ''**************************************************************************************************
        With JctObj(CurrentJctIndex)

            ' Kept because CopyMeFrom below overwrites the file name; the original is needed for
            ' the overwrite check and the reference move further down.
            RawDataFileNameOrig = .RawDataFileName

            ' When the form now points at a different file, or at none, this junction's reference
            ' to the old file in the current scenario is removed.
            If .RawDataFileName <> FormJctObj.RawDataFileName And Not EmptyString(.RawDataFileName) Then
                RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
            End If

            ' A redraw is flagged only when the icon size changed and the junction is selected on
            ' the workspace.
            If Not FormJctObj.ImageSize = JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then
                GraphicsChange = True
            End If

            .CopyMeFrom(FormJctObj, 2)

        End With

        ' The final spec transfer runs only for the two normal usages, not for other window uses.
        If (FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal) Or (FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump) Then DoFinalJctSpecXfer(Me, CurrentJctIndex)

        'Store Class Data In DBLib Vars If Changed In Specific Window
        With JctObj(CurrentJctIndex)

            ' With ElevationSpecified = 2, this junction's elevation and units are stored in
            ' ParameterData as the last elevation.
            If ParameterData.ElevationSpecified = 2 Then

                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits

            End If

        End With

        '******************************************************
        'Need To Change RawDataFilename If Overwrite Option = 4.
        'This Means That User Is Coming In With No Raw Data File
        'When Raw Data Existed In This Window For A Previous
        ' Jct.
        '******************************************************
        If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(RawDataFileNameOrig) Then TempRawDataOverwrite = 4


        '=================================================================================================
        '* Store Raw Data For Jcts That Save Raw Data Ref Key With Jct
        '=================================================================================================
        If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
            ' For overwrite options 1 and 4 the scenario copy is refreshed and raw data references
            ' move from the original name to the new one. Example: the form had file A and now has
            ' none, so the option is forced to 4 above and references change from A to the empty
            ' name.
            With ScenarioMgr
                .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, ListToggle, False)
            End With

            With JctObj(CurrentJctIndex)

                RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, RawDataFileNameOrig, .RawDataFileName)

            End With
        End If


        UnloadJctData = True 'Return True

    End Function
    ''' <summary>
    ''' Any selection in LST_Undefined is cleared at once, so the list only displays items; the
    ''' count check skips an empty list.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub
	
	''' <summary>
	''' Each tab change refreshes the tab icons; the status list is rebuilt only when the Status tab
	''' is the one selected.
	''' </summary>
	Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
		
		If TAB_Status.IsSelected Then Call UpdateStatusList()
		Call CheckTransientOnTab()
		Call CheckOptionalDataOnTab()
		Call CheckDesignAlertsOnTab()
		
	End Sub
	
	''' <summary>
	''' Shows icon 4 on the Optional tab when the design factor text is not exactly "1" or a special
	''' open or closed condition is chosen. Example: "1.0" still shows the icon, because the check
	''' compares text, not numbers.
	''' </summary>
	Private Sub CheckOptionalDataOnTab()
		
		With TAB_Optional
            .Text = TAB_Optional.Text.Trim
            If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_Closed.Checked Or OPT_SpecialCondition_Open.Checked Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
		
	End Sub
	
	''' <summary>
	''' Shows icon 1 on the Transient tab when either transient table has varying Y values. This
	''' local TempRawDataObj hides the form-level object of the same name, so the curve data kept
	''' for the Constants dialog is left untouched.
	''' </summary>
	Private Sub CheckTransientOnTab()
		
        'Check to see if transient page should have an image next to its
        'caption.  This function checks if any transient table
        'values vary.

        Dim TransientBoolean As Boolean
        Dim TempRawDataObj As RawDataSet

		With TAB_Transient
			
			' The tables are checked only when OPT_ApplyTransient_None is checked; in every other
			' case the icon is cleared.
			If OPT_ApplyTransient_None.Checked Then
				
				TempRawDataObj = New RawDataSet
				
				With TempRawDataObj
					
					.ResetNumYGroups(1)
					.XUnits = ComponentData.ParameterData.PreferredUnits(24)
					.YUnits(1) = "None"
					.TransferDataFromGrid(GRD_TransientData_OpeningTransient, 1, 1, 1, 0)
					
					'If the opening table does not vary, load the closing
					'table and check it.
					TransientBoolean = .YDataVaries(1)
					' The closing table is read only if the opening table does not vary, since one
					' varying table is enough to show the icon.
					If Not TransientBoolean Then
						' Cleared and reset first so that opening table points are not mixed into
						' the closing table check.
						.ClearAllXYData()
						.ResetNumYGroups(1)
						.XUnits = ComponentData.ParameterData.PreferredUnits(24)
						.YUnits(1) = "None"
						.TransferDataFromGrid(GRD_TransientData_ClosingTransient, 1, 1, 1, 0)
						TransientBoolean = .YDataVaries(1)
					End If
					
				End With
				
				TempRawDataObj = Nothing
				
			Else
				
				TransientBoolean = False
				
			End If
			
            TAB_Transient.Text = TAB_Transient.Text.Trim
            If TransientBoolean Then
                .ImageIndex = 1
            Else
                .ImageIndex = -1
            End If
        End With
        
	End Sub
	
	''' <summary>
	''' Each text change is parsed into MaxGraphX at once, but the graph is redrawn only when Update
	''' Graph is pressed, which is why that button is enabled here.
	''' </summary>
	Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged
		FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
		BTN_UpdateGraph.Enabled = True
	End Sub
	
    ''' <summary>
    ''' Marks the window as cancelled and closes it without calling UnloadJctData, so nothing is
    ''' written to the global junction.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        Cancelled = True
        DialogResult = Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()

    End Sub
	
	Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
		
		'Called to quickly delete notes, clear control, and toggle tab caption
		
		TXT_Notes.Text = ""
		' Passes the now empty notes so the Notes tab caption is refreshed at once.
		CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
		
	End Sub
	
	Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
		
		CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
		
	End Sub
	
	''' <summary>
	''' Opens the curve fit dialog modally on this form's data. On OK its data is pulled back and
	''' the graph is shown. On any other result, an empty temporary raw data object is discarded.
	''' </summary>
	Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click
		' Description:  This function handles the on click event
		'               for the Constants Button
		
		' Parameters:   None.
		'
		' Returns:      None.
		
		If EXE_Mode Then On Error Resume Next
		
		Dim InnerResult As System.Windows.Forms.DialogResult
		Dim InnerForm As CurveFit_Form
		
		' Skipped during a load, so a value set by code is not checked as a user choice.
		If Not LoadFlag Then Call ChkCustomVal(CMB_CustomList)
		Call ButtonFlash(False)
		
		InnerForm = New CurveFit_Form
		
		With InnerForm
			
			'Loads Curve Data Into Local Form
			Call .ShowJctData(Me, False)
			
			InnerResult = .ShowDialog(Me)
			
			'Raises Window To The Top
            Me.BringToFront()

            If InnerResult <> Windows.Forms.DialogResult.OK Then
                With TempRawDataObj
                    ' Only an object with TempObjIndex 0 and no points is dropped; one that holds
                    ' points survives a cancelled dialog.
                    If .TempObjIndex = 0 And .NumDataPoints = 0 Then
                        TempRawDataObj = Nothing
                    End If
                End With
                DisposeControls(InnerForm)
            Else
                '*** Updates Data In Global Raw Data Object ***
                Call InnerForm.XferJctDataFromForm(Me)
                ' After the dialog's data is pulled into this form, the loss controls are
                ' rearranged, the curve is redrawn from FormJctObj and the Graph tab is brought
                ' forward.
                Call LossControlArrangement(Me, 1)
                Call DisplaySpecWinCurveData(Me, FormJctObj, 0)
                TAB_Curve.SelectedTab = TAB_Curve_Graph
                DisposeControls(InnerForm)
            End If
		
		End With
		
	End Sub
	
	''' <summary>
	''' Each tick swaps the Constants button color, and the count rises only on the switch to
	''' FlashColor. With NumFlashes = 3, ticks 1 to 6 give three flashes and tick 7 stops the timer,
	''' about 1.75 s at 250 ms. While the button is hidden, disabled or LoadFlag is set, ticks do
	''' nothing but the timer keeps running.
	''' </summary>
	Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
		
		With BTN_Constants
			If .Visible And .Enabled Then
				If Not LoadFlag Then
					If ButtonFlashCount < GeneralPref.NumFlashes Then
						If .BackColor = System.Drawing.SystemColors.Control Then
							ButtonFlashCount = ButtonFlashCount + 1
							.BackColor = FlashColor
						Else
							.BackColor = System.Drawing.SystemColors.Control
						End If
					Else
						ButtonFlashCount = 0
						TIM_ButtonFlash.Enabled = False
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End If
			End If
		End With
	End Sub
	
	''' <summary>
	''' True starts flashing only if the timer is idle; False stops it and restores the normal
	''' color. Each call resets the flash count, and NumFlashes = 0 turns the feature off, so
	''' neither case runs.
	''' </summary>
	Private Sub ButtonFlash(ByRef State As Boolean)
		
		If GeneralPref.NumFlashes = 0 Then Exit Sub
		ButtonFlashCount = 0
		With TIM_ButtonFlash
			If State And Not .Enabled Then
				.Interval = 250
				.Enabled = True
			Else
				.Enabled = False
				BTN_Constants.BackColor = System.Drawing.SystemColors.Control
			End If
		End With
		
	End Sub
	
	Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
		
		Call ButtonFlash(False)
		
	End Sub
	
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		
		HelpSource.HelpLinks(HelpSource.HelpEnum.Check_Valve_Specifications_Window).OpenHelpFile()
		
		' After the help opens, focus goes back to OK if it can take focus.
		With BTN_OK
			If .Visible And .Enabled Then .Focus()
		End With
		
	End Sub
	
	''' <summary>
	''' Stores the current junction first; if that fails, any pending jump is cleared and the window
	''' stays open. With no preset target the finder dialog is shown. Otherwise the preset pipe or
	''' junction index is passed to the finder without showing it, so its DialogResult stays at its
	''' default and the target check below decides.
	''' </summary>
	Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
		Dim j As Integer
		
		Dim FindWkspcObjFrm As New FindWkspcObjects_Form

        If EXE_Mode Then On Error Resume Next

        If Not UnloadJctData() Then
            JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If
		
		j = CurrentJctIndex
		
		With FindWkspcObjFrm
			
			If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
				.ShowJump(Me)
				.ShowDialog(Me)
			Else
				
				If JumpToPipeIndex > 0 Then
					
					.JumpToPipeIndex = JumpToPipeIndex
					.JumpToJctIndex = 0
					
				Else
					
					If JumpToJctIndex > 0 Then
						
						.JumpToPipeIndex = 0
						.JumpToJctIndex = JumpToJctIndex
						
					End If
					
				End If
				
			End If
			
			' Cancelling, or choosing this same junction, keeps the window open; the data is
			' already written by then, and Cancel is disabled.
			If .DialogResult = System.Windows.Forms.DialogResult.Cancel Or .JumpToJctIndex = j Then
				
				BTN_Cancel.Enabled = False
				JumpToPipeIndex = 0
				JumpToJctIndex = 0
				
			Else
				
				If .JumpToJctIndex > 0 Then
					
					' A target junction of the same type is loaded into this window in place. A
					' junction of another type, or a pipe, is stored in the JumpTo fields and the
					' window closes with OK, so its caller can open the right window.
					If JctObj(.JumpToJctIndex).JctType = JctObj(j).JctType Then
						
						Call SetFormObj()
						TempRawDataObj = Nothing
						
						CurrentJctIndex = .JumpToJctIndex
						
						'**************************************************
						'*** Get data from CurrentJctIndex object to form
						FORMInput.JumpToJctIndex = CurrentJctIndex
						Call SelectObjectGraphics(CurrentJctIndex, False)
						
						Call New_JctLoad()
						
						JumpToPipeIndex = 0
						JumpToJctIndex = 0
						
						
					Else
						
						'Change Window Types
						JumpToJctIndex = .JumpToJctIndex
						JumpToPipeIndex = .JumpToPipeIndex
						
						FORMInput.JumpToJctIndex = JumpToJctIndex
						Call SelectObjectGraphics(JumpToJctIndex, False)
						DialogResult = System.Windows.Forms.DialogResult.OK
						Me.Close()
						
					End If
					
				Else
					
					'Change Window Types
					JumpToJctIndex = .JumpToJctIndex
					JumpToPipeIndex = .JumpToPipeIndex
					
					FORMInput.JumpToPipeIndex = JumpToPipeIndex
					' The pipe index is passed negated, which is how this call is given a pipe
					' rather than a junction.
					Call SelectObjectGraphics(-JumpToPipeIndex, False)
					DialogResult = System.Windows.Forms.DialogResult.OK
					Me.Close()
					
				End If
				
			End If
			
		End With
		FindWkspcObjFrm.Dispose()
		
	End Sub
	
	''' <summary>
	''' Changes IMG_Icon and FormJctObj only; the global junction gets the new icon when
	''' UnloadJctData copies FormJctObj.
	''' </summary>
	Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Call ChangeJctIcon(IMG_Icon, FormJctObj)
		
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		'Take the data from the window and process it.  Then close the
		'window.
		
		If EXE_Mode Then On Error Resume Next
		
		' If storing fails, the window stays open so the user can correct the entry.
		If Not UnloadJctData() Then Exit Sub
		
		DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
		
	End Sub
    ''' <summary>
    ''' Interface entry point for editing a custom junction; it simply runs the custom data load for
    ''' CustomIndex.
    ''' </summary>
    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then On Error Resume Next
        LoadDataFromCustomObj(CustomIndex)
    End Sub
	
	''' <summary>
	''' "What is this?" opens help and reloads the list with LoadFlag raised, so the reload does not
	''' re-enter this handler. "(None)" or no selection does nothing. Any other entry loads that
	''' custom junction.
	''' </summary>
	Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
		
		If EXE_Mode Then On Error Resume Next
		
		Dim RecNumber As Integer
		Dim ErrorStr As String
		
		'*** Check For Opening The Help Window ***
		If Not LoadFlag And CMB_CustomList.Text = "What is this?" Then
			HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
			LoadFlag = True
			Call LoadCustomData(CMB_CustomList, FormTypeEnum.eForm_CheckValve)
			LoadFlag = False
			Exit Sub
		End If
		
		'*** Check For Opening Nothing Or Closing ***
		If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            Exit Sub
        End If
		
		'*** Check For Interior Changing Of The Value In The Combo Box ***
		If LoadFlag Then Exit Sub
        ' Raised here so the custom load starts guarded; LoadDataFromCustomObj clears it when
        ' done, and the lookup failure path clears it itself.
        LoadFlag = True
		
		'*** Get Index In Custom Junction List Of Item Selected From The Menu ***
		RecNumber = GetCustomCompIndex((CMB_CustomList.Text))
		' An index of 0 or less means the name is not in the library.
		If RecNumber <= 0 Then
            ErrorStr = "Could not find specified custom junction type in user library."
            ShowMessage(ErrorStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            LoadFlag = False
            Exit Sub
        End If
        LoadDataFromCustomObj(RecNumber)
        
    End Sub
	
	''' <summary>
	''' Every key press is swallowed, so the selection can change only by picking from the list.
	''' </summary>
	Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
		e.Handled = True
	End Sub
	
	''' <summary>
	''' Index 0, "Parent Junction Data", copies the parent's data with tag 0; any other entry copies
	''' from that junction unless it is the one being edited. The combo is then reset so the same
	''' entry can be chosen again.
	''' </summary>
	Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
		
		If EXE_Mode Then On Error Resume Next
		
        Dim UserChoiceStr As String
		Dim ThisPipeIndex As Integer
		Dim i As Integer
		
        Dim j As Integer
		
		
		'*** Check For Interior Changing Of The Value In The Combo Box ***
		If LoadFlag Then Exit Sub
		
		'*** Jump out of sub if user selects on the heading of the combo box
		UserChoiceStr = CMB_SameAs.Text 
		If String.IsNullOrEmpty(UserChoiceStr) Then Exit Sub
		
		If UserChoiceStr = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
			'*** Get Index In Pipe List Of Item Selected From The Menu ***
			ThisPipeIndex = CMB_SameAs.RENVEVIAListSelectedValue()
		    CopyOtherJct(ThisPipeIndex, 0, True)

        Else
            i = CMB_SameAs.RENVEVIAListSelectedValue()
            j = JctObj(i).Number
            If i = CurrentJctIndex Then Exit Sub
            CopyOtherJct(i, j, False)
        End If

        CMB_SameAs.SelectedIndex = -1

        If HighlightOn = -1 Then Call ToggleHighlightTwice()
        
    End Sub
	
	''' <summary>
	''' Stages the current form data in JctObj(0) from item 5 on, lets CopyDataFromPipeJct_Form
	''' merge the other object's data into that slot, and on acceptance copies the same item range
	''' back into FormJctObj and repaints. When CurrentJctIndex is 0 the form is editing JctObj(0)
	''' itself, so the slot is neither replaced nor cleared.
	''' </summary>
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
		
		If EXE_Mode Then On Error Resume Next
		
		Dim OtherJctForm As CopyDataFromPipeJct_Form
		
		' *********************************************************************************************
		' ** Get data from OtherJctIndex object to GLOBAL JctObj(0) structure for use in others forms
		' *********************************************************************************************
		
        Dim CopyMeFromStartItem As Integer

        ' Index 0 means nothing was chosen to copy from.
        If OtherJctIndex = 0 Then Exit Sub
		
		'**************************************************************************************************
		'* If Copying In Parent Data Then Exit Sub If Current Index Equals 0 Because No Data Is Available *
		'**************************************************************************************************
		If CopyParentData And CurrentJctIndex = 0 Then Exit Sub
		
		' ********************************************
		' * Initialize Data In JctObj(0) Structure   *
		' ********************************************
		
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			' A fresh scratch object is made when editing a real junction or when the slot is
			' empty.
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			Call JctObj(0).InitializeJctType(10)
		End If
		
		'**************************************************************************
		'* Get All Form Data & Copy It And Store It In The JctObj(0) Structure			*
		'**************************************************************************
		
		Call Transfer_CheckValve_Data(False)
		
		' The same start item is used when copying back, so the range sent out is the range
		' returned.
		CopyMeFromStartItem = 5
		
		With JctObj(0)
			
			.CopyMeFrom(FormJctObj, CopyMeFromStartItem)
			
		End With
		OtherJctForm = New CopyDataFromPipeJct_Form
		
		
		With OtherJctForm
			
			' For a parent copy the tag is 0 and the dialog is also given the junction type.
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			
			If CopyParentData Then
				
				.OtherJctType = FormJctObj.JctType
				Call .ShowJctSameAsParent(Me)
				
			Else
				
				Call .ShowJctSameAs(Me)
				
			End If
			
			' On cancel the scratch copy is dropped and FormJctObj is left unchanged.
			If .Cancelled Then
				
				If CurrentJctIndex > 0 Then JctObj(0) = Nothing
                OtherJctForm = Nothing
				
            Else
                OtherJctForm = Nothing

                CopyMeFromStartItem = 5
                ' The merged data returns into FormJctObj and is repainted under LoadFlag so
                ' control handlers ignore the reload.
                FormJctObj.CopyMeFrom(JctObj(0), CopyMeFromStartItem)

                LoadFlag = True
                Call Load_CheckValveData()

                LoadFlag = False

                '*** Remove Junction Data From JctObj(0)  Structure ***
                'UPGRADE_NOTE: Object JctObj(0) may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing

                If HighlightOn = -1 Then Call ToggleHighlightTwice()
            End If
        End With

    End Sub
End Class
