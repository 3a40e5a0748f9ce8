' Two post-solution checks add warning messages when solved results fall outside the range where
' the input data or correlations apply. The first walks every open junction of certain types whose
' loss model uses a raw data curve. It takes the junction's solved flow magnitude, turns it into
' the curve's flow variable and X units, and flags it when it lies below the curve's smallest X or
' above its largest. The second walks every open pipe that uses a convection heat transfer model
' and tests Prandtl, Reynolds and Grashof based products against fixed limits chosen by the
' convection submodel. Both read solved values through GetJctOutputVars and GetPipeHTOutputVars
' and report only through MessageManager.addMessage, leaving the junction and pipe objects
' unchanged.
Imports DevExpress.XtraGrid.Views.Grid
Imports EGIS.ShapeFileLib
Imports System.Drawing.Drawing2D
Imports C1.Win.C1Report
Imports ArrowCommon.CommonConversions
Imports ArrowCommon
Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Partial Module SolveMod

    ''' <summary>
    ''' For each junction index from 1 to MaxJctIndex, adds at most one message: a low flow message
    ''' if the converted flow is below the curve's smallest X value, otherwise a high flow message
    ''' if it is above the largest. Every supported junction type follows the same steps: find the
    ''' raw data set, read its X range and units, get the solved flow, convert it, then compare.
    ''' </summary>
    Private Sub ChkResistanceCurveFlowRange()

        Dim J As Integer
        Dim DS As Integer
        Dim Pipe As Integer
        Dim FlowSensX As Single
        Dim PipeArea As Single
        Dim MinFlowRate As Single
        Dim MaxFlowRate As Single
        Dim FlowRateUnits As String

        ' Holds the junction's flow after conversion into the curve's X units, and is also the
        ' value shown in the message.
        Dim FlowRatesRaw As Single
        ' Indexed by junction number, so element J holds the result for junction J once
        ' GetJctOutputVars has filled it.
        Dim FlowRatesADV() As Double

        Dim VpvFlow As Double
        Dim Msgstr As String

        ' Only one of these flags is ever set for a junction, because the range test uses ElseIf.
        Dim ChkMinFlowRate As Boolean
        Dim ChkMaxFlowRate As Boolean

        For J = 1 To MaxJctIndex

            ' Reallocated and zeroed on every pass, with an upper bound of MaxJctIndex so index J
            ' is always valid. Only element J is read after each fill.
            ReDim FlowRatesADV(MaxJctIndex)

            ' Reset for each junction so a flag from the previous junction cannot trigger a
            ' message for this one. FlowRatesRaw and FlowRateUnits are not reset, but they are
            ' read only when a flag was set in this same pass.
            ChkMinFlowRate = False
            ChkMaxFlowRate = False

            With JctObj(J)

                ' Junctions that have a closing source recorded are skipped, so their flags stay
                ' False and no message is added.
                If .JctClosedBy.Length = 0 Then

                    ' Only types 8, 10, 21, 12, 13, 14, 15, 16 and 20 are checked. All other types
                    ' fall to Case Else and are never tested.
                    Select Case .JctType

                        Case Is = 8 'regulating valve
                            With .JValve
                                ' A curve check makes sense only for LossType 3, because the loss
                                ' comes from the raw data set named in RawDataFileName.
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id

                                    ' A data set index of zero or less is treated as having no
                                    ' matching curve, and the check is skipped.
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates
                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        ' The smallest and largest X values of the curve set the
                                        ' accepted flow range. Values equal to either end count as
                                        ' inside it.
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        ' The X units serve twice: they pick the conversion factor
                                        ' below, and they are the units text shown in the message.
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        ' The first connected pipe supplies the flow area that
                                        ' FindFlowVariable uses.
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        ' Requests output variable 29 in lbm/sec for every
                                        ' junction, then uses only junction J's entry.
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        ' The magnitude is taken, so reverse flow is checked like
                                        ' forward flow: -4 becomes 4.
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        ' Turns the mass flow into the quantity chosen by the
                                        ' component's FlowType, using the first pipe and its area.
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        ' FlowType 0, 1 and 2 scale the value from CFS, lbm/s or
                                        ' FPS into the curve's X units. FlowType 3 and any other
                                        ' value leave it unchanged. For example, with FlowType 1,
                                        ' a value of 5 and a factor f, the result is 5·f in curve
                                        ' units.
                                        Select Case JctObj(J).JValve.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        ' The range test runs only when the value exceeds the
                                        ' number returned by GetSpecialOutputFlags. At or below
                                        ' it, neither flag is set.
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            ' Example: for a curve spanning 1 to 10, a flow of 0.5
                                            ' sets the min flag, 12 sets the max flag, and exactly
                                            ' 10 sets neither.
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Check valves repeat the regulating valve steps on the JCheckValve
                        ' settings.
                        Case Is = 10 'check valve
                            With .JCheckValve
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates
                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JCheckValve.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select

                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Relief valves follow the same steps, except for which output variable
                        ' supplies the flow.
                        Case Is = 21 'Relief Valve
                            With .JReliefValve
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates
                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        ' ValveType 3 reads output variable 27 instead of 29.
                                        ' Every other relief valve type uses 29, as the other
                                        ' junction types do.
                                        If .ValveType = 3 Then
                                            GetJctOutputVars(FlowRatesADV, 27, "lbm/sec", J, True)
                                        Else
                                            GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        End If
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JReliefValve.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Orifices repeat the standard steps on the JOrifice settings.
                        Case Is = 12 'orifice
                            With .JOrifice
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JOrifice.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If

                                    End If
                                End If
                            End With

                        ' Venturis repeat the standard steps on the JVenturi settings.
                        Case Is = 13 'venturi
                            With .JVenturi
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JVenturi.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If

                                    End If
                                End If
                            End With

                        ' Screens repeat the standard steps on the JScreen settings.
                        Case Is = 14 'Screen
                            With .JScreen
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JScreen.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Heat exchangers repeat the standard steps on the JHeatExch settings.
                        ' Only the first connected pipe's area is used.
                        Case Is = 15 'heat exchanger
                            With .JHeatExch
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JHeatExch.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Spray nozzles follow the same steps, but the output variable depends on
                        ' how many pipes are connected.
                        Case Is = 16 'Spray Nozzle
                            With .JSpray
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        ' A nozzle with exactly one pipe reads output variable 29.
                                        ' Any other pipe count reads 27.
                                        If JctObj(J).NumberOfPipes = 1 Then
                                            GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        Else
                                            GetJctOutputVars(FlowRatesADV, 27, "lbm/sec", J, True)
                                        End If
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JSpray.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                        ' Compressors repeat the standard steps on the JGenComp settings.
                        Case Is = 20 'Compressor
                            With .JGenComp
                                If (.LossType = 3) Then 'obtain rawdata index using input flow sens Id
                                    DS = RawDataManager.GetDataSetIndex(JctObj(J).RawDataFileName)

                                    If DS > 0 Then 'this raw data is being used
                                        'Obtain Cv data range and find min and max flow rates

                                        MinFlowRate = RawDataManager.RawDataSet(DS).GetMinXValue
                                        MaxFlowRate = RawDataManager.RawDataSet(DS).GetMaxXValue
                                        FlowRateUnits = RawDataManager.RawDataSet(DS).XUnits
                                        Pipe = JctObj(J).PipeIndex(1)
                                        PipeArea = PipeObj(Pipe).Area
                                        GetJctOutputVars(FlowRatesADV, 29, "lbm/sec", J, True)
                                        VpvFlow = Math.Abs(FlowRatesADV(J))
                                        FlowRatesRaw = FindFlowVariable(J, Pipe, .FlowType, VpvFlow, PipeArea)
                                        Select Case JctObj(J).JGenComp.FlowType
                                            Case Is = 0
                                                FlowRatesRaw *= Convert_From_CFS(FlowRateUnits)
                                            Case Is = 1
                                                FlowRatesRaw *= Convert_from_lbm_s(FlowRateUnits)
                                            Case Is = 2
                                                FlowRatesRaw *= Convert_From_FPS(FlowRateUnits)
                                            Case Is = 3
                                        End Select
                                        If FlowRatesRaw > GetSpecialOutputFlags() Then
                                            If FlowRatesRaw < MinFlowRate Then
                                                ChkMinFlowRate = True
                                            ElseIf FlowRatesRaw > MaxFlowRate Then
                                                ChkMaxFlowRate = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With


                        ' Unsupported junction types leave both flags False, so nothing is
                        ' reported for them.
                        Case Else

                    End Select
                End If

            End With

            ' Reported after the With block ends. When the min flag is set the max branch is not
            ' reached, so a junction gets only one message. The parameter order is name, flow
            ' text, then units.
            If ChkMinFlowRate Then
                Dim VariableList As New List(Of String)
                VariableList.Add(JctObj(J).NumberAndName)
                ' The number shown is the converted value in the curve's X units, not the lbm/sec
                ' value.
                VariableList.Add(CommonStrings.ToSTR(FlowRatesRaw))
                VariableList.Add(FlowRateUnits)
                MessageManager.addMessage(MessageMgr.messageTypeEnum.JctFlowRateMin, VariableList, JctObj(J).Number)

            ElseIf ChkMaxFlowRate Then
                Dim VariableList As New List(Of String)
                VariableList.Add(JctObj(J).NumberAndName)
                VariableList.Add(CommonStrings.ToSTR(FlowRatesRaw))
                VariableList.Add(FlowRateUnits)
                MessageManager.addMessage(MessageMgr.messageTypeEnum.JctFlowRateMax, VariableList, JctObj(J).Number)
            End If


        Next J

    End Sub

    ''' <summary>
    ''' For each open pipe with a convection model and conductivity source type 1, finds the applied
    ''' insulation layer that comes last in HTResistanceOrder and reads two of its temperatures. It
    ''' then, when resistance slot 6 is applied, tests inlet and outlet dimensionless values against
    ''' the limits of the submodel chosen by slot 6's ConvectionCoeff. Each pipe gets at most one
    ''' message.
    ''' </summary>
    Private Sub ChkConvectionCoefficientRanges()

        'add message check to range of convection coefficients
        Dim J As Integer
        Dim DS As Integer
        Dim PrandtlReynoldsProduct As Single
        Dim PrandtlReynoldsProductTest As Single
        Dim PrandtlReynoldsProductOutlet As Single
        Dim PrandtlReynoldsProductTestOutlet As Single
        Dim TopTemp As Single
        Dim BotTemp As Single
        Dim AirTemp As Single
        Dim SectionLength As Single
        Dim ELevaDiff As Single
        Dim PipeHTIndex As Integer
        Dim GrashofPrandtl As Single
        Dim GrashofPrandtlOutlet As Single
        Dim GrashofPrandtlTest As Single
        Dim GrashofPrandtlTestOutlet As Single
        Dim RayleighTest As Single
        Dim RayleighTestOutlet As Single
        ' Sized once for all pipes and refilled by each GetPipeHTOutputVars call. Only element J
        ' is read afterwards.
        Dim WallTemp() As Double
        Dim I As Integer

        'Check applicability of correlations to input data
        If Not IsHeatTransferModeled() Then Exit Sub
        ' Solution methods 6 and 7 skip every check, as does a model without heat transfer.
        If SolutionData.SolutionMethod = 6 Or SolutionData.SolutionMethod = 7 Then Exit Sub

        ' Allocated once before the loop, unlike the junction check, which reallocates its array
        ' on every pass.
        ReDim WallTemp(MaxPipeIndex)

        For J = 1 To MaxPipeIndex

            With PipeObj(J)

                ' Pipes with a closing source recorded are skipped entirely.
                If .PipeClosedBy = "" Then

                    ' Requires one of the three convection-based models and conductivity source
                    ' type 1 on resistance slot 6, which is the slot whose settings are checked
                    ' below.
                    If (.HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or .HeatTransferModel = HT.Convection_HeatTrace) And .HTResistance(6).ConductivitySourceType = 1 Then
                        ' Scans order positions 2 to 5, and the last applied layer wins. Example:
                        ' if the order at positions 2 to 5 is 3, 2, 5, 4 and layers 2 and 5 are
                        ' applied, PipeHTIndex ends at 5. If no layer is applied, PipeHTIndex
                        ' keeps the previous pipe's value (0 before the first pipe), and 0 matches
                        ' no case.
                        I = 2
                        Do Until I > 5
                            If .HTResistance(.HTResistanceOrder(I)).Applied <> 0 Then
                                PipeHTIndex = .HTResistanceOrder(I)
                            End If
                            I += 1
                        Loop

                        ' Each layer reads a pair of output variables in deg. R: 4 and 10, 5 and
                        ' 11, 6 and 12, or 7 and 13. The second of each pair is 6 higher than the
                        ' first.
                        Select Case PipeHTIndex
                            Case Is = 2 'BottomIns

                                ' The first value of the pair goes to BotTemp.
                                GetPipeHTOutputVars(WallTemp, 4, "deg. R", J, False, True)
                                BotTemp = WallTemp(J)

                                'Go get topmost insulation layer temperatures
                                GetPipeHTOutputVars(WallTemp, 10, "deg. R", J, False, True)
                                TopTemp = WallTemp(J)

                            Case Is = 3 'LeftIns

                                GetPipeHTOutputVars(WallTemp, 5, "deg. R", J, False, True)
                                BotTemp = WallTemp(J)

                                'Go get topmost insulation layer temperatures

                                GetPipeHTOutputVars(WallTemp, 11, "deg. R", J, False, True)
                                TopTemp = WallTemp(J)

                            Case Is = 4 'RightIns

                                GetPipeHTOutputVars(WallTemp, 6, "deg. R", J, False, True)
                                BotTemp = WallTemp(J)

                                'Go get topmost insulation layer temperatures
                                GetPipeHTOutputVars(WallTemp, 12, "deg. R", J, False, True)
                                TopTemp = WallTemp(J)

                            Case Is = 5 'TopIns

                                GetPipeHTOutputVars(WallTemp, 7, "deg. R", J, False, True)
                                BotTemp = WallTemp(J)

                                'Go get topmost insulation layer temperatures

                                GetPipeHTOutputVars(WallTemp, 13, "deg. R", J, False, True)
                                TopTemp = WallTemp(J)

                        End Select

                        'Now check Heat transfer model and conductivity source type
                        If .HTResistance(6).Applied <> 0 Then

                            'Need to check value of Convection Submodel for each model
                            Select Case (CInt(.HTResistance(6).ConvectionCoeff))

                                ' Both the inlet and the outlet Prandtl·Reynolds products must be
                                ' at least 0.2. Either one falling short adds a single message.
                                ' For example, Pr 0.7 and Re 0.25 give 0.175, which triggers it.
                                Case 0

                                    'Inlet conditions
                                    PrandtlReynoldsProduct = .Prandtl_Ext_Inlet * .Reynolds_Ext_Inlet
                                    ' Despite its name, this test value holds the outlet product.
                                    PrandtlReynoldsProductTest = .Prandtl_Ext_Outlet * .Reynolds_Ext_Outlet

                                    If PrandtlReynoldsProduct < 0.2 Or PrandtlReynoldsProductTest < 0.2 Then

                                        Dim VariableList As New List(Of String)
                                        VariableList.Add(PipeObj(J).NumberAndName) 'source Id
                                        MessageManager.addMessage(MessageMgr.messageTypeEnum.PrandtlReynoldsProductLow, VariableList, CInt(PipeObj(J).Number))
                                    End If

                                ' The inlet and outlet Grashof·Prandtl products must each lie
                                ' between 1E-5 and 1E12 inclusive. For example, Gr 2E12 with Pr
                                ' 0.7 gives 1.4E12 and triggers the message.
                                Case 1

                                    GrashofPrandtlTest = .Grashof_Ext_Inlet * .Prandtl_Ext_Inlet
                                    RayleighTest = GrashofPrandtlTest
                                    GrashofPrandtlTestOutlet = .Grashof_Ext_Outlet * .Prandtl_Ext_Outlet
                                    RayleighTestOutlet = GrashofPrandtlTestOutlet

                                    If RayleighTest < 0.00001 Or RayleighTest > 1 * 10 ^ 12 Or RayleighTestOutlet < 0.00001 Or RayleighTestOutlet > 1 * 10 ^ 12 Then
                                        Dim VariableList As New List(Of String)
                                        VariableList.Add(PipeObj(J).NumberAndName) 'source Id
                                        MessageManager.addMessage(MessageMgr.messageTypeEnum.RayleighsOutsideRange, VariableList, CInt(PipeObj(J).Number))
                                    End If

                                ' Compares the pipe's diameter to section length ratio against 35
                                ' divided by the fourth root of the Grashof number, at both inlet
                                ' and outlet. Despite the names, ELevaDiff holds the Calc_ODAmb
                                ' result and GrashofPrandtl the plain Grashof number.
                                Case 2

                                    ' Each section's length is the total length in feet divided
                                    ' evenly by the wall heat transfer section count.
                                    SectionLength = .LengthTotalFeet / .PipeWallHT.NumSections
                                    ELevaDiff = Calc_ODAmb(PipeObj(J)) 'effective diameter
                                    GrashofPrandtl = .Grashof_Ext_Inlet
                                    GrashofPrandtlOutlet = .Grashof_Ext_Outlet

                                    ' Example: an outer diameter of 0.5 ft and 10 ft split into 5
                                    ' sections gives a ratio of 0.25. With Gr 1E8, the fourth root
                                    ' is 100, so the limit is 0.35. Since 0.25 is below 0.35, the
                                    ' message is added.
                                    If (ELevaDiff / SectionLength) < (35 / GrashofPrandtl ^ 0.25) Or (ELevaDiff / SectionLength) < (35 / GrashofPrandtlOutlet ^ 0.25) Then

                                        Dim VariableList As New List(Of String)
                                        VariableList.Add(PipeObj(J).NumberAndName)
                                        MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeDiamLenRatio, VariableList, CInt(PipeObj(J).Number))
                                    End If


                                ' Submodel values other than 0, 1 or 2 get no range check.
                                Case Else

                            End Select
                        End If
                    End If
                End If
            End With
        Next J
    End Sub

End Module
