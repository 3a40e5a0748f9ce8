' Handles the output form's grid context menu, the global zoom control and a few grid mouse, edit
' and button events. The context-menu handler picks an action from the clicked item's name. It
' reads shared state that must be set before the menu opens: QuickGrid, the Quick row and column
' fields, and the grid held in mSort.Tag. Unit changes are done by setting a grid's MouseDownRow
' to 0 and calling that grid's double-click handler. Zoom scales a base size of 8.25 by the track
' value as a percent and applies it down the control tree through SetFontsize.
Imports System.Windows.Forms.DataVisualization.Charting
Imports EGIS.ShapeFileLib
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars

Partial Friend Class Output_Form
	Inherits System.Windows.Forms.Form



	''' <summary>
	''' Serves both the quick-graph menu and the sort dropdown, so any item of either menu lands
	''' here.
	''' </summary>
	Private Sub mQuickGraphUnits_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mQuickGraphUnits.ItemClicked, mSort.DropDownItemClicked

		Dim i, DistRow, iTab As Integer

		iTab = 0
		' The Tag must be set, since ToString is called on it. "P" selects tab 0 and any other
		' value selects tab 1; only the sort branches pass this on.
		If mProperties.Tag.ToString() = "P" Then
			iTab = 0
		Else
			iTab = 1
		End If

		Select Case e.ClickedItem.Name
			Case mQuickGraph.Name
				If GlobalDeclarations.FORMOutput.QuickGrid Is Nothing = False Then
					Dim DiagForm As New QuickGraph_Form(False)
					' Only the pipe-internal grid passes False as the last ShowGridData argument.
					' Every other tag passes True.
					Select Case GlobalDeclarations.FORMOutput.QuickGrid.Tag
						Case Is = GridTagPipeInternal
							DiagForm.ShowGridData(GlobalDeclarations.FORMOutput.QuickGrid, QuickRowStart, GlobalDeclarations.FORMOutput.QuickRowEnd, GlobalDeclarations.FORMOutput.QuickColumnX, GlobalDeclarations.FORMOutput.QuickColumnY, GlobalDeclarations.FORMOutput.ObjectText, False)
						Case Else
							DiagForm.ShowGridData(GlobalDeclarations.FORMOutput.QuickGrid, QuickRowStart, GlobalDeclarations.FORMOutput.QuickRowEnd, GlobalDeclarations.FORMOutput.QuickColumnX, GlobalDeclarations.FORMOutput.QuickColumnY, GlobalDeclarations.FORMOutput.ObjectText, True)
					End Select
				End If
			Case mColDelete.Name
				GlobalDeclarations.FORMOutput.QuickGrid.DeleteCol()
			Case mChangeUnits.Name
				If QuickGrid Is Nothing = False Then
					' Zeroes the stored top-row values for the pipe, junction and summary grids
					' before the grid is rebuilt.
					PipeTopShow = 0
					JctTopShow = 0

					PipeTopShow = 0

					SummaryTopShow = 0
					' Each case sets MouseDownRow to 0 and calls the matching double-click
					' handler, so that handler runs as if row 0 had been double-clicked.
					Select Case QuickGrid.Tag
						Case Is = GridTagPipe
							GRD_PipeOutput.MouseDownRow = 0
							GRD_PipeOutput_DoubleClick(GRD_PipeOutput, New EventArgs)

						Case Is = GridTagPipeTransient
							GRD_TransientPipeOutput.MouseDownRow = 0
							GRD_TransientPipeOutput_DoubleClick(GRD_TransientPipeOutput, New EventArgs)

						Case Is = GridTagJctTransient
							GRD_JunctionTransient.MouseDownRow = 0
							GRD_JunctionTransient_DoubleClick(GRD_JunctionTransient, New EventArgs)

						Case Is = GridTagPipeHeatTransfer
							GRD_PipeHeatTransfer.MouseDownRow = 0
							GRD_PipeHeatTransfer_DoubleClick(GRD_PipeHeatTransfer, New EventArgs)

						Case Is = GridTagForceSummary
							GRD_ForceSummary.MouseDownRow = 0
							GRD_ForceSummary_DoubleClick(GRD_ForceSummary, New EventArgs)

						Case Is = GridTagPipeSlurry
							GRD_PipeSlurry.MouseDownRow = 0
							GRD_PipeSlurry_DoubleClick(GRD_PipeSlurry, New EventArgs)

						Case Is = GridTagPipeSlurryTransient
							GRD_PipeSlurryTransient.MouseDownRow = 0
							GRD_PipeSlurryTransient_DoubleClick(GRD_PipeSlurryTransient, New EventArgs)

						Case Is = GridTagPipeMaxMinSummary
							GRD_TransientPipeMaxMin.MouseDownRow = 0
							GRD_TransientPipeMaxMin_DoubleClick(GRD_TransientPipeMaxMin, New EventArgs)

						Case Is = GridTagPipeInternal
							GRD_PipeInternal.MouseDownRow = 0
							GRD_PipeInternal_DoubleClick(GRD_PipeInternal, New EventArgs)


						Case Is = GridTagPipeOptimization
							GRD_PipeOptOutput.MouseDownRow = 0
							GRD_PipeOptOutput_DoubleClick(GRD_PipeOptOutput, New EventArgs)


						' Constraint, database-source and junction-optimization grids take no
						' action on a unit change.
						Case Is = GridTagPipeConstraints, GridTagPipeDatabaseSource, GridTagJctOptimization, GridTagJctConstraints(0), GridTagJctConstraints(GlobalDeclarations.JunctionTypeEnum.PUMP), GridTagJctConstraints(GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE), GridTagJctDatabaseSource
							'not supported

						Case Is = GridTagJct
							GRDLST_JunctionOutput.Item(0).MouseDownRow = 0
							JunctionOutputGrid_DoubleClick(GRDLST_JunctionOutput.Item(0), New EventArgs)

						Case Else
							' Fallback for the remaining tags: it scans junction tags 1 to 29,
							' then summary tags 1 to 11. For example, a tag equal to
							' GridTagSummary(3) replays the double-click on
							' GRDLST_Summary.Item(3). Both loops always run, so a tag found in
							' both arrays triggers both handlers.
							For i = 1 To 29
								If GridTagJctAll(i) = QuickGrid.Tag Then
									GRDLST_JunctionOutput.Item(i).MouseDownRow = 0
									JunctionOutputGrid_DoubleClick(GRDLST_JunctionOutput.Item(i), New EventArgs)
									Exit For
								End If
							Next
							For i = 1 To 11
								If GridTagSummary(i) = QuickGrid.Tag Then
									GRDLST_Summary.Item(i).MouseDownRow = 0
									SummaryGrid_DoubleClick(GRDLST_Summary.Item(i), New EventArgs)
									Exit For
								End If
							Next
					End Select
				End If
			Case mPipeHxResultsDiagram.Name
				With GRD_PipeHeatTransfer
					If .MouseDownRow > 0 Then
						' RowData of the clicked row is read as an integer index for
						' SetupPipeHeatTransfer. Row 0 is skipped by the test above.
						DistRow = CInt(.RowData(.MouseDownRow))
						Dim ResultsDiagramForm As New ResultsDiagram_Form
						ResultsDiagramForm.SetupPipeHeatTransfer(DistRow)
						ResultsDiagramForm.ShowDialog(GlobalDeclarations.FORMOutput)
					End If
				End With

			' Reads only summary grid 1. Any exception is swallowed, so a failure opens no diagram
			' and shows no message.
			Case mPumpResultsDiagram.Name
				Try
					With GRDLST_Summary.Item(1)
						If .MouseDownRow > 0 Then
							DistRow = .MouseDownRow
							' Absolute value, so a stored -7 still yields junction index 7.
							Dim JctIndx As Integer = CInt(Math.Abs(.RowData(DistRow)))
							Dim ResultsDiagramForm As New ResultsDiagram_Form
							ResultsDiagramForm.SetupPumpData(JctIndx, DistRow)
							ResultsDiagramForm.ShowDialog(GlobalDeclarations.FORMOutput)
						End If
					End With
				Catch ex As Exception
				End Try

			Case mCreateDesignAlert.Name
				mCreateDesignAlert_Click(QuickGrid, New EventArgs)
			Case mExcelLinkAdd.Name
				mExcelLink_Click(QuickGrid, New EventArgs)
			Case mSortAsc.Name
				' mSort.Tag must hold the grid the menu was opened for, or the cast fails. The
				' menu names pair 1 with ascending and 0 with descending, and -1 with the
				' absolute-value variants.
				Dim GridRef As RENVEVIAGrid = CType(mSort.Tag, RENVEVIAGrid)
				SortGrid(GridRef, GridRef.Col, 1, 0, iTab)
			Case mSortAscAbs.Name
				Dim GridRef As RENVEVIAGrid = CType(mSort.Tag, RENVEVIAGrid)
				SortGrid(GridRef, GridRef.Col, 1, -1, iTab)

			Case mSortDesc.Name
				Dim GridRef As RENVEVIAGrid = CType(mSort.Tag, RENVEVIAGrid)
				SortGrid(GridRef, GridRef.Col, 0, 0, iTab)

			Case mSortDescAbs.Name
				Dim GridRef As RENVEVIAGrid = CType(mSort.Tag, RENVEVIAGrid)
				SortGrid(GridRef, GridRef.Col, 0, -1, iTab)
			Case mCopy.Name
				QuickGrid.CopySelection()
			Case mProperties.Name
				Dim GridRef As RENVEVIAGrid = CType(mSort.Tag, RENVEVIAGrid)
				' The index comes from RowData of the clicked row, and only a positive value opens
				' the spec window. "P" sets the pipe index and clears the junction index; "J" does
				' the reverse.
				Dim ObjIndex As Integer = CInt(GridRef.RowData(GridRef.MouseDownRow))
				If (mProperties.Tag.ToString() = "P") And ObjIndex > 0 Then
					GlobalDeclarations.FORMWorkspace.WorkspaceJctIndex = 0
					GlobalDeclarations.FORMWorkspace.WorkspacePipeIndex = ObjIndex
					Dim RoundFactor, JctRoundFactor As Single
					RoundFactor = -1
					JctRoundFactor = -1
					Dim myUsage As GlobalDeclarations.specwinUsageEnum = GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview
					OpenSpecWindow(RoundFactor, JctRoundFactor, myUsage)
				ElseIf (mProperties.Tag.ToString() = "J") And ObjIndex > 0 Then
					GlobalDeclarations.FORMWorkspace.WorkspaceJctIndex = ObjIndex
					GlobalDeclarations.FORMWorkspace.WorkspacePipeIndex = 0
					Dim RoundFactor, JctRoundFactor As Single
					JctRoundFactor = -1
					RoundFactor = -1
					Dim myUsage As GlobalDeclarations.specwinUsageEnum = GlobalDeclarations.specwinUsageEnum.specwinUsageDataReview
					' Both round factors are -1, so the swapped argument order here gives the same
					' call as the pipe branch.
					OpenSpecWindow(JctRoundFactor, RoundFactor, myUsage)
				End If
		End Select
		' Cleared after every item, including sort and copy, so the next action needs QuickGrid
		' assigned again.
		QuickGrid = Nothing
	End Sub

	Private Sub RepositoryItemZoomTrackBar1_ButtonPressed(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
		' Snaps the value down to a multiple of 10, for example 137 becomes 130.
		tb_ZoomGlobalTrack.EditValue = tb_ZoomGlobalTrack.EditValue - (tb_ZoomGlobalTrack.EditValue Mod 10)
	End Sub

	Friend Sub tb_ZoomGlobalTrack_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim PadHeaderHeight As Integer = 3
		' 8.25 is the size at 100 percent, so 150 gives 12.375. The pad of 3 is added to the
		' header row of each classic flex grid.
		SetFontsize(Me, CType(tb_ZoomGlobalTrack.EditValue / 100 * 8.25, Single), PadHeaderHeight)
		PrintFormat.Font = New Font(PrintFormat.Font.FontFamily, (tb_ZoomGlobalTrack.EditValue / 100 * 8.25))
		' The caption shows the whole percent, for example "150%".
		tb_Zoom100.Caption = Format(tb_ZoomGlobalTrack.EditValue, "0") & "%"
	End Sub

	''' <summary>
	''' Only TextBox, classic flex grid, ListBox and TreeList controls get the new font. Every other
	''' control is only walked for its children.
	''' </summary>
	Public Shared Sub SetFontsize(ctrl As Control, Size As Single, Optional ExtraPadOnHeaderRow As Integer = 0)
		'recursively apply size to all controls
		If TypeOf ctrl Is TextBox Or TypeOf ctrl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Or TypeOf ctrl Is ListBox Or TypeOf ctrl Is DevExpress.XtraTreeList.TreeList Then
			' Returning here also skips that control's children. Repeating the same size therefore
			' neither resizes again nor adds the header pad a second time.
			If ctrl.Font.Size = Size Then Exit Sub
			'adjust this control
			ctrl.Font = New Font(ctrl.Font.FontFamily, Size)
			If TypeOf ctrl Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
				Dim flexGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = ctrl
				' A grid whose parent name contains "Cost_Report" gets 6 pixels of extra column
				' space; all others get 4.
				If flexGrid.Parent.Name.Contains("Cost_Report") Then
					flexGrid.AutoSizeCols(0, 0, flexGrid.Rows - 1, flexGrid.Cols - 1, 6, C1.Win.C1FlexGrid.AutoSizeFlags.None)
				Else
					flexGrid.AutoSizeCols(0, 0, flexGrid.Rows - 1, flexGrid.Cols - 1, 4, C1.Win.C1FlexGrid.AutoSizeFlags.None)
				End If
				CType(ctrl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).AutoSizeRows()
				' The pad is added after AutoSizeRows, so the autosize does not undo it.
				If ExtraPadOnHeaderRow > 0 Then CType(ctrl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).RowHeight(0) = CType(ctrl, C1.Win.C1FlexGrid.Classic.C1FlexGridClassic).RowHeight(0) + ExtraPadOnHeaderRow
			ElseIf TypeOf ctrl Is DevExpress.XtraTreeList.TreeList Then
				Dim tree As DevExpress.XtraTreeList.TreeList = ctrl
				' TreeList row text uses its own Appearance.Row font, which is set as well.
				tree.Appearance.Row.Font = New Font(tree.Appearance.Row.Font.FontFamily, Size)
			End If
		End If
		'recursively call on children
		For Each ctrlChild As Control In ctrl.Controls
			SetFontsize(ctrlChild, Size, ExtraPadOnHeaderRow)
		Next
	End Sub
	Private Sub RibbonButton1_Click(sender As Object, e As EventArgs)
		' Resets zoom to 100 percent.
		tb_ZoomGlobalTrack.EditValue = 100
	End Sub
	Private Sub LBL_Directions_VisibleChanged(sender As Object, e As EventArgs)
		RefreshForm()
	End Sub
	Private Sub P1_VisibleChanged(sender As Object, e As EventArgs) Handles P1.VisibleChanged
		RefreshForm()
	End Sub
	Private Sub GRD_PipeSlurry_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_PipeSlurry.MouseUp
		' Hides the shared tooltip on a right-button release over column 0 of a data row. Row 0
		' and the other columns are ignored.
		If GRD_PipeSlurry.MouseDownCol = 0 And GRD_PipeSlurry.MouseDownRow > 0 Then
			If e.Button = System.Windows.Forms.MouseButtons.Right Then
				globalToolTip.Hide()
			End If
		End If
	End Sub
	Private Sub GRD_PipeSlurryTransient_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_PipeSlurryTransient.MouseUp
		If GRD_PipeSlurryTransient.MouseDownCol = 0 And GRD_PipeSlurryTransient.MouseDownRow > 0 Then
			If e.Button = System.Windows.Forms.MouseButtons.Right Then
				globalToolTip.Hide()
			End If
		End If
	End Sub
	Private Sub GRD_PipeHeatTransfer_MouseUp(sender As Object, e As MouseEventArgs) Handles GRD_PipeHeatTransfer.MouseUp
		If GRD_PipeHeatTransfer.MouseDownCol = 0 And GRD_PipeHeatTransfer.MouseDownRow > 0 Then
			If e.Button = System.Windows.Forms.MouseButtons.Right Then
				globalToolTip.Hide()
			End If
		End If
	End Sub
	''' <summary>
	''' Only summary grid 1, column 1, on a non-header row and with ShowResultsDiagCol checked, gets
	''' the "..." cell button. Every other edit is cancelled, so these grids stay read-only.
	''' </summary>
	Private Sub SummaryGrid_BeforeEdit(sender As System.Object, eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)
		Dim GridRef As SummaryGrid = CType(sender, SummaryGrid)
		Dim GridIndx As Integer = CInt(GridRef.SummaryGridIndex)
		Select Case GridIndx
			Case 1
				If eventArgs.Col = 1 And eventArgs.Row <> 0 And OutputData.ShowResultsDiagCol = CInt(CheckState.Checked) Then
					GridRef.ComboList = "..."
				Else
					GridRef.ComboList = ""
					eventArgs.Cancel = True
				End If
			Case Else
				GridRef.ComboList = ""
				eventArgs.Cancel = True
		End Select
	End Sub
	''' <summary>
	''' Records the clicked cell as the mouse-down cell first, so SummaryGrid_DoubleClick reads the
	''' same row and column it would after a real double-click.
	''' </summary>
	Private Sub SummaryGrid_CellButtonClick(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs)
		Dim grid As SummaryGrid = CType(eventSender, SummaryGrid)
		With grid
			.MouseDownRow = eventArgs.Row
			.MouseDownCol = eventArgs.Col
		End With
		If eventArgs.Col = 1 Then
			SummaryGrid_DoubleClick(eventSender, New System.EventArgs)
		End If
	End Sub


	Private Sub BTN_AlertText_Click(sender As Object, e As EventArgs) Handles BTN_AlertText.ItemClick
		' Passes the click through to the MDI form's handler.
		CodeBase.GlobalDeclarations.FORMMDI.BTN_AlertText_Click(sender, e)
	End Sub
	Private Sub mExcelLink_Click(sender As Object, e As EventArgs) Handles mExcelLinkAdd.Click
		' For a new item, the form is set up for QuickGrid and shown only when OpenWhenAdding is
		' on. For an item already present, the form and the matching indexes go to
		' ForExistingItemsAsk. The form is disposed on both paths.
		If QuickGrid Is Nothing = False Then
			Dim frm As New ExcelExportManager_Form
			frm.StartPosition = FormStartPosition.CenterParent
			Dim ExistsIndexes As New List(Of Integer)
			If Not GlobalDeclarations.ExcelExportMgr.ExportItemAlreadyExists(QuickGrid, ExistsIndexes) Then
				frm.SetInitialInfo(QuickGrid)
				If GlobalDeclarations.ExcelExportMgr.OpenWhenAdding Then frm.ShowDialog(Me)
			Else
				GlobalDeclarations.ExcelExportMgr.ForExistingItemsAsk(frm, QuickGrid, ExistsIndexes)
			End If
			CommonControls.DisposeControls(frm)
		End If
	End Sub

End Class
