' Builds the cost report export as a dictionary of parameters, one per displayed cost column and
' object kind, each holding formatted values keyed by object number. It first settles the report's
' cost units and maps every displayed column ID to a cost type. It then walks pipes and junctions
' in display-row order, and for each object computes, converts and formats the value for every
' column. Progress and failures go to the caller's export log. Any exception discards the partial
' result and returns Nothing. The row-to-index arrays are read from 1 up to the pipe and junction
' counts, so they must be 1-based and at least that long.
Option Strict Off
Option Explicit On

Imports CodeBase.CompareTools.Compare_Export
Imports CodeBase.CompareTools.Compare_Export.Model

Partial Module SolveMod

#Region "Cost Report"

    '---------------------------------------------------------------------------
    ' Builds the cost report parameters for all pipe and junction objects.
    '---------------------------------------------------------------------------
    Public Function GetCostReport(ByRef ExportLog As List(Of String), ByRef PipeIndexFromRow() As Integer, ByRef JctIndexFromRow() As Integer) As Dictionary(Of String, CompareTools.Compare_Export.Model.Parameter)
        ExportLog.Add("Starting Cost Report Export.")
        ' Collects every parameter created by addParam below; entries are looked up by uid right
        ' after creation to store per-object values.
        Dim d = New Dictionary(Of String, CompareTools.Compare_Export.Model.Parameter)
        Dim k As Integer

        Try

            ' The stored units are checked first; when they are not recognised, the user report
            ' units are reset and read again, so every column is built with units that exist.
            Dim units = Optimization_Mod.CostSettings.UserCostUnits
            If (Not CommonStrings.UnitsExist(units)) Then
                Optimization_Mod.SetUserCostReportUnits()
                units = Optimization_Mod.CostSettings.UserCostUnits
            End If

            Dim hasAnyObjective As Boolean = IsAutomatedSizingUsedAny()
            Dim costDataType = If(hasAnyObjective, OptimizationData.ObjectiveCategory, CostSettings.CostDataType)
            Dim cost_num As Integer, cost_col_index() As Integer, cost_type() As optobjCostTypeEnum, cost_units() As String
            ' The arrays are sized cost_num + 1 and filled from index 1, matching the 1-based
            ' DisplayOrderCostReport; slot 0 is never read.
            cost_num = OutputData.NumCostReportParamsUsed
            ReDim cost_type(cost_num)
            ReDim cost_units(cost_num)
            ReDim cost_col_index(cost_num)
            For k = 1 To cost_num
                cost_col_index(k) = OutputData.DisplayOrderCostReport(k).ParamID
                cost_units(k) = units
                Dim param = cost_col_index(k)
                ' Column IDs that are not cost values, such as 1 (type) and 2 (name), get cost
                ' type 0. For example, a display order of 1, 2, optcostValueMaterial gives cost
                ' types 0, 0, material.
                Select Case param
                    Case Is = optcostValueMaterial
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeMaterial
                    Case Is = optcostValueInstallation
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeInstallation
                    Case Is = optcostValueMaintenance
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeMaintenance
                    Case Is = optcostValueOperation
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeOperation
                    Case Is = optcostValueFlowVolume
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeFlowVolume
                    Case Is = optcostValueInnerSurface
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypeInnerSurface
                    Case Is = optcostValuePipeWeight
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypePipeWeight
                    Case Is = optcostValuePipeFluidWeight
                        cost_type(k) = optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                    Case Else
                        cost_type(k) = 0
                End Select
            Next

            ' Binds the result dictionary and current problem ID so each call only passes the
            ' column-specific pieces. It is called once per object per column, so the same uid is
            ' passed many times.
            Dim addParam = Sub(uid As String, col_num As Integer, header As String, vType As String, show_in_browser As Boolean, costUnits As String)
                               CompareTools.Compare_Export.CompareExport.CreateParameter(d, CurrentProblemId, uid, col_num, header, vType, show_in_browser, costUnits)
                           End Sub
            ' Looks up the column header text by column ID.
            Dim headerFunc = Function(item As Integer) CostReportColumnHeaders(item)

            'Pipe objects
            For k = 1 To MaxPipeIndex
                ' The row map turns a display row into an internal pipe index, so output follows
                ' display order. Values are keyed by the pipe's Number, not by this index.
                Dim CurrentPipeIndex As Integer = PipeIndexFromRow(k)
                Dim CurrentPipeNum As Integer = PipeObj(CurrentPipeIndex).Number

                For cind = 1 To cost_num
                    Dim pipe_value As Double = 0.0
                    Dim pipe_value_str = ""
                    Dim value_type As String = "Double"

                    ' Columns 1 and 2 produce text; the money columns produce doubles scaled by
                    ' the currency factor for the column's units before formatting.
                    Select Case cost_col_index(cind)
                        Case 1                                  'Object Type
                            pipe_value_str = "Pipe"
                            value_type = "String"
                        Case 2                                  'Object Name
                            pipe_value_str = PipeObj(CurrentPipeIndex).Name
                            value_type = "String"

                        Case Is = optcostValueMaterial                'Pipe Material Cost
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Convert_From_USDollars(cost_units(cind)) * pipe_value
                            ' The text uses the report's unit style and decimal count setting; the
                            ' same formatting is repeated for every numeric column below.
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueInstallation           'Pipe Installation Cost
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Convert_From_USDollars(cost_units(cind)) * pipe_value
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueMaintenance            ' Maintenance Cost
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Convert_From_USDollars(cost_units(cind)) * pipe_value
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueOperation              ' Annual Operation Cost
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Convert_From_USDollars(cost_units(cind)) * pipe_value
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        ' Flow volume, inner surface and the two weight columns are not money, so
                        ' they are converted with ConvertEngCostValue using the column's cost type
                        ' rather than with the currency factor.
                        Case Is = optcostValueFlowVolume
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Optimization_Mod.ConvertEngCostValue(cost_type(cind), pipe_value, cost_units(cind))
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueInnerSurface
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Optimization_Mod.ConvertEngCostValue(cost_type(cind), pipe_value, cost_units(cind))
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValuePipeWeight
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Optimization_Mod.ConvertEngCostValue(cost_type(cind), pipe_value, cost_units(cind))
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValuePipeFluidWeight
                            pipe_value = GetObjCostValue(0, objtypesEnum.objtypePipe, CurrentPipeIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            pipe_value = Optimization_Mod.ConvertEngCostValue(cost_type(cind), pipe_value, cost_units(cind))
                            pipe_value_str = CommonStrings.FormatCostValue(pipe_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Else
                            ' Any other column ID skips the rest of this iteration, so no pipe
                            ' parameter is created for it.
                            Continue For

                    End Select

                    'Send data to browser
                    Dim uid = "cost_pipe_" & cost_col_index(cind).ToString()
                    ' The uid joins a prefix and the column ID; for example, column 2 becomes
                    ' "cost_pipe_2". Pipes and junctions therefore get separate parameters for the
                    ' same column. The units passed are the report-level units, which equal every
                    ' cost_units entry set above.
                    addParam(uid, cost_col_index(cind), headerFunc(cost_col_index(cind)), value_type, True, units)

                    ' An empty value leaves no entry for this pipe, but the parameter still
                    ' exists. A pipe numbered 12 is stored under the key "12".
                    If Not String.IsNullOrEmpty(pipe_value_str) Then
                        d(uid).Data(CStr(CurrentPipeNum)) = pipe_value_str
                    End If
                Next
            Next

            'Junction objects
            For k = 1 To MaxJctIndex
                ' Junctions follow the same row-to-index mapping and are keyed by their Number.
                Dim CurrentJctIndex As Integer = JctIndexFromRow(k)
                Dim CurrentJctNum As Integer = JctObj(CurrentJctIndex).Number

                For cind = 1 To cost_num

                    Dim jct_value As Double = 0.0
                    Dim jct_value_str = ""
                    Dim value_type As String = "Double"

                    ' Only the name, type and four money columns are handled for junctions. The
                    ' engineering columns fall to Case Else, so no junction parameters exist for
                    ' them.
                    Select Case cost_col_index(cind)
                        Case 1                                  ' Junction Type
                            ' The junction type text is found from JctType through ComponentData,
                            ' then translated by LanguageObj in the junction-type group.
                            jct_value_str = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JctObj(CurrentJctIndex).JctType), "", "", "", "", "", "")
                            value_type = "String"
                        Case 2                                  ' Junction Name
                            jct_value_str = JctObj(CurrentJctIndex).Name
                            value_type = "String"
                        Case Is = optcostValueMaterial
                            ' Junction costs use the junction object type as the second argument
                            ' and the junction index in place of a pipe index; conversion and
                            ' formatting match the pipe branch.
                            jct_value = GetObjCostValue(0, objtypesEnum.objtypeJct, CurrentJctIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            jct_value = Convert_From_USDollars(cost_units(cind)) * jct_value
                            jct_value_str = CommonStrings.FormatCostValue(jct_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueInstallation
                            jct_value = GetObjCostValue(0, objtypesEnum.objtypeJct, CurrentJctIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            jct_value = Convert_From_USDollars(cost_units(cind)) * jct_value
                            jct_value_str = CommonStrings.FormatCostValue(jct_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueMaintenance            ' Maintenance Cost
                            jct_value = GetObjCostValue(0, objtypesEnum.objtypeJct, CurrentJctIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            jct_value = Convert_From_USDollars(cost_units(cind)) * jct_value
                            jct_value_str = CommonStrings.FormatCostValue(jct_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Is = optcostValueOperation              ' Annual Operation Cost
                            jct_value = GetObjCostValue(0, objtypesEnum.objtypeJct, CurrentJctIndex, cost_type(cind), objtypesEnum.objtypePipe)
                            jct_value = Convert_From_USDollars(cost_units(cind)) * jct_value
                            jct_value_str = CommonStrings.FormatCostValue(jct_value, OutputData.UnitStyle, -1, CommonStrings.BuildFormatString(OutputData.ItemsNumDecimal))

                        Case Else
                            ' As for pipes, any column not listed creates no junction parameter.
                            Continue For

                    End Select

                    'Send data to browser
                    Dim uid = "cost_jct_" & cost_col_index(cind).ToString()
                    addParam(uid, cost_col_index(cind), headerFunc(cost_col_index(cind)), value_type, True, units)
                    Dim jctValue As String = jct_value_str
                    ' An empty string, such as from an unnamed junction in the name column, stores
                    ' nothing for this junction.
                    If Not String.IsNullOrEmpty(jctValue) Then
                        d(uid).Data(CStr(CurrentJctNum)) = jctValue
                    End If
                Next
            Next
            ExportLog.Add("Cost Report Export complete.")
            ' The same dictionary is returned after both passes, with pipe and junction parameters
            ' side by side.
            Return d
        Catch ex As Exception
            ' On any failure the message and then the stack trace are appended to the log. Callers
            ' must handle a Nothing result, since everything gathered so far is dropped.
            ExportLog.Add("Cost Report Export Failed: " & ex.Message)
            ExportLog.Add(ex.StackTrace)
            Return Nothing
        End Try
    End Function


#End Region

End Module
