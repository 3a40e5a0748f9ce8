' Builds the tank-specific rows of a property grid. It first rewrites the elevation rows already
' in the grid, then appends header sections and label/value rows for the tank model, fluid state,
' geometry, balances, loss coefficients, transient data and cost. The Optional section is filled
' by passing the grid to Parent.FillEditGridJctCommon. Which rows appear depends on XTSEnabled,
' the number returned by GetAppNumber, TankType and whether each value's unit field exists. Rows
' are appended in call order, so moving a block moves its rows in the grid.
Option Strict Off
Option Explicit On

Partial Friend Class Tank

    ''' <summary>
    ''' No return value is ever assigned, so the function yields Nothing and callers rely only on
    ''' the changes made to GEGrid. Each added row passes a distinct number after the 0 argument,
    ''' except that 135 is shared by Heat Units and Initial Conditions, and 119 by both tank area
    ''' rows.
    ''' </summary>
    Public Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon)
        ' Only in EXE_Mode does a failing grid call skip to the next statement, which can leave a
        ' partly filled grid; in other modes the error propagates to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim i As Integer
        ' Both flags receive the return values of the grid helpers but are never read afterwards.
        Dim NewGroup As Boolean, bNewGroup As Boolean
        ' The placeholder "Unspecified" is shown for a missing fluid name and for any value whose
        ' units are absent.
        Dim UnitsString As String

        'THIS SUB SETS THE ADAPTIVE GRID CONTROL REF TO DISPLAY TANK INFO
        UnitsString = "Unspecified"

        With GEGrid
            ' The loop walks from the last row upward so that RemoveItem(i) only shifts rows
            ' already visited. Walking downward would skip the row after each removal. For
            ' example, if row 4 reads "Inlet Elevation" and row 5 reads "Outlet Elevation", row 5
            ' is removed and row 4 is relabelled, leaving a single "Elevation" row.
            For i = .Rows - 1 To 0 Step -1
                ' Cell(0, i, 3) reads the text in column 3 of row i, the same cell that
                ' TextMatrix(i, 3) writes.
                If .Cell(0, i, 3) = "Inlet Elevation" Then
                    .TextMatrix(i, 3) = "Elevation"
                ElseIf .Cell(0, i, 3) = "Outlet Elevation" Then
                    .RemoveItem(i)
                End If
            Next i
        End With

        bNewGroup = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Tank Model", 0, 0, False, False)
        ' Reservoir type is listed only when XTS is enabled or the application number is 9.
        If XTSEnabled Or GetAppNumber("") = 9 Then
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Reservoir Type", GetTankTypeText(TankType), 0, 114, "", False, "")
            ' The known-parameters row is skipped for plain kTank reservoirs. A
            ' KnownParametersInitially value outside the three cases adds no row.
            If TankType <> TankModelType.kTank Then
                Select Case KnownParametersInitially
                    Case TankKnownParameters.kLiquidLevelAndSurfacePressure
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Known Parameters Initially", "Liquid Level and Surface Pressure", 0, 116, "", False, "")
                    Case TankKnownParameters.kSurfacePressureToBeCalculated
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Known Parameters Initially", "Liquid Level Known, Surface Pressure To Be Calculated", 0, 116, "", False, "")
                    Case TankKnownParameters.kLiquidLevelToBeCalculated
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Known Parameters Initially", "Surface Pressure Known, Liquid Level To Be Calculated", 0, 116, "", False, "")
                End Select
            End If
        End If

        ' A non-empty fluid name is trimmed before display.
        If Not EmptyString(FluidName) Then
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Fluid", FluidName.Trim, 0, 110, "", False, "")
        Else
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Fluid", UnitsString, 0, 110, "", False, "")
        End If
        If UnitsExist(SurfacePressureUnits) Then
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Pressure", ToSTR(SurfacePressure) & " " & GetCustomDisplayUnit(6, SurfacePressureUnits), 0, 103, "", False, "")
        Else
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Pressure", UnitsString, 0, 103, "", False, "")
        End If

        ' Units code 7 formats temperature. When units are missing, the row appears only if heat
        ' transfer is modelled; otherwise no temperature row is added at all.
        If UnitsExist(TemperatureUnits) Then
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Temperature", ToSTR(Temperature) & " " & GetCustomDisplayUnit(7, TemperatureUnits), 0, 105, "", False, "")
        Else
            If IsHeatTransferModeled() Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Temperature", UnitsString, 0, 105, "", False, "")
            End If
        End If

        ' AndAlso binds tighter than OrElse, so this reads as app 20, or app 6 with XTS. App 20
        ' therefore enters even when XTS is off.
        If GetAppNumber("") = 20 OrElse GetAppNumber("") = 6 AndAlso XTSEnabled Then
            If TankType = TankModelType.kTankFinite Then
                If UnitsExist(InitialTankVolume_Units) Then
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Volume", ToSTR(InitialTankVolume) & " " & GetCustomDisplayUnit(2, InitialTankVolume_Units), 0, 132, "", False, "")
                Else
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Volume", UnitsString, 0, 132, "", False, "")
                End If

                ' A thermodynamics value outside the three listed cases produces no Thermodynamics
                ' row.
                Select Case Me.FiniteTankThermodynamics
                    Case FiniteTankThermodynamicType.Adiabatic
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Thermodynamics", "Adiabatic", 0, 133, "", False, "")
                    Case FiniteTankThermodynamicType.Isothermal
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Thermodynamics", "Isothermal", 0, 133, "", False, "")
                    Case FiniteTankThermodynamicType.KnownHeatAndVolume
                        NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Thermodynamics", "Known Heat and Volume", 0, 133, "", False, "")
                End Select
                If UnitsExist(FiniteTankHeat_Units) Then
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Units", GetCustomDisplayUnit(25, FiniteTankHeat_Units), 0, 135, "", False, "")
                Else
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Heat Units", UnitsString, 0, 135, "", False, "")
                End If
                ' Initial Conditions shows "Known" when KnownInitialConditions is true and
                ' "Calculated" otherwise.
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Initial Conditions", If(KnownInitialConditions, "Known", "Calculated"), 0, 135, "", False, "")
            End If
        End If


        ' Both operands are evaluated because And and Or do not short-circuit. App 6 is excluded
        ' here even with XTS enabled, since its finite-tank rows were added above.
        If (XTSEnabled Or GetAppNumber("") = 9) And Not (GetAppNumber("") = 6) Then
            If UnitsExist(TankElevationBottomUnits) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Bottom Elevation", ToSTR(TankElevationBottom) & " " & GetCustomDisplayUnit(0, TankElevationBottomUnits), 0, 117, "", False, "")
            ElseIf TankType >= TankModelType.kTankPipeEnd Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Bottom Elevation", UnitsString, 0, 117, "", False, "")
            End If

            If UnitsExist(TankHeightUnits) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Height", ToSTR(TankHeight) & " " & GetCustomDisplayUnit(0, TankHeightUnits), 0, 118, "", False, "")
            ElseIf TankType >= TankModelType.kTankPipeEnd Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Height", UnitsString, 0, 118, "", False, "")
            End If

            ' When volume data is in use for a pipe-end-or-later type, the area-data row replaces
            ' the plain Tank Area row. Its text depends only on whether any data points exist.
            If UseTankVolumeData > 0 And TankType >= TankModelType.kTankPipeEnd Then
                If mvarTankVolumeData.NumDataPoints > 0 Then
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Non-Uniform Tank Area", "Apply New Tank Area Data", 0, 119, "", False, "")
                Else
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Non-Uniform Tank Area", "Tank Area Data Does Not Exist", 0, 119, "", False, "")
                End If
            Else
                If UnitsExist(TankAreaUnits) Then
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Area", ToSTR(TankArea) & " " & GetCustomDisplayUnit(1, TankAreaUnits), 0, 119, "", False, "")
                ElseIf TankType >= TankModelType.kTankPipeEnd Then
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Tank Area", UnitsString, 0, 119, "", False, "")
                End If
            End If

            If 1 And TankType = TankModelType.kTankFinite Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Polytropic Constant", ToSTR(PolytropicConstant), 0, 120, "", False, "")
            ElseIf TankType = TankModelType.kTankFinite Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Polytropic Constant", UnitsString, 0, 120, "", False, "")
            End If

            ' The Maximum Pressure row appears for any tank type once its units exist. Without
            ' units, a placeholder row is added only for finite tanks; the same rule holds for
            ' Minimum Pressure.
            If UnitsExist(PressureMaxUnits) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Maximum Pressure", ToSTR(PressureMax) & " " & GetCustomDisplayUnit(6, PressureMaxUnits), 0, 130, "", False, "")
            ElseIf TankType = TankModelType.kTankFinite Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Maximum Pressure", UnitsString, 0, 130, "", False, "")
            End If

            If UnitsExist(PressureMinUnits) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Minimum Pressure", ToSTR(PressureMin) & " " & GetCustomDisplayUnit(6, PressureMinUnits), 0, 131, "", False, "")
            ElseIf TankType = TankModelType.kTankFinite Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Minimum Pressure", UnitsString, 0, 131, "", False, "")
            End If
        End If


        'Not in XTS version 8 because it has its own thermodynamics
        If IsHeatTransferModeled() And Not (GetAppNumber("") = 6 And XTSEnabled) Then
            ' Energy balance is hidden for app 6 with XTS, and shown only when heat transfer is
            ' modelled.
            If BalanceEnergy = True Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Energy Balance", "On", 0, 106, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Energy Balance", "Off", 0, 106, "", False, "")
            End If
        End If
        If Not XTSEnabled Then
            If BalanceEnergy = True Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Concentration balance", "ON", 0, 107, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Concentration balance", "OFF", 0, 107, "", False, "")
            End If
        End If

        ' The Loss Coefficients header and its K Factor row appear together, and only when XTS is
        ' off.
        If Not XTSEnabled Then
            bNewGroup = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Loss Coefficients", 0, 0, False, False)
        End If
        If Not XTSEnabled Then
            NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "K Factor Data", "Apply New K Factor Data", 0, 108, "", False, "")
        End If
        ' The transient section appears only for plain kTank reservoirs or for finite tanks using
        ' KnownHeatAndVolume thermodynamics, and only when transient features are shown.
        If ShowTransientFeatures() And ((TankType = TankModelType.kTank) Or (FiniteTankThermodynamics = FiniteTankThermodynamicType.KnownHeatAndVolume)) Then
            bNewGroup = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)
            ' A negative stored event index marks the event as undefined. Otherwise the text is
            ' built from the EventParameter property, while the test reads the mvarEventParameter
            ' field.
            If mvarEventParameter(0) < 0 Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 128, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 128, "", False, "")
            End If
            If mvarEventParameter(1) < 0 Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 129, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 129, "", False, "")
            End If
            ' Only AbsoluteTime values 0 to 3 add a Transient Initiation row; any other value
            ' omits it.
            Select Case Me.AbsoluteTime
                Case 0
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 127, "", False, "")
                Case 1
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 127, "", False, "")
                Case 2
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 127, "", False, "")
                Case 3
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 127, "", False, "")
            End Select
            ' The data row offers new transient data if either Y series 1 or Y series 2 of that
            ' transient varies.
            If Me.mvarTransientData(0).YDataVaries(1) Or Me.mvarTransientData(0).YDataVaries(2) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 122, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 122, "", False, "")
            End If
            If Me.mvarTransientData(1).YDataVaries(1) Or Me.mvarTransientData(1).YDataVaries(2) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 123, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 123, "", False, "")
            End If
            ' Repeat Transient shows "Yes" if either transient is set to repeat.
            If Me.mvarRepeatTransient(0) Or Me.mvarRepeatTransient(1) Then
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 126, "", False, "")
            Else
                NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 126, "", False, "")
            End If
            ' Only special conditions 0 and 1 produce a row.
            Select Case TransientSpecialCondition
                Case 0
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 125, "", False, "")
                Case 1
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 125, "", False, "")
            End Select
        End If

        'Show junction parameters
        bNewGroup = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        ' The Optional header is added first so that the rows written by the parent land under it.
        ' Parent is passed both as the caller and as an argument.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)

        ' The Cost section appears only when full cost information is shown. Any optimize flag
        ' other than kInLPP is reported as "Not Included".
        If ShowFullCostInfo() Then
            bNewGroup = CommonControls.AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case Me.mvarOptimizeFlag
                Case OptimizeType.kInLPP
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 112, "", False, "")
                Case Else
                    NewGroup = CommonControls.AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 112, "", False, "")
            End Select
        End If

    End Function

End Class
