Partial Friend Class GraphData_Form

    ''' <summary>
    ''' Writes the pump versus system curve legend titles into Graphics.NumSetTitles from slot 1
    ''' on, in the order the curves are drawn: the pump curves, then the system curve, as on the
    ''' slurry graph. With one pump (NumPumps 1 or less) the pump curve is "&lt;PumpName&gt;
    ''' Curve". With several, each checked pump gets "&lt;PumpName&gt; J&lt;number&gt;" when the
    ''' individual curves are shown, followed by "Composite &lt;PumpName&gt; Curve" unless
    ''' IndividualOnly is set (pumps whose curves differ, shown one by one). Titles past the
    ''' array's upper bound are not written, and slots left over stay empty.
    ''' </summary>
    Private Sub SetPumpTitles(ByVal NumPumps As Integer, ByVal PumpName As String, ByVal IndividualOnly As Boolean)
        Dim Titles As New List(Of String)

        If NumPumps <= 1 Then
            Titles.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PumpName & " Curve", "", "", "", "", "", ""))
        Else
            If chk_PvSShowIndividualPumpCurves.CheckState = CheckState.Checked Then
                With chklst_PvSMultiplePumps
                    For i As Integer = 0 To .Items.Count - 1
                        If .GetItemChecked(i) Then
                            Titles.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, PumpName, "", "", "", "", "", "") & " J" & JctObj(JctIndexFromTag(.Items(i).Value)).Number)
                        End If
                    Next i
                End With
            End If
            If Not IndividualOnly Then
                Titles.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Composite " & PumpName & " Curve", "", "", "", "", "", ""))
            End If
        End If
        Titles.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "System Curve", "", "", "", "", "", ""))

        For Slot As Integer = 1 To Math.Min(Titles.Count, Graphics.NumSetTitles.GetUpperBound(0))
            Graphics.NumSetTitles(Slot) = Titles(Slot - 1)
        Next Slot
    End Sub

End Class
