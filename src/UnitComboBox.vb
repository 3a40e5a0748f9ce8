''' <summary>
''' Unit drop-down whose entries carry a display name, an internal name and a value. The display
''' name is shown. Lookups by string and the Text property use the internal name, except
''' RENVEVIAListSetSelectedItembyCustomName.
''' </summary>
Public Class UnitComboBox

  Inherits System.Windows.Forms.ComboBox
  Implements AFTListControl

  Private mRENVEVIADefaultValue As Integer
  Private mRENVEVIADefaultNAme As String

  Private mRENVEVIAList As New System.ComponentModel.BindingList(Of AFTListPairItem)
  Private BindStarted As Boolean = False
  Friend Property UnitFamily As UnitFamily_Cls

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
    ' Each BindStart begins an empty list, so entries added before it are lost.
    mRENVEVIAList = New System.ComponentModel.BindingList(Of AFTListPairItem)
    mRENVEVIAList.AllowNew = True
    mRENVEVIAList.AllowRemove = True
    mRENVEVIAList.RaiseListChangedEvents = True
    mRENVEVIAList.AllowEdit = True
    Me.FormattingEnabled = True
    ' Name is the displayed member, so the pair item's Name property is the display name.
    Me.DisplayMember = "Name"
    Me.ValueMember = "Value"
    BindStarted = True
    Me.IntegralHeight = False
  End Sub

  <System.ComponentModel.Browsable(False)>
  Friend ReadOnly Property RENVEVIAList() As System.ComponentModel.BindingList(Of AFTListPairItem)
    Get
      If BindStarted = False Then
        System.Diagnostics.Debugger.Break()
      End If
      Return mRENVEVIAList
    End Get
  End Property

  Public Sub RENVEVIAListAdd(DisplayName As String, InternalName As String, Optional value As Integer = 0)
    RENVEVIAList.Add(New AFTListPairItem(DisplayName, InternalName, value))
  End Sub
  Public Sub RENVEVIAListInsert(LineNum As Integer, DisplayName As String, InternalName As String, value As Integer)
    RENVEVIAList.Insert(LineNum, New AFTListPairItem(DisplayName, InternalName, value))
  End Sub


  Public Function RENVEVIAListGetIndex(value As Integer) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CType(Items(i), AFTListPairItem).Value = value Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetIndex(InternalName As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      ' Exact, case-sensitive match on the internal name. RENVEVIAListGetValue and
      ' RENVEVIAListSetSelectedItem ignore case and surrounding spaces.
      If CType(Items(i), AFTListPairItem).InternalName = InternalName Then
        Return i
      End If
    Next
    Return -1
  End Function
  Public Function RENVEVIAListGetValue(InternalName As String) As Integer
    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CommonStrings.ToUpperAFT(CType(Items(i), AFTListPairItem).InternalName).Trim() = CommonStrings.ToUpperAFT(InternalName).Trim Then
        Return CType(Items(i), AFTListPairItem).Value
      End If
    Next
    Return -1
  End Function

  ''' <summary>
  ''' Matches the display name (Name), not the internal name.
  ''' </summary>
  Public Sub RENVEVIAListSetSelectedItembyCustomName(CustomName As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains name
    '   requires a matching customname 
    '   if a match is not found, sets selected item to item 0

    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CommonStrings.ToUpperAFT(CustomName).Trim() = CommonStrings.ToUpperAFT(CType(Items(i), AFTListPairItem).Name).Trim Then
        Me.SelectedItem = Items(i)
        Exit Sub
      End If
    Next
    If Items.Count > 0 And SelectFirstIfNotFound Then
      Me.SelectedItem = Items(0)
    Else
    End If
  End Sub

  Public Sub RENVEVIAListSetSelectedItem(InternalName As String, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains name
    '   requires a matching InternalName - not a matching value
    '   if a match is not found, sets selected item to item 0

    Dim i As Integer
    For i = 0 To Items.Count - 1
      If CommonStrings.ToUpperAFT(InternalName).Trim() = CommonStrings.ToUpperAFT(CType(Items(i), AFTListPairItem).InternalName).Trim Then
        Me.SelectedItem = Items(i)
        Exit Sub
      End If
    Next
    If Items.Count > 0 And SelectFirstIfNotFound Then
      Me.SelectedItem = Items(0)
    Else
    End If
  End Sub
  Public Sub RENVEVIAListSetSelectedItem(value As Integer, Optional ByVal SelectFirstIfNotFound As Boolean = True)
    '   sets the selected item to the listitem that contains value
    '   requires a matching value - not a matching InternalName

    Dim i As Integer
    For i = 0 To Items.Count - 1
      If value = CType(Items(i), AFTListPairItem).Value Then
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
    '   returns the selected item as the internal name
    '   if none selected, return ""

    Try
      If CType(Me, System.Windows.Forms.ComboBox).SelectedIndex < 0 Then
        Return ""
      Else
        ' Returned untrimmed, unlike RENVEVIAComboBox.RENVEVIAListSelectedNameText.
        Return CType(Me.SelectedItem, AFTListPairItem).InternalName
      End If
    Catch ex As Exception
      Return ""
    End Try
  End Function
  Public Function RENVEVIAListSelectedNameDisplayText() As String
    '   returns the selected item as the NAME (on the Left)
    '   if none selected, return ""

    Try
      If CType(Me, System.Windows.Forms.ComboBox).SelectedIndex < 0 Then
        Return ""
      Else
        Return CType(Me.SelectedItem, AFTListPairItem).Name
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
        Return CType(Me.SelectedItem, AFTListPairItem).Value
      End If
    Catch ex As Exception
      Return -1
    End Try
  End Function
  ''' <summary>
  ''' Text reads back the internal name, not the displayed text. It gives the selected entry's
  ''' internal name, or the first entry's when nothing is selected, or "" before BindStart or with
  ''' an empty list. Checking BindStarted first keeps the read away from the Debugger.Break in
  ''' RENVEVIAList. The setter goes to the base control, so a value written here need not read
  ''' back.
  ''' </summary>
  Public Overrides Property Text As String
    Get
      Dim X As String
      If BindStarted = False Then
        Return ""
      Else
        If Me.SelectedIndex >= 0 Then
          ' Indexes the list with the control's SelectedIndex. This holds only while this list
          ' is the bound data source and in the same order.
          X = RENVEVIAList.Item(Me.SelectedIndex).InternalName
        Else
          If RENVEVIAList.Count > 0 Then
            X = RENVEVIAList.Item(0).InternalName
          Else
            X = ""
          End If
        End If
      End If
      Return X
    End Get
    Set(value As String)
      MyBase.Text = value
    End Set
  End Property

End Class
