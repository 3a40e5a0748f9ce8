' Copies a junction's stagnation results onto the pipes attached to it, and includes helpers for
' iteration messages, choke status, junction concentration and demo fluid data.
' TransferJctResultsToPipe takes the junction's pressure, temperature and enthalpy, or those of
' its single open leg, and writes them to the pipe end at that junction. It rebuilds the fluid
' properties and the static state there, and can do the same at the far end and copy the result on
' to the far junction. All routines here read and write shared global arrays: PipeObj, JctObj,
' SolverLegObj and the LocalIteration* arrays. Nothing is passed back through return values.
Imports System.Numerics
Imports DevExpress.Office.Drawing
Imports DevExpress.XtraPrinting.Native.Navigation
Imports System.Math
Imports ParametricDataDotNetStandard

Partial Module SOLVMOD2



    ''' <summary>
    ''' Both pipe ends are set as fluid at rest (Mach 0), so no flow solution is done here. The near
    ''' end gets the junction's stagnation state plus LegCompressorDP. The far end also gets the
    ''' hydrostatic DP. Any STMCALC_ERROR from a property call exits at once, which leaves the pipe
    ''' partly updated and the far junction unchanged.
    ''' </summary>
    Friend Sub TransferJctResultsToPipe(ByRef JctIndexKnown As Int32, ByRef PipeIndex As Int32, ByRef LegCompressorDP As Double, Optional ByRef PropagateToDownJct As Boolean = True, Optional ByRef OnlyDoJctSideOfPipe As Boolean = False)

        Dim Cp2 As Single
        Dim gam2 As Double
        Dim A_sonic2 As Double
        Dim z2 As Double
        Dim pr As Double
        Dim tr As Double
        Dim dTWall(6) As Double
        Dim PipeEndIndex As Int32
        Dim OtherEndPipeIndex As Int32
        Dim OtherJctIndex As Int32

        Dim Sx As Single
        Dim dSx As Single
        Dim x As Single
        Dim dx As Double
        Dim aFactor As Single

        Dim v As Int32
        Dim d As Int32
        Dim JctObj As JunctionCommon

        Dim JctNumberOfLegs As Int32
        Dim SignFlow As Int32
        Dim OtherEndIDX As Int32
        Dim LastPipeIndex As Int32

        Dim LastTempStag As Double
        Dim LastPresStag As Double
        Dim LastEnthalpyStag As Double

        ' The code treats endpoint 1 as the pipe start (section 0, distance 0) and the other
        ' endpoint as its end (last section, full length). OtherEndPoint gives the opposite
        ' endpoint of PipeEndIndex.
        PipeEndIndex = SolveMod.FindPipeEndpoint(PipeIndex, JctIndexKnown)
        OtherJctIndex = GlobalDeclarations.PipeObj(PipeIndex).GetOtherJctIndex(JctIndexKnown)
        OtherEndPipeIndex = OtherEndPoint(PipeEndIndex)

        ' Check to see if there are any open legs leading into this junction  ---  Added 3/27/2014
        JctObj = GlobalDeclarations.JctObj(JctIndexKnown)
        ' A GeneralClosure junction with exactly one open leg takes its state from that leg's pipe
        ' instead of from its own outputs. The loop stops at the first attached pipe whose
        ' PipeClosedBy is empty.
        If JctObj.JctType = JunctionCommon.JunctionType.GeneralClosure And JctObj.NumOpenLegsAtJct = 1 Then
            ' General Closure junction with an attached open leg. Add 1/21/2014
            LastPipeIndex = 0
            JctNumberOfLegs = JctObj.NumberOfPipes
            For SignFlow = 1 To JctNumberOfLegs
                LastPipeIndex = JctObj.PipeIndex(SignFlow)
                ' Check to see if the Pipe is a Open Leg
                If LastPipeIndex > 0 Then
                    ' Only propagate the pressure from the Open Leg
                    If String.IsNullOrEmpty(GlobalDeclarations.PipeObj(LastPipeIndex).PipeClosedBy) = True Then
                        Exit For
                    End If
                End If
            Next SignFlow
            If LastPipeIndex > 0 Then
                ' Despite its name, OtherEndIDX is the open pipe's endpoint that touches this
                ' junction, so the values read are the ones at the shared junction.
                OtherEndIDX = SolveMod.FindPipeEndpoint(LastPipeIndex, JctIndexKnown)
                LastPresStag = GlobalDeclarations.PipeObj(LastPipeIndex).OutputPressureStag(OtherEndIDX)
                LastTempStag = GlobalDeclarations.PipeObj(LastPipeIndex).OutputTemperatureStag(OtherEndIDX)
                LastEnthalpyStag = GlobalDeclarations.PipeObj(LastPipeIndex).OutputEnthalpyStag(OtherEndIDX)
            End If
        Else
            ' Treat like any other legs. Add 1/21/2014
            LastPresStag = GlobalDeclarations.JctObj(JctIndexKnown).OutputPressureStag
            LastTempStag = GlobalDeclarations.JctObj(JctIndexKnown).OutputTemperatureStag
            LastEnthalpyStag = GlobalDeclarations.JctObj(JctIndexKnown).OutputEnthalpyStag
        End If
        JctObj = Nothing

        With GlobalDeclarations.PipeObj(PipeIndex)

            ' The leg compressor rise is added on top of the junction pressure. Example: junction
            ' 100 plus LegCompressorDP 5 gives 105 at this pipe end.
            .OutputPressureStag(PipeEndIndex) = LastPresStag + LegCompressorDP

            ' Temperature priority is the user override first, then ambient for the Convection
            ' model, then the junction value. The far end and the far junction below use the same
            ' order.
            If .UseTemperatureOverride Then
                ' Stagnation temperature is user-specified
                .OutputTemperatureStag(PipeEndIndex) = .TemperatureOverrideRankine
            ElseIf .HeatTransferModel = GlobalDeclarations.HT.Convection Then
                .OutputTemperatureStag(PipeEndIndex) = .AmbientTemperatureDegR
            Else
                .OutputTemperatureStag(PipeEndIndex) = LastTempStag
            End If

            .OutputEnthalpyStag(PipeEndIndex) = LastEnthalpyStag
            ' Mach is forced to zero, so GetPandTStatic is asked for the static state of fluid at
            ' rest.
            .OutputMachNumber(PipeEndIndex) = 0.0#
            ' z2 is loaded with the pipe end's current Z before the property call. Whatever it
            ' holds after the call is stored back as the new Z.
            z2 = .OutputZ(PipeEndIndex)

            Call GetProps_Cp_Gamma_Z_ASonic(PipeIndex, .OutputTemperatureStag(PipeEndIndex), .OutputPressureStag(PipeEndIndex), Cp2, gam2, z2, A_sonic2)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

            .OutputZ(PipeEndIndex) = z2
            .OutputGamma(PipeEndIndex) = gam2
            .OutputASonic(PipeEndIndex) = A_sonic2
            ' Density is computed from the stagnation pressure and temperature, before the static
            ' values are filled in below.
            .OutputRhoStatic(PipeEndIndex) = rho(PipeIndex, .OutputPressureStag(PipeEndIndex), .OutputTemperatureStag(PipeEndIndex), .OutputRg(PipeEndIndex), .OutputZ(PipeEndIndex))
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

            Call GetPandTStatic(PipeIndex, .OutputPressureStag(PipeEndIndex), .OutputTemperatureStag(PipeEndIndex), _
                    .OutputMachNumber(PipeEndIndex), .OutputGamma(PipeEndIndex), .OutputRg(PipeEndIndex), pr, tr, -1.0#)
            .OutputTemperatureStatic(PipeEndIndex) = tr
            .OutputPressureStatic(PipeEndIndex) = pr

            ' Forcing one computational section means the pipe keeps only two mesh points here:
            ' section 0 at distance 0 and section 1 at LengthTotalFeet.
            .NumCompSections = 1

            ' Example: a 250 ft pipe whose known end is endpoint 1 saves at section 0 with
            ' distance 0. If the known end is endpoint 2, it saves at section 1 with distance 250.
            If PipeEndIndex = 1 Then
                v = 0 : aFactor = 0.0#
            Else
                v = .NumCompSections : aFactor = .LengthTotalFeet
            End If

            Select Case .HeatTransferModel
                ' For Convection and the HT.MinHeatTransfer to HT.MaxHeatTransfer range, wall row
                ' 0 holds the limited fluid static temperature and row 6 holds ambient. Rows 1 to
                ' 5 come from dTWall, which is sized 0 to 6. Other models leave PipeWallHT
                ' unchanged.
                Case HT.Convection, HT.MinHeatTransfer To HT.MaxHeatTransfer
                    .PipeWallHT(0, v) = TemperatureLimit(.OutputTemperatureStatic(PipeEndIndex))
                    .PipeWallHT(6, v) = .AmbientTemperatureDegR
                    ' This call also fills x, dx, Sx and dSx, which are passed to
                    ' SaveInternalPipeResults. When the Select does not match, these locals keep
                    ' their default of zero.
                    Call CalcWallTemperatureProfile(PipeIndex, 0.0#, .OutputTemperatureStatic(PipeEndIndex), .OutputPressureStatic(PipeEndIndex), .AmbientTemperatureDegR, dTWall, x, dx, Sx, dSx, True)
                    For d = 1 To 5
                        .PipeWallHT(d, v) = dTWall(d)
                    Next d
            End Select

            'Save results at pipe inlet
            Call SaveInternalPipeResults( _
                    v, _
                    aFactor, _
                    PipeIndex, _
                    0.0#, _
                    .OutputPressureStag(PipeEndIndex), _
                    .OutputTemperatureStag(PipeEndIndex), _
                    .OutputEnthalpyStag(PipeEndIndex), _
                    0.0#, _
                    .OutputTemperatureStatic(PipeEndIndex), _
                    .OutputPressureStatic(PipeEndIndex), _
                    .OutputZ(PipeEndIndex), _
                    0.0#, _
                    0.0#, _
                    x, _
                    Sx, _
                    dSx)

            ' With OnlyDoJctSideOfPipe set, only the junction-side end is refreshed.
            ' ActualPipeResultsSegments is then left unchanged as well.
            If OnlyDoJctSideOfPipe = False Then
                'Normal or closure junction output pressure at downstream end of pipe

                If SolverLegObj(PipeObj(PipeIndex).PipeInWhichLeg).LegType = SolverLegObject.legtypeEnum.legtypeClosed And PropagateToDownJct Then

                    ' This branch is taken only when the pipe's leg is closed and propagation is
                    ' on. CalcPipeDP_Hydro then receives the known endpoint; every other case
                    ' passes 0.
                    .PipeDP_Hydro = CalcPipeDP_Hydro(PipeIndex, PipeEndIndex)

                Else
                    .PipeDP_Hydro = CalcPipeDP_Hydro(PipeIndex, 0)

                End If

                ' The hydrostatic term is added when the known end is endpoint 1 and subtracted
                ' when it is endpoint 2. Example: junction 100, PipeDP_Hydro 2, compressor 5 gives
                ' 107 from endpoint 1, or 103 from endpoint 2.
                If PipeEndIndex = 1 Then
                    .OutputPressureStag(OtherEndPipeIndex) = LastPresStag + .PipeDP_Hydro + LegCompressorDP
                Else
                    .OutputPressureStag(OtherEndPipeIndex) = LastPresStag - .PipeDP_Hydro + LegCompressorDP
                End If

                If .UseTemperatureOverride Then
                    ' Stagnation temperature is user-specified
                    .OutputTemperatureStag(OtherEndPipeIndex) = .TemperatureOverrideRankine
                ElseIf .HeatTransferModel = GlobalDeclarations.HT.Convection Then
                    .OutputTemperatureStag(OtherEndPipeIndex) = .AmbientTemperatureDegR
                Else
                    .OutputTemperatureStag(OtherEndPipeIndex) = LastTempStag ' 3/31/11
                End If

                .OutputEnthalpyStag(OtherEndPipeIndex) = LastEnthalpyStag
                .OutputMachNumber(OtherEndPipeIndex) = 0.0#
                ' The far end repeats the near-end sequence: Z seed, property call, density, then
                ' statics at Mach 0. The same early exits apply on STMCALC_ERROR.
                z2 = .OutputZ(OtherEndPipeIndex)
                Call GetProps_Cp_Gamma_Z_ASonic(PipeIndex, .OutputTemperatureStag(OtherEndPipeIndex), .OutputPressureStag(OtherEndPipeIndex), Cp2, gam2, z2, A_sonic2)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                .OutputZ(OtherEndPipeIndex) = z2
                .OutputGamma(OtherEndPipeIndex) = gam2
                .OutputASonic(OtherEndPipeIndex) = A_sonic2
                .OutputRhoStatic(OtherEndPipeIndex) = rho(PipeIndex, .OutputPressureStag(OtherEndPipeIndex), .OutputTemperatureStag(OtherEndPipeIndex), .OutputRg(OtherEndPipeIndex), .OutputZ(OtherEndPipeIndex))
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                Call GetPandTStatic(PipeIndex, .OutputPressureStag(OtherEndPipeIndex), .OutputTemperatureStag(OtherEndPipeIndex), .OutputMachNumber(OtherEndPipeIndex), .OutputGamma(OtherEndPipeIndex), .OutputRg(OtherEndPipeIndex), pr, tr, -1.0#)
                .OutputTemperatureStatic(OtherEndPipeIndex) = tr
                .OutputPressureStatic(OtherEndPipeIndex) = pr

                ' Endpoint 2 maps to the last section and the full length; any other value maps to
                ' section 0 and distance 0. This mirrors the near-end choice.
                If OtherEndPipeIndex = 2 Then
                    v = .NumCompSections : aFactor = .LengthTotalFeet
                Else
                    v = 0 : aFactor = 0.0#
                End If
                Select Case .HeatTransferModel
                    Case HT.Convection, HT.MinHeatTransfer To HT.MaxHeatTransfer
                        .PipeWallHT(0, v) = TemperatureLimit(.OutputTemperatureStatic(OtherEndPipeIndex))
                        .PipeWallHT(6, v) = .AmbientTemperatureDegR
                        Call CalcWallTemperatureProfile(PipeIndex, 0.0#, .OutputTemperatureStatic(OtherEndPipeIndex), .OutputPressureStatic(OtherEndPipeIndex), .AmbientTemperatureDegR, dTWall, x, dx, Sx, dSx, True)
                        For d = 1 To 5
                            .PipeWallHT(d, v) = dTWall(d)
                        Next d
                End Select
                ' Save results at 2nd (last) MESH point in Pipe segment object
                Call SaveInternalPipeResults(v, aFactor, PipeIndex, 0.0#, .OutputPressureStag(OtherEndPipeIndex), .OutputTemperatureStag(OtherEndPipeIndex), .OutputEnthalpyStag(OtherEndPipeIndex), 0.0#, .OutputTemperatureStatic(OtherEndPipeIndex), .OutputPressureStatic(OtherEndPipeIndex), .OutputZ(OtherEndPipeIndex), 0.0#, 0.0#, x, Sx, dSx)

                ' Records that this pipe's stored results span NumCompSections sections, which is
                ' 1 after this routine.
                ActualPipeResultsSegments(PipeIndex) = PipeObj(PipeIndex).NumCompSections
            End If

        End With

        ' The far junction takes the pressure now held at the pipe's far end. With
        ' OnlyDoJctSideOfPipe set, this call does not refresh that value. Enthalpy is copied from
        ' the source junction unchanged, and temperature follows the same priority as the pipe
        ' ends.
        If PropagateToDownJct Then

            ' Update the output junctions values
            With GlobalDeclarations.JctObj(OtherJctIndex)
                .OutputPressureStag = GlobalDeclarations.PipeObj(PipeIndex).OutputPressureStag(OtherEndPipeIndex)

                If GlobalDeclarations.PipeObj(PipeIndex).UseTemperatureOverride Then

                    ' Stagnation temperature is user-specified on the pipes Input Data Form, 
                    '    so get it from there and use it for the junction stag temp.
                    .OutputTemperatureStag = GlobalDeclarations.PipeObj(PipeIndex).TemperatureOverrideRankine

                ElseIf GlobalDeclarations.PipeObj(PipeIndex).HeatTransferModel = GlobalDeclarations.HT.Convection Then

                    .OutputTemperatureStag = GlobalDeclarations.PipeObj(PipeIndex).AmbientTemperatureDegR

                Else

                    .OutputTemperatureStag = LastTempStag

                End If

                .OutputEnthalpyStag = LastEnthalpyStag

            End With

        End If

    End Sub

    '*******************************************************************
    '*      S E T   L O C A L   I T E R A T I O N   S T R I N G S      *
    '*                                                                 *
    '*        Formats strings for the LocalIterationObj messages       *
    '*                                                                 *
    '*                     Last Modified: 2/03/03                      *
    '*                     Last Modified: 2/14/02                      *
    '*******************************************************************
    '
    Friend Sub SetLocalIterationStrings(ByRef ObjNumber As Int32, ByRef IterProperty As String, ByRef RoutineID As Int32, ByRef LocalError As Double, ByRef LocalTolerance As Double)
        '

        If EXE_Mode And ErrorTrap Then On Error Resume Next

        ' ObjNumber   = Pipe/Bend/Jct index used to error check.
        '               LocalIterationObj stores both Bend/Pipe/Jct things
        '               by setting these equal to -Pipe, -Bend, +Junction
        ' IterProperty = Text variable describing the property
        '                being iterated
        ' IterationID  = Code value for the Iteration Type
        '                for subroutine being called (i.e.   PipeVentMassFlow)
        '                NOTE that Iteration ID #1 is reserved for the Main Iteration algorithim

        ' Local veriable

        Dim i As Int32
        ' StoreIndex stays 0 when no entry matches. That value later means a new slot must be
        ' appended.
        Dim StoreIndex As Int32
        Dim IterationMsg As String

        ' Define string messages for generic ObjNumber input

        StoreIndex = 0
        ' An entry is identified by the pair (ObjNumber, RoutineID), so one object can hold one
        ' message per routine. The search starts at 1, so slot 0 of the arrays is never used.
        For i = 1 To NumLocalIterationStored
            If LocalIterationObj(i) = ObjNumber Then
                If LocalIterationCode(i) = RoutineID Then
                    StoreIndex = i
                    Exit For
                End If
            End If
        Next i
        ' The stored entry is replaced only when the new error is at least as large. Example:
        ' stored 0.5 and new 0.2 exits; new 0.8 overwrites.
        If StoreIndex > 0 Then
            ' Old value is better so exit with no more changes
            If LocalIterationValue(StoreIndex) > LocalError Then Exit Sub
        End If
        ' Start with the object itself and the property being iterated
        IterationMsg = ""
        ' The sign picks the object type: negative for a pipe, positive for a junction. Zero gives
        ' a message with no object prefix.
        If ObjNumber < 0 Then
            IterationMsg = "Pipe " & PipeObj(Abs(ObjNumber)).Number
        ElseIf ObjNumber > 0 Then
            IterationMsg = "Junction " & JctObj(Abs(ObjNumber)).Number
        End If
        IterationMsg = IterationMsg & " " & IterProperty & " calculation"

        ' Add error message about iteration algorithm being used
        If RoutineID < 300 Then
            ' RoutineID below 300 is reported as hitting the iteration limit. 300 and above is
            ' reported as failing to converge.
            IterationMsg = IterationMsg & " exceeded maximum local iteration limit."
        Else
            IterationMsg = IterationMsg & " failed to continue towards convergence."
        End If

        ' Add error and tolerance values if not being used as guess values
        If LocalTolerance > GetSpecialOutputFlags(0, True) Then
            ' Add error and tolerance values if not being used as guess values
            IterationMsg = IterationMsg & " Error value = " & FormatNum(LocalError, 5, 1)
            ' Error and tolerance appear in the text only when the tolerance exceeds the threshold
            ' from GetSpecialOutputFlags(0, True). Both are formatted with FormatNum(value, 5, 1).
            IterationMsg = IterationMsg & ", Tolerance = " & FormatNum(LocalTolerance, 5, 1)
        End If
        IterationMsg = IterationMsg & " (Code #" & RoutineID & ")"

        ' Add message to the LocalIteration list, if necessary
        If StoreIndex = 0 Then
            ' Add new info into the LocalIteration common arrays
            NumLocalIterationStored = NumLocalIterationStored + 1
            ' The five LocalIteration arrays are grown together so one index addresses one
            ' complete entry. ReDim Preserve keeps earlier entries.
            ReDim Preserve LocalIterationMsg(NumLocalIterationStored)
            ReDim Preserve LocalIterationObj(NumLocalIterationStored)
            ReDim Preserve LocalIterationCode(NumLocalIterationStored)
            ReDim Preserve LocalIterationValue(NumLocalIterationStored)
            ReDim Preserve LocalIterationTolerance(NumLocalIterationStored)
            StoreIndex = NumLocalIterationStored
        End If

        ' Whether the slot is new or existing, all five fields are overwritten together so they
        ' stay consistent.
        LocalIterationMsg(StoreIndex) = IterationMsg
        LocalIterationObj(StoreIndex) = ObjNumber
        LocalIterationCode(StoreIndex) = RoutineID
        LocalIterationValue(StoreIndex) = LocalError
        LocalIterationTolerance(StoreIndex) = LocalTolerance

    End Sub

    ''' <summary>
    ''' The arguments are not read. Every call sets the same two global values.
    ''' </summary>
    Friend Sub SetLocalIterationVars(ByRef ControlMode As Int32, ByRef AutoDetect As Int32, Optional ByRef SetDefaults As Boolean = False)

        LocalIterationMode = 2                 ' WAS "ControlMode" - "2" means call all routines that have control industices set to 1.
        AutoDetectLocal = -1                   ' 1 for turning on, -1 for turning off

    End Sub

    Private Sub SetOutFlowGroup(ByRef StartLeg As Int32, ByRef StartJct As Int32, ByRef LegDone() As Int32)
        ' Set the legs on the outflow side as such
        If EXE_Mode Then On Error Resume Next

        ' Only StartLeg itself is given the outflow group here.
        SolverLegObj(StartLeg).FlowGroup = SolverLegObject.leggroupEnum.leggroupOutflow

        ' The leg is flagged in LegDone with -1.
        LegDone(StartLeg) = -1

    End Sub

    ''' <summary>
    ''' Walks the leg's pipes in flow order and sets each pipe's ChokeStatus. A start or end pipe
    ''' index above 0 marks that pipe as regularly choked; all other pipes from the start of the
    ''' walk to the leg's last pipe become unchoked. Example: forward flow, 4 pipes, StartPipeIndex
    ''' 0, and EndPipeIndex at location 3. Locations 1 and 2 become unchoked, 3 becomes choked, and
    ''' the trailing loop sets 4 unchoked.
    ''' </summary>
    Friend Sub SetPipesChokeStatus(ByRef Leg As Int32, StartPipeIndex As Int32, EndPipeIndex As Int32)
        Dim SegOffset As Int32
        Dim PipeIndex As Int32
        Dim FirstPipe As Int32
        Dim LastSegmentOffset As Int32
        Dim StepNum As Int32
        Dim StartLoopPipe As Int32
        Dim EndLoopPipe As Int32

        ' FlowLeg of exactly zero takes the reverse branch. The walk then runs from location
        ' NumPipes down to 1.
        If SolverLegObj(Leg).FlowLeg > 0.0# Then
            ' Forward flow
            LastSegmentOffset = SolverLegObj(Leg).NumPipes
            FirstPipe = 1
            StepNum = 1
        Else
            ' Reverse flow
            LastSegmentOffset = 1
            StepNum = -1
            FirstPipe = SolverLegObj(Leg).NumPipes
        End If

        ' LocationInLeg converts a global pipe index into its position within this leg, which is
        ' what the loops step over.
        If StartPipeIndex > 0 Then
            StartLoopPipe = SolverLegObj(Leg).LocationInLeg(StartPipeIndex)
        Else
            StartLoopPipe = FirstPipe
        End If
        If EndPipeIndex > 0 Then
            EndLoopPipe = SolverLegObj(Leg).LocationInLeg(EndPipeIndex)
        Else
            EndLoopPipe = LastSegmentOffset
        End If


        For SegOffset = StartLoopPipe To EndLoopPipe Step StepNum
            PipeIndex = SolverLegObj(Leg).PipeIndex(SegOffset)

            ' When start and end are the same location, the start test wins. That pipe is then
            ' choked only if StartPipeIndex is above 0.
            If SegOffset = StartLoopPipe Then
                If StartPipeIndex > 0 Then
                    PipeObj(PipeIndex).ChokeStatus = ChokeParams.CHOKED_REGULAR
                Else
                    PipeObj(PipeIndex).ChokeStatus = ChokeParams.UNCHOKED
                End If
            ElseIf SegOffset = EndLoopPipe Then
                If EndPipeIndex > 0 Then
                    PipeObj(PipeIndex).ChokeStatus = ChokeParams.CHOKED_REGULAR

                Else
                    PipeObj(PipeIndex).ChokeStatus = ChokeParams.UNCHOKED
                End If
            Else
                PipeObj(PipeIndex).ChokeStatus = ChokeParams.UNCHOKED
            End If

        Next SegOffset

        ' This loop continues past EndLoopPipe in the same direction to the leg's last location.
        ' It runs zero times when EndLoopPipe already equals LastSegmentOffset.
        For SegOffset = EndLoopPipe + StepNum To LastSegmentOffset Step StepNum
            PipeIndex = SolverLegObj(Leg).PipeIndex(SegOffset)
            PipeObj(PipeIndex).ChokeStatus = ChokeParams.UNCHOKED
        Next SegOffset

    End Sub

    ''' <summary>
    ''' Makes the junction a single pure fluid: every concentration from 1 to NumberOfPureFluids is
    ''' cleared, then nFluid is set to 1. nFluid is expected to fall inside that range.
    ''' </summary>
    Private Sub SetPureJctConcentration(ByRef JctIndex As Int32, ByRef nFluid As Int32)
        Dim NumFluid As Int32

        With GlobalDeclarations.JctObj(JctIndex)
            For NumFluid = 1 To NumberOfPureFluids
                .OutputConc(NumFluid) = 0.0#
            Next NumFluid
            .OutputConc(nFluid) = 1.0#
        End With

    End Sub

    '============================================================================================================
    '       S E T   U P   D E M O   F L U I D   P R O P E R T I E S   F O R   O P T I O N S   2
    '============================================================================================================
    Friend Sub SetupDemoFluidProps()

        '   This routine sets up the fluid properties for Demo option 2 - 100% Air at a constant Z of 0.7

        Dim NumFluid As Int32

        ' Only slot 1 of the property arrays is filled, so the demo runs with exactly one fluid.
        NumFluid = 1        '     Since this is the only fluid

        With ComponentData.SystemData.ProjectFluid(NumFluid)
            .FluidName = "Air at Z = 0.7 (fixed for Demo Option #2)" : .Z = 0.7 : .PcUnits = "None" : .TcUnits = "None" : .AcentricFactor = 0.0#
            ' Rg is the constant divided by the molecular weight. Example: 1.9858532979618 / 28.97
            ' ≈ 0.06855.
            .MolecularWeight = 28.97 : Mw_Prop(NumFluid) = .MolecularWeight : Rg_Prop(NumFluid) = 1.9858532979618 / Mw_Prop(NumFluid)
            .MaxTemp = 1000.0 : .MinTemp = -200.0 : .TemperatureUnits = "deg. R"
        End With
        With ComponentData.SystemData
            ' The system is switched to the constant-Z state model with Z 0.7, matching the fluid
            ' record, and to the reference enthalpy model.
            .CompressibilityFactorUser = 0.7 : .StateModel = StateModelEnum.StateModelZConstant
            .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelReference
        End With

        ' Critical temperature and pressure are zeroed.
        Tc_Prop(NumFluid) = 0.0 : Pc_Prop(NumFluid) = 0.0

        TRef_Prop(NumFluid) = 540.0 : HRef_Prop(NumFluid) = 197.83 : Temp_Prop(NumFluid) = 4   ' Flag to not use the temp/flow param
        ' Each con array is ReDim'd to indices 0 to 4 before it is filled, since the assignments
        ' below write all five slots. Unused higher coefficients are zero.
        ReDim cp_Prop(NumFluid).con(4)
        cp_Prop(NumFluid).con(0) = 0.23878 : cp_Prop(NumFluid).con(1) = 0.000015376 : cp_Prop(NumFluid).con(2) = 0.0 : cp_Prop(NumFluid).con(3) = 0.0 : cp_Prop(NumFluid).con(4) = 0.0
        cp_Prop(NumFluid).Number = 1
        ReDim mu_Prop(NumFluid).con(4)
        ' Viscosity uses three nonzero coefficients, while cp and thermal conductivity use two.
        mu_Prop(NumFluid).con(0) = 1.069593E-05 : mu_Prop(NumFluid).con(1) = 2.265983E-08 : mu_Prop(NumFluid).con(2) = -1.802516E-11 : mu_Prop(NumFluid).con(3) = 0.0 : mu_Prop(NumFluid).con(4) = 0.0
        mu_Prop(NumFluid).Number = 2
        ReDim kt_Prop(NumFluid).con(4)
        kt_Prop(NumFluid).con(0) = 0.013395 : kt_Prop(NumFluid).con(1) = 0.00001954 : kt_Prop(NumFluid).con(2) = 0.0 : kt_Prop(NumFluid).con(3) = 0.0 : kt_Prop(NumFluid).con(4) = 0.0
        kt_Prop(NumFluid).Number = 1

    End Sub


End Module
