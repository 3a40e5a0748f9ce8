' Button handlers for a pipe-junction layer settings control: OK calls SettingsSave(False) and
' then hides the control, while Cancel only hides it.
Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents BTN_CloseFlyout As Button

    Friend Property CurrentLayerSettingRow As Workspace_Layers_DS.LayerSettingPipesJunctionsRow
    Friend Property CurrentLayerNode As DevExpress.XtraTreeList.Nodes.TreeListNode

#Region "Buttons"
    Private Sub BTN_Cancel_Click(eventSender As Object, eventArgs As EventArgs)
        ' Hide only makes the control invisible, so it keeps its state and can be shown again, and
        ' nothing is saved.
        Me.Hide()
    End Sub

    Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs)

    End Sub

    Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs)
        SettingsSave(False)

        ' The control is hidden only after SettingsSave has returned.
        Me.Hide()
    End Sub


#End Region

End Class
