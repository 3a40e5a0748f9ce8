Option Compare Text

Imports System.Math
Imports System.Resources

Partial Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Graphics.VisualOutput arrays for the mode in InOutType only; the arrays for other
    ''' modes are left as they were. Each category counter is incremented before its array is
    ''' written, so entries start at index 1. For example, three checked pipe rows fill
    ''' PipeParameters(InOutType, 1) through (InOutType, 3), and NumPipeParams(InOutType) becomes 3.
    ''' Index 0 is never written here.
    ''' </summary>
    Private Sub TransferSelectedParametersToVisualPreferencesObject()

        ' One counter per output category. Each counter is both the next array slot and, after its
        ' loop, the count stored back into VisualOutput.
        Dim numPipeParameters As Integer = 0
        Dim numHTParameters As Integer = 0
        Dim numPipeSulrryParameters As Integer = 0
        Dim numPipeSizingParameters As Integer = 0
        Dim NumJctParameters As Integer = 0
        Dim NumPumpSummaryParameters As Integer = 0
        Dim NumValveSummaryParameters As Integer = 0
        Dim NumHexSummaryParameters As Integer = 0
        Dim NumTnkSummaryParameters As Integer = 0
        Dim NumPipeDesignRequirements As Integer = 0
        Dim NumJctDesignRequirements As Integer = 0
        Dim NumPumpDesignRequirements As Integer = 0
        Dim NumValveDesignRequirements As Integer = 0
        Dim NumForceParameters As Integer = 0
        Dim ParamID As Integer
        Dim DBDefaultValue As Integer
        Dim DBDefaultFlag As Integer
        Dim i As Integer
        Dim oParamGrp As OutputParamGroupEnum
        Dim ParamGrp As OutputParamGroupEnum

        ' In EXE_Mode a failing statement is skipped and the routine carries on, so one bad grid
        ' row or lookup does not stop the transfer of the rest.
        If EXE_Mode Then On Error Resume Next

        ' Reads the default for index 10, the same index that is written into the DatabaseObj
        ' entry below. DBDefaultValue is tested right after.
        Output_Mod.GetDBDefault(10, DBDefaultValue, DBDefaultFlag)

        With CHK_DB
            If .Enabled Then
                If .CheckState = CheckState.Checked Then
                    ' When that default is 2, or ResetDBFlag is -1, the saved options are recalled
                    ' through the Recall button's handler before the checkbox state is recorded.
                    If DBDefaultValue = 2 Or Me.ResetDBFlag = -1 Then
                        Call BTN_RecallOptions_Click(Me.BTN_RecallOptions, New System.EventArgs())
                    End If

                    ' The checkbox Tag, converted to an integer, picks the DatabaseObj entry.
                    ' Checked stores 1 in its element 10 and unchecked stores 2. Nothing is stored
                    ' when the box is disabled.
                    ComponentData.DatabaseObj(CommonNumbers.CInteger(CStr(.Tag), False))(10) = 1
                Else
                    ComponentData.DatabaseObj(CommonNumbers.CInteger(CStr(.Tag), False))(10) = 2
                End If
            End If
        End With

        With Graphics.VisualOutput

            ' The design requirement arrays are resized only when ANSEnabled. This happens before
            ' the grid loops write into PipeDesignRequirements and the junction, pump and valve
            ' design requirement arrays.
            If GlobalDeclarations.ANSEnabled Then .ResizeDRArrays()

            ' Filter 0 means the output-control list and 1 means all available parameters. If
            ' neither option is checked, the previous filter for this mode is kept, and it still
            ' decides which branch the loops below take.
            If OPT_FilterParams_OutputControl.Checked Then
                .VRParamFilter(InOutType) = 0
            ElseIf OPT_FilterParams_AllAvailable.Checked Then
                .VRParamFilter(InOutType) = 1
            End If


            'Pipe Results Grid-----------------------------------------------------------------------------------------------------
            For i = 0 To GRD_PipeResults.Rows - 1
                'this skips unselected rows
                If GRD_PipeResults.RowData(i) = "0" Then Continue For

                ' Only rows whose first cell is checked are transferred. Summary mode (InOutType 1
                ' with filter 0) resolves the row through the DisplayOrder tables, so the stored
                ' units are the ones configured there rather than "None".
                If Me.GRD_PipeResults.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    If InOutType = 1 And .VRParamFilter(InOutType) = 0 Then
                        'Summary Output Mode
                        ParamGrp = GetParamGroupEnumFromRowData(GRD_PipeResults, i)
                        ' DisplayOrderIndex selects an entry in the DisplayOrder table that
                        ' matches the row's group. Which table is used depends on the Select Case
                        ' below.
                        Dim DisplayOrderIndex As Integer
                        DisplayOrderIndex = GetOutputDataDisplayOrderIndexFromRowData(GRD_PipeResults, i)
                        Select Case ParamGrp
                            Case OutputParamGroupEnum.paramGroupPipe

                                numPipeParameters = numPipeParameters + 1
                                .PipeParameters(InOutType, numPipeParameters) = ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).paramID
                                .PipeUnits(InOutType, numPipeParameters) = ComponentData.OutputData.DisplayOrderPipe(DisplayOrderIndex).OutputDisplayUnits

                            Case OutputParamGroupEnum.paramGroupPipeHT
                                numHTParameters = numHTParameters + 1
                                .HTParameters(InOutType, numHTParameters) = ComponentData.OutputData.DisplayOrderPipeHT(DisplayOrderIndex).paramID
                                .HTUnits(InOutType, numHTParameters) = ComponentData.OutputData.DisplayOrderPipeHT(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupSlurry
                                numPipeSulrryParameters = numPipeSulrryParameters + 1
                                .PipeSlurryParameters(InOutType, numPipeSulrryParameters) = ComponentData.OutputData.DisplayOrderSlurry(DisplayOrderIndex).paramID
                                .PipeSlurryUnits(InOutType, numPipeSulrryParameters) = ComponentData.OutputData.DisplayOrderSlurry(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupPipeSizing
                                numPipeSizingParameters = numPipeSizingParameters + 1
                                .PipeSizingParameters(InOutType, numPipeSizingParameters) = ComponentData.OutputData.DisplayOrderPipeOpt(DisplayOrderIndex).paramID
                                .PipeSizingUnits(InOutType, numPipeSizingParameters) = ComponentData.OutputData.DisplayOrderPipeOpt(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupPipeDR
                                NumPipeDesignRequirements = NumPipeDesignRequirements + 1
                                ' Design requirement rows store the display-order index itself,
                                ' not a paramID. Code that reads PipeDesignRequirements must treat
                                ' these values as indices.
                                .PipeDesignRequirements(InOutType, NumPipeDesignRequirements) = DisplayOrderIndex
                            Case OutputParamGroupEnum.paramGroupForces
                                NumForceParameters = NumForceParameters + 1
                                .ForceParameters(InOutType, NumForceParameters) = ComponentData.OutputData.DisplayOrderForceSum(DisplayOrderIndex).paramID
                                .ForceUnits(InOutType, NumForceParameters) = ComponentData.OutputData.DisplayOrderForceSum(DisplayOrderIndex).OutputDisplayUnits

                            ' Transient pipe and slurry groups are matched but do nothing in
                            ' summary mode, so such rows add no entry and are not counted.
                            Case OutputParamGroupEnum.paramGroupPipeTransient
                            Case OutputParamGroupEnum.paramGroupSlurryTransient
                        End Select

                    ElseIf InOutType = 2 And .VRParamFilter(InOutType) = 0 Then
                        ' Transient mode with filter 0 resolves rows through the transient
                        ' DisplayOrder tables. Only transient pipe and force rows are kept here;
                        ' every other group is dropped.
                        oParamGrp = GetParamGroupEnumFromRowData(GRD_PipeResults, i)
                        Dim lDisplayOrderIndex As Integer
                        lDisplayOrderIndex = GetOutputDataDisplayOrderIndexFromRowData(GRD_PipeResults, i)
                        Select Case oParamGrp
                            Case OutputParamGroupEnum.paramGroupPipeTransient
                                numPipeParameters = numPipeParameters + 1
                                ' A positive index is used directly. Zero or negative means the
                                ' row was stored with its sign flipped: the absolute value picks
                                ' the table entry and the stored paramID is negated. For example,
                                ' index -4 stores -DisplayOrderPipeTrans(4).paramID with that
                                ' entry's units.
                                If lDisplayOrderIndex > 0 Then
                                    .PipeParameters(InOutType, numPipeParameters) = ComponentData.OutputData.DisplayOrderPipeTrans(lDisplayOrderIndex).paramID
                                    .PipeUnits(InOutType, numPipeParameters) = ComponentData.OutputData.DisplayOrderPipeTrans(lDisplayOrderIndex).OutputDisplayUnits
                                Else
                                    'have to invert the paramID to get fault/MOV closed segmetn flow/vel correct
                                    .PipeParameters(InOutType, numPipeParameters) = -ComponentData.OutputData.DisplayOrderPipeTrans(Math.Abs(lDisplayOrderIndex)).paramID
                                    .PipeUnits(InOutType, numPipeParameters) = ComponentData.OutputData.DisplayOrderPipeTrans(Math.Abs(lDisplayOrderIndex)).OutputDisplayUnits
                                End If

                            Case OutputParamGroupEnum.paramGroupForces
                                NumForceParameters = NumForceParameters + 1
                                ' Transient force rows share the ForceParameters arrays and
                                ' NumForceParameters counter with steady forces. They differ only
                                ' in the source table being indexed.
                                .ForceParameters(InOutType, NumForceParameters) = ComponentData.OutputData.DisplayOrderForceSum(lDisplayOrderIndex).paramID
                                .ForceUnits(InOutType, NumForceParameters) = ComponentData.OutputData.DisplayOrderForceSum(lDisplayOrderIndex).OutputDisplayUnits
                        End Select

                    Else
                        'show all selected params mode
                        ParamGrp = GetParamGroupEnumFromRowData(GRD_PipeResults, i)
                        ' When the filter is all available, or the mode is neither 1 nor 2, the
                        ' raw paramID from the row is stored and its units are set to "None".
                        ParamID = GetParamIDFromRowData(GRD_PipeResults, i)

                        Select Case ParamGrp
                            ' Transient and steady rows of the same kind fall into one array here.
                            ' Pipe and force rows are always kept. Heat transfer rows need
                            ' IsHeatTransferModeled, slurry rows need SSLEnabled, and sizing and
                            ' design requirement rows need ANSEnabled; rows failing these tests
                            ' are skipped without being counted.
                            Case OutputParamGroupEnum.paramGroupPipe, OutputParamGroupEnum.paramGroupPipeTransient
                                numPipeParameters = numPipeParameters + 1
                                .PipeParameters(InOutType, numPipeParameters) = ParamID
                                .PipeUnits(InOutType, numPipeParameters) = "None"
                            Case OutputParamGroupEnum.paramGroupPipeHT
                                If IsHeatTransferModeled() Then
                                    numHTParameters = numHTParameters + 1
                                    .HTParameters(InOutType, numHTParameters) = ParamID
                                    .HTUnits(InOutType, numHTParameters) = "None"
                                End If
                            Case OutputParamGroupEnum.paramGroupSlurry, OutputParamGroupEnum.paramGroupSlurryTransient
                                If GlobalDeclarations.SSLEnabled Then
                                    numPipeSulrryParameters = numPipeSulrryParameters + 1
                                    .PipeSlurryParameters(InOutType, numPipeSulrryParameters) = ParamID
                                    .PipeSlurryUnits(InOutType, numPipeSulrryParameters) = "None"
                                End If
                            Case OutputParamGroupEnum.paramGroupPipeSizing
                                If GlobalDeclarations.ANSEnabled Then
                                    numPipeSizingParameters = numPipeSizingParameters + 1
                                    .PipeSizingParameters(InOutType, numPipeSizingParameters) = ParamID
                                    .PipeSizingUnits(InOutType, numPipeSizingParameters) = "None"
                                End If
                            Case OutputParamGroupEnum.paramGroupPipeDR
                                If GlobalDeclarations.ANSEnabled Then
                                    NumPipeDesignRequirements = NumPipeDesignRequirements + 1
                                    .PipeDesignRequirements(InOutType, NumPipeDesignRequirements) = ParamID
                                End If
                            Case OutputParamGroupEnum.paramGroupForces
                                NumForceParameters = NumForceParameters + 1
                                .ForceParameters(InOutType, NumForceParameters) = ParamID
                                .ForceUnits(InOutType, NumForceParameters) = "None"
                        End Select
                    End If
                End If
            Next
            ' Counts are written only after the whole grid is scanned. Array entries past the new
            ' count keep their old values, so readers must stop at these counts.
            .NumPipeParams(InOutType) = numPipeParameters
            .NumHTParams(InOutType) = numHTParameters
            .NumPipeSlurryParams(InOutType) = numPipeSulrryParameters
            .NumPipeSizingParams(InOutType) = numPipeSizingParameters
            .NumPipeDesignRequirements(InOutType) = NumPipeDesignRequirements
            .NumForceParams(InOutType) = NumForceParameters

            'JUNCTION / EQUIPMENT Results Grid------------------------------------------------------------------------------------------------
            For i = 0 To GRD_JctResults.Rows - 1
                'this skips unselected rows
                If GRD_JctResults.RowData(i) = "0" Then Continue For

                ' Same three-way split as the pipe grid, applied to junction and equipment rows.
                ' Pump, valve, heat exchanger and tank rows each get their own counter.
                If Me.GRD_JctResults.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.TSChecked Then
                    If InOutType = 1 And .VRParamFilter(InOutType) = 0 Then
                        Dim JctParamGrp As OutputParamGroupEnum = GetParamGroupEnumFromRowData(GRD_JctResults, i)
                        Dim DisplayOrderIndex As Integer = GetOutputDataDisplayOrderIndexFromRowData(GRD_JctResults, i)
                        Select Case JctParamGrp
                            Case OutputParamGroupEnum.paramGroupJct
                                NumJctParameters = NumJctParameters + 1
                                .JctParameters(InOutType, NumJctParameters) = ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).paramID
                                .JctUnits(InOutType, NumJctParameters) = ComponentData.OutputData.DisplayOrderJct(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupPmpSmry
                                NumPumpSummaryParameters = NumPumpSummaryParameters + 1
                                .PumpParameters(InOutType, NumPumpSummaryParameters) = ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).paramID
                                .PumpUnits(InOutType, NumPumpSummaryParameters) = ComponentData.OutputData.DisplayOrderPumpSum(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupValveSmry
                                NumValveSummaryParameters = NumValveSummaryParameters + 1
                                .ValveParameters(InOutType, NumValveSummaryParameters) = ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).paramID
                                .ValveUnits(InOutType, NumValveSummaryParameters) = ComponentData.OutputData.DisplayOrderValveSum(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupHexSmry
                                NumHexSummaryParameters = NumHexSummaryParameters + 1
                                .HEXParameters(InOutType, NumHexSummaryParameters) = ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).paramID
                                .HEXUnits(InOutType, NumHexSummaryParameters) = ComponentData.OutputData.DisplayOrderHexSum(DisplayOrderIndex).OutputDisplayUnits
                            Case OutputParamGroupEnum.paramGroupTankSmry
                                NumTnkSummaryParameters = NumTnkSummaryParameters + 1
                                .ReservoirParameters(InOutType, NumTnkSummaryParameters) = ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).paramID
                                .ReservoirUnits(InOutType, NumTnkSummaryParameters) = ComponentData.OutputData.DisplayOrderTankSum(DisplayOrderIndex).OutputDisplayUnits
                            ' Junction, pump and valve design requirement rows also store the
                            ' display-order index itself rather than a paramID.
                            Case OutputParamGroupEnum.paramGroupJctDR
                                NumJctDesignRequirements = NumJctDesignRequirements + 1
                                .JctDesignRequirements(InOutType, NumJctDesignRequirements) = DisplayOrderIndex
                            Case OutputParamGroupEnum.paramGroupPmpDR
                                NumPumpDesignRequirements = NumPumpDesignRequirements + 1
                                .PumpDesignRequirements(InOutType, NumPumpDesignRequirements) = DisplayOrderIndex
                            Case OutputParamGroupEnum.paramGroupVlvDR
                                NumValveDesignRequirements = NumValveDesignRequirements + 1
                                .ValveDesignRequirements(InOutType, NumValveDesignRequirements) = DisplayOrderIndex
                        End Select
                    ElseIf InOutType = 2 And .VRParamFilter(InOutType) = 0 And GlobalDeclarations.XTSEnabled Then

                        ' This transient branch also requires XTSEnabled. Without it, a transient
                        ' filtered request falls through to the Else branch, which stores raw
                        ' paramIDs with "None" units. Unlike the pipe branch, negative indices get
                        ' no special handling here.
                        Dim JctParamGrp As OutputParamGroupEnum = GetParamGroupEnumFromRowData(GRD_JctResults, i)
                        Dim lDisplayOrderIndex As Integer
                        lDisplayOrderIndex = GetOutputDataDisplayOrderIndexFromRowData(GRD_JctResults, i)
                        Select Case JctParamGrp
                            Case OutputParamGroupEnum.paramGroupJctTransient
                                NumJctParameters = NumJctParameters + 1
                                .JctParameters(InOutType, NumJctParameters) = ComponentData.OutputData.DisplayOrderJctTrans(lDisplayOrderIndex).paramID
                                .JctUnits(InOutType, NumJctParameters) = ComponentData.OutputData.DisplayOrderJctTrans(lDisplayOrderIndex).OutputDisplayUnits

                            Case OutputParamGroupEnum.paramGroupPmpTransient
                                NumPumpSummaryParameters = NumPumpSummaryParameters + 1
                                .PumpParameters(InOutType, NumPumpSummaryParameters) = ComponentData.OutputData.DisplayOrderPumpTrans(lDisplayOrderIndex).paramID
                                .PumpUnits(InOutType, NumPumpSummaryParameters) = ComponentData.OutputData.DisplayOrderPumpTrans(lDisplayOrderIndex).OutputDisplayUnits

                            Case OutputParamGroupEnum.paramGroupValveTransient
                                NumValveSummaryParameters = NumValveSummaryParameters + 1
                                .ValveParameters(InOutType, NumValveSummaryParameters) = ComponentData.OutputData.DisplayOrderValveTrans(lDisplayOrderIndex).paramID
                                .ValveUnits(InOutType, NumValveSummaryParameters) = ComponentData.OutputData.DisplayOrderValveTrans(lDisplayOrderIndex).OutputDisplayUnits

                            Case OutputParamGroupEnum.paramGroupHexTransient
                                NumHexSummaryParameters = NumHexSummaryParameters + 1
                                .HEXParameters(InOutType, NumHexSummaryParameters) = ComponentData.OutputData.DisplayOrderHexTrans(lDisplayOrderIndex).paramID
                                .HEXUnits(InOutType, NumHexSummaryParameters) = ComponentData.OutputData.DisplayOrderHexTrans(lDisplayOrderIndex).OutputDisplayUnits

                            Case OutputParamGroupEnum.paramGroupTankTransient
                                NumTnkSummaryParameters = NumTnkSummaryParameters + 1
                                .ReservoirParameters(InOutType, NumTnkSummaryParameters) = ComponentData.OutputData.DisplayOrderTankTrans(lDisplayOrderIndex).paramID
                                .ReservoirUnits(InOutType, NumTnkSummaryParameters) = ComponentData.OutputData.DisplayOrderTankTrans(lDisplayOrderIndex).OutputDisplayUnits

                        End Select
                    Else
                        ' Design requirement groups have no case here, so in this mode junction,
                        ' pump and valve design requirement rows are skipped. Their counts stay at
                        ' zero. No license test limits the other groups in this branch.
                        Dim JctParamGrp As OutputParamGroupEnum = GetParamGroupEnumFromRowData(GRD_JctResults, i)
                        Select Case JctParamGrp
                            Case OutputParamGroupEnum.paramGroupJct, OutputParamGroupEnum.paramGroupJctTransient
                                NumJctParameters = NumJctParameters + 1
                                .JctParameters(InOutType, NumJctParameters) = GetParamIDFromRowData(GRD_JctResults, i)
                                .JctUnits(InOutType, NumJctParameters) = "None"
                            Case OutputParamGroupEnum.paramGroupPmpSmry, OutputParamGroupEnum.paramGroupPmpTransient
                                NumPumpSummaryParameters = NumPumpSummaryParameters + 1
                                .PumpParameters(InOutType, NumPumpSummaryParameters) = GetParamIDFromRowData(GRD_JctResults, i)
                                .PumpUnits(InOutType, NumPumpSummaryParameters) = "None"
                            Case OutputParamGroupEnum.paramGroupValveSmry, OutputParamGroupEnum.paramGroupValveTransient
                                NumValveSummaryParameters = NumValveSummaryParameters + 1
                                .ValveParameters(InOutType, NumValveSummaryParameters) = GetParamIDFromRowData(GRD_JctResults, i)
                                .ValveUnits(InOutType, NumValveSummaryParameters) = "None"
                            Case OutputParamGroupEnum.paramGroupHexSmry, OutputParamGroupEnum.paramGroupHexTransient
                                NumHexSummaryParameters = NumHexSummaryParameters + 1
                                .HEXParameters(InOutType, NumHexSummaryParameters) = GetParamIDFromRowData(GRD_JctResults, i)
                                .HEXUnits(InOutType, NumHexSummaryParameters) = "None"
                            Case OutputParamGroupEnum.paramGroupTankSmry, OutputParamGroupEnum.paramGroupTankTransient
                                NumTnkSummaryParameters = NumTnkSummaryParameters + 1
                                .ReservoirParameters(InOutType, NumTnkSummaryParameters) = GetParamIDFromRowData(GRD_JctResults, i)
                                .ReservoirUnits(InOutType, NumTnkSummaryParameters) = "None"
                        End Select
                    End If
                End If
            Next
            ' As with the pipe counts, these bound the filled part of each array. In transient or
            ' all-available mode the three design requirement counts below are always written as
            ' 0.
            .NumJctParams(InOutType) = NumJctParameters
            .NumPumpParams(InOutType) = NumPumpSummaryParameters
            .NumValveParams(InOutType) = NumValveSummaryParameters
            .NumHEXParams(InOutType) = NumHexSummaryParameters
            .NumReservoirParams(InOutType) = NumTnkSummaryParameters

            .NumJctDesignRequirements(InOutType) = NumJctDesignRequirements
            .NumPumpDesignRequirements(InOutType) = NumPumpDesignRequirements
            .NumValveDesignRequirements(InOutType) = NumValveDesignRequirements

            ' AnimateOn simply follows the Animate option on every call.
            If OPT_InputOutput_Animate.Checked Then
                .AnimateOn = True
            Else
                .AnimateOn = False
            End If
        End With

    End Sub

    'helper function to choose pipe conditions for color mapping
    Private Function DetermineDataValues(ByVal NumberofConditions As Integer) As Single()

        ' Band edges start at ConvertedMin and step by the rounded band width. For example, with
        ' Max 100, Min 0 and 4 conditions the width is 25, giving edges 0, 25, 50 and 75 if
        ' ConvertedMin is 0. NumberofConditions must be at least 1, because element 0 is always
        ' written and the range is divided by it.
        Dim DataValues(0 To NumberofConditions - 1) As Single

        Dim ConditionRange As Single = 0.0
        Dim PipeIndex As Integer = 0
        Dim LastMax As Single = Single.NaN

        'Pipe Based VR only-------------------------------------------------
        'determines the range of values from the min to the max value
        'this uses the un formatted min and max rather than the rounded values
        'as these values use too many digits - the extra digits change the colors
        'very rarely leading to issues with inappropriately similar colors
        'Also if the rounded values are used, then if a pipe has a large
        'value the range will be proportionately too large and small slightly
        'larger values will all be mapped to the same color.
        ConditionRange = (Max - Min) / NumberofConditions
        ' The band width is rounded with the digit count chosen in CMB_Digits. The same value is
        ' passed for all three FormattedNumber arguments.
        ConditionRange = CommonNumbers.FormattedNumber(ConditionRange, ConditionRange, ConditionRange, CInt(CMB_Digits.RENVEVIAListSelectedNameText))

        LastMax = ConvertedMin + (NumberofConditions - 1) * ConditionRange
        DataValues(0) = ConvertedMin

        For PipeIndex = 1 To (NumberofConditions - 1)
            ' Each edge builds on the already rounded previous edge and is rounded up again (IsMin
            ' False). Rounding therefore accumulates from edge to edge instead of being taken from
            ' a fixed multiple of the width.
            DataValues(PipeIndex) = FormatToProperNumberOfDigits(DataValues(PipeIndex - 1) + ConditionRange, False)
        Next

        Return DataValues

    End Function

    ''' <summary>
    ''' Rounds NumberIn to the number of significant digits chosen in CMB_Digits. It rounds down
    ''' (Floor) when IsMin is True and up (Ceiling) otherwise. The position of the digits is found
    ''' from the Single's string form, using GlobalDeclarations.DecimalSymbol as the separator.
    ''' </summary>
    Private Function FormatToProperNumberOfDigits(ByVal NumberIn As Single, Optional ByVal IsMin As Boolean = False) As Decimal

        Dim OriginalValue As Single = NumberIn
        ' endOfNumberLoc is the number of characters before the decimal symbol, including any
        ' minus sign. For 1234.5 it is 4.
        Dim endOfNumberLoc As Integer = OriginalValue.ToString.IndexOf(GlobalDeclarations.DecimalSymbol)
        Dim numberOfDigitsAbove0 As Integer
        Dim characterCount As Integer
        Dim returnValue As Decimal

        If endOfNumberLoc = -1 Then endOfNumberLoc = OriginalValue.ToString.Length
        numberOfDigitsAbove0 = OriginalValue.ToString.Length - endOfNumberLoc

        ' Values below 1, which includes every negative value, scale up by the leading zero count
        ' plus the digit count before rounding. Example with 2 digits: 0.00345 has 2 leading
        ' zeros, so it is multiplied by 10^4 to 34.5, rounded up to 35 and scaled back to 0.0035.
        If OriginalValue < 1 Then
            characterCount = 0
            If OriginalValue.ToString.IndexOf("E-") >= 0 Then
                ' In exponent form the zero count is the exponent minus 1. For example, 3.45E-05
                ' gives 5 - 1 = 4 zeros, matching 0.0000345.
                characterCount = CInt(OriginalValue.ToString.Substring(OriginalValue.ToString.IndexOf("E-") + 2)) - 1
            ElseIf Not OriginalValue.ToString.IndexOf(GlobalDeclarations.DecimalSymbol) < 0 Then
                For Each currentDigit As Char In OriginalValue.ToString.Substring(OriginalValue.ToString.IndexOf(GlobalDeclarations.DecimalSymbol) + 1)
                    ' Counting stops at the first nonzero digit after the decimal symbol, so only
                    ' leading zeros are counted.
                    If CInt(currentDigit.ToString) = 0 Then
                        characterCount = characterCount + 1
                    Else
                        Exit For
                    End If
                Next
            End If
            OriginalValue = OriginalValue * (10 ^ (characterCount + CDbl(CMB_Digits.RENVEVIAListSelectedNameText)))
            If IsMin Then
                OriginalValue = Floor(OriginalValue)
            Else
                OriginalValue = Ceiling(OriginalValue)
            End If
            OriginalValue = OriginalValue / (10 ^ (characterCount + CDbl(CMB_Digits.RENVEVIAListSelectedNameText)))
        Else
            ' Values of 1 or more are divided so that only the chosen digits stay above the
            ' decimal point. Example with 2 digits: 1234.5 is divided by 10^(4-2) to 12.345,
            ' rounded up to 13, then multiplied back to 1300.
            OriginalValue = OriginalValue / (10 ^ (endOfNumberLoc - CDbl(CMB_Digits.RENVEVIAListSelectedNameText)))
            If IsMin Then
                OriginalValue = Floor(OriginalValue)
            Else
                OriginalValue = Ceiling(OriginalValue)
            End If
            OriginalValue = OriginalValue * (10 ^ (endOfNumberLoc - CDbl(CMB_Digits.RENVEVIAListSelectedNameText)))
        End If

        ' The rounded Single is widened to Decimal for the return. DetermineDataValues stores it
        ' back into a Single array.
        returnValue = OriginalValue

        Return returnValue

    End Function

    ''' <summary>
    ''' Gives the next auto color. With Nothing it returns a new AFTHSLColor(0, 240, 120) as the
    ''' start. Otherwise it adds HueOffset to the Hue of the color passed in and returns that same
    ''' object, so feeding each result back in steps the hue. With offset 40, the hues after the
    ''' start go 40, 80, and so on.
    ''' </summary>
    Private Function DetermineAutoColors(ByVal HueOffset As Single, ByVal NextColor As AFTHSLColor) As AFTHSLColor
        Dim tempRed As Integer = 0
        Dim tempGreen As Integer = 0
        Dim tempBlue As Integer = 0

        If NextColor Is Nothing Then
            NextColor = New AFTHSLColor(0, 240, 120)
            Return NextColor
        Else
            NextColor.Hue = NextColor.Hue + HueOffset
            Return NextColor
        End If

    End Function

    'finds the maximum and minimum values in InputOutputDataArray for use in
    'determining the user color parameters
    Friend Sub FindVRColorMapMaxMin(ByVal InOutType As Graphics.VRModeEnum,
                                    ByRef LocalParam As Integer,
                                    ByRef LocalUnits As String)

        ' Sets the form's Max and Min (signed) and MaxForDigits and MinForDigits (absolute values)
        ' for the chosen pipe parameter. Input and steady modes read one value per pipe; transient
        ' mode reads each pipe's maximum and minimum over the transient results.
        Dim tempOutputArray(0 To GlobalDeclarations.MaxPipeIndex) As Double
        Dim transPipeFileIndex As GlobalDeclarations.transFilePipeEnum
        Dim currentPipeIndex As Integer
        Dim ObjNum As Integer = -1
        Dim transFileLeftOpen As Boolean
        Dim transFileIndex As Integer
        Dim PipeMaxValues(0 To GlobalDeclarations.MaxPipeIndex) As Single
        Dim PipeMinValues(0 To GlobalDeclarations.MaxPipeIndex) As Single
        Dim unusedValue As Single

        ' Input and steady modes differ only in the fifth argument passed to GetPipeOutputVars.
        ' Both fill tempOutputArray indexed by pipe.
        If InOutType = Graphics.VRModeEnum.ModeInput Then
            'Animate Parameter
            GetPipeOutputVars(tempOutputArray, LocalParam, LocalUnits, 0, True, True, ObjNum, False)
        ElseIf InOutType = Graphics.VRModeEnum.ModeSteadyOutput Then
            'Steady Parameter
            GetPipeOutputVars(tempOutputArray, LocalParam, LocalUnits, 0, False, True, ObjNum, False)
        ElseIf InOutType = Graphics.VRModeEnum.ModeTransientOutput Then
            'Transient Parameter
            If Not TransOutFile.FileIsOpen Then
                ' The transient output file is opened only if it is not already open.
                ' transFileLeftOpen records whether it was already open, so the routine closes
                ' only a file it opened itself.
                TransOutFile.OpenFile(False, -1, False, False)
                transFileLeftOpen = False
            Else
                transFileLeftOpen = True
            End If

            For currentPipeIndex = 1 To GlobalDeclarations.MaxPipeIndex
                ' The pipe's Number, not its array position, is mapped to the transient file index
                ' used for the lookups below.
                transFileIndex = GetTransFileIndexFromTag(0, TransObjTypeEnum.TransObjTypePipe, PipeObj(currentPipeIndex).Number, 0)

                'find the max and min for each pipe - 
                'these are recorded in the array object
                PipeMaxValues(currentPipeIndex) = TransOutFile.GetMaxMinValue(TransObjTypeEnum.TransObjTypePipe,
                                                                             transFileIndex,
                                                                             LocalParam,
                                                                             MaxMinEnum.MaxFlag,
                                                                             True,
                                                                             0,
                                                                             -1,
                                                                             -1,
                                                                             -1,
                                                                             LocalUnits,
                                                                             False)
                ' Each pipe contributes its own maximum and minimum. In transient mode the overall
                ' Max therefore comes from the per-pipe maxima and Min from the per-pipe minima,
                ' not from one shared array.
                PipeMinValues(currentPipeIndex) = TransOutFile.GetMaxMinValue(TransObjTypeEnum.TransObjTypePipe,
                                                                             transFileIndex,
                                                                             LocalParam,
                                                                             MaxMinEnum.MinFlag,
                                                                             True,
                                                                             0,
                                                                             -1,
                                                                             -1,
                                                                             -1,
                                                                             LocalUnits,
                                                                             False)

            Next

        End If

        If InOutType = Graphics.VRModeEnum.ModeTransientOutput Then
            ' The absolute-value pass sets the magnitudes used for digit formatting, and the
            ' signed pass sets the color range. unusedValue takes the half of each result that is
            ' not needed.
            Call CommonNumbers.Find_MaxMin_AbsoluteValues_In_Array(PipeMaxValues, GlobalDeclarations.MaxPipeIndex, _
                                   MaxForDigits, unusedValue)
            Call CommonNumbers.Find_MaxMin_Values_In_Array(PipeMaxValues, GlobalDeclarations.MaxPipeIndex, _
                                                           Max, unusedValue)
            Call CommonNumbers.Find_MaxMin_AbsoluteValues_In_Array(PipeMinValues, GlobalDeclarations.MaxPipeIndex, _
                                   unusedValue, MinForDigits)
            Call CommonNumbers.Find_MaxMin_Values_In_Array(PipeMinValues, GlobalDeclarations.MaxPipeIndex, _
                                                           unusedValue, Min)
        Else
            Call CommonNumbers.Find_MaxMin_AbsoluteValues_In_Array(tempOutputArray, GlobalDeclarations.MaxPipeIndex, _
                                                    MaxForDigits, MinForDigits)
            Call CommonNumbers.Find_MaxMin_Values_In_Array(tempOutputArray, GlobalDeclarations.MaxPipeIndex, _
                                                           Max, Min)
        End If

        ' Any result below the threshold returned by GetSpecialOutputFlags(0, True) is replaced by
        ' 0, so those values never set the color range or digit scale.
        If MaxForDigits < GetSpecialOutputFlags(0, True) Then
            MaxForDigits = 0
        End If
        If MinForDigits < GetSpecialOutputFlags(0, True) Then
            MinForDigits = 0
        End If
        ' The minimum is capped at the maximum so the range is never negative. For example,
        ' MinForDigits 8 with MaxForDigits 5 becomes 5.
        If MinForDigits > MaxForDigits Then
            MinForDigits = MaxForDigits
        End If

        If Max < GetSpecialOutputFlags(0, True) Then
            Max = 0
        End If
        If Min < GetSpecialOutputFlags(0, True) Then
            Min = 0
        End If
        ' The same cap applies to the signed pair, which keeps (Max - Min) in DetermineDataValues
        ' at zero or above.
        If Min > Max Then
            Min = Max
        End If

        ' Closes the transient file only when this routine opened it, leaving a file the caller
        ' had open still open.
        If InOutType = Graphics.VRModeEnum.ModeTransientOutput And Not transFileLeftOpen Then
            TransOutFile.CloseFile(False)
        End If
    End Sub

    ''' <summary>
    ''' Enables the reverse-spread button only after an edit leaves at least one row in the color
    ''' map grid.
    ''' </summary>
    Private Sub GRD_ColorMap_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ColorMap.AfterEdit
        If GRD_ColorMap.Rows >= 1 Then
            ButtonReverseColorSpread.Enabled = True
        Else
            ButtonReverseColorSpread.Enabled = False
        End If
    End Sub
End Class
