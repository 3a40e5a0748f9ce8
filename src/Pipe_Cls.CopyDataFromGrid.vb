' Copies selected pipe settings from a source pipe onto this pipe, according to which rows of a C1
' FlexGrid are checked. Each checked row carries a pipelistItems value in RowData, and that value
' picks a branch. Plain fields are assigned directly, while list-like fields read a combo option
' (replace, add or remove) through GetGEPipeGridComboListEnum. Material, size and type are only
' flagged inside the loop; afterwards they are applied as one combination that must exist in the
' pipe database. Each refused change adds a message to the error array and makes the function
' return True.
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Pipe_Cls
    'Compares those fields listed in the datagrid of two pipes.  Copies all fields from pipe i in the datagrid
    '   to this pipe or to pipe j if the copyto flag is true.
    Friend Function CopyDataFromGrid(ByRef SourcePipe As Pipe_Cls, ByRef DataGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        ' In EXE_Mode, On Error Resume Next skips any statement that raises an error and carries
        ' on with the next one. A failure inside one grid row therefore leaves that row partly
        ' applied while later rows still run. In other modes an error ends the call and goes back
        ' to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' Loop counter over resistance layers 3 to 5, the three layers edited by the insulation
        ' combos, which are checked together when an insulation combo row is applied.
        Dim HTInsulationPipeNumber As Integer
        Dim ii, jj, kk As Integer
        ' Filled by each GetPipeMST call below. Inside the loop the call gets this pipe's own
        ' Material, Size and MaterialType; after the loop it gets the merged material/size/type. A
        ' zero index means the combination was not found, and the comparisons with Nothing test
        ' for that zero.
        Dim SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex As Integer
        ' Written only by the Insulation 1 "add existing" branch and read only by the Insulation 2
        ' and 3 "add existing" branches. It is not reset between rows, so its value depends on
        ' grid row order. It stays at its default False when no Insulation 1 add has run earlier
        ' in the call.
        Dim ValidMSTData As Boolean
        ' Set for each insulation row when the source uses a database-sourced insulation
        ' conductivity but this pipe has no material index. While it is True, the insulation
        ' fields for that row are left untouched.
        Dim InsulationChangeBlocked As Boolean
        Dim ReducedHydraulicDiameter As Single
        Dim InsulationTooThick As Boolean
        ' Becomes the return value. Every branch that records an error message also sets it True.
        Dim BadChange As Boolean
        ' Set by the optimization size-range row when this pipe's material, size and type fall
        ' outside the chosen range set. After the loop it triggers the MST consistency check,
        ' which can restore the pipe from the entry snapshot.
        Dim bMaterialConstraintsViolated As Boolean
        Dim ConsistencyErrorText As String
        Dim SourceNumConstraints As Integer
        Dim thisConstraintName As String
        Dim ConstraintIndex As Integer

        Dim materialid As String
        Dim sizeid As String
        Dim typeid As String

        ' Holds the caller's LoadFlag so it can be put back at the end. The flag is forced True
        ' during the loop and forced False around UpdatePipeOnMSTAndIDChange.
        Dim saveloadflag As Boolean

        'Store incoming differntial changes
        saveloadflag = LoadFlag
        ' LoadFlag stays True for every assignment made while walking the grid rows. It switches
        ' to False only for the final UpdatePipeOnMSTAndIDChange call near the end.
        LoadFlag = True
        bMaterialConstraintsViolated = False
        BadChange = False
        ' These three flags record which of material, size and type were requested. After the loop
        ' the three parts are merged into one combination and looked up once, rather than each
        ' being assigned on its own.
        Dim bMaterialChange As Boolean = False
        Dim bSizeChange As Boolean = False
        Dim bTypeChange As Boolean = False
        ' Starts False and is read by the roughness fill-in test that follows the MST change.
        Dim bMSTGeometryChange As Boolean = False
        Dim pipename As New Pipe_Cls

        ' Takes a snapshot of this pipe before any row is applied. If the consistency check after
        ' the loop reports a problem, CopyMeFromMST(pipename, False) copies this snapshot back
        ' onto this pipe.
        pipename.CopyMeFromMST(Me, False)
        Dim bMaterialRowChange As Boolean = False
        Dim bAllowReCalc As Boolean = False
        ' Set by the flow area and wetted perimeter rows, so IDChange runs once after the loop
        ' rather than once for each row.
        Dim bGeometryChange As Boolean = False
        ' Empties the error array, so the messages left after this call come only from this copy.
        ClearErrorArray()

        ' Local alias for the source pipe. It is set to Nothing after the geometry step, so code
        ' past that point reaches the source through SourcePipe instead.
        Dim source As Pipe_Cls = SourcePipe
        Dim ListItem As Integer

        ' Rows are walked from top to bottom, and some rows read state written by earlier ones.
        ' The Geometry, ID and duct rows test Material, which the Material row may have just set
        ' to "None". The heat transfer rows test HeatTransferModel, which the HT model row may
        ' have changed. The Insulation 2 and 3 add branches depend on ValidMSTData from the
        ' Insulation 1 row.
        For ii = 0 To DataGrid.Rows - 1
            ' Column 1 holds the selection checkbox. Only rows whose check state equals
            ' flexChecked are applied; any other state skips the row entirely.
            If DataGrid.Cell(CellPropertySettings.flexcpChecked, ii, 1) = CellCheckedSettings.flexChecked Then
                ' The RowData of each row holds a pipelistItems value naming the field. A value
                ' with no matching Case changes nothing.
                Select Case DataGrid.RowData(ii)
                    Case Pipe_Cls.pipelistItems.pipelistName
                        Name = source.Name
                    Case Pipe_Cls.pipelistItems.pipelistShow
                        ' The argument values 1, 2, 4 and 8 are single-bit flags, and the four
                        ' answers from the source drive the bit edits below. For example, a source
                        ' that shows its name/number and its size answers True only for 1 and 8.
                        Dim bShowNamesNumbers As Boolean = source.IsTextShownOnWksp(1)
                        Dim bShowID As Boolean = source.IsTextShownOnWksp(2)
                        Dim bShowCaption As Boolean = source.IsTextShownOnWksp(4)
                        Dim bShowSize As Boolean = source.IsTextShownOnWksp(8)
                        ' Replace copies the whole ShowNameNum value. Add sets bits 1 to 4, in the
                        ' same order as flags 1, 2, 4 and 8, only where the source shows that
                        ' item; other bits keep their values. Remove clears only those same bits.
                        ' In the example above, add sets bits 1 and 4 and remove clears bits 1 and
                        ' 4. Any other combo option leaves ShowNameNum unchanged.
                        If GetGEPipeGridComboListEnum(gePipeShowOnWorkspaceComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            ShowNameNum = source.ShowNameNum
                        ElseIf GetGEPipeGridComboListEnum(gePipeShowOnWorkspaceComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            If bShowNamesNumbers Then PutBit(1, 1, ShowNameNum)
                            If bShowID Then PutBit(1, 2, ShowNameNum)
                            If bShowCaption Then PutBit(1, 3, ShowNameNum)
                            If bShowSize Then PutBit(1, 4, ShowNameNum)
                        ElseIf GetGEPipeGridComboListEnum(gePipeShowOnWorkspaceComboText) = geGridComboActionOptionsEnum.gecRemoveExisting Then
                            If bShowNamesNumbers Then PutBit(0, 1, ShowNameNum)
                            If bShowID Then PutBit(0, 2, ShowNameNum)
                            If bShowCaption Then PutBit(0, 3, ShowNameNum)
                            If bShowSize Then PutBit(0, 4, ShowNameNum)
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistSpecial
                        SpecialCondition = source.SpecialCondition
                    Case Pipe_Cls.pipelistItems.pipelistMaterial
                        bMaterialRowChange = True
                        ' When the source has no database material ("None"), its hand-entered
                        ' material, geometry and dimensions are copied here at once because there
                        ' is nothing to look up. Otherwise only bMaterialChange is set, and the
                        ' material is applied after the loop through GetPipeMST.
                        If source.Material = "None" Then
                            Material = source.Material
                            Size = source.Size
                            MaterialType = source.MaterialType
                            Geometry = source.Geometry
                            ID = source.ID
                            IDUnits = source.IDUnits
                            NonCylinderDimension1 = source.NonCylinderDimension1
                            NonCylinderDimension1Units = source.NonCylinderDimension1Units
                            NonCylinderDimension2 = source.NonCylinderDimension2
                            NonCylinderDimension2Units = source.NonCylinderDimension2Units
                        Else
                            bMaterialChange = True
                        End If
                        ' This test reads this pipe's own RoughnessDB, after any Material
                        ' assignment above. The source's roughness dataset, type, value and units
                        ' follow the material only when that RoughnessDB is not "None".
                        If RoughnessDB <> "None" Then
                            RoughnessDB = source.RoughnessDB
                            RoughnessType = source.RoughnessType
                            Roughness = source.Roughness
                            RoughnessUnits = source.RoughnessUnits
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistGeometry
                        ' The Geometry, ID and duct dimension rows apply only when this pipe's
                        ' Material is "None". A pipe with a database material keeps the dimensions
                        ' its database entry gives it, and the checked row is passed over without
                        ' an error message.
                        If Material = "None" Then
                            Geometry = source.Geometry
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistID
                        If Material = "None" Then
                            ID = source.ID
                            IDUnits = source.IDUnits
                        End If
                    ' Duct width and height write the same NonCylinderDimension fields as flow
                    ' area and wetted perimeter, but they do not set bGeometryChange, so no
                    ' IDChange call follows from them.
                    Case Pipe_Cls.pipelistItems.pipelistDuctWidth
                        If Material = "None" Then
                            NonCylinderDimension1 = source.NonCylinderDimension1
                            NonCylinderDimension1Units = source.NonCylinderDimension1Units
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistDuctHeight
                        If Material = "None" Then
                            NonCylinderDimension2 = source.NonCylinderDimension2
                            NonCylinderDimension2Units = source.NonCylinderDimension2Units
                        End If
                    ' Flow area and wetted perimeter are held in NonCylinderDimension1 and 2.
                    ' Setting bGeometryChange makes IDChange run after the loop.
                    Case Pipe_Cls.pipelistItems.pipelistFlowArea
                        If Material = "None" Then
                            NonCylinderDimension1 = source.NonCylinderDimension1
                            NonCylinderDimension1Units = source.NonCylinderDimension1Units
                            bGeometryChange = True
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistWetPerimiter
                        If Material = "None" Then
                            NonCylinderDimension2 = source.NonCylinderDimension2
                            NonCylinderDimension2Units = source.NonCylinderDimension2Units
                            bGeometryChange = True
                        End If
                    ' Size and type are only flagged here. Their values, and the dimensions they
                    ' imply, are set after the loop, once the merged material/size/type has been
                    ' found in the database.
                    Case Pipe_Cls.pipelistItems.pipelistSize
                        bSizeChange = True
                    Case Pipe_Cls.pipelistItems.pipelistType
                        bTypeChange = True
                    Case Pipe_Cls.pipelistItems.pipelistLength

                        'copy the length segments from the selected pipe
                        ClearAllLengthSegments()
                        ' Units and begin elevation are taken from the source before the segments
                        ' are rebuilt, so the whole length profile comes from one pipe.
                        LengthUnits = source.LengthUnits
                        ElevationUnits = source.ElevationUnits
                        BeginElevation = source.BeginElevation
                        ' Segments are numbered from 1. This pipe ends with exactly the source's
                        ' segments, in the same order. When the source has no segments, the loop
                        ' does not run and this pipe is left with none.
                        For jj = 1 To source.NumLengthSegments
                            AddLengthSegment(source.LengthSegmentLength(jj), source.LengthSegmentEndElev(jj))
                        Next jj
                    Case Pipe_Cls.pipelistItems.pipelistIsJctConnector
                        'check for this variable first.  If this is a jct connector then no change is made to the
                        '   flag for isolated pipe.  If the other piep is looped it will be removed fro
                        '   we need to remove this branch from its old loop
                        If source.isJctConnector Then
                            'set to this pipe to true as well as the isolated pipe flag
                            isJctConnector = source.isJctConnector
                            ' A pipe that becomes a junction connector gets TransientOutputType 0.
                            ' Its model-data and output visibility follow the ShowJctConnectors
                            ' preferences of the model data and output settings.
                            ' SetPipeAsJunctionConnector runs after these flags are in place.
                            TransientOutputType = 0
                            If ComponentData.MDPref.ShowJctConnectors = True Then
                                ShowInModelData = True
                            Else
                                ShowInModelData = False
                            End If
                            If ComponentData.OutputData.ShowJctConnectors = True Then
                                ShowInOutput = True
                            Else
                                ShowInOutput = False
                            End If
                            SetPipeAsJunctionConnector()
                        Else
                            ' RoughnessType is reset only when this pipe is switching from
                            ' connector to ordinary pipe. It becomes 3 when equivalent lengths are
                            ' shown, otherwise the global LossType from
                            ' ComponentData.ParameterData. A pipe that was already ordinary keeps
                            ' its RoughnessType.
                            If isJctConnector <> source.isJctConnector Then
                                If ShowEquivalentLengths Then
                                    RoughnessType = 3
                                Else
                                    RoughnessType = ComponentData.ParameterData.LossType
                                End If
                            End If

                            'otherwise set the other pipe to notisolated
                            isJctConnector = source.isJctConnector
                            ' Ordinary pipes are always shown in model data and output, whatever
                            ' the connector preferences used above say.
                            ShowInModelData = True
                            ShowInOutput = True
                        End If


                    Case Pipe_Cls.pipelistItems.pipelistRoughnessDataset
                        ' The source's roughness settings are captured once as Object locals, so
                        ' every branch below assigns the same snapshot. Being Object, they are
                        ' converted at run time when assigned to the typed properties.
                        Dim thisSourceRoughnessdb As Object = source.RoughnessDB
                        Dim thisSourceRoughnessType As Object = source.RoughnessType
                        Dim thisSourceRoughnessUnits As Object = source.RoughnessUnits
                        Dim thisSourceRoughness As Object = source.Roughness
                        'Added 04/18/03 to handle case of Material = 'None'
                        If source.RoughnessDB <> "None" Then
                            ' The lookup uses this pipe's own material, size and type, because the
                            ' question is whether this pipe's database entry offers the source's
                            ' dataset.
                            GetPipeMST(Material, Size, MaterialType, SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex)
                            ' With no database entry, the dataset name, type and units are taken
                            ' over but the numeric Roughness is not, so this pipe's value stays in
                            ' place.
                            If SourcePipeMaterialIndex = Nothing Or SourcePipeSizeIndex = Nothing Or SourcePipeTypeIndex = Nothing Then
                                'If we don't have a MST specified for this pipe, use the Source roughness data
                                'assign the values from the source pipe
                                RoughnessDB = thisSourceRoughnessdb
                                RoughnessType = thisSourceRoughnessType
                                RoughnessUnits = thisSourceRoughnessUnits
                            Else
                                'Check to see if we can use this dataset
                                Dim MyPipeDefinition As PipeTypeSchedule = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex)
                                ' FrictionDataSetIndex looks up the source's dataset name in this
                                ' pipe's definition. A result of zero, tested here with Nothing,
                                ' means the dataset is not offered for this material, size and
                                ' type, and the pipe drops back to "None".
                                Dim FrictionSetIndex As Integer = MyPipeDefinition.FrictionDataSetIndex(thisSourceRoughnessdb, -1)
                                If FrictionSetIndex <> Nothing Then
                                    ' FrictionValue is converted from feet into the source's
                                    ' roughness units. For example, a stored value of 0.00015 with
                                    ' a feet-to-units factor of 12 gives a Roughness of 0.0018.
                                    Roughness = MyPipeDefinition.FrictionValue(FrictionSetIndex) * Convert_From_Feet(thisSourceRoughnessUnits)
                                    RoughnessDB = thisSourceRoughnessdb
                                    RoughnessType = thisSourceRoughnessType
                                    RoughnessUnits = thisSourceRoughnessUnits
                                Else
                                    RoughnessDB = "None"
                                End If
                                MyPipeDefinition = Nothing
                            End If
                        Else
                            ' When the source has no roughness dataset, this pipe is detached as
                            ' well. Its numeric Roughness, type and units are not touched.
                            RoughnessDB = "None"
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistRoughness
                        Dim thisSourceRoughnessdb As Object = source.RoughnessDB
                        Dim thisSourceRoughnessType As Object = source.RoughnessType
                        Dim thisSourceRoughnessUnits As Object = source.RoughnessUnits
                        Dim thisSourceRoughness As Object = source.Roughness

                        ' Here the test is on this pipe's own RoughnessDB. A pipe tied to a
                        ' dataset is checked against its database value; a pipe with "None" simply
                        ' takes the source's number, type and units.
                        If RoughnessDB <> "None" Then
                            GetPipeMST(Material, Size, MaterialType, SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex)
                            ' Without a database entry, the source roughness is applied as a plain
                            ' number, together with the source's dataset name, type and units.
                            If SourcePipeMaterialIndex = Nothing Or SourcePipeSizeIndex = Nothing Or SourcePipeTypeIndex = Nothing Then
                                'when no MST is available sent the roughness directly because
                                '   it not defined by a database
                                Roughness = CType(thisSourceRoughness, Single)
                                RoughnessDB = thisSourceRoughnessdb
                                RoughnessType = thisSourceRoughnessType
                                RoughnessUnits = thisSourceRoughnessUnits
                            Else
                                'If material available Check to see if we can use this dataset
                                Dim MyPipeDefinition As PipeTypeSchedule = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex)
                                ' Works out what this pipe's own dataset gives in the source's
                                ' units, so that it can be compared with the value the source
                                ' carries.
                                Dim FrictionSetIndex As Integer = MyPipeDefinition.FrictionDataSetIndex(RoughnessDB, -1)
                                Dim friction As Object = MyPipeDefinition.FrictionValue(FrictionSetIndex) * Convert_From_Feet(thisSourceRoughnessUnits)
                                'Before testing change to string check to see
                                'if the roundoff is the same and if so don't change the None
                                Dim FrictionStr As String = friction.ToString()
                                Dim dot As Integer = FrictionStr.IndexOf(".")
                                Dim RoughnessStr As String = thisSourceRoughness.ToString()
                                Dim dotR As Integer = RoughnessStr.IndexOf(".")
                                ' The digits after the decimal point are counted in both string
                                ' forms, and the smaller count sets the rounding. If a string has
                                ' no point, IndexOf gives -1 and the whole string is counted.
                                ' Example: database 0.0018 (four digits) against source 0.005
                                ' (three digits) rounds at three places to 0.002 and 0.005. These
                                ' differ, so the pipe leaves its dataset and takes 0.005. A source
                                ' of 0.00181 rounds with 0.0018 at four places to equal values,
                                ' and the dataset is kept.
                                Dim sc As Object = FrictionStr.Substring(dot + 1).Length()
                                Dim scR As Object = RoughnessStr.Substring(dotR + 1).Length()
                                Dim mn As Object = Math.Min(sc, scR)
                                If Math.Round(thisSourceRoughness, mn) <> Math.Round(friction, mn) Then
                                    'Because of the internal differences need to relax this constraint.
                                    RoughnessDB = "None"
                                    Roughness = CType(thisSourceRoughness, Single)
                                End If
                                ' Type and units are taken from the source in both outcomes. When
                                ' the rounded values matched, Roughness is not rewritten and
                                ' RoughnessDB keeps this pipe's dataset.
                                RoughnessType = thisSourceRoughnessType
                                RoughnessUnits = thisSourceRoughnessUnits
                                MyPipeDefinition = Nothing
                            End If
                        Else
                            'if this pipe is not associated with a database
                            Roughness = source.Roughness
                            RoughnessType = source.RoughnessType
                            RoughnessUnits = source.RoughnessUnits
                        End If
                    Case Pipe_Cls.pipelistItems.pipelistPipeColor
                        PipeColor = source.PipeColor

                    Case Pipe_Cls.pipelistItems.pipelistPipeThickness
                        PipeThickness = source.PipeThickness

                    Case Pipe_Cls.pipelistItems.pipelistLosses
                        ' When the source uses equivalent lengths, the whole equivalent-length
                        ' setup is copied, including all eight table entries 0 to 7, and the loss
                        ' list is left alone.
                        If source.ShowEquivalentLengths Then
                            'if the other pipe is set to shown equivalent lenght copy over everything
                            ShowEquivalentLengths = True
                            EquivLengthUnits = source.EquivLengthUnits
                            PipeTotalEquivLengthFeet = source.PipeTotalEquivLengthFeet
                            NumberOfEquivLengthTypes = source.NumberOfEquivLengthTypes
                            For jj = 0 To 7
                                PipeEquivLengthTableQuantities(jj) = source.PipeEquivLengthTableQuantities(jj)
                            Next jj
                        Else
                            ' Otherwise equivalent lengths are switched off, and their total,
                            ' count and table entries 1 to 7 and 0 are set to zero. The losses
                            ' combo then decides how the loss list changes.
                            ShowEquivalentLengths = False
                            'if the other pipe is not use frictional losses
                            NumberOfEquivLengthTypes = 0
                            PipeTotalEquivLengthFeet = 0
                            'reset store values
                            For jj = 1 To 7
                                PipeEquivLengthTableQuantities(jj) = 0
                            Next jj
                            PipeEquivLengthTableQuantities(0) = 0
                            If GetGEPipeGridComboListEnum(gePipeLossesComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                                Losses = source.Losses
                                PipeLossString = source.PipeLossString
                            ElseIf GetGEPipeGridComboListEnum(gePipeLossesComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                                ' Add and remove hand CombineLossesFromPipe and
                                ' RemoveLossesFromPipe the source's PipeIndex rather than the pipe
                                ' object. A combo option that is not recognised only calls
                                ' WriteLog and leaves the losses as cleared above.
                                CombineLossesFromPipe(SourcePipe.PipeIndex)
                            ElseIf GetGEPipeGridComboListEnum(gePipeLossesComboText) = geGridComboActionOptionsEnum.gecRemoveExisting Then
                                RemoveLossesFromPipe(SourcePipe.PipeIndex)
                            Else
                                WriteLog()
                            End If
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistDesignFactor
                        ' Only the input-stage entry, indexed by diaInput, is copied; other
                        ' entries of DesignFactor are not touched.
                        DesignFactor(diaChangeEnum.diaInput) = source.DesignFactor(diaChangeEnum.diaInput)

                    Case Pipe_Cls.pipelistItems.pipelistDesignFactorLoss
                        DesignFactorLosses = source.DesignFactorLosses

                    Case Pipe_Cls.pipelistItems.pipelistDesignFactorHeatTransfer
                        DesignFactorHeatTransfer = source.DesignFactorHeatTransfer

                    Case Pipe_Cls.pipelistItems.pipelistNumParallelPipes
                        NumParallelPipes = source.NumParallelPipes

                    Case Pipe_Cls.pipelistItems.pipelistScalingFactor
                        ' As with the design factor, only the diaInput entry of ScalingFactor is
                        ' copied.
                        ScalingFactor(diaChangeEnum.diaInput) = source.ScalingFactor(diaChangeEnum.diaInput)

                    Case Pipe_Cls.pipelistItems.pipelistPartialFull
                        PartialFullPct = source.PartialFullPct

                    Case Pipe_Cls.pipelistItems.pipelistReferencePressure
                        ' Type, value, units and location are copied as a group, so the reference
                        ' pressure is described entirely by the source.
                        ReferencePressureType = source.ReferencePressureType
                        ReferencePressure = source.ReferencePressure
                        ReferencePressureUnits = source.ReferencePressureUnits
                        ReferencePressureLocation = source.ReferencePressureLocation

                    Case Pipe_Cls.pipelistItems.pipelistSysProps, Pipe_Cls.pipelistItems.pipelistSysPropPress,
                        Pipe_Cls.pipelistItems.pipelistSysPropDen, Pipe_Cls.pipelistItems.pipelistSysPropVisc,
                        Pipe_Cls.pipelistItems.pipelistSysPropVP, Pipe_Cls.pipelistItems.pipelistHTModel,
                        Pipe_Cls.pipelistItems.pipelistSysPropU, Pipe_Cls.pipelistItems.pipelistSysPropHCoef,
                        Pipe_Cls.pipelistItems.pipelistAmbTemp, Pipe_Cls.pipelistItems.pipelistSysPropBulkMod,
                        Pipe_Cls.pipelistItems.pipelistHeatFlux, Pipe_Cls.pipelistItems.pipelistHeatTrace

                        'Properties require that pipes have the same HeatTransferModel.  Only apply change if the HT model for
                        '   all selected pipes are the same as the source pipe.

                        Select Case DataGrid.RowData(ii)
                            ' The inner Select picks the actual field from the same RowData. Row
                            ' types in this group that have no inner Case, such as
                            ' pipelistSysProps, reach no assignment.
                            Case Pipe_Cls.pipelistItems.pipelistHTModel
                                ' Compared before the model is overwritten, since after the
                                ' assignment the two would always be equal.
                                Dim bHTModelChanged As Boolean = (HeatTransferModel <> source.HeatTransferModel)
                                HeatTransferModel = source.HeatTransferModel
                                'transfer system properites if the source model changes from no HT
                                If bHTModelChanged And (source.HeatTransferModel = HT.Convection Or source.HeatTransferModel = HT.Convection_HeatFlux Or source.HeatTransferModel = HT.Convection_HeatTrace Or source.HeatTransferModel = HT.BuriedPipe) Then
                                    ' Reached only when the model actually changes and the source
                                    ' model is convective, convective with heat flux, convective
                                    ' with heat trace, or buried. Changing to any other model, or
                                    ' setting the same model again, copies just HeatTransferModel.
                                    ' All six resistance layers and their shared units are copied,
                                    ' so the new model starts with the source's complete set.
                                    mvarHTResistance(1).CopyMeFrom(source.HTResistance(1))
                                    mvarHTResistance(2).CopyMeFrom(source.HTResistance(2))
                                    mvarHTResistance(3).CopyMeFrom(source.HTResistance(3))
                                    mvarHTResistance(4).CopyMeFrom(source.HTResistance(4))
                                    mvarHTResistance(5).CopyMeFrom(source.HTResistance(5))
                                    mvarHTResistance(6).CopyMeFrom(source.HTResistance(6))
                                    U_Units = source.U_Units
                                    ConductivityUnits = source.ConductivityUnits
                                    ThicknessUnits = source.ThicknessUnits

                                    ' Flux and trace settings depend on the source model. Heat
                                    ' flux with convection copies the flux value and units. Heat
                                    ' trace copies TraceType and then either the flux values or
                                    ' the power and turns per length.
                                    If source.HeatTransferModel = HT.Convection_HeatFlux Then
                                        HeatFluxWithConvection = source.HeatFluxWithConvection
                                        HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits

                                    ElseIf source.HeatTransferModel = HT.Convection_HeatTrace Then
                                        TraceType = source.TraceType
                                        If source.TraceType = TraceTypeEnum.Flux Then
                                            HeatFluxWithConvection = source.HeatFluxWithConvection
                                            HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits
                                        Else
                                            PowerPerLen = source.PowerPerLen
                                            PowerPerLenUnits = source.PowerPerLenUnits
                                            NumTurnsPerLen = source.NumTurnsPerLen
                                            NumTurnsPerLenUnits = source.NumTurnsPerLenUnits
                                        End If
                                    End If
                                End If

                            Case Pipe_Cls.pipelistItems.pipelistAmbTemp
                                ' Tests this pipe's model, which an earlier HT model row in the
                                ' same grid may already have changed. Under the constant heat flux
                                ' and fixed heat rate models, the ambient temperature is refused
                                ' with a message.
                                If HeatTransferModel = HT.HeatFlux Or
                                        HeatTransferModel = HT.FixedHeatRate Then
                                    mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", Ambient Temperature changes were Not applied because neither the Isothermal nor Convective heat transfer models were Set."
                                    AddStringToErrorArray(mvarErrorString)
                                    BadChange = True
                                Else 'must be convective or isothermal
                                    AmbientTemperature = source.AmbientTemperature
                                    AmbientTemperatureUnits = source.AmbientTemperatureUnits
                                End If
                            ' U is accepted only when this pipe uses heat flux or fixed heat rate
                            ' and the source uses the same model; each refusal records a different
                            ' message. In the accepted branch, U_Units is set to "None" before U
                            ' is written and to the source's units afterwards, so U is assigned
                            ' while the units are blank.
                            Case Pipe_Cls.pipelistItems.pipelistSysPropU
                                'Only Apply heat transfer change if constant heat flux heat transfer model is set
                                If HeatTransferModel <> HT.HeatFlux And
                                        HeatTransferModel <> HT.FixedHeatRate Then
                                    mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", Heat flux/rate changes were Not applied because the Constant Heat Flux/Rate heat transfer model was Not Set."
                                    AddStringToErrorArray(mvarErrorString)
                                    BadChange = True
                                ElseIf source.HeatTransferModel <> HeatTransferModel Then
                                    AddStringToErrorArray("Heat Transfer Model has to match source pipe in order to transfer specific Heat Transfer units.")
                                    BadChange = True
                                Else
                                    U_Units = "None"
                                    U = source.U
                                    U_Units = source.U_Units
                                End If

                            Case Pipe_Cls.pipelistItems.pipelistHeatFlux
                                'If we just happen to copy heat flux value then just apply the value.  This is a cross
                                '   the board applied value.  Changing HT models is not required
                                HeatFluxWithConvection = source.HeatFluxWithConvection
                                HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits
                            Case Pipe_Cls.pipelistItems.pipelistHeatTrace
                                ' The heat trace row copies the heat flux value and units, the
                                ' same fields as the heat flux row above.
                                HeatFluxWithConvection = source.HeatFluxWithConvection
                                HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits
                            Case Pipe_Cls.pipelistItems.pipelistTraceType
                                TraceType = source.TraceType
                            Case Pipe_Cls.pipelistItems.pipelistPowerPerLen
                                PowerPerLen = source.PowerPerLen
                                PowerPerLenUnits = source.PowerPerLenUnits
                            Case Pipe_Cls.pipelistItems.pipelistNumTurnsPerLen
                                NumTurnsPerLen = source.NumTurnsPerLen
                                NumTurnsPerLenUnits = source.NumTurnsPerLenUnits
                        End Select

                    Case Pipe_Cls.pipelistItems.pipelistInsulationType, Pipe_Cls.pipelistItems.pipelistInsulationSource,
                        Pipe_Cls.pipelistItems.pipelistInsulationThickness
                        ' Set flag for insudation source choice.  If the material is unspecified in the receiving pipe then
                        '   we cannot choose a database insulation.  Set an error flag to avoid.  When this changes to pick the insulation
                        '   instead of the pipe adjust the GetPIpeMJST function to a static value that carries the results in the
                        '   pipe class because we only need to check the definintion of the referring pipe.
                        InsulationChangeBlocked = False
                        ' Only a database-sourced layer 3 conductivity needs a material. This
                        ' pipe's material index is looked up, and when it is zero the row is
                        ' refused with a message. Defined conductivities pass without a lookup.
                        If source.HTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarSource Then
                            GetPipeMST(Material, Size, MaterialType, SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex)
                            If SourcePipeMaterialIndex = Nothing Then
                                mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", Insulation data changes were Not applied because the pipe has no material defined."
                                AddStringToErrorArray(mvarErrorString)
                                BadChange = True
                                InsulationChangeBlocked = True
                            End If
                        End If
                        'if the changes to the insulation are allowed then apply the fields
                        If Not InsulationChangeBlocked Then
                            ' Whichever of the three insulation rows is checked, the model, the
                            ' layer 3 Applied flag and full copies of layers 1, 2 and 6 are
                            ' applied. Checking all three rows repeats this identical copy. The
                            ' inner Select then copies only the field that the row names.
                            HeatTransferModel = source.HeatTransferModel
                            mvarHTResistance(3).Applied = source.HTResistance(3).Applied
                            mvarHTResistance(1).CopyMeFrom(source.HTResistance(1))
                            mvarHTResistance(2).CopyMeFrom(source.HTResistance(2))
                            mvarHTResistance(6).CopyMeFrom(source.HTResistance(6))
                            Select Case DataGrid.RowData(ii)
                                Case Pipe_Cls.pipelistItems.pipelistInsulationType
                                    mvarHTResistance(3).InternalResistanceFlag = source.HTResistance(3).InternalResistanceFlag
                                Case Pipe_Cls.pipelistItems.pipelistInsulationSource
                                    ' A database-sourced insulation brings its thickness and
                                    ' thickness units along with the source name. A defined one
                                    ' copies only the source type and name.
                                    If source.HTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarSource Then
                                        mvarHTResistance(3).ConductivitySourceType = source.HTResistance(3).ConductivitySourceType
                                        mvarHTResistance(3).ConductivitySourceName = source.HTResistance(3).ConductivitySourceName
                                        mvarHTResistance(3).Thickness = source.HTResistance(3).Thickness
                                        ThicknessUnits = source.ThicknessUnits
                                    Else
                                        mvarHTResistance(3).ConductivitySourceType = source.HTResistance(3).ConductivitySourceType
                                        mvarHTResistance(3).ConductivitySourceName = source.HTResistance(3).ConductivitySourceName
                                    End If

                                Case Pipe_Cls.pipelistItems.pipelistInsulationThickness
                                    mvarHTResistance(3).Thickness = source.HTResistance(3).Thickness
                                    ThicknessUnits = source.ThicknessUnits
                            End Select
                        End If


                    Case Pipe_Cls.pipelistItems.pipelistHTResistance
                        ' Resistance rows need this pipe to use one of the four convective or
                        ' buried models. The test is on this pipe's current model, not the
                        ' source's.
                        If HeatTransferModel <> HT.Convection _
                                And HeatTransferModel <> HT.Convection_HeatFlux _
                                And HeatTransferModel <> HT.Convection_HeatTrace _
                                And HeatTransferModel <> HT.BuriedPipe Then
                            mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", Heat transfer resistance data changes were Not applied because the Convective heat transfer model was Not Set."
                            AddStringToErrorArray(mvarErrorString)
                            BadChange = True
                        Else
                            'if the isolated pipe is changing internal HT resistance make sure the insulaiton MST provided still exists
                            ' for the selected pipe.  If it no longer exists then return an error condition and do not change.
                            'Technically this could be done for any pipe type change.  However, if we changed all isolated pipes and they
                            ' have a variety of materials then we would have missed changing some of them.  By checking only for
                            ' isolated pipes we can better control the change and inform the user when a change is not made.
                            'Check for changes in the insualtion types.  If the user is switching these from internal or external
                            '   to or from a database make sure that it can be modified.  If there are parallel pipes there will
                            '   be multiple definitiions that need to be consistent.  If the material is unspecifed these cannot be
                            '   defined by a database.
                            Select Case DataGrid.Cell(CellPropertySettings.flexcpData, ii, 2)
                                ' The column 2 data of the row says which resistance combo the row
                                ' belongs to. For the three insulation combos, all of layers 3 to
                                ' 5 of the source are checked. Each database-sourced layer found
                                ' while this pipe has no material index adds its own message, so
                                ' up to three messages can result.
                                Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo, geEditGridComboBoxesEnum.gePipeHTInsulation2Combo,
                                    geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                    InsulationChangeBlocked = False
                                    For HTInsulationPipeNumber = 3 To 5
                                        If source.HTResistance(HTInsulationPipeNumber).ConductivitySourceType = htResVarUsageEnum.htResVarSource Then
                                            GetPipeMST(Material, Size, MaterialType, SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex)
                                            If SourcePipeMaterialIndex = Nothing Then
                                                mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", Insulation data changes were Not applied because the pipe has no material defined."
                                                AddStringToErrorArray(mvarErrorString)
                                                BadChange = True
                                                InsulationChangeBlocked = True
                                            End If
                                        End If
                                    Next HTInsulationPipeNumber
                            End Select

                            'if the pipe is specifed then go through the changes of each insulation layer.
                            ResistanceGeometry = source.ResistanceGeometry
                            ' Like the ResistanceGeometry copy just above, the flux or trace data
                            ' below are copied for every resistance row, including one whose
                            ' insulation change was blocked.
                            If HeatTransferModel = HT.Convection_HeatFlux Then
                                HeatFluxWithConvection = source.HeatFluxWithConvection
                                HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits
                            ElseIf HeatTransferModel = HT.Convection_HeatTrace Then
                                TraceType = source.TraceType
                                If source.TraceType = TraceTypeEnum.Flux Then
                                    HeatFluxWithConvection = source.HeatFluxWithConvection
                                    HeatFluxWithConvectionUnits = source.HeatFluxWithConvectionUnits
                                Else
                                    PowerPerLen = source.PowerPerLen
                                    PowerPerLenUnits = source.PowerPerLenUnits
                                    NumTurnsPerLen = source.NumTurnsPerLen
                                    NumTurnsPerLenUnits = source.NumTurnsPerLenUnits
                                End If
                            End If

                            'Apply the remaining resistances
                            Select Case DataGrid.Cell(CellPropertySettings.flexcpData, ii, 2)

                                ' The same column 2 value now picks the layer, and the text of
                                ' that layer's combo picks the action. Replace copies the whole
                                ' layer, the pick options copy one property, and the inactivate
                                ' and area-ratio options change one setting. The internal fluid
                                ' combo edits layer 1.
                                Case geEditGridComboBoxesEnum.gePipeHTFluidInternalCombo
                                    Select Case GetGEPipeGridComboListEnum(gePipeHTFluidInternalComboText)
                                        Case geGridComboActionOptionsEnum.gecReplaceAll
                                            mvarHTResistance(1).CopyMeFrom(source.HTResistance(1))
                                        Case geGridComboActionOptionsEnum.gecPickConvection
                                            mvarHTResistance(1).ConductivitySourceType = source.HTResistance(1).ConductivitySourceType
                                            mvarHTResistance(1).ConvectionCoeff = source.HTResistance(1).ConvectionCoeff
                                            ' When the source's layer 1 is database-sourced and
                                            ' the U units differ, layer 6's convection coefficient
                                            ' is rescaled into the source's U units before U_Units
                                            ' is switched, so the value keeps its physical size.
                                            ' With a to-base factor of 0.176 for this pipe's units
                                            ' and a from-base factor of 1 for the source's, a
                                            ' coefficient of 10 becomes 1.76.
                                            If U_Units <> source.U_Units And source.HTResistance(1).ConductivitySourceType = htResVarUsageEnum.htResVarSource Then
                                                mvarHTResistance(6).ConvectionCoeff = mvarHTResistance(6).ConvectionCoeff * Convert_To_Btu_p_hr_ft2_R(U_Units) * Convert_From_Btu_p_hr_ft2_R(source.U_Units)
                                                U_Units = source.U_Units
                                            End If
                                        Case geGridComboActionOptionsEnum.gecInactivate
                                            mvarHTResistance(1).Applied = True
                                        Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                            mvarHTResistance(1).HTAreaRatio = source.HTResistance(1).HTAreaRatio
                                    End Select

                                Case geEditGridComboBoxesEnum.gePipeHTPipeWallCombo
                                    Select Case GetGEPipeGridComboListEnum(gePipeHTPipeWallComboText)
                                        ' Thickness and conductivity units are shared by all
                                        ' layers. After layer 2 is copied in the source's units,
                                        ' layers 3 to 5 are rescaled into those units before the
                                        ' shared unit is switched. With a to-feet factor of 1/12
                                        ' and a from-feet factor of 1, a thickness of 6 becomes
                                        ' 0.5. When the current units are "None", nothing is
                                        ' rescaled and only the unit name is adopted.
                                        Case geGridComboActionOptionsEnum.gecReplaceAll
                                            mvarHTResistance(2).CopyMeFrom(source.HTResistance(2))
                                            If ThicknessUnits <> source.ThicknessUnits Then
                                                If ThicknessUnits <> "None" Then
                                                    mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                End If
                                                ThicknessUnits = source.ThicknessUnits
                                            End If
                                            If ConductivityUnits <> source.ConductivityUnits Then
                                                If ConductivityUnits <> "None" Then
                                                    ' Only layers whose conductivity is a defined number
                                                    ' (htResVarDefined) are rescaled, and
                                                    ' database-sourced layers are left as they are.
                                                    ' Layer 6 is rescaled only under the buried pipe
                                                    ' model.
                                                    If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If HeatTransferModel = HT.BuriedPipe Then mvarHTResistance(6).Conductivity = mvarHTResistance(6).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                End If
                                                ConductivityUnits = source.ConductivityUnits
                                            End If

                                        Case geGridComboActionOptionsEnum.gecPickConductivity
                                            mvarHTResistance(2).ConductivitySourceType = source.HTResistance(2).ConductivitySourceType
                                            ' A defined conductivity copies the number, and a
                                            ' database-sourced one copies the source name. The
                                            ' shared conductivity units are then aligned by
                                            ' rescaling layers 3 to 5; layer 6 is not rescaled in
                                            ' this branch.
                                            If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then
                                                mvarHTResistance(2).Conductivity = source.HTResistance(2).Conductivity
                                            Else
                                                mvarHTResistance(2).ConductivitySourceName = source.HTResistance(2).ConductivitySourceName
                                            End If
                                            If ConductivityUnits <> source.ConductivityUnits Then
                                                If ConductivityUnits <> "None" Then
                                                    If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                End If
                                                ConductivityUnits = source.ConductivityUnits
                                            End If

                                        Case geGridComboActionOptionsEnum.gecPickThickness
                                            ' Same pattern for thickness alone: layer 2 takes the
                                            ' source thickness, and layers 3 to 5 are rescaled
                                            ' before ThicknessUnits is switched.
                                            mvarHTResistance(2).Thickness = source.HTResistance(2).Thickness
                                            If ThicknessUnits <> source.ThicknessUnits Then
                                                If ThicknessUnits <> "None" Then
                                                    mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                End If
                                                ThicknessUnits = source.ThicknessUnits
                                            End If
                                        Case geGridComboActionOptionsEnum.gecInactivate
                                            mvarHTResistance(2).Applied = True
                                        Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                            mvarHTResistance(2).HTAreaRatio = source.HTResistance(2).HTAreaRatio
                                    End Select

                                Case geEditGridComboBoxesEnum.gePipeHTInsulation1Combo
                                    ' Skipped entirely when the insulation check above blocked
                                    ' this row. Otherwise it follows the pipe wall pattern, with
                                    ' layer 3 copied and layers 2, 4 and 5 rescaled when units
                                    ' differ.
                                    If Not InsulationChangeBlocked Then
                                        Select Case GetGEPipeGridComboListEnum(gePipeHTInsulation1ComboText)
                                            Case geGridComboActionOptionsEnum.gecReplaceAll
                                                mvarHTResistance(3).CopyMeFrom(source.HTResistance(3))
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecPickConductivity
                                                mvarHTResistance(3).ConductivitySourceType = source.HTResistance(3).ConductivitySourceType
                                                If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then
                                                    mvarHTResistance(3).Conductivity = source.HTResistance(3).Conductivity
                                                Else
                                                    mvarHTResistance(3).ConductivitySourceName = source.HTResistance(3).ConductivitySourceName
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If

                                            Case geGridComboActionOptionsEnum.gecPickThickness
                                                mvarHTResistance(3).Thickness = source.HTResistance(3).Thickness
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecAddExisting
                                                ' Add copies layer 3 only when its Applied flag is
                                                ' not True, and records the outcome in ValidMSTData:
                                                ' False after a copy, True when nothing was copied.
                                                ' The Insulation 2 and 3 add branches later copy
                                                ' their layers only while ValidMSTData is False.
                                                If mvarHTResistance(3).Applied <> True Then
                                                    'check for MST of the source material
                                                    'if there is none use the non-specified definition already in the pipe
                                                    ValidMSTData = False
                                                    mvarHTResistance(3).CopyMeFrom(source.HTResistance(3))
                                                Else
                                                    'if this resistance is inactivated do not allow any change (user must first change inactivation)
                                                    ValidMSTData = True
                                                End If
                                            Case geGridComboActionOptionsEnum.gecInactivate
                                                mvarHTResistance(3).Applied = True
                                            Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                                mvarHTResistance(3).HTAreaRatio = source.HTResistance(3).HTAreaRatio
                                        End Select
                                    End If

                                ' Layer 4 follows the same pattern as layer 3, rescaling layers 2,
                                ' 3 and 5 when units differ.
                                Case geEditGridComboBoxesEnum.gePipeHTInsulation2Combo
                                    If Not InsulationChangeBlocked Then
                                        Select Case GetGEPipeGridComboListEnum(gePipeHTInsulation2ComboText)
                                            Case geGridComboActionOptionsEnum.gecReplaceAll
                                                mvarHTResistance(4).CopyMeFrom(source.HTResistance(4))
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecPickConductivity
                                                mvarHTResistance(4).ConductivitySourceType = source.HTResistance(4).ConductivitySourceType
                                                If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then
                                                    mvarHTResistance(4).Conductivity = source.HTResistance(4).Conductivity
                                                Else
                                                    mvarHTResistance(4).ConductivitySourceName = source.HTResistance(4).ConductivitySourceName
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If

                                            Case geGridComboActionOptionsEnum.gecPickThickness
                                                mvarHTResistance(4).Thickness = source.HTResistance(4).Thickness
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(5).Thickness = mvarHTResistance(5).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecAddExisting
                                                ' Copies layer 4 only while ValidMSTData is False.
                                                ' That holds both after an Insulation 1 add that
                                                ' copied and when no Insulation 1 add has run in
                                                ' this call.
                                                If Not ValidMSTData Then mvarHTResistance(4).CopyMeFrom(source.HTResistance(4))
                                            Case geGridComboActionOptionsEnum.gecInactivate
                                                mvarHTResistance(4).Applied = True
                                            Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                                mvarHTResistance(4).HTAreaRatio = source.HTResistance(4).HTAreaRatio
                                        End Select
                                    End If


                                ' Layer 5 follows the same pattern, rescaling layers 2, 3 and 4
                                ' when units differ.
                                Case geEditGridComboBoxesEnum.gePipeHTInsulation3Combo
                                    If Not InsulationChangeBlocked Then
                                        Select Case GetGEPipeGridComboListEnum(gePipeHTInsulation3ComboText)
                                            Case geGridComboActionOptionsEnum.gecReplaceAll
                                                mvarHTResistance(5).CopyMeFrom(source.HTResistance(5))
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecPickConductivity
                                                mvarHTResistance(5).ConductivitySourceType = source.HTResistance(5).ConductivitySourceType
                                                If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then
                                                    mvarHTResistance(5).Conductivity = source.HTResistance(5).Conductivity
                                                Else
                                                    mvarHTResistance(5).ConductivitySourceName = source.HTResistance(5).ConductivitySourceName
                                                End If
                                                If ConductivityUnits <> source.ConductivityUnits Then
                                                    If ConductivityUnits <> "None" Then
                                                        If mvarHTResistance(2).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(2).Conductivity = mvarHTResistance(2).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                        If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    End If
                                                    ConductivityUnits = source.ConductivityUnits
                                                End If

                                            Case geGridComboActionOptionsEnum.gecPickThickness
                                                mvarHTResistance(5).Thickness = source.HTResistance(5).Thickness
                                                If ThicknessUnits <> source.ThicknessUnits Then
                                                    If ThicknessUnits <> "None" Then
                                                        mvarHTResistance(2).Thickness = mvarHTResistance(2).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(3).Thickness = mvarHTResistance(3).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                        mvarHTResistance(4).Thickness = mvarHTResistance(4).Thickness * Convert_To_Feet(ThicknessUnits) * Convert_From_Feet(source.ThicknessUnits)
                                                    End If
                                                    ThicknessUnits = source.ThicknessUnits
                                                End If
                                            Case geGridComboActionOptionsEnum.gecAddExisting
                                                If Not ValidMSTData Then mvarHTResistance(5).CopyMeFrom(source.HTResistance(5))
                                            Case geGridComboActionOptionsEnum.gecInactivate
                                                mvarHTResistance(5).Applied = True
                                            Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                                mvarHTResistance(5).HTAreaRatio = source.HTResistance(5).HTAreaRatio
                                        End Select
                                    End If

                                ' The external combo edits layer 6. When the U units differ, layer
                                ' 1's convection coefficient is rescaled into the source's U units
                                ' unless it holds -1, which is left as it is; then U_Units is
                                ' switched.
                                Case geEditGridComboBoxesEnum.gePipeHTExternalCombo
                                    Select Case GetGEPipeGridComboListEnum(gePipeHTExternalComboText)
                                        Case geGridComboActionOptionsEnum.gecReplaceAll
                                            mvarHTResistance(6).CopyMeFrom(source.HTResistance(6))
                                            If U_Units <> source.U_Units Then
                                                If mvarHTResistance(1).ConvectionCoeff <> -1 Then
                                                    mvarHTResistance(1).ConvectionCoeff = mvarHTResistance(1).ConvectionCoeff * Convert_To_Btu_p_hr_ft2_R(U_Units) * Convert_From_Btu_p_hr_ft2_R(source.U_Units)
                                                End If
                                                U_Units = source.U_Units
                                            End If

                                        Case geGridComboActionOptionsEnum.gecPickConvection
                                            mvarHTResistance(6).ConductivitySourceType = source.HTResistance(6).ConductivitySourceType
                                            mvarHTResistance(6).ConvectionCoeff = source.HTResistance(6).ConvectionCoeff
                                            If U_Units <> source.U_Units Then
                                                If mvarHTResistance(1).ConvectionCoeff <> -1 Then
                                                    mvarHTResistance(1).ConvectionCoeff = mvarHTResistance(1).ConvectionCoeff * Convert_To_Btu_p_hr_ft2_R(U_Units) * Convert_From_Btu_p_hr_ft2_R(source.U_Units)
                                                End If
                                                U_Units = source.U_Units
                                            End If
                                        Case geGridComboActionOptionsEnum.gecInactivate
                                            mvarHTResistance(6).Applied = True
                                        Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                            mvarHTResistance(6).HTAreaRatio = source.HTResistance(6).HTAreaRatio
                                    End Select

                                ' The buried external combo reads the same combo text as the plain
                                ' external combo, but works on conductivity instead of convection.
                                ' When units differ, the defined conductivities of layers 3 to 5
                                ' are rescaled before ConductivityUnits is switched.
                                Case geEditGridComboBoxesEnum.gePipeHTExternalBuriedCombo
                                    Select Case GetGEPipeGridComboListEnum(gePipeHTExternalComboText)
                                        Case geGridComboActionOptionsEnum.gecReplaceAll
                                            mvarHTResistance(6).CopyMeFrom(source.HTResistance(6))
                                            If ConductivityUnits <> source.ConductivityUnits Then
                                                If ConductivityUnits <> "None" Then
                                                    If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If HeatTransferModel = HT.BuriedPipe Then mvarHTResistance(6).Conductivity = mvarHTResistance(6).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                End If
                                                ConductivityUnits = source.ConductivityUnits
                                            End If

                                        Case geGridComboActionOptionsEnum.gecPickConductivity
                                            ' Copies the source type and the conductivity number
                                            ' for layer 6 together, without the
                                            ' defined-or-database split used for layers 2 to 5.
                                            mvarHTResistance(6).ConductivitySourceType = source.HTResistance(6).ConductivitySourceType
                                            mvarHTResistance(6).Conductivity = source.HTResistance(6).Conductivity
                                            If ConductivityUnits <> source.ConductivityUnits Then
                                                If ConductivityUnits <> "None" Then
                                                    If mvarHTResistance(3).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(3).Conductivity = mvarHTResistance(3).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(4).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(4).Conductivity = mvarHTResistance(4).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If mvarHTResistance(5).ConductivitySourceType = htResVarUsageEnum.htResVarDefined Then mvarHTResistance(5).Conductivity = mvarHTResistance(5).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                    If HeatTransferModel = HT.BuriedPipe Then mvarHTResistance(6).Conductivity = mvarHTResistance(6).Conductivity * Convert_To_Btu_p_hr_ft_R(ConductivityUnits) * Convert_From_Btu_p_hr_ft_R(source.ConductivityUnits)
                                                End If
                                                ConductivityUnits = source.ConductivityUnits
                                            End If

                                        Case geGridComboActionOptionsEnum.gecInactivate
                                            mvarHTResistance(6).Applied = True
                                        Case geGridComboActionOptionsEnum.gecUseHTAreaRatio
                                            mvarHTResistance(6).HTAreaRatio = source.HTResistance(6).HTAreaRatio
                                    End Select
                            End Select
                        End If

                        ' Add ambient veolocity changes - 09/03/2019
                    Case Pipe_Cls.pipelistItems.pipelistFluidVelocity
                        ' Layer 6 is taken from the source only when this pipe's ambient
                        ' convection coefficient is not -1. This pipe's own HTAreaRatio is saved
                        ' and put back, so the copy does not change it. When AmbientFluidType is
                        ' not 1, the ambient fluid is then reset to the fixed values assigned
                        ' below. The velocity and its units are copied in every case.
                        If mvarAmbientConvectionCoef <> -1 Then
                            Dim dtAreaRatio As Single = mvarHTResistance(6).HTAreaRatio
                            mvarHTResistance(6).CopyMeFrom(source.HTResistance(6))
                            mvarHTResistance(6).HTAreaRatio = dtAreaRatio
                            If AmbientFluidType <> 1 Then
                                AmbientFluidDB = 6
                                AmbientFluidType = 0
                                AmbientFluidName = "AIR"
                                AmbientFluidID = 2810321184
                                AmbientFluidPhase = 1
                            End If
                        End If
                        AmbientFluidVelocity = source.AmbientFluidVelocity
                        AmbientFluidVelocityUnits = source.AmbientFluidVelocityUnits
                    Case Pipe_Cls.pipelistItems.pipelisetAmbientFluid
                        ' The five ambient fluid fields are copied as a group, so database, type,
                        ' name, ID and phase all come from the source.
                        AmbientFluidDB = source.AmbientFluidDB
                        AmbientFluidType = source.AmbientFluidType
                        AmbientFluidName = source.AmbientFluidName
                        AmbientFluidID = source.AmbientFluidID
                        AmbientFluidPhase = source.AmbientFluidPhase

                    Case Pipe_Cls.pipelistItems.pipelistBuriedPipeDepth
                        ' Burial depth is stored as the thickness of resistance layer 6. The
                        ' source's private field is read directly, which a class may do on another
                        ' instance of itself.
                        mvarHTResistance(6).Thickness = source.mvarHTResistance(6).Thickness
                        PipeSoilDepthUnits = source.PipeSoilDepthUnits

                    Case Pipe_Cls.pipelistItems.pipelistInitFlow
                        ' Replace always copies the initial flow. Add copies it only when this
                        ' pipe has no initial flow units yet, so an existing initial flow is kept.
                        ' Any other combo option leaves the initial flow as it is.
                        If GetGEPipeGridComboListEnum(gePipeInitialFlowComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            InitialFlowType = source.InitialFlowType
                            InitialFlow = source.InitialFlow
                            InitialFlowUnits = source.InitialFlowUnits
                        ElseIf GetGEPipeGridComboListEnum(gePipeInitialFlowComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            If Not UnitsExist(InitialFlowUnits) Then
                                InitialFlowType = source.InitialFlowType
                                InitialFlow = source.InitialFlow
                                InitialFlowUnits = source.InitialFlowUnits
                            End If
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistOptFlag
                        OptimizeFlag = source.OptimizeFlag

                    ' A new range name is adopted when it differs. This pipe's current material,
                    ' size and type are then tested against that range. When they fall outside it,
                    ' the violation flag is set and the source's material, size and type are
                    ' written directly. After the loop, ChkPipeMSTConsistency decides whether they
                    ' stay or the entry snapshot is restored.
                    Case Pipe_Cls.pipelistItems.pipelistOptSize
                        'size options include a string and a constraint control.
                        'Only set the string control if unspecified.
                        'Do not allow the change if the material and size is not in
                        '   the available set or range.
                        If PipeSizeRangeName <> source.PipeSizeRangeName Then
                            PipeSizeRangeName = source.PipeSizeRangeName
                            bAllowReCalc = True
                        End If
                        If Not MSTInRangeSet(Material, Size, MaterialType, PipeSizeRangeName) Then
                            bMaterialConstraintsViolated = True
                            Material = source.Material
                            Size = source.Size
                            MaterialType = source.MaterialType
                        End If
                        'material type and size not changed based on range set codes.

                    Case Pipe_Cls.pipelistItems.pipelistOptZeroInitalCost
                        ZeroCostIfOptIsInitial = source.ZeroCostIfOptIsInitial

                    Case Pipe_Cls.pipelistItems.pipelistCostDBsUsed
                        ' Replace rebuilds the cost database list from the source in order. Add
                        ' appends each source entry whose description is not already present, so
                        ' this call never adds a description twice. Remove deletes, by
                        ' description, each source entry that is present.
                        If GetGEPipeGridComboListEnum(gePipeCostDBComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            ClearAllCostDBs()
                            For jj = 1 To source.NumCostDBsUsed
                                AddCostDB(source.CostDBDesc(jj))
                            Next jj
                        ElseIf GetGEPipeGridComboListEnum(gePipeCostDBComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            'get the number of databases to add
                            For kk = 1 To source.NumCostDBsUsed
                                'check if the database description is already in the pipe. if not add it
                                Dim bFound As Boolean = False
                                For jj = 1 To NumCostDBsUsed
                                    If CostDBDesc(jj) = source.CostDBDesc(kk) Then
                                        bFound = True
                                        Exit For
                                    End If
                                Next jj
                                If Not bFound Then
                                    AddCostDB(source.CostDBDesc(kk))
                                End If
                            Next kk
                        ElseIf GetGEPipeGridComboListEnum(gePipeCostDBComboText) = geGridComboActionOptionsEnum.gecRemoveExisting Then
                            For kk = 1 To source.NumCostDBsUsed
                                For jj = 1 To NumCostDBsUsed
                                    If CostDBDesc(jj) = source.CostDBDesc(kk) Then
                                        ' Exit For leaves the inner loop right after a removal.
                                        ' The For bound NumCostDBsUsed was fixed when the loop
                                        ' started, so continuing past a removal would step through
                                        ' a list that has just shrunk.
                                        RemoveCostDB(source.CostDBDesc(kk))
                                        Exit For
                                    End If
                                Next jj
                            Next kk
                        End If

                    ' Cost multipliers of all types share one unit. When the source uses a
                    ' different unit, every multiplier, not only the material ones, is first
                    ' converted into the source's unit and the unit is switched. Only the
                    ' material-type entries are then overwritten with the source's values. With a
                    ' to-decimal factor of 0.01 and a from-decimal factor of 1, a multiplier of
                    ' 150 becomes 1.5.
                    Case Pipe_Cls.pipelistItems.pipelistCostMultMaterial
                        'use the source cost multiplue if the units on the source and stored
                        '   pipe cost multipliers are the same.  Otherwise we need to
                        '   convert the internal cost multipliers to the units of the source pipe
                        If source.CostMultUnits <> mvarCostMultUnits Then
                            For ListItem = 1 To mvarNumCostMults
                                Dim tempCostMult As Single = GetCostMult(mvarCostMultType(ListItem))
                                Dim CostMultiplierValue As Single = tempCostMult * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(source.CostMultUnits)
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            Next ListItem
                            mvarCostMultUnits = source.CostMultUnits
                        End If
                        For ListItem = 1 To mvarNumCostMults
                            If mvarCostMultType(ListItem) = optobjCostTypeEnum.optobjCostTypeMaterial Then
                                Dim CostMultiplierValue As Single = source.GetCostMult(mvarCostMultType(ListItem))
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            End If
                        Next ListItem
                    Case Pipe_Cls.pipelistItems.pipelistCostMultInstall
                        ' Same shared-unit conversion as the material row; afterwards only the
                        ' installation-type entries are taken from the source.
                        If source.CostMultUnits <> mvarCostMultUnits Then
                            For ListItem = 1 To mvarNumCostMults
                                Dim tempCostMult As Single = GetCostMult(mvarCostMultType(ListItem))
                                Dim CostMultiplierValue As Single = tempCostMult * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(source.CostMultUnits)
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            Next ListItem
                            mvarCostMultUnits = source.CostMultUnits
                        End If
                        For ListItem = 1 To mvarNumCostMults
                            If mvarCostMultType(ListItem) = optobjCostTypeEnum.optobjCostTypeInstallation Then
                                Dim CostMultiplierValue As Single = source.GetCostMult(mvarCostMultType(ListItem))
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            End If
                        Next ListItem

                    Case Pipe_Cls.pipelistItems.pipelistCostMultMaint
                        ' Same shared-unit conversion as the material row; afterwards only the
                        ' maintenance-type entries are taken from the source.
                        If source.CostMultUnits <> mvarCostMultUnits Then
                            For ListItem = 1 To mvarNumCostMults
                                Dim tempCostMult As Single = GetCostMult(mvarCostMultType(ListItem))
                                Dim CostMultiplierValue As Single = tempCostMult * Convert_To_Decimal(mvarCostMultUnits) * Convert_From_decimal(source.CostMultUnits)
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            Next ListItem
                            mvarCostMultUnits = source.CostMultUnits
                        End If
                        For ListItem = 1 To mvarNumCostMults
                            If mvarCostMultType(ListItem) = optobjCostTypeEnum.optobjCostTypeMaintenance Then
                                Dim CostMultiplierValue As Single = source.GetCostMult(mvarCostMultType(ListItem))
                                SetCostMult(mvarCostMultType(ListItem), CostMultiplierValue)
                            End If
                        Next ListItem
                    ' A checked additional-loss cost row changes nothing.
                    Case Pipe_Cls.pipelistItems.pipelistCostMultAddLoss
                    Case Pipe_Cls.pipelistItems.pipelistServiceStart
                        ' Start and end share ServiceUnits. When the source's unit differs, this
                        ' pipe's end time is converted into the source's unit before the unit is
                        ' switched; the value -9999 is left unconverted. With a to-seconds factor
                        ' of 3600 and a from-seconds factor of 1, an end of 2 becomes 7200. Only
                        ' the start value is taken from the source.
                        If source.ServiceUnits <> ServiceUnits Then
                            If ServiceEnd <> -9999 Then
                                Dim tempSingle As Single = ServiceEnd
                                ServiceEnd = tempSingle * Convert_To_seconds(ServiceUnits) * Convert_From_seconds(source.ServiceUnits)
                            End If
                        End If
                        ServiceUnits = source.ServiceUnits
                        ServiceStart = source.ServiceStart
                    Case Pipe_Cls.pipelistItems.pipelistServiceEnd
                        ' Mirror of the start row: the kept start time is converted, then the end
                        ' value and units are copied.
                        If source.ServiceUnits <> ServiceUnits Then
                            If ServiceStart <> -9999 Then
                                Dim tempSingle As Single = ServiceStart
                                ServiceStart = tempSingle * Convert_To_seconds(ServiceUnits) * Convert_From_seconds(source.ServiceUnits)
                            End If
                        End If
                        ServiceUnits = source.ServiceUnits
                        ServiceEnd = source.ServiceEnd

                    Case Pipe_Cls.pipelistItems.pipelistOptConstraint
                        ' Replace clears the constraint list and rebuilds it by name. Add skips
                        ' names that FindConstraint already reports, passing a literal 0 because
                        ' only the Boolean result matters. Remove uses the index that
                        ' FindConstraint fills in. Any other option only calls WriteLog.
                        If GetGEPipeGridComboListEnum(gePipeConstraintsComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            ClearConstraints()
                            SourceNumConstraints = source.NumConstraints
                            For ListItem = 1 To SourceNumConstraints
                                thisConstraintName = source.ConstraintName(ListItem)
                                AddConstraint(thisConstraintName)
                            Next ListItem
                        ElseIf GetGEPipeGridComboListEnum(gePipeConstraintsComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            SourceNumConstraints = source.NumConstraints
                            For ListItem = 1 To SourceNumConstraints
                                thisConstraintName = source.ConstraintName(ListItem)
                                If Not FindConstraint(thisConstraintName, 0) Then
                                    AddConstraint(thisConstraintName)
                                End If
                            Next ListItem
                        ElseIf GetGEPipeGridComboListEnum(gePipeConstraintsComboText) = geGridComboActionOptionsEnum.gecRemoveExisting Then
                            For ListItem = 1 To source.NumConstraints
                                thisConstraintName = source.ConstraintName(ListItem)
                                If FindConstraint(thisConstraintName, ConstraintIndex) Then
                                    RemoveConstraint(thisConstraintName, ConstraintIndex)
                                End If
                            Next ListItem
                        Else
                            WriteLog()
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistDesignAlert
                        ' Design alerts are keyed by set ID and carry a version.
                        ' GetDesignAlertIndexInObject returns 0 when the set ID is absent. Replace
                        ' rebuilds the list, add adds only absent IDs, and remove deletes only
                        ' those present. The replace-unitless option is accepted and does nothing,
                        ' while options that are not recognised call WriteLog.
                        If GetGEPipeGridComboListEnum(gePipeDesignLimitsComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            ClearAllDesignAlerts()
                            For ListItem = 1 To source.NumDesignAlerts
                                AddDesignAlert(source.DesignAlertSetID(ListItem), source.DesignAlertVersion(ListItem))
                            Next ListItem

                        ElseIf GetGEPipeGridComboListEnum(gePipeDesignLimitsComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            For ListItem = 1 To source.NumDesignAlerts
                                If GetDesignAlertIndexInObject(source.DesignAlertSetID(ListItem)) = 0 Then ' do not add if it alreay exists
                                    AddDesignAlert(source.DesignAlertSetID(ListItem), source.DesignAlertVersion(ListItem))
                                End If
                            Next ListItem

                        ElseIf GetGEPipeGridComboListEnum(gePipeDesignLimitsComboText) = geGridComboActionOptionsEnum.gecReplaceUnitless Then
                        ElseIf GetGEPipeGridComboListEnum(gePipeDesignLimitsComboText) = geGridComboActionOptionsEnum.gecRemoveExisting Then
                            For ListItem = 1 To source.NumDesignAlerts
                                Dim index As Integer = GetDesignAlertIndexInObject(source.DesignAlertSetID(ListItem))
                                If index > 0 Then RemoveDesignAlert(source.DesignAlertSetID(ListItem))
                            Next ListItem
                        Else
                            WriteLog()
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistNotes
                        ' Add appends the source notes after a blank line when this pipe already
                        ' has notes, and passes the joined text through RemoveNotesCRLF. When this
                        ' pipe's notes are empty, the source notes are taken unchanged. Options
                        ' other than replace and add only call WriteLog.
                        If GetGEPipeGridComboListEnum(gePipeNotesComboText) = geGridComboActionOptionsEnum.gecReplaceOnly Then
                            Notes = source.Notes
                        ElseIf GetGEPipeGridComboListEnum(gePipeNotesComboText) = geGridComboActionOptionsEnum.gecAddExisting Then
                            If Not EmptyString(Notes) Then
                                Notes = RemoveNotesCRLF(Notes & vbCrLf & vbCrLf & source.Notes, "", True)
                            Else
                                Notes = source.Notes
                            End If
                        Else

                            WriteLog()
                        End If

                    Case Pipe_Cls.pipelistItems.pipelistWallThickness
                        WallThickness = source.WallThickness
                        WallThicknessUnits = source.WallThicknessUnits

                    Case Pipe_Cls.pipelistItems.pipelistModulusElasticity
                        ModulusElasticity = source.ModulusElasticity
                        ModulusElasticityUnits = source.ModulusElasticityUnits

                    Case Pipe_Cls.pipelistItems.pipelistPoissonRatio
                        PoissonRatio = source.PoissonRatio

                    ' Either the restraint type row or the restraint value row copies both fields,
                    ' so the pair always comes from the same pipe.
                    Case Pipe_Cls.pipelistItems.pipelistRestraintType, Pipe_Cls.pipelistItems.pipelistRestraintValue
                        RestraintType = source.RestraintType
                        RestraintValue = source.RestraintValue

                    Case Pipe_Cls.pipelistItems.pipelistWavespeedSource
                        WavespeedSource = source.WavespeedSource

                    Case Pipe_Cls.pipelistItems.pipelistWavespeed
                        Wavespeed = source.Wavespeed
                        WavespeedUnits = source.WavespeedUnits

                    Case Pipe_Cls.pipelistItems.pipelistRockSoilRigidity
                        RockSoilRigidity = source.RockSoilRigidity
                        RockSoilRigidityUnits = source.RockSoilRigidityUnits

                    Case Pipe_Cls.pipelistItems.pipelistBuriedPipeWaveSpeedIncrease
                        BuriedPipePercentWavespeedIncreased = source.BuriedPipePercentWavespeedIncreased

                    Case Pipe_Cls.pipelistItems.pipelistShowEquivalentLengths
                        ShowEquivalentLengths = source.ShowEquivalentLengths

                    Case Pipe_Cls.pipelistItems.pipelistEquivalentLengthUnits
                        EquivLengthUnits = source.EquivLengthUnits

                    Case Pipe_Cls.pipelistItems.pipelistFillingDrainingInitialState
                        FillingDrainingInitialState = source.FillingDrainingInitialState

                    Case Pipe_Cls.pipelistItems.pipelistFillingDrainingGasInitialPressure
                        ' Each filling/draining initial-condition row copies its choice flag
                        ' together with the user value and units, so the choice and the data it
                        ' refers to come from the same pipe.
                        FillingDrainingGasUsesAmbientPressure = source.FillingDrainingGasUsesAmbientPressure
                        FillingDrainingGasInitialUserSpecifiedPressure = source.FillingDrainingGasInitialUserSpecifiedPressure
                        FillingDrainingGasInitialUserSpecifiedPressureUnits = source.FillingDrainingGasInitialUserSpecifiedPressureUnits

                    Case Pipe_Cls.pipelistItems.pipelistFillingDrainingGasInitialTemperature
                        FillingDrainingGasUsesLiquidTemperature = source.FillingDrainingGasUsesLiquidTemperature
                        FillingDrainingGasInitialUserSpecifiedTemperature = source.FillingDrainingGasInitialUserSpecifiedTemperature
                        FillingDrainingGasInitialUserSpecifiedTemperatureUnits = source.FillingDrainingGasInitialUserSpecifiedTemperatureUnits

                    Case Pipe_Cls.pipelistItems.pipelistFillingDrainingInterfaceLocation
                        FillingDrainingInitialInterfaceLocationType = source.FillingDrainingInitialInterfaceLocationType
                        FillingDrainingInitialInterfaceLocation = source.FillingDrainingInitialInterfaceLocation
                        FillingDrainingInitialInterfaceLocationUnits = source.FillingDrainingInitialInterfaceLocationUnits

                End Select
            End If
        Next ii

        ' Test for a change in geometry either by MST or by non-diameter specified geometry change or id change.  This
        '   routine tests whether any of these changes makes the pipe non-cylindrical.  If now non-cylindrical then
        '   check for an east MST that also covers the geometry.  First keep the data consistent with the MST data
        Dim geo As Integer
        ' After all rows, any requested material, size or type change is resolved as one lookup.
        ' Each part comes from the source when its flag is set and from this pipe otherwise. For
        ' example, with only size requested, this pipe's material and type are combined with the
        ' source's size.
        If bMaterialChange Or bSizeChange Or bTypeChange Then
            If bMaterialChange Then
                materialid = source.Material
            Else
                materialid = Material
            End If
            If bSizeChange Then
                sizeid = source.Size
            Else
                sizeid = Size
            End If
            If bTypeChange Then
                typeid = source.MaterialType
            Else
                typeid = MaterialType
            End If
            GetPipeMST(materialid, sizeid, typeid, SourcePipeMaterialIndex, SourcePipeSizeIndex, SourcePipeTypeIndex)
            ' All three indices must be positive for the combination to exist in the database.
            ' Otherwise none of the three parts is applied, and a message naming the attempted
            ' material/size/type is recorded.
            If SourcePipeMaterialIndex > 0 And SourcePipeSizeIndex > 0 And SourcePipeTypeIndex > 0 Then
                If bMaterialChange Then
                    Material = source.Material
                End If
                If bSizeChange Then
                    ' A size change takes the source's ID units, geometry and non-cylinder units,
                    ' then recomputes the ID from the database entry converted into those units,
                    ' writing the backing fields directly. Non-cylindrical geometries (Geometry
                    ' not 0) also get both dimensions from the database and an IDChange call.
                    Size = source.Size
                    mvarIDUnits = source.IDUnits
                    mvarGeometry = source.Geometry
                    mvarNonCylinderDimension1Units = source.mvarNonCylinderDimension1Units
                    mvarNonCylinderDimension2Units = source.mvarNonCylinderDimension2Units
                    mvarID = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).ID * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).IDUnits, mvarIDUnits)
                    If Geometry <> 0 Then        'added IF to fix bug 438
                        mvarNonCylinderDimension1 = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder1 * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder1Units, NonCylinderDimension1Units)
                        mvarNonCylinderDimension2 = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder2 * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder2Units, NonCylinderDimension2Units)
                        IDChange()
                    End If
                End If
                If bTypeChange Then
                    ' A type change repeats the size-change recalculation with the same indices.
                    ' When both are requested, the same values are computed twice.
                    MaterialType = source.MaterialType
                    mvarIDUnits = source.IDUnits
                    mvarGeometry = source.Geometry
                    mvarNonCylinderDimension1Units = source.mvarNonCylinderDimension1Units
                    mvarNonCylinderDimension2Units = source.mvarNonCylinderDimension2Units
                    mvarID = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).ID * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).IDUnits, mvarIDUnits)
                    If Geometry <> 0 Then 'added IF to fix bug 438
                        mvarNonCylinderDimension1 = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder1 * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder1Units, NonCylinderDimension1Units)
                        mvarNonCylinderDimension2 = ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder2 * GetConversionFactor(10, ComponentData.PipeMaterialList(SourcePipeMaterialIndex).PipeSize(SourcePipeSizeIndex).PipeType(SourcePipeTypeIndex).NonCylinder2Units, NonCylinderDimension2Units)
                        IDChange()
                    End If
                End If
                ' The source roughness fills in only when this pipe has none at all: no dataset,
                ' RoughnessType 0, and a Roughness of zero or less. An existing roughness is kept
                ' through an MST change.
                If Not bMSTGeometryChange Then
                    'if the pipe geometry is being changed do not change roughness as this field may be needed.
                    'be careful using this step.  It may not work properly for sets of pipes
                    'that have different geometries
                    If RoughnessDB = "None" And RoughnessType = 0 And Roughness <= 0 Then
                        RoughnessDB = source.RoughnessDB
                        RoughnessType = source.RoughnessType
                        Roughness = source.Roughness
                        RoughnessUnits = source.RoughnessUnits
                    End If
                End If
            Else
                'if we have gotten this far we want to ignore a poor change in material/size/type.
                mvarErrorString = "Pipe " & ToSTR(mvarNumber) & ", " & materialid & " / " & sizeid & " / " & typeid & " Is Not available. MST data Not changed."
                AddStringToErrorArray(mvarErrorString)
                BadChange = True
            End If
        End If

        ' One IDChange call covers any number of flow area or wetted perimeter rows.
        If bGeometryChange Then
            IDChange()
        End If

        ' Only the local alias is cleared. SourcePipe still refers to the source and is used
        ' below.
        source = Nothing

        ' geo is filled by ChkPipeMSTConsistency, which checks against the source's PipeIndex and
        ' geometry. A non-zero geo marks an inconsistency: its message is recorded, and this pipe
        ' is restored through CopyMeFromMST from the snapshot taken at entry.
        If bMaterialConstraintsViolated Then
            'copy field back to test for consistent MST data
            ChkPipeMSTConsistency(SourcePipe.PipeIndex, SourcePipe.Geometry, geo, ConsistencyErrorText)
            If geo <> 0 Then
                mvarErrorString = ConsistencyErrorText & "'. Material and diameter changes not made."
                AddStringToErrorArray(mvarErrorString)
                BadChange = True
                CopyMeFromMST(pipename, False)
            End If
        End If

        ' UpdatePipeOnMSTAndIDChange runs with LoadFlag False, once all dimension changes are
        ' done. The caller's LoadFlag is restored right after.
        LoadFlag = False
        UpdatePipeOnMSTAndIDChange(False)
        LoadFlag = saveloadflag

        'check if the reduced hydralic diameter is greater than zero if there is internal insulation
        If UnitsExist(mvarIDUnits) And InternalInsulationExists Then
            ' Runs only after the dimensions are final, and only when ID units exist and internal
            ' insulation exists. InsulationTooThick is set by
            ' ReducedHydraulicDiameterForInternalInsulation when the insulation thickness exceeds
            ' the internal dimensions.
            ReducedHydraulicDiameter = ReducedHydraulicDiameterForInternalInsulation(diaChangeEnum.diaInput, InsulationTooThick)
            If InsulationTooThick Then
                mvarErrorString = "Pipe " & ToSTR(mvarNumber) & " internal insulation thickness is greater than the internal pipe dimensions."
                AddStringToErrorArray(mvarErrorString)
                BadChange = True
            End If
        End If

        ' True whenever this call recorded an error message. Rows that are ignored without a
        ' message, such as dimension rows on a database-material pipe, leave it False.
        CopyDataFromGrid = BadChange

        ' Releases the snapshot taken at entry.
        pipename = Nothing

    End Function

End Class
