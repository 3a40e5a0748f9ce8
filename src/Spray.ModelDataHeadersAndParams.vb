' Builds the Spray junction's column headers for a multi-dimensional parameter grid and keeps the
' list of selected parameter codes. That list lives in mvarMDParameters, a 1-based array whose
' count is mvarNumMDParameters; index 0 is never read. MDParamIndex is the lookup that
' SetJctTypeMDParam and JctTypeMDParamIsSelected rely on. GetJctTypeMDParamDictionary supplies the
' code-to-name pairs a selection form shows, and SelectJctTypeMDParamsInListBox checks the items
' already in the list. ShiftPipeValues moves per-pipe K factors and elevation deltas when pipes
' are reordered or copied from another junction. Error trapping is switched on only when EXE_Mode
' is true.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Web.UI.WebControls
Imports System.Windows.Forms.ListBox
Imports DevExpress.XtraEditors.Filtering.Templates

Partial Friend Class Spray

    ''' <summary>
    ''' Writes header text for one parameter code into the grid's current row. GridCol is passed by
    ''' reference and advanced once per column written, so the caller passes the column just before
    ''' the new headers and gets back the last column used. For example, GridCol = 3 with ParamNum =
    ''' 109 writes "Flow Area" in column 4 and its units header in column 5, and returns 5. A code
    ''' with no Case here, such as 101, writes nothing and leaves GridCol unchanged.
    ''' </summary>
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)
        'Purpose:   Configure SDPF header column properties
        'Called by: PipeDetailsGridForm.MakeFlowDirectionGrid, JctTypeForm.LoadJctTypeForm, MDParameterForm.SetRelatedVariablePairControls, MainForm.AllReports_Click
        If EXE_Mode Then On Error GoTo ErrorExit
        With LocalGrid
            Select Case ParamNum
                Case 102
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Spray" & vbCrLf & "Type"
                    ' Text-valued columns use LeftBottom and numeric ones use RightBottom. Every
                    ' call here passes the same 1 and CenterTop arguments.
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 109
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Flow Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Flow Area" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 107
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Exit Pressure"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Exit Pressure" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 108
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Exit Temperature"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Exit Temperature" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 126
                    GridCol += 1
                    .Col = GridCol
                    .Text = "CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "CdA" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 103
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Model"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 104
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Value"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 127
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Reference" & vbCrLf & "Density Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 105
                    ' Curve fit parameters take four columns, each with a RightBottom value
                    ' alignment, including the two units columns.
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Independent" & vbCrLf & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Ind. Variable" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Dependent" & vbCrLf & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Dep. Variable" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 106
                    ' Polynomial constants take five consecutive columns, a through e, and have no
                    ' units column.
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant a"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant b"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant c"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant d"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Loss" & vbCrLf & "Constant e"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 112
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Number" & vbCrLf & "of Holes"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 113
                    ' Adds one column per possible pipe, from 1 to mvarMaxNumPipes. If that value
                    ' is 0, no columns are added. For example, with 3 pipes and GridCol = 5, this
                    ' writes columns 6 to 8.
                    For i As Integer = 1 To mvarMaxNumPipes
                        GridCol += 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(i) & ")" & vbCrLf & "K In, K Out"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next i
                Case 114
                    ' Adds one elevation column per pipe, then a single shared units column. With
                    ' 3 pipes and GridCol = 5, the pipe columns are 6 to 8, units goes in 9, and
                    ' GridCol returns 9.
                    For i As Integer = 1 To mvarMaxNumPipes
                        GridCol += 1
                        .Col = GridCol
                        .Text = "(Pipe #" & ToSTR(i) & ")" & vbCrLf & "Elev. Delta"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    Next i
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Elev. Delta" & vbCrLf & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 118
                    ' Each transient column is written only when ShowTransientFeatures is true.
                    ' Otherwise GridCol does not move, so any later headers shift left. Code that
                    ' fills the data cells must apply the same test to stay aligned with these
                    ' headers.
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "First Transient" & vbCrLf & "Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 119
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Second Transient" & vbCrLf & "Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 124
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "First" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 125
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Second" & vbCrLf & "Event"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 120
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Absolute" & vbCrLf & "Transient Data"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 121
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Special Condition"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 122
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Repeat" & vbCrLf & "Transient"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 123
                    If ComponentData.ShowTransientFeatures Then
                        GridCol += 1
                        .Col = GridCol
                        .Text = "Transient" & vbCrLf & "Start"
                        SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    End If
                Case 115
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Sizing" & vbCrLf & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 116
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Design" & vbCrLf & "Requirements"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 117
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Jct. Cost" & vbCrLf & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 128
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas Vent Enabled"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 129
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas CdA"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "Gas CdA Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                Case 130
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Fill/Drain" & vbCrLf & "External Gas Temperature"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
                    GridCol += 1
                    .Col = GridCol
                    .Text = "Fill/Drain External" & vbCrLf & "Gas Temperature Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
            End Select
        End With

        Exit Sub
ErrorExit:
        ' After the message the sub returns normally. GridCol may already have been advanced for
        ' the columns written before the error.
        MsgBox("There is a problem setting up the headers." & vbNewLine & vbNewLine & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Loading Headers")
    End Sub
    
    ''' <summary>
    ''' Empties the selection by setting the count to 0 and reallocating the array without Preserve,
    ''' which discards the old codes.
    ''' </summary>
    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error GoTo ErrorExit

        mvarNumMDParameters = 0
        ReDim mvarMDParameters(1)

        Exit Sub
ErrorExit:
        MsgBox("There is a problem clearing multi-dimensional parameters." & vbNewLine & vbNewLine & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Clearing Five-Dimenensional Parameters")
    End Sub

    ''' <summary>
    ''' Searches positions 1 through mvarNumMDParameters in order and returns the first position
    ''' holding Param, or 0 if Param is absent or the list is empty. For example, with entries (105,
    ''' 113), Param = 113 returns 2. On a trapped error the function returns whatever value it had
    ''' assigned so far.
    ''' </summary>
    Public Function MDParamIndex(ByRef Param As Integer) As Integer
        If EXE_Mode Then On Error GoTo EarlyExit

        MDParamIndex = 0

        For i As Integer = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                Exit For
            End If
        Next i

        Exit Function
EarlyExit:
    End Function
    
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        If EXE_Mode Then On Error GoTo ErrorExit
        'Purpose:   Set jct 5D parameters, one at a time.
        'Called by: MDParameterForm.FormClosed, MDParameterForm.FormClosed
        Dim MDP_Index As Integer = MDParamIndex(Param)
        ' A code is appended only if it is not already present, so the list never holds duplicates
        ' and keeps the order in which codes were selected. Selecting a code that is present, or
        ' clearing one that is absent, changes nothing.
        If Selected And MDP_Index = 0 Then
            mvarNumMDParameters += 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param

        ElseIf Not Selected And MDP_Index > 0 Then
            ' Removes the entry by moving each later entry one place left, then shrinking the
            ' array by one. For example, entries (105, 113, 118) with 105 cleared become (113,
            ' 118, 118) after the loop, and ReDim Preserve then trims them to (113, 118).
            For i As Integer = MDP_Index + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next i
            mvarNumMDParameters -= 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

        Exit Sub
ErrorExit:
        MsgBox("There is a problem setting multi-dimensional parameters." & vbNewLine & vbNewLine & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Selecting A Five-Dimensional Parameter")
    End Sub

    ''' <summary>
    ''' Fills the caller's dictionary with code-to-name pairs using Add, which throws on a duplicate
    ''' key. The dictionary should therefore not already hold these codes; under EXE_Mode such an
    ''' error leaves it partly filled. Codes 108 and 127 are included only when ComplexityLevel is
    ''' below 100. The transient codes depend on ShowTransientFeatures and the sizing codes on
    ''' IsAutomatedSizingUsedAny. Code 101 has a name here but no header Case, and codes 128 to 130
    ''' have headers but no entry here.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        If EXE_Mode Then On Error GoTo ErrorExit
        'Purpose:   This global function loads a dictionary with the relevant 5D parameters from the specific
        '           component type. It is done this way to use a common form to load the dictionary between component types,
        '           so the 5D parameter name is properly referred to.
        'Called by: MDParameterForm.ConfigureTextAndVisibilityOfRelatedVariablePairControls
        With LocalDictionary
            .Add(101, "Special Condition")
            .Add(102, "Spray Type")
            .Add(109, "Flow Area")
            .Add(107, "Exit Pressure")
            If ComplexityLevel < 100 Then .Add(108, "Exit Temperature")
            .Add(126, "CdA")
            .Add(103, "Loss Model")
            .Add(104, "Loss Value")
            If ComplexityLevel < 100 Then .Add(127, "Reference Density")
            .Add(105, "Curve Fit Parameters")
            .Add(106, "Polynomial Constants")
            .Add(112, "# Sparger Holes")
            .Add(113, "Pipe K Factors")
            .Add(114, "Pipe Elevation Deltas")
            If ComponentData.ShowTransientFeatures() Then
                .Add(118, "First Transient Data Exists")
                .Add(119, "Second Transient Data Exists")
                .Add(120, "Absolute Transient Data")
                .Add(121, "Transient Special Condition")
                .Add(122, "Repeat Transient")
                .Add(123, "Transient Start")
                .Add(124, "First Event")
                .Add(125, "Second Event")
            End If
            If IsAutomatedSizingUsedAny() Then
                .Add(115, "Sizing Level")
                .Add(116, "Design Requirement List")
                .Add(117, "Cost Library")
            End If
        End With
        Exit Sub

ErrorExit:
        MsgBox("There is a problem setting up a list of multi-dimensional parameters." & vbNewLine & vbNewLine & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error Setting Up A List Of Five-Dimenensional Parameters")
    End Sub

    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        ' True when the code is at any position in the selection list.
        JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
    End Function

    ''' <summary>
    ''' Sets each item's check state from whether its Value is in the selection list. The same index
    ''' i addresses both RENVEVIAList and SetItemChecked. This sub has no error trap.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            ' Select all of the parameters that have already been selected
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
            Next i
        End With
    End Sub

#Region "Fileparts"
    Public Function GetCustomHeader() As String
        ' Returns a fixed section header string, the same for every instance.
        GetCustomHeader = "[Spray Discharge List]"
    End Function
#End Region

    ''' <summary>
    ''' Works in two modes. When OtherJctIndex is 0 or more, it copies pipe FromIndex's K_In, K_Out
    ''' and ElevationDelta from that junction's JSpray into slot ToIndex of this junction, without
    ''' shifting anything. Otherwise it moves this junction's own slot FromIndex to ToIndex, and the
    ''' slots in between slide one place to fill the gap.
    ''' </summary>
    Public Sub ShiftPipeValues(ByRef FromIndex As Integer, ByRef ToIndex As Integer, Optional ByRef OtherJctIndex As Integer = -1)
        If EXE_Mode Then On Error GoTo ErrorExit

        ' These temporaries hold the FromIndex values because the shift loop overwrites that slot
        ' before the values are placed at ToIndex.
        Dim savIn As Single, savOut As Single, savdh As Single

        If OtherJctIndex >= 0 Then
            With JctObj(OtherJctIndex).JSpray
                mvarK_In(ToIndex) = .K_In(FromIndex)
                mvarK_Out(ToIndex) = .K_Out(FromIndex)
                mvarElevationDelta(ToIndex) = .ElevationDelta(FromIndex)
            End With
        Else
            If FromIndex > 0 And ToIndex > 0 Then
                'Save the information to be moved
                savIn = mvarK_In(FromIndex)
                savOut = mvarK_Out(FromIndex)
                savdh = mvarElevationDelta(FromIndex)

                'Shift the rest of the values
                If FromIndex < ToIndex Then
                    ' Moving down the list, for example FromIndex = 1 and ToIndex = 3, copies 2
                    ' into 1 and 3 into 2, and the saved values then land in 3.
                    For i As Integer = FromIndex To ToIndex - 1
                        mvarK_In(i) = mvarK_In(i + 1)
                        mvarK_Out(i) = mvarK_Out(i + 1)
                        mvarElevationDelta(i) = mvarElevationDelta(i + 1)
                    Next i
                Else
                    ' Moving up the list, for example FromIndex = 3 and ToIndex = 1, copies 2 into
                    ' 3 and 1 into 2, and the saved values then land in 1. When FromIndex equals
                    ' ToIndex the loop does not run and the slot gets its own values back.
                    For i As Integer = FromIndex To ToIndex + 1 Step -1
                        mvarK_In(i) = mvarK_In(i - 1)
                        mvarK_Out(i) = mvarK_Out(i - 1)
                        mvarElevationDelta(i) = mvarElevationDelta(i - 1)
                    Next i
                End If

                'Put the saved values in the ToIndex position
                mvarK_In(ToIndex) = savIn
                mvarK_Out(ToIndex) = savOut
                mvarElevationDelta(ToIndex) = savdh

            ElseIf ToIndex > 0 Then
                mvarK_In(ToIndex) = 0
                mvarK_Out(ToIndex) = 0
                mvarElevationDelta(ToIndex) = 0
            End If
        End If

        Exit Sub

ErrorExit:
        ' After the message the sub returns normally. Arrays may be left partly shifted if the
        ' error came inside a loop.
        MsgBox("There was an error shifting piping values." & vbNewLine & vbNewLine & Err.Description, vbOKOnly + vbCritical, "Error Shifting Piping Values")

    End Sub

End Class
