Partial Friend Class Pipe_Form

    ''' <summary>
    ''' Copies the heat transfer settings of the form into the pipe; the reverse of
    ''' LoadHeatTransferData. Without heat transfer only the insulation frame applies, as in
    ''' LoadPipeData. Convection and buried-pipe models read GRD_HeatTransfer (row = resistance
    ''' index + 1, row 1 the unit captions); the flux, rate and isothermal models read the text
    ''' boxes and the insulation frame.
    ''' </summary>
    Private Sub TransferHeatTransferData(ByRef LocalPipeObj As Pipe_Cls)
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        If Not IsHeatTransferModeled() Then
            TransferFrameInsulation(LocalPipeObj)
            Exit Sub
        End If

        With LocalPipeObj
            If Not CMB_HeatTransferModel.SelectedItem Is Nothing Then .HeatTransferModel = CMB_HeatTransferModel.RENVEVIAListSelectedValue

            Select Case .HeatTransferModel
                Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe
                    .U_Units = GRD_HeatTransfer.get_TextMatrix(1, 6)
                    .ConductivityUnits = GRD_HeatTransfer.get_TextMatrix(1, 3)
                    .ThicknessUnits = GRD_HeatTransfer.get_TextMatrix(1, 4)
                    If Not CMB_ResistanceGeometry.SelectedItem Is Nothing Then .ResistanceGeometry = CMB_ResistanceGeometry.RENVEVIAListSelectedValue

                    If Not String.IsNullOrEmpty(TXT_TAmb.Text) Then
                        .AmbientTemperature = CSingle(TXT_TAmb.Text, False, False)
                        .AmbientTemperatureUnits = CMB_TAmbUnits.Text.Trim
                    End If

                    If .HeatTransferModel = HT.Convection_HeatFlux And Not String.IsNullOrEmpty(TXT_HeatFlux.Text) Then
                        .HeatFluxWithConvection = CSingle(TXT_HeatFlux.Text, False, False)
                        .HeatFluxWithConvectionUnits = CMB_HeatFluxUnits.Text.Trim
                    End If

                    If .HeatTransferModel = HT.Convection_HeatTrace Then
                        ' The flux/turns box and its unit combo are shared, as in LoadHeatTransferData.
                        If OPT_TracingPowerTurns.Checked Then
                            .TraceType = TraceTypeEnum.PowerAndNumberTurns
                            .NumTurnsPerLen = CSingle(TXT_TracingFluxTurns.Text, False, False)
                            .NumTurnsPerLenUnits = CMB_TracingFluxTurns.Text.Trim
                            .PowerPerLen = CSingle(TXT_TracingPower.Text, False, False)
                            .PowerPerLenUnits = CMB_TracingPower.Text.Trim
                        Else
                            .TraceType = TraceTypeEnum.Flux
                            .HeatFluxWithConvection = CSingle(TXT_TracingFluxTurns.Text, False, False)
                            .HeatFluxWithConvectionUnits = CMB_TracingFluxTurns.Text.Trim
                        End If
                    End If

                    ' The shared velocity/depth box holds the burial depth (thickness of
                    ' resistance 6) for buried pipe and the ambient fluid velocity otherwise.
                    If Not String.IsNullOrEmpty(TXT_FluidVelocity_PipeDepth.Text) Then
                        If .HeatTransferModel = HT.BuriedPipe Then
                            .HTResistance(6).Thickness = CSingle(TXT_FluidVelocity_PipeDepth.Text, False, False)
                            .PipeSoilDepthUnits = CMB_FluidVelocity_PipeDepthUnits.Text.Trim
                        Else
                            .AmbientFluidVelocity = CSingle(TXT_FluidVelocity_PipeDepth.Text, False, False)
                            .AmbientFluidVelocityUnits = CMB_FluidVelocity_PipeDepthUnits.Text.Trim
                        End If
                    End If

                    ' Resistances 2 to 5: conducting layers; 3 to 5 also keep the internal flag
                    ' from the grid's RowData.
                    For i = 2 To 5
                        StoreHTGridLayer(LocalPipeObj, i)
                        If i >= 3 Then .HTResistance(i).InternalResistanceFlag = CBool(GRD_HeatTransfer.get_RowData(i + 1))
                    Next i

                    ' Resistance 1 (internal convection): a coefficient, or the correlation's model.
                    i = 1
                    .HTResistance(i).Applied = (GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, 1) = CellCheckedSettings.flexChecked)
                    .HTResistance(i).ConductivitySourceType = IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, 2))
                    If .HTResistance(i).ConductivitySourceType = kSourceEnum.kSourceUserSpecified Then
                        .HTResistance(i).ConvectionCoeff = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 6), False, False)
                    Else
                        .HTResistance(i).ConvectionCoeff = GetInternalConvectionModelIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, 6))
                    End If

                    ' Resistance 6 (ambient): buried pipe takes a user conductivity in the K column,
                    ' the convection models a coefficient or the external correlation's model.
                    i = 6
                    .HTResistance(i).Applied = (GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, 1) = CellCheckedSettings.flexChecked)
                    .HTResistance(i).ConductivitySourceType = IntConvSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, 2))
                    If .HeatTransferModel = HT.BuriedPipe Then
                        If .HTResistance(i).ConductivitySourceType = kSourceEnum.kSourceUserSpecified Then .HTResistance(i).Conductivity = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 3), False, False)
                    ElseIf .HTResistance(i).ConductivitySourceType = kSourceEnum.kSourceUserSpecified Then
                        .HTResistance(i).ConvectionCoeff = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 6), False, False)
                    Else
                        .HTResistance(i).ConvectionCoeff = GetExternalConvectionModelIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, 6))
                    End If

                    For i = 1 To 6
                        .HTResistance(i).HTAreaRatio = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 5), False, False)
                    Next i

                Case HT.HeatFlux, HT.FixedHeatRate
                    ' These models keep U in the heat flux box.
                    If Not String.IsNullOrEmpty(TXT_HeatFlux.Text) Then
                        .U = CSingle(TXT_HeatFlux.Text, False, False)
                        .U_Units = CMB_HeatFluxUnits.Text.Trim
                    End If
                    .HTAreaRatio = CSingle(TXT_HTAreaRatio.Text, False, False)
                    TransferFrameInsulation(LocalPipeObj)

                Case HT.Isothermal
                    ' Isothermal keeps the ambient temperature in the heat flux box.
                    If Not String.IsNullOrEmpty(TXT_HeatFlux.Text) Then
                        .AmbientTemperature = CSingle(TXT_HeatFlux.Text, False, False)
                        .AmbientTemperatureUnits = CMB_HeatFluxUnits.Text.Trim
                    End If
                    TransferFrameInsulation(LocalPipeObj)

                Case Else
                    TransferFrameInsulation(LocalPipeObj)
            End Select

            If OPT_Air.Checked Then
                .AmbientFluidType = EnumAirWater.iAir
            ElseIf OPT_Water.Checked Then
                .AmbientFluidType = EnumAirWater.iWater
            End If
        End With

    End Sub

    ''' <summary>
    ''' TransferInsulationData, once LoadInsulationData has filled the insulation type list; with
    ''' no type selected the pipe's insulation layer is left as it is.
    ''' </summary>
    Private Sub TransferFrameInsulation(ByRef LocalPipeObj As Pipe_Cls)
        If Not CMB_InsulationType.SelectedItem Is Nothing Then TransferInsulationData(LocalPipeObj)
    End Sub

    ''' <summary>
    ''' Marks the filling/draining tab with the transient image (1) while the pipe does not start
    ''' full of liquid.
    ''' </summary>
    Private Sub CheckFillingDrainingOnTab()
        With TAB_FillingDraining
            .Text = TAB_FillingDraining.Text.Trim           'trim before changing the imageindex since the RENVEVIA tab class will uppercase the text if the tab has an image
            If OPT_FillingDraining_GasFull.Checked Or OPT_FillingDraining_Interface.Checked Then
                .ImageIndex = 1
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

End Class
