' Handles the buttons and checks of a form that edits a list of Excel export items. Each data row
' of GRD_ExportObjs is one item, row 0 holds the headings and column 0 holds the row number. New
' appends a row filled with defaults, and Duplicate calls New before copying columns 2 to 13 from
' the chosen row, so both share the same ID, numbering and selection steps. Delete and Delete All
' shrink the grid, and Delete All also resets the sample workbook to one cleared sheet named
' Sheet1. The cell error handler and DataOkOnClose apply the same sheet-name and cell rules, and
' most grid changes end with ColorExampleGrid so the sample view follows the grid.
Option Strict Off
Option Explicit On

Imports AFT
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.XtraSpreadsheet.Menu
Imports DevExpress.Spreadsheet

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends a copy of the selected row. With only the heading row there is nothing to copy. With
    ''' no selection (Row 0), the only data row is used when there is exactly one, and otherwise the
    ''' user must pick a row; for example, Rows = 2 and Row = 0 gives DupRow = 1.
    ''' </summary>
    Private Sub BTN_Duplicate_Click(sender As Object, e As EventArgs) Handles BTN_Duplicate.Click

        Dim DupRow As Integer
        Dim NewRow As Integer
        Dim NumCols As Integer

        With GRD_ExportObjs
            If .Rows = 1 Then
                ShowMessage("Nothing to duplicate.")
                Exit Sub
            End If

            If .Row = 0 And .Rows > 2 Then
                ShowMessage("Please first select a row to duplicate.")
                Exit Sub
            End If

            If .Row = 0 And .Rows = 2 Then
                DupRow = 1
            Else
                DupRow = .Row
            End If

            ' DupRow must be fixed before this call, because BTN_New_Click selects the row it adds
            ' and so changes Row; New also supplies the new RowData ID and row number, which the
            ' copy below leaves alone.
            BTN_New_Click(Nothing, New EventArgs())

            NewRow = .Rows - 1

            ' Column 1 takes the source row's check state; columns 2 to 13 copy both the text and
            ' the integer data that other code reads back through GetGridCellDataInteger.
            .Cell(CellPropertySettings.flexcpChecked, NewRow, 1, NewRow, 1) = .Cell(CellPropertySettings.flexcpChecked, DupRow, 1, DupRow, 1)
            For NumCols = 2 To 13
                .TextMatrix(NewRow, NumCols) = .TextMatrix(DupRow, NumCols)
                .Cell(CellPropertySettings.flexcpData, NewRow, NumCols, NewRow, NumCols) = .Cell(CellPropertySettings.flexcpData, DupRow, NumCols, DupRow, NumCols)
                ' Columns 10 to 12 hold check boxes, so their check state is copied as well as
                ' their text and data.
                If NumCols >= 10 And NumCols <= 12 Then
                    .Cell(CellPropertySettings.flexcpChecked, NewRow, NumCols, NewRow, NumCols) = .Cell(CellPropertySettings.flexcpChecked, DupRow, NumCols, DupRow, NumCols)
                End If
            Next NumCols

            ' When the copied export type key is 5, the three check columns are forced to
            ' unchecked, unchecked and checked, with the stored data set to match the shown boxes.
            If GetGridCellDataInteger(GRD_ExportObjs, NewRow, 2) = 5 Then
                GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, NewRow, 10) = CheckEnum.Unchecked
                SetGridCellDataInteger(GRD_ExportObjs, False, NewRow, 10)
                GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, NewRow, 11) = CheckEnum.Unchecked
                SetGridCellDataInteger(GRD_ExportObjs, False, NewRow, 11)
                GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, NewRow, 12) = CheckEnum.Checked
                SetGridCellDataInteger(GRD_ExportObjs, True, NewRow, 12)
            End If

            ' Selects columns 0 to 12 of the new row, the same range BTN_New_Click selects.
            .Select(NewRow, 0, NewRow, 12, True)
        End With
        ColorExampleGrid()
    End Sub

    ''' <summary>
    ''' Asks before removing the selected data row; only a Yes answer deletes, while No and Cancel
    ''' leave the grid unchanged.
    ''' </summary>
    Private Sub BTN_Delete_Click(sender As Object, e As EventArgs) Handles BTN_Delete.Click

        Dim strErrorMessage As New System.Text.StringBuilder
        Dim iRow As Integer

        With GRD_ExportObjs
            If .Row > 0 Then
                Dim result As DialogResult

                strErrorMessage.Append("Delete Row ").Append(.Row.ToString).Append("?")

                result = ShowMessage(strErrorMessage.ToString, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, Me)

                If result = Windows.Forms.DialogResult.Yes Then
                    .RemoveItem(.Row)

                    ' Renumbers column 0 after the removal so the numbers stay 1 to n; deleting
                    ' row 2 of rows 1 to 4 turns the old rows 3 and 4 into 2 and 3.
                    For iRow = 1 To .Rows - 1
                        GRD_ExportObjs.TextMatrix(iRow, 0) = iRow
                    Next
                End If
            Else
                strErrorMessage.Append("No row is selected for deletion.")
                ShowMessage(strErrorMessage.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If
        End With
        ColorExampleGrid()
    End Sub

    ''' <summary>
    ''' Empties the grid and resets the sample workbook. The question is asked only when data rows
    ''' exist, and its default button is No.
    ''' </summary>
    Private Sub BTN_DeleteAll_Click(sender As Object, e As EventArgs) Handles BTN_DeleteAll.Click

        Dim Found As Boolean = False
        Dim iSheetIndex As Integer
        Dim objcollection As WorksheetCollection
        objcollection = XLS_SampleWorkbook.Document.Worksheets

        If GRD_ExportObjs.Rows > 1 Then
            Dim Result As DialogResult = ShowMessage("Delete all export items?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)
            If Result = Windows.Forms.DialogResult.No Then Exit Sub
        End If

        ' Setting Rows to 1 keeps just the heading row.
        GRD_ExportObjs.Rows = 1

        ' Looks for an existing sheet named Sheet1, which is kept so that at least one sheet
        ' remains after the removal loop.
        For i = objcollection.Count - 1 To 0 Step -1
            If objcollection(i).Name = "Sheet1" Then
                Found = True
                Exit For
            End If
        Next

        ' A missing Sheet1 is created and given the sample-sheet zoom and sizes before any other
        ' sheet is removed.
        If Found = False Then
            XLS_SampleWorkbook.Document.Worksheets.Add("Sheet1")
            FormatExampleSheet("Sheet1")
        End If

        ' remove all other sheets
        For iSheetIndex = objcollection.Count - 1 To 0 Step -1
            ' Every sheet's used range is cleared, Sheet1 included. The loop runs from the last
            ' index down so RemoveAt does not shift sheets not yet visited, and since
            ' objcollection is the same Worksheets collection, its Count already includes a newly
            ' added Sheet1.
            objcollection(iSheetIndex).Clear(objcollection(iSheetIndex).GetUsedRange())
            If objcollection(iSheetIndex).Name <> "Sheet1" Then
                XLS_SampleWorkbook.Document.Worksheets.RemoveAt(iSheetIndex)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets a sample sheet to a 50 percent zoom, 30-pixel default columns and a default row height
    ''' of 60. Any exception is swallowed, and the settings not yet applied are then skipped.
    ''' </summary>
    Private Sub FormatExampleSheet(SheetNameUsed As String)
        Try
            With XLS_SampleWorkbook.Document.Worksheets(SheetNameUsed)
                CType(.ActiveView, SheetView).Zoom = 50
                .DefaultColumnWidthInPixels = 30
                .DefaultRowHeight = 60
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the error text the grid shows for a cell. The heading row and the row-number column
    ''' are never checked, and only the sheet, start cell and end cell columns set any text.
    ''' </summary>
    Private Sub GRD_ExportObjs_GetCellErrorInfo(sender As Object, e As GetErrorInfoEventArgs) Handles GRD_ExportObjs.GetCellErrorInfo

        Dim CellData As String

        If e.Col = 0 Or e.Row = 0 Then Exit Sub

        CellData = GRD_ExportObjs.TextMatrix(e.Row, e.Col).ToString

        With GRD_ExportObjs
            Select Case e.Col
                Case grdExportObjsColEnum.grdExportObjsColExcelSheet
                    ' The tests run in order and the first failure gives the message: an empty
                    ' name, then more than 31 characters (the Excel limit on sheet names), then
                    ' characters rejected by SheetNameIsValid.
                    If CellData = "" Then
                        e.ErrorText = "You must enter a valid Worksheet name."
                    ElseIf CellData.Length > 31 Then
                        e.ErrorText = "You cannot have a Worksheet name greater than 31 characters."
                    ElseIf ExcelExportManager.SheetNameIsValid(CellData) = False Then
                        e.ErrorText = "You cannot use / or \, [ or ], *, :, or ? characters."
                    End If

                Case grdExportObjsColEnum.grdExportObjsColExcelStartCell
                    If ExcelExportManager.CellIsValid(CellData) = False Then
                        e.ErrorText = "You must enter the Cell in the form of a Column Letter and a Row Number." + vbCrLf +
                                        "Example: A1"
                    End If
                ' BTN_New_Click fills this column from DetermineEndCell rather than from user
                ' input, so a failing end cell is reported as a start cell that pushes data too
                ' far.
                Case grdExportObjsColEnum.grdExportObjsColexcelEndCell
                    If ExcelExportManager.CellIsValid(CellData) = False Then
                        e.ErrorText = "Your starting cell will potentially push data past a valid end cell."
                    End If

                Case grdExportObjsColEnum.grdExportObjsColExcelUnits
                Case grdExportObjsColEnum.grdExportObjsColParameter
                Case grdExportObjsColEnum.grdExportObjsColObject
                Case grdExportObjsColEnum.grdExportObjsColExportType

            End Select
        End With
    End Sub

    Private Sub CMB_ComponentEditor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_ComponentEditor.KeyPress
        ' This form should only allow selection from the combobox, no typing.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Appends a data row with default settings. BTN_Duplicate_Click relies on it for the ID, row
    ''' number and selection of the row it copies into.
    ''' </summary>
    Private Sub BTN_New_Click(sender As Object, e As EventArgs) Handles BTN_New.Click

        Dim SheetNameToUse As String

        GRD_ExportObjs.Rows = GRD_ExportObjs.Rows + 1

        Dim nthRow As Integer = GRD_ExportObjs.Rows - 1

        ' RowData holds an ID taken from ExcelExportMgr.GetNextExportItemIDToUse, separate from
        ' the visible row number in column 0.
        GRD_ExportObjs.RowData(nthRow) = ExcelExportMgr.GetNextExportItemIDToUse()

        GRD_ExportObjs.TextMatrix(nthRow, 0) = ToSTR(nthRow)
        ' Column 1 starts checked, with its stored data set to True to match.
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, nthRow, 1, nthRow, 1) = CellCheckedSettings.flexChecked
        SetGridCellDataInteger(GRD_ExportObjs, True, nthRow, 1)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, nthRow, 1, nthRow, 1) = PictureAlignmentSettings.flexPicAlignRightCenter

        ' The defaults are export type key 0 in column 2 and source key 2 in column 3, each stored
        ' as text plus integer data.
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, nthRow, 2) = ExcelExportManager.GetExportTypeFromKey(0)
        SetGridCellDataInteger(GRD_ExportObjs, 0, nthRow, 2)

        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, nthRow, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
        SetGridCellDataInteger(GRD_ExportObjs, 2, nthRow, 3)

        ' Columns 4 to 6 (object, parameter and units) are filled only when
        ' NoObjectExistsForObjectType returns False for this row; otherwise they stay empty.
        If Not NoObjectExistsForObjectType(nthRow) Then

            ' Column 4 takes the first pipe object. Column 5 then takes that object's first
            ' parameter, using the type and key just stored as data in columns 3 and 4.
            GRD_ExportObjs.TextMatrix(nthRow, 4) = GetFirstObject(ComponentData.objtypesEnum.objtypePipe)
            SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(ComponentData.objtypesEnum.objtypePipe, GetFirstObject(ComponentData.objtypesEnum.objtypePipe)), nthRow, 4)

            Dim objtype As Integer = GetGridCellDataInteger(GRD_ExportObjs, nthRow, 3)
            Dim objkey As Integer = GetGridCellDataInteger(GRD_ExportObjs, nthRow, 4)
            GRD_ExportObjs.TextMatrix(nthRow, 5) = GetFirstParameter(objtype, objkey)
            SetGridCellDataInteger(GRD_ExportObjs, GetParameterIDFromOutputControlName(objtype, GetFirstParameter(objtype, objkey)), nthRow, 5)

            Dim iParameterID As Integer = GetGridCellDataInteger(GRD_ExportObjs, nthRow, 5)
            ' The preferred unit name gives the units key stored as column 6 data and, through the
            ' unit family of the matching parameter, the display text. If no listed parameter
            ' matches, the text stays empty but the key is still stored.
            Dim strPreferredDisplayUnitFullName As String = GetPreferredParameterUnits(objtype, iParameterID, objkey)
            Dim Key As Integer = GetUnitsKeyFromString(strPreferredDisplayUnitFullName, objtype, iParameterID, objkey)
            For Each ParamInfo As ExcelExportParameterInformation In GetWhichParameterListToUse(objtype)
                If ParamInfo.ParameterID = iParameterID Then
                    GRD_ExportObjs.TextMatrix(nthRow, 6) = GetCustomDisplayUnit(ParamInfo.UnitFamily, strPreferredDisplayUnitFullName)
                    Exit For
                End If
            Next
            SetGridCellDataInteger(GRD_ExportObjs, Key, nthRow, 6)

        End If

        ' The sheet name defaults to Sheet1 for the first row and otherwise repeats the sheet of
        ' the row above, so consecutive items land on the same sheet.
        SheetNameToUse = "Sheet1"
        If GRD_ExportObjs.Rows > 2 Then
            SheetNameToUse = GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, GRD_ExportObjs.Rows - 2, grdExportObjsColEnum.grdExportObjsColExcelSheet)
        End If

        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, nthRow, grdExportObjsColEnum.grdExportObjsColExcelSheet) = SheetNameToUse
        ' DetermineStartCell gives A1 only to row 1 and leaves later rows blank for the user.
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, nthRow, grdExportObjsColEnum.grdExportObjsColExcelStartCell) = DetermineStartCell(nthRow)

        ' The header and row-heading checks start on and the units check starts off, each with
        ' matching stored data.
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, nthRow, grdExportObjsColEnum.grdExportObjsColExcelHeader) = CheckEnum.Checked
        SetGridCellDataInteger(GRD_ExportObjs, True, nthRow, grdExportObjsColEnum.grdExportObjsColExcelHeader)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, nthRow, grdExportObjsColEnum.grdExportObjsColIncludeRowHdg) = CheckEnum.Checked
        SetGridCellDataInteger(GRD_ExportObjs, True, nthRow, grdExportObjsColEnum.grdExportObjsColIncludeRowHdg)
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpChecked, nthRow, grdExportObjsColEnum.grdExportObjsColExcelUnits) = CheckEnum.Unchecked
        SetGridCellDataInteger(GRD_ExportObjs, False, nthRow, grdExportObjsColEnum.grdExportObjsColExcelUnits)

        ' Align the new check boxes
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpPictureAlignment, nthRow, grdExportObjsColEnum.grdExportObjsColExcelHeader,
                            nthRow, grdExportObjsColEnum.grdExportObjsColExcelUnits) = PictureAlignmentSettings.flexPicAlignRightCenter

        ' The end cell is computed from the row by DetermineEndCell and shaded light gray.
        GRD_ExportObjs.Cell(CellPropertySettings.flexcpText, nthRow, grdExportObjsColEnum.grdExportObjsColexcelEndCell) = DetermineEndCell(nthRow)

        SetGridCellColor(GRD_ExportObjs, Color.LightGray, nthRow, grdExportObjsColEnum.grdExportObjsColexcelEndCell)

        ' The sample is recoloured only when the computed end cell passes CellIsValid.
        If ExcelExportManager.CellIsValid(DetermineEndCell(nthRow)) Then
            ColorExampleGrid()
        End If

        ' Column 1 is sized without padding, columns 2 to 7 with GRIDCELLPADDING, and columns 8 to
        ' 13 without padding.
        GRD_ExportObjs.AutoSizeCols(1, 1, 0)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13, 0)
        GRD_ExportObjs.Select(nthRow, 0, nthRow, 12, True)

        ' Do update the form output so we can see the item we added.
        FORMOutput.Invalidate()

    End Sub

    Private Sub BTN_WorkBookPath_Click(sender As Object, e As EventArgs) Handles BTN_WorkBookPath.Click
        ExistingWorkbookUpdateDialog()
    End Sub

    ''' <summary>
    ''' Lets the user pick an existing workbook, with the dialog starting from the current file's
    ''' name. Only OK stores the path, in both LocalWorkbookPathName and
    ''' ExcelExportMgr.WorkBookPathName, and refreshes the display, while Cancel returns with both
    ''' unchanged; the dialog is disposed on either path.
    ''' </summary>
    Private Sub ExistingWorkbookUpdateDialog()
        ' Ask
        Dim FileDialog As OpenFileDialog
        FileDialog = New OpenFileDialog
        With FileDialog
            .Title = "Open Existing Excel File"
            .Filter = "Excel Workbook (*.xlsx)|*.xlsx|All (*.*)|*.*"
            .DefaultExt = ".xlsx"
            .FilterIndex = 1
            .CheckFileExists = True
            .FileName = IO.Path.GetFileName(LocalWorkbookPathName)
        End With

        If FileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            LocalWorkbookPathName = FileDialog.FileName
            ExcelExportMgr.WorkBookPathName = FileDialog.FileName
            FileDialog.Dispose()
        Else
            FileDialog.Dispose()
            Exit Sub
        End If

        ' Update screen
        CheckFileAndDisplayPath()
    End Sub

    ''' <summary>
    ''' Saves the grid's items and sets ModelSavedFlag to modelNotSavedDoNotEraseOutput before
    ''' closing.
    ''' </summary>
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        SaveExportItems()

        ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput

        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks every row and records each problem through ExcelExportMgr.AddError instead of
    ''' stopping at the first one, returning False if any problem was found. An empty grid is itself
    ''' an error, and the sheet-name and cell rules match the cell error handler.
    ''' </summary>
    Private Function DataOkOnClose(Optional ShowForm As Boolean = True) As Boolean

        Dim DataOk As Boolean = True

        With GRD_ExportObjs
            If Not .Rows > 1 Then
                ExcelExportMgr.AddError("You have not defined any export definitions.")
                DataOk = False
            End If
            For NumRow As Integer = 1 To .Rows - 1
                Dim SheetNameToUse = .TextMatrix(NumRow, grdExportObjsColEnum.grdExportObjsColExcelSheet)
                Dim ExcelWorkBookCell = .TextMatrix(NumRow, grdExportObjsColEnum.grdExportObjsColExcelStartCell)
                Dim ExcelEndCell = .TextMatrix(NumRow, grdExportObjsColEnum.grdExportObjsColexcelEndCell)

                If SheetNameToUse = "" Then
                    ExcelExportMgr.AddError("You must enter a valid Worksheet name for row " & NumRow & ".")
                    DataOk = False
                ElseIf SheetNameToUse.Length > 31 Then
                    ExcelExportMgr.AddError("You cannot have a Worksheet name greater than 31 characters for row " & NumRow & ".")
                    DataOk = False
                ElseIf ExcelExportManager.SheetNameIsValid(SheetNameToUse) = False Then
                    ExcelExportMgr.AddError("You cannot use / or \, [ or ], *, :, or ? characters in a Worksheet name for row " & NumRow & ".")
                    DataOk = False
                End If

                If ExcelExportManager.CellIsValid(ExcelWorkBookCell) = False Then
                    ExcelExportMgr.AddError("Row " & NumRow & " has an invalid start cell. " +
                                            "You must enter the Cell in the form of a Column Letter and a Row Number." + vbCrLf +
                                            "Example: A1")
                    DataOk = False
                End If

                If ExcelWorkBookCell <> "" Then
                    ' No need to examine the ending cell unless a start cell is entered.
                    If ExcelExportManager.CellIsValid(ExcelEndCell) = False Then
                        ExcelExportMgr.AddError("Your starting cell will potentially push data past a valid end cell for row " & NumRow & ".")
                        DataOk = False
                    End If
                End If
            Next
        End With

        Return DataOk

    End Function

    Private Sub BTN_Cancel_Click(sender As Object, e As EventArgs) Handles BTN_Cancel.Click
        ' Regardless of what's in the form...do not save it.
        ExcelExportMgr.CopyMeFrom(PreviousExcelExportMgr)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks column 1 for every data row in one range assignment. In EXE_Mode, On Error Resume
    ''' Next makes the handler ignore errors. LoadFlag is True while the checks change and is back
    ''' to False before the sample is recoloured.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_All.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim nthcol As Integer

        LoadFlag = True
        nthcol = 1
        With GRD_ExportObjs
            .Cell(CellPropertySettings.flexcpChecked, 1, nthcol, .Rows - 1, nthcol) = CellCheckedSettings.flexChecked
        End With
        LoadFlag = False

        ColorExampleGrid()
    End Sub

    ''' <summary>
    ''' Flips column 1 row by row, with LoadFlag held True as in Select All; any state other than
    ''' flexChecked becomes flexChecked.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_Invert.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim nthrow As Integer
        Dim nthcol As Integer

        LoadFlag = True
        nthcol = 1
        With GRD_ExportObjs
            For nthrow = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, nthrow, nthcol, nthrow, nthcol) = CellCheckedSettings.flexChecked Then
                    .Cell(CellPropertySettings.flexcpChecked, nthrow, nthcol, nthrow, nthcol) = CellCheckedSettings.flexUnchecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, nthrow, nthcol, nthrow, nthcol) = CellCheckedSettings.flexChecked
                End If
            Next
        End With
        LoadFlag = False

        ColorExampleGrid()
    End Sub

    ''' <summary>
    ''' Works like Select All, but unchecks column 1 on every data row.
    ''' </summary>
    Private Sub BTN_SelectGridVariable_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_None.Click

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim nthcol As Integer

        LoadFlag = True
        nthcol = 1
        With GRD_ExportObjs
            .Cell(CellPropertySettings.flexcpChecked, 1, nthcol, .Rows - 1, nthcol) = CellCheckedSettings.flexUnchecked
        End With
        LoadFlag = False

        ColorExampleGrid()
    End Sub

    ''' <summary>
    ''' Returns A1 for grid row 1 and an empty string for any other row; for example, row 1 gives A1
    ''' and row 3 gives an empty string.
    ''' </summary>
    Friend Function DetermineStartCell(CurrentGridRow As Integer) As String

        If CurrentGridRow = 1 Then Return "A1" Else Return ""

    End Function

End Class
