Partial Friend Class ControlValve

    ' Valve types (ValveType): 0 PRV, 1 PSV, 2 FCV, 3 PDCV. The pressure-reducing valve reads
    ' its set-point at the outlet and the pressure-sustaining one at the inlet.
    Private Const VALVE_TYPE_PC As Integer = 0
    Private Const VALVE_TYPE_PO As Integer = 1
    Private Const VALVE_TYPE_FCV As Integer = 2
    Private Const VALVE_TYPE_PCV As Integer = 3

    ' Control types (ControlType): 0 is the volume/head form, 1 the mass/pressure form.
    Private Const CONTROL_TYPE_VOLFLOW As Integer = 0
    Private Const CONTROL_TYPE_MASSFLOW As Integer = 1
    Private Const CONTROL_TYPE_PRESSURE_DROP As Integer = 1

    ' Sides of the junction as indices of JctElevation and PipeIndex.
    Private Const JUNC_SIDE_INLET As Integer = 1
    Private Const JUNC_SIDE_OUTLET As Integer = 2

    ''' <summary>Transient state of an undefined model (0), which leaves the transient off.</summary>
    Private Const TRANSIENT_STATE_NOT_SET As Integer = 0
    ''' <summary>
    ''' Transient state of a valve that is controlling when a transient starts from steady state.
    ''' The states written as numbers are 0 (not set), 2 (transient only) and 8 (disabled); this
    ''' one takes 1.
    ''' </summary>
    Private Const VALVE_ACTING As Integer = 1

    ' ActionType of BuildJctTypeScenarioData, as the other junction types test it: 3 only
    ' verifies against the parent, 4 saves the scenario data (and records its origin).
    Private Const cmfVerifyParent As Integer = 3
    Private Const cmfsaveScenarioData As Integer = 4

End Class
