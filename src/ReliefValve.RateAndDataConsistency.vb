' Holds relief-valve logic for three jobs: looking up a valve's rate limit, checking its input
' data before analysis, and switching it open or closed while a junction fills or drains.
' GetMaxReliefValveRate clamps a percent, finds the rate-table row whose band contains it, and
' returns that row's opening or closing rate, converted when the loss type is orifice area.
' CheckDataConsistency converts the entered pressures to absolute units and compares them with
' each other. It also compares the discharge area with the connected pipes and merges in transient
' errors, then copies every message into the property-definition arrays.
' DrainedReliefValveOpenClose_FillingDraining moves TransientState between open and closing as a
' drained junction's gas pressure crosses the crack or blowdown threshold. All these members read
' shared global tables, JctObj and PipeObj, indexed by junction and pipe number.
Partial Friend Class ReliefValve

    ''' <summary>
    ''' Each member holds a distinct consecutive code, from 101 through 137.
    ''' </summary>
    Private Enum jctreliefvalvelistItems
        jctreliefvalvelistSpecialCondition = 101
        jctreliefvalvelistLossType = 102
        jctreliefvalvelistLossValue = 103
        jctreliefvalvelistCurveParams = 104
        jctreliefvalvelistLossConstants = 105
        jctreliefvalvelistValveType = 106
        jctreliefvalvelistCrackPressure = 107
        jctreliefvalvelistBackPressure = 108
        jctreliefvalvelistCdA = 109
        jctreliefvalvelistBaseArea = 110
        jctreliefvalvelistOptFlag = 111
        jctreliefvalvelistLossMultipliers = 112
        jctreliefvalvelistOptConstraint = 113
        jctreliefvalvelistCostDBDesc = 114
        jctreliefvalvelistFD = 115
        jctreliefvalvelistFL = 116
        jctreliefvalvelistID = 117
        jctreliefvalvelistPctValues = 118
        jctreliefvalvelistTransientSpecialCondition = 119
        jctreliefvalvelistOpenTransientData = 120
        jctreliefvalvelistCloseTransientData = 121
        jctreliefvalvelistRefDensity = 122
        jctreliefvalvelistOpeningType = 123
        jctreliefvalvelistClosingType = 124
        jctreliefvalvelistBalanced = 125
        jctreliefvalvelistVariableDataType = 126
        jctreliefvalvelistOverPressure = 127
        jctreliefvalvelistBlowdownPressure = 128
        jctreliefvalvelistPreSelectedProfile = 129
        jctreliefvalvelistUseRemoteSensing = 130
        jctreliefvalvelistApplyRateLimits = 131
        jctreliefvalvelistFlowArea = 132
        jctreliefvalvelistCvXtData = 133
        jctreliefvalvelistExitTemperature = 134
        jctreliefvalvelistFillDrainVentable = 135
        jctreliefvalvelistFillDrainCdA = 136
        jctreliefvalvelistFillDrainTemperature = 137
    End Enum





#Region "Properties"

    ''' <summary>
    ''' Scans the 1-based rows up to NumberofRateDataPoints and takes the first row whose band holds
    ''' PercentCv. OpeningOrClosing must be 0 for closing or 1 for opening; any other value gives 0.
    ''' </summary>
    Public Function GetMaxReliefValveRate(ByRef Jct As Integer, ByRef OpeningOrClosing As Integer, ByRef PercentCv As Single) As Single
        '******************************************
        'Created: 12/13/00
        'Called by: GetDefaultPumpSpeed
        'Determines what percent change in Cv will occur given the Valve Ramped Up Opening (OpeningOrClosing=1) or Down Closing (OpeningOrClosing=0)
        '******************************************

        Dim Row As Integer
        Dim NumRows As Integer
        Dim MaxReliefValveRateSI As Single

        Dim ReliefValvePtr As ReliefValve

        ' PercentCv is ByRef, so the clamp also changes the caller's variable. For example, a
        ' caller passing 120 gets back 100.
        If PercentCv > 100.0# Then PercentCv = 100.0#
        If PercentCv < 0.0# Then PercentCv = 0.0#

        ReliefValvePtr = JctObj(Jct).JReliefValve

        ' Stays 0 when OpeningOrClosing is not 0 or 1, or when LossType is neither control nor
        ' orifice area.
        GetMaxReliefValveRate = 0.0#

        Select Case OpeningOrClosing

            Case 0
                'Closing of valve
                NumRows = ReliefValvePtr.NumberofRateDataPoints

                ' FromRatePercent is the upper bound of a band and ToRatePercent the lower, both
                ' inclusive. With rows 100→50 and 50→0, a value of 50 matches row 1, because Exit
                ' For stops at the first hit. If no row matches, MaxReliefValveRateSI keeps its
                ' default of 0.
                For Row = 1 To NumRows
                    If PercentCv <= ReliefValvePtr.FromRatePercent(Row) And PercentCv >= ReliefValvePtr.ToRatePercent(Row) Then

                        MaxReliefValveRateSI = ReliefValvePtr.MaxUserClosingRate(Row)
                        Exit For
                    End If
                Next Row

                Select Case ReliefValvePtr.LossType

                    Case LossTypeCs.LossType_Control
                        'Changed 11/12/09 for orifice area option
                        GetMaxReliefValveRate = MaxReliefValveRateSI

                        GetMaxReliefValveRate = GetMaxReliefValveRate
                        Exit Function

                    Case LossTypeCs.LossType_OrificeArea
                        ' For orifice area, the tabulated rate is passed through Kv_To_Cv before
                        ' it is returned.
                        GetMaxReliefValveRate = Units_Mod.Kv_To_Cv(MaxReliefValveRateSI)

                        GetMaxReliefValveRate = GetMaxReliefValveRate
                        Exit Function

                End Select


            ' Same band search as closing, but it reads MaxUserOpeningRate.
            Case 1
                'Opening of valve

                NumRows = ReliefValvePtr.NumberofRateDataPoints

                For Row = 1 To NumRows
                    If PercentCv <= ReliefValvePtr.FromRatePercent(Row) And PercentCv >= ReliefValvePtr.ToRatePercent(Row) Then
                        MaxReliefValveRateSI = ReliefValvePtr.MaxUserOpeningRate(Row)
                        Exit For
                    End If
                Next Row

                Select Case ReliefValvePtr.LossType

                    Case LossTypeCs.LossType_Control
                        'Changed 11/12/09 for area option
                        GetMaxReliefValveRate = MaxReliefValveRateSI

                        GetMaxReliefValveRate = GetMaxReliefValveRate
                        Exit Function

                    Case LossTypeCs.LossType_OrificeArea
                        GetMaxReliefValveRate = Units_Mod.Kv_To_Cv(MaxReliefValveRateSI)

                        GetMaxReliefValveRate = GetMaxReliefValveRate
                        Exit Function

                End Select

        End Select

        ' Reached only when no case above exited early, so the early exits skip clearing this
        ' reference.
        ReliefValvePtr = Nothing

        GetMaxReliefValveRate = GetMaxReliefValveRate
    End Function

    ''' <summary>
    ''' Drops the references to the stored data set and the Cv and CvXt raw data sets.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mvarMDStore = Nothing
        RawDataSetCv = Nothing
        RawDataSetCvXt = Nothing
    End Sub

    ''' <summary>
    ''' Built once on first access with three entries; later reads return the same dictionary
    ''' instance.
    ''' </summary>
    ReadOnly Property SpecialConditionOptions() As System.Collections.Generic.Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then

                mvarSpecialConditionOptions = New System.Collections.Generic.Dictionary(Of SpecCondEnum, String)

                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_OPEN, "Failed Open")
                mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_IGNORE, "Ignore Relief Valve")

            End If

            Return mvarSpecialConditionOptions
        End Get
    End Property

#End Region

    '''<summary>
    ''' For initial data checking before analysis
    '''</summary>
    Public Function CheckDataConsistency(ByRef Parent As JunctionCommon, ByRef ErrorList As String) As Boolean


        ' Filled by SteadyTransientConsistent, and used only when transient data exists.
        Dim TransientErrors As String
        Dim bOK As Boolean = True
        ' Any exception makes the function return False, and its message is added to ErrorList.
        Try

            ' Each of these starts at 0 and is set only when its units exist. The cross-checks
            ' below test for a nonzero value, so a pressure without units skips every comparison
            ' that uses it.
            Dim SetPressure, PipeArea, OverPressurePSIA, BlowdownPressurePSIA, SetPointHighPSIA As Single


            ' Every pressure check in this block runs only when CrackPressureType is 1.
            If CrackPressureType = 1 Then
                If (UnitsExist(BackPressureUnits)) Then
                    SetPressure = ConvertPressure(BackPressure, BackPressureUnits, PSIA_Label)
                    If SetPressure <= 0 Then
                        ErrorList &= Chr(149) & " Exit Pressure must be greater than absolute zero." & vbCrLf
                        bOK = False
                    End If
                End If

                If (UnitsExist(BlowdownPressureUnits)) Then

                    BlowdownPressurePSIA = ConvertPressure(BlowdownPressure, BlowdownPressureUnits, PSIA_Label)

                    If BlowdownPressurePSIA <= 0 Then
                        ErrorList &= Chr(149) & " Blowdown Pressure must be greater than absolute zero." & vbCrLf
                        bOK = False
                    End If
                End If

                ' With remote sensing, the set pressure comes from the remote high setpoint;
                ' otherwise it comes from the crack pressure.
                If UseRemoteSensing AndAlso (UnitsExist(RemoteSetpointHighUnits)) Then
                    SetPointHighPSIA = ConvertPressure(RemoteSetpointHigh, RemoteSetpointHighUnits, PSIA_Label)

                    If SetPointHighPSIA <= 0 Then
                        ErrorList &= Chr(149) & " Set Pressure must be greater than absolute zero." & vbCrLf
                        bOK = False
                    End If
                ElseIf UseRemoteSensing = False AndAlso (UnitsExist(CrackPressureUnits)) Then
                    SetPointHighPSIA = ConvertPressure(CrackPressure, CrackPressureUnits, PSIA_Label)

                    If SetPointHighPSIA <= 0 Then
                        ErrorList &= Chr(149) & " Set Pressure must be greater than absolute zero." & vbCrLf
                        bOK = False
                    End If
                End If

                If (UnitsExist(OverPressureUnits)) Then
                    OverPressurePSIA = ConvertPressure(OverPressure, OverPressureUnits, PSIA_Label)

                    If OverPressurePSIA <= 0 Then
                        ErrorList &= Chr(149) & " Overpressure must be greater than absolute zero." & vbCrLf
                        bOK = False
                    End If
                End If

                ' Only unbalanced pilot or modulating valves that are not closing are checked
                ' here. For example, an exit pressure of 120 psia with a blowdown of 110 psia adds
                ' the message.
                If (ValveType = ValveTypeCs.ValveType_Pilot Or ValveType = ValveTypeCs.ValveType_Modulate) AndAlso SetPressure <> 0 AndAlso BlowdownPressurePSIA <> 0 Then
                    'call unbalanced modulating only when pressure exceeds set pressure, otherwise open only. Must be less than blowdown pressure
                    If Not Balanced Then
                        If TransientState = TransientStateCs.TransientState_Closing Then
                        Else


                            If SetPressure > BlowdownPressurePSIA Then
                                ErrorList &= Chr(149) & " Exit Pressure cannot be greater than Blowdown Pressure." & vbCrLf
                                bOK = False
                            End If
                        End If
                    End If
                End If


                ' Reset here and reused later as the per-pipe area in the discharge-area loop.
                PipeArea = 0
                If Not UseSurgeAnticipation Then
                    ' Skipped with surge anticipation or while closing. For example, a set
                    ' pressure of 100 psia with a blowdown of 110 psia is reported.
                    If BlowdownPressurePSIA <> 0 AndAlso SetPointHighPSIA <> 0 Then
                        If TransientState = TransientStateCs.TransientState_Closing Then
                        Else

                            If SetPointHighPSIA < BlowdownPressurePSIA Then
                                ErrorList &= Chr(149) & " Blowdown Pressure cannot be greater than Set Pressure." & vbCrLf
                                bOK = False
                            End If
                        End If
                    End If
                End If


                'Check each version against the setpoint and overpressure.
                If ClosingType <> ValveClosingCs.ValveClosing_Instant AndAlso ClosingType <> ValveClosingCs.ValveClosing_User AndAlso OverPressurePSIA <> 0 Then
                    ' Applies only when the closing type is neither instant nor user and an
                    ' overpressure was given; the set pressure must not exceed it.
                    If Not UseSurgeAnticipation Then
                        If SetPointHighPSIA <> 0 Then

                            If OverPressurePSIA < SetPointHighPSIA Then
                                ErrorList &= Chr(149) & " Set Pressure cannot be greater than Overpressure." & vbCrLf
                                bOK = False
                            End If
                        End If
                    End If


                    If ClosingType <> ValveClosingCs.ValveClosing_Instant Then
                        If BlowdownPressurePSIA <> 0 Then
                            ' For example, a blowdown of 160 psia against an overpressure of 150
                            ' psia is reported.
                            If OverPressurePSIA < BlowdownPressurePSIA Then
                                ErrorList &= Chr(149) & " Blowdown Pressure cannot be greater than Overpressure." & vbCrLf
                                bOK = False
                            End If
                        End If
                    End If


                    ' The exit pressure, taken from BackPressure, is compared with the
                    ' overpressure only for unbalanced pilot or modulating valves.
                    If (ValveType = ValveTypeCs.ValveType_Pilot Or ValveType = ValveTypeCs.ValveType_Modulate) AndAlso SetPressure <> 0 Then
                        If Not Balanced Then
                            If OverPressurePSIA < SetPressure Then
                                ErrorList &= Chr(149) & " Exit Pressure cannot be greater than Overpressure." & vbCrLf
                                bOK = False
                            End If
                        End If
                    End If
                End If
                ' For unbalanced pilot or modulating valves without surge anticipation, the set
                ' pressure must be at least the exit pressure.
                If Not UseSurgeAnticipation Then
                    If SetPressure <> 0 AndAlso SetPointHighPSIA <> 0 Then
                        If ValveType = ValveTypeCs.ValveType_Pilot Or ValveType = ValveTypeCs.ValveType_Modulate Then
                            If Not Balanced Then
                                ' does not require  means does require blanced to be the start pressure
                                If SetPointHighPSIA < SetPressure Then
                                    ErrorList &= Chr(149) & " Set Pressure cannot be greater than Exit Pressure." & vbCrLf
                                    bOK = False
                                End If
                            End If
                        End If
                    End If
                End If

            End If


            'Check against pipe areas
            If (LossType = LossTypeCs.LossType_OrificeArea) Then

                ' The area is converted to square feet before it is compared with each pipe's
                ' Area. Pipes with zero area are skipped. The first pipe whose area is at most the
                ' discharge area adds one message and ends the loop, so 0.1 ft² against a 0.087
                ' ft² pipe fails.
                If (FlowArea > 0.0#) AndAlso (UnitsExist(FlowAreaUnits)) AndAlso (Parent.NumberOfPipes > 0) Then
                    Dim FlowArea_Ft2 As Double = (FlowArea * Convert_To_Feet_Squared(FlowAreaUnits))
                    For i As Integer = 1 To Parent.NumberOfPipes
                        PipeArea = PipeObj(Parent.PipeIndex(i)).Area

                        If (PipeArea > 0.0#) AndAlso (FlowArea_Ft2 >= PipeArea) Then
                            bOK = False
                            ErrorList &= Chr(149) & " Discharge area must be less than flow area of connected pipes." & vbCrLf
                            Exit For
                        End If
                    Next i
                End If
            End If


            If Parent.TransientDataExists Then
                ' Transient mismatches count as errors only when the system curve is not fixed
                ' flow. Substring(2) drops the first two characters of the transient text before
                ' it is appended.
                If Not SteadyTransientConsistent(Parent, TransientErrors, True) AndAlso Not Parent.SystemCurveIsFixedFlow Then
                    bOK = False
                    TransientErrors = TransientErrors.Substring(2)
                    ErrorList &= TransientErrors
                End If
            End If


            ' ErrorList is ByRef and only ever appended to, so this copies every line it holds,
            ' including text from before this call. Splitting "• A" & vbCrLf & "• B" & vbCrLf
            ' gives three pieces, and the loop stops at Count - 2, so the empty piece after the
            ' last vbCrLf is not stored.
            If ErrorList.Length > 0 Then
                Dim s() As String = ErrorList.Split(New String() {vbCrLf}, StringSplitOptions.None)
                For i As Integer = 0 To s.Count - 2
                    mvarNumPropDefs += 1
                    ' Each message grows both arrays by one element, so the string and status
                    ' arrays keep the same length.
                    ReDim Preserve mvarPropDefString(mvarNumPropDefs)
                    ReDim Preserve mvarPropDefStatus(mvarNumPropDefs)

                    ' Mid strips the bullet and space prefix. Entries start at index 1,
                    ' and every status is set to 0.
                    mvarPropDefString(mvarNumPropDefs) = Mid(s(i), 3)
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Next
            End If


            Return bOK
        Catch ex As Exception
            ' On any exception the message is appended and the function returns False, even if the
            ' checks so far had passed.
            ErrorList &= Chr(149) & " Data check could not be completed: " & ex.Message & vbCrLf
            Return False
        End Try
    End Function


    ''' <summary>
    ''' CurrentTime defaults to -1, which suppresses the event message. The valve changes state only
    ''' while its parent junction is drained.
    ''' </summary>
    Public Function DrainedReliefValveOpenClose_FillingDraining(Optional ByVal CurrentTime As Single = -1) As Boolean


        ' Junctions that are not drained return False at once and leave TransientState unchanged.
        If Not JctObj(ParentJctIndex).FillingDrainingIsJunctionDrained Then
            DrainedReliefValveOpenClose_FillingDraining = False
            Exit Function
        End If

        ' A closing valve with user opening switches to open once the gas pressure reaches
        ' CrackPressureSolver. Lift opening is left unchanged here.
        If Me.TransientState = TransientStateCs.TransientState_Closing Then
            Select Case Me.OpeningType

                Case ValveOpeningCs.ValveOpening_Lift

                Case ValveOpeningCs.ValveOpening_User
                    If JctObj(ParentJctIndex).FillingDrainingGasPressure >= Me.CrackPressureSolver Then

                        Me.TransientState = TransientStateCs.TransientState_Open

                        ' An event message is logged only for positive times.
                        If (CurrentTime > 0) Then
                            JctObj(ParentJctIndex).AddTransientMessage(BuildEventMessage(ParentJctIndex, CurrentTime, "open"), CurrentTime)
                        End If
                    End If
            End Select
        ElseIf Me.TransientState = TransientStateCs.TransientState_Open Then

            ' An open valve with user closing switches back at or below BlowdownPressureSolver.
            ' Between the blowdown and crack pressures, the state stays as it was. Instant closing
            ' is left unchanged here.
            Select Case Me.ClosingType

                Case ValveClosingCs.ValveClosing_Instant

                Case ValveClosingCs.ValveClosing_User
                    If JctObj(ParentJctIndex).FillingDrainingGasPressure <= Me.BlowdownPressureSolver Then

                        Me.TransientState = TransientStateCs.TransientState_Closing   'open =0 and close = 1 at this time so that writing to new TNK and updating the state will work. 

                        If CurrentTime > 0 Then
                            JctObj(ParentJctIndex).AddTransientMessage(BuildEventMessage(ParentJctIndex, CurrentTime, "closed"), CurrentTime)
                        End If

                    End If

            End Select
        End If

    End Function

End Class
