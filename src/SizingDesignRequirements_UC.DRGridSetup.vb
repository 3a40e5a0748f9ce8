' Builds and maintains the design-requirements grid, which lists the constraint sets of the active
' object type (pipes, pumps, CVs or junctions). SetupDRGrid rebuilds the header and appends one
' row per constraint set, so grid row i shows ConstraintSet(i). It then calls the alignment and
' border routines, which make the grid visible again. The edit handlers rely on that row-to-set
' mapping: BeforeEdit decides which cells may be edited, and AfterEdit writes the Value column
' back into the matching constraint collection, chosen by ActiveDesignReqObjType. One shared combo
' editor serves several columns, and SetValueUnitList refills it (or the Units text) from the unit
' type of the row's chosen parameter.
Option Strict Off
Option Explicit On

Imports System.Numerics
Imports EGIS.ShapeFileLib
Imports ArrayMath
Imports CodeBase.Optimization_Mod
Imports CodeBase.ImportData_Mod

Partial Friend Class SizingDesignRequirements_UC
	Inherits System.Windows.Forms.UserControl


	''' <summary>
	''' Uses the grid row number directly as the ConstraintSet index, which holds because
	''' SetupDRGrid adds sets 1 to N in order below the header row and sorting is turned off.
	''' </summary>
	Private Sub GRD_DesignRequirements_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DesignRequirements.AfterEdit

        ' While panel 3 is locked the edit is rejected; BeforeEdit applies the same check.
        If OptimizationData.PanelLockStatus(3) = True Then
			eventArgs.Cancel = True
			Exit Sub
		End If

		Dim TempRow As Integer
		With Me.GRD_DesignRequirements
			' Row 0 is the header, so it never maps to a constraint set.
			If eventArgs.Row > 0 Then
				TempRow = eventArgs.Row
			Else
				Exit Sub
			End If
		End With

		' Only the Value column changes stored data in this handler; edits to any other column
		' just fall through to the header update and resize below.
		Select Case eventArgs.Col
			Case 5
                If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then
                    ' A blank cell is stored as Single.MinValue so that "no value" can be told
                    ' apart from a real number such as 0; otherwise the text is converted with
                    ' CSingle.
                    If String.IsNullOrEmpty(GRD_DesignRequirements.TextMatrix(TempRow, 5)) Then
                        PipeConstraints.ConstraintSet(TempRow).ConstraintValue(1) = Single.MinValue
                    Else
                        PipeConstraints.ConstraintSet(TempRow).ConstraintValue(1) = CSingle(GRD_DesignRequirements.TextMatrix(TempRow, 5), False, False)
                    End If
                    ' Marks the model as changed after each stored value so the unsaved state is
                    ' recorded.
                    FORMSizingPanel.SetModelSaveFlag()
                ElseIf ActiveDesignReqObjType = constraintTypeEnum.constraintPumps Then
                    If String.IsNullOrEmpty(GRD_DesignRequirements.TextMatrix(TempRow, 5)) Then
                        PumpConstraints.ConstraintSet(TempRow).ConstraintValue(1) = Single.MinValue
                    Else
                        PumpConstraints.ConstraintSet(TempRow).ConstraintValue(1) = CSingle(GRD_DesignRequirements.TextMatrix(TempRow, 5), False, False)
                    End If
                    FORMSizingPanel.SetModelSaveFlag()
                ElseIf ActiveDesignReqObjType = constraintTypeEnum.constraintCVs Then
                    If String.IsNullOrEmpty(GRD_DesignRequirements.TextMatrix(TempRow, 5)) Then
                        CVConstraints.ConstraintSet(TempRow).ConstraintValue(1) = Single.MinValue
                    Else
                        CVConstraints.ConstraintSet(TempRow).ConstraintValue(1) = CSingle(GRD_DesignRequirements.TextMatrix(TempRow, 5), False, False)
                    End If
                    FORMSizingPanel.SetModelSaveFlag()
                ElseIf ActiveDesignReqObjType = constraintTypeEnum.constraintJcts Then
                    If String.IsNullOrEmpty(GRD_DesignRequirements.TextMatrix(TempRow, 5)) Then
                        JctConstraints.ConstraintSet(TempRow).ConstraintValue(1) = Single.MinValue
                    Else
                        JctConstraints.ConstraintSet(TempRow).ConstraintValue(1) = CSingle(GRD_DesignRequirements.TextMatrix(TempRow, 5), False, False)
                    End If
                    FORMSizingPanel.SetModelSaveFlag()
                End If
		End Select

		' Runs for every edited column; resizes columns 1 to 6 with 20 extra, leaving the fixed
		' column 0 untouched.
		UpdateDRApplicationGridHeaders()
		GRD_DesignRequirements.AutoSizeCols(1, 6, 20)
		GRD_DesignRequirements.Refresh()
    End Sub

    ''' <summary>
    ''' Header cells each get a right border and a bottom border; on data rows, junctions get
    ''' borders around the first two columns, while pipes and every other type get them only around
    ''' column 0.
    ''' </summary>
    Private Sub DrawDRApplicationGridLines(ByVal objectType As constraintTypeEnum)

        With Me.GRD_DesignReqApplication
            Dim row As Integer, Col As Integer
            For Col = 0 To .Cols - 1
                .DrawRightBorder(0, Col)
                .DrawBottomBorder(0, Col, -2)
            Next Col
            If objectType = constraintTypeEnum.constraintPipes Then
                .DrawRightBorder(0, 0)
            End If

            For row = 1 To .Rows - 1
                If objectType = constraintTypeEnum.constraintJcts Then 'draw border after column 2
                    .DrawRightBorder(row, 0)
                    .DrawRightBorder(row, 1)
                    .DrawBottomBorder(row, 0)
                    .DrawBottomBorder(row, 1)
                ElseIf objectType = constraintTypeEnum.constraintPipes Then
                    .DrawRightBorder(row, 0)
                    .DrawBottomBorder(row, 0)
                Else
                    .DrawBottomBorder(row, 0)
                    .DrawRightBorder(row, 0)
                End If

            Next row
        End With
    End Sub

    ''' <summary>
    ''' Header cells get right borders and, apart from column 0, bottom borders; column 0 then gets
    ''' a bottom border on every row, including the header.
    ''' </summary>
    Private Sub DrawDRGridLines(ByVal objectType As constraintTypeEnum)

        With Me.GRD_DesignRequirements
            Dim row As Integer, Col As Integer
            For Col = 0 To .Cols - 1
                .DrawRightBorder(0, Col)
                If Col <> 0 Then
                    .DrawBottomBorder(0, Col, -2)
                End If
            Next Col
            For row = 0 To .Rows - 1
                .DrawBottomBorder(row, 0)
            Next row

        End With
    End Sub

	Private Sub LoadPipesIntoListAndSelect()

		If EXE_Mode = True Then
			On Error Resume Next
		End If

	End Sub

	Private Sub LoadJctsIntoListAndSelect(ByVal JType As Integer)


	End Sub

	Private Sub UpdateObjTotalLabel()


	End Sub

	''' <summary>
	''' Hides both panels and the grid during the rebuild; the grid becomes visible again at the end
	''' of SetDRGridAlignment, and the panels at the end of this routine.
	''' </summary>
	Private Sub SetupDRGrid(ByRef LocalObjectType As constraintTypeEnum)
		Dim iRow As Integer, i As Integer

		Me.PNL_DefineDR.Visible = False
		Me.PNL_AssignDR.Visible = False

		'Initialize Grid
		With Me.GRD_DesignRequirements
			.InitRENVEVIAGrid(Me.Name, True)
			.Visible = False
			.Clear()
			' Clearing to zero rows and adding one empty item makes row 0 the header. Its cell
			' data is initialised before it is fixed. The seven columns are the fixed column 0
			' plus the six data columns 1 to 6.
			.Rows = 0
			.AddItem("")
			.InitCellDataStructForRow(.Rows - 1)
			.FixedRows = 1
			.FixedCols = 1
			.Cols = 7

			iRow = 0
			.TextMatrix(iRow, 1) = "Name"
			.TextMatrix(iRow, 2) = "Parameter"
			.TextMatrix(iRow, 3) = "Location"
			.TextMatrix(iRow, 4) = "Max/Min"
			.TextMatrix(iRow, 5) = "Value"
			.TextMatrix(iRow, 6) = "Units"

			SetGridCellBold(Me.GRD_DesignRequirements, True, iRow, 0, iRow, 6)

			' Parameter, Location, Max/Min and Units share one combo editor, so its items must
			' match the cell being edited (see SetValueUnitList for Units). Name and Value keep
			' plain text editing, and BeforeEdit blocks Name.
			.ColumnCollection.Item(2).Editor = Me.CMB_DesignReqEditor
			.ColumnCollection.Item(3).Editor = Me.CMB_DesignReqEditor
			.ColumnCollection.Item(4).Editor = Me.CMB_DesignReqEditor
			.ColumnCollection.Item(6).Editor = Me.CMB_DesignReqEditor

		End With

        ' Each type appends sets 1 to NumConstraintSets in order; with zero sets only the header
        ' row remains. Only junctions pass True as the last argument to AddDRItemToGrid.
        Select Case LocalObjectType
            Case constraintTypeEnum.constraintPipes
                If PipeConstraints.NumConstraintSets > 0 Then
                    With Me.GRD_DesignRequirements
                        For i = 1 To PipeConstraints.NumConstraintSets
                            AddDRItemToGrid(PipeConstraints, i, True, False)
                        Next i
                    End With
                End If
            Case constraintTypeEnum.constraintPumps
                With Me.GRD_DesignRequirements
                    If PumpConstraints.NumConstraintSets > 0 Then
                        For i = 1 To PumpConstraints.NumConstraintSets
                            AddDRItemToGrid(PumpConstraints, i, True, False)
                        Next i
                    End If
                End With
            Case constraintTypeEnum.constraintCVs
                With Me.GRD_DesignRequirements
                    If CVConstraints.NumConstraintSets > 0 Then
                        For i = 1 To CVConstraints.NumConstraintSets
                            AddDRItemToGrid(CVConstraints, i, True, False)
                        Next i
                    End If
                End With
            Case constraintTypeEnum.constraintJcts
                With Me.GRD_DesignRequirements
                    If JctConstraints.NumConstraintSets > 0 Then
                        For i = 1 To JctConstraints.NumConstraintSets
                            AddDRItemToGrid(JctConstraints, i, True, True)
                        Next i
                    End If
                End With
        End Select

		' Alignment runs after the rows exist because it autosizes every column and shows the
		' grid. Delete starts disabled because the rebuild leaves no row selected.
		SetDRGridAlignment()
        DrawDRGridLines(LocalObjectType)
		Me.BTN_DeleteDR.Enabled = False

		Me.PNL_DefineDR.Visible = True
		Me.PNL_AssignDR.Visible = True
	End Sub

	''' <summary>
	''' A selected row is painted ActiveCaption across all its columns. An unselected row still
	''' showing the "&lt;select parameter&gt;" placeholder gets red text in column 2 and
	''' Control-coloured columns 3 to 6, matching BeforeEdit, which blocks those columns until a
	''' parameter is chosen.
	''' </summary>
	Private Sub SetDRGridRowColors(ByRef DRIndex As Integer)

        If Me.GRD_DesignRequirements.IsSelected(DRIndex) = True Then
            SetGridCellColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.ActiveCaption, DRIndex, 0, DRIndex, Me.GRD_DesignRequirements.Cols - 1)
            SetGridCellColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.ActiveCaption, DRIndex, 2)
        Else
            SetGridCellColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.Window, DRIndex, 0, DRIndex, Me.GRD_DesignRequirements.Cols - 1)
            If Me.GRD_DesignRequirements.TextMatrix(DRIndex, 2) = "<select parameter>" Then
                SetGridTextColor(Me.GRD_DesignRequirements, System.Drawing.Color.Red, DRIndex, 2)
                SetGridCellColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.Control, DRIndex, 3, DRIndex, 6)
            Else
                SetGridTextColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.WindowText, DRIndex, 2)
                SetGridCellColor(Me.GRD_DesignRequirements, System.Drawing.SystemColors.Window, DRIndex, 3, DRIndex, 6)
            End If
        End If
	End Sub

	''' <summary>
	''' Applies column alignment, autosizes, clears the current cell, disables sorting and finally
	''' makes the grid visible.
	''' </summary>
	Private Sub SetDRGridAlignment()
		Dim i As Integer
		With Me.GRD_DesignRequirements
			.DrawBottomBorder(0, 0, 0, 6)

			SetGridColAlignment(Me.GRD_DesignRequirements, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, 0)

			For i = 1 To 4
				SetGridColAlignment(Me.GRD_DesignRequirements, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, i)
			Next

			'Value column is right aligned
			SetGridColAlignment(Me.GRD_DesignRequirements, C1.Win.C1FlexGrid.TextAlignEnum.RightCenter, 5)
			SetGridColAlignment(Me.GRD_DesignRequirements, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, 6)

			' Autosizes all seven columns, including the fixed column, with 20 extra.
			.AutoSizeCols(0, 6, 20)
			' Moving the cursor to 0,0 and then to -1,-1 leaves no current cell, so no row appears
			' selected after a rebuild.
			.TopRow = 0
			.Row = 0
			.Col = 0
			.Row = -1
			.Col = -1
			' With sorting off, rows cannot be reordered; AfterEdit's use of the row number as the
			' set index depends on this.
			.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
			.Visible = True
		End With
	End Sub


	Private Sub GRD_DesignRequirements_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DesignRequirements.BeforeEdit
		' While LoadFlag is set every check is skipped, so edits made during loading are never
		' cancelled here, not even by the panel lock.
		If LoadFlag = True Then Exit Sub


		If OptimizationData.PanelLockStatus(3) = True Then
			eventArgs.Cancel = True
			Exit Sub
		End If

		If eventArgs.Row = 0 Then Exit Sub

		With Me.GRD_DesignRequirements
			' Until a parameter is picked, every column from Location onward is read-only. For
			' example, on a placeholder row an edit of Value (column 5) is cancelled, but column 2
			' can still be edited.
			If .TextMatrix(eventArgs.Row, 2) = "<select parameter>" And eventArgs.Col >= 3 Then
				eventArgs.Cancel = True
				Exit Sub
			End If
		End With

		' Name (column 1) is always read-only for the user.
		Select Case eventArgs.Col
			Case 1
				eventArgs.Cancel = True
		End Select

	End Sub

	''' <summary>
	''' Reads the parameter index stored as cell data in column 2 of irow and branches on that
	''' parameter's unit type for the active object type. A negative unit type means the parameter
	''' has no units, giving NA. With OnlySetDefaultText the preferred display unit is written as
	''' column 6 text. Otherwise the shared combo is refilled with the unit list split on "|", so
	''' "a|b|c" becomes three items.
	''' </summary>
	Private Function SetValueUnitList(ByVal irow As Integer, Optional ByVal OnlySetDefaultText As Boolean = False) As Boolean
		Dim Tmp() As String
		Dim iTemp As Integer

		' The current column is saved and set to 6 while the editor is filled, then restored
		' before returning.
		iTemp = Me.GRD_DesignRequirements.Col
		Me.GRD_DesignRequirements.Col = 6

		Dim ParamIndex As Integer = GetGridCellDataInteger(Me.GRD_DesignRequirements, irow, 2)

        Select Case ActiveDesignReqObjType
            Case constraintTypeEnum.constraintPipes
                If OnlySetDefaultText = True Then
                    If PipeConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetParamLocationText(ParamLocationEnum.NA)
                    Else
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetCustomDisplayUnit(PipeConstraints.ConstraintUnitType(ParamIndex), ParameterData.PreferredUnits(PipeConstraints.ConstraintUnitType(ParamIndex)))
                    End If
                Else
                    Me.CMB_DesignReqEditor.Items.Clear()
                    If PipeConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.CMB_DesignReqEditor.Items.Add(NAConstant)
                    Else
                        Tmp = GetGridComboUnitString(PipeConstraints.ConstraintUnitType(ParamIndex), True).Split("|")
                        Me.CMB_DesignReqEditor.Items.Clear()
                        For Each unitString As String In Tmp
                            Me.CMB_DesignReqEditor.Items.Add(unitString)
                        Next
                    End If
                End If
            Case constraintTypeEnum.constraintPumps
                If OnlySetDefaultText = True Then
                    If PumpConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetParamLocationText(ParamLocationEnum.NA)
                    Else
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetCustomDisplayUnit(PumpConstraints.ConstraintUnitType(ParamIndex), ParameterData.PreferredUnits(PumpConstraints.ConstraintUnitType(ParamIndex)))
                    End If
                Else
                    Me.CMB_DesignReqEditor.Items.Clear()
                    If PumpConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.CMB_DesignReqEditor.Items.Add(NAConstant)
                    Else
                        Tmp = GetGridComboUnitString(PumpConstraints.ConstraintUnitType(ParamIndex), True).Split("|")
                        Me.CMB_DesignReqEditor.Items.Clear()
                        For Each unitString As String In Tmp
                            Me.CMB_DesignReqEditor.Items.Add(unitString)
                        Next
                    End If
                End If
            Case constraintTypeEnum.constraintCVs
                If OnlySetDefaultText = True Then
                    If CVConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetParamLocationText(ParamLocationEnum.NA)
                    Else
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetCustomDisplayUnit(CVConstraints.ConstraintUnitType(ParamIndex), ParameterData.PreferredUnits(CVConstraints.ConstraintUnitType(ParamIndex)))
                    End If
                Else
                    Me.CMB_DesignReqEditor.Items.Clear()
                    If CVConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.CMB_DesignReqEditor.Items.Add(NAConstant)
                    Else
                        Tmp = GetGridComboUnitString(CVConstraints.ConstraintUnitType(ParamIndex), True).Split("|")
                        Me.CMB_DesignReqEditor.Items.Clear()
                        For Each unitString As String In Tmp
                            Me.CMB_DesignReqEditor.Items.Add(unitString)
                        Next
                    End If
                End If
            Case constraintTypeEnum.constraintJcts
                If OnlySetDefaultText = True Then
                    If JctConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetParamLocationText(ParamLocationEnum.NA)
                    Else
                        Me.GRD_DesignRequirements.TextMatrix(FilledRow, 6) = GetCustomDisplayUnit(JctConstraints.ConstraintUnitType(ParamIndex), ParameterData.PreferredUnits(JctConstraints.ConstraintUnitType(ParamIndex)))
                    End If
                Else
                    Me.CMB_DesignReqEditor.Items.Clear()
                    If JctConstraints.ConstraintUnitType(ParamIndex) < 0 Then
                        Me.CMB_DesignReqEditor.Items.Add(NAConstant)
                    Else
                        Tmp = GetGridComboUnitString(JctConstraints.ConstraintUnitType(ParamIndex), True).Split("|")
                        Me.CMB_DesignReqEditor.Items.Clear()
                        For Each unitString As String In Tmp
                            Me.CMB_DesignReqEditor.Items.Add(unitString)
                        Next
                    End If
                End If
        End Select

		' Restores the caller's current column so that calling this routine leaves the grid cursor
		' where it was.
		Me.GRD_DesignRequirements.Col = iTemp

	End Function

End Class
