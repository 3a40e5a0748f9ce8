' Holds one color-map layer's settings for coloring pipes: it can be rebuilt from a pipe-delimited
' saved string, turns the chosen parameter's range into threshold rows, lets the user edit those
' rows, shows them in a grid and colors workspace pipes and labels. GenerateColorMap needs
' RefreshMaxMinValues to fill _Max and _Min first; GetColorMapIntervals and
' FormatToProperNumberOfDigits then turn that span into rounded thresholds, highest first.
' ApplyColorMapToWorkspace walks the rows in key order and gives each pipe the color of the first
' row that matches, so the descending order is what makes the bands work. UserInputExists marks
' hand edits and protects them from automatic regeneration. The transient output file is opened
' where results are read and closed on each exit path of those methods.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports System.Linq
Imports DevExpress.XtraCharts

Partial Module Graphics

    Partial Friend Class ColorMapInfo

        Sub New()
        End Sub

        ''' <summary>
        ''' Fields are read by fixed position, so the writer of the saved string must keep this
        ''' exact order: 0-7 are scalar settings, 8 is the color rows, and 9-22 are animation
        ''' settings that are only read outside apps 1 and 6.
        ''' </summary>
        Sub New(BuildStr As String)
            Me.New()
            ' With an empty string the object keeps its defaults, and AutoChooseParameter is left
            ' untouched because the assignment at the end is skipped.
            If String.IsNullOrEmpty(BuildStr) Then Exit Sub
            Dim tempArr As String()
            tempArr = BuildStr.Split("|"c)
            With Me
                .ColorOption = tempArr(0)
                .DisplayAbsValue = tempArr(1)
                .Group = tempArr(2)
                .ParamID = tempArr(3)
                .Units = tempArr(4)
                ' A saved parameter that is not valid for the running app is replaced by pipe
                ' group parameter 14 in the current unit system. A transient pipe parameter is
                ' also replaced under apps 1 and 6, so a file saved elsewhere still loads with a
                ' usable parameter.
                If IsDTParamValidForApp(.ParamID, .Group) = ParamValidEnum.ParamValid AndAlso Not ((GetAppNumber() = 1 Or GetAppNumber() = 6) And .Group = OutputParamGroupEnum.paramGroupPipeTransient) Then
                Else
                    .Group = OutputParamGroupEnum.paramGroupPipe
                    .ParamID = 14
                    .Units = UnitFamily(6)(ParameterData.UnitSystem)
                End If
                .AddValueToWorkspace = tempArr(5)
                .UserInputExists = tempArr(6)
                .NumberOfConditions = tempArr(7)
                ' Field 8 holds comma-separated entries of the form color:operator:value. The
                ' color is an OLE integer, and empty entries, such as one left by a trailing
                ' comma, are skipped.
                Dim vals = tempArr(8).Split(",")
                For Each v In vals
                    If String.IsNullOrEmpty(v) Then Continue For
                    Dim d() As String = v.Split(":")
                    .ColorMap.Add(New AFTHSLColor(ColorTranslator.FromOle(d(0))), Tuple.Create(CType(d(1), Operators), CSingle(CDecimalRead(d(2)))))
                Next
                ' Apps 1 and 6 never use animation layers, so fields 9 onward are not read there
                ' and may be absent from the string.
                If GetAppNumber() = 1 Or GetAppNumber() = 6 Then
                    .IsAnimLayer = False
                Else
                    .IsAnimLayer = tempArr(9)
                    With .AnimSettings
                        .AnimParameter = CType(tempArr(10), GlobalDeclarations.transFilePipeEnum)
                        .AnimParamUnits = tempArr(11)
                        .DataType = tempArr(12)
                        .UseGradient = tempArr(13)
                        .ShowBorders = tempArr(14)
                        .ShowLines = tempArr(15)
                        .PipeThickness = tempArr(16)
                        .JunctionSize = tempArr(17)
                        .AutoScale = tempArr(18)
                        .InvertScale = tempArr(19)
                        .ScaleMax = CSingle(CDecimalRead(tempArr(20)))
                        .ScaleMin = CSingle(CDecimalRead(tempArr(21)))
                        .AnimParamString = tempArr(22)
                    End With
                End If
            End With
            ' Loading saved settings means the parameter was chosen explicitly, which turns off
            ' automatic parameter choice.
            AutoChooseParameter = False
        End Sub

        '-------------------------------------------------------------------------------------
        ' Determine the minimum-maximum span of the output parameter 
        ' then create a list of ColorMap with number of rows = number of conditions 
        Friend Sub GenerateColorMap()
            ' The map is rebuilt from scratch, so hand edits are lost. Because of that the user is
            ' asked first when UserInputExists is set; answering No leaves the map exactly as it
            ' was.
            Dim outputGroup() As OutputParameter
            If UserInputExists Then
                Select Case ShowMessage("Automatically generating color map will erase user-edited rows. Continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    Case MsgBoxResult.No
                        Exit Sub
                    Case Else
                        UserInputExists = False
                End Select
            End If
            ColorMap.Clear()
            ' The thresholds come from _Max and _Min, so the range has to be refreshed before the
            ' map is cleared and rebuilt.
            RefreshMaxMinValues()

            outputGroup = GetOutputParamGroupFromGroupNumber(Group)
            ' A map is built only when values can exist: either an input property of the pipe or
            ' results from a finished run. Otherwise the map is left empty.
            If outputGroup(Math.Abs(ParamID)).InputType OrElse OutputData.IsThereOutput Then
                Dim ColOp As Operators = Operators.GreaterThan
                Dim NumOfConds As Single = Convert.ToSingle(NumberOfConditions)
                ' Hues are spread over 0 to 160 in equal steps. With five conditions the step is
                ' 40, so the rows get hues 0, 40, 80, 120 and 160.
                Dim HueOffset = 160 / (NumOfConds - 1)
                Dim NextColor As AFTHSLColor = Nothing
                Dim CondIntervals As List(Of Single) = GetColorMapIntervals()
                For Each CondValue In CondIntervals
                    ' GetNextAutoColor changes the hue of the same object it returns. Each row
                    ' therefore stores a copy, so that all rows do not end up sharing one color
                    ' key.
                    NextColor = GetNextAutoColor(HueOffset, NextColor)
                    Dim NewColorMapColor As New AFTHSLColor()
                    NewColorMapColor.CopyMeFrom(NextColor)
                    ' Thresholds arrive highest first. Rows whose value equals the last (lowest)
                    ' threshold use >= so that a pipe exactly at the minimum still gets a color;
                    ' all other rows use strict >.
                    If CondValue = CondIntervals(CondIntervals.Count - 1) Then
                        ColOp = Operators.GreaterThanEqual
                    Else
                        ColOp = Operators.GreaterThan
                    End If

                    ColorMap.Add(NewColorMapColor, Tuple.Create(ColOp, CondValue))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Finds the span of the selected parameter across pipes 1..MaxPipeIndex and stores it in
        ''' _Max and _Min. Index 0 of the work arrays is never scanned.
        ''' </summary>
        Friend Sub RefreshMaxMinValues()
            Dim DblMax() As Double, SnglMax() As Single, SnglMin() As Single
            ReDim DblMax(MaxPipeIndex)
            ReDim SnglMax(MaxPipeIndex)
            ReDim SnglMin(MaxPipeIndex)
            Dim pidx As Integer = -1

            Dim outputGroup() As OutputParameter = GetOutputParamGroupFromGroupNumber(Group)
            ' With neither input data nor results there is nothing to measure, so the span
            ' collapses to 0..0.
            If Not outputGroup(Math.Abs(ParamID)).InputType And Not OutputData.IsThereOutput Then
                _Max = 0
                _Min = 0
            Else
                If outputGroup(Math.Abs(ParamID)).InputType Then
                    GetPipeOutputVars(DblMax, ParamID, Units, 0, , , pidx)
                Else
                    ' Other result files are closed before the transient output file is opened.
                    ' The transient file is then closed again once the values have been read.
                    If Not TransOutFile.FileIsOpen Then
                        CloseMSOutputFiles()
                        TransOutFile.OpenFile()
                    End If
                    If Group = OutputParamGroupEnum.paramGroupPipe Then
                        GetPipeOutputVars(DblMax, ParamID, Units, 0, False, , pidx, UseOutputFileOnly)
                    ElseIf Group = OutputParamGroupEnum.paramGroupPipeTransient And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                        If Not TransOutFile.FileIsOpen Then
                            CloseMSOutputFiles()
                            TransOutFile.OpenFile()
                        End If
                        Dim FileIndex As Integer
                        For i As Integer = 1 To MaxPipeIndex
                            ' For transient XTS runs, each pipe's own max and min over time are
                            ' read from the output file. The file index is looked up from the pipe
                            ' number, not taken from the array position.
                            FileIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypePipe, PipeObj(i).Number)
                            SnglMax(i) = TransOutFile.GetMaxMinValue(TransObjTypeEnum.TransObjTypePipe, FileIndex, ParamID, MaxMinEnum.MaxFlag, True, 0, -1, -1, -1, Units, False)
                            SnglMin(i) = TransOutFile.GetMaxMinValue(TransObjTypeEnum.TransObjTypePipe, FileIndex, ParamID, MaxMinEnum.MinFlag, True, 0, -1, -1, -1, Units, False)
                        Next

                    ElseIf Group = OutputParamGroupEnum.paramGroupPipeTransient And _
                        (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or _
                         FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteadyMOC) Then
                    End If
                    TransOutFile.CloseFile()
                End If
                Dim VerifyMax As Single = Single.MinValue, VerifyMin As Single = Single.MaxValue
                ' In VB, = binds tighter than Or. So the per-pipe DblMax values supply both ends
                ' of the range unless this is a transient or slurry group under an XTS run, where
                ' the separate max and min arrays are used.
                If outputGroup(Math.Abs(ParamID)).InputType Or ((Group = OutputParamGroupEnum.paramGroupPipeTransient Or Group = OutputParamGroupEnum.paramGroupSlurry) And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) = False Then
                    For i As Integer = 1 To MaxPipeIndex
                        ' Values at or below the flag from GetSpecialOutputFlags(0, True) are
                        ' treated as markers rather than data, so they are left out of the range.
                        If CType(DblMax(i), Double) > GetSpecialOutputFlags(0, True) Then
                            If VerifyMax < DblMax(i) Then VerifyMax = DblMax(i)
                            If VerifyMin > DblMax(i) Then VerifyMin = DblMax(i)
                        End If
                    Next i
                Else
                    For i As Integer = 1 To MaxPipeIndex
                        If CType(SnglMax(i), Double) > GetSpecialOutputFlags(0, True) Then
                            If VerifyMax < SnglMax(i) Then VerifyMax = SnglMax(i)
                        End If
                        If CType(SnglMin(i), Double) > GetSpecialOutputFlags(0, True) Then
                            If VerifyMin > SnglMin(i) Then VerifyMin = SnglMin(i)
                        End If
                    Next i
                End If
                ' If no pipe had a usable value, VerifyMax is still Single.MinValue and the range
                ' falls back to 0..0.
                If VerifyMax > Single.MinValue Then
                    _Max = VerifyMax
                    _Min = VerifyMin
                Else
                    _Max = 0
                    _Min = 0
                End If
                ' Only a non-positive minimum is flipped. Data spanning zero runs from 0 to the
                ' larger magnitude: min -3, max 5 becomes 0 to 5, and min -8, max 5 becomes 0 to 8.
                ' Data all at or below zero swaps ends: min -8, max -2 becomes 2 to 8.
                If DisplayAbsValue Then
                    If _Min <= 0 Then
                        Dim buff = Math.Abs(_Min)
                        _Min = If(_Max > 0, 0, Math.Abs(_Max))
                        _Max = Math.Max(buff, Math.Abs(_Max))
                    End If
                End If
            End If
        End Sub


        ''' <summary>
        ''' Builds NumberOfConditions thresholds that start at the rounded-down minimum and step up
        ''' by the rounded range, then reverses them. For min 0, max 100 and 5 conditions, if the
        ''' rounded step stays 20, the result is 80, 60, 40, 20, 0.
        ''' </summary>
        Private Function GetColorMapIntervals() As List(Of Single)
            Dim range As Single = 0
            Dim i As Integer = 0
            Dim CondIntervals As New List(Of Single)
            range = (_Max - _Min) / NumberOfConditions
            range = FormattedNumber(range, range, range, GlobalLayerSettings.NumDigits)
            CondIntervals.Add(FormatToProperNumberOfDigits(_Min, True))
            ' Each threshold is the previous one plus the step, rounded up, so rounding errors
            ' grow upward rather than dropping below the data.
            For i = 1 To NumberOfConditions - 1
                CondIntervals.Add(FormatToProperNumberOfDigits(CondIntervals(i - 1) + range))
            Next
            CondIntervals.Reverse()
            Return CondIntervals
        End Function

        ''' <summary>
        ''' Rounds a number to about GlobalLayerSettings.NumDigits significant digits. Minimums are
        ''' floored, other values are ceiled, and RoundUpOrDown uses ordinary rounding instead. With
        ''' NumDigits 2, 1234.56 ceils to 1300.
        ''' </summary>
        Private Function FormatToProperNumberOfDigits(ByVal NumberIn As Single, Optional ByVal IsMin As Boolean = False, Optional ByVal RoundUpOrDown As Boolean = False) As Decimal
            Dim NumberOut As Single = NumberIn
            Dim PerPntIdx As Integer = NumberOut.ToString.IndexOf(DecimalSymbol)
            If PerPntIdx = -1 Then PerPntIdx = NumberOut.ToString.Length
            Dim numOfDec As Integer = NumberOut.ToString.Length - PerPntIdx
            ' Values below 1, negatives included, keep NumDigits digits after the leading zeros of
            ' the fraction. With NumDigits 2, 0.00456 has 2 leading zeros, is scaled by 10^4 to
            ' 45.6, ceiled to 46 and scaled back to 0.0046.
            If NumberOut < 1 Then
                Dim numOfZeros As Integer = 0
                ' Tiny values format in scientific notation. For 4.56E-05 the exponent gives 5 - 1
                ' = 4 leading zeros.
                If NumberOut.ToString.IndexOf("E-") >= 0 Then
                    numOfZeros = CInt(NumberOut.ToString.Substring(NumberOut.ToString.IndexOf("E-") + 2)) - 1
                ElseIf NumberOut.ToString.IndexOf(DecimalSymbol) >= 0 Then
                    Dim strToCheck = NumberOut.ToString.Substring(NumberOut.ToString.IndexOf(DecimalSymbol) + 1)
                    For i As Integer = 0 To strToCheck.Length - 1
                        If CInt(strToCheck(i).ToString) = 0 Then
                            numOfZeros += 1
                        Else
                            Exit For
                        End If
                    Next
                End If
                Dim NumDigits As Integer = GlobalLayerSettings.NumDigits
                NumberOut *= 10 ^ (numOfZeros + NumDigits)
                If RoundUpOrDown = False Then
                    If IsMin Then
                        NumberOut = Math.Floor(NumberOut)
                    Else
                        NumberOut = Math.Ceiling(NumberOut)
                    End If
                Else
                    NumberOut = Math.Round(NumberOut)
                End If
                NumberOut /= 10 ^ (numOfZeros + NumDigits)
            Else
                ' For values of 1 or more, PerPntIdx is the count of integer digits. Dividing by
                ' 10^(digits - NumDigits) leaves NumDigits digits before the decimal point for
                ' rounding.
                Dim NumDigits As Integer = GlobalLayerSettings.NumDigits
                NumberOut /= 10 ^ (PerPntIdx - NumDigits)
                If RoundUpOrDown = False Then
                    If IsMin Then
                        NumberOut = Math.Floor(NumberOut)
                    Else
                        NumberOut = Math.Ceiling(NumberOut)
                    End If
                Else
                    NumberOut = Math.Round(NumberOut)
                End If
                NumberOut *= 10 ^ (PerPntIdx - NumDigits)
            End If
            Return CDec(NumberOut)
        End Function
        ''' <summary>
        ''' The first call starts at hue 0 with saturation 240 and luminance 120. Later calls shift
        ''' the hue of the object passed in and return that same object.
        ''' </summary>
        Private Function GetNextAutoColor(ByVal HueOffset As Single, ByVal NextColor As AFTHSLColor) As AFTHSLColor
            If NextColor Is Nothing Then
                NextColor = New AFTHSLColor(0, 240, 120)
            Else
                NextColor.Hue += HueOffset
            End If
            Return NextColor
        End Function

        ' Manipulate any data in the color map - can be adding a row, removing a row or 
        ' editing value or color
        Friend Sub UserEditColorMap(ByVal EditType As UserEditType, ByVal ColorMapIndex As Integer, ByVal EditValue As Object)
            Dim ThisColor As AFTHSLColor
            ' Every edit except AddRow targets an existing row by its position in the key order.
            ' An index past the end is ignored without any change.
            If EditType <> UserEditType.AddRow Then
                If ColorMapIndex >= ColorMap.Count Then
                    Exit Sub
                End If
                ThisColor = ColorMap.Keys(ColorMapIndex)
            End If
            Dim OldUserInputState As Boolean = UserInputExists
            ' Any edit marks the map as user-defined, so automatic regeneration will ask before
            ' overwriting it.
            UserInputExists = True
            Select Case EditType
                Case UserEditType.Operand
                    Dim NewOperand As Operators = CInt(EditValue)
                    ColorMap(ThisColor) = System.Tuple.Create(Of Operators, Single)(NewOperand, ColorMap(ThisColor).Item2)
                Case UserEditType.Value
                    Dim NewValue As Single = CSng(EditValue)
                    ColorMap(ThisColor) = System.Tuple.Create(Of Operators, Single)(ColorMap(ThisColor).Item1, NewValue)
                Case UserEditType.Color
                    ' The color is the row's key, so changing it means removing the entry and
                    ' adding the new color with the same operator and value.
                    Dim NewColor As AFTHSLColor = CType(EditValue, AFTHSLColor)
                    Dim buff = ColorMap(ThisColor)
                    ColorMap.Remove(ThisColor)
                    ColorMap.Add(NewColor, buff)
                Case UserEditType.AddRow
                    NumberOfConditions += 1
                    ' New rows default to "> 0", and NumberOfConditions is kept equal to the row
                    ' count.
                    Dim NewColor As AFTHSLColor = GetNextBestUserColor()
                    ColorMap.Add(NewColor, Tuple.Create(Of Operators, Single)(Operators.GreaterThan, 0))
                Case UserEditType.RemoveRow
                    ' Removing a row restores the earlier flag, so a deletion by itself does not
                    ' mark the map as user-edited.
                    UserInputExists = OldUserInputState
                    NumberOfConditions -= 1
                    ColorMap.Remove(ThisColor)
                Case UserEditType.ReverseColors
                    ' Only the colors are reversed: operators and values keep their order. The
                    ' first threshold therefore takes the last color, and so on down the list.
                    Dim NewColorMap As New List(Of AFTHSLColor)
                    Dim TupList As New List(Of System.Tuple(Of Operators, Single))

                    For Each c In ColorMap.Keys
                        Dim buff As New AFTHSLColor
                        buff.CopyMeFrom(c)
                        NewColorMap.Add(buff)
                        TupList.Add(ColorMap(c))
                    Next
                    NewColorMap.Reverse()
                    ColorMap.Clear()
                    For i As Integer = 0 To TupList.Count - 1
                        ColorMap.Add(NewColorMap(i), TupList(i))
                    Next
            End Select
        End Sub

        ' method to load the color map legend arrays into the fields class
        Friend Sub LoadColorMapIntoGrid(ByVal GRD_ColorMap As C1FlexGridClassic)
            ' The grid is hidden while it is rebuilt and cleared down to its header row. Each map
            ' row then fills column 1 with the operator, column 2 with the value and column 3 with
            ' the color as back color.
            With GRD_ColorMap
                .Visible = False
                While .Rows <> 1
                    .RemoveItem()
                End While
                For Each ThisColor As AFTHSLColor In ColorMap.Keys
                    Dim addRow As String
                    addRow = vbTab & OperatorText(ColorMap(ThisColor).Item1) & vbTab & ColorMap(ThisColor).Item2 & vbTab
                    .AddItem(addRow)
                    Dim ThisCellColor As Integer = ColorTranslator.ToOle(ThisColor)
                    .Cell(CellPropertySettings.flexcpBackColor, .Rows - 1, 3) = ColorTranslator.FromOle(ThisCellColor)
                Next
                .AutoSizeCols()
                ' Column 0 gets zero width, which hides the leading empty cell that each
                ' tab-prefixed row creates.
                .set_ColWidth(0, 0)
                .set_ColWidth(1, 35)
                .Visible = True
            End With
        End Sub
        ''' <summary>
        ''' Any operator without a symbol here shows as blank text.
        ''' </summary>
        Friend Shared Function OperatorText(OperatorIn As Operators) As String
            Select Case OperatorIn
                Case Operators.Equal
                    Return "="
                Case Operators.GreaterThan
                    Return ">"
                Case Operators.GreaterThanEqual
                    Return ">="
                Case Operators.LessThan
                    Return "<"
                Case Operators.LessThanEqual
                    Return "<="
                Case Else
                    Return ""
            End Select
        End Function

        ''' <summary>
        ''' Passing True regenerates the map of the current color-map layer unless that map holds
        ''' user edits. This instance's map is then applied at the workspace's current step.
        ''' </summary>
        Friend Sub ApplyMapOrAnimationToWorkspace(Optional RegenerateMapIfNotUserDefined As Boolean = False)
            If RegenerateMapIfNotUserDefined Then
                If FORMMDI.WorkspaceLayers.CurrentColorMapLayerID > 0 Then
                    If ColorMapInfoByLayer(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID).UserInputExists = False Then
                        ColorMapInfoByLayer(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID).GenerateColorMap()
                    End If
                End If
            End If
            ApplyColorMapToWorkspace(FORMWorkspace.CurrentStep)

        End Sub
        '-----------------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------------
        '-----------------------------------------------------------------------------------------------------------------------------
        Friend Sub ApplyColorMapToWorkspace(Optional ByVal TimeStep As Integer = -1)
            ' Per-pipe values are gathered into DblMax. Pipes are then grayed, and each visible
            ' pipe is colored by the first matching map row.
            Dim DblMax(MaxPipeIndex) As Double
            If Not TransOutFile.FileIsOpen Then
                CloseMSOutputFiles()
                TransOutFile.OpenFile()
            End If
            Dim outputGroup() As OutputParameter = GetOutputParamGroupFromGroupNumber(Group)
            ' Pipe-group parameters, any parameter when XTS is enabled, and slurry parameters with
            ' SSL are colored from input data or per-pipe results. Other groups can only proceed
            ' for a waterhammer transient run with results and an active layer.
            If Group = OutputParamGroupEnum.paramGroupPipe Or XTSEnabled = True Or (SSLEnabled = True And Group = OutputParamGroupEnum.paramGroupSlurry) Then
                If outputGroup(Math.Abs(ParamID)).InputType Then
                    'If parameter is a pipe-property, then load the input data to the value array, DblMax().
                    GetPipeOutputVars(DblMax, ParamID, Units, 0)
                Else
                    'If we reach this statement, the parameter is an UnderlyingOutput or an Output parameter.  
                    'If there is no output or no color map layer, then gray out the pipes and exit the sub
                    If Not OutputData.IsThereOutput Or FORMMDI.WorkspaceLayers.CurrentColorMapLayerID <= 0 Then
                        ' Without results or an active layer, visible pipes are shown gray with
                        ' default labels, and the legend and layers are still refreshed before
                        ' leaving.
                        For i As Integer = 1 To MaxPipeIndex
                            If PipeObj(i).GoPipe.VisibleInLayer Then
                                PipeObj(i).GoPipe.LayerColor = Color.Gray
                            End If
                            PipeObj(i).WSLabelColor = WorkspacePref.PipeLabelColor
                            PipeObj(i).UpdateLabel()
                        Next
                        LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
                        ApplyPipeAndJunctionLayers()
                        TransOutFile.CloseFile()
                        Exit Sub
                    Else
                        If SSLEnabled = True And Group = OutputParamGroupEnum.paramGroupSlurry Then

                        Else
                            GetPipeOutputVars(DblMax, ParamID, Units, 0, False, , TimeStep, UseOutputFileOnly)
                        End If

                    End If
                End If
            Else
                If Not FORMMDI.WorkspaceLayers.CurrentColorMapLayerID > 0 OrElse Not OutputData.IsThereOutput OrElse Not FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                    For i As Integer = 1 To MaxPipeIndex
                        If PipeObj(i).GoPipe.VisibleInLayer Then
                            PipeObj(i).GoPipe.LayerColor = Color.Gray
                        End If
                    Next

                    LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
                    TransOutFile.CloseFile()
                    Exit Sub
                End If
            End If
            ' Every visible pipe is grayed first, so a pipe that matches no row, or has no usable
            ' value, stays gray.
            ApplyPipeAndJunctionLayers()
            For i As Integer = 1 To MaxPipeIndex
                If PipeObj(i).GoPipe.VisibleInLayer Then
                    PipeObj(i).GoPipe.LayerColor = Color.Gray
                End If
            Next

            Dim CurrentValue As Double
            Dim PmCond As AFTHSLColor
            If Not outputGroup(Math.Abs(ParamID)).InputType And Not OutputData.IsThereOutput Then
                LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
                TransOutFile.CloseFile()
                Exit Sub
            End If

            For I As Integer = 1 To MaxPipeIndex
                If PipeObj(I).GoPipe.VisibleInLayer = False Then Continue For
                If Group = OutputParamGroupEnum.paramGroupPipeTransient Then
                    'Transient Analyses - The input array, AppliedValues() contains
                    ' the time-dependent output data for the color COMMAND.  To 
                    ' evaluate the color to assign to the pipe, we have to evaluate 
                    ' the least and greatest values, find the color range in between
                    ' these values, generate the color gradient, and assign the pipe 
                    ' the appropriate color in the gradient.
                End If

                ' Values at or below the special-output flag count as missing. Missing values
                ' become NaN, which ends the row search without a match.
                If DblMax(I) > GetSpecialOutputFlags(0, False) Then
                    CurrentValue = DblMax(I)
                    If DisplayAbsValue Then CurrentValue = Math.Abs(CurrentValue)
                Else
                    CurrentValue = Double.NaN
                End If
                PmCond = Nothing
                For Each c In ColorMap.Keys
                    If Double.IsNaN(CurrentValue) Then
                        c = PipeObj(I).GoPipe.LayerColor
                        Exit For
                    End If
                    Dim FrontPassed As Boolean = False
                    ' Rows are tested in key order and the first that passes wins. With thresholds
                    ' 80, 60, 40, 20 and >=0, a value of 50 fails >80 and >60 and takes the third
                    ' color; with DisplayAbsValue set, -5 becomes 5 and takes the last color.
                    Select Case ColorMap(c).Item1
                        Case Operators.GreaterThan
                            If CurrentValue > ColorMap(c).Item2 Then FrontPassed = True
                        Case Operators.GreaterThanEqual
                            If CurrentValue >= ColorMap(c).Item2 Then FrontPassed = True
                        Case Operators.Equal
                            If CurrentValue = ColorMap(c).Item2 Then FrontPassed = True
                        Case Operators.LessThan
                            If CurrentValue < ColorMap(c).Item2 Then FrontPassed = True
                        Case Operators.LessThanEqual
                            If CurrentValue <= ColorMap(c).Item2 Then FrontPassed = True
                    End Select
                    If FrontPassed Then
                        PmCond = c
                        Exit For
                    End If
                Next
                ' The label color is reset to the workspace default for each pipe, so labels from
                ' an earlier application do not keep a stale color.
                PipeObj(I).WSLabelColor = WorkspacePref.PipeLabelColor
                If PmCond Is Nothing = False Then
                    Dim ConOl As Integer = ColorTranslator.ToOle(PmCond)
                    Dim ConC As System.Drawing.Color = ColorTranslator.FromOle(ConOl)
                    ' ColorOption decides whether the matched color goes to the pipe, the label or
                    ' both.
                    If ColorOption = ColorOptions.Both Or ColorOption = ColorOptions.Pipes Then
                        PipeObj(I).GoPipe.LayerColor = ConC
                    End If
                    If ColorOption = ColorOptions.Both Or ColorOption = ColorOptions.Labels Then
                        PipeObj(I).WSLabelColor = ConC
                    End If
                End If
                PipeObj(I).UpdateLabel()
            Next
            ' After all pipes are updated, the file is closed, the legend is reloaded and the
            ' diagram is invalidated so that the new colors get drawn.
            TransOutFile.CloseFile()
            LoadColorMapLegend(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID)
            FORMWorkspace.DiagramWS.Invalidate()
        End Sub


    End Class
End Module
