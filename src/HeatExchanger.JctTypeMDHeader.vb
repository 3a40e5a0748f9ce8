' Builds the column headers for heat exchanger junction parameters in a multi-data grid and
' supplies the list of parameters a user can pick from. GetJctTypeMDParamDictionary maps each
' parameter code to a display name, and drops codes according to ComplexityLevel, the global
' XTSEnabled setting and IsAutomatedSizingUsedAny. LoadJctTypeMDHeader takes one parameter code
' and appends the header column or columns for it. It moves the GridCol counter, passed by
' reference, forward, so repeated calls place columns side by side. JctTypeMDParamIsSelected reads
' MDParamIndex, and SelectJctTypeMDParamsInListBox uses it to show the current selection as check
' marks.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid


Partial Friend Class HeatExchanger

    '========================================================================================
    '===  Special Loader Functions For Heat Exchanger Junctions in the Multi-Data Grid   ====
    '========================================================================================

    'Load the Heat Exchanger Type Header in a multi-data grid
    Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef GridCol As Integer, ByRef ParamNum As Integer)

        ' When EXE_Mode is set, any error from the grid calls below is skipped and the next
        ' statement runs, so a failed header write leaves a blank or partly styled column instead
        ' of stopping the load. When EXE_Mode is not set, errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' Each header is written with .Col and then .Text, so it lands in the grid's current row.
        ' This method never sets that row, so the caller must position it on the header row before
        ' calling.
        With LocalGrid
            ' Every case increments GridCol before writing, so GridCol on entry is the last column
            ' already used and on exit is the last column written. For example, GridCol = 5 with
            ' code 132 writes columns 6 and 7 and returns 7. A code with no case here, such as 101
            ' or 133–140 from the dictionary, adds nothing and leaves GridCol unchanged.
            Select Case ParamNum
                ' One column only: the type is shown as text with no units column, so GridCol
                ' advances by one.
                Case 106 'Heat Exchanger Type
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Type"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 102 'Loss Model
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Model"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 103 'Loss Value
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Value"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Paired cases like this one write the value column and then its units column
                ' right after it, so GridCol advances by two.
                Case 132 'Reference Density
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Reference" & vbNewLine & "Density"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Reference" & vbNewLine & "Density Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Four columns in a fixed order: the independent variable, its units, the
                ' dependent variable, then its units, so GridCol advances by four.
                Case 104 'Curve Fit Parameters
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Independent" & vbNewLine & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    ' Unlike most units columns in this method, this one and the
                    ' dependent-variable units column below are given RightBottom rather than
                    ' LeftBottom.
                    .Col = GridCol : .Text = "Ind. Variable" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Dependent" & vbNewLine & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Dep. Variable" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Writes the five polynomial constants a to e as separate columns. This is the
                ' widest case, and it advances GridCol by five.
                Case 105 'Polynomial Constants
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant a"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant b"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant c"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant d"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Loss" & vbNewLine & "Constant e"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Base Area is a value column plus a units column. Its code 115 is always in the
                ' dictionary, unlike most of the value-and-units pairs that follow.
                Case 115 'Base Area
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Base Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Base Area" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 107 'Heat Rate
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Heat Rate"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Heat Rate" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 108 'Discharge Temperature
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Discharge Temperature"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Discharge Temperature" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Heat Rate Variable gets a single column with no units column, even though it
                ' sits among cases that each add a units column.
                Case 129 'Heat Rate Variable
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Heat Rate" & vbNewLine & "Variable"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 127 'Temperature Rise
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Temperature Rise"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Temperature Rise" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 128 'Enthalpy Rise
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Enthalpy Rise"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Enthalpy Rise" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 112 'Heat Transfer Area
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Heat Transfer" & vbNewLine & "Area"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Heat Transfer" & vbNewLine & "Area Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 113 'Overall U
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Overall U"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Overall U" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 109 '2nd Flow Rate
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Flow Rate"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Flow Rate" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 111 '2nd Inlet Temperature
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Inlet Temp"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Inlet Temp" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 110 '2nd Specific Heat
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Specific Heat"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Specific Heat" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Single column with no units, so the design factor takes only one grid column.
                Case 114 'Design Factor Heat Transfer
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Design Factor" & vbNewLine & "Heat Transfer"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Sizing Level and Cost Library, code 118 below, are only in the dictionary when
                ' IsAutomatedSizingUsedAny is true. Without that, these cases are reached only if
                ' the code is passed in some other way.
                Case 116 'Sizing Level
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Sizing" & vbNewLine & "Level"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 118 'Cost Library
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Jct. Cost" & vbNewLine & "Library"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Centered like Sizing Level and the Reynolds exponent; these are the only cases
                ' given CenterBottom.
                Case 141 'Overall HT Coefficient Calculation Mode
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Overall HT" & vbNewLine & "Coef. Mode"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' The value header reads "Coef." while its paired units header reads
                ' "Conductivity", so the two columns have different wording.
                Case 142 'Conduction Coefficient
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Conduction" & vbNewLine & "Coef."
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Conductivity" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 143 'Effective Conductive Length
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Eff. Conductive" & vbNewLine & "Length"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Length" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 144 'Reference Convection Coefficient
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Ref. Convection" & vbNewLine & "Coef."
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Convection" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 145 'Reference Mass Flow
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Ref. Mass Flow"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Mass Flow" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                Case 146 'Reference Dynamic Viscosity
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Ref. Dynamic" & vbNewLine & "Viscosity."
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Dynamic Viscosity" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' Single centered column with no units column.
                Case 147 'Reynolds Number Ratio Exponent
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Reynolds Ratio" & vbNewLine & "Exponent"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)

                ' The units header text "Convection Units" is the same as the one written for code
                ' 144, so if both codes are selected the grid shows two units columns with the
                ' same heading.
                Case 148 'Secondary Convection Coefficient
                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "2nd Convection" & vbNewLine & "Coef."
                    SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)

                    GridCol = GridCol + 1
                    .Col = GridCol : .Text = "Convection" & vbNewLine & "Units"
                    SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)

            End Select
        End With

    End Sub

    ''' <summary>
    ''' Fills the caller's dictionary with parameter code to display name entries. Dictionary.Add
    ''' throws if a key is already present, so the dictionary should not already hold any of these
    ''' codes. Under EXE_Mode, such a failed Add is skipped and the rest are still added.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(106, "Heat Exchanger Type")
            .Add(102, "Loss Model")
            .Add(103, "Loss Value")
            .Add(115, "Base Area")

            ' Codes 132 and 107–114 are offered only while ComplexityLevel is below 100. At 100 or
            ' above, those parameters are left out, and so are their header columns.
            If ComplexityLevel < 100 Then
                .Add(132, "Reference Density")
            End If

            ' Curve Fit Parameters and Polynomial Constants are always offered. They expand to
            ' four and five header columns.
            .Add(104, "Curve Fit Parameters")
            .Add(105, "Polynomial Constants")

            If ComplexityLevel < 100 Then
                .Add(107, "Heat Rate")
                .Add(108, "Discharge Temperature")
                .Add(129, "Heat Rate Variable")

                .Add(127, "Temperature Rise")
                .Add(128, "Enthalpy Rise")
                .Add(112, "Heat Transfer Area")

                .Add(113, "Overall U")
                .Add(109, "2nd Flow Rate")
                .Add(111, "2nd Inlet Temperature")
                .Add(110, "2nd Specific Heat")
                .Add(114, "Design Factor Heat Transfer")
            End If

            ' The value used is whatever GlobalDeclarations.XTSEnabled holds when this runs.
            Dim XTSEnabled As Boolean = True
            XTSEnabled = GlobalDeclarations.XTSEnabled
            ' Codes 133–140 are added only when XTSEnabled is true. LoadJctTypeMDHeader has no
            ' case for any of them, so selecting them adds no header column there.
            If XTSEnabled Then
                .Add(133, "First Transient Data Exists")
                .Add(134, "Second Transient Data Exists")
                .Add(135, "Absolute Transient Data")
                .Add(136, "Transient Special Condition")
                .Add(137, "Repeat Transient")
                .Add(138, "Transient Start")
                .Add(139, "First Event")
                .Add(140, "Second Event")
            End If

            ' Sizing Level and Cost Library appear only when automated sizing is in use, as
            ' reported by IsAutomatedSizingUsedAny.
            If IsAutomatedSizingUsedAny() Then
                .Add(116, "Sizing Level")
                .Add(118, "Cost Library")
            End If

            ' Special Condition, code 101, is always offered, but LoadJctTypeMDHeader has no case
            ' for it.
            .Add(101, "Special Condition")
            ' Codes 141–148 are added regardless of ComplexityLevel, XTSEnabled or sizing, unlike
            ' the gated groups above.
            .Add(141, "Overall HT Coefficient Calculation Mode")
            .Add(142, "Conduction Coefficient")
            .Add(143, "Effective Conductive Length")
            .Add(144, "Reference Convection Coefficient")
            .Add(145, "Reference Mass Flow")
            .Add(146, "Reference Dynamic Viscosity")
            .Add(147, "Reynolds Number Ratio Exponent")
            .Add(148, "Secondary Convection Coefficient")
        End With

    End Sub

    ''' <summary>
    ''' A parameter counts as selected only when MDParamIndex returns a value above zero. Zero or a
    ''' negative result means not selected.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(iMDParam As Integer) As Boolean

        Return MDParamIndex(iMDParam) > 0

    End Function

    ''' <summary>
    ''' Sets the check state of each list item from whether its parameter code is currently
    ''' selected. Item N must correspond to RENVEVIAList(N), and its Value must be a parameter code.
    ''' With Option Strict Off, that Value is converted to Integer implicitly when passed to
    ''' JctTypeMDParamIsSelected.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        Dim N As Integer

        With LocalList
            ' The loop runs from 0 to Count − 1, so an empty RENVEVIAList leaves every check state
            ' untouched. Items whose code is not selected are actively unchecked, not just left as
            ' they were.
            For N = 0 To (.RENVEVIAList.Count - 1)
                .SetItemChecked(N, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(N).Value))
            Next N
        End With

    End Sub

End Class
