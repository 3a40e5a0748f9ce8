' Brings the display units of configured output columns in line with the user's preferred units,
' or, in check-only mode, reports how far those units stray from one unit system's defaults
' without changing anything. ChangeOutputControl loads an ApplyUnits_Form, which may be shown as a
' dialog, to learn which unit types may change. It then walks the display-order list of each
' output section (pipe, hydraulic transient, pipe internal, node, pump, valve, heat exchanger,
' tank, cost report, plus pipe optimization when automated sizing is used) and applies the same
' per-column rule to each. All reads and writes go through the shared ComponentData object, so
' callers see the new labels at once. UpdateOutputParamsForANS separately rewrites the text and
' visibility of a few pipe output parameters to match whether automated sizing is on. Option
' Compare Text makes every "=" between unit labels below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Output_Mod
    '-------------------------------------------------------------------------------------------------------------------------------------
    '   CLASS:      Output_Mod()
    '
    '   PURPOSE:    This class contains the codes to create, manage and handle the output files.
    '
    '-------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Change the output units option and check if all unit labels are correct. If correct, restore the output unit labels
    ''' </summary>
    ''' <param name="ShowUnitConfirm">Show the Units confirm Dialog</param>
    ''' <param name="TryToKeepCurrentUnits">Try to keep the current unit based on the change in units system.</param>
    ''' <returns>Boolean: Whether the change is successful or not</returns>
    Friend Function ChangeOutputControl(Optional ShowUnitConfirm As Boolean = True,
                                        Optional TryToKeepCurrentUnits As Boolean = False,
                                        Optional CheckUnitsOnly As Boolean = False,
                                        Optional UnitSystemToCheck As Integer = 0,
                                        Optional CheckMetric As Boolean = False,
                                        Optional ByRef CheckResult As Integer = 0) As Boolean
        ' The function name serves as the return variable. It stays True unless the dialog is
        ' cancelled or an exception is caught, and those are the only two places that set it
        ' False.
        ChangeOutputControl = True  ' assume success unless a problem occurs

        ' CheckResult is ByRef and is only ever raised, never lowered. It ends as 0 when every
        ' examined label equals the default, 1 when at least one differs but is still an available
        ' unit, and 2 when at least one is not available. It is reset here so a value left in the
        ' caller's variable cannot carry over.
        CheckResult = 0

        Dim CurrentDefaultUnits As String
        ' Index into the section's parameter-definition array, read from each display-order entry.
        ' A value of 0 or less makes the loop skip that entry.
        Dim ParamID As Integer
        ' One-based position in a section's display-order list. The same variable is reused by
        ' every section loop in turn.
        Dim Counter As Integer

        ' A new form is created on every call and is disposed on both exits, the cancel path and
        ' the end of the function.
        Dim UnitsForm As New ApplyUnits_Form
        ' Preferences must be loaded before the form is shown or queried. Every change-mode branch
        ' below reads the form's LST_Units check states, even when the dialog never appears.
        UnitsForm.LoadPreferredUnits()
        If ShowUnitConfirm Then
            ' A modal dialog in which the user can uncheck unit types. Columns of an unchecked
            ' type are left unchanged in change mode.
            UnitsForm.ShowDialog()
        Else
            ' Without a dialog, the result is preset to OK, so the cancellation test below sees a
            ' confirmed form. The check states loaded above then decide which unit types change.
            UnitsForm.DialogResult = DialogResult.OK
        End If

        ' On cancel the function returns False before any section is visited. No label is changed,
        ' and CheckResult keeps the 0 set above.
        If FormWasCancelled(UnitsForm) Then
            ChangeOutputControl = False
            UnitsForm.Dispose()
            Exit Function
        End If

        ' All section loops share this Try. An exception in any section makes the result False,
        ' but labels already rewritten in earlier sections stay rewritten. After the last section,
        ' on every pass that finishes, including check-only calls, OutputData.TimeFormat is copied
        ' from the preferred time units whatever the time unit's check state is.
        Try

            ' Pipe Output -----------------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Display-order entries are one-based. A used count of 0 means the body never runs
                ' and the section is left as it is.
                For Counter = 1 To .NumPipeParamsUsed
                    ' Each display-order entry records which pipe output parameter sits in that
                    ' column and the units it is shown in.
                    ParamID = .DisplayOrderPipe(Counter).ParamID
                    ' Entries with a ParamID of 0 or less are skipped without touching
                    ' CheckResult.
                    If ParamID > 0 Then
                        ' This inner With hides the outer one. Inside it, the leading dot refers
                        ' to the parameter definition (UsesUnits, UnitType), so the display-order
                        ' entry has to be spelled out with its full path.
                        With ComponentData.PipeOutputParams(ParamID)
                            ' Parameters without units have no label to compare or replace.
                            If .UsesUnits Then
                                ' Check-only mode writes nothing. In this section it also ignores
                                ' the dialog's check states, so every unit-bearing column is
                                ' classified.
                                If CheckUnitsOnly Then
                                    ' The default is taken for UnitSystemToCheck and CheckMetric,
                                    ' not for the preferred units, so the caller can ask whether
                                    ' the columns still carry one system's defaults.
                                    If ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits) _
                                        Then
                                        ' Example: the first column differs from the default but
                                        ' is available, so 0 becomes 1. The second column is
                                        ' unavailable, so it becomes 2. A third available but
                                        ' non-default column then leaves 2 in place, because this
                                        ' line writes only while the value is still 0.
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable label always forces 2, whatever earlier
                                        ' columns produced.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Change mode acts only on unit types still checked in the
                                    ' form. Columns of unchecked types keep their labels.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        ' Keep mode preserves custom labels that are still usable.
                                        ' Without it, every checked column is overwritten.
                                        If TryToKeepCurrentUnits Then
                                            ' A label equal to the old system's default is treated
                                            ' as never customised. For example, if that default is
                                            ' A and the preferred unit is B, a column showing A
                                            ' becomes B.
                                            If ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ' The preferred unit for this column's unit type
                                                ' replaces the old default label.
                                                ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' A label that is neither the old default nor
                                                ' currently available is replaced. In the example, a
                                                ' column showing an unavailable D becomes B, while
                                                ' one showing an available C was kept by the branch
                                                ' above.
                                                ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ' Without keep mode, the preferred unit replaces
                                            ' whatever label the column had, custom choices
                                            ' included.
                                            ComponentData.OutputData.DisplayOrderPipe(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Hydraulic Transient Output -----------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Hydraulic-transient columns follow the same rules, using DisplayOrderPipeHT for
                ' the column entries and PipeHTOutputParams for the definitions.
                For Counter = 1 To .NumPipeHTParamsUsed
                    ParamID = .DisplayOrderPipeHT(Counter).ParamID
                    If ParamID > 0 Then
                        ' As in the pipe section, the inner With hides OutputData, so the column
                        ' entry is addressed by its full path.
                        With ComponentData.PipeHTOutputParams(ParamID)
                            If .UsesUnits Then
                                ' In check-only mode this section adds to the same CheckResult, so
                                ' the final value reflects every section visited.
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' A value of 2 set here survives all later sections,
                                        ' because they only write 1 over 0.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Unit types unchecked in the form are left alone here too.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ' A label that matched the old default moves to the
                                                ' preferred unit.
                                                ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ' Unconditional overwrite with the preferred unit when
                                            ' keep mode is off.
                                            ComponentData.OutputData.DisplayOrderPipeHT(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Pipe Internal Property  Output -----------------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Pipe-internal columns use DisplayOrderPipeInternal and PipeInternalParams, with
                ' the same classification and replacement rules.
                For Counter = 1 To .NumPipeInternalParamsUsed
                    ParamID = .DisplayOrderPipeInternal(Counter).ParamID
                    If ParamID > 0 Then
                        ' The definition comes from PipeInternalParams, indexed by the ParamID
                        ' read from the column entry.
                        With ComponentData.PipeInternalParams(ParamID)
                            If .UsesUnits Then
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits) _
                                        Then
                                        ' Raises CheckResult from 0 to 1 only; a 2 from an earlier
                                        ' section stays.
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        CheckResult = 2
                                    End If
                                Else
                                    ' The dialog's check state gates every write in this section.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' An unavailable custom label is replaced even in
                                                ' keep mode.
                                                ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ComponentData.OutputData.DisplayOrderPipeInternal(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Node Output -----------------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Node columns use DisplayOrderJct and JctOutputParams, with the same rules.
                For Counter = 1 To .NumJctParamsUsed
                    ParamID = .DisplayOrderJct(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.JctOutputParams(ParamID)
                            If .UsesUnits Then
                                ' Check-only classification for node columns, again without
                                ' consulting the dialog.
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable node label forces 2.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Unchecked unit types are left unchanged.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' An unavailable label falls back to the preferred
                                                ' unit.
                                                ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ComponentData.OutputData.DisplayOrderJct(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Pump Output ----------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Pump summary columns use DisplayOrderPumpSum and PumpSumOutputParams, with the
                ' same rules.
                For Counter = 1 To .NumPumpSumParamsUsed
                    ParamID = .DisplayOrderPumpSum(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.PumpSumOutputParams(ParamID)
                            If .UsesUnits Then
                                If CheckUnitsOnly Then
                                    ' The comparison is case-insensitive under Option Compare
                                    ' Text, so labels differing only in case count as the default.
                                    If ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable pump label forces 2.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Only checked unit types are rewritten.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ' With keep mode off, custom pump labels are replaced
                                            ' as well.
                                            ComponentData.OutputData.DisplayOrderPumpSum(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Valve Output ----------------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Valve summary columns use DisplayOrderValveSum and ValveSumOutputParams, with
                ' the same rules.
                For Counter = 1 To .NumValveSumParamsUsed
                    ParamID = .DisplayOrderValveSum(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.ValveSumOutputParams(ParamID)
                            If .UsesUnits Then
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits) _
                                        Then
                                        ' The first available-but-different label moves
                                        ' CheckResult from 0 to 1.
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Unchecked unit types keep their current labels.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' An unavailable valve label falls back to the
                                                ' preferred unit.
                                                ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ComponentData.OutputData.DisplayOrderValveSum(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Heat Exchanger Output --------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Heat exchanger summary columns use DisplayOrderHexSum and HexSumOutputParams,
                ' with the same rules.
                For Counter = 1 To .NumHexSumParamsUsed
                    ParamID = .DisplayOrderHexSum(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.HexSumOutputParams(ParamID)
                            If .UsesUnits Then
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable heat exchanger label forces 2.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Only unit types checked in the form are rewritten.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' An unavailable label is replaced even in keep
                                                ' mode.
                                                ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ComponentData.OutputData.DisplayOrderHexSum(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Tank Output ------------------------------------------------------------------------------------------------

            With ComponentData.OutputData
                ' Tank summary columns use DisplayOrderTankSum and TankSumOutputParams, with the
                ' same rules.
                For Counter = 1 To .NumTankSumParamsUsed
                    ParamID = .DisplayOrderTankSum(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.TankSumOutputParams(ParamID)
                            If .UsesUnits Then
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable tank label forces 2.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Unchecked unit types are skipped.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ' The preferred unit overwrites the tank column when
                                            ' keep mode is off.
                                            ComponentData.OutputData.DisplayOrderTankSum(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Optimization output

            If IsAutomatedSizingUsedAny() Then
                ' Entered only when IsAutomatedSizingUsedAny returns True. Otherwise the
                ' optimization columns are neither checked nor changed, and they add nothing to
                ' CheckResult.
                With ComponentData.OutputData
                    ' Optimization columns use DisplayOrderPipeOpt and PipeOptOutputParams.
                    For Counter = 1 To .NumPipeOptParamsUsed
                        ParamID = .DisplayOrderPipeOpt(Counter).ParamID
                        If ParamID > 0 Then
                            With ComponentData.PipeOptOutputParams(ParamID)
                                If .UsesUnits Then
                                    ' Here the dialog's check state is tested before
                                    ' CheckUnitsOnly. In check-only mode, unit types unchecked in
                                    ' the form are skipped and leave CheckResult as it is, unlike
                                    ' the other sections.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then
                                        If CheckUnitsOnly Then
                                            If ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                '' fine as is
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits) _
                                                Then
                                                ' Raises CheckResult from 0 to 1 only, as elsewhere.
                                                If CheckResult = 0 Then CheckResult = 1
                                            Else
                                                ' An unavailable optimization label forces 2.
                                                CheckResult = 2
                                            End If
                                        Else
                                            ' Keep-mode handling matches the other sections: the
                                            ' old default is replaced, an available custom label
                                            ' is kept, and an unavailable one is replaced.
                                            If TryToKeepCurrentUnits Then
                                                If ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits _
                                                    = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                    ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits =
                                                        ComponentData.ParameterData.PreferredUnits(.UnitType)
                                                ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits) _
                                                Then
                                                    ' leave as is
                                                Else
                                                    ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits =
                                                        ComponentData.ParameterData.PreferredUnits(.UnitType)
                                                End If
                                            Else
                                                ' Without keep mode, every checked optimization
                                                ' column gets the preferred unit.
                                                ComponentData.OutputData.DisplayOrderPipeOpt(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End With
                        End If
                    Next Counter
                End With
            End If

            ' Cost report outputs

            With ComponentData.OutputData
                ' Cost report columns use DisplayOrderCostReport and CostReportOutputParams, with
                ' the same rules. This is the last section before the time format is copied.
                For Counter = 1 To .NumCostReportParamsUsed
                    ParamID = .DisplayOrderCostReport(Counter).ParamID
                    If ParamID > 0 Then
                        With ComponentData.CostReportOutputParams(ParamID)
                            If .UsesUnits Then
                                ' Check-only classification for cost report columns, without the
                                ' dialog's check states.
                                If CheckUnitsOnly Then
                                    If ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits _
                                        = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                        '' fine as is
                                    ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits) _
                                        Then
                                        If CheckResult = 0 Then CheckResult = 1
                                    Else
                                        ' An unavailable cost report label forces 2.
                                        CheckResult = 2
                                    End If
                                Else
                                    ' Only checked unit types are rewritten.
                                    If UnitsForm.LST_Units.RENVEVIAListItemDataIsChecked(.UnitType) Then  ' change unless unchecked
                                        If TryToKeepCurrentUnits Then
                                            If ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits _
                                                = GetDefaultUnits(.UnitType, UnitSystemToCheck, CheckMetric) Then
                                                ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            ElseIf Units_Mod.IsUnitsCurrentlyAvaiable(.UnitType, ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits) _
                                            Then
                                                ' leave as is
                                            Else
                                                ' An unavailable label falls back to the preferred
                                                ' unit.
                                                ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits =
                                                    ComponentData.ParameterData.PreferredUnits(.UnitType)
                                            End If
                                        Else
                                            ' Unconditional overwrite when keep mode is off.
                                            ComponentData.OutputData.DisplayOrderCostReport(Counter).OutputDisplayUnits =
                                                ComponentData.ParameterData.PreferredUnits(.UnitType)
                                        End If
                                    Else  ' do not change unit if param not checked
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next Counter
            End With

            ' Unit change -------------------------------

            ComponentData.OutputData.TimeFormat = ComponentData.ParameterData.PreferredUnits(UnitTypeEnum.utTIME)  ' to take effect if changed

        Catch ex As Exception
            ' Any exception in the loops lands here and makes the result False. CheckResult keeps
            ' whatever value it had reached, and labels already changed are not restored.
            ChangeOutputControl = False
        End Try
        ' Runs after both normal completion and a caught exception, so the form is disposed on
        ' every path past the cancellation test.
        UnitsForm.Dispose()

    End Function

    ''' <summary>
    ''' Rewrites pipe output entries 112, 113 and 121 and the display state of 169 to 171 for the
    ''' current automated-sizing state. Both branches write every field they touch, so calling it
    ''' again after the setting flips leaves the entries matching the new state.
    ''' </summary>
    Friend Sub UpdateOutputParamsForANS()
        ' This is to temporarily change the header, control name, and other text for
        ' certain parameters when ANS is turned on or off
        ' This would ideally be handled by language option, but there currently is no
        ' language option with the ANS node and by the time ANS is selected all the
        ' language-related output setup stuff has been done

        If IsAutomatedSizingUsedAny() Then
            ' Asks LanguageObj to load translated phrases for entry 112 under the sized wording.
            ' The English assignments inside the If run only when that call returns False.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Sized Pipe Nominal Size", 112, ComponentData.PipeOutputParams, "", False) _
                Then
                ' The English sized wording becomes the visible text when no translated phrase was
                ' set.
                With ComponentData.PipeOutputParams(112)
                    .OutputCtrlName = "Sized Pipe Nominal Size"
                    .SetHeaderText("Sized - Nominal Size")
                    .VRText = "Sized = "
                    .Description = "Nominal pipe size after the automated sizing process"
                End With
            End If
            ' The ENGLISH fields are written whatever the language call returned, so they always
            ' follow the sizing state.
            With ComponentData.PipeOutputParams(112)
                .OutputCtrlNameENGLISH = "Sized Pipe Nominal Size"
                .HeaderTextENGLISH = "Sized - Nominal Size"
                .VRTextENGLISH = "Sized="
                .DescriptionTextENGLISH = "Nominal pipe size after the automated sizing process"
            End With

            ' Entry 113 gets the same two-step treatment: a translated phrase first, and English
            ' display text only if that fails.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Sized Pipe Schedule/Type", 113, ComponentData.PipeOutputParams, "", False) _
                Then
                With ComponentData.PipeOutputParams(113)
                    .OutputCtrlName = "Sized Pipe Schedule/Type"
                    .SetHeaderText("Sized - Schedule/Type")
                    .VRText = "Sized = "
                    .Description = "Pipe schedule/type after the automated sizing process"
                End With
            End If
            ' English copies for 113 are written unconditionally, as for 112.
            With ComponentData.PipeOutputParams(113)
                .OutputCtrlNameENGLISH = "Sized Pipe Schedule/Type"
                .HeaderTextENGLISH = "Sized - Schedule/Type"
                .VRTextENGLISH = "Sized="
                .DescriptionTextENGLISH = "Pipe schedule/type after the automated sizing process"
            End With

            ' Entry 121 is handled the same way, with the sized cost wording.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Sized Pipe Cost/Value Total", 121, ComponentData.PipeOutputParams, "", False) _
                Then
                With ComponentData.PipeOutputParams(121)
                    .OutputCtrlName = "Sized Pipe Cost/Value Total"
                    .SetHeaderText("Sized - Cost/Value")
                    .VRText = "Cost = "
                    .Description = "Cost or value of the pipe based on the automated sizing parameter. Preferred units will be used."
                End With
            End If
            With ComponentData.PipeOutputParams(121)
                .OutputCtrlNameENGLISH = "Sized Pipe Cost/Value Total"
                .HeaderTextENGLISH = "Sized - Cost/Value"
                .VRTextENGLISH = "Cost="
                .DescriptionTextENGLISH = "Cost or value of the pipe based on the automated sizing parameter. Preferred units will be used."
                ' In the sizing branch, entry 121 is placed in output group 11; the other branch
                ' puts it in 12.
                .OutputGroup = 11
            End With

            ' NOTE: The following 3 params are only pipe optimization params
            ComponentData.PipeOutputParams(169).DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusDefault
            ' These entries are set to the default display status, so they become available while
            ' sizing is used.
            ComponentData.PipeOutputParams(170).DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusDefault
            With ComponentData.PipeOutputParams(171)
                .DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusDefault
                ' In the sizing branch, entry 171 is always archived for transient output.
                .ArchiveTransient = archivelevelEnum.archivelevelAlways
            End With
        Else
            ' Without automated sizing, the same three entries return to their plain wording,
            ' following the same translated-first pattern.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Nominal Size", 112, ComponentData.PipeOutputParams, "", False) _
                Then
                With ComponentData.PipeOutputParams(112)
                    .OutputCtrlName = "Nominal Size"
                    .SetHeaderText("Pipe Nominal Size")
                    ' An empty VRText means no prefix is shown for the plain nominal size.
                    .VRText = ""
                    .Description = "Nominal size of pipe"
                End With
            End If
            ' The English fields for 112 are again written unconditionally.
            With ComponentData.PipeOutputParams(112)
                .OutputCtrlNameENGLISH = "Nominal Size"
                .HeaderTextENGLISH = "Pipe Nominal Size"
                .VRTextENGLISH = ""
                .DescriptionTextENGLISH = "Nominal size of pipe"
            End With

            ' The translated phrase for 113 is tried first; the English plain wording is the
            ' fallback.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Schedule/Type", 113, ComponentData.PipeOutputParams, "", False) _
                Then
                With ComponentData.PipeOutputParams(113)
                    .OutputCtrlName = "Schedule/Type"
                    .SetHeaderText("Pipe Schedule/Type")
                    .VRText = ""
                    .Description = "Schedule or type of material for pipe"
                End With
            End If
            With ComponentData.PipeOutputParams(113)
                .OutputCtrlNameENGLISH = "Schedule/Type"
                .HeaderTextENGLISH = "Pipe Schedule/Type"
                .VRTextENGLISH = ""
                .DescriptionTextENGLISH = "Schedule or type of material for pipe"
            End With

            ' The translated phrase for 121 is tried first; the English plain cost wording is the
            ' fallback.
            If Not LanguageObj.SetOutputParameterGroupPhrasesForSingleParameter(
                    Language.OutputParamHeadingEnum.HeadingPipe,
                    "Pipe Cost/Value Total", 121, ComponentData.PipeOutputParams, "", False) _
                Then
                With ComponentData.PipeOutputParams(121)
                    .OutputCtrlName = "Pipe Cost/Value Total"
                    .SetHeaderText("Cost/Value")
                    .VRText = "Cost = "
                    .Description = "Cost or value of the pipe. Preferred units will be used."
                End With
            End If
            With ComponentData.PipeOutputParams(121)
                .OutputCtrlNameENGLISH = "Pipe Cost/Value Total"
                .HeaderTextENGLISH = "Cost/Value"
                .VRTextENGLISH = "Cost="
                .DescriptionTextENGLISH = "Cost or value of the pipe. Preferred units will be used."
                ' Entry 121 goes back to output group 12 when sizing is off.
                .OutputGroup = 12
            End With

            ' NOTE: The following 3 params are only pipe optimization params
            ComponentData.PipeOutputParams(169).DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusInactive
            ' Entries 169 to 171 are made inactive, reversing the default status set in the sizing
            ' branch.
            ComponentData.PipeOutputParams(170).DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusInactive
            With ComponentData.PipeOutputParams(171)
                .DisplayStatus = OutputParameter.DisplayStatusEnum.displaystatusInactive
                ' Counterpart of archivelevelAlways in the sizing branch. All three parameters
                ' are made inactive here.
                .ArchiveTransient = archivelevelEnum.archivelevelNever
            End With
        End If
    End Sub

End Module
