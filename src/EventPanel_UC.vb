' Shows the shared transient event lists in a read-only tree, reloads them whenever the event
' manager dialog closes, and offers buttons to expand or collapse the whole tree or only the
' focused node.
Imports DevExpress.XtraEditors
Imports CodeBase.TransientEventMod

Friend Class EventPanel_UC

    Private Sub btn_OpenEvents_Click(sender As Object, e As EventArgs) Handles btn_OpenEvents.Click

        Dim EventManagerForm As New TransEventManager_Form
        EventManagerForm.ShowDialog()
        ' ShowDialog blocks until the manager closes, so this reload picks up any edits made
        ' there.
        LoadEvents()

    End Sub

    Public Sub LoadEvents()

        EventMultiCondition_UCTree.TransientEventMultiConditionListLocal = TransientEventMultiConditionList
        EventMultiCondition_UCTree.TransientEventSimpleListLocal = TransientEventSimpleList
        EventMultiCondition_UCTree.ReloadMultiConditionEvents(-1)

        EventMultiCondition_UCTree.ReadOnlyTree = True

        ' Collapsing after the reload leaves the tree closed, whatever expansion state the reload
        ' produced.
        EventMultiCondition_UCTree.tvw_Events.CollapseAll()

    End Sub

    Private Sub BTN_ExpandTree_Click(sender As Object, e As EventArgs) Handles BTN_ExpandTree.Click

        EventMultiCondition_UCTree.tvw_Events.ExpandAll()

    End Sub

    Private Sub BTN_ExpandNode_Click(sender As Object, e As EventArgs) Handles BTN_ExpandNode.Click
        ' With no focused node the click does nothing, which avoids calling ExpandAll on Nothing.
        If EventMultiCondition_UCTree.tvw_Events.FocusedNode IsNot Nothing Then

            EventMultiCondition_UCTree.tvw_Events.FocusedNode.ExpandAll()

        End If
    End Sub

    Private Sub BTN_CollapseTree_Click(sender As Object, e As EventArgs) Handles BTN_CollapseTree.Click

        EventMultiCondition_UCTree.tvw_Events.CollapseAll()

    End Sub

    ' this routine will make all fonts the standard text size as defined on the form builder display page in options
    Private Sub EventPanel_UC_Load(sender As Object, e As EventArgs) Handles Me.Load
        CommonControls.SetFonts(Me)
    End Sub
End Class
