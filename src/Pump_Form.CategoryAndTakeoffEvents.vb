' Event handlers in this part of the pump form keep its controls consistent as the user changes
' the equipment category, model type, takeoff side and related options. The centrifugal, fan and
' positive displacement handlers each hide the tab folder, set which options are visible and
' where, call UpdateLabelText for compressor or fan wording and ArrangePumpModelTab, then show the
' folder again. LoadFlag is checked throughout so that actions meant only for user edits are
' skipped while it is set, such as focusing and flashing the configuration button, validating
' custom values or forcing a default model type. The event tabs and transient data tabs are kept
' matched by their title text, and Option Compare Text makes those title comparisons
' case-insensitive. The multistage takeoff handlers fill suction or discharge pump lists through
' LoadMultistagePumpList and jump to the chosen pump by setting JumpToJctIndex and calling
' BTN_Jump_Click.
Option Compare Text
Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iCommonJunctionTransientform

    ''' <summary>
    ''' A right press shows a popup for the pipe whose number is in the label, and the matching
    ''' MouseUp handler hides it, so the popup stays up only while the button is held.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        Dim ConnectedLine As Integer

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'Show appropriate Line if any.
            Try
                ' CInt throws when the label text is not a number, for example when it is empty;
                ' the Catch below takes the exception, so no popup appears.
                ConnectedLine = CInt(LBL_ConnectedPipe_Upstream.Text)
                Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), CType(LBL_ConnectedPipe_Upstream, Control), PopUpConstants.popupSelectData, False)

            Catch ex As Exception
            End Try
        End If

    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' This is paired with the right press in the MouseDown handler above, which shows the
            ' same shared tooltip.
            globalToolTip.Hide()
        End If

    End Sub

    ''' <summary>
    ''' A right press opens the grid's edit menu at the click point.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Show the context menu on the right mouse click.
            mEditGrid.Show(DirectCast(sender, Control), e.X, e.Y)
            ' Cancelling stops the grid from treating the right press as a normal mouse down, so
            ' the click only opens the menu.
            e.Cancel = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Gives the cell editor the same menu, so a right-click while a cell is being edited shows the
    ''' grid's edit menu and not the editor's own.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor
        CType(GRD_TransientData_FirstTransient, C1.Win.C1FlexGrid.C1FlexGridBase).Editor.ContextMenuStrip = mEditGrid
    End Sub


    ''' <summary>
    ''' Works the same way as the first transient grid: a right press opens the edit menu and is
    ''' cancelled for the grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Show the context menu on the right mouse click.
            mEditGrid.Show(DirectCast(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Gives this grid's cell editor the same shared edit menu as the first grid.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor
        CType(GRD_TransientData_SecondTransient, C1.Win.C1FlexGrid.C1FlexGridBase).Editor.ContextMenuStrip = mEditGrid
    End Sub

    ''' <summary>
    ''' Picks the transient data tab that goes with the selected event tab. For Inertial Data it
    ''' looks for whichever transient tab is titled "Four Quadrant Data". If neither tab has that
    ''' title, the current selection is left as it is.
    ''' </summary>
    Private Sub TAB_Event_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_Event.Click

        ' make displayed event consistent with displayed data 
        If TAB_Event_FirstEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        ElseIf TAB_Event_InertialData.IsSelected Then

            ' With Option Compare Text this match ignores case, so "four quadrant data" also
            ' matches.
            If TAB_TransientData_FirstTransient.Text = "Four Quadrant Data" Then
                TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            ElseIf TAB_TransientData_SecondTransient.Text = "Four Quadrant Data" Then
                TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
            End If

        Else
            ' Any other event tab falls back to the first transient tab.
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If

    End Sub


    ''' <summary>
    ''' Does the reverse of TAB_Event_Click: the event tab is chosen from the title of the selected
    ''' transient tab, and a tab titled "Four Quadrant Data" always maps to Inertial Data.
    ''' </summary>
    Private Sub TAB_TransientData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TAB_TransientData.Click

        ' make displayed event consistent with displayed data
        If TAB_TransientData_FirstTransient.IsSelected Then

            If TAB_TransientData_FirstTransient.Text = "Four Quadrant Data" Then
                TAB_Event.SelectedTab = TAB_Event_InertialData
            ElseIf TAB_TransientData_FirstTransient.Text = "Start Data" Then
                ' "Start Data" on the first transient tab may belong to either event. The first
                ' event is used only when its own title is "Start Event", otherwise the second
                ' event is used.
                If TAB_Event_FirstEvent.Text = "Start Event" Then TAB_Event.SelectedTab = TAB_Event_FirstEvent _
                    Else TAB_Event.SelectedTab = TAB_Event_SecondEvent
            Else
                TAB_Event.SelectedTab = TAB_Event_FirstEvent
            End If

        ElseIf TAB_TransientData_SecondTransient.IsSelected Then

            ' On the second transient tab, every title other than "Four Quadrant Data" maps to the
            ' second event.
            If TAB_TransientData_SecondTransient.Text = "Four Quadrant Data" Then
                TAB_Event.SelectedTab = TAB_Event_InertialData
            Else
                TAB_Event.SelectedTab = TAB_Event_SecondEvent
            End If

        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If

    End Sub

    ''' <summary>
    ''' Clicking inside the first transient tab's frame applies the same title rule, so the event
    ''' tab matches the data being edited.
    ''' </summary>
    Private Sub FRM_TransientTab_FirstTransient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FRM_TransientTab_FirstTransient.Click

        ' set to show correct event
        If TAB_TransientData_FirstTransient.Text = "Four Quadrant Data" Then
            TAB_Event.SelectedTab = TAB_Event_InertialData
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If

    End Sub


    ''' <summary>
    ''' Drops the comparison menu directly under the button: the x offset is 0 and the y offset is
    ''' the button height, so a 23-pixel-high button puts the menu's top edge 23 pixels below its
    ''' own top.
    ''' </summary>
    Private Sub BTN_Compare4Quad_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        mForQuadCompare.Show(DirectCast(sender, Control), 0, DirectCast(sender, Button).Height)

    End Sub

    Private Sub BTN_Compare4Quad_SecondTab_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        mForQuadCompare.Show(DirectCast(sender, Control), 0, DirectCast(sender, Button).Height)

    End Sub

    ''' <summary>
    ''' Redraws the pump curve graph after a model tab input changes, but only outside loading and
    ''' only when the pump's CurrentConfig is above zero.
    ''' </summary>
    Private Sub PumpModelTabInput_Changed()
        If (LoadFlag = False) And (FormJctObj.JPump.CurrentConfig > 0) Then
            ' The graph update receives 0 as its point argument.
            Dim newpoint As Integer = 0
            UpdatePumpCurveGraph(newpoint)
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the list updates the item's checked state, so the new state is
    ''' read from e.NewValue and not from the list.
    ''' </summary>
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs)

        If e.Index < 0 Then Exit Sub
        Dim SetID = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        ' Both Checked and Indeterminate count as adding the alert; only Unchecked removes it.
        Dim AddToList As Boolean = (e.NewValue <> CheckState.Unchecked)

        Dim DAIndex As Integer = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(SetID)
        ' An index of zero or less means the set ID was not resolved, so the junction's alert
        ' usage is left unchanged, but the tab check below still runs.
        If DAIndex > 0 Then

            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, AddToList)

        End If

        CheckDesignAlertsOnTab()

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' ListSelect receives -1 here, 0 for None and 1 for Invert; each button then re-runs the
        ' tab check so it reflects the new selection.
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    ''' <summary>
    ''' Opens the design alert manager modally, then rebuilds the checked list, because alerts may
    ''' have been added or changed in the dialog.
    ''' </summary>
    Private Sub BTN_DAManager_Click(sender As System.Object, e As System.EventArgs)

        Dim mDesignAlertMgr As New DesignAlertMgr_Form
        Dim index As Integer

        mDesignAlertMgr.HideObjectList = True
        mDesignAlertMgr.ShowDialog(Me)

        'collect the Design Alert data for the User  
        'this is sorted by category ObjType and then categoryname
        ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, ComponentData.objtypesEnum.objtypePump, True)

        ' With no current junction (index 0) the list stays fully unchecked.
        If CurrentJctIndex > 0 Then
            For i = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                ' The junction's alerts are indexed from 1 to NumDesignAlerts. An alert that is no
                ' longer in the list gives a negative index and is skipped.
                index = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(i))
                If index >= 0 Then LST_DesignAlerts.SetItemChecked(index, True)
            Next i
        End If

        CheckDesignAlertsOnTab()

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after its results have been used.
        mDesignAlertMgr.Dispose()
    End Sub

    ''' <summary>
    ''' Runs only when this option becomes checked. It switches the assigned value entry from flow
    ''' or pressure to a unitless compression ratio and forces static stagnation.
    ''' </summary>
    Private Sub OPT_Type_FixedCompressionRatio_CheckedChanged(sender As Object, e As EventArgs)

        If OPT_Type_FixedCompressionRatio.Checked = False Then Exit Sub

        If LoadFlag = False Then
            ' The custom value check runs only for user changes, not while LoadFlag is set.
            ChkCustomVal(CMB_CustomList)
        End If

        LBL_AssignedFlowPressure.Text = "&Compression Ratio:"

        ' An empty BindStart/BindEnd pair leaves the units combo with nothing added before it is
        ' hidden, because a ratio takes no units.
        CMB_FlowPressureUnits.BindStart()
        CMB_FlowPressureUnits.BindEnd()
        CMB_FlowPressureUnits.Visible = False

        Load_Percent_Units(CMB_NominalEfficiencyUnits, False)

        EnableControlsInContainer(Me, Me.FRM_Stagnation, True, True, True)

        OPT_Stagnation_Static.Checked = True

        ' The transient grid headers are rebuilt because the option just changed what the assigned
        ' value represents.
        LoadTransientGridHeaders()

    End Sub

    ''' <summary>
    ''' Sizing mode fixes the speed at 100% and disables the speed frame, hides inertial speed and
    ''' the close velocity option, and defaults the fixed condition to volumetric flow.
    ''' </summary>
    Private Sub OPT_Type_Sizing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_Type_Sizing.Checked = False Then Exit Sub

        ArrangePumpModelTab(True)

        OPT_Type_VolumetricFlowFixed.Checked = True

        LBL_Inert_PumpSpeed.Visible = False
        TXT_Inert_PumpSpeed.Visible = False
        LBL_Inert_RPM.Visible = False

        FRM_CloseVelocity.AFTCheckBox.Checked = False

        Load_Percent_Units(CMB_NominalEfficiencyUnits, False)

        CMB_FlowTypeSlurry.Visible = False

        OPT_Type_FixedCompressionRatio.Visible = True

        EnableControlsInContainer(Me, Me.FRM_Speed, False, False, True)

        LBL_Speed.Enabled = False
        OPT_Speed_Fixed.Checked = True
        ' 100 matches the speed note, under which operation on the entered curve is 100% and an
        ' empty entry is also treated as 100%.
        TXT_Speed.Text = CommonStrings.ToSTR(100)
        TXT_ControlSetpoint.Text = ""

        ' With the slurry feature on and a derating method at or above the HI method, linking the
        ' impeller derate to the pump curve is not offered, and the specify option is selected in
        ' its place.
        If SSLEnabled And (CMB_DeratingMethod.SelectedValue >= SlurryDerateMethodEnum.SlurryDerateMethodHI) Then
            OPT_DeratingImpellerLink_LinkToPumpCurve.Enabled = False
            OPT_DeratingImpellerLink_Specify.Checked = True
        End If

        With TXT_AssignedFlowPressure
            ' Focus is moved only to a control that is enabled and visible, because focusing one
            ' that is not would have no effect.
            If .Enabled And .Visible Then .Focus()
        End With

        FRM_PipingGroup.Visible = False

        ' The highlight refresh runs only when HighlightOn is -1.
        If HighlightOn = -1 Then ToggleHighlightTwice()

    End Sub

    ''' <summary>
    ''' When unchecked, this handler only resets the option's colour and, with the slurry feature
    ''' on, disables derating and sets its method to "None - Do Not Derate". When checked, it lays
    ''' the form out for a centrifugal compressor.
    ''' </summary>
    Private Sub OPT_Category_Centrifugal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_Category_Centrifugal.Checked = False Then
            OPT_Category_Centrifugal.BackColor = SystemColors.Control
            If SSLEnabled Then
                FRM_DeratingMethod.Enabled = False
                CMB_DeratingMethod.RENVEVIAListSetSelectedItem("None - Do Not Derate", True)
            End If
            Exit Sub
        End If

        If SSLEnabled Then FRM_DeratingMethod.Enabled = True
        OPT_Category_Centrifugal.BackColor = Color.LightYellow

        ' The tab folder stays hidden while controls are moved and resized, and it is shown again
        ' at the end of the handler.
        _FRM_TabFolder_0.Visible = False

        OPT_Stagnation_Stagnation.Checked = True
        OPT_Type_CompressorMap.Visible = True
        OPT_Type_CompressorMap.Enabled = True
        ' The compressor map option is shown here, so the sizing option moves right to 216 and the
        ' type frame widens to 296. The fan handler uses 96 and 186 with the map option hidden.
        OPT_Type_Sizing.Left = 216
        FRM_Type.Width = 296

        UpdateLabelText()

        FRM_CompressionThermodynamics.Visible = True
        FRM_CompressionThermodynamics.Left = FRM_Type.Left
        ' This places the thermodynamics frame 7 pixels below the stagnation frame. For example, a
        ' stagnation frame with top 100 and height 60 gives a top of 167.
        FRM_CompressionThermodynamics.Top = FRM_Stagnation.Top + FRM_Stagnation.Height + 7
        OPT_Type_FixedCompressionRatio.Enabled = True
        FRM_CloseVelocity.Visible = True

        ArrangePumpModelTab(True)

        ' Set after UpdateLabelText, which wrote the same text from the category; this handler
        ' fixes the title directly.
        FRM_PumpSizing.Text = "Compressor Sizing"

        FRM_NumParallelPumps.Visible = True

        With BTN_PumpConfig
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                .Focus()
                ButtonFlash(True)
            End If
        End With

        TAB_VariableSpeed.TabVisible = True

        OPT_UpstreamJct.Checked = False
        OPT_DownstreamJct.Checked = False

        PNL_PumpDiagram.Visible = True

        ' A new choice of category made by the user defaults to the curve model. While loading,
        ' the stored model type is kept.
        If LoadFlag = False Then OPT_Type_PumpCurve.Checked = True

        If HighlightOn = -1 Then ToggleHighlightTwice()

        _FRM_TabFolder_0.Visible = True

    End Sub

    ''' <summary>
    ''' The fan layout hides the compressor map and thermodynamics frames and disables the fixed
    ''' compression ratio option. The type frame shrinks to 186 with the sizing option at 96.
    ''' </summary>
    Private Sub OPT_Category_Fan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_Category_Fan.Checked = False Then
            OPT_Category_Fan.BackColor = SystemColors.Control
            Exit Sub
        End If

        OPT_Category_Fan.BackColor = Color.LightYellow

        _FRM_TabFolder_0.Visible = False

        OPT_Type_CompressorMap.Visible = False
        OPT_Type_CompressorMap.Enabled = False
        OPT_Type_Sizing.Left = 96
        FRM_Type.Width = 186
        OPT_Type_PumpCurve.Width = 100

        UpdateLabelText()

        ArrangePumpModelTab(True)

        TAB_VariableSpeed.TabVisible = True

        FRM_CompressionThermodynamics.Left = FRM_Type.Left
        ' The fan layout anchors the thermodynamics frame 7 pixels below the type frame, while the
        ' centrifugal layout uses the stagnation frame; the frame is hidden right after.
        FRM_CompressionThermodynamics.Top = FRM_Type.Top + FRM_Type.Height + 7
        FRM_CloseVelocity.Visible = False
        FRM_CompressionThermodynamics.Visible = False

        With BTN_PumpConfig
            If .Visible = True And .Enabled = True And LoadFlag = False Then
                .Focus()
                ButtonFlash(True)
            End If
        End With

        OPT_Type_FixedCompressionRatio.Enabled = False

        _FRM_TabFolder_0.Visible = True

    End Sub

    ''' <summary>
    ''' Builds captions from the checked category. Centrifugal and PD both give "Compressor", and
    ''' Fan gives "Fan". If none is checked, the names stay empty and titles such as "  Mode&amp;l "
    ''' are left without a noun.
    ''' </summary>
    Private Sub UpdateLabelText()

        Dim TextName As String = ""
        Dim EquipText As String = ""
        Dim TextNamePlural As String = ""
        Dim EquipTextPlural As String = ""

        If OPT_Category_Centrifugal.Checked = True Or OPT_Category_PD.Checked = True Then
            TextName = "Compressor"
            TextNamePlural = "Compressors"
            EquipText = "compressor"
            EquipTextPlural = "compressors"
        ElseIf OPT_Category_Fan.Checked = True Then
            TextName = "Fan"
            TextNamePlural = "Fans"
            EquipText = "fan"
            EquipTextPlural = "fans"
        End If

        OPT_Type_PumpCurve.Text = "     Curve"

        ' In these captions the "&" before a letter marks the access key, so "Mode&l" underlines l
        ' for Alt+L.
        TAB_Specs.TabPages(0).Text = "  " & TextName & " Mode&l "
        FRM_Type.Text = "  " & TextName & " Mode&l  "
        FRM_PumpCurve.Text = TextName & " Curve"
        FRM_PumpSizing.Text = TextName & " Sizing"
        FRM_Control.Text = "Controlled " & TextName & " (Variable Speed)"
        FRM_Speed.Text = TextName & " Speed"
        ' Only the equipment name changes in this text; the sentence that follows always mentions
        ' both compressors and fans.
        LBL_Speed.Text = "The 'Speed' is the " & EquipText & " speed relative to entered performance curve data. Compressors or fans " &
                       "operating on the entered performance curve data below should be entered as 100%. No entry is assumed to mean 100%."
        FRM_NumParallelPumps.Text = "Number of " & TextNamePlural & " at This Location"
        LBL_DesignFactor.Text = TextName & " &Added Pressure:"
        OPT_SpecialCondition_OffNoFlow.Text = TextName & " &Off No Flow"
        OPT_SpecialCondition_OffWithFlow.Text = TextName & " O&ff Flow Through"
        OPT_MultiplePumps_OnePump.Text = "On&e " & TextName
        OPT_Speed_Variable.Text = "Controlled " & TextName & " (Variable Speed)"
        OPT_Linking_LinkBasis.Text = "&Use as a Link Basis " & TextName

    End Sub

    ''' <summary>
    ''' Fills the pump type combo with nine entries, 0 through 8. Each entry's value is its index,
    ''' so the stored selection is the index passed to Get_PDAccHead_C_Text.
    ''' </summary>
    Private Sub LoadCMB_AccHead_C()

        With CMB_AccHead_PumpType
            .BindStart()
            For idx = 0 To 8
                .RENVEVIAListAdd(Get_PDAccHead_C_Text(idx), idx)
            Next
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' Fills the fluid type combo with three entries, 0 through 2. As with the C list, each value
    ''' equals the index used to get its text.
    ''' </summary>
    Private Sub LoadCMB_AccHead_K()

        With CMB_AccHead_FluidType
            .BindStart()
            For idx = 0 To 2
                .RENVEVIAListAdd(Get_PDAccHead_K_Text(idx), idx)
            Next
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' The positive displacement layout forces the MC hydraulic model and fixed flow rate, turns
    ''' off interstage bleed, clears the type and fixed condition options, and fixes the speed at
    ''' 100% with the variable speed tab hidden.
    ''' </summary>
    Private Sub OPT_Category_PD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_Category_PD.Checked = False Then
            OPT_Category_PD.BackColor = SystemColors.Control
            Exit Sub
        End If

        OPT_Category_PD.BackColor = Color.LightYellow

        OPT_HydroModel_MC.Checked = True
        OPT_FixedFlowRate.Checked = True

        _FRM_TabFolder_0.Visible = False

        OPT_Stagnation_Stagnation.Checked = True
        ' Both acceleration head lists are reloaded each time this category is chosen.
        LoadCMB_AccHead_C()
        LoadCMB_AccHead_K()

        FRM_InterstageBleedFlow.AFTChecked = False

        ' Clearing these options leaves the type frame with no choice made, so a type is picked
        ' again below, but only for user changes.
        ClearOptions(FRM_Type)
        ClearOptions(FRM_FixedCondition)

        FRM_NumParallelPumps.Visible = True
        FRM_CompressionThermodynamics.Visible = True

        UpdateLabelText()

        ' Overrides the "Compressor Sizing" title that UpdateLabelText has just set, so this line
        ' must come after that call.
        FRM_PumpSizing.Text = "Positive Displacement Pump"

        EnableControlsInContainer(Me, Me.FRM_Speed, False, False, True)
        LBL_Speed.Enabled = False
        OPT_Speed_Fixed.Checked = True
        TXT_Speed.Text = CommonStrings.ToSTR(100)
        TXT_ControlSetpoint.Text = ""
        TAB_VariableSpeed.TabVisible = False

        ArrangePumpModelTab(True)

        If LoadFlag = False Then OPT_Type_VolumetricFlowFixed.Checked = True

        ' Both takeoff side options are cleared whenever the category changes.
        OPT_UpstreamJct.Checked = False
        OPT_DownstreamJct.Checked = False

        If HighlightOn = -1 Then ToggleHighlightTwice()

        _FRM_TabFolder_0.Visible = True

    End Sub

    ''' <summary>
    ''' When close velocity is turned on, empty velocity and pressure difference fields are set to
    ''' "0" so both have a value. Fields that already hold text are left alone.
    ''' </summary>
    Private Sub FRM_CloseVelocity_CheckedChanged()

        If FRM_CloseVelocity.AFTCheckBox.Checked = True And String.IsNullOrEmpty(TXT_CloseVelocity.Text) Then TXT_CloseVelocity.Text = "0"
        If FRM_CloseVelocity.AFTCheckBox.Checked = True And String.IsNullOrEmpty(TXT_DeltaPressure.Text) Then TXT_DeltaPressure.Text = "0"

        ' The highlight refresh here runs for any nonzero HighlightOn, not only -1.
        If HighlightOn <> 0 Then ToggleHighlightTwice()

    End Sub

    Private Sub FRM_SubmergedPump_CheckedChanged() Handles FRM_SubmergedPump.CheckedChanged
        ' In EXE_Mode, a runtime error in the rest of this handler skips to the next statement and
        ' does not stop it.
        If EXE_Mode Then On Error Resume Next
        If FRM_SubmergedPump.AFTCheckBox.CheckState = CheckState.Checked Then
            ' The pressure type option is chosen from the model's pressure setting only outside
            ' loading. Only the surface type enables the submerged depth entry.
            If Not LoadFlag Then

                If ParameterData.PressureType = GlobalDeclarations.UserPressureType.BarHead Then
                    OPT_SubmergedPressureType_Head.Checked = True
                    TXT_SubmergedDepth.Enabled = False
                    LBL_SubmergedDepth.Enabled = False
                    CMB_SubmergedDepthUnits.Enabled = False
                ElseIf ParameterData.PressureType = GlobalDeclarations.UserPressureType.BarSurface Then
                    OPT_SubmergedPressureType_Surface.Checked = True
                    TXT_SubmergedDepth.Enabled = True
                    LBL_SubmergedDepth.Enabled = True
                    CMB_SubmergedDepthUnits.Enabled = True
                Else    'absolute and gage
                    OPT_SubmergedPressureType_Pressure.Checked = True
                    TXT_SubmergedDepth.Enabled = False
                    LBL_SubmergedDepth.Enabled = False
                    CMB_SubmergedDepthUnits.Enabled = False
                End If

            End If

            With TXT_SubmergedPressure
                If .Enabled And .Visible Then
                    .Focus()
                End If
            End With

            Load_Temperature_Units(CMB_SubmergedTemperatureUnits)

            ' While the pump is submerged, suction head and suction pressure control are not
            ' allowed. Either choice is switched to volumetric flow with an empty setpoint, and
            ' both options are disabled.
            If OPT_ControlType_SuctionHead.Checked Then
                OPT_ControlType_VolumetricFlow.Checked = True
                TXT_ControlSetpoint.Text = ""
            ElseIf OPT_ControlType_SuctionPressure.Checked Then
                OPT_ControlType_VolumetricFlow.Checked = True
                TXT_ControlSetpoint.Text = ""
            End If

            OPT_ControlType_SuctionHead.Enabled = False
            OPT_ControlType_SuctionPressure.Enabled = False
        Else
            ' Unchecking clears the submerged pressure and makes the suction control options
            ' available again.
            TXT_SubmergedPressure.Text = ""
            OPT_ControlType_SuctionHead.Enabled = True
            OPT_ControlType_SuctionPressure.Enabled = True
        End If

        If HighlightOn <> 0 Then

            ToggleHighlightTwice()

        End If

        ' The connected pipe labels are refreshed only when a junction is current, meaning the
        ' index is above zero.
        If CurrentJctIndex > 0 Then

            SetConnectedPipeLabels()

        End If

    End Sub

    ''' <summary>
    ''' When the pump has no upstream takeoff junction (0), the upstream selector is hidden. The
    ''' suction jump button is then enabled only if DownstreamJctForTakeoff is nonzero.
    ''' </summary>
    Private Sub SetupMultiStageTakeoff()

        With FormJctObj.JPump
            If .UpstreamJctForTakeoffCalcs = 0 Then
                CMB_SelectUpstreamJct.Visible = False
                If DownstreamJctForTakeoff = 0 Then
                    BTN_JumpToSuction.Enabled = False
                Else
                    BTN_JumpToSuction.Enabled = True
                End If
            Else
                CMB_SelectUpstreamJct.Visible = True
            End If
        End With

    End Sub

    ''' <summary>
    ''' The list starts with a header whose value is -1. Its text depends on which takeoff side is
    ''' checked: "&lt;Select Discharge&gt;" for upstream and "&lt;Select Suction&gt;" otherwise.
    ''' </summary>
    Private Sub LoadMultistagePumpList(ByRef LocalCombo As RENVEVIAComboBox, Optional ByVal ConnectedPumpNumber As Integer = -1)

        Dim LocalHeader As String
        Dim jct As Integer

        If OPT_UpstreamJct.Checked Then
            LocalHeader = "<Select Discharge>"
        Else
            LocalHeader = "<Select Suction>"
        End If

        With LocalCombo
            .BindStart()

            .RENVEVIAListAdd(LocalHeader, -1)

            ' Lists every pump except this one, with each entry's value set to the pump's number,
            ' so a pump cannot be chosen as its own stage.
            For jct = 1 To ComponentData.NumberOfComponentTypes(17)
                If FormJctObj.Number <> JctPump(jct).Number Then
                    .RENVEVIAListAdd(JctPump(jct).NumberAndName(True, 1, True), JctPump(jct).Number)
                End If

            Next

            .BindEnd()

            ' A pump number above zero selects that pump. Otherwise the header at index 0 is
            ' selected, as it is for the default -1.
            If ConnectedPumpNumber > 0 Then
                .RENVEVIAListSetSelectedItem(ConnectedPumpNumber, True)
            Else
                .SelectedIndex = 0
            End If

        End With

    End Sub

    Private Sub CHK_JctDownStreamofTakeoff_CheckedChanged(sender As Object, e As EventArgs)
        SetupMultiStageTakeoff()
    End Sub

    ''' <summary>
    ''' Choosing the upstream side shows only the discharge selector. It disables the nominal
    ''' efficiency and NPSH inputs, clears and disables back rotation prevention and close velocity,
    ''' and reloads the discharge list with no selection.
    ''' </summary>
    Private Sub OPT_UpstreamJct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_UpstreamJct.Checked = False Then
            OPT_UpstreamJct.BackColor = SystemColors.Control
            Exit Sub
        End If
        OPT_UpstreamJct.BackColor = Color.LightYellow

        OPT_UpstreamJct.Image = My.Resources.Interstage_Bleed_60x60_Back_Blue
        OPT_DownstreamJct.Image = My.Resources.Interstage_Bleed_60x60_Front_Transparent

        CMB_SelectUpstreamJct.Visible = False
        BTN_JumpToSuction.Visible = False

        CMB_SelectDownstreamJct.Visible = True
        BTN_JumpToDischarge.Visible = True

        LBL_NominalEfficiency.Enabled = False
        TXT_NominalEfficiency.Enabled = False
        CMB_NominalEfficiencyUnits.Enabled = False
        LBL_NominalEfficiencyOption.Enabled = False

        LBL_NominalNPSH.Enabled = False
        TXT_NominalNPSH.Enabled = False
        CMB_NominalNPSHUnits.Enabled = False
        LBL_NominalNPSHOption.Enabled = False

        CHK_PreventBackRotation.Checked = False
        CHK_PreventBackRotation.Enabled = False

        FRM_CloseVelocity.AFTChecked = False
        FRM_CloseVelocity.Enabled = False

        LoadMultistagePumpList(CMB_SelectDownstreamJct, -1)

        ' Because this handler has already returned when the option is unchecked, OPT_UpstreamJct
        ' is checked here, and sizing mode always gets "Suction Flow Rate:".
        If OPT_Type_Sizing.Checked Then
            If OPT_UpstreamJct.Checked Then
                LBL_AssignedFlowPressure.Text = "Suction Flow Rate:"
            Else
                LBL_AssignedFlowPressure.Text = "Discharge Flow Rate:"
            End If
        End If

        ResetCloseVelocityFrame()
        ArrangePumpModelCheckboxFrames()

    End Sub

    ''' <summary>
    ''' An intermediate stage needs both neighbours, so both selectors and jump buttons are shown
    ''' and both lists are reloaded with their headers selected.
    ''' </summary>
    Private Sub OPT_IntermediateJct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        CMB_SelectUpstreamJct.Visible = True
        BTN_JumpToSuction.Visible = True

        CMB_SelectDownstreamJct.Visible = True
        BTN_JumpToDischarge.Visible = True

        LBL_NominalEfficiency.Enabled = False
        TXT_NominalEfficiency.Enabled = False
        CMB_NominalEfficiencyUnits.Enabled = False
        LBL_NominalEfficiencyOption.Enabled = False

        LBL_NominalNPSH.Enabled = False
        TXT_NominalNPSH.Enabled = False
        CMB_NominalNPSHUnits.Enabled = False
        LBL_NominalNPSHOption.Enabled = False

        LoadMultistagePumpList(CMB_SelectUpstreamJct, -1)
        LoadMultistagePumpList(CMB_SelectDownstreamJct, -1)

    End Sub

    ''' <summary>
    ''' Choosing the downstream side shows only the suction selector and enables nominal efficiency,
    ''' NPSH, back rotation prevention and close velocity. These stay disabled for the upstream
    ''' side.
    ''' </summary>
    Private Sub OPT_DownstreamJct_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If OPT_DownstreamJct.Checked = False Then
            OPT_DownstreamJct.BackColor = SystemColors.Control
            Exit Sub
        End If
        OPT_DownstreamJct.BackColor = Color.LightYellow


        OPT_UpstreamJct.Image = My.Resources.Interstage_Bleed_60x60_back_Transparent
        OPT_UpstreamJct.ImageAlign = ContentAlignment.MiddleCenter
        OPT_DownstreamJct.Image = My.Resources.Interstage_Bleed_60x60_Front_Blue
        OPT_DownstreamJct.ImageAlign = ContentAlignment.MiddleCenter

        CMB_SelectUpstreamJct.Visible = True
        BTN_JumpToSuction.Visible = True

        CMB_SelectDownstreamJct.Visible = False
        BTN_JumpToDischarge.Visible = False

        'now -- Allow user to enter the nominal efficiency via a curve or point on the 
        'downstream junction.  The curve goes on the up-stream data grid view
        LBL_NominalEfficiency.Enabled = True
        TXT_NominalEfficiency.Enabled = True
        CMB_NominalEfficiencyUnits.Enabled = True
        LBL_NominalEfficiencyOption.Enabled = True

        'allow user to enter Nominal NPSHr for input calcs.
        LBL_NominalNPSH.Enabled = True
        TXT_NominalNPSH.Enabled = True
        CMB_NominalNPSHUnits.Enabled = True
        LBL_NominalNPSHOption.Enabled = True

        CHK_PreventBackRotation.Enabled = True
        FRM_CloseVelocity.Enabled = True

        LoadMultistagePumpList(CMB_SelectUpstreamJct, -1)

        ' In sizing mode the label follows OPT_UpstreamJct: "Suction Flow Rate:" when it is
        ' checked, otherwise "Discharge Flow Rate:".
        If OPT_Type_Sizing.Checked Then
            If OPT_UpstreamJct.Checked Then
                LBL_AssignedFlowPressure.Text = "Suction Flow Rate:"
            Else
                LBL_AssignedFlowPressure.Text = "Discharge Flow Rate:"
            End If
        End If

        ResetCloseVelocityFrame()
        ArrangePumpModelCheckboxFrames()

    End Sub

    Private Sub BTN_JumpToDownstream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The combo value is a pump number, which JctIndexFromTag turns into a junction index. The
        ' index is stored in JumpToJctIndex and then the shared jump handler is called directly to
        ' go to it.
        JumpToJctIndex = JctIndexFromTag(CMB_SelectDownstreamJct.RENVEVIAListSelectedValue)
        BTN_Jump_Click(BTN_Jump, New System.EventArgs)

    End Sub

    Private Sub BTN_JumpToUpstream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Works the same way as the downstream jump, but uses the suction selector's chosen pump.
        JumpToJctIndex = JctIndexFromTag(CMB_SelectUpstreamJct.RENVEVIAListSelectedValue)
        BTN_Jump_Click(BTN_Jump, New System.EventArgs)

    End Sub

End Class
