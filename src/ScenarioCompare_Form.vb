''' <summary>
''' Hosts the scenario comparison in two states: a selection layout built around
''' AncestralDataSelect, and a grid layout built around AncestralDataView. On load it resets
''' per-scenario done flags and restores three toggles from GeneralPref. It then either stays on
''' selection or runs the Compare handler at once. Compare validates the selection, compiles the
''' selection collections, initializes the view and switches to a resizable grid layout; Return to
''' Select reverses that layout. The two visibility toggles map to one of four
''' DifferenceVisibilityEnum values stored on the select control, and Close writes the toggle states
''' back to GeneralPref and the INI file.
''' </summary>
Public Class ScenarioCompare_Form

    ''' <summary>
    ''' True while Compare rebuilds the layout, so the Resize handler does not overwrite the view
    ''' size that Compare sets from the new form size.
    ''' </summary>
    Private LoadFlag As Boolean = False
    ''' <summary>
    ''' True only while the comparison grid is shown; the toggle handlers reload or recolor the grid
    ''' only in that state.
    ''' </summary>
    Private ViewIsShowing As Boolean = False
    ''' <summary>
    ''' Set at the start of closing so that the toggle changes made by GetDifferenceVisibilityMode
    ''' do not trigger grid reloads.
    ''' </summary>
    Private Closing As Boolean = False

    'In cases where we're coming directly from Run Scenarios, we'd like to click Compare automatically.
    Private AdjustControlsOnCompareClick As Boolean = False

    'In cases where we're toggling one and need to adjust the other.
    Private SuppressToggleEvent As Boolean = False

#Region "Form Level Events"

    ''' <summary>
    ''' Requires at least two scenarios, at least one pipe, junction or general property, and a
    ''' positive parameter total before building the grid with the select control's current
    ''' visibility mode.
    ''' </summary>
    Private Sub BTN_Compare_Click(sender As Object, e As EventArgs) Handles BTN_Compare.Click

        If AncestralDataSelect.NumScenariosSelectedInTree(Nothing) < 2 Then
            ShowMessage("At least two scenarios must be selected from the tree in order to compare", MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
            Exit Sub
        End If

        LoadFlag = True

        ' The object check passes if any one of the three counts is nonzero, so general properties
        ' alone are enough.
        With AncestralDataSelect

            'Get our item and param lists
            .CompileAncestralDataSelectionCollections()

            'If no objects or properties have been selected error
            If .PipesToShow.Count = 0 And .JctsToShow.Count = 0 And NumGeneralPropertiesChosen(.GeneralParametersToShow) = 0 Then
                ShowMessage("At least one pipe or junction or general property must be selected to compare scenarios.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            ' This is a separate check because chosen objects with no chosen parameters would
            ' still get past the first test.
            If .NumTotalParamsChosen <= 0 Then
                ShowMessage("At least one pipe property, junction property, or general property must be selected to compare scenarios.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                Exit Sub
            End If

            ' The wait cursor and status label stay up through the grid build and are cleared at
            ' the end of this method.
            Cursor = Cursors.WaitCursor
            LBL_Status.Visible = True
            .Visible = False
            ' The last argument is False here but True in the Load handler's initializations.
            AncestralDataView.Initialize(.ScenariosToCompare, .PipeParametersToShow, .JctParametersToShow, .GeneralParametersToShow, .PipesToShow, .JctsToShow, .DifferenceVisibilityMode, .IsAncestorTypeComparison, False)

        End With

        ' The form is sized from the view plus margins of 15 and 85. Resize still enforces the
        ' 1024 minimum width, but LoadFlag stops it from resizing the view back.
        Size = New Size(AncestralDataView.Size.Width + 15, AncestralDataView.Height + 85)

        If AdjustControlsOnCompareClick = True Then
            AdjustControlsOnCompareClick = False
        End If

        AncestralDataView.Location = New Point(0, 0)
        AncestralDataView.Visible = True
        BTN_Compare.Visible = False
        BTN_ReturnToSelect.Visible = True
        BTN_CopyGrid.Visible = True
        PNL_Key.Visible = True

        ViewIsShowing = True

        FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        SizeGripStyle = Windows.Forms.SizeGripStyle.Show
        MaximizeBox = True

        ' The color panel sits 10 pixels right of the key panel in grid layout; Return to Select
        ' moves it back to x = 8.
        PNL_ShowColors.Left = PNL_Key.Left + PNL_Key.Width + 10
        LoadFlag = False

        Text = "Scenario Comparison - Comparison Grid"
        Icon = IconFromBitmap(My.Resources.aft_16x16_Compare)
        ShowIcon = True
        ControlBox = True

        Cursor = Cursors.Default

        LBL_Status.Visible = False

    End Sub

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Close.Click

        Closing = True
        ' Syncs the toggles from the mode the view actually used so that the saved preferences
        ' match the last grid shown.
        GetDifferenceVisibilityMode()

        ComponentData.GeneralPref.ScenCompareShowAllObjs = TOG_ShowNoDiffRows.IsOn
        ComponentData.GeneralPref.ScenCompareShowAllParams = TOG_ShowCongruent.IsOn
        ComponentData.GeneralPref.ScenCompareColorDifferences = TOG_ShowColors.IsOn

        Write_INI_GeneralPref()

        Close()

    End Sub

    ''' <summary>
    ''' Restores the fixed 1024x632 selection layout and parks the hidden view 25 pixels to the
    ''' right of the select control.
    ''' </summary>
    Private Sub BTN_ReturnToSelect_Click(sender As Object, e As EventArgs) Handles BTN_ReturnToSelect.Click

        BTN_ReturnToSelect.Visible = False

        Size = New Size(1024, 632)
        AncestralDataView.Visible = False
        AncestralDataView.Left = AncestralDataSelect.Right + 25
        AncestralDataSelect.Visible = True
        BTN_Compare.Visible = True

        BTN_ShowColors.Visible = False
        BTN_UnshowColors.Visible = False

        BTN_CopyGrid.Visible = False
        PNL_Key.Visible = False

        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        SizeGripStyle = Windows.Forms.SizeGripStyle.Hide
        ' The form is un-maximized so the fixed border and the 1024x632 size take effect.
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        End If

        PNL_ShowColors.Left = 8

        ' Copies the view's last mode back onto the toggles and the select control, so the next
        ' Compare starts from it.
        GetDifferenceVisibilityMode()
        AncestralDataSelect.CollapseToSelectedNodes(Nothing)

        ViewIsShowing = False

        Text = "Scenario Comparison - Selection"
        Icon = IconFromBitmap(My.Resources.aft_16x16_CompareEdit)
        ShowIcon = True
        ControlBox = True
        MaximizeBox = False

    End Sub

    Private Sub BTN_ShowColors_Click(sender As Object, e As EventArgs) Handles BTN_ShowColors.Click

        AncestralDataView.ColorRows()
        BTN_ShowColors.Visible = False
        BTN_UnshowColors.Visible = True
        AncestralDataView.Refresh()

    End Sub

    Private Sub BTN_UnshowColors_Click(sender As Object, e As EventArgs) Handles BTN_UnshowColors.Click

        AncestralDataView.UnColorRows()
        BTN_ShowColors.Visible = True
        BTN_UnshowColors.Visible = False
        AncestralDataView.Refresh()

    End Sub

    Private Sub AncestralData_Load(sender As Object, e As EventArgs) Handles Me.Load

        If ComponentData.GeneralPref.EnterToCloseForm Then
            AcceptButton = BTN_Close
        Else
            AcceptButton = Nothing
        End If

        SetFonts(Me)

        'Clear our data flags so we start out fresh.
        Dim saveFlag As ModelSaveFlagEnum = ModelSavedFlag
        ComponentData.ScenarioMgr.UpdateCurrentScenario(False, True, False)
        ComponentData.ScenarioMgr.ClearScenarioPipeJctTotalDoneFlags()
        ComponentData.ScenarioMgr.ClearScenarioUDTsDoneFlags()
        ModelSavedFlag = saveFlag

        ' ViewIsShowing is still False, so any toggle handlers triggered here only update the
        ' select control's mode.
        TOG_ShowNoDiffRows.IsOn = ComponentData.GeneralPref.ScenCompareShowAllObjs
        TOG_ShowCongruent.IsOn = ComponentData.GeneralPref.ScenCompareShowAllParams
        TOG_ShowColors.IsOn = ComponentData.GeneralPref.ScenCompareColorDifferences

        Text = "Scenario Comparison - Selection"
        Icon = IconFromBitmap(My.Resources.aft_16x16_CompareEdit)
        ShowIcon = True
        ControlBox = True

        With AncestralDataSelect
            'If we are in a comparison mode that doesn't include selections, don't show the selection dialog.
            If .ScenarioComparisonMode = ScenarioCompareSelect_UC.ScenarioCompareMode.compareModeCustom Then
                AncestralDataView.Initialize(.ScenariosToCompare, .PipeParametersToShow, .JctParametersToShow, .GeneralParametersToShow, .PipesToShow, .JctsToShow, ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj, .IsAncestorTypeComparison, True)
                AdjustControlsOnCompareClick = True
            Else
                .CompileAncestralDataSelectionCollections()
                AncestralDataView.Initialize(.ScenariosToCompare, .PipeParametersToShow, .JctParametersToShow, .GeneralParametersToShow, .PipesToShow, .JctsToShow, ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj, .IsAncestorTypeComparison, True)
                ' If validation in Compare fails, its message is shown and the form remains in the
                ' selection layout.
                BTN_Compare_Click(Nothing, Nothing)
            End If
        End With

        ' These are pale legend colors: green for congruent items and parameters, yellow for ones
        ' that differ.
        Dim CongruentLite As Color = ControlPaint.LightLight(ControlPaint.Light(Color.LightGreen))
        Dim IncongruentLite As Color = ControlPaint.LightLight(ControlPaint.LightLight(Color.Yellow))

        LBL_ItemCongruent.BackColor = CongruentLite
        LBL_ItemIncongruent.BackColor = IncongruentLite
        LBL_ParamCongruent.BackColor = CongruentLite
        LBL_ParamIncongruent.BackColor = IncongruentLite

    End Sub

    ''' <summary>
    ''' The 1024 minimum width is enforced even during Compare; only the grid resize is skipped
    ''' then. For example, a 1200x800 form gives a 1185x710 view.
    ''' </summary>
    Private Sub AncestralData_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.Size.Width < 1024 Then
            Me.Size = New Size(1024, Me.Height)
        End If
        If LoadFlag Then Exit Sub

        AncestralDataView.Size = New Size(Size.Width - 15, Size.Height - 90)
        AncestralDataView.ResizeGrid()

    End Sub

    ''' <summary>
    ''' Recomputes the mode from both toggles and rebuilds the visible grid with the current color
    ''' setting.
    ''' </summary>
    Private Sub TOG_OnlyDifferences_Toggled(sender As Object, e As EventArgs) Handles TOG_ShowCongruent.Toggled
        SetDifferenceVisibilityMode()
        If ViewIsShowing And Not Closing Then
            Cursor = Cursors.WaitCursor
            AncestralDataView.ReloadGrid(AncestralDataSelect.DifferenceVisibilityMode, TOG_ShowColors.IsOn)
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' SuppressToggleEvent lets code change this toggle without recomputing the mode or reloading.
    ''' </summary>
    Private Sub TOG_ShowWhenNoDiff_Toggled(sender As Object, e As EventArgs) Handles TOG_ShowNoDiffRows.Toggled
        If SuppressToggleEvent Then Exit Sub

        SetDifferenceVisibilityMode()
        If ViewIsShowing And Not Closing Then
            Cursor = Cursors.WaitCursor
            AncestralDataView.ReloadGrid(AncestralDataSelect.DifferenceVisibilityMode, TOG_ShowColors.IsOn)
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' TOG_ShowCongruent chooses all parameters or only differing ones. TOG_ShowNoDiffRows chooses
    ''' all objects or only objects with differences. That gives four combinations, one for each
    ''' enum value.
    ''' </summary>
    Private Sub SetDifferenceVisibilityMode()

        If TOG_ShowCongruent.IsOn Then
            If TOG_ShowNoDiffRows.IsOn Then
                AncestralDataSelect.DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
            Else
                AncestralDataSelect.DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
            End If
        Else
            If TOG_ShowNoDiffRows.IsOn Then
                AncestralDataSelect.DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
            Else
                AncestralDataSelect.DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
            End If
        End If

    End Sub

    ''' <summary>
    ''' This is the reverse mapping of SetDifferenceVisibilityMode. A mode matching no case leaves
    ''' the toggles as they are, and the result is then written back to the select control.
    ''' </summary>
    Private Sub GetDifferenceVisibilityMode()

        Select Case AncestralDataView.DifferenceVisibilityMode
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
                TOG_ShowCongruent.IsOn = True
                TOG_ShowNoDiffRows.IsOn = True
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
                TOG_ShowCongruent.IsOn = True
                TOG_ShowNoDiffRows.IsOn = False
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
                TOG_ShowCongruent.IsOn = False
                TOG_ShowNoDiffRows.IsOn = True
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
                TOG_ShowCongruent.IsOn = False
                TOG_ShowNoDiffRows.IsOn = False

        End Select

        SetDifferenceVisibilityMode()

    End Sub


#End Region

#Region "Utilis"

    Private Sub BTN_FitToScreen_Click(sender As Object, e As EventArgs) Handles BTN_FitToScreen.Click


    End Sub

    ''' <summary>
    ''' Copies the grid's contents through the view's own clipboard routine.
    ''' </summary>
    Private Sub BTN_CopyGrid_Click(sender As Object, e As EventArgs) Handles BTN_CopyGrid.Click

        AncestralDataView.CopyGridToClipboard()

    End Sub

    Private Sub BTN_PrintGrid_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' ShowColors is stored even when no grid is showing, so a later build or reload can apply it.
    ''' The rows are only recolored while the grid is visible.
    ''' </summary>
    Private Sub TOG_ShowColors_Toggled(sender As Object, e As EventArgs) Handles TOG_ShowColors.Toggled

        If TOG_ShowColors.IsOn Then
            AncestralDataView.ShowColors = True
            If ViewIsShowing And Not Closing Then
                AncestralDataView.ColorRows()
            End If
        Else
            AncestralDataView.ShowColors = False
            If ViewIsShowing And Not Closing Then
                AncestralDataView.UnColorRows()
            End If
        End If

        AncestralDataView.Refresh()

    End Sub

    ''' <summary>
    ''' Sums the list lengths across all header entries; an empty dictionary gives 0. Compare checks
    ''' the result against 0.
    ''' </summary>
    Private Function NumGeneralPropertiesChosen(GeneralPropertiesToCompare As Dictionary(Of ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, List(Of Integer))) As Object
        Dim count As Integer = 0
        For Each LI In GeneralPropertiesToCompare.Values
            count += LI.Count
        Next
        Return count
    End Function

    ''' <summary>
    ''' Opens the help entry registered for the scenario comparison tool.
    ''' </summary>
    Private Sub BTN_Help_Click(sender As Object, e As EventArgs) Handles BTN_Help.Click

        HelpLinks(HelpEnum.Scenario_Comparison_Tool).OpenHelpFile()

    End Sub

    ''' <summary>
    ''' Writes status text to both the local label and the main window. DoEvents lets the label
    ''' repaint while long work runs on the UI thread.
    ''' </summary>
    Friend Sub UpdateComparisonStatus(StatusString As String)

        LBL_Status.Text = StatusString
        FORMMDI.displayStatus(StatusString)
        Application.DoEvents()

    End Sub

#End Region

End Class
