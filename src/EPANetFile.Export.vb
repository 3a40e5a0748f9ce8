Imports MatLibArrow11
Imports System.Math

Partial Class EPANetFile


    'EPANet Model Export Operations
#Region "Export"
    '---------Export---------
    Private Sub Export(ByVal file As Integer)
        ' Cleared so messages from an earlier export do not reach this export's final report.
        Errortext = "" 'Reset Errortext

        Dim export As New EPA_Info
        Dim junc As JunctionCommon
        Dim p As Pipe_Cls
        Dim rw As RawDataSet
        Dim isVertical As Boolean
        Dim isHorizontal As Boolean = False
        Dim cp As String
        Dim headloss As String
        Dim next_rVcnum As Integer = 0
        Dim EPAValveTypeName As EPA_ValveTypes
        Dim MaxX As Double, MaxY As Double
        Dim pipeVertexX As Double, pipeVertexY As Double
        Dim Frictn As Double
        Dim Initl_Water_Elev As Double, MinWaterElev As Double
        Dim MaxWaterElev As Double, Dia_Tank_ft As Double
        Dim Pipe_Len_ft As Double, Pipe_Dia_in As Double, Pipe_Rough As Double, Pipe_Loss As Double
        Const pattern As Integer = 0
        Dim discardnum As Integer = -1
        Dim nxtAvailJctNumber As Integer = FindAvailJctNum(discardnum)
        discardnum = -1 'Reset discardnum
        ' Bookend junction numbers start at nxtAvailPipeNumber, the sum of the FindAvailJctNum
        ' and FindAvailPipeNum results. EPAPipeNumber numbers the added pump, valve and
        ' check-valve links. discardnum is set back to -1 before each call so every call gets
        ' the same argument.
        Dim nxtAvailPipeNumber As Integer = nxtAvailJctNumber + FindAvailPipeNum(discardnum)
        discardnum = -1 'Reset discardnum
        Dim EPAPipeNumber As Integer = FindAvailPipeNum(discardnum)
        MaxX = GetMaxX()
        MaxY = GetMaxY()

        Try
            'Count the type of roughness values (H-W or Darcy-Wiesbach)
            Dim dict As Dictionary(Of frictionModels, Integer) = New Dictionary(Of frictionModels, Integer)() From {
              {frictionModels.frictionAbsolute, 0},  'Absolute roughness found
              {frictionModels.frictionHW, 0}  'HW roughness found
            }
            For i = 1 To PipeObj.Length - 1
                If PipeObj(i) Is Nothing Then Continue For
                Select Case PipeObj(i).RoughnessType
                    Case pipeFrictionType.AbsoluteSetting : dict(frictionModels.frictionAbsolute) += 1 'Darcy-Wiesbach
                    Case pipeFrictionType.HazenSetting : dict(frictionModels.frictionHW) += 1 'Hazen-williams
                End Select
            Next

            ' The warning is shown only when both roughness kinds are present. One headloss
            ' formula is chosen for the whole file, so the pipes of the other kind are read
            ' under it.
            If dict(frictionModels.frictionAbsolute) <> 0 And dict(frictionModels.frictionHW) <> 0 Then
                cp = "Warning - " & dict(frictionModels.frictionAbsolute) & " pipes with Absolute roughness and " & dict(frictionModels.frictionHW) & " pipes with Hazen-Williams roughness. Continuing export..."
                ShowMessage(cp, vbOKOnly, vbExclamation)
            End If

            'Choose the global (in EPANet) friction model to use
            If dict(frictionModels.frictionAbsolute) > dict(frictionModels.frictionHW) Then
                headloss = "D-W"
            ElseIf dict(frictionModels.frictionHW) > dict(frictionModels.frictionAbsolute) Then
                headloss = "H-W"
            Else
                ' A tie, including no pipes of either kind, selects Darcy-Weisbach.
                headloss = "D-W"
            End If

            For i = 1 To PipeObj.Length - 1
                p = PipeObj(i)
                If p IsNot Nothing Then
                    ' A pipe with index 0 at either end throws, which aborts the whole export
                    ' through the Catch below.
                    If p.DownstreamJctIndex = 0 Then Throw New Exception("Export Error  - Pipe " & p.Number & " is not connected to a downstream junction.")
                    If p.UpstreamJctIndex = 0 Then Throw New Exception("Export Error  - Pipe " & p.Number & " is not connected to an upstream junction.")

                    Pipe_Len_ft = Round(p.LengthTotal * Convert_To_Feet(p.LengthUnits), 4)
                    ' The diameter goes to inches, so 0.5 ft becomes 6 in. Length stays in feet
                    ' and absolute roughness goes to millifeet. A Hazen-Williams coefficient has
                    ' no units, so it is copied unchanged.
                    Pipe_Dia_in = Round(p.ID * Convert_To_Feet(p.IDUnits) * 12, 4)
                    If p.RoughnessType = pipeFrictionType.AbsoluteSetting Then 'If roughness type is absolute
                        Pipe_Rough = Round(p.Roughness * Convert_To_Feet(p.RoughnessUnits) * 1000, 4)
                    Else
                        Pipe_Rough = p.Roughness
                    End If
                    Pipe_Loss = p.Losses
                    ' Pipes that already end at a bookend junction are not written. These
                    ' names are the same markers tested in the pump, valve and bookend code,
                    ' so the strings must match exactly.
                    If JctObj(p.DownstreamJctIndex).Name <> "Bookend(downstream)" And JctObj(p.UpstreamJctIndex).Name <> "Bookend(upstream)" Then
                        export.AddPipe( 'export the pipe
                                    p.Number,
                                    JctObj(p.UpstreamJctIndex).Number,
                                    JctObj(p.DownstreamJctIndex).Number,
                                    Pipe_Len_ft,
                                    Pipe_Dia_in,
                                    Pipe_Rough,
                                    Pipe_Loss,
                                    EPA_PipeStatus.OPEN,
                                    False,  'The field VDr is always False for this project
                                    False,  'The field AOA is always False for this project
                                    "",
                                    "",
                                    "",
                                    ""
                                    )
                        ' Only the interior vertices 2 to NumVerticies - 1 are written, since
                        ' the end points are the junction coordinates. Coordinates are moved
                        ' so the workspace centre is the origin, with Y flipped. With MaxX =
                        ' 800 and MaxY = 600, a vertex at (100, 100) becomes (-300, 200).
                        If p.NumVerticies > 2 Then
                            For j = 2 To p.NumVerticies - 1
                                'The EPANet file stores vertices from NW (upper left at 0,0) to SE (lower right)
                                'Also, EPANet stores vertiex X's instead of Longitude and Y's instead of Latitude (same as here)
                                pipeVertexX = p.Xwksp(j) - MaxX / 2
                                pipeVertexY = -(p.Ywksp(j)) + MaxY / 2
                                export.AddVertex(p.Number, pipeVertexX, pipeVertexY)
                            Next
                        End If
                    End If
                End If
            Next

            For i = 1 To JctObj.Length - 1
                junc = JctObj(i)
                If junc Is Nothing Then Continue For

                ' Only types in these ranges reach the pump, valve and unsupported-type
                ' handling below. Types outside them, including 16, are written as plain
                ' junctions in the Else. Inside this branch, types other than 8, 9, 10, 17 and
                ' 21 end at Continue For after any reservoir or placeholder is written.
                If (junc.JctType >= 2 And junc.JctType <= 4) Or (junc.JctType >= 8 And junc.JctType <= 10) Or (junc.JctType >= 12 And junc.JctType <= 14) Or (junc.JctType >= 17 And junc.JctType <= 19) Or (junc.JctType >= 21) Then
                    'a junction remains a junction
                    'The following code will determine how the different junctions are translated into the EPANet file

                    If junc.JctType = JunctionTypeEnum.VENTURI Or junc.JctType = JunctionTypeEnum.SCREEN_LOSS Or junc.JctType = JunctionTypeEnum.JET_PUMP Or junc.JctType = JunctionTypeEnum.VOLUME_BALANCE Or junc.JctType = JunctionTypeEnum.THREE_WAY_VALVE Or junc.JctType = JunctionTypeEnum.WEIR Then
                        ShowMsg("Export Error  - " & junc.Name & " is not supported by EPANET")
                        ' Unsupported items are written as a zero-elevation junction with the
                        ' same number, so the node still appears in the file.
                        export.AddJct(junc.Name, junc.Number, 0, 0, 0, "")
                    End If

                    If junc.JctType = JunctionTypeEnum.VALVE Or junc.JctType = JunctionTypeEnum.CONTROL_VALVE Or junc.JctType = JunctionTypeEnum.CHECK_VALVE Or junc.JctType = JunctionTypeEnum.PUMP Or junc.JctType = JunctionTypeEnum.RELIEF_VALVE Then
                        ' Orientation comes from the last vertex of the upstream pipe. Equal Y
                        ' sets isVertical, equal X sets isHorizontal, and anything else leaves
                        ' both False. Only isHorizontal is passed on, as the helpers'
                        ' isVertical argument, so it picks whether bookends are offset along Y
                        ' (True) or along X (False).
                        If junc.CenterY - PipeObj(junc.GetUpstreamPipeIndex(False)).Ywksp(PipeObj(junc.GetUpstreamPipeIndex(False)).NumVerticies - 1) = 0 Then
                            isVertical = True
                            isHorizontal = False
                        ElseIf junc.CenterX - PipeObj(junc.GetUpstreamPipeIndex(False)).Xwksp(PipeObj(junc.GetUpstreamPipeIndex(False)).NumVerticies - 1) = 0 Then
                            isVertical = False
                            isHorizontal = True
                        Else : isVertical = False : isHorizontal = False 'undefined so defaulting to not vertical or horizontal
                        End If
                    End If

                    'Begin to write the text to the EPANet file
                    If junc.JctType = JunctionTypeEnum.FLOW_KNOWN Then export.AddJct(junc.Name, junc.Number, Round(junc.Elevation * Convert_To_Feet(junc.ElevationUnits), 2), junc.JFlowKnown.Flow, 0, "")
                    If junc.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then export.AddReservoir(junc.Number, junc.JPresKnown.Pressure, 0, "")
                    If junc.JctType = JunctionTypeEnum.PUMP Then
                        ' The upstream bookend must be added before the link because it
                        ' advances nxtAvailPipeNumber. The link then runs from
                        ' nxtAvailPipeNumber - 1 to nxtAvailPipeNumber, which is the number
                        ' AddDownstreamBookend assigns next. The valve and check-valve
                        ' branches keep the same order.
                        AddUpstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY) 'EPANet does not allow a valve or a pump as the last junction in a pipeline so it is nessary to
                        'see if a bookend is needed and if so add it
                        If junc.JPump.PumpType = PumpTypes.CurveTypeSetting Then 'this is confirm the pump is a curve pump
#Region "Export Pump Curve"
                            ' CurrentConfig is both the test and the PumpConfig index, so
                            ' configuration 0 is treated as having no curve.
                            If junc.JPump.CurrentConfig Then
                                Dim pmpCurveNumber As Integer = junc.JPump.CurrentConfig
                                Dim pmpCurveName As String = junc.JPump.PumpConfig(pmpCurveNumber).RawDataFileName
                                ' next_rVcnum is shared by pump curves and tank volume curves,
                                ' so every curve gets its own ID. Pumps take theirs in this
                                ' loop, before any tank does.
                                next_rVcnum += 1
                                export.AddPumpCurveExport(ComponentData.RawDataManager.GetDataSetIndex(pmpCurveName), next_rVcnum)

                                'Now adding the pump

                                If JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then 'If there is a downstream bookend
                                    ' When the downstream pipe already ends at a bookend, the
                                    ' pump keeps the junction's own number. It joins the
                                    ' upstream end of the upstream pipe to that downstream
                                    ' bookend.
                                    export.AddPump(junc.Number, JctObj(PipeObj(junc.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Number, next_rVcnum, "", "", "")
                                Else
                                    export.AddPump(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, next_rVcnum, "", "", "")
                                    EPAPipeNumber += 1
                                End If
#End Region
                            Else
                                cp = "Caution: No pump curve given for pump " & junc.Number & "... Continuing export."
                                ShowMessage(cp, vbOKOnly, vbExclamation)
                                ' A pump with no curve is still written, with an empty curve
                                ' field, between the bookend numbers.
                                export.AddPump(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, "", "", "", "")
                                EPAPipeNumber += 1
                            End If
                        Else
                            'fixed model pump cannot be exported to EPA Net because EPA Net does not account for the km coeficient.
                            'to write a fixed model pump to EPA Net, the program would need to master the Newton-Raphson method which
                            'predicts the different "brakepower" and "Head" based on the effect of the km coefficient and the flow
                            ShowMsg("Export Error  - Fixed pump models are not supported by EPANET")
                            export.AddJct(junc.Name, junc.Number, 0, 0, 0, "")
                        End If
                        AddDownstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)

                    ElseIf junc.JctType = JunctionTypeEnum.VALVE Then
                        AddUpstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)
                        Pipe_Dia_in = Round(PipeObj(junc.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(junc.GetUpstreamPipeIndex(False)).IDUnits) * 12, 4)
                        ' For this throttle control valve, the user loss value is written as
                        ' the valve setting.
                        Frictn = junc.JValve.LossValueUser
                        If JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then ' If there is a downstream bookend
                            export.AddValve(junc.Number, JctObj(PipeObj(junc.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Number, Pipe_Dia_in, Frictn, EPA_ValveTypes.TCV, "", "", "")
                        Else
                            export.AddValve(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, Pipe_Dia_in, Frictn, EPA_ValveTypes.TCV, "", "", "")
                            EPAPipeNumber += 1
                        End If
                        AddDownstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)

                    ElseIf junc.JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        Select Case (junc.JControlValve.ValveType)
                            Case ValveTypeSetting.Prv
                                EPAValveTypeName = EPA_ValveTypes.PRV
                            Case ValveTypeSetting.Psv
                                EPAValveTypeName = EPA_ValveTypes.PSV
                            Case ValveTypeSetting.Fcv
                                EPAValveTypeName = EPA_ValveTypes.FCV
                            Case ValveTypeSetting.Cpdv
                                ShowMsg("Export Error  - Constant Pressure Drop Valve is not supported by EPANET")
                                export.AddJct(junc.Name, junc.Number, 0, 0, 0, "")
                                Continue For
                        End Select
                        AddUpstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)
                        Pipe_Dia_in = Round(PipeObj(junc.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(junc.GetUpstreamPipeIndex(False)).IDUnits) * 12, 2)
                        ' The control value is passed as the valve setting without unit
                        ' conversion.
                        Frictn = junc.JControlValve.ControlValue

                        If JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then 'If there is a downstream bookend
                            export.AddValve(junc.Number, JctObj(PipeObj(junc.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Number, Pipe_Dia_in, Frictn, EPAValveTypeName, "", "", "")
                        Else
                            export.AddValve(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, Pipe_Dia_in, Frictn, EPAValveTypeName, "", "", "")
                            EPAPipeNumber += 1
                        End If
                        AddDownstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)

                    ElseIf junc.JctType = JunctionTypeEnum.CHECK_VALVE Then
                        AddUpstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)
                        Dim UpP As Pipe_Cls = PipeObj(junc.GetUpstreamPipeIndex(False))
                        Pipe_Dia_in = Round(UpP.ID * Convert_To_Feet(UpP.IDUnits) * 12, 2)
                        If UpP.RoughnessType = pipeFrictionType.AbsoluteSetting Then 'If roughness type is absolute
                            Pipe_Rough = Round(UpP.Roughness * Convert_To_Feet(UpP.RoughnessUnits) * 1000, 4)
                        Else
                            Pipe_Rough = UpP.Roughness
                        End If
                        Pipe_Loss = UpP.Losses 'Localized losses
                        If JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then ' If there is a downstream bookend
                            ' A check valve becomes a 1 ft pipe with status CV, using the
                            ' upstream pipe's diameter, roughness and losses.
                            export.AddPipe(EPAPipeNumber, JctObj(PipeObj(junc.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Number, 1, Pipe_Dia_in, Pipe_Rough, Pipe_Loss, EPA_PipeStatus.CV, False, False, "", "", "", "")
                        Else
                            export.AddPipe(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, 1, Pipe_Dia_in, Pipe_Rough, Pipe_Loss, EPA_PipeStatus.CV, False, False, "", "", "", "")
                        End If
                        EPAPipeNumber += 1
                        AddDownstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)

                    ElseIf junc.JctType = JunctionTypeEnum.RELIEF_VALVE Then
                        AddUpstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)
                        Pipe_Dia_in = Round(PipeObj(junc.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(junc.GetUpstreamPipeIndex(False)).IDUnits) * 12, 2)
                        ' A relief valve is written as a PRV whose setting is the crack
                        ' pressure.
                        Frictn = junc.JReliefValve.CrackPressure
                        If JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then 'If there is a downstream bookend
                            export.AddValve(junc.Number, JctObj(PipeObj(junc.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(junc.GetDownstreamPipeIndex).DownstreamJctIndex).Number, Pipe_Dia_in, Frictn, EPA_ValveTypes.PRV, "", "", "")
                        Else
                            export.AddValve(EPAPipeNumber, nxtAvailPipeNumber - 1, nxtAvailPipeNumber, Pipe_Dia_in, Frictn, EPA_ValveTypes.PRV, "", "", "")
                            EPAPipeNumber += 1
                        End If
                        AddDownstreamBookend(junc, isHorizontal, nxtAvailPipeNumber, export, MaxX, MaxY)
                    Else
                        'This is the end of the junctions that remain the same between the two systems
                        Continue For
                    End If

                Else
                    'This is the end of various Junctions being connected by pipes
                    If junc IsNot Nothing Then 'allowing junctions with no junction type setting (raw junctions) to be exported with elevation data
                        If junc.JBranch Is Nothing Then
                            ' Elevation goes to feet at 2 decimals, and a branch's boundary
                            ' flow is passed as the junction's flow.
                            export.AddJct(junc.Name, junc.Number, Round(junc.Elevation * Convert_To_Feet(junc.ElevationUnits), 2), 0, 0, "")
                        Else
                            export.AddJct(junc.Name, junc.Number, Round(junc.Elevation * Convert_To_Feet(junc.ElevationUnits), 2), junc.JBranch.BoundaryFlow, 0, "")

                        End If
                    End If
                End If
            Next

            '[RESERVOIRS]
            ';ID Head Pattern
            '1        250    PAT_24     ;Reservoir 1 head 0r head variation
            For i = 1 To JctObj.Length - 1
                junc = JctObj(i)
                If junc IsNot Nothing AndAlso junc.JTank IsNot Nothing Then ' THIS IS A TANK
                    ' TankType 0 becomes a reservoir whose head is the surface pressure
                    ' converted to feet of water.
                    If junc.JTank.TankType = 0 Then ' IS A NON ELEVATED TANK THEREFORE RESERVOIR WITH A HEAD
                        Dim PreElev As Double = Round(ConvertPressure(junc.JTank.SurfacePressure, junc.JTank.SurfacePressureUnits, "ft. H2O std.", -1), 2)  'convert pressure to ft - this is converting the data from the native source data to feet in a way that can be used by epa.
                        export.AddReservoir(junc.Number, PreElev, 0, "")
                    End If
                End If
            Next


            ' TANKS
            ' ID Elev  InitLevel      MinLevel    MaxLevel    Diameter    MinVol  (VolCurve)
            For i = 1 To JctObj.Length - 1
                junc = JctObj(i)
                If junc IsNot Nothing AndAlso junc.JTank IsNot Nothing Then 'THIS IS A TANK
                    ' Any nonzero TankType counts as elevated here.
                    If junc.JTank.TankType Then 'IS AN ELEVATED TANK
                        If junc.JTank.UseTankVolumeData = 1 Then 'Use volume tables, so treat like a variable area tank
                            'UNITS ARE IMPORTANT CONSIDERATIONS
                            rw = junc.JTank.TankVolumeData
                            next_rVcnum += 1
                            export.AddVolCurveExport(rw, next_rVcnum)
                            ' The tank bottom elevation fills the elevation field, and the
                            ' levels below are measured from it.
                            MinWaterElev = Round(junc.JTank.TankElevationBottom * Convert_To_Feet(junc.JTank.TankElevationBottomUnits), 2)
                            If junc.JTank.LiquidSurfaceType = LiquidSurfTypeSetting.Absolute Then
                                ' An absolute surface elevation is turned into a level above
                                ' the bottom, so liquid at 120 ft over a 100 ft bottom gives
                                ' 20 ft. A relative surface is used as the level directly.
                                Initl_Water_Elev = Round(junc.JTank.LiquidElevation * Convert_To_Feet(junc.JTank.LiquidElevationUnits) - junc.JTank.TankElevationBottom * Convert_To_Feet(junc.JTank.TankElevationBottomUnits) _
                                                  , 2)
                            Else
                                Initl_Water_Elev = Round(junc.JTank.LiquidElevation * Convert_To_Feet(junc.JTank.LiquidElevationUnits), 2)

                            End If
                            MaxWaterElev = Round(junc.JTank.TankHeight * Convert_To_Feet(junc.JTank.TankHeightUnits), 2)
                            ' The area is turned into an equivalent circular diameter, D =
                            ' sqrt(4A/π), so 78.54 ft² gives 10 ft.
                            Dia_Tank_ft = Round(CommonNumbers.Sqrt(4 * junc.JTank.TankArea * Convert_To_Feet_Squared(junc.JTank.TankAreaUnits) / 3.1415927), 2)
                            ' The curve ID just taken links this tank to its volume curve.
                            export.AddTank(junc.Number, MinWaterElev, Initl_Water_Elev, 0, MaxWaterElev, Dia_Tank_ft, 0, next_rVcnum, "")

                        Else
                            MinWaterElev = Round(junc.JTank.TankElevationBottom * Convert_To_Feet(junc.JTank.TankElevationBottomUnits), 2)
                            If junc.JTank.LiquidSurfaceType = LiquidSurfTypeSetting.Absolute Then
                                Initl_Water_Elev = Round(junc.JTank.LiquidElevation * Convert_To_Feet(junc.JTank.LiquidElevationUnits) - junc.JTank.TankElevationBottom * Convert_To_Feet(junc.JTank.TankElevationBottomUnits) _
                                                  , 2)
                            Else
                                Initl_Water_Elev = Round(junc.JTank.LiquidElevation * Convert_To_Feet(junc.JTank.LiquidElevationUnits), 2)
                            End If

                            MaxWaterElev = Round(junc.JTank.TankHeight * Convert_To_Feet(junc.JTank.TankHeightUnits), 2)
                            Dia_Tank_ft = Round(CommonNumbers.Sqrt(4 * junc.JTank.TankArea * Convert_To_Feet_Squared(junc.JTank.TankAreaUnits) / 3.1415927), 2)
                            export.AddTank(junc.Number, MinWaterElev, Initl_Water_Elev, 0, MaxWaterElev, Dia_Tank_ft, 0, "", "")
                        End If
                    End If
                End If
            Next

            'COORDINATES
            For i = 1 To JctObj.Length - 1
                junc = JctObj(i)
                If junc IsNot Nothing Then
                    ' This uses the same centre-origin, flipped-Y transform as the pipe
                    ' vertices.
                    export.AddCoord(junc.Number, (junc.CenterX - MaxX / 2), -(junc.CenterY - MaxY / 2), "")
                End If
            Next

            Dim emitter As Double

            ' EMITTERS
            For i = 1 To JctObj.Length - 1
                junc = JctObj(i)
                If junc Is Nothing OrElse junc.JctType = JunctionTypeEnum.ORIFICE Then Continue For
                If junc.JctType = JunctionTypeEnum.SPRAY Then
                    ' Only type 16 junctions get emitters, and other spray loss types are
                    ' written as a placeholder junction.
                    If junc.JSpray.LossType = SprayLossTypeSetting.CoefficientInput Then
                        'Flow = CX * SQRT(P)
                        emitter = junc.JSpray.LossValue
                        export.AddEmitter(junc.Number, emitter)
                    ElseIf junc.JSpray.LossType = SprayLossTypeSetting.DesignValueInput Then
                        'NOTICE NO UNIT conversion here.
                        If junc.JSpray.PressureUnits = "psid" Then
                            emitter = junc.JSpray.LossValue
                        Else
                            emitter = junc.JSpray.LossValue
                        End If
                        export.AddEmitter(junc.Number, emitter)
                    Else
                        ShowMsg("Export Error  - Variable pressure emitters are not supported by EPANET")
                        export.AddJct(junc.Name, junc.Number, 0, 0, 0, "")
                    End If
                End If
            Next


            export.SetTimeInfo(pattern.ToString, "1:00", "0:05", "1:00", "0:00", "1:00", "0:00", "12 am", "None") 'EPANET default

            ' Flow units are GPM, and the headloss formula is the one chosen from the
            ' roughness counts.
            export.SetOptions("GPM", headloss, 1.0, 1.0, 40, 0.001, 2, 10, 0, "Continue 10", 1, 1.0, 0.5, "None mg/L", 1.0, 0.01) 'EPANET default


            export.PrintExportFile(file)

            ' Errortext is cleared at the start, so any text here came from this export and
            ' turns the result into an error report.
            If Errortext = "" Then
                cp = "The export was successful."
                ShowMessage(cp, vbOKOnly, vbInformation)
            Else
                cp = "There were errors during the Export: " & vbCrLf & vbCrLf & Errortext
                ShowMessage(cp, vbOKOnly, vbCritical)
            End If

        Catch ex As Exception
            ' Any throw, such as an unconnected pipe, skips the remaining sections, and this
            ' error line is appended to the file.
            ShowMessage(ex, Nothing, "")
            Print(file, vbCrLf & "EPANET Export encountered an error.")
        End Try

    End Sub

#End Region

#Region "Export Support Methods"
    ''' <summary>
    ''' Adds a junction named "Bookend(upstream)" at the junction's elevation, unless the
    ''' upstream pipe already starts at one. Its number comes from nextBookendNumber, advanced
    ''' ByRef so the caller's next link and bookend line up.
    ''' </summary>
    Friend Sub AddUpstreamBookend(ByVal junction As JunctionCommon, ByVal isVertical As Boolean, ByRef nextBookendNumber As Integer, export As EPA_Info, ByVal Xmax As Double, ByVal Ymax As Double)


        If JctObj(PipeObj(junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Name <> "Bookend(upstream)" Then
            'most likely there is an upstream bookend if the upstream junc is named Bookend(upstream)
            'export an additional junction afte the curren upstream point - convert into elevation consistent with epanet
            export.AddJct("Bookend(upstream)", nextBookendNumber, Round(junction.Elevation * Convert_To_Feet(junction.ElevationUnits), 2), 0, 0, "")
            ' The increment comes before AddCoord, so the coordinate uses nextBookendNumber -
            ' 1, the number just assigned.
            nextBookendNumber += 1

            ' The bookend sits 32 units from the junction: up in the output (workspace Y - 32)
            ' with isVertical, otherwise left (X - 32). With Ymax = 600 and CenterY = 200, the
            ' junction is at Y 100 and the bookend at Y 132.
            If isVertical Then export.AddCoord(nextBookendNumber - 1, junction.CenterX - Xmax / 2, (-1) * (junction.CenterY - 32) + Ymax / 2, "") _
            Else export.AddCoord(nextBookendNumber - 1, junction.CenterX - 32 - Xmax / 2, (-1) * junction.CenterY + Ymax / 2, "")
            'This method needs to shift the coordinates down if the junction is above it's connection or up if the junction is below it's connection

            export.CorrectDownstreamNode(junction.GetUpstreamPipeIndex(False))
            'add an additional coordinate 32 pixels above the junction to prevent the pipes from overlaping
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AddUpstreamBookend: adds "Bookend(downstream)" unless the downstream pipe
    ''' already ends at one, and advances nextBookendNumber the same way.
    ''' </summary>
    Friend Sub AddDownstreamBookend(ByVal junction As JunctionCommon, ByVal isVertical As Boolean, ByRef nextBookendNumber As Integer, export As EPA_Info, ByVal Xmax As Double, ByVal Ymax As Double)


        If JctObj(PipeObj(junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name <> "Bookend(downstream)" Then 'Then a downstream bookend is needed so adding it now
            export.AddJct("Bookend(downstream)", nextBookendNumber, Round(junction.Elevation * Convert_To_Feet(junction.ElevationUnits), 2), 0, 0, "")
            nextBookendNumber += 1
            ' The offset is 32 units the other way: down in the output with isVertical,
            ' otherwise right.
            If isVertical Then export.AddCoord(nextBookendNumber - 1, junction.CenterX - Xmax / 2, (-1) * (junction.CenterY + 32) + Ymax / 2, "") _
            Else export.AddCoord(nextBookendNumber - 1, junction.CenterX + 32 - Xmax / 2, (-1) * junction.CenterY + Ymax / 2, "")
            'This method needs to shift the coordinates down if the junction is above it's connection or up if the junction is below it's connection
            export.CorrectUpstreamNode(junction.GetDownstreamPipeIndex)
            'add an additional coordinate 32 pixels below the junction to prevent the pipes from overlaping
        End If
    End Sub


#End Region


End Class
