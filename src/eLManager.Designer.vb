<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class eLManager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tabRemote As TabControl
    Friend WithEvents TabRemoteAct As TabPage
    Friend WithEvents btnClose As Button
    Friend WithEvents btnGenerateActivation As Button
    Friend WithEvents btnImportCert As Button
    Friend WithEvents tabRemoteDeAct As TabPage
    Friend WithEvents txtRemoteActivationCertificate As TextBox
    Friend WithEvents txtRemoteDeActivationCertificate As TextBox
    Friend WithEvents btnDeactivateCert As Button
    Friend WithEvents txtLog As TextBox
    Friend WithEvents lnkActivate As LinkLabel
    Friend WithEvents btnCopyActCert As Button
    Friend WithEvents btnLog As Button
    Friend WithEvents txtExpiry As TextBox
    Friend WithEvents txtStatus As TextBox
    Friend WithEvents txtComputerID As TextBox
    Friend WithEvents pnl3 As Panel
    Friend WithEvents pnlRemoteAct As Panel
    Friend WithEvents btnInfoGet As Button
    Friend WithEvents txtInfoClientsAllowed As TextBox
    Friend WithEvents txtInfoType As TextBox
    Friend WithEvents grdInfo As DataGridView
    Friend WithEvents grdFeatures As DataGridView
    Friend WithEvents lnkUser As LinkLabel
    Friend WithEvents lnkComputer As LinkLabel
    Friend WithEvents lnkLicense As LinkLabel
    Friend WithEvents txtInfolEnabled As TextBox
    Friend WithEvents txtInfoExpires As TextBox
    Friend WithEvents lnkWebAPI As LinkLabel
    Friend WithEvents chkCheckAll As CheckBox
    Friend WithEvents pnl1 As Panel
    Friend WithEvents pnlMain As Panel
    Friend WithEvents pnl2 As Panel
    Friend WithEvents btnUsage As Button
    Friend WithEvents Pnl4 As Panel
    Friend WithEvents pnlInfo As Panel
    Friend WithEvents pnlInfoMid As Panel
    Friend WithEvents pnlInfoBottom As Panel
    Friend WithEvents pnlInfoTop As Panel
    Friend WithEvents grpRemoteA4 As GroupBox
    Friend WithEvents txtCert As TextBox
    Friend WithEvents grpRemoteA3 As GroupBox
    Friend WithEvents btnCopyLink As Button
    Friend WithEvents grpRemoteA2 As GroupBox
    Friend WithEvents grpRemoteA1 As GroupBox
    Friend WithEvents btnCloseRemote As Button
    Friend WithEvents btnCloseInfo As Button
    Friend WithEvents pnl5 As Panel
    Friend WithEvents grpRemoteD3 As GroupBox
    Friend WithEvents lnkDeactivate As LinkLabel
    Friend WithEvents btnCopyDeactivationLink As Button
    Friend WithEvents grpRemoteD2 As GroupBox
    Friend WithEvents btnCopyDeActivationCert As Button
    Friend WithEvents grpRemoteD1 As GroupBox
    Friend WithEvents lblTopBorder1 As Label
    Friend WithEvents lblTopBorder2 As Label
    Friend WithEvents btnProxyInfo As Button
    Friend WithEvents pnlProxy As Panel
    Friend WithEvents btnProxyCancel As Button
    Friend WithEvents btnProxyOK As Button
    Friend WithEvents btnProxyClear As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents clCheck As DataGridViewCheckBoxColumn
    Friend WithEvents clFeature As DataGridViewTextBoxColumn
    Friend WithEvents clVersion As DataGridViewTextBoxColumn
    Friend WithEvents clStatus As DataGridViewTextBoxColumn
    Friend WithEvents btnEULA As Button
    Friend WithEvents pnlCheckoutTime As Panel
    Friend WithEvents btnCheckoutTimeRefresh As Button
    Friend WithEvents txtCheckoutTime As TextBox
    Friend WithEvents lblCheckoutTime As Label
    Friend WithEvents timCheckoutTime As Timer
    Friend WithEvents btnCheckoutHelp As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents BTN_USBInstead As Button
    Private _FormUsage As eLManager.FormUsageEnum
    Dim gridinit As Boolean
    Dim frmInfo As Form
    Dim frmRemote As Form
    Dim frmProxy As Form
    Friend USBKeyTypeLocal As GlobalDeclarations.aftHASPKeyType
End Class
