' Answers API "get" requests by reading model values and wrapping them in an XML reply. There are
' three kinds of request: steady output values, transient output values at one time step or as
' max/min, and input values for pipes and many junction types. Each public input getter looks up
' its parameter's metadata, builds an APIGetInfo and passes it to
' GetInputValueAndBuildReturnString. The transient path runs
' GetTransientOutputValueAndBuildReturnString, which validates the request, calls
' GetTransientParameterValueFromOutput to fill the parameter fields, and then writes the shared
' ReturnXML writer. Most problems are reported by setting the parameter's fields to "ERR" with a
' message rather than by throwing; only unsupported output groups raise NotImplementedException.
Imports EGIS.ShapeFileLib
Imports System.Data.OleDb
Imports System.ServiceModel
Imports DevExpress.XtraEditors

Partial Module AFTAPI

    Partial Public Class AFTAPIService

        Implements IAFTAPI

        ''' <summary>
        ''' Resolves one steady output parameter for one object. It finds the parameter definition
        ''' table for the group and sizes a result array to cover the object's index. It checks
        ''' display status and units, then has a group-specific getter fill either a string array
        ''' (text-only parameters) or a double array (numeric ones). Finally it copies the entry at
        ''' the object's index into ParamInfo.Value and sets DataType to match.
        ''' </summary>
        Private Sub GetParameterValueFromOutput(ByVal OutputEnum As Integer, ByVal GetInfo As FileIO_Mod.APIGetInfo)
            Dim ParamInfo As FileIO_Mod.APIParameterInfo
            Dim ObjInfo As FileIO_Mod.APIObjectInfo
            ParamInfo = GetInfo.ParamInfo
            ObjInfo = GetInfo.ObjectInfo

            Dim ObjMaxIndex, ObjIndex As Integer
            ' Two-slot array; only element 1 is written below, and it carries the object's real
            ' index to the summary-group getters.
            Dim PumpSumText(1) As Integer
            Dim OutputParamData() As OutputParameter = Nothing
            ' The table returned here is indexed by OutputParamEquivalentID for the unit type,
            ' text-only flag, display status and control name.
            OutputParamData = GetOutputParamGroupFromGroupNumber(ParamInfo.OutputGroup)
            Dim vals() As Double
            Dim values() As String
            Dim FmUnitType As Integer
            Dim Units As String
            Dim IsTextOnlyOutput, ParamNotDisplayed As Boolean

            ' An empty table means the group has no definitions, which is treated as unsupported
            ' rather than reported in ParamInfo.
            If OutputParamData.Length = 0 Then
                Throw New System.NotImplementedException
            End If

            ' Pipes and junctions size the result arrays to the full object range so the getter
            ' can write at the object's own index; every other group uses a single slot.
            Select Case ParamInfo.OutputGroup
                Case OutputParamGroupEnum.paramGroupPipe
                    ObjMaxIndex = MaxPipeIndex
                    ObjIndex = ObjInfo.Index
                Case OutputParamGroupEnum.paramGroupJct
                    ' For junctions the table fetched above is replaced by JctOutputParams before
                    ' any lookup.
                    OutputParamData = JctOutputParams
                    ObjMaxIndex = MaxJctIndex
                    ObjIndex = ObjInfo.Index
                Case Else
                    ObjMaxIndex = 1
                    ObjIndex = 1
                    ' Summary groups get a one-object list instead of a full-range array. For
                    ' example, a pump at index 7 gives PumpSumText(1)=7 with
                    ' ObjMaxIndex=ObjIndex=1, so the value is later read from slot 1 and not slot
                    ' 7.
                    PumpSumText(ObjMaxIndex) = ObjInfo.Index
            End Select
            ' ReDim gives indices 0..ObjMaxIndex, which keeps vals(ObjIndex) and values(ObjIndex)
            ' in range for every ObjIndex chosen above.
            ReDim vals(ObjMaxIndex)
            ReDim values(ObjMaxIndex)

            ' An OutputParamEquivalentID outside the table's bounds raises
            ' IndexOutOfRangeException here, before any error field is set.
            FmUnitType = OutputParamData(ParamInfo.OutputParamEquivalentID).UnitType
            IsTextOnlyOutput = OutputParamData(ParamInfo.OutputParamEquivalentID).TextOnlyOutput
            ' A DisplayStatus of -1 marks the parameter as unavailable; all four result fields
            ' become error values and no value is fetched.
            ParamNotDisplayed = OutputParamData(ParamInfo.OutputParamEquivalentID).DisplayStatus = -1
            If ParamNotDisplayed Then
                ParamInfo.ParamError = "The specified parameter is not available in the current application, or in the current application context"
                ParamInfo.DataType = "ERR"
                ParamInfo.Value = "ERR"
                ParamInfo.ReturnUnits = "ERR"
            Else
                'Check validity of Units 
                If (FmUnitType = -1) Or IsTextOnlyOutput Then
                    'Units not used by parameter
                    If Not String.IsNullOrEmpty(ParamInfo.ReturnUnits) Then
                        ' The caller's units are overwritten with "None" below, but this message
                        ' stays in ParamError even though a value is still returned.
                        ParamInfo.ParamError = "The given parameter does not use units. The parameter cannot be expressed in the given units, so the given units will be discarded."
                    End If
                    ParamInfo.ReturnUnits = "None"

                Else

                    ' PreferredUnits is indexed by the unit type and used only when the caller
                    ' gave no units.
                    Units = ParameterData.PreferredUnits(FmUnitType)

                    'Default to preferred units if not specified or empty string
                    ParamInfo.ReturnUnits = If(String.IsNullOrEmpty(ParamInfo.ReturnUnits), Units, ParamInfo.ReturnUnits)

                    ' The requested or defaulted units must belong to the parameter's unit family.
                    ' If they don't, the method leaves before the name is set and before any value
                    ' is read.
                    If Not IsUnitsInFamily(FmUnitType, ParamInfo.ReturnUnits) Then
                        ParamInfo.ParamError = "The specified unit is not compatible"
                        ParamInfo.DataType = "ERR"
                        ParamInfo.Value = "ERR"
                        ParamInfo.ReturnUnits = "ERR"
                        Exit Sub
                    End If
                End If

                'Get the Output parameter Name
                ParamInfo.Name = OutputParamData(ParamInfo.OutputParamEquivalentID).OutputCtrlName

                ' Text-only parameters come back as strings. The Slurry and Forces cases call
                ' nothing, so values(ObjIndex) is still Nothing when it is copied to Value.
                If IsTextOnlyOutput Then
                    Select Case ParamInfo.OutputGroup
                        Case OutputParamGroupEnum.paramGroupPipe
                            ' Pipe and junction getters receive the object's real index and fill
                            ' that slot of the array sized above.
                            GetPipeInputVars(values, ParamInfo.OutputParamEquivalentID, ObjIndex, 0, -1)
                        Case OutputParamGroupEnum.paramGroupPipeHT
                            GetPipeHTInputVars(values, ParamInfo.OutputParamEquivalentID, ObjIndex)
                        Case OutputParamGroupEnum.paramGroupSlurry
                        Case OutputParamGroupEnum.paramGroupJct
                            GetJctInputVars(values, ParamInfo.OutputParamEquivalentID, ObjIndex, -1, 0)
                        Case OutputParamGroupEnum.paramGroupPmpSmry
                            ' Summary getters receive the one-entry PumpSumText list and a count
                            ' of 1, and write their result into slot 1.
                            GetPumpSumTextOnlyVars(ObjMaxIndex, PumpSumText, values, ParamInfo.OutputParamEquivalentID, ObjMaxIndex)
                        Case OutputParamGroupEnum.paramGroupHexSmry
                            GetHexSumTextOnlyVars(ObjMaxIndex, PumpSumText, values, ParamInfo.OutputParamEquivalentID, ObjMaxIndex)
                        Case OutputParamGroupEnum.paramGroupValveSmry
                            GetValveSumTextOnlyVars(ObjMaxIndex, PumpSumText, values, ParamInfo.OutputParamEquivalentID, ObjMaxIndex, -1, 0)
                        Case OutputParamGroupEnum.paramGroupTankSmry
                            GetTankSumTextOnlyVars(ObjMaxIndex, PumpSumText, values, ParamInfo.OutputParamEquivalentID, ObjMaxIndex)
                        Case OutputParamGroupEnum.paramGroupForces
                        Case Else
                            Throw New System.NotImplementedException
                    End Select
                    ' For summary groups ObjIndex is 1, matching the slot the summary getters
                    ' fill.
                    ParamInfo.Value = values(ObjIndex)
                    ParamInfo.DataType = "String"

                Else
                    Select Case ParamInfo.OutputGroup
                        Case OutputParamGroupEnum.paramGroupPipe
                            ' Numeric getters are handed the resolved ReturnUnits, so the value
                            ' written into vals is tied to those units.
                            GetPipeOutputVars(vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjIndex, False, True, -1, False)
                        Case OutputParamGroupEnum.paramGroupPipeHT
                            GetPipeHTOutputVars(vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjIndex, False, True)
                        Case OutputParamGroupEnum.paramGroupSlurry
                        ' Junction output values are read at the junction's real index, the same
                        ' way pipe values are.
                        Case OutputParamGroupEnum.paramGroupJct
                            GetJctOutputVars(vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjIndex, True, -1, False, 3, True)
                        Case OutputParamGroupEnum.paramGroupPmpSmry
                            GetPumpSumOutputVars(ObjMaxIndex, PumpSumText, vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjMaxIndex, False, True, -1, False)
                        Case OutputParamGroupEnum.paramGroupHexSmry
                            GetHexSumOutputVars(ObjMaxIndex, PumpSumText, vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjMaxIndex, True, -1, False)
                        Case OutputParamGroupEnum.paramGroupValveSmry
                            GetValveSumOutputVars(ObjMaxIndex, PumpSumText, vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjMaxIndex, True, -1, False)
                        Case OutputParamGroupEnum.paramGroupTankSmry
                            GetTankSumOutputVars(ObjMaxIndex, PumpSumText, vals, ParamInfo.OutputParamEquivalentID, ParamInfo.ReturnUnits, ObjMaxIndex, True, -1, False)
                        Case OutputParamGroupEnum.paramGroupForces
                        Case Else
                            Throw New System.NotImplementedException
                    End Select
                    ' CSng narrows the double before formatting, so the text has single-precision
                    ' digits, matching the "Single" data type reported next.
                    ParamInfo.Value = CSng(vals(ObjIndex)).ToString
                    ParamInfo.DataType = "Single"
                End If
            End If
        End Sub

#Region "API Support Functions - Transient Output"

        ''' <summary>
        ''' Serves a transient output request, either at one time step or as max/min (MaxMin True).
        ''' It loads the object, then runs checks for existence, presence of output, time-step range
        ''' and junction type. The value is fetched only if none of them failed. The reply is always
        ''' built, so errors also come back as XML.
        ''' </summary>
        Private Function GetTransientOutputValueAndBuildReturnString(Of T)(ByVal GetInfo As FileIO_Mod.APIGetInfo, ByVal OutputParam As T, ByVal MaxMin As Boolean) As String
            Dim ObjectTypeMismatch As Boolean
            ' ObjectTypeMismatch works as a general failure flag for any of the checks below, not
            ' only for type mismatches.
            ObjectTypeMismatch = False

            ' Log API Usage
            elMod.FeatureStartAndStop("API", "Get")

            ' Pull up object data
            APIGetObjectData(GetInfo.ObjectInfo)

            'check for existing object
            If GetInfo.ObjectInfo.Index = -1 Then
                ' An index of -1 after APIGetObjectData means no object with the given tag was
                ' found.
                GetInfo.ParamInfo.ParamError = "Parameter cannot be read - given object does not exist."
                GetInfo.ParamInfo.DataType = "ERR"
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
                ObjectTypeMismatch = True
            End If

            ' An IsThereOutput of 0 means no results are loaded; this check is skipped when the
            ' object lookup already failed, so the first message is kept.
            If (OutputData.IsThereOutput = 0) And Not ObjectTypeMismatch Then
                GetInfo.ParamInfo.ParamError = "No output exists - Cannot get " & GetInfo.ParamInfo.Name
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
                ObjectTypeMismatch = True
            End If

            'check for valid time step
            If Not MaxMin Then
                ' The valid range is 1 to TotalTimeSteps inclusive; with 500 steps, 0 and 501 are
                ' rejected. The check does not look at earlier failures, so its message replaces
                ' any earlier one. Max/min requests skip it because their path never reads
                ' TimeStep.
                If (GetInfo.ParamInfo.TimeStep < 1) Or (GetInfo.ParamInfo.TimeStep > TransientControl.TotalTimeSteps) Then
                    GetInfo.ParamInfo.ParamError = "Parameter cannot be read - given Time Step is out of range."
                    GetInfo.ParamInfo.DataType = "ERR"
                    GetInfo.ParamInfo.Value = "ERR"
                    GetInfo.ParamInfo.ReturnUnits = "ERR"
                    ObjectTypeMismatch = True
                End If
            End If

            'Check object type versus jct type if object is Junction
            If Not ObjectTypeMismatch And (GetInfo.ObjectInfo.Type = ObjectType.Junction) Then
                'Check and return object type
                ObjectTypeMismatch = JctTypeMisMatch(GetInfo.ObjectInfo, GetInfo.ParamInfo)
            End If


            'Get Value and Build result output if no error encountered.
            If Not ObjectTypeMismatch Then

                ' The output group is passed as the first argument. That method does its own
                ' display, unit and file checks and reports failures through the same ParamInfo
                ' fields.
                GetTransientParameterValueFromOutput(GetInfo.ParamInfo.OutputGroup, GetInfo, MaxMin)

            End If

            ' All right, phew, done with the data verification and what-not. 
            ' Let's all take a breath and start putting the output together -- output, output, output! 

            ' Create a New ReturnXML -- This is the string  that will go back to the caller.
            ReturnXML = New FileIO_Mod.XMLStringWriter

            ' Now we build the output. The structure of the XML output file is as follows: 
            ' <Result>
            ' 		<version> 1.0
            ' 		<Get>                                   
            ' 			<object> ...
            ' 			<parameter> ...
            '           <error> ...
            '       </Get>
            ' </Result>
            ' Begin with: 
            ' <Result>
            ' 		<version> 1.0
            '			<Get>
            ReturnXML.BeginElement("Result", True)
            ' The version element is a fixed "1.0" and comes right after the opening Result
            ' element, ahead of the Get block.
            ReturnXML.AddFullElement("version", "1.0")
            ReturnXML.BeginElement("Get", True)

            ' Next put in the <object> block
            If MaxMin Then
                ' Max/min replies use the general object block; single time-step replies use the
                ' transient variant.
                BuildObjectXML(GetInfo.ObjectInfo)

            Else
                BuildTransientObjectXML(GetInfo.ObjectInfo)
            End If
            ' Now comes the parameter. 
            If MaxMin Then
                ' The parameter block matches the request kind, using the max/min builder when
                ' MaxMin is True.
                BuildMaxMinParameterXML(GetInfo.ParamInfo, True)

            Else
                ' Single time-step replies use the ordinary parameter builder.
                BuildParameterXML(GetInfo.ParamInfo, True)
            End If

            ' finally, the errors
            If GetInfo.ObjectInfo.ObjError <> "None" Then
                ' Only one error element is written. An object error other than "None" takes
                ' precedence over any parameter error.
                ReturnXML.AddFullElement("error", GetInfo.ObjectInfo.ObjError)
            Else
                ' When there is no object error, ParamError is reported, even if it is empty or
                ' unset.
                ReturnXML.AddFullElement("error", GetInfo.ParamInfo.ParamError)
            End If
            ' Phew -- done!
            ' Close all open elements
            ReturnXML.CloseAllOpenedElements()

            'Return the required XML string
            Return ReturnXML.ToString()

        End Function

        ''' <summary>
        ''' Fills ParamInfo for a transient request. The display and unit checks match
        ''' GetParameterValueFromOutput; the value then comes from the transient output file instead
        ''' of the steady arrays. The file's open state on entry is restored on every path after it
        ''' is opened, so the method can run whether or not a caller already holds the file open.
        ''' </summary>
        Private Sub GetTransientParameterValueFromOutput(ByVal OutputEnum As Integer, ByVal GetInfo As FileIO_Mod.APIGetInfo, ByVal MaxMin As Boolean)
            Dim ParamInfo As FileIO_Mod.APIParameterInfo
            Dim ObjInfo As FileIO_Mod.APIObjectInfo
            ParamInfo = GetInfo.ParamInfo
            ObjInfo = GetInfo.ObjectInfo

            Dim ObjMaxIndex, ObjIndex As Integer
            ' Declared as in the steady version, but nothing in this method reads or writes it.
            Dim PumpSumText(1) As Integer
            Dim OutputParamData() As OutputParameter = Nothing
            OutputParamData = GetOutputParamGroupFromGroupNumber(ParamInfo.OutputGroup)

            ' A group with no parameter definitions is unsupported and throws instead of producing
            ' an "ERR" result.
            If OutputParamData.Length = 0 Then
                Throw New System.NotImplementedException
            End If

            Dim FmUnitType As Integer = OutputParamData(ParamInfo.OutputParamEquivalentID).UnitType
            Dim IsTextOnlyOutput As Boolean = OutputParamData(ParamInfo.OutputParamEquivalentID).TextOnlyOutput
            ' A DisplayStatus of -1 hides the parameter; the error fields are set and neither the
            ' file nor the unit check is touched.
            Dim ParamNotDisplayed As Boolean = OutputParamData(ParamInfo.OutputParamEquivalentID).DisplayStatus = -1
            If ParamNotDisplayed Then
                ParamInfo.ParamError = "The specified parameter is not available in the current application, or in the current application context"
                ParamInfo.DataType = "ERR"
                ParamInfo.Value = "ERR"
                ParamInfo.ReturnUnits = "ERR"
            Else
                'Check validity of Units 
                If (FmUnitType = -1) Or IsTextOnlyOutput Then
                    'Units not used by parameter
                    If Not String.IsNullOrEmpty(ParamInfo.ReturnUnits) Then
                        ' As in the steady path, the units message is kept while ReturnUnits
                        ' becomes "None" and the lookup goes on.
                        ParamInfo.ParamError = "The given parameter does not use units. The parameter cannot be expressed in the given units, so the given units will be discarded."
                    End If
                    ParamInfo.ReturnUnits = "None"

                Else

                    ' The preferred units for this unit type become the default when the caller
                    ' left ReturnUnits empty.
                    Dim Units As String = ParameterData.PreferredUnits(FmUnitType)

                    'Default to preferred units if not specified or empty string
                    ParamInfo.ReturnUnits = If(String.IsNullOrEmpty(ParamInfo.ReturnUnits), Units, ParamInfo.ReturnUnits)

                    ' Incompatible units stop the method before the file is opened, so no close is
                    ' needed on this exit.
                    If Not IsUnitsInFamily(FmUnitType, ParamInfo.ReturnUnits) Then
                        ParamInfo.ParamError = "The specified unit is not compatible"
                        ParamInfo.DataType = "ERR"
                        ParamInfo.Value = "ERR"
                        ParamInfo.ReturnUnits = "ERR"
                        Exit Sub
                    End If
                End If

                'Get the Output parameter Name
                ParamInfo.Name = OutputParamData(ParamInfo.OutputParamEquivalentID).OutputCtrlName

                'Open the transient output file if it is not open yet
                Dim FileWasOpen As Boolean = TransOutFile.FileIsOpen
                ' The file is opened only when it is not already open, and FileWasOpen records
                ' which case applied so the close calls below can restore it.
                If Not FileWasOpen Then
                    TransOutFile.OpenFile(False, -1, False, False)
                End If

                ' The tag is always looked up under the pipe object type, whatever the object's
                ' type. A result below 1 means the file holds no record for that tag.
                Dim FileIndex As Integer = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, GetInfo.ObjectInfo.Tag, 0)
                If FileIndex < 1 Then
                    ParamInfo.ParamError = "The given object could not be read from the Output File (File Index out of range)."
                    ParamInfo.DataType = "ERR"
                    ParamInfo.Value = "ERR"
                    ParamInfo.ReturnUnits = "ERR"
                    ' The file is closed only if this method opened it, so a caller that had it
                    ' open keeps it open.
                    If Not FileWasOpen Then
                        TransOutFile.CloseFile(False)
                    End If
                Else
                    ' For max/min, text-only parameters are rejected because they have no numeric
                    ' extremes to report.
                    If MaxMin Then
                        If IsTextOnlyOutput Then
                            ParamInfo.ParamError = "The given parameter is incompatible with Max/Min Transient Output."
                            ParamInfo.DataType = "ERR"
                            ParamInfo.Value = "ERR"
                            ParamInfo.ReturnUnits = "ERR"
                            ' Exit Sub skips the shared close further down, so the file must be
                            ' closed here first.
                            If Not FileWasOpen Then
                                TransOutFile.CloseFile(False)
                            End If
                            Exit Sub
                        End If
                    Else
                        If IsTextOnlyOutput Then
                            ' A text-only transient value is the pipe's name, looked up by the
                            ' object's in-memory index rather than by its file index.
                            ParamInfo.Value = PipeObj(GetInfo.ObjectInfo.Index).Name
                        Else
                            ' The value is read for one pipe section at the requested time step,
                            ' in the resolved ReturnUnits, and then turned into text with CStr.
                            ParamInfo.Value = CStr(TransOutFile.GetSinglePipeTransWHValue(GetInfo.ParamInfo.OutputParamEquivalentID, GetInfo.ObjectInfo.Tag, GetInfo.ObjectInfo.PipeSection, 0, GetInfo.ParamInfo.TimeStep, ParamInfo.ReturnUnits, False))
                        End If
                    End If
                    ' Same rule as above: the file is closed only when this call opened it.
                    If Not FileWasOpen Then
                        TransOutFile.CloseFile(False)
                    End If
                End If
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Maps the public pipe-parameter enum to its metadata, builds the request from the tag,
        ''' internal change code and optional units, and hands it to the shared input routine.
        ''' </summary>
        Public Function AFTAPIGetPipeInputValue(ByVal PipeTag As Integer, ByVal PipeParameter As AFTAPIParameters.APIParamPipeInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeInputValue
            ' The table for the pipe-input object kind is indexed by the caller's enum value,
            ' which gives the internal id and the unit family.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.PipeInput).ParameterInfos(PipeParameter)
            ' EquivalentInternalId is cast to ChangeCodeEnum, so the public enum reaches the
            ' internal code only through this table.
            Dim GetInfo As New FileIO_Mod.APIGetInfo(PipeTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            ' The pipe getter sets the object type explicitly; the junction getters below leave it
            ' as the constructor set it.
            GetInfo.ObjectInfo.Type = ObjectType.Pipe
            ' The unit family is copied onto the request so the shared input routine has it when
            ' handling the requested units.
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Follows the pipe getter but uses the junction-common table and does not set the object
        ''' type.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonInputValue(ByVal JunctionTag As Integer, ByVal JunctionCommonParameter As AFTAPIParameters.APIParamJunctionCommonInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetJunctionCommonInputValue
            ' Parameters shared by all junction kinds are looked up in their own table, separate
            ' from the type-specific tables used below.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionCommonInput).ParameterInfos(JunctionCommonParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        ''' <summary>
        ''' Every junction-specific getter from here on has the same steps and differs only in which
        ''' AFTAPIParameters table is indexed by its enum.
        ''' </summary>
        Public Function AFTAPIGetAirValveInputValue(ByVal JunctionTag As Integer, ByVal AirValveParameter As AFTAPIParameters.APIParamJunctionAirValveInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetAirValveInputValue
            ' The air-valve table supplies the internal id and unit family for the chosen
            ' air-valve parameter.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionAirValveInput).ParameterInfos(AirValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetAreaChangeInputValue(ByVal JunctionTag As Integer, ByVal AreaChangeParameter As AFTAPIParameters.APIParamJunctionAreaChangeInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetAreaChangeInputValue
            ' Area-change parameters resolve through their own table; passing an enum value from a
            ' different junction kind would index the wrong entry.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionAreaChangeInput).ParameterInfos(AreaChangeParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetAssignedFlowInputValue(ByVal JunctionTag As Integer, ByVal AssignedFlowParameter As AFTAPIParameters.APIParamJunctionAssignedFlowInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetAssignedFlowInputValue
            ' The assigned-flow table provides the internal change code that reaches
            ' GetInputValueAndBuildReturnString.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionAssignedFlowInput).ParameterInfos(AssignedFlowParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetAssignedPressureInputValue(ByVal JunctionTag As Integer, ByVal AssignedPressureParameter As AFTAPIParameters.APIParamJunctionAssignedPressureInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetAssignedPressureInputValue
            ' Assigned-pressure parameters map through their own table in the same way.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionAssignedPressureInput).ParameterInfos(AssignedPressureParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetBranchInputValue(ByVal JunctionTag As Integer, ByVal BranchParameter As AFTAPIParameters.APIParamJunctionBranchInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetBranchInputValue
            ' The branch table supplies the metadata; the tag alone identifies the junction.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionBranchInput).ParameterInfos(BranchParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetCheckValveInputValue(ByVal JunctionTag As Integer, ByVal CheckValveParameter As AFTAPIParameters.APIParamJunctionCheckValveInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetCheckValveInputValue
            ' The check-valve parameter enum indexes the check-valve table.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionCheckValveInput).ParameterInfos(CheckValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetControlValveInputValue(ByVal JunctionTag As Integer, ByVal ControlValveParameter As AFTAPIParameters.APIParamJunctionControlValveInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetControlValveInputValue
            ' The control-valve table gives the internal id and unit family for the requested
            ' parameter.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionControlValveInput).ParameterInfos(ControlValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetElbowInputValue(ByVal JunctionTag As Integer, ByVal ElbowParameter As AFTAPIParameters.APIParamJunctionElbowInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetElbowInputValue
            ' Elbow parameters resolve through the elbow table.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionElbowInput).ParameterInfos(ElbowParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetGasAccumulatorInputValue(ByVal JunctionTag As Integer, ByVal GasAccumulatorParameter As AFTAPIParameters.APIParamJunctionGasAccumulatorInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetGasAccumulatorInputValue
            ' The gas-accumulator table supplies the metadata for this request.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionGasAccumulatorInput).ParameterInfos(GasAccumulatorParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetGeneralComponentInputValue(ByVal JunctionTag As Integer, ByVal GeneralComponentParameter As AFTAPIParameters.APIParamJunctionGeneralComponentInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetGeneralComponentInputValue
            ' General-component parameters resolve through their own table before the shared input
            ' routine runs.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionGeneralComponentInput).ParameterInfos(GeneralComponentParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetHeatExchangerInputValue(ByVal JunctionTag As Integer, ByVal HeatExchangerParameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetHeatExchangerInputValue
            ' Heat-exchanger input parameters use the heat-exchanger input table, separate from
            ' the heat-exchanger summary output group.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionHeatExchangerInput).ParameterInfos(HeatExchangerParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetLiquidAccumulatorInputValue(ByVal JunctionTag As Integer, ByVal LiquidAccumulatorParameter As AFTAPIParameters.APIParamJunctionLiquidAccumulatorInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetLiquidAccumulatorInputValue
            ' The liquid-accumulator table provides the internal id and unit family.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionLiquidAccumulatorInput).ParameterInfos(LiquidAccumulatorParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetOrificeInputValue(ByVal JunctionTag As Integer, ByVal OrificeParameter As AFTAPIParameters.APIParamJunctionOrificeInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetOrificeInputValue
            ' Orifice parameters map through the orifice table.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionOrificeInput).ParameterInfos(OrificeParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetPumpInputValue(ByVal JunctionTag As Integer, ByVal PumpParameter As AFTAPIParameters.APIParamJunctionPumpInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetPumpInputValue
            ' Pump input parameters come from the pump input table, separate from the pump summary
            ' output group.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionPumpInput).ParameterInfos(PumpParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetReliefValveInputValue(ByVal JunctionTag As Integer, ByVal ReliefValveParameter As AFTAPIParameters.APIParamJunctionReliefValveInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetReliefValveInputValue
            ' The relief-valve table supplies the internal code and unit family.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionReliefValveInput).ParameterInfos(ReliefValveParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

        Public Function AFTAPIGetScreenInputValue(ByVal JunctionTag As Integer, ByVal ScreenParameter As AFTAPIParameters.APIParamJunctionScreenInput, Optional ByVal Units As String = "") As String Implements IAFTAPI.AFTAPIGetScreenInputValue
            ' Screen parameters resolve through the screen table, like the other junction getters.
            Dim ParamInfoExt As AFTAPIParameters.APIParamInfoExt = AFTAPIParameters.APIParamObjInfos(AFTAPIParameters.APIParamObj.JunctionScreenInput).ParameterInfos(ScreenParameter)
            Dim GetInfo As New FileIO_Mod.APIGetInfo(JunctionTag, CType(ParamInfoExt.EquivalentInternalId, ChangeCodeEnum), Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfoExt.UnitFamily
            Return GetInputValueAndBuildReturnString(GetInfo)
        End Function

    End Class

End Module
