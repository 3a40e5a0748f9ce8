' Supports a pump-versus-system graph form and its transient-results lists. Several checks decide
' from the selected pumps whether a pump curve or an efficiency curve can be plotted. They treat
' pump type 0 as the only type with curve data, and they need a nonzero current configuration
' before that data is read. Other routines fill the profile-parameter combos and the tree with
' their display units. They also fill the transient type and object lists, with the object list
' driven by the type chosen in cmb_XTSTypes. A 1-based Boolean array saves and restores the
' checked state of chklst_XTSObjects by position, so restoring relies on the list being refilled
' in the same order.
Option Compare Text

#Region "Imports"

Imports AFTControls
Imports AFTTextDialog
Imports C1.C1Excel
Imports DevExpress.XtraCharts
Imports EGIS.ShapeFileLib
Imports System.Data.OleDb
Imports System.Linq
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms.DataVisualization.Charting

#End Region 'Imports

Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region 'Fields

#Region "Methods"

    Private Sub SetDefaultColors(Optional ByRef NewSetsOnly As Boolean = False)
        With FORMGraph
            If NewSetsOnly Then
            Else
                If (mFormUsageType = formusageEnum.formusagePumpSystemCurve) And (chk_PvSShowCompositeEfficiencyCurve.CheckState = CheckState.Checked) Then
                End If
            End If
        End With
    End Sub

    Private Sub ApplyLabelsToGraph()
        With FORMGraph
            ' The secondary axis may not exist, so its title is only made visible when one has
            ' been created; the legend is shown either way.
            If .GraphAxisY2 Is Nothing Then
            Else
                .GraphAxisY2.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
            End If
            .GRA_Data.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
        End With
    End Sub

    ''' <summary>
    ''' The result starts as True and is only switched to False, so any branch that finds no
    ''' blocking case leaves it True.
    ''' </summary>
    Private Function PumpCurveExists() As Boolean
        PumpCurveExists = True
        Dim JctIndex As Integer
        Dim I As Integer
        Select Case Me.cmb_PvSCurveType.SelectedIndex
            ' Index 0 is single-pump mode; every other curve-type index is treated as multiple
            ' pumps.
            Case 0
                With Me.lst_PvSSinglePumps
                    If .SelectedIndex < 0 Then
                        PumpCurveExists = False
                    Else
                        JctIndex = JctIndexFromTag(Me.lst_PvSSinglePumps.Items(.SelectedIndex).Value)
                        ' Only PumpType 0 counts as having a curve here, so any positive type
                        ' reports no curve.
                        If JctObj(JctIndex).JPump.PumpType > 0 Then PumpCurveExists = False
                    End If
                End With
            Case Else
                If Me.chklst_PvSMultiplePumps.CheckedItems.Count = 0 Then
                    PumpCurveExists = False
                Else
                    With Me.chklst_PvSMultiplePumps
                        For I = 0 To .Items.Count - 1
                            If .GetItemChecked(I) Then
                                JctIndex = JctIndexFromTag(Me.chklst_PvSMultiplePumps.Items(I).Value)
                                ' One checked pump of another type is enough to report no curve,
                                ' so the loop returns on the first such pump without checking the
                                ' rest.
                                If JctObj(JctIndex).JPump.PumpType > 0 Then
                                    PumpCurveExists = False
                                    Exit Function
                                End If
                            End If
                        Next I
                    End With
                End If
        End Select
    End Function

    ''' <summary>
    ''' Returns the live speed when forced or when the pump is controlling. Otherwise it returns the
    ''' stored Speed only for a PumpType 0, ControlType 0 pump, and 1.0 in every other case.
    ''' </summary>
    Private Function GetPumpSpeedLocal(ByRef JctIndex As Integer, Optional ByRef ForceActualSpeed As Boolean = False) As Single
        If (ForceActualSpeed Or JctObj(JctIndex).JPump.IsPumpControlling = True) Then
            ' False is passed as the second argument in both the forced and the controlling case.
            Return GetPumpSpeed(JctIndex, False)
        Else
            If (JctObj(JctIndex).JPump.PumpType = 0) And (JctObj(JctIndex).JPump.ControlType = 0) Then
                Return JctObj(JctIndex).JPump.Speed
            Else
                Return 1.0F
            End If
        End If
    End Function

    ''' <summary>
    ''' Fills the Y1 combo, the Y2 combo and the parameter tree from the same PipeProfileParameters
    ''' table, then builds each parameter's unit choices from the rows the tree holds.
    ''' </summary>
    Private Sub LoadPipeProfileParametersIntoList()
        Dim I As Integer
        Dim ReturnString As String
        Dim UnitType As Integer
        Dim PreferredUnits As String
        Dim CustomUnitNames As Dictionary(Of Integer, String)
        With Me.cmb_ProfileParameters
            .RENVEVIAList.Clear()
            Me.tvw_ProfileParameters.ParametersClear()
            ' Segment velocity is set as the tree's default parameter before the list is rebuilt.
            Me.tvw_ProfileParameters.AFTDefaultParameter = PipeParamEnum.pipeparamSegmentVelocity
            For I = 0 To NumPipeProfileParameters - 1
                ReturnString = LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO,
                                                     PipeProfileParameters(I).Description, "", "", "", "", "", "")
                ' Each item's value is the parameter's table index I, so a selection maps straight
                ' back into PipeProfileParameters.
                .RENVEVIAListAdd(ReturnString, I)
                ' The unit type comes from the output parameter that the profile parameter's
                ' InletPipeOutputType points to. The tree uses it to group the parameter with its
                ' units.
                UnitType = PipeOutputParams(PipeProfileParameters(I).InletPipeOutputType).UnitType
                Me.tvw_ProfileParameters.ParametersAdd(ReturnString, I, UnitType)
            Next I
        End With
        With Me.cmb_ProfileParametersY2
            .RENVEVIAList.Clear()
            ' Y2 begins with "(none)" carrying value -1, so the second axis can be left empty.
            ' Real parameters keep their index I, which matches the Y1 combo's values.
            .RENVEVIAListAdd("(none)", -1)
            For I = 0 To NumPipeProfileParameters - 1
                .RENVEVIAListAdd(LanguageObj.GetLangString(LangGroupEnum.langgroupGRAPH_INFO,
                                                     PipeProfileParameters(I).Description, "", "", "", "", "", ""), I)
            Next I
        End With
        PreferredUnits = ""
        CustomUnitNames = New Dictionary(Of Integer, String)
        Me.tvw_ProfileParameters.UnitsClear()
        ' Column 1 of each row holds a parameter index. Rows with -1 there are skipped, since they
        ' have no entry in PipeProfileParameters.
        For Each DtRow As DataRow In Me.tvw_ProfileParameters.ParametersAndUnits.Tables(0).Rows
            Try
                If DtRow.Item(1) > -1 Then
                    ' This reads the unit type through ComponentData.PipeOutputParams, where the
                    ' loop above read it through the unqualified PipeOutputParams.
                    UnitType = ComponentData.PipeOutputParams(PipeProfileParameters(DtRow.Item(1)).InletPipeOutputType).UnitType
                    If UnitType >= 0 Then
                        PreferredUnits = ParameterData.PreferredUnits(UnitType)
                        ' The preferred unit is passed to GetCustomDisplayUnit before it is used
                        ' as the default for the parameter's unit list.
                        GetCustomDisplayUnit(UnitType, PreferredUnits)
                        ' LoadPipeList returns a map of unit keys to display names, and each entry
                        ' is added to the tree under the row's unit type.
                        CustomUnitNames = LoadPipeList(PipeProfileParameters(DtRow.Item(1)).InletPipeOutputType, PreferredUnits)
                        For Each Element As Integer In CustomUnitNames.Keys
                            Me.tvw_ProfileParameters.UnitsAdd(CustomUnitNames.Item(Element), Element, UnitType)
                        Next Element
                    Else
                        PreferredUnits = "None"
                    End If
                End If
            Catch ex As Exception
                'do nothing
            End Try
        Next DtRow
        ' CheckUnits runs only after every row's units have been added.
        Me.tvw_ProfileParameters.CheckUnits()

        ' Maximum, minimum and steady-state columns are only offered for a transient XTS analysis.
        ' Design alerts are shown in both modes.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            Me.tvw_ProfileParameters.AFTShowMaximum = True
            Me.tvw_ProfileParameters.AFTShowMinimum = True
            Me.tvw_ProfileParameters.AFTShowSteadyState = True
            Me.tvw_ProfileParameters.AFTShowDesignAlerts = True
        Else
            Me.tvw_ProfileParameters.AFTShowMaximum = False
            Me.tvw_ProfileParameters.AFTShowMinimum = False
            Me.tvw_ProfileParameters.AFTShowSteadyState = False
            Me.tvw_ProfileParameters.AFTShowDesignAlerts = True
        End If
    End Sub

    ''' <summary>
    ''' Totals the axial output points of every pipe tag in PipeList at the given time step. For
    ''' example, pipes with 5 and 8 points give 13, and non-positive tags add nothing.
    ''' </summary>
    Private Function GetNumPointsInFlowPath(ByRef PipeList As List(Of Integer), TimeStep As Integer) As Integer
        GetNumPointsInFlowPath = 0
        Dim PipeIndex As Integer
        Dim TransIndex As Integer
        Dim PipeTag As Integer
        For Each PipeTag In PipeList
            If PipeTag <= 0 Then Continue For
            PipeIndex = PipeIndexFromTag(PipeTag)
            ' The pipe tag is mapped to its index in the transient output file, which is the index
            ' GetNumAxPointsForPipe expects.
            TransIndex = TransOutFile.GetObjIndexFromTag(TransObjTypeEnum.TransObjTypePipe, PipeTag, 0)
            GetNumPointsInFlowPath += TransOutFile.GetNumAxPointsForPipe(TransIndex, 0, TimeStep)
        Next PipeTag
    End Function

    ''' <summary>
    ''' Maps node text back to a type index: "Difference" gives 0 and "Point" gives 1.
    ''' </summary>
    Private Function GetNodeTypeIndex(ByRef NodeText As String) As Integer
        If NodeText = "Difference" Then
            Return 0
        ElseIf NodeText = "Point" Then
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Several codes share one label: 0 and 2 both give "Difference", and 3 and 4 both give
    ''' "Difference Exit". Mapping 2 to text and back through GetNodeTypeIndex therefore yields 0.
    ''' </summary>
    Private Function GetNodeTypeText(ByRef NodeType As Integer) As String
        Select Case NodeType
            Case 0, 2
                Return "Difference"
            Case 1
                Return "Point"
            Case 3, 4
                Return "Difference Exit"
        End Select
    End Function

    Private Sub Show_TransientGradelineOnPath(ByRef ErrorFlag As Boolean, Optional ByRef CalcNumPlotsOnly As Boolean = False)
    End Sub

    Friend Sub LoadTransientTypes()
        ' Filling the combo happens between BindStart and BindEnd so the list is rebuilt as one
        ' update.
        Me.cmb_XTSTypes.BindStart()
        With Me.cmb_XTSTypes
            .RENVEVIAList.Clear()
            ' Pipes and general junctions are always listed. Each other category is added only
            ' when the model has at least one component of that kind.
            .RENVEVIAListAdd("Pipes", objtypesEnum.objtypePipeTransient)
            .RENVEVIAListAdd("Junctions (General)", objtypesEnum.objtypeJctTransient)
            If ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeCOMPRESSOR) > 0 Then .RENVEVIAListAdd("Compressors/Fans", objtypesEnum.objtypePumpTransient)
            ' Five valve kinds are summed, so the Valves entry appears if any one of them is
            ' present.
            If (ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeVALVE_BV) +
            ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeVALVE_GV) +
            ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeVALVE_NV) +
            ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeVALVE_CV) +
            ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeVALVE_PRV)) > 0 Then .RENVEVIAListAdd("Valves", objtypesEnum.objtypeValveTransient)
            If ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeHEATEX) > 0 Then .RENVEVIAListAdd("Heat Exchangers", objtypesEnum.objtypeHexTransient)
            If ComponentData.NumberOfComponentTypes(CompTypeEnum.comptypeRESERVOIR) > 0 Then .RENVEVIAListAdd("Tanks", objtypesEnum.objtypeTankTransient)
            ' The selection is reset to Pipes after every rebuild, and Pipes is always in the
            ' list.
            .SelectedIndex = Me.cmb_XTSTypes.RENVEVIAListGetIndex(objtypesEnum.objtypePipeTransient)
        End With
        Me.cmb_XTSTypes.BindEnd()
    End Sub

    Private Sub LoadTransientObjects()
        Dim ObjType As objtypesEnum
        ' The selected item's Value holds the objtypesEnum that was stored in LoadTransientTypes,
        ' and a negative value leaves the object list unchanged.
        ObjType = Me.cmb_XTSTypes.Items(Me.cmb_XTSTypes.SelectedIndex).Value
        If ObjType < 0 Then Return
        Select Case ObjType
            Case objtypesEnum.objtypePipeTransient
                Pipe_Mod.LoadPipesIntoList(Me.chklst_XTSObjects, False, True, False, Pipe_Mod.pipeListLoadType.All, -1)
            Case objtypesEnum.objtypeJctTransient 'Junctions...
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  0,
                                  False,
                                  0,
                                  True,
                                  False,
                                  True,
                                  True,
                                  -1)
            Case objtypesEnum.objtypePumpTransient 'Compressorss...
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeCOMPRESSOR,
                                  False,
                                  0,
                                  True,
                                  False,
                                  True,
                                  False,
                                  -1)
            ' Valves are loaded by five LoadJctsIntoList calls into the same list, one per valve
            ' kind. The first call passes True in the seventh argument, where the other four pass
            ' False.
            Case objtypesEnum.objtypeValveTransient 'Valves...
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeVALVE_CV,
                                  False,
                                  0,
                                  True,
                                  False,
                                  True,
                                  False,
                                  -1)
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeVALVE_BV,
                                  False,
                                  0,
                                  True,
                                  False,
                                  False,
                                  False,
                                  -1)
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeVALVE_GV,
                                  False,
                                  0,
                                  True,
                                  False,
                                  False,
                                  False,
                                  -1)
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeVALVE_NV,
                                  False,
                                  0,
                                  True,
                                  False,
                                  False,
                                  False,
                                  -1)
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeVALVE_PRV,
                                  False,
                                  0,
                                  True,
                                  False,
                                  False,
                                  False,
                                  -1)
            Case objtypesEnum.objtypeHexTransient 'Heat Exchangers
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeHEATEX,
                                  False,
                                  0,
                                  True,
                                  False,
                                  True,
                                  False,
                                  -1)
            Case objtypesEnum.objtypeTankTransient 'Reservoirs and Tanks...
                Junction_Mod.LoadJctsIntoList(Me.chklst_XTSObjects,
                                  CompTypeEnum.comptypeRESERVOIR,
                                  False,
                                  0,
                                  True,
                                  False,
                                  True,
                                  False,
                                  -1)
            ' An unrecognised type is logged and the list is left as it was.
            Case Else
                WriteLog()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Returns a display label per transient object type. The compressor entry reads "Pumps" here,
    ''' while the type combo shows it as "Compressors/Fans".
    ''' </summary>
    Private Function GetObjectTypeText(ByRef ObjType As objtypesEnum) As String
        Select Case ObjType
            Case objtypesEnum.objtypePipeTransient
                Return "Pipes"
            Case objtypesEnum.objtypeJctTransient
                Return "Junctions"
            Case objtypesEnum.objtypePumpTransient
                Return "Pumps"
            Case objtypesEnum.objtypeValveTransient
                Return "Valves"
            Case objtypesEnum.objtypeHexTransient
                Return "Heat Exchangers"
            Case objtypesEnum.objtypeTankTransient
                Return "Reservoirs"
            Case Else
                WriteLog()
        End Select
    End Function

    ''' <summary>
    ''' Saves the checked state of each item in chklst_XTSObjects so it can be reapplied after the
    ''' list is reloaded. An empty list leaves any earlier backup untouched.
    ''' </summary>
    Private Sub MakeBackUpTransientListSelectionStatus()
        Dim I As Integer

        With Me.chklst_XTSObjects
            If .Items.Count = 0 Then Exit Sub
            Me.NumBackUpTransientListSelectionStatus = .Items.Count
            ' ReDim uses the count as the upper bound and the array is filled from slot 1. For
            ' example, 4 items produce slots 0 to 4, with item 0 stored in slot 1 and slot 0
            ' unused.
            ReDim BackUpTransientListSelectionStatus(Me.NumBackUpTransientListSelectionStatus)
            For I = 0 To .Items.Count - 1
                Me.BackUpTransientListSelectionStatus(I + 1) = .GetItemChecked(I)
            Next I
        End With
    End Sub

    ''' <summary>
    ''' Sizes the backup to MaxAllowedJcts entries. ReDim without Preserve resets every slot to
    ''' False, so a later restore unchecks items.
    ''' </summary>
    Private Sub ClearBackUpTransientListSelectionStatus()
        Me.NumBackUpTransientListSelectionStatus = MaxAllowedJcts
        ReDim BackUpTransientListSelectionStatus(Me.NumBackUpTransientListSelectionStatus)
    End Sub

    Friend Sub SelectBackUpTransientListSelectionStatus()
        Dim I As Integer

        With Me.chklst_XTSObjects
            If .Items.Count = 0 Then Exit Sub
            For I = 0 To .Items.Count - 1
                ' Restoring stops once the list has more items than the backup holds, so any extra
                ' items keep their current state.
                If I + 1 > Me.NumBackUpTransientListSelectionStatus Then Exit Sub
                ' Items are matched by position only. If the list was reloaded in a different
                ' order, the checks land on different objects.
                .SetItemChecked(I, Me.BackUpTransientListSelectionStatus(I + 1))
            Next I
        End With
    End Sub

    ''' <summary>
    ''' Controls whether the selected node of the current graph list is cleared.  
    ''' If the Dirty Set flag is set to 'True', then the Dirty Active flag is checked.  
    ''' If both flags are set to 'True', then unset the selected node of the current graph list.
    ''' </summary>
    ''' <value>Set to 'True' to clear the selected node of the current graph list as long as the Dirty Active flag is set</value>
    Private Property DirtySet As Boolean
        Get
            Return Me.mvarDirtySet
        End Get
        Set(ByVal value As Boolean)
            Me.mvarDirtySet = value
            ' Both flags must be True, so setting DirtySet to False never clears the graph list's
            ' selection.
            If Me.mvarDirtySet And Me.DirtyActive Then
                FORMMDI.GraphList.lst_Current.SelectedNode = Nothing
            End If
        End Set
    End Property
    Private Function CheckPumpCurvesIdentical() As Boolean
        ' With EnableMisaVoFeatures set, curves are never treated as identical.
        If EnableMisaVoFeatures = True Then Return False
        ' The selection count decides both the branch and the size of NodeIndex.
        Dim NumSel As Integer = Me.chklst_PvSMultiplePumps.CheckedItems.Count
        Dim I As Integer
        Select Case NumSel
            Case 0
                Return False
            Case 1
                ' With a single selected pump, the curves count as identical unless that pump is
                ' not type 0 or has no current configuration.
                CheckPumpCurvesIdentical = True
                Dim NodeIndex(NumSel) As Integer
                Dim Ctr As Integer = 0
                For Each Item As AFTListItem In Me.chklst_PvSMultiplePumps.CheckedItems
                    NodeIndex(Ctr) = JctIndexFromTag(Item.Value)
                    With JctObj(NodeIndex(Ctr))
                        If (.JPump.PumpType <> 0) Or (.JPump.CurrentConfig = 0) Then
                            Return False
                        End If
                    End With
                    Ctr += 1
                Next Item
            Case Else
                ' NodeIndex is filled from slot 1 upward, so for NumSel = 3 slots 1 to 3 hold the
                ' pumps and slot 0 stays unused.
                Dim NodeIndex(NumSel) As Integer
                Dim Ctr As Integer = 0
                With Me.chklst_PvSMultiplePumps
                    For I = 0 To .Items.Count - 1
                        If .GetItemChecked(I) Then
                            Ctr += 1
                            NodeIndex(Ctr) = JctIndexFromTag(Me.chklst_PvSMultiplePumps.Items(I).Value)
                            With JctObj(NodeIndex(Ctr))
                                ' Any selected pump that is not type 0, or has no current
                                ' configuration, makes the result False before any flows are read.
                                If (.JPump.PumpType <> 0) Or (.JPump.CurrentConfig = 0) Then
                                    Return False
                                End If
                            End With
                        End If
                    Next I
                End With
                Dim TotalFlow As Double = 0
                For I = 1 To NumSel
                    ' Each pump's flow is taken from the pipe stored in its first PipeIndex slot.
                    ' The absolute value of that entry is used as the pipe index.
                    Dim PipeIndex As Integer = Math.Abs(JctObj(NodeIndex(I)).PipeIndex(1))
                    TotalFlow += PipeObj(PipeIndex).OutputFlowPipe
                Next I
                ' The comparison flow is the average of these pipe flows. For example, flows of
                ' 100, 120 and 140 give 360 / 3 = 120.
                Dim AveFlow As Double = TotalFlow / NumSel
                CheckPumpCurvesIdentical = True
                ' Only neighbouring pumps are compared, (2,1) then (3,2), at the average flow in
                ' the US12_hr_kw unit system. The first mismatch ends the loop with False.
                For I = 2 To NumSel
                    If PumpConfigurationHeadDataAreSame(NodeIndex(I),
                                                     NodeIndex(I - 1),
                                                     AveFlow,
                                                     UnitsSystemOptionEnum.US12_hr_kw) = False Then
                        CheckPumpCurvesIdentical = False
                        Exit For
                    End If
                Next I
        End Select
    End Function
    ''' <summary>
    ''' Returns 'True' if the current curve type definition exists for the PumpSystemCurves, 'False' otherwise
    ''' </summary>
    ''' <returns>'True' is is exists, 'False' otherwise</returns>
    Private Function EfficiencyCurveExists() As Boolean
        Dim NumSel As Integer
        ' The array is declared with upper bound 1 and only slot 1 is used.
        Dim JctIndex(1) As Integer
        Select Case Me.cmb_PvSCurveType.SelectedIndex
            Case GraphData_Form.pumpoptEnum.pumpSingle
                If Me.lst_PvSSinglePumps.SelectedIndex < 0 Then
                    EfficiencyCurveExists = False
                Else
                    With Me.lst_PvSSinglePumps
                        JctIndex(1) = JctIndexFromTag(Me.lst_PvSSinglePumps.Items(.SelectedIndex).Value)
                    End With
                    With JctObj(JctIndex(1)).JPump
                        ' A pump that is not type 0, or has no current configuration, has no
                        ' efficiency data to check.
                        If (.PumpType <> 0) Or (.CurrentConfig = 0) Then
                            EfficiencyCurveExists = False
                        Else
                            Return .PumpConfig(.CurrentConfig).EfficiencyDataExists
                        End If
                    End With
                End If
            Case GraphData_Form.pumpoptEnum.pumpMultiple, _
                GraphData_Form.pumpoptEnum.pumpMultipleLooped
                NumSel = Me.chklst_PvSMultiplePumps.CheckedItems.Count
                ' With EnableMisaVoFeatures set, one qualifying checked pump with efficiency data
                ' is enough, and the loop stops at the first one found. If none qualifies, the
                ' result stays False.
                If EnableMisaVoFeatures = True Then
                    EfficiencyCurveExists = False
                    For Each Item As AFTListItem In Me.chklst_PvSMultiplePumps.CheckedItems
                        Dim JctIndexB = JctIndexFromTag(Item.Value)
                        With JctObj(JctIndexB)
                            If (.JPump.PumpType <> 0) Or (.JPump.CurrentConfig = 0) Then
                                'Do Nothing
                            Else
                                EfficiencyCurveExists = .JPump.PumpConfig(.JPump.CurrentConfig).EfficiencyDataExists
                                If EfficiencyCurveExists Then Exit For
                            End If
                        End With
                    Next Item
                Else
                    If NumSel = 0 Then
                        EfficiencyCurveExists = False
                    Else
                        ' Without that setting, at least one pump must be checked, and the result
                        ' then depends entirely on CheckEfficiencyCurvesIdentical.
                        If Not CheckEfficiencyCurvesIdentical() Then
                            EfficiencyCurveExists = False
                        Else
                            EfficiencyCurveExists = True
                        End If
                    End If
                End If

        End Select
    End Function


#End Region 'Methods


#Region "Etc"

#End Region

End Class
