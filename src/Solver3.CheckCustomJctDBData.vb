Partial Module Solver3

    ''' <summary>
    ''' Lists the junctions whose library (custom) junction is not in the loaded libraries, as
    ''' CheckForUserPipeMaterials does for pipe materials. The list only informs: the result is
    ''' always 0, so loading goes on, and in batch mode nothing is shown.
    ''' </summary>
    Friend Function CheckCustomJctDBData() As Integer
        If EXE_Mode Then On Error Resume Next
        Dim JctIndex As Integer
        Dim NotFoundCount As Integer
        Dim MsgText(0) As String
        Dim GenInfoForm As General_Info_Form

        If BatchMode Then Return 0
        For JctIndex = 1 To MaxJctIndex
            With JctObj(JctIndex)
                If Not EmptyString(.CustomName) AndAlso ToUpperAFT(.CustomName) <> "NONE" AndAlso GetCustomCompIndex(.CustomName) = 0 Then
                    NotFoundCount = NotFoundCount + 1
                    ReDim Preserve MsgText(NotFoundCount)
                    MsgText(NotFoundCount) = .NumberAndName(True, 2, False) & " -- " & .CustomName
                End If
            End With
        Next JctIndex

        If NotFoundCount > 0 Then
            GenInfoForm = New General_Info_Form
            With GenInfoForm
                .LBL_Header.Text = "The library junction was not found in the loaded libraries for the following junctions."
                .ShowDataWithArray(0, 0, MsgText, NotFoundCount, True, True)
            End With
            GenInfoForm.ShowDialog()
            GenInfoForm.Dispose()
        End If
        Return 0
    End Function
End Module
