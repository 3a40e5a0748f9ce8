Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.Utils


Partial Module AFTAPI

#Region "API Process Mngmt"

#Region " Hosting "

#Region "---------------------------------------------------------------------------------------------------"
    Public AFTControlServiceHost As ServiceModel.ServiceHost
#End Region
    ''' <summary>
    ''' Checks if the AFTControl server Is open To accept data.
    ''' </summary>
    ''' <param name="appNumber">The application we're checking For a server for.</param>
    ''' <param name="NumberOfPings">The number of times To check If the host Is open.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckIfHostOpen(ByVal appNumber As GlobalDeclarations.appNumbers, ByVal NumberOfPings As Integer) As Boolean
#Region "Address Setup"
        'Based on the application, set the url that we'll try to connect to
        Dim URI As String
        Select Case appNumber
            Case GlobalDeclarations.appNumbers.appNumberFathom
                URI = "http://localhost:8801/AFTControl"
            Case GlobalDeclarations.appNumbers.appNumberArrow
                URI = "http://localhost:8806/AFTControl"
            Case GlobalDeclarations.appNumbers.appNumberImpulse
                URI = "http://localhost:8809/AFTControl"
            Case GlobalDeclarations.appNumbers.appNumberXStream
                URI = "http://localhost:8820/AFTControl"
            Case Else
                Return False
        End Select
#End Region
        'Try to contact the host the specified number of times
        For i As Integer = 1 To NumberOfPings
            'Try to contact the host
            Try
                Dim MyHttpWebRequest As Net.HttpWebRequest = CType(Net.WebRequest.Create(URI), Net.HttpWebRequest)
                MyHttpWebRequest.Timeout = 100
                Dim MyHttpWebResponse As Net.HttpWebResponse = CType(MyHttpWebRequest.GetResponse, Net.HttpWebResponse)
                MyHttpWebResponse.Close()
                Return True
            Catch ex As System.Exception
                'if this is the last time we try to ping, return false
                If i = NumberOfPings Then
                    Return False
                End If
            End Try
        Next i
        Return True
    End Function

    Public Function HostOpen() As Boolean
        'Initialize the URI
        Try
            Dim BaseAddressURI As Uri
            'First, we need to set what the URI will be for the application
            Select Case GetAppNumber("")
                Case 1 'Fathom
                    BaseAddressURI = New System.Uri("http://localhost:8801/AFTControl") 'Set the base url for the host
                Case 6 'Arrow
                    BaseAddressURI = New System.Uri("http://localhost:8806/AFTControl") 'Set the base url for the host
                Case 9 'Impulse
                    BaseAddressURI = New System.Uri("http://localhost:8809/AFTControl") 'Set the base url for the host
                Case 20 'xStream
                    BaseAddressURI = New System.Uri("http://localhost:8820/AFTControl") 'Set the base url for the host
            End Select

            'Initialize the description so we can add it to the host
            Dim mdesc As New ServiceMetadataBehavior()
            mdesc.HttpGetEnabled = True

            'Set the host up and Add Metadata
            'Start a self-hosted version of the API on the base address
            AFTControlServiceHost = New ServiceModel.ServiceHost(GetType(AFTAPIService), New Uri() {BaseAddressURI}) 'Build the host.
            mdesc.MetadataExporter.GetType().GetProperty("PolicyVersion")?.SetValue(mdesc.MetadataExporter, PolicyVersion.Policy15) 'This line fixed an error where the client couldn't find the dll for ServiceInfo; set where the framework has it (Mono's MetadataExporter has no PolicyVersion)
            AFTControlServiceHost.Description.Behaviors.Add(mdesc)
            AFTControlServiceHost.Description.Behaviors.Add(New WindowThreadBehavior) 'Operations run on this (the windows') thread, as the framework does by default; Mono does not

            'Check whether the current user is an administrator
            Dim securityIdentifier As Object = System.Security.Principal.WindowsIdentity.GetCurrent()
            Dim securityPrincipal As Object = New System.Security.Principal.WindowsPrincipal(securityIdentifier)
            Dim isElevated As Boolean = securityPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)

            'If the user is not an administrator, show a message.
            If isElevated Then 'If this user is an administrator
                AFTControlServiceHost.Open() 'open the host
                Return True
            Else 'If this user is not an administrator
                MsgBox("You need to run this application as an administrator to use the AFT API Service")
                Return False
            End If
        Catch ex As System.Exception
            If ex.HResult = -2146233087 Then 'There was already another host open
                'Build message box text
                Dim ApplicationName As String = "Only one "
                Select Case GetAppNumber("")
                    Case 1
                        ApplicationName = ApplicationName & "Fathom"
                    Case 6
                        ApplicationName = ApplicationName & "Arrow"
                    Case 9
                        ApplicationName = ApplicationName & "Impulse"
                    Case 20
                        ApplicationName = ApplicationName & "xStream"
                End Select
                ApplicationName = ApplicationName & " application can have an open host at a time."
                'Show error to user
                MsgBox(ApplicationName)
            Else 'There was another error
                MsgBox(ex.Message)
            End If
            Return False
        End Try
    End Function
    Public Sub HostClose()
        Try
            If AFTControlServiceHost Is Nothing Then
                'There is no open host to close
            Else
                'Close the host
                AFTControlServiceHost.Close()
            End If
        Catch ex As System.Exception
        End Try
    End Sub

#End Region


#End Region


#Region "Global Declarations"
    'API Data
    'Booleans for dealing with API calls
    Friend APIRun As Boolean = False
    Friend SilentAPIRun As Boolean = False
    Friend APICall As Boolean = False

#End Region

#Region "Shared"


    ''' <summary>
    ''' API utility. Checks if the junction from the API matches the junction type. Sets error within the ParamInfo
    ''' </summary>
    ''' <param name="ObjectInfo">Contains the info on the junction</param>
    ''' <param name="ParamInfo">Holds the error and returns set to 'ERR'</param>
    ''' <returns>True if mismatch and placeholder return values, otherwise false.</returns>
    ''' <remarks></remarks>
    Friend Function JctTypeMisMatch(ByVal ObjectInfo As FileIO_Mod.APIObjectInfo, ByVal ParamInfo As FileIO_Mod.APIParameterInfo) As Boolean
        If ObjectInfo.JctType <> JctObj(ObjectInfo.Index).JctType Then
            ParamInfo.ParamError = "The junction specified is not the correct type"
            ParamInfo.DataType = "ERR"
            ParamInfo.Value = "ERR"
            ParamInfo.ReturnUnits = "ERR"
            Return True
        End If
        Return False
    End Function

#End Region


#Region " Service "
    Partial Public Class AFTAPIService : Implements IAFTAPI

        'This class implements the service contact, eg what external methods are available.
        'To add a new api command for the new api simple add a new statement with the definition
        'for that command.


        Private ReturnXML As New XMLStringWriter 'This is used to return data back to the api

        'NOTE: Because these classes are calling other classes, make sure that calling the
        'functions in external classes works, or the api will not be able to contact the
        'rest of the code!
#Region "Pipe Specific API Resources"


#Region "Pipe Calculations"

#End Region


#End Region

#Region "Scenario Resources"

#End Region

        Public Function AFTAPIStartRun(Optional ByVal SilentRun As Boolean = False) As ActionErrorEnum Implements IAFTAPI.AFTAPIStartRun
            Try
                FeatureStartAndStop("API", "Run", Nothing, False, 0UI, "")
                APIRun = True
                If SilentRun Then
                    SilentAPIRun = True
                End If


                FORMMDI.MNU_AnalysisRun() 'Run the model

                APIRun = False
                If SilentRun Then
                    SilentAPIRun = False
                End If
                Return ActionErrorEnum.NoErrors 'Return the confirmation of success.
            Catch ex As System.Exception
                APIRun = False
                If SilentRun Then
                    SilentAPIRun = False
                End If
                'Return the confirmation of failure.
                Return ActionErrorEnum.Errors
            End Try
        End Function

        Public Function AFTAPICancelRun() As ActionErrorEnum Implements IAFTAPI.AFTAPICancelRun
            If AFTAPIModelRunStatus() = SolverStatus.Running Then
                FORMSolutionProgress.APICancel()
            End If
            Return ActionErrorEnum.NoErrors
        End Function

        Public Function AFTAPIPauseRun() As ActionErrorEnum Implements IAFTAPI.AFTAPIPauseRun
            If ((AFTAPIModelRunStatus() = SolverStatus.Running)) Then
                FORMSolutionProgress.APIPause()
            End If
            Return ActionErrorEnum.NoErrors
        End Function

        Public Function AFTAPIUnpauseRun() As ActionErrorEnum Implements IAFTAPI.AFTAPIUnpauseRun
            If AFTAPIModelRunStatus() = SolverStatus.NotRunningNoOutput Then
                FORMSolutionProgress.APIPause()
            End If
            Return ActionErrorEnum.NoErrors
        End Function


        Public Function AFTAPICreateInformationMessage(message As String) As String Implements IAFTAPI.AFTAPICreateInformationMessage
            Dim messageText As New List(Of String)
            messageText.Add(message)
            MessageManager.addMessage(MessageMgr.messageTypeEnum.APIMessage, messageText, -1, False)
            FORMOutput.loadAPIMessages()
            Return ""
        End Function


        Public Function AFTAPICreateNewModel() As String Implements IAFTAPI.AFTAPICreateNewModel
            AFTAPICreateNewModel = Nothing 'give default value to suppress return parameter not assigned warning
            Try
                'Tell the user if they are about to lose changes.
                Dim FileErrors As FileAccessErrorEnum

                If ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                    FileErrors = FileAccessErrorEnum.ModelNotSaved
                Else
                    FileErrors = FileAccessErrorEnum.NoErr
                End If

                If FileErrors <> 0 Then
                    Throw New System.Exception(ErrEnumToStr(FileErrors))
                Else
                    'Delete recovery files
                    DeleteRecoveryFile()

                    'Update [LastFiles] in ARROW.ini
                    Write_INI_Lastfiles()

                    'Wipe the drop down menu, then update with current
                    Update_LastFileOnMenus()

                    ClearModelObjects() 'Erase any data currently in the model along with any results and input windows if any exists.
                    'clear output items
                    ClearOutputWindows(False, False, False, False, False) 'does not clear input box

                    Dim tFullFilePath As String = ProjectPathNameLocked(ProjectPathName)
                    If (System.IO.File.Exists(tFullFilePath)) Then
                        System.IO.File.SetAttributes(tFullFilePath, System.IO.FileAttributes.Normal)
                        Kill(tFullFilePath)
                    End If


                    'Reinit the global project info, and a few globals
                    InitializeProjectObjects()
                    SetupNewProject()

                    FORMMDI.ScenarioMgrControl1.initialize()
                    FORMWorkspace.ClearLastView()
                    'reload the top level layers into a default configuration
                    InitializeLayers(True, False)

                    'set up layers toolbar and dropdown visibility
                    FORMMDI.WorkspaceLayers.AnimLayerVisibleCheck()
                End If

            Catch ex As System.Exception

                Return ex.Message
            End Try
        End Function

        Public Function AFTAPIOpenExistingModel(FullFilePath As String) As String Implements IAFTAPI.AFTAPIOpenExistingModel
            Dim FileErrors As FileAccessErrorEnum
            APICall = True
            'Set file exists if it does
            Try
                If IO.File.Exists(FullFilePath) = False Then
                    FileErrors = FileAccessErrorEnum.InvalidPath
                ElseIf (IO.File.Exists(Dialog_Mod.ProjectPathNameLocked(FullFilePath))) Then
                    FileErrors = FileAccessErrorEnum.FileLocked
                ElseIf ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput Or ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then
                    FileErrors = FileAccessErrorEnum.ModelNotSaved
                Else
                    FileErrors = FileAccessErrorEnum.NoErr
                End If

                'Raise an error if it exists
                If FileErrors <> 0 Then
                    Throw New System.Exception(ErrEnumToStr(FileErrors))
                Else
                    'Set the project Path Name
                    ProjectPathName = FullFilePath

                    'Set the project file name
                    ProjectName = RightX(FullFilePath, InStrRev(FullFilePath, "\"))

                    'set flags
                    CanShowLayersImportFlyout = False
                    FORMMDI.WorkspaceLayers.HideImportInfoFlyout()

                    ClearModelObjects() 'Erase any data currently in the model along with any results and input windows if any exists.

                    'clear output items
                    ClearOutputWindows(False, False, False, False, False) 'does not clear input box

                    'Reinit the global project info
                    InitializeProjectObjects()

                    'Load global data
                    If ProjectName.IndexOf(".asf") >= 0 Then
                    Else
                        Dialog_Mod.OpenNamedBuildFile()
                    End If

                    'Save the last active workspace view
                    FORMWorkspace.SaveLastWorkspaceView(False)


                    FORMWorkspace.UndefinedObjectsForm1.LoadListBoxes()

                    ModelSavedFlag = ModelSaveFlagEnum.modelIsSaved  'let file access continue to run

                End If
            Catch ex As System.Exception
                APICall = False
                Return ex.Message
            End Try
            APICall = False
            Return ""
        End Function

        Public Function AFTAPISaveModel(FileName As String, ParentDirPath As String) As String Implements IAFTAPI.AFTAPISaveModel
            'FileName in this case is the name the user wants to save as, and NO EXTENSION (no .asf)
            'ParentDirPath is the path it will save as ending in "\" (EX: "C:\Foldername\) - IT MUST CONTAIN A TRAILING BACKSLASH!
            'Call WriteModel to save the data under the given name
            Return WriteModel(FileName, ParentDirPath, False)
        End Function
        Public Function AFTAPIOverwriteModel() As String Implements IAFTAPI.AFTAPIOverwriteModel
            'Call WriteModel to save the data and overwrite the current file
            Return WriteModel("", "", True)
        End Function

        Public Function AFTAPILockModel() As String Implements IAFTAPI.AFTAPILockModel
            'Similar to file access changeProtect

            FORMMDIControls.Enabled = False
            AFTBarEnable(FORMMDI.ts_Main, False)
            AFTBarEnable(FORMMDI.tsb_Common, False)
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DefaultBoolean.False
            FORMWorkspace.Enabled = False


            CloseSuppressedByAPI = True
            Return ""
        End Function

        Public Function AFTAPIUnlockModel() As String Implements IAFTAPI.AFTAPIUnlockModel
            'Similar to file access changeProtect

            FORMMDIControls.Enabled = True
            AFTBarEnable(FORMMDI.ts_Main, True)
            AFTBarEnable(FORMMDI.tsb_Common, True)
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DefaultBoolean.True
            FORMWorkspace.Enabled = True


            CloseSuppressedByAPI = False
            Return ""
        End Function

        Public Function AFTAPIModelRunStatus() As SolverStatus Implements IAFTAPI.AFTAPIModelRunStatus
            If (FORMSolutionProgress IsNot Nothing) AndAlso FORMSolutionProgress.SolutionFormStatus = SolutionProgress_Form.solutionformEnum.solutionformRunning Then
                'This code is to return whether the form exists and is running or not
                Return SolverStatus.Running
            Else
                If OutputData.IsThereOutput Then
                    Return SolverStatus.NotRunningOutputExists
                Else
                    Return SolverStatus.NotRunningNoOutput
                End If
            End If
        End Function

        Public Function AFTAPIModelIsDefined() As Boolean Implements IAFTAPI.AFTAPIModelIsDefined
            Return FORMMDI.ModelReady
        End Function

        Public Function AFTAPIFormIsOpen() As Boolean Implements IAFTAPI.AFTAPIFormIsOpen
            'Loop through all open forms
            For Each element As Form In Application.OpenForms
                'Check if the form is modal
                If (element.Modal) Then
                    'Return value of true
                    Return True
                End If
            Next element
            'If this point is reached, return false.
            Return False
        End Function


        Public Function AFTAPIGetAllObjects() As String Implements IAFTAPI.AFTAPIGetAllObjects
            ReturnXML = New XMLStringWriter
            ReturnXML.BeginElement("Result", True, Nothing)
            ReturnXML.AddFullElement("version", "1.0", Nothing)
            Dim i As Integer
            For i = 1 To MaxPipeIndex
                ReturnXML.BeginElement("pipe", True, Nothing)
                ReturnXML.AddFullElement("name", PipeObj(i).Name, Nothing)
                ReturnXML.AddFullElement("number", CStr(PipeObj(i).Number), Nothing)
                ReturnXML.AddFullElement("index", CStr(i), Nothing)
                ReturnXML.EndElement(True) 'pipe end
            Next
            For j As Integer = 1 To MaxJctIndex
                ReturnXML.BeginElement("junction", True, Nothing)
                ReturnXML.AddFullElement("name", JctObj(j).Name, Nothing)
                ReturnXML.AddFullElement("number", CStr(JctObj(j).Number), Nothing)
                ReturnXML.AddFullElement("type", CType(JctObj(j).JctType, JunctionTypeEnum).ToString, Nothing)
                ReturnXML.AddFullElement("index", CStr(j), Nothing)
                ReturnXML.EndElement(True) 'junction end
            Next

            ReturnXML.CloseAllOpenedElements()
            Return ReturnXML.ToString
        End Function

        Public Function AFTAPIRemoveObject(ObjectType As AFTAPI.ObjectType, ObjectTag As Integer) As String Implements IAFTAPI.AFTAPIRemoveObject

            If ObjectType = AFTAPI.ObjectType.Pipe Then
                Dim PipeIndex As Integer = PipeIndexFromTag(ObjectTag)
                If PipeIndex = 0 Then
                    Return "Error: Invalid tag"
                Else
                    SwitchAndDelPipe(PipeIndex, -1, True)
                    Return ""
                End If
            ElseIf ObjectType = AFTAPI.ObjectType.Junction Then
                Dim JctIndex As Integer = JctIndexFromTag(ObjectTag)
                If JctIndex = 0 Then
                    Return "Error: Invalid tag"
                Else
                    SwitchAndDelJct(JctIndex, -1, False, True)
                    Return ""
                End If
            Else
                Return "Error: Invalid object type"
            End If
        End Function
        Public Function AFTAPIAddJctByCoords(JctType As JunctionTypeEnum, ObjectTag As Integer, XCoord As Double, YCoord As Double) As String Implements IAFTAPI.AFTAPIAddJctByCoords
            Dim ReturnVal As Integer = CreateNewJct(JctType, ObjectTag, CInt(XCoord), CInt(YCoord))

            If ReturnVal = -1 Then
                Return "ERR"
            End If
            Return ""

        End Function
        Public Function AFTAPIAddJct(JctType As JunctionTypeEnum, ObjectTag As Integer, ConnectToPipeTag As Integer, PipeInletOutlet As String) As String Implements IAFTAPI.AFTAPIAddJct
            Dim XCoord As Integer
            Dim YCoord As Integer
            Dim PipeLink As Northwoods.Go.GoLink = PipeObj(PipeTagRegister.GetObjIndexFromTag(ConnectToPipeTag)).GoPipe.RealLink
            If PipeInletOutlet = "Inlet" Then
                With PipeLink.GetPoint(0)
                    XCoord = CInt(.X)
                    YCoord = CInt(.Y)
                End With
            ElseIf PipeInletOutlet = "Outlet" Then
                With PipeLink.GetPoint(PipeLink.PointsCount - 1)
                    XCoord = CInt(.X)
                    YCoord = CInt(.Y)
                End With
            Else
                Return "ERR"
            End If
            PipeLink = Nothing

            Dim ReturnVal As Integer = CreateNewJct(JctType, ObjectTag, XCoord, YCoord)

            If ReturnVal = -1 Then
                Return "ERR"
            End If
            Return ""

        End Function

        Public Function AFTAPIAddPipeByCoords(ObjectTag As Integer, FromXCoord As Double, FromYCoord As Double, ToXCoord As Double, ToYCoord As Double) As String Implements IAFTAPI.AFTAPIAddPipeByCoords
            Dim ReturnVal As Integer = CreateNewPipe(ObjectTag, CInt(FromXCoord), CInt(FromYCoord), CInt(ToXCoord), CInt(ToYCoord))
            If ReturnVal = -1 Then
                Return "ERR"
            End If
            Return ""
        End Function

        Public Function AFTAPIAddPipe(ObjectTag As Integer, ConnectFromJctTag As Integer, ConnectToJctTag As Integer) As String Implements IAFTAPI.AFTAPIAddPipe

            Dim XFromCoord As Integer
            Dim YFromCoord As Integer
            Dim XToCoord As Integer
            Dim YToCoord As Integer
            Dim ReturnVal As Integer

            With JctObj(JctTagRegister.GetObjIndexFromTag(ConnectFromJctTag)).GoJunction.Center
                XFromCoord = CInt(.X)
                YFromCoord = CInt(.Y)
            End With
            With JctObj(JctTagRegister.GetObjIndexFromTag(ConnectToJctTag)).GoJunction.Center
                XToCoord = CInt(.X)
                YToCoord = CInt(.Y)
            End With


            ReturnVal = CreateNewPipe(ObjectTag, XFromCoord, YFromCoord, XToCoord, YToCoord)
            If ReturnVal = -1 Then
                Return "ERR"
            End If
            Return ""

        End Function


        Public Function AFTAPISetPipeMaterialInfo(PipeTag As Integer, NewMaterial As String, NewSize As String, NewType As String) As String Implements IAFTAPI.AFTAPISetPipeMaterialInfo

            AFTAPISetPipeValue(PipeTag, AFTAPIParameters.APIParamPipeInput.Material, NewMaterial)

            'Now set the ID
            'Note: the AFTAPISetPipe value changes the Nominal Size And Nominal Type settings to 0 whenever a non size/type variable is set
            'it happens on lines setting the Material, ID, nom size index and nom type index
            'so, we'll get around these changes affecting our input by simply setting the nominal size and type after setting the ID.
            Dim tMatIndex As Integer = GetMatNameIndex(NewMaterial)
            Dim tNomSizeIndex As Integer = PipeMaterialList(tMatIndex).GetSizeIndex(NewSize)
            Dim tNomTypeIndex As Integer = PipeMaterialList(tMatIndex).PipeSize(tNomSizeIndex).GetTypeIndex(NewType)
            Dim tPipeID As Single = PipeMaterialList(tMatIndex).PipeSize(tNomSizeIndex).PipeType(tNomTypeIndex).ID
            AFTAPISetPipeValue(PipeTag, AFTAPIParameters.APIParamPipeInput.ID, tPipeID)
            AFTAPISetPipeValue(PipeTag, AFTAPIParameters.APIParamPipeInput.NominalSizeSet, NewSize)
            AFTAPISetPipeValue(PipeTag, AFTAPIParameters.APIParamPipeInput.NominalTypeSet, NewType)

        End Function
        Public Function AFTAPISetFluid(Fluid As RENVEVIAStandardFluids, Temperature As Double) As String Implements IAFTAPI.AFTAPISetFluid
            'Default the output to nothing
            AFTAPISetFluid = Nothing

            'Define variables
            Dim ProjectFluidIndex As Integer
            Dim FluidString As String = EnumToFluidName(Fluid)

            'Set the fluid
            Dim CustomFluidCopy As New Fluid

            'add a copy of fluid to the custom fluids list (in case the full cycle rewrites over base properties)
            Dim CalcWarnings As Integer
            For i As Integer = 1 To NumCustomFluids
                With CustomFluidObj(i)
                    If .FluidType = 1 And .FluidName = FluidString Then
                        CustomFluidCopy.CopyMeFromBasicData(CustomFluidObj(i))
                        ProjectFluidIndex = i
                        'do the standard fill on the fluid
                        .SetUpCustomData(CalcWarnings, True)
                        Exit For
                    End If
                End With
            Next

            With SystemData
                ReDim .ProjectFluid(1)
                .ProjectFluid(1) = CustomFluidCopy
                .NumberOfProjectFluids = 1
                .DatabaseSource = 1 'SF DB
                .Temperature = CSng(Temperature)
                .TemperatureUnits = "deg. R"
                .ProjectFluid(1).TemperatureUnits = "deg. R"
                .ProjectFluid(1).SetUpCustomData(CalcWarnings, True)

                'inform engine to recalc
                CalculateFluidProperties(Temperature, ProjectFluidIndex)
                'do a full fluid cycle. This will update newCalcfluid outside of the focus mode
                Dim setCalcWarnings As New AnalysisSetup.DataComplete
                setCalcWarnings.UpdateChecklistStatus()
            End With
            Return AFTAPISetFluid

        End Function

        Public Function AFTAPICreateScenario(ParentFullPath As String, ChildScenarioName As String) As String Implements IAFTAPI.AFTAPICreateScenario
            Dim ParentPathIsValid As Boolean = False
            Dim ChildNameIsValid As Boolean = True
            With ScenarioMgr
                For x As Integer = 1 To .NumScenarios
                    If .Scenario(x).FullPath = ParentFullPath Then
                        ParentPathIsValid = True
                    End If
                    'Check to make sure the child is not a duplicate (determined by name and directory)
                    If .Scenario(x).Name = ChildScenarioName And .Scenario(x).Parent = ParentFullPath Then
                        ChildNameIsValid = False
                    End If
                Next
            End With

            If ParentPathIsValid = False Then
                Return "Error: Invalid parent path"
            End If

            If ChildNameIsValid = False Then
                Return "Error: Scenario with given name and path already exists"
            End If

            'Also test if the user inputs a name that contains a \, which is forbidden
            If ChildScenarioName.Contains(ScenarioMgr.ScenarioPathSeparator) Then
                Return "Error: `" & ScenarioMgr.ScenarioPathSeparator & "` is an illegal character for scenario names"
            End If

            Return CreateScenario(ParentFullPath, ChildScenarioName)

        End Function

        Public Function AFTAPIDeleteScenario(ScenarioFullPath As String) As String Implements IAFTAPI.AFTAPIDeleteScenario
            ''Base off of mdi menu code to delete scenarios - uses index instead of path.

            ''First make sure the given full path is valid (tests that it exists, then tests that it isn't base
            Dim ValidPath As Boolean = False
            Dim IndexFromPath As Integer

            With ScenarioMgr
                For x As Integer = 1 To .NumScenarios
                    If .Scenario(x).FullPath = ScenarioFullPath Then
                        ValidPath = True
                        Exit For
                    End If
                Next
            End With

            If ValidPath = False Then
                Return "Error: Invalid path"
            End If

            With ScenarioMgr
                'Now test if this is the base path (before applying getScenarioIndex, which was only meant to be used internally)
                Dim ParameterCopy As String = ScenarioFullPath
                IndexFromPath = ScenarioMgr.GetScenarioIndex(ParameterCopy)
                If IndexFromPath = 1 Then
                    Return "Error: Cannot delete the base scenario"
                End If
            End With

            With FORMMDI.ScenarioMgrControl1
                .DeleteScenarioRecursive(IndexFromPath, False, False)
                If .CurrentScenarioPath = ScenarioFullPath Then
                    'move user to the workspace scenario - comment from original code
                    .CurrentScenarioPath = .WorkspaceScenarioPath
                End If

                'move user to the workspace scenario, if they are viewing the scenario that was deleted
                'OR if the workspace itself was deleted. If workspace scenario is deleted, use base scenario instead  
                If (.WorkspaceScenarioPath = ScenarioFullPath) Or (ScenarioMgr.GetScenarioIndex(.WorkspaceScenarioPath) = 0) Then 'Comment from original code this condition caters for when the scenario delete from workspace is done by another user.
                    ScenarioMgr.LoadNewScenario(ScenarioMgr.Scenario(1).FullPath, False, False)
                    .WorkspaceScenarioPath = ScenarioMgr.Scenario(1).FullPath
                    .CurrentScenarioPath = .WorkspaceScenarioPath
                Else 'make sure currentpathname var is set appropriately
                    ScenarioMgr.CurrentPathName = .WorkspaceScenarioPath
                End If

                'Reload the scenario tree control - taken from original code
                .NeedToReloadScenario = True
                .LoadScenarioTreeView()

                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

            End With

            Return ""

        End Function


    End Class
#End Region
End Module
