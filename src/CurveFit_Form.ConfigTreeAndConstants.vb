' Holds a local, 1-based list of pump or compressor configurations copied from a pump junction,
' shows them in a tree grouped by speed and impeller diameter, and fills the constants grid with
' curve-fit coefficients. AddPumpConfig grows three parallel arrays together (configs, original
' indexes, raw data sets), and BuildConfigTree reads them to build nodes whose Tag holds the
' config index. HighlightCurrentConfig rebuilds the same key text BuildConfigTree gave a node,
' relying on UnspecifiedDiaText to repeat the tree's numbering of unspecified diameters, so tree
' and selection must stay in step. ClearPumpConfig blanks the inputs and zeroes the
' dependent-column constants that DisplayConstants later writes into GRD_Constants, where RowData
' marks each row as a header, a "None" row or a specific constant. Most methods skip runtime
' errors when EXE_Mode is true.
#Region "Compiler Options"
Option Explicit On
#End Region

#Region "Imports Statements"
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraSpreadsheet.Tables
Imports C1.Win.C1FlexGrid.Classic
#End Region

Partial Friend Class CurveFit_Form
    Inherits Form


#Region " Tree View "
    ''' <summary>
    ''' Turns the data-entry controls on or off as a group; the ByRef flag is only read, never
    ''' changed.
    ''' </summary>
    Private Sub EnableTabs(ByRef ActionFlag As Boolean)
        ' With EXE_Mode set, any runtime error below is passed over and execution resumes at the
        ' next statement; otherwise errors propagate to the caller.
        If EXE_Mode = True Then On Error Resume Next

        ' The first tab page is selected before the tab control itself is enabled or disabled at
        ' the end.
        TAB_Data.SelectedIndex = 0
        CommonControls.EnableControlsInContainer(Me, FRM_Optional, ActionFlag, False, True)
        CommonControls.EnableControlsInContainer(Me, FRM_CurveFitTo, ActionFlag, False, True)

        ' Only on enabling outside of loading is entry 3 of ItemSelectedToFitCurve set; during
        ' load its existing value is left as it is.
        If ActionFlag = True And LoadFlag = False Then ItemSelectedToFitCurve(3) = True

        GRD_Data.Enabled = ActionFlag
        LBL_CurveOrder.Enabled = ActionFlag
        CMB_CurveOrder.Enabled = ActionFlag
        BTN_PerformCurveFit.Enabled = ActionFlag
        BTN_Accept.Enabled = ActionFlag
        TAB_Data.Enabled = ActionFlag
    End Sub


    '*****************************************************************
    '*
    '*     Purpose:   This function adds a pump config obj
    '*                to the local array
    '*
    '*****************************************************************
    Friend Sub AddPumpConfig(ByRef FormJctObj As JunctionCommon, ByRef ConfigNum As Integer, LocalCallingForm As Pump_Form)
        ' Appends a copy of the junction pump's configuration ConfigNum to the end of the local
        ' list, along with a matching raw data set and the source index.
        If EXE_Mode = True Then On Error Resume Next

        Dim DataString As String
        Dim TempObj As Integer
        Dim CurveFitFlagCol As Integer
        Dim I As Integer
        Dim DataStartPos As Integer

        ' The arrays are 1-based, so the incremented count is also the new slot; for example with
        ' 2 configs the count becomes 3, ReDim Preserve gives bounds 0 to 3, and the new config
        ' lands at index 3 while slot 0 stays unused.
        mvarNumPumpConfigs += 1

        ReDim Preserve mvarPumpConfig(mvarNumPumpConfigs)
        mvarPumpConfig(mvarNumPumpConfigs) = New PumpConfig

        ' The local entry is a fresh PumpConfig filled from the source's serialised text rather
        ' than a reference to the junction's own object.
        DataString = FormJctObj.JPump.PumpConfig(ConfigNum).BuildData(9999)
        mvarPumpConfig(mvarNumPumpConfigs).ParseData(DataString, 2, 0, FormJctObj.JPump.JctTypeVerNum, DataStartPos)

        ' All three arrays are resized to the same bound so that an index N means the same
        ' configuration in each of them.
        ReDim Preserve mvarOriginalConfigIndex(mvarNumPumpConfigs)
        ReDim Preserve mvarConfigRawData(mvarNumPumpConfigs)
        mvarConfigRawData(mvarNumPumpConfigs) = New RawDataSet
        ' Every slot gets its own RawDataSet even when no raw data exists, so later code can index
        ' the array without meeting an empty slot.
        mvarConfigRawData(mvarNumPumpConfigs).ResetNumYGroups(2)

        ' Keeps the junction's own config number so the local entry can be matched back to its
        ' source.
        mvarOriginalConfigIndex(mvarNumPumpConfigs) = ConfigNum

        ' DataString is reused here; from this point the code treats it as the raw data text for
        ' this configuration rather than the configuration text.
        LocalCallingForm.GetRawDataString(ConfigNum, DataString, TempObj, CurveFitFlagCol)

        ' With no raw data text the RawDataSet stays empty and no reference object is added to it.
        If String.IsNullOrEmpty(DataString) = False Then
            With mvarConfigRawData(mvarNumPumpConfigs)
                .ParseDataSetData(DataString, 1, True)
                .TempObjIndex = TempObj
                ' Links the raw data to this junction and to the scenario that is current at the
                ' time of the call.
                .AddRefObj(FormJctObj.JctIndex, ScenarioMgr.CurrentNumber, 1)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from mvarPumpConfig: the root is the pump name; for compressor maps each
    ''' config gets one speed node under the root, and for other types the first unplaced config at
    ''' a speed creates an RPM node and then one diameter child for itself and for every later
    ''' config at that same RPM.
    ''' </summary>
    Private Sub BuildConfigTree()
        If EXE_Mode = True Then On Error Resume Next

        Dim M As Integer
        Dim N As Integer
        Dim FoundFlag() As Boolean
        Dim RPMString As String
        Dim DiaString As String
        Dim CurrentRPM As Single
        Dim ImpellerDia As Single
        Dim TempInt As Integer
        Dim DiaCount As Integer
        Dim FullNameString As String
        Dim TempPCObj As PumpConfig
        Dim TempPCObj2 As PumpConfig

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The root's key and text are both the pump name, and AddNodeToTreeView later finds the
        ' parent by that key.
        TVW_PumpConfigs.Nodes.Clear()
        Dim PtNode As TreeNode = TVW_PumpConfigs.Nodes.Add(mvarPumpName, mvarPumpName)
        ' A Tag of 0 marks a node that is not a configuration, since real config indexes start at
        ' 1.
        PtNode.Tag = 0

        ' With no configurations the tree holds only the root node.
        If mvarNumPumpConfigs = 0 Then '  no configs 
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' FoundFlag is indexed like mvarPumpConfig (1 to count) and records which configs already
        ' have a node, so none is placed twice.
        ReDim FoundFlag(mvarNumPumpConfigs)

        For M = 1 To mvarNumPumpConfigs
            FoundFlag(M) = False
        Next M

        M = 0
        N = 0
        ' M counts configs placed in the tree and N scans them in order; since a group's later
        ' members are placed early, N skips them, and the N guard ends the loop once every index
        ' has been visited.
        Do Until M >= mvarNumPumpConfigs
            N = N + 1
            If N > mvarNumPumpConfigs Then Exit Do
            If FoundFlag(N) = False Then 'a new RPM or speed 
                ' Compressor maps are not grouped: every config gets its own node directly under
                ' the root, so two configs at equal speed produce nodes with the same key.
                If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
                    With mvarPumpConfig(N)
                        ' A negative speed is treated as not given.
                        If .RPM < 0.0! Then
                            RPMString = "Unspecified Speed"
                        Else
                            Select Case .CompressorMapType
                                Case CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                                    RPMString = .RPM & " Non-dimensional Speed"
                                Case CompressorMapTypeEnum.TYPE_CORRECTED
                                    RPMString = .RPM & " Corrected Speed"
                            End Select
                        End If
                        CurrentRPM = .RPM
                        ' Key and text are both the speed text, which is exactly the key
                        ' HighlightCurrentConfig searches for in compressor-map mode.
                        Dim RPMNode As TreeNode = CommonControls.AddNodeToTreeView(TVW_PumpConfigs,
                                                                    mvarPumpName,
                                                                    RPMString,
                                                                    RPMString, -1, Nothing)
                        ' Here the speed node itself stands for the config, so its Tag is the
                        ' config index.
                        RPMNode.Tag = N
                        FoundFlag(N) = True
                        M = M + 1
                    End With

                Else
                    With mvarPumpConfig(N)
                        If .RPM < 0.0! Then
                            RPMString = "Unspecified RPM"
                        Else
                            RPMString = .RPM & " RPM"
                        End If
                        CurrentRPM = .RPM
                        Dim RPMNode As TreeNode = CommonControls.AddNodeToTreeView(TVW_PumpConfigs,
                                                                    mvarPumpName,
                                                                    RPMString,
                                                                    RPMString, -1, Nothing)
                        ' The RPM node only groups diameters, so it carries Tag 0 rather than a
                        ' config index.
                        RPMNode.Tag = 0
                        ' A diameter is unspecified when negative or when its units are "None".
                        ' DiaCount starts at 1 when the group's first config is unspecified and at
                        ' 0 otherwise, so later unspecified diameters in the group are numbered
                        ' after it; for example unspecified, unspecified gives "Unspecified Dia"
                        ' then "Unspecified Dia. 2", while specified, unspecified gives the
                        ' diameter then "Unspecified Dia. 1".
                        If .ImpellerDia < 0.0! Or .ImpellerDiaUnits = "None" Then
                            DiaString = "Unspecified Dia"
                            DiaCount = 1
                        Else
                            DiaString = .ImpellerDia & " " & GetCustomDisplayUnit(10, .ImpellerDiaUnits.Trim)
                            DiaCount = 0
                        End If
                        ' The child key joins the RPM and diameter text so that equal diameters
                        ' under different speeds stay distinct, while the node shows only the
                        ' diameter text.
                        FullNameString = RPMString & " " & DiaString
                        ' The parent is looked up by RPMString, the key just given to the RPM
                        ' node.
                        Dim DiaNode As TreeNode = CommonControls.AddNodeToTreeView(TVW_PumpConfigs,
                                                                    RPMString,
                                                                    FullNameString,
                                                                    DiaString, -1, Nothing)
                        DiaNode.Tag = N
                        FoundFlag(N) = True
                        M = M + 1
                        ' Collects every later config at the same RPM under this RPM node now, so
                        ' grouping does not depend on where those configs sit in the array.
                        For TempInt = N + 1 To mvarNumPumpConfigs
                            ' The speeds are compared as Single values with exact equality, so
                            ' only identical values fall into the same group.
                            If mvarPumpConfig(TempInt).RPM = CurrentRPM And FoundFlag(TempInt) = False Then
                                TempPCObj2 = mvarPumpConfig(TempInt)
                                If TempPCObj2.ImpellerDia < 0.0! Or TempPCObj2.ImpellerDiaUnits = "None" Then
                                    DiaCount += 1
                                    DiaString = "Unspecified Dia. " & DiaCount
                                Else
                                    DiaString = TempPCObj2.ImpellerDia & " " & GetCustomDisplayUnit(10, TempPCObj2.ImpellerDiaUnits.Trim)
                                End If
                                FullNameString = RPMString & " " & DiaString
                                Dim DiaNode2 As TreeNode = CommonControls.AddNodeToTreeView(TVW_PumpConfigs,
                                                                             RPMString,
                                                                             FullNameString,
                                                                             DiaString, -1, Nothing)
                                ' The Tag holds the config index so a selected diameter node can
                                ' be mapped back to its entry in mvarPumpConfig.
                                DiaNode2.Tag = TempInt
                                FoundFlag(TempInt) = True
                                M = M + 1
                                TempPCObj2 = Nothing
                            End If
                        Next TempInt
                    End With
                End If
            End If
        Loop

        ' Expanding first means the node chosen by HighlightCurrentConfig is already visible.
        CommonControls.ExpandEntireTree(True, TVW_PumpConfigs)
        HighlightCurrentConfig()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the tree key that BuildConfigTree gave mvarCurrentConfig, selects the first node
    ''' with that key and, when SelectConfig is True, runs the tree click handler as if the user had
    ''' clicked it.
    ''' </summary>
    Friend Sub HighlightCurrentConfig(Optional ByRef SelectConfig As Boolean = False)
        If EXE_Mode = True Then On Error Resume Next

        Dim RPMString As String
        Dim TreeNodeArray() As TreeNode

        ' An index of 0 means no current configuration; an index above NumConfigs would read
        ' beyond the list.
        If mvarCurrentConfig = 0 Then Exit Sub
        If mvarCurrentConfig > NumConfigs Then Exit Sub

        ' For compressor maps the key is the speed text alone, the same text BuildConfigTree used
        ' for the speed node.
        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            With mvarPumpConfig(mvarCurrentConfig)
                If .RPM < 0.0! Then
                    RPMString = "Unspecified Speed"
                Else
                    If .CompressorMapType = CompressorMapTypeEnum.TYPE_NONDIMENSIONAL Then
                        RPMString = .RPM & " Non-dimensional Speed"
                    ElseIf .CompressorMapType = CompressorMapTypeEnum.TYPE_CORRECTED Then
                        RPMString = .RPM & " Corrected Speed"
                    End If
                End If
            End With
        Else
            ' For other types the key is the RPM text, a space and the diameter text, matching
            ' FullNameString in BuildConfigTree.
            With mvarPumpConfig(mvarCurrentConfig)
                If .RPM < 0.0! Then
                    RPMString = "Unspecified RPM"
                Else
                    RPMString = .RPM & " RPM"
                End If
                If .ImpellerDia < 0.0! Or .ImpellerDiaUnits = "None" Then
                    ' Unspecified diameters carry a group number in the tree, so the number is
                    ' recomputed here rather than using fixed text.
                    RPMString &= " " & UnspecifiedDiaText(mvarCurrentConfig)
                Else
                    RPMString &= " " & .ImpellerDia & " " & GetCustomDisplayUnit(10, .ImpellerDiaUnits.Trim)
                End If
            End With
        End If

        ' The search covers every level of the tree; a diameter key always contains the RPM text
        ' plus a space and more, so it cannot be mistaken for the bare RPM node key.
        TreeNodeArray = TVW_PumpConfigs.Nodes.Find(RPMString, True)

        If TreeNodeArray.Length > 0 Then
            ' When several nodes share the key, as with compressor maps at equal speed, the first
            ' one found is selected.
            TVW_PumpConfigs.SelectedNode = TreeNodeArray(0)
            If SelectConfig = True Then TVW_PumpConfigs_ClickEvent(TVW_PumpConfigs, New System.EventArgs)
        End If
    End Sub

    ' Builds the unspecified diameter text for a config, numbered the same way as in BuildConfigTree.
    Private Function UnspecifiedDiaText(ByVal ConfigIndex As Integer) As String
        ' Scans configs 1 to ConfigIndex that have the same RPM: the first one heads the tree
        ' group, and DiaCount counts the unspecified diameters among them up to and including
        ' ConfigIndex. For configs 1 (1000 RPM, specified), 2 (1200 RPM), 3 and 4 (1000 RPM,
        ' unspecified), index 4 gives FirstIndex 1 and DiaCount 2, so "Unspecified Dia. 2", which
        ' is the same text BuildConfigTree builds.
        Dim J As Integer
        Dim FirstIndex As Integer = 0
        Dim DiaCount As Integer = 0
        For J = 1 To ConfigIndex
            If mvarPumpConfig(J).RPM = mvarPumpConfig(ConfigIndex).RPM Then
                If FirstIndex = 0 Then FirstIndex = J
                If mvarPumpConfig(J).ImpellerDia < 0.0! Or mvarPumpConfig(J).ImpellerDiaUnits = "None" Then DiaCount += 1
            End If
        Next J
        ' Only the head of a group gets the text without a number, as in BuildConfigTree.
        If FirstIndex = ConfigIndex Then Return "Unspecified Dia"
        Return "Unspecified Dia. " & DiaCount
    End Function

#End Region

    ''' <summary>
    ''' Resets the configuration inputs to blank, sets the curve order, zeroes the constants of
    ''' every dependent column, clears the data grid and marks the config status as none.
    ''' </summary>
    Private Sub ClearPumpConfig()
        If EXE_Mode = True Then On Error Resume Next

        Dim TempInt As Integer
        Dim I As Integer
        Dim NewIndex As Integer = 2

        If PumpCompType = pumpcomptypeEnum.pumpcomptypeCompressorMap Then
            '  not sure if want to blank out config name and overall dia...
            TXT_CompressorMap_ConfigName.Text = ""
            CMB_CorrectedSpeed.Text = ""
            ' FlowType decides which speed label is shown; any other value leaves the label as it
            ' was.
            Select Case FlowType
                Case 6
                    LBL_CompressoreMap_Speed.Text = "Non-dimensional Speed:"
                Case 5
                    LBL_CompressoreMap_Speed.Text = "Corrected Speed:"
            End Select
            CMB_IGV_Angle.Text = ""
        Else
            TXT_ConfigName.Text = ""
            CMB_RPM.Text = ""
            CMB_ImpellerDia.Text = ""
            ' Resets the diameter units to the preferred unit for parameter 10, the same parameter
            ' index used for diameter units when the tree text is built; the returned value is not
            ' used.
            TempInt = CommonControls.Change_ComboBox_ListIndex(CMB_ImpellerDiaUnits, ParameterData.PreferredUnits(10), False, False, False)
        End If

        ' The check keeps a list with fewer than three entries from being given an index that does
        ' not exist.
        If CMB_CurveOrder.Items.Count >= 3 Then 'just force to 2nd order as max for a pump  
            CMB_CurveOrder.SelectedIndex = 2
        End If

        ' Only dependent Y columns are reset; ReDim without Preserve leaves ConstVal as five
        ' zeroed slots (0 to 4), and NumConstants 0 makes DisplayConstants show "None" for the
        ' column.
        For I = 0 To NumDataCols  'clear curve fit constants 
            If ColDependantType(I) = colDependantTypeEnum.colDependantY Then
                ColCurveFitConstants(I).NumConstants = 0
                ColCurveFitConstants(I).CurveFitType = curvefittypeEnums.curvefittypePolynomial
                ReDim ColCurveFitConstants(I).ConstVal(4)
            End If
        Next I

        ClearGrid(EditGridEnum.editgridData)

        PumpConfigDataStatus = ConfigStatus.statusNONE
    End Sub
#Region " Grids "
    '*********************************************************************
    '*
    '*     Purpose:   To display the constants of the curve fit parameters
    '*
    '*********************************************************************
    Private Sub DisplayConstants()

        ' Rewrites GRD_Constants for the current form usage. RowData on each row is negative for a
        ' header (minus its data type), 0 for a "None" row, and column times 100 plus constant
        ' index for a constant row; afterwards it sets the curve order combo from column 2's
        ' constants.
        If EXE_Mode = True Then On Error Resume Next

        Dim TempInt As Integer
        Dim TempString As String
        Dim I As Integer
        Dim TempDataType As Integer
        Dim GridColIndex As Integer
        Dim NewIndex As Integer
        Dim GridRowIndex As Integer
        Dim FirstFlag As Boolean

        ' Interpolation has no constants, so the grid and the curve order combo are left
        ' untouched.
        If getCurveType() = curvefittypeEnums.curvefittypeXYInterpolation Then Exit Sub
        With GRD_Constants

            ' Cutting the grid to one row keeps row 0, which each branch below uses as its first
            ' header.
            .Rows = 1
            .FixedRows = 0
            .Cols = 2
            .Clear()

            '*******************************************

            Select Case mvarFormUsageType
                ' These usages share one "CONSTANTS" header in row 0, followed by the constants of
                ' every dependent Y column in turn.
                Case formusageEnum.formusageNonPumpJct, formusageEnum.formusageSpecialValve, formusageEnum.formusageHexHeatRate, _
                     formusageEnum.formusageReliefValve, formusageEnum.formusageNSLPowerLaw, formusageEnum.formusageNSLBinghamPlastic, _
                     formusageEnum.formusageCheckValveDecelData, formusageEnum.formusageNSLHerschelBulkley, formusageEnum.formusageHexOverallHeatTransferCoefficient


                    .TextMatrix(0, 1) = "CONSTANTS"

                    For GridColIndex = 1 To NumDataCols    'blank out const array on display
                        If ColDependantType(GridColIndex) = colDependantTypeEnum.colDependantY Then
                            TempDataType = ColDataType(GridColIndex)
                            ' Row 0 is reassigned for each Y column, so after the loop it holds
                            ' minus the data type of the last Y column.
                            .RowData(0) = -TempDataType
                            CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                                    .Rows - 1, .Cols - 1)
                            ' "None" is shown both when no fit exists and when the column has no
                            ' data; Or does not short-circuit, so DataExistsForColumn is called in
                            ' either case.
                            If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                              DataExistsForColumn(GridColIndex, 0) = False Then
                                .AddItem(vbTab & "None")
                                .RowData(.Rows - 1) = 0
                                .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                            Else
                                For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                                    ' Letters come from character code 97 upward, so constants 5,
                                    ' -0.2 and 0.01 in column 2 give rows "a", "b" and "c" with
                                    ' RowData 200, 201 and 202. Column and constant stay separable
                                    ' only while a column has fewer than 100 constants.
                                    .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                                    .RowData(GRD_Constants.Rows - 1) = GridColIndex * 100 + GridRowIndex
                                Next GridRowIndex
                            End If
                        End If
                    Next

                ' Pump usage shows two fixed data types, 3 and then 5, each mapped to its grid
                ' column by GetGridColForDataType, under a header naming the machine type.
                Case formusageEnum.formusagePump

                    Select Case PumpCompType

                        Case pumpcomptypeEnum.pumpcomptypePump
                            .TextMatrix(0, 1) = "PUMP CURVE"

                        Case pumpcomptypeEnum.pumpcomptypeCompressor
                            .TextMatrix(0, 1) = "COMPRESSOR CURVE"

                        Case pumpcomptypeEnum.pumpcomptypeCompressorMap
                            .TextMatrix(0, 1) = "COMPRESSOR MAP"

                        Case pumpcomptypeEnum.pumpcomptypeFan
                            .TextMatrix(0, 1) = "FAN CURVE"

                        Case pumpcomptypeEnum.pumpcomptypePAT
                            .TextMatrix(0, 1) = "PAT CURVE"

                    End Select


                    TempDataType = 3
                    GridColIndex = GetGridColForDataType(TempDataType)
                    .RowData(0) = -TempDataType
                    CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                   .Rows - 1, .Cols - 1)

                    If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                   DataExistsForColumn(GridColIndex, 0) = False Then
                        .AddItem(vbTab & "None")
                        .RowData(.Rows - 1) = 0
                        .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                    Else
                        For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                            .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                            .RowData(.Rows - 1) = GridColIndex * 100 + GridRowIndex
                        Next GridRowIndex
                    End If

                    ' The second section's header is added as a new row, while the first section
                    ' reuses row 0.
                    .AddItem(vbTab & CommonStrings.ToUpperAFT(Junction_Mod.EfficiencyParameterText(PowerType, 0)))
                    TempDataType = 5
                    GridColIndex = GetGridColForDataType(TempDataType)
                    .RowData(.Rows - 1) = -TempDataType
                    CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                   .Rows - 1, .Cols - 1)

                    If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                    DataExistsForColumn(GridColIndex, 0) = False Then
                        .AddItem(vbTab & "None")
                        .RowData(.Rows - 1) = 0
                        .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                    Else
                        For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                            .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                            .RowData(.Rows - 1) = GridColIndex * 100 + GridRowIndex
                        Next GridRowIndex
                    End If

                    .AutoSizeCol(1)

                ' Only columns with a property index of 0 or more whose property is polynomial are
                ' shown; the empty branches skip the rest. The first qualifying column takes row 0
                ' as its header and later ones add their own header rows.
                Case formusageEnum.formusageFluidProperties

                    FirstFlag = True
                    For GridColIndex = 1 To NumDataCols
                        If ColPropertyObjIndex(GridColIndex) < 0 Then
                        ElseIf mvarFluidObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(GridColIndex)) = False Then
                        Else
                            TempDataType = ColDataType(GridColIndex)
                            If FirstFlag Then
                                .TextMatrix(0, 1) = GetColDataTypeStringForCol(GridColIndex, True)
                                .RowData(0) = -TempDataType
                                FirstFlag = False
                            Else
                                .AddItem(vbTab & GetColDataTypeStringForCol(GridColIndex, True))
                                .RowData(.Rows - 1) = -TempDataType
                            End If
                            CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                                        .Rows - 1, .Cols - 1)
                            If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                                 DataExistsForColumn(GridColIndex, 0) = False Then
                                .AddItem(vbTab & "None")
                                .RowData(.Rows - 1) = 0
                                .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                            Else
                                For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                                    .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                                    .RowData(GRD_Constants.Rows - 1) = GridColIndex * 100 + GridRowIndex
                                Next GridRowIndex
                            End If
                        End If
                    Next GridColIndex

                ' Same layout as the fluid case, but the polynomial check goes to the material
                ' object.
                Case formusageEnum.formusagePipeProperties

                    FirstFlag = True
                    For GridColIndex = 1 To NumDataCols
                        If ColPropertyObjIndex(GridColIndex) < 0 Then
                        ElseIf mvarMaterialObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(GridColIndex)) = False Then
                        Else
                            TempDataType = ColDataType(GridColIndex)
                            If FirstFlag Then
                                .TextMatrix(0, 1) = GetColDataTypeStringForCol(GridColIndex, True)
                                .RowData(0) = -TempDataType
                                FirstFlag = False
                            Else
                                .AddItem(vbTab & GetColDataTypeStringForCol(GridColIndex, True))
                                .RowData(.Rows - 1) = -TempDataType
                            End If
                            CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                                    .Rows - 1, .Cols - 1)
                            If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                                 DataExistsForColumn(GridColIndex, 0) = False Then
                                .AddItem(vbTab & "None")
                                .RowData(.Rows - 1) = 0
                                .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                            Else
                                For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                                    .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                                    .RowData(GRD_Constants.Rows - 1) = GridColIndex * 100 + GridRowIndex
                                Next GridRowIndex
                            End If
                        End If
                    Next GridColIndex


                ' Same layout as the fluid case, but the polynomial check goes to the insulation
                ' object.
                Case formusageEnum.formusageInsulationProperties
                    FirstFlag = True
                    For GridColIndex = 1 To NumDataCols
                        If ColPropertyObjIndex(GridColIndex) < 0 Then
                        ElseIf mvarInsulationObj.PhysicalPropertyIsPolynomial(ColPropertyObjIndex(GridColIndex)) = False Then
                        Else
                            TempDataType = ColDataType(GridColIndex)
                            If FirstFlag Then
                                .TextMatrix(0, 1) = GetColDataTypeStringForCol(GridColIndex, True)
                                .RowData(0) = -TempDataType
                                FirstFlag = False
                            Else
                                .AddItem(vbTab & GetColDataTypeStringForCol(GridColIndex, True))
                                .RowData(.Rows - 1) = -TempDataType
                            End If
                            CommonControls.SetGridCellColor(GRD_Constants, System.Drawing.SystemColors.ButtonFace,
                                                                    .Rows - 1, .Cols - 1)
                            If ColCurveFitConstants(GridColIndex).NumConstants = 0 Or
                        DataExistsForColumn(GridColIndex, 0) = False Then
                                .AddItem(vbTab & "None")
                                .RowData(.Rows - 1) = 0
                                .Cell(CellPropertySettings.flexcpAlignment, .Rows - 1, 1) = AlignmentSettings.flexAlignRightBottom
                            Else
                                For GridRowIndex = 0 To ColCurveFitConstants(GridColIndex).NumConstants - 1
                                    .AddItem(Convert.ToChar(GridRowIndex + 97) & vbTab & ColCurveFitConstants(GridColIndex).ConstVal(GridRowIndex))
                                    .RowData(GRD_Constants.Rows - 1) = GridColIndex * 100 + GridRowIndex
                                Next GridRowIndex
                            End If
                        End If
                    Next GridColIndex

                ' Solid properties show no constants, so only the blank header row remains.
                Case formusageEnum.formusageSolidProperties
                    Exit Select
            End Select

            ' Column 0 holds the constant letters, so it is kept narrow and centred while column 1
            ' is sized to its contents.
            .ColAlignment(0) = AlignmentSettings.flexAlignCenterBottom
            .ColWidth(0) = 20
            .AutoSize(1, 1)

            '**********************************************************************************************************

            ' SET UP CURVE ORDER (after slection of active data column)

            '**********************************************************************************************************
            NewIndex = 2
            ' NewIndex becomes the highest index of a nonzero constant in column 2, whatever the
            ' form usage, starting from 2. For constants 3, 0.5, 0, 0 it ends at 1; with no
            ' constants it stays at 2.
            For I = 0 To ColCurveFitConstants(2).NumConstants - 1
                If ColCurveFitConstants(2).ConstVal(I) <> 0 Then NewIndex = I
            Next

            CMB_CurveOrder.RENVEVIAListSetSelectedItem(NewIndex, True)

        End With
    End Sub

#End Region

End Class
