Partial Module SOLVMOD2

#Region "Module Level Variables"
  Private cp_Prop() As FluidData
  Private mu_Prop() As FluidData
  Private kt_Prop() As FluidData
  Private h_Prop() As TabularData
  Private rho_Prop() As TabularData
#End Region

#Region "ARROW Solver Routines"
#Region "Reynolds Number Calculations"

  ''' <summary>
  ''' Calculates the "exact" reynolds number, including properties.
  ''' </summary>
  ''' <param name="FlowInput">Should be mass or volumetric flow rate in solver units.</param>
  ''' <param name="T1">Degrees absolute (KELVIN or RANKINE)</param>
  ''' <param name="P1">PSIA or Pa (absolute)</param>
  ''' <param name="TMeanSupplied">If true, no need to calculate mean fluid temperature.</param>
  ''' <param name="PropsAvailable">If true, use the property values passed into this method (assuming mean fluid conditions are being used) otherwise, retrieve properties at (T1, P1) and calculate external film flows.</param>
  ''' <param name="rho_local">If properties not available, then it must be calculated. If properties are available, set this variable to the local fluid density.</param>
  ''' <param name="gamma_Local">If properties are not available, then supply a value, otherwise use local value which corresponds to rho_local</param>
  ''' <param name="a_Local">If properties are not available, then supply a value, otherwise use local value which corresponds to rho_local</param>
  ''' <param name="Mu1">Used to return the value of viscosity used to calculate the reynold's number</param>
  ''' <returns>Reynolds Number</returns>
  Friend Function Re_Arrow(ByRef Pipe As Integer, ByVal FlowInput As Double, ByRef T1 As Double, ByRef P1 As Double, Optional ByRef TMeanSupplied As Boolean = False, Optional ByRef PropsAvailable As Boolean = False, Optional ByRef rho_local As Double = 0 _
                         , Optional ByRef gamma_Local As Double = 0, Optional ByRef a_Local As Double = 0, Optional ByRef Mu1 As Double = 0) As Single
    'SELF CONTAINED ROUTINE FOR RETURNING BASIC REYNOLDS NUMBER USING ARROW'S PIPEFLOW ALGORITHM.
    Dim FlowMag As Double = Math.Abs(FlowInput)
    Dim PipeObjData As Pipe_Cls
    Dim Z_1 As Double
    Dim Rg1 As Double
    Dim Cp1 As Single
    Dim TStag_Sol As Double
    Dim VGiven As Double
    Dim MachGiven As Double
    Dim Re As Single


    'SEE IF WE HAVE AN INPUT AVAILABLE VIA THE CALLING ROUTINE
    If TMeanSupplied = True And PropsAvailable = True Then

      'In this case, we assume that we are extracting reynolds number from the global variables.

    Else


      'CALCULATE REYNOLDS NUMBER USING FLOW AND DENSITY

      If UseFilmReynolds = False Or (
               (PipeObj(Pipe).HeatTransferModel <> GlobalDeclarations.HT.Convection And
                PipeObj(Pipe).HeatTransferModel <> GlobalDeclarations.HT.Convection_HeatFlux And
                PipeObj(Pipe).HeatTransferModel <> GlobalDeclarations.HT.Convection_HeatTrace And
                PipeObj(Pipe).HeatTransferModel <> GlobalDeclarations.HT.BuriedPipe _
               ) _
             ) _
      Or TMeanSupplied = True Then
        'VISCOSITY EVALUATED AT SUPPLIED CONDITIONS
        Mu1 = mu(Pipe, T1, P1)

      Else
        'Evaluate viscosity at the local through-flow temperature... ignoring ANY mean temperature information.
        PipeObjData = PipeObj(Pipe)

        Rg1 = PipeObjData.OutputRg(1)
        Z_1 = PipeObjData.OutputZ(1)
        If PropsAvailable = False Then
          ''GET THE PROPERTIES AT UPSTREAM CONDITIONS IF THE PROPERTIES ARE NOT AS OF YET KNOWN.
          GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, Cp1, gamma_Local, Z_1, a_Local, False, 0, 0, 0, 0, False, False)
          ' Exiting here returns 0 as the Reynolds number and leaves Mu1 as it was.
          If SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function
          rho_local = rho(Pipe, T1, P1, Rg1, Z_1)

          If SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function

        End If
        ' Velocity is mass flow / (rho * area) and Mach is velocity / sonic speed. For example,
        ' flow 1, rho 2 and area 0.5 give V = 1, and with a = 1000 that is Mach 0.001. rho_local
        ' and a_Local must be non-zero when PropsAvailable is True.
        VGiven = FlowMag / rho_local / PipeObjData.Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
        MachGiven = VGiven / a_Local
        TStag_Sol = TStag(Pipe, T1, P1, MachGiven, gamma_Local, Rg1, -1)
        PipeObjData = Nothing

        ' In this film branch viscosity is taken at the stagnation temperature from the local Mach
        ' number, not at T1.
        Mu1 = mu(Pipe, TStag_Sol, P1)
        If SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function
      End If

    End If

    'OK, NOW SOLVE FOR REYNOLDS NUMBER
    With PipeObj(Pipe)
      ' Re = |flow| * D / (A * mu), using the same reduced diameter and area as the velocity
      ' above. For example, flow 2, D 0.5, A 0.196 and mu 1E-5 give about 510000. When both flags
      ' are True, Mu1 comes from the caller and must be non-zero.
      Re = Math.Abs((FlowMag) * .IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / (.Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * Mu1))

    End With

    Return Re
  End Function

#End Region

#Region "Update Spray Jcts"
  Friend Sub UpdateSprayJcts_Arrow()
    'THIS SUBROUTINE SHOULD BE CALLED WHENEVER THE MODEL IS SOLVED.
    Dim JctObjectData As JunctionCommon
    Dim UpstreamPipeIndex As Integer
    Dim UpstreamPipeEndpoint As Integer
    Dim DichargePress As Single
    Dim PSpray As Single
    Dim legcounter As Integer
    Dim TotFlowIn As Single
    Dim FlowLegActual As Single
    Dim LegNum As Integer
    Dim KFactorPipe As Integer
    Dim FlowOut As Double
    Dim SonicVelocity As Double
    Dim UpstreamGamma As Double
    Dim UpstreamZ As Double
    Dim FilmDataSetIDNo As Integer
    Dim xvalueActual As Single
    Dim yvalueActual As Single
    Dim TypeString As String

    Dim LegCS As Integer
    Dim CvKv_ValueInSolUnits As Single
    Dim UpstreamStagPress As Double
    Dim UpstreamStagTemp As Double
    Dim DensityRatio As Single
    Dim RhoRatioActual As Single
    Dim NumSprayOrReliefValves As Integer

    'First,  CHECK TO SEE IF THERE ARE ANY SPRAY JUNCTIONS WITHIN THE SYSTEM
    NumSprayOrReliefValves = ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.ComponentType_Spray) +
             ComponentData.NumberOfComponentTypes(ComponentData.ComponentTypeEnum.ComponentType_ReliefValve)
    ' With no spray or relief valve junctions the loop is skipped entirely.
    If NumSprayOrReliefValves = 0 Then Exit Sub

    '************************************************************************************************************************************************
    'IF WE GET HERE, THEN THERE IS AT LEAST ONE SPRAY OR RELIEF VALVE JUNCTION WITHIN THE SYSTEM, AND WE NEED TO UPDATE ITS PARMETERS
    '************************************************************************************************************************************************

    For JctNum As Integer = 1 To MaxJctIndex
      'CYCLE BY ALL JUNCTIONS... LOOKING FOR SPRAY OR RELIEF VALVE DEVICES
      JctObjectData = JctObj(JctNum)

      ' These are found for every junction before its type is checked.
      UpstreamPipeIndex = JctObjectData.GetFirstOpenUpstreamPipeIndex(False)
      UpstreamPipeEndpoint = SolveMod.FindPipeEndpoint(UpstreamPipeIndex, JctNum)

      If JctObjectData.JctType = ComponentData.ComponentTypeEnum.ComponentType_Spray Then
        'INITIALIZE TO THE FALSE CONDITION, AND LATER DETERMINE IF SPRAY JCT IS CHOKING (IF IT IS OPEN CORRECTLY)
        JctObjectData.JSpray.IsChoked = False
        ' IsChoked is cleared first, so a closed spray junction always reports not choked.
        If SprayJctIsOpen(JctNum) Then
          'GET THE STAGNATION CONDITIONS UPSTREAM OF THE SPRAY JUNCTION
          UpstreamGamma = GetGammaAtSprayJct(JctNum)
          UpstreamZ = GetZAtSprayJct(JctNum)
          ' For gamma 1.4 this is 1.2^3.5, about 1.89. Gamma must differ from 1.
          SonicVelocity = ((UpstreamGamma + 1) / 2) ^ (UpstreamGamma / (UpstreamGamma - 1))
          ' With more than one open leg the junction's stagnation state is used; otherwise the
          ' upstream pipe end is used.
          If JctObjectData.NumOpenLegsAtJct > 1 Then
            UpstreamStagPress = JctObjectData.OutputPressureStag
            UpstreamStagTemp = JctObjectData.OutputTemperatureStag
          Else
            UpstreamStagPress = PipeObj(UpstreamPipeIndex).OutputPressureStag(UpstreamPipeEndpoint)
            UpstreamStagTemp = PipeObj(UpstreamPipeIndex).OutputTemperatureStag(UpstreamPipeEndpoint)
          End If

          'GET NET FLOW INTO THE SPRAY JUNCTION
          TotFlowIn = -SolveMod.NetFlowIntoJunction(JctNum, 1)

          If JctObjectData.JSpray.IsChoked = False Then

            If JctObjectData.JSpray.LossType = 0 Then
              PipeIndexAndEndPointForJctKFactor(UpstreamPipeIndex, JctNum, KFactorPipe, UpstreamPipeEndpoint)

              CvKv_ValueInSolUnits = FindKFactorOrifice(JctNum, TotFlowIn, KFactorPipe)
              ' R = K / (2 * rho * A^2) times a fixed factor. For example, K 2, rho 0.1 and A 0.5
              ' give 40 before the factor. A non-positive K falls back to R = 1.0.
              If CvKv_ValueInSolUnits > 0 Then
                'K FACTOR IS ACTUALLY A CV OR KV VALUE
                JctObjectData.JSpray.RSpray = CvKv_ValueInSolUnits / (2 * DensityFromPT(UpstreamPipeIndex, UpstreamPipeEndpoint) * PipeObj(UpstreamPipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolver) ^ 2) * 2.158399718807119E-04
              Else
                'USE A DEFAULT RESISTANCE OF 1.0
                JctObjectData.JSpray.RSpray = 1.0
              End If

              ' The design factor is applied only when more than one leg is open.
              If JctObjectData.NumOpenLegsAtJct > 1 Then
                JctObjectData.JSpray.RSpray *= JctObj(JctNum).DesignFactor
              End If

            ElseIf JctObjectData.JSpray.LossType = 3 Then
              'JCT LOSS TYPE IS CHEMPAK OR CURVE FIT DATA

              'DETERMINE NET FLOW OUT OF THE UPSTREAM PIPE LEG
              FlowLegActual = 0.0
              LegCS = JctObjectData.NumLegsAtJct
              For legcounter = 1 To LegCS
                LegNum = JctObjectData.LegsAtJctSigned(legcounter)
                ' A leg whose stored sign matches its flow sign counts as leaving. For example, 3
                ' leaving and 5 entering sum to -2, which becomes 2 below.
                If Math.Sign(LegNum) = Math.Sign(SolveMod.SolverLegObj(Math.Abs(LegNum)).FlowLeg) Then
                  'FLOW LEG IS DEFINED AS LEAVING THE JCT
                  LegNum = Math.Abs(LegNum)
                  FlowLegActual = FlowLegActual + Math.Abs(SolveMod.SolverLegObj(LegNum).FlowLeg)

                Else
                  'FLOW LEG IS DEFINED AS ENTERING THE JCT
                  LegNum = Math.Abs(LegNum)
                  FlowLegActual = FlowLegActual - Math.Abs(SolveMod.SolverLegObj(LegNum).FlowLeg)

                End If
              Next legcounter
              FlowLegActual = Math.Abs(FlowLegActual)

              With JctObjectData.JSpray

                'GET THE VELOCITY OR DENSITY AT THE JUNCTION
                If .FlowType = ComponentData.KFactorRadioEnum.radRho Then
                  'GET DENSITY ACTUAL AT THE JUNCTION
                  RhoRatioActual = GetRhoAtSprayJct(JctNum)
                Else
                  'INITIALIZE VELOCITY AT 1.0 BECAUSE OUR RESISTANCE WILL ALREADY CONTAIN THIS INFORMATION.
                  RhoRatioActual = 1.0
                End If

                If .CurveFitType = ComponentData.KFactorTypeEnum.GenericCurveFit Then
                  'Dataset based on coefficient / regression values

                  If FlowLegActual = 0.0 Then
                    ' Zero net flow marks the resistance as -1.0 instead of evaluating Q^(N - 2)
                    ' at Q = 0.
                    .RSpray = -1.0

                  ElseIf FlowLegActual = 0.0 And SolveMod.JctConstant(JctNum, 2) = 0.0 Then
                    .RSpray = 1.0

                  Else

                    .RSpray = 0.0
                    DensityRatio = JctObj(JctNum).RefDensityRatio(GetRhoAtSprayJct(JctNum))

                    'Because we have a variable denstiy ration (relative to ambient temperature)
                    'and a constant prududed as part of our JctConstants (from curve fit regression)
                    'We MUST, in this instance, include Rho as a variable within our K factor

                    'PER PAGE 5.A.13.1, we calcualte k using(rho1/rho2)*A(i), where rho2 refers to ambient density.  However, it appears
                    ' that Chempak represents this as A(i)*(rho1/rho2)^i, which results in this first IF condition for exponent = 0
                    For N As Integer = 0 To 4
                      If .FlowType = ComponentData.KFactorRadioEnum.radVelocity Then
                        'GET RESISTANCE BASED ON VELOCITY
                        .RSpray = .RSpray + SolveMod.JctConstant(JctNum, N) / DensityRatio ^ N * DensityRatio * FlowLegActual ^ (N - 2)

                      Else
                        'GET RESISTANCE BASED ON DENSITY

                        .RSpray = .RSpray + SolveMod.JctConstant(JctNum, N) * DensityRatio / RhoRatioActual ^ N * FlowLegActual ^ (N - 2)
                      End If
                    Next N

                    'MAKE SURE K IS POSITIVE
                    If .RSpray <= 0.0 Then .RSpray = 1.0
                  End If

                  If JctObj(JctNum).NumOpenLegsAtJct > 1 Then
                    .RSpray *= JctObj(JctNum).DesignFactor
                  End If

                ElseIf .CurveFitType = ComponentData.KFactorTypeEnum.UseCurveFitData Then
                  'GET KFACTOR FROM RAW DATA table (X,Y) Curve

                  'INITIALIZE SAFETY FACTOR TO APPLY TO CURVE-FIT DATA

                  DichargePress = 1.0
                  ' With radRho, x is flow divided by junction density; otherwise x is the flow
                  ' itself.
                  xvalueActual = FlowLegActual / RhoRatioActual

                  'FIND THE DATASET WITH THE USER SPECIFIED NAME.. DUE TO OVERLOADING FUNCTION BELOW, IT WILL RETURN THE K FACTOR ALREADY IN SOLVER UNITS!

                  FilmDataSetIDNo = ComponentData.RawDataManager.GetDataSetIndex(JctObj(JctNum).RawDataFileName)
                  ' A dataset index of zero or below means the named dataset was not found, and
                  ' RSpray becomes -1.0.
                  If FilmDataSetIDNo > 0 Then
                    'WE HAVE A VALID DATASET

                    'ALL VALUES STORED IN SOLVER UNITS
                    DensityRatio = JctObj(JctNum).RefDensityRatio(GetRhoAtSprayJct(JctNum))
                    If .FlowType = ComponentData.KFactorRadioEnum.radVelocity Then
                      ' In velocity form the lookup abscissa is divided by the density ratio and
                      ' the result is multiplied by it.
                      yvalueActual = ComponentData.RawDataManager(FilmDataSetIDNo).GetInterpolatedValueSolverUnits(xvalueActual / DensityRatio, 1, True, 0, False, False, False) * DensityRatio

                    Else
                      yvalueActual = ComponentData.RawDataManager(FilmDataSetIDNo).GetInterpolatedValueSolverUnits(xvalueActual, 1, True, 0, False, False, False) * DensityRatio

                    End If

                    TypeString = ComponentData.RawDataManager(FilmDataSetIDNo).YUnits(1)
                    If IsUnitsInFamily(UnitsFamilyEnum.Resistance, TypeString) = True Then yvalueActual *= DichargePress

                    If FlowLegActual <> 0 Then
                      ' Converts the curve value to resistance by dividing by Q^2. For example, y
                      ' = 12 and Q = 2 give R = 3.
                      .RSpray = yvalueActual / FlowLegActual ^ 2

                      'MAKE sure DESIGN FACTOR IS APPLIED
                      If JctObj(JctNum).NumOpenLegsAtJct > 1 Then
                        .RSpray *= JctObj(JctNum).DesignFactor
                      End If


                    Else
                      .RSpray = -1.0
                    End If
                  Else
                    .RSpray = -1.0

                  End If
                End If
              End With

            End If

            'CALCULATE PRESSURE DROP ACROSS THE POSITIVE JUNCTION(S)
            If (JctObj(JctNum).NumOpenLegsAtJct = 1) Then
              ' Pressure difference is upstream stagnation pressure minus exit pressure, taken
              ' from the pipe end for one open leg and from the junction otherwise.
              PSpray = PipeObj(UpstreamPipeIndex).OutputPressureStag(UpstreamPipeEndpoint) - SolveMod.P_Exit(JctNum)

            Else
              PSpray = JctObj(JctNum).OutputPressureStag - SolveMod.P_Exit(JctNum)

            End If

            If PSpray <> 0 And JctObj(JctNum).JSpray.RSpray > 0 Then
              ' This inverts dp = R*Q*|Q|, so the sign of the flow follows the sign of the
              ' pressure difference. For example, dp = 12 and R = 3 give flow 2, and dp = -12
              ' gives -2. A non-positive RSpray gives zero flow.
              JctObj(JctNum).JSpray.FlowOut = Math.Sign(PSpray) * Math.Sqrt(Math.Abs(PSpray / JctObj(JctNum).JSpray.RSpray))

            Else
              JctObj(JctNum).JSpray.FlowOut = 0

            End If

          End If

          'CHECKS WHETHER WE ARE ACTUALLY CHOKING A CV OR KV JUNCTION
          If (JctObj(JctNum).CdASolver(False) > 0) Then

            'CASE OF FLOW INTO ATMOSPHERE
            If (UpstreamStagPress >= SolveMod.P_Exit(JctNum)) Then

              'CALCULATE CHOKED FLOW THROUGH THE JUNCTION
              FlowOut = JctObj(JctNum).CdASolver(False) * UpstreamStagPress * MachFunction(1.0, UpstreamGamma, UpstreamZ, JctObj(JctNum).OutputRg) / Math.Sqrt(Math.Abs(UpstreamStagTemp))

              'SEE IF JUNCTION IS CHOKED.. IF SO, SET FLOWS SUCH THAT THE SOLUTION MATRIX KNOWS WHO IS CHOKED... AND WHO IS NOT!
              If (Math.Abs(JctObj(JctNum).JSpray.FlowOut) > 0.995 * FlowOut) Then
                'VALVE IS CHOKED
                JctObj(JctNum).JSpray.IsChoked = True
                JctObj(JctNum).JSpray.RSpray = UpstreamStagPress / FlowOut
                JctObj(JctNum).JSpray.FlowOut = FlowOut

              End If

              'CASE OF FLOW THROUGH SONIC NOZZLE OR THROTTLE BODY
            ElseIf (SolveMod.P_Exit(JctNum) > UpstreamStagPress) Then

              ' When exit pressure is above upstream stagnation pressure, exit pressure drives the
              ' choked limit and the junction's own stagnation temperature is used.
              FlowOut = JctObj(JctNum).CdASolver(False) * SolveMod.P_Exit(JctNum) * MachFunction(1.0, UpstreamGamma, UpstreamZ, JctObj(JctNum).OutputRg) / CommonNumbers.Sqrt(Math.Abs(JctObj(JctNum).OutputTemperatureStag))

              'SEE IF JUNCTION IS CHOKED.. IF SO, SET FLOWS SUCH THAT THE SOLUTION MATRIX KNOWS WHO IS CHOKED... AND WHO IS NOT!
              If (Math.Abs(JctObj(JctNum).JSpray.FlowOut) > 0.995 * FlowOut) Then
                'VALVE IS CHOKED
                JctObj(JctNum).JSpray.IsChoked = True
                JctObj(JctNum).JSpray.RSpray = SolveMod.P_Exit(JctNum) / FlowOut
                JctObj(JctNum).JSpray.FlowOut = FlowOut

              End If

            End If

          Else
            'SPRAY PRESSURE IS IRRELEVANT BECAUSE WE ARE NOT CHOKED...
            JctObj(JctNum).JSpray.IsChoked = False

          End If

        End If

      ElseIf JctObjectData.JctType = ComponentData.ComponentTypeEnum.ComponentType_ReliefValve Then

        'SET CHOKE TO FALSE UNTIL WE MATHEMATICALLY DETERMINE THE CHOKED STATUS
        JctObjectData.JReliefValve.IsChoked = False

        'GET THE STAGNATION CONDITIONS UPSTREAM OF THE RELIEF VALVE JUNCTION
        If SolveMod.ReliefValveType(JctNum) = 3 And JctObj(JctNum).GetJctState() = GlobalDeclarations.jctstatusEnum.jctstatusOpen Then
          'GET THE STAGNATION CONDITIONS UPSTREAM OF THE SPRAY JUNCTION
          UpstreamGamma = GetGammaAtSprayJct(JctNum)
          UpstreamZ = GetZAtSprayJct(JctNum)
          SonicVelocity = ((UpstreamGamma + 1) / 2) ^ (UpstreamGamma / (UpstreamGamma - 1))
          If JctObjectData.NumOpenLegsAtJct > 1 Then
            UpstreamStagPress = JctObjectData.OutputPressureStag
            UpstreamStagTemp = JctObjectData.OutputTemperatureStag
          Else
            UpstreamStagPress = PipeObj(UpstreamPipeIndex).OutputPressureStag(UpstreamPipeEndpoint)
            UpstreamStagTemp = PipeObj(UpstreamPipeIndex).OutputTemperatureStag(UpstreamPipeEndpoint)
          End If

          'GET NET FLOW INTO THE SPRAY JUNCTION
          TotFlowIn = -SolveMod.NetFlowIntoJunction(JctNum, 1)

          If JctObjectData.JReliefValve.IsChoked = False Then

            If JctObjectData.JReliefValve.LossType = 0 Or JctObjectData.JReliefValve.LossType = 7 Or JctObjectData.JReliefValve.LossType = 5 Or JctObjectData.JReliefValve.LossType = 8 Then
              'K FACTOR CALCULATED FROM CV OR KV FLOW COEFFICIENT
              CvKv_ValueInSolUnits = K_From_Cv_Or_Kv_Arrow(JctNum, PipeObj(UpstreamPipeIndex).OutputFlowPipe)

              If CvKv_ValueInSolUnits > 0 Then
                'K FACTOR IS ACTUALLY A CV OR KV VALUE
                JctObjectData.JReliefValve.RSpray = CvKv_ValueInSolUnits / (2 * DensityFromPT(UpstreamPipeIndex, UpstreamPipeEndpoint) * PipeObj(UpstreamPipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolver) ^ 2) * 2.158399718807119E-04
              Else
                'USE A DEFAULT RESISTANCE OF 1.0
                JctObjectData.JReliefValve.RSpray = 1.0
              End If

              If JctObjectData.NumOpenLegsAtJct > 1 Then
                JctObjectData.JReliefValve.RSpray *= JctObj(JctNum).DesignFactor
              End If

            ElseIf JctObjectData.JReliefValve.LossType = 1 Then
              'USER SELCTED RELIEF VALVE LOSS Type=1,BASED ON CV OR KV AND CALCULATED AUTOMATICALLY BY REQUEST OF CUSTOMER
              'COMPLETELY CONSISTENT WITH THE METHOD USED BY SPRAY JUNCTION OF THE SAME TYPE
              If Math.Abs(PipeObj(UpstreamPipeIndex).OutputFlowPipe) <> 0 Then
                ' Uses the first junction constant as K, with 1.0 when the upstream pipe carries
                ' no flow.
                JctObjectData.JReliefValve.RSpray = SolveMod.JctConstant(JctNum, 0) / (2 * DensityFromPT(UpstreamPipeIndex, UpstreamPipeEndpoint) * PipeObj(UpstreamPipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolver) ^ 2) * 2.158399718807119E-04
              Else
                JctObjectData.JReliefValve.RSpray = 1.0
              End If
              If JctObjectData.NumOpenLegsAtJct > 1 Then
                JctObjectData.JReliefValve.RSpray = JctObjectData.JReliefValve.RSpray * JctObj(JctNum).DesignFactor
              End If

            ElseIf JctObjectData.JReliefValve.LossType = 12 Then
              'USER DEFINED KFACTOR OR ORIFICE WITH Corrected Reynolds NumberS

              PipeIndexAndEndPointForJctKFactor(UpstreamPipeIndex, JctNum, KFactorPipe, UpstreamPipeEndpoint)
              ' Here the returned value is a K factor and TotFlowIn is a corrected Reynolds
              ' number. This branch applies no design factor.
              CvKv_ValueInSolUnits = FindKFactorOrifice(JctNum, TotFlowIn, KFactorPipe)

              'IN CASES OF USER SPECIFIED KFACTOR OR ORIFICE...
              '...CvKv_ValueInSolUnits actually represents the K Factor.
              '...TotFlowIn actually represents the corrected Reynold's number

              If CvKv_ValueInSolUnits > 0 Then
                JctObjectData.JReliefValve.RSpray = CvKv_ValueInSolUnits / (2 * DensityFromPT(UpstreamPipeIndex, UpstreamPipeEndpoint) * PipeObj(UpstreamPipeIndex).Area(GlobalDeclarations.diaChangeEnum.diaSolver) ^ 2) * 2.158399718807119E-04
              Else
                'USE A DEFAULT RESISTANCE OF 1.0
                JctObjectData.JReliefValve.RSpray = 1.0
              End If

            ElseIf JctObjectData.JReliefValve.LossType = 3 Then
              'JCT LOSS TYPE IS CHEMPAK OR CURVE FIT DATA

              'DETERMINE NET FLOW OUT OF THE UPSTREAM PIPE LEG
              FlowLegActual = 0.0
              LegCS = JctObjectData.NumLegsAtJct
              For legcounter = 1 To LegCS
                LegNum = JctObjectData.LegsAtJctSigned(legcounter)
                If Math.Sign(LegNum) = Math.Sign(SolveMod.SolverLegObj(Math.Abs(LegNum)).FlowLeg) Then
                  'FLOW LEG IS DEFINED AS LEAVING THE JCT
                  LegNum = Math.Abs(LegNum)
                  FlowLegActual = FlowLegActual + Math.Abs(SolveMod.SolverLegObj(LegNum).FlowLeg)

                Else
                  'FLOW LEG IS DEFINED AS ENTERING THE JCT
                  LegNum = Math.Abs(LegNum)
                  FlowLegActual = FlowLegActual - Math.Abs(SolveMod.SolverLegObj(LegNum).FlowLeg)

                End If
              Next legcounter
              FlowLegActual = Math.Abs(FlowLegActual)

              With JctObjectData.JReliefValve

                'GET THE VELOCITY OR DENSITY AT THE JUNCTION
                If .FlowType = ComponentData.KFactorRadioEnum.radRho Then
                  'GET DENSITY ACTUAL AT THE JUNCTION
                  RhoRatioActual = GetRhoAtSprayJct(JctNum)
                Else
                  'INITIALIZE VELOCITY AT 1.0 BECAUSE OUR RESISTANCE WILL ALREADY CONTAIN THIS INFORMATION.
                  RhoRatioActual = 1.0
                End If

                If .CurveFitType = ComponentData.KFactorTypeEnum.GenericCurveFit Then
                  'Dataset based on coefficient / regression values

                  If FlowLegActual = 0.0 Then
                    .RSpray = -1.0

                  ElseIf FlowLegActual = 0.0 And SolveMod.JctConstant(JctNum, 2) = 0.0 Then
                    .RSpray = 1.0

                  Else

                    .RSpray = 0.0
                    DensityRatio = JctObj(JctNum).RefDensityRatio(GetRhoAtSprayJct(JctNum))

                    'Because we have a variable denstiy ration (relative to ambient temperature)
                    'and a constant prududed as part of our JctConstants (from curve fit regression)
                    'We MUST, in this instance, include Rho as a variable within our K factor

                    'PER PAGE 5.A.13.1, we calcualte k using(rho1/rho2)*A(i), where rho2 refers to ambient density.  However, it appears
                    ' that Chempak represents this as A(i)*(rho1/rho2)^i, which results in this first IF condition for exponent = 0
                    For N As Integer = 0 To 4
                      If .FlowType = ComponentData.KFactorRadioEnum.radVelocity Then
                        'GET RESISTANCE BASED ON VELOCITY
                        .RSpray = .RSpray + SolveMod.JctConstant(JctNum, N) / DensityRatio ^ N * DensityRatio / RhoRatioActual ^ N * FlowLegActual ^ (N - 2)

                      Else
                        'GET RESISTANCE BASED ON DENSITY

                        .RSpray = .RSpray + SolveMod.JctConstant(JctNum, N) * DensityRatio / RhoRatioActual ^ N * FlowLegActual ^ (N - 2)
                      End If
                    Next N

                    'MAKE SURE K IS POSITIVE
                    If .RSpray <= 0.0 Then .RSpray = 1.0
                  End If

                  If JctObj(JctNum).NumOpenLegsAtJct > 1 Then
                    .RSpray *= JctObj(JctNum).DesignFactor
                  End If

                ElseIf .CurveFitType = ComponentData.KFactorTypeEnum.UseCurveFitData Then
                  'GET KFACTOR FROM RAW DATA table (X,Y) Curve

                  'INITIALIZE SAFETY FACTOR TO APPLY TO CURVE-FIT DATA

                  DichargePress = 1.0
                  xvalueActual = FlowLegActual / RhoRatioActual

                  'FIND THE DATASET WITH THE USER SPECIFIED NAME.. DUE TO OVERLOADING FUNCTION BELOW, IT WILL RETURN THE K FACTOR ALREADY IN SOLVER UNITS!

                  FilmDataSetIDNo = ComponentData.RawDataManager.GetDataSetIndex(JctObj(JctNum).RawDataFileName)
                  If FilmDataSetIDNo > 0 Then
                    'WE HAVE A VALID DATASET

                    'ALL VALUES STORED IN SOLVER UNITS
                    DensityRatio = JctObj(JctNum).RefDensityRatio(GetRhoAtSprayJct(JctNum))
                    If .FlowType = ComponentData.KFactorRadioEnum.radVelocity Then
                      yvalueActual = ComponentData.RawDataManager(FilmDataSetIDNo).GetInterpolatedValueSolverUnits(xvalueActual / DensityRatio, 1, True, 0, False, False, False) * DensityRatio

                    Else
                      yvalueActual = ComponentData.RawDataManager(FilmDataSetIDNo).GetInterpolatedValueSolverUnits(xvalueActual, 1, True, 0, False, False, False) * DensityRatio

                    End If

                    TypeString = ComponentData.RawDataManager(FilmDataSetIDNo).YUnits(1)
                    If IsUnitsInFamily(UnitsFamilyEnum.Resistance, TypeString) = True Then yvalueActual *= DichargePress

                    If FlowLegActual <> 0 Then
                      .RSpray = yvalueActual / FlowLegActual ^ 2

                      'MAKE sure DESIGN FACTOR IS APPLIED
                      If JctObj(JctNum).NumOpenLegsAtJct > 1 Then
                        .RSpray *= JctObj(JctNum).DesignFactor
                      End If


                    Else
                      .RSpray = -1.0
                    End If
                  Else
                    .RSpray = -1.0

                  End If
                End If
              End With

            End If

            'CALCULATE PRESSURE DROP ACROSS THE POSITIVE JUNCTION(S)
            If (JctObj(JctNum).NumOpenLegsAtJct = 1) Then
              PSpray = PipeObj(UpstreamPipeIndex).OutputPressureStag(UpstreamPipeEndpoint) - SolveMod.P_Exit(JctNum)

            Else
              PSpray = JctObj(JctNum).OutputPressureStag - SolveMod.P_Exit(JctNum)

            End If

            ' A non-positive resistance, including the -1.0 set for zero flow or a missing
            ' dataset, gives zero valve flow and resets RSpray to 0.1.
            If PSpray <> 0 And JctObjectData.JReliefValve.RSpray > 0 Then
              JctObjectData.JReliefValve.MDotSpray = Math.Sign(PSpray) * Math.Sqrt(Math.Abs(PSpray / JctObjectData.JReliefValve.RSpray))

            Else
              JctObjectData.JReliefValve.MDotSpray = 0.0
              JctObjectData.JReliefValve.RSpray = 0.1

            End If

          End If


          'CHECKS WHETHER WE ARE ACTUALLY CHOKING A CV OR KV JUNCTION
          If (JctObj(JctNum).CdASolver(False) > 0) Or JctObjectData.JReliefValve.LossType = 0 Or JctObjectData.JReliefValve.LossType = 7 Or JctObjectData.JReliefValve.LossType = 5 Or JctObjectData.JReliefValve.LossType = 8 Then

            'CASE OF FLOW INTO ATMOSPHERE
            If (UpstreamStagPress >= SolveMod.P_Exit(JctNum)) Then

              'CALCULATE CHOKED FLOW THROUGH THE JUNCTION
              If JctObjectData.JReliefValve.LossType = 0 Or JctObjectData.JReliefValve.LossType = 7 Or JctObjectData.JReliefValve.LossType = 5 Or JctObjectData.JReliefValve.LossType = 8 Then
                With PipeObj(UpstreamPipeIndex)
                  ' Gamma, Z, Rg and Mach come from the upstream pipe end, not from the junction
                  ' values used on the CdA path.
                  FlowOut = SonicFlowWithCvKv(JctNum, UpstreamPipeIndex, UpstreamStagTemp, UpstreamStagPress, .OutputGamma(UpstreamPipeEndpoint), .OutputZ(UpstreamPipeEndpoint), .OutputRg(UpstreamPipeEndpoint), .OutputMachNumber(UpstreamPipeEndpoint))
                End With
              Else
                FlowOut = JctObj(JctNum).CdASolver(False) * UpstreamStagPress * MachFunction(1.0, UpstreamGamma, UpstreamZ, JctObj(JctNum).OutputRg) / Math.Sqrt(Math.Abs(UpstreamStagTemp))
              End If

              'SEE IF JUNCTION IS CHOKED.. IF SO, SET FLOWS SUCH THAT THE SOLUTION MATRIX KNOWS WHO IS CHOKED... AND WHO IS NOT!
              If (Math.Abs(JctObjectData.JReliefValve.MDotSpray) > 0.995 * FlowOut) Then
                'VALVE IS CHOKED
                JctObjectData.JReliefValve.IsChoked = True
                JctObjectData.JReliefValve.RSpray = UpstreamStagPress / FlowOut
                JctObjectData.JReliefValve.MDotSpray = FlowOut

              End If

              'CASE OF FLOW THROUGH SONIC NOZZLE OR THROTTLE BODY
            ElseIf (SolveMod.P_Exit(JctNum) > UpstreamStagPress) Then

              If JctObjectData.JReliefValve.LossType = 0 Or JctObjectData.JReliefValve.LossType = 7 Or JctObjectData.JReliefValve.LossType = 5 Or JctObjectData.JReliefValve.LossType = 8 Then
                With PipeObj(UpstreamPipeIndex)
                  ' Exit pressure is passed in place of upstream stagnation pressure for the
                  ' reverse-pressure case.
                  FlowOut = SonicFlowWithCvKv(JctNum, UpstreamPipeIndex, UpstreamStagTemp, SolveMod.P_Exit(JctNum), .OutputGamma(UpstreamPipeEndpoint), .OutputZ(UpstreamPipeEndpoint), .OutputRg(UpstreamPipeEndpoint), .OutputMachNumber(UpstreamPipeEndpoint))
                End With
              Else
                FlowOut = JctObj(JctNum).CdASolver(False) * SolveMod.P_Exit(JctNum) * MachFunction(1.0, UpstreamGamma, UpstreamZ, JctObj(JctNum).OutputRg) / Math.Sqrt(Math.Abs(JctObj(JctNum).OutputTemperatureStag))
              End If

              'SEE IF JUNCTION IS CHOKED.. IF SO, SET FLOWS SUCH THAT THE SOLUTION MATRIX KNOWS WHO IS CHOKED... AND WHO IS NOT!
              If (Math.Abs(JctObjectData.JReliefValve.MDotSpray) > 0.995 * FlowOut) Then
                'VALVE IS CHOKED
                JctObjectData.JReliefValve.IsChoked = True
                JctObjectData.JReliefValve.RSpray = SolveMod.P_Exit(JctNum) / FlowOut
                JctObjectData.JReliefValve.MDotSpray = FlowOut

              End If

            End If

          Else
            'RELIEF VALVE PRESSURE IS IRRELEVANT BECAUSE WE ARE NOT CHOKED...
            JctObjectData.JReliefValve.IsChoked = False

          End If
        End If

      End If
      ' The local reference is released each pass, and JctObjectData is reassigned at the top of
      ' the next pass.
      JctObjectData = Nothing

    Next JctNum

  End Sub

#End Region

#End Region

#Region "Z Entropy and R Gas"

  ''' <summary>
  ''' Updates the Rg and Z variables for Standard Temperature and Pressure
  ''' </summary>
  ''' <param name="Index">Junction or pipe index number (based upon ObjType)</param>
  ''' <param name="ObjType">Chooses between Pipe and Junction object</param>
  ''' <remarks>Routine is used during estimation calculations</remarks>
  Friend Sub UpdateSTPConditions(ByVal Index As Int16, ByVal ObjType As ComponentData.objtypesEnum)
    '***************************************************************************************
    'This Subroutine will update the Rg and Z values for standard temperature and pressure
    'directly from the fluid properties database.
    'The values, corrected for proper units are stored in the following variables:
    '  Units_Mod.STP_DENSITY
    '  Units_Mod.NORMAL_DENSITY
    '***************************************************************************************

    Dim RgEstimate As Double
    Dim Z_Estimate As Single

    Dim Index_J As Integer


    'BEGIN UPDATING THE VARIABLES
    'GET THE RG AT STP... ASSUMES CONSTANT.
    If ObjType = ComponentData.objtypesEnum.objtypePipe Then
      ' Rg is read once from pipe station 1 or from the junction and reused for both densities.
      RgEstimate = PipeObj(Index).OutputRg(1)
    Else
      RgEstimate = JctObj(Index).OutputRg
    End If

    'SET THIS FLAG SO we do not limit the tP request during the estimate of the compressibility factor (Z_estimate)
    'WE WANT THIS CALCULATION to do extrapolation.
    SolveMod.IgnoreTpLimits = True

    ' Database sources not listed here leave STP_DENSITY and NORMAL_DENSITY unchanged.
    Select Case ComponentData.SystemData.DatabaseSource

      Case DatabaseSourceEnum.Custom_DataTables_XLSX, DatabaseSourceEnum.Custom_DataTables
        Index_J = 1
        Z_Estimate = Z_Fluid(Index_J, STP_PRESSURE, STP_TEMPERATURE, 1.0, True)
        ' Density is P / T / (Z * Rg) divided by a fixed factor. For example, P = 100, T = 500, Z
        ' = 1 and Rg = 0.1 give 2, and dividing by 5.40395 gives about 0.370.
        STP_DENSITY = STP_PRESSURE / STP_TEMPERATURE / (Z_Estimate * RgEstimate) / 5.40395279239963
        Index_J = 1
        Z_Estimate = Z_Fluid(Index_J, STP_PRESSURE, 491.67, 1.0, True)
        If SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then GoTo LineLabel
        ' NORMAL_DENSITY uses the same pressure and Rg, with the temperature replaced by 491.67 on
        ' the same absolute scale.
        NORMAL_DENSITY = STP_PRESSURE / 491.67 / (Z_Estimate * RgEstimate) / 5.40395279239963

      Case DatabaseSourceEnum.CHEMPACK
        Index_J = 1
        Z_Estimate = Z_Fluid(Index_J, STP_PRESSURE, STP_TEMPERATURE, 1.0, True)
        STP_DENSITY = STP_PRESSURE / STP_TEMPERATURE / (Z_Estimate * RgEstimate) / 5.40395279239963


        Index_J = 1
        Z_Estimate = Z_Fluid(Index_J, STP_PRESSURE, 491.67, 1.0, True)
        If SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then GoTo LineLabel
        NORMAL_DENSITY = STP_PRESSURE / 491.67 / (Z_Estimate * RgEstimate) / 5.40395279239963


      Case DatabaseSourceEnum.NISTRefProp
        ' The array spans indices 0 to MaxComps, so the copies below take MaxComps + 1 entries.
        Dim Fluid_pj() As Double = New Double(RefProp.MaxComps) {} 'The Fluid Compositions Array for Upstream Pipe

        'GET THE UPSTREAM FLUID COMPOSITIONS
        If ObjType = ComponentData.objtypesEnum.objtypePipe Then
          'GET THE UPSTREAM PIPE COMPOSITION FOR LATER PROPERTY CALLS
          If Not IsNothing(PipeObj(Index).FluidComposition) Then Array.Copy(PipeObj(Index).FluidComposition, Fluid_pj, RefProp.MaxComps + 1)
        Else
          'GET THE UPSTREAM PIPE COMPOSITION FOR LATER PROPERTY CALLS
          If Not IsNothing(JctObj(Index).FluidComposition) Then Array.Copy(JctObj(Index).FluidComposition, Fluid_pj, RefProp.MaxComps + 1)
        End If


        ' With an invalid composition both densities are set to 0.5, no property calls are made,
        ' and the jump still resets IgnoreTpLimits.
        If Not RefProp.IsCompositionValid(Fluid_pj) Then
          STP_DENSITY = 0.5
          NORMAL_DENSITY = 0.5
          GoTo LineLabel ' skip if composition not valid yet
        End If

        ' CSng narrows the RefProp Z to Single before it enters the density formula.
        Z_Estimate = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Z,
                                                     STP_PRESSURE, STP_TEMPERATURE,
                                                     Fluid_pj, 1, False, False, ""))

        STP_DENSITY = STP_PRESSURE / STP_TEMPERATURE / (Z_Estimate * RgEstimate) / 5.40395279239963


        Z_Estimate = CSng(RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Z,
                                                     STP_PRESSURE, 491.67,
                                                     Fluid_pj, 1, False, False, ""))

        NORMAL_DENSITY = STP_PRESSURE / 491.67 / (Z_Estimate * RgEstimate) / 5.40395279239963

    End Select

LineLabel:
    'RESET THE FLAG TO NORMAL OPERATION MODE
    SolveMod.IgnoreTpLimits = False
  End Sub

#End Region

#Region "Solver Mod Mod"

  ''' <summary>
  ''' Arguments are pressure then temperature, the reverse of the (T, P) order used by mu and rho
  ''' above.
  ''' </summary>
  Friend Function Z(ByVal Pipe As Int16, ByVal P1 As Double, ByVal T1 As Double, Optional ByRef Z_Start As Double = 1.0) As Double
    Dim Chempak_Index As Short
    Dim Chempak_Error As Int16
    Dim result_Renamed As Double


    ' Z_Start is ByRef, so a zero passed in also becomes 1.0 in the caller's variable.
    If Z_Start = 0.0 Then Z_Start = 1.0

    'update pressure and temperature variables to the database limits.
    P1 = PressureLimit(P1)
    T1 = SolveMod.TemperatureLimit(T1)

    Select Case ComponentData.SystemData.DatabaseSource
      Case DatabaseSourceEnum.Custom_DataTables_XLSX
        Chempak_Index = 1
        result_Renamed = Z_Fluid(Chempak_Index, P1, T1, Z_Start, False)

      Case DatabaseSourceEnum.Custom_DataTables
        Chempak_Index = 1
        result_Renamed = Z_Fluid(Chempak_Index, P1, T1, Z_Start, False)

      Case DatabaseSourceEnum.CHEMPACK
        Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
        result_Renamed = Chempak.AFTGetChempakPropertyPT(8, P1, T1, 0, Chempak_Error, 0, True, 1)
        ' Any Chempak error or non-positive result falls back to Z = 1.0.
        If Chempak_Error > 0 Then
          'UNABLE TO SOLVE Z, JUST SET AT 1.0
          result_Renamed = 1.0

        ElseIf result_Renamed <= 0.0 Then
          'FORCE Z TO BE THE DEFAULT VALUE OF 1.0
          result_Renamed = 1.0

        End If

      Case DatabaseSourceEnum.NISTRefProp

        'if we have only one pure fluid and no mixing value routine, then use the single component basis function
        If Pipe < 1 Then Pipe = 1
        ' For mixtures this calls UpdateSTPConditions, which rewrites STP_DENSITY and
        ' NORMAL_DENSITY and leaves SolveMod.IgnoreTpLimits False on return, even if a caller had
        ' set it True.
        If SolveMod.NumberOfPureFluids > 1 Then
          UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)

        End If

        ' Uses the composition of the pipe index after it is raised to at least 1.
        result_Renamed = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Z, P1, T1, PipeObj(Pipe).FluidComposition, 1, False, False, "")


    End Select

    'FORCE A SMALL POSITIVE VALUE OF Z IF NONE WAS FOUND
    If result_Renamed <= 0.0 Then result_Renamed = 0.01
    Return result_Renamed
  End Function

#End Region

End Module
