Option Strict Off
Option Explicit On

Partial Module CommonSort

	' ##SUMMARY Sorts Integer Array,'A', into ascending order with at least one related array,'B'.
	Friend Sub Sort_Integer_Array_With_IntegerData(ByRef A() As Integer, ByRef B() As Integer, ByRef Size As Integer, Optional ByVal SortByAbsValue As Boolean=false)
		' With EXE_Mode set, any run-time error in the sort is skipped and execution resumes at
		' the next statement. An undersized or Nothing array then leaves the data partly sorted
		' instead of raising an error.
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer

        ' Arrays are 1-based up to Size: index 0 is never compared or moved, and B needs at least
        ' Size + 1 elements.
        For I_Renamed = 1 To Size
            Flag_Renamed = 0
            For J = Size To I_Renamed + 1 Step -1

                ' SortByAbsValue orders by magnitude; for example, 5, -2, 3 becomes -2, 3, 5.
                ' Values of equal magnitude such as -3 and 3 keep their input order because a swap
                ' needs a strict <.
                If (SortByAbsValue) Then
                    ' Math.Abs throws OverflowException for Integer.MinValue.
                    If Math.Abs(A(J)) < Math.Abs(A(J - 1)) Then

                    SwapIntegers(A(J), A(J - 1))
                    SwapIntegers(B(J), B(J - 1))

                    Flag_Renamed = 1
                    End If
                Else
                    If A(J) < A(J - 1) Then


                        SwapIntegers(A(J), A(J - 1))
                        SwapIntegers(B(J), B(J - 1))

                        Flag_Renamed = 1
                    End If
                End If

            Next J
            ' A pass without swaps ends the sort early, so ordered input costs one pass of Size -
            ' 1 comparisons.
            If Flag_Renamed = 0 Then Exit For 'smart sort
        Next I_Renamed

	End Sub

	' ##SUMMARY Sorts String Array,'AString', into ascending order with at least one related array,'BInteger'.
	' ##PARAM AString String Array
	Friend Sub Sort_String_Array_With_IntegerData(ByRef AString() As String, ByRef BInteger() As Integer, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		Dim TempString As String
		Dim TempLong As Integer
		
		' Ascending 1-based sort of AString(1..Size); BInteger is swapped in step so each number
		' stays with its string. Error suppression under EXE_Mode works as in the sort above.
		For I_Renamed = 1 To Size
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				If AString(J) < AString(J - 1) Then
					'Swap Strings
					TempString = AString(J)
					AString(J) = AString(J - 1)
					AString(J - 1) = TempString
					'Swap Long numbers
					TempLong = BInteger(J)
					BInteger(J) = BInteger(J - 1)
					BInteger(J - 1) = TempLong
					Flag_Renamed = 1
				End If
			Next J
			If Flag_Renamed = 0 Then Exit For 'smart sort
			
		Next I_Renamed
		
	End Sub
	
	' ##SUMMARY Procedure for sorting an Integer array in ascending order using Bubblesort Method.
	' ##PARAM A Integer Array
	Friend Sub Sort_Integer_Array(ByRef A() As Integer, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		
		' Ascending 1-based sort of A(1..Size) in place; Size 0 or 1 leaves A untouched.
		For I_Renamed = 1 To Size
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				If A(J) < A(J - 1) Then
                    SwapIntegers(A(J), A(J - 1))
					Flag_Renamed = 1
				End If
			Next J
			If Flag_Renamed = 0 Then Exit For 'smart sort
		Next I_Renamed
	End Sub
	''' <summary>
	''' Sorts A(1..Size) in place by absolute value. Equal magnitudes keep their input order, so -4,
	''' 4 stays -4, 4 and 4, -4 stays 4, -4.
	''' </summary>
	Friend Sub Sort_ArrayAbsolute(ByRef A() As Integer, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
        'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		
		For I_Renamed = 1 To Size
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				' Math.Abs throws OverflowException for Integer.MinValue; under EXE_Mode the error
				' is skipped.
				If System.Math.Abs(A(J)) < System.Math.Abs(A(J - 1)) Then
					SwapIntegers(A(J), A(J - 1))
                    Flag_Renamed = 1
				End If
			Next J
            If Flag_Renamed = 0 Then Exit For 'smart sort
		Next I_Renamed
		
	End Sub
	' ##SUMMARY Procedure for sorting an String array in ascending order using Bubblesort Method.
	Friend Sub Sort_String_Array(ByRef A() As String, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		'UPGRADE_NOTE: Temp was upgraded to Temp_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Temp_Renamed As String
		
		' Ascending 1-based sort of A(1..Size); equal strings keep their input order.
		For I_Renamed = 1 To Size
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				If A(J) < A(J - 1) Then
                    SwapStrings(A(J), A(J - 1))
					Flag_Renamed = 1
				End If
			Next J
			If Flag_Renamed = 0 Then Exit For 'smart sort
		Next I_Renamed
	End Sub
	' ##SUMMARY Procedure for sorting an String array in ascending order using Bubblesort Method. The secondary array that is swapped along is of Long datatype
	Friend Sub Sort_String_Array_With_LongData(ByRef AString() As String, ByRef BLong() As Integer, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		'UPGRADE_NOTE: Temp was upgraded to Temp_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Temp_Renamed As String
		Dim Temp2 As Integer
		
		' Ascending 1-based sort; BLong is swapped in step and needs at least Size + 1 elements.
		For I_Renamed = 1 To Size
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				If AString(J) < AString(J - 1) Then
					'Strings
					Temp_Renamed = AString(J)
					AString(J) = AString(J - 1)
					AString(J - 1) = Temp_Renamed
					' Integers
					Temp2 = BLong(J)
					BLong(J) = BLong(J - 1)
					BLong(J - 1) = Temp2
					Flag_Renamed = 1
				End If
			Next J
			If Flag_Renamed = 0 Then Exit For 'smart sort
		Next I_Renamed
	End Sub
	' ##SUMMARY Procedure for sorting an Long array in ascending order using Bubblesort Method. The secondary array that is swapped along is of String datatype
	Friend Sub Sort_Long_Array_With_StringData(ByRef ALong() As Integer, ByRef BString() As String, ByRef Size As Integer)
		If EXE_Mode Then
			On Error Resume Next
		End If
		'UPGRADE_NOTE: I was upgraded to I_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim I_Renamed As Integer
		Dim J As Integer
		'UPGRADE_NOTE: Flag was upgraded to Flag_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Flag_Renamed As Integer
		'UPGRADE_NOTE: Temp was upgraded to Temp_Renamed. Click for more: 'ms-help://MS.VSCC.3082/commoner/redir/redirect.htm?keyword="A9E4979A-37FA-4718-9994-97DD76ED70A7"'
		Dim Temp_Renamed As String
		Dim Temp2 As Integer
		
		For I_Renamed = 1 To Size 
			Flag_Renamed = 0
			For J = Size To I_Renamed + 1 Step -1
				' Only ALong decides the order; BString is moved alongside so each string stays
				' with its number.
				If ALong(J) < ALong(J - 1) Then
					' Strings
					Temp_Renamed = BString(J)
					BString(J) = BString(J - 1)
					BString(J - 1) = Temp_Renamed
					' Integers
					Temp2 = ALong(J)
					ALong(J) = ALong(J - 1)
					ALong(J - 1) = Temp2
					Flag_Renamed = 1
				End If
			Next J
			If Flag_Renamed = 0 Then Exit For 'smart sort
		Next I_Renamed
	End Sub
	' ##SUMMARY Procedure for sorting an Long array using Bubblesort Method.
	Friend Sub Sort_Long_Array(ByRef A() As Integer, ByRef Size As Integer, Optional ByRef sortType As sortEnum = sortEnum.sortAscending)
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim I As Integer
		Dim J As Integer
		Dim flag As Boolean

		For I = 1 To Size
			flag = False
			For J = Size To I + 1 Step -1
				' Every sortType other than sortDescending takes the Else branch.
				If sortType = sortEnum.sortDescending Then
					If A(J) > A(J - 1) Then
						SwapLongs(A(J), A(J - 1))
                        flag = True
					End If
				Else
					If A(J) < A(J - 1) Then
						SwapLongs(A(J), A(J - 1))
                        flag = True
					End If
				End If
            Next J
            If Not flag Then Exit For 'smart sort
		Next I
	End Sub
	' ##SUMMARY Sorts Single Array, 'A', into ascending or descending order.
	' ##PARAM SortOrder Type of sort (Ascending or DescendingEnum)
	Friend Sub Sort_Single_Array(ByRef A() As Single, ByRef Size As Integer, Optional ByRef SortOrder As sortEnum = sortEnum.sortAscending)
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim I As Integer
		Dim J As Integer
		Dim Flag As Integer
        
		For I = 1 To Size
			Flag = 0
			For J = Size To I + 1 Step -1
				If SortOrder = sortEnum.sortAscending Then
					' NaN compares false both ways, so a NaN is never moved and other values are
					' not carried past it.
					If A(J) < A(J - 1) Then
                        SwapSingle(A(J), A(J - 1))
						Flag = 1
					End If
				Else
					' A SortOrder other than sortAscending or sortDescending makes no swaps, so
					' the first pass exits and A is left unchanged.
					If SortOrder = sortEnum.sortDescending Then
						If A(J) > A(J - 1) Then
                            SwapSingle(A(J), A(J - 1))
							Flag = 1
						End If
					End If
				End If
			Next J
            If Flag = 0 Then Exit For 'smart sort
		Next I
    End Sub

    ' ##SUMMARY Sorts Double Precision Array, 'A', into ascending or descending order.
    ' ##PARAM SortOrder Type of sort (Ascending or Descending EnumeratioN)
    Friend Sub Sort_Double_Array(ByRef A() As Double, ByRef Size As Integer, Optional ByRef SortOrder As sortEnum = sortEnum.sortAscending)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim I As Integer
        Dim J As Integer
        Dim Flag As Integer

        For I = 1 To Size
            Flag = 0
            For J = Size To I + 1 Step -1
                ' Same rules as Sort_Single_Array: any other SortOrder leaves A unchanged, and NaN
                ' values block movement past them.
                If SortOrder = sortEnum.sortAscending Then
                    If A(J) < A(J - 1) Then
                        SwapDouble(A(J), A(J - 1))
                        Flag = 1
                    End If
                Else
                    If SortOrder = sortEnum.sortDescending Then
                        If A(J) > A(J - 1) Then
                            SwapDouble(A(J), A(J - 1))
                            Flag = 1
                        End If
                    End If
                End If
            Next J
            If Flag = 0 Then Exit For 'smart sort
        Next I
    End Sub

    ''' <summary>
    ''' Orders ListViewItems by the text of one sub-item column, case-insensitively, and negates the
    ''' result for Descending.
    ''' </summary>
    Friend Class ListViewColumnSorter
        Implements IComparer
        ' <summary>
        ' Specifies the column to be sorted
        ' </summary>

        Private ColumnToSort As Integer

        ' <summary>
        ' Specifies the order in which to sort (i.e. 'Ascending').
        ' </summary>

        Private OrderOfSort As SortOrder

        ' <summary>
        ' Case insensitive comparer object
        ' </summary>

        Private ObjectCompare As CaseInsensitiveComparer

        ' <summary>
        ' Class constructor.  Initializes various elements
        ' </summary>

        Friend Sub New()
            ' Initialize the column to '0'
            ColumnToSort = 0

            ' Initialize the sort order to 'none'
            OrderOfSort = SortOrder.None

            ' Initialize the CaseInsensitiveComparer object
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ' <summary>
        ' This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison.
        ' </summary>
        ' <param name="x">First object to be compared</param>
        ' <param name="y">Second object to be compared</param>
        ' <returns>The result of the comparison. "0" if equal, negative if 'x' is less than 'y' and positive if 'x' is greater than 'y'</returns>

        Friend Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            ' Text is compared, not numbers, so "10" sorts before "9". ColumnToSort must be below
            ' each item's SubItems count, or an ArgumentOutOfRangeException is thrown.
            Dim compareResult As Integer
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem

            ' Cast the objects to be compared to ListViewItem objects
            listviewX = x
            ' Both arguments must be ListViewItems; anything else fails the implicit conversion
            ' with InvalidCastException.
            listviewY = y

            ' Compare the two items
            compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)


            ' Calculate correct return value based on object comparison
            If OrderOfSort = SortOrder.Ascending Then
                ' Ascending sort is selected, return normal result of compare operation
                Return compareResult
            ElseIf OrderOfSort = SortOrder.Descending Then
                ' Descending sort is selected, return negative result of compare operation
                Return (-compareResult)
            Else
                ' Return '0' to indicate they are equal
                Return 0
            End If
        End Function

        ' <summary>
        ' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
        ' </summary>

        Friend Property SortColumn() As Integer
            Get
                Return ColumnToSort
            End Get
            Set
                ' There is no range check here; an out-of-range column only fails later, in
                ' Compare.
                ColumnToSort = value
            End Set
        End Property

        ' <summary>
        ' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
        ' </summary>

        Friend Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get
            Set
                ' The value is only stored; it takes effect the next time Compare runs, and None
                ' makes every pair compare equal.
                OrderOfSort = value
            End Set
        End Property
    End Class

End Module
