Partial Friend Class TransferEPA_Form
    Inherits System.Windows.Forms.Form

    Private Sub BTN_BrowseExport_Click(sender As Object, e As EventArgs) Handles BTN_BrowseExport.Click
        Dim DialogHeader As String = "Select a Location For the EPANET Export File"
        Dim Filters As String = "EPANET input files (*.inp)|*.inp"
        Dim DefaultExtension As String = ".inp"
        Dim FileName As String = "*.inp"

        Dim results As DialogResult = DisplaySaveFileDialog(DialogHeader, Filters, DefaultExtension, FileName, Me, Nothing, True)

        If results = Windows.Forms.DialogResult.OK Then
            ' The path comes from the shared save dialog on FORMMDI, not from the helper's return
            ' value, so this relies on DisplaySaveFileDialog having used that dialog.
            TXT_Path.Text = FORMMDI.CMDialogSave.FileName
            BTN_Export.Enabled = True
        End If
    End Sub

    Private Sub BTN_Export_Click(sender As Object, e As EventArgs) Handles BTN_Export.Click
        Dim exportFilePath As String = TXT_Path.Text
        ' The file number is reserved here but nothing is opened until after the warning, so
        ' answering No leaves no open file.
        Dim file As Integer = FreeFile()

        ' The scan stops at the first pipe with more than one length segment; one such pipe is
        ' enough to trigger the warning.
        Dim inp_hasIntermediateElevs As Boolean = False
        For Each pipe In PipeObj
            If pipe IsNot Nothing Then
                If pipe.NumLengthSegments > 1 Then
                    inp_hasIntermediateElevs = True
                    Exit For
                End If
            End If
        Next

        If inp_hasIntermediateElevs Then
            Dim warningResponse As DialogResult
            warningResponse = MessageBox.Show("One or more pipes in this model uses intermediate elevations, which will be lost during export. Continue?", "Export Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If warningResponse = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        Try
            ' Output mode creates the file or truncates an existing one. On failure the handler
            ' returns early, with the buttons still enabled so the user can pick another path.
            FileOpen(file, exportFilePath, OpenMode.Output)
        Catch ex As Exception
            ShowMessage(ex, Me, "Export Error  - File path does not exist.")
            Exit Sub
        End Try

        ' All buttons stay disabled from here on, because the form is closed once the export is
        ' done.
        BTN_BrowseExport.Enabled = False
        BTN_BrowseImport.Enabled = False
        Btn_Import.Enabled = False
        BTN_Export.Enabled = False
        btn_Cancel.Enabled = False

        Export(file)

        ' Exceptions thrown inside Export's Try block are caught there, so in those cases control
        ' returns here and the file is still closed.
        FileClose(file)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Sections are assembled in a fixed order: pipes, then junctions with pumps and valves, then
    ''' reservoirs, tanks, coordinates, emitters and options, and only then printed. Errortext is
    ''' cleared first and tested at the end to choose between the success and the error summary;
    ''' this method never writes to it itself.
    ''' </summary>
    Private Sub Export(ByVal file As Integer)
        Errortext = ""
        Dim EPA_Info As New EPANetFile.EPA_Info
        Dim Junction As JunctionCommon
        Dim Pipe As Pipe_Cls
        Dim dataSet As RawDataSet
        Dim VertexCount, i As Integer
        Dim iPumpCurveNumber As Integer = 0
        Dim nextOpenJctNumber, nextOptionPipeNumber As Integer
        Dim isVertical As Boolean
        Dim inverseID As Boolean
        Dim curveIndex As Integer
        Dim curveName As String
        Dim xMax, yMax, pipeLength, pipeID, pipeRoughness, pipeLoss As Double
        Dim headLoss As String
        Dim tempValve As EPA_ValveTypes

        '---Find the next available element Number
        nextOpenJctNumber = FindAvailJctNum(-1) + FindAvailPipeNum(-1) 'In case we need more than 1 pipe for a bookend
        ' This counter starts at 30 in the same example and is advanced each time a pump or valve
        ' link gets a new number.
        nextOptionPipeNumber = FindAvailPipeNum(-1) 'Some elements (Pump, TCV, PRV) are pipes in EPANET and need a number for their input option line

        ' Every coordinate written below is shifted by half of these extents and has its Y
        ' negated. With xMax 1000 and yMax 800, the point (600, 100) becomes (100, 300).
        xMax = EPANetFile.GetMaxX()
        yMax = EPANetFile.GetMaxY()

        '----Write Nodes Section----
        Dim friction As New Dictionary(Of frictionModels, Integer)

        ' Any exception inside this block skips PrintExportFile, so the file then holds only the
        ' error line written in the handler.
        Try
            friction.Add(frictionModels.frictionAbsolute, 0)
            friction.Add(frictionModels.frictionHW, 0)

            ' Only roughness type 0 (counted as absolute) and type 3 (counted as Hazen-Williams)
            ' are tallied; pipes of any other type count toward neither.
            For i = 1 To PipeObj.Length - 1
                If PipeObj(i) Is Nothing Then Continue For
                Select Case PipeObj(i).RoughnessType
                    Case 0
                        friction(frictionModels.frictionAbsolute) += 1
                    Case 3
                        friction(frictionModels.frictionHW) += 1
                End Select
            Next

            ' The warning appears only when both kinds are present, and the export then carries
            ' on.
            If (friction(frictionModels.frictionAbsolute) <> 0) And (friction(frictionModels.frictionHW) <> 0) Then
                Dim sb As New System.Text.StringBuilder()
                sb.Append("Warning - ").Append(friction(frictionModels.frictionAbsolute)).Append(" pipes with Absolute roughness and ").Append(friction(frictionModels.frictionHW)).AppendLine(" pipes with Hazen-Williams roughness. Continuing export...")
                ShowMessage(sb, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing)
            End If
            ' The larger count picks the head-loss formula, and a tie, including no counted pipes
            ' at all, falls back to D-W. For example, 5 absolute against 7 Hazen-Williams gives
            ' H-W.
            If friction(frictionModels.frictionAbsolute) > friction(frictionModels.frictionHW) Then
                headLoss = "D-W"
            ElseIf friction(frictionModels.frictionHW) > friction(frictionModels.frictionAbsolute) Then
                headLoss = "H-W"
            Else
                headLoss = "D-W"
            End If

            ' Each pipe must have both end junctions set. A missing end throws, which aborts the
            ' whole export through the handler at the bottom.
            For i = 1 To PipeObj.Length - 1
                Pipe = PipeObj(i)
                If Not Pipe Is Nothing Then
                    If Pipe.DownstreamJctIndex = 0 Then
                        Throw New Exception("Export Error  - Pipe " & Pipe.Number & " is not connected to a downstream junction.")
                    ElseIf Pipe.UpstreamJctIndex = 0 Then
                        Throw New Exception("Export Error  - Pipe " & Pipe.Number & " is not connected to an upstream junction.")
                    Else
                        ' Junction connector pipes get a fixed length of 1; other pipes have their
                        ' total length converted to feet and rounded to 4 places.
                        pipeLength = If(Pipe.isJctConnector, 1, Math.Round(Pipe.LengthTotal * Convert_To_Feet(Pipe.LengthUnits), 4))
                        ' Diameter is converted to feet and then multiplied by 12 to give inches.
                        ' For example, 0.5 ft becomes 6.
                        pipeID = Math.Round(Pipe.ID * Convert_To_Feet(Pipe.IDUnits) * 12, 4)
                        If Pipe.RoughnessType = 0 Then
                            ' Absolute roughness is converted to feet and multiplied by 1000.
                            ' Every other roughness type, including the Hazen-Williams
                            ' coefficient, is passed on unchanged.
                            pipeRoughness = Math.Round(Pipe.Roughness * Convert_To_Feet(Pipe.RoughnessUnits) * 1000, 4)
                        Else
                            pipeRoughness = Pipe.Roughness
                        End If
                        pipeLoss = Pipe.Losses
                        ' A pipe is written only when neither end junction is already named as a
                        ' bookend on the matching side.
                        If Not (JctObj(Pipe.DownstreamJctIndex).Name = "Bookend(downstream)") And Not (JctObj(Pipe.UpstreamJctIndex).Name = "Bookend(upstream)") Then
                            EPA_Info.AddPipe(Pipe.Number, JctObj(Pipe.UpstreamJctIndex).Number, JctObj(Pipe.DownstreamJctIndex).Number, pipeLength, pipeID, pipeRoughness, pipeLoss, EPA_PipeStatus.OPEN, False, False, "", "", "", "")
                            ' Only vertices 2 through NumVerticies-1 are written, so a pipe with
                            ' two or fewer vertices gets no vertex lines.
                            If Pipe.NumVerticies > 2 Then
                                For VertexCount = 2 To Pipe.NumVerticies - 1
                                    EPA_Info.AddVertex(Pipe.Number, Pipe.Xwksp(VertexCount) - xMax / 2, -Pipe.Ywksp(VertexCount) + yMax / 2)
                                Next
                            End If
                        End If
                    End If
                End If
            Next

            '----Write Junction Section----
            For i = 1 To JctObj.Length - 1
                Junction = JctObj(i)
                If Junction Is Nothing Then Continue For
                ' Junction types in the ranges 2–4, 8–10, 12–14, 17–19 and 21 and above take this
                ' branch; all other types fall through to the plain-junction branch further down.
                If ((Junction.JctType >= 2) And (Junction.JctType <= 4)) Or ((Junction.JctType >= 8) And (Junction.JctType <= 10)) Or ((Junction.JctType >= 12) And (Junction.JctType <= 14)) Or ((Junction.JctType >= 17) And (Junction.JctType <= 19)) Or (Junction.JctType >= 21) Then
                    ' These types are still written as a junction with zero elevation and demand,
                    ' so the pipes attached to them keep a node to connect to.
                    If (Junction.JctType = JunctionTypeEnum.VENTURI) Or (Junction.JctType = JunctionTypeEnum.SCREEN_LOSS) Or (Junction.JctType = JunctionTypeEnum.JET_PUMP) Or (Junction.JctType = JunctionTypeEnum.VOLUME_BALANCE) Or (Junction.JctType = JunctionTypeEnum.AIR_VALVE) Or (Junction.JctType = JunctionTypeEnum.THREE_WAY_VALVE) Or (Junction.JctType = JunctionTypeEnum.WEIR) Then
                        ShowMsg("Export Error  - " & Junction.Name & " is not supported by EPANET, will be exported as a standard junction." & vbCrLf)
                        EPA_Info.AddJct(Junction.Name, Junction.Number, 0, 0, 0, "")
                    End If
                    ' The orientation test compares the junction centre with the vertex at index
                    ' NumVerticies-1 of its upstream pipe. A shared X sets inverseID, and
                    ' inverseID is what the bookend helpers receive as their isVertical argument.
                    If (Junction.JctType = JunctionTypeEnum.VALVE) Or (Junction.JctType = JunctionTypeEnum.CONTROL_VALVE) Or (Junction.JctType = JunctionTypeEnum.CHECK_VALVE) Or (Junction.JctType = JunctionTypeEnum.PUMP) Or (Junction.JctType = JunctionTypeEnum.RELIEF_VALVE) Then
                        If Junction.GetUpstreamPipeIndex(False) > 0 AndAlso Junction.CenterY - PipeObj(Junction.GetUpstreamPipeIndex(False)).Ywksp(PipeObj(Junction.GetUpstreamPipeIndex(False)).NumVerticies - 1) = 0 Then
                            isVertical = True
                            inverseID = False
                        ElseIf Junction.GetUpstreamPipeIndex(False) > 0 AndAlso Junction.CenterX - PipeObj(Junction.GetUpstreamPipeIndex(False)).Xwksp(PipeObj(Junction.GetUpstreamPipeIndex(False)).NumVerticies - 1) = 0 Then
                            isVertical = False
                            inverseID = True
                        Else
                            isVertical = False
                            inverseID = False
                        End If
                    End If
                    ' The known flow becomes the junction's demand, and the elevation is converted
                    ' to feet and rounded to 2 places.
                    If Junction.JctType = JunctionTypeEnum.FLOW_KNOWN Then
                        EPA_Info.AddJct(Junction.Name, Junction.Number, Math.Round(Junction.Elevation * Convert_To_Feet(Junction.ElevationUnits), 2), Junction.JFlowKnown.Flow, 0, "")
                    End If
                    ' The known pressure is passed as the reservoir value without any unit
                    ' conversion.
                    If Junction.JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                        EPA_Info.AddReservoir(Junction.Number, Junction.JPresKnown.Pressure, 0)
                    End If
                    ' For pumps the order is: upstream bookend, then the pump link, then the
                    ' downstream bookend.
                    If Junction.JctType = JunctionTypeEnum.PUMP Then
                        AddUpstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                        If Junction.JPump.PumpType = 0 Then
                            ' A CurrentConfig of 0 is treated as having no pump curve, and that
                            ' case is handled in the Else branch below.
                            If Junction.JPump.CurrentConfig <> 0 Then
                                curveIndex = Junction.JPump.CurrentConfig
                                curveName = Junction.JPump.PumpConfig(curveIndex).RawDataFileName

                                ' iPumpCurveNumber is shared with the tank volume curves further
                                ' down, so curve numbers stay unique across both kinds. A "None"
                                ' curve leaves the counter unchanged, and the pump is written with
                                ' an empty curve ID.
                                If Not (curveName = "None") Then
                                    iPumpCurveNumber += 1
                                    EPA_Info.AddPumpCurveExport(ComponentData.RawDataManager.GetDataSetIndex(curveName), iPumpCurveNumber)
                                End If

                                ' When the downstream neighbour is already a bookend, the pump
                                ' keeps its own number and links the existing neighbours.
                                ' Otherwise it links the two new bookends: starting from a counter
                                ' of 80, the upstream bookend takes 80 and the counter moves to
                                ' 81, the pump links 80 to 81, and the downstream bookend added
                                ' afterwards takes 81.
                                If JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then
                                    EPA_Info.AddPump(Junction.Number, JctObj(PipeObj(Junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Number, If(curveName = "None", "", CStr(iPumpCurveNumber)), "", "", "")
                                Else
                                    EPA_Info.AddPump(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, If(curveName = "None", "", CStr(iPumpCurveNumber)), "", "", "")
                                    nextOptionPipeNumber += 1
                                End If

                            Else
                                ShowMessage("Caution: No pump curve given for pump " & Junction.Number & "... Continuing export.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                EPA_Info.AddPump(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, "", "", "", "")
                                nextOptionPipeNumber += 1
                            End If
                        Else
                            ' A nonzero PumpType is reported and written as a plain junction, but
                            ' bookends are still added on both sides.
                            ShowMsg("Export Error  - Fixed pump models are not supported by EPANET")
                            EPA_Info.AddJct(Junction.Name, Junction.Number, 0, 0, 0, "")
                        End If

                        AddDownstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                    ElseIf Junction.JctType = JunctionTypeEnum.VALVE Then
                        AddUpstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                        ' The valve diameter is taken from the upstream pipe and given in inches,
                        ' rounded to 4 places. The other valve kinds below round to 2 places.
                        pipeID = Math.Round(PipeObj(Junction.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(Junction.GetUpstreamPipeIndex(False)).IDUnits) * 12, 4)
                        ' The user loss value becomes the TCV setting.
                        pipeLoss = Junction.JValve.LossValueUser

                        If JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then
                            EPA_Info.AddValve(Junction.Number, JctObj(PipeObj(Junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Number, pipeID, pipeLoss, EPA_ValveTypes.TCV, "", "", "")
                        Else
                            EPA_Info.AddValve(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, pipeID, pipeLoss, EPA_ValveTypes.TCV, "", "", "")
                            nextOptionPipeNumber += 1
                        End If

                        AddDownstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                    ElseIf Junction.JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        ' ValveType maps 0, 1 and 2 to PRV, PSV and FCV. Type 3 is written as a
                        ' junction, and Continue For skips its bookends and valve link.
                        Select Case Junction.JControlValve.ValveType
                            Case 0
                                tempValve = EPA_ValveTypes.PRV
                            Case 1
                                tempValve = EPA_ValveTypes.PSV
                            Case 2
                                tempValve = EPA_ValveTypes.FCV
                            Case 3
                                ShowMsg("Export Error  - Constant Pressure Drop Valve is not supported by EPANET")
                                EPA_Info.AddJct(Junction.Name, Junction.Number, 0, 0, 0, "")
                                Continue For
                        End Select

                        AddUpstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                        pipeID = Math.Round(PipeObj(Junction.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(Junction.GetUpstreamPipeIndex(False)).IDUnits) * 12, 2)
                        ' ControlValue becomes the valve setting as it is, with no unit
                        ' conversion.
                        pipeLoss = Junction.JControlValve.ControlValue

                        If JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then
                            EPA_Info.AddValve(Junction.Number, JctObj(PipeObj(Junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Number, pipeID, pipeLoss, tempValve, "", "", "")
                        Else
                            EPA_Info.AddValve(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, pipeID, pipeLoss, tempValve, "", "", "")
                            nextOptionPipeNumber += 1
                        End If

                        AddDownstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                    ElseIf Junction.JctType = JunctionTypeEnum.CHECK_VALVE Then
                        ' A check valve is written as a pipe of length 1 with CV status. It copies
                        ' diameter and roughness from its upstream pipe and always takes a new
                        ' option pipe number, in both branches.
                        AddUpstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                        Dim UpP As Pipe_Cls = PipeObj(Junction.GetUpstreamPipeIndex(False))
                        pipeID = Math.Round(UpP.ID * Convert_To_Feet(UpP.IDUnits) * 12, 2)
                        ' As for plain pipes above, only absolute roughness carries length units.
                        If UpP.RoughnessType = 0 Then
                            pipeRoughness = Math.Round(UpP.Roughness * Convert_To_Feet(UpP.RoughnessUnits) * 1000, 4)
                        Else
                            pipeRoughness = UpP.Roughness
                        End If
                        pipeLoss = Junction.JCheckValve.LossValueUser

                        If JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then
                            EPA_Info.AddPipe(nextOptionPipeNumber, JctObj(PipeObj(Junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Number, 1, pipeID, pipeRoughness, pipeLoss, EPA_PipeStatus.CV, False, False, "", "", "", "")
                        Else
                            EPA_Info.AddPipe(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, 1, pipeID, pipeRoughness, pipeLoss, EPA_PipeStatus.CV, False, False, "", "", "", "")
                        End If
                        nextOptionPipeNumber += 1

                        AddDownstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                    ElseIf Junction.JctType = JunctionTypeEnum.RELIEF_VALVE Then
                        AddUpstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                        pipeID = Math.Round(PipeObj(Junction.GetUpstreamPipeIndex(False)).ID * Convert_To_Feet(PipeObj(Junction.GetUpstreamPipeIndex(False)).IDUnits) * 12, 2)
                        ' Crack pressure becomes the PRV setting as it is. Unlike the other
                        ' valves, this test first checks that a downstream pipe exists.
                        pipeLoss = Junction.JReliefValve.CrackPressure

                        If Junction.GetDownstreamPipeIndex > 0 AndAlso JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)" Then
                            EPA_Info.AddValve(Junction.Number, JctObj(PipeObj(Junction.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Number, JctObj(PipeObj(Junction.GetDownstreamPipeIndex).DownstreamJctIndex).Number, pipeID, pipeLoss, EPA_ValveTypes.PRV, "", "", "")
                        Else
                            EPA_Info.AddValve(nextOptionPipeNumber, nextOpenJctNumber - 1, nextOpenJctNumber, pipeID, pipeLoss, EPA_ValveTypes.PRV, "", "", "")
                            nextOptionPipeNumber += 1
                        End If
                        AddDownstreamBookend(Junction, inverseID, nextOpenJctNumber, EPA_Info, xMax, yMax)

                    End If
                ElseIf (Not Junction Is Nothing) Then
                    ' Plain junctions get a demand equal to the branch boundary flow when branch
                    ' data exists, and 0 otherwise.
                    If Junction.JBranch Is Nothing Then
                        EPA_Info.AddJct(Junction.Name, Junction.Number, Math.Round(Junction.Elevation * Convert_To_Feet(Junction.ElevationUnits), 2), 0, 0, "")
                    Else
                        EPA_Info.AddJct(Junction.Name, Junction.Number, Math.Round(Junction.Elevation * Convert_To_Feet(Junction.ElevationUnits), 2), Junction.JBranch.BoundaryFlow, 0, "")
                    End If
                End If
            Next

            '---Write Tank Section---
            Dim tankPressure, xTank, yTank, zTank, tankVolumeCapacity As Double
            ' A first pass writes tanks of type 0 as reservoirs. Their surface pressure is
            ' converted to ft H2O std. and rounded to 2 places.
            For i = 1 To JctObj.Length - 1
                Junction = JctObj(i)
                If Not Junction Is Nothing AndAlso Not Junction.JTank Is Nothing Then
                    If Junction.JTank.TankType = 0 Then
                        tankPressure = Math.Round(ConvertPressure(Junction.JTank.SurfacePressure, Junction.JTank.SurfacePressureUnits, "ft. H2O std.", -1), 2)
                        EPA_Info.AddReservoir(Junction.Number, tankPressure, 0)
                    End If
                End If
            Next

            ' A second pass writes every other tank type as an EPANET tank, so all reservoirs are
            ' added before any tank.
            For i = 1 To JctObj.Length - 1
                Junction = JctObj(i)
                If Not Junction Is Nothing AndAlso Not Junction.JTank Is Nothing Then
                    If Junction.JTank.TankType <> 0 Then
                        ' With volume data enabled, a volume curve is added under the next number
                        ' from the shared curve counter, and the tank refers to it. Otherwise the
                        ' tank is written using its bottom elevation and no curve.
                        If Junction.JTank.UseTankVolumeData = 1 Then
                            dataSet = Junction.JTank.TankVolumeData
                            iPumpCurveNumber += 1
                            EPA_Info.AddVolCurveExport(dataSet, iPumpCurveNumber)
                            tankVolumeCapacity = Math.Round(Junction.JTank.LastElevation, 2)
                            xTank = 0
                            yTank = 0
                            zTank = 0
                            EPA_Info.AddTank(Junction.Number, tankVolumeCapacity, xTank, 0, yTank, zTank, 0, iPumpCurveNumber)
                        Else
                            tankVolumeCapacity = Math.Round(Junction.JTank.LastElevation, 2)
                            xTank = 0
                            yTank = 0
                            zTank = 0
                            EPA_Info.AddTank(Junction.Number, Junction.JTank.TankElevationBottom, xTank, 0, yTank, zTank, 0, "")
                        End If
                    End If
                End If
            Next

            '----Write Coordinates Section-----
            For i = 1 To JctObj.Length - 1
                Junction = JctObj(i)
                If Junction IsNot Nothing Then
                    EPA_Info.AddCoord(Junction.Number, Junction.CenterX - xMax / 2, -Junction.CenterY + yMax / 2, "")
                End If
            Next
            '----Write Emitters Section----
            For i = 1 To JctObj.Length - 1
                Junction = JctObj(i)
                If Junction Is Nothing OrElse Junction.JctType = JunctionTypeEnum.ORIFICE Then
                    Continue For
                ElseIf Junction.JctType = JunctionTypeEnum.SPRAY Then
                    If Junction.JSpray.LossType = 0 Then
                        Dim emitterFlow = Junction.JSpray.LossValue
                        EPA_Info.AddEmitter(Junction.Number, emitterFlow)
                    ElseIf Junction.JSpray.LossType = 1 Then
                        Dim emitterFlow As Double
                        If Junction.JSpray.PressureUnits = "psid" Then
                            emitterFlow = Junction.JSpray.LossValue
                        Else
                            emitterFlow = Junction.JSpray.LossValue
                        End If
                        EPA_Info.AddEmitter(Junction.Number, emitterFlow)
                    Else
                        ' Any other spray loss type is reported, and a zero-valued junction is
                        ' added for it.
                        ShowMsg("Export Error  - Variable pressure emitters are not supported by EPANET")
                        EPA_Info.AddJct(Junction.Name, Junction.Number, 0, 0, 0, "")
                    End If
                End If

            Next

            'Set export options
            EPA_Info.SetTimeInfo("0", "1:00", "0:05", "1:00", "0:00", "1:00", "0:00", "12 am", "None")  'Report Time step defaults to hydraulic time step; report time only matters when creating new model
            ' GPM selects US units, which is why lengths are in feet, absolute roughness in
            ' millifeet and diameters in inches above.
            EPA_Info.SetOptions("GPM", headLoss, 1, 1, 40, 0.001, 2, 10, 0, "Continue 10", 1, 1, 0.5, "None mg/L", 1, 0.01)

            ' Output is written only here, in one call, after every section has been gathered.
            EPA_Info.PrintExportFile(file)

            ' An empty Errortext picks the success message; otherwise its accumulated text is
            ' shown.
            If String.IsNullOrEmpty(Errortext) Then
                ShowMessage("The export was successful.",
                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            Else
                ShowMessage("There were errors during the export: " & Environment.NewLine & Environment.NewLine & Errortext,
                 MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            End If

        Catch ex As Exception
            ' After the error is shown, a trailing error line is printed to the still-open file;
            ' the caller then closes it.
            ShowMessage(ex, Me, "")
            Print(file, vbCrLf & "EPANET Export encountered an error.")
        End Try

    End Sub

    ''' <summary>
    ''' Adds an upstream bookend only when the junction has no upstream pipe, or when that pipe's
    ''' upstream junction is not already an upstream bookend. The new node takes the junction's
    ''' elevation in feet, with zero demand, and is placed 32 units from the junction centre: above
    ''' it when isVertical is set, to its left otherwise. After adding it, the method advances the
    ''' shared counter and calls CorrectDownstreamNode on the upstream pipe when one exists.
    ''' </summary>
    Friend Sub AddUpstreamBookend(ByVal JUNCTION As JunctionCommon, ByVal isVertical As Boolean, ByRef nextBookendNumber As Integer, ByVal export As EPANetFile.EPA_Info, ByVal Xmax As Double, ByVal Ymax As Double)

        If (JUNCTION.GetUpstreamPipeIndex(False) = 0) OrElse Not (JctObj(PipeObj(JUNCTION.GetUpstreamPipeIndex(False)).UpstreamJctIndex).Name = "Bookend(upstream)") Then
            export.AddJct("Bookend(upstream)", nextBookendNumber, Math.Round(JUNCTION.Elevation * Convert_To_Feet(JUNCTION.ElevationUnits), 2), 0, 0, "")
            nextBookendNumber = nextBookendNumber + 1
            If isVertical Then
                ' The junction's Y is moved by 32 before the Y flip is applied, so the offset
                ' keeps the same sense as the workspace layout.
                export.AddCoord(nextBookendNumber - 1, JUNCTION.CenterX - Xmax / 2, -1 * (JUNCTION.CenterY - 32) + Ymax / 2, "")
            Else
                export.AddCoord(nextBookendNumber - 1, JUNCTION.CenterX - 32 - Xmax / 2, -1 * JUNCTION.CenterY + Ymax / 2, "")
            End If
            If JUNCTION.GetUpstreamPipeIndex(False) > 0 Then
                export.CorrectDownstreamNode(JUNCTION.GetUpstreamPipeIndex(False))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors AddUpstreamBookend for the downstream side, placing the node 32 units below the
    ''' junction or to its right. It calls CorrectUpstreamNode on the downstream pipe when one
    ''' exists, and advances the same shared counter.
    ''' </summary>
    Friend Sub AddDownstreamBookend(ByVal JUNCTION As JunctionCommon, ByVal isVertical As Boolean, ByRef nextBookendNumber As Integer, ByVal export As EPANetFile.EPA_Info, ByVal Xmax As Double, ByVal Ymax As Double)

        If (JUNCTION.GetDownstreamPipeIndex = 0) OrElse Not (JctObj(PipeObj(JUNCTION.GetDownstreamPipeIndex).DownstreamJctIndex).Name = "Bookend(downstream)") Then
            export.AddJct("Bookend(downstream)", nextBookendNumber, Math.Round(JUNCTION.Elevation * Convert_To_Feet(JUNCTION.ElevationUnits), 2), 0, 0, "")
            nextBookendNumber = nextBookendNumber + 1
            If isVertical Then
                export.AddCoord(nextBookendNumber - 1, JUNCTION.CenterX - Xmax / 2, -1 * (JUNCTION.CenterY + 32) + Ymax / 2, "")
            Else
                export.AddCoord(nextBookendNumber - 1, JUNCTION.CenterX + 32 - Xmax / 2, -1 * JUNCTION.CenterY + Ymax / 2, "")
            End If
            If JUNCTION.GetDownstreamPipeIndex > 0 Then
                export.CorrectUpstreamNode(JUNCTION.GetDownstreamPipeIndex)
            End If
        End If

    End Sub

End Class
