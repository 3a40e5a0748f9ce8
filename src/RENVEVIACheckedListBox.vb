''' <summary>
''' Checked list of name/value entries, filled like RENVEVIAComboBox. Selection and checking are
''' separate: the selected members work on the highlighted entries, the checked members on the
''' check marks.
''' </summary>
Public Class RENVEVIACheckedListBox

  Inherits System.Windows.Forms.CheckedListBox
  Implements AFTListControl

  Private mRENVEVIADefaultValue As Integer
  Private mRENVEVIADefaultNAme As String

  Private mRENVEVIAList As New System.ComponentModel.BindingList(Of AFTListItem)
  Private BindStarted As Boolean = False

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
    Me.DisplayMember = "Name"
    Me.ValueMember = "Value"
    BindStarted = True
  End Sub

  Public Sub BindEnum(ByVal enumType As System.Type)
    Dim enumNames() As String = System.Enum.GetNames(enumType)
    Dim enumValues As System.Array = System.Enum.GetValues(enumType)

    BindStart()
    For EnumIndex As Integer = 0 To enumNames.Length - 1
      RENVEVIAList.Add(New AFTListItem(enumNames(EnumIndex), CType(enumValues.GetValue(EnumIndex), Integer)))
    Next
    BindEnd()
  End Sub

  <System.ComponentModel.Browsable(False)>
  Friend ReadOnly Property RENVEVIAList() As System.ComponentModel.BindingList(Of AFTListItem)
    Get
      If BindStarted = False Then
        System.Diagnostics.Debugger.Break()
      End If
      Return Me.mRENVEVIAList
    End Get
  End Property

  Public Sub RENVEVIAListAdd(Name As String, value As Integer)
    RENVEVIAList.Add(New AFTListItem(Name, value))
  End Sub
  Public Sub RENVEVIAListInsert(LineNum As Integer, Name As String, value As Integer)
    RENVEVIAList.Insert(LineNum, New AFTListItem(Name, value))
  End Sub


  Public Function RENVEVIAListGetIndex(value As Integer) As Integer
    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If CType(Me.Items(i), AFTListItem).Value = value Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetIndex(name As String) As Integer
    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If CType(Me.Items(i), AFTListItem).Name = name Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetValue(name As String) As Integer
    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If CommonStrings.ToUpperAFT(CType(Me.Items(i), AFTListItem).Name).Trim() = CommonStrings.ToUpperAFT(name).Trim Then
        Return CType(Me.Items(i), AFTListItem).Value
      End If
    Next
    Return -1
  End Function
  ''' <summary>
  ''' Ends with the matching entry selected, or entry 0 when none matches. An empty list is left
  ''' unchanged. Unlike the other lists, there is no option to keep the current selection.
  ''' </summary>
  Public Sub RENVEVIAListSetSelectedItem(name As String)
    '   sets the selected item to the listitem that contains name
    '   requires a matching name - not a matching value
    '   if a match is not found, sets selected item to item 0

    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If CommonStrings.ToUpperAFT(name).Trim() = CommonStrings.ToUpperAFT(CType(Me.Items(i), AFTListItem).Name).Trim Then
        CType(Me, System.Windows.Forms.ListBox).SelectedItem = Me.Items.Item(i)
        Exit For
      Else
        ' Entry 0 is selected each time an entry fails to match, so it stays selected only when
        ' no later entry matches.
        CType(Me, System.Windows.Forms.ListBox).SelectedItem = Me.Items.Item(0)
      End If
    Next
  End Sub
  Public Sub RENVEVIAListSetSelectedItem(value As Integer)
    '   sets the selected item to the listitem that contains value
    '   requires a matching value - not a matching name

    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If value = CType(Me.Items(i), AFTListItem).Value Then
        CType(Me, System.Windows.Forms.ListBox).SelectedItem = Me.Items.Item(i)
        Exit For
      Else
        CType(Me, System.Windows.Forms.ListBox).SelectedItem = Me.Items.Item(0)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Checks only the first match. Other check marks are left as they are, and nothing is
  ''' unchecked.
  ''' </summary>
  Public Sub RENVEVIAListSetCheckedItem(name As String)
    '   sets the checked item to the listitem that contains name
    '   requires a matching name - not a matching value

    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If CommonStrings.ToUpperAFT(name).Trim() = CommonStrings.ToUpperAFT(CType(Me.Items(i), AFTListItem).Name).Trim Then
        CType(Me, System.Windows.Forms.CheckedListBox).SetItemChecked(i, True)
        Exit For
      End If
    Next
  End Sub
  Public Sub RENVEVIAListSetCheckedItem(value As Integer)
    '   sets the checked item to the listitem that contains value
    '   requires a matching value - not a matching name

    Dim i As Integer
    For i = 0 To Me.Items.Count - 1
      If value = CType(Me.Items(i), AFTListItem).Value Then
        CType(Me, System.Windows.Forms.CheckedListBox).SetItemChecked(i, True)
        Exit For
      End If
    Next
  End Sub
  Public Function RENVEVIAListItemDataIsSelected(ByRef Item1 As Integer) As Boolean
    Dim i As Integer
    For i = 0 To Me.SelectedItems.Count - 1
      If CType(Me.SelectedItems(i), AFTListItem).Value = Item1 Then
        Return True
      End If
    Next
    Return False
  End Function

  Public Function RENVEVIAListItemDataIsChecked(ByRef Item1 As Integer) As Boolean
    For Each item In CheckedItems
      Dim Listitem As AFTListItem = CType(item, AFTListItem)
      If Listitem.Value = Item1 Then
        Return True
      End If
    Next
    Return False
  End Function
  Public Function RENVEVIAListItemDataIsChecked(ByRef ItemText As String) As Boolean

    For Each item In CheckedItems
      Dim ListItem As AFTListItem = CType(item, AFTListItem)
      ' Compares ItemText with the entry's ToString, not with its Name property, and without
      ' ignoring case or spaces.
      If ListItem.ToString = ItemText Then
        Return True
      End If
    Next
    Return False
  End Function
  Public Property SelectedIndexLast As Integer
  Public Function RENVEVIAListSelectedNameText() As String
    '   returns the selected item as the NAME (on the Left)
    '   if none selected, return ""
    Try
      If CType(Me, System.Windows.Forms.CheckedListBox).SelectedIndex = -1 Then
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
      ' Returns 0 when nothing is selected, matching RENVEVIAListBox but not the combo boxes.
      If CType(Me, System.Windows.Forms.CheckedListBox).SelectedIndex = -1 Then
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

      Dim SelectedIDX(Me.SelectedIndices.Count - 1) As Integer
      ' The indices are copied because each removal changes SelectedIndices.
      Me.SelectedIndices.CopyTo(SelectedIDX, 0)
      ' Removing from the last index down keeps the lower indices still to be removed pointing
      ' at the same entries, as long as the copied indices are in ascending order.
      For i As Integer = SelectedIDX.Length - 1 To 0 Step -1
        RENVEVIAList.RemoveAt(SelectedIDX(i))
      Next i
      ' Reassigns the list as data source after the removals.
      BindEnd()

    End If
  End Sub
  Public Sub RENVEVIADeleteCheckedItems()

    If Me.CheckedIndices.Count > 0 Then

      Dim CheckedIDX(Me.CheckedIndices.Count - 1) As Integer
      Me.CheckedIndices.CopyTo(CheckedIDX, 0)
      ' The same reverse order applies to the checked indices.
      For i As Integer = CheckedIDX.Length - 1 To 0 Step -1
        RENVEVIAList.RemoveAt(CheckedIDX(i))
      Next i
      BindEnd()

    End If

  End Sub
  Public Function RENVEVIAListChangeNameText(ItemIndex As Integer, NewNameString As String) As Boolean
    Try
      If ItemIndex >= 0 And ItemIndex <= Me.Items.Count - 1 Then
        CType(Me.Items(ItemIndex), AFTListItem).Name = NewNameString
        ' Setting Name alone raises no list change, so ResetItem makes the control redraw that
        ' entry. The Items index must match the list index, which holds while the list is bound.
        RENVEVIAList.ResetItem(ItemIndex)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return False
    End Try
  End Function
  Public Sub RENVEVIADeleteItem(value As Integer)
    Dim i As Integer
    Dim Found As Boolean
    For i = 0 To RENVEVIAList.Count - 1 Step +1
      If RENVEVIAList.Item(i).Value = value Then
        Found = True
        Exit For
      End If
    Next i
    ' After Exit For, i holds the matching index. Without a match, i ends at the entry count, so
    ' Found guards the removal. Only the first entry with the value is removed.
    If Found Then
      RENVEVIAList.RemoveAt(i)
    End If
  End Sub
End Class
