' Reports the position of the first checked button or menu item among the items that share an
' owner with the given item. It scans the owner's Items collection in order and returns -1 when
' nothing qualifies.
Imports System.Web
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Module PrimaryWindowTools

    Friend Function GetMenuItemChecked(ByVal tsi As System.Windows.Forms.ToolStripItem) As Integer


        ' ContextMenuStrip derives from ToolStrip, so this test must come before the ToolStrip
        ' branch. An owner of Nothing fails both tests.
        If TypeOf tsi.Owner Is ContextMenuStrip Then
            Dim contextMenu As ContextMenuStrip = CType(tsi.Owner, ContextMenuStrip)

            For i As Integer = 0 To contextMenu.Items.Count - 1
                Try
                    ' Items that are neither ToolStripButton nor ToolStripMenuItem are skipped, but
                    ' still count toward the returned index.
                    Dim menuSmall As ToolStripItem = contextMenu.Items.Item(i)

                    ' The earliest checked item wins: if items 1 and 3 are both checked, 1 is
                    ' returned.
                    If (TypeOf menuSmall Is ToolStripButton AndAlso CType(menuSmall, ToolStripButton).Checked) OrElse
                       (TypeOf menuSmall Is ToolStripMenuItem AndAlso CType(menuSmall, ToolStripMenuItem).Checked) Then
                        Return i
                    End If
                Catch ex As Exception

                End Try
            Next
        ElseIf TypeOf tsi.Owner Is ToolStrip Then
            Dim t As ToolStrip = tsi.Owner
            For i As Integer = 0 To t.Items.Count - 1
                Try
                    Dim ts As ToolStripItem = t.Items.Item(i)
                    If (TypeOf ts Is ToolStripButton AndAlso CType(ts, ToolStripButton).Checked) OrElse
                       (TypeOf ts Is ToolStripMenuItem AndAlso CType(ts, ToolStripMenuItem).Checked) Then
                        Return i
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        ' Reached when no item is checked, the owner is Nothing or not a ToolStrip, or every check
        ' threw.
        Return -1
    End Function

End Module
