Partial Friend Class Pipe_Form

    ''' <summary>
    ''' Text of an entry of the insulation count list (CMB_NumInsulations). The values are the
    ''' layouts that CMB_NumInsulations_SelectedIndexChanged and SetVisibleHTGridRows use: 0 to 3
    ''' external layers, 4 to 6 internal layers, and 7 to 9 internal layers followed by external
    ''' ones.
    ''' </summary>
    Private Function GetNumInsulationsText(ByVal N As Integer) As String
        Select Case N
            Case 0 : Return "None"
            Case 1 : Return "1 External"
            Case 2 : Return "2 External"
            Case 3 : Return "3 External"
            Case 4 : Return "1 Internal"
            Case 5 : Return "2 Internal"
            Case 6 : Return "3 Internal"
            Case 7 : Return "1 Internal, 1 External"
            Case 8 : Return "2 Internal, 1 External"
            Case 9 : Return "1 Internal, 2 External"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Shows the pipe's insulation layer (heat transfer resistance 3) in the insulation frame; the
    ''' reverse of TransferInsulationData. Type, source and name are chosen in that order, each
    ''' list being built from the one before.
    ''' </summary>
    Private Sub LoadInsulationData(ByRef LocalPipeObj As Pipe_Cls)
        Dim I As Integer

        If EXE_Mode Then On Error Resume Next

        With CMB_InsulationType
            .BindStart()
            For I = pipeInsulationType.pipeInsulationNone To pipeInsulationType.pipeInsulationInternal
                .RENVEVIAListAdd(GetInsulationTypeText(I), I)
            Next I
            .BindEnd()
        End With

        With LocalPipeObj.HTResistance(3)
            If .Applied = False Then
                CMB_InsulationType.RENVEVIAListSetSelectedItem(pipeInsulationType.pipeInsulationNone, True)
                Exit Sub
            End If
            If .InternalResistanceFlag Then
                CMB_InsulationType.RENVEVIAListSetSelectedItem(pipeInsulationType.pipeInsulationInternal, True)
            Else
                CMB_InsulationType.RENVEVIAListSetSelectedItem(pipeInsulationType.pipeInsulationExternal, True)
            End If

            SetupInsulationDataSources()
            CommonControls.Change_ComboBox_ListIndex(CMB_InsulationDataSource, KSourceText(.ConductivitySourceType), False, False, False)
            SetupInsulationDataNames()
            If Not String.IsNullOrEmpty(.ConductivitySourceName) Then CommonControls.Change_ComboBox_ListIndex(CMB_InsulationDataName, .ConductivitySourceName, False, False, False)

            If CommonControls.Change_ComboBox_ListIndex(CMB_InsulationThicknessUnits, LocalPipeObj.ThicknessUnits, False, False, False) And .Thickness > 0 Then
                TXT_InsulationThickness.Text = ToSTR(.Thickness)
            Else
                TXT_InsulationThickness.Text = ""
            End If
        End With

    End Sub

    ''' <summary>
    ''' Stores the insulation rows of the heat transfer grid (rows 4 to 6, resistances 3 to 5) in
    ''' FormPipeObj, so they are kept while a model without those rows is selected.
    ''' </summary>
    Private Sub TransferInsulationDataFromHTGrid()
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        With FormPipeObj
            For i = 3 To 5
                StoreHTGridLayer(FormPipeObj, i)
                .HTResistance(i).InternalResistanceFlag = CBool(GRD_HeatTransfer.get_RowData(i + 1))
            Next i
            .ConductivityUnits = GRD_HeatTransfer.get_TextMatrix(1, 3)
            .ThicknessUnits = GRD_HeatTransfer.get_TextMatrix(1, 4)
        End With

    End Sub

    ''' <summary>
    ''' Shows FormPipeObj's insulation layers (resistances 3 to 5) in the grid rows 4 to 6 and
    ''' picks the matching insulation count. Coming from a model without those rows, the layer in
    ''' the insulation frame is stored in FormPipeObj first.
    ''' </summary>
    Private Sub TransferInsulationDataToHTGrid()
        Dim i As Integer

        If EXE_Mode Then On Error Resume Next

        If LastHTModelType <> HT.Convection And LastHTModelType <> HT.Convection_HeatFlux And LastHTModelType <> HT.Convection_HeatTrace And LastHTModelType <> HT.BuriedPipe Then
            TransferFrameInsulation(FormPipeObj)
        End If

        With FormPipeObj
            If UnitsExist(.ConductivityUnits) Then GRD_HeatTransfer.set_TextMatrix(1, 3, .ConductivityUnits)
            If UnitsExist(.ThicknessUnits) Then GRD_HeatTransfer.set_TextMatrix(1, 4, .ThicknessUnits)
            For i = 3 To 5
                GRD_HeatTransfer.set_RowData(i + 1, .HTResistance(i).InternalResistanceFlag)
                If .HTResistance(i).Applied Then
                    GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, 1) = CellCheckedSettings.flexChecked
                Else
                    GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, 1) = CellCheckedSettings.flexUnchecked
                End If
                GRD_HeatTransfer.set_TextMatrix(i + 1, 2, KSourceText(.HTResistance(i).ConductivitySourceType))
                If .HTResistance(i).ConductivitySourceType = kSourceEnum.kSourceUserSpecified Then
                    GRD_HeatTransfer.set_TextMatrix(i + 1, 3, If(.HTResistance(i).Conductivity > 0, ToSTR(.HTResistance(i).Conductivity), cEmptyString))
                Else
                    GRD_HeatTransfer.set_TextMatrix(i + 1, 3, .HTResistance(i).ConductivitySourceName)
                End If
                GRD_HeatTransfer.set_TextMatrix(i + 1, 4, If(.HTResistance(i).Thickness > 0, ToSTR(.HTResistance(i).Thickness), cEmptyString))
            Next i
        End With

        SetVisibleHTGridRows()

    End Sub

    ''' <summary>
    ''' Stores one conducting layer of the heat transfer grid (resistance i, grid row i + 1) in the
    ''' pipe: applied check, conductivity source with its value or name, and thickness. A library
    ''' source leaves -1 as conductivity, as TransferInsulationData does.
    ''' </summary>
    Private Sub StoreHTGridLayer(ByRef LocalPipeObj As Pipe_Cls, ByVal i As Integer)
        With LocalPipeObj.HTResistance(i)
            .Applied = (GRD_HeatTransfer.Cell(CellPropertySettings.flexcpChecked, i + 1, 1) = CellCheckedSettings.flexChecked)
            .ConductivitySourceType = KSourceIndex(GRD_HeatTransfer.get_TextMatrix(i + 1, 2))
            If .ConductivitySourceType = kSourceEnum.kSourceUserSpecified Then
                .Conductivity = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 3), False, False)
            Else
                .ConductivitySourceName = GRD_HeatTransfer.get_TextMatrix(i + 1, 3)
                .Conductivity = -1 'Placeholder...program will determine value in FMS
            End If
            .Thickness = CSingle(GRD_HeatTransfer.get_TextMatrix(i + 1, 4), False, False)
        End With
    End Sub

End Class
