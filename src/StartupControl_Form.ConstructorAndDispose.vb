' Sets up the form's designer components, releases them on disposal, and declares private state
' fields that the rest of the class shares.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Partial Class StartupControl_Form
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is still disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' An upper bound of 44 gives 45 elements, indexed 0 to 44.
    ''' </summary>
    Private mvarSavePreferredUnits(44) As String
    Private SaveUnitIndustries As New List(Of Integer)
    Private PreviousUnitSystemOption As Integer = -1
    Private LoadFlag As Boolean = False
    Private NotificationsBackgroundWorker As New System.ComponentModel.BackgroundWorker()

End Class
