''' <summary>
''' Takes a snapshot of the global pipe and junction arrays (PipeObj, JctObj) so that they can be
''' put back later. SaveObjects copies each object at indexes 1 to the current max index into a new
''' temporary object flagged ThisIsATempObj. RestoreObjects copies those values back into the same
''' index slots and then releases the snapshot. ReleaseObjects discards the snapshot without
''' restoring it. The backupType argument picks pipes, junctions or both, and save and restore
''' should get the same value.
''' </summary>
Friend Class BackupObjMgr
    Dim backMaxPipeIndex As Integer
    Dim backMaxJctIndex As Integer
    Dim backPipeObj() As Pipe_Cls
    Dim backJctObj() As JunctionCommon

    Friend Sub SaveObjects(ByRef backupType As backupEnum)
        ' In EXE_Mode a failing line is skipped and the next one runs; otherwise errors reach the
        ' caller.
        If EXE_Mode Then On Error Resume Next

        Select Case backupType
            Case backupEnum.backupPipes
                SavePipes()

            Case backupEnum.backupJunctions
                SaveJunctions()

            Case backupEnum.backupPipesAndJunctions
                SavePipes()
                SaveJunctions()
        End Select

    End Sub

    Friend Sub RestoreObjects(ByRef backupType As backupEnum)
        If EXE_Mode Then On Error Resume Next

        Select Case backupType
            Case backupEnum.backupPipes
                RestorePipes()
            Case backupEnum.backupJunctions
                RestoreJunctions()
            Case backupEnum.backupPipesAndJunctions
                RestorePipes()
                RestoreJunctions()
        End Select
        ' Restoring always frees the snapshot, so a second restore without a new save copies
        ' nothing, because the saved max index is then zero.
        ReleaseObjects(backupType)
    End Sub

    Friend Sub ReleaseObjects(ByRef backupType As backupEnum)
        If EXE_Mode Then On Error Resume Next

        Select Case backupType
            Case backupEnum.backupPipes
                ReleasePipes()
            Case backupEnum.backupJunctions
                ReleaseJunctions()
            Case backupEnum.backupPipesAndJunctions
                ReleasePipes()
                ReleaseJunctions()
        End Select

    End Sub
    '********************************************************************
    ' Pipes
    '********************************************************************
    Private Sub SavePipes()
        Dim i As Integer

        backMaxPipeIndex = MaxPipeIndex
        ' Slot 0 stays unused; for a MaxPipeIndex of 3 the array has 4 slots and slots 1 to 3 are
        ' filled.
        ReDim backPipeObj(backMaxPipeIndex)
        For i = 1 To backMaxPipeIndex
            backPipeObj(i) = New Pipe_Cls
            backPipeObj(i).ThisIsATempObj = True
            backPipeObj(i).CopyMeFrom(PipeObj(i), 2)  'Copy with geometry
        Next i
    End Sub

    Private Sub RestorePipes()
        Dim i As Integer
        For i = 1 To backMaxPipeIndex
            ' Values are copied onto the existing live objects, which are not replaced, so the
            ' live array must still hold an object at each saved index.
            PipeObj(i).CopyMeFrom(backPipeObj(i), 2)  'Copy with geometry
        Next i
    End Sub

    Private Sub ReleasePipes()
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        For i = 1 To backMaxPipeIndex
            backPipeObj(i) = Nothing
        Next i

        ' With the max index reset to zero, later restore and release loops run no times.
        backPipeObj = Nothing
        backMaxPipeIndex = 0

    End Sub
    '********************************************************************
    ' Junctions
    '********************************************************************
    Private Sub SaveJunctions()
        Dim i As Integer

        backMaxJctIndex = MaxJctIndex
        ReDim backJctObj(backMaxJctIndex)
        For i = 1 To backMaxJctIndex
            backJctObj(i) = New JunctionCommon
            backJctObj(i).ThisIsATempObj = True
            ' The temporary junction gets the source's junction type before its values are copied
            ' in.
            backJctObj(i).InitializeJctType(JctObj(i).JctType)
            backJctObj(i).CopyMeFrom(JctObj(i), 2)  'Copy with geometry
        Next i

    End Sub
    Private Sub RestoreJunctions()
        Dim i As Integer, tColor As Color
        Dim tRotation As RotateFlipType, tIcon As RotateFlipType

        For i = 1 To backMaxJctIndex
            JctObj(i).CopyMeFrom(backJctObj(i), 2)  'Copy with geometry
            ' After the copy the junction icon is rebuilt; an empty label color falls back to the
            ' toolbox default for that junction type.
            tColor = JctObj(i).WSLabelColor
            If tColor.IsEmpty Then
                tColor = ToolboxData(JctObj(i).JctType).UserDefaultColor
            End If

            tRotation = CType(JctObj(i).IconRotation, RotateFlipType)
            ' A negative rotation or icon index, such as -1, takes the toolbox default for that
            ' junction type instead.
            If tRotation < 0 Then
                tRotation = CType(ToolboxData(JctObj(i).JctType).UserDefaultRotation, RotateFlipType)
            End If

            tIcon = CType(JctObj(i).IconIndex, RotateFlipType)
            If tIcon < 0 Then
                tIcon = CType(ToolboxData(JctObj(i).JctType).UserDefaultIcon, RotateFlipType)
            End If
            JctObj(i).GoJunction.Image.Image = GetJunctionIcon(JctObj(i).JctType, tIcon, tRotation, tColor, False)

        Next i

    End Sub
    Private Sub ReleaseJunctions()
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        For i = 1 To backMaxJctIndex
            backJctObj(i) = Nothing
        Next i

        backJctObj = Nothing
        backMaxJctIndex = 0

    End Sub
End Class
