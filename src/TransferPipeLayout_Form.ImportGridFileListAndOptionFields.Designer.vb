Partial Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form


    Public WithEvents grdPCFObjects As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents lstProperties As System.Windows.Forms.ListBox
    Friend WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lblSmallestPipeLength As System.Windows.Forms.Label
    Friend WithEvents txtSmallestPipeLength As System.Windows.Forms.TextBox
    Friend WithEvents txtScale As System.Windows.Forms.TextBox
    Friend WithEvents lblScale As System.Windows.Forms.Label
    Friend WithEvents lblIgnoredPipes As System.Windows.Forms.Label
    Friend WithEvents chkImportToNotes As System.Windows.Forms.CheckBox
    Friend WithEvents btn_CaesarProperties As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMid As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_Help As System.Windows.Forms.Button
    Friend WithEvents chk_ImportBendsAsPipes As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnFolder As System.Windows.Forms.Button
    Friend WithEvents txtFolder As System.Windows.Forms.TextBox
    Friend WithEvents lstFiles As System.Windows.Forms.ListBox
    Friend WithEvents pnlProps As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents btnProperties As System.Windows.Forms.Button
    Friend WithEvents btn_copy As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents btnSelectNone As System.Windows.Forms.Button
    Public WithEvents btnSelectInvert As System.Windows.Forms.Button
    Friend WithEvents frm_options As System.Windows.Forms.Panel
    Friend WithEvents cmSelect As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtMaxPipe As System.Windows.Forms.TextBox
    Friend WithEvents txtMinPipe As System.Windows.Forms.TextBox
    Friend WithEvents lblMinMaxPipe As System.Windows.Forms.Label
    Friend WithEvents txtIgnoredPipeCount As System.Windows.Forms.TextBox
    Friend WithEvents chkShowJunctions As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowPipes As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoScale As System.Windows.Forms.CheckBox
    Friend WithEvents chkCombinePipes As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoZoom As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowIgnored As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mSelectJct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmGrd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mSelectInvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSelectNone As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents chkAdvanced As System.Windows.Forms.CheckBox
    Friend WithEvents lblSmallestPipeLengthUnits As System.Windows.Forms.Label
    Friend WithEvents lblMinMaxPipeUnits As System.Windows.Forms.Label
    Friend WithEvents chkShowText As System.Windows.Forms.CheckBox
    Friend WithEvents lblSmallestPipeDiameterUnits As System.Windows.Forms.Label
End Class
