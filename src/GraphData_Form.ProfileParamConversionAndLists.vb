' Maps pipe output parameters to graph profile categories, reacts to list and checkbox events on a
' graphing form, and keeps multi-selected or checked parameters in list boxes to a single unit
' type. Most event handlers only set the DirtySet or DirtyLegend flags, enable or disable the
' transient junction and pipe buttons, or call ValidateMe. ChkParamConsistency takes one anchor
' item, reads its unit type from PipeOutputParams or JctOutputParams, and deselects or unchecks
' every other chosen item whose unit type differs, reporting this through its ByRef Changed flag.
' mFormUsageType and the cmb_SolutionsComponentsFilter index decide which lookup table is used.
' Option Strict Off lets the code read Value and name from list items without casting, and Option
' Compare Text makes any string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class GraphData_Form
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Sorts a pipe output parameter into the graph profile category used for its axis. Select Case
	''' runs only the first matching Case, so each value lands in exactly one branch. A Case with no
	''' body, or a value that no Case names, keeps the velocity default. For example, OUT_PIPE_DP
	''' hits an empty Case and returns GraphProfileVelocity, while OUT_PIPE_PMAX returns
	''' GraphProfilePressureStatic, the same as OUT_PIPE_P_IN.
	''' </summary>
	Friend Shared Function ConvertPipeOutputParametersGraphProfileEnum(ByVal PipeOutputParam As GlobalDeclarations.PipeOutputParameters) As GlobalDeclarations.GraphProfileEnum
		' Velocity is the fallback for every parameter that is not given a category below, so
		' changing it changes the result for all of those parameters.
		Dim GraphProfile As GlobalDeclarations.GraphProfileEnum = GlobalDeclarations.GraphProfileEnum.GraphProfileVelocity

		Select Case PipeOutputParam
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Q_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Q_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Q_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileVolumetricFlowrate
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MDOT
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileMassFlowrate
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_V_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_V_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_V_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileVelocity
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_P_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_P_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_P_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfilePressureStatic
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PO_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PO_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PO_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfilePressureStagnation
			' The maximum and minimum pressures share the static-pressure category with the inlet,
			' outlet and average static pressures, so they can be plotted on the same axis.
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PMAX, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PMIN
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfilePressureStatic
			' The Cases with no body still stop the search at this point. They return the velocity
			' default, not a category from a later branch.
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PDYN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DP
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPF
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPC
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPA
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPO
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPODX
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPFDX
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPGDX
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DHFDX
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DH
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_T_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_T_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_T_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureStatic
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TO_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TO_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TO_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureStagnation
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DTO
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTH_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTH_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTH_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTHO_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTHO_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ENTHO_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DENTHO
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_S_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_S_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_S_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DSO
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_O_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_O_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RHO_O_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CONC_MASS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CONC_MOLE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CONC_VOL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MU_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MU_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MU_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KT_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KT_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KT_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CP_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CP_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_CP_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_VP
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_QRATE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_QFLUX
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TWALL_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TWALL_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TWALL_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureWall
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_R_WALL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_A_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_A_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_A_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_E_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_E_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_HCONV_INT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_U_TOT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_HTAREA
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MACH_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MACH_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MACH_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_FF
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileFrictionFactor
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RN_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RN_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RN_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileReynoldsNumber
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PR_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PR_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PR_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Z_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Z_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Z_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_GAMMA_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_GAMMA_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_GAMMA_AVG
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KF
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KC
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_KTOTAL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_L
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_D
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_AREA
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_EPS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_VISC_MODEL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TAMB
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_HTMODEL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_FLUID
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_JCT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MAT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SIZE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SCH
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_NAME
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_STATUS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_MAT_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_SIZE_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_SCH_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_D_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_AREA_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_COST
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_OPT_LINK_DEAD
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TSAT_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TSAT_OUT
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSaturation
			' The inlet and outlet superheat values are matched in two separate Cases, but both
			' give the same category.
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TSUPHEAT_IN
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSuperheat
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TSUPHEAT_OUT
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureSuperheat
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_HDYN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_RESIDENCE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_EQIV_LEN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ELEV_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ELEV_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DSGNFCT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DSGNFCT_LOSS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DSGNFCT_HT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SV_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SV_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SV_AVG
			' The accumulated flow values map to the same categories as the ordinary volumetric
			' and mass flow rates.
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_Q_ACC
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileVolumetricFlowrate
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MDOT_ACC
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileMassFlowrate
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DPFC
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_MODEL_STATUS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SOLUTION_STATUS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SPECIAL_COND
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SUBMERGENCE_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SUBMERGENCE_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DEPTH_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DEPTH_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SUBMERGENCE_IN_MARGIN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SUBMERGENCE_OUT_MARGIN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_DT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_SCALE_FACTOR
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_FLUID_VOL
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_HEDSTROM_NUMBER
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_WAVESPEED
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PAMBIENT_IN
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PAMBIENT_OUT
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_ADJ_RESISTANCE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PMAX_GAGE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_PMIN_GAGE
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_COMMUNICATION_TIME
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_EFF_HAZEN_WILLIAMS
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_VP_MARGIN_MIN
			' The outer surface temperatures get their own category, kept apart from the wall and
			' fluid temperatures.
			Case GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TOUTERSURF_IN, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TOUTERSURF_OUT, GlobalDeclarations.PipeOutputParameters.OUT_PIPE_TOUTERSURF_AVG
				GraphProfile = GlobalDeclarations.GraphProfileEnum.GraphProfileTemperatureOuterSurf
		End Select

		Return GraphProfile
	End Function

	''' <summary>
	''' Returns Nothing, which for an enum return type is the zero value of GraphProfileEnum. Every
	''' junction parameter therefore gets whichever member is defined as zero.
	''' </summary>
	Friend Shared Function ConvertJctOutputParametersGraphProfileEnum(ByVal JctOutputParam As GlobalDeclarations.JctOutputParameters) As GlobalDeclarations.GraphProfileEnum
		Return Nothing
	End Function
	
	'UPGRADE_WARNING: Event CHK_Friction.CheckStateChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub CHK_Friction_CheckStateChanged_DEAD(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	
	''' <summary>
	''' Only marks the legend as dirty. The actual legend work happens wherever DirtyLegend is later
	''' read.
	''' </summary>
	Private Sub CHK_ShowLegend_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		DirtyLegend = True
	End Sub
	
	'UPGRADE_WARNING: Event cmd_ForceWarningHelp.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub CMD_ForceWarningHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	End Sub
	
    ''' <summary>
    ''' Although the name says control valves, this handler is wired to chklst_PvSControlValves. Any
    ''' selection change there only flags the data set as dirty.
    ''' </summary>
    Private Sub LST_ControlValves_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chklst_PvSControlValves.SelectedIndexChanged
        Me.DirtySet = True
    End Sub
	
	''' <summary>
	''' Wired to the source list lst_TransientJunctionsSelect, and it only acts while the target
	''' list lst_TransientJunctions is empty. If the source list starts with a placeholder item, its
	''' selection is cleared and the buttons are left unchanged. Otherwise the Add button is
	''' enabled, Remove is disabled, and the target selection is cleared.
	''' </summary>
	Private Sub LST_Junctions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lst_TransientJunctionsSelect.SelectedIndexChanged
		If lst_TransientJunctions.Items.Count = 0 Then
			With lst_TransientJunctionsSelect
				If .Items.Count > 0 Then
        ' Value is read through late binding. Moving the index from 0 to -1 raises this event
        ' again, but on that second pass the same placeholder test leads straight back to Exit
        ' Sub.
        If lst_TransientJunctionsSelect.Items(0).Value < 0 Then 'placeholder present due to no junctions of selected type in model.
          .SelectedIndex = -1 'reset to ensure user can reselect item.
          Exit Sub
        End If
				End If
				' Nothing can be removed while the target list is empty, so Remove is disabled
				' here, and only adding a junction is offered.
				btn_TransientJunctionsAddJunction.Enabled = True
				btn_TransientJunctionsRemoveJunction.Enabled = False
				lst_TransientJunctions.SelectedIndex = -1
			End With
		End If
	End Sub
	
	'UPGRADE_WARNING: Event lst_TransientJunctionsSelect.DoubleClick may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub LST_Junctions_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lst_TransientJunctionsSelect.DoubleClick
		' A double-click reuses the Add button's handler and passes the button as sender, so
		' double-clicking and clicking Add follow the same path.
		BTN_AddJunction_Click(btn_TransientJunctionsAddJunction, New System.EventArgs())
	End Sub

	''' <summary>
	''' Once an item is Indeterminate, this handler forces any requested new state back to
	''' Indeterminate. That includes changes made by SetItemChecked, because it raises ItemCheck as
	''' well.
	''' </summary>
	Private Sub chklst_ProfilePipes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chklst_ProfilePipes.ItemCheck
		If e.CurrentValue = CheckState.Indeterminate Then e.NewValue = CheckState.Indeterminate
	End Sub

	''' <summary>
	''' Owner-drawn items: indeterminate items are drawn in dim gray text and all others in black,
	''' so locked items look greyed out. The text comes from each item's name member through late
	''' binding.
	''' </summary>
	Private Sub chklst_ProfilePipes_Drawitem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles chklst_ProfilePipes.DrawItem
		e.DrawBackground()
		If chklst_ProfilePipes.GetItemCheckState(e.Index) = CheckState.Indeterminate Then
			e.Graphics.DrawString(CStr(chklst_ProfilePipes.Items(e.Index).name), e.Font, Brushes.DimGray, e.Bounds)
		Else
			e.Graphics.DrawString(CStr(chklst_ProfilePipes.Items(e.Index).name), e.Font, Brushes.Black, e.Bounds)
		End If
	End Sub

	''' <summary>
	''' A change in the profile pipe selection marks the set as dirty and then re-runs the form's
	''' validation.
	''' </summary>
	Private Sub LST_PipesProfile_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chklst_ProfilePipes.SelectedIndexChanged
		DirtySet = True
		ValidateMe()
	End Sub

	''' <summary>
	''' Enables Remove whenever the selection in the target junction list changes.
	''' </summary>
	Private Sub LST_TransientJunctions_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		btn_TransientJunctionsRemoveJunction.Enabled = True
	End Sub

	''' <summary>
	''' Remove is enabled only while an item is selected, and the form is then revalidated, because
	''' the section list may have become empty or non-empty.
	''' </summary>
	Private Sub LST_TransientPipeSections_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lst_TransientPipeSections.SelectedIndexChanged
		If lst_TransientPipeSections.SelectedIndex >= 0 Then
			btn_TransientPipeSelectRemovePipe.Enabled = True
		Else
			btn_TransientPipeSelectRemovePipe.Enabled = False
		End If
		ValidateMe()
	End Sub

	''' <summary>
	''' In profile or gradeline mode, an animation counts as selected when that mode's "none" option
	''' is not checked. Every other form usage leaves the result False.
	''' </summary>
	Private Function AnimationSelected() As Boolean
		Dim Selected As Boolean = False

		Select Case mFormUsageType
			Case formusageEnum.formusageGraphProfile
				If opt_ProfileAnimateNone.Checked Then
					Selected = False
				Else
					Selected = True
				End If
			Case formusageEnum.formusageGraphGradeline
				If OPT_GradelineAnimateNone.Checked Then
					Selected = False
				Else
					Selected = True
				End If
		End Select

		Return Selected
	End Function
	
    ''' <summary>
    ''' ListBox version. When two or more items are selected, all other selected items are
    ''' deselected if their unit type differs from the anchor's unit type. The anchor is
    ''' SelectedIndexLast in solutions mode and SelectedIndex otherwise. Changed is only ever set to
    ''' True here, never reset, so the caller must initialise it.
    ''' </summary>
    Private Sub ChkParamConsistency(ByRef Changed As Boolean, ByRef List1 As RENVEVIAListBox)
        ' This checks to see if the selected parameters are consistent aross
        '   across all the different components.

        ' Short Cut
        If List1.SelectedItems.Count = 1 Then Exit Sub

        Dim ProfParams As Integer
        Dim UnitType As Integer = 0

        Select Case mFormUsageType
            Case formusageEnum.formusageGraphSolutions
                With List1
                    ' Example: items with Values 5 and 9 are selected, and the item with Value 9
                    ' was selected last. If PipeOutputParams(5).UnitType differs from
                    ' PipeOutputParams(9).UnitType, the item with Value 5 is deselected and
                    ' Changed becomes True.
                    ProfParams = List1.Items.Item(.SelectedIndexLast).Value
                    ' Filter index 0 reads pipe units and index 1 reads junction units. Any other
                    ' index leaves UnitType at 0, and because the inner Select Case also has no
                    ' matching branch, nothing is deselected.
                    Select Case cmb_SolutionsComponentsFilter.SelectedIndex
                        Case 0
                            UnitType = PipeOutputParams(ProfParams).UnitType
                        Case 1
                            UnitType = JctOutputParams(ProfParams).UnitType
                    End Select

                    ' SetSelected only changes the selection and never removes items, so the
                    ' indices stay valid while the loop walks through the list.
                    For i As Integer = 0 To .Items.Count - 1
                        If i = .SelectedIndexLast Then
                            'Leave it alone
                        ElseIf .GetSelected(i) Then
                            ProfParams = List1.Items.Item(i).Value
                            Select Case cmb_SolutionsComponentsFilter.SelectedIndex
                                Case 0
                                    If UnitType <> PipeOutputParams(ProfParams).UnitType Then
                                        .SetSelected(i, False)
                                        Changed = True
                                    End If

                                Case 1
                                    If UnitType <> JctOutputParams(ProfParams).UnitType Then
                                        .SetSelected(i, False)
                                        Changed = True
                                    End If
                            End Select

                        End If
                    Next i
                End With
            ' Profile and gradeline modes need a two-step lookup. The item's Value indexes
            ' PipeProfileParameters, and that entry's InletPipeOutputType then indexes
            ' PipeOutputParams to give the unit type.
            Case Else
                With List1
                    ProfParams = List1.Items.Item(.SelectedIndex).Value
                    UnitType = PipeOutputParams(PipeProfileParameters(ProfParams).InletPipeOutputType).UnitType


                    For i As Integer = 0 To .Items.Count - 1
                        If i = .SelectedIndex Then
                            'Do nothing.
                        ElseIf .GetSelected(i) = True Then
                            ProfParams = List1.Items.Item(i).Value
                            If UnitType <> PipeOutputParams(PipeProfileParameters(ProfParams).InletPipeOutputType).UnitType Then
                                'Unselect that item and get a new Set up going.
                                .SetSelected(i, False)
                                Changed = True
                            End If
                        End If
                    Next i
                End With
        End Select
    End Sub
    ''' <summary>
    ''' CheckedListBox version of the same rule. Here the anchor must be the selected item and must
    ''' also be checked. Other checked items with a different unit type are unchecked.
    ''' </summary>
    Private Sub ChkParamConsistency(ByRef Changed As Boolean, ByRef List1 As RENVEVIACheckedListBox)
        ' This checks to see if the selected parameters are consistent aross
        '   across all the different components.

        ' Short Cut
        If List1.CheckedItems.Count = 1 Then Exit Sub
        ' When nothing is checked, the selected item, if there is one, is not checked, so the next
        ' test exits as well.
        If List1.SelectedIndex = -1 Then Exit Sub
        If List1.GetItemChecked(List1.SelectedIndex) = False Then Exit Sub

        Dim ProfParams As Integer
        Dim UnitType As Integer = 0

        Select Case mFormUsageType
            Case formusageEnum.formusageGraphSolutions
                With List1
                    ProfParams = CInt(List1.SelectedItem.Value)
                    Select Case Me.cmb_SolutionsComponentsFilter.SelectedIndex
                        Case 0
                            UnitType = PipeOutputParams(ProfParams).UnitType
                        Case 1
                            UnitType = JctOutputParams(ProfParams).UnitType
                    End Select
                    'NOTE: When changing the checked status, the index of items to be checked must be changed (higher) because it may be 'shifting up' the listbox.
                    Dim ToRemove As List(Of Integer) = New List(Of Integer) 'Integer based index
                    ' Indices to uncheck are collected first and only unchecked after the loop.
                    ' This keeps the CheckedIndices collection from changing while it is being
                    ' enumerated.
                    For Each i As Integer In .CheckedIndices
                        If i = .SelectedIndex Then
                            'Leave it alone
                        Else
                            ProfParams = List1.Items.Item(i).Value
                            Select Case Me.cmb_SolutionsComponentsFilter.SelectedIndex
                                Case 0
                                    If UnitType <> PipeOutputParams(ProfParams).UnitType Then
                                        ToRemove.Add(i)
                                        Changed = True
                                    End If

                                Case 1
                                    If UnitType <> JctOutputParams(ProfParams).UnitType Then
                                        ToRemove.Add(i)
                                        Changed = True
                                    End If
                            End Select

                        End If
                    Next i
                    ' Unchecking goes through ItemCheck, so an indeterminate item keeps its state
                    ' even though it was counted in Changed.
                    For Each j As Integer In ToRemove
                        .SetItemChecked(j, False)
                    Next
                End With
            Case Else
                With List1
                    ' Outside solutions mode the anchor is the selected item, which is checked.
                    ' GetItemChecked below is True for indeterminate items as well
                    ' as checked ones.
                    ProfParams = CInt(List1.SelectedItem.Value)
                    UnitType = PipeOutputParams(PipeProfileParameters(ProfParams).InletPipeOutputType).UnitType

                    ' Indeterminate items pass the GetItemChecked test. Their unchecking is then
                    ' undone by the ItemCheck handler, but Changed is still set to True.
                    For i As Integer = 0 To .Items.Count - 1
                        If i = .SelectedIndex Then
                            'Do nothing.
                        ElseIf .GetItemChecked(i) = True Then
                            ProfParams = List1.Items.Item(i).Value
                            If UnitType <> PipeOutputParams(PipeProfileParameters(ProfParams).InletPipeOutputType).UnitType Then
                                'Unselect that item and get a new Set up going.
                                .SetItemChecked(i, False)
                                Changed = True
                            End If
                        End If
                    Next i
                End With
        End Select
    End Sub
End Class
