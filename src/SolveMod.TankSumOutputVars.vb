' Resolves, row by row, where valve and tank summary output comes from, and fills an output array
' with tank summary values. For each row a lookup returns either a positive junction index,
' meaning live values are read from JctObj, or zero with TransValue already holding a transient
' file value or a special flag. The tank routine first settles the time step, whether to read the
' transient file, and the row range from Index. It then branches on OutType to pick the source,
' the unit conversion and the special-flag handling. Index = -1 selects the multi-scenario summary
' tables, a positive Index a single row, and any other value rows 1 to NumDataObjs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraDialogs
Imports DevExpress.Utils
Imports System.Runtime.InteropServices

Partial Module SolveMod

    ''' <summary>
    ''' Resolves one valve summary row. On return, JctIndex &gt; 0 tells the caller to read live
    ''' values from JctObj(JctIndex). JctIndex = 0 after the lookup means TransValue holds the file
    ''' value or the GetSpecialOutputFlags(3) flag. On the live path a multi-scenario row can
    ''' instead come back with JctIndex -1 or 0 and TransValue 0.
    ''' </summary>
    Private Sub GetValveSumJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Integer, ByRef RowValveIndex() As Integer, ByRef OutType As Integer, ByRef TimeStep As Integer, ByRef GetDataFromTransientFile As Boolean, ByRef JctIndex As Integer, ByRef TransValue As Double)

        Dim IDTag As Integer, FromTag As Integer, TransFileIndex As Integer

        ' Index = -1 reads the multi-scenario valve summary table, which already stores the file
        ' object index and the scenario's transient file. Otherwise the sign of RowValveIndex
        ' becomes the sign of FromTag. For example, RowValveIndex = -7 gives JctIndex 7 and
        ' FromTag = -Number of junction 7.
        If Index = -1 Then
            JctIndex = System.Math.Abs(MSValveSumOutput.ObjIndex(OutputRow))
            IDTag = MSValveSumOutput.ObjTypeIndex(OutputRow)
            TransFileIndex = MSOutputTransFileIndex(MSValveSumOutput.MSOutScenIndex(OutputRow))
        Else
            If RowValveIndex(OutputRow) > 0 Then
                JctIndex = RowValveIndex(OutputRow)
                FromTag = JctObj(JctIndex).Number
            Else
                JctIndex = System.Math.Abs(RowValveIndex(OutputRow))
                FromTag = -1 * JctObj(JctIndex).Number
            End If
        End If

        If JctIndex > 0 Then

            If GetDataFromTransientFile Then
                If Index >= 0 Then
                    ' Single-scenario rows prefer the current scenario's transient file. A closed
                    ' scenario file drops TransFileIndex to 0, so the shared TransOutFile is tried
                    ' next. If that file is also closed, -1 marks that no file is available.
                    TransFileIndex = GetCurrentScenarioTransOutFileIndex()
                    If TransFileIndex > 0 Then
                        If MSOutputTransFile(TransFileIndex).FileIsOpen Then
                            'valve summary => valves
                            IDTag = GetTransFileIndexFromTag(TransFileIndex, TransObjTypeEnum.TransObjTypeValve, FromTag, 0)
                        Else
                            TransFileIndex = 0
                        End If
                    End If
                    If TransFileIndex = 0 Then
                        If TransOutFile.FileIsOpen Then
                            'valve summary => valves
                            IDTag = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypeValve, FromTag, 0)
                        Else
                            TransFileIndex = -1
                        End If
                    End If
                End If

                ' 0 reads TransOutFile, a positive index reads the scenario file, and -1 yields
                ' the special flag. JctIndex is then cleared so the caller uses TransValue instead
                ' of live junction data.
                If TransFileIndex = 0 Then
                    TransValue = TransOutFile.GetSingleValue(TransObjTypeEnum.TransObjTypeValve, IDTag, OutType, 0, TimeStep)
                ElseIf TransFileIndex > 0 Then
                    TransValue = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjTypeEnum.TransObjTypeValve, IDTag, OutType, 0, TimeStep)
                Else
                    TransValue = GetSpecialOutputFlags(3)
                End If
                JctIndex = 0
            Else
                ' Live-data path: multi-scenario rows re-read the junction index for the current
                ' scenario. A text-only output type on a row belonging to another scenario gets
                ' JctIndex -1, so no live value is read for it.
                TransValue = 0
                If Index = -1 Then
                    JctIndex = System.Math.Abs(MSValveSumOutput.CurrentScenarioObjIndex(OutputRow))
                    If ValveSumOutputParams(OutType).TextOnlyOutput Then
                        If MSValveSumOutput.ScenIndex(OutputRow) <> ScenarioMgr.CurrentNumber Then JctIndex = -1
                    End If
                End If
            End If
        Else
            ' No junction was resolved, so the row gets flag 3 and JctIndex 0.
            TransValue = GetSpecialOutputFlags(3)
            JctIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Fills TempArray(StartRow..EndRow) with tank summary quantity OutType, converted to Units
    ''' unless ConvertUnits is False. TimeStep and UseOutputFile decide whether values come from the
    ''' transient output file, and Index picks the rows. Every branch hands each row to
    ''' GetTankSumJctIndexOrValueFromOutFile. A positive JctIndex from that call selects live JctObj
    ''' data; otherwise TransValue is used.
    ''' </summary>
    Friend Sub GetTankSumOutputVars(ByRef NumDataObjs As Integer, ByRef RowTankIndex() As Integer, ByRef TempArray() As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByVal TimeStep As Integer = -1, Optional ByVal UseOutputFile As Boolean = False)
        Dim StartRow As Integer, EndRow As Integer, JctIndex As Integer, ConversionFactor As Single, TransValue As Double, DownstreamJunctions() As Double
        Dim GetDataFromTransientFile As Boolean = UseOutputFile

        ' In steady and waterhammer runs, file reading follows UseOutputFile alone. TimeStep
        ' becomes 0 only for multi-scenario rows read from the file, and -1 otherwise. Other
        ' analysis types default to the output form's current step when reading the file, and any
        ' step >= 0 switches on file reading.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
            'Setup TimeStep for transient data
            If Index = -1 Then
                If UseOutputFile Then
                    TimeStep = 0
                Else
                    TimeStep = -1
                End If
            Else
                TimeStep = -1
            End If
        Else
            If TimeStep = -1 And UseOutputFile Then TimeStep = FORMOutput.CurrentStep
            If TimeStep >= 0 Then GetDataFromTransientFile = True
        End If

        'Setup start and end row based on Index
        If Index > 0 Then
            StartRow = Index : EndRow = Index
        ElseIf Index = -1 Then
            StartRow = 1 : EndRow = MSTankSumOutput.NumItems
        Else
            StartRow = 1 : EndRow = NumDataObjs
        End If

        ' ConversionFactor is a Single that starts at 0. Without conversion it is set to 1, so
        ' multiplied file values pass through unchanged. Cases that convert set it from Units
        ' before their loop.
        If Not ConvertUnits Then ConversionFactor = 1

        Select Case OutType

            ' Live values use the junction's stagnation output pressure, converted from psia. File
            ' values above the GetSpecialOutputFlags(0, True) threshold are real data and are
            ' converted. Values at or below it are flags and are copied unchanged, a pattern most
            ' cases below repeat.
            Case 5     'Tank base pressure (psia)
                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    If JctIndex > 0 Then
                        TempArray(x) = JctObj(JctIndex).OutputPressureStag
                        If ConvertUnits Then TempArray(x) = ConvertPressure(TempArray(x), "psia", Units, -1)
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = TransValue
                            If ConvertUnits Then TempArray(x) = ConvertPressure(TempArray(x), "psia", Units, -1)
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            Case 13      ' Tank Temperature "F
                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    If JctIndex > 0 Then
                        ' Only a finite-volume tank in an XTS transient with XTS enabled reports
                        ' the stagnation output temperature. Infinite tanks and all other runs
                        ' report the tank's solver temperature. Conversion starts from the FPS
                        ' temperature unit.
                        If JctObj(JctIndex).JTank.TankType = ComponentData.tankType.FiniteVolume AndAlso XTSEnabled AndAlso FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            TempArray(x) = JctObj(JctIndex).OutputTemperatureStag
                        Else    'Infinite tank or no XTS transient
                            TempArray(x) = JctObj(JctIndex).JTank.TemperatureSolver
                        End If
                        If ConvertUnits Then TempArray(x) = ConvertTemperature(TempArray(x), TemperatureUnits_FPS, Units)
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = TransValue
                            If ConvertUnits Then TempArray(x) = ConvertTemperature(TempArray(x), TemperatureUnits_FPS, Units)
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            ' Initial volume has meaning only for finite-volume tanks, so any other tank type with
            ' live data gets flag 3.
            Case 6          ' Tank Initial Volume (cuft)
                If ConvertUnits Then ConversionFactor = Convert_From_Feet_Cubed(Units)

                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    If JctIndex > 0 Then
                        If JctObj(JctIndex).JTank.TankType <> ComponentData.tankType.FiniteVolume Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConversionFactor * TransValue
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            ' Only infinite tanks are flagged here. File values are scaled by the lbm factor.
            Case 14  ' Tank Initial Mass (lbm)
                If ConvertUnits Then ConversionFactor = Convert_From_lbm(Units)
                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    If JctIndex > 0 Then
                        If JctObj(JctIndex).JTank.TankType = ComponentData.tankType.Infinite Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        End If
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConversionFactor * TransValue
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            Case 10     ' Tank Imbalance   lbm/sec
                If ConvertUnits Then
                    ConversionFactor = Convert_from_lbm_s(Units, -1, -1, -1)
                End If

                For x = StartRow To EndRow

                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    If JctIndex > 0 Then
                        ' PipeIndex(1) is the tank's first connected pipe. It supplies the fluid
                        ' state when the tank has exactly one pipe.
                        Dim PipeIndex As Integer = JctObj(JctIndex).PipeIndex(1)
                        ' Mixture databases 2 and 3 with concentration balance set concentrations
                        ' from the single pipe, or from the junction when there are several pipes.
                        ' The mass-flow factor is then recomputed for this row. Database 6 does
                        ' the same through UpdateSTPConditions.
                        If (SystemData.DatabaseSource = 2 Or SystemData.DatabaseSource = 3) And SolutionData.ConcentrationBalance Then
                            If JctObj(JctIndex).NumberOfPipes = 1 Then
                                AFTSetConcentrations(NumberOfPureFluids, PipeIndex, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                            Else
                                AFTSetConcentrations(NumberOfPureFluids, JctIndex, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
                            End If
                            If ConvertUnits Then
                                ConversionFactor = Convert_from_lbm_s(Units, -1, -1, -1)
                            End If
                        ElseIf SystemData.DatabaseSource = 6 And SolutionData.ConcentrationBalance Then
                            If JctObj(JctIndex).NumberOfPipes = 1 Then
                                UpdateSTPConditions(PipeIndex, objtypesEnum.objtypePipe)
                            Else
                                UpdateSTPConditions(JctIndex, objtypesEnum.objtypeJct)
                            End If
                            If ConvertUnits Then ConversionFactor = Convert_from_lbm_s(Units, -1, -1, -1)
                        End If
                        'No value for components with standard or normal flow units when more than one pipe exists
                        If (SolutionData.ConcentrationBalance AndAlso ConvertUnits AndAlso IsStdNormFlow(Units)) AndAlso JctObj(JctIndex).NumberOfPipes > 1 Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        Else
                            ' The imbalance is negated. For example, FlowImbalance of 2 lbm/s with
                            ' factor 1 stores -2.
                            TempArray(x) = -ConversionFactor * FlowImbalance(JctIndex, 1, False)
                        End If
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then   'Use TransValue when data comes from transient file
                            ' Standard or normal flow units replace the fixed factor with one
                            ' looked up for this row x and TimeStep. That factor also stays in
                            ' effect for later file rows.
                            If ConvertUnits AndAlso IsStdNormFlow(Units) Then ConversionFactor = GetStdOrNormConvFactor(objtypesEnum.objtypeTankSummary, Index, x, Units, TimeStep)
                            TempArray(x) = ConversionFactor * TransValue
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            Case 12     'lbm
                If ConvertUnits Then ConversionFactor = Convert_From_lbm(Units)
                ' Live XTS values at a nonzero step come from junction output variable 55. It is
                ' gathered once for all junctions into DownstreamJunctions, indexed by junction
                ' number. In every other situation the array stays Nothing.
                If GetDataFromTransientFile = False And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And TimeStep <> 0 And Index >= 0 Then
                    ReDim DownstreamJunctions(MaxJctIndex)
                    GetJctOutputVars(DownstreamJunctions, 55, "", Index, False, -1, False, 3, True)
                End If
                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    ' Steady runs have no value and get flag 3, and step 0 reports 0. A live row
                    ' without the gathered array gets flag 3. A live row whose existing TempArray
                    ' entry is at or below the flag threshold keeps that entry.
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                        TempArray(x) = GetSpecialOutputFlags(3, False)
                    Else
                        If TimeStep = 0 Then
                            TempArray(x) = 0
                        ElseIf JctIndex > 0 Then
                            If DownstreamJunctions Is Nothing Then
                                TempArray(x) = GetSpecialOutputFlags(3, False)
                            ElseIf TempArray(x) > GetSpecialOutputFlags(0, True) Then
                                TempArray(x) = ConversionFactor * DownstreamJunctions(JctIndex)
                            End If
                        Else
                            If TransValue > GetSpecialOutputFlags(0, True) Then
                                TempArray(x) = ConversionFactor * TransValue
                            Else
                                TempArray(x) = TransValue
                            End If
                        End If
                    End If
                Next x

            Case 15 ' Tank Volume (cuft)
                If ConvertUnits Then ConversionFactor = Convert_From_Feet_Cubed(Units)
                For x = StartRow To EndRow
                    GetTankSumJctIndexOrValueFromOutFile(Index, x, RowTankIndex, OutType, TimeStep, GetDataFromTransientFile, JctIndex, TransValue)
                    ' Non-finite tanks get flag 3. Finite tanks with known heat and volume report
                    ' the transient volume, and other finite tanks report the initial solver
                    ' volume, both scaled from cubic feet.
                    If JctIndex > 0 Then
                        If JctObj(JctIndex).JTank.TankType <> ComponentData.tankType.FiniteVolume Then
                            TempArray(x) = GetSpecialOutputFlags(3, False)
                        Else
                            If JctObj(JctIndex).JTank.FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.KnownHeatAndVolume Then
                                TempArray(x) = ConversionFactor * JctObj(JctIndex).JTank.TransientVolume
                            Else
                                TempArray(x) = ConversionFactor * JctObj(JctIndex).JTank.InitialTankVolumeSolver
                            End If
                        End If
                    Else
                        If TransValue > GetSpecialOutputFlags(0, True) Then
                            TempArray(x) = ConversionFactor * TransValue
                        Else
                            TempArray(x) = TransValue
                        End If
                    End If
                Next x

            Case Else
                ' Unhandled output types get flag 3 in every row, with no source lookup.
                For x = StartRow To EndRow
                    TempArray(x) = GetSpecialOutputFlags(3, False)
                Next x
        End Select

    End Sub

End Module
