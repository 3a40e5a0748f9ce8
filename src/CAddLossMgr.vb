' Keeps an in-memory library of fitting and loss items, groups each item by index into category
' objects, and tracks which library losses a model uses in which scenarios. Library items come in
' through ParseDatabaseLineAndAdd, which appends to a 1-based array and registers the new index
' with its category; DeleteAddLossItem removes an item and shifts the later ones down. The
' used-loss record is a set of parallel 1-based arrays kept in step with a ChainedArray keyed by
' loss ID, whose items are scenario paths. ReadUsedLosses rebuilds that record from a model file,
' UpdateUsedLosses refreshes it from the pipes of the current scenario, and WriteUsedLosses prunes
' it and writes it back in the line format that ParseUsedLoss reads. When EXE_Mode is set, many
' methods turn on On Error Resume Next, so a failing statement is skipped instead of raising an
' error.
Option Strict Off
Option Explicit On

Friend Class CAddLossMgr
	''' <summary>
	''' Number of library items; valid item indexes run from 1 to this value, and element 0 of the
	''' item array is never assigned.
	''' </summary>
	Private mvarCount As Integer
	
	''' <summary>
	''' Library items, 1-based; a 0 from the index lookups means the ID is not in the library.
	''' </summary>
	Private mvarLossObj() As FittingLossItem
	''' <summary>
	''' Category objects in slots up to 7, each holding the item indexes of its category; recreated
	''' by SetupCategories.
	''' </summary>
	Private mvarLossCategory() As FittingLossCategory

	''' <summary>
	''' Set to a fixed text when the manager is constructed.
	''' </summary>
	Friend addLossVer As String

	Private mvarNumUsedLosses As Integer 'the number of additional losses used in the model (when reading or writing)
	Private mvarUsedLossIDs() As Integer 'array to hold the IDs of the used losses
	Private mvarUsedLossIndex() As Integer 'array to hold the index of the used losses once the library is read
	''' <summary>
	''' In the shown code, 0 marks an entry not yet seen in the current scan, 1 an entry found on a
	''' pipe in the current scenario, and 2 an entry with no scenarios left that CleanUpUsedArrays
	''' is about to drop.
	''' </summary>
	Private mvarUsedLossStatus() As Integer '1 = used, 2 = unused
    ''' <summary>
    ''' Maps each used loss ID, as the key, to the scenario paths that use it; the item count per
    ''' key is the scenario count written to the model file.
    ''' </summary>
    Private mvarUsedLossChain As ChainedArray
    ''' <summary>
    ''' Snapshot of each used loss's data from BuildData, kept so that RestoreUserLosses can re-add
    ''' the item if it is no longer in the library.
    ''' </summary>
    Private mvarUsedLossDataString() As String

    ''' <summary>
    ''' Drops every library item and rebuilds the categories so their index lists are empty too; the
    ''' used-loss arrays and chain are left as they are, and RestoreUserLosses can re-add their
    ''' items from the saved data strings.
    ''' </summary>
    Friend Sub ClearDBLossItems()
        Dim i As Integer

        For i = 1 To mvarCount
            mvarLossObj(i) = Nothing
        Next i
        mvarCount = 0

        For i = 1 To 7
            mvarLossCategory(i) = Nothing
        Next i

        ' The categories are recreated rather than emptied, so any state held in the old category
        ' objects is discarded.
        Call SetupCategories()

    End Sub

    Friend ReadOnly Property NumUsedLosses() As Integer
        Get
            Return mvarNumUsedLosses
        End Get
    End Property

    ''' <summary>
    ''' Default property, so manager(i) returns category i; indexes outside 1 to 7 give Nothing
    ''' instead of an error.
    ''' </summary>
    Default Friend ReadOnly Property AddLossCategory(ByVal CatIndex As Integer) As FittingLossCategory
        Get
            ' With EXE_Mode set, an error in this Get is skipped and execution carries on at the
            ' next statement.
            If EXE_Mode Then On Error Resume Next

            AddLossCategory = Nothing

            If CatIndex > 0 And CatIndex <= 7 Then
                AddLossCategory = mvarLossCategory(CatIndex)
            End If


        End Get
    End Property
	
    ''' <summary>
    ''' Returns Nothing for indexes outside 1 to count, which includes the 0 returned by a failed ID
    ''' lookup.
    ''' </summary>
    Friend ReadOnly Property AddLossItem(ByVal ListIndex As Integer) As FittingLossItem
        Get
            If EXE_Mode Then On Error Resume Next

            AddLossItem = Nothing

            If ListIndex > 0 And ListIndex <= mvarCount Then
                AddLossItem = mvarLossObj(ListIndex)
            End If

        End Get
    End Property

    Friend ReadOnly Property count() As Integer
        Get
            Return mvarCount
        End Get
    End Property

    ''' <summary>
    ''' Resolves the ID to a library index by linear search, then lets the item build its own
    ''' display name in the requested format.
    ''' </summary>
    Friend Function GetAddLossItemTextFromRef(ByRef LossID As Integer, ByRef DisplayType As Integer, Optional ByRef ShowSourceLetter As Boolean = True) As String

        If EXE_Mode Then On Error Resume Next

        Dim LossIndex As Integer

        LossIndex = GetAddLossIndex(LossID)

        Return mvarLossObj(LossIndex).GetDisplayName(DisplayType, ShowSourceLetter)

    End Function

    ''' <summary>
    ''' Reverse of GetAddLossCatText: tries each category from Special to 7 and returns the first
    ''' one whose default label equals CatText exactly, or -1 if none does. Special is compared with
    ''' its default label, so "Area Change" maps back to Special but "Additional K" matches no
    ''' category.
    ''' </summary>
    Friend Function GetAddLossCatIndexFromText(ByRef CatText As String) As Integer
        Dim localCatIndex As Integer
        Dim iCat As FittingLossItem.addlossCatEnum

        localCatIndex = -1

        For iCat = FittingLossItem.addlossCatEnum.addlossCatSpecial To 7
            If CatText = GetAddLossCatText(iCat) Then
                localCatIndex = CommonNumbers.CInteger(CStr(iCat), False)
                Exit For
            End If
        Next iCat

        Return localCatIndex

    End Function

    ''' <summary>
    ''' Maps a geometry label back to its number, or returns -1 when no label matches exactly.
    ''' </summary>
    Friend Function GetGeometryIndexFromText(ByRef CatText As String) As Integer
        Dim localGeometryIndex As Integer
        Dim iGeom As FittingLossItem.addlossGeometryEnum

        localGeometryIndex = -1
        ' Empty text maps straight to 0, because VB string comparison treats Nothing as equal to
        ' "" and GetGeometryTextFromNumber returns Nothing for numbers it has no case for.
        If CatText = "" Then
            localGeometryIndex = 0
        Else
            ' For example, "R/D" walks the numbers until GetGeometryTextFromNumber yields "R/D"
            ' and then returns that number.
            For iGeom = FittingLossItem.addlossGeometryEnum.addlossGeometryNone To 9
                If CatText = GetGeometryTextFromNumber(iGeom) Then
                    localGeometryIndex = CommonNumbers.CInteger(CStr(iGeom), False)
                    Exit For
                End If
            Next iGeom
        End If

        Return localGeometryIndex

    End Function

    ''' <summary>
    ''' Case-insensitive lookup of a loss model label over the numbers -6 to 12, so "k (constant)"
    ''' finds the same model as "K (constant)"; -1 if nothing matches.
    ''' </summary>
    Friend Function GetModelTypeIndexFromText(ByRef CatText As String) As Integer
        Dim localModelIndex As Integer
        Dim iModel As FittingLossItem.addlossCatEnum

        localModelIndex = -1

        For iModel = -6 To 12
            If CatText.ToUpper = GetLossModelTextFromNumber(iModel).ToUpper Then
                localModelIndex = CommonNumbers.CInteger(CStr(iModel), False)
                Exit For
            End If
        Next iModel

        Return localModelIndex

    End Function

    ''' <summary>
    ''' Passes the given manager to each category object from Elbow through 7.
    ''' </summary>
    Friend Sub SetCategoryParentMrg(ByRef LocalMgr As CAddLossMgr)
        Dim iLossCat As FittingLossItem.addlossCatEnum

        If EXE_Mode Then On Error Resume Next

        For iLossCat = FittingLossItem.addlossCatEnum.addlossCatElbow To 7
            Call mvarLossCategory(CInt(iLossCat)).SetCategoryParentMrg(LocalMgr)
        Next iLossCat

    End Sub

    ''' <summary>
    ''' Loads type information only into categories that have none yet, so a repeat call does not
    ''' reload categories that are already set up.
    ''' </summary>
    Friend Sub SetupAddLossInfo()
        Dim iLossCat As Integer
        Dim LocalCategory As FittingLossCategory

        For iLossCat = 1 To 7
            LocalCategory = mvarLossCategory(iLossCat)
            If LocalCategory.NumTypes = 0 Then
                LocalCategory.SetTypeInfo()
            End If
            LocalCategory = Nothing
        Next iLossCat

    End Sub

    ''' <summary>
    ''' Compacts the used-loss record. A full clean empties the arrays, leaving each with only the
    ''' unused slot 0, and replaces the chain. Otherwise each entry whose chain key has no scenario
    ''' items is marked 2 and its key is removed, the others are reset to 0, and the marked entries
    ''' are then removed from all four arrays together.
    ''' </summary>
    Private Sub CleanUpUsedArrays(Optional ByRef FullClean As Boolean = False)
        Dim iLoss As Integer, jLoss As Integer
        Dim iKey As Integer

        If EXE_Mode Then On Error Resume Next

        If FullClean Then
            mvarNumUsedLosses = 0
            ReDim mvarUsedLossIDs(mvarNumUsedLosses)
            ReDim mvarUsedLossIndex(mvarNumUsedLosses)
            ReDim mvarUsedLossStatus(mvarNumUsedLosses)
            ReDim mvarUsedLossDataString(mvarNumUsedLosses)
            mvarUsedLossChain = Nothing
            mvarUsedLossChain = New ChainedArray
        Else
            'cleanup any losses that have no pipes connected
            For iLoss = 1 To mvarNumUsedLosses
                iKey = mvarUsedLossChain.GetKeyCount(mvarUsedLossIDs(iLoss))
                If iKey = 0 Then
                    mvarUsedLossStatus(iLoss) = 2
                    Call mvarUsedLossChain.RemoveKey(mvarUsedLossIDs(iLoss))
                Else
                    mvarUsedLossStatus(iLoss) = 0
                End If
            Next iLoss

            ' Each removal shifts every later entry down one, shrinks the arrays and restarts the
            ' scan at 1, so the entry moved into the current slot is still checked. Example:
            ' statuses 0,2,2,0 become 0,2,0 after the first removal and then 0,0.
            iLoss = 1
            Do While iLoss <= mvarNumUsedLosses
                If mvarUsedLossStatus(iLoss) = 2 Then
                    For jLoss = iLoss + 1 To mvarNumUsedLosses
                        mvarUsedLossIDs(jLoss - 1) = mvarUsedLossIDs(jLoss)
                        mvarUsedLossIndex(jLoss - 1) = mvarUsedLossIndex(jLoss)
                        mvarUsedLossStatus(jLoss - 1) = mvarUsedLossStatus(jLoss)
                        mvarUsedLossDataString(jLoss - 1) = mvarUsedLossDataString(jLoss)
                    Next jLoss
                    mvarNumUsedLosses = mvarNumUsedLosses - 1
                    ReDim Preserve mvarUsedLossIDs(mvarNumUsedLosses)
                    ReDim Preserve mvarUsedLossIndex(mvarNumUsedLosses)
                    ReDim Preserve mvarUsedLossStatus(mvarNumUsedLosses)
                    ReDim Preserve mvarUsedLossDataString(mvarNumUsedLosses)
                    iLoss = 1
                Else
                    iLoss = iLoss + 1
                End If
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Removes library item LossIndex. Its category is told first, while the item still sits at
    ''' that index; then the later items move down one and the array shrinks; finally every category
    ''' lowers its stored indexes above LossIndex. Example: deleting item 3 of 5 leaves a count of
    ''' 4, with old items 4 and 5 now at 3 and 4.
    ''' </summary>
    Friend Sub DeleteAddLossItem(ByRef LossIndex As Integer)
        Dim iCat As Integer, iAddLoss As Integer

        If EXE_Mode Then On Error Resume Next

        ' The category must be read from the item before the shift overwrites that slot.
        iCat = CommonNumbers.CInteger(CStr((mvarLossObj(LossIndex).Category)), False)
        Call mvarLossCategory(iCat).DeleteItem((LossIndex))

        For iAddLoss = LossIndex + 1 To mvarCount
            mvarLossObj(iAddLoss - 1) = mvarLossObj(iAddLoss)
        Next iAddLoss
        mvarLossObj(mvarCount) = Nothing
        mvarCount = mvarCount - 1
        ReDim Preserve mvarLossObj(mvarCount)

        'shift all higher indexes down 1
        For iCat = 1 To 7
            Call mvarLossCategory(iCat).ShiftLossItemIndexes((LossIndex))
        Next iCat

    End Sub

    ''' <summary>
    ''' Derives the category from the ID's band of 100000, the same banding GetNewID uses when it
    ''' builds IDs as category*100000 plus 1 to 99999. Example: 250123 gives Valve and 800 gives
    ''' Special; IDs from 600000 to 699999 and from 800000 upward both give Other, and negative IDs
    ''' give Special.
    ''' </summary>
    Friend Function GetAddLossCatFromRef(ByRef RefID As Integer) As FittingLossItem.addlossCatEnum

        If EXE_Mode Then On Error Resume Next

        Select Case RefID
            Case Is < 100000
                Return FittingLossItem.addlossCatEnum.addlossCatSpecial
            Case Is < 200000
                Return FittingLossItem.addlossCatEnum.addlossCatElbow
            Case Is < 300000
                Return FittingLossItem.addlossCatEnum.addlossCatValve
            Case Is < 400000
                Return FittingLossItem.addlossCatEnum.addlossCatChkValve
            Case Is < 500000
                Return FittingLossItem.addlossCatEnum.addlossCatOrifice
            Case Is < 600000
                Return FittingLossItem.addlossCatEnum.addlossCatEntExit
            Case Is < 700000
                Return FittingLossItem.addlossCatEnum.addlossCatOther
            Case Is < 800000
                Return FittingLossItem.addlossCatEnum.addlossCatFlange
            Case Else
                Return FittingLossItem.addlossCatEnum.addlossCatOther
        End Select

    End Function

    ''' <summary>
    ''' Labels a category. For Special the RefNum picks the label: 800 gives "Additional K" through
    ''' GetSpecialTypeTextFrom, and any other value, including the default 0, gives "Area Change". A
    ''' category with no case returns Nothing.
    ''' </summary>
    Friend Function GetAddLossCatText(ByRef Category As FittingLossItem.addlossCatEnum, Optional ByRef RefNum As Integer = CInt(Nothing)) As String

        Select Case Category

            Case FittingLossItem.addlossCatEnum.addlossCatSpecial
                Select Case RefNum
                    Case 1, 2, 3, 4
                        Return "Area Change"
                    Case 800
                        Return GetSpecialTypeTextFrom(RefNum)
                    Case Else
                        Return "Area Change"
                End Select

            Case FittingLossItem.addlossCatEnum.addlossCatElbow
                Return "Elbow/Bend"

            Case FittingLossItem.addlossCatEnum.addlossCatValve
                Return "Valve"

            Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                Return "Check Valve"

            Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                Return "Orifice"

            Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                Return "Entrance/Exit"

            Case FittingLossItem.addlossCatEnum.addlossCatOther
                Return "Other"

            Case FittingLossItem.addlossCatEnum.addlossCatFlange
                Return "Flange"

        End Select

    End Function

    ''' <summary>
    ''' Passing the ID on as RefNum is what lets ID 800 show as "Additional K" rather than "Area
    ''' Change".
    ''' </summary>
    Friend Function GetAddLossCatTextFromRef(ByRef LossID As Integer) As String
        Dim LossCat As FittingLossItem.addlossCatEnum

        If EXE_Mode Then On Error Resume Next

        LossCat = GetAddLossCatFromRef(LossID)
        Return GetAddLossCatText(LossCat, LossID)

    End Function

    ''' <summary>
    ''' Label for a geometry number; numbers without a case return Nothing.
    ''' </summary>
    Friend Function GetGeometryTextFromNumber(ByRef LocalGeom As FittingLossItem.addlossGeometryEnum) As String

        If EXE_Mode Then On Error Resume Next

        Select Case LocalGeom

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryNone
                Return "None"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryAngle
                Return "Angle (degrees)"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryPctOpen
                Return "Open Percentage"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryAreaRatio
                Return "Area Ratio"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryL_D
                Return "L/D"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryR_D
                Return "R/D"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryType
                Return "Type"

            Case FittingLossItem.addlossGeometryEnum.addlossGeometryPipeSize
                Return "Pipe Size (nominal)"

        End Select

    End Function

    ''' <summary>
    ''' Unlisted models return "" rather than Nothing.
    ''' </summary>
    Friend Function GetLossModelTextFromNumber(ByRef LossModel As GlobalDeclarations.lossModelEnum) As String

        If EXE_Mode Then On Error Resume Next

        Select Case LossModel
            Case GlobalDeclarations.lossModelEnum.lossModelCraneSmthBend
                Return "Smooth Bend (Crane)"
            Case GlobalDeclarations.lossModelEnum.lossModelKvsDdivfT
                Return "K(d) / fT (Crane)"
            Case GlobalDeclarations.lossModelEnum.lossModelKvsD
                Return "K(d)"
            Case GlobalDeclarations.lossModelEnum.lossModelKdivfT
                Return "K / fT (Crane)"
            Case GlobalDeclarations.lossModelEnum.lossModelKConstant
                Return "K (constant)"
            Case GlobalDeclarations.lossModelEnum.lossModelKVariable
                Return "K (variable)"
            Case GlobalDeclarations.lossModelEnum.lossModelPolynomial
                Return "Polynomial"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Builds a loss ID that is not yet in the library for a category: category*100000 plus a
    ''' random value from 1 to 99999, so category 2 gives IDs 200001 to 299999. Up to 2000 random
    ''' draws are tried, and a draw that is already in use is set to 0 so that the loop goes on.
    ''' </summary>
    Friend Function GetNewID(ByRef LossCategory As Integer) As Integer
        Dim LocalRnd As Integer
        Dim LocalID As Integer
        Dim TryCount As Integer
        Dim Limit As Integer

        If EXE_Mode Then On Error Resume Next

        Limit = 2000
        TryCount = 0
        Do
            TryCount = TryCount + 1
            ' Reseeds the generator from the system timer on each pass.
            Randomize()
            LocalRnd = Int(99999 * Rnd() + 1)
            LocalID = LossCategory * 100000 + LocalRnd
            If GetAddLossIndex(LocalID) > 0 Then LocalID = 0
        Loop Until LocalID > 0 Or TryCount >= Limit

        ' If every draw collided, IDs are scanned upward from category*100000+1 and the scan stops
        ' at HighID-1, so category 3 checks 300001 to 399998. TryCount is reused here as a found
        ' flag; if nothing is free the user is told and -1 is returned.
        If LocalID = 0 Then
            Dim HighID As Integer
            LocalID = LossCategory * 100000 + 1 - 1
            HighID = LossCategory * 100000 + 99999
            TryCount = 0
            Do
                LocalID = LocalID + 1
                If GetAddLossIndex(LocalID) = 0 Then
                    TryCount = 1
                    Exit Do
                End If
            Loop While LocalID < HighID - 1
            If TryCount = 0 Then
                Call ShowMessage("There was an error obtaining a unique ID for the new loss. Cannot add the loss to the library.", MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                LocalID = -1
            End If
        End If

        Return LocalID

    End Function

    ''' <summary>
    ''' One-letter source code; JctDB and Darby3K both give "D", so a letter cannot be mapped back
    ''' to a single source.
    ''' </summary>
    Friend Function GetSourceLetterFromNumber(ByRef SourceNum As FittingLossItem.addlossSourceEnum) As String

        Select Case SourceNum
            Case FittingLossItem.addlossSourceEnum.addlossSourceNotUsed
                Return "N"
            Case FittingLossItem.addlossSourceEnum.addlossSourceJctDB
                Return "D"
            Case FittingLossItem.addlossSourceEnum.addlossSourceUser
                Return "U"
            Case FittingLossItem.addlossSourceEnum.addlossSourceCrane
                Return "C"
            Case FittingLossItem.addlossSourceEnum.addlossSourceIdelchik
                Return "I"
            Case FittingLossItem.addlossSourceEnum.addlossSourceMiller
                Return "M"
            Case FittingLossItem.addlossSourceEnum.addlossSourceOther
                Return "O"
            Case FittingLossItem.addlossSourceEnum.addlossSourceDarby3K
                Return "D"
            Case Else
                Return "N"
        End Select

    End Function

    ''' <summary>
    ''' Long source label; values without a case, Darby3K among them, give "None".
    ''' </summary>
    Friend Function GetSourceTextFromNumber(ByRef SourceNum As FittingLossItem.addlossSourceEnum) As String

        Select Case SourceNum
            Case FittingLossItem.addlossSourceEnum.addlossSourceNotUsed
                Return "None"
            Case FittingLossItem.addlossSourceEnum.addlossSourceJctDB
                Return "Junction Library"
            Case FittingLossItem.addlossSourceEnum.addlossSourceUser
                Return "User Defined"
            Case FittingLossItem.addlossSourceEnum.addlossSourceCrane
                Return "Crane"
            Case FittingLossItem.addlossSourceEnum.addlossSourceIdelchik
                Return "Idelchik"
            Case FittingLossItem.addlossSourceEnum.addlossSourceMiller
                Return "Miller"
            Case FittingLossItem.addlossSourceEnum.addlossSourceOther
                Return "Other"
            Case Else
                Return "None"
        End Select

    End Function

    ''' <summary>
    ''' Label for the Special reference numbers 1 to 4 and 800; any other value returns Nothing.
    ''' </summary>
    Friend Function GetSpecialTypeTextFrom(ByRef LossID As Integer) As String

        Select Case LossID
            Case 1
                Return "Contraction to Smaller Area"
            Case 2
                Return "Expansion to Pipe Area"
            Case 3
                Return "Contraction to Pipe Area"
            Case 4
                Return "Expansion to Larger Area"
            Case 800
                Return "Additional K"
        End Select

    End Function

    ''' <summary>
    ''' Position of an ID in the used-loss arrays, found by linear search; 0 if the ID is not
    ''' recorded.
    ''' </summary>
    Private Function GetUsedLossArrayIndex(ByRef LossID As Integer) As Integer
        Dim LocalIndex As Integer
        Dim iLoss As Integer

        For iLoss = 1 To mvarNumUsedLosses
            If mvarUsedLossIDs(iLoss) = LossID Then
                LocalIndex = iLoss
                Exit For
            End If
        Next iLoss

        Return LocalIndex

    End Function

    ''' <summary>
    ''' Adds one library item from a comma-separated record that begins at StartPos, unless its ID
    ''' is already present, in which case it returns 0 and changes nothing. The first field is read
    ''' only to step past it, and the second is the ID used for the duplicate check. On success it
    ''' returns the new 1-based index.
    ''' </summary>
    Friend Function ParseDatabaseLineAndAdd(ByRef DataString As String, ByRef StartPos As Integer) As Integer
        Dim LocalCat As Integer
        Dim RefNum As Integer, QtyTxt As Integer
        Dim iChar As Integer
        Dim LossIndex As Integer

        If EXE_Mode Then On Error Resume Next

        iChar = StartPos
        Call GetIntegerData(DataString, iChar, GlobalDeclarations.sepTypeEnum.SepTypeComma, QtyTxt, 0)
        Call GetIntegerData(DataString, iChar, GlobalDeclarations.sepTypeEnum.SepTypeComma, RefNum, 0)

        LossIndex = GetAddLossIndex(RefNum)
        If LossIndex > 0 Then
            Return 0
        Else
            mvarCount = mvarCount + 1
            ReDim Preserve mvarLossObj(mvarCount)
            mvarLossObj(mvarCount) = New FittingLossItem

            ' The position is rewound so that the item's own ParseData reads the record from its
            ' first field.
            iChar = StartPos
            Call mvarLossObj(mvarCount).ParseData(DataString, iChar)

            LocalCat = CInt(mvarLossObj(mvarCount).Category)
            ' Registers the new index with the category given by the item's parsed Category.
            Call mvarLossCategory(LocalCat).AddItem(mvarCount)

            Return mvarCount
        End If

    End Function

    ''' <summary>
    ''' Linear search by ID over the library; 0 means not found, and callers use it as the
    ''' not-present signal.
    ''' </summary>
    Friend Function GetAddLossIndex(ByRef LossID As Integer) As Integer
        Dim iLossObj As Integer
        Dim LocalIndex As Integer

        If EXE_Mode Then On Error Resume Next

        LocalIndex = 0

        For iLossObj = 1 To mvarCount
            If mvarLossObj(iLossObj).ID = LossID Then
                LocalIndex = iLossObj
                Exit For
            End If
        Next iLossObj

        Return LocalIndex

    End Function

    ''' <summary>
    ''' Reads one curly-brace delimited entry from LossString at IPos, advancing IPos, and splits
    ''' its contents on the asterisk separator into reference number, quantity and, for Special
    ''' losses only, angle and area ratio. RefNumber stays -1 when IPos is already at or past the
    ''' end or when the entry cannot be extracted; angle and area ratio default to 0.
    ''' </summary>
    Friend Sub ParseLossString(ByRef IPos As Integer, ByRef LossString As String, ByRef LossCategory As FittingLossItem.addlossCatEnum, ByRef RefNumber As Integer, ByRef LocalQuantity As Integer, ByRef LocalAngle As Single, ByRef LocalAreaRatio As Single, ByRef LossIndex As Integer)
        Dim LossLen As Integer
        Dim LocalString As String
        Dim SepType As GlobalDeclarations.sepTypeEnum
        Dim i As Integer
        Dim ErrFlag As Integer

        RefNumber = -1

        LossLen = If(String.IsNullOrEmpty(LossString), 0, LossString.Length)

        LocalAngle = CSng(Nothing)
        LocalAreaRatio = CSng(Nothing)

        If IPos < LossLen Then

            SepType = GlobalDeclarations.sepTypeEnum.sepCurlyBrace
            LocalAngle = CSng(Nothing)
            LocalAreaRatio = CSng(Nothing)

            GetStringData(LossString, IPos, SepType, LocalString, ErrFlag, True)
            If ErrFlag <> 0 Then Exit Sub

            SepType = GlobalDeclarations.sepTypeEnum.sepAsteriskOpt
            i = 1
            Call GetIntegerData(LocalString, i, SepType, RefNumber, ErrFlag)
            ' Example: a RefNumber of 3 falls in the Special band, so two further single values
            ' are read for angle and area ratio.
            LossCategory = GetAddLossCatFromRef(RefNumber)

            Call GetIntegerData(LocalString, i, SepType, LocalQuantity, ErrFlag)

            Select Case LossCategory
                Case FittingLossItem.addlossCatEnum.addlossCatSpecial
                    Call GetSingleData(LocalString, i, SepType, LocalAngle, ErrFlag)
                    Call GetSingleData(LocalString, i, SepType, LocalAreaRatio, ErrFlag)
                Case Else
            End Select

            ' Special losses are not looked up in the library, so their LossIndex is 0; other
            ' losses get their library index, or 0 if they are absent.
            If LossCategory = FittingLossItem.addlossCatEnum.addlossCatSpecial Then
                LossIndex = 0
            Else
                LossIndex = GetAddLossIndex(RefNumber)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads one used-loss line: the loss ID, the number of scenarios, that many scenario numbers,
    ''' and then the item data. The ID is appended to the used arrays and registered in the chain
    ''' with each scenario's path; scenario numbers outside 1 to NumScenarios are read but not
    ''' stored. If the ID is already in the library, the model's copy is compared with it and the
    ''' user picks which copy wins; otherwise the model's copy is added to the library.
    ''' </summary>
    Friend Sub ParseUsedLoss(ByRef DataLine As String)
        Dim localID As Integer, datapos As Integer, SepType As GlobalDeclarations.sepTypeEnum
        Dim lLocalIndex As Integer
        Dim LocalAddLoss As FittingLossItem
        Dim i As Integer, newIndex As Integer, DBSource As Integer, CustomID As Integer
        Dim EndChar As Integer
        Dim ScenNum As Integer, NumScen As Integer
        Dim CustomInfo As Integer
        Dim SaveCursor As System.Windows.Forms.Cursor
        Dim Message As String
        Dim MessageForm As General_RadioButtons_Form

        If EXE_Mode Then On Error Resume Next

        SepType = GlobalDeclarations.sepTypeEnum.SepTypeComma
        EndChar = 1
        Call GetIntegerData(DataLine, EndChar, SepType, localID, 0)
        lLocalIndex = GetAddLossIndex(localID)

        mvarNumUsedLosses = mvarNumUsedLosses + 1

        ReDim Preserve mvarUsedLossIDs(mvarNumUsedLosses)
        ReDim Preserve mvarUsedLossIndex(mvarNumUsedLosses)
        ReDim Preserve mvarUsedLossStatus(mvarNumUsedLosses)
        ReDim Preserve mvarUsedLossDataString(mvarNumUsedLosses)

        mvarUsedLossIDs(mvarNumUsedLosses) = localID
        mvarUsedLossChain.AddKey(localID)

        Call GetIntegerData(DataLine, EndChar, SepType, NumScen, 0)
        For i = 1 To NumScen
            Call GetIntegerData(DataLine, EndChar, SepType, ScenNum, 0)
            If ScenNum > 0 And ScenNum <= ScenarioMgr.NumScenarios Then
                Call mvarUsedLossChain.AddItem(localID, ScenarioMgr.Scenario(ScenNum).FullPath, False)
            End If
        Next i

        ' datapos remembers where the item data begins, so the data can be parsed again after the
        ' temporary parse has moved EndChar.
        datapos = EndChar

        If lLocalIndex > 0 Then
            ' Parsing into a separate item leaves the library copy untouched until the user
            ' decides.
            LocalAddLoss = New FittingLossItem
            Call LocalAddLoss.ParseData(DataLine, EndChar)

            'check for a change in data
            If AddLossMgr.AddLossItem(lLocalIndex).CompareLossData(LocalAddLoss) Then

                'the data in the model is different from that which is in the library
                'save the current cursor
                SaveCursor = System.Windows.Forms.Cursor.Current
                ' The default cursor is shown during the dialog; the saved cursor is put back only
                ' when the dialog returns OK.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                MessageForm = New General_RadioButtons_Form
                With MessageForm
                    .Text = "User Fitting & Loss Data Changed"
                    .ShowCancel = False
                    .ShowRemember = False

                    ' "&&" shows a single ampersand in the label text, because a lone "&" marks a
                    ' mnemonic.
                    Message = "The data for the following user specified fitting && loss" _
                        & vbCrLf _
                        & vbCrLf _
                        & LocalAddLoss.GetDisplayName(1, False)
                    'display the losses as K if they are not flange losses
                    If LocalAddLoss.Category <> FittingLossItem.addlossCatEnum.addlossCatFlange Then
                        Message = Message & vbCrLf & "     Model Loss = " & ToSTR(LocalAddLoss.LossValue)
                        Message = Message & vbCrLf & "     Library Loss = " & ToSTR(AddLossMgr.AddLossItem(lLocalIndex).LossValue)
                    End If
                    Message = Message & vbCrLf & vbCrLf & "What would you like to do?"
                    .LBL_GeneralOptions.Text = Message
                    .NumOptions = 3
                    .OPT_GeneralOptions_Option1.Text = "Use the data in the model"
                    .OPT_GeneralOptions_Option2.Text = "Use the data in the library"
                    .OPT_GeneralOptions_Option3.Text = "Update the library with the data in the model"
                    .OPT_GeneralOptions_Option1.Checked = True

                    .ArrangeForm(False)

                    .ShowDialog()

                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        'restore the original cursor
                        System.Windows.Forms.Cursor.Current = SaveCursor
                        Select Case .OptChosen
                            ' Model wins: the library item is overwritten in place from the
                            ' model's data and flagged as coming from the model file.
                            Case 0 'Model
                                EndChar = datapos
                                AddLossMgr.AddLossItem(lLocalIndex).ParseData(DataLine, EndChar)
                                mvarUsedLossIndex(mvarNumUsedLosses) = lLocalIndex
                                mvarLossObj(lLocalIndex).OrigFromModelFile = True
                            Case 1 'Library
                                mvarUsedLossIndex(mvarNumUsedLosses) = lLocalIndex
                                mvarLossObj(lLocalIndex).OrigFromModelFile = False
                            ' The old item's source number and ID go to DelCstmAddLoss, the item
                            ' is deleted, the model's data is added as a new library item, and
                            ' AddCustomAddLoss is called with the same source number and the new
                            ' index.
                            Case 2 'User
                                DBSource = AddLossMgr.AddLossItem(lLocalIndex).DBSourceNum
                                CustomID = AddLossMgr.AddLossItem(lLocalIndex).ID
                                Call DelCstmAddLoss(DBSource, CustomID)
                                ' Deleting shifts every later library item down one, so the index
                                ' is taken afresh from ParseDatabaseLineAndAdd instead of being
                                ' reused.
                                Call AddLossMgr.DeleteAddLossItem(lLocalIndex)
                                EndChar = datapos
                                newIndex = ParseDatabaseLineAndAdd(DataLine, EndChar)
                                lLocalIndex = newIndex
                                mvarUsedLossIndex(mvarNumUsedLosses) = newIndex
                                Call AddCustomAddLoss(DBSource, newIndex, CustomInfo, -1)
                                mvarLossObj(lLocalIndex).OrigFromModelFile = False

                        End Select

                    End If

                End With
                MessageForm.Dispose()
                MessageForm = Nothing

            Else
                mvarUsedLossIndex(mvarNumUsedLosses) = lLocalIndex
                mvarLossObj(lLocalIndex).OrigFromModelFile = False
            End If

            ' The snapshot records whichever data ended up in the library after the choice.
            mvarUsedLossDataString(mvarNumUsedLosses) = mvarLossObj(lLocalIndex).BuildData()

        Else
            ' EndChar already points at the item data here, so no rewind is needed.
            newIndex = ParseDatabaseLineAndAdd(DataLine, EndChar)
            mvarUsedLossIndex(mvarNumUsedLosses) = newIndex
            mvarLossObj(newIndex).OrigFromModelFile = True

            mvarUsedLossDataString(mvarNumUsedLosses) = mvarLossObj(newIndex).BuildData()

        End If


    End Sub

    ''' <summary>
    ''' Allocates slots 0 to 7 and creates a category for each value from Elbow through 7, named
    ''' with its default label from GetAddLossCatText.
    ''' </summary>
    Private Sub SetupCategories()
        Dim LossCat As FittingLossItem.addlossCatEnum

        ReDim mvarLossCategory(7)

        For LossCat = FittingLossItem.addlossCatEnum.addlossCatElbow To 7
            mvarLossCategory(CInt(LossCat)) = New FittingLossCategory
            mvarLossCategory(CInt(LossCat)).CategoryName = GetAddLossCatText(LossCat)
            mvarLossCategory(CInt(LossCat)).CategoryType = LossCat
        Next LossCat

    End Sub

    ''' <summary>
    ''' Empties the used-loss record, then reads the "[USER ADDITIONAL LOSSES USED]" section; if the
    ''' heading or its count line is not found, the record stays empty. Each following line is
    ''' trimmed and handed to ParseUsedLoss.
    ''' </summary>
    Friend Sub ReadUsedLosses(ByRef FileNum As Integer)
        Dim name1 As String, id As Integer
        Dim ItemNum As Integer, iLoss As Integer
        Dim info As Integer

        If EXE_Mode Then On Error Resume Next

        Call CleanUpUsedArrays(True)

        id = 0

        Call NEWFindHeading(FileNum, "[USER ADDITIONAL LOSSES USED]", info, False, False)
        If info <> 0 Then Exit Sub
        Call NEWReadNumberOfItems(FileNum, "Number", ItemNum, info, False)
        If info <> 0 Then Exit Sub

        For iLoss = 1 To ItemNum
            name1 = NewLineInput(FileNum)
            name1 = name1.Trim
            Call ParseUsedLoss(name1)
        Next iLoss

    End Sub


    ''' <summary>
    ''' Exercises a ChainedArray with string keys, adding items, duplicates and removals, on a local
    ''' instance that is then discarded, so this manager's state is not touched.
    ''' </summary>
    Friend Sub TestChain()
        Dim LocalChain As ChainedArray

        LocalChain = New ChainedArray
        With LocalChain
            Call .AddKey("Test 1")
            Call .AddKey("Test 2")
            Call .AddKey("Test 3")
            Call .AddItem("Test 1", "Item 1-1", False)
            Call .AddItem("Test 1", "Item 1-2", False)
            Call .AddItem("Test 1", "Item 1-3", False)
            Call .AddItem("Test 1", "Item 1-4", False)
            Call .AddItem("Test 2", "Item 2-1", True)
            Call .AddItem("Test 2", "Item 2-2", True)
            Call .AddItem("Test 2", "Item 2-3", True)
            Call .AddItem("Test 2", "Item 2-1", True)
            Call .AddItem("Test 2", "Item 2-2", True)
            Call .AddItem("Test 2", "Item 2-3", True)
            Call .RemoveItem("Test 1", "Item 1-1", 0)
            Call .RemoveItem("Test 1", "Item 1-3", 0)
            Call .AddItem("Test 2", "Item 2-2", False)
            Call .AddItem("Test 2", "Item 2-4", False)
            Call .AddItem("Test 1", "Item 1-1a", False)
            Call .AddItem("Test 1", "Item 1-3a", False)
            Call .RemoveItem("Test 2", "Item 2-1", 2)
            Call .RemoveItem("Test 2", "Item 2-2", 1)
        End With
        LocalChain = Nothing

    End Sub

    ''' <summary>
    ''' Updates the used-loss record for the current scenario. Every entry is reset to status 0,
    ''' then each pipe loss whose library source is JctDB or User is recorded, with a new entry
    ''' appended for an unseen ID, and the current scenario path is added to the entry's chain the
    ''' first time the loss is met in this scan. Entries not met by the end lose the current
    ''' scenario from their chain, and CleanUpUsedArrays later drops any entry left with none.
    ''' </summary>
    Friend Sub UpdateUsedLosses()
        Dim iPipe As Integer, iAddLoss As Integer, iIndex As Integer
        Dim iLoss As Integer
        Dim LossType As FittingLossItem.addlossSourceEnum
        Dim LossID As Integer

        If EXE_Mode Then On Error Resume Next

        For iLoss = 1 To mvarNumUsedLosses
            mvarUsedLossStatus(iLoss) = 0
        Next iLoss

        'get the list of all losses used in the model
        For iPipe = 1 To MaxPipeIndex
            If PipeObj(iPipe).AddLossObj.NumAddLosses > 0 Then
                With PipeObj(iPipe).AddLossObj
                    For iAddLoss = 1 To .NumAddLosses
                        iIndex = .LossIndex(iAddLoss)
                        ' Index 0 is a loss that is not in the library, such as a Special loss,
                        ' and is skipped.
                        If iIndex > 0 Then
                            LossType = mvarLossObj(iIndex).Source
                            Select Case LossType
                                Case FittingLossItem.addlossSourceEnum.addlossSourceJctDB, FittingLossItem.addlossSourceEnum.addlossSourceUser
                                    'find all of the used addlosses
                                    LossID = .LossID(iAddLoss)
                                    iLoss = GetUsedLossArrayIndex(LossID)

                                    If iLoss = 0 Then
                                        mvarNumUsedLosses = mvarNumUsedLosses + 1

                                        ReDim Preserve mvarUsedLossIDs(mvarNumUsedLosses)
                                        ReDim Preserve mvarUsedLossIndex(mvarNumUsedLosses)
                                        ReDim Preserve mvarUsedLossStatus(mvarNumUsedLosses)
                                        ReDim Preserve mvarUsedLossDataString(mvarNumUsedLosses)

                                        mvarUsedLossIDs(mvarNumUsedLosses) = .LossID(iAddLoss)
                                        mvarUsedLossIndex(mvarNumUsedLosses) = iIndex
                                        If iIndex > 0 And iIndex <= count Then
                                            mvarUsedLossDataString(mvarNumUsedLosses) = mvarLossObj(iIndex).BuildData()
                                        End If
                                        mvarUsedLossChain.AddKey(.LossID(iAddLoss))
                                        iLoss = mvarNumUsedLosses
                                    End If
                                    ' The status becomes 1 after the first pipe, so a loss used on
                                    ' several pipes adds the scenario path only once.
                                    If mvarUsedLossStatus(iLoss) = 0 Then
                                        mvarUsedLossChain.AddItem(.LossID(iAddLoss), ScenarioMgr.CurrentPathName, False)
                                        mvarUsedLossStatus(iLoss) = 1
                                    End If
                                Case Else
                            End Select
                        End If
                    Next iAddLoss
                End With
            End If
        Next iPipe

        ' Example: a loss recorded for scenarios A and B that is removed from every pipe while B
        ' is current keeps only A in its chain, and it survives the next cleanup.
        For iLoss = 1 To mvarNumUsedLosses
            If mvarUsedLossStatus(iLoss) = 0 Then
                'remove the current scenario from the chain for the loss
                mvarUsedLossChain.RemoveItem(mvarUsedLossIDs(iLoss), ScenarioMgr.CurrentPathName, 0)
            End If
        Next iLoss

    End Sub

    ''' <summary>
    ''' Prunes entries that have no scenarios, then writes the section header, the count and one
    ''' line per loss: ID, scenario count, each scenario's index, and then the item's data. Example:
    ''' ID 200345 used in scenarios 1 and 3 becomes "200345,2,1,3," followed by its data. Nothing is
    ''' written when no used losses remain.
    ''' </summary>
    Friend Sub WriteUsedLosses(ByRef StreamWriter As System.IO.StreamWriter)
        Dim localstring As String
        Dim RCDnum As Integer
        Dim CurrChainIndex As Integer
        Dim ScenName As String
        Dim ScenIndex As Integer
        Dim iRCD As Integer, iScen As Integer

        If EXE_Mode Then On Error Resume Next

        Call CleanUpUsedArrays()

        If mvarNumUsedLosses = 0 Then Exit Sub

        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[USER ADDITIONAL LOSSES USED]")

        StreamWriter.WriteLine("Number= " & ToSTR(mvarNumUsedLosses))

        For iRCD = 1 To mvarNumUsedLosses

            localstring = ToSTR(mvarUsedLossIDs(iRCD))

            RCDnum = mvarUsedLossChain.GetKeyCount(mvarUsedLossIDs(iRCD))

            localstring = localstring & "," & ToSTR(RCDnum)

            ' The key's position from GetKeyIndex is passed, together with an empty key, to
            ' GetNthItemForKey for each scenario.
            CurrChainIndex = mvarUsedLossChain.GetKeyIndex(mvarUsedLossIDs(iRCD))

            For iScen = 1 To RCDnum
                ScenName = CStr(mvarUsedLossChain.GetNthItemForKey("", iScen, CurrChainIndex))
                ' Scenario paths are stored as scenario numbers, and ParseUsedLoss maps them back
                ' to paths when reading.
                ScenIndex = ScenarioMgr.GetScenarioIndex(ScenName)
                localstring = localstring & "," & ToSTR(ScenIndex)
            Next iScen

            localstring = localstring & "," & mvarLossObj(mvarUsedLossIndex(iRCD)).BuildData()

            StreamWriter.WriteLine(localstring)

        Next iRCD

    End Sub

    ''' <summary>
    ''' Clears the favourite flag on every library item.
    ''' </summary>
    Friend Sub ClearAllFavorties()
        Dim i As Integer

        For i = 1 To mvarCount
            mvarLossObj(i).IsFavorite = False
        Next i

    End Sub
	
    ''' <summary>
    ''' Starts with an empty library, the category objects and an empty chain; the used-loss arrays
    ''' stay unallocated until a read or an update grows them.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        If EXE_Mode Then On Error Resume Next

        mvarCount = 0

        Me.addLossVer = "06 "

        Call SetupCategories()

        mvarUsedLossChain = New ChainedArray

    End Sub

    Friend Sub New()

        Class_Initialize_Renamed()

    End Sub
	
	''' <summary>
	''' Releases the category, item and chain references.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        For i = 1 To 7
            mvarLossCategory(i) = Nothing
        Next i

        For i = 1 To mvarCount
            mvarLossObj(i) = Nothing
        Next i

        mvarUsedLossChain = Nothing

    End Sub

    ''' <summary>
    ''' Re-adds each saved used-loss data string to the library, parsing from position 1.
    ''' ParseDatabaseLineAndAdd skips IDs that are still present, so only items missing from the
    ''' library come back, and entries without a snapshot are passed over.
    ''' </summary>
    Friend Sub RestoreUserLosses()
		
		' Serves only as the starting parse position, which the parse advances.
		Dim iError As Integer
		
		Dim iLoss as Integer

        For iLoss = 1 To mvarNumUsedLosses
            If Not mvarUsedLossDataString(iLoss) Is Nothing Then
                iError = 1
                Call ParseDatabaseLineAndAdd(mvarUsedLossDataString(iLoss), iError)
            End If
		Next iLoss

	End Sub

End Class
