' Shows a read-only grid that relates Dependent Design Case (DDC) objects to their base objects,
' grouped by object category on button-style tabs. On load, a tab is added only for each category
' that has objects on the workspace, and the category last used on the sizing panel is selected
' again. Switching tabs records the category on the sizing panel and rebuilds the grid. Grid
' building picks a column layout from the tab and the objective category, then adds a row for each
' base object followed by its DDC rows. Each cell is filled by the FillGridColumn overload that
' matches the column enum's type, and DrawGridLines and Finalize_Load then apply the row-group
' borders and the info panel layout.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Friend Class SizingDependentDesignCase_UC
    ''' <summary>
    ''' Tab pages use image indexes 0 to 3 into this list, so SetOptButtonIconImages must add the
    ''' icons in pipe, pump, control valve, general junction order.
    ''' </summary>
    Private OptimizationButtonIcons As New ImageList
    ''' <summary>
    ''' Values from 0 upward follow the same order as the images in OptimizationButtonIcons, and -1
    ''' stands for no icon.
    ''' </summary>
    Private Enum optbuttonIconsEnum
        optbuttonNothing = -1
        optbuttonPipeParameters
        optbuttonPumpParameters
        optbuttonControlValveParameters
        optbuttonGeneralJctParameters
    End Enum
    ''' <summary>
    ''' Tracks which category the grid currently shows. Load_DDC_Grid, GetDesReqString and
    ''' DrawGridLines all branch on it, and its order matches the order in which the load handler
    ''' adds tabs.
    ''' </summary>
    Private Enum selectedTabEnum
        tabPipes
        tabPumps
        tabCVs
        tabJcts
    End Enum

    ''' <summary>
    ''' Set to True by Load_DDC_Grid whenever it adds a DDC row. Finalize_Load reads it to choose
    ''' between the long explanatory text and a taller info panel.
    ''' </summary>
    Private DDC_Objs_Exist As Boolean = False
    ''' <summary>
    ''' Stored as each data row's RowData so that DrawGridLines can tell a base row, which starts a
    ''' group, from a DDC row listed under it.
    ''' </summary>
    Private Enum grdRowTypeEnum
        grdRowTypeBase
        grdRowTypeDDC
    End Enum

    ''' <summary>
    ''' Column layout for the pipe tab. grdColMax gives the last column index, so the grid has
    ''' grdColMax + 1 columns. grdColFixed equals grdColSizingLevel (2), which freezes the object
    ''' and DDC-flag columns.
    ''' </summary>
    Private Enum grdColPipeEnum
        grdColObject
        grdColIsDDCPipe
        grdColSizingLevel
        grdColComSizeGrp
        grdColCandSet
        grdColDesReqs
        grdColMax = grdColDesReqs
        grdColFixed = grdColSizingLevel
    End Enum

    ''' <summary>
    ''' Layout for pumps and control valves under the engineering objective. grdColFixed is 2, so
    ''' only the object and DDC-flag columns are frozen.
    ''' </summary>
    Private Enum grdColPmpCVEnum
        grdColObject
        grdColIsDDCObj
        grdColDesReqs
        grdColMax = grdColDesReqs
        grdColFixed = grdColDesReqs
    End Enum

    ''' <summary>
    ''' Layout for pumps and control valves under other objectives. The cost-group and sizing-level
    ''' columns exist but FillGridColumn hides them. The first two values match grdColPmpCVEnum,
    ''' which lets the header code use either enum for those columns.
    ''' </summary>
    Private Enum grdColPmpCVNonEngEnum
        grdColObject
        grdColIsDDCObj
        grdColSizingLevel
        grdColMaxCostGrpMat
        grdColMaxCostGrpInst
        grdColMaxCostGrpMaint
        grdColDesReqs
        grdColMax = grdColDesReqs
        grdColFixed = grdColSizingLevel
    End Enum
    ''' <summary>
    ''' Layout for general junctions under the engineering objective. grdColFixed equals grdColMax
    ''' (3), so object, type and DDC-flag columns are frozen.
    ''' </summary>
    Private Enum grdcolJctEnum
        grdColObject
        grdColJctType
        grdColIsDDCObj
        grdColDesReqs
        grdColMax = grdColDesReqs
        grdColFixed = grdColMax
    End Enum
    ''' <summary>
    ''' Layout for general junctions under other objectives. The fixed count of 3 freezes object,
    ''' type and DDC-flag, and the hidden sizing-level column follows them.
    ''' </summary>
    Private Enum grdColJctNonEngEnum
        grdColObject
        grdColJctType
        grdColIsDDCObj
        grdColSizingLevel
        grdColDesReqs
        grdColMax = grdColDesReqs
        grdColFixed = grdColSizingLevel
    End Enum

    Private LoadFlag As Boolean = False
    Private SelectedTab As selectedTabEnum = selectedTabEnum.tabPipes

    ''' <summary>
    ''' The order of these calls sets each icon's image index: 0 pipes, 1 pumps, 2 control valves, 3
    ''' general junctions. The image index arguments of TabPages.Add in the load handler depend on
    ''' it.
    ''' </summary>
    Private Sub SetOptButtonIconImages()
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PipeParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_PumpParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_ControlValveParameters)
        OptimizationButtonIcons.Images.Add(My.Resources.ti_tb_Optimization_GeneralJunctionParameters)
    End Sub
    ''' <summary>
    ''' Builds the tabs, picks the starting tab, and either loads the grid or shows a placeholder
    ''' message when no tab applies.
    ''' </summary>
    Private Sub SizingDependentDesignCaseUC_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' TotalWidth starts with a 10-pixel margin and grows by a fixed width for each tab added,
        ' so the tab strip is sized to its buttons. Offset counts the missing tabs that come
        ' before the remembered one.
        Dim TotalWidth As Integer = 10, Offset As Integer = 0

        If GlobalDeclarations.EXE_Mode Then Button1.Visible = False

        LoadFlag = True

        Call InitListControls(Me)
        Call SetFonts(Me)

        With TBS_SizeCostAssignmentsType
            ' Tab pages are rebuilt on every load, so only categories that currently have objects
            ' get a tab.
            .TabPages.Clear()
            .Appearance = TabAppearance.Buttons
            Call SetOptButtonIconImages()
            .ImageList = OptimizationButtonIcons

            If ApplicableObjectsExist(selectedTabEnum.tabPipes) Then
                TotalWidth += 61
                .TabPages.Add("TAB_Pipes", "Pipes", 0)
                .TabPages("TAB_Pipes").ToolTipText = "Pipe Sizing Parameters"
            Else
                If GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType > 0 Then
                    Offset += 1
                End If
            End If

            If ApplicableObjectsExist(selectedTabEnum.tabPumps) Then
                TotalWidth += 98
                .TabPages.Add("TAB_Pumps", "Comp./Fans", 1)
                .TabPages("TAB_Pumps").ToolTipText = "Compressor/Fan Sizing Parameters"
            Else
                If GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType > 1 Then
                    Offset += 1
                End If
            End If

            ' The checks run in pipe, pump, control valve, junction order, which is also the order
            ' the tabs are added, so the tab positions follow that order.
            If ApplicableObjectsExist(selectedTabEnum.tabCVs) Then
                TotalWidth += 106
                .TabPages.Add("TAB_ControlValves", "Control Valves", 2)
                .TabPages("TAB_ControlValves").ToolTipText = "Control Valve Sizing Parameters"
            Else
                If GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType > 2 Then
                    Offset += 1
                End If
            End If

            If ApplicableObjectsExist(selectedTabEnum.tabJcts) Then
                TotalWidth += 122
                .TabPages.Add("TAB_GeneralJunctions", "General Junctions", 3)
                .TabPages("TAB_GeneralJunctions").ToolTipText = "Junction Sizing Parameters"
            End If
            .Width = TotalWidth
            ' Worked example: the remembered value is 2 (control valves), there are no pipes but
            ' there are pumps. Offset becomes 1, and SelectedIndex is 2 - 1 = 1, which is the
            ' control valve tab because the tabs are [Pumps, Control Valves, ...].
            .SelectedIndex = GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType - Offset
            ' If the index is already 0 once the tabs exist, assigning 0 raises no
            ' SelectedIndexChanged event, so the handler is called directly to set SelectedTab and
            ' load the first tab's grid.
            If .SelectedIndex = 0 Then
                Call TBS_SizeCostAssignmentsType_SelectedIndexChanged(TBS_SizeCostAssignmentsType, Nothing)
            End If

            ' With no tabs, the grid and its panels are hidden and only the message remains, and
            ' Load_DDC_Grid is not called.
            If .TabCount = 0 Then 'no selected objects are steps, general junctions, control valves, compressors, or pumps
                GRD_DepDesignCases.Visible = False
                PNL_Grid.Visible = False
                Panel1.Visible = False
                LBL_SizeCostAssignment.Text = "To start creating Dependent Design Cases (DDC), place an object on the workspace."
                Panel1.BackColor = SystemColors.Control
            Else

                Load_OptimizationData()

                ' Runs after the tab selection above has already set SelectedTab, so the grid is
                ' built for the tab chosen there.
                Call Load_DDC_Grid()

                ' Index 6 of PanelLockStatus is what this panel passes to the sizing panel's
                ' navigation-bar lock text.
                Call GlobalDeclarations.FORMSizingPanel.SetNavBarLockText(Optimization_Mod.OptimizationData.PanelLockStatus(6))

            End If
        End With

    End Sub

    ''' <summary>
    ''' Runs at the end of Load_DDC_Grid, after DDC_Objs_Exist has been updated. When DDC rows
    ''' exist, it shows a short info panel that explains the grid. Otherwise it enlarges both the
    ''' label and the panel instead.
    ''' </summary>
    Private Sub Finalize_Load()
        If DDC_Objs_Exist Then
            PNL_Info.Height = 80
            LBL_Info.Text = "The grid below shows the relations of Dependent Design Case (DDC) objects to their base objects, as well as their design requirements." & vbCrLf & "Note that Sizing Option, Common Size Group, Maximum Cost Group, Candidate Set, and Cost Libraries/Modifiers will always be synchronized between base objects and their Dependent Design Case objects. This grid is informational only. To change parameters, go to the necessary Sizing Panel."
        Else
            LBL_Info.Height = 224
            PNL_Info.Height = 251
        End If
    End Sub
    ''' <summary>
    ''' Decides whether a category gets a tab. Pipes need MaxPipeIndex above 0, the pump tab needs a
    ''' junction of type code 17, and the control valve tab needs one of type code 9. The general
    ''' junction tab needs any junction from index 1 up that is neither JunctionTypeEnum.PUMP nor
    ''' CONTROL_VALVE. A missing object array gives False.
    ''' </summary>
    Private Function ApplicableObjectsExist(objType As selectedTabEnum) As Boolean

        Select Case objType
            Case selectedTabEnum.tabPipes
                If GlobalDeclarations.PipeObj Is Nothing Then Return False
                If GlobalDeclarations.MaxPipeIndex > 0 Then Return True
            Case selectedTabEnum.tabPumps
                If GlobalDeclarations.JctObj Is Nothing Then Return False
                ' For Each also visits element 0 of the array, so empty slots are skipped by the
                ' Nothing check rather than by the index range.
                For Each tempJct In GlobalDeclarations.JctObj
                    If tempJct IsNot Nothing Then
                        If tempJct.JctType = 17 Then Return True
                    End If
                Next
            Case selectedTabEnum.tabCVs
                If GlobalDeclarations.JctObj Is Nothing Then Return False
                For Each tempJct In GlobalDeclarations.JctObj
                    If tempJct IsNot Nothing Then
                        If tempJct.JctType = 9 Then Return True
                    End If
                Next
            Case selectedTabEnum.tabJcts
                If GlobalDeclarations.JctObj Is Nothing Then Return False
                ' The loop starts at index 1, so an array holding only element 0 never yields a
                ' general junction tab.
                If GlobalDeclarations.JctObj.Length > 1 Then
                    For i As Integer = 1 To (GlobalDeclarations.JctObj.Length - 1)
                        If GlobalDeclarations.JctObj(i) IsNot Nothing Then
                            If (GlobalDeclarations.JctObj(i).JctType <> JunctionTypeEnum.PUMP) And
                            (GlobalDeclarations.JctObj(i).JctType <> JunctionTypeEnum.CONTROL_VALVE) Then Return True
                        End If
                    Next
                End If
            Case Else
                Return False
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Matches the selected page by Name against the TAB_ controls' names, so the keys given to
    ''' TabPages.Add must equal those names. Records the category both locally and on the sizing
    ''' panel, so the next load reopens the same tab, and then rebuilds the grid.
    ''' </summary>
    Private Sub TBS_SizeCostAssignmentsType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TBS_SizeCostAssignmentsType.SelectedIndexChanged

        With TBS_SizeCostAssignmentsType
            ' Guards against the event firing while the tab pages are cleared or before any have
            ' been added, when SelectedTab would be Nothing.
            If (.TabPages.Count > 0) Then
                Select Case .SelectedTab.Name
                    Case TAB_Pipes.Name
                        SelectedTab = selectedTabEnum.tabPipes
                        GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPipes
                        Call Load_DDC_Grid()
                    Case TAB_Pumps.Name
                        SelectedTab = selectedTabEnum.tabPumps
                        GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelPumps
                        Call Load_DDC_Grid()
                    Case TAB_ControlValves.Name
                        SelectedTab = selectedTabEnum.tabCVs
                        GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelCVs
                        Call Load_DDC_Grid()
                    Case TAB_GeneralJunctions.Name
                        SelectedTab = selectedTabEnum.tabJcts
                        GlobalDeclarations.FORMSizingPanel.mostRecentDDCObjectType = SizingConfigPanel_Form.sizingpanelObjectTypes.sizingpanelJcts
                        Call Load_DDC_Grid()
                End Select
            End If
        End With
        Me.Refresh()

    End Sub

    Private Sub Load_OptimizationData()
        With Optimization_Mod.OptimizationData

        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid for SelectedTab. Row 0 is the fixed header, and each base object
    ''' gets one row followed by one row for each of its DDC objects. The grid is hidden while it is
    ''' rebuilt and shown again at the end.
    ''' </summary>
    Private Sub Load_DDC_Grid()

        ' Assume: base objects values already loaded.

        With GRD_DepDesignCases
            .Visible = False
            .Clear()

            ' When the Dependent Design Case option is off, the grid panel is hidden and the
            ' method returns before formatting and Finalize_Load run.
            If Not Optimization_Mod.OptimizationData.DependentDesignCase Then
                PNL_Grid.Visible = False
                Exit Sub
            End If
            PNL_Grid.Visible = True
            ' Resets the grid to the header row only, so that AddItem appends data rows from row 1
            ' on.
            .Rows = 1
            .FixedRows = 1
            .AllowDragging = AllowDraggingEnum.None

            Select Case SelectedTab
                Case selectedTabEnum.tabPipes
                    ' The column count is the layout enum's grdColMax plus one, because the enum
                    ' values are zero-based column indexes.
                    .Cols = grdColPipeEnum.grdColMax + 1
                    .FixedCols = grdColPipeEnum.grdColFixed

                    Call .InitRENVEVIAGrid(Me.Name, True)

                    .set_TextMatrix(0, grdColPipeEnum.grdColObject, "Pipes")
                    .set_TextMatrix(0, grdColPipeEnum.grdColIsDDCPipe, "DDC Pipe?")

                    .set_TextMatrix(0, grdColPipeEnum.grdColDesReqs, "Assigned Design Requirements")
                    .set_TextMatrix(0, grdColPipeEnum.grdColSizingLevel, "Sizing Option")
                    .set_TextMatrix(0, grdColPipeEnum.grdColComSizeGrp, "Common Size Group")
                    .set_TextMatrix(0, grdColPipeEnum.grdColCandSet, "Candidate Set")

                    For i As Integer = 0 To grdColPipeEnum.grdColMax
                        SetGridCellBold(GRD_DepDesignCases, True, 0, i)
                        SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, 0, i)
                    Next

                    ' FillPipeArray fills this array from index 1 and returns the count in
                    ' tempNum, so the loop below reads entries 1 to tempNum.
                    Dim tempJcts(GlobalDeclarations.MaxPipeIndex) As Integer
                    Dim tempNum As Integer

                    Call FillPipeArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, tempJcts, tempNum, True, -1)

                    For i As Integer = 1 To tempNum
                        ' Pipes with OptimizeFlag 1 are DDC pipes. They get no top-level row and
                        ' appear only under their base pipe, found below by the base pipe's
                        ' Number.
                        If GlobalDeclarations.PipeObj(tempJcts(i)).OptimizeFlag <> 1 Then 'Base Object

                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ' The row type is stored before the cells are filled, because
                            ' DrawGridLines later uses it to draw group borders.
                            .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeBase)
                            SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdColPipeEnum.grdColObject)

                            ' j takes the enum type of its start value, so each FillGridColumn
                            ' call resolves to the overload for grdColPipeEnum. The other branches
                            ' rely on the same mechanism with their own enums.
                            For j = grdColPipeEnum.grdColObject To grdColPipeEnum.grdColMax
                                Call FillGridColumn(j, .Rows - 1, tempJcts(i))
                            Next

                            'Dependent Design Case Objects associated with the current Junction Object
                            Dim DDCObjs As List(Of Integer) = GetDependentDesignCasePipeIndicesWithParentPipeTag(GlobalDeclarations.PipeObj(tempJcts(i)).Number)
                            For Each DDCobjIndex As Integer In DDCObjs
                                DDC_Objs_Exist = True
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeDDC)
                                SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdColPipeEnum.grdColObject)

                                For j = grdColPipeEnum.grdColObject To grdColPipeEnum.grdColMax
                                    Call FillGridColumn(j, .Rows - 1, DDCobjIndex)
                                Next
                            Next
                        End If
                    Next
                Case selectedTabEnum.tabPumps, selectedTabEnum.tabCVs

                    ' Engineering objectives use the three-column layout, and other objectives use
                    ' the layout that adds the hidden sizing-level and cost-group columns.
                    If Optimization_Mod.OptimizationData.ObjectiveCategory = Optimization_Mod.optobjCategoryEnum.optobjCatEngineering Then
                        .Cols = grdColPmpCVEnum.grdColMax + 1
                        .FixedCols = grdColPmpCVEnum.grdColFixed
                        Call .InitRENVEVIAGrid(Me.Name, True)

                        .set_TextMatrix(0, grdColPmpCVEnum.grdColObject, If(SelectedTab = selectedTabEnum.tabPumps, "Comp./Fans", "Control Valves"))
                        .set_TextMatrix(0, grdColPmpCVEnum.grdColIsDDCObj, "DDC " & If(SelectedTab = selectedTabEnum.tabPumps, "Comp./Fan", "CV") & "?")

                        .set_TextMatrix(0, grdColPmpCVEnum.grdColDesReqs, "Assigned Design Requirements")

                        For i As Integer = 0 To grdColPmpCVEnum.grdColMax
                            SetGridCellBold(GRD_DepDesignCases, True, 0, i)
                            SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, 0, i)
                        Next

                        Dim tempJcts(GlobalDeclarations.MaxPipeIndex) As Integer
                        Dim tempNum As Integer

                        ' The last argument filters the junctions by type code: 17 on the pump
                        ' tab, 9 on the control valve tab.
                        Call FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, tempJcts, tempNum, True, -1, If(SelectedTab = selectedTabEnum.tabPumps, 17, 9))

                        For i As Integer = 1 To tempNum
                            ' Junctions whose optimize level is optlevelDependentDesignCase are
                            ' DDC objects. They are listed only through their base junction's
                            ' record in DependentDesignJctMgr.
                            If Not (GlobalDeclarations.JctObj(tempJcts(i)).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase) Then 'Base Object

                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeBase)
                                SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdColPmpCVEnum.grdColObject)

                                For j = grdColPmpCVEnum.grdColObject To grdColPmpCVEnum.grdColMax
                                    Call FillGridColumn(j, .Rows - 1, tempJcts(i))
                                Next

                                ' Only base junctions that have a record in the manager get DDC
                                ' rows. The record is looked up by the junction's Number, and
                                ' GetDDCJcts returns junction indexes.
                                If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(GlobalDeclarations.JctObj(tempJcts(i)).Number) Then
                                    Dim DDCObjs As List(Of Integer) = OptimizationData.DependentDesignJctMgr.BaseJct(GlobalDeclarations.JctObj(tempJcts(i)).Number).GetDDCJcts
                                    For Each DDCobjIndex As Integer In DDCObjs
                                        DDC_Objs_Exist = True
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeDDC)
                                        ' For junction DDC rows, the object cell stores the base
                                        ' junction's Number, while the base row stores its array
                                        ' index.
                                        SetGridCellDataInteger(GRD_DepDesignCases, GlobalDeclarations.JctObj(tempJcts(i)).Number, .Rows - 1, grdColPmpCVEnum.grdColObject)

                                        For j = grdColPmpCVEnum.grdColObject To grdColPmpCVEnum.grdColMax
                                            Call FillGridColumn(j, .Rows - 1, DDCobjIndex)
                                        Next
                                    Next
                                End If
                            End If
                        Next
                    Else
                        .Cols = grdColPmpCVNonEngEnum.grdColMax + 1
                        .FixedCols = grdColPmpCVNonEngEnum.grdColFixed

                        Call .InitRENVEVIAGrid(Me.Name, True)

                        ' The grdColPmpCVEnum indexes work here because grdColObject and
                        ' grdColIsDDCObj have the values 0 and 1 in both enums.
                        .set_TextMatrix(0, grdColPmpCVEnum.grdColObject, If(SelectedTab = selectedTabEnum.tabPumps, "Comp./Fans", "Control Valves"))
                        .set_TextMatrix(0, grdColPmpCVEnum.grdColIsDDCObj, "DDC " & If(SelectedTab = selectedTabEnum.tabPumps, "Comp./Fan", "CV") & "?")

                        .set_TextMatrix(0, grdColPmpCVNonEngEnum.grdColSizingLevel, "Sizing Level")
                        .set_TextMatrix(0, grdColPmpCVNonEngEnum.grdColMaxCostGrpMat, "Max Cost Group - Material")
                        .set_TextMatrix(0, grdColPmpCVNonEngEnum.grdColMaxCostGrpInst, "Max Cost Group - Installation")
                        .set_TextMatrix(0, grdColPmpCVNonEngEnum.grdColMaxCostGrpMaint, "Max Cost Group - Maintenance")
                        .set_TextMatrix(0, grdColPmpCVNonEngEnum.grdColDesReqs, "Assigned Design Requirements")

                        For i As Integer = 0 To grdColPmpCVNonEngEnum.grdColMax
                            SetGridCellBold(GRD_DepDesignCases, True, 0, i)
                            SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, 0, i)
                        Next

                        Dim tempJcts(GlobalDeclarations.MaxPipeIndex) As Integer
                        Dim tempNum As Integer

                        Call FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, tempJcts, tempNum, True, -1, If(SelectedTab = selectedTabEnum.tabPumps, 17, 9))

                        For i As Integer = 1 To tempNum
                            If Not (GlobalDeclarations.JctObj(tempJcts(i)).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase) Then 'Base Object

                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeBase)
                                SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdColPmpCVNonEngEnum.grdColObject)

                                For j = grdColPmpCVNonEngEnum.grdColObject To grdColPmpCVNonEngEnum.grdColMax
                                    Call FillGridColumn(j, .Rows - 1, tempJcts(i))
                                Next

                                If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(GlobalDeclarations.JctObj(tempJcts(i)).Number) Then
                                    Dim DDCObjs As List(Of Integer) = OptimizationData.DependentDesignJctMgr.BaseJct(GlobalDeclarations.JctObj(tempJcts(i)).Number).GetDDCJcts

                                    For Each DDCobjIndex As Integer In DDCObjs
                                        DDC_Objs_Exist = True
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeDDC)
                                        SetGridCellDataInteger(GRD_DepDesignCases, GlobalDeclarations.JctObj(tempJcts(i)).Number, .Rows - 1, grdColPmpCVNonEngEnum.grdColObject)

                                        For j = grdColPmpCVNonEngEnum.grdColObject To grdColPmpCVNonEngEnum.grdColMax
                                            Call FillGridColumn(j, .Rows - 1, DDCobjIndex)
                                        Next
                                    Next
                                End If

                            End If
                        Next
                    End If
                Case selectedTabEnum.tabJcts
                    If Optimization_Mod.OptimizationData.ObjectiveCategory = Optimization_Mod.optobjCategoryEnum.optobjCatEngineering Then
                        .Cols = grdcolJctEnum.grdColMax + 1
                        .FixedCols = grdcolJctEnum.grdColFixed
                        Call .InitRENVEVIAGrid(Me.Name, True)

                        .set_TextMatrix(0, grdcolJctEnum.grdColObject, "Junctions")
                        .set_TextMatrix(0, grdcolJctEnum.grdColJctType, "Junction Type")
                        .set_TextMatrix(0, grdcolJctEnum.grdColIsDDCObj, "DDC Junction?")
                        .set_TextMatrix(0, grdcolJctEnum.grdColDesReqs, "Assigned Design Requirements")

                        For i As Integer = 0 To grdcolJctEnum.grdColMax
                            SetGridCellBold(GRD_DepDesignCases, True, 0, i)
                            SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, 0, i)
                        Next

                        Dim tempJcts(GlobalDeclarations.MaxPipeIndex) As Integer
                        Dim tempNum As Integer

                        ' A type filter of 0 is passed here, and the Select Case below decides
                        ' which junctions get a row.
                        Call FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, tempJcts, tempNum, True, -1, 0)

                        For i As Integer = 1 To tempNum
                            If Not (GlobalDeclarations.JctObj(tempJcts(i)).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase) Then 'Base Object
                                ' Type codes 9, 17, 19 and 28 are skipped. Codes 9 and 17 are the
                                ' ones the control valve and pump tabs list.
                                Select Case GlobalDeclarations.JctObj(tempJcts(i)).JctType
                                    Case 9, 17, 19, 28
                                    Case Else
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeBase)
                                        SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdcolJctEnum.grdColObject)

                                        For j = grdcolJctEnum.grdColObject To grdcolJctEnum.grdColMax
                                            Call FillGridColumn(j, .Rows - 1, tempJcts(i))
                                        Next

                                        If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(GlobalDeclarations.JctObj(tempJcts(i)).Number) Then
                                            Dim DDCObjs As List(Of Integer) = OptimizationData.DependentDesignJctMgr.BaseJct(GlobalDeclarations.JctObj(tempJcts(i)).Number).GetDDCJcts
                                            For Each DDCobjIndex As Integer In DDCObjs
                                                DDC_Objs_Exist = True
                                                .AddItem("")
                                                .InitCellDataStructForRow(.Rows - 1)
                                                .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeDDC)
                                                SetGridCellDataInteger(GRD_DepDesignCases, GlobalDeclarations.JctObj(tempJcts(i)).Number, .Rows - 1, grdcolJctEnum.grdColObject)

                                                For j = grdcolJctEnum.grdColObject To grdcolJctEnum.grdColMax
                                                    Call FillGridColumn(j, .Rows - 1, DDCobjIndex)

                                                Next
                                            Next
                                        End If
                                End Select
                            End If
                        Next
                    Else
                        .Cols = grdColJctNonEngEnum.grdColMax + 1
                        .FixedCols = grdColJctNonEngEnum.grdColFixed
                        Call .InitRENVEVIAGrid(Me.Name, True)

                        .set_TextMatrix(0, grdColJctNonEngEnum.grdColObject, "Junctions")
                        .set_TextMatrix(0, grdColJctNonEngEnum.grdColJctType, "Junction Type")
                        .set_TextMatrix(0, grdColJctNonEngEnum.grdColIsDDCObj, "DDC Junction?")
                        .set_TextMatrix(0, grdColJctNonEngEnum.grdColSizingLevel, "Sizing Level")
                        .set_TextMatrix(0, grdColJctNonEngEnum.grdColDesReqs, "Assigned Design Requirements")

                        For i As Integer = 0 To grdColJctNonEngEnum.grdColMax
                            SetGridCellBold(GRD_DepDesignCases, True, 0, i)
                            SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, 0, i)
                        Next

                        Dim tempJcts(GlobalDeclarations.MaxPipeIndex) As Integer
                        Dim tempNum As Integer

                        Call FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, tempJcts, tempNum, True, -1, 0)

                        For i As Integer = 1 To tempNum
                            If Not (GlobalDeclarations.JctObj(tempJcts(i)).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase) Then 'Base Object
                                Select Case GlobalDeclarations.JctObj(tempJcts(i)).JctType
                                    Case 9, 17, 19, 28
                                    Case Else
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeBase)
                                        SetGridCellDataInteger(GRD_DepDesignCases, tempJcts(i), .Rows - 1, grdColJctNonEngEnum.grdColObject)

                                        For j = grdColJctNonEngEnum.grdColObject To grdColJctNonEngEnum.grdColMax
                                            Call FillGridColumn(j, .Rows - 1, tempJcts(i))
                                        Next

                                        If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(GlobalDeclarations.JctObj(tempJcts(i)).Number) Then
                                            Dim DDCObjs As List(Of Integer) = OptimizationData.DependentDesignJctMgr.BaseJct(GlobalDeclarations.JctObj(tempJcts(i)).Number).GetDDCJcts
                                            For Each DDCobjIndex As Integer In DDCObjs
                                                DDC_Objs_Exist = True
                                                .AddItem("")
                                                .InitCellDataStructForRow(.Rows - 1)
                                                .set_RowData(.Rows - 1, grdRowTypeEnum.grdRowTypeDDC)
                                                SetGridCellDataInteger(GRD_DepDesignCases, GlobalDeclarations.JctObj(tempJcts(i)).Number, .Rows - 1, grdColJctNonEngEnum.grdColObject)

                                                For j = grdColJctNonEngEnum.grdColObject To grdColJctNonEngEnum.grdColMax
                                                    Call FillGridColumn(j, .Rows - 1, DDCobjIndex)

                                                Next
                                            Next
                                        End If
                                End Select
                            End If
                        Next
                    End If

            End Select

            ' Formatting for the data rows: column 0 gets the control background and left
            ' alignment, every other column is centered, and every column is auto-sized up to a
            ' limit of 20.
            For i As Integer = 1 To .Rows - 1
                SetGridCellColor(GRD_DepDesignCases, SystemColors.Control, i, 0)

                For col As Integer = 0 To .Cols - 1
                    .AutoSizeCol(col, 20)
                    If col = 0 Then
                        SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.LeftCenter, i, col)
                    Else
                        SetGridCellAlignment(GRD_DepDesignCases, TextAlignEnum.CenterCenter, i, col)
                    End If
                Next
            Next

            SizeGridGeneric(GRD_DepDesignCases, 20, 8, False, False)

            ' The header row is set taller than the data rows, which gives the long column titles
            ' room.
            .set_RowHeight(0, 50)

            .GridLines = GridStyleSettings.flexGridFlatHorz
            .GridLinesFixed = GridStyleSettings.flexGridNone

            ' Runs after all rows exist and their RowData is set, because the borders depend on
            ' each row's type.
            Call DrawGridLines()


            .Visible = True

        End With
        Call Finalize_Load()

    End Sub

    ''' <summary>
    ''' Fills one cell of the pipe layout for pipe index iObj. The object column writes to the last
    ''' row, which equals iRow because every caller passes .Rows - 1.
    ''' </summary>
    Private Sub FillGridColumn(ByVal col As grdColPipeEnum, ByVal iRow As Integer, ByVal iObj As Integer)
        'Fill DDCPipesGrid columns 0-grdColMax based on pipe index iPipe, and row index for the grid that iRow represents.

        With GRD_DepDesignCases
            Select Case col
                Case grdColPipeEnum.grdColObject
                    ' The leading spaces indent the object name within its column, and the name is
                    ' shown in bold.
                    .set_TextMatrix(.Rows - 1, col, "        " & GlobalDeclarations.PipeObj(iObj).NumberAndName(True, 1, True))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdColPipeEnum.grdColIsDDCPipe
                    ' For a DDC pipe, the base pipe's number is found through PipeIndexFromTag on
                    ' the DDC pipe's LinkData. With a base pipe numbered 4, the cell reads "YES
                    ' (P4)".
                    .set_TextMatrix(iRow, col, If(GlobalDeclarations.PipeObj(iObj).OptimizeFlag = 1, "YES (P" & GlobalDeclarations.PipeObj(Workspace_Mod.PipeIndexFromTag(GlobalDeclarations.PipeObj(iObj).LinkData)).Number & ")", "NO"))
                    .set_Cell(CellPropertySettings.flexcpForeColor, iRow, col, Color.OrangeRed)
                    ' The OrangeRed set just above is followed by a color chosen from the DDC
                    ' state: LimeGreen for DDC objects, Firebrick otherwise.
                    SetGridTextColor(GRD_DepDesignCases, If(GlobalDeclarations.PipeObj(iObj).OptimizeFlag = 1, Color.LimeGreen, Color.Firebrick), iRow, col)
                Case grdColPipeEnum.grdColDesReqs
                    Dim tempStr As String = GetDesReqString(iObj)
                    .set_TextMatrix(iRow, col, tempStr)
                Case grdColPipeEnum.grdColSizingLevel ' SizingMethod
                    ' Hiding a column again for each row repeats the same setting, so these
                    ' columns stay hidden however many rows are filled.
                    Call HideCol(col)
                Case grdColPipeEnum.grdColComSizeGrp ' size tag
                    Call HideCol(col)
                Case grdColPipeEnum.grdColCandSet ' candidate dependent set number
                    Call HideCol(col)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Fills one cell of the engineering pump/control valve layout for junction index iObj. The DDC
    ''' label asks DependentDesignJctMgr for the base junction tag.
    ''' </summary>
    Private Sub FillGridColumn(ByVal col As grdColPmpCVEnum, ByVal iRow As Integer, ByVal iObj As Integer)

        With GRD_DepDesignCases
            Select Case col
                Case grdColPmpCVEnum.grdColObject
                    .set_TextMatrix(.Rows - 1, col, "        " & GlobalDeclarations.JctObj(iObj).NumberAndName(True, 1, True))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdColPmpCVEnum.grdColIsDDCObj
                    .set_TextMatrix(iRow, col, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, "YES (J" & OptimizationData.DependentDesignJctMgr.GetBaseJctTagFromDDCJctIndex(iObj) & ")", "NO"))
                    .set_Cell(CellPropertySettings.flexcpForeColor, iRow, col, Color.OrangeRed)
                    SetGridTextColor(GRD_DepDesignCases, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, Color.LimeGreen, Color.Firebrick), iRow, col)
                Case grdColPmpCVEnum.grdColDesReqs
                    Dim tempStr As String = GetDesReqString(iObj)
                    .set_TextMatrix(iRow, col, tempStr)

            End Select
        End With
    End Sub
    ''' <summary>
    ''' Same cell filling as the engineering pump/control valve overload, except that the
    ''' sizing-level and the three cost-group columns are hidden instead of filled.
    ''' </summary>
    Private Sub FillGridColumn(ByVal col As grdColPmpCVNonEngEnum, ByVal iRow As Integer, ByVal iObj As Integer)

        With GRD_DepDesignCases
            Select Case col
                Case grdColPmpCVNonEngEnum.grdColObject
                    .set_TextMatrix(.Rows - 1, col, "        " & GlobalDeclarations.JctObj(iObj).NumberAndName(True, 1, True))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdColPmpCVNonEngEnum.grdColIsDDCObj
                    .set_TextMatrix(iRow, col, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, "YES (J" & OptimizationData.DependentDesignJctMgr.GetBaseJctTagFromDDCJctIndex(iObj) & ")", "NO"))
                    .set_Cell(CellPropertySettings.flexcpForeColor, iRow, col, Color.OrangeRed)
                    SetGridTextColor(GRD_DepDesignCases, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, Color.LimeGreen, Color.Firebrick), iRow, col)

                Case grdColPmpCVNonEngEnum.grdColSizingLevel, grdColPmpCVNonEngEnum.grdColMaxCostGrpMat, grdColPmpCVNonEngEnum.grdColMaxCostGrpInst, grdColPmpCVNonEngEnum.grdColMaxCostGrpMaint
                    Call HideCol(col)
                Case grdColPmpCVNonEngEnum.grdColDesReqs
                    Dim tempStr As String = GetDesReqString(iObj)
                    .set_TextMatrix(iRow, col, tempStr)

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Fills one cell of the engineering general junction layout. The junction type column shows
    ''' JunctionTypeText for the junction's type code.
    ''' </summary>
    Private Sub FillGridColumn(ByVal col As grdcolJctEnum, ByVal iRow As Integer, ByVal iObj As Integer)

        With GRD_DepDesignCases
            Select Case col
                Case grdcolJctEnum.grdColObject
                    .set_TextMatrix(.Rows - 1, col, "        " & GlobalDeclarations.JctObj(iObj).NumberAndName(True, 1, True))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdcolJctEnum.grdColJctType
                    .set_TextMatrix(.Rows - 1, col, JunctionTypeText(GlobalDeclarations.JctObj(iObj).JctType))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdcolJctEnum.grdColIsDDCObj
                    .set_TextMatrix(iRow, col, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, "YES (J" & OptimizationData.DependentDesignJctMgr.GetBaseJctTagFromDDCJctIndex(iObj) & ")", "NO"))
                    .set_Cell(CellPropertySettings.flexcpForeColor, iRow, col, Color.OrangeRed)
                    SetGridTextColor(GRD_DepDesignCases, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, Color.LimeGreen, Color.Firebrick), iRow, col)

                Case grdcolJctEnum.grdColDesReqs
                    Dim tempStr As String = GetDesReqString(iObj)
                    .set_TextMatrix(iRow, col, tempStr)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Fills one cell of the non-engineering general junction layout, which adds a hidden
    ''' sizing-level column after the DDC flag.
    ''' </summary>
    Private Sub FillGridColumn(ByVal col As grdColJctNonEngEnum, ByVal iRow As Integer, ByVal iObj As Integer)

        With GRD_DepDesignCases
            Select Case col
                Case grdColJctNonEngEnum.grdColObject
                    .set_TextMatrix(.Rows - 1, col, "        " & GlobalDeclarations.JctObj(iObj).NumberAndName(True, 1, True))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdColJctNonEngEnum.grdColJctType
                    .set_TextMatrix(.Rows - 1, col, JunctionTypeText(GlobalDeclarations.JctObj(iObj).JctType))
                    .set_Cell(CellPropertySettings.flexcpFontBold, .Rows - 1, col, True)
                Case grdColJctNonEngEnum.grdColIsDDCObj
                    .set_TextMatrix(iRow, col, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, "YES (J" & OptimizationData.DependentDesignJctMgr.GetBaseJctTagFromDDCJctIndex(iObj) & ")", "NO"))
                    .set_Cell(CellPropertySettings.flexcpForeColor, iRow, col, Color.OrangeRed)
                    SetGridTextColor(GRD_DepDesignCases, If(GlobalDeclarations.JctObj(iObj).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelDependentDesignCase, Color.LimeGreen, Color.Firebrick), iRow, col)

                Case grdColJctNonEngEnum.grdColSizingLevel
                    Call HideCol(col)
                Case grdColJctNonEngEnum.grdColDesReqs
                    Dim tempStr As String = GetDesReqString(iObj)
                    .set_TextMatrix(iRow, col, tempStr)
            End Select
        End With
    End Sub
    Private Sub HideCol(ByVal col As Integer)
        GRD_DepDesignCases.set_ColHidden(col, True)
    End Sub

    ''' <summary>
    ''' Joins the constraint names 1 to NumConstraints with ", ". Two constraints named A and B give
    ''' "A, B", and zero constraints give "None". On the general junction tab, a junction that does
    ''' not use general constraints gives "N/A".
    ''' </summary>
    Private Function GetDesReqString(ByVal iObj As Integer) As String
        Select Case SelectedTab
            Case selectedTabEnum.tabPipes
                If GlobalDeclarations.PipeObj(iObj).NumConstraints > 0 Then
                    Dim tempStr As String = ""
                    For j As Integer = 1 To GlobalDeclarations.PipeObj(iObj).NumConstraints
                        If j <> 1 Then
                            tempStr &= ", "
                        End If
                        tempStr &= GlobalDeclarations.PipeObj(iObj).ConstraintName(j)
                    Next
                    Return tempStr
                Else : Return "None"
                End If
            Case selectedTabEnum.tabPumps, selectedTabEnum.tabCVs, selectedTabEnum.tabJcts
                ' The "N/A" case applies only on the general junction tab. On the pump and control
                ' valve tabs the constraint count decides alone.
                If (SelectedTab = selectedTabEnum.tabJcts) And (Not GlobalDeclarations.JctObj(iObj).JctUsesGeneralConstraints) Then
                    Return "N/A"
                ElseIf GlobalDeclarations.JctObj(iObj).SpecificJunctionType.NumConstraints > 0 Then
                    Dim tempStr As String = ""
                    For j As Integer = 1 To GlobalDeclarations.JctObj(iObj).SpecificJunctionType.NumConstraints
                        If j <> 1 Then
                            tempStr &= ", "
                        End If
                        tempStr &= GlobalDeclarations.JctObj(iObj).SpecificJunctionType.ConstraintName(j)
                    Next
                    Return tempStr
                Else : Return "None"
                End If
        End Select

    End Function
    ''' <summary>
    ''' Draws the row grouping: a right border after every header cell and after every data cell
    ''' from column 1 on. A base row gets a thicker top border across all columns, while a DDC row
    ''' gets a thin one only under the frozen identifying columns.
    ''' </summary>
    Private Sub DrawGridLines()
        With GRD_DepDesignCases
            'Heading Lines
            For i As Integer = 0 To .Cols - 1
                .DrawRightBorder(0, i, 1)
            Next
            For i As Integer = 1 To .Cols - 1
                For j As Integer = 1 To .Rows - 1
                    .DrawRightBorder(j, i, 1)
                Next
            Next
            ' Starts at row 2 because row 1 follows the header directly and needs no separating
            ' top border.
            For i As Integer = 2 To .Rows - 1
                If .get_RowData(i) = grdRowTypeEnum.grdRowTypeBase Then
                    For c As Integer = 0 To .Cols - 1
                        .DrawTopBorder(i, c, 2)
                    Next
                Else
                    .DrawTopBorder(i, 0, 1)
                    .DrawTopBorder(i, 1, 1)
                    ' The junction tab has its type column at index 2, so the thin border on DDC
                    ' rows spans one more column there.
                    If SelectedTab = selectedTabEnum.tabJcts Then
                        .DrawTopBorder(i, 2, 1)
                    End If
                End If
                .DrawRightBorder(i, 0, 1)
            Next
            ' The top-border loop starts at row 2, so row 1's right border on column 0 is drawn
            ' here whenever there is at least one data row.
            If .Rows - 1 > 0 Then
                .DrawRightBorder(1, 0, 1)
            End If

        End With
    End Sub

    Private Sub CHK_DependentDesignCase_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' No Longer used, as DDC option parameters are no longer implemented.
    End Sub

    ''' <summary>
    ''' Every edit is cancelled, which keeps the grid read-only as the info text says.
    ''' </summary>
    Private Sub GRD_DepDesignCases_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_DepDesignCases.BeforeEdit
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Focusing the grid when the pointer enters sends wheel and keyboard input to it without a
    ''' click first.
    ''' </summary>
    Private Sub GRD_DepDesignCases_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_DepDesignCases.MouseEnter
        With GRD_DepDesignCases
            If Not .Focused Then .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Button1 is hidden in EXE mode by the load handler, so this workspace call is only reachable
    ''' outside that mode.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FORMWorkspace.BuildDDCSystem()
    End Sub
End Class
