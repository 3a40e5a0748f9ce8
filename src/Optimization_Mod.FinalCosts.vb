Partial Module Optimization_Mod
    ''' <summary>
    ''' After the final solver iteration, computes the costs of every pipe and junction with the
    ''' solver diameters, so that each object holds its cost amounts for the cost report and the
    ''' output file. The cost types are those of the cost report: the sizing objective's when
    ''' automated sizing is used, otherwise the cost settings'.
    ''' </summary>
    Friend Sub CalcFinalCosts()
        Dim NumTypes As Integer
        Dim CostTypes() As optobjCostTypeEnum = Nothing
        Dim TotalCost As Double
        Dim i As Integer

        If IsAutomatedSizingUsedAny() Then
            Select Case OptimizationData.ObjectiveCategory
                Case optobjCategoryEnum.optobjCatMonetary
                    ' Operating cost goes last, as in the cost report.
                    NumTypes = 4
                    ReDim CostTypes(NumTypes)
                    For i = 1 To NumTypes - 1
                        CostTypes(i) = CType(i, optobjCostTypeEnum)
                    Next
                    CostTypes(NumTypes) = optobjCostTypeEnum.optobjCostTypeOperation
                Case optobjCategoryEnum.optobjCatEngineering
                    NumTypes = 1
                    ReDim CostTypes(NumTypes)
                    CostTypes(NumTypes) = OptimizationData.ObjectiveCostType(1)
            End Select
        Else
            Select Case CostSettings.CostDataType
                Case optobjCategoryEnum.optobjCatMonetary
                    NumTypes = CostSettings.NumCostTypes
                    ReDim CostTypes(NumTypes)
                    For i = 1 To NumTypes
                        CostTypes(i) = CostSettings.CostType(i)
                    Next
                Case optobjCategoryEnum.optobjCatEngineering
                    NumTypes = 1
                    ReDim CostTypes(NumTypes)
                    CostTypes(NumTypes) = CostSettings.CostType(1)
            End Select
        End If

        If NumTypes = 0 Then Exit Sub
        Call CalcAllCosts(NumTypes, CostTypes, TotalCost, True, True, False)
    End Sub
End Module
