' Keeps a named group of design alert parameters that apply to one object type, together with a
' sorted map from object tag to object index for the pipes or junctions the group covers.
' Parameters sit in a 1-based array whose slot 0 is never used. The group and its parameters are
' written to comma-separated text by BuildData and read back by ParseData in the same field order.
' Each time step, hit results go out as integer records through GetOutFileRecArray and come back
' through SetOutFileRecArray. ResetAllDAHitStatus copies the object map into arrays for every
' parameter; AddDAParameter calls it, while the object add and remove methods do not.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Text

Friend Class DesignAlertGroup
    '***************************************************************************************************
    '   DESIGN ALERTS
    '***************************************************************************************************

    Friend DASetID As Integer
    Friend DASetName As String
    Friend DASetObjType As ComponentData.objtypesEnum
    Friend ActionType As actiontypeEnum
    Friend NumDesignAlertParams As Integer
    ''' <summary>
    ''' Filled from index 1 to NumDesignAlertParams; index 0 stays empty, so the upper bound always
    ''' equals the count.
    ''' </summary>
    Friend DesignAlertParam() As DesignAlert

    ''' <summary>
    ''' Key is the object tag and value is the object index. Keys are sorted, so every enumeration
    ''' below runs in ascending tag order.
    ''' </summary>
    Private ObjectDictionary As SortedDictionary(Of Integer, Integer)

    Enum actiontypeEnum
        actiontypeAny_OR = 0
        actiontypeAll_AND = 1
    End Enum
    'Alert groups could be all 'AND' (all need to hit to trigger the Alert) or any 'OR' (only one needs to be hit to trigger the Alert)

    Public Sub New()
        ObjectDictionary = New SortedDictionary(Of Integer, Integer)
    End Sub

    Public ReadOnly Property GetDASetId As Integer
        Get
            Return DASetID
        End Get
    End Property

    Public ReadOnly Property GetDASetName As String
        Get
            Return DASetName
        End Get
    End Property

    '---------------------------------------------------------------------------------------------------
    Friend Function AddDAParameter(ByRef NewParamType As Integer, ByRef NewMinMax As Integer, ByRef NewValue As Single, ByRef NewUnits As String) As Integer
        Try
            ' The count is raised first, and ReDim Preserve then keeps the old entries and adds
            ' one slot. For example, with 2 parameters the bounds become 0..3 and the new
            ' parameter goes into slot 3.
            NumDesignAlertParams = NumDesignAlertParams + 1
            ReDim Preserve DesignAlertParam(NumDesignAlertParams)
            DesignAlertParam(NumDesignAlertParams) = New DesignAlert
            With DesignAlertParam(NumDesignAlertParams)
                ' The parameter always takes the group's object type, not a type passed in by the
                ' caller.
                .ObjType = DASetObjType
                .Parameter = NewParamType
                .MinMax = NewMinMax
                .Value = NewValue
                .Units = NewUnits
                ' Resets every parameter, the new one included, against the current object map, so
                ' every parameter gets status entries for the same objects.
                ResetAllDAHitStatus()
            End With
            ' Returns the new 1-based slot, or 0 if an exception was caught.
            Return NumDesignAlertParams
        Catch ex As Exception
            Return 0
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------
    Friend Sub FillDAParamListBox(ByRef LocalListBox As RENVEVIAListBox, ByVal DAIndex As Integer)
        Try
            ' A DAIndex of 0 fills the list with all parameters, and a positive one fills it with
            ' just that parameter; an index above the count leaves the list box untouched.
            If (DAIndex > NumDesignAlertParams) Then
                Exit Sub
            End If
            Dim ListStr As String
            Dim StartIndex As Integer
            Dim StopIndex As Integer
            If (DAIndex = 0) Then
                StartIndex = 1
                StopIndex = NumDesignAlertParams
            Else
                StartIndex = DAIndex
                StopIndex = DAIndex
            End If
            ' The adds are bracketed by BindStart and BindEnd, and each list item carries its
            ' parameter's 1-based index as its value, so a selection maps straight back to
            ' DesignAlertParam.
            LocalListBox.BindStart()
            Dim i As Integer
            For i = StartIndex To StopIndex
                ListStr = DesignAlertParam(i).GetDisplayString()
                With LocalListBox
                    .RENVEVIAListAdd(ListStr, i)
                End With
            Next i
            LocalListBox.BindEnd()
            LocalListBox.ClearSelected()
        Catch ex As Exception
        End Try
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub RemoveDAParameter(ByRef RevmoveIndex As Integer)

        ' An index outside 1..count is ignored without any change.
        If (RevmoveIndex < 1) Or (RevmoveIndex > NumDesignAlertParams) Then
            Exit Sub
        End If

        Dim i As Integer
        ' Each later entry moves down one slot before the array shrinks. For example, with 4
        ' parameters and index 2 removed, slot 3 moves to 2, slot 4 moves to 3, and the count
        ' becomes 3 with bounds 0..3.
        For i = RevmoveIndex To (NumDesignAlertParams - 1)
            DesignAlertParam(i) = DesignAlertParam(i + 1)
        Next i
        NumDesignAlertParams = NumDesignAlertParams - 1
        ReDim Preserve DesignAlertParam(NumDesignAlertParams)
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub ClearAllDAParameters()
        NumDesignAlertParams = 0
        ' Leaves an array with only the unused slot 0, which matches the 1-based layout.
        ReDim DesignAlertParam(NumDesignAlertParams)
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub CopyMeFrom(ByRef OtherDASet As DesignAlertGroup, ByRef OnlyParamData As Boolean, ByRef MakeNewID As Boolean)

        Dim DACounter As Integer
        With OtherDASet
            ' With OnlyParamData set, this group keeps its own id, name, object type and action
            ' type, and only the parameters and objects are taken from the other group. MakeNewID
            ' takes a fresh id from DesignAlertMgr instead of the source id.
            If (OnlyParamData = False) Then
                If (MakeNewID) Then
                    DASetID = DesignAlertMgr.GetNextDASetID()
                Else
                    DASetID = .DASetID
                End If
                DASetName = .DASetName
                DASetObjType = .DASetObjType
                ActionType = .ActionType
            End If
            ' The count is zeroed without a ReDim; each AddDAParameter below resizes the array
            ' with ReDim Preserve as it rebuilds the list.
            NumDesignAlertParams = 0
            For DACounter = 1 To .NumDesignAlertParams
                With .DesignAlertParam(DACounter)
                    ' Parameters are rebuilt through AddDAParameter, so their ObjType comes from
                    ' this group's DASetObjType. During this loop the resets run against this
                    ' group's old object map, because the objects are copied only at the end.
                    AddDAParameter(.Parameter, .MinMax, .Value, .Units)
                End With
            Next DACounter
            For DACounter = 1 To .NumDesignAlertParams
                ' This assignment must come after every AddDAParameter call, each of which resets
                ' the hit status of every parameter; it puts back the source parameter's hit
                ' status in place of the reset one.
                DesignAlertParam(DACounter).DAHitStatusDict = .DesignAlertParam(DACounter).DAHitStatusDict
            Next DACounter
            ' CopyObjectListTo clears this group's map before filling it, so the object list
            ' matches the source exactly.
            OtherDASet.CopyObjectListTo(ObjectDictionary)
        End With
    End Sub

    '---------------------------------------------------------------------------------------------------
    Friend Function BuildData() As String
        Dim DACounter As Integer
        Dim OutputString As StringBuilder

        OutputString = New StringBuilder()

        ' In EXE_Mode any error skips the failing statement and serialization goes on, so a
        ' partial string can still be returned.
        If (EXE_Mode) Then
            On Error Resume Next
        End If

        OutputString.Append(DASetID.ToString())
        ' Record layout: id, name, object type, action type, parameter count, then each
        ' parameter's own fields. ParseData reads them back in exactly this order.
        OutputString.Append("," & RemoveFluidComma(DASetName, "", True))
        ' The enums are written as integers through CInteger.
        OutputString.Append("," & CInteger(DASetObjType, False).ToString())
        OutputString.Append("," & CInteger(ActionType, False).ToString())
        OutputString.Append("," & NumDesignAlertParams.ToString())

        For DACounter = 1 To NumDesignAlertParams
            OutputString.Append("," & DesignAlertParam(DACounter).BuildData())
        Next DACounter

        Return OutputString.ToString()

    End Function
    '---------------------------------------------------------------------------------------------------
    Friend Function ParseData(ByRef DataString As String, ByVal IsBuildFile As Boolean) As Integer
        Dim DACounter As Integer

        ' As in BuildData, in EXE_Mode errors skip the failing statement, so the parse goes on
        ' past a bad field.
        If (EXE_Mode) Then
            On Error Resume Next
        End If

        ' StartPos begins at the first character, and the same StartPos and SepType are passed to
        ' every read below, in the order BuildData writes the fields.
        Dim StartPos As Integer = 1
        Dim SepType As Integer = 0
        Dim IntData As Integer
        Dim ErrNumber As Integer

        Dim StringData As String
        GetIntegerData(DataString, StartPos, SepType, IntData, ErrNumber)
        ' A build file keeps its stored id; any other source gets a fresh id from DesignAlertMgr.
        If (IsBuildFile) Then
            DASetID = IntData
        Else
            DASetID = DesignAlertMgr.GetNextDASetID()
        End If
        GetStringData(DataString, StartPos, SepType, StringData, ErrNumber, True)
        DASetName = AddFluidComma(StringData, True)
        GetIntegerData(DataString, StartPos, SepType, IntData, ErrNumber)
        DASetObjType = IntData
        GetIntegerData(DataString, StartPos, SepType, IntData, ErrNumber)
        ActionType = IntData
        GetIntegerData(DataString, StartPos, SepType, IntData, ErrNumber)
        NumDesignAlertParams = IntData
        ' The array is sized to the parsed count, so a count of 0 leaves only the unused slot 0.
        ReDim DesignAlertParam(NumDesignAlertParams)
        For DACounter = 1 To NumDesignAlertParams
            DesignAlertParam(DACounter) = New DesignAlert
            DesignAlertParam(DACounter).ParseData(DataString, StartPos, SepType, ErrNumber)
            ' ObjType is set after the parameter's own parse, so the group's object type always
            ' takes precedence.
            DesignAlertParam(DACounter).ObjType = DASetObjType
        Next DACounter
        ' Returns the ErrNumber left after the last read, and a value set by an earlier read may
        ' be replaced by a later one.
        Return ErrNumber
    End Function

    '---------------------------------------------------------------------------------------------------

    Friend Sub AddObjectTag(ByVal ObjectTag As Integer)

        Try
            ' A tag that is already listed is ignored.
            If ObjectDictionary.ContainsKey(ObjectTag) Then
                Return
            End If

            Dim ObjectIndex As Integer

            ' Pipes take their index from PipeIndexFromTag; junctions and the pump, heat
            ' exchanger, valve and tank summaries take it from JctIndexFromTag. Any other object
            ' type is stored with index 0.
            Select Case DASetObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    ObjectIndex = PipeIndexFromTag(ObjectTag)
                Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                    ObjectIndex = JctIndexFromTag(ObjectTag)
            End Select

            ObjectDictionary.Add(ObjectTag, ObjectIndex)

        Catch ex As Exception
        End Try


    End Sub

    Friend Sub AddObjectIndex(ByVal ObjectIndex As Integer)
        Dim ObjectTag As Integer

        Try
            ' Duplicates are found by index here, which needs a scan of all values rather than a
            ' key lookup.
            If ObjectDictionary.ContainsValue(ObjectIndex) Then
                ' object already listed - exit so no exception is raised.
                Return
            End If

            ' The tag is read from the Number of the indexed object. For object types outside
            ' these cases it stays 0, so a second such add would hit key 0 again and the Add
            ' exception would be swallowed.
            Select Case DASetObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    ObjectTag = PipeObj(ObjectIndex).Number
                Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                    ObjectTag = JctObj(ObjectIndex).Number
            End Select


            ObjectDictionary.Add(ObjectTag, ObjectIndex)

        Catch ex As Exception
        End Try

    End Sub

    Friend Function IsObjectTagUsed(ByRef ObjectTag As Integer) As Boolean

        Return ObjectDictionary.ContainsKey(ObjectTag)

    End Function

    Friend Function IsObjectIndexUsed(ByRef ObjectIndex As Integer) As Boolean

        ' ContainsValue scans every entry, so this costs more than IsObjectTagUsed as the list
        ' grows.
        Return ObjectDictionary.ContainsValue(ObjectIndex)

    End Function

    Friend Sub RemoveObjectTag(ByVal ObjectTag As Integer)

        Try
            ' SortedDictionary.Remove returns False for a missing tag rather than throwing, so
            ' removing an unlisted tag does nothing.
            ObjectDictionary.Remove(ObjectTag)
        Catch ex As Exception
        End Try

    End Sub

    Friend Sub ClearAllObjects()
        ObjectDictionary.Clear()
    End Sub

    Friend Sub CopyObjectListTo(ByRef TargetObjList As SortedDictionary(Of Integer, Integer))
        ' The target is emptied first, so it ends up holding only this group's pairs.
        TargetObjList.Clear()
        For Each ObjectTag As Integer In ObjectDictionary.Keys
            TargetObjList.Add(ObjectTag, ObjectDictionary.Item(ObjectTag))
        Next
    End Sub

    Friend Function NumObjectsListed() As Integer
        Return ObjectDictionary.Count
    End Function

    ''' <summary>
    ''' ListIndex is a 1-based position in ascending tag order. For example, with pairs {5→12, 9→3},
    ''' ListIndex 2 returns 3.
    ''' </summary>
    Friend Function GetObjectIndexInList(ByVal ListIndex As Integer) As Integer

        Dim Counter As Integer = 0
        For Each ObjectIndex As Integer In ObjectDictionary.Values
            Counter += 1
            If (Counter = ListIndex) Then
                Return ObjectIndex
            End If
        Next

        ' A position out of range returns 0, which cannot be told apart from an object whose index
        ' is 0.
        Return 0

    End Function

    ''' <summary>
    ''' Uses the same 1-based position in tag order as GetObjectIndexInList, so the same ListIndex
    ''' gives a matching tag and index.
    ''' </summary>
    Friend Function GetObjectTagInList(ByVal ListIndex As Integer) As Integer

        Dim Counter As Integer = 0
        For Each ObjectTag As Integer In ObjectDictionary.Keys
            Counter += 1
            If (Counter = ListIndex) Then
                Return ObjectTag
            End If
        Next

        Return 0

    End Function

    '---------------------------------------------------------------------------------------------------
    Friend Sub CheckDAHitStatus(ByVal TimeStep As Long)
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub CheckDAHitStatusForceSets(ByVal ForceSetID As Integer, ByVal ForceValues() As Single, ByVal TimeStep As Long)
    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub ResetAllDAHitStatus()

        Dim DAIndex As Integer
        Dim ObjTags() As Integer
        Dim ObjIndices() As Integer
        Dim ObjStatus() As Integer

        Dim ObjCounter As Integer

        ' For the listed object types, builds parallel 1-based arrays of tag, index and zero
        ' status from the map in tag order. For example, two objects give arrays with bounds 0..2
        ' and ObjCounter 2.
        Select Case DASetObjType
            Case ComponentData.objtypesEnum.objtypePipe
                ReDim ObjTags(ObjectDictionary.Count)
                ReDim ObjIndices(ObjectDictionary.Count)
                ReDim ObjStatus(ObjectDictionary.Count)
                ObjCounter = 0
                For Each ObjectTag As Integer In ObjectDictionary.Keys
                    ObjCounter += 1
                    ObjTags(ObjCounter) = ObjectTag
                    ObjIndices(ObjCounter) = ObjectDictionary.Item(ObjectTag)
                    ObjStatus(ObjCounter) = 0
                Next
            Case objtypesEnum.objtypeJct, objtypesEnum.objtypePumpSummary, objtypesEnum.objtypeHexSummary, objtypesEnum.objtypeValveSummary, objtypesEnum.objtypeTankSummary
                ReDim ObjTags(ObjectDictionary.Count)
                ReDim ObjIndices(ObjectDictionary.Count)
                ReDim ObjStatus(ObjectDictionary.Count)
                ObjCounter = 0
                For Each ObjectTag As Integer In ObjectDictionary.Keys
                    ObjCounter += 1
                    ObjTags(ObjCounter) = ObjectTag
                    ObjIndices(ObjCounter) = ObjectDictionary.Item(ObjectTag)
                    ObjStatus(ObjCounter) = 0
                Next
            ' Force sets are filled from the map the same way, although AddObjectTag stores index
            ' 0 for them.
            Case ComponentData.objtypesEnum.objtypeForceSet
                ReDim ObjTags(ObjectDictionary.Count)
                ReDim ObjIndices(ObjectDictionary.Count)
                ReDim ObjStatus(ObjectDictionary.Count)
                ObjCounter = 0
                For Each ObjectTag As Integer In ObjectDictionary.Keys
                    ObjCounter += 1
                    ObjTags(ObjCounter) = ObjectTag
                    ObjIndices(ObjCounter) = ObjectDictionary.Item(ObjectTag)
                    ObjStatus(ObjCounter) = 0
                Next
        End Select

        ' For object types outside these cases, the arrays stay unallocated and ObjCounter stays 0
        ' when they are handed to each parameter.
        For DAIndex = 1 To NumDesignAlertParams
            DesignAlertParam(DAIndex).ResetAllDAHitStatus(DASetObjType, ObjCounter, ObjTags, ObjIndices, ObjStatus)
        Next DAIndex

    End Sub

    '---------------------------------------------------------------------------------------------------
    Friend Sub dbgPrintAllHitStatus()

        ' Debug.Print produces output only in debug builds, and each parameter's hit list is
        ' headed by its 1-based number and display string.
        For DAIndex As Integer = 1 To NumDesignAlertParams
            Debug.Print("     **** #" & DAIndex.ToString() & " - " & DesignAlertParam(DAIndex).GetDisplayString() & " ****")
            DesignAlertParam(DAIndex).dbgPrintAllHitStatus()
        Next
    End Sub

    '---------------------------------------------------------------------------------------------------

    Friend Sub GetOutputDisplayStrings_DEAD(ByRef CheckObjectType As ComponentData.objtypesEnum, ByRef NumItemsInHitString As Integer, ByRef HitDispString() As String)


    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub AddDAHitsToMessageManager()

        Dim DACounter As Integer
        ' Hits are forwarded one parameter at a time, in parameter order.
        For DACounter = 1 To NumDesignAlertParams
            DesignAlertParam(DACounter).AddDAHitsToMessageManager()
        Next

    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Function GetTotalDAOutputRecords() As Integer
        Dim DA As Integer
        Dim NumDAOutputRecords As Integer
        Dim NumDAParamOutputRecords As Integer

        ' The two group records match the DASetID and count that GetOutFileRecArray writes. For
        ' example, parameters needing 5 and 3 records give a total of 10.
        NumDAOutputRecords = 2                                  'dasetid, NumDesignAlertParams
        For DA = 1 To NumDesignAlertParams
            NumDAParamOutputRecords = DesignAlertParam(DA).GetTotalDAOutputRecords()
            NumDAOutputRecords = NumDAOutputRecords + NumDAParamOutputRecords
        Next

        Return NumDAOutputRecords

    End Function
    '---------------------------------------------------------------------------------------------------
    Friend Sub GetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer, ByRef TempCount As Integer)
        '-----------------------------------------------------------------------------------------------
        'Purpose: Write to the output records the hit status of each Design Alert parameter.
        '       - Note that the hit status is reset each time step. It is either on or off.
        '         It does not cumulate over several time steps.
        '-----------------------------------------------------------------------------------------------
        Dim DA As Integer

        ' TempCount points at the last filled record on entry and is incremented before each
        ' write, so it points at the last record written when the method returns.
        Try

            'Add record number and write DA set id and the number of DA parameters
            TempCount = TempCount + 1
            OutFileRecs(TempCount) = DASetID  'DASetID
            TempCount = TempCount + 1
            OutFileRecs(TempCount) = NumDesignAlertParams 'NumDesignAlertParams

            For DA = 1 To NumDesignAlertParams
                ' Each parameter writes its own records after the group's two, in parameter order.
                DesignAlertParam(DA).GetOutFileRecArray(NumRecords, OutFileRecs, TempCount)
            Next
        Catch ex As Exception

        End Try

    End Sub
    '---------------------------------------------------------------------------------------------------
    Friend Sub SetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer, ByRef ReadNumNumRecsPerObj As Integer, ByRef CurrentRecord As Integer)
        '-----------------------------------------------------------------------------------------------
        'Purpose:       Read from the output records the hit status of each Design Alert.
        '       - Note that the hit status is reset each time step. It is either on or off.
        '         It does not cumulate over several time steps.
        '-----------------------------------------------------------------------------------------------
        Dim ObjectTag As Integer
        Dim ObjectType As ComponentData.objtypesEnum
        Dim NumInstancesPerFieldInRecord As Integer

        Try

            'Read the number of DA parameters
            CurrentRecord = CurrentRecord + 1
            ' Reading starts at the parameter count, so on entry CurrentRecord must sit at the
            ' record before it, which in the layout written by GetOutFileRecArray is the DASetID.
            Dim NumDesignAlertGroupParams As Integer = OutFileRecs(CurrentRecord)  'NumDesignAlertParams

            For DA As Integer = 1 To NumDesignAlertGroupParams 'loop across DA parameters

                'Now read DA object type and either object tag or number of objects flagging the DA
                CurrentRecord = CurrentRecord + 1
                ' Each parameter's block starts with two records, read here, before the
                ' parameter's own method reads the rest.
                ObjectTag = OutFileRecs(CurrentRecord)
                CurrentRecord = CurrentRecord + 1
                ObjectType = OutFileRecs(CurrentRecord)


                Select Case DA

                    Case Is > 0
                        'Follow per object
                        DesignAlertParam(DA).SetOutFileRecArray(NumRecords, OutFileRecs, ReadNumNumRecsPerObj, CurrentRecord)

                    Case Else
                        'No objects hit DA for this time step.
                        '-------------------------------------------------------------------------------
                        'All DAs have no object entries 
                        '-------------------------------------------------------------------------------
                        CurrentRecord = CurrentRecord + 1
                        NumInstancesPerFieldInRecord = OutFileRecs(CurrentRecord)  'Number of object "Per DA" = 0

                        ' Skips the per-object records: the object count times
                        ' ReadNumNumRecsPerObj.
                        CurrentRecord = CurrentRecord + (NumInstancesPerFieldInRecord * ReadNumNumRecsPerObj)

                End Select

            Next 'DA
            '
        Catch ex As Exception

        End Try

    End Sub

    '---------------------------------------------------------------------------------------------------
    Friend Function IsEquivalentTo(ByVal OtherDAGroup As DesignAlertGroup) As Boolean
        ' Identity, name, types and parameter count must match before any deeper comparison is
        ' made.
        If DASetID <> OtherDAGroup.DASetID Then Return False
        If DASetName <> OtherDAGroup.DASetName Then Return False
        If DASetObjType <> OtherDAGroup.DASetObjType Then Return False
        If ActionType <> OtherDAGroup.ActionType Then Return False
        If NumDesignAlertParams <> OtherDAGroup.NumDesignAlertParams Then Return False
        ' Parameters are compared pairwise by position, so the same parameters in a different
        ' order are not equivalent.
        For DACounter = 1 To NumDesignAlertParams
            If Not DesignAlertParam(DACounter).IsEquivalentTo(OtherDAGroup.DesignAlertParam(DACounter)) Then Return False
        Next

        ' Equal counts plus every tag present with the same index in the other map means the two
        ' maps hold identical pairs.
        If ObjectDictionary.Count <> OtherDAGroup.ObjectDictionary.Count Then Return False
        For Each kvp As KeyValuePair(Of Integer, Integer) In ObjectDictionary
            If Not OtherDAGroup.ObjectDictionary.ContainsKey(kvp.Key) Then Return False
            If Not OtherDAGroup.ObjectDictionary(kvp.Key) = kvp.Value Then Return False
        Next
        Return True
    End Function
End Class
