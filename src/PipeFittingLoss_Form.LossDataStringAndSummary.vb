' Gathers the fitting-loss choices made on the form into one space-separated text record and keeps
' the summary list and its delete button in step with the selections. BuildLossDataString reads
' the item grids category by category, then the entries in LST_PipeLosses, then the free-text
' additional loss, so the tokens come out in that order. SetInitialInfo sets the startup order:
' clear the lists, fill them, restore earlier choices only when LossDataString holds text, then
' rebuild the summary. With Option Compare Text, every string "=" test here ignores case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns tokens joined by single spaces. Grid rows give "ID:count", pipe-loss list entries
    ''' give "value:quantity:angle:AR", and a positive additional loss gives "800:1:value:-1". If
    ''' nothing is selected the result is an empty string.
    ''' </summary>
    Friend Function BuildLossDataString() As String
        Dim cat As FittingLossItem.addlossCatEnum
        Dim i As Integer
        Dim TempString As String = ""
        Dim Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim ColCount As Integer
        Dim tLossID As Integer
        Dim tLossCount As Integer
        Dim tData As String
        Dim CheckBool As Boolean
        Dim CheckBool2 As Boolean


        ' In EXE_Mode a runtime error skips only the failing statement and the string keeps
        ' building. Outside that mode, errors reach the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The loop runs over every enum value from elbow to valve in numeric order, so the order
        ' of the Case blocks has no effect on token order. A value with no matching Case adds
        ' nothing.
        For cat = FittingLossItem.addlossCatEnum.addlossCatElbow To FittingLossItem.addlossCatEnum.addlossCatValve
            ' A category whose count is zero is skipped without reading its grid.
            If mvarCatCount(cat) > 0 Then
                Select Case cat

                    Case FittingLossItem.addlossCatEnum.addlossCatChkValve
                        Grid = GRD_AddLoss_CheckValves
                        ' This is the index of the last row. The loop starts at 1, so row 0 is
                        ' never read as an item.
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            ' Column 1 holds the quantity. Only rows whose quantity converts to
                            ' more than zero are written.
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                ' Only rows whose tag starts with "i" are loss items, and because
                                ' of Option Compare Text a leading "I" also matches. Other rows
                                ' are skipped even when they have a quantity.
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    ' The number taken from the tag is used as an index into
                                    ' AddLossMgr.AddLossItem and is then replaced by that item's
                                    ' ID. The record therefore stores item IDs, not grid
                                    ' positions. For example, ID 12 with quantity 3 becomes
                                    ' "12:3".
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    ' A space is added only when text already exists, so the
                                    ' record never starts with a separator.
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    ' This uses the same row filtering and "ID:count" token as the check-valve
                    ' case, but reads the bends grid.
                    Case FittingLossItem.addlossCatEnum.addlossCatElbow
                        Grid = GRD_AddLoss_Bends
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    Case FittingLossItem.addlossCatEnum.addlossCatEntExit
                        Grid = GRD_AddLoss_EntranceExits
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    Case FittingLossItem.addlossCatEnum.addlossCatFlange
                        Grid = GRD_AddLoss_Flanges
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    Case FittingLossItem.addlossCatEnum.addlossCatOrifice
                        Grid = GRD_AddLoss_Orifices
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    Case FittingLossItem.addlossCatEnum.addlossCatOther
                        Grid = GRD_AddLoss_Others
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                    Case FittingLossItem.addlossCatEnum.addlossCatValve
                        Grid = GRD_AddLoss_Valves
                        ColCount = Grid.Rows - 1
                        For i = 1 To ColCount
                            CheckBool = False
                            If CInteger(Grid.TextMatrix(i, 1), CheckBool) > 0 Then
                                If Grid.RowData(i).Substring(0, 1) = "i" Then
                                    tData = RightX(Grid.RowData(i), 1)
                                    CheckBool = False
                                    tLossID = CInteger(tData, CheckBool)
                                    tLossID = AddLossMgr.AddLossItem(tLossID).ID
                                    CheckBool = False
                                    tLossCount = CInteger(Grid.TextMatrix(i, 1), CheckBool)
                                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                                    TempString = TempString & ToSTR(tLossID) & ":" & ToSTR(tLossCount)
                                End If
                            End If
                        Next i

                End Select
            End If
        Next cat

        ' Each list entry adds four colon-separated fields. The first is the entry's Value, the
        ' second is the quantity from GetQuantity for that index, and the last two are the angle
        ' and AR parsed out of the entry's Name text and written through CDecimalWrite. For
        ' example, value 5 with quantity 2 gives "5:2:" followed by the two written numbers.
        If LST_PipeLosses.RENVEVIAList.Count > 0 Then
            With LST_PipeLosses
                For i = 0 To (.RENVEVIAList.Count - 1)
                    If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
                    TempString = TempString & ToSTR(LST_PipeLosses.RENVEVIAList.Item(i).Value)
                    TempString = TempString & ":" & ToSTR(GetQuantity(LST_PipeLosses, i))
                    TempString = TempString & ":" & CDecimalWrite(ToSTR(GetAngleInStr(LST_PipeLosses.RENVEVIAList.Item(i).Name)))
                    TempString = TempString & ":" & CDecimalWrite(ToSTR(GetARInStr(LST_PipeLosses.RENVEVIAList.Item(i).Name)))
                Next i
            End With
        End If

        CheckBool = False
        CheckBool2 = False
        ' The additional loss is written only when the text box converts to more than zero. The
        ' token uses the fixed code 800, a count of 1, the value itself, and -1 as the fourth
        ' field.
        If CSingle(TXT_AdditionalLoss.Text, CheckBool, CheckBool2) > 0 Then
            If Not String.IsNullOrEmpty(TempString) Then TempString = TempString & " "
            TempString = TempString & ToSTR(800)
            TempString = TempString & ":1"
            ' Both flags are cleared before the same text is converted again for the value written
            ' into the token.
            CheckBool2 = False
            CheckBool = False
            TempString = TempString & ":" & CDecimalWrite(ToSTR(CSingle(TXT_AdditionalLoss.Text, CheckBool2, CheckBool)))
            TempString = TempString & ":-1"
        End If

        ' Grid tokens come first, then list tokens, then the additional-loss token, each present
        ' only when its condition held above.
        BuildLossDataString = TempString

    End Function

    ''' <summary>
    ''' The delete button is turned off before the summary is reloaded, so it stays off until a
    ''' selection event turns it on again. The "Fixed" format shows the total with two decimals; for
    ''' example, a total of 1.234 displays as "1.23".
    ''' </summary>
    Private Sub LoadSummaryData()
        BTN_DeleteSummary.Enabled = False
        LoadDataIntoSummary()
        LBL_TotalLossFactor.Text = Format(SumAllCategoryK, "Fixed")
    End Sub

    Private Sub LST_Summary_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_Summary.EnabledChanged

    End Sub

    ''' <summary>
    ''' Nothing changes while the list has no DataSource. Otherwise, delete is enabled only when the
    ''' selected entry has non-empty text and a value of zero or more.
    ''' </summary>
    Private Sub LST_Summary_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Summary.SelectedIndexChanged
        If Not IsNothing(LST_Summary.DataSource) Then
            If String.IsNullOrEmpty(LST_Summary.RENVEVIAListSelectedNameText) OrElse LST_Summary.RENVEVIAListSelectedValue < 0 Then
                BTN_DeleteSummary.Enabled = False
            Else
                BTN_DeleteSummary.Enabled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' A double-click passes the summary list to SwitchAddLossTab, which decides which tab to show
    ''' for the chosen entry.
    ''' </summary>
    Private Sub LST_Summary_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Summary.DoubleClick
        SwitchAddLossTab(LST_Summary)
    End Sub

    ''' <summary>
    ''' The order matters: the lists must be cleared and refilled before SetPreviousData restores
    ''' earlier choices into them. The summary is loaded last so it reflects those restored values.
    ''' In EXE_Mode a failing step is skipped and the remaining steps still run.
    ''' </summary>
    Friend Sub SetInitialInfo()
        If EXE_Mode Then On Error Resume Next
        ClearPreviousLists()
        LoadDataIntoLists()
        If Not String.IsNullOrEmpty(LossDataString) Then SetPreviousData()
        ' Setting the index to -1 leaves no summary entry selected. The delete button is then
        ' disabled explicitly to match.
        LST_Summary.SelectedIndex = -1
        BTN_DeleteSummary.Enabled = False
        LoadSummaryData()
    End Sub

    ''' <summary>
    ''' Sets column tab stops for the two custom list boxes so tab-separated entry text lines up.
    ''' The summary list uses wider stops than the pipe-loss list.
    ''' </summary>
    Private Sub SetListTabs()

        Dim tabStops(2) As Integer
        Dim tempInt As Integer

        tabStops(0) = 260
        tabStops(1) = 305
        tabStops(2) = 330

        ' The same array is filled with new values after this call and reused for the summary
        ' list.
        tempInt = SetTabStopsInRENVEVIAListBox(LST_PipeLosses, tabStops)

        tabStops(0) = 300
        tabStops(1) = 345
        tabStops(2) = 385

        tempInt = SetTabStopsInRENVEVIAListBox(LST_Summary, tabStops)

    End Sub

End Class
