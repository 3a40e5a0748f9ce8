' Prints or exports whichever primary window is active by building a fresh AFTDiagram, filling it
' with a copied diagram, captured graph images or labelled text sections, and calling its Print.
' Page setup is kept in PrintPageConfigs, a shared list that PrintPageConfigsInitialize fills with
' six entries. Each window uses a fixed slot: it prints with a clone of that slot and then writes
' the clone back, so settings edited during a job carry over to the next one. Text content passes
' through SetContent and AddText, which turn report sections into Label objects queued on the
' diagram's custom print list. PrintPageConfigsInitialize must run before PrintReport, which reads
' slots 1 to 5 directly.
Option Compare Text
Option Strict On
Option Explicit On

#Region " Imports "
Imports System.Drawing.Printing
Imports System.Windows.Forms
#End Region

Module Printer_Mod

#Region "Frame Variables"

	''' <summary>
	''' Shared print document slot; the routines shown below create their own AFTDiagram per job
	''' instead of using it.
	''' </summary>
	Friend PrinterDoc As PrintDocument

	''' <summary>
	''' Progress and cancel window shared by every PrinterCancelCheck call; it is created lazily on
	''' the first call and nothing in this module sets it back to Nothing.
	''' </summary>
	Friend PrinterCancel As Cancel_Form

	''' <summary>
	''' Page setups indexed by window: 1 workspace, 2 model data, 3 output, 4 graph results, 5
	''' visual report. PrintPageConfigsInitialize must fill it first, or PrintReport fails with an
	''' index error.
	''' </summary>
	Friend PrintPageConfigs As New List(Of AFTPageConfig)

	''' <summary>
	''' The chosen value is copied into AFTPageConfiguration.ExportAs before Print, so the same
	''' print path serves both printing and exporting.
	''' </summary>
	Friend Enum ExportEnum
		none
		pdf
		word
		excel
		jpg
	End Enum

#End Region

	Friend Enum PrintSectionFlags

		PRINT_GENERAL

		PRINT_PIPES

		PRINT_JUNCTIONS

		PRINT_SPECIAL

	End Enum

	Friend Enum prntEnum

		prntAllObjects

		prntSelectedObjects

		prntCopyObjects

		prntFileObjects

	End Enum

#Region "Printer Canceling"

	''' <summary>
	''' Called once per generated page. The first call only creates and shows the progress window
	''' and returns False. Later calls return True when Cancel was pressed, or when PageNumber has
	''' reached maxPage and maxPage is not -1 (-1 means no limit). For example, with maxPage 3, page
	''' 2 continues and page 3 stops. Any exception is swallowed and reported as False, so a failure
	''' here never stops printing.
	''' </summary>
	Function PrinterCancelCheck(ownerForm As Form, PageNumber As Integer, maxPage As Integer) As Boolean
		Try
			If PrinterCancel Is Nothing Then
				PrinterCancel = New Cancel_Form

				PrinterCancel.Show()
				PrinterCancel.ShowGenericMessage(
									"Processing Print",
									"Initializing Print...",
									True)
				If PrinterCancel Is Nothing Then
					Return False
				Else
					PrinterCancel.Owner = ownerForm
				End If

			Else
				If PrinterCancel.DialogResult = DialogResult.Cancel Then 'if cancel pressed

					' Pumps pending window messages so the cancel window can close or repaint
					' before the caller stops.
					My.Application.DoEvents()

					Return True

				End If

				'allow canceling when a user/requested max pageNumber has been exceeded
				If PageNumber >= maxPage And maxPage <> -1 Then
					My.Application.DoEvents()
					Return True
				End If

				' Re-shows the window on every page in case it was hidden, then updates the page
				' counter and repaints the owner so the message is seen during a long job.
				PrinterCancel.Visible = True
				PrinterCancel.ShowGenericMessage(AFTAppName, "Generating Page..." & PageNumber, True)
				ownerForm.Refresh()
			End If
		Catch ex As Exception

		End Try

		Return False

	End Function

	''' <summary>
	''' Maps printer error codes 1 to 7 to short messages; any other code leaves the return value
	''' unassigned, so the caller gets Nothing.
	''' </summary>
	Friend Function vsPrinterError(ByRef Error1 As Integer) As String

		Select Case Error1

			Case 1

				vsPrinterError = "Can't Open File"


			Case 2

				vsPrinterError = "Line Too Long"

			Case 3

				vsPrinterError = "Can't Access Printer"

			Case 4

				vsPrinterError = "Can't Start Job"

			Case 5

				vsPrinterError = "User Aborted"

			Case 6

				vsPrinterError = "Already Printing"

			Case 7

				vsPrinterError = "Device Incapable"

		End Select

	End Function

#End Region

#Region "Grid Printing"

	''' <summary>
	''' Returns -1 (the VB True value) when every data row of the column is null or empty, and 0 as
	''' soon as one cell has text. A grid with only its header row therefore counts as empty.
	''' </summary>
	Friend Function ColumnEmpty(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Column As Integer) As Integer
		Dim i As Integer
		Dim emptyFlag As Integer = 0


		With Grid1
			For i = 1 To .Rows - 1 'start at 1 to skip headers
				If Not String.IsNullOrEmpty(Grid1.TextMatrix(i, Column)) Then
					emptyFlag = 0 'false
					Return 0
				End If
			Next

		End With

		Return -1 'true

	End Function

	''' <summary>
	''' Counts how many CRLF-separated lines the tallest header in row 0 has. For "Flow" &amp;
	''' vbCrLf &amp; "Rate" &amp; vbCrLf &amp; "(m3/s)", the loop finds two breaks, so intPos goes
	''' 1, 2, 3. The result is at least 1 and capped at 3.
	''' </summary>
	Friend Function GetGridNumberHeaderLines(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Integer

		Dim i, intPos, intStart, Lines As Integer
		Dim strHeader As String

		Lines = 1
		With Grid1
			' intStart is still 0 here, so the loop covers every column; reusing it inside the
			' loop does not change the range, because For evaluates its bounds once.
			For i = intStart To Grid1.Cols - 1
				intPos = 1
				strHeader = .TextMatrix(0, i)
				intStart = strHeader.IndexOf(vbCrLf)
				Do While intStart <> -1
					intPos = intPos + 1
					' Skips the two CRLF characters and trims, so a break followed by spaces does
					' not hide the next break.
					strHeader = strHeader.Substring(intStart + 2).Trim
					intStart = strHeader.IndexOf(vbCrLf)
				Loop
				Lines = CInt(CommonNumbers.Maximum(Lines, intPos))
			Next i

		End With

		If Lines > 3 Then Lines = 3 'most we can expect.

		Return Lines

	End Function


#End Region

#Region "Main Print Report - Code  "

    ''' <summary>
    ''' Demo mode 1 blocks printing. Otherwise the active primary window picks both the content and
    ''' the PrintPageConfigs slot. Every branch prints a throwaway AFTDiagram and writes its page
    ''' configuration back to the slot.
    ''' </summary>
    Friend Sub PrintReport(Optional exportAs As ExportEnum = ExportEnum.none)


        If DemoType = 1 Then
            ShowMessage("You cannot print while using Demo Option 1.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim intPage As Integer = 0
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.WORKSPACE_WINDOW

                Dim doc2print As New AFTDiagram
                'need to save the current selection on the current document
                '...since currelection may not have been saved before this routine
                '...was called and the Document.Copy routine below uses the 
                '...Document.CurrentSelection collection for creating the copy...
                '...which is used for printing.
                'so before copy the doc, save the current selection
                FORMWorkspace.DiagramWS.AFTSaveSelection()
                ' Prints a copy, so the pipe color resets and helper objects added below never
                ' touch the live workspace document.
                doc2print.Document = FORMWorkspace.DiagramWS.Document.Copy
                doc2print.Name = "DiagramWS"
                ' Carries over the user's print area and its auto-size setting so the printed
                ' region matches what is shown on screen.
                doc2print.PrintAreaSizer.Bounds = FORMWorkspace.DiagramWS.PrintAreaSizer.Bounds
                doc2print.PrintAreaSizer.AutoSize = FORMWorkspace.DiagramWS.PrintAreaSizer.AutoSize

                doc2print.PrintsViewObjects = True
                doc2print.BackgroundLayer.AllowPrint = True
                Dim MyImage As New Northwoods.Go.GoImage
                Try
                    ' A missing file skips the picture. Any load failure is swallowed, so printing
                    ' goes on without it. Width and height are multiplied by the scaling
                    ' preference; for example, 800 x 600 at 0.5 becomes 400 x 300.
                    If System.IO.File.Exists(FORMWorkspace.BackgroundPicturePath) Then
                        MyImage.Image = Bitmap.FromFile(FORMWorkspace.BackgroundPicturePath)
                        MyImage.Width = MyImage.Width * WorkspacePref.BackgroundPictureScaling
                        MyImage.Height = MyImage.Height * WorkspacePref.BackgroundPictureScaling
                        doc2print.BackgroundLayer.Add(MyImage)
                    End If
                Catch ex As Exception

                End Try

                ' Clone so the edits made while printing stay on this job until the write-back
                ' after Print.
                doc2print.AFTPageConfiguration = PrintPageConfigs(1).Clone()

                doc2print.AFTPageConfiguration.ExportAs = exportAs

                Try
                    If FORMWorkspace.DiagramWS.BackgroundImage Is Nothing Then
                    Else

                        ' BackgroundImage is assigned before the Bitmap cast. If the cast throws,
                        ' the image is still set, but the two marker texts are not added.
                        doc2print.BackgroundImage = FORMWorkspace.DiagramWS.BackgroundImage
                        Dim bm As Bitmap = DirectCast(FORMWorkspace.DiagramWS.BackgroundImage, Bitmap)


                        ' Two empty, borderless texts are placed at the image's top-left (0,0) and
                        ' bottom-right (Width,Height), so bounds computed from document objects
                        ' stretch to cover the whole background bitmap.
                        Dim txt As New Northwoods.Go.GoText
                        Dim txt2 As New Northwoods.Go.GoText

                        txt2.Bordered = False
                        txt2.Top = 0
                        txt2.Left = 0
                        txt2.Text = ""

                        txt.Bordered = False
                        txt.Top = bm.Height
                        txt.Left = bm.Width
                        txt.Text = ""

                        doc2print.Document.Add(txt2)
                        doc2print.Document.Add(txt)

                        doc2print.BackgroundImageLayout = Windows.Forms.ImageLayout.None
                    End If


                Catch ex As Exception

                End Try


                ' Collects every object fully inside the document bounds, up to 10000 objects, so
                ' pipes beyond that count are not refreshed.
                Dim Objs As Northwoods.Go.GoCollection = DirectCast(doc2print.Document.PickObjectsInRectangle(doc2print.ComputeDocumentBounds, Northwoods.Go.GoPickInRectangleStyle.AnyContained, Nothing, 10000), Northwoods.Go.GoCollection)

                For Each obj In Objs
                    If TypeOf obj Is AFTView_Pipe Then
                        DirectCast(obj, AFTView_Pipe).InvalidateViewsResetColor() 'need to do this for any depths that have a "special design" (i.e. dashed line type)
                    End If

                Next

                doc2print.Print()

                ' Saves the configuration as left by Print, for example changes made in the print
                ' dialog, for the next workspace print.
                PrintPageConfigs(1) = doc2print.AFTPageConfiguration.Clone

			Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW

				Dim doc2print As New AFTDiagram
                ' Unlike the workspace branch, there is no selection save and no print-area copy
                ' here; the picture file is the same workspace background picture.
                doc2print.Document = FORMVisual.DiagramVR.Document.Copy
                doc2print.Name = "DiagramVR"
                doc2print.PrintsViewObjects = True
				doc2print.BackgroundLayer.AllowPrint = True
                Dim MyImage As New Northwoods.Go.GoImage
                Try
                    If System.IO.File.Exists(FORMWorkspace.BackgroundPicturePath) Then
                        MyImage.Image = Bitmap.FromFile(FORMWorkspace.BackgroundPicturePath)
                        MyImage.Width = MyImage.Width * WorkspacePref.BackgroundPictureScaling
                        MyImage.Height = MyImage.Height * WorkspacePref.BackgroundPictureScaling
						doc2print.BackgroundLayer.Add(MyImage)
					End If
				Catch ex As Exception

				End Try
				' Visual report setup lives in slot 5.
				doc2print.AFTPageConfiguration = PrintPageConfigs(5).Clone()
				doc2print.AFTPageConfiguration.ExportAs = exportAs

				Try
                    If FORMVisual.DiagramVR.BackgroundImage Is Nothing Then
                    Else

                        doc2print.BackgroundImage = FORMVisual.DiagramVR.BackgroundImage
                        Dim bm As Bitmap = DirectCast(FORMVisual.DiagramVR.BackgroundImage, Bitmap)

                        Dim txt As New Northwoods.Go.GoText
                        Dim txt2 As New Northwoods.Go.GoText

                        txt2.Bordered = False
                        txt2.Top = 0
                        txt2.Left = 0
                        txt2.Text = ""

                        txt.Bordered = False
                        txt.Top = bm.Height
                        txt.Left = bm.Width
                        txt.Text = ""

                        doc2print.Document.Add(txt2)
                        doc2print.Document.Add(txt)

                        doc2print.BackgroundImageLayout = Windows.Forms.ImageLayout.None
                    End If


                Catch ex As Exception

                End Try

                doc2print.Print()
                PrintPageConfigs(5) = doc2print.AFTPageConfiguration.Clone

			Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW

				' With no tiled graphs, only the single graph is printed. PrintPReview is switched
				' on and the panel invalidated, and DoEvents lets it repaint in preview style
				' before the image is taken; the flag is then switched back.
				If FORMGraph.docGraphTiler.Graphs.Count = 0 Then
					Dim doc2print As New AFTDiagram 'create a new printing document

					FORMGraph.PrintPReview = True
                    FORMGraph.pnlMultiGraph.Invalidate()
                    System.Windows.Forms.Application.DoEvents()
                    Dim imgOrig As Bitmap = DirectCast(FORMGraph.GraphGetImage(Drawing.Imaging.ImageFormat.Png), Bitmap)
                    System.Windows.Forms.Application.DoEvents()

                    FORMGraph.PrintPReview = False
                    FORMGraph.pnlMultiGraph.Invalidate()

					doc2print.AFTCustomPrintObjects.Add(imgOrig)
					doc2print.AFTCustomPagePrinting = True
                    doc2print.Margin = New Padding(10)

                    doc2print.AFTPageConfiguration = PrintPageConfigs(4).Clone()
					doc2print.AFTPageConfiguration.ExportAs = exportAs

                    ' Scales the image to fit the page, and uses that scale as the print scale, so
                    ' the graph fills one page.
                    doc2print.RescaleToFit()
                    doc2print.PrintScale = doc2print.DocScale()

					doc2print.Print() 'print the Diagram

					PrintPageConfigs(4) = doc2print.AFTPageConfiguration.Clone

                Else

                    Dim dockTile As GraphTiler_UC = FORMGraph.docGraphTiler
                    ' The tiler is captured as a screenshot of its screen area. This happens
                    ' before the options dialog, so option 2 prints exactly what was on screen.
                    Dim rect As Rectangle = dockTile.ClientRectangle

                    Dim loc As PointF = FORMGraph.docGraphTiler.PointToScreen(New Point(0, 0))

                    ' Skips the 24-pixel animation bar. For example, an 800 x 600 client area with
                    ' the bar visible becomes an 800 x 576 capture that starts 24 pixels lower.
                    If dockTile.barAnimate.Visible Then
                        loc.Y += 24
                        rect.Height -= 24
                    End If

                    FORMGraph.PrintPReview = True
                    FORMGraph.pnlMultiGraph.Invalidate()
                    System.Windows.Forms.Application.DoEvents()

                    Dim bm As New Bitmap(rect.Width, rect.Height, Drawing.Imaging.PixelFormat.Format32bppRgb)
                    Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bm)
                    ' CopyFromScreen copies whatever is on screen at that spot, so the tiler must
                    ' be visible and uncovered when this runs.
                    g.CopyFromScreen(CInt(loc.X), CInt(loc.Y), 0, 0, rect.Size, CopyPixelOperation.SourceCopy)
                    g.Dispose()


                    System.Windows.Forms.Application.DoEvents()
                    FORMGraph.PrintPReview = False
                    FORMGraph.pnlMultiGraph.Invalidate()

                    Dim frm As New General_RadioButtons_Form
                    frm.Text = "Graph Print Options"
                    frm.LBL_GeneralOptions.Text = "How would you like to print multiple graphs?"
                    frm.NumOptions = 3

                    frm.OPT_GeneralOptions_Option1.Text = "Print the currently selected graph"
                    frm.OPT_GeneralOptions_Option2.Text = "Print all graphs in group on separate pages."
                    frm.OPT_GeneralOptions_Option3.Text = "Print all graphs in group as displayed."
                    frm.OPT_GeneralOptions_Option1.Checked = True

                    frm.ArrangeForm(False)

                    If frm.ShowDialog() = DialogResult.OK Then

                        ' OptChosen is zero-based: 0, 1 and 2 match the three radio buttons in
                        ' order. Closing the dialog with anything other than OK prints nothing.
                        Select Case frm.OptChosen

                            Case 0  'current graph

								Dim doc2print As New AFTDiagram 'create a new printing document

								Dim imgOrig As Bitmap = DirectCast(FORMGraph.GraphGetImage(Drawing.Imaging.ImageFormat.Png), Bitmap)

								doc2print.AFTCustomPrintObjects.Add(imgOrig)
								doc2print.AFTCustomPagePrinting = True
								doc2print.Margin = New Padding(10)

								doc2print.AFTPageConfiguration = PrintPageConfigs(4).Clone()
								doc2print.AFTPageConfiguration.ExportAs = exportAs

								doc2print.RescaleToFit()
								doc2print.PrintScale = doc2print.DocScale()

								doc2print.Print() 'print the Diagram

								PrintPageConfigs(4) = doc2print.AFTPageConfiguration.Clone

                            Case 1  'multiple graphs 1 page
                                Dim doc2print As New AFTDiagram 'create a new printing document

                                Dim intIndex As Integer = 0 'index in array to begin processing at

                                ' The main tiler graph is queued first, then each graph in Graphs
                                ' follows as its own print object.
                                Dim imgOrig As Bitmap = DirectCast(dockTile.GraphTilerMainUC1.Graph.GraphGetImage(Drawing.Imaging.ImageFormat.Png), Bitmap)
                                doc2print.AFTCustomPrintObjects.Add(imgOrig)

                                doc2print.AFTCustomPagePrinting = True

                                For Each arr_UC As Graph_UC In dockTile.Graphs
                                    Dim bmp As Bitmap = DirectCast(arr_UC.GraphGetImage(Drawing.Imaging.ImageFormat.Png), Bitmap)
                                    doc2print.AFTCustomPrintObjects.Add(bmp)
                                Next

                                doc2print.Margin = New Padding(10)

                                doc2print.AFTPageConfiguration = PrintPageConfigs(4).Clone()
                                doc2print.AFTPageConfiguration.ExportAs = exportAs

                                doc2print.RescaleToFit()
                                doc2print.PrintScale = doc2print.DocScale()

                                doc2print.Print() 'print the Diagram

                                PrintPageConfigs(4) = doc2print.AFTPageConfiguration.Clone

                            Case 2  'multiple graphs as on form
                                Dim doc2print As New AFTDiagram 'create a new printing document
                                doc2print.AFTCustomPrintObjects.Add(bm)
                                doc2print.AFTCustomPagePrinting = True
                                doc2print.Margin = New Padding(10)

                                doc2print.AFTPageConfiguration = PrintPageConfigs(4).Clone()
                                doc2print.AFTPageConfiguration.ExportAs = exportAs
                                ' No RescaleToFit here, so the screenshot prints at the scale set
                                ' by the slot 4 configuration.
                                doc2print.Print()

                                PrintPageConfigs(4) = doc2print.AFTPageConfiguration.Clone

                        End Select

                    End If

                    ' Runs after the dialog closes whatever the user chose, including Cancel, so
                    ' the screenshot never outlives this call.
                    bm.Dispose()

                End If

            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                Dim FormPrint As New Print_Form
                Dim doc2print As New AFTDiagram  'create a new printing document
                Dim PrintFormatDoc As PrintFormatProps = FORMInput.PrintFormat  'get the print formatting info defined in the form
                Dim Top As Single = 10
                ' Must run before the sections are read; it fills the text lists that SetContent
                ' prints.
                FORMInput.SetupPrintFormatting()  'setup text lists for printing

                doc2print.AFTCustomPagePrinting = True
                doc2print.AFTCustomPrintSectionNewPage = PrintFormatDoc.PrintSectionNewPage

                ' Sections are queued in order: general, pipes, junctions, special. Top is passed
                ' along, but SetContent does not change it.
                SetContent(PrintFormatDoc.General, doc2print, Top, PrintFormatDoc.Font)
                SetContent(PrintFormatDoc.Pipe, doc2print, Top, PrintFormatDoc.Font)
                SetContent(PrintFormatDoc.Junction, doc2print, Top, PrintFormatDoc.Font)
                SetContent(PrintFormatDoc.Special, doc2print, Top, PrintFormatDoc.Font)

                'add empty goText to control the last page break
                Dim lastText As New Northwoods.Go.GoText
                doc2print.Document.Add(lastText)

                doc2print.AFTPageConfiguration = PrintPageConfigs(2).Clone()
                doc2print.AFTPageConfiguration.ExportAs = exportAs
                doc2print.Print()

                PrintPageConfigs(2) = doc2print.AFTPageConfiguration.Clone

            Case PrimaryWindowEnum.OUTPUT_WINDOW

                Dim FormPrint As New Print_Form
                Dim doc2print As New AFTDiagram  'create a new printing document
                Dim PrintFormatDoc As PrintFormatProps = FORMOutput.PrintFormat  'get the print formatting info defined in the form
                Dim Top As Single = 10
                FORMOutput.SetupPrintFormatting()  'setup text lists for printing

                doc2print.AFTCustomPagePrinting = True
                doc2print.AFTCustomPrintSectionNewPage = PrintFormatDoc.PrintSectionNewPage

                ' Optionally puts the model data's general, pipe and junction sections before the
                ' output sections. FORMInput is refreshed first so its lists are current. The
                ' output window's font is used throughout.
                If PrintFormatDoc.PrintModelDataExtra Then
                    FORMInput.RefreshForm()
                    Dim pplModelData As PrintFormatProps = FORMInput.PrintFormat
                    FORMInput.SetupPrintFormatting()

                    SetContent(pplModelData.General, doc2print, Top, PrintFormatDoc.Font)
                    SetContent(pplModelData.Pipe, doc2print, Top, PrintFormatDoc.Font)
                    SetContent(pplModelData.Junction, doc2print, Top, PrintFormatDoc.Font)

                End If

                SetContent(PrintFormatDoc.General, doc2print, Top, PrintFormatDoc.Font)
                SetContent(PrintFormatDoc.Pipe, doc2print, Top, PrintFormatDoc.Font)
                SetContent(PrintFormatDoc.Junction, doc2print, Top, PrintFormatDoc.Font)

                'add empty goText to control the last page break
                Dim lastText As New Northwoods.Go.GoText
                doc2print.Document.Add(lastText)

                ' Output pages use slot 3; slots 2 and 3 start with the same defaults but are kept
                ' separately.
                doc2print.AFTPageConfiguration = PrintPageConfigs(3).Clone()
                doc2print.AFTPageConfiguration.ExportAs = exportAs
                doc2print.Print()

                PrintPageConfigs(3) = doc2print.AFTPageConfiguration.Clone
        End Select

	End Sub

	''' <summary>
	''' Prints a list's rows as landscape text with a fixed setup that is not taken from
	''' PrintPageConfigs or saved back. An empty list only shows a message.
	''' </summary>
	Friend Sub PrintText(locallist As RENVEVIAListBox)

		Dim FormPrint As New Print_Form
		Dim doc2print As New AFTDiagram

		Cursor.Current = Cursors.WaitCursor

		doc2print.Margin = New Padding(10)
		doc2print.AFTPageConfiguration.BoxPosition = Print_Form.BoxPositionEnum.None
		doc2print.AFTPageConfiguration.LineColor = Color.White
		doc2print.AFTPageConfiguration.BoxHeight = 0
		doc2print.AFTCustomPagePrinting = True
		doc2print.AFTCustomPrintSectionNewPage = True
		doc2print.AFTPageConfiguration.marginLeft = 75
		doc2print.AFTPageConfiguration.marginTop = 75
		doc2print.AFTPageConfiguration.marginBottom = 75
		doc2print.AFTPageConfiguration.marginRight = 75
		doc2print.AFTPageConfiguration.Scaling = 100
		doc2print.AFTPageConfiguration.Landscape = True
		' Placeholder passed along to AddText for each row.
		Dim txtLine As New PrintInfo("", False, False, False, Nothing)

		If locallist.RENVEVIAList.Count = 0 Then
			ShowMessage("There are no list items to print.")
		Else

			Dim firstText As New Northwoods.Go.GoText

			Dim rowVal As String
			Dim rowValPart1, rowValPart2 As String
			Dim Split As Boolean = False

			doc2print.Document.Add(firstText)

			For ri As Integer = 0 To locallist.RENVEVIAList.Count - 1
				rowVal = locallist.RENVEVIAList.Item(ri).Name
				' Rows longer than 160 characters are split once. A 200-character row becomes the
				' first 160 characters plus five spaces and the remaining 40. The remainder is not
				' split again, so a 400-character row still leaves a 245-character second line.
				If rowVal.Length > 160 Then

					rowValPart1 = rowVal.Substring(0, 160)
					rowValPart2 = "     " & rowVal.Substring(160)
					Split = True


				End If

				If Split Then

					AddText(rowValPart1, locallist.Font, doc2print, txtLine, False)
					AddText(rowValPart2, locallist.Font, doc2print, txtLine, False)
					' Split must be reset after each row, or the next short row would reprint
					' stale parts.
					Split = False
				Else
					AddText(rowVal, locallist.Font, doc2print, txtLine, False)
					Split = False
				End If

			Next

			doc2print.Print()

		End If

		Cursor.Current = Cursors.Default

	End Sub

    ''' <summary>
    ''' Prints one string as a single text object in portrait, scaled to fit the page. It uses the
    ''' diagram's document, not the custom label list.
    ''' </summary>
    Friend Sub PrintText(localstring As String)

        Dim FormPrint As New Print_Form
        Dim doc2print As New AFTDiagram
        Dim txtObj As New Northwoods.Go.GoText

        txtObj.Text = localstring
        txtObj.Top = 10
        txtObj.Left = 10
        doc2print.Document.Add(txtObj)

        doc2print.Margin = New Padding(10)
        doc2print.AFTPageConfiguration.BoxPosition = Print_Form.BoxPositionEnum.None
        doc2print.AFTPageConfiguration.LineColor = Color.White
        doc2print.AFTPageConfiguration.BoxHeight = 0
        doc2print.AFTPageConfiguration.marginLeft = 75
        doc2print.AFTPageConfiguration.marginTop = 75
        doc2print.AFTPageConfiguration.marginBottom = 75
        doc2print.AFTPageConfiguration.marginRight = 75
        doc2print.AFTPageConfiguration.Scaling = 100
        doc2print.AFTPageConfiguration.Landscape = False
        doc2print.RescaleToFit()
        doc2print.PrintScale = doc2print.DocScale()

        doc2print.Print()

	End Sub

	''' <summary>
	''' Splits on CR only and queues one Label per piece. In CRLF text, each piece after the first
	''' keeps its leading LF: "a" &amp; vbCrLf &amp; "b" gives "a" and vbLf &amp; "b". Only the last
	''' piece carries newPage in its Tag; every earlier piece has False.
	''' </summary>
	Sub AddText(txt As String, fnt As Font, pd As AFTDiagram, pi As PrintInfo, newPage As Boolean)

		Dim lines() As String = txt.Split(CChar(vbCr))
		For li As Integer = 0 To lines.Length - 1
			Dim lbl As New Label
			lbl.Text = lines(li)
			lbl.Font = fnt
			lbl.Tag = False
			If li = lines.Length - 1 Then lbl.Tag = newPage
			pd.AFTCustomPrintObjects.Add(lbl)
		Next

	End Sub

	''' <summary>
	''' Each section that is both selected and shown becomes a new-page-flagged blank line, an
	''' underlined heading and a blank line, followed by the content of the first control on its tab
	''' page. The dictionary's values are walked in their enumeration order.
	''' </summary>
	Friend Sub SetContent(list As Dictionary(Of String, PrintInfo), ByRef pd As AFTDiagram, ByRef curtop As Single, fnt As Font)

        Dim LBL As Label
        For Each locallist As PrintInfo In list.Values

            If locallist.Selected And locallist.Show Then
                ' Because of Option Compare Text, these title checks ignore case. These two
                ' sections are built from their own data sources, not from a tab page.
                If locallist.Text <> "Model Reference Information" And locallist.Text <> "Sizing Summary" Then
                    LBL = New Label
                    AddText(" ", fnt, pd, locallist, True)
                    ' Ordinary section titles go through the language lookup; the two special
                    ' titles below are printed as they are.
                    AddText(LanguageObj.GetLangStringNoLangGroup(locallist.Text), New Font(fnt, FontStyle.Underline), pd, locallist, False)
                    AddText(" ", fnt, pd, locallist, False)

                    ' A tab page with no controls prints only the heading lines.
                    If locallist.TabPage.Controls.Count > 0 Then

                        If TypeOf locallist.TabPage.Controls.Item(0) Is ListBox Then


                            Dim list2 As ListBox = DirectCast(locallist.TabPage.Controls.Item(0), ListBox)
                            For Each rowVal In list2.Items
                                AddText(CStr(rowVal), fnt, pd, locallist, False)
                            Next

                            AddText(" ", fnt, pd, locallist, False)

                        ElseIf TypeOf locallist.TabPage.Controls.Item(0) Is C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Then
                            Dim Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic = DirectCast(locallist.TabPage.Controls.Item(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                            ' The grid control itself is queued, not its text, so its contents are
                            ' read when the page is rendered.
                            pd.AFTCustomPrintObjects.Add(Grid1)

                            'handles the grid formating
                            AddText(" ", fnt, pd, locallist, False)
                        ElseIf TypeOf locallist.TabPage.Controls.Item(0) Is DevExpress.XtraTreeList.TreeList Then

                            Dim treelist As DevExpress.XtraTreeList.TreeList = DirectCast(locallist.TabPage.Controls.Item(0), DevExpress.XtraTreeList.TreeList)

                            ' Walks only the top-level node collection; each node's text comes
                            ' from GetNodeText with a starting value of 0.
                            For Each nod As DevExpress.XtraTreeList.Nodes.TreeListNode In treelist.Nodes
                                AddText(GetNodeText(nod, 0), fnt, pd, locallist, False)


                            Next
                        Else
                            ' Any other control type prints just its type name as a visible
                            ' marker.
                            AddText(TypeName(locallist.TabPage.Controls.Item(0)), fnt, pd, locallist, False)
                            AddText(" ", fnt, pd, locallist, False)
                        End If


                    End If




                Else
                    AddText(" ", fnt, pd, locallist, True)
                    AddText(locallist.Text, New Font(fnt, FontStyle.Underline), pd, locallist, False)
                    AddText(" ", fnt, pd, locallist, False)
                    If locallist.Text = "Sizing Summary" Then
                        ' The summary text is split on CR and every LF is stripped, so each tree
                        ' line prints without the stray line feed AddText would otherwise keep.
                        For Each pathdata As String In FormSizingSummary.BuildTreeData.Split(CChar(vbCr))
                            Dim val As String = pathdata.Replace(Convert.ToChar(10), "")
                            AddText(val, fnt, pd, locallist, False)
                        Next
                    Else
                        AddText(OutputData.OutputReference, fnt, pd, locallist, False)
                    End If


                    AddText("", fnt, pd, locallist, False)
                End If


            End If

        Next


    End Sub

	''' <summary>
	''' Rebuilds the six configurations when the list is empty or SetDefaults is True; otherwise the
	''' existing, possibly user-edited, list is kept. Slot 0 keeps the constructor defaults.
	''' </summary>
	Sub PrintPageConfigsInitialize(SetDefaults As Boolean)

		Dim fnt As Font
		If FORMMDI Is Nothing Then
			fnt = My.Application.OpenForms(0).Font
		Else
			fnt = FORMMDI.Font
		End If
		' This check assigns fnt in every case, so the result is FORMWorkspace's font when that
		' form exists, otherwise the first open form's font.
		If FORMWorkspace Is Nothing Then
			fnt = My.Application.OpenForms(0).Font
		Else
			fnt = FORMWorkspace.Font
		End If

		If PrintPageConfigs.Count = 0 Or SetDefaults Then
			PrintPageConfigs.Clear()
			PrintPageConfigs.Add(New AFTPageConfig(fnt))
			PrintPageConfigs.Add(New AFTPageConfig(fnt))
			PrintPageConfigs.Add(New AFTPageConfig(fnt))
			PrintPageConfigs.Add(New AFTPageConfig(fnt))
			PrintPageConfigs.Add(New AFTPageConfig(fnt))
			PrintPageConfigs.Add(New AFTPageConfig(fnt))

			With PrintPageConfigs(1)
				.BoxPosition = Print_Form.BoxPositionEnum.Bottom
				.BoxHeight = 100
				.marginLeft = 75
				.marginTop = 75
				' The margin on the box side equals 75 plus BoxHeight: 75 + 100 = 175 leaves room
				' for the bottom box. Slots 2 and 3 apply the same rule at the top, and slot 4
				' does it with 70 + 100 = 170.
				.marginBottom = 175
				.marginRight = 75
				.Scaling = 80
				.Landscape = True
				.PaperKind = PaperKind.Letter
			End With

			' BoxPosition is not set here, so slot 5 keeps the constructor's default box position.
			With PrintPageConfigs(5)
				.BoxHeight = 100
				.marginLeft = 75
				.marginTop = 75
				.marginBottom = 175
				.marginRight = 75
				.Scaling = 80
				.Landscape = True
				.PaperKind = PaperKind.Letter
			End With

			With PrintPageConfigs(4)
				.BoxPosition = Print_Form.BoxPositionEnum.Bottom
				.BoxHeight = 100
				.marginLeft = 70
				.marginTop = 70
				.marginBottom = 170
				.marginRight = 70
				.Scaling = 70
				.Landscape = True
				.PaperKind = PaperKind.Letter
			End With

			With PrintPageConfigs(2)
				.BoxPosition = Print_Form.BoxPositionEnum.Top
				.BoxHeight = 100
				.marginLeft = 75
				.marginTop = 175
				.marginBottom = 75
				.marginRight = 75
				.Scaling = 100
				.Landscape = False
				.PaperKind = PaperKind.Letter
			End With

			With PrintPageConfigs(3)
				.BoxPosition = Print_Form.BoxPositionEnum.Top
				.BoxHeight = 100
				.marginLeft = 75
				.marginTop = 175
				.marginBottom = 75
				.marginRight = 75
				.Scaling = 100
				.Landscape = False
				.PaperKind = PaperKind.Letter
			End With
		End If

	End Sub


    ''' <summary>
    ''' Renders the chart to PNG in memory and prints it as one landscape image scaled to fit. The
    ''' fixed setup is not read from or saved to PrintPageConfigs.
    ''' </summary>
    Friend Sub PrintGeneralGraph(LocalGraph As DevExpress.XtraCharts.ChartControl, Optional exportAs As ExportEnum = ExportEnum.none)

        Cursor.Current = Cursors.WaitCursor

        Dim intPage As Integer = 0


        Dim FormPrint As New Print_Form
        Dim doc2print As New AFTDiagram
        Dim img As New Northwoods.Go.GoImage
        Dim ms As New IO.MemoryStream
        LocalGraph.ExportToImage(ms, Drawing.Imaging.ImageFormat.Png)
        ' The stream must be rewound after writing, or Image.FromStream would start reading at the
        ' end.
        ms.Position = 0

        img.Image = Image.FromStream(ms)
        img.Top = 10
        img.Left = 10

        doc2print.Document.Add(img)
        doc2print.Margin = New Padding(10)
        doc2print.AFTPageConfiguration.BoxPosition = Print_Form.BoxPositionEnum.Bottom
        doc2print.AFTPageConfiguration.BoxHeight = 100
        doc2print.AFTPageConfiguration.marginLeft = 75
        doc2print.AFTPageConfiguration.marginTop = 75
        doc2print.AFTPageConfiguration.marginBottom = 175
        doc2print.AFTPageConfiguration.marginRight = 75
        doc2print.AFTPageConfiguration.Scaling = 100
        doc2print.AFTPageConfiguration.Landscape = True
        doc2print.AFTPageConfiguration.ExportAs = exportAs
        doc2print.RescaleToFit()
        doc2print.PrintScale = doc2print.DocScale()

        doc2print.Print()

    End Sub
#End Region

	Private Function GetSectionName(ByRef PrimaryWindow As Integer, SectionType As Integer, ByRef Index As Integer) As String

		Dim frm As Form

		Select Case PrimaryWindow
			Case PrimaryWindowEnum.MODEL_DATA_WINDOW
				frm = FORMInput

			Case PrimaryWindowEnum.OUTPUT_WINDOW
				frm = FORMOutput

		End Select

		frm = Nothing

	End Function

    ''' <summary>
    ''' Builds a title from ProjectName and a label for the window stored in
    ''' Print_Form.PrimaryWindow; a window not listed returns Nothing.
    ''' </summary>
    Friend Function PrintDialogText() As String
        Select Case Print_Form.PrimaryWindow
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                PrintDialogText = ProjectName & " Workspace"
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                PrintDialogText = ProjectName & " Model Data"
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                PrintDialogText = ProjectName & " Output"
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                PrintDialogText = ProjectName & " Graph Results"
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                PrintDialogText = ProjectName & " Visual Results"
        End Select

    End Function


#Region "Export File"
	''' <summary>
	''' ExportType 0 gives PDF, 1 gives HTML and 2 gives RTF. Any other value is logged and returns
	''' "". A cancelled dialog also returns "". On success, the name is read back from
	''' FORMMDI.CMDialogSave.
	''' </summary>
	Friend Function GetExportName(ByRef ExportType As Integer) As String

		Dim saveResult As System.Windows.Forms.DialogResult
		Dim strTitle, strFilter, strDefaultExt, strFileSpec As String

		GetExportName = ""

		If ExportType = 0 Then
			strTitle = "Create Adobe PDF"
			strFilter = "Adobe PDF (*.pdf)|*.pdf"
			strDefaultExt = ".pdf"
			strFileSpec = "*.pdf"
		ElseIf ExportType = 1 Then
			strTitle = "Export As HTML"
			strFilter = "HTML (*.htm)|*.htm"
			strDefaultExt = ".htm" 
			strFileSpec = "*.htm"
		ElseIf ExportType = 2 Then
			strTitle = "Export As Rich Text Format"
			strFilter = "RTF (*.rtf)|*.rtf"
			strDefaultExt = ".rtf"
			strFileSpec = "*.rtf"
		Else
			WriteLog()
			Exit Function
		End If

		saveResult = DisplaySaveFileDialog(strTitle, strFilter, strDefaultExt, strFileSpec, Nothing, Nothing, True)

		If saveResult = Windows.Forms.DialogResult.Cancel Then Return ""

		' Checks the VB Err object. When it is non-zero, a message is shown and the function
		' returns "", so callers should treat "" as no export.
		If Err.Number <> 0 Then
			Dim strMessage As String
			strMessage = "The following error occurred while exporting file:" & vbCrLf & vbCrLf
			strMessage = strMessage & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
			ShowMessage(strMessage)
		Else
			GetExportName = FORMMDI.CMDialogSave.FileName
		End If

	End Function
#End Region

End Module
