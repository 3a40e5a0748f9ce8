' Prepares the data arrays and list controls that the graph-setup form uses for its
' pump-versus-system, profile, gradeline, XTS and slurry tabs. SetupControlValveData and
' SetupSystemJctData scan the junction objects, collect the tags that qualify, sort them and fill
' the shared 1-based CVData and SystemJctData arrays along with their counts, NumCVsThatControl
' and NumSystemJcts. The flow-update routines then add each entry's current flow and units to its
' ListString. The list-loading routines read those arrays into checked list boxes and combos, so
' the setup routines must run first. InitializeGraphTypes runs that sequence and then shows or
' hides controls according to the analysis type, while DrawSinglePumpMultiStage turns fetched
' curve point lists into chart series.
Option Compare Text
Option Strict Off
Option Explicit On

Imports RENVEVIA
Imports Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Drawing
Imports DevExpress.XtraCharts

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings a checked list box into line with newlist, whose keys are item values and whose
    ''' entries are display names, while keeping the checks on items that survive. Checks are saved
    ''' and restored by value, not by index, because the adds and deletes shift positions. Example:
    ''' the list holds values 3 and 5 with 5 checked, and newlist is {5, 7}. Item 5 is renamed, 7 is
    ''' added and 3 is removed, then every check is cleared and 5 is checked again at its new index.
    ''' </summary>
    Public Sub UpdateRENVEVIACheckedListBox(ByVal lst As RENVEVIACheckedListBox, ByVal newlist As SortedDictionary(Of Integer, String))
        Dim checkedlist As New List(Of Integer)
        ' Save the checked values before anything changes.
        For Each item As AFTListItem In lst.CheckedItems
            checkedlist.Add(item.Value)
        Next

        'next create list of checked items as we must maintain current checked state
        Dim AddList As New List(Of Integer)
        ' Values to remove are gathered first and deleted in a separate loop, so the index loop
        ' below never walks a list that is shrinking.
        Dim RemoveList As New List(Of Integer)
        Dim i As Integer
        For Each i In newlist.Keys
            ' A result of -1 means the value is not in the list yet.
            Dim j As Integer = lst.RENVEVIAListGetIndex(i)
            If j > -1 Then
                'item exists, update name
                lst.RENVEVIAListChangeNameText(j, newlist(i))
            Else
                'new item, add
                lst.RENVEVIAListAdd(newlist(i), i)
            End If
        Next

        'for each existing item not in newlist, remove
        For j As Integer = 0 To lst.Items.Count - 1
            ' The empty Then branch keeps items whose value is still a key in newlist.
            If newlist.ContainsKey(lst.Items.Item(j).Value) Then
            Else
                RemoveList.Add(lst.Items.Item(j).Value)
            End If
        Next
        For Each j As Integer In RemoveList
            lst.RENVEVIADeleteItem(j)
        Next
        'restore original checked item state
        lst.BindEnd()
        ' Every check is cleared first, so only the values saved above end up checked.
        For i = 0 To lst.Items.Count - 1
            lst.SetItemChecked(i, False)
        Next
        For Each i In checkedlist
            ' Values that were removed return -1 and are skipped.
            Dim j As Integer = lst.RENVEVIAListGetIndex(i)
            If j > -1 Then
                lst.SetItemChecked(j, True)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Needs CVData and NumCVsThatControl to be filled by SetupControlValveData first.
    ''' </summary>
    Private Sub UpdateControlValveListBox()
        'This soubroutine will add the control valves that control which pumps will be listed in
        '  the list box.  Also, if in graph the checked items in the list 2 listbox will be shown in the high lighted (colored) color
        Dim i As Integer

        With chklst_PvSControlValves
            ' BindStart and BindEnd bracket the batch of adds.
            .BindStart()
            'populate sorted list box
            For i = 1 To NumCVsThatControl
                .RENVEVIAListAdd(CVData(i).ListString, CVData(i).Number)
            Next
            .BindEnd()
            ' Checks are restored from DataGraphSet.List3 only for an existing pump system curve
            ' graph that has an analysis type set. In every other case each valve is checked.
            If Not FORMGraph.docTabMain.Tag = "New Graph (empty)" AndAlso DataGraphSet IsNot Nothing AndAlso DataGraphSet.AnalysisType > -1 AndAlso DataGraphSet.GraphType = formusageEnum.formusagePumpSystemCurve Then
                'loop for each item that is checked in the ControlValvesThatControlledPumpsList
                For Each item As String In DataGraphSet.List3
                    Try
                        ' List3 holds valve numbers as strings. Any exception from the conversion
                        ' or the check is swallowed, so a bad entry is skipped and the remaining
                        ' entries still load.
                        Dim index As Integer = chklst_PvSControlValves.RENVEVIAListGetIndex(CInt(item))
                        chklst_PvSControlValves.SetItemChecked(index, True)
                    Catch ex As Exception

                    End Try
                Next
            Else 'intentially bottom right list is not highlighted in Default Graph data menu child tree box.
                'set all list box items to checked for all control valves
                For i = 1 To NumCVsThatControl
                    ' This branch looks each item up by its display string, while the branch above
                    ' uses the valve number.
                    .SetItemChecked(.RENVEVIAListGetIndex(CVData(i).ListString), CheckState.Checked)
                Next
            End If
            ' Clearing the selection leaves the items checked but with no row highlighted.
            .SelectedItems.Clear()
            .SelectedIndex = -1
        End With

        'modify form for control valves in the pump system curve.......
        'unhighlight any items in the graph?????

        If chklst_PvSControlValves.Items.Count = 0 Then
            pnl_PVSControlValves.Enabled = False
            pnl_PvSControlValvesDDLeft.Enabled = False
        Else
            pnl_PVSControlValves.Enabled = True
            pnl_PvSControlValvesDDLeft.Enabled = True
        End If

        ' NumberOfComponentTypes is indexed below, so a Nothing array ends the routine here after
        ' the panels have been set.
        If ComponentData.NumberOfComponentTypes Is Nothing Then
            Exit Sub
        End If

        ' The valve-state-change option is enabled only when the model has a regulator or pump
        ' regulator and the valve list is not empty.
        If (ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_REGULATOR) > 0 Or ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_PUMP_REGULATOR) > 0) And chklst_PvSControlValves.Items.Count > 0 Then
            chk_PvSValveStateChanges.Enabled = True
            lbl_PvSValveStateChanges.Enabled = True
        Else
            chk_PvSValveStateChanges.Enabled = False
            lbl_PvSValveStateChanges.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Control valves qualify when they are not of Plant type, have an empty JctClosedBy and are in
    ''' the active state. Example: valves with tags 12, 7, 30 and 9, where 30 is a Plant valve, give
    ''' a sorted list of {7, 9, 12}, NumCVsThatControl = 3, and CVData(1..3) filled in that order.
    ''' Element 0 is never used.
    ''' </summary>
    Friend Sub SetupControlValveData()
        'This sb sets-up the control valve data
        Dim CVIndex As Integer
        Dim Jct As Integer
        Dim iList() As Integer
        iList = Nothing

        ' The count is reset first, so either early exit leaves consumers that loop 1 To
        ' NumCVsThatControl doing nothing.
        NumCVsThatControl = 0
        If ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_CONTROL_VALVE) = 0 Then Exit Sub
        ' Both arrays are sized to the total control valve count, which is an upper bound on how
        ' many can qualify.
        ReDim CVData(ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_CONTROL_VALVE))

        'bug36771 crash in RunTimer modified to only use as needed.
        ReDim iList(ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_CONTROL_VALVE))
        For CVIndex = 1 To ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_CONTROL_VALVE)
            With JctControlValve(CVIndex)
                If .JControlValve.ValveType <> structControlValve.eControlValveType.Plant And String.IsNullOrEmpty(.JctClosedBy) And .SpecialCondition = structJunction.eObjectStateCondition.eJctActive Then
                    NumCVsThatControl = NumCVsThatControl + 1
                    ' The junction tag is stored, not the array position; JctIndexFromTag maps it
                    ' back below.
                    iList(NumCVsThatControl) = .Number
                End If
            End With
        Next CVIndex
        ' When no valve qualifies, the freshly sized CVData stays empty.
        If NumCVsThatControl = 0 Then Exit Sub
        'bug36771 crash in RunTimer modified to only use as needed.
        ReDim Preserve iList(NumCVsThatControl)

        'sort
        Call Sort_Integer_Array(iList, NumCVsThatControl)
        'fill CV array
        For CVIndex = 1 To NumCVsThatControl
            ' Converts the sorted tag back into a JctObj index to read the name.
            Jct = Workspace_Mod.JctIndexFromTag(iList(CVIndex))
            With JctObj(Jct)
                ' Number is stored as a string. Later lookups pass it back to JctIndexFromTag and
                ' RENVEVIAListAdd.
                CVData(CVIndex).Number = ToSTR(iList(CVIndex))
                CVData(CVIndex).JctName = .Name
            End With
        Next

        'also, update the flow data
        UpdateControlValveFlowData()
    End Sub

    ''' <summary>
    ''' For each qualifying valve, reads junction output parameter 29 into Q at that junction's
    ''' index and writes the formatted value into Flow. It then rebuilds ListString as number, two
    ''' spaces, name, two spaces, then the flow and units in parentheses, for example "12  CV A
    ''' (&lt;flow&gt; &lt;units&gt;)".
    ''' </summary>
    Private Sub UpdateControlValveFlowData()
        'This sub will populate the flow info in the list pf control valves
        Dim i, index As Integer
        Dim Flow As Single
        Dim FlowUnits As String
        Dim Q() As Double
        ' Q is sized to MaxJctIndex so any junction index can be read back from it.
        ReDim Q(GlobalDeclarations.MaxJctIndex)
        Dim CV As ControlValve
        For i = 1 To NumCVsThatControl
            index = Workspace_Mod.JctIndexFromTag(CVData(i).Number)
            CV = JctObj(index).JControlValve
            ' The units come from the system X-units combo when it has a selection; otherwise the
            ' preferred mass-flow units are used.
            If cmb_SystemXUnits.SelectedIndex >= 0 Then
                FlowUnits = cmb_SystemXUnits.RENVEVIAListSelectedNameText
            Else
                FlowUnits = ComponentData.ParameterData.PreferredUnits(MASSFLOWRATE_UNITS) ' parameter 29 is the mass flow through the junction
            End If
            GetJctOutputVars(Q, 29, FlowUnits, index, True, -1, False, 3, True)
            ' The Double result is narrowed to Single before formatting.
            Flow = CSng(Q(index))
            CVData(i).Flow = FormattedNumber(Flow, Flow, Flow, 6)
            CVData(i).FlowUnits = FlowUnits
            CVData(i).ListString = CVData(i).Number & "  " & CVData(i).JctName & "  (" & CVData(i).Flow & " " & CVData(i).FlowUnits & ")"
        Next
    End Sub

    ''' <summary>
    ''' Reads the selected pump, flow range, point count, flow type, pressure type and units, then
    ''' asks GetBleedPumpCurves for a list of point lists. Lists 0, 1 and 2 become the pump,
    ''' bleed-flow and power-output series. List 3 must hold at least two points, each drawn as its
    ''' own single-point cutoff series. Fewer lists or points would throw on indexing. ErrorFlag is
    ''' set only at the end, after every series is added.
    ''' </summary>
    Private Sub DrawSinglePumpMultiStage(ByRef ErrorFlag As Boolean)
        'This sb will prepare the PumpData structure and calculate and draw the pump system curves founf in it
        'Caller must have turned off the XYauto properties of the chart and set
        'the type to XYNumeric(from XYDataProperties).
        Dim PumpId As Integer = lst_PvSSinglePumps.RENVEVIAListSelectedValue
        Dim FlowStart As Single = CSingle(txt_PvSFlowStart.Text, False, False)
        Dim FlowEnd As Single = CSingle(txt_PvSFlowEnd.Text, False, False)
        ' Under Option Strict Off the selected text, such as "30", is converted implicitly to the
        ' Integer 30.
        Dim PointNum As Integer = cmb_PvSDataPoints.RENVEVIAListSelectedNameText
        Dim FlowType As FlowTypeEnum
        ' Index 0 of the flow-type combo means volumetric flow; any other index means mass flow.
        If cmb_PVSFlowType.SelectedIndex = 0 Then
            FlowType = FlowTypeEnum.TYPE_VOLFLOW
        Else
            FlowType = FlowTypeEnum.TYPE_MASSFLOW
        End If
        Dim FlowUnits As String = cmb_PvSXUnits.RENVEVIAListSelectedNameText
        Dim PressureType As PressureTypeEnum
        ' Index 0 of the pressure-type combo means HGL; any other index means pressure.
        If cmb_PvSPressureType.SelectedIndex = 0 Then
            PressureType = PressureTypeEnum.TYPE_HGL
        Else
            PressureType = PressureTypeEnum.TYPE_PRESSURE
        End If
        Dim PressureUnits As String = cmb_PvSYUnits.RENVEVIAListSelectedNameText

        Dim Data As List(Of List(Of PointF)) = GetBleedPumpCurves(PumpId, FlowStart, FlowEnd, PointNum, FlowType, FlowUnits, PressureType, PressureUnits)

        'Draw pump curve
        Dim Series As DevExpress.XtraCharts.Series = FORMGraph.GraphSeriesSwiftNew()
        Dim Points As List(Of PointF) = Data(0)
        For Each point As PointF In Points
            FORMGraph.GraphSeriesAddPoint(Series, point.X, point.Y, True)
        Next
        FORMGraph.GRA_Data.Series.Add(Series)

        'Draw bleed flow
        Series = FORMGraph.GraphSeriesSwiftNew()
        Points = Data(1)
        For Each point As PointF In Points
            FORMGraph.GraphSeriesAddPoint(Series, point.X, point.Y, True)
        Next
        FORMGraph.GRA_Data.Series.Add(Series)

        'Draw Power Output
        Series = FORMGraph.GraphSeriesSwiftNew()
        Points = Data(2)
        For Each point As PointF In Points
            FORMGraph.GraphSeriesAddPoint(Series, point.X, point.Y, True)
        Next
        FORMGraph.GRA_Data.Series.Add(Series)

        'Draw Cutoff Flows
        FORMGraph.MSPRecords.Clear()

        Series = FORMGraph.GraphSeriesSwiftNew()
        Points = Data(3)
        Dim point0 As PointF = Points(0)
        FORMGraph.GraphSeriesAddPoint(Series, point0.X, point0.Y, True)
        FORMGraph.GRA_Data.Series.Add(Series)
        ' The record names series index 3, point 0, with its Y value. That matches the cutoff
        ' series only if GRA_Data held no series before this routine added the three above.
        FORMGraph.MSPRecords.Add(New Graph_UC.SeriesAndPointIndex(3, 0, point0.Y))

        Series = FORMGraph.GraphSeriesSwiftNew()
        Dim point1 As PointF = Points(1)
        FORMGraph.GraphSeriesAddPoint(Series, point1.X, point1.Y, True)
        FORMGraph.GRA_Data.Series.Add(Series)
        ' The second cutoff series is the fifth one added, so its index is 4.
        FORMGraph.MSPRecords.Add(New Graph_UC.SeriesAndPointIndex(4, 0, point1.Y))

        ErrorFlag = False

    End Sub

    ''' <summary>
    ''' Works like UpdateControlValveFlowData, but for the SystemJctData entries built by
    ''' SetupSystemJctData.
    ''' </summary>
    Private Sub UpdateSystemJctFlowData()
        'This sb will update the SystemJctData.Flow and .FlowUnits
        Dim i, index As Integer
        Dim Q() As Double
        ReDim Q(GlobalDeclarations.MaxJctIndex)
        For i = 1 To NumSystemJcts
            index = Workspace_Mod.JctIndexFromTag(SystemJctData(i).Number)
            Dim FlowUnits As String
            If cmb_SystemXUnits.SelectedIndex >= 0 Then
                FlowUnits = cmb_SystemXUnits.RENVEVIAListSelectedNameText
            Else
                FlowUnits = ComponentData.ParameterData.PreferredUnits(MASSFLOWRATE_UNITS) ' as above: parameter 29 takes mass flow units
            End If
            SolveMod.GetJctOutputVars(Q, 29, FlowUnits, index, True, -1, False, 3, True)
            ' The Double is narrowed to Single implicitly under Option Strict Off.
            Dim Flow As Single = Q(index)
            SystemJctData(i).Flow = FormattedNumber(Flow, Flow, Flow, 6)
            SystemJctData(i).FlowUnits = FlowUnits
            SystemJctData(i).ListString = SystemJctData(i).Number & "  " & SystemJctData(i).JctName & "  (" & SystemJctData(i).Flow & " " & SystemJctData(i).FlowUnits & ")"
        Next
    End Sub

    ''' <summary>
    ''' Loads each system junction into the combo without its trailing flow part. Example: "8  Tank
    ''' 1  (2.1 kg/s)" is cut at the last " (" and becomes "8  Tank 1 ", keeping one of the two
    ''' spaces. Using the last match keeps any earlier parentheses that are part of the name.
    ''' </summary>
    Private Sub Load_SystemJctsIntoList()
        'This sb will load the system junctions into their combo box
        Dim i As Integer
        Dim Source As String
        With cmb_SystemJunctions
            .BindStart()
            For i = 1 To NumSystemJcts
                If SystemJctData(i).ListString.Contains(" (") Then
                    Source = SystemJctData(i).ListString.Substring(0, SystemJctData(i).ListString.LastIndexOf(" ("))
                Else
                    Source = SystemJctData(i).ListString
                End If
                .RENVEVIAListAdd(Source, SystemJctData(i).Number)
            Next
            .BindEnd()
        End With
    End Sub

    ''' <summary>
    ''' Returns True as soon as any item whose tag resolves has a junction type different from
    ''' JctIndex's type. For advanced-system pumps with CheckForPAT set, a differing PumpCategory
    ''' also counts. Items whose tag gives an index of 0 or less are ignored, and an empty list
    ''' returns False.
    ''' </summary>
    Private Function ListHasDifferentJctType(ByRef List1 As RENVEVIAListBox, ByRef JctIndex As Integer, ByRef CheckForPAT As Boolean) As Boolean
        Dim i, index As Integer
        Dim JctTag As Integer
        ListHasDifferentJctType = False
        Dim type As Integer = JctObj(JctIndex).JctType
        With List1
            For i = 0 To .Items.Count - 1
                JctTag = List1.Items(i).Value
                index = JctIndexFromTag(JctTag)
                If index > 0 Then
                    If JctObj(index).JctType <> type Then
                        ListHasDifferentJctType = True
                        Exit Function
                    Else
                        If CheckForPAT = True AndAlso type = ComponentData.componentTypeEnum.eJCT_PUMP_ADV_SYS Then  'must also chech to ensure both pump adv pumps are of the same category
                            If JctObj(JctIndex).JPump.PumpCategory <> JctObj(index).JPump.PumpCategory Then
                                ListHasDifferentJctType = True
                                Exit Function
                            End If
                        End If
                    End If
                End If
            Next
        End With
    End Function

    ''' <summary>
    ''' Candidate system junctions have exactly one pipe, are an assigned pressure, simple tank,
    ''' reservoir or sink, and have an empty JctClosedBy. They are sorted by tag, and each
    ''' ListString starts as "Number  Name" until the flow update appends the flow.
    ''' </summary>
    Private Sub SetupSystemJctData()
        'This sb sets-up the system junction data for the user to select
        Dim i, SysJctIndex As Integer
        Dim index As Integer
        Dim iList() As Integer
        ' Both arrays are sized to MaxJctIndex, the upper bound on how many junctions can qualify.
        ReDim iList(GlobalDeclarations.MaxJctIndex)
        ReDim SystemJctData(GlobalDeclarations.MaxJctIndex)

        ' The count is reset first, so an early exit leaves no entries.
        NumSystemJcts = 0
        For i = 1 To GlobalDeclarations.MaxJctIndex
            With JctObj(i)
                If .NumberOfPipes = 1 Then
                    Select Case .JctType  'whether the JCT is active is checked in junctioncodgraph
                        Case ComponentData.componentTypeEnum.eJCT_ASSIGNED_PRESSURE, ComponentData.componentTypeEnum.eJCT_TANK_SIMPLE, ComponentData.componentTypeEnum.eJCT_RESERVOIR, ComponentData.componentTypeEnum.eJCT_SINK
                            If String.IsNullOrEmpty(.JctClosedBy) Then
                                NumSystemJcts = NumSystemJcts + 1
                                iList(NumSystemJcts) = .Number
                            End If
                        Case Else 'do nothing
                    End Select
                End If
            End With
        Next i
        If NumSystemJcts = 0 Then Exit Sub
        'bug36771 crash in RunTimer modified to only use as needed.
        ReDim Preserve iList(NumSystemJcts)

        Call Sort_Integer_Array(iList, NumSystemJcts)
        For SysJctIndex = 1 To NumSystemJcts
            index = Workspace_Mod.JctIndexFromTag(iList(SysJctIndex))
            With JctObj(index)
                SystemJctData(SysJctIndex).Number = ToSTR(iList(SysJctIndex))
                SystemJctData(SysJctIndex).JctName = .Name
                SystemJctData(SysJctIndex).ListString = SystemJctData(SysJctIndex).Number & "  " & .Name
            End With
        Next
        ' Any exception in the flow update is discarded, and entries keep their ListString without
        ' a flow.
        Try
            UpdateSystemJctFlowData()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The order matters here: the pump, valve and system-junction setups fill the shared arrays
    ''' before the list boxes and combos below read them. The control visibility then follows
    ''' FORMMDI.AnalysisType.
    ''' </summary>
    Private Sub InitializeGraphTypes()
        'Setsup everything needed to allow onr to start drawning the system curves
        Dim i As Integer
        Dim TabStops() As Integer
        ' ReDim TabStops(1) gives two elements, for columns at 20 and 100.
        ReDim TabStops(1)

        Call LoadInternalPipeSolutionParameters()

        TabStops(0) = 20 '
        TabStops(1) = 100

        'PVS
        SetupPumpData()
        ' Must run before the valve list box is filled further down in this routine.
        SetupControlValveData()
        SetupSystemJctData()
        SetTabStopsInCheckedListBox(chklst_PvSMultiplePumps, TabStops)
        SetTabStopsInRENVEVIAListBox(lst_PvSSinglePumps, TabStops)
        SetTabStopsInCheckedListBox(chklst_PvSControlValves, TabStops)

        'Minimum Pipe Energy Analysis
        Pipe_Mod.LoadPipesIntoList(chklst_ProfilePipes, True, True, False, Pipe_Mod.pipeListLoadType.All, -1)
        SetupProfileGrid()
        LoadPipeProfileParameters()
        LoadPipeProfileParametersIntoList()
        Try 'set Pressure not HGL
            ' If selecting static pressure throws, the exception is ignored and the combo keeps
            ' whatever selection it had.
            cmb_ProfileParameters.RENVEVIAListSetSelectedItem(GraphProfileEnum.GraphProfilePressureStatic, True)
        Catch ex As Exception

        End Try

        'Gradeline Analysis
        Pipe_Mod.LoadPipesIntoList(chklst_GradelinePipes, True, True, False, Pipe_Mod.pipeListLoadType.All, -1)
        SetupGradelineGrid(False)

        'back to PVS
        'get list of control valves that control this pump
        'sort as desired
        'do popluate sorted and add
        With chklst_PvSControlValves
            ' Fills the valve list and checks every item, the same way the default branch of
            ' UpdateControlValveListBox does.
            .BindStart()
            If NumCVsThatControl = 0 Then
            Else
                For i = 1 To NumCVsThatControl
                    .RENVEVIAListAdd(CVData(i).ListString, CVData(i).Number)
                Next
            End If
            .BindEnd()
            'set all list box items to checked for all control valves
            For i = 1 To NumCVsThatControl
                .SetItemChecked(.RENVEVIAListGetIndex(CVData(i).ListString), CheckState.Checked)
            Next
            .SelectedItems.Clear()
            .SelectedIndex = -1
        End With
        ' The handlers are run once directly, with no sender or arguments, as if the selections
        ' had just changed.
        cmb_PVSFlowType_SelectedIndexChanged(Nothing, Nothing)
        cmb_PvSPressureType_SelectedIndexChanged(Nothing, Nothing)
        LoadDataPointCombo(cmb_PvSDataPoints)
        cmb_PvSDataPoints.RENVEVIAListSetSelectedItem("30", True) 'hard coded to 30 OK
        Call Load_SystemJctsIntoList()
        LoadDataPointCombo(cmb_SystemDataPoints)
        cmb_SystemDataPoints.RENVEVIAListSetSelectedItem("30", True) 'hard coded to 30 OK
        ' Tab page 0 is hidden when no pump has flow, and tab page 1 is always hidden.
        If NumPumpsWithFlow = 0 Then tab_Specs.TabPages(0).PageVisible = False
        tab_Specs.TabPages(1).PageVisible = False 'bug 3903 stop user from clicking on hidden tab....other places too?
        UpdatePumpListBox()
        ' When the model has no control valves, regulators or pump regulators, the system
        ' valve-state option is unchecked.
        If (ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_CONTROL_VALVE) + _
                ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_REGULATOR) + _
                ComponentData.NumberOfComponentTypes(ComponentData.componentTypeEnum.eJCT_PUMP_REGULATOR)) = 0 Then
            chk_SystemValveStateChanges.Checked = False
        End If
        chk_PVSAOR.Checked = False
        chk_PVSPOR.Checked = False

        SystemCurveValveStateChangesAllowed = False

        '2458
        pnl_PvSPumpsDDLeft.Visible = False
        pnl_PvSPumpsDDRight.Visible = False
        ' add parallel option
        lbl_PvSShowCompositeEfficiencyCurve.Visible = False
        chk_PvSShowCompositeEfficiencyCurve.Visible = False
        'Bug 31138 PRV results wonky at Standard MaxMin Toggle)


        tvw_PVSMultiPump.Visible = True
        tl_PVSTop.RENVEVIAHeightAdjust = 1

        opt_ProfileAnimateNone.Checked = True 'set the default for profile case
        ' Both transient types show the animation, max/min and design-alert controls. Water hammer
        ' (WH) also shows the steady-state check, while XTS selects output animation and hides
        ' that check.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                opt_ProfileAnimateNone.Checked = True
                cmb_ProfileMaxMin.SelectedIndex = 1
                chk_ProfileSteadyState.Visible = True
                chk_ProfileSteadyState.Checked = False
                lbl_ProfileSteadyState.Visible = True
            Else
                Opt_ProfileAnimateOutput.Checked = True
                cmb_ProfileMaxMin.SelectedIndex = 1
                chk_ProfileSteadyState.Visible = False
                chk_ProfileSteadyState.Checked = False
                lbl_ProfileSteadyState.Visible = False
            End If
            pnl_ProfileAnimate.Visible = True
            lbl_ProfileAnimate.Visible = True
            cmb_ProfileMaxMin.Visible = True
            lbl_ProfileMaxMin.Visible = True
            chk_ProfileDesignAlerts.Visible = True
            lbl_ProfileDesignAlert.Visible = True
            chk_ProfileDesignAlerts.Checked = False
        Else
            opt_ProfileAnimateNone.Checked = False
            cmb_ProfileMaxMin.SelectedIndex = 0 'currently toggle does nothing for steady. default value based on window size. If small profile toggle startes as MinMax(default 0
            chk_ProfileSteadyState.Checked = True
            pnl_ProfileAnimate.Visible = False
            lbl_ProfileAnimate.Visible = False
            cmb_ProfileMaxMin.Visible = False
            lbl_ProfileMaxMin.Visible = False
            chk_ProfileDesignAlerts.Visible = True
            lbl_ProfileDesignAlert.Visible = True
            chk_ProfileDesignAlerts.Checked = False
            chk_ProfileSteadyState.Visible = False
            lbl_ProfileSteadyState.Visible = False
            pnl_ProfileAnimate.Visible = False
            lbl_ProfileAnimate.Visible = False
            cmb_ProfileMaxMin.Visible = False
            lbl_ProfileMaxMin.Visible = False
            chk_ProfileDesignAlerts.Visible = False
            lbl_ProfileDesignAlert.Visible = False
            chk_ProfileDesignAlerts.Checked = False
        End If

        'GRADELINE
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                OPT_GradelineAnimateNone.Checked = False
                chk_GradelineMax.Checked = True
                chk_GradelineMin.Checked = True
                chk_GradelineSteadyState.Visible = True
                chk_GradelineSteadyState.Checked = False
                lbl_GradelineSteadyState.Visible = True
            Else
                OPT_GradelineAnimateNone.Checked = True
                chk_GradelineMax.Checked = True
                chk_GradelineMin.Checked = True
                chk_GradelineSteadyState.Visible = False
                chk_GradelineSteadyState.Checked = False
                lbl_GradelineSteadyState.Visible = False
            End If
            pnl_GradelineAnimate.Visible = True
            lbl_GradelineAnimate.Visible = True
            pnl_GradelineMaxMin.Visible = True
            lbl_GradelineMaxMin.Visible = True
            chk_GradelineDesignAlerts.Visible = True
            lbl_GradelineDesignAlert.Visible = True
            chk_GradelineDesignAlerts.Checked = False
        Else
            OPT_GradelineAnimateNone.Checked = True
            chk_GradelineMax.Checked = False
            chk_GradelineMin.Checked = False
            chk_GradelineSteadyState.Checked = True
            pnl_GradelineAnimate.Visible = False 'turn off animation selections
            lbl_GradelineAnimate.Visible = False
            pnl_GradelineMaxMin.Visible = False
            lbl_GradelineMaxMin.Visible = False
            chk_GradelineDesignAlerts.Visible = False
            lbl_GradelineDesignAlert.Visible = False
            chk_GradelineDesignAlerts.Checked = False
            chk_GradelineSteadyState.Visible = False
            lbl_GradelineSteadyState.Visible = False
        End If

        'adjust for XTS
        If XTSEnabled = False Then
        End If

        'adjust for WH
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then chk_GradelineDesignAlerts.Enabled = True
        'Bug 28882 profile animation units
        LoadUnitsInCombo(cmb_ProfileAnimationTimeUnits, TIME_UNITS)
        ' The transient time units are selected by default in both animation time-unit combos.
        cmb_ProfileAnimationTimeUnits.RENVEVIAListSetSelectedItem(ComponentData.TransientControl.TimeUnits, True)

        LoadUnitsInCombo(cmb_GradelineAnimationTimeUnits, TIME_UNITS)
        cmb_GradelineAnimationTimeUnits.RENVEVIAListSetSelectedItem(ComponentData.TransientControl.TimeUnits, True)

        ' Tab page 10 is always hidden.
        tab_Specs.TabPages(10).PageVisible = False

        'XTS tab
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            ' The XTS object list gets a single tab stop at 50.
            SetTabStopsInCheckedListBox(chklst_XTSObjects, New Integer() {50}) 'ok to hard code
            opt_XTSTimeRange_AllTimes.Checked = True
        End If

        'slurry tab see setup slurry below
        lbl_SlurryError.Visible = False
        tl_Slurry.Visible = True

        ' A non-Nothing result from SetupSlurryInfo means the slurry curve can be built.
        ' SelectedIndex is assigned an enum value, so it picks the intended entry only when each
        ' enum value equals its item's position in the order added here.
        If SetupSlurryInfo(True) IsNot Nothing Then
            cmb_SlurryFlowParameter.BindStart()
            With cmb_SlurryFlowParameter
                .RENVEVIAList.Clear()
                .RENVEVIAListAdd("Mass Flowrate", FlowParameter.Mass)
                .RENVEVIAListAdd("Velocity", FlowParameter.Velocity)
                .RENVEVIAListAdd("Volumetric Flowrate", FlowParameter.Volume)
                .RENVEVIAListAdd("8V/D", FlowParameter.EightVD)
            End With
            cmb_SlurryFlowParameter.BindEnd()
            cmb_SlurryFlowParameter.SelectedIndex = FlowParameter.Velocity
            cmb_SlurryPressureParameter.BindStart()
            With cmb_SlurryPressureParameter
                .RENVEVIAList.Clear()
                .RENVEVIAListAdd("Head Frictional", PressureParameter.HeadFriction)
                .RENVEVIAListAdd("Head Total", PressureParameter.HeadTotal)
                .RENVEVIAListAdd("Im", PressureParameter.I_m)
                .RENVEVIAListAdd("Jm", PressureParameter.J_m)
                .RENVEVIAListAdd("Pressure Frictional", PressureParameter.PressureFriction)
                .RENVEVIAListAdd("Pressure Total", PressureParameter.PressureTotal)
                .RENVEVIAListAdd("SEC", PressureParameter.SEC)
                .RENVEVIAListAdd("Tau", PressureParameter.Tau)
            End With
            cmb_SlurryPressureParameter.BindEnd()
            cmb_SlurryPressureParameter.SelectedIndex = PressureParameter.J_m
            LoadDataPointCombo(cmb_SlurryDataPoints)
            cmb_SlurryDataPoints.RENVEVIAListSetSelectedItem("30", True)
            cmb_SlurryFlowParameter_SelectedIndexChanged(Nothing, Nothing)
            cmb_SlurryPressureParameter_SelectedIndexChanged(Nothing, Nothing)
            ' When SlurryPumpsExistAllHaveCurves is False, the pump and water curves start
            ' unchecked. The pump-curve check is disabled in both cases.
            If SlurryPumpsExistAllHaveCurves = False Then
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowWaterCurve.CheckState = CheckState.Unchecked
            End If
            chk_SlurryShowPumpCurve.Enabled = False
        Else
            ' In settling slurry mode, the layout is replaced by an error label carrying
            ' SlurryUnavailableMsg. In any other mode, tab page 8 is hidden.
            If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then 'see if we can make slurry system curve
                tl_Slurry.Visible = False
                lbl_SlurryError.Text = "It is not possible to produce the Slurry System Curve: " & ControlChars.NewLine & ControlChars.NewLine & SlurryUnavailableMsg
                ' A minimum height of 400 gives the message room to show.
                lbl_SlurryError.MinimumSize = New System.Drawing.Size(0, 400)
                lbl_SlurryError.Visible = True
            Else
                tab_Specs.TabPages(8).PageVisible = False
            End If
        End If
    End Sub


    Private Sub LoadInternalPipeSolutionParameters()
    End Sub
End Class
