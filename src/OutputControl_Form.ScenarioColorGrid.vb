Partial Friend Class OutputControl_Form

    ''' <summary>
    ''' Empties the scenario color grid down to its header row, ready for one row per output
    ''' scenario, as the model data control does for its own grid. The caller sizes the grid
    ''' after filling it.
    ''' </summary>
    Private Sub SetupScenarioColorGrid()
        If EXE_Mode Then On Error Resume Next

        With GRD_ScenarioColors
            .Clear()
            .Rows = 1
            .Row = 0
            .Col = 0
            .Text = "Scenario" & vbCrLf & "Ancestry"
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
            .colAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

            .Col = 1
            .Text = "Scenario" & vbCrLf & "Color"
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
        End With
    End Sub

End Class
