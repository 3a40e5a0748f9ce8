' Turns a solver error code into the text shown to the user for it. Positive codes are treated as
' Visual Basic runtime error numbers and get the runtime's own message text. The cancel code gives
' an empty string. Negative codes are matched against a fixed table of messages. A few entries add
' live detail from module-level state: the failing junction or pipe number, the name of an ending
' event or design alert, and the last valid time step of a cancelled run. Those globals must
' already be set by the solver before this is called, because they are read only at the moment the
' text is built.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO
Partial Module SolveMod
    ''' <summary>
    ''' Returns the message for LocalSolverError and never writes back to the argument, even though
    ''' it is passed ByRef. A zero code matches no branch that assigns text, so zero comes back as
    ''' an empty string, the same as the cancel code.
    ''' </summary>
    Friend Function GetErrorMessage(ByRef LocalSolverError As SolveMod.SolverErrorEnum) As String
        ' Used only by the cancelled-with-output case, where the message is built up in several
        ' steps before being copied into ErrorMessage.
        Dim ModelErrorMessage As String
        ' Starts empty so that every path that assigns nothing, such as the cancel code or zero,
        ' returns an empty string rather than Nothing.
        Dim ErrorMessage As String = ""
        ' The positive test comes first, so a positive value is always treated as a runtime error
        ' number, whatever enum member it happens to equal. ErrorToString then supplies the
        ' matching runtime message text.
        If LocalSolverError > 0 Then
            'These are Visual Basic errors and not Solver errors.
            ErrorMessage = ErrorToString(LocalSolverError)
        ElseIf LocalSolverError = SolverErrorEnum.CANCEL_SOLVER Then
            'Error messages never displayed for this error
        ElseIf LocalSolverError < 0 Then
            ' Each negative code is compared with the cases in order, and the first match sets the
            ' text. A code that no case lists falls through to Case Else at the bottom.
            Select Case LocalSolverError

                ' The REFPROP group separates a general fluid-definition failure from failures
                ' limited to the external convection fluid, the internal system fluid, or
                ' individual mixture components.
                Case SolverErrorEnum.REFPROP_FLUID_NOT_FOUND_GENERAL
                    ErrorMessage = "Internal REFPROP system fluid or external convection fluid could not be defined."

                Case SolverErrorEnum.REFPROP_FLUID_NOT_FOUND_EXTERNAL
                    ErrorMessage = "One or more external convection fluids could not be defined"

                Case SolverErrorEnum.REFPROP_FLUID_NOT_FOUND_INTERNAL
                    ErrorMessage = "REFPROP system fluid could not be defined."

                Case SolverErrorEnum.REFPROP_MIXTURE_COMPONENT_NOT_FOUND
                    ErrorMessage = "One or more REFPROP mixture components could not be defined."

                ' The 5 mole % steam limit appears only in this wording. No value is checked here.
                Case SolverErrorEnum.REFPROP_MIXTURE_MOLE_PERCENT_WATER
                    ErrorMessage = "REFPROP mixtures do not support steam compositions of 5 mole % or greater."

                ' The GASTRAN cases report convergence or setup failures in specific boundary,
                ' branch and component routines. Each one maps to a single fixed sentence with no
                ' object detail added.
                Case SolverErrorEnum.GASTRAN_BOUNDARY_SONIC_CONVERGENCE
                    ErrorMessage = "The known sonic boundary routine failed to converge."
                Case SolverErrorEnum.GASTRAN_SUPERSONIC_FLOW_DETECTION
                    ' Unlike the plain convergence messages around it, this text tells the user
                    ' that the solver was deliberately halted, not that it failed to converge.
                    ErrorMessage = "Possible supersonic flow was detected. Modeling of supersonic conditions is not supported and the solver was halted."
                Case SolverErrorEnum.GASTRAN_BOUNDARY_STAGNATION_INFLOW_CONVERGENCE
                    ErrorMessage = "Stagnation pressure inflow boundary iteration problem."
                Case SolverErrorEnum.GASTRAN_BOUNDARY_STAGNATION_OUTFLOW_CONVERGENCE
                    ErrorMessage = "Stagnation pressure outflow boundary iteration problem."
                Case SolverErrorEnum.GASTRAN_BOUNDARY_STATICPRESSURE_KFACTOR_INFLOW_CONVERGENCE
                    ErrorMessage = "Static pressure inflow boundary with K Factor iteration problem."
                Case SolverErrorEnum.GASTRAN_BOUNDARY_STATICPRESSURE_KFACTOR_OUTFLOW_CONVERGENCE
                    ErrorMessage = "Static pressure outflow boundary with K Factor iteration problem."
                Case SolverErrorEnum.GASTRAN_BOUNDARY_FLOW_INFLOW_CONVERGENCE
                    ErrorMessage = "Known flow inflow boundary iteration problem."
                Case SolverErrorEnum.GASTRAN_BRANCH_CONVERGENCE
                    ErrorMessage = "Branch iteration problem."
                Case SolverErrorEnum.GASTRAN_GAS_VOLUME_CONVERGENCE
                    ErrorMessage = "Gas volume iteration problem."
                Case SolverErrorEnum.GASTRAN_FLOWCOEFF_EXIT_CONVERGENCE
                    ErrorMessage = "Exit flow coefficient solution did not converge."
                Case SolverErrorEnum.GASTRAN_FLOWCOEFF_INLINE_SUBSONIC_CONVERGENCE
                    ErrorMessage = "Inline flow coefficient subsonic iteration problem."
                Case SolverErrorEnum.GASTRAN_KFACTOR_INLINE_SUBSONIC_CONVERGENCE
                    ErrorMessage = "Inline K Factor subsonic iteration problem."
                Case SolverErrorEnum.GASTRAN_SECTION_CONDENSATION_VIOLATION
                    ErrorMessage = "Transient static temperature violation of minimum temperature. Condensation likely."
                Case SolverErrorEnum.GASTRAN_SECTION_MACH_ONE_EXCEEDED
                    ErrorMessage = "Mach 1 was exceeded in the calculation of an interior pipe node."
                Case SolverErrorEnum.GASTRAN_TRANSIENT_SETUP_INPUT
                    ' Reports a failure while mapping steady-state results onto the transient
                    ' initial guess, which is a setup stage and not a time-step failure.
                    ErrorMessage = "Problem encountered during mapping of steady state results to transient initial guess."
                Case SolverErrorEnum.GASTRAN_TRANSIENT_SETUP_GRIDSPEED
                    ErrorMessage = "Gridspeed calculation problem."
                Case SolverErrorEnum.GASTRAN_TRANSIENT_SETUP_CHARACTERISTIC_INTERPOLATION_ERROR
                    ' The threshold of 1 is part of the message text only. The comparison itself
                    ' is made wherever this code is raised.
                    ErrorMessage = "The interpolation distance for the characteristics exceeded 1."
                Case SolverErrorEnum.GASTRAN_STEADY_RESULTS_PROBLEM
                    ' Sends the user to run the steady solver on its own, because this code only
                    ' reports that the steady stage inside the transient run failed.
                    ErrorMessage = "Arrow Steady solution failed. Run in Arrow Steady mode to diagnose."
                Case SolverErrorEnum.GASTRAN_CDA_EXIT_CONVERGENCE
                    ErrorMessage = "Known exit CdA solution did not converge."
                Case SolverErrorEnum.GASTRAN_CDA_INLINE_CONVERGENCE
                    ErrorMessage = "Known inline CdA solution did not converge."
                Case SolverErrorEnum.GASTRAN_COMPRESSOR_CURVE_CONVERGENCE
                    ErrorMessage = "Compressor curve solution did not converge."
                Case SolverErrorEnum.GASTRAN_COMPRESSOR_FIXED_CONVERGENCE
                    ErrorMessage = "Compressor fixed flow solution did not converge."
                Case SolverErrorEnum.GASTRAN_RESISTANCECURVE_CONVERGENCE
                    ErrorMessage = "Resistance curve solution did not converge."
                Case SolverErrorEnum.GASTRAN_CV_FROM_FLOW_CONVERGENCE
                    ErrorMessage = "Cv from flow solution did not converge."
                Case SolverErrorEnum.GASTRAN_CONTROLVALVE_CONVERGENCE
                    ErrorMessage = "Control Valve solution did not converge."
                Case SolverErrorEnum.GASTRAN_SONICAREAFROMFLOW_CONVERGENCE
                    ErrorMessage = "Sonic Area from known mass flow solution did not converge."
                Case SolverErrorEnum.GASTRAN_TRANSIENT_SETUP_EXCESSIVE_STEADYTOTRANS
                    ' The doubled quotes put literal quotation marks around the setting name. Each
                    ' piece ends with a space so the three appended sentences stay separated when
                    ' joined.
                    ErrorMessage = "A user specified ""Arrow To Resolved Solution allowable mismatch"" was exceeded. "
                    ErrorMessage += "This indicates that the Resolved Solution is notably different than the Arrow Steady Solution. "
                    ' Names the menu path where the mismatch check can be switched off or changed,
                    ' so the user has a way out without changing the model.
                    ErrorMessage += "This check can be disabled or modified in Analysis Setup > Transient Control > Transient Solver Initialization."
                Case SolverErrorEnum.GASTRAN_CD_SUBSONIC_CONVERGENCE
                    ErrorMessage = "Subsonic Cd solution did not converge."
                Case SolverErrorEnum.CHEMPAK_TEMP_ITERATION_ERROR
                    ErrorMessage = "Chempak temperature iteration error."
                Case SolverErrorEnum.RECALC_FLOWGROUPS_ITERATION_ERROR
                    ErrorMessage = "Recalculation of flow groups did not converge."
                Case SolverErrorEnum.MISSING_HEAT_TRANSFER_DATA
                    ErrorMessage = "An Insulation or Pipe Material is missing data required for heat transfer calculation."
                Case SolverErrorEnum.INFINITE_PIPE_ERROR
                    ' Builds a multi-line message. vbCrLf pairs leave a blank line before and
                    ' after the numbered list of four conditions, so it reads as a separate block
                    ' in a message box.
                    ErrorMessage = "One or more Assigned Flow/Pressure boundaries is set as Infinite Pipe " +
                                    "and one or more of the following conditions was met" + vbCrLf + vbCrLf +
                                    "1. Assigned Flow/Pressure has K Factors" + vbCrLf +
                                    "2. Assigned Flow/Pressure is connected to more than one pipe" + vbCrLf +
                                    "3. Pipe connected to Assigned Flow/Pressure uses intermediate elevations" + vbCrLf +
                                    "4. Pipe connected to Assigned Flow/Pressure has different inlet/outlet elevations" + vbCrLf + vbCrLf +
                                    "Check any Assigned Flow/Pressure boundaries that are Set As Infinite Pipe and ensure none of the above conditions are met to run the transient simulation."
                Case SolverErrorEnum.DEMO_FILE_ERROR
                    ' Shown when the demo-mode restriction blocks a model. No file check happens
                    ' here.
                    ErrorMessage = "Cannot open or run files expect Example or Verification models."
                Case SolverErrorEnum.SIMULATION_END_ON_EVENT
                    ' The event name is read from
                    ' ComponentData.TransientControl.EventOrDesignAlertName at call time. The same
                    ' field also serves the design alert case below, so it must hold the name of
                    ' whichever one ended the run.
                    ErrorMessage = "The simulation was ended because the Event '" & ComponentData.TransientControl.EventOrDesignAlertName & "' occurred."
                Case SolverErrorEnum.SIMULATION_END_ON_DESIGN_ALERT
                    ' Same field as the event case. Only the wording ("Design Alert", "was hit")
                    ' differs.
                    ErrorMessage = "The simulation was ended because the Design Alert '" & ComponentData.TransientControl.EventOrDesignAlertName & "' was hit."
                Case SolverErrorEnum.IGNORE_LOCAL_ITERATION_ERROR
                    ' Reports a local iteration problem that the solver chose to ignore, rather
                    ' than one that stopped the run.
                    ErrorMessage = "Local iteration problem ignored.."
                Case SolverErrorEnum.FLOWRATE_CONVERGENCE_ERROR
                    ' The flow, pressure and temperature convergence messages share one pattern
                    ' and refer the user to Help.
                    ErrorMessage = "Flow rate did not converge. Check Help for suggestions."
                Case SolverErrorEnum.PRESSURE_CONVERGENCE_ERROR
                    ErrorMessage = "Pressure did not converge. Check Help for suggestions."
                Case SolverErrorEnum.TEMPERATURE_CONVERGENCE_ERROR
                    ErrorMessage = "Temperature did not converge. Check Help for suggestions."
                Case SolverErrorEnum.TEMPERATURE_FROM_ENTHALPY_ERROR
                    ErrorMessage = "Problem occurred calculating Temperature From Enthalpy."
                Case SolverErrorEnum.HEAT_EXCHANGER_ERROR
                    ErrorMessage = "Problem occurred calculating heat exchanger conditions."
                Case SolverErrorEnum.PIPE_fluidVariablePropertiesHeatTransfer_ERROR
                    ErrorMessage = "Problem occurred calculating heat transfer in a pipe."
                Case SolverErrorEnum.PIPE_HEAT_FLUX_ERROR
                    ErrorMessage = "Problem occurred calculating heat flux in a pipe."
                Case SolverErrorEnum.REDLICHKWONG_ERROR
                    ErrorMessage = "Problem calculating compressibility using Redlich Kwong."
                Case SolverErrorEnum.MACH_NUMBER_ITERATION_ERROR
                    ErrorMessage = "Problem iterating on Mach number."
                Case SolverErrorEnum.EXPANSIBILITY_FACTOR_CONVERGENCE_ERROR
                    ' The range check keeps the JctObj lookup inside the junction array. An ID of
                    ' zero, a negative ID, or one above MaxJctIndex falls back to the generic
                    ' text. For example, SolverErrorObjID = 3 with JctObj(3).Number = 12 gives
                    ' "...in J12...", so the user sees the junction's display number, not its
                    ' array index.
                    If SolverErrorObjID > 0 And SolverErrorObjID <= MaxJctIndex Then
                        ' The advice on sonic CdA is the same in both branches. Only the junction
                        ' reference is optional.
                        ErrorMessage = "Problem iterating on expansibility factor in J" & CStr(JctObj(SolverErrorObjID).Number) & ". Sonic CdA should be set equal to the subsonic CdA."
                    Else
                        ErrorMessage = "Problem iterating on expansibility factor. Sonic CdA should be set equal to the subsonic CdA."
                    End If
                Case SolverErrorEnum.GENERALIZED_ENTHALPY_ERROR
                    ErrorMessage = "Problem calculating enthalpy with Generalized method."
                Case SolverErrorEnum.LOG_MEAN_TEMP_PROBLEM
                    ErrorMessage = "Problem resolving log mean temperature for a pipe."
                Case SolverErrorEnum.ENTHALPY_INTERPOLATION
                    ErrorMessage = "Problem occurred calculating temperature from enthalpy and pressure."
                Case SolverErrorEnum.MIXTURE_ENTHALPY_CONVERGENCE_ERROR
                    ErrorMessage = "Problem calculating enthalpy at a junction with dynamic mixing."
                Case SolverErrorEnum.RELIEF_VALVE_ITERATION_ERROR
                    ErrorMessage = "Relief valve convergence problem."
                Case SolverErrorEnum.VOL_FLOW_PUMP_ERROR
                    ErrorMessage = "Error calculating flow in pipe with volumetric flow compressor/fan."
                Case SolverErrorEnum.VOL_FLOW_CONTROL_VALVE_ERROR
                    ErrorMessage = "Error calculating flow in pipe with volumetric flow control valve."
                Case SolverErrorEnum.MATRIX_ERROR
                    ' The alternative method's name comes from GetMatrixMethodText(1), so the
                    ' suggestion follows whatever text that function returns for method 1, not a
                    ' hard-coded name.
                    ErrorMessage = "An error occurred during matrix inversion. Try a different matrix method " &
                                "in Solution Control, such as " & GetMatrixMethodText(1) & "."
                Case SolverErrorEnum.CAVITATION_ERROR
                    ' Cavitation in the steady results blocks the transient run entirely, which is
                    ' why this is reported as an error and not a warning.
                    ErrorMessage = "Cavitation exists in steady flow results. Transient calculation cannot be performed."
                Case SolverErrorEnum.REF_TEMPERATURE_ERROR
                    ErrorMessage = "Problem calculating reference temperature for fluid."
                Case SolverErrorEnum.ENTHALPY_TABLE_LOOKUP_ERROR
                    ErrorMessage = "Problem calculating enthalpy with Table Lookup method."
                Case SolverErrorEnum.COMPRESSIBILITY_FACTOR_ERROR
                    ErrorMessage = "Problem calculating compressibility factor."
                Case SolverErrorEnum.ADIABATIC_METHOD_ERROR
                    ErrorMessage = "Problem iterating for Mach Number in adiabatic solution."
                Case SolverErrorEnum.ISOTHERMAL_METHOD_ERROR
                    ErrorMessage = "Problem iterating for Mach Number in isothermal solution."
                Case SolverErrorEnum.INCONSISTENT_TRANSIENT_ERROR
                    ErrorMessage = "Steady state and initial transient input is inconsistent."
                Case SolverErrorEnum.DATA_CONSISTENCY_ERROR
                    ErrorMessage = "There are contradictory or invalid inputs."
                Case SolverErrorEnum.PIPE_COSTS_NOT_ALL_DEFINED
                    ErrorMessage = "Some pipe costs have not been specified."
                Case SolverErrorEnum.JCT_COSTS_NOT_ALL_DEFINED
                    ErrorMessage = "Some junction costs have not been specified."
                Case SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    ErrorMessage = "There were errors in the model setup for sizing."
                Case SolverErrorEnum.OPTIMIZATION_SETUP_SIZE
                    ErrorMessage = "Model size larger than recommended size."
                Case SolverErrorEnum.UNARCHIVE_ERROR
                    ErrorMessage = "Error unarchiving data."
                Case SolverErrorEnum.PIPE_MATERIAL_NOT_IN_DB
                    ErrorMessage = "Pipe material not found in library."
                Case SolverErrorEnum.TANK_LIQUIDLEVEL_ERROR
                    ' The long message is split with & continuation lines only for readability.
                    ' The result is one sentence.
                    ErrorMessage = "Tank with unknown initial liquid level had a liquid level below the pipe " &
                                "elevations, and the level could not be calculated."
                Case SolverErrorEnum.TANK_SURFACEPRESSURE_ERROR
                    ErrorMessage = "Tank with unknown initial surface pressure had a negative absolute " &
                                "pressure at the Tank."
                Case SolverErrorEnum.MULTIFLUID_ERROR
                    ErrorMessage = "Fluid groups not setup properly for multifluid heat transfer."
                Case SolverErrorEnum.GSC_SETUP_ERROR
                    ErrorMessage = "Error setting up Goal Seek and Control."
                Case SolverErrorEnum.FORCE_SET_ERROR
                    ErrorMessage = "Force Set definition errors."
                Case SolverErrorEnum.STMCALC_ERROR
                    ErrorMessage = "Error occurred obtaining ASME Steam properties."
                Case SolverErrorEnum.FLUID_PROPERTY_ERROR
                    ' The text names the missing gas thermal conductivity data. No fluid data is
                    ' inspected here.
                    ErrorMessage = "Custom fluid created by user does not have gas thermal conductivity data which is required for pipe heat transfer calculations."
                Case SolverErrorEnum.TRANSIENT_ITERATION_ERROR
                    ErrorMessage = "Could not converge on finite tank level change during transient."
                Case SolverErrorEnum.BAYER_DLL_ERROR
                    ErrorMessage = "Error accessing Bayer Liquor Properties DLL"
                Case SolverErrorEnum.DETERMINE_LEG_ERROR
                    ErrorMessage = "Error setting up flow path legs."
                Case SolverErrorEnum.OUT_FILE_PERMISSIONS_ERROR
                    ' Tells the user to check folder write permissions, since the output file is
                    ' written next to the model file.
                    ErrorMessage = "Could not write to the .out file. Verify you have write permissions to the folder " &
                        "where the model file is located."
                Case SolverErrorEnum.NO_REF_PRESSURE_ERROR
                    ErrorMessage = "There are areas in the model that do not have a reference pressure."
                Case SolverErrorEnum.SOLUTION_CONTROL_ERROR
                    ErrorMessage = "Error with Solution Control parameters."
                Case SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
                    ErrorMessage = "Could not converge on friction factor."
                Case SolverErrorEnum.PAT_DECOUPLED_STEADY_STATE_ERROR
                    ErrorMessage = "Pump As Turbine is decoupled in steady state."
                Case SolverErrorEnum.AIR_VALVE_TEMPERATURE_ERROR
                    ErrorMessage = "Air valve does not have temperature data."
                Case SolverErrorEnum.PUMP_FOUR_QUAD_ITERATION_ERROR
                    ErrorMessage = "Four quadrant pump convergence problem."
                Case SolverErrorEnum.ARTIFICIAL_TRANSIENT_ERROR
                    ErrorMessage = "An artificial transient occurred."
                Case SolverErrorEnum.PUMP_INERTIA_ERROR
                    ErrorMessage = "Pump inertia convergence problem."
                Case SolverErrorEnum.ACCUMULATOR_ITERATION_ERROR
                    ErrorMessage = "Accumulator volume convergence problem."
                Case SolverErrorEnum.PUMP_SPEED_ITERATION_ERROR
                    ErrorMessage = "Pump speed and head curve convergence problem."
                Case SolverErrorEnum.INTERIOR_FLOW_ERROR
                    ErrorMessage = "Interior flow balance error."
                Case SolverErrorEnum.PIPE_SECTION_ERROR
                    ErrorMessage = "A pipe had zero pipe sections."
                Case SolverErrorEnum.LOCAL_LOSS_ROOT_ERROR
                    ErrorMessage = "Root solution error for local loss."
                Case SolverErrorEnum.AIR_VALVE_ITERATION_ERROR
                    ' Uses TransientSolverErrorObjID rather than SolverErrorObjID, so the
                    ' transient solver must set that ID before raising this code. It is bounded by
                    ' MaxJctIndex because the ID names a junction. An ID outside 1 to MaxJctIndex
                    ' gives the generic air valve text.
                    If TransientSolverErrorObjID > 0 And TransientSolverErrorObjID <= MaxJctIndex Then
                        ErrorMessage = "Convergence issue with Air Valve J" & CStr(JctObj(TransientSolverErrorObjID).Number)
                    Else
                        ErrorMessage = "Air valve convergence problem."
                    End If
                Case SolverErrorEnum.VALVE_ITERATION_ERROR
                    ErrorMessage = "Valve convergence problem."
                Case SolverErrorEnum.TRANSIENT_INPUT_ERROR
                    ErrorMessage = "Error in transient input data."
                Case SolverErrorEnum.NO_STEADY_SOLUTION_ERROR
                    ErrorMessage = "No steady state solution was found."
                Case SolverErrorEnum.IMPROPER_PARTIAL_PIPE
                    ErrorMessage = "Improper use of partially full pipe feature."
                Case SolverErrorEnum.WEIR_ITERATION_ERROR
                    ErrorMessage = "Weir liquid level convergence problem."
                Case SolverErrorEnum.DUPLICATE_REF_PRESSURES
                    ErrorMessage = "Duplicate reference pressures exist in the system."
                Case SolverErrorEnum.PAT_SPEED_ITERATION_ERROR
                    ErrorMessage = "Pump as turbine speed and head curve convergence problem."
                Case SolverErrorEnum.PAT_INERTIA_ERROR
                    ErrorMessage = "Pump as turbine inertia convergence problem."
                Case SolverErrorEnum.GENERAL_TRANSIENT_ERROR
                    ErrorMessage = "General error occurred during the transient calculations."
                Case SolverErrorEnum.PROTECTION_ERROR
                    ErrorMessage = "Error occurred checking copy protection."
                Case SolverErrorEnum.FILLING_DRAINING_ATR_NO_RESOLUTION
                    ErrorMessage = "Filling/Draining Artificial Transient Resolution did not resolve all transients."
                Case SolverErrorEnum.FILLING_DRAINING_INVALID_BUBBLE
                    ErrorMessage = "Error occurred during Filling/Draining Gas Bubble initialization."
                Case SolverErrorEnum.FILLING_DRAINING_INVALID_VENT
                    ErrorMessage = "Error occurred during Filling/Draining Gas Vent initialization."
                Case SolverErrorEnum.FILLING_DRAINING_TWOPHASECONDITION
                    ' AFTAppName is joined in so the text names the running application rather
                    ' than a fixed product name.
                    ErrorMessage = "Junction experienced simultaneous gas and liquid inflow. " &
                        "This configuration is not supported by " & AFTAppName & "."
                Case SolverErrorEnum.CONTINUOUS_ERROR
                    ErrorMessage = "Error running the continuous sizing problem."
                Case SolverErrorEnum.CONTINUOUS_ERROR_WK
                    ' The WK, bound and NCOLA variants of the continuous sizing error differ only
                    ' in the dimension named. Each tells the user to contact support, unlike the
                    ' plain continuous error.
                    ErrorMessage = "Error running the continuous sizing problem in WK dimension. Contact support for assistance."
                Case SolverErrorEnum.CONTINUOUS_ERROR_BOUND
                    ErrorMessage = "Error running the continuous sizing problem in upper and lower bounds. Contact support for assistance."
                ' Both NCOLA codes share one message, so the user cannot tell them apart from the
                ' text alone.
                Case SolverErrorEnum.CONTINUOUS_ERROR_NCOLA1, SolverErrorEnum.CONTINUOUS_ERROR_NCOLA2
                    ErrorMessage = "Error running the continuous sizing problem in design requirement gradient matrix size. Contact support for assistance."
                Case SolverErrorEnum.CONTINUOUS_INFEASIBLE_ERROR
                    ErrorMessage = "No feasible design found for the continuous sizing problem."
                Case SolverErrorEnum.PFADATA_ERROR
                    ErrorMessage = "PFA data is not valid."
                Case SolverErrorEnum.PULSATIONSUMMARYREQUIREMENTSNOTMET_ERROR
                    ' A single long sentence that points the user to the Pulsation Summary for the
                    ' minimum duration and sectioning values. The minimums themselves are not
                    ' computed here.
                    ErrorMessage = "Simulation duration or number of sections is below the minimums required for the desired Cut-off Frequency and Minimum Number of Frequency Samples. Please adjust the simulation duration or sectioning to exceed the required values shown in the Pulsation Summary in the Pulsation Frequency Analysis panel."
                Case SolverErrorEnum.DISCRETE_ERROR
                    ErrorMessage = "Error running the discrete sizing problem."
                Case SolverErrorEnum.DISCRETE_ERROR_WK
                    ErrorMessage = "Error running the discrete sizing problem in WK dimension. Contact support for assistance."
                Case SolverErrorEnum.DISCRETE_ERROR_BOUND
                    ErrorMessage = "Error running the discrete sizing problem in upper and lower bounds. Contact support for assistance."
                ' Mirrors the continuous NCOLA case: two discrete codes lead to one message.
                Case SolverErrorEnum.DISCRETE_ERROR_NCOLA1, SolverErrorEnum.DISCRETE_ERROR_NCOLA2
                    ErrorMessage = "Error running the discrete sizing problem in design requirement gradient matrix size. Contact support for assistance."
                Case SolverErrorEnum.DISCRETE_INFEASIBLE_ERROR
                    ErrorMessage = "No feasible design found for the discrete sizing problem."
                Case SolverErrorEnum.GENERAL_ERROR
                    ErrorMessage = "General Error."
                Case SolverErrorEnum.TRANSIENT_JUNCTION_CONNECTOR_ERROR
                    ' This ID names a pipe, so it is bounded by MaxPipeIndex rather than
                    ' MaxJctIndex before indexing PipeObj. It shares TransientSolverErrorObjID
                    ' with the air valve case, so that ID means a pipe or a junction depending on
                    ' which code was raised.
                    If TransientSolverErrorObjID > 0 And TransientSolverErrorObjID <= MaxPipeIndex Then
                        ' PipeObj(...).Number is the user-facing pipe number, giving text such as
                        ' "P7" for a pipe numbered 7.
                        ErrorMessage = "Convergence issue with P" & CStr(PipeObj(TransientSolverErrorObjID).Number) & " running transient Zero-Length Connector routines."
                    Else
                        ErrorMessage = "Convergence issue running transient Zero-Length Connector routines."
                    End If
                Case SolverErrorEnum.TRANSIENT_INVALID_JUNCTION_CONNECTOR_LINKS
                    ErrorMessage = "A configuration of Zero-Length Connectors that is invalid for transient simulation exists."
                Case SolverErrorEnum.MULTI_CONDITION_EVENT_ERROR
                    ErrorMessage = "One or more transient multi-condition events is not defined properly."
                Case SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT
                    ' The base text always says partial output is available. The time-step detail
                    ' below is appended only when both run-termination values are positive.
                    ModelErrorMessage = "User Cancelled. Partial Output Available."
                    ' Both values must be above zero. If the run was cancelled before any step was
                    ' recorded, for example with RunTerminatedTimeStep = 0, the message stays as
                    ' the base sentence with no bracketed suffix.
                    If RunTerminatedTimeStep > 0 And RunTerminatedTime > 0 Then
                        ModelErrorMessage = ModelErrorMessage & " (Last valid time Step = " & CStr(RunTerminatedTimeStep)
                        Dim DisplayTime As String
                        ' RunTerminatedTime is scaled by Convert_From_seconds for the model's
                        ' TimeStepUnits and formatted in scientific notation with five decimals. A
                        ' scaled value of 12.5 becomes "1.25000E+01", followed by the unit text
                        ' and a closing bracket.
                        DisplayTime = Format((RunTerminatedTime * Convert_From_seconds(ComponentData.TransientControl.TimeStepUnits)), "0.00000E+00")
                        ModelErrorMessage = ModelErrorMessage & " at time = " & DisplayTime & " " & ComponentData.TransientControl.TimeStepUnits & ")"
                    End If
                    ' Copies the assembled text into the returned variable, since this case builds
                    ' in ModelErrorMessage rather than ErrorMessage.
                    ErrorMessage = ModelErrorMessage
                Case SolverErrorEnum.ZERO_FRICTION_SEQUENCE
                    ' Zero-friction pipe sequences leave the flow rate undetermined, so this is
                    ' reported as a setup error rather than a convergence failure.
                    ErrorMessage = "Pipe sequences of zero friction exist, flow rate cannot be calculated."
                ' Any negative code not listed above ends here, including codes added to the enum
                ' without a matching case.
                Case Else
                    ErrorMessage = "Unknown Error."
                    ' WriteLog is called only on this path, so known codes produce no log call
                    ' from this function.
                    WriteLog()
            End Select
        End If
        ' The single return point hands back whichever text was set. This is empty for zero, for
        ' the cancel code, and for any path that assigned nothing.
        Return ErrorMessage
    End Function

End Module
