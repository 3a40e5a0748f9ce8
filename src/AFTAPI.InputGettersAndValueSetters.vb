' Exposes named getters and setters for pipe, junction and analysis parameters, and each one
' answers with an XML result string. Every public getter looks up the parameter's metadata in
' APIParamObjInfos by object kind and public enum. It then hands a request object to one of the
' private helpers here. Junction and pipe values go through GetInputValueAndBuildReturnString.
' Analysis values go through GetAnalysisValueAndBuildReturnString, and notes go through
' GetNotesAndBuildReturnString. All three helpers replace the shared ReturnXML writer with a new
' one and return its text, so a result must be read before the next helper call overwrites it.
' Setters build an APISetInfo in the same way and pass it to SetValueAndBuildReturnString.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Security.Principal
Imports System.Text.Json
Partial Friend Module AFTAPI
    Partial Public Class AFTAPIService
        Implements IAFTAPI

        ''' <summary>
        ''' Gets one spray junction input and returns it as an XML Result string. The public enum
        ''' value is translated to the internal parameter id through the JunctionSprayInput metadata
        ''' table.
        ''' </summary>
        Public Function AFTAPIGetSprayInputValue(JunctionTag As Integer, SprayParameter As APIParamJunctionSprayInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetSprayInputValue
            ' The lookup is two-level: first by object kind, then by the caller's enum value. An
            ' enum value that has no entry in the table fails here, before any workspace access.
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionSprayInput).ParameterInfos(SprayParameter)
            ' The APIGetInfo constructor receives only the tag, the internal id and the requested
            ' units. The unit family is therefore copied in on the next line.
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            ' GetParameterValueFromObject reads UnitFamily to decide whether the requested units
            ' can be honoured. A value of -1 discards the units, and -2 skips the family
            ' membership check.
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Same lookup, copy-family and delegate sequence as the spray getter, keyed by the surge
        ''' tank input table.
        ''' </summary>
        Public Function AFTAPIGetSurgeTankInputValue(JunctionTag As Integer, SurgeTankParameter As APIParamJunctionSurgeTankInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetSurgeTankInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionSurgeTankInput).ParameterInfos(SurgeTankParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Tank inputs follow the same path. A wrong tag surfaces as the "object does not exist"
        ''' error in the XML, not as an exception.
        ''' </summary>
        Public Function AFTAPIGetTankInputValue(JunctionTag As Integer, TankParameter As APIParamJunctionTankInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetTankInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionTankInput).ParameterInfos(TankParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Same pattern for three-way valves. JctTypeMisMatch in the shared helper rejects a tag
        ''' that belongs to a junction of another type.
        ''' </summary>
        Public Function AFTAPIGetThreeWayValveInputValue(JunctionTag As Integer, ThreeWayValveParameter As APIParamJunctionThreeWayValveInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetThreeWayValveInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionThreeWayValveInput).ParameterInfos(ThreeWayValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Same pattern for valve inputs.
        ''' </summary>
        Public Function AFTAPIGetValveInputValue(JunctionTag As Integer, ValveParameter As APIParamJunctionValveInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetValveInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionValveInput).ParameterInfos(ValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Same pattern for venturi inputs.
        ''' </summary>
        Public Function AFTAPIGetVenturiInputValue(JunctionTag As Integer, VenturiParameter As APIParamJunctionVenturiInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetVenturiInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionVenturiInput).ParameterInfos(VenturiParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Same pattern for weir inputs.
        ''' </summary>
        Public Function AFTAPIGetWeirInputValue(JunctionTag As Integer, WeirParameter As APIParamJunctionWeirInput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetWeirInputValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionWeirInput).ParameterInfos(WeirParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, paramInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Analysis-level getter with no object tag. The metadata entry alone selects the value,
        ''' through the FluidProperties branch of APIGetAnalysisInputData.
        ''' </summary>
        Public Overloads Function AFTAPIGetFluidPropertiesValue(AnalysisParameter As APIParamFluidProperties, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetFluidPropertiesValue

            ' The APIParamInfoExt is passed whole, not as an APIGetInfo, because the analysis path
            ' needs BackingType, Name and ParentParamObjInfo as well as the unit family.
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.FluidProperties).ParameterInfos(AnalysisParameter)
            Return GetAnalysisValueAndBuildReturnString(paramInfo, Units)

        End Function

        ''' <summary>
        ''' Analysis getter for the ImpulseSectioning table. It follows the same route as the fluid
        ''' properties getter.
        ''' </summary>
        Public Overloads Function AFTAPIGetImpulseSectioningValue(AnalysisParameter As APIParamImpulseSectioning, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetImpulseSectioningValue

            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.ImpulseSectioning).ParameterInfos(AnalysisParameter)
            Return GetAnalysisValueAndBuildReturnString(paramInfo, Units)

        End Function

        ''' <summary>
        ''' Analysis getter for the GlobalResults table. An id that has no case in
        ''' APIGetAnalysisInputGlobalResultsData raises NotImplementedException and does not produce
        ''' an XML error.
        ''' </summary>
        Public Overloads Function AFTAPIGetGlobalResultsValue(AnalysisParameter As APIParamGlobalResults, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetGlobalResultsValue

            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.GlobalResults).ParameterInfos(AnalysisParameter)
            Return GetAnalysisValueAndBuildReturnString(paramInfo, Units)

        End Function

        ''' <summary>
        ''' Returns the notes text of a pipe or junction. For any other object type, or for a tag
        ''' that is not found, the Value element holds "N/A".
        ''' </summary>
        Public Function AFTAPIPipeOrJunctionNotes(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer) As String Implements IAFTAPI.AFTAPIPipeOrJunctionNotes
            Return GetNotesAndBuildReturnString(ObjectType, ObjectTag)
        End Function

#Region "Get Helper Functions"

        ''' <summary>
        ''' Builds the XML result for an analysis parameter. It reads the stored value and its
        ''' current units as strings, and parses numeric values into a Double. If the caller asked
        ''' for different units in the same family, it converts the value. Each problem found is
        ''' reported as its own error element, and "None" is written only when there are no
        ''' problems.
        ''' </summary>
        Private Function GetAnalysisValueAndBuildReturnString(paramInfo As APIParamInfoExt, userUnits As String) As String

            Dim doubleValue As Double
            Dim CurrentValueString As String
            Dim currentUnit As String
            Dim errorString As String
            Dim valueStringIsDoubleOrFloat As Boolean
            Dim parseWarningString As String
            Dim warningString As String
            Dim finalValueString As String
            Dim finalUnitString As String
            Dim attributeDictionary As Dictionary(Of String, String)

            ' Each get helper makes this call once before it builds its result. The call takes the
            ' same arguments in all three helpers.
            elMod.FeatureStartAndStop("API", "Get", Nothing, False, 0UI, "")

            ' Replaces the shared writer, so any earlier result must already have been taken with
            ' ToString.
            ReturnXML = New FileIO_Mod.XMLStringWriter()

            ReturnXML.BeginElement("Result")
            ReturnXML.AddFullElement("version", "1.0")

            ReturnXML.BeginElement("Get")

            ' Analysis values have no tag, so the Object element carries only the type "Analysis".
            ' Pipe and junction results use BuildObjectXML instead.
            ReturnXML.BeginElement("Object")
            ReturnXML.AddFullElement("type", "Analysis")
            ReturnXML.EndElement(True)

            'Check the storage type to determine which parameter we should be looking for
            'Most of the code for getting stuff from the workspace stores the value as a string. This allows a single function to set an int, a string, or a double
            'Therefore, the first order of business it so convert that string to the proper storage type.
            CurrentValueString = ""
            ' The values are reset before the ByRef call, so a branch that assigns nothing still
            ' leaves empty strings instead of Nothing.
            currentUnit = ""
            errorString = ""
            ' The value comes back in the workspace's current units. These are the units used as
            ' the starting point for any conversion below.
            APIGetAnalysisInputData(paramInfo, CurrentValueString, currentUnit, errorString)

            'Determine if data type is float or double or integer - Note: no integer push button implemented in get - only check box used (returns "true", "false")
            valueStringIsDoubleOrFloat = (paramInfo.BackingType Is GetType(Single) OrElse paramInfo.BackingType Is GetType(Double)) OrElse paramInfo.BackingType Is GetType(Integer)

            ' Only numeric backing types are parsed. Integer counts as numeric here, so integer
            ' values also go through Double.TryParse and the unit conversion.
            parseWarningString = ""
            If valueStringIsDoubleOrFloat Then

                ' Only parse for float or double datatypes
                If Not Double.TryParse(CurrentValueString, doubleValue) Then
                    ' When parsing fails, Double.TryParse leaves doubleValue at 0. A later
                    ' conversion in this same call then works from 0, and this warning is also
                    ' added to the result.
                    parseWarningString = "Problem parsing the backing value."
                End If

            End If

            'Next determine if we will have to convert from internal units
            'The units the customer gave us might be empty, which we will accept as if they want the internal (default) units 
            If Not String.IsNullOrEmpty(userUnits) Then

                'Be sure to return the current value (from the backing data store) in the units the customer wants
                If userUnits = currentUnit Then    'No conversion is needed
                    ' Exact match on the unit strings. For example, asking for the same units the
                    ' workspace already uses returns the stored text unchanged, with no rounding
                    ' from a parse and reformat.
                    warningString = ""
                    finalUnitString = currentUnit
                    finalValueString = CurrentValueString

                Else    'Conversion is necessary if possible

                    ' If backing value is not a double or float data type, then units processing is n/a
                    If paramInfo.UnitFamily = -1 OrElse Not valueStringIsDoubleOrFloat Then

                        ' Units are invalid for this parameter
                        warningString = "The given parameter does not use units. The parameter cannot be expressed in the given units, so the given units will be discarded."
                        ' The value is still returned in its current units, together with the
                        ' warning. The caller's unit string is never echoed back when it was not
                        ' honoured.
                        finalUnitString = currentUnit
                        finalValueString = CurrentValueString

                    Else

                        ' Check if units are valid and in family; Inf and Nan are exceptions, where we are just looking for a unit family  
                        If paramInfo.UnitFamily <> -2 AndAlso Not IsUnitsInFamily(paramInfo.UnitFamily, userUnits) Then

                            ' Units are valid but they are not in the same unit family
                            warningString = "The given units are incompatible with the target parameter. " & _
                                "Return Value is expressed in the given object's current units."
                            ' The value is left unconverted and reported in the workspace units,
                            ' so the units element tells the caller how to read it.
                            finalUnitString = currentUnit
                            finalValueString = CurrentValueString

                        Else

                            ' This second check compares the family index of each unit name. It
                            ' catches mismatches that family -2 let through, and it ends up in the
                            ' "dynamic unit conversion" warning when they differ.
                            If GetUnitFamilyIndexFromUnitName(currentUnit) = GetUnitFamilyIndexFromUnitName(userUnits) Then
                                warningString = ""
                                finalUnitString = userUnits
                                'Convert and return the new value in the user's units

                                Select Case paramInfo.UnitFamily

                                    ' These families are converted with ConvertPressure, which
                                    ' takes an extra argument passed here as -1. The case is
                                    ' chosen by the parameter's family and not by the unit names.
                                    Case 6, 11, 12, 13

                                        finalValueString = ConvertPressure(doubleValue, currentUnit, userUnits, -1).ToString

                                    ' Families 7 and 26 go through ConvertTemperature, which is
                                    ' called without a factor, unlike the general case.
                                    Case 7, 26

                                        finalValueString = ConvertTemperature(doubleValue, currentUnit, userUnits).ToString

                                    Case Else

                                        ' All other families use a single multiplicative factor.
                                        ' For example, a stored value of 2 with a factor of 3 from
                                        ' currentUnit to userUnits returns "6".
                                        finalValueString = (doubleValue * GetConversionFactor(paramInfo.UnitFamily, currentUnit, userUnits)).ToString

                                End Select
                            Else
                                ' Reached when both unit names resolve but to different family
                                ' indices. The value stays in the current units.
                                warningString = "A dynamic unit conversion was attempted but failed."
                                finalUnitString = currentUnit
                                finalValueString = CurrentValueString
                            End If


                        End If

                    End If

                End If

            Else
                ' Empty or missing units mean the caller accepts the workspace's current units as
                ' they are.
                warningString = ""
                finalUnitString = currentUnit
                finalValueString = CurrentValueString

            End If


            'Add the parameter to the return

            attributeDictionary = New Dictionary(Of String, String)
            ' The id attribute carries the public parameter id from the metadata, not the internal
            ' equivalent id.
            attributeDictionary.Add("id", CStr(paramInfo.ParamId))
            ReturnXML.BeginElement("Parameter", True, attributeDictionary)
            ReturnXML.AddFullElement("name", paramInfo.Name)

            'include type attribute.
            attributeDictionary.Clear()
            ' The type attribute is the .NET type name from BackingType.ToString, for example
            ' "System.Double". Callers can use it to parse the value text.
            attributeDictionary.Add("type", paramInfo.BackingType.ToString)
            ReturnXML.AddFullElement("value", finalValueString.ToString, attributeDictionary)

            ReturnXML.AddFullElement("units", finalUnitString)

            ' Closes only the Parameter element. The error elements that follow are siblings of
            ' Parameter inside Get.
            ReturnXML.EndElement(True)

            ' The read error, the parse warning and the unit warning each become separate "error"
            ' elements, so one result can hold up to three of them.
            If errorString <> "" AndAlso errorString <> "None" Then ReturnXML.AddFullElement("error", errorString)
            If parseWarningString <> "" AndAlso parseWarningString <> "None" Then ReturnXML.AddFullElement("error", parseWarningString) ' warning(s)
            If warningString <> "" AndAlso warningString <> "None" Then ReturnXML.AddFullElement("error", warningString) ' warning(s)

            ' "None" is written only when all three strings are empty or "None". This keeps the
            ' rule that every result has at least one error element.
            If (errorString = "" OrElse errorString = "None") AndAlso (parseWarningString = "" OrElse parseWarningString = "None") AndAlso (warningString = "" OrElse warningString = "None") Then ReturnXML.AddFullElement("error", "None")

            ' Closes Get and Result, which are still open from the top of the method.
            ReturnXML.CloseAllOpenedElements()

            Return ReturnXML.ToString

        End Function

        ''' <summary>
        ''' Obtain info about the current analysis variable in the workspace
        ''' </summary>
        ''' <param name="paramInfo">parameter info about the analysis property or calculation</param>
        ''' <param name="valueString">current value of the analysis parameter in internal units</param>
        ''' <param name="unitsString">current units within the workspace (internal = default) controlled by current unit preferences</param>
        ''' <param name="errorString">reserved for future use</param>
        ''' <remarks></remarks>
        Private Sub APIGetAnalysisInputData(paramInfo As APIParamInfoExt,
                                            ByRef valueString As String,
                                            ByRef unitsString As String,
                                            ByRef errorString As String)

            ' Guards against metadata from a non-analysis table, because the dispatch below keys
            ' only on ParamObj.
            If paramInfo.ParentParamObjInfo.ParamObjCategory <> APIParamObjCategory.Analysis Then
                Throw New InvalidOperationException
            End If
            ' Each branch fills the same three ByRef strings. A ParamObj without a case throws and
            ' never returns a partial value.
            Select Case paramInfo.ParentParamObjInfo.ParamObj
                Case APIParamObj.FluidProperties
                    APIGetAnalysisInputFluidPropertiesData(paramInfo, valueString, unitsString, errorString)
                Case APIParamObj.ImpulseSectioning
                    APIGetAnalysisInputImpulseSectioningData(paramInfo, valueString, unitsString, errorString)
                Case APIParamObj.GlobalResults
                    APIGetAnalysisInputGlobalResultsData(paramInfo, valueString, unitsString, errorString)
                Case Else
                    Throw New NotImplementedException
            End Select

        End Sub

        ''' <summary>
        ''' Reads fluid property values from SystemData. Each sub-handler repeats the category and
        ''' object checks, so it cannot be reached with metadata from another table even if called
        ''' directly.
        ''' </summary>
        Private Sub APIGetAnalysisInputFluidPropertiesData(paramInfo As APIParamInfoExt,
                                                           ByRef valueString As String,
                                                           ByRef unitsString As String,
                                                           ByRef errorString As String)

            If paramInfo.ParentParamObjInfo.ParamObjCategory <> APIParamObjCategory.Analysis Then
                Throw New InvalidOperationException
            End If
            If paramInfo.ParentParamObjInfo.ParamObj <> APIParamObj.FluidProperties Then
                Throw New InvalidOperationException
            End If

            ' The ParamId is compared against members of APIParamFluidProperties, so it must hold
            ' the public enum value and not the internal id.
            Select Case paramInfo.ParamId
                Case APIParamFluidProperties.UserSpecifiedDensity
                    ' The value is written as text, and the caller parses it back with
                    ' Double.TryParse.
                    valueString = SystemData.Density.ToString
                    unitsString = SystemData.DensityUnits ' Density units
                Case APIParamFluidProperties.FirstFluidAliasName
                    ' Returns the alias of the fluid at index 1 of ProjectFluid, with no units.
                    valueString = SystemData.ProjectFluid(1).FluidNameAlias
                    unitsString = ""
                Case Else
                    Throw New NotImplementedException
            End Select

        End Sub

        ''' <summary>
        ''' Reads impulse sectioning settings from SectioningData. Neither value carries units.
        ''' </summary>
        Private Sub APIGetAnalysisInputImpulseSectioningData(paramInfo As APIParamInfoExt,
                                                           ByRef valueString As String,
                                                           ByRef unitsString As String,
                                                           ByRef errorString As String)

            If paramInfo.ParentParamObjInfo.ParamObjCategory <> APIParamObjCategory.Analysis Then
                Throw New InvalidOperationException
            End If
            If paramInfo.ParentParamObjInfo.ParamObj <> APIParamObj.ImpulseSectioning Then
                Throw New InvalidOperationException
            End If

            Select Case paramInfo.ParamId
                Case APIParamImpulseSectioning.UseStandardVariance
                    ' Boolean.ToString gives "True" or "False". Since Boolean does not count as
                    ' numeric in the caller, this text is returned unparsed.
                    valueString = SectioningData.UseStandardVariance.ToString
                    unitsString = "" 'boolean - no units
                Case APIParamImpulseSectioning.FixedSectionCount
                    ' Integer counts as numeric in the caller, so this count is parsed with
                    ' Double.TryParse before it is returned.
                    valueString = SectioningData.FixedSectionCount.ToString
                    unitsString = "" 'unitless integer
                Case Else
                    Throw New NotImplementedException
            End Select

        End Sub

        ''' <summary>
        ''' Dispatches global result parameters by ParamId. Ids outside the listed cases throw
        ''' NotImplementedException.
        ''' </summary>
        Private Sub APIGetAnalysisInputGlobalResultsData(paramInfo As APIParamInfoExt,
                                                         ByRef valueString As String,
                                                         ByRef unitsString As String,
                                                         ByRef errorString As String)

            If paramInfo.ParentParamObjInfo.ParamObjCategory <> APIParamObjCategory.Analysis Then
                Throw New InvalidOperationException
            End If
            If paramInfo.ParentParamObjInfo.ParamObj <> APIParamObj.GlobalResults Then
                Throw New InvalidOperationException
            End If

            Select Case paramInfo.ParamId
                Case APIParamGlobalResults.PressureStagnationTransientMaximum

                Case APIParamGlobalResults.PressureStagnationTransientMinimum

                Case APIParamGlobalResults.MaxPercentOverAPI674Or618Limit

                Case Else
                    Throw New NotImplementedException
            End Select

        End Sub

        ''' <summary>
        ''' Get the input value as a string of a project object. Considers the preference setting to return value in Internal SI units or User specified units.
        ''' </summary>
        ''' <param name="GetInfo">APIGetInfo object containing information about the object and parameter to get</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetInputValueAndBuildReturnString(GetInfo As FileIO_Mod.APIGetInfo) As String

            ' Set true by the existence check or by the junction type check. Either one stops the
            ' value read while the XML is still built.
            Dim APIGetFailed As Boolean

            elMod.FeatureStartAndStop("API", "Get", Nothing, False, 0UI, "")

            APIGetFailed = False
            ' Resolves the tag into ObjectInfo, including Index and ObjError. An Index of -1 means
            ' the object was not found.
            APIGetObjectData(GetInfo.ObjectInfo)

            'If the index is -1 (object does not exist in array) we will set the parameter values to "ERR"
            If GetInfo.ObjectInfo.Index = -1 Then
                ' Every output field is set to "ERR" so the parameter element is still complete
                ' when no value can be read.
                GetInfo.ParamInfo.ParamError = "Parameter cannot be read - given object does not exist"
                GetInfo.ParamInfo.DataType = "ERR"
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
                APIGetFailed = True
            End If

            'Check to see if the load type of the parameter lines up with the junction type before attempting to get the parameter
            If Not APIGetFailed And GetInfo.ObjectInfo.Type = ObjectType.Junction Then APIGetFailed = JctTypeMisMatch(GetInfo.ObjectInfo, GetInfo.ParamInfo)

            'Get the parameter value from the object if we have not already failed
            If Not APIGetFailed Then
                ' Unit validation and the actual read happen only on this path. On failure the
                ' "ERR" fields or the mismatch result are reported unchanged.
                GetParameterValueFromObject(GetInfo)
            End If

            ReturnXML = New FileIO_Mod.XMLStringWriter()

            ReturnXML.BeginElement("Result")
            ReturnXML.AddFullElement("version", "1.0")

            ReturnXML.BeginElement("Get")

            ' Object and parameter elements are written even on failure, so callers always get the
            ' same structure.
            BuildObjectXML(GetInfo.ObjectInfo)
            BuildParameterXML(GetInfo.ParamInfo, True)

            ' An object-level error takes priority. Only when ObjError is "None" is the
            ' parameter's own error reported, and only one error element is written on this path.
            If GetInfo.ObjectInfo.ObjError <> "None" Then
                ReturnXML.AddFullElement("error", GetInfo.ObjectInfo.ObjError)
            Else
                ReturnXML.AddFullElement("error", GetInfo.ParamInfo.ParamError)
            End If


            ReturnXML.CloseAllOpenedElements()

            Return ReturnXML.ToString

        End Function

        ''' <summary>
        ''' Builds the notes result. Notes are read directly from PipeObj or JctObj, so this path
        ''' has no unit or type handling.
        ''' </summary>
        Private Function GetNotesAndBuildReturnString(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer) As String

            elMod.FeatureStartAndStop("API", "Get", Nothing, False, 0UI, "")

            Dim ObjectNotes As String = "N/A"
            If ObjectType = AFTAPI.ObjectType.Pipe Then
                Dim PipeIndex = Workspace_Mod.PipeIndexFromTag(ObjectTag)
                ' Only a positive index is read. Any other index leaves the default "N/A".
                If PipeIndex > 0 Then
                    ObjectNotes = PipeObj(PipeIndex).Notes
                End If
            ElseIf ObjectType = AFTAPI.ObjectType.Junction Then
                Dim JctIndex = Workspace_Mod.JctIndexFromTag(ObjectTag)
                If JctIndex > 0 Then
                    ObjectNotes = JctObj(JctIndex).Notes
                End If
            End If

            ReturnXML = New FileIO_Mod.XMLStringWriter()

            ReturnXML.BeginElement("Result")
            ReturnXML.AddFullElement("version", "1.0")

            ReturnXML.BeginElement("Get")
            ' The Value element is written before the Object element, which is the reverse of the
            ' order used in the parameter getters.
            ReturnXML.AddFullElement("Value", ObjectNotes)

            ' A new APIObjectInfo is built from the raw type and tag, so the object element
            ' reflects the request and not a lookup result.
            BuildObjectXML(New FileIO_Mod.APIObjectInfo(ObjectType, ObjectTag))

            ReturnXML.CloseAllOpenedElements()

            Return ReturnXML.ToString

        End Function

        ''' <summary>
        ''' Get the parameter value from the project object and place it into APIParameterInfo structure
        ''' </summary>
        ''' <param name="GetInfo">APIGetInfo object containing parameter identification of the desired parameter and the location in the memory or the object containing the value of the parameter</param>
        ''' <remarks></remarks>
        Private Sub GetParameterValueFromObject(GetInfo As FileIO_Mod.APIGetInfo)
            Dim ParamInfo As FileIO_Mod.APIParameterInfo = GetInfo.ParamInfo
            Dim ObjectInfo As FileIO_Mod.APIObjectInfo = GetInfo.ObjectInfo


            'Now obtain the value from the object in its local Internal units
            If ParamInfo.ReturnUnits <> "" Then
                'The units the customer gave us might be empty, which we will accept as if they want the internal (default) units
                'Determine if the units might be uniActionNotDefined (meaning the param does not have a externally accessable value and thus no valid system units)
                If ParamInfo.UnitFamily = -1 Then ' uniActionNotDefined
                    ParamInfo.ParamError = "The given parameter does not use units. The parameter cannot be expressed in the given units, so the given units will be discarded."
                    ParamInfo.ReturnUnits = vbNullString
                ElseIf ParamInfo.UnitFamily <> -2 Then
                    ' For example, units from a different family leave ReturnUnits cleared and
                    ' ParamError set. The read below still runs and returns the value in the
                    ' object's current units.
                    If Not IsUnitsInFamily(ParamInfo.UnitFamily, ParamInfo.ReturnUnits) Then
                        ParamInfo.ParamError = "The given units are incompatible with the target parameter. " &
                            "Return Value is expressed in the given object's current units."
                        ParamInfo.ReturnUnits = vbNullString
                    End If
                End If
            End If

            ' Clears units for family -1 even when none were requested, so the component never
            ' receives units for a unitless parameter.
            If ParamInfo.UnitFamily = -1 Then
                ParamInfo.ReturnUnits = vbNullString
            End If

            ' The component fills the value, data type and return units into ParamInfo for the
            ' object described by ObjectInfo.
            ComponentData.APIGetInputParameterData(ParamInfo, ObjectInfo)


        End Sub

#End Region

        ''' <summary>
        ''' Sets one pipe input from the caller's string. SetEqualTo selects plain assignment, and
        ''' the optional units describe the given value.
        ''' </summary>
        Public Function AFTAPISetPipeValue(PipeTag As Integer, PipeParameter As APIParamPipeInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetPipeValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.PipeInput).ParameterInfos(PipeParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(PipeTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            ' StrongDataType carries the metadata's backing type along with the raw string.
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            ' Only the pipe setter assigns ObjectInfo.Type here. The junction setters leave it as
            ' the APISetInfo constructor sets it.
            SetInfo.ObjectInfo.Type = AFTAPI.ObjectType.Pipe
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Sets an input common to all junction types. It uses the same SetEqualTo path as the pipe
        ''' setter, but without the explicit object type.
        ''' </summary>
        Public Function AFTAPISetJunctionCommonValue(JunctionTag As Integer, JunctionCommonParameter As APIParamJunctionCommonInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetJunctionCommonValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionCommonInput).ParameterInfos(JunctionCommonParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Air valve setter. It differs from the other junction setters only in the metadata table
        ''' it reads.
        ''' </summary>
        Public Function AFTAPISetAirValveValue(JunctionTag As Integer, AirValveParameter As APIParamJunctionAirValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetAirValveValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionAirValveInput).ParameterInfos(AirValveParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Area change setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetAreaChangeValue(JunctionTag As Integer, AreaChangeParameter As APIParamJunctionAreaChangeInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetAreaChangeValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionAreaChangeInput).ParameterInfos(AreaChangeParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Assigned flow setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetAssignedFlowValue(JunctionTag As Integer, AssignedFlowParameter As APIParamJunctionAssignedFlowInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetAssignedFlowValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionAssignedFlowInput).ParameterInfos(AssignedFlowParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Assigned pressure setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetAssignedPressureValue(JunctionTag As Integer, AssignedPressureParameter As APIParamJunctionAssignedPressureInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetAssignedPressureValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionAssignedPressureInput).ParameterInfos(AssignedPressureParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Branch setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetBranchValue(JunctionTag As Integer, BranchParameter As APIParamJunctionBranchInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetBranchValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionBranchInput).ParameterInfos(BranchParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Check valve setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetCheckValveValue(JunctionTag As Integer, CheckValveParameter As APIParamJunctionCheckValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetCheckValveValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionCheckValveInput).ParameterInfos(CheckValveParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Control valve setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetControlValveValue(JunctionTag As Integer, ControlValveParameter As APIParamJunctionControlValveInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetControlValveValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionControlValveInput).ParameterInfos(ControlValveParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Elbow setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetElbowValue(JunctionTag As Integer, ElbowParameter As APIParamJunctionElbowInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetElbowValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionElbowInput).ParameterInfos(ElbowParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Gas accumulator setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetGasAccumulatorValue(JunctionTag As Integer, GasAccumulatorParameter As APIParamJunctionGasAccumulatorInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetGasAccumulatorValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionGasAccumulatorInput).ParameterInfos(GasAccumulatorParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' General component setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetGeneralComponentValue(JunctionTag As Integer, GeneralComponentParameter As APIParamJunctionGeneralComponentInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetGeneralComponentValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionGeneralComponentInput).ParameterInfos(GeneralComponentParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Heat exchanger setter, built the same way.
        ''' </summary>
        Public Function AFTAPISetHeatExchangerValue(JunctionTag As Integer, HeatExchangerParameter As APIParamJunctionHeatExchangerInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetHeatExchangerValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionHeatExchangerInput).ParameterInfos(HeatExchangerParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

        ''' <summary>
        ''' Liquid accumulator setter. Like every setter here, it copies UnitFamily and BackingType
        ''' from the metadata before delegating.
        ''' </summary>
        Public Function AFTAPISetLiquidAccumulatorValue(JunctionTag As Integer, LiquidAccumulatorParameter As APIParamJunctionLiquidAccumulatorInput, UserValueString As String, Optional Units As String = "") As String Implements IAFTAPI.AFTAPISetLiquidAccumulatorValue
            Dim paramInfo As APIParamInfoExt = APIParamObjInfos(APIParamObj.JunctionLiquidAccumulatorInput).ParameterInfos(LiquidAccumulatorParameter)
            Dim SetInfo As New FileIO_Mod.APISetInfo(JunctionTag, paramInfo.EquivalentInternalId, _
                                                     SetType.SetEqualTo, UserValueString, Units)
            SetInfo.ParamInfo.UnitFamily = paramInfo.UnitFamily
            SetInfo.ParamInfo.StrongDataType = paramInfo.BackingType
            Return SetValueAndBuildReturnString(SetInfo)
        End Function

    End Class

End Module
