Imports CodeBase.CompareTools
Imports MatLibArrow11


Partial Module SolveMod

   Private Const LEFT_TO_RIGHT As Integer = 1
   Private Const RIGHT_TO_LEFT As Integer = 2
   Private Const NEITHER As Integer = 4
   Friend LocalIterationMode As Integer
   Friend AutoDetectLocal As Integer
   ''' <summary>
   ''' Also the Reynolds number boundary shared by CheckPipeReNumber and CheckLamNonNewtMessages.
   ''' Below it a pipe gets the low warning; at or above it, the laminar check applies.
   ''' </summary>
   Friend Const AutoDetectMultiplier As Double = 100.0
   Friend Const AutoDetectCount As Integer = 20
   Friend Const ITER_STORE_CONTINUE As Integer = 2
   Friend NumLocalIterationStored As Integer
   Friend LocalIterationMsg() As String
   Friend LocalIterationObj() As Integer
   Friend LocalIterationCode() As Integer
   Friend LocalIterationValue() As Single
   Friend LocalIterationTolerance() As Single
   Private LastDisplayTime As Single 'This is in clock ticks from windows... same units that GetExecutionTime uses
   Private FlowAtEqnJct() As Single
   'Change in data type from double to float does not apply to this group
   Private Pressure_Tol_Factor_Abs, Flow_Tol_Factor_Abs As Single
   Friend Enthalpy_Tol_Factor_Abs As Single
   Private AbsFlowTolerance As Single
   Private RelFlowTolerance As Single
   Private AbsPressureTolerance As Single
   Private RelPressureTolerance As Single
   Friend AbsTemperatureEnthalpyTolerance As Single
   Friend RelTemperatureEnthalpyTolerance As Single
   Friend AbsConcentrationTolerance As Single
   Friend RelConcentrationTolerance As Single
   'Change in data type from double to float DOES apply to the set below here
   Friend P_Exit() As Single
   Private SpecialJctsInModel As Boolean
   Friend Temperature_InFlowPipe() As Double
   Friend Concentration_BranchInFlow(,) As Double
   Friend OldConcentration() As Double
   Private C_System(,) As Double
   Friend Mw_Prop() As Single
   Friend Rg_Prop() As Single
   Friend Tc_Prop() As Single
   Friend Pc_Prop() As Single
   Friend HRef_Prop() As Single
   Friend TRef_Prop() As Single
   Friend CubicEOS_mFactor As Double
   Friend CubicEOS_Sigma As Double
   Friend CubicEOS_Epsilon As Double
   Friend CubicEOS_Omega As Double
   Friend CubicEOS_Psi As Double
   Friend CubicEOS_PsiOverOmega As Double
   Friend Temp_Prop() As Integer
   Private RefTemp() As Single
   Private RefEnthalpy() As Single
   Private MaxTemperatureLimit, MinTemperatureLimit As Double 'maximum and min temp allowed by cubic eos
   Friend MaxPressureLimit, MinPressureLimit As Double
   Friend IgnoreTPLimits As Boolean
    Friend JctFluidSource() As Boolean

    Friend History() As HistoryInfo
   Friend SolverError As SolverErrorEnum
   Friend SolverErrorObjID As Integer
   Friend RunCompleteFlag As Integer
   Friend RunTerminatedTimeStep As Integer 'timestep in which a terminated run was determined.
   Friend RunTerminatedTime As Single 'transient time at which a terminated run was terminated.
   Friend G As Single
   Friend DT_In(), DT_Out() As Single
   Friend KPipe_In(), KPipe_Out() As Single
   Friend DP_In(), DP_Out() As Single
   Friend DH_In(), DH_Out() As Single
   Friend HistoryNumber As Integer
   Friend JctIndexFromRow() As Integer
   Friend PipeIndexFromRow() As Integer
   Friend PipeTagArray() As Integer
   Friend JctTagArray() As Integer
   Private maxIter As Integer
   ''' <summary>
   ''' Short caps the equation count at 32767.
   ''' </summary>
   Private NEQNS As Short
   'The below deals with the diameter of the pipe at the junctions between the pipes
   ' When the pipes are the same diameters then JctConstant will be dimensioned as
   ' NumPipes-1,(MatrixRows).
   Private diameter() As Double
   Friend JctConstant(,) As Single 'for legs with diff diameters.. 1st dim
    'is jct index. 2D is the row
   ''' <summary>
   ''' Maps equation number 1..NEQNS to junction index. JacobianOffDiag takes columns from
   ''' JctEqnNumber, so both mappings must agree for row k and column k to mean the same junction.
   ''' </summary>
   Private JctNumOfEqn() As Integer
   Friend KLJ_UpJctFlowPositive() As Single
   Friend KLJ_UpJctFlowNegative() As Single
   Friend KLJ_DownJctFlowPositive() As Single
   Friend KLJ_DownJctFlowNegative() As Single
   Private UserRelax As Integer
   Private FlowRelax As Single
   Private PressureRelax As Single
   Friend StartDateAndTime As String
   Private VersionRunForArchive As String
   Friend ProtectCheckTime As Single
   Private Exec_Time As Single  'time of execution from triflow
   Private TotalOptimizationCalls As Integer
   Friend TotalPIterations, TotalTHIterations As Integer
   Friend TotalCIterations As Integer
   Friend TotalFlowIterations As Integer
   Friend MaxPipeResultsSegments As Long
   Friend ActualPipeResultsSegments() As Long 'this array of ints gives, for each pipe, the total number of segments in the pipe
   Friend InternalPipeResults(,) As PipeResultsType 'dims are pipeindex, segment index (pipeobj.Internal...)
   Friend InternalPipeResults_Resound(,) As PipeResultsType 'dims are pipeindex, segment index (pipeobj.Internal...)

   Friend SegmentLength As Single
   Private NumSpecialValveChange As Integer
   Private SpecialValveChange() As String
   Private JctAlreadyChecked() As Integer
   Private NumToppingJcts As Integer
   Private ToppingJctIndex() As Integer
   Private SetToppingJctIndex() As Integer
   Private SetToppingPres() As Double
   Friend SolverCancelFlag As Boolean
   Friend ErrorTrap As Boolean
   Friend CurrentOptimizationStatus As Integer
   'used to show warning message once on multi-scenario's screen
   Friend MultiScenarioOutputWarningExists As Boolean

   Friend Const JCON As Double = 25036.849038259825
   Friend Const pCon As Double = 0.0002158399718807119
   Friend Const RCON As Double = 5.40395279239963
   Friend Const CV_TO_CdA As Double = 0.00018279880617578758
   Friend ActualMethodSelected As Integer
   Friend Const CP_PRESSURE_UNITS As String = "Pascals"
   Friend Const CP_TEMPERATURE_UNITS As String = "deg. K"
   Friend Const CP_DENSITY_UNITS As String = "kg/m3"
   Friend Const CP_ENTHALPY_UNITS As String = "kJ/kg"
   Friend Const CP_ENTROPY_UNITS As String = "kJ/kg-K"
   Friend Const CP_SPECHEAT_P_UNITS As String = "kJ/kg-K"
   Friend Const CP_VISCOSITY_UNITS As String = "kg/sec-m"
   Friend Const CP_CONDUCTIVITY_UNITS As String = "W/m-K"

    ' The below are for chempak
   Friend CP_HighTemp As Single
   Friend CP_LowTemp As Single
   Friend CP_HighPressure As Single
   Friend CP_LowPressure As Single
   Friend UpdateChempakEveryCall As Boolean
   Friend CP_ErrorValue As Single
   Friend NumberOfPureFluids As Integer
   Friend PureFluidNameAlias() As String
   Friend PureFluidNames() As String
   Friend PureFluidIR() As Long
   Friend MassFractionHolder() As Single
   Friend MoleFractionHolder() As Single
   Friend SpecialBalanceConcentration() As Boolean
   'Power on a Bingham Pump is based on the dimension of hte inlet pipe,
   ' The following are the top/bottom portions
   Friend Const UPSTREAM As Integer = 1
   Friend Const DOWNSTREAM As Integer = 2
   Friend Const BOTH As Integer = 3
   Friend ConductivityObj As InsulationMaterialThermal
   Friend numErrorTraps As Integer
    'the below set stores the last flow change when the flow relaxation is lowered
    'so it can be reset when the solver is run again..
    Private LowestRelFlowChange As Single
    Private LowestAbsFlowChange As Single
    Private NumIterationsSinceFlowChangeLowered As Integer
    Friend GAFailed As Boolean
    'SolverFailed is used to determine solver failure levels as follows:
    ' 1 -- Solver failed. Results available
    ' 2 -- Solver ran with critical errors, but results should be available to an extent
    '                      if user desires
    ' 3 -- Slver failed with results for critcal portion of run so no results. Solver
    '      should cancel run automatically
    Friend SolverFailed As Integer
    Friend UserStopGA As Boolean
    Friend NumSolverLegObjs As Integer
    Friend SolverLegObj() As SolverLegObject
    Private NumLegsBeingChecked As Integer
    Private LegsBeingChecked() As Integer
    Private LegCheckedStartJctIndex() As Integer
    Private NumSolverLoopObjs As Integer
    Private SolverLoopObj() As Loop_Cls
    ''' <summary>
    ''' One MatLibA11 instance is created when the module loads and is shared by every routine in
    ''' it.
    ''' </summary>
    Friend MatLibTest As New MatLibA11
    Private BatchFlagPrintOutput As Boolean
    Private BatchFlagSaveOutputFile As Boolean
    Public BatchFlagExportOutput As Boolean
    Private BatchFlagSavePDFFile As Boolean
    Friend BatchFlagConvertFiles As Boolean
    Friend BatchFlagDebugCreateCheckpointFiles As Boolean
    Friend BatchFlagDebugRunFromCheckpointFiles As Boolean
    Public BatchFlagJSONExport As Boolean
    Friend BatchJSONObject As Compare_Export

   ''' <summary>
   ''' Exec_Time is in the same clock-tick units as LastDisplayTime.
   ''' </summary>
   Friend Function GetExecutionTime() As Single
      Return Exec_Time
   End Function

    Friend AllPipesIsothermal As Boolean
    Friend FlowRateMinAllowed As Double
    Friend NumEventMessagesAllJcts As Integer
    Private EventsExist As Boolean
    Friend UseOutputFileOnly As Boolean = True
    Friend EventMessagesByTimeList As List(Of String) = New List(Of String)
    Friend EventJctNumberByTimeList As List(Of Integer) = New List(Of Integer)
    Friend EventMessagesActualTimeList As List(Of Single) = New List(Of Single)

    Private TransientStartTimeSeconds As Single
    Private TransientStopTimeSeconds As Single
    Friend AllowExtrapolation As Boolean 'if true you will allow junctions at the end to be extrapolated
    Private DeltaTime As Single
    Private StartTimeStep As Integer
    Friend TransientSolverError As SolverErrorEnum
    Friend TransientSolverErrorObjID As Integer
   'Next several are used to further help diagnose why the solver failed
    Private NumTransientIterations As Integer
    Private NumFiniteTanks As Integer
    Friend BatchErrorArrayString As String
    Friend BatchErrorArray() As String
    Friend NumBatchErrorArray As Integer

   Friend MSOutputExists As Boolean

   'Data for multiscenario outputs
   Private MSPipeOutput As MultiScenarioOutput
   Private MSJctOutput As MultiScenarioOutput
   Private MSPumpSumOutput As MultiScenarioOutput
   Private MSValveSumOutput As MultiScenarioOutput
   Private MSHexSumOutput As MultiScenarioOutput
   Private MSTankSumOutput As MultiScenarioOutput
   Friend MSOptPipeOutput As MultiScenarioOutput
   Private MSSlurryOutput As MultiScenarioOutput
   Private MSOutputNumScenarios As Integer
   Private MSOutputScenarioIndex() As Integer
   Private MSOutputScenarioColor() As Color
   Private MSOutputTransFileIndex() As Integer
   Private MSOutputMsgManager() As MessageMgr
   Private MSOutputTransFile() As TransientOutputFile

   Friend OutputDataFromArchive As Boolean
   Private NonConvergedFlowSolutionFound As Boolean
    Private NumTriesToFindNonConvergedFlowSolution As Integer
    Private FlowRelaxLoweredVal As Single
    Private FlowTolLoweredVal As Single

   '*** 1. DICTIONARY TO REMEMBER TANK LOCATION AND ASSOCIATED FLAG FOR TANK OVERFLOW ***'
   Private TankOverflowDict As Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Returns the current multiScenarioValve sum output object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property GetMSValveSumOutput() As MultiScenarioOutput
        Get
            ' Returns Nothing once ClearMSOutputParams has run and before new output is built.
            Return MSValveSumOutput
        End Get
    End Property

   '*******************  END DICTIONARY FOR TANK OVERFLOW  *******************'

   ''' <summary>
   ''' Part 1 of routine to archive general info
   ''' </summary>
   ''' <param name="DataType"></param>
   ''' <param name="LocalStringBuilder">String builder used to add data to archive</param>
   ''' <remarks></remarks>
   Friend Sub ArchiveGeneralInfo(ByRef DataType As Integer, ByVal LocalStringBuilder As Text.StringBuilder)
      Dim i As Integer

      ' The builder is cleared first, so each call yields exactly one record and drops whatever
      ' the caller left in it. A DataType other than 1, 2, 3 or 7 returns it empty.
      LocalStringBuilder.Clear()
      Select Case DataType
         Case 1 ' General Results
            LocalStringBuilder.Append(SolveMod.StartDateAndTime)
            ' Real values go through CDecimalWrite while counts use ToSTR alone.
            LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Exec_Time)))
            LocalStringBuilder.Append("," & ToSTR(FORMOutput.WarningLevel))
            LocalStringBuilder.Append("," & ToSTR(TotalPIterations))
            LocalStringBuilder.Append("," & ToSTR(TotalTHIterations))
            LocalStringBuilder.Append("," & ToSTR(TotalFlowIterations))
            LocalStringBuilder.Append("," & ToSTR(TotalCIterations))
            LocalStringBuilder.Append("," & ToSTR(TotalOptimizationCalls))
            LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FlowRelaxLoweredVal)))
            LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(FlowTolLoweredVal)))
            ' The record is comma separated, so the free-text version string goes through
            ' RemoveFluidComma rather than being appended directly.
            LocalStringBuilder.Append("," & CommonStrings.RemoveFluidComma(VersionRunForArchive, "", True))
         Case 2 ' Writes Number of spec change valves and also writes each of those valves names.
            LocalStringBuilder.Append(ToSTR(NumSpecialValveChange))
            For i = 1 To NumSpecialValveChange
               ' Each valve name is preceded by its length so a reader can take the name by
               ' character count even if it holds a comma. Example: two valves "V1" and "Gate"
               ' give "2,2,V1,4,Gate", and a count of zero gives just "0".
               LocalStringBuilder.Append("," & CStr(SpecialValveChange(i).Length))
               LocalStringBuilder.Append("," & SpecialValveChange(i))
            Next i
         Case 3 'CostOptimization Summary data
            ' With no optimization the type 3 record stays empty rather than holding zero counts.
            If OptimizationData.OptimizeLevel > 0 Then
               LocalStringBuilder.Append(ToSTR(Optimization_Mod.GetNumDesignVariables()))
               LocalStringBuilder.Append("," & ToSTR(Optimization_Mod.GetNumConstraints()))
               If Not UnitsExist(CostSettings.UserCostUnits) Then
                  Call SetOutputCostUnits(-1, 0)
               End If
               'Had to set costunits so that getobjvalue sets the cost value properly
               LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(Optimization_Mod.GetObjectiveValue(1, False))))
               LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(OptimizationData.ObjScaleFactor)))
               LocalStringBuilder.Append("," & CommonNumbers.CBooleanWrite(InitialObjectiveFeasible))
               LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(ToSTR(InitialObjectiveValue)))
            End If
         Case 7
            ' These three fields are written with ToString, not ToSTR. The time still goes through
            ' CDecimalWrite like the other real values.
            LocalStringBuilder.Append(RunCompleteFlag.ToString())
            LocalStringBuilder.Append("," & RunTerminatedTimeStep.ToString())
            LocalStringBuilder.Append("," & CommonNumbers.CDecimalWrite(RunTerminatedTime.ToString()))
      End Select

   End Sub

   ''' <summary>
   ''' Checks the status of the solver to see if a cancellation command was given by
   ''' End user or another action (see SolverCancelFlag for an example)
   ''' </summary>
   ''' <returns>Returns 0 if this occurs, ether SolverCancelFlag is raised or there is a 
   ''' SolverError of CANCEL_SOLVER.&nbsp; The first is used for normal runs and the second
   ''' for stopping during optimization (regardless whether true batch mode or not).</returns>
   ''' <remarks>This is mostly called during the solver but also called in the form manager</remarks>
   Friend Function CancelSolver() As Integer

      'First determine if a cancel signal was given either
      CancelSolver = 0
      ' SolverCancelFlag is tested before the progress form, so it wins even when no form exists.
      ' Every cancel path returns -1, and 0 means keep solving.
      If SolverCancelFlag Then
         SolverError = SolverErrorEnum.CANCEL_SOLVER
         CancelSolver = -1
      ElseIf SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT Then
         CancelSolver = -1
      ElseIf Not FORMSolutionProgress Is Nothing Then
         If FORMSolutionProgress.Cancelled Then
            SolverError = SolverErrorEnum.CANCEL_SOLVER
            CancelSolver = -1
         ElseIf FORMSolutionProgress.Paused Then
            ' The elapsed-time stopwatch is stopped for the pause so the wait is not counted in
            ' the run time. It is restarted below only on resume.
            SolverTimeElapsed.Stop()
            ' While paused, this loop keeps pumping Windows messages so the progress form can
            ' still take a resume or a cancel. It ends only when Paused is cleared or
            ' SolverCancelFlag is raised, and the solver does not advance meanwhile.
            Do Until FORMSolutionProgress.Paused = False Or SolverCancelFlag
               Application.DoEvents()
            Loop
            ' A cancel raised during the pause leaves the stopwatch stopped. It reports the cancel
            ' the same way as a cancel raised before the pause.
            If SolverCancelFlag Then
               SolverError = SolverErrorEnum.CANCEL_SOLVER
               CancelSolver = -1
            Else
               SolverTimeElapsed.Start()
            End If
         End If 'If FORMSolutionProgress.Cancelled Then
      End If
   End Function

   ''' <summary>
   ''' Gives information on the J matrix.. this is only called upon error so it is ok to
   ''' use referenced variables by DevExpress
   ''' </summary>
   ''' <param name="DF">Matrix of derivatives used in J matrix</param>
   ''' <param name="FVctr">Vector of derivatives of F (or in other notation, F-prime)</param>
   ''' <remarks>
   ''' For Visual Studio
   ''' Writing to the clipboard from inside the IDE is SLOW.  If you are looking over a long
   ''' running execution there may be a simple fix to increase speed to manageable time. If
   ''' you are using Visual Studio with Rijistics, make sure to turn off the function
   ''' "Extenstion/Rijistics/Continuous Analysis"
   ''' </remarks>
   Friend Sub dbgPrintDFandFVector(ByRef DF(,) As Double, ByRef FVctr() As Double, Optional ByVal SendToGenDebugFile As Boolean = False)


      ' For TransPPS dev: To print DF and FVector contents to immediate window or to the clipboard

      My.Computer.Clipboard.Clear()
      Dim i, j As Integer
      Dim str1 As String
      Dim OutputToClipboard As String = ""
      ' DF and FVctr are read from index 1 up to NEQNS, so both must be allocated at least that
      ' far.
      For i = 1 To NEQNS
         str1 = ""
         For j = 1 To NEQNS
            str1 = str1 & Format(DF(i, j), "0.00000e+000") & "  "
            ' The tab goes before every value except the first so no row starts with an empty
            ' column.
            If j > 1 Then
               OutputToClipboard = OutputToClipboard & ControlChars.Tab
            End If
            ' The clipboard text is tab separated with full ToSTR values, one row per equation
            ' followed by its F value, so it pastes into a spreadsheet as a grid. The Debug text
            ' is rounded to six significant digits. For NEQNS = 2 each row is "DF(i,1) tab DF(i,2)
            ' tab F(i)".
            OutputToClipboard = OutputToClipboard & ToSTR(DF(i, j))
         Next
         str1 = str1 & " | " & Format(FVctr(i), "0.00000e+000")
         Debug.Print(str1)
         OutputToClipboard = OutputToClipboard & ControlChars.Tab & ToSTR(FVctr(i)) & ControlChars.NewLine
      Next

      ' The text goes either to the debug file or to the clipboard, never both.
      If SendToGenDebugFile Then
         WriteDebugLineToFile(OutputToClipboard, 0, "", 8, 0, False)
      Else
         My.Computer.Clipboard.SetText(OutputToClipboard)
      End If

   End Sub


   ''' <summary>
   ''' Get the number of legs in the solver
   ''' </summary>
   ''' <returns>The number of objects solver thinks of as a leg in the solution matrix</returns>
   ''' <remarks></remarks>
   Friend Function GetNumLegsInSolver() As Integer
      Return NumSolverLegObjs
   End Function

    ''' <summary>
    ''' Print messages onto the debug window to show all diagonal rows with zeros
    ''' in them (which was a relevant debugging activity that will probably come up again)
    ''' </summary>
    ''' <param name="DF">Jacobon matrix</param>
    ''' <remarks></remarks>
    Private Sub dbgPrintMatrixDiagZeros(ByRef DF(,) As Double)

        ' Diagnostic sub to print the row number(s)/pipe number(s) where a diagonal zero is found in the Jacobian Matrix when
        ' using full J*DELTA=F approach.

        Dim MatrixSize As Integer
        Dim i, EqnPipeNum As Integer

        ' Nothing is printed while MatLibTest.UsingMatLib is set.
        If MatLibTest.UsingMatLib Then Exit Sub

        MatrixSize = NEQNS
        i = 1
        Do While i <= MatrixSize

            ' A near-zero test is used rather than exact equality, so tiny diagonal values are
            ' reported too.
            If NearRealNumbers(DF(i, i), 0.0) Then
                EqnPipeNum = JctNumOfEqn(i)
                ' The row is reported by the junction's Number with its index in parentheses, for
                ' example "Row/Eqn = 5 --> J12(3)".
                Debug.Print("Row/Eqn = " & ToSTR(i) & " --> J" & ToSTR(JctObj(EqnPipeNum).Number) & "(" & ToSTR(EqnPipeNum) & ")")

            End If
            i = i + 1

        Loop

    End Sub

    ''' <summary>
    ''' Resets the variables that pertain to output for multiple scenario runs.&nbsp; This is called
    ''' to make sure no inadvertent use from a previous analysis are carried over into the next
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ClearMSOutputParams()

        ' Closing comes first, while the output objects of the previous analysis are still set.
        CloseMSOutputFiles()
        MSOutputNumScenarios = 0
        ' After this GetMSValveSumOutput and the other multi-scenario outputs are Nothing until
        ' they are built again.
        MSPipeOutput = Nothing
        MSJctOutput = Nothing
        MSPumpSumOutput = Nothing
        MSValveSumOutput = Nothing
        MSHexSumOutput = Nothing
        MSOptPipeOutput = Nothing
        MSTankSumOutput = Nothing
        MSTankSumOutput = Nothing
        MSSlurryOutput = Nothing

    End Sub

End Module
