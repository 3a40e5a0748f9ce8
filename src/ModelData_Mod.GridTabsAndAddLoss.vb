' Builds the column list for the pipe loss grid, fills its cells, and shows the control that
' belongs to the selected tab on the input and output forms. SetAddLossInfo fills the shared
' arrays AddLossCats and AddLossTypes and the count NumUniqueAddLoses, one entry per column.
' PipeLossCellString reads those arrays by column to total one pipe's losses, so it relies on
' SetAddLossInfo having run first. SortInputDataByTag builds lists that map pipe and junction
' numbers to array indexes, and FillMDJctTransient walks them to list transient data in junction
' number order. Option Compare Text makes every string comparison here ignore case, including the
' type name sort and the tab name Select Case.
Option Compare Text

Partial Module ModelData_Mod

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Walks every additional loss on the pipe and keeps only those whose category equals
    ''' AddLossCats(Column) and whose type text equals AddLossTypes(Column). For each kept loss it
    ''' adds the quantity to the count and adds that loss's K to SumK, which the caller receives
    ''' through the ByRef argument. SumK comes back as -1 when any kept loss has a dynamic K, so
    ''' callers can tell a variable total from a numeric one.
    ''' </summary>
    Public Function PipeLossCellString(ByRef PipeIndex As Integer, Column As Integer, ByRef SumK As Single) As String
        ' Given a column shown in the pipe loss grid, get the total number/K value of losses in the column
        ' Returns a formatted string to be placed in the cell

        Dim Quantity As Integer = 0
        SumK = 0.0#
        Dim SpecialAddLossK As Single
        Dim Variable As Boolean = False

        Dim ALPipe As PipeFittingLoss = PipeObj(PipeIndex).AddLossObj
        Dim NumLoses As Integer = ALPipe.NumAddLosses
        Dim i As Integer
        For i = 1 To NumLoses
            If ALPipe(i) = AddLossCats(Column) Then     ' the category matches
                ' A user-specified entry has no library item, so its type text comes from the
                ' special category text for its LossID rather than from AddLossMgr.AddLossItem.
                If ALPipe(i) = 0 Or ALPipe.LossIndex(i) = 0 Then    ' user-specified K

                    If AddLossMgr.GetAddLossCatText(FittingLossItem.addlossCatEnum.addlossCatSpecial, ALPipe.LossID(i)) = AddLossTypes(Column) Then
                        Quantity += ALPipe.Quantity(i)
                        SpecialAddLossK = ALPipe.CalcSpecialAddLoss(i)
                        ' For LossID 801, a result of -1 from CalcSpecialAddLoss counts as 0, so
                        ' it cannot lower the column total.
                        If ALPipe.LossID(i) = 801 And SpecialAddLossK = -1 Then SpecialAddLossK = 0
                        ' The special K is added once and is not scaled by quantity. A library
                        ' fitting's K is scaled, so three fittings with K 0.5 add 1.5.
                        SumK += SpecialAddLossK
                    End If
                ElseIf AddLossMgr.AddLossItem(ALPipe.LossIndex(i)).AddLossType = AddLossTypes(Column) Then
                    Quantity += ALPipe.Quantity(i)
                    ' A dynamic K cannot be summed, so it only raises the Variable flag, and that
                    ' flag decides the returned text below.
                    If AddLossMgr.AddLossItem(ALPipe.LossIndex(i)).IsDynamicK Then
                        Variable = True
                    Else
                        SpecialAddLossK = AddLossMgr.AddLossItem(ALPipe.LossIndex(i)).CalcLossForItem(PipeIndex)
                        SumK += ALPipe.Quantity(i) * SpecialAddLossK
                    End If
                End If
            End If
        Next i
        ALPipe = Nothing

        ' Variable takes priority over the other cases. Otherwise a column with no matches, or
        ' with a zero total, shows an empty cell. Example: a quantity of 2 and a SumK of 1.5 give
        ' "2 (1.5)". In the special "Additional K" column the quantity is left out, giving
        ' "(1.5)".
        If (SumK = 0 Or Quantity = 0) And Not Variable Then
            Return ""
        ElseIf Variable Then
            SumK = -1
            Return CommonStrings.ToSTR(Quantity) & " (variable)"
        ElseIf AddLossCats(Column) = FittingLossItem.addlossCatEnum.addlossCatSpecial Then
            If AddLossTypes(Column) = "Additional K" Then
                Return "(" & Format(SumK, "###0.0#") & ")"
            Else
                Return CommonStrings.ToSTR(Quantity) & " (" & Format(SumK, "###0.0#") & ")"
            End If
        Else
            Return CommonStrings.ToSTR(Quantity) & " (" & Format(SumK, "###0.0#") & ")"
        End If

    End Function

    ''' <summary>
    ''' Fills the column arrays, which are indexed from 1. With LoadAllLosses set, it lists two
    ''' special entries and then every type of each category from Elbow through 7, in the manager's
    ''' order. Otherwise it lists only the types used on at least one pipe, sorted by category and
    ''' then by type name, with each type kept once. In both modes a final step puts a "Total K"
    ''' entry at position 1 and moves every other entry up by one.
    ''' </summary>
    Private Sub SetAddLossInfo(ByRef LoadAllLosses As Boolean)
        'Scans the AddLossMgr object and builds arrays to hold the section,
        'subsection and the add loss type for display in the output grid

        If EXE_Mode Then On Error Resume Next

        ' The count restarts at zero, but the arrays are only resized with ReDim Preserve. Each
        ' slot counted later is written again before it is read.
        NumUniqueAddLoses = 0
        Dim EndIndex As Integer
        Dim i, j, k As Integer

        If LoadAllLosses Then
            'Include ALL addloss types

            'Set the number of separator rows (not add loss types)
            NumUniqueAddLoses = 2
            'Allocate arrays to hold the data
            ReDim Preserve AddLossCats(NumUniqueAddLoses)
            ReDim Preserve AddLossTypes(NumUniqueAddLoses)

            'Set the separator rows - refers to the category for column headings
            For j = 1 To 2
                AddLossCats(j) = FittingLossItem.addlossCatEnum.addlossCatSpecial
            Next j

            'The arrays are filled from the add loss types defined in each section
            'except for the special section which is handled separately
            AddLossTypes(1) = ComponentData.AddLossMgr.GetSpecialTypeTextFrom(800)
            AddLossTypes(2) = ComponentData.AddLossMgr.GetAddLossCatText(FittingLossItem.addlossCatEnum.addlossCatSpecial, 1)

            ' EndIndex keeps the count from before this group, so the group's types fill slots
            ' EndIndex+1 through EndIndex+NumTypes. Example: after the two special entries, a
            ' group with 4 types fills slots 3 to 6.
            For i = FittingLossItem.addlossCatEnum.addlossCatElbow To 7

                With ComponentData.AddLossMgr(CommonNumbers.CInteger(i))
                    ' Type information is loaded only when needed. A group that still has no types
                    ' adds no columns.
                    If .NumTypes = 0 Then .SetTypeInfo()

                    'Reset for current group of data
                    'Value it will have currently if nothing has been added yet
                    EndIndex = NumUniqueAddLoses

                    'Increment count of unique add losses to include this group and reallocate
                    'the storage arrays to accommodate this many types
                    NumUniqueAddLoses += .NumTypes
                    ReDim Preserve AddLossCats(NumUniqueAddLoses)
                    ReDim Preserve AddLossTypes(NumUniqueAddLoses)

                    For j = 1 To .NumTypes
                        'Assign data to arrays
                        AddLossCats(EndIndex + j) = i
                        AddLossTypes(EndIndex + j) = .TypeName(j)
                    Next j

                End With
            Next

        Else
            'Only save a type once
            For i = 1 To MaxPipeIndex
                If PipeObj(i).AddLossObj.NumAddLosses > 0 Then

                    With PipeObj(i).AddLossObj
                        For j = 1 To .NumAddLosses
                            'Reset for currently processed item
                            EndIndex = 1
                            'Set the sorting category
                            Dim LossCat As FittingLossItem.addlossCatEnum = .LossCategory(j)
                            Dim TypeName As String

                            'Need to handle cases differently. Category 10 is used for manual -K.
                            'Category 800 is saved diifferently and identified by LossID=1
                            If LossCat = FittingLossItem.addlossCatEnum.addlossCatSpecial Or .LossIndex(j) = 0 Then
                                ' The type text is looked up the same way PipeLossCellString looks
                                ' it up, so the names stored here match the names compared when
                                ' the cells are filled.
                                TypeName = ComponentData.AddLossMgr.GetAddLossCatText(FittingLossItem.addlossCatEnum.addlossCatSpecial, .LossID(j))
                            Else
                                TypeName = ComponentData.AddLossMgr.AddLossItem(.LossIndex(j)).AddLossType
                            End If

                            'Search backwards for this loss type
                            Dim FromColumn As Integer

                            'Find the insert position first
                            For FromColumn = NumUniqueAddLoses To 1 Step -1
                                ' The search runs backwards from the end. In the same category, an
                                ' equal name marks a duplicate (EndIndex 0), and a smaller name
                                ' places the new entry right after it. In a different category, a
                                ' smaller category places the new entry right after that entry. If
                                ' the loop ends without a match, EndIndex stays 1 and the entry
                                ' goes first. Example: with (Elbow,"A") and (Elbow,"C") present, a
                                ' new (Elbow,"B") passes "C", stops at "A", and gets EndIndex 2.
                                If AddLossCats(FromColumn) = LossCat Then
                                    'Sort on type name
                                    If AddLossTypes(FromColumn) = TypeName Then
                                        'Already in the list
                                        EndIndex = 0
                                        Exit For
                                    ElseIf AddLossTypes(FromColumn) < TypeName Then
                                        EndIndex = FromColumn + 1
                                        Exit For
                                    End If
                                Else
                                    'sort on the category
                                    If AddLossCats(FromColumn) < LossCat Then
                                        EndIndex = FromColumn + 1
                                        Exit For
                                    End If
                                End If
                            Next FromColumn

                            If EndIndex > 0 Then
                                'Add a new type in the correct position
                                NumUniqueAddLoses += 1
                                ReDim Preserve AddLossCats(NumUniqueAddLoses)
                                ReDim Preserve AddLossTypes(NumUniqueAddLoses)

                                ' Entries are moved from the top down to EndIndex, so each one is
                                ' copied before its slot is overwritten. That leaves EndIndex free
                                ' for the new entry.
                                For k = NumUniqueAddLoses - 1 To EndIndex Step -1
                                    AddLossCats(k + 1) = AddLossCats(k)
                                    AddLossTypes(k + 1) = AddLossTypes(k)
                                Next k

                                'Assign data to arrays
                                AddLossCats(EndIndex) = LossCat
                                AddLossTypes(EndIndex) = TypeName
                            End If

                        Next j
                    End With
                End If
            Next i 'End pipe loop
        End If

        'Add in special K value row
        NumUniqueAddLoses += 1
        'Allocate arrays to hold the data
        ReDim Preserve AddLossCats(NumUniqueAddLoses)
        ReDim Preserve AddLossTypes(NumUniqueAddLoses)

        ' Every entry moves up one slot to free position 1. Example: five entries become six, and
        ' the old first entry is now at 2. Category -1 equals no loss category, so
        ' PipeLossCellString never counts a loss into this column.
        For k = NumUniqueAddLoses - 1 To 1 Step -1
            AddLossCats(k + 1) = AddLossCats(k)
            AddLossTypes(k + 1) = AddLossTypes(k)
        Next k

        'Assign data to arrays
        AddLossCats(1) = -1   'This will prevent a type from assigning data
        AddLossTypes(1) = "Total K"

    End Sub

    ''' <summary>
    ''' Reads the selected tab page's Tag as an integer and makes the matching control visible.
    ''' Negative tags name fixed grids. On the output form, tags of -300 and below pick an entry of
    ''' GRDLST_JunctionConstraints, and any other tag indexes GRDLST_JunctionOutput. This routine
    ''' only shows a control and hides nothing.
    ''' </summary>
    Friend Sub SetJctGridToTab(ByRef CurrentWindow As Integer)

        If EXE_Mode Then On Error Resume Next

        If CurrentWindow = WindowsEnum.OutputDataEntry Then
            'Need the .Tag Property
            With FORMOutput.TAB_JunctionOutput
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return

                Dim i As Integer = .SelectedIndex
                If i = 0 Then i = 1
                Dim k As Integer = CommonNumbers.CInteger(.TabPages(i).Tag)

                If k = -1 Then
                    FORMOutput.GRD_JunctionLoss.Visible = True
                ElseIf k = -2 Then
                    FORMOutput.GRD_JctComposition.Visible = True
                ElseIf k = -5 Then
                    FORMOutput.GRD_JunctionDBSource.Visible = True
                ElseIf k = -7 Then
                    FORMOutput.GRD_JunctionTransient.Visible = True
                ElseIf k <= -300 Then
                    ' The offset is removed from the tag, so -301 selects constraint grid 1 and
                    ' -300 selects grid 0.
                    k = Math.Abs(k + 300)
                    FORMOutput.GRDLST_JunctionConstraints(k).Visible = True
                Else
                    FORMOutput.GRDLST_JunctionOutput(k).Visible = True
                End If
            End With

        ElseIf CurrentWindow = WindowsEnum.ModelDataEntry Then
            With FORMInput.TAB_MDJunctions
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return

                Dim i As Integer = .SelectedIndex

                Dim k As Integer = CommonNumbers.CInteger(.TabPages(i).Tag)

                ' A positive tag indexes GRDLST_JunctionInput. Tag -1 is the transient page that
                ' FillMDJctTransient adds, and it is honoured only while XTSEnabled is set.
                If k > 0 Then
                    FORMInput.GRDLST_JunctionInput(k).Visible = True
                ElseIf XTSEnabled And k = -1 Then
                    FORMInput.LST_JunctionTransientInput.Visible = True
                ElseIf k = -2 Then
                    FORMInput.LST_JctRawData.Visible = True
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Maps the selected output tab's Tag to one pipe grid. Tag 0 is the main output grid. For tags
    ''' -3 to -9, BringToFront is also called so the grid sits on top of the sibling controls that
    ''' share the page.
    ''' </summary>
    Friend Sub SetPipeGridToTab(ByRef CurrentWindow As Integer)

        If EXE_Mode Then On Error Resume Next

        If CurrentWindow = WindowsEnum.OutputDataEntry Then

            With FORMOutput.TAB_PipeOutput
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return
                Dim SelectedTab As Integer = .SelectedIndex
                Dim Tag As Integer = CommonNumbers.CInteger(.TabPages(SelectedTab).Tag)

                With FORMOutput
                    Select Case Tag
                        Case 0
                            .GRD_PipeOutput.Visible = True
                        Case -1
                            .GRD_PipeInternal.Visible = True
                        Case -2
                            .GRD_PipeComposition.Visible = True
                        Case -3
                            .GRD_PipeConstraints.Visible = True
                            .GRD_PipeConstraints.BringToFront()
                        Case -4
                            .GRD_PipeOptOutput.Visible = True
                            .GRD_PipeOptOutput.BringToFront()
                        Case -5
                            .GRD_PipeDBSource.Visible = True
                            .GRD_PipeDBSource.BringToFront()
                        Case -6
                            .GRD_PipeHeatTransfer.Visible = True
                            .GRD_PipeHeatTransfer.BringToFront()
                        Case -7
                            .GRD_TransientPipeOutput.Visible = True
                            .GRD_TransientPipeOutput.BringToFront()
                        Case -8
                            .GRD_PipeSlurry.Visible = True
                            .GRD_PipeSlurry.BringToFront()
                        Case -9
                            .GRD_PipeSlurryTransient.Visible = True
                            .GRD_PipeSlurryTransient.BringToFront()
                    End Select
                End With

            End With

        ElseIf CurrentWindow = WindowsEnum.ModelDataEntry Then
            With FORMInput.TAB_MDPipes
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return

                Dim SelectedTab As Integer = .SelectedIndex
                If SelectedTab = 0 Then SelectedTab = 1

            End With

        End If

    End Sub

    ''' <summary>
    ''' Picks the control by the tab page's Name rather than its Tag. An unknown name shows nothing.
    ''' The two event message pages each show both a list and a tree.
    ''' </summary>
    Friend Sub SetGeneralToTab(ByRef CurrentWindow As Integer)
        ' Set the ModelData form general grids to the visible tab

        If EXE_Mode Then On Error Resume Next

        If CurrentWindow = WindowsEnum.OutputDataEntry Then
            Dim i As Integer
            With FORMOutput.TAB_GeneralOutput
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return

                i = .SelectedIndex
                ' A negative selection is clamped to 0 so the page lookup below always gets a
                ' valid index. i is declared outside the With block because the Select Case after
                ' it still needs the value.
                If i < 0 Then i = 0

            End With

            With FORMOutput
                Select Case .TAB_GeneralOutput.TabPages.Item(i).Name

                    Case "General"
                        .LST_GeneralOutput.Visible = True

                    Case "Warnings"
                        .TREE_Warnings.Visible = True

                    Case "Sonic_Choking"
                        .LST_SonicChoking.Visible = True

                    Case "PFA"
                        .LST_PFA.Visible = True

                    Case "Compressor_Fan_Summary"
                        .GRDLST_Summary(1).Visible = True

                    Case "Compressor_Fan_Transient"
                        .GRDLST_Summary(2).Visible = True

                    Case "Valve_Summary"
                        .GRDLST_Summary(3).Visible = True

                    Case "Valve_Transient"
                        .GRDLST_Summary(4).Visible = True

                    Case "Heat_Exchanger_Summary"
                        .GRDLST_Summary(5).Visible = True

                    Case "Heat_Exchanger_Transient"
                        .GRDLST_Summary(6).Visible = True

                    Case "Tank_Summary"
                        .GRDLST_Summary(7).Visible = True

                    Case "Tank_Transient"
                        .GRDLST_Summary(8).Visible = True

                    Case "Junction_Deltas"
                        .GRDLST_Summary(9).Visible = True

                    Case "Solution_Balance_Summary"
                        .GRDLST_Summary(11).Visible = True

                    Case "Event_Messages_By_Jct"
                        .LST_EventMessagesByJct.Visible = True
                        .TREE_EventsByJunction.Visible = True

                    Case "Event_Messages_By_Time"
                        .LST_EventMessagesByTime.Visible = True
                        .TREE_EventsByTime.Visible = True

                    Case "Cost_Report"
                        .GRD_CostReport.Visible = True

                    Case "GSC_Variables"
                        .GRD_GSCVariables.Visible = True

                    Case "GSC_Goals"
                        .GRD_GSCGoals.Visible = True

                    Case "Design Alerts"
                        .TREE_DesignAlerts.Visible = True

                End Select
            End With

        ElseIf CurrentWindow = WindowsEnum.ModelDataEntry Then
            With FORMInput.TAB_MDGeneral
                If Not .Visible Then Return
                If .TabPages.Count = 0 Then Return

                Dim i As Integer = .SelectedIndex
                ' An index of 0 is treated as 1, so the first two pages both show
                ' LST_GeneralInput. The third page shows its list only when GSCEnabled is set.
                If i = 0 Then i = 1

                With FORMInput
                    If i = 1 Then
                        .LST_GeneralInput.Visible = True
                    ElseIf i = 2 Then
                        .LST_GeneralNotes.Visible = True
                    ElseIf i = 3 And GSCEnabled Then
                        .LST_GeneralGSC.Visible = True
                    End If
                End With

            End With
        End If

    End Sub

    ''' <summary>
    ''' Makes every input tab control and its lists visible first. It then hides the pipe controls
    ''' when there are no pipes and the junction tab when there are no junctions. Last, it applies
    ''' borders to all three tab controls. The order matters: the hiding steps must run after the
    ''' blanket show, or they would be undone.
    ''' </summary>
    Public Sub SizeAllInputGrids()
        ' Size/autosize the grids on the Model Data form

        Dim i, ii As Integer

        With FORMInput
            .TAB_MDGeneral.Visible = True
            .LST_GeneralInput.Visible = True
            .LST_GeneralNotes.Visible = True
            If GSCEnabled Then
                .LST_GeneralGSC.Visible = True
            End If

            .TAB_MDPipes.Visible = True
            .GRD_PipeInput.Visible = True
            .GRD_PipeLossInput.Visible = True
            .LST_PipeDetail.Visible = True

            .TAB_MDJunctions.Visible = True

            For i = 0 To .TAB_MDJunctions.TabPages.Count - 1
                ii = CommonNumbers.CInteger(.TAB_MDJunctions.TabPages(i).Tag)

                If ii > 0 Then

                End If

            Next

            If XTSEnabled Then
                .LST_JunctionTransientInput.Visible = True
            End If

        End With

        ' hide general/pipes tab page if pipes don't exist
        If MaxPipeIndex = 0 Then
            With FORMInput
                .TAB_MDPipes.Visible = False
                .GRD_PipeInput.Visible = False
                .GRD_PipeLossInput.Visible = False
                .LST_PipeDetail.Visible = False
            End With
        Else

        End If

        'hide jtypes from pull down
        If MaxJctIndex = 0 Then
            With FORMInput
                .TAB_MDJunctions.Visible = False
                For i = 1 To 29
                    If IsJctTypeValidForApp(i) Then

                    End If
                Next i
            End With
        Else

        End If

        ' ii is reused here only to carry the border argument, which is passed ByRef to
        ' SetControlBorders.
        ii = 3
        SetControlBorders(FORMInput.TAB_MDGeneral, ii)
        SetControlBorders(FORMInput.TAB_MDJunctions, ii)
        SetControlBorders(FORMInput.TAB_MDPipes, ii)

    End Sub

    Public Sub ShowJctCols(ByRef JctType As Integer)

    End Sub

    Public Sub ShowPipeCols()

    End Sub

    Public Sub ShowPipeLossCols()

    End Sub

    ''' <summary>
    ''' First makes the junction tabs match XTSEnabled, adding or removing the transient page. It
    ''' then refills that page's list with each junction's transient text, in junction number order.
    ''' JctSortedListForInput must already be built by SortInputDataByTag.
    ''' </summary>
    Friend Sub FillMDJctTransient()

        If EXE_Mode Then On Error Resume Next

        Dim PipeIndex, i As Integer
        Dim AddTab As Boolean
        Dim TransientDataArray As String

        ' AddTab is True when the "Junction_Transient_Data" page already exists. The page is
        ' therefore added only when the feature is on and the page is missing, and removed only
        ' when the feature is off and the page is present.
        If Output_Mod.GetTabIndex(FORMInput.TAB_MDJunctions, -9999, "Junction_Transient_Data") > 0 Then
            AddTab = True
        Else
            AddTab = False
        End If

        If XTSEnabled And Not AddTab Then
            With FORMInput.TAB_MDJunctions
                Dim tp As New RENVEVIATabPage
                With tp
                    .Name = "Junction_Transient_Data"
                    .Text = "Transient Data"
                    ' Tag -1 is the value SetJctGridToTab checks to show
                    ' LST_JunctionTransientInput for this page.
                    .Tag = ToSTR(-1)
                    .Padding = New Padding(8)
                    .Controls.Add(FORMInput.LST_JunctionTransientInput)
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                FORMInput.LST_JunctionTransientInput.Dock = DockStyle.Fill
                FORMInput.LST_JunctionTransientInput.Visible = True

                .TabPages.Add(tp)
            End With


        ElseIf (XTSEnabled = False) And AddTab Then
            CommonControls.RemoveTabFromTabStrip(FORMInput.TAB_MDJunctions, "Junction_Transient_Data")
            FORMInput.LST_JunctionTransientInput.Visible = False
        End If

        If XTSEnabled = False Then Exit Sub
        If MaxJctIndex = 0 Then Exit Sub

        FORMInput.LST_JunctionTransientInput.Items.Clear()

        For i = 1 To MaxJctIndex
            ' The sorted list's Values are zero-based and hold JctObj indexes in ascending
            ' junction number order. The variable named PipeIndex holds a junction index here.
            PipeIndex = JctSortedListForInput.Values(i - 1)
            With JctObj(PipeIndex).SpecificJunctionType
                If .JctSupportsTransientData Then
                    TransientDataArray = .GetTransientTextData
                    If String.IsNullOrEmpty(TransientDataArray) = False Then
                        ' A blank line goes only before the second and later blocks, so junction
                        ' blocks are separated without a leading blank line.
                        If FORMInput.LST_JunctionTransientInput.Items.Count > 0 Then
                            FORMInput.LST_JunctionTransientInput.Items.Add("")
                        End If
                        With FORMInput
                            AddStringArrayToListBox_NotAFT(.LST_JunctionTransientInput, TransientDataArray, True, False)
                        End With
                    End If
                End If
            End With
        Next i

        ' Fills in a placeholder so the page is never empty when no junction produces any text.
        If FORMInput.LST_JunctionTransientInput.Items.Count = 0 Then
            FORMInput.LST_JunctionTransientInput.Items.Add("No transient data")
        End If

    End Sub

    ''' <summary>
    ''' Maps each object's Number to its array index, both overall and, for junctions, per junction
    ''' type 1 through 29. SortedList.Add raises an error on a repeated key. In EXE_Mode, On Error
    ''' Resume Next skips that Add, so the repeated object is left out of the list.
    ''' </summary>
    Friend Sub SortInputDataByTag()
        If EXE_Mode Then On Error Resume Next

        PipeSortedListForInput = New SortedList(Of Integer, Integer)
        Dim i, newIndex As Integer
        For i = 1 To MaxPipeIndex
            PipeSortedListForInput.Add(PipeObj(i).Number, i)
        Next i

        JctSortedListForInput = New SortedList(Of Integer, Integer)
        ReDim JctSortedListByType(29)
        For i = 1 To 29
            JctSortedListByType(i) = New SortedList(Of Integer, Integer)
        Next i

        For i = 1 To MaxJctIndex
            JctSortedListForInput.Add(JctObj(i).Number, i)
            newIndex = JctObj(i).JctType
            ' JctType is used directly as the array index, so it must fall within 1 to 29 for the
            ' junction to be recorded.
            JctSortedListByType(newIndex).Add(JctObj(i).Number, i)
        Next i

    End Sub

    Private Function TotalNumberOfJunctionParametersWritten() As Integer
    End Function

    Private Function TotalNumberOfPipeStationsWritten() As Integer
    End Function

    Friend Sub WaterhammerAssistant(Optional ByRef CancelFlag As Boolean = False, Optional ByRef AllowCancel As Boolean = False)

    End Sub

    ''' <summary>
    ''' Checks the data rows from 1 upward, skipping the header row. A row is considered only when
    ''' its column 0 value converts to a number above 0. Example: if row 3 has 2 in column 0 and
    ''' text in Column, the result is 0. The routine moves the grid's current Col and Row as it
    ''' scans and leaves them on the last cell it checked, so callers that rely on the cursor
    ''' position must restore it.
    ''' </summary>
    Public Function EmptyColumn(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal Column As Integer) As Integer
        'Returns 0 if a case is entered into the column, otherwise -1 -- Used to allow deleting of rows
        Dim Row, Result As Integer
        Result = -1
        For Row = 1 To Grid1.Rows - 1
            Grid1.Col = 0
            Grid1.Row = Row
            If CommonNumbers.CSingle(Grid1.Text) > 0 Then
                Grid1.Col = Column
                If String.IsNullOrEmpty(Grid1.Text) = False Then
                    Result = 0
                    Exit For
                End If
            End If
        Next Row
        Return Result
    End Function

End Module
