' Holds three value-type settings blocks in the ComponentData module: sectioning settings,
' transient run controls, and pulsation frequency analysis parameters. SectioningProperties and
' TransientControlStyle each have a CopyMeFrom that assigns field by field from another instance.
' Each also has functions that turn a parameter ID enum into display text, one line or several
' joined by vbNewLine. The transient time-duration text can take its time step from a scenario's
' sectioning block through ScenarioMgr, so the two structures are read together there. Because
' these are Structures, assigning or passing one copies it, and CopyMeFrom changes only the
' variable it is called on.
Option Explicit On
Imports System.Collections.Generic
Imports Microsoft.VisualBasic.Information
Imports System.IO
Imports Microsoft.VisualBasic.Strings
Imports System.Math
Imports System.Convert
Imports System.Enum
Imports CodeArchitects.VB.Geometry
Imports System.Reflection
Imports DevExpress.XtraTreeList.Nodes
Imports Microsoft.VisualBasic

Partial Module ComponentData

#Region "Partial Structures"

    ''' <summary>
    ''' Sectioning settings for a scenario. The attributed fields come first, followed by the
    ''' TimeStep, MaxTempEst, ControllingPipeIndex, SearchMode and variance fields that
    ''' GetSectioningParameterValue turns into display text.
    ''' </summary>
    Public Structure SectioningProperties

        ''' <summary>
        ''' None of the attributed fields is read by the display functions in this structure.
        ''' CopyMeFrom still carries most of them, so values loaded into them survive a copy between
        ''' scenarios.
        ''' </summary>
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public MinSections As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public MaxSections As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public MaxPercentageErrorOption As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public MaxPercentageError As Single
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public PercentBandwidth As Single
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public PercentageIncrement As Single
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public Sort As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public Search As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public SolutionGridType As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public ShowDetailedSearchOpt As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public ShowIncludePipe As Integer
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public ControllingPipeIdealNumSections As Single
        ''' <summary>
        ''' RadialNodesPerLayer is not among the fields CopyMeFrom assigns, so a copy leaves the
        ''' target's own value in place.
        ''' </summary>
        <Obsolete("Old sectioning data, keeping for data integrity.")>
        Public RadialNodesPerLayer As Integer

        ''' <summary>
        ''' Automatic is 0, and the later members number on from it, so FixedSectionCount is 1 and
        ''' FixedTimeStep is 2.
        ''' </summary>
        Enum SearchModes As Integer
            Automatic = 0
            FixedSectionCount  'Other SearchMode values include all versions of Search>0 (which are now hard coded to SearchModes.FixedSectionCount)
            FixedTimeStep
        End Enum

        ''' <summary>
        ''' Every field that should carry over to another scenario has to be listed here. Because
        ''' the argument is a ByVal structure, the source is already a copy, and reading it cannot
        ''' change the caller's instance. No assignment depends on another, so the order of the
        ''' lines is free.
        ''' </summary>
        Friend Sub CopyMeFrom(ByVal OtherSectioningProperties As SectioningProperties)
            Me.MinSections = OtherSectioningProperties.MinSections
            Me.MaxSections = OtherSectioningProperties.MaxSections
            Me.MaxPercentageErrorOption = OtherSectioningProperties.MaxPercentageErrorOption
            Me.MaxPercentageError = OtherSectioningProperties.MaxPercentageError
            Me.PercentBandwidth = OtherSectioningProperties.PercentBandwidth
            Me.PercentageIncrement = OtherSectioningProperties.PercentageIncrement
            Me.ControllingPipeIdealNumSections = OtherSectioningProperties.ControllingPipeIdealNumSections
            Me.Sort = OtherSectioningProperties.Sort
            Me.TimeStep = OtherSectioningProperties.TimeStep
            Me.Search = OtherSectioningProperties.Search
            Me.SolutionGridType = OtherSectioningProperties.SolutionGridType
            Me.ShowDetailedSearchOpt = OtherSectioningProperties.ShowDetailedSearchOpt
            Me.ShowIncludePipe = OtherSectioningProperties.ShowIncludePipe
            Me.MaxTempEst = OtherSectioningProperties.MaxTempEst
            Me.MaxtempEst_Units = OtherSectioningProperties.MaxtempEst_Units
            Me.ControllingPipeIndex = OtherSectioningProperties.ControllingPipeIndex
            Me.SearchMode = OtherSectioningProperties.SearchMode
            Me.UseStandardVariance = OtherSectioningProperties.UseStandardVariance
            Me.FixedSectionCount = OtherSectioningProperties.FixedSectionCount
            Me.FixedTimeStepSeconds = OtherSectioningProperties.FixedTimeStepSeconds
            Me.UserVariancePercent = OtherSectioningProperties.UserVariancePercent
        End Sub

        ''' <summary>
        ''' Maps each of the three declared modes to its label. An enum variable can hold any
        ''' Integer, for example 5 set through a cast, and any value outside the three members
        ''' throws NotImplementedException. GetSectioningParameterValue passes SearchMode straight
        ''' in, so such a value throws there too.
        ''' </summary>
        Friend Function GetSectioningSearchModeDisplayText(ByVal mode As SectioningProperties.SearchModes) As String

            Select Case mode
                Case SectioningProperties.SearchModes.Automatic
                    Return "Automatic"
                Case SectioningProperties.SearchModes.FixedSectionCount
                    Return "Fixed Section Count"
                Case SectioningProperties.SearchModes.FixedTimeStep
                    Return "Fixed Time Step"
                Case Else
                    Throw New NotImplementedException
            End Select

        End Function

        ''' <summary>
        ''' GetSectioningParameterValue shows this value followed by " Seconds", so a TimeStep of
        ''' 0.01 displays as "0.01 Seconds".
        ''' </summary>
        Public TimeStep As Single

        ''' <summary>
        ''' MaxTempEst is shown with its units only when it is above zero. A MaxTempEst of 150 with
        ''' units "F" shows as "150 F", and 0 or any negative value shows as "Undefined".
        ''' </summary>
        Public MaxTempEst As Single
        Public MaxtempEst_Units As String

        Public ControllingPipeIndex As Integer
        ''' <summary>
        ''' Builds a new Integer-to-String dictionary on each call, so the caller owns it and can
        ''' change it without affecting later calls.
        ''' </summary>
        Friend Function GetSectioningParamDictionary() As Dictionary(Of Integer, String)

            ' When EXE_Mode is True, On Error Resume Next makes any runtime error in the rest of
            ' this function skip to the next statement. Otherwise errors propagate to the caller.
            If EXE_Mode = True Then
                On Error Resume Next
            End If

            Dim dict As New Dictionary(Of Integer, String)
            With dict
            End With

            Return dict

        End Function

        Public SearchMode As SectioningProperties.SearchModes
        ''' <summary>
        ''' UseStandardVariance picks the "Standard" or the "User" label in the display text.
        ''' UserVariancePercent is shown as a separate parameter.
        ''' </summary>
        Public UseStandardVariance As Boolean
        Public FixedSectionCount As Integer
        Public FixedTimeStepSeconds As Single
        Public UserVariancePercent As Single
        ''' <summary>
        ''' Numbering starts at 1, so the members run from 1 up to TransCtrlIDOutFileResolution = 9.
        ''' TransientControlParameterID also starts at 1, so the same integer means different
        ''' parameters in the two enums. For example, 2 is SectioningIDSearchMode here and
        ''' TransCtrlIDTimeDuration there, so a key only has meaning together with its enum type.
        ''' </summary>
        Friend Enum SectioningParameterID As Integer
            SectioningIDTimeStep = 1
            SectioningIDSearchMode
            SectioningIDUseStandardVariance
            SectioningIDFixedSectionCount
            SectioningIDFixedTimeStepSeconds
            SectioningIDUserVariance
            SectioningIDIdealNumSections
            SectioningIDMaxEstTemp
            TransCtrlIDOutFileResolution
        End Enum
        ''' <summary>
        ''' Returns display text for one sectioning parameter as an Object, mostly strings. Only the
        ''' TransCtrlIDOutFileResolution branch reads ScenarioIndex, and its default of -1 means
        ''' calls that omit it fall in the below-1 case.
        ''' </summary>
        Friend Function GetSectioningParameterValue(SectioningID As SectioningParameterID, Optional ScenarioIndex As Integer = -1) As Object
            Select Case SectioningID
                Case SectioningParameterID.SectioningIDSearchMode
                    Return GetSectioningSearchModeDisplayText(Me.SearchMode)
                Case SectioningParameterID.SectioningIDUseStandardVariance
                    ' The If operator picks the label from the flag: True gives "Standard" and
                    ' False gives "User".
                    Return If(UseStandardVariance, "Standard", "User")
                Case SectioningParameterID.SectioningIDFixedSectionCount
                    ' ToString on numbers uses the current culture, so 2.5 can appear as "2,5" on
                    ' systems whose decimal separator is a comma. The same holds for the Single
                    ' values below.
                    Return FixedSectionCount.ToString
                Case SectioningParameterID.SectioningIDFixedTimeStepSeconds
                    Return FixedTimeStepSeconds.ToString
                Case SectioningParameterID.SectioningIDUserVariance
                    Return UserVariancePercent.ToString
                Case SectioningParameterID.SectioningIDIdealNumSections
                Case SectioningParameterID.SectioningIDTimeStep
                    Return TimeStep & " Seconds"
                Case SectioningParameterID.SectioningIDMaxEstTemp
                    ' Example: MaxTempEst 200 with units "F" gives "200 F". With MaxTempEst 0, the
                    ' units are not consulted at all.
                    Return If(MaxTempEst > 0, MaxTempEst & " " & MaxtempEst_Units, "Undefined")
                Case SectioningParameterID.TransCtrlIDOutFileResolution
                    ' With the default ScenarioIndex of -1, or with 0, this parameter shows as
                    ' "N/A".
                    If ScenarioIndex < 1 Then
                        Return "N/A"
                    Else
                    End If
            End Select
        End Function

    End Structure

    ''' <summary>
    ''' Run controls for a transient simulation: time span and step, tolerances, cavitation and
    ''' friction models, threading, artificial-transient checks, filling steady-state options and
    ''' checkpoint options. GetTransientControlParameterValue reads these fields to build grid text,
    ''' and CopyMeFrom carries them between instances.
    ''' </summary>
    Public Structure TransientControlStyle

        ''' <summary>
        ''' StartTime and StopTime are expressed in TimeUnits. The time-duration text shows them
        ''' only when CommonStrings.UnitsExist accepts TimeUnits.
        ''' </summary>
        Public StartTime As Single
        Public StopTime As Single
        Public TimeUnits As String
        ''' <summary>
        ''' The seconds values are stored beside the unit-bearing start, stop and step values. In
        ''' this structure they are only copied, never displayed.
        ''' </summary>
        Public StartTimeSeconds As Single 'Added 20230511
        Public StopTimeSeconds As Single 'Added 20230511

        Public Frequency As Integer
        ''' <summary>
        ''' TotalTimeSteps is shown as is in the time-duration text. Nothing here computes it from
        ''' the start, stop and step values.
        ''' </summary>
        Public TotalTimeSteps As Integer
        Public SimulationEndType As simEndTypeEnum
        Public EventOrDesignAlertName As String
        Public EventOrDesignAlertID As Integer
        Public TimeStep As Single
        Public TimeStepUnits As String
        Public TimeStepSeconds As Single 'Added 20230511
        Public TimeFormat As String
        ''' <summary>
        ''' When DifferenceMethod equals DifferenceMethodEnum.fdForwardDifferenceMethod, the finite
        ''' tank text is just "Forward Difference" and the tolerance fields below are not shown.
        ''' </summary>
        Public DifferenceMethod As Integer
        Public RelativeTolerance As Single
        Public AbsoluteTolerance As Single
        Public AbsoluteToleranceUnits As String
        Public MaxIterations As Integer
        Public Relaxation As Single
        Public AbsoluteToleranceFt As Single 'Unit converted value
        Public CavitationModel As cavitationModelEnum
        Public TransientFrictionModel As transientFrictionModelEnum
        ''' <summary>
        ''' UseThreads is an Integer used as a condition: 0 displays "None" and any nonzero value,
        ''' such as 1 or -1, displays "Automatic".
        ''' </summary>
        Public UseThreads As Integer
        Public NumPipeCalcThreads As Integer
        Public NumPipeTransientThreads As Integer
        ''' <summary>
        ''' StopOnArtificialTransient is likewise an Integer flag: nonzero shows "Yes" and 0 shows
        ''' "No".
        ''' </summary>
        Public StopOnArtificialTransient As Integer
        ''' <summary>
        ''' The criteria value is shown with "%" appended, so 5 displays as "Criteria = 5%".
        ''' </summary>
        Public ArtificialTransientCriteria As Single
        Public ArtificialTransientMinFlowCriteria As Single
        Public ArtificialTransientMinFlowCriteriaUnits As String
        ''' <summary>
        ''' PSI is shown for both cavity models. VoidFraction and its reference pressure with units
        ''' are shown only for the gas cavity model, and VoidReferencePressurePSIA is only copied.
        ''' </summary>
        Public PSI As Single
        Public VoidFraction As Single
        Public VoidFractionReferencePressure As Single
        Public VoidFractionReferencePressureUnits As String
        Public VoidReferencePressurePSIA As Single
        ''' <summary>
        ''' The filling gas properties are carried by CopyMeFrom but are not part of any display
        ''' text in this structure.
        ''' </summary>
        Public FillingGasMolecularWeight As Single
        Public FillingGasIsentropicExpansionFactor As Single
        Public FillingGasPolytropicConstant As Single

        '1303 items
        Friend FillingATRPressureTolType As FillingATRToleranceType

        ''' <summary>
        ''' Members number implicitly from 0 to 3. Because a new structure starts with
        ''' FillingATRPressureTolType at 0, an unset tolerance type reads as AbsoluteOnly and
        ''' displays "Absolute Only".
        ''' </summary>
        Friend Enum FillingATRToleranceType As Integer
            AbsoluteOnly
            RelativeOnly
            BothAbsoluteAndRelative
            EitherAbsoluteOrRelative
        End Enum


        ''' <summary>
        ''' These filling settings all appear, one per line, in the TransCtrlFillingATRSettings
        ''' text. Only the absolute tolerance carries a units string.
        ''' </summary>
        Friend FillingATRPressureAbsTol As Single
        Friend FillingATRPressureAbsTolUnits As String
        Friend FillingATRPressureRelTol As Single
        Friend FillingATRMaxNumberBlocks As Integer
        Friend FillingATRTimeStepsPerBlock As Integer
        Friend FillingATRSuccessiveBlocksRequired As Integer
        Friend FillingATRHaltIfNoSteadyFound As Boolean

        ''' <summary>
        ''' Only the four declared members have labels. Any other value falls out of the Select and
        ''' returns Nothing, which the &amp; concatenation in the filling text treats as an empty
        ''' string.
        ''' </summary>
        Friend Function GetFillingATRToleranceTypeString(ToleranceType As FillingATRToleranceType) As String
            'displayable text as a function of enum
            Select Case ToleranceType
                Case FillingATRToleranceType.AbsoluteOnly
                    Return "Absolute Only"
                Case FillingATRToleranceType.RelativeOnly
                    Return "Relative Only"
                Case FillingATRToleranceType.BothAbsoluteAndRelative
                    Return "Both Absolute And Relative"
                Case FillingATRToleranceType.EitherAbsoluteOrRelative
                    Return "Either Absolute Or Relative"
            End Select
        End Function

        ''' <summary>
        ''' Each checkpoint option is a CheckpointDiagFreq paired with the time, step, interval or
        ''' final-step count it applies to. The checkpoint text shows that value only when the
        ''' option is not Never.
        ''' </summary>
        Public CheckpointWriteAtEndOfRun As Boolean
        Public CheckpointOnErrorFileLimit As Integer
        Public CheckpointCreateAtTimeOpt As CheckpointDiagFreq
        Public CheckpointSpecifiedTime As Double
        Public CheckpointSpecifiedTimeUnits As String
        Public CheckpointCreateAtStepOpt As CheckpointDiagFreq
        Public CheckpointSpecifiedStep As Integer
        Public CheckpointCreateAtPeriodicStepOpt As CheckpointDiagFreq
        Public CheckpointSpecifiedStepInterval As Integer
        Public CheckpointCreateForFinalStepsOpt As CheckpointDiagFreq
        Public CheckpointSpecifiedFinalStepCount As Integer

        ''' <summary>
        ''' True only for the vapor (DVCM) or gas (DGCM) cavity model. cavitationModelNone and any
        ''' other value give False.
        ''' </summary>
        ReadOnly Property IsCavitationModeled As Boolean
            Get
                Return Me.CavitationModel = cavitationModelEnum.cavitationModelDVCM OrElse Me.CavitationModel = cavitationModelEnum.cavitationModelDGCM
            End Get
        End Property

        ''' <summary>
        ''' Builds a new dictionary that maps two TransientControlParameterID values, as Integer
        ''' keys 1 and 2, to their grid labels. Building a fresh dictionary on each call keeps
        ''' Dictionary.Add from meeting a duplicate key.
        ''' </summary>
        Friend Function GetTransientControlParamDictionary() As Dictionary(Of Integer, String)

            ' As in the sectioning dictionary, EXE_Mode decides whether runtime errors here are
            ' skipped or raised to the caller.
            If EXE_Mode = True Then
                On Error Resume Next
            End If

            Dim dict As New Dictionary(Of Integer, String)
            With dict
                .Add(TransientControlParameterID.TransCtrlAnalysisType, "Time Simulation")
                .Add(TransientControlParameterID.TransCtrlIDTimeDuration, "Simulation Duration")
            End With
            Return dict

        End Function

        ''' <summary>
        ''' Returns one display string per parameter ID, with multi-line values joined by vbNewLine.
        ''' iScenario defaults to 0, which keeps the time step in the time-duration text coming from
        ''' this structure.
        ''' </summary>
        Friend Function GetTransientControlParameterValue(TransCtrlID As TransientControlParameterID, Optional iScenario As Integer = 0) As Object
            Select Case TransCtrlID
                Case TransientControlParameterID.TransCtrlIDTimeDuration

                    Dim TransientControlStr As String
                    TransientControlStr = ""

                    ' The start, stop and step values all depend on the time units being present.
                    ' If they are absent, every line, including the step count, reads "Undefined".
                    ' Example: StartTime 0, StopTime 10, TimeUnits "sec", TimeStep 0.01 "sec" and
                    ' 1000 steps give "Start Time = 0 sec", "Stop Time = 10 sec", "Time Step =
                    ' 0.01 sec" and "Total Time Steps = 1000".
                    If CommonStrings.UnitsExist(Me.TimeUnits) Then
                        TransientControlStr &= "Start Time = " & Me.StartTime & " " & Me.TimeUnits
                        TransientControlStr &= vbNewLine & "Stop Time = " & Me.StopTime & " " & Me.TimeUnits
                        ' With a scenario index above 0, the step comes from that scenario's
                        ' sectioning TimeStep and so reads, for example, "0.01 Seconds" instead of
                        ' this structure's TimeStep and TimeStepUnits.
                        TransientControlStr &= vbNewLine & "Time Step = " & If(iScenario > 0, ScenarioMgr.Scenario(iScenario).GetScenarioSectioningProps.GetSectioningParameterValue(SectioningProperties.SectioningParameterID.SectioningIDTimeStep), Me.TimeStep & " " & Me.TimeStepUnits)
                        TransientControlStr &= vbNewLine & "Total Time Steps = " & Me.TotalTimeSteps
                    Else
                        TransientControlStr &= "Start Time = Undefined"
                        TransientControlStr &= vbNewLine & "Stop Time = Undefined"
                        TransientControlStr &= vbNewLine & "Time Step = Undefined"
                        TransientControlStr &= vbNewLine & "Total Time Steps = Undefined"
                    End If

                    Return TransientControlStr

                Case TransientControlParameterID.TransCtrlIDFiniteTankSettings
                    If Me.DifferenceMethod = DifferenceMethodEnum.fdForwardDifferenceMethod Then
                        Return "Forward Difference"
                    Else
                        Dim TransientControlStr As String
                        ' CObj gives both branches of If a common Object type, so either the
                        ' number or the word "Undefined" can be returned. A RelativeTolerance of 0
                        ' or below shows "Undefined".
                        TransientControlStr = "Relative = " & If(Me.RelativeTolerance > 0, CObj(Me.RelativeTolerance), "Undefined")
                        ' The absolute tolerance is shown only when UnitsExist accepts its units
                        ' string. Relaxation and MaxIterations follow the same rule as the
                        ' relative tolerance: 0 or below means "Undefined".
                        TransientControlStr &= vbNewLine & "Absolute = " & If(UnitsExist(Me.AbsoluteToleranceUnits), Me.AbsoluteTolerance & " " & Me.AbsoluteToleranceUnits, "Undefined")
                        TransientControlStr &= vbNewLine & "Relaxation = " & If(Relaxation > 0, CObj(Me.Relaxation), "Undefined")
                        TransientControlStr &= vbNewLine & "Maximum = " & If(Me.MaxIterations > 0, CObj(Me.MaxIterations), "Undefined")
                        Return TransientControlStr
                    End If

                Case TransientControlParameterID.TransCtrlIDCavitationSettings
                    Dim cavitationStr As String
                    If CavitationModel = cavitationModelEnum.cavitationModelNone Then
                        Return "Not Modeled"
                    ElseIf CavitationModel = cavitationModelEnum.cavitationModelDVCM Then
                        ' Example: the vapor cavity model with PSI 1 gives two lines, "Discrete
                        ' Vapor Cavity Model" and "Psi = 1".
                        cavitationStr = "Discrete Vapor Cavity Model" & vbNewLine & "Psi = " & Me.PSI
                        Return cavitationStr
                    ElseIf CavitationModel = cavitationModelEnum.cavitationModelDGCM Then
                        ' The gas cavity model adds the initial void fraction and the reference
                        ' pressure with its units to the Psi line, making four lines in total.
                        cavitationStr = "Discrete Gas Cavity Model" & vbNewLine & "Psi = " & Me.PSI
                        cavitationStr += vbNewLine & "Initial Void Fraction = " & Me.VoidFraction
                        cavitationStr += vbNewLine & "Void Fraction Reference Pressure = " & Me.VoidFractionReferencePressure & " " & Me.VoidFractionReferencePressureUnits
                        Return cavitationStr
                    Else
                    End If

                Case TransientControlParameterID.TransCtrlIDArtificialTransientSettings
                    Dim TransientControlStr As String
                    TransientControlStr = "Stop Run if Artificial Transient is Detected = " & If(Me.StopOnArtificialTransient, "Yes", "No")
                    TransientControlStr &= vbNewLine & "Criteria = " & Me.ArtificialTransientCriteria & "%"
                    ' The minimum-flow line joins the value and its units with a space, as in
                    ' "Ignore Flows Less Than 0.5 gpm".
                    TransientControlStr &= vbNewLine & "Ignore Flows Less Than " & Me.ArtificialTransientMinFlowCriteria & " " & Me.ArtificialTransientMinFlowCriteriaUnits
                    Return TransientControlStr

                Case TransientControlParameterID.TransCtrlIDVariableResistance
                    ' The three friction models map to fixed labels: FixedSteady shows "Constant",
                    ' TV_Simple shows the simple time-varying label, and TV_Brunone shows the
                    ' Brunone label.
                    If Me.TransientFrictionModel = transientFrictionModelEnum.FixedSteady Then
                        Return "Constant"
                    ElseIf Me.TransientFrictionModel = transientFrictionModelEnum.TV_Simple Then
                        Return "Time Varying - Simple"
                    ElseIf Me.TransientFrictionModel = transientFrictionModelEnum.TV_Brunone Then
                        Return "Time Varying - Advanced - Unsteady Brunone"
                    Else
                    End If

                Case TransientControlParameterID.TransCtrlIDThreading
                    Return If(Me.UseThreads, "Automatic", "None")

                Case TransientControlParameterID.TransCtrlIDAdvanced
                Case TransientControlParameterID.TransCtrlIDCheckpoint
                    Dim TransientControlStr As String
                    ' The checkpoint text always starts with the end-of-run flag and the on-error
                    ' file limit. Four option lines follow, in the order time, step, periodic step
                    ' and final steps.
                    TransientControlStr = "Write checkpoint at end of run = " & If(Me.CheckpointWriteAtEndOfRun, "Yes", "No")
                    TransientControlStr &= vbNewLine & "Maximum checkpoint files to write on error = " & Me.CheckpointOnErrorFileLimit.ToString
                    Dim CurrentOptionText As String
                    ' Each option line starts with the text ComponentData.Text returns for the
                    ' option's CheckpointDiagFreq. The specified value is appended only when the
                    ' option is not Never; otherwise a generic sentence without a value is used.
                    If Me.CheckpointCreateAtTimeOpt <> ComponentData.CheckpointDiagFreq.Never Then
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtTimeOpt) + "create a checkpoint file at time = " + Me.CheckpointSpecifiedTime.ToString + Me.CheckpointSpecifiedTimeUnits)
                    Else
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtTimeOpt) + "create a checkpoint file at a specified time.")
                    End If
                    TransientControlStr &= vbNewLine & CurrentOptionText

                    If Me.CheckpointCreateAtStepOpt <> ComponentData.CheckpointDiagFreq.Never Then
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtStepOpt) + "create a checkpoint file at time step = " + Me.CheckpointSpecifiedStep.ToString)
                    Else
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtStepOpt) + "create a checkpoint file at a specified time step.")
                    End If
                    TransientControlStr &= vbNewLine & CurrentOptionText

                    ' Example: a periodic option other than Never with an interval of 100 ends the
                    ' line with "every = 100 steps."
                    If Me.CheckpointCreateAtPeriodicStepOpt <> ComponentData.CheckpointDiagFreq.Never Then
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtPeriodicStepOpt) + "create a checkpoint file periodically, every = " + Me.CheckpointSpecifiedStepInterval.ToString + " steps.")
                    Else
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateAtPeriodicStepOpt) + "create a checkpoint file periodically.")
                    End If
                    TransientControlStr &= vbNewLine & CurrentOptionText

                    If Me.CheckpointCreateForFinalStepsOpt <> ComponentData.CheckpointDiagFreq.Never Then
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateForFinalStepsOpt) + "create a checkpoint file for the final = " + Me.CheckpointSpecifiedFinalStepCount.ToString + " successful time steps.")
                    Else
                        CurrentOptionText = CStr(ComponentData.Text(Me.CheckpointCreateForFinalStepsOpt) + "create a checkpoint for the final successful time steps.")
                    End If
                    TransientControlStr &= vbNewLine & CurrentOptionText
                    Return TransientControlStr
                Case TransientControlParameterID.TransCtrlFillingATRSettings
                    '// Filling ATR here
                    Dim TransientControlStr As String
                    ' Seven lines: the halt flag, the tolerance type label, the absolute tolerance
                    ' with units, the relative tolerance, then the three block counts.
                    TransientControlStr = "Halt is Steady State Not Found = " & If(Me.FillingATRHaltIfNoSteadyFound, "Yes", "No")
                    TransientControlStr &= vbNewLine & "Tolerance Type = " & Me.GetFillingATRToleranceTypeString(Me.FillingATRPressureTolType)
                    TransientControlStr &= vbNewLine & "Absolute Tolerance = " & Me.FillingATRPressureAbsTol & " " & Me.FillingATRPressureAbsTolUnits
                    TransientControlStr &= vbNewLine & "Relative Tolerance = " & Me.FillingATRPressureRelTol
                    TransientControlStr &= vbNewLine & "Maximum Number Of Blocks = " & Me.FillingATRMaxNumberBlocks
                    TransientControlStr &= vbNewLine & "Time Steps Per Block = " & Me.FillingATRTimeStepsPerBlock
                    TransientControlStr &= vbNewLine & "Successive Blocks Required = " & Me.FillingATRSuccessiveBlocksRequired
                    Return TransientControlStr
            End Select
        End Function

        ''' <summary>
        ''' Members number implicitly from 1 to 10. GetTransientControlParamDictionary uses only the
        ''' first two as keys, while GetTransientControlParameterValue handles them by enum value.
        ''' </summary>
        Friend Enum TransientControlParameterID As Integer
            TransCtrlAnalysisType = 1
            TransCtrlIDTimeDuration
            TransCtrlIDFiniteTankSettings
            TransCtrlIDCavitationSettings
            TransCtrlIDArtificialTransientSettings
            TransCtrlIDVariableResistance
            TransCtrlIDThreading
            TransCtrlIDAdvanced
            TransCtrlIDCheckpoint
            TransCtrlFillingATRSettings '1303 item: add to data grid parameters
        End Enum

        ''' <summary>
        ''' As with the sectioning copy, only the variable this is called on changes, because this
        ''' is a Structure. The checkpoint settings are assigned here as well.
        ''' A new field has to be added here to carry over between scenarios.
        ''' </summary>
        Friend Sub CopyMeFrom(ByVal OtherTransientControl As TransientControlStyle)
            ' Each value is copied together with its units string, such as StartTime with
            ' TimeUnits. Copying one without the other would change what the number means, for
            ' example 5 minutes turning into 5 seconds.
            Me.StartTime = OtherTransientControl.StartTime
            Me.StopTime = OtherTransientControl.StopTime
            Me.TimeUnits = OtherTransientControl.TimeUnits
            Me.StartTimeSeconds = OtherTransientControl.StartTimeSeconds
            Me.StopTimeSeconds = OtherTransientControl.StopTimeSeconds


            Me.SimulationEndType = OtherTransientControl.SimulationEndType
            Me.EventOrDesignAlertName = OtherTransientControl.EventOrDesignAlertName
            Me.EventOrDesignAlertID = OtherTransientControl.EventOrDesignAlertID
            Me.Frequency = OtherTransientControl.Frequency
            Me.TotalTimeSteps = OtherTransientControl.TotalTimeSteps
            Me.TimeStep = OtherTransientControl.TimeStep
            Me.TimeStepUnits = OtherTransientControl.TimeStepUnits
            Me.TimeStepSeconds = OtherTransientControl.TimeStepSeconds
            Me.TimeFormat = OtherTransientControl.TimeFormat
            Me.DifferenceMethod = OtherTransientControl.DifferenceMethod
            Me.RelativeTolerance = OtherTransientControl.RelativeTolerance
            Me.AbsoluteTolerance = OtherTransientControl.AbsoluteTolerance
            Me.AbsoluteToleranceUnits = OtherTransientControl.AbsoluteToleranceUnits
            Me.MaxIterations = OtherTransientControl.MaxIterations
            Me.Relaxation = OtherTransientControl.Relaxation
            Me.AbsoluteToleranceFt = OtherTransientControl.AbsoluteToleranceFt
            Me.CavitationModel = OtherTransientControl.CavitationModel
            Me.TransientFrictionModel = OtherTransientControl.TransientFrictionModel
            Me.UseThreads = OtherTransientControl.UseThreads
            Me.NumPipeCalcThreads = OtherTransientControl.NumPipeCalcThreads
            Me.NumPipeTransientThreads = OtherTransientControl.NumPipeTransientThreads
            Me.StopOnArtificialTransient = OtherTransientControl.StopOnArtificialTransient
            Me.ArtificialTransientCriteria = OtherTransientControl.ArtificialTransientCriteria
            Me.ArtificialTransientMinFlowCriteria = OtherTransientControl.ArtificialTransientMinFlowCriteria
            Me.ArtificialTransientMinFlowCriteriaUnits = OtherTransientControl.ArtificialTransientMinFlowCriteriaUnits
            Me.PSI = OtherTransientControl.PSI
            Me.VoidFraction = OtherTransientControl.VoidFraction
            Me.VoidFractionReferencePressure = OtherTransientControl.VoidFractionReferencePressure
            Me.VoidFractionReferencePressureUnits = OtherTransientControl.VoidFractionReferencePressureUnits
            Me.VoidReferencePressurePSIA = OtherTransientControl.VoidReferencePressurePSIA
            Me.FillingGasMolecularWeight = OtherTransientControl.FillingGasMolecularWeight
            Me.FillingGasIsentropicExpansionFactor = OtherTransientControl.FillingGasIsentropicExpansionFactor
            Me.FillingGasPolytropicConstant = OtherTransientControl.FillingGasPolytropicConstant
            '1303 items
            Me.FillingATRPressureTolType = OtherTransientControl.FillingATRPressureTolType
            Me.FillingATRPressureAbsTol = OtherTransientControl.FillingATRPressureAbsTol
            Me.FillingATRPressureAbsTolUnits = OtherTransientControl.FillingATRPressureAbsTolUnits
            Me.FillingATRPressureRelTol = OtherTransientControl.FillingATRPressureRelTol
            Me.FillingATRMaxNumberBlocks = OtherTransientControl.FillingATRMaxNumberBlocks
            Me.FillingATRTimeStepsPerBlock = OtherTransientControl.FillingATRTimeStepsPerBlock
            Me.FillingATRSuccessiveBlocksRequired = OtherTransientControl.FillingATRSuccessiveBlocksRequired
            Me.FillingATRHaltIfNoSteadyFound = OtherTransientControl.FillingATRHaltIfNoSteadyFound
            Me.CheckpointWriteAtEndOfRun = OtherTransientControl.CheckpointWriteAtEndOfRun
            Me.CheckpointOnErrorFileLimit = OtherTransientControl.CheckpointOnErrorFileLimit
            Me.CheckpointCreateAtTimeOpt = OtherTransientControl.CheckpointCreateAtTimeOpt
            Me.CheckpointSpecifiedTime = OtherTransientControl.CheckpointSpecifiedTime
            Me.CheckpointSpecifiedTimeUnits = OtherTransientControl.CheckpointSpecifiedTimeUnits
            Me.CheckpointCreateAtStepOpt = OtherTransientControl.CheckpointCreateAtStepOpt
            Me.CheckpointSpecifiedStep = OtherTransientControl.CheckpointSpecifiedStep
            Me.CheckpointCreateAtPeriodicStepOpt = OtherTransientControl.CheckpointCreateAtPeriodicStepOpt
            Me.CheckpointSpecifiedStepInterval = OtherTransientControl.CheckpointSpecifiedStepInterval
            Me.CheckpointCreateForFinalStepsOpt = OtherTransientControl.CheckpointCreateForFinalStepsOpt
            Me.CheckpointSpecifiedFinalStepCount = OtherTransientControl.CheckpointSpecifiedFinalStepCount

        End Sub


    End Structure

    Partial Public Structure PFAParamsStruct
        'NEW (9/25/14+)
        Public PulsationFrequencyAnalysisMode As pulsationFreqAnalysisModeEnum
        Public UsePulsationSteadying As Boolean
        ''' <summary>
        ''' The junction index is stored beside the location tag. Neither is derived from the other
        ''' anywhere in this structure.
        ''' </summary>
        Public PFAPulseLocationTag As Integer 'set in reference to JctIndex
        Public PFAPulseLocationJctIndex As Integer
        Public PFAPulseSource As PFAPulseSourceEnum
        Public ReciprocatingCompressorTag As Integer 'set in reference to PFAPulseSource
        Public PFAPumpSpeed As Single
        Public PFAPumpNumHeads As Integer
        Public EvaluatingAPI618 As Boolean
        Public MinNumFequencySamples As Integer
        Public PFACutoffFequencyType As pfacutofftypeEnum
        Public PFACutoffFrequency As Single
        Public PFANumHeads_CutoffFreq As Integer
        Public PFAPumpSpeed_CutoffFreq As Single
        Public PFAPumpSpeedBuffer As Single
        ''' <summary>
        ''' The magnitude type chooses how the pulse size is given. PFAUserPulseMagnitudeValue keeps
        ''' the entered number with its units string, next to a separate stored magnitude value.
        ''' </summary>
        Public PFAPulseMagnitudeType As PulseMagnitudeType
        Public PFAUserPulseMagnitudeValue As Single
        Public PFAPulseMagnitudeUnits As String
        Public PFAPulseMagnitudeValue As Single 'PSI
        ''' <summary>
        ''' The allowed mismatch in average pressure has a tolerance type, an absolute value with
        ''' its own units string, and a relative value.
        ''' </summary>
        Public AllowedMismatchAvgPressure_ToleranceType As ToleranceType
        Public AllowedMismatchAvgPressure_Absolute As Single
        Public AllowedMismatchAvgPressure_Absolute_Units As String
        Public AllowedMismatchAvgPressure_Relative As Single
        ''' <summary>
        ''' The settling limits are a maximum number of blocks, the revolutions or steps in each
        ''' block, and how many successive blocks are required.
        ''' </summary>
        Public MaximumSettlingBlocks As Integer
        Public RevolutionsOrStepsPerSettlingBlock As Integer
        Public SuccessiveSettlingBlocksRequired As Integer

        Friend Sub Initialize()


        End Sub

        Friend Sub InitializeDataTable()

        End Sub
    End Structure

#End Region

End Module
