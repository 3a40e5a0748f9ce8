' Builds parts of the general results display after a solve, writing into shared FORMOutput
' controls. Junction deltas go into a new tab that hosts summary grid slot 9: one row per
' configured delta, with the down-junction value subtracted from the up-junction value. The
' pressure scan walks every pipe's inlet, outlet and, for segmented pipes, intermediate extremes.
' It compares them in the values' own units and converts only the two winners before listing them,
' and only for steady analysis. OutputData.Digits is shared state: the delta table caps it at five
' and must restore it before returning.
Partial Module SolveMod
    ''' <summary>
    ''' Builds the Junction Deltas tab, one grid row per entry in JctDeltas(1..NumJctDeltas).
    ''' </summary>
    Private Sub DispGenJctDeltas()
        ' --------------------------------------------------------------
        ' Displays junction parameter deltas
        ' --------------------------------------------------------------
        Dim I As Integer
        Dim J As Integer
        Dim SaveDigits As Integer
        Dim K As Integer
        Dim D1 As Single
        Dim D2 As Single
        Dim tstr As String
        Dim str2 As String
        Dim BlankDeltaStr As String

        ' With no deltas, no tab is added and Digits is never touched.
        If NumJctDeltas = 0 Then Exit Sub
        ' The saved value is written back at the end, so any new exit path after this point must
        ' restore it too.
        SaveDigits = OutputData.Digits
        If OutputData.Digits > 5 Then OutputData.Digits = 5
        ' This text replaces the value whenever either endpoint lacks a usable result.
        BlankDeltaStr = GetSpecialOutputTextNA()

        With FORMOutput.TAB_GeneralOutput
            Dim NewTabPage As New RENVEVIATabPage
            With NewTabPage
                .Name = "Junction_Deltas"
                .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Junction Deltas")
                .Tag = FORMOutput.GridTagSummary(9)
                .Controls.Add(FORMOutput.GRDLST_Summary(9))
                .BackColor = System.Drawing.SystemColors.Control
            End With
            FORMOutput.GRDLST_Summary(9).Dock = System.Windows.Forms.DockStyle.Fill
            .TabPages.Add(NewTabPage)
        End With

        With FORMOutput.GRDLST_Summary(9)
            ' Make grid
            .Clear()
            .Tag = "Junction Deltas"
            .Cols = 5
            ' Row 0 holds the two-line headings and rows 1..NumJctDeltas hold one delta each.
            .Rows = NumJctDeltas + 1
            .InitRENVEVIAGrid(FORMOutput.Name, True)
            .Row = 0

            ' Make column headings
            .Col = 0
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Parameter") & vbCrLf & _
                LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type")
            SetGridColAlignment(FORMOutput.GRDLST_Summary(9), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            .Col = 1
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "From") & vbCrLf & _
                LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
            SetGridColAlignment(FORMOutput.GRDLST_Summary(9), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            .Col = 2
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "To") & vbCrLf & _
                LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Jct")
            SetGridColAlignment(FORMOutput.GRDLST_Summary(9), C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            .Col = 3
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Parameter") & vbCrLf & _
                LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Value")
            ' Unlike the other columns, the value column is right-aligned.
            SetGridColAlignment(FORMOutput.GRDLST_Summary(9), C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            .Col = 4
            .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Parameter") & vbCrLf & _
                LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Units")
            ' The units column is left-aligned.
            SetGridColAlignment(FORMOutput.GRDLST_Summary(9), C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, .Col, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
        End With

        ' J is the row being written; since every delta writes a row, it ends equal to
        ' NumJctDeltas.
        J = 0
        For I = 1 To NumJctDeltas
            ' The junction references are signed tags: positive marks the junction inlet and
            ' negative its outlet, as the labels below show.
            D1 = GetJctDeltaValue(I, JctDeltas(I).UpJct)
            D2 = GetJctDeltaValue(I, JctDeltas(I).DownJct)
            ' Values at or below the special output flag are markers rather than results, so the
            ' difference is computed only when both sides exceed it. For example, D1 = 120 and D2
            ' = 95 give 25.
            If D1 > GetSpecialOutputFlags(0, True) And D2 > GetSpecialOutputFlags(0, True) Then
                D1 = D1 - D2
                tstr = GetDeltaSymbol(JctDeltas(I).DeltaType)
                ' The sign is stripped before lookup because JctIndexFromTag takes the bare tag.
                K = JctIndexFromTag(System.Math.Abs(JctDeltas(I).UpJct))
                If JctDeltas(I).UpJct > 0 Then
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "inlet") & ")"
                Else
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "outlet") & ")"
                End If
                tstr = tstr & vbTab & JctObj(K).NumberAndName(False, 1, False) & str2

                K = JctIndexFromTag(System.Math.Abs(JctDeltas(I).DownJct))
                If JctDeltas(I).DownJct > 0 Then
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "inlet") & ")"
                Else
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "outlet") & ")"
                End If
                tstr = tstr & vbTab & JctObj(K).NumberAndName(False, 1, False) & str2
                ' The number is formatted with the Digits value capped above, so it shows at most
                ' five digits.
                tstr = tstr & vbTab & FormattedNumber(D1, D1, D1, ComponentData.OutputData.Digits)
                tstr = tstr & vbTab & JctDeltas(I).JctDeltaUnits
            Else
                ' This builds the same type and junction labels as above, but puts the
                ' not-available text in the value column.
                tstr = GetDeltaSymbol(JctDeltas(I).DeltaType)
                K = JctIndexFromTag(System.Math.Abs(JctDeltas(I).UpJct))
                If JctDeltas(I).UpJct > 0 Then
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "inlet") & ")"
                Else
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "outlet") & ")"
                End If
                tstr = tstr & vbTab & JctObj(K).NumberAndName(False, 1, False) & str2

                K = JctIndexFromTag(System.Math.Abs(JctDeltas(I).DownJct))
                If JctDeltas(I).DownJct > 0 Then
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "inlet") & ")"
                Else
                    str2 = "  (" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "outlet") & ")"
                End If
                tstr = tstr & vbTab & JctObj(K).NumberAndName(False, 1, False) & str2
                tstr = tstr & vbTab & BlankDeltaStr
                tstr = tstr & vbTab & JctDeltas(I).JctDeltaUnits
            End If
            With FORMOutput.GRDLST_Summary(9)
                J += 1
                ' Selecting all columns of row J and assigning tab-separated text to Clip places
                ' each piece in the next column.
                .RowSel = J
                .Row = J
                .Col = 0
                .ColSel = .Cols - 1
                .Clip = tstr
            End With
        Next I

        With FORMOutput.GRDLST_Summary(9)
            .AutoSizeCols()
            ' Row and Col of -1 leave no cell selected, and the grid scrolls back to its first
            ' data row and column.
            .Row = -1
            .Col = -1
            .TopRow = 1
            .LeftCol = 1
        End With

        ' This restores the digit count changed at the start.
        OutputData.Digits = SaveDigits
    End Sub
    Private Sub DispGenJetPump()
    End Sub
    ''' <summary>
    ''' Finds the highest and lowest static pressure over all pipes and reports where each occurs.
    ''' </summary>
    Private Sub DispGenPress()
        ' --------------------------------------------------------------
        ' display pressure output
        ' --------------------------------------------------------------

        Dim MaxP As Double
        Dim MinP As Double
        Dim MaxPipe As Integer
        Dim MinPipe As Integer
        Dim MaxPos As Integer
        Dim MinPos As Integer
        ' Location(1..3) is indexed by MaxPos or MinPos. Element 0 is never used, and a position
        ' of 0 means nothing valid was found.
        Dim Location(3) As String
        Dim Tstr As String
        Dim I As Integer
        Dim PressureIsUnsteady As Boolean
        Dim ThisFileMaxPress As Single
        Dim ThisFileMinPress As Single
        Dim start As Single
        Dim noend As Single

        FORMOutput.LST_GeneralOutput.Items.Add("")
        Location(1) = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Inlet")
        Location(2) = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Outlet")
        Location(3) = " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Intermediate Elevation")

        ' The start values 1E30 and -1E30 are replaced by the first valid pressure found.
        MinP = 10 ^ 30
        MaxP = -MinP

        For I = 1 To MaxPipeIndex
            ' Only pipes with more than one length segment contribute intermediate extremes (codes
            ' 6 and 5), reported as position 3.
            If PipeObj(I).NumLengthSegments > 1 Then
                PressureIsUnsteady = True
                ThisFileMinPress = MaxMinPipePress(I, 6, False, False, True)
                ThisFileMaxPress = MaxMinPipePress(I, 5, False, False, True)
            Else
                PressureIsUnsteady = False
            End If

            start = MaxMinPipePress(I, 1, False, False, True)
            ' Values at or below the special output flag are skipped. A single valid value can set
            ' both the maximum and the minimum.
            If start > GetSpecialOutputFlags(0, True) Then
                ' Comparisons are strict, so on a tie the earlier pipe and the earlier position
                ' are kept.
                If start > MaxP Then
                    MaxP = start
                    MaxPipe = PipeObj(I).Number
                    MaxPos = 1
                End If

                If start < MinP Then
                    MinP = start
                    MinPipe = PipeObj(I).Number
                    MinPos = 1
                End If
            End If

            noend = MaxMinPipePress(I, 2, False, False, True)
            If noend > GetSpecialOutputFlags(0, True) Then
                If noend > MaxP Then
                    MaxP = noend
                    MaxPipe = PipeObj(I).Number
                    MaxPos = 2
                End If

                If noend < MinP Then
                    MinP = noend
                    MinPipe = PipeObj(I).Number
                    MinPos = 2
                End If
            End If

            If PressureIsUnsteady = True Then
                ' An intermediate value that is nearly equal to the current maximum is ignored, so
                ' the inlet or outlet location is kept instead of position 3.
                If ThisFileMaxPress > GetSpecialOutputFlags(0, True) AndAlso NearRealNumbers(MaxP, ThisFileMaxPress, 0.99999) = False Then
                    If ThisFileMaxPress > MaxP Then
                        MaxP = ThisFileMaxPress
                        MaxPipe = PipeObj(I).Number
                        MaxPos = 3
                    End If
                End If

                ' The same near-equality check keeps an end location for the minimum.
                If ThisFileMinPress > GetSpecialOutputFlags(0, True) AndAlso NearRealNumbers(MinP, ThisFileMinPress, 0.99999) = False Then
                    If ThisFileMinPress < MinP Then
                        MinP = ThisFileMinPress
                        MinPipe = PipeObj(I).Number
                        MinPos = 3
                    End If
                End If
            End If
        Next I

        ' Conversion happens once, after the scan, so all comparisons above use the same
        ' unconverted units. If nothing was found the sentinels are converted but never shown,
        ' because the positions stay 0.
        MaxP = ConvertPressure(MaxP, "", ComponentData.ParameterData.PreferredUnits(6), -1)
        MinP = ConvertPressure(MinP, "", ComponentData.ParameterData.PreferredUnits(6), -1)

        If MaxPos > 0 Then
            ' Extremes are reported only for steady analysis; in any other analysis type nothing
            ' is added after the blank line.
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                ' The language template's xxxx receives the value plus its display unit, and yyyy
                ' receives the pipe number plus its location label.
                Tstr = LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, _
                                                "Maximum Static Pressure is xxxx at Pipe yyyy" _
                                                , FormattedNumber(MaxP, System.Math.Abs(MaxP), System.Math.Abs(MaxP), ComponentData.OutputData.Digits) & " " & GetCustomDisplayUnit(6, ComponentData.ParameterData.PreferredUnits(6).Trim) _
                                                , ToSTR(MaxPipe) & Location(MaxPos))

                FORMOutput.LST_GeneralOutput.Items.Add(Tstr)
            End If
        End If

        If MinPos > 0 Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                Tstr = LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, _
                                                "Minimum Static Pressure is xxxx at Pipe yyyy" _
                                                , FormattedNumber(MinP, System.Math.Abs(MinP), System.Math.Abs(MinP), ComponentData.OutputData.Digits) & " " & GetCustomDisplayUnit(6, ComponentData.ParameterData.PreferredUnits(6).Trim) _
                                                , ToSTR(MinPipe) & Location(MinPos))

                FORMOutput.LST_GeneralOutput.Items.Add(Tstr)
            End If
        End If
    End Sub
    Private Sub DispGenTemp()
        'Temperature output -- not used
    End Sub
    ''' <summary>
    ''' Each pipe computes its own orientation; this just visits every index from 1 to MaxPipeIndex.
    ''' </summary>
    Private Sub SetPipeOrientation()
        ' --------------------------------------------------------------
        ' set pipe orientation for all pipes
        ' --------------------------------------------------------------
        Dim I As Integer

        For I = 1 To MaxPipeIndex
            PipeObj(I).SetPipeOrientation()
        Next I
    End Sub
    Private Sub DispGenPFAData(Optional ByRef SetupOutput As Boolean = True, Optional ByRef TimeStep As Integer = -1)
        ' --------------------------------------------------------------
        ' Display summary of general PFA results
        ' --------------------------------------------------------------
        Dim WriteFile As Boolean = False

        FORMMDI.displayStatus("Preparing Output -- PFA Results")
        ' DoEvents lets the status text repaint before the output work continues.
        System.Windows.Forms.Application.DoEvents()

        ' The tab is created only when SetupOutput is true. A later call with False reuses the tab
        ' that already holds LST_PFA.
        If SetupOutput Then
            With FORMOutput.TAB_GeneralOutput
                Dim NewTabPage As New RENVEVIATabPage
                With NewTabPage
                    .Name = "Pulsation_Summary"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pulsation Summary")
                    .Tag = "Pulsation Summary"
                    .Controls.Add(FORMOutput.LST_PFA)
                    .BackColor = System.Drawing.SystemColors.Control
                End With
                FORMOutput.LST_PFA.Dock = System.Windows.Forms.DockStyle.Fill
                .TabPages.Add(NewTabPage)
            End With
        End If
        ' The list is cleared on every call, so each call starts from an empty pulsation summary.
        FORMOutput.LST_PFA.Items.Clear()
    End Sub
End Module
