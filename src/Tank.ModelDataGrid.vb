' Turns a tank's model-data parameters into text for display and copying. FillJctTypeMDGrid
' appends tab-prefixed cells for one parameter ID to a clipboard StringBuilder.
' GetMDParameterValue returns one display value for the same IDs, or a tuple holding a transient
' table. Selected IDs live in the 1-based mvarMDParameters array, counted by mvarNumMDParameters:
' MDParamIndex searches it, SetJctTypeMDParam adds or removes entries, and the list-box helper
' checks items from it, while GetJctTypeMDParamDictionary supplies the ID captions.
' ShiftPipeValues moves, copies or clears the per-pipe loss data held in parallel arrays indexed
' by pipe slot.
#Region "Imports"
Option Strict Off
Option Explicit On

Imports DevExpress.Utils.Differencing
Imports DevExpress.XtraEditors.Mask.Expression
Imports DevExpress.XtraPrinting.Native.WebClientUIControl
Imports System.Math
#End Region

Partial Friend Class Tank

    ''' <summary>
    ''' Both renderers show -1 as "Yes" and any other value as "No".
    ''' </summary>
    Public BalanceEnergy As Integer
    ''' <summary>
    ''' As with BalanceEnergy, only -1 is shown as "Yes".
    ''' </summary>
    Public BalanceConcentration As Integer
    ''' <summary>
    ''' Shown as "Known" or "Calculated" (ID 136), and only when GetAppNumber gives 20, or gives 6
    ''' with XTSEnabled.
    ''' </summary>
    Public KnownInitialConditions As Boolean

#Region "Transient Block"

    'array to store if a transient event occurs at
    'the component
    'surface pressure or liquid elev.
#End Region
    ''' <summary>
    ''' Output is trimmed, and when EmptyString holds it becomes a blank cell in the grid and "N/A"
    ''' in the single-value form.
    ''' </summary>
    Public FluidName As String
#Region "Model Data Block"
#End Region
#Region "Pipe Data Block"
#End Region
    ''' <summary>
    ''' Rendered under ID 134 as "Yes" or "No", preceded by two tabs, so it takes two cells with the
    ''' first left empty.
    ''' </summary>
    Public UpdateDensityWithTemperature As Boolean
    ''' <summary>
    ''' Each cell is written as vbTab plus text, so the caller's row gets one column per cell.
    ''' Parameters with a value and a unit write two cells, and they write two empty cells when the
    ''' units are missing so later columns keep their place. An ID with no case, or a gate that is
    ''' false, appends nothing. ParentObj is read only for the pipe numbers in case 108.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        Dim PipeStr As String
        ' In EXE_Mode a failing step is skipped and the next runs, so one bad parameter can leave
        ' partial cells instead of aborting the copy.
        If EXE_Mode Then On Error Resume Next
        Select Case ParamNum
            Case 110
                If Not EmptyString(FluidName) Then
                    ClipSB.Append(vbTab & FluidName.Trim)
                Else
                    ClipSB.Append(vbTab)
                End If


            ' Two cells: the pressure value, then the trimmed unit text from GetCustomDisplayUnit.
            Case 103
                If UnitsExist(SurfacePressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(SurfacePressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(6, SurfacePressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 105
                If UnitsExist(TemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(Temperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(7, TemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 132
                ' When this gate is false nothing is appended, not even a tab, so the cell count
                ' for ID 132 depends on the application number.
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    If UnitsExist(InitialTankVolume_Units) Then
                        ClipSB.Append(vbTab & ToSTR(InitialTankVolume))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(2, InitialTankVolume_Units).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If

            Case 135
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    ' The heat units have no value beside them, so each branch takes one cell.
                    If UnitsExist(FiniteTankHeat_Units) Then
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(25, FiniteTankHeat_Units).Trim)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                End If

            Case 136
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    ' Takes a single cell in both states, and only under the same application gate
                    ' as 132 and 135.
                    ClipSB.Append(vbTab & If(KnownInitialConditions, "Known", "Calculated"))

                End If
            Case 106
                If BalanceEnergy = -1 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
            Case 107
                If BalanceConcentration = -1 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
            Case 108
                ' The loop runs to mvarMaxNumPipes rather than to this junction's pipe count, so
                ' every tank yields the same number of cells. For example, with a maximum of 4 and
                ' 2 connected pipes, this writes two filled cells and then two blank ones.
                For iPipe As Integer = 1 To mvarMaxNumPipes
                    If iPipe <= ParentObj.NumberOfPipes Then
                        ' Abs drops any sign on the stored pipe number, so a PipeNumber of -12 is
                        ' labelled "(P12)", followed by the K_In and K_Out values for that slot.
                        PipeStr = "(P" & ToSTR(Abs(ParentObj.PipeNumber(iPipe))) & ")"
                        PipeStr = PipeStr & " " & ToSTR(mvarK_In(iPipe))
                        PipeStr = PipeStr & ", " & ToSTR(mvarK_Out(iPipe))
                        ClipSB.Append(vbTab & PipeStr)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next
            Case 121
                If XTSEnabled Then
                    ' Only models 0 to 3 are mapped, so any other value appends no cell even
                    ' though XTSEnabled is set.
                    Select Case TransientModel
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Liq. Elev.")
                        Case 2
                            ClipSB.Append(vbTab & "Surf. Pressure")
                        Case 3
                            ClipSB.Append(vbTab & "Relief Pressure")
                    End Select
                End If
            Case 122
                If ComponentData.ShowTransientFeatures() Then
                    ' Table 0 counts as present when either of its two Y data columns varies. Or
                    ' is not short-circuiting, so both YDataVaries calls run.
                    If (mvarTransientData(0).YDataVaries(1) Or mvarTransientData(0).YDataVaries(2)) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 123
                If ComponentData.ShowTransientFeatures() Then
                    ' Same test as ID 122, applied to the second transient table (index 1).
                    If (mvarTransientData(1).YDataVaries(1) Or mvarTransientData(1).YDataVaries(2)) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 124
                If ComponentData.ShowTransientFeatures() Then
                    ' A PctDependentValues of 0 means absolute data, so it reads "Yes"; any other
                    ' value means percent-of-steady-state data and reads "No".
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 125
                If ComponentData.ShowTransientFeatures() Then
                    ' Only conditions 0, 1, 2 and -1 produce a cell here. Other values append nothing.
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2
                            ClipSB.Append(vbTab & "Infinite Pipe")
                        Case -1
                            ClipSB.Append(vbTab & "N/A")
                    End Select
                End If
            Case 126
                If ComponentData.ShowTransientFeatures() Then
                    ' Only the first entry of mvarRepeatTransient is consulted.
                    If mvarRepeatTransient(0) Then 'repeat or extend data
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 127
                If ComponentData.ShowTransientFeatures() Then
                    ' Zero means the transient is timed from the start; any other value means it
                    ' is tied to an event.
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If
            Case 128
                If ComponentData.ShowTransientFeatures() Then
                    ' A negative event parameter marks the event as absent, and 0 or above as
                    ' present.
                    If mvarEventParameter(0) >= 0 Then  'added to allow for component level events
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case 129
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then  'added to allow for component level events
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If

                End If
            Case 112
                ' Only flags 5, 3 and 2 have their own labels; every other value, including 0,
                ' reads "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            Case 134
                If UpdateDensityWithTemperature Then
                    ClipSB.Append(vbTab & vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & vbTab & "No")
                End If

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Returns Object: mostly a string joining the value and unit with a space, or a status word.
    ''' Cases 122 and 123 can return a Tuple of label and table instead. When a gate is false, an ID
    ''' has no case, or a Select has no match, the function result is never assigned and the caller
    ''' receives Nothing.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Select Case ModelDataID

            Case 110
                If Not EmptyString(FluidName) Then
                    GetMDParameterValue = FluidName.Trim
                Else
                    GetMDParameterValue = "N/A"
                End If


            Case 103
                If UnitsExist(SurfacePressureUnits) Then
                    GetMDParameterValue = ToSTR(SurfacePressure) & " " & GetCustomDisplayUnit(6, SurfacePressureUnits).Trim
                Else
                    GetMDParameterValue = "Undefined"
                End If

            Case 105
                If UnitsExist(TemperatureUnits) Then
                    GetMDParameterValue = ToSTR(Temperature) & " " & GetCustomDisplayUnit(7, TemperatureUnits).Trim
                Else
                    ' When no temperature units exist, the text depends on whether the system has
                    ' heat transfer available: "Undefined" if it does, "N/A" if not.
                    If ComponentData.SystemData.HeatXferAvailable Then
                        GetMDParameterValue = "Undefined"
                    Else
                        GetMDParameterValue = "N/A"
                    End If
                End If

            Case 132
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    If UnitsExist(InitialTankVolume_Units) Then
                        GetMDParameterValue = ToSTR(InitialTankVolume) & " " & GetCustomDisplayUnit(2, InitialTankVolume_Units).Trim
                    Else
                        GetMDParameterValue = "Undefined"
                    End If
                End If

            Case 135
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    If UnitsExist(FiniteTankHeat_Units) Then
                        GetMDParameterValue = GetCustomDisplayUnit(25, FiniteTankHeat_Units).Trim
                    Else
                        GetMDParameterValue = "Undefined"
                    End If
                End If

            Case 136
                If GetAppNumber("") = 20 OrElse (GetAppNumber("") = 6 AndAlso XTSEnabled) Then

                    GetMDParameterValue = If(KnownInitialConditions, "Known", "Calculated")

                End If

            Case 106
                If BalanceEnergy = -1 Then
                    GetMDParameterValue = "Yes"
                Else
                    GetMDParameterValue = "No"
                End If

            Case 107
                If BalanceConcentration = -1 Then
                    GetMDParameterValue = "Yes"
                Else
                    GetMDParameterValue = "No"
                End If

            Case 108
                ' This list covers only the connected pipes, unlike the grid form. Lines are
                ' joined with vbCrLf and the first line has no leading break. With zero pipes the
                ' string stays empty and becomes "Undefined".
                Dim KFactorStr As String = ""
                For iPipe As Integer = 1 To ParentJct.NumberOfPipes
                    If iPipe <= ParentJct.NumberOfPipes Then
                        If Not iPipe = 1 Then KFactorStr = KFactorStr & vbCrLf
                        KFactorStr = KFactorStr & "(P" & ToSTR(Abs(ParentJct.PipeNumber(iPipe))) & ")"
                        KFactorStr = KFactorStr & " " & ToSTR(mvarK_In(iPipe))
                        KFactorStr = KFactorStr & ", " & ToSTR(mvarK_Out(iPipe))
                    End If
                Next
                If KFactorStr = "" Then KFactorStr = "Undefined"
                GetMDParameterValue = KFactorStr

            Case 121
                If XTSEnabled Then
                    Select Case TransientModel
                        Case 0
                            GetMDParameterValue = "None"
                        Case 1
                            GetMDParameterValue = "Liq. Elev."
                        Case 2
                            GetMDParameterValue = "Surf. Pressure"
                        Case 3
                            GetMDParameterValue = "Relief Pressure"
                    End Select
                End If

            Case 122, _
                 123
                If ComponentData.ShowTransientFeatures() Then
                    ' ID 122 maps to table 0 and ID 123 to table 1.
                    Dim iTableLookupIndex As Integer = If(ModelDataID = 122, 0, 1)
                    If (mvarTransientData(iTableLookupIndex).YDataVaries(1) Or mvarTransientData(iTableLookupIndex).YDataVaries(2)) Then
                        ' The header names are rebuilt on every call on the tank's own
                        ' transient-data object, so calling this changes that stored table. The
                        ' first two columns are always "Data Point" and "Time".
                        With mvarTransientData(iTableLookupIndex)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbCrLf & "Point")
                            .HeaderColumnNames.Add("Time")
                            ' For applications 6 or 20, TankType 0 adds pressure and temperature
                            ' columns and other tank types add heat and volume columns. Other
                            ' applications add one surface-elevation column. A non-zero
                            ' PctDependentValues switches each caption to its
                            ' percent-of-steady-state wording.
                            If GetAppNumber("") = 6 Or GetAppNumber("") = 20 Then
                                If TankType = 0 Then
                                    If PctDependentValues = 0 Then
                                        .HeaderColumnNames.Add("Tank Pressure")
                                        .HeaderColumnNames.Add("Tank Temperature")
                                    Else
                                        .HeaderColumnNames.Add("% Tank Pressure" & vbCrLf & "of Steady State")
                                        .HeaderColumnNames.Add("% Tank Temperature" & vbCrLf & "of Steady State")
                                    End If
                                Else
                                    If PctDependentValues = 0 Then
                                        .HeaderColumnNames.Add("External Heat Added")
                                        .HeaderColumnNames.Add("Volume")
                                    Else
                                        .HeaderColumnNames.Add("% External Heat Added" & vbCrLf & "of Steady State")
                                        .HeaderColumnNames.Add("% Volume" & vbCrLf & "of Steady State")
                                    End If
                                End If
                            Else
                                If PctDependentValues = 0 Then
                                    .HeaderColumnNames.Add("Surface Elev.")
                                Else
                                    .HeaderColumnNames.Add("% Surface Elev." & vbCrLf & "of Steady State")
                                End If
                            End If

                            ' The curve type is forced to XY interpolation before the table is
                            ' handed out.
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        ' The caller receives the "Yes - Table" label together with the table
                        ' object itself rather than a plain string.
                        Return Tuple.Create("Yes - Table", mvarTransientData(iTableLookupIndex))
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If

            Case 124
                If ComponentData.ShowTransientFeatures() Then
                    If PctDependentValues = 0 Then
                        GetMDParameterValue = "Yes"
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If

            Case 125
                If ComponentData.ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case 0
                            GetMDParameterValue = "None"
                        Case 1
                            GetMDParameterValue = "Ignore Transient"
                        Case 2
                            GetMDParameterValue = "Infinite Pipe"
                        Case -1
                            GetMDParameterValue = "N/A"
                    End Select
                End If

            Case 126
                If ComponentData.ShowTransientFeatures() Then
                    If mvarRepeatTransient(0) Then 'repeat or extend data
                        GetMDParameterValue = "Yes"
                    Else
                        GetMDParameterValue = "No"
                    End If
                End If

            Case 127
                If ComponentData.ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        GetMDParameterValue = "Start Time"
                    Else
                        GetMDParameterValue = "Event"
                    End If
                End If

            Case 128
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(0) >= 0 Then
                        GetMDParameterValue = "Exists"
                    Else
                        GetMDParameterValue = "Does Not Exist"
                    End If
                End If

            Case 129
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        GetMDParameterValue = "Exists"
                    Else
                        GetMDParameterValue = "Does Not Exist"
                    End If
                End If

            Case 112
                If mvarOptimizeFlag = 5 Then
                    GetMDParameterValue = "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    GetMDParameterValue = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    GetMDParameterValue = "Cost Report Only"
                Else
                    GetMDParameterValue = "None"
                End If


        End Select


    End Function

    ''' <summary>
    ''' Linear search over positions 1 to mvarNumMDParameters. It returns the 1-based position of
    ''' the first match, or 0 when Param is not selected; slot 0 is never searched, which is why 0
    ''' can mean not found. For example, with entries 110 and 103 in slots 1 and 2, searching for
    ''' 103 returns 2.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        Dim i As Integer
        Dim iReturn As Integer = 0
        If EXE_Mode Then On Error Resume Next
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                iReturn = i
                Exit For
            End If
        Next
        Return iReturn
    End Function

    ''' <summary>
    ''' Adds Param at the end when it is selected and absent. Removes it when it is deselected and
    ''' present, by shifting the later entries down one slot and shrinking the array. Selecting an
    ''' ID that is already present, or deselecting one that is absent, changes nothing, so
    ''' duplicates never arise here. For example, removing 103 from 110, 103, 105 moves 105 into
    ''' slot 2 and leaves a count of 2.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        Dim index As Integer
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next
        index = MDParamIndex(Param)
        If (Selected) And (index = 0) Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ' ReDim Preserve keeps the array's upper bound equal to the count, with slot 0 left
            ' unused.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not (Selected) And (index > 0) Then
            For i = index + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub

    ''' <summary>
    ''' Fills the caller's dictionary with ID and caption pairs. The transient group is added only
    ''' when ShowTransientFeatures is true, and the sizing group only when IsAutomatedSizingUsedAny
    ''' is true. Dictionary.Add raises on a key that already exists; in EXE_Mode that failed Add is
    ''' skipped and the remaining adds still run.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next
        With LocalDictionary
            .Add(110, "Fluid Name")

            .Add(103, "Pressure")
            .Add(105, "Temperature")
            .Add(106, "Balance Energy")
            .Add(107, "Balance Concentration")
            .Add(108, "Pipe K Factors")

            If ComponentData.ShowTransientFeatures() Then
                .Add(122, "First Transient Data Exists")
                .Add(123, "Second Transient Data Exists")
                .Add(124, "Absolute Transient Data")
                .Add(125, "Transient Special Condition")
                .Add(126, "Repeat Transient")
                .Add(127, "Transient Start")
                .Add(128, "First Event")
                .Add(129, "Second Event")
            End If

            If IsAutomatedSizingUsedAny() Then
                .Add(112, "Sizing Level")
                .Add(113, "Cost Library")
            End If

        End With
    End Sub

    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean
        Return MDParamIndex(iMDParam) > 0
    End Function

    ''' <summary>
    ''' Item i of the control is checked exactly when the Value of RENVEVIAList(i) is currently in
    ''' the selected-parameter array.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(LocalList As RENVEVIACheckedListBox)
        With LocalList
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
            Next i
        End With
    End Sub

    ''' <summary>
    ''' A fixed section header string, the same for every tank.
    ''' </summary>
    Public Function GetCustomHeader() As String
        Return "[Tank List]"
    End Function
    ''' <summary>
    ''' Works in one of three modes. If OtherJctIndex is 0 or more, the FromIndex slot of that
    ''' junction's tank is copied into this tank's ToIndex slot. Otherwise, if both indices are
    ''' positive, the FromIndex entry is moved to ToIndex and the entries between them shift by one.
    ''' Otherwise, if only ToIndex is positive, that slot is zeroed.
    ''' </summary>
    Public Sub ShiftPipeValues(ByRef FromIndex As Integer, ByRef ToIndex As Integer, Optional ByRef OtherJctIndex As Integer = -1)
        Dim StoreK_In, StoreK_Out, StoreR_D, StorePipeDepthElev As Single
        ' The loss type is held in a Single while it is moved and converted back with CInt when it
        ' is stored.
        Dim StoreLossType As Single
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next
        If OtherJctIndex >= 0 Then
            With JctObj(OtherJctIndex).JTank
                mvarK_In(ToIndex) = .K_In(FromIndex)
                mvarK_Out(ToIndex) = .K_Out(FromIndex)
                mvarLossType(ToIndex) = .LossType(FromIndex)
                mvarR_D(ToIndex) = .R_D(FromIndex)
                mvarPipeDepthElev(ToIndex) = .PipeDepthElev(FromIndex)
            End With
        ElseIf FromIndex > 0 And ToIndex > 0 Then
            ' The source slot is saved first because the shifting loop overwrites it.
            StoreK_In = mvarK_In(FromIndex)
            StoreK_Out = mvarK_Out(FromIndex)
            StoreLossType = mvarLossType(FromIndex)
            StoreR_D = mvarR_D(FromIndex)
            StorePipeDepthElev = mvarPipeDepthElev(FromIndex)
            ' Moving forward, for example from 2 to 4: slots 3 and 4 move down to 2 and 3, and the
            ' saved entry lands in 4.
            If FromIndex < ToIndex Then
                For i = FromIndex To ToIndex - 1
                    mvarK_In(i) = mvarK_In(i + 1)
                    mvarK_Out(i) = mvarK_Out(i + 1)
                    mvarLossType(i) = mvarLossType(i + 1)
                    mvarR_D(i) = mvarR_D(i + 1)
                    mvarPipeDepthElev(i) = mvarPipeDepthElev(i + 1)
                Next
            Else
                ' Moving backward, for example from 4 to 2: the loop steps down so that slot 3 is
                ' copied to 4, then slot 2 to 3, and each source is read before it is overwritten.
                ' The saved entry then lands in 2.
                For i = FromIndex To ToIndex + 1 Step -1
                    mvarK_In(i) = mvarK_In(i - 1)
                    mvarK_Out(i) = mvarK_Out(i - 1)
                    mvarLossType(i) = mvarLossType(i - 1)
                    mvarR_D(i) = mvarR_D(i - 1)
                    mvarPipeDepthElev(i) = mvarPipeDepthElev(i - 1)
                Next
            End If
            mvarK_In(ToIndex) = StoreK_In
            mvarK_Out(ToIndex) = StoreK_Out
            mvarLossType(ToIndex) = CInt(StoreLossType)
            mvarR_D(ToIndex) = StoreR_D
            mvarPipeDepthElev(ToIndex) = StorePipeDepthElev
        ElseIf ToIndex > 0 Then
            ' This branch runs when FromIndex is 0 or less, so the target slot is reset instead of
            ' filled from another slot.
            mvarK_In(ToIndex) = 0.0#
            mvarK_Out(ToIndex) = 0.0#
            mvarLossType(ToIndex) = 0
            mvarR_D(ToIndex) = 0.0#
            mvarPipeDepthElev(ToIndex) = 0.0#
        End If
    End Sub

End Class
