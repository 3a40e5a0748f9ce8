' Fills a junction's property form from its junction object, and fills combo boxes, list boxes and
' checked list boxes with unit choices, custom junctions, workspace junctions and junction types.
' LoadCommonJctData reads the form's cFormJCTObj and hands unit work to LoadElevationData and
' LoadInitialPressureUnits. Those load a unit list first and then select a unit, so a stored value
' is shown only when its units are found in the list. The three junction-list routines share one
' path: count the matching junctions, collect their numbers from GlobalDeclarations.JctObj, sort
' them, map each number back to its array position with JctIndexFromTag, and add items between
' BindStart and BindEnd. Several routines switch to On Error Resume Next when EXE_Mode is set, so
' in that mode a failing statement is skipped instead of raised. Option Compare Text makes string
' comparisons here case-insensitive, including the name-versus-type-text test.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Junction_Mod

#Region " COMMON FORM DATA ROUTINES "

    Public Sub LoadCommonJctData(ByRef CurrentForm As iCommonJunctionForm)

        ' Any exception is logged in the Catch and stops the rest of the loading, so controls
        ' after the failing step keep whatever they held before.
        Try
            Dim JctElevHide As Boolean
            Dim JctTemperatureHide As Boolean
            Dim JctPressureHide As Boolean
            'Reset the component options after each component is loaded.
            With CurrentForm.cFormJCTObj
                ' Type 3 and all other types show both initial pressure and temperature. Types 2
                ' and 4 hide both, which skips the two blocks further down.
                Select Case .JctType
                    Case 3 : JctPressureHide = False : JctTemperatureHide = False
                    Case 2, 4 : JctPressureHide = True : JctTemperatureHide = True
                    Case Else : JctPressureHide = False : JctTemperatureHide = False
                End Select

                Select Case .JctType
                    Case 1, 2, 3, 4, 7, 11, 16, 19, 22, 23, 24, 25, 27 : JctElevHide = True
                    Case Else : JctElevHide = True
                End Select

                ' Elevation is always loaded, whatever the junction type. The value text is filled
                ' only if the stored units can be selected in the length-unit list.
                LoadElevationData(CurrentForm.cTXT_Elevation, CurrentForm.cCMB_ElevationUnits, .Elevation, .ElevationUnits)

                ' The same-elevation checkbox and the outlet elevation text are touched only when
                ' JctElevHide is False. When a second elevation is used, the box is unchecked and
                ' the outlet value is shown.
                If Not JctElevHide Then
                    If .SecondElevationUsed Then
                        CurrentForm.cCHK_ElevationSame.CheckState = CheckState.Unchecked
                        CurrentForm.cTXT_ElevationOut.Text = ToSTR(.ElevationOut)
                    Else
                        CurrentForm.cCHK_ElevationSame.CheckState = CheckState.Checked
                    End If
                End If

                ' The icon size list is rebuilt each time with the display text and its integer
                ' percentage as item data. "100%" is preselected, and the ImageSize block below
                ' may replace that selection.
                With CurrentForm.cCMB_IconSize
                    .BindStart()
                    .RENVEVIAListAdd("200%", 200)
                    .RENVEVIAListAdd("150%", 150)
                    .RENVEVIAListAdd("100%", 100)
                    .RENVEVIAListAdd("75%", 75)
                    .RENVEVIAListAdd("50%", 50)
                    .RENVEVIAListAdd("25%", 25)
                    .BindEnd()
                    .RENVEVIAListSetSelectedItem("100%", True)
                End With

                ' The pressure unit list is always loaded as pressure (Index 1), which selects the
                ' preferred pressure units. When the object has its own units and they can be
                ' selected, the stored initial pressure is shown. Otherwise the preferred units
                ' stay selected and the text is left as it was.
                If (Not JctPressureHide) Then
                    If UnitsExist(.InitialPressureUnits) Then
                        LoadInitialPressureUnits(1, CurrentForm.cCMB_InitialPressureUnits)
                        If Change_ComboBox_ListIndex(CurrentForm.cCMB_InitialPressureUnits, .InitialPressureUnits, False, False, False) = True Then
                            CurrentForm.cTXT_InitialPressure.Text = ToSTR(.InitialPressure)
                        End If
                    Else
                        LoadInitialPressureUnits(1, CurrentForm.cCMB_InitialPressureUnits)
                    End If
                End If

                ' With heat transfer modeled, the text is cleared first. The stored temperature is
                ' then shown only when its units exist and can be selected in the existing unit
                ' list, which is not reloaded here. Without heat transfer, the text, units and
                ' label are disabled instead.
                If Not JctTemperatureHide Then
                    If IsHeatTransferModeled() Then
                        CurrentForm.cTXT_InitialTemperature.Text = ""
                        If UnitsExist(.InitialTemperatureUnits) Then
                            If Change_ComboBox_ListIndex(CurrentForm.cCMB_InitialTemperatureUnits, .InitialTemperatureUnits, False, False, False) = True Then
                                CurrentForm.cTXT_InitialTemperature.Text = ToSTR(.InitialTemperature)
                            End If
                        End If
                    Else
                        EnableTextBox(CurrentForm.cTXT_InitialTemperature, False, True, True)
                        CurrentForm.cCMB_InitialTemperatureUnits.Enabled = False
                        CurrentForm.cLBL_InitialTemperature.Enabled = False
                    End If
                End If

                ' Type 27 skips the special-condition options entirely.
                If .JctType = 27 Then
                    'COMMENT: This stuff is not used.
                Else
                    ' Mapping of SpecialCondition to option buttons: 0 selects None; 2 selects
                    ' Alt1 for type 21 and Alt2 for others; 5 and 7 select Alt2; 6 selects Alt3
                    ' only for type 9; -1 changes nothing; any other value selects Alt1. For
                    ' example, SpecialCondition 6 on a type 4 junction leaves every option as it
                    ' was.
                    If .SpecialCondition = 0 Then
                        CurrentForm.cOPT_SpecialCondition_None.Checked = True
                    ElseIf .SpecialCondition = 2 Then
                        'Default
                        If .JctType = 21 Then
                            CurrentForm.cOPT_SpecialCondition_Alt1.Checked = True
                        Else
                            CurrentForm.cOPT_SpecialCondition_Alt2.Checked = True
                        End If
                    ElseIf .SpecialCondition = 5 Then
                        CurrentForm.cOPT_SpecialCondition_Alt2.Checked = True
                    ElseIf .SpecialCondition = 6 Then
                        If .JctType = 9 Then
                            CurrentForm.cOPT_SpecialCondition_Alt3.Checked = True
                        End If
                    ElseIf .SpecialCondition = 7 Then
                        CurrentForm.cOPT_SpecialCondition_Alt2.Checked = True
                    ElseIf .SpecialCondition = -1 Then
                        'Do Nothing
                    Else
                        CurrentForm.cOPT_SpecialCondition_Alt1.Checked = True
                    End If
                End If

                ' Values below the transientSpecConNone enum member skip this block. Inside it,
                ' only 0, 1 and 2 pick an option, so any other value leaves the transient options
                ' untouched.
                If .SpecificJunctionType.TransientSpecialCondition >= GlobalDeclarations.transientSpecConEnums.transientSpecConNone Then ' Issue 33718.
                    Select Case .SpecificJunctionType.TransientSpecialCondition
                        Case 0
                            CurrentForm.cOPT_ApplyTransientNone.Checked = True

                        Case 1
                            CurrentForm.cOPT_ApplyTransientIgnore.Checked = True

                        Case 2
                            CurrentForm.cOPT_ApplyTransientInfinitePipe.Checked = True

                    End Select
                End If

                ' ShowNameNum 1 shows only the number, 2 only the name, and 3 both. Other values
                ' leave both checkboxes as they were.
                If .ShowNameNum = 1 Then
                    CurrentForm.cCHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Checked
                    CurrentForm.cCHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Unchecked
                ElseIf .ShowNameNum = 2 Then
                    CurrentForm.cCHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Unchecked
                    CurrentForm.cCHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Checked
                ElseIf .ShowNameNum = 3 Then
                    CurrentForm.cCHK_DisplayNumber.CheckState = System.Windows.Forms.CheckState.Checked
                    CurrentForm.cCHK_DisplayName.CheckState = System.Windows.Forms.CheckState.Checked
                End If

                ' An empty stored color, a negative rotation or an icon index below 1 each falls
                ' back to the user default from the toolbox entry for this junction type. The
                ' preview is then drawn from the resolved values.
                Dim JctWSLabelColor As Color = .WSLabelColor
                If JctWSLabelColor.IsEmpty Then
                    JctWSLabelColor = ComponentData.ToolboxData(.JctType).UserDefaultColor
                End If
                Dim JctIconRotation As System.Drawing.RotateFlipType = .IconRotation
                If JctIconRotation < 0 Then JctIconRotation = ComponentData.ToolboxData(.JctType).UserDefaultRotation
                Dim JctIconIndex As Integer = .IconIndex
                If .IconIndex < 1 Then JctIconIndex = ComponentData.ToolboxData(.JctType).UserDefaultIcon
                'Moved the following line from above.
                CurrentForm.cIMG_Icon.Image = GetJunctionIcon(.JctType, JctIconIndex, JctIconRotation, JctWSLabelColor, False)
                ' The Tag keeps the raw stored IconIndex, not the resolved default. A value below
                ' 1 therefore stays in the Tag even though the preview shows the default icon.
                CurrentForm.cIMG_Icon.Tag = .IconIndex

                ' A negative ImageSize means the default size, so only the checkbox is set and the
                ' "100%" selection stays. Otherwise the size controls are enabled and the entry
                ' whose item data equals ImageSize is selected; for example, 150 matches the
                ' "150%" entry.
                If .ImageSize < 0 Then
                    CurrentForm.cCHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Checked
                Else
                    CurrentForm.cCHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked
                    CurrentForm.cLBL_IconSize.Enabled = True
                    CurrentForm.cCMB_IconSize.Enabled = True
                    CurrentForm.cCMB_IconSize.SelectedIndex = CurrentForm.cCMB_IconSize.RENVEVIAListGetIndex(CInt(.ImageSize))
                End If

                ' The design factor text is filled only for types that JctUsesDesignFactor
                ' accepts, so for other types it keeps its prior contents.
                If JctUsesDesignFactor(.JctType) Then
                    CurrentForm.cTXT_DesignFactorJct.Text = ToSTR(.DesignFactor)
                End If
                ' The notes are formatted by AddNotesCRLF before display. The resulting text is
                ' passed on so CheckNotesOnTab can reflect on cTab_Specs whether notes exist.
                CurrentForm.cTXT_Notes.Text = AddNotesCRLF(.Notes, "", True)
                CheckNotesOnTab(CurrentForm.cTab_Specs, CurrentForm.cTXT_Notes.Text)

            End With

            ' TabIndex is left alone while an optimization list is being set. Otherwise it is 1
            ' for type 2 and 0 for every other type.
            If Not GlobalDeclarations.SettingOptimizationList Then
                If CurrentForm.cFormJCTObj.JctType <> 2 Then
                    CurrentForm.cTab_Specs.TabIndex = 0
                Else
                    CurrentForm.cTab_Specs.TabIndex = 1
                End If
            End If

        Catch ex As Exception
            WriteLog(ex)
        End Try
    End Sub

#End Region

#Region " TEXT BOX LOADING ROUTINES "

    '    'NOTE: If this is changed, also change LoadEomData and LoadInitialConditionData.
    Public Sub LoadCustomData(ByRef Combo As RENVEVIAComboBox, ByVal JctType As Integer)

        ' In EXE_Mode errors are skipped statement by statement; outside it, an error propagates
        ' to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim I As Integer

        With Combo
            .BindStart()

            ' The first entry, with item data -1, depends only on whether any custom junctions
            ' exist at all, not on how many match JctType.
            If ComponentData.NumCustomJcts < 1 Then
                .RENVEVIAListAdd("What is this?", -1)
            Else
                .RENVEVIAListAdd("(None)", -1)
            End If
            For I = 1 To ComponentData.NumCustomJcts

                If ComponentData.CustomJctObj(I).JctType = JctType Then
                    If Not JctType = 8 Then
                        .RENVEVIAListAdd(ComponentData.CustomJctObj(I).CustomName, -1)
                    Else
                        .RENVEVIAListAdd(ComponentData.CustomJctObj(I).CustomName, I)
                    End If

                End If

            Next I
            .BindEnd()
            ' Nothing is preselected after the rebuild; the caller chooses the selection.
            .SelectedIndex = -1
        End With

    End Sub

    Public Sub LoadElevationData_DEAD(ByRef Elev_Text As TextBox, ByRef Elev_Units As RENVEVIAComboBox, ByRef JctElv As Single, ByRef JctElvUnits As String)
        'This routine will load the specified elevation value and units.
        'If units do not exist, default section units are used.  If a value does
        'not exist, a blank is displayed.

    End Sub

    ''' <summary>
    ''' The ByRef value and units are only read here, never written back.
    ''' </summary>
    Public Sub LoadElevationData(ByRef Elev_Text As TextBox, ByRef Elev_Units As UnitComboBox, ByRef JctElv As Single, ByRef JctElvUnits As String)
        'This routine will load the specified elevation value and units.
        'If units do not exist, default section units are used.  If a value does
        'not exist, a blank is displayed.

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The length-unit list must be loaded before the units can be selected.
        Load_Length_Units(Elev_Units)

        ' The text is blanked first, so a value is shown only when JctElvUnits is found in the
        ' list. Units that cannot be selected leave the box empty.
        Elev_Text.Text = ""
        If Change_ComboBox_ListIndex(Elev_Units, JctElvUnits, False, False, False) = True Then
            Elev_Text.Text = ToSTR(JctElv)
        End If

    End Sub

    Public Sub LoadFlowRateUnits_DEAD(ByVal Index As Integer, ByRef CMB_FlowUnits As RENVEVIAComboBox)
        'This routine will load the specified flow value and prefered units, 
        'if the unit is in the list.
        'Index = 0: Volumetric
        'Index = 1: Mass

    End Sub

    ''' <summary>
    ''' Index 0 loads volumetric units with preferred-unit slot 4. Index 1 loads mass units with
    ''' slot 5. Any other Index loads no list and leaves PreferredUnits unset.
    ''' </summary>
    Public Sub LoadFlowRateUnits(ByVal Index As Integer, ByRef CMB_FlowUnits As UnitComboBox)
        'This routine will load the specified flow value and prefered units, 
        'if the unit is in the list.
        'Index = 0: Volumetric
        'Index = 1: Mass

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim IndexValue As Integer
        Dim PreferredUnits As String

        If Index = 0 Then
            Load_VolumetricFlowRate_Units(CMB_FlowUnits)
            PreferredUnits = ComponentData.ParameterData.PreferredUnits(4)

        ElseIf Index = 1 Then
            Load_MassFlowRate_Units(CMB_FlowUnits)
            PreferredUnits = ComponentData.ParameterData.PreferredUnits(5)

        End If

        ' The preferred units are selected only when they are found (index 0 or more). Otherwise
        ' the list's existing selection is kept.
        IndexValue = CMB_FlowUnits.RENVEVIAListGetIndex(PreferredUnits)
        If IndexValue >= 0 Then CMB_FlowUnits.SelectedIndex = IndexValue

    End Sub

    Public Sub LoadInitialPressureUnits_DEAD(ByVal Index As Integer, ByRef CMB_InitialPressureUnits As RENVEVIAComboBox, Optional ByRef OnlyAbsolute As Boolean = False)
        'This routine will load the specified pressure value and prefered units, 
        'if the unit is in the list.
        'Index = 0: Head
        'Index = 1: Pressure

    End Sub

    ''' <summary>
    ''' Index 0 loads length (head) units with preferred slot 0. Index 1 loads either the
    ''' absolute-only or the full pressure list, depending on OnlyAbsolute, with preferred slot 6.
    ''' </summary>
    Public Sub LoadInitialPressureUnits(ByVal Index As Integer, ByRef CMB_InitialPressureUnits As UnitComboBox, Optional ByRef OnlyAbsolute As Boolean = False)
        'This routine will load the specified pressure value and prefered units, 
        'if the unit is in the list.
        'Index = 0: Head
        'Index = 1: Pressure

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim PreferredUnits As String

        If Index = 0 Then
            Load_Length_Units(CMB_InitialPressureUnits)
            PreferredUnits = ComponentData.ParameterData.PreferredUnits(0)

        ElseIf Index = 1 Then
            If OnlyAbsolute Then
                Load_PressureAbsolute_Units(CMB_InitialPressureUnits)
            Else
                Load_Pressure_Units(CMB_InitialPressureUnits)
            End If
            PreferredUnits = ComponentData.ParameterData.PreferredUnits(6)

        End If

        ' The result of the selection is ignored. If the preferred units are not in the list, the
        ' combo keeps whatever selection it had.
        Change_ComboBox_ListIndex(CMB_InitialPressureUnits, PreferredUnits, False, False, False)

    End Sub

    ''' <summary>
    ''' Each item shows the junction's number and name. Its item data is either the junction number
    ''' (ItemDataTag True) or its position in GlobalDeclarations.JctObj (False), and callers must
    ''' read it with the same setting they passed.
    ''' </summary>
    Public Sub LoadJctsIntoCombo(ByRef CMB_Junctions As RENVEVIAComboBox, ByVal JType As Integer, ByRef PreSelect As Boolean, Optional ByRef DontShowTag As Integer = 0, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef DirectionalTypeJctsOnly As Boolean = False, Optional ByRef ClearList As Boolean = True, Optional ByRef ShowJctType As Boolean = False)
        'Display Junction Name and number in list starting with first node passed 
        'Also exclude any junction in the same group

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim I, J, Y As Integer
        Dim JctIndex() As Integer, JctTxt As String
        Dim SelectedCount As Integer

        'If we have a junction type then determine the number of that type of junction
        'that are in the current section.  Otherwise, use all junctions in the section.
        If JType <> 0 Then
            ' Y is the number of entries to collect: the count of junctions of type JType, or
            ' every junction when JType is 0. The "All Junctions" entry from LoadJctTypes uses
            ' data 0 to select the second case.
            Y = ComponentData.NumberOfComponentTypes(JType)
        Else
            Y = GlobalDeclarations.MaxJctIndex
        End If

        ' With nothing to list, the combo is emptied only when ClearList is set, and the routine
        ' exits without changing the selection.
        If Y = 0 Then
            If ClearList Then
                CMB_Junctions.BindStart()
                CMB_Junctions.BindEnd()
            End If
            Exit Sub
        End If

        ' JctIndex runs from 0 to Y and is filled from 1, so slot 0 is unused. When JType is 0, Y
        ' equals MaxJctIndex, so each junction's number lands at its own position I. When
        ' filtering, J counts the matches into the slots 1 to Y.
        ReDim JctIndex(Y)
        J = 0

        For I = 1 To GlobalDeclarations.MaxJctIndex
            'Here is where the type filter is used if a valid type is passed.
            If JType = 0 Then
                JctIndex(I) = GlobalDeclarations.JctObj(I).Number
            ElseIf GlobalDeclarations.JctObj(I).JctType = JType Then
                J = J + 1
                JctIndex(J) = GlobalDeclarations.JctObj(I).Number
            End If
        Next I
        ' Only slots 1 to Y are passed to Sort_Integer_Array, and the items are added in the
        ' resulting order.
        Sort_Integer_Array(JctIndex, Y)
        SelectedCount = GlobalDeclarations.SelectedObjs.NumSelectedJcts

        With CMB_Junctions
            ' With ClearList False, BindStart is skipped and the new items are appended to the
            ' existing ones, while BindEnd below still runs.
            If ClearList Then .BindStart()
            For J = 1 To Y
                ' The number in DontShowTag is skipped. Each remaining number is converted back to
                ' an array position with JctIndexFromTag.
                If (Not DontShowTag = JctIndex(J)) Then
                    I = JctIndexFromTag(JctIndex(J))
                    ' VB precedence groups this as (I > 0 And Not DirectionalTypeJctsOnly) Or
                    ' (DirectionalTypeJctsOnly And directional). Without the filter, any positive
                    ' position passes; with it, only directional junctions pass.
                    If I > 0 And Not DirectionalTypeJctsOnly Or (DirectionalTypeJctsOnly And GlobalDeclarations.JctObj(I).SpecificJunctionType.JctDirectionalType) Then
                        JctTxt = GlobalDeclarations.JctObj(I).NumberAndName(False, 1, False)
                        If ShowJctType Then
                            ' The type text is appended in parentheses only when the name differs
                            ' from the type's text. Under Option Compare Text that test ignores
                            ' case, so a name matching the type text in any case gets no suffix.
                            If GlobalDeclarations.JctObj(I).Name <> ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType) Then
                                JctTxt = JctTxt & " " & AddParen(ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType), False)
                            End If
                        End If
                        If ItemDataTag Then
                            .RENVEVIAListAdd(JctTxt, JctIndex(J))
                        Else
                            .RENVEVIAListAdd(JctTxt, I)
                        End If
                    End If
                End If
            Next J
            .BindEnd()
        End With

        With CMB_Junctions
            ' PreSelect picks the first item in sorted order, or clears the selection when the
            ' list is empty.
            If PreSelect Then
                If .RENVEVIAList.Count > 0 Then
                    .SelectedItem = .RENVEVIAList(0)
                Else
                    .SelectedIndex = -1
                End If
            Else
                .SelectedIndex = -1
            End If
        End With

        Exit Sub
        Stop
        Resume Next

    End Sub

    ''' <summary>
    ''' Works like LoadJctsIntoCombo, but the text is the junction number, a tab and the name.
    ''' Junctions that are currently selected are also selected in the list.
    ''' </summary>
    Public Sub LoadJctsIntoList(ByRef LST_Junctions As RENVEVIAListBox, ByVal JType As Integer, ByRef PreSelect As Boolean, Optional ByRef DontShowTag As Integer = 0, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef DirectionalTypeJctsOnly As Boolean = False, Optional ByRef ClearList As Boolean = True, Optional ByRef ShowJctType As Boolean = False)
        'Display Junction Name and number in list starting with first node passed 
        'Also exclude any junction in the same group

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim I As Integer
        Dim X, SelectedCount, NumTypes As Integer
        Dim JctIndex() As Integer
        Dim JctTxt As String

        'If we have a junction type then determine the number of that type of junction
        'that are in the current section.  Otherwise, use all junctions in the section.
        If JType <> 0 Then
            NumTypes = ComponentData.NumberOfComponentTypes(JType)
        Else
            NumTypes = GlobalDeclarations.MaxJctIndex
        End If

        If NumTypes = 0 Then
            If ClearList Then
                LST_Junctions.BindStart()
                LST_Junctions.BindEnd()
            End If
            Exit Sub
        End If

        ReDim JctIndex(NumTypes)
        X = 0

        For I = 1 To GlobalDeclarations.MaxJctIndex
            'Here is where the type filter is used if a valid type is passed.
            If JType = 0 Then
                JctIndex(I) = GlobalDeclarations.JctObj(I).Number
            ElseIf GlobalDeclarations.JctObj(I).JctType = JType Then
                X = X + 1
                JctIndex(X) = GlobalDeclarations.JctObj(I).Number
            End If
        Next I
        Sort_Integer_Array(JctIndex, NumTypes)
        SelectedCount = GlobalDeclarations.SelectedObjs.NumSelectedJcts

        With LST_Junctions
            If ClearList Then .BindStart()

            For X = 1 To NumTypes
                If (Not DontShowTag = JctIndex(X)) Then
                    I = JctIndexFromTag(JctIndex(X))
                    If I > 0 And Not DirectionalTypeJctsOnly Or (DirectionalTypeJctsOnly And GlobalDeclarations.JctObj(I).SpecificJunctionType.JctDirectionalType) Then
                        ' The tab character, Chr(9), separates the number from the name in the
                        ' item text.
                        JctTxt = ToSTR(JctIndex(X)) & Chr(9) & GlobalDeclarations.JctObj(I).Name
                        If ShowJctType Then
                            If GlobalDeclarations.JctObj(I).Name <> ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType) Then
                                JctTxt = JctTxt & " " & AddParen(ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType), False)
                            End If
                        End If
                        If ItemDataTag Then
                            .RENVEVIAListAdd(JctTxt, JctIndex(X))
                        Else
                            .RENVEVIAListAdd(JctTxt, I)
                        End If
                        ' BindEnd is called here so the item just added can be selected. It is the
                        ' last entry in RENVEVIAList.
                        If SelectedCount > 0 And PreSelect = True Then
                            .BindEnd()
                            If JctSelected(I) = -1 Then
                                .SelectedItem = .RENVEVIAList(.RENVEVIAList.Count - 1)
                                SelectedCount = SelectedCount - 1
                            End If
                        End If
                    End If
                End If
            Next X

            .BindEnd()
        End With

        With LST_Junctions
            ' This runs after the per-item selection above, and with PreSelect set it also assigns
            ' the first item as SelectedItem.
            If PreSelect Then
                If .RENVEVIAList.Count > 0 Then
                    .SelectedItem = .RENVEVIAList(0)
                Else
                    .SelectedIndex = -1
                End If

            Else
                .SelectedIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Checked-list version: items are checked instead of selected, the list can be limited to one
    ''' layer, and each item's earlier checked state is kept across the rebuild.
    ''' </summary>
    Public Sub LoadJctsIntoList(ByRef LST_Junctions As RENVEVIACheckedListBox, ByVal JType As Integer, ByRef PreSelect As Boolean, Optional ByRef DontShowTag As Integer = 0, Optional ByRef ItemDataTag As Boolean = False, Optional ByRef DirectionalTypeJctsOnly As Boolean = False, Optional ByRef ClearList As Boolean = True, Optional ByRef ShowJctType As Boolean = False, Optional ByVal LayerID As Integer = -1)

        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Save checked state.

        Dim I As Integer
        Dim X, SelectedCount, NumTypes As Integer
        Dim JctIndex() As Integer
        Dim JctTxt As String
        ' The checked state is recorded by item Value before the list is rebuilt, and restored
        ' after it. Dictionary.Add throws if two current items share a Value.
        Dim SavedCheckedState As New Dictionary(Of Integer, Boolean)

        ' VB names are case-insensitive, so x and X are the same loop variable.
        For x = 0 To LST_Junctions.Items.Count - 1
            SavedCheckedState.Add(LST_Junctions.RENVEVIAList(x).Value, LST_Junctions.GetItemChecked(x))
        Next x

        'If we have a junction type then determine the number of that type of junction
        'that are in the current section.  Otherwise, use all junctions in the section.
        If JType <> 0 Then
            NumTypes = ComponentData.NumberOfComponentTypes(JType)
        Else
            NumTypes = GlobalDeclarations.MaxJctIndex
        End If

        If NumTypes = 0 Then
            If ClearList Then
                LST_Junctions.BindStart()
                LST_Junctions.BindEnd()
            End If
            Exit Sub
        End If

        ReDim JctIndex(NumTypes)
        X = 0

        For I = 1 To GlobalDeclarations.MaxJctIndex
            'Here is where the type filter is used if a valid type is passed.
            If JType = 0 Then
                JctIndex(I) = GlobalDeclarations.JctObj(I).Number
            ElseIf GlobalDeclarations.JctObj(I).JctType = JType Then
                X = X + 1
                JctIndex(X) = GlobalDeclarations.JctObj(I).Number
            End If
        Next I
        Sort_Integer_Array(JctIndex, NumTypes)
        SelectedCount = GlobalDeclarations.SelectedObjs.NumSelectedJcts

        With LST_Junctions

            ' The list is hidden while it is rebuilt and shown again at the end.
            .Visible = False
            If ClearList Then .BindStart()

            For X = 1 To NumTypes
                ' A LayerID above 0 keeps only junctions that JctExistsInLayer reports for that
                ' layer. The default of -1 disables this filter.
                If LayerID > 0 Then
                    If Not Workspace_Layers_Module.JctExistsInLayer(LayerID, JctIndex(X)) Then
                        Continue For
                    End If
                End If

                If (Not DontShowTag = JctIndex(X)) Then
                    I = JctIndexFromTag(JctIndex(X))
                    If I > 0 And Not DirectionalTypeJctsOnly Or (DirectionalTypeJctsOnly And GlobalDeclarations.JctObj(I).SpecificJunctionType.JctDirectionalType) Then
                        JctTxt = ToSTR(JctIndex(X)) & Chr(9) & GlobalDeclarations.JctObj(I).Name
                        If ShowJctType Then
                            If GlobalDeclarations.JctObj(I).Name <> ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType) Then
                                JctTxt = JctTxt & " " & AddParen(ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(I).JctType), False)
                            End If
                        End If
                        If ItemDataTag Then
                            .RENVEVIAListAdd(JctTxt, JctIndex(X))
                        Else
                            .RENVEVIAListAdd(JctTxt, I)
                        End If
                    End If
                End If
            Next X

            .BindEnd()

            If PreSelect Then
                ' RENVEVIAList is zero-based, so item X is read at X - 1. Checking stops once
                ' SelectedCount reaches 0.
                For X = 1 To .RENVEVIAList.Count
                    If SelectedCount > 0 Then
                        ' The item Value is passed to JctSelected as an array position, which it
                        ' is when ItemDataTag is False. The checked item is found again by that
                        ' Value through RENVEVIAListGetIndex.
                        I = .RENVEVIAList(X - 1).Value
                        If JctSelected(I) = -1 Then
                            .SetItemChecked(.RENVEVIAListGetIndex(I), True)
                            SelectedCount = SelectedCount - 1
                        End If
                    End If
                Next
            End If

            ' The saved states are applied after PreSelect, so for any item that was already in
            ' the list, its earlier checked state overrides the workspace selection. Only new
            ' items keep the preselected check.
            For x = 0 To LST_Junctions.Items.Count - 1
                If SavedCheckedState.ContainsKey(LST_Junctions.RENVEVIAList(x).Value) Then
                    LST_Junctions.SetItemChecked(x, SavedCheckedState(LST_Junctions.RENVEVIAList(x).Value))
                End If
            Next x

            .Visible = True
            .SelectedIndex = -1

        End With

    End Sub

    ''' <summary>
    ''' Types 1 to 29 are offered when IsJctTypeValidForApp accepts them. A type is listed if at
    ''' least one junction of it exists, or for every valid type when LoadAllAvailableTypes is set.
    ''' Item data is the type number, and the optional "All Junctions" entry uses 0.
    ''' </summary>
    Friend Sub LoadJctTypes(ByRef Combo As RENVEVIAComboBox, Optional ByRef AddAll As Boolean = True, Optional ByRef FromFindForm As Boolean = False, Optional LoadAllAvailableTypes As Boolean = False)
        ' This is a multi-purpose application.  The App version affects the values.

        Dim I As Integer

        With Combo
            .BindStart()
            If AddAll Then
                .RENVEVIAListAdd("All Junctions", 0)
            End If

            For I = 1 To 29
                If IsJctTypeValidForApp(I) Then
                    If ComponentData.NumberOfComponentTypes(I) > 0 Then
                        .RENVEVIAListAdd(ComponentData.JunctionTypeText(I), I)
                    ElseIf LoadAllAvailableTypes Then
                        .RENVEVIAListAdd(ComponentData.JunctionTypeText(I), I)
                    End If
                End If
            Next
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' Fills two parallel arrays of type names and type numbers from position 1, slot 0 unused, and
    ''' returns their count in ArraySize. For example, if only types 3 and 5 exist and are valid,
    ''' ArraySize is 2 and JctTypeIndex holds 3 and 5 before sorting.
    ''' </summary>
    Friend Sub FillJctTypeArray(ByRef ArraySize As Integer, ByRef JctTypeName() As String, ByRef JctTypeIndex() As Integer, Optional ByRef OnlyExistingType As Boolean = True, Optional ByRef SortArray As Boolean = True, Optional ByRef ChangeLanguage As Boolean = False)
        'This is a multiple use routine.  If the program version changes, it affects the available values.

        Dim I As Integer

        ' ArraySize is reset, and each match grows both arrays by one with ReDim Preserve so that
        ' earlier entries are kept.
        ArraySize = 0

        For I = 1 To 29
            If IsJctTypeValidForApp(I) Then
                If ComponentData.NumberOfComponentTypes(I) > 0 Or (Not OnlyExistingType) Then
                    ArraySize = ArraySize + 1
                    ReDim Preserve JctTypeName(ArraySize)
                    ReDim Preserve JctTypeIndex(ArraySize)
                    ' With ChangeLanguage set, the type text is used as the key for a lookup in
                    ' the junction-type language group, and the result is stored instead of the
                    ' raw text.
                    If ChangeLanguage Then
                        JctTypeName(ArraySize) = LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(I), "", "", "", "", "", "")
                    Else
                        JctTypeName(ArraySize) = ComponentData.JunctionTypeText(I)
                    End If
                    JctTypeIndex(ArraySize) = I
                End If
            End If
        Next

        ' The names are sorted with the type numbers carried along, so each name keeps its type
        ' number. Only positions up to ArraySize are passed.
        If SortArray Then Sort_String_Array_With_IntegerData(JctTypeName, JctTypeIndex, ArraySize)

    End Sub

    ''NOTE: If this is changed, also change LoadEomData and LoadInitialConditionData.
    Public Function PopupCommonString(ByVal LossType As Integer, ByRef PressureType As Integer, ByRef FlowType As Integer, ByRef PressureUnits As String, ByRef FlowUnits As String) As String

        '*** Pressure Drop Type Declarations
        'General Data for Mixer and General Loss Types
        'DeltaP is fixed value specified using different input options such as head, pressure, K as constant values
        'Delta Pressure or Delta Head is a variable pressure drop specified with a mixer coefficient to
        'compute pressure drop with flow rate. 
        'Velocity and Reynolds number are variable delta pressures specified for the coefficient to compute
        'pressure drop with flow-rate.
        'K, Cv, Kv are pressure drop coefficients for Major, Control, and Valve Junctions specified with delta head or pressure

        If LossType = 3 Then 'Delta Pressures or Delta Head
            ' For LossType 3, PressureType 0, 1 and 8 choose the head, pressure or
            ' compression-ratio wording for the first part. Any other PressureType leaves the
            ' first part unset.
            If PressureType = 0 Then
                PopupCommonString = "Variable: Delta Head (" & PressureUnits & ") vs. "
            ElseIf PressureType = 1 Then
                PopupCommonString = "Variable: Delta Pressure (" & PressureUnits & ") vs. "
            ElseIf PressureType = 8 Then
                ' Issue 5080
                PopupCommonString = "Variable: Compression Ratio (" & PressureUnits & ") vs. "
            End If

        ElseIf LossType = 2 Then
            PopupCommonString = "Variable: K vs. "

        ElseIf LossType = 5 Then
            PopupCommonString = "Variable: Cv vs. "

        ElseIf LossType = 8 Then
            PopupCommonString = "Variable: Kv vs. "
        End If

        ' Cv and Kv are plotted against a pressure drop, so for them PressureType chooses the
        ' second part. All other loss types use FlowType. For example, LossType 5 with
        ' PressureType 1 and units "psi" gives "Variable: Cv vs. Delta Pressure (psi)". LossType 3
        ' with PressureType 0, units "ft" and FlowType 3 gives "Variable: Delta Head (ft) vs.
        ' Reynolds Number".
        If LossType = 5 Or LossType = 8 Then
            If PressureType = 0 Then
                PopupCommonString = PopupCommonString & "Delta Head (" & PressureUnits & ")"
            ElseIf PressureType = 1 Then
                PopupCommonString = PopupCommonString & "Delta Pressure (" & PressureUnits & ")"
            End If
        Else
            ' For an unrecognized LossType the first part is Nothing, which VB's & treats as an
            ' empty string, so the result is just the second part. The ByRef arguments are only
            ' read here.
            If FlowType = 0 Then
                PopupCommonString = PopupCommonString & "Volumetric Flow Rate (" & FlowUnits & ")"
            ElseIf FlowType = 1 Then
                PopupCommonString = PopupCommonString & "Mass Flow Rate (" & FlowUnits & ")"
            ElseIf FlowType = 2 Then
                PopupCommonString = PopupCommonString & "Velocity (" & FlowUnits & ")"
            ElseIf FlowType = 3 Then
                PopupCommonString = PopupCommonString & "Reynolds Number"

            End If
        End If

    End Function

#End Region

End Module
