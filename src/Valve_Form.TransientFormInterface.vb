' Valve_Form exposes its designer controls through the iCommonJunctionTransientform and
' iFillingDraining interface properties, so shared junction code can read and fill this form's
' event, transient and vent widgets without knowing the concrete class. The failure-transient
' members are the exception: they build new, unattached controls on every read. Loading copies a
' custom junction object into the temporary FormJctObj, rebuilds any raw data set, and then fills
' the controls while LoadFlag is True. Event handlers fill the percent-open grid, route
' context-menu grid edits to whichever grid is active, and re-run ProcessPipeValve when base-area
' or valve selections change. Option Compare Text makes string comparisons here case-insensitive,
' including the menu item name match.
Option Compare Text
Imports C1.Win.C1FlexGrid
Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    '******************************************************************************
    ' File:Valve_Form.frm
    '
    ' Description:  Code for Valve form
    ' 
    '******************************************************************************

    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iCommonJunctionTransientform
    Implements iSpecWinOptimization
    Implements iFillingDraining


#Region "Variables Scoped To This Module"
    '''''''''''''''''''''''''''''''''''''
    ' variables scoped to this module; values are set from frmJunction

#End Region

#Region "Controls"

    ' fill/drain
    ' Ventilation Properties

#End Region

#Region "Controls using the iCommonJunctionTransientform Interface"
    ''' <summary>
    ''' Each property in this region returns the form's own control field, so anything a caller
    ''' changes through the interface changes the control shown on this form.
    ''' </summary>
    Public ReadOnly Property cCMB_EventSecondObject_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_FirstEvent
        Get
            Return CMB_EventSecondObject_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Shares the same first-event naming pattern as the property above; the matching second-event
    ''' members follow.
    ''' </summary>
    Public ReadOnly Property cCMB_EventSecondLocation_FirstEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_FirstEvent
        Get
            Return CMB_EventSecondLocation_FirstEvent
        End Get
    End Property

    ''' <summary>
    ''' Returns the tab page that holds the second event's inputs.
    ''' </summary>
    Public ReadOnly Property cTAB_Event_SecondEvent() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_Event_SecondEvent
        Get
            Return TAB_Event_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The interface member ends in "_Second" while the field it returns ends in "_SecondEvent";
    ''' keep both names when renaming either one.
    ''' </summary>
    Public ReadOnly Property cFRM_EventTab_Second() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_EventTab_Second
        Get
            Return FRM_EventTab_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The labels from here through the object label belong to the second event and are returned as
    ''' plain Label references.
    ''' </summary>
    Public ReadOnly Property cLBL_EventParameter_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventParameter_SecondEvent
        Get
            Return LBL_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_Operator_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_Operator_SecondEvent
        Get
            Return LBL_Operator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventValue_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventValue_SecondEvent
        Get
            Return LBL_EventValue_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventFirstObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventFirstObject_SecondEvent
        Get
            Return LBL_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cLBL_EventSecondObject_SecondEvent() As System.Windows.Forms.Label Implements iCommonJunctionTransientform.cLBL_EventSecondObject_SecondEvent
        Get
            Return LBL_EventSecondObject_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The combo boxes and the text box for the second event's parameter, operator, value, units,
    ''' objects and locations are exposed one by one from here down.
    ''' </summary>
    Public ReadOnly Property cCMB_EventParameter_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventParameter_SecondEvent
        Get
            Return CMB_EventParameter_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventOperator_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventOperator_SecondEvent
        Get
            Return CMB_EventOperator_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cTXT_EventValue_SecondEvent() As System.Windows.Forms.TextBox Implements iCommonJunctionTransientform.cTXT_EventValue_SecondEvent
        Get
            Return TXT_EventValue_SecondEvent
        End Get
    End Property

    ''' <summary>
    ''' The units control is a CodeBase.UnitComboBox, not a RENVEVIAComboBox, so callers must use
    ''' the unit combo's own members.
    ''' </summary>
    Public ReadOnly Property cCMB_EventValueUnits_SecondEvent() As Global.CodeBase.UnitComboBox Implements iCommonJunctionTransientform.cCMB_EventValueUnits_SecondEvent
        Get
            Return CMB_EventValueUnits_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstObject_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstObject_SecondEvent
        Get
            Return CMB_EventFirstObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventFirstLocation_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventFirstLocation_SecondEvent
        Get
            Return CMB_EventFirstLocation_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondObject_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondObject_SecondEvent
        Get
            Return CMB_EventSecondObject_SecondEvent
        End Get
    End Property

    Public ReadOnly Property cCMB_EventSecondLocation_SecondEvent() As RENVEVIAComboBox Implements iCommonJunctionTransientform.cCMB_EventSecondLocation_SecondEvent
        Get
            Return CMB_EventSecondLocation_SecondEvent
        End Get
    End Property
    ''' <summary>
    ''' Both radio buttons of the absolute/relative choice are exposed, so callers can read or set
    ''' either one.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Absolute
        Get
            Return OPT_AbsoluteTransient_Absolute
        End Get
    End Property

    ''' <summary>
    ''' Relative counterpart of the absolute option above.
    ''' </summary>
    Public ReadOnly Property cOPT_AbsoluteTransient_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransient_Relative
        Get
            Return OPT_AbsoluteTransient_Relative
        End Get
    End Property

    ' First Transient
    Public ReadOnly Property cTAB_TransientData_FirstTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_FirstTransient
        Get
            ' The first-transient tab page; its grid, edit button, graph button and repeat
            ' checkbox follow in the same order for the second transient.
            Return TAB_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_FirstTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_FirstTransient
        Get
            Return FRM_TransientTab_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' This grid and its second-transient twin are the two grids that mEditGrid_ItemClicked chooses
    ''' between, based on which one is visible.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_FirstTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_FirstTransient
        Get
            Return GRD_TransientData_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_FirstTransient
        Get
            Return BTN_EditTransGrid_FirstTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_FirstTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_FirstTransient
        Get
            Return BTN_ShowGraph_FirstTransient
        End Get
    End Property
    ''' <summary>
    ''' Repeat checkbox for the first transient.
    ''' </summary>
    Public ReadOnly Property cCHK_RepeatTransient_FirstTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_FirstTransient
        Get
            Return CHK_RepeatTransient_FirstTransient
        End Get
    End Property

    ' Second Transient
    Public ReadOnly Property cTAB_TransientData_SecondTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_TransientData_SecondTransient
        Get
            ' The second-transient members mirror the first-transient ones one for one.
            Return TAB_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cFRM_TransientTab_SecondTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_TransientTab_SecondTransient
        Get
            Return FRM_TransientTab_SecondTransient
        End Get
    End Property
    ''' <summary>
    ''' Second-transient grid, picked for menu edits whenever the first-transient grid is not
    ''' visible.
    ''' </summary>
    Public ReadOnly Property cGRD_TransientData_SecondTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_TransientData_SecondTransient
        Get
            Return GRD_TransientData_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_EditTransGrid_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditTransGrid_SecondTransient
        Get
            Return BTN_EditTransGrid_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowGraph_SecondTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowGraph_SecondTransient
        Get
            Return BTN_ShowGraph_SecondTransient
        End Get
    End Property
    Public ReadOnly Property cCHK_RepeatTransient_SecondTransient() As System.Windows.Forms.CheckBox Implements iCommonJunctionTransientform.cCHK_RepeatTransient_SecondTransient
        Get
            Return CHK_RepeatTransient_SecondTransient
        End Get
    End Property


    ' Closing Transient - Transient Failure Options
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Absolute() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Absolute
        Get
            ' Each read creates a new RadioButton that is never added to the form. Two reads give
            ' different objects, and a value set through one read is not seen by the next.
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
        Get
            ' Same pattern as above: a new unattached RadioButton on every read.
            Return New System.Windows.Forms.RadioButton
        End Get
    End Property

    Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
        Get
            ' Every failure-transient member from here to the end of the region creates a fresh
            ' control on each access and does not return any of the form's fields.
            Return New RENVEVIATabPage
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
        Get
            Return New System.Windows.Forms.Panel
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
        Get
            ' A new, empty grid is created per read, so rows written through this property are not
            ' kept on the form.
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
        Get
            Return New System.Windows.Forms.Button
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
        Get
            Return New System.Windows.Forms.Button
        End Get
    End Property

    Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
        Get
            ' Closing-transient failure members follow the same pattern as the opening ones: each
            ' call returns a new object.
            Return New RENVEVIATabPage
        End Get
    End Property
    Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
        Get
            Return New System.Windows.Forms.Panel
        End Get
    End Property
    Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
        Get
            ' A fresh empty grid on each read, as with the opening-transient grid.
            Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        End Get
    End Property
    Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
        Get
            Return New System.Windows.Forms.Button
        End Get
    End Property
    Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
        Get
            Return New System.Windows.Forms.Button
        End Get
    End Property
#End Region

#Region "Controls using the iFillingDraining Interface"
    ''' <summary>
    ''' The filling/draining vent controls are returned as the form's live controls, unlike the
    ''' failure-transient members above.
    ''' </summary>
    Public ReadOnly Property cFRM_FillingDrainingVentProperties() As System.Windows.Forms.GroupBox Implements iFillingDraining.cFRM_FillingDrainingVentProperties
        Get
            Return FRM_FillingDrainingVentProperties
        End Get
    End Property

    Public ReadOnly Property cCHK_FillingDrainingVentProperties As System.Windows.Forms.CheckBox Implements iFillingDraining.cCHK_FillingDrainingVentProperties
        Get
            Return CHK_FillingDrainingVentProperties
        End Get
    End Property

    ''' <summary>
    ''' The gas CdA value and its units combo are exposed as a separate text box and UnitComboBox.
    ''' </summary>
    Public ReadOnly Property cTXT_FillingDrainingGasCdA() As System.Windows.Forms.TextBox Implements iFillingDraining.cTXT_FillingDrainingGasCdA
        Get
            Return TXT_FillingDrainingGasCdA
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasCdAUnits() As Global.CodeBase.UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasCdAUnits
        Get
            Return CMB_FillingDrainingGasCdAUnits
        End Get
    End Property

    ''' <summary>
    ''' The gas temperature value and its units combo follow the same text-plus-units pairing as
    ''' CdA.
    ''' </summary>
    Public ReadOnly Property cTXT_FillingDrainingGasTemperature() As System.Windows.Forms.TextBox Implements iFillingDraining.cTXT_FillingDrainingGasTemperature
        Get
            Return TXT_FillingDrainingGasTemperature
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits() As Global.CodeBase.UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasTemperatureUnits
        Get
            Return CMB_FillingDrainingGasTemperatureUnits
        End Get
    End Property

#End Region

#Region "Form Init And Load Routines"
    ''' <summary>
    ''' Runs as the form closes and disposes its child controls through DisposeControls.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception raised by disposal is caught and discarded, so closing goes on even if
        ' disposal fails partway.
        Try
            DisposeControls(Me)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "External Form Interfaces"
    ' Property descriptions can be found in frmJunction
    Public Property FormUsage() As specwinUsageEnum
        Get
            ' Returns the value held in mvarFormUsage.
            Return mvarFormUsage
        End Get
        Set(ByVal Value As specwinUsageEnum)
            mvarFormUsage = Value
            ' Only global-edit usage changes the UI: the status tab is hidden. Setting any other
            ' value later does not make that tab visible again.
            If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
                TAB_Status.TabVisible = False
            End If
        End Set
    End Property

    Private Sub SetFormObj()
        ' Drops the old reference before creating a new JunctionCommon, so the form always edits a
        ' fresh object marked as temporary.
        FormJctObj = Nothing
        FormJctObj = New JunctionCommon
        ' The type argument is passed to InitializeJctType exactly as written.
        FormJctObj.InitializeJctType(8)
        FormJctObj.ThisIsATempObj = True
    End Sub

    '*****************************************************************************
    'Description: Disables specific user inputs and turns form into View_Only Mode
    '
    ' Modification history:
    '
    ' Date      Reason
    ' 09/01/04  Changed LBL_ReadOnly to be placed at same location as Ok button
    ' 06/22/05  Disable Same As listbox
    ' 06/23/05  Disable Custom List listbox
    '******************************************************************************
    Private Sub SetupReadOnly()
        ' In read-only mode OK is hidden and Cancel becomes "Close", so the form can only be
        ' dismissed.
        BTN_OK.Visible = False
        BTN_Cancel.Text = "Close"
        BTN_Jump.Enabled = False
        ' The Same As and Custom List selectors and their labels are disabled, which blocks
        ' loading other data into a view-only form.
        CMB_SameAs.Enabled = False
        LBL_SameAs.Enabled = False
        CMB_CustomList.Enabled = False
        LBL_CustomList.Enabled = False

        ' The read-only label takes the position of the now-hidden OK button.
        With LBL_ReadOnly
            .Left = BTN_OK.Left
            .Top = BTN_OK.Top
            .Visible = True
        End With

    End Sub

    ''' <summary>
    ''' Fills the form from the custom junction at CustomIndex: it copies that object into
    ''' FormJctObj, rebuilds the raw data set if one exists, and then fills the controls.
    ''' </summary>
    Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
        ' In EXE_Mode each failing line is skipped and the routine goes on. Outside EXE_Mode an
        ' error leaves the routine before the later steps, including the reset of LoadFlag.
        If EXE_Mode = True Then On Error Resume Next

        '''''''''''''''''''''''''''''''''''''''''''''''''
        ' Initialize things for form loading process
        LoadFlag = True
        '''''''''''''''''''''''''''''''''''''''''''''''''

        ' Set up all of the custom object data
        With ComponentData.CustomJctObj(CustomIndex)
            ' Prepares the custom object's data before it is copied into FormJctObj below.
            Call .SetUpCustomData(0)
        End With

        ' The copy must happen before TransferOptimizationData and TransferTransientData, which
        ' run next and work on the form's object.
        FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
        FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName
        TransferOptimizationData()
        TransferTransientData()

        ' Only raw data set 1 is checked and rebuilt. When it is absent, TempRawDataObj keeps
        ' whatever it held before.
        If ComponentData.CustomJctObj(CustomIndex).IsThereRawData(1) Then
            Dim CurKey As String
            Dim CurIndex As Integer

            ' Set new instance to avoid an updating old instance
            ' and causing invalid data assignments
            TempRawDataObj = Nothing
            ' A new RawDataSet is created so that parsing never writes into an instance that other
            ' code may still hold.
            TempRawDataObj = New RawDataSet

            ' The file name and RefKey are both set to "None" because the raw data comes from the
            ' custom object, not from a file.
            FormJctObj.RawDataFileName = "None"

            ' Setup for parsing
            CurKey = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
            ' The raw set is turned into its string form and then parsed back into the new object,
            ' starting at index 1.
            CurIndex = 1
            TempRawDataObj.ParseDataSetData(CurKey, CurIndex, True)
            TempRawDataObj.RefKey = "None"
        End If

        'Default user custom list back to no
        ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

        ' Controls are filled only after FormJctObj holds the copied custom data, and while
        ' LoadFlag is still True.
        Load_ValveData()

        ' The characteristic source is set after the valve data is loaded, because it depends on
        ' the values just filled in.
        Call SetCharacteristicSourceOnLoad()

        ' Finished Loading
        LoadFlag = False

        ' The highlight state is refreshed only if highlighting is on, and only after loading has
        ' finished.
        If HighlightOn = True Then ToggleHighlightTwice()
    End Sub


#End Region

#Region "Form Event Handlers"
    '*****************************************************************************************
    '   Date        Reason
    '   01/26/06    Only analyze grid for data when a user picks a valid #
    '   00/00/08    Added the automatic filling of firsts tex boxes
    '*****************************************************************************************
    Private Sub BTN_AutofillGrid_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AutofillGrid.Click

        ' Fills column 1 of GRD_PctOpen with percentages from 0 to 100 in steps of the chosen
        ' increment.
        Dim IncrementValueText As String
        Dim IncrementValue As Integer

        Dim CanDoFunction As Boolean
        Dim ErrMsg As String

        Dim UserRes As System.Windows.Forms.DialogResult

        Dim RowValue As Integer
        Dim TextValue As Integer

        IncrementValueText = CMB_AutofillGrid.Text

        CanDoFunction = True
        ' The increment comes from the combo text through CInteger, so only whole-number steps are
        ' produced.
        IncrementValue = CInteger(IncrementValueText)

        ' The checks run in order and leave ErrMsg set to the first failure. The row check allows
        ' 100/increment+1 rows, with fractional results rounding the need upward. For example, an
        ' increment of 10 needs 11 data rows, and an increment of 30 gives 4.33, so it needs at
        ' least 5 data rows, because row 0 is the header.
        If IncrementValue <= 0 Then
            ' Increment needs to be greater than 0

            ErrMsg = "Increment values must be greater than zero."
        ElseIf IncrementValue > 100 Then
            ' Increment needs to be less than or equal to 100

            ErrMsg = "Increment values cannot be greater than 100."
        ElseIf ((100 / IncrementValue) + 1) > GRD_PctOpen.Rows - 1 Then
            ' Increment value is too small

            ErrMsg = "The increment value will need more rows than the table has. " & _
                "Please increase the increment value."
        End If

        ' ErrMsg stays Nothing when every check passes, and IsNullOrEmpty treats Nothing as empty.
        If Not String.IsNullOrEmpty(ErrMsg) Then
            ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)

            With CMB_AutofillGrid
                ' Focus goes back to the increment combo only when it can take focus.
                If .Visible = True And .Enabled = True Then .Focus()

            End With
        Else
            With GRD_PctOpen
                Dim GridHasData As Boolean

                ' Double check if grid has data
                GridHasData = False
                ' Any non-empty cell in column 1 counts as existing data, and the scan stops at
                ' the first one found.
                For RowValue = 1 To .Rows - 1
                    If String.IsNullOrEmpty(.get_TextMatrix(RowValue, 1)) = False Then
                        GridHasData = True
                        Exit For
                    End If
                Next RowValue

                If GridHasData = True Then
                    ' A data exists so double check if their sure

                    ErrMsg = "Overwrite existing percentage data?"
                    UserRes = ShowMessage(ErrMsg, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me)

                    ' Answering No leaves the grid exactly as it was.
                    If UserRes = System.Windows.Forms.DialogResult.No Then Exit Sub
                End If

                ' Reset the grid
                .Select(1, 1, .Rows - 1, 1)
                ' Only the text of column 1, rows 1 to the end, is cleared; the other columns keep
                ' their values except the two row-1 cells set below.
                .Clear(C1.Win.C1FlexGrid.Classic.ClearWhereSettings.flexClearSelection, C1.Win.C1FlexGrid.Classic.ClearWhatSettings.flexClearText)

                ' Insert the values
                TextValue = 0
                RowValue = 1
                ' With an increment of 25, rows 1 to 5 get 0, 25, 50, 75 and 100, and the loop
                ' stops when TextValue reaches 125, leaving RowValue at 6.
                Do Until TextValue > 100

                    .set_TextMatrix(RowValue, 1, ToSTR(TextValue))

                    RowValue = RowValue + 1
                    TextValue = TextValue + IncrementValue
                Loop

                ' Check for the last value of 100.  This catches
                ' inconsistencies in the increment value (4, 6 etc)
                If CSingle(.get_TextMatrix(RowValue - 1, 1)) <> 100 Then
                    ' With an increment of 30, rows 1 to 4 hold 0, 30, 60 and 90, so row 5
                    ' receives "100". This extra row is the one the row check above allows for.
                    .set_TextMatrix(RowValue, 1, "100")
                End If

                ' Set up the last user positions
                .set_TextMatrix(1, 2, "0")
                ' Row 1 columns 2 and 3 are set to "0" so that the first row is complete.
                .set_TextMatrix(1, 3, "0")

                ' The view scrolls back to the top, and a cell outside the percent column is
                ' selected.
                .TopRow = 1
                ' select 2 cell so that scrolling is not on on the % column
                .Select(2, 2)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Handles the grid context menu. It first works out which grid the menu applies to from the
    ''' selected tabs, then runs the chosen action on that grid.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

        Me.Cursor = Cursors.WaitCursor


        ' If no tab condition below matches, EditGrid is still Nothing when it is passed to the
        ' action.
        Dim EditGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        'Set an object to the grid that needs to be edited
        If TAB_Specs.SelectedTab Is TAB_LossModel Then
            ' On the loss model tab the grid depends on the curve sub-tab: characteristic data or
            ' loss multipliers.
            If TAB_Curve.SelectedTabPage Is TAB_Characteristic_Data Then
                EditGrid = GRD_PctOpen
            ElseIf TAB_Curve.SelectedTabPage Is TAB_Curve_LossMultipliers Then
                EditGrid = GRD_LossMultiplier
            End If

        ElseIf TAB_Specs.SelectedTab Is TAB_Transient Then

            ' On the transient tab, the first-transient grid wins whenever it is visible;
            ' otherwise the second one is used.
            If GRD_TransientData_FirstTransient.Visible Then
                EditGrid = GRD_TransientData_FirstTransient
            Else
                EditGrid = GRD_TransientData_SecondTransient
            End If

        End If
        ' The menu is hidden before the chosen action runs.
        mEditGrid.Hide()


        ' Items are matched by name, and under Option Compare Text a difference in case alone
        ' still matches.
        Select Case e.ClickedItem.Name
            Case CStr(mPaste.Name)
                Call SpecWindowPasteMultipliers(EditGrid)
            Case CStr(mClear.Name)
                ClearGridGeneralized(EditGrid)
                ' After a clear, transient grids have their headers reloaded; the loss-model grids
                ' do not.
                If TAB_Specs.SelectedTab Is TAB_Transient Then
                    LoadTransientGridHeaders()
                End If
            Case CStr(mImport.Name)
                SpecWindowImportMultipliers(EditGrid)
            Case CStr(mCopy.Name)
                SpecWindowCopyMultipliers(EditGrid)
            Case CStr(mAddTime.Name)
                SpecWindowAddTimeOffset(EditGrid, Me)
            Case CStr(mChangeMaxDataPoints.Name)
                ' The data-point limit action also receives the form as its second argument, like
                ' the time-offset action.
                ChangeMaxAllowedDataPoints(EditGrid, Me)
        End Select

        ' The default cursor is restored after the action returns.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
        ' The axis maximum is read with CSingle, so the text box must hold a number before the
        ' graph is redrawn from FormJctObj.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text)
        DisplaySpecWinCurveData(Me, FormJctObj)
    End Sub

    Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
        ' Checked means the outlet elevation matches the inlet: the outlet box is disabled,
        ' blanked and given the form's colours. Unchecked re-enables it and starts it from the
        ' inlet elevation text.
        Select Case CHK_ElevationSame.CheckState
            Case System.Windows.Forms.CheckState.Checked
                TXT_ElevationOut.Enabled = False
                TXT_ElevationOut.Cursor = Cursor
                TXT_ElevationOut.BackColor = BackColor
                TXT_ElevationOut.Text = ""
            Case System.Windows.Forms.CheckState.Unchecked
                TXT_ElevationOut.Enabled = True
                TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
                TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                TXT_ElevationOut.Text = TXT_Elevation.Text

                With TXT_ElevationOut
                    If .Enabled = True And .Visible = True Then .Focus()
                End With

        End Select
        ' Inputs are validated after either change, and also when the state is Indeterminate,
        ' which neither case handles.
        ValidateControlInputs()
    End Sub

    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
        ' In EXE_Mode, errors in this handler are skipped line by line.
        If EXE_Mode Then On Error Resume Next ' Exepted errors are trapped in code below; this could hide an unexpected error that is not yet trapped.


        With CMB_BaseAreaType
            ' When nothing is selected, the user area text is cleared but its enabled state is
            ' left unchanged.
            If .SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                TXT_UserBaseArea.Text = ""
                'Is nothing selected

            Else

                ' None, table, downgauge and calculated types disable user entry. User area loads
                ' area units, and user diameter loads diameter units, into the same combo.
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue()
                    Case BaseAreaTypeEnum.areanone, BaseAreaTypeEnum.areatable, _
                    BaseAreaTypeEnum.areadowngaugeD1toD2, BaseAreaTypeEnum.areacalculated
                        ' BindStart is called only in the clearing branches, while BindEnd below
                        ' runs on every path.
                        CMB_UserBaseAreaUnits.BindStart()
                        'User area
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)
                    Case BaseAreaTypeEnum.baseareaUserArea
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Area_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled = True And .Visible = True Then .Focus()
                        End With
                    Case BaseAreaTypeEnum.baseareaUserDiameter
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled = True And .Visible = True Then .Focus()
                        End With
                End Select
            End If
        End With
        ' BindEnd closes the units update whichever branch ran above.
        CMB_UserBaseAreaUnits.BindEnd()

        ' The chosen base area is applied to the spec window before the valve is reprocessed.
        Call SetBaseAreaOnSpecWindow(Me)

        ' Valve processing is skipped when the handbook source is selected.
        If OPT_ValveSource_Handbook.Checked = False Then
            Call ProcessPipeValve()
        End If

        ' The highlight is refreshed whether or not the valve was reprocessed.
        ToggleHighlightTwice()

    End Sub

    Private Sub CMB_GenericValves_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_GenericValves.SelectedIndexChanged

        ' Unlike the base-area handler, this runs ProcessPipeValve with no check on the valve
        ' source.
        Call ProcessPipeValve()

    End Sub

    Private Sub CMB_UserBaseAreaUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_UserBaseAreaUnits.SelectedIndexChanged
        ' A change of units triggers valve processing with no check on the source or on LoadFlag.
        Call ProcessPipeValve()
    End Sub

#End Region


End Class
