' Validates the start and stop times typed for the transient graph before they are used, for
' whichever of the two transient modes the form is in: pipe data or junction data. For each mode
' the start and stop boxes must hold non-negative real numbers, the start must be strictly below
' the stop, and neither may exceed the transient control stop time once it is expressed in the
' x-axis units chosen in that mode's combo box. An empty box is first filled with 0. The first
' failed check clears the offending box, shows a message, puts focus back on that box and returns
' False.
Imports DevExpress.XtraCharts
Imports System.Math
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.Utils
Imports System.Windows.Forms.DataVisualization.Charting


Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True when the active mode's times are acceptable or the form is in some other usage
    ''' mode. The checks run in a fixed order, and each later CSingle conversion depends on the
    ''' TryParse check above it having passed for that box.
    ''' </summary>
    Private Function StartStop_Time_Status() As Boolean
        Dim ErrorString As String
        Dim ConversionFactor As Single
        Dim ParsedTime As Single

        ' The result starts as True, so any usage mode not listed below, and any input that passes
        ' every check, reports success.
        StartStop_Time_Status = True

        Select Case mFormUsageType
            Case formusageEnum.formusageTransientWHPipeData
                If String.IsNullOrEmpty(txt_TransientPipeStartTime.Text) Then
                    ' Assigning the integer 0 puts the text "0" in the box, so the CSingle
                    ' comparisons further down have a number to convert. If both boxes are empty,
                    ' both become 0; the start-greater-than-stop test then passes (0 > 0 is
                    ' false), and the equality test rejects the pair.
                    txt_TransientPipeStartTime.Text = 0
                Else
                    ' TryParse only decides whether the text is numeric. ParsedTime is not used
                    ' afterwards, and the text is converted again with CSingle in each later
                    ' comparison.
                    If Not Single.TryParse(txt_TransientPipeStartTime.Text, ParsedTime) Then
                        txt_TransientPipeStartTime.Text = ""
                        ErrorString = "Only real numbers are allowed for the start time. Please enter a new start time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientPipeStartTime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                    ' Zero is allowed as a start time, and only values below zero are rejected.
                    If CSingle(txt_TransientPipeStartTime.Text) < 0 Then
                        txt_TransientPipeStartTime.Text = ""
                        ErrorString = "The start time cannot be negative. Please enter a new start time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientPipeStartTime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                End If

                ' The stop box goes through the same steps as the start box: an empty box becomes
                ' 0, and non-numeric or negative text is rejected.
                If String.IsNullOrEmpty(txt_TransientPipeStoptime.Text) Then
                    txt_TransientPipeStoptime.Text = 0
                Else
                    If Not Single.TryParse(txt_TransientPipeStoptime.Text, ParsedTime) Then
                        txt_TransientPipeStoptime.Text = ""
                        ErrorString = "Only real numbers are allowed for the stop time. Please enter a new stop time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientPipeStoptime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                    If CSingle(txt_TransientPipeStoptime.Text) < 0 Then
                        txt_TransientPipeStoptime.Text = ""
                        ErrorString = "The stop time cannot be negative. Please enter a new stop time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientPipeStoptime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                End If


                ' When the order is wrong, the stop box is cleared and focused rather than the
                ' start box. Example: start 5 and stop 3 clears the stop box.
                If CSingle(txt_TransientPipeStartTime.Text) > CSingle(txt_TransientPipeStoptime.Text) Then
                    txt_TransientPipeStoptime.Text = ""
                    ErrorString = "The stop time cannot be less than the start time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientPipeStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' This test is separate from the one above, so equal times fail as well. Example:
                ' start 2 and stop 2 passes the greater-than test but fails here.
                If CSingle(txt_TransientPipeStartTime.Text) = CSingle(txt_TransientPipeStoptime.Text) Then
                    txt_TransientPipeStoptime.Text = ""
                    ErrorString = "The stop time must be greater than the start time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientPipeStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' ConversionFactor holds the control stop time converted from seconds into the
                ' unit named by the pipe x-axis combo, not a bare factor. Example: if the factor
                ' returned were 0.5, a 120-second control stop time would give a limit of 60 in
                ' the selected units.
                ConversionFactor = ComponentData.TransientControl.StopTimeSeconds * GetConversionFactor(eUnitsType.eTime, "Seconds", cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText)
                ' Only a start strictly above the limit fails, so a start equal to the limit
                ' passes this check. Such a start would still need a larger stop, which the next
                ' check rejects.
                If CSingle(txt_TransientPipeStartTime.Text) > ConversionFactor Then
                    txt_TransientPipeStartTime.Text = ""
                    ErrorString = "The start time must be less than the transient control stop time. Please enter a new start time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientPipeStartTime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' The same limit is computed again in the same pipe x-axis units, so both boxes
                ' are compared against one value.
                ConversionFactor = ComponentData.TransientControl.StopTimeSeconds * GetConversionFactor(eUnitsType.eTime, "Seconds", cmb_TransientPipeXUnits.RENVEVIAListSelectedNameText)
                ' A stop time equal to the limit passes. This is the last pipe check, so passing
                ' it leaves the result True.
                If CSingle(txt_TransientPipeStoptime.Text) > ConversionFactor Then
                    txt_TransientPipeStoptime.Text = ""
                    ErrorString = "The stop time must be less than the transient control stop time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientPipeStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                Else

                End If

            ' Junction mode repeats the pipe checks in the same order, using the junction start
            ' and stop boxes and the junction x-axis units combo.
            Case formusageEnum.formusageTransientWHJctData
                If String.IsNullOrEmpty(txt_TransientJunctionsStartTime.Text) Then
                    ' An empty junction start box becomes "0", just as in pipe mode, so the
                    ' comparisons below can convert it.
                    txt_TransientJunctionsStartTime.Text = 0
                Else
                    If Not Single.TryParse(txt_TransientJunctionsStartTime.Text, ParsedTime) Then
                        txt_TransientJunctionsStartTime.Text = ""
                        ErrorString = "Only real numbers are allowed for the start time. Please enter a new start time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientJunctionsStartTime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                    If CSingle(txt_TransientJunctionsStartTime.Text) < 0 Then
                        txt_TransientJunctionsStartTime.Text = ""
                        ErrorString = "The start time cannot be negative. Please enter a new start time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientJunctionsStartTime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                End If

                If String.IsNullOrEmpty(txt_TransientJunctionsStoptime.Text) Then
                    ' An empty junction stop box also becomes "0". If the start is also 0, the
                    ' equality test below then fails the pair.
                    txt_TransientJunctionsStoptime.Text = 0
                Else
                    If Not Single.TryParse(txt_TransientJunctionsStoptime.Text, ParsedTime) Then
                        txt_TransientJunctionsStoptime.Text = ""
                        ErrorString = "Only real numbers are allowed for the stop time. Please enter a new stop time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientJunctionsStoptime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                    If CSingle(txt_TransientJunctionsStoptime.Text) < 0 Then
                        txt_TransientJunctionsStoptime.Text = ""
                        ErrorString = "The stop time cannot be negative. Please enter a new stop time."
                        ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                        txt_TransientJunctionsStoptime.Focus()
                        StartStop_Time_Status = False
                        Exit Function
                    End If
                End If


                ' As in pipe mode, an ordering error clears and focuses the stop box.
                If CSingle(txt_TransientJunctionsStartTime.Text) > CSingle(txt_TransientJunctionsStoptime.Text) Then
                    txt_TransientJunctionsStoptime.Text = ""
                    ErrorString = "The stop time cannot be less than the start time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientJunctionsStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' Equal junction times are rejected, so a zero-length time range cannot pass.
                If CSingle(txt_TransientJunctionsStartTime.Text) = CSingle(txt_TransientJunctionsStoptime.Text) Then
                    txt_TransientJunctionsStoptime.Text = ""
                    ErrorString = "The stop time must be greater than the start time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientJunctionsStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' The limit is the control stop time in seconds converted into the junction x-axis
                ' units, so it can differ from the pipe limit when the two combos select different
                ' units.
                ConversionFactor = ComponentData.TransientControl.StopTimeSeconds * GetConversionFactor(eUnitsType.eTime, "Seconds", cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText)
                If CSingle(txt_TransientJunctionsStartTime.Text) > ConversionFactor Then
                    txt_TransientJunctionsStartTime.Text = ""
                    ErrorString = "The start time must be less than the transient control stop time. Please enter a new start time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientJunctionsStartTime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                End If
                ' The junction limit is recomputed from the same inputs before the stop box is
                ' compared with it.
                ConversionFactor = ComponentData.TransientControl.StopTimeSeconds * GetConversionFactor(eUnitsType.eTime, "Seconds", cmb_TransientJunctionsXUnits.RENVEVIAListSelectedNameText)
                ' A junction stop time equal to the limit is accepted. This is the final check, so
                ' passing it returns True.
                If CSingle(txt_TransientJunctionsStoptime.Text) > ConversionFactor Then
                    txt_TransientJunctionsStoptime.Text = ""
                    ErrorString = "The stop time must be less than the transient control stop time. Please enter a new stop time."
                    ShowMessage(ErrorString, vbOKOnly, MsgBoxStyle.Exclamation, Me)
                    txt_TransientJunctionsStoptime.Focus()
                    StartStop_Time_Status = False
                    Exit Function
                Else

                End If
        End Select

    End Function

End Class
