' Fills a caller-owned string array with display text for pipe properties chosen by a numeric
' InputType code: Reynolds number, roughness, heat-transfer model, fluid, end junction labels,
' material, size, name, status and filling/draining state. The analysis type and DataType first
' settle the time step and scenario flag, and Index settles which array positions are filled. Most
' cases then call GetPipeIndexOrValueFromOutFile for each position to get a pipe row, read that
' row of GlobalDeclarations.PipeObj, and write not-available text when the row is not positive.
' Optimization cases in multi-scenario display instead fetch every value at once with
' GetPipeOptInputVars and map them through MSOptPipeOutput rows.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports ArrowGlobal
Imports DevExpress.XtraEditors

Partial Module SolveMod

    ''' <summary>
    ''' Results go into TempStrArray at the same position as VariableStep, so the array must already
    ''' reach the last position of the chosen range; the sub never resizes it. TimeStep is ByVal and
    ''' is overwritten below in most paths, so a caller's value is kept only for transient analyses
    ''' with DataType 1. DataType 2 sends the size and material-type cases to their single-scenario
    ''' solver branch even when multi-scenario display is on.
    ''' </summary>
    Friend Sub GetPipeInputVars(ByRef TempStrArray() As String, ByRef InputType As Integer, ByRef Index As Integer, Optional ByRef DataType As Integer = 0, Optional ByVal TimeStep As Integer = -1)
        'Arguments
        '1)TempStr(Index) is a passed by reference array containing the string results.
        '2)InputType is the type of input variable requested
        '3)Negative Index value means - call for every pipe, only valid when called from output plotting sub
        '2-1-2008

        Dim i() As Integer
        Dim v() As String
        Dim TempStr As String
        Dim VariableStep As Integer
        Dim IColumn As Object
        Dim VarColumn As Object
        Dim LastVarColumn As Object
        Dim j As Integer
        Dim TestTimeStep As Integer
        Dim TempText As String
        Dim Pi As Integer
        Dim PStartIndex As Integer
        Dim PEndIndex As Integer
        Dim ColeqnStatus As Boolean
        Dim Penny As Integer
        Dim VarName As String
        Dim ValueSet As Double
        Dim TempSelect As Integer
        Dim DistToBreak As Double
        Dim LocalPI As Pipe_Cls
        Dim EmitterRow As Integer
        Dim PField As String
        Dim PDirField As String
        Dim PDownField As String
        Dim PREYNField As String
        Dim PFLUXField As String
        Dim PEJField As String
        Dim Colstatus As String
        Dim UseNextTime As Boolean
        Dim RowIndex As Integer
        Dim EmptyText As String
        Dim SqlOpt As String
        Dim CountFlag As Boolean
        Dim PpeStatus As Integer
        Dim LRow As Integer = 0
        Dim lRow1 As Integer
        Dim lRow2 As Integer
        Dim TagNum As Integer
        Dim TempListSize As Integer
        Dim SearchPipeNumber As Integer
        Dim TempRe As Double
        Dim TempTemp As Double
        Dim TempPressure As Double
        Dim RoughValue As Double
        Dim VTemp As Double
        Dim LengTemp As Double
        Dim TempRoughType As MatLibArrow11.MatLib.RoughnessType
        Dim TempDbl As Double
        Dim RowLast As Integer
        Dim PipeRow As Integer
        Dim VeloMag As Double
        Dim ScenIndex As Integer
        Dim LocalStartIndex As Integer
        Dim LocalEndIndex As Integer
        Dim TestMaxIndex As Integer
        Dim TempInt As Integer
        Dim ItemNumber As Integer
        Const ColArraySize As Integer = 8
        Dim ColArray(ColArraySize) As String 'Columns to be retrieved
        Dim ScenFlag As Boolean

        'one or two additional types of inputs is added to the output data options list
        'under the Scenario Data heading these types of inputs are those that preview
        'the effect of the input value which could be a flow rate, PRV Setting, valve closure
        'or fire. Therefore each time this can be set a initial condition must be followed
        'by a scenario condition and the option to select it lies in the input options list
        'which is built according to the initial and scenario solvers.

        'ignore timestep for steady state but use for transient
        'GetPipeInputVar using the OutFile must consider the analysis times whether intial solver found or scenario solver
        If GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady Then
            ' Steady runs have no time axis, so the step is pinned to 0 and the scenario lookup is
            ' off; cases 115 and 198 pass TimeStep and ScenFlag on, while every other case passes
            ' 0 and False itself.
            ScenFlag = False
            TimeStep = 0
        Else
            ' In a transient, DataType 1 asks for initial data, so the caller's TimeStep is kept
            ' and the scenario flag stays off.
            If DataType = 1 Then
                ScenFlag = False
            Else
                ' Any other DataType in a transient reads scenario results at the step the output
                ' form is showing, replacing the passed TimeStep.
                ScenFlag = True
                TimeStep = GlobalDeclarations.FORMOutput.CurrentStep
            End If
        End If


        ' A positive Index writes one slot only; for example, Index 7 runs every loop below once,
        ' with VariableStep 7, and fills TempStrArray(7).
        If Index > 0 Then
            LocalStartIndex = Index
            LocalEndIndex = Index
        ElseIf Index = -1 Then
            ' Index -1 walks the rows of the multi-scenario pipe output, 1 to
            ' MSPipeOutput.NumItems, rather than pipe indices; the optimization branches read each
            ' row's tag and scenario from MSPipeOutput.
            LocalStartIndex = 1
            LocalEndIndex = MSPipeOutput.NumItems
        Else
            ' Zero, or any negative value other than -1, covers every pipe index from 1 to
            ' MaxPipeIndex.
            LocalStartIndex = 1
            LocalEndIndex = GlobalDeclarations.MaxPipeIndex
        End If

        'for those values that cannot be retrieved from the input data sheet use the appropriate case
        'statement for pipes

        Select Case InputType
            ' Codes not listed in this Select write nothing, leaving TempStrArray as the caller
            ' passed it.
            Case 89 'reynolds number-technically not an input but can be considered a special case 

                TempStr = "0."
                ' The mask gives scientific notation with Digits significant figures: Digits 4
                ' builds "0." & "000" & "E+00" = "0.000E+00", so 12345.6 prints as 1.235E+04. With
                ' Digits 1 or less the loop is skipped and the mask is "0.E+00".
                For j = 1 To ComponentData.OutputData.Digits - 1
                    TempStr = TempStr & "0"
                Next j
                TempStr = TempStr & "E+00"
                For VariableStep = LocalStartIndex To LocalEndIndex
                    ' Step 0 and scenario flag False are passed, so the Reynolds number is
                    ' computed from values held on the pipe object rather than from a chosen time
                    ' step.
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        LocalPI = GlobalDeclarations.PipeObj(PipeRow)
                        ' Flow enters as its absolute value, so reverse flow gives the same
                        ' Reynolds number as forward flow of equal size; temperature and pressure
                        ' are both requested with second argument 0.
                        TempStrArray(VariableStep) = Format$(Re_Arrow(PipeRow, Math.Abs(LocalPI.OutputFlowPipe), (TemperatureStaticInPipe(PipeRow, 0)), (PressureStaticInPipe(PipeRow, 0))), TempStr)
                        ' Drops only the local reference; the PipeObj entry still holds the
                        ' object.
                        LocalPI = Nothing
                    Else
                        ' Positions whose lookup yields no positive pipe row get the shared
                        ' not-available text, as in the other cases.
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            ' Roughness type, value and units are all read through the diaSolver selector of the
            ' pipe's roughness properties, never through a scenario or time step.
            Case 105  'roughness
                'no scenario or trancontrol data is available for this type of data
                'so for these reasons and the previous 2 objects initial time must be used

                For VariableStep = LocalStartIndex To LocalEndIndex           'index of pipe matching query
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' The roughness type code chooses the text; codes not listed below leave
                        ' the slot unchanged.
                        Select Case GlobalDeclarations.PipeObj(PipeRow).RoughnessTypeSelect(GlobalDeclarations.diaChangeEnum.diaSolver)
                            Case 0, 10
                                ' Types 0 and 10 show the number followed by the trimmed units
                                ' text, e.g. a value printed as 0.05 with units " mm " gives "0.05
                                ' mm".
                                TempStr = GlobalDeclarations.PipeObj(PipeRow).RoughnessUnitsSelect(GlobalDeclarations.diaChangeEnum.diaSolver)
                                TempStrArray(VariableStep) = ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver)) & " " & TempStr.Trim

                            Case 1 'dimensionless rel. roughness
                                ' Relative roughness has no units, so the number is shown with an
                                ' "(Eps/D)= " label instead.
                                TempStrArray(VariableStep) = "(Eps/D)= " & ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver))

                            Case 2 'smooth flow
                                ' Smooth and frictionless types carry no number, only translated
                                ' text from the pipe-specs language group.
                                TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Smooth")

                            Case 3 'chw
                                TempStrArray(VariableStep) = "CHW= " & ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver))

                            Case 4   'user specified friction factor
                                TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "User f") & "= " & ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver))

                            Case 7   'frictionless flow
                                TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Frictionless")

                            Case 5, 6
                                ' Types 5 and 6 show only the text GetRoughText returns for the
                                ' type code; the stored roughness value is not printed.
                                TempStrArray(VariableStep) = GetRoughText((GlobalDeclarations.PipeObj(PipeRow).RoughnessTypeSelect(GlobalDeclarations.diaChangeEnum.diaSolver)))

                            Case 8
                                ' Types 8 and 9 label the value with the Weymouth or Panhandle
                                ' correlation name instead of units.
                                TempStrArray(VariableStep) = "(Weymouth)= " & ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver))

                            Case 9
                                TempStrArray(VariableStep) = "(Panhandle)= " & ToSTR(GlobalDeclarations.PipeObj(PipeRow).RoughnessSelect(GlobalDeclarations.diaChangeEnum.diaSolver))

                        End Select
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 108
                For VariableStep = LocalStartIndex To LocalEndIndex           'index of pipe matching query
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' The stored model is copied so the override below changes only what is
                        ' displayed, not the pipe.
                        Dim tempHT As GlobalDeclarations.HT = GlobalDeclarations.PipeObj(PipeRow).HeatTransferModel
                        ' When XTSEnabled is set, every found pipe is reported as adiabatic,
                        ' whatever model is stored on it.
                        If GlobalDeclarations.XTSEnabled = True Then tempHT = GlobalDeclarations.HT.Adiabatic
                        ' Models not matched below leave the slot unchanged.
                        Select Case tempHT
                                Case GlobalDeclarations.HT.Isothermal
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Isothermal")
                                Case GlobalDeclarations.HT.Adiabatic
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Adiabatic")
                                Case GlobalDeclarations.HT.HeatFlux
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Constant Flux")
                                Case GlobalDeclarations.HT.FixedHeatRate
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Constant Rate")
                                Case GlobalDeclarations.HT.Convection
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Convection")
                                Case GlobalDeclarations.HT.Convection_HeatFlux
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Convection & Heat Flux")
                                Case GlobalDeclarations.HT.Convection_HeatTrace
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Convection With Heat Trace")
                                Case GlobalDeclarations.HT.BuriedPipe
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupPIPE_SPECS, "Buried Pipe")
                        End Select
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 109
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' Project or SIM data sources, or a single pure fluid, report the first
                        ' project fluid name for every found pipe without looking at its
                        ' concentrations; data sources other than these and XML write nothing for
                        ' a found pipe.
                        If ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.datasourceProject Or ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.datasourceSIM Or NumberOfPureFluids = 1 Then
                            TempStrArray(VariableStep) = ComponentData.SystemData.ProjectFluid(1).FluidName
                        ElseIf ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.datasourceXML Then
                            With GlobalDeclarations.PipeObj(PipeRow)
                                ' TempInt records the scan: 0 means no positive concentration seen
                                ' yet, a positive value is the single fluid seen so far, and -1
                                ' means a second one appeared, which ends the loop early.
                                TempInt = 0
                                For i1 As Integer = 1 To NumberOfPureFluids
                                    If .OutputConc(i1) > 0 And TempInt = 0 Then
                                        TempInt = i1
                                    ElseIf .OutputConc(i1) > 0 Then
                                        TempInt = -1
                                        Exit For
                                    End If
                                Next i1

                                ' Example: concentrations (0, 0.3, 0) leave TempInt 2, so the
                                ' alias of fluid 2 is shown; (0.5, 0.5) gives -1 and (0, 0) leaves
                                ' 0, and both of those show the translated "See Composition" text.
                                If TempInt > 0 Then
                                    TempStrArray(VariableStep) = PureFluidNameAlias(TempInt)
                                Else
                                    TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "See Composition")
                                End If
                            End With
                        End If

                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 110
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' Upstream label first, then downstream, each through the "###0" mask, so
                        ' labels 12 and 340 give "12, 340".
                        TempStrArray(VariableStep) = Format$(GlobalDeclarations.PipeObj(PipeRow).UpstreamJctLabel, "###0") & ", " & Format$(GlobalDeclarations.PipeObj(PipeRow).DownstreamJctLabel, "###0")
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 111
                'not scenario dependent
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' A pipe with an empty material name falls back to the text for its
                        ' geometry code.
                        If EmptyString(GlobalDeclarations.PipeObj(PipeRow).Material) Then
                            TempStrArray(VariableStep) = GeometryText((GlobalDeclarations.PipeObj(PipeRow).Geometry))
                        Else
                            TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).Material
                        End If
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 112
                ' The three-way split below applies only when automated sizing is used somewhere;
                ' otherwise the stored Size is shown for every found pipe whatever DataType is.
                If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                    '1. Initial value from input data
                    If DataType = 1 Then
                        ' DataType 1 shows the input Size; a position with no pipe row is left
                        ' unchanged here rather than set to not-available.
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                            If PipeRow > 0 Then
                                TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).Size
                            End If
                        Next VariableStep

                        '2. Initial/ranking value from initial output solver single scenario
                    ElseIf ComponentData.OutputData.MultiScenDisplay = 0 Or DataType = 2 Then
                        ' Single-scenario display, or DataType 2, shows SolverSize only for pipes
                        ' whose OptimizeFlag is 4 or more; pipes with lower flags get
                        ' not-available text.
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                            If PipeRow > 0 Then
                                If GlobalDeclarations.PipeObj(PipeRow).OptimizeFlag >= 4 Then
                                    TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).SolverSize
                                Else
                                    TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                                End If
                            Else
                                TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                            End If
                        Next VariableStep

                    Else
                        '3. Solver value multi scenario saved to SaveOptData(i).Size array
                        'Use the SaveOptData array Size values to build the answers
                        'then map just like other MSSolver values
                        'First get the array of column Ids for the non-ranking output
                        TempListSize = MSOptPipeOutput.NumItems
                        ' An empty optimization output ends the whole sub at this point, with no
                        ' slot written.
                        If TempListSize = 0 Then Exit Sub
                        ' Column ids are copied into a 1-based array of TempListSize + 1 entries,
                        ' slot 0 unused, and passed to GetPipeOptInputVars together with the same
                        ' count.
                        i = New Integer(TempListSize) {}
                        For j1 As Integer = 1 To TempListSize
                            i(j1) = MSOptPipeOutput(j1)
                        Next j1
                        'if a structure is defined
                        If Index > 0 Then
                            ' PpeStatus is reused here as a group flag: it is 1 only for Index -1
                            ' and reaches GetPipeOptInputVars through CBool as True. For a single
                            ' pipe, the row for that pipe and the current scenario is looked up
                            ' first and handed over as RowLast.
                            PpeStatus = 0
                            SearchPipeNumber = GlobalDeclarations.PipeObj(Index).Number
                            ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                            RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                        ElseIf Index = -1 Then
                            'There are multiple pipes in the selected group
                            PpeStatus = 1
                            ' RowLast -1 is passed whenever no single row applies.
                            RowLast = -1
                        Else
                            PpeStatus = 0
                            RowLast = -1
                        End If

                        v = New String(TempListSize) {}
                        ' v receives one string per optimization output row; selector 2 here
                        ' differs from the ones used in the material-type and other optimization
                        ' cases.
                        Call GetPipeOptInputVars(TempListSize, i, v, 2, RowLast, CBool(PpeStatus))
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            'retrieve the tag and the scenario index
                            If Not Index = -1 Then
                                ' Unless Index is -1, VariableStep is a pipe index, so the pipe
                                ' number and the current scenario identify the row; with Index -1
                                ' it is a row of MSPipeOutput, which carries its own tag and
                                ' scenario.
                                SearchPipeNumber = GlobalDeclarations.PipeObj(VariableStep).Number
                                ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                            Else
                                SearchPipeNumber = MSPipeOutput.ObjTag(VariableStep)
                                ScenIndex = MSPipeOutput.ScenIndex(VariableStep)
                            End If
                            'Now get the row of the current object from the multiple scenario pipe solver object
                            RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                            ' RowLast is looked up again for each position, so the value found
                            ' before the fetch serves only GetPipeOptInputVars; a row that is not
                            ' positive gets not-available text.
                            If RowLast > 0 Then
                                TempStrArray(VariableStep) = v(RowLast)
                            Else
                                TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                            End If
                        Next VariableStep
                    End If
                Else
                    ' Without automated sizing, size is always the stored input Size.
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                        If PipeRow > 0 Then
                            TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).Size
                        Else
                            TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                        End If
                    Next VariableStep
                End If

            Case 113
                ' Material type follows the same three-way split as size, using selector 3 for the
                ' multi-scenario fetch.
                If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                    '1. Initial value from input data
                    If DataType = 1 Then
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                            If PipeRow > 0 Then
                                ' As with size, DataType 1 leaves slots without a pipe row
                                ' unchanged.
                                TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).MaterialType
                            End If
                        Next VariableStep
                    ElseIf ComponentData.OutputData.MultiScenDisplay = 0 Or DataType = 2 Then
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                            If PipeRow > 0 Then
                                ' Unlike size, SolverMaterialType is shown without an OptimizeFlag
                                ' check, and slots without a pipe row are not set to
                                ' not-available.
                                TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).SolverMaterialType
                            End If
                        Next VariableStep
                    Else
                        'Use the SaveOptData array Size values to build the answers
                        'then map just like other MSSolver values
                        'First get the array of column Ids for the non-ranking output
                        TempListSize = MSOptPipeOutput.NumItems
                        ' An empty optimization output ends the sub here as well, before any slot
                        ' is written.
                        If TempListSize = 0 Then Exit Sub
                        i = New Integer(TempListSize) {}
                        For j1 As Integer = 1 To TempListSize
                            i(j1) = MSOptPipeOutput(j1)
                        Next j1
                        'if a structure is defined
                        If Index > 0 Then
                            PpeStatus = 0
                            SearchPipeNumber = GlobalDeclarations.PipeObj(Index).Number
                            ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                            RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                        ElseIf Index = -1 Then
                            'There are multiple pipes in the selected group
                            PpeStatus = 1
                            RowLast = -1
                        Else
                            PpeStatus = 0
                            RowLast = -1
                        End If

                        v = New String(TempListSize) {}
                        ' Same fetch-and-map as the size branch, with selector 3 and the same
                        ' group flag and starting row.
                        Call GetPipeOptInputVars(TempListSize, i, v, 3, RowLast, CBool(PpeStatus))
                        For VariableStep = LocalStartIndex To LocalEndIndex
                            'retrieve the tag and the scenario index
                            If Not Index = -1 Then
                                SearchPipeNumber = GlobalDeclarations.PipeObj(VariableStep).Number
                                ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                            Else
                                SearchPipeNumber = MSPipeOutput.ObjTag(VariableStep)
                                ScenIndex = MSPipeOutput.ScenIndex(VariableStep)
                            End If
                            'Now get the row of the current object from the multiple scenario pipe solver object
                            RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                            If RowLast > 0 Then
                                TempStrArray(VariableStep) = v(RowLast)
                            Else
                                TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                            End If
                        Next VariableStep
                    End If
                Else
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                        If PipeRow > 0 Then
                            ' Without automated sizing, the input material type is shown for every
                            ' found pipe.
                            TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).MaterialType
                        Else
                            TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                        End If
                    Next VariableStep
                End If

            Case 114
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' The stored pipe name is shown as is, without translation.
                        TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).Name
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep

            Case 115 'status
                'timestep valid for transients
                For VariableStep = LocalStartIndex To LocalEndIndex
                    ' Like case 198, status passes the time step and scenario flag settled at the
                    ' top, so transient results follow the chosen step.
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, TimeStep, ScenFlag, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' Found pipes use their ModelStatus; otherwise GetSpecCondAndStatus is
                        ' asked for the pipe-type status at VariableStep and TimeStep.
                        PpeStatus = GlobalDeclarations.PipeObj(PipeRow).ModelStatus
                    Else
                        PpeStatus = GetSpecCondAndStatus(ComponentData.objtypesEnum.objtypePipe, VariableStep, 143, TimeStep)
                    End If
                    ' Status codes map to English keys; codes 2 and 7 and any unlisted value fall
                    ' to Case Else. Codes 3 and 4 share "Closed By" and get the closing object
                    ' appended below.
                    Select Case PpeStatus
                        Case 0
                            TempStr = "Normal"
                        Case 1
                            TempStr = "Closed By User"
                        Case 3, 4
                            TempStr = "Closed By"
                        Case 5
                            TempStr = "Failed Closed"
                        Case 6
                            TempStr = "Failed Open"
                        Case 8
                            TempStr = "Indeterminent"
                        Case Else
                            TempStr = "Unavilable"
                    End Select

                    ' With a positive output language, the English key is translated through the
                    ' junction-status group. The closed-by forms join the translated "Closed By"
                    ' with FirstClsBy of PipeClosedBy, or with the translated "Another Object"
                    ' when no pipe row was found.
                    If GlobalDeclarations.LanguageObj.OutputLanguage > 0 Then
                        If PpeStatus = 3 Or PpeStatus = 4 Then
                            If PipeRow > 0 Then
                                TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Closed By") & " " & FirstClsBy((GlobalDeclarations.PipeObj(PipeRow).PipeClosedBy))
                            Else
                                TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Closed By") & " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "Another Object")
                            End If
                        Else
                            TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, TempStr)
                        End If
                    Else
                        ' English output appends directly, e.g. status 4 with no pipe row gives
                        ' "Closed By Another Object".
                        If PpeStatus = 3 Or PpeStatus = 4 Then
                            If PipeRow > 0 Then
                                TempStr = TempStr & " " & FirstClsBy((GlobalDeclarations.PipeObj(PipeRow).PipeClosedBy))
                            Else
                                TempStr = TempStr & " Another Object"
                            End If
                        End If
                        TempStrArray(VariableStep) = TempStr
                    End If
                Next VariableStep

            Case 198
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, TimeStep, ScenFlag, PipeRow, VeloMag)
                    ' The filling/draining state is read only for found pipes when the cavitation
                    ' model is filling/draining; otherwise the -1 marker falls to Case Else and
                    ' gives not-available text.
                    If (PipeRow > 0) And (ComponentData.TransientControl.CavitationModel = GlobalDeclarations.cavitationModelEnum.cavitationModelFillingDraining) Then
                        PpeStatus = GlobalDeclarations.PipeObj(PipeRow).FillingDrainingInitialState
                    Else
                        PpeStatus = -1
                    End If

                    Select Case PpeStatus
                        Case Pipe_Cls.FillingDrainingState.initialState_completelyLiquid
                            TempStr = "Liquid Full"
                        Case Pipe_Cls.FillingDrainingState.initialState_Gasfull
                            TempStr = "Gas Full"
                        ' Draining and filling interfaces both display as "Contains Interface";
                        ' these texts are not passed through the language object.
                        Case Pipe_Cls.FillingDrainingState.initialState_containsDrainingInterface, Pipe_Cls.FillingDrainingState.initialState_containsFillingInterface
                            TempStr = "Contains Interface"
                        Case Else
                            TempStr = GetSpecialOutputTextNA()
                    End Select

                    TempStrArray(VariableStep) = TempStr
                Next VariableStep


            ' Unlike case 112, this case has no automated-sizing check and no DataType 1 branch,
            ' so DataType 1 goes to the multi-scenario branch whenever MultiScenDisplay is
            ' non-zero.
            Case 169
                'no scenario values of optimization except size are available
                '1. Initial/ranking value from initial output solver single scenario
                '2. Solver value multi scenario saved to SaveOptData(i).size array
                If ComponentData.OutputData.MultiScenDisplay = 0 Or DataType = 2 Then
                    ' Single-scenario display shows the stored Size rather than SolverSize; slots
                    ' without a pipe row are left unchanged.
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                        If PipeRow > 0 Then
                            TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).Size
                        End If
                    Next VariableStep
                Else
                    'Use the SaveOptData array Size values to build the answers
                    'then map just like other MSSolver values
                    'First get the array of column Ids for the non-ranking output
                    TempListSize = MSOptPipeOutput.NumItems
                    ' An empty optimization output ends the sub before any slot is written.
                    If TempListSize = 0 Then Exit Sub
                    i = New Integer(TempListSize) {}
                    For j1 As Integer = 1 To TempListSize
                        i(j1) = MSOptPipeOutput(j1)
                    Next j1
                    'if a structure is defined
                    If Index > 0 Then
                        PpeStatus = 0
                        SearchPipeNumber = GlobalDeclarations.PipeObj(Index).Number
                        ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                        RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                    ElseIf Index = -1 Then
                        'There are multiple pipes in the selected group
                        PpeStatus = 1
                        RowLast = -1
                    Else
                        PpeStatus = 0
                        RowLast = -1
                    End If

                    v = New String(TempListSize) {}
                    ' Same fetch-and-map as case 112, with selector 17.
                    Call GetPipeOptInputVars(TempListSize, i, v, 17, RowLast, CBool(PpeStatus))
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        'retrieve the tag and the scenario index
                        If Not Index = -1 Then
                            SearchPipeNumber = GlobalDeclarations.PipeObj(VariableStep).Number
                            ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                        Else
                            SearchPipeNumber = MSPipeOutput.ObjTag(VariableStep)
                            ScenIndex = MSPipeOutput.ScenIndex(VariableStep)
                        End If
                        'Now get the row of the current object from the multiple scenario pipe solver object
                        RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                        If RowLast > 0 Then
                            ' v is indexed by optimization output row, not by VariableStep, so
                            ' each slot takes the string of its own pipe and scenario.
                            TempStrArray(VariableStep) = v(RowLast)
                        Else
                            TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                        End If
                    Next VariableStep
                End If

            ' Material-type counterpart of case 169: single-scenario display shows the stored
            ' MaterialType, and multi-scenario display uses selector 18.
            Case 170

                If ComponentData.OutputData.MultiScenDisplay = 0 Or DataType = 2 Then
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                        If PipeRow > 0 Then
                            ' Slots without a pipe row are left unchanged here.
                            TempStrArray(VariableStep) = GlobalDeclarations.PipeObj(PipeRow).MaterialType
                        End If
                    Next VariableStep
                Else
                    'Use the SaveOptData array Size values to build the answers
                    'then map just like other MSSolver values
                    'First get the array of column Ids for the non-ranking output
                    TempListSize = MSOptPipeOutput.NumItems
                    ' An empty optimization output ends the sub before any slot is written.
                    If TempListSize = 0 Then Exit Sub
                    i = New Integer(TempListSize) {}
                    For j1 As Integer = 1 To TempListSize
                        i(j1) = MSOptPipeOutput(j1)
                    Next j1
                    'if a structure is defined
                    If Index > 0 Then
                        PpeStatus = 0
                        SearchPipeNumber = GlobalDeclarations.PipeObj(Index).Number
                        ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                        RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                    ElseIf Index = -1 Then
                        'There are multiple pipes in the selected group
                        PpeStatus = 1
                        RowLast = -1
                    Else
                        PpeStatus = 0
                        RowLast = -1
                    End If

                    v = New String(TempListSize) {}
                    ' Same mapping as the other optimization branches, with selector 18.
                    Call GetPipeOptInputVars(TempListSize, i, v, 18, RowLast, CBool(PpeStatus))
                    For VariableStep = LocalStartIndex To LocalEndIndex
                        'retrieve the tag and the scenario index
                        If Not Index = -1 Then
                            SearchPipeNumber = GlobalDeclarations.PipeObj(VariableStep).Number
                            ScenIndex = ComponentData.ScenarioMgr.CurrentNumber
                        Else
                            SearchPipeNumber = MSPipeOutput.ObjTag(VariableStep)
                            ScenIndex = MSPipeOutput.ScenIndex(VariableStep)
                        End If
                        'Now get the row of the current object from the multiple scenario pipe solver object
                        RowLast = MSOptPipeOutput.GetRowFromTag(SearchPipeNumber, ScenIndex)
                        If RowLast > 0 Then
                            ' A row that is not positive means no optimization value for that pipe
                            ' and scenario, so not-available text is written.
                            TempStrArray(VariableStep) = v(RowLast)
                        Else
                            TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                        End If
                    Next VariableStep
                End If

            Case 176
                'not scenario dependent
                For VariableStep = LocalStartIndex To LocalEndIndex
                    Call GetPipeIndexOrValueFromOutFile(Index, VariableStep, InputType, 0, False, PipeRow, VeloMag)
                    If PipeRow > 0 Then
                        ' Translated Yes or No from the pipe's flag for whether the laminar or
                        ' non-Newtonian correction was applied; the lookup uses step 0 and no
                        ' scenario.
                        If GlobalDeclarations.PipeObj(PipeRow).LaminarOrNonNewtonianCorrectionWasApplied Then
                            TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Yes")
                        Else
                            TempStrArray(VariableStep) = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "No")
                        End If
                    Else
                        TempStrArray(VariableStep) = GetSpecialOutputTextNA()
                    End If
                Next VariableStep
        End Select
    End Sub

End Module
