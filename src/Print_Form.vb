' Shows the shared printer document in a C1 print preview control and lets the user change
' orientation, margins, print scale, pages across and down, the page limit and selected-only
' printing; each change ends by clicking the preview's Reflow button so the pages are rendered
' again. Load arranges the toolbars, seeds the scaling trackbar and orientation buttons from the
' diagram and printer settings, and wires the drop-down and preview events. Shown then binds the
' printer document to the preview and, when the page configuration holds a file name, exports a
' PDF and closes. FormClosing writes the final margins, orientation and paper kind back into the
' diagram's page configuration.
#Region "Header..."
Imports System.Drawing.Printing
Imports C1.Win.C1Preview
Imports C1.C1Preview.Export
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.IO
#End Region

Partial Friend Class Print_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backing store for PrimaryWindow.
    ''' </summary>
    Private mvarPrimaryWindow As Integer
    Private mvarCenterHorizontal As Boolean
    Private mvarCenterVertical As Boolean
    Private mvarPages As Integer
    Private mvarFitToPage As Boolean
    Private mvarPreview As Boolean
    Private mvarPageBorderPenWidth As Integer
    Private mvarTableBorderPenWidth As Integer
    Private mvarTablePenWidth As Integer
    Public ContentTitle As String
    Public Monochrome As Boolean
    Public PrintSelectedObjects As Boolean
    Public PrintHiddenObjects As Boolean
    Public PrintBackgroundPicture As Boolean
    Public PrintGrid As Boolean

    ''' <summary>
    ''' The diagram being printed; Load, Shown, FormClosing and nearly every handler dereference it,
    ''' so it must be assigned before the form is shown.
    ''' </summary>
    Friend Property Diagram As AFTDiagram
    Private mvarSendTo As SendToEnum

    Public Enum BoxPositionEnum
        None
        Top
        Bottom
    End Enum

    Public Enum LineCountEnum
        None
        SingleLine
        DoubleLine
    End Enum


    Public ExportFileName As String
    Private prevMSg As String

    Public Property BoxPosition() As String = "Title Bottom"

    Public Property SendTo() As SendToEnum = SendToEnum.SendToPDF

    Public Property PrimaryWindow() As Integer
        Get
            Return mvarPrimaryWindow
        End Get
        Set(ByVal value As Integer)
            mvarPrimaryWindow = value
        End Set
    End Property

    Public Property LineCount() As LineCountEnum = LineCountEnum.SingleLine
    Public Property LineDashStyle() As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
    Public Property LineColor() As Color = Color.Black

    Private Sub BTN_Close_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ''' <summary>
    ''' The printer document's default settings are copied back so the diagram keeps what the user
    ''' chose here; margins are in hundredths of an inch, and the paper size is stored by RawKind.
    ''' </summary>
    Private Sub PrinterForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Dim sender2 As PrintDocument = Printer_Mod.PrinterDoc
        Diagram.AFTPageConfiguration.marginBottom = sender2.DefaultPageSettings.Margins.Bottom
        Diagram.AFTPageConfiguration.marginLeft = sender2.DefaultPageSettings.Margins.Left
        Diagram.AFTPageConfiguration.marginRight = sender2.DefaultPageSettings.Margins.Right
        Diagram.AFTPageConfiguration.marginTop = sender2.DefaultPageSettings.Margins.Top
        Diagram.AFTPageConfiguration.Landscape = sender2.DefaultPageSettings.Landscape
        Diagram.AFTPageConfiguration.PaperKind = sender2.DefaultPageSettings.PaperSize.RawKind

        ' A zero scaling is stored as 1, so the next Load never seeds the trackbar with zero.
        If Diagram.AFTPageConfiguration.Scaling = 0 Then Diagram.AFTPageConfiguration.Scaling = 1

    End Sub
    Private Sub PrinterForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load

        SetFonts(Me)

        Dim boundBox As RectangleF = Diagram.Document.ComputeBounds()

        Me.Text = AFTAppName & " Print Preview"
        Me.Icon = FORMMDI.Icon

        Me.C1PrintPreviewControl1.Dock = DockStyle.Fill
        Me.C1PrintPreviewControl1.BringToFront()

        Dim sender As PrintDocument = Printer_Mod.PrinterDoc

        Me.C1PrintPreviewControl1.PreviewPane.BringToFront()

        ' Removes the second tab page of each tab control in the preview's content panel; when a
        ' tab control has fewer than two pages the exception is swallowed and it is left as it is.
        For Each ctl As Control In Me.C1PrintPreviewControl1.ContentPanel.Controls

            If TypeOf (ctl) Is System.Windows.Forms.TabControl Then

                Dim tabControl As TabControl = ctl
                Try
                    tabControl.TabPages.Remove(tabControl.TabPages(1))
                Catch ex As Exception

                End Try


            End If

        Next

        ' The toolbars are placed side by side at fixed offsets, and the Open, Zoom and Text tools
        ' are hidden.
        C1PrintPreviewControl1.ToolBars.File.ToolStrip.Location = New Point(0, 0)
        C1PrintPreviewControl1.ToolBars.File.Open.Visible = False

        C1PrintPreviewControl1.ToolBars.Navigation.ToolStrip.Location = New Point(100, 0)
        C1PrintPreviewControl1.ToolBars.Page.ToolStrip.Location = New Point(200, 0)
        C1PrintPreviewControl1.ToolBars.Zoom.ToolStrip.Location = New Point(300, 0)
        C1PrintPreviewControl1.ToolBars.Zoom.ToolStrip.Visible = False
        C1PrintPreviewControl1.ToolBars.Text.ToolStrip.Location = New Point(400, 0)
        C1PrintPreviewControl1.ToolBars.Text.ToolStrip.Visible = False

        Me.WindowState = FormWindowState.Maximized
        ' Set before the trackbar is seeded, so handlers that check this flag stop returning early
        ' from here on.
        loaded = True
        Try
            ' The TrackBar Value setter rejects out-of-range values, so values above Maximum are
            ' clamped; anything else out of range (such as below Minimum) is absorbed by the Try,
            ' which leaves the trackbar unchanged and skips the label update.
            If Diagram.AFTPageConfiguration.Scaling > tbScaleing.Maximum Then
                tbScaleing.Value = tbScaleing.Maximum
            Else
                tbScaleing.Value = Diagram.AFTPageConfiguration.Scaling
            End If
            SetFitToPageText()

        Catch ex As Exception

        End Try

        ' The two orientation buttons are kept mutually exclusive, mirroring the printer's default
        ' orientation.
        If sender.DefaultPageSettings.Landscape Then
            tsb_Landscape.Checked = True
            tsb_Portrait.Checked = False
        Else
            tsb_Landscape.Checked = False
            tsb_Portrait.Checked = True
        End If

        AddHandler Me.C1PrintPreviewControl1.PreviewPane.UserAction, New UserActionEventHandler(AddressOf Me.UserAction)
        AddHandler Me.C1PrintPreviewControl1.PreviewPane.PreviewAction, New DocumentActionEventHandler(AddressOf Me.PreviewAction)
        ' Every page the printer document prints passes through QueryPageSettings, which caps the
        ' margins.
        AddHandler Printer_Mod.PrinterDoc.QueryPageSettings, New QueryPageSettingsEventHandler(AddressOf QueryPageSettings)

        ' Each scale drop-down item carries its layout in Tag, which mScaleclick reads; the Max
        ' Pages items below do the same for mMaxPageclick.
        For Each mi As System.Windows.Forms.ToolStripItem In Me.cmdDDScale.DropDownItems
            AddHandler mi.Click, AddressOf mScaleclick
        Next
        AddHandler btSelectedOnly.Click, AddressOf SelectedOnlyClick

        For Each mi As System.Windows.Forms.ToolStripItem In Me.ddMax.DropDownItems
            AddHandler mi.Click, AddressOf mMaxPageclick
        Next

        ' A jpg export is fitted to a single page; any other export type without a file name only
        ' shows a hint about the Save File icon.
        If Diagram.AFTPageConfiguration.ExportAs = ExportEnum.none Then
        Else
            If Diagram.AFTPageConfiguration.ExportAs = ExportEnum.jpg Then
                Me.FitToPages(1, 1)
            Else
                If Diagram.AFTPageConfiguration.Filename = "" Then
                    MsgBox("You can save your document to PDF and other file formats.  Click the ""Save File"" Icon to choose your file name and document format.", , AFTAppName)
                End If
            End If
        End If

        Dim bshowToolbar As Boolean = False
        ' While a CurveFit or QuickGraph form is open, the diagram-only options (selected-only and
        ' page limit) are hidden; otherwise the visible tools depend on the active primary window.
        For Each f As Form In My.Application.OpenForms
            If TypeOf f Is CurveFit_Form Or TypeOf f Is QuickGraph_Form Then
                bshowToolbar = True
            End If
        Next
        If bshowToolbar Then
            btSelectedOnly.Visible = False
            ddMax.Visible = False
        Else
            Select Case FORMMDI.PrimaryWindowActive

                ' Data, output and graph results windows get no scaling tools at all.
                Case PrimaryWindowEnum.MODEL_DATA_WINDOW, PrimaryWindowEnum.OUTPUT_WINDOW, PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                    tbScaleDefault.Visible = False
                    tbScaleing.Visible = False
                    cmdDDScale.Visible = False
                    btSelectedOnly.Visible = False
                Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                    btSelectedOnly.Visible = False
                    ddMax.Visible = False
                Case PrimaryWindowEnum.WORKSPACE_WINDOW
                    ddMax.Visible = False

                    'lock view to workspace window unless objects are selected
                    If FORMWorkspace.DiagramWS.Selection.Count > 0 Then
                    Else
                        ' Selected-only printing stays disabled unless the workspace has a
                        ' selection when the form loads.
                        btSelectedOnly.Enabled = False
                    End If
                Case PrimaryWindowEnum.SIZING_WINDOW
                    ddMax.Visible = False
                    btSelectedOnly.Visible = False
            End Select
        End If

        Dim bshowReportOptions As Boolean = True
        For Each f As Form In My.Application.OpenForms
            If TypeOf f Is CurveFit_Form Or TypeOf f Is QuickGraph_Form Then
                bshowReportOptions = False
            End If
        Next
        ' The same open-form test drives a second switch: for curve fit and quick graph output the
        ' options button is hidden, margins become 50 (half an inch), the title box and line are
        ' removed and the content is fitted to one page.
        If bshowReportOptions Then

        Else
            btSelectedOnly.Visible = False
            ts_opt.Visible = False

            With Printer_Mod.PrinterDoc.DefaultPageSettings
                .Margins = New Printing.Margins(50, 50, 50, 50)
            End With

            Diagram.AFTPageConfiguration.BoxPosition = BoxPositionEnum.None
            Diagram.AFTPageConfiguration.LineCount = LineCountEnum.None

            System.Windows.Forms.Application.DoEvents()


            FitToPages(1, 1)
            FitToPages(1, 1)
        End If


    End Sub
    ''' <summary>
    ''' A numeric Tag sets the page limit, so Tag "4" gives AFTMaxPrintPages = 4 and the caption
    ''' "Max Pages: 4"; any other Tag stores -1 with the caption "Max Pages: None". Only the clicked
    ''' item stays checked.
    ''' </summary>
    Public Sub mMaxPageclick(ByVal o As System.Object, ByVal e As EventArgs)

        Dim v1 As String = CType(o, System.Windows.Forms.ToolStripItem).Tag

        For Each m As System.Windows.Forms.ToolStripMenuItem In ddMax.DropDownItems
            m.Checked = False
        Next

        CType(o, System.Windows.Forms.ToolStripMenuItem).Checked = True
        If IsNumeric(v1) Then
            Diagram.AFTMaxPrintPages = CInt(v1)
            ddMax.Text = "Max Pages: " & v1
        Else
            Diagram.AFTMaxPrintPages = -1
            ddMax.Text = "Max Pages: None"
        End If

        Me.C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()


    End Sub
    ''' <summary>
    ''' change the scale or the page layout
    ''' </summary>
    ''' <param name="o"></param>
    ''' <param name="e"></param>

    Public Sub mScaleclick(ByVal o As System.Object, ByVal e As EventArgs)


        ' The Tag is handed to the string overload of FitToPages, so "2,1" fits two pages across
        ' and one down, while a Tag without a comma opens the column and row selector.
        Dim v1 As String = CType(o, System.Windows.Forms.ToolStripItem).Tag
        FitToPages(v1)
    End Sub
    ''' <summary>
    ''' Only pipes, junctions and labels are touched; when the button is checked each of them is
    ''' visible and printable only if its model object is selected, and when unchecked all of them
    ''' are shown again.
    ''' </summary>
    Public Sub SelectedOnlyClick(ByVal o As System.Object, ByVal e As EventArgs)

        Dim GoObj As Northwoods.Go.GoObject

        For Each GoObj In Diagram.Document
            If (TypeOf GoObj Is AFTView_Pipe) Or (TypeOf GoObj Is AFTView_Junction) Or (TypeOf GoObj Is AFTDiagramLabel) Then

                Dim bItemSelected As Boolean = False
                If TypeOf GoObj Is AFTView_Pipe Then
                    bItemSelected = DirectCast(GoObj, AFTView_Pipe).AFTPipe.Selected
                End If

                If TypeOf GoObj Is AFTView_Junction Then
                    bItemSelected = DirectCast(GoObj, AFTView_Junction).AFTJunction.Selected
                End If

                If TypeOf GoObj Is AFTDiagramLabel Then
                    Try
                        ' A label follows the selection of its parent junction; if that lookup
                        ' throws, the label counts as unselected.
                        bItemSelected = DirectCast(GoObj, AFTDiagramLabel).ParentObj.AFTJunction.Selected
                    Catch ex As Exception

                    End Try
                End If

                If btSelectedOnly.Checked Then
                    If bItemSelected Then
                        GoObj.Visible = True
                        GoObj.Printable = True
                    Else
                        GoObj.Visible = False
                        GoObj.Printable = False
                    End If
                Else
                    GoObj.Visible = True
                    GoObj.Printable = True
                End If


            End If
        Next

        If btSelectedOnly.Checked Then
            btSelectedOnly.Image = My.Resources.iconCheckboxYes
        Else
            btSelectedOnly.Image = My.Resources.iconCheckboxNo
        End If

        ' Views are invalidated and the preview reflowed, so hidden objects also drop out of the
        ' printed pages.
        Diagram.Document.InvalidateViews()

        Me.C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()


    End Sub

    ''' <summary>
    ''' Builds the label from the diagram's current print scale, not the trackbar, so a PrintScale
    ''' of 0.75 reads "Fit to Page (75%)".
    ''' </summary>
    Public Sub SetFitToPageText()
        If Diagram Is Nothing Then
            tbScaleDefault.Text = "Fit to Page"
        Else
            tbScaleDefault.Text = "Fit to Page (" & Format(Diagram.PrintScale * 100, "###") & "%)"
        End If
    End Sub

    Public Sub UserAction(ByVal o As System.Object, ByVal e As C1.Win.C1Preview.UserActionEventArgs)

    End Sub
    Public Sub PreviewAction(ByVal o As System.Object, ByVal e As C1.Win.C1Preview.DocumentActionEventArgs)


    End Sub

    ''' <summary>
    ''' Caps the margins of each page as it is queried, at 300 (3 inches) left and right and 400 (4
    ''' inches) top and bottom; a left margin of 350 becomes 300, and smaller margins are kept.
    ''' </summary>
    Public Sub QueryPageSettings(ByVal o As System.Object, ByVal e As QueryPageSettingsEventArgs)

        'control the margins
        'allow more space for printing so labels fit on one page
        If e.PageSettings.Margins.Left > 300 Then
            e.PageSettings.Margins.Left = 300
        End If

        If e.PageSettings.Margins.Right > 300 Then
            e.PageSettings.Margins.Right = 300
        End If

        If e.PageSettings.Margins.Top > 400 Then
            e.PageSettings.Margins.Top = 400
        End If
        If e.PageSettings.Margins.Bottom > 400 Then
            e.PageSettings.Margins.Bottom = 400
        End If


    End Sub


  
    Public Property BoxSize As Integer = 100
    Private CurrentZoomFactor As Single = 1
    ''' <summary>
    ''' Zero-based combo indices of the last column and row choice in the selector; the default of 3
    ''' preselects the fourth entry.
    ''' </summary>
    Private LastRows As Integer = 3
    Private LastCols As Integer = 3
    Private Showed As Boolean = False

    Private Sub ZoomView(ByRef ComboZoom As RENVEVIAComboBox)

        If loaded = False Then Exit Sub

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim dZoom As Single
        Dim CurrentZoomSetting As Single = 360
        Dim lngZoomIndex As Integer
        lngZoomIndex = ComboZoom.SelectedIndex
        Select Case lngZoomIndex
            Case 0

                Dim sText As String = ComboZoom.Text
                Dim bError As Boolean = False
                Dim bhasdecimal As Boolean = False

                ' Only the first combo entry is handled; its text goes through a CSingle overload
                ' that also receives error and decimal flags.
                dZoom = CSingle(sText, bError, bhasdecimal)

        End Select
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub PIC_ButtonImage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


    End Sub

    Private Sub BTN_cmdPage_First_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BTN_cmdPage_Last_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BTN_cmdPage_Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Set to True partway through Load; until then the handlers that test it return at once.
    ''' </summary>
    Private loaded As Boolean

    ''' <summary>
    ''' Both orientation buttons share this handler: the clicked button's Checked state after the
    ''' click picks Landscape on the preview document's default settings, and the other button is
    ''' set to the opposite state. The preview is reflowed even when the document is not a
    ''' PrintDocument.
    ''' </summary>
    Private Sub tsb_pl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_Landscape.Click, tsb_Portrait.Click
        If loaded = False Then Exit Sub
        If TypeOf Me.C1PrintPreviewControl1.Document Is Printing.PrintDocument Then

            Dim pd As Printing.PrintDocument = Me.C1PrintPreviewControl1.Document
            If sender Is Me.tsb_Landscape Then
                If Me.tsb_Landscape.Checked Then
                    Dim DefaultSettings As Printing.PageSettings = pd.DefaultPageSettings
                    DefaultSettings.Landscape = True
                    Me.tsb_Portrait.Checked = False
                Else
                    Dim DefaultSettings As Printing.PageSettings = pd.DefaultPageSettings
                    DefaultSettings.Landscape = False
                    Me.tsb_Portrait.Checked = True
                End If
            Else
                If Me.tsb_Portrait.Checked Then
                    Dim DefaultSettings As Printing.PageSettings = pd.DefaultPageSettings
                    DefaultSettings.Landscape = False
                    Me.tsb_Landscape.Checked = False
                Else
                    Dim DefaultSettings As Printing.PageSettings = pd.DefaultPageSettings
                    DefaultSettings.Landscape = True
                    Me.tsb_Landscape.Checked = True
                End If
            End If
        End If
        Me.C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()

    End Sub


    ''' <summary>
    ''' changing the margins
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ts_opt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_opt.Click

        If loaded = False Then Exit Sub
        Dim printConig As New PrintPageConfig_Form

        ' The dialog edits a clone, so cancelling leaves the diagram's configuration untouched.
        printConig.config = Diagram.AFTPageConfiguration.Clone
        If TypeOf Me.C1PrintPreviewControl1.Document Is Printing.PrintDocument Then

            Dim Pd As PrintDocument = Me.C1PrintPreviewControl1.Document
            ' The paper width is passed to the dialog only in portrait; widths above 1200 are
            ' replaced by 1100, so 1250 becomes 1100.
            If Pd.DefaultPageSettings.Landscape Then
            Else
                printConig.Width = Pd.DefaultPageSettings.PaperSize.Width
            End If

            If printConig.Width > 1200 Then
                printConig.Width = 1100
            End If

            printConig.MarginLeft = Pd.DefaultPageSettings.Margins.Left
            printConig.MarginRight = Pd.DefaultPageSettings.Margins.Right

            printConig.config.marginTop = Pd.DefaultPageSettings.Margins.Top
            printConig.config.marginBottom = Pd.DefaultPageSettings.Margins.Bottom
            printConig.config.marginLeft = Pd.DefaultPageSettings.Margins.Left
            printConig.config.marginRight = Pd.DefaultPageSettings.Margins.Right

            Dim marginTop As Integer
            Dim marginBottom As Integer
            If printConig.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The title box height is first taken out of the margin on the side of the old box
                ' position and clamped at zero, then added back on the side of the new position.
                ' Old Bottom to new Top with top 100, bottom 150 and BoxHeight 100 gives bottom 50
                ' and top 200, so the space moves to the top.
                Select Case Diagram.AFTPageConfiguration.BoxPosition

                    Case BoxPositionEnum.Bottom
                        marginTop = printConig.config.marginTop
                        marginBottom = printConig.config.marginBottom - Diagram.AFTPageConfiguration.BoxHeight
                    Case BoxPositionEnum.Top
                        marginTop = printConig.config.marginTop - Diagram.AFTPageConfiguration.BoxHeight
                        marginBottom = printConig.config.marginBottom
                    Case BoxPositionEnum.None
                        marginTop = printConig.config.marginTop
                        marginBottom = printConig.config.marginBottom
                End Select

                
                If marginBottom < 0 Then marginBottom = 0
                If marginTop < 0 Then marginTop = 0

                ' Replacing the configuration here is why the second Select reads the new box
                ' position while the first read the old one.
                Diagram.AFTPageConfiguration = printConig.config.Clone

                'reset the margins based on the title location
                Select Case Diagram.AFTPageConfiguration.BoxPosition

                    Case BoxPositionEnum.Bottom
                        Diagram.AFTPageConfiguration.marginTop = marginTop
                        Diagram.AFTPageConfiguration.marginBottom = marginBottom + Diagram.AFTPageConfiguration.BoxHeight
                        Pd.DefaultPageSettings.Margins.Top = marginTop
                        Pd.DefaultPageSettings.Margins.Bottom = marginBottom + Diagram.AFTPageConfiguration.BoxHeight
                    Case BoxPositionEnum.Top
                        Diagram.AFTPageConfiguration.marginTop = marginTop + Diagram.AFTPageConfiguration.BoxHeight
                        Diagram.AFTPageConfiguration.marginBottom = marginBottom
                        Pd.DefaultPageSettings.Margins.Top = marginTop + Diagram.AFTPageConfiguration.BoxHeight
                        Pd.DefaultPageSettings.Margins.Bottom = marginBottom
                    Case BoxPositionEnum.None
                        Diagram.AFTPageConfiguration.marginTop = marginTop
                        Diagram.AFTPageConfiguration.marginBottom = marginBottom
                        Pd.DefaultPageSettings.Margins.Top = marginTop
                        Pd.DefaultPageSettings.Margins.Bottom = marginBottom

                End Select
            End If

            ' Runs after both OK and Cancel, so the preview is always rebuilt.
            Me.C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()
        End If

    End Sub

    Private Sub tsbCancel_Click(sender As System.Object, e As System.EventArgs) Handles tsbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub tb_Zoom100_Click(sender As System.Object, e As System.EventArgs) Handles tb_Zoom100.Click

        ' Resets the preview to a zoom factor of 1.0.
        Me.C1PrintPreviewControl1.PreviewPane.ZoomFactor = 100 / 100
        tb_Zoom100.Text = "100%"

    End Sub

    Private Sub tb_ZoomGlobalTrack_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_ZoomGlobalTrack.ValueChanged

        If loaded = False Then Exit Sub
        Try
            ' The trackbar is in percent, so 150 gives a factor of 1.5; the caption is read back
            ' from the pane, so a rejected value shows the factor actually in effect.
            Me.C1PrintPreviewControl1.PreviewPane.ZoomFactor = tb_ZoomGlobalTrack.Value / 100
        Catch ex As Exception

        End Try

        tb_Zoom100.Text = CInt(Me.C1PrintPreviewControl1.PreviewPane.ZoomFactor * 100) & "%"

    End Sub


    ''' <summary>
    ''' applies the scaling factor to the contents
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub tbScaleing_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbScaleing.MouseUp
        ' Scale is applied on mouse release, so a drag reflows the preview only once.
        If loaded = False Then Exit Sub

        Try
            Cursor = Cursors.WaitCursor
            ' Before applying the new value, the current print scale is saved as a percentage in
            ' Scaling: with PrintScale 0.8 and the trackbar at 120, Scaling becomes 80 and
            ' PrintScale 1.2.
            Diagram.AFTPageConfiguration.Scaling = Diagram.PrintScale * 100

            Diagram.PrintScale = tbScaleing.Value / 100
            SetFitToPageText()

            Me.C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()

        Catch ex As Exception

        End Try

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The label follows Diagram.PrintScale, so during a drag it keeps the applied scale until
    ''' MouseUp changes it.
    ''' </summary>
    Private Sub tbScaleing_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbScaleing.ValueChanged
        SetFitToPageText()

    End Sub


    Private Sub tbScaleDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbScaleDefault.Click

        If loaded = False Then Exit Sub
        ' Fit to Page means one page across and one down.
        FitToPages(1, 1)

    End Sub
    Public Sub FitToPages(s As String)
        ' "cols,rows" text is parsed directly, so "2,3" fits two pages across and three down.
        If s.Contains(",") Then
            Dim fields() As String = s.Split(","c)
            FitToPages(CInt(fields(0)), CInt(fields(1)))
        Else
            'open the selector
            Dim PrintPageColRowFORM As New PrintPageColRow_Form

            PrintPageColRowFORM.loadCombos()
            PrintPageColRowFORM.ComboBox1.SelectedIndex = LastCols
            PrintPageColRowFORM.ComboBox2.SelectedIndex = LastRows
            If PrintPageColRowFORM.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen value minus one is kept as the index for next time, so choosing 2
                ' columns stores LastCols = 1; this reopens on the same entry when the combo items
                ' run from 1 in steps of 1.
                LastCols = CInt(PrintPageColRowFORM.ComboBox1.SelectedItem) - 1
                LastRows = CInt(PrintPageColRowFORM.ComboBox2.SelectedItem) - 1
                FitToPages(CInt(PrintPageColRowFORM.ComboBox1.SelectedItem), CInt(PrintPageColRowFORM.ComboBox2.SelectedItem))
            End If

        End If


    End Sub

    ''' <summary>
    ''' The printable area is the page bounds minus the margins, and the scale is the smaller of the
    ''' across and down ratios. A portrait page of 850 by 1100 with margins of 100 gives 650 by 900;
    ''' for a 1300 by 900 diagram on one page, min(650/1300, 900/900) = 0.5.
    ''' </summary>
    Public Sub FitToPages(cols As Integer, Rows As Integer)
        Try
            Cursor = Cursors.WaitCursor
            Dim size As SizeF = Diagram.PrintDocumentSize
            ' When both sides of the document size are 1 or less, the existing PrintScale is kept
            ' and only the reflow and trackbar sync run.
            If size.Width > 1F OrElse size.Height > 1F Then

                Dim bounds As Rectangle = CType(C1PrintPreviewControl1.Document, Printing.PrintDocument).DefaultPageSettings.Bounds
                Dim margins As Printing.Margins = CType(C1PrintPreviewControl1.Document, Printing.PrintDocument).DefaultPageSettings.Margins
                Dim parea As Single = bounds.Width - (margins.Left + margins.Right)
                Dim larea As Single = bounds.Height - (margins.Top + margins.Bottom)
                Dim pscale As Single = Math.Min(((parea * cols) / size.Width), ((larea * Rows) / size.Height))
                Diagram.PrintScale = pscale
            End If
            C1PrintPreviewControl1.ToolBars.File.Reflow.PerformClick()

            ' The trackbar shows the scale as a percentage (0.5 becomes 50), clamped to its
            ' Maximum; any failure is swallowed so that the cursor is still restored.
            If Diagram.PrintScale * 100 > tbScaleing.Maximum Then
                tbScaleing.Value = tbScaleing.Maximum
            Else
                tbScaleing.Value = Diagram.PrintScale * 100
            End If

            SetFitToPageText()
        Catch ex As Exception

        End Try

        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Does the same computation as FitToPages, but with one count for both directions and without
    ''' changing the diagram; it returns 1 for a tiny document and, after an exception, the
    ''' function's default value of 0.
    ''' </summary>
    Function GetScale(doc As PrintDocument, RowsCols As Integer) As Single
        Try
            Dim size As SizeF = Diagram.PrintDocumentSize
            If size.Width > 1F OrElse size.Height > 1F Then
                Dim bounds As Rectangle = doc.DefaultPageSettings.Bounds
                Dim margins As Printing.Margins = doc.DefaultPageSettings.Margins
                Dim parea As Single = bounds.Width - (margins.Left + margins.Right)
                Dim larea As Single = bounds.Height - (margins.Top + margins.Bottom)
                Dim pscale As Single = Math.Min(((parea * RowsCols) / size.Width), ((larea * RowsCols) / size.Height))
                Return pscale
            Else
                Return 1.0F
            End If
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Closes the cancel-printing dialog once its info text is unchanged between two ticks, so it
    ''' goes away about one timer interval after the last new message.
    ''' </summary>
    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        If loaded = False Then Exit Sub

        If PrinterCancel Is Nothing Then
            Exit Sub
        End If

        If PrinterCancel.LBL_Info.Text = prevMSg Then
            PrinterCancel.Close()
            PrinterCancel = Nothing
        Else
            prevMSg = PrinterCancel.LBL_Info.Text
        End If

    End Sub

    ''' <summary>
    ''' The preview is bound to the printer document only here, after Load has run, and the jpg fit
    ''' is repeated once the document is bound.
    ''' </summary>
    Private Sub PrinterForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        AddHandler Printer_Mod.PrinterDoc.EndPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf endPrint)

        Diagram.AFTCancelPrint = False


        SetFitToPageText()

        C1PrintPreviewControl1.Document = Printer_Mod.PrinterDoc


        If Diagram.AFTPageConfiguration.ExportAs = ExportEnum.jpg Then
            FitToPages(1, 1)
        End If

        Try
            ' With a file name set, the document is exported to PDF without the options dialog or
            ' font embedding and the form closes; if the export throws, the error is swallowed and
            ' the preview stays open.
            If Diagram.AFTPageConfiguration.Filename <> "" Then
                Dim doc As PrintDocument = CType(C1PrintPreviewControl1.Document, PrintDocument)
                Dim pdf = New PdfExporter()

                pdf.ShowOptions = False ' don’t show the export options form
                pdf.EmbedTrueTypeFonts = False ' prevent embedding the fonts
                pdf.UseCompression = True ' enable compression to minimize file size
                pdf.Preview = False ' don’t open exported file in Acrobat (if installed)
                pdf.Document = doc ' set report to be exported
                pdf.Export(Diagram.AFTPageConfiguration.Filename)

                Me.Close()
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Runs after each print run of the shared printer document and resets the diagram's print
    ''' counters.
    ''' </summary>
    Public Sub endPrint(o As System.Object, e As Printing.PrintEventArgs)
        Diagram.ResetPrintCounters()
    End Sub

End Class
