Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports RENVEVIA
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraTreeList
Imports C1.Win.C1FlexGrid

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    Friend Property CNF As CaesarNeutralFile

    ''' <summary>
    ''' Runs on every close of this dialog, whether by the user or by code. It never sets e.Cancel,
    ''' so it does not stop the close. The reset comes first so that the next time the dialog is
    ''' shown it starts in its import layout.
    ''' </summary>
    Private Sub TransferPipeLayout_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '===========================================================================================
        ' Description : When the form closes, prepare the pipe layout form for use again.
        ' Date           Comments
        ' 07/30/2020     Created
        '===========================================================================================

        Me.SetForImport(False) 'forces the buttons to the way they are typically used in import, not export.

        ' A helper window is only there if it was opened during this session, so each one is
        ' checked for Nothing before it is closed. Without the check, closing the dialog without
        ' ever opening a helper would throw a NullReferenceException. "Is Nothing = False" is the
        ' same test as the IsNot Nothing used below.
        If frmProps Is Nothing = False Then
            frmProps.Close()
        End If
        If frmUpstreamDownstream Is Nothing = False Then
            frmUpstreamDownstream.Close()
        End If
        ' Each helper window is closed separately, so one that was never opened does not stop the
        ' others from closing.
        If frmPipeSpecs IsNot Nothing Then
            frmPipeSpecs.Close()
        End If
    End Sub

End Class
