Option Compare Text

Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    'set by InitializeCheckStateArrays before modifications and updated when an EC/CED apply all check option is changed

#Region " Global Procedures "

#Region " Form Setup "

    Private Sub TBS_DatabaseObjectType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TBS_DatabaseObjectType.SelectedIndexChanged
        With TBS_DatabaseObjectType
            If (.TabPages.Count > 0) Then
                ' The discrete info panel stays hidden on the pipes and junctions tabs, because
                ' SetBTN_CDBDiscreteState is called only for compressors/fans and control valves.
                PNL_DiscreteInfo.Visible = False 'added this row as default action; will be consistent with pre-2007 default logic
                ' Option Compare Text makes this name match case-insensitive. If no tab name
                ' matches, nothing is rebuilt.
                Select Case .SelectedTab.Name 'uses the name instead of selectedindex to be able to remove tabs on different applications
                    Case TAB_Pipes.Name
                        ' selectedTab must be set before Setup_Grids, because isDisceteDB reads it
                        ' while the header labels are built.
                        selectedTab = dbObjectTypeEnum.dbPipes
                        FORMSizingPanel.mostRecentCostDBObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes
                        PNL_AssignDB.Caption = "Assign Cost Libraries to Candidate Sets"
                        PNL_ModifyDB.Caption = "Modify Cost Calculations On Pipes"
                        FRM_DBModify_Buttons.Visible = True
                        BTN_AddEDB.Visible = False
                        ' The flash count goes back to zero before the timer starts again on every
                        ' tab switch.
                        FlashTicks = 0
                        TIM_Flash.Start()
                        Call Setup_Grids(dbObjectTypeEnum.dbPipes)
                    Case TAB_Pumps.Name
                        selectedTab = dbObjectTypeEnum.dbPumps
                        FORMSizingPanel.mostRecentCostDBObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPumps
                        PNL_AssignDB.Caption = "Assign Cost Libraries to Compressors/Fans"
                        PNL_ModifyDB.Caption = "Modify Cost Calculations On Compressors/Fans"
                        FRM_DBModify_Buttons.Visible = False
                        BTN_AddEDB.Visible = True
                        FlashTicks = 0
                        TIM_Flash.Start()
                        Call Setup_Grids(dbObjectTypeEnum.dbPumps)
                    Case TAB_ControlValves.Name
                        selectedTab = dbObjectTypeEnum.dbCVs
                        FORMSizingPanel.mostRecentCostDBObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelCVs
                        PNL_AssignDB.Caption = "Assign Cost Libraries to Control Valves"
                        PNL_ModifyDB.Caption = "Modify Cost Calculations On Control Valves"
                        FRM_DBModify_Buttons.Visible = False
                        BTN_AddEDB.Visible = False
                        FlashTicks = 0
                        TIM_Flash.Start()
                        Call Setup_Grids(dbObjectTypeEnum.dbCVs)
                    Case TAB_GeneralJunctions.Name
                        selectedTab = dbObjectTypeEnum.dbJcts
                        FORMSizingPanel.mostRecentCostDBObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelJcts
                        PNL_AssignDB.Caption = "Assign Cost Libraries to Junctions"
                        PNL_ModifyDB.Caption = "Modify Cost Calculations On Junctions"
                        FRM_DBModify_Buttons.Visible = False
                        BTN_AddEDB.Visible = False
                        FlashTicks = 0
                        TIM_Flash.Start()
                        Call Setup_Grids(dbObjectTypeEnum.dbJcts)
                End Select
            End If
        End With 'TBS_DatabaseObjectType
    End Sub

    Private Function ApplicableObjectsExist(ByVal objectType As dbObjectTypeEnum) As Boolean

        ''' <summary>
        ''' Checks to see if there are applicable objects for a given object type and cost calculation option.
        ''' </summary>
        ''' <param name="objectType">The general object type to be considered.</param>
        ''' <returns>True if there are applicable objects for a given type and cost calculation option, False otherwise.</returns>

        Select Case objectType
            Case SizingCostDatabase_UC.dbObjectTypeEnum.dbPipes
                For Each portObject As Pipe_Cls In PipeObj
                    ' Empty slots in PipeObj are skipped.
                    If (portObject IsNot Nothing) Then
                        ' Only an optimization flag above 1 makes a pipe applicable. The first
                        ' match returns at once.
                        If portObject.OptimizeFlag > 1 Then Return True
                    End If
                Next portObject

            Case SizingCostDatabase_UC.dbObjectTypeEnum.dbPumps
                ' JctArrayCount starts at 0, so the loop below does nothing if FillJctArray finds
                ' no junctions. The array is read from index 1.
                Dim JctArray() As Integer, JctArrayCount As Integer = Nothing
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, JctArrayCount, True, -1, 17) 'these values passed to avoid InitializeArrayData (expensive to select this object set)
                For portLabel As Integer = 1 To JctArrayCount
                    If JctObj(JctArray(portLabel)).JctOptimizationLevel > 1 Then Return True
                Next

            Case SizingCostDatabase_UC.dbObjectTypeEnum.dbCVs
                Dim JctArray() As Integer, JctArrayCount As Integer = Nothing
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, JctArrayCount, True, -1, 9) 'these values passed to avoid InitializeArrayData (expensive to select this object set)
                For portLabel As Integer = 1 To JctArrayCount
                    If JctObj(JctArray(portLabel)).JctOptimizationLevel > 1 Then Return True
                Next

            Case SizingCostDatabase_UC.dbObjectTypeEnum.dbJcts
                Dim JctArray() As Integer, JctArrayCount As Integer = Nothing
                FillJctArray(ObjSelectEnum.ObjSelectAll, JctArray, JctArrayCount, True, -1, 0) 'these values passed to avoid InitializeArrayData (expensive to select this object set)
                For portLabel As Integer = 1 To JctArrayCount
                    Select Case JctObj(JctArray(portLabel)).JctType
                        ' Junctions of these type codes never count, even with an optimization
                        ' level above 1. The codes include the 17 and 9 passed for the compressor
                        ' and valve cases.
                        Case 9, 17, 19, 28
                            'don't include these junctions even if their optimization level is > 1
                        Case Else
                            If JctObj(JctArray(portLabel)).JctOptimizationLevel > 1 Then Return True
                    End Select
                Next

        End Select

        ' Reached when no object qualifies or the type matches no case.
        Return False

    End Function

    Private Sub InitializeCheckStateArrays()
        'get the values from the header checks so they are correct
        'Note: this call thinks that the desired behavior is to have the checked rows be complications - i think this is the best answer
        '   any change in the header check changes the underlying assignments which then updates the grids
        Dim numApply As Integer = 0
        Dim numDur As Integer = 0
        'this first loop just finds out how many Cost Sets there are so it can size the arrays properly
        With GRD_DBModify
            ' Rows 0 to 2 are the header rows, so the scan for cost-group rows starts at 3.
            For portRow As Integer = 3 To .Rows - 1
                If .RowData(portRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(portRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    numApply += 1
                    numDur += 1
                End If
            Next
            ' Both arrays are indexed by cost set number, not by row position. ReDim(n) gives
            ' indexes 0 to n, so this works only while every cost set number lies between 0 and
            ' the count of cost-group rows. With 3 cost sets numbered 1 to 3, each array has 4
            ' slots and slot 0 is never written.
            ReDim ApplyAllMultCheckStates(numApply), ApplyAllDurCheckStates(numDur)
            For portRow As Integer = 3 To .Rows - 1
                If .RowData(portRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(portRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    ' Reads the header checks from the grid, so this must run after
                    ' Setup_ModifyGrid_Objects has built the rows.
                    ApplyAllMultCheckStates(GetGridCellDataInteger(GRD_DBModify, portRow, dbGRDModifyGeneralColEnum.colCostSetNumber)) = .GetCellCheck(portRow, dbGRDModifyPipeColEnum.colUseMult)
                    ApplyAllDurCheckStates(GetGridCellDataInteger(GRD_DBModify, portRow, dbGRDModifyGeneralColEnum.colCostSetNumber)) = .GetCellCheck(portRow, dbGRDModifyPipeColEnum.colUseFullDur)
                End If
            Next
        End With 'GRD_DBModify
    End Sub


    Private Sub Setup_Grids(ByVal objectType As dbObjectTypeEnum)

        ''' <summary> Populates the Assignments Grid </summary>
        ''' <remarks></remarks>

        'NOTE: these first lines of code actually use up noticeable time (think about connecting/disconnecting as an update).

        CostDBs.Clear()
        CostDBs = GetCostDBs(objectType) 'list of cost DBs currently in the workspace
        EnergyDBs.Clear()
        EnergyDBs = GetEnergyDBs() 'list of energy DBs currently in the workspace

        ' Both panels stay hidden while their grids are rebuilt and are shown again at the end of
        ' this routine.
        PNL_AssignDB.Visible = False
        PNL_ModifyDB.Visible = False

        Setup_AssignmentGrid_Header(objectType, CostDBs, EnergyDBs) 'nonvariant code
        Setup_AssignmentGrid_Objects(objectType, CostDBs, EnergyDBs) 'variant code due to CDB and EDB lists needing editing (and non-editing); and a null column for other object types

        SizeGridGeneric(GRD_DBAssignments, 20, 0, False, False) 'nonvariant code, place before FormatDBPipeGrid so that the column width on MID_COL is wide enough

        FormatAssignmentGrid(objectType) 'variant code due to CDB and EDB lists needing editing (and non-editing 'm' icon)
        SizeAssignmentCDBCols() 'size the CDB cost columns if cost calcs are selected 'm' for multiplier
        If objectType = dbObjectTypeEnum.dbPumps Then SizeAssignmentEDBCols() 'size the EDB cost columns if energy calcs are selected 'm' for multiplier

        'Format the current selection for multipler, year, elect rate, service duration of that selection

        Setup_ModifyGrid_Header(objectType) 'separate version for each object type
        Setup_ModifyGrid_Objects(objectType) 'separate version for each object type

        SizeGridGeneric(GRD_DBModify, 10, 0, False, False) 'nonvariant code

        FormatModifyGrid(objectType)
        AlignGrids()

        Call DrawGridLines(objectType)

        DrawGridColors(objectType) 'variant color style

        'check to see if any objects are using full duration, if so then show header, else hide header and column
        If AllModifyObjectsUsingFullDuration() Then HideModifyDurationCols()

        ' Must follow HideModifyDurationCols and the modify grid build, since it sizes and fills
        ' the arrays from the finished grid rows.
        InitializeCheckStateArrays() 'put the header checks in the right state so the appropriate values display
        CheckForHideServiceDuration() 'set the col "visible" to false for duration columns if not in a "service" object
        If selectedTab = SizingCostDatabase_UC.dbObjectTypeEnum.dbPumps Then CheckForShowEDBs()
        'the call above to CheckForShowEDBs won't handle the service duration case; nothing should be done about that as there is more work to necessary to hide/show duration for cost and energy calcs - check it later / separately
        Call PlaceDBPanelButtons() 'the button placement for the DB panel is done here so it works with resizing
        Call PlaceUnitButtonsOnModifyGrid()
        If selectedTab = dbObjectTypeEnum.dbPumps Or selectedTab = dbObjectTypeEnum.dbCVs Then SetBTN_CDBDiscreteState() 'puts the CDB add button in the correct state depending on if discrete tables are allowed
        GRD_DBAssignments.Visible = True
        GRD_DBModify.Visible = True 'put this here so floaters etc don't display at top left corner until all objects are ready to display

        PNL_AssignDB.Visible = True
        PNL_ModifyDB.Visible = True
    End Sub

    Private Sub SetBTN_CDBDiscreteState()
        'set the discrete button state with continuous so the discrete info panel shows continuous 
        Dim foundDiscrete As Boolean = False
        Dim foundContinuous As Boolean = False

        'determine if there are any discrete or continous DBs connected. This does not matter for pipes and junctions (they are always discrete now)
        For Each cdb As String In CostDBs
            ' A cost library name missing from the databases counts as continuous here.
            If Me.isDisceteDB(cdb) Then
                foundDiscrete = True
            Else
                foundContinuous = True
            End If
        Next


        ' On pipes and junctions the panel is always hidden, whatever libraries are connected.
        If selectedTab = dbObjectTypeEnum.dbPipes Or selectedTab = dbObjectTypeEnum.dbJcts Then
            'objects are always discrete and info panel for that not needed
            PNL_DiscreteInfo.Visible = False
        Else
            'at least one discrete cdb exists, insert the flag state so that it shows legend for discrete DB on the grid
            If foundDiscrete Then
                PNL_DiscreteInfo.Visible = True
                LBL_DiscInfo.Text = "(D) = Some or All Scale Tables Treated as Discrete"
            Else
                PNL_DiscreteInfo.Visible = False
            End If
        End If

        ' Rewrites the row 1 library labels so their "(D)" prefixes match the current discrete
        ' state.
        RefreshDBHeadersForDiscrete()
    End Sub


    'makes the headers display the correct string for the discreteness of a DB
    Private Sub RefreshDBHeadersForDiscrete()

        With GRD_DBAssignments
            For i As Integer = 0 To CostDBs.Count - 1
                ' Cost library i sits in column 4 + i, because columns 0-1 hold the object, 2
                ' holds "All" and 3 holds "Selected". The first library is in column 4 and the
                ' third in column 6.
                .TextMatrix(1, i + 3 + 1) = (If(Me.isDisceteDB(CostDBs(i)), "(D) ", "") & CostDBs(i).ToString)
            Next
        End With
    End Sub

    Private Function isDisceteDB(ByVal dbName As String) As Boolean

        'Returns the discrete state of the DB, needed to determine the lable to show on grid header

        Dim dbLabel As Integer

        'loop variable needs to be of type integer
        For dbLabel = 1 To NumDatabases
            With DatabaseObj(dbLabel)
                ' Option Compare Text makes this name match case-insensitive, and the first
                ' database with a matching Description decides the result.
                If .Description = dbName Then
                    Dim dbtype As Integer
                    'get scaletype, by selected Tab
                    dbtype = .GetScaleTableFlag(If(selectedTab = SizingCostDatabase_UC.dbObjectTypeEnum.dbPumps, scaletableEnum.scaletableCDED, scaletableEnum.scaletableCDVLV))
                    If dbtype = 1 Then
                        Return True 'database is discrete
                    Else
                        Return False 'database is continuous
                    End If
                End If
            End With
        Next
        ' A name not found among the databases is treated as continuous, so it gets no "(D)"
        ' prefix.
        Return False
    End Function

    Private Sub PlaceDBPanelButtons()
        ' this routine is resized to work in a generic way using the following code for the ADD CDB and ADD EDB buttons

        BTN_DBManager.Left = GRD_DBAssignments.Cell(CellPropertySettings.flexcpLeft, 0, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber)) + 5
        ' The button sits 5 pixels in from each edge of the workspace-number column.
        BTN_DBManager.Width = GRD_DBAssignments.Cell(CellPropertySettings.flexcpWidth, 0, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber)) - 10

        'Database Manager button widened to fit within header column under Junctions tab
        If selectedTab = dbObjectTypeEnum.dbJcts Then
            ' On junctions the button also spans column 1 (Junction Type).
            BTN_DBManager.Width = (GRD_DBAssignments.Cell(CellPropertySettings.flexcpWidth, 0, GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber)) + GRD_DBAssignments.Cell(CellPropertySettings.flexcpWidth, 0, 1)) - 10
        End If

        ' Outside junctions, a button wider than its column makes the column widen to the button
        ' width plus 10.
        If BTN_DBManager.Width > (GRD_DBAssignments.ColWidth(GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber))) And (selectedTab <> dbObjectTypeEnum.dbJcts) Then
            GRD_DBAssignments.ColWidth(GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colWkspNumber)) = BTN_DBManager.Width + 10
        End If

        BTN_AddCDB.Left = GRD_DBAssignments.Cell(CellPropertySettings.flexcpLeft, 1, Me.GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs)) + 5

        ' The add-cost-library button spans both the "All" and "Selected" columns of header row 1.
        BTN_AddCDB.Width = ((GRD_DBAssignments.Cell(CellPropertySettings.flexcpWidth, 1, Me.GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs)) + GRD_DBAssignments.Cell(CellPropertySettings.flexcpWidth, 1, Me.GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs))) - 10)

        If selectedTab = dbObjectTypeEnum.dbPumps Then
            ' The energy button goes 10 pixels right of the cost button, only on the
            ' compressors/fans tab, the only tab where it is visible.
            BTN_AddEDB.Left = BTN_AddCDB.Left + BTN_AddCDB.Width + 10
        End If

    End Sub

    Private Sub PlaceDiscreteButtonOnAssignGrid_DEAD()
        If selectedTab = dbObjectTypeEnum.dbPumps Or selectedTab = dbObjectTypeEnum.dbCVs Then 'discrete only applies to scale tables in CDBs
        End If
    End Sub

    Private Sub CheckForHideServiceDuration()

        'hides the service duration columns; takes the optimization state into account

        'hiding an active column does appear to offset the data but NOT the highlighting
        'note also that the highlighting does NOT follow the cells when they are moved in code

        With Me.GRD_DBModify
            Dim infoOnly As Boolean = False
            ' Duration columns stay visible when maintenance or operation cost is info-only or is
            ' an objective cost type. Otherwise they are hidden.
            If Optimization_Mod.OptimizationData.InfoOnlyCostTypes.Contains(optobjCostTypeEnum.optobjCostTypeMaintenance) Or Optimization_Mod.OptimizationData.InfoOnlyCostTypes.Contains(optobjCostTypeEnum.optobjCostTypeOperation) Then
                infoOnly = True
            Else
                For portLabel As Integer = 1 To Optimization_Mod.OptimizationData.NumObjectiveCostTypes
                    If Optimization_Mod.OptimizationData.ObjectiveCostType(portLabel) = optobjCostTypeEnum.optobjCostTypeMaintenance Or _
                        Optimization_Mod.OptimizationData.ObjectiveCostType(portLabel) = optobjCostTypeEnum.optobjCostTypeOperation Then
                        infoOnly = True
                        Exit For
                    End If
                Next
            End If

            'the purpose of this section of code is to hide the service duration and service life columns if the user does not have operation or maintence cost types in the model
            If Not infoOnly Then
                'Hide Service life and Service Duration cols in pipes - A pipe doesn't have service life
                If selectedTab = dbObjectTypeEnum.dbPipes Then .ColHidden(dbGRDModifyPipeColEnum.colServiceLife) = True
                .ColHidden(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurFull)) = True
                .ColHidden(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurPartial)) = True
                .ColHidden(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart)) = True
                .ColHidden(GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd)) = True
            End If '(not infoONly)
        End With 'GRD_DBModify
    End Sub

    Private Sub Setup_AssignmentGrid_Header(ByVal objectType As dbObjectTypeEnum, ByVal CostDBs As List(Of String), ByVal EnergyDBs As List(Of String))
        'sets up the two header rows of the assignment grid for the given object type
        Dim headerRange As C1.Win.C1FlexGrid.CellRange

        With GRD_DBAssignments
            .Visible = False
            .Clear()
            ' Two fixed header rows: row 0 holds group captions and row 1 holds "All", "Selected"
            ' and the library names.
            .FixedRows = 2
            .Rows = 2
            .FixedCols = 1
            .InitRENVEVIAGrid(Me.Name, True)
            .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFixedOnly
            CType(GRD_DBAssignments, C1.Win.C1FlexGrid.C1FlexGridBase).HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            ' Merging row 0 and columns 0-1 lets adjacent header cells with equal text join into
            ' one caption. MergeCells limits this to fixed cells.
            .MergeRow(0) = True
            .MergeCol(0) = True
            .MergeCol(1) = True

            Select Case objectType
                Case dbObjectTypeEnum.dbPipes
                    ' Pipes drop the fixed column, so column 0 is not fixed on this tab.
                    .FixedCols -= 1
                    .Cols = 4 + CostDBs.Count
                    headerRange = .GetCellRange(0, 0, 1, 0)
                    ' The object header reads "Pipes" when the optimize level is 2 and "Candidate
                    ' Sets" otherwise.
                    headerRange.Data = If(Optimization_Mod.OptimizationData.OptimizeLevel = 2, "Pipes", "Candidate Sets")
                    ' The "Cost Library" caption spans column 2 through 3 + CostDBs.Count. With 2
                    ' libraries that is columns 2 to 5: All, Selected and both library columns.
                    headerRange = .GetCellRange(0, 2, 0, 3 + CostDBs.Count)
                    headerRange.Data = "Cost Library"
                    If CostDBs.Count > 0 Then
                        .TextMatrix(1, 2) = "All"
                        .TextMatrix(1, 3) = "Selected"
                    Else
                        ' With no cost libraries, merging row 1 and column 2 lets the message fill
                        ' both header rows.
                        .MergeRow(1) = True
                        .MergeCol(2) = True
                        headerRange = .GetCellRange(0, 2, 1, 2)
                        headerRange.Data = "No Cost Libraries Connected"
                    End If
                    For i As Integer = 0 To CostDBs.Count - 1
                        .TextMatrix(1, i + 3 + 1) = CostDBs(i).ToString
                    Next

                Case dbObjectTypeEnum.dbPumps
                    ' When there are no energy libraries, one column is still reserved for the "No
                    ' Energy Libraries Connected" message. With 3 cost and 0 energy libraries this
                    ' gives 4 + 3 + 1 = 8 columns.
                    .Cols = 4 + CostDBs.Count + If(EnergyDBs.Count > 0, EnergyDBs.Count, 1)
                    .MergeRow(0) = True
                    .MergeCol(0) = True
                    headerRange = .GetCellRange(0, 0, 1, 0)
                    headerRange.Data = "Compressors/Fans"
                    headerRange = .GetCellRange(0, 2, 0, 3 + CostDBs.Count)
                    headerRange.Data = "Cost Library"
                    If CostDBs.Count > 0 Then
                        .TextMatrix(1, 2) = "All"
                        .TextMatrix(1, 3) = "Selected"
                    Else
                        .MergeRow(1) = True
                        .MergeCol(2) = True
                        headerRange = .GetCellRange(0, 2, 1, 2)
                        headerRange.Data = "No Cost Libraries Connected"
                    End If
                    For i As Integer = 0 To CostDBs.Count - 1
                        .TextMatrix(1, i + 3 + 1) = If(Me.isDisceteDB(CostDBs(i)), "(D) ", "") & CostDBs(i).ToString
                    Next
                    ' The range runs from the first energy column to the last one, or to the
                    ' single placeholder column when EnergyDBs is empty.
                    headerRange = .GetCellRange(0, 3 + CostDBs.Count + 1, 0, 3 + CostDBs.Count + If(EnergyDBs.Count > 0, EnergyDBs.Count, 1))
                    headerRange.Data = "Energy Cost Library"
                    If EnergyDBs.Count = 0 Then
                        .MergeRow(1) = True
                        .MergeCol(3 + CostDBs.Count + 1) = True
                        headerRange = .GetCellRange(0, 3 + CostDBs.Count + 1, 1, 3 + CostDBs.Count + 1)
                        headerRange.Data = "No Energy Libraries Connected"
                    End If
                    For i As Integer = 0 To EnergyDBs.Count - 1
                        ' Energy library i sits in column 4 + CostDBs.Count + i. With 2 cost
                        ' libraries, energy columns start at 6.
                        .TextMatrix(1, i + 3 + CostDBs.Count + 1) = EnergyDBs(i).ToString
                    Next

                Case dbObjectTypeEnum.dbCVs
                    .Cols = 4 + CostDBs.Count
                    .MergeRow(0) = True
                    .MergeCol(0) = True
                    headerRange = .GetCellRange(0, 0, 1, 0)
                    headerRange.Data = "Valves"
                    headerRange = .GetCellRange(0, 2, 0, 3 + CostDBs.Count)
                    headerRange.Data = "Cost Library"
                    If CostDBs.Count > 0 Then
                        .TextMatrix(1, 2) = "All"
                        .TextMatrix(1, 3) = "Selected"
                    Else
                        .MergeRow(1) = True
                        .MergeCol(2) = True
                        headerRange = .GetCellRange(0, 2, 1, 2)
                        headerRange.Data = "No Cost Libraries Connected"
                    End If
                    For i As Integer = 0 To CostDBs.Count - 1
                        .TextMatrix(1, i + 3 + 1) = If(Me.isDisceteDB(CostDBs(i)), "(D) ", "") & CostDBs(i).ToString
                    Next

                Case dbObjectTypeEnum.dbJcts
                    .Cols = 4 + CostDBs.Count
                    .MergeRow(0) = True
                    .MergeCol(0) = True
                    headerRange = .GetCellRange(0, 0, 1, 0)
                    headerRange.Data = "Junctions"
                    headerRange = .GetCellRange(0, 1, 1, 1)
                    headerRange.Data = "Junction Type"
                    headerRange = .GetCellRange(0, 2, 0, 3 + CostDBs.Count)
                    headerRange.Data = "Cost Library"
                    If CostDBs.Count > 0 Then
                        .TextMatrix(1, 2) = "All"
                        .TextMatrix(1, 3) = "Selected"
                    Else
                        .MergeRow(1) = True
                        .MergeCol(2) = True
                        headerRange = .GetCellRange(0, 2, 1, 2)
                        headerRange.Data = "No Cost Libraries Connected"
                    End If
                    For i As Integer = 0 To CostDBs.Count - 1
                        .TextMatrix(1, i + 3 + 1) = CostDBs(i).ToString
                    Next
            End Select

            BoldAssignmentGridHeader(objectType)
        End With 'GRD_DBAssignments
    End Sub
#End Region

#End Region

End Class
