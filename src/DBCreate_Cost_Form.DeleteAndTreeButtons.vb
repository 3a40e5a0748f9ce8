' Lets the user edit a cost library on this form: delete cost columns from a grid and from the
' cost database, reset or write out the global multiplier grid, hide tabs and tab-folder frames,
' expand or collapse the tree views, and open another library. DeleteCostItems asks for
' confirmation and then removes each column's cost from CostDB before removing the column.
' WriteDBGlobalMultipliers writes one text line per multiplier to a file the caller has already
' opened. The Open handler shares the CostDBSaved flag with the save and reset code: it offers to
' save unsaved changes before showing the library picker and loading the chosen file.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraVerticalGrid
Imports CodeBase.GlobalDeclarations
Imports CodeBase.CommonControls


Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the column range that FindColRange returns for the grid. It builds one confirmation
    ''' message from each column's row 0 and row 1 text. On Yes it rebuilds each cost's group name
    ''' and cost ID from the column's cells, removes that cost from CostDB, then deletes the column.
    ''' Finally it renumbers every header. Nothing is removed unless the user answers Yes.
    ''' </summary>
    Private Function DeleteCostItems(ByRef Grid1 As C1FlexGridClassic)

        Dim StartCol As Integer, EndCol As Integer
        Dim i As Integer
        Dim GridTitle As String
        Dim RefTitle As String
        Dim response As DialogResult
        Dim objgrid As RENVEVIAGrid
        Dim MatName As String, JctTypeName As String, CostPerName As String
        Dim GroupName As String
        Dim costtype As optobjCostTypeEnum
        Dim costper As costperEnum
        Dim CostID As Integer
        Dim x As Integer
        Dim IgnoreThisWarning As Boolean

        ' The column range is found through an RENVEVIAGrid reference, which is then assigned back
        ' to the ByRef parameter.
        objgrid = Grid1
        FindColRange(objgrid, StartCol, EndCol)
        Grid1 = objgrid

        ' Example: columns titled "Cost #2" (row 1 "Steel") and "Cost #3" (row 1 empty) give the
        ' question, a blank line, "Cost #2, Steel" and "Cost #3", one per line.
        GridTitle = "Are you sure you want to delete the following costs?"
        GridTitle = GridTitle & vbNewLine

        For i = StartCol To EndCol
            GridTitle = GridTitle & vbNewLine

            GridTitle = GridTitle & Grid1.TextMatrix(0, i)

            If Not String.IsNullOrEmpty(Grid1.TextMatrix(1, i)) Then
                GridTitle = GridTitle & ", " & Grid1.TextMatrix(1, i)
            End If

        Next i

        ' Button2 is the default, so pressing Enter answers No and keeps the costs.
        response = ShowMessage(GridTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, , MessageBoxDefaultButton.Button2)

        If response = DialogResult.Yes Then
            ' From the right, so deleting a column does not shift the ones still to be read.
            For i = EndCol To StartCol Step -1
                ' Rows 3, 4 and 5 are joined with ", " into the group name, for example "A, B, C".
                ' It must match the name CostDB stores for the group, or FindCostGroupIndex will
                ' not find it.
                MatName = Grid1.Item(3, i)
                JctTypeName = Grid1.Item(4, i)
                CostPerName = Grid1.Item(5, i)
                GroupName = MatName & ", " & JctTypeName & ", " & CostPerName
                ' The cost ID comes from the cost type name in row 2 and the cost-per text in row
                ' 8, always with the pipe object type. Both are read before the column is deleted
                ' below.
                costtype = GetObjectiveCostTypeFromName(Grid1.Item(2, i), True)
                costper = GetCostPerFromText(Grid1.TextMatrix(8, i))
                CostID = GenerateCostID(costtype, costper, ComponentData.objtypesEnum.objtypePipe)

                x = CostDB.FindCostGroupIndex(GroupName, ComponentData.objtypesEnum.objtypePipe)

                ' Set again on every pass, so each RemoveCost call gets True whatever an earlier
                ' call left in the variable.
                IgnoreThisWarning = True
                CostDB.RemoveCost(x, CostID, IgnoreThisWarning)

                ' Deleted only after all its cells have been read, because later columns then move
                ' one place left.
                DeleteColumn(Grid1, i)
            Next i

            'Rename cost titles appropriately
            For i = 1 To Grid1.Cols - 1
                ' Headers are renumbered from column 1 to match the new positions. Example:
                ' deleting the second of three costs leaves "Cost #1" and "Cost #2".
                RefTitle = "Cost #" & ToSTR(i)
                Grid1.TextMatrix(0, i) = RefTitle
            Next i
        End If

    End Function

    ''' <summary>
    ''' Returns True only when the last mouse-down on the grid was on row 0, the header row that
    ''' holds the cost titles.
    ''' </summary>
    Private Function EnableDeleteCostButton(ByRef Grid1 As RENVEVIAGrid) As Boolean

        'Note: This function must be a boolean in order to be called from the calculation object's Function Enabled_Column block 

        With Grid1
            If .MouseDownRow = 0 Then
                EnableDeleteCostButton = True
            Else
                EnableDeleteCostButton = False
            End If
        End With

    End Function

    ''' <summary>
    ''' Sets Visible, not Enabled, on tab-folder frames 0 through 8, so every frame is shown or
    ''' hidden together.
    ''' </summary>
    Private Sub SetFrameEnable(ByRef State As Boolean)

        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_0.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_1.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_2.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_3.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_4.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_5.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_6.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_7.Visible = State
        'UPGRADE_WARNING: Couldn't resolve default property of object FRM_TabFolder.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Me._FRM_TabFolder_8.Visible = State

    End Sub

    ''' <summary>
    ''' A fixed width. It does not depend on the grid or the form's state.
    ''' </summary>
    Friend Function GetColWidth() As Integer

        Return 160

    End Function

    ''' <summary>
    ''' The loop variable col walks the rows and Row walks the columns, so every cell past row 0 and
    ''' column 0 is visited. Cells reading "NA" keep their text. Every other cell is set to "1",
    ''' whatever it held before.
    ''' </summary>
    Private Function SetGlobalMultipliersToUnity(Optional ByRef ChangeDBSaveFlag As Boolean = True)

        'Sets the global multipliers to unity

        Dim col As Integer, Row As Integer

        With GRD_GlobalMultipliers
            For col = 1 To .Rows - 1
                For Row = 1 To .Cols - 1
                    If .TextMatrix(col, Row) <> "NA" Then
                        .TextMatrix(col, Row) = "1"
                    End If
                Next Row
            Next col
        End With

        'If the change to unity is supposed to change the save DB flag
        If ChangeDBSaveFlag = True Then
            ' A reset done while loading can pass False, so the library is not marked as modified.
            CostDBSaved = False
        End If

    End Function

    ''' <summary>
    ''' Each grid row holds one contiguous range of globalmultEnum values, and the column is the
    ''' value's position in that range plus one. The enum order and the grid's column order must
    ''' therefore stay in step. Each line has the form "header=value". Text that is not numeric, or
    ''' that is zero or less, is written as "1".
    ''' </summary>
    Private Sub WriteDBGlobalMultipliers(ByRef FileNum As Integer)

        Dim Row As Integer, Col As Integer, LineType As globalmultEnum
        Dim GlobalName As String

        With GRD_GlobalMultipliers

            'Write global multiplier data from the grid to the file
            Row = 1 : Col = 0
            For LineType = globalmultEnum.globalmultPipeMaterial To globalmultEnum.globalmultValveMaterial
                Col = Col + 1

                GlobalName = CostDB.GetGlobalMultiplierHeader(CInteger(LineType, False), False) & "="
                ' And evaluates both sides, so CSingle also receives non-numeric text here.
                ' Example: "1.5" is written as the header followed by CDecimalWrite("1.5"), while
                ' "0" or "abc" gives the header followed by "1".
                If IsNumeric(.TextMatrix(Row, Col)) And CSingle(.TextMatrix(Row, Col), False, False) > 0 Then
                    PrintLine(FileNum, GlobalName & CDecimalWrite(.TextMatrix(Row, Col)))
                Else
                    PrintLine(FileNum, GlobalName & "1")
                End If

            Next LineType

            ' Row 2 holds the junction multipliers, starting again at column 1.
            Row = 2 : Col = 0
            For LineType = globalmultEnum.globalmultJctMaterial To globalmultEnum.globalmultJctShapeFlanged
                Col = Col + 1

                GlobalName = CostDB.GetGlobalMultiplierHeader(CInteger(LineType, False), False) & "="
                If IsNumeric(.TextMatrix(Row, Col)) And CSingle(.TextMatrix(Row, Col), False, False) > 0 Then
                    PrintLine(FileNum, GlobalName & CDecimalWrite(.TextMatrix(Row, Col)))
                Else
                    PrintLine(FileNum, GlobalName & "1")
                End If

            Next LineType

            ' Row 3 holds the additional-loss multipliers, starting again at column 1.
            Row = 3 : Col = 0
            For LineType = globalmultEnum.globalmultAddLossMaterial To globalmultEnum.globalmultAddLossTFG
                Col = Col + 1

                GlobalName = CostDB.GetGlobalMultiplierHeader(CInteger(LineType, False), False) & "="

                If IsNumeric(.TextMatrix(Row, Col)) And CSingle(.TextMatrix(Row, Col), False, False) > 0 Then
                    PrintLine(FileNum, GlobalName & CDecimalWrite(.TextMatrix(Row, Col)))
                Else
                    PrintLine(FileNum, GlobalName & "1")
                End If

            Next LineType

        End With

    End Sub

    ''' <summary>
    ''' Hides the tab headers for the insulation, operational and flange pages.
    ''' </summary>
    Private Sub HideTabs()

        Me.TAB_Insulation.TabVisible = False
        Me.TAB_Operational.TabVisible = False
        Me.TAB_Flanges.TabVisible = False

    End Sub

    ''' <summary>
    ''' Each tree button handler below follows the same pattern. In EXE mode it turns on On Error
    ''' Resume Next, so a failing step is skipped instead of raising an error. It then collapses or
    ''' expands one tree and gives the focus back to that tree.
    ''' </summary>
    Private Sub BTN_CollapseTree_FittingsLosses_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree_FittingsLosses.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(False, Me.TVW_AddLoss)

        ' Focus is returned only to a tree that is enabled and visible.
        If Me.TVW_AddLoss.Enabled = True And Me.TVW_AddLoss.Visible = True Then
            Me.TVW_AddLoss.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Collapses the junction tree in the same way.
    ''' </summary>
    Private Sub BTN_CollapseTree_Junctions_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree_Junctions.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(False, Me.TVW_Junctions)

        If Me.TVW_Junctions.Enabled = True And Me.TVW_Junctions.Visible = True Then
            Me.TVW_Junctions.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Collapses the pipe material tree in the same way.
    ''' </summary>
    Private Sub BTN_CollapseTree_PipeMaterials_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree_PipeMaterials.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(False, Me.TVW_Materials)

        If Me.TVW_Materials.Enabled = True And Me.TVW_Materials.Visible = True Then
            Me.TVW_Materials.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Collapses the summary tree in the same way.
    ''' </summary>
    Private Sub BTN_CollapseTree_Summary_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree_Summary.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(False, Me.TVW_Summary)

        If Me.TVW_Summary.Enabled = True And Me.TVW_Summary.Visible = True Then
            Me.TVW_Summary.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Passes True, so ExpandEntireTree expands the additional-loss tree instead of collapsing it.
    ''' </summary>
    Private Sub BTN_ExpandTree_FittingsLosses_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree_FittingsLosses.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(True, Me.TVW_AddLoss)

        If Me.TVW_AddLoss.Enabled = True And Me.TVW_AddLoss.Visible = True Then
            Me.TVW_AddLoss.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Expands the whole junction tree.
    ''' </summary>
    Private Sub BTN_ExpandTree_Junctions_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree_Junctions.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(True, Me.TVW_Junctions)

        If Me.TVW_Junctions.Enabled = True And Me.TVW_Junctions.Visible = True Then
            Me.TVW_Junctions.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Expands the whole pipe material tree.
    ''' </summary>
    Private Sub BTN_ExpandTree_PipeMaterials_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree_PipeMaterials.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(True, Me.TVW_Materials)

        If Me.TVW_Materials.Enabled = True And Me.TVW_Materials.Visible = True Then
            Me.TVW_Materials.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Expands the whole summary tree.
    ''' </summary>
    Private Sub BTN_ExpandTree_Summary_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree_Summary.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandEntireTree(True, Me.TVW_Summary)

        If Me.TVW_Summary.Enabled = True And Me.TVW_Summary.Visible = True Then
            Me.TVW_Summary.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The node buttons call ExpandTreeView, not ExpandEntireTree, here on the additional-loss
    ''' tree.
    ''' </summary>
    Private Sub BTN_ExpandNode_FittingsLosses_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode_FittingsLosses.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandTreeView(True, Me.TVW_AddLoss)

        If Me.TVW_AddLoss.Enabled = True And Me.TVW_AddLoss.Visible = True Then
            Me.TVW_AddLoss.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Node expand for the junction tree.
    ''' </summary>
    Private Sub BTN_ExpandNode_Junctions_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode_Junctions.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandTreeView(True, Me.TVW_Junctions)

        If Me.TVW_Junctions.Enabled = True And Me.TVW_Junctions.Visible = True Then
            Me.TVW_Junctions.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Node expand for the pipe material tree.
    ''' </summary>
    Private Sub BTN_ExpandNode_PipeMaterials_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode_PipeMaterials.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandTreeView(True, Me.TVW_Materials)

        If Me.TVW_Materials.Enabled = True And Me.TVW_Materials.Visible = True Then
            Me.TVW_Materials.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Node expand for the summary tree.
    ''' </summary>
    Private Sub BTN_ExpandNode_Summary_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode_Summary.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        ExpandTreeView(True, Me.TVW_Summary)

        If Me.TVW_Summary.Enabled = True And Me.TVW_Summary.Visible = True Then
            Me.TVW_Summary.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Before the picker opens, unsaved changes are guarded. The user is asked to save only when a
    ''' library is loaded, it or the scale table has changed, and the read-only label is hidden.
    ''' Cancel, a failed save or a cancelled save each stop the open.
    ''' </summary>
    Private Sub BTN_Open_Open_Click(sender As Object, e As EventArgs) Handles BTN_Open.Click

        If EXE_Mode = True Then
            On Error Resume Next
        End If

        Dim Msg As String
        Dim response As DialogResult

        If CostDBLoaded = True Then
            If (CostDBSaved = False Or ScaleTableGridChanged = True) And Me.LBL_ReadOnly.Visible = False Then

                Msg = "The Cost library has been modified. Do you want to save it?"

                response = ShowMessage(Msg, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, Me)

                If response = DialogResult.Cancel Then
                    Exit Sub
                End If

                If response = DialogResult.Yes Then
                    ' Calls the save handler directly, then reads CostDBSaved and SaveCanceled to
                    ' learn how the save ended.
                    BTN_Save_Click(BTN_Save, New System.EventArgs())

                    'Check if save was successful
                    If CostDBSaved = False Then
                        Exit Sub
                    End If

                    'If save was initiated, then cancelled, exit this process
                    If SaveCanceled = True Then
                        Exit Sub
                    End If

                End If
            End If
        End If

        'Declare new DB Select object
        Dim SelectDBList As New DBSelect_Form

        'Set boolean values for selection form
        With SelectDBList
            'Set DB Type
            .DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryCost
            ' The picker is set up for cost libraries before LoadDBList fills it.
            .ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeKBase

            'Load DB list
            .LoadDBList()

            .DatabasesLoaded = True
        End With

        'Show dialog as modal dialog
        SelectDBList.ShowDialog(Me)

        'Check if form was cancelled
        If FormWasCancelled(SelectDBList) Then
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' on cancel and again below after use.
            SelectDBList.Dispose()
            Exit Sub
        End If

        ' Cleared before loading, so the new library starts unmodified. After a No answer, the
        ' changes that were not saved stop counting as pending here.
        CostDBSaved = True

        'Get selected database filename
        CostDBFilename = SelectDBList.SelectedDBFilename

        'Release SelectDBList
        SelectDBList.Dispose()
        ' The filename was copied out before this, and LoadCostLibrary uses that copy.
        SelectDBList = Nothing

        'Load the selected database
        LoadCostLibrary()

    End Sub


End Class
