Partial Class MDI_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        '
        'tb_P_Sizing_SelectCSG
        '
        Me.tb_P_Sizing_SelectCSG.Name = "tb_P_Sizing_SelectCSG"
        Me.tb_P_Sizing_SelectCSG.Text = "Select Common Size Group"
        Me.tb_P_Sizing_SelectCSG.UserData = Nothing
        '
        'tb_P_Sizing_AddPipesToCSG
        '
        Me.tb_P_Sizing_AddPipesToCSG.Caption = "Add Pipe(s) to Common Size Group"
        Me.tb_P_Sizing_AddPipesToCSG.Delimiter = False
        Me.tb_P_Sizing_AddPipesToCSG.Id = 71
        Me.tb_P_Sizing_AddPipesToCSG.Image = Nothing
        Me.tb_P_Sizing_AddPipesToCSG.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Sizing_CreateCSG)})
        Me.tb_P_Sizing_AddPipesToCSG.Name = "tb_P_Sizing_AddPipesToCSG"
        Me.tb_P_Sizing_AddPipesToCSG.Text = "Add Pipe(s) to Common Size Group"
        Me.tb_P_Sizing_AddPipesToCSG.UserData = Nothing
        '
        'tb_Sizing_CreateCSG
        '
        Me.tb_Sizing_CreateCSG.Caption = "Create Group"
        Me.tb_Sizing_CreateCSG.Delimiter = False
        Me.tb_Sizing_CreateCSG.Id = 242
        Me.tb_Sizing_CreateCSG.Image = Nothing
        Me.tb_Sizing_CreateCSG.Name = "tb_Sizing_CreateCSG"
        Me.tb_Sizing_CreateCSG.Text = "Create Group"
        Me.tb_Sizing_CreateCSG.UserData = Nothing
        '
        'tb_P_SetSizingLevelOnPipes
        '
        Me.tb_P_SetSizingLevelOnPipes.Caption = "Change Sizing Option on Pipe(s)"
        Me.tb_P_SetSizingLevelOnPipes.Delimiter = False
        Me.tb_P_SetSizingLevelOnPipes.Id = 72
        Me.tb_P_SetSizingLevelOnPipes.Image = Nothing
        Me.tb_P_SetSizingLevelOnPipes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Sizing_CreateCSG)})
        Me.tb_P_SetSizingLevelOnPipes.Name = "tb_P_SetSizingLevelOnPipes"
        Me.tb_P_SetSizingLevelOnPipes.Text = "Change Sizing Option on Pipe(s)"
        Me.tb_P_SetSizingLevelOnPipes.UserData = Nothing
        '
        'tb_P_Sizing_AddDesignReqToPipes
        '
        Me.tb_P_Sizing_AddDesignReqToPipes.Caption = "Add Design Requirement to Pipe(s)"
        Me.tb_P_Sizing_AddDesignReqToPipes.Delimiter = False
        Me.tb_P_Sizing_AddDesignReqToPipes.Id = 73
        Me.tb_P_Sizing_AddDesignReqToPipes.Image = Nothing
        Me.tb_P_Sizing_AddDesignReqToPipes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Sizing_CreateCSG)})
        Me.tb_P_Sizing_AddDesignReqToPipes.Name = "tb_P_Sizing_AddDesignReqToPipes"
        Me.tb_P_Sizing_AddDesignReqToPipes.Text = "Add Design Requirement to Pipe(s)"
        Me.tb_P_Sizing_AddDesignReqToPipes.UserData = Nothing
        '
        'tb_P_CompareScenarios
        '
        Me.tb_P_CompareScenarios.Caption = "Compare Scenarios"
        Me.tb_P_CompareScenarios.Delimiter = False
        Me.tb_P_CompareScenarios.Id = 167
        Me.tb_P_CompareScenarios.Image = Nothing
        Me.tb_P_CompareScenarios.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_CompareScen_Parent), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_CompareScen_Ancestors), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_CompareScen_Siblings), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_CompareScen_Custom)})
        Me.tb_P_CompareScenarios.Name = "tb_P_CompareScenarios"
        Me.tb_P_CompareScenarios.Text = "Compare Scenarios"
        Me.tb_P_CompareScenarios.UserData = Nothing
        '
        'tb_CompareScen_Parent
        '
        Me.tb_CompareScen_Parent.Caption = "Current vs. Parent..."
        Me.tb_CompareScen_Parent.Delimiter = False
        Me.tb_CompareScen_Parent.Id = 168
        Me.tb_CompareScen_Parent.Image = Nothing
        Me.tb_CompareScen_Parent.Name = "tb_CompareScen_Parent"
        Me.tb_CompareScen_Parent.Text = "Current vs. Parent..."
        Me.tb_CompareScen_Parent.UserData = Nothing
        '
        'tb_CompareScen_Ancestors
        '
        Me.tb_CompareScen_Ancestors.Caption = "Current vs. All Ancestors..."
        Me.tb_CompareScen_Ancestors.Delimiter = False
        Me.tb_CompareScen_Ancestors.Id = 169
        Me.tb_CompareScen_Ancestors.Image = Nothing
        Me.tb_CompareScen_Ancestors.Name = "tb_CompareScen_Ancestors"
        Me.tb_CompareScen_Ancestors.Text = "Current vs. All Ancestors..."
        Me.tb_CompareScen_Ancestors.UserData = Nothing
        '
        'tb_CompareScen_Siblings
        '
        Me.tb_CompareScen_Siblings.Caption = "Current vs. Sibling(s)"
        Me.tb_CompareScen_Siblings.Delimiter = False
        Me.tb_CompareScen_Siblings.Id = 170
        Me.tb_CompareScen_Siblings.Image = Nothing
        Me.tb_CompareScen_Siblings.Name = "tb_CompareScen_Siblings"
        Me.tb_CompareScen_Siblings.Text = "Current vs. Sibling(s)"
        Me.tb_CompareScen_Siblings.UserData = Nothing
        '
        'tb_CompareScen_Custom
        '
        Me.tb_CompareScen_Custom.Caption = "Custom Comparison..."
        Me.tb_CompareScen_Custom.Delimiter = False
        Me.tb_CompareScen_Custom.Id = 171
        Me.tb_CompareScen_Custom.Image = Nothing
        Me.tb_CompareScen_Custom.Name = "tb_CompareScen_Custom"
        Me.tb_CompareScen_Custom.Text = "Custom Comparison..."
        Me.tb_CompareScen_Custom.UserData = Nothing
        '
        'tb_Edit_GlobalPipeEdit
        '
        Me.tb_Edit_GlobalPipeEdit.Caption = "&Global Pipe Edit..."
        Me.tb_Edit_GlobalPipeEdit.Delimiter = False
        Me.tb_Edit_GlobalPipeEdit.Id = 2
        Me.tb_Edit_GlobalPipeEdit.Image = Nothing
        Me.tb_Edit_GlobalPipeEdit.Name = "tb_Edit_GlobalPipeEdit"
        Me.tb_Edit_GlobalPipeEdit.Text = "&Global Pipe Edit..."
        Me.tb_Edit_GlobalPipeEdit.UserData = Nothing
        '
        'ts_sm_Edit_Global_Junction
        '
        Me.ts_sm_Edit_Global_Junction.Caption = "Global &Junction Edit"
        Me.ts_sm_Edit_Global_Junction.Delimiter = False
        Me.ts_sm_Edit_Global_Junction.Id = 28
        Me.ts_sm_Edit_Global_Junction.Image = Nothing
        Me.ts_sm_Edit_Global_Junction.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTAIR_VALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTAREA_CHANGE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTFLOW_KNOWN), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTELBOW, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTBRANCH), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTCHECK_VALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTCONTROL_VALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTDEAD_END), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTGENCOMP), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTHEAT_EXCH), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTJET_PUMP), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTORIFICE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTPUMP), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTRELIEF_VALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTRESERVOIR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTSCREEN_LOSS), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTSEPARATOR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTSPRAY), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTSURGE_TANK), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTTEE_AND_WYE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTTURBINE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTVALVE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTVENTURI), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTWEIR), New DevExpress.XtraBars.LinkPersistInfo(Me.TB_EDIT_GLOBALJCTCOMMON, True)})
        Me.ts_sm_Edit_Global_Junction.Name = "ts_sm_Edit_Global_Junction"
        Me.ts_sm_Edit_Global_Junction.Text = "Global &Junction Edit"
        Me.ts_sm_Edit_Global_Junction.UserData = Nothing
        '
        'TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT
        '
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Caption = "Currentl&y Selected..."
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Delimiter = False
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Id = 1
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Image = Nothing
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Name = "TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT"
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.Text = "Currentl&y Selected..."
        Me.TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTAIR_VALVE
        '
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Caption = "Air Valve..."
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Name = "TB_EDIT_GLOBALJCTAIR_VALVE"
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.Text = "Air Valve..."
        Me.TB_EDIT_GLOBALJCTAIR_VALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTAREA_CHANGE
        '
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Caption = "Area Change..."
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Id = 1
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Name = "TB_EDIT_GLOBALJCTAREA_CHANGE"
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.Text = "Area Change..."
        Me.TB_EDIT_GLOBALJCTAREA_CHANGE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTFLOW_KNOWN
        '
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Caption = "Assigned Flow..."
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Delimiter = False
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Id = 1
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Image = Nothing
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Name = "TB_EDIT_GLOBALJCTFLOW_KNOWN"
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.Text = "Assigned Flow..."
        Me.TB_EDIT_GLOBALJCTFLOW_KNOWN.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTPRESSURE_KNOWN
        '
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Caption = "Assigned Pressure..."
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Delimiter = False
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Id = 1
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Image = Nothing
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Name = "TB_EDIT_GLOBALJCTPRESSURE_KNOWN"
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.Text = "Assigned Pressure..."
        Me.TB_EDIT_GLOBALJCTPRESSURE_KNOWN.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTELBOW
        '
        Me.TB_EDIT_GLOBALJCTELBOW.Caption = "Bend..."
        Me.TB_EDIT_GLOBALJCTELBOW.Delimiter = False
        Me.TB_EDIT_GLOBALJCTELBOW.Id = 1
        Me.TB_EDIT_GLOBALJCTELBOW.Image = Nothing
        Me.TB_EDIT_GLOBALJCTELBOW.Name = "TB_EDIT_GLOBALJCTELBOW"
        Me.TB_EDIT_GLOBALJCTELBOW.Text = "Bend..."
        Me.TB_EDIT_GLOBALJCTELBOW.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTBRANCH
        '
        Me.TB_EDIT_GLOBALJCTBRANCH.Caption = "Branch..."
        Me.TB_EDIT_GLOBALJCTBRANCH.Delimiter = False
        Me.TB_EDIT_GLOBALJCTBRANCH.Id = 1
        Me.TB_EDIT_GLOBALJCTBRANCH.Image = Nothing
        Me.TB_EDIT_GLOBALJCTBRANCH.Name = "TB_EDIT_GLOBALJCTBRANCH"
        Me.TB_EDIT_GLOBALJCTBRANCH.Text = "Branch..."
        Me.TB_EDIT_GLOBALJCTBRANCH.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTCHECK_VALVE
        '
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Caption = "Check Valve..."
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Name = "TB_EDIT_GLOBALJCTCHECK_VALVE"
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.Text = "Check Valve..."
        Me.TB_EDIT_GLOBALJCTCHECK_VALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTCONTROL_VALVE
        '
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Caption = "Control Valve..."
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Name = "TB_EDIT_GLOBALJCTCONTROL_VALVE"
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.Text = "Control Valve..."
        Me.TB_EDIT_GLOBALJCTCONTROL_VALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTDEAD_END
        '
        Me.TB_EDIT_GLOBALJCTDEAD_END.Caption = "Dead End..."
        Me.TB_EDIT_GLOBALJCTDEAD_END.Delimiter = False
        Me.TB_EDIT_GLOBALJCTDEAD_END.Id = 1
        Me.TB_EDIT_GLOBALJCTDEAD_END.Image = Nothing
        Me.TB_EDIT_GLOBALJCTDEAD_END.Name = "TB_EDIT_GLOBALJCTDEAD_END"
        Me.TB_EDIT_GLOBALJCTDEAD_END.Text = "Dead End..."
        Me.TB_EDIT_GLOBALJCTDEAD_END.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTGAS_ACCUMULATOR
        '
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Caption = "Gas Accumulator..."
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Delimiter = False
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Id = 1
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Image = Nothing
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Name = "TB_EDIT_GLOBALJCTGAS_ACCUMULATOR"
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.Text = "Gas Accumulator..."
        Me.TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTGENCOMP
        '
        Me.TB_EDIT_GLOBALJCTGENCOMP.Caption = "General Component..."
        Me.TB_EDIT_GLOBALJCTGENCOMP.Delimiter = False
        Me.TB_EDIT_GLOBALJCTGENCOMP.Id = 1
        Me.TB_EDIT_GLOBALJCTGENCOMP.Image = Nothing
        Me.TB_EDIT_GLOBALJCTGENCOMP.Name = "TB_EDIT_GLOBALJCTGENCOMP"
        Me.TB_EDIT_GLOBALJCTGENCOMP.Text = "General Component..."
        Me.TB_EDIT_GLOBALJCTGENCOMP.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTHEAT_EXCH
        '
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Caption = "Heat Exchanger..."
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Delimiter = False
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Id = 1
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Image = Nothing
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Name = "TB_EDIT_GLOBALJCTHEAT_EXCH"
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.Text = "Heat Exchanger..."
        Me.TB_EDIT_GLOBALJCTHEAT_EXCH.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTJET_PUMP
        '
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Caption = "Jet Pump..."
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Delimiter = False
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Id = 1
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Image = Nothing
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Name = "TB_EDIT_GLOBALJCTJET_PUMP"
        Me.TB_EDIT_GLOBALJCTJET_PUMP.Text = "Jet Pump..."
        Me.TB_EDIT_GLOBALJCTJET_PUMP.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR
        '
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Caption = "Liquid Accumulator..."
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Delimiter = False
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Id = 1
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Image = Nothing
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Name = "TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR"
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.Text = "Liquid Accumulator..."
        Me.TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTORIFICE
        '
        Me.TB_EDIT_GLOBALJCTORIFICE.Caption = "Orifice..."
        Me.TB_EDIT_GLOBALJCTORIFICE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTORIFICE.Id = 1
        Me.TB_EDIT_GLOBALJCTORIFICE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTORIFICE.Name = "TB_EDIT_GLOBALJCTORIFICE"
        Me.TB_EDIT_GLOBALJCTORIFICE.Text = "Orifice..."
        Me.TB_EDIT_GLOBALJCTORIFICE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTPUMP
        '
        Me.TB_EDIT_GLOBALJCTPUMP.Caption = "Pump..."
        Me.TB_EDIT_GLOBALJCTPUMP.Delimiter = False
        Me.TB_EDIT_GLOBALJCTPUMP.Id = 1
        Me.TB_EDIT_GLOBALJCTPUMP.Image = Nothing
        Me.TB_EDIT_GLOBALJCTPUMP.Name = "TB_EDIT_GLOBALJCTPUMP"
        Me.TB_EDIT_GLOBALJCTPUMP.Text = "Pump..."
        Me.TB_EDIT_GLOBALJCTPUMP.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTRELIEF_VALVE
        '
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Caption = "Relief Valve..."
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Name = "TB_EDIT_GLOBALJCTRELIEF_VALVE"
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.Text = "Relief Valve..."
        Me.TB_EDIT_GLOBALJCTRELIEF_VALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTRESERVOIR
        '
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Caption = "Reservoir..."
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Delimiter = False
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Id = 1
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Image = Nothing
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Name = "TB_EDIT_GLOBALJCTRESERVOIR"
        Me.TB_EDIT_GLOBALJCTRESERVOIR.Text = "Reservoir..."
        Me.TB_EDIT_GLOBALJCTRESERVOIR.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTSCREEN_LOSS
        '
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Caption = "Screen..."
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Delimiter = False
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Id = 1
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Image = Nothing
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Name = "TB_EDIT_GLOBALJCTSCREEN_LOSS"
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.Text = "Screen..."
        Me.TB_EDIT_GLOBALJCTSCREEN_LOSS.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTSEPARATOR
        '
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Caption = "Separator..."
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Delimiter = False
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Id = 1
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Image = Nothing
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Name = "TB_EDIT_GLOBALJCTSEPARATOR"
        Me.TB_EDIT_GLOBALJCTSEPARATOR.Text = "Separator..."
        Me.TB_EDIT_GLOBALJCTSEPARATOR.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTSPRAY
        '
        Me.TB_EDIT_GLOBALJCTSPRAY.Caption = "Spray Discharge..."
        Me.TB_EDIT_GLOBALJCTSPRAY.Delimiter = False
        Me.TB_EDIT_GLOBALJCTSPRAY.Id = 1
        Me.TB_EDIT_GLOBALJCTSPRAY.Image = Nothing
        Me.TB_EDIT_GLOBALJCTSPRAY.Name = "TB_EDIT_GLOBALJCTSPRAY"
        Me.TB_EDIT_GLOBALJCTSPRAY.Text = "Spray Discharge..."
        Me.TB_EDIT_GLOBALJCTSPRAY.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTSURGE_TANK
        '
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Caption = "Surge Tank..."
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Delimiter = False
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Id = 1
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Image = Nothing
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Name = "TB_EDIT_GLOBALJCTSURGE_TANK"
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.Text = "Surge Tank..."
        Me.TB_EDIT_GLOBALJCTSURGE_TANK.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTTEE_AND_WYE
        '
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Caption = "Tee or Wye..."
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Id = 1
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Name = "TB_EDIT_GLOBALJCTTEE_AND_WYE"
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.Text = "Tee or Wye..."
        Me.TB_EDIT_GLOBALJCTTEE_AND_WYE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTTHREEWAY_VALVE
        '
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Caption = "Three Way Valve..."
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Name = "TB_EDIT_GLOBALJCTTHREEWAY_VALVE"
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.Text = "Three Way Valve..."
        Me.TB_EDIT_GLOBALJCTTHREEWAY_VALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTTURBINE
        '
        Me.TB_EDIT_GLOBALJCTTURBINE.Caption = "Turbine"
        Me.TB_EDIT_GLOBALJCTTURBINE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTTURBINE.Id = 215
        Me.TB_EDIT_GLOBALJCTTURBINE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTTURBINE.Name = "TB_EDIT_GLOBALJCTTURBINE"
        Me.TB_EDIT_GLOBALJCTTURBINE.Text = "Turbine"
        Me.TB_EDIT_GLOBALJCTTURBINE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTVALVE
        '
        Me.TB_EDIT_GLOBALJCTVALVE.Caption = "Valve..."
        Me.TB_EDIT_GLOBALJCTVALVE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTVALVE.Id = 1
        Me.TB_EDIT_GLOBALJCTVALVE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTVALVE.Name = "TB_EDIT_GLOBALJCTVALVE"
        Me.TB_EDIT_GLOBALJCTVALVE.Text = "Valve..."
        Me.TB_EDIT_GLOBALJCTVALVE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTVENTURI
        '
        Me.TB_EDIT_GLOBALJCTVENTURI.Caption = "Venturi..."
        Me.TB_EDIT_GLOBALJCTVENTURI.Delimiter = False
        Me.TB_EDIT_GLOBALJCTVENTURI.Id = 1
        Me.TB_EDIT_GLOBALJCTVENTURI.Image = Nothing
        Me.TB_EDIT_GLOBALJCTVENTURI.Name = "TB_EDIT_GLOBALJCTVENTURI"
        Me.TB_EDIT_GLOBALJCTVENTURI.Text = "Venturi..."
        Me.TB_EDIT_GLOBALJCTVENTURI.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTVOLUME_BALANCE
        '
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Caption = "Volume Balance..."
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Delimiter = False
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Id = 1
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Image = Nothing
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Name = "TB_EDIT_GLOBALJCTVOLUME_BALANCE"
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.Text = "Volume Balance..."
        Me.TB_EDIT_GLOBALJCTVOLUME_BALANCE.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTWEIR
        '
        Me.TB_EDIT_GLOBALJCTWEIR.Caption = "Weir..."
        Me.TB_EDIT_GLOBALJCTWEIR.Delimiter = False
        Me.TB_EDIT_GLOBALJCTWEIR.Id = 1
        Me.TB_EDIT_GLOBALJCTWEIR.Image = Nothing
        Me.TB_EDIT_GLOBALJCTWEIR.Name = "TB_EDIT_GLOBALJCTWEIR"
        Me.TB_EDIT_GLOBALJCTWEIR.Text = "Weir..."
        Me.TB_EDIT_GLOBALJCTWEIR.UserData = Nothing
        '
        'TB_EDIT_GLOBALJCTCOMMON
        '
        Me.TB_EDIT_GLOBALJCTCOMMON.Caption = "C&ommon Data..."
        Me.TB_EDIT_GLOBALJCTCOMMON.Delimiter = False
        Me.TB_EDIT_GLOBALJCTCOMMON.Id = 1
        Me.TB_EDIT_GLOBALJCTCOMMON.Image = Nothing
        Me.TB_EDIT_GLOBALJCTCOMMON.Name = "TB_EDIT_GLOBALJCTCOMMON"
        Me.TB_EDIT_GLOBALJCTCOMMON.Text = "C&ommon Data..."
        Me.TB_EDIT_GLOBALJCTCOMMON.UserData = Nothing
        '
        'ts_sm_Edit_Groups
        '
        Me.ts_sm_Edit_Groups.Caption = "G&roups"
        Me.ts_sm_Edit_Groups.Delimiter = False
        Me.ts_sm_Edit_Groups.Id = 26
        Me.ts_sm_Edit_Groups.Image = My.Resources.Resources.aft16_Group
        Me.ts_sm_Edit_Groups.ImageOptions.Image = My.Resources.Resources.aft16_Group
        Me.ts_sm_Edit_Groups.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GroupSelect), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GroupCreate), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GroupManager), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_GroupFluids)})
        Me.ts_sm_Edit_Groups.Name = "ts_sm_Edit_Groups"
        Me.ts_sm_Edit_Groups.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_sm_Edit_Groups.Text = "G&roups"
        Me.ts_sm_Edit_Groups.UserData = Nothing
        '
        'tb_Edit_GroupSelect
        '
        Me.tb_Edit_GroupSelect.Caption = "&Select..."
        Me.tb_Edit_GroupSelect.Delimiter = False
        Me.tb_Edit_GroupSelect.Id = 2
        Me.tb_Edit_GroupSelect.Image = Nothing
        Me.tb_Edit_GroupSelect.Name = "tb_Edit_GroupSelect"
        Me.tb_Edit_GroupSelect.Text = "&Select..."
        Me.tb_Edit_GroupSelect.UserData = Nothing
        '
        'tb_Edit_GroupCreate
        '
        Me.tb_Edit_GroupCreate.Caption = "&Create..."
        Me.tb_Edit_GroupCreate.Delimiter = False
        Me.tb_Edit_GroupCreate.Id = 2
        Me.tb_Edit_GroupCreate.Image = Nothing
        Me.tb_Edit_GroupCreate.Name = "tb_Edit_GroupCreate"
        Me.tb_Edit_GroupCreate.Text = "&Create..."
        Me.tb_Edit_GroupCreate.UserData = Nothing
        '
        'tb_Edit_GroupManager
        '
        Me.tb_Edit_GroupManager.Caption = "&Manager..."
        Me.tb_Edit_GroupManager.Delimiter = False
        Me.tb_Edit_GroupManager.Id = 2
        Me.tb_Edit_GroupManager.Image = Nothing
        Me.tb_Edit_GroupManager.Name = "tb_Edit_GroupManager"
        Me.tb_Edit_GroupManager.Text = "&Manager..."
        Me.tb_Edit_GroupManager.UserData = Nothing
        '
        'tb_Edit_GroupFluids
        '
        Me.tb_Edit_GroupFluids.Caption = "&Fluids..."
        Me.tb_Edit_GroupFluids.Delimiter = False
        Me.tb_Edit_GroupFluids.Id = 2
        Me.tb_Edit_GroupFluids.Image = Nothing
        Me.tb_Edit_GroupFluids.Name = "tb_Edit_GroupFluids"
        Me.tb_Edit_GroupFluids.Text = "&Fluids..."
        Me.tb_Edit_GroupFluids.UserData = Nothing
        '
        'ts_sm_Renumber
        '
        Me.ts_sm_Renumber.Caption = "Renum&ber"
        Me.ts_sm_Renumber.Delimiter = False
        Me.ts_sm_Renumber.Id = 27
        Me.ts_sm_Renumber.Image = My.Resources.Resources.aft16_renumber
        Me.ts_sm_Renumber.ImageOptions.Image = My.Resources.Resources.aft16_renumber
        Me.ts_sm_Renumber.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_RenumberWizard), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_RenumberAutomatic), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Edit_RenumberIncrement)})
        Me.ts_sm_Renumber.Name = "ts_sm_Renumber"
        Me.ts_sm_Renumber.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ts_sm_Renumber.Text = "Renum&ber"
        Me.ts_sm_Renumber.UserData = Nothing
        '
        'tb_Edit_RenumberWizard
        '
        Me.tb_Edit_RenumberWizard.Caption = "Wi&zard..."
        Me.tb_Edit_RenumberWizard.Delimiter = False
        Me.tb_Edit_RenumberWizard.Id = 2
        Me.tb_Edit_RenumberWizard.Image = Nothing
        Me.tb_Edit_RenumberWizard.Name = "tb_Edit_RenumberWizard"
        Me.tb_Edit_RenumberWizard.Text = "Wi&zard..."
        Me.tb_Edit_RenumberWizard.UserData = Nothing
        '
        'tb_Edit_RenumberAutomatic
        '
        Me.tb_Edit_RenumberAutomatic.Caption = "&Automatic..."
        Me.tb_Edit_RenumberAutomatic.Delimiter = False
        Me.tb_Edit_RenumberAutomatic.Id = 2
        Me.tb_Edit_RenumberAutomatic.Image = Nothing
        Me.tb_Edit_RenumberAutomatic.Name = "tb_Edit_RenumberAutomatic"
        Me.tb_Edit_RenumberAutomatic.Text = "&Automatic..."
        Me.tb_Edit_RenumberAutomatic.UserData = Nothing
        '
        'tb_Edit_RenumberIncrement
        '
        Me.tb_Edit_RenumberIncrement.Caption = "&Increment..."
        Me.tb_Edit_RenumberIncrement.Delimiter = False
        Me.tb_Edit_RenumberIncrement.Id = 2
        Me.tb_Edit_RenumberIncrement.Image = Nothing
        Me.tb_Edit_RenumberIncrement.Name = "tb_Edit_RenumberIncrement"
        Me.tb_Edit_RenumberIncrement.Text = "&Increment..."
        Me.tb_Edit_RenumberIncrement.UserData = Nothing
        '
        'tb_edit_MorphGlobal
        '
        Me.tb_edit_MorphGlobal.Caption = "Global Junction Morph..."
        Me.tb_edit_MorphGlobal.Delimiter = False
        Me.tb_edit_MorphGlobal.Id = 309
        Me.tb_edit_MorphGlobal.Image = Nothing
        Me.tb_edit_MorphGlobal.Name = "tb_edit_MorphGlobal"
        Me.tb_edit_MorphGlobal.Text = "Global Junction Morph..."
        Me.tb_edit_MorphGlobal.UserData = Nothing
        '
        'tb_edit_MorphCtrlVlv
        '
        Me.tb_edit_MorphCtrlVlv.Caption = "Morph Control Valves To"
        Me.tb_edit_MorphCtrlVlv.Delimiter = False
        Me.tb_edit_MorphCtrlVlv.Id = 288
        Me.tb_edit_MorphCtrlVlv.Image = Nothing
        Me.tb_edit_MorphCtrlVlv.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_edit_MorphCtrlVlvToOrifice), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_edit_MorphCtrlVlvToValve)})
        Me.tb_edit_MorphCtrlVlv.Name = "tb_edit_MorphCtrlVlv"
        Me.tb_edit_MorphCtrlVlv.Text = "Morph Control Valves To"
        Me.tb_edit_MorphCtrlVlv.UserData = Nothing
        '
        'tb_edit_MorphCtrlVlvToOrifice
        '
        Me.tb_edit_MorphCtrlVlvToOrifice.Caption = "Orifice..."
        Me.tb_edit_MorphCtrlVlvToOrifice.Delimiter = False
        Me.tb_edit_MorphCtrlVlvToOrifice.Id = 289
        Me.tb_edit_MorphCtrlVlvToOrifice.Image = Nothing
        Me.tb_edit_MorphCtrlVlvToOrifice.Name = "tb_edit_MorphCtrlVlvToOrifice"
        Me.tb_edit_MorphCtrlVlvToOrifice.Text = "Orifice..."
        Me.tb_edit_MorphCtrlVlvToOrifice.UserData = Nothing
        '
        'tb_edit_MorphCtrlVlvToValve
        '
        Me.tb_edit_MorphCtrlVlvToValve.Caption = "Valve..."
        Me.tb_edit_MorphCtrlVlvToValve.Delimiter = False
        Me.tb_edit_MorphCtrlVlvToValve.Id = 290
        Me.tb_edit_MorphCtrlVlvToValve.Image = Nothing
        Me.tb_edit_MorphCtrlVlvToValve.Name = "tb_edit_MorphCtrlVlvToValve"
        Me.tb_edit_MorphCtrlVlvToValve.Text = "Valve..."
        Me.tb_edit_MorphCtrlVlvToValve.UserData = Nothing
        '
        'TB_Edit_JoinSelectedPipes
        '
        Me.TB_Edit_JoinSelectedPipes.Caption = "Join Pipes/Junctions..."
        Me.TB_Edit_JoinSelectedPipes.Delimiter = False
        Me.TB_Edit_JoinSelectedPipes.Id = 3
        Me.TB_Edit_JoinSelectedPipes.Image = Nothing
        Me.TB_Edit_JoinSelectedPipes.Name = "TB_Edit_JoinSelectedPipes"
        Me.TB_Edit_JoinSelectedPipes.Text = "Join Pipes/Junctions..."
        Me.TB_Edit_JoinSelectedPipes.UserData = Nothing
        '
        'BTN_SplitPipeIntermediateElev
        '
        Me.BTN_SplitPipeIntermediateElev.Caption = "Split Pipe At Intermediate Elevations..."
        Me.BTN_SplitPipeIntermediateElev.Delimiter = False
        Me.BTN_SplitPipeIntermediateElev.Id = 155
        Me.BTN_SplitPipeIntermediateElev.Image = Nothing
        Me.BTN_SplitPipeIntermediateElev.Name = "BTN_SplitPipeIntermediateElev"
        Me.BTN_SplitPipeIntermediateElev.Text = "Split Pipe At Intermediate Elevations..."
        Me.BTN_SplitPipeIntermediateElev.UserData = Nothing
        '
        'ts_Edit_SameAsParent
        '
        Me.ts_Edit_SameAsParent.Caption = "Make Selection Same As Parent "
        Me.ts_Edit_SameAsParent.Delimiter = False
        Me.ts_Edit_SameAsParent.Id = 239
        Me.ts_Edit_SameAsParent.Image = Nothing
        Me.ts_Edit_SameAsParent.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_SameAsParent_All), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_SameAsParent_Pipe, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_Edit_SameAsParent_Jct)})
        Me.ts_Edit_SameAsParent.Name = "ts_Edit_SameAsParent"
        Me.ts_Edit_SameAsParent.Text = "Make Selection Same As Parent "
        Me.ts_Edit_SameAsParent.UserData = Nothing
        '
        'ts_Edit_SameAsParent_All
        '
        Me.ts_Edit_SameAsParent_All.Caption = "All Selected Objects"
        Me.ts_Edit_SameAsParent_All.Delimiter = False
        Me.ts_Edit_SameAsParent_All.Id = 240
        Me.ts_Edit_SameAsParent_All.Image = Nothing
        Me.ts_Edit_SameAsParent_All.Name = "ts_Edit_SameAsParent_All"
        Me.ts_Edit_SameAsParent_All.Text = "All Selected Objects"
        Me.ts_Edit_SameAsParent_All.UserData = Nothing
        '
        'ts_Edit_SameAsParent_Pipe
        '
        Me.ts_Edit_SameAsParent_Pipe.Caption = "All Selected Pipes"
        Me.ts_Edit_SameAsParent_Pipe.Delimiter = False
        Me.ts_Edit_SameAsParent_Pipe.Id = 241
        Me.ts_Edit_SameAsParent_Pipe.Image = Nothing
        Me.ts_Edit_SameAsParent_Pipe.Name = "ts_Edit_SameAsParent_Pipe"
        Me.ts_Edit_SameAsParent_Pipe.Text = "All Selected Pipes"
        Me.ts_Edit_SameAsParent_Pipe.UserData = Nothing
        '
        'ts_Edit_SameAsParent_Jct
        '
        Me.ts_Edit_SameAsParent_Jct.Caption = "All Selected Junctions"
        Me.ts_Edit_SameAsParent_Jct.Delimiter = False
        Me.ts_Edit_SameAsParent_Jct.Id = 242
        Me.ts_Edit_SameAsParent_Jct.Image = Nothing
        Me.ts_Edit_SameAsParent_Jct.Name = "ts_Edit_SameAsParent_Jct"
        Me.ts_Edit_SameAsParent_Jct.Text = "All Selected Junctions"
        Me.ts_Edit_SameAsParent_Jct.UserData = Nothing
        '
        'tb_Edit_TransferResultsToInitial
        '
        Me.tb_Edit_TransferResultsToInitial.Caption = "Trans&fer Results to Initial Guesses"
        Me.tb_Edit_TransferResultsToInitial.Delimiter = False
        Me.tb_Edit_TransferResultsToInitial.Id = 2
        Me.tb_Edit_TransferResultsToInitial.Image = My.Resources.Resources.aft16_pin
        Me.tb_Edit_TransferResultsToInitial.ImageOptions.Image = My.Resources.Resources.aft16_pin
        Me.tb_Edit_TransferResultsToInitial.Name = "tb_Edit_TransferResultsToInitial"
        Me.tb_Edit_TransferResultsToInitial.Text = "Trans&fer Results to Initial Guesses"
        Me.tb_Edit_TransferResultsToInitial.UserData = Nothing
        '
        'tb_Edit_clear
        '
        Me.tb_Edit_clear.Caption = "Clear I&nitial Guesses..."
        Me.tb_Edit_clear.Delimiter = False
        Me.tb_Edit_clear.Id = 2
        Me.tb_Edit_clear.Image = My.Resources.Resources.aft16_Eraser
        Me.tb_Edit_clear.ImageOptions.Image = My.Resources.Resources.aft16_Eraser
        Me.tb_Edit_clear.Name = "tb_Edit_clear"
        Me.tb_Edit_clear.Text = "Clear I&nitial Guesses..."
        Me.tb_Edit_clear.UserData = Nothing
        '
        'ts_View
        '
        Me.ts_View.Caption = "&View"
        Me.ts_View.Delimiter = False
        Me.ts_View.Id = 29
        Me.ts_View.Image = Nothing
        Me.ts_View.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Last), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_View_Select, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ShowMap), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_View_Pan), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPointVR, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPanVR), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbMagnifierVR), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ShowObjectStatus, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ListUndefined), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ExtendedModelCheck), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Options_Highlight, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Optimization_ColorLinks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_ColorDRs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.ts_sm_View_Bookmarks, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_View_Find, True)})
        Me.ts_View.Name = "ts_View"
        Me.ts_View.Text = "&View"
        Me.ts_View.UserData = Nothing
        '
        'tb_View_Last
        '
        Me.tb_View_Last.Caption = "Last &View"
        Me.tb_View_Last.Delimiter = False
        Me.tb_View_Last.Id = 3
        Me.tb_View_Last.Image = My.Resources.Resources.aft16_Search_Previous
        Me.tb_View_Last.ImageOptions.Image = My.Resources.Resources.aft16_Search_Previous
        Me.tb_View_Last.Name = "tb_View_Last"
        Me.tb_View_Last.Text = "Last &View"
        Me.tb_View_Last.UserData = Nothing
        '
        'ts_View_Select
        '
        Me.ts_View_Select.Caption = "Select Ob&jects"
        Me.ts_View_Select.Delimiter = False
        Me.ts_View_Select.Id = 125
        Me.ts_View_Select.Image = My.Resources.Resources.aft16_point
        Me.ts_View_Select.ImageOptions.Image = My.Resources.Resources.aft16_point
        Me.ts_View_Select.Name = "ts_View_Select"
        Me.ts_View_Select.Text = "Select Ob&jects"
        Me.ts_View_Select.UserData = Nothing
        '
        'tb_View_ShowMap
        '
        Me.tb_View_ShowMap.Caption = "Overview Map"
        Me.tb_View_ShowMap.Delimiter = False
        Me.tb_View_ShowMap.Id = 126
        Me.tb_View_ShowMap.Image = My.Resources.Resources.aft16_Window_Details
        Me.tb_View_ShowMap.ImageOptions.Image = My.Resources.Resources.aft16_Window_Details
        Me.tb_View_ShowMap.Name = "tb_View_ShowMap"
        Me.tb_View_ShowMap.Text = "Overview Map"
        Me.tb_View_ShowMap.UserData = Nothing
        '
        'ts_View_Pan
        '
        Me.ts_View_Pan.Caption = "Workspace &Pan"
        Me.ts_View_Pan.Delimiter = False
        Me.ts_View_Pan.Id = 127
        Me.ts_View_Pan.Image = My.Resources.Resources.aft16_hand
        Me.ts_View_Pan.ImageOptions.Image = My.Resources.Resources.aft16_hand
        Me.ts_View_Pan.Name = "ts_View_Pan"
        Me.ts_View_Pan.Text = "Workspace &Pan"
        Me.ts_View_Pan.UserData = Nothing
        '
        'tb_Workspace_Magnifier
        '
        Me.tb_Workspace_Magnifier.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_Workspace_Magnifier.Caption = "Show Magnifier"
        Me.tb_Workspace_Magnifier.Delimiter = False
        Me.tb_Workspace_Magnifier.DropDownControl = Me.ts_WorkspaceMagnifier
        Me.tb_Workspace_Magnifier.Id = 134
        Me.tb_Workspace_Magnifier.Image = My.Resources.Resources.AFT16_Fisheye
        Me.tb_Workspace_Magnifier.ImageOptions.Image = My.Resources.Resources.AFT16_Fisheye
        Me.tb_Workspace_Magnifier.Name = "tb_Workspace_Magnifier"
        Me.tb_Workspace_Magnifier.Text = "Show Magnifier"
        Me.tb_Workspace_Magnifier.UserData = Nothing
        '
        'ts_WorkspaceMagnifier
        '
        Me.ts_WorkspaceMagnifier.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_ZoomSize), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_EyeSize)})
        Me.ts_WorkspaceMagnifier.Manager = Me.BarManager1
        Me.ts_WorkspaceMagnifier.Name = "ts_WorkspaceMagnifier"
        '
        'tb_Workspace_Magnifier_ZoomSize
        '
        Me.tb_Workspace_Magnifier_ZoomSize.Caption = "Zoom Level"
        Me.tb_Workspace_Magnifier_ZoomSize.Delimiter = False
        Me.tb_Workspace_Magnifier_ZoomSize.Id = 140
        Me.tb_Workspace_Magnifier_ZoomSize.Image = Nothing
        Me.tb_Workspace_Magnifier_ZoomSize.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_ZoomSize50), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_ZoomSize100), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_ZoomSize200)})
        Me.tb_Workspace_Magnifier_ZoomSize.Name = "tb_Workspace_Magnifier_ZoomSize"
        Me.tb_Workspace_Magnifier_ZoomSize.Text = "Zoom Level"
        Me.tb_Workspace_Magnifier_ZoomSize.UserData = Nothing
        '
        'tb_Workspace_Magnifier_ZoomSize50
        '
        Me.tb_Workspace_Magnifier_ZoomSize50.Caption = "50%"
        Me.tb_Workspace_Magnifier_ZoomSize50.Delimiter = False
        Me.tb_Workspace_Magnifier_ZoomSize50.Id = 145
        Me.tb_Workspace_Magnifier_ZoomSize50.Image = Nothing
        Me.tb_Workspace_Magnifier_ZoomSize50.Name = "tb_Workspace_Magnifier_ZoomSize50"
        Me.tb_Workspace_Magnifier_ZoomSize50.Text = "50%"
        Me.tb_Workspace_Magnifier_ZoomSize50.UserData = Nothing
        '
        'tb_Workspace_Magnifier_ZoomSize100
        '
        Me.tb_Workspace_Magnifier_ZoomSize100.Caption = "100%"
        Me.tb_Workspace_Magnifier_ZoomSize100.Delimiter = False
        Me.tb_Workspace_Magnifier_ZoomSize100.Id = 146
        Me.tb_Workspace_Magnifier_ZoomSize100.Image = Nothing
        Me.tb_Workspace_Magnifier_ZoomSize100.Name = "tb_Workspace_Magnifier_ZoomSize100"
        Me.tb_Workspace_Magnifier_ZoomSize100.Text = "100%"
        Me.tb_Workspace_Magnifier_ZoomSize100.UserData = Nothing
        '
        'tb_Workspace_Magnifier_ZoomSize200
        '
        Me.tb_Workspace_Magnifier_ZoomSize200.Caption = "200%"
        Me.tb_Workspace_Magnifier_ZoomSize200.Delimiter = False
        Me.tb_Workspace_Magnifier_ZoomSize200.Id = 148
        Me.tb_Workspace_Magnifier_ZoomSize200.Image = Nothing
        Me.tb_Workspace_Magnifier_ZoomSize200.Name = "tb_Workspace_Magnifier_ZoomSize200"
        Me.tb_Workspace_Magnifier_ZoomSize200.Text = "200%"
        Me.tb_Workspace_Magnifier_ZoomSize200.UserData = Nothing
        '
        'tb_Workspace_Magnifier_EyeSize
        '
        Me.tb_Workspace_Magnifier_EyeSize.Caption = "Magnifier Size"
        Me.tb_Workspace_Magnifier_EyeSize.Delimiter = False
        Me.tb_Workspace_Magnifier_EyeSize.Id = 141
        Me.tb_Workspace_Magnifier_EyeSize.Image = Nothing
        Me.tb_Workspace_Magnifier_EyeSize.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_EyeSizeSmall), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_EyeSizeMedium), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Workspace_Magnifier_EyeSizeLarge)})
        Me.tb_Workspace_Magnifier_EyeSize.Name = "tb_Workspace_Magnifier_EyeSize"
        Me.tb_Workspace_Magnifier_EyeSize.Text = "Magnifier Size"
        Me.tb_Workspace_Magnifier_EyeSize.UserData = Nothing
        '
        'tb_Workspace_Magnifier_EyeSizeSmall
        '
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Caption = "Small"
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Delimiter = False
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Id = 142
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Image = Nothing
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Name = "tb_Workspace_Magnifier_EyeSizeSmall"
        Me.tb_Workspace_Magnifier_EyeSizeSmall.Text = "Small"
        Me.tb_Workspace_Magnifier_EyeSizeSmall.UserData = Nothing
        '
        'tb_Workspace_Magnifier_EyeSizeMedium
        '
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Caption = "Medium"
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Delimiter = False
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Id = 143
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Image = Nothing
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Name = "tb_Workspace_Magnifier_EyeSizeMedium"
        Me.tb_Workspace_Magnifier_EyeSizeMedium.Text = "Medium"
        Me.tb_Workspace_Magnifier_EyeSizeMedium.UserData = Nothing
        '
        'tb_Workspace_Magnifier_EyeSizeLarge
        '
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Caption = "Large"
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Delimiter = False
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Id = 144
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Image = Nothing
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Name = "tb_Workspace_Magnifier_EyeSizeLarge"
        Me.tb_Workspace_Magnifier_EyeSizeLarge.Text = "Large"
        Me.tb_Workspace_Magnifier_EyeSizeLarge.UserData = Nothing
        '
        'tsbPointVR
        '
        Me.tsbPointVR.Caption = "Select Objects"
        Me.tsbPointVR.Delimiter = False
        Me.tsbPointVR.Id = 187
        Me.tsbPointVR.Image = My.Resources.Resources.aft16_point
        Me.tsbPointVR.ImageOptions.Image = My.Resources.Resources.aft16_point
        Me.tsbPointVR.Name = "tsbPointVR"
        Me.tsbPointVR.Text = "Select Objects"
        Me.tsbPointVR.UserData = Nothing
        '
        'tsbPanVR
        '
        Me.tsbPanVR.Caption = "Visual Report Pan"
        Me.tsbPanVR.Delimiter = False
        Me.tsbPanVR.Id = 188
        Me.tsbPanVR.Image = My.Resources.Resources.aft16_hand
        Me.tsbPanVR.ImageOptions.Image = My.Resources.Resources.aft16_hand
        Me.tsbPanVR.Name = "tsbPanVR"
        Me.tsbPanVR.Text = "Visual Report Pan"
        Me.tsbPanVR.UserData = Nothing
        '
        'tsbMagnifierVR
        '
        Me.tsbMagnifierVR.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tsbMagnifierVR.Caption = "Show Magnifier"
        Me.tsbMagnifierVR.Delimiter = False
        Me.tsbMagnifierVR.DropDownControl = Me.ts_WorkspaceMagnifier
        Me.tsbMagnifierVR.Id = 189
        Me.tsbMagnifierVR.Image = My.Resources.Resources.AFT16_Fisheye
        Me.tsbMagnifierVR.ImageOptions.Image = My.Resources.Resources.AFT16_Fisheye
        Me.tsbMagnifierVR.Name = "tsbMagnifierVR"
        Me.tsbMagnifierVR.Text = "Show Magnifier"
        Me.tsbMagnifierVR.UserData = Nothing
        '
        'tb_View_ShowObjectStatus
        '
        Me.tb_View_ShowObjectStatus.Caption = "&Show Object Status"
        Me.tb_View_ShowObjectStatus.Delimiter = False
        Me.tb_View_ShowObjectStatus.Id = 3
        Me.tb_View_ShowObjectStatus.Image = My.Resources.Resources.aft16_lightbulb
        Me.tb_View_ShowObjectStatus.ImageOptions.Image = My.Resources.Resources.aft16_lightbulb
        Me.tb_View_ShowObjectStatus.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys))
        Me.tb_View_ShowObjectStatus.Name = "tb_View_ShowObjectStatus"
        Me.tb_View_ShowObjectStatus.Text = "&Show Object Status"
        Me.tb_View_ShowObjectStatus.UserData = Nothing
        '
        'tb_View_ListUndefined
        '
        Me.tb_View_ListUndefined.Caption = "List &Undefined Objects..."
        Me.tb_View_ListUndefined.Delimiter = False
        Me.tb_View_ListUndefined.Id = 3
        Me.tb_View_ListUndefined.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tb_View_ListUndefined.ImageOptions.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tb_View_ListUndefined.Name = "tb_View_ListUndefined"
        Me.tb_View_ListUndefined.Text = "List &Undefined Objects..."
        Me.tb_View_ListUndefined.UserData = Nothing
        '
        'tb_View_ExtendedModelCheck
        '
        Me.tb_View_ExtendedModelCheck.Caption = "E&xtended Model Check"
        Me.tb_View_ExtendedModelCheck.Delimiter = False
        Me.tb_View_ExtendedModelCheck.Id = 3
        Me.tb_View_ExtendedModelCheck.Image = Nothing
        Me.tb_View_ExtendedModelCheck.Name = "tb_View_ExtendedModelCheck"
        Me.tb_View_ExtendedModelCheck.Text = "E&xtended Model Check"
        Me.tb_View_ExtendedModelCheck.UserData = Nothing
        '
        'tb_Options_Highlight
        '
        Me.tb_Options_Highlight.Caption = "&Highlight in Pipe and Jct Windows"
        Me.tb_Options_Highlight.Delimiter = False
        Me.tb_Options_Highlight.Id = 3
        Me.tb_Options_Highlight.Image = My.Resources.Resources.aft16_Highlight_Box
        Me.tb_Options_Highlight.ImageOptions.Image = My.Resources.Resources.aft16_Highlight_Box
        Me.tb_Options_Highlight.Name = "tb_Options_Highlight"
        Me.tb_Options_Highlight.Text = "&Highlight in Pipe and Jct Windows"
        Me.tb_Options_Highlight.UserData = Nothing
        '
        'tb_Optimization_ColorLinks
        '
        Me.tb_Optimization_ColorLinks.Caption = "Colo&r Common Size Groups"
        Me.tb_Optimization_ColorLinks.Delimiter = False
        Me.tb_Optimization_ColorLinks.Id = 2
        Me.tb_Optimization_ColorLinks.Image = My.Resources.Resources.ti_tb_Optimization_ColorLinks
        Me.tb_Optimization_ColorLinks.ImageOptions.Image = My.Resources.Resources.ti_tb_Optimization_ColorLinks
        Me.tb_Optimization_ColorLinks.Name = "tb_Optimization_ColorLinks"
        Me.tb_Optimization_ColorLinks.Text = "Colo&r Common Size Groups"
        Me.tb_Optimization_ColorLinks.UserData = Nothing
        '
        'tb_View_ColorDRs
        '
        Me.tb_View_ColorDRs.Caption = "Col&or Design Requirements"
        Me.tb_View_ColorDRs.Delimiter = False
    End Sub

End Class
