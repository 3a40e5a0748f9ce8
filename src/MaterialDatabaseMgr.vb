''' <summary>
''' Where the program's pipe materials come from, as the cost summary tree shows them: from the
''' program's own material library, from a local user library, or from another (network or
''' external) library.
''' </summary>
Friend Module MaterialDatabaseMgr

    Friend Enum MaterialTypes
        AFT
        User
        Network
    End Enum

    ''' <summary>
    ''' The library kind of the named material in ComponentData.PipeMaterialList (names compared
    ''' without case and outer blanks). A name that is not in the list counts as Network.
    ''' </summary>
    Friend Function GetMaterialType(ByVal MaterialName As String) As MaterialTypes
        Dim m As Integer
        If ComponentData.PipeMaterialList Is Nothing Then Return MaterialTypes.Network
        For m = 1 To ComponentData.PipeMaterialList.Length - 1
            If ComponentData.PipeMaterialList(m) IsNot Nothing AndAlso ComponentData.PipeMaterialList(m).Name.Trim.Equals(MaterialName.Trim, StringComparison.OrdinalIgnoreCase) Then
                Select Case ComponentData.GetMatDBSourceType(ComponentData.PipeMaterialList(m).MSTSourceDBIndex)
                    Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                        Return MaterialTypes.AFT
                    Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                        Return MaterialTypes.User
                    Case Else
                        Return MaterialTypes.Network
                End Select
            End If
        Next m
        Return MaterialTypes.Network
    End Function
End Module
