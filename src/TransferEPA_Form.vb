' Lets the user pick a file and start an EPANET import, or pick a location for an EPANET export,
' in one small dialog. Callers call Initialize with "Export" or "Import" to choose which buttons,
' title and prompt appear. The read-only path box is filled only by a browse handler, which also
' enables the matching action button. Import opens the chosen file by file number, hands it to
' Import, closes it and then closes the form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class TransferEPA_Form
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form dispose even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.BTN_BrowseImport = New System.Windows.Forms.Button
        Me.Btn_Import = New System.Windows.Forms.Button
        Me.BTN_Export = New System.Windows.Forms.Button
        Me.BTN_BrowseExport = New System.Windows.Forms.Button
        Me.TXT_Path = New System.Windows.Forms.TextBox
        Me.LBL_Info = New System.Windows.Forms.Label
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_Help = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'BTN_BrowseImport
        '
        Me.BTN_BrowseImport.Location = New System.Drawing.Point(323, 43)
        Me.BTN_BrowseImport.Name = "BTN_BrowseImport"
        Me.BTN_BrowseImport.Size = New System.Drawing.Size(34, 20)
        Me.BTN_BrowseImport.TabIndex = 3
        Me.BTN_BrowseImport.Text = "..."
        Me.BTN_BrowseImport.UseVisualStyleBackColor = True
        Me.BTN_BrowseImport.Visible = False
        '
        'Btn_Import
        '
        Me.Btn_Import.Location = New System.Drawing.Point(25, 81)
        Me.Btn_Import.Name = "Btn_Import"
        Me.Btn_Import.Size = New System.Drawing.Size(64, 24)
        Me.Btn_Import.TabIndex = 4
        Me.Btn_Import.Text = "Import"
        '
        'BTN_Export
        '
        Me.BTN_Export.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Export.Image = My.Resources.Resources.aft16_load2
        Me.BTN_Export.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Export.Location = New System.Drawing.Point(25, 81)
        Me.BTN_Export.Name = "BTN_Export"
        Me.BTN_Export.Size = New System.Drawing.Size(68, 24)
        Me.BTN_Export.TabIndex = 6
        Me.BTN_Export.Text = "    Export"
        Me.BTN_Export.UseVisualStyleBackColor = False
        '
        'BTN_BrowseExport
        '
        Me.BTN_BrowseExport.Location = New System.Drawing.Point(323, 43)
        Me.BTN_BrowseExport.Name = "BTN_BrowseExport"
        Me.BTN_BrowseExport.Size = New System.Drawing.Size(34, 20)
        Me.BTN_BrowseExport.TabIndex = 1
        Me.BTN_BrowseExport.Text = "..."
        Me.BTN_BrowseExport.UseVisualStyleBackColor = True
        '
        'TXT_Path
        '
        Me.TXT_Path.Location = New System.Drawing.Point(25, 43)
        Me.TXT_Path.Name = "TXT_Path"
        Me.TXT_Path.ReadOnly = True
        Me.TXT_Path.Size = New System.Drawing.Size(292, 20)
        Me.TXT_Path.TabIndex = 2
        '
        'LBL_Info
        '
        Me.LBL_Info.AutoSize = True
        Me.LBL_Info.Location = New System.Drawing.Point(22, 19)
        Me.LBL_Info.Name = "LBL_Info"
        Me.LBL_Info.Size = New System.Drawing.Size(239, 13)
        Me.LBL_Info.TabIndex = 0
        Me.LBL_Info.Text = "Select a location to place the EPANET export file"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btn_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.btn_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Cancel.Location = New System.Drawing.Point(99, 81)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(67, 24)
        Me.btn_Cancel.TabIndex = 5
        Me.btn_Cancel.Text = "      Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = False
        '
        'btn_Help
        '
        Me.btn_Help.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btn_Help.Image = My.Resources.Resources.aft16_Help
        Me.btn_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Help.Location = New System.Drawing.Point(301, 80)
        Me.btn_Help.Name = "btn_Help"
        Me.btn_Help.Size = New System.Drawing.Size(57, 24)
        Me.btn_Help.TabIndex = 22
        Me.btn_Help.Text = "      Help"
        Me.btn_Help.UseVisualStyleBackColor = False
        '
        'TransferEPA_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(386, 121)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Help)
        Me.Controls.Add(Me.BTN_Export)
        Me.Controls.Add(Me.BTN_BrowseExport)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.Btn_Import)
        Me.Controls.Add(Me.BTN_BrowseImport)
        Me.Controls.Add(Me.LBL_Info)
        Me.Controls.Add(Me.TXT_Path)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TransferEPA_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "EPANET Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BTN_Export As System.Windows.Forms.Button
    Friend WithEvents BTN_BrowseExport As System.Windows.Forms.Button
    Friend WithEvents TXT_Path As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Info As System.Windows.Forms.Label
    Friend WithEvents Btn_Import As System.Windows.Forms.Button
    Friend WithEvents BTN_BrowseImport As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents btn_Help As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Public Property cancel As Boolean = False
    Friend Property Errortext As String = ""

    Private Sub EPATransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
        ' With no path chosen yet, both action buttons start disabled, since the read-only box can
        ' only be filled by browsing.
        If TXT_Path.Text = "" Then
            BTN_Export.Enabled = False
            Btn_Import.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The comparison is case-sensitive, so any value other than exactly "Export" or "Import"
    ''' leaves the designer layout unchanged.
    ''' </summary>
    Friend Sub Initialize(ByVal type As String)
        If type = "Export" Then
            BTN_Export.Visible = True
            Btn_Import.Visible = False
            BTN_BrowseExport.Visible = True
            BTN_BrowseImport.Visible = False
            Me.Text = "EPANET Export"
            LBL_Info.Text = "Please select a location to place the EPANET export file."
        ElseIf type = "Import" Then
            BTN_Export.Visible = False
            Btn_Import.Visible = True
            BTN_BrowseExport.Visible = False
            BTN_BrowseImport.Visible = True
            Me.Text = "EPANET Import"
            LBL_Info.Text = "Please select an EPANET file to import."
        End If
    End Sub

    Private Sub BTN_BrowseImport_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BrowseImport.Click
        Dim Title As String = "Select an EPANET Input File to Import"
        Dim Filter As String = "EPANET input files (*.inp)|*.inp"
        Dim Extension As String = ".inp"
        Dim FilenameMatch As String = "*.inp"
        ' The dialog result only says whether OK was pressed; the chosen file name is then read
        ' from FORMMDI.CMDialogOpen.
        Dim result As DialogResult = DisplayOpenFileDialog(Title, Filter, Extension, FilenameMatch, Me, Nothing)

        If result = Windows.Forms.DialogResult.OK Then
            TXT_Path.Text = FORMMDI.CMDialogOpen.FileName
            Btn_Import.Enabled = True
        End If
    End Sub

    Private Sub BTN_Import_Click(sender As System.Object, e As System.EventArgs) Handles Btn_Import.Click
        Dim fname As String = TXT_Path.Text
        ' FreeFile supplies an unused file number, which FileOpen, Import and FileClose all share
        ' instead of a stream object.
        Dim fnum As Integer = FreeFile()
        Try
            FileOpen(fnum, fname, OpenMode.Input)
        Catch ex As Exception
            ShowMessage(ex, Me, "Import Error  - The chosen file does not exist.")
            Exit Sub
        End Try

        ' All action buttons are disabled while Import runs so the form cannot start a second
        ' transfer.
        BTN_BrowseExport.Enabled = False
        BTN_BrowseImport.Enabled = False
        Btn_Import.Enabled = False
        BTN_Export.Enabled = False

        Me.Cursor = Cursors.WaitCursor

        ' Import reads from the file number already opened above; closing the file stays with this
        ' handler after Import returns.
        Import(fnum)
        FileClose(fnum)
        BTN_BrowseImport.Enabled = True
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub btn_Help_Click(sender As Object, e As EventArgs) Handles btn_Help.Click
        ' The import help entry opens in both Export and Import mode.
        HelpLinks(HelpEnum.EPA_Import).OpenHelpFile()
    End Sub

End Class
