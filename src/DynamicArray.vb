''' <summary>
''' Keeps a 1-based, growable list of values in mvarElement, with a parallel mvarSecondElement array
''' holding one companion value per slot. Slot 0 of each array is never read or written by the
''' methods. AddElement appends, inserts at a position or places a value in ascending order, and
''' RemoveElement closes the gap. Both shift the two arrays together and resize them with ReDim
''' Preserve, so the companions stay aligned. Reads and writes outside 1..NumElements are ignored,
''' and such a read returns Nothing.
''' </summary>
Friend Class DynamicArray

  Friend Tag As String
  Friend Reference As Integer

#Region "Declarations"

  ''' <summary>
  ''' Count of live elements; valid indexes run from 1 to this value, which is also the upper bound
  ''' of both arrays.
  ''' </summary>
  Private mvarNumElements As Integer
  Private mvarElement() As Object
  Private mvarSecondElement() As Object

#End Region
#Region ".. Add/Remove elements .."

  ''' <summary>
  ''' Position -1 appends, -2 inserts in sorted order, and any other value inserts at that position.
  ''' Returns the index used, or 0 when nothing was stored.
  ''' </summary>
  Friend Function AddElement(Optional ByRef Value As Object = 0, Optional ByRef Position As Integer = -1) As Integer
#Region "Add Element"

    Dim Index As Integer
    Dim I As Integer
    If EXE_Mode Then On Error Resume Next

    Select Case Position
      ' Scans from the end for the last element smaller than Value and inserts after it; e.g. with
      ' 2,5,9 and Value 7 the scan passes 9, stops at 5 and gives Index 3. An equal value gives 0,
      ' so duplicates are not added. If the list is empty or every element is larger, Index
      ' becomes 1.
      Case -2 'Sort Element
        Index = -1
        For I = mvarNumElements To 1 Step -1
          If Value > mvarElement(I) Then
            Index = I + 1
            Exit For
          ElseIf Value = mvarElement(I) Then
            Index = 0
            Exit For
          End If
        Next I
        If Index = -1 Then
          Index = 1
        End If
      Case -1 'Add element
        Index = mvarNumElements + 1
      Case Else 'Insert Element
        Index = Position
    End Select

    ' Positions past the end become an append and negatives become 1. Position 0 is left
    ' unchanged, so nothing is added and 0 is returned.
    If Index > mvarNumElements + 1 Then
      Index = mvarNumElements + 1
    ElseIf Index < 0 Then
      Index = 1
    End If

    If Index > 0 Then

      ' Allocate Storage Space
      mvarNumElements = mvarNumElements + 1
      ReDim Preserve mvarElement(mvarNumElements)
      ReDim Preserve mvarSecondElement(mvarNumElements)

      ' Shift the contents of array elements to higher positions
      For I = mvarNumElements - 1 To Index Step -1
        mvarElement(I + 1) = mvarElement(I)
        mvarSecondElement(I + 1) = mvarSecondElement(I)
      Next I

      ' Insert values into array at Index position
      mvarElement(Index) = Value
      ' A new element always starts with no companion value, and callers set SecondElement
      ' afterwards.
      mvarSecondElement(Index) = Nothing

    End If

    Return Index

#End Region
  End Function

  Friend Sub ClearAllElements()
#Region "Clear all Elements of Array"

    mvarNumElements = 0
    mvarElement = Nothing
    mvarSecondElement = Nothing

#End Region
  End Sub

  Friend Sub CopyArrayFrom(ByRef OtherArray As CodeBase.DynamicArray)
#Region "Copy Elements from another Array"

    Dim I As Integer

    If EXE_Mode Then On Error Resume Next

    ClearAllElements()
    With OtherArray
      For I = 1 To .NumElements
        AddElement(.Element(I))
        mvarSecondElement(I) = .SecondElement(I)
      Next I
    End With

#End Region
  End Sub

  ''' <summary>
  ''' ElementType 1, 2 or 3 picks the formatter applied to each element, and the results are joined
  ''' with commas, e.g. "a,b,c". With IncludeCount the count is prefixed, giving "3,a,b,c". An empty
  ''' list gives "" without the count, or "0," with it.
  ''' </summary>
  Friend Function BuildDataString(ByRef ElementType As Integer, Optional ByRef IncludeCount As Boolean = False) As String
#Region "Writes array data to a string delimited by commas"

    Dim OutString As String
    Dim Line As String
    Dim I As Integer

    'Write the values
    OutString = ""
    For I = 1 To mvarNumElements
      Select Case ElementType
        Case 1 : Line = RemoveFluidComma(mvarElement(I))
        Case 2 : Line = ToSTR(mvarElement(I))
        Case 3 : Line = CDecimalWrite(ToSTR(mvarElement(I)))
      End Select
      If I = 1 Then
        OutString = Line
      Else
        OutString = OutString & "," & Line
      End If
    Next I

    If IncludeCount Then OutString = ToSTR(mvarNumElements) & "," & OutString

    Return OutString

#End Region
  End Function
  
#End Region
#Region ".. Element and SecondElement Getters/Setters .."

  ''' <summary>
  ''' As the default property, instance(I) reads or writes element I.
  ''' </summary>
  Default Friend Property Element(ByVal Index As Integer) As Object
#Region "Read/Write Element"

    Get
      ' Read Element
      If EXE_Mode Then On Error Resume Next
      If Index > 0 And Index <= mvarNumElements Then
        Element = mvarElement(Index)
      End If
    End Get
    Set(ByVal Value As Object)
      ' Write Element
      If EXE_Mode Then On Error Resume Next
      If Index > 0 And Index <= mvarNumElements Then
        mvarElement(Index) = Value
      End If
    End Set
#End Region
  End Property

  Friend Property SecondElement(ByVal Index As Integer) As Object
#Region "Read/Write SecondElement"

    Get
      ' Read Element
      If EXE_Mode Then On Error Resume Next
      If Index > 0 And Index <= mvarNumElements Then
        SecondElement = mvarSecondElement(Index)
      End If
    End Get
    Set(ByVal Value As Object)
      ' Write Element
      If EXE_Mode Then On Error Resume Next
      If Index > 0 And Index <= mvarNumElements Then
        mvarSecondElement(Index) = Value
      End If
    End Set
#End Region
  End Property

#End Region
#Region ".. Read-Only Properties and Methods .."

  Friend ReadOnly Property NumElements() As Integer
    Get
      Return mvarNumElements
    End Get
  End Property

  ''' <summary>
  ''' Linear search that returns the first matching index. When nothing matches, the function ends
  ''' without a Return and gives 0.
  ''' </summary>
  Friend Function GetElementIndex(ByRef Value As Object) As Integer
#Region "Get Index of an Element"

    Dim I As Integer
    If EXE_Mode Then On Error Resume Next

    For I = 1 To mvarNumElements
      If mvarElement(I) = Value Then
        Return I
      End If
    Next I

#End Region
  End Function

  ''' <summary>
  ''' Shifts later elements down one slot in both arrays and then shrinks them; e.g. removing index
  ''' 2 from 4,6,8 leaves 4,8 with NumElements 2.
  ''' </summary>
  Friend Sub RemoveElement(ByRef Index As Integer)
#Region "Remove an Element"

    Dim I As Integer
    If EXE_Mode Then On Error Resume Next

    If Index > 0 And Index <= mvarNumElements Then
      ' Move elements to one lower position
      For I = Index + 1 To mvarNumElements
        mvarElement(I - 1) = mvarElement(I)
        mvarSecondElement(I - 1) = mvarSecondElement(I)
      Next I

      ' Decrement number of elements and resize arrays
      mvarNumElements = mvarNumElements - 1
      ReDim Preserve mvarElement(mvarNumElements)
      ReDim Preserve mvarSecondElement(mvarNumElements)
    End If

#End Region
  End Sub

#End Region
#Region ".. Class Initialize & Term .."

  Private Sub Class_Initialize_Renamed()
#Region "Initialize DynamicArrays"
    mvarNumElements = 0
#End Region
  End Sub
  Friend Sub New()
    MyBase.New()
    Class_Initialize_Renamed()
  End Sub

  Private Sub Class_Terminate_Renamed()
#Region "Terminate DynamicArrays"
    mvarElement = Nothing
    mvarSecondElement = Nothing
#End Region
  End Sub
#End Region

End Class
