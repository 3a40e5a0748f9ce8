' Builds the label strings shown beside a single junction or pipe, one string per selected
' parameter combination, and appends each to DisplayTextInfo.DisplayTexts. Each combination goes
' to one of two paths. Design-requirement groups are passed to
' GetSelectedDesignRequirementValueForSingleObject. Every other group is filtered by object type,
' analysis type and ShowOutputTypeParams, then its value is fetched through a SolveMod routine
' into an array indexed by object, formatted, and prefixed with a group/ID/units key. When
' FromGenerateAll is True, the layer-wide arrays are reused as work buffers rather than fresh
' ones. An exception in one combination drops only that combination's entry.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports C1.C1Report
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports System.Math
Imports Numerics = System.Numerics
Imports System.Runtime.InteropServices

Partial Friend Module Graphics

#Region "Global declarations"

#End Region

    ''' <summary>
    ''' Junction variant: ParameterCombinations is read in order, so DisplayTexts gains entries in
    ''' that order. TimeStep is used only for transient groups, or for every group under XTS
    ''' transient analysis.
    ''' </summary>
    Private Sub GenerateAllSelectedDisplayTextForSingleJct(ParameterCombinations As List(Of Workspace_Layers_Module.ParameterCombination), DisplayTextInfo As Workspace_Layers_Module.ObjectDisplayText, ByRef TimeStep As Integer, Optional CallFromRun As Boolean = True, Optional FromGenerateAll As Boolean = False, Optional ShowOutputTypeParams As Boolean = True)
        ' An index of 0 from the tag lookup means no junction was matched, so the method adds
        ' nothing and returns.
        Dim JctIndex As Integer = Workspace_Mod.JctIndexFromTag(DisplayTextInfo.ObjTag)
        If JctIndex = 0 Then Return

        For Each ParamCombo As Workspace_Layers_Module.ParameterCombination In ParameterCombinations
            ' The Try wraps one combination at a time. A failure, such as an index out of range in
            ' OutputParams or a failing SolveMod call, skips that entry and moves on to the next
            ' combination.
            Try
                Dim ParamGroup As ComponentData.OutputParamGroupEnum
                Dim ParamID As Integer
                Dim UnitsText As String
                Dim OutputParams() As OutputParameter
                Dim DisplayText As String
                Dim DRText As String

                ' Design-requirement groups for junctions, pumps and valves bypass all the
                ' output-parameter handling below. When ShowOutputTypeParams is False they are
                ' dropped, because they are never treated as input parameters.
                If ParamCombo.Group = ComponentData.OutputParamGroupEnum.paramGroupJctDR Or ParamCombo.Group = ComponentData.OutputParamGroupEnum.paramGroupPmpDR Or ParamCombo.Group = ComponentData.OutputParamGroupEnum.paramGroupVlvDR Then
                    If Not ShowOutputTypeParams Then
                        Continue For
                    End If
                    DRText = GetSelectedDesignRequirementValueForSingleObject(JctIndex, ParamCombo.ID, ParamCombo.Group)
                    ' The design-requirement routine returns an empty string when no requirement
                    ' applies, so no blank entry is added here.
                    If Not String.IsNullOrEmpty(DRText) Then DisplayTextInfo.DisplayTexts.Add(DRText)
                    Continue For
                End If

                ParamGroup = ParamCombo.Group
                ParamID = ParamCombo.ID
                UnitsText = ParamCombo.Units
                OutputParams = ComponentData.GetOutputParamGroupFromGroupNumber(ParamGroup)
                ' Without a parameter table for the group, the ID cannot be looked up, so the
                ' combination is skipped.
                If OutputParams Is Nothing Then
                    Continue For
                End If

                ' Type filter: pump groups show only on PUMP junctions, valve groups only on the
                ' six valve types listed below, heat-exchanger groups only on HEAT_EXCH, and tank
                ' groups only on TANK. Groups not listed here pass for every junction type.
                Select Case ParamGroup
                    Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                        If Not (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP) Then
                            Continue For
                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                        ' The If branch is empty on purpose of flow: a match falls through to the
                        ' rest of the loop body, and any other type skips the combination.
                        If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.VALVE Or GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CHECK_VALVE Or GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Or GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Or GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE Or GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.AIR_VALVE Then
                        Else
                            Continue For
                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                        If Not (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.HEAT_EXCH) Then
                            Continue For
                        End If
                    Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                        If Not (GlobalDeclarations.JctObj(JctIndex).JctType = JunctionTypeEnum.TANK) Then
                            Continue For
                        End If
                End Select

                ' With ShowOutputTypeParams False, only parameters flagged InputType survive, so
                ' computed results are hidden.
                If Not ShowOutputTypeParams AndAlso Not OutputParams(ParamID).InputType Then
                    Continue For
                End If

                ' A steady analysis has no transient results, so transient-group outputs are
                ' skipped then. Input-type parameters still show because they come from the model
                ' rather than the solution.
                If (IsParamGroupTransient(ParamGroup) AndAlso GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady) And Not OutputParams(Abs(ParamID)).InputType Then
                    Continue For
                End If

                ' ParamID 41 in the junction groups gets an extra rule. When output-type
                ' parameters are hidden, it is shown only in a steady analysis.
                If (ParamGroup = ComponentData.OutputParamGroupEnum.paramGroupJct Or ParamGroup = ComponentData.OutputParamGroupEnum.paramGroupJctTransient) AndAlso ParamID = 41 Then
                    If Not ShowOutputTypeParams AndAlso Not (GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady) Then
                        Continue For
                    End If
                End If

                ' DisplayText starts as the parameter's VRText label, or an empty string when it
                ' has none. The value is appended after it.
                DisplayText = If(String.IsNullOrEmpty(OutputParams(ParamID).VRText), "", OutputParams(ParamID).VRText)

                ' For FromGenerateAll, the layer array is shared by reference, so writing this
                ' junction's slot also changes LayerJctIndexArray. Otherwise a fresh zeroed array
                ' is used, with only this junction's slot set.
                Dim JctIndexArray(GlobalDeclarations.MaxJctIndex) As Integer
                If FromGenerateAll Then
                    JctIndexArray = LayerJctIndexArray
                Else
                    JctIndexArray = New Integer(GlobalDeclarations.MaxJctIndex) {}
                End If
                JctIndexArray(JctIndex) = JctIndex

                ' Text-only parameters are fetched as strings into StrArray. All others are
                ' fetched as numbers into DataArray.
                If OutputParams(ParamID).TextOnlyOutput Then
                    Dim StrArray(GlobalDeclarations.MaxJctIndex) As String
                    If FromGenerateAll Then
                        StrArray = LayerJctStrArray
                    Else
                        StrArray = New String(GlobalDeclarations.MaxJctIndex) {}
                    End If

                    ' Each group calls its own SolveMod text routine, which fills the slot for
                    ' JctIndex. Only the valve routine receives TimeStep.
                    Select Case ParamGroup
                        Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                            SolveMod.GetJctInputVars(StrArray, ParamID, JctIndex, -1, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                            SolveMod.GetPumpSumTextOnlyVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, StrArray, ParamID, JctIndex)
                        Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                            SolveMod.GetValveSumTextOnlyVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, StrArray, ParamID, JctIndex, TimeStep, 0)
                        Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                            SolveMod.GetHexSumTextOnlyVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, StrArray, ParamID, JctIndex)
                        Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                            SolveMod.GetTankSumTextOnlyVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, StrArray, ParamID, JctIndex)
                    End Select

                    ' paramGroupJctSpecial matches no case above, so StrArray is not used for it.
                    ' The name or number comes from GetSpecialJctInputText, and ID 3 is never
                    ' shown.
                    If ParamGroup = ComponentData.OutputParamGroupEnum.paramGroupJctSpecial Then
                        If ParamID = 3 Then
                            Continue For
                        End If
                        Dim SpecialText As String = GetSpecialJctInputText(CType(ParamID, GlobalDeclarations.JctSpecialParameters), JctIndex)
                        ' GetSpecialJctInputText returns Nothing for IDs it does not handle. Under
                        ' VB string comparison Nothing equals "", so those IDs are skipped without
                        ' adding an entry.
                        If SpecialText = "" Then
                            Continue For
                        End If
                        DisplayText &= SpecialText
                    Else
                        DisplayText &= StrArray(JctIndex)
                    End If
                Else
                    Dim DataArray(GlobalDeclarations.MaxJctIndex) As Double
                    If FromGenerateAll Then
                        DataArray = LayerJctDataArray
                    Else
                        DataArray = New Double(GlobalDeclarations.MaxJctIndex) {}
                    End If

                    ' Non-transient groups read time step 0, while transient groups read the
                    ' caller's TimeStep.
                    Dim TimeStepIndex As Integer = 0
                    Select Case ParamGroup
                        Case ComponentData.OutputParamGroupEnum.paramGroupJctTransient, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient, ComponentData.OutputParamGroupEnum.paramGroupHexTransient, ComponentData.OutputParamGroupEnum.paramGroupValveTransient, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                            TimeStepIndex = TimeStep
                    End Select
                    ' Under XTS transient analysis the caller's TimeStep overrides the 0 for
                    ' steady groups too, so every group reads the same step.
                    If GlobalDeclarations.XTSEnabled And GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS Then TimeStepIndex = TimeStep

                    Select Case ParamGroup
                        Case ComponentData.OutputParamGroupEnum.paramGroupJct, ComponentData.OutputParamGroupEnum.paramGroupJctTransient
                            ' The final-but-one style flag tells the routine to read only from the
                            ' output file. It is set only when the parameter is not an input type
                            ' and SolveMod.UseOutputFileOnly is on, so input values still come
                            ' from the model.
                            SolveMod.GetJctOutputVars(DataArray, ParamID, UnitsText, JctIndex, True, TimeStepIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly, 5, CallFromRun)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.OutputParamGroupEnum.paramGroupPmpTransient
                            SolveMod.GetPumpSumOutputVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, DataArray, ParamID, UnitsText, JctIndex, SolveMod.ViscousPumpCorrectionsExist(0), True, TimeStepIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                        Case ComponentData.OutputParamGroupEnum.paramGroupValveSmry, ComponentData.OutputParamGroupEnum.paramGroupValveTransient
                            SolveMod.GetValveSumOutputVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, DataArray, ParamID, UnitsText, JctIndex, True, TimeStepIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                        Case ComponentData.OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputParamGroupEnum.paramGroupHexTransient
                            SolveMod.GetHexSumOutputVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, DataArray, ParamID, UnitsText, JctIndex, True, TimeStepIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                        Case ComponentData.OutputParamGroupEnum.paramGroupTankSmry, ComponentData.OutputParamGroupEnum.paramGroupTankTransient
                            SolveMod.GetTankSumOutputVars(GlobalDeclarations.MaxJctIndex, JctIndexArray, DataArray, ParamID, UnitsText, JctIndex, True, TimeStepIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                    End Select

                    ' Units are converted to the custom display unit only after the fetch, because
                    ' the SolveMod routines receive the raw ParamCombo.Units.
                    If OutputParams(ParamID).UsesUnits Then UnitsText = Units_Mod.GetCustomDisplayUnit(OutputParams(ParamID).UnitType, UnitsText)

                    ' Values at or below the special-output flag threshold are markers, not data.
                    ' A negative value gets an extra space before it. For example, VRText "X="
                    ' with -2.5 becomes "X= " followed by the formatted -2.5.
                    If DataArray(JctIndex) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                        If DataArray(JctIndex) < 0.0 Then DisplayText &= " "
                        DisplayText &= CommonNumbers.FormattedNumber(DataArray(JctIndex), DataArray(JctIndex), DataArray(JctIndex), Workspace_Layers_Module.GlobalLayerSettings.NumDigits)
                        ' Units follow the number only when the parameter uses units and the
                        ' textoptLegendUnits option is off.
                        If OutputParams(ParamID).UsesUnits And Not Workspace_Layers_Module.GlobalLayerSettings.TextOptions(Workspace_Layers_Module.WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits) Then DisplayText = DisplayText & " " & UnitsText
                    ElseIf GlobalDeclarations.JctObj(JctIndex).SolutionStatus <> 0 Then
                        DisplayText = DisplayText & " " & CommonStrings.ToLowerAFT(GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_STATUS, "No Solution", "", "", "", "", "", ""))
                    Else
                        DisplayText &= CommonStrings.ToLowerAFT(Common_Mod.GetSpecialOutputTextNA())
                    End If
                End If

                ' Every entry is keyed as group, ID and units joined by "║", then "┴", then the
                ' visible text. For example, group 5, ID 12 and units "psia" give "5║12║psia┴"
                ' plus the label.
                DisplayText = CInt(ParamCombo.Group) & "║" & ParamCombo.ID & "║" & ParamCombo.Units & "┴" & DisplayText
                DisplayTextInfo.DisplayTexts.Add(DisplayText)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Pipe variant of the junction routine with the same filtering and key format. It has no
    ''' object-type filter and no solution-status text. Its index and value buffers are shared
    ''' arrays that are not local to this method, so they keep their contents between calls.
    ''' </summary>
    Private Sub GenerateAllSelectedDisplayTextForSinglePipe(ParameterCombinations As List(Of Workspace_Layers_Module.ParameterCombination), DisplayTextInfo As Workspace_Layers_Module.ObjectDisplayText, ByRef TimeStep As Integer, Optional CallFromRun As Boolean = True, Optional FromGenerateAll As Boolean = False, Optional ShowOutputTypeParams As Boolean = True)
        Dim PipeIndex As Integer = Workspace_Mod.PipeIndexFromTag(DisplayTextInfo.ObjTag)
        If PipeIndex = 0 Then Return

        Dim ParamGroup As ComponentData.OutputParamGroupEnum
        Dim ParamID As Integer
        Dim UnitsText As String
        Dim OutputParams() As OutputParameter
        ' These working variables sit outside the loop, so each iteration must reset them, as
        ' DisplayText is at the start of the text step.
        Dim DisplayText As String = Nothing

        For Each ParamCombo As Workspace_Layers_Module.ParameterCombination In ParameterCombinations
            Try
                Dim DRText As String
                ' Pipe design requirements follow the same rule as the junction ones. They are
                ' hidden when output-type parameters are off, and an empty result adds nothing.
                If ParamCombo.Group = ComponentData.OutputParamGroupEnum.paramGroupPipeDR Then
                    If Not ShowOutputTypeParams Then
                        Continue For
                    End If
                    DRText = GetSelectedDesignRequirementValueForSingleObject(PipeIndex, ParamCombo.ID, ParamCombo.Group)
                    If Not String.IsNullOrEmpty(DRText) Then DisplayTextInfo.DisplayTexts.Add(DRText)
                    Continue For
                End If

                ParamGroup = ParamCombo.Group
                ParamID = ParamCombo.ID
                UnitsText = ParamCombo.Units
                OutputParams = ComponentData.GetOutputParamGroupFromGroupNumber(ParamGroup)

                ' Abs(ParamID) is used for the table lookups here, so a negative ID reads the same
                ' parameter row as its positive value.
                If Not ShowOutputTypeParams AndAlso Not OutputParams(Abs(ParamID)).InputType Then
                    Continue For
                End If

                If (IsParamGroupTransient(ParamGroup) AndAlso GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeSteady) And Not OutputParams(Abs(ParamID)).InputType Then
                    Continue For
                End If

                ' FromGenerateAll points PipeIndexArray at the layer array itself, so setting the
                ' slot below also writes into LayerPipeIndexArray. ReDim otherwise replaces it
                ' with a zeroed array of MaxPipeIndex + 1 entries.
                If FromGenerateAll Then
                    PipeIndexArray = LayerPipeIndexArray
                Else
                    ReDim PipeIndexArray(GlobalDeclarations.MaxPipeIndex)
                End If
                PipeIndexArray(PipeIndex) = PipeIndex

                DisplayText = ""
                ' Pipe transient parameters get their VRText label only when XTS is enabled.
                ' Otherwise the text begins empty.
                If ParamGroup <> ComponentData.OutputParamGroupEnum.paramGroupPipeTransient OrElse GlobalDeclarations.XTSEnabled Then DisplayText = If(String.IsNullOrEmpty(OutputParams(ParamID).VRText), "", OutputParams(ParamID).VRText)

                If OutputParams(Abs(ParamID)).TextOnlyOutput Then
                    If FromGenerateAll Then
                        TempStrArray = LayerPipeStrArray
                    Else
                        ReDim TempStrArray(GlobalDeclarations.MaxPipeIndex)
                    End If

                    Select Case ParamGroup
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipe, ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                            SolveMod.GetPipeInputVars(TempStrArray, ParamID, PipeIndex, 1, -1)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                            SolveMod.GetPipeHTInputVars(TempStrArray, ParamID, PipeIndex)
                        Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                            SolveMod.GetPipeOptInputVars(GlobalDeclarations.MaxPipeIndex, PipeIndexArray, TempStrArray, ParamID, PipeIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                    End Select

                    ' Special pipe parameters use GetSpecialPipeInputText instead of TempStrArray.
                    ' ID 5 is always skipped, and an empty or Nothing result drops the entry.
                    If ParamGroup = ComponentData.OutputParamGroupEnum.paramGroupPipeSpecial Then
                        If ParamID = 5 Then
                            Continue For
                        End If
                        Dim SpecialText As String = GetSpecialPipeInputText(CType(ParamID, GlobalDeclarations.PipeSpecialParameters), PipeIndex)
                        If SpecialText = "" Then
                            Continue For
                        End If
                        DisplayText &= SpecialText
                    Else
                        DisplayText &= TempStrArray(PipeIndex)
                    End If
                Else
                    If FromGenerateAll Then
                        TempArray = LayerPipeDataArray
                    Else
                        ReDim TempArray(GlobalDeclarations.MaxPipeIndex)
                    End If

                    ' IsXTS selects the caller's TimeStep for pipe output. Every other case reads
                    ' time step 0.
                    Dim IsXTS As Boolean = GlobalDeclarations.XTSEnabled And GlobalDeclarations.FORMMDI.AnalysisType = GlobalDeclarations.analysisTypeEnum.analysisTypeTransientXTS

                    ' Pipe transient values are fetched only with XTS enabled. When they are
                    ' skipped, TempArray(PipeIndex) keeps whatever the buffer already held, which
                    ' is zero for a freshly ReDim'd array.
                    If ParamGroup <> ComponentData.OutputParamGroupEnum.paramGroupPipeTransient OrElse GlobalDeclarations.XTSEnabled Then
                        Select Case ParamGroup
                            Case ComponentData.OutputParamGroupEnum.paramGroupPipe, ComponentData.OutputParamGroupEnum.paramGroupPipeTransient
                                SolveMod.GetPipeOutputVars(TempArray, ParamID, UnitsText, PipeIndex, True, True, If(IsXTS, TimeStep, 0), Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                            Case ComponentData.OutputParamGroupEnum.paramGroupPipeHT
                                SolveMod.GetPipeHTOutputVars(TempArray, ParamID, UnitsText, PipeIndex, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly, True)
                            Case ComponentData.OutputParamGroupEnum.paramGroupPipeSizing
                                SolveMod.GetPipeOptOutputVars(GlobalDeclarations.MaxPipeIndex, PipeIndexArray, TempArray, ParamID, UnitsText, PipeIndex, True, Not OutputParams(Abs(ParamID)).InputType AndAlso SolveMod.UseOutputFileOnly)
                        End Select
                    End If

                    If OutputParams(Abs(ParamID)).UsesUnits Then UnitsText = Units_Mod.GetCustomDisplayUnit(OutputParams(Abs(ParamID)).UnitType, UnitsText)

                    ' ParamID 89 is always written in scientific notation, with NumDigits
                    ' significant digits and no flag check or units. For example, NumDigits 3
                    ' gives the format "0.00E+00", so 0.012345 shows as "1.23E-02". A NumDigits of
                    ' 0 makes New String throw, and the Catch then drops the entry.
                    If ParamID = 89 Then
                        Dim FormatString As String = "0." & New String("0"c, Workspace_Layers_Module.GlobalLayerSettings.NumDigits - 1) & "E+00"
                        DisplayText = DisplayText & " " & Format(TempArray(PipeIndex), FormatString)
                    Else
                        If TempArray(PipeIndex) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                            If TempArray(PipeIndex) < 0.0 Then DisplayText &= " "
                            DisplayText &= CommonNumbers.FormattedNumber(TempArray(PipeIndex), TempArray(PipeIndex), TempArray(PipeIndex), Workspace_Layers_Module.GlobalLayerSettings.NumDigits)
                            If OutputParams(Abs(ParamID)).UsesUnits And Not Workspace_Layers_Module.GlobalLayerSettings.TextOptions(Workspace_Layers_Module.WorkspaceLayers_GlobalSettings.textoptEnum.textoptLegendUnits) Then DisplayText = DisplayText & " " & UnitsText
                        Else
                            ' Unlike the junction path, the pipe not-available text is always
                            ' preceded by a space.
                            DisplayText = DisplayText & " " & CommonStrings.ToLowerAFT(Common_Mod.GetSpecialOutputTextNA())
                        End If
                    End If
                End If

                ' The "Tr. " marker is added before the key prefix, so it appears at the start of
                ' the visible text after "┴".
                If GlobalDeclarations.XTSEnabled AndAlso IsParamGroupTransient(ParamGroup) Then DisplayText = "Tr. " & DisplayText
                DisplayText = CInt(ParamCombo.Group) & "║" & ParamCombo.ID & "║" & ParamCombo.Units & "┴" & DisplayText
                DisplayTextInfo.DisplayTexts.Add(DisplayText)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Maps a pipe special-parameter ID to its text: the name, "P" plus the number (number 12 gives
    ''' "P12"), or size/schedule text from GetSizeSchedText with two different flag sets. Any other
    ''' ID returns Nothing.
    ''' </summary>
    Private Function GetSpecialPipeInputText(ParamID As GlobalDeclarations.PipeSpecialParameters, PipeIndex As Integer) As String
        Dim Text As String = Nothing
        Select Case ParamID
            Case GlobalDeclarations.PipeSpecialParameters.Name
                Text = GlobalDeclarations.PipeObj(PipeIndex).Name
            Case GlobalDeclarations.PipeSpecialParameters.Number
                Text = "P" & GlobalDeclarations.PipeObj(PipeIndex).Number
            Case GlobalDeclarations.PipeSpecialParameters.Size
                Text = GlobalDeclarations.PipeObj(PipeIndex).GetSizeSchedText(True, True, False)
            Case GlobalDeclarations.PipeSpecialParameters.TypeSchedule
                Text = GlobalDeclarations.PipeObj(PipeIndex).GetSizeSchedText(True, False, True)
        End Select
        Return Text
    End Function

    ''' <summary>
    ''' Junction counterpart for special parameters: the name, or "J" plus the number, so number 7
    ''' gives "J7". Any other ID returns Nothing, which the caller treats as empty.
    ''' </summary>
    Private Function GetSpecialJctInputText(ParamID As GlobalDeclarations.JctSpecialParameters, JctIndex As Integer) As String
        Dim Text As String = Nothing
        Select Case ParamID
            Case GlobalDeclarations.JctSpecialParameters.Name
                Text = GlobalDeclarations.JctObj(JctIndex).Name
            Case GlobalDeclarations.JctSpecialParameters.Number
                Text = "J" & GlobalDeclarations.JctObj(JctIndex).Number
        End Select
        Return Text
    End Function

    ''' <summary>
    ''' Builds the label for one design requirement (set iDR) on one pipe or junction. The result
    ''' has the form "key┴SetName (&lt; value units)=computed units", or "" when the object does not
    ''' carry that set or its type does not match.
    ''' </summary>
    Private Function GetSelectedDesignRequirementValueForSingleObject(ObjIndex As Integer, iDR As Integer, DRType As ComponentData.OutputParamGroupEnum) As String
        ' In EXE_Mode a failing statement is stepped over and execution continues. Otherwise an
        ' error rises to the caller's Try, which drops the entry.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        ' The key uses "None" as its units part, so design-requirement entries share the
        ' "group║ID║units┴" format of the output entries.
        Dim Prefix As String = CInt(DRType) & "║" & iDR & "║None┴"

        Dim DRMgr As DesignRequirementMgr = Nothing
        Dim SetName As String
        Dim ConstraintValue As Single
        Dim ConstraintUnits As String
        Dim UnitType As Integer
        Dim ConstraintType As Integer
        Dim TypeIndex As Integer
        Dim Comparison As String
        Dim CalcValue As Double
        Dim CalcFlag As Integer

        Select Case DRType
            Case ComponentData.OutputParamGroupEnum.paramGroupPipeDR
                DRMgr = Optimization_Mod.PipeConstraints
            Case ComponentData.OutputParamGroupEnum.paramGroupJctDR
                DRMgr = Optimization_Mod.JctConstraints
            Case ComponentData.OutputParamGroupEnum.paramGroupPmpDR
                DRMgr = Optimization_Mod.PumpConstraints
            Case ComponentData.OutputParamGroupEnum.paramGroupVlvDR
                DRMgr = Optimization_Mod.CVConstraints
        End Select

        ' Only the first constraint (index 1) of the set supplies the value, units, unit type and
        ' constraint type used in the label.
        SetName = DRMgr.ConstraintSet(iDR).SetName
        ConstraintValue = DRMgr.ConstraintSet(iDR).ConstraintValue(1)
        ConstraintUnits = DRMgr.ConstraintSet(iDR).ConstraintUnits(1)
        UnitType = DRMgr.ConstraintSet(iDR).ConstraintUnitType(1)
        ConstraintType = DRMgr.ConstraintSet(iDR).ConstraintType(1)
        TypeIndex = -1
        ' This scan keeps the last q whose ConstraintType matches. When none matches, TypeIndex
        ' stays -1 and the next line falls back to index 1.
        For q As Integer = 1 To DRMgr.NumConstraintTypes
            If DRMgr.ConstraintType(q) = ConstraintType Then
                TypeIndex = q
            End If
        Next
        ' The comparison sign comes from the manager's default indexed value: anything other than
        ' -1 gives "<", and -1 gives ">".
        Comparison = If(DRMgr(If(TypeIndex <= 0, 1, TypeIndex)) <> -1, "<", ">")

        ' Pipes must carry the named set via FindConstraint before the value is computed.
        ' CalcConstraintValue_Arrow writes the computed value into CalcValue and CalcFlag through
        ' its arguments.
        If DRType = ComponentData.OutputParamGroupEnum.paramGroupPipeDR Then
            If GlobalDeclarations.PipeObj(ObjIndex).FindConstraint(DRMgr.ConstraintSet(iDR).SetName, 0) Then
                Optimization_Mod.CalcConstraintValue_Arrow(ConstraintType, ObjIndex, ConstraintValue, ConstraintUnits, False, UnitType, ConstraintUnits, CalcValue, CalcFlag, False, True)
                Dim DisplayUnits As String = ConstraintUnits
                If CommonStrings.UnitsExist(ConstraintUnits) Then
                    DisplayUnits = Units_Mod.GetCustomDisplayUnit(UnitType, ConstraintUnits)
                End If
                ' For example, set "MaxP" with constraint 100 in "psia" and a computed 87.5 gives
                ' "…┴MaxP (< 100 psia)=" followed by 87.5 formatted to the output digit count,
                ' then " psia". CStr leaves the constraint value unformatted.
                Return Prefix & SetName & " (" & Comparison & " " & CStr(ConstraintValue) & " " & DisplayUnits & ")=" & CommonNumbers.FormattedNumber(CalcValue, CalcValue, CalcValue, ComponentData.OutputData.Digits) & " " & DisplayUnits
            End If
        Else
            Select Case DRType
                Case ComponentData.OutputParamGroupEnum.paramGroupJctDR
                    ' Junction requirements need JctUsesGeneralConstraints and a matching set on
                    ' the specific junction type before any value is computed.
                    If GlobalDeclarations.JctObj(ObjIndex).JctUsesGeneralConstraints Then
                        If GlobalDeclarations.JctObj(ObjIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(iDR).SetName) Then
                            Optimization_Mod.CalcConstraintValue_Arrow(ConstraintType, ObjIndex, ConstraintValue, ConstraintUnits, False, UnitType, ConstraintUnits, CalcValue, CalcFlag, False, True)
                            Dim DisplayUnits As String = ConstraintUnits
                            If CommonStrings.UnitsExist(ConstraintUnits) Then
                                DisplayUnits = Units_Mod.GetCustomDisplayUnit(UnitType, ConstraintUnits)
                            End If
                            Return Prefix & SetName & " (" & Comparison & " " & CStr(ConstraintValue) & " " & DisplayUnits & ")=" & CommonNumbers.FormattedNumber(CalcValue, CalcValue, CalcValue, ComponentData.OutputData.Digits) & " " & DisplayUnits
                        End If
                    End If
                Case ComponentData.OutputParamGroupEnum.paramGroupPmpDR
                    ' Pump requirements apply only to PUMP junctions that carry the named set.
                    If GlobalDeclarations.JctObj(ObjIndex).JctType = JunctionTypeEnum.PUMP Then
                        If GlobalDeclarations.JctObj(ObjIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(iDR).SetName) Then
                            Optimization_Mod.CalcConstraintValue_Arrow(ConstraintType, ObjIndex, ConstraintValue, ConstraintUnits, False, UnitType, ConstraintUnits, CalcValue, CalcFlag, False, True)
                            Dim DisplayUnits As String = ConstraintUnits
                            If CommonStrings.UnitsExist(ConstraintUnits) Then
                                DisplayUnits = Units_Mod.GetCustomDisplayUnit(UnitType, ConstraintUnits)
                            End If
                            Return Prefix & SetName & " (" & Comparison & " " & CStr(ConstraintValue) & " " & DisplayUnits & ")=" & CommonNumbers.FormattedNumber(CalcValue, CalcValue, CalcValue, ComponentData.OutputData.Digits) & " " & DisplayUnits
                        End If
                    End If
                Case ComponentData.OutputParamGroupEnum.paramGroupVlvDR
                    ' Valve requirements apply only to CONTROL_VALVE junctions. Here the value is
                    ' computed before the set check, and the label is returned only if the
                    ' junction carries the set.
                    If GlobalDeclarations.JctObj(ObjIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        Optimization_Mod.CalcConstraintValue_Arrow(ConstraintType, ObjIndex, ConstraintValue, ConstraintUnits, False, UnitType, ConstraintUnits, CalcValue, CalcFlag, False, True)
                        Dim DisplayUnits As String = ConstraintUnits
                        If CommonStrings.UnitsExist(ConstraintUnits) Then
                            DisplayUnits = Units_Mod.GetCustomDisplayUnit(UnitType, ConstraintUnits)
                        End If
                        If GlobalDeclarations.JctObj(ObjIndex).SpecificJunctionType.FindConstraint(DRMgr.ConstraintSet(iDR).SetName) Then
                            Return Prefix & SetName & " (" & Comparison & " " & CStr(ConstraintValue) & " " & DisplayUnits & ")=" & CommonNumbers.FormattedNumber(CalcValue, CalcValue, CalcValue, ComponentData.OutputData.Digits) & " " & DisplayUnits
                        End If
                    End If
            End Select
        End If

        ' When no requirement applies this returns an empty string, so the caller adds no label.
        Return ""
    End Function

End Module
