' Subtracts another pipe's additional losses from this pipe's matching losses by loss ID, then
' rebuilds this pipe's loss string and recalculates its additional loss K.
Partial Class Pipe_Cls


    Friend Sub RemoveLossesFromPipe(ByRef OtherPipeIndex As Integer)
        Dim LossIndex As Integer
        Dim OtherPipeLossIndex As Integer
        Dim j As Integer
        If EXE_Mode Then On Error Resume Next
        If PipeObj(OtherPipeIndex) Is Nothing Then Exit Sub
        With PipeObj(OtherPipeIndex).AddLossObj
            For LossIndex = 1 To .NumAddLosses
                ' Count is re-read for each of the other pipe's losses because earlier removals
                ' may have shrunk it.
                j = mvarAddLossObj.NumAddLosses
                ' Walking backward keeps unvisited indices valid when RemoveLoss deletes an entry.
                For OtherPipeLossIndex = j To 1 Step -1
                    If mvarAddLossObj.LossID(OtherPipeLossIndex) = .LossID(LossIndex) Then
                        ' For example, quantity 3 minus 2 leaves 1, but 2 against 2 removes the
                        ' loss entirely.
                        If mvarAddLossObj.Quantity(OtherPipeLossIndex) > .Quantity(LossIndex) Then
                            mvarAddLossObj.ChangeAddLossQuantity(OtherPipeLossIndex, -1 * .Quantity(LossIndex))
                        Else
                            mvarAddLossObj.RemoveLoss(OtherPipeLossIndex)
                        End If
                    End If
                Next
            Next
        End With
        mvarPipeLossString = mvarAddLossObj.BuildLossString()
        Me.UpdateAdditionalLossK(diaChangeEnum.diaInput)

    End Sub
End Class
