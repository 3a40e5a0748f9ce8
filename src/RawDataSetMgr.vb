''' <summary>
''' Keeps a growing, 1-based array of RawDataSet objects, each identified by a RefKey string, plus
''' the count of slots in use; slot 0 is never filled. Sets are created by key, found by a linear
''' key search and removed by shifting later slots down, so a set's index changes whenever a set
''' below it is destroyed. The same array feeds two file sections: the sets themselves, and the
''' per-object references to them. The reference reader reads one line per set already loaded, so
''' the set section must be read first. The remaining methods keep the references held in each set
''' in step as scenarios, junctions and keys change.
''' </summary>
Friend Class RawDataSetMgr

#Region "Data Declarations"

    ''' <summary>
    ''' Number of slots in use in mvarRawDataSet; valid indexes run from 1 to this value.
    ''' </summary>
    Private mvarNumRawDataSets As Integer
    ''' <summary>
    ''' The array can be longer than the count after ClearAllRawDataSets or after the last set is
    ''' destroyed, so every loop is bounded by mvarNumRawDataSets, not by the array's upper bound.
    ''' </summary>
    Private mvarRawDataSet() As RawDataSet

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Returns Nothing for an index outside 1 to the count, because the property value is left
    ''' unassigned in that case.
    ''' </summary>
    Default Friend ReadOnly Property RawDataSet(ByVal Index As Integer) As RawDataSet
        Get
            ' In EXE_Mode a failing statement is skipped and execution resumes at the next one;
            ' the same switch opens most methods in this class.
            If GlobalDeclarations.EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumRawDataSets Then
                RawDataSet = mvarRawDataSet(Index)
            End If
        End Get
    End Property

    Friend ReadOnly Property NumRawDataSets As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property

#End Region

#Region "Public Methods"

    Friend Sub WriteAllRawDataSets(ByRef StreamWriter As IO.StreamWriter)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim I As Integer

        ' Unreferenced sets are dropped first, so the count written below matches the set lines
        ' that follow and no orphaned set is saved.
        ClearUnusedDataSets()

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[RAW DATA SETS]")
        ' ReadAllRawDataSets reads this count back to know how many set lines follow the heading.
        StreamWriter.WriteLine("Number Raw Data Sets= " & ToSTR(mvarNumRawDataSets))

        For I = 1 To mvarNumRawDataSets
            StreamWriter.WriteLine(RawDataSet(I).BuildDataSetData(True))
        Next I
    End Sub

    ''' <summary>
    ''' Writes one reference line per set, in the same order as the set section;
    ''' OnlyIncludeScenariosWritten is handed to each set, which builds its own line.
    ''' </summary>
    Friend Sub WriteAllRawDataReferences(ByRef StreamWriter As IO.StreamWriter, ByVal OnlyIncludeScenariosWritten As Boolean)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim I As Integer

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[RAW DATA REFERENCES]")
        For I = 1 To mvarNumRawDataSets
            StreamWriter.WriteLine(RawDataSet(I).BuildDataSetReference(OnlyIncludeScenariosWritten))
        Next I
    End Sub

    ''' <summary>
    ''' Reads the section written by WriteAllRawDataSets: after the heading and count, the first
    ''' token of each line is taken as its RefKey, and the new set then parses the whole line again
    ''' from position 1.
    ''' </summary>
    Friend Sub ReadAllRawDataSets(ByRef FileNum As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Parse the RAW DATA SETS from a file

        Dim LineString As String
        Dim NumSets As Integer
        Dim n As Integer, RetVal As Integer
        Dim RefKey As String
        Dim Pos As Integer
        Dim SepType As Integer
        Dim ErrorStatus As Integer

        NEWFindHeading(FileNum, "[RAW DATA SETS]", ErrorStatus, False, False)
        ' A missing heading or count returns at once and leaves the current sets unchanged.
        If ErrorStatus <> 0 Then Exit Sub

        NEWReadNumberOfItems(FileNum, "Number Raw Data Sets", NumSets, ErrorStatus, False)
        If ErrorStatus <> 0 Then Exit Sub

        For n = 1 To NumSets
            LineString = NewLineInput(FileNum)
            LineString = LineString.Trim
            Pos = 1
            GetStringData(LineString, Pos, SepType, RefKey, ErrorStatus, True)
            ' CreateRawDataSet returns 0 for a key already present, so a duplicate line is
            ' consumed but ignored and the first set with that key is kept.
            RetVal = CreateRawDataSet(RefKey)
            If RetVal > 0 Then
                Pos = 1
                mvarRawDataSet(RetVal).ParseDataSetData(LineString, Pos, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The number of lines read comes from the sets already loaded, so ReadAllRawDataSets must run
    ''' first; a line whose key matches no set is read and skipped.
    ''' </summary>
    Friend Sub ReadRawDataReferences(ByRef FileNum As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Parse the RAW DATA SET REFERENCES from a file

        Dim RetVal As Integer
        Dim RefKey As String, LineString As String
        Dim n As Integer, Pos As Integer
        Dim SepType As Integer
        Dim ErrorStatus As Integer

        NEWFindHeading(FileNum, "[RAW DATA REFERENCES]", ErrorStatus, False, False)
        If ErrorStatus <> 0 Then
            ' Without a reference section no lines are parsed, and
            ' ScenarioMgr.SetRawDataRefForScenarios is called with 0 instead.
            ScenarioMgr.SetRawDataRefForScenarios(0)
            Exit Sub
        End If

        For n = 1 To mvarNumRawDataSets
            LineString = NewLineInput(FileNum)
            LineString = LineString.Trim
            Pos = 1
            GetStringData(LineString, Pos, SepType, RefKey, ErrorStatus, True)
            RetVal = GetDataSetIndex(RefKey)
            If RetVal > 0 Then
                Pos = 1
                mvarRawDataSet(RetVal).ParseDataSetReferences(LineString, Pos)
            End If
        Next
    End Sub

#End Region

#Region "Global Methods"

    ''' <summary>
    ''' Only tags are compared, so a reference from any scenario counts; an unknown SetKey gives
    ''' False.
    ''' </summary>
    Friend Function IsObjectReferenced(ByVal SetKey As String, ByVal ObjTag As Integer) As Boolean
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Returns True if RawDataSet with SetKey contains a reference to ObjTag

        Dim i As Integer
        Dim DataSetIndex As Integer

        IsObjectReferenced = False

        ' First, get a pointer to the DataSet and then we no longer to have to call the collection class
        ' to get the handle in the loops

        DataSetIndex = GetDataSetIndex(SetKey)
        If DataSetIndex > 0 Then
            With mvarRawDataSet(DataSetIndex)
                For i = 1 To .NumRefObjects
                    If .RefObject(i) = ObjTag Then
                        IsObjectReferenced = True
                        Exit For
                    End If
                Next i
            End With
        End If
    End Function

    ''' <summary>
    ''' For each scenario under the current path whose list holds the object, the object's reference
    ''' to OriginalKey is dropped for that scenario. For object type 1 with a non-empty NewKey, the
    ''' junction's data for that scenario is then reloaded, and a reference to NewKey is added only
    ''' where that stored data names NewKey.
    ''' </summary>
    Friend Sub ChangeRawDataRefsOnDataSetChange(ByVal CurrentObjTag As Integer, CurrentObjType As Integer, OriginalKey As String, NewKey As String)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim RDS_index As Integer
        Dim ScenarioReferenceIndex As Integer
        Dim TypeNum As Integer
        Dim ScenarioNameOrTypeNum As String
        Dim ScenarioNum As Integer
        Dim MyPumpIndex As Integer

        For ScenarioNum = 1 To ScenarioMgr.NumScenarios
            If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(ScenarioNum).FullPath, ScenarioMgr.CurrentPathName) Then
                ScenarioReferenceIndex = ScenarioMgr.Scenario(ScenarioNum).FindObjIndexInScenarioList(CurrentObjType, CurrentObjTag, 1, False)
                ' -1 means the object is not in this scenario's list, so its references for that
                ' scenario are left alone.
                If ScenarioReferenceIndex > -1 Then
                    RDS_index = GetDataSetIndex(OriginalKey)
                    ' We make sure we remove a reference to the original data set which no longer works in the object.
                    If RDS_index > 0 Then
                        mvarRawDataSet(RDS_index).RemoveRefObj(CurrentObjTag, ScenarioNum)
                    End If
                    If CurrentObjType = 1 And Not EmptyString(NewKey) Then
                        ' The value at position 3 of this list entry is converted to the junction
                        ' type number tested below.
                        ScenarioNameOrTypeNum = ScenarioMgr.Scenario(ScenarioNum).GetJctTagAndNameFromList(ScenarioReferenceIndex, 3)
                        TypeNum = CInteger(ScenarioNameOrTypeNum)
                        ' Runs before the checks below, which read their file names from
                        ' GlobalDeclarations.AllJctTypeObj.
                        ScenarioMgr.SetAllJctDataObj(ScenarioNum, CurrentObjTag) 'update junction
                        If TypeNum = 17 Then
                            ' Assign new Reference Data Set in scenarios:
                            With GlobalDeclarations.AllJctTypeObj.JPump

                                ' Type 17 is checked against each pump configuration's file name,
                                ' so every configuration naming NewKey makes its own
                                ' AddRawDataReference call; two matching configurations give two
                                ' calls.
                                For MyPumpIndex = 1 To .NumConfigs
                                    If (.PumpConfig(MyPumpIndex).RawDataFileName = NewKey) Then
                                        RawDataManager.AddRawDataReference(NewKey, CurrentObjTag, ScenarioNum, 1)
                                    End If
                                Next MyPumpIndex
                            End With
                        ElseIf GlobalDeclarations.AllJctTypeObj.RawDataFileName = NewKey Then
                            RawDataManager.AddRawDataReference(NewKey, CurrentObjTag, ScenarioNum, 1)
                        End If

                    End If
                End If
            End If
        Next ScenarioNum
    End Sub

    ''' <summary>
    ''' Returns -1 when RefObjTag is 0, 0 when RefKey names no set, and otherwise whatever AddRefObj
    ''' returns.
    ''' </summary>
    Friend Function AddRawDataReference(ByVal RefKey As String, ByVal RefObjTag As Integer, ByVal RefObjTagScenNum As Integer, ByVal RefObjType As Integer) As Integer
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Adds the object tagged by RefObjTag to the RawDataSet's collection of objects which
        ' reference the RawDataSet

        Dim RDS_index As Integer

        RDS_index = RawDataManager.GetDataSetIndex(RefKey)
        If RefObjTag = 0 Then
            AddRawDataReference = -1
        Else
            If RDS_index > 0 Then
                AddRawDataReference = RawDataManager(RDS_index).AddRefObj(RefObjTag, RefObjTagScenNum, RefObjType)
            End If
        End If
    End Function

    ''' <summary>
    ''' An unknown RefKey is ignored.
    ''' </summary>
    Friend Sub RemoveRawDataReference(ByVal RefKey As String, ByVal RefObjTag As Integer, ByVal RefObjTagScenNum As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Removes the object tagged by RefObjTag from the RawDataSet's collection of objects which
        ' reference the RawDataSet

        Dim RDS_index As Integer

        RDS_index = RawDataManager.GetDataSetIndex(RefKey)
        If RDS_index > 0 Then
            RawDataManager(RDS_index).RemoveRefObj(RefObjTag, RefObjTagScenNum)
        End If
    End Sub

    ''' <summary>
    ''' Only sets whose RefObjType equals ObjType are searched, so the same tag recorded under
    ''' another object type is kept.
    ''' </summary>
    Friend Sub RemoveAllReferencesOfTag(ByVal ObjTag As Integer, ByVal ObjType As Integer, ByVal ScenarioIndex As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim i As Integer
        For i = 1 To mvarNumRawDataSets
            With mvarRawDataSet(i)
                If .RefObjType = ObjType Then
                    .RemoveRefObj(ObjTag, ScenarioIndex)
                End If
            End With
        Next i
    End Sub

    ''' <summary>
    ''' Every set applies the deletion and shift itself, so scenario numbers held across all sets
    ''' stay consistent with each other.
    ''' </summary>
    Friend Sub DeleteAndShiftScenarioReferences(ByRef ScenarioIndex As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        ' deletes scenario object reference tags to data sets from the selected scenario
        ' and shifts subsequent data set object tags upward..
        Dim i As Integer
        For i = 1 To mvarNumRawDataSets
            mvarRawDataSet(i).DeleteAndShiftScenarioReferences(ScenarioIndex)
        Next i
    End Sub

    ''' <summary>
    ''' With no arguments every set is printed; with only StartSetNum, just that set; with both, the
    ''' range, e.g. (2, 4) prints sets 2, 3 and 4.
    ''' </summary>
    Friend Sub PrintRawDataReferences(Optional ByRef StartSetNum As Integer = 0, Optional ByRef EndSetNum As Integer = 0)
        Dim i As Integer, IFrom As Integer, IThru As Integer
        If StartSetNum <= 0 Then
            IFrom = 1
            IThru = mvarNumRawDataSets
        Else
            IFrom = StartSetNum
            If EndSetNum <= 0 Then
                IThru = StartSetNum
            Else
                IThru = EndSetNum
            End If
        End If

        ' Only the upper bound is checked; a start or end past the count prints a debug message
        ' with the maximum and nothing else.
        If IFrom > mvarNumRawDataSets Or IThru > mvarNumRawDataSets Then
            Debug.Print("Invalid set #. Max = " & ToSTR(mvarNumRawDataSets))
            Exit Sub
        End If
        For i = IFrom To IThru
            mvarRawDataSet(i).PrintRawDataReferences()
        Next i
    End Sub

    ''' <summary>
    ''' Moves object type 1 references from OldRefKey's set to NewRefKey's set, for the current
    ''' scenario and for scenarios under the current path. In the current scenario it also copies
    ''' data from CurrentObj into each other referencing junction. Nothing happens if either key is
    ''' unknown or CurrentObjType is not 1.
    ''' </summary>
    Friend Sub UpdateDataForAllReferences(ByRef CurrentObj As JunctionCommon, ByVal CurrentObjType As Integer, ByVal OldRefKey As String, ByVal NewRefKey As String, Optional DataType As Integer = 0)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Updates all objects that reference the RawDataSet with NewRefKey

        Dim i As Integer
        Dim OldSetIndex As Integer
        Dim NewSetIndex As Integer
        Dim ObjTag As Integer
        Dim ObjTagIndex As Integer
        Dim ObjScenarioNum As Integer
        Dim PumpConfiguration As Integer


        ' With equal keys both indexes match, so no reference is moved and only the copying below
        ' runs for current-scenario entries.
        If OldRefKey = NewRefKey Then
            NewSetIndex = GetDataSetIndex(NewRefKey)
            OldSetIndex = NewSetIndex
        Else
            NewSetIndex = GetDataSetIndex(NewRefKey)
            OldSetIndex = GetDataSetIndex(OldRefKey)
        End If
        If NewSetIndex = 0 Then Exit Sub
        If OldSetIndex = 0 Then Exit Sub

        If CurrentObjType = 1 Then
            i = 1
            ' NumRefObjects is read again on each pass because moving a reference shrinks the old
            ' set's list. i advances only when the entry at i stays, so after a move the entry now
            ' at i is examined next; this relies on RemoveRefObj closing the gap.
            Do While i <= RawDataSet(OldSetIndex).NumRefObjects
                ObjTag = RawDataSet(OldSetIndex).RefObject(i)
                ObjScenarioNum = RawDataSet(OldSetIndex).RefObjectScenarioNum(i)
                If ObjScenarioNum = ScenarioMgr.CurrentNumber Then

                    If OldSetIndex <> NewSetIndex Then
                        ' Remove the dataset reference from the old set
                        RemoveRawDataReference(OldRefKey, ObjTag, ScenarioMgr.CurrentNumber)
                        ' add to the new set
                        Dim newsetAddReference = AddRawDataReference(NewRefKey, ObjTag, ScenarioMgr.CurrentNumber, 1)
                    Else
                        i = i + 1
                    End If
                    ' CurrentObj is skipped because it is the source of the copy, and tag 0 is
                    ' skipped.
                    If ObjTag <> CurrentObj.Number And ObjTag > 0 Then
                        ObjTagIndex = JctIndexFromTag(ObjTag)
                        If ObjTagIndex > 0 Then
                            Select Case DataType
                                ' DataType 0 copies the general data with CopyMeFrom option 6 and
                                ' points the junction at the new key.
                                Case 0
                                    ' update general configurations.
                                    GlobalDeclarations.JctObj(ObjTagIndex).CopyMeFrom(CurrentObj, 6)
                                    GlobalDeclarations.JctObj(ObjTagIndex).RawDataFileName = NewRefKey
                                    ' Update pump station configurations.
                                Case 7
                                    ' DataType 7 only changes pump junctions, and only the
                                    ' configuration that used OldRefKey; CopyJctTypeFrom is given
                                    ' that configuration's index negated.
                                    If GlobalDeclarations.JctObj(ObjTagIndex).JctType = JunctionTypeEnum.PUMP Then
                                        ' Update configurations for each pump station.
                                        PumpConfiguration = GlobalDeclarations.JctObj(ObjTagIndex).GetRawDataConfigIndex(OldRefKey)
                                        If PumpConfiguration > 0 Then
                                            GlobalDeclarations.JctObj(ObjTagIndex).JPump.CopyJctTypeFrom(CurrentObj, -PumpConfiguration)
                                            GlobalDeclarations.JctObj(ObjTagIndex).JPump.PumpConfig(PumpConfiguration).RawDataFileName = NewRefKey
                                        End If
                                    End If
                            End Select
                        End If
                    End If

                Else
                    ' no need to continue with old key reference if the original scenario has been deleted
                    If ObjScenarioNum > 0 Then
                        ' References from other scenarios move only when that scenario lies under
                        ' the current path; all others stay on OldRefKey.
                        If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(ObjScenarioNum).FullPath, ScenarioMgr.CurrentPathName) Then
                            If OldSetIndex <> NewSetIndex Then
                                ' Remove the dataset reference from the old set
                                RemoveRawDataReference(OldRefKey, ObjTag, ObjScenarioNum)
                                ' add to the new set
                                Dim newsetAddReference = AddRawDataReference(NewRefKey, ObjTag, ObjScenarioNum, 1)
                            Else
                                i = i + 1
                            End If
                        Else
                            i = i + 1
                        End If
                    Else
                        i = i + 1
                    End If

                End If
            Loop
        End If
    End Sub

#End Region

#Region "Protected Methods"

    Private Sub Class_Initialize_Renamed()
        mvarNumRawDataSets = 0
    End Sub
    ''' <summary>
    ''' Starts with no sets; the array is first allocated by CreateRawDataSet.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    Private Sub Class_Terminate_Renamed()
        ClearAllRawDataSets()
        mvarRawDataSet = Nothing
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Linear search by RefKey that returns the first match's index, or the default 0 when none
    ''' matches; every caller treats 0 as not found.
    ''' </summary>
    Friend Function GetDataSetIndex(ByVal RefKey As String) As Integer
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        Dim i As Integer

        For i = 1 To mvarNumRawDataSets
            If RefKey = mvarRawDataSet(i).RefKey Then
                GetDataSetIndex = i
                Exit Function
            End If
        Next i
    End Function

    ''' <summary>
    ''' Later sets move down one slot, so their indexes drop by one. For example, with 4 sets,
    ''' destroying set 2 moves set 3 to slot 2 and set 4 to slot 3, leaving a count of 3. The array
    ''' is not resized when the count reaches 0.
    ''' </summary>
    Friend Sub DestroyRawDataSet(ByRef DataSetIndex As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Destroys an active RawDataSet by removing it from array of active RawDataSets

        Dim i As Integer

        ' Shift cells Above DataSetIndex down below it.
        For i = DataSetIndex To mvarNumRawDataSets - 1
            mvarRawDataSet(i) = mvarRawDataSet(i + 1)
        Next i

        ' Clear last DataSet created
        mvarRawDataSet(mvarNumRawDataSets) = Nothing

        ' Resize the array
        mvarNumRawDataSets = mvarNumRawDataSets - 1
        If mvarNumRawDataSets > 0 Then ReDim Preserve mvarRawDataSet(mvarNumRawDataSets)
    End Sub

    ''' <summary>
    ''' Entries are released and the count reset, but the array keeps its length; the next
    ''' CreateRawDataSet resizes it with ReDim Preserve.
    ''' </summary>
    Friend Sub ClearAllRawDataSets()
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Destroys all active RawDataSets

        Dim i As Integer

        For i = mvarNumRawDataSets To 1 Step -1
            mvarRawDataSet(i) = Nothing
        Next i

        mvarNumRawDataSets = 0
    End Sub

    ''' <summary>
    ''' Tries RDS1, RDS2 and so on, and returns the first key that no set uses; Repeat stays True
    ''' only for an unused candidate. With RDS1 and RDS3 present it returns RDS2.
    ''' </summary>
    Friend Function GetNextRawDataRef() As String
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Generates a unique Reference Key for creation of a new RawDataSet

        Dim Repeat As Boolean
        Dim RefNum As Integer
        Dim RefKey As String
        Dim i As Integer

        Do
            RefNum = RefNum + 1
            RefKey = "RDS" & ToSTR(RefNum)
            Repeat = True
            For i = 1 To mvarNumRawDataSets
                If mvarRawDataSet(i).RefKey = RefKey Then Repeat = False : Exit For
            Next i
        Loop Until Repeat
        GetNextRawDataRef = RefKey
    End Function

    ''' <summary>
    ''' Each set clears its references for ScenarioNum; the sets themselves stay until
    ''' ClearUnusedDataSets removes the empty ones.
    ''' </summary>
    Friend Sub ClearAllReferences(ByRef ScenarioNum As Integer)
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        '       Clear references in all RawDataSetS
        Dim i As Integer

        For i = 1 To mvarNumRawDataSets
            mvarRawDataSet(i).ClearAllReferences(ScenarioNum)
        Next i
    End Sub

    Friend Sub ClearUnusedDataSets()
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Clears RawDataSets which are no longer being referenced

        Dim i As Integer

        ' Counts down because DestroyRawDataSet shifts higher slots down, and going backwards
        ' those slots have already been checked, so none is skipped.
        For i = mvarNumRawDataSets To 1 Step -1
            If mvarRawDataSet(i).NumRefObjects = 0 Then
                DestroyRawDataSet(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Returns the new set's index, which is always the new count, or 0 when RefKey is already
    ''' used; the new set starts with only its RefKey assigned.
    ''' </summary>
    Friend Function CreateRawDataSet(ByVal RefKey As String) As Integer
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' Creates a new RawDataSet by adding a new cell to the array mvarRawDataSet

        If GetDataSetIndex(RefKey) > 0 Then
            CreateRawDataSet = 0
        Else
            mvarNumRawDataSets = mvarNumRawDataSets + 1
            ReDim Preserve mvarRawDataSet(mvarNumRawDataSets)
            mvarRawDataSet(mvarNumRawDataSets) = New RawDataSet
            mvarRawDataSet(mvarNumRawDataSets).RefKey = RefKey
            CreateRawDataSet = mvarNumRawDataSets
        End If
    End Function

#End Region

End Class
