' Event handlers for the pipe-fitting loss form, each handing the user's action to shared helpers
' on the same form. Each category grid edit passes through three steps. BeforeEdit asks
' AddLoss_Grids_BeforeEdit whether the row may be edited and allows only columns 1 and 3.
' ValidateEdit rejects non-numeric or negative quantity text. AfterEdit passes the grid and its
' two total labels to AddLoss_Grids_AfterEdit. The area-change list, its quantity box and the
' delete button keep the list total current through CalcTotalKInList with slot 0 of mvarTotalCatK
' and mvarCatCount, while the checkbox and option handlers return at once whenever LoadFlag is
' True.
Imports C1.Win.C1FlexGrid
Imports DevExpress.Spreadsheet
Imports EGIS.ShapeFileLib
Partial Friend Class PipeFittingLoss_Form
    Inherits Form

    ''' <summary>
    ''' Reapplies FilterGrid to the flange grid each time the user-entry checkbox changes state, so
    ''' the rows shown follow the checkbox.
    ''' </summary>
    Private Sub CHK_Flange_User_CheckStateChanged(sender As Object, e As EventArgs) Handles CHK_Flange_User.CheckStateChanged

        ' Skipped while LoadFlag is True, so state changes made under that flag do not refilter
        ' the grid.
        If LoadFlag = True Then Exit Sub

        FilterGrid(GRD_AddLoss_Flanges)

    End Sub

    ''' <summary>
    ''' Adding an area-change entry is left wholly to AddAreaChange; this handler does nothing else.
    ''' </summary>
    Private Sub BTN_AddLoss_Click(sender As Object, e As EventArgs) Handles BTN_AddLoss.Click

        AddAreaChange()

    End Sub

    ''' <summary>
    ''' Removes the selected area-change entry and moves the selection to a neighbour. With three
    ''' entries and index 2 selected, the count drops to 2, so 2 &gt; 1 and the selection moves to
    ''' index 1. With index 0 selected, index 0 stays selected and now holds the former second
    ''' entry. When the last entry goes, the quantity controls are cleared and disabled.
    ''' </summary>
    Private Sub BTN_DeleteLoss_Click(sender As Object, e As EventArgs) Handles BTN_DeleteLoss.Click

        Dim Index As Integer
        ' Any exception raised while removing or reselecting is caught and ignored, so the total
        ' at the end is recalculated in every case.
        Try
            ' The index is saved before removal because RemoveAt shifts every later entry down
            ' one, so the same index then names the entry that followed.
            Index = LST_PipeLosses.SelectedIndex
            LST_PipeLosses.RENVEVIAList.RemoveAt(LST_PipeLosses.SelectedIndex)
            If Index <= LST_PipeLosses.RENVEVIAList.Count - 1 Then
                LST_PipeLosses.SelectedIndex = Index
            Else
                If LST_PipeLosses.RENVEVIAList.Count > 0 Then
                    LST_PipeLosses.SelectedIndex = LST_PipeLosses.RENVEVIAList.Count - 1
                Else
                    ' Turning the delete button off also changes the quantity box rule:
                    ' TXT_EditQuant_TextChanged reads this flag and blanks values below 1 instead
                    ' of raising them to 1.
                    BTN_DeleteLoss.Enabled = False
                    TXT_EditQuant.Text = ""
                    TXT_EditQuant.Enabled = False
                    LBL_EditQuant.Enabled = False
                End If
            End If
        Catch ex As Exception
        End Try
        ' Slot 0 of mvarTotalCatK and mvarCatCount is the one this file uses for the area-change
        ' list; other categories show their totals through the grid helpers.
        CalcTotalKInList(LST_PipeLosses, LBL_TotalK_AreaChanges, mvarTotalCatK(0), mvarCatCount(0))
    End Sub

    ''' <summary>
    ''' Forces the quantity text to a whole number from 1 to 99, or to empty when the list has no
    ''' entries, then applies it to the selected entries. Each assignment to Text inside this
    ''' handler raises TextChanged again whenever the text really changes, so the handler settles
    ''' once the text is stable. For example, "150" passes the lower checks and is then capped to
    ''' "99", which raises one more pass that leaves it unchanged.
    ''' </summary>
    Private Sub TXT_EditQuant_TextChanged(sender As Object, e As EventArgs) Handles TXT_EditQuant.TextChanged
        ' In EXE_Mode a failing conversion below moves on to the next statement instead of raising
        ' an error.
        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ' BTN_DeleteLoss.Enabled serves here as the sign that the list still has entries. With
        ' entries, "0" becomes "1"; without entries, it becomes empty.
        If CInteger(TXT_EditQuant.Text) < 1 And BTN_DeleteLoss.Enabled = False Then
            TXT_EditQuant.Text = ""
        Else
            If CInteger(TXT_EditQuant.Text) < 1 And BTN_DeleteLoss.Enabled = True Then
                TXT_EditQuant.Text = "1"
            Else
                TXT_EditQuant.Text = ToSTR(CInteger(TXT_EditQuant.Text))
            End If
        End If

        ' The upper cap is applied after the lower bound, so a numeric result always ends between
        ' 1 and 99.
        If CInteger(TXT_EditQuant.Text) > 99 Then TXT_EditQuant.Text = "99"

        ' Nothing is changed or recounted unless an entry is selected; ChngQuantity receives the
        ' already normalised text.
        If LST_PipeLosses.SelectedItems.Count > 0 Then
            ChngQuantity(LST_PipeLosses, TXT_EditQuant.Text)
            CalcTotalKInList(LST_PipeLosses, LBL_TotalK_AreaChanges, mvarTotalCatK(0), mvarCatCount(0))
        End If

    End Sub
    ''' <summary>
    ''' A double-click adds one to the quantity by rewriting the text, so the TextChanged rules
    ''' apply: "98" becomes "99", and "99" becomes "100", which is capped back to "99".
    ''' </summary>
    Private Sub LST_PipeLosses_DoubleClick(sender As Object, e As EventArgs) Handles LST_PipeLosses.DoubleClick
        TXT_EditQuant.Text = ToSTR(CInteger(TXT_EditQuant.Text) + 1)
    End Sub
    ''' <summary>
    ''' Each AfterEdit handler passes its grid together with that category's total-K label and
    ''' item-total label to AddLoss_Grids_AfterEdit, which keeps the totals per category.
    ''' </summary>
    Private Sub GRD_AddLoss_CheckValves_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_CheckValves.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_CheckValves, LBL_TotalK_CheckValves, LBL_TotalCheckValves)
    End Sub
    ''' <summary>
    ''' Same pattern for the entrance and exit grid and its two labels.
    ''' </summary>
    Private Sub GRD_AddLoss_EntranceExits_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_EntranceExits.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_EntranceExits, LBL_TotalK_EntranceExits, LBL_TotalEntExit)
    End Sub
    ''' <summary>
    ''' Same pattern for the flange grid and its two labels.
    ''' </summary>
    Private Sub GRD_AddLoss_Flanges_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Flanges.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_Flanges, LBL_TotalK_Flanges, LBL_TotalFlanges)
    End Sub
    ''' <summary>
    ''' Same pattern for the orifice grid and its two labels.
    ''' </summary>
    Private Sub GRD_AddLoss_Orifices_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Orifices.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_Orifices, LBL_TotalK_Orifices, LBL_TotalOrifices)
    End Sub
    ''' <summary>
    ''' Same pattern for the grid of other losses and its two labels.
    ''' </summary>
    Private Sub GRD_AddLoss_Others_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Others.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_Others, LBL_TotalK_Others, LBL_TotalOthers)
    End Sub
    ''' <summary>
    ''' Same pattern for the valve grid and its two labels.
    ''' </summary>
    Private Sub GRD_AddLoss_Valves_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Valves.AfterEdit
        AddLoss_Grids_AfterEdit(GRD_AddLoss_Valves, LBL_TotalK_Valves, LBL_TotalValves)
    End Sub
    Private Sub GRD_AddLoss_Bends_BackColorChanged(sender As Object, e As EventArgs) Handles GRD_AddLoss_Bends.BackColorChanged

    End Sub
    ''' <summary>
    ''' Decides whether a cell edit may start. The helper receives the grid, its item-loss label, K
    ''' label and component picture, and returns the result through Valid.
    ''' </summary>
    Private Sub GRD_AddLoss_Bends_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Bends.BeforeEdit

        ' Valid starts False and is read only after the helper call, so an edit can go ahead only
        ' if AddLoss_Grids_BeforeEdit sets it to True.
        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_Bends, LBL_ItemLoss_Bends, LBL_LossK_Bends, IMG_Component_Bends, Valid)

        With GRD_AddLoss_Bends
            If Valid = False Then
                e.Cancel = True
            Else
                ' Columns 1 and 3 leave e.Cancel untouched so their edit proceeds. Any other
                ' column is cancelled: a click in column 2 of a valid row does not open an editor.
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule as the bends grid: the edit goes ahead only for a row the helper marks valid, and
    ''' only in column 1 or 3.
    ''' </summary>
    Private Sub GRD_AddLoss_CheckValves_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_CheckValves.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_CheckValves, LBL_ItemLoss_CheckValves, LBL_LossK_CheckValves, IMG_Component_CheckValves, Valid)

        With GRD_AddLoss_CheckValves
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule for entrances and exits: Valid comes from the helper, then only columns 1 and 3
    ''' may be edited.
    ''' </summary>
    Private Sub GRD_AddLoss_EntranceExits_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_EntranceExits.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_EntranceExits, LBL_ItemLoss_EntranceExits, LBL_LossK_EntranceExits, IMG_Component_EntranceExits, Valid)

        With GRD_AddLoss_EntranceExits
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule for flanges, using the flange labels and picture.
    ''' </summary>
    Private Sub GRD_AddLoss_Flanges_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Flanges.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_Flanges, LBL_ItemLoss_Flanges, LBL_LossK_Flanges, IMG_Component_Flanges, Valid)

        With GRD_AddLoss_Flanges
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule for orifices, using the orifice labels and picture.
    ''' </summary>
    Private Sub GRD_AddLoss_Orifices_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Orifices.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_Orifices, LBL_ItemLoss_Orifices, LBL_LossK_Orifices, IMG_Component_Orifices, Valid)

        With GRD_AddLoss_Orifices
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule for the other losses, using their labels and picture.
    ''' </summary>
    Private Sub GRD_AddLoss_Others_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Others.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_Others, LBL_ItemLoss_Others, LBL_LossK_Others, IMG_Component_Others, Valid)

        With GRD_AddLoss_Others
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same rule for valves, using the valve labels and picture.
    ''' </summary>
    Private Sub GRD_AddLoss_Valves_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_AddLoss_Valves.BeforeEdit

        Dim Valid As Boolean

        AddLoss_Grids_BeforeEdit(GRD_AddLoss_Valves, LBL_ItemLoss_Valves, LBL_LossK_Valves, IMG_Component_Valves, Valid)

        With GRD_AddLoss_Valves
            If Valid = False Then
                e.Cancel = True
            Else
                If e.Col = 1 Then
                Else
                    If e.Col = 3 Then
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Checks the typed text before the grid accepts it. Empty text is replaced by "0" and
    ''' accepted. Text that is not numeric is rejected in any column. A negative number is rejected
    ''' only in column 1, so "-2" is refused in column 1 but accepted in column 3.
    ''' </summary>
    Private Sub GRD_AddLoss_CheckValves_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_CheckValves.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_CheckValves
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    ' Cancelling keeps the rejected text from being committed, so the value stays
                    ' in edit and the user can correct it after the message.
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
            ' Reached only after every check has passed, including the case where empty text was
            ' turned into "0".
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same checks for the entrance and exit grid: empty becomes "0", non-numeric is refused, and a
    ''' negative number is refused only in column 1.
    ''' </summary>
    Private Sub GRD_AddLoss_EntranceExits_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_EntranceExits.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_EntranceExits
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same checks for the flange grid.
    ''' </summary>
    Private Sub GRD_AddLoss_Flanges_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_Flanges.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_Flanges
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same checks for the orifice grid.
    ''' </summary>
    Private Sub GRD_AddLoss_Orifices_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_Orifices.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_Orifices
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same checks for the grid of other losses.
    ''' </summary>
    Private Sub GRD_AddLoss_Others_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_Others.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_Others
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same checks for the valve grid.
    ''' </summary>
    Private Sub GRD_AddLoss_Valves_ValidateEdit(sender As Object, e As ValidateEditEventArgs) Handles GRD_AddLoss_Valves.ValidateEdit
        Dim Msg As String
        With GRD_AddLoss_Valves
            If String.IsNullOrEmpty(.EditText) = True Then
                .EditText = "0"
            Else
                If IsNumeric(.EditText) = False Then
                    Msg = "Only real numbers are allowed for the quantity."
                    Msg = Msg & " Please enter a new quantity."
                    ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                    e.Cancel = True
                    Exit Sub
                Else
                    If CSingle(.EditText) < 0 And e.Col = 1 Then
                        Msg = "The quantity cannot be negative."
                        Msg = Msg & " Please enter a new quantity."
                        ShowMessage(Msg, vbOKOnly, vbExclamation, Me)
                        e.Cancel = True
                        Exit Sub
                    End If

                End If
            End If
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Abrupt shape takes no angle, so the angle header and combo are disabled before CurrentAC_K
    ''' recomputes the loss from the remaining inputs.
    ''' </summary>
    Private Sub OPT_Shape_Abrupt_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Shape_Abrupt.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            .LBL_AreaChangeSource.Text = "Source: Idelchik"

            .LBL_AreaChangeAngleHeader.Enabled = False
            .CMB_AreaChangeAngle.Enabled = False
            ' BindStart is followed directly by BindEnd with no items added between them.
            .CMB_AreaChangeAngle.BindStart()
            .CMB_AreaChangeAngle.BindEnd()

            .CurrentAC_K()

        End With

    End Sub
    ''' <summary>
    ''' Conical shape needs an angle, so the combo is enabled and LoadACAngles fills it before
    ''' CurrentAC_K runs; the K calculation therefore sees the angle choices.
    ''' </summary>
    Private Sub OPT_Shape_Conical_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Shape_Conical.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            .LBL_AreaChangeSource.Text = "Source: Crane"

            .LBL_AreaChangeAngleHeader.Enabled = True
            .CMB_AreaChangeAngle.Enabled = True
            .LoadACAngles()

            .CurrentAC_K()

        End With

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the option being cleared and for the one being set. The
    ''' Checked test lets only the newly chosen type act, so each switch does its work once.
    ''' </summary>
    Private Sub OPT_AreaChangeType_Cont_to_SmallArea_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AreaChangeType_Cont_to_SmallArea.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            If .OPT_AreaChangeType_Cont_to_SmallArea.Checked = False Then Exit Sub

            ' The current ratio text is saved before LoadACAreaRatio rebuilds the list, so the
            ' same ratio can be selected again in the new list.
            Dim ACR As String = .CMB_AreaChangeAreaRatio.Text

            .LoadACAreaRatio()

            If String.IsNullOrEmpty(ACR) = False Then
                With .CMB_AreaChangeAreaRatio
                    .SelectedIndex = Find_ComboBox_ListIndex(CMB_AreaChangeAreaRatio, ACR)
                    ' If the earlier ratio is not in the new list, this type falls back to the
                    ' last entry; the two types at 474 and 499 fall back to the first entry
                    ' instead.
                    If .SelectedIndex < 0 Then .SelectedIndex = .RENVEVIAList.Count - 1
                End With
            Else
                ' CurrentAC_K is called directly only when no ratio had been chosen; after a
                ' restore, no call to it is made here.
                .CurrentAC_K()
            End If

            ' Each area-change type passes its own first argument to ChangeImage: 0 here, then 1,
            ' 2 and 3 for the next three handlers, always with 0 as the second argument.
            Call .ChangeImage(0, 0)

        End With

    End Sub
    ''' <summary>
    ''' Same flow as contraction to the smaller area: save the ratio, reload the list, restore it or
    ''' fall back to the last entry, then show image 1.
    ''' </summary>
    Private Sub OPT_AreaChangeType_Exp_to_PipeArea_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AreaChangeType_Exp_to_PipeArea.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            If .OPT_AreaChangeType_Exp_to_PipeArea.Checked = False Then Exit Sub

            Dim ACR As String = .CMB_AreaChangeAreaRatio.Text

            .LoadACAreaRatio()

            If String.IsNullOrEmpty(ACR) = False Then
                With .CMB_AreaChangeAreaRatio
                    .SelectedIndex = Find_ComboBox_ListIndex(CMB_AreaChangeAreaRatio, ACR)
                    If .SelectedIndex < 0 Then .SelectedIndex = .RENVEVIAList.Count - 1
                End With
            Else
                .CurrentAC_K()
            End If

            Call .ChangeImage(1, 0)

        End With

    End Sub
    ''' <summary>
    ''' Same flow, but an unmatched ratio falls back to index 0 before image 2 is shown.
    ''' </summary>
    Private Sub OPT_AreaChangeType_Cont_to_PipeArea_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AreaChangeType_Cont_to_PipeArea.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            If .OPT_AreaChangeType_Cont_to_PipeArea.Checked = False Then Exit Sub

            Dim ACR As String = .CMB_AreaChangeAreaRatio.Text

            .LoadACAreaRatio()

            If String.IsNullOrEmpty(ACR) = False Then
                With .CMB_AreaChangeAreaRatio
                    .SelectedIndex = Find_ComboBox_ListIndex(CMB_AreaChangeAreaRatio, ACR)
                    If .SelectedIndex < 0 Then .SelectedIndex = 0
                End With
            Else
                .CurrentAC_K()
            End If
            Call .ChangeImage(2, 0)

        End With

    End Sub
    ''' <summary>
    ''' Same flow as the previous handler: an unmatched ratio falls back to index 0, and image 3 is
    ''' shown.
    ''' </summary>
    Private Sub OPT_AreaChangeType_Exp_to_LargerArea_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AreaChangeType_Exp_to_LargerArea.CheckedChanged

        If LoadFlag = True Then Exit Sub

        With Me

            If .OPT_AreaChangeType_Exp_to_LargerArea.Checked = False Then Exit Sub

            Dim ACR As String = .CMB_AreaChangeAreaRatio.Text

            .LoadACAreaRatio()

            If String.IsNullOrEmpty(ACR) = False Then
                With .CMB_AreaChangeAreaRatio
                    .SelectedIndex = Find_ComboBox_ListIndex(CMB_AreaChangeAreaRatio, ACR)
                    If .SelectedIndex < 0 Then .SelectedIndex = 0
                End With
            Else
                .CurrentAC_K()
            End If

            Call .ChangeImage(3, 0)

        End With

    End Sub

End Class
