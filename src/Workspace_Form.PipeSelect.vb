Imports Northwoods.Go

Partial Friend Class Workspace_Form

    ''' <summary>
    ''' Shows or hides the vertex handles of the selected pipes. The diagram draws the handles of a
    ''' selected pipe itself and moves them with it, so showing (and MoveHandles) needs nothing
    ''' more; hiding takes them off each selected pipe's stroke.
    ''' </summary>
    Friend Sub PipeSelect(ByVal ShowHandles As Boolean, Optional ByVal MoveHandles As Boolean = True)
        If ShowHandles Then Exit Sub
        For Each obj As GoObject In DiagramWS.Selection
            If TypeOf obj Is AFTView_Pipe Then
                CType(CType(obj, AFTView_Pipe).RealLink, GoStroke).RemoveSelectionHandles(DiagramWS.Selection)
            End If
        Next
    End Sub
End Class
