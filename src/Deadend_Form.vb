' Edits one dead-end junction in a dialog. The junction is copied into a temporary working object
' (FormJctObj), shown in the controls, checked, and then copied back into the global JctObj array.
' cSetupFormBeforeLoad runs SetFormObj, New_JctLoad and ArrangeForm, then records two build-string
' snapshots. BTN_OK and BTN_Jump both go through UnloadJctData, which runs DataOnCloseOK,
' Transfer_DeadEnd_Data, compares against the snapshots, and copies back with
' JctObj(CurrentJctIndex).CopyMeFrom. Index 0 of JctObj is a shared scratch slot for global edits,
' the cost manager and the copy-from dialogs. LoadFlag and IsLoadingUnits stop event handlers from
' reacting while the code fills controls itself.
#Region "Imports"
Imports DevExpress.XtraTab
#End Region

''' <summary>
''' The iCommonJunctionForm properties let shared junction routines (LoadCommonJctData,
''' XferCommonJctData, ChkJctNum and others) work on this form's controls. Where a dead end has no
''' matching control, the property hands back a new, unattached control, so shared code can read or
''' set it without touching anything on this form.
''' </summary>
Friend Class Deadend_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    ''' <summary>
    ''' Callers must run this before showing the form, because the working object, loaded data and
    ''' snapshots are all created in SetupFormBeforeLoad and not in the Load event.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements Junction_Mod.iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad()
    End Sub
    ''' <summary>
    ''' Set to True while the initial-pressure unit list is refilled, so that ValidateControlInputs
    ''' ignores the burst of SelectedIndexChanged events this causes.
    ''' </summary>
    Private Property IsLoadingUnits As Boolean = False
#Region "Class Level Declarations "
    ''' <summary>
    ''' Backing field for FormUsage. The property setter also hides the status tab when the form is
    ''' used for global edit.
    ''' </summary>
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Private CloseFormFlag As Boolean
    ''' <summary>
    ''' Holds 0 or -1 rather than a Boolean, because the F2 handler flips it with Not. For example,
    ''' Not 0 gives -1, which equals True in comparisons, and Not -1 gives 0 again.
    ''' </summary>
    Private HighlightOn As Integer
    ''' <summary>
    ''' Temporary junction the form edits. It is only copied into JctObj(CurrentJctIndex) when
    ''' UnloadJctData succeeds, so cancelling leaves the stored junction as it was.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    ''' <summary>
    ''' Set only by the cancel button, so callers can tell a cancel from an OK or a jump close.
    ''' </summary>
    Friend Cancelled As Boolean
    ''' <summary>
    ''' A nonzero value before BTN_Jump_Click means a target was already chosen (by F5 or from
    ''' outside), and the finder dialog is skipped.
    ''' </summary>
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    ''' <summary>
    ''' Zero means no real junction is being edited (global edit or custom review), and the data
    ''' comes from and goes to the scratch slot JctObj(0).
    ''' </summary>
    Friend CurrentJctIndex As Integer
    ''' <summary>
    ''' Captured right after loading. UnloadJctData passes both strings to
    ''' GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges to decide whether the model
    ''' changed and whether output must be cleared.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    ''' <summary>
    ''' Starts as the model's saved state at the time the form is built. UnloadJctData overwrites it
    ''' to tell the caller how the save state should change after closing.
    ''' </summary>
    Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum = ModelSavedFlag
    ''' <summary>
    ''' True while controls are filled by code. The custom-list and same-as handlers return early
    ''' and ToggleHighlightTwice does nothing while it is set.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Receives the custom junction's type data string in LoadDataFromCustomObj, taken just after
    ''' the custom values are applied to FormJctObj.
    ''' </summary>
    Private OriginalCustomData As String = ""
    ''' <summary>
    ''' Copy of the junction's design alert set IDs taken at load, 1-based. ReDim SaveDAIDs(N) gives
    ''' slots 0..N, and slot 0 is left unused.
    ''' </summary>
    Private NumSaveDAIDs As Integer, SaveDAIDs() As Integer
#End Region
    ''' <summary>
    ''' Passes jump targets between this form and the shared junction code. A pipe target takes
    ''' priority over a junction target in BTN_Jump_Click.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToPipeIndex
        Get
            cJumpToPipeIndex = JumpToPipeIndex
        End Get
        Set(value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    Public Property cJumpToJctIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cJumpToJctIndex
        Get
            cJumpToJctIndex = JumpToJctIndex
        End Get
        Set(value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_CustomList
        Get
            cCMB_CustomList = CMB_CustomList
        End Get
    End Property
    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_Name
        Get
            cCMB_Name = CMB_Name
        End Get
    End Property
    Public Property cCurrentJctIndex As Integer Implements Junction_Mod.iCommonJunctionForm.cCurrentJctIndex
        Get
            cCurrentJctIndex = CurrentJctIndex
        End Get
        Set(value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    Public Property cFormUsage As GlobalDeclarations.specwinUsageEnum Implements Junction_Mod.iCommonJunctionForm.cFormUsage
        Get
            cFormUsage = FormUsage
        End Get
        Set(value As GlobalDeclarations.specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Dead ends have no raw data file. Reads always give an empty string, and writes are
    ''' discarded.
    ''' </summary>
    Public Property cRawDataFileName As String Implements Junction_Mod.iCommonJunctionForm.cRawDataFileName
        Get
            cRawDataFileName = ""
        End Get
        Set(value As String)
        End Set
    End Property
    Public ReadOnly Property cTXT_JctNumber As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_JctNumber
        Get
            cTXT_JctNumber = TXT_JctNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_DefaultIconSize As CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            cCHK_DefaultIconSize = CHK_DefaultIconSize
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayName As CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayName
        Get
            cCHK_DisplayName = CHK_DisplayName
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayNumber As CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_DisplayNumber
        Get
            cCHK_DisplayNumber = CHK_DisplayNumber
        End Get
    End Property
    ''' <summary>
    ''' A new CheckBox is created on every read, so a value written through this property cannot be
    ''' read back.
    ''' </summary>
    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements Junction_Mod.iCommonJunctionForm.cCHK_ElevationSame
        Get
            cCHK_ElevationSame = New CheckBox
        End Get
    End Property
    Public ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_ElevationUnits
        Get
            cCMB_ElevationUnits = CMB_ElevationUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_IconSize
        Get
            cCMB_IconSize = CMB_IconSize
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            cCMB_InitialPressureUnits = CMB_InitialPressureUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            cCMB_InitialTemperatureUnits = CMB_InitialTemperatureUnits
        End Get
    End Property
    Public ReadOnly Property cFormJCTObj As JunctionCommon Implements iCommonJunctionForm.cFormJCTObj
        Get
            cFormJCTObj = FormJctObj
        End Get
    End Property
    Public ReadOnly Property cFRM_Icon As GroupBox Implements Junction_Mod.iCommonJunctionForm.cFRM_Icon
        Get
            cFrm_Icon = FRM_Icon
        End Get
    End Property
    Public ReadOnly Property cIMG_Icon As PictureBox Implements Junction_Mod.iCommonJunctionForm.cIMG_Icon
        Get
            cIMG_Icon = IMG_Icon
        End Get
    End Property
    Public ReadOnly Property cLBL_IconSize As Label Implements Junction_Mod.iCommonJunctionForm.cLBL_IconSize
        Get
            cLBL_IconSize = LBL_IconSize
        End Get
    End Property
    Public ReadOnly Property cLBL_InitialTemperature As Label Implements Junction_Mod.iCommonJunctionForm.cLBL_InitialTemperature
        Get
            cLBL_InitialTemperature = LBL_InitialTemperature
        End Get
    End Property
    ''' <summary>
    ''' Shared code that asks for the specs tab page is given this form's notes page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionForm.cTab_Specs
        Get
            cTab_Specs = TAB_Notes
        End Get
    End Property
    Public ReadOnly Property cTXT_DesignFactorJct As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            cTXT_DesignFactorJct = New TextBox
        End Get
    End Property
    Public ReadOnly Property cTXT_Elevation As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Elevation
        Get
            cTXT_Elevation = TXT_Elevation
        End Get
    End Property
    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_ElevationOut
        Get
            cTXT_ElevationOut = New TextBox
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialPressure As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialPressure
        Get
            cTXT_InitialPressure = TXT_InitialPressure
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialTemperature As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_InitialTemperature
        Get
            cTXT_InitialTemperature = TXT_InitialTemperature
        End Get
    End Property
    Public ReadOnly Property cTXT_Notes As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Notes
        Get
            cTXT_Notes = TXT_Notes
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressureHead() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            cOPT_InitialPressureHead = OPT_InitialPressure_Head
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressurePressure() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            cOPT_InitialPressurePressure = OPT_InitialPressure_Pressure
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientIgnore() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            cOPT_ApplyTransientIgnore = New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientNone() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            cOPT_ApplyTransientNone = New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            cOPT_ApplyTransientInfinitePipe = New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_None() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            cOPT_SpecialCondition_None = New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt1() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            cOPT_SpecialCondition_Alt1 = New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt2() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            cOPT_SpecialCondition_Alt2 = New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other unused options, this returns Nothing. Any shared code that touches it needs
    ''' a null check for dead ends.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3() As RadioButton Implements Junction_Mod.iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            cOPT_SpecialCondition_Alt3 = Nothing
        End Get
    End Property
    Public ReadOnly Property cCMB_BaseAreaType() As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_BaseAreaType
        Get
            cCMB_BaseAreaType = New RENVEVIAComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea() As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_UserBaseArea
        Get
            cTXT_UserBaseArea = New TextBox
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits() As UnitComboBox Implements Junction_Mod.iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            cCMB_UserBaseAreaUnits = New UnitComboBox
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea() As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_BaseArea
        Get
            cTXT_BaseArea = New TextBox
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Upstream() As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            cLBL_ConnectedPipe_Upstream = LBL_ConnectedPipe_Upstream
        End Get
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream() As Label Implements Junction_Mod.iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            cLBL_ConnectedPipe_Downstream = LBL_ConnectedPipe_Downstream
        End Get
    End Property
    Public ReadOnly Property cBTN_Constants() As Button Implements Junction_Mod.iCommonJunctionForm.cBTN_Constants
        Get
            cBTN_Constants = New Button
        End Get
    End Property
    Public ReadOnly Property cTXT_Loss() As TextBox Implements Junction_Mod.iCommonJunctionForm.cTXT_Loss
        Get
            cTXT_Loss = New TextBox
        End Get
    End Property
    Public ReadOnly Property cLBL_Loss() As Label Implements Junction_Mod.iCommonJunctionForm.cLBL_Loss
        Get
            cLBL_Loss = New Label
        End Get
    End Property
    ''' <summary>
    ''' Lays out the window according to global modes. It runs after New_JctLoad in
    ''' SetupFormBeforeLoad, so the data is already loaded when controls are hidden or moved.
    ''' </summary>
    Private Sub ArrangeForm()
        'ArrangeForm the specification window
        Call SetFormStyles(Me, 0)
        With Me
            ' A dead end does not offer the head/pressure choice for initial pressure, so both
            ' options are hidden and the unit list stays as loaded.
            Me.OPT_InitialPressure_Head.Visible = False
            Me.OPT_InitialPressure_Pressure.Visible = False
            ' The sizing tab is shown only when no automated sizing is in use and full-cost mode
            ' is active. In that case it becomes a cost tab without the include-all option, and
            ' its frame shrinks by 20 pixels to close the gap.
            If Not IsAutomatedSizingUsedAny() Then
                If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                    Me.TAB_Sizing.Text = "Cost"
                    Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                    Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                    Me.OPT_IncludeCost_All.Visible = False
                    Me.FRM_Sizing.Height = Me.FRM_Sizing.Height - 20
                    Me.FRM_Sizing.Text = "Cost Report"
                Else
                    Me.TAB_Sizing.TabVisible = False
                End If
            Else
                Me.TAB_Sizing.TabVisible = False
            End If
            ' One tab stop at 50 lines up the two columns of text in the cost info list.
            SetTabStopsInRENVEVIAListBox(Me.LST_CostsInfo, New Integer() {50}) 'TAB list controls with simple text values of elevation
            ' At complexity levels of 100 and above, alerts, sizing and temperature are hidden.
            ' The pressure controls move down 5 pixels, and the icon frame is placed 7 pixels
            ' below the resized pressure frame.
            If ComplexityLevel < 100 Then 'do nothing
            Else
                Me.TAB_DesignAlerts.TabVisible = False
                Me.TAB_Sizing.TabVisible = False
                Me.LBL_InitialTemperature.Visible = False
                Me.TXT_InitialTemperature.Visible = False
                Me.CMB_InitialTemperatureUnits.Visible = False
                Me.TXT_InitialPressure.Top = Me.TXT_InitialPressure.Top + 5
                Me.CMB_InitialPressureUnits.Top = Me.CMB_InitialPressureUnits.Top + 5
                Me.FRM_InitialPressure.Height = Me.FRM_Display.Height
                Me.FRM_Icon.Top = Me.FRM_InitialPressure.Top + Me.FRM_InitialPressure.Height + 7
            End If
            ' The form opens on the optional tab whatever usage applies.
            Me.TAB_Specs.SelectedTab = TAB_Optional
        End With
    End Sub
    ''' <summary>
    ''' The setter acts at once. Setting global edit hides the status tab, because there is no
    ''' single junction whose undefined items could be listed.
    ''' </summary>
    Public Property FormUsage As GlobalDeclarations.specwinUsageEnum
        Get
            FormUsage = mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                Me.TAB_Status.TabVisible = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Called when the last tab is selected. It pushes the current control values into FormJctObj
    ''' without flagging a tag change, so the undefined-item list reflects unsaved edits.
    ''' </summary>
    Private Sub UpdateStatusList()
        'Update the display of the list of undefined items for the pipe junction
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        Call Transfer_DeadEnd_Data(False)
        Call FormJctObj.ShowSpecWindowStatus(Me.LST_Undefined)
    End Sub
    ''' <summary>
    ''' Used for data review, custom junction review and read-only scenarios. The read-only label
    ''' takes the place of the hidden OK button, and Cancel becomes a plain Close.
    ''' </summary>
    Private Sub SetupReadOnly()
        With Me
            .BTN_OK.Visible = False
            .BTN_Cancel.Text = "Close"
            .BTN_Jump.Enabled = False
            With Me.LBL_ReadOnly
                .Left = Me.BTN_OK.Left
                .Top = Me.BTN_OK.Top
                .Visible = True
            End With
        End With
    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Cancelled = True
        ' Clears the flag that SetupFormBeforeLoad set on entry, so closing without saving no
        ' longer holds back clearing of output.
        SuppressClearOutput = False
        Me.Close()
    End Sub
    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(Me.IMG_Icon, FormJctObj)
    End Sub
    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        Me.TXT_Notes.Text = ""
        CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
    End Sub
    ''' <summary>
    ''' The cost manager is set up for object 0, so when a real junction is open its cost data (copy
    ''' mode 9) is staged in the scratch slot JctObj(0). In global edit, CurrentJctIndex is 0 and
    ''' JctObj(0) already holds the data being edited.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
        Dim DR As DialogResult
        Dim CostAppMgr As CostApplicationMgr_Form
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            Call JctObj(0).InitializeJctType(FormJctObj.JctType)
            Call JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If
        CostAppMgr = New CostApplicationMgr_Form
        With CostAppMgr
            Call CostAppMgr.SetupForm(objtypesEnum.objtypeJct, 0)
            DR = .ShowDialog(Me)
            ' Only on OK are the edited costs copied back into the working object with the same
            ' mode 9, and the list refreshed. Any other result leaves FormJctObj unchanged.
            If DR = Windows.Forms.DialogResult.OK Then
                Call FormJctObj.CopyMeFrom(JctObj(0), 9)
                Call FillJctCostInfo(Me.LST_CostsInfo, FormJctObj)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Updates the notes tab marker when focus leaves the notes box, so the tab shows whether notes
    ''' exist.
    ''' </summary>
    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(Me.TAB_Notes, Me.TXT_Notes.Text)
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Dead_End_Specifications_Window).OpenHelpFile()
    End Sub
    ''' <summary>
    ''' Saves the current junction first and only then moves to another object. If validation fails,
    ''' any preset target is cleared and the form stays on the current junction.
    ''' </summary>
    Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        'Input a jump index from another specification window
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        Dim FindObj As New FindWkspcObjects_Form
        If EXE_Mode Then On Error Resume Next
        If UnloadJctData() = False Then 'remember CurJct.Mod gets set in UnloadJctData()
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If
        ' Holds the junction that was open before the jump. A same-junction result is detected
        ' against this value, and the current type is read through it.
        Dim TmpInt As Integer = CurrentJctIndex
        ' With no preset target, the finder dialog is shown. With a preset target, its indices are
        ' written straight into the finder without showing it, so its DialogResult stays None and
        ' the code below goes ahead.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            'No jump already selected on worspace
            'UPGRADE_WARNING: Couldn't resolve default property of object FindObj.ShowJump. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            FindObj.ShowJump(Me)
            FindObj.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                FindObj.JumpToPipeIndex = JumpToPipeIndex
                FindObj.JumpToJctIndex = 0
            ElseIf JumpToJctIndex > 0 Then
                FindObj.JumpToPipeIndex = 0
                FindObj.JumpToJctIndex = JumpToJctIndex
            End If
        End If
        ' Cancel is disabled in this branch because UnloadJctData has already written the edits
        ' back, so the form can no longer undo them.
        If FindObj.DialogResult = Windows.Forms.DialogResult.Cancel Or FindObj.JumpToJctIndex = TmpInt Then
            Me.BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0 : JumpToJctIndex = 0
            FindObj.Dispose()
            Exit Sub
        End If
        ' A junction of the same type is loaded into this same window with a fresh working object
        ' and new snapshots are not taken. A junction of another type closes this form with OK and
        ' leaves FORMInput.JumpToJctIndex for the caller to open the right window.
        If FindObj.JumpToJctIndex > 0 Then
            If JctObj(FindObj.JumpToJctIndex).JctType = JctObj(TmpInt).JctType Then
                Call SetFormObj() : CurrentJctIndex = FindObj.JumpToJctIndex : FORMInput.JumpToJctIndex = CurrentJctIndex
                'UPGRADE_WARNING: Couldn't resolve default property of object SelectObjectGraphics().isSelected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call SelectObjectGraphics(CurrentJctIndex, False) : New_JctLoad() : JumpToPipeIndex = 0 : JumpToJctIndex = 0
            Else 'close one junction and open another
                JumpToJctIndex = FindObj.JumpToJctIndex : JumpToPipeIndex = FindObj.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex : 'UPGRADE_WARNING: Couldn't resolve default property of object SelectObjectGraphics().isSelected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call SelectObjectGraphics(JumpToJctIndex, False) : DialogResult = System.Windows.Forms.DialogResult.OK : Me.Close()
            End If
        Else
            ' A pipe target always closes this form. SelectObjectGraphics is given the pipe index
            ' negated, the same sign convention used for pipes elsewhere in this file.
            JumpToJctIndex = FindObj.JumpToJctIndex : JumpToPipeIndex = FindObj.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex : 'UPGRADE_WARNING: Couldn't resolve default property of object SelectObjectGraphics().isSelected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Call SelectObjectGraphics(-JumpToPipeIndex, False) : DialogResult = System.Windows.Forms.DialogResult.OK : Me.Close()
        End If
        FindObj.Dispose()
    End Sub
    ''' <summary>
    ''' The form closes only when UnloadJctData returns True. Any False result, whether from
    ''' validation, a cancelled tag change or no detected change, keeps it open.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If UnloadJctData() = False Then Exit Sub
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns -1 when the inputs pass and 0 when any check fails. It only checks; it writes
    ''' nothing to the junction.
    ''' </summary>
    Private Function DataOnCloseOK() As Integer
        'This is the heart of the Deadend form
        'It checks the form contents to see if they make sense
        '   and transfers the data from the form to the data base if they do
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        Dim ErrFnd As Boolean
        DataOnCloseOK = -1
        ' Set to True before the checks, because the shared check routines receive the form and
        ' may clear it. A cleared flag is treated as an error on the next lines.
        Me.CloseFormFlag = True
        ErrFnd = False
        With Me
            'Make sure input data is OK before overwriting the junction in memory
            If CurrentJctIndex > 0 Then 'make sure we have a junction selected
                ' An empty junction number is not an error. The stored number is put back into the
                ' box, and the number check is skipped.
                If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
                    TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
                Else
                    If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Checking Jct Number", 0, "", 8, 0, False)
                    Call ChkJctNum(Me, ErrFnd)
                End If
            End If
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Checking Initial Temperature", 0, "", 8, 0, False)
            Call CheckSpecWinTemperature(Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits, ErrFnd, True, "")
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Checking Initial Pressure", 0, "", 8, 0, False)
            Call CheckSpecWinPressure(Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, "Initial pressure", ErrFnd, True)
            If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Setting flags", 0, "", 8, 0, False)
            If Me.CloseFormFlag = False Then ErrFnd = True
            If ErrFnd Then DataOnCloseOK = 0
        End With
    End Function
    ''' <summary>
    ''' A double-click on the form behaves like pressing F2 and toggles highlighting.
    ''' </summary>
    Private Sub DeadendForm_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.DoubleClick
        DeadendForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub
    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
        ' The size controls are enabled only when the default-size box is unchecked. When it is
        ' unchecked, the combo is reset to the workspace's default junction icon size, and an
        ' out-of-range index is silently ignored.
        Me.LBL_IconSize.Enabled = Not CBoolean(ToSTR(Me.CHK_DefaultIconSize.CheckState))
        Me.CMB_IconSize.Enabled = Me.LBL_IconSize.Enabled
        If Me.CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Try
                Me.CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Replaces the working object with an empty temporary junction of type code 11. This is the
    ''' same code this form passes to LoadCustomData, LoadJctsIntoCombo and CopyOtherJct.
    ''' </summary>
    Private Sub SetFormObj()
        Me.FormJctObj = Nothing
        Me.FormJctObj = New JunctionCommon
        Me.FormJctObj.ThisIsATempObj = True
        Call Me.FormJctObj.InitializeJctType(11)
    End Sub
    ''' <summary>
    ''' Lets shared code apply a custom junction by index through the same path as picking it in the
    ''' custom list.
    ''' </summary>
    Public Overloads Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        Call LoadDataFromCustomObj(CustomIndex)
    End Sub
    ''' <summary>
    ''' Disposes every control on the form during closing. Any exception is swallowed so the close
    ''' still completes.
    ''' </summary>
    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub DeadendForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData holds the modifier flags in its upper 16 bits. Integer division by &H10000 moves
        ' them down, so Shift+key gives 1, Ctrl+key 2 and Alt+key 4.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F2
                ' Flips between 0 and -1. If the result no longer matches the global highlight
                ' setting, the menu command is called to bring that setting into line.
                HighlightOn = Not HighlightOn
                If HighlightOn <> ParameterData.Highlight Then Call FORMMDI.MNU_OptionsHighlight(True)
                Dim NewBackColor, NewIconColor As System.Drawing.Color
                If HighlightOn = True Then  'Incoming highlight
                    NewBackColor = GetHighlightColor() : NewIconColor = NewBackColor
                    ' Connected-pipe labels are coloured only when they have text. When
                    ' highlighting is turned off, both labels are always reset.
                    If Not EmptyString(Me.LBL_ConnectedPipe_Upstream.Text) Then Me.LBL_ConnectedPipe_Upstream.BackColor = NewBackColor
                    If Not EmptyString(Me.LBL_ConnectedPipe_Downstream.Text) Then Me.LBL_ConnectedPipe_Downstream.BackColor = NewBackColor
                Else  'Set Unhighlight Colors
                    NewBackColor = System.Drawing.SystemColors.Window : NewIconColor = System.Drawing.SystemColors.Control
                    Me.LBL_ConnectedPipe_Upstream.BackColor = NewIconColor
                    Me.LBL_ConnectedPipe_Downstream.BackColor = NewIconColor
                End If
                Me.TXT_Elevation.BackColor = NewBackColor
                ' Validation is rerun after the colours change because it sets its own error
                ' indication on the input boxes.
                ValidateControlInputs()
            Case Else
                ' Ctrl+K is ignored here, as the inline note says.
                If eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then 'Ignore this for deadend and custom junctions
                    Exit Sub
                End If
                ' F5 navigation needs more than one junction and a usage that allows jumping. The
                ' sign of the index and the direction flag passed to FindNextJct follow the
                ' modifier keys, and BTN_Jump_Click then uses the preset JumpToJctIndex without
                ' showing the finder.
                If KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then
                    Select Case eventArgs.Modifiers
                        Case System.Windows.Forms.Keys.Control 'Select next junction
                            Me.JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
                        Case System.Windows.Forms.Keys.Shift 'Select prev junction
                            Me.JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
                        Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control 'Select prev junction
                            Me.JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
                        Case Else 'Select next junction
                            Me.JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
                    End Select
                    Call BTN_Jump_Click(Me.BTN_Jump, New System.EventArgs) : KeyCode = 0
                ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
                    Call BTN_Help_Click(Me.BTN_Help, New System.EventArgs) : KeyCode = 0
                End If
        End Select
    End Sub
    Private Sub DeadendForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With the Enter-to-close preference on, Enter triggers BTN_OK; otherwise Enter does
        ' nothing at form level.
        If GeneralPref.EnterToCloseForm = True Then
            Me.AcceptButton = Me.BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If
        SetFonts(Me)
    End Sub
    ''' <summary>
    ''' The order matters here. SetFormObj must create the working object before New_JctLoad copies
    ''' into it, and both snapshots must be taken after loading so that UnloadJctData compares
    ''' against the stored state. SuppressClearOutput stays True unless the cancel button resets it
    ''' or UnloadJctData changes it when the junction tag changes.
    ''' </summary>
    Private Sub SetupFormBeforeLoad()
        Me.Cancelled = False : Me.JumpToJctIndex = 0 : Me.JumpToPipeIndex = 0
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Call SetFormObj() : SetTabIconImages() : Me.TAB_Specs.ImageList = TabIcons
        Call New_JctLoad() : Call ArrangeForm() : SuppressClearOutput = True
        Me.FullBuildStringUponFormEntry = Me.FormJctObj.BuildData(False, False)
        Me.OutputDependentBuildStringUponEntry = Me.FormJctObj.BuildData(False, True)
    End Sub
    Private Sub Load_DeadEndData()
        'Transfer data for the pipe to the form
        'Assume all data validated on previous specification windows
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        ' Fills the name box and the connected-pipe labels. The labels are skipped for global
        ' edit, where SetGlblEdt has already set them to None.
        Call SetupJctName(Me)
        If CurrentJctIndex > 0 Then Call SetConnectedPipeLabels()
        With FormJctObj.JDeadEnd
            'Now set up optimization info
            Call ClearOptions(FRM_Sizing)
            Select Case .OptimizeFlag
                Case 0
                    Me.OPT_IncludeCost_DoNotInclude.Checked = True
                Case 2
                    Me.OPT_IncludeCost_CostReportOnly.Checked = True
                ' Flag 3 normally shows as report-only. When automated sizing is in use, all
                ' options stay cleared.
                Case 3
                    If IsAutomatedSizingUsedAny() Then
                    Else
                        Me.OPT_IncludeCost_CostReportOnly.Checked = True
                    End If
            End Select
            Call FillJctCostInfo(Me.LST_CostsInfo, FormJctObj)
        End With
        'UPGRADE_NOTE: Object FormJctObj.JDeadEnd may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        With FormJctObj
            ' Keeps a copy of the alert IDs before the list is rebuilt, in the 1-based layout the
            ' junction uses.
            NumSaveDAIDs = .NumDesignAlerts : ReDim SaveDAIDs(NumSaveDAIDs)
            Dim TmpCtr As Integer
            For TmpCtr = 1 To .NumDesignAlerts
                SaveDAIDs(TmpCtr) = .DesignAlertSetID(TmpCtr)
            Next TmpCtr
            Call DesignAlertMgr.FillDesignAlertCheckedList(Me.LST_DesignAlerts, 1, False)
            For TmpCtr = 1 To .NumDesignAlerts
                ' Only alerts of version 2 or later are checked in the list. This matches
                ' Transfer_DeadEnd_Data, which adds every checked alert back as version 2.
                If .DesignAlertVersion(TmpCtr) >= 2 Then 'Get rid wsp level dependencies
                    Dim ListIndex As Integer = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, .DesignAlertSetID(TmpCtr))
                    If ListIndex >= 0 Then
                        Me.LST_DesignAlerts.SetItemChecked(ListIndex, True)
                    End If
                End If
            Next TmpCtr
        End With
        ' Shared fields (number, name, elevation, pressure, temperature, icon and others) are
        ' loaded last. The alerts tab marker is then set from the list checked above.
        Call LoadCommonJctData(Me)
        Call CheckDesignAlertsOnTab()
    End Sub
    ''' <summary>
    ''' Loads the junction into the working object and the controls. It runs again on a same-type
    ''' jump with a fresh working object, so it must not depend on state left over from the previous
    ''' junction.
    ''' </summary>
    Private Sub New_JctLoad()
        'This procedure reads pipe data from the file and 
        '  ... stores it in the form. 
        Dim ErrCode As Integer
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        ' LoadFlag stays True until the load ends, so selection changes made while filling combos
        ' do not start a custom-data or same-as copy. Cancel is enabled again because a cancelled
        ' jump may have disabled it.
        Me.BTN_Cancel.Enabled = True : Me.LoadFlag = True
        ' With no real junction, the data comes from the scratch slot JctObj(0). Custom review and
        ' global edit copy all of it (mode 1); other usages take only the icon index and rotation.
        If CurrentJctIndex = 0 Then
            Call SetGlblEdt()
            If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
                'UPGRADE_WARNING: Couldn't resolve default property of object FormJctObj.CopyMeFrom(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call FormJctObj.CopyMeFrom(JctObj(0), 1)
            Else
                With FormJctObj
                    .IconIndex = JctObj(0).IconIndex : .IconRotation = JctObj(0).IconRotation
                End With
            End If
            If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                'UPGRADE_WARNING: Couldn't resolve default property of object FormJctObj.CopyMeFrom(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Call FormJctObj.CopyMeFrom(JctObj(0), 1)
            End If
        Else
            ' Refreshes the junction's connected-pipe numbers before copying, so
            ' SetConnectedPipeLabels reads current values. ErrCode is not checked.
            ErrCode = JctObj(CurrentJctIndex).SetConnectedPipes(True, False)
            'UPGRADE_WARNING: Couldn't resolve default property of object FormJctObj.CopyMeFrom(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Call FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
            Me.TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
            FormJctObj.JctIndex = CurrentJctIndex
            ' Stores the parent junction index with a negative sign.
            FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
        End If
        Call Load_Temperature_Units(Me.CMB_InitialTemperatureUnits)
        Call LoadCustomData(Me.CMB_CustomList, 11)
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.CMB_SameAs. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Call LoadJctsIntoCombo(Me.CMB_SameAs, 11, False, FormJctObj.Number, False, False, True, False) 'Add other pipejcts to the same as combo
        ' Looks for a parent-scenario junction with the same number. When one is found, a "Parent
        ' Junction Data" entry is added at the top of the same-as list with the parent's array
        ' index as its value. No entry is left selected, so the handler does not fire until the
        ' user picks one.
        Dim ScenJctIndex As Integer = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
        If ScenJctIndex > 0 Then
            Me.CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ScenJctIndex)
            Me.CMB_SameAs.SelectedIndex = -1
        End If
        Call Load_DeadEndData()
        ' Review usages and read-only scenarios disable editing. Normal use without jumping only
        ' disables the jump button.
        If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
            Call SetupReadOnly()
        ElseIf ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
            Call SetupReadOnly()
        ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
            Me.BTN_Jump.Enabled = False
        End If
        ' The F2 call flips the value just read. For example, if CheckHighlight returns 0,
        ' HighlightOn becomes -1 and the highlight colours are painted.
        HighlightOn = CheckHighlight() : Call DeadendForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
        LoadFlag = False
        ' An empty elevation is filled from the last elevation entered.
        If Len(Me.TXT_Elevation.Text) = 0 Then Call SetLastElevationData(Me.CMB_ElevationUnits, Me.TXT_Elevation)
        'UPGRADE_WARNING: Screen property Screen.MousePointer has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Two flips leave HighlightOn as it was but repaint colours for labels whose text just
    ''' changed. Nothing happens while LoadFlag is set.
    ''' </summary>
    Private Sub ToggleHighlightTwice()
        'Toggle the highlight on twice to get the form to start with the right items highlighted
        'UPGRADE_WARNING: Couldn't resolve default property of object DeadendForm_KeyDown(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If Not LoadFlag Then Call DeadendForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2)) : Call DeadendForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
    End Sub
    Private Sub SetConnectedPipeLabels()
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        ' A single signed number gives both labels. A positive value fills the upstream label, a
        ' negative value fills the downstream label with its absolute value, and the other label
        ' shows None. For example, -7 shows "7" downstream and "None" upstream. Only a zero value
        ' also adds the undefined icon, and it adds it to both labels.
        Dim PipeIndex As Integer = FormJctObj.PipeNumber(1)
        If PipeIndex > 0 Then
            Me.LBL_ConnectedPipe_Upstream.Text = ToSTR(PipeIndex)
        Else
            Me.LBL_ConnectedPipe_Upstream.Text = "None"
            'UPGRADE_WARNING: Couldn't resolve default property of object ShowControlUndefinedIcon(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If PipeIndex = 0 Then Call ShowControlUndefinedIcon(Me.LBL_ConnectedPipe_Upstream, ArrowDirection.Right, Nothing, "")
        End If
        If PipeIndex < 0 Then
            Me.LBL_ConnectedPipe_Downstream.Text = ToSTR(Math.Abs(PipeIndex))
        Else
            Me.LBL_ConnectedPipe_Downstream.Text = "None"
            'UPGRADE_WARNING: Couldn't resolve default property of object ShowControlUndefinedIcon(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If PipeIndex = 0 Then Call ShowControlUndefinedIcon(Me.LBL_ConnectedPipe_Downstream, ArrowDirection.Right, Nothing, "")
        End If
    End Sub
    ''' <summary>
    ''' Global edit applies to many junctions at once, so the number, jump and connected-pipe
    ''' controls are blanked and disabled.
    ''' </summary>
    Private Sub SetGlblEdt()
        With Me
            .TXT_JctNumber.Text = "" : .TXT_JctNumber.Enabled = False : .LBL_JctNumber.Enabled = False : .BTN_Jump.Enabled = False
            .LBL_UpstreamPipe.Enabled = False : .LBL_DownstreamPipe.Enabled = False
            .LBL_ConnectedPipe_Upstream.Text = "None" : .LBL_ConnectedPipe_Upstream.Enabled = False
            .LBL_ConnectedPipe_Downstream.Text = "None" : .LBL_ConnectedPipe_Downstream.Enabled = False
        End With
    End Sub
    ''' <summary>
    ''' Copies the controls into FormJctObj without final checking. ChangeTag is passed to
    ''' XferCommonJctData: UnloadJctData uses True, while the status refresh and CopyOtherJct use
    ''' False.
    ''' </summary>
    Private Sub Transfer_DeadEnd_Data(ByVal ChangeTag As Boolean)
        'To transfer information currently on the form back to the data structure
        'This does not do the final checking, so it does not
        '   make sure that the data is structured correctly
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Calling common data transfer", 0, "", 8, 0, False)
        Call XferCommonJctData(Me, ChangeTag)
        Call TransferOptimizationData()
        With Me.FormJctObj
            ' Rebuilds the junction's alerts from scratch, so unchecking an item removes it. Every
            ' checked item is stored as version 2 for junction objects.
            Call .ClearAllDesignAlerts()
            Dim LI As AFTListItem
            For Each LI In Me.LST_DesignAlerts.CheckedItems
                Call .AddDesignAlert(LI.Value, 2, objtypesEnum.objtypeJct)
            Next LI
        End With
    End Sub
    ''' <summary>
    ''' Shows image 3 on the alerts tab when any alert is checked and no image (-1) when none is.
    ''' SavedTab is the same tab object, so trimming its text changes the tab itself.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        Dim SavedTab As RENVEVIATabPage : SavedTab = Me.TAB_DesignAlerts
        SavedTab.Text = Me.TAB_DesignAlerts.Text.Trim
        If Me.LST_DesignAlerts.CheckedItems.Count > 0 Then
            SavedTab.ImageIndex = 3
        Else
            SavedTab.ImageIndex = -1
        End If
    End Sub
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        'load the custom junction
        Dim CustomName As String = ""
        Dim CustomIndex As Integer
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        ' "What is this?" is a help entry in the list, not a custom junction. It opens help, and
        ' the list is reloaded under LoadFlag so the entry does not stay selected.
        If Not Me.LoadFlag And CMB_CustomList.Text = "What is this?" Then
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            Me.LoadFlag = True
            Call LoadCustomData(Me.CMB_CustomList, 11)
            Me.LoadFlag = False
            Exit Sub
        End If
        If Me.CMB_CustomList.Text = "(None)" Or Me.CMB_CustomList.SelectedIndex < 0 Then Exit Sub
        ' Blocks re-entry while loading. The flag is released either on the error path below or at
        ' the end of LoadDataFromCustomObj.
        If LoadFlag Then Exit Sub
        LoadFlag = True
        CustomIndex = GetCustomCompIndex(Me.CMB_CustomList.Text)
        ' Indices of 0 or below mean the name was not found in the user library. The user is
        ' warned, and the form data is left as it was.
        If CustomIndex <= 0 Then
            CustomName = "Could not find specified custom junction type in user library."
            Call ShowMessage(CustomName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            LoadFlag = False
        Else
            Call LoadDataFromCustomObj(CustomIndex)
        End If
    End Sub
    ''' <summary>
    ''' Maps the cost options onto OptimizeFlag: do-not-include gives 0, report-only gives 2, all
    ''' gives 3. If none is checked, the existing flag is kept.
    ''' </summary>
    Private Sub TransferOptimizationData()
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        With FormJctObj.JDeadEnd
            If Me.OPT_IncludeCost_DoNotInclude.Checked Then
                .OptimizeFlag = 0
            ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked Then
                .OptimizeFlag = 2
            ElseIf Me.OPT_IncludeCost_All.Checked Then
                .OptimizeFlag = 3
            End If
        End With
    End Sub
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        Me.LoadFlag = True
        ' SetUpCustomData and UnloadCustomData bracket the use of the library entry, so its data
        ' is prepared only while it is copied into the working object.
        With CustomJctObj(CustomIndex) : .SetUpCustomData(0, "")
            FormJctObj.SetInternalToCustomJct(CustomJctObj(CustomIndex))
            Me.OriginalCustomData = FormJctObj.JDeadEnd.BuildJctTypeData(True)
            FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName
            ' The current cost options are written into the working object after the custom data
            ' is applied. This keeps the user's cost choice instead of the one held in the
            ' library.
            Call TransferOptimizationData()
            .UnloadCustomData()
        End With
        Call Load_DeadEndData()
        Me.LoadFlag = False
        ' Colours are repainted only if highlighting is on, because new values may have filled
        ' labels that were empty.
        If HighlightOn = True Then Call ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' Returns True only after the working object has been copied into JctObj(CurrentJctIndex).
    ''' Every False path leaves the stored junction unchanged.
    ''' </summary>
    Private Function UnloadJctData() As Boolean
        Dim ErrString As String = ""
        Dim DataChanged As Boolean = True
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        If DataOnCloseOK() = 0 Then Return False
        'Check for a change in the junction tag number and if it has changed, alert the user to a possible erase
        If FormUsage = specwinUsageEnum.specwinUsageNormal Then
            If CInteger(Me.cTXT_JctNumber.Text, False) <> FormJctObj.Number Then
                If cCurrentJctIndex > 0 Then
                    DataChanged = False 'Need to erase data if the junction tag has changed. 
                    SuppressClearOutput = False
                    If UserCancelCheck(False, False) = True Then SuppressClearOutput = True : ModelSavedStateAfterClose = ModelSavedFlag : Return False
                    ModelSavedStateAfterClose = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
                End If
            End If
        End If
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Calling Data Transfer", 0, "", 8, 0, False)
        Call Transfer_DeadEnd_Data(True)
        If FormUsage = specwinUsageEnum.specwinUsageNormal And DataChanged = True Then
            ' Compares the edited object against the entry snapshots to decide the save state. A
            ' result of -999 means no change was found: the save state is restored and the
            ' function returns False before anything is written back.
            ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
            If ModelSavedStateAfterClose = -999 Then 'which means no change detected
                ModelSavedStateAfterClose = ModelSavedFlag
                Return False
            End If
        End If
        ' A new icon size on a selected junction sets the global GraphicsChange flag.
        If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then
            GraphicsChange = True
        End If
        ' A tag change is recorded as one undo action, from the working object's number to the
        ' typed number, and the undo set is closed.
        If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
            UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
            UndoRedoManager.FinalizeUndoSet(False)
        End If
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Copying TempObj to JctObj", 0, "", 8, 0, False)
        ' Copy mode 2 is used to write the working object back into the stored junction. The final
        ' transfer after it runs only for the two normal usages.
        Call JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)
        If GeneralDebugFlag = gendebugEnum.gendebugSpecWinClose Then Call WriteDebugLineToFile("  Calling Final Xfer", 0, "", 8, 0, False)
        If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then Call DoFinalJctSpecXfer(Me, CurrentJctIndex)
        With JctObj(CurrentJctIndex)
            ' When ElevationSpecified is 2, this junction's elevation and units become the
            ' remembered defaults used by SetLastElevationData.
            If ParameterData.ElevationSpecified = 2 Then
                ParameterData.LastElevation = .Elevation : ParameterData.LastElevationUnits = .ElevationUnits
            End If
        End With
        Return True
    End Function
    ''' <summary>
    ''' Keystrokes are discarded, so the same-as combo can only be changed by picking from its list.
    ''' </summary>
    Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' The top "Parent Junction Data" entry copies from the parent scenario's array index with tag
    ''' 0. Any other entry copies from that junction unless it is the one being edited. The
    ''' selection is then cleared so the same item can be picked again.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        'Retrieve data from specified Junction
        Dim OtherIndex, OtherTag As Integer, SelectedText As String = ""
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        If LoadFlag Then Exit Sub
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.CMB_SameAs.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        SelectedText = Me.CMB_SameAs.Text
        If String.IsNullOrEmpty(SelectedText) Then Exit Sub
        If SelectedText = "Parent Junction Data" And Me.CMB_SameAs.SelectedIndex = 0 Then
            OtherIndex = Me.CMB_SameAs.RENVEVIAListSelectedValue
            Call CopyOtherJct(OtherIndex, 0, True)
        Else
            OtherIndex = Me.CMB_SameAs.RENVEVIAListSelectedValue
            OtherTag = JctObj(OtherIndex).Number
            If OtherIndex = CurrentJctIndex Then Exit Sub
            Call CopyOtherJct(OtherIndex, OtherTag, False)
        End If
        'UPGRADE_WARNING: Couldn't resolve default property of object Me.CMB_SameAs.ListIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me.CMB_SameAs.SelectedIndex = -1 : If HighlightOn = True Then Call ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' Copies data from another junction or the parent scenario into the working object through a
    ''' dialog, using JctObj(0) as the staging object. It does nothing for index 0, and parent
    ''' copies are refused in global edit.
    ''' </summary>
    Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
        'get data from another object and put it in the current junction
        'UPGRADE_NOTE: On Error GoTo was upgraded to On Error Resume Next and a label may need to be created. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1160F07F-4269-49EA-92E8-D20C10DB0D6F"'
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex = 0 Then Exit Sub
        If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub
        ' When editing a real junction, the scratch slot is replaced with a fresh object of type
        ' code 11. In global edit, an existing JctObj(0) is kept because it holds the global data.
        If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
            JctObj(0) = Nothing : JctObj(0) = New JunctionCommon : Call JctObj(0).InitializeJctType(11)
        End If
        ' Unsaved control values are first pushed into the working object and then staged in
        ' JctObj(0) (mode 5), so the dialog starts from what the user sees.
        Call Transfer_DeadEnd_Data(False)
        Call JctObj(0).CopyMeFrom(FormJctObj, 5)
        Dim NewForm As Global.CodeBase.CopyDataFromPipeJct_Form
        NewForm = New CopyDataFromPipeJct_Form
        With NewForm
            .OtherObjTag = OtherJctTag : .OtherObjIndex = OtherJctIndex
            If CopyParentData = True Then
                'UPGRADE_WARNING: Couldn't resolve default property of object NewForm.OtherJctType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                .OtherJctType = FormJctObj.JctType
                .ShowJctSameAsParent(Me)
            Else
                .ShowJctSameAs(Me)
            End If
            ' On cancel, the scratch slot is released only when editing a real junction. In global
            ' edit it must keep the data being edited.
            If .Cancelled Then
                If CurrentJctIndex > 0 Then JctObj(0) = Nothing
                NewForm = Nothing : Exit Sub
            End If
            NewForm = Nothing
        End With
        ' The dialog's result is copied back with the same mode 5. The controls are then reloaded
        ' under LoadFlag so the reload does not trigger the same-as or custom handlers.
        Call FormJctObj.CopyMeFrom(JctObj(0), 5)
        LoadFlag = True : Call Load_DeadEndData() : LoadFlag = False
        If CurrentJctIndex > 0 Then JctObj(0) = Nothing
        If HighlightOn = True Then Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' While a spec window is opening, pending messages are processed and nothing else happens.
    ''' Otherwise, selecting the last tab refreshes the undefined-item list, and the alerts tab
    ''' marker is updated.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        DisableTabs(Me.TAB_Specs)
        If FORMWorkspace.OpeningSpecWindow = True Then
            System.Windows.Forms.Application.DoEvents()
        Else
            If Me.TAB_Specs.SelectedIndex = Me.TAB_Specs.TabPages.Count - 1 Then
                Call UpdateStatusList()
            End If
            Call CheckDesignAlertsOnTab()
        End If
    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        ' The cost list and set-cost button are enabled only for monetary cost data. The tab
        ' marker then follows whichever cost option is checked, using the same three argument sets
        ' in all three handlers.
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            Me.LBL_CostDBDesc.Enabled = True
            Me.LST_CostsInfo.Enabled = True
            Me.BTN_SetJctCost.Enabled = True
        Else
            Me.LBL_CostDBDesc.Enabled = False
            Me.LST_CostsInfo.Enabled = False
            Me.BTN_SetJctCost.Enabled = False
        End If
        If Me.OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, -1, 0, 0)
        ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 0, 1, 0)
        ElseIf Me.OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            Me.LBL_CostDBDesc.Enabled = True
            Me.LST_CostsInfo.Enabled = True
            Me.BTN_SetJctCost.Enabled = True
        Else
            Me.LBL_CostDBDesc.Enabled = False
            Me.LST_CostsInfo.Enabled = False
            Me.BTN_SetJctCost.Enabled = False
        End If
        If Me.OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, -1, 0, 0)
        ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 0, 1, 0)
        ElseIf Me.OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        ' Choosing not to include cost always disables the cost controls, whatever the cost data
        ' type.
        Me.LBL_CostDBDesc.Enabled = False
        Me.LST_CostsInfo.Enabled = False
        Me.BTN_SetJctCost.Enabled = False
        If Me.OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, -1, 0, 0)
        ElseIf Me.OPT_IncludeCost_CostReportOnly.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 0, 1, 0)
        ElseIf Me.OPT_IncludeCost_All.Checked = True Then
            Call CheckOptimizationOnTab(Me.TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked = True Then
            ' Refills the unit list for head (0) while IsLoadingUnits mutes validation, then
            ' validates once. The handler acts only on the option being checked, not unchecked.
            IsLoadingUnits = True
            LoadInitialPressureUnits(0, Me.CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked = True Then
            IsLoadingUnits = True
            LoadInitialPressureUnits(1, Me.CMB_InitialPressureUnits, False)
            IsLoadingUnits = False
            ValidateControlInputs()
        End If
    End Sub

    ''' <summary>
    ''' A right-click shows the pipe popup for the number in the connected label. When the label
    ''' reads "None", CInt throws, the error is swallowed, and no popup appears.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim SelectedJctIndex As Integer = CInt(Me.LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, SelectedJctIndex, Me.LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Releasing the right button hides the popup shown on mouse down.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim SelectedJctIndex As Integer = CInt(Me.LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, SelectedJctIndex, Me.LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim SelectedJctIndex As Integer = CInt(Me.LBL_ConnectedPipe_Downstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(Me.LBL_ConnectedPipe_Downstream.Text), Me.LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Try
                Dim SelectedJctIndex As Integer = CInt(Me.LBL_ConnectedPipe_Upstream.Text)
                globalToolTipShow(objtypesEnum.objtypePipe, CInt(Me.LBL_ConnectedPipe_Upstream.Text), Me.LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            globalToolTip.Hide()
        End If
    End Sub

    ''' <summary>
    ''' NewValue of 0 means unchecked, so any other value turns usage on. The usage is updated on
    ''' the stored junction JctObj(CurrentJctIndex), not on the working object.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        If e.Index >= 0 Then
            Dim DASetID As Integer = CType(Me.LST_DesignAlerts.Items(e.Index), AFTListItem).Value
            Dim UpdateDAUsageFlag As Boolean = (e.NewValue <> 0)
            Dim DAIDIndex As Integer = DesignAlertMgr.GetDAIndexFromSetID(DASetID)
            If DAIDIndex > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIDIndex, UpdateDAUsageFlag)
            Call CheckDesignAlertsOnTab()
        End If
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
        ' ListSelect mode -1 checks every alert, 0 clears every alert and 1 inverts them, as used
        ' by these three buttons.
        Call ListSelect(-1, Me.LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
        Call ListSelect(0, Me.LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
        Call ListSelect(1, Me.LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' After the manager closes, the alert list is rebuilt and the checks are restored from the
    ''' stored junction, not the working object. This happens only when a real junction is open; in
    ''' global edit the list is left with no checks.
    ''' </summary>
    Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
        Dim RowCtr, DAIndex As Integer
        Dim NewForm As Global.CodeBase.DesignAlertMgr_Form
        NewForm = New Global.CodeBase.DesignAlertMgr_Form
        NewForm.HideObjectList = True
        Call NewForm.ShowDialog(Me)
        Call DesignAlertMgr.FillDesignAlertCheckedList(Me.LST_DesignAlerts, 1, False)
        If Me.CurrentJctIndex > 0 Then
            For RowCtr = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                DAIndex = Find_ListBox_ItemData_ListIndex(Me.LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(RowCtr))
                If DAIndex >= 0 Then
                    Me.LST_DesignAlerts.SetItemChecked(DAIndex, True)
                End If
            Next RowCtr
        End If
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        HelpLinks(HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub

    ''' <summary>
    ''' Runs on each change to the number, elevation, pressure and temperature inputs and their unit
    ''' lists. Each ValidateInput call runs its list of checks and reports problems through the
    ''' shared invalid-input tooltip. Temperature and pressure are checked as numeric and for their
    ''' units; elevation is checked as required and numeric.
    ''' </summary>
    Private Sub ValidateControlInputs() Handles TXT_JctNumber.TextChanged, TXT_Elevation.TextChanged, TXT_InitialPressure.TextChanged, CMB_InitialPressureUnits.SelectedIndexChanged, CMB_InitialTemperatureUnits.SelectedIndexChanged, TXT_InitialTemperature.TextChanged
        If IsLoadingUnits Then Exit Sub
        Call Junction_Mod.ValidateJctNum(Me, TTP_InputInvalid)
        Call Junction_Mod.ValidateInput(Me.TXT_InitialTemperature, New List(Of Func(Of String)) From {Function() Junction_Mod.ValidateNumericInput(Me.TXT_InitialTemperature),
                                                                                                  Function() Junction_Mod.ValidateSpecWinTemperature(Me.TXT_InitialTemperature, Me.CMB_InitialTemperatureUnits)}, TTP_InputInvalid)
        Call Junction_Mod.ValidateInput(Me.TXT_InitialPressure, New List(Of Func(Of String)) From {Function() Junction_Mod.ValidateNumericInput(Me.TXT_InitialPressure),
                                                                                            Function() Junction_Mod.ValidateSpecWinPressure(Me.TXT_InitialPressure, Me.CMB_InitialPressureUnits, "Initial Pressure", True)}, TTP_InputInvalid)
        Call Junction_Mod.ValidateInput(Me.TXT_Elevation, New List(Of Func(Of String)) From {Function() Junction_Mod.ValidateRequiredInput(Me.TXT_Elevation),
                                                                                        Function() Junction_Mod.ValidateNumericInput(Me.TXT_Elevation)}, TTP_InputInvalid)
    End Sub
End Class
