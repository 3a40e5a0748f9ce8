' Drives the color-map section of this control: a four-column grid of condition rows (a zero-width
' column, then operator, value and color) that mirrors LocalColorMapInfo, plus the parameter list
' and units combo that pick what is colored. LoadColorMap builds the parameter list, restores the
' stored selection through SetColorMapParamOnLoad and ColorMapParamChanged, and then either
' generates a map or applies the saved one. Every user edit follows the same order: update
' LocalColorMapInfo, call ColorMapConfigurationChanged, reload the grid from LocalColorMapInfo,
' then refresh the buttons. LoadFlag is shared state that stops the change handlers from
' recalculating while controls are filled in code.
Option Compare Text
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class WorkspaceLayers_ColorMap_Form
	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Builds the display name for one output parameter and records which group it belongs to in
	''' GroupEnumByParameterName, so the name shown in LBL_SelectedParam can later be mapped back to
	''' a group. The first registration of a name wins; later duplicates are ignored.
	''' </summary>
	Private Sub SetColorMapParamListItem(ByRef OutputConst As Integer, ByVal GroupEnum As ComponentData.OutputParamGroupEnum)
		If EXE_Mode Then On Error Resume Next
        Dim ParamString As String = ""
        Dim ParamStringMin As String = ""
        ' For application numbers other than 9 and 20, only pipe and slurry names are built, and
        ' any group other than slurry is read from PipeOutputParams.
        If Not GetAppNumber("") = 9 And Not GetAppNumber("") = 20 Then
            If GroupEnum = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                ' A slurry parameter whose DisplayStatus is -1 gets no name here.
                If SlurryOutputParams(OutputConst).DisplayStatus <> -1 Then
                    ParamString = SlurryOutputParams(OutputConst).OutputCtrlName
                End If
            Else
                ParamString = PipeOutputParams(OutputConst).OutputCtrlName
            End If
        Else
            If GroupEnum = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
                ParamString = PipeOutputParams(OutputConst).OutputCtrlName
            ElseIf GroupEnum = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                If SlurryOutputParams(OutputConst).DisplayStatus <> -1 Then
                    ParamString = SlurryOutputParams(OutputConst).OutputCtrlName
                End If
            Else
                ParamString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Max") & " " & PipeTransOutputParams(OutputConst).OutputCtrlName
                ParamStringMin = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO, "Min") & " " & PipeTransOutputParams(OutputConst).OutputCtrlName
            End If
        End If
        If Not GroupEnumByParameterName.Keys.Contains(ParamString) Then
            GroupEnumByParameterName.Add(ParamString, GroupEnum)
        End If
        ' ParamStringMin is filled only in the transient branch, so only that branch adds a second
        ' key.
        If ParamStringMin <> "" Then
            If Not GroupEnumByParameterName.Keys.Contains(ParamStringMin) Then
                GroupEnumByParameterName.Add(ParamStringMin, GroupEnum)
            End If
        End If
    End Sub


    Private Sub SetupColorMapGrid()
        If EXE_Mode Then On Error Resume Next
        ' Resets the grid to the single heading row with four columns, so any earlier condition
        ' rows are discarded.
        With GRD_ColorMap
            .Clear()
            .Rows = 1
            .Cols = 4
            .Row = 0
            ' The heading text is written while the grid has only row 0.
            SetColorMapGridHeading()
            .FixedAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .FixedAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            .ColAlignment(3) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
            ' AutoSizeCols runs before the fixed widths, so column 0 stays hidden at width 0 and
            ' the operator column stays at 35 whatever the content.
            .Col = 1
            .AutoSizeCols()
            .ColWidth(0) = 0
            .ColWidth(1) = 35
        End With
	End Sub
	
	Private Sub GRD_ColorMap_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.AfterEdit
        ' Row 0 is the heading, so more than two rows means at least two conditions, the least
        ' that can be reversed.
        If GRD_ColorMap.Rows > 2 Then
            BTN_ReverseColorSpread.Enabled = True
        Else
            BTN_ReverseColorSpread.Enabled = False
        End If
	End Sub
	
	Private Sub GRD_ColorMap_CellButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.CellButtonClick
        Dim newColor As System.Windows.Forms.ColorDialog = New System.Windows.Forms.ColorDialog
        Dim SelectionMade As Windows.Forms.DialogResult
        With GRD_ColorMap
            'Color Dialog Code
            If .Row = 0 Then
                'Do nothing
            ElseIf .Col = 3 Then
                ' The dialog opens on the cell's current color and repeats until the pick is not
                ' already in the map. Cancel leaves the map unchanged.
                Do
                    newColor.Color = .Cell(CellPropertySettings.flexcpBackColor, .Row, e.Col)
                    newColor.FullOpen = True
                    SelectionMade = newColor.ShowDialog()
                    If SelectionMade = DialogResult.Cancel Then Exit Sub
                    ActiveColor = System.Drawing.ColorTranslator.ToOle(newColor.Color)
                    ' Picking the cell's own color ends the loop at once, because that color is
                    ' already a key in the map and ColorIsDuplicate would otherwise reject it on
                    ' every try.
                    If CType(.Cell(CellPropertySettings.flexcpBackColor, .Row, e.Col), System.Drawing.Color) = newColor.Color Then Exit Do
                Loop Until Not ColorIsDuplicate()
                'Gradient Color change
                Dim NewColor2 As System.Drawing.Color = System.Drawing.ColorTranslator.FromOle(ActiveColor)
                Dim newHSLColor As AFTHSLColor = New AFTHSLColor(NewColor2)
                ' Grid rows are offset by the heading row, so grid row 3 edits map entry 2.
                LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.Color, .Row - 1, newHSLColor)
                Call ColorMapConfigurationChanged()
                LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
                Call EnableOrDisableButtons()
            End If
        End With
	End Sub


    Private Sub ButtonGenerateColorMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_GenerateColorMap.Click
        Const MaxConditions As Integer = 160
        Dim iNumberOfConditions As Integer
        ' A value above 160 is refused with a warning; anything else goes on to
        ' AutoColorMapRoutine, which itself ignores counts below 1.
        iNumberOfConditions = CInt(CMB_NumberOfConditions.Text)
        If iNumberOfConditions > MaxConditions Then
            ShowMessage("You cannot have more than " & MaxConditions & " conditions.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
        Else
            AutoColorMapRoutine()
        End If
    End Sub

    'Generates the range display for Color Map
	Private Sub AutoColorMapRoutine()
		' Zero or negative condition counts leave the current map untouched.
		If CDbl(CMB_NumberOfConditions.Text) < 1 Then
			Exit Sub
		End If
        ' The parameter, units, group, count and absolute flag are all copied into
        ' LocalColorMapInfo before GenerateColorMap, because generation reads them from there.
        LocalColorMapInfo.ParamID = CurrentParamID
		LocalColorMapInfo.Units = CMB_Units.RENVEVIAListSelectedNameText
        ' The group is looked up by the visible parameter name, using the keys registered by
        ' SetColorMapParamListItem.
        LocalColorMapInfo.Group = GroupEnumByParameterName((LBL_SelectedParam.Text))
        ' When XTS is on without SSL and the analysis is transient XTS, the group is forced to
        ' pipe transient whatever name was selected.
        If SSLEnabled = False And XTSEnabled = True Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                LocalColorMapInfo.Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
            End If
        End If
        LocalColorMapInfo.NumberOfConditions = CInt(CMB_NumberOfConditions.Text)
        LocalColorMapInfo.DisplayAbsValue = CHK_Absolute.Checked
        Call LocalColorMapInfo.GenerateColorMap()
		Call LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
		Call UpdateMinMaxText()
		' A freshly generated map replaces any user edits, so the user-defined marker is hidden.
		PIC_UserDefined.Visible = False
		' Reverse needs at least two condition rows; the remove buttons need at least one.
		If GRD_ColorMap.Rows > 2 And BTN_ReverseColorSpread.Enabled = False Then
			BTN_ReverseColorSpread.Enabled = True
		End If
		If GRD_ColorMap.Rows > 1 And (BTN_RemoveColor_ClearAll.Enabled = False Or BTN_RemoveColor_RemoveSetting.Enabled = False) Then
			BTN_RemoveColor_ClearAll.Enabled = True
			BTN_RemoveColor_RemoveSetting.Enabled = True
		End If
		Call EnableOrDisableButtons()
		' Applying to the workspace comes last, after the grid and buttons match the new map.
		Call LocalColorMapInfo.ApplyMapOrAnimationToWorkspace()
	End Sub

    'Used on grid edit   Returns true if new color if duplicate false if not.
    Private Function ColorIsDuplicate() As Boolean
        ' A negative ActiveColor counts as no color chosen and is reported as a duplicate so the
        ' caller keeps asking.
        If ActiveColor < 0 Then
            ShowMessage("No color selected yet. Please click Set Color...", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
            ColorIsDuplicate = True
            Exit Function
        Else
            ' The OLE value is turned back into a color and checked against the map's keys, so
            ' each color may appear in the map only once.
            Dim NewKeyValue As AFTHSLColor = System.Drawing.ColorTranslator.FromOle(ActiveColor)
            If LocalColorMapInfo.ColorMap.ContainsKey(NewKeyValue) Then
                ShowMessage("The color selected has already been added. Please select a different color.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                ColorIsDuplicate = True
                Exit Function
            End If
        End If
        ColorIsDuplicate = False
    End Function

    ''' <summary>
    ''' Scans every map entry for one with the same operator (Item1) and the same value (Item2). For
    ''' example, with "&gt;= 10" already present, a new "&gt;= 10" is a duplicate but "&lt; 10" or
    ''' "&gt;= 12" are not.
    ''' </summary>
    Private Function ValueIsDuplicate(NewValue As Single, NewOper As Integer) As Boolean
        For Each CurrColor In LocalColorMapInfo.ColorMap.Keys
            If LocalColorMapInfo.ColorMap(CurrColor).Item1 = NewOper Then
                If LocalColorMapInfo.ColorMap(CurrColor).Item2 = NewValue Then
                    Call ShowMessage("The value entered has already been added.  Please enter a different value.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    ValueIsDuplicate = True
                    Exit Function
                End If
            End If
        Next
        ValueIsDuplicate = False
    End Function

    Private Sub CHK_Absolute_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_Absolute.CheckStateChanged
        ' The flag is stored even while loading, but the min/max recalculation and change
        ' notification run only outside loading.
        LocalColorMapInfo.DisplayAbsValue = CHK_Absolute.CheckState
        If Not LoadFlag Then
            LocalColorMapInfo.RefreshMaxMinValues()
            LabelColorMapMaxValue.Text = CStr(LocalColorMapInfo.Max)
            LabelColorMapMinValue.Text = CStr(LocalColorMapInfo.Min)
            ColorMapConfigurationChanged()
        End If
    End Sub
    'Setup the color map.  This process sets the units combo box and the color grid. (param change)
    Private Sub ColorMapParamChanged()
        ' Resolves the selected name to its group and OutputParameter, reloads the units combo for
        ' it, sets the undefined-state icon and tooltip, and, outside loading, pushes the new
        ' parameter into LocalColorMapInfo.
        Dim OutputParam As OutputParameter
        Dim ParamName As String = LBL_SelectedParam.Text
        Dim Group As ComponentData.OutputParamGroupEnum = GroupEnumByParameterName(ParamName)
        Dim ParamID As Integer = CurrentParamID
        ' Under a transient XTS analysis a pipe parameter is read from the transient table instead
        ' and its group becomes pipe transient.
        If Group = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
            If XTSEnabled = True Then
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    ' Transient and slurry IDs go through Math.Abs because transient IDs carry
                    ' their Max/Min choice in the sign, for example -3 and 3 both read entry 3.
                    OutputParam = PipeTransOutputParams(Math.Abs(ParamID))
                    Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                Else
                    OutputParam = PipeOutputParams(ParamID)
                End If
            Else
                OutputParam = PipeOutputParams(ParamID)
            End If
        ElseIf Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
            OutputParam = PipeTransOutputParams(Math.Abs(ParamID))
        ElseIf Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
            OutputParam = SlurryOutputParams(Math.Abs(ParamID))
        End If
        ' LoadFlag is raised while the units combo is refilled so CMB_Units_SelectedIndexChanged
        ' exits early, then put back to its earlier value rather than simply cleared.
        Dim OrigLoadSetting As Boolean = LoadFlag
        LoadFlag = True
        If OutputParam.UsesUnits Then
            ' The stored units are passed to each loader so the combo can keep the current
            ' selection where it exists.
            Dim CurrentUnits As String = LocalColorMapInfo.Units
            If Group = ComponentData.OutputParamGroupEnum.paramGroupPipe Then
                '(Destination, OutputConst, CurrentUnits)
                Call LoadPipeComboBox(CMB_Units, ParamID, CurrentUnits)
            ElseIf Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
                Call LoadPipeTransientOutputComboBox(CMB_Units, Math.Abs(ParamID), CurrentUnits)
            ElseIf Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry Then
                '(Destination, ObjType, OutputConst, CurrentUnits)
                Call LoadOutputUnitsCombo(CMB_Units, ComponentData.objtypesEnum.objtypeSlurryOutput, ParamID, CurrentUnits)
            End If
            CMB_Units.Enabled = True
        Else
            ' Parameters without units get an empty, disabled combo; the list is cleared between
            ' BindStart and BindEnd.
            CMB_Units.BindStart()
            CMB_Units.RENVEVIAList.Clear()
            CMB_Units.BindEnd()
            CMB_Units.Enabled = False
        End If
        LoadFlag = OrigLoadSetting
        SetColorMapGridHeading()
        ' The icon checks run in order and the first match wins: heat parameters without heat
        ' transfer, then pipe or slurry results with no output, then transient parameters in a
        ' steady analysis or with no output.
        If (ParamName = "Heat Rate" Or ParamName = "Heat Flux") And IsHeatTransferModeled() = False Then
            PIC_Undefined.Visible = True
            ToolTip2.SetToolTip(PIC_Undefined, "The selected parameter requires heat transfer to be enabled to apply the color map.")
        ElseIf ((Group = ComponentData.OutputParamGroupEnum.paramGroupPipe Or
        Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry) AndAlso OutputParam.InputType = False) And
        Not ComponentData.OutputData.IsThereOutput Then
            PIC_Undefined.Visible = True
            ' With no output, a slurry parameter names the SSL module in its tooltip when SSL is
            ' off; otherwise the tooltip asks for output.
            If Group = ComponentData.OutputParamGroupEnum.paramGroupSlurry And Not SSLEnabled Then
                ToolTip2.SetToolTip(PIC_Undefined, "The selected parameter requires the Settling Slurry (SSL) module to be active to apply the color map.")
            Else
                ToolTip2.SetToolTip(PIC_Undefined, "The selected parameter requires Output to apply the color map.")
            End If
        ElseIf Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                ToolTip2.SetToolTip(PIC_Undefined, "The selected parameter requires Transient Analysis to apply the color map.")
                PIC_Undefined.Visible = True
            ElseIf OutputParam.InputType = False And Not ComponentData.OutputData.IsThereOutput Then
                ToolTip2.SetToolTip(PIC_Undefined, "The selected parameter requires Output to apply the color map.")
                PIC_Undefined.Visible = True
            Else
                PIC_Undefined.Visible = False
            End If
        Else
            PIC_Undefined.Visible = False
        End If

        ' This uses the restored LoadFlag, so during a load the map keeps its stored parameter,
        ' units and limits.
        If Not LoadFlag Then
            LocalColorMapInfo.Group = Group
            LocalColorMapInfo.ParamID = ParamID
            LocalColorMapInfo.Units = CMB_Units.RENVEVIAListSelectedNameText()
            LocalColorMapInfo.RefreshMaxMinValues()
            LabelColorMapMaxValue.Text = CStr(LocalColorMapInfo.Max)
            LabelColorMapMinValue.Text = CStr(LocalColorMapInfo.Min)
            ColorMapConfigurationChanged()
        End If

        ' Workspace value labels are refreshed for the new parameter only when that option is on.
        If LocalColorMapInfo.AddValueToWorkspace Then
            LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypePipe)
        End If

        ' The layer icon is refreshed after PIC_Undefined is set, whether or not anything was
        ' recalculated.
        FORMMDI.WorkspaceLayers.SetLayerUndefinedIcon()

    End Sub

    Private Sub CMB_Units_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_Units.SelectedIndexChanged
        ' Changes made in code during loading are ignored; only user selections recalculate the
        ' limits.
        If LoadFlag Then Exit Sub
        SetColorMapGridHeading()
        If Not LoadFlag Then
            ' The new units are stored before RefreshMaxMinValues so the limits come back in those
            ' units.
            LocalColorMapInfo.Units = CMB_Units.RENVEVIAListSelectedNameText
            LocalColorMapInfo.RefreshMaxMinValues()
            LabelColorMapMaxValue.Text = CStr(LocalColorMapInfo.Max)
            LabelColorMapMinValue.Text = CStr(LocalColorMapInfo.Min)
            ColorMapConfigurationChanged()
        End If
        If LocalColorMapInfo.AddValueToWorkspace Then
            LayerApplySelectedTextParameters(ComponentData.objtypesEnum.objtypePipe)
        End If
    End Sub

    Private Sub UpdateMinMaxText()
        ' Any failure while refreshing the limits is swallowed, leaving the labels with their
        ' earlier text.
        Try
            LocalColorMapInfo.RefreshMaxMinValues()
            LabelColorMapMaxValue.Text = CStr(LocalColorMapInfo.Max)
            LabelColorMapMinValue.Text = CStr(LocalColorMapInfo.Min)
        Catch ex As Exception
            'part of Bug22790
        End Try
    End Sub

    Public Sub ArrangeForm()
        SetFormStyles(Me, 0)
    End Sub

    Private Sub LoadColorMap()
        LoadingColorMap = True 'Used to prevent CMB_Units_SelectedIndexChanged from firing
        ' The order matters: the parameter grid must be filled before SetColorMapParamOnLoad
        ' searches it, and the grid heading set up before a saved map is loaded into it.
        LoadColorMapList()
        Call SetupColorMapGrid()
        Call Initialize_GRD_Results(GRD_AvailableParameters)
        Call LoadParamGridGroupFromParamObject("Pipe Parameters", ComponentData.OutputParamGroupEnum.paramGroupPipe, 198, ComponentData.PipeOutputParams, False, True)
        Dim AppStr As String = ""
        ' The Max/Min transient group is listed only when the application number is above 6, and
        ' the slurry group only with SSL enabled.
        If GetAppNumber(AppStr) > 6 Then
            Call LoadParamGridGroupFromParamObjectTransient("Pipe Max/Min Parameters", ComponentData.OutputParamGroupEnum.paramGroupPipeTransient, 57, ComponentData.PipeTransOutputParams, True)
        End If
        If SSLEnabled Then
            Call LoadParamGridGroupFromParamObject("Pipe Slurry Parameters", ComponentData.OutputParamGroupEnum.paramGroupSlurry, 90, ComponentData.SlurryOutputParams, False, True)
        End If
        SizeGridGeneric(GRD_AvailableParameters)
        GRD_AvailableParameters.ColWidth(0) = 55
        GRD_AvailableParameters.ColHidden(2) = True
        ' The group is kept as it was on entry, before the parameter selection below can change
        ' it.
        OriginalGroup = LocalColorMapInfo.Group
        ' An existing map restores its parameter and units and is shown as saved; otherwise the
        ' parameter is either auto-chosen once, by whether output exists, or taken from the stored
        ' ParamID.
        If LocalColorMapInfo.ColorMap.Count > 0 Then
            CurrentParamID = LocalColorMapInfo.ParamID
            SetColorMapParamOnLoad()
            ' The saved units are matched against each combo item's InternalName; if none matches
            ' the combo keeps whatever ColorMapParamChanged selected.
            For i = 0 To CMB_Units.RENVEVIAList.Count - 1
                If CMB_Units.RENVEVIAList.Item(i).InternalName = LocalColorMapInfo.Units Then
                    CMB_Units.SelectedItem = CMB_Units.RENVEVIAList.Item(i)
                    Exit For
                End If
            Next
            LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
        ElseIf LocalColorMapInfo.AutoChooseParameter = True Then
            If ComponentData.OutputData.IsThereOutput <> 0 Then
                CurrentParamID = 14
            Else
                CurrentParamID = 102
            End If
            SetColorMapParamOnLoad()
            LocalColorMapInfo.AutoChooseParameter = False
        Else
            CurrentParamID = LocalColorMapInfo.ParamID
            SetColorMapParamOnLoad()
        End If
        If LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Pipes Then
            OPT_ColorPipes.Checked = True
        ElseIf LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Labels Then
            OPT_ColorLabels.Checked = True
        ElseIf LocalColorMapInfo.ColorOption = Graphics.ColorMapInfo.ColorOptions.Both Then
            OPT_ColorBoth.Checked = True
        End If
        ' The checkbox and condition count are set before the visibility check because
        ' AutoColorMapRoutine reads them from these controls.
        CHK_Absolute.Checked = LocalColorMapInfo.DisplayAbsValue
        CMB_NumberOfConditions.Text = LocalColorMapInfo.NumberOfConditions


        ' A visible layer with an empty map gets one generated now; a visible layer with a saved
        ' map just has it applied again.
        If IsLayerVisible = True Then
            If LocalColorMapInfo.ColorMap.Count = 0 Then
                AutoColorMapRoutine()
            Else
                Call LocalColorMapInfo.ApplyMapOrAnimationToWorkspace()
            End If
        End If
        PIC_UserDefined.Visible = LocalColorMapInfo.UserInputExists
        CHK_ShowValueOnWorkspace.Checked = LocalColorMapInfo.AddValueToWorkspace
        AppStr = ""
        ' The group box is made 35 pixels taller and the button moved 35 pixels down under the
        ' same condition that added the transient group above.
        If GetAppNumber(AppStr) > 6 Then
            GroupBox2.Height += 35
            BTN_DefaultLocation.Location = New Point(BTN_DefaultLocation.Location.X, BTN_DefaultLocation.Location.Y + 35)
        End If
        GRD_AvailableParameters.Focus()
        LoadingColorMap = False
    End Sub
    ''' <summary>
    ''' Finds the parameter grid row that matches CurrentParamID within the stored group, shows it
    ''' as the selected parameter and then runs ColorMapParamChanged for it.
    ''' </summary>
    Private Sub SetColorMapParamOnLoad()
        Dim RowNum As Integer = 1
        Dim Group As ComponentData.OutputParamGroupEnum = LocalColorMapInfo.Group
        Dim ParamGroupArr() As OutputParameter
        Select Case Group
            Case ComponentData.OutputParamGroupEnum.paramGroupPipe
                ParamGroupArr = PipeOutputParams
            Case ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                ParamGroupArr = PipeTransOutputParams
            Case ComponentData.OutputParamGroupEnum.paramGroupSlurry
                ParamGroupArr = SlurryOutputParams
        End Select
        Dim SearchString As String = ParamGroupArr(Math.Abs(CurrentParamID)).OutputCtrlName
        ' For transient parameters the sign picks the prefix, for example ID -3 searches for "Min
        ' " followed by the name of entry 3.
        If Group = ComponentData.OutputParamGroupEnum.paramGroupPipeTransient Then
            If CurrentParamID > 0 Then
                SearchString = "Max " & SearchString
            Else
                SearchString = "Min " & SearchString
            End If
        End If
        ' Row 0 is skipped, and so is any row whose RowData holds no "|" separator. If nothing
        ' matches, RowNum stays 1 and the first row is selected.
        For i = 1 To GRD_AvailableParameters.Rows - 1
            If GRD_AvailableParameters.RowData(i).ToString().Split(New Char() {"|"c}).Length <> 1 Then
                Dim TestString As String = GRD_AvailableParameters.TextMatrix(i, 1)
                If SearchString = TestString Then
                    RowNum = i
                    Exit For
                End If
            End If
        Next i
        LBL_SelectedParam.Text = GRD_AvailableParameters.TextMatrix(RowNum, 1)
        GRD_AvailableParameters.Row = RowNum
        GRD_AvailableParameters.Col = 1
        ColorMapParamChanged()
    End Sub

    Private Sub GRD_ColorMap_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.BeforeEdit
        With GRD_ColorMap
            ' The heading row gets no editor list.
            If e.Row = 0 Then
                .ComboList = ""
                Exit Sub
            End If
            Select Case e.Col
                Case 1
                    ' Column 1 offers the five comparison operators as a drop-down, and column 3
                    ' gets a cell button that opens the color dialog in CellButtonClick; other
                    ' columns edit as plain text.
                    .ComboList = ">|>=|=|<=|<"
                    .ComboItem(0)
                Case 3
                    .ComboList = "..."
                Case Else
                    .ComboList = ""
            End Select
        End With
    End Sub

    Private Sub GRD_ColorMap_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_ColorMap.ValidateEdit
        Dim tempValue As Single
        Select Case e.Col
            Case 1
                ' Unchanged text leaves the map alone, so simply leaving a cell causes no reload.
                If GRD_ColorMap.Editor.Text = GRD_ColorMap.Cell(CellPropertySettings.flexcpText, e.Row, 1) Then
                    Exit Sub
                End If
                Dim newOper As Graphics.ColorMapInfo.Operators = DetermineOperatorInteger(GRD_ColorMap.Editor.Text)
                LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.Operand, e.Row - 1, newOper)
                Call ColorMapConfigurationChanged()
                LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
                Call EnableOrDisableButtons()
            Case 2
                If GRD_ColorMap.Editor.Text = GRD_ColorMap.Cell(CellPropertySettings.flexcpText, e.Row, 2) Then
                    Exit Sub
                End If
                ' Text that does not parse as a Single puts the old cell text back into the editor
                ' and cancels the edit, so the map keeps its old value.
                If Not Single.TryParse(GRD_ColorMap.Editor.Text, tempValue) Then
                    ShowMessage("You must input a valid number.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)
                    GRD_ColorMap.Editor.Text = CStr(GRD_ColorMap.Cell(CellPropertySettings.flexcpText, e.Row, e.Col))
                    e.Cancel = True
                    Exit Sub
                End If
                ' As with colors, grid row minus one is the map index being edited.
                LocalColorMapInfo.UserEditColorMap(Graphics.ColorMapInfo.UserEditType.Value, e.Row - 1, tempValue)
                Call ColorMapConfigurationChanged()
                LocalColorMapInfo.LoadColorMapIntoGrid(GRD_ColorMap)
                Call EnableOrDisableButtons()
        End Select
    End Sub

    ''' <summary>
    ''' Turns the operator text shown in column 1 into the Operators value. Text outside the five
    ''' symbols returns the enum's default value.
    ''' </summary>
    Private Function DetermineOperatorInteger(ByVal OperatorString As String) As Graphics.ColorMapInfo.Operators
        Select Case OperatorString
            Case "<"
                DetermineOperatorInteger = Graphics.ColorMapInfo.Operators.LessThan
            Case "<="
                DetermineOperatorInteger = Graphics.ColorMapInfo.Operators.LessThanEqual
            Case "="
                DetermineOperatorInteger = Graphics.ColorMapInfo.Operators.Equal
            Case ">="
                DetermineOperatorInteger = Graphics.ColorMapInfo.Operators.GreaterThanEqual
            Case ">"
                DetermineOperatorInteger = Graphics.ColorMapInfo.Operators.GreaterThan
            Case Else
                Exit Function
        End Select
    End Function

    Private Sub BTN_RemoveColor_ClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_RemoveColor_ClearAll.Click
        ' The default button is No, so pressing Enter keeps the map.
        Dim RetVal As DialogResult = ShowMessage("Are you sure that you want to clear the entire Color Map?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, , MessageBoxDefaultButton.Button2)
        If RetVal = DialogResult.No Then
            Exit Sub
        End If
        ' The map, its condition count and the user-input marker are all reset together.
        LocalColorMapInfo.ColorMap.Clear()
        LocalColorMapInfo.NumberOfConditions = 0
        LocalColorMapInfo.UserInputExists = False
        ' The conditions box goes back to 5 with LoadFlag raised, so change handlers that check
        ' the flag skip recalculation.
        LoadFlag = True
        CMB_NumberOfConditions.Text = "5"
        LoadFlag = False
        PIC_UserDefined.Visible = False
        ' The grid is rebuilt to its heading row alone, and the buttons are refreshed for an empty
        ' map.
        Call SetupColorMapGrid()
        Call EnableOrDisableButtons()
    End Sub

End Class
