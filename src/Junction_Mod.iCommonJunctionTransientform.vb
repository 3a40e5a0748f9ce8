' Declares, inside Junction_Mod, a contract of read-only properties through which a junction edit
' form hands its transient and event controls to code that knows only the contract, not the form's
' class. The members come in matched sets: buttons, grids, panels and tab pages for a first and a
' second transient and for an opening and a closing failure transient; combo boxes, labels and a
' text box for each of a first and a second event; radio-button groups for transient options; and
' cFormJCTObj, the JunctionCommon object behind the form. Because every member is read-only, a
' caller can read and change a returned control but cannot replace it through this contract.
Partial Module Junction_Mod

    ''' <summary>
    ''' Junction edit forms with transient data expose their transient and event controls through
    ''' this contract, so shared transient and event code (LoadFieldsforEvent and the like) can drive
    ''' any of them.
    ''' </summary>
    Friend Interface iCommonJunctionTransientform
        ''' <summary>
        ''' Each failure-transient pair is suffixed _OpeningTransient or _ClosingTransient. Each
        ''' ordinary transient pair is suffixed _FirstTransient or _SecondTransient, so code working
        ''' on one transient must take every control with the same suffix.
        ''' </summary>
        ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient As Button
        ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient As Button
        ReadOnly Property cBTN_EditTransGrid_FirstTransient As Button
        ReadOnly Property cBTN_EditTransGrid_SecondTransient As Button
        ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient As Button
        ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient As Button
        ''' <summary>
        ''' Graph buttons sit beside the edit-grid buttons above, one per transient, with the same
        ''' suffix as the grid they belong to.
        ''' </summary>
        ReadOnly Property cBTN_ShowGraph_FirstTransient As Button
        ReadOnly Property cBTN_ShowGraph_SecondTransient As Button
        ReadOnly Property cCHK_RepeatTransient_FirstTransient As CheckBox
        ReadOnly Property cCHK_RepeatTransient_SecondTransient As CheckBox
        ''' <summary>
        ''' Event controls repeat as _FirstEvent and _SecondEvent twins: first and second object
        ''' with their locations, parameter, operator, value and value units.
        ''' </summary>
        ReadOnly Property cCMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventFirstObject_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventFirstObject_SecondEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventOperator_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventOperator_SecondEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventParameter_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventParameter_SecondEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventSecondObject_FirstEvent As RENVEVIAComboBox
        ReadOnly Property cCMB_EventSecondObject_SecondEvent As RENVEVIAComboBox
        ''' <summary>
        ''' Event value units come back as UnitComboBox, not RENVEVIAComboBox like the other event
        ''' combo boxes.
        ''' </summary>
        ReadOnly Property cCMB_EventValueUnits_FirstEvent As UnitComboBox
        ReadOnly Property cCMB_EventValueUnits_SecondEvent As UnitComboBox
        ''' <summary>
        ''' A single transient model selector serves every transient set; it carries no First/Second
        ''' suffix.
        ''' </summary>
        ReadOnly Property cCMB_TransientModel As RENVEVIAComboBox
        ReadOnly Property cFRM_EventTab_First As Panel
        ReadOnly Property cFRM_EventTab_Second As Panel
        ReadOnly Property cFRM_FailureTransientTab_ClosingTransient As Panel
        ReadOnly Property cFRM_FailureTransientTab_OpeningTransient As Panel
        ReadOnly Property cFRM_TransientTab_FirstTransient As Panel
        ReadOnly Property cFRM_TransientTab_SecondTransient As Panel
        ''' <summary>
        ''' The only member that returns data, not a control: the JunctionCommon object that the
        ''' form's transient and event controls describe.
        ''' </summary>
        ReadOnly Property cFormJCTObj As JunctionCommon
        ''' <summary>
        ''' All four transient grids are C1FlexGridClassic, matched one to one with the edit buttons
        ''' above by suffix.
        ''' </summary>
        ReadOnly Property cGRD_FailureTransientData_ClosingTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_FailureTransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ReadOnly Property cGRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        ''' <summary>
        ''' Stands alone among the labels, with no event or transient suffix.
        ''' </summary>
        ReadOnly Property cLBL_ConnectedPipe_Upstream As Label
        ReadOnly Property cLBL_EventFirstObject_FirstEvent As Label
        ReadOnly Property cLBL_EventFirstObject_SecondEvent As Label
        ReadOnly Property cLBL_EventParameter_FirstEvent As Label
        ReadOnly Property cLBL_EventParameter_SecondEvent As Label
        ReadOnly Property cLBL_EventSecondObject_FirstEvent As Label
        ReadOnly Property cLBL_EventSecondObject_SecondEvent As Label
        ReadOnly Property cLBL_EventValue_FirstEvent As Label
        ReadOnly Property cLBL_EventValue_SecondEvent As Label
        ReadOnly Property cLBL_Operator_FirstEvent As Label
        ReadOnly Property cLBL_Operator_SecondEvent As Label
        ''' <summary>
        ''' Each radio-button prefix forms one group, so only one member of a group is meant to be
        ''' checked at a time: absolute or relative for ordinary and for failure transients, and
        ''' separate groups for applying and starting a transient.
        ''' </summary>
        ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute As RadioButton
        ReadOnly Property cOPT_AbsoluteTransientFailure_Relative As RadioButton
        ReadOnly Property cOPT_AbsoluteTransient_Absolute As RadioButton
        ReadOnly Property cOPT_AbsoluteTransient_Relative As RadioButton
        ReadOnly Property cOPT_ApplyTransient_Ignore As RadioButton
        ReadOnly Property cOPT_ApplyTransient_NoReflections As RadioButton
        ReadOnly Property cOPT_ApplyTransient_None As RadioButton
        ReadOnly Property cOPT_StartTransient_DualCyclic As RadioButton
        ReadOnly Property cOPT_StartTransient_DualSequential As RadioButton
        ReadOnly Property cOPT_StartTransient_Single As RadioButton
        ReadOnly Property cOPT_StartTransient_Time As RadioButton
        ''' <summary>
        ''' Tab pages hold the panels above; each page has the same suffix as its panel and grid.
        ''' </summary>
        ReadOnly Property cTAB_Event_FirstEvent As RENVEVIATabPage
        ReadOnly Property cTAB_Event_SecondEvent As RENVEVIATabPage
        ReadOnly Property cTAB_FailureTransientData_ClosingTransient As RENVEVIATabPage
        ReadOnly Property cTAB_FailureTransientData_OpeningTransient As RENVEVIATabPage
        ReadOnly Property cTAB_TransientData_FirstTransient As RENVEVIATabPage
        ReadOnly Property cTAB_TransientData_SecondTransient As RENVEVIATabPage
        ''' <summary>
        ''' Event values are entered as free text, with their units picked in the matching
        ''' UnitComboBox.
        ''' </summary>
        ReadOnly Property cTXT_EventValue_FirstEvent As TextBox
        ReadOnly Property cTXT_EventValue_SecondEvent As TextBox
    End Interface

End Module
