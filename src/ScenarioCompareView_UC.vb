' Builds a grid that compares pipe, junction and general-property parameter values across several
' scenarios, with one column per scenario. Initialize or ReloadGrid clears the grid and writes the
' two header rows. LoadGridContent then appends a tree-header row for each group, followed by one
' row per shown parameter. Each row's RowData holds a GrdRowTypeEnum value, and each table-valued
' cell holds an integer key into ScenarioData.RawDataSets. ApplyDifferenceVisibilityMode counts
' the distinct values in each row and stores the result as the back color of fixed column 1, then
' hides or summarizes rows. Later passes, ColorRows, the detail menu and the clipboard export all
' read that row state, colors and header marker back, so the loaders must run first.
Imports System.Text

Public Class ScenarioCompareView_UC


#Region "Member Variables"
    ''' <summary>
    ''' Item1 is the alias shown in header row 1. Item2 is the full scenario path: it is the key
    ''' into ScenarioData.ScenarioData and is matched against ScenarioMgr.CurrentPathName. List
    ''' order is column order, starting at ColFirstScen.
    ''' </summary>
    Private ScenariosToCompare As List(Of Tuple(Of String, String))
    ''' <summary>
    ''' Pipe parameter indices to show, one grid row per index for each pipe. The index -1 is the
    ''' "Exists In Scenario" row, whose label LoadGridContent adds to the name lookup.
    ''' </summary>
    Private PipeParametersToShow As List(Of Integer)
    ''' <summary>
    ''' Junction parameter indices per junction type. A junction gets rows only for the list under
    ''' its own type, and -1 again means "Exists In Scenario".
    ''' </summary>
    Private JctParametersToShow As Dictionary(Of JunctionTypeEnum, List(Of Integer))
    ''' <summary>
    ''' Indices of the general properties to show, per property group. LoadGeneralGroupContent reads
    ''' this for every group it is asked to load.
    ''' </summary>
    Private GeneralParametersToShow As Dictionary(Of ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, List(Of Integer))
    ''' <summary>
    ''' Pipe tags rather than pipe indices. Each tag is turned into a pipe index only to get the
    ''' display name; the tag itself is the key into ScenarioData's pipe group.
    ''' </summary>
    Private PipesToShow As List(Of Integer)
    ''' <summary>
    ''' Only the keys of this sorted list are read, as junction tags, so junction rows follow
    ''' ascending tag order.
    ''' </summary>
    Private JctsToShow As SortedList(Of Integer, Integer)
    ''' <summary>
    ''' Comparison data built once per Initialize, from the scenario list after it is reordered. It
    ''' is indexed as ScenarioData(path)(group)(tag), with FullDataString and IndexedData(parameter
    ''' index) on the result, and RawDataSets(key) resolves table-valued cells.
    ''' </summary>
    Private ScenarioData As ScenarioCompare.ScenarioComparisonData
    ''' <summary>
    ''' Read while rows are loaded, by LoadRowDataForObject, and again by
    ''' ApplyDifferenceVisibilityMode. It must therefore be set before LoadGridContent runs.
    ''' </summary>
    Friend DifferenceVisibilityMode As ScenarioCompareSelect_UC.DifferenceVisibilityEnum = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
    ''' <summary>
    ''' Decides in Initialize whether ColorRows runs after loading. ReloadGrid uses its own
    ''' parameter of the same name instead of this field.
    ''' </summary>
    Friend ShowColors As Boolean = False
    ''' <summary>
    ''' Exact header texts of the pipe and junction groups, kept so ApplyDifferenceVisibilityMode
    ''' can tell these headers from general-property headers. They are only assigned when those
    ''' groups are loaded.
    ''' </summary>
    Private PipeHeaderString As String
    Private JctHeaderString As String
    ''' <summary>
    ''' Marker back color of the current scenario's header cell in row 1. ColorRows and
    ''' ViewDetailsToolStripMenuItem_Click find the current scenario's column by comparing header
    ''' colors with this value.
    ''' </summary>
    Private CurrentScenarioColor As Color = Color.Azure

    ''' <summary>
    ''' Mouse state shared between events: MouseDown records the button and position, and Click uses
    ''' them to place the context menu.
    ''' </summary>
    Private RightMouse As Boolean = False
    Private MouseX As Integer = 0
    Private MouseY As Integer = 0
    ''' <summary>
    ''' Set by MouseEnterCell, so it names the last cell the pointer entered. The right-click
    ''' handler uses MouseRow as the row whose tables can be viewed.
    ''' </summary>
    Private MouseRow As Integer = 0
    Private MouseCol As Integer = 0

    ''' <summary>
    ''' Set while TransferDifferenceVisibilityMode pushes the mode into the two toggles, so their
    ''' Toggled handlers do not rebuild the grid in response.
    ''' </summary>
    Private SuppressToggleEvent As Boolean = False
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Fixed column layout: item name, parameter name, then one column per scenario starting at
    ''' index 2.
    ''' </summary>
    Private Enum GrdColEnum
        ColObject = 0
        ColParameter = 1
        ColFirstScen = 2
    End Enum

    ' RowData enumeration
    Private Enum GrdRowTypeEnum
        rowTypeNoDifferences = -3   ' Row shows the 'No Differences' summary for an item
        rowTypePreviousObjectStartNowHidden = -2   ' Hidden first row of an item whose name was moved to the next row
        rowTypeObjectStart = -1   ' First row of an item
        rowTypeTreeHeader = 0   ' Designates a row heading a group of rows (like all pipes or all junctions)
        rowTypeParameter = 1    ' Designates a row containing info about a specific object parameter in the current tabular comparison perspective
    End Enum
#End Region

#Region "Public Methods"
    ' Initialize the table with the desired left/right scenario names/catalog entry names
    Friend Sub Initialize(ByVal ScenariosToCompareIn As List(Of Tuple(Of String, String)), ByVal PipeParametersToShowIn As List(Of Integer), ByVal JctParametersToShowIn As Dictionary(Of JunctionTypeEnum, List(Of Integer)), ByVal GeneralParametersToShowIn As Dictionary(Of ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, List(Of Integer)), ByVal PipesToShowIn As List(Of Integer), ByVal JctsToShowIn As SortedList(Of Integer, Integer), ByVal DifferenceVisibilityModeIn As ScenarioCompareSelect_UC.DifferenceVisibilityEnum, ByVal IsAncestorTypeComparison As Boolean, Optional ByVal PrimeGrid As Boolean = False)
        ' The lists are stored as the caller's references. The PrimeGrid branch appends to
        ' ScenariosToCompareIn itself.
        ScenariosToCompare = ScenariosToCompareIn
        PipeParametersToShow = PipeParametersToShowIn
        JctParametersToShow = JctParametersToShowIn
        GeneralParametersToShow = GeneralParametersToShowIn
        PipesToShow = PipesToShowIn
        JctsToShow = JctsToShowIn

        ' If prime routine is being called, we just want to prime this control's grid
        If PrimeGrid Then
            ' Add placeholder scenarios so the grid is primed with extra columns
            ScenariosToCompare.Add(System.Tuple.Create("Primer1", "Primer1"))
            ScenariosToCompare.Add(System.Tuple.Create("Primer2", "Primer2"))
            ' The primer path only sizes and heads the grid with two extra columns. ScenarioData
            ' is not built here, so content loading must not follow on this path.
            InitializeGrid()
            LoadGridHeaders()
        Else
            ' Move the current scenario to the first one
            If Not IsAncestorTypeComparison Then
                ' RightIndex ends as the last position whose path equals the current scenario's
                ' path, or -1 if the current scenario is not in the list.
                Dim RightIndex As Integer = -1
                For iScen = 0 To ScenariosToCompare.Count - 1
                    If ComponentData.ScenarioMgr.CurrentPathName = ScenariosToCompare(iScen).Item2 Then
                        RightIndex = iScen
                    End If
                Next
                If RightIndex > -1 Then
                    Dim CurrentScenarioTuple As Tuple(Of String, String) = ScenariosToCompare(RightIndex)
                    ' Shifts the entries before RightIndex one place right and puts the current
                    ' scenario first, keeping the others in order. Example: [A,B,C,D] with C
                    ' current gives [A,B,B,D], then [A,A,B,D], then [C,A,B,D].
                    For iScen = RightIndex To 1 Step -1
                        ScenariosToCompare(iScen) = ScenariosToCompare(iScen - 1)
                    Next
                    ScenariosToCompare(0) = CurrentScenarioTuple
                End If
            End If

            ' Built after the reorder, so the column order and the data share the same scenario
            ' list.
            ScenarioData = New ScenarioCompare.ScenarioComparisonData(ScenariosToCompare, PipeParametersToShow, JctParametersToShow, GeneralParametersToShow, PipesToShow, JctsToShow)

            ' Initialize and load grid content and headers
            InitializeGrid()
            LoadGridHeaders()
            ' Assigned after the headers but before LoadGridContent, because row loading reads the
            ' mode to decide whether deleted objects borrow the shared value.
            DifferenceVisibilityMode = DifferenceVisibilityModeIn
            ' Explains the active mode to the user. ReloadGrid repeats the same four texts.
            Select Case DifferenceVisibilityMode
                Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
                    LBL_VisibilityInfo.Text = "All selected parameters and items are shown even if there are no differences."
                Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
                    LBL_VisibilityInfo.Text = "Only parameters with differences will be shown. If all chosen parameters for an item are the same, then the item will say 'No Differences'."
                Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
                    LBL_VisibilityInfo.Text = "Only parameters with differences will be shown. If all chosen parameters for an item are the same, then the item will be hidden."
                Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
                    LBL_VisibilityInfo.Text = "All selected parameters are shown even if there are no differences. Only items with differences will be shown. If all chosen parameters for an item are the same, then the item will be hidden."
            End Select
            LBL_VisibilityInfo.Text &= vbCrLf & "Parameters containing tabular data (e.g. polynomial constants) can be viewed by right-clicking the parameter's row."

            ' Loads all rows, applies the visibility mode and sets the default stripe colors
            ' through ApplyDifferenceVisibilityMode.
            LoadGridContent()

            ' Fixes the control size before ResizeGrid computes the inner panel sizes from
            ' Me.Size.
            Me.Size = New System.Drawing.Size(1009, 632)
            ResizeGrid()

            ' Coloring runs last, because it reads hidden rows and row types that
            ' ApplyDifferenceVisibilityMode set during loading.
            If ShowColors Then
                ColorRows()
            End If

            ' Puts the starting mode into the toggles with events suppressed, so setting them does
            ' not trigger a second rebuild.
            TransferDifferenceVisibilityMode()
        End If
    End Sub

    ' Rebuild the grid with a different difference visibility mode
    Friend Sub ReloadGrid(ByVal DifferenceVisibilityModeIn As ScenarioCompareSelect_UC.DifferenceVisibilityEnum, ByVal ShowColors As Boolean)
        ' Rebuilds the headers and rows from the existing ScenarioData and scenario order, without
        ' rereading scenario data. The control stays hidden while the grid is rebuilt.
        DifferenceVisibilityMode = DifferenceVisibilityModeIn
        Me.Visible = False

        Select Case DifferenceVisibilityMode
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
                LBL_VisibilityInfo.Text = "All selected parameters and items are shown even if there are no differences."
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
                LBL_VisibilityInfo.Text = "Only parameters with differences will be shown. If all chosen parameters for an item are the same, then the item will say 'No Differences'."
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
                LBL_VisibilityInfo.Text = "Only parameters with differences will be shown. If all chosen parameters for an item are the same, then the item will be hidden."
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
                LBL_VisibilityInfo.Text = "All selected parameters are shown even if there are no differences. Only items with differences will be shown. If all chosen parameters for an item are the same, then the item will be hidden."
        End Select
        LBL_VisibilityInfo.Text &= vbCrLf & "Parameters containing tabular data (e.g. polynomial constants) can be viewed by right-clicking the parameter's row."

        ' The clear, header and content order matches Initialize. Skipping InitializeGrid would
        ' append rows below the old ones.
        InitializeGrid()
        LoadGridHeaders()
        LoadGridContent()
        ' This ShowColors is the parameter, not the field. The toggle handlers pass the field, so
        ' both agree in that path.
        If ShowColors Then
            ColorRows()
        End If

        Me.Visible = True
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Clears the grid and sets its fixed layout: two fixed columns, two fixed header rows, outline
    ''' tree in the item column, no sorting, and one column per scenario.
    ''' </summary>
    Private Sub InitializeGrid()
        With GRD_AncestralData
            .Clear()
            ' Item and Parameter columns stay fixed while scenario columns scroll.
            .FixedCols = GrdColEnum.ColParameter + 1
            .FixedRows = 2
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.UseExtendedSymbols
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeFree
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = GrdColEnum.ColObject
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
            .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            .Rows = 2
            ' Example: three scenarios give 2 + 3 = 5 columns, with scenarios in columns 2 to 4.
            .Cols = GrdColEnum.ColParameter + 1 + ScenariosToCompare.Count
            ' With free merging, adjacent equal cells in row 0 and in columns 0 and 1 merge. This
            ' lets one item name span its parameter rows and lets the header texts span both
            ' header rows.
            .MergeRow(0) = True
            .MergeCol(0) = True
            .MergeCol(1) = True
            .InitRENVEVIAGrid(Me.Name, True)

        End With
    End Sub

    ''' <summary>
    ''' Writes the two header rows: Item and Parameter span rows 0 and 1, "Scenario" spans all
    ''' scenario columns in row 0, and row 1 holds one alias per scenario.
    ''' </summary>
    Private Sub LoadGridHeaders()
        GRD_AncestralData.GetCellRange(0, GrdColEnum.ColObject, 1, GrdColEnum.ColObject).Data = "Item"
        GRD_AncestralData.GetCellRange(0, GrdColEnum.ColParameter, 1, GrdColEnum.ColParameter).Data = "Parameter"
        ' A single value over the whole scenario range of row 0, which the row-0 merge shows as
        ' one caption.
        GRD_AncestralData.GetCellRange(0, GrdColEnum.ColFirstScen, 0, GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1).Data = "Scenario"
        For iCol = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
            ' Set Alias as text on first row, full path as cell data on second row
            GRD_AncestralData.TextMatrix(1, iCol) = ScenariosToCompare(iCol - GrdColEnum.ColFirstScen).Item1
            ' The full path is kept as cell data so MouseEnterCell can show it as a tooltip while
            ' the cell text shows the shorter alias.
            CommonControls.SetGridCellDataString(GRD_AncestralData, ScenariosToCompare(iCol - GrdColEnum.ColFirstScen).Item2, 1, iCol)

            ' The current scenario's header gets CurrentScenarioColor. Coloring and the detail
            ' view locate that column by this color.
            If ComponentData.ScenarioMgr.CurrentPathName = ScenariosToCompare(iCol - GrdColEnum.ColFirstScen).Item2 Then
                CommonControls.SetGridFixedBackColor(GRD_AncestralData, CurrentScenarioColor, 1, iCol)
            End If
        Next
        ' Rows - 1 is 1 here, because InitializeGrid leaves exactly two rows, so both header rows
        ' are centered.
        For iCol = 0 To GRD_AncestralData.Cols - 1
            CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, 0, iCol)
            CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, GRD_AncestralData.Rows - 1, iCol)
        Next
        CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop, 0, GrdColEnum.ColObject)
        CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.CenterTop, 0, GrdColEnum.ColParameter)
    End Sub

    ''' <summary>
    ''' Appends the pipe group, the junction group, then the general-property groups in a fixed
    ''' order. It then adds borders, applies the visibility mode, sizes the grid, and places the two
    ''' overlay panels in the header area.
    ''' </summary>
    Private Sub LoadGridContent()
        Dim LightColor As Boolean = False
        Dim RowCount_Pipes As Integer = 0
        Dim RowCount_Jcts As Integer = 0
        ' A group is added only when there are both objects and parameters to show. Otherwise no
        ' header row is written and PipeHeaderString keeps its old value.
        If PipesToShow.Count > 0 And PipeParametersToShow.Count > 0 Then
            With GRD_AncestralData
                ' The count reads as shown pipes out of MaxPipeIndex, for example " (3 of 40
                ' compared)".
                Dim HeaderString As String = " (" & PipesToShow.Count.ToString & " of " & MaxPipeIndex.ToString & " compared)"
                ' The same text goes in both fixed columns, separated by a tab, so the merged
                ' header row shows it once across columns 0 and 1.
                .AddItem("          Pipes" & HeaderString & vbTab & "          Pipes" & HeaderString)
                PipeHeaderString = "          Pipes" & HeaderString
                .MergeRow(.Rows - 1) = True
                .InitCellDataStructForRow(.Rows - 1)
                ' Subtotal rows at outline level -1 act as tree nodes. Object rows set to level 1
                ' fold under them, and the expand and collapse buttons act on these rows.
                .IsSubtotal(.Rows - 1) = True
                .RowOutlineLevel(.Rows - 1) = -1
                .RowData(.Rows - 1) = GrdRowTypeEnum.rowTypeTreeHeader
                CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridCellBold(GRD_AncestralData, True, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridFixedBackColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, GrdColEnum.ColParameter)
                CommonControls.SetGridCellColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, .Cols - 1)
            End With

            ' Construct dictionary of MDParam strings to hold lookup values
            Dim PipeParams As Dictionary(Of Integer, String) = GeneralPipeDataObj.GetMDParamDictionary
            ' The -1 entry gives the "Exists In Scenario" pseudo-parameter its label.
            PipeParams(-1) = "Exists In Scenario"

            For Each iPipeParamIndex In PipesToShow
                ' Status is updated every fifth pipe. Example: the 10th of 40 pipes gives Floor(10
                ' / 40 * 100) = 25%.
                If RowCount_Pipes Mod 5 = 0 Then
                    UpdateStatus("Loading Comparison Table - Pipes (" & Math.Floor(RowCount_Pipes / PipesToShow.Count * 100).ToString & "%)")
                End If
                ' The tag is converted to an index only for reading the pipe's name. The tag
                ' itself is what LoadRowDataForObject uses to look up scenario data.
                Dim iPipe As Integer = PipeIndexFromTag(iPipeParamIndex)
                For iParam As Integer = 0 To PipeParametersToShow.Count - 1
                    ' The flag flips on every row, and LoadRowDataForObject prefixes a space on
                    ' alternate rows. Adjacent rows therefore never hold identical parameter text
                    ' that the column-1 merge would join, for example when only one parameter is
                    ' shown per pipe.
                    LightColor = Not (LightColor)
                    LoadRowDataForObject(iPipe, iPipeParamIndex, iParam, LightColor, PipeParams)
                Next
                RowCount_Pipes += 1
            Next
        End If
        ' Passing ampty makes NumJctParamsToShowForType sum the parameter counts over all junction
        ' types. The group is added if any type has at least one parameter.
        If JctsToShow.Count > 0 And NumJctParamsToShowForType(JctParametersToShow, JunctionTypeEnum.ampty) > 0 Then
            With GRD_AncestralData
                Dim HeaderString As String = " (" & JctsToShow.Count.ToString & " of " & MaxJctIndex.ToString & " compared)"
                .AddItem("          Junctions" & HeaderString & vbTab & "          Junctions" & HeaderString)
                JctHeaderString = "          Junctions" & HeaderString
                .MergeRow(.Rows - 1) = True
                .InitCellDataStructForRow(.Rows - 1)
                .IsSubtotal(.Rows - 1) = True
                .RowOutlineLevel(.Rows - 1) = -1
                .RowData(.Rows - 1) = GrdRowTypeEnum.rowTypeTreeHeader
                CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridCellBold(GRD_AncestralData, True, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridFixedBackColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, GrdColEnum.ColParameter)
                CommonControls.SetGridCellColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, .Cols - 1)
            End With

            ' Construct dictionary of MDParam strings to hold lookup values
            Dim JctParams As New Dictionary(Of JunctionTypeEnum, Dictionary(Of Integer, String))
            ' One name lookup per junction type present in the selection, each given the -1
            ' "Exists In Scenario" label.
            For Each JctParamType In JctParametersToShow.Keys
                JctParams.Add(JctParamType, AllJctTypeObj.GetMDParamDictionary(JctParamType, 0, 0))
                JctParams(JctParamType)(-1) = "Exists In Scenario"
            Next

            ' Loop through each junction to load its name into the grid
            For Each iJctParamIndex In JctsToShow.Keys
                If RowCount_Jcts Mod 5 = 0 Then
                    UpdateStatus("Loading Comparison Table - Junctions (" & Math.Floor(RowCount_Jcts / JctsToShow.Count * 100).ToString & "%)")
                End If
                Dim iJct As Integer = JctIndexFromTag(iJctParamIndex)
                ' The junction's own type decides which parameter list and which name lookup its
                ' rows use.
                Dim JctType As JunctionTypeEnum = CType(JctObj(iJct).JctType, JunctionTypeEnum)
                ' A junction whose type has no chosen parameters adds no rows but still counts
                ' toward the progress figure.
                If NumJctParamsToShowForType(JctParametersToShow, JctType) > 0 Then
                    For iParam = 0 To JctParametersToShow(JctType).Count - 1
                        LightColor = Not (LightColor)
                        LoadRowDataForObject(iJct, iJctParamIndex, iParam, LightColor, Nothing, JctParams, JctType)
                    Next
                End If
                RowCount_Jcts += 1
            Next
        End If

        UpdateStatus("Loading Comparison Table - General Properties")
        ' General groups must come after pipes and junctions. ApplyDifferenceVisibilityMode
        ' switches to reading item identity from the parameter column once it passes the first
        ' header that is neither the pipe nor the junction header. Groups with nothing selected
        ' add no rows.
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Modules, "Modules")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.FluidProperties, "Fluid Properties")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.PipeSectioning, "Pipe Sectioning")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.TransientControl, "Transient Control")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Pulsation, "Pulsation")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Forces, "Forces")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.SteadySolutionControl, "Steady Solution Control")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.EnvironmentalProperties, "Environmental Properties")
        LoadGeneralGroupContent(ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Misc, "Miscellaneous")

        ' Add right borders, fixed column colors and alignment to all rows that are not tree headers
        For iRow = 2 To GRD_AncestralData.Rows - 1
            If Not GRD_AncestralData.RowData(iRow) = 0 Then  ' row is not a tree header
                GRD_AncestralData.DrawRightBorder(iRow, GrdColEnum.ColObject, 1)
                GRD_AncestralData.DrawRightBorder(iRow, GrdColEnum.ColObject + 1, 1)
                For jCol = 0 To 1
                    CommonControls.SetGridFixedBackColor(GRD_AncestralData, Color.White, iRow, jCol)
                Next
                For jCol = GrdColEnum.ColParameter + 1 To GRD_AncestralData.Cols - 1
                    GRD_AncestralData.DrawRightBorder(iRow, jCol, 1)
                Next
                CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.RightCenter, iRow, GrdColEnum.ColParameter)
            End If
        Next

        ' The visibility mode must run after all rows exist, because it hides rows, moves item
        ' names between rows and recolors fixed cells.
        ApplyDifferenceVisibilityMode()
        UpdateStatus("Finalizing Table View" & If(GRD_AncestralData.Rows > 15000, " (there are many rows, this may take a while)", ""))
        ' Column sizing happens after hiding, so it works on the final row set.
        CommonControls.SizeGridGeneric(GRD_AncestralData, 10, 0, False, False)

        GRD_AncestralData.RowHeight(0) = 35
        GRD_AncestralData.RowHeight(1) = 25
        ' Adding the panels to the grid's Controls collection places them over the grid surface,
        ' positioned in the header area below.
        GRD_AncestralData.Controls.Add(PNL_ShowDiff)
        GRD_AncestralData.Controls.Add(PNL_ShowWhenNoDiff)

        ' Row 3 is used for the horizontal position when it exists; on an emptier grid, row 0 is
        ' used. The Left values are overwritten below anyway.
        If GRD_AncestralData.Rows > 3 Then
            PNL_ShowWhenNoDiff.Location = New System.Drawing.Point(GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 3, 0), 20)
            PNL_ShowDiff.Location = New System.Drawing.Point(GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 3, 1) + 25, 20)
        Else
            PNL_ShowWhenNoDiff.Location = New System.Drawing.Point(GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 0, GrdColEnum.ColObject), 20)
            PNL_ShowDiff.Location = New System.Drawing.Point(GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 0, GrdColEnum.ColParameter) + 25, 20)
        End If
        ' Item and Parameter columns are kept at least 220 wide. The same rule is applied again
        ' after each user column resize.
        If GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColObject) < 220 Then
            GRD_AncestralData.ColWidth(GrdColEnum.ColObject) = 220
        End If
        ' Centers the panel offset within the column. Example: a width of 220 gives Floor((220 -
        ' 182) / 2) = 19.
        PNL_ShowWhenNoDiff.Left = 0 + Math.Floor((GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColObject) - 182) / 2)
        If GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColParameter) < 220 Then
            GRD_AncestralData.ColWidth(GrdColEnum.ColParameter) = 220
        End If
        PNL_ShowDiff.Left = GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 0, GrdColEnum.ColParameter) + Math.Floor((GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColParameter) - 182) / 2)

        UpdateStatus("Done")
    End Sub

    ''' <summary>
    ''' Appends one grid row for one parameter of one pipe or junction and fills one cell per
    ''' scenario. A cell shows a plain value, a table name with its RawDataSets key as cell data,
    ''' "Undefined", "True"/"False" for the existence row, "NOT IN SCENARIO", or stays blank when
    ''' the scenario has no value.
    ''' </summary>
    Private Sub LoadRowDataForObject(ByVal iObj As Integer, ByVal ObjTag As Integer, ByVal iParam As Integer, ByVal AddSpace As Boolean, Optional ByVal PipeMDParams As Dictionary(Of Integer, String) = Nothing, Optional ByVal JctMDParams As Dictionary(Of JunctionTypeEnum, Dictionary(Of Integer, String)) = Nothing, Optional ByVal JctType As JunctionTypeEnum = -1)
        With GRD_AncestralData
            ' A JctType of -1 means a pipe row. In that case PipeMDParams must be supplied;
            ' otherwise JctMDParams must be.
            If JctType = -1 Then
                ' The item name goes in column 0 only on the object's first parameter row. Later
                ' rows leave it empty, so the merged column shows the name once.
                .AddItem((If(iParam = 0, PipeObj(iObj).NumberAndName(True, 1, True) & vbTab, vbTab)) & If(AddSpace, " ", "") & PipeMDParams(PipeParametersToShow(iParam)))
            Else
                .AddItem((If(iParam = 0, JctObj(iObj).NumberAndName(True, 1, False) & vbTab, vbTab)) & If(AddSpace, " ", "") & JctMDParams(JctType)(JctParametersToShow(JctType)(iParam)))
            End If
            .InitCellDataStructForRow(.Rows - 1)
            ' The first row of each object is marked rowTypeObjectStart.
            ' ApplyDifferenceVisibilityMode and the outline depend on this to find where objects
            ' begin.
            .RowData(.Rows - 1) = If(iParam = 0, GrdRowTypeEnum.rowTypeObjectStart, GrdRowTypeEnum.rowTypeParameter)
            Dim CopmarisonDictionary As Dictionary(Of Integer, Object) = New Dictionary(Of Integer, Object)
            ' Only in the two modes that hide equal parameters are the values collected from the
            ' scenarios where the object exists and the value is not Nothing, keyed by scenario
            ' position.
            If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj Or DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences Then
                For iScen As Integer = 0 To ScenariosToCompare.Count - 1
                    Dim CatEntry As String = If(JctType = -1, ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataPipes)(ObjTag).FullDataString,
                                                 ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataJcts)(ObjTag).FullDataString)
                    If Not CatEntry = "DELETED" Then
                        Dim ParamData As Object = If(JctType = -1, ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataPipes)(ObjTag).IndexedData(PipeParametersToShow(iParam)),
                                                     ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataJcts)(ObjTag).IndexedData(JctParametersToShow(JctType)(iParam)))

                        If Not ParamData Is Nothing Then
                            CopmarisonDictionary.Add(iScen, ParamData)
                        End If
                    End If
                Next
            End If

            ' AllParamValuesAreTheSame stays True if there are zero or one collected values, or if
            ' every value Equals the first. ParamCompareValue holds the first value, or Nothing if
            ' none were collected.
            Dim AllParamValuesAreTheSame As Boolean = True
            Dim ParamCompareValue As Object = Nothing
            If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj Or DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences Then
                For Each iScenarioValue As Object In CopmarisonDictionary.Values
                    If ParamCompareValue Is Nothing Then
                        ParamCompareValue = iScenarioValue
                    Else
                        ' Equals on the boxed values, so two values compare by their own type's
                        ' equality, not by their displayed text.
                        If Not ParamCompareValue.Equals(iScenarioValue) Then
                            AllParamValuesAreTheSame = False
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Parameter index -1 is the "Exists In Scenario" row
            Dim NotInThisScenario As Boolean = False
            ' Despite its name, NotInThisScenario marks the "Exists In Scenario" row (parameter
            ' index -1). Its cells become "True" or "False" instead of values.
            If JctType = -1 Then
                If PipeParametersToShow(iParam) = -1 Then
                    NotInThisScenario = True
                End If
            Else
                If JctParametersToShow(JctType)(iParam) = -1 Then
                    NotInThisScenario = True
                End If
            End If
            ' FullDataString equal to "DELETED" is how a scenario reports that the object does not
            ' exist there.
            For iScen As Integer = 0 To ScenariosToCompare.Count - 1
                Dim CatEntry As String = If(JctType = -1, ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataPipes)(ObjTag).FullDataString,
                                                ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataJcts)(ObjTag).FullDataString)
                ' For a missing object, the existence row shows "False". Other rows depend on the
                ' mode and on whether the scenarios that have the object agree.
                If CatEntry = "DELETED" Then
                    If NotInThisScenario = True Then
                        .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "False"
                    Else
                        If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj Or DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences Then
                            ' If no scenario supplied a value, the missing object's cell is left
                            ' blank.
                            If ParamCompareValue Is Nothing Then
                                Continue For
                            End If
                            ' When all present scenarios agree, the missing object's cell shows
                            ' the shared value, so the absence alone does not make the row differ.
                            ' Example: lengths 10, 10 and deleted give "10", "10", "10", and the
                            ' row is treated as equal. With 10, 12 and deleted, the third cell
                            ' shows "NOT IN SCENARIO".
                            If AllParamValuesAreTheSame Then
                                If TypeOf ParamCompareValue Is Tuple(Of String, Integer) Then
                                    Dim ParamCompareTuple As Tuple(Of String, Integer) = CType(ParamCompareValue, Tuple(Of String, Integer))
                                    ' A Tuple(Of String, Integer) is a table value: Item1 is its
                                    ' display text and Item2 its key into RawDataSets. A Nothing
                                    ' table is shown as "Undefined" with key 0, so it is handled
                                    ' as plain text later.
                                    If ScenarioData.RawDataSets(ParamCompareTuple.Item2) Is Nothing Then
                                        .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "Undefined"
                                        CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                                    Else
                                        .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamCompareTuple.Item1
                                        CommonControls.SetGridCellDataInteger(GRD_AncestralData, ParamCompareTuple.Item2, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                                    End If
                                Else
                                    .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamCompareValue.ToString
                                    CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                                End If
                            Else
                                ' When the present values differ, the missing object is labeled
                                ' instead of copying either value.
                                .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "NOT IN SCENARIO"
                                CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                            End If
                        Else
                            .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "NOT IN SCENARIO"
                            CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                        End If
                    End If
                Else
                    ' The object exists in this scenario, so the existence row reads "True".
                    If NotInThisScenario = True Then
                        .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "True"
                    Else
                        ' Load parameter value into grid column.  If parameter is a RawDataSet, load the tuple with the RawDataSet reference index
                        Dim ParamValue As Object = If(JctType = -1, ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataPipes)(ObjTag).IndexedData(PipeParametersToShow(iParam)),
                                                                    ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.scnDataJcts)(ObjTag).IndexedData(JctParametersToShow(JctType)(iParam)))
                        ' A Nothing value leaves the cell blank. Blank cells still count as one
                        ' distinct value (empty text) in GetNumberUniqueValuesInRow.
                        If ParamValue Is Nothing Then
                            Continue For
                        Else
                            ' Plain values are written as text with key 0. Only cells with a key
                            ' above zero are treated as tables by the counting, coloring and
                            ' right-click code.
                            If Not TypeOf ParamValue Is Tuple(Of String, Integer) Then
                                .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamValue.ToString
                                CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                            Else
                                Dim ParamTuple As Tuple(Of String, Integer) = CType(ParamValue, Tuple(Of String, Integer))
                                Dim DataTableIndex As Integer = ParamTuple.Item2
                                If ScenarioData.RawDataSets(DataTableIndex) Is Nothing Then
                                    .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "Undefined"
                                    CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                                Else
                                    .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamTuple.Item1
                                    CommonControls.SetGridCellDataInteger(GRD_AncestralData, DataTableIndex, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' If this is the first parameter being printed out for the object, add top borders on the new row (to the left of and including the scenario cells) to delineate object
            If iParam = 0 Then
                For iCol = 0 To GRD_AncestralData.Cols - 1
                    .DrawTopBorder(.Rows - 1, iCol, 1)
                Next
                ' The object's first row becomes a level-1 outline row under the group header,
                ' which is how a collapsed header hides its objects.
                .IsSubtotal(.Rows - 1) = False
                .RowOutlineLevel(.Rows - 1) = 1
                CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.RightCenter, .Rows - 1, GrdColEnum.ColObject)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Adds a header and one row per selected parameter for one general-property group. The group
    ''' is skipped entirely when no parameter of it is selected.
    ''' </summary>
    Private Sub LoadGeneralGroupContent(ByVal GeneralGroup As ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, ByVal GroupName As String)
        Dim GenPropParams As Dictionary(Of Integer, String) = Nothing
        ' GeneralParametersToShow must contain an entry for every group this method is called
        ' with, or the lookup fails.
        If GeneralParametersToShow(GeneralGroup).Count > 0 Then
            Select Case GeneralGroup
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Modules
                    ' Parameter names come from the current scenario's objects. They label rows
                    ' for all compared scenarios and give the "of N" total in the header.
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetModuleParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.FluidProperties
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioSysProps.GetSysPropParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.PipeSectioning
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioSectioningProps.GetSectioningParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.TransientControl
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioTransientControl.GetTransientControlParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Pulsation
                    ' Pulsation and Forces get an empty name lookup, so their header reads "of 0".
                    GenPropParams = New Dictionary(Of Integer, String)
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Forces
                    GenPropParams = New Dictionary(Of Integer, String)
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.SteadySolutionControl
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioSolutionControl.GetSolutionControlParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.EnvironmentalProperties
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioSysProps.GetEnvironmentalPropertiesParamDictionary
                Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Misc
                    GenPropParams = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).GetScenarioSolutionControl.GetMiscParamDictionary
            End Select
            With GRD_AncestralData
                ' The same text is repeated in both fixed columns with a tab so the merged header
                ' row shows it once. Example: "Modules (2 of 9 compared)".
                .AddItem("          " & GroupName & " (" & GeneralParametersToShow(GeneralGroup).Count.ToString & " of " & GenPropParams.Count.ToString & " compared)" & vbTab & "          " & GroupName & " (" & GeneralParametersToShow(GeneralGroup).Count.ToString & " of " & GenPropParams.Count.ToString & " compared)")
                .MergeRow(.Rows - 1) = True
                .InitCellDataStructForRow(.Rows - 1)
                .IsSubtotal(.Rows - 1) = True
                .RowOutlineLevel(.Rows - 1) = -1
                .RowData(.Rows - 1) = GrdRowTypeEnum.rowTypeTreeHeader
                CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridCellBold(GRD_AncestralData, True, .Rows - 1, GrdColEnum.ColObject)
                CommonControls.SetGridFixedBackColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, GrdColEnum.ColParameter)
                CommonControls.SetGridCellColor(GRD_AncestralData, Color.LightSteelBlue, .Rows - 1, GrdColEnum.ColObject, .Rows - 1, .Cols - 1)
            End With
            Dim RowCount As Integer = 0
            For iParamIndex = 0 To GeneralParametersToShow(GeneralGroup).Count - 1
                ' Status is updated for every parameter, showing the share already loaded.
                ' Example: with 4 parameters, the third update shows Floor(2 / 4 * 100) = 50%.
                UpdateStatus("Loading Comparison Table - " & GroupName & " (" & Math.Floor(RowCount / GeneralParametersToShow(GeneralGroup).Count * 100).ToString & "%)")
                LoadRowDataForGeneralGroupParam(GeneralGroup, GenPropParams, GeneralParametersToShow(GeneralGroup)(iParamIndex))
                RowCount += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes one row for a general property. The group has a single data entry per scenario, so
    ''' every row is its own item, and the row's label sits in the parameter column with column 0
    ''' left empty.
    ''' </summary>
    Private Sub LoadRowDataForGeneralGroupParam(ByVal GeneralGroup As ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum, ByVal GenPropGroupParams As Dictionary(Of Integer, String), ByVal iParam As Integer)
        Dim schScenarioGroup As ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup
        Select Case GeneralGroup
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Modules
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.Modules
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.FluidProperties
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.FluidProperties
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.PipeSectioning
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.PipeSectioning
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.TransientControl
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.TransientControl
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Pulsation
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.Pulsation
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Forces
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.Forces
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.SteadySolutionControl
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.SteadySolutionControl
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.EnvironmentalProperties
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.EnvironmentalProperties
            Case ScenarioCompareSelect_UC.GeneralPropertyHeaderEnum.Misc
                schScenarioGroup = ScenarioCompare.ScenarioComparisonData.ScenarioDataGroup.Misc
        End Select
        With GRD_AncestralData
            .AddItem(vbTab & GenPropGroupParams(iParam))
            .InitCellDataStructForRow(.Rows - 1)
            ' Every general-property row is an object start. With no parameter rows following it,
            ' hiding it in a difference mode either hides it or turns it into a "No Differences"
            ' row.
            .RowData(.Rows - 1) = GrdRowTypeEnum.rowTypeObjectStart
            For iScen As Integer = 0 To ScenariosToCompare.Count - 1
                ' Load parameter value into grid column.  If parameter is a RawDataSet, load the tuple with the RawDataSet reference index
                Dim ParamValue As Object = ScenarioData.ScenarioData(ScenariosToCompare(iScen).Item2)(schScenarioGroup)(0).IndexedData(iParam)
                If ParamValue Is Nothing Then
                    Continue For
                Else
                    If Not TypeOf ParamValue Is Tuple(Of String, Integer) Then
                        .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamValue.ToString
                        CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                    Else
                        Dim ParamTuple As Tuple(Of String, Integer) = CType(ParamValue, Tuple(Of String, Integer))
                        Dim DataTableIndex As Integer = ParamTuple.Item2
                        If ScenarioData.RawDataSets(DataTableIndex) Is Nothing Then
                            .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = "Undefined"
                            CommonControls.SetGridCellDataInteger(GRD_AncestralData, 0, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                        Else
                            .TextMatrix(.Rows - 1, GrdColEnum.ColFirstScen + iScen) = ParamTuple.Item1
                            CommonControls.SetGridCellDataInteger(GRD_AncestralData, DataTableIndex, .Rows - 1, GrdColEnum.ColFirstScen + iScen)
                        End If
                    End If
                End If
            Next

            ' Add top borders on the new row (to the left of and including the scenario cells) to delineate object
            For iCol = 0 To GRD_AncestralData.Cols - 1
                .DrawTopBorder(.Rows - 1, iCol, 1)
            Next
            ' Each general row is a level-1 outline row, so collapsing the group header folds all
            ' its properties.
            .IsSubtotal(.Rows - 1) = False
            .RowOutlineLevel(.Rows - 1) = 1
            CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.RightCenter, .Rows - 1, GrdColEnum.ColObject)
        End With
    End Sub

    ''' <summary>
    ''' Applies the current mode in three passes. First it shades fixed column 1 green-ish when a
    ''' row's values are all equal and yellow-ish when they differ, hiding rows as the mode
    ''' requires. Then it copies the per-object result into column 0. Finally, in the two modes that
    ''' hide unchanged objects, it labels group headers that contain no differences, and it restores
    ''' the stripe colors.
    ''' </summary>
    Friend Sub ApplyDifferenceVisibilityMode()
        Dim FirstObject As Boolean = False

        ' These two colors carry the result of the difference test. Later passes and ColorRows
        ' tell "differs" from "equal" by comparing fixed-cell back colors with GroupColor.
        Dim SingleColor As Color = ControlPaint.LightLight(ControlPaint.Light(Color.LightGreen))
        Dim GroupColor As Color = ControlPaint.LightLight(ControlPaint.LightLight(Color.Yellow))

        ' Rows are only shaded in this mode, never hidden.
        If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs Then
            ' Nothing is hidden in this mode; each row is only shaded by whether its values differ between scenarios
            For iRow = 2 To GRD_AncestralData.Rows - 1
                If iRow Mod 5 = 0 Then
                    UpdateStatus("Finding Differences (" & Math.Floor(iRow / GRD_AncestralData.Rows * 100).ToString & "%)")
                End If
                If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                    Continue For
                Else
                    ' GetNumberUniqueValuesInRow returns 1 when every scenario cell shows the same
                    ' value; two or more means the row differs.
                    If GetNumberUniqueValuesInRow(iRow) = 1 Then
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow, 1)
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow, 1)
                    End If
                End If
            Next
        ElseIf DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences Then
            ' Collect the rows of each item into a group.  When a new group starts, the previous group is hidden if none of its rows had a difference.
            Dim iCountStart As Integer = 0
            Dim iCountStop As Integer = 0
            Dim CurrentGroup As String = ""

            ' Look at differences first, rows are colored here
            For iRow = 2 To GRD_AncestralData.Rows - 1
                If iRow Mod 5 = 0 Then
                    UpdateStatus("Finding Differences (" & Math.Floor(iRow / GRD_AncestralData.Rows * 100).ToString & "%)")
                End If
                If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                    ' FirstObject becomes True at the first header that is neither the pipe nor
                    ' the junction header. It is never reset, so from then on item names are read
                    ' from the parameter column, where general rows keep their labels.
                    If Not GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject) = PipeHeaderString And Not GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject) = JctHeaderString Then
                        FirstObject = True
                    End If  ' General property groups hold their names in the parameter column
                    ' Reaching a header closes the open item. It is hidden when none of its rows
                    ' differed.
                    If Not CurrentGroup = "" Then  ' group is still open
                        If iCountStop = 0 Then   ' no differences in the group
                            For jRow = iCountStart To iRow - 1
                                GRD_AncestralData.RowHidden(jRow) = True
                            Next
                        End If
                    End If
                    ' Rows below 4 means at most one header row and one content row.
                    If GRD_AncestralData.Rows < 4 Then
                        Continue For
                    Else
                        If iRow <> GRD_AncestralData.Rows - 1 AndAlso Not GRD_AncestralData.RowData(iRow + 1) = GrdRowTypeEnum.rowTypeTreeHeader Then
                            ' This row is not the last
                            If Not CurrentGroup = "" Then  ' group is still open
                                If Not GRD_AncestralData.TextMatrix(iRow + 1, If(FirstObject, 1, 0)) = CurrentGroup Then   ' We are starting a new group
                                    iCountStart = iRow + 1
                                    iCountStop = 0
                                    CurrentGroup = GRD_AncestralData.TextMatrix(iRow + 1, If(FirstObject, 1, 0))
                                End If
                            End If
                        End If
                    End If
                Else
                    ' A row begins a new item when its name cell is not empty and differs from the
                    ' current name. Parameter rows after an object's first row have an empty name
                    ' and stay in the same item.
                    If Not (GRD_AncestralData.TextMatrix(iRow, If(FirstObject, 1, 0)) = "" OrElse GRD_AncestralData.TextMatrix(iRow, If(FirstObject, 1, 0)) = CurrentGroup) Then  ' We are starting a new group
                        If Not CurrentGroup = "" Then  ' group is still open
                            If iCountStop = 0 Then   ' no differences in the group
                                For jRow = iCountStart To iRow - 1
                                    GRD_AncestralData.RowHidden(jRow) = True
                                Next
                            End If
                        End If
                        iCountStart = iRow
                        iCountStop = 0
                        CurrentGroup = GRD_AncestralData.TextMatrix(iRow, If(FirstObject, 1, 0))
                    End If

                    ' Counting the differing rows of the item decides below whether the whole item
                    ' is hidden.
                    If GetNumberUniqueValuesInRow(iRow) = 1 Then
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow, 1)
                    Else
                        iCountStop += 1  ' A difference was found in the group, so its rows are not hidden
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow, 1)
                    End If

                    ' Hide the last group if it had no differences when the end of the table is reached
                    If iRow = GRD_AncestralData.Rows - 1 AndAlso Not GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                        If Not CurrentGroup = "" Then  ' group is still open
                            If iCountStop = 0 Then   ' no differences in the group
                                For jRow = iCountStart To iRow
                                    GRD_AncestralData.RowHidden(jRow) = True
                                Next
                            End If
                        End If
                    End If
                End If
            Next
        Else
            ' Hide parameter rows whose values are the same in every scenario
            For iRow = 2 To GRD_AncestralData.Rows - 1
                If iRow Mod 5 = 0 Then
                    UpdateStatus("Finding Differences (" & Math.Floor(iRow / GRD_AncestralData.Rows * 100).ToString & "%)")
                End If
                If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                    If Not GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject) = PipeHeaderString And Not GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject) = JctHeaderString Then
                        FirstObject = True
                    End If
                Else
                    ' In both "different params only" modes, a row whose values are equal is
                    ' hidden. Its shading is still set first, so later passes see it as equal.
                    If GetNumberUniqueValuesInRow(iRow) = 1 Then
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow, 1)
                        ' Rows are hidden one by one, so an object whose parameters are all equal
                        ' disappears row by row unless the summary branch below keeps one row.
                        GRD_AncestralData.RowHidden(iRow) = True
                        If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeObjectStart Then
                            ' If the hidden row carried the object's name and the next row belongs
                            ' to the same object, the name and the object-start role move down.
                            ' When that row is also hidden, the name moves again. Example:
                            ' parameters A and B both equal means A hides and hands over to B, and
                            ' B then reaches the summary branch.
                            If iRow <> GRD_AncestralData.Rows - 1 AndAlso GRD_AncestralData.RowData(iRow + 1) = GrdRowTypeEnum.rowTypeParameter Then
                                ' Move the item's name down to its next parameter row
                                GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypePreviousObjectStartNowHidden
                                GRD_AncestralData.RowData(iRow + 1) = GrdRowTypeEnum.rowTypeObjectStart
                                GRD_AncestralData.TextMatrix(iRow + 1, GrdColEnum.ColObject) = GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject)
                                For iCol = 0 To GRD_AncestralData.Cols - 1
                                    GRD_AncestralData.DrawTopBorder(iRow + 1, iCol, 1)
                                Next
                            Else
                                ' No visible row is left for the object. Only the "always show"
                                ' mode keeps it, re-showing this row as a merged "No Differences"
                                ' summary. In the other mode the object stays hidden.
                                If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj Then
                                    ' Show the item with a 'No Differences' summary row
                                    GRD_AncestralData.RowHidden(iRow) = False
                                    GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeNoDifferences
                                    GRD_AncestralData.MergeRow(iRow) = True
                                    ' Pipe and junction summary rows drop the parameter name.
                                    ' General-property rows keep it, because that is their only
                                    ' label.
                                    If Not FirstObject Then
                                        GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColParameter) = ""
                                    End If
                                    GRD_AncestralData.GetCellRange(iRow, GrdColEnum.ColFirstScen, iRow, GRD_AncestralData.Cols - 1).Data = "No Differences"
                                    CommonControls.SetGridFixedBackColor(GRD_AncestralData, Color.LightGray, iRow, GrdColEnum.ColObject, iRow, GrdColEnum.ColParameter)
                                    For iCol = GrdColEnum.ColFirstScen To GRD_AncestralData.Cols - 1
                                        CommonControls.SetGridCellColor(GRD_AncestralData, Color.LightGray, iRow, iCol)
                                        CommonControls.SetGridCellAlignment(GRD_AncestralData, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, iRow, iCol)
                                    Next
                                    ' Draws the top border of the following row so the next object
                                    ' stays visually separated from the summary row.
                                    If iRow + 1 < GRD_AncestralData.Rows Then
                                        For iCol = 0 To GRD_AncestralData.Cols - 1
                                            GRD_AncestralData.DrawTopBorder(iRow + 1, iCol, 1)
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow, 1)
                    End If
                End If
            Next
        End If

        ' Next, transfer object shading from top of object -> objectstart header (to cascade upward to other shaded rows)
        Dim RowHasDifference As Boolean = False
        ' Object spans are painted in fixed column 0. Scanning starts at row 3 because row 2, the
        ' first content row, is always a group header.
        Dim EndOfLastObject As Integer = 3
        For iRow = 3 To GRD_AncestralData.Rows - 1
            Select Case CType(GRD_AncestralData.RowData(iRow), GrdRowTypeEnum)
                ' A parameter row extends the current object's span and closes nothing.
                Case Is = GrdRowTypeEnum.rowTypeParameter
                Case Else
                    ' Any other row type closes the previous span and paints column 0 of its rows
                    ' yellow-ish if any of them differed, otherwise green-ish.
                    For iRow2 = EndOfLastObject To iRow - 1
                        If RowHasDifference Then
                            CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow2, 0)
                        Else
                            CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow2, 0)
                        End If
                    Next
                    RowHasDifference = False
                    ' On the last row, an object start is a one-row span and is painted from its
                    ' own column-1 shade.
                    If iRow = GRD_AncestralData.Rows - 1 Then
                        Select Case CType(GRD_AncestralData.RowData(iRow), GrdRowTypeEnum)
                            Case Is = GrdRowTypeEnum.rowTypeObjectStart
                                If CommonControls.GetGridFixedBackColor(GRD_AncestralData, iRow, 1) = GroupColor Then
                                    RowHasDifference = True
                                End If
                                If RowHasDifference Then
                                    CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow, 0)
                                Else
                                    CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow, 0)
                                End If
                        End Select
                    Else
                        Select Case CType(GRD_AncestralData.RowData(iRow), GrdRowTypeEnum)
                            ' Setting the start to Rows makes the next paint range empty. Headers,
                            ' summaries and rows whose name moved down are therefore not painted
                            ' as part of the next object.
                            Case Is = GrdRowTypeEnum.rowTypeNoDifferences, GrdRowTypeEnum.rowTypePreviousObjectStartNowHidden, GrdRowTypeEnum.rowTypeTreeHeader
                                EndOfLastObject = GRD_AncestralData.Rows
                            Case Is = GrdRowTypeEnum.rowTypeObjectStart
                                EndOfLastObject = iRow
                        End Select
                    End If
            End Select

            ' Reads the row's own column-1 shade after the span logic, so an object-start row's
            ' difference counts toward the span it has just opened.
            If CommonControls.GetGridFixedBackColor(GRD_AncestralData, iRow, 1) = GroupColor Then
                RowHasDifference = True
            End If
            ' The final span is closed here, because no later row arrives to close it.
            If iRow = GRD_AncestralData.Rows - 1 Then
                For iRow2 = EndOfLastObject To iRow
                    If RowHasDifference Then
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, GroupColor, iRow2, 0)
                    Else
                        CommonControls.SetGridFixedBackColor(GRD_AncestralData, SingleColor, iRow2, 0)
                    End If
                Next
            End If
        Next

        ' Mark tree headers whose objects have no differences at all
        If DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences Or DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences Then
            ' Each header stays unlabeled while any row in its group has a yellow-ish column 0.
            ' This depends on the previous pass having painted column 0.
            Dim HeaderTotalRow As Integer = -1
            Dim HeaderNoDifferences As Boolean = True
            Dim HeaderText As String = Nothing
            For iRow As Integer = 2 To GRD_AncestralData.Rows - 1
                If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                    If HeaderTotalRow > -1 Then  ' This is not the first tree header.  
                        If HeaderNoDifferences Then ' Label the previous header
                            GRD_AncestralData.GetCellRange(HeaderTotalRow, GrdColEnum.ColObject, HeaderTotalRow, GrdColEnum.ColParameter).Data = HeaderText & " - No Differences"
                        End If
                    End If

                    HeaderNoDifferences = True
                    HeaderText = GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject)
                    HeaderTotalRow = iRow
                Else
                    ' Any non-header row with the difference shade in column 0 marks its group as
                    ' having differences.
                    If CommonControls.GetGridFixedBackColor(GRD_AncestralData, iRow, 0) = GroupColor Then  ' Object start/end row has a difference
                        HeaderNoDifferences = False
                    End If
                End If
            Next

            ' Do it again for the last group - if we get to the end of grid and the group had no differences, then change the text value
            If HeaderTotalRow > -1 Then
                ' The last group has no following header to trigger its label, so it is handled
                ' after the loop.
                If HeaderNoDifferences Then
                    GRD_AncestralData.GetCellRange(HeaderTotalRow, GrdColEnum.ColObject, HeaderTotalRow, GrdColEnum.ColParameter).Data = HeaderText & " - No Differences"
                End If
            End If
        End If

        ' Resets the scenario cells to the plain stripe colors. ColorRows, when used, paints over
        ' these afterwards.
        SetDefaultRowColors()
    End Sub

    ''' <summary>
    ''' Stripes the scenario cells of visible content rows, alternating white and a very light gray.
    ''' Headers, "No Differences" rows and hidden rows are skipped and do not advance the
    ''' alternation, so visible stripes always alternate.
    ''' </summary>
    Private Sub SetDefaultRowColors()
        Dim WasDarkEscape As Boolean = True
        For iRow = 2 To GRD_AncestralData.Rows - 1
            ' Hidden rows are skipped, so this must run after the visibility mode has hidden rows.
            If Not GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader AndAlso Not GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeNoDifferences AndAlso Not GRD_AncestralData.RowHidden(iRow) Then
                If WasDarkEscape Then
                    WasDarkEscape = False
                    For iCol = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                        CommonControls.SetGridCellColor(GRD_AncestralData, Color.White, iRow, iCol)
                    Next
                Else
                    WasDarkEscape = True
                    For iCol = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                        CommonControls.SetGridCellColor(GRD_AncestralData, ControlPaint.LightLight(ControlPaint.LightLight(Color.LightGray)), iRow, iCol)
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Colors each visible content row by value. Cells equal to the current scenario's value get a
    ''' neutral gray. Each other distinct value gets its own color from
    ''' Graphics.GetNumberOfUniqueColors, with a shade level that alternates between rows.
    ''' </summary>
    Friend Sub ColorRows()
        Dim Colors As List(Of Color)
        Dim WasDarkEscape As Boolean = True
        ' colorA alternates per visible row: the first row uses 210, the next 190, and so on, so
        ' adjacent rows get different color sets.
        Dim colorA As Double = 190
        For iRow = 2 To GRD_AncestralData.Rows - 1
            If iRow Mod 5 = 0 Then
                UpdateStatus("Coloring Rows (" & Math.Floor(iRow / GRD_AncestralData.Rows * 100).ToString & "%)")
            End If
            If Not GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader AndAlso Not GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeNoDifferences AndAlso Not GRD_AncestralData.RowHidden(iRow) Then
                Dim ColorIndex As Integer = 0
                If WasDarkEscape Then
                    colorA += 20
                    WasDarkEscape = False
                Else
                    colorA -= 20
                    WasDarkEscape = True
                End If
                ' Stays "" when no column carries the current scenario marker, for example when
                ' the current scenario is not among the compared columns. In that case every text
                ' value that is not empty gets a color.
                Dim CurrentScenarioColor_Value As Object = ""
                Dim CurrentScen_UniqueValues As New List(Of Object)
                Dim CurrentScen_UniqueValues_AssignedColors As New Dictionary(Of Object, Color)

                For iCol As Integer = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                    ' A key above zero means a table cell. Tables are compared as RawDataSet
                    ' objects by Equals, while other cells are compared by their displayed text.
                    Dim DataTableObjectKey As Integer = CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol)
                    If DataTableObjectKey > 0 Then
                        Dim IsDupe As Boolean = False
                        For Each iValue In CurrentScen_UniqueValues
                            If TypeOf iValue Is RawDataSet Then
                                Dim iScen_UniqueValue As RawDataSet = CType(iValue, RawDataSet)
                                If iScen_UniqueValue.Equals(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol))) Then
                                    IsDupe = True
                                End If
                            End If
                        Next

                        If Not IsDupe Then
                            CurrentScen_UniqueValues.Add(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol)))
                            CurrentScen_UniqueValues_AssignedColors.Add(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol)), Color.White)
                        End If

                        ' The current scenario's column is found by its header color from
                        ' LoadGridHeaders, and its value becomes the reference that counts as
                        ' "matching".
                        If CommonControls.GetGridFixedBackColor(GRD_AncestralData, 1, iCol) = CurrentScenarioColor Then
                            CurrentScenarioColor_Value = ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol))
                        End If
                    Else
                        ' Distinct text values are kept in first-seen order, and each starts with
                        ' White, meaning "no color assigned".
                        If Not CurrentScen_UniqueValues.Contains(GRD_AncestralData.TextMatrix(iRow, iCol)) Then
                            CurrentScen_UniqueValues.Add(GRD_AncestralData.TextMatrix(iRow, iCol))
                            CurrentScen_UniqueValues_AssignedColors.Add(GRD_AncestralData.TextMatrix(iRow, iCol), Color.White)
                        End If

                        If CommonControls.GetGridFixedBackColor(GRD_AncestralData, 1, iCol) = CurrentScenarioColor Then
                            CurrentScenarioColor_Value = GRD_AncestralData.TextMatrix(iRow, iCol)
                        End If
                    End If
                Next

                ' Asks for one color per distinct value in this row. Colors are then taken by
                ' position in the first-seen order.
                Colors = Graphics.GetNumberOfUniqueColors(CurrentScen_UniqueValues.Count, colorA)

                ' Assign a color to each unique value that differs from the current scenario's value
                For Each iVal In CurrentScen_UniqueValues
                    If TypeOf iVal Is RawDataSet Then
                        Dim NonComparisonScenarioRawDataSet As RawDataSet = CType(iVal, RawDataSet)
                        ' A table value equal to the current scenario's table keeps White, which
                        ' later maps to MatchColor.
                        If Not (TypeOf CurrentScenarioColor_Value Is RawDataSet AndAlso NonComparisonScenarioRawDataSet.Equals(CType(CurrentScenarioColor_Value, RawDataSet))) Then
                            CurrentScen_UniqueValues_AssignedColors.Item(iVal) = Colors(ColorIndex)
                        End If
                    Else
                        ' Text values are compared by their string form with the current
                        ' scenario's value.
                        If Not iVal.ToString = CurrentScenarioColor_Value.ToString Then
                            CurrentScen_UniqueValues_AssignedColors.Item(iVal) = Colors(ColorIndex)
                        End If
                    End If
                    ' The index advances for every distinct value, including the matching one.
                    ' Example: values 5 (current), 7, 5, 9 give distinct values [5, 7, 9]; 5 keeps
                    ' White, 7 takes Colors(1) and 9 takes Colors(2).
                    ColorIndex += 1
                Next

                ' Color each cell with its value's assigned color, or with the row's match color if it has the current scenario's value
                Dim MatchColor As Color = If(WasDarkEscape, ControlPaint.Light(Color.LightGray), ControlPaint.LightLight(Color.LightGray))
                For iCol As Integer = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                    Dim DataTableObjectKey As Integer = CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol)
                    ' For table cells, every dictionary key equal to the cell's RawDataSet is
                    ' checked. White keys give MatchColor, and any other key gives its assigned
                    ' color.
                    If DataTableObjectKey > 0 Then
                        For Each iValue As Object In CurrentScen_UniqueValues_AssignedColors.Keys
                            If TypeOf iValue Is RawDataSet Then
                                Dim iScen_UniqueValue As RawDataSet = CType(iValue, RawDataSet)
                                If iScen_UniqueValue.Equals(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, iRow, iCol))) Then
                                    If Not CurrentScen_UniqueValues_AssignedColors(iValue) = Color.White Then
                                        CommonControls.SetGridCellColor(GRD_AncestralData, CurrentScen_UniqueValues_AssignedColors(iValue), iRow, iCol)
                                    Else
                                        CommonControls.SetGridCellColor(GRD_AncestralData, MatchColor, iRow, iCol)
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' Text cells look up their own text. The first pass added every such text,
                        ' so the lookup always finds it.
                        If Not CurrentScen_UniqueValues_AssignedColors(GRD_AncestralData.TextMatrix(iRow, iCol)) = Color.White Then
                            CommonControls.SetGridCellColor(GRD_AncestralData, CurrentScen_UniqueValues_AssignedColors(GRD_AncestralData.TextMatrix(iRow, iCol)), iRow, iCol)
                        Else
                            CommonControls.SetGridCellColor(GRD_AncestralData, MatchColor, iRow, iCol)
                        End If
                    End If
                Next
            End If
        Next

        UpdateStatus("Done")
    End Sub

    ''' <summary>
    ''' Removing value coloring only means restoring the default stripes, because the difference
    ''' shading lives in the fixed columns and is left untouched.
    ''' </summary>
    Friend Sub UnColorRows()
        SetDefaultRowColors()
    End Sub

    ''' <summary>
    ''' Counts the distinct values across a row's scenario cells, or returns -1 for a group header.
    ''' A table and a text cell are always counted as different values.
    ''' </summary>
    Private Function GetNumberUniqueValuesInRow(ByVal Row As Integer) As Integer
        If Not GRD_AncestralData.RowData(Row) = 0 Then
            Dim UniqueValues As List(Of Object) = New List(Of Object)
            Dim UniqueValueStrings As List(Of String) = New List(Of String)
            For iCol As Integer = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                Dim DataTableObjectKey As Integer = CommonControls.GetGridCellDataInteger(GRD_AncestralData, Row, iCol)
                ' Table cells count once per distinct RawDataSet and also once per distinct
                ' display text. Text cells count once per distinct text.
                If DataTableObjectKey > 0 Then
                    Dim IsDupe As Boolean = False
                    For Each iValue As Object In UniqueValues
                        If TypeOf iValue Is RawDataSet Then
                            Dim iScen_UniqueValue As RawDataSet = CType(iValue, RawDataSet)
                            If iScen_UniqueValue.Equals(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, Row, iCol))) Then
                                IsDupe = True
                            End If
                        End If
                    Next
                    ' Display texts are collected only from table cells, so two tables that are
                    ' Equal but display different text still count as different.
                    If Not UniqueValueStrings.Contains(GRD_AncestralData.TextMatrix(Row, iCol)) Then
                        UniqueValueStrings.Add(GRD_AncestralData.TextMatrix(Row, iCol))
                    End If

                    If Not IsDupe Then
                        UniqueValues.Add(ScenarioData.RawDataSets(CommonControls.GetGridCellDataInteger(GRD_AncestralData, Row, iCol)))
                    End If
                Else
                    If Not UniqueValues.Contains(GRD_AncestralData.TextMatrix(Row, iCol)) Then
                        UniqueValues.Add(GRD_AncestralData.TextMatrix(Row, iCol))
                    End If
                End If
            Next
            ' The larger of the two counts decides. Example: "Undefined" plus two Equal tables
            ' both shown as "a,b" gives UniqueValues = 2 and UniqueValueStrings = 1, so 2 is
            ' returned.
            Return Math.Max(UniqueValues.Count, UniqueValueStrings.Count)
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Sizes the grid panel to fill the control below the top panel. It must run after Me.Size is
    ''' set.
    ''' </summary>
    Friend Sub ResizeGrid()
        Panel2.Height = Me.Size.Height - Panel1.Height + 2
        Panel2.Width = Me.Size.Width - 6
    End Sub

    ''' <summary>
    ''' The type ampty acts as "all types" and returns the total parameter count over every junction
    ''' type in the dictionary. Any other type returns the count for that type alone, and that type
    ''' must be a key in the dictionary.
    ''' </summary>
    Friend Function NumJctParamsToShowForType(ByVal JctParametersToShowIn As Dictionary(Of JunctionTypeEnum, List(Of Integer)), ByVal JctType As JunctionTypeEnum) As Integer
        If JctType = JunctionTypeEnum.ampty Then
            Dim NumParams As Integer = 0
            For Each JctTypeKey In JctParametersToShowIn.Keys
                NumParams += JctParametersToShowIn(JctTypeKey).Count
            Next
            Return NumParams
        Else
            Return JctParametersToShowIn(JctType).Count
        End If
    End Function
#End Region

#Region "Events"
    ''' <summary>
    ''' After any column resize, enforces the 220 minimum on the two fixed columns and re-centers
    ''' the overlay panels with the same formula LoadGridContent uses. Example: a width of 300 gives
    ''' Floor((300 - 182) / 2) = 59.
    ''' </summary>
    Private Sub GRD_AncestralData_AfterResizeColumn1(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AncestralData.AfterResizeColumn
        If GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColObject) < 220 Then
            GRD_AncestralData.ColWidth(GrdColEnum.ColObject) = 220
        End If
        PNL_ShowWhenNoDiff.Left = 0 + Math.Floor((GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColObject) - 182) / 2)
        If GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColParameter) < 220 Then
            GRD_AncestralData.ColWidth(GrdColEnum.ColParameter) = 220
        End If
        PNL_ShowDiff.Left = GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpLeft, 0, GrdColEnum.ColParameter) + Math.Floor((GRD_AncestralData.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpWidth, 0, GrdColEnum.ColParameter) - 182) / 2)
    End Sub

    ''' <summary>
    ''' On a right click, the menu is offered only when at least one scenario cell in the row under
    ''' the pointer holds a table key.
    ''' </summary>
    Private Sub GRD_AncestralData_Click(sender As Object, e As EventArgs) Handles GRD_AncestralData.Click
        If RightMouse Then
            Dim HasTable As Boolean = False

            For iCol = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
                ' Despite its name, ScenarioIndex holds the RawDataSets key that
                ' LoadRowDataForObject stored. Zero means no table.
                Dim ScenarioIndex As Integer = CommonControls.GetGridCellDataInteger(GRD_AncestralData, MouseRow, iCol)

                If ScenarioIndex > 0 Then
                    HasTable = True
                End If
            Next
            If HasTable Then
                ' The row is stored in the first menu item's Tag, because
                ' ViewDetailsToolStripMenuItem_Click runs later and cannot rely on MouseRow still
                ' pointing at the same row.
                MNU_ViewOptions.Items(0).Tag = MouseRow
                MNU_ViewOptions.Show(New System.Drawing.Point(MouseX + Me.ParentForm.Left + 10, MouseY + Me.ParentForm.Top + 32))
            End If
        End If
    End Sub

    Private Sub GRD_AncestralData_MouseDown(sender As Object, e As MouseEventArgs) Handles GRD_AncestralData.MouseDown
        ' MouseDown fires before Click, so Click sees the button that started this click.
        RightMouse = e.Button = Windows.Forms.MouseButtons.Right
        MouseX = e.X
        MouseY = e.Y
    End Sub

    Private Sub GRD_AncestralData_MouseEnter(sender As Object, e As EventArgs) Handles GRD_AncestralData.MouseEnter
        GRD_AncestralData.Focus()  ' Fixes strange MouseEnterCell detection problem where the first cell doesn't register a MouseEnterCell event when you first enter the grid
    End Sub

    ''' <summary>
    ''' Only header rows are outline nodes. Expanding or collapsing them shows or folds all object
    ''' rows of their groups.
    ''' </summary>
    Private Sub BTN_ExpandAll_Click(sender As Object, e As EventArgs) Handles BTN_ExpandAll.Click
        For iRow As Integer = 2 To GRD_AncestralData.Rows - 1
            If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                GRD_AncestralData.IsCollapsed(iRow) = False
            End If
        Next
    End Sub

    Private Sub BTN_ContractAll_Click(sender As Object, e As EventArgs) Handles BTN_ContractAll.Click
        For iRow As Integer = 2 To GRD_AncestralData.Rows - 1
            If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then
                GRD_AncestralData.IsCollapsed(iRow) = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows the full scenario path as a tooltip over header row 1, adding "(Current Scenario)" for
    ''' the current one, and clears the tooltip everywhere else.
    ''' </summary>
    Private Sub GRD_AncestralData_MouseEnterCell(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AncestralData.MouseEnterCell
        If e.Row = 1 Then  ' Catalog entry row - show full catalog entry string in cell tooltip
            If e.Col >= 2 And e.Col <= 2 + ScenariosToCompare.Count Then
                Dim TipString As String = CommonControls.GetGridCellDataString(GRD_AncestralData, 1, e.Col)
                If ComponentData.ScenarioMgr.CurrentPathName = TipString Then
                    TipString &= " (Current Scenario)"
                End If
                TT_Info.SetToolTip(GRD_AncestralData, TipString)
            Else
                TT_Info.SetToolTip(GRD_AncestralData, "")
            End If
        Else
            TT_Info.SetToolTip(GRD_AncestralData, "")
        End If
        ' MouseRow is tracked on every cell entry, so the right-click handler knows the row under
        ' the pointer.
        MouseRow = e.Row
        MouseCol = e.Col
    End Sub

    ''' <summary>
    ''' Opens a modal table viewer for the row saved in the menu Tag. It passes every scenario's
    ''' table in that row, the full paths as names, the cells' comma-separated text, and which table
    ''' belongs to the current scenario.
    ''' </summary>
    Private Sub ViewDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        Dim TableList As List(Of RawDataSet) = New List(Of RawDataSet)
        Dim TableNames As List(Of String) = New List(Of String)
        Dim ComparisonList As List(Of String()) = New List(Of String())
        Dim AncestorTableIndex As Integer = 0
        ' Set by the right-click handler before the menu is shown.
        Dim SelectedRow As Integer = CInt(MNU_ViewOptions.Items(0).Tag)

        ' Load table names and info
        For iScen = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
            Dim ScenarioIndex As Integer = CommonControls.GetGridCellDataInteger(GRD_AncestralData, SelectedRow, iScen)
            ' Load table into view form
            If ScenarioIndex > 0 Then
                TableList.Add(ScenarioData.RawDataSets(ScenarioIndex))
                TableNames.Add(ScenariosToCompare(iScen - GrdColEnum.ColFirstScen).Item2)
                ' Cell text with several comma-separated parts is passed split. Otherwise an empty
                ' array is passed for that table.
                If GRD_AncestralData.TextMatrix(SelectedRow, iScen).Split(","c).Length > 1 Then
                    ComparisonList.Add(GRD_AncestralData.TextMatrix(SelectedRow, iScen).Split(","c))
                Else
                    ComparisonList.Add(New String() {})
                End If
                ' AncestorTableIndex is a position in TableList, not a column. It stays 0 when the
                ' current scenario has no table in the row.
                If CommonControls.GetGridFixedBackColor(GRD_AncestralData, 1, iScen) = CurrentScenarioColor Then
                    AncestorTableIndex = TableList.Count - 1
                End If
            End If
        Next

        ' Need special logic to set "TabularType" field for pipes and junctions
        Dim ParamDescrip As String = GRD_AncestralData.TextMatrix(SelectedRow, GrdColEnum.ColParameter)
        Dim TabType As Integer = 1
        ' Both spellings are matched because alternate rows carry the leading space added while
        ' loading.
        If ParamDescrip = "Efficiency/Power Curve Constants" Or ParamDescrip = " Efficiency/Power Curve Constants" Then
            TabType = 2
        End If

        Dim GrdViewForm As General_Table_Form = New General_Table_Form
        GrdViewForm.ShowMultiTable(TableList, TableNames, ComparisonList, AncestorTableIndex, ParamDescrip, TabType)

        ' ShowDialog blocks until the viewer closes, after which the form is disposed here.
        GrdViewForm.ShowDialog()
        GrdViewForm.Dispose()
    End Sub

    ''' <summary>
    ''' Copies the visible grid to the clipboard as tab-separated text. Each group header becomes
    ''' one line, hidden rows are skipped, and "No Differences" rows are shortened to the item name
    ''' and that label.
    ''' </summary>
    Friend Sub CopyGridToClipboard()
        Me.Cursor = Cursors.WaitCursor

        Dim ClipboardString As New StringBuilder
        ClipboardString.Append(vbTab & "Parameter" & vbTab & "Scenario")
        ' The second header line starts with two tabs so the scenario aliases line up under the
        ' scenario columns of the data lines.
        ClipboardString.Append(vbCrLf & vbTab)
        For iCol As Integer = GrdColEnum.ColFirstScen To GrdColEnum.ColFirstScen + ScenariosToCompare.Count - 1
            ClipboardString.Append(vbTab & GRD_AncestralData.TextMatrix(1, iCol))
        Next
        For iRow As Integer = 2 To GRD_AncestralData.Rows - 1
            ' Status is updated every 50 rows. Example: row 100 of 400 gives 25%.
            If iRow Mod 50 = 0 Then
                UpdateStatus("Copying Grid - " & Math.Floor(iRow / GRD_AncestralData.Rows * 100).ToString & "%")
            End If
            ' Headers are exported even when the visibility mode hid every row under them, so a
            ' group's line may have no data lines after it.
            If GRD_AncestralData.RowData(iRow) = GrdRowTypeEnum.rowTypeTreeHeader Then  ' we have reached a group header
                ClipboardString.Append(vbCrLf & GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject))
                For iCol = GrdColEnum.ColParameter To GRD_AncestralData.Cols - 2
                    ClipboardString.Append(vbTab)
                Next
            Else
                If Not GRD_AncestralData.RowHidden(iRow) Then
                    ClipboardString.Append(vbCrLf)
                    ' Only the first scenario cell is checked, since the summary row sets every
                    ' scenario cell to the same text.
                    If GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColFirstScen) = "No Differences" Then  ' Row contains congruent row summary text
                        ClipboardString.Append(GRD_AncestralData.TextMatrix(iRow, GrdColEnum.ColObject) & vbTab & "No Differences")
                        For iCol = GrdColEnum.ColFirstScen + 1 To GRD_AncestralData.Cols - 2
                            ClipboardString.Append(vbTab)
                        Next
                    Else
                        For iCol = GrdColEnum.ColObject To GRD_AncestralData.Cols - 1
                            ' Line breaks inside a cell become commas, so each grid row stays on
                            ' one clipboard line.
                            ClipboardString.Append((If(iCol = GrdColEnum.ColObject, "", vbTab)) & GRD_AncestralData.TextMatrix(iRow, iCol).Replace(vbCrLf, ","))
                        Next
                    End If
                End If
            End If
        Next
        ' Clipboard.SetText replaces the clipboard's contents with this text.
        Clipboard.SetText(ClipboardString.ToString)

        UpdateStatus("Done")
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Both toggles share one handler body: derive the mode from the two switches, then rebuild
    ''' with the current ShowColors field.
    ''' </summary>
    Private Sub TOG_ShowCongruent_Toggled(sender As Object, e As EventArgs) Handles TOG_ShowCongruent.Toggled
        If SuppressToggleEvent Then Exit Sub
        SetDifferenceVisibilityMode()
        Me.Cursor = Cursors.WaitCursor
        ReloadGrid(DifferenceVisibilityMode, ShowColors)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TOG_ShowObject_Toggled(sender As Object, e As EventArgs) Handles TOG_ShowObject.Toggled
        If SuppressToggleEvent Then Exit Sub
        SetDifferenceVisibilityMode()
        Me.Cursor = Cursors.WaitCursor
        ReloadGrid(DifferenceVisibilityMode, ShowColors)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Maps the two toggles to the four modes. "Show congruent" on keeps equal parameters, and
    ''' "show object" on keeps objects that have no differences.
    ''' </summary>
    Private Sub SetDifferenceVisibilityMode()
        If TOG_ShowCongruent.IsOn Then
            If TOG_ShowObject.IsOn Then
                DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
            Else
                DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
            End If
        Else
            If TOG_ShowObject.IsOn Then
                DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
            Else
                DifferenceVisibilityMode = ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
            End If
        End If
    End Sub

    ''' <summary>
    ''' The inverse of SetDifferenceVisibilityMode. SuppressToggleEvent is raised around the
    ''' assignments so the Toggled handlers return early instead of rebuilding the grid.
    ''' </summary>
    Private Sub TransferDifferenceVisibilityMode()
        SuppressToggleEvent = True
        Select Case DifferenceVisibilityMode
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsAllObjs
                TOG_ShowCongruent.IsOn = True
                TOG_ShowObject.IsOn = True
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowAllParamsOnlyObjWithDifferences
                TOG_ShowCongruent.IsOn = True
                TOG_ShowObject.IsOn = False
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsAlwaysShowObj
                TOG_ShowCongruent.IsOn = False
                TOG_ShowObject.IsOn = True
            Case ScenarioCompareSelect_UC.DifferenceVisibilityEnum.ShowDifferentParamsOnlyObjWithDifferences
                TOG_ShowCongruent.IsOn = False
                TOG_ShowObject.IsOn = False
        End Select
        SuppressToggleEvent = False
    End Sub

    ''' <summary>
    ''' Status text goes to the hosting form. DirectCast requires the parent form to be a
    ''' ScenarioCompare_Form, and this is called throughout loading, so the control only works when
    ''' hosted there.
    ''' </summary>
    Friend Sub UpdateStatus(ByVal StatusString As String)
        Dim iScenario_Form As ScenarioCompare_Form = DirectCast(Me.ParentForm, ScenarioCompare_Form)
        iScenario_Form.UpdateComparisonStatus(StatusString)
    End Sub
#End Region

End Class
