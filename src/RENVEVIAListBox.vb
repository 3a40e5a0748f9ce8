''' <summary>
''' List box of name/value entries, filled the same way as RENVEVIAComboBox: BindStart, add or
''' insert, then BindEnd. Entries added by name only get the value -1.
''' </summary>
Public Class RENVEVIAListBox

  Inherits System.Windows.Forms.ListBox
  Implements AFTListControl

  ''' <summary>
  ''' Neither default field is read or written anywhere in this class.
  ''' </summary>
  Private mRENVEVIADefaultValue As Integer
  Private mRENVEVIADefaultNAme As String

  ''' <summary>
  ''' Holds every entry. BindStart replaces it with a new empty list and BindEnd hands it to the
  ''' control as DataSource, so the add, insert and delete calls in between decide what the control
  ''' shows.
  ''' </summary>
  Private mRENVEVIAList As New System.ComponentModel.BindingList(Of AFTListItem)
  ''' <summary>
  ''' Only BindStart sets this, and nothing clears it. RENVEVIAList checks it to stop in the
  ''' debugger when the list is used before any BindStart.
  ''' </summary>
  Private BindStarted As Boolean = False
  Public Property SelectedIndexLast As Integer

  Public Sub New()
    MyBase.New()
    ' do nothing here
  End Sub
  Public Sub BindEnd() Implements AFTListControl.BindEnd
    Me.DataSource = mRENVEVIAList
  End Sub
  Public Sub BindStart() Implements AFTListControl.BindStart
    '   caution, lots of hidden code
    Me.DataSource = Nothing
    mRENVEVIAList = New System.ComponentModel.BindingList(Of AFTListItem)
    mRENVEVIAList.AllowNew = True
    mRENVEVIAList.AllowRemove = True
    mRENVEVIAList.RaiseListChangedEvents = True
    mRENVEVIAList.AllowEdit = True
    Me.FormattingEnabled = True
    ' DisplayMember picks the text shown for each entry, and ValueMember picks what SelectedValue
    ' returns.
    Me.DisplayMember = "Name"
    Me.ValueMember = "Value"
    BindStarted = True
  End Sub

  Public Sub BindEnum(ByVal enumType As System.Type)
    Dim enumNames() As String = System.Enum.GetNames(enumType)
    Dim enumValues As System.Array = System.Enum.GetValues(enumType)

    ' GetNames and GetValues return their entries in the same order, so the shared index pairs
    ' each name with its value. An enum with A = 1 and B = 5 gives ("A", 1) and ("B", 5).
    BindStart()
    For EnumIndex As Integer = 0 To enumNames.Length - 1
      RENVEVIAList.Add(New AFTListItem(enumNames(EnumIndex), CType(enumValues.GetValue(EnumIndex), Integer)))
    Next
    BindEnd()
  End Sub

  <System.ComponentModel.Browsable(False)>
  Friend ReadOnly Property RENVEVIAList() As System.ComponentModel.BindingList(Of AFTListItem)
    Get
      ' The list is still returned after the break, so code that runs without a debugger goes on
      ' using the list built at construction.
      If BindStarted = False Then
        System.Diagnostics.Debugger.Break()
      End If
      Return mRENVEVIAList
    End Get
  End Property
  ''' <summary>
  ''' Both parts must match exactly, and the name comparison is case-sensitive.
  ''' </summary>
  Public Function RENVEVIAListcontains(Name As String, value As Integer) As Boolean
    For Each Item As AFTListItem In RENVEVIAList
      If Item.Name = Name And Item.Value = value Then
        Return True
      End If
    Next
    Return False
  End Function
  ''' <summary>
  ''' Matches only entries whose value is -1. After RENVEVIAListAdd("X", 3),
  ''' RENVEVIAListcontains("X") returns False.
  ''' </summary>
  Public Function RENVEVIAListcontains(Name As String) As Boolean
    For Each Item As AFTListItem In RENVEVIAList
      If Item.Name = Name And Item.Value = -1 Then
        Return True
      End If
    Next
    Return False
  End Function

  Public Sub RENVEVIAListAdd(Name As String, value As Integer)
    RENVEVIAList.Add(New AFTListItem(Name, value))
  End Sub
  Public Sub RENVEVIAListAdd(Name As String)
    If RENVEVIAList Is Nothing Then
      Return
    Else
      ' -1 marks an entry added without a value, and RENVEVIAListcontains(Name) relies on it.
      RENVEVIAList.Add(New AFTListItem(Name, -1))
    End If
  End Sub

  ''' <summary>
  ''' ResetBindings makes the bound control re-read the whole list. LineNum must be from 0 to Count,
  ''' or Insert throws.
  ''' </summary>
  Public Sub RENVEVIAListInsert(LineNum As Integer, Name As String, value As Integer)
    RENVEVIAList.Insert(LineNum, New AFTListItem(Name, value))
    RENVEVIAList.ResetBindings()
  End Sub
  Public Sub RENVEVIAListInsert(LineNum As Integer, Name As String)
    RENVEVIAList.Insert(LineNum, New AFTListItem(Name, -1))
    RENVEVIAList.ResetBindings()
  End Sub


  ''' <summary>
  ''' Searches Items, the bound view, so it finds nothing until BindEnd has attached the list. The
  ''' first matching entry wins, and -1 means no match.
  ''' </summary>
  Public Function RENVEVIAListGetIndex(value As Integer) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CType(Items(i), AFTListItem).Value = value Then
        Return i
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' Exact, case-sensitive name match, unlike RENVEVIAListGetValue and RENVEVIAListSetSelectedItem,
  ''' which uppercase and trim both sides.
  ''' </summary>
  Public Function RENVEVIAListGetIndex(name As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CType(Items(i), AFTListItem).Name = name Then
        Return i
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' Entries added by name alone hold -1. So after RENVEVIAListAdd("Other"),
  ''' RENVEVIAListGetValue("other") returns -1, the same as a missing name.
  ''' </summary>
  Public Function RENVEVIAListGetValue(name As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CommonStrings.ToUpperAFT(CType(Items(i), AFTListItem).Name).Trim() = CommonStrings.ToUpperAFT(name).Trim Then
        Return CType(Items(i), AFTListItem).Value
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' An index outside the list and a failed cast both give -1. Index 5 on a three-entry list
  ''' returns -1.
  ''' </summary>
  Public Function RENVEVIAListGetValueByIndex(Index As Integer) As Integer
    Try
      If Index >= 0 And Index <= Items.Count - 1 Then
        Return CType(Items(Index), AFTListItem).Value
      End If
    Catch ex As Exception
    End Try
    Return -1
  End Function
  ''' <summary>
  ''' The index is checked against Items but used in RENVEVIAList, and the two line up once BindEnd
  ''' has run. ResetItem raises a change for that index so the control redraws the new name.
  ''' </summary>
  Public Function RENVEVIAListChangeNameText(ItemIndex As Integer, NewNameString As String) As Boolean
    Try
      If ItemIndex >= 0 And ItemIndex <= Items.Count - 1 Then
        CType(Items(ItemIndex), AFTListItem).Name = NewNameString
        RENVEVIAList.ResetItem(ItemIndex)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function
  Public Sub RENVEVIAListSetSelectedItem(name As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains name
    '   requires a matching name - not a matching value
    '   if a match is not found, sets selected item to item 0

    Dim i As Integer
    For i = 0 To Items.Count - 1
      ' Both sides are uppercased and trimmed, so "  abc " matches an entry named "ABC".
      If CommonStrings.ToUpperAFT(name).Trim() = CommonStrings.ToUpperAFT(CType(Items(i), AFTListItem).Name).Trim() Then
        Me.SelectedItem = Items(i)
        Exit Sub
      End If
    Next
    ' When SelectFirstIfNotFound is False and nothing matches, the current selection is left as it
    ' was.
    If Items.Count > 0 And SelectFirstIfNotFound Then
      Me.SelectedItem = Items(0)
    Else
    End If
  End Sub
  Public Sub RENVEVIAListSetSelectedItem(value As Integer, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains value
    '   requires a matching value - not a matching name

    Dim i As Integer
    For i = 0 To Items.Count - 1
      If value = CType(Items(i), AFTListItem).Value Then
        Me.SelectedItem = Items(i)
        Exit Sub
      End If
    Next
    If Items.Count > 0 And SelectFirstIfNotFound Then
      Me.SelectedItem = Items(0)
    Else
    End If
  End Sub

  ''' <summary>
  ''' Only selected entries are searched, and Item1 is never changed despite being ByRef.
  ''' </summary>
  Public Function RENVEVIAListItemDataIsSelected(ByRef Item1 As Integer) As Boolean
    Dim i As Integer
    For i = 0 To SelectedItems.Count - 1
      If CType(SelectedItems(i), AFTListItem).Value = Item1 Then
        Return True
      End If
    Next
    Return False
  End Function
  Public Function RENVEVIAListItemDataIsSelected(ByRef NewText As String) As Boolean
    Dim i As Integer
    Dim Found As Boolean = False
    For i = 0 To SelectedItems.Count - 1
      ' Exact, case-sensitive comparison with the entry's name.
      If CType(SelectedItems(i), AFTListItem).Name = NewText Then
        Found = True
        Exit For
      End If
    Next
    Return Found
  End Function
  Public Function RENVEVIAListSelectedNameText() As String
    '   returns the selected item as the NAME (on the Left)
    '   if none selected, return ""
    Try
      ' -1 means nothing is selected. The Catch also turns a failed cast or a Nothing name into
      ' "".
      If CType(Me, System.Windows.Forms.ListBox).SelectedIndex = -1 Then
        Return ""
      Else
        Return CType(Me.SelectedItem, AFTListItem).Name.Trim
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function
  Public Function RENVEVIAListSelectedValue() As Integer
    '   returns the selected item as the VALUE (on the Right)
    '   if none selected, return 0

    Try
      ' Returns 0 when nothing is selected, so a selected entry whose value is 0 reads the same.
      If CType(Me, System.Windows.Forms.ListBox).SelectedIndex = -1 Then
        Return 0
      Else
        Return CType(Me.SelectedItem, AFTListItem).Value
      End If
    Catch ex As Exception
      Return 0
    End Try
  End Function

  Public Sub RENVEVIADeleteSelectedItems()

    If Me.SelectedIndices.Count > 0 Then

      ' The selection is copied into x first, because each Remove from the bound list changes
      ' SelectedItems while it would otherwise be walked.
      Dim x As New List(Of AFTListItem)
      For Each item As AFTListItem In SelectedItems
        x.Add(item)
      Next

      For Each item As AFTListItem In x
        RENVEVIAList.Remove(item)
      Next

    End If
  End Sub
  ''' <summary>
  ''' Only the first entry with this value is removed. Exit For leaves before Next increments i, so
  ''' i still holds the found index.
  ''' </summary>
  Public Sub RENVEVIADeleteItem(value As Integer)
    Dim i As Integer
    Dim Found As Boolean
    For i = 0 To RENVEVIAList.Count - 1 Step +1
      If RENVEVIAList.Item(i).Value = value Then
        Found = True
        Exit For
      End If
    Next i
    If Found Then
      RENVEVIAList.RemoveAt(i)
    End If
  End Sub
End Class
