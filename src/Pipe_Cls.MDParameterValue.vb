' Builds the display text for one chosen pipe parameter, used for report labels, data grid cells
' and similar views. A single Select Case on the model-data ID picks the branch. Most branches
' check with UnitsExist that a unit string is set, then join the value formatted by
' CommonStrings.ToSTR with the display unit from GetCustomDisplayUnit, and fall back to
' "Undefined" or "N/A" otherwise. Some branches also read state outside the pipe: the scenario
' manager and tag register, system and output settings, cost display options and common sizing
' groups. With Option Strict Off, late binding and implicit conversions such as the Object string
' at the junction case compile here.
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports Geohash
Imports System.Text.RegularExpressions
Imports Northwoods.Go

Partial Friend Class Pipe_Cls

    ''' <summary>
    ''' Returns the pipe data value that is used for report labeling, data grid view value display, etc.
    ''' </summary>
    ''' <param name="ModelDataID">Model Data Enumeration showing which parameter value to be extracted.</param>
    ''' <param name="ScenarioIndex">Optional parameter used with some ModelDataID values indicating the value should be for a particular scenario.</param>
    ''' <returns>String containing the value desired</returns>
    Friend Function GetMDParameterValue(ByVal ModelDataID As Integer, Optional ByVal ScenarioIndex As Integer = -1) As String

        ' pathway and TagRegIndex are used only by the tag-in-scenario case; TagRegIndex holds the
        ' register slot found for this pipe's number, and -1 means the tag is not registered.
        Dim pathway As String
        Dim TagRegIndex As Integer
        ' Index is the 1-based loop counter for the constraint name list; it is declared here,
        ' outside the Select, so that it is shared by the whole function.
        Dim Index As Integer

        ' Every branch writes the function's implicit return variable. IDs whose Case has no
        ' statements, and values that match no Case, leave that variable unset, so the caller gets
        ' Nothing rather than an empty string and must allow for it.
        Select Case ModelDataID

            '*********** ID Parameters

            Case Model_Data_ID.cmdMDTagIsInCurrentScenario 'See if tag is in current scenario (active at all or not).

                ' -1 is the Optional default and means no scenario was given. It is replaced with
                ' 1 so that the lookup below always gets a real index; for example, a call with
                ' only the ID checks scenario 1.
                If ScenarioIndex = -1 Then
                    ScenarioIndex = 1 'default value
                End If

                ' The scenario's FullPath is the key that isTagInScenario is asked about; the pipe
                ' itself is found in the register by its Number.
                pathway = ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath

                TagRegIndex = PipeTagRegister.GetTagRegIndex(Number)

                ' An unregistered tag gives "False" directly, so TagNode is never indexed with -1.
                If TagRegIndex = -1 Then
                    GetMDParameterValue = CStr(False)
                Else
                    ' CStr of a Boolean yields "True" or "False", the same text the unregistered
                    ' case produces.
                    GetMDParameterValue = CStr(PipeTagRegister.TagNode(TagRegIndex).isTagInScenario(pathway))
                End If

            ' This ID has no body, so it returns Nothing.
            Case Model_Data_ID.cmdMDTagIsCBADDEDINCurrentScenario
                ' do nothing
            Case Model_Data_ID.cmdMDName
                ' The stored name is returned as is, with no "Undefined" fallback, so an unset
                ' name passes straight through.
                GetMDParameterValue = mvarName

            Case Model_Data_ID.cmdMDTagNumberType

                ' snNone yields "None". Any other setting builds a comma-separated list of the
                ' text items that IsTextShownOnWksp reports as shown.
                If ShowNameNum = ShowNameNumEnum.snNone Then 'No Tag Number
                    GetMDParameterValue = CStr("None")
                Else
                    ' DisplayOptions starts empty, and each later append uses that emptiness to
                    ' decide whether a ", " separator is needed first.
                    Dim DisplayOptions = ""

                    ' The arguments 1, 2, 4 and 8 are single-bit values, each tied to one label.
                    ' For example, if only 1 and 4 report True, the result is "Number, Size". If
                    ' none report True, the result is an empty string, not "None".
                    If Me.IsTextShownOnWksp(1) = True Then
                        DisplayOptions = "Number"
                    End If

                    If Me.IsTextShownOnWksp(2) = True Then
                        If Not String.IsNullOrEmpty(DisplayOptions) Then DisplayOptions &= ", "
                        DisplayOptions &= "Name"
                    End If

                    If Me.IsTextShownOnWksp(4) = True Then
                        If Not String.IsNullOrEmpty(DisplayOptions) Then DisplayOptions &= ", "
                        DisplayOptions &= "Size"
                    End If

                    If Me.IsTextShownOnWksp(8) = True Then
                        If Not String.IsNullOrEmpty(DisplayOptions) Then DisplayOptions &= ", "
                        DisplayOptions &= "Schedule"
                    End If

                    GetMDParameterValue = CStr(DisplayOptions)

                End If

            Case Model_Data_ID.cmdMDSpecialConditions
                ' Only three conditions are mapped, and Normal is shown as "None". Any other
                ' SpecialCondition value leaves the result as Nothing.
                Select Case SpecialCondition
                    Case SpecialConditionEnum.Normal
                        GetMDParameterValue = "None"
                    Case SpecialConditionEnum.Closed
                        GetMDParameterValue = "Closed"
                    Case SpecialConditionEnum.Open_Renamed
                        GetMDParameterValue = "Open"
                End Select

            Case Model_Data_ID.cmdMDPipeMaterial
                ' UnitsExist is used here only as a presence test on the material text. A missing
                ' material is shown as "User Specified" rather than "Undefined".
                If Not UnitsExist(Material) Then
                    GetMDParameterValue = "User Specified"
                Else
                    GetMDParameterValue = Me.Material
                End If
            Case Model_Data_ID.cmdMDSize

                ' Size and MaterialType use the same presence test as Material, but their missing
                ' case reads "Undefined".
                If UnitsExist(Size) Then
                    GetMDParameterValue = Me.Size
                Else
                    GetMDParameterValue = "Undefined"
                End If

            Case Model_Data_ID.cmdMDPipeMaterialType
                If UnitsExist(MaterialType) Then
                    GetMDParameterValue = Me.MaterialType
                Else
                    GetMDParameterValue = "Undefined"
                End If

            Case Model_Data_ID.cmdMDPipeLengthValue
                If UnitsExist(LengthUnits) Then
                    ' The total length uses the Length unit family, while the inside diameter
                    ' below uses Distance. Each value only gets its unit text when its own unit
                    ' string is present.
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(LengthTotal) & " " & GetCustomDisplayUnit(UnitFamilies.Length, LengthUnits))
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case Model_Data_ID.cmdMDPipeGeometry
                ' GeometryText turns the numeric Geometry code into its label. The same code later
                ' decides which non-cylindrical dimension IDs give values.
                GetMDParameterValue = GeometryText(Me.Geometry)

            Case Model_Data_ID.cmdMDPipeIDValue
                If UnitsExist(IDUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.mvarID) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(IDUnits)))
                Else
                    GetMDParameterValue = "Undefined"
                End If
            Case Model_Data_ID.cmdMDPipeDefinedStatus
                ' Defined is reported as "Yes" or "No".
                If Me.Defined = True Then
                    GetMDParameterValue = CStr("Yes")
                Else
                    GetMDParameterValue = CStr("No")
                End If
            Case Model_Data_ID.cmdMDPipeRoughness
                ' tmpLoss becomes a prefix made of the roughness database name, or "Unspecified"
                ' when that name is empty, followed by " - ". For example, an empty name with the
                ' Smooth type gives "Unspecified - Smooth".
                Dim tmpLoss As String = ""
                If CommonStrings.EmptyString(mvarRoughnessDB) = True Then
                    tmpLoss = tmpLoss & "Unspecified - "
                Else
                    tmpLoss = tmpLoss & mvarRoughnessDB & " - "
                End If

                ' The roughness type decides how mvarRoughness is read. It may be a length with
                ' units, a fraction of diameter, a coefficient shown only when positive, or no
                ' number at all.
                Select Case mvarRoughnessType
                    ' ESPD shows the Roughness property in the Distance family. AbsoluteRoughness,
                    ' further down, shows the same value in the Thickness family. Both give
                    ' "Undefined" after the prefix when RoughnessUnits is missing.
                    Case PipeRoughnessEnum.ESPDMethod
                        If UnitsExist(RoughnessUnits) Then
                            GetMDParameterValue = CStr(tmpLoss & CommonStrings.ToSTR(Me.Roughness) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(RoughnessUnits)))
                        Else
                            GetMDParameterValue = CStr(tmpLoss & "Undefined")
                        End If
                    ' A fraction has no unit family, so the fixed suffix " Eps/D" follows the
                    ' number.
                    Case PipeRoughnessEnum.Fraction
                        GetMDParameterValue = CStr(tmpLoss & CommonStrings.ToSTR(mvarRoughness) & " Eps/D")
                    Case PipeRoughnessEnum.Smooth
                        GetMDParameterValue = CStr(tmpLoss & "Smooth")
                    Case PipeRoughnessEnum.HazenWilliams
                        ' The coefficient is added only when it is positive. Zero or less gives
                        ' just the label, for example "Unspecified - C Hazen-Williams".
                        If mvarRoughness > 0.0# Then
                            tmpLoss = tmpLoss & CommonStrings.ToSTR(mvarRoughness) & " "
                        End If
                        GetMDParameterValue = CStr(tmpLoss & "C Hazen-Williams")
                    Case PipeRoughnessEnum.ExplicitF
                        If mvarRoughness > 0.0# Then
                            tmpLoss = tmpLoss & CommonStrings.ToSTR(mvarRoughness) & " "
                        End If
                        GetMDParameterValue = CStr(tmpLoss & "Explicit f")
                    Case PipeRoughnessEnum.MITCrudeOil
                        GetMDParameterValue = CStr(tmpLoss & "MIT Crude Oil")
                    Case PipeRoughnessEnum.MillerTurbulentFlow
                        GetMDParameterValue = CStr(tmpLoss & "Miller Turbulent")
                    Case PipeRoughnessEnum.Frictionless
                        GetMDParameterValue = CStr(tmpLoss & "Frictionless")
                    Case PipeRoughnessEnum.Weymouth
                        ' Weymouth and Panhandle return only the tab-wrapped method name, without
                        ' the database prefix built above.
                        GetMDParameterValue = CStr(vbTab & "Weymouth" & vbTab)
                    Case PipeRoughnessEnum.PanhandleB
                        GetMDParameterValue = CStr(vbTab & "Panhandle" & vbTab)
                    Case PipeRoughnessEnum.AbsoluteRoughness
                        If UnitsExist(RoughnessUnits) Then
                            GetMDParameterValue = CStr(tmpLoss & CommonStrings.ToSTR(Me.Roughness) & " " & GetCustomDisplayUnit(UnitFamilies.Thickness, CStr(RoughnessUnits)))
                        Else
                            GetMDParameterValue = CStr(tmpLoss & "Undefined")
                        End If
                    ' An unlisted roughness type still keeps the database prefix and ends with
                    ' "Undefined".
                    Case Else
                        GetMDParameterValue = CStr(tmpLoss & "Undefined")
                End Select

            Case Model_Data_ID.cmdMDPipeParallelPipes
                ' The parallel pipe count is shown as a bare number with no unit and no fallback.
                GetMDParameterValue = CommonStrings.ToSTR(mvarNumParallelPipes)
            Case Model_Data_ID.cmdMDPipeLosses
                ' ShowEquivalentLengths switches this column between the total equivalent length
                ' and the loss factor.
                If ShowEquivalentLengths Then
                    ' A total of zero or less gives "N/A" rather than "0.00".
                    If PipeTotalEquivLengthFeet > 0 Then
                        Dim total_length As Single
                        ' Convert_From_Feet supplies the multiplier from feet to EquivLengthUnits.
                        ' The product is stored as a Single and formatted with exactly two
                        ' decimals; for example, a multiplier of 0.3048 times 10 feet gives "3.05"
                        ' followed by the unit name.
                        total_length = Convert_From_Feet(EquivLengthUnits) * PipeTotalEquivLengthFeet
                        GetMDParameterValue = CStr(Format(total_length, "####0.00") & " " & EquivLengthUnits)
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                Else
                    ' When PipeHasDynamicLosses reports True, the single mvarLosses value is not
                    ' shown and "Variable" is returned instead.
                    Dim Results As Boolean = PipeHasDynamicLosses()
                    If Results Then
                        GetMDParameterValue = CStr("Variable")
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(mvarLosses))
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeFluidType
                ' An alias with a name gets the "Alias: " prefix. Any other type with a name shows
                ' only the name. An empty name gives "Undefined" whatever the type.
                If Me.FluidType = FluidTypeEnum.Alias_Renamed And CommonStrings.EmptyString(Me.FluidName) = False Then
                    GetMDParameterValue = CStr("Alias: " & FluidName)
                ElseIf CommonStrings.EmptyString(Me.FluidName) = False Then
                    GetMDParameterValue = CStr(Me.FluidName)
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidPressureValue
                ' The fluid property cases below share one pattern: the value and its display unit
                ' when the unit string exists, otherwise "Undefined". Only the unit family
                ' changes, with Pressure used for both vapor pressure and bulk modulus.
                If UnitsExist(FluidPressureUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidPressure) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(FluidPressureUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidTemperatureValue
                If UnitsExist(FluidTemperatureUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidTemperature) & " " & GetCustomDisplayUnit(UnitFamilies.Temperature, CStr(FluidTemperatureUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidDensityValue
                If UnitsExist(FluidDensityUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidDensity) & " " & GetCustomDisplayUnit(UnitFamilies.Density, CStr(FluidDensityUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidViscosityValue
                If UnitsExist(FluidViscosityUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidViscosity) & " " & GetCustomDisplayUnit(UnitFamilies.Viscosity, CStr(FluidViscosityUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidVaporPressureValue
                If UnitsExist(FluidVaporPressureUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidVaporPressure) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(FluidVaporPressureUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeFluidBulkModulusValue
                ' Bulk modulus also needs VariableProperties to be exactly 1. Any other setting
                ' gives "Undefined" even when units are set.
                If UnitsExist(FluidBulkModulusUnits) And ComponentData.SystemData.VariableProperties = 1 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(FluidBulkModulus) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(FluidBulkModulusUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            ' The VLE IDs have no bodies and return Nothing.
            Case Model_Data_ID.cmdMDPipeVLEFlash
            Case Model_Data_ID.cmdMDPipeVLEMinPressure
            Case Model_Data_ID.cmdMDPipeVLETemp
            Case Model_Data_ID.cmdMDPipeHeatTransfer
                ' The heat transfer model is mapped to its label. A model value not listed leaves
                ' the result as Nothing.
                Select Case HeatTransferModel
                    Case HT.Adiabatic
                        GetMDParameterValue = CStr("Adiabatic")
                    Case HT.Isothermal
                        GetMDParameterValue = CStr("Isothermal")
                    Case HT.Convection
                        GetMDParameterValue = CStr("Convective Heat Transfer")
                    Case HT.HeatFlux
                        GetMDParameterValue = CStr("Heat Flux")
                    Case HT.FixedHeatRate
                        GetMDParameterValue = CStr("Heat Rate")
                    Case HT.Convection_HeatFlux
                        GetMDParameterValue = CStr("Conv. Heat Transfer and Heat Flux")
                    Case HT.Convection_HeatTrace
                        GetMDParameterValue = CStr("Conv. Heat Transfer with Heat Tracing")
                    Case HT.BuriedPipe
                        GetMDParameterValue = CStr("Buried Pipe")
                End Select
            Case Model_Data_ID.cmdMDPipeTambValue
                If UnitsExist(AmbientTemperatureUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(AmbientTemperature) & " " & GetCustomDisplayUnit(UnitFamilies.Temperature, CStr(AmbientTemperatureUnits)))
                Else
                    ' Without ambient temperature units, the text depends on the system setting:
                    ' VariableProperties of 1 or less gives "N/A", and anything higher gives
                    ' "Undefined".
                    If ComponentData.SystemData.VariableProperties <= 1 Then
                        GetMDParameterValue = CStr("N/A")
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeU
                ' Convection_HeatFlux is tested first and uses its own value and unit fields, so
                ' U_Units plays no part for that model. The value is joined by the default
                ' number-to-string conversion, not CommonStrings.ToSTR.
                If Me.HeatTransferModel = HT.Convection_HeatFlux Then
                    If UnitsExist(HeatFluxWithConvectionUnits) Then
                        GetMDParameterValue = CStr(Me.HeatFluxWithConvection & " " & GetCustomDisplayUnit(UnitFamilies.Flux, CStr(HeatFluxWithConvectionUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                ElseIf UnitsExist(U_Units) Then
                    If Me.HeatTransferModel = HT.HeatFlux Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(U) & " " & GetCustomDisplayUnit(UnitFamilies.Flux, CStr(U_Units)))
                    ElseIf Me.HeatTransferModel = HT.FixedHeatRate Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(U) & " " & GetCustomDisplayUnit(UnitFamilies.HeatRate, CStr(U_Units)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeInitialFlow
                ' FormattedNumber is given the initial flow three times plus the output digit
                ' count. It runs before the unit check, so the number is formatted even when "N/A"
                ' is returned.
                Dim tmpStr As String = CommonNumbers.FormattedNumber(Me.InitialFlow, Me.InitialFlow, Me.InitialFlow, ComponentData.OutputData.Digits)
                If UnitsExist(InitialFlowUnits) Then
                    ' The unit family comes from GetInitialFlowUnitFamily at run time rather than
                    ' being fixed here.
                    GetMDParameterValue = CStr(tmpStr & " " & GetCustomDisplayUnit(GetInitialFlowUnitFamily(), InitialFlowUnits))
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeDIDC
            Case Model_Data_ID.cmdMDPipeOptimizationStatus
                ' The optimize flag is checked against four values in turn. Any other value,
                ' including unsized pipes, falls to "Not Sized".
                If Me.mvarOptimizeFlag = optOptimizeFlagEnum.optSizeOptFlag Then
                    GetMDParameterValue = CStr("Sized")
                ElseIf Me.mvarOptimizeFlag = optOptimizeFlagEnum.optCostInOptFlag Then
                    GetMDParameterValue = CStr("Cost in Sizing")
                ElseIf Me.mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    GetMDParameterValue = CStr("Cost Report Only")
                ElseIf Me.mvarOptimizeFlag = optOptimizeFlagEnum.optDependentActionFlag Then
                    GetMDParameterValue = CStr("Dependent Design Case")
                Else
                    GetMDParameterValue = CStr("Not Sized")
                End If
            Case Model_Data_ID.cmdMDPipeOptimizationRange
                ' The size range name is shown only for pipes that IsPipeDiscreteOrDependent
                ' accepts. All others show "N/A".
                If Me.IsPipeDiscreteOrDependent = True Then
                    GetMDParameterValue = CStr(PipeSizeRangeName)
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeConstraintCounts
                ' Zero constraints gives "None". Otherwise names 1 through mvarNumConstraints of
                ' the 1-based array are joined with ", "; for example, two names give "A, B".
                If Me.mvarNumConstraints = 0 Then
                    GetMDParameterValue = CStr("None")
                Else
                    Dim tmpStr As String = ""
                    For Index = 1 To mvarNumConstraints
                        If Index > 1 Then tmpStr = tmpStr & ", "
                        tmpStr = tmpStr & mvarConstraintName(Index)
                    Next Index
                    GetMDParameterValue = CStr(tmpStr)
                End If
            Case Model_Data_ID.cmdMDPipeCommonSizingGroup
                ' The pipe's list index is found from its tag number, then its common sizing group
                ' name is looked up. The literal "None" returned by GetPipeCommonSizeGroupName is
                ' shown as "Not in Group".
                Dim PipeIndex As Integer = PipeIndexFromTag(Number)
                Dim CommonSizeGroupName As String

                CommonSizeGroupName = GetPipeCommonSizeGroupName(PipeIndex)
                If CommonSizeGroupName = "None" Then
                    GetMDParameterValue = CStr("Not in Group")
                Else
                    GetMDParameterValue = CStr(CommonSizeGroupName)
                End If

            Case Model_Data_ID.cmdMDPipeCostReportSelection
                ' Each cost case first requires ShowFullCostInfo, then shows detail only for pipes
                ' flagged optCostGenFlag. Here both failing paths give "N/A", while the multiplier
                ' cases below give "None" for a pipe that is not cost-generating.
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    If IsAllCostDBsSelected() = True Then
                        GetMDParameterValue = CStr("All")
                    Else
                        GetMDParameterValue = CStr("Selected")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeCostMultMaterial
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    ' A units string of exactly "Percent" appends "%". Any other units string
                    ' shows the bare multiplier from GetCostMult for that cost type.
                    If mvarCostMultUnits = "Percent" Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial)) & "%")
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial)))
                    End If
                Else
                    GetMDParameterValue = CStr("None")
                End If
            Case Model_Data_ID.cmdMDPipeCostMultEquip
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    If mvarCostMultUnits = "Percent" Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeManufacturing)) & "%")
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeManufacturing)))
                    End If
                Else
                    GetMDParameterValue = CStr("None")
                End If
            Case Model_Data_ID.cmdMDPipeCostMultInst
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    If mvarCostMultUnits = "Percent" Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation)) & "%")
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation)))
                    End If
                Else
                    GetMDParameterValue = CStr("None")
                End If
            Case Model_Data_ID.cmdMDPipeCostMultMaint
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag = optOptimizeFlagEnum.optCostGenFlag Then
                    If mvarCostMultUnits = "Percent" Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance)) & "%")
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(Me.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance)))
                    End If
                Else
                    GetMDParameterValue = CStr("None")
                End If
            ' The Other multiplier has no body and returns Nothing.
            Case Model_Data_ID.cmdMDPipeCostMultOther
                '''Not used
            Case Model_Data_ID.cmdMDPipeJunction
                ' tmpStr is typed Object. With Option Strict Off the & operators do late-bound
                ' string concatenation, and CStr converts the result at the end. The upstream part
                ' always ends with ", ", so an upstream label of 0 gives "None, " followed by the
                ' downstream text.
                Dim tmpStr As Object
                tmpStr = ""
                ' A junction label above zero counts as connected. Zero or a negative value is
                ' shown as "None".
                If Me.UpstreamJctLabel > 0 Then
                    tmpStr = tmpStr & CommonStrings.ToSTR(Me.UpstreamJctLabel) & ", "
                Else
                    tmpStr = tmpStr & "None, "
                End If
                If Me.DownstreamJctLabel > 0 Then
                    tmpStr = tmpStr & CommonStrings.ToSTR(Me.DownstreamJctLabel)
                Else
                    tmpStr = tmpStr & "None"
                End If

                GetMDParameterValue = CStr(tmpStr)
            Case Model_Data_ID.cmdMDShownOnWksp
                ' Only HideBasic and ShowBasic are mapped. Any other value leaves the result as
                ' Nothing.
                Select Case ShowOnWorkspace
                    Case ShowPipeOnWsp.HideBasic
                        GetMDParameterValue = CStr("Not Shown")
                    Case ShowPipeOnWsp.ShowBasic
                        GetMDParameterValue = CStr("Shown")
                    Case Else
                End Select
            Case Model_Data_ID.cmdMDPipeShownInOutput
                Select Case ShowInOutput
                    ' Three output modes count as "Shown" and only HidePipeInOutput is "Not
                    ' Shown". Other values return Nothing.
                    Case PipeOutput.DefineForMLE, PipeOutput.ShowPipeInOutput, PipeOutput.ShowPipeZeroFlow
                        GetMDParameterValue = CStr("Shown")
                    Case PipeOutput.HidePipeInOutput
                        GetMDParameterValue = CStr("Not Shown")
                    Case Else
                End Select
            Case Model_Data_ID.cmdMDPipelineSheetLayout
                Dim tmpStr As String = ""
                ' GetBit tests each PageLayoutVR flag within ShowOnVR. Each label gets a trailing
                ' comma with no space. For example, Pipe and Name set gives "Pipe,Name," before
                ' trimming.
                If CommonNumbers.GetBit(PageLayoutVR.ShowPipePageVR, ShowOnVR) = 1 Then
                    tmpStr = tmpStr & "Pipe,"
                End If
                If CommonNumbers.GetBit(PageLayoutVR.ShowNumberVR, ShowOnVR) = 1 Then
                    tmpStr = tmpStr & "Number,"
                End If
                If CommonNumbers.GetBit(PageLayoutVR.ShowNameVR, ShowOnVR) = 1 Then
                    tmpStr = tmpStr & "Name,"
                End If
                If CommonNumbers.GetBit(PageLayoutVR.ShowDataVR, ShowOnVR) = 1 Then
                    tmpStr = tmpStr & "Data"
                End If
                ' No flag set gives "None". Otherwise at most one trailing comma is removed, and a
                ' string ending in "Data" has none to remove.
                If String.IsNullOrEmpty(tmpStr) = True Then
                    tmpStr = "None"
                Else
                    If tmpStr.Substring(tmpStr.Length - 1) = "," Then
                        tmpStr = tmpStr.Substring(0, tmpStr.Length - 1)
                    End If
                End If
                GetMDParameterValue = CStr(tmpStr)
            Case Model_Data_ID.cmdMDPipeReportShown
            Case Model_Data_ID.cmdMDPipeQuick
            Case Model_Data_ID.cmdMDPipeCheck
            Case Model_Data_ID.cmdMDPipeInputSheet
            Case Model_Data_ID.cmdMDPipeAnimation
            Case Model_Data_ID.cmdMDPipeResultSheet
            Case Model_Data_ID.cmdMDPipeGraph
            Case Model_Data_ID.cmdMDPipeGraph2
            Case Model_Data_ID.cmdMDPipeGraph3
            Case Model_Data_ID.cmdMDPipeTechnical
            Case Model_Data_ID.cmdMDPipeDesignFactorHT
                ' The design factors and the alert count are plain numbers with no unit. The
                ' general design factor is read at the diaInput slot.
                GetMDParameterValue = CStr(CommonStrings.ToSTR(DesignFactorHeatTransfer))
            Case Model_Data_ID.cmdMDPipeDesignAlert
                GetMDParameterValue = CStr(CommonStrings.ToSTR(NumDesignAlerts))
            Case Model_Data_ID.cmdMDPipeDesignFactor
                GetMDParameterValue = CStr(CommonStrings.ToSTR(DesignFactor(diaChangeEnum.diaInput)))
            Case Model_Data_ID.cmdMDPipeDesignFactorLosses
                GetMDParameterValue = CStr(CommonStrings.ToSTR(DesignFactorLosses))
            Case Model_Data_ID.cmdMDPipeLengthNorm
                ' NonCylinderDimension1 and NonCylinderDimension2 are shared by the Geometry codes
                ' 1 to 4. Each ID shows a dimension only when Geometry equals its own code. A
                ' matching code without units gives "Undefined", and any other code gives "N/A".
                If UnitsExist(NonCylinderDimension1Units) And Geometry = 1 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension1Units)))
                Else
                    If (Geometry = 1) Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeWidthNorm
                If UnitsExist(NonCylinderDimension2Units) And Geometry = 1 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension2Units)))
                Else
                    If Geometry = 1 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeLengthSquare
                ' Same rule as above, for Geometry code 2 and dimension 1.
                If UnitsExist(NonCylinderDimension1Units) And Geometry = 2 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension1Units)))
                Else
                    If Geometry = 2 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeWidthSquare
                If UnitsExist(NonCylinderDimension2Units) And Geometry = 2 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension2Units)))
                Else
                    If Geometry = 2 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeLengthHoriz
                ' Same rule, for Geometry code 3. Only dimension 1 has a case for this code here.
                If UnitsExist(NonCylinderDimension1Units) And Geometry = 3 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension1Units)))
                Else
                    If Geometry = 3 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            ' These dimension IDs have no bodies and return Nothing.
            Case Model_Data_ID.cmdMDPipeLengthHalf
            Case Model_Data_ID.cmdMDPipeLengthHeight
            Case Model_Data_ID.cmdMDPipeLengthVert
            Case Model_Data_ID.cmdMDPipeWidthQuarter
            Case Model_Data_ID.cmdMDPipeWidthHalf
            Case Model_Data_ID.cmdMDPipeWidthThreeQuarter
            Case Model_Data_ID.cmdMDPipeLengthQuarter
            Case Model_Data_ID.cmdMDPipeLengthThreeQuarter
            Case Model_Data_ID.cmdMDPipeLengthShell
                ' Same rule, for Geometry code 4, with dimension 2 shown by the next case.
                If UnitsExist(NonCylinderDimension1Units) And Geometry = 4 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension1Units)))
                Else
                    If Geometry = 4 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeDiaShell
                If UnitsExist(NonCylinderDimension2Units) And Geometry = 4 Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(NonCylinderDimension2Units)))
                Else
                    If Geometry = 4 Then
                        GetMDParameterValue = CStr("Undefined")
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If
            Case Model_Data_ID.cmdMDPipeLength
            Case Model_Data_ID.cmdMDPipeWidth
            Case Model_Data_ID.cmdMDPipeResistance
                ' There are three layouts. When heat transfer is modeled and the pipe uses a
                ' resistance-based model, the result is a full six-layer table. When it is modeled
                ' with another model, only insulation 1 is detailed. When it is not modeled, a
                ' short insulation-1 summary is returned.
                If Output_Mod.IsHeatTransferModeled() = True Then
                    Dim retStr As String = ""

                    ' Convection, Convection_HeatFlux, Convection_HeatTrace and BuriedPipe are the
                    ' models that get the full layer table.
                    If HeatTransferModel = HT.Convection Or HeatTransferModel = HT.Convection_HeatFlux Or HeatTransferModel = HT.Convection_HeatTrace Or HeatTransferModel = HT.BuriedPipe Then
                        ' The first line lists the geometry and the three unit names. Then one
                        ' line per layer follows, each ended with vbCrLf except the last, external
                        ' line.
                        retStr = retStr & "Resistance Geometry = " & GetResistanceText(ResistanceGeometry) & ", "
                        retStr = retStr & "Convection Units = " & GetCustomDisplayUnit(UnitFamilies.Flux, U_Units) & ", "
                        retStr = retStr & "Conductivity Units = " & GetCustomDisplayUnit(UnitFamilies.ConductivityFlux, ConductivityUnits) & ", "
                        retStr = retStr & "Thickness Units = " & GetCustomDisplayUnit(UnitFamilies.Distance, ThicknessUnits) & vbCrLf

                        ' Slot 1 of mvarHTResistance is labelled Internal, slot 2 Wall, slots 3 to
                        ' 5 Insulation 1 to 3, and slot 6 External.
                        With mvarHTResistance(1)
                            retStr = retStr & "Internal: Applied = " & GetAppliedYesNo(.Applied)
                            If .Applied <> 0 Then
                                retStr = retStr & ", Area Ratio = " & CommonStrings.ToSTR(.HTAreaRatio) & ", "
                                ' When ConductivitySourceType is 1, ConvectionCoeff holds a
                                ' turbulent correlation code, and only Dittus-Boelter and
                                ' Gnielinski are turned into model text. Any other source type
                                ' prints the coefficient as a number.
                                If .ConductivitySourceType = 1 Then
                                    Dim targetconvectioncoeff = .ConvectionCoeff
                                    Select Case targetconvectioncoeff
                                        Case optTurbulentConvectionEnum.pipeTurbulentDittusBoelter
                                            retStr = retStr & "Convection Coeff. = " & GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionDittusBoelter) & vbCrLf
                                        Case optTurbulentConvectionEnum.pipeTurbulentGnielinski
                                            retStr = retStr & "Convection Coeff. = " & GetInternalConvectionModelText(pipeIntConvectionEnum.pipeIntConvectionGnielinski) & vbCrLf
                                    End Select
                                Else
                                    retStr = retStr & "Convection Coeff. = " & CommonStrings.ToSTR(.ConvectionCoeff) & vbCrLf
                                End If
                            Else
                                retStr = retStr & vbCrLf
                            End If
                        End With

                        With mvarHTResistance(2)
                            retStr = retStr & "Wall: Applied = " & GetAppliedYesNo(.Applied)
                            If .Applied <> 0 Then
                                retStr = retStr & ", Area Ratio = " & CommonStrings.ToSTR(.HTAreaRatio) & ", Conductivity = "
                                ' A user-specified wall conductivity prints its number. Otherwise
                                ' the trimmed name of the conductivity source is shown.
                                If .ConductivitySourceType = pipeConductivityIntEnum.UserSpecified Then
                                    retStr = retStr & CommonStrings.ToSTR(.Conductivity) & vbCrLf
                                Else
                                    retStr = retStr & .ConductivitySourceName.Trim & vbCrLf
                                End If
                            Else
                                retStr = retStr & vbCrLf
                            End If
                        End With

                        ' The label number is i - 2, so slot 4 prints "Insulation 2".
                        For i As Integer = 3 To 5
                            With mvarHTResistance(i)
                                retStr = retStr & "Insulation " & CStr(i - 2) & ": Applied = " & GetAppliedYesNo(.Applied)
                                If .Applied <> 0 Then
                                    ' Comparing InternalResistanceFlag with FirstLayerIsInternal
                                    ' decides whether the layer is tagged ", Internal" or ",
                                    ' External".
                                    If mvarHTResistance(i).InternalResistanceFlag = InsulationLayerLocation.FirstLayerIsInternal Then
                                        retStr = retStr & ", Internal"
                                    Else
                                        retStr = retStr & ", External"
                                    End If
                                    retStr = retStr & ", Area Ratio = " & CommonStrings.ToSTR(.HTAreaRatio)
                                    retStr = retStr & ", Thickness = " & CommonStrings.ToSTR(.Thickness)
                                    ' A source type of 0 prints the numeric conductivity. Any
                                    ' other source type prints the source name.
                                    If .ConductivitySourceType = 0 Then
                                        retStr = retStr & ", Conductivity = " & CommonStrings.ToSTR(.Conductivity) & vbCrLf
                                    Else
                                        retStr = retStr & ", Conductivity = " & .ConductivitySourceName.Trim() & vbCrLf
                                    End If
                                Else
                                    retStr = retStr & vbCrLf
                                End If
                            End With
                        Next
                        With mvarHTResistance(6)
                            retStr = retStr & "External: Applied = " & GetAppliedYesNo(.Applied)
                            If .Applied <> 0 Then
                                retStr = retStr & ", Area Ratio = " & CommonStrings.ToSTR(.HTAreaRatio)
                                ' Buried pipes omit the convection coefficient from the external
                                ' line.
                                If HeatTransferModel <> HT.BuriedPipe Then
                                    If Me.HTResistance(6).ConductivitySourceType = Pipe_Mod.ConductivitySourceEnum.UserSpecified Then
                                        retStr = retStr & ", Convection Coeff. = " & CommonStrings.ToSTR(.ConvectionCoeff)
                                    Else
                                        ' For a non-user source, the coefficient is rounded with
                                        ' NearInteger to a model code, and that code is then shown
                                        ' as its name.
                                        retStr = retStr & ", Convection Coeff. = " & GetExternalConvectionModelText(CommonNumbers.NearInteger(.ConvectionCoeff, True))
                                    End If
                                End If

                            Else
                                'do nothing
                            End If
                        End With
                        GetMDParameterValue = CStr(retStr)

                    Else
                        ' In this layout only insulation 1 is read from data. The internal, wall,
                        ' insulation 2, insulation 3 and external lines are fixed "N/A" text.
                        retStr = retStr & "Thickness Units = " & GetCustomDisplayUnit(UnitFamilies.Distance, ThicknessUnits) & vbCrLf

                        retStr = retStr & "Internal: N/A" & vbCrLf
                        retStr = retStr & "Wall: N/A" & vbCrLf

                        With mvarHTResistance(3)
                            retStr = retStr & "Insulation 1: Applied = " & GetAppliedYesNo(.Applied)
                            If .Applied <> 0 Then
                                If mvarHTResistance(3).InternalResistanceFlag = InsulationLayerLocation.FirstLayerIsInternal Then
                                    retStr = retStr & ", Internal"
                                Else
                                    retStr = retStr & ", External"
                                End If
                                retStr = retStr & ", Area Ratio = " & CommonStrings.ToSTR(.HTAreaRatio)
                                retStr = retStr & ", Thickness = " & CommonStrings.ToSTR(.Thickness)
                                If .ConductivitySourceType = 0 Then
                                    retStr = retStr & ", Conductivity = " & CommonStrings.ToSTR(.Conductivity) & vbCrLf
                                Else
                                    retStr = retStr & ", Conductivity = " & .ConductivitySourceName.Trim() & vbCrLf
                                End If
                            Else
                                retStr = retStr & vbCrLf
                            End If
                        End With

                        retStr = retStr & "Insulation 2: N/A" & vbCrLf
                        retStr = retStr & "Insulation 3: N/A" & vbCrLf

                        retStr = retStr & "External: N/A"

                        GetMDParameterValue = CStr(retStr)

                    End If
                Else
                    ' When heat transfer is not modeled, only the thickness unit and insulation 1
                    ' are shown. The area ratio is left out, and a user-specified conductivity
                    ' prints "User Specified" instead of its number. A layer that is not applied
                    ' gets no trailing line break.
                    Dim retStr As String = "Thickness Units = " & GetCustomDisplayUnit(UnitFamilies.Distance, ThicknessUnits) & vbCrLf

                    With mvarHTResistance(3)
                        retStr = retStr & "Insulation 1: Applied = " & GetAppliedYesNo(.Applied)
                        If .Applied <> 0 Then
                            If mvarHTResistance(3).InternalResistanceFlag = InsulationLayerLocation.FirstLayerIsInternal Then
                                retStr = retStr & ", Internal"
                            Else
                                retStr = retStr & ", External"
                            End If
                            retStr = retStr & ", Thickness = " & CommonStrings.ToSTR(.Thickness)
                            retStr = retStr & ", Conductivity = "
                            If .ConductivitySourceType = pipeConductivityIntEnum.UserSpecified Then
                                retStr = retStr & "User Specified"
                            Else
                                retStr = retStr & .ConductivitySourceName.Trim()
                            End If
                        End If
                    End With
                    GetMDParameterValue = CStr(retStr)
                End If
            ' These resistance and closed-pipe IDs have no bodies and return Nothing.
            Case Model_Data_ID.cmdMDPipeResistanceInt
            Case Model_Data_ID.cmdMDPipeResistanceWall
            Case Model_Data_ID.cmdMDPipeResistanceIns1
            Case Model_Data_ID.cmdMDPipeResistanceIns2
            Case Model_Data_ID.cmdMDPipeResistanceIns3
            Case Model_Data_ID.cmdMDPipeResistanceExt
            Case Model_Data_ID.cmdMDPipeOpenPipe
            Case Model_Data_ID.cmdMDPipeClosedInputSheet
            Case Model_Data_ID.cmdMDPipeClosedCheck
            Case Model_Data_ID.cmdMDPipeClosedQuick
            Case Model_Data_ID.cmdMDPipeClosedResultSheet
            Case Model_Data_ID.cmdMDPipeClosedAdvancedReport
            Case Model_Data_ID.cmdMDPipeExpandDeclines
                ' A percentage above zero is shown. Zero or less reads "Not used".
                If PartialFullPct > 0.0# Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(PartialFullPct))
                Else
                    GetMDParameterValue = CStr("Not used")
                End If

            Case Model_Data_ID.cmdMDPipeBGYes
            Case Model_Data_ID.cmdMDPipeBGNo
            Case Model_Data_ID.cmdMDPipeNPSHa

            Case Model_Data_ID.cmdMDPipeWavespeedSource
                ' Any source other than UserSpecified is reported as "Calculated".
                If WavespeedSource = Pipe_Mod.WavespeedSourceEnum.UserSpecified Then
                    GetMDParameterValue = "User Specified"
                Else
                    GetMDParameterValue = "Calculated"
                End If
            Case Model_Data_ID.VM_Wavespeed
                If UnitsExist(WavespeedUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(Wavespeed) & " " & GetCustomDisplayUnit(UnitFamilies.Velocity, CStr(WavespeedUnits)))
                Else
                    GetMDParameterValue = CStr("N/A")
                End If

            Case Model_Data_ID.VM_Connector
                ' A positive B shows the impedance value and units that the two helpers return. B
                ' of zero or less gives "N/A".
                If B > 0.0# Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(ImpedanceUserValue()) & " " & ImpedanceUserUnits())
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.VM_AmbientFluid
                ' The ambient fluid name is returned as stored, with no fallback.
                GetMDParameterValue = CStr(AmbientFluidName)
            Case Model_Data_ID.VM_AmbientVelocity
                If UnitsExist(AmbientFluidVelocityUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(AmbientFluidVelocity) & " " & GetCustomDisplayUnit(UnitFamilies.Velocity, CStr(AmbientFluidVelocityUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.VM_HeatingMethod
                ' The heat-trace cases apply only to Convection_HeatTrace. Every other model shows
                ' "N/A". A trace type other than Flux is reported as power and number of turns.
                If HeatTransferModel = HT.Convection_HeatTrace Then
                    If TraceType = TraceTypeEnum.Flux Then
                        GetMDParameterValue = CStr("Flux")
                    Else
                        GetMDParameterValue = CStr("Power and Number Turns")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.VM_HTCWithHeatTraceU
                If HeatTransferModel = HT.Convection_HeatTrace Then
                    If UnitsExist(HeatFluxWithConvectionUnits) Then
                        ' As in the U case, this value is joined with default conversion rather
                        ' than ToSTR.
                        GetMDParameterValue = CStr(Me.HeatFluxWithConvection & " " & GetCustomDisplayUnit(UnitFamilies.Flux, CStr(HeatFluxWithConvectionUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.VM_PowerPerLength
                If HeatTransferModel = HT.Convection_HeatTrace Then
                    If UnitsExist(PowerPerLenUnits) Then
                        GetMDParameterValue = CStr(Me.PowerPerLen & " " & GetCustomDisplayUnit(UnitFamilies.PowerPerLength, CStr(PowerPerLenUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.VM_NumTurnsPerLen
                If HeatTransferModel = HT.Convection_HeatTrace Then
                    If UnitsExist(NumTurnsPerLenUnits) Then
                        ' The turns count is followed by "turns/" and a Length unit; for example,
                        ' 3 turns per foot reads "3 turns/" plus the unit name.
                        GetMDParameterValue = CStr(Me.NumTurnsPerLen & " turns/" & GetCustomDisplayUnit(UnitFamilies.Length, CStr(NumTurnsPerLenUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.VM_BuriedResistor
                ' The buried-pipe text uses the conductivity of layer 6 and its Thickness as the
                ' soil depth. When a unit string is missing, the text reads "Undefined" if layer 6
                ' is applied and "N/A" if not. For example, with no conductivity units, layer 6
                ' not applied and depth units set, the result is "Conductivity = N/A, Soil Depth =
                ' " followed by the value and unit.
                Dim ResultStr As String = ""
                If UnitsExist(ConductivityUnits) Then
                    ResultStr = ResultStr & "Conductivity = " & CommonStrings.ToSTR(HTResistance(6).Conductivity) & " " & GetCustomDisplayUnit(UnitFamilies.ConductivityFlux, CStr(ConductivityUnits)) & ", "
                Else
                    If mvarHTResistance(6).Applied <> 0 Then
                        ResultStr = ResultStr & "Conductivity = Undefined, "
                    Else
                        ResultStr = ResultStr & "Conductivity = N/A, "

                    End If

                End If
                If UnitsExist(PipeSoilDepthUnits) Then
                    ResultStr = ResultStr & "Soil Depth = " & CommonStrings.ToSTR(HTResistance(6).Thickness) & " " & GetCustomDisplayUnit(UnitFamilies.Length, CStr(PipeSoilDepthUnits))
                Else
                    If mvarHTResistance(6).Applied <> 0 Then
                        ResultStr = ResultStr & "Soil Depth = Undefined"
                    Else
                        ResultStr = ResultStr & "Soil Depth = N/A"
                    End If
                End If
                GetMDParameterValue = CStr(ResultStr)

            Case Model_Data_ID.cmdMDPipeMStructBaseThicknessValue
                ' The structural values follow the usual pattern, with wall thickness in the
                ' Distance family and the elastic modulus in the Pressure family.
                If UnitsExist(WallThicknessUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(WallThickness) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(WallThicknessUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeMStructBaseModulusValue
                If UnitsExist(ModulusElasticityUnits) Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(ModulusElasticity) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(ModulusElasticityUnits)))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeMStructBasePoissonsValue
                ' Poisson's ratio and the restraint value are shown only when positive. Zero or
                ' less gives "Undefined".
                If PoissonRatio > 0.0# Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(PoissonRatio))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeMStructRestraint
                ' GetRestraintText is called with False for the restraint label.
                GetMDParameterValue = GetRestraintText(RestraintType, False)
            Case Model_Data_ID.cmdMDPipeMStructRestraintValue
                If RestraintValue > 0.0# Then
                    GetMDParameterValue = CStr(CommonStrings.ToSTR(RestraintValue))
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If
            Case Model_Data_ID.cmdMDPipeMStructRestraintCheck
                ' Rock or soil rigidity applies only to the three rock restraint types. Any other
                ' restraint gives "N/A".
                If RestraintType = RestraintEnum.rztRockGrout Or RestraintType = RestraintEnum.rztRockFC Or RestraintType = RestraintEnum.rztRockMat Then
                    If UnitsExist(RockSoilRigidityUnits) Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(RockSoilRigidity) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(RockSoilRigidityUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeMStructRestraintBuriedWC2
                If RestraintType = RestraintEnum.rztBuriedWaveCheckConcrete Then
                    ' This test is >= 0, so a value of exactly 0 is shown. Only a negative value
                    ' gives "Undefined".
                    If BuriedPipePercentWavespeedIncreased >= 0 Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(BuriedPipePercentWavespeedIncreased))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If

            Case Model_Data_ID.cmdMDPipeFillDrainHeader
                GetMDParameterValue = GetFillingDrainingInitialStateText(False)

            Case Model_Data_ID.cmdMDPipeFillDrainGasPressure

                ' When the whole pipe starts as vapor, the gas pressure and temperature are "N/A".
                ' Otherwise the ambient or liquid flag wins over a user value.
                If FillingDrainingInitialState <> pipefillingPhaseEnum.pipefillingPhaseWholePipeVapor Then
                    If FillingDrainingGasUsesAmbientPressure = True Then
                        GetMDParameterValue = "Use Ambient Pressure"
                    Else
                        If UnitsExist(FillingDrainingGasInitialUserSpecifiedPressureUnits) Then
                            GetMDParameterValue = CStr(CommonStrings.ToSTR(FillingDrainingGasInitialUserSpecifiedPressure) & " " & GetCustomDisplayUnit(UnitFamilies.Pressure, CStr(FillingDrainingGasInitialUserSpecifiedPressureUnits)))
                        Else
                            GetMDParameterValue = CStr("Undefined")
                        End If
                    End If
                Else
                    GetMDParameterValue = "N/A"
                End If

            Case Model_Data_ID.cmdMDPipeFillDrainGasTemperature
                If FillingDrainingInitialState <> pipefillingPhaseEnum.pipefillingPhaseWholePipeVapor Then
                    If FillingDrainingGasUsesLiquidTemperature = True Then
                        GetMDParameterValue = "Use Liquid Temperature"
                    Else
                        If FillingDrainingInitialState <> pipefillingPhaseEnum.pipefillingPhaseWholePipeVapor Then
                            If UnitsExist(FillingDrainingGasInitialUserSpecifiedTemperatureUnits) Then
                                GetMDParameterValue = CStr(CommonStrings.ToSTR(FillingDrainingGasInitialUserSpecifiedTemperature) & " " & GetCustomDisplayUnit(UnitFamilies.Temperature, CStr(FillingDrainingGasInitialUserSpecifiedTemperatureUnits)))
                            Else
                                GetMDParameterValue = CStr("Undefined")
                            End If
                        Else
                            GetMDParameterValue = CStr("N/A")
                        End If
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If

            Case Model_Data_ID.cmdMDPipeFillDrainVaporLiquidInterface
                ' The interface location is shown only for the two interface states. Its unit
                ' family is looked up from the unit name, so any family the stored unit belongs to
                ' is accepted.
                If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid Or
                   FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas Then
                    If UnitsExist(FillingDrainingInitialInterfaceLocationUnits) Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(FillingDrainingInitialInterfaceLocation) & " " & GetCustomDisplayUnit(Units_Mod.GetUnitFamilyIndexFromUnitName(FillingDrainingInitialInterfaceLocationUnits), CStr(FillingDrainingInitialInterfaceLocationUnits)))
                    Else
                        GetMDParameterValue = CStr("Undefined")
                    End If
                Else
                    GetMDParameterValue = CStr("N/A")
                End If
            Case Model_Data_ID.cmdMDPipeReferencePressure
                If UnitsExist(ReferencePressureUnits) Then
                    ' ReferencePressure is formatted with ToString, not ToSTR. Upstream prints
                    ' "Upstream" and any other location prints "Downstream".
                    GetMDParameterValue = CStr(ReferencePressure.ToString() & " " & GetCustomDisplayUnit(GetReferencePressureUnitFamily(), CStr(ReferencePressureUnits)) & " " &
                    If(ReferencePressureLocation <> ConnectLocationEnum.Upstream, "Downstream", "Upstream"))
                Else
                    GetMDParameterValue = "None"
                End If

            Case Model_Data_ID.cmdMDPipeZeroCostOptimize
                ' Any nonzero flag counts as "Yes".
                If ZeroCostIfOptIsInitial <> 0 Then
                    GetMDParameterValue = CStr("Yes")
                Else
                    GetMDParameterValue = CStr("No")
                End If

            Case Model_Data_ID.cmdMDPipeIsJctConnector
                ' This is a toggle so let's see if it's true or false
                If Me.isJctConnector = True Then
                    GetMDParameterValue = CStr("Yes")
                Else
                    GetMDParameterValue = CStr("No")
                End If

            Case Model_Data_ID.cmdMDPipeServiceStart
                ' Service times need full cost info and an optimize flag not below optCostGenFlag
                ' in enum order. The value -9999 means the time is unset and is shown as "N/A".
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag < optOptimizeFlagEnum.optCostGenFlag Then
                    GetMDParameterValue = CStr("N/A")

                Else
                    If ServiceStart <> -9999 Then
                        GetMDParameterValue = CommonStrings.ToSTR(ServiceStart) & " " & GetCustomDisplayUnit(UnitFamilies.ServiceTime, ServiceUnits)
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If

            Case Model_Data_ID.cmdMDPipeServiceEnd
                If ShowFullCostInfo() = False Then
                    GetMDParameterValue = CStr("N/A")
                ElseIf mvarOptimizeFlag < optOptimizeFlagEnum.optCostGenFlag Then
                    GetMDParameterValue = CStr("N/A")
                Else
                    If ServiceEnd <> -9999 Then
                        GetMDParameterValue = CommonStrings.ToSTR(ServiceEnd) & " " & GetCustomDisplayUnit(UnitFamilies.ServiceTime, ServiceUnits)
                    Else
                        GetMDParameterValue = CStr("N/A")
                    End If
                End If

            Case Model_Data_ID.cmdMDPipeScalingFactor
                ' The scaling factor is read at the diaInput slot and shown as a bare number.
                GetMDParameterValue = CStr(CommonStrings.ToSTR(ScalingFactor(diaChangeEnum.diaInput)))
            Case Model_Data_ID.cmdMDPipeScaleID
                If UnitsExist(IDUnits) Then
                    ' A positive factor is treated as a percent reduction of the inside diameter;
                    ' for example, an ID of 10 with a factor of 20 gives 10 * 80 / 100 = 8,
                    ' converted to Single. A factor of zero or less shows the unscaled ID.
                    If Me.ScalingFactor(diaChangeEnum.diaInput) > 0 Then
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(CSng(mvarID * (100 - Me.ScalingFactor(diaChangeEnum.diaInput)) / 100)) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(IDUnits)))
                    Else
                        GetMDParameterValue = CStr(CommonStrings.ToSTR(mvarID) & " " & GetCustomDisplayUnit(UnitFamilies.Distance, CStr(IDUnits)))
                    End If
                Else
                    GetMDParameterValue = CStr("Undefined")
                End If

            ' Unlisted IDs end here with the result unset, so Nothing is returned.
            Case Else

        End Select

    End Function

End Class
