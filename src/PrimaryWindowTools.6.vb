Imports System.Web
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Partial Module PrimaryWindowTools

    Friend Function GetMenuItemChecked(ByVal tsi As System.Windows.Forms.ToolStripItem) As Integer


        ' ContextMenuStrip derives from ToolStrip, so it must be tested first; an item without an
        ' owner matches neither branch and gets -1.
        If TypeOf tsi.Owner Is ContextMenuStrip Then
            Dim contextMenu As ContextMenuStrip = CType(tsi.Owner, ContextMenuStrip)

            For i As Integer = 0 To contextMenu.Items.Count - 1
                Try
                    ' Items that are not ToolStripButton fail this cast and are skipped, but still
                    ' count toward the returned index.
                    Dim menuSmall As ToolStripButton = CType(contextMenu.Items.Item(i), ToolStripButton)

                    If menuSmall.Checked Then
                        Return i
                    End If
                Catch ex As Exception

                End Try
            Next
        ElseIf TypeOf tsi.Owner Is ToolStrip Then
            Dim t As ToolStrip = tsi.Owner
            For i As Integer = 0 To t.Items.Count - 1
                Try
                    Dim ts As ToolStripButton = CType(t.Items.Item(i), ToolStripButton)
                    If ts.Checked Then
                        Return i
                    End If
                Catch ex As Exception

                End Try
            Next
        End If
        Return -1
    End Function

End Module
