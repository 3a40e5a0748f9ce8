' Turns one parsed piping object into a placed junction on the diagram workspace, or into a
' preview only when the caller does not commit. On commit, PlaceJunction reserves the next
' junction index, creates the junction, positions it at the object's center and loads its icon. It
' then copies properties from the source object according to FormUsage: PCF, CNF and GIS imports
' take name and elevation, while EPA imports map each EPA node kind (junction, pump, reservoir,
' tank, valve, emitter) onto the matching junction sub-object. It finishes by running
' JctChangeEffect and adding the junction to TempSelectedJunctions.
Option Strict Off
Option Explicit On

Partial Friend Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Methods"
    ''' <summary>
    ''' Junctiontype picks the junction kind to create, pObj supplies geometry and imported data,
    ''' SetNotes copies the object's text into Notes, and commit chooses between creating a real
    ''' junction and drawing a preview.
    ''' </summary>
    Friend Sub PlaceJunction(ByVal Junctiontype As JunctionTypeEnum, pObj As PCFObject, SetNotes As Boolean, commit As Boolean)

        ' Declared without a value and passed to CreateJctObject; this method never reads it
        ' again.
        Dim uniqueJctNumToUse As Integer

        ' Without commit, only the preview call at the end runs, so no index is reserved and no
        ' junction is created.
        If commit Then
            ' These early exits come before MaxJctIndex is incremented, so a skipped object uses
            ' up no junction index.
            If Junctiontype = JunctionTypeEnum.None Then
                Exit Sub
            End If
            Dim newPoint As PointF = pObj.PCFPointCenter().pointCartesian
            ' PointF.IsEmpty is true when both X and Y are 0, so an object centered exactly at the
            ' origin is skipped just like one with no center.
            If newPoint.IsEmpty Then
                Exit Sub
            End If
            ' Reserves the next slot; the new junction is created at this index and later steps
            ' address it through MaxJctIndex or newJctIndex.
            MaxJctIndex += 1
            Dim newJctIndex As Integer = MaxJctIndex
            Call CreateJctObject("", newJctIndex, Junctiontype, False, uniqueJctNumToUse)
            ' The displayed junction number comes from FindAvailJctNum and is kept apart from the
            ' array index used to store the junction.
            JctObj(newJctIndex).Number = FindAvailJctNum(MaxJctIndex)
            With JctObj(newJctIndex)
                .CenterX = newPoint.X
                .CenterY = newPoint.Y
            End With

            ' Called after CenterX and CenterY are assigned, so the coordinates are already on the
            ' junction when its icon is set up.
            Call LoadAndSetupJctIcon(newJctIndex, FORMWorkspace.DiagramWS, True, 0, 0, False)

            ' For a concentric reducer with exactly two end points, records the cone half-angle in
            ' degrees. For example, diameters 6 and 4 with the ends 10 apart give atan(2 / 2 / 10)
            ' = atan(0.1) ≈ 0.0997 rad ≈ 5.71 degrees.
            If pObj.PCFOriginalType = "REDUCER-CONCENTRIC" Then
                If pObj.PCFPoints.Count = 2 Then
                    Dim dDistance As Double = AFTView_Routines.Distance3D(pObj.PCFPoints(0).X, pObj.PCFPoints(0).Y, pObj.PCFPoints(0).Z, pObj.PCFPoints(1).X, pObj.PCFPoints(1).Y, pObj.PCFPoints(1).Z)
                    Dim dAngle As Double = Math.Atan(Math.Abs(pObj.PCFPoints(0).NominalDiameter - pObj.PCFPoints(1).NominalDiameter) / 2 / dDistance)
                    JctObj(newJctIndex).JAreaChange.Angle = dAngle * (180 / Math.PI)
                End If
            End If
            If SetNotes Then
                ' Notes hold the object's ToString(True) text after it passes through
                ' RemoveNotesCRLF.
                JctObj(JctObj.Length - 1).Notes = RemoveNotesCRLF(pObj.ToString(True), "", True)
            End If

            ' Imports from PCF, CNF and GIS share one mapping and EPA imports have their own; for
            ' any other usage the junction keeps only its type, position and optional notes.
            Select Case FormUsage
                Case FormUsageEnum.FormUsageENumPCF, FormUsageEnum.FormUsageENumCNF, FormUsageEnum.FormUsageENumGIS
                    'Set name and elevation
                    If pObj.PropElevationUnits <> "" Then
                        ' Elevation is copied only when the object carries elevation units. A
                        ' second elevation is turned on only when the outlet differs from the
                        ' inlet and is nonzero: inlet 100 with outlet 102 sets it, but an outlet
                        ' of 0 is treated as absent.
                        JctObj(JctObj.Length - 1).ElevationUnits = pObj.PropElevationUnits
                        JctObj(JctObj.Length - 1).Elevation = pObj.PropElevationIn
                        If pObj.PropElevationIn <> pObj.PropElevationOut And pObj.PropElevationOut <> 0 Then
                            JctObj(JctObj.Length - 1).SecondElevationUsed = True
                            JctObj(JctObj.Length - 1).ElevationOut = pObj.PropElevationOut
                        End If
                    End If
                    ' The from-node becomes the default name; for PCF the message text can replace
                    ' it below.
                    JctObj(JctObj.Length - 1).Name = pObj.PCFFromNode

                    If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                        If pObj.PropMessageRoundText <> "" Then
                            ' Only message text of at most 9 characters replaces the name, and the
                            ' label is then refreshed so the new name is shown.
                            If pObj.PropMessageRoundText.Length < 10 Then
                                JctObj(JctObj.Length - 1).Name = pObj.PropMessageRoundText
                                JctObj(JctObj.Length - 1).ShowNameNum = 3
                                JctObj(JctObj.Length - 1).UpdateJctLabel(True)
                            End If
                        End If
                        ' Bends and elbows, and valves whose PropValveSubtype test passes, get
                        ' their type-specific properties from the PCF helpers.
                        If pObj.PCFObjectType = PCFObjectTypeEnum.Bend Or pObj.PCFObjectType = PCFObjectTypeEnum.Elbow Then
                            PCFSetBendProperties(JctObj(JctObj.Length - 1), pObj)
                        End If
                        If pObj.PCFObjectType = PCFObjectTypeEnum.Valve AndAlso pObj.PropValveSubtype Then
                            PCFSetValveProperties(JctObj(JctObj.Length - 1), pObj)
                        End If
                    End If

                Case FormUsageEnum.FormUsageENumEPA
                    ' The unit system derived from the EPA flow-units option decides whether
                    ' lengths below are labelled feet or meters.
                    Dim model_units As EPA_UnitType = EPA_GetUnitType(Me.EPA.EPAInfo.options.Units)
                    Dim thisnode As JunctionCommon = JctObj(JctObj.Length - 1)

                    thisnode.Name = pObj.EPAJct.Name
                    thisnode.ShowNameNum = 1

                    ' Only junction-type EPA nodes carry jct; the check keeps other node kinds
                    ' from reading its elevation here.
                    If pObj.EPAJct.jct IsNot Nothing Then
                        thisnode.Elevation = pObj.EPAJct.jct.Elevation
                        If model_units = EPA_UnitType.Imperial Then
                            thisnode.ElevationUnits = "feet"
                        Else
                            thisnode.ElevationUnits = "meters"
                        End If
                    End If
                    Select Case pObj.EPAJct.Type
                        Case EPANetFile.EPA_JunctionTypes.Jct
                            ' A junction named "Heat Exchanger" gets none of the elevation or
                            ' demand settings in this branch.
                            If pObj.EPAJct.Name <> "Heat Exchanger" Then
                                thisnode.Elevation = pObj.EPAJct.jct.Elevation
                                If model_units = EPA_UnitType.Imperial Then
                                    thisnode.ElevationUnits = "feet"
                                Else
                                    thisnode.ElevationUnits = "meters"
                                End If

                                ' A known-flow junction takes the base demand as a fixed
                                ' volumetric water flow; any other junction type takes it as a
                                ' boundary flow on the branch.
                                If Junctiontype = JunctionTypeEnum.FLOW_KNOWN Then
                                    thisnode.JFlowKnown.FlowType = BaseJunction_FlowTypeEnum.FlowVolume
                                    thisnode.JFlowKnown.Flow = pObj.EPAJct.jct.BaseDemand
                                    thisnode.JFlowKnown.FluidName = "water"

                                    Select Case Me.EPA.EPAInfo.options.Units
                                        Case "GPM" : thisnode.JFlowKnown.FlowUnits = "gal/min"
                                        ' MGD is stored as gal/day, so 0.5 becomes 500,000. MLD is
                                        ' stored as liter/hr, so 2 becomes 2 × 1,000,000 / 24 ≈
                                        ' 83,333.3.
                                        Case "MGD" : thisnode.JFlowKnown.Flow *= 1000000 : thisnode.JFlowKnown.FlowUnits = "gal/day"
                                        Case "IMGD" : 'Not supported
                                        Case "AFD" : thisnode.JFlowKnown.FlowUnits = "acre-ft/day"
                                        Case "LPS" : thisnode.JFlowKnown.FlowUnits = "liter/sec"
                                        Case "LPM" : thisnode.JFlowKnown.FlowUnits = "liter/min"
                                        Case "MLD" : thisnode.JFlowKnown.Flow = thisnode.JFlowKnown.Flow * 1000000 / 24 : thisnode.JFlowKnown.FlowUnits = "liter/hr"
                                        Case "CMH" : thisnode.JFlowKnown.FlowUnits = "m3/hr"
                                    End Select
                                Else
                                    ' Zero demand leaves the branch boundary flow untouched. A
                                    ' nonzero demand is stored with its sign flipped, so a demand
                                    ' of 10 becomes a boundary flow of -10 in the matching units.
                                    If pObj.EPAJct.jct.BaseDemand <> 0 Then
                                        thisnode.JBranch.BoundaryFlowType = BaseJunction_FlowTypeEnum.FlowVolume
                                        thisnode.JBranch.BoundaryFlow = -pObj.EPAJct.jct.BaseDemand
                                        Select Case Me.EPA.EPAInfo.options.Units
                                            Case "GPM" : thisnode.JBranch.BoundaryFlowUnits = "gal/min"    'US/BRITISH
                                            Case "MGD" : thisnode.JBranch.BoundaryFlow *= 1000000 : thisnode.JBranch.BoundaryFlowUnits = "gal/day" 'US/BRITISH
                                            Case "IMGD" : 'Not supported
                                            Case "AFD" : thisnode.JBranch.BoundaryFlowUnits = "acre-ft/day" 'US
                                            Case "LPS" : thisnode.JBranch.BoundaryFlowUnits = "liter/sec"   'SI
                                            Case "LPM" : thisnode.JBranch.BoundaryFlowUnits = "liter/min"   'SI
                                            Case "MLD" : thisnode.JBranch.BoundaryFlow = thisnode.JBranch.BoundaryFlow * 1000000 / 24 : thisnode.JBranch.BoundaryFlowUnits = "liter/hr" 'SI
                                            Case "CMH" : thisnode.JBranch.BoundaryFlowUnits = "m3/hr"
                                        End Select
                                    End If
                                End If
                            End If

                        Case EPANetFile.EPA_JunctionTypes.Pump
                            ' Pump, reservoir, tank and valve nodes append the element's own name
                            ' to the node name, so "J1" with pump "P1" becomes "J1 P1".
                            thisnode.Name &= " " & pObj.EPAJct.pump.Name
                            thisnode.Elevation = pObj.EPAJct.pump.Elevation
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.ElevationUnits = "feet"
                            Else
                                thisnode.ElevationUnits = "meters"
                            End If

                            ' The pump is configured only when its curve is found; otherwise it
                            ' keeps the defaults from creation.
                            Dim thiscurve As EPANetFile.EPA_Curve = GetCurveFromNumber(pObj.EPAJct.pump.CurveID, Me.EPA.EPAInfo.GetCurves)
                            If thiscurve IsNot Nothing Then
                                JctObj(MaxJctIndex).JPump.PumpCategory = PumpCategoryEnum.VariableSpeed
                                JctObj(MaxJctIndex).JPump.PumpType = 0
                                ' Adds one configuration and selects it as number 1, so the
                                ' curve-fit type and raw data file below are written to that
                                ' configuration.
                                JctObj(MaxJctIndex).JPump.AddPumpConfig()
                                JctObj(MaxJctIndex).JPump.CurrentConfig = 1
                                JctObj(MaxJctIndex).JPump.PumpConfig(JctObj(MaxJctIndex).JPump.CurrentConfig).CurveFitType = 2
                                JctObj(MaxJctIndex).JPump.FlowType = 0
                                JctObj(MaxJctIndex).JPump.PressureType = 0

                                ' Only the pump's flow unit label is set here; unlike the junction
                                ' and branch flows above, no numeric value is rescaled. IMGD and
                                ' MLD fall back to gal/min or m3/hr depending on the model's unit
                                ' system.
                                Select Case Me.EPA.EPAInfo.options.Units
                                    Case "GPM" : thisnode.JPump.FlowUnits = "gal/min"      'US/BRITISH
                                    Case "MGD" : thisnode.JPump.FlowUnits = "gal/day"      'US/BRITISH
                                    Case "IMGD" : thisnode.JPump.FlowUnits = If(model_units = EPA_UnitType.Imperial, "gal/min", "m3/hr")   'US/BRITISH
                                    Case "AFD" : thisnode.JPump.FlowUnits = "acre-ft/day" 'US
                                    Case "LPS" : thisnode.JPump.FlowUnits = "liter/sec"   'SI
                                    Case "LPM" : thisnode.JPump.FlowUnits = "liter/min"    'SI
                                    Case "MLD" : thisnode.JPump.FlowUnits = If(model_units = EPA_UnitType.Imperial, "gal/min", "m3/hr") 'SI
                                    Case "CMH" : thisnode.JPump.FlowUnits = "m3/hr" 'SI
                                End Select

                                Dim RawDataFileName As String
                                Dim RawDataRef As Integer

                                ' Copies the curve points into a new raw data set, one X/Y pair
                                ' per point, registers it against this node's number and the
                                ' current scenario, and stores the data set name on the pump
                                ' configuration so the two stay linked.
                                RawDataFileName = RawDataManager.GetNextRawDataRef
                                RawDataRef = RawDataManager.CreateRawDataSet(RawDataFileName)
                                With RawDataManager(RawDataRef)
                                    .ResetNumYGroups(3)
                                    For I As Integer = 0 To thiscurve.XValues.Length - 1
                                        RawDataManager(RawDataRef).AddXYData(thiscurve.XValues(I), thiscurve.YValues(I), 1, 0, False)
                                    Next
                                End With
                                RawDataManager.AddRawDataReference(RawDataFileName, thisnode.Number, ScenarioMgr.CurrentNumber, 1)
                                JctObj(MaxJctIndex).JPump.PumpConfig(JctObj(MaxJctIndex).JPump.CurrentConfig).RawDataFileName = RawDataFileName
                            End If

                        Case EPANetFile.EPA_JunctionTypes.Reservoir
                            thisnode.Name &= " " & pObj.EPAJct.reservoir.Name
                            ' A reservoir becomes an infinite tank open to 1 atm, with its head
                            ' used as the liquid surface elevation.
                            thisnode.JTank.TankType = BaseTank_TankTypeEnum.Infinite
                            thisnode.JTank.SurfacePressure = 1
                            thisnode.JTank.SurfacePressureUnits = "atm"
                            thisnode.JTank.LiquidElevation = (pObj.EPAJct.reservoir.Head)
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.JTank.LiquidElevationUnits = "feet"
                                thisnode.JTank.DepthUnits = "feet"
                            Else
                                thisnode.JTank.LiquidElevationUnits = "meters"
                                thisnode.JTank.DepthUnits = "meters"
                            End If

                        Case EPANetFile.EPA_JunctionTypes.Tank
                            thisnode.Name &= " " & pObj.EPAJct.tank.Name
                            thisnode.JTank.TankType = BaseTank_TankTypeEnum.Round
                            thisnode.JTank.SurfacePressure = 1
                            thisnode.JTank.SurfacePressureUnits = "atm"
                            thisnode.JTank.TankElevationBottom = pObj.EPAJct.tank.BottomElevation
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.JTank.TankElevationBottomUnits = "feet"
                            Else
                                thisnode.JTank.TankElevationBottomUnits = "meters"
                            End If

                            thisnode.JTank.LiquidSurfaceType = 0 'Level
                            ' The liquid surface is the initial level measured up from the tank
                            ' bottom: a bottom at 100 with an initial level of 5 gives 105.
                            thisnode.JTank.LiquidElevation = pObj.EPAJct.tank.InitWaterLvl + pObj.EPAJct.tank.BottomElevation
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.JTank.LiquidElevationUnits = "feet"
                            Else
                                thisnode.JTank.LiquidElevationUnits = "meters"
                            End If

                            ' With no curve ID, or one containing ";", the cross-section comes
                            ' from the diameter: a diameter of 10 gives 10 × 10 × 3.1415927 / 4 ≈
                            ' 78.54 in feet2 or meters2. Otherwise the tank is flagged to use
                            ' volume data.
                            If pObj.EPAJct.tank.CurveID.Length = 0 Or pObj.EPAJct.tank.CurveID.Contains(";") Then
                                thisnode.JTank.UseTankVolumeData = 0
                                thisnode.JTank.TankArea = pObj.EPAJct.tank.Diameter * pObj.EPAJct.tank.Diameter * 3.1415927 / 4
                                If model_units = EPA_UnitType.Imperial Then
                                    thisnode.JTank.TankAreaUnits = "feet2"
                                Else
                                    thisnode.JTank.TankAreaUnits = "meters2"
                                End If
                            Else
                                thisnode.JTank.UseTankVolumeData = 1
                                Dim thiscurve As EPANetFile.EPA_Curve = GetCurveFromNumber(pObj.EPAJct.tank.CurveID, Me.EPA.EPAInfo.GetCurves)

                                If thiscurve IsNot Nothing Then
                                End If
                            End If

                            ' The maximum water level is used as the tank height, in the same
                            ' length unit as the other tank values.
                            thisnode.JTank.TankHeight = pObj.EPAJct.tank.MaxWaterLvl
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.JTank.TankHeightUnits = "feet"
                            Else
                                thisnode.JTank.TankHeightUnits = "meters"
                            End If


                        Case EPANetFile.EPA_JunctionTypes.Valve
                            thisnode.Name &= " " & pObj.EPAJct.valve.Name
                            thisnode.Elevation = pObj.EPAJct.valve.Elevation
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.ElevationUnits = "feet"
                            Else
                                thisnode.ElevationUnits = "meters"
                            End If
                            ' The valve setting goes to a different field for each junction type;
                            ' a relief valve gets no setting, only the name and elevation set
                            ' above.
                            Select Case Junctiontype
                                Case JunctionTypeEnum.GENERAL
                                    thisnode.JValve.LossType = 0
                                    thisnode.JValve.LossValueUser = pObj.EPAJct.valve.ValveSetting
                                Case JunctionTypeEnum.CONTROL_VALVE
                                    thisnode.JControlValve.ControlValue = pObj.EPAJct.valve.ValveSetting
                                    ' Flow-control and pressure-sustaining objects map to those
                                    ' valve types, and any other object type becomes a
                                    ' pressure-reducing valve.
                                    If pObj.PCFObjectType = PCFObjectTypeEnum.ControlValveFCV Then
                                        thisnode.JControlValve.ValveType = ControlValveTypesEnum.FlowControlValve
                                    ElseIf pObj.PCFObjectType = PCFObjectTypeEnum.ControlValvePSV Then
                                        thisnode.JControlValve.ValveType = ControlValveTypesEnum.PressureSustainingValve
                                    Else
                                        thisnode.JControlValve.ValveType = ControlValveTypesEnum.PressureReducingValve
                                    End If
                                Case JunctionTypeEnum.CV_REGULATOR
                                    thisnode.JCheckValve.LossValueUser = pObj.EPAJct.valve.ValveSetting
                                Case JunctionTypeEnum.RELIEF_VALVE
                            End Select

                        Case EPANetFile.EPA_JunctionTypes.Emitter
                            thisnode.Elevation = pObj.EPAJct.jct.Elevation
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.ElevationUnits = "feet"
                            Else
                                thisnode.ElevationUnits = "meters"
                            End If

                            ' For app numbers 1 and 9, the emitter coefficient becomes the spray
                            ' loss value with a single hole; for all others only LossType 0 is set
                            ' and no coefficient is copied.
                            If GetAppNumber("") = 1 Or GetAppNumber("") = 9 Then
                                thisnode.JSpray.LossValue = pObj.EPAJct.emitter.FlowCoefficient
                                thisnode.JSpray.LossType = 1
                                thisnode.JSpray.SpargerHoles = 1
                            Else
                                thisnode.JSpray.LossType = 0
                            End If

                            Select Case Me.EPA.EPAInfo.options.Units
                                Case "GPM" : thisnode.JSpray.FlowUnits = "gal/min"    'US/BRITISH
                                ' The MGD factor is applied to LossValue whichever branch ran
                                ' above, so a coefficient of 0.2 becomes 200,000 with units
                                ' gal/day.
                                Case "MGD" : thisnode.JSpray.LossValue *= 1000000 : thisnode.JSpray.FlowUnits = "gal/day" 'US/BRITISH
                                Case "IMGD" : 'Not supported
                                Case "AFD" : thisnode.JSpray.FlowUnits = "acre-ft/day" 'US
                                Case "LPS" : thisnode.JSpray.FlowUnits = "liter/sec"   'SI
                                Case "LPM" : thisnode.JSpray.FlowUnits = "liter/min"   'SI
                                Case "MLD" : 'Not supported
                                Case "CMH" : thisnode.JSpray.FlowUnits = "m3/hr" 'SI
                            End Select

                            ' The spray discharges at zero gauge pressure, in psig or in metres of
                            ' water gauge according to the model's unit system.
                            thisnode.JSpray.ExitPressure = 0
                            If model_units = EPA_UnitType.Imperial Then
                                thisnode.JSpray.PressureUnits = "psid"
                                thisnode.JSpray.ExitPressureUnits = "psig"
                            Else
                                thisnode.JSpray.PressureUnits = "m H2O std."
                                thisnode.JSpray.ExitPressureUnits = "m H2O std. (g)"
                            End If
                    End Select

            End Select

            ' Runs once every property is set, so the change handling sees the finished junction.
            JctChangeEffect(MaxJctIndex, False)

            ' Adds the new junction to the temporary selection.
            Me.TempSelectedJunctions.Add(JctObj(MaxJctIndex))

        Else
            ' Preview only: the junction type and source object are passed on, and MaxJctIndex and
            ' JctObj are not touched here.
            AddPreviewJunction(Junctiontype, pObj)
        End If

    End Sub

#End Region

End Class
