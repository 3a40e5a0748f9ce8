' Keeps one row of the export grid GRD_ExportObjs consistent after an entry is picked in the
' component-editor combo that sits over one of its cells. Each cell carries two values: display
' text set through TextMatrix, and an integer key kept through the CommonControls cell-data
' helpers. Column 2 holds the source, 3 the object type, 4 the object, 5 the parameter and 6 the
' units, and each column depends on the ones to its left. The handler writes the chosen text,
' works out defaults from the row's current keys, then resets the later columns according to which
' column was edited. Afterwards it recomputes the end cell in column 9, may recolour the example
' grid, and refits the column widths.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Drawing.Text
Imports DevExpress.Spreadsheet
Imports System.ComponentModel.Design
Imports System.Security.Principal
Imports DevExpress.Spreadsheet.Model
Imports System.Web
Imports System.Security.Policy
Imports C1.Win.C1Report
Imports DevExpress.Utils.Filtering
Imports DevExpress.Data.Export
Imports DevExpress.Office.Utils
Imports DevExpress.Office
Imports System.CodeDom.Compiler
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Linq.Expressions
Imports DevExpress.Utils.Text

Partial Friend Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The target cell is read from FilledRow and FilledCol, not from the grid's selection, so
    ''' those fields must already point at the cell the combo was opened over. The combo's item
    ''' index also serves directly as the source key when column 2 is edited.
    ''' </summary>
    Private Sub CMB_ComponentEditor_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_ComponentEditor.DropDownClosed
        ' These locals hold defaults that are looked up once near the top. For the report and
        ' graph types listed in the first Select that lookup is skipped, so any branch below that
        ' copies them gets Nothing for the strings and 0 for the integers.
        Dim currentSelectedSourceId As Integer
        Dim firstParamOfSource As String
        Dim IDOfFirstParamOfSource As Integer
        Dim firstUnitOfSource As String
        Dim IDOfFirstUnitOfSource As Integer
        Dim selectedSource As String
        Dim selectedSourceId As Integer
        Dim rowIndex As Integer
        Dim colIndex As Integer

        ' If the list is empty there is nothing to write, so the handler returns before touching
        ' the grid. Otherwise the first item stands in for the missing selection.
        If CMB_ComponentEditor.SelectedItem Is Nothing Then
            If CMB_ComponentEditor.Items.Count > 0 Then
                ' Set to the first item if the selected item is nothing. This should never happen, but we make extra sure here.
                CMB_ComponentEditor.SelectedIndex = 0
            Else
                ' there are no items
                Exit Sub
            End If
        End If

        ' The item text is what gets written into the cell. SelectedIndex is used as the numeric
        ' key for column 2, so the order of the combo's items must match the source keys 0 to 5
        ' handled below.
        selectedSource = CMB_ComponentEditor.SelectedItem.ToString
        ' This is the index of the selected item.
        selectedSourceId = CMB_ComponentEditor.SelectedIndex
        ' Get the selected Row and Column
        rowIndex = FilledRow
        colIndex = FilledCol

        ' Scenario #1 - the Combo hasn't changed
        If selectedSource = GRD_ExportObjs.TextMatrix(rowIndex, colIndex) Then
            ' The comparison is on text, so picking the entry the cell already shows leaves every
            ' key and every dependent cell untouched.
            Exit Sub
        End If

        ' Scenario #2 - The combo has changed, retrieve the text and id of the newly selected object
        GRD_ExportObjs.TextMatrix(rowIndex, colIndex) = selectedSource
        ' Column 3's integer key is converted implicitly to the enum, which compiles only because
        ' Option Strict is Off. This objType drives the defaults below and the lookups in the
        ' later column cases.
        Dim objType As ComponentData.objtypesEnum = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
        ' Report and graph types get no default parameter or units, because their rows are filled
        ' through the graph-list and source-specific paths further down.
        Select Case objType
            Case ComponentData.objtypesEnum.objtypeCostReport, ComponentData.objtypesEnum.objtypePFAGraph, _
                                ComponentData.objtypesEnum.objTypePumpSystemCurveGraph, ComponentData.objtypesEnum.objtypeProfileGraph, _
                                ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph, ComponentData.objtypesEnum.objtypeForceGraph, _
                                ComponentData.objtypesEnum.objtypeTransientJctGraph, ComponentData.objtypesEnum.objtypeTransientPipeGraph, _
                                ComponentData.objtypesEnum.objtypeXTSTransientGraph
            ' For every other type, the defaults come from the object key that column 4 held when
            ' the handler began.
            Case Else
                currentSelectedSourceId = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                Dim selectedIndex As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                ' Column 3 is compared here with SPREADSHEETCONTROLMINHEIGHT and the value after
                ' it. For those two keys, an object key of -1000, -999 or -1 is swapped for the
                ' key of the type's first object, so the parameter lookups below receive a
                ' specific object.
                If selectedIndex = SPREADSHEETCONTROLMINHEIGHT OrElse selectedIndex = SPREADSHEETCONTROLMINHEIGHT + 1 Then
                    If currentSelectedSourceId = -1000 OrElse currentSelectedSourceId = -999 OrElse currentSelectedSourceId = -1 Then
                        currentSelectedSourceId = GetKeyFromObject(objType, GetFirstObject(objType))
                    End If
                End If

                ' An object key of -99999 skips every lookup and uses fixed values instead. The
                ' parameter text becomes the string "-99999", both IDs become -999, and the units
                ' text becomes "-999".
                If currentSelectedSourceId = -99999 Then
                    firstParamOfSource = CStr(-99999)
                    IDOfFirstParamOfSource = -999
                    firstUnitOfSource = CStr(-999)
                    IDOfFirstUnitOfSource = -999
                Else
                    ' The four lookups are chained. For type T and object key K, the parameter ID
                    ' P is found first, then the preferred units U for (T, P, K), then the units
                    ' key for (U, T, P, K). Changing the order would feed a stale ID into the
                    ' later calls.
                    firstParamOfSource = GetFirstParameter(objType, currentSelectedSourceId)
                    IDOfFirstParamOfSource = GetFirstParamaterID(objType, currentSelectedSourceId)
                    firstUnitOfSource = GetPreferredParameterUnits(objType, IDOfFirstParamOfSource, currentSelectedSourceId)
                    IDOfFirstUnitOfSource = GetUnitsKeyFromString(firstUnitOfSource, objType, IDOfFirstParamOfSource, currentSelectedSourceId)
                End If
        End Select

        ' The branch depends on which column was edited. Column 2 changes the row's source, 3 its
        ' object type, 4 its object and 5 its parameter. Any other column only gets the text
        ' written above and the widths refitted at the end.
        Select Case colIndex
            Case 2
                ' This is read before any case rewrites column 2's key, so it still holds the
                ' previous source. The check-box logic after the inner Select relies on that.
                Dim LastSourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                ' selectedSourceId is the combo index. Each case below ends by storing that same
                ' number as column 2's key, so the key matches the entry just picked.
                Select Case selectedSourceId
                    ' Source 0 fills a single-value row. Coming from source 4 or 5, the type is
                    ' forced to key 2, and the object, parameter and units are filled with the
                    ' first entries for that type.
                    Case 0
                        Dim prevSourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                        ' Sources 4 and 5 set their own type keys in column 3 (40 and -9999 in the
                        ' cases below). That is why the row is rebased on type key 2 before any
                        ' object lookup.
                        If prevSourceId = 4 OrElse prevSourceId = 5 Then
                            GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                            ' SetGridCellDataInteger takes the value before the row and column,
                            ' the reverse of the getter's (row, column) order. Copied lines need
                            ' their argument order checked.
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                            ' This runs after column 3 has been rewritten, so any check it makes
                            ' of the row sees the new type. When it returns True, the object,
                            ' parameter and units cells keep their old contents.
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                Dim emptyType As Integer = 2
                                ' Each step reads the key just stored in the cell to its left, so
                                ' object, parameter and units must be filled in this left-to-right
                                ' order. GetFirstObject is called twice: once for the text and
                                ' once inside GetKeyFromObject.
                                GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(emptyType)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(emptyType, GetFirstObject(emptyType)), rowIndex, 4)
                                ' The key is read back from the cell rather than taken from the
                                ' GetKeyFromObject result, so the parameter lookups use exactly
                                ' what was stored.
                                Dim emptyKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(emptyType, emptyKey)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(emptyType, emptyKey), rowIndex, 5)
                                Dim emptyParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                Dim emptyUnits As String = GetPreferredParameterUnits(emptyType, emptyParam, emptyKey)
                                Dim emptyUnitsKey As Integer = GetUnitsKeyFromString(emptyUnits, emptyType, emptyParam, emptyKey)
                                GRD_ExportObjs.TextMatrix(rowIndex, 6) = emptyUnits
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, emptyUnitsKey, rowIndex, 6)
                            End If
                        Else
                            ' For other previous sources the row keeps its type unless it is a
                            ' cost report. Only cells showing ALL_STRING are replaced, so a
                            ' specific object, parameter or units value chosen earlier survives
                            ' the switch to a single value.
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                Select Case objType
                                    ' A cost report row is rebased on type key 2 and refilled from
                                    ' that type's first object, the same way as the source 4/5
                                    ' path above.
                                    Case ComponentData.objtypesEnum.objtypeCostReport
                                        GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                                        Dim emptyType As Integer = 2
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(emptyType)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(emptyType, GetFirstObject(emptyType)), rowIndex, 4)
                                        Dim emptyKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(emptyType, emptyKey)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(emptyType, emptyKey), rowIndex, 5)
                                        Dim emptyParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                        Dim emptyUnits As String = GetPreferredParameterUnits(emptyType, emptyParam, emptyKey)
                                        Dim emptyUnitsKey As Integer = GetUnitsKeyFromString(emptyUnits, emptyType, emptyParam, emptyKey)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = emptyUnits
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, emptyUnitsKey, rowIndex, 6)
                                    ' For sizing design-requirement types,
                                    ' GetSizingDesignReqsParams is called for the type and object
                                    ' key before the first-parameter lookups for that same pair.
                                    ' That order is kept at every place this pattern appears in
                                    ' the handler.
                                    Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingJctDesignReq, _
                                        ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(objType)
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, GetFirstObject(objType)), rowIndex, 4)
                                        End If
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                            Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                            GetSizingDesignReqsParams(objType, selectedObjKey)
                                            GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(objType, selectedObjKey)
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(objType, selectedObjKey), rowIndex, 5)
                                        End If
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                            ' Sizing units are not looked up by text. The units
                                            ' cell gets the text from GetSizingUnitString and the
                                            ' fixed data key 1.
                                            Dim unitType As Integer = 1
                                            Dim objkey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                            GRD_ExportObjs.TextMatrix(rowIndex, 6) = GetSizingUnitString(objType, CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5), objkey)
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, unitType, rowIndex, 6)
                                        End If
                                    ' Other types reuse the defaults computed at the top. Those
                                    ' came from the key column 4 held when the handler began, not
                                    ' from the object filled in on the line below when that cell
                                    ' showed ALL_STRING.
                                    Case Else
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(objType)
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, GetFirstObject(objType)), rowIndex, 4)
                                        End If
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 5) = firstParamOfSource
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstParamOfSource, rowIndex, 5)
                                        End If
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 6) = firstUnitOfSource
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstUnitOfSource, rowIndex, 6)
                                        End If
                                End Select
                            End If
                        End If
                        ' The new source key is stored last, so the prevSourceId read above still
                        ' sees the old source.
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 2)
                    ' Source 1 spreads a row over all objects. The object cell becomes ALL_STRING
                    ' with key -1000, and the parameter and units are then looked up with -1000 as
                    ' the object key.
                    Case 1
                        Dim prevSourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                        If prevSourceId = 4 OrElse prevSourceId = 5 Then
                            GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                            ' Type key 2 is kept in a local and passed to the lookups directly,
                            ' instead of being read back from column 3.
                            Dim newSelectedType As Integer = 2
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                Dim newSelObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                ' The parameter and units are looked up using the -1000 key just
                                ' read back from column 4, so both lookups run against the
                                ' all-objects selection.
                                GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newSelectedType, newSelObjKey)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newSelectedType, newSelObjKey), rowIndex, 5)
                                Dim newSelectedParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                Dim selectedParamUnits2 As String = GetPreferredParameterUnits(newSelectedType, newSelectedParam, newSelObjKey)
                                Dim selectedParamUnitsKey2 As Integer = GetUnitsKeyFromString(selectedParamUnits2, newSelectedType, newSelectedParam, newSelObjKey)
                                GRD_ExportObjs.TextMatrix(rowIndex, 6) = selectedParamUnits2
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, selectedParamUnitsKey2, rowIndex, 6)
                            End If
                        Else
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                ' rowType is the same column 3 key that objType holds; it is read
                                ' again here so it can be matched against literal keys.
                                Dim rowType As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                                Select Case rowType
                                    ' For type key 24, the parameter becomes the first one found
                                    ' for all objects and its ID is stored. The units cell is left
                                    ' as it was.
                                    Case 24
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        Dim allObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(objType, allObjKey)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(objType, allObjKey), rowIndex, 5)
                                    ' For these two type keys, the object, parameter and units all
                                    ' become ALL_STRING, each paired with key -1000.
                                    Case SPREADSHEETCONTROLMINHEIGHT, SPREADSHEETCONTROLMINHEIGHT + 1
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                                    ' Type keys 57 and 58 are moved to type key 2 as a
                                    ' single-value export. They are then filled with the first
                                    ' object, parameter and preferred units, like the source 4/5
                                    ' path.
                                    Case 57, 58
                                        GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                                        Dim newType As Integer = 2
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newType)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(newType, GetFirstObject(newType)), rowIndex, 4)
                                        Dim newObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newType, newObjKey)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newType, newObjKey), rowIndex, 5)
                                        Dim newParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                        Dim newUnits As String = GetPreferredParameterUnits(newType, newParam, newObjKey)
                                        Dim newUnitsKey As Integer = GetUnitsKeyFromString(newUnits, newType, newParam, newObjKey)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = newUnits
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, newUnitsKey, rowIndex, 6)
                                    ' Any other type shows all objects but keeps a specific
                                    ' parameter and units. Only cells still showing ALL_STRING get
                                    ' the defaults computed at the top.
                                    Case Else
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 5) = firstParamOfSource
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstParamOfSource, rowIndex, 5)
                                        End If
                                        If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                            GRD_ExportObjs.TextMatrix(rowIndex, 6) = firstUnitOfSource
                                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstUnitOfSource, rowIndex, 6)
                                        End If
                                End Select
                            End If
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 1, rowIndex, 2)
                    ' Source 2 exports a row, so the object is specific while the parameter and
                    ' units become ALL_STRING. The two SPREADSHEETCONTROLMINHEIGHT type keys are
                    ' the exception: for them, ALL_STRING cells are instead replaced with specific
                    ' defaults.
                    Case 2
                        Dim rowType As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                        ' Column 3 has not been rewritten yet on this path, so rowType equals
                        ' objType here.
                        If rowType = SPREADSHEETCONTROLMINHEIGHT OrElse rowType = SPREADSHEETCONTROLMINHEIGHT + 1 Then
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                    GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(objType)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, GetFirstObject(objType)), rowIndex, 4)
                                End If
                                If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                    GRD_ExportObjs.TextMatrix(rowIndex, 5) = firstParamOfSource
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstParamOfSource, rowIndex, 5)
                                End If
                                If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                    GRD_ExportObjs.TextMatrix(rowIndex, 6) = firstUnitOfSource
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstUnitOfSource, rowIndex, 6)
                                End If
                            End If
                        Else
                            ' Coming from source 4 or 5, or for a cost report, the type is rebased
                            ' on key 2, looked up as a row export. The object text is set from the
                            ' first object of type 2 or of the pipe type.
                            Dim prevSourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                            If prevSourceId = 4 OrElse prevSourceId = 5 Then
                                GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeRow)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                                Dim newType As Integer = 2
                                GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newType)
                            ElseIf objType = ComponentData.objtypesEnum.objtypeCostReport Then
                                GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeRow)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                                Dim pipeType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe
                                GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(pipeType)
                            Else
                                ' For other types, only an ALL_STRING object is swapped for the
                                ' first object of objType, with its key. A specific object is
                                ' kept.
                                If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                    GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(objType)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, GetFirstObject(objType)), rowIndex, 4)
                                End If
                            End If
                            ' The no-object check runs after any type change. Only when it passes
                            ' are the parameter and units set to ALL_STRING with key -1000.
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                                GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                            End If
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 2)
                    ' Source 3 sets the object, parameter and units all to ALL_STRING with key
                    ' -1000. Type keys 57 and 58 are first moved to type key 2 as a row export,
                    ' and that path does not call the no-object check.
                    Case 3
                        Dim prevSourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                        Dim newType As Integer
                        ' Coming from source 4 or 5, the type is rebased on key 2 before rowType
                        ' is read. The check on the following lines therefore sees 2, not the key
                        ' those sources stored.
                        If prevSourceId = 4 OrElse prevSourceId = 5 Then
                            GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                            newType = 2
                            GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newType)
                        End If
                        ' This is read after the optional rebase above, so it can differ from
                        ' objType.
                        Dim rowType As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                        If rowType = 57 OrElse rowType = 58 Then
                            GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(2, ExcelExportManager.ExportTypeEnum.grdExportTypeRow)
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 2, rowIndex, 3)
                            GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                            GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                            GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                        Else
                            If Not NoObjectExistsForObjectType(rowIndex) Then
                                GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                                GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                            End If
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 3, rowIndex, 2)
                    ' Source 4 makes a graph row. Column 3 gets key 40 and its text from
                    ' GetSourceFromKey with the graph export type. The parameter becomes
                    ' ALL_STRING with key -1000, and the units become NA_STRING with key -999.
                    Case 4
                        GRD_ExportObjs.TextMatrix(rowIndex, 3) = GetSourceFromKey(40, ExcelExportManager.ExportTypeEnum.grdExportTypeGraph)
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 40, rowIndex, 3)
                        If Not NoObjectExistsForObjectType(rowIndex) Then
                            ' Splitting on '|' and taking element 0 picks the first entry of the
                            ' list string. If the string contains no '|', the whole string is
                            ' used.
                            GRD_ExportObjs.TextMatrix(rowIndex, 4) = CStr(BuildComboListGraphListItems(ComponentData.objtypesEnum.objtypeProfileGraph).Split("|"c).GetValue(0))
                            ' Object key 0 is stored to match position 0 of the list the text was
                            ' taken from.
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 4)
                            GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                            GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.NA_STRING
                            CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -999, rowIndex, 6)
                        End If
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 4, rowIndex, 2)
                    ' Source 5 marks the row not applicable. The type and object get NA_STRING
                    ' with key -9999, and the units get NA_STRING with key -999. The parameter
                    ' cell still receives whatever the first-parameter lookups return for type
                    ' -9999 and object -9999.
                    Case 5
                        GRD_ExportObjs.TextMatrix(rowIndex, 3) = ExcelExportManager.NA_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -9999, rowIndex, 3)
                        Dim naType As Integer = -9999
                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.NA_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -9999, rowIndex, 4)
                        ' The key is read back so the parameter lookup receives exactly the -9999
                        ' just stored.
                        Dim naObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(naType, naObjKey)
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(naType, naObjKey), rowIndex, 5)
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.NA_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -999, rowIndex, 6)
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 5, rowIndex, 2)
                End Select

                ' Moving to source 5 removes the check boxes in columns 10 and 11 and unchecks
                ' column 12, with data 0 in each. Moving away from 5 checks columns 10 and 11
                ' (data -1) and unchecks 12. Every other change of source leaves these columns
                ' alone.
                If selectedSourceId = 5 Then
                    ' With flexcpChecked, CheckEnum.None removes the check box from the cell,
                    ' while Unchecked shows an empty box.
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 10) = C1.Win.C1FlexGrid.CheckEnum.None
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 10)
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 11) = C1.Win.C1FlexGrid.CheckEnum.None
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 11)
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 12) = C1.Win.C1FlexGrid.CheckEnum.Unchecked
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 12)
                ElseIf LastSourceId = 5 Then
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 10) = C1.Win.C1FlexGrid.CheckEnum.Checked
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1, rowIndex, 10)
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 11) = C1.Win.C1FlexGrid.CheckEnum.Checked
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1, rowIndex, 11)
                    GRD_ExportObjs.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rowIndex, 12) = C1.Win.C1FlexGrid.CheckEnum.Unchecked
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 12)
                End If
                ' The end cell in column 9 is recomputed from the row's new contents, and the old
                ' text is kept for comparison. ColorExampleGrid runs only when the text changed
                ' and the recomputed address passes CellIsValid.
                Dim oldEndCell As String = GRD_ExportObjs.TextMatrix(rowIndex, 9)
                GRD_ExportObjs.TextMatrix(rowIndex, 9) = DetermineEndCell(CStr(rowIndex))
                Dim newEndCell As String = GRD_ExportObjs.TextMatrix(rowIndex, 9)
                ' And does not short-circuit, so DetermineEndCell and CellIsValid both run again
                ' even when the end cell text did not change.
                If newEndCell <> oldEndCell And ExcelExportManager.CellIsValid(DetermineEndCell(CStr(rowIndex))) Then ColorExampleGrid()

            ' Editing column 3 changes the object type. Graph rows (source 4) take their key from
            ' the graph source list and reset to the first graph entry. Other rows take the key
            ' from GetObjectTypeKeyFromString and refresh their dependent cells according to the
            ' new type.
            Case 3
                Dim sourceId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                If sourceId = 4 Then
                    GRD_ExportObjs.TextMatrix(rowIndex, 3) = selectedSource
                    ' The graph type key is looked up from the chosen text, so the combo's entries
                    ' must be texts that GetKeyFromSource recognises for graph exports.
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromSource(selectedSource, ExcelExportManager.ExportTypeEnum.grdExportTypeGraph), rowIndex, 3)
                    If Not NoObjectExistsForObjectType(rowIndex) Then
                        ' The type is read back from the key just stored, so it reflects the new
                        ' selection rather than objType, which was read before the change.
                        Dim graphType As ComponentData.objtypesEnum = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = CStr(BuildComboListGraphListItems(graphType).Split("|"c).GetValue(0))
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 4)
                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.NA_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -999, rowIndex, 6)
                    End If
                Else
                    ' objType still holds the previous type here, so everything below in this
                    ' branch uses newObjType.
                    Dim newObjType As ComponentData.objtypesEnum = GetObjectTypeKeyFromString(selectedSource, rowIndex)
                    ' The key is stored before the no-object check, so that check sees the new
                    ' type.
                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, newObjType, rowIndex, 3)
                    If Not NoObjectExistsForObjectType(rowIndex) Then
                        Select Case newObjType
                            ' GSC goal and variable rows under source 0 or 2 get a specific first
                            ' object, parameter and units. Under source 1 or 3 everything becomes
                            ' ALL_STRING and the source key is set to 3. Under any other source
                            ' the cells are left as they were.
                            Case ComponentData.objtypesEnum.objtypeGSCVariable, ComponentData.objtypesEnum.objtypeGSCGoal
                                Select Case CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                                    Case 0, 2
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newObjType)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(newObjType, GetFirstObject(newObjType)), rowIndex, 4)
                                        Dim newObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newObjType, newObjKey)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newObjType, newObjKey), rowIndex, 5)
                                        Dim newParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                        Dim newUnits As String = GetPreferredParameterUnits(newObjType, newParam, newObjKey)
                                        Dim newUnitsKey As Integer = GetUnitsKeyFromString(newUnits, newObjType, newParam, newObjKey)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = newUnits
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, newUnitsKey, rowIndex, 6)
                                    Case 1, 3
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 3, rowIndex, 2)
                                End Select
                            ' A cost report under source 1 fills the parameter and units for the
                            ' all-objects key -1000. Under source 3 it behaves like the GSC case
                            ' above. Under any other source nothing changes.
                            Case ComponentData.objtypesEnum.objtypeCostReport
                                Select Case CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                                    Case 1
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        Dim allObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newObjType, allObjKey)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newObjType, allObjKey), rowIndex, 5)
                                        Dim allParam As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                        Dim allUnits As String = GetPreferredParameterUnits(newObjType, allParam, allObjKey)
                                        Dim allUnitsKey As Integer = GetUnitsKeyFromString(allUnits, newObjType, allParam, allObjKey)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = allUnits
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, allUnitsKey, rowIndex, 6)
                                    Case 3
                                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 4)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 3, rowIndex, 2)
                                End Select
                            ' The tests here run the other way from the column 2 logic. Cells
                            ' showing ALL_STRING are kept, and any specific value is replaced with
                            ' the new type's first object, parameter or units, so picks belonging
                            ' to the old type are not carried over.
                            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingJctDesignReq, _
                                ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                                If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                Else
                                    GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newObjType)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(newObjType, GetFirstObject(newObjType)), rowIndex, 4)
                                End If
                                If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                Else
                                    Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    GetSizingDesignReqsParams(newObjType, selectedObjKey)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newObjType, selectedObjKey)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newObjType, selectedObjKey), rowIndex, 5)
                                End If
                                ' As with the other sizing paths, the units text comes from
                                ' GetSizingUnitString and the data key is fixed at 1.
                                If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                Else
                                    Dim unitType As Integer = 1
                                    Dim objkey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 6) = GetSizingUnitString(newObjType, CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5), objkey)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, unitType, rowIndex, 6)
                                End If

                            ' Sizing database sources change no dependent cells, but the end cell
                            ' is still recomputed below.
                            Case ComponentData.objtypesEnum.objtypeSizingDatabaseSources
                            Case Else
                                If GRD_ExportObjs.TextMatrix(rowIndex, 4) = ExcelExportManager.ALL_STRING Then
                                Else
                                    GRD_ExportObjs.TextMatrix(rowIndex, 4) = GetFirstObject(newObjType)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(newObjType, GetFirstObject(newObjType)), rowIndex, 4)
                                End If
                                ' The object key is read back after the object cell may have been
                                ' replaced, so the parameter follows the new object.
                                If GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING Then
                                Else
                                    Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(newObjType, selectedObjKey)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(newObjType, selectedObjKey), rowIndex, 5)
                                End If
                                If GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING Then
                                Else
                                    ' The parameter and object keys are read back after the
                                    ' updates above, so the units follow the newly chosen
                                    ' parameter.
                                    Dim selectedParamId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                    Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    Dim preferredUnits As String = GetPreferredParameterUnits(newObjType, selectedParamId, selectedObjKey)
                                    Dim preferredUnitsKey As Integer = GetUnitsKeyFromString(preferredUnits, newObjType, selectedParamId, selectedObjKey)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 6) = preferredUnits
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, preferredUnitsKey, rowIndex, 6)
                                End If
                        End Select
                    End If
                    ' The end cell is recomputed only on the non-graph path. A graph row changed
                    ' in column 3 does not update column 9 in this handler.
                    Dim oldEndCell As String = GRD_ExportObjs.TextMatrix(rowIndex, 9)
                    GRD_ExportObjs.TextMatrix(rowIndex, 9) = DetermineEndCell(CStr(rowIndex))
                    Dim newEndCell As String = GRD_ExportObjs.TextMatrix(rowIndex, 9)
                    If newEndCell <> oldEndCell And ExcelExportManager.CellIsValid(DetermineEndCell(CStr(rowIndex))) Then ColorExampleGrid()
                End If

            ' Editing column 4 changes the object. What else changes depends on the source key
            ' stored in column 2.
            Case 4
                Select Case CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2)
                    ' Graph rows store key 0 for the object instead of looking it up. They reset
                    ' the parameter to ALL_STRING and the units to NA_STRING.
                    Case 4
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, 0, rowIndex, 4)
                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.NA_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -999, rowIndex, 6)
                    ' Row exports look up the object's key but keep the text already written at
                    ' the top. Their parameter and units become ALL_STRING.
                    Case 2
                        ' selectedSource is the object text offered by the combo, so
                        ' GetKeyFromObject must be able to find it among objType's objects.
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, selectedSource), rowIndex, 4)
                        GRD_ExportObjs.TextMatrix(rowIndex, 5) = ExcelExportManager.ALL_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 5)
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = ExcelExportManager.ALL_STRING
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, -1000, rowIndex, 6)
                    Case Else
                        GRD_ExportObjs.TextMatrix(rowIndex, 4) = selectedSource
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetKeyFromObject(objType, selectedSource), rowIndex, 4)
                        Dim rowType As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3)
                        Select Case rowType
                            ' Column 3 has not changed in this branch, so rowType and objType hold
                            ' the same key here.
                            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq, ComponentData.objtypesEnum.objtypeSizingJctDesignReq, _
                                ComponentData.objtypesEnum.objtypeSizingPumpDesignReq, ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                                Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                GetSizingDesignReqsParams(objType, selectedObjKey)
                                GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(objType, selectedObjKey)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, GetFirstParamaterID(objType, selectedObjKey), rowIndex, 5)
                                Dim unitType As Integer = 1
                                GRD_ExportObjs.TextMatrix(rowIndex, 6) = GetSizingUnitString(objType, CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5), selectedObjKey)
                                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, unitType, rowIndex, 6)
                            Case Else
                                Dim paramText As String = GRD_ExportObjs.TextMatrix(rowIndex, 5)
                                ' A parameter showing ALL, NONE or NA is replaced with the default
                                ' computed at the top. That default came from column 4's old key,
                                ' not from the object just picked.
                                If paramText = ExcelExportManager.ALL_STRING OrElse paramText = ExcelExportManager.NONE_STRING OrElse paramText = ExcelExportManager.NA_STRING Then
                                    GRD_ExportObjs.TextMatrix(rowIndex, 5) = firstParamOfSource
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, IDOfFirstParamOfSource, rowIndex, 5)
                                ElseIf objType = ComponentData.objtypesEnum.objtypeGSCGoal Or objType = ComponentData.objtypesEnum.objtypeGSCVariable Then
                                    Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 5) = GetFirstParameter(objType, selectedObjKey)
                                    Dim firstParamId As Integer = GetFirstParamaterID(objType, selectedObjKey)
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, firstParamId, rowIndex, 5)
                                End If
                                Dim unitText As String = GRD_ExportObjs.TextMatrix(rowIndex, 6)
                                ' Units showing ALL, NONE or NA are left untouched. Otherwise only
                                ' GSC rows refresh their units, using the parameter key stored
                                ' just above; other types keep their specific units.
                                If unitText = ExcelExportManager.ALL_STRING OrElse unitText = ExcelExportManager.NONE_STRING OrElse unitText = ExcelExportManager.NA_STRING Then
                                ElseIf objType = ComponentData.objtypesEnum.objtypeGSCGoal Or objType = ComponentData.objtypesEnum.objtypeGSCVariable Then
                                    Dim selectedParamId As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 5)
                                    Dim selectedObjKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                                    Dim preferredUnits As String = GetPreferredParameterUnits(objType, selectedParamId, selectedObjKey)
                                    Dim preferredUnitsKey As Integer = GetUnitsKeyFromString(preferredUnits, objType, selectedParamId, selectedObjKey)
                                    GRD_ExportObjs.TextMatrix(rowIndex, 6) = preferredUnits
                                    CommonControls.SetGridCellDataInteger(GRD_ExportObjs, preferredUnitsKey, rowIndex, 6)
                                End If
                        End Select
                End Select

            ' Editing column 5 picks a parameter. Its ID comes from
            ' GetParameterIDFromOutputControlName for objType, which cannot have changed in this
            ' call.
            Case 5
                GRD_ExportObjs.TextMatrix(rowIndex, 5) = selectedSource
                Dim paramID As Integer

                paramID = GetParameterIDFromOutputControlName(objType, selectedSource)

                ' Set params ID.
                CommonControls.SetGridCellDataInteger(GRD_ExportObjs, paramID, rowIndex, 5)

                ' Graph rows (source 4) keep their units cell. Sizing pipe design requirements
                ' take their units from GetSizingUnitString with fixed key 1. Every other type
                ' takes its preferred units for the new parameter, with the matching key.
                If CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 2) <> 4 Then
                    If CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 3) = ComponentData.objtypesEnum.objtypeSizingPipeDesignReq Then
                        Dim newUnitsKey As Integer = 1
                        ' The object key for the units lookup is read from column 4 as it stands,
                        ' because the column 5 case never changes it.
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = GetSizingUnitString(objType, paramID, CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4))
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, newUnitsKey, rowIndex, 6)
                    Else
                        Dim selectedObjectKey As Integer = CommonControls.GetGridCellDataInteger(GRD_ExportObjs, rowIndex, 4)
                        Dim preferredUnits As String = GetPreferredParameterUnits(objType, paramID, selectedObjectKey)
                        Dim preferredUnitsKey As Integer = GetUnitsKeyFromString(preferredUnits, objType, paramID, selectedObjectKey)
                        GRD_ExportObjs.TextMatrix(rowIndex, 6) = preferredUnits
                        CommonControls.SetGridCellDataInteger(GRD_ExportObjs, preferredUnitsKey, rowIndex, 6)
                    End If
                End If

        End Select

        ' Widths are refitted after every edit, because the cascaded texts can be longer or
        ' shorter than before. Column 1 and columns 8 to 13 get no extra space, and columns 2 to 7
        ' get GRIDCELLPADDING added.
        GRD_ExportObjs.AutoSizeCols(1, 1, 0)
        GRD_ExportObjs.AutoSizeCols(2, 7, GRIDCELLPADDING)
        GRD_ExportObjs.AutoSizeCols(8, 13, 0)

    End Sub

End Class
