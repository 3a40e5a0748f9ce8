' Handles the configuration and data-entry actions on the curve-fit form: deleting the selected
' configuration, copying back a converted density, opening help, plotting, importing a delimited
' text file into a grid and pasting clipboard text into a grid. Import and paste both rely on
' shared form state. CurrentEditGrid picks the target grid for solid properties, mvarFormUsageType
' sets the expected columns and the first data row, and PumpConfigDataStatus is moved to editing
' once data arrives. Import runs in order: file dialog, format dialog, clear grid, load, strip
' non-numeric cells, then resize and recolour.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    Private Sub BTN_Delete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Delete.Click
        ' Abstract: Delete the current pump configuration.

        If EXE_Mode Then On Error Resume Next
        ' These guards allow deletion only for a selected leaf node that has a parent, and only
        ' while a configuration is current; a current index of 0 is treated as no configuration.
        If TVW_PumpConfigs.SelectedNode Is Nothing Then Exit Sub
        If TVW_PumpConfigs.SelectedNode.Nodes.Count > 0 Then Exit Sub
        If TVW_PumpConfigs.SelectedNode.Parent Is Nothing Then Exit Sub ' Something has gone wrong.
        If mvarCurrentConfig = 0 Then Exit Sub

        Dim iResponse As DialogResult

        With mvarPumpConfig(mvarCurrentConfig)

            Dim sMessage As New Text.StringBuilder

            sMessage.AppendLine("Are you sure you want to delete the following configuration?")
            ' Three spaces indent the configuration description under the question line.
            sMessage.Append(" ", 3)
            ' Compressor maps describe the speed and its kind, while other types give RPM and
            ' impeller diameter; a negative value in either field is reported as unspecified.
            If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                If (.RPM < 0) Then
                    sMessage.AppendLine("Unspecified Speed")
                Else
                    sMessage.Append(.RPM.ToString)
                    If .CompressorMapType = CompressorMapTypeEnum.TYPE_CORRECTED Then
                        sMessage.AppendLine(" Corrected Speed")
                    ElseIf .CompressorMapType = CompressorMapTypeEnum.TYPE_NONDIMENSIONAL Then
                        sMessage.AppendLine(" Non-dimensional Speed")
                    End If
                End If
                sMessage.Append(" ", 3)
            Else
                If (.RPM < 0) Then
                    sMessage.AppendLine("Unspecified RPM")
                Else
                    sMessage.Append(.RPM.ToString)
                    sMessage.AppendLine(" RPM")
                End If
                sMessage.Append(" ", 3)
                If (.ImpellerDia < 0) Or String.IsNullOrEmpty(.ImpellerDiaUnits) Then 'current Imp. Dia. status
                    sMessage.AppendLine("Unspecified Dia.")
                Else
                    sMessage.Append(.ImpellerDia.ToString)
                    sMessage.Append(" ")
                    ' The diameter unit is trimmed before display; an empty or missing unit is
                    ' reported as unspecified by the check above.
                    sMessage.AppendLine(GetCustomDisplayUnit(10, .ImpellerDiaUnits.Trim))
                End If
            End If

            ' Button2 (No) is the default, so pressing Enter does not delete.
            iResponse = ShowMessage(sMessage.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)

        End With

        If iResponse = Windows.Forms.DialogResult.Yes Then

            RemovePumpConfig(mvarCurrentConfig)

        End If

        ' The steps from here on run whatever the answer. Even after No, the tree is rebuilt, the
        ' editor is cleared and the selection and tabs are reset.
        If mvarConfigType = pumpconfigtype.configMultiple Then
            BuildConfigTree()
        End If
        ' The simple configuration method becomes available again once at most one configuration
        ' is left.
        If mvarNumPumpConfigs <= 1 Then
            OPT_ConfigurationMethod_Simple.Enabled = True
        End If

        ClearPumpConfig()
        mvarCurrentConfig = 0
        BTN_Delete.Enabled = False
        TVW_PumpConfigs.SelectedNode = Nothing
        EnableTabs(False)

    End Sub

    Private Sub BTN_DensityConversion_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_DensityConversion.Click
        ' Abstract: Bring up the density conversion dialog.
        If EXE_Mode Then On Error Resume Next

        WeightDensityConversion_Form.ShowDialog(Me)
        With WeightDensityConversion_Form
            ' Values are copied back only when the dialog was not cancelled; the unit is matched
            ' by its text in this form's own unit list.
            If Not .Cancelled Then
                TXT_MaterialDensity.Text = .TXT_MaterialDensity.Text
                CMB_MaterialDensityUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_MaterialDensityUnits, .CMB_DensityUnits.Text, False, False)
            End If
        End With

    End Sub

    Private Sub BTN_EditGrid_Click(Sender As Object, eventArgs As EventArgs) Handles BTN_EditGrid.Click
        ' ImportFile reads CurrentEditGrid to decide which grid to clear and fill, so the data
        ' grid is marked as the target before the menu opens below the button.
        CurrentEditGrid = EditGridEnum.editgridData
        mEditGrid.Show(Sender, 0, CType(Sender, System.Windows.Forms.Button).Height)
    End Sub


    Private Sub BTN_GraphXYData_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_GraphXYData.Click
        ' If no column is marked as the Y dependant, YCol stays 0 and column 0 is checked for
        ' data.
        Dim DepCol As Integer
        Dim YCol As Integer
        Dim MaxRow As Integer
        ' Check if data exists for Y.
        For DepCol = 0 To NumDataCols - 1
            If ColDependantType(DepCol) = colDependantTypeEnum.colDependantY Then
                YCol = DepCol
                Exit For
            End If
        Next DepCol
        MaxRow = 0
        ' If data exists then plot it now.  If no data then give an error message
        If (DataExistsForColumn(YCol, MaxRow)) Then
            ' Graphing reuses the curve-fit handler, so the plot is produced by a full fit of the
            ' current data.
            BTN_PerformCurveFit_Click(BTN_PerformCurveFit, New System.EventArgs)
        Else
            Call ShowMessage("No data to graph.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
        End If

    End Sub

    Public Sub ChangeHelpLink(ByVal linkEnum As HelpSource.HelpEnum)

        ' BTN_Help_Click opens the help entry stored here, so this changes what Help shows.
        HelpContextID = linkEnum

    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Help.Click

        HelpSource.HelpLinks(HelpContextID).OpenHelpFile()

    End Sub

    Private Sub ImportFile()

        ' Errors are not thrown; Err.Number is checked right after the file dialog to report
        ' failures from it.
        On Error Resume Next

        Dim p_Title As String
        Dim P_Filter As String
        Dim P_DefaultExt As String
        Dim p_FileFilter As String
        Dim iResponse As DialogResult
        Dim sFileToImport As String
        Dim iSeparator As Integer
        Dim blnIgnoreFirstLine As Boolean
        Dim ImportDataFormat As String

        p_Title = "Import File"
        P_Filter = "All (*.*)|*.*|Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv"
        P_DefaultExt = "csv"
        p_FileFilter = "*.csv"
        iResponse = DisplayOpenFileDialog(p_Title, P_Filter, P_DefaultExt, p_FileFilter, Me, Nothing)
        ' Cancel exits quietly before the error check, so only other failures reach the message.
        If iResponse = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If Err.Number <> 0 Then
            ' File canceled by user OR some other error occured.
            Dim errText As New Text.StringBuilder()
            errText.AppendLine("The following error occurred while opening file:")
            errText.AppendLine()
            errText.Append(" ", 6)
            errText.AppendLine(CMDialogErrorCheck(Err.Number))
            Call ShowMessage(errText.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me)

            Exit Sub

        End If

        If EXE_Mode Then On Error Resume Next

        ' The chosen path is read from the shared open dialog on FORMMDI, not from the return
        ' value.
        sFileToImport = FORMMDI.CMDialogOpen.FileName
        Const iPlotFileNumber As Integer = 0 'argument adjusted when needed for multiple plot files
        'Third argument should be a constant 0 indicating the First ABSOLUTE column to be pre-loaded 
        '  Do not increment this index number based on X, Y, Z selection or when Plot file has
        '   multiple columns.  Use this argument to allow first column of text to be pre-loaded.

        ' Get Defined parameter list for loading raw data from the file
        ' This defines what the data being imported contains (i.e. Flow, Pressure, Efficiency, etc...)

        Select Case mvarFormUsageType

            Case formusageEnum.formusagePump

                ImportDataFormat = FlowParameterText(FlowType, 1) & ", " &
                                    PressureParameterText(PressureType, 0, 1, False) & ", " &
                                    PressureParameterText(PressureType, 0, 1, True) & ", " &
                                    EfficiencyParameterText(PowerType, 1)

            Case formusageEnum.formusageNonPumpJct

                ImportDataFormat = FlowParameterText(FlowType, 1) & ", " & PressureParameterText(PressureType, 0, 1, False)

            Case formusageEnum.formusageFluidProperties

                ImportDataFormat = FluidIndVarText(mvarFluidObj.IndependentVariableType, True, 1) & ", " & GetFluidPropertyText(1, True) & ", " &
                    GetFluidPropertyText(2, True) & ", " & GetFluidPropertyText(3, True) & ", " & GetFluidPropertyText(4, True) & ", " & GetFluidPropertyText(8, True) & ", " & GetFluidPropertyText(0, True)

            Case formusageEnum.formusageInsulationProperties

                ImportDataFormat = FluidIndVarText(0, True, 1) & ", " & GetInsulationPropertyText(1, True)

            Case formusageEnum.formusagePipeProperties

                ImportDataFormat = FluidIndVarText(0, True, 1) & ", " & GetPipeMaterialPropertyText(1, True) & ", " & GetPipeMaterialPropertyText(2, True) & ", " & GetPipeMaterialPropertyText(3, True)

            Case formusageEnum.formusageSpecialValve

                ImportDataFormat = "Flow Parameter, Pressure Ratio"

            Case formusageEnum.formusageHexHeatRate

                ImportDataFormat = FlowParameterText(FlowType, 1) & ", " & "Heat Rate"

            Case formusageEnum.formusageHexOverallHeatTransferCoefficient

                ImportDataFormat = FlowParameterText(FlowType, 1) & ", " & "Overall U"

            Case formusageEnum.formusageReliefValve

                ImportDataFormat = PressureParameterText(PressureType, 0, 1, False) & ", " & "Cv"

            Case formusageEnum.formusageSolidProperties

                'Nothing to import from a File for here.

            Case formusageEnum.formusageNSLPowerLaw
                ImportDataFormat = "Shear Rate, Shear Stress"
            Case formusageEnum.formusageNSLBinghamPlastic
                ImportDataFormat = "Shear Rate, Shear Stress"
            Case formusageEnum.formusageNSLHerschelBulkley
                ImportDataFormat = "Shear Rate, Shear Stress"
            Case Else
                'no change

        End Select

        Dim p_ImportFormatForm As New ImportFileFormat_Form
        p_ImportFormatForm.ShowPumpFormat(sFileToImport, ImportDataFormat)

        iResponse = p_ImportFormatForm.ShowDialog(Me)
        ' Leaving the format dialog any way other than OK aborts before the grid is cleared, so
        ' existing data is kept.
        If iResponse <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The grid is emptied before loading, so an import replaces data rather than appending to
        ' it.
        Call ClearGrid(CurrentEditGrid)

        iSeparator = p_ImportFormatForm.Separator
        blnIgnoreFirstLine = p_ImportFormatForm.IgnoreFirstLine

        ' Now import the data from the file to the grid

        Dim iLastDataRow As Integer
        Dim FirstRow As Integer
        Dim LastRow As Integer
        Dim DefaultFirstRow As Integer

        ' -1 marks that nothing was loaded; it is tested after the import to decide whether the
        ' file name is kept.
        iLastDataRow = -1

        ' Each usage starts loading at its own grid row, matching the number of header rows its
        ' layout reserves: pump 3; pipe and data-grid solid properties 4; fluid properties 25;
        ' most others 2. LastRow -1 is passed for every usage.
        Select Case mvarFormUsageType

            Case formusageEnum.formusagePump
                FirstRow = 3
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, formusageEnum.formusageReliefValve, formusageEnum.formusageHexOverallHeatTransferCoefficient
                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageFluidProperties
                FirstRow = 25
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageInsulationProperties

                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusagePipeProperties

                FirstRow = 4
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageSolidProperties
                ' Solid properties can load either grid. The data grid starts at row 4, and
                ' otherwise the mesh grid starts at row 2 with a default first row of 1.
                If CurrentEditGrid = EditGridEnum.editgridData Then
                    FirstRow = 4
                    LastRow = -1
                    DefaultFirstRow = 3
                    ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)
                Else
                    FirstRow = 2
                    LastRow = -1
                    DefaultFirstRow = 1
                    ImportRawDataFromFile(GRD_MeshData, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

                End If
            Case formusageEnum.formusageCheckValveDecelData
                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 2
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageNSLPowerLaw

                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageNSLBinghamPlastic

                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            Case formusageEnum.formusageNSLHerschelBulkley

                FirstRow = 2
                LastRow = -1
                DefaultFirstRow = 3
                ImportRawDataFromFile(GRD_Data, sFileToImport, iPlotFileNumber, iSeparator, blnIgnoreFirstLine, iLastDataRow, FirstRow, LastRow, DefaultFirstRow, -1, False)

            ' Unlisted usages import nothing, so iLastDataRow stays -1 and the stored file name is
            ' cleared below.
            Case Else
                'No change
        End Select
        ' When nothing was loaded, the dialog's file name is cleared so a stale path is not
        ' reused.
        If String.IsNullOrEmpty(sFileToImport) Or iLastDataRow = -1 Then
            ' Data is not loaded.
            FORMMDI.CMDialogOpen.FileName = "" ' Clear the name used.
        Else
            If PumpConfigDataStatus > ConfigStatus.statusDataLoaded Then
                PumpConfigDataStatus = ConfigStatus.statusEditing
            End If
        End If
        ' Solid properties clean the mesh grid unless the data grid is the edit target. Every
        ' other usage cleans the data grid.
        Call RemoveNonNumericInGrid(If(mvarFormUsageType = formusageEnum.formusageSolidProperties AndAlso CurrentEditGrid <> EditGridEnum.editgridData, GRD_MeshData, GRD_Data), 3, -1, 1)
        ' Only non-solid usages resize, recolour optional columns and re-hide hidden columns after
        ' loading.
        If mvarFormUsageType <> formusageEnum.formusageSolidProperties Then
            SizeGrid(True, False)
            ColorDataGridOptionalColumns()
            HideHiddenColumns()
        End If
        PumpConfigDataStatus = ConfigStatus.statusEditing


    End Sub

    ''' <summary>
    ''' Paste Clipboard values to grid, including columns inbetween already created pumps IF column is blank for all rows
    ''' </summary>
    Private Sub PasteFromClipboard(ByRef LocalGrid As C1FlexGridClassic)
        ' Any exception during the paste is shown to the user rather than raised.
        Try
            Dim CBText As String
            With LocalGrid

                CBText = My.Computer.Clipboard.GetText

                Dim CBFirstText As String
                ' The first clipboard line, up to the first CR/LF pair or the whole text, decides
                ' how many columns are pasted.
                Dim eolIndex As Integer = CBText.IndexOf(vbNewLine)
                If eolIndex = -1 Then
                    eolIndex = CBText.Length
                End If
                CBFirstText = CBText.Substring(0, eolIndex)

                Dim CBNumCol As Integer
                Dim CBNumRow As Integer
                ' Columns are the first line's tabs plus one, and rows are the count of CR
                ' characters. For example, "1\t2\r\n3\t4\r\n" gives 2 columns and 2 rows, while
                ' the same text without its trailing CR/LF counts only 1 row.
                CBNumCol = CommonStrings.CountCharacterOccurence(CBFirstText, vbTab) + 1
                CBNumRow = CommonStrings.CountCharacterOccurence(CBText, vbCr)

                Dim NewColumnsToPasteInto As New List(Of Integer)

                ' For PAT pumps, a blank is inserted at the third position of each pasted line, so
                ' clipboard data skips grid column 3.
                If PumpCompType = pumpcomptypeEnum.pumpcomptypePAT Then
                    NewColumnsToPasteInto.Add(3)
                End If

                Dim StartCol As Integer
                Dim EndCol As Integer
                ' The target range is chosen in order. If the pasted columns plus inserted blanks
                ' reach Cols - 1, it spans column 1 to the last column. Otherwise it starts at the
                ' current column when the data fits from there, and at column 1 when it does not.
                ' For example, with Cols = 6, four columns plus one PAT blank gives 5 >= 5, so
                ' columns 1 to 5 are used.
                If CBNumCol + NewColumnsToPasteInto.Count >= .Cols - 1 Then
                    StartCol = 1
                    EndCol = .Cols - 1
                ElseIf CBNumCol > 0 And (.Col + CBNumCol - 1) <= (.Cols - 1) Then
                    StartCol = .Col
                    EndCol = .Col + CBNumCol - 1
                ElseIf CBNumCol > 0 Then
                    StartCol = 1
                    EndCol = CBNumCol
                Else
                    If .Col = 0 Then .Col = 1
                    StartCol = .Col
                    EndCol = .Cols - 1
                End If

                ' Pasting never starts inside the frozen header rows.
                If .Row < LocalGrid.FrozenRows + 1 Then .Row = LocalGrid.FrozenRows + 1
                ' The grid grows when the pasted rows would run past its last row. For example,
                ' Rows = 20, Row = 15 and 10 pasted rows give 25 > 19, so room for 10 + 15 -
                ' FrozenRows - 1 data rows is requested.
                If CBNumRow + .Row > .Rows - 1 Then ResetMaxGridRowsOnDataLoad(LocalGrid, CBNumRow + .Row - LocalGrid.FrozenRows - 1, LocalGrid.FrozenRows + 1, True)

                'offset updated columns for blank columns already added by pump configurations.
                If NewColumnsToPasteInto.Count > 0 Then
                    Dim MapText As New List(Of List(Of String))
                    ' Splitting on CR alone leaves an LF at the start of each later line; the
                    ' per-cell Trim below removes it together with other surrounding whitespace.
                    Dim stringlist() As String = CBText.Split(New Char() {vbCr})
                    For Each line In stringlist
                        ' Empty lines and lines holding just one tab are dropped, so they add no
                        ' blank grid rows.
                        If String.IsNullOrEmpty(line) OrElse (line.Length = 1 And line = vbTab) Then Continue For
                        MapText.Add(New List(Of String)(line.Split(New Char() {vbTab})))

                        For iCol = 0 To MapText(MapText.Count - 1).Count - 1
                            If Not String.IsNullOrEmpty(MapText(MapText.Count - 1)(iCol)) Then MapText(MapText.Count - 1)(iCol) = MapText(MapText.Count - 1)(iCol).Trim
                        Next iCol

                        ' Each entry is a 1-based column position. A blank is inserted at position
                        ' - 1 only when the line has at least that many cells, so "a\tb\tc"
                        ' becomes a, b, blank, c.
                        For Each iRow In NewColumnsToPasteInto
                            If MapText(MapText.Count - 1).Count >= iRow Then
                                MapText(MapText.Count - 1).Insert(iRow - 1, "")
                            End If
                        Next iRow
                    Next line

                    ' The cells are rejoined with tabs and CR/LF so the text is in the form the
                    ' grid's Clip property splits into cells and rows.
                    Dim sNewText As String = ""
                    For stringIndex = 0 To MapText.Count - 1
                        If stringIndex <> 0 Then
                            sNewText &= vbNewLine
                        End If
                        For entryIndex = 0 To MapText(stringIndex).Count - 1
                            If entryIndex <> 0 Then
                                sNewText &= vbTab
                            End If
                            sNewText &= MapText(stringIndex)(entryIndex)
                        Next
                    Next
                    CBText = sNewText
                End If

                ' The selection runs from the current row to the last row across the chosen
                ' columns. Clip then fills it cell by cell from the text.
                .Select(.Row, StartCol, .Rows - 1, EndCol)
                .Clip = CBText
                ' Commits the pasted values as finished edits before non-numeric cells are
                ' removed.
                CType(LocalGrid, C1FlexGridBase).FinishEditing(True)

                ' After pasting, any cell that does not hold a number is cleared, using the same
                ' arguments as the import cleanup.
                Call RemoveNonNumericInGrid(LocalGrid, 3, -1, 1)

            End With
            ' Only a status already past data-loaded is moved back to editing.
            If PumpConfigDataStatus > ConfigStatus.statusDataLoaded Then PumpConfigDataStatus = ConfigStatus.statusEditing
        Catch ex As Exception
            Call ShowMessage(ex, Me, "")
        End Try

    End Sub
End Class
