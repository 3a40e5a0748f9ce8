''' <summary>
''' Drop-down of name/value entries held in a BindingList. Fill it by calling BindStart, then
''' adding or inserting entries, then BindEnd. The lookups read the control's Items, so they only
''' see entries once BindEnd has attached the list.
''' </summary>
Public Class RENVEVIAComboBox

  Inherits System.Windows.Forms.ComboBox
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
    ' Every BindStart throws away the previous list and its entries. The control is detached
    ' first, so it never shows the old list while the new one fills.
    mRENVEVIAList = New System.ComponentModel.BindingList(Of AFTListItem)
    mRENVEVIAList.AllowNew = True
    mRENVEVIAList.AllowRemove = True
    mRENVEVIAList.RaiseListChangedEvents = True
    mRENVEVIAList.AllowEdit = True
    Me.FormattingEnabled = True
    ' These strings must match the Name and Value properties of RENVEVIAListItem, because binding
    ' finds those properties by name at run time.
    Me.DisplayMember = "Name"
    Me.ValueMember = "Value"
    BindStarted = True
    Me.IntegralHeight = False
  End Sub

  Public Sub BindEnum(ByVal enumType As System.Type)
    Dim enumNames() As String = System.Enum.GetNames(enumType)
    Dim enumValues As System.Array = System.Enum.GetValues(enumType)

    BindStart()
    For EnumIndex As Integer = 0 To enumNames.Length - 1
      ' GetNames and GetValues both return members in the order of their underlying values, so
      ' the same index pairs each name with its own value. Each value must fit in an Integer.
      RENVEVIAList.Add(New AFTListItem(enumNames(EnumIndex), CType(enumValues.GetValue(EnumIndex), Integer)))
    Next
    BindEnd()
  End Sub

  <System.ComponentModel.Browsable(False)>
  Friend ReadOnly Property RENVEVIAList() As System.ComponentModel.BindingList(Of AFTListItem)
    Get
      If BindStarted = False Then
        ' Stops an attached debugger when the list is used before BindStart. The list is still
        ' returned.
        System.Diagnostics.Debugger.Break()
      End If
      Return mRENVEVIAList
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
    For i = 0 To Items.Count - 1
      ' Exact match, and with duplicate values the first entry wins. Every item must be an
      ' RENVEVIAListItem or the cast throws.
      If CType(Items(i), AFTListItem).Value = value Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetIndex(name As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CType(Items(i), AFTListItem).Name = name Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetValue(name As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      ' Case and surrounding spaces are ignored here, unlike RENVEVIAListGetIndex. A result of -1
      ' can mean no match or an entry whose value is -1.
      If CommonStrings.ToUpperAFT(CType(Items(i), AFTListItem).Name).Trim() = CommonStrings.ToUpperAFT(name).Trim Then
        Return CType(Items(i), AFTListItem).Value
      End If
    Next
    Return -1
  End Function
  Public Sub RENVEVIAListSetSelectedItem(name As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains name
    '   requires a matching name - not a matching value
    '   if a match is not found, sets selected item to item 0

    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CommonStrings.ToUpperAFT(name).Trim() = CommonStrings.ToUpperAFT(CType(Items(i), AFTListItem).Name).Trim Then
        Me.SelectedItem = Items(i)
        Exit Sub
      End If
    Next
    ' With SelectFirstIfNotFound set to False, an unmatched name leaves the selection as it was.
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


  Public Function RENVEVIAListSelectedNameText() As String
    '   returns the selected item as the NAME (on the Left)
    '   if none selected, return ""

    Try
      If CType(Me, System.Windows.Forms.ComboBox).SelectedIndex < 0 Then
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
    '   if none selected, return -1

    Try
      If CType(Me, System.Windows.Forms.ComboBox).SelectedIndex < 0 Then
        Return -1
      Else
        Return CType(Me.SelectedItem, AFTListItem).Value
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function

End Class
