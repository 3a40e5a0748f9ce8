' Builds the control valve's model data parameters for a grid display. GetMDParameterValue turns a
' numeric parameter ID into the text shown for this valve, or into a Tuple of a label and a
' RawDataSet for table IDs. LoadJctTypeMDHeader writes the matching column headers and moves the
' caller's column counter past them. The chosen IDs live in the 1-based array mvarMDParameters,
' with mvarNumMDParameters as its count; SetJctTypeMDParam maintains it, and MDParamIndex,
' JctTypeMDParamIsSelected and SelectJctTypeMDParamsInListBox read it. GetJctTypeMDParamDictionary
' lists the IDs that can be chosen, and the last three methods copy sizing settings, rename
' constraints and supply a section header.
Option Strict Off
Option Explicit On

Imports PD = ParametricDataDotNetStandard

Partial Friend Class ControlValve


#Region "Model Data Modifiers"

    ''' <summary>
    ''' Returns the display value for one parameter ID by branching on the valve's own fields;
    ''' ParentJct is not read. Any ID or code value that no branch maps leaves the result as
    ''' Nothing. The same happens for the transient IDs when their gating flag is off. Callers must
    ''' therefore accept Nothing as well as a String or a Tuple.
    ''' </summary>
    Public Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object

        ' Stays Nothing unless a branch assigns it, which is how unmatched IDs and unmapped codes
        ' come back empty.
        Dim CVValue As Object = Nothing
        Dim SettingText As String
        Dim TempReportData As RawDataSet
        Dim TransientData As RawDataSet
        Dim TransientHeaders As List(Of String)
        Dim ConstraintList As Object

        Select Case ModelDataID
            ' Only ValveType codes 0 to 3 have a label; any other code returns Nothing.
            Case 102  'Control Valve Type
                Select Case ValveType
                    Case 0
                        CVValue = "PRV"
                    Case 1
                        CVValue = "PSV"
                    Case 2
                        CVValue = "FCV"
                    Case 3
                        CVValue = "PDCV"
                End Select

            Case 103  'Control Setting
                ' Without units the setting is reported as "Undefined" even if ControlValue holds
                ' a number. With units the value and the trimmed unit text are joined by a single
                ' space.
                If CommonStrings.UnitsExist(ControlUnits) Then
                    'Remove the leading space in the unit display string.
                    SettingText = CommonStrings.ToSTR(ControlValue) & " " & Units_Mod.GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits).Trim()
                    ' Only types 0 and 1 add a pressure basis. Stagnation = 0 appends "
                    ' (Stagnation)" and any other value appends " (Static)", so a setting of 50
                    ' with Stagnation = 1 ends in "50 <unit> (Static)".
                    If ValveType = 0 Or ValveType = 1 Then
                        If Stagnation = 0 Then
                            CVValue = SettingText & " (Stagnation)"
                        Else
                            CVValue = SettingText & " (Static)"
                        End If
                    Else
                        CVValue = SettingText
                    End If
                Else
                    CVValue = "Undefined"
                End If

            ' Type 3 has no always-control choice and shows "N/A"; every other type shows Yes or
            ' No from AlwaysControl.
            Case 132  'Always Control
                If ValveType = 3 Then
                    CVValue = "N/A"
                Else
                    If AlwaysControl Then
                        CVValue = "Yes"
                    Else
                        CVValue = "No"
                    End If
                End If

            ' Types 0, 1 and 2 share one mapping: FailureActionInlet = 0 gives "Fully Open" and
            ' any other value gives "Close". A type outside 0 to 3 returns Nothing.
            Case 104  'Action On Failure
                Select Case ValveType
                    Case 3
                        CVValue = "N/A"
                    Case 2
                        If FailureActionInlet = 0 Then
                            CVValue = "Fully Open"
                        Else
                            CVValue = "Close"
                        End If
                    Case 0, 1
                        If FailureActionInlet = 0 Then
                            CVValue = "Fully Open"
                        Else
                            CVValue = "Close"
                        End If
                End Select

            ' LossType -1 shows "None", 0 shows a Cv label, 7 a Kv label and 1 a K label; any
            ' other LossType returns Nothing. In table mode (CvKvFromTable nonzero) with table
            ' data present, the text joins what GetInterpolatedValue returns for 100 with
            ' FullOpenLoss. For example, a table result of 40 and a FullOpenLoss of 38 give "Cv
            ' Table - 40, 38".
            Case 105  'Full Open Loss Type
                If ValveType = 3 Then
                    CVValue = "N/A"
                ElseIf LossType = -1 Then
                    CVValue = "None"
                ElseIf LossType = 0 Then
                    If CvKvFromTable = 0 Then
                        CVValue = "Cv - " & CommonStrings.ToSTR(FullOpenLoss)
                    ElseIf mvarOpenPctInfo IsNot Nothing Then
                        CVValue = "Cv Table - " & CommonStrings.ToSTR(mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)) & ", " & CommonStrings.ToSTR(FullOpenLoss)
                    Else
                        CVValue = "Cv Table - " & CommonStrings.ToSTR(FullOpenLoss)
                    End If
                ElseIf LossType = 7 Then
                    If CvKvFromTable = 0 Then
                        CVValue = "Kv - " & CommonStrings.ToSTR(FullOpenLoss)
                    ElseIf mvarOpenPctInfo IsNot Nothing Then
                        CVValue = "Kv Table - " & CommonStrings.ToSTR(mvarOpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)) & ", " & CommonStrings.ToSTR(FullOpenLoss)
                    Else
                        CVValue = "Kv Table - " & CommonStrings.ToSTR(FullOpenLoss)
                    End If
                ElseIf LossType = 1 Then
                    CVValue = "K - " & CommonStrings.ToSTR(FullOpenLoss)
                End If

            ' xT is shown only for a directly entered Cv or Kv (CvKvFromTable = 0). Table mode, K,
            ' no loss and type 3 all give "N/A", and an unmapped LossType returns Nothing.
            Case 137  'Full Open xT
                If ValveType = 3 Then
                    CVValue = "N/A"
                ElseIf LossType = -1 Then
                    CVValue = "N/A"
                ElseIf LossType = 0 Then
                    If CvKvFromTable = 0 Then
                        CVValue = CommonStrings.ToSTR(FullOpenXt)
                    Else
                        CVValue = "N/A"
                    End If
                ElseIf LossType = 7 Then
                    If CvKvFromTable = 0 Then
                        CVValue = CommonStrings.ToSTR(FullOpenXt)
                    Else
                        CVValue = "N/A"
                    End If
                ElseIf LossType = 1 Then
                    CVValue = "N/A"
                End If

            ' "Yes - Table" requires at least one data point; a missing table or an empty one both
            ' report "No".
            Case 107  'Open percentage data
                If ValveType = 3 Then
                    CVValue = "N/A"
                ElseIf mvarOpenPctInfo IsNot Nothing AndAlso mvarOpenPctInfo.NumDataPoints > 0 Then
                    'Return the open percentage data so grid will display it
                    'in a custom grid format specific to a valve
                    TempReportData = mvarOpenPctInfo
                    ' The header list is cleared before it is rebuilt, so repeated calls do not
                    ' pile up duplicate headers. The first header is blank, and the third reads
                    ' "Cv" only for LossType 0 and "Kv" for every other loss type.
                    With TempReportData
                        'Set up the headers.
                        .HeaderColumnNames.Clear()
                        .HeaderColumnNames.Add("")
                        .HeaderColumnNames.Add("Open Pct.")
                        .HeaderColumnNames.Add(If(LossType = 0, "Cv", "Kv"))
                        .HeaderColumnNames.Add("Flow Area")
                        .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                    End With
                    CVValue = Tuple.Create("Yes - Table", TempReportData)
                Else
                    CVValue = "No"
                End If

            Case 136

            ' The diameter is shown only for the Cv (0) and Kv (7) loss types and only when
            ' IDUnits exist. Both branches build the same text, and every other case gives "N/A".
            Case 121  'Valve diameter
                If LossType = 0 And CommonStrings.UnitsExist(IDUnits) Then
                    CVValue = CommonStrings.ToSTR(ID) & " " & Units_Mod.GetCustomDisplayUnit(10, IDUnits).Trim()
                ElseIf LossType = 7 And CommonStrings.UnitsExist(IDUnits) Then
                    CVValue = CommonStrings.ToSTR(ID) & " " & Units_Mod.GetCustomDisplayUnit(10, IDUnits).Trim()
                Else
                    CVValue = "N/A"
                End If

            ' When XTS is not enabled this ID returns Nothing. Otherwise it tests YDataVaries(1)
            ' on the first transient data set and, if that is true, returns the set with its
            ' headers rebuilt from GetTransientEventHeaders.
            Case 122  ' XTS data
                If GlobalDeclarations.XTSEnabled Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        TransientData = mvarTransientData(0)
                        With TransientData
                            .HeaderColumnNames.Clear()

                            ' Get the headers for the XY table that show in the spreadsheet.
                            TransientHeaders = GetTransientEventHeaders()
                            For Each Header As String In TransientHeaders
                                .HeaderColumnNames.Add(Header)
                            Next Header
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        CVValue = Tuple.Create("Yes - Table", TransientData)
                    Else
                        CVValue = "No"
                    End If
                End If

            ' Same handling as ID 122, applied to the second transient data set,
            ' mvarTransientData(1).
            Case 123  ' XTS data
                If GlobalDeclarations.XTSEnabled Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        TransientData = mvarTransientData(1)
                        With TransientData
                            .HeaderColumnNames.Clear()

                            ' Get the headers for the XY table that show in the spreadsheet.
                            TransientHeaders = GetTransientEventHeaders()
                            For Each Header As String In TransientHeaders
                                .HeaderColumnNames.Add(Header)
                            Next Header
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        CVValue = Tuple.Create("Yes - Table", TransientData)
                    Else
                        CVValue = "No"
                    End If
                End If

            ' Returns plain Yes or No from mvarTransientData(2), with no table and no XTS check.
            Case 124  ' XTS data
                If mvarTransientData(2).YDataVaries(1) Then
                    CVValue = "Yes"
                Else
                    CVValue = "No"
                End If

            ' Tests the same data set as ID 123, mvarTransientData(1), but returns only Yes or No.
            Case 125  ' XTS data
                If mvarTransientData(1).YDataVaries(1) Then
                    CVValue = "Yes"
                Else
                    CVValue = "No"
                End If

            ' Yes means PctDependentValues = 0. ID 133 applies the same test without requiring
            ' XTS.
            Case 126
                If GlobalDeclarations.XTSEnabled Then
                    If PctDependentValues = 0 Then
                        CVValue = "Yes"
                    Else
                        CVValue = "No"
                    End If
                End If

            Case 133  'Dynamic Valve Position
                If PctDependentValues = 0 Then
                    CVValue = "Yes"
                Else
                    CVValue = "No"
                End If

            ' IDs 127 to 131 return Nothing when ComponentData.ShowTransientFeatures is false.
            ' TransientSpecialCondition codes outside -1 to 2 also return Nothing.
            Case 127
                If ComponentData.ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case 0
                            CVValue = "None"
                        Case 1
                            CVValue = "Ignore Transient"
                        Case 2
                            CVValue = "Infinite Pipe"
                        Case -1
                            CVValue = "N/A"
                    End Select
                End If

            Case 128
                If ComponentData.ShowTransientFeatures() Then
                    ' Only the first element of mvarRepeatTransient is read, and any nonzero value
                    ' counts as Yes.
                    If mvarRepeatTransient(0) <> 0 Then
                        CVValue = "Yes"
                    Else
                        CVValue = "No"
                    End If
                End If

            Case 129
                If ComponentData.ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        CVValue = "Start Time"
                    Else
                        CVValue = "Event"
                    End If
                End If

            Case 130
                If ComponentData.ShowTransientFeatures() Then
                    ' A negative event parameter means the event does not exist, while zero or
                    ' above means it does. ID 130 reads slot 0 and ID 131 reads slot 1.
                    If mvarEventParameter(0) >= 0 Then
                        CVValue = "Exists"
                    Else
                        CVValue = "Does Not Exist"
                    End If
                End If

            Case 131
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        CVValue = "Exists"
                    Else
                        CVValue = "Does Not Exist"
                    End If
                End If

            ' Only flag values 5, 3 and 2 have labels, and every other value, including 0, shows
            ' "None".
            Case 108  'Sizing flag
                If mvarOptimizeFlag = 5 Then
                    CVValue = "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    CVValue = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    CVValue = "Cost Report Only"
                Else
                    CVValue = "None"
                End If

            ' The list name is reported only at sizing level 5, where the flag matches the "Sized"
            ' label of ID 108.
            Case 109  'CV list name
                If mvarOptimizeFlag = 5 Then
                    CVValue = CVListName
                Else
                    CVValue = "N/A"
                End If

            ' The names in slots 1 to mvarNumConstraints are joined with ", ", and the Index > 1
            ' test keeps a separator off the front. For example, three names A, B and C give "A,
            ' B, C".
            Case 110  'Design Requirements
                If mvarNumConstraints = 0 Then
                    CVValue = "None"
                Else
                    ConstraintList = ""
                    For Index As Integer = 1 To mvarNumConstraints
                        If Index > 1 Then
                            ConstraintList = ConstraintList & ", "
                        End If
                        ConstraintList = ConstraintList & mvarConstraintName(Index)
                    Next
                    CVValue = ConstraintList
                End If
        End Select

        Return CVValue
    End Function

#End Region


#Region "IHasModelDataParameters Modifiers"

    ''' <summary>
    ''' Writes header text for one parameter ID into the grid. Setting .Col and then .Text writes
    ''' into the current row, so the caller must position the header row first. GridCol is passed
    ''' ByRef and moves forward by the number of columns written: three for 103, two for 104, 105
    ''' and 121, one for the other handled IDs, and none for transient IDs while transient features
    ''' are hidden. The caller's value columns must stay in step with these counts.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        ' In EXE_Mode a failing statement is skipped and the next one runs; outside EXE_Mode the
        ' error reaches the caller.
        If EXE_Mode Then On Error Resume Next

        With LocalGrid

            Select Case ParamNum

                Case 102
                    GridCol = GridCol + 1
                    .Col = GridCol
                    ' The CrLf splits each header over two lines in the header cell.
                    .Text = "Valve" & ControlChars.CrLf & "Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 103 'Control Setting and Pressure/Head Type
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Control" & ControlChars.CrLf & "Setting"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Control" & ControlChars.CrLf & "Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Pressure/" & ControlChars.CrLf & "Head Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 132
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Always" & ControlChars.CrLf & "Control"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 104
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Inlet" & ControlChars.CrLf & "Failure Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Outlet" & ControlChars.CrLf & "Failure Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                Case 105  'Full Open Loss Type
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Full Open" & ControlChars.CrLf & "Loss Type"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol += 1
                    .Col = GridCol
                    .Text = "Full Open" & ControlChars.CrLf & "Loss"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 137
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Full Open" & ControlChars.CrLf & "xT"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 107
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Open Pct." & ControlChars.CrLf & "Data Exists"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 121  'Valve diameter
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam."
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Valve Diam." & ControlChars.CrLf & "Units"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 122  ' XTS data
                    ' Transient headers are gated by ShowTransientFeatures alone, and an ID that
                    ' is skipped here leaves GridCol unchanged.
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First Transient" & ControlChars.CrLf & "Data Exists"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If
                Case 123  ' XTS data
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second Transient" & ControlChars.CrLf & "Data Exists"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 130  ' XTS data
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "First" & ControlChars.CrLf & "Event"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 131  ' XTS data
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Second" & ControlChars.CrLf & "Event"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 126
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Absolute" & ControlChars.CrLf & "Transient Data"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 127
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & ControlChars.CrLf & "Special Condition"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 128
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Repeat" & ControlChars.CrLf & "Transient"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 129
                    If ComponentData.ShowTransientFeatures = True Then
                        GridCol = GridCol + 1
                        .Col = GridCol
                        .Text = "Transient" & ControlChars.CrLf & "Start"
                        SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.RightBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)
                    Else
                    End If

                Case 108  'Sizing flag
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Sizing" & ControlChars.CrLf & "Level"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 109  'CV list name
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Control Valve" & ControlChars.CrLf & "List"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

                Case 110  'Design Requirements
                    GridCol = GridCol + 1
                    .Col = GridCol
                    .Text = "Design" & ControlChars.CrLf & "Requirements"
                    SetGridColAlignment(LocalGrid, C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom, GridCol, 1, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop)

            End Select   'paramnum

        End With 'LocalGrid        

    End Sub

    ''' <summary>
    ''' Searches slots 1 to mvarNumMDParameters in order and returns the first position holding
    ''' Param. It returns 0 when Param is absent or the list is empty, so 0 means "not selected" and
    ''' slot 0 of the array is never used for data.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim IndexLoop As Integer


        MDParamIndex = 0
        For IndexLoop = 1 To mvarNumMDParameters
            If mvarMDParameters(IndexLoop) = Param Then
                MDParamIndex = IndexLoop
                Exit Function
            End If
        Next IndexLoop

    End Function

    ''' <summary>
    ''' Adds Param at the end when it is selected but absent, and removes it when it is deselected
    ''' but present; any other combination changes nothing. This keeps the list free of duplicates
    ''' and makes repeated calls harmless. For example, deselecting 103 from [102, 103, 105] finds
    ''' index 2, shifts 105 down into slot 2 and shrinks the count to 2, leaving [102, 105].
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        If EXE_Mode Then On Error Resume Next

        Dim Index As Integer
        Dim ParamIndex As Integer

        ParamIndex = MDParamIndex(Param)

        If Selected And ParamIndex = 0 Then

            ' Add the parameter to the list 
            mvarNumMDParameters = mvarNumMDParameters + 1
            ' ReDim Preserve sets the upper bound to the new count, which keeps the existing
            ' entries and the 1-based layout with slot 0 unused.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And ParamIndex > 0 Then

            ' Remove the parameter from the list 
            For Index = ParamIndex + 1 To mvarNumMDParameters
                ' Each later entry moves down one slot, so the remaining selections keep their
                ' order, and the trailing copy is dropped by the ReDim below.
                mvarMDParameters(Index - 1) = mvarMDParameters(Index)
            Next Index
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)

        End If

    End Sub

    ''' <summary>
    ''' Adds the choosable parameter IDs and their names to the caller's dictionary. Dictionary.Add
    ''' throws on a key that is already present, so the dictionary should not already hold these
    ''' IDs; in EXE_Mode such an error is skipped and the later adds still run. Open Percentage is
    ''' offered only when ComplexityLevel is below 100. Sizing Level and Design Requirement List are
    ''' offered only when IsAutomatedSizingUsedAny returns true.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next

        With LocalDictionary

            .Add(101, "Special Condition")
            .Add(102, "Control Valve Type")
            .Add(103, "Control Setting")
            .Add(132, "Always Control")
            .Add(104, "Action On Failure")
            .Add(105, "Fully Open Loss")
            .Add(137, "Fully Open xT")
            If ComplexityLevel < 100 Then
                .Add(107, "Open Percentage")
            End If
            .Add(121, "Valve Diameter")
            If IsAutomatedSizingUsedAny() Then
                .Add(108, "Sizing Level")
                .Add(110, "Design Requirement List")
            End If
        End With

    End Sub
    ''' <summary>
    ''' True exactly when MDParamIndex finds the ID, since a found position is at least 1.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        Return MDParamIndex(iMDParam) > 0
    End Function
    ''' <summary>
    ''' Sets each item's check state, in list order, from whether the item's Value is a selected
    ''' parameter ID, so the check boxes mirror mvarMDParameters.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)

        With LocalList
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
            Next
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Replaces this valve's sizing setup with OtherCV's. Constraints are cleared first, so the
    ''' copied names replace the current list instead of being appended to it. The sizing flag, list
    ''' name and LinkData are then copied, and each of the other valve's constraint names, from 1 to
    ''' its NumConstraints, is re-added through AddConstraint. Setting CopyCV to Nothing clears only
    ''' the local variable.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherCV As ControlValve)
        If EXE_Mode Then On Error Resume Next

        Dim Index, NumConstraints As Integer
        Dim NewConstraintName As String
        Dim CopyCV As ControlValve

        CopyCV = OtherCV

        Me.ClearConstraints()
        mvarOptimizeFlag = CopyCV.OptimizeFlag
        Me.CVListName = CopyCV.CVListName
        Me.LinkData = CopyCV.LinkData

        NumConstraints = CopyCV.NumConstraints
        For Index = 1 To NumConstraints
            NewConstraintName = CopyCV.ConstraintName(Index)
            Me.AddConstraint(NewConstraintName)
        Next Index

        CopyCV = Nothing

    End Sub
    ''' <summary>
    ''' Renames one constraint by its 1-based index and leaves the count unchanged; an index of 0 or
    ''' less, or above mvarNumConstraints, is ignored.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)

        If Index <= 0 Then Exit Sub
        If Index > mvarNumConstraints Then Exit Sub
        mvarConstraintName(Index) = NewName

    End Sub

    ''' <summary>
    ''' Returns a fixed bracketed section name for the control valve list.
    ''' </summary>
    Public Function GetCustomHeader() As String

        Return "[Control Valve List]"

    End Function

End Class
