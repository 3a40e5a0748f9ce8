' Event handlers and helpers for the relief valve junction's specification window. They switch the
' loss model, base area, remote sensing and profile controls, and edit and check the rate limit
' grid. They also keep the design alert check list in step with the current junction in
' JctObj(CurrentJctIndex), and load data from the custom library or from another junction.
' LoadFlag keeps handlers from acting while the form fills itself, and HighlightOn makes handlers
' call ToggleHighlightTwice after controls change. In the rate grid, data starts at row 2: column
' 0 is a From % copied from the row above, column 1 is the To %, column 2 holds closing rates and
' column 3 opening rates.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Arrow.Enums

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization
    Implements iFillingDraining

    ''' <summary>
    ''' Fills a pipe combo in increasing pipe-number order, storing each pipe's PipeObj index as the
    ''' item value. Numbers are gathered into slots 1..MaxPipeIndex (slot 0 unused), sorted, then
    ''' mapped back to indices through PipeIndexFromTag. Example: pipes numbered 7, 3 and 12 at
    ''' indices 1, 2 and 3 are listed as 3, 7, 12 with values 2, 1, 3.
    ''' </summary>
    Private Sub LoadPipeListCombo(ByRef PipeCombo As RENVEVIAComboBox)

        'Load possible pipe numbers at goes at the end of this junction
        Dim ArrayOfPipeNumbers(MaxPipeIndex) As Integer
        ' Stays zero when there are no pipes, so the sort and the add loop do nothing and the
        ' combo is left with no entries.
        Dim NumberOfPipes As Integer
        Dim SortIndex As Integer
        Dim Index As Integer

        If MaxPipeIndex > 0 Then
            'Load pipes into array
            NumberOfPipes = 0
            For Index = 1 To MaxPipeIndex
                NumberOfPipes = NumberOfPipes + 1
                ArrayOfPipeNumbers(NumberOfPipes) = PipeObj(Index).Number
            Next Index
        End If

        'Sort array into increasing pipe number
        CommonSort.Sort_Integer_Array(ArrayOfPipeNumbers, NumberOfPipes)

        'Add sorted list to combo boxes
        PipeCombo.BindStart()
        ' The array holds pipe numbers, not indices, so each sorted number is turned back into its
        ' PipeObj index before the item is added.
        For SortIndex = 1 To NumberOfPipes
            Index = PipeIndexFromTag(ArrayOfPipeNumbers(SortIndex))
            PipeCombo.RENVEVIAListAdd(PipeObj(Index).NumberAndName(False, 1, False), Index)
        Next SortIndex
        PipeCombo.BindEnd()

    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared, so only the newly checked button acts.
    ''' The linear model takes a single full-open loss value, so the curve tab is hidden and the
    ''' loss frame moves up to where the loss model frame sits.
    ''' </summary>
    Private Sub OPT_LinearLoss_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_LinearLoss.CheckedChanged
        If Not OPT_LinearLoss.Checked Then Exit Sub
        BTN_Constants.Enabled = False
        TXT_FullOpenLoss.Enabled = True
        LBL_FullOpenLoss.Enabled = True
        FRM_Loss.Top = FRM_LossModel.Top
        FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 15
        TAB_Curve.Visible = False
        TAB_Curve.Enabled = False
        If HighlightOn Then Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' The nonlinear model uses the curve tab instead of a full-open loss, so that text is cleared
    ''' and disabled and the loss frame moves below the curve tab.
    ''' </summary>
    Private Sub OPT_NonlinearLoss_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_NonlinearLoss.CheckedChanged
        If Not OPT_NonlinearLoss.Checked Then Exit Sub
        BTN_Constants.Enabled = True
        TXT_FullOpenLoss.Enabled = False
        LBL_FullOpenLoss.Enabled = False
        FRM_Loss.Top = TAB_Curve.Top + TAB_Curve.Height
        FRM_RestrictedArea.Left = FRM_Loss.Left + FRM_Loss.Width + 15
        TAB_Curve.Visible = True
        TXT_FullOpenLoss.Text = ""
        TAB_Curve.Enabled = True
        TAB_Curve.SelectedTab = TAB_Curve_Graph
        ' Focus moves to the constants button and it flashes only after the form has loaded, not
        ' while values are being filled in.
        If BTN_Constants.Visible And BTN_Constants.Enabled And Not LoadFlag Then
            BTN_Constants.Focus()
            ButtonFlash((True))
        End If
        ' Redraws the stored curve data on the tab that has just been made visible.
        Junction_Mod.DisplaySpecWinCurveData(Me, FormJctObj, 0)
        If HighlightOn Then Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' In EXE_Mode, errors in this handler are passed over instead of raised. The user area entry
    ''' and its units combo are only enabled for Area and Diameter. The other types clear and lock
    ''' them, and SetBaseAreaOnSpecWindow then applies the choice.
    ''' </summary>
    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' No selection: the user entry and its units are cleared.
        If CMB_BaseAreaType.SelectedIndex < 0 Then
            CMB_UserBaseAreaUnits.BindStart()
            TXT_UserBaseArea.Text = ""
        Else
            Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue()
                Case enuBaseAreaType.KeepAsIs, enuBaseAreaType.Entrance, enuBaseAreaType.Exit, enuBaseAreaType.InletPipeAverage 'Reset values
                    CMB_UserBaseAreaUnits.BindStart()
                    TXT_UserBaseArea.Text = ""
                    CMB_UserBaseAreaUnits.Enabled = False
                    EnableTextBox(TXT_UserBaseArea, False, True, False)
                Case enuBaseAreaType.Area
                    CMB_UserBaseAreaUnits.Enabled = True
                    EnableTextBox(TXT_UserBaseArea, True, True, False)
                    ' Area and Diameter need different unit lists, so the same units combo is
                    ' reloaded for each.
                    Load_Area_Units(CMB_UserBaseAreaUnits)
                    If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then TXT_UserBaseArea.Focus()
                Case enuBaseAreaType.Diameter
                    CMB_UserBaseAreaUnits.Enabled = True
                    EnableTextBox(TXT_UserBaseArea, True, True, False)
                    Load_Diameter_Units(CMB_UserBaseAreaUnits)
                    If TXT_UserBaseArea.Enabled And TXT_UserBaseArea.Visible Then TXT_UserBaseArea.Focus()
            End Select
        End If
        ' Called on every path, so it closes the bind begun in the cleared branches or by the unit
        ' loaders.
        CMB_UserBaseAreaUnits.BindEnd()

        Call Junction_Mod.SetBaseAreaOnSpecWindow(Me)
        If HighlightOn Then
            Call ToggleHighlightTwice()
        End If

    End Sub

    ''' <summary>
    ''' Choosing never-close discards the closing transient grid's contents before the relief valve
    ''' controls are reconfigured.
    ''' </summary>
    Private Sub OPT_CloseType_Never_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not OPT_CloseType_Never.Checked Then Exit Sub
        GRD_TransientData_ClosingTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
        ConfigureReliefValveControls(False)
    End Sub

    ''' <summary>
    ''' A To % entered in column 1 becomes the From % (column 0) of the next row. Example: entering
    ''' 80 in row 2 sets row 3 column 0 to 80. BeforeEdit blocks column 1 on the last row, so e.Row
    ''' + 1 stays inside the grid.
    ''' </summary>
    Private Sub GRD_RateLimits_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_RateLimits.AfterEdit
        With GRD_RateLimits
            Select Case e.Col
                Case 1 'The % value was changed'
                    .TextMatrix(e.Row + 1, 0) = .TextMatrix(e.Row, e.Col)
                Case Else
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Sets which cells can be edited. Column 0 is always derived. The last row has no To %.
    ''' Closing rates need CHK_ApplyClosingRate and opening rates need CHK_ApplyOpeningRate. The
    ''' percentage column is open while either one is checked.
    ''' </summary>
    Private Sub GRD_RateLimits_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_RateLimits.BeforeEdit
        If e.Col < 1 Or (e.Col = 1 And e.Row = GRD_RateLimits.Rows - 1) Then
            e.Cancel = True
        ElseIf Not CHK_ApplyClosingRate.Checked And e.Col = 2 Then
            e.Cancel = True
        ElseIf Not CHK_ApplyOpeningRate.Checked And e.Col = 3 Then
            e.Cancel = True
        ElseIf Not CHK_ApplyClosingRate.Checked And Not CHK_ApplyOpeningRate.Checked And e.Col = 1 Then
            e.Cancel = True
        Else
        End If
    End Sub

    Private Sub CHK_ApplyClosingRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ApplyClosingRate.CheckedChanged
        SetRateGridEditColors()
    End Sub

    Private Sub CHK_ApplyOpeningRate_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ApplyOpeningRate.CheckStateChanged
        SetRateGridEditColors()

    End Sub

    ''' <summary>
    ''' Shades cells by the same rules BeforeEdit uses: ButtonFace for locked cells and white for
    ''' editable ones, from row 2 to the last row.
    ''' </summary>
    Private Sub SetRateGridEditColors()

        With GRD_RateLimits
            'Close
            If Not CHK_ApplyClosingRate.Checked Then
                SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 2, .Rows - 1, 2)
            Else
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 2, .Rows - 1, 2)
            End If

            'Open
            If Not CHK_ApplyOpeningRate.Checked Then
                SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 3, .Rows - 1, 3)
            Else
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 3, .Rows - 1, 3)
            End If

            'Percentage
            If Not CHK_ApplyClosingRate.Checked And Not CHK_ApplyOpeningRate.Checked Then
                ' With no more than two rows the end row would fall before the start row, so the
                ' shading call is skipped.
                If .Rows > 2 Then
                    SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 2, 1, .Rows - 2, 1)
                End If
            Else
                SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 1, .Rows - 2, 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Resetting the point count to "1" rebuilds the grid through
    ''' CMB_NumRatePoints_SelectedIndexChanged. When the first entry is already selected, the single
    ''' data row's rate cells are blanked here directly.
    ''' </summary>
    Private Sub BTN_ClearRateLimitTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ClearRateLimitTable.Click

        With GRD_RateLimits
            If CMB_NumRatePoints.SelectedIndex = 0 Then
                .TextMatrix(2, 2) = ""
                .TextMatrix(2, 3) = ""
            End If

            Change_ComboBox_ListIndex(CMB_NumRatePoints, "1", False, False, False)

        End With

    End Sub

    ''' <summary>
    ''' Checks an entry in a data cell before it is saved. Setting e.Cancel keeps the editor open
    ''' after the message. An empty entry is accepted, and so is the last row's column 1, which has
    ''' no value.
    ''' </summary>
    Private Sub GRD_RateLimits_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        Dim Msg As String

        If e.Row >= 2 And e.Col >= 1 Then
            With GRD_RateLimits
                If e.Row = GRD_RateLimits.Rows - 1 And e.Col = 1 Then
                    Exit Sub
                End If
                'Validate entry based on column.
                'If entry is number greater than zero allow the entry.
                If Not String.IsNullOrEmpty(.EditText) Then
                    'There is text in the cell to be tested
                    Dim Entry As Double
                    ' Text that does not parse as a Double is rejected before any column rule is
                    ' applied.
                    If Double.TryParse(.EditText, Entry) Then
                        'The entry is okay so far
                        Select Case e.Col
                            Case 1
                                ' Three rows means a single data row, whose percentage range may
                                ' be left blank.
                                If GRD_RateLimits.Rows = 3 Then
                                    'If only 1 point specified, there can be blank % bandwidth. 
                                    'UpperBound is therefore not specified.
                                    Exit Sub
                                End If
                                ' Percentages must fall down the rows. Example: with From = 100,
                                ' entering 100 or 120 is rejected and 60 is accepted, which
                                ' AfterEdit then passes to the next row as its From.
                                If CommonNumbers.CSingle(.EditText, False, False) >= CommonNumbers.CSingle(.TextMatrix(e.Row, 0), False, False) Then
                                    Msg = "The To Percent value must be less than the From Percent value.  Please enter a new value."
                                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                    e.Cancel = True
                                    Exit Sub
                                End If
                                ' Zero and negative percentages are rejected even when they are
                                ' below From.
                                If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                    Msg = "The Percentage values entered must be greater than zero. Please enter a new value."
                                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Case 2
                                If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                    Msg = "The closing rates must be greater than zero. Please enter a new value."
                                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Case 3
                                If CommonNumbers.CSingle(.EditText, False, False) <= 0 Then
                                    Msg = "The opening rates must be greater than zero. Please enter a new value."
                                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                    e.Cancel = True
                                    Exit Sub
                                End If
                            Case Else
                                'Never gets here
                        End Select
                    Else
                        Msg = "Only real numbers are allowed.  Please enter a new value."
                        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End With
        End If
        ' Reached by every accepted entry, including cells in header rows or column 0.
        e.Cancel = False

    End Sub

    ''' <summary>
    ''' The arrow button opens the same constants entry as BTN_Constants.
    ''' </summary>
    Private Sub BTN_ConstantsArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ConstantsArrow.Click
        BTN_Constants_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Each of the three list buttons passes a different mode to ListSelect, then refreshes the
    ''' design alert tab state to match the new checks.
    ''' </summary>
    Private Sub BTN_DAAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' The manager can add, remove or change alert sets, so once it closes the list is refilled and
    ''' the current junction's sets are checked again.
    ''' </summary>
    Private Sub BTN_DAManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAManager.Click
        Dim SetIndex As Integer
        Dim Index As Integer
        Dim DA_Form As New DesignAlertMgr_Form
        With DA_Form
            .HideObjectList = True
            .ShowDialog(Me)
        End With
        DA_Form.Dispose()

        'Refill list box
        DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, enumDesignAlertCategories.JunctionData, True)

        'Turn on usage check boxes for this junction
        If CurrentJctIndex > 0 Then
            For Index = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                SetIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(Index))
                ' A set ID the junction still uses but that is no longer listed is skipped.
                If SetIndex >= 0 Then
                    ' This raises LST_DesignAlerts_ItemCheck, which records the same usage on the
                    ' junction again.
                    LST_DesignAlerts.SetItemChecked(SetIndex, True)
                End If
            Next Index
        End If
        CheckDesignAlertsOnTab()


    End Sub


    ''' <summary>
    ''' Switches the pressure setpoint between local entry and a remote sensing pipe. Unit lists are
    ''' reloaded when the check changes, and the previously chosen unit text is selected again in
    ''' the new list when it exists there.
    ''' </summary>
    Private Sub CHK_RemoteSensing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim UnitText As String


        If CHK_RemoteSensing.Checked Then
            ' The remote controls are enabled only when a remote pipe is selected. Otherwise an
            ' info label explains why they stay disabled.
            If CMB_RemotePipe.RENVEVIAListSelectedValue() > 0 Then
                EnableControlsInContainer(Me, FRM_RemoteSensing, True, False, True)
                ' The low setpoint is used only with surge anticipation.
                If CHK_SurgeAnticipation.Checked Then
                    TXT_RemoteSetpoint_Low.Enabled = True
                    CMB_RemoteSetpointUnits_Low.Enabled = True
                Else
                    TXT_RemoteSetpoint_Low.Enabled = False
                    CMB_RemoteSetpointUnits_Low.Enabled = False
                End If
                OPT_RemoteInlet.Checked = True
                LBL_DisableInfo_RemoteSensing_NoPipes.Visible = False
            Else
                LBL_DisableInfo_RemoteSensing_NoPipes.Visible = True
            End If


            UnitText = CMB_RemoteSetpointUnits_High.RENVEVIAListSelectedNameText()
            If OPT_PressureControlType_Head.Checked Then
                ' Head control uses length units and pressure control uses pressure units.
                Load_Length_Units(CMB_RemoteSetpointUnits_High)
            ElseIf OPT_PressureControlType_Pressure.Checked Then
                Load_Pressure_Units(CMB_RemoteSetpointUnits_High)
            End If
            Change_ComboBox_ListIndex(CMB_RemoteSetpointUnits_High, UnitText, False, False, False)

            ' Remote sensing allows only pressure opening, so snap and time opening are disabled.
            If Not OPT_OpenType_Pressure.Checked Then OPT_OpenType_Pressure.Checked = True
            OPT_OpenType_Snap.Enabled = False
            OPT_OpenType_Time.Enabled = False

            ' The local set pressure is cleared and locked because the remote setpoint replaces
            ' it.
            PIC_SetPressure.Enabled = False
            PIC_SetPressure.BackColor = System.Drawing.SystemColors.Control
            LBL_PressureControl.Enabled = False
            TXT_Pressure.Text = ""
            TXT_Pressure.Enabled = False
            CMB_PressureUnits.RENVEVIAList.Clear()
            CMB_PressureUnits.Enabled = False
            ' The frame grows to show the remote controls down to the inlet option.
            FRM_RemoteSensing.Height = OPT_RemoteInlet.Bottom + 6
        Else
            ' Unchecked: the opening types return, every remote setting is cleared, and the local
            ' set pressure is enabled again.
            EnableControlsInContainer(Me, FRM_OpeningType, True, False, True)

            EnableControlsInContainer(Me, FRM_RemoteSensing, False, False, True)
            OPT_RemoteInlet.Checked = False
            OPT_RemoteOutlet.Checked = False
            CHK_SurgeAnticipation.Checked = False
            CMB_RemoteSetpointUnits_High.BindStart()
            CMB_RemoteSetpointUnits_High.RENVEVIAList.Clear()
            CMB_RemoteSetpointUnits_High.BindEnd()
            PIC_SetPressure.Enabled = True
            PIC_SetPressure.BackColor = System.Drawing.Color.Green
            LBL_PressureControl.Enabled = True
            TXT_Pressure.Enabled = True
            CMB_PressureUnits.Enabled = True

            UnitText = CMB_PressureUnits.RENVEVIAListSelectedNameText()
            If OPT_PressureControlType_Head.Checked Then
                Load_Length_Units(CMB_PressureUnits)
            ElseIf OPT_PressureControlType_Pressure.Checked Then
                ' Pressure control with constant backpressure uses absolute pressure units.
                ' Without it the setpoint is a differential.
                If CHK_ConstantBackpressure.Checked Then
                    Load_Pressure_Units(CMB_PressureUnits)
                Else
                    Load_PressureDifferential_Units(CMB_PressureUnits)
                End If
            End If
            Change_ComboBox_ListIndex(CMB_PressureUnits, UnitText, False, False, False)
            LBL_DisableInfo_RemoteSensing_NoPipes.Visible = False
            ' The frame shrinks so that only its check box shows.
            FRM_RemoteSensing.Height = 22
        End If

        SetLossVsPressureImage()
        Call ToggleHighlightTwice()

    End Sub
    ''' <summary>
    ''' IsLoadingUnits is set while the low setpoint's units are rebuilt, and cleared before
    ''' ValidateControlInputs checks the inputs. Without surge anticipation the low setpoint is
    ''' cleared and has no units.
    ''' </summary>
    Private Sub CHK_SurgeAnticipation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_SurgeAnticipation.CheckedChanged
        IsLoadingUnits = True
        If CHK_SurgeAnticipation.Checked Then
            TXT_RemoteSetpoint_Low.Enabled = True
            CMB_RemoteSetpointUnits_Low.Enabled = True
            If OPT_PressureControlType_Head.Checked Then
                Load_Length_Units(CMB_RemoteSetpointUnits_Low)
            ElseIf OPT_PressureControlType_Pressure.Checked Then
                Load_Pressure_Units(CMB_RemoteSetpointUnits_Low)
            End If
        Else
            TXT_RemoteSetpoint_Low.Text = ""
            TXT_RemoteSetpoint_Low.Enabled = False
            CMB_RemoteSetpointUnits_Low.Enabled = False
            CMB_RemoteSetpointUnits_Low.RENVEVIAList.Clear()
        End If
        Call ToggleHighlightTwice()
        IsLoadingUnits = False
        Call ValidateControlInputs()
    End Sub


    ''' <summary>
    ''' ItemCheck fires before the check changes, so e.NewValue gives the new state. Any state other
    ''' than Unchecked (0) counts as in use. Usage is only recorded when the set ID maps to a design
    ''' alert index above zero.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck

        Dim DA_SetID As Integer
        Dim DA_Index As Integer
        Dim DAInUse As Boolean

        If e.Index >= 0 Then
            DA_SetID = CInt(DirectCast(LST_DesignAlerts.Items(e.Index), AFTListItem).Value)
            DAInUse = (e.NewValue <> 0)
            DA_Index = DesignAlertMgr.GetDAIndexFromSetID(DA_SetID)
            If DA_Index > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DA_Index, DAInUse)
            CheckDesignAlertsOnTab()
        End If

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        CheckDesignAlertsOnTab()
    End Sub


    ''' <summary>
    ''' A Custom profile hides the remote sensing switch, titles the frame instead, and forces surge
    ''' anticipation on and hides it.
    ''' </summary>
    Private Sub LST_Profiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_Profiles.SelectedIndexChanged
        SetOpeningClosingRadiobuttonEnabledStates(True)
        SetLossVsPressureImage()

        If LST_Profiles.RENVEVIAListSelectedValue() = enuVRProfile.Custom Then
            CHK_RemoteSensing.Visible = False
            FRM_RemoteSensing.Text = "Remote Sensing"
            CHK_ConstantBackpressure.Enabled = False
            CHK_SurgeAnticipation.Checked = True
            CHK_SurgeAnticipation.Visible = False
        Else
            CHK_RemoteSensing.Visible = True
            FRM_RemoteSensing.Text = ""
            CHK_ConstantBackpressure.Enabled = True
        End If

        'Handle Const BP check boxes for special cases
        If LST_Profiles.RENVEVIAListSelectedValue() = enuVRProfile.Back Then
            '"Back" is always Constant Backpressure = False
            'Uncheck and disable the Const Backpessure check box
            '"Custom" is always Constant Backpressure = True
            'Check and disable the Const Backpessure check box
            CHK_ConstantBackpressure.Checked = False
            CHK_ConstantBackpressure.Enabled = False
        ElseIf LST_Profiles.RENVEVIAListSelectedValue() = enuVRProfile.Custom Then
            CHK_ConstantBackpressure.Checked = True
            CHK_ConstantBackpressure.Enabled = False
        Else
            CHK_ConstantBackpressure.Enabled = True
        End If
        If HighlightOn Then Call ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' Any selection is cleared at once, so the list is for display only.
    ''' </summary>
    Private Sub LST_Undefined_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then
                LST_Undefined.SelectedIndex = -1
            End If
        End With

    End Sub


    Private Sub CHK_ApplyOpeningRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_ApplyOpeningRate.CheckedChanged

    End Sub

    ''' <summary>
    ''' Opens the edit menu just below the button, with the time-related items hidden for this grid.
    ''' </summary>
    Private Sub BTN_EditLossGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditLossGrid.Click
        mAddTime.Visible = False
        mCvVsTime.Visible = False
        mEditGrid.Show(sender, 0, CType(sender, System.Windows.Forms.Button).Height)
    End Sub

    ''' <summary>
    ''' The "What is this?" entry opens the help topic and reloads the list, with LoadFlag set so
    ''' the reload does not load data here. "(None)" or no selection loads nothing.
    ''' </summary>
    Private Sub CMB_CustomList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
        Dim tIndex As Integer
        Dim Msg As String
        Try
            If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
                HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
                LoadFlag = True
                LoadCustomData(CMB_CustomList, enuTreeViewData.Junction)
                LoadFlag = False
                Exit Sub
            End If

            'New Selection
            If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
                Exit Sub
            End If

            If LoadFlag = False Then
                LoadFlag = True
                ' An index of zero or less means the name is not in the user library. LoadFlag is
                ' cleared again so later selections still work.
                tIndex = GetCustomCompIndex(CMB_CustomList.Text)
                If tIndex <= 0 Then
                    Msg = "Could not find specified custom junction type in user library."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    LoadFlag = False
                    Exit Sub
                End If
                LoadDataFromCustomObj((tIndex))
            End If
        Catch ex As Exception
            ' Any exception during loading is reported to the user instead of being raised.
            ShowMessage(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the new point count and opens the first cell that can be edited. With
    ''' more than one data row (Rows &gt; 3) that is row 2's To %. With one row it is the closing
    ''' rate if applied, otherwise the opening rate. The grid is then shaded again.
    ''' </summary>
    Private Sub CMB_NumRatePoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_NumRatePoints.SelectedIndexChanged

        With GRD_RateLimits
            .Clear()

            Call SetUpRateLimitsGrid()
            If .Rows > 3 Then

                If CHK_ApplyClosingRate.Checked Or CHK_ApplyOpeningRate.Checked Then
                    .StartEditing(2, 1)
                End If
            Else
                If CHK_ApplyClosingRate.Checked Then
                    .StartEditing(2, 2)
                ElseIf CHK_ApplyOpeningRate.Checked Then
                    .StartEditing(2, 3)
                End If
            End If

            Call SetRateGridEditColors()
        End With
    End Sub

    ''' <summary>
    ''' Typing is blocked, so a value can only be picked from the list.
    ''' </summary>
    Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Copies data into this junction from its parent or from another junction. In EXE_Mode, errors
    ''' are passed over instead of raised.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim JctExistingNumber As Integer
        Dim CopyListIndex As Integer
        Dim CopyNumber As Integer
        Dim tText As String

        If EXE_Mode Then
            On Error Resume Next
        End If
        If LoadFlag Then
            Exit Sub
        End If

        tText = CMB_SameAs.Text
        If String.IsNullOrEmpty(tText) Then
            Exit Sub
        End If
        ' The parent entry is only taken at list position 0, and it is copied with number 0 and
        ' the parent flag set.
        If tText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
            'parent
            CopyListIndex = CMB_SameAs.RENVEVIAListSelectedValue
            JctExistingNumber = 0
            CopyOtherJct(CopyListIndex, JctExistingNumber, True)
        Else
            'other junction
            CopyListIndex = CMB_SameAs.RENVEVIAListSelectedValue 'Tag was used for the listindex when the box was filled
            ' The item value is a JctObj index. The junction's Number is passed on to
            ' CopyOtherJct, while self-copy is detected by comparing indices.
            CopyNumber = JctObj(CMB_SameAs.RENVEVIAListSelectedValue).Number 'Number is used for the Overwrite check below
            'Check for copying an element to itself
            If CopyListIndex = CurrentJctIndex Then
                Exit Sub
            End If
            CopyOtherJct(CopyListIndex, CopyNumber, False)

        End If
        ' Clearing the selection lets the same entry be chosen again.
        CMB_SameAs.SelectedIndex = -1
        If HighlightOn Then Call ToggleHighlightTwice()


    End Sub
End Class
