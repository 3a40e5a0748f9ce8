' Restores a pipe's optimisation results from a tab-separated archive string, and pulls single
' values back out of an archived output record. UnarchiveOptimizationOutput reads fields in a
' fixed order and writes them into the class's solver-size, cost-type, constraint-status and cost
' fields. Which layout it reads is chosen by mvarOptimizeFlag and by a leading connection flag.
' GetArchiveOutputValue walks a differently laid-out record, stepping over fields until it reaches
' the one InputType asks for, and returns it as text. Both pass one position variable to every
' read, so the reads must follow exactly the order in which the fields were written.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.XtraCharts

Partial Friend Class Pipe_Cls

    '--------------------------------------------------------------
    '---- INPUT DATA VARIABLES --------------------------------
    '--------------------------------------------------------------
    '----------------------------------------------
    'Note:  Do to the way that rectangular ducts have been coded, mvarSolverIDFeet
    '       has two meanings:
    '       1) For round ducts -- mvarSolverIDFeet -------> ID (i.e., Diameter) of the duct
    '       2) For rectangular ducts -- mvarSolverIDFeet -> raduis associated with width and height
    '          of the duct
    'Note:  mvarSolverDuctWidthFeet and mvarSolverDuctHeightFeet are used
    '       only for rectangular ducts.  They are not used for round ducts
    '----------------------------------------------

    '----------------------------------------------

    '--------------------------------------------------------------
    '---- OUTPUT DATA VARIABLES --------------------------------
    '--------------------------------------------------------------

    Friend Sub UnarchiveOptimizationOutput(ByRef ArchiveString As String)

        ' When EXE_Mode is set, a failing statement is skipped and parsing carries on with the
        ' next one, so a short or malformed archive does not stop the method; fields whose
        ' assignment failed keep their earlier values.
        If EXE_Mode Then On Error Resume Next

        Dim ReadOK As Integer
        Dim SeparatorPosition As Integer
        Dim TempString As String
        Dim ConnectedFlag As Integer
        Dim TempFloatValue As Single

        Dim CalcArchivePosition As Integer
        Dim i As Integer
        Dim j As Integer
        Dim AddLoss_NumAmounts As Integer
        Dim NumContour As Integer
        Dim GeoData As Integer
        Dim NumDiscreteSizes As Integer

        ' The cursor starts at the first character, and every field in this archive is separated
        ' by a tab.
        CalcArchivePosition = 1
        SeparatorPosition = GlobalDeclarations.sepTypeEnum.sepTypeTab
        ' These three leading integers are read whatever the sizing method. ConnectedFlag is kept
        ' for the branches below, and GeoData is reused later as a scratch integer for counts.
        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, ConnectedFlag, ReadOK)
        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumContour, ReadOK)
        ' When no automated sizing is in use, nothing after the three leading integers is read.
        ' Otherwise mvarOptimizeFlag picks which of the layouts below follows.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case sizingMethodEnum.ContinuousSizing
                    ' Continuous layout: the constraint grid, two unit strings, then the original
                    ' total cost. Here GeoData is the archived constraint count, which is compared
                    ' with mvarNumConstraints.
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, mvarMaxNumConstParams, ReadOK)
                    ' The grid is loaded only when there is at least one parameter per constraint
                    ' and the archived count matches the pipe's current mvarNumConstraints;
                    ' otherwise the status array is reset with zero parameters. Example: a count
                    ' of 2 with 3 parameters reads 6 integers into
                    ' (1,1),(1,2),(1,3),(2,1),(2,2),(2,3).
                    If (mvarMaxNumConstParams > 0 And GeoData = mvarNumConstraints) Then
                        Call ResetContinousConstraintStatus(mvarMaxNumConstParams)
                        For i = 1 To GeoData
                            For j = 1 To mvarMaxNumConstParams
                                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumDiscreteSizes, ReadOK)
                                mvarContinousConstraintStatus(i, j) = NumDiscreteSizes
                            Next j
                        Next i
                    Else
                        Call ResetContinousConstraintStatus(0)
                    End If
                    'Skipping the eng units
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    ' Both strings land in TempString and are discarded, but they must still be
                    ' read so the cursor reaches OriginalTotalCost.
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, OriginalTotalCost, ReadOK)
                ' Discrete layout: cost-type blocks that appear only when ConnectedFlag is 1, then
                ' the same constraint grid, unit strings and original total cost as the continuous
                ' layout.
                Case sizingMethodEnum.DiscreteSizing
                    If (ConnectedFlag = 1) Then
                        ' GeoData is zeroed before the count read, so if that read fails under On
                        ' Error Resume Next, the reset receives 0 rather than the previous
                        ' integer.
                        GeoData = 0
                        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                        ' The loop below runs to mvarNumCostTypeAmounts, not to the count just
                        ' read, so the archived count takes effect only through
                        ' ResetCostTypeAmounts. Each entry is a triple: an integer cost type, a
                        ' single amount and a string description.
                        Call ResetCostTypeAmounts(GeoData, ComponentData.objtypesEnum.objtypePipe)
                        For AddLoss_NumAmounts = 1 To mvarNumCostTypeAmounts
                            Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                            CostType(AddLoss_NumAmounts) = GeoData
                            Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                            CostTypeAmount(AddLoss_NumAmounts) = TempFloatValue
                            Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                            CostTypeDBDesc(AddLoss_NumAmounts) = TempString
                        Next AddLoss_NumAmounts
                        GeoData = 0
                        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                        ' The additional-loss cost types use the same triple layout, bounded by
                        ' mvarNumAddLossCostTypeAmounts after the reset for objtypeAddLoss.
                        Call ResetCostTypeAmounts(GeoData, ComponentData.objtypesEnum.objtypeAddLoss)
                        For AddLoss_NumAmounts = 1 To mvarNumAddLossCostTypeAmounts
                            Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                            AddLossCostType(AddLoss_NumAmounts) = GeoData
                            Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                            AddLossCostTypeAmount(AddLoss_NumAmounts) = TempFloatValue
                            Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                            AddLossCostTypeDBDesc(AddLoss_NumAmounts) = TempString
                        Next AddLoss_NumAmounts
                    End If

                    ' Constraint grid as in the continuous layout: the count, the parameters per
                    ' constraint, then count times parameters integers in row order.
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, mvarMaxNumConstParams, ReadOK)
                    If (mvarMaxNumConstParams > 0 And GeoData = mvarNumConstraints) Then
                        Call ResetContinousConstraintStatus(mvarMaxNumConstParams)
                        For i = 1 To GeoData
                            For j = 1 To mvarMaxNumConstParams
                                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumDiscreteSizes, ReadOK)
                                mvarContinousConstraintStatus(i, j) = NumDiscreteSizes
                            Next j
                        Next i
                    Else
                        Call ResetContinousConstraintStatus(0)
                    End If
                    ' Two discarded strings keep the cursor aligned before OriginalTotalCost.
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, OriginalTotalCost, ReadOK)
                ' Solver and single sizing share one layout: the chosen size and material, the
                ' continuous sizes, connected-only cost-type blocks, the constraint grid, unit
                ' strings and original cost.
                Case sizingMethodEnum.SolverSizing, sizingMethodEnum.SingleSizing
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, mvarSolverIDFeet, ReadOK)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, mvarSolverAreaSqFt, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, Geometry, ReadOK)
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, Material, ReadOK, True)
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, SolverSize, ReadOK, True)
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, SolverMaterialType, ReadOK, True)
                    ' Only when Geometry is 4 are the solver width and height refreshed from the
                    ' material lookups, using the three strings just read. Other geometries keep
                    ' their existing mvarSolverDuctWidthFeet and mvarSolverDuctHeightFeet.
                    If Geometry = 4 Then
                        mvarSolverDuctWidthFeet = GetMaterialDuctWidth_Feet(Material, SolverSize, SolverMaterialType)
                        mvarSolverDuctHeightFeet = GetMaterialDuctHeight_Feet(Material, SolverSize, SolverMaterialType)
                    End If

                    ' Runs only after Geometry, the solver ID and area, and any width and height
                    ' have been set from the archive.
                    Call CalcPipeArea(GlobalDeclarations.diaChangeEnum.diaSolver, True)

                    ' This string is read only to step past it.
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    ' The three continuous sizes, and then the three DiaNumDiscreteFromCont,
                    ' WidthNumDiscreteFromCont and HeightNumDiscreteFromCont integers, go straight
                    ' into class fields with no further processing.
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, ContinuousDiaFt, ReadOK)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, ContinuousWidthFt, ReadOK)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, ContinuousHeightFt, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, DiaNumDiscreteFromCont, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, WidthNumDiscreteFromCont, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, HeightNumDiscreteFromCont, ReadOK)
                    ' These are the same connected-only cost-type blocks as in the discrete
                    ' layout, but here they come after the continuous-size fields.
                    If (ConnectedFlag = 1) Then
                        GeoData = 0
                        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                        Call ResetCostTypeAmounts(GeoData, ComponentData.objtypesEnum.objtypePipe)
                        For AddLoss_NumAmounts = 1 To mvarNumCostTypeAmounts
                            Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                            CostType(AddLoss_NumAmounts) = GeoData
                            Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                            CostTypeAmount(AddLoss_NumAmounts) = TempFloatValue
                            Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                            CostTypeDBDesc(AddLoss_NumAmounts) = TempString
                        Next AddLoss_NumAmounts
                        GeoData = 0
                        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                        Call ResetCostTypeAmounts(GeoData, ComponentData.objtypesEnum.objtypeAddLoss)
                        For AddLoss_NumAmounts = 1 To mvarNumAddLossCostTypeAmounts
                            Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                            AddLossCostType(AddLoss_NumAmounts) = GeoData
                            Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                            AddLossCostTypeAmount(AddLoss_NumAmounts) = TempFloatValue
                            Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                            AddLossCostTypeDBDesc(AddLoss_NumAmounts) = TempString
                        Next AddLoss_NumAmounts
                    End If

                    ' Constraint grid again, read and checked against mvarNumConstraints exactly
                    ' as in the other two layouts.
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, GeoData, ReadOK)
                    Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, mvarMaxNumConstParams, ReadOK)
                    If (mvarMaxNumConstParams > 0 And GeoData = mvarNumConstraints) Then
                        Call ResetContinousConstraintStatus(mvarMaxNumConstParams)
                        For i = 1 To GeoData
                            For j = 1 To mvarMaxNumConstParams
                                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumDiscreteSizes, ReadOK)
                                mvarContinousConstraintStatus(i, j) = NumDiscreteSizes
                            Next j
                        Next i
                    Else
                        Call ResetContinousConstraintStatus(0)
                    End If
                    'Skipping the eng units
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    ' The second discarded string; OriginalTotalCost is the last field read in
                    ' every automated layout.
                    Call GetStringData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempString, ReadOK, True)
                    Call GetSingleData(ArchiveString, CalcArchivePosition, SeparatorPosition, OriginalTotalCost, ReadOK)
            End Select

        End If

    End Sub


    ''' <summary>
    ''' Returns one archived output as text. InputType -1 gives the last field of the fixed leading
    ''' block and -2 the field right after it. Any other value reads the remaining fields and gives
    ''' the not-available text, with ReturnErrFlag set to -1.
    ''' </summary>
    Friend Sub GetArchiveOutputValue(ByRef ArchiveString As String, ByRef InputType As Integer, ByRef ReturnStringValue As String, ByRef ReturnErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next
        'Inputs:
        '       ArchiveString        - Encoded string to be parsed
        '       InputType -  -1 ==> 'Get Diameter; -2 ==> Get initial cost
        '
        'Outputs:
        '       ReturnStringValue - Probably, the 'yes' or 'No'
        '       ReturnErrFlag   = 0   Normal Read -- valid ReturnStringValue
        '                       = -1  ReturnStringValue should be set to Yes
        '

        Dim ReadOK As Integer
        Dim SeparatorPosition As Integer
        ' This is a Double here, unlike the Single used in UnarchiveOptimizationOutput, because
        ' every value in this record is read with GetDoubleData.
        Dim TempFloatValue As Double

        Dim CalcArchivePosition As Integer
        Dim i As Integer
        Dim NumContour As Integer

        CalcArchivePosition = 1
        SeparatorPosition = GlobalDeclarations.sepTypeEnum.sepTypeTab
        ' Zero means the returned text is a value read from the archive; only the unknown-type
        ' branch changes it.
        ReturnErrFlag = 0
        'Read past these values
        Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumContour, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        'Assume Rectangular
        '(1) Dia, Width, Height
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        '(2) Cont Width, Height
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        '(3)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        '(4) LossModelOption as Integer
        '(5)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
        Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)

        ' For -1 no further reads happen, so the rest of the record is never examined.
        If InputType = -1 Then
            ' Double.ToString formats with the current culture, so the decimal separator in the
            ' returned text follows the machine's settings.
            ReturnStringValue = TempFloatValue.ToString
        Else
            ' One more double, the fifteenth, is the value returned for -2.
            Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
            If InputType = -2 Then
                ReturnStringValue = TempFloatValue.ToString
            Else  'UNKNOWN TYPE -- Return "N/A"
                ' Not really needed anymore unless there are more GetArchiveOutputValue field types for pipe
                Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                ' NumContour is reused as the count that bounds the loop below; a count of zero or
                ' less makes the loop read nothing.
                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumContour, ReadOK)
                For i = 1 To NumContour
                    Call GetDoubleData(ArchiveString, CalcArchivePosition, SeparatorPosition, TempFloatValue, ReadOK)
                Next i
                ' These (Acc Factor and L/D ratio) are not currently saved again.  May be in the future, but missing
                ' fields must paded out in archive string.
                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumContour, ReadOK)
                Call GetIntegerData(ArchiveString, CalcArchivePosition, SeparatorPosition, NumContour, ReadOK)
                ' The text comes from GetSpecialOutputTextNA, and ReturnErrFlag -1 marks the
                ' result as not-available text rather than a value read from the archive.
                ReturnStringValue = GetSpecialOutputTextNA()
                ReturnErrFlag = -1
            End If
        End If

    End Sub


End Class
