' Option Compare Text makes string comparisons in this file case-insensitive. The code drives the
' seven loss-component grids on the pipe fitting form. Double-clicking a component picture shows
' the literature reference for the current row. Option handlers expand every row, collapse to used
' rows, or collapse every row. Favorites check boxes re-run FilterGrid, and two buttons save the
' favorites to the INI file or reload and reapply them. The shared LoadFlag stops these handlers,
' and the loss-list selection handler, from reacting while the code itself is changing the
' controls. Each grid row's RowData ends in an index into ComponentData.AddLossMgr, and the
' double-click and favorites code both read it the same way.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class PipeFittingLoss_Form
    Inherits Form

    ''' <summary>
    ''' Picks a reference from the pair of option sets, area-change direction and shape. Abrupt
    ''' cases are tested before conical ones, and both conical directions use the same Crane
    ''' reference. If neither shape option is checked, Msg stays empty and no message appears.
    ''' </summary>
    Private Sub IMG_Component_AreaChanges_DoubleClick(sender As Object, e As EventArgs)
        Dim UserSelection As Integer

        Dim Msg As String = ""
        If (OPT_AreaChangeType_Cont_to_SmallArea.Checked = True Or OPT_AreaChangeType_Cont_to_PipeArea.Checked = True) And OPT_Shape_Abrupt.Checked = True Then
            Msg = LiteratureText(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik, "198")
        ElseIf (OPT_AreaChangeType_Exp_to_PipeArea.Checked = True Or OPT_AreaChangeType_Exp_to_LargerArea.Checked = True) And OPT_Shape_Abrupt.Checked = True Then
            Msg = LiteratureText(FittingLossItem.addlossSourceEnum.addlossSourceIdelchik, "208")
        ElseIf (OPT_AreaChangeType_Cont_to_SmallArea.Checked = True Or OPT_AreaChangeType_Cont_to_PipeArea.Checked = True) And OPT_Shape_Conical.Checked = True Then
            Msg = LiteratureText(FittingLossItem.addlossSourceEnum.addlossSourceCrane, "A-26")
        ElseIf (OPT_AreaChangeType_Exp_to_PipeArea.Checked = True Or OPT_AreaChangeType_Exp_to_LargerArea.Checked = True) And OPT_Shape_Conical.Checked = True Then
            Msg = LiteratureText(FittingLossItem.addlossSourceEnum.addlossSourceCrane, "A-26")
        End If
        ' An empty Msg means no branch matched, so no empty dialog is shown.
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Shows the literature reference for the selected bend row. The same steps are repeated for
    ''' each of the other component grids below.
    ''' </summary>
    Private Sub IMG_Component_Bends_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_Bends.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        ' RowData of the current row is cut by RightX with argument 1 and converted with CInteger.
        ' The result is the AddLossMgr index that ResetFavoritesOnGrid also reads.
        Dim C As String = CommonStrings.RightX(GRD_AddLoss_Bends.RowData(GRD_AddLoss_Bends.Row), 1)
        Dim CerrorFlag As Boolean = False

        ' CerrorFlag is filled by the conversion but not read afterwards. Only the sign of the
        ' result decides whether a lookup happens.
        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        ' An index of zero or less skips the lookup, so Msg stays empty and the message below is
        ' skipped.
        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                ' The message is built from the item's own Source and Reference, not from the
                ' option buttons as in the area-change handler.
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If

    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the check-valve grid's
    ''' current row.
    ''' </summary>
    Private Sub IMG_Component_CheckValves_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_CheckValves.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_CheckValves.RowData(GRD_AddLoss_CheckValves.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the entrance and exit grid.
    ''' </summary>
    Private Sub IMG_Component_EntranceExits_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_EntranceExits.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_EntranceExits.RowData(GRD_AddLoss_EntranceExits.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the flanges grid.
    ''' </summary>
    Private Sub IMG_Component_Flanges_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_Flanges.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_Flanges.RowData(GRD_AddLoss_Flanges.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the orifices grid.
    ''' </summary>
    Private Sub IMG_Component_Orifices_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_Orifices.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_Orifices.RowData(GRD_AddLoss_Orifices.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the others grid.
    ''' </summary>
    Private Sub IMG_Component_Others_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_Others.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_Others.RowData(GRD_AddLoss_Others.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Same index lookup and message as the bends handler, applied to the valves grid.
    ''' </summary>
    Private Sub IMG_Component_Valves_DoubleClick(sender As Object, e As EventArgs) Handles IMG_Component_Valves.DoubleClick
        Dim AddLossIndex As Integer
        Dim Msg As String = ""

        Dim C As String = CommonStrings.RightX(GRD_AddLoss_Valves.RowData(GRD_AddLoss_Valves.Row), 1)
        Dim CerrorFlag As Boolean = False

        AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)


        If AddLossIndex > 0 Then
            With ComponentData.AddLossMgr.AddLossItem(AddLossIndex)
                Msg = LiteratureText(.Source, .Reference)

            End With
        End If
        If Not String.IsNullOrEmpty(Msg) Then
            Call ShowMessage(Msg, vbOKOnly, vbInformation, Me)
        End If
    End Sub

    ''' <summary>
    ''' Expands every bend row and then runs FilterGrid on the grid. CheckedChanged is raised when
    ''' the option is cleared as well as set, and Checked is not tested, so this also runs when the
    ''' user leaves the option.
    ''' </summary>
    Private Sub OPT_GridShowAll_Bends_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_Bends.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Bends
            ' The loop starts at row 1 and leaves row 0 untouched. Rows counts every row, so the
            ' last index is Rows - 1.
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        ' FilterGrid runs after the expansion, so whatever it applies to the grid is applied again
        ' on top of the fully expanded rows.
        FilterGrid(GRD_AddLoss_Bends)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the check-valve grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_CheckValves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_CheckValves.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_CheckValves
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the entrance and exit grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_EntranceExits_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_EntranceExits.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_EntranceExits
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_EntranceExits)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the flanges grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_Flanges_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_Flanges.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Flanges
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_Flanges)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the orifices grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_Orifices_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_Orifices.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Orifices
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_Orifices)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the others grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_Others_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_Others.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Others
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_Others)
    End Sub

    ''' <summary>
    ''' Same expand-then-filter steps for the valves grid.
    ''' </summary>
    Private Sub OPT_GridShowAll_Valves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridShowAll_Valves.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Valves
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = False
            Next
        End With

        FilterGrid(GRD_AddLoss_Valves)

    End Sub

    ''' <summary>
    ''' All seven collapse-to-used handlers pass the same argument list to CollapseGridToUsed. A
    ''' grid whose layout changes has to keep working with these values, or get its own.
    ''' </summary>
    Private Sub OPT_GridCollapseToUsed_Bends_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_Bends.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_Bends, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_CheckValves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_CheckValves.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_CheckValves, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_EntranceExits_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_EntranceExits.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_EntranceExits, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_Flanges_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_Flanges.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_Flanges, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_Orifices_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_Orifices.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_Orifices, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_Others_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_Others.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_Others, 2, 1, "i", 1, -1)
    End Sub

    Private Sub OPT_GridCollapseToUsed_Valves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseToUsed_Valves.CheckedChanged
        CommonControls.CollapseGridToUsed(GRD_AddLoss_Valves, 2, 1, "i", 1, -1)
    End Sub

    ''' <summary>
    ''' Collapses every row from 1 upward. Unlike the show-all handlers, it does not call FilterGrid
    ''' afterwards.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_Bends_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_Bends.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Bends
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the check-valve grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_CheckValves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_CheckValves.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_CheckValves
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the entrance and exit grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_EntranceExits_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_EntranceExits.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_EntranceExits
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the flanges grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_Flanges_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_Flanges.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Flanges
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the orifices grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_Orifices_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_Orifices.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Orifices
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the others grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_Others_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_Others.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Others
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' Same collapse-all loop for the valves grid.
    ''' </summary>
    Private Sub OPT_GridCollapseAll_Valves_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_GridCollapseAll_Valves.CheckedChanged
        Dim i As Integer
        With GRD_AddLoss_Valves
            For i = 1 To .Rows - 1
                .IsCollapsed(i) = True
            Next
        End With
    End Sub

    ''' <summary>
    ''' After an edit is accepted, the shared AfterEdit routine gets the bends grid and its two
    ''' total labels.
    ''' </summary>
    Private Sub GRD_AddLoss_Bends_AfterEdit(sender As Object, e As RowColEventArgs) Handles GRD_AddLoss_Bends.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_Bends, LBL_TotalK_Bends, LBL_TotalBends)
    End Sub

    ''' <summary>
    ''' Checks the edit text before the bends grid commits it. Setting e.Cancel to True keeps the
    ''' editor open so the user can retype.
    ''' </summary>
    Private Sub GRD_AddLoss_Bends_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_Bends.ValidateEdit
        Dim Msg As String

        With GRD_AddLoss_Bends
            ' Blank input is turned into "0" and accepted, so clearing a cell means a quantity of
            ' zero.
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            ElseIf Not IsNumeric(.EditText) Then
                Msg = "Only real numbers are allowed for the quantity."
                Msg = Msg & " Please enter a new quantity."
                Call ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                e.Cancel = True
                Exit Sub
            ElseIf CommonNumbers.CSingle(.EditText, False, False) < 0 And e.Col = 1 Then
                Msg = "The quantity cannot be negative."
                Msg = Msg & " Please enter a new quantity."
                Call ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                e.Cancel = True
                Exit Sub
            End If
            ' Reached for blank or acceptable input, and explicitly accepts it.
            e.Cancel = False
        End With

    End Sub

    ''' <summary>
    ''' LoadFlag makes this do nothing while ResetFavoritesOnGrid or other loading code is running.
    ''' Otherwise it refilters the bends grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Bend_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Bend.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_Bends)
    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the valves grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Valve_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Valve.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_Valves)
    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the check-valve grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_CheckValve_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_CheckValve.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_CheckValves)
    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the orifices grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Orifice_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Orifice.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_Orifices)

    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the entrance and exit grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Entrance_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Entrance.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_EntranceExits)
    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the others grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Other_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Other.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_Others)
    End Sub

    ''' <summary>
    ''' Same LoadFlag guard and refilter for the flanges grid.
    ''' </summary>
    Private Sub CHK_ShowFavorites_Flange_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_ShowFavorites_Flange.CheckedChanged
        If LoadFlag = True Then Exit Sub
        FilterGrid(GRD_AddLoss_Flanges)
    End Sub

    ''' <summary>
    ''' Asks for confirmation before Write_INI_FittingAndLossesFavorites overwrites the saved
    ''' favorites.
    ''' </summary>
    Private Sub BTN_SetAsDefault_Click(sender As Object, e As EventArgs) Handles BTN_SetAsDefault.Click
        Dim Msg As String
        Dim UserSelection As DialogResult

        Msg = "This will overwrite any current Fitting & Losses favorite setttings."
        Msg = Msg & " Are you sure you want to change the favorites?"
        UserSelection = ShowMessage(Msg, MessageBoxButtons.YesNo, vbExclamation, Me)
        ' Only a No answer cancels. Any other result of the Yes/No dialog goes on to write the
        ' file.
        If UserSelection = vbNo Then
            Exit Sub
        Else
            Call Write_INI_FittingAndLossesFavorites()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the saved favorites and makes every grid show them. The steps run in order: read the
    ''' INI file, copy IsFavorite into the grid check boxes, then filter.
    ''' </summary>
    Private Sub BTN_UserDefault_Click(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click

        ' Read_INI_FittingAndLossesFavorites is called with 0 before any grid is reset, because
        ' ResetFavoritesOnGrid reads IsFavorite from the items this call fills.
        Call Read_INI_FittingAndLossesFavorites(0)
        ResetFavoritesOnGrid(GRD_AddLoss_Bends)
        ResetFavoritesOnGrid(GRD_AddLoss_Valves)
        ResetFavoritesOnGrid(GRD_AddLoss_CheckValves)
        ResetFavoritesOnGrid(GRD_AddLoss_Orifices)
        ResetFavoritesOnGrid(GRD_AddLoss_EntranceExits)
        ResetFavoritesOnGrid(GRD_AddLoss_Others)
        ResetFavoritesOnGrid(GRD_AddLoss_Flanges)

        ' Setting Checked raises CheckedChanged only when the value actually changes. A box that
        ' was already ticked would therefore not refilter its grid.
        CHK_ShowFavorites_Bend.Checked = True
        CHK_ShowFavorites_Valve.Checked = True
        CHK_ShowFavorites_CheckValve.Checked = True
        CHK_ShowFavorites_Orifice.Checked = True
        CHK_ShowFavorites_Entrance.Checked = True
        CHK_ShowFavorites_Other.Checked = True
        CHK_ShowFavorites_Flange.Checked = True

        ' Each handler is called directly so that every grid is filtered even where Checked did
        ' not change. LoadFlag is already False after the resets, so the handlers do run. A grid
        ' whose box did change gets filtered twice.
        CHK_ShowFavorites_Bend_CheckedChanged(CHK_ShowFavorites_Bend, New System.EventArgs)
        CHK_ShowFavorites_Valve_CheckedChanged(CHK_ShowFavorites_Valve, New System.EventArgs)
        CHK_ShowFavorites_CheckValve_CheckedChanged(CHK_ShowFavorites_CheckValve, New System.EventArgs)
        CHK_ShowFavorites_Orifice_CheckedChanged(CHK_ShowFavorites_Orifice, New System.EventArgs)
        CHK_ShowFavorites_Entrance_CheckedChanged(CHK_ShowFavorites_Entrance, New System.EventArgs)
        CHK_ShowFavorites_Other_CheckedChanged(CHK_ShowFavorites_Other, New System.EventArgs)
        CHK_ShowFavorites_Flange_CheckedChanged(CHK_ShowFavorites_Flange, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Copies each item's IsFavorite into the check box in column 3 of its grid row.
    ''' </summary>
    Private Sub ResetFavoritesOnGrid(ByRef LocalGrid As C1FlexGridClassic)
        Dim Row As Integer
        Dim AddLossIndex As Integer


        ' LoadFlag stays True during the loop so that handlers guarded by it ignore the check-box
        ' changes. It is cleared at the end.
        LoadFlag = True
        With LocalGrid
            For Row = 1 To .Rows - 1


                Dim C As String = CommonStrings.RightX(.RowData(Row), 1)
                Dim CerrorFlag As Boolean = False

                AddLossIndex = CommonNumbers.CInteger(C, CerrorFlag)

                ' Rows whose index is not above zero, or whose column 3 has no check box, are left
                ' alone. Only rows that already have a check box get one set.
                If AddLossIndex > 0 And Not LocalGrid.Cell(CellPropertySettings.flexcpChecked, Row, 3) = CellCheckedSettings.flexNoCheckbox Then
                    If ComponentData.AddLossMgr.AddLossItem(AddLossIndex).IsFavorite Then
                        LocalGrid.Cell(CellPropertySettings.flexcpChecked, Row, 3) = CellCheckedSettings.flexChecked
                    Else
                        LocalGrid.Cell(CellPropertySettings.flexcpChecked, Row, 3) = CellCheckedSettings.flexUnchecked
                    End If

                End If
            Next
        End With

        LoadFlag = False
    End Sub

    ''' <summary>
    ''' Keeps the quantity editor and delete button in step with the selected loss. Nothing happens
    ''' while LoadFlag is set.
    ''' </summary>
    Private Sub LST_PipeLosses_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_PipeLosses.SelectedIndexChanged
        If LoadFlag Then Exit Sub

        ' SelectedIndex is -1 when nothing is selected. In that case the editor is disabled and
        ' emptied so no stale quantity stays visible.
        If LST_PipeLosses.SelectedIndex < 0 Then
            TXT_EditQuant.Enabled = False
            LBL_EditQuant.Enabled = False
            TXT_EditQuant.Text = ""
            BTN_DeleteLoss.Enabled = False
        Else
            TXT_EditQuant.Enabled = True
            LBL_EditQuant.Enabled = True
            ' GetQuantity reads the quantity from the selected list entry to fill the edit box.
            TXT_EditQuant.Text = (GetQuantity(LST_PipeLosses, LST_PipeLosses.SelectedIndex))
            BTN_DeleteLoss.Enabled = True
        End If


    End Sub
    Private Sub TAB_Losses_Click(sender As Object, e As EventArgs) Handles TAB_Losses.Click

    End Sub


    ''' <summary>
    ''' Scrolls the bends grid by five rows per wheel event, whatever the size of e.Delta. A
    ''' positive Delta moves toward the top, so TopRow 10 becomes 5. A negative Delta moves down
    ''' only while BottomRow is below Rows.
    ''' </summary>
    Private Sub GRD_AddLoss_Bends_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_AddLoss_Bends.MouseWheel
        With GRD_AddLoss_Bends
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 5
            End If
        End With
    End Sub

End Class
