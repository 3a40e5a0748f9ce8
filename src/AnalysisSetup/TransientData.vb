Namespace AnalysisSetup
' *  Data
' *  ********************************************************************************************
Friend Class TransientData : Inherits DataSection


#Region "Data Declarations"
    '' Data
    Friend bhk As ComponentData.TransientControlStyle
#End Region


#Region "Constructor"
    ''' <summary>
    ''' A new section starts as a copy of the shared ComponentData.TransientControl settings, not of
    ''' the values from LoadTransientControlDefaults.
    ''' </summary>
    Public Sub New()
        ' * New:
        ' *   All members of our private structures must be defined, or their compiler set defaults
        ' *   will be used. The default compiler use is not the same as the use of defined default
        ' *   values.

        ' Copy Today's values from ComponentData
        bhk.CopyMeFrom(ComponentData.TransientControl)
    End Sub
#End Region


#Region "Data Copying"
    '***************************************************************************
    Friend Overrides Sub CopyMeFrom(ByVal TransientDataIn As CodeBase.AnalysisSetup.DataSection, _
                                    Optional ByVal SubSection As CodeBase.AnalysisSetup.Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        ' * CopyMeFrom:
        ' *   Updates data from another object of same type and data members.

        ' Local declarations
        Dim Block_In As TransientData

        ' TryCast yields Nothing for a section of another type.
        Block_In = TryCast(TransientDataIn, TransientData)
        ' In that case the copy is skipped silently and the current values stay unchanged.
        If Block_In Is Nothing Then Exit Sub

        ' Only bhk is copied. SubSection is not consulted, so a call for a single section still
        ' copies every section's values.
        With Block_In
            ' Copy current values
            Me.bhk.CopyMeFrom(.bhk)
        End With

    End Sub

    '***************************************************************************
    Friend Overrides Function IsEquivalentTo(ByVal TransientDataIn As DataSection, _
                                             Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
        ' * IsEquivalentTo:
        ' *   Compare items with another structure for equivalence.

        ' Compares items for equivalence, not necessarily equality.
        ' This is a minimal requirement to bother with saving data.
        Dim Block_In As TransientData

        ' A section of another type is never treated as equivalent.
        Block_In = TryCast(TransientDataIn, TransientData)
        ' The caller therefore sees a mismatched section as changed.
        If Block_In Is Nothing Then Return False

        ' SubSection selects one section or all of them. The checks return at the first mismatch
        ' found.
        With Block_In
 
            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.SimulationDuration Then
                ' Compare all the items for this section

                ' Start Time may be entered with other time units, but is stored internally only as seconds
                If .bhk.StartTime <> Me.bhk.StartTime Or .bhk.TimeUnits <> Me.bhk.TimeUnits Then Return False

                ' Stop Time may be entered with other time units, but is stored internally only as seconds
                If .bhk.StopTime <> Me.bhk.StopTime Or .bhk.TimeUnits <> Me.bhk.TimeUnits Then Return False

                ' Time Step may be entered with other time units, but is stored internally only as seconds
                If .bhk.TimeStep <> Me.bhk.TimeStep Or
                    .bhk.TimeStepUnits <> Me.bhk.TimeStepUnits Then Return False

                ' Output Save Frequency
                If .bhk.Frequency <> Me.bhk.Frequency Then Return False

                ' Finite Tank Liquid Level Adjustments
                If .bhk.DifferenceMethod <> Me.bhk.DifferenceMethod Then Return False

                ' Relative Tolerance
                If .bhk.RelativeTolerance <> Me.bhk.RelativeTolerance Then Return False

                ' Absolute Tolerance
                If .bhk.AbsoluteTolerance <> Me.bhk.AbsoluteTolerance Or
                    .bhk.AbsoluteToleranceUnits <> Me.bhk.AbsoluteToleranceUnits Then Return False

                ' Relaxation
                If .bhk.Relaxation <> Me.bhk.Relaxation Then Return False

                ' Maximum
                If .bhk.MaxIterations <> Me.bhk.MaxIterations Then Return False

            End If

            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Cavitation Then
                ' Compare all the items for this section
                If .bhk.CavitationModel <> Me.bhk.CavitationModel Then Return False
                ' PSI and void fraction are compared whatever cavitation model is selected. A
                ' change in them therefore counts as a difference even under None or DVCM.
                If .bhk.PSI <> Me.bhk.PSI Then Return False
                If .bhk.VoidFraction <> Me.bhk.VoidFraction Then Return False
                ' Compares the formatted reference text, not the raw pressure. Any model other
                ' than DGCM gives "N/A" on both sides, so a change in reference pressure or its
                ' units only counts as a difference while DGCM is selected.
                If (.VoidReferenceString <> VoidReferenceString) Then Return False
                ' The filling gas properties are compared regardless of the selected model.
                If .bhk.FillingGasMolecularWeight <> Me.bhk.FillingGasMolecularWeight Then Return False
                If .bhk.FillingGasIsentropicExpansionFactor <> Me.bhk.FillingGasIsentropicExpansionFactor Then Return False
                If .bhk.FillingGasPolytropicConstant <> Me.bhk.FillingGasPolytropicConstant Then Return False
                ' The Filling ATR settings are likewise compared regardless of the selected model.
                If .bhk.FillingATRPressureTolType <> Me.bhk.FillingATRPressureTolType Then Return False
                If .bhk.FillingATRPressureAbsTol <> Me.bhk.FillingATRPressureAbsTol Then Return False
                If .bhk.FillingATRPressureAbsTolUnits <> Me.bhk.FillingATRPressureAbsTolUnits Then Return False
                If .bhk.FillingATRPressureRelTol <> Me.bhk.FillingATRPressureRelTol Then Return False
                If .bhk.FillingATRMaxNumberBlocks <> Me.bhk.FillingATRMaxNumberBlocks Then Return False
                If .bhk.FillingATRTimeStepsPerBlock <> Me.bhk.FillingATRTimeStepsPerBlock Then Return False
                If .bhk.FillingATRSuccessiveBlocksRequired <> Me.bhk.FillingATRSuccessiveBlocksRequired Then Return False
                If .bhk.FillingATRHaltIfNoSteadyFound <> Me.bhk.FillingATRHaltIfNoSteadyFound Then Return False

            End If

            ' Only the friction model value itself is compared for this section.
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientFriction Then
                ' Compare all the items for this section

                If .bhk.TransientFrictionModel <> Me.bhk.TransientFrictionModel Then Return False

            End If


            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientCheckpoint Then
                ' Compare all the items for this section

                ' Create every ___ time steps
                If .bhk.CheckpointCreateAtPeriodicStepOpt <> Me.bhk.CheckpointCreateAtPeriodicStepOpt Then Return False

                ' Create at time step
                If .bhk.CheckpointCreateAtStepOpt <> Me.bhk.CheckpointCreateAtStepOpt Then Return False

                ' Create at time ___
                If .bhk.CheckpointCreateAtTimeOpt <> Me.bhk.CheckpointCreateAtTimeOpt Then Return False

                ' Create for the final _ time steps
                If .bhk.CheckpointCreateForFinalStepsOpt <> Me.bhk.CheckpointCreateForFinalStepsOpt Then Return False

                ' File count limit
                If .bhk.CheckpointOnErrorFileLimit <> Me.bhk.CheckpointOnErrorFileLimit Then Return False

                ' Create for the final _ time steps
                If .bhk.CheckpointSpecifiedFinalStepCount <> Me.bhk.CheckpointSpecifiedFinalStepCount Then Return False

                ' Create at time step _
                If .bhk.CheckpointSpecifiedStep <> Me.bhk.CheckpointSpecifiedStep Then Return False

                ' Create every _ time steps
                If .bhk.CheckpointSpecifiedStepInterval <> Me.bhk.CheckpointSpecifiedStepInterval Then Return False

                ' Create at time _
                If .bhk.CheckpointSpecifiedTime <> Me.bhk.CheckpointSpecifiedTime Then Return False

                ' Create at time  _ Units
                If .bhk.CheckpointSpecifiedTimeUnits <> Me.bhk.CheckpointSpecifiedTimeUnits Then Return False

                ' Write a checkpoint file at the end of the transient run
                If .bhk.CheckpointWriteAtEndOfRun <> Me.bhk.CheckpointWriteAtEndOfRun Then Return False

            End If

            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverInitiation Then
                ' Compare all the items for this section

            End If

        End With

        ' Reaching this point means no compared field differed in the requested sections.
        ' TransientSolverInitiation holds no fields, so it always passes.
        Return True

    End Function

    '***************************************************************************
    Friend Overrides Function GetMyDifferencesListRelativeTo(ByVal TransientDataIn As DataSection, _
                                                             Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) _
                                                             As System.Text.StringBuilder
        ' * GetMyDifferencesListRelativeTo:
        ' *   Generate difference text.

        ' Create one big string from lots of little ones with a linefeed between.
        ' Return whatever string is created.

        ' Local declarations
        Dim Block_In As TransientData
        ' An empty builder is the result both when nothing differs and when the input is of
        ' another type.
        Dim sb As New System.Text.StringBuilder

        Block_In = TryCast(TransientDataIn, TransientData)
        ' Unlike IsEquivalentTo, a section of another type yields an empty list here, not a
        ' reported difference.
        If Block_In Is Nothing Then Return sb

        ' Each call to GetDifferenceStringForInput passes the label, then the input's value, then
        ' this object's value.
        With Block_In

            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.SimulationDuration Then
                ' Compare all the items for this section

                ' Start Time
                If .bhk.StartTime <> Me.bhk.StartTime Or .bhk.TimeUnits <> Me.bhk.TimeUnits Then
                    ' The line is written as value, a space, then units, for example "0 sec". It
                    ' also appears when only TimeUnits differs and the start time itself is equal.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Start Time", CStr(.bhk.StartTime) & " " & .bhk.TimeUnits, CStr(Me.bhk.StartTime) & " " & Me.bhk.TimeUnits))
                End If

                ' Stop Time
                If .bhk.StopTime <> Me.bhk.StopTime Or .bhk.TimeUnits <> Me.bhk.TimeUnits Then
                    ' Uses StopTimeString, so a stored -1 is shown as undefined and not as a
                    ' number.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Stop Time", .StopTimeString, Me.StopTimeString))
                End If

                ' Time Step
                If .bhk.TimeStep <> Me.bhk.TimeStep Or
                    .bhk.TimeStepUnits <> Me.bhk.TimeStepUnits Then
                    ' A change in the step units alone also produces this line.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Time Step", CStr(.bhk.TimeStep) & " " & .bhk.TimeStepUnits, CStr(Me.bhk.TimeStep) & " " & Me.bhk.TimeStepUnits))
                End If

                ' Output Save Frequency
                If .bhk.Frequency <> Me.bhk.Frequency Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Output Save Frequency", CStr(.bhk.Frequency), CStr(Me.bhk.Frequency)))
                End If

                ' Finite Tank Liquid Level Adjustments
                If .bhk.DifferenceMethod <> Me.bhk.DifferenceMethod Then
                    ' The enum is shown as text through DifferenceMethodString.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Finite Tank Liquid Level Adjustments", .DifferenceMethodString, Me.DifferenceMethodString))
                End If

                ' Relative Tolerance
                If .bhk.RelativeTolerance <> Me.bhk.RelativeTolerance Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Relative Tolerance", CStr(.bhk.RelativeTolerance), CStr(Me.bhk.RelativeTolerance)))
                End If

                ' Absolute Tolerance
                If .bhk.AbsoluteTolerance <> Me.bhk.AbsoluteTolerance Or
                    .bhk.AbsoluteToleranceUnits <> Me.bhk.AbsoluteToleranceUnits Then
                    ' A change in the tolerance units alone also produces this line.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Absolute Tolerance", CStr(.bhk.AbsoluteTolerance) & " " & .bhk.AbsoluteToleranceUnits, CStr(Me.bhk.AbsoluteTolerance) & " " & Me.bhk.AbsoluteToleranceUnits))
                End If

                ' Relaxation
                If .bhk.Relaxation <> Me.bhk.Relaxation Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Relaxation", CStr(.bhk.Relaxation), CStr(Me.bhk.Relaxation)))
                End If

                ' Maximum
                If .bhk.MaxIterations <> Me.bhk.MaxIterations Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Maximum", CStr(.bhk.MaxIterations), CStr(Me.bhk.MaxIterations)))
                End If

            End If

            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Cavitation Then
                ' Compare all the items for this section
                If .bhk.CavitationModel <> Me.bhk.CavitationModel Then
                    ' The model is shown through CavitationModelString.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Cavitation Model", .CavitationModelString, Me.CavitationModelString))
                End If
                ' PSI
                If .bhk.PSI <> Me.bhk.PSI Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("PSI", CStr(.bhk.PSI), CStr(Me.bhk.PSI)))
                End If
                ' Void Fraction
                If .bhk.VoidFraction <> Me.bhk.VoidFraction Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Initial Void Fraction", CStr(.bhk.VoidFraction), CStr(Me.bhk.VoidFraction)))
                End If
                ' Void reference pressure
                If (.VoidReferenceString <> VoidReferenceString) Then
                    ' Shows "N/A" on any side whose model is not DGCM.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Initial Void Reference Pressure", .VoidReferenceString, Me.VoidReferenceString))
                End If
                ' Gas Molecular Weight
                If .bhk.FillingGasMolecularWeight <> Me.bhk.FillingGasMolecularWeight Then
                    ' The gas properties are listed whenever they differ, whatever cavitation
                    ' model is selected.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Gas Molecular Weight", CStr(.bhk.FillingGasMolecularWeight), CStr(Me.bhk.FillingGasMolecularWeight)))
                End If
                ' Gas Isentropic Expansion Factor
                If .bhk.FillingGasIsentropicExpansionFactor <> Me.bhk.FillingGasIsentropicExpansionFactor Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Gas Isentropic Expansion Factor", CStr(.bhk.FillingGasIsentropicExpansionFactor), CStr(Me.bhk.FillingGasIsentropicExpansionFactor)))
                End If
                ' Gas Polytropic Constant
                If .bhk.FillingGasPolytropicConstant <> Me.bhk.FillingGasPolytropicConstant Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Gas Polytropic Constant", CStr(.bhk.FillingGasPolytropicConstant), CStr(Me.bhk.FillingGasPolytropicConstant)))
                End If
                ' Filling ATR Tol Type
                If (.bhk.FillingATRPressureTolType <> Me.bhk.FillingATRPressureTolType) Then
                    ' Both sides are turned into text by the same helper on the shared
                    ' TransientControl object.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Tol Type", ComponentData.TransientControl.GetFillingATRToleranceTypeString(.bhk.FillingATRPressureTolType), ComponentData.TransientControl.GetFillingATRToleranceTypeString(Me.bhk.FillingATRPressureTolType)))
                End If
                ' Filling ATR pressure tolerance absolute
                If (.bhk.FillingATRPressureAbsTol <> Me.bhk.FillingATRPressureAbsTol) Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Abs Tol", CStr(.bhk.FillingATRPressureAbsTol), CStr(Me.bhk.FillingATRPressureAbsTol)))
                End If
                ' Filling ATR pressure tolerance absolute units
                If (.bhk.FillingATRPressureAbsTolUnits <> Me.bhk.FillingATRPressureAbsTolUnits) Then
                    ' The units are shown as their text form through CStr.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Abs Tol Units", CStr(.bhk.FillingATRPressureAbsTolUnits), CStr(Me.bhk.FillingATRPressureAbsTolUnits)))
                End If
                ' Filling ATR pressure tolerance relative
                If (.bhk.FillingATRPressureRelTol <> Me.bhk.FillingATRPressureRelTol) Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Rel Tol", CStr(.bhk.FillingATRPressureRelTol), CStr(Me.bhk.FillingATRPressureRelTol)))
                End If
                ' Filling ATR Maximum Number Time Step Blocks
                If (.bhk.FillingATRMaxNumberBlocks <> Me.bhk.FillingATRMaxNumberBlocks) Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Max Blocks", CStr(.bhk.FillingATRMaxNumberBlocks), CStr(Me.bhk.FillingATRMaxNumberBlocks)))
                End If
                ' Filling ATR Number of Time Steps Per Block
                If (.bhk.FillingATRTimeStepsPerBlock <> Me.bhk.FillingATRTimeStepsPerBlock) Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Steps Per Block", CStr(.bhk.FillingATRTimeStepsPerBlock), CStr(Me.bhk.FillingATRTimeStepsPerBlock)))
                End If
                ' Filling ATR Number of Successive Time Step Blocks
                If (.bhk.FillingATRSuccessiveBlocksRequired <> Me.bhk.FillingATRSuccessiveBlocksRequired) Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Blocks Required", CStr(.bhk.FillingATRSuccessiveBlocksRequired), CStr(Me.bhk.FillingATRSuccessiveBlocksRequired)))
                End If
                ' Halt Filling ATR With No Steady Solution Found
                If (.bhk.FillingATRHaltIfNoSteadyFound <> Me.bhk.FillingATRHaltIfNoSteadyFound) Then
                    ' CStr of a Boolean gives "True" or "False".
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Filling ATR Halt On No Steady", CStr(.bhk.FillingATRHaltIfNoSteadyFound), CStr(Me.bhk.FillingATRHaltIfNoSteadyFound)))
                End If

            End If
            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientFriction Then
                ' Compare all the items for this section

                ' Friction Model
                If .FrictionModelString <> Me.FrictionModelString Then
                    ' The friction model is compared by its display text, not by its enum value.
                    ' Two values with no case in FrictionModelString both give Nothing, which
                    ' compares equal here, so no line is listed for them.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Pipe Friction During Simulation", .FrictionModelString, Me.FrictionModelString))
                End If

            End If


            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientCheckpoint Then
                ' Compare all the items for this section

                ' Create every ___ time steps
                If .bhk.CheckpointCreateAtPeriodicStepOpt <> Me.bhk.CheckpointCreateAtPeriodicStepOpt Then
                    ' The four option flags are shown through ComponentData.Text. The values below
                    ' are shown through CStr.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create every'", CStr(ComponentData.Text(.bhk.CheckpointCreateAtPeriodicStepOpt)), CStr(ComponentData.Text(Me.bhk.CheckpointCreateAtPeriodicStepOpt))))
                End If

                ' Create at time step
                If .bhk.CheckpointCreateAtStepOpt <> Me.bhk.CheckpointCreateAtStepOpt Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create at time step'", CStr(ComponentData.Text(.bhk.CheckpointCreateAtStepOpt)), CStr(ComponentData.Text(Me.bhk.CheckpointCreateAtStepOpt))))
                End If

                ' Create at time ___
                If .bhk.CheckpointCreateAtTimeOpt <> Me.bhk.CheckpointCreateAtTimeOpt Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create at time'", CStr(ComponentData.Text(.bhk.CheckpointCreateAtTimeOpt)), CStr(ComponentData.Text(Me.bhk.CheckpointCreateAtTimeOpt))))
                End If

                ' Create for the final _ time steps
                If .bhk.CheckpointCreateForFinalStepsOpt <> Me.bhk.CheckpointCreateForFinalStepsOpt Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create for final'", CStr(ComponentData.Text(.bhk.CheckpointCreateForFinalStepsOpt)), CStr(ComponentData.Text(Me.bhk.CheckpointCreateForFinalStepsOpt))))
                End If

                ' File count limit
                If .bhk.CheckpointOnErrorFileLimit <> Me.bhk.CheckpointOnErrorFileLimit Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'File count limit'", CStr(.bhk.CheckpointOnErrorFileLimit), CStr(Me.bhk.CheckpointOnErrorFileLimit)))
                End If

                ' Create for the final _ time steps
                If .bhk.CheckpointSpecifiedFinalStepCount <> Me.bhk.CheckpointSpecifiedFinalStepCount Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create for the final _ time steps' value", CStr(.bhk.CheckpointSpecifiedFinalStepCount), CStr(Me.bhk.CheckpointSpecifiedFinalStepCount)))
                End If

                ' Create at time step _
                If .bhk.CheckpointSpecifiedStep <> Me.bhk.CheckpointSpecifiedStep Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create at time step' value", CStr(.bhk.CheckpointSpecifiedStep), CStr(Me.bhk.CheckpointSpecifiedStep)))
                End If

                ' Create every _ time steps
                If .bhk.CheckpointSpecifiedStepInterval <> Me.bhk.CheckpointSpecifiedStepInterval Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create every' value", CStr(.bhk.CheckpointSpecifiedStepInterval), CStr(Me.bhk.CheckpointSpecifiedStepInterval)))
                End If

                ' Create at time _
                If .bhk.CheckpointSpecifiedTime <> Me.bhk.CheckpointSpecifiedTime Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create at time' value", CStr(.bhk.CheckpointSpecifiedTime), CStr(Me.bhk.CheckpointSpecifiedTime)))
                End If

                ' Create at time _ Units
                If .bhk.CheckpointSpecifiedTimeUnits <> Me.bhk.CheckpointSpecifiedTimeUnits Then
                    ' The units text is passed on as it is stored.
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Create at time' units", .bhk.CheckpointSpecifiedTimeUnits, Me.bhk.CheckpointSpecifiedTimeUnits))
                End If

                ' Write a checkpoint file at the end of the transient run
                If .bhk.CheckpointWriteAtEndOfRun <> Me.bhk.CheckpointWriteAtEndOfRun Then
                    sb.AppendLine(DataSection.GetDifferenceStringForInput("Checkpoint 'Write a checkpoint file at the end of the transient run'", CStr(.bhk.CheckpointWriteAtEndOfRun), CStr(Me.bhk.CheckpointWriteAtEndOfRun)))
                End If

            End If

            '' ******************************************************
            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverInitiation Then
                ' Compare all the items for this section

            End If

        End With

        ' Return string
        If sb.Length > 0 Then sb.Insert(0, vbCrLf) ' Make it look pretty for the diff list
        ' The leading line break is added only when at least one difference was found, so an empty
        ' result stays empty. AppendLine ends every entry with a line break.
        Return sb

    End Function

    '***************************************************************************
    Private Function TimeSimulationText() As String

    End Function

    '***************************************************************************
    Private Function DifferenceMethodString() As String
        ' Every value other than Forward_Difference is shown as "Central Difference".
        DifferenceMethodString = If(bhk.DifferenceMethod = GlobalDeclarations.Finite_Difference_Method.Forward_Difference, "Forward Difference", "Central Difference")
    End Function

    '***************************************************************************
    Private Function StopTimeString() As String
        ' A StopTime of -1 is shown as undefined instead of as a number. For example, 10 with
        ' units "sec" gives "10 sec", and -1 with "sec" gives "Undefined (sec)".
        StopTimeString = If(bhk.StopTime = -1, "Undefined (" & CStr(bhk.TimeUnits) & ")", bhk.StopTime.ToString() & " " & CStr(bhk.TimeUnits))
    End Function

    '***************************************************************************
    Private Function VoidReferenceString() As String
        ' Reference pressure is shown only for DGCM, as value, a space, then units. For example,
        ' 14.7 with units "psia" gives "14.7 psia". Every other model yields "N/A", whatever
        ' pressure is stored.
        VoidReferenceString = If(bhk.CavitationModel <> GlobalDeclarations.cavitationModelEnum.cavitationModelDGCM, "N/A",
                                    (CStr(bhk.VoidFractionReferencePressure) & " " & CStr(bhk.VoidFractionReferencePressureUnits)))
    End Function

    '***************************************************************************
    Private Function CavitationModelString() As String
        ' A model without a case here leaves the result as Nothing, which the difference list then
        ' shows as empty text.
        Select Case bhk.CavitationModel
            Case GlobalDeclarations.cavitationModelEnum.cavitationModelNone : CavitationModelString = "None"
            Case GlobalDeclarations.cavitationModelEnum.cavitationModelDVCM : CavitationModelString = "Discrete Vapor Cavity Model"
            Case GlobalDeclarations.cavitationModelEnum.cavitationModelDGCM : CavitationModelString = "Discrete Gas Cavity Model"
            Case GlobalDeclarations.cavitationModelEnum.cavitationModelFillingDraining : CavitationModelString = "Filling and Draining Model"
        End Select
    End Function

    '***************************************************************************
    Private Function FrictionModelString() As String
        ' A model without a case here leaves the result as Nothing.
        Select Case bhk.TransientFrictionModel
            Case GlobalDeclarations.transientFrictionModelEnum.FixedSteady : FrictionModelString = "Constant"
            Case GlobalDeclarations.transientFrictionModelEnum.TV_Simple : FrictionModelString = "Time Varying (Simple)"
            Case GlobalDeclarations.transientFrictionModelEnum.TV_Brunone : FrictionModelString = "Time Varying (Advanced - Unsteady Brunone)"
        End Select
    End Function

    '***************************************************************************
    Friend Overrides Sub TransferDataToExternalObjects(Optional ByVal SubSection As CodeBase.AnalysisSetup.Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP)
        ' * TransferDataToExternalObjects:
        ' *   Updates ComponentData Open control from internal data

        ComponentData.TransientControl.CopyMeFrom(bhk)

    End Sub
#End Region


#Region "Status"
    '***************************************************************************
    Friend Overrides Function Status(Optional ByVal SubSection As CodeBase.AnalysisSetup.Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP) _
                                     As CodeBase.AnalysisSetup.Status
        ' * Status:
        ' *   Evaluates the status of the internal data
        ' Status options are Defined, Undefined, OptionalDefault, OptionalUserDefined
        ' Parameter Subsection (optional): if specified, returns status for that subsection only.
        ' Otherwise, ALL_SECTIONS_IN_GROUP is assumed, which returns undefined if any subsections are undefined.

        ' Load the default values
        Dim TransientControlDefault As ComponentData.TransientControlStyle = Nothing
        ComponentData.LoadTransientControlDefaults(TransientControlDefault)

        ' Determine by SubSection
        Select Case SubSection
            ' A single requested section returns its own status directly.
            Case CodeBase.AnalysisSetup.Section.SimulationDuration : Return DurationStatus()
            Case CodeBase.AnalysisSetup.Section.Cavitation : Return CavitationStatus()
            Case CodeBase.AnalysisSetup.Section.TransientFriction : Return FrictionStatus()
            Case CodeBase.AnalysisSetup.Section.TransientSolverInitiation : Return TransientInitiationStatus()
            Case CodeBase.AnalysisSetup.Section.TransientCheckpoint : Return TransientCheckpointStatus()

            ' Query for all sections
            Case CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP
                Dim overallStatus As CodeBase.AnalysisSetup.Status = CodeBase.AnalysisSetup.Status.Defined
                ' The loop walks the Section enum by numeric value from SimulationDuration to
                ' TransientCheckpoint. Any section whose value lies outside that range is never
                ' part of the overall status.
                For i As CodeBase.AnalysisSetup.Section = AnalysisSetup.Section.SimulationDuration To AnalysisSetup.Section.TransientCheckpoint
                    ' Sections not valid for the running application are skipped, so they can
                    ' never make the group Undefined.
                    If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(i) Then
                        ' Every status other than Defined, OptionalDefault and OptionalUserDefined
                        ' marks the whole group Undefined. The loop never exits early, so every
                        ' valid section is evaluated, and Status(i) may be called up to three
                        ' times for one section.
                        If Status(i) <> CodeBase.AnalysisSetup.Status.Defined And Status(i) <> CodeBase.AnalysisSetup.Status.OptionalDefault _
                        And Status(i) <> CodeBase.AnalysisSetup.Status.OptionalUserDefined Then
                            overallStatus = CodeBase.AnalysisSetup.Status.Undefined
                        End If
                    End If
                Next
                Return overallStatus
        End Select
    End Function

    '***************************************************************************
    Private Function DurationStatus() As CodeBase.AnalysisSetup.Status
        ' Evaluates the status of Simulation Duration section data. Note:
        ' Defined vs. OptionalUserDefined. We have to look if any items differ from the defaults in this section.

        ' Local declarations
        Dim ReturnValue As Boolean = True


        ' Test for optional defaults
        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
            ' For a steady analysis the duration section is always OptionalDefault, whatever
            ' start, stop and step values are stored.
            Return CodeBase.AnalysisSetup.Status.OptionalDefault
        End If


        ' Evaluate
        With bhk
            'Stop Time config check
            If .StopTime <= .StartTime Then ReturnValue = False

            'Time Step Config
            If GlobalDeclarations.XTSEnabled And .TotalTimeSteps < 1 Then ReturnValue = False

        End With


        ' Defined needs StopTime above StartTime and, when XTSEnabled, at least one time step. For
        ' example, start 0 and stop 0 give Undefined.
        Return If(ReturnValue, CodeBase.AnalysisSetup.Status.Defined, CodeBase.AnalysisSetup.Status.Undefined)
    End Function

    '***************************************************************************
    Private Function CavitationStatus() As CodeBase.AnalysisSetup.Status
        ' Evaluates the status of Cavitation section data. Note: In the old C-code, cavitation was only specified for Transients. Cavitation is
        '   now available at all Global Options. But that didn't go all the way to powerFLOW, so Option Check status is still 'Transients only'.
        ' Also, 'OptionalDefault' is determined here by variable entry (not checkbox entry), so changing modes alone WILL affect Status.
        ' Defined vs. OptionalUserDefined. We have to look if any items differ from the defaults in this section.

        ' Evaluate
        With bhk
            ' The cavitation status depends only on the model and its parameters. Unlike the
            ' duration status, it never looks at the analysis type.
            If .CavitationModel = GlobalDeclarations.cavitationModelEnum.cavitationModelNone Then
                ' They don't want cavitation, so it's optional. We have defaults, but option was turned off, so it's OptionalUserDefined.
                Return CodeBase.AnalysisSetup.Status.OptionalUserDefined

            ' DVCM is accepted with no parameter checks at all.
            ElseIf .CavitationModel = GlobalDeclarations.cavitationModelEnum.cavitationModelDVCM Then
                ' DVCM uses defaults only, the default is DVCM, so it's OptionalDefault.
                Return CodeBase.AnalysisSetup.Status.OptionalDefault

            ' DGCM needs PSI and void fraction each in the range (0, 1]. A value of 1 passes and a
            ' value of 0 fails. The reference pressure units must exist, and the pressure
            ' converted to psia must be above zero. The checks stop at the first failure.
            ElseIf .CavitationModel = GlobalDeclarations.cavitationModelEnum.cavitationModelDGCM Then
                ' DGCM requires specific entry of parameters.
                If (.PSI <= 0 Or .PSI > 1) Then
                    ' 0<PSI<=1
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf (.VoidFraction <= 0 Or .VoidFraction > 1) Then
                    ' 0<VF<=1
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf Not CommonStrings.UnitsExist(.VoidFractionReferencePressureUnits) Then
                    ' Units are not defined.
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf Units_Mod.ConvertPressure(.VoidFractionReferencePressure, .VoidFractionReferencePressureUnits, "psia", -1) <= 0 Then
                    ' *Note: CUTOFF = 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                End If
                ' All checks have passed. DGCM is defined, it is not the default, so use UserDefined.
                Return CodeBase.AnalysisSetup.Status.OptionalUserDefined
            ' The Filling and Draining Model needs a molecular weight and an isentropic expansion
            ' factor above zero. A polytropic constant of exactly zero is accepted.
            ElseIf .CavitationModel = GlobalDeclarations.cavitationModelEnum.cavitationModelFillingDraining Then
                ' Filling and Draining Model (FDM) requires specific entry of parameters.
                If .FillingGasMolecularWeight <= 0 Then
                    ' molecular weight > 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf .FillingGasIsentropicExpansionFactor <= 0 Then
                    ' isentropicExpansionFactor > 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf .FillingGasPolytropicConstant < 0 Then
                    ' polytropicExponent >= 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                End If

                ' A tolerance type other than RelativeOnly needs an absolute value above zero and
                ' units other than the literal "None". The relative check below applies to any
                ' type other than AbsoluteOnly, so any type that is neither of these two must pass
                ' both checks.
                If .FillingATRPressureTolType <> ComponentData.TransientControlStyle.FillingATRToleranceType.RelativeOnly Then
                    ' Tolerance is not relative only, absolute value and units must be defined
                    If .FillingATRPressureAbsTol <= 0 Then Return CodeBase.AnalysisSetup.Status.Undefined
                    If .FillingATRPressureAbsTolUnits = "None" Then Return CodeBase.AnalysisSetup.Status.Undefined
                End If

                If .FillingATRPressureTolType <> ComponentData.TransientControlStyle.FillingATRToleranceType.AbsoluteOnly Then
                    ' Tolerance is not absolute only, relative value must be defined
                    If .FillingATRPressureRelTol <= 0 Then Return CodeBase.AnalysisSetup.Status.Undefined
                End If

                ' The maximum block count, steps per block and successive blocks required must all
                ' be at least 1.
                If .FillingATRMaxNumberBlocks <= 0 Then
                    ' FillingATR Max number of time step blocks > 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf .FillingATRTimeStepsPerBlock <= 0 Then
                    ' FillingATR Number of time steps per block > 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                ElseIf .FillingATRSuccessiveBlocksRequired <= 0 Then
                    ' FillingATR Number of successive blocks > 0
                    Return CodeBase.AnalysisSetup.Status.Undefined
                Else
                    ' All checks have passed. FDM is defined, it is not the default, so use OptionalUserDefined.
                    Return CodeBase.AnalysisSetup.Status.OptionalUserDefined
                End If
            Else
                ' control should never get here, so don't change the status
                Return CodeBase.AnalysisSetup.Status.OptionalDefault
            End If
        End With

    End Function

    '***************************************************************************
    Private Function FrictionStatus() As CodeBase.AnalysisSetup.Status
        ' Evaluates the status of Transient Friction Model section data. Note:
        ' Defined vs. OptionalUserDefined. We have to look if any items differ from the defaults in this section.

        ' Evaluate
        With bhk
            ' Only TV_Simple counts as the default. FixedSteady, TV_Brunone and any other value
            ' are reported as user defined.
            If .TransientFrictionModel = GlobalDeclarations.transientFrictionModelEnum.TV_Simple Then
                ' Simple time varying TFM was selected
                Return CodeBase.AnalysisSetup.Status.OptionalDefault
            Else
                ' Another TFM was selected
                Return CodeBase.AnalysisSetup.Status.OptionalUserDefined
            End If
        End With


    End Function

    '***************************************************************************
    Private Function TransientInitiationStatus() As CodeBase.AnalysisSetup.Status
        ' This is an optional default
        Return CodeBase.AnalysisSetup.Status.OptionalDefault
    End Function

    '***************************************************************************
    Private Function TransientCheckpointStatus() As CodeBase.AnalysisSetup.Status
        ' Test for all defaults
        Dim TransientControlDefault As ComponentData.TransientControlStyle = Nothing
        ' The defaults are loaded fresh into a local copy on every call, so they are compared
        ' against the current defaults.
        ComponentData.LoadTransientControlDefaults(TransientControlDefault)
        ' All defaults
        If bhk.CheckpointCreateAtPeriodicStepOpt = TransientControlDefault.CheckpointCreateAtPeriodicStepOpt _
                                AndAlso bhk.CheckpointCreateAtStepOpt = TransientControlDefault.CheckpointCreateAtStepOpt _
                                AndAlso bhk.CheckpointCreateAtTimeOpt = TransientControlDefault.CheckpointCreateAtTimeOpt _
                                AndAlso bhk.CheckpointCreateForFinalStepsOpt = TransientControlDefault.CheckpointCreateForFinalStepsOpt _
                                AndAlso bhk.CheckpointOnErrorFileLimit = TransientControlDefault.CheckpointOnErrorFileLimit _
                                AndAlso bhk.CheckpointSpecifiedFinalStepCount = TransientControlDefault.CheckpointSpecifiedFinalStepCount _
                                AndAlso bhk.CheckpointSpecifiedStep = TransientControlDefault.CheckpointSpecifiedStep _
                                AndAlso bhk.CheckpointSpecifiedStepInterval = TransientControlDefault.CheckpointSpecifiedStepInterval _
                                AndAlso bhk.CheckpointSpecifiedTime = TransientControlDefault.CheckpointSpecifiedTime _
                                AndAlso bhk.CheckpointSpecifiedTimeUnits = TransientControlDefault.CheckpointSpecifiedTimeUnits _
                                AndAlso bhk.CheckpointWriteAtEndOfRun = TransientControlDefault.CheckpointWriteAtEndOfRun Then
            ' When every checkpoint field equals its default, the section is OptionalDefault and
            ' the positivity checks below never run. A default value of zero or less therefore
            ' does not make the section Undefined.
            Return CodeBase.AnalysisSetup.Status.OptionalDefault
        End If

        ' Test for a few requirements. The status here will be 'OptionalUserDefined' if all are met
        If bhk.CheckpointOnErrorFileLimit <= 0 OrElse bhk.CheckpointSpecifiedFinalStepCount <= 0 OrElse bhk.CheckpointSpecifiedStepInterval <= 0 OrElse bhk.CheckpointSpecifiedStep <= 0 Then
            ' Any of these four counts at zero or below makes the section Undefined. This holds
            ' even when the option that uses that count is switched off.
            Return CodeBase.AnalysisSetup.Status.Undefined
        Else
            Return CodeBase.AnalysisSetup.Status.OptionalUserDefined
        End If
    End Function
#End Region


#Region "Sync"
    '***************************************************************************
    Friend Sub SyncInternalData()
        ' Reloads bhk from the shared ComponentData.TransientControl, replacing any values held
        ' here. TransferDataToExternalObjects copies in the opposite direction.
        bhk.CopyMeFrom(ComponentData.TransientControl)
    End Sub
#End Region

End Class
End Namespace
