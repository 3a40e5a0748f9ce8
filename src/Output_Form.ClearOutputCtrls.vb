Partial Friend Class Output_Form

    ''' <summary>
    ''' Takes the output tabs off the form so the display routines can add them again for new
    ''' output. Area 2 clears the pipe tabs (before the pipe results are set up), area 3 the
    ''' junction tabs and grids (before the junction results are set up) and 0 every area,
    ''' including the summary tabs added to the general strip. The General and Warnings tabs of
    ''' the designer always stay.
    ''' </summary>
    Friend Sub ClearFormOutputCtrls(ByVal OutputArea As Integer)
        Dim TabIndex As Integer

        If OutputArea = 0 Then
            With TAB_GeneralOutput
                For TabIndex = .TabPages.Count - 1 To 0 Step -1
                    If .TabPages(TabIndex) IsNot TAB_General AndAlso .TabPages(TabIndex) IsNot TAB_Warnings Then
                        .TabPages.RemoveAt(TabIndex)
                    End If
                Next TabIndex
            End With
            SummaryTopShow = 0
        End If

        If OutputArea = 0 Or OutputArea = 2 Then
            TAB_PipeOutput.TabPages.Clear()
            PipeTopShow = 0
        End If

        If OutputArea = 0 Or OutputArea = 3 Then
            TAB_JunctionOutput.TabPages.Clear()
            ' The junction grids, tabbed or not, go back to their header row: the results display
            ' adds each junction's row to its type's grid whether or not that type has a tab.
            For Each Grid In GRDLST_JunctionOutput
                If Grid IsNot Nothing Then Grid.Rows = 1
            Next
            JctTopShow = 0
        End If
    End Sub

End Class
