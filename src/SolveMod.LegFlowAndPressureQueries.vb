Option Strict Off
Option Explicit On

Imports DevExpress.XtraVerticalGrid.Rows
Imports PipePhysics
Imports System.Linq
Imports System.Windows.Forms

Partial Module SolveMod

    'Next four Flags are set depending on if we are still processing a batch (any combination of these four options).

#Region "Init model leg flows to a trivial value"
    ''' <summary>
    ''' Seeds a starting flow for every leg of type legtypeDependent or lower whose FlowLeg is still
    ''' 0, so the solver never begins iterating from zero flow in those legs. Legs that already
    ''' carry a flow keep it.
    ''' </summary>
    Private Sub InitializeLegFlows(ByVal CalledDuringTankUpdate As Boolean)
        '---------------------------------------------------------------------------------------------------
        '   Purpose: Initialize model leg flows before starting the iteration cycle in the solver
        '   Inputs:  Pertinent Solver and Component Variables
        '   Outputs: Pertinent Leg variables
        '   Calls:   none
        '   Called By: SolverCycle
        '
        '   Revision History:
        '       When        What
        '       09/24/2010  BuildDate 3.6.7, Documentation Header Added At This Time
        '       06/13/2011  Corrections For Handling PipeIndexSigned Correctly
        '       01/17/2013  BuildDate 4.0.57
        '       08/24/2013  Explicitly Unbox Leg Object MDot Elements
        '       10/09/2013  Code Revision
        '       03/09/2016  Add PStagMin check & use to constrain flow
        '----------------------------------------------------------------------------------------------------
        Dim Leg As Integer
        Dim PipeIndex As Integer, MinFlowLeg As Single
        Dim MF As Single, i As Integer, js As Pipe_Cls

        For Leg = 1 To NumSolverLegObjs

            With SolverLegObj(Leg)
                'when updating tanks. Pipe Flow may be 0 if open leg
                If CalledDuringTankUpdate And .LegType = SolverLegObject.legtypeEnum.legtypeVariable Then .FlowLeg = PipeObj(.PipeIndex(1)).OutputFlowPipe

                ' This relies on enum order: only leg types numbered at or below legtypeDependent
                ' are seeded.
                If .LegType <= SolverLegObject.legtypeEnum.legtypeDependent And .FlowLeg = 0.0 Then
                    MinFlowLeg = 1.0E+30 'Large Number, 
                    With SolverLegObj(Leg)
                        For i = 1 To .NumPipes
                            PipeIndex = SolverLegObj(Leg).PipeIndex(i)
                            With PipeObj(PipeIndex)
                                ' Both end Mach numbers are overwritten with 0.1. Only end 1's
                                ' Mach number feeds MachFunction.
                                .OutputMachNumber(1) = 0.1
                                .OutputMachNumber(2) = 0.1
                                MF = CSng(MachFunction(.OutputMachNumber(1), .OutputGamma(1), .OutputZ(1), .OutputRg(1)))
                                ' Uses end 1 stagnation pressure and temperature for each pipe.
                                ' Abs keeps the square root real if a stagnation temperature is
                                ' negative. The pipe keeps its signed flow, but only the magnitude
                                ' feeds the leg minimum.
                                .OutputFlowPipe = CommonNumbers.Sign(CObj(SolverLegObj(Leg).PipeIndexSigned(i))) * .OutputPressureStag(1) * .Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * MF / CommonNumbers.Sqrt(CObj(System.Math.Abs(.OutputTemperatureStag(1))))
                                MinFlowLeg = CSng(CommonNumbers.Minimum(System.Math.Abs(.OutputFlowPipe), MinFlowLeg))
                            End With
                        Next i
                        ' FlowLeg gets the smallest pipe flow magnitude in the leg, always
                        ' positive. For example, pipes seeded at 12 and -8 give FlowLeg = 8. A leg
                        ' with no pipes keeps the 1.0E+30 starting value.
                        .FlowLeg = MinFlowLeg
                    End With
                End If
            End With
        Next Leg

    End Sub
#End Region

	''' <summary>
	''' When ErrorTrap is True, runtime errors here are skipped and execution goes on with the next
	''' statement.
	''' </summary>
	Friend Sub MapLegs()
		'---------------------------------------------------------------------------------------------------
		'   Purpose: Initialize component and solver data, determine leg types, etc.
		'   Inputs:  Solver Object; component data
		'   Outputs: Revised solver data; if a model, set model status as ready, not ready, etc.
		'   Calls:   SetupInitialSolverData, SetupModelToRun, SolverAO.InitialGuess
		'   Called By: ARROW
		'
		' Revision History
		'   Date       Reason
		'   07/28/2005 BuildDate = 3.4.9 Add ability to specify one or two endpoints on pipe when both are allowed.
		'              Add disconnected legs as an available leg type.
		'   05/21/2007 BuildDate = 3.6.4 Ver 3.64 Add analysis type
		'   06/05/2008 BuildDate = 3.7.3 Ver 3.73 for 2008-06 test release.
		'   09/22/2010 BuildDate = 3.6.7, Documentation Added, Commented Out Some Things
		'   10/09/2013 Code Revisions
		'---------------------------------------------------------------------------------------------------
		If ErrorTrap Then On Error Resume Next


        ' The order matters: solver data is built, the model is mapped, the configuration is
        ' checked and initial guesses are set before flow groups are mapped. Pressures are then
        ' checked against those flow groups.
        If FORMMDI.ModelReady Then
            'Init SolverObj data structures
            Call SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady, True)
            'Map data for solver use
            Call SetupModelToRun(True, False, True)
            'Guess initial conditions
            Call ChkConfig(False)
            Call InitialGuess(False)
            MapFlowGroups()
            CheckFlowGroupsForPressures()
        Else 'If there is no model then create a "not ready" status
            ' Without a ready model, connection indexes are reset and the status is marked not
            ' ready.
            Call SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)
            Call SetModelStatus(False, False, True)
        End If

    End Sub


	''' <summary>
	''' Legs are numbered from 1. Index 0 and indices above NumSolverLegObjs return "".
	''' </summary>
	Friend Function GetLegTypeShort(ByVal Leg As Integer) As String
		'---------------------------------------------------------------------------------------------------
		'   Purpose: Return Leg Type Designator in Short Form
		'   Inputs:  Leg Type
		'   Outputs: String Value
		'   Calls:   none
		'   Called By: GetOutputVar
		'
		' Revision History
		'   Date        Reason
        '   09/24/2010  BuildDate 3.6.7, Documentation Header Added at this time
		'---------------------------------------------------------------------------------------------------
		If ErrorTrap Then On Error Resume Next

		Dim SLOL As SolverLegObject.legtypeEnum

        If Leg = 0 Or Leg > NumSolverLegObjs Then Return "" ' invalid leg index
		SLOL = SolverLegObj(Leg).LegType

        Select Case SLOL
            Case SolverLegObject.legtypeEnum.legtypeVariable
                Return "LT: " & "Var"
            Case SolverLegObject.legtypeEnum.legtypeDependent
                Return "LT: " & "Dep"
            Case SolverLegObject.legtypeEnum.legtypeDependentIndirect
                Return "LT: " & "Dep InDir"
            Case SolverLegObject.legtypeEnum.legtypeDependentDirect
                Return "LT: " & "Dep Dir"
            Case SolverLegObject.legtypeEnum.legtypeSummed
                Return "LT: " & "Sum"
            Case SolverLegObject.legtypeEnum.legtypeSet
                Return "LT: " & "Set"
            Case SolverLegObject.legtypeEnum.legtypeSetExternal
                Return "LT: " & "Set Ext"
            Case SolverLegObject.legtypeEnum.legtypeSetInternal
                Return "LT: " & "Set Int"
            Case SolverLegObject.legtypeEnum.legtypeClosed
                Return "LT: " & "Cls"
            Case SolverLegObject.legtypeEnum.legtypeTopping
                Return "LT: " & "Top"
        End Select

        ' An unlisted leg type returns only the prefix.
        Return "LT: "
    End Function
#Region "Get Input Flow To Junction"

    ''' <summary>
    ''' Returns the largest |flow * stagnation enthalpy| among the junction's pipes, or 0 when no
    ''' pipe is connected. Because of Abs, flow in either direction counts.
    ''' </summary>
    Private Function MaxFlowEnergyIntoJct(ByRef JctIndex As Integer) As Double
        '----------------------------------------------------------------------------------------------
        '   Purpose: Determine Maximum Input energy flow to junction
        '   Inputs:  JctIndex
        '   Outputs: (Double) Maximum Input Energy Flow in Junction
        '   Calls:   MaxFlowIntoJct
        '   Called By: ReviewRecommendedPressureOutput, UpdateRecommendedOperatingDataInputFile
        '
        '   Revision History:
        '       When        What
        '       09/22/2010  Documentation Header Added At This Time
        '       10/09/2013  Code Revision
        '       10/14/2013  CalcTRef changed to Reference Suffix
        '       09/14/2016  Correct reference temperature calculation
        '----------------------------------------------------------------------------------------------
        '  To check if we have energy input to Junction

        Dim i As Integer, PIndex As Integer
        Dim MEJ As Single, EFT As Single
        Dim Ref_T As Double

        MEJ = 0.0

        ' this returns the max influx.

        Ref_T = CalcTRef(JctIndex)
        With JctObj(JctIndex)

            For i = 1 To .NumberOfPipes

                PIndex = .PipeIndex(i)
                ' A positive signed index pairs with end 2 values and a negative one with end 1,
                ' each being the end at the junction. Entries with sign 0 are skipped.
                If .PipeIndexSigned(i) > 0 Then 'If in to jct
                    EFT = CSng(Math.Abs(PipeObj(PIndex).OutputFlowPipe * PipeObj(PIndex).OutputEnthalpyStag(2)))
                    If EFT > MEJ Then MEJ = EFT

                ElseIf .PipeIndexSigned(i) < 0 Then
                    EFT = CSng(Math.Abs(PipeObj(PIndex).OutputFlowPipe * PipeObj(PIndex).OutputEnthalpyStag(1)))
                    If EFT > MEJ Then MEJ = EFT
                End If
            Next i

        End With

        Return MEJ

    End Function

    ''' <summary>
    ''' Returns the largest connected pipe flow magnitude, or 0 when none is connected.
    ''' </summary>
    Private Function MaxFlowIntoJct(ByRef JctIndex As Integer, ByRef FlowType As Integer, Optional ByRef TimeStep As Integer = -1) As Double
        '--------------------------------------------------------------------------------------------------------
        '   Purpose: Identify Maximum flow into Junction from any of the connected pipes by mass or volume
        '   Inputs:     JctIndex
        '               FlowType
        '               TimeStep (optional)
        '   Outputs:    Max flow into junction
        '   Calls:      DensityInPipe
        '   Called By:  ReviewRecommendedPressureOutput, UpdateRecommendedOperatingDataInputFile
        '
        '   Revision History:
        '       When        What
        '       08/29/2007  Routine Created
        '       09/22/2010  BuildDate 3.6.7, Documentation Header Added
        '       10/09/2013  Code Revisions
        '       06/21/2014  Updates to DensityInPipe call changes
        '----------------------------------------------------------------------------------------------------------

        Dim i As Integer, PIndex As Integer
        Dim MFJ As Single, VF As Double

        MFJ = 0.0

        With JctObj(JctIndex)
            For i = 1 To .NumberOfPipes

                PIndex = .PipeIndex(i)
                ' Empty pipe slots hold index 0 and are skipped.
                If PIndex = 0 Then Continue For

                With PipeObj(PIndex)
                    ' FlowType 0 divides by static density at the junction end, which gives
                    ' volumetric flow. For example, flow 10 and density 2 give 5. Any other
                    ' FlowType returns mass flow.
                    If FlowType = 0 Then 'mass flow input
                        If JctObj(JctIndex).PipeIndexSigned(i) > 0 Then 'If in to jct
                            VF = Math.Abs(.OutputFlowPipe) / DensityStaticInPipe(PIndex, 2)
                        Else
                            VF = Math.Abs(.OutputFlowPipe) / DensityStaticInPipe(PIndex, 1)
                        End If
                    Else
                        VF = Math.Abs(.OutputFlowPipe)
                    End If
                    If VF > MFJ Then MFJ = CSng(VF)

                End With

            Next i

        End With

        Return MFJ

    End Function
#End Region

#Region "Get Max or Min Pressure at Pipe Endpoints"
    Friend Function MaxMinPipePress(ByRef PipeIndex As Integer, ByVal Range As Integer, Optional ByRef UseStagForMaxMin As Boolean = False, Optional ByRef BaseOnGagePressure As Boolean = False, Optional ByVal UseOutputFile As Boolean = False) As Single
        '--------------------------------
        ' Revision History
        '   06/01/05    Populate uHeadStatic1 & uHeadStatic2 were setting to the Errorflag
        '   04/06/06    Build = 3.2.8
        '   12/09/09    BuildDate 3.6.1 Modify to work with pipe history when working with output file
        '   05/21/2013  Buil52, removed uGravConst as argument in StaticHead call to as constant use
        '   10/03/2013  Build Date 5503; code revisions
        '   10/14/2013  CalcTRef changed to Reference Suffix
        '   06/21/2014  Corrected Gage Pressure Averaging Code by Computing Gage Pressure by Endpoint
        '   03/24/2017  BuildDate 6002, Revised and Commented
        '----------------------------------
        Dim P1 As Single, P2 As Single, MM As Single, PS1 As Single
        Dim PS2 As Single
        Dim uPipe As Pipe_Cls
        Dim VarData() As Double, ShowError As Boolean
        Dim Sta As Integer, nPipe As Integer, Pabs1 As Double
        Dim Pabs2 As Double, Atmos As Double, RefT As Double
        Dim Temp As String, i As Integer, ZeroIndex As Boolean

        uPipe = PipeObj(PipeIndex)
        If UseOutputFile Then
            'GagePressure used overall; so Pstag should be gotten from output;
            ReDim VarData(PipeIndex)
            Call GetPipeOutputVars(VarData, 11, "", PipeIndex, False, False, , True)
            P1 = CSng(VarData(PipeIndex)) '11 is stag for 1
            Call GetPipeOutputVars(VarData, 12, "", PipeIndex, False, False, , True)
            P2 = CSng(VarData(PipeIndex)) '12 is stag for 2
            Call GetPipeOutputVars(VarData, 8, "", PipeIndex, False, False, , True)
            PS1 = CSng(VarData(PipeIndex)) '8 is static for 1
            Call GetPipeOutputVars(VarData, 9, "", PipeIndex, False, False, , True) '9 is static 2
            PS2 = CSng(VarData(PipeIndex))
            'Get solution status to see if any pipes have reverse flow using the solution information
            Sta = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypePipe, PipeIndex, 144, -1)
        Else
            P1 = CSng(uPipe.OutputPressureStag(1))
            P2 = CSng(uPipe.OutputPressureStag(2))
            PS1 = CSng(SOLVMOD2.PStatic(PipeIndex, CDbl(P1), uPipe.OutputMachNumber(1), uPipe.OutputGamma(1), uPipe.OutputRg(1), uPipe.OutputTemperatureStag(1), uPipe.OutputTemperatureStatic(1)))
            PS2 = CSng(SOLVMOD2.PStatic(PipeIndex, CDbl(P2), uPipe.OutputMachNumber(2), uPipe.OutputGamma(2), uPipe.OutputRg(2), uPipe.OutputTemperatureStag(2), uPipe.OutputTemperatureStatic(2)))
            'Check for reverse flow
            Sta = uPipe.SolutionStatus
        End If

        Select Case Range
            'these cases typically called from pipeplot
            Case 1, 3 'MAXPinStatic1, MAXPinStag1
                ' Status 8 or 10 makes end 1 values unusable, and 8 or 9 does the same for end 2.
                ' In those cases the special output flag is returned instead of a pressure.
                If Sta = 8 Or Sta = 10 Then
                    'reverse flow
                    MM = CSng(GetSpecialOutputFlags(4))
                ElseIf Range = 1 Then
                    MM = PS1
                Else
                    MM = P1
                End If
            Case 2, 4 'MAXPinStatic2, MAXPinStag2
                If Sta = 8 Or Sta = 9 Then
                    'reverse flow
                    MM = CSng(GetSpecialOutputFlags(4))
                ElseIf Range = 2 Then
                    MM = PS2
                Else
                    MM = P2
                End If
            Case 7, 8 'MidPinStatic, MidPinStag
                If Sta = 8 Or Sta = 10 Or Sta = 9 Then
                    'reverse flow
                    MM = CSng(GetSpecialOutputFlags(4))
                ElseIf Range = 7 Then
                    ' Midpoint is the plain average of the two ends. For example, PS1 = 100 and
                    ' PS2 = 80 give 90.
                    MM = CSng(0.5 * (PS1 + PS2))
                Else
                    MM = CSng(0.5 * (P1 + P2))
                End If
            ' Ranges 5 and 6 return the maximum and minimum of the two ends. Status 8 gives the
            ' special flag. Status 10 and 9 return the other end's absolute stagnation pressure,
            ' regardless of UseStagForMaxMin and BaseOnGagePressure.
            Case 5, 6  'MAXPin & MINPin 
                'If not error for unconverged pipe or reverse flow
                If Sta = 8 Then
                    MM = CSng(GetSpecialOutputFlags(4))
                ElseIf Sta = 10 Then
                    MM = P2
                ElseIf Sta = 9 Then
                    MM = P1
                ElseIf Range = 5 Then

                    'Using endpoint according to flow direction.  For reverse flow on pipe, MaxMinpress for range=5 defaults to P2, 
                    'when it should be P1 (P1 should be max pressure).

                    If uPipe.NumLengthSegments <= 1 Then
                        If BaseOnGagePressure Then
                            If UseStagForMaxMin Then
                                ' Ambient pressure is subtracted at each end separately before
                                ' comparing, because the two ends can sit at different ambient
                                ' pressures.
                                P1 = P1 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 1)
                                P2 = P2 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 2)
                                MM = CSng(CommonNumbers.Maximum(P1, P2))
                            Else
                                PS1 = PS1 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 1)
                                PS2 = PS2 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 2)
                                MM = CSng(CommonNumbers.Maximum(PS1, PS2))
                            End If
                        Else
                            If UseStagForMaxMin Then
                                MM = CSng(CommonNumbers.Maximum(P1, P2))
                            Else
                                MM = CSng(CommonNumbers.Maximum(PS1, PS2))
                            End If
                        End If
                    End If
                Else
                    If uPipe.NumLengthSegments <= 1 Then
                        If BaseOnGagePressure Then
                            If UseStagForMaxMin Then
                                P1 = P1 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 1)
                                P2 = P2 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 2)
                                MM = CSng(CommonNumbers.Minimum(P1, P2))
                            Else
                                PS1 = PS1 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 1)
                                PS2 = PS2 - GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UsePipeIndex, PipeIndex, 2)
                                MM = CSng(CommonNumbers.Minimum(PS1, PS2))
                            End If
                        Else
                            If UseStagForMaxMin Then
                                MM = CSng(CommonNumbers.Minimum(P1, P2))
                            Else
                                MM = CSng(CommonNumbers.Minimum(PS1, PS2))
                            End If
                        End If
                    End If
                End If
        End Select

        Return MM

    End Function

#End Region

#Region "Takes Max Pump Wheel Speed and Returns the LHR Fraction Flow"
    ''' <summary>
    ''' Returns 0 unless the junction is a pump with PumpType 0 and CurveFitType 1 whose curve
    ''' constants are not all zero.
    ''' </summary>
    Friend Function MaxPumpMDot(ByRef JctIndex As Integer) As Double
        '--------------------------------------------------------------------------------------------------------
        '   Purpose: Find the max liquid or mixed phase pump flow for a given speed
        '   Inputs:  JctIndex
        '   Outputs: MDot
        '   Calls:   none
        '   Called By: GetOutputVar, OutputList, Pump_Form.UpdatePumpForm
        '
        '   Revision History:
        '       When        What
        '       09/22/2010  Routine created, documentation header added
        '       12/14/2010  BuildDate 3.6.9, Corrected for the following: If Z=0 & A0=0 then was returning
        '                       A0 for MDOT regardless of actual B3, B4 constant; changed code to use Zero
        '                       to find Zero regardless of constant position
        '       10/09/2013  Code Revisions
        '       3/3/2016    Lock pump with specific speed
        '-------------------------------------------------------------------------------------------------------
        Dim NumCons As Integer, i As Integer
        Dim AllConstantsZero As Boolean

        If JctObj(JctIndex).JctType <> JunctionCommon.JctTypeKey.PumpJct Then Exit Function
        With JctObj(JctIndex).JPump
            'This code does not maximize the liquid or mixed phase pump flow for
            'that specific pump speed.  Pump flow which maximizes the flow through 
            'pump will cavitate the pump causing an imaginary number to result.
            'There for the speed maximizes the pump flow and the correspoding pump flow
            'is returns.
            If .PumpType = 0 Then
                If .PumpConfig(.CurrentConfig).CurveFitType = 1 Then
                    'Test to see if the pump curve is coded correctly
                    AllConstantsZero = True
                    With .PumpConfig(.CurrentConfig)
                        For i = 0 To 4
                            ' Curve fit constants that are all zero mean no usable curve, so 0 is
                            ' returned instead of searching for a root.
                            If .CurveFitConstant(i) <> 0.0# Then
                                AllConstantsZero = False
                                Exit For
                            End If
                        Next i
                    End With
                    If AllConstantsZero Then
                        MaxPumpMDot = 0.0#
                        Exit Function
                    Else
                        Dim PumpCon(4) As Single
                        NumCons = 0
                        For i = 0 To 4
                            ' The root search reads JctConstant for this junction, not
                            ' CurveFitConstant.
                            PumpCon(i) = JctConstant(JctIndex, i)
                            ' NumCons is one past the highest nonzero constant, so zeros in
                            ' between are kept. For example, constants (a, b, 0, d, 0) give
                            ' NumCons = 4.
                            If JctConstant(JctIndex, i) <> 0.0# Then NumCons = i + 1
                        Next i
                        If NumCons > 0 Then
                            MaxPumpMDot = CommonNumbers.FindPumpCurveZero(PumpCon, NumCons)
                        End If
                    End If
                ' CurveFitType 2 and other pump types leave the function at its default of 0.
                ElseIf .PumpConfig(.CurrentConfig).CurveFitType = 2 Then

                End If
            End If
        End With
    End Function
#End Region

#Region "Find if a leg is connected to a given jct"

    ''' <summary>
    ''' Only the first two LegsAtJct entries are compared. If Leg matches neither, the Integer
    ''' default 0 is returned.
    ''' </summary>
    Public Function OtherLegConnectedToJct(ByRef JctIndex As Integer, ByRef Leg As Integer) As Integer
        '--------------------------------------------------------------------------------------------------------
        '   Purpose: Find the other (non-leg) leg connected to the junction
        '   Inputs:  JctIndex
        '               Leg
        '   Outputs: Leg
        '   Calls:   none
        '   Called By: FindEndPntLegs
        '
        '   Revision History:
        '       When        What
        '       09/22/2010  Routine created, documentation header added, Commented as part of rewrite
        '       12/14/2010  This was being called incorrectly by a loop function, and only being compared
        '                       once, so loop code commented out as not needed as it depended on leg
        '                       index increment in the external loop, so we compare the two legs on the
        '                       junction, which are one or the other of a given multi-leg junction at 
        '                       any given time
        '       08/27/2015  Return OtherEndPnt value directly rather than through passed variable.
        '--------------------------------------------------------------------------------------------------------
        With JctObj(JctIndex)
            If .LegsAtJct(1) = Leg Then
                Return .LegsAtJct(2)
            ElseIf .LegsAtJct(2) = Leg Then
                Return .LegsAtJct(1)
            End If
        End With
    End Function
#End Region

    ''' <summary>
    ''' Any value other than 1 or 2 returns 0.
    ''' </summary>
    Friend Function OtherEndPoint(ByRef EndPoint As Integer) As Integer
        '--------------------------------------------------------------------------
        'Purpose: Given one end of a pipe, return the other
        Select Case EndPoint
            Case 1
                Return 2
            Case 2
                Return 1
        End Select
    End Function


    Private Function PartialLegHydroPress(ByVal Leg As Integer, ByVal FirstPipe As Integer, ByVal LastPipe As Integer) As Single
    End Function

    ''' <summary>
    ''' Returns a velocity pressure drop at the pipe end that meets jct. It returns 0 when mdot1 is
    ''' 0 or when the steam calculation sets STMCALC_ERROR.
    ''' </summary>
    Friend Function DynPressureInPipe_Arrow(jct As Integer, Pipe As Integer, mdot1 As Double, Optional UseOutputFlow As Boolean = False, Optional ForJctKFactor As Boolean = True) As Double
        '--------------------------------------------------------------------------------------------------------------
        '   Purpose: Given a flow direction (into a junction), return the pressure drop due to velocity
        '   Inputs: Pipe, jct, mdot1, UseOutputFlow
        '   Outputs: Pressure Drop
        '   Calls: F-Trans
        '   Called by: Many Locations
        '
        '   Revision History:
        '   Date       Purpose
        '   04/28/2006 Converted inputs to allow use without arrays
        '   09/12/2013 Build 5501 Rewritten
        '   10/09/2013 Code Revisions
        '   11/13/2014 Modified UseOutputFlow handling per MS testing
        '   09/14/2016 Correct reference gamma calculation
        '---------------------------------------------------------------------------------------------------------------

        Dim mdotCom As Double, Temp As Double, p1Stag As Double, t1Stag As Double
        Dim EndPntIndex As Integer
        Dim TwoGTimesGc As Double, mdot As Double, pdens As Double, RgRef As Double
        Dim Pabs As Double, Tabs As Double, Vel As Double, Y As Double

        EndPntIndex = FindPipeEndpoint(Pipe, jct)
        With PipeObj(Pipe)
            RgRef = .OutputRg(EndPntIndex)

            ' This branch ignores mdot1 entirely and uses the pipe's stored output flow and end
            ' velocity. It returns before the mdot1 = 0 check below.
            If UseOutputFlow Then
                '  Note CommandAddon, GetOutputVar call goes to this solution using the output flow
                TwoGTimesGc = 0.5 * Math.Abs(.OutputFlowPipe * VelocityInPipe(Pipe, EndPntIndex) / .Area(diaChangeEnum.diaSolverReduced)) * pCon  ' PSI as  2 G Gc
                Return TwoGTimesGc
            End If

            If mdot1 = 0.0 Then Return 0.0


            'This routine assumes flow either ways at pipe ends
            If Not ForJctKFactor Then

                '--------------------------------------------------------------------------------
                'Schroedinger pipe.  Choose equations that matches the value of mdot1.
                'This fixes problem when flow reverses directions in the pipe
                '--------------------------------------------------------------------------------
                mdot = Math.Abs(mdot1)

                p1Stag = F_Trans(.OutputPressureStag(EndPntIndex), .OutputTemperatureStag(EndPntIndex), mdot, .Area(diaChangeEnum.diaSolverReduced))

                Y = M_Trans(CSng(p1Stag), .OutputZ(EndPntIndex), .OutputGamma(EndPntIndex), RgRef)


                Call GetPandTStatic(Pipe, .OutputPressureStag(EndPntIndex), .OutputTemperatureStag(EndPntIndex), Y, .OutputGamma(EndPntIndex), RgRef, Pabs, Tabs)

                ' Exit Function leaves the Double default, so a steam calculation error reports a
                ' drop of 0.
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                Return .OutputPressureStag(EndPntIndex) - Pabs
            Else

                ' Checks whether the sign of mdot1 agrees with the pipe end at the junction. If it
                ' does, the pipe end's own stagnation state is used.
                If (EndPntIndex = 2 And mdot1 > 0.0) Or (EndPntIndex = 1 And mdot1 < 0.0) Then
                    'End Point is flowing into pipe, proceed as before
                    mdot = Math.Abs(mdot1)

                    p1Stag = F_Trans(.OutputPressureStag(EndPntIndex), .OutputTemperatureStag(EndPntIndex), mdot, .Area(diaChangeEnum.diaSolverReduced))
                    Y = M_Trans(CSng(p1Stag), .OutputZ(EndPntIndex), .OutputGamma(EndPntIndex), RgRef)
                    Call GetPandTStatic(Pipe, .OutputPressureStag(EndPntIndex), .OutputTemperatureStag(EndPntIndex), Y, .OutputGamma(EndPntIndex), RgRef, Pabs, Tabs)
                    ' Y from M_Trans times the local sonic speed gives the velocity used in the
                    ' dynamic pressure.
                    Vel = Y * a_sonic(Pipe, Tabs, Pabs, .OutputZ(EndPntIndex), .OutputGamma(EndPntIndex), RgRef)
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                    Return 0.5 * Math.Abs(mdot1 * Vel / .Area(diaChangeEnum.diaSolverReduced)) * pCon ' PSI as  2 G Gc

                Else
                    'this is a dynamic pipe and the Jct. is connected to the center of this dynamic pipe, so we use the estimated   end point only in calculating T3, p1, mdotCom, in MaxVelocityInDynamicPipePT3
                    'to find Mach number of the end point of this dynamic pipe at the JUNCTION

                    p1Stag = F_Trans(JctObj(jct).OutputPressureStag, JctObj(jct).OutputTemperatureStag, mdot1, .Area(diaChangeEnum.diaSolverReduced))
                    Y = M_Trans(CSng(p1Stag), .OutputZ(EndPntIndex), .OutputGamma(EndPntIndex), RgRef)
                    Call GetPandTStatic(Pipe, JctObj(jct).OutputPressureStag, JctObj(jct).OutputTemperatureStag, Y, .OutputGamma(EndPntIndex), RgRef, Pabs, Tabs)
                    Vel = Y * a_sonic(Pipe, Tabs, Pabs, .OutputZ(EndPntIndex), .OutputGamma(EndPntIndex), RgRef)
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                    Return 0.5 * Math.Abs(mdot1 * Vel / .Area(diaChangeEnum.diaSolverReduced)) * pCon ' PSI as  2 G Gc
                End If
            End If
        End With

    End Function
    ''' <summary>
    ''' Each enabled output goes out in turn: printer, then data file, then PDF. A status line for
    ''' each is appended to the batch list.
    ''' </summary>
    Private Sub PrintBatch()
        '------------------------------------------------------------------------------------
        '   Purpose: Send results of a batch process to specified output streams if batch pre-execution specified
        '   Inputs:  ARROW BatchErrorArrayString, BatchFlagPrintOutput, BatchFlagSaveOutputFile
        '   Outputs: Prints model results, stores to output file as selected (after batch pre-execution settings)
        '   Calls:  SetBasicPrinterProperties, PrintReport, AddStringToBatchErrorArray
        '           ARROW dialog _form.PrimaryWindow
        '   Called by: ARROW_OnClick
        '
        ' Revision History
        '   Date       Reason
        '   04/29/2008 BuildDate 3.7.2  Need to analysis type to findprimarywindow
        '   06/05/2008 BuildDate 3.7.3 Ver 3.73 for 2008-06 test release.  Bring forward changes 4/29/08 lost at build 3.61
        '   09/22/2010 BuildDate 3.6.7, Documentation Added, Commented Out Some Things
        '------------------------------------------------------------------------------------

        If ErrorTrap Then On Error Resume Next

        Dim strStatus As String, ErrorFlag As Integer
        Dim strDir As String, OutFileExt As String, iLocation As Integer
        'Print a report, either to printer, to file, or both

        If BatchFlagPrintOutput Then
            Call SetBasicPrinterProperties() 'Set the printer to be the printer in the Report Setup.
            My.Forms.Print_Form.PrimaryWindow = GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW
            Call PrintReport()
        End If

        If BatchFlagSaveOutputFile Then
            Err.Clear()
            OutFileExt = "dat"
            ' The folder is the text before the last backslash of ProjectPathName. With no
            ' backslash it is "", and the saved path becomes "\name".
            iLocation = ProjectPathName.LastIndexOf("\")
            If Not iLocation = -1 Then
                strDir = ProjectPathName.Substring(0, iLocation)
            Else
                strDir = ""
            End If

            'check if scenario output file name has been saved, if so us it, if not use project name
            'Move up check to determine folder from the project path name
            OutputFilePathName = ""
            ' The scenario's saved output name, with extension, is placed in the project folder.
            If Not String.IsNullOrEmpty(ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName) Then
                'Updated version below determines folder from ProjectPathName, Not OutputFilePathName
                OutputFilePathName = ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName & "." & OutFileExt
                OutputFilePathName = strDir & "\" & OutputFilePathName
                Call SaveOutputFile(OutputFilePathName, GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW)
            End If
            ' On a missing scenario output name, or a failed save when errors are being trapped, a
            ' default name is made. That name is written back to the scenario so later saves reuse
            ' it.
            If String.IsNullOrEmpty(ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName) Or Err.Number > 0 Then
                OutputFilePathName = CreateDefaultOutfileName(OutFileExt)
                ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName = CommonStrings.FileNameWithoutExtension(OutputFilePathName)
                OutputFileName = ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName
                OutputFilePathName = strDir & "\" & OutputFilePathName
                Call SaveOutputFile(OutputFilePathName, GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW)
            End If
        End If

        If BatchFlagSavePDFFile Then
            Err.Clear()
            OutFileExt = "pdf"
            iLocation = ProjectPathName.LastIndexOf("\")
            If Not iLocation = -1 Then
                strDir = ProjectPathName.Substring(0, iLocation)
            Else
                strDir = ""
            End If

            'check if scenario output file name has been saved, if so us it with "pdf" extension, if not use project name
            OutputPDFFilePathName = ""
            If Not String.IsNullOrEmpty(ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName) Then
                OutputPDFFilePathName = ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName & "." & OutFileExt
                OutputPDFFilePathName = strDir & "\" & OutputPDFFilePathName
                Call SaveOutputPDFFile(OutputPDFFilePathName)
            End If
            ' Err is cleared before the PDF save. An error from the PDF save sends the PDF to the
            ' default name.
            If String.IsNullOrEmpty(ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName) Or Err.Number > 0 Then
                ' OutputFilePathName is blanked for CreateDefaultOutfileName and then restored.
                ' This keeps the data file path for the status lines written below.
                Dim origFilePathName As String = OutputFilePathName
                'initialize OutputPDFFilePathName to nothing so create function will return a default name
                OutputFilePathName = ""
                OutputPDFFilePathName = CreateDefaultOutfileName(OutFileExt)
                OutputFilePathName = origFilePathName
                ' The PDF default name without extension replaces the scenario output name, so
                ' later data file saves take this name as well.
                ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName = CommonStrings.FileNameWithoutExtension(OutputPDFFilePathName)
                OutputFileName = ComponentData.ScenarioMgr.ActiveScenario.ScenarioOutputFileName
                OutputPDFFilePathName = strDir & "\" & OutputPDFFilePathName
                Call SaveOutputPDFFile(OutputPDFFilePathName)
            End If
        End If

        Cursor.Current = Cursors.Default

        ' One status line covers printer and data file. The PDF status is added separately below.
        ' Each line replaces BatchErrorArrayString before it is appended.
        If BatchFlagPrintOutput And BatchFlagSaveOutputFile Then
            strStatus = "Output sent to printer and to file " & OutputFilePathName & ", " & Now.ToShortDateString & " " & Now.ToLongTimeString
            BatchErrorArrayString = "  - " & strStatus
            Call AddStringToBatchErrorArray(BatchErrorArrayString)
        ElseIf BatchFlagPrintOutput Then
            strStatus = "Output sent to printer," & Now.ToShortDateString & " " & Now.ToLongTimeString

            BatchErrorArrayString = "  - " & strStatus
            Call AddStringToBatchErrorArray(BatchErrorArrayString)
        ElseIf BatchFlagSaveOutputFile Then
            strStatus = "Output sent to file " & OutputFilePathName & ", " & Now.ToShortDateString & " " & Now.ToLongTimeString
            BatchErrorArrayString = "  - " & strStatus
            Call AddStringToBatchErrorArray(BatchErrorArrayString)
        End If

        If BatchFlagSavePDFFile Then
            strStatus = "Output sent to file " & OutputPDFFilePathName & ", " & Now.ToShortDateString & " " & Now.ToLongTimeString
            BatchErrorArrayString = "  - " & strStatus
            Call AddStringToBatchErrorArray(BatchErrorArrayString)
        End If

    End Sub

    ''' <summary>
    ''' Interactive output follows the printer and file settings in OutputData. No message is shown
    ''' when neither is enabled.
    ''' </summary>
    Private Sub PrintExternal()
        '----------------------------------------------------------------------------------------------
        '   Purpose: Print data to screen as selected in Output Dialog Box; Displays Status of Output routines
        '   Inputs:  No direct calling arguments; OutputToPrinter, OutputToFile, OutputFileName from Printer Setup
        '   Outputs: Screen or Printer Output
        '   Calls:  DefineOutputForm, InitializePrinter, PrintReport, PrintReportToFile,  GetAbsoluteTimeAndTimeDelta
        '           SetBasicPrinterProperties, PrintReport, SaveOutputFile
        '           ARROW dialog _form.bPrint, .SetInitialStatusBarText, .SetStatusBarText, .PrimaryWindow;
        '           ComponentData.OutputData.OutputToFile
        '
        '   Called by: ARROW.SaveFileCommand
        '
        '   Revision History:
        '       When        What
        '       04/27/2008  BuildDate 3.7.2, added  FORMMDI.Print_Form.bPrint = True
        '       06/05/2008  BuildDate 3.7.3 Ver 3.73 for 2008-06 test release
        '       09/23/2010  BuildDate 3.6.7, Documentation Added
        '       02/09/2014  BuildDate 5506, Commented Out UpdatePropertiesMenuItems
        '       05/25/2011  Corrected build history (was copy of 3.7.2)
        '----------------------------------------------------------------------------------------------
        Dim Msg As String

        'Linked to SaveFileCommand in ARROW_OnClick in Arrow_Form, created 4/27/2008 performed if enabled

        'Print a report, either to printer, to file or both

        If ComponentData.OutputData.OutputToPrinter = AFTOutput.AFT_YES Then
            Call SetBasicPrinterProperties() 'Set the printer to be the printer in the Report Setup.
            My.Forms.Print_Form.PrimaryWindow = GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW
            Call PrintReport()
        End If

        If ComponentData.OutputData.OutputToFile = AFTOutput.AFT_YES Then
            ' With no file path set, a default .dat name is used and kept in OutputFilePathName.
            If String.IsNullOrEmpty(OutputFilePathName) Then
                OutputFilePathName = CreateDefaultOutfileName("dat")
            End If
            Call SaveOutputFile(OutputFilePathName, GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW)
        End If


        ' The cursor is reset only inside these branches, right before the message box.
        If ComponentData.OutputData.OutputToPrinter = AFTOutput.AFT_YES And ComponentData.OutputData.OutputToFile = AFTOutput.AFT_YES Then
            Cursor.Current = Cursors.Default
            Msg = "Output sent to printer and to file " & OutputFilePathName & "."

            Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ComponentData.OutputData.OutputToPrinter = AFTOutput.AFT_YES Then
            Cursor.Current = Cursors.Default
            Msg = "Output sent to printer."

            Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ComponentData.OutputData.OutputToFile = AFTOutput.AFT_YES Then
            Cursor.Current = Cursors.Default
            Msg = "Output sent to file " & OutputFilePathName & "."
            Call ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

End Module
