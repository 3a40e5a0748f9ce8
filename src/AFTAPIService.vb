' Implements the set side of the AFTAPI service: each public setter applies a junction, analysis
' or notes change and returns an XML report of it as a string. Junction setters look up the
' parameter's catalogue entry, package tag, value and units in an APISetInfo, and pass it to
' SetValueAndBuildReturnString. That method locates the object, stops on a missing object or a
' junction type mismatch, and otherwise lets SetParameterValue parse the value, check units and
' call the pipe or junction change routine, then writes the Result/Set document. Analysis setters
' read the current value through the get path first, then dispatch through APISetAnalysisInputData
' to category workers that write ComponentData directly. Notes are swapped in place on the pipe or
' junction object. Each of the three report builders assigns a new writer to the shared ReturnXML
' field before writing, so reports are built one at a time through that field.
Partial Module AFTAPI

    Partial Public Class AFTAPIService
        Implements IAFTAPI

#Region " Junction Setters "

        ''' <summary>
        ''' Each junction setter follows one sequence: fetch the parameter's catalogue entry for its
        ''' junction category, wrap tag, catalogue id, user text and units in an APISetInfo, copy
        ''' the entry's unit family and backing type onto it, and return the XML built by
        ''' SetValueAndBuildReturnString. Units is optional and defaults to empty, meaning the
        ''' caller gives no units.
        ''' </summary>
        Public Function AFTAPISetOrificeValue(JunctionTag As Integer, OrificeParameter As APIParamJunctionOrificeInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetOrificeValue
            ' The enum value is the key into this category's ParameterInfos, so the category and
            ' the enum type must stay paired; pairing another category with this enum would fetch
            ' a different parameter's entry.
            Dim Param = APIParamObjInfos(APIParamObj.JunctionOrificeInput).ParameterInfos(OrificeParameter)
            ' SetType.SetEqualTo is fixed for every junction setter; the change code actually sent
            ' to the junction is chosen later in SetParameterValue from StrongDataType (Single,
            ' Integer or String).
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            ' SetParameterValue relies on these two fields: UnitFamily -1 drops the units with a
            ' warning, -2 passes them through unchecked, any other family is checked with
            ' IsUnitsInFamily; the backing type selects the parse, and a type other than Single,
            ' Integer or String throws NotImplementedException.
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            ' A missing object, a parse failure or incompatible units come back inside the
            ' returned XML as an error element rather than as an exception.
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetPumpValue(JunctionTag As Integer, PumpParameter As APIParamJunctionPumpInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetPumpValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionPumpInput).ParameterInfos(PumpParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetReliefValveValue(JunctionTag As Integer, ReliefValveParameter As APIParamJunctionReliefValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetReliefValveValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionReliefValveInput).ParameterInfos(ReliefValveParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetScreenValue(JunctionTag As Integer, ScreenParameter As APIParamJunctionScreenInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetScreenValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionScreenInput).ParameterInfos(ScreenParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetSprayValue(JunctionTag As Integer, SprayParameter As APIParamJunctionSprayInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetSprayValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionSprayInput).ParameterInfos(SprayParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetSurgeTankValue(JunctionTag As Integer, SurgeTankParameter As APIParamJunctionSurgeTankInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetSurgeTankValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionSurgeTankInput).ParameterInfos(SurgeTankParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetTankValue(JunctionTag As Integer, TankParameter As APIParamJunctionTankInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetTankValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionTankInput).ParameterInfos(TankParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetThreeWayValveValue(JunctionTag As Integer, ThreeWayValveParameter As APIParamJunctionThreeWayValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetThreeWayValveValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionThreeWayValveInput).ParameterInfos(ThreeWayValveParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetValveValue(JunctionTag As Integer, ValveParameter As APIParamJunctionValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetValveValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionValveInput).ParameterInfos(ValveParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetVenturiValue(JunctionTag As Integer, VenturiParameter As APIParamJunctionVenturiInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetVenturiValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionVenturiInput).ParameterInfos(VenturiParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        Public Function AFTAPISetWeirValue(JunctionTag As Integer, WeirParameter As APIParamJunctionWeirInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetWeirValue
            Dim Param = APIParamObjInfos(APIParamObj.JunctionWeirInput).ParameterInfos(WeirParameter)
            Dim SetInfo As New APISetInfo(JunctionTag, Param.EquivalentInternalId, SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = Param.UnitFamily
            SetInfo.ParamInfo.StrongDataType = Param.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

#End Region

#Region " Analysis Setters "

        ''' <summary>
        ''' Analysis setters take no object tag because the target is project-wide data; the
        ''' catalogue entry alone goes to SetAnalysisValueAndBuildReturnString, which dispatches on
        ''' the entry's parent category.
        ''' </summary>
        Public Function AFTAPISetFluidPropertiesValue(AnalysisParameter As APIParamFluidProperties, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetFluidPropertiesValue
            Dim Param = APIParamObjInfos(APIParamObj.FluidProperties).ParameterInfos(AnalysisParameter)
            Return SetAnalysisValueAndBuildReturnString(Param, UserValueString, Units)
        End Function

        ''' <summary>
        ''' Only FluidProperties and ImpulseSectioning entries have workers in
        ''' APISetAnalysisInputData; an entry from any other category ends with the generic analysis
        ''' error.
        ''' </summary>
        Public Function AFTAPISetImpulseSectioningValue(AnalysisParameter As APIParamImpulseSectioning, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetImpulseSectioningValue
            Dim Param = APIParamObjInfos(APIParamObj.ImpulseSectioning).ParameterInfos(AnalysisParameter)
            Return SetAnalysisValueAndBuildReturnString(Param, UserValueString, Units)
        End Function


#End Region

#Region " Notes Setters "

        ''' <summary>
        ''' ObjectType chooses the pipe or junction list and ObjectTag is resolved to an index
        ''' there; notes are plain text, so no unit or type checking takes place.
        ''' </summary>
        Public Function AFTAPISetPipeOrJunctionNotes(ObjectType As ObjectType, ObjectTag As Integer, UserValueString As String) As String Implements IAFTAPI.AFTAPISetPipeOrJunctionNotes
            Return SetNotesAndBuildReturnString(ObjectType, ObjectTag, UserValueString)
        End Function

#End Region

#Region " General setter worker functions "

        ''' <summary>
        ''' Reads the old value, applies the new one and writes the report. The old value is fetched
        ''' before anything changes, so previousValue reflects the state before this call. Unit
        ''' problems only add a message: the value is still applied, and whether the units
        ''' themselves are stored is left to the category worker.
        ''' </summary>
        Private Function SetAnalysisValueAndBuildReturnString(paramInfo As APIParamInfoExt, userValueString As String, userUnits As String) As String
            Const StartParsingFunctionName As String = "API"
            Const FunctionName As String = "Set"
            Const SuppressTrace As Boolean = False
            Dim PerformanceFilePath As String = ""
            Dim PerformanceStartTicks As UInt32 = 0

            elMod.FeatureStartAndStop(StartParsingFunctionName, FunctionName, Nothing, SuppressTrace, PerformanceStartTicks, PerformanceFilePath)

            ' Calling the get path with empty units asks for the stored value as it stands; its
            ' XML is parsed back here so previousValue matches what a get would report.
            Dim AnalysisGetReturnXmlString = GetAnalysisValueAndBuildReturnString(paramInfo, "")
            ' The get report's root is its Result element, so Element("Get") finds the child; the
            ' chain below expects Get to hold Parameter with value and units, plus an error
            ' element.
            Dim getXmlElement = XElement.Parse(AnalysisGetReturnXmlString).Element("Get")
            Dim existingValueString = getXmlElement.Element("Parameter").Element("value").Value
            Dim existingUnitsString = getXmlElement.Element("Parameter").Element("units").Value
            ' A get error other than "None" or empty replaces the old value in previousValue, so
            ' the caller sees why the old value is unknown.
            Dim ParameterError As String = getXmlElement.Element("error").Value

            ' write the XML header
            ReturnXML = New XMLStringWriter
            ' Report shape: Result holds version and Set; Set holds type, previousValue,
            ' userValue, Object, Parameter, then one or two error elements.
            ReturnXML.BeginElement("Result", True, Nothing)
            ReturnXML.AddFullElement("version", "1.0", Nothing)
            ReturnXML.BeginElement("Set", True, Nothing)
            ReturnXML.AddFullElement("type", "Direct Assignment", Nothing)
            Dim AttributeDictionary As New Dictionary(Of String, String)
            ' The same type attribute, the backing type's full name such as System.Single, is
            ' attached to both previousValue and userValue.
            AttributeDictionary.Add("type", paramInfo.BackingType.ToString)
            ' describe the previous value (if known)
            ReturnXML.AddFullElement("previousValue", If(
                ParameterError = "None" OrElse ParameterError = "", existingValueString, ParameterError), AttributeDictionary)
            ReturnXML.AddFullElement("userValue", userValueString, AttributeDictionary)

            ' describe what is being set - analysis
            ReturnXML.BeginElement("Object", True, Nothing)
            ReturnXML.AddFullElement("type", "Analysis", Nothing)
            ReturnXML.EndElement(True)

            ' get the actual float value to set it to.
            Dim useUnitsBool = paramInfo.BackingType = GetType(Single) OrElse paramInfo.BackingType = GetType(Double) OrElse paramInfo.BackingType = GetType(Integer)

            ' VALIDATE THE UNITS
            ' ------------------
            Dim UnitsString As String
            ' UnitsString holds a message, not units: empty means no complaint. Whatever message
            ' is chosen, the user's own units are what the worker receives.
            If String.IsNullOrEmpty(userUnits) Then
                ' no units set by the user. done.
                UnitsString = ""
            Else
                ' Units are only meaningful for Single, Double or Integer backing types with a
                ' family other than -1; otherwise this message is reported but the value is still
                ' set.
                If paramInfo.UnitFamily = -1 OrElse Not useUnitsBool Then
                    ' set object isn't unit-ed - no units to set.
                    UnitsString = "The given parameter does not use units. The parameter cannot be expressed in the given units, so the given units will be discarded."
                Else
                    ' Family -2 is accepted without checking, matching SetParameterValue.
                    If paramInfo.UnitFamily = -2 Then
                        ' special - possibly unsupported for setting. assume given units are OK.
                        UnitsString = ""
                    Else
                        ' parameter takes units. check to make sure the units given is in the family.
                        ' if not, give units as current units in return string
                        If Not IsUnitsInFamily(paramInfo.UnitFamily, userUnits) Then
                            ' Example: a density given in units outside its family gets this
                            ' message; the density worker then skips storing those units because
                            ' IsUnitsInFamily fails there too, so the number is stored as given
                            ' while the stored units stay unchanged.
                            UnitsString = "The given units are incompatible with the target parameter. Return Value is expressed in the given object's current units."
                        Else
                            ' passed the test
                            UnitsString = ""
                        End If
                    End If
                End If
            End If


            Dim valueError As String = ""
            ' errorString receives the worker's own message, or the generic message when the
            ' worker or the dispatcher throws; it stays empty on success.
            APISetAnalysisInputData(paramInfo, userValueString, userUnits, valueError)

            AttributeDictionary = New Dictionary(Of String, String)
            ' id is the parameter's numeric id within its category.
            AttributeDictionary.Add("id", CStr(paramInfo.ParamId))
            ReturnXML.BeginElement("Parameter", True, AttributeDictionary)
            ReturnXML.AddFullElement("name", paramInfo.Name, Nothing)

            AttributeDictionary.Clear()
            AttributeDictionary.Add("type", paramInfo.BackingType.ToString)
            ' The reported value is the user's text as given, not a value read back after the set,
            ' and it is written even when valueError says the set failed.
            ReturnXML.AddFullElement("value", userValueString, AttributeDictionary)
            ReturnXML.AddFullElement("units", userUnits, Nothing)
            ReturnXML.EndElement(True)

            ' Up to two error elements can appear, the value error first and then the units
            ' message; "None" is written only when both are empty or "None".
            If valueError <> "" _
                    AndAlso valueError <> "None" Then
                ReturnXML.AddFullElement("error", valueError, Nothing)
            End If
            If UnitsString <> "" _
                    AndAlso UnitsString <> "None" Then
                ReturnXML.AddFullElement("error", UnitsString, Nothing)
            End If
            If (valueError = "" OrElse valueError = "None") _
                    AndAlso (UnitsString = "" OrElse UnitsString = "None") Then
                ReturnXML.AddFullElement("error", "None", Nothing)
            End If
            ' close off the set and parameter elements
            ReturnXML.CloseAllOpenedElements()
            Return ReturnXML.ToString
        End Function

        ''' <summary>
        ''' Swaps the notes text on a pipe or junction and reports old and new text. The notes are
        ''' changed before the report is written, and this report carries no error element.
        ''' </summary>
        Private Function SetNotesAndBuildReturnString(ObjectType As ObjectType, ObjectTag As Integer, UserValueString As String) As String
            Const StartParsingFunctionName As String = "API"
            Const FunctionName As String = "Set"
            Const SuppressTrace As Boolean = False
            Dim PerformanceFilePath As String = ""
            Dim PerformanceStartTicks As UInt32 = 0

            elMod.FeatureStartAndStop(StartParsingFunctionName, FunctionName, Nothing, SuppressTrace, PerformanceStartTicks, PerformanceFilePath)

            ' "N/A" stays as previousValue when the tag does not resolve or ObjectType is neither
            ' Pipe nor Junction; then nothing changes, yet userValue is still reported.
            Dim currentNotes As String = "N/A"
            If ObjectType = ObjectType.Pipe Then
                Dim PipeIndex = PipeIndexFromTag(ObjectTag)
                ' An index counts as found only when greater than zero, here and for junctions
                ' below.
                If PipeIndex > 0 Then
                    currentNotes = PipeObj(PipeIndex).Notes
                    PipeObj(PipeIndex).Notes = UserValueString
                End If
            ElseIf ObjectType = ObjectType.Junction Then
                Dim JunctionIndex = JctIndexFromTag(ObjectTag)
                If JunctionIndex > 0 Then
                    currentNotes = JctObj(JunctionIndex).Notes
                    JctObj(JunctionIndex).Notes = UserValueString
                End If
            End If

            ' write the XML header
            ReturnXML = New XMLStringWriter
            ReturnXML.BeginElement("Result", True, Nothing)
            ReturnXML.AddFullElement("version", "1.0", Nothing)
            ReturnXML.BeginElement("Set", True, Nothing)
            ReturnXML.AddFullElement("type", "Direct Assignment", Nothing)
            ' write the property name being set and its previous value, then the new value
            ReturnXML.AddFullElement("previousValue", currentNotes, Nothing)
            ReturnXML.AddFullElement("userValue", UserValueString, Nothing)

            ' The object element is built from the requested type and tag, not from the lookup
            ' above, so it is written even when no notes were changed.
            BuildObjectXML(New APIObjectInfo(ObjectType, ObjectTag))

            ReturnXML.CloseAllOpenedElements()
            Return ReturnXML.ToString()
        End Function


        ''' <summary>
        ''' Routes an analysis set to its category worker. Only Input-category entries whose parent
        ''' is FluidProperties or ImpulseSectioning are handled; anything else throws, and every
        ''' exception raised here or in the workers, including a numeric overflow, becomes one
        ''' generic errorString that replaces any message a worker had set.
        ''' </summary>
        Private Sub APISetAnalysisInputData(paramInfo As APIParamInfoExt, ByRef valueString As String, ByRef unitsString As String, ByRef errorString As String)
            Try
                ' Both sides are converted to Integer so the category enum is compared by value.
                Select Case CInt(paramInfo.ParentParamObjInfo.ParamObjCategory)
                    Case CInt(APIParamObjCategory.Input)
                        ' That's us!
                        Select Case paramInfo.ParentParamObjInfo.ParamObj
                            Case APIParamObj.FluidProperties
                                APISetAnalysisInputFluidPropertiesData(paramInfo, valueString, unitsString, errorString)
                            Case APIParamObj.ImpulseSectioning
                                APISetAnalysisInputImpulseSectioningData(paramInfo, valueString, unitsString, errorString)
                                ' NO OTHER CASES ALLOWED
                            Case Else
                                Throw New NotImplementedException
                        End Select

                    Case Else
                        Throw New InvalidOperationException
                End Select
            Catch ex As Exception
                errorString = "Generic error in internal analysis set"
            End Try

        End Sub

        ''' <summary>
        ''' Writes a FluidProperties input into ComponentData.SystemData. The guard checks repeat
        ''' the dispatcher's so this worker cannot act on another category's entry; a failed check
        ''' throws and becomes the generic error.
        ''' </summary>
        Private Sub APISetAnalysisInputFluidPropertiesData(paramInfo As APIParamInfoExt, ByRef valueString As String, ByRef unitsString As String, ByRef errorString As String)
            If CInt(paramInfo.ParentParamObjInfo.ParamObjCategory) <> CInt(APIParamObjCategory.Input) Then Throw New InvalidOperationException
            If paramInfo.ParentParamObjInfo.ParamObj <> APIParamObj.FluidProperties Then Throw New InvalidOperationException

            Select Case CType(paramInfo.ParamId, APIParamFluidProperties)
                Case APIParamFluidProperties.UserSpecifiedDensity
                    Dim density As Single
                    ' Single.TryParse follows the current culture, so which decimal and group
                    ' separators are accepted depends on the machine's settings.
                    If Single.TryParse(valueString, density) Then
                        ' Density can be set only when the first project fluid is user-specified;
                        ' for any other fluid type nothing is stored, though the report still
                        ' echoes the value text.
                        If ComponentData.SystemData.ProjectFluid(1).FluidType = FluidTypeEnum.User Then
                            ComponentData.SystemData.Density = density
                            ' The units are stored only when given and in the parameter's family.
                            ' Otherwise the current units are kept.
                            If Not String.IsNullOrEmpty(unitsString) AndAlso IsUnitsInFamily(paramInfo.UnitFamily, unitsString) Then
                                ComponentData.SystemData.DensityUnits = unitsString
                            End If
                        Else
                            errorString = "The fluid must be set to User Specified."
                        End If
                    Else
                        errorString = "The given value could not be parsed."
                    End If

                Case APIParamFluidProperties.FirstFluidAliasName
                    ' The alias is stored as given with no parsing or units, so an empty string is
                    ' stored as an empty alias.
                    ComponentData.SystemData.ProjectFluid(1).FluidNameAlias = valueString

                Case Else
                    Throw New NotImplementedException
            End Select
        End Sub

        ''' <summary>
        ''' Writes an ImpulseSectioning input into ComponentData.SectioningData, after the same
        ''' guard checks as the fluid worker.
        ''' </summary>
        Private Sub APISetAnalysisInputImpulseSectioningData(paramInfo As APIParamInfoExt, ByRef valueString As String, ByRef unitsString As String, ByRef errorString As String)
            If CInt(paramInfo.ParentParamObjInfo.ParamObjCategory) <> CInt(APIParamObjCategory.Input) Then Throw New InvalidOperationException
            If paramInfo.ParentParamObjInfo.ParamObj <> APIParamObj.ImpulseSectioning Then Throw New InvalidOperationException

            Select Case CType(paramInfo.ParamId, APIParamImpulseSectioning)
                Case APIParamImpulseSectioning.UseStandardVariance
                    Dim stdVar As Boolean
                    ' Boolean.TryParse accepts only "True" or "False" in any case, with
                    ' surrounding spaces allowed; text such as "1" or "yes" fails and nothing is
                    ' stored.
                    If Boolean.TryParse(valueString, stdVar) Then
                        ComponentData.SectioningData.UseStandardVariance = stdVar
                    Else
                        errorString = "Could not parse standard variance string as boolean."
                    End If

                Case APIParamImpulseSectioning.FixedSectionCount
                    Dim fixVar As Single
                    ' The count is parsed as a Single so fractional input can be rounded rather
                    ' than rejected.
                    If Single.TryParse(valueString, fixVar) Then
                        ' CInt rounds half to even: 2.5 becomes 2, 3.5 becomes 4, 2.7 becomes 3. A
                        ' value beyond Integer range makes CInt throw OverflowException, which the
                        ' dispatcher turns into the generic error with the stored count unchanged.
                        Dim count As Integer = CInt(fixVar)
                        ' Zero and negatives, including inputs such as 0.4 that round to 0, are
                        ' raised to 1 and stored.
                        If count < 1 Then
                            count = 1
                            errorString = "Fixed section count corrected to minimum of 1."
                        ElseIf count <> fixVar Then
                            errorString = "Fixed section count was not an integer - it was rounded to " & count.ToString & "."
                        End If
                        ' The count is stored in every parsed case, even when a message was set,
                        ' so these messages are warnings rather than failures.
                        ComponentData.SectioningData.FixedSectionCount = count
                    Else
                        errorString = "Could not parse fixed section count as single."
                    End If

                Case Else
                    Throw New NotImplementedException
            End Select
        End Sub
        ''' <summary>
        ''' Generic pipe or junction set. A missing object or a junction type mismatch marks the
        ''' call fatal, which skips SetParameterValue but still produces a full report. The outcome
        ''' travels in SetInfo: APIGetObjectData fills ObjectInfo, SetParameterValue records value,
        ''' units and messages in ParamInfo, and the Build*XML helpers write them out.
        ''' </summary>
        Private Function SetValueAndBuildReturnString(SetInfo As APISetInfo) As String
            Const StartParsingFunctionName As String = "API"
            Const FunctionName As String = "Set"
            Const SuppressTrace As Boolean = False
            Dim PerformanceFilePath As String = ""
            Dim PerformanceStartTicks As UInt32 = 0

            elMod.FeatureStartAndStop(StartParsingFunctionName, FunctionName, Nothing, SuppressTrace, PerformanceStartTicks, PerformanceFilePath)

            Dim FatalError As Boolean = False

            ' get information about the object specified. If it exists, then fill the information out.
            APIGetObjectData(SetInfo.ObjectInfo)

            ' An Index of -1 is the not-found result of APIGetObjectData; the ERR markers then
            ' appear in the parameter XML.
            If SetInfo.ObjectInfo.Index = -1 Then
                ' object validation failed. 
                ' Explain that the parameter cannot be returned because the given object does not exist.
                SetInfo.ParamInfo.ParamError = "Parameter cannot be set - given object does not exist"
                SetInfo.ParamInfo.DataType = "ERR"
                SetInfo.ParamInfo.Value = "ERR"
                SetInfo.ParamInfo.ReturnUnits = "ERR"
                FatalError = True
            End If

            ' special check for junctions - is the type given comparable to RENVEVIA Fathom's?
            If Not FatalError And SetInfo.ObjectInfo.Type = ObjectType.Junction Then
                ' Only junctions get this check, and only once the object was found; a True result
                ' from JctTypeMisMatch blocks the set.
                FatalError = JctTypeMisMatch(SetInfo.ObjectInfo, SetInfo.ParamInfo)
            End If

            If Not FatalError Then
                ' Now set the parameter
                SetParameterValue(SetInfo.ObjectInfo.Type, SetInfo)
            End If

            ' write the XML header
            ReturnXML = New XMLStringWriter
            ReturnXML.BeginElement("Result", True, Nothing)
            ReturnXML.AddFullElement("version", "1.0", Nothing)
            ReturnXML.BeginElement("Set", True, Nothing)

            ' write the object and the parameter information
            BuildAuxParameterXML(SetInfo)
            ' Order inside Set: auxiliary parameter data, then the object, then the parameter,
            ' then exactly one error element.
            BuildObjectXML(SetInfo.ObjectInfo)
            BuildParameterXML(SetInfo.ParamInfo, False)

            ' close off the set and parameter elements
            If SetInfo.ObjectInfo.ObjError <> "None" Then
                ' An object error takes precedence over the parameter error; with a good object
                ' the parameter error is written, which may be "None" or a units warning on a set
                ' that succeeded.
                ReturnXML.AddFullElement("error", SetInfo.ObjectInfo.ObjError, Nothing)
            Else
                ' with the object information good, use the parameter error. Ignore the parameter type error.
                ReturnXML.AddFullElement("error", SetInfo.ParamInfo.ParamError, Nothing)
            End If

            ReturnXML.CloseAllOpenedElements()
            Return ReturnXML.ToString
        End Function

        ''' <summary>
        ''' Parses the user value for the parameter's type, checks units, then calls the pipe or
        ''' junction change routine. Parse and unit-family failures put ERR into ParamInfo and
        ''' return before any change, leaving the object untouched; a dropped-units warning lets the
        ''' change go ahead.
        ''' </summary>
        Private Sub SetParameterValue(ParamType As ObjectType, SetInfo As APISetInfo)

            Dim ParamInfo As APIParameterInfo = SetInfo.ParamInfo

            ' identify the action needed
            Dim ChangeAction As ComponentData.ChangeCodeEnum           ' Change action for Component (see below)
            Dim ChangeObjError As ComponentData.ChangeObjErrorEnum        ' Errors

            ' place the value from the user into the right type
            Dim ChangeValueS As String = CStr(SetInfo.UserValue)

            ' All three value forms go to the change routine; only the one matching StrongDataType
            ' is filled and the others stay 0, while the string form always carries the raw user
            ' text.
            Dim ChangeValueF As Single = 0.0
            Dim ChangeValueI As Integer = 0

            ' checking that the value set can be parsed successfully and get the change code
            Select Case ParamInfo.StrongDataType
                ' Example: "12.5" for a Single parameter gives ChangeValueF 12.5 and action
                ' chngSetEqualTo; "abc" stops here with ERR.
                Case GetType(Single)
                    ChangeAction = ComponentData.ChangeCodeEnum.chngSetEqualTo
                    ' try to parse ChangeValueF
                    If Not Single.TryParse(CStr(SetInfo.UserValue), ChangeValueF) Then
                        ParamInfo.ParamError = "User value could not be parsed to target type (float)"
                        ParamInfo.DataType = "ERR"
                        ParamInfo.Value = "ERR"
                        ParamInfo.ReturnUnits = "ERR"
                        ' failing to parse GIVEN VALUE as a float results in a fatal error ( there's no telling what the value could be )
                        Exit Sub
                    End If

                ' Integer.TryParse rejects fractions, so "2.0" fails here instead of being
                ' rounded.
                Case GetType(Integer)
                    ChangeAction = ComponentData.ChangeCodeEnum.chngSetIntegerTo
                    ' try to parse ChangeValueI
                    If Not Integer.TryParse(CStr(SetInfo.UserValue), ChangeValueI) Then
                        ParamInfo.ParamError = "User value could not be parsed to target type (integer)"
                        ParamInfo.DataType = "ERR"
                        ParamInfo.Value = "ERR"
                        ParamInfo.ReturnUnits = "ERR"
                        ' failing to parse GIVEN VALUE as an integer results in a fatal error
                        Exit Sub
                    End If

                ' Strings are never rejected at this stage; ChangeValueS already holds the text.
                Case GetType(String)
                    ChangeAction = ComponentData.ChangeCodeEnum.chngSetStringTo

                ' Other backing types, Double among them, throw here, and nothing in this method
                ' or SetValueAndBuildReturnString catches it.
                Case Else
                    Throw New NotImplementedException

            End Select


            ' VALIDATE THE UNITS
            ' ------------------
            ' Unit Check Rules:
            ' if the parameter does not allow units, see if the input is unitless. If the input is not unitless, ignore the user-provided units (don't set them). 
            ' if the parameter is special, don't attempt much for the input (run the chance that the RENVEVIA Fathom side accept it in the right format. )
            ' if the parameter allows units, see if the input is in the same unit family as the target parameter. If it is not, then the set fails (data type mismatch)
            '   - this time it works the other way around - literally no units are assumed to be OK in this situation. See pressure setting. 
            If ParamInfo.ReturnUnits <> "" Then
                ' ReturnUnits holds the user's units at this point; the block runs only for
                ' non-empty units, since a Nothing string equals "" in Visual Basic comparisons.
                ' Family -1 lets the set continue, without units, and leaves this warning as the
                ' reported error.
                If ParamInfo.UnitFamily = -1 Then
                    ParamInfo.ParamError = "The units set will not be used - either the parameter is unitless or the RENVEVIA API does not support setting this parameter's units"
                    ParamInfo.ReturnUnits = Nothing
                ElseIf ParamInfo.UnitFamily = -2 Then
                    ' done - let the client's units conversion do its thing. 
                ElseIf Not IsUnitsInFamily(ParamInfo.UnitFamily, ParamInfo.ReturnUnits) Then
                    ' Units from a different family stop the set here, before any change routine
                    ' is called.
                    ParamInfo.ParamError = "User units are incompatible with the target parameter"
                    ParamInfo.DataType = "ERR"
                    ParamInfo.Value = "ERR"
                    ParamInfo.ReturnUnits = "ERR"
                    Exit Sub
                End If
            End If

            ' if the parameter takes units, then we don't need to return a units string. Ever. 
            If ParamInfo.UnitFamily = -1 Then
                ' __ we may have a problem _____
                ' we aren't actually adjusting the units -at all-. 
                ' we're also not checking if the input for these is a numerical value passed
                ParamInfo.ReturnUnits = Nothing
            Else                '<----------------------------------- check for Unitless
                ' nothing more to check. 
            End If

            ' Starts as no error; only a conflict result from the change routine turns into a
            ' message below.
            ChangeObjError = ComponentData.ChangeObjErrorEnum.chngerrNone

            Select Case ParamType
                Case ObjectType.Pipe
                    ' The index comes from APIGetObjectData; the change routine receives the
                    ' equivalent change id, the action, all three value forms, the whole SetInfo
                    ' and the units, which are Nothing for family -1.
                    ChangeObjError = PipeObj(SetInfo.ObjectInfo.Index).ChangePipeParams(ParamInfo.ChangeParamEquivalentID, ChangeAction _
                                                                                        , ChangeValueF, ChangeValueI _
                                                                                        , ChangeValueS, SetInfo, ParamInfo.ReturnUnits)

                Case ObjectType.Junction
                    ChangeObjError = JctObj(SetInfo.ObjectInfo.Index).ChangeJctParams(ParamInfo.ChangeParamEquivalentID, ChangeAction _
                                                                                      , ChangeValueF, ChangeValueI _
                                                                                      , ChangeValueS, SetInfo, ParamInfo.ReturnUnits)

                ' Only pipes and junctions can be changed through this path; any other object type
                ' throws.
                Case Else
                    Throw New NotImplementedException

            End Select

            ' Only chngerrParamConflict is turned into a message. It never replaces an earlier
            ' message ("None" is no message, APIParameterInfo), so for a unitless parameter the
            ' units warning is what gets reported.
            If ChangeObjError = ComponentData.ChangeObjErrorEnum.chngerrParamConflict AndAlso ParamInfo.ParamError = "None" Then
                ParamInfo.ParamError = "The given parameter and object combination was unable to accept the value due to incompatible " & If(ParamType = ObjectType.Pipe, "Pipe", "Junction") & " configuration."
            End If

        End Sub


#End Region


    End Class


End Module
