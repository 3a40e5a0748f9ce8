' When the form loads, this code applies the shared fonts and routes clicks from each
' AFTBarButtonItem to Command_Click. It then locks the bars against customization and tags every
' global junction edit toolbar item with a value in UserData. The -1 and 0 tags and the
' JunctionTypeEnum members give each item its own value, so the click handling can tell which
' junction type the item targets.
Option Strict Off
Option Explicit On

Partial Friend Class MDI_Form
	Inherits System.Windows.Forms.Form


	Private Sub MDIMenusTools_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		CommonControls.SetFonts(Me)

		' Only AFTBarButtonItem items get the handler; any other bar item in BarManager1.Items is
		' left unwired here. AddHandler does not skip duplicates, so running this loop a second
		' time would make each click call Command_Click twice.
		For Each barItem As DevExpress.XtraBars.BarItem In Me.BarManager1.Items
			If TypeOf barItem Is AFTBarButtonItem Then
				AddHandler barItem.ItemClick, AddressOf Command_Click
			End If
		Next barItem

		BarManager1.AllowCustomization = False


		' The current-junction and common items take the literal numbers -1 and 0, while every
		' other item below takes a JunctionTypeEnum member.
		TB_EDIT_GLOBALJUNCTIONEDIT_CURRENT.UserData = -1
		TB_EDIT_GLOBALJCTCOMMON.UserData = 0
		TB_EDIT_GLOBALJCTAIR_VALVE.UserData = GlobalDeclarations.JunctionTypeEnum.AIR_VALVE
		TB_EDIT_GLOBALJCTAREA_CHANGE.UserData = GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
		TB_EDIT_GLOBALJCTBRANCH.UserData = GlobalDeclarations.JunctionTypeEnum.BRANCH
		TB_EDIT_GLOBALJCTCHECK_VALVE.UserData = GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
		TB_EDIT_GLOBALJCTCONTROL_VALVE.UserData = GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
		TB_EDIT_GLOBALJCTDEAD_END.UserData = GlobalDeclarations.JunctionTypeEnum.DEAD_END
		TB_EDIT_GLOBALJCTELBOW.UserData = GlobalDeclarations.JunctionTypeEnum.ELBOW
		TB_EDIT_GLOBALJCTFLOW_KNOWN.UserData = GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
		TB_EDIT_GLOBALJCTGENCOMP.UserData = GlobalDeclarations.JunctionTypeEnum.GENCOMP
		TB_EDIT_GLOBALJCTHEAT_EXCH.UserData = GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
		TB_EDIT_GLOBALJCTJET_PUMP.UserData = GlobalDeclarations.JunctionTypeEnum.JET_PUMP
		TB_EDIT_GLOBALJCTORIFICE.UserData = GlobalDeclarations.JunctionTypeEnum.ORIFICE
		TB_EDIT_GLOBALJCTPRESSURE_KNOWN.UserData = GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
		TB_EDIT_GLOBALJCTPUMP.UserData = GlobalDeclarations.JunctionTypeEnum.PUMP
		TB_EDIT_GLOBALJCTRELIEF_VALVE.UserData = GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
		' The item names and enum names do not always match: the reservoir item takes TANK, and
		' the separator item below takes SEPARATOR_JCT.
		TB_EDIT_GLOBALJCTRESERVOIR.UserData = GlobalDeclarations.JunctionTypeEnum.TANK
		TB_EDIT_GLOBALJCTSCREEN_LOSS.UserData = GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
		TB_EDIT_GLOBALJCTSPRAY.UserData = GlobalDeclarations.JunctionTypeEnum.SPRAY
		TB_EDIT_GLOBALJCTTEE_AND_WYE.UserData = GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
		TB_EDIT_GLOBALJCTTHREEWAY_VALVE.UserData = GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
		TB_EDIT_GLOBALJCTTURBINE.UserData = GlobalDeclarations.JunctionTypeEnum.TURBINE
		TB_EDIT_GLOBALJCTVALVE.UserData = GlobalDeclarations.JunctionTypeEnum.VALVE
		TB_EDIT_GLOBALJCTVENTURI.UserData = GlobalDeclarations.JunctionTypeEnum.VENTURI
		TB_EDIT_GLOBALJCTVOLUME_BALANCE.UserData = GlobalDeclarations.JunctionTypeEnum.VOLUME_BALANCE
		TB_EDIT_GLOBALJCTGAS_ACCUMULATOR.UserData = GlobalDeclarations.JunctionTypeEnum.GAS_ACCUMULATOR
		TB_EDIT_GLOBALJCTLIQUID_ACCUMULATOR.UserData = GlobalDeclarations.JunctionTypeEnum.LIQUID_ACCUMULATOR
		TB_EDIT_GLOBALJCTSEPARATOR.UserData = GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
		TB_EDIT_GLOBALJCTSURGE_TANK.UserData = GlobalDeclarations.JunctionTypeEnum.SURGE_TANK
		TB_EDIT_GLOBALJCTWEIR.UserData = GlobalDeclarations.JunctionTypeEnum.WEIR

	End Sub


End Class
