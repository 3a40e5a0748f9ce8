Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils.Extensions

Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iFillingDraining


    Private Sub ToggleHighlightTwice()

        If LoadFlag = True Then Exit Sub

        ' The F2 press is sent through the form's own key handler twice in a row. Nothing is sent
        ' while LoadFlag is True, so loading the window does not trigger it.
        PressureJctForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
        PressureJctForm_KeyDown(Me, New KeyEventArgs(Keys.F2))

    End Sub


    ' moves data from open window to junction object
    Private Sub Transfer_PressureJct_Data(ChangeTag As Boolean)
        Dim j As Integer
        ' In EXE_Mode, a failed statement below is skipped, for example a CSingle of text that is
        ' not a number. The field it would have set keeps its previous value. Outside EXE_Mode the
        ' error propagates out of this method.
        If EXE_Mode = True Then On Error Resume Next

        Dim DatabaseName As String
        Dim ScenarioName As String

        'Transfer Common Junction Data
        XferCommonJctData(Me, ChangeTag)

        'link to conditional data pair object
        With FormJctObj.JPresKnown

            'Fluid Name
            If Not String.IsNullOrEmpty(CMB_Fluid.Text) Then
                ' An empty fluid box is stored as "None", never as an empty string.
                .FluidName = CMB_Fluid.Text
            Else
                .FluidName = "None"
            End If

            'Pressure
            If Not String.IsNullOrEmpty(TXT_Pressure.Text) Then
                .Pressure = CSingle(TXT_Pressure.Text, False, False)
                .PressureUnits = CMB_PressureUnits.Text

                ' InitialPressureType is 1 in both branches. The initial pressure always mirrors
                ' the assigned pressure and its units: the entered value, or 0 with "None" when
                ' the box is empty.
                FormJctObj.InitialPressureType = 1
                FormJctObj.InitialPressure = CSingle(TXT_Pressure.Text, False, False)
                FormJctObj.InitialPressureUnits = CMB_PressureUnits.Text
            Else
                ' An empty box is stored as 0 with units "None", not left at its old value. The
                ' same rule holds for temperature and CdA below.
                .Pressure = CSng(0)
                .PressureUnits = "None"

                ' set default data for initial surge pressure and tank pressure
                FormJctObj.InitialPressureType = 1
                FormJctObj.InitialPressure = CSng(0)
                FormJctObj.InitialPressureUnits = "None"
            End If

            'Temperature
            If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
                .Temperature = CSingle(TXT_Temperature.Text, False, False)
                .TemperatureUnits = CMB_TemperatureUnits.Text
            Else
                .Temperature = CSng(0)
                .TemperatureUnits = "None"
            End If

            'Energy Switch
            If CHK_BalanceEnergy.CheckState = CheckState.Checked Then
                .BalanceEnergy = True
            Else
                .BalanceEnergy = False
            End If

            'Concentration Switch
            If CHK_BalanceConcentration.CheckState = CheckState.Checked Then
                .BalanceConcentration = True
            Else
                .BalanceConcentration = False
            End If

            'Stagnation
            If OPT_Stagnation_Stagnation.Checked = True Then
                ' 0 means stagnation and 1 means static. If neither option is checked, Stagnation
                ' keeps its previous value.
                .Stagnation = 0
            ElseIf OPT_Stagnation_Static.Checked = True Then
                .Stagnation = 1
            End If

            'CdA
            If Not String.IsNullOrEmpty(TXT_CdA.Text) Then
                .RestrictedArea = CSingle(TXT_CdA.Text, False, False)
                .RestrictedAreaUnits = CMB_CdAUnits.Text
            Else
                .RestrictedArea = CSng(0)
                .RestrictedAreaUnits = "None"
            End If

            'link to grid for in and out multipliers
            GRD_PipeData.Col = 0
            ' Only the first pipe row's number in column 0 is checked. When it is empty or "0",
            ' K_In and K_Out are left untouched, so whatever values they already hold are kept
            ' rather than being overwritten with zeros.
            GRD_PipeData.Row = 1
            If String.IsNullOrEmpty(GRD_PipeData.Text) Or GRD_PipeData.Text = "0" Then
                'Assigned Pressure Multiplier Data - use default zeros
                ' dont override defaults with 0
            Else

                'Assigned Pressure Multiplier Data
                'IN
                For j = 1 To GRD_PipeData.Rows - 1
                    ' Grid row j maps to index j of K_In and K_Out, so index 1 is the first pipe
                    ' and row 0 (the header) is never read. Column 2 holds the in factor and
                    ' column 3 the out factor.
                    .K_In(j) = CSingle(GRD_PipeData.TextMatrix(j, 2), False, False)
                Next j
                'OUT
                For j = 1 To GRD_PipeData.Rows - 1
                    .K_Out(j) = CSingle(GRD_PipeData.TextMatrix(j, 3), False, False)
                Next j
            End If

        End With

        ' Optimization Spreadsheet, Temperature and other data
        Call TransferOptimizationData()

        ' Transfer transient data
        TransferTransientData()

        'Customization Data
        If Not EmptyString(FormJctObj.CustomName) Then

            ' build data for local object first so customizations can be stored all at once - need to get rid of junk from the object
            DatabaseName = FormJctObj.JPresKnown.BuildJctTypeData(True)
            ' This runs after every JPresKnown field above has been written, so the data built
            ' here reflects the values just entered in the window.
            ScenarioName = FormJctObj.JPresKnown.BuildJctTypeScenarioData(3, 2, DatabaseName, 0, 2, OriginalCustomData, 0, 0, 0)

            ' trim off kinetic and bdf data if present
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then
                ' Only the custom-junction edit usage keeps the full scenario data. Every other
                ' usage strips it first.
                ScenarioName = FormJctObj.JPresKnown.RemoveNonCustomData(ScenarioName)
            End If

            ' only save the custom data if it is different than the original custom data 
            ' if there is any custom data present, then the custom database key should be populated
            If Not AreAllFieldsNull(ScenarioName, 0) Then
                FormJctObj.CustomName = "None"
            End If

        End If


        ' Translator Design Alerts
        With FormJctObj
            ' Clearing first means an alert unchecked in the list is dropped from the junction.
            ' Only the currently checked items are added back.
            .ClearAllDesignAlerts()
            'Selected Design Alerts
            For Each DesignItem As AFTListItem In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(DesignItem.Value, 2, objtypesEnum.objtypeJct)
            Next
        End With


    End Sub

    ' changes color of design alert tab if one or more design alerts are selected in the list box
    Private Sub CheckDesignAlertsOnTab()

        With TAB_DesignAlerts

            ' ImageIndex 3 marks the tab and -1 removes the marker.
            .Text = TAB_DesignAlerts.Text.Trim()

            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If

        End With

    End Sub

#Region "Data Validation and non-standard structure entry routines"

    Private Sub BTN_MakePipesSame_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_MakePipesSame.Click
        Dim RowCounter As Integer
        Dim PipeData As String

        ' Columns 0 and 1 are never overwritten. From column 2 onward, the current cell is copied
        ' to every row from 1 to Rows-1, including the row it came from. The header row 0 is
        ' skipped.
        With GRD_PipeData

            ' only update if something in table selected with more than pipe number
            If .Col < 2 Then Exit Sub

            ' create data
            PipeData = .TextMatrix(.Row, .Col)

            ' update all rows
            For RowCounter = 1 To .Rows - 1
                .TextMatrix(RowCounter, .Col) = PipeData
            Next

        End With

    End Sub


    ' steals focus from Undefined so you cant scroll through the properties with the up/down arrows
    Private Sub LST_Undefined_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' Any selection is cleared as soon as it is made, so the list never keeps a selected
            ' item. An empty list is left alone.
            If .RENVEVIAList.Count > 0 Then .SelectedIndex = -1
        End With
    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles TAB_Specs.SelectedPageChanged

        ' The status list is rebuilt only while its tab is showing.
        If TAB_Status.IsSelected Then
            Call UpdateStatusList()
        End If

        ' highlight the required field tabs as needed
        Call CheckTransientOnTab()
        Call CheckOptionalDataOnTab()
        Call CheckDesignAlertsOnTab()

        ' highlight the first row...
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)

    End Sub

    '============================================================
    ' Events, Data and Plotting Stuff
    '============================================================
    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged

        ' A cleared selection (index -1) loads nothing. The last argument is 0 for the first event
        ' and 1 for the second, matching UpdateTransGraph.
        If CMB_EventParameter_FirstEvent.SelectedIndex >= 0 Then LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue(), FRM_EventTab_FirstEvent, Me, 0)

    End Sub
    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged

        If CMB_EventParameter_SecondEvent.SelectedIndex >= 0 Then LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue(), FRM_EventTab_SecondEvent, Me, 1)

    End Sub
    Private Sub TAB_FirstEvent_Click(sender As Object, e As EventArgs) Handles TAB_Event_FirstEvent.Click

    End Sub
    Private Sub TAB_SecondEvent_Click(sender As Object, e As EventArgs) Handles TAB_Event_SecondEvent.Click

    End Sub

    '============================================================
    ' Events, Data and Plotting Stuff
    '============================================================
    Private Sub TAB_FirstTransient_Click(sender As Object, e As EventArgs) Handles TAB_TransientData_FirstTransient.Click

    End Sub
    Private Sub TAB_SecondTransient_Click(sender As Object, e As EventArgs) Handles TAB_TransientData_SecondTransient.Click

    End Sub

    Private Sub BTN_EditTransGrid_FirstTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_FirstTransient.Click
        ' The menu opens just below the button, offset by the button's height.
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub
    Private Sub BTN_EditTransGrid_SecondTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_SecondTransient.Click
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Dim TransientGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' set the cursor to the wait cursor before performing lengthy operations
        Me.Cursor = Cursors.WaitCursor

        ' determine which grid is selected
        If GRD_TransientData_FirstTransient.Visible Then
            TransientGrid = GRD_TransientData_FirstTransient
        Else
            TransientGrid = GRD_TransientData_SecondTransient
        End If

        ' hide menu
        mEditGrid.Hide()

        Select Case e.ClickedItem.Name
            Case mPaste.Name
                SpecWindowPasteMultipliers(TransientGrid, False)
            Case mClear.Name
                ' Clearing content also empties the header row, so the headers are rebuilt
                ' straight after.
                TransientGrid.Clear(ClearFlags.Content)
                LoadTransientGridHeaders()
            Case mImport.Name
                SpecWindowImportMultipliers(TransientGrid, 0, False)
            Case mCopy.Name
                SpecWindowCopyMultipliers(TransientGrid, False, False)
            Case mAddTime.Name
                SpecWindowAddTimeOffset(TransientGrid, Me)
            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(TransientGrid, Me)
        End Select

        ' reset mouse
        Me.Cursor = Cursors.Default

    End Sub

    ' check to make sure we are allowed to edit this cell
    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit

        ' Column 0 is never editable. When the transient starts on time, row 1 is locked as well,
        ' because LoadTransientFirstRow fills it. Row 0 is always locked by the same test.
        If e.Col < 1 OrElse (e.Row < 2 AndAlso OPT_StartTransient_Time.Checked = True) Then
            e.Cancel = True
            Exit Sub
        Else


        End If
    End Sub

    ' check to make sure we are allowed to edit this cell
    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit

        ' Only column 0 is locked here. The second transient tab is hidden in time mode, so the
        ' row-1 lock from the first grid does not apply.
        If e.Col < 1 Then
            e.Cancel = True
            Exit Sub
        Else


        End If
    End Sub

    ' validate entry on first tag
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)


        Dim Message As String

        With GRD_TransientData_FirstTransient
            ' cancel the edit if necessary is a value is found to be invalid
            If Not String.IsNullOrEmpty(.EditText) Then
                ' An empty entry is accepted. Only non-empty text that IsNumeric rejects cancels
                ' the edit.
                If Not IsNumeric(.EditText) Then
                    Message = "Only real numbers are allowed. Please enter a new value."
                    Call ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With

    End Sub


    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

        Dim Message As String

        With GRD_TransientData_SecondTransient
            ' cancel the edit if necessary is a value is found to be invalid
            If Not String.IsNullOrEmpty(.EditText) Then
                If Not IsNumeric(.EditText) Then
                    Message = "Only real numbers are allowed. Please enter a new value."
                    Call ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With

    End Sub


    ' view/edit graph
    Private Sub BTN_ShowGraph_FirstTransient_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_FirstTransient.Click

        UpdateTransGraph(0)

    End Sub

    ' view/edit graph
    Private Sub BTN_ShowGraph_SecondTransient_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_SecondTransient.Click

        UpdateTransGraph(1)

    End Sub

    'Sets the absolute parameter
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged

        LoadTransientGridHeaders()

    End Sub

    'Sets the relative parameter
    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged

        LoadTransientGridHeaders()


    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        'Sets if the cost data is included in the model

        'Enables and disables the optimization frames and labels
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' do not include
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            ' include for report only
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            ' include in optimization calculations
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        'Sets if the cost data is included in the model

        'Enables and disables the optimization frames and labels
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' do not include
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            ' include for report only
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            ' include in optimization calculations
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        'Sets if the cost data is included in the model

        'Disables the optimization variables
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        ' do not include
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            Call CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            ' include for report only
            Call CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            ' include in optimization calculations
            Call CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub

    Private Sub OPT_Stagnation_Stagnation_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Stagnation_Stagnation.CheckedChanged

        Call SetStaticPropMessage()

        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_Stagnation_Static_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Stagnation_Static.CheckedChanged

        Call SetStaticPropMessage()

        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged

        ' PreviousType is 0 for time, 1 for single and 3 for both dual options. Switching between
        ' cyclic and sequential skips the rebuild, so event settings already entered are kept.
        If PreviousType <> 3 Then

            ' clear event stuff if needed
            If PreviousType = 0 Then

                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True

            End If

            ' clear event stuff if needed
            If PreviousType <= 1 Then

                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True

            End If

            ' update tab items
            ' update tab items
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True

            ' update tab titles
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            ' update tab to FIRST TRANSIENT
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True

        End If

        ' save previous type
        PreviousType = 3

        ' turn offjunction highlighter if on
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged

        If PreviousType <> 3 Then

            ' clear event stuff if needed
            If PreviousType = 0 Then

                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True

            End If

            ' clear event stuff if needed
            If PreviousType <= 1 Then

                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True

            End If

            ' update tab items
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True

            ' update tab titles
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            ' update tab to FIRST TRANSIENT
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True

        End If

        ' save previous type
        PreviousType = 3

        ' turn offjunction highlighter if on
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    ' update for single
    Private Sub OPT_StartTransient_Single_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_Single.CheckedChanged


        ' Coming from either dual option, the first event frame is kept as it is and only the
        ' second tabs are hidden.
        If PreviousType <> 1 Then

            ' clear event stuff if needed
            If PreviousType = 0 Then

                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True

            End If

            ' update tab items
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False

            ' update tab titles
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"
            TAB_Event.Visible = True

        End If

        ' save previous type
        PreviousType = 1

        ' turn offjunction highlighter if on
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub
    Private Sub OPT_StartTransient_Time_CheckedChanged(eventSender As Object, eventArgs As EventArgs) Handles OPT_StartTransient_Time.CheckedChanged

        ' update tab items
        TAB_Event.Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False

        ' update tab titles
        TAB_TransientData_FirstTransient.Text = "Transient"

        ' This handler runs on uncheck as well as check. When leaving time mode, row 1 of the
        ' first grid, columns 1 to Cols-1, is repainted white to undo the first-row marking.
        If OPT_StartTransient_Time.Checked = False Then

            With GRD_TransientData_FirstTransient
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = Color.White
            End With

        Else

            Call LoadTransientFirstRow(GRD_TransientData_FirstTransient)

        End If

        ' save previous type
        PreviousType = 0

        ' turn offjunction highlighter if on
        If HighlightOn Then
            ToggleHighlightTwice()
        End If

    End Sub

    ' loads from junction data
    Private Sub PressureJctForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load


        If GeneralPref.EnterToCloseForm Then
            ' Enter closes the window through OK only when the general preference asks for it.
            Me.AcceptButton = BTN_OK
        Else
            Me.AcceptButton = Nothing
        End If

        Call SetFonts(Me)

        ' we don't want this message
        SuppressClearOutput = True

        ' need to pass on in case the form was previously opened and not assigned
        FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
        OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

    End Sub


    Private Sub GRD_TransientData_FirstTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_FirstTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            ' Cancelling stops the grid from acting on the right-click itself, so only the menu
            ' responds, opened at the click point.
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else

        End If

    End Sub

    Private Sub GRD_TransientData_FirstTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_FirstTransient.SetupEditor

        ' An open cell editor would otherwise show its own text menu, so it gets the same grid
        ' menu as the grid itself.
        GRD_TransientData_FirstTransient.Editor.ContextMenuStrip = mEditGrid

    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_SecondTransient.BeforeMouseDown

        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        Else

        End If

    End Sub


    Private Sub GRD_TransientData_SecondTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_SecondTransient.SetupEditor

        GRD_TransientData_SecondTransient.Editor.ContextMenuStrip = mEditGrid

    End Sub



    Private Sub TAB_Event_Click(sender As Object, e As EventArgs) Handles TAB_Event.Click

        ' The event tabs and transient tabs are kept paired: first with first, second with second.
        ' Any other state falls back to the first pair.
        If TAB_Event_FirstEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        ElseIf TAB_Event_SecondEvent.IsSelected = True Then
            TAB_TransientData.SelectedTab = TAB_TransientData_SecondTransient
        Else
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
        End If

    End Sub
    Private Sub TAB_TransientData_Click(sender As Object, e As EventArgs) Handles TAB_TransientData.Click

        If TAB_TransientData_FirstTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        ElseIf TAB_TransientData_SecondTransient.IsSelected = True Then
            TAB_Event.SelectedTab = TAB_Event_SecondEvent
        Else
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If

    End Sub
    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck

        Dim SetID As Integer
        Dim NewSelectionState As Boolean
        Dim DAIndex As Integer

        If e.Index < 0 Then Exit Sub

        ' determine set id of the design alert checkbox selected
        SetID = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        ' ItemCheck is raised before the check state changes, so the new state comes from
        ' e.NewValue rather than from the list. Any nonzero state converts to True.
        NewSelectionState = CBool(CType(e.NewValue, Integer))

        ' update in data
        DAIndex = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(SetID)
        ' Only a DAIndex above zero is written. This writes to JctObj(CurrentJctIndex), not to
        ' FormJctObj.
        If DAIndex > 0 Then
            JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DAIndex, NewSelectionState)
        End If

        ' add tab marker
        Call CheckDesignAlertsOnTab()


    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged

        ' highlight tab if something is selected
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAAll_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_DAAll.Click
        ListSelect(-1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        CheckDesignAlertsOnTab()

    End Sub

#End Region


End Class
