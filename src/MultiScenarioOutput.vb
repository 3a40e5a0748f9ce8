''' <summary>
''' The seven lists are parallel: row n of the grid is item n of each list, and slot 0 holds a
''' placeholder. Every list has NumItems + 1 items once a row is added, and none after ClearAll.
''' </summary>
Friend Class MultiScenarioOutput

    'this class holds the view grid and chart items
    '   for Multi-Scenario output viewing
    '   it replicates the item index structure
    '   in the scenario object index array
    '   but only has one entry for object in the base scenarios so it only
    '       display data once for multiple scenarios

    'Object index
    '   used for invoking component forms
    'GridType index
    '   used to determine display properties of row and
    '   also specifies whether object has been assigned a
    '   multi-scen output object index if not scenen picture

    'current scenario index
    '   holds the index of the current scenarios location in
    '   the scenario object index array
    'Scenario Item tag
    '   holds the specific typed index of the item
    '   ...so for an element you can reference the elementList
    '   array with this index to extract the type and other
    '   index references
    'Scenario Object Array index
    '   holds alows posting to scenario object array

    'DispText
    '   displayed in the grid
    'ObjTypeIndex
    '   object's ScenarioObjectTypes index
    Friend GridType As ComponentData.objtypesEnum

    Private mvarNumItems As Integer
    Private mvarObjIndex As New System.Collections.Generic.List(Of Integer)                 'used for invoking component forms
    Private mvarCurrentScenObjIndex As New System.Collections.Generic.List(Of Integer)      'position of object in list of objects for that scenario
    Private mvarObjTag As New System.Collections.Generic.List(Of Integer)                  'position of object data in the sceanrio's objects' specific types list (ex: elementData.element#, ComponentData.node#
    Private mvarScenIndex As New System.Collections.Generic.List(Of Integer)
    Private mvarMSOutScenIndex As New System.Collections.Generic.List(Of Integer)               'holds corresponding row in regular scenario output table
    Private mvarDispText As New System.Collections.Generic.List(Of String)                 'holds the text to be displayed in the grid
    Private mvarObjTypeIndex As New System.Collections.Generic.List(Of Integer)             'holds the index of the object's type in the scenario's object type


    ''' <summary>
    ''' Arguments are passed ByRef but only read. In EXE_Mode a line that raises an error is skipped
    ''' and the following Adds still run.
    ''' </summary>
    Friend Sub AddGridItem(ByRef LocalObjIndex As Integer, ByRef LocalCurrentScenarioObjIndex As Integer, ByRef LocalTag As Integer, ByRef LocalScenIndex As Integer, ByRef LocalMSOutScenIndex As Integer, ByRef LocalDispText As String, ByRef LocalObjTypeIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        mvarNumItems += 1

        ' ClearAll resets the count to 0, so the placeholder row is added again on the next call.
        If mvarNumItems = 1 Then
            'initialize first element so both lists have same base
            mvarObjIndex.Add(0)
            mvarCurrentScenObjIndex.Add(0)
            mvarObjTag.Add(0)
            mvarScenIndex.Add(0)
            mvarMSOutScenIndex.Add(0)
            mvarDispText.Add("0")
            mvarObjTypeIndex.Add(0)
        End If

        mvarObjIndex.Add(LocalObjIndex)
        mvarCurrentScenObjIndex.Add(LocalCurrentScenarioObjIndex)
        mvarObjTag.Add(LocalTag)
        mvarScenIndex.Add(LocalScenIndex)
        mvarMSOutScenIndex.Add(LocalMSOutScenIndex)
        mvarDispText.Add(LocalDispText)
        mvarObjTypeIndex.Add(LocalObjTypeIndex)

    End Sub


    Friend Sub ClearAll()

        mvarNumItems = 0
        mvarObjIndex.Clear()
        mvarCurrentScenObjIndex.Clear()
        mvarObjTag.Clear()              'position of object data in the sceanrio's objects' specific types list (ex: elementData.element#, ComponentData.node#
        mvarScenIndex.Clear()
        mvarMSOutScenIndex.Clear()
        mvarDispText.Clear()
        mvarObjTypeIndex.Clear()

    End Sub

    ''' <summary>
    ''' Returns the row of FindTag when that row belongs to InScenario, and otherwise 0, which is
    ''' never a real row.
    ''' </summary>
    Friend Function GetRowFromTag(ByRef FindTag As Integer, ByRef InScenario As Integer) As Integer

        'this function is used to find the object in the multi-scenario
        'output object table that corresponds to the passed object index,
        '(and resides in the passed scenario) so that the output text can
        'be changed.

        If EXE_Mode Then On Error Resume Next

        Dim ReturnVal As Integer

        ' IndexOf returns only the first row carrying this tag. A later row with the same tag in
        ' InScenario is not found.
        ReturnVal = mvarObjTag.IndexOf(FindTag)

        ' Index 0 is the placeholder (tag 0) and -1 means not found, so both are excluded.
        If (ReturnVal > 0) And (ReturnVal < mvarScenIndex.Count) Then
            If mvarScenIndex.Item(ReturnVal) = InScenario Then
                'object was found so it must be in the passed scenario - return result
                GetRowFromTag = ReturnVal
                Exit Function
            End If
        End If

    End Function

    Friend ReadOnly Property NumItems() As Integer
        Get
            NumItems = mvarNumItems
        End Get
    End Property

    ''' <summary>
    ''' Each getter returns 0, or Nothing for DispText, when Index is outside 1 to NumItems.
    ''' </summary>
    Default Friend ReadOnly Property ObjIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then ObjIndex = mvarObjIndex.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property CurrentScenarioObjIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then CurrentScenarioObjIndex = mvarCurrentScenObjIndex.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property ObjTag(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then ObjTag = mvarObjTag.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property ScenIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then ScenIndex = mvarScenIndex.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property MSOutScenIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then MSOutScenIndex = mvarMSOutScenIndex.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property DispText(ByVal Index As Integer) As String
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then DispText = mvarDispText.Item(Index)
        End Get
    End Property

    Friend ReadOnly Property ObjTypeIndex(ByVal Index As Integer) As Integer
        Get
            If (Index > 0) And (Index <= mvarNumItems) Then ObjTypeIndex = mvarObjTypeIndex.Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' RefRowIndex(i) is the old row number to place at row i, and it must hold a valid row from 1
    ''' to NumItems for each i. For example 3, 1, 2 moves old row 3 to the top and shifts rows 1 and
    ''' 2 down one.
    ''' </summary>
    Friend Sub ReOrderGridInfo(ByRef RefRowIndex() As Integer)

        'used when a column is sorted by the user, to reorder the data

        If EXE_Mode Then On Error Resume Next

        'don't go if there are no items to re-order
        If mvarNumItems <= 1 Then Exit Sub

        Dim i As Integer
        ' Copies are taken first because the lists are overwritten in place, and later rows may
        ' still need values that an earlier step would already have replaced.
        Dim NewGridIndex As New List(Of Integer)
        Dim NewObjTagIndex As New List(Of Integer)
        Dim NewChartPickIndex As New List(Of Integer)
        Dim NewScenIndex As New List(Of Integer)                'holds scenario number for element/node
        Dim NewMSOutScenIndex As New List(Of Integer)           'holds corresponding row in regular scenario output table
        Dim NewDispText As New List(Of String)
        Dim NewObjTypeIndex As New List(Of Integer)             'holds the index of the object's type in the scenario's object type

        'initialize arrays
        NewGridIndex.Add(0)
        NewObjTagIndex.Add(0)
        NewChartPickIndex.Add(0)
        NewScenIndex.Add(0)
        NewMSOutScenIndex.Add(0)
        NewDispText.Add("0")
        NewObjTypeIndex.Add(0)

        'setup re-order arrays
        For i = 1 To mvarNumItems
            NewGridIndex.Add(mvarObjIndex.Item(i))
            ' The copy names do not match their sources: NewObjTagIndex holds CurrentScenObjIndex
            ' and NewChartPickIndex holds ObjTag. The pairing in the second loop must keep to
            ' this.
            NewObjTagIndex.Add(mvarCurrentScenObjIndex.Item(i))
            NewChartPickIndex.Add(mvarObjTag.Item(i))
            NewScenIndex.Add(mvarScenIndex.Item(i))
            NewMSOutScenIndex.Add(mvarMSOutScenIndex.Item(i))
            NewDispText.Add(mvarDispText.Item(i))
            NewObjTypeIndex.Add(mvarObjTypeIndex.Item(i))
        Next i

        'load new array info into class internal array
        For i = 1 To mvarNumItems
            ' A RefRowIndex value of 0 would pull in the placeholder values.
            mvarObjIndex.Item(i) = NewGridIndex.Item(RefRowIndex(i))
            mvarCurrentScenObjIndex.Item(i) = NewObjTagIndex.Item(RefRowIndex(i))
            mvarObjTag.Item(i) = NewChartPickIndex.Item(RefRowIndex(i))
            mvarScenIndex.Item(i) = NewScenIndex.Item(RefRowIndex(i))
            mvarMSOutScenIndex.Item(i) = NewMSOutScenIndex.Item(RefRowIndex(i))
            mvarDispText.Item(i) = NewDispText.Item(RefRowIndex(i))
            mvarObjTypeIndex.Item(i) = NewObjTypeIndex.Item(RefRowIndex(i))
        Next i

    End Sub

    Private Sub Class_Initialize_Renamed()
        mvarNumItems = 0
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        ClearAll()
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub
End Class
