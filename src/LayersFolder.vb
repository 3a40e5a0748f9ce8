''' <summary>
''' Holds one layer folder: its ID, icon index, collapsed flag and the IDs of its layers. The string
''' constructor parses the pipe-separated form "ID|icon|collapsed|id,id,..." that WriteFolderToFile
''' produces, so both must keep the same field order.
''' </summary>
Friend Class LayersFolder
    Public FolderID As Integer
    Private LayerIDsInFolder As List(Of Integer)
    Public FolderCollapsed As Boolean
    Public FolderIconIndex As Integer

    Public Sub New(ByVal ID As Integer)
        LayerIDsInFolder = New List(Of Integer)
        FolderCollapsed = False
        FolderID = ID
        FolderIconIndex = 20
    End Sub

    Public Sub New(ByVal FolderString As String)
        ' At least four pipe-separated fields are needed, or the indexing below throws.
        Dim FolderParts() As String = FolderString.Split("|")
        FolderID = FolderParts(0)
        FolderIconIndex = FolderParts(1)
        ' Any nonzero integer here means collapsed.
        FolderCollapsed = CBool(CInt(FolderParts(2)))
        LayerIDsInFolder = New List(Of Integer)
        For Each Str As String In FolderParts(3).Split(",")
            ' Empty entries are skipped, so a folder saved with no layers loads with an empty
            ' list.
            If Str = "" Then
                Continue For
            End If
            LayerIDsInFolder.Add(Str)
        Next
    End Sub

    Public Function WriteFolderToFile(Optional ByVal SpecificLayerIDsToSave As List(Of Integer) = Nothing) As String
        Dim SB As New System.Text.StringBuilder
        SB.Append(FolderID & "|")
        SB.Append(FolderIconIndex & "|")
        SB.Append(CBooleanWrite(FolderCollapsed) & "|")
        Dim FirstPassed As Boolean = True
        For Each ID In LayerIDsInFolder
            ' With a filter, only members it contains are written, e.g. members 3,5,7 and filter
            ' 5,7 give "5,7".
            If SpecificLayerIDsToSave Is Nothing OrElse SpecificLayerIDsToSave.Contains(ID) Then
                If FirstPassed Then
                    FirstPassed = False
                Else
                    SB.Append(",")
                End If
                SB.Append(CStr(ID))
            End If
        Next
        Return SB.ToString
    End Function

    Public Function GetLayerIDsInFolder() As List(Of Integer)
        ' Returns the internal list itself, so caller changes alter this folder.
        Return LayerIDsInFolder
    End Function

    Public Sub RemoveLayerIDFromFolder(ByVal LayerID As Integer)
        If LayerIDsInFolder.Contains(LayerID) Then LayerIDsInFolder.Remove(LayerID)
    End Sub
    Public Sub AddLayerToFolder(ByVal LayerID As Integer)
        If Not LayerIDsInFolder.Contains(LayerID) Then LayerIDsInFolder.Add(LayerID)
    End Sub
End Class
