' Loads the scenario section of a saved model into this manager and converts scenario data that
' was written by older or related applications. ScenarioManagerRead runs first: it reads keyed
' lines for the scenario list, the starting scenario, per-scenario file names, output order,
' colours and format settings, and it creates the scenarios and their hierarchy.
' ReadAndConvertAllScenarios then reads each scenario's blocks from the open file in passes
' (fluids, visual report control, libraries, junctions, pipes). It then rebuilds data strings in
' traversal order and resets each scenario against its parent in reverse order, using the
' mvarParent* arrays as shared scratch space. The GetOldModel*DisplaySettings methods scan stored
' junction and pipe strings for workspace display overrides, and GetIndividualScenarioVRSettings
' turns one scenario's visual report settings into layers.
Partial Friend Class ScenarioManager

#Region "Read"
    ''' <summary>
    ''' Each section is located by key through GetInputLine, and LCount = 0 means the key was not
    ''' found. When AllRequired is nonzero, any missing key ends the read at once, leaves every
    ''' later section unread and leaves ErrLocation as GetInputLine set it.
    ''' </summary>
    Friend Sub ScenarioManagerRead(ByRef FileNum As Integer, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single, ByRef AllRequired As Integer, ByRef ErrLocation As String)
        ' When EXE_Mode is set, a runtime error skips to the next statement instead of stopping
        ' the read, so a failed conversion leaves the previous or default value in place.
        If EXE_Mode Then On Error Resume Next
        Dim NumScenarios As Integer
        Dim temp As String
        Dim LCount As Integer
        Dim ScenarioName As String
        Dim ParentName As String
        Dim ParentPath As String
        Dim VRCText As String
        Dim TransientOutputFileNameArray As String
        Dim DataLength As Integer
        Dim TempDBSQLName As Integer
        Dim TempDBSQLCreated As Boolean
        Dim TempOption1 As Integer
        Dim TempOption2 As Integer
        Dim TempOption3 As Integer
        Dim DataError As Integer
        Dim NumMSOutputs As Integer
        Dim ScenNum As Integer
        Dim CurrentColor As System.Drawing.Color
        Dim NumColors As Integer
        Dim ColorValue As Integer
        ' Passed as the separator mode to every Get*Data helper, so the fields of a line are split
        ' on spaces.
        Const SpaceSeparated As Integer = 0

        LCount = 0

        'First get the number of scenarios
        Dim ReadString As String = "Number of Scenarios"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        ' When the key is absent but not required, NumScenarios stays 0 and every per-scenario
        ' loop below reads nothing.
        If LCount > 0 Then NumScenarios = CInteger(temp, False)

        ' Existing scenarios are cleared before any are added, so scenarios from a previously
        ' loaded model cannot mix with the ones read here.
        ClearAllScenarios()
        For k = 1 To NumScenarios
            ReadString = "Scenario #" & ToSTR(k)
            GetInputLine(ReadString, LCount, temp, ErrLocation)
            If LCount = 0 And AllRequired Then Exit Sub
            If LCount > 0 Then
                Dim Pos As Integer = 1
                ' Pos is a 1-based cursor that each helper advances. The line holds the name, the
                ' parent name, a length-prefixed transient output field, the DB SQL name, a
                ' created flag and three options.
                GetStringData(temp, Pos, SpaceSeparated, ScenarioName, DataError, True)
                GetStringData(temp, Pos, SpaceSeparated, ParentName, DataError, True)
                GetIntegerData(temp, Pos, SpaceSeparated, DataLength, DataError)
                ' The transient field is taken by length rather than by separator, so it may
                ' contain spaces. Example: Pos = 20 and DataLength = 5 give Substring(19, 5),
                ' which is characters 20 to 24, and Pos then becomes 26, past the following
                ' separator.
                If DataLength > 0 And Pos + DataLength - 1 <= temp.Length Then
                    TransientOutputFileNameArray = temp.Substring(Pos - 1, DataLength)
                    Pos = Pos + DataLength + 1
                Else
                    ' A zero length, or a length that runs past the end of the line, yields an
                    ' empty field; Pos still moves one place to skip the separator.
                    TransientOutputFileNameArray = ""
                    Pos = Pos + 1
                End If
                GetIntegerData(temp, Pos, SpaceSeparated, DataLength, DataError)
                ' DataLength is reused to carry the DB SQL name; a parse error stores 0.
                If DataError = 0 Then
                    TempDBSQLName = DataLength
                Else
                    TempDBSQLName = 0
                End If
                GetBooleanData(temp, Pos, SpaceSeparated, TempDBSQLCreated, DataError)
                ' Each trailing field falls back to False or 0 when it is missing, so shorter
                ' lines written by older files still load.
                If DataError Then TempDBSQLCreated = False
                GetIntegerData(temp, Pos, SpaceSeparated, TempOption1, DataError)
                If DataError Then TempOption1 = 0
                GetIntegerData(temp, Pos, SpaceSeparated, TempOption2, DataError)
                If DataError Then TempOption2 = 0
                GetIntegerData(temp, Pos, SpaceSeparated, TempOption3, DataError)
                If DataError Then TempOption3 = 0

                'Somewhere in version history, we stopped putting a trailing comma at the end
                ParentName = AddFluidComma(ParentName, True)
                ' Both names are normalised the same way, so the equality checks below compare
                ' like with like.
                ScenarioName = AddFluidComma(ScenarioName, True)

                'If we are loading an old version
                Select Case OrigFileAppNum
                    Case appNumbers.appNumberArrow
                        If OrigFileVer = 2 Then
                            If ParentName = ScenarioName Then ParentName = "" '1 scenario
                        End If
                    Case appNumbers.appNumberFathom
                        If OrigFileVer <= 5 Then
                            If ParentName = ScenarioName Then ParentName = "" '1 scenario
                        End If
                End Select

                ' A child's path is the parent name, then ScenarioPathSeparator, then its own
                ' name. A root's path is just its name.
                If Not String.IsNullOrEmpty(ParentName) Then
                    ParentPath = ParentName & ScenarioPathSeparator & ScenarioName
                Else
                    ParentPath = ScenarioName
                End If
                DataError = AddScenario(ScenarioName, ParentPath, ParentName, TransientOutputFileNameArray, TempDBSQLName, TempDBSQLCreated, False, TempOption1, TempOption2, True, TempOption3)
            End If
        Next
        ' This uses the member count (Me.NumScenarios), not the count read from the file, so only
        ' scenarios that were actually added are placed in the hierarchy. It runs after every
        ' scenario exists, so each parent can be found.
        For k = 1 To Me.NumScenarios
            AddDescendantsToHeirarchyDictionary(Me.Scenario(k).Parent, Me.Scenario(k).FullPath)
        Next

        'Set the initial scenario
        ReadString = "Starting Scenario"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        ' The starting scenario index is stored as read, with no range check here.
        If LCount > 0 Then InitialScenarioNum = CInteger(temp, False)

        'Set the output file name (if necessary)
        temp = ""
        ' The per-index loops use the count from the file, and key "Outfile #k" is applied to
        ' ScenarioMgr.Scenario(k).
        For k = 1 To NumScenarios
            ReadString = "Outfile #" & ToSTR(k)
            GetInputLine(ReadString, LCount, temp, ErrLocation)
            If LCount = 0 And AllRequired Then Exit Sub
            If LCount > 0 Then
                VRCText = temp
                ' An empty name skips the check. A name for which OutputFileNameDifferentFromInput
                ' returns True is dropped to empty.
                If Not String.IsNullOrEmpty(VRCText) Then
                    If OutputFileNameDifferentFromInput(VRCText) Then VRCText = ""
                End If
                ScenarioMgr.Scenario(k).TransientOutputFileName = VRCText
            End If
        Next

        'Set the checkpoint steps
        temp = ""
        For k = 1 To NumScenarios
            ReadString = "Checkpoint File Steps #" & ToSTR(k)
            GetInputLine(ReadString, LCount, temp, ErrLocation)
            If LCount = 0 And AllRequired Then Exit Sub
            If LCount > 0 Then
                VRCText = temp
                ' The checkpoint steps are kept as raw text, with no validation at this point.
                ScenarioMgr.Scenario(k).CheckpointFileTimeStepsString = VRCText
            End If
        Next

        'Set Kbase output file names
        If ShowFullCostInfo() Then
            'First define KBaseOutputFileName
            temp = ""
            ' The KBase keys and NextKBaseID are read only when ShowFullCostInfo is true;
            ' otherwise they are ignored and NextKBaseFileID is left unchanged.
            For k = 1 To NumScenarios
                ReadString = "KBasefile #" & ToSTR(k)
                GetInputLine(ReadString, LCount, temp, ErrLocation)
                If LCount = 0 And AllRequired Then Exit Sub
                If LCount > 0 Then
                    VRCText = temp
                    ScenarioMgr.Scenario(k).KBaseOutputFileName = VRCText
                    'Lets deal with old versions
                    If Not FileExists(ScenarioMgr.Scenario(k).KBaseOutputFileNameFullPath) Then
                        ' For a stored name that no longer resolves, the code scans backwards from
                        ' six characters before the end for an underscore. Example:
                        ' "oldmodel_3.kbs" has length 14, so pos starts at 8, and Substring(8, 1)
                        ' is "_", which stops the scan at 8.
                        Dim pos As Integer = Math.Max(1, ScenarioMgr.Scenario(k).KBaseOutputFileName.Length - 6)
                        Do Until pos <= 1 OrElse ScenarioMgr.Scenario(k).KBaseOutputFileName.Substring(pos, 1) = "_"
                            pos -= 1
                        Loop
                        ' The part picked out by RightX at pos is then prefixed with the current
                        ' model's file name.
                        VRCText = RightX(ScenarioMgr.Scenario(k).KBaseOutputFileName, pos)
                        VRCText = FileNameWithoutExtension("") & VRCText 'Assume the current model is saved by this point
                        ScenarioMgr.Scenario(k).KBaseOutputFileName = VRCText
                        ' If the rebuilt name still does not resolve, the scenario is marked
                        ' "None".
                        If Not FileExists(ScenarioMgr.Scenario(k).KBaseOutputFileNameFullPath) Then ScenarioMgr.Scenario(k).KBaseOutputFileName = "None"
                    End If
                Else
                    ' A missing KBase key also gives "None", even when keys are optional.
                    ScenarioMgr.Scenario(k).KBaseOutputFileName = "None"
                End If
            Next
            ReadString = "NextKBaseID"
            GetInputLine(ReadString, LCount, temp, ErrLocation)
            If LCount = 0 And AllRequired Then Exit Sub
            If LCount > 0 Then
                NextKBaseFileID = CInteger(temp, False)
            Else
                ' A missing NextKBaseID starts the ID counter at 1.
                NextKBaseFileID = 1
            End If
        End If

        'Output Scenario Order
        ReadString = "Output Scenario Order"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        If LCount > 0 Then
            Dim Pos As Integer = 1
            Dim thisOutputOrder As Integer = 0
            GetIntegerData(temp, Pos, SpaceSeparated, NumMSOutputs, DataError)
            ' Both arrays are sized NumMSOutputs + 1 and indexed from 1, so element 0 is unused.
            mvarMSOutputScenarioOrder = New Integer(NumMSOutputs) {}
            mvarMSOutputScenarioError = New MultiScenErrorEnum(NumMSOutputs) {}
            For K = 1 To NumMSOutputs
                GetIntegerData(temp, Pos, SpaceSeparated, ScenNum, DataError)
                ' Entries that fail to parse, or that name a scenario above mvarNumScenarios, are
                ' skipped, and the accepted entries are packed together. Example: "3 2 9 1" with
                ' two scenarios gives order(1) = 2 and order(2) = 1.
                If DataError = 0 And ScenNum <= mvarNumScenarios Then
                    thisOutputOrder += 1
                    mvarMSOutputScenarioOrder(thisOutputOrder) = ScenNum
                    mvarScenario(ScenNum).OutputDisplayOrder = thisOutputOrder
                End If
            Next
            ' The count stored is the number of accepted entries, not the header count.
            mvarNumMSOutputScenarios = thisOutputOrder
        End If

        'Output Scenario Colors
        ReadString = "Output Scenario Color"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        If LCount > 0 Then
            Dim Pos As Integer = 1
            Dim thisOutputOrder As Integer = 0
            GetIntegerData(temp, Pos, SpaceSeparated, NumColors, DataError)
            ' Colours are matched by position to the accepted output order, so the nth colour goes
            ' to the nth output scenario. Colours beyond mvarNumMSOutputScenarios are read and
            ' discarded.
            For K = 1 To NumColors
                GetIntegerData(temp, Pos, SpaceSeparated, ColorValue, DataError)
                ' FromOle runs before the DataError check, so a value that failed to parse is
                ' converted but never applied.
                CurrentColor = System.Drawing.ColorTranslator.FromOle(ColorValue)
                If DataError = 0 And thisOutputOrder < mvarNumMSOutputScenarios Then
                    thisOutputOrder += 1
                    ScenNum = mvarMSOutputScenarioOrder(thisOutputOrder)
                    mvarScenario(ScenNum).OutputDisplayColor = CurrentColor
                End If
            Next
        End If

        'Get OutputNameFormat
        ReadString = "Output Name Format"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        If LCount > 0 Then MSOutputNameFormat = CInteger(temp, False)

        'Get Display Current
        ReadString = "Output Display Current"
        GetInputLine(ReadString, LCount, temp, ErrLocation)
        If LCount = 0 And AllRequired Then Exit Sub
        If LCount > 0 Then MSOutputDispCurrent = CInteger(temp, False)

        ' ErrLocation is cleared only when every section was passed; any early exit leaves it set.
        ErrLocation = ""
    End Sub

    ''' <summary>
    ''' Returns 0 on success and also when the user cancels, because the function value is set to 0
    ''' before any exit. Returns -1 when a named step fails, or the nonzero code from a junction or
    ''' pipe reader.
    ''' </summary>
    Friend Function ReadAndConvertAllScenarios(ByRef FileNum As Integer, ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single) As Integer
        If EXE_Mode Then On Error Resume Next

        Dim ScenErr As Integer
        Dim ScenError As String
        Dim k As Integer
        ReadAndConvertAllScenarios = 0

        ' Fluids are read when converting Arrow to Chamber or XStream to PropertyTableXlsx, or
        ' when the file comes from the current application.
        Dim IsConvertingArrowModel As Boolean = OrigFileAppNum = appNumbers.appNumberArrow
        Dim IsConvertingChamberModel As Boolean = IsConvertingArrowModel And GetAppNumber("") = appNumbers.appNumberChamber
        Dim IsConvertingPropertyTableXlsx As Boolean = OrigFileAppNum = appNumbers.appNumberXStream And GetAppNumber("") = appNumbers.appNumberPropertyTableXlsx
        If IsConvertingChamberModel Or IsConvertingPropertyTableXlsx _
            Or OrigFileAppNum = GetAppNumber("") Then
            For k = 1 To NumScenarios
                FORMMDI.displayStatus("Reading Scenario #" & ToSTR(k) & " of " & ToSTR(NumScenarios) & " -- Fluid Data")
                ' ScenError is returned by reference; any non-empty value sends control to
                ' EndWithError, which maps it to -1.
                ScenarioMgr.Scenario(k).ReadScenarioFluids_Arrow(FileNum, k, OrigFileAppNum, OrigFileVer, ScenError)
                If Not String.IsNullOrEmpty(ScenError) Then GoTo EndWithError
            Next
        End If

        For k = 1 To NumScenarios
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(k) & " of " & ToSTR(NumScenarios) & " -- Visual Report Control")
            ScenarioMgr.Scenario(k).ReadScenarioVRControl(FileNum, k, OrigFileAppNum, OrigFileVer, ScenError)
            If Not String.IsNullOrEmpty(ScenError) Then GoTo EndWithError
        Next

        ' Library connections are read only from Mercury or Titan files.
        If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
            For k = 1 To NumScenarios
                FORMMDI.displayStatus("Reading Scenario #" & ToSTR(k) & " of " & ToSTR(NumScenarios) & " -- Libraries")
                ScenarioMgr.Scenario(k).ReadScenarioDBConnections(FileNum, k, OrigFileAppNum, OrigFileVer, ScenError)
                If Not String.IsNullOrEmpty(ScenError) Then GoTo EndWithError
            Next
        End If

        'Read Junctions for all Scenarios
        For k = 1 To NumScenarios
            ' DoEvents keeps the interface responsive and lets a click on the cancel form register
            ' between scenarios.
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Function
            End If

            ' ScenError is preset as a label, so a missing heading returns -1. The heading
            ' includes the scenario name, so it must match the name read by ScenarioManagerRead.
            ScenError = "Scenario Junctions"
            Dim ReadString = "[JUNCTIONS -- SCENARIO #" & ToSTR(k) & " -- " & ScenarioMgr.Scenario(k).Name & "]"
            NEWFindHeading(FileNum, ReadString, ScenErr, False, False)
            If ScenErr > 0 Then GoTo EndWithError
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(k) & " of " & ToSTR(NumScenarios) & " -- Junction Data")
            ScenErr = ScenarioMgr.Scenario(k).ReadScenarioJctData(FileNum, OrigFileAppNum, OrigFileVer)
            ' ScenError is cleared here so that the reader's own nonzero code is returned instead
            ' of -1.
            If ScenErr <> 0 Then ScenError = "" : GoTo EndWithError
        Next

        'Read Pipes for all Scenarios
        For k = 1 To NumScenarios
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Function
            End If

            ScenError = "Scenario Pipes"
            Dim ReadString = "[PIPES -- SCENARIO #" & ToSTR(k) & " -- " & ScenarioMgr.Scenario(k).Name & "]"
            NEWFindHeading(FileNum, ReadString, ScenErr, False, False)
            If ScenErr > 0 Then GoTo EndWithError
            FORMMDI.displayStatus("Reading Scenario #" & ToSTR(k) & " of " & ToSTR(NumScenarios) & " -- Pipe Data")
            ScenErr = ScenarioMgr.Scenario(k).ReadScenarioPipeData(FileNum, OrigFileAppNum, OrigFileVer)
            If ScenErr <> 0 Then ScenError = "" : GoTo EndWithError
        Next

        'All scenario data should be read in now
        FORMMDI.displayStatus("Setting Up Registries")
        Dim TagRegister As New Dictionary(Of Integer, String)
        ' Two registers are built starting from scenario 1, and the overload is chosen by the
        ' dictionary type passed.
        SetTagRegisterOnReadIn(1, TagRegister)
        Dim RegisterByTag As New Dictionary(Of Integer, Tuple(Of String, Integer))
        SetTagRegisterOnReadIn(1, RegisterByTag)

        'Break execution if requested to cancel
        Application.DoEvents()
        If Not FormCancelGlobal Is Nothing Then
            If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Function
        End If

        ' The shared parent arrays are emptied before traversal, so no data from a previous load
        ' is seen.
        NumParentJcts = 0
        ReDim mvarParentJctTags(1)
        ReDim mvarParentJctData(1)
        NumParentPipes = 0
        ReDim mvarParentPipeTags(1)
        ReDim mvarParentPipeData(1)

        ' ItemArray is 1-based with one slot per scenario. RecurseAndBuildFullDataStrings fills it
        ' in traversal order starting at scenario 1 and sets ItemCount.
        Dim ItemArray(NumScenarios) As Integer
        Dim ItemCount As Integer = 0
        ' PipeObj is reset to two slots, with a fresh Pipe_Cls at index 0, before any rebuild
        ' runs.
        ReDim PipeObj(1)
        PipeObj(0) = New Pipe_Cls
        RecurseAndBuildFullDataStrings(1, OrigFileAppNum, OrigFileVer, ItemCount, ItemArray, True, False)

        ' Forward pass: full data strings are rebuilt in traversal order.
        For j = 1 To ItemCount
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Function
            End If
            FORMMDI.displayStatus("Convert and Rebuild Full Data Strings - " & j)

            k = ItemArray(j)
            ScenarioMgr.Scenario(k).RebuildFullDataStrings(OrigFileAppNum, OrigFileVer)
        Next

        ' Reverse pass over the same order, so every scenario is reset against its parent's lists
        ' after the forward rebuild has finished.
        For j = ItemCount To 1 Step -1
            Application.DoEvents()
            If Not FormCancelGlobal Is Nothing Then
                If FormCancelGlobal.DialogResult = DialogResult.Cancel Then Exit Function
            End If

            k = ItemArray(j)
            FORMMDI.displayStatus("Rebuild Changed Data Strings - " & j)

            'Get the parent's list of base junctions first
            If k > 1 Then
                Dim parentName As String = ScenarioMgr.Scenario(k).Parent
                Dim ParentScenarioIndex = ScenarioMgr.GetScenarioIndex(parentName)

                NumParentJcts = ScenarioMgr.Scenario(ParentScenarioIndex).NumScenarioJctsTotal
                ReDim mvarParentJctTags(NumParentJcts)
                ReDim mvarParentJctData(NumParentJcts)
                NumParentPipes = ScenarioMgr.Scenario(ParentScenarioIndex).NumScenarioPipesTotal
                ReDim mvarParentPipeTags(NumParentPipes)
                ReDim mvarParentPipeData(NumParentPipes)

                With ScenarioMgr.Scenario(ParentScenarioIndex)
                    For IDnum = 1 To NumParentJcts
                        ' The parent's lists are 0-based while the scratch arrays are 1-based,
                        ' hence IDnum - 1.
                        mvarParentJctTags(IDnum) = .GetJctTagAndNameFromList(IDnum - 1, 1)
                        mvarParentJctData(IDnum) = .ScenarioJctListData(IDnum - 1, True)
                    Next
                    For IDnum = 1 To NumParentPipes
                        mvarParentPipeTags(IDnum) = .GetPipeTagAndNameFromList((IDnum - 1), 1)
                        mvarParentPipeData(IDnum) = .ScenarioPipeListData(IDnum - 1, True)
                    Next
                End With

                ' The shared arrays are refilled for each child just before this call, so at this
                ' point they hold the current parent's junction and pipe lists.
                ScenarioMgr.Scenario(k).ResetDataAsChildOf(ParentScenarioIndex, False, True)
            Else
                NumParentJcts = 0
                ReDim mvarParentJctTags(NumParentJcts)
                ReDim mvarParentJctData(NumParentJcts)
                NumParentPipes = 0
                ReDim mvarParentPipeTags(NumParentPipes)
                ReDim mvarParentPipeData(NumParentPipes)

                ScenarioMgr.Scenario(k).ResetDataAsChildOf(0, False, True)
            End If
        Next

        Exit Function

EndWithError:
        ' A non-empty ScenError marks a named step failure and becomes -1; otherwise the reader's
        ' code passes through.
        If Not String.IsNullOrEmpty(ScenError) Then ScenErr = -1
        Return ScenErr
    End Function

    ''' <summary>
    ''' All five result collections are recreated, so results from an earlier call are discarded.
    ''' AllJcts is not reset and keeps accumulating. ScenarioIndex -1 scans every scenario; any
    ''' other value scans only that scenario and passes True to ScenarioJctListData.
    ''' </summary>
    Friend Sub GetOldModelJctDisplaySettings(Optional ScenarioIndex As Integer = -1)
        JctsWithWSName = New List(Of Integer)
        JctsWithWSNumber = New List(Of Integer)
        JctsWithWSColor = New List(Of Integer)
        JctWSColorList = New List(Of Color)
        JctsWithWSImageSize = New Dictionary(Of Integer, Single)

        Dim ThisJct As New JunctionCommon
        ' One temporary junction is reused to parse every string.
        ThisJct.ThisIsATempObj = True

        Dim Stuff As String
        Dim StartScenarioIndex As Integer = 1
        Dim EndScenarioIndex As Integer = mvarNumScenarios
        If ScenarioIndex > -1 Then StartScenarioIndex = ScenarioIndex : EndScenarioIndex = ScenarioIndex
        For j = StartScenarioIndex To EndScenarioIndex
            For i = 0 To mvarScenario(j).NumScenarioJcts - 1
                Stuff = mvarScenario(j).ScenarioJctListData(i, ScenarioIndex > -1)
                ' Deleted or malformed strings are skipped: those containing "DELETED" or four
                ' consecutive empty fields, or those starting or ending with a comma.
                If Stuff.Contains("DELETED") Or Stuff.Contains(",,,,") Or Stuff.StartsWith(",") Or Stuff.EndsWith(",") Then Continue For
                ThisJct.ParseData(Stuff, True, appNumbers.appNumberCurrent, 0, -1)
                ' Numbers are de-duplicated because the same junction appears in several
                ' scenarios; for colour and size, the first scenario scanned wins.
                If ThisJct.IsTextShownOnWksp(scenarioWSLabelStyle.scenarioWSLabelStyleCompName) Then If Not JctsWithWSName.Contains(ThisJct.Number) Then JctsWithWSName.Add(ThisJct.Number)
                If ThisJct.IsTextShownOnWksp(scenarioWSLabelStyle.scenarioWSLabelStyleCompNum) Then If Not JctsWithWSNumber.Contains(ThisJct.Number) Then JctsWithWSNumber.Add(ThisJct.Number)
                If Not ThisJct.WSLabelColor = Color.Empty Then
                    If Not ThisJct.WSLabelColor = ToolboxData(ThisJct.JctType).UserDefaultColor Then
                        ' JctWSColorList is parallel to JctsWithWSColor, because items are only
                        ' ever added to both together, so index i of one matches index i of the
                        ' other.
                        If Not JctsWithWSColor.Contains(ThisJct.Number) Then
                            JctsWithWSColor.Add(ThisJct.Number)
                            JctWSColorList.Add(ThisJct.WSLabelColor)
                        End If
                    End If
                End If
                If Not ThisJct.ImageSize = -1 Then
                    If Not ThisJct.ImageSize = WorkspacePref.JunctionIconSize Then
                        If Not JctsWithWSImageSize.Keys.Contains(ThisJct.Number) Then
                            ' The value stored is the JunctionSizesPct entry for the image size,
                            ' not the raw size, and only sizes that differ from
                            ' WorkspacePref.JunctionIconSize are kept.
                            JctsWithWSImageSize.Add(ThisJct.Number, JunctionSizesPct(ThisJct.ImageSize))
                        End If
                    End If
                End If
                If Not AllJcts.Contains(ThisJct.Number) Then AllJcts.Add(ThisJct.Number)
            Next
        Next
        ThisJct = Nothing

    End Sub

    ''' <summary>
    ''' Works like the junction scan, with four label flags. Colour is compared against
    ''' WorkspacePref.PipeColor, and thickness against WorkspacePref.PipeLineThickness. Thickness is
    ''' stored raw and AllPipes is not reset.
    ''' </summary>
    Friend Sub GetOldModelPipeDisplaySettings(Optional ScenarioIndex As Integer = -1)
        PipesWithWSName = New List(Of Integer)
        PipesWithWSNumber = New List(Of Integer)
        PipesWithWSSize = New List(Of Integer)
        PipesWithWSSchedule = New List(Of Integer)
        PipesWithWSColor = New List(Of Integer)
        PipeWSColorList = New List(Of Color)
        PipesWithWSImageSize = New Dictionary(Of Integer, Integer)

        Dim ThisPipe As New Pipe_Cls
        ThisPipe.ThisIsATempObj = True

        Dim Stuff As String
        Dim StartScenarioIndex As Integer = 1
        Dim EndScenarioIndex As Integer = mvarNumScenarios
        If ScenarioIndex > -1 Then StartScenarioIndex = ScenarioIndex : EndScenarioIndex = ScenarioIndex
        For j = StartScenarioIndex To EndScenarioIndex
            For i = 0 To mvarScenario(j).NumScenarioPipes - 1
                Stuff = mvarScenario(j).ScenarioPipeListData(i, ScenarioIndex > -1)
                If Stuff.Contains("DELETED") Or Stuff.Contains(",,,,") Or Stuff.StartsWith(",") Or Stuff.EndsWith(",") Then Continue For
                ThisPipe.ParseData(Stuff, appNumbers.appNumberCurrent, 0)
                If ThisPipe.IsTextShownOnWksp(pipeBasicTextData.pipeBasicTextCompName) Then If Not PipesWithWSName.Contains(ThisPipe.Number) Then PipesWithWSName.Add(ThisPipe.Number)
                If ThisPipe.IsTextShownOnWksp(pipeBasicTextData.pipeBasicTextCompNum) Then If Not PipesWithWSNumber.Contains(ThisPipe.Number) Then PipesWithWSNumber.Add(ThisPipe.Number)
                If ThisPipe.IsTextShownOnWksp(pipeBasicTextData.pipeBasicTextPipeSize) Then If Not PipesWithWSSize.Contains(ThisPipe.Number) Then PipesWithWSSize.Add(ThisPipe.Number)
                If ThisPipe.IsTextShownOnWksp(pipeBasicTextData.pipeBasicTextPipeSchedule) Then If Not PipesWithWSSchedule.Contains(ThisPipe.Number) Then PipesWithWSSchedule.Add(ThisPipe.Number)
                If Not ThisPipe.PipeColor = Color.Empty Then
                    If Not ThisPipe.PipeColor = WorkspacePref.PipeColor Then
                        If Not PipesWithWSColor.Contains(ThisPipe.Number) Then
                            PipesWithWSColor.Add(ThisPipe.Number)
                            ' PipeWSColorList stays index-aligned with PipesWithWSColor, because
                            ' both are added to together.
                            PipeWSColorList.Add(ThisPipe.PipeColor)
                        End If
                    End If
                End If
                If Not ThisPipe.PipeThickness = -1 Then
                    If Not ThisPipe.PipeThickness = WorkspacePref.PipeLineThickness Then
                        If Not PipesWithWSImageSize.Keys.Contains(ThisPipe.Number) Then
                            PipesWithWSImageSize.Add(ThisPipe.Number, ThisPipe.PipeThickness)
                        End If
                    End If
                End If
                If Not AllPipes.Contains(ThisPipe.Number) Then AllPipes.Add(ThisPipe.Number)
            Next
        Next
        ThisPipe = Nothing

    End Sub
    ''' <summary>
    ''' Returns (display text parameters converted, colour map found). When InitialAnalysis is True,
    ''' the method only reports what would be converted and creates no layers.
    ''' </summary>
    Friend Function GetIndividualScenarioVRSettings(ByVal ScenarioIndex As Integer, Optional InitialAnalysis As Boolean = False) As Tuple(Of Boolean, Boolean)
        Dim ReturnFlag1 As Boolean = False
        Dim ReturnFlag2 As Boolean = False

        ' The list is recreated before the conversion call, and its count afterwards decides the
        ' first flag.
        VRParamsConvertedForLayers = New List(Of ParameterCombination)
        ScenarioMgr.Scenario(ScenarioIndex).ConvertScenarioVRParamsToDisplayTextLayerParams(Nothing)
        If VRParamsConvertedForLayers.Count > 0 Then
            If Not InitialAnalysis Then CreateLayerFromConvertedParams(VRParamsConvertedForLayers, True, ScenarioMgr.Scenario(ScenarioIndex).FullPath, True)
            ReturnFlag1 = True
        End If

        ' A Nothing result means the scenario has no colour map to import, so the second flag
        ' stays False.
        Dim ImportedColorMap As ColorMapInfo = ScenarioMgr.Scenario(ScenarioIndex).ConvertScenarioVRColorMapToColorMapLayer()
        If Not ImportedColorMap Is Nothing Then
            If Not InitialAnalysis Then CreateImportedColorMapLayer(ImportedColorMap, ScenarioMgr.Scenario(ScenarioIndex).FullPath)
            ReturnFlag2 = True
        End If

        Return Tuple.Create(Of Boolean, Boolean)(ReturnFlag1, ReturnFlag2)
    End Function

#End Region

End Class
