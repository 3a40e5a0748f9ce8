' Holds a working copy of the pulsation frequency analysis parameters, taken from the shared
' PFAParameters when the object is built, and returns it to PFAParameters through
' TransferDataToExternalObjects. Between those two points the copy can be compared with another
' PulsationData. IsEquivalentTo gives a yes/no answer and stops at the first differing field.
' GetMyDifferencesListRelativeTo lists the differences as readable lines. Both check only the
' fields that apply to the current analysis mode. Status does not depend on the stored parameters;
' it is derived from global settings on FORMMDI.
Namespace AnalysisSetup
''' <summary>
''' Overrides the DataSection members so a caller can work through the base type. Every override
''' first casts its argument with TryCast, so any other DataSection subtype counts as "not a
''' PulsationData" and is never compared field by field.
''' </summary>
Friend Class PulsationData
    Inherits DataSection
    ''' <summary>
    ''' This is the working copy that the comparison and copy members read and write. In this class,
    ''' its values reach the shared PFAParameters only in TransferDataToExternalObjects.
    ''' </summary>
    Friend localPFAParameters As PFAParamsStruct
    ''' <summary>
    ''' The constructor sets this to -1. CopyMeFrom, IsEquivalentTo and
    ''' GetMyDifferencesListRelativeTo never touch it, so two instances that differ only here still
    ''' compare as equivalent.
    ''' </summary>
    Friend MinSectionCount As Integer
    ''' <summary>
    ''' Like MinSectionCount, this starts at -1 and is left out of copying, comparison and
    ''' difference listing.
    ''' </summary>
    Friend MinDurationSeconds As Single

    ''' <summary>
    ''' Seeds the working copy from the shared parameters, then clears a pulse location that does
    ''' not point at an acceptable junction. An instance therefore never starts with a stale
    ''' location tag.
    ''' </summary>
    Sub New()
        ' The copy must come before the location check, because the check reads the tag from
        ' localPFAParameters, not from PFAParameters.
        localPFAParameters.CopyMeFrom(PFAParameters)
        ' A tag of zero or below skips the junction lookup entirely and is kept as it is.
        If localPFAParameters.PFAPulseLocationTag > 0 Then
            ' A returned index of zero or below is treated as "no junction has this tag".
            Dim JctIndex As Integer = Workspace_Mod.JctIndexFromTag(localPFAParameters.PFAPulseLocationTag)
            ' OrElse binds more loosely than And, so the test reads "index not found OrElse (not
            ' CompResPipe And not OpenEndPipe)". OrElse short-circuits, so JctObj is indexed only
            ' when JctIndex is positive. For example, a tag that resolves to a CompResPipe
            ' junction is kept, while a tag that resolves to a junction of any other type, or to
            ' no junction, is cleared.
            If JctIndex <= 0 OrElse (JctObj(JctIndex).JctType <> JunctionType.CompResPipe) And (JctObj(JctIndex).JctType <> JunctionType.OpenEndPipe) Then
                '11.8.0; new app/junct type
                '--- The previous junction type for Pulse Location was incorrect.
                '    Must reset it.
                localPFAParameters.PFAPulseLocationJctIndex = 0
                ' The index and the tag are zeroed together so the two fields never disagree about
                ' whether a pulse location is set.
                localPFAParameters.PFAPulseLocationTag = 0
            End If
        End If

        ' -1 is the value every new instance starts with.
        MinSectionCount = -1
        MinDurationSeconds = -1
        '------------
    End Sub
    ''' <summary>
    ''' Copies only the parameter block. SubSection is ignored, MinSectionCount and
    ''' MinDurationSeconds are not copied, and an argument that is not a PulsationData leaves this
    ''' object unchanged without any error.
    ''' </summary>
    Friend Overrides Sub CopyMeFrom(PulsationDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

        ' TryCast yields Nothing, rather than throwing, when the argument is Nothing or another
        ' DataSection type.
        Dim s As PulsationData = TryCast(PulsationDataIn, PulsationData)
        If s IsNot Nothing Then
            With s
                'PFA Copy by reference
                localPFAParameters.CopyMeFrom(s.localPFAParameters)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Returns False at the first field that differs and True if every applicable check passes. For
    ''' any SubSection other than PFA_PulseSetup or ALL_SECTIONS_IN_GROUP, nothing is compared and
    ''' the result is True. An argument that is not a PulsationData gives False.
    ''' </summary>
    Friend Overrides Function IsEquivalentTo(PulsationDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
        Dim s As PulsationData = TryCast(PulsationDataIn, PulsationData)
        If s IsNot Nothing Then
            With s.localPFAParameters
                ' Or evaluates both comparisons, which costs nothing here since neither side has
                ' side effects.
                If (SubSection = Section.PFA_PulseSetup) Or (SubSection = Section.ALL_SECTIONS_IN_GROUP) Then
                    ' The mode is compared first. Once the modes match, only the fields that apply
                    ' to that shared mode are examined, so fields belonging to another mode can
                    ' differ freely.
                    If Me.localPFAParameters.PulsationFrequencyAnalysisMode <> .PulsationFrequencyAnalysisMode Then
                        Return False
                    Else
                        ' Switching on this object's mode is enough, because the line above has
                        ' already shown the argument's mode to be the same.
                        Select Case localPFAParameters.PulsationFrequencyAnalysisMode
                            ' In mode None no parameter is compared, so any two instances in mode
                            ' None are equivalent.
                            Case pulsationFreqAnalysisModeEnum.None
                            ' Natural frequency evaluation compares four groups in order: the
                            ' pulse location, the sample count, the cutoff frequency settings and
                            ' the pulse magnitude settings.
                            Case pulsationFreqAnalysisModeEnum.NaturalFrequencyEvaluation
                                If localPFAParameters.PFAPulseLocationTag <> .PFAPulseLocationTag Then
                                    Return False
                                ElseIf localPFAParameters.MinNumFequencySamples <> .MinNumFequencySamples Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFrequency <> .PFACutoffFrequency Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFequencyType <> .PFACutoffFequencyType Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump Then '--- Tag is needed only for computed cutoff freq.
                                    If localPFAParameters.PFANumHeads_CutoffFreq <> .PFANumHeads_CutoffFreq Then
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpSpeed_CutoffFreq <> .PFAPumpSpeed_CutoffFreq Then   '8.1 revised from pfaPumpSpeed
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpSpeedBuffer <> .PFAPumpSpeedBuffer Then   '8.1 revised from pfaPumpSpeed
                                        Return False
                                    End If
                                End If
                                ' Magnitude type and magnitude value are always compared in this
                                ' mode. The magnitude units are compared only when the magnitude
                                ' is user-specified.
                                If localPFAParameters.PFAPulseMagnitudeType <> .PFAPulseMagnitudeType Then
                                    Return False
                                ElseIf localPFAParameters.PFAUserPulseMagnitudeValue <> .PFAUserPulseMagnitudeValue Then
                                    Return False
                                ElseIf localPFAParameters.PFAPulseMagnitudeType = PFAParamsStruct.PulseMagnitudeType.UserSpecified AndAlso localPFAParameters.PFAPulseMagnitudeUnits <> .PFAPulseMagnitudeUnits Then
                                    Return False
                                End If
                            ' Steady-state pulsation compares four groups: the steadying flag and
                            ' pulse source, the pump-specific fields, the cutoff settings, and the
                            ' tolerance and settling-block settings.
                            Case pulsationFreqAnalysisModeEnum.SteadyStatePulsation
                                If localPFAParameters.UsePulsationSteadying <> .UsePulsationSteadying Then
                                    Return False
                                ElseIf localPFAParameters.PFAPulseSource <> .PFAPulseSource Then
                                    Return False
                                ElseIf localPFAParameters.PFAPulseSource = PFAPulseSourceEnum.PFAPulseSourcePDPump Then
                                    If localPFAParameters.ReciprocatingCompressorTag <> .ReciprocatingCompressorTag Then
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpSpeed <> .PFAPumpSpeed Then
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpNumHeads <> .PFAPumpNumHeads Then
                                        Return False
                                    ElseIf localPFAParameters.EvaluatingAPI618 <> .EvaluatingAPI618 Then
                                        Return False
                                    End If
                                End If
                                ' This is the same cutoff check as in the natural frequency
                                ' branch, repeated because the Select sends each mode down its own
                                ' branch.
                                If localPFAParameters.MinNumFequencySamples <> .MinNumFequencySamples Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFrequency <> .PFACutoffFrequency Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFequencyType <> .PFACutoffFequencyType Then
                                    Return False
                                ElseIf localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump Then '--- Tag is needed only for computed cutoff freq.
                                    If localPFAParameters.PFANumHeads_CutoffFreq <> .PFANumHeads_CutoffFreq Then
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpSpeed_CutoffFreq <> .PFAPumpSpeed_CutoffFreq Then
                                        Return False
                                    ElseIf localPFAParameters.PFAPumpSpeedBuffer <> .PFAPumpSpeedBuffer Then
                                        Return False
                                    End If
                                End If
                                ' All tolerance fields, absolute and relative alike, are compared
                                ' whatever the tolerance type, followed by the three
                                ' settling-block counts.
                                If localPFAParameters.AllowedMismatchAvgPressure_ToleranceType <> .AllowedMismatchAvgPressure_ToleranceType Then
                                    Return False
                                ElseIf localPFAParameters.AllowedMismatchAvgPressure_Absolute <> .AllowedMismatchAvgPressure_Absolute Then
                                    Return False
                                ElseIf localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units <> .AllowedMismatchAvgPressure_Absolute_Units Then
                                    Return False
                                ElseIf localPFAParameters.AllowedMismatchAvgPressure_Relative <> .AllowedMismatchAvgPressure_Relative Then
                                    Return False
                                ElseIf localPFAParameters.MaximumSettlingBlocks <> .MaximumSettlingBlocks Then
                                    Return False
                                ElseIf localPFAParameters.RevolutionsOrStepsPerSettlingBlock <> .RevolutionsOrStepsPerSettlingBlock Then
                                    Return False
                                ElseIf localPFAParameters.SuccessiveSettlingBlocksRequired <> .SuccessiveSettlingBlocksRequired Then
                                    Return False
                                End If
                        End Select
                    End If
                End If
            End With
        Else
            'Not expected. Both objects should be either user defined or opt default.
            Return False
        End If
        ' Reached when no check returned False. That includes mode None and any SubSection outside
        ' the pulse setup group.
        Return True
    End Function
    ''' <summary>
    ''' Builds one line per differing field with GetDifferenceStringForInput, passing the argument's
    ''' value first and this object's value second. The tolerance code names these two sides Old and
    ''' New. It returns an empty builder when nothing differs or when the argument is not a
    ''' PulsationData.
    ''' </summary>
    Friend Overrides Function GetMyDifferencesListRelativeTo(PulsationDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder
        'Return the differences between this object and the object in the passed
        'argument.
        Dim strDifferences As New System.Text.StringBuilder
        ' When the cast fails, s is Nothing, the whole comparison block is skipped and an empty
        ' builder is returned.
        Dim s As PulsationData = TryCast(PulsationDataIn, PulsationData)
        Dim CheckString As String
        Dim PulseLocLabel, PulseLocVal As String
        Dim OldAllowedMismatchAvg_Tol, NewAllowedMismatchAvg_Tol As String

        If s IsNot Nothing Then
            With s
                If (SubSection = Section.PFA_PulseSetup) Or (SubSection = Section.ALL_SECTIONS_IN_GROUP) Then
                    ' When the modes differ, only the mode line is produced, with each mode shown
                    ' as its integer value. None of the mode-specific fields are listed.
                    If Me.localPFAParameters.PulsationFrequencyAnalysisMode <> .localPFAParameters.PulsationFrequencyAnalysisMode Then
                        strDifferences.AppendLine(GetDifferenceStringForInput("Pulsation Frequency Analysis Mode", CStr(CInt(.localPFAParameters.PulsationFrequencyAnalysisMode)), CStr(CInt(localPFAParameters.PulsationFrequencyAnalysisMode))))
                    Else
                        Select Case localPFAParameters.PulsationFrequencyAnalysisMode
                            ' Mode None lists nothing, which matches IsEquivalentTo treating two
                            ' None instances as equal.
                            Case pulsationFreqAnalysisModeEnum.None
                            Case pulsationFreqAnalysisModeEnum.NaturalFrequencyEvaluation
                                If localPFAParameters.PFAPulseLocationTag <> .localPFAParameters.PFAPulseLocationTag Then
                                    ' A tag of 0 is shown as "Undefined". CObj gives both branches
                                    ' of If the same type, and CStr then turns the result into
                                    ' text.
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Pulse Applied At", CStr(If(.localPFAParameters.PFAPulseLocationTag = 0, "Undefined", CObj(.localPFAParameters.PFAPulseLocationTag))), CStr(If(localPFAParameters.PFAPulseLocationTag = 0, "Undefined", CObj(localPFAParameters.PFAPulseLocationTag)))))
                                End If
                                If localPFAParameters.MinNumFequencySamples <> .localPFAParameters.MinNumFequencySamples Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Minimum Number of Frequency Samples", CStr(.localPFAParameters.MinNumFequencySamples), CStr(localPFAParameters.MinNumFequencySamples)))
                                End If
                                ' When the cutoff types differ, only the type line is listed; the
                                ' frequency and pump values behind each type are not shown.
                                If localPFAParameters.PFACutoffFequencyType <> .localPFAParameters.PFACutoffFequencyType Then
                                    ' PDPump is shown as "Calculated" and any other cutoff type as
                                    ' "User-Specified".
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Cutoff Frequency Type", If(.localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump, "Calculated", "User-Specified"), If(localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump, "Calculated", "User-Specified")))
                                Else
                                    ' With matching types, only the fields that type uses are
                                    ' listed. A user cutoff shows the frequency; a PDPump cutoff
                                    ' shows heads, speed and buffer.
                                    Select Case localPFAParameters.PFACutoffFequencyType
                                        Case pfacutofftypeEnum.pfacutofftypeUser
                                            If localPFAParameters.PFACutoffFrequency <> .localPFAParameters.PFACutoffFrequency Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Cutoff Frequency", (.localPFAParameters.PFACutoffFrequency & " Hz"), (localPFAParameters.PFACutoffFrequency & " Hz")))
                                            End If
                                        Case pfacutofftypeEnum.pfacutofftypePDPump
                                            If localPFAParameters.PFANumHeads_CutoffFreq <> .localPFAParameters.PFANumHeads_CutoffFreq Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Number of Heads for Cutoff Frequency", CStr(.localPFAParameters.PFANumHeads_CutoffFreq), CStr(localPFAParameters.PFANumHeads_CutoffFreq)))
                                            End If
                                            If localPFAParameters.PFAPumpSpeed_CutoffFreq <> .localPFAParameters.PFAPumpSpeed_CutoffFreq Then  '8.1 revised from pfaPumpSpeed
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Speed for Cutoff Frequency", (.localPFAParameters.PFAPumpSpeed_CutoffFreq & " RPM"), (localPFAParameters.PFAPumpSpeed_CutoffFreq & " RPM")))   '8.1 revised from pfaPumpSpeed
                                            End If
                                            If localPFAParameters.PFAPumpSpeedBuffer <> .localPFAParameters.PFAPumpSpeedBuffer Then  '8.1 revised from pfaPumpSpeed
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Speed Buffer", (.localPFAParameters.PFAPumpSpeedBuffer & " %"), (localPFAParameters.PFAPumpSpeedBuffer & " %")))   '8.1 revised from pfaPumpSpeed
                                            End If
                                    End Select
                                End If
                                If localPFAParameters.PFAPulseMagnitudeType <> .localPFAParameters.PFAPulseMagnitudeType Then
                                    ' A magnitude type whose integer value is 0 is shown as
                                    ' "Automatic"; any other value is shown as "User-Specified".
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Pulse Magnitude Type", If(CInt(.localPFAParameters.PFAPulseMagnitudeType) = 0, "Automatic", "User-Specified"), If(CInt(localPFAParameters.PFAPulseMagnitudeType) = 0, "Automatic", "User-Specified")))
                                Else
                                    Select Case localPFAParameters.PFAPulseMagnitudeType
                                        Case PFAParamsStruct.PulseMagnitudeType.AutomaticallyCalculated
                                        Case PFAParamsStruct.PulseMagnitudeType.UserSpecified
                                            ' Value and units are reported together on one line if
                                            ' either one differs. For example, 5 psi against 5 bar
                                            ' produces a single "Pulse Magnitude" line.
                                            If (localPFAParameters.PFAUserPulseMagnitudeValue <> .localPFAParameters.PFAUserPulseMagnitudeValue) Or (localPFAParameters.PFAPulseMagnitudeUnits <> .localPFAParameters.PFAPulseMagnitudeUnits) Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Pulse Magnitude", (.localPFAParameters.PFAUserPulseMagnitudeValue & " " & .localPFAParameters.PFAPulseMagnitudeUnits), (localPFAParameters.PFAUserPulseMagnitudeValue & " " & localPFAParameters.PFAPulseMagnitudeUnits)))
                                            End If
                                    End Select
                                End If

                            Case pulsationFreqAnalysisModeEnum.SteadyStatePulsation
                                If localPFAParameters.UsePulsationSteadying <> .localPFAParameters.UsePulsationSteadying Then
                                    ' The steadying flag is shown through CStr, so it appears as
                                    ' Boolean text on both sides.
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Use Pulsation Steadying", CStr(.localPFAParameters.UsePulsationSteadying), CStr(localPFAParameters.UsePulsationSteadying)))
                                End If
                                If localPFAParameters.MinNumFequencySamples <> .localPFAParameters.MinNumFequencySamples Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Minimum Number of Frequency Samples", CStr(.localPFAParameters.MinNumFequencySamples), CStr(localPFAParameters.MinNumFequencySamples)))
                                End If

                                ' A change of pulse source adds no line here. It shows up instead
                                ' in the settling-block line further down, which also fires when
                                ' the source changes.
                                If localPFAParameters.PFAPulseSource <> .localPFAParameters.PFAPulseSource Then
                                Else
                                    Select Case Me.localPFAParameters.PFAPulseSource
                                        ' A source of Other has no pump fields to list.
                                        Case PFAPulseSourceEnum.PFAPulseSourceOther
                                        Case PFAPulseSourceEnum.PFAPulseSourcePDPump
                                            ' CheckString is set to an empty string
                                            ' before each GetAppNumber call. Each call therefore
                                            ' starts from the same input, whatever the previous
                                            ' call left in it.
                                            CheckString = ""
                                            If GetAppNumber(CheckString) = App.DHTR Then
                                                PulseLocLabel = "Reciprocating Pump Tag"
                                                PulseLocVal = "API Standard 674"
                                            Else
                                                CheckString = ""
                                                If GetAppNumber(CheckString) = App.RC Then
                                                    PulseLocLabel = "Reciprocating Compressor Tag"
                                                    PulseLocVal = "API Standard 618"
                                                End If
                                            End If
                                            ' The evaluation flag is labelled with the standard
                                            ' name chosen above and shown as "Evaluated" or "Not
                                            ' Evaluated".
                                            If localPFAParameters.EvaluatingAPI618 <> .localPFAParameters.EvaluatingAPI618 Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput(PulseLocVal, If(.localPFAParameters.EvaluatingAPI618, "Evaluated", "Not Evaluated"), If(localPFAParameters.EvaluatingAPI618, "Evaluated", "Not Evaluated")))
                                            End If
                                            ' A tag of 0 is shown as "User". When the tags differ,
                                            ' only the tag line is listed; head count and speed
                                            ' are compared only while both sides reference the
                                            ' same tag.
                                            If localPFAParameters.ReciprocatingCompressorTag <> .localPFAParameters.ReciprocatingCompressorTag Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput(PulseLocLabel, CStr(If(.localPFAParameters.ReciprocatingCompressorTag = 0, "User", CObj(.localPFAParameters.ReciprocatingCompressorTag))), CStr(If(localPFAParameters.ReciprocatingCompressorTag = 0, "User", CObj(localPFAParameters.ReciprocatingCompressorTag)))))
                                            Else
                                                If localPFAParameters.PFAPumpNumHeads <> .localPFAParameters.PFAPumpNumHeads Then
                                                    strDifferences.AppendLine(GetDifferenceStringForInput("Number of Heads", CStr(.localPFAParameters.PFAPumpNumHeads), CStr(localPFAParameters.PFAPumpNumHeads)))
                                                End If
                                                If localPFAParameters.PFAPumpSpeed <> .localPFAParameters.PFAPumpSpeed Then
                                                    strDifferences.AppendLine(GetDifferenceStringForInput("Speed", (.localPFAParameters.PFAPumpSpeed & " RPM"), (localPFAParameters.PFAPumpSpeed & " RPM")))
                                                End If

                                            End If
                                    End Select
                                End If
                                ' This is the same cutoff logic as in the natural frequency
                                ' branch, but the labels here use different capitalization.
                                If localPFAParameters.PFACutoffFequencyType <> .localPFAParameters.PFACutoffFequencyType Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Cutoff Frequency Type", If(.localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump, "Calculated", "User-Specified"), If(localPFAParameters.PFACutoffFequencyType = pfacutofftypeEnum.pfacutofftypePDPump, "Calculated", "User-Specified")))
                                Else
                                    Select Case localPFAParameters.PFACutoffFequencyType
                                        Case pfacutofftypeEnum.pfacutofftypeUser
                                            If localPFAParameters.PFACutoffFrequency <> .localPFAParameters.PFACutoffFrequency Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Cutoff Frequency", (.localPFAParameters.PFACutoffFrequency & " Hz"), (localPFAParameters.PFACutoffFrequency & " Hz")))
                                            End If
                                        Case pfacutofftypeEnum.pfacutofftypePDPump
                                            If localPFAParameters.PFANumHeads_CutoffFreq <> .localPFAParameters.PFANumHeads_CutoffFreq Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Number Of Heads For Cutoff Frequency", CStr(.localPFAParameters.PFANumHeads_CutoffFreq), CStr(localPFAParameters.PFANumHeads_CutoffFreq)))
                                            End If
                                            If localPFAParameters.PFAPumpSpeed_CutoffFreq <> .localPFAParameters.PFAPumpSpeed_CutoffFreq Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Speed For Cutoff Frequency", (.localPFAParameters.PFAPumpSpeed_CutoffFreq & " RPM"), (localPFAParameters.PFAPumpSpeed_CutoffFreq & " RPM")))
                                            End If
                                            If localPFAParameters.PFAPumpSpeedBuffer <> .localPFAParameters.PFAPumpSpeedBuffer Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Speed Buffer", (.localPFAParameters.PFAPumpSpeedBuffer & " %"), (localPFAParameters.PFAPumpSpeedBuffer & " %")))   '8.1 revised from pfaPumpSpeed
                                            End If
                                    End Select
                                End If
                                ' When the tolerance types differ, both types are turned into text
                                ' and only the type line is listed. The individual tolerance
                                ' values are not shown.
                                If localPFAParameters.AllowedMismatchAvgPressure_ToleranceType <> .localPFAParameters.AllowedMismatchAvgPressure_ToleranceType Then
                                    ' The argument's type becomes the Old text. A value outside
                                    ' the four listed cases would leave the string unassigned.
                                    Select Case .localPFAParameters.AllowedMismatchAvgPressure_ToleranceType
                                        Case PFAParamsStruct.ToleranceType.BothAbsoluteAndRelative
                                            OldAllowedMismatchAvg_Tol = "Both Absolute and Relative"
                                        Case PFAParamsStruct.ToleranceType.EitherAbsoluteOrRelative
                                            OldAllowedMismatchAvg_Tol = "Either Absolute or Relative"
                                        Case PFAParamsStruct.ToleranceType.AbsoluteOnly
                                            OldAllowedMismatchAvg_Tol = "Absolute Only"
                                        Case PFAParamsStruct.ToleranceType.RelativeOnly
                                            OldAllowedMismatchAvg_Tol = "Relative Only"
                                    End Select
                                    Select Case localPFAParameters.AllowedMismatchAvgPressure_ToleranceType
                                        Case PFAParamsStruct.ToleranceType.BothAbsoluteAndRelative
                                            NewAllowedMismatchAvg_Tol = "Both Absolute and Relative"
                                        Case PFAParamsStruct.ToleranceType.EitherAbsoluteOrRelative
                                            NewAllowedMismatchAvg_Tol = "Either Absolute or Relative"
                                        Case PFAParamsStruct.ToleranceType.AbsoluteOnly
                                            NewAllowedMismatchAvg_Tol = "Absolute Only"
                                        Case PFAParamsStruct.ToleranceType.RelativeOnly
                                            NewAllowedMismatchAvg_Tol = "Relative Only"
                                    End Select
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Average Pressure Tolerance Type", OldAllowedMismatchAvg_Tol, NewAllowedMismatchAvg_Tol))
                                Else
                                    ' With matching types, the listed fields follow the type. Both
                                    ' and Either show the absolute value and the relative value;
                                    ' AbsoluteOnly shows only the absolute value; RelativeOnly
                                    ' shows only the relative value.
                                    Select Case .localPFAParameters.AllowedMismatchAvgPressure_ToleranceType
                                        Case PFAParamsStruct.ToleranceType.BothAbsoluteAndRelative
                                            ' The absolute value and its units form one line, so
                                            ' changing only the units still produces that line.
                                            If (localPFAParameters.AllowedMismatchAvgPressure_Absolute <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute) Or (localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units) Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Absolute Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units), (localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units)))
                                            End If
                                            If localPFAParameters.AllowedMismatchAvgPressure_Relative <> .localPFAParameters.AllowedMismatchAvgPressure_Relative Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Relative Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Relative & " %"), (localPFAParameters.AllowedMismatchAvgPressure_Relative & " %")))
                                            End If
                                        Case PFAParamsStruct.ToleranceType.EitherAbsoluteOrRelative
                                            If (localPFAParameters.AllowedMismatchAvgPressure_Absolute <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute) Or (localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units) Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Absolute Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units), (localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units)))
                                            End If
                                            If localPFAParameters.AllowedMismatchAvgPressure_Relative <> .localPFAParameters.AllowedMismatchAvgPressure_Relative Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Relative Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Relative & " %"), (localPFAParameters.AllowedMismatchAvgPressure_Relative & " %")))
                                            End If
                                        Case PFAParamsStruct.ToleranceType.AbsoluteOnly
                                            If (localPFAParameters.AllowedMismatchAvgPressure_Absolute <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute) Or (localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units <> .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units) Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Absolute Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & .localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units), (localPFAParameters.AllowedMismatchAvgPressure_Absolute & " " & localPFAParameters.AllowedMismatchAvgPressure_Absolute_Units)))
                                            End If
                                        Case PFAParamsStruct.ToleranceType.RelativeOnly
                                            If (localPFAParameters.AllowedMismatchAvgPressure_Relative <> .localPFAParameters.AllowedMismatchAvgPressure_Relative) Then
                                                strDifferences.AppendLine(GetDifferenceStringForInput("Relative Average Pressure Tolerance", (.localPFAParameters.AllowedMismatchAvgPressure_Relative & " %"), (localPFAParameters.AllowedMismatchAvgPressure_Relative & " %")))
                                            End If
                                    End Select
                                End If
                                If localPFAParameters.MaximumSettlingBlocks <> .localPFAParameters.MaximumSettlingBlocks Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Maximum Settling Blocks", CStr(.localPFAParameters.MaximumSettlingBlocks), CStr(localPFAParameters.MaximumSettlingBlocks)))
                                End If
                                ' This line also fires when the pulse source changes, even if the
                                ' count is the same. Each side is labelled "Revolutions" when its
                                ' source's integer value is 0 and "Steps" otherwise. For example,
                                ' 10 with source 0 against 10 with a nonzero source gives "10
                                ' Revolutions" against "10 Steps".
                                If localPFAParameters.RevolutionsOrStepsPerSettlingBlock <> .localPFAParameters.RevolutionsOrStepsPerSettlingBlock Or localPFAParameters.PFAPulseSource <> .localPFAParameters.PFAPulseSource Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Revolutions or Steps Per Settling Block", (If((CInt(.localPFAParameters.PFAPulseSource) = 0), (.localPFAParameters.RevolutionsOrStepsPerSettlingBlock & " Revolutions"), (.localPFAParameters.RevolutionsOrStepsPerSettlingBlock & " Steps"))), (If((CInt(localPFAParameters.PFAPulseSource) = 0), (localPFAParameters.RevolutionsOrStepsPerSettlingBlock & " Revolutions"), (localPFAParameters.RevolutionsOrStepsPerSettlingBlock & " Steps")))))
                                End If

                                If localPFAParameters.SuccessiveSettlingBlocksRequired <> .localPFAParameters.SuccessiveSettlingBlocksRequired Then
                                    strDifferences.AppendLine(GetDifferenceStringForInput("Successive Settling Blocks Required", CStr(.localPFAParameters.SuccessiveSettlingBlocksRequired), CStr(localPFAParameters.SuccessiveSettlingBlocksRequired)))
                                End If
                        End Select
                    End If
                End If
            End With
        End If
        ' The leading newline is added only when at least one line was appended, so an empty
        ' result stays empty.
        If strDifferences.Length > 0 Then strDifferences.Insert(0, vbNewLine)
        Return strDifferences
    End Function
    '-------
    Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
        'Adjust internal variables in external objects (e.g., transient initial
        'conditions, params) so that they reflect the changes to or reading
        'of this object.
        PFAParameters.CopyMeFrom(localPFAParameters)
    End Sub


    ''' <summary>
    ''' PFA_PulseSetup is answered directly by PulseSetupStatus. ALL_SECTIONS_IN_GROUP rolls that
    ''' answer up into a group status. Any other SubSection leaves the Select without a Return, so
    ''' the function yields the default value of the Status type.
    ''' </summary>
    Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As [Status]
        Select Case SubSection
            Case Section.PFA_PulseSetup
                Return PulseSetupStatus()
            Case Section.ALL_SECTIONS_IN_GROUP
                Dim s As [Status] = CodeBase.AnalysisSetup.Status.Defined
                ' The group is marked Undefined only if the pulse setup section applies to the
                ' current application and the sub-status is nonzero and neither optional value.
                ' Each Me.Status call here re-runs PulseSetupStatus, which reads global state.
                If IsAnalysisSetupSectionValidForApp(Section.PFA_PulseSetup) AndAlso (CInt(Me.Status(Section.PFA_PulseSetup)) <> 0 And Me.Status(Section.PFA_PulseSetup) <> CodeBase.AnalysisSetup.Status.OptionalDefault And Me.Status(Section.PFA_PulseSetup) <> CodeBase.AnalysisSetup.Status.OptionalUserDefined) Then s = CodeBase.AnalysisSetup.Status.Undefined
                Return s
        End Select
    End Function
    ''' <summary>
    ''' The result depends only on FORMMDI, not on the stored parameters. It can therefore change
    ''' between calls without this object changing.
    ''' </summary>
    Private Function PulseSetupStatus() As [Status]
        ' If PFA access is set to be ignored, the section is optional, whatever the analysis type.
        If FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessIgnore Then
            Return CodeBase.AnalysisSetup.Status.OptionalDefault
        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            Return CodeBase.AnalysisSetup.Status.OptionalDefault
        Else
            Return CodeBase.AnalysisSetup.Status.Defined
        End If
    End Function
    Friend Sub SyncInternalData()

    End Sub


End Class
End Namespace
