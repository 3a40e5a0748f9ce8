' A user control for editing one simple transient event. The constructor fills the event-type
' combo and drops the entry whose value is 31. It then loads the stored event into the controls
' while the loading flag is set, so no Changed event is raised. The control implements the
' junction transient-form interface, so Junction_Mod.LoadFieldsforEvent can reconfigure it. Only
' the first-event label, combo and text properties return this control's own fields; every other
' property returns a newly created control. User edits raise Changed, ValidateMe checks the
' visible fields and name uniqueness, and the operator handler prunes one legacy list entry and
' toggles a warning icon.
Option Strict On
Partial Friend Class TransEvent_UC
    Implements Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' Each Get creates a new combo box that is never added to this control, so two reads return
    ''' different objects and whatever a caller sets on one is neither shown nor kept.
    ''' </summary>
    Friend ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_TransientModel
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property

    ''' <summary>
    ''' The three apply-transient radio buttons are likewise fresh instances on every read; no state
    ''' set through them survives the call.
    ''' </summary>
    Friend ReadOnly Property cOPT_ApplyTransient_None As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_None
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_ApplyTransient_Ignore As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_Ignore
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_ApplyTransient_NoReflections As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_ApplyTransient_NoReflections
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' The start-transient options follow the same pattern, so nothing set through the interface
    ''' can leave this control in any of these states.
    ''' </summary>
    Friend ReadOnly Property cOPT_StartTransient_Time As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_Time
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_StartTransient_Single As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_Single
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_StartTransient_DualCyclic As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_DualCyclic
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_StartTransient_DualSequential As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_StartTransient_DualSequential
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' Tab page and panel for the first event are also new each time; only the label, combo and
    ''' text properties below map to real designer controls.
    ''' </summary>
    Friend ReadOnly Property cTAB_Event_FirstEvent As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_Event_FirstEvent
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_EventTab_First As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_EventTab_First
        Get
            Return New Panel
        End Get
    End Property
    ''' <summary>
    ''' From here to the end of the first-event group, the properties return the control's own
    ''' designer fields, which is what lets the module code change what the user actually sees here.
    ''' </summary>
    Friend ReadOnly Property cLBL_EventParameter_FirstEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventParameter_FirstEvent
        Get
            Return LBL_EventParameter
        End Get
    End Property
    Friend ReadOnly Property cLBL_Operator_FirstEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_Operator_FirstEvent
        Get
            Return LBL_EventOperator
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventValue_FirstEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventValue_FirstEvent
        Get
            Return LBL_EventValue
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventFirstObject_FirstEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventFirstObject_FirstEvent
        Get
            Return LBL_EventFirstObject
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventSecondObject_FirstEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventSecondObject_FirstEvent
        Get
            Return LBL_EventSecondObject
        End Get
    End Property
    ''' <summary>
    ''' The same combo the constructor fills and prunes; its selected value is what
    ''' UpdateFieldsForNewEventType passes to the module.
    ''' </summary>
    Friend ReadOnly Property cCMB_EventParameter_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventParameter_FirstEvent
        Get
            Return CMB_EventParameter
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventOperator_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventOperator_FirstEvent
        Get
            Return CMB_EventOperator
        End Get
    End Property
    ''' <summary>
    ''' This text box also carries the undefined-operator icon shown by LoadEvent and
    ''' EventOperatorUndefinedCheck.
    ''' </summary>
    Friend ReadOnly Property cTXT_EventValue_FirstEvent As TextBox Implements Junction_Mod.iCommonJunctionTransientform.cTXT_EventValue_FirstEvent
        Get
            Return TXT_EventValue
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventValueUnits_FirstEvent As UnitComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventValueUnits_FirstEvent
        Get
            Return CMB_EventValueUnits
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventFirstObject_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstObject_FirstEvent
        Get
            Return CMB_EventFirstObject
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstLocation_FirstEvent
        Get
            Return CMB_EventFirstLocation
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventSecondObject_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondObject_FirstEvent
        Get
            Return CMB_EventSecondObject
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondLocation_FirstEvent
        Get
            Return CMB_EventSecondLocation
        End Get
    End Property

    ''' <summary>
    ''' Every second-event member returns a new, unattached control, so module code that writes
    ''' second-event fields has no visible effect on this control.
    ''' </summary>
    Friend ReadOnly Property cTAB_Event_SecondEvent As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_EventTab_Second As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return New Panel
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventParameter_SecondEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return New Label
        End Get
    End Property
    Friend ReadOnly Property cLBL_Operator_SecondEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return New Label
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventValue_SecondEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return New Label
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventFirstObject_SecondEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return New Label
        End Get
    End Property
    Friend ReadOnly Property cLBL_EventSecondObject_SecondEvent As Label Implements Junction_Mod.iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return New Label
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventParameter_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventParameter_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventOperator_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventOperator_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Friend ReadOnly Property cTXT_EventValue_SecondEvent As TextBox Implements Junction_Mod.iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return New TextBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventValueUnits_SecondEvent As UnitComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventValueUnits_SecondEvent
        Get
            Return New UnitComboBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventFirstObject_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventSecondObject_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property
    Friend ReadOnly Property cCMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox Implements Junction_Mod.iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
        Get
            Return New RENVEVIAComboBox
        End Get
    End Property

    ''' <summary>
    ''' Absolute/relative choices are new radio buttons on each read, so a Checked value set here is
    ''' lost.
    ''' </summary>
    Friend ReadOnly Property cOPT_AbsoluteTransient_Absolute As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_AbsoluteTransient_Relative As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' First-transient tab, panel, grid and buttons are all created fresh per read.
    ''' </summary>
    Friend ReadOnly Property cTAB_TransientData_FirstTransient As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_TransientTab_FirstTransient As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return New Panel
        End Get
    End Property
    ''' <summary>
    ''' A new grid each Get; rows written into it are not stored anywhere in this control.
    ''' </summary>
    Friend ReadOnly Property cGRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Friend ReadOnly Property cBTN_EditTransGrid_FirstTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return New Button
        End Get
    End Property
    Friend ReadOnly Property cBTN_ShowGraph_FirstTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return New Button
        End Get
    End Property

    ''' <summary>
    ''' A new check box per read, so reading Checked after setting it through a second Get gives the
    ''' default state again.
    ''' </summary>
    Friend ReadOnly Property cCHK_RepeatTransient_FirstTransient As CheckBox Implements Junction_Mod.iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return New CheckBox
        End Get
    End Property

    ''' <summary>
    ''' The second-transient members repeat the first-transient pattern, one new object per read.
    ''' </summary>
    Friend ReadOnly Property cTAB_TransientData_SecondTransient As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_TransientTab_SecondTransient As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return New Panel
        End Get
    End Property
    Friend ReadOnly Property cGRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Friend ReadOnly Property cBTN_EditTransGrid_SecondTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return New Button
        End Get
    End Property
    Friend ReadOnly Property cBTN_ShowGraph_SecondTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return New Button
        End Get
    End Property

    Friend ReadOnly Property cCHK_RepeatTransient_SecondTransient As CheckBox Implements Junction_Mod.iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return New CheckBox
        End Get
    End Property

    ''' <summary>
    ''' Failure absolute/relative options are also fresh instances.
    ''' </summary>
    Friend ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            Return New RadioButton
        End Get
    End Property
    Friend ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As RadioButton Implements Junction_Mod.iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            Return New RadioButton
        End Get
    End Property

    ''' <summary>
    ''' Closing-failure tab, panel, grid and buttons each return a newly built control.
    ''' </summary>
    Friend ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return New Panel
        End Get
    End Property
    Friend ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Friend ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return New Button
        End Get
    End Property
    Friend ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return New Button
        End Get
    End Property

    ''' <summary>
    ''' Opening-failure members follow the same pattern to the end of the property block.
    ''' </summary>
    Friend ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage Implements Junction_Mod.iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            Return New RENVEVIATabPage
        End Get
    End Property
    Friend ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel Implements Junction_Mod.iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return New Panel
        End Get
    End Property
    Friend ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements Junction_Mod.iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Friend ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return New Button
        End Get
    End Property
    Friend ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient As Button Implements Junction_Mod.iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return New Button
        End Get
    End Property

    ''' <summary>
    ''' Raised by the text and combo handlers only while loading is False, with this control as the
    ''' argument so a listener can tell which editor changed.
    ''' </summary>
    Friend Event Changed(ByVal O As TransEvent_UC)

    ''' <summary>
    ''' Assigned in the constructor after LoadEvent. ValidateMe reads its EventID to skip this event
    ''' when it checks names for duplicates.
    ''' </summary>
    Friend Property SimpleEventLocal As TransientEventSimple

    ''' <summary>
    ''' Set while code populates controls, so programmatic text and selection changes do not raise
    ''' Changed. Both the constructor and LoadEvent set it before touching any control.
    ''' </summary>
    Dim loading As Boolean

    ''' <summary>
    ''' The steps run in a fixed order: fonts, then the event-type list, then removal of one item
    ''' and a rebind, then LoadEvent. The list must be final before LoadEvent selects an item from
    ''' it.
    ''' </summary>
    Sub New(ByVal SimpleEvent As TransientEventSimple)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        loading = True
        ' Fonts are applied before any list is loaded, so later population does not have to
        ' restyle controls.
        SetFonts(CType(Me, ContainerControl))

        Dim tempItem As AFTListItem

        ' Fills the parameter combo's RENVEVIAList; the loop below edits that list before it is
        ' bound again.
        LoadEventsinCombo(CMB_EventParameter)

        'Remove the timed event from the event types
        For Each listitem As AFTListItem In CMB_EventParameter.RENVEVIAList
            ' If several items have value 31, the last one wins; if none match, tempItem is never
            ' assigned.
            If listitem.Value = 31 Then tempItem = listitem
        Next
        CMB_EventParameter.RENVEVIAList.Remove(tempItem)
        ' The rebind must follow the removal and come before LoadEvent, so the selection made
        ' there is taken from the reduced list.
        CMB_EventParameter.BindEnd()  'Reload comboboxes with new values
        ' LoadEvent runs before SimpleEventLocal is assigned, so nothing it triggers may rely on
        ' that property.
        LoadEvent(SimpleEvent)

        SimpleEventLocal = SimpleEvent
        loading = False
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for a user's choice, not for a selection set in code,
    ''' which is why LoadEvent calls UpdateFieldsForNewEventType itself.
    ''' </summary>
    Private Sub CMB_EventParameter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_EventParameter.SelectionChangeCommitted
        UpdateFieldsForNewEventType()
    End Sub

    Private Sub UpdateFieldsForNewEventType()
        ' Casts the selected value to eventEnum and hands this control to the module. The module
        ' reaches the visible controls only through the first-event properties that return real
        ' fields.
        Junction_Mod.LoadFieldsforEvent(CType(CMB_EventParameter.RENVEVIAListSelectedValue, GlobalDeclarations.eventEnum), Me, Me, 0)
        ' Name label and box are made visible after the module call, so they stay shown for every
        ' event type. ValidateMe always requires the name.
        LBL_EventName.Visible = True
        TXT_EventName.Visible = True

    End Sub
    Private Sub LoadEvent(ByVal SimpleEvent As TransientEventSimple)
        loading = True
        Dim EventParameterIndex As Integer
        ' The enum is converted to its integer and used both to select the combo item and for the
        ' 8/9/10 test below.
        EventParameterIndex = CType((SimpleEvent.Data.EventParameter), Integer)
        CMB_EventParameter.RENVEVIAListSetSelectedItem(EventParameterIndex, True) 'call first to allow modification of transient control
        UpdateFieldsForNewEventType()      'calling this before the next sub prevents the unparameter transient control from overwriting values in event control


        Dim EventOperatorIndex As Integer
        ' The code treats -1 as "operator not in the list the module just loaded".
        EventOperatorIndex = CMB_EventOperator.RENVEVIAListGetIndex(SimpleEvent.Data.EventOperator) 'Note this may not always work because the list being searched may not contain the desired value

        ' Example: parameter 3 with a saved EqualTo operator clears the selection. Parameter 9
        ' with EqualTo found at index 2 takes the ElseIf and selects index 2. Parameter 9 with
        ' index -1 matches neither branch and leaves the selection as the module set it.
        If Not (EventParameterIndex = 8) And Not (EventParameterIndex = 10) And Not (EventParameterIndex = 9) And (SimpleEvent.Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Or EventOperatorIndex = -1) Then
            'If the operator is "Equal To," when loading from saved file
            'we want to reset the operator to no value selected, so the user can select a valid operator. 
            'leave old value for next save with this file. 
            'Equal To is selectable in the editing environment to account for DGA and
            'cracking alarms, but this operator is not allowed in the final event, but
            'exists in the saved file, so it needs to be caught here on loading the file
            'When it is caught, the display operator is changed and the user must select a new one
            'the event is invalid because the operator is blank (selected index =-1), so
            'the event fails validation.
            CMB_EventOperator.ResetText()
            ' A real index change raises both operator handlers. Changed stays quiet because
            ' loading is True, but the pruning handler at the end still runs, because it does not
            ' check loading.
            CMB_EventOperator.SelectedIndex = -1
            ' Shows the icon without a tooltip; the tooltip text comes from
            ' EventOperatorUndefinedCheck when the operator handler runs.
            Graphics.ShowControlUndefinedIcon(TXT_EventValue, ArrowDirection.Right, Nothing, "")
        ElseIf EventOperatorIndex >= 0 Then
            ' Selecting any index other than 2 can make the operator handler remove the third list
            ' entry and shift the selection.
            CMB_EventOperator.SelectedIndex = EventOperatorIndex
        End If

        ' The name is copied as stored; trimming happens only in ValidateMe.
        TXT_EventName.Text = SimpleEvent.Name
        If SimpleEvent.Data.EventValue.HasValue Then
            ' When EventValue has no value, the text box keeps whatever it already held.
            TXT_EventValue.Text = SimpleEvent.Data.EventValue.ToString
        End If
        ' Units are selected only when a value is stored; otherwise the combo keeps its current
        ' selection.
        If SimpleEvent.Data.EventValueUnits IsNot Nothing Then
            CMB_EventValueUnits.RENVEVIAListSetSelectedItem(SimpleEvent.Data.EventValueUnits, True)
        End If
        ' A stored location is applied only when its object is also stored. A location without an
        ' object is ignored.
        If SimpleEvent.Data.EventFirstObject.HasValue Then
            CMB_EventFirstObject.RENVEVIAListSetSelectedItem(SimpleEvent.Data.EventFirstObject.Value, True)
            'the location is only set if it was defined
            If SimpleEvent.Data.EventFirstLocation.HasValue Then CMB_EventFirstLocation.RENVEVIAListSetSelectedItem(SimpleEvent.Data.EventFirstLocation.Value, True)
        End If
        ' The second object and its location follow the same rule as the first pair.
        If SimpleEvent.Data.EventSecondObject.HasValue Then
            CMB_EventSecondObject.RENVEVIAListSetSelectedItem(SimpleEvent.Data.EventSecondObject.Value, True)
            If SimpleEvent.Data.EventSecondLocation.HasValue Then CMB_EventSecondLocation.RENVEVIAListSetSelectedItem(SimpleEvent.Data.EventSecondLocation.Value, True)
        End If
        ' From here on, user edits raise Changed again.
        loading = False
    End Sub

    ''' <summary>
    ''' One handler serves both the name and the value boxes, so every keystroke in either raises
    ''' Changed once loading has finished.
    ''' </summary>
    Private Sub TXT_EventName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXT_EventName.TextChanged, TXT_EventValue.TextChanged
        If loading = True Then Exit Sub
        RaiseEvent Changed(Me)
    End Sub

    ''' <summary>
    ''' This covers seven combos. CMB_EventOperator is also handled by the pruning handler below, so
    ''' one operator change runs both.
    ''' </summary>
    Private Sub CMB_EventParameter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_EventParameter.SelectedIndexChanged, CMB_EventOperator.SelectedIndexChanged, CMB_EventValueUnits.SelectedIndexChanged, CMB_EventFirstObject.SelectedIndexChanged, CMB_EventFirstLocation.SelectedIndexChanged, CMB_EventSecondLocation.SelectedIndexChanged, CMB_EventSecondObject.SelectedIndexChanged
        If loading = True Then Exit Sub
        RaiseEvent Changed(Me)
    End Sub

    ''' <summary>
    ''' Every rule is checked without stopping, so all failing controls get a marker at once. The
    ''' result is True only if no rule failed. Hidden controls are exempt, so the rules in force
    ''' depend on what LoadFieldsforEvent made visible.
    ''' </summary>
    Function ValidateMe(ByVal TransientEventSimpleListLocal As TransientEventSimpleCollection) As Boolean
        ' Clears markers from any earlier run, so only the current failures show.
        ErrorProvider1.Clear()
        ValidateMe = True
        ' Writing the trimmed name back raises TextChanged, which raises Changed when loading is
        ' False.
        TXT_EventName.Text = TXT_EventName.Text.Trim
        ' Because the box was just trimmed, a name of only spaces becomes empty here and fails.
        If TXT_EventName.Text.Trim = "" Then  'Use txtbox because its the trimed control
            ErrorProvider1.SetError(TXT_EventName, "Name is required")
            ValidateMe = False
        End If
        ' For each visible combo, an index of -1 counts as missing, including an operator cleared
        ' by LoadEvent.
        If CMB_EventParameter.Visible = True And CMB_EventParameter.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventParameter, "Required")
            ValidateMe = False
        End If
        If CMB_EventOperator.Visible = True And CMB_EventOperator.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventOperator, "Required")
            ValidateMe = False
        End If
        If CMB_EventValueUnits.Visible = True And CMB_EventValueUnits.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventValueUnits, "Required")
            ValidateMe = False
        End If
        If CMB_EventFirstObject.Visible = True And CMB_EventFirstObject.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventFirstObject, "Required")
            ValidateMe = False
        End If
        If CMB_EventFirstLocation.Visible = True And CMB_EventFirstLocation.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventFirstLocation, "Required")
            ValidateMe = False
        End If
        If CMB_EventSecondObject.Visible = True And CMB_EventSecondObject.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventSecondObject, "Required")
            ValidateMe = False
        End If
        If CMB_EventSecondLocation.Visible = True And CMB_EventSecondLocation.SelectedIndex = -1 Then
            ErrorProvider1.SetError(CMB_EventSecondLocation, "Required")
            ValidateMe = False
        End If
        ' Example: a value of three spaces fails here, then also fails IsNumeric below. SetError
        ' replaces the earlier text, so the user sees "Must be numeric." rather than "Required".
        If TXT_EventValue.Visible = True AndAlso TXT_EventValue.Text.Trim = "" Then
            ErrorProvider1.SetError(TXT_EventValue, "Required")
            ValidateMe = False
        End If
        ' IsNumeric uses the current culture, so the accepted separators follow the user's locale
        ' settings.
        If TXT_EventValue.Visible = True AndAlso Not IsNumeric(TXT_EventValue.Text.Trim) Then
            ErrorProvider1.SetError(TXT_EventValue, "Must be numeric.")
            ValidateMe = False
        End If
        ' Entries with this event's own EventID are skipped, so saving an unchanged name is
        ' allowed. Example: editing ID 4 named "A" while ID 7 is also "A" fails.
        For Each sevent As TransientEventSimple In TransientEventSimpleListLocal.Values
            If sevent.EventID = SimpleEventLocal.EventID Then
                'do nothing
            ElseIf sevent.Name = TXT_EventName.Text.Trim Then
                ' Stops at the first clash, since one marker on the name box is enough.
                ErrorProvider1.SetError(TXT_EventName, "Name must be unique")
                ValidateMe = False
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Only the operator change handler calls this, after it has pruned the list, so it sees the
    ''' final selection.
    ''' </summary>
    Private Sub EventOperatorUndefinedCheck()
        'check For illegal value (Equal to) event operator--the user end selection control AFTlist has removed this value as an option
        '
        'This code accounts for old designations for DGA and cracking, which are no longer
        'used in this version
        'We want to remove "Equal To" as an option that can be saved.
        'Regardless of the event setup, when you bring up an existing event with an equal to operator,
        'you must change the operator (new version or reset to nondefined). 
        'The current code resets it to not defined.
        If CMB_EventOperator.SelectedIndex = -1 Then
            ' No operator selected means the icon appears beside the value box, with a tooltip
            ' explaining why the old operator was cleared.
            Graphics.ShowControlUndefinedIcon(TXT_EventValue, ArrowDirection.Right, ToolTip1, "Equal To is no longer available as an Event Condition")
        Else
            ' Any selection removes the icon, including one made by the user after LoadEvent
            ' cleared the operator.
            Graphics.HideControlUndefinedIcon(TXT_EventValue)
        End If


    End Sub

    ''' <summary>
    ''' Runs even while loading is True. When the selection is not index 2 and the list still has
    ''' the specific entry checked below, that entry is removed and the selection is restored.
    ''' Example: selected 4 becomes 3 after removal, selected 1 stays 1, and -1 stays -1.
    ''' </summary>
    Private Sub CMB_EventOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventOperator.SelectedIndexChanged
        'This code accounts for old designations for DGA and cracking, which are no longer
        'used in this version
        If CMB_EventOperator.SelectedIndex <> 2 Then
            ' Both text and value must match, so a different item that later moves into index 2 is
            ' never removed.
            If CMB_EventOperator.RENVEVIAList(2).Name = GetOperatorText(2) And CMB_EventOperator.RENVEVIAList(2).Value = 2 Then
                'remove equal to from combo
                Dim selIndex As Integer = CMB_EventOperator.SelectedIndex
                ' The index is saved beforehand because removing the item and rebinding can change
                ' what SelectedIndex reports.
                CMB_EventOperator.RENVEVIAList.Remove(CMB_EventOperator.RENVEVIAList(2))
                CMB_EventOperator.BindEnd()  'Reload combobox with new values
                ' Items after the removed entry move up by one, so their index drops by one to
                ' keep the same operator selected.
                If selIndex > 2 Then
                    ' Setting the index here re-enters this handler. The entry at index 2 no
                    ' longer matches, so the second pass only runs the icon check.
                    CMB_EventOperator.SelectedIndex = selIndex - 1
                Else
                    CMB_EventOperator.SelectedIndex = selIndex
                End If
            End If
        End If
        ' Runs on every index change, so the icon always follows the current selection.
        EventOperatorUndefinedCheck()
    End Sub

End Class
