Option Strict Off
Option Explicit On
Partial Module CommonSort
	' ##SUMMARY Enumeration describing subset of data to search in TCV--ObjectsIndices() calculation
	' Subset of data to search in ObjectsIndices() calculations
    Friend Enum sortsetEnum
        ''' <summary>
        ''' Collects every pipe or junction, up to MaxPipeIndex or MaxJctIndex.
        ''' </summary>
        sortsetAll
        sortsetWSSelect
        ''' <summary>
        ''' The caller fills ObjectsIndices(1..NumObjects) before the call; only the object numbers
        ''' are looked up.
        ''' </summary>
        sortsetUser
        ''' <summary>
        ''' Used only for junctions, with JctType in 1 to 29.
        ''' </summary>
        sortsetJctType
        ''' <summary>
        ''' Includes tags whose objects are not in the current scenario; these come back as negative
        ''' indices.
        ''' </summary>
        sortsetTagRegistry
    End Enum

	' ##SUMMARY Procedure for sorting a Single array with related String and Integer data.
	Friend Sub SortSingleArrayAscendingWithStringAndIntegerData(ByRef SortArray() As Single, ByRef Ref_String() As String, ByRef Ref_Key() As Integer, ByVal ArraySize As Integer)

		Dim J_flag As Boolean
		Dim J As Integer
		Dim I As Integer

		' Arrays are 1-based: only elements 1 to ArraySize are compared, index 0 is never read or
		' moved, and all three arrays need an upper bound of at least ArraySize.
		For J = 1 To ArraySize
			J_flag = False
			For I = ArraySize To J + 1 Step -1
				' Swapping only on strict inequality keeps equal values in their input order, and
				' the same swap on Ref_Key and Ref_String keeps each entry paired with its value.
				If SortArray(I) > SortArray(I - 1) Then
                    SwapSingle(SortArray(I), SortArray(I - 1)) 'Swap array values
					SwapIntegers(Ref_Key(I), Ref_Key(I - 1)) 'swap the Integer pointers value
					SwapStrings(Ref_String(I), Ref_String(I - 1)) 'swap the string value
					J_flag = True
				End If
			Next I
			' A pass with no swap means elements 1 to ArraySize are in order, so ordered input
			' costs one pass of ArraySize - 1 comparisons; ArraySize 0 or 1 does no comparisons at
			' all.
			If Not J_flag Then Exit For
		Next J

	End Sub

	' ##SUMMARY Procedure for sorting an array in ascending order.
	Friend Sub SortSingleArrayWithIntegerAscending(ByRef SortArray() As Single, ByRef Ref_Key() As Integer, ByVal ArraySize As Integer)

		Dim J As Integer
		Dim I As Integer
		Dim J_flag As Integer

		' Same 1-based pass as above; Ref_Key needs at least ArraySize + 1 elements and follows
		' every swap.
		For J = 1 To ArraySize
			J_flag = 0
			For I = ArraySize To J + 1 Step -1
				If SortArray(I) > SortArray(I - 1) Then
                    SwapSingle(SortArray(I), SortArray(I - 1)) 'Swap array values
					SwapIntegers(Ref_Key(I), Ref_Key(I - 1)) 'swap the Integer pointers value
					J_flag = 1
				End If
			Next I
			If J_flag = 0 Then Exit For
		Next J

	End Sub
	' ##SUMMARY Procedure for sorting an array in decending order.
	Friend Sub SortSingleArrayWithIntegerDescending(ByRef SortArray() As Single, ByRef Ref_Key() As Integer, ByVal ArraySize As Integer)
		
		Dim J As Integer
		Dim I As Integer
		Dim J_flag As Integer
		
		' Same 1-based pass with the comparison reversed; Ref_Key follows every swap.
		For J = 1 To ArraySize
			J_flag = 0
			For I = ArraySize To J + 1 Step -1
				If SortArray(I) < SortArray(I - 1) Then
                    SwapSingle(SortArray(I), SortArray(I - 1)) 'Swap array values
					SwapIntegers(Ref_Key(I), Ref_Key(I - 1)) 'swap the Integer pointers value
					J_flag = 1
				End If
			Next I 
			If J_flag = 0 Then Exit For
		Next J
		
	End Sub

	' SUMMARY={Subroutine that sort the Data arrays}
	' ##DETAIL={Subroutine to sort the Data arrays based on the key named Key(),11/02/92}
	Friend Sub SortGeneralArrayWithData(ByRef SortArray() As Object, ByRef Ref_Data() As Object, ByVal ArraySize As Integer, Optional ByRef DecendFlag As Boolean = False)
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		Dim J_flag As Integer
		Dim TranObj As Object
		
		' Elements are compared late-bound under Option Strict Off, so every pair must hold values
		' VB can order with > and <, such as all numbers or all strings; mixed types can throw at
		' run time.
		For I_Renamed = 1 To ArraySize 
			J_flag = 0
			For J = ArraySize To I_Renamed + 1 Step -1
				' DecendFlag only reverses the comparison; both branches move Ref_Data through the
				' same swap.
				If Not DecendFlag Then
					If SortArray(J) > SortArray(J - 1) Then
						'Swap SortArray values
						TranObj = SortArray(J)
						SortArray(J) = SortArray(J - 1)
						SortArray(J - 1) = TranObj
						'Swap Ref_Data pointers
						TranObj = Ref_Data(J)
						Ref_Data(J) = Ref_Data(J - 1)
						Ref_Data(J - 1) = TranObj
						J_flag = 1
					End If
				Else
					If SortArray(J) < SortArray(J - 1) Then
						'Swap SortArray values
						TranObj = SortArray(J)
						SortArray(J) = SortArray(J - 1)
						SortArray(J - 1) = TranObj
						'Swap Ref_Data pointers
						TranObj = Ref_Data(J)
						Ref_Data(J) = Ref_Data(J - 1)
						Ref_Data(J - 1) = TranObj
						J_flag = 1
					End If
				End If
			Next J
			If J_flag = 0 Then Exit For
		Next I_Renamed
	End Sub

	' ##SUMMARY Sort Decending Integer SortArray and String Key.
	Friend Sub SortIntegerArrayWithStringDescending(ByRef SortArray() As Integer, ByRef Ref_Key() As String, ByVal ArraySize As Integer)
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		Dim J_flag As Integer
		Dim TranStr As String
		
		' 1-based over 1 to ArraySize; Ref_Key is swapped in step so each string stays with its
		' number.
		For I_Renamed = 1 To ArraySize 
			J_flag = 0
			For J = ArraySize To I_Renamed + 1 Step -1
				If SortArray(J) < SortArray(J - 1) Then
                    SwapIntegers(SortArray(J), SortArray(J - 1)) 'Swap array values
					TranStr = Ref_Key(J)
					Ref_Key(J) = Ref_Key(J - 1) 'swap the string value
					Ref_Key(J - 1) = TranStr
					J_flag = 1
				End If
			Next J
			If J_flag = 0 Then Exit For
		Next I_Renamed
	End Sub

	' ##SUMMARY Sort Decending Single SortArray and String Key.
	Friend Sub SortSingleArrayWithStringDescending(ByRef SortArray() As Single, ByRef Ref_Key() As String, ByVal ArraySize As Integer)
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		Dim J_flag As Integer
		Dim TranStr As String
		
		' 1-based over 1 to ArraySize; Ref_Key is swapped in step so each string stays with its
		' value.
		For I_Renamed = 1 To ArraySize 
			J_flag = 0
			For J = ArraySize To I_Renamed + 1 Step -1
				If SortArray(J) < SortArray(J - 1) Then
                    SwapSingle(SortArray(J), SortArray(J - 1)) 'Swap array values
					TranStr = Ref_Key(J)
					Ref_Key(J) = Ref_Key(J - 1) 'swap the string value
					Ref_Key(J - 1) = TranStr
					J_flag = 1
				End If
			Next J
			If J_flag = 0 Then Exit For
		Next I_Renamed
	End Sub

	' ##SUMMARY Procedure for sorting an String array in decending order with Integer data.
	Friend Sub SortStringArrayWithIntegerDescending(ByRef SortArray() As String, ByRef Ref_Key() As Integer, ArraySize As Integer)
		
		Dim I As Integer
		Dim J As Integer
		Dim J_Flag As Integer
		Dim TranStr As String
		
		' 1-based over 1 to ArraySize; Ref_Key follows every string swap.
		For I = 1 To ArraySize
			J_Flag = 0
			For J = ArraySize To I + 1 Step -1
				If SortArray(J) < SortArray(J-1) Then
					TranStr = SortArray(J)
					SortArray(J) = SortArray(J - 1) 'swap the string value
					SortArray(J - 1) = TranStr
                    SwapIntegers(Ref_Key(J), Ref_Key(J - 1))
					J_Flag = 1
				End If
			Next J
			If J_Flag = 0 Then Exit For
		Next I
		
	End Sub

	' ##SUMMARY Procedure for sorting an String array in ascending order with Integer data.
	Friend Sub SortStringArrayWithIntegerAscending(ByRef SortArray() As String, ByRef Ref_Key() As Integer, ArraySize As Integer)
		
		Dim I As Integer
		Dim J As Integer
		Dim J_Flag As Integer
		Dim TranStr As String
		
		' Same as the sort above with the comparison reversed.
		For I = 1 To ArraySize
			J_Flag = 0
			For J = ArraySize To I + 1 Step -1
				If SortArray(J) > SortArray(J-1) Then
					TranStr = SortArray(J)
					SortArray(J) = SortArray(J - 1) 'swap the string value
					SortArray(J - 1) = TranStr
                    SwapIntegers(Ref_Key(J), Ref_Key(J - 1))
					J_Flag = 1
				End If
			Next J
			If J_Flag = 0 Then Exit For
		Next I
		
	End Sub

	' ##SUMMARY Builds the indices of pipes or junctions sorted by object number.
	Friend Sub SortedObjects(ByRef ObjectType As ComponentData.objtypesEnum, ByRef SortSetType As sortsetEnum, ByRef NumObjects As Integer, ByRef ObjectsIndices() As Integer, Optional ByRef JctType As Integer = 0)

		Dim I As Integer
		Dim J As Integer
		Dim K As Integer
		Dim ObjNumbers() As Integer = Nothing
		Dim TagReg As TagRegistry

		' Output is 1-based: ObjectsIndices(1..NumObjects) ends ordered by ascending object
		' number, and ObjNumbers, the sort key, is discarded afterwards.
		Select Case ObjectType
			Case ComponentData.objtypesEnum.objtypePipe
				Select Case SortSetType
					Case sortsetEnum.sortsetAll
						NumObjects = MaxPipeIndex
						' An empty set exits before the ReDim and the sort, so ObjectsIndices
						' keeps whatever the caller passed in; callers must check NumObjects
						' first.
						If NumObjects = 0 Then Exit Sub
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For J = 1 To MaxPipeIndex
							ObjNumbers(J) = PipeObj(J).Number
							ObjectsIndices(J) = J
						Next J
					Case sortsetEnum.sortsetWSSelect
						NumObjects = SelectedObjs.NumSelectedPipes()
						If NumObjects = 0 Then Exit Sub
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For K = 1 To SelectedObjs.NumSelectedPipes()
							ObjNumbers(K) = PipeObj(SelectedObjs.GetSelectedPipe(K)).Number
							ObjectsIndices(K) = SelectedObjs.GetSelectedPipe(K)
						Next K
					Case sortsetEnum.sortsetUser
						' The caller's indices must be positive pipe indices; they are not
						' validated here.
						ReDim ObjNumbers(NumObjects)
						For K = 1 To NumObjects
							ObjNumbers(K) = PipeObj(ObjectsIndices(K)).Number
						Next K
					Case sortsetEnum.sortsetTagRegistry
						TagReg = ComponentData.PipeTagRegister
						NumObjects = TagReg.NumTagsUsed
						' No early exit here: an empty registry gives one-element arrays and
						' NumObjects 0.
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For K = 1 To TagReg.NumTagsUsed
							' The registry is 0-based while the output is 1-based, hence K - 1.
							ObjNumbers(K) = TagReg(K - 1).TagNumber
							If TagReg(K - 1).IsTagInCurrentScenario() Then
								ObjectsIndices(K) = Workspace_Mod.PipeIndexFromTag(ObjNumbers(K))
							Else
								' Tags absent from the current scenario get -K, so Math.Abs(index)
								' - 1 gives back the registry entry; for example, K = 3 is stored
								' as -3 and read as entry 2. The value travels with its number
								' during the sort, so the mapping survives reordering.
								ObjectsIndices(K) = -K
							End If
						Next K
						TagReg = Nothing
				End Select
			Case ComponentData.objtypesEnum.objtypeJct
				Select Case SortSetType
					Case sortsetEnum.sortsetAll
						NumObjects = MaxJctIndex
						If NumObjects = 0 Then Exit Sub
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For I = 1 To MaxJctIndex
							ObjNumbers(I) = JctObj(I).Number
							ObjectsIndices(I) = I
						Next I
					Case sortsetEnum.sortsetWSSelect
						NumObjects = SelectedObjs.NumSelectedJcts()
						If NumObjects = 0 Then Exit Sub
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For K = 1 To SelectedObjs.NumSelectedJcts()
							ObjNumbers(K) = JctObj(SelectedObjs.GetSelectedJct(K)).Number
							ObjectsIndices(K) = SelectedObjs.GetSelectedJct(K)
						Next K
					Case sortsetEnum.sortsetUser
						ReDim ObjNumbers(NumObjects)
						For K = 1 To NumObjects
							ObjNumbers(K) = JctObj(ObjectsIndices(K)).Number
						Next K
					Case sortsetEnum.sortsetJctType
						' A JctType outside 1 to 29 sets nothing, so NumObjects and ObjectsIndices
						' stay as passed.
						If JctType >= 1 And JctType <= 29 Then
							NumObjects = ComponentData.NumberOfComponentTypes(JctType)
							If NumObjects = 0 Then
								' With no junctions of this type, the caller gets Nothing for
								' ObjectsIndices and 0 for NumObjects, and the sort below does no
								' work.
								ObjectsIndices = Nothing
								If ObjNumbers IsNot Nothing Then System.Array.Clear(ObjNumbers, 0, ObjNumbers.Length)
							Else
								ReDim ObjectsIndices(NumObjects)
								ReDim ObjNumbers(NumObjects)
								' K counts matches separately from I. The loop relies on
								' NumberOfComponentTypes(JctType) matching the number of junctions
								' of that type; more matches would index past the arrays.
								K = 0
								For I = 1 To MaxJctIndex
									If JctObj(I).JctType = JctType Then
										K = K + 1
										ObjNumbers(K) = JctObj(I).Number
										ObjectsIndices(K) = I
									End If
								Next I
							End If
						End If
					Case sortsetEnum.sortsetTagRegistry
						TagReg = ComponentData.JctTagRegister
						NumObjects = TagReg.NumTagsUsed
						ReDim ObjectsIndices(NumObjects)
						ReDim ObjNumbers(NumObjects)
						For K = 1 To TagReg.NumTagsUsed
							ObjNumbers(K) = TagReg(K - 1).TagNumber
							If TagReg(K - 1).IsTagInCurrentScenario() Then
								ObjectsIndices(K) = Workspace_Mod.JctIndexFromTag(ObjNumbers(K))
							Else
								ObjectsIndices(K) = -K
							End If
						Next K
						TagReg = Nothing
				End Select
		End Select

		' Sorts ascending by number and carries the indices along; for example, numbers 12, 5, 9
		' at indices 1, 2, 3 become 5, 9, 12 with indices 2, 3, 1.
		Sort_Integer_Array_With_IntegerData(ObjNumbers, ObjectsIndices, NumObjects, False)

	End Sub

	' ##SUMMARY Returns the number and name of a sorted object (negative index refers to the tag registry).
	Friend Function GetObjNameAndNumber(ByRef ObjType As ComponentData.objtypesEnum, ByRef ObjIndex As Integer, ByRef NumObjIndices As Integer, ByRef ObjIndicesSorted() As Integer) As String

		Dim I As Integer

		Select Case ObjType
			Case ComponentData.objtypesEnum.objtypeJct
				' Positive values are live junction indices and negative values are registry
				' entries (Math.Abs - 1); zero asks for the first live entry in the sorted list.
				If ObjIndex > 0 Then
					GetObjNameAndNumber = JctObj(ObjIndex).NumberAndName(True, 1, False)
				ElseIf ObjIndex < 0 Then
					' Registry-only tags are labelled with the type letter, the tag number, three
					' spaces and "(*)".
					GetObjNameAndNumber = "J" & ToSTR(ComponentData.JctTagRegister(Math.Abs(ObjIndex) - 1).TagNumber) & "".PadLeft(3) & "(*)"
				Else
					' If no sorted entry is positive, or ObjType is neither pipe nor junction, the
					' function returns Nothing.
					For I = 1 To NumObjIndices
						If ObjIndicesSorted(I) > 0 Then
							GetObjNameAndNumber = JctObj(ObjIndicesSorted(I)).NumberAndName(True, 1, False)
							Exit For
						End If
					Next I
				End If
			Case ComponentData.objtypesEnum.objtypePipe
				If ObjIndex > 0 Then
					GetObjNameAndNumber = PipeObj(ObjIndex).NumberAndName(True, 1, False)
				ElseIf ObjIndex < 0 Then
					GetObjNameAndNumber = "P" & ToSTR(ComponentData.PipeTagRegister(Math.Abs(ObjIndex) - 1).TagNumber) & "".PadLeft(3) & "(*)"
				Else
					For I = 1 To NumObjIndices
						If ObjIndicesSorted(I) > 0 Then
							GetObjNameAndNumber = PipeObj(ObjIndicesSorted(I)).NumberAndName(True, 1, False)
							Exit For
						End If
					Next I
				End If
		End Select

	End Function

	' ##SUMMARY Returns the junction type of a sorted junction (negative index refers to the tag registry).
	Friend Function GetSortedJctType(ByRef JctIndex As Integer) As Integer

		' Index 0 matches neither branch and returns 0.
		If JctIndex > 0 Then
			GetSortedJctType = JctObj(JctIndex).JctType
		ElseIf JctIndex < 0 Then
			GetSortedJctType = ComponentData.JctTagRegister(Math.Abs(JctIndex) - 1).ObjJctType
		End If

	End Function

	' ##SUMMARY Returns the tag number of a sorted object (negative index refers to the tag registry).
	Friend Function GetSortedObjTag(ByRef ObjType As ComponentData.objtypesEnum, ByRef ObjIndex As Integer) As Integer

		Select Case ObjType
			Case ComponentData.objtypesEnum.objtypeJct
				' Live objects report their Number and registry-only objects their TagNumber;
				' index 0 or any other object type returns 0.
				If ObjIndex > 0 Then
					GetSortedObjTag = JctObj(ObjIndex).Number
				ElseIf ObjIndex < 0 Then
					GetSortedObjTag = ComponentData.JctTagRegister(Math.Abs(ObjIndex) - 1).TagNumber
				End If
			Case ComponentData.objtypesEnum.objtypePipe
				If ObjIndex > 0 Then
					GetSortedObjTag = PipeObj(ObjIndex).Number
				ElseIf ObjIndex < 0 Then
					GetSortedObjTag = ComponentData.PipeTagRegister(Math.Abs(ObjIndex) - 1).TagNumber
				End If
		End Select

	End Function

End Module
