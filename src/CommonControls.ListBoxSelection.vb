Imports System.ComponentModel
Imports C1.Win.C1FlexGrid.Classic
Imports System.Collections.Generic

Imports System.Drawing
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Imports System.Numerics
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Partial Module CommonControls
#Region "Listbox"
    ''' <summary>
    ''' Find if the supplied value or name is selected
    ''' </summary>
    ''' <param name="List1"></param>
    ''' <param name="Item1"></param>
    ''' <param name="NewText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ListItemDataIsSelected(ByRef List1 As RENVEVIAListBox, Optional ByRef Item1 As Integer = 0,
                                           Optional ByRef NewText As String = "") As Boolean
        Dim ret As Boolean = False

        With List1
            ' we cant get_items(item1) because it is an Integer and not a string
            Dim index As Integer
            ' An empty NewText matches on item value; otherwise it matches on item name. Only
            ' the first match is looked at, and no match returns False.
            If String.IsNullOrEmpty(NewText) Then
                For index = 0 To .Items.Count - 1
                    If List1.Items(index).Value = Item1 Then
                        ret = .GetSelected(index)
                        Exit For
                    End If
                Next
            Else
                For index = 0 To .Items.Count - 1
                    If List1.Items(index).Name = NewText Then
                        ret = .GetSelected(index)
                        Exit For
                    End If
                Next
            End If
        End With
        Return ret
    End Function
    ''' <summary>
    ''' Determine if an item is in a Checked or AFTCombo box
    ''' </summary>
    ''' <param name="ListCombo1"></param>
    ''' <param name="NewText">Text to search for</param>
    ''' <returns>True = item in list, false = not in list</returns>
    ''' <remarks></remarks>
    Friend Function ItemIsInList(ByRef ListCombo1 As Control,
                                 ByRef NewText As String) As Boolean
        Dim ret As Boolean = False
        ' Any other control type returns False.
        If TypeOf ListCombo1 Is RENVEVIAListBox Then
            Dim ListLocal As RENVEVIAListBox = DirectCast(ListCombo1, RENVEVIAListBox)
            If Find_ListBox_ListIndex(ListLocal, NewText, False, False) > -1 Then ret = True
        ElseIf TypeOf ListCombo1 Is RENVEVIACheckedListBox Then
            Dim ListLocal As RENVEVIACheckedListBox = DirectCast(ListCombo1, RENVEVIACheckedListBox)
            If Find_ListBox_ListIndex(ListLocal, NewText, False, False) > -1 Then ret = True
        ElseIf TypeOf ListCombo1 Is RENVEVIAComboBox Then
            Dim ComboLocal As RENVEVIAComboBox = DirectCast(ListCombo1, RENVEVIAComboBox)
            If Find_ComboBox_ListIndex(ComboLocal, NewText, False, False) > -1 Then ret = True
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Select an item in the supplied list
    ''' </summary>
    ''' <param name="List1"></param>
    ''' <param name="NewText"></param>
    ''' <param name="ItemData1"></param>
    ''' <param name="SelectState"></param>
    ''' <remarks></remarks>
    Friend Sub SelectItemInList(ByRef List1 As RENVEVIAListBox, Optional ByRef NewText As String = "",
                                Optional ByRef ItemData1 As Integer = 0, Optional ByRef SelectState As Boolean = True)
        Dim ListIndex As Integer

        ' An empty NewText selects by item data instead. If no item is found, the selection is
        ' left unchanged.
        If Not String.IsNullOrEmpty(NewText) Then
            ListIndex = Find_ListBox_ListIndex(List1, NewText, False, False)
        Else
            ListIndex = Find_ListBox_ItemData_ListIndex(List1, ItemData1)
        End If
        ' A SelectState of False deselects the found item.
        If ListIndex >= 0 Then List1.SetSelected(ListIndex, SelectState)

    End Sub
    Friend Sub SelectItemInList(ByRef List1 As RENVEVIACheckedListBox, Optional ByRef NewText As String = "",
        Optional ByRef ItemData1 As Integer = 0, Optional ByRef SelectState As Boolean = True)
        Dim ListIndex As Integer

        If Not String.IsNullOrEmpty(NewText) Then
            ListIndex = Find_ListBox_ListIndex(List1, NewText, False, False)
        Else
            ' The checked list box looks up item data through its own AFTListGetIndex.
            ListIndex = List1.RENVEVIAListGetIndex(ItemData1)
        End If
        If ListIndex >= 0 Then List1.SetSelected(ListIndex, SelectState)
    End Sub
    '/ Clear select a list box
    Friend Sub ClearListBoxSelections(ByRef List1 As RENVEVIACheckedListBox, Optional ByRef State As Boolean = False)
        Dim Index As Integer
        With List1
            ' Despite the name, passing State True selects every item.
            For Index = 0 To .Items.Count - 1
                .SetSelected(Index, State)
            Next
        End With
    End Sub
    Friend Sub ClearListBoxSelections(ByRef List1 As RENVEVIAListBox, Optional ByRef State As Boolean = False)
        Dim Index As Integer
        With List1
            For Index = 0 To .Items.Count - 1
                .SetSelected(Index, State)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Check that a value lies within the allowed minimum and maximum
    ''' </summary>
    ''' <param name="Parameter">Value to check</param>
    ''' <param name="Description">Name of the value used in the message</param>
    ''' <param name="MinValue"></param>
    ''' <param name="MinValueType"></param>
    ''' <param name="MaxValue"></param>
    ''' <param name="MaxValueType"></param>
    ''' <param name="DisplayMessage">True = show the message, False = return it in msgString</param>
    ''' <param name="msgString"></param>
    ''' <param name="Failed">Set to true if the value is out of range</param>
    ''' <remarks></remarks>
    Friend Sub CheckParameterMagnitudeAsValue(ByRef Parameter As Object, ByVal Description As String,
            ByVal MinValue As Single, ByVal MinValueType As GlobalDeclarations.magnitudeValueTypeEnum,
            ByVal MaxValue As Single, ByVal MaxValueType As GlobalDeclarations.magnitudeValueTypeEnum,
            Optional ByRef DisplayMessage As Boolean = True, Optional ByRef msgString As String = "",
            Optional ByRef Failed As Boolean = False)
        Dim Value As Single
        Dim Message As StringBuilder
        Dim OutOfRange As Boolean

        Value = CommonNumbers.[CSingle](CStr(Parameter), False, False)
        Message = New StringBuilder()
        OutOfRange = False

        ' The lower bound is checked first. The upper bound is checked only if the lower one
        ' passed, so at most one message is built. Enum values other than these two skip that
        ' bound.
        Select Case MinValueType
            Case GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo
                If Value < MinValue Then
                    ' A minimum of 0 gets the wording "negative"; other minimums state the
                    ' number. For example, MinValue 5 with Value 3 gives "A <Description> less
                    ' than 5 is not allowed."
                    If MinValue = 0 Then
                        Message.Append("A negative ").Append(Description).Append(" is not allowed. Please enter a new ").Append(Description).Append(" that is non-negative.")
                    Else
                        Message.Append("A ").Append(Description).Append(" less than ").Append(CommonStrings.ToSTR(MinValue)).Append(" is not allowed. Please enter a new ").Append(Description).Append(".")
                    End If
                    OutOfRange = True
                End If
            Case GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan
                If Value <= MinValue Then
                    If MinValue = 0 Then
                        Message.Append("The ").Append(Description).Append(" must be greater than zero. Please enter a new ").Append(Description).Append(".")
                    Else
                        Message.Append("A ").Append(Description).Append(" less than or equal to ").Append(CommonStrings.ToSTR(MinValue)).Append(" is not allowed. Please enter a new ").Append(Description).Append(".")
                    End If
                    OutOfRange = True
                End If
        End Select

        If Not OutOfRange Then
            ' For the maximum, the same enum reads the other way.
            ' magnitudeGreaterThanOrEqualTo allows Value = MaxValue, and magnitudeGreaterThan
            ' requires Value < MaxValue. For example, with MaxValue 100, a value of 100 passes
            ' the first and fails the second.
            Select Case MaxValueType
                Case GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo
                    If Value > MaxValue Then
                        Message.Append("A ").Append(Description).Append(" greater than ").Append(CommonStrings.ToSTR(MaxValue)).Append(" is not allowed. Please enter a new ").Append(Description).Append(".")
                        OutOfRange = True
                    End If
                Case GlobalDeclarations.magnitudeValueTypeEnum.magnitudeGreaterThan
                    If Value >= MaxValue Then
                        Message.Append("A ").Append(Description).Append(" greater than or equal to ").Append(CommonStrings.ToSTR(MaxValue)).Append(" is not allowed. Please enter a new ").Append(Description).Append(".")
                        OutOfRange = True
                    End If
            End Select
        End If

        ' Failed is only ever set to True and never reset. The caller must pass it in as
        ' False, so it can collect failures across several checks. msgString is left untouched
        ' when the value is in range.
        If OutOfRange Then
            Failed = True
            If DisplayMessage Then
                ' Resets the cursor so the message box is not shown under a wait cursor.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Common_Mod.ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Else
                msgString = Message.ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fill a combo box with a range of numbers
    ''' </summary>
    ''' <param name="Combo1"></param>
    ''' <param name="StartNumber"></param>
    ''' <param name="EndNumber"></param>
    ''' <param name="Increment"></param>
    ''' <param name="LeadingText">Text placed in front of each number</param>
    ''' <param name="ClearList"></param>
    ''' <remarks></remarks>
    Friend Sub FillComboNumbers(ByRef Combo1 As RENVEVIAComboBox, ByRef StartNumber As Integer, ByRef EndNumber As Integer,
            Optional ByRef Increment As Integer = 1, Optional ByRef LeadingText As String = "",
            Optional ByRef ClearList As Boolean = True)
        Dim Number As Integer
        Dim Prefix As String

        If Not String.IsNullOrEmpty(LeadingText) Then
            Prefix = LeadingText & " "
        Else
            Prefix = ""
        End If
        With Combo1
            If ClearList Then .BindStart()
            ' Increment must not be zero, because a For loop with Step 0 never ends. A
            ' negative Increment counts down when StartNumber > EndNumber. For example, Start
            ' 2, End 10, Increment 4 and LeadingText "Row" gives "Row 2", "Row 6", "Row 10".
            For Number = StartNumber To EndNumber Step Increment
                ' Every item gets the value -1. Use FillComboNumbersValue when the number
                ' itself is needed as the value.
                .RENVEVIAListAdd(Prefix & CommonStrings.ToSTR(Number), -1)
            Next
            .BindEnd()
            ' The first item is selected even when ClearList is False and items were already
            ' present.
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Fill a combo box with a range of numbers, each number stored as the item value
    ''' </summary>
    ''' <param name="Combo1"></param>
    ''' <param name="StartNumber"></param>
    ''' <param name="EndNumber"></param>
    ''' <param name="Increment"></param>
    ''' <param name="LeadingText">Text placed in front of each number</param>
    ''' <param name="ClearList"></param>
    ''' <remarks></remarks>
    Friend Sub FillComboNumbersValue(ByRef Combo1 As RENVEVIAComboBox, ByRef StartNumber As Integer, ByRef EndNumber As Integer,
            Optional ByRef Increment As Integer = 1, Optional ByRef LeadingText As String = "",
            Optional ByRef ClearList As Boolean = True)
        Dim Number As Integer
        Dim Prefix As String

        If Not String.IsNullOrEmpty(LeadingText) Then
            Prefix = LeadingText & " "
        Else
            Prefix = ""
        End If
        With Combo1
            If ClearList Then .BindStart()
            For Number = StartNumber To EndNumber Step Increment
                ' The number is stored as the item value, so a caller can read it back without
                ' parsing the leading text.
                .RENVEVIAListAdd(Prefix & CommonStrings.ToSTR(Number), Number)
            Next
            .BindEnd()
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' See if the item is in the list
    ''' </summary>
    ''' <param name="List1">LIst to check</param>
    ''' <param name="TextString">Text to find in the list, do not use value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function ListItemAlreadyExists(ByRef List1 As RENVEVIAListBox, ByRef TextString As String) As Boolean
        Dim ret As Boolean = False
        With List1
            ' Compares names only, and stops at the first match.
            For Index As Integer = 0 To .Items.Count - 1
                If List1.Items(Index).Name = TextString Then
                    ret = True
                    Exit For
                End If
            Next
        End With
        Return ret
    End Function

    Friend Sub AddStringArrayToListBox_NotAFT(ByRef List1 As System.Windows.Forms.ListBox,
                    ByRef InString As String, Optional ByRef AllowBlankLines As Boolean = True, Optional ByVal TabEachLine As Boolean = False)
        Dim Index As Integer
        Dim ParseArray = New List(Of String)
        Dim workString As String = InString
        If workString Is Nothing Then Exit Sub
        ' Splits only on vbCrLf; a bare line feed stays inside a line. A Nothing input leaves
        ' the list unchanged.
        ParseArray.AddRange(workString.Split({vbCrLf}, StringSplitOptions.None))
        If AllowBlankLines = False Or TabEachLine = True Then
            ' Walks backwards so RemoveAt does not shift entries not yet visited.
            For Index = ParseArray.Count - 1 To 0 Step -1
                If AllowBlankLines = False And ParseArray(Index).Trim = "" Then
                    ParseArray.RemoveAt(Index)
                ElseIf TabEachLine = True Then
                    ParseArray(Index) = vbTab & ParseArray(Index)
                End If
            Next
        End If
        List1.Items.AddRange(ParseArray.ToArray)
    End Sub

    Friend Sub AddStringArrayToListBox(ByRef List1 As RENVEVIAListBox,
        ByRef InString As String, Optional ByRef AllowBlankLines As Boolean = True)
        Dim workString As String = InString
        ' InString must not be Nothing here, unlike the _NotAFT version.
        Dim i As Integer = workString.IndexOf(vbCrLf)
        While i <> -1
            Dim s As String = workString.Substring(0, i)
            If AllowBlankLines Or Not String.IsNullOrWhiteSpace(s) Then
                List1.RENVEVIAListAdd(s, -1)
            End If
            ' i + 2 covers the line just added plus the two-character vbCrLf.
            workString = CommonStrings.RightX(workString, i + 2)
            i = workString.IndexOf(vbCrLf)
        End While
        ' Text after the last vbCrLf is added as a final item. A trailing vbCrLf therefore
        ' adds an empty item when blank lines are allowed.
        If AllowBlankLines Or Not String.IsNullOrWhiteSpace(workString) Then
            List1.RENVEVIAListAdd(workString, -1)
        End If
    End Sub

    Friend Function BuildFlexComboString(ByRef StringArray() As String, Optional ByRef FirstItemIndex As Integer = 1, Optional ByRef LastItemIndex As Integer = 0) As String
        Dim Parser As String = "|"          ' component separator

        Dim ResultString As String = ""          ' wipe out old list
        Dim Index As Integer
        Dim First As Boolean = True

        ' Both bounds are inclusive. The defaults (1 to 0) give an empty string. For example,
        ' indexes 1 to 3 of {"x","A","B","C"} give "A|B|C".
        For Index = FirstItemIndex To LastItemIndex
            If Not First Then ResultString = ResultString & Parser
            ResultString = ResultString & StringArray(Index)
            First = False
        Next
        Return ResultString

    End Function

    ''' <summary>
    ''' Returns true if this grid has data
    ''' </summary>
    ''' <param name="Grid1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function GridHasData(ByRef Grid1 As C1FlexGridClassic, Optional ByRef StartRow As Integer = 1,
        Optional ByRef StartCol As Integer = 1, Optional ByRef EndCol As Integer = 1,
        Optional ByRef AllColumnsRequired As Boolean = False) As Boolean
        Dim ret As Boolean = False
        Dim Index, Column As Integer
        With Grid1
            ' Starts at row 1 by default, which skips the header row. If StartRow >= Rows, the
            ' result is False.
            For Index = StartRow To .Rows - 1
                For Column = StartCol To EndCol
                    If AllColumnsRequired Then
                        ret = True
                        If String.IsNullOrEmpty(.TextMatrix(Index, Column)) Then
                            ret = False
                            Exit For
                        End If
                    Else
                        ' In this mode the result becomes True at the first non-empty cell in
                        ' the column range and stays True.
                        If Not String.IsNullOrEmpty(.TextMatrix(Index, Column)) Then
                            ret = True
                            Exit For
                        End If
                    End If
                Next
                If ret Then Exit For
            Next
        End With
        Return ret
    End Function

    Friend Function GetSelectedItemDataList(List1 As RENVEVIACheckedListBox) As Integer
        With List1

            ' Returns 0 when nothing is selected. This is indistinguishable from a selected
            ' item whose value is 0.
            If .SelectedIndex >= 0 Then
                Return List1.Items.Item(.SelectedIndex).Value
            Else
                Return 0
            End If
        End With

    End Function
    Friend Sub RemoveListBoxUnselectedItems(List1 As RENVEVIACheckedListBox)
        Dim NewList = New List(Of AFTListItem)
        ' Copies of the checked items are taken first because the list is rebuilt between
        ' BindStart and BindEnd from NewList only.
        For Each item As AFTListItem In List1.CheckedItems
            NewList.Add(New AFTListItem(item.Name, item.Value))
        Next
        List1.BindStart()
        For Each item As AFTListItem In NewList
            List1.RENVEVIAList.Add(New AFTListItem(item.Name, item.Value))
        Next
        List1.BindEnd()
        ' Every item that survives was checked before, so all items are checked again after
        ' the rebuild.
        For index = 0 To List1.Items.Count - 1
            List1.SetItemChecked(index, True)
        Next
    End Sub

    Friend Sub HideGridUncheckedRows(ByRef LocalGrid As C1FlexGridClassic, ByRef CheckColumn As Integer, ByRef HideRows As Boolean)
        'exception here because of grid doing Paint at same time
        LocalGrid.BeginUpdate()
        Try
            Dim index As Integer


            ' All rows are shown first and row 0 (the header) is skipped. With HideRows False,
            ' the result is that every row is visible.
            For index = 1 To LocalGrid.Rows - 1
                LocalGrid.RowHidden(index) = False
            Next
            With LocalGrid
                For index = 1 To .Rows - 1
                    ' Only unchecked rows are hidden; grayed and checked rows stay visible.
                    If .Cell(CellPropertySettings.flexcpChecked, index, CheckColumn) = CellCheckedSettings.flexUnchecked Then
                        If HideRows Then
                            .RowHidden(index) = True
                        Else
                            .RowHidden(index) = False
                        End If

                    End If
                Next
            End With
        Catch ex As Exception
            'ignore       
        Finally
            LocalGrid.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Select all items in a list box that are true for each item in 
    ''' the item Array
    ''' </summary>
    ''' <param name="ListLocal"></param>
    ''' <param name="ItemArray"></param>
    ''' <remarks></remarks>
    Friend Sub SelectItemsInListfromListOfAFTITems(ByRef ListLocal As RENVEVIACheckedListBox, ByRef ItemArray As List(Of AFTListItem))
        Dim BoxIndex As Integer

        With ListLocal
            For BoxIndex = 0 To .Items.Count - 1
                ' Matches on value only. Items are only ever checked, never unchecked, so
                ' existing checks remain.
                For Each ArrayItem As AFTListItem In ItemArray
                    If ArrayItem.Value = .Items(BoxIndex).value Then
                        .SetItemChecked(BoxIndex, True)
                        Exit For
                    End If
                Next
            Next

        End With

    End Sub
    ''' <summary>
    ''' Select all items in a listbox that are true for each item in an Array
    ''' </summary>
    ''' <param name="ListLocal">List to Bind</param>
    ''' <param name="ItemArray">SIngle Variable Array containing AFTItemdata()</param>
    ''' <param name="NumItemArray">Number of items in the array to look at All of them</param>
    ''' <param name="AllowSelectNonPositiveItemData">True = allows select of -1, -2, or 0 in data array records</param>
    ''' <remarks></remarks>
    Friend Sub SelectItemsInListFromArray(ByRef ListLocal As RENVEVIACheckedListBox, ByRef ItemArray() As Integer, ByRef NumItemArray As Integer, Optional ByRef AllowSelectNonPositiveItemData As Boolean = False)
        Dim Index, ListBoxIndex As Integer

        With ListLocal
            ' With a count of 0 or less, or SelectionMode None, nothing is checked.
            If NumItemArray <= 0 Or .SelectionMode = System.Windows.Forms.SelectionMode.None Then
                ' Nothing to do
            Else
                ' Select all items in listbox that are true for indexes in the list.  
                For Index = 0 To NumItemArray - 1
                    ' Values of 0 or less are skipped unless AllowSelectNonPositiveItemData is
                    ' True.
                    If ItemArray(Index) > 0 Or AllowSelectNonPositiveItemData Then
                        ListBoxIndex = ListLocal.RENVEVIAListGetIndex(ItemArray(Index))
                        If ListBoxIndex >= 0 Then .SetItemChecked(ListBoxIndex, True)
                    End If
                Next
            End If
        End With

    End Sub
    ''' <summary>
    ''' Set the background color of the list box from State and
    ''' optionally its enabled state; optionally clear the list when
    ''' State is false
    ''' </summary>
    ''' <param name="List1">List to set</param>
    ''' <param name="State">True = enable and normal background color
    ''' False = set background to SystemColors.Control</param>
    ''' <param name="SetEnable">False = default (no change to enable state)
    ''' True = setenable = State</param>
    ''' <remarks></remarks>
    Friend Sub EnableListBox(ByRef List1 As RENVEVIAListBox, ByRef State As Boolean,
                Optional ByRef SetEnable As Boolean = False, Optional ByRef ClearText As Boolean = False)

        With List1
            ' When State is True the list is always enabled, whatever SetEnable says.
            ' ClearText only applies when State is False.
            If State = True Then
                .Enabled = State        ' first enable it
                .BackColor = System.Drawing.SystemColors.Window
            Else
                .BackColor = System.Drawing.SystemColors.Control
                If SetEnable = True Then .Enabled = State     ' disable it after setting background color
                If ClearText = True Then

                    ' An empty BindStart/BindEnd pair leaves the list with no items.
                    .BindStart()
                    .BindEnd()
                End If

            End If
        End With
    End Sub
    Friend Sub SortListBox(ByRef List1 As RENVEVIACheckedListBox)
        Dim Index, Entries As Integer
        With List1
            ' A list with 0 or 1 items is left as it is.
            If .Items.Count > 1 Then
                Entries = .Items.Count
                ' Both arrays are sized Entries + 1 and filled from index 1, because the sort
                ' is given a 1-based range. Slot 0 is unused.
                Dim Descriptions(Entries) As String
                Dim Data(Entries) As Integer

                ' Fill the array with the current values in the field to be sorted.  Local to global.
                For Index = 1 To Entries
                    Descriptions(Index) = List1.Items(Index - 1).Name
                    Data(Index) = List1.Items(Index - 1).Value
                Next

                ' Sort Array 
                CommonSort.Sort_String_Array_With_LongData(Descriptions, Data, Entries)

                .BindStart()
                ' Fill List with sorted information
                For Index = 1 To Entries
                    .RENVEVIAListAdd(Descriptions(Index), Data(Index))
                Next
                .BindEnd()
            End If
        End With
    End Sub
    ''' <summary>
    ''' If Listlocal.AFTList contains values the returned string will be '3 of 10' - otherwise '3 of 3'
    ''' </summary>
    ''' <param name="ListLocal"></param>
    ''' <param name="NumTotal"></param>
    ''' <param name="PreText"></param>
    ''' <returns></returns>
    Friend Function BuildSelectedItemCountDescription(ByRef ListLocal As C1FlexGridClassic,
        Optional StartRow As Integer = 0, Optional ByRef PreText As String = "Selected:") As String
        Dim ItemsSelected, ItemsInList, TotalNumberItems As Integer
        Dim ResultString As String
        ' Hidden rows count toward the total but not as shown or selected. For example, 10
        ' rows from StartRow with 2 hidden and 3 visible checked gives "Selected: 3 of 8"
        ' followed by "2 not shown" in parentheses.
        For index = StartRow To ListLocal.Rows - 1
            TotalNumberItems += 1
            If ListLocal.RowHidden(index) Then Continue For
            ItemsInList += 1
            ' The check state is read from column 0. A grayed (partial) check counts as
            ' selected.
            If ListLocal.GetCellCheck(index, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Or
                ListLocal.GetCellCheck(index, 0) = C1.Win.C1FlexGrid.CheckEnum.Grayed Then
                ItemsSelected += 1
            End If
        Next
        ResultString = CommonStrings.ToSTR(ItemsSelected) & " of " & CommonStrings.ToSTR(ItemsInList)
        If ItemsInList < TotalNumberItems Then
            ResultString = ResultString & " " & CommonStrings.AddParen(CommonStrings.ToSTR(TotalNumberItems - ItemsInList) & " not shown", False)
        End If
        If Not String.IsNullOrEmpty(PreText) Then
            ResultString = PreText & " " & ResultString
        End If
        Return ResultString
    End Function
    Friend Function BuildSelectedItemCountDescription(ByRef ListLocal As RENVEVIACheckedListBox,
            Optional ByRef NumTotal As Integer = 0, Optional ByRef PreText As String = "Selected:") As String
        Dim NumSelected As Integer = ListLocal.CheckedItems.Count
        Dim NumLoaded As Integer
        ' With no AFTList bound, NumLoaded stays 0.
        If ListLocal.RENVEVIAList IsNot Nothing Then NumLoaded = ListLocal.Items.Count

        Dim Result As String = CommonStrings.ToSTR(NumSelected) & " of " & CommonStrings.ToSTR(NumLoaded)

        ' The default NumTotal of 0 never adds the "not shown" note. Pass the full count to
        ' get it, for example NumTotal 50 with 20 loaded gives "30 not shown".
        If NumLoaded < NumTotal Then Result += " " & CommonStrings.AddParen(CommonStrings.ToSTR(NumTotal - NumLoaded) & " not shown", False)

        If Not String.IsNullOrEmpty(PreText) Then Result = PreText & " " & Result
        BuildSelectedItemCountDescription = Result


    End Function
    Friend Function BuildSelectedItemCountDescription(ByRef ListLocal As System.Windows.Forms.ListBox,
        Optional ByRef NumTotal As Integer = 0, Optional ByRef PreText As String = "Selected:") As String
        Dim NumSelected As Integer = ListLocal.SelectedItems.Count
        Dim NumLoaded As Integer
        If ListLocal IsNot Nothing Then NumLoaded = ListLocal.Items.Count

        Dim Result As String = CommonStrings.ToSTR(NumSelected) & " of " & CommonStrings.ToSTR(NumLoaded)

        If NumLoaded < NumTotal Then Result += " " & CommonStrings.AddParen(CommonStrings.ToSTR(NumTotal - NumLoaded) & " not shown", False)

        If Not String.IsNullOrEmpty(PreText) Then Result = PreText & " " & Result
        BuildSelectedItemCountDescription = Result
    End Function


    Friend Sub DisableTabs(ByVal ts As RENVEVIATab)
    End Sub
    Public Sub SetControlBorders(ByVal dt As RENVEVIATab, Optional ExtraPadOnHeaderRow As Integer = 0)
        For Each tp As RENVEVIATabPage In dt.TabPages
            tp.Padding = New Padding(8)
            ' Only direct children of each tab page are styled; controls inside nested
            ' containers are not touched.
            For Each ctrl As Control In tp.Controls

                If TypeOf ctrl Is C1FlexGridClassic Then
                    DirectCast(ctrl, C1FlexGridClassic).BorderStyle = 3
                    DirectCast(ctrl, C1FlexGridClassic).AutoSizeRows()
                    ' The extra header padding is added after AutoSizeRows, so it sits on top
                    ' of the fitted height.
                    If ExtraPadOnHeaderRow > 0 Then DirectCast(ctrl, C1FlexGridClassic).RowHeight(0) += ExtraPadOnHeaderRow
                End If
                If TypeOf ctrl Is RENVEVIAListBox Then
                    DirectCast(ctrl, RENVEVIAListBox).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                End If

            Next
        Next
    End Sub
    Friend Sub DisposeControls(ByVal sourcecontainer As System.Windows.Forms.Control)
        Dim CtrlCtr As Control
        Dim InString As String = ""

        'find any other controls contained in ctrl and call this function recursively on them
        'do the 'dispose' on each control
        If TypeOf sourcecontainer Is System.Windows.Forms.Form Then elMod.FeatureStartAndStop("FormClose", sourcecontainer.Name, Nothing, False, 0, InString)

        ' Handlers are detached from each child before that child's own children are handled
        ' and before it is disposed. The starting container itself only gets disposed; its own
        ' handlers are not removed here.
        For Each CtrlCtr In sourcecontainer.Controls.Cast(Of Control)().ToList()
            RemoveAllHandlers(CtrlCtr)
            DisposeControls(CtrlCtr)
        Next

        ' Exceptions from Dispose are swallowed, so a failing control does not stop the rest
        ' of the cleanup. A control already disposed (this runs from its Disposed event, which
        ' Mono raises again on each Dispose call) is not disposed again.
        Try
            If Not sourcecontainer.IsDisposed Then sourcecontainer.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    Public Sub RemoveAllHandlers(ByVal ctrl As System.Windows.Forms.Control)
        If ctrl IsNot Nothing Then
            Dim t As System.Type = ctrl.GetType
            ' Reads the non-public Events property that every Component has. This gives the
            ' EventHandlerList that holds all handlers attached to this control through its
            ' events.
            Dim ei As System.Reflection.PropertyInfo = t.GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim list As System.ComponentModel.EventHandlerList = DirectCast(ei.GetValue(ctrl, Nothing), System.ComponentModel.EventHandlerList)
            ' The private "head" field is the first node of that list's linked chain. Each
            ' node has "handler", "key" and "next" fields, which are read below by reflection.
            ' Mono names these fields with a leading underscore (_head, _handler, _key, _next).
            Dim Pre As String = If(list.GetType.GetField("head", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) Is Nothing, "_", "")
            Dim listFI As System.Reflection.FieldInfo = list.GetType.GetField(Pre & "head", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Dim eventDict As New System.Collections.Generic.Dictionary(Of Object, System.Delegate())

            'get the first node in the list
            Dim entry As Object = listFI.GetValue(list)
            ' A control with no handlers attached has no head node, so nothing is removed.
            If entry IsNot Nothing Then
                Dim node As Type = entry.GetType
                Dim handlerFI As System.Reflection.FieldInfo = node.GetField(Pre & "handler", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dim keyFI As System.Reflection.FieldInfo = node.GetField(Pre & "key", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Dim nextFI As System.Reflection.FieldInfo = node.GetField(Pre & "next", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                'help fill the list to account for multiple entries for the same event type
                HelpAddEntry(eventDict, entry, handlerFI, keyFI, nextFI)

                'remove the eventhandler from each event     
                For Each kvp As KeyValuePair(Of Object, System.Delegate()) In eventDict
                    ' A key's delegate can combine several handlers. Each one is removed
                    ' separately, last attached first.
                    For icount As Integer = kvp.Value.Length - 1 To 0 Step -1
                        'each key could have more than one event handler attached for it
                        list.RemoveHandler(kvp.Key, kvp.Value(icount))
                    Next
                Next
            End If
        End If

    End Sub
    Private Sub HelpAddEntry(ByVal dict As System.Collections.Generic.Dictionary(Of Object, System.Delegate()), ByVal entry As Object, ByVal handlerFI As System.Reflection.FieldInfo, ByVal keyFI As System.Reflection.FieldInfo, ByVal nextFI As System.Reflection.FieldInfo)
        'get the delegate and the key from this entry
        Dim handlerDel As System.Delegate = DirectCast(handlerFI.GetValue(entry), System.Delegate)
        Dim anEvent As Object = keyFI.GetValue(entry)
        Dim nextEntry As Object = nextFI.GetValue(entry)
        'and move to the next one
        If handlerDel IsNot Nothing Then

            'if there is a delegate, get the handlers that are registered for this delegate (for this event)
            Dim callList As System.Delegate() = handlerDel.GetInvocationList
            If callList IsNot Nothing AndAlso callList.Length > 0 Then
                'add this entry to the dictionary.
                dict.Add(anEvent, callList)
            End If
        End If

        ' Walks the chain recursively, one call per node, until "next" is Nothing.
        If nextEntry IsNot Nothing Then
            'recurse to add the next entry to the dictionary
            HelpAddEntry(dict, nextEntry, handlerFI, keyFI, nextFI)
        End If
    End Sub

#End Region

End Module
