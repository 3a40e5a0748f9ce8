' Keeps the working state of one junction: its connected pipe tags and their pipe indices, solver
' values, cost settings, and a capped log of transient event messages. New calls
' Class_Initialize_Renamed, which sets defaults, registers the "%ALL%" cost database and sets up
' three neutral cost multipliers. AddPipe keeps the tag list sorted by absolute tag value, except
' for junction types 7 and 27, which fill fixed slots. For a junction limited to two pipes,
' AddPipe keeps the positive tag in slot 1, and ReversePipeTag restores that order after it flips
' a tag's sign. AddTransientMessage writes each message both to this junction's lists and to the
' shared SolveMod lists, so the per-junction and all-junction logs stay in step.
Partial Friend Class JunctionCommon

    '********************************************************************************************************************
    '*** Transient Arrays - direction must match the start and end points of pipe ***
    '********************************************************************************************************************
    Public X1_Pressure(4) As Double
    Public X2_Pressure(4) As Double
    Public X3_Pressure(4) As Double
    Public X1_Flow(4) As Double
    Public X2_Flow(4) As Double
    Public X3_Flow(4) As Double
    ''' <summary>
    ''' Counts the messages accepted by AddTransientMessage, including the single limit notice, so
    ''' it can end up one above the per-junction maximum.
    ''' </summary>
    Public NumTransientMessages As Integer '***
    ''' <summary>
    ''' This list and mvarTransientMessageTimeList are filled together, so the same index links a
    ''' message to the time it was raised.
    ''' </summary>
    Private mvarTransientMessagesList As New List(Of String)
    Private mvarTransientMessageTimeList As New List(Of Single)
    '*********************************************************************************************************************
    '*********************************************************************************************************************


    '******************************************************************************
    '*** Values used in an Event to affect THIS junction's parameters ***
    '******************************************************************************
    Private mvarRepeatTransient(1) As Integer
    ''' <summary>
    ''' Like the other event arrays in this group, this one has slots 0 and 1, and all of them are
    ''' read by the same index.
    ''' </summary>
    Private mvarEventParameter(1) As Integer
    Private mvarEventOperator(1) As Integer
    Private mvarEventValueSolver(1) As Single
    Private mvarEventFirstLocation(1) As Integer
    Private mvarEventFirstObject(1) As Integer
    Private mvarEventSecondLocation(1) As Integer
    Private mvarEventSecondObject(1) As Integer
    Private mvarEventFirstObjectIndex(1) As Integer
    Private mvarEventSecondObjectIndex(1) As Integer
    '******************************************************************************
    '******************************************************************************


    Private mGoJunction As New AFTView_Junction
    Public JctDataAppNum As Integer, JctDataVersion As Integer
    Private mvarImageSize As Single
    Public IconRotation As Integer, IconIndex As Integer
    Public ActualXYZUnits As String
    Public NumInitialConcentrations As Integer
    Public JctClosedBy As String
    Public WorkspaceID As Integer
    Public VRLabelX As Single
    Public VRLabelY As Single
    Public ShowInModelData As Integer

    Private mvarNotes As String              'local copy
    Public WSLabelDefaultLocation As Boolean


    '************************ TABLE 8   ****************************************************

    '*** TABLE 8 - GROUP 10  -  BY ALERTS - UNIQUE TO THIS TYPE OF OBJECT ***
    Public NumService As Integer
    '*** End Table 8 ***

    ' basic properties needed for USER Jct defs
    Private mvarJctIndex As Integer
    ''' <summary>
    ''' AddPipe treats this as the junction's capacity; when it is 2, AddPipe also requires the two
    ''' pipe tags to have opposite signs.
    ''' </summary>
    Private mvarMaxNumPipes As Integer

    '*** Common Cost Data ***
    Public CostNeeded As Boolean
    Public CostDataAvailable As Boolean

    Public KbaseComponentType As Integer
    Public IsKBaseJct As Boolean

    Public JctEqnNumber As Integer
    Public FluidIndex As Integer, FluidGroup As Integer, FluidPipeIndex As Integer

    '*** Pipe Arrays - IncludingPumps and WParents and Vaives - but NOT CV/PRV/PSV ***

    Public ThisIsATempObj As Boolean

    '*** general error processing ***

    '*************************************
    '*** working data for solving values ***
    '*************************************
    Public SystemCurveIsFixedFlow  As Boolean
    Public SystemCurvePipeIndexWithFlow  As Integer
    ''' <summary>
    ''' Initialized to -1; RefDensityRatio treats any value that is not positive as no reference
    ''' density and returns 1.
    ''' </summary>
    Public CurveRefDensitySolver As Single
    '****************************************************************************************************
    '****************************************************************************************************

    '*** NEW_DATA_ORIGIN - Code for this section added 3/31/2021  ****************************************
    Private mvarDataOrigin(101) As String
    Private mvarDataOriginDisplay(101) As String
    '*** END NEW_DATA_ORIGIN *****************************************************************************

    Public Sub UpdateRawDataRefs()
        ' In EXE mode runtime errors are skipped and execution continues with the next statement;
        ' in any other mode they propagate to the caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        mvarInternalType.UpdateRawDataRefs(RawDataFileName, Number)
    End Sub

    ''' <summary>
    ''' Returns False and changes nothing when PipeConnectedAt reports 0 for the tag; otherwise it
    ''' negates the stored tag and returns True. PipeTag itself is not modified.
    ''' </summary>
    Public Function ReversePipeTag(ByRef PipeTag As Integer) As Boolean
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ReversePipeTag = False
        Dim PipeConnection As Integer = PipeConnectedAt(PipeTag)
        If PipeConnection = 0 Then
            Exit Function
        End If
        mvarPipeNumber(PipeConnection) = -mvarPipeNumber(PipeConnection)
        ReversePipeTag = True
        ' Keeps AddPipe's two-pipe ordering. Example: with (5, -8), reversing 5 gives (-5, -8) and
        ' no swap; reversing 8 next gives (-5, 8), which swaps tags and indices to (8, -5).
        If mvarNumberOfPipes = 2 Then
            If mvarPipeNumber(1) < 0 And mvarPipeNumber(2) > 0 Then
                CommonNumbers.SwapIntegers(mvarPipeNumber(1), mvarPipeNumber(2))
                CommonNumbers.SwapIntegers(mvarPipeIndex(1), mvarPipeIndex(2))
            End If
        End If
        Dim JctDefined As Integer
        JctDefined = IsJctDefined(False, True)
    End Function

    ''' <summary>
    ''' Returns 1 when the pipe is already present or the junction is full, 2 when a two-pipe
    ''' junction would get two tags of the same sign, and otherwise the pipe's UpdateJctTag result,
    ''' or 0 when no tag update ran.
    ''' </summary>
    Friend Function AddPipe(ByRef PipeTag As Integer, ByRef UpdatePipeTags As Integer, Optional ByRef ForcePipeAdd As Boolean = False, Optional FromLoad As Boolean = False) As Integer
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim InsertAt As Integer
        Dim PipeAdded As Boolean = False
        Dim PipeIdx As Integer
        Dim TagResult As Integer = 0
        ' The forced path skips the duplicate, capacity and sign checks and appends at the end
        ' without sorting or setting mvarPipeIndex. A PipeTag of 0 clears the list instead.
        If ForcePipeAdd Then
            If PipeTag = 0 Then
                mvarNumberOfPipes = 0
                ReDim mvarPipeNumber(0)
            Else
                mvarNumberOfPipes = mvarNumberOfPipes + 1
                ReDim Preserve mvarPipeNumber(mvarNumberOfPipes)
                mvarPipeNumber(mvarNumberOfPipes) = PipeTag
            End If
        Else
            Dim LastPipe As Integer
            ' Types 7 and 27 keep pipes in fixed slots that may contain zeros, so the pipe count
            ' cannot bound the scan and all three slots are checked.
            If JctType = 7 Or JctType = 27 Then
                LastPipe = 3
            Else
                LastPipe = mvarNumberOfPipes
            End If
            Dim i As Integer
            For i = 1 To LastPipe
                ' Tags are compared by absolute value, so the same pipe counts as a duplicate
                ' whichever sign it was stored with.
                If Math.Abs(mvarPipeNumber(i)) = Math.Abs(PipeTag) Then
                    AddPipe = 1
                    ' A nonzero UpdatePipeTags also tells the pipe about this junction, passing
                    ' the sign of PipeTag. The pipe's result then replaces the 1 returned for a
                    ' duplicate.
                    If UpdatePipeTags <> 0 Then
                        PipeIdx = Workspace_Mod.PipeIndexFromTag(PipeTag)
                        If PipeIdx > 0 Then
                            TagResult = GlobalDeclarations.PipeObj(PipeIdx).UpdateJctTag(Math.Sign(PipeTag), mvarNumber, JctIndex, False, FromLoad)
                            AddPipe = TagResult
                        End If
                    End If
                    Exit Function
                End If
            Next i
            ' A full junction returns 1 unchanged, the same code as a duplicate, so a caller
            ' cannot tell the two cases apart from the result.
            If mvarNumberOfPipes = mvarMaxNumPipes Then
                AddPipe = 1
            Else
                ' Example: a two-pipe junction that holds 4 rejects a new tag of 9 with result 2,
                ' but accepts -9.
                If mvarMaxNumPipes = 2 And mvarNumberOfPipes = 1 Then
                    If Math.Sign(mvarPipeNumber(1)) = Math.Sign(PipeTag) Then
                        AddPipe = 2
                        Exit Function
                    End If
                End If
                ' Uses the first empty slot. When no slot holds 0, PipeAdded stays False and no
                ' tag update is made.
                If JctType = 7 Or JctType = 27 Then
                    For i = 1 To mvarMaxNumPipes
                        If mvarPipeNumber(i) = 0 Then
                            mvarPipeNumber(i) = PipeTag
                            mvarPipeIndex(i) = Workspace_Mod.PipeIndexFromTag(PipeTag)
                            mvarNumberOfPipes = mvarNumberOfPipes + 1
                            PipeAdded = True
                            Exit For
                        End If
                    Next i
                Else
                    ' One insertion-sort step. The loop walks down from the last entry, moving
                    ' each entry whose absolute tag is larger up one slot, and stops at the first
                    ' smaller one. Example: (3, -7, 10) plus 8 moves 10 to slot 4, sets InsertAt
                    ' to 3 and gives (3, -7, 8, 10). Equal values cannot reach here, because
                    ' duplicates already returned. The arrays are not resized here, so they must
                    ' already have a slot at NumberOfPipes + 1.
                    InsertAt = 1
                    For i = mvarNumberOfPipes To 1 Step -1
                        If Math.Abs(mvarPipeNumber(i)) > Math.Abs(PipeTag) Then
                            mvarPipeNumber(i + 1) = mvarPipeNumber(i)
                            mvarPipeIndex(i + 1) = mvarPipeIndex(i)
                            If mvarInternalType.JctHasPipeValues Then
                                ' Per-pipe values move together with their tags, so each value
                                ' stays with its own pipe.
                                mvarInternalType.ShiftPipeValues(i, i + 1)
                            End If
                        ElseIf Math.Abs(mvarPipeNumber(i)) < Math.Abs(PipeTag) Then
                            InsertAt = i + 1
                            Exit For
                        End If
                    Next i
                    mvarPipeNumber(InsertAt) = PipeTag
                    mvarPipeIndex(InsertAt) = Workspace_Mod.PipeIndexFromTag(PipeTag)
                    If mvarInternalType.JctHasPipeValues Then
                        ' Slot 0 is used as the source of the new pipe's values, which are placed
                        ' at the insert position.
                        mvarInternalType.ShiftPipeValues(0, InsertAt)
                    End If
                    mvarNumberOfPipes = mvarNumberOfPipes + 1
                    ' After the second pipe is added, a positive tag is moved into slot 1; two
                    ' tags of the same sign are only logged and stay as they are.
                    If mvarMaxNumPipes = 2 And mvarNumberOfPipes = 2 Then
                        If mvarPipeNumber(1) < 0 And mvarPipeNumber(2) > 0 Then
                            CommonNumbers.SwapIntegers(mvarPipeNumber(1), mvarPipeNumber(2))
                            CommonNumbers.SwapIntegers(mvarPipeIndex(1), mvarPipeIndex(2))
                        ElseIf Math.Sign(mvarPipeNumber(1)) = Math.Sign(mvarPipeNumber(2)) Then
                            CommonFiles.WriteLog()
                        End If
                    End If
                    PipeAdded = True
                End If
                ' UpdatePipeTags is an Integer combined with a Boolean, so the update runs only
                ' when a pipe was added and UpdatePipeTags is nonzero.
                If PipeAdded And UpdatePipeTags Then
                    PipeIdx = Workspace_Mod.PipeIndexFromTag(PipeTag)
                    If PipeIdx > 0 Then
                        TagResult = GlobalDeclarations.PipeObj(PipeIdx).UpdateJctTag(Math.Sign(PipeTag), mvarNumber, JctIndex, False, FromLoad)
                    End If
                End If
                AddPipe = TagResult
            End If
        End If
    End Function

    ''' <summary>
    ''' Appends the value, converted to a string, to the 1-based error array, growing the array by
    ''' one slot on each call.
    ''' </summary>
    Public Function AddStringToErrorArray(ByRef NewErrorString As Object) As String
        mvarNumErrorArray = mvarNumErrorArray + 1
        ReDim Preserve mvarErrorArray(mvarNumErrorArray)
        mvarErrorArray(mvarNumErrorArray) = CStr(NewErrorString)
    End Function

    Public Sub AddTransientMessage(ByRef NewMessage As String, ByRef CurrentTime As Single)
        ' Null and empty messages are dropped before any counter changes.
        If String.IsNullOrEmpty(NewMessage) Then Return
        ' A MaxMesagesPerJct of -1 means no limit. Example with a limit of 3: calls 1 to 3 are
        ' stored, call 4 stores the limit notice instead and raises the count to 4, and later
        ' calls match neither branch and are dropped.
        If NumTransientMessages < ComponentData.OutputData.MaxMesagesPerJct Or ComponentData.OutputData.MaxMesagesPerJct = -1 Then
            NumTransientMessages = NumTransientMessages + 1
            mvarTransientMessagesList.Add(NewMessage)
            mvarTransientMessageTimeList.Add(CurrentTime)
            ' The shared lists receive the same message, this junction's Number and the time, so
            ' the all-junction lists stay parallel by index.
            SolveMod.NumEventMessagesAllJcts = SolveMod.NumEventMessagesAllJcts + 1
            SolveMod.EventMessagesByTimeList.Add(NewMessage)
            SolveMod.EventJctNumberByTimeList.Add(Number)
            SolveMod.EventMessagesActualTimeList.Add(CurrentTime)
        ElseIf NumTransientMessages = ComponentData.OutputData.MaxMesagesPerJct Then
            NumTransientMessages = NumTransientMessages + 1
            Dim LimitMessage As String
            ' The notice names the junction type and the junction, and gives the current time
            ' formatted to four decimal places.
            LimitMessage = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEVENT_MESSAGES, "xxxx Junction yyyy  - messages have exceeded maximum - additional messages will not be shown at/after Time: zzzz seconds", ComponentData.JunctionTypeText(JctType), NumberAndName(False, 1, True), FormatNumber(CommonStrings.ToSTR(CurrentTime), 4), "", "", "")
            mvarTransientMessagesList.Add(LimitMessage)
            mvarTransientMessageTimeList.Add(CurrentTime)
            SolveMod.NumEventMessagesAllJcts = SolveMod.NumEventMessagesAllJcts + 1
            SolveMod.EventMessagesByTimeList.Add(LimitMessage)
            SolveMod.EventJctNumberByTimeList.Add(Number)
            SolveMod.EventMessagesActualTimeList.Add(CurrentTime)
        End If
    End Sub

    Public Property JSeparator() As Separator
        Get
            ' Returns mvarSeparator when it is set, and otherwise the property's default of
            ' Nothing.
            If mvarSeparator IsNot Nothing Then JSeparator = mvarSeparator
        End Get
        Set(value As Separator)
        End Set
    End Property

    ''' <summary>
    ''' Sets the defaults for a new junction; New calls it and logs any exception it throws.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        JctType = 0
        JctDataAppNum = Common_Mod.GetAppNumber("")
        JctDataVersion = -1
        mvarJctIndex = 0
        ThisIsATempObj = False
        mvarNumberOfPipes = 0
        mvarImageSize = -1
        IconIndex = -1
        Defined = False
        SecondElevationUsed = 0
        ' The default elevation is used only when its units exist and ElevationSpecified is 1;
        ' otherwise the elevation is 0 with units "None". In both cases ElevationOut ends up 0.
        If CommonStrings.UnitsExist(ComponentData.ParameterData.DefaultElevationUnits) And ComponentData.ParameterData.ElevationSpecified = 1 Then
            Elevation = ComponentData.ParameterData.DefaultElevation
            ElevationOut = ComponentData.ParameterData.DefaultElevation
            ElevationUnits = ComponentData.ParameterData.DefaultElevationUnits
        Else
            Elevation = 0
            ElevationOut = 0
            ElevationUnits = "None"
        End If
        ElevationOut = 0
        ActualXYZUnits = "None"
        Locked = False
        DesignFactor = ComponentData.ParameterData.DesignFactorJct
        InitialPressureType = ComponentData.ParameterData.PressureType
        InitialPressureUnits = "None"
        InitialTemperatureUnits = "None"
        NumInitialConcentrations = 0
        CurveRefDensitySolver = -1
        CustomName = "None"
        IconRotation = -1
        RawDataFileName = "None"
        SystemCurveIsFixedFlow = False
        SystemCurvePipeIndexWithFlow = 0
        VRLabelX = -999999
        VRLabelY = -999999
        ModelStatus = 0
        mvarSpecialCondition = -1
        JctClosedBy = ""
        WorkspaceID = 1
        ShowNameNum = ComponentData.WorkspacePref.ShowNameNum
        ShowOnWorkspace = 5
        ShowInModelData = -1
        ShowInOutput = -1
        SetShowOnVRDefault()
        mvarNotes = ""
        JctEqnNumber = 0
        WSLabelDefaultLocation = True
        ' Registers "%ALL%" as a cost database; AddCostDB does not add it again if it is already
        ' listed.
        AddCostDB("%ALL%", False)
        ' Three multipliers, for material, installation and maintenance. Each starts at the
        ' neutral value, 100 in percent units and 1 otherwise, so it leaves costs unchanged until
        ' it is edited.
        mvarNumCostMults = 3
        mvarCostMultUnits = ComponentData.ParameterData.PreferredUnits(22)
        ReDim mvarCostMultType(mvarNumCostMults)
        ReDim mvarCostMultValue(mvarNumCostMults)
        mvarCostMultType(1) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
        mvarCostMultType(2) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
        mvarCostMultType(3) = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
        If mvarCostMultUnits = "Percent" Then
            mvarCostMultValue(1) = 100
            mvarCostMultValue(2) = 100
            mvarCostMultValue(3) = 100
        Else
            mvarCostMultValue(1) = 1
            mvarCostMultValue(2) = 1
            mvarCostMultValue(3) = 1
        End If
        mvarNumMaxCostGps = 0
        NumService = 2
        ServiceUnits = ComponentData.ParameterData.PreferredUnits(35)
        ServiceStart = -9999
        ServiceEnd = -9999
        mvarNumCostTypeAmounts = 0
        mvarMaxNumConstParams = 0
        mvarNumCostItems = 0
        NumDesignAlerts = 0
        CostNeeded = False
        CostDataAvailable = False
        KbaseComponentType = -1
        IsKBaseJct = False
        FluidIndex = 1
        FluidGroup = 0
        FluidPipeIndex = 0
    End Sub

    ''' <summary>
    ''' If the default setup throws, the exception is logged and the object is still created,
    ''' keeping whatever defaults were set before the error.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Try
            Class_Initialize_Renamed()
        Catch ex As Exception
            CommonFiles.WriteLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the description to the regular or the energy cost list, growing that 1-based list by
    ''' one slot. An exact string match already in the list is skipped, so calling it twice with the
    ''' same text stores it once.
    ''' </summary>
    Public Sub AddCostDB(ByRef DBDesc As String, Optional ByRef IsEnergyCost As Boolean = False)
        Dim FoundIndex As Integer, i As Integer
        If Not IsEnergyCost Then
            FoundIndex = 0
            For i = 1 To mvarNumCostDBsUsed
                If mvarCostDBDesc(i) = DBDesc Then
                    FoundIndex = i
                    Exit For
                End If
            Next i
            If FoundIndex = 0 Then
                mvarNumCostDBsUsed = mvarNumCostDBsUsed + 1
                ReDim Preserve mvarCostDBDesc(mvarNumCostDBsUsed)
                mvarCostDBDesc(mvarNumCostDBsUsed) = DBDesc
            End If
        Else
            FoundIndex = 0
            For i = 1 To mvarNumEnergyCostDBsUsed
                If mvarEnergyCostDBDesc(i) = DBDesc Then
                    FoundIndex = i
                    Exit For
                End If
            Next i
            If FoundIndex = 0 Then
                mvarNumEnergyCostDBsUsed = mvarNumEnergyCostDBsUsed + 1
                ReDim Preserve mvarEnergyCostDBDesc(mvarNumEnergyCostDBsUsed)
                mvarEnergyCostDBDesc(mvarNumEnergyCostDBsUsed) = DBDesc
            End If
        End If
    End Sub

    ''' <summary>
    ''' Example: rho 900 with a reference of 1000 gives 0.9. A reference or rho that is zero or
    ''' negative gives 1, which covers the -1 reference set at initialization.
    ''' </summary>
    Public Function RefDensityRatio(rho As Single) As Single
        If CurveRefDensitySolver <= 0 Or rho <= 0 Then
            Return 1
        Else
            Return rho / CurveRefDensitySolver
        End If
    End Function

End Class
