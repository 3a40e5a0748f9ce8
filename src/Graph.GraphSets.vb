Partial Module Graph

    ''' <summary>
    ''' Collects the graph sets held in the Graph List tree, folder by folder in the order shown.
    ''' Without a Graph List window the current list is returned as it is.
    ''' </summary>
    Friend Function SearchForGraphSets() As List(Of Graph_Cls)
        Dim Found As New List(Of Graph_Cls)

        If FORMMDI Is Nothing OrElse FORMMDI.GraphList Is Nothing Then
            Found.AddRange(CurrentGraphSets)
            Return Found
        End If

        For Each GroupNode As TreeNode In FORMMDI.GraphList.lst_Current.Nodes
            For Each GraphNode As TreeNode In GroupNode.Nodes
                If TypeOf GraphNode.Tag Is Graph_Cls Then Found.Add(CType(GraphNode.Tag, Graph_Cls))
            Next GraphNode
        Next GroupNode

        Return Found
    End Function

End Module
