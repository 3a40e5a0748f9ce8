Partial Class eLManager
    Inherits System.Windows.Forms.Form

    Private WithEvents btnReturnLicense As System.Windows.Forms.Button
    Private WithEvents txtLicenseCode As System.Windows.Forms.TextBox
    Private WithEvents lblActivation As System.Windows.Forms.Label
    Private WithEvents btnActivate As System.Windows.Forms.Button
    Private WithEvents lblExpires As System.Windows.Forms.Label
    Private WithEvents lblLicenseStatus As System.Windows.Forms.Label
    Private WithEvents lblComputerID As System.Windows.Forms.Label
    Private WithEvents lblInfoInUse As System.Windows.Forms.Label
    Private WithEvents lblInfoType As System.Windows.Forms.Label
    Private WithEvents lblInfoEnabled As System.Windows.Forms.Label
    Private WithEvents lblInfoExpires As System.Windows.Forms.Label
    Private WithEvents btnRemote As System.Windows.Forms.Button
    Private WithEvents txtInfoActivation As System.Windows.Forms.TextBox
    Private WithEvents lblInfoLicenseCode As System.Windows.Forms.Label
    Private WithEvents lblPasteCert As System.Windows.Forms.Label
    Private WithEvents lblPasteActivation As System.Windows.Forms.Label
End Class
