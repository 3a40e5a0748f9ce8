Option Compare Text
Option Explicit On
Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinOptimization
#Region "Form Level Dimensions"

    'Workspace class object pointer for passing object data to spec window controls
    Dim CloseFormFlag As Boolean

    'Public dimension for cancel hit
    Friend Cancelled As Boolean

    'Public dimension for hitting jump button
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    'Curve fit data
    Friend TempRawDataObj As RawDataSet

    'grd_lossmultiplier
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer

    Private ButtonFlashCount As Integer

#End Region
#Region "Edit Grid Methods"
    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Me.Cursor = Cursors.WaitCursor

        'Hide the edit context menu
        mEditGrid.Hide()

        'The selected tag defines the function for the button
        Select Case e.ClickedItem.Name

            Case mPaste.Name
                SpecWindowPasteMultipliers(GRD_LossMultiplier, False)

            Case mClear.Name
                GRD_LossMultiplier.Clear()
                ' After a clear, headers are reloaded to match the loss model. Option 1 gets K
                ' headers, option 0 gets none, and any other value gets generic headers.
                Select Case GetOption(FRM_LossModel, -1)
                    Case 0
                    Case 1
                        SpecWindowLoadMultiplierHeaders(Me, True, "K", False, False, False, 0)
                    Case Else
                        SpecWindowLoadMultiplierHeaders(Me, False, "", False, False, False, 0)
                End Select

                SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
            Case mImport.Name
                SpecWindowImportMultipliers(GRD_LossMultiplier, 0, False)
            Case mCopy.Name
                SpecWindowCopyMultipliers(GRD_LossMultiplier, False, False)
            Case mChangeMaxDataPoints.Name
                ChangeMaxAllowedDataPoints(GRD_LossMultiplier, Me)
        End Select

        Me.Cursor = Cursors.Default

    End Sub

#End Region
#Region "Material Property Control Loadings"

    Private Sub LoadFrictionDatabase()

        'This procedure loads the friction database combo box with the appropriate citations.

        Dim IndxMat As Integer, IndxSize As Integer, IndxSchd As Integer
        Dim TempBool As Boolean
        Dim SchdObj As PipeTypeSchedule
        Dim NumDataSet As Integer, Index As Integer
        IndxMat = CMB_Material.SelectedItem.value
        IndxSize = CMB_Size.SelectedItem.value
        IndxSchd = CMB_Type.SelectedItem.value
        ' If material, size or type has no positive value, the friction list is left untouched and
        ' BindStart is never called.
        If IndxMat <= 0 Or IndxSize <= 0 Or IndxSchd <= 0 Then Exit Sub

        CMB_FrictionDatabase.BindStart()

        SchdObj = PipeMaterialList(IndxMat).PipeSize(IndxSize).PipeType(IndxSchd)
        NumDataSet = SchdObj.NumFrictionDataSets(-1, -1)

        ' Data sets are numbered from 1, and each index is stored as the item's value. With zero
        ' data sets the list is left empty and the default index is still applied.
        For Index = 1 To NumDataSet
            CMB_FrictionDatabase.RENVEVIAListAdd(SchdObj.FrictionDescription(Index), Index)
        Next Index

        TempBool = Change_ComboBox_ListIndex(CMB_FrictionDatabase, SchdObj.FrictionDataSetDefault, False, False, False)
        SchdObj = Nothing
        CMB_FrictionDatabase.BindEnd()
    End Sub
#End Region
#Region "Grid Events"

    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub


    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit

    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(eventSender As Object, eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        ' Only plain Ctrl+V is caught, because Modifiers must equal Control exactly. Focus leaves
        ' the grid before the paste so the open cell editor is not left holding the pasted text.
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.V Then
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If

    End Sub
    ''' <summary>
    ''' Rules for a cell edit: empty text is accepted unchecked, and text that does not parse as a
    ''' Double is rejected with a message. Columns 1 and 2 are then checked against 0 as an
    ''' exclusive lower bound with no upper bound. Column 3 is checked only under the K constant
    ''' option, and any other column is accepted once it parses.
    ''' </summary>
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        Dim GridRef As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Dim Message As String
        Dim CheckBool As Boolean
        Dim TestValue As Double = Nothing

        ' Get a reference to the flex grid.
        GridRef = GRD_LossMultiplier
        If String.IsNullOrEmpty(GridRef.EditText) Then
            'Skip the validate edit stuff if grid is empty
        Else
            ' Check if the new data is valid for the cell.
            If Not Double.TryParse(GridRef.EditText, TestValue) Then
                Message = "Only real numbers are allowed. Please enter a new value."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                eventArgs.Cancel = True
                Exit Sub
            Else
                CheckBool = False
                ' CheckParameterMagnitude works on a text box, so the pending cell text is copied
                ' into TXT_Check first.
                TXT_Check.Text = GridRef.EditText
                Select Case eventArgs.Col
                    Case 1
                        CheckParameterMagnitude(TXT_Check, "Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckBool, False, True, "")
                    Case 2
                        CheckParameterMagnitude(TXT_Check, "Multiplier", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckBool, False, True, "")
                    Case 3
                        If OPT_Loss_KConstant.Checked Then
                            ' The column 3 header text is used as the parameter name in any
                            ' message.
                            CheckParameterMagnitude(TXT_Check, GridRef.TextMatrix(0, 3), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, CheckBool, False, True, "")
                        End If
                End Select
                ' CheckBool comes back True for a value that failed its check, and that cancels
                ' the edit so the old cell value stays.
                If CheckBool Then
                    ' If it is invalid, cancel the change. DO NOTHING.
                    eventArgs.Cancel = True
                    Exit Sub 'Forces out the need to use an else statement
                End If
            End If
        End If
        eventArgs.Cancel = False
        GridRef = Nothing

    End Sub
#End Region
#Region "Get Nominal ID Button"
    Private Sub BTN_GetNominalID_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub
#End Region
#Region "Scaling Button"
    Private Sub BTN_ScaleMultiplier_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "cost", 2, 3)
    End Sub
#End Region
#Region "Form Tab Control Section"
    ''' <summary>
    ''' The status list is rebuilt only while its tab is showing, and transient headers only when
    ''' XTSEnabled. The first transient row is reloaded on every tab change.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles TAB_Specs.SelectedPageChanged

        If TAB_Status.IsSelected Then UpdateStatusList()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
        If XTSEnabled Then
            LoadTransientGridHeaders()
            CheckTransientOnTab()
        End If
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub
    Private Sub CheckOptionalDataOnTab()


        With TAB_Optional
            .Text = TAB_Optional.Text.Trim

            ' This is a text comparison, so "1.0" or "1 " also counts as a changed design factor
            ' and turns the tab icon on.
            If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_NoHeatTransfer.Checked Then

                'Switches selected icon on
                .ImageIndex = 4

            Else
                .ImageIndex = -1

            End If
        End With


    End Sub
#End Region
#Region "Material Property Text Boxes"


    Private Sub TXT_Friction_Leave(eventSender As Object, eventArgs As EventArgs)
        Dim Message As String
        Dim TestValue As Single

        'Exit this procedure if the text box is empty, it will error out otherwise
        With TXT_Friction
            ' An empty box is accepted as is, with no message.
            If String.IsNullOrEmpty(.Text) Then Exit Sub

            'Check for alpha characters in the single precision data string
            If Not Single.TryParse(.Text, TestValue) Then
                Message = "Only real numbers are allowed for pipe roughness values. Please enter a new roughness."
                TXT_Friction_Leave_Error(Message, TestValue)
                Exit Sub
            End If

            ' The text is rewritten in normalised form before the range checks. Those checks use
            ' TestValue from the original parse.
            .Text = ToSTR(CSingle(.Text, False, False))

            ' Explicit friction factors and Hazen-Williams factors must be strictly positive. Any
            ' other friction type accepts 0 and only rejects negatives.
            If TestValue <= 0.0# And CMB_FrictionType.SelectedItem.Value = frictionModels.frictionExplicit Then
                Message = "Negative or zero friction factor values are not accepted. Please enter a new friction factor that has a positive value."
                TXT_Friction_Leave_Error(Message, TestValue)
                Exit Sub
            ElseIf TestValue <= 0.0# And CMB_FrictionType.SelectedItem.Value = frictionModels.frictionHW Then
                Message = "Negative or zero Hazen-Williams factors factor values are not accepted. Please enter a new Hazen-Williams factor that has a positive value."
                TXT_Friction_Leave_Error(Message, TestValue)
                Exit Sub
            ElseIf TestValue < 0 Then
                Message = "Negative roughness values are not physically meaningful. Please select a new roughness value."
                TXT_Friction_Leave_Error(Message, TestValue)
                Exit Sub
            End If

        End With

    End Sub
    ''' <summary>
    ''' A negative entry is replaced by its absolute value, so -0.002 becomes 0.002, selected for
    ''' editing. Zero, or text that failed to parse (TryParse leaves TestValue at 0), clears the box
    ''' instead.
    ''' </summary>
    Private Sub TXT_Friction_Leave_Error(ByVal msg As String, ByRef TestSingle As Single)
        Dim NewSingle As Single
        ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        With TXT_Friction
            If TestSingle < 0.0# Then
                NewSingle = -TestSingle
                .Text = ToSTR(NewSingle)
            Else
                .Text = ""
            End If
            ' Focus is only moved back when the box can take it. The text is selected either way
            ' so the next keystroke replaces it.
            If .Enabled And .Visible Then
                .Focus()
            End If
            .SelectionStart = 0
            .SelectionLength = .Text.Length
        End With
        CloseFormFlag = False
    End Sub
#End Region
#Region "Inner diameter Text Change"
    Private Sub TXT_InnerDiameter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_InnerDiameter.TextChanged
        'Calculates the minor loss incurred at an inner diameter

        Dim CoilDiameter As Single
        Dim DiameterUnits As String
        Dim Temp As Single
        Dim Friction_o_a As Single
        Dim D_o_a As Single

        'Not when we are loading the form (can be triggered by
        'comboboxes)
        If LoadFlag Then Exit Sub

        'Exist sub if no text
        If String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then Exit Sub

        'Set the value - if the value is <=0, don't change but exit
        CoilDiameter = CSingle(TXT_InnerDiameter.Text, False, False)
        ' A zero or negative diameter leaves TXT_AddLoss as it was instead of clearing it.
        If CoilDiameter <= 0 Then Exit Sub

        'Get diameter units on form
        DiameterUnits = CMB_InnerDiameterUnits.Text.Trim

        'Calculate coil diameter in inches
        D_o_a = Convert_To_Feet(DiameterUnits) * CoilDiameter / 0.08333333
        'Get open area friction factor
        Friction_o_a = f_t(D_o_a)

        ' Worked example: a diameter of 0.5 ft gives D_o_a = 0.5 / 0.08333333 ≈ 6 inches. If f_t
        ' returns 0.015 for that size, the added loss is 1.5 + 14 × 0.015 = 1.71, shown as "1.71"
        ' by the "Fixed" format. This overwrites whatever the user typed in TXT_AddLoss.
        Temp = CSng(1.5 + 14 * Friction_o_a)
        TXT_AddLoss.Text = Format(Temp, "Fixed")
    End Sub

#End Region

#Region "Curve Fit Initiation and Data"

    Private Sub TXT_MaxAxisValue_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_MaxAxisValue.TextChanged
        ' MaxGraphX is stored on every keystroke. The graph is redrawn only when BTN_UpdateGraph
        ' is pressed, which this enables.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True
    End Sub

    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Cancel.Click

        ' Cancelled is set before Close so the caller can tell a cancel apart from a jump or OK.
        Cancelled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False
        Me.Close()

    End Sub

    Private Sub BTN_ChangeIcon_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub

    Private Sub BTN_ClearText_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ClearText.Click

        TXT_Notes.Text = ""
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

    End Sub

    Private Sub TXT_Notes_Leave(eventSender As Object, eventArgs As EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub BTN_Constants_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Constants.Click
        'Reset custom index to check back later
        If EXE_Mode Then
            ' Errors are only suppressed in EXE_Mode. Otherwise they are raised normally.
            On Error Resume Next
        End If
        ' The flash is stopped before the curve fit dialog opens.
        If Not LoadFlag Then ChkCustomVal(CMB_CustomList)
        ButtonFlash(False)
        Dim FRM_CurveFit As New CurveFit_Form
        FRM_CurveFit.ShowJctData(Me, False)
        Dim ITest As DialogResult = FRM_CurveFit.ShowDialog(Me)
        Me.BringToFront()
        ' On any result other than OK, TempRawDataObj is dropped only when it is an empty
        ' placeholder with no object index and no data points.
        If ITest <> Windows.Forms.DialogResult.OK Then
            With TempRawDataObj
                If .TempObjIndex = 0 And .NumDataPoints = 0 Then
                    TempRawDataObj = Nothing
                End If
            End With

            DisposeControls(FRM_CurveFit)
        Else
            ' Data is transferred back from the curve fit form before it is disposed. The loss
            ' controls are rearranged before the curve is displayed.
            FRM_CurveFit.XferJctDataFromForm(Me)

            LossControlArrangement(Me, 1)

            'Display the results
            DisplaySpecWinCurveData(Me, FormJctObj, 0)
            TAB_Curve.SelectedTab = TAB_Curve_Graph

            DisposeControls(FRM_CurveFit)
        End If
    End Sub


    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        Dim ButtonFlash As Button
        If ((TAB_Specs.SelectedIndex) = 1) Then
            ButtonFlash = BTN_HeatRateConstants
        Else
            ButtonFlash = BTN_Constants
        End If

        With ButtonFlash
            ' While the button is hidden, disabled or the form is loading, a tick changes nothing,
            ' but the timer keeps running until a later tick finishes the count.
            If .Visible = True And .Enabled = True And Not LoadFlag Then
                ' ButtonFlashCount only rises on the switch to FlashColor, so NumFlashes counts
                ' full on/off cycles. At the 250 ms interval, NumFlashes = 3 takes 7 ticks (on,
                ' off three times, then the stop tick), about 1.75 s.
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        End With
        ButtonFlash = Nothing
    End Sub

    Private Sub ButtonFlash(ByRef State As Boolean)

        'This procedure flashes the constants buttons for the configured number of flashes.
        If GeneralPref.NumFlashes = 0 Then Exit Sub

        ButtonFlashCount = 0
        With TIM_ButtonFlash
            ' Calling with True while the timer is already running falls to the Else branch and
            ' stops the flash. The count is reset on every call.
            If State = True And .Enabled = False Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_Constants.BackColor = System.Drawing.SystemColors.Control
                BTN_HeatRateConstants.BackColor = System.Drawing.SystemColors.Control
            End If
        End With

    End Sub

    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
        ButtonFlash(False)
    End Sub

    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click

        HelpLinks(HelpEnum.Heat_Exchanger_Specifications_Window).OpenHelpFile()

    End Sub


    ''' <summary>
    ''' Data must unload without error before any jump. If it does not, any preset jump target is
    ''' dropped and the form stays open.
    ''' </summary>
    Private Sub BTN_Jump_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Jump.Click

        'This button allows the user to jump to either the next junction or the 
        'next pipe in the network and view data.
        'Declare variables
        Dim FRM_Jump As FindWkspcObjects_Form
        Dim CurrentJct As Integer

        'Initialize jump form
        FRM_Jump = New FindWkspcObjects_Form

        If EXE_Mode Then
            On Error Resume Next
        End If

        'Exit this sub if the user cancelled the data entry
        If UnloadJctData() = False Then

            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub

        End If

        ' The current index is kept before CurrentJctIndex can change, so the same-junction test
        ' below compares against the junction that was being edited.
        CurrentJct = CurrentJctIndex

        ' The jump dialog is shown only when no target was preset. A preset pipe or junction index
        ' is handed straight to FRM_Jump.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then

            FRM_Jump.ShowJump(Me)
            FRM_Jump.ShowDialog(Me)

        ElseIf JumpToPipeIndex > 0 Then

            FRM_Jump.JumpToPipeIndex = JumpToPipeIndex
            FRM_Jump.JumpToJctIndex = 0

        ElseIf JumpToJctIndex > 0 Then

            FRM_Jump.JumpToPipeIndex = 0
            FRM_Jump.JumpToJctIndex = JumpToJctIndex

        End If

        ' When the dialog was not shown, its DialogResult is still None, so a preset target passes
        ' this test. Picking the current junction is treated like a cancel.
        If FRM_Jump.DialogResult = System.Windows.Forms.DialogResult.Cancel Or _
        FRM_Jump.JumpToJctIndex = CurrentJct Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0

        ElseIf FRM_Jump.JumpToJctIndex > 0 Then        'Jump to another junction

            ' For a junction of the same type this form is reused in place. For a different type
            ' it closes with OK, leaving the indices set for the caller.
            If JctObj(FRM_Jump.JumpToJctIndex).JctType =
            JctObj(CurrentJct).JctType Then

                'We want to jump to a junction object of the same type
                SetFormObj()
                ' Temporary curve data from the previous junction is dropped so it cannot carry
                ' over to the new one.
                TempRawDataObj = Nothing
                TempHeatRawDataObj = Nothing
                CurrentJctIndex = FRM_Jump.JumpToJctIndex

                'Update selected item and graphic
                FORMInput.JumpToJctIndex = CurrentJctIndex
                Call SelectObjectGraphics(CurrentJctIndex, False)

                New_JctLoad()

                'Reset control variables
                JumpToPipeIndex = 0
                JumpToJctIndex = 0

            Else

                'The junction types are different. we need to reload the form
                JumpToJctIndex = FRM_Jump.JumpToJctIndex
                JumpToPipeIndex = FRM_Jump.JumpToPipeIndex
                FORMInput.JumpToJctIndex = JumpToJctIndex

                Call SelectObjectGraphics(JumpToJctIndex, False)

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Else        '.JumpToPipeIndex is greater than 0--jump to a pipe

            JumpToJctIndex = FRM_Jump.JumpToJctIndex
            JumpToPipeIndex = FRM_Jump.JumpToPipeIndex
            FORMInput.JumpToPipeIndex = JumpToPipeIndex

            'Negate the index for the pipe specification window
            Call SelectObjectGraphics(-JumpToPipeIndex, False)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        End If


        FRM_Jump.Dispose()
    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The form only closes when the data unloads without error. Otherwise it stays open for
        ' correction.
        If UnloadJctData() = False Then
            Exit Sub
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If


    End Sub

    Private Sub BTN_HeatRateConstants_Leave(eventSender As Object, eventArgs As EventArgs) Handles BTN_HeatRateConstants.Leave
        ButtonFlash(False)
    End Sub

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' This loads the custom entry directly, without the LoadFlag guard used by the combo box
        ' handler.
        LoadDataFromCustomObj(CustomIndex)

    End Sub

    Private Sub CMB_CustomList_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_CustomList.SelectedIndexChanged

        'Exit sub if there is an error or if the custom juntion library has not been created
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim TempInt As Integer
        Dim Message As String

        If Not LoadFlag And CMB_CustomList.Text = "What is this?" Then

            'Shows link to help manual for custom component entry
            'Note: The order in which the method is selected is important here.
            'Since the LoadCustomData procedure sets off the selected index function, 
            'the loadflag must be set as true before calling Loadcustomdata.  Otherwise
            'you get into an infinite loop.  You will not reach the setting load flag
            'equals false line until after LoadCustomData has exited.
            HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
            LoadFlag = True
            LoadCustomData(CMB_CustomList, 15)
            LoadFlag = False

        ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
            'If no list option is selected, exit this sub because nothing happens
            Exit Sub

        ElseIf LoadFlag = True Then
            'If the form is still being loaded, exit this sub because nothing
            'is to be done yet.
            Exit Sub

        Else

            ' LoadFlag is raised before the lookup and load, so selection changes fired while
            ' loading leave through the LoadFlag branch above.
            LoadFlag = True
            TempInt = GetCustomCompIndex(CMB_CustomList.Text)

            ' An index of 0 or less means the name is not in the user library. LoadFlag is lowered
            ' again before leaving.
            If TempInt <= 0 Then

                Message = "Could not find specified custom junction type in user library."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                LoadFlag = False
                Exit Sub

            Else
                'Value found, load icon information
                LoadDataFromCustomObj(TempInt)

            End If

        End If
    End Sub

#End Region
End Class
