' Serves read-only requests for the output results of pipes, junctions and pipe force sets, and
' answers each one with an XML string instead of a typed value. Each public getter looks up the
' metadata of the requested parameter in APIParamObjInfos. It packs the object tag, output group,
' internal parameter id and requested units into an APIGetInfo and hands that to a shared helper.
' The helper checks that the object exists, that output exists and, for junctions, that the
' parameter matches the junction type, and only then reads the value. Every answer is written into
' the shared ReturnXML writer, which each call replaces, using a Result/version/Get layout with
' exactly one error element. Two lookup helpers turn fluid enum values and numeric error codes
' into display text.
Imports System.IO
Imports System.Xml
Imports RENVEVIA.RegionControls
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraVerticalGrid
Imports System.ServiceModel
Imports C1.C1Excel


Imports DevExpress.Diagram.Core
Imports DevExpress.Utils.Text
Imports DevExpress.XtraBars
Imports Northwoods.Go
Imports RENVEVIA.Utilities

Partial Module AFTAPI

    ''' <summary>
    ''' Provides a definition of RENVEVIA Arrow based on the AFTAPIResults class.  This interface
    ''' is used by both the API client and the API service.  The API client makes calls into RENVEVIA Arrow
    ''' through this interface.  When the API service calls into the interface, it does so
    ''' through a subroutine called "Invoke" which is a member of class AFTAPIRequest.
    ''' </summary>
    Partial Public Class AFTAPIService
        Implements AFTAPI.IAFTAPI

#Region "Utility Functions"

        ''' <summary>
        ''' Maps a standard fluid enum value to its display name with a single Select Case. Names
        ''' end in "(liquid)" or "(vapor)", and the pressure-specific entries add "@ 1 atm" or a
        ''' psia figure, e.g. Air250 gives "Air @ 250 psia (vapor)".
        ''' </summary>
        Private Function EnumToFluidName(Value As RENVEVIAStandardFluids) As String
            Dim sOut As String

            ' There is no Case Else, so any value not listed leaves sOut unassigned and the
            ' function returns Nothing. A new enum member needs its own Case here.
            Select Case Value
                Case RENVEVIAStandardFluids.Butene
                    sOut = "1-Butene (liquid)"
                Case RENVEVIAStandardFluids.Air1
                    sOut = "Air @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Air100
                    sOut = "Air @ 100 psia (vapor)"
                Case RENVEVIAStandardFluids.Air1000
                    sOut = "Air @ 1000 psia (vapor)"
                Case RENVEVIAStandardFluids.Air250
                    sOut = "Air @ 250 psia (vapor)"
                Case RENVEVIAStandardFluids.Air35
                    sOut = "Air @ 35 psia (vapor)"
                Case RENVEVIAStandardFluids.Air50
                    sOut = "Air @ 50 psia (vapor)"
                Case RENVEVIAStandardFluids.Air500
                    sOut = "Air @ 500 psia (vapor)"
                Case RENVEVIAStandardFluids.Ammonia
                    sOut = "Ammonia (liquid)"
                Case RENVEVIAStandardFluids.Ammonia1
                    sOut = "Ammonia @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Argon
                    sOut = "Argon (liquid)"
                Case RENVEVIAStandardFluids.Argon1
                    sOut = "Agon @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Benzene
                    sOut = "Benzene (liquid)"
                Case RENVEVIAStandardFluids.Bromine
                    sOut = "Bromine (liquid)"
                Case RENVEVIAStandardFluids.CarbonDioxide
                    sOut = "Carbon Dioxide (liquid)"
                Case RENVEVIAStandardFluids.CarbonDioxide1
                    sOut = "Carbon Dioxide @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.CarbonMonoxide
                    sOut = "Carbon Monoxide (liquid)"
                Case RENVEVIAStandardFluids.CarbonTetrachloride
                    sOut = "Carbon Tetrachloride (liquid)"
                Case RENVEVIAStandardFluids.Chlorine
                    sOut = "Chlorind (liquid)"
                Case RENVEVIAStandardFluids.Chloroform
                    sOut = "Chloroform (liquid)"
                Case RENVEVIAStandardFluids.DowthemA
                    sOut = "Dowthem A (liquid)"
                Case RENVEVIAStandardFluids.DowthemJ
                    sOut = "Dowthem J (liquid)"
                Case RENVEVIAStandardFluids.Ethane
                    sOut = "Ethane (liquid)"
                Case RENVEVIAStandardFluids.Ethanol
                    sOut = "Ethanol (liquid)"
                Case RENVEVIAStandardFluids.Ethylene
                    sOut = "Ethylene (liquid)"
                Case RENVEVIAStandardFluids.Fluorine
                    sOut = "Fluorine (liquid)"
                Case RENVEVIAStandardFluids.Helium
                    sOut = "Helium (liquid)"
                Case RENVEVIAStandardFluids.Helium1
                    sOut = "Helium @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Hydrazine
                    sOut = "Hydrazine (liquid)"
                Case RENVEVIAStandardFluids.Hydrogen
                    sOut = "Hydrogen (liquid)"
                Case RENVEVIAStandardFluids.Hydrogen1
                    sOut = "Hydrogen @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.HydrogenPeroxide
                    sOut = "Hydrogen Peroxide (liquid)"
                Case RENVEVIAStandardFluids.Iodine
                    sOut = "Iodine (liquid)"
                Case RENVEVIAStandardFluids.Methane
                    sOut = "Methane (liquid)"
                Case RENVEVIAStandardFluids.Methane1
                    sOut = "Methane @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Methanol
                    sOut = "Methanol (liquid)"
                Case RENVEVIAStandardFluids.MethylChloride
                    sOut = "Methyl Chloride (liquid)"
                Case RENVEVIAStandardFluids.MethyleneChloride
                    sOut = "MethyleneChloride (liquid)"
                Case RENVEVIAStandardFluids.Naphthalene
                    sOut = "Naphthalene (liquid)"
                Case RENVEVIAStandardFluids.nButanol
                    sOut = "n-Butanol (liquid)"
                Case RENVEVIAStandardFluids.NitricOxide
                    sOut = "Nitric Oxide (liquid)"
                Case RENVEVIAStandardFluids.Nitrogen
                    sOut = "Nitrogen (liquid)"
                Case RENVEVIAStandardFluids.Nitrogen1
                    sOut = "Nitrogen @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.NitrogenDioxide
                    sOut = "NitrogenDioxide (liquid)"
                Case RENVEVIAStandardFluids.NitrousOxide
                    sOut = "Nitrous Oxide (liquid)"
                Case RENVEVIAStandardFluids.nPropanol
                    sOut = "n-Propanol (liquid)"
                Case RENVEVIAStandardFluids.Oxygen
                    sOut = "Oxygen (liquid)"
                Case RENVEVIAStandardFluids.Oxygen1
                    sOut = "Oxygen @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.Propane
                    sOut = "Propane (liquid)"
                Case RENVEVIAStandardFluids.Propylene
                    sOut = "Propylene (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantEleven
                    sOut = "Refrigerant 11 (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantEleven1
                    sOut = "Refrigerant 11 @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.RefrigerantTwelve
                    sOut = "Refrigerant 12 (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantTwelve1
                    sOut = "Refrigerant 12 @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.RefrigerantThirteen
                    sOut = "Refrigerant 13 (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantThirteen1
                    sOut = "Refrigerant 13 @ 1 atm (vapor)"
                Case RENVEVIAStandardFluids.RefrigerantTwentyOne
                    sOut = "Refrigerant 21 (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantTwentyTwo
                    sOut = "Refrigerant 22 (liquid)"
                Case RENVEVIAStandardFluids.RefrigerantTwentyTwo1
                    sOut = "Refrigerant 22 @ 1 atm (vapor)"
                ' The Steam entries follow a different pattern from the rest: plain Steam is
                ' labelled a saturated vapor, while the pressure variants carry only the psia
                ' figure and no phase suffix.
                Case RENVEVIAStandardFluids.Steam
                    sOut = "Steam (saturated vapor)"
                Case RENVEVIAStandardFluids.Steam100
                    sOut = "Steam @ 100 psia"
                Case RENVEVIAStandardFluids.Steam1000
                    sOut = "Steam @ 1000 psia"
                Case RENVEVIAStandardFluids.Steam2000
                    sOut = "Steam @ 2000 psia"
                Case RENVEVIAStandardFluids.Steam250
                    sOut = "Steam @ 250 psia"
                Case RENVEVIAStandardFluids.Steam50
                    sOut = "Steam @ 50 psia"
                Case RENVEVIAStandardFluids.Steam500
                    sOut = "Steam @ 500 psia"
                Case RENVEVIAStandardFluids.Steam750
                    sOut = "Steam @ 750 psia"
                Case RENVEVIAStandardFluids.SulfurDioxide
                    sOut = "Sulfur Dioxide (liquid)"
                Case RENVEVIAStandardFluids.SulfurTrioxide
                    sOut = "Sulfur Trioxide (liquid)"
                Case RENVEVIAStandardFluids.Toluene
                    sOut = "Toluene (liquid)"
                Case RENVEVIAStandardFluids.Water
                    sOut = "Water (liquid)"
            End Select

            Return sOut

        End Function

#End Region
        ' ================================================================================================================== '
#Region "Get Methods"
        ' ================================================================================================================== '

        Private Function ErrEnumToStr(Err As Integer)

            ' Maps the numeric codes 1 through 7 to messages about file paths, existing files,
            ' write protection, locks, files in use, unsaved models and a general error, e.g. code
            ' 4 yields "Error: File locked".
            Dim sOut As String

            Select Case Err
                Case 1
                    sOut = "Invalid file path"
                Case 2
                    sOut = "File with specified name and location already exists"
                Case 3
                    sOut = "File is write-protected"
                Case 4
                    sOut = "File locked"
                Case 5
                    sOut = "File is in use"
                Case 6
                    sOut = "The current model is not saved"
                Case 7
                    sOut = "An error occurred"
            End Select

            ' Every result is prefixed with "Error: ". A code outside 1 to 7 leaves sOut as
            ' Nothing, and concatenating Nothing in Visual Basic adds an empty string, so the
            ' result is just "Error: ".
            Return "Error: " & sOut
        End Function
        ''' <summary>
        ''' Returns the sequence from MessageManager.GetAllMessages exactly as given, in its order.
        ''' Unlike the getters below, it does no filtering and no XML wrapping.
        ''' </summary>
        Public Function AFTAPIGetAllMessages() As IEnumerable(Of String) Implements IAFTAPI.AFTAPIGetAllMessages
            ' No copy is made here; the caller receives whatever enumerable MessageManager hands
            ' back.
            Dim MessagesInOrder = MessageManager.GetAllMessages()
            Return MessagesInOrder
        End Function

        ''' <summary>
        ''' Retrieve the pipe tags associated with a junction.
        ''' </summary>
        Public Function AFTAPIGetPipeTagsForJunction(JunctionTag As Integer, Direction As Integer) As String Implements IAFTAPI.AFTAPIGetPipeTagsForJunction

            'Create a new APIGetInfo for saving data temporarly, and setting needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupJct, JunctionTag, -1, "None")

            'Find the junction index if it exists
            APIGetObjectData(GetInfo.ObjectInfo)

            ' An index of -1 left by APIGetObjectData marks a missing junction. All three result
            ' fields are then set to ERR, so the XML below still carries a complete parameter
            ' element.
            If GetInfo.ObjectInfo.Index = -1 Then
                'The Junction object does not exist
                GetInfo.ParamInfo.ParamError = "Parameter cannot be read - given object does not exist"
                GetInfo.ParamInfo.DataType = "ERR"
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
            Else
                Dim PipeList As New List(Of Integer)
                ' NumberOfPipes sets the loop bound. PipeIndexSigned is read with indices 1 to
                ' NumPipes, so it is 1-based, and a junction with no pipes skips the loop.
                Dim NumPipes As Integer = JctObj(GetInfo.ObjectInfo.Index).NumberOfPipes
                For PipeIndx As Integer = 1 To NumPipes
                    ' The sign of SPipeNum carries the pipe's direction relative to the junction,
                    ' and its absolute value is the index into PipeObj.
                    Dim SPipeNum As Integer = JctObj(GetInfo.ObjectInfo.Index).PipeIndexSigned(PipeIndx)
                    ' Direction filters by sign: the product is positive only when both values
                    ' share a sign, and 0 takes every pipe. For signed indices 3 and -7, Direction
                    ' 1 keeps only index 3, Direction -2 keeps only index 7, and 0 keeps both. The
                    ' list stores the pipe's Number, not its index.
                    If (SPipeNum * Direction > 0) OrElse (Direction = 0) Then PipeList.Add(PipeObj(Math.Abs(SPipeNum)).Number)
                Next

                GetInfo.ParamInfo.DataType = "Comma Separated Integer List"
                ' String.Join gives a result such as "12,15,20" in loop order. An empty list gives
                ' an empty string, which the check below then overwrites.
                GetInfo.ParamInfo.Value = $"{String.Join(",", PipeList)}"
                ' No matching pipe, including a junction with no pipes at all, is reported through
                ' ParamError. The joined value and the data type are replaced with ERR.
                If PipeList.Count = 0 Then
                    GetInfo.ParamInfo.ParamError = "There are no pipes with the given direction attached to this junction"
                    GetInfo.ParamInfo.DataType = "ERR"
                    GetInfo.ParamInfo.Value = "ERR"
                    GetInfo.ParamInfo.ReturnUnits = "ERR"
                End If
            End If

            'Build the XML string to return the results
            ReturnXML = New FileIO_Mod.XMLStringWriter
            ' The layout is Result, then version, then Get holding the object, parameter and error
            ' elements. It is the same shape GetOutputValueAndBuildReturnString builds, so both
            ' answers can be read the same way.
            ReturnXML.BeginElement("Result", True)
            ReturnXML.AddFullElement("version", "1.0")
            ReturnXML.BeginElement("Get", True)
            ' Both the missing-junction path and the success path reach this point, so the object
            ' element is always present.
            BuildObjectXML(GetInfo.ObjectInfo) 'Returns the XML of the Junction
            BuildParameterXML(GetInfo.ParamInfo, True)

            ' Only one error element is written. An ObjError other than "None" takes precedence;
            ' otherwise ParamError is written with whatever it holds, including when nothing
            ' failed.
            If Not GetInfo.ObjectInfo.ObjError = "None" Then
                'Object error
                ReturnXML.AddFullElement("error", GetInfo.ObjectInfo.ObjError)
            Else
                'Parameter error
                ReturnXML.AddFullElement("error", GetInfo.ParamInfo.ParamError)
            End If

            'Close all opened elements of XML
            ReturnXML.CloseAllOpenedElements()

            'Return the XMLStringWriter class converted to string
            Return ReturnXML.ToString()
        End Function

        ''' <summary>
        ''' Getter for steady pipe output. It looks up the parameter metadata by enum and delegates
        ''' to the shared helper. Units defaults to an empty string and is passed unchanged into
        ''' APIGetInfo.
        ''' </summary>
        Public Function AFTAPIGetPipeOutputValue(PipeTag As Integer, PipeParameter As APIParamPipeOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeOutputValue
            'Get the Parameter Information
            Dim PipeParamInfo = APIParamObjInfos(APIParamObj.PipeOutput).ParameterInfos(PipeParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Pipe, OutputParamGroupEnum.paramGroupPipe, PipeTag, PipeParamInfo.EquivalentInternalId, Units)
            ' UnitFamily comes from the parameter metadata, not from the caller, and is set on
            ' ParamInfo before the helper runs.
            GetInfo.ParamInfo.UnitFamily = PipeParamInfo.UnitFamily

            ' The helper receives EquivalentInternalId, the same id already given to the
            ' APIGetInfo constructor.
            Return GetOutputValueAndBuildReturnString(GetInfo, PipeParamInfo.EquivalentInternalId)

        End Function

        ''' <summary>
        ''' This function receives a pipe tag, pipe section, time step, and parameter data index and returns information about the requested parameter
        ''' </summary>
        ''' <param name="PipeTag">Unique pipe number identifier</param>
        ''' <param name="PipeSection">Section of the pipe, where (1 <= PipeSectionNum <= PipeObj(pipeIndex).SectionCount)</param>
        ''' <param name="TimeStep">Time step, where (1 <= TimeStep <= OutputData.TimeCount)</param>
        ''' <param name="PipeParameter">Requested parameter data index</param>
        ''' <param name="Units">Unit name (if applicable)</param>
        Public Function AFTAPIGetPipeTransientOutputValue(PipeTag As Integer, PipeSection As Integer, TimeStep As Integer, PipeParameter As APIParamPipeTransientOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeTransientOutputValue
            'Get the Parameter Information
            Dim PipeParamInfo = APIParamObjInfos(APIParamObj.PipeTransientOutput).ParameterInfos(PipeParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Pipe, OutputParamGroupEnum.paramGroupPipeTransient, PipeTag, PipeSection, TimeStep, PipeParamInfo.EquivalentInternalId, Units)
            ' PipeSection and TimeStep go into the longer APIGetInfo constructor, and this method
            ' does not check their ranges.
            GetInfo.ParamInfo.UnitFamily = PipeParamInfo.UnitFamily

            ' The final False is the only difference between this call and the one in
            ' AFTAPIGetPipeMaxMinTransientOutputValue, which passes True.
            Return GetTransientOutputValueAndBuildReturnString(GetInfo, PipeParamInfo.EquivalentInternalId, False)
        End Function

        ''' <summary>
        ''' Reads from the same transient parameter table but takes no section or time step. It uses
        ''' the shorter APIGetInfo constructor and passes True to the transient helper.
        ''' </summary>
        Public Function AFTAPIGetPipeMaxMinTransientOutputValue(PipeTag As Integer, PipeParameter As APIParamPipeTransientOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeMaxMinTransientOutputValue
            'Get the Parameter Information
            Dim PipeParamInfo = APIParamObjInfos(APIParamObj.PipeTransientOutput).ParameterInfos(PipeParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Pipe, OutputParamGroupEnum.paramGroupPipeTransient, PipeTag, PipeParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = PipeParamInfo.UnitFamily

            ' Shares the paramGroupPipeTransient group with the per-section getter; the True
            ' argument is the only other difference.
            Return GetTransientOutputValueAndBuildReturnString(GetInfo, PipeParamInfo.EquivalentInternalId, True)
        End Function

        ''' <summary>
        ''' Heat transfer output has its own metadata table and the paramGroupPipeHT output group.
        ''' Otherwise it follows the steady pipe getter step for step.
        ''' </summary>
        Public Function AFTAPIGetPipeHeatTransferOutputValue(PipeTag As Integer, PipeHTParameter As APIParamPipeHeatTransferOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeHeatTransferOutputValue
            'Get the Parameter Information
            Dim HTParamInfo = APIParamObjInfos(APIParamObj.PipeHeatTransferOutput).ParameterInfos(PipeHTParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Pipe, OutputParamGroupEnum.paramGroupPipeHT, PipeTag, HTParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = HTParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, HTParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Common junction parameters use paramGroupJct. Because the object type is Junction, the
        ''' helper also calls JctTypeMisMatch before reading the value.
        ''' </summary>
        Public Function AFTAPIGetJunctionCommonOutputValue(JunctionTag As Integer, JunctionCommonParameter As APIParamJunctionCommonOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetJunctionCommonOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.JunctionCommonOutput).ParameterInfos(JunctionCommonParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupJct, JunctionTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function
        ''' <summary>
        ''' ForceSetIndex is passed in the tag position and the object type is -1, not Pipe or
        ''' Junction. The helper therefore skips the junction type check, and finding the force set
        ''' is left to APIGetObjectData with that type.
        ''' </summary>
        Public Function AFTAPIGetPipeForcesOutputValue(ForceSetIndex As Integer, ForceParameter As APIParamPipeForcesOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeForcesOutputValue
            Dim ParamInfo = APIParamObjInfos(APIParamObj.PipeForcesOutput).ParameterInfos(ForceParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(-1, OutputParamGroupEnum.paramGroupForces, ForceSetIndex, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' The heat exchanger, pump, tank and valve getters differ only in their metadata table and
        ''' summary output group (paramGroupHexSmry here). Each uses ObjectType.Junction, so the
        ''' helper's junction type check runs for all of them.
        ''' </summary>
        Public Function AFTAPIGetHeatExchangerOutputValue(JunctionTag As Integer, HeatExchangerParameter As APIParamJunctionHeatExchangerOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetHeatExchangerOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.JunctionHeatExchangerOutput).ParameterInfos(HeatExchangerParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupHexSmry, JunctionTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Pump summary values come from paramGroupPmpSmry. The flow is otherwise identical to the
        ''' heat exchanger getter.
        ''' </summary>
        Public Function AFTAPIGetPumpOutputValue(JunctionTag As Integer, PumpParameter As APIParamJunctionPumpOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPumpOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.JunctionPumpOutput).ParameterInfos(PumpParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupPmpSmry, JunctionTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Slurry values belong to pipes, so ObjectType.Pipe is used with paramGroupSlurry and the
        ''' junction type check does not apply.
        ''' </summary>
        Public Function AFTAPIGetPipeSlurryOutputValue(PipeTag As Integer, SlurryParameter As APIParamPipeSlurryOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetPipeSlurryOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.PipeSlurryOutput).ParameterInfos(SlurryParameter)
            Dim GetInfo As New APIGetInfo(ObjectType.Pipe, OutputParamGroupEnum.paramGroupSlurry, PipeTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Tank summary values come from paramGroupTankSmry; the junction type check applies.
        ''' </summary>
        Public Function AFTAPIGetTankOutputValue(JunctionTag As Integer, TankParameter As APIParamJunctionTankOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetTankOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.JunctionTankOutput).ParameterInfos(TankParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupTankSmry, JunctionTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Valve summary values come from paramGroupValveSmry; the junction type check applies.
        ''' </summary>
        Public Function AFTAPIGetValveOutputValue(JunctionTag As Integer, ValveParameter As APIParamJunctionValveOutput, Optional Units As String = "") As String Implements IAFTAPI.AFTAPIGetValveOutputValue
            'Get the Parameter Information
            Dim ParamInfo = APIParamObjInfos(APIParamObj.JunctionValveOutput).ParameterInfos(ValveParameter)

            'Create a new APIGetInfo class, to save get data temporarly, and set needed variables
            Dim GetInfo As New APIGetInfo(ObjectType.Junction, OutputParamGroupEnum.paramGroupValveSmry, JunctionTag, ParamInfo.EquivalentInternalId, Units)
            GetInfo.ParamInfo.UnitFamily = ParamInfo.UnitFamily

            Return GetOutputValueAndBuildReturnString(GetInfo, ParamInfo.EquivalentInternalId)
        End Function

        ''' <summary>
        ''' Shared core of the non-transient getters. It runs three checks in order, each only if no
        ''' earlier one failed, then reads the value and wraps the result in XML. The first failure
        ''' decides the reported message, and after any failure GetParameterValueFromOutput is never
        ''' called.
        ''' </summary>
        Private Function GetOutputValueAndBuildReturnString(Of T)(GetInfo As APIGetInfo, OutputParam As T) As String
            'Starts a feature called "API Get"
            elMod.FeatureStartAndStop("API", "Get", Nothing, False, 0UI, "")
            'Initialize Variables
            Dim ErrorOccured As Boolean
            ' This flag is the only link between the checks below. Once it is set, each later
            ' check and the value read are skipped.
            ErrorOccured = False

            'Verify that the object exists
            APIGetObjectData(GetInfo.ObjectInfo) 'Finds the index of the object, if it exists

            ' A missing object stops every later step, and all three result fields become ERR.
            If GetInfo.ObjectInfo.Index = -1 Then
                'The given object does not exist
                GetInfo.ParamInfo.ParamError = "Parameter cannot be read - given object does not exist"
                GetInfo.ParamInfo.DataType = "ERR"
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
                ' Setting the flag here also keeps the no-output message below from overwriting
                ' the object-missing message.
                ErrorOccured = True
            End If

            'Verify that there is any output to get
            If OutputData.IsThereOutput = False AndAlso Not ErrorOccured Then
                'There is no output, return error string
                GetInfo.ParamInfo.ParamError = "No output exists - Cannot get " & GetInfo.ParamInfo.Name
                GetInfo.ParamInfo.Value = "ERR"
                GetInfo.ParamInfo.ReturnUnits = "ERR"
                ' When there is no output, Value and ReturnUnits become ERR and the message names
                ' the parameter: "No output exists - Cannot get " followed by ParamInfo.Name.
                ' DataType is not changed on this path.
                ErrorOccured = True
            End If

            ' Only junction requests get the type check. The Boolean returned by JctTypeMisMatch
            ' becomes the error flag, so it alone decides whether the value is read.
            If Not ErrorOccured And GetInfo.ObjectInfo.Type = ObjectType.Junction Then
                ' JctTypeMisMatch receives ObjectInfo and ParamInfo, so any error text it sets is
                ' reported through the same error element as the other checks.
                ErrorOccured = JctTypeMisMatch(GetInfo.ObjectInfo, GetInfo.ParamInfo)
            End If

            ' The value is read only when all three checks passed. The output group comes from
            ' ParamInfo, where the public getter placed it through the APIGetInfo constructor.
            If Not ErrorOccured Then
                'Variables are good, get the value:
                Call GetParameterValueFromOutput(GetInfo.ParamInfo.OutputGroup, GetInfo) 'UPDATES GetInfo.ParamInfo.Value
            End If

            'Build the XML string to return the results
            ReturnXML = New FileIO_Mod.XMLStringWriter
            ' ReturnXML is replaced rather than cleared, so no elements from an earlier request
            ' remain in this answer.
            ReturnXML.BeginElement("Result", True)
            ReturnXML.AddFullElement("version", "1.0")
            ReturnXML.BeginElement("Get", True)
            BuildObjectXML(GetInfo.ObjectInfo) 'Returns the XML of the object
            BuildParameterXML(GetInfo.ParamInfo, True)

            ' As in AFTAPIGetPipeTagsForJunction, an ObjError of "None" means no object error, and
            ' only then is ParamError written. When every check passed, ParamError is written with
            ' whatever it held.
            If Not GetInfo.ObjectInfo.ObjError = "None" Then
                'Object error
                ReturnXML.AddFullElement("error", GetInfo.ObjectInfo.ObjError)
            Else
                'Parameter error
                ReturnXML.AddFullElement("error", GetInfo.ParamInfo.ParamError)
            End If

            'Close all opened elements of XML
            ReturnXML.CloseAllOpenedElements()

            'Return the XMLStringWriter class converted to string
            Return ReturnXML.ToString()
        End Function

#End Region

    End Class

End Module
