Partial Module Output_Mod

    ''' <summary>
    ''' Title used when the output title is blank: the program title followed by "Model".
    ''' </summary>
    Friend Function GetDefaultTitle() As String
        Return My.Application.Info.Title & " Model"
    End Function

    ''' <summary>
    ''' Sets OutputData.TimeFormatIndex from OutputData.TimeFormat. A stored "1" to "3" is the
    ''' code of one of the clock formats (see GetNumberFormatTextFromIndex); anything else is a
    ''' time unit and gives index 0.
    ''' </summary>
    Friend Sub UpdateTimeIndex()
        Dim i As Integer
        With OutputData
            .TimeFormatIndex = 0
            For i = 1 To 3
                If .TimeFormat = ToSTR(i) Then
                    .TimeFormatIndex = i
                    Exit For
                End If
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Builds the number format used for times shown in a time unit (TimeFormatIndex 0). It has
    ''' enough decimals to tell one output time step from the next in that unit; trailing zeros
    ''' are trimmed where the text is shown.
    ''' </summary>
    Friend Sub UpdateTimeFormatting()
        Dim OutputStep As Double
        Dim NumDecimals As Integer = 0

        If OutputData.TimeFormatIndex <> 0 Then Exit Sub
        With TransientControl
            OutputStep = .TimeStepSeconds * System.Math.Max(.Frequency, 1) * Convert_From_seconds(OutputData.TimeFormat)
        End With
        If OutputStep > 0 And OutputStep < 1 Then
            NumDecimals = CInt(System.Math.Ceiling(-System.Math.Log10(OutputStep)))
        End If
        TransientControl.TimeFormat = BuildFormatString(NumDecimals + 2)
    End Sub

    ''' <summary>
    ''' Puts the time display in use into the tooltip of the time label of the Visual Report
    ''' window (PrimaryWindowEnum.VISUAL_REPORT_WINDOW) or else of the Output window.
    ''' </summary>
    Friend Sub UpdateTimeLabelTooltip(ByVal PrimaryWindow As Integer)
        Dim TimeUnitText As String
        If OutputData.TimeFormatIndex = 0 Then
            TimeUnitText = GetCustomDisplayUnit(Enums.UnitsTypeEnum.TimeUnits, OutputData.TimeFormat)
        Else
            TimeUnitText = GetNumberFormatTextFromIndex(OutputData.TimeFormatIndex)
        End If

        If PrimaryWindow = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
            If FORMVisual IsNot Nothing Then
                FORMVisual.ToolTip1.SetToolTip(FORMVisual.LBL_TimeStep, "Time (in " & TimeUnitText & ") of Currently Displayed Visual Report")
            End If
        Else
            If FORMOutput IsNot Nothing Then
                FORMOutput.ToolTip1.SetToolTip(FORMOutput.LBL_TimeStep, "Time (in " & TimeUnitText & ") of Currently Displayed Output")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Widens the time label of the Visual Report window (PrimaryWindowEnum.VISUAL_REPORT_WINDOW)
    ''' or else of the Output window to hold the longest time text, the one at the last time step,
    ''' so the controls beside it do not move while the slider runs.
    ''' </summary>
    Friend Sub UpdateTimeLabelSize(ByVal PrimaryWindow As Integer)
        Dim TimeLabel As System.Windows.Forms.Label
        Dim LastStep As Integer = TransientControl.TotalTimeSteps
        Dim LongestText As String

        If FORMOutput Is Nothing Then Exit Sub
        If PrimaryWindow = PrimaryWindowEnum.VISUAL_REPORT_WINDOW Then
            If FORMVisual Is Nothing Then Exit Sub
            TimeLabel = FORMVisual.LBL_TimeStep
        Else
            TimeLabel = FORMOutput.LBL_TimeStep
        End If

        LongestText = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time") & ": " & FORMOutput.CurrentTimeText(LastStep, True)
        TimeLabel.Width = System.Windows.Forms.TextRenderer.MeasureText(LongestText, TimeLabel.Font).Width + 8

        ' The output window places its step buttons and slider after the label.
        If TimeLabel Is FORMOutput.LBL_TimeStep Then
            With FORMOutput
                .BTN_TimeStep_ToBeginning.Left = .LBL_TimeStep.Left + .LBL_TimeStep.Width + 4
                .BTN_TimeStep_BackOne.Left = .BTN_TimeStep_ToBeginning.Left + .BTN_TimeStep_ToBeginning.Width
                .BTN_TimeStep_ForwardOne.Left = .BTN_TimeStep_BackOne.Left + .BTN_TimeStep_BackOne.Width
                .BTN_TimeStep_ToEnd.Left = .BTN_TimeStep_ForwardOne.Left + .BTN_TimeStep_ForwardOne.Width
                .SLD_TimeStep.Left = .BTN_TimeStep_ToEnd.Left + .BTN_TimeStep_ToEnd.Width + 4
                .SLD_TimeStep.Width = .PIC_TimeStep.Width - .SLD_TimeStep.Left
            End With
        End If
    End Sub

End Module
