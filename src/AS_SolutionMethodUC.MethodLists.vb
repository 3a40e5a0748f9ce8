Partial Friend Class AS_SolutionMethodUC

    ''' <summary>
    ''' Matrix methods 0 to 2, each added with its number as value so that the stored MatrixMethod
    ''' is found through RENVEVIAListGetIndex. Method 0 is selected until Load_SolutionData sets the
    ''' stored one.
    ''' </summary>
    Private Sub LoadMatrixMethod()
        With CMB_MatrixMethod
            .BindStart()
            For i As Integer = 0 To 2
                .RENVEVIAListAdd(GetMatrixMethodText(i), i)
            Next i
            .BindEnd()
            .SelectedIndex = .RENVEVIAListGetIndex(0)
        End With
    End Sub

    ''' <summary>
    ''' Retry counts 0 to 10. 3 is selected so that a missing stored value still leaves the default.
    ''' </summary>
    Private Sub LoadLocalIterationBox()
        FillComboNumbersValue(CMB_LocalIteration, 0, 10, 1, "", True)
        Change_ComboBox_ListIndex(CMB_LocalIteration, "3", False, False, False)
    End Sub

    ''' <summary>
    ''' One entry per selectable method code, in list order 2 to 7. DataOnCloseOK reads the list
    ''' position, so index 5 must stay the isothermal method. Code 1 (auto path) is mapped to 6 on
    ''' load and is not listed.
    ''' </summary>
    Private Sub LoadMethodCombo()
        With CMB_MethodType
            .BindStart()
            .RENVEVIAListAdd("Mach Number March", 2)
            .RENVEVIAListAdd("Length March", 3)
            .RENVEVIAListAdd("Mach Number March With Length Limits", 4)
            .RENVEVIAListAdd("Length March With Mach Number Limits", 5)
            .RENVEVIAListAdd("Lumped Adiabatic", 6)
            .RENVEVIAListAdd("Lumped Isothermal", 7)
            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' List position of the stored solution method, -1 when the method is not listed.
    ''' </summary>
    Private Function IndexFromSolutionMethod() As Integer
        Return CMB_MethodType.RENVEVIAListGetIndex(SolutionMethodData.SolutionCtrlInfo.SolutionMethod)
    End Function

    ''' <summary>
    ''' Method code of the selected entry. With nothing selected the stored method is kept.
    ''' </summary>
    Private Function SolutionMethodFromIndex() As SolutionMethodEnum
        If CMB_MethodType.SelectedIndex < 0 Then Return SolutionMethodData.SolutionCtrlInfo.SolutionMethod
        Return CMB_MethodType.RENVEVIAListSelectedValue()
    End Function

    ''' <summary>
    ''' Increment type 1 is a number of segments per pipe, 0 a segment length.
    ''' </summary>
    Private Sub SetIncremType(ByVal IncremType As Integer)
        If IncremType = 1 Then
            OPT_IncrementType_NumSegment.Checked = True
        Else
            OPT_IncrementType_Length.Checked = True
        End If
    End Sub

    Private Function GetIncremType() As Integer
        Return If(OPT_IncrementType_NumSegment.Checked, 1, 0)
    End Function

End Class
