Partial Class eLManager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private NetworkLicenseCheckedOut As Boolean = False

    Private Logstring As String = ""
    Private CancelAndExit As Boolean = False
    Private Keys As New List(Of String)

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        FormUsage = FormUsageEnum.Normal
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
