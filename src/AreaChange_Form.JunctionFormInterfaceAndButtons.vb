Option Compare Text
Option Strict Off
Option Explicit On

Imports AFT
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel

Partial Friend Class AreaChange_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

#Region "Window Resize"

	Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
	Public WithEvents BTN_DAAll As System.Windows.Forms.Button
	Public WithEvents BTN_DANone As System.Windows.Forms.Button
	Public WithEvents BTN_DAManager As System.Windows.Forms.Button
	Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
#End Region

#Region "Interface"
	Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
		SetupFormBeforeLoad()
	End Sub

	Public Property cJumpToPipeIndex() As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
		Get
			cJumpToPipeIndex = JumpToPipeIndex
		End Get
		Set(ByVal value As Integer)
			JumpToPipeIndex = value
		End Set
	End Property

	Public Property cJumpToJctIndex() As Integer Implements iCommonJunctionForm.cJumpToJctIndex
		Get
			cJumpToJctIndex = JumpToJctIndex
		End Get
		Set(ByVal value As Integer)
			JumpToJctIndex = value
		End Set
	End Property

	Public ReadOnly Property cCMB_CustomList() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
		Get
			cCMB_CustomList = CMB_CustomList
		End Get
	End Property

	Public ReadOnly Property cCMB_Name() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
		Get
			cCMB_Name = CMB_Name
		End Get
	End Property

	Public Property cCurrentJctIndex() As Integer Implements iCommonJunctionForm.cCurrentJctIndex
		Get
			cCurrentJctIndex = CurrentJctIndex
		End Get
		Set(ByVal value As Integer)
			CurrentJctIndex = value
		End Set
	End Property

	Public Property cFormUsage() As GlobalDeclarations.specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
		Get
			cFormUsage = FormUsage
		End Get
		Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
			FormUsage = Value
		End Set
	End Property

	Public Property cRawDataFileName() As String Implements iCommonJunctionForm.cRawDataFileName
		Get
			' No raw data file applies to this form: the getter always returns an empty string and
			' the setter ignores the value.
			cRawDataFileName = ""
		End Get
		Set(ByVal Value As String)
		End Set
	End Property

	Public ReadOnly Property cTXT_JctNumber() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_JctNumber
		Get
			cTXT_JctNumber = TXT_JctNumber
		End Get
	End Property

    Public ReadOnly Property cCHK_DefaultIconSize() As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            cCHK_DefaultIconSize = CHK_DefaultIconSize
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayName() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            cCHK_DisplayName = CHK_DisplayName
        End Get
    End Property

    Public ReadOnly Property cCHK_DisplayNumber() As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            cCHK_DisplayNumber = CHK_DisplayNumber
        End Get
    End Property

    Public ReadOnly Property cCHK_ElevationSame() As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            cCHK_ElevationSame = CHK_ElevationSame
        End Get
    End Property

    Public ReadOnly Property cCMB_ElevationUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            cCMB_ElevationUnits = CMB_ElevationUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_IconSize() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            cCMB_IconSize = CMB_IconSize
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialPressureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            cCMB_InitialPressureUnits = CMB_InitialPressureUnits
        End Get
    End Property

    Public ReadOnly Property cCMB_InitialTemperatureUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            cCMB_InitialTemperatureUnits = CMB_InitialTemperatureUnits
        End Get
    End Property

    Public ReadOnly Property cFormJCTObj() As JunctionCommon Implements iCommonJunctionForm.cFormJCTObj
        Get
            cFormJCTObj = FormJctObj
        End Get
    End Property

    Public ReadOnly Property cFRM_Icon() As System.Windows.Forms.GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            cFRM_Icon = FRM_Icon
        End Get
    End Property

    Public ReadOnly Property cIMG_Icon() As System.Windows.Forms.PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            cIMG_Icon = IMG_Icon
        End Get
    End Property

    Public ReadOnly Property cLBL_IconSize() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            cLBL_IconSize = LBL_IconSize
        End Get
    End Property

    Public ReadOnly Property cLBL_InitialTemperature() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            cLBL_InitialTemperature = LBL_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTab_Specs() As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            cTab_Specs = TAB_Notes
        End Get
    End Property

    Public ReadOnly Property cTXT_DesignFactorJct() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            cTXT_DesignFactorJct = TXT_DesignFactorJct
        End Get
    End Property

    Public ReadOnly Property cTXT_Elevation() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            cTXT_Elevation = TXT_Elevation
        End Get
    End Property

    Public ReadOnly Property cTXT_ElevationOut() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            cTXT_ElevationOut = TXT_ElevationOut
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            cTXT_InitialPressure = TXT_InitialPressure
        End Get
    End Property

    Public ReadOnly Property cTXT_InitialTemperature() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            cTXT_InitialTemperature = TXT_InitialTemperature
        End Get
    End Property

    Public ReadOnly Property cTXT_Notes() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            cTXT_Notes = TXT_Notes
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressureHead() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            cOPT_InitialPressureHead = OPT_InitialHead
        End Get
    End Property

    Public ReadOnly Property cOPT_InitialPressurePressure() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            cOPT_InitialPressurePressure = OPT_InitialPressure
        End Get
    End Property

    ''' <summary>
    ''' This form has no transient or special-condition options. Each call returns a new radio
    ''' button that is not on the form, so nothing set on it is kept.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientNone() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_None() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As System.Windows.Forms.RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            ' Unlike the other unused options, this returns Nothing rather than a new control.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property

    Public ReadOnly Property cTXT_UserBaseArea() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property

    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_BaseArea() As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
    End Property

    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_DownStream
        End Get
    End Property

    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            ' Each call returns a new button that is not on the form.
            Return New System.Windows.Forms.Button
        End Get
    End Property

    Public ReadOnly Property cTXT_Loss() As System.Windows.Forms.TextBox Implements iCommonJunctionForm.cTXT_Loss
		Get
			cTXT_Loss = TXT_Loss
		End Get
	End Property

    Public ReadOnly Property cLBL_Loss() As System.Windows.Forms.Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            cLBL_Loss = LBL_Loss
        End Get
    End Property
#End Region

#Region "Code"

    Friend Property FormUsage() As GlobalDeclarations.specwinUsageEnum
        Get
            'RETURN THE VALUE STORED IN THE MODULE-LEVEL VARIABLE BY THE PROPERTY'S
            'WRITE PROCEDURE
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
            'ASSIGN THE PROPERTY VALUE TO THE MODULE-LEVEL VARIABLE THAT WILL
            'BE RETURNED BY THE PROPERTY'S READ PROCEDURE
            mvarFormUsage = Value
            ' Global edit hides the status tab; nothing here shows it again if the usage is set
            ' back.
            If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    Private Sub HideAllImages()
        'THIS TURNS OFF ALL OF THE CONVERGENCE ANGLE PICTURES BEFORE THE CORRECT IMAGE IS TURNED ON
        IMG_ExpansionAbrupt.Visible = False
        IMG_ContractionAbrupt.Visible = False
        IMG_ExpansionCone.Visible = False
        IMG_ContractionCone.Visible = False
    End Sub

    Private Sub SetupReadOnly()
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False
        With LBL_ReadOnly
            ' The read-only label takes the place of the hidden OK button.
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With
    End Sub

    Private FinishedLoadingData As Boolean

    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        'LOADS DATA FROM A CUSTOM AREA CHANGE INTO THE FORM AREA CHANGE OBJECT

        If GlobalDeclarations.EXE_Mode Then On Error GoTo ErrHand

        ' LoadFlag stays set while the custom data is copied and the form is filled.
        LoadFlag = True

        Dim ThisJctObj As CustomJct = ComponentData.CustomJctObj(CustomIndex)

        'SetUpCustomData IS CALLED INSTEAD OF InitializeCustomData TO FLAG THE CUSTOM OBJECT THAT IT IS BEING USED.
        '- DO NOT DUPLICATE THIS LOGIC
        ThisJctObj.SetUpCustomData(0, "")

        'PASS CURRENT DATA FROM THE CUSTOM OBJECT TO THE FORM OBJECT
        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))

        'CAPTURE CURRENT ORIGINAL DATA STRING FROM THE FORM OBJECT
        OriginalCustomData = FormJctObj.JAreaChange.BuildJctTypeData(True)

        'REMEMBER THE CUSTOM'S NAME SO THAT THE USER DOESN'T HAVE TO REPICK IT IF A WARNING IS GENERATED 
        'AND THEY ARE KICKED BACK TO THIS FORM FOR CORRECTION
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

        'TRANSFER INITIAL CONTROL DESCRIPTION, CONTROL PERCENTAGE, AND RULE INDEX VALUES FROM THE CUSTOM OBJECT TO THE FORM CONTROL VALUES
        Call TransferOptimizationData()

        'FREE UP THE CUSTOM OBJECT SO THAT ANOTHER USER IS ABLE TO USE IT.
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        'CUSTOM INDEX REMAINS IN THE COMBO BOX
        Call Load_AreaChangeData()

        LoadFlag = False

        'MAKE SURE THE HIGHLIGHT FEATURE IS TURNED ON BUT ONLY DO THIS AT START UP 
        If HighlightOn = True Then ToggleHighlightTwice()

        ' This is reached only when the load completes without an error.
        FinishedLoadingData = True

        Exit Sub

ErrHand:
        HandleTheError("LoadDataFromCustomObj")

    End Sub

    Private Sub UpdateStatusList()
        'PURPOSE: UPDATES THE STATUS LIST BOX

        If GlobalDeclarations.EXE_Mode Then On Error GoTo Err_Handler

        ' The form object is brought up to date first so the status list reflects entries not yet
        ' committed.
        Call Transfer_AreaChange_Data(False)    'DO NOT DO A FINAL TRANSFER OF DATA FROM FORM TO OBJECT

        Call FormJctObj.ShowSpecWindowStatus(LST_Undefined)

        Exit Sub

Err_Handler:
        HandleTheError("UpdateStatusList")

    End Sub

    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim OKClicked As System.Windows.Forms.DialogResult
        Dim SetJctCostForm As CostApplicationMgr_Form
        With FormJctObj
            ' Slot 0 of JctObj is the working copy for the cost form, which is set up with index
            ' 0. It is reseeded from this form only for an existing junction; otherwise the cost
            ' form sees whatever slot 0 already holds.
            If CurrentJctIndex > 0 Then
                'IDENTIFY STARTING COST APPLICATION VALUES WHEN CALLED FROM FLUID JUNCTION
                GlobalDeclarations.JctObj(0) = Nothing
                GlobalDeclarations.JctObj(0) = New JunctionCommon
                GlobalDeclarations.JctObj(0).InitializeJctType(.JctType)
                GlobalDeclarations.JctObj(0).CopyMeFrom(FormJctObj, 9)
            End If

            SetJctCostForm = New CostApplicationMgr_Form

            SetJctCostForm.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0) 'ADDED TO CONFORM TO NEW VERSION OF ACTUALCOST FORM

            OKClicked = SetJctCostForm.ShowDialog(Me)

            ' Costs are copied back only on OK, using the same copy mode 9 that seeded slot 0.
            If OKClicked = System.Windows.Forms.DialogResult.OK Then
                'COST TYPES AND VALUES HAVE BEEN CHANGED
                'UPDATE THE COST TYPE FIELDS ON THIS FORM 
                FormJctObj.CopyMeFrom(GlobalDeclarations.JctObj(0), 9)
                FillJctCostInfo(LST_CostsInfo, FormJctObj)
            End If
            SetJctCostForm.Dispose()

        End With
    End Sub

    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged

        'PURPOSE: PROVIDES DEFAULT CONDITIONS FOR USER BASE AREA ENTRY.  ALSO ADJUSTS AVAILABILITY OF CONDITIONS

        If GlobalDeclarations.EXE_Mode Then On Error GoTo ErrHand

        With CMB_BaseAreaType
            ' No selection clears the user entry. BindEnd below runs after every branch.
            If .SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                TXT_UserBaseArea.Text = ""
            Else
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    ' These methods take the area from the connected pipes, so the user entry is
                    ' cleared and locked.
                    Case Units_Mod.readoutunitsOption.readoutOptionConnPipeMethod, Units_Mod.readoutunitsOption.readoutOptionMinPipeMethod, Units_Mod.readoutunitsOption.readoutOptionMaxPipeMethod, Units_Mod.readoutunitsOption.readoutOptionConnPipeArea
                        CMB_UserBaseAreaUnits.BindStart()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)
                    Case Units_Mod.readoutunitsOption.readoutOptionUserArea  'USER HAS TO SPECIFY AREA
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        ' The unit list switches between area units and diameter units, so the
                        ' same box holds an area or a diameter depending on this choice.
                        Units_Mod.Load_Area_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then .Focus()
                        End With
                    Case Units_Mod.readoutunitsOption.readoutOptionUserDiameter  'USER HAS TO SPECIFY DIAMETER
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Units_Mod.Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then .Focus()
                        End With
                End Select
            End If
        End With
        CMB_UserBaseAreaUnits.BindEnd()

        ' Calculate_K scales by the base area ratio taken from this window, so the base area is
        ' set before the loss is updated.
        SetBaseAreaOnSpecWindow(Me)
        UpdateLossValue()
        ToggleHighlightTwice()

        GoTo cleanup
ErrHand:
        HandleTheError("AreaChange CMB_BaseAreaType_SelectedIndexChan")
cleanup:
    End Sub

    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        ValidateControlInputs(Nothing, Nothing)
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The icon size can be picked only while the default size box is not checked.
        LBL_IconSize.Enabled = Not CommonNumbers.CBoolean(CommonStrings.ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        ' Unchecking starts the combo at the workspace default junction size; if that lookup
        ' fails, the current index is kept.
        If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                CMB_IconSize.SelectedIndex = Junction_Mod.GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
            Catch ex As Exception
                'DO NOTHING - IF ERROR DON'T WANT TO CHANGE THE INDEX
            End Try
        End If

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        'PURPOSE: CANCELS THE FORM'S ENTRIES AND EXITS THE FORM

        'SO UNDO DOESN'T CLEAR REDO
        Cancelled = True
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Close()
    End Sub

    'JAN 2015 SUPPORT FOR HELP BUTTONS

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Area_Change_Specifications_Window).OpenHelpFile()
    End Sub

    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click

        'PURPOSE: TO JUMP TO ANOTHER PAGE SPEC WINDOW

        'CHANGES
        '10/24/07 - INCORPORATED CHANGES TO IMPLEMENT JUMP TOOL
        '04/23/08 - ADDED CODE TO DETERMINE IF JUMP TAKES PLACE BETWEEN LIKE JUNCTIONS 
        '                               OR NOT; MODIFIED RETURN LOGIC BASED ON WHETHER JUMP TAKES PLACE
        '                               BETWEEN LIKE JUNCTIONS

        Dim OldJctIndex As Integer
        Dim FindWkspcObjectsForm As New FindWkspcObjects_Form

        If GlobalDeclarations.EXE_Mode Then On Error GoTo ErrHand

        'SAVE CONTENTS OF FORM TO MEMORY
        If UnloadJctData() = False Then 'IF OK CLICKED THEN SAVE DATA TO MEMORY
            ' The form could not be saved, so pending jump targets are dropped and the form stays
            ' on the current junction.
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            FindWkspcObjectsForm.Dispose()
            Exit Sub
        End If

        'SINCE WE ARE USING THE CURRENT JUNCTION VARIABLE, WE NEED A PLACE HOLDER VARIABLE
        OldJctIndex = CurrentJctIndex

        'PREPARE FORM TO USE JUMP METHOD
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then 'IF USER CLICKED JUMP BUTTON
            'INITIALIZE JUMP FORM TO SHOW PROPER OBJECT TYPE
            FindWkspcObjectsForm.ShowJump(Me)
            FindWkspcObjectsForm.ShowDialog(Me)


        Else 'IF GUI DECIDE TO JUMP OR USER HAS CLICKED ON A PIPE OR JUNCTION
            If JumpToPipeIndex > 0 Then
                FindWkspcObjectsForm.JumpToPipeIndex = JumpToPipeIndex
                FindWkspcObjectsForm.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                FindWkspcObjectsForm.JumpToPipeIndex = 0
                FindWkspcObjectsForm.JumpToJctIndex = JumpToJctIndex
            End If

        End If

        ' The current data was already saved by UnloadJctData above, so this branch only resets
        ' the jump targets. The jump dialog's result is read even when the indices came from the
        ' caller and the dialog was never shown.
        If FindWkspcObjectsForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or FindWkspcObjectsForm.JumpToJctIndex = OldJctIndex Then
            'THE SECOND PART OF THE CONDITIONAL EXPRESSION ABOVE CHECKS TO SEE IF JUMP GOES TO CURRENT
            'OBJECT ON WORKSPACE
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            FindWkspcObjectsForm.Dispose()
            Exit Sub

        ElseIf FindWkspcObjectsForm.JumpToJctIndex > 0 Then
            'TEST TO SEE IF USER JUMPS TO SAME OBJ TYPE AS CURRENT ON SPEC WINDOW
            If JctObj(FindWkspcObjectsForm.JumpToJctIndex).JctType = JctObj(OldJctIndex).JctType Then
                'LOAD DATA FROM JUNCTION
                SetFormObj()
                ' The fresh temporary object from SetFormObj must be in place, and CurrentJctIndex
                ' updated, before New_JctLoad fills the form for the new junction.
                CurrentJctIndex = FindWkspcObjectsForm.JumpToJctIndex
                FORMInput.JumpToJctIndex = CurrentJctIndex
                Workspace_Mod.SelectObjectGraphics(CurrentJctIndex, False)
                'LOAD DATA FOR THE NEW OBJ IN THE FORM
                Call New_JctLoad()
                'RESET THESE INDICES
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                'IF USER JUMPS TO DIFFERENT OBJ TYPE, THEN SPECWIN IS CLOSED AND USER IS RETURNED TO MODEL
                JumpToJctIndex = FindWkspcObjectsForm.JumpToJctIndex
                JumpToPipeIndex = FindWkspcObjectsForm.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex
                Workspace_Mod.SelectObjectGraphics(JumpToJctIndex, False)
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()
            End If
        Else
            'UNHIGHLIGHT PREVIOUS AND HIGHLIGHT NEW OBJ ON WORKSPACE
            JumpToJctIndex = FindWkspcObjectsForm.JumpToJctIndex
            JumpToPipeIndex = FindWkspcObjectsForm.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex
            ' The pipe index is passed negated, whereas the junction selections above pass a
            ' positive index.
            Workspace_Mod.SelectObjectGraphics(-JumpToPipeIndex, False)
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If

        FindWkspcObjectsForm.Dispose()
        Exit Sub

ErrHand:
        HandleTheError("BTN_Jump_Click")
        FindWkspcObjectsForm.Dispose()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' The list only displays undefined items, so any selection is cleared at once.
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = -1
            End If
        End With
    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        IMG_ContractionAbrupt.Visible = False
        IMG_ContractionCone.Visible = False
        IMG_ExpansionAbrupt.Visible = False
        IMG_ExpansionCone.Visible = False

        ArrangeImages()
        ' The status list is refreshed only when the last tab is selected, so the status tab must
        ' stay last.
        If TAB_Specs.SelectedIndex = TAB_Specs.TabPages.Count - 1 Then
            UpdateStatusList()
        End If
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub CheckOptionalDataOnTab()
        'CHECKS AND MARKS THE TAB FOR A NON-1 POWER CORRECTION FACTOR

        With TAB_Optional
            .Text = TAB_Optional.Text.Trim
            ' The test is a text compare, so anything other than exactly "1", such as "1.0" or an
            ' empty box, marks the tab.
            If TXT_DesignFactorJct.Text <> "1" Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces FormJctObj with a new temporary object, dropping the previous one. Only the
    ''' same-type jump calls this.
    ''' </summary>
    Private Sub SetFormObj()
        'WHEN CALLING XFER SUB's, CALL THIS ROUTINE TO SEE IF DATA IS DIRECTED TO FORM OBJ OR JCT OBJ
        'SERVES UP WHAT MODULE VARIABLE EQUALS THE FORM'S OBJECT - ALL TRANSACTIONS ARE THIS OBJECT
        'USE FOR JUMP BTN CLICKED ONLY !

        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        FormJctObj.ThisIsATempObj = True
        FormJctObj.InitializeJctType((5))

    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        'DATA IS SAVED IN THIS POSITION IN THE INTERIM (ALL FORMS TO FORM AND FORM TO INTERIM TO FORM AREN'T NECESSARY)
        If UnloadJctData() = False Then Exit Sub

        'REMEMBERS THE OK BTN WAS CLICKED - SO RETURN OK
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' Commits the form into JctObj(CurrentJctIndex). It returns False and leaves the form open
    ''' when DataOnCloseOK returns 0, when the user backs out of a number change, when the
    ''' save-state check returns -999, or on an error. It returns True only after the junction has
    ''' been updated.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        'PURPOSE:   TO UNLOAD THE AREA CHANGE DATA INTO THE AREA CHANGE OBJECT, THEN TRANSFERS IT TO THE  MODULE AREA CHANGE OBJECT

        Dim isSuccessful As Boolean = True

        If GlobalDeclarations.EXE_Mode Then On Error GoTo ErrHand

        'CALL ROUTINE TO UNLOAD FORM DATA USED IN ALL SPECWIN UNLOADS
        If DataOnCloseOK() = 0 Then Return False

        If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
            If CommonNumbers.CInteger(TXT_JctNumber.Text, False) <> FormJctObj.Number Then
                ' A changed number on an existing junction asks the user to confirm. Backing out
                ' returns False with the prior save flag restored. Going ahead marks the model as
                ' needing its output erased and skips the save-state check below.
                If cCurrentJctIndex > 0 Then
                    isSuccessful = False
                    SuppressClearOutput = False
                    If UserCancelCheck(False, False) Then
                        SuppressClearOutput = True
                        ModelSavedStateAfterClose = ModelSavedFlag
                        Return False
                    End If
                    ModelSavedStateAfterClose = GlobalDeclarations.ModelSaveFlagEnum.ModelNotSavedEraseOutputRequired
                End If
            End If
        End If

        'TRANSFERS ALL DATA BACK INTO THE AREA CHANGE OBJECT ( TO SPEED UP TRANSFER, CHECK FOR SMALL DIAMETER CHANGE)
        Transfer_AreaChange_Data(True)

        If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal And isSuccessful = True Then
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            ' -999 aborts the close: the save flag is put back and False is returned.
            If ModelSavedStateAfterClose = -999 Then
                ModelSavedStateAfterClose = ModelSavedFlag
                Return False
            End If
        End If

        ' This stays ahead of the CopyMeFrom below so the comparison is made against the junction
        ' as it was before that copy.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected = True Then
            GraphicsChange = True  'NEED TO ALTER THE JUNCTION SIZE ON THE MODEL
        End If

        ' The undo action records the old number from the form object and the new number read
        ' again from the text box.
        If FormJctObj.Number <> CommonNumbers.CInteger(TXT_JctNumber.Text, False) Then
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CommonNumbers.CInteger(TXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If

        'COPY DATA FROM FORM JCT OBJ WHERE NEW INPUTS WERE GATHERED INTO MODULE JCTOBJ USED BY SIM ENGINE
        'THIS TRANSFERS PARAM ONLY - NO SPECS
        JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

        'JCT ONLY - 2 STATEMENTS
        If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Or FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then DoFinalJctSpecXfer(Me, CurrentJctIndex)

        'MAINTAIN CURRENT DATA IN CASE USER WANTS TO PASTE IN AN ELEVATION - TURNED ONLY AFTER FIRST PIPE IS ADDED
        With JctObj(CurrentJctIndex)
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation
                ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With

        Return True

ErrHand:
        HandleTheError("UnLoadJctData")
        Return False

    End Function

    ''' <summary>
    ''' Computes the loss factor from the shape option, the expansion or contraction type, the angle
    ''' box and the area ratio label.
    ''' </summary>
    Private Function Calculate_K() As Single
        Dim Angle As Single
        Dim AreaRatio As Single
        Dim K As Single

        If GlobalDeclarations.EXE_Mode Then On Error GoTo ErrHand

        Angle = CommonNumbers.CSingle(TXT_Angle.Text, False, False)
        ' The area ratio is parsed from the label's display text, so it carries only the precision
        ' shown there.
        AreaRatio = CommonNumbers.CSingle(LBL_AreaRatio.Text, False, False)

        'DETERMINE IF JUNCTION IS AN EXPANSION OR A CONTRACTION 
        '   AND RETURN THE CORRECT VALUE BASED UPON JUNCTION TYPE 
        If OPT_Type_Conical.Checked = True Then
            ' ExpandContractType 2 selects the contraction correlation and 1 selects the expansion
            ' one. Any other value, or neither shape option checked, leaves K at 0, so the result
            ' is 0.
            Select Case ExpandContractType
                Case 2
                    K = K_Contraction_Conical(AreaRatio, Angle)
                Case 1
                    K = K_Expansion_Conical(AreaRatio, Angle)
            End Select
        ElseIf OPT_Type_Abrupt.Checked = True Then
            Select Case ExpandContractType
                Case 2
                    K = K_Contraction_Abrupt(AreaRatio)
                Case 1
                    K = K_Expansion_Abrupt(AreaRatio)
            End Select
        End If

        ' The loss factor from the correlation is scaled by the square of the base area ratio. For
        ' example, K of 0.5 with a ratio of 2 returns 2.0. Values are used unconverted here, since
        ' conversion happens only in the transfer routines.
        Return K * BaseAreaRatioSpecWindow(Me, Nothing, 0) ^ 2

        'AS CONVERSION ROUTINES ONLY NEED CALLING AT THE TRANSFER ROUTINE LEVEL,
        'USE THE UNCONVERTED VALUE IN CALCULATE_K

ErrHand:
        ' On an error the function returns 0 after HandleTheError.
        HandleTheError("Calculate_K")

        Exit Function
    End Function

#End Region

End Class
