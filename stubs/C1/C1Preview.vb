' Stand-in for the ComponentOne print preview (namespace C1.Win.C1Preview): a preview control with
' tool bars, a side panel and a preview pane built on the Windows Forms PrintPreviewControl, and
' (namespace C1.C1Preview.Export) a PDF exporter that writes the pages of a PrintDocument. The
' control's Save button writes the document as PDF or the page shown as a JPEG picture.

Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace C1.Win.C1Preview

    Public Enum ImageSetEnum
        Classic = 0
        Office2007 = 1
    End Enum

    ''' <summary>The tool bar actions the control offers; a button works only when its flag is set.</summary>
    <Flags>
    Public Enum C1PreviewActionFlags
        None = 0
        FileOpen = 1
        FileSave = 2
        Print = 4
        PageSetup = 8
        Reflow = 16
        GoFirst = 256
        GoPrev = 512
        GoNext = 1024
        GoLast = 2048
        GoPage = 4096
        HistoryNext = 8192
        HistoryPrev = 16384
        PageSingle = 32768
        PageContinuous = 65536
        PageFacing = 131072
        PageFacingContinuous = 262144
    End Enum

    Public Class UserActionEventArgs
        Inherits EventArgs
        Private ReadOnly _action As C1PreviewActionFlags

        Public Sub New(action As C1PreviewActionFlags)
            _action = action
        End Sub

        Public ReadOnly Property Action As C1PreviewActionFlags
            Get
                Return _action
            End Get
        End Property
    End Class

    Public Class DocumentActionEventArgs
        Inherits EventArgs
        Private ReadOnly _action As C1PreviewActionFlags

        Public Sub New(action As C1PreviewActionFlags)
            _action = action
        End Sub

        Public ReadOnly Property Action As C1PreviewActionFlags
            Get
                Return _action
            End Get
        End Property
    End Class

    Public Delegate Sub UserActionEventHandler(sender As Object, e As UserActionEventArgs)
    Public Delegate Sub DocumentActionEventHandler(sender As Object, e As DocumentActionEventArgs)

    ''' <summary>One export format the pane offers: its provider and options form, and whether it is shown.</summary>
    Public Class ExporterOptions
        Public Sub New(formatKey As String, optionsFormType As String, enabled As Boolean, showOptions As Boolean, openAfterExport As Boolean)
            Me.FormatKey = formatKey
            Me.OptionsFormType = optionsFormType
            Me.Enabled = enabled
            Me.ShowOptions = showOptions
            Me.OpenAfterExport = openAfterExport
        End Sub

        Public Property FormatKey As String
        Public Property OptionsFormType As String
        Public Property Enabled As Boolean
        Public Property ShowOptions As Boolean
        Public Property OpenAfterExport As Boolean
    End Class

    Public Class ExportOptionsList
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Property Content As ExporterOptions() = {}
    End Class

    ''' <summary>The pane that shows the pages of the document.</summary>
    Public Class C1PreviewPane
        Inherits PrintPreviewControl
        Implements ISupportInitialize

        Public Event UserAction As UserActionEventHandler
        Public Event PreviewAction As DocumentActionEventHandler

        Private ReadOnly _exportOptions As New ExportOptionsList

        Public Sub New()
            AutoZoom = False
            Zoom = 1.0
        End Sub

        Public ReadOnly Property ExportOptions As ExportOptionsList
            Get
                Return _exportOptions
            End Get
        End Property

        Public Property IntegrateExternalTools As Boolean

        Private _painting As Boolean
        Private _paintSkipped As Boolean

        ''' <summary>
        ''' The base pane prints the document into its pages when it first paints. A window the
        ''' document refreshes while it prints (a progress window) paints the pane again meanwhile:
        ''' that paint waits for the pages instead of printing the document a second time inside the first.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _painting Then
                _paintSkipped = True
                Return
            End If
            _painting = True
            Try
                MyBase.OnPaint(e)
            Finally
                _painting = False
            End Try
            If _paintSkipped Then
                _paintSkipped = False
                Invalidate()
            End If
            RaiseEvent Painted(Me, EventArgs.Empty)
        End Sub

        ''' <summary>After each paint, once any printing of the pages it did is over.</summary>
        Friend Event Painted As EventHandler

        ''' <summary>The zoom, 1 being actual size.</summary>
        Public Property ZoomFactor As Double
            Get
                Return Zoom
            End Get
            Set(value As Double)
                AutoZoom = False
                Zoom = Math.Max(0.05, value)
            End Set
        End Property

        Friend Sub RaiseUserAction(action As C1PreviewActionFlags)
            RaiseEvent UserAction(Me, New UserActionEventArgs(action))
        End Sub

        Friend Sub RaisePreviewAction(action As C1PreviewActionFlags)
            RaiseEvent PreviewAction(Me, New DocumentActionEventArgs(action))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class PreviewThumbnailView
        Inherits ListBox

        ''' <summary>Whether pages are listed as pictures; this list always shows page numbers.</summary>
        Public Property UseImageAsThumbnail As Boolean
    End Class

    Public Class PreviewOutlineView
        Inherits TreeView
    End Class

    Public Class PreviewTextSearchPanel
        Inherits Panel
    End Class

    Public Class FileToolBar
        Public ReadOnly ToolStrip As New ToolStrip
        Public ReadOnly Open As New ToolStripButton("Open")
        Public ReadOnly Print As New ToolStripButton("Print")
        Public ReadOnly Save As New ToolStripButton("Save")
        Public ReadOnly PageSetup As New ToolStripButton("Page Setup")
        Public ReadOnly Reflow As New ToolStripButton("Reflow")

        Friend Sub New()
            ToolStrip.Items.AddRange(New ToolStripItem() {Open, Print, Save, PageSetup, Reflow})
        End Sub
    End Class

    Public Class NavigationToolBar
        Public ReadOnly ToolStrip As New ToolStrip
        Public ReadOnly GoFirst As New ToolStripButton("|<")
        Public ReadOnly GoPrev As New ToolStripButton("<")
        Public ReadOnly LblPage As New ToolStripLabel("Page")
        Public ReadOnly PageNo As New ToolStripTextBox With {.Text = "1"}
        Public ReadOnly LblOfPages As New ToolStripLabel("")
        Public ReadOnly GoNext As New ToolStripButton(">")
        Public ReadOnly GoLast As New ToolStripButton(">|")
        Public ReadOnly HistoryPrev As New ToolStripButton("Back")
        Public ReadOnly HistoryNext As New ToolStripButton("Forward")

        Public Property ToolTipPageNo As String
            Get
                Return PageNo.ToolTipText
            End Get
            Set(value As String)
                PageNo.ToolTipText = value
            End Set
        End Property

        Friend Sub New()
            ToolStrip.Items.AddRange(New ToolStripItem() {GoFirst, GoPrev, LblPage, PageNo, LblOfPages, GoNext, GoLast, HistoryPrev, HistoryNext})
        End Sub
    End Class

    Public Class PageToolBar
        Public ReadOnly ToolStrip As New ToolStrip
        Public ReadOnly [Single] As New ToolStripButton("Single Page")
        Public ReadOnly Continuous As New ToolStripButton("Continuous")
        Public ReadOnly Facing As New ToolStripButton("Facing")
        Public ReadOnly FacingContinuous As New ToolStripButton("Facing Continuous")

        Friend Sub New()
            ToolStrip.Items.AddRange(New ToolStripItem() {[Single], Continuous, Facing, FacingContinuous})
        End Sub
    End Class

    Public Class TextToolBar
        Public ReadOnly ToolStrip As New ToolStrip
        Public ReadOnly Hand As New ToolStripButton("Hand")
        Public ReadOnly SelectText As New ToolStripButton("Select Text")
        Public ReadOnly Find As New ToolStripButton("Find")

        Friend Sub New()
            ToolStrip.Items.AddRange(New ToolStripItem() {Hand, SelectText, Find})
        End Sub
    End Class

    Public Class ZoomToolBar
        Public ReadOnly ToolStrip As New ToolStrip
        Public ReadOnly ZoomOut As New ToolStripButton("-")
        Public ReadOnly ZoomFactor As New ToolStripTextBox With {.Text = "100%"}
        Public ReadOnly DropZoomFactor As New ToolStripDropDownButton
        Public ReadOnly ZoomIn As New ToolStripButton("+")
        Public ReadOnly ZoomTool As New ToolStripSplitButton("Zoom Tool")
        Public ReadOnly ZoomInTool As New ToolStripMenuItem("Zoom In")
        Public ReadOnly ZoomOutTool As New ToolStripMenuItem("Zoom Out")

        Public Property ToolTipZoomIn As String
            Get
                Return ZoomIn.ToolTipText
            End Get
            Set(value As String)
                ZoomIn.ToolTipText = value
            End Set
        End Property

        Public Property ToolTipZoomOut As String
            Get
                Return ZoomOut.ToolTipText
            End Get
            Set(value As String)
                ZoomOut.ToolTipText = value
            End Set
        End Property

        Public Property ToolTipZoomFactor As String
            Get
                Return ZoomFactor.ToolTipText
            End Get
            Set(value As String)
                ZoomFactor.ToolTipText = value
            End Set
        End Property

        Public Property ToolTipZoomTool As String
            Get
                Return ZoomTool.ToolTipText
            End Get
            Set(value As String)
                ZoomTool.ToolTipText = value
            End Set
        End Property

        Public Property ToolTipToolZoomIn As String
            Get
                Return ZoomInTool.ToolTipText
            End Get
            Set(value As String)
                ZoomInTool.ToolTipText = value
            End Set
        End Property

        Public Property ToolTipToolZoomOut As String
            Get
                Return ZoomOutTool.ToolTipText
            End Get
            Set(value As String)
                ZoomOutTool.ToolTipText = value
            End Set
        End Property

        Friend Sub New()
            ZoomTool.DropDownItems.AddRange(New ToolStripItem() {ZoomInTool, ZoomOutTool})
            For Each z In {50, 75, 100, 150, 200, 400}
                DropZoomFactor.DropDownItems.Add(z & "%")
            Next
            ToolStrip.Items.AddRange(New ToolStripItem() {ZoomOut, ZoomFactor, DropZoomFactor, ZoomIn, ZoomTool})
        End Sub
    End Class

    Public Class PreviewToolBars
        Public ReadOnly File As New FileToolBar
        Public ReadOnly Navigation As New NavigationToolBar
        Public ReadOnly Page As New PageToolBar
        Public ReadOnly Text As New TextToolBar
        Public ReadOnly Zoom As New ZoomToolBar
    End Class

    ''' <summary>The preview control: tool bars on top, a side panel with page list and outline, and the preview pane.</summary>
    Public Class C1PrintPreviewControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly _toolBars As New PreviewToolBars
        Private ReadOnly _toolPanel As New ToolStripPanel With {.Dock = DockStyle.Top}
        Private ReadOnly _content As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly _side As New TabControl With {.Dock = DockStyle.Left, .Width = 165}
        Private ReadOnly _pane As New C1PreviewPane With {.Dock = DockStyle.Fill}
        Private ReadOnly _thumbs As New PreviewThumbnailView With {.Dock = DockStyle.Fill}
        Private ReadOnly _outline As New PreviewOutlineView With {.Dock = DockStyle.Fill}
        Private ReadOnly _search As New PreviewTextSearchPanel With {.Dock = DockStyle.Right, .Width = 200, .Visible = False}
        Private _available As C1PreviewActionFlags = CType(&H7FFFF, C1PreviewActionFlags)

        Public Sub New()
            Dim pages As New TabPage("Pages")
            pages.Controls.Add(_thumbs)
            Dim outline As New TabPage("Outline")
            outline.Controls.Add(_outline)
            _side.TabPages.Add(pages)
            _side.TabPages.Add(outline)
            _content.Controls.Add(_pane)
            _content.Controls.Add(_search)
            _content.Controls.Add(_side)
            Controls.Add(_content)
            Controls.Add(_toolPanel)
            For Each ts In {_toolBars.File.ToolStrip, _toolBars.Navigation.ToolStrip, _toolBars.Page.ToolStrip, _toolBars.Zoom.ToolStrip, _toolBars.Text.ToolStrip}
                _toolPanel.Join(ts)
            Next
            WireToolBars()
            AddHandler _thumbs.SelectedIndexChanged, Sub(s, e) If _thumbs.SelectedIndex >= 0 Then GoToPage(_thumbs.SelectedIndex)
            AddHandler _pane.Painted, AddressOf ListPages
            AddHandler _pane.StartPageChanged, Sub(s, e) _toolBars.Navigation.PageNo.Text = CStr(_pane.StartPage + 1)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ToolBars As PreviewToolBars
            Get
                Return _toolBars
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property PreviewPane As C1PreviewPane
            Get
                Return _pane
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property PreviewThumbnailView As PreviewThumbnailView
            Get
                Return _thumbs
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property PreviewOutlineView As PreviewOutlineView
            Get
                Return _outline
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property PreviewTextSearchPanel As PreviewTextSearchPanel
            Get
                Return _search
            End Get
        End Property

        ''' <summary>The panel holding side panel, search panel and preview pane.</summary>
        Public ReadOnly Property ContentPanel As Panel
            Get
                Return _content
            End Get
        End Property

        ''' <summary>The document shown (a PrintDocument).</summary>
        Public Property Document As Object
            Get
                Return _pane.Document
            End Get
            Set(value As Object)
                If _pane.Document IsNot Nothing Then
                    RemoveHandler _pane.Document.BeginPrint, AddressOf PreviewBegun
                    RemoveHandler _pane.Document.PrintPage, AddressOf PagePrinted
                    RemoveHandler _pane.Document.EndPrint, AddressOf PreviewEnded
                End If
                _pane.Document = TryCast(value, PrintDocument)
                _thumbs.Items.Clear()
                If _pane.Document IsNot Nothing Then
                    AddHandler _pane.Document.BeginPrint, AddressOf PreviewBegun
                    AddHandler _pane.Document.PrintPage, AddressOf PagePrinted
                    AddHandler _pane.Document.EndPrint, AddressOf PreviewEnded
                End If
                _pane.RaisePreviewAction(C1PreviewActionFlags.Reflow)
            End Set
        End Property

        Private _pageCount As Integer

        Private Sub PreviewBegun(sender As Object, e As PrintEventArgs)
            _pageCount = 0
        End Sub

        Private Sub PagePrinted(sender As Object, e As PrintPageEventArgs)
            _pageCount += 1
        End Sub

        Private _pagesPrinted As Boolean

        Private Sub PreviewEnded(sender As Object, e As PrintEventArgs)
            If DirectCast(sender, PrintDocument).PrintController.IsPreview Then _pagesPrinted = True
        End Sub

        ''' <summary>Once the pane has printed the document into its pages, lists them in the side panel.</summary>
        Private Sub ListPages(sender As Object, e As EventArgs)
            If Not _pagesPrinted Then Return
            _pagesPrinted = False
            _thumbs.Items.Clear()
            For i = 1 To _pageCount
                _thumbs.Items.Add("Page " & i)
            Next
            _toolBars.Navigation.LblOfPages.Text = "of " & _pageCount
        End Sub

        Public Property AvailablePreviewActions As C1PreviewActionFlags
            Get
                Return _available
            End Get
            Set(value As C1PreviewActionFlags)
                _available = value
                Dim f = _toolBars.File
                Dim n = _toolBars.Navigation
                Dim p = _toolBars.Page
                f.Open.Enabled = Has(C1PreviewActionFlags.FileOpen)
                f.Save.Enabled = Has(C1PreviewActionFlags.FileSave)
                f.Print.Enabled = Has(C1PreviewActionFlags.Print)
                f.PageSetup.Enabled = Has(C1PreviewActionFlags.PageSetup)
                f.Reflow.Enabled = Has(C1PreviewActionFlags.Reflow)
                n.GoFirst.Enabled = Has(C1PreviewActionFlags.GoFirst)
                n.GoPrev.Enabled = Has(C1PreviewActionFlags.GoPrev)
                n.GoNext.Enabled = Has(C1PreviewActionFlags.GoNext)
                n.GoLast.Enabled = Has(C1PreviewActionFlags.GoLast)
                n.PageNo.Enabled = Has(C1PreviewActionFlags.GoPage)
                n.HistoryNext.Enabled = Has(C1PreviewActionFlags.HistoryNext)
                n.HistoryPrev.Enabled = Has(C1PreviewActionFlags.HistoryPrev)
                p.Single.Enabled = Has(C1PreviewActionFlags.PageSingle)
                p.Continuous.Enabled = Has(C1PreviewActionFlags.PageContinuous)
                p.Facing.Enabled = Has(C1PreviewActionFlags.PageFacing)
                p.FacingContinuous.Enabled = Has(C1PreviewActionFlags.PageFacingContinuous)
            End Set
        End Property

        Private Function Has(flag As C1PreviewActionFlags) As Boolean
            Return (_available And flag) = flag
        End Function

        ''' <summary>
        ''' Nothing in this stub reads ImageSet, so the tool bars keep their text captions whatever
        ''' it is set to. In the ComponentOne control, this value picks the icon set that the tool
        ''' bar buttons are drawn with.
        ''' </summary>
        Public Property ImageSet As ImageSetEnum = ImageSetEnum.Classic

        Public Property OutlineViewCaption As String
            Get
                Return _side.TabPages(_side.TabPages.Count - 1).Text
            End Get
            Set(value As String)
                If _side.TabPages.Count > 1 Then _side.TabPages(1).Text = If(String.IsNullOrEmpty(value), "Outline", value)
            End Set
        End Property

        Private _history As New List(Of Integer)
        Private _historyPos As Integer = -1

        Private Sub GoToPage(page As Integer)
            _pane.StartPage = Math.Max(0, page)
            If _historyPos < _history.Count - 1 Then _history.RemoveRange(_historyPos + 1, _history.Count - _historyPos - 1)
            _history.Add(_pane.StartPage)
            _historyPos = _history.Count - 1
        End Sub

        Private Sub Act(item As ToolStripItem, flag As C1PreviewActionFlags, action As Action)
            AddHandler item.Click,
                Sub(s, e)
                    _pane.RaiseUserAction(flag)
                    action()
                End Sub
        End Sub

        Private Sub WireToolBars()
            Dim f = _toolBars.File
            Act(f.Print, C1PreviewActionFlags.Print,
                Sub()
                    Dim doc = _pane.Document
                    If doc Is Nothing Then Return
                    Using dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                        If dlg.ShowDialog(FindForm()) = DialogResult.OK Then
                            ' The pane leaves its preview controller on the document, and printing into that one would
                            ' also dispose the page pictures the pane paints: the print goes to the printer.
                            Global.C1.C1Preview.Export.DocumentPrinting.PrintThrough(doc, New PrintControllerWithStatusDialog(New StandardPrintController))
                        End If
                    End Using
                End Sub)
            Act(f.PageSetup, C1PreviewActionFlags.PageSetup,
                Sub()
                    Dim doc = _pane.Document
                    If doc Is Nothing Then Return
                    Using dlg As New PageSetupDialog With {.Document = doc}
                        If dlg.ShowDialog(FindForm()) = DialogResult.OK Then Reflow()
                    End Using
                End Sub)
            Act(f.Reflow, C1PreviewActionFlags.Reflow, AddressOf Reflow)
            ' Save offers only PDF and a JPEG picture of the page shown, and it never reads the
            ' pane's ExportOptions. The ComponentOne control's Save lists the export formats those
            ' options describe, such as RTF and Excel as well as PDF.
            Act(f.Save, C1PreviewActionFlags.FileSave,
                Sub()
                    Dim doc = _pane.Document
                    If doc Is Nothing Then Return
                    ' The save window starts in the current folder.
                    Using dlg As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf|JPEG (*.jpg)|*.jpg", .DefaultExt = "pdf", .InitialDirectory = Environment.CurrentDirectory}
                        If dlg.ShowDialog(FindForm()) <> DialogResult.OK Then Return
                        If dlg.FilterIndex = 2 Then
                            SavePagePicture(doc, dlg.FileName)
                        Else
                            ' The file name is chosen above, and no PDF viewer is opened after.
                            Dim pdf As New Global.C1.C1Preview.Export.PdfExporter With {.Document = doc, .ShowOptions = False, .Preview = False}
                            pdf.Export(dlg.FileName)
                        End If
                    End Using
                End Sub)
            ' Open only shows a message in this stub. In the ComponentOne control, Open lets the
            ' user load a saved preview document from a file.
            Act(f.Open, C1PreviewActionFlags.FileOpen,
                Sub()
                    MessageBox.Show(FindForm(), "This preview shows the document it was given; it opens no files.", Text)
                End Sub)
            Dim n = _toolBars.Navigation
            Act(n.GoFirst, C1PreviewActionFlags.GoFirst, Sub() GoToPage(0))
            Act(n.GoPrev, C1PreviewActionFlags.GoPrev, Sub() GoToPage(_pane.StartPage - 1))
            Act(n.GoNext, C1PreviewActionFlags.GoNext, Sub() GoToPage(_pane.StartPage + 1))
            Act(n.GoLast, C1PreviewActionFlags.GoLast, Sub() GoToPage(Integer.MaxValue \ 2))
            Act(n.HistoryPrev, C1PreviewActionFlags.HistoryPrev,
                Sub()
                    If _historyPos > 0 Then
                        _historyPos -= 1
                        _pane.StartPage = _history(_historyPos)
                    End If
                End Sub)
            Act(n.HistoryNext, C1PreviewActionFlags.HistoryNext,
                Sub()
                    If _historyPos < _history.Count - 1 Then
                        _historyPos += 1
                        _pane.StartPage = _history(_historyPos)
                    End If
                End Sub)
            AddHandler n.PageNo.KeyDown,
                Sub(s, e)
                    Dim page As Integer
                    If e.KeyCode = Keys.Enter AndAlso Integer.TryParse(n.PageNo.Text, page) Then GoToPage(page - 1)
                End Sub
            Dim p = _toolBars.Page
            Act(p.Single, C1PreviewActionFlags.PageSingle, Sub() SetPageLayout(1, 1, p.Single))
            Act(p.Continuous, C1PreviewActionFlags.PageContinuous, Sub() SetPageLayout(1, 2, p.Continuous))
            Act(p.Facing, C1PreviewActionFlags.PageFacing, Sub() SetPageLayout(2, 1, p.Facing))
            Act(p.FacingContinuous, C1PreviewActionFlags.PageFacingContinuous, Sub() SetPageLayout(2, 2, p.FacingContinuous))
            Dim z = _toolBars.Zoom
            AddHandler z.ZoomIn.Click, Sub(s, e) SetZoom(_pane.ZoomFactor * 1.25)
            AddHandler z.ZoomOut.Click, Sub(s, e) SetZoom(_pane.ZoomFactor / 1.25)
            AddHandler z.ZoomInTool.Click, Sub(s, e) SetZoom(_pane.ZoomFactor * 1.25)
            AddHandler z.ZoomOutTool.Click, Sub(s, e) SetZoom(_pane.ZoomFactor / 1.25)
            AddHandler z.DropZoomFactor.DropDownItemClicked, Sub(s, e) SetZoomText(e.ClickedItem.Text)
            AddHandler z.ZoomFactor.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then SetZoomText(z.ZoomFactor.Text)
            Dim t = _toolBars.Text
            ' Find only shows or hides an empty panel, and Hand and Select Text only move the
            ' check mark, so this stub neither searches nor selects text. The ComponentOne control
            ' searches the document's text in that panel and lets the user select text on the
            ' page.
            AddHandler t.Find.Click, Sub(s, e) _search.Visible = Not _search.Visible
            AddHandler t.Hand.Click, Sub(s, e) SetTool(t.Hand, t.SelectText)
            AddHandler t.SelectText.Click, Sub(s, e) SetTool(t.SelectText, t.Hand)
        End Sub

        ''' <summary>Writes the page the pane shows as a JPEG picture, printed as the pane prints its pages.</summary>
        Private Sub SavePagePicture(doc As PrintDocument, fileName As String)
            Dim pages As New PreviewPrintController
            Global.C1.C1Preview.Export.DocumentPrinting.PrintThrough(doc, pages)
            Dim infos = pages.GetPreviewPageInfo()
            If infos.Length = 0 Then Return
            infos(Math.Min(_pane.StartPage, infos.Length - 1)).Image.Save(fileName, Imaging.ImageFormat.Jpeg)
        End Sub

        Private Sub SetTool(active As ToolStripButton, other As ToolStripButton)
            active.Checked = True
            other.Checked = False
        End Sub

        Private Sub SetPageLayout(cols As Integer, rows As Integer, active As ToolStripButton)
            _pane.Columns = cols
            _pane.Rows = rows
            For Each b In {_toolBars.Page.Single, _toolBars.Page.Continuous, _toolBars.Page.Facing, _toolBars.Page.FacingContinuous}
                b.Checked = b Is active
            Next
        End Sub

        Private Sub SetZoomText(text As String)
            Dim v As Double
            If Double.TryParse(text.Replace("%", "").Trim(), v) AndAlso v > 0 Then SetZoom(v / 100)
        End Sub

        Private Sub SetZoom(factor As Double)
            _pane.ZoomFactor = factor
            _toolBars.Zoom.ZoomFactor.Text = CInt(_pane.ZoomFactor * 100) & "%"
        End Sub

        ''' <summary>Prints the document again into the preview and lists its pages.</summary>
        Private Sub Reflow()
            _pane.InvalidatePreview()
            _pane.RaisePreviewAction(C1PreviewActionFlags.Reflow)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace C1.C1Preview.Export

    ''' <summary>Prints a document through a controller of its own, leaving the document's controller as it was.</summary>
    Friend Module DocumentPrinting
        Friend Sub PrintThrough(doc As PrintDocument, controller As PrintController)
            Dim previousController = doc.PrintController
            Try
                doc.PrintController = controller
                doc.Print()
            Finally
                doc.PrintController = previousController
            End Try
        End Sub
    End Module

    ''' <summary>Writes the pages of a PrintDocument to a PDF file, each page as a picture.</summary>
    Public Class PdfExporter
        Public Property Document As Object
        Public Property ShowOptions As Boolean = True
        ''' <summary>
        ''' EmbedTrueTypeFonts is never read. Export prints each page into a JPEG picture, so the
        ''' PDF holds no fonts and no searchable text, unlike ComponentOne's exporter, which writes
        ''' the page's text and graphics themselves.
        ''' </summary>
        Public Property EmbedTrueTypeFonts As Boolean = True
        Public Property UseCompression As Boolean = True
        ''' <summary>Opens the file in its viewer once written.</summary>
        Public Property Preview As Boolean = True

        Public Sub Export(fileName As String)
            Dim doc = TryCast(Document, PrintDocument)
            If doc Is Nothing Then Throw New InvalidOperationException("PdfExporter needs a PrintDocument to export.")
            If ShowOptions Then
                Using dlg As New SaveFileDialog With {.FileName = fileName, .Filter = "PDF (*.pdf)|*.pdf", .DefaultExt = "pdf"}
                    If dlg.ShowDialog() <> DialogResult.OK Then Return
                    fileName = dlg.FileName
                End Using
            End If
            ' Print the document into page pictures.
            Const dpi As Integer = 150
            Dim controller As New PagePictureController(dpi)
            PrintThrough(doc, controller)
            Dim images As New List(Of Tuple(Of Byte(), Integer, Integer, Double, Double))
            For Each p In controller.Pages
                Dim bmp = p.Item1
                Using ms As New IO.MemoryStream
                    Dim enc = Imaging.ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = Imaging.ImageFormat.Jpeg.Guid)
                    Dim prms As New Imaging.EncoderParameters(1)
                    prms.Param(0) = New Imaging.EncoderParameter(Imaging.Encoder.Quality, If(UseCompression, 85L, 100L))
                    bmp.Save(ms, enc, prms)
                    images.Add(Tuple.Create(ms.ToArray(), bmp.Width, bmp.Height, p.Item2.Width * 0.72, p.Item2.Height * 0.72))
                End Using
                bmp.Dispose()
            Next
            WritePdf(fileName, images)
            If Preview Then Process.Start(New ProcessStartInfo(fileName) With {.UseShellExecute = True})
        End Sub

        ''' <summary>Collects each printed page as a white bitmap the document draws on (sizes in hundredths of an inch).</summary>
        Private Class PagePictureController
            Inherits PrintController
            Private ReadOnly _dpi As Integer
            Private _graphics As Graphics
            Friend ReadOnly Pages As New List(Of Tuple(Of Bitmap, Size))

            Friend Sub New(dpi As Integer)
                _dpi = dpi
            End Sub

            Public Overrides Function OnStartPage(document As PrintDocument, e As PrintPageEventArgs) As Graphics
                Dim size = e.PageBounds.Size
                Dim bmp As New Bitmap(Math.Max(1, CInt(size.Width / 100.0 * _dpi)), Math.Max(1, CInt(size.Height / 100.0 * _dpi)))
                bmp.SetResolution(_dpi, _dpi)
                Pages.Add(Tuple.Create(bmp, size))
                _graphics = Graphics.FromImage(bmp)
                _graphics.Clear(Color.White)
                ' The document draws in hundredths of an inch, as on a printer.
                _graphics.PageUnit = GraphicsUnit.Pixel
                _graphics.ScaleTransform(_dpi / 100.0F, _dpi / 100.0F)
                Return _graphics
            End Function

            Public Overrides Sub OnEndPage(document As PrintDocument, e As PrintPageEventArgs)
                _graphics.Dispose()
                _graphics = Nothing
                MyBase.OnEndPage(document, e)
            End Sub
        End Class

        ''' <summary>A PDF with one JPEG picture filling each page.</summary>
        Private Shared Sub WritePdf(fileName As String, images As List(Of Tuple(Of Byte(), Integer, Integer, Double, Double)))
            Dim inv = Globalization.CultureInfo.InvariantCulture
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                Dim offsets As New List(Of Long)
                Dim write = Sub(s As String)
                                Dim b = Text.Encoding.ASCII.GetBytes(s)
                                fs.Write(b, 0, b.Length)
                            End Sub
                write("%PDF-1.4" & vbLf)
                Dim n = images.Count
                ' Objects: 1 catalog, 2 pages, then per page: page, contents, image.
                offsets.Add(fs.Position)
                write("1 0 obj << /Type /Catalog /Pages 2 0 R >> endobj" & vbLf)
                offsets.Add(fs.Position)
                Dim kids = String.Join(" ", Enumerable.Range(0, n).Select(Function(i) (3 + i * 3) & " 0 R"))
                write("2 0 obj << /Type /Pages /Kids [" & kids & "] /Count " & n & " >> endobj" & vbLf)
                For i = 0 To n - 1
                    Dim img = images(i)
                    Dim pageObj = 3 + i * 3
                    Dim pw = img.Item4.ToString("0.##", inv)
                    Dim ph = img.Item5.ToString("0.##", inv)
                    offsets.Add(fs.Position)
                    write(pageObj & " 0 obj << /Type /Page /Parent 2 0 R /MediaBox [0 0 " & pw & " " & ph & "] /Contents " & (pageObj + 1) & " 0 R /Resources << /XObject << /Im" & i & " " & (pageObj + 2) & " 0 R >> >> >> endobj" & vbLf)
                    Dim content = "q " & pw & " 0 0 " & ph & " 0 0 cm /Im" & i & " Do Q"
                    offsets.Add(fs.Position)
                    write((pageObj + 1) & " 0 obj << /Length " & content.Length & " >> stream" & vbLf & content & vbLf & "endstream endobj" & vbLf)
                    offsets.Add(fs.Position)
                    write((pageObj + 2) & " 0 obj << /Type /XObject /Subtype /Image /Width " & img.Item2 & " /Height " & img.Item3 & " /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /DCTDecode /Length " & img.Item1.Length & " >> stream" & vbLf)
                    fs.Write(img.Item1, 0, img.Item1.Length)
                    write(vbLf & "endstream endobj" & vbLf)
                Next
                Dim xref = fs.Position
                write("xref" & vbLf & "0 " & (offsets.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    write(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                write("trailer << /Size " & (offsets.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub
    End Class

End Namespace
