' Builds a color map for a report view, which is a list of thresholds, each with a comparison
' operator and a color, tied to one output parameter, and stores it per input/output type.
' LoadColorMapList fills the parameter list according to InOutType and the application number.
' SetupColorMapGrid and SetColorMapGridHeading prepare a four-column grid that AddColorMapToGrid
' fills from the parallel ColorMapValue, ColorMapOperator and ColorMapColor arrays.
' EnableOrDisableButtons keeps the buttons in step with the row count. TransferColorMap copies the
' arrays, the selected parameter, units, absolute flag and option bits into VisualOutput slots
' indexed by InOutType.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents OPT_ShowSelectedPipeResults As System.Windows.Forms.RadioButton
    Friend WithEvents VerticalLine As System.Windows.Forms.Panel
    Friend WithEvents PNL_Filter As System.Windows.Forms.Panel
    Public WithEvents LBL_InOutDescription_DisplayParameters As System.Windows.Forms.Label

    ''' <summary>
    ''' Selects which VisualOutput slot this form reads and writes; the stored arrays are sized with
    ''' first dimension 2, so slots 0 to 2 exist, and LoadColorMapList offers a fixed short list for
    ''' 0 and app-dependent lists for 1 and 2.
    ''' </summary>
    Dim InOutType As Integer

    ''' <summary>
    ''' Count of map entries held in the three parallel arrays below, which are used from index 1 to
    ''' NumMaps; index 0 is not read by this code.
    ''' </summary>
    Dim NumMaps As Integer
    Dim ColorMapValue() As Single
    Dim ColorMapOperator() As Integer
    Dim ColorMapColor() As Integer
    ''' <summary>
    ''' When this is -1, TransferColorMap recalls the saved options before writing the database
    ''' flag, even if the database default would not ask for it.
    ''' </summary>
    Dim ResetDBFlag As Integer

    ''' <summary>
    ''' Marks this type's control as opened in VisualOutput and disposes the form's controls; any
    ''' exception is swallowed so closing is never interrupted.
    ''' </summary>
    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            VisualOutput.VRCtrlOpened(InOutType) = True
            CommonControls.DisposeControls(Me)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a tab-delimited row whose column 0 stays empty (hidden at width 0), column 1 holds
    ''' the operator text, column 2 the value, and column 3 only a back color. RowNumber 0 means
    ''' append: with a header and two maps (Rows = 3), AddItem makes Rows = 4 and RowNumber becomes
    ''' 3, so the color lands on the new row. Any other RowNumber inserts the row at that position.
    ''' </summary>
    Private Sub AddColorMapToGrid(ByVal MapIndex As Integer, ByVal RowNumber As Integer)
        ' In EXE_Mode a failing step, such as a MapIndex outside the arrays, is skipped and the
        ' rest of the method still runs.
        If EXE_Mode Then On Error Resume Next
        Dim NewItem As String = vbTab & Oper(ColorMapOperator(MapIndex)) & vbTab & CStr(ColorMapValue(MapIndex)) & vbTab
        With GRD_ColorMap
            If RowNumber = 0 Then
                .AddItem(NewItem)
                RowNumber = .Rows - 1
            Else
                .AddItem(NewItem, RowNumber)
            End If
            ' A color of 0 or less does not paint its own cell, and the entry borrows the first
            ' map's color instead; this requires index 1 of ColorMapColor to exist.
            If ColorMapColor(MapIndex) > 0 Then
                .Cell(CellPropertySettings.flexcpBackColor, RowNumber, 3) = ColorTranslator.FromOle(ColorMapColor(MapIndex))
            Else
                .Cell(CellPropertySettings.flexcpBackColor, RowNumber, 3) = ColorTranslator.FromOle(ColorMapColor(1))
            End If

            ' Row 0 is the heading, so Rows > 2 means at least two maps, the minimum for reversing
            ' a color spread, and Rows > 1 below means at least one map to remove.
            If GRD_ColorMap.Rows > 2 And ButtonReverseColorSpread.Enabled = False Then
                ButtonReverseColorSpread.Enabled = True
            End If

            If GRD_ColorMap.Rows > 1 And (BTN_RemoveColor_ClearAll.Enabled = False Or BTN_RemoveColor_RemoveSetting.Enabled = False) Then
                BTN_RemoveColor_ClearAll.Enabled = True
                BTN_RemoveColor_RemoveSetting.Enabled = True
            End If

            EnableOrDisableButtons()

            ' AutoSizeCols would widen the hidden column 0 and resize the operator column, so both
            ' widths are forced back after it.
            .AutoSizeCols()
            .ColWidth(0) = 0
            .ColWidth(1) = 35
        End With
    End Sub

    ''' <summary>
    ''' Rows counts the heading plus one row per map. Reverse is enabled only with two or more maps,
    ''' and clear/remove only with one or more. Each button changes only when its state differs from
    ''' the target. For example, removing down to one map gives Rows = 2, which disables Reverse but
    ''' leaves Remove enabled.
    ''' </summary>
    Private Sub EnableOrDisableButtons()
        If GRD_ColorMap.Rows > 2 And ButtonReverseColorSpread.Enabled = False Then
            ButtonReverseColorSpread.Enabled = True
        ElseIf GRD_ColorMap.Rows <= 2 And ButtonReverseColorSpread.Enabled = True Then
            ButtonReverseColorSpread.Enabled = False
        End If

        If GRD_ColorMap.Rows > 1 And (BTN_RemoveColor_ClearAll.Enabled = False Or BTN_RemoveColor_RemoveSetting.Enabled = False) Then
            BTN_RemoveColor_ClearAll.Enabled = True
            BTN_RemoveColor_RemoveSetting.Enabled = True
        ElseIf GRD_ColorMap.Rows <= 1 And (BTN_RemoveColor_ClearAll.Enabled = True Or BTN_RemoveColor_RemoveSetting.Enabled = True) Then
            BTN_RemoveColor_ClearAll.Enabled = False
            BTN_RemoveColor_RemoveSetting.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the digit choices "1" to "8", each passed the same second argument, 1.
    ''' </summary>
    Private Sub Load_Digit_Box()
        Dim I As Integer
        For I = 1 To 8
            CMB_Digits.RENVEVIAListAdd(ToSTR(I), 1)
        Next
    End Sub

    ''' <summary>
    ''' Each option carries a numeric value that is not its list position (4 is added before 3), so
    ''' code that reads the selection must use the value. Options 5, 6, 9 and 10 appear only when
    ''' their conditions hold. The time option uses And, so both of its conditions are evaluated.
    ''' </summary>
    Private Sub Load_TextOptions()
        If EXE_Mode Then On Error Resume Next
        With LST_TextOptions
            .RENVEVIAListAdd("Show Analysis Title", 0)
            .RENVEVIAListAdd("Show Input Filename", 1)
            .RENVEVIAListAdd("Show Scenario Name", 4)
            .RENVEVIAListAdd("Show Units in Legend", 3)
            If ComponentData.WorkspacePref.ShowGrid Then
                .RENVEVIAListAdd("Show Grid", 5)
            End If
            If FORMWorkspace.BackgroundPictureExists Then .RENVEVIAListAdd("Show Background Picture", 6)
            .RENVEVIAListAdd("Show Closed Symbols", 7)
            .RENVEVIAListAdd("Use Closed Object Style", 8)
            .RENVEVIAListAdd("Show Other Workspace Symbols", 11)
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS And XTSEnabled Then .RENVEVIAListAdd("Show Time for Displayed Results", 9)
            If IsAutomatedSizingUsedAny() Then
                .RENVEVIAListAdd("Show Common Size Groups in Color", 10)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Parameter lists depend on InOutType. Types 1 and 2 choose by the application number from
    ''' GetAppNumber, and type 0 always gets four fixed parameters. Any other type or unlisted app
    ''' number leaves the list empty. Items are added in the order written, which sets their display
    ''' order; 168 sits between 80 and 81.
    ''' </summary>
    Private Sub LoadColorMapList()
        Dim AppNumber As Integer
        Dim CalcName As String = ""
        AppNumber = GetAppNumber(CalcName)
        With CMB_Parameter
            .BindStart()
            Select Case InOutType
                Case 1, 2
                    Select Case AppNumber
                        Case 6, 16, 20
                            SetColorMapParamListItem(1)
                            SetColorMapParamListItem(2)
                            SetColorMapParamListItem(4)
                            SetColorMapParamListItem(5)
                            SetColorMapParamListItem(6)
                            SetColorMapParamListItem(8)
                            SetColorMapParamListItem(9)
                            SetColorMapParamListItem(11)
                            SetColorMapParamListItem(12)
                            SetColorMapParamListItem(14)
                            SetColorMapParamListItem(15)
                            SetColorMapParamListItem(17)
                            SetColorMapParamListItem(18)
                            SetColorMapParamListItem(19)
                            SetColorMapParamListItem(20)
                            SetColorMapParamListItem(21)
                            SetColorMapParamListItem(22)
                            SetColorMapParamListItem(23)
                            SetColorMapParamListItem(24)
                            SetColorMapParamListItem(25)
                            SetColorMapParamListItem(32)
                            SetColorMapParamListItem(33)
                            SetColorMapParamListItem(35)
                            SetColorMapParamListItem(36)
                            SetColorMapParamListItem(38)
                            SetColorMapParamListItem(39)
                            SetColorMapParamListItem(40)
                            SetColorMapParamListItem(42)
                            SetColorMapParamListItem(43)
                            SetColorMapParamListItem(45)
                            SetColorMapParamListItem(50)
                            SetColorMapParamListItem(51)
                            SetColorMapParamListItem(53)
                            SetColorMapParamListItem(54)
                            SetColorMapParamListItem(59)
                            SetColorMapParamListItem(60)
                            SetColorMapParamListItem(62)
                            SetColorMapParamListItem(63)
                            SetColorMapParamListItem(65)
                            SetColorMapParamListItem(66)
                            SetColorMapParamListItem(69)
                            SetColorMapParamListItem(70)
                            SetColorMapParamListItem(71)
                            SetColorMapParamListItem(72)
                            SetColorMapParamListItem(73)
                            SetColorMapParamListItem(75)
                            SetColorMapParamListItem(76)
                            SetColorMapParamListItem(78)
                            SetColorMapParamListItem(79)
                            SetColorMapParamListItem(80)
                            SetColorMapParamListItem(168)
                            SetColorMapParamListItem(81)
                            SetColorMapParamListItem(83)
                            SetColorMapParamListItem(84)
                            SetColorMapParamListItem(85)
                            SetColorMapParamListItem(86)
                            SetColorMapParamListItem(87)
                            SetColorMapParamListItem(88)
                            SetColorMapParamListItem(93)
                            SetColorMapParamListItem(94)
                            SetColorMapParamListItem(96)
                            SetColorMapParamListItem(97)
                            SetColorMapParamListItem(102)
                            SetColorMapParamListItem(103)
                            SetColorMapParamListItem(104)
                            SetColorMapParamListItem(107)
                            SetColorMapParamListItem(135)
                            SetColorMapParamListItem(136)
                            SetColorMapParamListItem(137)
                            SetColorMapParamListItem(152)
                            SetColorMapParamListItem(153)
                            SetColorMapParamListItem(165)
                            SetColorMapParamListItem(166)
                            SetColorMapParamListItem(167)
                            SetColorMapParamListItem(123)
                            SetColorMapParamListItem(124)
                            SetColorMapParamListItem(125)
                            SetColorMapParamListItem(126)
                        Case 1, 11
                            SetColorMapParamListItem(104)
                            SetColorMapParamListItem(23)
                            SetColorMapParamListItem(69)
                            SetColorMapParamListItem(70)
                            SetColorMapParamListItem(103)
                            SetColorMapParamListItem(102)
                            SetColorMapParamListItem(81)
                            SetColorMapParamListItem(22)
                            SetColorMapParamListItem(8)
                            SetColorMapParamListItem(9)
                            SetColorMapParamListItem(14)
                            SetColorMapParamListItem(15)
                            SetColorMapParamListItem(11)
                            SetColorMapParamListItem(12)
                            SetColorMapParamListItem(89)
                            SetColorMapParamListItem(38)
                            SetColorMapParamListItem(35)
                            SetColorMapParamListItem(36)
                            SetColorMapParamListItem(7)
                            SetColorMapParamListItem(3)
                            SetColorMapParamListItem(153)
                            SetColorMapParamListItem(165)
                            SetColorMapParamListItem(166)
                            SetColorMapParamListItem(167)
                        Case 9
                            SetColorMapParamListItem(104)
                            SetColorMapParamListItem(23)
                            SetColorMapParamListItem(103)
                            SetColorMapParamListItem(102)
                            SetColorMapParamListItem(22)
                            SetColorMapParamListItem(8)
                            SetColorMapParamListItem(9)
                            SetColorMapParamListItem(14)
                            SetColorMapParamListItem(15)
                            SetColorMapParamListItem(11)
                            SetColorMapParamListItem(12)
                            SetColorMapParamListItem(89)
                            SetColorMapParamListItem(7)
                            SetColorMapParamListItem(3)
                    End Select
                Case 0
                    SetColorMapParamListItem(102)
                    SetColorMapParamListItem(103)
                    SetColorMapParamListItem(104)
                    SetColorMapParamListItem(153)
            End Select
            ' After binding, the selection is cleared and then set to the first item, so a
            ' selection change always fires. The Try absorbs the failure when the list is empty.
            .BindEnd()
        End With
        CMB_Parameter.SelectedIndex = -1
        Try
            CMB_Parameter.RENVEVIAListSetSelectedItem(0, True)
        Catch Ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Column 2's heading is the selected parameter name, or "Parameter" when nothing is selected.
    ''' When the units list is enabled and has a selection, the units are added in parentheses on a
    ''' second line, and the 30-pixel heading row is tall enough for that second line. Column 3's
    ''' heading is a two-line localized "Pipe"/"Color".
    ''' </summary>
    Private Sub SetColorMapGridHeading()
        If EXE_Mode Then On Error Resume Next
        Dim Cap As String 'Caption of column

        With CMB_Parameter
            If .SelectedIndex >= 0 Then
                Cap = .Text.Trim
            Else
                Cap = "Parameter"
            End If
        End With

        With CMB_Units
            If .Enabled And .SelectedIndex >= 0 Then
                Cap = Cap & vbNewLine & "(" & .Text.Trim & ")"
            End If
        End With

        With GRD_ColorMap
            .RowHeight(0) = 30
            .Cell(CellPropertySettings.flexcpText, 0, 2) = Cap
            .Cell(CellPropertySettings.flexcpText, 0, 3) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "") & vbNewLine & LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Color", "", "", "", "", "", "")

            .AutoSizeCols()
            .ColWidth(0) = 0
            .ColWidth(1) = 35
            .ExtendLastCol = True 'to fill right space
        End With

    End Sub

    ''' <summary>
    ''' Each item shows PipeOutputParams(OutputConst).OutputCtrlName and carries OutputConst as its
    ''' value. That value is what TransferColorMap stores as VRColorMapParam, so it doubles as an
    ''' index into PipeOutputParams.
    ''' </summary>
    Private Sub SetColorMapParamListItem(ByRef OutputConst As Integer)
        If EXE_Mode Then On Error Resume Next
        With CMB_Parameter
            .RENVEVIAListAdd(PipeOutputParams(OutputConst).OutputCtrlName, OutputConst)
        End With
    End Sub

    ''' <summary>
    ''' Resets the grid to just the heading row and four columns, writing the heading text before
    ''' the alignments and widths are set. It does not call EnableOrDisableButtons, so the button
    ''' states are left as they were.
    ''' </summary>
    Private Sub SetupColorMapGrid()
        If EXE_Mode Then On Error Resume Next
        With GRD_ColorMap
            .Clear()
            .Rows = 1
            .Cols = 4
            .Row = 0
            SetColorMapGridHeading()
            .FixedAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(2) = AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(3) = AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(3) = AlignmentSettings.flexAlignCenterBottom
            .Col = 1
            .AutoSizeCols()
            .ColWidth(0) = 0
            .ColWidth(1) = 35
        End With
    End Sub

    ''' <summary>
    ''' Writes the database choice first, then the map itself, then the option bits. Option bits are
    ''' stored even when the map is cleared.
    ''' </summary>
    Private Sub TransferColorMap()
        If EXE_Mode Then On Error Resume Next
        Dim MapIndex As Integer
        Dim PipeNodeType As Integer
        Dim DBBackUp As Integer = 0, DBBackupTrueFalse As Integer = 0
        Dim MaxNumMaps As Integer

        ' Reads database default 10 into DBBackUp. With CHK_DB checked, a value of 2 or
        ' ResetDBFlag = -1 triggers a recall of options before the entry is set to 1. Unchecked
        ' sets it to 2. The entry index comes from CHK_DB.Tag as a string.
        Call GetDBDefault(10, DBBackUp, DBBackupTrueFalse)
        With CHK_DB
            If .Enabled Then
                If .CheckState = CheckState.Checked Then
                    If DBBackUp = 2 Or ResetDBFlag = -1 Then
                        Call BTN_RecallOptions_Click(BTN_RecallOptions, New System.EventArgs)
                    End If
                    DatabaseObj(CInteger(CStr(.Tag), False))(10) = 1
                Else
                    DatabaseObj(CInteger(CStr(.Tag), False))(10) = 2
                End If
            End If
        End With

        With VisualOutput
            ' MaxNumMaps is the largest count stored across the three slots, and the shared arrays
            ' grow only when this form has more. For example, stored counts 3, 5 and 2 with
            ' NumMaps 7 resize the arrays to (2, 7), while NumMaps 4 leaves them alone. ReDim
            ' Preserve may change only the last dimension, which is the one resized here.
            MaxNumMaps = CInt(Maximum(.VRColorMaps(0), .VRColorMaps(1)))
            MaxNumMaps = CInt(Maximum(MaxNumMaps, .VRColorMaps(2)))

            'Store Color Maps
            If NumMaps > MaxNumMaps Then
                MaxNumMaps = NumMaps
                If MaxNumMaps < 1 Then MaxNumMaps = 1
                ReDim Preserve .VRColorMapValue(2, MaxNumMaps)
                ReDim Preserve .VRColorMapOper(2, MaxNumMaps)
                ReDim Preserve .VRColorMapColor(2, MaxNumMaps)
            End If
            .VRColorMaps(InOutType) = NumMaps
            ' With no maps or no parameter selected, the slot's parameter, count and absolute flag
            ' are zeroed. Its units and entry arrays keep their old contents, but the zero count
            ' hides them.
            If NumMaps = 0 Or (CMB_Parameter.SelectedIndex < 0) Then
                .VRColorMapParam(InOutType) = 0
                .VRColorMaps(InOutType) = 0
                .VRColorMapAbs(InOutType) = 0
            Else
                .VRColorMapParam(InOutType) = CMB_Parameter.RENVEVIAListSelectedValue()
                .VRColorMapUnits(InOutType) = CMB_Units.RENVEVIAListSelectedNameText()
                ' Empty units are stored as the literal "None" so the slot never holds an empty
                ' unit string.
                If .VRColorMapUnits(InOutType) = "" Then .VRColorMapUnits(InOutType) = "None"
                If CHK_Absolute.CheckState = CheckState.Checked Then
                    ' CInt(True) is -1 in Visual Basic, so a checked box stores -1, not 1.
                    .VRColorMapAbs(InOutType) = CInt(True)
                Else
                    .VRColorMapAbs(InOutType) = 0
                End If
                ' Only entries 1 to NumMaps are overwritten. Higher indices left from an earlier,
                ' longer map stay in the arrays but lie beyond the stored count.
                For MapIndex = 1 To NumMaps
                    .VRColorMapValue(InOutType, MapIndex) = ColorMapValue(MapIndex)
                    .VRColorMapOper(InOutType, MapIndex) = ColorMapOperator(MapIndex)
                    .VRColorMapColor(InOutType, MapIndex) = ColorMapColor(MapIndex)
                Next
            End If
            'Store Color Map Options
            PipeNodeType = CInt(CHK_MapOptions_ColorPipes.CheckState)
            ' Each check box's CheckState (0 unchecked, 1 checked, 2 indeterminate) is passed to
            ' PutBit with positions 1 to 4 of VRColorMapOptions. PipeNodeType is only a temporary
            ' holder for these values.
            Call PutBit(PipeNodeType, 1, .VRColorMapOptions)
            PipeNodeType = CInt(CHK_MapOptions_ColorPipeLabels.CheckState)
            Call PutBit(PipeNodeType, 2, .VRColorMapOptions)
            PipeNodeType = CInt(CHK_MapOptions_DisplayInLegend.CheckState)
            Call PutBit(PipeNodeType, 3, .VRColorMapOptions)
            PipeNodeType = CInt(CHK_MapOptions_PrintBW.CheckState)
            Call PutBit(PipeNodeType, 4, .VRColorMapOptions)
        End With
    End Sub

End Class
