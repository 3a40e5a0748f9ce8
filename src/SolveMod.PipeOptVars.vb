' Fills arrays with per-row pipe optimization results for a range of rows chosen by Index. For
' each row, GetOptPipeIndexOrValueFromOutFile returns either a positive index into PipeObj or a
' Value and StateText to use directly. When it returns an index, the row is read from that pipe
' object. GetPipeOptOutputVars writes scaled numbers into TempArray, and GetPipeOptInputVars
' writes text into TempStrArray. Rows whose pipe does not qualify for the requested field get a
' special output value or not-applicable text. Both routines read shared module state (PipeObj,
' OptimizationData, MSOptPipeOutput), so that state must be populated before they are called.
#Region " Imports "

Imports System.Math

#End Region ' Imports

Partial Friend Module SolveMod

#Region " Constants "

#End Region ' Constants

#Region " Variables "

    ' Solve - output

#End Region ' Variables

#Region " Common "

    ''' <remarks> This subroutine is used to get pipe geometric data. </remarks>
    Friend Sub GetPipeOptOutputVars(ByRef NumDataObjs As Integer, ByRef RowOptPipeIndex() As Integer, ByRef TempArray() As Double, ByRef OutType As Integer,
     ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional UseOutputFile As Boolean = False)

        ' In this mode the routine returns before touching TempArray, so the caller keeps whatever
        ' values the array already held.
        If OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then Exit Sub

        Dim BegTempItem As Integer, EndTempItem As Integer, j As Long, PipeIndex As Integer
        Dim CostCategory As optobjCategoryEnum
        Dim Value As Double, Factor As Single

        Dim StateText As String, FileUseOutputFile As Boolean = UseOutputFile

        ' Index picks the rows to fill. A positive Index fills only that one row. -1 fills rows 1
        ' to MSOptPipeOutput.NumItems. Zero or any other negative fills rows 1 to NumDataObjs.
        ' TempArray must be sized to at least EndTempItem.
        If Index > 0 Then
            BegTempItem = Index
            EndTempItem = Index
        ElseIf Index = -1 Then
            BegTempItem = 1
            EndTempItem = MSOptPipeOutput.NumItems
        Else
            BegTempItem = 1
            EndTempItem = NumDataObjs
        End If

        ' Factor starts at 1 when no conversion is requested. When ConvertUnits is True, each case
        ' sets its own Factor before the loop.
        If Not ConvertUnits Then Factor = 1
        Select Case OutType

            ' Uses the solver's inside diameter in feet, scaled to Units. For example, a factor of
            ' 12 turns 0.5 ft into 6.
            Case 4 ' diameter

                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    ' Below optimize level 4 the helper is not called at all, and every row gets
                    ' the special output value.
                    If OptimizationData.OptimizeLevel >= 4 Then
                        ' The helper fills PipeIndex, Value and StateText for row j. A positive
                        ' PipeIndex means the row maps to a live pipe object. Otherwise Value
                        ' already holds the result.
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                ' Only pipes that pass IsPipeDiscreteOrDependent and have Geometry
                                ' 0 report this field. Any other pipe gets the special output
                                ' value.
                                If .IsPipeDiscreteOrDependent And .Geometry = 0 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolver)
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            ' Values at or below the GetSpecialOutputFlags(0, True) threshold are
                            ' copied unchanged, so the unit factor is never applied to them. Only
                            ' larger values are scaled.
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next
            ' Unlike the diameter cases, this case calls the helper for every row regardless of
            ' optimize level. The level check happens only inside the pipe branch.
            Case 5 ' equivalent area

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then

                        ' Geometry 2 pipes take their area from NonCylinderDimension1, which
                        ' carries its own units. The other pipes use the solver's reduced area in
                        ' square feet.
                        If PipeObj(PipeIndex).Geometry = 2 Then
                            ' Converts from the stored units to Units by dividing the two
                            ' feet-squared factors. For example, if Units has factor 144 and the
                            ' stored units have factor 1, a stored 2 becomes 288. When
                            ' ConvertUnits is False, Factor stays 1 and the stored number is
                            ' returned as is.
                            If ConvertUnits Then Factor = Convert_From_Feet_Squared(Units) / Convert_From_Feet_Squared(PipeObj(PipeIndex).NonCylinderDimension1Units)
                            TempArray(j) = Factor * PipeObj(PipeIndex).NonCylinderDimension1
                        Else
                            ' Non-Geometry-2 pipes need both a discrete or dependent pipe and
                            ' optimize level 4 or more. Otherwise the row gets the special output
                            ' value.
                            If (PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4) Then
                                'Additional Equivalent Diameter options
                                If Not String.IsNullOrEmpty(Units) Then
                                    ' An empty Units string falls back to the first preferred unit
                                    ' in ComponentData.ParameterData. This is the same fallback
                                    ' used for file rows below.
                                    If ConvertUnits Then Factor = Convert_From_Feet_Squared(Units)
                                Else
                                    If ConvertUnits Then Factor = Convert_From_Feet_Squared(ComponentData.ParameterData.PreferredUnits(1))
                                End If
                                ' Uses the diaSolverReduced area, while the diameter cases use
                                ' diaSolver.
                                TempArray(j) = Factor * PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                            Else
                                TempArray(j) = GetSpecialOutputFlags(3, False)
                            End If
                        End If
                    Else

                        ' The factor is recomputed on every row in this branch because Units may
                        ' be empty and need the preferred-unit fallback.
                        If Not String.IsNullOrEmpty(Units) Then
                            If ConvertUnits Then Factor = Convert_From_Feet_Squared(Units)
                        Else
                            If ConvertUnits Then Factor = Convert_From_Feet_Squared(ComponentData.ParameterData.PreferredUnits(1))
                        End If

                        ' As in the other cases, values at or below the special threshold skip
                        ' scaling.
                        If Value > GetSpecialOutputFlags(0, True) Then
                            TempArray(j) = Factor * Value
                        Else
                            TempArray(j) = Value
                        End If
                    End If
                Next

            ' Same pattern as the diameter case, but the pipe must have Geometry 4, and
            ' DuctWidthFeet is read at diaSolver.
            Case 9 ' duct width

                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    If OptimizationData.OptimizeLevel >= 4 Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                ' Duct fields need Geometry 4. Pipes with any other geometry get
                                ' the special output value even if they are discrete or dependent.
                                If .IsPipeDiscreteOrDependent And .Geometry = 4 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).DuctWidthFeet(diaChangeEnum.diaSolver)
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next

            ' Mirrors the duct width case, reading DuctHeightFeet instead of DuctWidthFeet.
            Case 10 ' duct height

                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    If OptimizationData.OptimizeLevel >= 4 Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                If .IsPipeDiscreteOrDependent And .Geometry = 4 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).DuctHeightFeet(diaChangeEnum.diaSolver)
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else

                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next
            ' Uses the same Geometry 0 and level 4 checks as case 4, but reads ContinuousDiaFt
            ' instead of the solver diameter.
            Case 11 ' continuous diameter
                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    If OptimizationData.OptimizeLevel >= 4 Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                If .IsPipeDiscreteOrDependent And .Geometry = 0 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).ContinuousDiaFt
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next
            ' Uses the same Geometry 4 rule as case 9, but reads the continuous width
            ' ContinuousWidthFt.
            Case 12 ' continuous duct width

                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    If OptimizationData.OptimizeLevel >= 4 Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0,
                    FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                If .IsPipeDiscreteOrDependent And .Geometry = 4 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).ContinuousWidthFt
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next
            ' Uses the same Geometry 4 rule as case 10, but reads the continuous height
            ' ContinuousHeightFt.
            Case 13 ' continuous duct height

                If ConvertUnits Then Factor = Convert_From_Feet(Units)

                For j = BegTempItem To EndTempItem

                    If OptimizationData.OptimizeLevel >= 4 Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)

                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                If .IsPipeDiscreteOrDependent And .Geometry = 4 Then
                                    TempArray(j) = Factor * PipeObj(PipeIndex).ContinuousHeightFt
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next

            ' OutType 6 reports the solver cost, and OutType 19 reports the original total cost.
            ' Both share one unit factor and one qualification rule.
            Case 6, 19 ' cost

                ' The cost category, and the cost type used for engineering units, come from
                ' OptimizationData when automated sizing is in use, and from CostSettings
                ' otherwise.
                If IsAutomatedSizingUsedAny() Then
                    CostCategory = OptimizationData.ObjectiveCategory
                Else
                    CostCategory = CostSettings.CostDataType
                End If

                ' Factor is forced to 1 here, so categories other than engineering and monetary
                ' are written unscaled.
                Factor = 1
                ' Engineering costs are converted with the first cost type of whichever source was
                ' chosen above.
                If CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                    If IsAutomatedSizingUsedAny() Then
                        If ConvertUnits Then Factor = GetEngUnitConversionFactor(OptimizationData.ObjectiveCostType(1), Units)
                    Else
                        If ConvertUnits Then Factor = GetEngUnitConversionFactor(CostSettings.CostType(1), Units)
                    End If
                ElseIf CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                    ' If Units is not in the AutoDetectCount family, Units is replaced by the
                    ' preferred unit for that family. Because Units is ByRef, the caller sees the
                    ' new unit even when ConvertUnits is False.
                    If Not IsUnitsInFamily(AutoDetectCount, Units) Then
                        If ConvertUnits Then Factor = Convert_From_USDollars(ComponentData.ParameterData.PreferredUnits(AutoDetectCount))
                        Units = ComponentData.ParameterData.PreferredUnits(AutoDetectCount)
                    Else
                        If ConvertUnits Then Factor = Convert_From_USDollars(Units)
                    End If
                End If

                For j = BegTempItem To EndTempItem
                    ' Cost rows need only a positive optimize level, unlike the level 4 threshold
                    ' used for dimensions.
                    If (OptimizationData.OptimizeLevel > 0) Then
                        GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, OutType, 0, FileUseOutputFile, False, PipeIndex, Value, StateText)
                        If PipeIndex > 0 Then
                            With PipeObj(PipeIndex)
                                ' Any pipe with OptimizeFlag 1 or higher reports a cost. Pipes
                                ' below 1 get the special output value.
                                If Not (.OptimizeFlag < 1) Then
                                    If OutType = 6 Then
                                        TempArray(j) = Factor * PipeObj(PipeIndex).SolverCost
                                    Else
                                        TempArray(j) = Factor * PipeObj(PipeIndex).OriginalTotalCost
                                    End If
                                Else
                                    TempArray(j) = GetSpecialOutputFlags(3, False)
                                End If
                            End With
                        Else
                            ' File values above the special threshold are scaled by the same cost
                            ' factor, and the rest are copied unchanged.
                            If Value > GetSpecialOutputFlags(0, True) Then
                                TempArray(j) = Factor * Value
                            Else
                                TempArray(j) = Value
                            End If
                        End If
                    Else
                        TempArray(j) = GetSpecialOutputFlags(3, False)
                    End If
                Next

            ' For unknown output types, every row in the range is set to the special output value,
            ' so TempArray is still filled for the whole range.
            Case Else
                For j = BegTempItem To EndTempItem

                    TempArray(j) = GetSpecialOutputFlags(3, False)

                Next
        End Select
    End Sub

    ''' <summary>
    ''' Text counterpart of GetPipeOptOutputVars. It uses the same Index range rules and writes
    ''' strings into TempStrArray, with no unit conversion. InputType values not handled below leave
    ''' TempStrArray untouched.
    ''' </summary>
    Friend Sub GetPipeOptInputVars(ByRef NumDataObjs As Integer, ByRef RowOptPipeIndex() As Integer,
           ByRef TempStrArray() As String, ByRef InputType As Integer, ByRef Index As Integer, Optional UseOutputFile As Boolean = False)

        Dim j As Long, PipeIndex As Integer, BegTempItem As Integer
        Dim EndTempItem As Integer, Value As Double
        Dim StateText As String, FileUseOutputFile As Boolean = UseOutputFile

        ' A positive Index fills one row. -1 fills MSOptPipeOutput.NumItems rows. Any other value
        ' fills NumDataObjs rows. TempStrArray must be sized to at least EndTempItem.
        If Index > 0 Then
            BegTempItem = Index
            EndTempItem = Index
        ElseIf Index = -1 Then
            BegTempItem = 1
            EndTempItem = MSOptPipeOutput.NumItems
        Else
            BegTempItem = 1
            EndTempItem = NumDataObjs
        End If

        Select Case InputType

            Case 1 ' material

                For j = BegTempItem To EndTempItem

                    ' Rows that do not map to a pipe take StateText from the helper. Pipes that do
                    ' not qualify get the not-applicable text.
                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        ' Material is reported only for discrete or dependent pipes when optimize
                        ' level is 4 or more.
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 Then
                            TempStrArray(j) = PipeObj(PipeIndex).Material
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' SolverSize is reported under the same discrete-or-dependent and level 4 rule as
            ' material.
            Case 2 ' size

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 Then
                            TempStrArray(j) = PipeObj(PipeIndex).SolverSize
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' SolverMaterialType is reported under the same rule as cases 1 and 2.
            Case 3 ' material type

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 Then
                            TempStrArray(j) = PipeObj(PipeIndex).SolverMaterialType
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Every pipe row gets link text built from its OptimizeFlag, LinkData and index, with
            ' no level or geometry check.
            Case 7

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        TempStrArray(j) = GetPipeLinkCSGText(PipeObj(PipeIndex).OptimizeFlag, PipeObj(PipeIndex).LinkData, PipeIndex)
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Names are looked up with False in both flag arguments of the helper, so
            ' UseOutputFile has no effect on this case.
            Case 8 ' name

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, False, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        TempStrArray(j) = PipeObj(PipeIndex).Name
                    Else
                        ' Rows without a pipe get the not-applicable text here, not StateText as
                        ' in the other cases.
                        TempStrArray(j) = GetSpecialOutputTextNA()
                    End If
                Next

            ' Shows the diameter step count DiaNumDiscreteFromCont for Geometry 0 pipes at level 4
            ' or more. A positive count gets a leading plus sign, so 2 shows as "+2", while zero
            ' and negative counts are formatted by ToSTR alone.
            Case 14

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 And PipeObj(PipeIndex).Geometry = 0 Then
                            If PipeObj(PipeIndex).DiaNumDiscreteFromCont > 0 Then
                                TempStrArray(j) = "+" & ToSTR(PipeObj(PipeIndex).DiaNumDiscreteFromCont)
                            Else
                                TempStrArray(j) = ToSTR(PipeObj(PipeIndex).DiaNumDiscreteFromCont)
                            End If
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Same as case 14, but for Geometry 4 pipes, using the width step count
            ' WidthNumDiscreteFromCont.
            Case 15

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 And PipeObj(PipeIndex).Geometry = 4 Then
                            If PipeObj(PipeIndex).WidthNumDiscreteFromCont > 0 Then
                                TempStrArray(j) = "+" & ToSTR(PipeObj(PipeIndex).WidthNumDiscreteFromCont)
                            Else
                                TempStrArray(j) = ToSTR(PipeObj(PipeIndex).WidthNumDiscreteFromCont)
                            End If
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Same as case 15, but using the height step count HeightNumDiscreteFromCont.
            Case 16

                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 And PipeObj(PipeIndex).Geometry = 4 Then
                            If PipeObj(PipeIndex).HeightNumDiscreteFromCont > 0 Then
                                TempStrArray(j) = "+" & ToSTR(PipeObj(PipeIndex).HeightNumDiscreteFromCont)
                            Else
                                TempStrArray(j) = ToSTR(PipeObj(PipeIndex).HeightNumDiscreteFromCont)
                            End If
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Reports Size, rather than the SolverSize used by case 2, under the same
            ' discrete-or-dependent and level 4 rule.
            Case 17
                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 Then
                            TempStrArray(j) = PipeObj(PipeIndex).Size
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

            ' Reports MaterialType, rather than the SolverMaterialType used by case 3, under the
            ' same rule.
            Case 18
                For j = BegTempItem To EndTempItem

                    GetOptPipeIndexOrValueFromOutFile(Index, j, RowOptPipeIndex, InputType, 0, False, FileUseOutputFile, PipeIndex, Value, StateText)

                    If PipeIndex > 0 Then
                        If PipeObj(PipeIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel >= 4 Then
                            TempStrArray(j) = PipeObj(PipeIndex).MaterialType
                        Else
                            TempStrArray(j) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(j) = StateText
                    End If
                Next

        End Select
    End Sub

#End Region ' Common

End Module
