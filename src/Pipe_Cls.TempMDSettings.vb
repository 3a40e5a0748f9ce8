Partial Friend Class Pipe_Cls
	
	Friend Sub MakeTempMDSettings()
		
		'local copy of MD parameter data so it can be changed by the user before committing to the model
        If EXE_Mode Then On Error Resume Next

        mvarMDStore = Nothing

        ' A fresh store discards earlier uncommitted edits.
        mvarMDStore = New DynamicArray

        Dim i As Integer
        ' Indexes are 1-based, so element 0 is unused and the count must not exceed the array's
        ' upper bound.
        For i = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(i), -1)
        Next i
		
	End Sub

    Friend Sub ResetMDGridSize(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        'used to modify grid size depending on MD design (used to change licence levels for example)

        Dim i, j As Integer
        'initialise
        i = 1

        'now loop through them all
        For j = 1 To mvarNumMDParameters

            ' Column count is 1 plus each parameter's width (levels 35, flanges 3, others 2); one
            ' levels and two other parameters give 1+35+2+2 = 40.
            Select Case mvarMDParameters(j)

                Case ePipeDataType.PIPE_LEVELS
                    'multiple elements for each level
                    i += 35

                Case ePipeDataType.PIPE_FLANGE_NOMS
                    'multiple elements for each Flange
                    i += 3

                Case Else
                    i = i + 2

            End Select
        Next j

        'must reset grid Cols for everything to work OK
        LocalGrid.Cols = i


    End Sub
		
End Class
