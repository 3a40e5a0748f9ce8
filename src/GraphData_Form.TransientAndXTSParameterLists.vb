' Keeps the parameter and unit pickers of the graph data form in step for transient junction,
' transient pipe and XTS graphs, and turns pipe selections into tag arrays or lists. Changing a
' parameter combo marks the titles, legend and Y axis dirty. It then looks up that parameter's
' unit type in the ComponentData output tables, reloads the paired unit combo and tries to
' reselect the unit that was shown before. Changing the XTS component type reloads the objects and
' both Y parameter lists, rebuilds the parameter tree through LoadXTSParameters, and then runs the
' Y parameter handler directly for both axes. Most handlers end by setting DirtySet and calling
' ValidateMe.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Select Data from Grid for Graphing"


    ''' <summary>
    ''' Handles both the Y and the Y2 junction parameter combos. The sender decides which unit combo
    ''' is rebuilt. If nothing is selected but items exist, the first item is forced so that a unit
    ''' list can still be loaded.
    ''' </summary>
    Private Sub cmb_TransientJunctionsParameter_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_TransientJunctionsParameter.SelectedIndexChanged, cmb_TransientJunctionsParameterY2.SelectedIndexChanged
        Dim Sender As RENVEVIAComboBox = eventSender
        Dim UnitCombo As UnitComboBox
        If Sender Is cmb_TransientJunctionsParameter Then
            UnitCombo = cmb_TransientJunctionsYUnits
        Else
            UnitCombo = cmb_TransientJunctionsY2Units
        End If


10:     If EXE_Mode Then On Error Resume Next

12:     DirtyLeftTitle = True
14:     DirtyLegend = True
16:     DirtyGraphTitle = True
18:     DirtyYAxis = True

22:     If Sender.SelectedIndex = -1 And Sender.Items.Count > 0 Then
24:         Sender.SelectedIndex = 0
        End If

        Dim Changed As Boolean = False
        ' The unit text is captured before the unit combo is reloaded, so
        ' Change_ComboBox_ListIndex can reselect the same unit when the new list still offers it.
        Dim PrevJctTransGraphOutputParamsYUnits As String
        PrevJctTransGraphOutputParamsYUnits = UnitCombo.Text

        With Sender
28:         If .SelectedIndex < 0 Then Exit Sub

            ' The selected item's Value is an index into ComponentData.JctTransGraphOutputParams,
            ' or -1 for the Time entry, which has no units and leaves the unit combo untouched.
            Dim JctTransGraphOutputParamsEnum As Integer '--- type as OutputParameterEnum is locked in the output parameter list

30:         JctTransGraphOutputParamsEnum = Sender.Items(.SelectedIndex).Value

32:         If JctTransGraphOutputParamsEnum = -1 Then '-- Time has no units
            Else

                Dim category As Integer
                ' A UnitType of -1 marks a parameter without units. In that case the unit combo
                ' only gets an empty BindStart/BindEnd pass and no unit list is loaded.
                category = ComponentData.JctTransGraphOutputParams(JctTransGraphOutputParamsEnum).UnitType
                If category = -1 Then
                    UnitCombo.BindStart()
                    UnitCombo.BindEnd()
                Else
                    ' Selected repeats the UnitType just read into category and is handed to the
                    ' loader together with the parameter index.
                    Dim Selected As Integer = ComponentData.JctTransGraphOutputParams(JctTransGraphOutputParamsEnum).UnitType
                    LoadJctTransientComboBox(UnitCombo, JctTransGraphOutputParamsEnum, Selected)
                    ' The previous unit text is reapplied only if the freshly loaded list contains
                    ' it; otherwise the loader's choice stays selected.
                    Changed = Change_ComboBox_ListIndex(UnitCombo, PrevJctTransGraphOutputParamsYUnits, False, False, False)
                    ' DirtySet is raised only on this unit-loading branch, so selecting Time or a
                    ' unitless parameter does not mark the set dirty here.
                    DirtySet = True
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pipe counterpart of the junction handler, shared by the Y and Y2 pipe parameter combos.
    ''' Unlike the junction handler, it clears the unit list for Time (-1) and for unitless
    ''' parameters. When the parameter list is empty, it clears both unit combos whichever sender
    ''' fired. DirtySet is raised whenever the parameter list has items.
    ''' </summary>
    Private Sub cmb_TransientPipeParameters_SelectedIndexChanged(ByVal o As Object, ByVal eventArgs As System.EventArgs) Handles cmb_TransientPipeParameters.SelectedIndexChanged, cmb_TransientPipeParametersY2.SelectedIndexChanged

        ' Sender is declared as the concrete combo type and is assigned below from whichever
        ' control matches o.
        Dim Sender As RENVEVIAComboBox

        Dim IsChanged As Boolean
        Dim Selected As Integer, category As Integer
        Dim Header As String

18:     DirtyLeftTitle = True
20:     DirtyLegend = True
22:     DirtyGraphTitle = True
24:     DirtyYAxis = True

        Dim PipeTransOutputUnitsY1 As String
        Dim UnitCombo As UnitComboBox

26:     If o Is cmb_TransientPipeParameters Then
            ' Any sender other than the Y combo is treated as the Y2 combo.
            Sender = cmb_TransientPipeParameters
            UnitCombo = cmb_TransientPipeYUnits
        Else
            Sender = cmb_TransientPipeParametersY2
            UnitCombo = cmb_TransientPipeYUnitsY2
        End If
28:     If Sender.Items.Count = 0 Then
30:         cmb_TransientPipeYUnits.RENVEVIAList.Clear()
32:         cmb_TransientPipeYUnitsY2.RENVEVIAList.Clear()
        Else

            ' With no unit selected, the previous unit name is an empty string, so the restore
            ' step after reloading has nothing to match.
            If UnitCombo.SelectedIndex = -1 Then
                PipeTransOutputUnitsY1 = ""
            Else
                PipeTransOutputUnitsY1 = UnitCombo.RENVEVIAListSelectedNameText
            End If
        ' Selected is the item's Value, an index into ComponentData.PipeTransOutputParams;
        ' HeaderNoUnits from that entry is passed to the loader along with the index.
        With Sender
38:         If .SelectedIndex > -1 Then
40:             Selected = Sender.SelectedItem.value
42:             If Selected = -1 Then
44:                 UnitCombo.RENVEVIAList.Clear()
                Else
48:                 category = ComponentData.PipeTransOutputParams(Selected).UnitType
50:                 If category = -1 Then
52:                     UnitCombo.RENVEVIAList.Clear()
                    Else
56:                     Header = ComponentData.PipeTransOutputParams(Selected).HeaderNoUnits
58:                     LoadPipeTransientGraphComboBox(UnitCombo, Selected, Header)
60:                     IsChanged = Change_ComboBox_ListIndex(UnitCombo, PipeTransOutputUnitsY1, False, False, False)

                    End If
                End If
            End If
        End With

64:         DirtySet = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the solutions parameter checked list from the pipe output table or the junction output
    ''' table, depending on the components filter. Each added entry carries its table index as its
    ''' value. Entries with DisplayStatus above 0 are always offered. Entries with DisplayStatus 0
    ''' are offered only when the solutions parameter combo is at index 1. Negative statuses are
    ''' never offered.
    ''' </summary>
    Private Sub Load_ListBoxes()

        Dim tmpPipeParameter As Boolean
        Dim EnableUserParameters As Boolean
        Dim ParamIndex As Integer
        Dim udtThisParameter As OutputParameter

6:      chklst_SolutionsParameters.RENVEVIAList.Clear()

        ' Index 0 of the solutions parameter combo sets tmpPipeParameter False and index 1 sets it
        ' True; this flag admits the DisplayStatus 0 entries.
        Select Case cmb_SolutionsParameter.SelectedIndex
            Case 0
                tmpPipeParameter = False
            Case 1
                tmpPipeParameter = True
        End Select


        Select Case cmb_SolutionsComponentsFilter.SelectedIndex '--- param list of components = 0, nodes = 1 (index)
            Case 0
                ' Walks pipe output parameters 1 through 198; slot 0 of the table is never
                ' visited.
                For ParamIndex = 1 To 198
                    udtThisParameter = ComponentData.PipeOutputParams(ParamIndex)
                    ' Example: an entry with DisplayStatus 0 is skipped when tmpPipeParameter is
                    ' False (0 > 0 fails and the second term is False), and added when it is True
                    ' (0 >= 0). An entry with status 2 is added either way.
                    EnableUserParameters = (udtThisParameter.DisplayStatus > 0) Or (tmpPipeParameter And (udtThisParameter.DisplayStatus >= 0))
                    If EnableUserParameters Then
                        Select Case ParamIndex
                            ' These three pipe parameter indices are left out no matter what their
                            ' display status is.
                            Case 56, 57, 114
                                'pass
                            Case Else
                                chklst_SolutionsParameters.RENVEVIAListAdd(udtThisParameter.OutputCtrlName, ParamIndex)
                        End Select
                    End If
                Next
            Case 1
                ' The junction table is walked from 1 through 70, and indices 31, 32 and 40 are
                ' skipped in the same way.
                For ParamIndex = 1 To 70
                    udtThisParameter = ComponentData.JctOutputParams(ParamIndex)
                    EnableUserParameters = (udtThisParameter.DisplayStatus > 0) Or (tmpPipeParameter And (udtThisParameter.DisplayStatus >= 0))
                    If EnableUserParameters Then
                        Select Case ParamIndex
                            Case 31, 32, 40
                                'pass
                            Case Else
                                chklst_SolutionsParameters.RENVEVIAListAdd(udtThisParameter.OutputCtrlName, ParamIndex)
                        End Select
                    End If
                Next
        End Select '--- type of component (pipe, pump, jct, etc)

    End Sub

    ''' <summary>
    ''' Returns False in every case.
    ''' </summary>
    Private Function IsSteadyCrossplotAllowed() As Boolean

500:     IsSteadyCrossplotAllowed = False

    End Function

    ''' <summary>
    ''' Makes sure one flow-range option is chosen, defaulting to automatic when neither is checked.
    ''' The pump selection is then revalidated with ValidateMe.
    ''' </summary>
    Private Sub LST_SinglePumps_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lst_PvSSinglePumps.SelectedIndexChanged

4:      If Not opt_PvSFlowRangeAutomatic.Checked And Not opt_PvSFlowRangeUser.Checked Then
6:          opt_PvSFlowRangeAutomatic.Checked = True
        End If
        ' Assigning Checked raises CheckedChanged only when the value actually changes. The direct
        ' call makes the automatic handling run again for the new pump selection even when the
        ' option was already checked.
        If opt_PvSFlowRangeAutomatic.Checked Then
            opt_PvSFlowRangeAutomatic_CheckedChanged(opt_PvSFlowRangeAutomatic, New System.EventArgs())
        End If
8:      ValidateMe()

    End Sub

    ''' <summary>
    ''' Raises DirtySet only while an XTS object is selected; with no selection it returns without
    ''' changing anything.
    ''' </summary>
    Private Sub LST_TransientXTSObjects_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		With chklst_XTSObjects
18:         If .SelectedIndex < 0 Then Exit Sub
		End With

22:     DirtySet = True

    End Sub
    ''' <summary>
    ''' Shared by the XTS Y and Y2 parameter combos. It returns early when no component type is
    ''' chosen or the chosen type's value is negative; in that case the dirty flags are not touched.
    ''' When a real parameter is chosen, its unit type selects the preferred units. The unit combo
    ''' is then reloaded for that component type and parameter, and the earlier unit text is
    ''' reapplied.
    ''' </summary>
    Private Sub cmb_XTSParameterY_SelectedIndexChanged(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_XTSParameterY.SelectedIndexChanged, cmb_XTSParameterY2.SelectedIndexChanged

        Dim PreviousUnits As String
        Dim Changed As Boolean
        Dim Selected As Integer
        Dim tmpOutputParam As Integer

        Dim ComponentType As ComponentData.objtypesEnum
        Dim udtOutputParam As OutputParameter
        Dim CurrentUnits As String

        Dim ParameterList As RENVEVIAComboBox
        Dim UnitOnYAxis As UnitComboBox


        ' Any sender other than the Y combo is handled as Y2, including the direct calls made from
        ' cmb_XTSTypes_SelectedIndexChanged.
        If Sender Is cmb_XTSParameterY Then
            ParameterList = cmb_XTSParameterY
            UnitOnYAxis = cmb_XTSYUnits
        Else
            ParameterList = cmb_XTSParameterY2
            UnitOnYAxis = cmb_XTSY2Units
        End If

10:     If cmb_XTSTypes.SelectedIndex < 0 Then Exit Sub
        ComponentType = cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value
        If ComponentType < 0 Then Exit Sub


12:     DirtyLeftTitle = True
14:     DirtyLegend = True
16:     DirtyGraphTitle = True
18:     DirtyYAxis = True

        ' The unit text is saved before reloading, so the user's unit choice survives a parameter
        ' change when the new list has it.
        PreviousUnits = UnitOnYAxis.Text

        With ParameterList
22:         If .SelectedIndex < 0 Then Exit Sub

            ' A value of -1 is the "(none)" entry inserted at the top of the Y2 list. It empties
            ' the unit combo through a bare BindStart/BindEnd pair instead of loading units.
            Selected = .RENVEVIAListSelectedValue
        End With

26:     If Selected = -1 Then
28:         UnitOnYAxis.BindStart()
            UnitOnYAxis.BindEnd()
        Else
            ' The item's Value is the index used in whichever output table matches the component
            ' type.
            tmpOutputParam = ParameterList.Items(ParameterList.SelectedIndex).Value

            ' Pipe and junction types read their full transient output tables. Pump, valve, heat
            ' exchanger and tank types read their summary output tables.
            Select Case ComponentType
                Case ComponentData.objtypesEnum.objtypePipeTransient
                    udtOutputParam = ComponentData.PipeTransOutputParams(tmpOutputParam)
                Case ComponentData.objtypesEnum.objtypeJctTransient
                    udtOutputParam = ComponentData.JctTransOutputParams(tmpOutputParam)
                Case ComponentData.objtypesEnum.objtypePumpTransient
                    udtOutputParam = ComponentData.PumpTransSumOutputParams(tmpOutputParam)
                Case ComponentData.objtypesEnum.objtypeValveTransient
                    udtOutputParam = ComponentData.ValveTransSumOutputParams(tmpOutputParam)
                Case ComponentData.objtypesEnum.objtypeHexTransient
                    udtOutputParam = ComponentData.HexTransSumOutputParams(tmpOutputParam)
                Case ComponentData.objtypesEnum.objtypeTankTransient
                    udtOutputParam = ComponentData.TankTransSumOutputParams(tmpOutputParam)
            End Select

            ' Selected is reused here to hold the unit type; a non-negative unit type indexes
            ' ComponentData.ParameterData.PreferredUnits.
            Selected = udtOutputParam.UnitType

            If Selected >= 0 Then
                CurrentUnits = ComponentData.ParameterData.PreferredUnits(Selected)
            Else
                ' "None" is passed as the current units for a parameter that has no unit type.
                CurrentUnits = "None"
            End If

            LoadOutputUnitsCombo(UnitOnYAxis, ComponentType, tmpOutputParam, CurrentUnits)

            ' After the reload, the unit text saved earlier is reapplied when it is present in the
            ' new list.
            Changed = Change_ComboBox_ListIndex(UnitOnYAxis, PreviousUnits, False, False, False)

46:         DirtySet = True

            ValidateMe()
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the XTS objects, both Y parameter lists and the parameter tree when the component
    ''' type changes. The combo's Tag holds the last fully processed index as text. Reselecting the
    ''' same index therefore returns at once. Because Tag is written only at the end, an early exit
    ''' leaves it unchanged, and the same choice is processed again next time.
    ''' </summary>
    Private Sub cmb_XTSTypes_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_XTSTypes.SelectedIndexChanged
        Dim Index As Integer
        Dim NmText As String
        Dim ComponentType As ComponentData.objtypesEnum

        With cmb_XTSTypes
            ' Example: after index 2 has been processed, Tag is "2"; picking index 2 again exits
            ' here, while picking 3 rebuilds everything.
            If .Tag = CommonStrings.ToSTR(.SelectedIndex) Then Exit Sub
        End With

4:      If Not cmb_XTSTypes.SelectedIndex < 0 Then

            ' The type's Value is a ComponentData.objtypesEnum; a negative value stops the handler
            ' before anything is reloaded or Tag is updated.
            ComponentType = cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value
7:          If ComponentType < 0 Then Exit Sub

8:          LoadTransientObjects()

            ' The objects label shows the type's display text followed by a colon.
            NmText = GetObjectTypeText(ComponentType)
10:         lbl_XTSObjects.Text = NmText & ":"


            ' An existing filter choice of 0 or 1 is assigned back unchanged. When no filter is
            ' chosen, the first filter is selected.
            Index = cmb_XTSParameterFilter.SelectedIndex
            If Index >= 0 Then
                Select Case Index
                    Case 0
                        cmb_XTSParameterFilter.SelectedIndex = 0
                    Case 1
                        cmb_XTSParameterFilter.SelectedIndex = 1
                End Select
            Else
                cmb_XTSParameterFilter.SelectedIndex = 0
            End If
        End If


40:     For i As Integer = tvw_XTSParameters.tvw_Params.Nodes.Count - 1 To 1 Step -1
42:         tvw_XTSParameters.tvw_Params.Nodes.RemoveAt(i)
        Next
        ' Together with the reverse loop above, this keeps only the first root node of the
        ' parameter tree and empties its children. ResizeTree and LoadXTSParameters then work from
        ' a single clean root.
        tvw_XTSParameters.tvw_Params.Nodes(0).Nodes.Clear()


        tvw_XTSParameters.ResizeTree()

        ' The Y and Y2 lists are loaded for the same component type with the two Boolean flags
        ' swapped.
        LoadOutputParametersIntoList(cmb_XTSParameterY, ComponentType, True, False)

        LoadOutputParametersIntoList(cmb_XTSParameterY2, ComponentType, False, True)
        ' The "(none)" entry with value -1 is placed first in Y2 and selected, so Y2 starts with
        ' no second parameter.
        cmb_XTSParameterY2.RENVEVIAList.Insert(0, New AFTListItem("(none)", -1))
        cmb_XTSParameterY2.RENVEVIAListSetSelectedItem(-1, True)


        ' The tree is built from the items of the Y list, so the Y list must already be loaded at
        ' this point.
        LoadXTSParameters(cmb_XTSParameterY)
        If cmb_XTSParameterY.Items.Count > 0 Then
            cmb_XTSParameterY.SelectedIndex = 0
            ' The handler is called directly for both axes because setting SelectedIndex to a
            ' value it already holds raises no event. Without these calls, the unit combos could
            ' keep units from the previous component type.
            cmb_XTSParameterY_SelectedIndexChanged(cmb_XTSParameterY, Nothing)
            cmb_XTSParameterY_SelectedIndexChanged(cmb_XTSParameterY2, Nothing)
        End If

        With cmb_XTSTypes
            ' Tag is recorded only after a full rebuild, which arms the early exit at the top of
            ' this handler.
            .Tag = CommonStrings.ToSTR(.SelectedIndex)
        End With

        DirtySet = True
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Fills the XTS parameter tree from the items of cmb, giving each entry its unit type from the
    ''' output table of the selected component type. It chooses a default parameter and writes it
    ''' into each root node and that node's first child. For each tree row with a non-negative
    ''' parameter, it then adds every unit of that parameter's unit type. Last, it fixes the show
    ''' flags and calls CheckUnits.
    ''' </summary>
    Public Sub LoadXTSParameters(cmb As RENVEVIAComboBox)
        Dim Header As String
        Dim CurrentUnits As Integer
        Dim UnitContext As Integer
        Dim udtOutputParam As OutputParameter '--- type as OutputParameterEnum is locked in the output parameter list
        ' -1 means no default parameter has been chosen yet.
        Dim intFirstParamOfType As Integer = -1
        Dim UnitDictionary As New Generic.Dictionary(Of Integer, String)

2:      If cmb_XTSTypes.SelectedIndex = -1 Then Exit Sub

        Dim ComponentTypeEnum As ComponentData.objtypesEnum
        ComponentTypeEnum = cmb_XTSTypes.Items(cmb_XTSTypes.SelectedIndex).Value

4:          tvw_XTSParameters.ParametersClear()

            For Each testAftListItem As AFTListItem In cmb.Items
                Select Case ComponentTypeEnum
                    Case ComponentData.objtypesEnum.objtypePipeTransient
                        udtOutputParam = ComponentData.PipeTransOutputParams(testAftListItem.Value)
                        ' For pipes, the default follows a fixed priority: 14, then 8, then 9,
                        ' then 15, and otherwise the first other item. Example: with items in the
                        ' order 3, 15, 9, 8, the default goes 3, then 15, then 9, then 8. A later
                        ' 14 would still replace 8.
                        Select Case testAftListItem.Value
                            Case 8, 9, 14, 15
                                If testAftListItem.Value = 14 Then
                                    intFirstParamOfType = testAftListItem.Value
                                End If
                                If testAftListItem.Value = 8 Then
                                    If Not (intFirstParamOfType = 14) Then
                                        intFirstParamOfType = testAftListItem.Value
                                    End If
                                End If
                                If testAftListItem.Value = 9 Then
                                    If Not (intFirstParamOfType = 14) And Not (intFirstParamOfType = 8) Then
                                        intFirstParamOfType = testAftListItem.Value
                                    End If
                                End If
                                If testAftListItem.Value = 15 Then
                                    If Not (intFirstParamOfType = 14) And Not (intFirstParamOfType = 9) And Not (intFirstParamOfType = 8) Then
                                        intFirstParamOfType = testAftListItem.Value
                                    End If
                                End If
                            Case Else
                                If intFirstParamOfType = -1 Then
                                    intFirstParamOfType = testAftListItem.Value
                                End If
                        End Select
                    Case ComponentData.objtypesEnum.objtypeJctTransient
                        udtOutputParam = ComponentData.JctTransOutputParams(testAftListItem.Value)
                        ' Junction, valve, heat exchanger and tank types take the ID of the first
                        ' item's table entry as the default, not the list value itself.
                        If intFirstParamOfType = -1 Then
                            intFirstParamOfType = udtOutputParam.ID
                        End If
                    Case ComponentData.objtypesEnum.objtypePumpTransient
                        udtOutputParam = ComponentData.PumpTransSumOutputParams(testAftListItem.Value)
                        Select Case testAftListItem.Value
                            ' For pumps, parameter 6 becomes the default whenever it appears;
                            ' otherwise the first item wins.
                            Case 6
                                intFirstParamOfType = testAftListItem.Value
                            Case Else
                                If intFirstParamOfType = -1 Then
                                    intFirstParamOfType = testAftListItem.Value
                                End If
                        End Select
                    Case ComponentData.objtypesEnum.objtypeValveTransient
                        udtOutputParam = ComponentData.ValveTransSumOutputParams(testAftListItem.Value)
                        If intFirstParamOfType = -1 Then
                            intFirstParamOfType = udtOutputParam.ID
                        End If
                    Case ComponentData.objtypesEnum.objtypeHexTransient
                        udtOutputParam = ComponentData.HexTransSumOutputParams(testAftListItem.Value)
                        If intFirstParamOfType = -1 Then
                            intFirstParamOfType = udtOutputParam.ID
                        End If
                    Case ComponentData.objtypesEnum.objtypeTankTransient
                        udtOutputParam = ComponentData.TankTransSumOutputParams(testAftListItem.Value)
                        If intFirstParamOfType = -1 Then
                            intFirstParamOfType = udtOutputParam.ID
                        End If
                End Select
                ' Each list item goes into the tree under its display name and value, with the
                ' unit type of the matching table entry.
                CurrentUnits = udtOutputParam.UnitType
                Header = testAftListItem.Name
                tvw_XTSParameters.ParametersAdd(Header, testAftListItem.Value, CurrentUnits)
            Next
            ' The default parameter is written into the parameter column of each root node and of
            ' that node's first child only.
            For Each currnode As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw_XTSParameters.tvw_Params.Nodes
                currnode.SetValue(tvw_XTSParameters.clParameter, intFirstParamOfType)
                If currnode.Nodes.Count > 0 Then
                    currnode.Nodes(0).SetValue(tvw_XTSParameters.clParameter, intFirstParamOfType)
                End If
            Next
            tvw_XTSParameters.AFTDefaultParameter = intFirstParamOfType
            tvw_XTSParameters.UnitsClear()
            ' Column 1 of each row is used as the parameter index. Rows with -1 or below get no
            ' units. Any exception raised while handling a row is caught and ignored, so the
            ' remaining rows are still processed.
            For Each dr As DataRow In tvw_XTSParameters.ParametersAndUnits.Tables(0).Rows
                Try
            If dr(1) > -1 Then
                Select Case ComponentTypeEnum
                    Case ComponentData.objtypesEnum.objtypePipeTransient
                        UnitContext = ComponentData.PipeTransOutputParams(dr(1)).UnitType
                    Case ComponentData.objtypesEnum.objtypeJctTransient
                        UnitContext = ComponentData.JctTransOutputParams(dr(1)).UnitType
                    Case ComponentData.objtypesEnum.objtypePumpTransient
                        UnitContext = ComponentData.PumpTransSumOutputParams(dr(1)).UnitType
                    Case ComponentData.objtypesEnum.objtypeValveTransient
                        UnitContext = ComponentData.ValveTransSumOutputParams(dr(1)).UnitType
                    Case ComponentData.objtypesEnum.objtypeHexTransient
                        UnitContext = ComponentData.HexTransSumOutputParams(dr(1)).UnitType
                    Case ComponentData.objtypesEnum.objtypeTankTransient
                        UnitContext = ComponentData.TankTransSumOutputParams(dr(1)).UnitType
                End Select
                If UnitContext >= 0 Then
                    Header = ComponentData.ParameterData.PreferredUnits(UnitContext)
                Else
                    Header = "None"
                End If
                ' For a unitless parameter the dictionary is cleared, so no units are added.
                ' Otherwise it is replaced by LoadUnitsInDictionary for that unit type.
                Select Case ComponentTypeEnum
                    Case ComponentData.objtypesEnum.objtypePipeTransient
                        If ComponentData.PipeTransOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.PipeTransOutputParams(dr(1)).UnitType)
                        End If
                    Case ComponentData.objtypesEnum.objtypeJctTransient
                        If ComponentData.JctTransOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.JctTransOutputParams(dr(1)).UnitType)
                        End If
                    Case ComponentData.objtypesEnum.objtypePumpTransient
                        If ComponentData.PumpTransSumOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.PumpTransSumOutputParams(dr(1)).UnitType)
                        End If
                    Case ComponentData.objtypesEnum.objtypeValveTransient
                        If ComponentData.ValveTransSumOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.ValveTransSumOutputParams(dr(1)).UnitType)
                        End If
                    Case ComponentData.objtypesEnum.objtypeHexTransient
                        If ComponentData.HexTransSumOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.HexTransSumOutputParams(dr(1)).UnitType)
                        End If
                    Case ComponentData.objtypesEnum.objtypeTankTransient
                        If ComponentData.TankTransSumOutputParams(dr(1)).UnitType = -1 Then
                            UnitDictionary.Clear()
                        Else
                            UnitDictionary = LoadUnitsInDictionary(ComponentData.TankTransSumOutputParams(dr(1)).UnitType)
                        End If
                End Select
                ' Each dictionary key is a unit type and its value is the unit's display text.
                ' UnitContext ties each unit to the parameter's unit category.
                For Each UnitType As Integer In UnitDictionary.Keys
                    tvw_XTSParameters.UnitsAdd(UnitDictionary(UnitType), UnitType, UnitContext)
                Next
            End If
                Catch ee As Exception
                End Try
            Next

162:     tvw_XTSParameters.AFTShowMaximum = False
164:     tvw_XTSParameters.AFTShowMinimum = False
166:     tvw_XTSParameters.AFTShowSteadyState = False
168:     tvw_XTSParameters.AFTShowDesignAlerts = True

170:     tvw_XTSParameters.CheckUnits()


    End Sub
    ''' <summary>
    ''' Selects every item of the list; an empty list is left as it is.
    ''' </summary>
    Private Sub SelectAll(ByRef List1 As RENVEVIAListBox)

        Dim lidx As Integer

20:     For lidx = 0 To List1.Items.Count() - 1
22:         List1.SetSelected(lidx, True)
        Next lidx

    End Sub

    ''' <summary>
    ''' Returns how many plots the current form usage will produce, and resets ErrorFlag to False on
    ''' entry. The profile usage returns a fixed 10. A usage not listed here returns 0.
    ''' </summary>
    Private Function CalcNumPlots(ByRef ErrorFlag As Boolean) As Integer
        ErrorFlag = False
        Select Case mFormUsageType
            Case GraphData_Form.formusageEnum.formusageTransientWHPipeData
                CalcNumPlots = lst_TransientPipeSections.Items.Count '--- the one listbox carries the numbers
            Case GraphData_Form.formusageEnum.formusageTransientWHJctData
                CalcNumPlots = lst_TransientJunctions.Items.Count '--- the one listbox carries the numbers
            Case GraphData_Form.formusageEnum.formusageGraphProfile
                If ErrorFlag Then Return 0
                CalcNumPlots = 10
            Case GraphData_Form.formusageEnum.formusageGraphGradeline
                ' The gradeline count comes from the graph object only after
                ' Show_TransientGradelineOnPath has run without setting ErrorFlag; if it sets the
                ' flag, 0 is returned.
                Show_TransientGradelineOnPath(ErrorFlag, True)
                If ErrorFlag Then Return 0
                '-- this has to be last because we are simply counting the fp's
20:             CalcNumPlots = FORMGraph.GraphGrTransObj.NumGradelinePlots
            Case GraphData_Form.formusageEnum.formusageTransientXTSData
                ' For XTS graphs, each checked object becomes one plot.
                CalcNumPlots = chklst_XTSObjects.CheckedItems.Count
            Case GraphData_Form.formusageEnum.formusageTransientWHForceData
                ' For force graphs, the count is the number of selected entries that
                ' NumberOfSelectedItemsInGrid finds in column 0 of the forces grid.
                CalcNumPlots = NumberOfSelectedItemsInGrid(GRD_ForcesGraphData, 0)
        End Select

    End Function

    ''' <summary>
    ''' Each selected item's value is an index into PipeObj, and the stored tag is that pipe's
    ''' Number. The array is sized so that slots 1 to NumPipes are filled. Example: selected items
    ''' with values 7 and 2 give tags(1) = PipeObj(7).Number and tags(2) = PipeObj(2).Number.
    ''' </summary>
    Private Sub GetPipeArrayFromList(ByRef List1 As RENVEVIAListBox, ByRef SelectedPipeTags() As Integer, ByRef NumPipes As Integer)
        '--- SelectedPipeTags(0) is the number of pipes
        '    SelectedPipeTags(1..NumPipes) are the pipe array tags (integer)
        Dim lidx As Integer
        Dim item As Integer = 0
        Dim PIndex As Integer

        NumPipes = List1.SelectedItems.Count()
        ReDim SelectedPipeTags(NumPipes)
18:     For lidx = 0 To List1.Items.Count() - 1
20:         If List1.GetSelected(lidx) Then
22:             item = item + 1
24:             PIndex = List1.Items(lidx).Value
26:             SelectedPipeTags(item) = PipeObj(PIndex).Number
            End If
        Next lidx

    End Sub
    ''' <summary>
    ''' Unlike the list-box overload, this stores each checked item's value directly rather than
    ''' looking it up in PipeObj. Indeterminate items are skipped, and NumPipes is reset from the
    ''' final array length. Example: three items that are checked, indeterminate and checked give an
    ''' array of length 3 and NumPipes 2.
    ''' </summary>
    Private Sub GetPipeArrayFromList(ByRef List1 As RENVEVIACheckedListBox, ByRef SelectedPipeTags() As Integer, ByRef NumPipes As Integer)
        '--- SelectedPipeTags(0) is the number of pipes
        '    SelectedPipeTags(1..NumPipes) are the pipe array tags (integer)
        Dim lidx As Integer
        Dim item As Integer = 1
        Dim PIndex As Integer

        NumPipes = List1.CheckedItems.Count()
        ReDim SelectedPipeTags(0)

        For lidx = 0 To List1.Items.Count() - 1
            If List1.GetItemCheckState(lidx) = CheckState.Indeterminate Or _
                    List1.GetItemCheckState(lidx) = CheckState.Unchecked Then Continue For
            ReDim Preserve SelectedPipeTags(item)
            PIndex = List1.Items(lidx).Value
            SelectedPipeTags(item) = PIndex
            item = item + 1
        Next lidx
        NumPipes = SelectedPipeTags.Length - 1
    End Sub
    ''' <summary>
    ''' Appends the values of fully checked items to the caller's list without clearing it first;
    ''' indeterminate items are skipped.
    ''' </summary>
    Private Sub GetPipeListFromList(ByRef List1 As RENVEVIACheckedListBox, ByRef SelectedPipeTags As List(Of Integer))
        Dim lidx As Integer
        Dim PIndex As Integer

        For lidx = 0 To List1.Items.Count() - 1
            If List1.GetItemCheckState(lidx) = CheckState.Indeterminate Or _
                    List1.GetItemCheckState(lidx) = CheckState.Unchecked Then Continue For
            PIndex = List1.Items(lidx).Value
            SelectedPipeTags.Add(PIndex)
        Next lidx

    End Sub
    ''' <summary>
    ''' Clears the list first, then adds the PipeObj Number for each selected item's index value.
    ''' </summary>
    Private Sub GetPipeListFromList(ByRef List1 As RENVEVIAListBox, ByRef SelectedPipeTags As List(Of Integer))

        Dim lidx As Integer
        Dim PIndex As Integer

        SelectedPipeTags.Clear()
18:     For lidx = 0 To List1.Items.Count() - 1
20:         If List1.GetSelected(lidx) Then
24:             PIndex = List1.Items(lidx).Value
                SelectedPipeTags.Add(PipeObj(PIndex).Number)
            End If
        Next lidx

    End Sub
    ''' <summary>
    ''' Copies the group's pipe tags that PipeIndexFromTag resolves to an index above 0, shrinking
    ''' the array to fit. Example: tags 10, 99 and 12, where 99 does not resolve, give slots 1 to 2
    ''' holding 10 and 12, with NumPipes 2. With no resolvable tags, the array becomes Nothing.
    ''' </summary>
    Private Sub GetPipeTagsFromGroup(ByRef group1 As Group_Cls, ByRef SelectedPipeTags() As Integer, ByRef NumPipes As Integer)

        Dim ptIndex As Integer
        NumPipes = 0
8:      If group1.NumPipes > 0 Then
10:         ReDim SelectedPipeTags(group1.NumPipes)
12:         For ptIndex = 1 To group1.NumPipes
16:             If PipeIndexFromTag(group1.PipeTag(ptIndex)) > 0 Then
18:                 NumPipes = NumPipes + 1
20:                 SelectedPipeTags(NumPipes) = group1.PipeTag(ptIndex)
                End If
            Next ptIndex
26:         If NumPipes > 0 Then
28:             ReDim Preserve SelectedPipeTags(NumPipes)
            Else
32:             SelectedPipeTags = Nothing
            End If
        Else
36:         NumPipes = 0
38:         SelectedPipeTags = Nothing
        End If

    End Sub
    ''' <summary>
    ''' List form of the group copy: the list is cleared and then receives only the tags that
    ''' resolve to a pipe index above 0.
    ''' </summary>
    Private Sub GetPipeTagsListFromGroup(ByRef group1 As Group_Cls, ByRef SelectedPipeTags As List(Of Integer))

        Dim ptIndex As Integer

        SelectedPipeTags.Clear()

        If group1.NumPipes > 0 Then

12:         For ptIndex = 1 To group1.NumPipes
16:             If PipeIndexFromTag(group1.PipeTag(ptIndex)) > 0 Then
22:                 SelectedPipeTags.Add(group1.PipeTag(ptIndex))
                End If
            Next ptIndex
        Else
30:         SelectedPipeTags.Clear()
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Applies an edit in the profile pipes grid to the flow path of the same row. Row 1 maps to
    ''' the first flow path. Edits in column 1, edits in the header row, and edits made while no
    ''' profile flow paths exist are ignored. Focus tracking is reset first in every case.
    ''' </summary>
    Private Sub GRD_PipesProfile_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_ProfilePipes.AfterEdit
        Dim Row As Integer
        Dim Col As Integer
        Dim FP As FlowPath

        ColOnFocus = 0
        RowOnFocus = 0

4:      Col = eventArgs.Col
6:      Row = eventArgs.Row
        If Col = 1 Or Row = 0 Then Exit Sub
        If FORMGraph.GraphGrTransObj.NumProfileFlowPaths < 1 Then Exit Sub

        ' The grid row number is used directly as the flow path index in the graph object.
        FP = FORMGraph.GraphGrTransObj(Row)
        With FP
            Select Case Col
                Case 0 '--- flow path is checked or unchecked (True or False) '(or Null, same as False)
                    If GRD_ProfilePipes.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                        .Selected = True
                    Else
                        .Selected = False
                    End If
                ' When the first-pipe cell now shows the path's last pipe, the path is reversed.
                ' The comparison uses number and name when both end indices are known, and the
                ' bare tag number otherwise.
                Case 2 '--- first column pipe is edited
                    If .PipeIndexFirst > 0 And .PipeIndexLast > 0 Then
                        If PipeObj(.PipeIndexLast).NumberAndName(False, 1, True) = GRD_ProfilePipes.TextMatrix(Row, Col) Then
                            .ReverseObjects()
                        End If
                    Else
                        If .PipeTagLast = CInt(GRD_ProfilePipes.TextMatrix(Row, Col)) Then
                            .ReverseObjects()
                        End If
                    End If
                ' When the common-pipe cell no longer shows the current common pipe, the common
                ' pipe moves to the other end of the path. If it was the first pipe it becomes the
                ' last pipe, and otherwise the first.
                Case 3 '--- common pipe is edited
                    If .PipeIndexCommon > 0 Then
                        If PipeObj(.PipeIndexCommon).NumberAndName(False, 1, True) <> GRD_ProfilePipes.TextMatrix(Row, Col) Then
                            If .PipeTagFirst = .PipeTagCommon Then
                                .PipeTagCommon = .PipeTagLast
                            Else
                                .PipeTagCommon = .PipeTagFirst
                            End If
                        End If
                    Else
                        If .PipeTagCommon <> CInt(GRD_ProfilePipes.TextMatrix(Row, Col)) Then
                            If .PipeTagFirst = .PipeTagCommon Then
                                .PipeTagCommon = .PipeTagLast
                            Else
                                .PipeTagCommon = .PipeTagFirst
                            End If
                        End If
                    End If
            End Select
        End With
        ' Any accepted edit marks the data dirty and revalidates the form.
        DirtySet = True
        ValidateMe()
    End Sub

End Class
