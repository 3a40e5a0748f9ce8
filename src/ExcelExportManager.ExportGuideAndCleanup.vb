Imports DevExpress.XtraVerticalGrid.Rows
Imports EGIS.ShapeFileLib
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Reflection

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class ExcelExportManager

	' Generic class variables

	' Excel class variables

	''' <summary>
	''' Shows or releases instance(s) of Excel.
	''' </summary>
	Private Sub ExitExcelIfNeeded()

		' Close(False) discards unsaved changes. Excel is quit only if this class started it,
		' so a copy the user already had open stays running.
		If (IsNewInstanceOfExcel And (ExcelApp IsNot Nothing)) Then
			' Got a new instance of Excel, close it to free memory
			If (ExcelWorkbook IsNot Nothing) Then
				ExcelWorkbook.Close(False, Missing.Value, Missing.Value)
			End If
			ExcelApp.Quit()
		Else
			' With an existing Excel instance, only a workbook this class created is closed.
			If (IsNewWorkbook) Then
				If (ExcelWorkbook IsNot Nothing) Then
					ExcelWorkbook.Close(False, Missing.Value, Missing.Value)
				End If
			End If
		End If

	End Sub

	''' <summary>
	''' Deletes the first worksheet in Excel.
	''' </summary>
	Private Sub RemoveSheet1FromExcel()
		Dim SheetI As Integer

		ExcelWorksheet = Nothing
		If (ExcelWorkbook IsNot Nothing) Then
			' Remove existing Sheet 1 if there is another worksheet for input
			If (ExcelWorkbook.Sheets.Count > 1) Then
				For SheetI = 1 To ExcelWorkbook.Sheets.Count
					If (ExcelWorkbook.Sheets(SheetI).Name = "Sheet1") Then
						ExcelWorkbook.Sheets(SheetI).Delete()
						' The loop bound was fixed when the loop started. After a delete the
						' sheets shift down and the count drops, so going on could index past
						' the end.
						Exit For
					End If
				Next SheetI
			End If
		End If

	End Sub

	''' <summary>
	''' Adds a worksheet to guide the user if anything went wrong while creating the file or if they want to export other similar files.
	''' </summary>
	''' <param name="IsBatchMode">True if program is in batch mode, false otherwise</param>
	Private Sub BuildExportGuide(Optional IsBatchMode As Boolean = False)
		Dim SheetI As Integer
		Dim ScNum As Integer
		Dim MessageStr As String
		Dim RowI As Integer
		Dim ColI As Integer
		Dim ExceptionErrorMsg As String

		Dim ColJ As Integer

		Dim CommentString As String

		ExcelWorksheet = Nothing
		If (ExcelWorkbook Is Nothing) Then
			If (IsBatchMode) Then
				' This workbook lookup has already failed in this batch, so exit without
				' adding the same error again.
				If (StopProcessing) Then
					' Already looked for a workbook and we might already have batch errors
					Exit Sub
				End If
			End If
			' Couldn't find a workbook to export to. If in single mode or
			' batch mode when stop processing happens, tell the user. 
			' In batch mode, if user wants to canel the export for the current scenario (after skipping the current scenario),stop processing the
			' remaining scenarios silently.
			If ((IsBatchMode = False) OrElse (IsBatchMode AndAlso (ExportCancelled OrElse ExceptionThrown))) Then
				AddError(AFTAppName & " could not find a workbook to write to. Please try again.")
			End If
			Exit Sub
		End If

		For SheetI = 1 To ExcelWorkbook.Sheets.Count
			If (ExcelWorkbook.Sheets(SheetI).Name = "Export Guide") Then
				ExcelWorksheet = ExcelWorkbook.Sheets(SheetI)
				' Found the Export Guide, reset it
				ExcelWorksheet.Cells.Clear()
				Exit For
			End If
		Next SheetI

		If (ExcelWorksheet Is Nothing) Then
			' Didn't find the sheet, create it
			Try
				ExcelWorksheet = ExcelWorkbook.Worksheets.Add(Missing.Value, Missing.Value, Missing.Value, Missing.Value)
				' Puts the guide in front of the first sheet, so it is the first tab.
				ExcelWorksheet.Move(ExcelWorkbook.Worksheets(1), Missing.Value)
				Try
					ExcelWorksheet.Name = "Export Guide"
				Catch ex As Exception
					' Removes the sheet that was just added, so a failed rename leaves no
					' stray sheet behind.
					ExcelWorksheet.Delete()
					AddError("The Worksheet name ""Export Guide"" could not be added to Excel because it is an invalid name.")
					ExcelWorksheet = Nothing
					Exit Sub
				End Try
			Catch ex As Exception
				AddError("The Worksheet name ""Export Guide"" could not be added to Excel because there are too many sheets in the Workbook """ & ExcelWorkbook.Name & """.")
				ExcelWorksheet = Nothing
				Exit Sub
			End Try
		End If

		If (ExcelWorksheet IsNot Nothing) Then
			ScNum = 0
			CommentString = ""
			CommonStrings.ConvertExcelCellReferenceToRC("A1", RowI, ColI, ExceptionErrorMsg)

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSOLUTION_INFO, "Input File", "", "", "", "", "", "") & ": " & ProjectPathName
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			RowI += 1

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSOLUTION_INFO, "Title", "", "", "", "", "", "") & ": " & OutputData.Title.Trim
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			RowI += 1

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSOLUTION_INFO, "Scenario", "", "", "", "", "", "") & ": " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			RowI += 1

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSOLUTION_INFO, "Analysis run on", "", "", "", "", "", "") & ": " & SolveMod.StartDateAndTime
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			RowI += 1

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupEXCEL_INFO, "Export run on", "", "", "", "", "", "") & ": " & Now
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			RowI += 1

			CommentString = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupSOLUTION_INFO, "Output File", "", "", "", "", "", "") & ": " & ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).TransientOutputFileNameFullPath
			CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI)
			ExcelWorksheet.Cells(RowI, ColI).Value2 = CommentString
			' Leaves one blank row. With A1 the header fills rows 1 to 6 and the messages
			' start at row 8.
			RowI = RowI + 2

			ClearCombinedList()

			' Only add error or non-export messages in single mode or when they are for the current scenario
			If (IsBatchMode And (BatchExportMode = 2)) Then
				BuildCombinedList(IsBatchMode, True, StartingScenarioIndex, ErrorListStartingIndex, CompletedTaskListStartingIndex)

			Else
				' These are local variables, so the class's batch starting indices are not
				' changed.
				Dim ErrorListEndingIndex As Integer = 0
				Dim CompletedTasksEndingIndex As Integer = 0
				BuildCombinedList(IsBatchMode, True, 0, ErrorListEndingIndex, CompletedTasksEndingIndex)

			End If

			' Add all the non-warning messages
			For Each MessageStr In GetCombinedList()

				ColJ = 0

				' How many levels is this message?
				If (MessageStr.StartsWith("        ")) Then
					ColJ = 2
					MessageStr = MessageStr.Substring(8)
				ElseIf (MessageStr.StartsWith("    ")) Then
					ColJ = 1
					MessageStr = MessageStr.Substring(4)
				End If

				If MessageStr <> "" Then
					CheckForCellData(ExcelWorkbook.Name, ExcelWorksheet, WhatDataIsOverwritten.GuideData, ScNum, RowI, ColI + ColJ)
					ExcelWorksheet.Cells(RowI, ColI + ColJ).Value2 = MessageStr
				End If
				' The row advances even for an empty message, which leaves a blank row.
				RowI += 1
			Next
			ClearCombinedList()

		End If

	End Sub

	''' <summary>
	''' Releases the Excel objects from memory.
	''' </summary>
	Private Sub ReleaseExcelObjects()

		' Children are released before their parents: worksheet, then workbook, then
		' application.
		ReleaseObject(ExcelWorksheet)
		ReleaseObject(ExcelWorkbook)
		ReleaseObject(ExcelApp)

		ExcelWorksheet = Nothing
		ExcelWorkbook = Nothing
		ExcelApp = Nothing

		' Cleared so a later call to ExitExcelIfNeeded will not try to close anything from
		' this export.
		IsNewInstanceOfExcel = False
		IsNewWorkbook = False

	End Sub

	''' <summary>
	''' Releases an Excel object from memory.
	''' </summary>
	''' <param name="obj">Object to release.</param>
	Private Sub ReleaseObject(obj As Object)
		Try
			Dim Releases As Integer
			' ReleaseComObject returns the remaining reference count, so repeat until it
			' reaches zero to fully drop the runtime wrapper. A Nothing object gives 0 and
			' ends the loop at once.
			Do
				Releases = 0
				If obj IsNot Nothing Then Releases = Marshal.ReleaseComObject(obj)
			Loop Until Releases <= 0
		Catch ex As Exception
			obj = Nothing
		Finally
			' Runs even when releasing fails, so freed wrappers are collected in either case.
			GC.Collect()
		End Try
	End Sub

End Class
