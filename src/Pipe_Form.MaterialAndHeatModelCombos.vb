' Event handlers for the pipe form's combo boxes: heat transfer model, number of insulations, pipe
' material, diameter and non-cylindrical dimension units, friction type, and linking or copying
' data from other pipes. Several pieces of state are shared across them. LoadFlag holds back
' reactions while a pipe is being loaded, and LastHTModelType remembers the previous heat transfer
' model so insulation data moves between the grid and the data structure only on a real change.
' Each unit combo's Tag keeps its previous unit so values can be rescaled. When HighlightOn is
' set, results are refreshed through ToggleHighlightTwice. Option Compare Text makes every string
' comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Drawing
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Order matters here. Grid insulation data is saved under the old model first, then
	''' ConfigureHeatTransferTab reshapes the tab for the new one, then data is copied back into the
	''' grid. LastHTModelType is updated last, so the next call compares against this selection.
	''' </summary>
	Private Sub CMB_HeatTransferModel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' In EXE_Mode, any runtime error in this handler is skipped and execution resumes at the
        ' next statement.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The area ratio controls are hidden on every call, including calls that leave at the
        ' early exits below, and nothing in this handler shows them again.
        LBL_HTAreaRatio.Visible = False
		TXT_HTAreaRatio.Visible = False

        ' Outside loading, reselecting the current model does nothing. During loading, the handler
        ' always continues so the tab is configured for the loaded model.
        If LoadFlag = False And CMB_HeatTransferModel.RENVEVIAListSelectedValue = LastHTModelType Then Exit Sub
        If CMB_HeatTransferModel.SelectedItem Is Nothing Then Exit Sub

        ' Captured before FillComboNumInsulations can rebuild the list, so the previous insulation
        ' count can be restored when no data transfer is needed.
        Dim PrevInsuationIndx As Integer = CMB_NumInsulations.SelectedIndex
        ' Models 2, 5, 6 and 7 keep insulation data in the grid. Whenever the previous model was
        ' one of these and no load is in progress, the grid contents are stored before the tab is
        ' reconfigured, whatever the new model is.
        If ((LastHTModelType = 2 Or LastHTModelType = 5 Or LastHTModelType = 6 Or LastHTModelType = 7) And LoadFlag = False) Then TransferInsulationDataFromHTGrid() 'store any existing data from the grid into the data structure

		ConfigureHeatTransferTab(CMB_HeatTransferModel.RENVEVIAListSelectedValue)

		If CMB_HeatTransferModel.RENVEVIAListSelectedValue = 3 Then
			LBL_ConstHeatFluxMsg.Visible = True
		Else
			LBL_ConstHeatFluxMsg.Visible = False
		End If

        ' Models 0, 1, 3 and 4 need no insulation list or grid work.
        Select Case CMB_HeatTransferModel.RENVEVIAListSelectedValue

            Case 0, 1, 3, 4

            Case 2, 5, 6

                ' Model 6 uses its own insulation-count list (the True argument), so moving into
                ' or out of 6 rebuilds the list. No value can equal both 2 and 5, so the third
                ' test's first part is always true. Selecting 2 or 5 therefore rebuilds with False
                ' whenever the first two branches did not apply.
                If (LastHTModelType <> 6) And (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6) Then
                    FillComboNumInsulations(True)
                ElseIf (LastHTModelType = 6) And (CMB_HeatTransferModel.RENVEVIAListSelectedValue <> 6) Then
                    FillComboNumInsulations(False)
                ElseIf ((LastHTModelType <> 2) Or (LastHTModelType <> 5)) And ((CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2) Or (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5)) Then
                    FillComboNumInsulations(False)
                End If

                ' Insulation data is copied into the grid in two cases: when arriving from a model
                ' outside 2, 5, 6 and 7, or when moving between two different models of that
                ' group. For example, going from 5 to 2 saves the grid at the earlier line,
                ' rebuilds the list and then reloads the grid here.
                If LastHTModelType <> 2 And LastHTModelType <> 5 And LastHTModelType <> 6 And LastHTModelType <> 7 And LoadFlag = False Then
                    'we've changed from a model that did not send insulation data to the data structure to one that does so we need to copy insulation data to the structure
                    TransferInsulationDataToHTGrid()
                ElseIf (LastHTModelType = 2 And (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7)) Or (LastHTModelType = 5 And (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7)) Or (LastHTModelType = 6 And (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 7)) Or (LastHTModelType = 7 And (CMB_HeatTransferModel.RENVEVIAListSelectedValue = 2 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 5 Or CMB_HeatTransferModel.RENVEVIAListSelectedValue = 6)) Then
                    'we've changed from a model that sends insulation data to the data structure to one that does so
                    TransferInsulationDataToHTGrid()
                Else
                    'otherwise is model that sends insulation data to the data structure and we're selected the same model
                    'make sure the number of insulations is still visible
                    CMB_NumInsulations.RENVEVIAListSetSelectedItem(PrevInsuationIndx, True)
                End If

            Case 7
                If Me.CMB_Geometry.RENVEVIAListSelectedValue = 4 Then 'linear resistance geometry not allowed when buried pipe heat transfer model is used
                    Dim TempMsg As String = "The Buried Pipe heat transfer model cannot be used with Linear Resistance Geometry. The Heat Transfer Model was set to Convective Heat Transfer."
                    Common_Mod.ShowMessage(TempMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    Me.CMB_HeatTransferModel.SelectedIndex = CMB_HeatTransferModel.RENVEVIAListGetIndex(2)
                End If
                ' On entering model 7 outside loading, the single-insulation list is rebuilt and
                ' wall data is pulled into the grid. Otherwise the previous insulation count is
                ' reselected.
                If (LastHTModelType <> 7) And (LoadFlag = False) Then
                    'we've changed to the buried pipe heat transfer model, which can only have 1 insulation... look for wall data to copy
                    FillComboNumInsulations(False)
                    TransferInsulationDataToHTGrid()
                Else
                    CMB_NumInsulations.RENVEVIAListSetSelectedItem(PrevInsuationIndx, True)
                End If
        End Select
        ' Toggling highlighting twice refreshes the displayed calculation results, as the other
        ' handlers' comments note.
        If HighlightOn Then ToggleHighlightTwice()
        ' The tab's indicator is rechecked only when heat transfer is modeled and no load is in
        ' progress.
        If IsHeatTransferModeled() And LoadFlag = False Then CheckHeatTransferOnTab()
        GRD_HeatTransfer.Refresh()
        LastHTModelType = CMB_HeatTransferModel.RENVEVIAListSelectedValue
    End Sub

	''' <summary>
	''' Sets the fittings-and-losses tab image: index 0 when the tab holds data, -1 for no image.
	''' With equivalent lengths shown, the test is a total adjustment greater than zero, so "0" or a
	''' negative value clears the image. Otherwise the test is whether the summary list has any
	''' entries.
	''' </summary>
	Private Sub CheckAdditionalLossesOnTab()

		Dim TempControlAdj As String
        Dim TabObj As RENVEVIATabPage = TAB_FittingsAndLosses

        ' Trims spaces from the tab caption, so repeated calls leave the text without leading or
        ' trailing whitespace.
        TabObj.Text = TAB_FittingsAndLosses.Text.Trim

        If TGL_ShowEquivLengths.IsOn Then
            TempControlAdj = TXT_EquivLength_TotalAdj.Text
            If CSingle(TempControlAdj, False, False) > 0 Then
                TabObj.ImageIndex = 0
            Else
                TabObj.ImageIndex = -1
            End If
        Else
            If LST_Summary.Items.Count > 0 Then
                TabObj.ImageIndex = 0
            Else
                TabObj.ImageIndex = -1
            End If
        End If

        TabObj = Nothing

    End Sub

	''' <summary>
	''' Rescales the inner diameter when its unit changes. The Tag holds the previous unit, and the
	''' value goes through feet: new = old × Convert_To_Feet(oldUnit) × Convert_From_Feet(newUnit).
	''' For example, if those helpers give 1/12 for inches and 1 for feet, 24 in becomes 2 ft.
	''' </summary>
	Private Sub CMB_InnerDiameterUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_InnerDiameterUnits.SelectedIndexChanged

        Dim TempUnitsString As String
        Dim TempTagString As String
        Dim TempValueSingle As Single
        Dim NewValueSingle As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Unit text that UnitsExist does not recognise stops the handler before either the value
        ' or the Tag is touched.
        If UnitsExist(CMB_InnerDiameterUnits.Text) = False Then Exit Sub

        ' For geometry 3, the tube diameter and coil diameter (TXT_NonCylinder1) are compared
        ' after both are converted to feet. A tube equal to the coil also counts as invalid: the
        ' diameter is cleared and focus returns to it if possible. DiaChngEffect is not called for
        ' geometry 3 here.
        If getGeometryIndex() = 3 And Not String.IsNullOrEmpty(Me.TXT_NonCylinder1.Text) And Not String.IsNullOrEmpty(Me.TXT_InnerDiameter.Text) Then
            If Convert_To_Feet(Me.CMB_InnerDiameterUnits.Text) * CSingle(Me.TXT_InnerDiameter.Text, False, False) >= Convert_To_Feet(Me.CMB_NonCylinder1Units.Text) * CSingle(Me.TXT_NonCylinder1.Text, False, False) Then
                Dim TempWarning As String = "A tube diameter greater than a coil diameter is not physically meaningful. Please select a tube diameter that is smaller than the coil diameter."
                Common_Mod.ShowMessage(TempWarning, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                With Me.TXT_InnerDiameter
                    .Text = ""
                    If .Visible And .Enabled Then
                        .Focus()
                    End If
                End With
            End If
        Else
            DiaChngEffect()
        End If

        With CMB_InnerDiameterUnits

            If Not String.IsNullOrEmpty(TXT_InnerDiameter.Text) Then
                ' Conversion happens only when MST is selected or geometry is 1, 2 or 4. Otherwise
                ' the number stays as typed and only the unit label changes.
                If IsMSTSelected() Or (getGeometryIndex() = 1 Or getGeometryIndex() = 2 Or getGeometryIndex() = 4) Then
                    TempUnitsString = .Text
                    TempTagString = .Tag
                    TempValueSingle = CSingle(TXT_InnerDiameter.Text, False, False)

                    ' If either the previous or the new unit is empty, for example on first use
                    ' before a Tag is set, the diameter is cleared instead of converted.
                    If Not String.IsNullOrEmpty(TempTagString) And Not String.IsNullOrEmpty(TempUnitsString) Then
                        NewValueSingle = (TempValueSingle * Convert_To_Feet(TempTagString)) * Convert_From_Feet(TempUnitsString)
                        TXT_InnerDiameter.Text = ToSTR(NewValueSingle)
                    Else
                        TXT_InnerDiameter.Text = ""
                    End If
                End If
            End If

            ' The Tag is updated even when no conversion ran, so the next unit change converts
            ' from this unit.
            .Tag = .Text

        End With

    End Sub

	Private Sub CMB_Length_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

	End Sub

	''' <summary>
	''' The link list text begins with the pipe's tag number followed by a space. For example, "12
	''' Main" gives tag 12. That tag is mapped to a pipe index, and the pipe's size-range name is
	''' selected in LST_SizeRanges. If the name is empty or not found, the current selection is left
	''' as it is.
	''' </summary>
	Private Sub CMB_LinkToPipe_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_LinkToPipe.SelectedIndexChanged

        Dim TempWorkString As String
        Dim TempPipeTag As Integer
        Dim TempPipeIndex As Integer
        Dim TempSizeGroupingString As String
        Dim TempIndex As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        If CMB_LinkToPipe.SelectedIndex < 0 Then Exit Sub

        TempWorkString = CMB_LinkToPipe.Text.Substring(0, CMB_LinkToPipe.Text.IndexOf(" "))
        TempPipeTag = CInteger(TempWorkString, False)
        TempPipeIndex = PipeIndexFromTag(TempPipeTag)
        TempSizeGroupingString = PipeObj(TempPipeIndex).PipeSizeRangeName
        If EmptyString(TempSizeGroupingString) = False Then
            TempIndex = Find_ListBox_ListIndex(LST_SizeRanges, TempSizeGroupingString, False, False)
            If TempIndex >= 0 Then LST_SizeRanges.SetSelected(TempIndex, True)
        End If

    End Sub

	''' <summary>
	''' Two paths. "(User Specified)" empties the size and type lists, forces unspecified friction
	''' and opens the dimension fields for manual entry. Any other material narrows the geometry
	''' list to that material's geometry, loads its sizes, selects the first size and runs the type
	''' handler. If the library has no match, it falls back to "(User Specified)".
	''' </summary>
	Private Sub CMB_Material_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Material.SelectedIndexChanged
        Dim SizeUnitsStr, TempGeometryText As String
		Dim SelectedSpecificMaterailGeometry As Integer
        Dim TempListIndex As Integer
        TempGeometryText = ""

        If EXE_Mode Then On Error Resume Next

        If CMB_Material.SelectedItem Is Nothing Then Exit Sub
        If CMB_Material.Text = "(User Specified)" Then
            ' Each BindStart/BindEnd pair brackets list edits, as the geometry block below shows.
            ' Here nothing is added between them.
            CMB_Size.BindStart()
            CMB_Size.BindEnd()
            CMB_Type.BindStart()
            CMB_Type.BindEnd()

            CMB_Size.Enabled = False
            CMB_Type.Enabled = False
            LBL_Size.Enabled = False
            LBL_Type.Enabled = False

            OPT_FrictionDatabase_Unspecified.Checked = True
            OPT_FrictionDatabase_Database.Enabled = False
            CMB_FrictionDatabase.Enabled = False

            EnableTextBox(Me.TXT_Friction, True, False, False)
            CMB_FrictionUnits.Enabled = True

            TXT_WallThickness.Text = ""
            TXT_ModulusElasticity.Text = ""
            TXT_PoissonRatio.Text = ""

            EnableTextBox(Me.TXT_InnerDiameter, True, False, False)
            EnableTextBox(Me.TXT_NonCylinder1, True, False, False)
            EnableTextBox(Me.TXT_NonCylinder2, True, False, False)
            ' Wall thickness, modulus and Poisson ratio can be edited only when the wavespeed is
            ' calculated.
            If OPT_Wavespeed_Calculated.Checked Then
                EnableTextBox(Me.TXT_WallThickness, True, False, False)
                EnableTextBox(Me.TXT_ModulusElasticity, True, False, False)
                EnableTextBox(Me.TXT_PoissonRatio, True, False, False)
            Else
                EnableTextBox(Me.TXT_WallThickness, False, False, False)
                EnableTextBox(Me.TXT_ModulusElasticity, False, False, False)
                EnableTextBox(Me.TXT_PoissonRatio, False, False, False)
            End If

			LoadPipeGeometries(Me.CMB_Geometry)

            TXT_InnerDiameter.Text = ""
            ' The current unit text is saved before the unit list is reloaded and reselected
            ' afterwards, so the user's unit choice survives the reload. The same is done for
            ' friction units below.
            SizeUnitsStr = CMB_InnerDiameterUnits.Text
            Load_Diameter_Units(CMB_InnerDiameterUnits)
            Change_ComboBox_ListIndex(CMB_InnerDiameterUnits, SizeUnitsStr, False, False, False)

            TXT_Friction.Text = ""
            SizeUnitsStr = CMB_FrictionUnits.Text
            Load_Diameter_Units(CMB_FrictionUnits)
            Change_ComboBox_ListIndex(CMB_FrictionUnits, SizeUnitsStr, False, False, False)

            Load_Roughness_Text(CMB_FrictionType)

            If HighlightOn Then ToggleHighlightTwice() 'update calculation results

        Else 'load in sizes
            OPT_FrictionDatabase_Database.Enabled = True
            CMB_FrictionDatabase.Enabled = True
            SelectedSpecificMaterailGeometry = CMB_Material.RENVEVIAListSelectedValue

            ' A value above zero identifies a library material. The geometry list is rebuilt to
            ' hold only that material's geometry, and SuppressGeometryChangedEvent is set while
            ' this happens. The previous geometry text is kept so the geometry handler is called
            ' once, by hand, only when the geometry text actually changed.
            If SelectedSpecificMaterailGeometry > 0 Then
                With CMB_Geometry
                    TempGeometryText = CMB_Geometry.RENVEVIAListSelectedNameText

                    SuppressGeometryChangedEvent = True
                    .BindStart()

                    .RENVEVIAListAdd(GeometryText(PipeMaterialList(SelectedSpecificMaterailGeometry).Geometry), PipeMaterialList(SelectedSpecificMaterailGeometry).Geometry)

                    .BindEnd()
                    CMB_Geometry.RENVEVIAListSetSelectedItem(PipeMaterialList(SelectedSpecificMaterailGeometry).Geometry, True)
                    SuppressGeometryChangedEvent = False

                End With
            End If

            LBL_Size.Enabled = True
            CMB_Size.Enabled = True
            LBL_Type.Enabled = False
            CMB_Type.Enabled = False
            TXT_InnerDiameter.Text = ""

            CMB_InnerDiameterUnits.BindStart()
            CMB_InnerDiameterUnits.BindEnd()

            Load_User_PipeSizes()

            ' TempListIndex acts as a flag. It is set to -1 when the size list or the type list is
            ' empty, and that signals a failed library lookup at the end of the handler.
            TempListIndex = 0
            If CMB_Size.RENVEVIAList.Count > 0 Then
                CMB_Size.SelectedItem = CMB_Size.RENVEVIAList.Item(0)
            Else
                TempListIndex = -1
            End If

            If CMB_Type.RENVEVIAList.Count > 0 Then
                ' The type handler is called directly so the data for the selected type is applied
                ' now.
                CMB_Type_SelectedIndexChanged(CMB_Type, New System.EventArgs())
            Else
                TempListIndex = -1
            End If

            If TempListIndex <> -1 Then
                If CMB_Geometry.RENVEVIAListSelectedNameText <> TempGeometryText Then
                    CMB_Geometry_SelectedIndexChanged(Nothing, Nothing)
                End If
            End If


            If HighlightOn Then ToggleHighlightTwice() 'update calculation results

            ' The warning appears only when the lookup failed and the pipe has a real material,
            ' size and type (none equal to "None"). The material is then reset to "(User
            ' Specified)". If this changes the index, SelectedIndexChanged is raised, and through
            ' the Handles clause the user-specified branch above runs.
            If TempListIndex = -1 And (FormPipeObj.Material <> "None" And FormPipeObj.Size <> "None" And FormPipeObj.MaterialType <> "None") Then
                ' Restores the normal cursor before the message box is shown.
                Windows.Forms.Cursor.Current = Cursors.Default
				Dim builder As New StringBuilder()
                builder.AppendLine("Could not find pipe material in user library:")
                builder.Append(" "c, 4).Append(FormPipeObj.Material).Append(", ").Append(FormPipeObj.Size).Append(", ").AppendLine(FormPipeObj.MaterialType)
                ShowMessage(builder, MessageBoxButtons.OK, MessageBoxIcon.None, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
                CMB_Material.SelectedIndex = Find_ComboBox_ListIndex(CMB_Material, "(User Specified)", False, False)
            End If

		End If

    End Sub


    ''' <summary>
    ''' Same Tag-through-feet rescaling as the inner diameter, but only when MST is selected. The
    ''' hydraulic diameter is recomputed after every unit change, converted or not.
    ''' </summary>
    Private Sub CMB_NonCylinder1Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_NonCylinder1Units.SelectedIndexChanged

        Dim TempUnitsString As String
        Dim TempTagString As String
        Dim TempValueSingle As Single
        Dim NewValueSingle As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        With CMB_NonCylinder1Units

            If Not String.IsNullOrEmpty(TXT_NonCylinder1.Text) Then
                If IsMSTSelected() Then
                    TempUnitsString = .Text
                    TempTagString = .Tag
                    TempValueSingle = CSingle(TXT_NonCylinder1.Text, False, False)

                    If Not String.IsNullOrEmpty(TempTagString) And Not String.IsNullOrEmpty(TempUnitsString) Then
                        NewValueSingle = (TempValueSingle * Convert_To_Feet(TempTagString)) * Convert_From_Feet(TempUnitsString)
                        TXT_NonCylinder1.Text = ToSTR(NewValueSingle)
                    Else
                        TXT_NonCylinder1.Text = ""
                    End If
                End If
            End If

            .Tag = .Text

        End With

        UpdateHydraulicDiameter()

    End Sub

	''' <summary>
	''' Mirrors the first non-cylindrical dimension handler for the second dimension, including the
	''' hydraulic diameter update.
	''' </summary>
	Private Sub CMB_NonCylinder2Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_NonCylinder2Units.SelectedIndexChanged

		Dim TempUnitsString As String
        Dim TempTagString As String
        Dim TempValueSingle As Single
        Dim NewValueSingle As Single

        If EXE_Mode Then
            On Error Resume Next
        End If

        With CMB_NonCylinder2Units

            If Not String.IsNullOrEmpty(TXT_NonCylinder2.Text) Then
                If IsMSTSelected() Then
                    TempUnitsString = .Text
                    TempTagString = .Tag
                    TempValueSingle = CSingle(TXT_NonCylinder2.Text, False, False)

                    If Not String.IsNullOrEmpty(TempTagString) And Not String.IsNullOrEmpty(TempUnitsString) Then
                        NewValueSingle = (TempValueSingle * Convert_To_Feet(TempTagString)) * Convert_From_Feet(TempUnitsString)
                        TXT_NonCylinder2.Text = ToSTR(NewValueSingle)
                    Else
                        TXT_NonCylinder2.Text = ""
                    End If
                End If
            End If

            .Tag = .Text

        End With

        UpdateHydraulicDiameter()


    End Sub

    ''' <summary>
    ''' Grid rows 4 to 6 are insulation layers #1 to #3. RowData -1 marks an internal layer and 0 an
    ''' external one, and hidden rows are unchecked. Values 0–3 show that many external layers: for
    ''' value 2, rows 4 and 5 are shown and row 6 is hidden. Values 4–6 show value−3 layers, all
    ''' internal except value 4 leaves hidden rows 5–6 external and value 5 leaves hidden row 6
    ''' external. Values 7–9 always show some rows as listed.
    ''' </summary>
    Private Sub CMB_NumInsulations_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim I As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        If CMB_NumInsulations.SelectedItem Is Nothing Then Exit Sub


        With CMB_NumInsulations
			Select Case .RENVEVIAListSelectedValue
				Case 0, 1, 2, 3

                    For I = 4 To 6
                        GRD_HeatTransfer.set_RowData(I, 0)
                        If ((I - 1) - 3) >= .RENVEVIAListSelectedValue Then
                            GRD_HeatTransfer.set_RowHidden(I, True)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexUnchecked
                        Else
                            GRD_HeatTransfer.set_RowHidden(I, False)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked
                        End If
                    Next I
                    LBL_InternalInsulation.Visible = False
				' For value 5, rows 4 and 5 are internal (I−1 below 5) and row 6 is external and
				' hidden, because I−4 = 2 meets value−3 = 2.
				Case 4, 5, 6
                    For I = 4 To 6
                        If .RENVEVIAListSelectedValue = 4 Then 'single insulation layer
                            If ((I - 1) = 3) Then 'external layer
                                GRD_HeatTransfer.set_RowData(I, -1)
                            Else
                                GRD_HeatTransfer.set_RowData(I, 0)
                            End If
                        ElseIf .RENVEVIAListSelectedValue = 5 Then 'two insulation layer
                            If (I - 1) < 5 Then 'internal or 1st external layer
                                GRD_HeatTransfer.set_RowData(I, -1)
                            Else
                                GRD_HeatTransfer.set_RowData(I, 0)
                            End If
                        Else
                            GRD_HeatTransfer.set_RowData(I, -1)
                        End If

                        If ((I - 1) - 3) >= (.RENVEVIAListSelectedValue - 3) Then
                            GRD_HeatTransfer.set_RowHidden(I, True)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexUnchecked
                        Else
                            GRD_HeatTransfer.set_RowHidden(I, False)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked
                        End If
                    Next I
                    If XTSEnabled = False Then LBL_InternalInsulation.Visible = True
				' Model 7 shows rows 4 and 5. Row 4 is internal and row 5 external, and row 6 is
				' hidden and unchecked.
				Case 7 'buried pipe heat transfer model
                    For I = 4 To 6
                        If (I - 1) = 5 Then 'it is not possible to model internal insulation with the buried pipe heat transfer model
                            GRD_HeatTransfer.set_RowData(I, 0)
                            GRD_HeatTransfer.set_RowHidden(I, True)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexUnchecked
                        Else
                            If (I - 1) = 3 Then 'we only have the insulation layer in contact with the pipe wall (since there is no internal insulation with the buried pipe heat transfer model)
                                GRD_HeatTransfer.set_RowData(I, -1)
                            Else
                                GRD_HeatTransfer.set_RowData(I, 0)
                            End If
                            GRD_HeatTransfer.set_RowHidden(I, False)
                            GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked
                        End If
                    Next I
                    If XTSEnabled = False Then LBL_InternalInsulation.Visible = True
                ' All three rows are shown. Rows 4 and 5 are internal and row 6 is external.
                Case 8
                    For I = 4 To 6
                        If (I - 1) <= 4 Then
                            GRD_HeatTransfer.set_RowData(I, -1)
                        Else
                            GRD_HeatTransfer.set_RowData(I, 0)
                        End If
                        GRD_HeatTransfer.set_RowHidden(I, False)
                        GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked
                    Next I
                    If XTSEnabled = False Then LBL_InternalInsulation.Visible = True

                ' All three rows are shown, with only row 4 marked internal.
                Case 9
                    For I = 4 To 6
                        If (I - 1) = 3 Then 'only 1 is needed for this model
                            GRD_HeatTransfer.set_RowData(I, -1)
                        Else
                            GRD_HeatTransfer.set_RowData(I, 0)
                        End If
                        GRD_HeatTransfer.set_RowHidden(I, False)
                        GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, I, 1) = CellCheckedSettings.flexChecked
                    Next I
                    If XTSEnabled = False Then LBL_InternalInsulation.Visible = True

            End Select
		End With

		' Captions follow RowData. For example, row 4 with -1 reads "Insulation #1 (internal)".
		With GRD_HeatTransfer
			For I = 4 To 6
				If GRD_HeatTransfer.get_RowData(I) = -1 Then
					.set_TextMatrix(I, 0, "Insulation #" & ToSTR(I - 3) & " (internal)")
				Else
					.set_TextMatrix(I, 0, "Insulation #" & ToSTR(I - 3) & " (external)")
				End If
			Next I
		End With

        ' The label is placed 6 pixels below the grid's bottom, using the grid height before
        ' SizeGrid runs.
        LBL_InternalInsulation.Top = GRD_HeatTransfer.Top + GRD_HeatTransfer.Height + 6
        SizeGrid()
        SetGridBackColors()

    End Sub

    Private Sub CMB_PipeThickness_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_PipeThickness.SelectedIndexChanged
        ' The sample line's height is taken from the selected thickness text.
        Lin_Sample.Height = CInteger(CMB_PipeThickness.Text, False)
    End Sub

    ''' <summary>
    ''' Adjusts the friction input for the chosen friction type. The handler is skipped while
    ''' loading, and no selection is treated as type 0.
    ''' </summary>
    Private Sub CMB_FrictionType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

		Dim FricUnitIndx As Integer

        If EXE_Mode Then
            On Error Resume Next
        End If

        If LoadFlag Then Exit Sub

        If CMB_FrictionType.SelectedItem Is Nothing Then
            FricUnitIndx = 0
        Else
            FricUnitIndx = CMB_FrictionType.RENVEVIAListSelectedValue
        End If

        CMB_FrictionUnits.BindStart()

        ' Types 0 and 10 need a value and a unit, and types 1, 3 and 4 need a value only. In these
        ' cases a "0" is cleared to an empty field. Types 2 and 5–9 take no typed value, so the
        ' field is emptied and hidden.
        Select Case FricUnitIndx
            Case 0 'roughness, choice is inches, feet, mm, cm, m
                TXT_Friction.Visible = True
                CMB_FrictionUnits.Visible = True
                If TXT_Friction.Text = "0" Then
                    TXT_Friction.Text = ""
                End If
                Load_Diameter_Units(CMB_FrictionUnits)
            Case 10 'roughness resistance
                TXT_Friction.Visible = True
                CMB_FrictionUnits.Visible = True
                If TXT_Friction.Text = "0" Then
                    TXT_Friction.Text = ""
                End If
                Load_Resistance_Units(CMB_FrictionUnits)
            Case 1, 3, 4 'loss coefficient or friction factor
                TXT_Friction.Visible = True
                If TXT_Friction.Text = "0" Then
                    TXT_Friction.Text = ""
                End If
                CMB_FrictionUnits.Visible = False
            Case 2, 5, 6, 7, 8, 9 'using pipe name or gobal library
                TXT_Friction.Text = ""
                TXT_Friction.Visible = False
                CMB_FrictionUnits.Visible = False
        End Select
        CMB_FrictionUnits.BindEnd()

        If HighlightOn Then ToggleHighlightTwice() 'update calculation results

        ' Focus is moved to the friction field for every type except 2, and only when the field is
        ' enabled and visible.
        If FricUnitIndx <> 2 Then 'when type using global library is selected, problems with focus ensue
            With TXT_Friction
                If .Enabled And .Visible Then .Focus()
            End With
        End If

    End Sub


	Private Sub CMB_SameAs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
        ' Marking every key press handled stops typing into the box, so entries can only be picked
        ' from the list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The "Parent Pipe Data" item's value is a pipe index, which is passed to CopyParentData. Any
    ''' other item's text is parsed as a pipe tag and mapped to an index. Choosing the current pipe
    ''' does nothing. SelectedItem.name is resolved at run time because Option Strict is Off.
    ''' </summary>
    Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
        Dim TempPipeIndex As Integer
        Dim TempWorkString As String
        Dim TempPipeTag As Integer

        If EXE_Mode Then On Error Resume Next
        If LoadFlag Then Exit Sub

        TempWorkString = CMB_SameAs.Text
        If String.IsNullOrEmpty(TempWorkString) Then Exit Sub
        If CMB_SameAs.SelectedItem.name = "Parent Pipe Data" Then
            TempPipeIndex = CMB_SameAs.RENVEVIAListSelectedValue
            CopyParentData(TempPipeIndex)
        Else
            TempPipeTag = CInteger(TempWorkString, False)
            TempPipeIndex = PipeIndexFromTag(TempPipeTag)
            If TempPipeIndex = CurrentPipeIndex Then Exit Sub
            CopyOtherPipe(TempPipeIndex, TempPipeTag)
        End If

        If HighlightOn Then ToggleHighlightTwice() 'update calculation results
    End Sub

    Private Sub CMB_SameAs_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.Leave
        ' The selection is cleared whenever focus leaves, so picking the same pipe again changes
        ' the index from -1 and raises SelectedIndexChanged again.
        CMB_SameAs.SelectedIndex = -1
    End Sub

End Class
