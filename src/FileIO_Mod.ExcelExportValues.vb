' Supplies values for a spreadsheet export, plus two file-system helpers. GetSortedTagIndexList
' maps each listed object's Number (its tag) to its array index. The numeric getters turn a local
' output-table type into the global transient-file object type, resolve the tag to an index in the
' chosen open transient file, and read either one value or a whole time series. When a lookup
' fails they fall back to a not-available flag or a negative count, while text values come from
' the SolveMod input and summary routines or the cost-report parameter list. Option Compare Text
' makes every string comparison here, including the Select Case on control names,
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports System.IO
Imports System.IO.Compression

Partial Module FileIO_Mod


    ''' <summary>
    ''' Returns one numeric value for one object at one time step, read from the transient file slot
    ''' TransFileIndex. The Select Case below only picks the global object type; sources it does not
    ''' list leave GlobalTableObjectType at the enum's default. Cost-report and additional-loss
    ''' sources bypass the file lookup and return directly. When the file is closed or the tag does
    ''' not resolve, the result is the special not-available value from
    ''' Common_Mod.GetSpecialOutputFlags(6, False).
    ''' </summary>
    Friend Function GetSingleExcelExportValue(ByVal TransFileIndex As Integer, ByVal LocalTableSource As ComponentData.objtypesEnum, ByVal ObjTag As Integer, ByVal ObjIndex As Integer, ByVal OutType As Integer, ByVal TimeStep As Integer) As Single

        ' Only meaningful for the sources mapped below; objtypeAddLoss is not mapped, because its
        ' branch never reads this variable.
        Dim GlobalTableObjectType As GlobalDeclarations.TransObjTypeEnum

        'First translate the Visual Studio Comp Analysis Object Types to their Global Table counterparts
        Select Case LocalTableSource
            Case ComponentData.objtypesEnum.objtypePipe
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe

            Case ComponentData.objtypesEnum.objtypeJct
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct

            Case ComponentData.objtypesEnum.objtypePumpSummary
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePump

            Case ComponentData.objtypesEnum.objtypeValveSummary
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeValve

            Case ComponentData.objtypesEnum.objtypeHexSummary
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeHex

            Case ComponentData.objtypesEnum.objtypeTankSummary
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeTank

            Case ComponentData.objtypesEnum.objtypeSlurryOutput
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeSlurry

            Case ComponentData.objtypesEnum.objtypeGSCVariable
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeVariable

            Case ComponentData.objtypesEnum.objtypeGSCGoal
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeGoal

            Case ComponentData.objtypesEnum.objtypeSizingSizingTable
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeOptPipe
            Case ComponentData.objtypesEnum.objtypeCostReportPipes
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePipeCostReport
            Case ComponentData.objtypesEnum.objtypeCostReportJcts
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeJctCostReport

        End Select

        ' A positive value means the object was found in the transient file; zero routes to the
        ' not-available result at the end.
        Dim ObjIndexTransient As Integer
        Dim ReturnVal As Single
        ' Every branch, including the cost-report ones that do not read the file, runs only when
        ' this transient file is open; otherwise the result is the not-available flag.
        If ExcelExportTransFile(TransFileIndex).FileIsOpen Then
            If (LocalTableSource = ComponentData.objtypesEnum.objtypeGSCVariable) Then
                'For a GSC variable, the ObjectTag gets passed as the ObjIndex
                ObjIndexTransient = ObjIndex
                ' OutType is ByVal, so forcing it to 1 affects only the lookup below, not the
                ' caller.
                OutType = 1 'Variables have only one output
            ElseIf (LocalTableSource = ComponentData.objtypesEnum.objtypeGSCGoal) Then
                'For a GSC goal, the ObjectTag gets passed as the ObjIndex
                ObjIndexTransient = ObjIndex
                OutType = 1 'Variables have only one output
            ElseIf (LocalTableSource = ComponentData.objtypesEnum.objtypeCostReportPipes) Then
                'In this case, we need to override the normal look-up procedure
                ObjIndexTransient = 0
                ' Cost values come from SolveMod rather than the transient file. ObjIndex goes in
                ' as the pipe's array index and ObjTag is not used. ObjIndexTransient is passed as
                ' 0.
                ReturnVal = SolveMod.GetObjCostValue(ObjIndexTransient, ComponentData.objtypesEnum.objtypePipe, ObjIndex, OutType, ComponentData.objtypesEnum.objtypePipe)
                Return ReturnVal
            ElseIf (LocalTableSource = ComponentData.objtypesEnum.objtypeCostReportJcts) Then
                'In this case, we need to override the normal look-up procedure
                ObjIndexTransient = 0
                ' Same as the pipe cost branch, but keyed on a junction index with junction type
                ' in both type arguments.
                ReturnVal = SolveMod.GetObjCostValue(ObjIndexTransient, ComponentData.objtypesEnum.objtypeJct, ObjIndex, OutType, ComponentData.objtypesEnum.objtypeJct)
                Return ReturnVal
            ElseIf (LocalTableSource = ComponentData.objtypesEnum.objtypeAddLoss) Then
                'In this case, we need to override the normal look-up procedure
                ObjIndexTransient = 0
                ' Additional losses are pipe-based, so the object type is Pipe while the last
                ' argument carries objtypeAddLoss to select the loss cost rather than the pipe
                ' cost.
                ReturnVal = SolveMod.GetObjCostValue(ObjIndexTransient, ComponentData.objtypesEnum.objtypePipe, ObjIndex, OutType, ComponentData.objtypesEnum.objtypeAddLoss)
                Return ReturnVal
            Else
                'Get the ObjIndexTransient for the desired object
                ObjIndexTransient = ExcelExportTransFile(TransFileIndex).GetObjIndexFromTag(GlobalTableObjectType, ObjTag, ObjIndex)
            End If

        Else
            ' A closed file is treated exactly like a missing object.
            ObjIndexTransient = 0
        End If

        ' The read passes time step TimeStep, "None" for units and True, with zero for the
        ' remaining numeric arguments.
        If ObjIndexTransient > 0 Then

            'Get the ReturnVal
            ReturnVal = ExcelExportTransFile(TransFileIndex).GetSingleValue(GlobalTableObjectType, ObjIndexTransient, OutType, 0, TimeStep, "None", True, 0)

        Else
            'Assign the NA single value
            ReturnVal = Common_Mod.GetSpecialOutputFlags(6, False)
        End If

        ' Either the stored value or the not-available flag; callers must test for that flag
        ' before using the number.
        Return ReturnVal

    End Function

    ''' <summary>
    ''' Fills RangeValues with a time series for one object. DataCount reports the outcome: -1 when
    ''' LocalTableSource is not one of the seven transient tables, -2 when the file is closed or the
    ''' tag is not found, otherwise the step count. Only the transient variants of each object type
    ''' are accepted here, unlike the summary variants used by GetSingleExcelExportValue.
    ''' </summary>
    Friend Sub GetRangeExcelExportValues(ByVal TransFileIndex As Integer, ByVal LocalTableSource As ComponentData.objtypesEnum, ByVal ObjTag As Integer, ByVal ObjIndex As Integer, ByVal OutType As Integer, ByRef RangeValues() As Single, ByRef DataCount As Integer, ByVal LocalUnits As String, ByVal ReturnInBaseUnits As Boolean, ByVal AllTime As Boolean)

        ' Mapped from the transient table variants only; any other source exits early through Case
        ' Else.
        Dim GlobalTableObjectType As GlobalDeclarations.TransObjTypeEnum

        'First translate the Visual Studio Comp Analysis Object Types to their Global Table counterparts
        Select Case LocalTableSource
            Case ComponentData.objtypesEnum.objtypePipeTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe

            Case ComponentData.objtypesEnum.objtypeJctTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeJct

            Case ComponentData.objtypesEnum.objtypePumpTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypePump

            Case ComponentData.objtypesEnum.objtypeValveTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeValve

            Case ComponentData.objtypesEnum.objtypeHexTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeHex

            Case ComponentData.objtypesEnum.objtypeTankTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeTank

            Case ComponentData.objtypesEnum.objtypeSlurryTransient
                GlobalTableObjectType = GlobalDeclarations.TransObjTypeEnum.TransObjTypeSlurry

            ' Unsupported sources return at once with RangeValues untouched.
            Case Else
                DataCount = -1
                Exit Sub
        End Select

        ' Found by the same tag lookup as the single-value path; zero or less means not found.
        Dim ObjIndexTransient As Integer
        If ExcelExportTransFile(TransFileIndex).FileIsOpen Then
            'Get the ObjIndexTransient for the desired object
            ObjIndexTransient = ExcelExportTransFile(TransFileIndex).GetObjIndexFromTag(GlobalTableObjectType, ObjTag, ObjIndex)
        Else
            ObjIndexTransient = 0
        End If

        ' Only a resolved object reaches GetRangeValues.
        If ObjIndexTransient > 0 Then

            'Setup for analysis time range
            Dim MinTimeStepNumber As Integer
            ' MaxTime -1 and step numbers of -1 are the values passed when AllTime is False;
            ' NumTimeSteps then stays at its default of 0.
            Dim MinTime As Single
            Dim MaxTimeStepNumber As Integer
            Dim MaxTime As Single
            MinTime = 0
            MaxTime = -1
            MinTimeStepNumber = -1
            MaxTimeStepNumber = -1
            Dim NumTimeSteps As Integer
            ' For the whole run, steps are numbered 0 to TotalTimeSteps inclusive. For example,
            ' 100 total steps gives NumTimeSteps 101, MinTimeStepNumber 0 and MaxTimeStepNumber
            ' 100.
            If AllTime Then
                ' The extra 1 counts step 0, so the array holds TotalTimeSteps + 1 values.
                NumTimeSteps = ComponentData.TransientControl.TotalTimeSteps + 1    'add 1 since first time step is 0
                MinTimeStepNumber = 0
                MaxTimeStepNumber = ComponentData.TransientControl.TotalTimeSteps
                MinTime = 0
                MaxTime = -1
            End If

            'Get the RangeValues
            ExcelExportTransFile(TransFileIndex).GetRangeValues(GlobalTableObjectType, ObjIndexTransient, OutType, NumTimeSteps, RangeValues, MinTime, MaxTime, MinTimeStepNumber, MaxTimeStepNumber, LocalUnits, ReturnInBaseUnits, False, Nothing)
            ' DataCount takes NumTimeSteps as it stands after the call to GetRangeValues.
            DataCount = NumTimeSteps
        Else
            ' -2 separates a missing object or closed file from the -1 returned for an unsupported
            ' table.
            DataCount = -2
        End If

    End Sub

    ''' <summary>
    ''' Returns an input or summary field as text instead of a number. Two calling patterns are
    ''' used. Pipe and junction helpers fill an array sized to the maximum object index, and the
    ''' entry at ObjIndex is read back. Summary and sizing helpers take a one-item index list in
    ''' slot 1 (slot 0 unused) and write their text to InputText(1). Cases not handled fall through
    ''' and return Nothing, the String default.
    ''' </summary>
    Friend Function GetStringExcelExportValue(ByVal LocalTableSource As ComponentData.objtypesEnum, ByVal ObjTag As Integer, ByVal ObjIndex As Integer, ByVal OutType As Integer, Optional ByVal TimeStep As Integer = -1) As String
        Dim InputText() As String
        Select Case LocalTableSource

            ' Steady pipe input; the trailing -1 is the time step, compared with the TimeStep
            ' passed in the transient pipe case.
            Case ComponentData.objtypesEnum.objtypePipe
                'PIPE INPUT
                ReDim InputText(GlobalDeclarations.MaxPipeIndex)
                Dim NumPipesTemp As Integer
                NumPipesTemp = -1
                ' NumPipesTemp is set to -1 before being handed over; only InputText(ObjIndex) is
                ' read afterwards.
                SolveMod.GetPipeInputVars(InputText, OutType, ObjIndex, NumPipesTemp, -1)
                GetStringExcelExportValue = InputText(ObjIndex)

            Case ComponentData.objtypesEnum.objtypePipeHTOutput
                ReDim InputText(GlobalDeclarations.MaxPipeIndex)
                ' Heat-transfer pipe input uses the same full-size array, indexed by ObjIndex.
                SolveMod.GetPipeHTInputVars(InputText, OutType, ObjIndex)
                GetStringExcelExportValue = InputText(ObjIndex)

            Case ComponentData.objtypesEnum.objtypeJct
                'JUNCTION INPUT
                ReDim InputText(GlobalDeclarations.MaxJctIndex)
                ' Steady junction input, with -1 as the time step just as in the pipe case.
                SolveMod.GetJctInputVars(InputText, OutType, ObjIndex, -1, 0)
                GetStringExcelExportValue = InputText(ObjIndex)

            Case ComponentData.objtypesEnum.objtypePumpSummary
                ' Arrays here are 0..1, and the helpers use only index 1 with a count of 1.
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                ' The pump helper takes the enum type. The value is copied back to OutType
                ' afterwards, but OutType is ByVal, so the caller never sees it.
                Dim OutputTypeTemp As GlobalDeclarations.pumpsumOutputEnum = OutType
                SolveMod.GetPumpSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutputTypeTemp, 1)
                OutType = OutputTypeTemp
                GetStringExcelExportValue = InputText(1)
            Case ComponentData.objtypesEnum.objtypeValveSummary
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                ' Valve summaries accept a time step argument; -1 is passed here for the steady
                ' summary.
                Dim TimeStepIgnored As Integer = -1
                SolveMod.GetValveSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1, TimeStepIgnored, 0)
                GetStringExcelExportValue = InputText(1)
            Case ComponentData.objtypesEnum.objtypeHexSummary
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                SolveMod.GetHexSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1)
                GetStringExcelExportValue = InputText(1)
            Case ComponentData.objtypesEnum.objtypeTankSummary
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                SolveMod.GetTankSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1)
                GetStringExcelExportValue = InputText(1)
            ' The transient cases reuse the steady helpers but pass TimeStep through where the
            ' helper accepts one. Pump, hex and tank summaries take no time step, so their
            ' transient cases return the same text as the summary cases.
            Case ComponentData.objtypesEnum.objtypePipeTransient
                'PIPE INPUT
                ReDim InputText(GlobalDeclarations.MaxPipeIndex)
                Dim NumPipesTemp As Integer
                NumPipesTemp = -1

                ' The same as the steady pipe case except that TimeStep is passed in place of -1.
                SolveMod.GetPipeInputVars(InputText, OutType, ObjIndex, NumPipesTemp, TimeStep)
                GetStringExcelExportValue = InputText(ObjIndex)

            Case ComponentData.objtypesEnum.objtypeJctTransient
                'JUNCTION INPUT
                ReDim InputText(GlobalDeclarations.MaxJctIndex)
                ' Junction input at the requested TimeStep.
                SolveMod.GetJctInputVars(InputText, OutType, ObjIndex, TimeStep, 0)

                GetStringExcelExportValue = InputText(ObjIndex)

            Case ComponentData.objtypesEnum.objtypePumpTransient
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                Dim OutputTypeTemp As GlobalDeclarations.pumpsumOutputEnum = OutType
                SolveMod.GetPumpSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutputTypeTemp, 1)
                OutType = OutputTypeTemp
                GetStringExcelExportValue = InputText(1)

            Case ComponentData.objtypesEnum.objtypeValveTransient
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                ' The valve is the only summary helper given the caller's TimeStep.
                SolveMod.GetValveSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1, TimeStep, 0)

                GetStringExcelExportValue = InputText(1)

            Case ComponentData.objtypesEnum.objtypeHexTransient

                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                SolveMod.GetHexSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1)

                GetStringExcelExportValue = InputText(1)

            Case ComponentData.objtypesEnum.objtypeTankTransient

                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                SolveMod.GetTankSumTextOnlyVars(NumObjs, ObjIndexList, InputText, OutType, 1)

                GetStringExcelExportValue = InputText(1)

            Case ComponentData.objtypesEnum.objtypeSizingSizingTable  'Optimization Sizing Table
                Dim ObjIndexList(1) As Integer
                ObjIndexList(1) = ObjIndex 'can re-dim this if needed in the future
                ReDim InputText(1)
                Dim NumObjs As Integer = 1 'only one item requested each time.
                ' Optimization sizing rows use the same one-item list convention as the summary
                ' tables.
                SolveMod.GetPipeOptInputVars(NumObjs, ObjIndexList, InputText, OutType, 1, False)
                GetStringExcelExportValue = InputText(1)

            Case ComponentData.objtypesEnum.objtypeCostReportPipes
                Dim CtrlList() As OutputParameter
                CtrlList = ComponentData.CostReportOutputParams
                Dim OutParamPipe As OutputParameter
                Dim DynControlNamePipe As String
                Dim OutTextPipe As String
                ' Finds the first non-null cost-report parameter whose ID equals OutType. Only the
                ' "Object Type" and "Object Name" controls produce text; any other control, or no
                ' match at all, leaves OutTextPipe as Nothing.
                For Each Ctrl As OutputParameter In CtrlList
                    If Not Ctrl Is Nothing AndAlso Ctrl.ID = OutType Then        'need to skip any null entries

                        OutParamPipe = Ctrl
                        DynControlNamePipe = OutParamPipe.OutputCtrlName
                        Select Case DynControlNamePipe
                            Case "Object Type"
                                ' The type column is the translated general word for a pipe, not
                                ' data from the pipe itself.
                                OutTextPipe = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
                            Case "Object Name"
                                ' ObjIndex is a direct index into PipeObj here, not a tag.
                                OutTextPipe = PipeObj(ObjIndex).Name
                        End Select

                        Exit For
                    End If

                Next

                ' Returns Nothing when no parameter matches OutType.
                Return OutTextPipe

            Case ComponentData.objtypesEnum.objtypeAddLoss
                Dim CtrList() As OutputParameter
                CtrList = ComponentData.CostReportOutputParams
                Dim AddLossOutputParam As OutputParameter
                Dim AddLossName As String
                Dim AddLossText As String

                ' Same first-match search over the cost-report parameters as the pipe branch.
                For Each ctl As OutputParameter In CtrList
                    If Not ctl Is Nothing AndAlso ctl.ID = OutType Then
                        AddLossOutputParam = ctl
                        AddLossName = AddLossOutputParam.OutputCtrlName
                        Select Case AddLossName
                            Case "Object Type"
                                ' Additional losses are labelled with the translated "Fitting"
                                ' text from the cost-information group, while the name column
                                ' still reads the pipe at ObjIndex.
                                AddLossText = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupCOST_INFO, "Fitting", "", "", "", "", "", "")
                            Case "Object Name"
                                AddLossText = PipeObj(ObjIndex).Name
                        End Select
                        Exit For
                    End If
                Next
                Return AddLossText

            Case ComponentData.objtypesEnum.objtypeCostReportJcts
                ' Returns from inside the loop on the first match; if none matches, execution
                ' falls to the end and the function returns Nothing.
                For Each Ctrl As OutputParameter In ComponentData.CostReportOutputParams
                    If Not Ctrl Is Nothing AndAlso Ctrl.ID = OutType Then        'need to skip any null entries
                        Dim OutParamJct As OutputParameter = Ctrl
                        Dim DynControlNameJct As String = OutParamJct.OutputCtrlName
                        Dim OutText As String
                        Select Case DynControlNameJct
                            Case "Object Type"
                                ' JctType indexes the JunctionTypeText table, and that text is
                                ' then translated through the junction-type language group.
                                OutText = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JctObj(ObjIndex).JctType), "", "", "", "", "", "")
                            Case "Object Name"
                                OutText = JctObj(ObjIndex).Name
                        End Select

                        Return OutText
                    End If

                Next

            ' These source types produce no text, so the function returns Nothing.
            Case ComponentData.objtypesEnum.objtypeGroup
            Case ComponentData.objtypesEnum.objtypeAnnotation
            Case ComponentData.objtypesEnum.objtypeCostReport
            Case ComponentData.objtypesEnum.objtypeSlurryOutput
        End Select
    End Function

    ''' <summary>
    ''' Builds an ascending map from object Number (tag) to array index for the objects a given
    ''' output table lists. SortedList.Add throws ArgumentException on a duplicate key, so Numbers
    ''' must be unique within each filtered set. Source types with no branch, or with an empty
    ''' branch, return an empty list.
    ''' </summary>
    Friend Function GetSortedTagIndexList(ByVal SourceObjectType As ComponentData.objtypesEnum) As SortedList(Of Integer, Integer)
        Dim ObjIndex As Integer
        Dim TagIndexList As New SortedList(Of Integer, Integer)
        Select Case SourceObjectType
            ' Every pipe-based table, steady, heat-transfer, slurry or transient, lists the same
            ' pipes: those with ShowInOutput set.
            Case ComponentData.objtypesEnum.objtypePipe, ComponentData.objtypesEnum.objtypePipeInternal, ComponentData.objtypesEnum.objtypeSlurryOutput, ComponentData.objtypesEnum.objtypePipeHTOutput, ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypeSlurryTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                For ObjIndex = 1 To MaxPipeIndex
                    If PipeObj(ObjIndex).ShowInOutput Then
                        TagIndexList.Add(PipeObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex

            ' Junction tables list every shown junction of any type.
            Case ComponentData.objtypesEnum.objtypeJct, ComponentData.objtypesEnum.objtypeJctTransient
                For ObjIndex = 1 To MaxJctIndex
                    If JctObj(ObjIndex).ShowInOutput Then
                        TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex

            Case ComponentData.objtypesEnum.objtypePumpSummary, ComponentData.objtypesEnum.objtypePumpTransient
                For ObjIndex = 1 To MaxJctIndex
                    ' The And here does not short-circuit, so both tests are evaluated; a pump is
                    ' listed only if it is also shown.
                    If CBool(JctObj(ObjIndex).JctType = CrmDataType.jctPump) And JctObj(ObjIndex).ShowInOutput Then
                        TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeValveSummary, ComponentData.objtypesEnum.objtypeValveTransient
                For ObjIndex = 1 To MaxJctIndex
                    Select Case JctObj(ObjIndex).JctType
                        ' Only the five control-valve junction types reach the ShowInOutput test.
                        Case CrmDataType.jctCtlValveLiq, CrmDataType.jctControlValveGas, CrmDataType.jctControlValveTwoPhase, CrmDataType.jctControlValveFullFlareTitan, CrmDataType.jctControlValveHoneywell
                            'only junctions of these types are listed
                        Case Else
                            ' Any other junction type skips to the next index.
                            Continue For
                    End Select
                    If JctObj(ObjIndex).ShowInOutput Then
                        TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeHexSummary, ComponentData.objtypesEnum.objtypeHexTransient
                For ObjIndex = 1 To MaxJctIndex
                    ' Only shown heat-exchanger junctions are listed.
                    If CBool(JctObj(ObjIndex).JctType = CrmDataType.jctHeatXgr) And JctObj(ObjIndex).ShowInOutput Then
                        TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeTankSummary, ComponentData.objtypesEnum.objtypeTankTransient
                For ObjIndex = 1 To MaxJctIndex
                    ' Only shown tank junctions are listed.
                    If CBool(JctObj(ObjIndex).JctType = CrmDataType.jctTank) And (JctObj(ObjIndex).ShowInOutput) Then
                        TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeSizingSizingTable    'Sizing
                For ObjIndex = 1 To MaxPipeIndex
                    ' Only shown pipes with OptimizeFlag set appear in the sizing table.
                    If PipeObj(ObjIndex).ShowInOutput And CBool(PipeObj(ObjIndex).OptimizeFlag) Then
                        TagIndexList.Add(PipeObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq    'Sizing
                For ObjIndex = 1 To MaxPipeIndex
                    ' A pipe appears when it is shown and has at least one constraint.
                    If PipeObj(ObjIndex).ShowInOutput And CBool(PipeObj(ObjIndex).NumConstraints > 0) Then
                        TagIndexList.Add(PipeObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex

            ' Pumps and liquid control valves are excluded because they have their own
            ' design-requirement tables below. None of the three junction design-requirement lists
            ' test ShowInOutput.
            Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq    'Sizing
                For ObjIndex = 1 To MaxJctIndex
                    Select Case JctObj(ObjIndex).JctType
                        Case CrmDataType.jctPump, CrmDataType.jctCtlValveLiq
                        Case Else
                            ' Both tests are needed: the junction type must support constraints,
                            ' and it must have at least one.
                            If JctObj(ObjIndex).SpecificJunctionType.JctHasConstraints AndAlso (JctObj(ObjIndex).SpecificJunctionType.NumConstraints > 0) Then
                                TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                            End If
                    End Select
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq    'Sizing
                For ObjIndex = 1 To MaxJctIndex
                    Select Case JctObj(ObjIndex).JctType
                        Case CrmDataType.jctPump
                            ' Only pumps that support constraints and have at least one are
                            ' listed.
                            If JctObj(ObjIndex).SpecificJunctionType.JctHasConstraints AndAlso (JctObj(ObjIndex).SpecificJunctionType.NumConstraints > 0) Then
                                TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                            End If
                        Case Else
                            'Do nothing
                    End Select
                Next ObjIndex
            Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq    'Sizing
                For ObjIndex = 1 To MaxJctIndex
                    Select Case JctObj(ObjIndex).JctType
                        Case CrmDataType.jctCtlValveLiq
                            ' Only liquid control valves are covered; the other control-valve
                            ' types never appear in this table.
                            If JctObj(ObjIndex).SpecificJunctionType.JctHasConstraints AndAlso (JctObj(ObjIndex).SpecificJunctionType.NumConstraints > 0) Then
                                TagIndexList.Add(JctObj(ObjIndex).Number, ObjIndex)
                            End If
                        Case Else
                            'Do nothing
                    End Select
                Next ObjIndex
                'Cost Report
            Case ComponentData.objtypesEnum.objtypeCostReportPipes      'Cost Report
                ' The pipe cost report lists every pipe, including those with ShowInOutput
                ' cleared.
                For ObjIndex = 1 To MaxPipeIndex
                    TagIndexList.Add(PipeObj(ObjIndex).Number, ObjIndex)
                Next ObjIndex
                'Cost Report
            Case ComponentData.objtypesEnum.objtypeCostReportJcts      'Cost Report
                ' The junction cost report lists every junction, including hidden ones.
                Dim numJct As Integer = MaxJctIndex
                For JctIndex As Integer = 1 To numJct
                    Dim typeIndex = 0
                    Dim IndexArray(29) As String
                    Dim typeValue(29) As Integer
                    Dim Bend = True
                    Dim Flange As Boolean = True
                    Dim Heater As Boolean = True
                    FillJctTypeArray(typeIndex, IndexArray, typeValue, Bend, Flange, Heater)
                    ' The key is the junction Number and the value is the loop index JctIndex.
                    TagIndexList.Add(JctObj(JctIndex).Number, JctIndex)
                Next

            Case ComponentData.objtypesEnum.objtypeAddLoss      'False Float (puts additional loss after elbow or a valve)
                For ObjIndex = 1 To MaxPipeIndex
                    ' A nonzero code from AddnlLossExist means the pipe carries an additional loss
                    ' and gets a row in this table.
                    Dim AddLossCode As Integer = AddnlLossExist(ObjIndex)
                    If AddLossCode <> 0 Then
                        TagIndexList.Add(PipeObj(ObjIndex).Number, ObjIndex)
                    End If
                Next ObjIndex
            ' The types from here to the end of the Select add nothing, so they return an empty
            ' list.
            Case ComponentData.objtypesEnum.objtypeGroup

            Case ComponentData.objtypesEnum.objtypeAnnotation

            Case ComponentData.objtypesEnum.objtypeCostReport

            Case ComponentData.objtypesEnum.objtypePipeRangeSet

            Case ComponentData.objtypesEnum.objtypeForceSet

            Case ComponentData.objtypesEnum.objtypeProfileGraph

            Case ComponentData.objtypesEnum.objTypePumpSystemCurveGraph

            Case ComponentData.objtypesEnum.objtypeGSCVariable

            Case ComponentData.objtypesEnum.objtypeGSCGoal

            Case ComponentData.objtypesEnum.objtypeSlurrySystemCurveGraph

            Case ComponentData.objtypesEnum.objtypeForceGraph

            Case ComponentData.objtypesEnum.objtypePFAGraph

            Case ComponentData.objtypesEnum.objtypeXTSTransientGraph

            Case ComponentData.objtypesEnum.objtypeTransientPipeGraph

            Case ComponentData.objtypesEnum.objtypeTransientJctGraph

            Case ComponentData.objtypesEnum.objtypeSizingDatabaseSources

        End Select
        ' The list is keyed and sorted by Number, so iterating it gives rows in ascending tag
        ' order.
        Return TagIndexList
    End Function

    ''' <summary>
    ''' Copies the top-level files of sourceDir into destDir in one of three modes. If the
    ''' destination does not exist, the whole tree is copied. If it exists and forceBulkCopy is
    ''' False, only files missing at the top level are added and nothing is overwritten. If
    ''' forceBulkCopy is True, the top-level destination files are deleted first and then the whole
    ''' tree is copied.
    ''' </summary>
    Friend Sub BulkCopyFilesInDirectory(sourceDir As String, destDir As String, Optional forceBulkCopy As Boolean = False)
        ' A missing source is not treated as an error; the method returns with no message.
        If Directory.Exists(sourceDir) = False Then
            Exit Sub    'exit without warning if the source directory doesn't exist
        End If

        Dim directoryAlreadyExists As Boolean = True
        If Directory.Exists(destDir) = False Then
            ' This call is outside the Try, so a failure creating the destination goes straight to
            ' the caller instead of the message below.
            Directory.CreateDirectory(destDir)
            ' Remembers that the folder is new, which selects the full-directory copy below.
            directoryAlreadyExists = False
        End If

        Try

            'Erase the existing files if forced to
            If forceBulkCopy Then
                ' Directory.GetFiles returns only top-level files; subfolders and their contents
                ' are left in place.
                Dim filesInDestination() As String = Directory.GetFiles(destDir)
                For Each fileToDelete As String In filesInDestination
                    File.Delete(fileToDelete)
                Next
            End If

            ' The additive mode copies top-level files only, so new subfolders in the source are
            ' not carried over.
            If directoryAlreadyExists = True And forceBulkCopy = False Then
                'If the directory exists loop through the files and only copy the files that are missing. This is a safe copy and will not overwrite or delete files that are in the destination.
                Dim filesInSource() As String = Directory.GetFiles(sourceDir)
                Dim fileNameOnly As String
                For Each currentFilename As String In filesInSource
                    fileNameOnly = System.IO.Path.GetFileName(currentFilename)
                    ' Paths are joined with a backslash, so an existing file of the same name is
                    ' skipped and never overwritten.
                    If File.Exists(destDir & "\" & fileNameOnly) = False Then
                        ' CopyFile is used without the overwrite flag, which matches the existence
                        ' check above.
                        Microsoft.VisualBasic.FileIO.FileSystem.CopyFile(sourceDir & "\" & fileNameOnly, destDir & "\" & fileNameOnly)
                    End If
                Next
            Else
                'If the directory does not exist bulk copy the entire directory.
                Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(sourceDir, destDir)
            End If

        Catch ex As Exception

            ' Any error during deletion or copying is reported to the user rather than thrown, and
            ' files already copied or deleted stay that way.
            ShowMessage(ex, Nothing, "Could not copy source files from " & sourceDir & " to " & destDir & ".")
        End Try
    End Sub

    'Load the current path object
    'with user select file path parameters
    '--------------------------------------------
    'Pass Back:         True, if a successful user selection is made
    '--------------------------------------------
    Friend Function BrowseToChempakFolder() As Boolean

        ' PathString is the folder the user picked; VersionFileName is the file that must exist
        ' inside it for the folder to be accepted.
        Dim PathString As String
        Dim VersionFileName As String
        Dim PathNameFound As Boolean = False

        ' One dialog is reused for every pass of the loop.
        Dim ChempakFolderBrowserDialog As New FolderBrowserDialog
        ' Loops until the user cancels or picks a folder that passes all three checks. Every
        ' invalid pick reopens the dialog.
        Do
            With ChempakFolderBrowserDialog
                ' The dialog opens at the location currently stored for this path type.
                .SelectedPath = PathObj(CurrentPathTypeEnum.ChempakFileLoc).CurrentPath
                .Description = "Chempak Data File Location"

                If .ShowDialog() = DialogResult.OK Then
                    PathString = .SelectedPath
                    ' Built from the selected folder name and the release-notes file name on this
                    ' line.
                    VersionFileName = PathString & "\" & "ChempakDataReleaseNotes.txt"

                    ' An empty or non-existent folder reopens the dialog without a message; only a
                    ' missing version file produces a warning first.
                    If PathString.Length = 0 Then
                        PathNameFound = False
                    ElseIf Directory.Exists(PathString) = False Then
                        PathNameFound = False
                    ElseIf System.IO.File.Exists(VersionFileName) = False Then
                        Dim MESSAGE As New System.Text.StringBuilder
                        MESSAGE.AppendLine("Could not find the Chempak version file where the Chempak data files are located.")
                        MESSAGE.AppendLine()
                        MESSAGE.AppendLine("Please seelct the folder where the Chempak data files are located.")
                        ShowMessage(MESSAGE,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Warning,
                                    Nothing,
                                    HelpSource.HelpEnum.None,
                                    MessageBoxDefaultButton.Button1,
                                    Nothing)
                        PathNameFound = False
                    Else
                        'Good, PathString is a legal path to a Chempak data file!
                        PathNameFound = True
                    End If        'Check on legal PathString

                    ' On success the path is stored, FindPathToFile is run against the
                    ' current-path entry, and the result of UpdateControlAFT becomes the function
                    ' result.
                    If PathNameFound Then
                        PathObj(CurrentPathTypeEnum.ChempakFileLoc).FullPathString = PathString
                        'Make the current path all the files fully qualified path)
                        Dim statusCheck As Integer = PathObj(CurrentPathTypeEnum.ChempakFileLoc).FindPathToFile(CurrentPathTypeEnum.CurrentPath, False)

                        'Make sure the file object has the path
                        'to load the new current folder settings
                        Return UpdateControlAFT(CurrentPathTypeEnum.ChempakFileLoc)
                    End If
                Else
                    ' Cancel also ends the loop, but it skips the success branch, so the function
                    ' returns False.
                    PathNameFound = True     'User hit cancel so break-out of loop
                End If        'Check on result from ChempakFolderBrowserDialog OK
            End With        'using the FolderBrowserDialog as the source object
        Loop Until PathNameFound

        ' Reached only after cancel, because a valid selection has already returned.
        Return False
    End Function

    Partial Friend Class XMLStringWriter
        ''' <summary>
        ''' A private stack of strings declared without New, so it is Nothing until it is assigned.
        ''' </summary>
        Dim UnclosedElements As Stack(Of String)

    End Class

End Module
