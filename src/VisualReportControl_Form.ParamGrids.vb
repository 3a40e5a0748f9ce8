' Builds two checkbox outline grids, one for pipe parameters and one for junction parameters, from
' which the user picks what the report shows. Load_ParamGrids resets both grids and then calls the
' group loaders in a fixed order, chosen by the input/output option, the transient analysis type,
' the output-control filter and the enabled modules. Each loader appends a header row and its
' child rows to the end of a grid, so call order is display order. Each row carries a tag of the
' form group|index that links its check box back to a parameter or a design-requirement set, and
' its check state comes from GetVRParameterCheckEnum or GetVRParameterDesignRequirementCheckEnum.
' One loader walks a whole parameter array up to a fixed count, another follows the OutputData
' display-order list, and the design-requirement loaders list only constraint sets that at least
' one pipe or junction uses.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Held True while Load_ParamGrids rebuilds the grids. The load saves the prior value and puts
    ''' it back at the end, so a load started inside another load leaves it True for the outer one.
    ''' </summary>
    Private LoadFlag As Boolean

    Private Sub Load_ParamGrids()

        ' Outside EXE_Mode, errors go up to the caller. In EXE_Mode a failing statement, including
        ' a loader call that throws, is skipped, and the rest of the rebuild still runs, down to
        ' restoring LoadFlag.
        If EXE_Mode Then On Error Resume Next 'If we are in EXE (RELEASE) mode, skip errors
        Dim LoadFlagTemp As Boolean = LoadFlag
        LoadFlag = True

        LVW_OutParamDescription.Items.Clear()

        ' Both grids start from zero rows, so every row below is appended by the loaders in the
        ' order they are called.
        Initialize_GRD_Results(GRD_PipeResults)
        Initialize_GRD_Results(GRD_JctResults)

        'Reset mouseover variables
        MouseRow_JctResults = 0
        ' Set back to zero in step with the rebuild, because the rows these positions referred to
        ' were cleared above.
        MouseCol_JctResults = 0

        MouseRow_PipeResults = 0
        MouseCol_PipeResults = 0

        ' Both show-all options are selected again on every rebuild, whatever filter was chosen
        ' before.
        OPT_ShowAllJctResults.Checked = True
        OPT_ShowAllPipeResults.Checked = True

        ' The transient and steady-state header texts share these prefixes, so each component type
        ' has the same label in both modes.
        Dim PmpJctText As String = "Compressor/Fan"
        Dim TankJctText As String = "Tank"

        ' In input mode only two groups are loaded, both from the full parameter arrays and both
        ' with isInputParam True. Only parameters flagged InputType appear, and the fixed-index
        ' exclusions are not applied.
        If OPT_InputOutput_Input.Checked = True Then
            LoadParamGridGroupFromParamObject("Pipe Input", OutputParamGroupEnum.paramGroupPipe, 198, ComponentData.PipeOutputParams, True, True)
            LoadParamGridGroupFromParamObject("Junction Output", OutputParamGroupEnum.paramGroupJct, 70, ComponentData.JctOutputParams, True, False)
        ElseIf OPT_InputOutput_Output.Checked = True Then

            ' Transient groups are loaded only when XTS is enabled and the analysis type is
            ' transient XTS. Any other case falls through to the steady-state groups.
            If XTSEnabled And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then

                If OPT_FilterParams_OutputControl.Checked = True Then 'Loading in data from the "OutputData" object has different formatting than reading from the PipeOutputParams which has the data already stored within
                    ' With the output-control filter, each group lists only the first
                    ' NumXxxParamsUsed entries of its display-order list, and those entries pick
                    ' parameters out of the matching parameter array.
                    LoadParamGridGroupFromOutputDataObject("Pipe Transient Output", OutputParamGroupEnum.paramGroupPipeTransient, ComponentData.outputdata.NumPipeTransParamsUsed, ComponentData.outputdata.DisplayOrderPipeTrans, ComponentData.PipeTransOutputParams, True)
                    If SSLEnabled = True Then
                        LoadParamGridGroupFromOutputDataObject("Pipe Slurry Transient Output", OutputParamGroupEnum.paramGroupSlurryTransient, ComponentData.outputdata.NumSlurryTransParamsUsed, ComponentData.outputdata.DisplayOrderSlurryTrans, ComponentData.SlurryTransOutputParams, True)
                    End If
                    LoadParamGridGroupFromOutputDataObject("Common Junction Transient Output", OutputParamGroupEnum.paramGroupJctTransient, ComponentData.outputdata.NumJctTransParamsUsed, ComponentData.outputdata.DisplayOrderJctTrans, ComponentData.JctTransOutputParams, False)

                    LoadParamGridGroupFromOutputDataObject(PmpJctText & " Transient Output", OutputParamGroupEnum.paramGroupPmpTransient, ComponentData.outputdata.NumPumpTransSumParamsUsed, ComponentData.outputdata.DisplayOrderPumpTrans, ComponentData.PumpTransSumOutputParams, False)
                    LoadParamGridGroupFromOutputDataObject("Valve Transient Output", OutputParamGroupEnum.paramGroupValveTransient, ComponentData.outputdata.NumValveTransSumParamsUsed, ComponentData.outputdata.DisplayOrderValveTrans, ComponentData.ValveTransSumOutputParams, False)
                    LoadParamGridGroupFromOutputDataObject("Heat Exchanger Transient Output", OutputParamGroupEnum.paramGroupHexTransient, ComponentData.outputdata.NumHexTransSumParamsUsed, ComponentData.outputdata.DisplayOrderHexTrans, ComponentData.HexTransSumOutputParams, False)
                    LoadParamGridGroupFromOutputDataObject(TankJctText & " Transient Output", OutputParamGroupEnum.paramGroupTankTransient, ComponentData.outputdata.NumTankTransSumParamsUsed, ComponentData.outputdata.DisplayOrderTankTrans, ComponentData.TankTransSumOutputParams, False)
                Else
                    ' Without the filter, the whole parameter array is walked up to the fixed
                    ' count passed here. That count must not exceed the array's upper bound.
                    LoadParamGridGroupFromParamObject("Pipe Transient Parameters", OutputParamGroupEnum.paramGroupPipeTransient, 198, ComponentData.PipeTransOutputParams, False, True)
                    If SSLEnabled = True Then
                        LoadParamGridGroupFromParamObject("Pipe Transient Slurry Parameters", OutputParamGroupEnum.paramGroupSlurryTransient, 90, ComponentData.SlurryTransOutputParams, False, True)
                    End If
                    LoadParamGridGroupFromParamObject("Common Junction Transient Parameters", OutputParamGroupEnum.paramGroupJctTransient, 70, ComponentData.JctTransOutputParams, False, False)
                    LoadParamGridGroupFromParamObject(PmpJctText & " Transient Parameters", OutputParamGroupEnum.paramGroupPmpTransient, 55, ComponentData.PumpTransSumOutputParams, False, False)
                    LoadParamGridGroupFromParamObject("Valve Transient Parameters", OutputParamGroupEnum.paramGroupValveTransient, 31, ComponentData.ValveTransSumOutputParams, False, False)
                    LoadParamGridGroupFromParamObject("Heat Exchanger Transient Parameters", OutputParamGroupEnum.paramGroupHexTransient, 25, ComponentData.HexTransSumOutputParams, False, False)
                    LoadParamGridGroupFromParamObject(TankJctText & " Transient Parameters", OutputParamGroupEnum.paramGroupTankTransient, 16, ComponentData.TankTransSumOutputParams, False, False)
                End If
            Else

                If OPT_FilterParams_OutputControl.Checked = True Then 'Loading in data from the "OutputData" object has different formatting than reading from the PipeOutputParams which has the data already stored within
                    ' The heat transfer, slurry and sizing groups follow the pipe group only when
                    ' their condition holds. A disabled module therefore adds no header at all.
                    LoadParamGridGroupFromOutputDataObject("Pipe Output", OutputParamGroupEnum.paramGroupPipe, ComponentData.outputdata.NumPipeParamsUsed, ComponentData.outputdata.DisplayOrderPipe, ComponentData.PipeOutputParams, True)
                    If IsHeatTransferModeled() Then
                        LoadParamGridGroupFromOutputDataObject("Pipe Heat Transfer Output", OutputParamGroupEnum.paramGroupPipeHT, ComponentData.outputdata.NumPipeHTParamsUsed, ComponentData.outputdata.DisplayOrderPipeHT, ComponentData.PipeHTOutputParams, True)
                    End If
                    If SSLEnabled = True Then
                        LoadParamGridGroupFromOutputDataObject("Pipe Slurry Output", OutputParamGroupEnum.paramGroupSlurry, ComponentData.OutputData.NumSlurryParamsUsed, ComponentData.OutputData.DisplayOrderSlurry, ComponentData.SlurryOutputParams, True)
                    End If

                    If ANSEnabled = True Then
                        LoadParamGridGroupFromOutputDataObject("Pipe Sizing Output", OutputParamGroupEnum.paramGroupPipeSizing, ComponentData.OutputData.NumPipeOptParamsUsed, ComponentData.OutputData.DisplayOrderPipeOpt, ComponentData.PipeOptOutputParams, True)
                        ' Pipe design requirements are loaded right after the sizing group, so
                        ' their section sits below it in the pipe grid.
                        LoadPipeDesignRequirementsIntoParamGrid()
                    End If

                    ClearOutParamSelected(ComponentData.objtypesEnum.objtypeJct)

                    LoadParamGridGroupFromOutputDataObject("Common Junction Output", OutputParamGroupEnum.paramGroupJct, ComponentData.outputdata.NumJctParamsUsed, ComponentData.outputdata.DisplayOrderJct, ComponentData.JctOutputParams, False)

                    If ANSEnabled = True Then
                        ' Each junction design-requirement section is loaded straight after the
                        ' summary group it belongs to. Junction, pump and valve sets each get a
                        ' separate header.
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsJcts)
                    End If

                    LoadParamGridGroupFromOutputDataObject(PmpJctText & " Summary Output", OutputParamGroupEnum.paramGroupPmpSmry, ComponentData.outputdata.NumPumpSumParamsUsed, ComponentData.outputdata.DisplayOrderPumpSum, ComponentData.PumpSumOutputParams, False)

                    If ANSEnabled = True Then
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsPmps)
                    End If

                    LoadParamGridGroupFromOutputDataObject("Valve Summary Output", OutputParamGroupEnum.paramGroupValveSmry, ComponentData.outputdata.NumValveSumParamsUsed, ComponentData.outputdata.DisplayOrderValveSum, ComponentData.ValveSumOutputParams, False)

                    If ANSEnabled = True Then
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsValves)
                    End If

                    LoadParamGridGroupFromOutputDataObject("Heat Exchanger Summary Output", OutputParamGroupEnum.paramGroupHexSmry, ComponentData.OutputData.NumHexSumParamsUsed, ComponentData.OutputData.DisplayOrderHexSum, ComponentData.HexSumOutputParams, False)

                    LoadParamGridGroupFromOutputDataObject(TankJctText & " Summary Output", OutputParamGroupEnum.paramGroupTankSmry, ComponentData.outputdata.NumTankSumParamsUsed, ComponentData.outputdata.DisplayOrderTankSum, ComponentData.TankSumOutputParams, False)
                Else 'Thus far we have never used the complete list of object properties in the VR Control, maybe in the future it will be useful
                    LoadParamGridGroupFromParamObject("Pipe Parameters", OutputParamGroupEnum.paramGroupPipe, 198, ComponentData.PipeOutputParams, False, True)
                    If IsHeatTransferModeled() Then
                        LoadParamGridGroupFromParamObject("Pipe Heat Transfer Parameters", OutputParamGroupEnum.paramGroupPipeHT, 30, ComponentData.PipeHTOutputParams, False, True)
                    End If
                    If SSLEnabled = True Then
                        LoadParamGridGroupFromParamObject("Pipe Slurry Parameters", OutputParamGroupEnum.paramGroupSlurry, 90, ComponentData.SlurryOutputParams, False, True)
                    End If

                    If ANSEnabled = True Then
                        LoadParamGridGroupFromParamObject("Pipe Sizing Parameters", OutputParamGroupEnum.paramGroupPipeSizing, 19, ComponentData.PipeOptOutputParams, False, True)
                        LoadPipeDesignRequirementsIntoParamGrid()
                    End If

                    LoadParamGridGroupFromParamObject("Common Junction Parameters", OutputParamGroupEnum.paramGroupJct, 70, ComponentData.JctOutputParams, False, False)

                    If ANSEnabled = True Then
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsJcts)
                    End If

                    LoadParamGridGroupFromParamObject(PmpJctText & " Summary Parameters", OutputParamGroupEnum.paramGroupPmpSmry, 55, ComponentData.PumpSumOutputParams, False, False)

                    If ANSEnabled = True Then
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsPmps)
                    End If

                    LoadParamGridGroupFromParamObject("Valve Summary Parameters", OutputParamGroupEnum.paramGroupValveSmry, 31, ComponentData.ValveSumOutputParams, False, False)

                    If ANSEnabled = True Then
                        LoadJunctionDesignRequirementsIntoParamGrid(DesignRequirementTypeEnum.DesReqsValves)
                    End If

                    LoadParamGridGroupFromParamObject("Heat Exchanger Summary Parameters", OutputParamGroupEnum.paramGroupHexSmry, 25, ComponentData.HexSumOutputParams, False, False)

                    LoadParamGridGroupFromParamObject(TankJctText & " Summary Parameters", OutputParamGroupEnum.paramGroupTankSmry, 16, ComponentData.TankSumOutputParams, False, False)
                End If
            End If
        End If

        ' Column widths are sized to the content first. Column 0, which holds the outline and the
        ' check boxes, is set to 55 afterwards so the generic sizing cannot override it.
        CommonControls.SizeGridGeneric(GRD_PipeResults, 10, 0, False, False)
        GRD_PipeResults.ColWidth(0) = 55

        CommonControls.SizeGridGeneric(GRD_JctResults, 10, 0, False, False)
        GRD_JctResults.ColWidth(0) = 55

        ' Restores the saved value rather than setting False.
        LoadFlag = LoadFlagTemp

    End Sub

    Private Sub LoadParamGridGroupFromParamObject(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isInputParam As Boolean, ByVal isPipe As Boolean)

        ' A group with no objects of its type in the model adds nothing, not even a header.
        If GetNumObjType(GroupEnum) = 0 Then Exit Sub

        'Collect all output parameters from the current object of the current parameter group that will be displayed in the tree view.  Order the parameters by their display name.
        Dim SortedParams As New SortedList(Of String, String) 'Key is display name, Val is param group enum
        ' The header is added whenever NumParams is positive, even if no parameter passes the
        ' filter below. The SortedList orders rows by control name, and adding the same control
        ' name twice makes Add throw.
        If NumParams > 0 Then CommonControls.AddCheckBoxGridHeaderSection(If(isPipe, GRD_PipeResults, GRD_JctResults), GroupName, 0, 0, True, False)

        Dim y As Integer
        ' Parameter arrays are used from index 1. Here y is both the array index and the number
        ' stored in the row tag.
        For y = 1 To NumParams
            Dim CurType As OutputParameter = ParamGroup(y)

            'Order by control name since that is what is tied to the grid
            Dim CtrlName As String = CurType.OutputCtrlName

            ' A negative DisplayStatus hides a parameter. In input mode, only parameters with
            ' InputType set are kept.
            If CurType.DisplayStatus >= 0 And (isInputParam = False OrElse CurType.InputType = True) Then
                ' Input-mode groups skip the fixed-index exclusions that follow.
                If isInputParam Then
                    SortedParams.Add(CtrlName, GroupEnum & "|" & y.ToString)
                Else
                    If isPipe = True Then
                        ' The same pipe indices are excluded in
                        ' LoadParamGridGroupFromOutputDataObject, where they are tested against
                        ' ParamID instead.
                        If y = 56 OrElse y = 57 OrElse y = 114 Then
                            Continue For
                        End If
                    Else
                        ' These junction indices are also excluded in the display-order loader,
                        ' there by ParamID.
                        If y = 31 OrElse y = 32 OrElse y = 40 Then
                            Continue For
                        End If
                    End If
                    ' The tag joins the enum's numeric value and the array index. For example, a
                    ' group value of 3 and y of 12 give "3|12". The second field is parsed back
                    ' when the check is set.
                    SortedParams.Add(CtrlName, GroupEnum & "|" & y.ToString)
                End If
            End If

        Next
        ' Rows are appended in the list's key order, so the group appears sorted by control name.
        For Each kvp In SortedParams
            CommonControls.AddCheckBoxGridRow(If(isPipe, GRD_PipeResults, GRD_JctResults), kvp.Key, 0, 0, 0, "", True, kvp.Value)
            With If(isPipe, GRD_PipeResults, GRD_JctResults)
                ' The row just added is the last row of the grid. Mode 0 is passed when the
                ' output-control filter is checked and 1 otherwise. The index is the array index
                ' taken from the tag, and no display-order list is passed because positions here
                ' are array indices.
                .SetCellCheck(.Rows - 1, 0, GetVRParameterCheckEnum(InOutType, If(OPT_FilterParams_OutputControl.Checked, 0, 1), GroupEnum, ParamGroup, CInt(kvp.Value.Split("|"c)(1)), 0, Nothing))
            End With
        Next
        ' The last row is a child of the header added above, so that header's check box is set
        ' from its rows.
        SetGroupHeaderCheckBox(If(isPipe, GRD_PipeResults, GRD_JctResults), GetGroupHeaderRowFromChildRow(If(isPipe, GRD_PipeResults, GRD_JctResults), (If(isPipe, GRD_PipeResults, GRD_JctResults)).Rows - 1))

    End Sub
    Private Sub LoadParamGridGroupFromParamObjectTransient(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal ParamGroup() As OutputParameter, ByVal isPipe As Boolean)
    End Sub

    ''' <summary>
    ''' Works like LoadParamGridGroupFromParamObject, but walks the first NumParams entries of
    ''' DisplayOrderGroup, whose ParamID picks the parameter in ParamGroup. It also adds units to
    ''' row names and does not test DisplayStatus or InputType.
    ''' </summary>
    Private Sub LoadParamGridGroupFromOutputDataObject(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal DisplayOrderGroup() As OutputDisplayStruct, ByVal ParamGroup() As OutputParameter, ByVal isPipe As Boolean)
        'Loads the parameters to be displayed in outputs for the various components.  Parameters are displayed in the parameter group for the component type

        If GetNumObjType(GroupEnum) = 0 Then Exit Sub

        Dim CurParamIndex As Integer
        Dim GroupDetailIndexInParamOrderDict As New Dictionary(Of Integer, Integer) 'This dictionary stores the order of the useparam object so we can access it later when filling out cell properties.  However, the params in datagroup can be mixed up so we have to store them in order

        'Set the tree node
        If NumParams > 0 Then CommonControls.AddCheckBoxGridHeaderSection(If(isPipe, GRD_PipeResults, GRD_JctResults), GroupName, 0, 0, True, False)

        'Collect all output parameters from the current object of the current parameter group that will be displayed in the tree view.  Order the parameters by their display name.
        Dim SortedParams As New Dictionary(Of String, String) '(Key is display name, Val is param group enum)
        ' Tracks control names already taken, so a parameter listed twice in the display order
        ' keeps only its first entry.
        Dim SortedControlNames As New List(Of String)

        Dim y As Integer
        For y = 1 To NumParams
            ' The exclusions test ParamID, not the display position y.
            CurParamIndex = DisplayOrderGroup(y).ParamID
            If isPipe = True Then
                If CurParamIndex = 56 OrElse CurParamIndex = 57 OrElse CurParamIndex = 114 Then
                    Continue For
                End If
            Else
                If CurParamIndex = 31 OrElse CurParamIndex = 32 OrElse CurParamIndex = 40 Then
                    Continue For
                End If
            End If

            ' An index outside ParamGroup, or an entry that cannot be read, throws here and skips
            ' only that display entry. A DisplayName already used by an earlier row also makes Add
            ' throw, so that entry is dropped too, before its index is recorded.
            Try ' Some components were not getting incremented properly
                'Order by control name since that is what is tied to the grid
                Dim ControlName As String = ParamGroup(CurParamIndex).OutputCtrlName
                Dim DisplayName As String = ControlName

                If SortedControlNames.Contains(ControlName) = False Then
                    SortedControlNames.Add(ControlName)

                    'Default is to display the ControlName
                    If ParamGroup(CurParamIndex).UsesUnits Then
                        ' Units are appended only for parameters that use units and whose display
                        ' entry names a unit. For example, control name "X" with unit text "u"
                        ' becomes "X (u)", the unit text coming from GetCustomDisplayUnit for the
                        ' parameter's unit type.
                        If UnitsExist(DisplayOrderGroup(y).OutputDisplayUnits) Then 'If units exist, add then in ctrl name when not displaying a file
                            DisplayName = DisplayName & " (" & GetCustomDisplayUnit(ParamGroup(CurParamIndex).UnitType, DisplayOrderGroup(y).OutputDisplayUnits) & ")"
                        End If
                    End If
                    If SortedParams.ContainsKey(ControlName) Then
                    Else
                        ' The tag keeps the display position y, not the ParamID.
                        SortedParams.Add(DisplayName, GroupEnum & "|" & y.ToString) 'Will hold the group type and the y value till input is set when looping through kvps below
                        ' For example, display position 4 holding ParamID 17 stores 4 → 17. The
                        ' row tag keeps 4, and the loop below turns it back into 17.
                        GroupDetailIndexInParamOrderDict.Add(y, CurParamIndex)
                    End If

                End If
            Catch ex As Exception
                'Component Parameter not sequential? Not a big deal.
            End Try
        Next
        For Each kvp In SortedParams
            CommonControls.AddCheckBoxGridRow(If(isPipe, GRD_PipeResults, GRD_JctResults), kvp.Key, 0, 0, 0, "", True, kvp.Value)
            With If(isPipe, GRD_PipeResults, GRD_JctResults)
                ' GetVRParameterCheckEnum receives the ParamID looked up from the tag's position,
                ' the position itself as text, and the display-order list, so it can read the
                ' display entry as well as the parameter.
                .SetCellCheck(.Rows - 1, 0, GetVRParameterCheckEnum(InOutType, If(OPT_FilterParams_OutputControl.Checked, 0, 1), GroupEnum, ParamGroup, GroupDetailIndexInParamOrderDict(CInt(kvp.Value.Split("|"c)(1))), kvp.Value.Split("|"c)(1), DisplayOrderGroup))
            End With
        Next
        ' As in the full-array loader, the header of the last row, the one created above, gets its
        ' check box set from its children.
        SetGroupHeaderCheckBox(If(isPipe, GRD_PipeResults, GRD_JctResults), GetGroupHeaderRowFromChildRow(If(isPipe, GRD_PipeResults, GRD_JctResults), (If(isPipe, GRD_PipeResults, GRD_JctResults)).Rows - 1))
    End Sub

    Private Sub LoadParamGridGroupFromOutputDataObjectTransient(ByVal GroupName As String, ByVal GroupEnum As OutputParamGroupEnum, ByVal NumParams As Integer, ByVal DisplayOrderGroup() As OutputDisplayStruct, ByVal ParamGroup() As OutputParameter, ByVal isPipe As Boolean)
    End Sub


    ''' <summary>
    ''' Adds a Pipe Design Requirements section with one row per pipe constraint set that at least
    ''' one pipe uses. Unused sets get no row, and the header is created only when the first used
    ''' set is found.
    ''' </summary>
    Private Sub LoadPipeDesignRequirementsIntoParamGrid()

        Dim HasDesignRequirements As Boolean

        If PipeConstraints.NumConstraintSets = 0 Then Exit Sub

        Dim HasLoadedPipeDesReqHeader As Boolean = False
        Dim SetLoop As Integer
        For SetLoop = 1 To PipeConstraints.NumConstraintSets
            HasDesignRequirements = False

            Dim PipeIndex As Integer
            ' Pipe slots run from 1 to MaxPipeIndex. The scan stops at the first pipe that has the
            ' set, since one match is enough to list it.
            For PipeIndex = 1 To MaxPipeIndex
                With PipeObj(PipeIndex)
                    If .FindConstraint(PipeConstraints.ConstraintSet(SetLoop).SetName, 0) Then
                        HasDesignRequirements = True
                        Exit For
                    End If
                End With
            Next PipeIndex

            If HasDesignRequirements = True Then
                If HasLoadedPipeDesReqHeader = False Then
                    'Set the tree node
                    CommonControls.AddCheckBoxGridHeaderSection(GRD_PipeResults, "Pipe Design Requirements", 0, 0, True, False)
                    HasLoadedPipeDesReqHeader = True
                End If

                'Load the pipe design requirements into the pipe parameter grid
                CommonControls.AddCheckBoxGridRow(GRD_PipeResults, PipeConstraints.ConstraintSet(SetLoop).SetName, 0, 0, 0, "", True, OutputParamGroupEnum.paramGroupPipeDR & "|" & SetLoop)

                ' The row tag is the pipe design-requirement group joined with the set's index, so
                ' set 2 gives group|2. The check state comes from the design-requirement lookup
                ' for pipes and this set.
                GRD_PipeResults.SetCellCheck(GRD_PipeResults.Rows - 1, 0, GetVRParameterDesignRequirementCheckEnum(InOutType, Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes, SetLoop))
            End If
        Next
        ' If no set was added, the last row still belongs to the group loaded before this one, and
        ' that group's header check box is set again.
        SetGroupHeaderCheckBox(GRD_PipeResults, GetGroupHeaderRowFromChildRow(GRD_PipeResults, GRD_PipeResults.Rows - 1))
    End Sub

    ''' <summary>
    ''' Same pattern as the pipe version, for one kind of junction constraint chosen by DRType. It
    ''' adds rows only for sets that a junction of that kind uses.
    ''' </summary>
    Private Sub LoadJunctionDesignRequirementsIntoParamGrid(ByVal DRType As DesignRequirementTypeEnum)

        Dim ConstraintsPtr As DesignRequirementMgr
        Dim JunctionTypeTemp As JunctionTypeEnum
        Dim JunctionNode As String
        Dim ParamGroupEnum As OutputParamGroupEnum
        ' Each case picks the constraint manager, the header prefix and the tag group. The
        ' junction type is set only for pumps and valves, because the common-junction case does
        ' not filter by type. Callers here pass only these three values; any other leaves
        ' ConstraintsPtr unset.
        Select Case DRType
            Case DesignRequirementTypeEnum.DesReqsJcts
                ConstraintsPtr = JctConstraints
                JunctionNode = "Common Junction "
                ParamGroupEnum = OutputParamGroupEnum.paramGroupJctDR
            Case DesignRequirementTypeEnum.DesReqsPmps
                ConstraintsPtr = PumpConstraints
                JunctionTypeTemp = JunctionTypeEnum.PUMP
                JunctionNode = "Comp./Fan "
                ParamGroupEnum = OutputParamGroupEnum.paramGroupPmpDR
            Case DesignRequirementTypeEnum.DesReqsValves
                ConstraintsPtr = CVConstraints
                JunctionTypeTemp = JunctionTypeEnum.CONTROL_VALVE
                JunctionNode = "Control Valve "
                ParamGroupEnum = OutputParamGroupEnum.paramGroupVlvDR
        End Select

        ' A manager with no constraint sets adds neither a header nor rows.
        If ConstraintsPtr.NumConstraintSets = 0 Then Exit Sub

        Dim HasLoadedJunctionDesReqHeader As Boolean = False
        Dim SetLoop As Integer
        For SetLoop = 1 To ConstraintsPtr.NumConstraintSets
            Dim FoundDesignRequirements As Boolean = False
            Dim JctIndex As Integer
            ' Exit For inside the Select leaves the junction loop itself, at the first junction
            ' that has the set.
            For JctIndex = 1 To MaxJctIndex
                Select Case DRType
                    Case DesignRequirementTypeEnum.DesReqsJcts
                        Dim HasConstraint As Boolean = False
                        With JctObj(JctIndex)
                            ' Common-junction sets count only for junctions that use general
                            ' constraints, whatever their type.
                            If .JctUsesGeneralConstraints Then
                                HasConstraint = JctObj(JctIndex).SpecificJunctionType.FindConstraint(ConstraintsPtr.ConstraintSet(SetLoop).SetName)
                                If HasConstraint Then
                                    FoundDesignRequirements = True
                                    Exit For
                                End If
                            End If
                        End With
                    Case Else
                        ' Pump and valve sets count only for junctions whose JctType matches the
                        ' type chosen above.
                        Dim CurJunctionType As Boolean = JctObj(JctIndex).JctType = JunctionTypeTemp
                        If CurJunctionType Then
                            Dim HasConstraint As Boolean
                            HasConstraint = JctObj(JctIndex).SpecificJunctionType.FindConstraint(ConstraintsPtr.ConstraintSet(SetLoop).SetName)
                            If HasConstraint Then
                                FoundDesignRequirements = True
                                Exit For
                            End If
                        End If
                End Select
            Next JctIndex

            If FoundDesignRequirements Then
                ' The header is added once, before the first used set, so a junction kind with no
                ' used sets shows no section.
                If HasLoadedJunctionDesReqHeader = False Then
                    'Add the tree node
                    CommonControls.AddCheckBoxGridHeaderSection(GRD_JctResults, JunctionNode & "Design Requirements", 0, 0, True, False)
                    HasLoadedJunctionDesReqHeader = True
                End If

                'Load the design requirements into the junction output parameter grid
                CommonControls.AddCheckBoxGridRow(GRD_JctResults, ConstraintsPtr.ConstraintSet(SetLoop).SetName, 0, 0, 0, "", True, ParamGroupEnum & "|" & SetLoop)

                ' The row tag holds this kind's design-requirement group and the set index. The
                ' check comes from the lookup for this DRType and set.
                GRD_JctResults.SetCellCheck(GRD_JctResults.Rows - 1, 0, GetVRParameterDesignRequirementCheckEnum(InOutType, DRType, SetLoop))
            End If
        Next
        ' If nothing was added, this sets the header of whichever group owns the grid's last row.
        SetGroupHeaderCheckBox(GRD_JctResults, GetGroupHeaderRowFromChildRow(GRD_JctResults, GRD_JctResults.Rows - 1))
    End Sub

    ''' <summary>
    ''' Resets a results grid to an empty two-column outline: no fixed rows or columns, the outline
    ''' drawn in column 0 with symbols, outline merging, and flat horizontal lines. The loaders
    ''' append from the current last row, so this must run before any of them.
    ''' </summary>
    Private Sub Initialize_GRD_Results(ByVal GRD As RENVEVIAGrid)
        With GRD
            .Clear()
            .FixedCols = 0
            .FixedRows = 0
            .Rows = 0
            .Cols = 2
            .ShowButtons = ShowButtonsEnum.Always
            .MergeCells = MergeSettings.flexMergeOutline
            .GridLines = GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = OutlineBarSettings.flexOutlineBarSymbols
        End With
    End Sub

End Class
