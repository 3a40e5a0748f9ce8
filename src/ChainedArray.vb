''' <summary>
''' Keys and items live in 1-based parallel arrays; index 0 is never used and means no key or end of
''' chain. Each key owns a doubly linked chain of item slots. An item next index of 0 ends a chain
''' and -1 marks a freed slot that AddItem reuses. Item indices therefore stay fixed until that item
''' is removed, while key indices shift when an earlier key is removed.
''' </summary>
Friend Class ChainedArray
    'dbg class for efficiently storing chained information
    Private mvarNumKeys As Integer
    Private mvarKeys() As Object
    Private mvarKeyCount() As Integer
    Private mvarKeyStartIndex() As Integer
    '
    Private mvarMaxIndex As Integer
    Private mvarNextIndex As Integer 'next free index
    '
    Private mvarItemValue() As Object
    Private mvarItemNextIndex() As Integer
    Private mvarItemPrevIndex() As Integer

    Friend Function AddItem(ByRef KeyName As Object, ByRef ItemData As Object, Optional ByRef AllowDuplicates As Boolean = False) As Integer
        If EXE_Mode Then On Error Resume Next
        'KeyName = the item belongs to this key.
        'AllowDuplicates = true to specify that it is OK to add dups.
        'return the index of the added item.
        'if zero is returned, then the item already existed in the key chain
        '  (and AllowDuplicates was false), OR another exception occured
        Dim ItemInd As Integer
        Dim KeyIndex As Integer = 0
        Dim DupIndex As Integer
        Dim PrevItemIndex As Integer
        Dim WorkIndex As Integer

        'make sure key exists
        KeyIndex = GetKeyIndex(KeyName)
        ' Keys are never created here; AddKey must run first.
        If KeyIndex = 0 Then Return 0
        'travel to the end of the (possibly empty) chain
        PrevItemIndex = 0
        DupIndex = 0
        ' The whole chain is walked even after a duplicate turns up, because the new item links
        ' after the last element, which PrevItemIndex ends on.
        WorkIndex = mvarKeyStartIndex(KeyIndex)
        Do While WorkIndex <> 0
            If mvarItemValue(WorkIndex) = ItemData Then
                DupIndex = WorkIndex
            End If
            PrevItemIndex = WorkIndex
            WorkIndex = mvarItemNextIndex(WorkIndex)
        Loop

        'now, prevItemIndex will be 0 (if this is the 1st element to add to the link)
        'or will be the last element in the current link
        'make sure a duplicated item should be added to the link
        If (DupIndex = 0) Or AllowDuplicates Then

            ' In an empty store mvarNextIndex is 1 and mvarMaxIndex is 0, so the first add grows
            ' the arrays to 1 and moves the pointer to 2. The pointer never exceeds mvarMaxIndex +
            ' 1, so the arrays grow one slot at a time.
            ItemInd = mvarNextIndex  'get the next available

            'resize the item array if it is full
            If ItemInd > mvarMaxIndex Then
                ReDim Preserve mvarItemValue(ItemInd)
                ReDim Preserve mvarItemNextIndex(ItemInd)
                ReDim Preserve mvarItemPrevIndex(ItemInd)
                mvarMaxIndex = ItemInd
            End If

            'update the item value array with the new item
            mvarItemValue(ItemInd) = ItemData
            'terminate the next link
            mvarItemNextIndex(ItemInd) = 0
            'point back uplink
            mvarItemPrevIndex(ItemInd) = PrevItemIndex

            'update old last entry (if there were other entries in this link)
            If PrevItemIndex > 0 Then
                'there was a last element, so point to this new one
                mvarItemNextIndex(PrevItemIndex) = ItemInd
            Else
                'first entry, so update the keyarray
                mvarKeyStartIndex(KeyIndex) = ItemInd
            End If

            'update the item count in the key array
            mvarKeyCount(KeyIndex) = mvarKeyCount(KeyIndex) + 1

            'reset the pointer to the next available index
            ResetNextIndexPointer()

            AddItem = ItemInd
        Else
            'dup entry found, and dups disallowed
            AddItem = 0
        End If

    End Function

    Friend Function AddKey(ByRef KeyName As Object) As Boolean
        If EXE_Mode Then On Error Resume Next

        'return true if the item was added
        'return false if it was already there
        'KeyName is a unique string to help identify the attached data group

        If GetKeyIndex(KeyName) > 0 Then Return False

        mvarNumKeys = mvarNumKeys + 1
        ' Key arrays grow by one per new key, with slot 0 unused. A duplicate name is refused
        ' before this point.
        ReDim Preserve mvarKeys(mvarNumKeys)
        ReDim Preserve mvarKeyCount(mvarNumKeys)
        ReDim Preserve mvarKeyStartIndex(mvarNumKeys)
        'items added to the link start empty
        mvarKeys(mvarNumKeys) = KeyName
        mvarKeyCount(mvarNumKeys) = 0      'no items in chain yet
        mvarKeyStartIndex(mvarNumKeys) = 0 'no link yet
        Return True
    End Function

    ''' <summary>
    ''' Takes item indices as returned by AddItem. Indices outside 1 to mvarMaxIndex give Nothing,
    ''' while a freed slot within range returns its cleared value.
    ''' </summary>
    Default Friend ReadOnly Property ArrayItem(ByVal ItemIndex As Integer) As Object
        Get
            If ItemIndex > 0 And ItemIndex <= mvarMaxIndex Then
                ArrayItem = mvarItemValue(ItemIndex)
            Else
                ArrayItem = Nothing
            End If
        End Get
    End Property

    Friend ReadOnly Property NumKeys() As Integer
        Get
            Return mvarNumKeys
        End Get
    End Property

    Friend Function BuildKeyData(ByRef KeyName As Object) As String
        If EXE_Mode Then On Error Resume Next
        Dim WorkIndex As Integer
        Dim KeyIndex As Integer
        Dim WorkString As String

        KeyIndex = GetKeyIndex(KeyName)
        If KeyIndex = 0 Then Return ""

        ' Output is key, count, then values in chain order; for example, key A holding 3 and 7
        ' gives A,2,3,7.
        WorkString = CommonStrings.ToSTR(mvarKeys(KeyIndex))
        WorkString = WorkString & "," & CommonStrings.ToSTR(mvarKeyCount(KeyIndex))

        WorkIndex = mvarKeyStartIndex(KeyIndex)
        Do While WorkIndex <> 0
            WorkString = WorkString & "," & CommonStrings.ToSTR(mvarItemValue(WorkIndex))
            WorkIndex = mvarItemNextIndex(WorkIndex)
        Loop

        Return WorkString
    End Function

    Friend Sub dbgPrintChain(ByRef KeyName As Object)
        Dim WorkIndex As Integer
        Dim PrintCount As Integer
        Dim KeyIndex As Integer

        KeyIndex = GetKeyIndex(KeyName)
        ' Debug.Print is compiled only into debug builds.
        Debug.Print(KeyName & " is at index " & CommonStrings.ToSTR(KeyIndex))
        If KeyIndex = 0 Then Exit Sub

        Debug.Print("  Count = " & CommonStrings.ToSTR(mvarKeyCount(KeyIndex)))
        Debug.Print("  Start = " & CommonStrings.ToSTR(mvarKeyStartIndex(KeyIndex)))

        WorkIndex = mvarKeyStartIndex(KeyIndex)
        PrintCount = 0
        Do While WorkIndex <> 0
            Debug.Print("  Item" & CommonStrings.ToSTR(PrintCount) & _
                    " (" & CommonStrings.ToSTR(WorkIndex) & "): Next=" & CStr(mvarItemNextIndex(WorkIndex)) & _
                    ", Prev=" & CStr(mvarItemPrevIndex(WorkIndex)) & ", Value = " & mvarItemValue(WorkIndex) & "")
            WorkIndex = mvarItemNextIndex(WorkIndex)
            PrintCount = PrintCount + 1
        Loop
    End Sub

    Friend Function GetKeyCount(ByRef KeyName As Object) As Integer
        Dim KeyIndex As Integer
        'returns the number of elements in the specified array
        'will return -1 if the array name was not found
        KeyIndex = GetKeyIndex(KeyName)
        If KeyIndex > 0 Then
            GetKeyCount = mvarKeyCount(KeyIndex)
        Else
            ' -1 separates a missing key from an existing key with an empty chain, which gives 0.
            GetKeyCount = -1
        End If
    End Function

    Friend Function GetKeyIndex(ByRef KeyName As Object) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim Ind As Integer
        Dim retval As Integer
        retval = 0
        ' Linear search where the first match wins; 0 means not found.
        For Ind = 1 To mvarNumKeys
            If KeyName = mvarKeys(Ind) Then
                retval = Ind
                Exit For
            End If
        Next Ind
        GetKeyIndex = retval
    End Function

    Friend Function GetNthItemForKey(ByRef KeyName As Object, ByRef NthItemNum As Integer, Optional ByRef InKeyIndex As Integer = 0) As Object
        If EXE_Mode Then On Error Resume Next

        'if InKeyIndex > 0, this is the array index of the key
        'if a such a key name is found, then return the nth key.
        'if not, return empty string
        Dim ItemIdx As Integer
        Dim iCnt As Integer
        Dim KeyIndex As Integer

        ' A caller-supplied key index skips the name lookup and KeyName is ignored. Such an index
        ' goes stale once RemoveKey shifts the keys.
        If InKeyIndex > 0 Then
            KeyIndex = InKeyIndex
        Else
            KeyIndex = GetKeyIndex(KeyName)
            If KeyIndex = 0 Then Return ""
        End If

        GetNthItemForKey = ""

        iCnt = 1
        ItemIdx = mvarKeyStartIndex(KeyIndex)
        ' NthItemNum counts from 1, and values of 1 or less give the first item. For example,
        ' chain 5,2,7 with NthItemNum 3 steps twice and returns the value in slot 7; NthItemNum 4
        ' runs off the end.
        Do While ItemIdx <> 0 And iCnt < NthItemNum
            iCnt = iCnt + 1
            ItemIdx = mvarItemNextIndex(ItemIdx)
        Loop

        If ItemIdx = 0 Then
            GetNthItemForKey = ""
        Else
            GetNthItemForKey = mvarItemValue(ItemIdx)
        End If
    End Function

    Friend Function RemoveItem(ByRef KeyName As Object, ByRef ItemData As Object, Optional ByRef RemoveType As Integer = 0) As Boolean
        If EXE_Mode Then On Error Resume Next
        'KeyName = the key to remove from; e.g., the dimension under which the item is stuffed
        'ItemData = the value of the item to be removed
        'if RemoveType=0 then just remove the 1st one found
        'if RemoveType=1 then all positions will be checked and the last instance found is removed
        'RemoveType=2 repeats the search and removes every instance of the item
        Dim CurItemIndex As Integer
        Dim FoundItemIndex As Integer
        Dim KeyIndex As Integer
        Dim ItemFound As Boolean
        '
        'assume all is well
        ItemFound = False
        '
        'if we didn't find the KeyIndex, then we're outta here, jack
        KeyIndex = GetKeyIndex(KeyName)
        If KeyIndex = 0 Then Return False
        'once key array is found, loop thru it
        '
        'start at the beginning of the chain
        CurItemIndex = mvarKeyStartIndex(KeyIndex)
        ' Types 0 and 1 pass once. Type 2 repeats until a pass finds nothing; for example, chain
        ' 4,9,4 with item 4 removes both and leaves 9 with a count of 1.
        Do
            FoundItemIndex = 0
            Do While CurItemIndex <> 0
                'RemoveType = 1 continues to search to the end of the chain
                'any other type stops at the first instance found
                If mvarItemValue(CurItemIndex) = ItemData Then
                    FoundItemIndex = CurItemIndex
                    ItemFound = True
                    ' Exit Do leaves only the inner loop. Type 1 keeps scanning, so FoundItemIndex
                    ' ends on the last match.
                    If RemoveType <> 1 Then Exit Do
                End If

                CurItemIndex = mvarItemNextIndex(CurItemIndex)
            Loop
            ' With RemoveType 0 or 2 the inner loop exits with CurItemIndex on the found item, so
            ' it must step past it before that item's next index is overwritten below. Type 2 then
            ' resumes the search from there. With type 1 CurItemIndex is already 0, and slot 0
            ' keeps a next of 0.
            If FoundItemIndex > 0 Then
                'move the current index pointer to the 1st element past the item
                'to be removed
                CurItemIndex = mvarItemNextIndex(CurItemIndex)
                'update the NEXT pointer of the item before the item to be removed
                If mvarItemPrevIndex(FoundItemIndex) > 0 Then
                    'if there is an item before the one to be removed, then
                    'update the next item pointer of the PREV item to
                    'be the next item pointer of the item to be removed
                    mvarItemNextIndex(mvarItemPrevIndex(FoundItemIndex)) = mvarItemNextIndex(FoundItemIndex)
                Else
                    'if this is the first item, then update the keyarray to point to the item
                    'following the one to be removed
                    mvarKeyStartIndex(KeyIndex) = mvarItemNextIndex(FoundItemIndex)
                End If
                'update the PREV pointer of the item following the item to be removed
                If mvarItemNextIndex(FoundItemIndex) > 0 Then
                    mvarItemPrevIndex(mvarItemNextIndex(FoundItemIndex)) = mvarItemPrevIndex(FoundItemIndex)
                End If
                'update the item count in the key array
                mvarKeyCount(KeyIndex) = mvarKeyCount(KeyIndex) - 1
                'remove the item data from the item array
                mvarItemValue(FoundItemIndex) = ""
                ' ResetNextIndexPointer looks for this -1. The prev index is left as it was and is
                ' rewritten when the slot is reused.
                mvarItemNextIndex(FoundItemIndex) = -1
                ' Keeping mvarNextIndex at the lowest free slot makes the next AddItem fill the
                ' earliest hole.
                If FoundItemIndex < mvarNextIndex Then mvarNextIndex = FoundItemIndex
            End If

        Loop Until FoundItemIndex = 0 Or RemoveType <> 2

        If ItemFound Then
            Return True
        Else
            Return False
        End If

    End Function

    Friend Function RemoveKey(ByRef KeyName As Object) As Boolean
        If EXE_Mode Then On Error Resume Next
        'remove the key and all its components
        Dim KeyIndex As Integer
        Dim ItemIdx As Integer
        Dim CurItemIdx As Integer
        Dim Ind As Integer

        KeyIndex = GetKeyIndex(KeyName)
        If KeyIndex = 0 Then Return False

        'do this by first removing all the items in it
        ItemIdx = mvarKeyStartIndex(KeyIndex)
        ' The next index is read before the slot is marked free, since marking it overwrites that
        ' index.
        Do While ItemIdx <> 0
            CurItemIdx = ItemIdx
            ItemIdx = mvarItemNextIndex(CurItemIdx)
            mvarItemValue(CurItemIdx) = ""
            mvarItemNextIndex(CurItemIdx) = -1
            If CurItemIdx < mvarNextIndex Then mvarNextIndex = CurItemIdx
        Loop
        'shift all keys down one slot
        For Ind = KeyIndex + 1 To mvarNumKeys
            mvarKeys(Ind - 1) = mvarKeys(Ind)
            mvarKeyCount(Ind - 1) = mvarKeyCount(Ind)
            mvarKeyStartIndex(Ind - 1) = mvarKeyStartIndex(Ind)
        Next Ind
        mvarNumKeys = mvarNumKeys - 1
        ReDim Preserve mvarKeys(mvarNumKeys)
        ReDim Preserve mvarKeyCount(mvarNumKeys)
        ReDim Preserve mvarKeyStartIndex(mvarNumKeys)
        Return True

    End Function

    Private Sub ResetNextIndexPointer()
        If EXE_Mode Then On Error Resume Next
        'when the next avail pointer is empty, then search for the next
        'available hole.  If no hole checks out, then set the pointer
        'to the next avail as the end of the array (reaches max index +1)

        Dim WorkInd As Integer
        Dim FoundEmpty As Integer = -1

        ' Because mvarNextIndex is kept at the lowest free slot, filling the last slot leaves no
        ' hole below it.
        If mvarNextIndex = mvarMaxIndex Then
            'make sure that it is incremented for the next addition
            'the next add operation should resize the array
            mvarNextIndex = mvarNextIndex + 1
        Else
            'look for a hole in the array
            For WorkInd = 1 To mvarMaxIndex
                ' Only freed slots carry -1; live items end their chains with 0, so this scan
                ' finds holes only.
                If mvarItemNextIndex(WorkInd) = -1 Then
                    'found a hole
                    FoundEmpty = WorkInd
                    Exit For
                End If
            Next WorkInd
            If FoundEmpty = -1 Then
                'no holes found, so increment
                mvarNextIndex = mvarMaxIndex + 1
            Else
                mvarNextIndex = FoundEmpty
            End If
        End If
    End Sub

    Private Sub Class_Initialize_Renamed()
        'initalial the class variables
        'there are no items in the un-initialized array
        'start the linked list
        mvarNumKeys = 0
        mvarMaxIndex = 0
        ' Slot 0 is the end-of-chain marker, so the first item goes in slot 1. mvarMaxIndex 0
        ' means the item arrays are not allocated yet.
        mvarNextIndex = 1
    End Sub

    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
End Class
