' Builds pump-versus-system and interstage graph instructions from the form's current control
' values, and drives the transient pipe additional-info menu and the pressure-force graph panel
' layout. The builders read combo boxes, the multi-pump tree and the single-pump list, then fill
' one AFTGraphInstruction_PumpvSystem and return it. The four menu handlers keep their items
' mutually exclusive, store the chosen mode and rebuild the pipe-section tree. Option Compare Text
' makes every string comparison here case-insensitive, including the Select Case matches on combo
' box item text.
Option Compare Text

Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents AftTableLayout4 As RENVEVIATableLayout

    ''' <summary>
    ''' Display choice for extra pipe information in the transient pipe tree; each of the four menu
    ''' handlers stores one of these values in CurrentTransientPipeAdditionalInfoMode before the
    ''' tree is rebuilt.
    ''' </summary>
    Private Enum TransientPipeAdditionalInfoMode
        None
        Length
        Elevation
        Both
    End Enum

    ''' <summary>
    ''' Form usage modes, numbered from zero in declaration order: formusagePumpSystemCurve is 0 and
    ''' formusageForceFrequencyData is 11. formusageGraphMax is an alias for that same value 11, so
    ''' formusageAll, declared next, becomes 12.
    ''' </summary>
    Friend Enum formusageEnum
        formusagePumpSystemCurve
        formusageGraphSystemCurve
        formusageTransientWHPipeData
        formusageTransientWHJctData
        formusageGraphProfile
        formusageGraphGradeline
        formusageGraphSolutions
        formusageTransientXTSData
        formusageGraphSlurrySystemCurve
        formusageTransientWHForceData
        formusagePFA
        formusageForceFrequencyData
        formusageGraphMax = formusageForceFrequencyData
        formusageAll
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        formusageGraphPumpCurve = 13
        SimpleGraph = 14
        formusageGraphGroup = 15
        formusageNotvisible = 16
    End Enum

    ''' <summary>
    ''' Per-junction data; the flow value and its units are kept as text, while FlowEndOfCurve is
    ''' numeric.
    ''' </summary>
    Friend Structure JctInfo
        Public Number As String
        Public JctName As String
        Public Flow As String
        Public FlowUnits As String
        Public ListString As String
        Public FlowEndOfCurve As Single
        Public Groups As List(Of Group_Cls)
        Public GroupSelected As String
        Public DownstreamJctForTakeoffCalcs As Integer  'Used to determine the number of calcs after the takeoff location for the pump stations
    End Structure

    Private Structure InternalPipeResultsInfo
        Public Description As String
        Public InletPipeOutputType As Integer
        Public OutletPipeOutputType As Integer
    End Structure

#Region "Pump System Curve"

    ''' <summary>
    ''' Uses the current values in the System Curve information to generate a Graph Instruction
    ''' </summary>
    Public Function BuildPumpSystemInstruction() As AFTGraphFunctions.AFTGraphInstruction
        ' Created as the pump-versus-system subtype so its pump-specific properties can be set,
        ' then returned through the base instruction type.
        Dim Inst As New AFTGraphFunctions.AFTGraphInstruction_PumpvSystem
        Inst.GraphType = GraphTypeEnum.PumpVsSystemCurve

        'Retrieve the values for the curve generation from the GUI
        Select Case cmb_PvSCurveType.SelectedItem.ToString
            ' Matches the visible item text; if the text matches none of the three cases,
            ' PumpSysCurveType keeps its initial value, and the later branches depend on that
            ' value.
            Case "Single"
                Inst.PumpSysCurveType = AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.SinglePump
            Case "Parallel (Composite)"
                Inst.PumpSysCurveType = AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.Parallel
            Case "Series (Composite)"
                Inst.PumpSysCurveType = AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.Series
        End Select

        Select Case cmb_PVSFlowType.SelectedItem.ToString
            Case "Volumetric"
                Inst.FlowType = FlowTypeEnum.TYPE_VOLFLOW
                ' The same X-units combo text is converted to an internal unit against a different
                ' unit category for volumetric flow (4) and mass flow (5), so the category follows
                ' the chosen flow type.
                Inst.FlowUnits = GetRENVEVIAInternalUnit(4, cmb_PvSXUnits.SelectedItem.ToString)

            Case "Mass"
                Inst.FlowType = FlowTypeEnum.TYPE_MASSFLOW
                Inst.FlowUnits = GetRENVEVIAInternalUnit(5, cmb_PvSXUnits.SelectedItem.ToString)
        End Select

        Select Case cmb_PvSPressureType.SelectedItem.ToString
            Case "Head"
                Inst.PressureType = PressureTypeEnum.TYPE_HGL
                ' As with flow, head and pressure convert the Y-units text against different
                ' categories (0 and 11).
                Inst.PressureUnits = GetRENVEVIAInternalUnit(0, cmb_PvSYUnits.SelectedItem.ToString)

            Case "Pressure"
                Inst.PressureType = PressureTypeEnum.TYPE_PRESSURE
                Inst.PressureUnits = GetRENVEVIAInternalUnit(11, cmb_PvSYUnits.SelectedItem.ToString)
        End Select


        'Check if multi pump is selected
        Dim tvw As GraphDataMultiPump_Form = tvw_PVSMultiPump
        ' The list box supplies the pump tag only in the single-pump case; composite curves take
        ' their tags from the checked tree nodes.
        Dim listbox As RENVEVIAListBox = lst_PvSSinglePumps

        Dim flaggedPumpTags As New List(Of Integer)

        Select Case Inst.PumpSysCurveType
            Case AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.SinglePump
                Dim tag As Integer = CInt(listbox.SelectedValue)
                Inst.PumpCurveSetByTag.Add(tag, New AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet())
            Case Else
                'find, for each pump tag, which is checked off.
                For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.tvw.Nodes
                    ' Unchecked nodes are skipped, so a composite curve gets an entry only for
                    ' each checked pump.
                    If node.Checked = False Then Continue For
                    Dim tag As Integer = CInt(node.GetValue(tvw.clTag))

                    Inst.PumpCurveSetByTag.Add(tag, New AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet())
                Next
        End Select


        ' For each requested tag, the tree is scanned in order for the first node whose tag column
        ' matches. The index i counts along so that the same node can be fetched by position, and
        ' the node's columns then supply that tag's show flags.
        For Each tag As Integer In Inst.PumpCurveSetByTag.Keys
            'For each tag requested
            Dim set_ As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveSeriesSet = Inst.PumpCurveSetByTag(tag)

            'locate the treeview item corresponding to that tag's curves
            Dim i As Integer = 0
            Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.tvw.Nodes
                If node.GetValue(tvw.clTag) = tag Then
                    n = tvw.tvw.Nodes(i)
                    Exit For
                End If
                i += 1
            Next


            ' ShowCurve is read from the Catalog column, the same column that ShowCatalog uses
            ' below.
            set_.ShowCurve = CBool(n.GetValue(tvw.clCatalog))
            set_.Show100Curve = CBool(n.GetValue(tvw.clFull))
            set_.ShowMinCurve = CBool(n.GetValue(tvw.clMin))
            set_.ShowAOR = CBool(n.GetValue(tvw.clAOR))
            set_.ShowPOR = CBool(n.GetValue(tvw.clPOR))

            ' The catalog, corrected and correction flags are filled only when
            ' EnableMisaVoFeatures is on; otherwise those fields keep their initial values.
            If EnableMisaVoFeatures Then
                set_.ShowCatalog = CBool(n.GetValue(tvw.clCatalog))
                set_.ShowCorrected = CBool(n.GetValue(tvw.clCorrected))
                set_.ShowCorrection = CBool(n.GetValue(tvw.clCorrection))

            End If

        Next


        ' The 99999999 entry has its Catalog flags written again here, even when
        ' EnableMisaVoFeatures is off. This runs only if a checked node or the selected pump
        ' carried that tag.
        If Inst.PumpCurveSetByTag.ContainsKey(99999999) Then
            'locate the treeview item corresponding to that tag's curves
            Dim i As Integer = 0
            Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
            For Each node As DevExpress.XtraTreeList.Nodes.TreeListNode In tvw.tvw.Nodes
                If node.GetValue(tvw.clTag) = 99999999 Then
                    n = tvw.tvw.Nodes(i)
                    Exit For
                End If
                i += 1
            Next
            Inst.PumpCurveSetByTag.Item(99999999).ShowCatalog = CBool(n.GetValue(tvw.clCatalog))
            Inst.PumpCurveSetByTag.Item(99999999).ShowCurve = CBool(n.GetValue(tvw.clCatalog))
        End If

        ' Only checked indices are visited, so the Contains test always yields True; each entry is
        ' keyed by the list item's Value.
        For Each ind As Integer In chklst_PvSControlValves.CheckedIndices
            Inst.IgnoreControlValveByTag.Add(chklst_PvSControlValves.RENVEVIAList(ind).Value, chklst_PvSControlValves.CheckedIndices.Contains(ind))
        Next

        ' Item1 tells whether the user-specified flow range option is chosen; the start and end
        ' are parsed from the text boxes in either case.
        Inst.FlowRange = Tuple.Create(
                Me.opt_PvSFlowRangeUser.Checked,
                CommonNumbers.CSingle(Me.txt_PvSFlowStart.Text),
                CommonNumbers.CSingle(Me.txt_PvSFlowEnd.Text)
                )
        ' CInt converts the combo text, so text that is not a number raises a conversion exception
        ' here.
        Inst.NumberOfPointsPerCurve = CInt(cmb_PvSDataPoints.Text)
        Inst.ShowEfficiencyCurves = chk_PvSShowCompositeEfficiencyCurve.Checked

        If Inst.PumpSysCurveType <> AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.SinglePump Then
            ' The combo's SelectedIndex is cast straight to the generation enum, so the item order
            ' in the combo must match the enum order. A single pump leaves the generation type
            ' unset.
            Inst.CurveGenerationType = CType(cmb_PvSGenerationMethod.SelectedIndex, AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveGenerationEnum)
        End If
        ' Only a fully Checked state counts; an Indeterminate check box gives False.
        Dim bVal As Boolean = (CType(chk_PvSShowIndividualPumpCurves.CheckState, CheckState) = CheckState.Checked)
        Inst.ShowIndividualPumpCurves = bVal
        bVal = (CType(chk_PvSShowCompositePumpCurves.CheckState, CheckState) = CheckState.Checked)
        Inst.ShowCompositeCurveCombinations = bVal

        ' The form's pump data and pump station data are passed on with the instruction.
        Inst.PumpData = PumpData
        Inst.PumpStationInfo = PumpStationInfo

        Return Inst
    End Function

#End Region


#Region "Pump System Curve - Slurry Pump"

    Public Function BuildSlurryPumpSystemInstruction() As AFTGraphFunctions.AFTGraphInstruction

    End Function
#End Region

#Region "Pump Interstage"

    ''' <summary>
    ''' Builds an interstage-bleed instruction for the one pump selected in the single-pump list.
    ''' Unlike the main builder, it picks the flow and pressure types by combo index and stores the
    ''' unit names as list text, without the internal-unit conversion.
    ''' </summary>
    Public Function BuildPumpSystemInterstageInstruction() As AFTGraphFunctions.AFTGraphInstruction_PumpvSystem
        Dim Inst As New AFTGraphFunctions.AFTGraphInstruction_PumpvSystem
        Inst.GraphType = GraphTypeEnum.PumpVsSystemCurve

        Inst.PumpSysCurveType = AFTGraphFunctions.AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.InterstageBleed

        ' The single tag is paired with Nothing, so there is no curve series set and no show flags
        ' for this pump.
        Inst.PumpCurveSetByTag.Add(lst_PvSSinglePumps.RENVEVIAListSelectedValue(), Nothing)

        'Retrieve the values for the curve generation from the GUI
        'Flow information

        Inst.FlowRange = Tuple.Create(
            Me.opt_PvSFlowRangeUser.Checked,
            CommonNumbers.CSingle(Me.txt_PvSFlowStart.Text),
            CommonNumbers.CSingle(Me.txt_PvSFlowEnd.Text)
            )

        Inst.NumberOfPointsPerCurve = CInt(cmb_PvSDataPoints.RENVEVIAListSelectedNameText)

        ' Index 0 is taken as volumetric flow and any other index as mass flow, so this depends on
        ' the combo's item order.
        If cmb_PVSFlowType.SelectedIndex = 0 Then
            Inst.FlowType = FlowTypeEnum.TYPE_VOLFLOW
        Else
            Inst.FlowType = FlowTypeEnum.TYPE_MASSFLOW
        End If

        Inst.FlowUnits = cmb_PvSXUnits.RENVEVIAListSelectedNameText

        'Pressure Information
        If cmb_PvSPressureType.SelectedIndex = 0 Then
            Inst.PressureType = PressureTypeEnum.TYPE_HGL
        Else
            Inst.PressureType = PressureTypeEnum.TYPE_PRESSURE
        End If

        Inst.PressureUnits = cmb_PvSYUnits.RENVEVIAListSelectedNameText


        Return Inst
    End Function

#End Region


#Region "PipeTransientAdditionalData"

    Private Sub btn_TransientPipeAdditionaIInfoMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TransientPipeAdditionaIInfoMenu.Click
        ' Cursor position is converted to the button's client coordinates so the menu opens
        ' relative to the button.
        Dim ptcc = btn_TransientPipeAdditionaIInfoMenu.PointToClient(Cursor.Position)

        ' Centres the menu on the cursor horizontally and shifts it 8 pixels right, 12 pixels
        ' below the cursor. Example: cursor X 50 with a menu width of 121 gives 50 - Floor(60.5) +
        ' 8 = -2.
        Dim pt As New System.Drawing.Point(
            CInt(ptcc.X - Math.Floor(mTransientPipeAdditionalInfo.Width / 2) + 8),
            ptcc.Y + 12
        )

        mTransientPipeAdditionalInfo.Show(btn_TransientPipeAdditionaIInfoMenu, pt)


    End Sub

    ''' <summary>
    ''' Each of the four handlers clears the other three items so that exactly one stays checked,
    ''' stores the matching mode, then rebuilds the tree.
    ''' </summary>
    Private Sub mPipeTransientShowNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPipeTransientShowNone.Click
        mPipeTransientShowNone.Checked = True
        mPipeTransientShowLength.Checked = False
        mPipeTransientShowElevation.Checked = False
        mPipeTransientShowBoth.Checked = False
        CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.None
        ApplyPipeTransientAdditionalElevationMode()
    End Sub

    Private Sub mPipeTransientShowLength_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPipeTransientShowLength.Click
        mPipeTransientShowNone.Checked = False
        mPipeTransientShowLength.Checked = True
        mPipeTransientShowElevation.Checked = False
        mPipeTransientShowBoth.Checked = False
        CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Length
        ApplyPipeTransientAdditionalElevationMode()
    End Sub

    Private Sub mPipeTransientShowElevation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPipeTransientShowElevation.Click
        mPipeTransientShowNone.Checked = False
        mPipeTransientShowLength.Checked = False
        mPipeTransientShowElevation.Checked = True
        mPipeTransientShowBoth.Checked = False
        CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Elevation
        ApplyPipeTransientAdditionalElevationMode()
    End Sub

    Private Sub mPipeTransientShowBoth_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPipeTransientShowBoth.Click
        mPipeTransientShowNone.Checked = False
        mPipeTransientShowLength.Checked = False
        mPipeTransientShowElevation.Checked = False
        mPipeTransientShowBoth.Checked = True
        CurrentTransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.Both
        ApplyPipeTransientAdditionalElevationMode()
    End Sub

    ''' <summary>
    ''' Only rebuilds the pipe-section tree; each caller sets CurrentTransientPipeAdditionalInfoMode
    ''' before calling this.
    ''' </summary>
    Private Sub ApplyPipeTransientAdditionalElevationMode()
        LoadPipeSectionsIntoTree()
    End Sub

#End Region


#Region "Pump Vs. System Curve - User Specified Curves"

    Private Sub btn_PvSCurveGenerationHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PvSCurveGenerationHelp.Click

    End Sub
#End Region


#Region " Pressure Forces vs. Time "
    ''' <summary>
    ''' Index 0 switches to pipe-station pressure graphing (formusagePFA); any other index switches
    ''' to force-set graphing (formusageForceFrequencyData). The unit combo, its label and the
    ''' visible panels are swapped to match.
    ''' </summary>
    Private Sub cmb_PFASelectType_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_PFASelectType.SelectedValueChanged
        If cmb_PFASelectType.SelectedIndex = 0 Then
            mFormUsageType = formusageEnum.formusagePFA
            lbl_PFAPipeStationSelect.Text = "Select Pipe Stations:"
            pnl_PFAPipeStationSelect.Visible = True
            pnl_PFAPipeStationSelectedList.Visible = True
            pnl_PFAForces.Visible = False
            pnl_PFASelectedForces.Visible = False

            ' Row heights need the Absolute size type to take effect: row 2, which holds the force
            ' panels, collapses to 0, and row 3, which holds the pipe-station lists, opens to 151.
            AftTableLayout4.RowStyles(2).SizeType = SizeType.Absolute
            AftTableLayout4.RowStyles(2).Height = 0

            AftTableLayout4.RowStyles(3).SizeType = SizeType.Absolute
            AftTableLayout4.RowStyles(3).Height = 151

            lbl_PFAPressureUnits.Text = "Pressure Units:"
            ' Reloads the shared units combo with category 12 and preselects the preferred unit
            ' from ParameterData.
            Units_Mod.LoadUnitsInCombo(cmb_PFAPressureUnits, 12)
            cmb_PFAPressureUnits.RENVEVIAListSetSelectedItem(ComponentData.ParameterData.PreferredUnits(12), True)

            ' Re-lays out the form after the row heights and panel visibility change.
            ResizeMe()
        Else
            mFormUsageType = formusageEnum.formusageForceFrequencyData
            lbl_PFAPipeStationSelect.Text = "Select Force Sets:"
            pnl_PFAPipeStationSelect.Visible = False
            pnl_PFAPipeStationSelectedList.Visible = False
            pnl_PFAForces.Visible = True
            pnl_PFASelectedForces.Visible = True

            ' The mirror of the pressure layout: row 2 opens to 110 for the force panels and row 3
            ' collapses to 0.
            AftTableLayout4.RowStyles(2).SizeType = SizeType.Absolute
            AftTableLayout4.RowStyles(2).Height = 110

            AftTableLayout4.RowStyles(3).SizeType = SizeType.Absolute
            AftTableLayout4.RowStyles(3).Height = 0

            lbl_PFAPressureUnits.Text = "Force Units:"
            ' The same combo is reused for force units (category 36), with the preferred unit
            ' preselected.
            Units_Mod.LoadUnitsInCombo(cmb_PFAPressureUnits, 36)
            cmb_PFAPressureUnits.RENVEVIAListSetSelectedItem(ComponentData.ParameterData.PreferredUnits(36), True)

            ' Only this branch hides and disables the flow-unit controls; the pressure branch
            ' leaves their state as it is.
            cmb_PFAFlowUnits.Enabled = False
            cmb_PFAFlowUnits.Visible = False
            lbl_PFAFlowUnits.Visible = False

            ResizeMe()

        End If
    End Sub
#End Region

#Region "Grid Constants"

    ''' <summary>
    ''' Column indices for the force-set grid, counted from 0 (Plot) to 9 (AmbientPressure).
    ''' grdForceSetGraphColMax aliases that last index, 9.
    ''' </summary>
    Private Enum grdForceSetGraphColEnum
        grdForceSetGraphPlot 'We are using a point series for the plotting.
        grdForceSetGraphPairDescription
        grdForceSetGraphColNodeType
        grdForceSetGraphColFromPipe
        grdForceSetGraphColFromLength
        grdForceSetGraphColFromStation
        grdForceSetGraphColToPipe
        grdForceSetGraphColToLength
        grdForceSetGraphColToStation
        grdForceSetGraphColAmbientPressure
        grdForceSetGraphColMax = grdForceSetGraphColAmbientPressure
    End Enum

#End Region

End Class
