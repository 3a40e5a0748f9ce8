' Undo manager that ends relink, move and resize transactions as one "Move Selection" entry and
' sets FORMWorkspace.SelectionMoved; it ends every other transaction with commit False.
Imports Northwoods.Go

<Serializable()> Public Class AFTUndoManager
    Inherits GoUndoManager

    Public Overrides Function EndTransaction(ByVal commit As Boolean, ByVal tname As String, ByVal pname As String) As Boolean

        If tname = "Relink" Or tname = "Move Selection" Or tname = "Resize" Then
            FORMWorkspace.SelectionMoved = True
            Return MyBase.EndTransaction(commit, "Move Selection", "Move Selection")
        End If

        Return MyBase.EndTransaction(False, tname, pname) ' Used to prevent move from being recorded.

    End Function

End Class
