Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports System.Text
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Helpers
Imports System.Linq
Imports AFT.EPANet
Imports System.Management
Imports DevExpress.Utils

Partial Module Junction_Mod
    ''' <summary>
    ''' This returns the internal unit name for the flow type. An empty CustomDisplayUnit falls back
    ''' to the preferred unit. Any flow type not listed returns Nothing.
    ''' </summary>
    Friend Function GetConstantGridFlowUnits_AFTInternal(ByVal FlowType As FlowTypeEnum, Optional ByVal CustomDisplayUnit As String = "") As String

        Select Case FlowType

            Case FlowTypeEnum.TYPE_VOLFLOW
                If String.IsNullOrEmpty(CustomDisplayUnit) Then
                    GetConstantGridFlowUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.VolumetricFlow)
                Else
                    GetConstantGridFlowUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.VolumetricFlow, CustomDisplayUnit)
                End If
            Case FlowTypeEnum.TYPE_MASSFLOW
                If String.IsNullOrEmpty(CustomDisplayUnit) Then
                    GetConstantGridFlowUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.MassFlow)
                Else
                    GetConstantGridFlowUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.MassFlow, CustomDisplayUnit)
                End If
            Case FlowTypeEnum.TYPE_VELOCITY
                If String.IsNullOrEmpty(CustomDisplayUnit) Then
                    GetConstantGridFlowUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.Velocity)
                Else
                    GetConstantGridFlowUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.Velocity, CustomDisplayUnit)
                End If

            Case FlowTypeEnum.TYPE_REYNOLDS
                ' A Reynolds number has no unit, so "None" is returned as the label.
                Return "None"

        End Select
    End Function

    ''' <summary>
    ''' This maps an internal unit to its custom display name. HGL is a head, so it uses the Length
    ''' table, and any other pressure type gives "None".
    ''' </summary>
    Friend Function GetConstantGridPressureUnits_CustomDisplay(ByVal PressureType As PressureTypeEnum, ByVal PressureDifferential As Boolean, ByVal AFTUnit As String) As String

        Select Case PressureType
            Case PressureTypeEnum.TYPE_HGL
                GetConstantGridPressureUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(UnitsDataIndices.Length, AFTUnit)
            Case PressureTypeEnum.TYPE_PRESSURE
                If PressureDifferential Then
                    GetConstantGridPressureUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(UnitsDataIndices.PressureDifferential, AFTUnit)
                Else
                    GetConstantGridPressureUnits_CustomDisplay = Units_Mod.GetCustomDisplayUnit(UnitsDataIndices.Pressure, AFTUnit)
                End If
            Case Else
                Return "None"
        End Select

    End Function
    ''' <summary>
    ''' This is the reverse of GetConstantGridPressureUnits_CustomDisplay. An empty
    ''' CustomDisplayUnit falls back to the preferred unit.
    ''' </summary>
    Friend Function GetConstantGridPressureUnits_AFTInternal(ByVal PressureType As PressureTypeEnum, ByVal PressureDifferential As Boolean, Optional ByVal CustomDisplayUnit As String = "") As String

        Select Case PressureType
            Case PressureTypeEnum.TYPE_HGL
                If String.IsNullOrEmpty(CustomDisplayUnit) Then
                    GetConstantGridPressureUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.Length)
                Else
                    GetConstantGridPressureUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.Length, CustomDisplayUnit)
                End If
            Case PressureTypeEnum.TYPE_PRESSURE
                If PressureDifferential Then
                    If String.IsNullOrEmpty(CustomDisplayUnit) Then
                        GetConstantGridPressureUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.PressureDifferential)
                    Else
                        GetConstantGridPressureUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.PressureDifferential, CustomDisplayUnit)
                    End If

                Else
                    If String.IsNullOrEmpty(CustomDisplayUnit) Then
                        GetConstantGridPressureUnits_AFTInternal = ParameterData.PreferredUnits(UnitsDataIndices.Pressure)
                    Else
                        GetConstantGridPressureUnits_AFTInternal = Units_Mod.GetRENVEVIAInternalUnit(UnitsDataIndices.Pressure, CustomDisplayUnit)
                    End If
                End If
            Case Else
                Return "None"
        End Select

    End Function

    ''' <summary>
    ''' This returns True when any of the first mvarNumConstants coefficients is nonzero. A count of
    ''' zero or less returns False.
    ''' </summary>
    Friend Function PolyDataExists(ByRef mvarNumConstants As Integer, ByRef mvarConstants() As Single) As Boolean
        Dim Index As Integer
        PolyDataExists = False
        For Index = 0 To mvarNumConstants - 1
            If mvarConstants(Index) <> 0.0# Then PolyDataExists = True : Exit For
        Next Index
    End Function
    ''' <summary>
    ''' Source = 0 needs SourceForm and reads the form controls. Any other Source needs Junction and
    ''' reads its stored values.
    ''' </summary>
    Friend Function BaseAreaRatioSpecWindow(Optional ByRef SourceForm As iCommonJunctionForm = Nothing, Optional ByRef Junction As JunctionCommon = Nothing, Optional ByRef Source As Integer = 0) As Single
        '########################################################################################
        'this is the Base Area Ratio for the J and V whose loss data may be
        'applied to the j/v in question
        'loss data that are potentially adjusted by this base area ratio are:
        'Tee-Lateral            diameter reduced   k_divergingbranch  k_convergingbranch k_mainline_passthrough k_mainline_branch
        'tee j/v Branch Specific is not currently supported
        'Wye-Lateral            diameter reduced   k_divergingbranch  k_convergingbranch k_mainline_passthrough k_mainline_branch

        'Most of the time the Base Area Ratio is = 1
        'in a few cases baseRatio is not = 1.
        'An applied baseRatio < 1 occurs when the diameter used to calculated velocity for fittings
        'based on the velocity and a k value is greater than the piping diameter.
        'When is this the case?
        'This case occurs for wyes and tees with lateral, which at one point had only k tables but no fitting id to get Aft 1.1.0 data
        'When k values were based on both a fitting id and k tables, the Aft 1.1.0 tables supersede the old k tables so this base area no longer applies
        'other k's which are based on the lateral diameter, which is larger than the pipe, all appear in the aft 1.1.0 fitting loss table
        'so they continue on, but these loss methods are for converging branch, diverging branch, mainline-passthrough and mainline branch
        'the old k tables for these methods were only based on the total branch flow.
        'all aft 1.1.0 tables are based on the pipe diameters so we should never apply the base area ratio to a
        'v/j adjusted from an aft 1.1.0 k table.

        'the base area ratio > 1 is similar except the lateral diameter is smaller than the main pipe.

        'The SourceForm data based vs. the junction object data based calculation:
        'Source = 0 calcs the base area ratio based on the Junction Form data,
        'otherwise it is based on the Junction object variables
        '#######################################################################################
        Dim tempD1 As Single, JCT_BaseArea As Single
        Dim BaseAreaIndex As Integer
        Dim PipeNumber1 As Integer, PipeNumber2 As Integer, PipeIndex1 As Integer, PipeIndex2 As Integer

        ' In EXE mode a failing statement, such as a missing SourceForm when Source = 0, is
        ' skipped, and the function carries on with the values it has.
        If EXE_Mode Then On Error Resume Next

        ' This is the neutral ratio returned by the early exit when pipe 1 is not yet assigned.
        BaseAreaRatioSpecWindow = 1


        If Source = 0 Then
            Dim cj = SourceForm.cFormJCTObj
            PipeNumber1 = cj.PipeNumber(1)
            PipeNumber2 = cj.PipeNumber(2)
            ' The sign of the pipe number is dropped, so a negative and a positive number look up
            ' the same pipe tag.
            PipeIndex1 = PipeIndexFromTag(Math.Abs(PipeNumber1))
            PipeIndex2 = PipeIndexFromTag(Math.Abs(PipeNumber2))
            BaseAreaIndex = SourceForm.cCMB_BaseAreaType.RENVEVIAListSelectedValue
            cj = Nothing
        Else
            PipeNumber1 = Junction.PipeNumber(1)
            PipeNumber2 = Junction.PipeNumber(2)
            PipeIndex1 = PipeIndexFromTag(Math.Abs(PipeNumber1))
            PipeIndex2 = PipeIndexFromTag(Math.Abs(PipeNumber2))
            BaseAreaIndex = Junction.SpecificJunctionType.BaseAreaType
        End If

        'In at least one case it possible that one of the pipes may not be assigned yet
        If PipeIndex1 = 0 Then Exit Function

        ' This reduced area of pipe 1 is the denominator for every case. If pipe 1 is unassigned,
        ' the function has already returned 1.
        tempD1 = PipeObj(PipeIndex1).Area(diaChangeEnum.diaInputReduced) 'should be only flowwy converging diameter, no changes made here
        Dim baseFlowArea As Single = tempD1
        Select Case BaseAreaIndex

            Case BaseAreaSpecificTypeConstants.UseSpecificArea ' 0 derived specific cross sectional area
                'baseFlowArea / ConvertedFlowArea - so the ratio is = 1

            Case 4  'DerivedArea
                'baseflowarea is limited to only specific JCT source forms data entries
                'but calculations based on specific junction data are based on the converging diameter
                If PipeIndex1 > 0 Then
                    ' This re-reads the same area used as the denominator, so the ratio is 1
                    ' whenever pipe 1 has a positive area.
                    tempD1 = PipeObj(PipeIndex1).Area(diaChangeEnum.diaInputReduced)
                    If tempD1 > 0 Then baseFlowArea = PipeObj(PipeIndex1).Area(diaChangeEnum.diaInputReduced)
                End If

            Case 1 'AddedDuct
                'Basearea = sum of adjacent ducts
                'Converges to 1 unless specific area type is specified as adjacent pipe sum then =
                'BaseAreaRatio = (Adjacent pipe sum) / converged pipe area in
                If PipeIndex2 > 0 Then
                    ' The ratio is the pipe 2 reduced area over the pipe 1 reduced area: 0.5 ft²
                    ' over 0.25 ft² gives 2. With pipe 2 unassigned, the ratio stays 1.
                    baseFlowArea = PipeObj(PipeIndex2).Area(diaChangeEnum.diaInputReduced)
                End If

            Case 5 'Derived Area still includes reduced convergence
                If PipeIndex2 > 0 Then
                    baseFlowArea = PipeObj(PipeIndex2).Area(diaChangeEnum.diaInputReduced)
                End If

            Case 2
                'User Entered
                'Converges to 1 unless specific area type is specified as user entered then =
                'BaseAreaRatio = (BaseArea/JCTarea)
                If Source = 0 Then
                    ' The entered area is scaled by the square-foot factor of the selected unit.
                    ' For example, 0.2 ft² over a pipe area of 0.1 ft² gives 2.
                    JCT_BaseArea = CSingle(SourceForm.cTXT_UserBaseArea.Text, False, False) * Convert_To_Feet_Squared(SourceForm.cCMB_UserBaseAreaUnits.Text)
                Else
                    JCT_BaseArea = Junction.SpecificJunctionType.BaseAreaValue * Convert_To_Feet_Squared(Junction.SpecificJunctionType.BaseAreaUnits)
                End If

                baseFlowArea = JCT_BaseArea

            Case 3
                'User Entered Diamater - Diameter to stay
                'define by derived from face area adjacent upstream pipe start

                If Source = 0 Then
                    ' The entry is a diameter, so the length factor is applied before squaring. A
                    ' 1 ft diameter gives 0.7854 ft², which is a ratio of 1 against a 1 ft pipe.
                    JCT_BaseArea = pi / 4 * (CSingle(SourceForm.cTXT_UserBaseArea.Text, False, False) * Convert_To_Feet(SourceForm.cCMB_UserBaseAreaUnits.Text)) ^ 2
                Else
                    JCT_BaseArea = pi / 4 * (Junction.SpecificJunctionType.BaseAreaValue * Convert_To_Feet(Junction.SpecificJunctionType.BaseAreaUnits)) ^ 2
                End If
                baseFlowArea = JCT_BaseArea

        End Select

        ' Every case is a ratio to the reduced area of pipe 1. Cases that leave baseFlowArea
        ' untouched give exactly 1.
        BaseAreaRatioSpecWindow = baseFlowArea / tempD1

    End Function
    Friend Function CalcJctValve_K(ByRef LossIndex As Integer, ByRef PipeDiameterFeet As Single, Optional ByRef localBaseAreaRatio As Single = 1.0!) As Object

        'this function is used to calculate the valv k's when units/flow changes are made
        'to areas not currently in the screen but which may be modified in the future
        'this is at the item stage, no flow information is available
        Dim tempK As Single
        If LossIndex > 0 Then
            Dim AddLossItem As FittingLossItem = AddLossMgr.AddLossItem(LossIndex)

            tempK = AddLossItem.CalcLossForItem(-1, PipeDiameterFeet, GetSpecialOutputFlags(eSpecialOutputFlags.IncludeVerifiedYColumn, False))
        Else
            tempK = -1
        End If
        If tempK < 0 Then
            Return 0
        Else
            ' The loss coefficient scales with the square of the area ratio, because velocity
            ' varies inversely with area. For example, K = 2 with a ratio of 0.5 gives 0.5. A
            ' missing item or a negative K returns 0, boxed as an Integer rather than a Single.
            Return tempK * (localBaseAreaRatio ^ 2)
        End If

    End Function
    ''' <summary>
    ''' Unlike BaseAreaRatioSpecWindow, most cases divide by the unreduced input area of the
    ''' upstream pipe. The result stays 1 whenever a needed pipe index is 0 or its area is not
    ''' positive.
    ''' </summary>
    Friend Function GetBaseAreaRatioSpecWindow(ByRef SpecForm As iCommonJunctionForm, ByRef UpPipeIndex As Integer, ByRef DownPipeIndex As Integer) As Single
        'Uses the Junction Form Data entries
        'This function evaluates the base area ratio based sole
        'the data in the Junction Form
        'a Temp variable is used to store intermediate results

        Dim BaseAreaRatio As Single
        Dim BaseFlowArea As Single

        Dim JCT_BaseArea As Single

        BaseAreaRatio = 1 'flag to specify error and don't set
        Select Case SpecForm.cCMB_BaseAreaType.RENVEVIAListSelectedValue

            Case BaseAreaSpecificTypeConstants.UseSpecificArea ' 0 - derived specific cross-sectional area
                'BaseFlowArea / ConvertedFlowArea - so the ratio is = 1

            Case BaseAreaSpecificTypeConstants.DerivedArea

                If UpPipeIndex > 0 Then
                    If PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInputReduced) > 0 Then
                        ' This is the reduced area over the unreduced area of the same pipe: 0.08
                        ' / 0.1 gives 0.8.
                        BaseAreaRatio = PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInputReduced) / PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput)
                    End If
                End If

            Case BaseAreaSpecificTypeConstants.AddedDuct
                'added duct for a flowway  - the base area is taken from the adjacent duct area
                'convert to ratio = base area / flowway cross section area when the fitting loss is determined
                If UpPipeIndex > 0 And DownPipeIndex > 0 Then
                    If PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput) > 0 And PipeObj(DownPipeIndex).Area(diaChangeEnum.diaInput) > 0 Then
                        BaseAreaRatio = PipeObj(DownPipeIndex).Area(diaChangeEnum.diaInput) / PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput)

                    End If
                End If

            Case 5 'derived area but wtih reduced converging
                If UpPipeIndex > 0 And DownPipeIndex > 0 Then
                    If PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInputReduced) > 0 And PipeObj(DownPipeIndex).Area(diaChangeEnum.diaInputReduced) > 0 Then

                        ' The numerator is the downstream reduced area, but the denominator is the
                        ' upstream unreduced input area.
                        BaseAreaRatio = PipeObj(DownPipeIndex).Area(diaChangeEnum.diaInputReduced) / PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput)
                    End If
                End If

            Case BaseAreaSpecificTypeConstants.UserEntered
                'User Entered BaseAreaType
                'Converges to 1 unless specific area type is specified as user entered then =
                '          BaseAreaRatio = BaseArea/JCTarea
                If UpPipeIndex > 0 Then
                    If PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput) > 0 Then ' then found a base pipe area or user entered base area
                        JCT_BaseArea = CSingle(SpecForm.cTXT_UserBaseArea.Text, False, False) * Convert_To_Feet_Squared(SpecForm.cCMB_UserBaseAreaUnits.Text)
                        BaseFlowArea = JCT_BaseArea
                        BaseAreaRatio = BaseFlowArea / PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput)
                    End If
                End If

            Case BaseAreaSpecificTypeConstants.UserDiameter
                'Junction stores area always, not diameter. will need to convert entry to area and store area in the junction object
                'User Entered Diamater - Diameter to stay
                'define by derived from face area adjacent upstream pipe start
                '          define the base diameter
                ' Setp 1 - conver the diameter to equiv area
                'Step 2 - Set the ratio = base area/ JCT area
                If UpPipeIndex > 0 Then
                    If PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput) > 0 Then ' then found a base area 
                        Dim BaseDiameter As Single
                        BaseDiameter = CSingle(SpecForm.cTXT_UserBaseArea.Text, False, False) * Convert_To_Feet(SpecForm.cCMB_UserBaseAreaUnits.Text)
                        ' The user diameter is converted to feet and then to an area. A 0.5 ft
                        ' diameter gives 0.19635 ft², which is a ratio of 0.5 against a 0.3927 ft²
                        ' pipe.
                        BaseFlowArea = pi / 4 * (BaseDiameter ^ 2)
                        BaseAreaRatio = BaseFlowArea / PipeObj(UpPipeIndex).Area(diaChangeEnum.diaInput)
                    End If
                End If

        End Select

        GetBaseAreaRatioSpecWindow = BaseAreaRatio ' return value

    End Function
    Friend Function GetAddLossIndexFromF6ID(ByRef AddLossID As Integer) As Integer

    End Function
    Friend Sub SpecWindowPasteMultipliers(ByRef Grid1 As C1FlexGridClassic, Optional ByVal KeepLastLineLast As Boolean = False)

        Dim TotalColumns, TotalLines, FoundLineBreak As Integer
        Dim TextString, FirstLineSubString As String
        Dim MaxRowEdit As Integer
        Dim LastLineText As List(Of String)

        MaxRowEdit = 0

        Err.Clear()

        If KeepLastLineLast Then
            'save last line
            LastLineText = New List(Of String)
            For i = 0 To Grid1.Cols - 1
                LastLineText.Add(Grid1.TextMatrix(Grid1.Rows - 1, i))
            Next
            MaxRowEdit = 1
        End If

        ' GetText returns an empty string when the clipboard holds no text, and that case exits
        ' just below.
        TextString = My.Computer.Clipboard.GetText

        'massage code to ensure that the end of line text, called the clip has a vbCrLf at the end or whatever
        'line terminator is used
        TextString = TextString.Trim
        If String.IsNullOrEmpty(TextString) Then Exit Sub
        ' Trim removes any trailing line break, so exactly one vbCrLf is put back and every line,
        ' the last included, ends in a CR. The CR count then equals the line count: "1" & vbTab &
        ' "2" & vbCrLf & "3" & vbTab & "4" gives 2 lines. The length test keeps Substring from
        ' getting a negative start on a one-character clip.
        If TextString.Length < 2 OrElse TextString.Substring(TextString.Length - 2) <> vbCrLf Then
            TextString = TextString + vbCrLf
        End If

        'determine how many lines of text there are in the clip.
        TotalLines = CountCharacterOccurence(TextString, vbCr)

        With Grid1

            ' The paste never starts inside the fixed header rows or columns.
            If .Row < .FixedRows Then .Row = .FixedRows
            If .Col < .FixedCols Then .Col = .FixedCols

            ' The grid is grown before the selection so every target row exists. MaxRowEdit
            ' reserves one extra row for the saved last line, which is written back below the
            ' pasted block.
            If .Row + TotalLines + MaxRowEdit > .Rows Then
                ResetMaxGridRowsOnDataLoad(Grid1, .Row + TotalLines + MaxRowEdit - 1, 1, True)
            End If

            'determine the total number of columns that the data being pasted has
            FoundLineBreak = TextString.IndexOf(vbCr)
            ' IndexOf cannot return -1 here, because a vbCrLf was just appended, so the first line
            ' is always found. The column count is its tabs plus one: "0" & vbTab & "1.5" & vbTab
            ' & "2" gives 3 columns.
            FirstLineSubString = TextString.Substring(0, FoundLineBreak)
            'First determine if the clip text is only 1 column wide. If it is then it
            'must be formatted for a vertical column that is being pasted. In either case
            'get the number of columns that are being pasted
            TotalColumns = CountCharacterOccurence(FirstLineSubString, vbTab) + 1

            'determine if there are enough columns to the right of the current
            'cell to paste all the data without clipping. If not, then clip the data

            If .Col + TotalColumns - 1 > Grid1.Cols - 1 Then

                ShowMessage("The clipboard has more columns than the grid where it is being pasted. Please reselect the data to paste.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

            Else

                'Apply the PUMP gridclips edited string text to the grid.
                'Must select the same size as is in the clip string
                .Select(.Row, .Col, .Row + TotalLines - 1, .Col + TotalColumns - 1)

                .Clip = TextString

                If KeepLastLineLast Then
                    ' The saved line goes into the grid's final row after the paste. It is
                    ' restored from column 1 on, so column 0 keeps whatever the paste left there.
                    .Row = .Rows - 1
                    'restore the last line
                    For i = 1 To .Cols - 1
                        .TextMatrix(.Row, i) = LastLineText(i)
                    Next
                End If
                RemoveNonNumericInGrid(Grid1, -1, -1, .FrozenRows + 1)
                .FinishEditing(True)

            End If

        End With

    End Sub
    Friend Sub SpecWindowAddTimeOffset(ByRef Grid1 As C1FlexGridClassic, ByRef ThisForm As System.Windows.Forms.Form)
        Dim TimeOffset As Single
        Dim Irow, Icol As Integer

        Err.Clear()
        ' If the dialog is cancelled or left blank, TimeOffset stays 0, and the times are only
        ' reformatted as Singles.
        Cursor.Current = Cursors.Default

        Dim dlg As General_Textbox_Form = New General_Textbox_Form()
        dlg.Text = "Time Offset"
        dlg.LBL_Header.Text = "Time Offset" & " (" & ParameterData.PreferredUnits(UnitsDataIndices.TimeUnits) & "):"
        Cursor.Current = Cursors.Default
        dlg.ShowDialog()
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            If Not String.IsNullOrEmpty(dlg.TXT_Name.Text) Then
                TimeOffset = CSingle(dlg.TXT_Name.Text, False, False)
            End If
        End If
        dlg.Dispose()
        Cursor.Current = Cursors.Default

        Dim StartDrop As New List(Of Single)
        Dim StartDropSwitch As Boolean = False

        With Grid1

            For Irow = 1 To .Rows - 1
                If Not String.IsNullOrEmpty(.TextMatrix(Irow, 1)) Then
                    ' Only the first row whose time is 0 is captured. Its multipliers are kept so
                    ' that, after every time is shifted, a copy of that row can be put back at
                    ' time 0 and the table still starts at zero.
                    If CDbl(.TextMatrix(Irow, 1)) = 0 And StartDropSwitch = False Then
                        StartDropSwitch = True
                        For Icol = 2 To .Cols - 1
                            StartDrop.Add(CSingle(.TextMatrix(Irow, Icol), False, False))
                        Next
                    End If
                    .TextMatrix(Irow, 1) = CSingle(.TextMatrix(Irow, 1), False, False) + TimeOffset
                Else
                    Exit For
                End If
            Next Irow

            If StartDropSwitch AndAlso TimeOffset <> 0 Then

                ResetMaxGridRowsOnDataLoad(Grid1, Grid1.Rows, 1, False)

                ' The shift runs from the bottom up so each row is copied down before it is
                ' overwritten. With times 0, 10, 20 and an offset of 5, the result is 0, 5, 15,
                ' 25, and the rows at 0 and 5 hold the same multipliers.
                For Irow = .Rows To 2 Step -1
                    If Not String.IsNullOrEmpty(.TextMatrix(Irow - 1, 1)) Then
                        .TextMatrix(Irow, 1) = CSingle(.TextMatrix(Irow - 1, 1), False, False)
                        For Icol = 2 To .Cols - 1
                            .TextMatrix(Irow, Icol) = CSingle(.TextMatrix(Irow - 1, Icol), False, False)
                        Next Icol
                    End If
                Next Irow

                .TextMatrix(1, 1) = 0
                For Icol = 2 To .Cols - 1
                    .TextMatrix(1, Icol) = StartDrop(Icol - 2)
                Next

            End If

        End With

    End Sub
    ''' <summary>
    ''' This copies all data rows from row 1 down. The header row is built by hand only when
    ''' SelectFixedRow is set, because the selection never includes row 0. That header line ends in
    ''' a CR only, so the paste routine counts it as a line.
    ''' </summary>
    Friend Sub SpecWindowCopyMultipliers(ByRef Grid1 As C1FlexGridClassic, Optional ByRef SelectFixedColumn As Boolean = False, Optional ByRef SelectFixedRow As Boolean = False)

        Dim FirstGridColumn, FirstGridRow As Integer
        Dim StringClip As String
        Dim TempLoop As Integer

        Err.Clear()

        If SelectFixedColumn Then
            FirstGridColumn = 0
        Else
            FirstGridColumn = 1
        End If

        If SelectFixedRow Then
            FirstGridRow = 0
        Else
            FirstGridRow = 1
        End If

        With Grid1

            If FirstGridRow = 0 Then
                StringClip = Non_vbCrLf_String(.TextMatrix(0, FirstGridColumn))
                For TempLoop = FirstGridColumn + 1 To .Cols - 1
                    StringClip = StringClip & vbTab & Non_vbCrLf_String(.TextMatrix(0, TempLoop))
                Next TempLoop
                StringClip = StringClip & vbCr
            Else
                StringClip = ""
            End If
            'Set clip value of entire grid
            .Select(1, FirstGridColumn, .Rows - 1, .Cols - 1)
            .ScrollPosition = New Point(0, 0)
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(StringClip & .Clip)

        End With
    End Sub
    Friend Sub SpecWindowImportMultipliers(ByRef Grid1 As C1FlexGridClassic,
            Optional ByRef HelpID As Integer = 0, Optional ByVal KeepLastLineLast As Boolean = False)

        'Created 5/13/2014 - changed the import routine to allow for different types of separators


        Dim tempDialogTitles As String = "Import File"
        Dim tempDialogFilters As String = "All (*.*)|*.*|Text (*.txt)|*.txt|Data (*.dat)|*.dat|CSV (*.csv)|*.csv"
        Dim tempExtension As String = "csv"
        Dim tempExtensionFilter As String = "*.csv"

        Dim tempFileName, ErrMessage As String
        Dim filenum, StartLineNumber As Integer
        Dim HeadingStr As String
        Dim TempLoop As Integer
        Dim DialogResult As System.Windows.Forms.DialogResult

        DialogResult = DisplayOpenFileDialog(tempDialogTitles, tempDialogFilters, tempExtension,
                                             tempExtensionFilter, Nothing, Nothing)


        If DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        If Err.Number <> 0 Then
            ErrMessage = "The following error occurred while opening file:" & vbCrLf & vbCrLf
            ErrMessage = ErrMessage & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
            ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Exit Sub
        End If

        ' From here on, EXE mode skips failing statements instead of stopping the import.
        If EXE_Mode Then On Error Resume Next

        tempFileName = FORMMDI.CMDialogOpen.FileName

        filenum = 0 '1 - 2/7/14 changed so that this means use default so identical with the defualt value -1 earlier given to the routine

        ' The column headings from column 1 on are joined with ", " for the format preview, for
        ' example "Time, Multiplier".
        HeadingStr = Grid1.TextMatrix(0, 1)
        For TempLoop = 2 To Grid1.Cols - 1
            HeadingStr = HeadingStr + ", " + Grid1.TextMatrix(0, TempLoop)
        Next
        HeadingStr = Clean_String(HeadingStr, Nothing)

        Dim ClipForm = New ImportFileFormat_Form()
        ClipForm.ShowPumpFormat(tempFileName, HeadingStr)
        ClipForm.ShowDialog()
        ' Cancelling the format dialog leaves the grid unchanged.
        If ClipForm.DialogResult = DialogResult.Cancel Then ClipForm.Dispose() : Exit Sub
        Dim ImportFormat As Integer = ClipForm.Separator
        Dim ClipRemoveFirst As Boolean = ClipForm.IgnoreFirstLine
        ClipForm.Dispose()

        StartLineNumber = -1


        ImportRawDataFromFile(Grid1, tempFileName, filenum, CType(ImportFormat, sepTypeEnum), ClipRemoveFirst, StartLineNumber, Grid1.Cols - 1, -1, -1, -1, KeepLastLineLast)
        RemoveNonNumericInGrid(Grid1, -1, -1, 1)

    End Sub
    Friend Sub SpecWindowMultiplierScale(ByRef Grid1 As C1FlexGridClassic, Optional ByRef BaseText As String = "cost",
            Optional ByRef MultCol As Integer = 2, Optional ByRef MultVal As Integer = 3)

        Dim ErrMessage As StringBuilder
        ' This is a sentinel for "no base row found". Any base value below -1000000 is reported as
        ' missing.
        Dim BaseMultvalue As Single = -1000001
        Dim TempNonSingle As Single
        Dim RowIndex, ColIndex, BaseRowIndex As Integer

        With Grid1

            For RowIndex = 1 To .Rows - 1
                ColIndex = MultCol
                ' The match is on the exact text "1", so an entry of "1.0" or " 1" is not taken as
                ' the base. The first row with "1" and a non-blank value becomes the base.
                If .TextMatrix(RowIndex, ColIndex) = "1" Then
                    ColIndex = MultVal
                    If Not String.IsNullOrEmpty(.TextMatrix(RowIndex, ColIndex)) Then
                        BaseMultvalue = CSingle(.TextMatrix(RowIndex, ColIndex), False, False)
                        BaseRowIndex = RowIndex
                        Exit For
                    End If
                End If
            Next

            If BaseMultvalue < -1000000 Then
                ErrMessage = New StringBuilder
                ErrMessage.Append("No base ").Append(BaseText).AppendLine(" found. Cannot calculate multipliers.")
                ErrMessage.AppendLine()
                ErrMessage.Append("To calculate multipliers, the data in both the ").Append(BaseText).Append(" column and the Optional data column ")
                ErrMessage.Append("must be filled in. A multiplier of '1' is then entered next to the ").Append(BaseText).Append(" which is to act as ")
                ErrMessage.Append("the base ").Append(BaseText).Append(". All remaining multipliers will be calculated based on this ").Append(BaseText).AppendLine(".")

                ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            Else
                For RowIndex = 1 To .Rows - 1
                    If RowIndex <> BaseRowIndex Then
                        ColIndex = MultVal
                        If Not String.IsNullOrEmpty(.TextMatrix(RowIndex, ColIndex)) Then
                            ' Each multiplier is the row value over the base value. With a base of
                            ' 200 and a value of 300, this gives "1.50". The format keeps 2 to 5
                            ' decimals, so 0.123456 shows as "0.12346". The base row and rows with
                            ' a blank value keep their old multiplier text.
                            TempNonSingle = CSingle(.TextMatrix(RowIndex, ColIndex), False, False) / BaseMultvalue
                            ColIndex = MultCol
                            .TextMatrix(RowIndex, ColIndex) = Format(TempNonSingle, "#####0.00###")
                        End If
                    End If
                Next
            End If

        End With


    End Sub
    Friend Function SpecWindowIDFromNominalDiameter() As Single

        Return 1

    End Function

End Module
