Imports EGIS.ShapeFileLib
Imports DevExpress.XtraSpreadsheet.Model
Partial Friend Class Valve
	' *** GENERAL INFORMATION ***
	' This class defines a valve object in the Arrow network.  A valve object consists of a valve and its
	' associated default, user-entered, and solution data.

	' *** DATA TYPES USED IN THIS CLASS BUT DEFINED ELSEWHERE ***
    ' Conn - defined in PressureNode class
	' RawDataSet - defined in RawData

	' ***************
	' DECLARED VALUES
	' ***************

	' OBJECT DECLARATIONS

	''' <summary>
	''' These six Last values are public fields with no validation. Any caller can overwrite them,
	''' so code reading them cannot assume they are consistent with each other.
	''' </summary>
	Public LastCdA As Single
	Public LastCv As Single
	Public LastKv As Single
	Public LastOpenPct As Single
	Public LastXt As Single
	Public LastK As Single

	' SINGLE VARIABLE DECLARATIONS
	' ----------------------------

	' These values are specified in the jct_types_setup xml file.
	' ------------------------------------------------------------
	' Note:  K-factor = 0, RV losstype = 1, PBA loss type = 2, ERV loss type= 3, RBA loss type = 4, ERBA loss type = 5, Coeff valve loss type = 6
	' This is an indicator used in the XML and is updated to identify which vales have been populated by
	' the XML file and which do not.  This is a user indicator field and based on that value, the solver
	' will do a lookup into loss_factors9 xml file or populate the factors as user values.
	' Note - PctOpen is not declared as property due to a 2-way link.
	' Note:  CONSTANTS, VARIABLES, EXPONENTIAL, POLYNOMIAL
	' Note:  calibration constants
	
	' Note:  SPECIFIED, CALCULATED
	Private mvarRestrictedArea As Single
	Private mvarRestrictedAreaUnits As String
    ' Note:  K-factor value
    Public EquivLengthSolver As Single
	Private mvarID As Single
	Private mvarIDUnits As String

	Private mvarTransientSpecialCondition As Integer

	' Note:  INPUT_VALUE, DENSITY_FILE_VALUE
	' Used when input value is specified
	' VALUES IN METRIC (SI) UNITS ONLY
	' **************************************
	' Note: For K-factor loss type, this variable holds the calculated pressure loss value.  For
	' RV and ERV loss types, this variable holds the calculated effective area (Ap) value.  All
	' values are stored in mks units.
	Private mvarSolverLossValue2 As Single
	Private mvarSolverLossValue3 As Single
    Public ValveState As Integer
	' Used to carry over the area from last iteration when the valve goes into choke or
	' reverse flow (nightmare) and can't be solved for mass flow.  (since these chokes areas can
	' become greater than the valve port area).  By carrying over the previous restricted area,
	' the solution will iterate toward a mass flow.  Ultimately this will drop the valve into
	' one of the other states that can be solved for mass flow.
	Public FR As Single
	Public ReV As Single

	' BOOLEAN VARIABLE DECLARATIONS
	' -----------------------------

	' These values are specified in the jct_types_setup xml file.
	' ------------------------------------------------------------
	' Identifies if physical junction type has pipe values defined
	' Identifies if physical junction type has restricted area defined
	' Identifies if physical junction type has constraints defined
	' Identifies if physical junction type has events defined
	' Identifies if physical junction type has cost data defined
	' Identifies if specific valve types support a specific position indicator (<CurveFitConsts>)
	' Identifies whether special condition (MPOA, PIPE, or DEADEND) is available for use
	' Identifies whether or not the Physical Junction Type does not specify transient data
	' Identifies if physical junction type produces output file data
	' Identifies if Physical Junction Type has reference pressure found in jct_types_setup
	' Identifies if physical junction type is directional

	' INTEGER AND LONG VARIABLE DECLARATIONS
	' --------------------------------------

	' This value is specified in the jct_types_setup xml file.
	' --------------------------------------------------------
	' Number of phases the physical junction type can have
	' Number of transient output columns the physical junct has

	' These values are specified in the NWK235 database.
	' --------------------------------------------------
	' Junction type name
	Public JctTypeVerNum As Integer
	' Number of physical junction type pipes
	' Number of physical junction type popup lines

	' The following values are used as temporary storage in the event the user decides to change units.
	' -------------------------------------------------------------------------------------------------
	' user-entered loss multiplier value
	Private mvarStoredLossValueUser As Single
	' valve centerline elevation
	Private mvarStoredElevation As Single
	' equivalent restricted area for restricted bore area
	Private mvarStoredRestrictedArea As Single
	' The stored value for the valves openPct setting
	Private mvarStoredPctOpen As Single

	' Boolean value showing wether or not the valve has a transient specified
	Public TransientExists As Boolean

	' The steady state loss factors. Used to store the Constant Loss Coefficients from the Valve for PostProcessing.
	Public SteadyCv As Single
	''' <summary>
	''' These Steady values are also plain public fields. Nothing here keeps them in step with the
	''' Last values above.
	''' </summary>
	Public SteadyKv As Single
	Public SteadyK As Single
	Public SteadyXt As Single
	Public SteadyCdA As Single

    Public LossAreaMultiplier As Single
    Public BackPressureSolver As Single
	Public CrackPressureDPSolver As Single

	Private lossMultDiamUnitFactor As Single

	' filler/Drainer variables
	Public FillingDrainingCdASolver As Single
	Public FillingDrainingExternalTemperatureSolver As Single

	Public StartIndex As Integer

	Public OutputVolFlowAcc As Single
	Public OutputMassFlowAcc As Single

	'for model definition method dynamically changing param names


	''' <summary>
	''' Any nonzero value turns LoadFlag on. For example, -1, 1 and 2 all give True, and only 0
	''' gives False. The argument is passed ByRef but never written here, so the caller's variable
	''' is left unchanged.
	''' </summary>
	Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
		LoadFlag = Not (LoadFlagValue = 0)
	End Sub

	''' <summary>
	''' Maps FlowType to a unit family: 0 gives 4, 1 gives 5 and 2 gives 3. Any other FlowType
	''' leaves the return value unassigned, so the function returns the Integer default of 0. That
	''' is the same number GetPressureUnitFamily returns for its default case.
	''' </summary>
	Private Function GetFlowUnitFamily() As Integer

		' The If chain has no Else, so a new flow type must get its own branch here to receive a
		' family other than 0.
		If FlowType = 0 Then
			GetFlowUnitFamily = 4
		ElseIf FlowType = 1 Then
			GetFlowUnitFamily = 5
		ElseIf FlowType = 2 Then
			GetFlowUnitFamily = 3
		End If

	End Function

	''' <summary>
	''' Only PressureType 1 selects family 6. Every other value, including negative or out-of-range
	''' values, selects family 0.
	''' </summary>
	Private Function GetPressureUnitFamily() As Integer
        If PressureType = 1 Then
            GetPressureUnitFamily = 6
        Else
            GetPressureUnitFamily = 0
        End If

	End Function

	''' <summary>
	''' Same mapping as GetPressureUnitFamily, but keyed on BackPressureType. BackPressure and
	''' BackPressureUnits can therefore use a different family from the main pressure value.
	''' </summary>
	Private Function GetBackPressureUnitFamily() As Integer
        If BackPressureType = 1 Then
            GetBackPressureUnitFamily = 6
        Else
            GetBackPressureUnitFamily = 0
        End If

	End Function

	''' <summary>
	''' Picks the unit family for the port size value from the display name of the selected port
	''' type. RedPortTypeNames must be filled, and RedPortType must be a valid index into it, before
	''' this is called. Otherwise the lookup throws instead of returning a family.
	''' </summary>
	Private Function GetRedPortUnitFamily() As Integer

        ' String.Contains is case-sensitive, so only a name holding "Area" with that exact case
        ' gives family 1. A name holding "area" or "AREA" falls to family 10.
        If RedPortTypeNames(RedPortType).Contains("Area") Then
            GetRedPortUnitFamily = 1
        Else
            GetRedPortUnitFamily = 10
        End If

	End Function

End Class
