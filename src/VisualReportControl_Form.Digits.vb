Partial Friend Class VisualReportControl_Form

    ''' <summary>
    ''' Shows in CMB_Digits the number of digits the report uses for values, when the display
    ''' type changes. A Digits of 0 counts as unset and becomes 5, as on load.
    ''' </summary>
    Private Sub GetNumDigitsForDisplay()
        If VisualOutput.Digits = 0 Then VisualOutput.Digits = 5
        CMB_Digits.SelectedIndex = CommonControls.Find_ComboBox_ListIndex(CMB_Digits, ToSTR(VisualOutput.Digits))
    End Sub

End Class
