' Drives the export association grid on this form, where each row maps one exported item to an
' Excel sheet and cell range. On Load the form is sized to the screen, shared combo editors are
' attached to grid columns and the workbook list is refreshed. BeforeEdit decides whether a cell
' may be edited, SetupEditor then fills the attached combo from the row's own cell data, and
' AfterEdit validates the result, recomputes the ending cell and recolors the example grid. The
' handlers share LoadFlag, FilledRow, FilledCol and UserSheetList, and SetupEditor's editor
' identity checks only match once Load has linked the editors to their columns.
#Region "Imports"

Imports C1.Win.C1FlexGrid.Classic

#End Region

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

#Region "Controls"

#End Region

#Region "Private Class Variables"

    ' Used to temporarily store the sheets that the user has entered manually
    ' in the grid, so that they will appear in the combobox dropdown list.

#End Region

#Region "Properties"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Marks as selected every data row whose RowData matches any ID in the list; a row is selected
    ''' once even if several IDs match it.
    ''' </summary>
    Private Sub HighlightGridRow(LocatedExportItemID As List(Of Integer))

        Dim i As Integer
        ' Starts at 1 because row 0 is the fixed header row built in SetupGridComponent.
        For i = 1 To GRD_ExportObjs.Rows - 1
            For Each exportitemID As Integer In LocatedExportItemID
                If GRD_ExportObjs.RowData(i) = exportitemID Then
                    GRD_ExportObjs.IsSelected(i) = True
                End If
            Next
        Next i

        ' Moves the cursor to the top-left fixed cell after the matching rows have been marked.
        GRD_ExportObjs.Select(0, 0)

    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Sizes and positions the form, wires the grid editors and autosizes the columns before
    ''' checking which workbooks are open.
    ''' </summary>
    Private Sub ExcelForm_Load(eventSender As Object, eventArgs As EventArgs) Handles MyBase.Load

        ' A user preference decides whether pressing Enter triggers BTN_OK.
        If ComponentData.GeneralPref.EnterToCloseForm Then
            AcceptButton = BTN_OK
        Else
            AcceptButton = Nothing
        End If

        Cursor.Current = Cursors.Default

        Call SetFonts(Me)

        Call SetFormStyles(Me, 0)

        Width = 1024
        Height = 668
        FRM_AboveSplitter.Height = 261
        FRM_SpreadSheetControl.Height = 189
        ' Stores the split proportion used for the panes, here 261 / (261 + 189) = 261 / 450,
        ' about 0.58.
        SplitterRatio = FRM_AboveSplitter.Height / (FRM_AboveSplitter.Height + FRM_SpreadSheetControl.Height)

        ' Picks the form height from the working area; for example 768 gives 668, 900 gives 768
        ' and 1200 gives 1024, while the width stays 1024.
        Select Case Screen.PrimaryScreen.WorkingArea.Height
            Case Is <= 768
                Height = 668
            Case Is <= 1024
                Height = 768
            Case Is > 1024
                Height = 1024
        End Select

        ' Centering happens after the final height is chosen, so the resized form is the one
        ' centered.
        CenterToParent()

        Call SizeGridGeneric(GRD_ExportObjs, 10, 0, False, False)

        ' Link up the combobox editors to the datagrid
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.ExportType), C1.Win.C1FlexGrid.RowCol).Editor = CMB_ComponentEditor
        ' Several columns share the single CMB_ComponentEditor; SetupEditor refills its items for
        ' whichever column is being edited.
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.SourceDestinationType), C1.Win.C1FlexGrid.RowCol).Editor = CMB_ComponentEditor
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.ObjectLookup), C1.Win.C1FlexGrid.RowCol).Editor = CMB_ComponentEditor
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.ObjectParam), C1.Win.C1FlexGrid.RowCol).Editor = CMB_ComponentEditor
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.Units), C1.Win.C1FlexGrid.RowCol).Editor = CMB_ComponentEditor
        ' The sheet column gets its own combo so it can list the names collected in UserSheetList.
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.Sheet), C1.Win.C1FlexGrid.RowCol).Editor = CMB_Sheet
        ' A ComboList of "..." makes the cell show an ellipsis button instead of a dropdown.
        CType(GRD_ExportObjs.ColumnCollection(ExportAssociationGridColumnEnum.ShowDataFormulaExample), C1.Win.C1FlexGrid.RowCol).ComboList = "..."

        GRD_ExportObjs.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing

        ' Column 1 alone, columns 2 to 7 with extra padding and columns 8 to 13 without it,
        ' covering all 14 columns except column 0.
        GRD_ExportObjs.AutoSizeCols(1, 1)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13)

        StartPosition = FormStartPosition.CenterParent

        ' Called last, once the grid and its editors are ready.
        CheckAndUpdateCurrentlyOpenWorkbooks()

    End Sub

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' Resets the grid to its header row only and writes the 14 column captions, using vbCrLf to
    ''' stack long captions on several lines.
    ''' </summary>
    Private Sub SetupGridComponent()

        Dim curRow As Integer
        Dim FlexGrid As C1FlexGridClassic = GRD_ExportObjs

        With FlexGrid
            ' Setting Rows to 1 discards every data row and keeps only the header row.
            .Rows = 1
            .Cols = 14

            curRow = 0
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.ApplyToExport) = "Apply to" & vbCrLf & "Export"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.ExportType) = "Export" & vbCrLf & "Type"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.SourceDestinationType) = "Source"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.ObjectLookup) = "Object"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.ObjectParam) = "Parameter"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.Units) = "Units"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.Sheet) = "Excel" & vbCrLf & "Sheet"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.StartingCell) = "Excel" & vbCrLf & "Starting" & vbCrLf & "Cell"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.EndingCell) = "Excel" & vbCrLf & "Ending" & vbCrLf & "Cell"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.Header) = "Header"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.HeaderUnits) = "Units"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.AddComments) = "Add" & vbCrLf & "Excel" & vbCrLf & "Comments"
            .TextMatrix(curRow, ExportAssociationGridColumnEnum.ShowDataFormulaExample) = "Show" & vbCrLf & "Example"

            ' Set headers as fixed
            .FixedRows = 1

            ' Align headers for all columns
            Dim i As Integer
            ' Header cells are centered at the top so multi-line captions line up, while data
            ' cells are left aligned; column 0 is handled separately below.
            For i = 1 To FlexGrid.Cols - 1
                FlexGrid.FixedAlignment(i) = AlignmentSettings.flexAlignCenterTop
                FlexGrid.ColAlignment(i) = AlignmentSettings.flexAlignLeftCenter
            Next i
            FlexGrid.ColAlignment(0) = AlignmentSettings.flexAlignCenterCenter

        End With

        ' Autosizes again because the new captions change the column widths.
        GRD_ExportObjs.AutoSizeCols(1, 1)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13)

    End Sub

    ''' <summary>
    ''' Runs after a cell edit is committed and reacts only to the columns whose value affects other
    ''' cells or the example coloring.
    ''' </summary>
    Private Sub GRD_Components_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ExportObjs.AfterEdit

        ' Reads the committed text, which the cases below may normalize and write back.
        Dim curvalue As String = GRD_ExportObjs.TextMatrix(e.Row, e.Col)

        Select Case e.Col
            Case ExportAssociationGridColumnEnum.ApplyToExport
                'toggle apply to export chkbox
                ColorExampleGrid()
            Case ExportAssociationGridColumnEnum.Sheet
                ' An invalid sheet name is left in the cell unchanged and is not added to the list
                ' or recolored.
                If ExcelExportManager.SheetNameIsValid(curvalue) Then
                    ' If the user has entered a new sheet, we want to store the name in a list
                    If UserSheetList.Contains(curvalue) = False Then
                        ' Each new valid name is added once and the list is kept sorted, so the
                        ' sheet dropdown in SetupEditor shows it in order.
                        UserSheetList.Add(curvalue)
                        UserSheetList.Sort()
                    End If
                    GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.Sheet) = curvalue
                    ColorExampleGrid()
                End If
            Case ExportAssociationGridColumnEnum.EndingCell
                'The drop down list handles validity, no need to check after the fact
            Case ExportAssociationGridColumnEnum.StartingCell
                ' Cell references are uppercased before validation, so "b3" is stored as "B3".
                Dim userCell As String = curvalue.ToUpper
                If ExcelExportManager.CellIsValid(userCell) Then
                    GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.StartingCell) = userCell
                    ' The ending cell depends on the starting cell, so it is recomputed from the
                    ' row whenever the start changes.
                    GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.EndingCell) = DetermineEndCell(e.Row)
                    ColorExampleGrid()
                End If
            Case ExportAssociationGridColumnEnum.Header
                ' update header and/or units 
                GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.EndingCell) = DetermineEndCell(e.Row)
                ColorExampleGrid()
            Case ExportAssociationGridColumnEnum.ObjectParam
                'If selected parameter is a master parmeter, set the ending cell appropriately
                GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.EndingCell) = DetermineEndCell(e.Row)
                ColorExampleGrid()
            Case ExportAssociationGridColumnEnum.HeaderUnits
                GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.EndingCell) = DetermineEndCell(e.Row)
                ColorExampleGrid()
            Case ExportAssociationGridColumnEnum.AddComments
                ' A switch in the checkbox doesn't require any other data manipulation
            Case Else

        End Select

        ' Autosizes after every edit because the new text may be wider than the column.
        GRD_ExportObjs.AutoSizeCols(1, 1)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13)

    End Sub

    ''' <summary>
    ''' Cancels editing for cells that must not be changed; skipped while LoadFlag is set so loading
    ''' code is never blocked.
    ''' </summary>
    Private Sub GRD_Components_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ExportObjs.BeforeEdit

        If LoadFlag Then Exit Sub

        Select Case e.Col
            Case ExportAssociationGridColumnEnum.ApplyToExport
                ' all lines are always editable 
            Case ExportAssociationGridColumnEnum.ExportType
                ' always editable
            Case ExportAssociationGridColumnEnum.SourceDestinationType
                ' The source cell is locked when its data holds any of the listed negative values;
                ' the object, parameter and units cases below use the same check with -99999
                ' added.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)
                    Case -9999, -1000, -999, -1
                        e.Cancel = True
                End Select
            Case ExportAssociationGridColumnEnum.ObjectLookup
                Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ObjectLookup)
                    Case -99999, -9999, -1000, -999, -1
                        e.Cancel = True
                End Select
            Case ExportAssociationGridColumnEnum.ObjectParam
                Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ObjectParam)
                    Case -99999, -9999, -1000, -999, -1
                        e.Cancel = True
                End Select
            Case ExportAssociationGridColumnEnum.Units
                Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.Units)
                    Case -99999, -9999, -1000, -999, -1
                        e.Cancel = True
                End Select
                ' Units are also locked when the row's source is one of these four object types,
                ' whatever value the units cell holds.
                Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)
                    Case ComponentData.objtypesEnum.Scenarios, ComponentData.objtypesEnum.Physical_Constants, ComponentData.objtypesEnum.Global_Options_Enginering, ComponentData.objtypesEnum.Global_Options_Financial
                        e.Cancel = True
                End Select

            ' An empty Case does nothing, and Visual Basic does not fall through, so Sheet and
            ' StartingCell stay editable and only EndingCell is cancelled.
            Case ExportAssociationGridColumnEnum.Sheet
            Case ExportAssociationGridColumnEnum.StartingCell
            Case ExportAssociationGridColumnEnum.EndingCell
                ' never editable
                e.Cancel = True
            ' These empty Cases leave the cells editable for the same reason.
            Case ExportAssociationGridColumnEnum.Header
            Case ExportAssociationGridColumnEnum.HeaderUnits
            Case ExportAssociationGridColumnEnum.AddComments
            Case ExportAssociationGridColumnEnum.ShowDataFormulaExample
                ' always editable 
        End Select

    End Sub

    ''' <summary>
    ''' Fills the combo attached to the column being edited, using the values already chosen in
    ''' earlier columns of the same row.
    ''' </summary>
    Private Sub GRD_Component_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ExportObjs.SetupEditor

        If LoadFlag Then Exit Sub

        ' The current cursor is saved so it can be restored at the end while list building shows a
        ' wait cursor.
        Dim CurCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim ObjIndex As Integer

        ' Records the cell being edited in shared fields that other handlers of the form can read.
        FilledRow = e.Row
        FilledCol = e.Col

        '*** Switch between editors ***

        'Regular Combo Editor
        If GRD_ExportObjs.ColumnCollection(e.Col).Editor Is CMB_ComponentEditor Then

            'Clear editor
            CMB_ComponentEditor.Items.Clear()

            'Build List By Column
            Dim ComboListString As String = Nothing

            ' The edit is abandoned when the cell's own data holds any of the listed negative
            ' values, leaving the editor empty.
            Select Case GetGridCellDataInteger(GRD_ExportObjs, FilledRow, FilledCol)
                Case -99999, -1000, -999, -1
                    Exit Sub
            End Select

            ' Each list is built as a pipe-delimited string and split into items; the order of
            ' dependence is export type, then source, then object, then parameter and units.
            Select Case e.Col
                Case ExportAssociationGridColumnEnum.ExportType
                    CMB_ComponentEditor.Items.AddRange(ExcelExportManager.BuildComboListExportType.Split("|"))
                Case ExportAssociationGridColumnEnum.SourceDestinationType
                    CMB_ComponentEditor.Items.AddRange(BuildComboListSource(GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ExportType)).Split("|"))
                Case ExportAssociationGridColumnEnum.ObjectLookup
                    Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ExportType)
                        Case ExcelExportManager.ExportTypeEnum.grdExportTypeGraph
                            ' special treatment for pumps
                            CMB_ComponentEditor.Items.AddRange(BuildComboListGraphListItems(GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)).Split("|"))
                        Case Else
                            ' For all other cases.
                            ObjIndex = GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)
                            CMB_ComponentEditor.Items.AddRange(BuildComboListObjects(ObjIndex).Split("|"))
                    End Select
                Case ExportAssociationGridColumnEnum.ObjectParam
                    Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ExportType)
                        Case ExcelExportManager.ExportTypeEnum.grdExportTypeGraph
                            ' Graph exports take the ALL_STRING value for the parameter directly,
                            ' so no list is offered.
                            GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.ObjectParam) = ExcelExportManager.ALL_STRING
                        Case Else
                            ObjIndex = GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)
                            CMB_ComponentEditor.Items.AddRange(BuildComboListParameters(ObjIndex, GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ObjectLookup)).Split("|"))
                    End Select
                Case ExportAssociationGridColumnEnum.Units
                    Select Case GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ExportType)
                        Case ExcelExportManager.ExportTypeEnum.grdExportTypeGraph
                            ' Graph exports take NA_STRING for units directly, so no list is
                            ' offered.
                            GRD_ExportObjs.TextMatrix(e.Row, ExportAssociationGridColumnEnum.Units) = ExcelExportManager.NA_STRING
                        Case Else
                            ObjIndex = GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.SourceDestinationType)
                            ' The units list depends on the source type, the chosen parameter and
                            ' the chosen object together.
                            ComboListString = GetUnitStringsForComboBox(ObjIndex, GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ObjectParam), GetGridCellDataInteger(GRD_ExportObjs, e.Row, ExportAssociationGridColumnEnum.ObjectLookup))
                            CMB_ComponentEditor.Items.AddRange(ComboListString.Split("|"))
                    End Select

            End Select

            'Set drop down size
            If CMB_ComponentEditor.Items.Count > 0 Then
                Dim g As System.Drawing.Graphics = CMB_ComponentEditor.CreateGraphics
                ' The width starts at 1 and grows to the widest measured item; with items of 80
                ' and 140 pixels it ends at 140.
                CMB_ComponentEditor.DropDownWidth = 1
                For Each objItem As Object In CMB_ComponentEditor.Items
                    Dim itemWidth As Integer = CInt(g.MeasureString(CStr(objItem), CMB_ComponentEditor.Font).Width)
                    If CMB_ComponentEditor.DropDownWidth < itemWidth Then
                        CMB_ComponentEditor.DropDownWidth = itemWidth
                    End If
                Next
                ' Above 30 items the dropdown shows a scrollbar, so its width plus 5 pixels is
                ' added; with a 17-pixel scrollbar, 140 becomes 162.
                If CMB_ComponentEditor.Items.Count > 30 Then
                    CMB_ComponentEditor.DropDownWidth += SystemInformation.VerticalScrollBarWidth + 5
                End If
                ' The Graphics object from CreateGraphics is disposed once measuring is done.
                g.Dispose()
            End If
        ElseIf CMB_Sheet Is GRD_ExportObjs.ColumnCollection(e.Col).Editor Then

            CMB_Sheet.Items.Clear()

            Select Case e.Col
                Case ExportAssociationGridColumnEnum.Sheet

                    Dim itemText As String
                    Dim itemList As New Text.StringBuilder
                    Dim firstitem As Boolean = True

                    ' Joins the user's sheet names into one pipe-delimited string, skipping any
                    ' name already present, so each name appears only once in the dropdown.
                    For Each itemText In UserSheetList

                        If (firstitem) Then
                            itemList.Append(itemText)
                            firstitem = False
                        Else
                            ' The duplicate check splits the text built so far on every item, so
                            ' the cost grows with the square of the list length.
                            If (Not itemList.ToString.Split("|"c).Contains(itemText)) Then
                                itemList.Append("|")
                                itemList.Append(itemText)
                            End If
                        End If

                    Next

                    CMB_Sheet.Items.AddRange(itemList.ToString.Split("|"c))

                    ' Set drop down size
                    If CMB_Sheet.Items.Count > 0 Then
                        ' Uses the same widest-item sizing and 30-item scrollbar allowance as the
                        ' component combo above.
                        Dim g As System.Drawing.Graphics = CMB_Sheet.CreateGraphics
                        CMB_Sheet.DropDownWidth = 1
                        For Each objItem As String In CMB_Sheet.Items
                            Dim itemWidth As Integer = CInt(g.MeasureString(objItem, CMB_Sheet.Font).Width)
                            If CMB_Sheet.DropDownWidth < itemWidth Then
                                CMB_Sheet.DropDownWidth = itemWidth
                            End If
                        Next
                        If CMB_Sheet.Items.Count > 30 Then
                            CMB_Sheet.DropDownWidth += SystemInformation.VerticalScrollBarWidth + 5
                        End If
                        g.Dispose()
                    End If

            End Select

        End If
        ' Restores the cursor that was saved at the start of the handler.
        Cursor.Current = CurCursor
    End Sub

#End Region

End Class
