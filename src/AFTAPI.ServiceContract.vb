' Holds the service contract for a remote API over System.ServiceModel, the enums its operations
' take and return, and the implementation of one operation, AFTAPISetTransientDataPoint, which
' changes a single X or Y value in a junction's transient data. That method runs a chain of checks
' that share one Err flag: each check runs only if all earlier ones passed, so the first failure
' fixes the message returned. Only when every check passes does it write the value, through a
' late-bound data object. In every case it then builds a new XML result in ReturnXML, which lives
' outside the method and is replaced on each call, and returns that text.
Imports System.Drawing.Imaging

Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports DevExpress.XtraEditors
Imports System.IO.MemoryMappedFiles
Imports System.Runtime.InteropServices
Imports CodeBase.CommonConstants
Imports CodeBase.GlobalDeclarations
Imports CodeBase.elMod
Imports CodeBase.OptionsModule_Interface
Imports CodeBase.Global_Methods
Imports DevExpress.XtraCharts.Native
Imports CodeBase.FileIO_Mod

Partial Module AFTAPI
    Partial Public Class AFTAPIService
        Implements IAFTAPI




        ''' <summary>
        ''' Set a transient data point of a junction
        ''' </summary>
        ''' <param name="JunctionTag">Tag for the junction for which the value will be set</param>
        ''' <param name="EventToSet">Transient event whose data is set</param>
        ''' <param name="Row">Zero-based row of the data point</param>
        ''' <param name="Col">Column of the data point: 0 for the X value, otherwise the Y group</param>
        ''' <param name="UserValueString">Value to set it to.</param>
        ''' <returns>XML string</returns>
        Public Function AFTAPISetTransientDataPoint(JunctionTag As Integer, EventToSet As CodeBase.AFTAPI.TransientEventNum, Row As Integer, Col As Integer, UserValueString As String) As String Implements IAFTAPI.AFTAPISetTransientDataPoint

            ' Called before any validation, so it runs even for calls that are later rejected.
            FeatureStartAndStop("API", "Set", Nothing, False, 0UI, "")
            ' Every later check is guarded by Not Err, so once one check fails, the rest are
            ' skipped and ObjError keeps the first failure's message.
            Dim Err As Boolean = False
            ' Bundles the call's arguments; its ObjectInfo is filled in by APIGetObjectData and
            ' later handed to BuildObjectXML for the reply.
            Dim ObjInfo As New APISetRawDataInfo(JunctionTag, EventToSet, Row, Col, UserValueString)

            ' Resolves the junction tag into ObjectInfo, setting Index to -1 when no such object
            ' is found; every later JctObj lookup depends on that Index.
            Call APIGetObjectData(ObjInfo.ObjectInfo)
            ' An Index of -1 is rejected here so that no later step indexes JctObj with it.
            If (ObjInfo.ObjectInfo.Index = -1) Then
                ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given object does not exist"
                Err = True
            End If

            If Not Err Then
                ' Only three analysis types are accepted: transient WH, transient XTS and steady
                ' MOC; any other current mode rejects the call. And is used rather than AndAlso,
                ' so all three comparisons are evaluated, which is harmless for plain enum
                ' comparisons.
                If GlobalDeclarations.FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientWH And
                    GlobalDeclarations.FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeTransientXTS And
                    GlobalDeclarations.FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteadyMOC Then
                    ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - the current analysis mode does not support transient events."
                    Err = True
                End If
            End If

            If Not Err Then
                ' Safe to index JctObj here only because the Index of -1 case has already set Err.
                If Not JctObj(ObjInfo.ObjectInfo.Index).JctSupportsTransientData Then
                    ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given object does not support Transient Events"
                    Err = True
                End If
            End If

            If Not Err Then
                ' The call can only change data that already exists; it never creates transient
                ' data, so a junction without entered data is rejected.
                If Not JctObj(ObjInfo.ObjectInfo.Index).TransientDataExists() Then
                    ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given object does not have any transient data entered. Transient event data must exist prior to modification."
                    Err = True
                End If
            End If

            If Not Err Then
                ' The second event needs a further check that TransientData(1) has varying Y data;
                ' the first event has no matching check and goes straight to the bounds test.
                If EventToSet = TransientEventNum.SecondEvent Then
                    If Not JctObj(ObjInfo.ObjectInfo.Index).SpecificJunctionType.TransientData(1).YDataVaries Then
                        ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given object does not have any secondary transient data entered. Transient event data must exist prior to modification."
                        Err = True
                    End If
                End If
            End If

            If Not Err Then
                ' Declared As Object, so NumDataPoints, NumYGroups, SetXValue and SetYValue are
                ' resolved at run time rather than checked when the code is compiled.
                Dim DataElement As Object
                ' FirstEvent selects TransientData(0); any other EventToSet value falls to the
                ' Else branch and selects TransientData(1).
                If EventToSet = TransientEventNum.FirstEvent Then DataElement = JctObj(ObjInfo.ObjectInfo.Index).SpecificJunctionType.TransientData(0) Else DataElement = JctObj(ObjInfo.ObjectInfo.Index).SpecificJunctionType.TransientData(1)
                ' Row is zero-based from the caller, while the data set counts points from 1,
                ' hence Row + 1. With NumDataPoints = 5, rows 0 to 4 pass and row 5 is rejected.
                If Not (DataElement.NumDataPoints >= Row + 1) Then
                    ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given row is outside the bounds of the object's transient data set."
                    Err = True
                ElseIf Not (DataElement.NumYGroups >= Col) Then
                    ObjInfo.ObjectInfo.ObjError = "Parameter cannot be set - given column is outside the bounds of the object's transient data set."
                    Err = True
                End If
                ' This Dim is scoped to its If block, so the write block below must fetch the same
                ' element again.
                DataElement = Nothing
            End If

            If Not Err Then

                Dim DataElement As Object
                ' Selects the same element as the bounds check above, using the same rule, so the
                ' write goes to the data set that was just validated.
                If EventToSet = TransientEventNum.FirstEvent Then DataElement = JctObj(ObjInfo.ObjectInfo.Index).SpecificJunctionType.TransientData(0) Else DataElement = JctObj(ObjInfo.ObjectInfo.Index).SpecificJunctionType.TransientData(1)

                ' Column 0 writes the X value; any other column writes the Y value of that group.
                ' For example, Row 2 and Col 1 become SetYValue(3, UserValueString, 1). The string
                ' is passed on unconverted, so any parsing is left to the data object.
                If Col = 0 Then
                    DataElement.SetXValue(Row + 1, UserValueString)
                Else
                    DataElement.SetYValue(Row + 1, UserValueString, Col)
                End If
                DataElement = Nothing
            End If

            ' A new writer is created on every call, and the reply is built whether or not the set
            ' succeeded, so callers always get a Result document.
            ReturnXML = New XMLStringWriter()

            ' The reply nests a version element and a Set element inside Result; the Set element
            ' holds the object information, valueset and error, in that order.
            ReturnXML.BeginElement("Result", True, Nothing)
            ReturnXML.AddFullElement("version", "1.0", Nothing)

            ReturnXML.BeginElement("Set", True, Nothing)
            ' Called after Set is opened and before valueset is added, which fixes where this
            ' object information sits in the reply order.
            BuildObjectXML(ObjInfo.ObjectInfo)


            If Not Err Then
                ' Echoes the request rather than reading the value back: the zero-based Row and
                ' Col as passed (not Row + 1), joined by a comma and passed through
                ' CommonStrings.AddParen, then " - " and the raw string.
                ReturnXML.AddFullElement("valueset", CommonStrings.AddParen(CStr(Row) & "," & CStr(Col), False) & " - " & UserValueString, Nothing)
            Else
                ' Any failed check gives the literal ERR here; the reason is carried by the error
                ' element below.
                ReturnXML.AddFullElement("valueset", "ERR", Nothing)
            End If
            ' Written in both branches; after a failure it holds the message of the first check
            ' that failed.
            ReturnXML.AddFullElement("error", ObjInfo.ObjectInfo.ObjError, Nothing)

            ' Closes Set and Result, so the returned string is a complete document.
            ReturnXML.CloseAllOpenedElements()

            AFTAPISetTransientDataPoint = ReturnXML.ToString()
        End Function

    End Class

    ''' <summary>
    ''' Selects a fluid for AFTAPISetFluid. Every member has an explicit value, running from 0 to 70
    ''' with no gaps or repeats, so reordering the lines does not change any member's number.
    ''' </summary>
    Public Enum RENVEVIAStandardFluids As Integer
        Butene = 0
        Air1 = 1
        Air100 = 2
        Air1000 = 3
        Air250 = 4
        Air35 = 5
        Air50 = 6
        Air500 = 7
        Ammonia = 8
        Ammonia1 = 9
        Argon = 10
        Argon1 = 11
        Benzene = 12
        Bromine = 13
        CarbonDioxide = 14
        CarbonDioxide1 = 15
        CarbonMonoxide = 16
        CarbonTetrachloride = 17
        Chlorine = 18
        Chloroform = 19
        DowthemA = 20
        DowthemJ = 21
        Ethane = 22
        Ethanol = 23
        Ethylene = 24
        Fluorine = 25
        Helium = 26
        Helium1 = 27
        Hydrazine = 28
        Hydrogen = 29
        Hydrogen1 = 30
        HydrogenPeroxide = 31
        Iodine = 32
        Methane = 33
        Methane1 = 34
        Methanol = 35
        MethylChloride = 36
        MethyleneChloride = 37
        Naphthalene = 38
        nButanol = 39
        NitricOxide = 40
        Nitrogen = 41
        Nitrogen1 = 42
        NitrogenDioxide = 43
        NitrousOxide = 44
        nPropanol = 45
        Oxygen = 46
        Oxygen1 = 47
        Propane = 48
        Propylene = 49
        RefrigerantEleven = 50
        RefrigerantEleven1 = 51
        RefrigerantTwelve = 52
        RefrigerantTwelve1 = 53
        RefrigerantThirteen = 54
        RefrigerantThirteen1 = 55
        RefrigerantTwentyOne = 56
        RefrigerantTwentyTwo = 57
        RefrigerantTwentyTwo1 = 58
        Steam = 59
        Steam100 = 60
        Steam1000 = 61
        Steam2000 = 62
        Steam250 = 63
        Steam50 = 64
        Steam500 = 65
        Steam750 = 66
        SulfurDioxide = 67
        SulfurTrioxide = 68
        Toluene = 69
        Water = 70
    End Enum

    ''' <summary>
    ''' Result of the run-control operations StartRun, CancelRun, PauseRun and UnpauseRun. Both
    ''' values are negative: NoErrors is -1 and Errors is -2.
    ''' </summary>
    Public Enum ActionErrorEnum As Integer
        NoErrors = -1
        Errors = -2
    End Enum

    ''' <summary>
    ''' NoErr is 0 and the other codes run from 1 to 7, so a nonzero value means some failure.
    ''' </summary>
    Public Enum FileAccessErrorEnum As Integer
        NoErr = 0
        InvalidPath = 1
        FileAlreadyExists = 2
        FileWriteProtected = 3
        FileLocked = 4
        FileInUse = 5
        ModelNotSaved = 6
        ErrGeneral = 7
    End Enum

    ''' <summary>
    ''' Marked as a ServiceContract, with each member marked as an OperationContract, so every
    ''' member is exposed as a remote operation. Most operations return a String; the set operation
    ''' shown here returns an XML document in that String. The exceptions are the run-control calls,
    ''' which return ActionErrorEnum; the status call, which returns SolverStatus; two Boolean
    ''' queries; and the message list, which is an IEnumerable(Of String).
    ''' </summary>
    <ServiceContract>
    Friend Interface IAFTAPI
        ''' <summary>
        ''' Takes an ObjectType to say whether ObjectTag names a pipe or a junction.
        ''' </summary>
        <OperationContract>
        Function AFTAPIRemoveObject(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer) As String
        <OperationContract>
        Function AFTAPIAddJctByCoords(JctType As GlobalDeclarations.JunctionTypeEnum, ObjectTag As Integer, XCoord As Double, YCoord As Double) As String
        ''' <summary>
        ''' PipeInletOutlet is a free-form String, not an enum, so its accepted values are decided
        ''' by the implementing method.
        ''' </summary>
        <OperationContract>
        Function AFTAPIAddJct(JctType As GlobalDeclarations.JunctionTypeEnum, ObjectTag As Integer, ConnectToPipeTag As Integer, PipeInletOutlet As String) As String
        <OperationContract>
        Function AFTAPIAddPipeByCoords(ObjectTag As Integer, FromXCoord As Double, FromYCoord As Double, ToXCoord As Double, ToYCoord As Double) As String
        <OperationContract>
        Function AFTAPIAddPipe(ObjectTag As Integer, ConnectFromJctTag As Integer, ConnectToJctTag As Integer) As String
        <OperationContract>
        Function AFTAPISetPipeMaterialInfo(PipeTag As Integer, Material As String, Size As String, [Type] As String) As String
        <OperationContract>
        Function AFTAPISetFluid(Fluid As AFTAPI.RENVEVIAStandardFluids, Temperature As Double) As String
        <OperationContract>
        Function AFTAPICreateScenario(ParentFullPath As String, ChildScenarioName As String) As String
        <OperationContract>
        Function AFTAPIDeleteScenario(ScenarioFullPath As String) As String
        <OperationContract>
        Function AFTAPIRenameScenario(ScenarioFullPath As String, NewName As String) As String
        ''' <summary>
        ''' IncludeChildren defaults to True, so a caller that leaves it out clones the scenario's
        ''' child scenarios as well.
        ''' </summary>
        <OperationContract>
        Function AFTAPICloneScenario(CloneFromFullPath As String, CloneToParentFullPath As String, CloneName As String, Optional IncludeChildren As Boolean = True) As String
        <OperationContract>
        Function AFTAPIPromoteScenario(ScenarioFullPath As String) As String
        <OperationContract>
        Function AFTAPISetScenario(Path As String) As String
        ''' <summary>
        ''' SilentRun defaults to False. Unlike most operations, this one returns an ActionErrorEnum
        ''' code rather than an XML string.
        ''' </summary>
        <OperationContract>
        Function AFTAPIStartRun(Optional SilentRun As Boolean = False) As AFTAPI.ActionErrorEnum
        ''' <summary>
        ''' Returns one of the three SolverStatus values, which lets a caller tell a running solver
        ''' apart from a finished run with output.
        ''' </summary>
        <OperationContract>
        Function AFTAPIModelRunStatus() As AFTAPI.SolverStatus
        <OperationContract>
        Function AFTAPIModelIsDefined() As Boolean
        <OperationContract>
        Function AFTAPIFormIsOpen() As Boolean
        <OperationContract>
        Function AFTAPICancelRun() As AFTAPI.ActionErrorEnum
        <OperationContract>
        Function AFTAPIPauseRun() As AFTAPI.ActionErrorEnum
        <OperationContract>
        Function AFTAPIUnpauseRun() As AFTAPI.ActionErrorEnum
        <OperationContract>
        Function AFTAPICreateInformationMessage(message As String) As String
        <OperationContract>
        Function AFTAPICreateNewModel() As String
        <OperationContract>
        Function AFTAPIOpenExistingModel(FullFilePath As String) As String
        <OperationContract>
        Function AFTAPISaveModel(FileName As String, ParentDirPath As String) As String
        <OperationContract>
        Function AFTAPIOverwriteModel() As String
        <OperationContract>
        Function AFTAPIGetAllObjects() As String
        <OperationContract>
        Function AFTAPIGetCurrentModelAndScenario() As String
        <OperationContract>
        Function AFTAPILockModel() As String
        <OperationContract>
        Function AFTAPIUnlockModel() As String
        ''' <summary>
        ''' The only operation that returns a sequence rather than a single value.
        ''' </summary>
        <OperationContract>
        Function AFTAPIGetAllMessages() As IEnumerable(Of String)
        <OperationContract>
        Function AFTAPIGetPipeTagsForJunction(JunctionTag As Integer, Direction As Integer) As String
        ''' <summary>
        ''' In each output getter, Units defaults to an empty string; how an empty Units value is
        ''' handled is decided by the implementing method.
        ''' </summary>
        <OperationContract>
        Function AFTAPIGetPipeOutputValue(PipeTag As Integer, PipeParameter As AFTAPIParameters.APIParamPipeOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPipeTransientOutputValue(PipeTag As Integer, PipeSection As Integer, TimeStep As Integer, PipeParameter As AFTAPIParameters.APIParamPipeTransientOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPipeMaxMinTransientOutputValue(PipeTag As Integer, PipeParameter As AFTAPIParameters.APIParamPipeTransientOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPipeHeatTransferOutputValue(PipeTag As Integer, PipeHTParameter As AFTAPIParameters.APIParamPipeHeatTransferOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetJunctionCommonOutputValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParameters.APIParamJunctionCommonOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPipeForcesOutputValue(ForceSetIndex As Integer, ForceParameter As AFTAPIParameters.APIParamPipeForcesOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetHeatExchangerOutputValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParameters.APIParamJunctionHeatExchangerOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPumpOutputValue(JunctionTag As Integer, PumpParameter As AFTAPIParameters.APIParamJunctionPumpOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPipeSlurryOutputValue(PipeTag As Integer, SlurryParameter As AFTAPIParameters.APIParamPipeSlurryOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetTankOutputValue(JunctionTag As Integer, TankParameter As AFTAPIParameters.APIParamJunctionTankOutput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetValveOutputValue(JunctionTag As Integer, ValveParameter As AFTAPIParameters.APIParamJunctionValveOutput, Optional Units As String = "") As String
        ''' <summary>
        ''' Input getters mirror the output getters: a tag, one parameter enum per pipe or junction
        ''' kind, and an optional Units string.
        ''' </summary>
        <OperationContract>
        Function AFTAPIGetPipeInputValue(PipeTag As Integer, PipeParameter As AFTAPIParameters.APIParamPipeInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetJunctionCommonInputValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParameters.APIParamJunctionCommonInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetAirValveInputValue(JunctionTag As Integer, AirValveParameter As AFTAPIParameters.APIParamJunctionAirValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetAreaChangeInputValue(JunctionTag As Integer, AreaChangeParameter As AFTAPIParameters.APIParamJunctionAreaChangeInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetAssignedFlowInputValue(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParameters.APIParamJunctionAssignedFlowInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetAssignedPressureInputValue(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParameters.APIParamJunctionAssignedPressureInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetBranchInputValue(JunctionTag As Integer, BranchParameter As AFTAPIParameters.APIParamJunctionBranchInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetCheckValveInputValue(JunctionTag As Integer, CheckValveParameter As AFTAPIParameters.APIParamJunctionCheckValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetControlValveInputValue(JunctionTag As Integer, ControlValveParameter As AFTAPIParameters.APIParamJunctionControlValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetElbowInputValue(JunctionTag As Integer, ElbowParameter As AFTAPIParameters.APIParamJunctionElbowInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetGasAccumulatorInputValue(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParameters.APIParamJunctionGasAccumulatorInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetGeneralComponentInputValue(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParameters.APIParamJunctionGeneralComponentInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetHeatExchangerInputValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetLiquidAccumulatorInputValue(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParameters.APIParamJunctionLiquidAccumulatorInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetOrificeInputValue(JunctionTag As Integer, OrificeParameter As AFTAPIParameters.APIParamJunctionOrificeInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetPumpInputValue(JunctionTag As Integer, PumpParameter As AFTAPIParameters.APIParamJunctionPumpInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetReliefValveInputValue(JunctionTag As Integer, ReliefValveParameter As AFTAPIParameters.APIParamJunctionReliefValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetScreenInputValue(JunctionTag As Integer, ScreenParameter As AFTAPIParameters.APIParamJunctionScreenInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetSprayInputValue(JunctionTag As Integer, SprayParameter As AFTAPIParameters.APIParamJunctionSprayInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetSurgeTankInputValue(JunctionTag As Integer, SurgeTankParameter As AFTAPIParameters.APIParamJunctionSurgeTankInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetTankInputValue(JunctionTag As Integer, TankParameter As AFTAPIParameters.APIParamJunctionTankInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetThreeWayValveInputValue(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParameters.APIParamJunctionThreeWayValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetValveInputValue(JunctionTag As Integer, ValveParameter As AFTAPIParameters.APIParamJunctionValveInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetVenturiInputValue(JunctionTag As Integer, VenturiParameter As AFTAPIParameters.APIParamJunctionVenturiInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetWeirInputValue(JunctionTag As Integer, WeirParameter As AFTAPIParameters.APIParamJunctionWeirInput, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetFluidPropertiesValue(AnalysisParameter As AFTAPIParameters.APIParamFluidProperties, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetImpulseSectioningValue(AnalysisParameter As AFTAPIParameters.APIParamImpulseSectioning, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIGetGlobalResultsValue(AnalysisParameter As AFTAPIParameters.APIParamGlobalResults, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPIPipeOrJunctionNotes(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer) As String
        ''' <summary>
        ''' Each setter takes the new value as a string, UserValueString, along with an optional
        ''' Units string, leaving the conversion to the implementing method.
        ''' </summary>
        <OperationContract>
        Function AFTAPISetPipeValue(PipeTag As Integer, PipeParameter As AFTAPIParameters.APIParamPipeInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetJunctionCommonValue(JunctionTag As Integer, JunctionCommonParameter As AFTAPIParameters.APIParamJunctionCommonInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetAirValveValue(JunctionTag As Integer, AirValveParameter As AFTAPIParameters.APIParamJunctionAirValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetAreaChangeValue(JunctionTag As Integer, AreaChangeParameter As AFTAPIParameters.APIParamJunctionAreaChangeInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetAssignedFlowValue(JunctionTag As Integer, AssignedFlowParameter As AFTAPIParameters.APIParamJunctionAssignedFlowInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetAssignedPressureValue(JunctionTag As Integer, AssignedPressureParameter As AFTAPIParameters.APIParamJunctionAssignedPressureInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetBranchValue(JunctionTag As Integer, BranchParameter As AFTAPIParameters.APIParamJunctionBranchInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetCheckValveValue(JunctionTag As Integer, CheckValveParameter As AFTAPIParameters.APIParamJunctionCheckValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetControlValveValue(JunctionTag As Integer, ControlValveParameter As AFTAPIParameters.APIParamJunctionControlValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetElbowValue(JunctionTag As Integer, ElbowParameter As AFTAPIParameters.APIParamJunctionElbowInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetGasAccumulatorValue(JunctionTag As Integer, GasAccumulatorParameter As AFTAPIParameters.APIParamJunctionGasAccumulatorInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetGeneralComponentValue(JunctionTag As Integer, GeneralComponentParameter As AFTAPIParameters.APIParamJunctionGeneralComponentInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetHeatExchangerValue(JunctionTag As Integer, HeatExchangerParameter As AFTAPIParameters.APIParamJunctionHeatExchangerInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetLiquidAccumulatorValue(JunctionTag As Integer, LiquidAccumulatorParameter As AFTAPIParameters.APIParamJunctionLiquidAccumulatorInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetOrificeValue(JunctionTag As Integer, OrificeParameter As AFTAPIParameters.APIParamJunctionOrificeInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetPumpValue(JunctionTag As Integer, PumpParameter As AFTAPIParameters.APIParamJunctionPumpInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetReliefValveValue(JunctionTag As Integer, ReliefValveParameter As AFTAPIParameters.APIParamJunctionReliefValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetScreenValue(JunctionTag As Integer, ScreenParameter As AFTAPIParameters.APIParamJunctionScreenInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetSprayValue(JunctionTag As Integer, SprayParameter As AFTAPIParameters.APIParamJunctionSprayInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetSurgeTankValue(JunctionTag As Integer, SurgeTankParameter As AFTAPIParameters.APIParamJunctionSurgeTankInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetTankValue(JunctionTag As Integer, TankParameter As AFTAPIParameters.APIParamJunctionTankInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetThreeWayValveValue(JunctionTag As Integer, ThreeWayValveParameter As AFTAPIParameters.APIParamJunctionThreeWayValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetValveValue(JunctionTag As Integer, ValveParameter As AFTAPIParameters.APIParamJunctionValveInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetVenturiValue(JunctionTag As Integer, VenturiParameter As AFTAPIParameters.APIParamJunctionVenturiInput, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetWeirValue(JunctionTag As Integer, WeirParameter As AFTAPIParameters.APIParamJunctionWeirInput, UserValueString As String, Optional Units As String = "") As String
        ''' <summary>
        ''' Implemented in the class above. It takes no Units argument, and its Row and Col are
        ''' zero-based indexes into existing transient data.
        ''' </summary>
        <OperationContract>
        Function AFTAPISetTransientDataPoint(JunctionTag As Integer, EventToSet As AFTAPI.TransientEventNum, Row As Integer, Col As Integer, UserValueString As String) As String
        <OperationContract>
        Function AFTAPISetFluidPropertiesValue(AnalysisParameter As AFTAPIParameters.APIParamFluidProperties, UserValueString As String, Optional Units As String = "") As String
        <OperationContract>
        Function AFTAPISetImpulseSectioningValue(AnalysisParameter As AFTAPIParameters.APIParamImpulseSectioning, UserValueString As String, Optional Units As String = "") As String
        ''' <summary>
        ''' Takes the same ObjectType and tag pair as AFTAPIPipeOrJunctionNotes, plus the new text.
        ''' </summary>
        <OperationContract>
        Function AFTAPISetPipeOrJunctionNotes(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer, UserValueString As String) As String
    End Interface

    ''' <summary>
    ''' Tells the operations that take an ObjectType whether a tag refers to a pipe (0) or a
    ''' junction (1).
    ''' </summary>
    Public Enum ObjectType As Integer
        Pipe = 0
        Junction = 1
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        eJunction = 2
        ePipe = 3
    End Enum

    ''' <summary>
    ''' Its three members have explicit values from 0 to 2; no operation in this contract takes a
    ''' SetType.
    ''' </summary>
    Public Enum SetType As Integer
        SetEqualTo = 0
        AddTo = 1
        ChangeByPercentage = 2
    End Enum

    ''' <summary>
    ''' Both 0 and 2 mean the solver is not running; they differ only in whether output exists, and
    ''' 1 means a run is in progress.
    ''' </summary>
    Public Enum SolverStatus As Integer
        NotRunningNoOutput = 0
        Running = 1
        NotRunningOutputExists = 2
    End Enum

    ''' <summary>
    ''' FirstEvent (0) and SecondEvent (1) match the indexes of TransientData(0) and
    ''' TransientData(1). AFTAPISetTransientDataPoint chooses the index by comparing against
    ''' FirstEvent rather than by using the value directly.
    ''' </summary>
    Public Enum TransientEventNum As Integer
        FirstEvent = 0
        SecondEvent = 1
    End Enum

End Module
