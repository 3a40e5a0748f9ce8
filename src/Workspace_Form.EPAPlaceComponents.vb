' Imports an EPANET network into the workspace diagram in two passes. The first pass turns each
' junction record into a junction component at its EPANET coordinates, with data chosen by record
' type. The second pass draws each pipe between the junctions it connects, so junctions are placed
' first and a pipe whose end cannot be found is skipped with a warning. Both passes share the
' form's JctObj, PipeObj, MaxJctIndex, MaxPipeIndex, DiagramWS and GoCurrentPipe state and drive
' one cancellable progress dialog. Afterwards dialogs list renamed junction IDs, renamed pipe IDs
' and the pipe warnings. Option Compare Text makes the unit, head-loss-model and name equality
' tests below case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security
Imports ArrowSharedTypes
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports DevExpress.XtraSpreadsheet.Commands
Imports EGIS.ShapeFileLib
Imports Northwoods.Go

Partial Class Workspace_Form
    Inherits Form

    Friend Sub EPA_PlaceComponents(ByVal import As EPANetFile.EPA_Info, ByVal JctCorrections As Dictionary(Of String, Integer), ByVal PipeCorrections As Dictionary(Of String, Integer), ByRef importForm As TransferEPA_Form)

        ' The array is used from index 1, so element 0 is never placed.
        Dim Jcts() As EPANetFile.EPA_CommonJct = import.GetCommonJcts

        Dim UnitType As EPA_UnitType
        UnitType = EPA_GetUnitType(import.options.Units)

        Dim LossString As String

        Dim ExitBox As DialogResult

        Dim ProgressBar_Dialog As New General_ProgressBar_Form
        ProgressBar_Dialog.StartPosition = FormStartPosition.CenterScreen

        Dim ItemCount1, ItemCount2 As Integer
        ' Both counts drop one. With 11 junction elements and GetNumPipes of 8 the bar maximum is
        ' 10 + 7 = 17. Skipped pipes never advance the count, so the bar can stop short of its
        ' maximum.
        ItemCount1 = CInt(Jcts.Length - 1)
        ItemCount2 = CInt(import.GetNumPipes - 1)

        Dim i, progress1, progress2 As Integer

        Dim warningList As New List(Of String)

        Progress1 = 0
        Progress2 = 0
        ProgressBar_Dialog.SetUpProgressBarForm("Importing EPANET Model", "Importing " & Progress1 + Progress2 & " out of " & ItemCount1 + ItemCount2 & " EPANET items...", ItemCount1 + ItemCount2, True)
        ProgressBar_Dialog.StartPosition = FormStartPosition.CenterScreen
        ProgressBar_Dialog.Show(Me)
        ' Lets the dialog paint before the long placement loop holds the UI thread.
        Application.DoEvents()

        'place junctions
        Try

            For i = 1 To Jcts.Length - 1

                ' Cancellation is polled once per junction. It closes both forms, then calls
                ' import_Cancel, and leaves before pipes and summary dialogs.
                If ProgressBar_Dialog.Cancelled Then

                    importForm.Hide()
                    importForm.Close()
                    ProgressBar_Dialog.Close()

                    import_Cancel()

                    Exit Sub

                End If

                'prevent snapping
                DiagramWS.GridSnapDrag = GoViewSnapStyle.None
                WorkspacePref.SnapToGrid = False

                JunctionWasMoved = False

                'Replace nodes with Arrow components
                Dim InsertionCenter As New PointF(CSng(Jcts(i).X), CSng(Jcts(i).Y))

                ' EPANET X/Y are used unscaled as diagram coordinates, narrowed to Single.
                Dim DiagramCoordinate As New PointF(InsertionCenter.X, InsertionCenter.Y)
                DiagramWS.StartTransaction()

                Dim IsDeadEnd As Boolean = EPA_IsDeadEnd(Jcts(i).Number, import)
                Dim IsAssignedFlow As Boolean = EPA_IsAssignedFlow(Jcts(i).Number, import)

                ' A VB local declared inside a loop without an initializer keeps its value between
                ' iterations. A record hitting a Case Else below therefore reuses the previous
                ' junction's type, or the enum's default value on the first pass.
                Dim JunctionType As JunctionTypeEnum

                'determine junction subtype
                Select Case Jcts(i).Type
                    Case TransferEPA_Form.EPA_JunctionTypes.Jct 'junction
                        If IsDeadEnd Then
                            JunctionType = JunctionTypeEnum.DEAD_END
                        Else
                            ' Both tests must hold, so an assigned-flow junction with zero or
                            ' negative base demand falls through to the heat-exchanger or branch
                            ' choice.
                            If IsAssignedFlow And Jcts(i).jct.BaseDemand > 0 Then
                                JunctionType = JunctionTypeEnum.FLOW_KNOWN
                            Else
                                ' String.Contains is an ordinal, case-sensitive test that Option
                                ' Compare Text does not affect.
                                If Jcts(i).Name.Contains("Heat Exchanger") Then
                                    JunctionType = JunctionTypeEnum.HEAT_EXCH
                                Else
                                    JunctionType = JunctionTypeEnum.BRANCH
                                End If
                            End If
                        End If
                    Case TransferEPA_Form.EPA_JunctionTypes.Pump
                        JunctionType = JunctionTypeEnum.PUMP
                    Case TransferEPA_Form.EPA_JunctionTypes.Reservoir
                        ' Reservoirs and tanks both become TANK components and are told apart
                        ' later only by TankType 0 or 1.
                        JunctionType = JunctionTypeEnum.TANK

                    Case TransferEPA_Form.EPA_JunctionTypes.Tank
                        JunctionType = JunctionTypeEnum.TANK

                    Case TransferEPA_Form.EPA_JunctionTypes.Valve
                        ' PRV maps to a relief valve; PSV, PBV and FCV map to control valves; TCV
                        ' and GPV map to plain valves; CV maps to a check valve.
                        Select Case Jcts(i).valve.ValveType
                            Case TransferEPA_Form.EPA_ValveTypes.PRV
                                JunctionType = JunctionTypeEnum.RELIEF_VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.PSV
                                JunctionType = JunctionTypeEnum.CONTROL_VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.PBV
                                JunctionType = JunctionTypeEnum.CONTROL_VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.FCV
                                JunctionType = JunctionTypeEnum.CONTROL_VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.TCV
                                JunctionType = JunctionTypeEnum.VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.GPV
                                JunctionType = JunctionTypeEnum.VALVE
                            Case TransferEPA_Form.EPA_ValveTypes.CV
                                JunctionType = JunctionTypeEnum.CHECK_VALVE

                            Case Else
                                'do nothing

                        End Select

                    Case TransferEPA_Form.EPA_JunctionTypes.Emitter
                        JunctionType = JunctionTypeEnum.SPRAY

                    Case Else
                        'do nothing

                End Select

                ' JunctionDragEnd creates the component. The block below then treats
                ' JctObj(MaxJctIndex) as the junction just created.
                JunctionDragEnd(JunctionType, DiagramCoordinate.X, DiagramCoordinate.Y, CtrlKeyDownEnum.None, True, Nothing, Jcts(i).Name)

                With JctObj(MaxJctIndex)

                    .Name = Jcts(i).Name

                    .Number = Jcts(i).Number
                    .ShowNameNum = 1

                    Select Case Jcts(i).Type
                        Case TransferEPA_Form.EPA_JunctionTypes.Jct
                            ' This equality test is case-insensitive. A name equal to "Heat
                            ' Exchanger" gets no elevation or flow data, while a name that merely
                            ' contains the phrase still gets both.
                            If Jcts(i).Name <> "Heat Exchanger" Then

                                .Elevation = Jcts(i).jct.Elevation
                                If UnitType = EPA_UnitType.Imperial Then
                                    .ElevationUnits = "feet"
                                Else
                                    .ElevationUnits = "meters"
                                End If

                                If JunctionType = JunctionTypeEnum.FLOW_KNOWN Then
                                    .JFlowKnown.FlowType = 0 'base demand
                                    .JFlowKnown.Flow = Jcts(i).jct.BaseDemand
                                    .JFlowKnown.FluidName = "water"

                                    ' GPM, AFD, LPS, LPM and CMH pass through unchanged. MGD is
                                    ' scaled to gal/day, so 0.25 becomes 250000. MLD becomes
                                    ' liter/hr, so 2.4 gives 2.4 × 1000000 / 24 = 100000. IMGD
                                    ' assigns no flow units and leaves the value as read.
                                    Select Case import.options.Units
                                        Case "GPM"
                                            .JFlowKnown.FlowUnits = "gal/min"
                                        Case "MGD"
                                            .JFlowKnown.Flow *= 1000000
                                            .JFlowKnown.FlowUnits = "gal/day"
                                        Case "IMGD"
                                        Case "AFD"
                                            .JFlowKnown.FlowUnits = "acre-ft/day"
                                        Case "LPS"
                                            .JFlowKnown.FlowUnits = "liter/sec"
                                        Case "LPM"
                                            .JFlowKnown.FlowUnits = "liter/min"
                                        Case "MLD"
                                            .JFlowKnown.Flow = .JFlowKnown.Flow * 1000000 / 24
                                            .JFlowKnown.FlowUnits = "liter/hr"
                                        Case "CMH"
                                            .JFlowKnown.FlowUnits = "m3/hr"

                                    End Select
                                End If

                            End If

                        Case TransferEPA_Form.EPA_JunctionTypes.Pump
                            .Elevation = Jcts(i).pump.Elevation
                            If UnitType = EPA_UnitType.Imperial Then
                                .ElevationUnits = "feet"
                            Else
                                .ElevationUnits = "meters"
                            End If

                            'Get the pump data from the EPANET curve
                            Dim dta As EPANetFile.EPA_Curve = GetCurveFromNumber(Jcts(i).pump.CurveID, import.GetCurves)

                            ' With no matching curve the pump keeps only its elevation: no
                            ' configuration, raw data set or curve reference is created.
                            If dta IsNot Nothing Then

                                'create new pump configuration
                                JctObj(MaxJctIndex).JPump.PumpCategory = 0 'Water
                                JctObj(MaxJctIndex).JPump.PumpType = 0 'Pump
                                ' The configuration is added before CurrentConfig is set, so index
                                ' 1 refers to the one just added when the pump started with none.
                                JctObj(MaxJctIndex).JPump.AddPumpConfig()
                                JctObj(MaxJctIndex).JPump.CurrentConfig = 1 'first config

                                JctObj(MaxJctIndex).JPump.PumpConfig(JctObj(MaxJctIndex).JPump.CurrentConfig).CurveFitType = 2  'Polynomial 'only one config

                                JctObj(MaxJctIndex).JPump.FlowType = 0 'Flow Rate

                                JctObj(MaxJctIndex).JPump.PressureType = 0 'Total Static Pressure

                                ' Units follow the unit system, not the exact flow code. Every SI
                                ' model is tagged m3/hr and meters and every imperial model
                                ' gal/min and feet.
                                If UnitType = EPA_UnitType.Imperial Then
                                    JctObj(MaxJctIndex).JPump.FlowUnits = "gal/min"
                                    JctObj(MaxJctIndex).JPump.PressureUnits = "feet"
                                Else
                                    JctObj(MaxJctIndex).JPump.FlowUnits = "m3/hr"
                                    JctObj(MaxJctIndex).JPump.PressureUnits = "meters"
                                End If

                                'add the data to the Pump CurveData 

                                'create a new data set, standardly named for the config
                                Dim FileRef As String = ComponentData.RawDataManager.GetNextRawDataRef
                                ' FileRef names the new raw data set. DataSetNo is its index in
                                ' the manager, used to fill it and to reach it below.
                                Dim DataSetNo As Integer = ComponentData.RawDataManager.CreateRawDataSet(FileRef)
                                With ComponentData.RawDataManager(DataSetNo)
                                    ' Three Y groups are reserved, but only group 1 receives
                                    ' points here.
                                    .ResetNumYGroups(3)
                                End With

                                ' Curve points are read from index 1. Each X value is added as the
                                ' flow and its Y value as the head in Y group 1.
                                For icurve = 1 To CInt(dta.XValues.Length - 1)

                                    'Add the Data variables - y1 is head - 1st element()
                                    ComponentData.RawDataManager(DataSetNo).AddXYData(dta.XValues(icurve), dta.YValues(icurve), 1, 0, False)

                                Next

                                'add reference to the junction
                                ComponentData.RawDataManager.AddRawDataReference(FileRef, .Number, ComponentData.ScenarioMgr.CurrentNumber, 1)

                                ' The same FileRef ties together the data set, the reference held
                                ' for this junction number and current scenario, and the pump
                                ' configuration.
                                JctObj(MaxJctIndex).JPump.PumpConfig(JctObj(MaxJctIndex).JPump.CurrentConfig).RawDataFileName = FileRef

                            End If

                        Case TransferEPA_Form.EPA_JunctionTypes.Reservoir
                            .JTank.TankType = 0 'reservoir
                            ' A reservoir gets a fixed 1 atm surface pressure, and its EPANET head
                            ' becomes the liquid elevation.
                            .JTank.SurfacePressure = 1
                            .JTank.SurfacePressureUnits = "atm"
                            .JTank.LiquidElevation = Jcts(i).reservoir.Head
                            If UnitType = EPA_UnitType.Imperial Then
                                .JTank.LiquidElevationUnits = "feet"
                                .JTank.DepthUnits = "feet"
                            Else
                                .JTank.LiquidElevationUnits = "meters"
                                .JTank.DepthUnits = "meters"
                            End If

                        Case TransferEPA_Form.EPA_JunctionTypes.Tank
                            .JTank.TankType = 1 'storage tank
                            .JTank.TankElevationBottom = Jcts(i).tank.BottomElevation
                            If UnitType = EPA_UnitType.Imperial Then
                                .JTank.TankElevationBottomUnits = "feet"
                            Else
                                .JTank.TankElevationBottomUnits = "meters"
                            End If

                            .JTank.LiquidSurfaceType = 0 'Depth below ground surface elevation
                            ' Liquid elevation is absolute, so a bottom of 100 with an initial
                            ' level of 15 gives 115.
                            .JTank.LiquidElevation = Jcts(i).tank.InitWaterLvl + Jcts(i).tank.BottomElevation
                            If UnitType = EPA_UnitType.Imperial Then
                                .JTank.LiquidElevationUnits = "feet"
                            Else
                                .JTank.LiquidElevationUnits = "meters"
                            End If

                            ' An empty CurveID means no volume curve, so the tank is treated as a
                            ' cylinder sized from its diameter.
                            If Jcts(i).tank.CurveID.Length = 0 Then
                                .JTank.UseTankVolumeData = 0 'no, we are NOT using tank volume data

                                ' Area is πD²/4, so a diameter of 20 gives about 314.16 feet2 or
                                ' meters2.
                                .JTank.TankArea = Jcts(i).tank.Diameter * Jcts(i).tank.Diameter * 3.1415927 / 4
                                If UnitType = EPA_UnitType.Imperial Then
                                    .JTank.TankAreaUnits = "feet2"
                                Else
                                    .JTank.TankAreaUnits = "meters2"
                                End If
                            Else
                                .JTank.UseTankVolumeData = 1 'yes, we are using tank volume data

                                'Get the volume from the EPANET curve
                                Dim dta As EPANetFile.EPA_Curve = GetCurveFromNumber(Jcts(i).tank.CurveID, import.GetCurves)

                                If dta IsNot Nothing Then
                                End If


                            End If

                            ' The tank's maximum water level becomes the tank height.
                            .JTank.TankHeight = Jcts(i).tank.MaxWaterLvl
                            If UnitType = EPA_UnitType.Imperial Then
                                .JTank.TankHeightUnits = "feet"
                            Else
                                .JTank.TankHeightUnits = "meters"
                            End If


                            If UnitType = EPA_UnitType.Imperial Then
                                .JTank.SurfacePressureUnits = "ft. H2O std."
                            Else
                                .JTank.SurfacePressureUnits = "m H2O std."
                            End If

                        Case TransferEPA_Form.EPA_JunctionTypes.Valve
                            .Elevation = Jcts(i).valve.Elevation
                            If UnitType = EPA_UnitType.Imperial Then
                                .ElevationUnits = "feet"
                            Else
                                .ElevationUnits = "meters"
                            End If

                            ' The EPANET setting becomes the user loss value (LossType 0) for
                            ' plain valves or the control value for control valves. Relief and
                            ' check valves get only the elevation above.
                            Select Case JunctionType
                                Case JunctionTypeEnum.VALVE
                                    .JValve.LossType = 0
                                    .JValve.LossValueUser = CSng(Jcts(i).valve.ValveSetting)
                                Case JunctionTypeEnum.CONTROL_VALVE
                                    .JControlValve.ControlValue = CSng(Jcts(i).valve.ValveSetting)
                                Case JunctionTypeEnum.RELIEF_VALVE
                            End Select

                        Case TransferEPA_Form.EPA_JunctionTypes.Emitter
                            ' Emitters read their elevation from the jct record, not from an
                            ' emitter field.
                            .Elevation = Jcts(i).jct.Elevation
                            If UnitType = EPA_UnitType.Imperial Then
                                .ElevationUnits = "feet"
                            Else
                                .ElevationUnits = "meters"
                            End If

                            ' The emitter coefficient becomes a spray loss value. Under MGD it is
                            ' multiplied by 1000000, so 0.002 becomes 2000. IMGD and MLD assign no
                            ' flow units, and MLD leaves the coefficient unscaled.
                            .JSpray.LossValue = Jcts(i).emitter.FlowCoefficient
                            .JSpray.LossType = 1 'is Q=C*P^0.5

                            Select Case import.options.Units
                                Case "GPM"
                                    .JSpray.FlowUnits = "gal/min"
                                Case "MGD"
                                    .JSpray.LossValue *= 1000000
                                    .JSpray.FlowUnits = "gal/day"
                                Case "IMGD"
                                Case "AFD"
                                    .JSpray.FlowUnits = "acre-ft/day"
                                Case "LPS"
                                    .JSpray.FlowUnits = "liter/sec"
                                Case "LPM"
                                    .JSpray.FlowUnits = "liter/min"
                                Case "MLD"
                                Case "CMH"
                                    .JSpray.FlowUnits = "m3/hr"
                            End Select

                            ' Pressure units follow the unit system only: psid for imperial, m H2O
                            ' std. otherwise.
                            If UnitType = EPA_UnitType.Imperial Then
                                .JSpray.PressureUnits = "psid"
                            Else
                                .JSpray.PressureUnits = "m H2O std."
                            End If

                    End Select

                End With

                ' The transaction is finished here and again after the refresh calls below.
                DiagramWS.FinishTransaction("Insert Junction")
                Progress1 += 1

                ' The model and junction refreshes and the Fit zoom run after every junction, so
                ' the view keeps up as the model grows.
                ModelChangeEffect(-1, True, False)

                JctChangeEffect(MaxJctIndex, True)

                SetModelStatus(False, False, True)

                UpdateSelectionCount(True, True)
                FORMMenus.DoZoom("Fit", DiagramWS)

                DiagramWS.FinishTransaction("Insert Junction")

                ProgressBar_Dialog.UpdateProgressBar(Progress1 + Progress2)
                ProgressBar_Dialog.UpdateInfoLabelText("Importing " & Progress1 + Progress2 & " out of " & ItemCount1 + ItemCount2 & " EPANET items...")

            Next

        Catch ex As Exception

            ' A junction error ends the junction loop but not the method: the dialog is closed and
            ' the pipe pass still runs.
            ShowMessage(ex, Me, "EPANET import encountered an error while placing junctions.")
            ProgressBar_Dialog.Close()
        End Try

        Try

            ' Nothing entries are skipped silently and are not counted in progress.
            For Each Pipe1 As EPANetFile.EPA_Pipe In import.GetPipes


                If Pipe1 IsNot Nothing Then

                    If ProgressBar_Dialog.Cancelled Then

                        importForm.Hide()
                        importForm.Close()
                        ProgressBar_Dialog.Close()

                        import_Cancel()

                        Exit Sub

                    End If

                    ' Pipes whose status is CV are skipped with no warning and no progress step.
                    If Pipe1.Status <> TransferEPA_Form.EPA_PipeStatus.CV Then  'don't import check valves as pipes


                        ' The index is reserved before the endpoint checks and handed back when
                        ' either end is missing, so MaxPipeIndex grows only for pipes actually
                        ' placed.
                        MaxPipeIndex += 1
                        PipeIndex = MaxPipeIndex 'set new pipe index

                        'check if upstream and downstream junctions exist
                        Dim UpstreamJctIndex, DownstreamJctIndex As Integer
                        ' Each end is looked up by EPANET number together with its former-link
                        ' flag. A result of 0 means no matching junction.
                        UpstreamJctIndex = GetJunctionIndexFromJunctionNumber(Pipe1.UpstreamNumber, Pipe1.isUpstreamFormerLink)
                        DownstreamJctIndex = GetJunctionIndexFromJunctionNumber(Pipe1.DownstreamNumber, Pipe1.isDownstreamFormerLink)

                        If UpstreamJctIndex = 0 Then
                            warningList.Add(Pipe1.Name & " has no upstream junction or the junction does not exist")
                            MaxPipeIndex -= 1
                            GoTo NextPipe
                        End If

                        If DownstreamJctIndex = 0 Then
                            warningList.Add(Pipe1.Name & " has no downstream junction or the junction does not exist")
                            MaxPipeIndex -= 1
                            GoTo NextPipe
                        End If

                        ' The pipe array grows by one element for each placed pipe, keeping the
                        ' existing pipes.
                        ReDim Preserve PipeObj(MaxPipeIndex)

                        'assign new memory address to that index. 
                        PipeObj(PipeIndex) = New Pipe_Cls

                        PipeObj(PipeIndex).PipeIndex = MaxPipeIndex 'set the pipe index
                        PipeObj(PipeIndex).UpstreamJctIndex = UpstreamJctIndex
                        PipeObj(PipeIndex).DownstreamJctIndex = DownstreamJctIndex

                        ' The diagram object keeps a back-reference to its pipe, which later steps
                        ' reach through GoCurrentPipe.AFTPipe.
                        PipeObj(PipeIndex).GoPipe.AFTPipe = PipeObj(MaxPipeIndex)

                        'disable selecting because will get error if try to place onto something else. 
                        DiagramWS.AllowSelect = False

                        'save the scenario the component is created in
                        PipeObj(PipeIndex).ScenarioName = ComponentData.ScenarioMgr.CurrentPathName


                        'save EPANET number
                        PipeObj(PipeIndex).Number = Pipe1.Number
                        PipeObj(PipeIndex).Name = Pipe1.Name

                        'make GoObject available to all subs in this file (only be done in sub where pipe added)
                        GoCurrentPipe = PipeObj(MaxPipeIndex).GoPipe
                        ' The pipe joins the document before any points are added to its stroke.
                        DiagramWS.Document.Add(GoCurrentPipe)

                        DiagramWS.Document.LinksLayer.MoveBefore(Nothing, GoCurrentPipe)

                        'Draw link from upstream junction to downstream junction

                        'add first point tied to starting junction
                        Dim UpPt As New PointF(JctObj(PipeObj(PipeIndex).UpstreamJctIndex).CenterX, JctObj(PipeObj(PipeIndex).UpstreamJctIndex).CenterY)

                        ' The stroke starts at the upstream junction's center.
                        CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(UpPt)

                        ' Vertices are read from index 1. A vertex array with nothing past index 0
                        ' gives a straight line between the junction centers.
                        For i = 1 To Pipe1.vertices.Length - 1
                            Dim FlowPt As New PointF(Pipe1.vertices(i).X, Pipe1.vertices(i).Y)
                            CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(FlowPt)
                        Next

                        'add final point tied to final junction
                        If PipeObj(PipeIndex).DownstreamJctIndex > 0 Then
                            ' The stroke ends at the downstream center. The other branch ends 128
                            ' units right of and below the upstream center.
                            CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(New PointF(JctObj(PipeObj(PipeIndex).DownstreamJctIndex).CenterX, JctObj(PipeObj(PipeIndex).DownstreamJctIndex).CenterY))
                        Else
                            'add final endpoint slightly removed from link
                            Dim EndPt As New PointF(JctObj(PipeObj(PipeIndex).UpstreamJctIndex).CenterX + 128, JctObj(PipeObj(PipeIndex).UpstreamJctIndex).CenterY + 128)
                            CType(GoCurrentPipe.RealLink, GoStroke).AddPoint(EndPt)
                        End If

                        'component was created
                        DiagramWS.GridSnapDrag = GoViewSnapStyle.None

                        'make the new object selected 
                        DiagramWS.Selection.Clear()
                        ' The pipe is selected while its properties and label are set, and the
                        ' selection is cleared after UpdateObjectLabel.
                        DiagramWS.Selection.Add(GoCurrentPipe)

                        'set the object length
                        With GoCurrentPipe.AFTPipe

                            ' The whole EPANET length becomes a single length segment.
                            .AddLengthSegment(Pipe1.Length, 0)
                            If UnitType = EPA_UnitType.Imperial Then
                                .LengthUnits = "feet"
                            Else
                                .LengthUnits = "meters"
                            End If

                            'set the pipe ID and ID units
                            .ID = Pipe1.Diameter
                            ' Diameter is taken as inches for imperial models and as mm otherwise.
                            If UnitType = EPA_UnitType.Imperial Then
                                .IDUnits = "inches"
                            Else
                                .IDUnits = "mm"
                            End If


                            .Roughness = Pipe1.Roughness

                            'Hazen-Williams (H-W), Darcy-Weisbach (D-W) or Chezy-Manning for the Headloss formula
                            If import.options.HeadLossModel = "H-W" Then 'Hazen-Williams 'there are more HW than DW
                                ' Hazen-Williams coefficients are copied as is. Any other model
                                ' text leaves RoughnessType and RoughnessUnits untouched, with the
                                ' raw roughness already set above.
                                .RoughnessType = 3 'is Hazen-Williams 
                            ElseIf import.options.HeadLossModel = "D-W" Then 'Darcy-Weisback
                                .RoughnessType = 0 'is Darcy-Weisback
                                ' EPANET gives D-W roughness in millifeet, or in mm for SI units.
                                If UnitType = EPA_UnitType.Imperial Then
                                    ' Imperial Darcy-Weisbach roughness is in millifeet, so 0.5
                                    ' becomes 0.0005 feet. SI values stay in mm.
                                    .Roughness = Pipe1.Roughness / 1000
                                    .RoughnessUnits = "feet"
                                Else
                                    .RoughnessUnits = "mm"
                                End If

                            End If

                            'set the losses 
                            .Losses = Pipe1.MinorLoss

                            'fixed-pipe loss (pipes must be set to "Simple" loss if export as fixed-pipe loss)
                            If CSingle(Pipe1.MinorLoss.ToString, False, False) > 0 Then 'make sure there is a minor loss
                                'set the Pipeloss string 
                                LossString = ToSTR(800)
                                ' The string is ToSTR(800), then ":1", then the decimal-formatted
                                ' minor loss, then ":-1". A pipe with zero or negative minor loss
                                ' keeps whatever PipeLossString it already had.
                                LossString = LossString & ":1"
                                LossString = LossString & ":" & CDecimalWrite(ToSTR(CSingle(Pipe1.MinorLoss.ToString, False, False)))
                                LossString = LossString & ":-1"
                                .PipeLossString = LossString
                            End If


                            ' The label is refreshed only after all pipe properties are assigned.
                            .UpdateLabel(True)

                        End With

                        'update label and length calculations
                        UpdateObjectLabel(GoCurrentPipe)

                        DiagramWS.Selection.Clear()

                        ' Only placed pipes advance the shared progress count.
                        Progress2 += 1

                        ModelChangeEffect(-1, True, False)

                        PipeChangeEffect(PipeIndex, True)

                        UpdateSelectionCount(True, True)
                        FORMMenus.DoZoom("Fit", DiagramWS)

                        ProgressBar_Dialog.UpdateProgressBar(Progress1 + Progress2)
                        ProgressBar_Dialog.UpdateInfoLabelText("Importing " & Progress1 + Progress2 & " out of " & ItemCount1 + ItemCount2 & " EPANET items...")
                    End If
                End If

NextPipe:
            Next

        Catch ex As Exception

            ' A pipe error stops the remaining pipes, but the rename and warning dialogs below
            ' still appear.
            ShowMessage(ex, Me, "EPANET import encountered an error while placing pipes.")
            ProgressBar_Dialog.Close()
        End Try

        ' This closes the dialog on the normal path. After a caught error it has already been
        ' closed once.
        ProgressBar_Dialog.Close()

        'Display name corrections after all components  placed

        Dim msgBox As String() = New String(JctCorrections.Count + 1) {}
        ' One info form is reused for up to three modal dialogs shown one after another: junction
        ' renames, pipe renames, then warnings.
        Dim InfoBox As New General_Info_Form
        Dim i1 As Integer = 0
        ' Each array has Count + 2 slots, is filled from index 1, and passes Length - 1 as its
        ' size. Three corrections give five slots with entries in 1 to 3.
        If JctCorrections.Count <> 0 Then
            For Each key As String In JctCorrections.Keys
                i1 += 1
                ' Each line pairs the original ID with the integer it was changed to.
                msgBox(i1) = key & " was changed to " & JctCorrections.Item(key)
            Next
            With InfoBox
                .HideHelp()
                .Text = "Junction ID Changes"
                .LBL_Header.Text = "The following junction IDs were changed due to naming conflicts:"
                .ShowDataWithArray(0, 0, msgBox, msgBox.Length - 1, True, True)
            End With
            InfoBox.StartPosition = FormStartPosition.CenterScreen
            InfoBox.ShowDialog(Me)
        End If

        ' The pipe renames follow the same 1-based layout and reuse the same form.
        msgBox = New String(PipeCorrections.Count + 1) {}
        i1 = 0
        If PipeCorrections.Count <> 0 Then
            For Each key As String In PipeCorrections.Keys
                i1 += 1
                msgBox(i1) = key & " was changed to " & PipeCorrections.Item(key)
            Next
            With InfoBox
                .HideHelp()
                .Text = "Pipe ID Changes"
                .LBL_Header.Text = "The following pipe IDs were changed due to naming conflicts:"
                .ShowDataWithArray(0, 0, msgBox, msgBox.Length - 1, True, True)
            End With
            InfoBox.StartPosition = FormStartPosition.CenterScreen
            InfoBox.ShowDialog(Me)
        End If

        msgBox = New String(warningList.Count + 1) {}
        i1 = 0
        ' The warning list holds only the missing-endpoint messages gathered in the pipe pass.
        If warningList.Count <> 0 Then
            For Each item As String In warningList
                i1 += 1
                msgBox(i1) = item
            Next
            With InfoBox
                .HideHelp()
                .Text = "EPANET Import Warnings"
                .LBL_Header.Text = "The following non-critical warnings were encountered while importing:"
                .ShowDataWithArray(0, 0, msgBox, msgBox.Length - 1, True, True)
            End With
            InfoBox.StartPosition = FormStartPosition.CenterScreen
            InfoBox.ShowDialog(Me)
        End If
    End Sub

End Class
