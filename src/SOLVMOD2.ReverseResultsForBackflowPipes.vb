Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' The internal results of a pipe are saved in the order the pipe was marched, from the end
    ''' the flow enters by. For a pipe with reverse flow that is from end 2, so its saved points
    ''' are put back in the pipe's own order, from end 1 to end 2, with distances measured from
    ''' end 1.
    ''' </summary>
    Friend Sub ReverseResultsForBackflowPipes()
        Dim Pipe As Integer
        Dim i, n As Long
        Dim Temp As PipeResultsType

        If InternalPipeResults Is Nothing OrElse ActualPipeResultsSegments Is Nothing Then Exit Sub

        For Pipe = 1 To MaxPipeIndex
            If Pipe > ActualPipeResultsSegments.GetUpperBound(0) Or Pipe > InternalPipeResults.GetUpperBound(0) Then Exit For
            If PipeObj(Pipe).OutputFlowPipe < 0.0# Then
                n = ActualPipeResultsSegments(Pipe)
                If n > InternalPipeResults.GetUpperBound(1) Then n = InternalPipeResults.GetUpperBound(1)
                If n > 0 Then
                    For i = 0 To n \ 2
                        If i > n - i Then Exit For
                        Temp = InternalPipeResults(Pipe, i)
                        InternalPipeResults(Pipe, i) = InternalPipeResults(Pipe, n - i)
                        InternalPipeResults(Pipe, n - i) = Temp
                    Next i
                    For i = 0 To n
                        InternalPipeResults(Pipe, i).X = PipeObj(Pipe).LengthTotalFeet - InternalPipeResults(Pipe, i).X
                    Next i
                End If
            End If
        Next Pipe
    End Sub

End Module
