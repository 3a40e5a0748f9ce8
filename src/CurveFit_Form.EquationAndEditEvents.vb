' The form's code here prints a graph, builds the text of the fitted equation, and reacts to edits
' in the configuration controls and the two grids. Most change handlers apply one rule to
' PumpConfigDataStatus: from NONE or Editing the status becomes Editing, and from CurveDone or
' View it becomes OtherData. Other statuses are left alone. Constants typed into GRD_Constants are
' written into ColCurveFitConstants and mark the curve done, and the graph is then redrawn.
' GRD_Data edits are gated by usage type and column data type, and values must parse as real
' numbers. Picking a tree node or the multiple-configuration option loads, clears or switches the
' current configuration.
#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1Ribbon

#End Region


Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Pump Form Data"

#End Region

#Region "Module Level Variable Declarations"

#End Region

#Region "Global Property Procedures"

#End Region

#Region "Form Procedures"

    ''' <summary>
    ''' The graph's back colour is swapped for the window colour while its bitmap is taken, and
    ''' restored at the end. The bitmap goes into a diagram at offset 10,10 with a 10-pixel margin
    ''' and is printed with the page configuration at index 4.
    ''' </summary>
    Private Sub BTN_PrintGraph_Click(gra As RENVEVIAGraph)
        Dim printForm As New Print_Form()
        Dim diagram As New AFTDiagram()
        Dim graphImage As New Northwoods.Go.GoImage()
        Dim oldBackColor As Color = gra.BackColor
        gra.BackColor = SystemColors.Window
        graphImage.Image = gra.GetBitmap()
        graphImage.Top = 10
        graphImage.Left = 10
        diagram.Document.Add(graphImage)
        diagram.Margin = New Padding(10)
        ' ExportAs is set on the object returned by Clone, not on the entry held in
        ' PrintPageConfigs.
        diagram.AFTPageConfiguration = Printer_Mod.PrintPageConfigs(4).Clone()
        diagram.AFTPageConfiguration.ExportAs = Printer_Mod.ExportEnum.jpg
        diagram.Print()
        gra.BackColor = oldBackColor
    End Sub

    ''' <summary>
    ''' The X name comes from the data type of grid column 1, refined by FlowType or PressureType.
    ''' The Y name comes from column 2. Example: a column 1 flow type with FlowType 0 and a column 2
    ''' head/pressure type with PressureType 1 gives "dP = a + bQ + cQ^2 + dQ^3 + eQ^4".
    ''' </summary>
    Public Function EquationString() As String
        Dim XVar As String
        Select Case ColDataType(1)
            Case colDataTypeEnum.colDataTypeVolMassFlow
                Select Case FlowType
                    Case 0
                        XVar = "Q"
                    Case 1
                        XVar = "m'"
                    Case 2
                        XVar = "V"
                    Case 3
                        XVar = "Re"
                End Select
            Case colDataTypeEnum.colDataTypeHeadPressure
                Select Case PressureType
                    Case 0
                        XVar = "dH"
                    Case 1
                        XVar = "dP"
                End Select
        End Select

        Dim YVar As String
        Select Case ColDataType(2)
            Case colDataTypeEnum.colDataTypeHeadPressure
                Select Case PressureType
                    Case 0
                        YVar = "dH"
                    Case 1
                        YVar = "dP"
                End Select
            Case colDataTypeEnum.colDataTypeKVariable
                YVar = "K"
            Case colDataTypeEnum.colDataTypeCvVariable
                YVar = "Cv"
            Case colDataTypeEnum.colDataTypeKvVariable
                YVar = "Kv"
            Case colDataTypeEnum.colDataTypeHeatRate
                YVar = "q"
            Case colDataTypeEnum.colDataTypeOverallHeatTransferCoefficient
                YVar = "U"
            ' NPSH and EffPower assign no Y name, so the result starts with " = " and takes the
            ' polynomial form.
            Case colDataTypeEnum.colDataTypeNPSH
            Case colDataTypeEnum.colDataTypeEffPower
        End Select

        ' Only a K column uses the form whose last term has a fitted exponent, e.g. "K = a + bQ +
        ' cQ^2 + dQ^e". Every other Y uses the quartic polynomial.
        If YVar <> "K" Then
            Return YVar & " = a + b" & XVar & " + c" & XVar & "^2 + d" & XVar & "^3 + e" & XVar & "^4"
        Else
            Return YVar & " = a + b" & XVar & " + c" & XVar & "^2 + d" & XVar & "^e"
        End If
    End Function

#End Region

#Region "Change Watch Events"

    ''' <summary>
    ''' The status is written through the field rather than the PumpConfigDataStatus property, and
    ''' only NONE is moved to Editing. UpdateEqn runs on every change of the curve order.
    ''' </summary>
    Private Sub CMB_CurveOrder_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_CurveOrder.SelectedIndexChanged
        If mvarPumpConfigDataStatus = ConfigStatus.statusNONE Then mvarPumpConfigDataStatus = ConfigStatus.statusEditing
        UpdateEqn()
    End Sub

    ''' <summary>
    ''' Editing before any curve exists keeps the status at Editing. Editing after the curve is
    ''' fitted or while viewing becomes OtherData, so the change is flagged without invalidating the
    ''' curve.
    ''' </summary>
    Private Sub CMB_ImpellerDia_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_ImpellerDia.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

    ''' <summary>
    ''' A units change follows the same status rule as the diameter text.
    ''' </summary>
    Private Sub CMB_ImpellerDiaUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_ImpellerDiaUnits.SelectedIndexChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

    ''' <summary>
    ''' Speed text follows the same status rule.
    ''' </summary>
    Private Sub CMB_RPM_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_RPM.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

    ''' <summary>
    ''' Corrected speed follows the same status rule.
    ''' </summary>
    Private Sub CMB_CorrectedSpeed_TextChanged(sender As Object, e As EventArgs) Handles CMB_CorrectedSpeed.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

    ''' <summary>
    ''' The guide vane angle follows the same status rule.
    ''' </summary>
    Private Sub CMB_IGV_Angle_TextChanged(sender As Object, e As EventArgs) Handles CMB_IGV_Angle.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

#End Region

#Region "Form & Object Events"

    ''' <summary>
    ''' The static value is initialised once, on the first call, and then overwritten with the
    ''' current index on every tab change.
    ''' </summary>
    Private Sub TAB_Data_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TAB_Data.SelectedPageChanged
        Static PrevTabNum As Integer = TAB_Data.SelectedIndex
        PrevTabNum = TAB_Data.SelectedIndex
    End Sub

    ''' <summary>
    ''' When EXE_Mode is set, errors in this handler are skipped instead of raised.
    ''' </summary>
    Private Sub TVW_PumpConfigs_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TVW_PumpConfigs.AfterSelect
        If EXE_Mode Then
            On Error Resume Next
        End If
        'GET THE TAG FROM THE NODE AND ASSIGN TO THE OLD INDEX
        If TVW_PumpConfigs.SelectedNode.Nodes.Count > 0 Or TVW_PumpConfigs.SelectedNode.Parent Is Nothing Then
            ' A node with children or with no parent is not a configuration. The form clears the
            ' fields, sets no current configuration (0), locks the tabs and disables Delete.
            ClearPumpConfig()
            mvarCurrentConfig = 0
            Call EnableTabs(False)
            BTN_Delete.Enabled = False
        Else
            BTN_Delete.Enabled = True
            ' A leaf node's Tag holds its configuration number, which LoadConfigData uses to fill
            ' the form.
            mvarCurrentConfig = TVW_PumpConfigs.SelectedNode.Tag
            Call LoadConfigData()
            ' View is set after loading, so any status the change handlers set while the fields
            ' fill is replaced by View.
            PumpConfigDataStatus = ConfigStatus.statusView
        End If
    End Sub


    ''' <summary>
    ''' The compressor map name follows the same status rule as the other configuration fields.
    ''' </summary>
    Private Sub TXT_CompressorMap_ConfigName_TextChanged(sender As Object, e As EventArgs) Handles TXT_CompressorMap_ConfigName.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

    ''' <summary>
    ''' Each time the form is activated, the current configuration is highlighted again, with False
    ''' passed.
    ''' </summary>
    Private Sub CurveFitConfigurationForm_Activated(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Activated
        Call HighlightCurrentConfig(False)
    End Sub

    ''' <summary>
    ''' By this point ValidateEdit has stored the new constant, so the graph redraw picks it up.
    ''' </summary>
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit
        UpdateGraph(0)
    End Sub

    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
        ' Column 0 holds labels. Rows whose RowData is zero or negative carry no constant index,
        ' so editing is refused for both.
        If eventArgs.Col < 1 Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
            eventArgs.Cancel = True
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Empty text is stored as 0. Text that does not parse as Single shows a message and cancels,
    ''' which keeps the editor open.
    ''' </summary>
    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_Constants.ValidateEdit
        With GRD_Constants
            Dim ValidateEditVal As Single
            If String.IsNullOrEmpty(.EditText) Then
                .EditText = "0"
            ElseIf Not Single.TryParse(.EditText, ValidateEditVal) Then
                Call ShowMessage("Only real numbers are allowed for loss factors. " & "Please select a loss factor.")
                eventArgs.Cancel = True
                Exit Sub
            End If
            ' RowData packs equation number times 100 plus value number. For example, 203 gives
            ' equation 2 (203 \ 100) and value 3 (203 - 200).
            Dim combined_index = CInt(.RowData(eventArgs.Row))
            Dim equationNumber = CInt(combined_index \ 100)
            Dim valueNumber = CInt(combined_index - equationNumber * 100)
            ColCurveFitConstants(equationNumber).ConstVal(valueNumber) = CSng(.EditText)
            ' Any accepted constant edit sets CurveDone, whatever the previous status was.
            PumpConfigDataStatus = ConfigStatus.statusCurveDone
            eventArgs.Cancel = False
        End With
    End Sub

    ''' <summary>
    ''' When EXE_Mode is set, errors are skipped instead of raised.
    ''' </summary>
    Private Sub GRD_Data_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Data.BeforeEdit

        If EXE_Mode Then
            On Error Resume Next
        End If

        With GRD_Data
            eventArgs.Cancel = False

            ' The combo list is cleared first, so a dropdown set for a previous cell does not
            ' carry over to this one.
            .ComboList = ""

            If eventArgs.Col < 1 Then
                eventArgs.Cancel = True
                Exit Sub
            End If

            ' Only frozen header rows get extra rules here. Row 1 holds the parameter choice and
            ' row 2 its units. Cells below the frozen rows stay editable.
            If eventArgs.Row <= .FrozenRows Then

                Select Case eventArgs.Row

                    Case 1  'Display Parameters


                        ' Property-table and non-Newtonian usages lock the parameter row. K
                        ' columns are also locked. Other columns get a parameter dropdown from
                        ' SetGridParameterComboBoxLists.
                        Select Case mvarFormUsageType
                            Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, _
                                 formusageEnum.formusageSpecialValve, formusageEnum.formusageSolidProperties,
                                 formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                                eventArgs.Cancel = True
                            Case Else
                                Select Case ColDataType(eventArgs.Col)
                                    Case colDataTypeEnum.colDataTypeKVariable
                                        eventArgs.Cancel = True
                                    Case Else
                                        Call SetGridParameterComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                        ' The list was reset to empty text above, so Nothing here
                                        ' can only come from the helper, and the edit is then
                                        ' refused.
                                        If .ComboList Is Nothing Then eventArgs.Cancel = True
                                End Select
                        End Select
                        If eventArgs.Cancel Then Exit Sub
                    Case 2  'Units

                        ' For property tables, units can be edited only in columns tied to a
                        ' property object (index 0 or more) or in temperature columns. Special
                        ' valves lock the units row, and for other usages only K columns are
                        ' locked.
                        Select Case mvarFormUsageType
                            Case formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties, formusageEnum.formusageSolidProperties
                                If ColPropertyObjIndex(eventArgs.Col) >= 0 Then
                                    Call SetGridParameterUnitsComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                Else
                                    If ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeTemperature Then
                                        Call SetGridParameterUnitsComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                    Else
                                        eventArgs.Cancel = True
                                    End If
                                End If
                            Case formusageEnum.formusageFluidProperties
                                If ColPropertyObjIndex(eventArgs.Col) >= 0 Then
                                    Call SetGridParameterUnitsComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                Else
                                    If ColDataType(eventArgs.Col) = colDataTypeEnum.colDataTypeTemperature Then
                                        Call SetGridParameterUnitsComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                    Else
                                        eventArgs.Cancel = True
                                    End If
                                End If
                            Case formusageEnum.formusageSpecialValve
                                eventArgs.Cancel = True
                            Case Else
                                Select Case ColDataType(eventArgs.Col)
                                    Case colDataTypeEnum.colDataTypeKVariable
                                        eventArgs.Cancel = True
                                    Case Else
                                        Call SetGridParameterUnitsComboBoxLists(eventArgs.Col, eventArgs.Cancel)
                                End Select
                        End Select
                        If eventArgs.Cancel Then Exit Sub
                End Select

            End If
        End With

    End Sub

    Private Sub GRD_Data_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Data.KeyDownEdit
        Dim PasteStr As String

        ' Ctrl+Shift+F fills sample data. If row 3, column 1 has text, the raw data is cleared;
        ' otherwise the whole grid is cleared.
        If eventArgs.KeyCode = Keys.F And eventArgs.Shift And eventArgs.Control Then
            With GRD_Data

                If Not String.IsNullOrEmpty(.TextMatrix(3, 1)) Then ClearRawData(EditGridEnum.editgridData) Else ClearGrid(EditGridEnum.editgridData)
                Try
                    ' For pump usage, a 3-by-3 block goes into rows 3-5 and columns 1-3 through
                    ' Clip. Tabs separate columns and CRLF separates rows. Any error while pasting
                    ' is ignored.
                    If mvarFormUsageType = formusageEnum.formusagePump Then
                        PasteStr = "0" & vbTab & "100" & vbTab & "70"
                        PasteStr = PasteStr & vbCrLf & "100" & vbTab & "90" & vbTab & "85"
                        PasteStr = PasteStr & vbCrLf & "200" & vbTab & "70" & vbTab & "40"
                        .Select(3, 1, 5, 3)
                        .Clip = PasteStr
                        GRD_Data.FinishEditing(True)
                    End If
                Catch
                End Try
            End With

        ElseIf eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.V Then
            PasteFromClipboard(GRD_Data)
            GRD_Data.Select(3, 1)
        End If


    End Sub

    ''' <summary>
    ''' Only rows below the frozen header rows are checked. Empty text is accepted, and text that
    ''' fails Single.TryParse shows a message chosen by usage and component type, then cancels the
    ''' edit.
    ''' </summary>
    Private Sub GRD_Data_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_Data
            If eventArgs.Row > .FrozenRows Then
                If Not String.IsNullOrEmpty(.EditText) Then
                    Dim res_Single As Single
                    If Not Single.TryParse(.EditText, res_Single) Then
                        Dim ValidateEditMessageText As String
                        Select Case mvarFormUsageType
                            Case formusageEnum.formusagePump
                                Select Case PumpCompType
                                    Case pumpcomptypeEnum.pumpcomptypePump
                                        ValidateEditMessageText = "Only real numbers are allowed for pump data. " & "Please enter a new value."
                                    Case pumpcomptypeEnum.pumpcomptypeCompressor, pumpcomptypeEnum.pumpcomptypeCompressorMap
                                        ValidateEditMessageText = "Only real numbers are allowed for compressor data. " & "Please enter a new value."
                                    Case pumpcomptypeEnum.pumpcomptypeFan
                                        ValidateEditMessageText = "Only real numbers are allowed for fan data. " & "Please enter a new value."
                                End Select
                            Case formusageEnum.formusageNonPumpJct
                                ValidateEditMessageText = "Only real numbers are allowed for loss factors. " & "Please enter a new loss factor."
                            Case formusageEnum.formusageFluidProperties, formusageEnum.formusagePipeProperties, formusageEnum.formusageInsulationProperties _
                                , formusageEnum.formusageSolidProperties, formusageEnum.formusageCheckValveDecelData
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case formusageEnum.formusageSpecialValve
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case formusageEnum.formusageHexHeatRate
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case formusageEnum.formusageHexOverallHeatTransferCoefficient
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, formusageEnum.formusageNSLHerschelBulkley
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case formusageEnum.formusageReliefValve
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                            Case Else
                                ValidateEditMessageText = "Only real numbers are allowed. " & "Please enter a new value."
                        End Select
                        Call ShowMessage(ValidateEditMessageText, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
                eventArgs.Cancel = False
            End If
        End With
    End Sub

    Private Sub OPT_ConfigurationMethod_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles OPT_ConfigurationMethod_Simple.CheckedChanged, OPT_ConfigurationMethod_Multiple.CheckedChanged
        ' Both radio buttons raise this event when checked and when unchecked, so only the one
        ' being checked acts.
        If CType(eventSender, RadioButton).Checked Then
            Select Case CType(eventSender, RadioButton).Name
                Case OPT_ConfigurationMethod_Simple.Name
                    PNL_PumpConfigs.Hide()
                    ' Simple mode hides the configuration tree and shrinks the form. The
                    ' configuration type becomes Simple unless it is already configOther.
                    MinimumSize = New Size(New Point(610, 430))
                    Me.Width = SinglePumpFormWidth
                    Call EnableTabs(True)
                    If mvarConfigType <> pumpconfigtype.configOther Then mvarConfigType = pumpconfigtype.configSimple
                    LBL_RefDensityAllConfigs.Visible = False
                Case OPT_ConfigurationMethod_Multiple.Name
                    ' The status is used as a Boolean, so any nonzero value counts as unsaved
                    ' work. Accept is tried first. If the status is still nonzero afterwards, the
                    ' form returns to Simple and stops.
                    If PumpConfigDataStatus Then
                        BTN_Accept_Click(BTN_Accept, New EventArgs())
                        If PumpConfigDataStatus Then
                            ' Checking Simple raises its CheckedChanged, which runs the simple
                            ' branch above.
                            OPT_ConfigurationMethod_Simple.Checked = True
                            Exit Sub
                        End If
                    End If
                    PNL_PumpConfigs.Show()
                    MinimumSize = New Size(New Point(795, 520))
                    Me.Width = 900
                    ' With exactly one configuration, that configuration becomes current and the
                    ' tabs open. Otherwise none is current (0) until a tree node is picked.
                    If mvarNumPumpConfigs = 1 Then
                        mvarCurrentConfig = 1
                        Call EnableTabs(True)
                    Else
                        mvarCurrentConfig = 0
                        Call EnableTabs(False)
                    End If
                    mvarConfigType = pumpconfigtype.configMultiple
                    Call BuildConfigTree()
                    Call HighlightCurrentConfig(True)
                    LBL_RefDensityAllConfigs.Visible = True
                    If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                        LBL_RefDensityAllConfigs.BringToFront()
                        LBL_RefDensityAllConfigs.Left = 200
                        ' The label's original Top is captured only on the first pass. Each switch
                        ' then sets it 10 pixels above that original value instead of moving it up
                        ' 10 more every time.
                        Static refDensityLabelTop As Integer = LBL_RefDensityAllConfigs.Top
                        LBL_RefDensityAllConfigs.Top = refDensityLabelTop - 10
                        LBL_RefDensityAllConfigs.Width = 240
                        LBL_RefDensityAllConfigs.Height = 15
                    End If
                    ' The button flash is skipped while LoadFlag is set.
                    If Not LoadFlag Then
                        Call ButtonFlash(True)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The configuration name follows the same status rule as the other configuration fields.
    ''' </summary>
    Private Sub TXT_ConfigName_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TXT_ConfigName.TextChanged
        Select Case PumpConfigDataStatus
            Case ConfigStatus.statusNONE, ConfigStatus.statusEditing
                PumpConfigDataStatus = ConfigStatus.statusEditing
            Case ConfigStatus.statusCurveDone, ConfigStatus.statusView
                PumpConfigDataStatus = ConfigStatus.statusOtherData
        End Select
    End Sub

#End Region

#Region "Initialization"


#End Region

#Region "Grid Data Property Procedures"


#End Region

End Class
