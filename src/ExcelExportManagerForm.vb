' Drives the export-mapping dialog, where a grid lists export items and each has an apply
' checkbox, a target sheet name and a start and end cell. A sample workbook control mirrors that
' mapping: it gets one worksheet per applied sheet name, and each targeted cell is filled blue, or
' red when two or more applied rows target it. ColorExampleGrid is the central step: the reset
' menu and the same-as-parent button end by calling it, and LoadFlag makes it return at once while
' checkboxes are set in bulk. CellsUsed holds the per-sheet map from cell to row that produces the
' colors, and ExcelExportParameterInformation is a sortable record of a parameter's ID, unit
' family and output control name. The other handlers show example pictures, route Escape and F1,
' and keep the split between grid and sample workbook proportional on resize.
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Spreadsheet

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True only inside BTN_SameAsParent_Click, which clears it again and then calls
    ''' ColorExampleGrid once itself.
    ''' </summary>
    Private LoadFlag As Boolean 'prevents that "sameasparent" from re-recoloring grid data repeatedly when the grid is populated

    ''' <summary>
    ''' Floor heights for the two panels around the splitter; both the resize and the splitter
    ''' handlers push the panel heights back up to these values.
    ''' </summary>
    Private Const ABOVESPLITTERMINHEIGHT As Integer = 136
    Private Const SPREADSHEETCONTROLMINHEIGHT As Integer = 42

    Public WithEvents GRD_ExportObjs As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents XLS_SampleWorkbook As DevExpress.XtraSpreadsheet.SpreadsheetControl
    Friend WithEvents FRM_SpreadSheetControl As System.Windows.Forms.Panel
    Friend WithEvents FRM_AboveSplitter As System.Windows.Forms.Panel
    Friend WithEvents MNU_Reset As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CMB_Sheet As System.Windows.Forms.ComboBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Friend WithEvents FRM_BottomButtons As System.Windows.Forms.Panel
    Friend WithEvents LBL_ClearSheetData As System.Windows.Forms.Label
    Friend WithEvents CHK_ClearSheetData As System.Windows.Forms.CheckBox
    Friend WithEvents PopUpPanel_UC1 As PopUpPanel_UC


#Region "MouseOver Highlighting"


    ''' <summary>
    ''' Does anything only while IsHighlighted is set. It deselects every data row from 1 up, since
    ''' row 0 is the fixed header, then parks the cursor on cell 0,0, repaints, and clears the flag
    ''' so repeated calls do nothing.
    ''' </summary>
    Private Sub ClearSelections()
        If IsHighlighted Then
            Dim RowCounter As Integer
            For RowCounter = 1 To GRD_ExportObjs.Rows - 1
                GRD_ExportObjs.IsSelected(RowCounter) = False
            Next RowCounter
            GRD_ExportObjs.Select(0, 0)
            GRD_ExportObjs.Invalidate()
            IsHighlighted = False
        End If
    End Sub
    Private Sub GRD_ExportObjs_Leave(sender As Object, e As System.EventArgs) Handles GRD_ExportObjs.Leave
        ClearSelections()
    End Sub

#End Region

    Private Enum ParameterSetToUse
        StandardParameters
        GeneralParameters
        MaxMinParameters
    End Enum

    ''' <summary>
    ''' Column indices of GRD_ExportObjs in display order, with the fixed column at 0; the apply
    ''' column is therefore 1, which is the literal column BTN_SameAsParent_Click writes its
    ''' checkboxes into.
    ''' </summary>
    Private Enum grdExportObjsColEnum
        grdExportObjsColFixed
        grdExportObjsColApply
        grdExportObjsColExportType
        grdExportObjsColSource
        grdExportObjsColObject
        grdExportObjsColParameter
        grdExportObjsColUnits
        grdExportObjsColExcelSheet
        grdExportObjsColExcelStartCell
        grdExportObjsColexcelEndCell
        grdExportObjsColExcelHeader
        grdExportObjsColExcelUnits
        grdExportObjsColExcelComments
        grdExportObjsColShowMeButton
        grdExportObjsColMax = grdExportObjsColShowMeButton
        ' Second names for grid columns: the row-heading check is the Excel header column, the
        ' object index/tag is the cell data of the object column (set in ExcelExportManager_Form.ComponentEditorDropDown.vb);
        ' orientation on the export type column is a guess.
        grdExportObjsColIncludeRowHdg = grdExportObjsColExcelHeader
        grdExportObjsColOrientation = grdExportObjsColExportType
        grdExportObjsColObjIndex = grdExportObjsColObject
        grdExportObjsColObjTag = grdExportObjsColObject
    End Enum

    Private Sub CHK_ClearSheetData_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_ClearSheetData.CheckedChanged
        ' The shared export manager gets the new value directly, and the warning label is visible
        ' only while the box is checked.
        GlobalDeclarations.ExcelExportMgr.ClearSheetData = CHK_ClearSheetData.Checked
        LBL_ClearSheetData.Visible = CHK_ClearSheetData.Checked
    End Sub

    Private Sub TSM_Reset_Click(sender As Object, e As EventArgs) Handles TSM_Reset.Click
        GRD_ExportObjs.Select(0, 0)
        ' Recovers the sheet name by stripping the caption prefix and every double quote that
        ' CMB_Sheet_MouseDown put into the menu text; for example, the caption Reset all Excel
        ' Sheets to "Data" yields Data.
        Dim NewSheetName As String = TSM_Reset.Text.Replace("Reset all Excel Sheets to """, "").Replace("""", "")
        ' UserSheetList is left holding only this one name.
        UserSheetList.Clear()
        UserSheetList.Add(NewSheetName)
        Dim Row As Integer
        For Row = 1 To GRD_ExportObjs.Rows - 1
            GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelSheet) = NewSheetName
        Next
        ' Every row now targets the same sheet, so the sample workbook is rebuilt to match.
        ColorExampleGrid()
    End Sub

    Private Sub CMB_Sheet_MouseDown(sender As Object, e As MouseEventArgs) Handles CMB_Sheet.MouseDown
        ' Only a right click rebuilds the caption: it uses the highlighted part of the combo text
        ' if there is one, or else the whole text, and then attaches the menu to the combo so it
        ' can open.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If CMB_Sheet.SelectedText = "" Then
                TSM_Reset.Text = "Reset all Excel Sheets to """ & CMB_Sheet.Text & """"
            Else
                TSM_Reset.Text = "Reset all Excel Sheets to """ & CMB_Sheet.SelectedText & """"
            End If
            CMB_Sheet.ContextMenuStrip = MNU_Reset
        End If
    End Sub

    Private Sub BTN_Help_Click(sender As Object, e As System.EventArgs) Handles BTN_Help.Click
        HelpSource.HelpLinks(HelpSource.HelpEnum.Excel_Export_Manager).OpenHelpFile()
    End Sub

    Private Sub BTN_SameAsParent_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SameAsParent.Click
        ' Raised before the bulk checkbox writes so ColorExampleGrid stays idle until the single
        ' call at the end.
        LoadFlag = True
        ComponentData.ScenarioMgr.ActiveScenario.SetExcelExportSameAsParent()
        ' For each export item, after the scenario has applied its parent settings, scans the grid
        ' for the row whose RowData equals the item's ExportItemID and copies ApplyToExport into
        ' that row's checkbox; the scan stops at the first match, and items with no matching row
        ' are skipped.
        For Each EEItem As ExcelExportItem In GlobalDeclarations.ExcelExportMgr.GetExcelExportItemList
            Dim ExportItemRow As Integer
            For ExportItemRow = 1 To GRD_ExportObjs.Rows - 1
                If GRD_ExportObjs.RowData(ExportItemRow) = EEItem.ExportItemID Then
                    If EEItem.ApplyToExport Then
                        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, ExportItemRow, 1) = CellCheckedSettings.flexChecked
                    Else
                        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, ExportItemRow, 1) = CellCheckedSettings.flexUnchecked
                    End If
                    Exit For
                End If
            Next
        Next
        LoadFlag = False
        ColorExampleGrid()
    End Sub
    ''' <summary>
    ''' Rebuilds the sample workbook from the grid. It collects the distinct valid sheet names of
    ''' applied rows, adds and removes worksheets to match, maps every cell in each applied row's
    ''' rectangle to that row's position among the applied rows, and then paints each sheet.
    ''' </summary>
    Private Sub ColorExampleGrid()

        'Add each worksheet to the Example Spreadsheet
        'For each worksheet create a Cells Used object and Row 0

        Dim StartRow As Integer
        Dim StartCol As Integer
        Dim EndRow As Integer
        Dim EndCol As Integer
        Dim NotNeeded As String
        Dim CellA1 As String
        ' Keyed by worksheet name, with one CellsUsed per worksheet left in the workbook after the
        ' add and remove passes.
        Dim CellsUsedList As Dictionary(Of String, CellsUsed) = New Dictionary(Of String, CellsUsed)
        Dim EEMSheets As List(Of String) = New List(Of String)

        If LoadFlag Then
            Exit Sub 'prevents that "sameasparent" from re-recoloring grid data repeatedly when the grid is populated
        End If

        ' Row 0 is the header, so a grid with no more than one row has no items and the sample
        ' workbook is left as it is.
        If GRD_ExportObjs.Rows <= 1 Then
            Exit Sub
        End If

        'Build the relevant list of SheetNames
        For Row As Integer = 1 To GRD_ExportObjs.Rows - 1

            If GetCheckboxCellBool(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColApply) Then

                Dim ExcelSheetName As String = GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelSheet)
                ' Names that fail validation are never turned into sheets, so such rows later find
                ' no entry in CellsUsedList and are not colored. The list keeps the order in which
                ' names are first seen.
                If ExcelExportManager.SheetNameIsValid(ExcelSheetName) And Not EEMSheets.Contains(ExcelSheetName) Then
                    EEMSheets.Add(GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelSheet))
                End If

            End If

        Next Row

        ' With no applied sheet names, the workbook is cut down to one empty sheet rather than
        ' left with none; removal runs from the last index down so the indices still to visit stay
        ' valid.
        If EEMSheets.Count = 0 Then

            'Remove all but the first sheet.
            For Sheetindex As Integer = XLS_SampleWorkbook.Document.Worksheets.Count - 1 To 1 Step -1
                XLS_SampleWorkbook.Document.Worksheets.RemoveAt(Sheetindex)
            Next

            'Then Clear the first sheet completely
            XLS_SampleWorkbook.Document.Worksheets(0).Clear(XLS_SampleWorkbook.Document.Worksheets(0).GetUsedRange)

            Exit Sub

        End If

        With XLS_SampleWorkbook.Document.Worksheets

            'Add any new Worksheets
            For Each SheetName As String In EEMSheets
                ' Only sheets that do not exist yet are created and formatted, so existing sheets
                ' are not formatted a second time.
                If Not .Contains(SheetName) Then
                    XLS_SampleWorkbook.Document.Worksheets.Add(SheetName)
                    FormatExampleSheet(SheetName)
                End If
            Next
            ' Delete any sheets we don't need
            For SheetIndex As Integer = .Count - 1 To 0 Step -1
                ' check if sheet name is in list
                If Not EEMSheets.Contains(.Item(SheetIndex).Name) Then
                    ' The backward loop lets RemoveAt run without shifting indices that are still
                    ' to be visited. Every name in EEMSheets was just ensured to exist, so at
                    ' least one sheet survives this pass.
                    XLS_SampleWorkbook.Document.Worksheets.RemoveAt(SheetIndex)
                End If
            Next SheetIndex

            CellsUsedList.Clear()

            'add a Cells Used to each worksheet
            For Each ExcelSheet As Worksheet In .ToArray
                ' Iterating over a ToArray snapshot gives each remaining worksheet its own empty
                ' CellsUsed, which is linked back to the sheet object for painting.
                Dim CurrentCellsUsed As CellsUsed = New CellsUsed
                Call CellsUsedList.Add(ExcelSheet.Name, CurrentCellsUsed)
                'Store the name of the worksheet and the object
                CellsUsedList.Item(ExcelSheet.Name).SheetName = ExcelSheet.Name
                CellsUsedList.Item(ExcelSheet.Name).WorksheetObj = ExcelSheet
            Next

            'Figure out any overlapping cells for each worksheet
            Dim EEMItemIndex As Integer = -1
            For Row As Integer = 1 To GRD_ExportObjs.Rows - 1

                If GetCheckboxCellBool(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColApply) Then

                    EEMItemIndex += 1
                    Dim StartCellNotA1 As String = GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelStartCell)
                    Dim EndCellNotA1 As String = GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColexcelEndCell)
                    Dim SheetCells As CellsUsed = Nothing

                    ' Both cells must parse, and the row's sheet text must exactly match a
                    ' worksheet kept above.
                    If ExcelExportManager.CellIsValid(StartCellNotA1) AndAlso ExcelExportManager.CellIsValid(EndCellNotA1) AndAlso CellsUsedList.TryGetValue(GRD_ExportObjs.TextMatrix(Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelSheet), SheetCells) Then

                        ' The rectangle is walked row by row from start to end, so B2 to C3 adds
                        ' B2, C2, B3 and C3. If the end row or column is smaller than the start,
                        ' the matching loop runs zero times and no cells are added.
                        ConvertExcelCellReferenceToRC(StartCellNotA1, StartRow, StartCol, NotNeeded)
                        ConvertExcelCellReferenceToRC(EndCellNotA1, EndRow, EndCol, NotNeeded)

                        For RowToColor As Integer = StartRow To EndRow
                            For ColToColor As Integer = StartCol To EndCol
                                'For each valid cell for this "show method" associate all relevant export items
                                CellA1 = BuildExcelA1String(RowToColor, ColToColor)
                                ' SheetCells is the cell map of the sheet named in this row.
                                SheetCells.AddCellandItem(CellA1, EEMItemIndex)
                            Next
                        Next

                    End If

                End If

            Next Row

            'Re-Color Excel Cells
            XLS_SampleWorkbook.BeginUpdate()
            ' Wrapping the painting in BeginUpdate and EndUpdate lets the control redraw once
            ' after all sheets are done.
            For Each SheetName As String In CellsUsedList.Keys()
                CellsUsedList.Item(SheetName).ColorSheet()
            Next
            XLS_SampleWorkbook.EndUpdate()
        End With

    End Sub

    Private Sub GRD_ExportObjs_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ExportObjs.CellButtonClick
        ' The export type and source are read as integer cell data rather than display text;
        ' together with the header and units checkboxes they select the resource name of an
        ' example picture.
        Dim ExportTypeChosen As ExcelExportManager.ExportTypeEnum = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExportType)
        Dim ExportObjTypeToExport As ComponentData.objtypesEnum = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColSource)
        Dim ExcelHeader As Boolean = GetCheckboxCellBool(e.Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelHeader)
        Dim ExcelUnits As Boolean = GetCheckboxCellBool(e.Row, ExcelExportManager_Form.grdExportObjsColEnum.grdExportObjsColExcelUnits)
        Dim ExampleStringMinusHeaderUnits As String
        Dim CorrectImageName As String
        ' Goal and variable sources share one prefix for single value and row, and another for
        ' column and table, then add their own suffix. For example, a goal table with headers and
        ' units gives EEM_SM_COL_TBL_HU_GSC_Goals, while any other source gives one prefix per
        ' export type, such as EEM_SM_COL_H for a column with headers only.
        Select Case ExportObjTypeToExport
            Case ComponentData.objtypesEnum.objtypeGSCGoal
                Select Case ExportTypeChosen
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue
                        ExampleStringMinusHeaderUnits = "EEM_SM_SV_ROW_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeRow
                        ExampleStringMinusHeaderUnits = "EEM_SM_SV_ROW_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn
                        ExampleStringMinusHeaderUnits = "EEM_SM_COL_TBL_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeTable
                        ExampleStringMinusHeaderUnits = "EEM_SM_COL_TBL_"
                End Select
                CorrectImageName = GetCorrectImageName(ExampleStringMinusHeaderUnits, ExcelHeader, ExcelUnits) & "_GSC_Goals"

            Case ComponentData.objtypesEnum.objtypeGSCVariable
                Select Case ExportTypeChosen
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue
                        ExampleStringMinusHeaderUnits = "EEM_SM_SV_ROW_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeRow
                        ExampleStringMinusHeaderUnits = "EEM_SM_SV_ROW_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn
                        ExampleStringMinusHeaderUnits = "EEM_SM_COL_TBL_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeTable
                        ExampleStringMinusHeaderUnits = "EEM_SM_COL_TBL_"
                End Select
                CorrectImageName = GetCorrectImageName(ExampleStringMinusHeaderUnits, ExcelHeader, ExcelUnits) & "_GSC_Variables"

            Case Else
                Select Case ExportTypeChosen
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue
                        ExampleStringMinusHeaderUnits = "EEM_SM_SV_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeColumn
                        ExampleStringMinusHeaderUnits = "EEM_SM_COL_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeRow
                        ExampleStringMinusHeaderUnits = "EEM_SM_ROW_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeTable
                        ExampleStringMinusHeaderUnits = "EEM_SM_TBL_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeGraph
                        ExampleStringMinusHeaderUnits = "EEM_SM_GRAPH_"
                    Case ExcelExportManager.ExportTypeEnum.grdExportTypeOther
                        ' No picture exists for Other, so a text message is shown instead and the
                        ' method returns before the image lookup.
                        PopUpPanel_UC1.SetForMessage("Examples are not available with " & Environment.NewLine & "an Export Type of ""Other"".", 12, FontStyle.Regular)
                        PopUpPanel_UC1.ShowPopUp(True, True, True, Me)
                        Exit Sub
                End Select
                CorrectImageName = GetCorrectImageName(ExampleStringMinusHeaderUnits, ExcelHeader, ExcelUnits)
        End Select
        PopUpPanel_UC1.SetForImage(My.Resources.ResourceManager.GetObject(CorrectImageName), PictureBoxSizeMode.AutoSize)
        PopUpPanel_UC1.ShowPopUp(True, True, True, Me)

    End Sub

    ''' <summary>
    ''' Appends HU, H, U or N for the header and units flags; the four branches cover all four
    ''' combinations, so a name is always returned.
    ''' </summary>
    Private Function GetCorrectImageName(PartialName As String, Headers As Boolean, Units As Boolean) As String
        If Headers And Units Then
            GetCorrectImageName = PartialName & "HU"
        ElseIf Headers And Not Units Then
            GetCorrectImageName = PartialName & "H"
        ElseIf Not Headers And Units Then
            GetCorrectImageName = PartialName & "U"
        ElseIf Not Headers And Not Units Then
            GetCorrectImageName = PartialName & "N"
        End If
    End Function

    Private Sub ExcelExportManagerForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            Call BTN_Cancel_Click(sender, New System.EventArgs)
        ElseIf (e.KeyCode = Keys.F1) Then
            Call BTN_Help_Click(BTN_Help, New EventArgs)
        End If
    End Sub

    Private Sub FrmClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Any exception from disposing the controls is swallowed, so closing the form still goes
        ' ahead.
        Try
            ' dispose of all controls on the form

            CommonControls.DisposeControls(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub GRD_ExportObjs_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ExportObjs.MouseWheel
        ' Each wheel event scrolls five rows: a positive Delta moves up while the top row is at
        ' least 1, and a negative Delta moves down while the last visible row is before the row
        ' count.
        If (e.Delta > 0) And (GRD_ExportObjs.TopRow >= 1) Then
            GRD_ExportObjs.TopRow -= 5
        ElseIf (e.Delta < 0) And (GRD_ExportObjs.BottomRow < GRD_ExportObjs.Rows) Then
            GRD_ExportObjs.TopRow += 5
        End If
    End Sub

#Region "Panel Resize"

    ''' <summary>
    ''' Share of the combined panel height given to the upper panel, recorded only when the user
    ''' drags the splitter; it stays 0 until then, and resizing leaves the panels alone while it is
    ''' 0.
    ''' </summary>
    Private Property SplitterRatio As Double

    Private Sub ExcelExportManagerForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.ResizeEnd
        If SplitterRatio > 0 Then
            ' Raised so that SplitterMoved events caused by the height changes below do not
            ' overwrite the user's ratio.
            IsAutoResizing = True

            ' When the three panels overflow the client area, the upper panel gives up space so
            ' the workbook panel sits at its minimum height.
            If FRM_AboveSplitter.Height + FRM_SpreadSheetControl.Height + FRM_BottomButtons.Height > Me.ClientSize.Height Then
                FRM_AboveSplitter.Height = Me.ClientSize.Height - FRM_BottomButtons.Height - SPREADSHEETCONTROLMINHEIGHT
                FRM_SpreadSheetControl.Height = SPREADSHEETCONTROLMINHEIGHT

            End If

            ' Raises whichever panel is below its floor; otherwise the stored ratio is applied
            ' again, so a ratio of 0.6 over 500 combined pixels sets the upper panel to 300.
            If FRM_AboveSplitter.Height < ABOVESPLITTERMINHEIGHT Then
                FRM_AboveSplitter.Height = ABOVESPLITTERMINHEIGHT
                FRM_SpreadSheetControl.Height = Math.Max(SPREADSHEETCONTROLMINHEIGHT, Me.ClientSize.Height - FRM_BottomButtons.Height - FRM_AboveSplitter.Height)
            ElseIf FRM_SpreadSheetControl.Height < SPREADSHEETCONTROLMINHEIGHT Then
                FRM_AboveSplitter.Height -= SPREADSHEETCONTROLMINHEIGHT
                FRM_SpreadSheetControl.Height = SPREADSHEETCONTROLMINHEIGHT
            Else
                FRM_AboveSplitter.Height = CInt((FRM_AboveSplitter.Height + FRM_SpreadSheetControl.Height) * SplitterRatio)
            End If

            IsAutoResizing = False
        End If
    End Sub

    Private Sub Splitter1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles Splitter1.SplitterMoved
        If Not IsAutoResizing Then

            ' After a user drag, the upper panel is clamped to its floor, or it hands the workbook
            ' panel enough height to reach its own floor. The ratio is recorded afterward, so
            ' heights of 300 and 200 store 0.6.
            If FRM_AboveSplitter.Height < ABOVESPLITTERMINHEIGHT Then
                FRM_AboveSplitter.Height = ABOVESPLITTERMINHEIGHT
            ElseIf FRM_SpreadSheetControl.Height < SPREADSHEETCONTROLMINHEIGHT Then
                FRM_AboveSplitter.Height -= SPREADSHEETCONTROLMINHEIGHT
            End If
            SplitterRatio = FRM_AboveSplitter.Height / (FRM_AboveSplitter.Height + FRM_SpreadSheetControl.Height)
        End If
    End Sub

#End Region

End Class


''' <summary>
''' Sorting compares only OutputControlName, using String.CompareTo, and any instance sorts after
''' Nothing.
''' </summary>
Class ExcelExportParameterInformation
    Implements IComparable(Of ExcelExportParameterInformation)

    Friend Property ParameterID As Integer
    Friend Property UnitFamily As Integer
    Friend Property OutputControlName As String

    Friend Property GSCObjectID As Integer
    Friend Property GSCUnitsString As String
    Friend Property GSCUnitKey As Integer

    Friend Property DisplayNameAndNumber As String

    ''' <summary>
    ''' The ByRef arguments are only read and never written back to the caller.
    ''' </summary>
    Friend Sub New(ByRef PassedParameterID As Integer, ByRef PassedUnitFamily As Integer, PassedOutputControlName As String)
        ParameterID = PassedParameterID
        UnitFamily = PassedUnitFamily
        OutputControlName = PassedOutputControlName
    End Sub

    Friend Sub New(PassedParameterID As Integer, PassedOutputCOntrolName As String)
        ParameterID = PassedParameterID
        OutputControlName = PassedOutputCOntrolName
        ' A unit family of -1 marks a parameter built without one.
        UnitFamily = -1
    End Sub

    Friend Sub New(PassedGSCObjectID As Integer, PassedDisplayNameAndNumber As String, PassedParameterID As Integer, PassedOutputCOntrolName As String, PassedUnitsString As String)
        GSCObjectID = PassedGSCObjectID
        DisplayNameAndNumber = PassedDisplayNameAndNumber
        ParameterID = PassedParameterID
        OutputControlName = PassedOutputCOntrolName
        GSCUnitsString = PassedUnitsString
        ' The unit family comes from looking up the supplied unit name rather than from a
        ' caller-supplied value.
        UnitFamily = GetUnitFamilyIndexFromUnitName(PassedUnitsString)
    End Sub

    Friend Function CompareTo(ExportParameter2 As ExcelExportParameterInformation) As Integer Implements IComparable(Of ExcelExportParameterInformation).CompareTo
        If ExportParameter2 Is Nothing Then
            Return 1
        Else
            Return Me.OutputControlName.CompareTo(ExportParameter2.OutputControlName)
        End If

    End Function


End Class

''' <summary>
''' Maps each A1 address on one worksheet to the distinct applied-row positions that target it, and
''' tracks the bounding rows and columns of every address added.
''' </summary>
Class CellsUsed
    Inherits Dictionary(Of String, List(Of Integer))

    Friend Property SheetName As String
    Friend Property WorksheetObj As DevExpress.Spreadsheet.Worksheet
    Private MinRow As Integer
    Private MaxRow As Integer
    Private MinCol As Integer
    Private MaxCol As Integer

    ''' <summary>
    ''' A new address gets an empty list and widens the bounds; then the row position is added only
    ''' if the list does not already hold it.
    ''' </summary>
    Friend Sub AddCellandItem(CellA1 As String, EEMItemIndex As Integer)

        If Not Me.ContainsKey(CellA1) Then

            Me.Add(CellA1, New List(Of Integer))

            Dim CurrentRow As Integer
            Dim CurrentCol As Integer
            Dim NotNeeded As String
            ConvertExcelCellReferenceToRC(CellA1, CurrentRow, CurrentCol, NotNeeded)

            ' A count of 1 right after the Add means this is the first address, so the bounds
            ' start at it rather than at the default zeros.
            If Me.Count = 1 Then
                MinRow = CurrentRow
                MaxRow = CurrentRow
                MinCol = CurrentCol
                MaxCol = CurrentCol
            Else
                If MinRow > CurrentRow Then MinRow = CurrentRow
                If MaxRow < CurrentRow Then MaxRow = CurrentRow
                If MinCol > CurrentCol Then MinCol = CurrentCol
                If MaxCol < CurrentCol Then MaxCol = CurrentCol
            End If

        End If

        ' A row that reaches the same cell twice is stored once, so it cannot make that cell count
        ' as an overlap on its own.
        If Not ContainsEEMItem(CellA1, EEMItemIndex) Then

            Me(CellA1).Add(EEMItemIndex)

        End If

    End Sub

    Friend Function ContainsEEMItem(CellA1 As String, EEMItemIndex As Integer)

        Return Me(CellA1).Contains(EEMItemIndex)

    End Function

    Friend Function GetMaxRange() As String
        ' Builds a range such as B2:D5 from the tracked bounds, which are smallest row 2, column 2
        ' and largest row 5, column 4.
        Return BuildExcelA1String(MinRow, MinCol) & ":" & BuildExcelA1String(MaxRow, MaxCol)
    End Function


    Friend Sub ColorSheet()

        ' Clearing the used range first removes fills from cells no longer targeted; then a cell
        ' claimed by one row turns blue and a cell claimed by two or more turns red.
        WorksheetObj.Clear(WorksheetObj.GetUsedRange)

        'Color the cells
        For Each CellA1 As String In Me.Keys
            If Me.Item(CellA1).Count = 1 Then
                WorksheetObj.Cells(CellA1).FillColor = Color.Blue
            Else
                WorksheetObj.Cells(CellA1).FillColor = Color.Red
            End If
        Next

    End Sub

End Class
