Partial Module Workspace_Mod

    ''' <summary>
    ''' The text of an object's tooltip: each row of ObjectData's tables (input data, then output
    ''' when ShowOutput is set) as "Property: Value", one per line.
    ''' </summary>
    Friend Function globalToolTipText(ByVal pipe As Pipe_Cls, ByVal TypeFlag As PopUpConstants, ByVal ShowOutput As Boolean) As String
        Return ToolTipTextFromData(ObjectData(pipe, TypeFlag, ShowOutput))
    End Function
    Friend Function globalToolTipText(ByVal jct As JunctionCommon, ByVal TypeFlag As PopUpConstants, ByVal ShowOutput As Boolean) As String
        Return ToolTipTextFromData(ObjectData(jct, TypeFlag, ShowOutput))
    End Function
    Private Function ToolTipTextFromData(ByVal ds As DataSet) As String
        Dim sb As New System.Text.StringBuilder
        For Each tbl As DataTable In ds.Tables
            For Each r As DataRow In tbl.Rows
                sb.AppendLine(r.Item(0).ToString & ": " & r.Item(1).ToString)
            Next
        Next
        Return sb.ToString.TrimEnd
    End Function
End Module
