' Keeps column 4 of the specific pipe changes grid in step with the choice in its combo editor.
' When the editor text matches a heat-transfer field caption from
' CommonStrings.GetGEPipeGridComboListText, the handler reads the current cell's Data to find
' which heat-transfer layer the row edits. It then writes either a fixed caption or that layer's
' current value, taken from PipeObj(0). Every value-reading branch uses the first pipe only, so
' PipeObj must hold at least one element before these rows are edited. The Option Compare Text
' setting on this line makes the string tests in the Select Case on EditText use text comparison,
' which ignores letter case, so a caption that differs only in case still selects its branch.
Option Compare Text

Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Handles the grid's ChangeEdit event, raised as the cell editor's content changes. The outer
    ''' Select Case tests EditText against the captions in order and runs only the first one that
    ''' matches. Text matching none of them writes nothing. Each inner Select Case compares the
    ''' cell's Data with geEditGridComboBoxesEnum layer values. A layer with no case in that branch
    ''' also leaves column 4 as it was.
    ''' </summary>
    Private Sub GRD_SpecificPipeChanges_ChangeEdit(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_SpecificPipeChanges.ChangeEdit
        With GRD_SpecificPipeChanges
            ' EditText is the editor's current text, so column 4 follows the selection while the
            ' user is still choosing, before the edit is committed.
            Select Case .EditText
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTMode)
                    ' The row's layer comes from the Data stored on the edited cell, not from its
                    ' visible text. If no matching Data value is stored there, none of the inner
                    ' cases run.
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            ' Column 4 is overwritten on every matching edit, so earlier text in
                            ' it is lost. HT mode always describes the replace action for the
                            ' row's layer.
                            .TextMatrix(.Row, 4) = "Replace Existing Fluid Internal Data"
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            .TextMatrix(.Row, 4) = "Replace Existing Pipe Wall Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #1 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #2 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #3 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            .TextMatrix(.Row, 4) = "Replace Existing External Data"
                    End Select
                    Exit Select
                ' Only the three insulation layers can be added where they do not exist. For fluid
                ' internal, pipe wall or external rows, this branch writes nothing.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTInsulationLayerMode)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            .TextMatrix(.Row, 4) = "Add Insul. #1 Where Does Not Exist"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            .TextMatrix(.Row, 4) = "Add Insul. #2 Where Does Not Exist"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            .TextMatrix(.Row, 4) = "Add Insul. #3 Where Does Not Exist"
                    End Select
                    Exit Select
                ' Reports the Applied flag that the layer currently has on the first pipe, read
                ' from PipeObj(0), not anything typed into the editor.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTApplied)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            ' Any Applied value other than True_Enum, not only an explicit false,
                            ' produces the Do Not Apply caption.
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Fluid_Internal).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply Fluid Internal Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply Fluid Internal Data"
                            End If

                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply Pipe Wall Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply Pipe Wall Data"
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply Insulation #1 Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply Insulation #1 Data"
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply Insulation #2 Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply Insulation #2 Data"
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply Insulation #3 Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply Insulation #3 Data"
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).Applied = geCommon_TrueFalseList.True_Enum Then
                                .TextMatrix(.Row, 4) = "Apply External Data"
                            Else
                                .TextMatrix(.Row, 4) = "Do Not Apply External Data"
                            End If
                    End Select
                    Exit Select
                ' Only the fluid internal and external layers have a convection model in this
                ' handler. Rows for any other layer leave column 4 untouched.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTConvectionModel)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            ' With a library source, ConvectionCoeff is compared against mode enum
                            ' values. With any other source, its value is printed as a
                            ' coefficient.
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Fluid_Internal).ConductivitySourceType = geConductivityInputSource.Library_Input Then
                                ' Automatically_Computed maps to Dittus-Boelter, and every other
                                ' mode value maps to Gnielinski.
                                If PipeObj(0).HTResistance(geHT_Layer_Type.Fluid_Internal).ConvectionCoeff = geFluidInternalHeatTransferCoefficientMode.Automatically_Computed Then
                                    .TextMatrix(.Row, 4) = "Dittus-Boelter"
                                Else
                                    .TextMatrix(.Row, 4) = "Gnielinski"
                                End If
                            Else
                                ' Concatenation converts the number to text, so a coefficient of
                                ' 10 with U_Units of "u" shows "10 u".
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Fluid_Internal).ConvectionCoeff & " " & PipeObj(0).U_Units
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).ConductivitySourceType = geConductivityInputSource.Library_Input Then
                                ' Only the three listed external modes produce text, each through
                                ' GetExternalConvectionModelText. A ConvectionCoeff matching none
                                ' of them leaves the previous column 4 text in place.
                                Select Case PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).ConvectionCoeff
                                    Case geFluidExternalConvectionMode.Still_Air
                                        .TextMatrix(.Row, 4) = GetExternalConvectionModelText(geFluidExternalConvectionMode.Still_Air)
                                    Case geFluidExternalConvectionMode.Natural_Convection
                                        .TextMatrix(.Row, 4) = GetExternalConvectionModelText(geFluidExternalConvectionMode.Natural_Convection)
                                    Case geFluidExternalConvectionMode.Wind
                                        .TextMatrix(.Row, 4) = GetExternalConvectionModelText(geFluidExternalConvectionMode.Wind)
                                End Select
                            Else
                                ' A non-library external coefficient is shown as a number followed
                                ' by the pipe-level U_Units, the same format as the fluid internal
                                ' case.
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).ConvectionCoeff & " " & PipeObj(0).U_Units
                            End If
                    End Select
                    Exit Select
                ' A user-entered conductivity shows its value with the pipe-level
                ' ConductivityUnits. Any other source type shows the source name instead. For
                ' example, a Conductivity of 0.5 with ConductivityUnits "k" shows "0.5 k".
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTThermalConductivity)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).ConductivitySourceType = geConductivityInputSource.User_Input Then
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).Conductivity & " " & PipeObj(0).ConductivityUnits
                            Else
                                ' For sources other than User_Input, the numeric Conductivity is
                                ' not shown at all, only ConductivitySourceName.
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).ConductivitySourceName
                            End If

                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).ConductivitySourceType = geConductivityInputSource.User_Input Then
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).Conductivity & " " & PipeObj(0).ConductivityUnits
                            Else
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).ConductivitySourceName
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).ConductivitySourceType = geConductivityInputSource.User_Input Then
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).Conductivity & " " & PipeObj(0).ConductivityUnits
                            Else
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).ConductivitySourceName
                            End If
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).ConductivitySourceType = geConductivityInputSource.User_Input Then
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).Conductivity & " " & PipeObj(0).ConductivityUnits
                            Else
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).ConductivitySourceName
                            End If
                        ' In this branch the external row is matched by
                        ' gePipeHTExternalBuriedCombo rather than gePipeHTExternalCombo. A cell
                        ' whose Data holds gePipeHTExternalCombo therefore gets no conductivity
                        ' text.
                        Case geEditGridComboBoxesEnum.gePipeHTExternalBuriedCombo
                            If PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).ConductivitySourceType = geConductivityInputSource.User_Input Then
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).Conductivity & " " & PipeObj(0).ConductivityUnits
                            Else
                                .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).ConductivitySourceName
                            End If

                    End Select
                    Exit Select
                ' Thickness is filled only for the wall and insulation layers. Each value is
                ' joined with that layer's own ThicknessUnits, unlike conductivity, which uses the
                ' pipe-level units.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTThickness)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            ' A wall Thickness of 2 with ThicknessUnits "in" shows "2 in". Fluid
                            ' internal and external rows get nothing in this branch.
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).Thickness & " " & PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).ThicknessUnits
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).Thickness & " " & PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).ThicknessUnits
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).Thickness & " " & PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).ThicknessUnits
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).Thickness & " " & PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).ThicknessUnits
                    End Select
                    Exit Select
                ' Covers all six layers. The area ratio is written without units.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTWattedPercent)
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            ' HTAreaRatio is assigned straight to the string-typed TextMatrix, so
                            ' it is converted to text implicitly and shown as a bare number.
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Fluid_Internal).HTAreaRatio
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Pipe_Wall).HTAreaRatio
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation1).HTAreaRatio
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation2).HTAreaRatio
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.Insulation3).HTAreaRatio
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            .TextMatrix(.Row, 4) = PipeObj(0).HTResistance(geHT_Layer_Type.External_Surface).HTAreaRatio
                    End Select
                    Exit Select
                ' Change mode is the only branch that also alters the editor itself before writing
                ' column 4.
                Case CommonStrings.GetGEPipeGridComboListText(geEDT_PipeHTFields.gePipeHTChangeMode)
                    ' Forces the editor back to the replace choice from inside its own change
                    ' handler, so column 4 shows the replace caption that matches this selection.
                    .ComboIndex = geEditGridChangeType.Replace_Data
                    ' The captions written below are the same per-layer replace texts used by the
                    ' HT mode branch. The two branches must be kept in step when either changes.
                    Select Case .Cell(CellPropertySettings.flexcpData, .Row, .Col, .Row, .Col)
                        Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                            .TextMatrix(.Row, 4) = "Replace Existing Fluid Internal Data"
                        Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                            .TextMatrix(.Row, 4) = "Replace Existing Pipe Wall Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #1 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #2 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                            .TextMatrix(.Row, 4) = "Replace Existing Insulation #3 Data"
                        Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                            .TextMatrix(.Row, 4) = "Replace Existing External Data"
                    End Select
                    Exit Select
            End Select
        End With
    End Sub

#End Region 'Events

End Class
