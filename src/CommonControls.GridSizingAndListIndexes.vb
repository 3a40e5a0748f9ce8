Partial Module CommonControls


    Private Sub ExpTreeViewRecursive(ByRef ActionType As Boolean, ByRef localTreeNode As TreeNode)

        Dim LocalNewNode As New TreeNode

        ' In EXE_Mode any error ends the walk silently at err_heading. Otherwise the error
        ' propagates to the caller.
        If EXE_Mode Then On Error GoTo err_heading
        If Not localTreeNode Is Nothing Then
            With localTreeNode
                If .Nodes.Count > 0 Then
                    'to prevent an infinite loop - recursive loop starts again with the TreeView.Nodes.Items(TreeView.Nodes.Count-1), since infinite
                    'recursive depth is not allowed within Visual Studio for this type of recursion

                    '   first, determine first node

                    LocalNewNode = .FirstNode
                    Call ExpTreeViewRecursive(ActionType, LocalNewNode)

                    '   second, all of the nodes in BETWEEN the first and last nodes - use FOR EACH method to speed up processing
                    '   since the node(s) could change, depending upon new items added to the list during the processing
                    '   above the LocalNewNode

                    For Each LocalNewNode In localTreeNode.Nodes
                        ' Each pass walks from the current child along NextNode to the last child,
                        ' so every child after the first is visited by this inner walk.
                        While Not (LocalNewNode.Index = .LastNode.Index)
                            LocalNewNode = LocalNewNode.NextNode
                            Call ExpTreeViewRecursive(ActionType, LocalNewNode)
                        End While
                    Next LocalNewNode

                End If

                ' A node is expanded or collapsed only after all of its children have been
                ' handled.
                If ActionType Then
                    .Expand()
                Else
                    .Collapse()
                End If
            End With
        End If

        Exit Sub

err_heading:
    End Sub

    Friend Function NumLinesInLabel(ByRef AForm As Form, ByRef Label1 As Label) As Integer
        Dim Temp As String = Label1.Text

    End Function

    '==========================================================================================================
    ' Grid utility routines - Change the width of the grid based on the maximum data in each column
    ' 'SizeGridGeneric:  simply sizes a grid to ALL columns and ALL rows, but it does so even more strictly
    ' 'then the standard in grid setting, "autosize" will. The original "autosize" method can sometimes
    ' 'squeeze the grid, while still leaving data cut off.  This method guarantees that there will be enough
    ' 'room on the grid to show all data, HOPEFULLY without squeezing the form as much as the original code
    ' 'did.
    '==========================================================================================================
    Friend Sub SizeGridGeneric(ByRef grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef ExtraColPadding As Integer = 10, Optional ByRef ExtraRowPadding As Integer = CInt(0), Optional ByRef ColOnly As Boolean = False, Optional ByRef RowOnly As Boolean = False)
        '19 May 09, add options to size the grid with only columns or only rows.
        '10 Apr 08, adding ExtraPadding to legend grid so a box can be added to the legend without having
        '   to bump the legend description up against the edge of the grid

        With grd
            ' If both ColOnly and RowOnly are True, nothing is sized.
            If Not RowOnly Then
                grd.AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, ExtraColPadding)
            End If
            If Not ColOnly Then
                grd.AutoSizeRows(0, 0, .Rows - 1, .Cols - 1, ExtraRowPadding)
            End If
        End With

    End Sub

    Public Sub SizeGridGenericTopBottomRowsOnly(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef ExtraColPadding As Integer = 10, Optional ByRef ExtraRowPadding As Integer = CInt(0))
        Dim i, j, k As Integer

        ' A grid with no rows is left unchanged.
        If Grid1.Rows > 0 Then
            ' first size the bottom row, include the frozen rows, then size the header rows based on
            ' the sizing of the bottom row. If the header ends up narrower than the bottom row,
            ' the column is sized again based on the bottom row.
            ' 13 aug 07

            k = Grid1.FrozenRows
            For j = 0 To Grid1.Cols - 1
                ' When the last row's cell is empty, only the header rows set the column width.
                If Grid1.TextMatrix(Grid1.Rows - 1, j).Length > 0 Then
                    Grid1.AutoSizeCols(Grid1.Rows - 1, j, Grid1.Rows - 1, j, ExtraColPadding)
                    i = Grid1.ColWidth(j)
                    ' Rows 0 through FrozenRows inclusive are sized as the header.
                    Grid1.AutoSizeCols(0, j, k, j, ExtraColPadding)
                    ' now see if the bottom row is still wider than the header, then use it
                    If i > Grid1.ColWidth(j) Then
                        Grid1.AutoSizeCols(Grid1.Rows - 1, j, Grid1.Rows - 1, j, ExtraColPadding)
                    End If
                Else
                    ' predefined header
                    Grid1.AutoSizeCols(0, j, k, j, ExtraColPadding)
                End If
            Next

            ' Only the height of row 0 is fitted.
            Grid1.AutoSizeRows(0, 0, 0, 0, ExtraRowPadding)
        End If


    End Sub
    Friend Sub SetGridMaxRows(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, Optional ByRef NumHeaderRows As Integer = 1)
        ' A model with no positive maximum gets 50 data rows. For example, one header row gives 51
        ' rows.
        If ParameterData.MaxDataPointsInTablesThisModel <= 0 Then
            Grid1.Rows = 50 + NumHeaderRows
        ElseIf Grid1.Rows > ParameterData.MaxDataPointsInTablesThisModel + NumHeaderRows Then
            Exit Sub
        Else
            Grid1.Rows = ParameterData.MaxDataPointsInTablesThisModel + NumHeaderRows
        End If
    End Sub

    Friend Function ResetMaxGridRowsOnDataLoad(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, NumDataPoints As Integer, Optional ByRef NumHeaderRows As Integer = 1, Optional ResizeGrid As Boolean = True) As Boolean
        ' Feb 2007: address situation where grid exists on a data entry form and a user loads
        ' data from a file to the grid that is larger than the current max row entry on the grid,
        ' up to the maximum data points set on the parameter file for the number of rows on the grid.
        ' this is a kluge fix but it will prevent the loading mechanism from bombing if more data rows are 
        ' loaded onto the grid than ParameterData.MaxDataPointsInTablesThisModel.  When a new model is loaded ParameterData.MaxDataPointsInTablesThisModel
        ' is reset to the value in the parameter file or, if not found, the default value of 50.

        Dim CurrRowVal As Integer
        Dim CurrRows As Integer
        Dim j, i As Integer
        Dim b2 As Boolean

        ' get the current number of rows
        CurrRows = Grid1.Rows
        CurrRowVal = NumDataPoints + NumHeaderRows

        ' Set the number of rows on the data input grid = number of data values
        ' First, stop if the grid size is not smaller than the data set size
        If CurrRows >= CurrRowVal Then
            ' The grid is never shrunk here, and every path returns True.
            Return True
        End If

        Grid1.Rows = CurrRowVal
        ' The grid must already hold at least one row, because the old last row's column 0 value
        ' is the starting number. For example, with 51 rows, "50" in row 50 and 75 data points,
        ' the grid grows to 76 rows and rows 51 to 75 are numbered 51 to 75.
        j = CommonNumbers.CInteger(Grid1.TextMatrix(CurrRows - 1, 0), b2)
        ' number the new rows following the original last row
        For i = CurrRows + 1 To CurrRowVal
            j = j + 1
            Grid1.TextMatrix(i - 1, 0) = CStr(j)
        Next i

        ' always set the text color in the body of the grid to the color of the original last row
        For i = 1 To Grid1.Cols - 1
            ' Column 0 holds the row numbers and is skipped. Only OptionalColor is copied from the
            ' old last row to the whole body of that column; any other colour leaves the column as
            ' it was.
            If Grid1.Cell(CellPropertySettings.flexcpForeColor, CurrRows - 1, i) = OptionalColor Then
                Grid1.Cell(CellPropertySettings.flexcpForeColor, NumHeaderRows, i, Grid1.Rows - 1, i) = OptionalColor
            End If
        Next i

        If ResizeGrid = True Then Call SizeGridGenericTopBottomRowsOnly(Grid1)

        ' reset the max data points in tables on the model
        ParameterData.MaxDataPointsInTablesThisModel = CurrRowVal - NumHeaderRows

        Return True
    End Function
#Region "******************************************************************************* COMBO BOX and LIST BOX UTILITY ROUTINES  ************************************************************************************"


    '================================================================================
    ' utility routine to return the first selected item in a list box for the GUI
    '================================================================================
    Friend Function FirstSelectedItemInList(ByRef List1 As RENVEVIAListBox) As Integer
        Dim j As Integer

        ' The result is -1 for an empty list or when nothing is selected. Otherwise it is the
        ' lowest selected index.
        FirstSelectedItemInList = -1
        With List1
            For j = 0 To .Items.Count - 1
                If .GetSelected(j) Then
                    FirstSelectedItemInList = j
                    Exit For
                End If
            Next j
        End With
    End Function

    Friend Function FirstSelectedItemInList(ByRef List1 As RENVEVIACheckedListBox) As Integer
        Dim j As Integer

        ' The result is -1 for an empty list or when nothing is selected. Otherwise it is the
        ' lowest selected index.
        FirstSelectedItemInList = -1
        With List1
            For j = 0 To .Items.Count - 1
                If .GetSelected(j) Then
                    FirstSelectedItemInList = j
                    Exit For
                End If
            Next j
        End With
    End Function
    'Jan 2017 - changed default value of PartialMatch from TRUE to FALSE
    'Jan 2017 - removed the 2nd Notused parameter
    Public Function Change_ComboBox_ListIndex(ByRef Combo As RENVEVIAComboBox, ComboBox_Text As String,
                                              Optional ByRef PartialMatch As Boolean = False,
                                              Optional ByRef ResetIndex As Boolean = False,
                                              Optional ByRef STDPartialMatch As Boolean = False) As Boolean
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the combo list
        Dim ComboIndex As Integer
        Dim ComboTempIndex As Integer


        ComboIndex = Combo.SelectedIndex    ' save the current value in case you have to reset the combo box value to this value
        ' With ResetIndex, a failed search leaves nothing selected. Without it, the previous
        ' selection stays.
        If ResetIndex Then Combo.SelectedIndex = -1 ' ' reset the combo value index to -1

        ComboTempIndex = Find_ComboBox_ListIndex(Combo, ComboBox_Text, PartialMatch, STDPartialMatch)

        'Attempt set the new combo index value
        If ComboTempIndex >= 0 Then
            Combo.SelectedIndex = ComboTempIndex
            Return True
        Else
            Return False
        End If

    End Function

    Public Function Change_ComboBox_ListIndex(ByRef Combo As UnitComboBox, ComboBox_Text As String, Optional ByRef PartialMatch As Boolean = False, Optional ByRef ResetIndex As Boolean = False, Optional ByRef STDPartialMatch As Boolean = False) As Boolean
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the combo list

        Dim LastComboBoxIndex As Integer
        Dim FoundComboIndex As Integer

        LastComboBoxIndex = Combo.SelectedIndex    ' save the current value in case you have to reset the combo box value to this value
        If ResetIndex Then Combo.SelectedIndex = -1 ' ' reset the combo value index to -1

        FoundComboIndex = Find_ComboBox_ListIndex(Combo, ComboBox_Text, PartialMatch, STDPartialMatch)
        ' The warning is cleared on every call, so a warning from an earlier inactive unit does
        ' not linger after a valid selection.
        ErrorProvider.Clear()
        ErrorProvider.SetError(Combo, "")

        'Attempt set the new combo index value
        If FoundComboIndex >= 0 Then
            Combo.SelectedIndex = FoundComboIndex
            Return True
        Else
            ' This is the result when the unit family has no inactive unit with exactly this name.
            Change_ComboBox_ListIndex = False
            If Combo.UnitFamily Is Nothing Then
                Change_ComboBox_ListIndex = False
                Exit Function
            End If
            With Combo.UnitFamily
                For i As Integer = 1 To .NumUnits
                    ' This compares the untrimmed argument, while the search above trimmed its own
                    ' copy. Unit indexes run from 1 to NumUnits.
                    If .UnitType(i).Name = ComboBox_Text And .UnitType(i).Status = unitstatusEnum.unitstatusInactive Then
                        ErrorProvider.Icon = System.Drawing.Icon.FromHandle(My.Resources.aft16_warning_blueTriangle.GetHicon)
                        ' A negative padding draws the icon over the right side of the combo
                        ' instead of beside it.
                        ErrorProvider.SetIconPadding(Combo, -35)
                        ErrorProvider.SetIconAlignment(Combo, ErrorIconAlignment.MiddleRight)
                        ErrorProvider.BlinkStyle = ErrorBlinkStyle.NeverBlink
                        ErrorProvider.SetError(Combo, "The unit '" & ComboBox_Text & "' was loaded but is inactive based on unit preferences.")
                        ' The inactive unit is added to the list so that the search below finds it
                        ' by exact name and the loaded value can be shown.
                        Combo.RENVEVIAListAdd(.UnitType(i).AlternateUnit, ComboBox_Text)
                        FoundComboIndex = Find_ComboBox_ListIndex(Combo, ComboBox_Text, PartialMatch, STDPartialMatch)
                        Combo.SelectedIndex = FoundComboIndex

                        Return True
                    End If
                Next
            End With
        End If

    End Function

    Public Function Change_ListBox_ListIndex(ByRef List1 As RENVEVIAListBox, ListBox_Text As String, Optional ByRef PartialMatch As Boolean = False, Optional ByRef ResetIndex As Boolean = False, Optional ByRef STDPartialMatch As Boolean = False) As Boolean
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the list

        Dim LastListBoxIndex As Integer
        Dim FoundListIndex As Integer

        LastListBoxIndex = List1.SelectedIndex    ' save the current value in case you have to reset the list box value to this value

        If ResetIndex Then List1.SelectedIndex = -1 ' ' reset the list value index to -1

        FoundListIndex = Find_ListBox_ListIndex(List1, ListBox_Text, PartialMatch, STDPartialMatch)

        'Attempt set the new list index value
        If FoundListIndex >= 0 Then
            List1.SelectedIndex = FoundListIndex
            Return True
        Else
            Return False
        End If

    End Function

    Public Function Find_ListBox_ListIndex(ByRef List1 As RENVEVIAListBox, ListBox_Text As String, Optional ByRef PartialMatch As Boolean = False, Optional ByRef STDPartialMatch As Boolean = False) As Integer
        ' 21 Apr 06
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the list

        Dim j As Integer
        Dim STD_String As String = "STD"
        Dim XS_String As String = "XS"
        Dim XXS_String As String = "XXS"

        ' In EXE_Mode, errors during the search do not propagate out of this function.
        If EXE_Mode Then On Error Resume Next

        ' A Nothing or empty text becomes "", and any other text is trimmed before all
        ' comparisons.
        ListBox_Text = If(String.IsNullOrEmpty(ListBox_Text), "", ListBox_Text.Trim)

        ' first look for an exact match
        For j = 0 To List1.Items.Count - 1
            If ListBox_Text = List1.Items(j).Name Then
                Return j
            End If
        Next j


        If PartialMatch Then ' find the first appearance of the substring ListBox_Text in the listbox
            For j = 0 To List1.Items.Count - 1
                ' An empty search text matches the first item, because IndexOf of an empty string
                ' returns 0.
                If List1.Items(j).Name.IndexOf(ListBox_Text) >= 0 Then Return j
            Next j
        End If

        If STDPartialMatch Then
            ' This only applies to the texts STD, XS and XXS. An item matches if its name starts
            ' with the text or is itself a prefix of the text. For example, "XS" matches an item
            ' "X" as well as "XS 80", whichever comes first. "XXS" does not match "XS", since the
            ' match must be at position 0.
            If ListBox_Text = STD_String Or ListBox_Text = XXS_String Or ListBox_Text = XS_String Then
                For j = 0 To List1.Items.Count - 1
                    If 0 = ListBox_Text.IndexOf(List1.Items(j).Name) Or 0 = List1.Items(j).Name.IndexOf(ListBox_Text) Then
                        Return j
                    End If
                Next j
            End If
        End If

        Return -1

    End Function

    Public Function Find_ListBox_ListIndex(ByRef List1 As RENVEVIACheckedListBox, ListBox_Text As String, Optional ByRef PartialMatch As Boolean = False, Optional ByRef STDPartialMatch As Boolean = False) As Integer
        ' 21 Apr 06
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the list

        Dim j As Integer
        Dim STD_String As String = "STD"
        Dim XS_String As String = "XS"
        Dim XXS_String As String = "XXS"

        If EXE_Mode Then On Error Resume Next

        ListBox_Text = If(String.IsNullOrEmpty(ListBox_Text), "", ListBox_Text.Trim)

        ' first look for an exact match
        For j = 0 To List1.Items.Count - 1
            If ListBox_Text = List1.Items(j).Name Then
                Return j
            End If
        Next j


        If PartialMatch Then ' find the first appearance of the substring ListBox_Text in the listbox
            For j = 0 To List1.Items.Count - 1
                ' An empty search text matches the first item, because IndexOf of an empty string
                ' returns 0.
                If List1.Items(j).Name.IndexOf(ListBox_Text) >= 0 Then Return j
            Next j
        End If

        If STDPartialMatch Then
            If ListBox_Text = STD_String Or ListBox_Text = XXS_String Or ListBox_Text = XS_String Then
                For j = 0 To List1.Items.Count - 1
                    If 0 = ListBox_Text.IndexOf(List1.Items(j).Name) Or 0 = List1.Items(j).Name.IndexOf(ListBox_Text) Then
                        Return j
                    End If
                Next j
            End If
        End If

        Return -1

    End Function
    Public Function Find_ListBox_ItemData_ListIndex(ByRef LocalList As RENVEVIAListBox, ListItemData As Integer) As Integer

        ' In EXE_Mode any error returns -1, the same as not found.
        If EXE_Mode Then On Error GoTo err_open
        With LocalList
            For j As Integer = 0 To .Items.Count - 1
                ' Matching is by item Value, not by text. The first matching index wins.
                If .Items(j).Value = ListItemData Then
                    Return j
                End If
            Next j
        End With
        Return -1

err_open:

        Return -1

    End Function

    Public Function Find_ListBox_ItemData_ListIndex(ByRef LocalList As RENVEVIACheckedListBox, ListItemData As Integer) As Integer
        If EXE_Mode Then On Error GoTo err_open
        With LocalList
            For j As Integer = 0 To .Items.Count - 1
                If .Items(j).Value = ListItemData Then
                    Return j
                End If
            Next j
        End With
        Return -1

err_open:

        Return -1

    End Function


    Public Function Find_ComboBox_ListIndex(ByRef Combo As RENVEVIAComboBox, ComboBox_Text As String,
                                            Optional ByRef PartialMatch As Boolean = False,
                                            Optional ByRef STDPartialMatch As Boolean = False) As Integer
        'PartialMatch - First, look for the index in the list that EXACTLY matches the input string, if not found, then
        '               set PartialMatch to TRUE to look for the FIRST index value that has as a substring of the combo list
        'STDPartialMatch - if the text is "STD", "XS" or "XXS", look for the first item whose name starts with the text
        '               or that the text starts with.
        ' Changes Jan 2017 -  added STDPartialMatch parameter
        Dim j As Integer
        Dim STD_String As String = "STD"
        Dim XS_String As String = "XS"
        'Jan 2017 - added XXS_String -- see notes above
        Dim XXS_String As String = "XXS"


        If EXE_Mode Then On Error Resume Next

        ComboBox_Text = If(String.IsNullOrEmpty(ComboBox_Text), "", ComboBox_Text.Trim)
        'Apr 2007 - first look for an exact match
        j = Combo.RENVEVIAListGetIndex(ComboBox_Text)
        If j >= 0 Then
            Return j
        Else
            If PartialMatch Then ' find the first appearance of the substring ComboBox_Text in the combobox
                For j = 0 To Combo.Items.Count - 1
                    ' An empty search text matches the first item, because IndexOf of an empty
                    ' string returns 0.
                    If Combo.Items(j).Name.IndexOf(ComboBox_Text) >= 0 Then Return j
                Next j
            End If
            'Jan 2017 - if string is "STD", "XS", "XXS", look for the matching item in the combo list
            If STDPartialMatch Then
                If ComboBox_Text = STD_String Or ComboBox_Text = XXS_String Or ComboBox_Text = XS_String Then
                    For j = 0 To Combo.Items.Count - 1
                        If 0 = ComboBox_Text.IndexOf(Combo.Items(j).Name) Or 0 = Combo.Items(j).Name.IndexOf(ComboBox_Text) Then
                            Return j
                        End If
                    Next j
                End If
            End If
        End If
        Return -1

    End Function

#End Region

End Module
