' Keeps a one-based, growable array of CostItem objects that belong to one referenced object, with
' a separate count of the live entries. AddCostItem appends, RemoveCostItem shifts later items
' down, and the lookups scan from slot 1 and return 0 when nothing matches. SetCostDurationHrs
' condenses the items' start and stop times into GroupStartHrs and GroupEndHrs, where -9999 means
' unset. PrintGroupCostItems writes one line per item.
Option Strict Off
Option Explicit On

Friend Class CostGroup

	Friend RefersToType As Integer
	Friend RefersToName As String
	Friend CostFileName As String
	Friend CostDBDesc As String
	Friend JctType As Integer

	Private mvarNumberOfGroupCostItems As Integer

	Private mvarGroupCostItem() As CostItem

	Friend GroupStartHrs As Single
	Friend GroupEndHrs As Single

	''' <summary>
	''' Returns False when the name differs, unless SkipReferToCheck is set. With the default
	''' "%ALL%" it returns True even for an empty group. Otherwise it looks for an item whose
	''' CostDBDesc matches.
	''' </summary>
	Friend Function DoesCostForObjectExist(ByRef LocalRefersToName As String, Optional ByRef DBSourceName As String = "%ALL%", Optional ByVal SkipReferToCheck As Boolean = False) As Boolean

		' When EXE_Mode is set, runtime errors are skipped and execution carries on at the next
		' statement.
		If EXE_Mode Then On Error Resume Next

		Dim idx As Integer
		Dim ReturnValue As Boolean

		ReturnValue = False

		If SkipReferToCheck = False Then

			If LocalRefersToName <> RefersToName Then
				DoesCostForObjectExist = ReturnValue
				Exit Function
			End If

		End If

		If DBSourceName = "%ALL%" Then
			ReturnValue = True
		Else

			For idx = 1 To mvarNumberOfGroupCostItems
				If mvarGroupCostItem(idx).CostDBDesc = DBSourceName Then
					ReturnValue = True
					Exit For
				End If
			Next idx

		End If

		DoesCostForObjectExist = ReturnValue

	End Function

	''' <summary>
	''' Only indices 1 to the count are valid. Anything else, including 0, yields Nothing rather
	''' than an error.
	''' </summary>
	Default Friend ReadOnly Property CostItem(Index As Integer) As CostItem
		Get

			If EXE_Mode Then On Error Resume Next

			CostItem = Nothing

			If Index > 0 And Index <= mvarNumberOfGroupCostItems Then
				CostItem = mvarGroupCostItem(Index)
			End If

		End Get
	End Property

	Friend ReadOnly Property NumberOfCostItems() As Integer
		Get

			NumberOfCostItems = mvarNumberOfGroupCostItems

		End Get
	End Property

	Friend Function GetCostItemIndexFromGroup(ByVal CostID As Integer) As Integer

		Dim idx As Integer

		GetCostItemIndexFromGroup = 0

		If mvarNumberOfGroupCostItems > 0 Then
			For idx = 1 To mvarNumberOfGroupCostItems
				If mvarGroupCostItem(idx).CostID = CostID Then
					GetCostItemIndexFromGroup = idx
					Exit For
				End If
			Next idx
		End If

	End Function

	''' <summary>
	''' Returns the first item of that cost type, so later items of the same type are never found.
	''' </summary>
	Friend Function GetCostItemIndexFromGroupFromCostType(ByVal CostType As optobjCostTypeEnum) As Integer

		Dim idx As Integer

		GetCostItemIndexFromGroupFromCostType = 0

		If mvarNumberOfGroupCostItems > 0 Then
			For idx = 1 To mvarNumberOfGroupCostItems
				If mvarGroupCostItem(idx).CostType = CostType Then
					GetCostItemIndexFromGroupFromCostType = idx
					Exit For
				End If
			Next idx
		End If

	End Function

	''' <summary>
	''' Each start or stop time that is not -9999 is multiplied by Convert_To_hrs of the item's
	''' Dependent2Units. For example, StartTime 2 with a factor of 0.5 gives 1 hour, and the group
	''' keeps the smallest start and the largest stop.
	''' </summary>
	Friend Sub SetCostDurationHrs()

		If EXE_Mode Then On Error Resume Next

		Dim idx As Integer
		Dim CurrentCostHrs As Single

		Dim MinCostHrs As Single = 1.0E+20
		' Because the maximum starts at 0, stop hours at or below zero leave GroupEndHrs at -9999.
		Dim MaxCostHrs As Single = 0

		For idx = 1 To mvarNumberOfGroupCostItems

			With mvarGroupCostItem(idx)
				If .StartTime <> -9999 Then
					CurrentCostHrs = .StartTime * Convert_To_hrs(.Dependent2Units)

					If CurrentCostHrs < MinCostHrs Then
						MinCostHrs = CurrentCostHrs
					End If
				End If

				If .StopTime <> -9999 Then
					CurrentCostHrs = .StopTime * Convert_To_hrs(.Dependent2Units)

					If CurrentCostHrs > MaxCostHrs Then
						MaxCostHrs = CurrentCostHrs
					End If

				End If
			End With

		Next idx

		If MinCostHrs < 1.0E+20 Then
			GroupStartHrs = MinCostHrs
		Else
			GroupStartHrs = -9999
		End If

		If MaxCostHrs > 0 Then
			GroupEndHrs = MaxCostHrs
		Else
			GroupEndHrs = -9999
		End If

	End Sub

	Private Sub Class_Initialize_Renamed()

		mvarNumberOfGroupCostItems = 0

		CostFileName = "None"
		CostDBDesc = "None"

		GroupStartHrs = -9999
		GroupEndHrs = -9999

	End Sub
	Friend Sub New()
		Class_Initialize_Renamed()
	End Sub
	''' <summary>
	''' Releases the item references from the last slot down to the first, then drops the array
	''' itself.
	''' </summary>
	Private Sub Class_Terminate_Renamed()

		If EXE_Mode Then On Error Resume Next

		Dim idx As Integer

		For idx = mvarNumberOfGroupCostItems To 1 Step -1
			mvarGroupCostItem(idx) = Nothing
		Next idx


		mvarGroupCostItem = Nothing

	End Sub

	''' <summary>
	''' Later items move down one slot and the vacated last slot is cleared. When the count reaches
	''' 0 the array is not shrunk.
	''' </summary>
	Friend Sub RemoveCostItem(ByRef CostID As Integer)

		If EXE_Mode Then On Error Resume Next

		Dim idx As Integer
		Dim RemoveIndex As Integer = GetGroupCostItemIndex(CostID)

		If RemoveIndex = 0 Then
			Exit Sub
		End If

		For idx = RemoveIndex To mvarNumberOfGroupCostItems - 1
			mvarGroupCostItem(idx) = mvarGroupCostItem(idx + 1)
		Next idx

		mvarGroupCostItem(mvarNumberOfGroupCostItems) = Nothing
		mvarNumberOfGroupCostItems = mvarNumberOfGroupCostItems - 1

		If mvarNumberOfGroupCostItems > 0 Then
			ReDim Preserve mvarGroupCostItem(mvarNumberOfGroupCostItems)
		End If

	End Sub

	''' <summary>
	''' The array grows by one and the item goes into slot count, so slot 0 is never filled.
	''' </summary>
	Friend Function AddCostItem(ByRef NewCostItem As CostItem) As Integer

		If EXE_Mode Then On Error Resume Next

		Dim idx As Integer

		AddCostItem = False

		mvarNumberOfGroupCostItems = mvarNumberOfGroupCostItems + 1
		ReDim Preserve mvarGroupCostItem(mvarNumberOfGroupCostItems)
		mvarGroupCostItem(mvarNumberOfGroupCostItems) = NewCostItem

	End Function

	''' <summary>
	''' Each line starts with RefersToType and RefersToName, followed directly by the item's
	''' BuildCostItemData text with no separator added here.
	''' </summary>
	Friend Sub PrintGroupCostItems(ByRef FileNum As Integer)

		If EXE_Mode Then On Error Resume Next

		Dim LocalLineData As String

		Dim idx As Integer

		LocalLineData = ToSTR(RefersToType)
		LocalLineData = LocalLineData & "," & RefersToName

		For idx = 1 To mvarNumberOfGroupCostItems
			PrintLine(FileNum, LocalLineData & mvarGroupCostItem(idx).BuildCostItemData)


		Next idx

	End Sub

	''' <summary>
	''' Does the same CostID scan as GetCostItemIndexFromGroup. RemoveCostItem uses it, where 0
	''' means nothing to remove.
	''' </summary>
	Friend Function GetGroupCostItemIndex(ByVal CostID As Integer) As Integer

		Dim idx As Integer

		GetGroupCostItemIndex = 0

		If mvarNumberOfGroupCostItems > 0 Then
			For idx = 1 To mvarNumberOfGroupCostItems
				If mvarGroupCostItem(idx).CostID = CostID Then
					GetGroupCostItemIndex = idx
					Exit For
				End If
			Next idx
		End If

	End Function

End Class
