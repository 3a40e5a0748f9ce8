' Produces display text and list contents for junction screens: slurry flow labels, tab icons that
' show optimization, cost and constraint status, a junction's cost summary list, the axis caption
' for a component loss grid, and the names of optimization events, operators and valve states.
' LoadEventsinCombo combines two of these: EventValidForApp decides whether an event code applies
' to this application, and GetEventText's qualified mode drops events whose component type is
' absent from the model. FillJctCostInfo reads the junction object and the global DatabaseObj
' array but changes neither, and writes only to the list it is given. Option Compare Text makes
' string comparisons in this module case-insensitive, and that applies to the CostMultUnits =
' "Percent" test.
Option Compare Text

Partial Module Junction_Mod

#Region "Junction Module Functions"

    ''' <summary>
    ''' Returns a label for a slurry flow type. The slurry-mode check comes first, so any type gives
    ''' an empty string when slurry mode is off. An unrecognized type also gives an empty string, so
    ''' callers can concatenate the result without checking it.
    ''' </summary>
    Friend Function SlurryFlowText(ByRef SlurryFlowType As Integer) As String

        ' This check has to stay ahead of the Select, because the labels are only wanted when a
        ' slurry mode is active.
        If (SlurryMode() = slurrymodeEnum.slurrymodeNone) Then
            SlurryFlowText = ""
            Exit Function
        End If

        Select Case SlurryFlowType
            Case SlurrydiaFlowEnum.SlurrydiaFlowSlurry
                SlurryFlowText = "Slurry"
            Case SlurrydiaFlowEnum.SlurrydiaFlowSolid
                SlurryFlowText = "Solids"
            Case SlurrydiaFlowEnum.SlurrydiaFlowLiquid
                SlurryFlowText = "Clear Liquid"
            Case Else
                SlurryFlowText = ""
        End Select

    End Function
    ''' <summary>
    ''' Sets a tab's icon from its optimization and cost settings, and trims its caption in every
    ''' branch. The branches are checked in priority order: OptimizeType = 1 first, then CostType
    ''' &gt; 0, then constraints alone. For example, OptimizeType 0, CostType 2 and NumConstaints 3
    ''' select tabIconsCostConstraints. An OptimizeType other than 1 is treated like 0. Tab1 is a
    ''' late-bound Object, so .Text and .ImageIndex are resolved at run time and must exist on
    ''' whatever is passed.
    ''' </summary>
    Friend Sub CheckOptimizationOnTab(ByRef Tab1 As Object, Optional ByRef OptimizeType As Integer = 0, Optional ByRef CostType As Integer = 0, Optional ByRef NumConstaints As Integer = 0)

        With Tab1
            If OptimizeType = 1 Then
                .Text = Tab1.Text.Trim
                If NumConstaints = 0 Then
                    .ImageIndex = tabIconsEnum.tabIconsOptimize
                Else
                    .ImageIndex = tabIconsEnum.tabIconsOptimizeConstraints
                End If
            ElseIf CostType > 0 Then
                .Text = Tab1.Text.Trim
                If NumConstaints = 0 Then
                    .ImageIndex = tabIconsEnum.tabIconsCost
                Else
                    .ImageIndex = tabIconsEnum.tabIconsCostConstraints
                End If
            ElseIf NumConstaints > 0 Then
                .ImageIndex = tabIconsEnum.tabIconsConstraints
                .Text = Tab1.Text.Trim
            Else
                .ImageIndex = tabIconsEnum.tabIconsNothing
                .Text = Tab1.Text.Trim
            End If
        End With

    End Sub
    ''' <summary>
    ''' Fills the list with titled sections: cost libraries used, energy cost libraries (pumps
    ''' only), cost multipliers, maximum cost groups (pumps and control valves) and service
    ''' duration. Every section except the energy one depends on ShowFullCostInfo. BindStart and
    ''' BindEnd enclose all the adds so the list is filled as one batch.
    ''' </summary>
    Friend Sub FillJctCostInfo(ByRef LocalList As RENVEVIAListBox, ByRef LocalJctObj As JunctionCommon)

        Dim CurDB As Integer
        Dim NumCostDBs As Integer
        Dim JctPtr As Integer
        Dim PercentString As String
        Dim Percentage As String

        ' In EXE_Mode, any failing step is skipped and the rest of the list, including BindEnd,
        ' still runs. Otherwise an error goes straight to the caller.
        If EXE_Mode Then On Error Resume Next
        LocalList.BindStart()

        With LocalJctObj
            If ShowFullCostInfo() Then
                LocalList.RENVEVIAListAdd("=== COST LIBRARIES USED ===", -1)
                ' False asks about the capital cost libraries; the energy section below passes
                ' True. When every connected library is selected, one summary line replaces the
                ' numbered entries.
                If .IsAllCostDBsSelected(False) Then
                    LocalList.RENVEVIAListAdd("All connected cost libraries", -1)
                Else
                    NumCostDBs = .NumCostDBsUsed
                    For CurDB = 1 To NumCostDBs
                        'Capital Cost
                        JctPtr = GetDBIndex(.CostDBDesc(CurDB))
                        If JctPtr > 0 Then
                            ' The inner With makes DatabaseObj(JctPtr) the implicit object, so the
                            ' junction's description has to be reached through LocalJctObj by name
                            ' in the lines below.
                            With DatabaseObj(JctPtr)
                                ' Field index 11 is checked for capital libraries and 15 for
                                ' energy libraries. A library that is loaded but lacks that
                                ' connection is listed with "(field disconnected)".
                                If .IsDBFieldConnected(11) Then
                                    ' Entries are numbered from 1 in the junction's own library
                                    ' order, for example "#2 - " followed by the second
                                    ' description.
                                    LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & LocalJctObj.CostDBDesc(CurDB), -1)
                                Else
                                    LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & LocalJctObj.CostDBDesc(CurDB) & " (field disconnected)", -1)
                                End If
                            End With
                        Else
                            LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & .CostDBDesc(CurDB) & " (disconnected)", -1)
                        End If
                    Next CurDB
                End If
            End If
            If LocalJctObj.JctType = JunctionTypeEnum.PUMP Then
                ' The blank separator is only needed when the capital section was printed above.
                ' Without full cost info, the energy header is the first line in the list.
                If ShowFullCostInfo() Then LocalList.RENVEVIAListAdd("", -1)
                LocalList.RENVEVIAListAdd("=== ENERGY COST LIBRARIES USED ===", -1)
                ' Whether or not full cost info is shown, pumps always get this energy section,
                ' and it follows the same pattern as the capital loop using the energy library
                ' list.
                If .IsAllCostDBsSelected(True) Then
                    LocalList.RENVEVIAListAdd("All connected energy cost libraries", -1)
                Else
                    NumCostDBs = .NumEnergyCostDBsUsed

                    For CurDB = 1 To NumCostDBs
                        'Energy Cost
                        JctPtr = GetDBIndex(.EnergyCostDBDesc(CurDB))
                        If JctPtr > 0 Then
                            With DatabaseObj(JctPtr)
                                If .IsDBFieldConnected(15) Then
                                    LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & LocalJctObj.EnergyCostDBDesc(CurDB), -1)
                                Else
                                    LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & LocalJctObj.EnergyCostDBDesc(CurDB) & " (field disconnected)", -1)
                                End If
                            End With
                        Else
                            LocalList.RENVEVIAListAdd("#" & ToSTR(CurDB) & " - " & .EnergyCostDBDesc(CurDB) & " (disconnected)", -1)
                        End If
                    Next CurDB
                End If
            End If

            If ShowFullCostInfo() Then
                ' The format depends on the multiplier units. With "Percent", 12.34 shows as "12.3
                ' %". With any other units, "0.###" shows 0.75 as "0.75" with no suffix.
                If .CostMultUnits = "Percent" Then
                    PercentString = "##0.#"
                    Percentage = " %"
                Else
                    PercentString = "0.###"
                    Percentage = ""
                End If
                LocalList.RENVEVIAListAdd("", -1)
                LocalList.RENVEVIAListAdd("=== COST MULTIPLIERS APPLIED ===", -1)
                ' Each line is a cost type name, a tab, then the formatted multiplier, which gives
                ' a two-column layout in the list.
                LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False) _
                 & vbTab & Format(.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaterial), PercentString) & Percentage, -1)
                LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False) _
                 & vbTab & Format(.GetCostMult(optobjCostTypeEnum.optobjCostTypeInstallation), PercentString) & Percentage, -1)
                LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False) _
                 & vbTab & Format(.GetCostMult(optobjCostTypeEnum.optobjCostTypeMaintenance), PercentString) & Percentage, -1)
                ' Operation cost is listed only for pumps, matching the energy library section
                ' above.
                If .JctType = JunctionTypeEnum.PUMP Then
                    LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation, False) _
                      & vbTab & Format(.GetCostMult(optobjCostTypeEnum.optobjCostTypeOperation), PercentString) & Percentage, -1)
                End If
            End If

            If ShowFullCostInfo() Then
                ' Maximum cost groups are shown only for pumps and control valves. The value comes
                ' from GetMaxCostGroup and is appended as returned, without formatting.
                If LocalJctObj.JctType = JunctionTypeEnum.PUMP Or LocalJctObj.JctType = JunctionTypeEnum.CONTROL_VALVE Then
                    LocalList.RENVEVIAListAdd("", -1)
                    LocalList.RENVEVIAListAdd("=== MAXIMUM COST GROUPS ===", -1)
                    LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False) _
                    & vbTab & .GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial), -1)
                    LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False) _
                     & vbTab & .GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation), -1)
                    LocalList.RENVEVIAListAdd(GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False) _
                     & vbTab & .GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance), -1)
                End If
            End If

            If ShowFullCostInfo() Then
                LocalList.RENVEVIAListAdd("", -1)
                LocalList.RENVEVIAListAdd("=== SERVICE DURATION ===", -1)
                ' -9999 marks a service start that was never set, and it displays as "None". This
                ' single-line If spans three physical lines through continuations, and its Else
                ' belongs to the same statement.
                If .ServiceStart <> -9999 Then _
                LocalList.RENVEVIAListAdd("Start" & vbTab & ToSTR(.ServiceStart) & " " & .ServiceUnits, -1) Else _
                LocalList.RENVEVIAListAdd("Start" & vbTab & "None", -1)
                ' The service end uses the same -9999 sentinel and the same layout as the start.
                If .ServiceEnd <> -9999 Then _
                LocalList.RENVEVIAListAdd("End" & vbTab & ToSTR(.ServiceEnd) & " " & .ServiceUnits, -1) Else _
                LocalList.RENVEVIAListAdd("End" & vbTab & "None", -1)
            End If
        End With
        LocalList.BindEnd()

    End Sub
    ''' <summary>
    ''' Builds a grid caption of the form "Y vs. X". The first part comes from the loss type: head
    ''' or pressure for the error type, or K, Cv or Kv. Cv and Kv are paired with head or pressure,
    ''' and every other loss type is paired with a flow quantity. For example, K with a volumetric
    ''' flow type and units "m3/s" gives "K vs. Volumetric Flow Rate (m3/s)".
    ''' </summary>
    Friend Function GEGridCommonString(ByVal LossType As Integer, ByRef PressureType As Integer, ByRef FlowType As Integer, ByRef PressureUnits As String, ByRef FlowUnits As String, Optional ByRef UseAbsolutePressure As Boolean = False) As String

        ' For the error loss type, both UseAbsolutePressure branches build the same text, so the
        ' flag only changes the second half for Cv and Kv. If LossType matches no branch, the
        ' result is still Nothing at this point, concatenation treats it as empty, and only the
        ' second half is returned.
        If LossType = ComponentLossTypeEnumError Then
            If UseAbsolutePressure Then
                If PressureType = dsCompGEPressureSpecificTypeEnumHead Then
                    GEGridCommonString = "Head (" & PressureUnits & ") vs. "
                ElseIf PressureType = dsCompGEPressureSpecificTypeEnumStatic Then
                    GEGridCommonString = "Pressure (" & PressureUnits & ") vs. "
                End If
            Else
                If PressureType = dsCompGEPressureSpecificTypeEnumHead Then
                    GEGridCommonString = "Head (" & PressureUnits & ") vs. "
                ElseIf PressureType = dsCompGEPressureSpecificTypeEnumStatic Then
                    GEGridCommonString = "Pressure (" & PressureUnits & ") vs. "
                End If
            End If
        ElseIf LossType = ComponentLossTypeEnumK Then
            GEGridCommonString = "K vs. "
        ElseIf LossType = ComponentLossTypeEnumCv Then
            GEGridCommonString = "Cv vs. "
        ElseIf LossType = ComponentLossTypeEnumKv Then
            GEGridCommonString = "Kv vs. "
        End If

        ' Cv and Kv are plotted against pressure. Without absolute pressure the label says
        ' "Delta", so Cv with static pressure in kPa gives "Cv vs. Delta Pressure (kPa)".
        If LossType = ComponentLossTypeEnumCv Or LossType = ComponentLossTypeEnumKv Then
            If UseAbsolutePressure Then
                If PressureType = dsCompGEPressureSpecificTypeEnumHead Then
                    GEGridCommonString = GEGridCommonString & "Head (" & PressureUnits & ")"
                ElseIf PressureType = dsCompGEPressureSpecificTypeEnumStatic Then
                    GEGridCommonString = GEGridCommonString & "Pressure (" & PressureUnits & ")"
                End If
            Else
                If PressureType = dsCompGEPressureSpecificTypeEnumHead Then
                    GEGridCommonString = GEGridCommonString & "Delta Head (" & PressureUnits & ")"
                ElseIf PressureType = dsCompGEPressureSpecificTypeEnumStatic Then
                    GEGridCommonString = GEGridCommonString & "Delta Pressure (" & PressureUnits & ")"
                End If
            End If
        Else
            ' All loss types except Cv and Kv get a flow axis here. A Reynolds number has no
            ' units, so FlowUnits is not used in that case.
            If FlowType = dsCompGEFlowSpecificTypeEnumQ Then
                GEGridCommonString = GEGridCommonString & "Volumetric Flow Rate (" & FlowUnits & ")"
            ElseIf FlowType = dsCompGEFlowSpecificTypeEnumM Then
                GEGridCommonString = GEGridCommonString & "Mass Flow Rate (" & FlowUnits & ")"
            ElseIf FlowType = dsCompGEFlowSpecificTypeEnumV Then
                GEGridCommonString = GEGridCommonString & "Velocity (" & FlowUnits & ")"
            ElseIf FlowType = dsCompGEFlowSpecificTypeEnumReynolds Then
                ' For example, the error type with static pressure in kPa and a Reynolds flow type
                ' gives "Pressure (kPa) vs. Reynolds Number".
                GEGridCommonString = GEGridCommonString & "Reynolds Number"
            End If
        End If

    End Function
    ''' <summary>
    ''' Returns the display name of an optimization event code. When QualifiedEventsOnly is True,
    ''' events tied to a component type return an empty string if the model has none of that type,
    ''' and callers use the empty string as a filter. Codes without a Case, such as the
    ''' solid-by-type and Greek-variable events, also return an empty string.
    ''' </summary>
    Friend Function GetEventText(ByRef LocalEvent As Integer, Optional ByRef QualifiedEventsOnly As Boolean = False) As String

        ' The empty default is what each Exit Function below returns when an event fails
        ' qualification.
        GetEventText = ""
        Select Case LocalEvent
            Case optEventTypeEnum.optEventTypeTimeAbs
                GetEventText = "Time Absolute"
            Case optEventTypeEnum.optEventTypeTimeDiff
                GetEventText = "Time Difference"
            Case optEventTypeEnum.optEventTypePressStaticAtPipe
                GetEventText = "Pressure Static at Pipe"
            Case optEventTypeEnum.optEventTypePressStagAtPipe
                GetEventText = "Pressure Stagnation at Pipe"
            Case optEventTypeEnum.optEventTypeMassFlowInPipe
                GetEventText = "Mass Flow Rate in Pipe"
            Case optEventTypeEnum.optEventTypeVolFlowInPipe
                GetEventText = "Volumetric Flow Rate in Pipe"
            Case optEventTypeEnum.optEventTypeVelocityInPipe
                GetEventText = "Velocity in Pipe"
            Case optEventTypeEnum.optEventTypeHGLAtPipe
                GetEventText = "HGL at Pipe"
            Case optEventTypeEnum.optEventTypeEGLAtPipe
                GetEventText = "EGL at Pipe"
            Case optEventTypeEnum.optEventTypeFanSpeed
                If QualifiedEventsOnly Then
                    ' The fan/compressor speed event is qualified by the count of PUMP junctions.
                    If NumberOfComponentTypes(JunctionTypeEnum.PUMP) = 0 Then Exit Function
                End If
                GetEventText = "Compressor/Fan Speed"
            Case optEventTypeEnum.optEventTypeCheckValveState
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) = 0 Then Exit Function
                End If
                GetEventText = "Check Valve State"
            Case optEventTypeEnum.optEventTypeReliefValveState
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) = 0 Then Exit Function
                End If
                GetEventText = "Relief Valve State"
            Case optEventTypeEnum.optEventTypeControlValveState
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) = 0 Then Exit Function
                End If
                GetEventText = "Control Valve State"
            Case optEventTypeEnum.optEventTypePressStaticAcrossJunction
                GetEventText = "Pressure Static Diff. at Junction"
            Case optEventTypeEnum.optEventTypePressStagAcrossJunction
                GetEventText = "Pressure Stag. Diff. at Junction"
            Case optEventTypeEnum.optEventTypeHGLAcrossJunction
                GetEventText = "HGL Diff. at Junction"
            Case optEventTypeEnum.optEventTypeEGLAcrossJunction
                GetEventText = "EGL Diff. at Junction"
            Case optEventTypeEnum.optEventTypePressStaticAcrossPipe
                GetEventText = "Pressure Static Diff. Between Pipes"
            Case optEventTypeEnum.optEventTypePressStagAcrossPipe
                GetEventText = "Pressure Stag. Diff. Between Pipes"
            Case optEventTypeEnum.optEventTypeHGLAcrossPipe
                GetEventText = "HGL Diff. Between Pipes"
            Case optEventTypeEnum.optEventTypeEGLAcrossPipe
                GetEventText = "EGL Diff. Between Pipes"
            Case optEventTypeEnum.optEventTypeSprayDischargeOutflow
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.SPRAY) = 0 Then Exit Function
                End If
                GetEventText = "Spray Discharge Outflow"
            Case optEventTypeEnum.optEventTypeTankPressure
                If QualifiedEventsOnly Then
                    ' All three tank events are qualified by the same TANK count check.
                    If NumberOfComponentTypes(JunctionTypeEnum.TANK) = 0 Then Exit Function
                End If
                GetEventText = "Tank Pressure"
            Case optEventTypeEnum.optEventTypeTankGasMass
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.TANK) = 0 Then Exit Function
                End If
                GetEventText = "Tank Gas Mass"
            Case optEventTypeEnum.optEventTypeTankTemperature
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(JunctionTypeEnum.TANK) = 0 Then Exit Function
                End If
                GetEventText = "Tank Temperature"
            Case optEventTypeEnum.optEventTypeValveOpenPercent
                If QualifiedEventsOnly Then
                    ' The event is excluded only when all three valve kinds are absent. The
                    ' non-short-circuit And evaluates every count even after one is nonzero.
                    If NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) = 0 _
                     And NumberOfComponentTypes(ComponentTypeButterflyValve) = 0 _
                     And NumberOfComponentTypes(ComponentTypeBallValve) = 0 Then Exit Function
                End If
                GetEventText = "Valve Open Percent"
            Case optEventTypeEnum.optEventTypeCv
                If QualifiedEventsOnly Then
                    ' Cv and Kv events need at least one butterfly, control, check or relief
                    ' valve. Ball valves count for valve open percent but not here.
                    If NumberOfComponentTypes(ComponentTypeButterflyValve) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) = 0 Then Exit Function
                End If
                GetEventText = "Cv"

            Case optEventTypeEnum.optEventTypeKv
                If QualifiedEventsOnly Then
                    If NumberOfComponentTypes(ComponentTypeButterflyValve) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.CONTROL_VALVE) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.CHECK_VALVE) = 0 _
                     And NumberOfComponentTypes(JunctionTypeEnum.RELIEF_VALVE) = 0 Then Exit Function
                End If
                GetEventText = "Kv"

            ' Multi-condition has no component requirement, so it is kept in qualified mode as
            ' well.
            Case optEventTypeEnum.optEventTypeMultiCondition
                GetEventText = "** Multi-Condition **"

        End Select

    End Function
    ''' <summary>
    ''' Returns the name of a comparison operator. The result is never given an initial value, so an
    ''' unmatched OpType returns Nothing rather than an empty string.
    ''' </summary>
    Friend Function GetOperatorText(ByRef OpType As Integer) As String

        Select Case OpType
            Case optOperatorTypeEnum.optOperatorTypeGreaterThan
                GetOperatorText = "Greater Than"
            Case optOperatorTypeEnum.optOperatorTypeGreaterThanOrEqual
                GetOperatorText = "Greater Than or Equal To"
            Case optOperatorTypeEnum.optOperatorTypeEqual
                GetOperatorText = "Equal To"
            Case optOperatorTypeEnum.optOperatorTypeLessThanOrEqual
                GetOperatorText = "Less Than or Equal To"
            Case optOperatorTypeEnum.optOperatorTypeLessThan
                GetOperatorText = "Less Than"
            Case optOperatorTypeEnum.optOperatorTypeStateEquals
                GetOperatorText = "State Equal To"
        End Select

    End Function
    ''' <summary>
    ''' Returns a valve state label. ControlValveFlag chooses between the control-valve states and
    ''' the ordinary open/close states. A state from the other set, or an unknown one, returns an
    ''' empty string.
    ''' </summary>
    Friend Function GetValveStateText(ByRef LocalState As Integer, Optional ByRef ControlValveFlag As Boolean = False) As String

        GetValveStateText = ""
        If ControlValveFlag Then
            Select Case LocalState
                Case optStateTypeEnum.optStateTypeControlling
                    GetValveStateText = "Controlling"
                Case optStateTypeEnum.optStateTypeLostControlOpen
                    GetValveStateText = "Lost Control, Fully Open"
                Case optStateTypeEnum.optStateTypeLostControlClosed
                    GetValveStateText = "Lost Control, Closed"
            End Select
        Else
            Select Case LocalState
                Case optStateTypeEnum.optStateTypeOpen
                    GetValveStateText = "Valve Open"
                Case optStateTypeEnum.optStateTypeClose
                    GetValveStateText = "Valve Closed"
                Case optStateTypeEnum.optStateTypeOpening
                    GetValveStateText = "Valve Start Opening"
                Case optStateTypeEnum.optStateTypeClosing
                    GetValveStateText = "Valve Start Closing"
            End Select
        End If

    End Function
    ''' <summary>
    ''' Rebuilds the event combo from codes 0 through 34. Each item's value is the event code
    ''' itself, so any code above 34 is never listed. An event must both apply to this application
    ''' and pass the qualified text check.
    ''' </summary>
    Friend Sub LoadEventsinCombo(ByRef LocalCombo As RENVEVIAComboBox)
        Dim Counter As Integer
        Dim LocalString As String
        With LocalCombo
            .BindStart()
            For Counter = 0 To 34
                If EventValidForApp(Counter) Then
                    ' The qualified text is used only as a filter. For an event that passes, the
                    ' unqualified text added below is the same string.
                    LocalString = GetEventText(Counter, True)
                    If LocalString <> "" Then .RENVEVIAListAdd(GetEventText(Counter, False), Counter)
                End If
            Next Counter
            ' BindEnd runs before the selection because the selection looks items up by text, and
            ' that needs the list to be fully populated.
            .BindEnd()
            ' The initial selection is the entry whose text equals the qualified name of event
            ' code 1.
            .RENVEVIAListSetSelectedItem(GetEventText(1, True), True)
        End With
    End Sub
    ''' <summary>
    ''' Decides which event codes this application offers. Cases without an assignment (HGL and EGL
    ''' events, solid-by-type, Greek variable) keep the False default, and so does any code not
    ''' listed. Spray discharge is set to False explicitly. LoadEventsinCombo applies this test
    ''' before the component-count test in GetEventText.
    ''' </summary>
    Friend Function EventValidForApp(ByRef LocalEvent As Integer) As Boolean

        EventValidForApp = False
        Select Case LocalEvent
            Case optEventTypeEnum.optEventTypeTimeAbs : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeTimeDiff : EventValidForApp = True
            Case optEventTypeEnum.optEventTypePressStaticAtPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypePressStagAtPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeMassFlowInPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeVolFlowInPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeVelocityInPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeHGLAtPipe
            Case optEventTypeEnum.optEventTypeEGLAtPipe
            Case optEventTypeEnum.optEventTypeFanSpeed : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeCheckValveState : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeReliefValveState : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeControlValveState : EventValidForApp = True
            Case optEventTypeEnum.optEventTypePressStaticAcrossJunction : EventValidForApp = True
            Case optEventTypeEnum.optEventTypePressStagAcrossJunction : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeHGLAcrossJunction
            Case optEventTypeEnum.optEventTypeEGLAcrossJunction
            Case optEventTypeEnum.optEventTypePressStaticAcrossPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypePressStagAcrossPipe : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeHGLAcrossPipe
            Case optEventTypeEnum.optEventTypeEGLAcrossPipe
            ' Spray discharge is excluded here even though GetEventText has a name and a
            ' qualification check for it.
            Case optEventTypeEnum.optEventTypeSprayDischargeOutflow : EventValidForApp = False
            Case optEventTypeEnum.optEventTypeTankPressure : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeTankTemperature : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeTankGasMass : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeSolidByType
            Case optEventTypeEnum.optEventTypeGreekVariable
            Case optEventTypeEnum.optEventTypeValveOpenPercent : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeCv : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeKv : EventValidForApp = True
            Case optEventTypeEnum.optEventTypeMultiCondition : EventValidForApp = True
        End Select

    End Function
#End Region

End Module
