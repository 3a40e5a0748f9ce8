' Fills and manages the grid of suggested compressors and fans on this form. DisplayValidPumps
' clears the grid through ClearGrid, gets a display order from SortPumpObjects in SortedPumpIndex,
' writes one row per ValidDBPumps entry, and stores that entry's array index in the row's RowData.
' GetDatabaseForRow, GetDatabaseFilenameForRow, UpdatePumpFiledata and CreateOutdataText later
' read that RowData to find a row's source library. Editing any range text box calls ClearGrid, so
' old results are removed unless LoadFlag is set. The file also holds a line-based curve text
' parser, a button flash timer, a routine that expands one custom pump into one
' AllDBPumpsWithCurve entry per configuration, and debug listing helpers.
#Region "Imports"
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class PumpSuggestForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the results grid from ValidDBPumps in sorted order and then selects the first row.
    ''' Columns 2 to 7 hold either converted, formatted numbers or the special output text when a
    ''' value is not available.
    ''' </summary>
    Private Sub DisplayValidPumps()
        Dim ValidPumpIndex As Integer, MotorTypeText As String
        Dim CompressorType As String
        Dim TempData As Double, BEPFromCurveCFS As Double
        Dim RowNum As Integer

        Dim OldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ClearGrid()

        If NumValidDBPumps = 0 Then
            SizeGridGeneric(GRD_Pumps, 10, 0, False, False)
        Else
            ' Row 0 is the fixed header written by ClearGrid, so N pumps need N+1 rows; for
            ' example, 4 valid pumps fill rows 0 to 4.
            GRD_Pumps.Rows = NumValidDBPumps + 1

            ' This must run before the loop, because it fills SortedPumpIndex(1..NumValidDBPumps),
            ' which maps each display row to a ValidDBPumps index.
            SortPumpObjects()
            For RowNum = 1 To NumValidDBPumps
                ' Row RowNum shows the pump at SortedPumpIndex(RowNum), not ValidDBPumps(RowNum);
                ' for example, if sorting puts pump 3 first, row 1 shows pump 3.
                ValidPumpIndex = SortedPumpIndex(RowNum)

                GRD_Pumps.TextMatrix(RowNum, 0) = ToSTR(RowNum)
                GRD_Pumps.TextMatrix(RowNum, 1) = ValidDBPumps(ValidPumpIndex).CustomName
                MotorTypeText = ""
                CompressorType = ""
                With ValidDBPumps(ValidPumpIndex).JPump
                    ' A CurrentConfig of 0 or a negative RPM means there is no usable
                    ' configuration, so the RPM and impeller columns both get the special output
                    ' text instead of numbers.
                    If .CurrentConfig = 0 Then
                        MotorTypeText = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                        CompressorType = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                    ElseIf .PumpConfig(.CurrentConfig).RPM < 0 Then
                        MotorTypeText = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                        CompressorType = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                    Else
                        MotorTypeText = ToSTR(.PumpConfig(.CurrentConfig).RPM)
                        ' The diameter is shown only when it is non-negative and UnitsExist
                        ' accepts its unit string. It is printed in its own stored units and is
                        ' not converted.
                        If (.PumpConfig(.CurrentConfig).ImpellerDia < 0) Or (UnitsExist(.PumpConfig(.CurrentConfig).ImpellerDiaUnits) = False) Then
                            CompressorType = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                        Else
                            CompressorType = FormattedNumber(.PumpConfig(.CurrentConfig).ImpellerDia, 3, 3, 3) &
                                            " " & .PumpConfig(.CurrentConfig).ImpellerDiaUnits
                        End If
                    End If
                End With
                GRD_Pumps.TextMatrix(RowNum, 2) = MotorTypeText
                GRD_Pumps.TextMatrix(RowNum, 3) = CompressorType

                ' GetPumpRisePSID's result is scaled by Convert_From_Feet for the unit at index 0
                ' of PreferredUnits, then formatted to OutputData.Digits.
                TempData = GetPumpRisePSID(ValidDBPumps(ValidPumpIndex)) * Convert_From_Feet(ParameterData.PreferredUnits(0))
                GRD_Pumps.TextMatrix(RowNum, 4) = FormattedNumber(TempData, TempData, TempData, OutputData.Digits)

                ' A BEP flow of zero or less means no best efficiency point is available. Columns
                ' 5 to 7 then show the special output text, which also keeps the percent
                ' calculation from dividing by zero.
                BEPFromCurveCFS = GetPumpBEP_CFS(ValidDBPumps(ValidPumpIndex))
                If BEPFromCurveCFS > 0 Then
                    TempData = BEPFromCurveCFS * Convert_From_CFS(ParameterData.PreferredUnits(4))
                    GRD_Pumps.TextMatrix(RowNum, 5) = FormattedNumber(TempData, TempData, TempData, OutputData.Digits)

                    ' Mass flow at the BEP is the volume flow times OperatingDensity, converted by
                    ' Convert_from_lbm_s to the unit at index 5 of PreferredUnits.
                    TempData = BEPFromCurveCFS * OperatingDensity * Convert_from_lbm_s(ParameterData.PreferredUnits(5), -1, -1.0F, -1.0F)
                    GRD_Pumps.TextMatrix(RowNum, 6) = FormattedNumber(TempData, TempData, TempData, OutputData.Digits)

                    ' Operating flow as a percent of BEP flow; for example, an OperatingFlowCFS of
                    ' 8 against a BEP of 10 gives 80.
                    TempData = 100 * OperatingFlowCFS / BEPFromCurveCFS
                    GRD_Pumps.TextMatrix(RowNum, 7) = FormattedNumber(TempData, TempData, TempData, OutputData.Digits)
                Else
                    GRD_Pumps.TextMatrix(RowNum, 5) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                    GRD_Pumps.TextMatrix(RowNum, 6) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                    GRD_Pumps.TextMatrix(RowNum, 7) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                End If

                'Save the actual ValidPump array index for easy reference
                GRD_Pumps.RowData(RowNum) = ValidPumpIndex
            Next RowNum

            ' UpdatePumpFiledata(1) reads RowData(1), so it must run after the loop has stored
            ' every row's index. Setting Row to 1 first makes the top row the current one.
            If GRD_Pumps.Rows > 1 Then GRD_Pumps.Row = 1

            If NumValidDBPumps >= 1 Then UpdatePumpFiledata(1)

            ' For the internet source, Search stays disabled once results are shown; ClearGrid
            ' enables it again.
            If OPT_SourceDBType_Internet.Checked Then BTN_Search.Enabled = False

            ' The grid is sized again here, after the rows are filled. The empty branch above
            ' sizes a grid that holds only the header.
            SizeGridGeneric(GRD_Pumps, 10, 0, False, False)
            Cursor.Current = OldCursor
        End If
    End Sub
    ''' <summary>
    ''' Builds SortedPumpIndex, a 1-based map from display position to ValidDBPumps index, based on
    ''' the checked sort option. For both proximity sorts each pump gets a closeness ratio folded
    ''' into the range 0 to 1, and the values are sorted ascending; the alphabetical sort orders the
    ''' names.
    ''' </summary>
    Private Sub SortPumpObjects()
        Dim J As Integer
        Dim SortValue() As Single
        Dim SortString() As String
        Dim SortRightIntegerArray() As Integer
        Dim SortLeftIntegerArray() As Integer
        Dim SortType As PumpSortEnum

        ' Each array gets upper bound NumValidDBPumps, so index 0 is unused and entries 1 to N
        ' line up with ValidDBPumps positions.
        ReDim SortValue(NumValidDBPumps)
        ReDim SortString(NumValidDBPumps)
        ReDim SortRightIntegerArray(NumValidDBPumps)
        ReDim SortLeftIntegerArray(NumValidDBPumps)
        ReDim SortedPumpIndex(NumValidDBPumps)


        ' When EXE_Mode is set, run-time errors in the rest of this method are skipped instead of
        ' raised.
        If EXE_Mode Then On Error Resume Next

        Dim OldCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        ' Operating point proximity ranks pumps by the pressure ratio, and BEP proximity ranks
        ' them by the flow ratio.
        If OPT_Sort_OPProximity.Checked Then
            SortType = PumpSortEnum.PumpSortPressure
        ElseIf OPT_Sort_BEPProximity.Checked Then
            SortType = PumpSortEnum.PumpSortBEP
        ElseIf OPT_Sort_Alphabetically.Checked Then
            SortType = PumpSortEnum.PumpSortAlphabet
        End If

        For J = 1 To NumValidDBPumps
            ' Both index arrays start as the identity list 1 to N. The sort routine receives one
            ' of them together with the keys, and its contents afterwards are read as ValidDBPumps
            ' indices in sorted order.
            SortRightIntegerArray(J) = J
            SortLeftIntegerArray(J) = J
            Select Case SortType
                Case PumpSortEnum.PumpSortAlphabet
                    SortString(J) = ValidDBPumps(J).CustomName
                Case PumpSortEnum.PumpSortPressure
                    ' Pump rise divided by the required operating pressure, folded so that
                    ' oversized and undersized pumps compare alike: 0.8 stays 0.8 and 1.25 becomes
                    ' 0.8. A value of 1 is an exact match.
                    SortValue(J) = GetPumpRisePSID(ValidDBPumps(J)) / OperatingPressurePSID
                    If SortValue(J) > 1 Then SortValue(J) = 1 / SortValue(J)
                Case PumpSortEnum.PumpSortBEP
                    ' The flow ratio is folded the same way: an operating flow of 6 against a BEP
                    ' of 10 gives 0.6, and against a BEP of 5 it gives 1.2, folded to about 0.833.
                    SortValue(J) = OperatingFlowCFS / GetPumpBEP_CFS(ValidDBPumps(J))
                    If SortValue(J) > 1 Then SortValue(J) = 1 / SortValue(J)
            End Select
        Next J

        Select Case SortType
            Case PumpSortEnum.PumpSortAlphabet
                Sort_String_Array_With_LongData(SortString, SortLeftIntegerArray, NumValidDBPumps)
            Case PumpSortEnum.PumpSortPressure, PumpSortEnum.PumpSortBEP
                SortSingleArrayWithIntegerAscending(SortValue, SortRightIntegerArray, NumValidDBPumps)
        End Select

        ' The result is copied from the index array that the chosen sort worked on: the left array
        ' for alphabetical order, the right array for both proximity sorts.
        For J = 1 To NumValidDBPumps
            Select Case SortType
                Case PumpSortEnum.PumpSortAlphabet
                    SortedPumpIndex(J) = SortLeftIntegerArray(J)
                Case PumpSortEnum.PumpSortPressure, PumpSortEnum.PumpSortBEP
                    SortedPumpIndex(J) = SortRightIntegerArray(J)
            End Select
        Next J
        Cursor.Current = OldCursor
    End Sub
    ''' <summary>
    ''' Picks the starting entry of CMB_BasisPump. With one entry that entry is chosen; otherwise
    ''' the tag in column 0 of the selected row in FORMOutput's summary grid is turned into a
    ''' junction index and then into a list index.
    ''' </summary>
    Private Sub SelectInitialBasisPump()
        Dim NTag As Integer, JctIndex As Integer
        Dim ListIndex As Integer
        Dim Row As String

        If CMB_BasisPump.RENVEVIAList.Count = 0 Then Exit Sub
        If CMB_BasisPump.RENVEVIAList.Count = 1 Then
            CMB_BasisPump.SelectedIndex = 0
        Else
            With FORMOutput.GRDLST_Summary(1)
                If .Row > 0 Then
                    Row = .TextMatrix(.Row, 0)
                    NTag = CInteger(Row, False)
                    JctIndex = JctIndexFromTag(NTag)
                    ListIndex = CMB_BasisPump.RENVEVIAListGetIndex(JctIndex)
                    ' Only a positive list index is used; any other result selects entry 0.
                    If ListIndex > 0 Then
                        CMB_BasisPump.SelectedIndex = ListIndex
                    Else
                        CMB_BasisPump.SelectedIndex = 0
                    End If
                Else
                    CMB_BasisPump.SelectedIndex = 0
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Empties GRD_Pumps, rewrites its header row with unit labels from PreferredUnits, and resets
    ''' the library labels and buttons, since no result row is selected anymore. Nothing happens
    ''' while LoadFlag is set. By default all data rows are also dropped and the columns are
    ''' resized.
    ''' </summary>
    Private Sub ClearGrid(Optional ByRef ReSizeGrid As Boolean = True, Optional ByRef DeleteAllRows As Boolean = True)
        Dim ColNum As Integer

        If LoadFlag Then Exit Sub

        With GRD_Pumps
            .Clear()
            ' When DeleteAllRows is False the row count is kept, which leaves blank rows under the
            ' header.
            If DeleteAllRows Then .Rows = 1
            ' Column 0 gets no header text; DisplayValidPumps fills it with the row rank.
            .TextMatrix(0, 1) = "Compressor/Fan Name"
            .TextMatrix(0, 2) = "RPM"
            .TextMatrix(0, 3) = "Impeller Diameter"
            .TextMatrix(0, 4) = "Pressure" & vbCrLf & AddParen(ParameterData.PreferredUnits(11), False)
            .TextMatrix(0, 5) = "BEP" & vbCrLf & AddParen(ParameterData.PreferredUnits(4), False)
            .TextMatrix(0, 6) = "BEP" & vbCrLf & AddParen(ParameterData.PreferredUnits(5), False)
            .TextMatrix(0, 7) = "Percent of BEP"

            ' Header cells are centered at the top so the two-line unit headers line up. The rank
            ' column is centered, the name column is left-aligned, and all numeric columns are
            ' right-aligned.
            For ColNum = 0 To .Cols - 1
                .FixedAlignment(ColNum) = AlignmentSettings.flexAlignCenterTop
                If ColNum = 0 Then
                    .ColAlignment(ColNum) = AlignmentSettings.flexAlignCenterCenter
                ElseIf ColNum = 1 Then
                    .ColAlignment(ColNum) = AlignmentSettings.flexAlignLeftCenter
                Else
                    .ColAlignment(ColNum) = AlignmentSettings.flexAlignRightCenter
                End If
            Next ColNum

            If ReSizeGrid Then
                SizeGridGeneric(GRD_Pumps, 10, 0, False, False)

                ' AutoSize covers columns 1 to the last, so column 0 keeps the width that
                ' SizeGridGeneric gave it.
                .AutoSize(1, .Cols - 1, False, 0)
            End If
            .Refresh()
        End With

        LBL_Database.Text = "Library:"
        LBL_DatabaseFile.Text = "Library Filename:"
        BTN_Search.Enabled = True
        BTN_ShowPump.Enabled = False
    End Sub

    ''' <summary>
    ''' Scans DataFileLine(1..NumDataFileLines) for the curve whose quoted type text equals
    ''' curvetype, then collects either its five constants or its X/Y points. Headers are compared
    ''' with CurveTypeHeading, CurveSectionHeading, PointDataHeading and EndPointsHeading. Values
    ''' are taken from after the first "&gt;" up to the second "&lt;" of a line, as located by
    ''' GetPosOfNthCharacter. Points come back 0-based, and CurveDataFound reports whether the type
    ''' was matched.
    ''' </summary>
    Private Sub ParseIntelliquipCurveData(ByRef NumDataFileLines As Integer, ByRef DataFileLine() As String,
                                          ByRef curvetype As String, ByRef CurveConstants() As Double,
                                          ByRef XPoints() As Single, ByRef YPoints() As Single,
                                          ByRef NumberOfPoints As Integer, ByRef InterpolateCurve As Boolean,
                                          ByRef CurveDataFound As Boolean)

        Dim Pos1 As Integer, Pos2 As Integer, CurveDataIndex As Integer
        Dim PosStr As String
        Dim DataSectionHeader As String
        Dim Intellidef As String
        Dim i As Integer
        Dim dummy As Double
        Dim TestCase As String
        Dim CurveDataPtr As Integer
        Dim BlockSize As Integer

        ' i is the 1-based line cursor. Sections that read the lines after their header move i
        ' forward themselves, and the end of the loop adds one more.
        i = 1
        CurveDataIndex = 0
        NumberOfPoints = 0
        InterpolateCurve = True
        CurveDataFound = False

        'assume room for 100 points in data extraction
        BlockSize = 100
        ' The arrays start with 101 slots (0 to 100) and grow in steps of 100 below.
        ReDim XPoints(BlockSize)
        ReDim YPoints(BlockSize)

        Do Until i > NumDataFileLines
            'get the section if there is an equal sign in the data line
            Intellidef = DataFileLine(i)

            ' A line without "<" ahead of its "=" or ">", such as a blank line, gives no header
            ' and is skipped. The header runs from "<" through "=", or through ">" when there is
            ' no "=", so "<Point>" yields "<Point>".
            Pos1 = Intellidef.IndexOf("<")
            Pos2 = Intellidef.IndexOf("=") + 1
            If Pos2 = 0 Then
                Pos2 = Intellidef.IndexOf(">") + 1
            End If
            DataSectionHeader = If(Pos1 < 0 Or Pos2 <= Pos1, "", Intellidef.Substring(Pos1, Pos2 - Pos1))

            DataSectionHeader = CDecimalRead(DataSectionHeader)

            ' A curve type line resets the point count. It sets CurveDataFound only when its first
            ' quoted text equals curvetype, and a later type line that does not match leaves
            ' CurveDataFound unchanged.
            If DataSectionHeader = CurveTypeHeading Then
                NumberOfPoints = 0
                'get the curve data type
                PosStr = Chr(34)
                Pos1 = GetPosOfNthCharacter(Intellidef, PosStr, 1) + 1
                PosStr = Chr(34)
                Pos2 = GetPosOfNthCharacter(Intellidef, PosStr, 2)
                ' The text between the first and second double quotes is the curve type name.
                DataSectionHeader = Intellidef.Substring(Pos1, Pos2 - Pos1)
                TestCase = DataSectionHeader
                Select Case TestCase
                    Case curvetype
                        CurveDataFound = True
                End Select

            ElseIf (DataSectionHeader = CurveSectionHeading) And (CurveDataFound = True) Then
                'Get any constants in the curve section of the intellidef file
                If CurveDataIndex = 0 Then
                    ' The first curve section after a match reads the next five lines into
                    ' CurveConstants(0..4) and turns interpolation off. CurveConstants must
                    ' already have at least five slots.
                    CurveDataIndex = CurveDataIndex + 1
                    InterpolateCurve = False
                    For CurveDataPtr = 0 To 4
                        i = i + 1
                        Intellidef = DataFileLine(i)
                        PosStr = ">"
                        Pos1 = GetPosOfNthCharacter(Intellidef, PosStr, 1) + 1
                        PosStr = "<"
                        Pos2 = GetPosOfNthCharacter(Intellidef, PosStr, 2)
                        DataSectionHeader = Intellidef.Substring(Pos1, Pos2 - Pos1)
                        dummy = CDecimalRead(DataSectionHeader)
                        CurveConstants(CurveDataPtr) = dummy
                    Next CurveDataPtr
                Else
                    ' Any later curve section turns interpolation back on and sets the five
                    ' constants to zero.
                    InterpolateCurve = True
                    For CurveDataPtr = 0 To 4
                        CurveConstants(CurveDataPtr) = 0.0R
                    Next CurveDataPtr
                End If

            ElseIf (DataSectionHeader = PointDataHeading) And (CurveDataFound = True) Then
                'get a data point
                NumberOfPoints = NumberOfPoints + 1
                'if we exceed the block size, redimension the array to the new size
                If NumberOfPoints > BlockSize Then
                    BlockSize = BlockSize + 100
                    ReDim Preserve XPoints(BlockSize) 'Preserve the existing entries
                    ReDim Preserve YPoints(BlockSize) 'Preserve the existing entries
                End If
                ' A point heading is followed by an X line and then a Y line. Both are read here,
                ' so i moves past them.
                i = i + 1
                Intellidef = DataFileLine(i)
                'get X data
                PosStr = ">"
                Pos1 = GetPosOfNthCharacter(Intellidef, PosStr, 1) + 1
                PosStr = "<"
                Pos2 = GetPosOfNthCharacter(Intellidef, PosStr, 2)
                DataSectionHeader = Intellidef.Substring(Pos1, Pos2 - Pos1)
                ' Points are stored 0-based, while NumberOfPoints counts from 1.
                XPoints(NumberOfPoints - 1) = CDecimalRead(DataSectionHeader)

                i = i + 1
                Intellidef = DataFileLine(i)
                'get Y data
                PosStr = ">"
                Pos1 = GetPosOfNthCharacter(Intellidef, PosStr, 1) + 1
                PosStr = "<"
                Pos2 = GetPosOfNthCharacter(Intellidef, PosStr, 2)
                DataSectionHeader = Intellidef.Substring(Pos1, Pos2 - Pos1)
                YPoints(NumberOfPoints - 1) = CDecimalRead(DataSectionHeader)

            ElseIf (DataSectionHeader = EndPointsHeading) And (CurveDataFound = True) Then
                ' Reading stops at the end-of-points heading only after the wanted curve has been
                ' found; end headings before that are passed over.
                Exit Do
            End If
            i = i + 1
        Loop

        'Preserve the proper number of point entries
        If NumberOfPoints > 0 Then
            ReDim Preserve XPoints(NumberOfPoints - 1)
            ReDim Preserve YPoints(NumberOfPoints - 1)
        End If

    End Sub
    ''' <summary>
    ''' Flashes BTN_Search while it is visible and enabled and LoadFlag is not set. Each tick
    ''' toggles the back color, and ButtonFlashCount rises only when switching to FlashColor. For
    ''' example, a NumFlashes of 3 takes six ticks: three colored phases, two plain ones, then a
    ''' final tick that stops the timer and restores the Control color.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(eventSender As Object, eventArgs As EventArgs) Handles TIM_ButtonFlash.Tick
        Dim btnFlash As Button

        btnFlash = BTN_Search

        With btnFlash
            If .Visible And .Enabled And Not LoadFlag Then
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = SystemColors.Control
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' This handler and the four below clear the grid, because a changed range value makes the
    ''' listed suggestions out of date.
    ''' </summary>
    Private Sub TXT_BEPHigh_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_BEPHigh.TextChanged
        ClearGrid()
    End Sub
    Private Sub TXT_BEPLow_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_BEPLow.TextChanged
        ClearGrid()
    End Sub
    Private Sub TXT_HeadHigh_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_HeadHigh.TextChanged
        ClearGrid()
    End Sub
    Private Sub TXT_HeadLow_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_HeadLow.TextChanged
        ClearGrid()
    End Sub
    Private Sub TXT_NPSHLow_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles TXT_NPSHLow.TextChanged
        ClearGrid()
    End Sub
    ''' <summary>
    ''' Shows the library name and file name for the given grid row, selects that whole row, and
    ''' enables the show and apply buttons. A row of 0 or less moves the selection to the header and
    ''' disables both buttons. The file name is shortened by TrimFileName with a limit of 120.
    ''' </summary>
    Private Sub UpdatePumpFiledata(Optional ByRef Row As Integer = 1)
        If Row > 0 Then
            LBL_Database.Text = "Library: "
            LBL_DatabaseFile.Text = "Library Filename: "

            LBL_Database.Text = LBL_Database.Text & GetDatabaseForRow(Row)
            LBL_DatabaseFile.Text = LBL_DatabaseFile.Text & TrimFileName(GetDatabaseFilenameForRow(Row), 120)

            With GRD_Pumps
                ' Setting Col 0 and ColSel to the last column extends the selection across the
                ' full row. Row itself is not changed here; DisplayValidPumps sets it to 1 before
                ' calling.
                .RowSel = Row
                .Col = 0
                .ColSel = .Cols - 1
                .Refresh()
            End With

            BTN_ShowPump.Enabled = True
            BTN_ApplyPumpData.Enabled = True
        Else
            With GRD_Pumps
                .Row = 0
                .RowSel = 0
            End With
            BTN_ShowPump.Enabled = False
            BTN_ApplyPumpData.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds export text from the basis pump's operating data, the proximity range inputs, and
    ''' every grid row, with fields joined by the separator for SepType.
    ''' </summary>
    Private Function CreateOutdataText(ByRef SepType As sepTypeEnum) As String
        Dim SepCharacter As String
        Dim RowNum As Integer, ColNum As Integer
        Dim TempStr As String

        SepCharacter = GetSepTypeCharacter(SepType)
        TempStr = "Suggested Compressors/Fans"
        TempStr = TempStr & vbCrLf
        TempStr = TempStr & vbCrLf & CMB_BasisPump.Text & " Operating Data:"
        TempStr = TempStr & vbCrLf & LBL_OperatingHeadHeader.Text & SepCharacter & LBL_OperatingHead.Text
        TempStr = TempStr & vbCrLf & LBL_OperatingFlowHeader.Text & SepCharacter & LBL_OperatingFlow.Text
        TempStr = TempStr & vbCrLf
        TempStr = TempStr & vbCrLf & "Compressor/Fan Pressure Proximity:"
        TempStr = TempStr & vbCrLf & LBL_HeadHigh.Text & SepCharacter & TXT_HeadHigh.Text
        TempStr = TempStr & vbCrLf & LBL_HeadLow.Text & SepCharacter & TXT_HeadLow.Text
        TempStr = TempStr & vbCrLf & LBL_BEPHigh.Text & SepCharacter & TXT_BEPHigh.Text
        TempStr = TempStr & vbCrLf & LBL_BEPLow.Text & SepCharacter & TXT_BEPLow.Text
        TempStr = TempStr & vbCrLf

        With GRD_Pumps
            For RowNum = 0 To .Rows - 1
                ColNum = 0
                If RowNum = 0 Then
                    ' Header cells go through Non_vbCrLf_String because the unit headers contain
                    ' line breaks that would otherwise split the header line.
                    TempStr = TempStr & vbCrLf & Non_vbCrLf_String(.TextMatrix(RowNum, ColNum))
                Else
                    TempStr = TempStr & vbCrLf & .TextMatrix(RowNum, ColNum)
                End If
                For ColNum = 1 To .Cols - 1
                    If RowNum = 0 Then
                        TempStr = TempStr & SepCharacter & Non_vbCrLf_String(.TextMatrix(RowNum, ColNum))
                    Else
                        TempStr = TempStr & SepCharacter & .TextMatrix(RowNum, ColNum)
                    End If
                Next ColNum
                ' Each data row ends with its library name and file name. The header row gets two
                ' empty fields there instead, so every line has the same field count.
                If RowNum = 0 Then
                    TempStr = TempStr & SepCharacter & SepCharacter
                Else
                    TempStr = TempStr & SepCharacter & GetDatabaseForRow(RowNum)
                    TempStr = TempStr & SepCharacter & GetDatabaseFilenameForRow(RowNum)
                End If
            Next RowNum
        End With
        Return TempStr
    End Function
    ''' <summary>
    ''' Returns the library description for a grid row, chosen by whichever source option is
    ''' checked. Per-pump sources look up IconIndex on the ValidDBPumps entry whose index is saved
    ''' in RowData. The result is Nothing when Row is 0 or less or when no option is checked.
    ''' </summary>
    Private Function GetDatabaseForRow(Optional ByRef Row As Integer = 1) As String
        Dim DBIndex As Integer

        If Row > 0 Then
            DBIndex = GRD_Pumps.RowData(Row)
            If OPT_SourceDBType_AvailableExternal.Checked Then
                GetDatabaseForRow = EngDBDescription(SourceDBNum)
            ElseIf OPT_SourceDBType_AllConnected.Checked Then
                GetDatabaseForRow = DatabaseObj(ValidDBPumps(DBIndex).IconIndex).Description
            ElseIf OPT_SourceDBType_LocalUserDB.Checked Then
                GetDatabaseForRow = EngDBDescription(2)
            ElseIf OPT_SourceDBType_Other.Checked Then
                GetDatabaseForRow = TempSourceDBObj.Description
            ElseIf OPT_SourceDBType_AllAvailable.Checked Then
                GetDatabaseForRow = EngDBDescription(ValidDBPumps(DBIndex).IconIndex)
            ElseIf OPT_SourceDBType_Internet.Checked Then
                GetDatabaseForRow = "Internet"
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same choice of source as GetDatabaseForRow but returns the file name. For the
    ''' internet source this is the text of CMB_InternetDatabase.
    ''' </summary>
    Private Function GetDatabaseFilenameForRow(Optional ByRef Row As Integer = 1) As String
        Dim DBIndex As Integer

        If Row > 0 Then
            DBIndex = GRD_Pumps.RowData(Row)
            If OPT_SourceDBType_AvailableExternal.Checked Then
                GetDatabaseFilenameForRow = EngDBFilename(SourceDBNum)
            ElseIf OPT_SourceDBType_AllConnected.Checked Then
                GetDatabaseFilenameForRow = DatabaseObj(ValidDBPumps(DBIndex).IconIndex).FileName
            ElseIf OPT_SourceDBType_LocalUserDB.Checked Then
                GetDatabaseFilenameForRow = EngDBFilename(2)
            ElseIf OPT_SourceDBType_Other.Checked Then
                GetDatabaseFilenameForRow = TempSourceDBObj.FileName
            ElseIf OPT_SourceDBType_AllAvailable.Checked Then
                GetDatabaseFilenameForRow = EngDBFilename(ValidDBPumps(DBIndex).IconIndex)
            ElseIf OPT_SourceDBType_Internet.Checked Then
                GetDatabaseFilenameForRow = CMB_InternetDatabase.Text
            End If
        End If
    End Function
    ''' <summary>
    ''' Appends one AllDBPumpsWithCurve entry for each configuration of LocalTempPump, growing the
    ''' array by one each time; for example, a pump with 3 configurations adds entries N+1 to N+3.
    ''' Each entry gets the pump data through CopyJctTypeFrom and its own CurrentConfig. DBSourceNum
    ''' is kept in IconIndex and TempIndex in IconRotation.
    ''' </summary>
    Private Sub CopyCustomDataToAllDBPumps(ByRef LocalTempPump As CustomJct, ByRef TempIndex As Integer)
        Dim ConfigIndex As Integer
        Dim NumConfigsInPump As Integer
        Dim LocalJctObject As JunctionCommon
        NumConfigsInPump = LocalTempPump.InternalJctObj.NumConfigs
        ' ***************************************************************************************************************************
        ' * Now add one entry to the AllDBPumpsWithCurve array for each configuration of the pump.
        ' ***************************************************************************************************************************
        For ConfigIndex = 1 To NumConfigsInPump
            NumDBPumpsWithCurve = NumDBPumpsWithCurve + 1
            ReDim Preserve AllDBPumpsWithCurve(NumDBPumpsWithCurve)
            LocalJctObject = Nothing
            ' A new wrapper around the custom pump is built on each pass and is used only as the
            ' source of the copy.
            LocalJctObject = New JunctionCommon
            LocalJctObject.InitializeJctType(17)
            LocalJctObject.SetInternalToCustomJct(LocalTempPump)
            AllDBPumpsWithCurve(NumDBPumpsWithCurve) = New JunctionCommon
            AllDBPumpsWithCurve(NumDBPumpsWithCurve).InitializeJctType(17)

            AllDBPumpsWithCurve(NumDBPumpsWithCurve).JPump.CopyJctTypeFrom(LocalJctObject, 0)
            ' CurrentConfig counts from 1 here, matching the loop; DisplayValidPumps treats 0 as
            ' having no configuration.
            AllDBPumpsWithCurve(NumDBPumpsWithCurve).JPump.CurrentConfig = ConfigIndex
            AllDBPumpsWithCurve(NumDBPumpsWithCurve).CustomName = LocalTempPump.CustomName
            AllDBPumpsWithCurve(NumDBPumpsWithCurve).IconIndex = LocalTempPump.DBSourceNum
            AllDBPumpsWithCurve(NumDBPumpsWithCurve).IconRotation = TempIndex
        Next ConfigIndex
        LocalJctObject = Nothing
    End Sub
    ''' <summary>
    ''' Writes the count and names of TempPump entries 1 to NumTempPumps to the debug output. The
    ''' next two methods do the same for AllDBPumpsWithCurve and ValidDBPumps.
    ''' </summary>
    Private Sub DebugPrintTempPump()
        Dim TempIndex As Integer

        Debug.Print("Number of TempPumps= " & ToSTR(NumTempPumps))
        For TempIndex = 1 To NumTempPumps
            Debug.Print(TempPump(TempIndex).CustomName)
        Next

    End Sub
    Private Sub DebugPrintAllDBPumps()
        Dim ConfigIndex As Integer

        Debug.Print("Number of ALLDBPumps= " & ToSTR(NumDBPumpsWithCurve))
        For ConfigIndex = 1 To NumDBPumpsWithCurve
            Debug.Print(AllDBPumpsWithCurve(ConfigIndex).CustomName)
        Next
    End Sub
    Private Sub DebugPrintValidPumps()
        Dim ConfigIndex As Integer

        Debug.Print("Number of ValidDBPumps= " & ToSTR(NumValidDBPumps))
        For ConfigIndex = 1 To NumValidDBPumps
            Debug.Print(ValidDBPumps(ConfigIndex).CustomName)
        Next
    End Sub


End Class
