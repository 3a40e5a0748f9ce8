' Builds a read-only summary of one pipe's settings in a C1FlexGridClassic grid, grouped under
' headers: general data, pipe model, fittings and losses, heat transfer when modelled, design
' alerts, optional inputs, cost when enabled, and notes. FillEditGrid clears the grid and then
' calls AddCheckBoxGridHeaderSection and AddCheckBoxGridRow one after another, so the order of
' calls sets the order of rows on screen. Values come from the class's own properties and fields.
' They are formatted with ToSTR or CStr plus a display unit from GetCustomDisplayUnit, or replaced
' by "Unspecified" when the matching units string fails UnitsExist. Rows that carry a drop-down
' list get their list text from GetGEPipeGridComboListText, and that text is also kept in
' class-level fields.
Option Explicit On

Partial Friend Class Pipe_Cls

#Region "Private Grid Entity Routines"

    ''' <summary>
    ''' Rebuilds the whole grid on every call, changing only its rows and column widths. The Boolean
    ''' results of the two row helpers go into CheckFlag and HeaderFlag, but nothing in the method
    ''' branches on them, so a failed row does not stop the rows that follow.
    ''' </summary>
    Friend Function FillEditGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        ' Loop index for the cost multiplier arrays, which this method reads starting at index 1.
        Dim i As Integer
        ' Holds the label text of each cost multiplier row, built inside the cost loop before the
        ' row is added.
        Dim j As String
        ' When EXE_Mode is set, a run-time error in any later statement is skipped and execution
        ' goes on with the next line. A row whose value cannot be read or formatted is then left
        ' out instead of ending the fill. When EXE_Mode is not set, errors reach the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If
        'Init variables
        Dim CheckFlag As Boolean
        ' Receives the result of each header call.
        Dim HeaderFlag As Boolean
        ' Placeholder shown for any value whose units string fails UnitsExist, and for an empty
        ' material or friction data set, so the user sees a word instead of a blank cell.
        Dim NoneText As String = "Unspecified"
        ' Ends up holding the text of the Notes row.
        Dim NotAppText As String
        ' Holds each cost multiplier value after formatting, with or without a percent sign.
        Dim OutputText As String
        ' Holds the fifth argument passed to AddCheckBoxGridRow for each cost multiplier, chosen
        ' by the multiplier's type.
        Dim n As Integer

        ' Start with a blank grid
        With GEGrid
            ' Setting Rows to zero removes every row left from an earlier fill. Each call
            ' therefore starts empty, and rows appear exactly in the order of the helper calls
            ' below.
            .Rows = 0

            'GENERAL
            'Add header and "Name" field for all cases
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "General Data", 0, 0, False, False)
            ' The Name row passes 1 and no list text, like most plain rows in this method.
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Name", mvarName, 0, 1, "", False, "")

            'Pipe Model 
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Pipe Model", 0, 0, False, False)
            ' An empty Material shows "Unspecified" in the Material row instead of a blank cell.
            If Not EmptyString(Material) Then
                ' Shows the material name exactly as stored.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Material", Material, 0, 4, "", False, "")
            Else
                ' Reached for an empty material string.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Material", NoneText, 0, 4, "", False, "")
            End If
            ' Nominal Size and Type are shown only when a material is set. With an empty Material
            ' both rows are left out, so the number of rows in this section changes with the data.
            If Not EmptyString(Material) Then CheckFlag = AddCheckBoxGridRow(GEGrid, "Nominal Size", Size, 0, 5, "", False, "")
            ' MaterialType is shown under the label "Type" only when Material is not empty.
            If Not EmptyString(Material) Then CheckFlag = AddCheckBoxGridRow(GEGrid, "Type", MaterialType, 0, 6, "", False, "")
            ' Shows the geometry as the text from Pipe_Mod.GeometryText instead of the raw enum
            ' value.
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Geometry", Pipe_Mod.GeometryText(Geometry), 0, 8, "", False, "")
            ' A value with units is shown as the ToSTR text, one space, then the unit text. For
            ' example, a LengthTotal of 100 becomes "100", a space, and whatever
            ' GetCustomDisplayUnit returns for LengthUnits. If LengthUnits fails UnitsExist, the
            ' number is not shown at all.
            If UnitsExist(LengthUnits) Then
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Length", (ToSTR(LengthTotal) & " " & GetCustomDisplayUnit(0, LengthUnits)), 0, 7, "", False, "")
            Else
                ' The length number is hidden here, even if LengthTotal holds a value.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Length", NoneText, 0, 7, "", False, "")
            End If

            'If pipe is zero-Length connector, then add table entry
            If isJctConnector Then
                ' Zero-length connector pipes still show the Length row above with its stored
                ' value.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Is Zero-Length Connector", "Yes", 0, 150, "", False, "")
            Else
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Is Zero-Length Connector", "No", 0, 150, "", False, "")
            End If

            'If material is user specified, output different values
            If Material = "(User Specified)" Or EmptyString(Material) Then
                Select Case Geometry
                    ' A cylinder shows mvarID as its inner diameter.
                    Case GeomTypeEnum.gtCYLINDER
                        If UnitsExist(IDUnits) Then
                            ' An ID value of 2 with valid IDUnits reads "2", a space, then the
                            ' unit text.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Inner Diameter", (ToSTR(mvarID) & " " & GetCustomDisplayUnit(10, IDUnits)), 0, 9, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Inner Diameter", NoneText, 0, 9, "", False, "")
                        End If
                    ' A double pipe reuses the two non-cylinder dimensions: the first as the outer
                    ' pipe ID and the second as the inner pipe OD. Each is checked against its own
                    ' units.
                    Case GeomTypeEnum.gtDOUBLE_PIPE
                        If UnitsExist(NonCylinderDimension1Units) Then
                            ' The outer pipe ID row and the inner pipe OD row below both pass 9 as
                            ' the fifth argument.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Outer Pipe ID", (ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(10, NonCylinderDimension1Units)), 0, 9, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Outer Pipe ID", NoneText, 0, 9, "", False, "")
                        End If
                        If UnitsExist(NonCylinderDimension2Units) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Inner Pipe OD", (ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(10, NonCylinderDimension2Units)), 0, 9, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Inner Pipe OD", NoneText, 0, 9, "", False, "")
                        End If
                    ' An open channel reads the same two non-cylinder dimension fields as flow
                    ' area and wetted perimeter, so what those fields mean depends entirely on
                    ' Geometry.
                    Case GeomTypeEnum.gtOPENCHANNEL
                        If UnitsExist(NonCylinderDimension1Units) Then
                            ' Flow area uses the same first argument to GetCustomDisplayUnit as
                            ' the length-type dimensions, so the area is shown with whatever unit
                            ' text that call returns.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Flow Area", (ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(10, NonCylinderDimension1Units)), 0, 57, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Flow Area", NoneText, 0, 57, "", False, "")
                        End If
                        If UnitsExist(NonCylinderDimension2Units) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Wetted Perimeter", (ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(10, NonCylinderDimension2Units)), 0, 58, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Wetted Perimeter", NoneText, 0, 58, "", False, "")
                        End If
                    ' A wound coil shows mvarID under the label "Hydraulic Diameter" and the first
                    ' non-cylinder dimension as the coil diameter. The second dimension is not
                    ' shown.
                    Case GeomTypeEnum.gtWOUNDCOIL
                        If UnitsExist(IDUnits) Then
                            ' Reads the same mvarID field as the cylinder case; only the label
                            ' differs.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Hydraulic Diameter", (ToSTR(mvarID) & " " & GetCustomDisplayUnit(10, IDUnits)), 0, 9, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Hydraulic Diameter", NoneText, 0, 9, "", False, "")
                        End If
                        If UnitsExist(NonCylinderDimension1Units) Then
                            ' The coil diameter row passes 9, the same value as the hydraulic
                            ' diameter row above.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Coil Diameter", (ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(10, NonCylinderDimension1Units)), 0, 9, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Coil Diameter", NoneText, 0, 9, "", False, "")
                        End If
                    ' A rectangular duct uses the first non-cylinder dimension as its width and
                    ' the second as its height.
                    Case GeomTypeEnum.gtRECTDUCT
                        If UnitsExist(NonCylinderDimension1Units) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Duct Width", (ToSTR(NonCylinderDimension1) & " " & GetCustomDisplayUnit(10, NonCylinderDimension1Units)), 0, 66, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Duct Width", NoneText, 0, 66, "", False, "")
                        End If
                        If UnitsExist(NonCylinderDimension2Units) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Duct Height", (ToSTR(NonCylinderDimension2) & " " & GetCustomDisplayUnit(10, NonCylinderDimension2Units)), 0, 67, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Duct Height", NoneText, 0, 67, "", False, "")
                        End If
                End Select
            End If

            'Enter the scaling factor to solve for an equivalent pipe ID to match measured pressure drop
            If ScalingFactor(diaChangeEnum.diaInput) <> 0 Then
                ' A nonzero input scaling factor is shown as a percentage, so 5 gives "5%". Zero
                ' gives "None". Any nonzero value takes the percentage form, including a negative
                ' one.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Scaling (ID Reduction)", ToSTR(ScalingFactor(diaChangeEnum.diaInput)) & "%", 0, 104, "", False, "")
            Else
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Scaling (ID Reduction)", "None", 0, 104, "", False, "")
            End If

            'Roughness
            If EmptyString(RoughnessDB) Then
                ' An empty RoughnessDB shows "Unspecified". Otherwise the text comes from the
                ' field mvarRoughnessDB.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Friction Data Set", NoneText, 0, 153, "", False, "")
            Else
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Friction Data Set", mvarRoughnessDB, 0, 153, "", False, "")
            End If
            ' The label and text of the roughness row depend on RoughnessType. The same Roughness
            ' value may be shown as an absolute roughness, a relative value, a Hazen-Williams C, a
            ' friction factor or a resistance. Every case, Case Else included, adds exactly one
            ' row, and all of them pass 11.
            Select Case RoughnessType
                ' Only the absolute and constant-resistance types check their units. The others
                ' show either the bare number or fixed text.
                Case RoughnessTypeEnum.rtABSOLUTE
                    If UnitsExist(RoughnessUnits) Then
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", (ToSTR(Roughness) & " " & GetCustomDisplayUnit(10, RoughnessUnits)), 0, 11, "", False, "")
                    Else
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", NoneText, 0, 11, "", False, "")
                    End If
                Case RoughnessTypeEnum.rtRELATIVE
                    ' Relative roughness has no unit, so the literal "(Relative)" follows the
                    ' number, for example "0.001 (Relative)".
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", ToSTR(Roughness) & " (Relative)", 0, 11, "", False, "")
                Case RoughnessTypeEnum.rtCHW
                    ' Hazen-Williams shows the bare Roughness number under its own label.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "C Hazen Williams", ToSTR(Roughness), 0, 11, "", False, "")
                Case RoughnessTypeEnum.rtFF
                    ' A direct friction factor is shown as the bare Roughness number.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Friction Factor", ToSTR(Roughness), 0, 11, "", False, "")
                Case RoughnessTypeEnum.rtFRICTIONLESS
                    ' Frictionless shows fixed text and ignores Roughness.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", "Frictionless", 0, 11, "", False, "")
                Case RoughnessTypeEnum.rtASBESTOS, RoughnessTypeEnum.rtGLASS
                    ' Asbestos and glass show the name returned by Pipe_Mod.GetRoughText instead
                    ' of a number, as does any type that falls to Case Else.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", Pipe_Mod.GetRoughText(RoughnessType), 0, 11, "", False, "")
                Case RoughnessTypeEnum.rtCONSTANT_RESISTANCE
                    If UnitsExist(RoughnessUnits) Then
                        ' The Resistance row passes a different first argument to
                        ' GetCustomDisplayUnit than absolute roughness, although both read
                        ' RoughnessUnits.
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Resistance", (ToSTR(Roughness) & " " & GetCustomDisplayUnit(18, RoughnessUnits)), 0, 11, "", False, "")
                    Else
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Resistance", NoneText, 0, 11, "", False, "")
                    End If
                Case Else
                    ' Any roughness type not listed above shows the text from
                    ' Pipe_Mod.GetRoughText under the plain "Roughness" label.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Roughness", Pipe_Mod.GetRoughText(RoughnessType), 0, 11, "", False, "")
            End Select

            'Equivalent Length is frozen - no user input is allowed.  
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Fittings & Losses", 0, 0, False, False)

            ' If equivalent lengths are being shown, do not show fittings and losses

            If ShowEquivalentLengths Then
                ' The equivalent length is stored in feet and converted here. A factor of 0.5 from
                ' Convert_From_Feet and 40 feet would show 20. The unit text is EquivLengthUnits
                ' as stored, not passed through GetCustomDisplayUnit.
                Dim EquivLength1 As Single = Convert_From_Feet(EquivLengthUnits) * PipeTotalEquivLengthFeet
                ' The losses list text is set in this branch too, so gePipeLossesComboText holds a
                ' value whichever branch runs.
                gePipeLossesComboText = GetGEPipeGridComboListText(0)
                ' Unlike the Fittings & Losses row, this row passes 0 and no list text.
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Equivalent Length", ToSTR(EquivLength1) & " " & EquivLengthUnits, 0, 13, "", False, "")
            Else
                ' A negative mvarLosses adds no row, leaving the Fittings & Losses header with
                ' nothing under it.
                If mvarLosses >= 0 Then
                    gePipeLossesComboText = GetGEPipeGridComboListText(0)
                    ' This row passes 5 along with the list text. In this method, every row with a
                    ' nonzero fourth argument also gets list text.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Fittings & Losses", ToSTR(mvarLosses), 5, 13, gePipeLossesComboText, False, "")
                End If
            End If

            ' The whole Heat Transfer section, header included, exists only when
            ' IsHeatTransferModeled returns True. Otherwise the grid goes straight to Design
            ' Alerts.
            If IsHeatTransferModeled() Then
                'Heat Transfer
                HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Heat Transfer", 0, 0, False, False)
                ' Each listed model adds its own "Heat Transfer Model" label row first. A model
                ' not listed adds only the header.
                Select Case HeatTransferModel
                    Case HT.Isothermal
                        ' An isothermal pipe shows the ambient temperature, then the wall
                        ' insulation rows.
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Isothermal", 0, 25, "", False, "")
                        If UnitsExist(AmbientTemperatureUnits) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Temperature", (ToSTR(AmbientTemperature) & " " & GetCustomDisplayUnit(7, AmbientTemperatureUnits)), 0, 26, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Temperature", NoneText, 0, 26, "", False, "")
                        End If
                        'NOTE: Wall resistance is 3rd resistance in array
                        If HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = 0 And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                            ' Resistance is external
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "External", 0, 106, "", False, "")
                            ' For the wall resistance, a user source or a pipe library source also
                            ' adds a Thickness row. Any other source type shows only its name,
                            ' wrapped as "Material Library (...)".
                            If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                'User defined
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                ' Thickness is formatted with CStr instead of ToSTR, so its text
                                ' follows CStr's rules.
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                            Else
                                ' The library name comes from ConductivitySourceName and is placed
                                ' in parentheses after the kind of source.
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                    'Pipe lib
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    'thickness
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    'some other DB
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                End If
                            End If
                        Else
                            ' Only a flag of exactly -1 together with Applied counts as internal.
                            ' Any other flag value, or a wall resistance that is not applied, ends
                            ' in the "None" row.
                            If (HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = -1) And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                                ' Resistance is internal
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "Internal", 0, 106, "", False, "")
                                ' Same source handling as the external branch above: a user or
                                ' pipe library source adds Thickness, and any other source shows
                                ' only the library name.
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                    'User defined
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    ' The pipe library test comes after the user test, so a source
                                    ' matching neither ends in the Material Library row.
                                    If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                        'Pipe lib
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                        'thickness
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                    Else
                                        'some other DB
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    End If
                                End If
                            Else
                                ' No resistance
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "None", 0, 106, "", False, "")
                            End If
                        End If
                    ' An adiabatic pipe shows no temperature or heat value, only its label and the
                    ' same wall insulation rows as the isothermal case.
                    Case HT.Adiabatic
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Adiabatic", 0, 25, "", False, "")
                        'NOTE: Wall resistance is 3rd resistance in array
                        If HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = 0 And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                            ' Resistance is external
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "External", 0, 106, "", False, "")
                            ' The external wall source rules are the same as in the isothermal
                            ' case.
                            If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                'User defined
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                            Else
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                    'Pipe lib
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    'thickness
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    'some other DB
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                End If
                            End If
                        Else
                            ' Internal insulation for an adiabatic pipe uses the same -1 and
                            ' Applied test as above.
                            If (HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = -1) And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                                ' Resistance is internal
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "Internal", 0, 106, "", False, "")
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                    'User defined
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                        'Pipe lib
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                        'thickness
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                    Else
                                        'some other DB
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    End If
                                End If
                            Else
                                ' No resistance
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "None", 0, 106, "", False, "")
                            End If
                        End If
                    ' Constant heat flux shows the field U as the flux, then the wall insulation
                    ' rows.
                    Case HT.HeatFlux
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Constant Heat Flux", 0, 25, "", False, "")
                        ' If U_Units fails UnitsExist, the flux shows "Unspecified", but the
                        ' insulation rows are still added.
                        If UnitsExist(U_Units) Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Flux", (ToSTR(U) & " " & GetCustomDisplayUnit(14, U_Units)), 0, 21, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Flux", NoneText, 0, 21, "", False, "")
                        End If
                        'NOTE: Wall resistance is 3rd resistance in array
                        If HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = 0 And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                            ' Resistance is external
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "External", 0, 106, "", False, "")
                            ' The wall insulation rows follow the same three-way split of
                            ' external, internal and none.
                            If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                'User defined
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                            Else
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                    'Pipe lib
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    'thickness
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    'some other DB
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                End If
                            End If
                        Else
                            ' The internal branch under constant heat flux matches the other
                            ' non-convective models.
                            If (HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = -1) And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                                ' Resistance is internal
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "Internal", 0, 106, "", False, "")
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                    'User defined
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                        'Pipe lib
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                        'thickness
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                    Else
                                        'some other DB
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    End If
                                End If
                            Else
                                ' No resistance
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "None", 0, 106, "", False, "")
                            End If
                        End If
                    ' Constant heat rate shows the same field U as the heat flux case, under a
                    ' different label and with a different first argument to GetCustomDisplayUnit.
                    ' What U means therefore depends on HeatTransferModel.
                    Case HT.FixedHeatRate
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Constant Heat Rate", 0, 25, "", False, "")
                        If UnitsExist(U_Units) Then
                            ' The row passes 21, the same value as the heat flux row.
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Rate", (ToSTR(U) & " " & GetCustomDisplayUnit(25, U_Units)), 0, 21, "", False, "")
                        Else
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Rate", NoneText, 0, 21, "", False, "")
                        End If
                        'NOTE: Wall resistance is 3rd resistance in array
                        If HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = 0 And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                            ' Resistance is external
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "External", 0, 106, "", False, "")
                            ' The wall insulation rows here repeat the source handling of the
                            ' other three non-convective models.
                            If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                'User defined
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                            Else
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                    'Pipe lib
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    'thickness
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    'some other DB
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                End If
                            End If
                        Else
                            ' The internal wall test matches the earlier cases.
                            If (HTResistance(HTResistanceEnum.HTR_WALL).InternalResistanceFlag = -1) And HTResistance(HTResistanceEnum.HTR_WALL).Applied Then
                                ' Resistance is internal
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "Internal", 0, 106, "", False, "")
                                If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTUSER Then
                                    'User defined
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "User Specified", 0, 107, "", False, "")
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                Else
                                    If HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceType = optDataSourceEnum.optDHTPIPELIB Then
                                        'Pipe lib
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Insulation Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                        'thickness
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Thickness", (CStr(HTResistance(HTResistanceEnum.HTR_WALL).Thickness) & " " & GetCustomDisplayUnit(10, ThicknessUnits)), 0, 108, "", False, "")
                                    Else
                                        'some other DB
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Data Source", "Material Library (" & HTResistance(HTResistanceEnum.HTR_WALL).ConductivitySourceName & ")", 0, 107, "", False, "")
                                    End If
                                End If
                            Else
                                ' No resistance
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Insulation Type", "None", 0, 106, "", False, "")
                            End If
                        End If
                    ' The four convective models share one block: a label row, an ambient or soil
                    ' temperature, five layer rows that each offer a replace list, then soil or
                    ' external rows, and any flux or trace rows.
                    Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe
                        ' This inner Select only picks the label text. Each of its cases matches
                        ' one of the four outer cases, so exactly one label row is added.
                        Select Case HeatTransferModel
                            Case HT.Convection
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Convective Heat Transfer", 0, 25, "", False, "")
                            Case HT.Convection_HeatFlux
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Conv. Heat Transfer And Heat Flux", 0, 25, "", False, "")
                            Case HT.Convection_HeatTrace
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Conv. Heat Transfer And Heat Trace", 0, 25, "", False, "")
                            Case HT.BuriedPipe
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Transfer Model", "Buried Pipe", 0, 25, "", False, "")
                        End Select
                        ' A buried pipe shows AmbientTemperature under the label "Soil Surface
                        ' Temperature". The value and its units are the same fields the other
                        ' models use for ambient temperature.
                        If HeatTransferModel = HT.BuriedPipe Then
                            If UnitsExist(AmbientTemperatureUnits) Then
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Soil Surface Temperature", (ToSTR(AmbientTemperature) & " " & GetCustomDisplayUnit(7, AmbientTemperatureUnits)), 0, 26, "", False, "")
                            Else
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Soil Surface Temperature", NoneText, 0, 26, "", False, "")
                            End If
                        Else
                            If UnitsExist(mvarAmbientTemperatureUnits) Then
                                ' The text uses AmbientTemperatureUnits with the same first
                                ' argument as the isothermal ambient row.
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Temperature", (ToSTR(AmbientTemperature) & " " & GetCustomDisplayUnit(7, AmbientTemperatureUnits)), 0, 26, "", False, "")
                            Else
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Temperature", NoneText, 0, 26, "", False, "")
                            End If
                        End If
                        ' Before each layer row is added, its list text is stored in its own
                        ' class-level field, so these fields are set whenever a convective model
                        ' is shown. The cell text is a fixed "Replace Existing ... Data" prompt,
                        ' not the layer's current values.
                        gePipeHTFluidInternalComboText = GetGEPipeGridComboListText(1)
                        ' The layer labels start with spaces, which indents them under the Heat
                        ' Transfer Model row. All five pass 70 as the fifth argument, with a
                        ' distinct fourth argument each.
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "     Fluid Internal", "Replace Existing Fluid Internal Data", 8, 70, gePipeHTFluidInternalComboText, False, "")
                        'NOTE: Wall resistance is 3rd in array
                        gePipeHTPipeWallComboText = GetGEPipeGridComboListText(1)
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "     Pipe Wall", "Replace Existing Pipe Wall Data", 9, 70, gePipeHTPipeWallComboText, False, "")
                        gePipeHTInsulation1ComboText = GetGEPipeGridComboListText(1)
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "     Insulation #1", "Replace Existing Insulation #1 Data", 11, 70, gePipeHTInsulation1ComboText, False, "")
                        gePipeHTInsulation2ComboText = GetGEPipeGridComboListText(1)
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "     Insulation #2", "Replace Existing Insulation #2 Data", 12, 70, gePipeHTInsulation2ComboText, False, "")
                        gePipeHTInsulation3ComboText = GetGEPipeGridComboListText(1)
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "     Insulation #3", "Replace Existing Insulation #3 Data", 13, 70, gePipeHTInsulation3ComboText, False, "")
                        ' gePipeHTExternalComboText is set here for the buried case and set again
                        ' below for the others, so it holds list text on both paths.
                        gePipeHTExternalComboText = GetGEPipeGridComboListText(1)
                        ' A buried pipe shows a Soil layer row and a burial depth instead of the
                        ' External layer row. The depth is the Thickness of the HTR_SOIL
                        ' resistance.
                        If HeatTransferModel = HT.BuriedPipe Then
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "     Soil", "Replace Existing Soil Data", 15, 70, gePipeHTExternalComboText, False, "")
                            If UnitsExist(PipeSoilDepthUnits) Then
                                ' The depth row passes the same first argument to
                                ' GetCustomDisplayUnit as the Length row, but reads its units from
                                ' PipeSoilDepthUnits.
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Buried Pipe Depth", (ToSTR(HTResistance(HTResistanceEnum.HTR_SOIL).Thickness) & " " & GetCustomDisplayUnit(0, PipeSoilDepthUnits)), 0, 143, "", False, "")
                            Else
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Buried Pipe Depth", NoneText, 0, 143, "", False, "")
                            End If
                        Else
                            gePipeHTExternalComboText = GetGEPipeGridComboListText(1)
                            CheckFlag = AddCheckBoxGridRow(GEGrid, "     External", "Replace Existing External Data", 10, 70, gePipeHTExternalComboText, False, "")
                            ' A ConductivitySourceType of zero on the external resistance adds no
                            ' ambient fluid rows, leaving only the External layer row.
                            If HTResistance(HTResistanceEnum.HTR_EXTERN).ConductivitySourceType <> 0 Then
                                'NOTE: Only valid for 1D API 2000 external data - not for library or user specified
                                Select Case NearInteger(HTResistance(HTResistanceEnum.HTR_EXTERN).ConvectionCoeff, True)
                                    ' ConvectionCoeff is rounded by NearInteger. A result of 0
                                    ' adds the ambient fluid name and its velocity. Any other
                                    ' result adds only the name.
                                    Case 0
                                        'NOTE: (value is "Input") for this case.  Need to enter T amb and V amb.
                                        'file name, T amb and V amb are not forced to null, but are not used.
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Fluid", AmbientFluidName, 0, 142, "", False, "")
                                        ' The velocity row appears only in this case, and shows
                                        ' "Unspecified" when AmbientFluidVelocityUnits fails
                                        ' UnitsExist.
                                        If UnitsExist(AmbientFluidVelocityUnits) Then
                                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Fluid Velocity", (ToSTR(AmbientFluidVelocity) & " " & GetCustomDisplayUnit(3, AmbientFluidVelocityUnits)), 0, 141, "", False, "")
                                        Else
                                            CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Fluid Velocity", NoneText, 0, 141, "", False, "")
                                        End If
                                    Case Else
                                        ' AmbientFluidName is shown as stored, with no emptiness
                                        ' check, on both paths.
                                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Ambient Fluid", AmbientFluidName, 0, 142, "", False, "")
                                End Select
                            End If
                        End If
                        ' Convection with heat flux adds an extra flux row from
                        ' HeatFluxWithConvection, formatted with CStr.
                        If (HeatTransferModel = HT.Convection_HeatFlux) Then
                            If UnitsExist(HeatFluxWithConvectionUnits) Then
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Flux", (CStr(HeatFluxWithConvection) & " " & GetCustomDisplayUnit(14, HeatFluxWithConvectionUnits)), 0, 27, "", False, "")
                            Else
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Flux", NoneText, 0, 27, "", False, "")
                            End If
                        End If
                        ' With heat trace, TraceType Flux reuses HeatFluxWithConvection as the
                        ' trace flux. Any other TraceType is shown as power per length and number
                        ' of turns.
                        If (HeatTransferModel = HT.Convection_HeatTrace) Then
                            If TraceType = TraceTypeEnum.Flux Then
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Trace Type", "Flux", 0, 146, "", False, "")
                                If UnitsExist(HeatFluxWithConvectionUnits) Then
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Trace Flux", (CStr(HeatFluxWithConvection) & " " & GetCustomDisplayUnit(14, HeatFluxWithConvectionUnits)), 0, 144, "", False, "")
                                Else
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Trace Flux", NoneText, 0, 144, "", False, "")
                                End If
                            Else
                                CheckFlag = AddCheckBoxGridRow(GEGrid, "Trace Type", "Power And Number Turns", 0, 146, "", False, "")
                                If UnitsExist(PowerPerLenUnits) Then
                                    ' Power per length uses its own units field and is formatted
                                    ' with CStr.
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Trace Power per Length", (CStr(PowerPerLen) & " " & GetCustomDisplayUnit(43, PowerPerLenUnits)), 0, 147, "", False, "")
                                Else
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Heat Trace Power per Length", NoneText, 0, 147, "", False, "")
                                End If
                                If UnitsExist(NumTurnsPerLenUnits) Then
                                    ' The unit is built as the literal "turns/" followed by a
                                    ' length unit, so a NumTurnsPerLen of 3 reads "3 turns/" and
                                    ' then the unit text, with no space after the slash.
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Number Turns per Length", (CStr(NumTurnsPerLen) & " turns/" & GetCustomDisplayUnit(0, NumTurnsPerLenUnits)), 0, 148, "", False, "")
                                Else
                                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Number Turns per Length", NoneText, 0, 148, "", False, "")
                                End If
                            End If
                        End If
                End Select
            End If


            'Design Alerts
            'Enter text for design alert showing the numbers of limits defined
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Design Alerts", 0, 0, False, False)
            ' The Design Alerts header and row are added for every pipe, after the list text is
            ' stored.
            gePipeDesignLimitsComboText = GetGEPipeGridComboListText(0)
            ' A count of zero shows "(none)". Otherwise the count is wrapped with spaces inside
            ' the parentheses, so 3 gives "( 3 defined )".
            If NumDesignAlerts = 0 Then
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Design Alerts", "(none)", 4, 52, gePipeDesignLimitsComboText, False, "")
            Else
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Design Alerts", ("( " & ToSTR(NumDesignAlerts) & " defined )"), 4, 52, gePipeDesignLimitsComboText, False, "")
            End If
            'OPTIONAL
            'Enter text for user inputs 
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
            ' Only None and Closed produce a Special Condition row. Any other SpecialCondition
            ' value adds no row.
            Select Case SpecialCondition
                Case sopSTATUSEnum.sopSTATUSNone
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 3, "", False, "")
                Case sopSTATUSEnum.sopSTATUSClosed
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, 3, "", False, "")
            End Select
            ' The Initial Flow row offers a list. Its unit comes from GetInitialFlowUnitFamily
            ' instead of a fixed first argument, so it can change with that call's result.
            gePipeInitialFlowComboText = GetGEPipeGridComboListText(0)
            If UnitsExist(InitialFlowUnits) Then
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Initial Flow", (ToSTR(InitialFlow) & " " & GetCustomDisplayUnit(GetInitialFlowUnitFamily, InitialFlowUnits)), 1, 28, gePipeInitialFlowComboText, False, "")
            Else
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Initial Flow", NoneText, 1, 28, gePipeInitialFlowComboText, False, "")
            End If
            ' Design Factor shows only the input entry of DesignFactor, the same diaInput index
            ' that ScalingFactor uses above.
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Design Factor", ToSTR(DesignFactor(diaChangeEnum.diaInput)), 0, 53, "", False, "")
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Design Factor For Losses", ToSTR(DesignFactorLosses), 0, 54, "", False, "")
            ' The heat transfer design factor uses the same IsHeatTransferModeled test as the Heat
            ' Transfer section, so the two appear together.
            If IsHeatTransferModeled() Then
                CheckFlag = AddCheckBoxGridRow(GEGrid, "Design Factor Heat Transfer", ToSTR(DesignFactorHeatTransfer), 0, 51, "", False, "")
            End If
            ' The parallel pipe count is shown for every pipe as the bare ToSTR number.
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Number Of Parallel Pipes", ToSTR(NumParallelPipes), 0, 12, "", False, "")

            'COST
            If ShowFullCostInfo() Then
                ' The Cost header and Cost Report row, and the cost rows below, appear only when
                ' ShowFullCostInfo returns True. That function is called once for each block.
                HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
                ' An mvarOptimizeFlag of 2 shows "Included". Every other value shows "Not
                ' Included".
                Select Case mvarOptimizeFlag
                    Case 2
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 30, "", False, "")
                    Case Else
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 30, "", False, "")
                End Select
            End If
            If ShowFullCostInfo() Then
                gePipeCostDBComboText = GetGEPipeGridComboListText(0)
                ' IsAllCostDBsSelected is checked before the count. After it, a positive
                ' mvarNumCostDBsUsed shows text such as "2 Selected", and zero or a negative count
                ' shows "None".
                If IsAllCostDBsSelected() Then
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Cost Library", "All Connected", 14, 34, gePipeCostDBComboText, False, "")
                Else
                    If mvarNumCostDBsUsed > 0 Then
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Cost Library", (ToSTR(mvarNumCostDBsUsed) & " Selected"), 14, 34, gePipeCostDBComboText, False, "")
                    Else
                        CheckFlag = AddCheckBoxGridRow(GEGrid, "Cost Library", "None", 14, 34, gePipeCostDBComboText, False, "")
                    End If
                End If
                ' Adds one row per cost multiplier, reading indices 1 through mvarNumCostMults. A
                ' count of zero or less adds no rows.
                For i = 1 To mvarNumCostMults
                    ' When mvarCostMultUnits is exactly "Percent", a percent sign is appended, so
                    ' 1.5 gives "1.5%". Any other units string shows the bare number for every
                    ' multiplier.
                    If mvarCostMultUnits = "Percent" Then
                        OutputText = ToSTR(mvarCostMultValue(i)) & "%"
                    Else
                        OutputText = ToSTR(mvarCostMultValue(i))
                    End If
                    ' The type sets both the label and n. Type 0 uses a fixed fittings and losses
                    ' label. The material, installation and maintenance types build their labels
                    ' from GetObjectiveCostTypeName plus " Cost Multiplier".
                    Select Case mvarCostMultType(i)
                        Case 0
                            n = 36
                            j = "Fittings/Losses Cost Multiplier"
                        Case optobjCostTypeEnum.optobjCostTypeMaterial
                            n = 35
                            j = GetObjectiveCostTypeName(mvarCostMultType(i), False) & " Cost Multiplier"
                        Case optobjCostTypeEnum.optobjCostTypeInstallation
                            n = 37
                            j = GetObjectiveCostTypeName(mvarCostMultType(i), False) & " Cost Multiplier"
                        Case optobjCostTypeEnum.optobjCostTypeMaintenance
                            n = 38
                            j = GetObjectiveCostTypeName(mvarCostMultType(i), False) & " Cost Multiplier"
                    End Select
                    ' Uses the label and number just chosen for this index, with the value in
                    ' OutputText.
                    CheckFlag = AddCheckBoxGridRow(GEGrid, j, OutputText, 0, n, "", False, "")
                Next
                ' A ServiceStart of -9999 is shown as "None". Any other value is shown with the
                ' display unit for ServiceUnits.
                If ServiceStart <> -9999 Then
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Service Duration Start", (ToSTR(ServiceStart) & " " & GetCustomDisplayUnit(35, ServiceUnits)), 0, 101, "", False, "")
                Else
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Service Duration Start", "None", 0, 101, "", False, "")
                End If
                ' The end of service uses the same -9999 test and the same ServiceUnits.
                If ServiceEnd <> -9999 Then
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Service Duration End", (ToSTR(ServiceEnd) & " " & GetCustomDisplayUnit(35, ServiceUnits)), 0, 102, "", False, "")
                Else
                    CheckFlag = AddCheckBoxGridRow(GEGrid, "Service Duration End", "None", 0, 102, "", False, "")
                End If
            End If

            'NOTES
            HeaderFlag = AddCheckBoxGridHeaderSection(GEGrid, "Notes", 0, 0, False, False)
            ' Notes is always the last section. Its row only says whether notes exist, and the
            ' note text is never shown in the grid.
            gePipeNotesComboText = GetGEPipeGridComboListText(0)
            ' Whether notes exist is judged from PipeObj(0).Notes. An empty string gives "No
            ' Notes"; anything else gives "New Notes".
            If EmptyString(PipeObj(0).Notes) Then
                NotAppText = "No Notes"
            Else
                NotAppText = "New Notes"
            End If
            ' The Notes row passes 3 along with the notes list text.
            CheckFlag = AddCheckBoxGridRow(GEGrid, "Notes", NotAppText, 3, 98, gePipeNotesComboText, False, "")

            ' Column widths are set after all rows are added. Columns 0 and 1 are narrow, and
            ' columns 2 through 4 are wide enough for the labels and values.
            .ColWidth(0) = 100
            .ColWidth(1) = 100
            .ColWidth(2) = 1700
            .ColWidth(3) = 2500
            .ColWidth(4) = 2000
        End With

    End Function

#End Region

End Class
