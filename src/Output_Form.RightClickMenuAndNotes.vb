#Region "Imports"
Imports System.Windows.Forms
Imports System.Math
Imports Op.FlowSolver
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports AgateExport
Imports DevExpress.Data.Mask
Imports DevExpress.Utils
Imports CodeBase.GlobalDeclarations
Imports System.Web
Imports DevExpress.Spreadsheet.Implementation
#End Region

' ReSharper disable once CheckNamespace
Partial Friend Class Output_Form
    Inherits Form

#Region "Events"


#Region "Menu Item Selection"

    ''' <summary>
    ''' Sets the visibility and wording of context-menu items for the clicked area. CellType is one
    ''' of "Copy", "Row", "Column", "Table" or "Cell". Items a branch does not assign keep whatever
    ''' visibility they already had.
    ''' </summary>
    Private Sub CreateRightClickMenu(ByVal CellType As String, ByVal GridType As String, ByRef grd As RENVEVIAGrid,
                                     ByVal MouseLocation As Point)
        Dim PrimaryMenu As Boolean
        Dim SecondaryMenu As Boolean
        Dim ExcelMenu As Boolean
        Dim DesignAlert As Boolean
        Dim objtype As objtypesEnum
        Dim PipeNumber As Integer

        ' This is set before any branch so quick graph and export actions act on the grid that was
        ' clicked.
        FORMOutput.QuickGrid = grd

        Select Case CellType
            Case "Copy"
                mCopy.Visible = True

            Case "Row"
                Select Case grd.Name
                    Case GRD_TransientPipeOutput.Name, GRD_CostReport.Name
                        'Excel functionality is removed for transient results
                        mExcelLinkAdd.Visible = False
                        mExcelManage.Visible = False
                        mSepFind.Visible = False
                    Case Else
                        Try
                            ' If the wording lookup throws, a fixed label is used so the item is
                            ' never left without text.
                            mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeRow)
                        Catch ex As Exception
                            mExcelLinkAdd.Text = "Export Row to Excel..."
                        End Try
                        mExcelSep.Visible = False
                        mExcelLinkAdd.Visible = True
                        mExcelManage.Visible = True
                        mSepFind.Visible = True
                End Select
                mQuickGraph.Visible = False
                mExcelSep.Visible = False
                mColDelete.Visible = False
                mColDeleteSep.Visible = False
                mFindOnWorkspace.Visible = True
                mCopySep.Visible = True
                mCopy.Visible = True
                mPropertiesSep.Visible = True
                mProperties.Visible = True

            Case "Column"
                Select Case grd.Name
                    Case GRD_TransientPipeOutput.Name, GRD_CostReport.Name
                        'Excel functionality is removed for transient results
                        mExcelSep.Visible = False
                        mExcelLinkAdd.Visible = False
                        mExcelManage.Visible = False
                    Case Else
                        Try
                            mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeColumn)
                        Catch ex As Exception
                            mExcelLinkAdd.Text = "Export Column to Excel..."
                        End Try
                        mExcelSep.Visible = True
                        mExcelLinkAdd.Visible = True
                        mExcelManage.Visible = True
                End Select
                mQuickGraph.Visible = False
                ' Tag must be set on every grid that reaches the column branch, since ToString on
                ' Nothing throws.
                Select Case grd.Tag.ToString
                    Case "Pipe Design Requirements", "Junction Design Requirements", "Pump Design Requirements", "Control Valve Design Requirements", "Pipe Library Source", "Junction Library Source", "Pipe Transient Max/Min Summary"
                        mColDelete.Visible = False
                        mColDeleteSep.Visible = False
                    Case "GRD_CostReport", "Pump Summary"
                        ' Columns 0 and 1 of these grids can never be deleted; only columns from 2
                        ' onward get the delete item.
                        If grd.MouseDownCol > 1 Then
                            mColDelete.Visible = True
                            mColDeleteSep.Visible = True
                        Else
                            mColDelete.Visible = False
                            mColDeleteSep.Visible = False
                        End If
                    Case Else
                        mColDelete.Visible = True
                        mColDeleteSep.Visible = True
                End Select

                'Is transient max/min grid
                If grd.Tag.ToString.Contains("Transient Max/Min") Then
                    If OutputData.MaxMinTransientType = TransientMaxMinType.resultsMinMax Then
                        ' Columns are grouped in sixes. Column 7 (Mod 1) gets units and sort,
                        ' column 8 (Mod 2) gets sort only, and column 9 (Mod 3) only hides the
                        ' Excel separator. Cases that do not set an item leave its earlier
                        ' visibility unchanged.
                        Select Case grd.Col Mod 6
                            Case 1, 4
                                mChangeUnits.Visible = True
                                MSortSep.Visible = True
                                mSort.Visible = True
                            Case 2, 5
                                mSort.Visible = True
                            Case 0, 3
                                mExcelSep.Visible = False
                        End Select
                    Else
                        mChangeUnits.Visible = True
                    End If
                ElseIf grd.Tag.ToString.Contains("Pipe Transient") Then
                    mChangeUnits.Visible = True
                Else
                    mChangeUnits.Visible = True
                    MSortSep.Visible = True
                    mSort.Visible = True
                End If
                mCopySep.Visible = True
                mCopy.Visible = True

            Case "Table"
                Select Case grd.Name
                    ' Unlike the row and column menus, the cost report keeps its Excel items for
                    ' the whole table.
                    Case GRD_TransientPipeOutput.Name 'This is the pipe transient table
                        'Excel functionality is removed for transient results
                        mExcelLinkAdd.Visible = False
                        mExcelManage.Visible = False
                        mCopySep.Visible = False
                    Case Else
                        Try
                            mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeTable)
                        Catch ex As Exception
                            mExcelLinkAdd.Text = "Export Table to Excel..."
                        End Try
                        mExcelLinkAdd.Visible = True
                        mExcelManage.Visible = True
                        mCopySep.Visible = True
                End Select

                'whole table - quick graph not available
                mQuickGraph.Visible = False
                mExcelSep.Visible = False
                mCopy.Visible = True
                mColDelete.Visible = False
                mColDeleteSep.Visible = False

            Case "Cell"
                ' A negative Row or Col means nothing is selected. Falling back to the mouse-down
                ' cell ensures SetNoteMenu and the grd.Col reads below index a real cell.
                If grd.Row < 0 Then grd.Row = grd.MouseDownRow
                If grd.Col < 0 Then grd.Col = grd.MouseDownCol

                'Returns whether the note menu items are available for this cell
                SecondaryMenu = Me.SetNoteMenu(grd, MouseLocation)

                ' If GridType matches none of these, objtype stays at the enum default of zero.
                Select Case GridType
                    Case "P"
                        objtype = objtypesEnum.objtypePipe
                    Case "J"
                        objtype = objtypesEnum.objtypeJct
                    Case "JO"
                        objtype = objtypesEnum.objtypeJctTransient
                    Case "TMM"
                        objtype = objtypesEnum.objtypePipeTransientMaxMin
                    Case "TO"
                        objtype = objtypesEnum.objtypePipeTransient
                    Case "F"
                        objtype = objtypesEnum.objtypeForceSet
                End Select

                'Get the pipe number
                If objtype = objtypesEnum.objtypeForceSet Then
                    PipeNumber = 0
                Else
                    PipeNumber = GridPipeNumber(grd, MouseLocation.Y)
                End If

                If PipeNumber <> 0 Then
                    Dim GridParameterIndex As Integer
                    Dim ColIndex As Integer
                    Dim TextOutput As Boolean

                    'Find the output parameter index for the selected cell
                    ColIndex = grd.Col
                    ' An index of -1 means the column is not an output parameter. Graph,
                    ' Excel-by-parameter and design-alert items all depend on this.
                    GridParameterIndex = FORMOutput.GetOutputParameterIndex(objtype, ColIndex)

                    'Only give the graph option when we know it might be appropriate
                    If GridParameterIndex <> -1 Then
                        ' TextOutput stays False unless a parameter index was found for a listed
                        ' grid type.
                        Select Case GridType
                            Case "P"
                                TextOutput = PipeOutputParams(GridParameterIndex).TextOnlyOutput
                            Case "J", "JO"
                                TextOutput = JctOutputParams(GridParameterIndex).TextOnlyOutput
                            Case "TMM", "TO"
                                TextOutput = PipeTransOutputParams(GridParameterIndex).TextOnlyOutput
                        End Select
                    End If

                    'For the pipe transient decide to show quick graph context menu item based on 
                    'the selected scenario
                    Dim PipeTransientObject As Boolean
                    ' Transient grids may offer a graph even when MultiScenDisplay is 1.
                    PipeTransientObject = (objtype = objtypesEnum.objtypePipeTransient) Or (objtype = objtypesEnum.objtypeJctTransient)
                    If GridParameterIndex <> -1 AndAlso Not TextOutput AndAlso
                       (ComponentData.OutputData.MultiScenDisplay <> 1 Or PipeTransientObject) Then
                        'Show quick graph in right click option only when
                        '1. If result is not text
                        '2. For column output, multiple scenario is set to display all. For output results, scenario 
                        '   column setting is show all. 
                        '3. For output results, setting the column to display results for is set to a scenario, set by clicking on a cell and pressing ctrl+q. 
                        '   In this case show graph in the right click menu only if it is maxmin results table. In this case context menu
                        '   displays maxmin value for the selected scenario. Selected scenario information is saved in the selected cell. 
                        '4.  SetupQuickGraph function initializes the QuickGraph object which is used to
                        'display graphs if this menu item is selected.  It returns a Boolean value that should
                        'be used to determine if it makes sense to show the QuickGraph menu item.
                        If FORMOutput.SetupQuickGraph(grd, objtype, PipeNumber) Then
                            Select Case grd.Name
                                Case GRD_TransientPipeOutput.Name 'This is the pipe transient table
                                    mQuickGraph.Visible = True
                                    'We should add it to the menu if necessary
                                    PrimaryMenu = True
                                ' The max/min table never offers a quick graph here, even when
                                ' SetupQuickGraph succeeds.
                                Case GRD_TransientPipeMaxMin.Name 'This is the pipe transient maxmin table
                                    mQuickGraph.Visible = False
                                    PrimaryMenu = False
                                Case Else
                                    mQuickGraph.Visible = True
                                    'We should add it to the menu if necessary
                                    PrimaryMenu = True
                            End Select
                        Else
                            mQuickGraph.Visible = False
                            PrimaryMenu = False
                        End If
                    Else
                        mQuickGraph.Visible = False
                        PrimaryMenu = False
                    End If

                    If GridParameterIndex <> -1 Then
                        If Not TextOutput Then
                            Select Case grd.Name
                                Case GRD_TransientPipeOutput.Name 'This is the pipe transient table
                                    'Excel functionality is removed for transient results
                                    mExcelLinkAdd.Visible = False
                                    mExcelManage.Visible = False
                                Case Else
                                    Try
                                        mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                                    Catch ex As Exception
                                        mExcelLinkAdd.Text = "Export Cell to Excel..."
                                    End Try
                                    mExcelLinkAdd.Visible = True
                                    mExcelManage.Visible = True
                                    ExcelMenu = True
                            End Select
                        Else
                            Select Case grd.Name
                                Case GRD_TransientPipeOutput.Name 'This is the pipe transient table
                                    'Excel functionality is removed for transient results
                                    mExcelLinkAdd.Visible = False
                                    mExcelManage.Visible = False
                                    ExcelMenu = False
                                Case Else
                                    Try
                                        mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                                    Catch ex As Exception
                                        mExcelLinkAdd.Text = "Export Cell to Excel..."
                                    End Try
                                    mExcelLinkAdd.Visible = True
                                    mExcelManage.Visible = True
                                    ExcelMenu = True
                            End Select
                        End If

                        ' Design alerts are offered only for parameters with numeric output.
                        If GridParameterIndex <> -1 AndAlso Not TextOutput Then
                            mCreateDesignAlert.Visible = True
                            DesignAlert = True
                        Else
                            mCreateDesignAlert.Visible = False
                            DesignAlert = False
                        End If

                        mCopy.Visible = True
                    Else
                        Select Case grd.Name
                            Case GRD_TransientPipeOutput.Name, GRD_CostReport.Name
                                mExcelLinkAdd.Visible = False
                                mExcelManage.Visible = False
                                ExcelMenu = False
                            Case Else
                                mExcelLinkAdd.Visible = True
                                mExcelManage.Visible = True
                                ExcelMenu = True
                        End Select
                        mQuickGraph.Visible = False
                        mCopy.Visible = True
                    End If
                Else
                    Select Case grd.Name
                        Case GRD_TransientPipeOutput.Name, GRD_CostReport.Name
                            'Excel functionality is removed for transient results
                            mExcelSep.Visible = False
                            mExcelLinkAdd.Visible = False
                            mExcelManage.Visible = False
                            ExcelMenu = False
                        Case GRD_ForceSummary.Name
                            Dim Objtype2 As objtypesEnum = objtypesEnum.objtypeForceSet
                            'pipe column
                            Dim ColIndex As Integer = grd.Col
                            Dim GridParameterIndex As Integer = GetOutputParameterIndex(Objtype2, ColIndex)
                            'Set col index back which was changed to transient col
                            'while determining GridParameterIndex
                            grd.Col = ColIndex
                            If GridParameterIndex < 0 Then
                                mExcelSep.Visible = False
                                mExcelLinkAdd.Visible = False
                                mExcelManage.Visible = False
                                ExcelMenu = False
                            Else
                                mExcelSep.Visible = True
                                Try
                                    mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                                Catch ex As Exception
                                    mExcelLinkAdd.Text = "Export Cell to Excel..."
                                End Try
                                mExcelLinkAdd.Visible = True
                                mExcelManage.Visible = True
                                ExcelMenu = True
                            End If
                        Case Else
                            If grd.Name = GRD_TransientPipeMaxMin.Name Then
                                'should only be visable when it is the last menu item
                                mExcelSep.Visible = False
                            Else
                                mExcelSep.Visible = True
                            End If
                            Try
                                mExcelLinkAdd.Text = GetWordingForExcelExportMenu(ExcelExportManager.ExportTypeEnum.grdExportTypeSingleValue)
                            Catch ex As Exception
                                mExcelLinkAdd.Text = "Export Cell to Excel..."
                            End Try
                            mExcelLinkAdd.Visible = True
                            mExcelManage.Visible = True
                            ExcelMenu = True
                    End Select

                    mQuickGraph.Visible = False
                    mCopySep.Visible = True
                    mCopy.Visible = True
                End If

                'Table stuff
                If PrimaryMenu Or ExcelMenu Then
                    mNoteSep.Visible = SecondaryMenu
                Else
                    mNoteSep.Visible = False
                End If

                ' The Excel separator appears only when both graph and Excel items are shown.
                ' Cells that came through the PipeNumber = 0 branch always have PrimaryMenu False,
                ' so this hides mExcelSep whatever that branch set.
                If PrimaryMenu And ExcelMenu Then
                    mExcelSep.Visible = True
                Else
                    mExcelSep.Visible = False
                End If

                If DesignAlert And (PrimaryMenu Or ExcelMenu) Then
                    mSepDA.Visible = True
                Else
                    mSepDA.Visible = False
                End If

                ' This reduces to PrimaryMenu Or ExcelMenu Or DesignAlert Or SecondaryMenu, so the
                ' copy separator is hidden only when nothing above Copy is shown.
                If Not (Not PrimaryMenu AndAlso Not ExcelMenu AndAlso Not DesignAlert) OrElse SecondaryMenu Then
                    mCopySep.Visible = True
                Else
                    mCopySep.Visible = False
                End If

                ' Column deletion is never offered for a single cell.
                mColDelete.Visible = False
                mColDeleteSep.Visible = False

        End Select

    End Sub

#End Region

#Region "Note"
    ''' <summary>
    ''' Returns True only when note items were set up for the current cell. The caller then uses
    ''' this to decide separators.
    ''' </summary>
    Friend Function SetNoteMenu(ByVal grd As RENVEVIAGrid, ByVal MouseLocation As Point) As Boolean
        Dim CellVal As Boolean

        ' Column 0 decides whether notes apply. Its text with "x" removed must be numeric, so
        ' "12x" qualifies and a heading or command row does not.
        CellVal = IsNumeric(grd.Cell(CellPropertySettings.flexcpText, grd.Row, 0).ToString.Replace("x", ""))

        'If we are working with the pipe transient results OR if this is the command statement row
        'then we do not want to provide maximum flexibility for the use of notes.  Notes will not be provided
        'and all other menu options all will be shown instead
        If (grd.Name = GRD_TransientPipeMaxMin.Name) Or (grd.Name = GRD_TransientPipeOutput.Name) Or
           Not CellVal Then

            mNoteAdd.Visible = False
            mNoteEdit.Visible = False
            mNoteCopy.Visible = False
            mNoteDelete.Visible = False

            Return False
        End If

        ' If the cell has no data object, CType of Nothing to this structure gives its default
        ' value, so NoteId is 0 and the cell counts as having no note.
        Dim CellData As RENVEVIAGrid.RENVEVIACellDataStruct = CType(grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col), RENVEVIAGrid.RENVEVIACellDataStruct)

        ' The grid travels to the note click handlers through each item's Tag, and each handler
        ' ignores the click unless Tag is an RENVEVIAGrid.
        mNoteAdd.Tag = grd
        mNoteEdit.Tag = grd
        mNoteCopy.Tag = grd
        mNoteDelete.Tag = grd

        mNoteSep.Visible = True
        'Offer to add a note if the cell has none, otherwise offer to edit, copy or delete it
        If CellData.NoteId < 1 Then
            mNoteAdd.Visible = True
        Else
            mNoteEdit.Visible = True
            mNoteCopy.Visible = True
            mNoteDelete.Visible = True
        End If

        Return True

    End Function

    Private Sub mAddNote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mNoteAdd.Click
        ' sender is typed Object, so .tag is resolved by late binding and needs Option Strict Off.
        If TypeOf sender.tag Is RENVEVIAGrid Then

            Dim grd As RENVEVIAGrid = CType(sender.tag, RENVEVIAGrid)
            Dim CellData As RENVEVIAGrid.RENVEVIACellDataStruct = CType(grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col), RENVEVIAGrid.RENVEVIACellDataStruct)
            GlobalDeclarations.NoteForm.LoadNote(grd)

            NoteForm.ActiveControl = NoteForm.txtNote

            ' LoadNote must run first, because NoteForm.Note is read from the form afterwards to
            ' give the cell its id.
            CellData.NoteId = NoteForm.Note.NoteUniqueID

            Dim cellLeft As Single
            Dim cellTop As Single
            Dim cellWidth As Single

            ' The new NoteId reaches the grid only through this assignment back to flexcpData.
            grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col) = CellData

            'Get the cell location. This is needed if the mouse location is not attached to the note for edit
            grd.Invalidate()
            cellLeft = CSng(grd.Cell(CellPropertySettings.flexcpLeft, grd.Row, grd.Col))
            cellTop = CSng(grd.Cell(CellPropertySettings.flexcpTop, grd.Row, grd.Col))
            cellWidth = CSng(grd.Cell(CellPropertySettings.flexcpWidth, grd.Row, grd.Col))

            'Set the noteform as editable
            NoteForm.Editing = True

            'Add the note form to the grid control
            NoteForm.TopMost = True
            ' A new note always opens at 200 x 200; edit uses the saved size instead.
            NoteForm.Size = New Size(200, 200)
            NoteForm.Show()

            'cellWidth added to be sure picture button and note don't overlap because the mouse location moves on cursor movement.
            NoteForm.Location = grd.PointToScreen(New Point(cellLeft + cellWidth, cellTop))

        End If
    End Sub

    Private Sub mNoteCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender.tag Is RENVEVIAGrid Then

            Dim grd As RENVEVIAGrid = CType(sender.tag, RENVEVIAGrid)
            Dim CellData As RENVEVIAGrid.RENVEVIACellDataStruct = CType(grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col), RENVEVIAGrid.RENVEVIACellDataStruct)
            GlobalDeclarations.NoteForm.LoadNote(CellData.NoteId)

            ' Clipboard.SetText throws when the note text is Nothing or empty.
            Dim NoteText As String = OutputNotesMgr.NoteSelect(CellData.NoteId).NoteText
            If Not String.IsNullOrEmpty(NoteText) Then Clipboard.SetText(NoteText)

        End If

    End Sub

    Private Sub mNoteEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender.tag Is RENVEVIAGrid Then

            Dim grd As RENVEVIAGrid = CType(sender.tag, RENVEVIAGrid)
            Dim CellData As RENVEVIAGrid.RENVEVIACellDataStruct = CType(grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col), RENVEVIAGrid.RENVEVIACellDataStruct)
            GlobalDeclarations.NoteForm.LoadNote(CellData.NoteId)
            Dim cellLeft As Single
            Dim cellTop As Single
            Dim cellWidth As Single
            'Get the cell location. This is needed if the mouse location is not attached to the note for edit
            grd.Invalidate()
            cellLeft = CSng(grd.Cell(CellPropertySettings.flexcpLeft, grd.Row, grd.Col))
            cellTop = CSng(grd.Cell(CellPropertySettings.flexcpTop, grd.Row, grd.Col))
            cellWidth = CSng(grd.Cell(CellPropertySettings.flexcpWidth, grd.Row, grd.Col))

            'Set the noteform as editable
            NoteForm.Editing = True

            'Add the note form to the grid control
            NoteForm.TopMost = True
            ' A saved size is used only when both width and height are positive, otherwise the
            ' same 200 x 200 default as a new note.
            If NoteForm.Note.NoteWidth > 0 And NoteForm.Note.NoteHeight > 0 Then
                NoteForm.Size = New System.Drawing.Size(NoteForm.Note.NoteWidth, NoteForm.Note.NoteHeight)
            Else
                NoteForm.Size = New Size(200, 200)
            End If
            NoteForm.Show()

            NoteForm.Location = grd.PointToScreen(New Point(cellLeft + cellWidth, cellTop))
        End If
    End Sub

    Private Sub mNoteDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender.tag Is RENVEVIAGrid Then

            Dim grd As RENVEVIAGrid = CType(sender.tag, RENVEVIAGrid)
            Dim CellData As RENVEVIAGrid.RENVEVIACellDataStruct = CType(grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col), RENVEVIAGrid.RENVEVIACellDataStruct)
            ' After removing the note from the manager, NoteId is cleared so the next right-click
            ' on this cell offers Add again.
            OutputNotesMgr.NoteDelete(CellData.NoteId)
            CellData.NoteId = 0
            grd.Cell(CellPropertySettings.flexcpData, grd.Row, grd.Col) = CellData
            ' Repaints the grid so the cell no longer shows its note.
            grd.Invalidate()

        End If
    End Sub

#End Region

#End Region

End Class
