' Puts the import wizard into an import mode inside the main window, lets the user pick source
' files, and restores the window when the mode ends. SetForImport(True) hosts this form in the
' renumber tab and locks the other windows, bars and workspace controls. SetForImport(False)
' detaches the form and unlocks them. Load sets up options for the chosen format (PCF, CII, INP or
' GIS), checks whether model objects already exist, enters import mode, and then sizes the form to
' the scenario dock panel. The folder button chooses files, or a folder for GIS, and then calls
' ParseFile; Loadfilesintolist fills the file list from the folder typed in txtFolder.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Imports System.Data.SqlClient

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Allow True enters import mode and False leaves it; the form must be released with False,
    ''' because only that branch removes it from the renumber tab it was added to.
    ''' </summary>
    Public Sub SetForImport(ByVal Allow As Boolean)

        ' The renumber tab is the wizard's host page. Scenario, layers and properties are hidden
        ' only while importing, while the graph list and transient object pages are hidden in both
        ' modes.
        FORMMDIControls.tbRenumber.PageVisible = Allow
        FORMMDIControls.tbScenario.PageVisible = Not Allow
        FORMMDIControls.tbGraphList.PageVisible = False
        FORMMDIControls.tbLayers.PageVisible = Not Allow
        FORMMDIControls.tbTransientObject.PageVisible = False
        FORMMDIControls.tbProperties.PageVisible = Not Allow

        FORMMDIControls.tbOverview.Enabled = Not Allow
        FORMMDIControls.tbChecklist.Enabled = Not Allow

        FORMInput.Enabled = Not Allow
        FORMOutput.Enabled = Not Allow
        FORMGraph.Enabled = Not Allow

        FormGraphTabber.Enabled = Not Allow
        FORMVisual.Enabled = Not Allow

        If Allow Then
            FORMMDIControls.tbRenumber.Text = "Import Piping Layout Wizard"
            ' A Form must have TopLevel set to False before it can be added to another control's
            ' Controls collection, or WinForms throws.
            Me.TopLevel = False
            FORMMDIControls.tbRenumber.Controls.Add(Me)
            Me.BringToFront()
            ' Load sets Me.Text for the format before calling this, so the dock panel caption
            ' shows the format name, e.g. "... (.PCF)".
            FORMMDI.DockLayer.DockPanelScenario.Text = Me.Text
            Me.Dock = DockStyle.Fill
        Else
            FORMMDIControls.tbRenumber.Text = "Renumber"
            FORMMDIControls.tbRenumber.Controls.Remove(Me)
        End If

        Dim C As Control

        For Each C In FORMWorkspace.Controls
            C.Enabled = Not Allow
        Next

        ' The diagram panel and any DevExpress documents host stay enabled in both modes, so the
        ' drawing area remains usable while the wizard runs; every other workspace control follows
        ' Not Allow.
        For Each C In FORMWorkspace.Controls
            If C Is FORMWorkspace.pnlDiagram Or TypeOf C Is DevExpress.XtraBars.Docking2010.DocumentsHost Then
                C.Enabled = True
            Else
                C.Enabled = Not Allow
            End If
        Next


        ' In import mode the SBR bar and its parent are switched back on after the loop, in case
        ' the loop disabled the parent.
        If Allow Then
            FORMWorkspace.SBR.GetBarControl.Parent.Enabled = True
            AFTBarEnable(FORMWorkspace.SBR, True)
        End If

        AFTBarEnable(FORMMDI.ts_Main, Not Allow)
        AFTBarEnable(FORMMDI.tsb_Common, Not Allow)

        ' AllowActivate on the six primary documents stops the user switching to them while
        ' importing and permits it again afterwards.
        If Not Allow Then

            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.True

        Else

            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
            FORMMDI.DockLayer.GetDocument(PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = DevExpress.Utils.DefaultBoolean.False
        End If

    End Sub

    Private Sub PCFTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CommonControls.SetFonts(Me)

        CurrentAppNumber = Common_Mod.GetAppNumber("")

        CommonControls.SetFonts(Me)

        CommonControls.SetFormStyles(Me, 0)

        ' Setting SelectedIndex to -1 afterwards leaves both unit combos blank, so no unit is
        ' preselected.
        LoadUnitsInCombo(Me.CMB_ImportLengthUnits, 0)
        LoadUnitsInCombo(Me.CMB_ImportDiameterUnits, 10)

        Me.CMB_ImportLengthUnits.SelectedIndex = -1
        Me.CMB_ImportDiameterUnits.SelectedIndex = -1

        ' Each format shows only its own options, and every branch sets the options group to 350.
        ' GIS subtracts the upstream/downstream button height because that button is hidden.
        Select Case FormUsage

            Case Is = FormUsageEnum.FormUsageENumPCF

                Me.Text = "Import Piping Layout Wizard - Piping Component File (.PCF)"
                Me.btn_CaesarProperties.Visible = False
                Me.chk_ImportBendsAsPipes.Checked = False
                Me.chkIgnoreFittingLengths.Visible = True
                Me.chkIgnoreFittingLengths.Checked = True
                Me.chkShowText.Visible = False
                Me.BTN_UpstreamDownstream.Visible = True
                Me.GRP_Options.GroupClientHeight = 350

            Case Is = FormUsageEnum.FormUsageENumCNF
                Me.Text = "Import Piping Layout Wizard - CAESAR II Neutral File (.CII)"
                Me.chk_ImportBendsAsPipes.Checked = False
                Me.chkShowText.Visible = True
                Me.chkIgnoreFittingLengths.Visible = True
                Me.chkIgnoreFittingLengths.Checked = True
                Me.chkShowIgnored.Visible = False
                Me.BTN_UpstreamDownstream.Visible = False
                Me.BTN_EditPipeSpecs.Visible = False
                Me.btn_Materials.Left = 10
                Me.GRP_Options.GroupClientHeight = 350
            Case Is = FormUsageEnum.FormUsageENumEPA
                Me.btn_CaesarProperties.Visible = False
                Me.chkShowText.Visible = False
                Me.Text = "Import Piping Layout Wizard - EPA Net File (.INP)"
                Me.chk_ImportBendsAsPipes.Checked = False

                Me.chkShowIgnored.Visible = False
                Me.chkCombinePipes.Visible = False
                Me.chkAutoScale.Checked = False
                Me.chk_ImportBendsAsPipes.Checked = False
                Me.chk_ImportBendsAsPipes.Visible = False

                Me.chkIgnoreFittingLengths.Visible = False
                Me.chkIgnoreFittingLengths.Checked = False
                Me.BTN_UpstreamDownstream.Visible = False
                Me.BTN_EditPipeSpecs.Visible = False
                Me.btn_Materials.Left = 10
                Me.GRP_Options.GroupClientHeight = 350

            Case Is = FormUsageEnum.FormUsageENumGIS
                Me.Text = "Import Piping Layout Wizard - GIS File (.shp)"

                ' For GIS the form's own controls are removed and a borderless GISMainForm fills
                ' it. The GIS form gets a reference back to this form through
                ' ParentTransferPipeLayout.
                Me.Controls.Clear()

                Dim GF As New GISMainForm

                GF.TopLevel = False
                GF.FormBorderStyle = FormBorderStyle.None
                GF.Dock = DockStyle.Fill
                GF.ParentTransferPipeLayout = Me

                Me.Controls.Add(GF)

                GF.Show()
                Me.BTN_UpstreamDownstream.Visible = False
                Me.GRP_Options.GroupClientHeight = 350 - Me.BTN_UpstreamDownstream.Height

        End Select

        ' ObjectsExist becomes True when element 1 of PipeObj is set or, failing that, element 1
        ' of JctObj is set; element 0 is not checked. For example, a PipeObj of length 1 counts as
        ' empty. This code never sets the flag back to False.
        If PipeObj.Length > 1 Then
            If PipeObj(1) Is Nothing Then
            Else
                ObjectsExist = True
            End If
        Else
        End If

        If Not ObjectsExist Then
            If JctObj Is Nothing Then
            Else
                If JctObj.Length > 1 Then
                    If JctObj(1) Is Nothing Then
                    Else
                        ObjectsExist = True
                    End If
                End If
            End If

        End If

        ' Import mode is entered before the grid is set up and the form is shown, so the form is
        ' already parented in the renumber tab when it appears.
        SetForImport(True)

        GrdPCFObjectsSetup()

        Me.pnlAll.Dock = DockStyle.Fill
        Me.Show()
        Location = New Point((Screen.PrimaryScreen.Bounds.Width - Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Height) / 2)

        Me.FolderBrowserDialog1.SelectedPath = Environment.CurrentDirectory

        Me.lstFiles.Visible = False

        If FormUsage = FormUsageEnum.FormUsageENumGIS Then
            If LastGISImportDirectory <> "" Then
                Me.txtFolder.Text = LastGISImportDirectory
            Else
                Me.txtFolder.Text = Environment.CurrentDirectory
            End If

        Else

        End If

        ' The final position and size match the scenario dock panel; PointToScreen(0,0) gives that
        ' panel's top-left corner in screen coordinates.
        Location = FORMMDI.DockLayer.DockPanelScenario.PointToScreen(New Point(0, 0))
        Size = FORMMDI.DockLayer.DockPanelScenario.Size
        ' The height chosen per format above is kept in Tag before SetStatusGroupHeights runs.
        Me.GRP_Options.Tag = Me.GRP_Options.GroupClientHeight
        SetStatusGroupHeights()
    End Sub

    ''' <summary>
    ''' Picks the import source, then always calls ParseFile, whether the dialog was accepted or
    ''' cancelled.
    ''' </summary>
    Private Sub btnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolder.Click

        ' The starting folder is the last one used for this format, or the current directory when
        ' that value is empty.
        Select Case FormUsage
            Case Is = FormUsageEnum.FormUsageENumEPA
                If LastEPAImportDirectory <> "" Then
                    FolderBrowserDialog1.SelectedPath = LastEPAImportDirectory
                Else
                    FolderBrowserDialog1.SelectedPath = Environment.CurrentDirectory
                End If
            Case Is = FormUsageEnum.FormUsageENumPCF
                If LastPCFImportDirectory <> "" Then
                    FolderBrowserDialog1.SelectedPath = LastPCFImportDirectory
                Else
                    FolderBrowserDialog1.SelectedPath = Environment.CurrentDirectory
                End If
            Case Is = FormUsageEnum.FormUsageENumCNF
                If LastCNFImportDirectory <> "" Then
                    FolderBrowserDialog1.SelectedPath = LastCNFImportDirectory
                Else
                    FolderBrowserDialog1.SelectedPath = Environment.CurrentDirectory
                End If
            Case Is = FormUsageEnum.FormUsageENumGIS
                If LastGISImportDirectory <> "" Then
                    FolderBrowserDialog1.SelectedPath = LastGISImportDirectory
                Else
                    FolderBrowserDialog1.SelectedPath = Environment.CurrentDirectory
                End If


        End Select
        ' PCF allows several files at once, while EPA and CII allow one; the Select below sets the
        ' filter for each format.
        If FormUsage <> FormUsageEnum.FormUsageENumGIS Then
            Dim dialog As New OpenFileDialog
            If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                dialog.Multiselect = True
                dialog.Filter = "Piping Component File (*.pcf)|*.pcf"
            Else
                dialog.Multiselect = False
            End If
            Select Case FormUsage
                Case Is = FormUsageEnum.FormUsageENumPCF
                    dialog.Multiselect = True
                    dialog.Filter = "Piping Component File (*.pcf)|*.pcf"
                Case Is = FormUsageEnum.FormUsageENumEPA
                    dialog.Filter = "EPANet Network File (*.inp)|*.inp"
                    dialog.Multiselect = False
                Case Is = FormUsageEnum.FormUsageENumCNF
                    dialog.Filter = "Caesar II Neutral File (*.CII)|*.CII"
                    dialog.Multiselect = False
            End Select

            ' The list is kept when the dialog is cancelled, so ParseFile below runs on the
            ' previous selection.
            If SelectedFiles Is Nothing Then SelectedFiles = New List(Of String)

            If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                txtFolder.Text = ""
                Dim FirstFile As Boolean = True
                ' txtFolder shows the short names joined by ", ", e.g. "a.pcf, b.pcf", while
                ' SelectedFiles receives the full paths of the same files.
                For Each File As String In dialog.SafeFileNames
                    If Not FirstFile Then
                        txtFolder.Text &= ", "
                    End If
                    txtFolder.Text &= File

                    If FirstFile Then FirstFile = False

                Next

                SelectedFiles = dialog.FileNames.ToList

            End If
        Else

            ' Only the GIS branch remembers the chosen folder; the list is reloaded from txtFolder
            ' even when the dialog is cancelled.
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                LastGISImportDirectory = FolderBrowserDialog1.SelectedPath
                Me.txtFolder.Text = FolderBrowserDialog1.SelectedPath
            End If
            Loadfilesintolist(False)
        End If

        ParseFile()

    End Sub

    ''' <summary>
    ''' Rebuilds lstFiles from the folder in txtFolder, keeping files whose extension matches the
    ''' format. SelectDefault chooses whether the first file is selected.
    ''' </summary>
    Public Sub Loadfilesintolist(ByVal SelectDefault As Boolean)
        Me.lstFiles.Items.Clear()
        Dim FilesPCF() As IO.FileInfo
        ' The empty Catch swallows any failure, such as a missing or invalid folder, and leaves
        ' the list empty.
        Try
            Dim di As New IO.DirectoryInfo(Me.txtFolder.Text)

            Select Case FormUsage
                Case Is = FormUsageEnum.FormUsageENumCNF
                    FilesPCF = di.GetFiles("*.cii")
                Case Is = FormUsageEnum.FormUsageENumPCF
                    FilesPCF = di.GetFiles("*.pcf")
                Case Is = FormUsageEnum.FormUsageENumEPA
                    FilesPCF = di.GetFiles("*.inp")
            End Select


            ' The items are FileInfo objects rather than strings, so code reading the selection
            ' gets the full file information.
            For Each File As IO.FileInfo In FilesPCF

                Me.lstFiles.Items.Add(File)

            Next
            ' With SelectDefault True the first file is selected if there is one; otherwise, and
            ' whenever SelectDefault is False, nothing is selected.
            If SelectDefault Then
                If Me.lstFiles.Items.Count > 0 Then
                    Me.lstFiles.SelectedIndex = 0
                Else
                    Me.lstFiles.SelectedIndex = -1
                End If
            Else
                Me.lstFiles.SelectedIndex = -1
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
