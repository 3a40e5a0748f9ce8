' Gathers helpers for the junction module: grid header setup for the loss-multiplier table on spec
' windows, text labels and constant values for tank, weir, turbine, check-valve and positive
' displacement pump settings, reverse lookups from display text to flow and pressure type indexes,
' junction icon retrieval, and a check of interstage bleed pump layouts. Most helpers are
' stand-alone Select Case maps from an enum to a string or number. The reverse lookups scan the
' shared FlowParameterText and PressureParameterText tables. Option Compare Text makes their
' string "=" tests case-insensitive, so "feet" and "Feet" match the same entry.
Option Compare Text

Imports System.Math
Imports System.Numerics
Imports EGIS.ShapeFileLib
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Module Junction_Mod


    ''' <summary>
    ''' Sets up the loss-multiplier grid on a spec window: the column count, which columns show, the
    ''' header texts, the row numbers, alignment and widths, and the shading of optional columns. It
    ''' returns at once, leaving the grid untouched, when IsAutomatedSizingUsedAny reports no
    ''' automated sizing in use. Column 0 holds row numbers, 1 diameter, 2 loss multiplier, 3 the
    ''' caller's optional column, 4 and 5 CdA or Xt data, and 6 to 9 exist only when ShowCvData is
    ''' set.
    ''' </summary>
    Friend Sub SpecWindowLoadMultiplierHeaders(ByRef SourceForm As iSpecWinOptimization,
                                               Optional ByRef ShowOptionalColumn As Boolean = True, Optional ByRef OptionalColumnHeader As String = "",
                                               Optional ByRef ShowCdA As Boolean = True, Optional ByRef ShowCvData As Boolean = False,
                                               Optional ByVal IsCvType As Boolean = False, Optional ByVal LocalJctType As Integer = 0)
        'IsCvType is a stop gap measure for preventing Cv multipliers from showing up when optimized in prevbious versions

        'ShowCv should only be true for orifices. In the future when control valves are optimized or otherwise designed, they should use the layout 
        '   from the orifice page as a template, except with only Loss K Mult, Cv Mult, Cv. There will be no multi-size section because the head loss
        '   coefficient for the valve is fixed (pairs of sizes do not have a fixed loss relationship-size is based on flow rate)

        'NOTE: In the future we may want to consider having controls that are invisible or disabled titled as or containing their purpose (which would
        '   solve this whole problem. Like LBL_minxt and TXT_minxt instead of just minxt.

        If Not IsAutomatedSizingUsedAny() Then Return '2023.1 Automated Sizing

        Dim OutletRow As Integer
        With SourceForm.cGRD_LossMultiplier
            ' Resetting to 6 columns first drops any Cv columns 6 to 9 left by an earlier call, so
            ' only a call with ShowCvData rebuilds them.
            .Cols = 6

            ' Columns 6 to 9 are unhidden only in this branch; with ShowCvData False they no
            ' longer exist, because Cols is 6.
            If ShowCvData = True Then
                .Cols = 10
                .ColHidden(6) = False
                .ColHidden(7) = False
                .ColHidden(8) = False
                .ColHidden(9) = False
            End If

            ' Columns 4 and 5 are shown or hidden as a pair, since they hold a multiplier and the
            ' value it scales.
            If ShowCdA = True Then
                .ColHidden(4) = False
                .ColHidden(5) = False
            Else
                .ColHidden(4) = True
                .ColHidden(5) = True
            End If

            If ShowOptionalColumn = True Then
                .ColHidden(3) = False
            Else
                .ColHidden(3) = True
            End If


            .TextMatrix(0, 1) = "Diameter"
            .TextMatrix(0, 2) = "Loss Mult."

            ' Xt, FL and ID headers go into columns 4 to 9 only for valve and control valve types
            ' with both IsCvType and ShowCvData set. Every other case labels 4 and 5 as CdA. With
            ' ShowCvData True but IsCvType False, columns 6 to 9 are visible but get no header
            ' here.
            Select Case LocalJctType
                Case JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE
                    If IsCvType And ShowCvData Then
                        .TextMatrix(0, 4) = "Xt Mult."
                        .TextMatrix(0, 5) = "Xt"
                        .TextMatrix(0, 6) = "FL Mult."
                        .TextMatrix(0, 7) = "FL"
                        .TextMatrix(0, 8) = "ID Mult."
                        .TextMatrix(0, 9) = "ID"
                    Else
                        .TextMatrix(0, 4) = "CdA Mult."
                        .TextMatrix(0, 5) = "CdA"
                    End If
                Case Else
                    .TextMatrix(0, 4) = "CdA Mult."
                    .TextMatrix(0, 5) = "CdA"

            End Select

            ' Numbers the data rows 1 to Rows-1 in column 0 and leaves header row 0 as it is, so
            ' the row count must already be set on the grid before this call.
            For OutletRow = 1 To .Rows - 1
                .TextMatrix(OutletRow, 0) = ToSTR(OutletRow)
            Next
            ' Column 0 (the row numbers) is centered, both in its data and in its header.
            CommonControls.SetGridColAlignment(SourceForm.cGRD_LossMultiplier, TextAlignEnum.CenterCenter, 0, 1, TextAlignEnum.CenterCenter)


            ' OutletRow is reused here as a column index, so every column from 1 to Cols-1, hidden
            ' ones included, gets right-aligned data, a centered header and a width of 55.
            For OutletRow = 1 To .Cols - 1
                CommonControls.SetGridColAlignment(SourceForm.cGRD_LossMultiplier, TextAlignEnum.RightCenter, OutletRow, 1, TextAlignEnum.CenterCenter)
                .ColWidth(OutletRow) = 55
            Next

            ' Shading runs when either the optional column or CdA is shown, even if column 3
            ' itself is hidden. Columns 3 and 5 are always shaded in this branch, and 7 and 9 as
            ' well with Cv data.
            If ShowOptionalColumn Or ShowCdA Then
                .TextMatrix(0, 3) = OptionalColumnHeader
                .Cell(CellPropertySettings.flexcpBackColor, 1, 3, .Rows - 1, 3) = OptionalColor
                .Cell(CellPropertySettings.flexcpBackColor, 1, 5, .Rows - 1, 5) = OptionalColor
                If ShowCvData Then
                    .Cell(CellPropertySettings.flexcpBackColor, 1, 7, .Rows - 1, 7) = OptionalColor
                    .Cell(CellPropertySettings.flexcpBackColor, 1, 9, .Rows - 1, 9) = OptionalColor
                End If
                ' The last column is shaded too: with 6 columns this is column 5 again, and with
                ' 10 it is column 9. The legend label takes the same color so the user can read
                ' what the shading means.
                .Cell(CellPropertySettings.flexcpBackColor, 1, .Cols - 1, .Rows - 1, .Cols - 1) = OptionalColor
                SourceForm.cLBL_OptionalColor.BackColor = OptionalColor
                SourceForm.cLBL_OptionalColor.Visible = True
            Else
                SourceForm.cLBL_OptionalColor.Visible = False
            End If

            ' Column 0 is auto-sized after the fixed widths are applied, so it fits the row
            ' numbers.
            .AutoSize(0)
        End With

    End Sub

    ''' <summary>
    ''' Maps a tank type to its display label. Any value not listed gives back Nothing, the
    ''' function's default.
    ''' </summary>
    Friend Function GetTankTypeText(ByRef TankType As Integer) As String
        Select Case TankType
            Case TankTypeEnum.tanktypeInfinite : GetTankTypeText = "Infinite"
            Case TankTypeEnum.tanktypeFiniteOpen : GetTankTypeText = "Finite Open"
            Case TankTypeEnum.tanktypeFiniteClosedPressurized : GetTankTypeText = "Finite Closed"
        End Select
    End Function

    ''' <summary>
    ''' Counts the junctions whose optimize flag is at or above the cost-report-only level, so
    ''' higher optimize levels are counted as well. It gives 0 without looking at any junction when
    ''' the workspace cost calculation mode is set to not calculate.
    ''' </summary>
    Friend Function NumJunctionsWithCostSelected() As Integer
        If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcDoNotCalc Then Return 0
        Dim Count As Integer = 0
        Dim i As Integer
        ' Junction indexes are 1-based up to MaxJctIndex, which is why the loop does not start at
        ' 0.
        For i = 1 To MaxJctIndex
            With JctObj(i).SpecificJunctionType
                If .OptimizeFlag >= optlevelEnum.optlevelCostReportOnly Then
                    Count += 1
                End If
            End With
        Next
        Return Count
    End Function

    ''' <summary>
    ''' Maps a weir type to its display label, with an empty string for anything unlisted.
    ''' </summary>
    Friend Function GetWeirTypeText(ByVal LocalWeirType As WeirTypeEnum) As String
        Select Case LocalWeirType
            Case WeirTypeEnum.RectangularSharp : Return "Rectangular Sharp-Crested"
            Case WeirTypeEnum.VNotchSharp : Return "V-Notch Sharp-Crested"
            Case WeirTypeEnum.Cipolletti : Return "Cipolletti (1:4 ratio)"
            Case WeirTypeEnum.BroadCrested : Return "Broad-Crested"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Index values 0 to 3 map to turbine model labels. The cases are not in numeric order, so 1 is
    ''' Shutdown and 2 is Startup. Other values give back Nothing.
    ''' </summary>
    Friend Function GetTurbineModelText(ByRef Index As Integer) As String
        Select Case Index
            Case 2 : GetTurbineModelText = "Startup - Initial Speed is Zero"
            Case 1 : GetTurbineModelText = "Shutdown - Initial Speed is Specified"
            Case 3 : GetTurbineModelText = "Normal - Gates May Open or Close"
            Case 0 : GetTurbineModelText = "None"
        End Select
    End Function

    ''' <summary>
    ''' Only the two listed equations have labels; any other value gives back Nothing.
    ''' </summary>
    Friend Function GetWeirEquationText(ByVal LocalWeirEquation As WeirEquationEnum) As String
        Select Case LocalWeirEquation
            Case WeirEquationEnum.KindsvaterCarter : GetWeirEquationText = "Kindsvater-Carter"
            Case WeirEquationEnum.Francis : GetWeirEquationText = "Francis"
        End Select
    End Function

    ''' <summary>
    ''' Scans FlowParameterText by column j (0 to 2) and then row i (0 to 6), and returns the row
    ''' index of the first cell that matches. The column only widens the set of texts accepted, so a
    ''' label found in column 2 at row 4 still returns 4.
    ''' </summary>
    Friend Function GetFlowTypeFromText(ByVal FlowTypeText As String) As Integer
        'NOTE: The returned value will be of type FlowTypeEnum or WorkSpaceFlowTypeEnum
        'Therefore: Return -1 is an invalid match
        Dim i As Integer
        Dim j As Integer
        ' -1 stays as the result when no cell matches, which tells the caller the text was not
        ' recognized.
        GetFlowTypeFromText = -1
        For j = 0 To 2
            For i = 0 To 6
                If FlowParameterText(i, j) = FlowTypeText Then
                    GetFlowTypeFromText = i
                    Exit Function
                End If
            Next i
        Next j
    End Function

    ''' <summary>
    ''' Searches PressureParameterText over both unit systems k, ten pressure types j and three sign
    ''' variants i. Each cell is tested in both forms of the last Boolean index, and the first match
    ''' returns its type index j. The unit system, sign variant and form of the match are not passed
    ''' back to the caller.
    ''' </summary>
    Friend Function GetPressureTypeFromText(ByVal PressureTypeText As String) As Integer
        'NOTE: Return -1 is an invalid match
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        GetPressureTypeFromText = -1
        For k = 0 To 1 '0=Dim, 1=Imp
            For j = 0 To 9 '0= Pressure, 1=Elevation, 2=Absolute, 3=Gage, 4=Total Head, 5=Static Head. 6=Available suction energy, 7=Power-L, 8=Power-M
                For i = 0 To 2 '0=Default, 1=Add (+), 2=Subtract(-)
                    ' Both the False and True variants of an entry are accepted, so either text
                    ' form resolves to the same type index.
                    If PressureParameterText(j, i, k, False) = PressureTypeText Or PressureParameterText(j, i, k, True) = PressureTypeText Then
                        GetPressureTypeFromText = j
                        Exit Function
                    End If
                Next i
            Next j
        Next k
    End Function


    Friend Function GetJunctionIcon(ByVal JctType As JunctionTypeEnum, ByVal PipeAngles As SortedDictionary(Of Integer, Integer)) As Drawing.Bitmap

    End Function

    ''' <summary>
    ''' Builds a lookup key from the junction type, icon index and rotation, then asks
    ''' JunctionImages for the bitmap. The key style follows the workspace icon preference: GetImage
    ''' serves the transparent style and GetOldImage serves the other style.
    ''' </summary>
    Friend Function GetJunctionIcon(ByVal JctType As JunctionTypeEnum, ByVal IconIdx As Integer, ByVal Rotation As System.Drawing.RotateFlipType, ByVal fillcolor As System.Drawing.Color, Optional ByVal GetRealImage As Boolean = False) As Drawing.Bitmap

        ' A negative rotation is clamped to RotateNoneFlipNone, the lowest RotateFlipType value,
        ' so the key never carries a minus sign.
        If Rotation < RotateFlipType.RotateNoneFlipNone Then Rotation = RotateFlipType.RotateNoneFlipNone

        ' CStr on an enum gives its number, and the icon index is zero-padded to two digits; for
        ' example type 5, icon 3 and rotation 1 give the key "5031".
        Dim KeyText As String = CStr(JctType) & Format(IconIdx, "00") & CStr(Rotation)
        If ComponentData.WorkspacePref.JctIconStyle = ComponentData.JctIconStyleEnum.jcticonstyleTransparent Then
            Return JunctionImages.GetImage(KeyText, fillcolor, GetRealImage)
        Else
            Return JunctionImages.GetOldImage(KeyText, fillcolor, GetRealImage)
        End If
    End Function

    ''' <summary>
    ''' Returns the label for a check valve dynamic performance data source. With Dimensional True
    ''' the label includes the DN size of the source data; with False the size is left out. Both
    ''' forms keep the (B) or (T) source suffix. ShowUserDefinedDashes adds dashes around "User
    ''' Defined", and any value not listed gives "Unspecified".
    ''' </summary>
    Friend Function GetCheckValveDynamicPerformanceText(ByRef DynamicPerformaceType As checkvalvedynperfDataSource, Optional ByVal Dimensional As Boolean = True, Optional ByVal ShowUserDefinedDashes As Boolean = False) As String
        If Dimensional Then
            Select Case DynamicPerformaceType
                Case checkvalvedynperfDataSource.BBall : Return "Ball DN 200 (B)"
                Case checkvalvedynperfDataSource.BDualDisc : Return "Dual Disc DN 200 (B)"
                Case checkvalvedynperfDataSource.BResilientHinge : Return "Resilient Hinge DN 200 (B)"
                Case checkvalvedynperfDataSource.BResilientHingeWithSpring : Return "Resilient Hinge With Spring DN 200 (B)"
                Case checkvalvedynperfDataSource.BSilent : Return "Silent DN 200 (B)"
                Case checkvalvedynperfDataSource.BSwing : Return "Swing DN 200 (B)"
                Case checkvalvedynperfDataSource.BTiltedDisc : Return "Tilted-Disc DN 200 (B)"

                Case checkvalvedynperfDataSource.TMovingBall : Return "Moving Ball DN 100 (T)"
                Case checkvalvedynperfDataSource.TNozzleStrong : Return "Nozzle Strong DN 300 (T)"
                Case checkvalvedynperfDataSource.TNozzleWeak : Return "Nozzle Weak DN 300 (T)"
                Case checkvalvedynperfDataSource.TSplitDiscStrong : Return "Split-Disc Strong DN 200 (T)"
                Case checkvalvedynperfDataSource.TSplitDiscWeak : Return "Split-Disc Weak DN 200 (T)"
                Case checkvalvedynperfDataSource.TSwing : Return "Swing DN 100 (T)"
                Case checkvalvedynperfDataSource.UserDefined : If ShowUserDefinedDashes Then Return "-- User Defined --" Else Return "User Defined"
                Case Else : Return "Unspecified"
            End Select
        Else
            Select Case DynamicPerformaceType
                Case checkvalvedynperfDataSource.BBall : Return "Ball (B)"
                Case checkvalvedynperfDataSource.BDualDisc : Return "Dual Disc (B)"
                Case checkvalvedynperfDataSource.BResilientHinge : Return "Resilient Hinge (B)"
                Case checkvalvedynperfDataSource.BResilientHingeWithSpring : Return "Resilient Hinge With Spring (B)"
                Case checkvalvedynperfDataSource.BSilent : Return "Silent (B)"
                Case checkvalvedynperfDataSource.BSwing : Return "Swing (B)"
                Case checkvalvedynperfDataSource.BTiltedDisc : Return "Tilted-Disc (B)"

                Case checkvalvedynperfDataSource.TMovingBall : Return "Moving Ball (T)"
                Case checkvalvedynperfDataSource.TNozzleStrong : Return "Nozzle Strong (T)"
                Case checkvalvedynperfDataSource.TNozzleWeak : Return "Nozzle Weak (T)"
                Case checkvalvedynperfDataSource.TSplitDiscStrong : Return "Split-Disc Strong (T)"
                Case checkvalvedynperfDataSource.TSplitDiscWeak : Return "Split-Disc Weak (T)"
                Case checkvalvedynperfDataSource.TSwing : Return "Swing (T)"
                Case checkvalvedynperfDataSource.UserDefined : If ShowUserDefinedDashes Then Return "-- User Defined --" Else Return "User Defined"
                Case Else : Return "Unspecified"
            End Select
        End If
    End Function


    Friend Sub TESTBLEEDPUMPCURVES()
        'This is a test of the bleed pump curves point output.

        Dim BPcurves As New List(Of List(Of PointF))
        Dim j
        Dim P As New PointF
        BPcurves = GetBleedPumpCurves(15, 0, 2000, 30, FlowTypeEnum.TYPE_VOLFLOW, "gal/min", PressureTypeEnum.TYPE_HGL, "feet")

        WriteDebugLineToFile("SuctionCurveList", 0, "", 8, 0, False)
        For j = 0 To 29
            P = BPcurves(0)(j)
            WriteDebugLineToFile(CStr(P.X) & "," & CStr(P.Y), 0, "", 8, 0, False)
        Next j

        WriteDebugLineToFile("DischargeCurveList", 0, "", 8, 0, False)
        For j = 0 To 29
            P = BPcurves(1)(j)
            WriteDebugLineToFile(CStr(P.X) & "," & CStr(P.Y), 0, "", 8, 0, False)
        Next j

        WriteDebugLineToFile("EffectiveCurveList", 0, "", 8, 0, False)
        For j = 0 To 29
            P = BPcurves(2)(j)
            WriteDebugLineToFile(CStr(P.X) & "," & CStr(P.Y), 0, "", 8, 0, False)
        Next j

        WriteDebugLineToFile("OperatingPointsList", 0, "", 8, 0, False)
        For j = 0 To 1
            P = BPcurves(3)(j)
            WriteDebugLineToFile(CStr(P.X) & "," & CStr(P.Y), 0, "", 8, 0, False)
        Next j

    End Sub

    Friend Function GetBleedPumpCurves(ByRef SuctionTag As Integer, ByRef UserStartFlow As Single, ByRef UserEndFlow As Single, ByRef NumPoints As Integer,
                                       ByRef FlowType As FlowTypeEnum, ByRef FlowUnits As String,
                                       ByRef PressureType As PressureTypeEnum, ByRef PressureHeadUnits As String) As List(Of List(Of PointF))
        'RETURNS list containing 4 lists at the moment. However, it may be expanded to full bleed system curves
        '   in the future, in which case the software may be upgraded to bypass flow and otherwise use the BP-results
        '   as would a real system curve.
        '   item(0) is the suction curve
        '   item(1) is the discharge curve
        '   item(2) is the stage curve (sum of the other two, plus the effective stage system curve if there is one)
        '   item(3) is the operating points, if any. For user-specified operating points for solving for bypass flow

    End Function

    Friend Function GetBleedPumpCurves(ByVal Instruction As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem) As List(Of List(Of PointF))

        'RETURNS list containing 4 lists at the moment. However, it may be expanded to full bleed system curves
        '   in the future, in which case the software may be upgraded to bypass flow and otherwise use the BP-results
        '   as would a real system curve.
        '   item(0) is the suction curve
        '   item(1) is the discharge curve
        '   item(2) is the stage curve (sum of the other two, plus the effective stage system curve if there is one)
        '   item(3) is the operating points, if any. For user-specified operating points for solving for bypass flow
        Dim Instruction_PumpvSystem As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem = Instruction
        ' SuctionTag keeps only the first key the dictionary enumerates. The loop exits at once,
        ' so any other tags in PumpCurveSetByTag are not used.
        Dim SuctionTag As Integer
        For Each Tag As Integer In Instruction_PumpvSystem.PumpCurveSetByTag.Keys
            SuctionTag = Tag
            Exit For
        Next

        ' Unpacks the graph instruction into the explicit-argument overload. FlowRange Item2 and
        ' Item3 serve as the start and end flows.
        Return GetBleedPumpCurves(SuctionTag, Instruction_PumpvSystem.FlowRange.Item2, Instruction_PumpvSystem.FlowRange.Item3, Instruction_PumpvSystem.NumberOfPointsPerCurve,
                                        Instruction_PumpvSystem.FlowType, Instruction_PumpvSystem.FlowUnits,
                                        Instruction_PumpvSystem.PressureType, Instruction_PumpvSystem.PressureUnits)
    End Function


    ''' <summary>
    ''' Checks every pump for a valid interstage bleed layout and reports the results through
    ''' BleedError and ErrorSTring, both of which are reset at the start. Only centrifugal pumps
    ''' with no upstream takeoff junction are checked, meaning pumps that act as the suction side of
    ''' a bleed pair. The expected path runs from the pump's downstream pipe to a branch of at most
    ''' 3 pipes, and one of those pipes must run into the discharge pump named by
    ''' DownstreamJctForTakeoffCalcs.
    ''' </summary>
    Friend Sub CheckInterstageBleedConfigurations(ByRef BleedError As Boolean, ByRef ErrorSTring As String)
        Dim i As Integer
        Dim DownJct As Integer
        Dim DownPipe As Integer
        Dim MidPipe As Integer
        Dim BleedPipe As Integer
        Dim MidBranch As Integer

        Dim BadSuction As Boolean
        Dim BadHead As Boolean

        Dim CurBP As Integer

        Dim Error1_NoPipe As Boolean
        Dim Error2_NotBranch As Boolean
        Dim Error3_TooManyPipes As Boolean
        Dim Error4_NotConnected As Boolean
        Dim Error5_FlowWrong As Boolean
        Dim Error6_HeadWrong As Boolean

        Dim BrJ As Integer
        Dim BPipeIdx As Integer
        BleedError = False
        ErrorSTring = ""

        ' The error flags and BadHead are cleared for each pump, so each pump's message lists only
        ' its own problems.
        For CurBP = 1 To ComponentData.NumberOfComponentTypes(ComponentType.Pump)
            Error1_NoPipe = False
            Error2_NotBranch = False
            Error3_TooManyPipes = False
            Error4_NotConnected = False
            Error5_FlowWrong = False
            Error6_HeadWrong = False
            BadHead = False
            With JctPump(CurBP)
                'Check if the downstream junction is connected by exactly two pipes.
                DownJct = JctIndexFromTag(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs)

                'NOTE: This concept only applies to centrifugal pumps to date
                If .JPump.PumpCategory = PumpTypeEnum.Pump_Centrifugal And .JPump.UpstreamJctForTakeoffCalcs <= 0 Then
                    DownPipe = .GetDownstreamPipeIndex
                    BleedPipe = DownPipe
                    If DownPipe <= 0 Then
                        BadHead = True
                        Error1_NoPipe = True
                    Else
                        ' MidBranch is the junction at the far end of the pump's discharge pipe,
                        ' and it must be a branch for a bleed split.
                        MidBranch = PipeObj(DownPipe).DownstreamJctIndex
                        'Check if the junction is a branch junction

                        'NOTE: This concept only applies to centrifugal pumps to date
                        If JctObj(MidBranch).JctType = CodeBase.JunctionTypeEnum.BRANCH Then
                            BrJ = MidBranch
                            If JctObj(MidBranch).NumberOfPipes <= 3 Then
                                'Now check if discharge flow of pump CurBP and suction flow of the bleed pump 
                                BadSuction = False
                                ' Looks for the branch pipe that ends at the discharge pump.
                                ' Despite its name, BadSuction True here means that pipe was
                                ' found, and BleedPipe is set to it.
                                For i = 1 To JctObj(MidBranch).NumberOfPipes
                                    MidPipe = JctObj(MidBranch).PipeIndex(i)
                                    If PipeObj(MidPipe).DownstreamJctIndex = DownJct Then
                                        BadSuction = True
                                        BleedPipe = MidPipe 'repurposing the variable
                                        Exit For
                                    End If
                                Next i
                                If Not BadSuction Then BadHead = True : Error4_NotConnected = True


                                ' Every remaining branch pipe, other than the pump's own pipe and
                                ' the pipe to the discharge pump, must flow out of the branch. A
                                ' pipe that ends at the branch and does not start at the discharge
                                ' pump is recorded in BPipeIdx for the message.
                                For i = 1 To JctObj(MidBranch).NumberOfPipes
                                    MidPipe = JctObj(MidBranch).PipeIndex(i)
                                    If Not MidPipe = DownPipe And Not MidPipe = BleedPipe Then
                                        If MidBranch = PipeObj(MidPipe).DownstreamJctIndex And (Not PipeObj(MidPipe).UpstreamJctIndex = JctIndexFromTag(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs)) Then
                                            BPipeIdx = MidPipe 'repurposing the variable
                                            BadHead = True
                                            Error5_FlowWrong = True
                                        End If
                                    End If
                                Next i
                            Else
                                BadHead = True
                                Error3_TooManyPipes = True
                            End If
                        Else
                            BadHead = True
                            Error2_NotBranch = True
                        End If
                    End If

                    'Only apply this error to fan and boost pumps (Boost available but not yet sponsored)
                    If .JPump.PumpType = PumpType.PumpTypeFan_Industrial Or .JPump.PumpType = PumpType.PumpTypeFan_Commercial Then
                        If .JPump.DesignFlowHead < JctObj(JctIndexFromTag(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs)).JPump.DesignFlowHead Then
                            BadHead = True
                            Error6_HeadWrong = True
                        End If
                    End If
                End If

            End With

            If BadHead Then
                BleedError = True
            End If


            ' Each failing pump adds a header naming both pumps, then one line per error flag,
            ' with a blank line before each pump's block.
            If BadHead Then
                ErrorSTring &= vbCrLf & vbCrLf & "J" & CStr(JctPump(CurBP).Number) & "/J" & CStr(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs) & " pump with interstage bleed has configuration issues:"
                If Error1_NoPipe Then ErrorSTring &= vbCrLf & "- J" & CStr(JctPump(CurBP).Number) & " has no downstream pipe."
                If Error2_NotBranch Then ErrorSTring &= vbCrLf & "- There must be a branch junction downstream of Pump J" & CStr(JctPump(CurBP).Number) & " (suction)."
                If Error3_TooManyPipes Then ErrorSTring &= vbCrLf & "- The branch junction must be connected to no more than 3 pipes."
                If Error4_NotConnected Then ErrorSTring &= vbCrLf & "- Pump J" & CStr(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs) & " (discharge) is not connected downstream of Pump J" & CStr(JctPump(CurBP).Number) & " (suction) correctly."
                If Error6_HeadWrong Then ErrorSTring &= vbCrLf & "- Suction flow for Pump J" & CStr(JctPump(CurBP).Number) & " must be greater than the discharge flow for Pump J" & CStr(JctPump(CurBP).JPump.DownstreamJctForTakeoffCalcs) & "."
                ' BPipeIdx and BrJ are read only when Error5_FlowWrong is set, and both are
                ' assigned in the same pass that sets it.
                If Error5_FlowWrong Then ErrorSTring &= vbCrLf & "- Bleed flow pipe P" & CStr(PipeObj(BPipeIdx).Number) & " must be an outflow from branch J" & CStr(JctObj(BrJ).Number) & "."
            End If
        Next CurBP

        ' The help pointer is added once at the end, only when at least one pump failed.
        If BleedError Then ErrorSTring &= vbCrLf & vbCrLf & "Please see the Help file for assistance with interstage bleed pump configurations."
    End Sub

    ''' <summary>
    ''' Maps a positive displacement pump type to its C value. User-defined gives -1 as a marker
    ''' that the user must supply the value, and unlisted types give 0, the Single default.
    ''' </summary>
    Friend Function GetPDAccHead_CValue(ByRef PumpType As pdpumpAccHeadPumpType) As Single
        Select Case PumpType
            Case pdpumpAccHeadPumpType.UserDefined : GetPDAccHead_CValue = -1
            Case pdpumpAccHeadPumpType.Simplex_Single : GetPDAccHead_CValue = 0.628
            Case pdpumpAccHeadPumpType.Simplex_Double : GetPDAccHead_CValue = 0.2
            Case pdpumpAccHeadPumpType.Duplex_Single : GetPDAccHead_CValue = 0.2
            Case pdpumpAccHeadPumpType.Duplex_Double : GetPDAccHead_CValue = 0.115
            Case pdpumpAccHeadPumpType.Triplex : GetPDAccHead_CValue = 0.066
            Case pdpumpAccHeadPumpType.Quintuplex : GetPDAccHead_CValue = 0.04
            Case pdpumpAccHeadPumpType.Septuplex : GetPDAccHead_CValue = 0.028
            Case pdpumpAccHeadPumpType.Nonuplex : GetPDAccHead_CValue = 0.022
        End Select
    End Function

    ''' <summary>
    ''' Maps a fluid type to its K value, with -1 for user-defined and 0 for anything not listed.
    ''' </summary>
    Friend Function getPDAccHead_KValue(ByRef FluidType As pdpumpAccHeadFluidType) As Single
        Select Case FluidType
            Case pdpumpAccHeadFluidType.UserDefined : getPDAccHead_KValue = -1
            Case pdpumpAccHeadFluidType.HotWater : getPDAccHead_KValue = 1.4
            Case pdpumpAccHeadFluidType.HotOil : getPDAccHead_KValue = 2.5
        End Select
    End Function

    ''' <summary>
    ''' Display labels for the same pump types valued in GetPDAccHead_CValue; an unlisted type gives
    ''' back Nothing.
    ''' </summary>
    Friend Function Get_PDAccHead_C_Text(ByRef PumpType As pdpumpAccHeadPumpType) As String
        Select Case PumpType
            Case pdpumpAccHeadPumpType.UserDefined : Get_PDAccHead_C_Text = "User Specified"
            Case pdpumpAccHeadPumpType.Simplex_Single : Get_PDAccHead_C_Text = "Simplex (Single-acting)"
            Case pdpumpAccHeadPumpType.Simplex_Double : Get_PDAccHead_C_Text = "Simplex (Double-acting)"
            Case pdpumpAccHeadPumpType.Duplex_Single : Get_PDAccHead_C_Text = "Duplex (Single-acting)"
            Case pdpumpAccHeadPumpType.Duplex_Double : Get_PDAccHead_C_Text = "Duplex (Double-acting)"
            Case pdpumpAccHeadPumpType.Triplex : Get_PDAccHead_C_Text = "Triplex"
            Case pdpumpAccHeadPumpType.Quintuplex : Get_PDAccHead_C_Text = "Quintuplex"
            Case pdpumpAccHeadPumpType.Septuplex : Get_PDAccHead_C_Text = "Septuplex"
            Case pdpumpAccHeadPumpType.Nonuplex : Get_PDAccHead_C_Text = "Nonuplex"
        End Select
    End Function

    ''' <summary>
    ''' Returns the same C values as GetPDAccHead_CValue, but builds each one as a string with CStr
    ''' and converts it back with CSng on return.
    ''' </summary>
    Friend Function Get_PDAccHead_C_Value(ByRef PumpType As pdpumpAccHeadPumpType) As Single
        Dim CValue As String
        Select Case PumpType
            Case pdpumpAccHeadPumpType.UserDefined : CValue = CStr(-1)
            Case pdpumpAccHeadPumpType.Simplex_Single : CValue = CStr(0.628)
            Case pdpumpAccHeadPumpType.Simplex_Double : CValue = CStr(0.2)
            Case pdpumpAccHeadPumpType.Duplex_Single : CValue = CStr(0.2)
            Case pdpumpAccHeadPumpType.Duplex_Double : CValue = CStr(0.115)
            Case pdpumpAccHeadPumpType.Triplex : CValue = CStr(0.066)
            Case pdpumpAccHeadPumpType.Quintuplex : CValue = CStr(0.04)
            Case pdpumpAccHeadPumpType.Septuplex : CValue = CStr(0.028)
            Case pdpumpAccHeadPumpType.Nonuplex : CValue = CStr(0.022)
        End Select
        Return CSng(CValue)
    End Function

    ''' <summary>
    ''' Display labels for the fluid types whose K values come from getPDAccHead_KValue; an unlisted
    ''' type gives back Nothing.
    ''' </summary>
    Friend Function Get_PDAccHead_K_Text(ByRef FluidType As pdpumpAccHeadFluidType) As String
        Select Case FluidType
            Case pdpumpAccHeadFluidType.UserDefined : Get_PDAccHead_K_Text = "User defined"
            Case pdpumpAccHeadFluidType.HotWater : Get_PDAccHead_K_Text = "Hot Water"
            Case pdpumpAccHeadFluidType.HotOil : Get_PDAccHead_K_Text = "Hot Oil"
        End Select
    End Function

End Module
