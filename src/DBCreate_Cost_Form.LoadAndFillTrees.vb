' Loads the contents of an engineering library into the cost-library editor form, and handles that
' form's grid and combo events. On load the form sets up its styles, grids and options and starts
' with no cost library open. It opens a library straight away only when LoadCostLib names one.
' Pipe materials are read from the engineering file into TempMaterials, merging lines by material
' name, and FillPipeTree draws them into TVW_Materials in one of two orders. Custom junctions are
' read per junction type into TempCustomJct and drawn by FillJctTree; each Clear routine resets a
' tree and the store behind it before a reload. The grid BeforeEdit handler builds each cell's
' combo list from values already entered in other rows of the same column.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class DBCreate_Cost_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Puts the selected monetary unit into the cost caption. Row 7 of the three cost grids gets
	''' one line, "Cost (unit)". The scale table header gets "Cost" and "(unit)" on two lines, but
	''' only when that grid is visible and the selected table has cost usage.
	''' </summary>
	Private Sub CMB_MonetaryUnit_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_MonetaryUnit.SelectedIndexChanged
		Dim TempStr As String
		Dim TempStrTable As String
		Dim TempInt As Integer
		
		' When EXE_Mode is True, a runtime error here (for example reading SelectedItems(0) when
		' no table is selected) is skipped and the handler carries on with the next statement.
		If EXE_Mode = True Then On Error Resume Next
		TempStrTable = "Cost" & vbCrLf & "(" & CMB_MonetaryUnit.RENVEVIAListSelectedNameDisplayText() & ")"
		TempStr = "Cost (" & CMB_MonetaryUnit.RENVEVIAListSelectedNameDisplayText() & ")"
		GRD_MaterialCosts.TextMatrix(7, 0) = TempStr
		GRD_JctCosts.TextMatrix(7, 0) = TempStr
		GRD_AddLossCosts.TextMatrix(7, 0) = TempStr
		With GRD_ScaleTable
			If .Visible Then
				' The table index is looked up by the text of the first selected list item, with
				' an empty first argument.
				TempInt = CostDB.GetScaleTableIndex("", LVW_ScaleTables.SelectedItems(0).Text)
				If CostDB.GetScaleTableFormat(TempInt) = tableUsageEnum.tableUsageCost Then .TextMatrix(0, 2) = TempStrTable
			End If
		End With
	End Sub

	''' <summary>
	''' Rebuilds the column 1 header of the scale table from the table type stored in the selected
	''' item's Tag and the chosen units. It then resizes row 0 so both lines of the header show.
	''' </summary>
	Private Sub CMB_ScaleTableUnits_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_ScaleTableUnits.SelectedIndexChanged
		Dim TableType As scaletableEnum
		
		' With Option Strict Off, the Tag object is converted to scaletableEnum implicitly.
		TableType = LVW_ScaleTables.SelectedItems(0).Tag
		With GRD_ScaleTable
			.TextMatrix(0, 1) = CostDB.TableTypeText(TableType) & vbCrLf & "(" & CMB_ScaleTableUnits.RENVEVIAListSelectedNameDisplayText() & ")"
			.AutoSizeRow(0)
		End With
		' LoadFlag holds back the change mark while the form fills its own controls, so only unit
		' changes made outside loading mark the scale table as modified.
		If Not LoadFlag Then ScaleTableGridChanged = True
	End Sub

	''' <summary>
	''' The Enter key closes the form only when the general preference asks for it. After grids,
	''' icons and options are set up, the form is left in its no-library state: CostDBLoaded is
	''' False, the no-library message shows, the frames are disabled and the saved flag is set.
	''' </summary>
	Private Sub CostDatabaseForm_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        If ComponentData.GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = BTN_Close
        Else
            Me.AcceptButton = Nothing
        End If
        If EXE_Mode = True Then On Error Resume Next
        Call CommonControls.SetFonts(Me)
		Call CommonControls.SetFormStyles(Me, 0)
		Call GRD_MaterialCosts.InitRENVEVIAGrid(Name, False)
		Call GRD_JctCosts.InitRENVEVIAGrid(Name, False)
		Call SetMaterialIconImages()
		Call SetSummaryIconImages()
		Me.ForeColor = SystemColors.WindowText
		
		' When ViewerVersion is True, the buttons that create or save a library are hidden.
		If ViewerVersion Then
			BTN_New.Visible = False
			BTN_Save.Visible = False
			BTN_SaveAs.Visible = False
		End If
		Call HideTabs()
		Call ClearOptions(_FRM_TabFolder_0)
		OPT_CostType_Monetary.Checked = True
		Call SetupGridsAndTables()
		With GRD_ScaleTable
            Call SetGridMaxRows(GRD_ScaleTable, 1)
        End With
		Call Load_Monetary_Units(CMB_MonetaryUnit)
		CostDBLoaded = False
		LBL_NoDBMessage.Visible = True
		Call SetFrameEnable(False)
		
		CostDBSaved = True
		DataChangedFlag = False
		Call CommonControls.SizeGridGeneric(GRD_AddLossCosts, 10, 0, False, False)
		Call SizeGridGeneric(GRD_ScaleTable, 10, 0, False, False)
		CHK_PumpDiscrete.Text = "Compressor &Power"
		' The discrete options frame is only ever made visible here; if no automated sizing is in
		' use, its Visible state is left unchanged.
		If IsAutomatedSizingUsedAny() Then FRM_ANSDiscreteOptions.Visible = True
		TAB_Specs.SelectedTab = TAB_General
		
        ' Because VB compares Nothing as an empty string, the library is opened only when
        ' LoadCostLib is non-empty. Its name is copied into CostDBFilename before LoadCostLibrary
        ' runs.
        If LoadCostLib > "" Then
            CostDBFilename = LoadCostLib
            Call LoadCostLibrary()
        End If
        Cursor.Current = Cursors.Default
		Exit Sub
	End Sub

	''' <summary>
	''' Scans every row of the scale table list. A row whose subitem 1 is "Power" and subitem 2 is
	''' "Cost" enables the pump discrete option, and one with "Cv Valve" and "Cost" enables the
	''' valve option. For example, a single "Power"/"Cost" row enables only the pump checkbox.
	''' </summary>
	Private Function CheckForEnableDiscreteTableOptions() As Boolean
		CheckForEnableDiscreteTableOptions = False
		Dim PumpTypeFound As Boolean = False
		Dim ValveTypeFound As Boolean = False
		With LVW_ScaleTables
			If .Items.Count > 0 Then
				For Each LVItem As ListViewItem In .Items
					With LVItem
						If .SubItems(1).Text = "Power" And .SubItems(2).Text = "Cost" Then
							PumpTypeFound = True
						ElseIf .SubItems(1).Text = "Cv Valve" And .SubItems(2).Text = "Cost" Then 
							ValveTypeFound = True
						End If
					End With
				Next
			End If
		End With
		' Both checkboxes are assigned on every call, so an empty list disables both.
		CHK_PumpDiscrete.Enabled = PumpTypeFound
		CHK_ValveDiscrete.Enabled = ValveTypeFound
	End Function

	''' <summary>
	''' Reads the pipe-material section of the engineering library file. Each line carries a
	''' geometry integer, a material name, a size and a type, and may carry an ID value and its
	''' units. Lines with the same material name are merged into one PipeMaterial, with sizes and
	''' types added to it.
	''' </summary>
	Private Sub LoadPipeMaterials()
		Dim fileNum As Integer
		Dim IntegerData As Integer
		Dim GeometryData As Integer
		Dim MatName As String
		Dim SizeData As String
		Dim TypeData As String
		Dim SingleData As Single
		Dim STRData As String
		Dim STRLine As String
		Dim SepType As sepTypeEnum
		Dim NumMatStore As Integer
		Dim ErrFlag As Integer
		Dim failed As Boolean
		
		If EXE_Mode = True Then On Error Resume Next
		Call ClearPipeMatsAndTree()
		fileNum = FreeFile()
		' The file is opened for input with shared access and is closed on every exit path below.
		FileOpen(fileNum, EngineeringDBFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		Dim SectionHeader As String
		' The section header comes from the first database object. If that heading is missing, or
		' the item count is zero or unreadable, the pipe materials tab is hidden and loading
		' stops.
		SectionHeader = ComponentData.DatabaseObj(1).GetDBSectionHeader(3, False)
		Call FindHeading(fileNum, SectionHeader, ErrFlag, False, False)
		If ErrFlag <> 0 Then
			TAB_PipeMaterials.TabVisible = False
			FileClose(fileNum)
			Exit Sub
		End If
		
		Call ReadNumberOfItems(fileNum, "Number", NumMatStore, ErrFlag, False)
		If ErrFlag <> 0 Or NumMatStore = 0 Then
			TAB_PipeMaterials.TabVisible = False
			FileClose(fileNum)
			Exit Sub
		End If
        Dim i, MatIndex, SizeIndex, TypeIndex As Integer 'Temporary numeric index used by loops and functions
        For i = 1 To NumMatStore
            ' IntegerData acts as the field cursor. It is reset to 1 for each line, and every
            ' Get*Data call reads the next comma-separated field and moves it forward.
            IntegerData = 1
            SepType = sepTypeEnum.SepTypeComma
            STRLine = LineInput(fileNum)
            Call GetIntegerData(STRLine, IntegerData, SepType, GeometryData, ErrFlag)
            Call GetStringData(STRLine, IntegerData, SepType, MatName, ErrFlag, True)
            Call GetStringData(STRLine, IntegerData, SepType, SizeData, ErrFlag, True)
            Call GetStringData(STRLine, IntegerData, SepType, TypeData, ErrFlag, True)
            failed = False
            ' A linear search by name; Exit For leaves MatIndex on the match. For example, with
            ' materials A and B already loaded, a line for B stops at MatIndex 2, so its size and
            ' type go to B.
            For MatIndex = 1 To NumTempMaterials
                If MatName = TempMaterials(MatIndex).Name Then
                    failed = True
                    Exit For
                End If
            Next MatIndex

            ' A new name is appended at NumTempMaterials + 1. ReDim Preserve grows the array and
            ' keeps the earlier entries; index 0 is never filled.
            If Not failed Then
                NumTempMaterials = NumTempMaterials + 1
                ReDim Preserve TempMaterials(NumTempMaterials)
                TempMaterials(NumTempMaterials) = New PipeMaterial
                With TempMaterials(NumTempMaterials)
                    .Name = MatName
                    .Geometry = GeometryData
                    .MSTSourceDBIndex = EngDBSourceNum
                End With
                ' A new material replaces the loop's end value (count + 1 before the increment)
                ' with its own index.
                MatIndex = NumTempMaterials
            End If
            ' A line with an empty type field only registers the material. Size, ID and units are
            ' read only when a type is present.
            If Not String.IsNullOrEmpty(TypeData) Then
                SizeIndex = TempMaterials(MatIndex).AddNewSize(SizeData)
                Call GetSingleData(STRLine, IntegerData, SepType, SingleData, ErrFlag)
                Call GetStringData(STRLine, IntegerData, SepType, STRData, ErrFlag, True)
                With TempMaterials(MatIndex).PipeSize(SizeIndex)
                    TypeIndex = .AddNewType(TypeData)
                    ' A source index is filled in only while it is negative, so a size or type
                    ' that already has a non-negative source keeps it.
                    If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = EngDBSourceNum
                    With .PipeType(TypeIndex)
                        ' The ID is taken only when the line's value is positive and the type has
                        ' no usable ID yet (ID of zero or less, or units of "None"). Once a type
                        ' holds a positive ID with real units, later lines leave it unchanged.
                        If SingleData > 0 And (.ID <= 0 Or .IDUnits = "None") Then
                            .ID = SingleData
                            .IDUnits = STRData
                        End If
                        If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = EngDBSourceNum
                    End With
                End With
            End If
        Next i
		
		FileClose(fileNum)
	End Sub
	
	''' <summary>
	''' Empties the tree and releases each material from the highest index down, then sets the count
	''' to zero. The array keeps its size, so the next load grows it again from index 1.
	''' </summary>
	Friend Sub ClearPipeMatsAndTree()
		If EXE_Mode = True Then On Error Resume Next
		TVW_Materials.Nodes.Clear()
		Dim i As Integer
        For i = NumTempMaterials To 1 Step -1
            TempMaterials(i) = Nothing
        Next i
        NumTempMaterials = 0
	End Sub
	
	''' <summary>
	''' Empties the table list and rebuilds the grid. It then clears the change flag so the empty
	''' table does not count as unsaved.
	''' </summary>
	Friend Sub ClearScaleTableInfo()
		If EXE_Mode = True Then On Error Resume Next
		LVW_ScaleTables.Items.Clear()
		Call SetupScaleTable()
		ScaleTableGridChanged = False
		Exit Sub
	End Sub
	
	''' <summary>
	''' Releases the additional-loss manager, empties its tree, resets the current-item label and
	''' disables the new-cost button until something is loaded again.
	''' </summary>
	Friend Sub ClearAddLossAndTree()
		If EXE_Mode = True Then On Error Resume Next
		TempAddLossMgr = Nothing
		TVW_AddLoss.Nodes.Clear()
		LBL_CurrentAddLoss.Text = "Current: "
		BTN_NewAddLossCost.Enabled = False
		Exit Sub
	End Sub
	
	''' <summary>
	''' FillOrder 0 builds the tree as Material, then Size, then Type; any other value builds
	''' Material, then type group, then Size. Image indices follow the source type: the first Case
	''' gets 1, 4 and 7, local user gets 3, 6 and 9, and any other source gets 2, 5 and 8, for
	''' material, size and type nodes.
	''' </summary>
	Private Sub FillPipeTree(ByRef FillOrder As Integer)
		Dim NewNode As System.Windows.Forms.TreeNode
		Dim TypeAnswers() As String
		Dim m As Integer
		Dim s As Integer
		Dim t As Integer
		Dim x As Integer
		Dim m_key As String
		Dim s_key As String
		Dim t_key As String
        Dim MinType As Integer

        If EXE_Mode = True Then On Error Resume Next
        TVW_Materials.Nodes.Clear()
        TVW_Materials.ImageList = CostDBIcons
        If FillOrder = 0 Then 'Material, Size, Type
            For m = 1 To NumTempMaterials
                With TempMaterials(m)
                    m_key = "m" & ToSTR(m)
                    Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 1, 1)
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 3, 3)
                        Case Else
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 2, 2)
                    End Select
                    NewNode.Tag = m_key
                    For s = 1 To .NumSizes
                        With .PipeSize(s)
                            ' Each key embeds its parent's key, in the form "t<type> s<size>
                            ' m<material>", so that AddNodeToTreeView can find the parent by key.
                            s_key = "s" & ToSTR(s) & " " & m_key
                            Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                                Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                                    NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, m_key, s_key, .Name, 4, Nothing)
                                Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                                    NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, m_key, s_key, .Name, 6, Nothing)
                                Case Else
                                    NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, m_key, s_key, .Name, 5, Nothing)
                            End Select
                            For t = 1 To .NumTypes
                                With .PipeType(t)
                                    t_key = "t" & ToSTR(t) & " " & s_key
                                    Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                                            NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, s_key, t_key, .Name, 7, Nothing)
                                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                                            NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, s_key, t_key, .Name, 9, Nothing)
                                        Case Else
                                            NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, s_key, t_key, .Name, 8, Nothing)
                                    End Select
                                End With
                            Next t
                        End With
                    Next s
                End With
            Next m
        Else 'Material, MSTtype, Size, Type
            For m = 1 To NumTempMaterials
                ' TypeAnswers is re-dimensioned for each material. GetAllMaterialTypes fills it
                ' and sets MinType, and entries 1 to MinType are used as group names.
                ReDim TypeAnswers(1)
                Call GetAllMaterialTypes(TempMaterials(m), TypeAnswers, MinType, True)
                With TempMaterials(m)
                    m_key = "m" & ToSTR(m)
                    Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 1, 1)
                            NewNode.Tag = m_key
                        Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 3, 3)
                            NewNode.Tag = m_key
                        Case Else
                            NewNode = TVW_Materials.Nodes.Add(m_key, .Name, 2, 2)
                            NewNode.Tag = m_key
                    End Select
                    ' Each type group gets an "o" key and always uses image 7. A size is placed
                    ' under a group at most once, through the first of its types that MSTMatch
                    ' pairs with the group name; a size with no match is left out of that group.
                    For t = 1 To MinType
                        t_key = "o" & ToSTR(t) & " " & m_key
                        NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, m_key, t_key, TypeAnswers(t), 7, Nothing)
                        For s = 1 To .NumSizes
                            With .PipeSize(s)
                                For x = 1 To .NumTypes
                                    If MSTMatch(TypeAnswers(t), .PipeType(x).Name) Then
                                        s_key = "t" & ToSTR(x) & " s" & ToSTR(s) & " " & m_key
                                        ' In this order the icon comes from the size's source, not
                                        ' from the matched type's source.
                                        Select Case ComponentData.GetMatDBSourceType(.MSTSourceDBIndex)
                                            Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal, DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat
                                                NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, t_key, s_key, .Name, 4, Nothing)
                                            Case DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser
                                                NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, t_key, s_key, .Name, 6, Nothing)
                                            Case Else
                                                NewNode = CommonControls.AddNodeToTreeView(TVW_Materials, t_key, s_key, .Name, 5, Nothing)
                                        End Select
                                        Exit For
                                    End If
                                Next x
                            End With
                        Next s
                    Next t
                End With
            Next m
        End If
		Exit Sub
	End Sub
	
	''' <summary>
	''' Lets the user pick the engineering library for a new cost library. ErrFlag is 0 on OK, with
	''' FileName set from the selection; it is 2 on Cancel and 1 for any other result. FileName is
	''' left untouched unless the result is OK, and the selector is disposed on every path.
	''' </summary>
	Private Sub PromptForEngDB(ByRef FileName As String, ByRef NewCostDBFlag As Boolean, ByRef ErrFlag As Integer)
		Dim DialogText As String
		Dim DB_Selector As New DBSelect_Form
		
		If EXE_Mode = True Then On Error Resume Next
		ErrFlag = 0
		With DB_Selector
			DialogText = "The Cost library must be associated with an Engineering library "
			DialogText = DialogText & "of components and materials. Please choose a engineering "
			DialogText = DialogText & "library to which this new cost library should be associated."
			.DBLoadType = DatabaseObject.dbcategoryEnum.dbcategoryEngineering
			.ShowStaticDBLevel = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal
			.LoadDBList()
			.LBL_Information.Text = DialogText
		End With
		' The dialog is modal and owned by this form; its DialogResult is read after it closes.
		DB_Selector.ShowDialog(Me)
		If DB_Selector.DialogResult = System.Windows.Forms.DialogResult.OK Then
			'Continue
		ElseIf DB_Selector.DialogResult = System.Windows.Forms.DialogResult.Cancel Then 
			ErrFlag = 2
			DB_Selector.Dispose()
			Exit Sub
		Else
			ErrFlag = 1
			DB_Selector.Dispose()
			Exit Sub
		End If
		
		With DB_Selector
			FileName = .SelectedDBFilename
		End With
		DB_Selector.Dispose()
		Exit Sub
	End Sub
	
	''' <summary>
	''' For each junction type from 1 to 29 that is valid for the app, searches the file for that
	''' type's custom header. When the header is found, it reads the type's custom components, which
	''' adds to TempCustomJct and NumTempCustomJcts.
	''' </summary>
	Private Sub LoadJctsInDB()
		Dim ErrFlag As Integer
		Dim TempFileNumber As Integer
		Dim ctrlheader As String
		Dim jctindex As Integer
		Dim CustomFlag As Integer
		
		If EXE_Mode = True Then On Error Resume Next
		Call ClearCustJctsAndTree()
		CustomFlag = 0
		TempFileNumber = FreeFile()
		FileOpen(TempFileNumber, EngineeringDBFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		For jctindex = 1 To 29
            If Version.IsJctTypeValidForApp(jctindex) Then
                ctrlheader = AllJctTypeObj.GetCustomHeader(jctindex)
                Call FindHeading(TempFileNumber, ctrlheader, ErrFlag, False, False)
                If ErrFlag = 0 Then
                    CustomFlag = -1
                    Call ReadCustCompTypeFromFile(TempFileNumber, 0, jctindex, TempCustomJct, NumTempCustomJcts)
                End If
            End If
        Next jctindex
		' CustomFlag is an Integer: Not 0 gives -1 (True) and Not -1 gives 0. So the junctions tab
		' is hidden only when no type's header was found.
		If Not CustomFlag Then
            TAB_Junctions.TabVisible = False
        End If
		FileClose(TempFileNumber)
		Exit Sub
	End Sub
	
	''' <summary>
	''' Builds the junction tree. A "T" parent node is created for a junction type only when the
	''' first custom junction of that type is met, and each junction is added under it as a "C"
	''' child. NewNodeTypes is reset for each type, so JctTypeKey always refers to the current type.
	''' </summary>
	Private Sub FillJctTree()
		Dim JctTypeKey As String
		Dim JctKey As String
		Dim JctNodeKey As String
		Dim JctAns As String
		Dim JctCnt As Integer
		Dim JctNum As Integer
		Dim CfgIndex As Integer
		Dim NewNode As System.Windows.Forms.TreeNode
		Dim NewNodeTypes As Boolean
		Dim TempCustomPmpIndex As Integer
		Dim ErrFlag As Integer

        If EXE_Mode = True Then On Error Resume Next
        TVW_Junctions.Nodes.Clear()

        For JctNum = 1 To 29
            If Version.IsJctTypeValidForApp(JctNum) Then
                NewNodeTypes = False
                For JctCnt = 1 To NumTempCustomJcts
                    With TempCustomJct(JctCnt)
                        If .JctType = JctNum Then
                            If Not NewNodeTypes Then
                                JctTypeKey = "T" & ToSTR(JctNum)
                                NewNode = TVW_Junctions.Nodes.Add(JctTypeKey, ComponentData.JunctionTypeText(JctNum))
                                NewNode.Tag = JctTypeKey
                                NewNodeTypes = True
                            End If
                            JctKey = "C" & ToSTR(JctCnt)
                            NewNode = CommonControls.AddNodeToTreeView(TVW_Junctions, JctTypeKey, JctKey, TempCustomJct(JctCnt).CustomName, -1, Nothing)
                            If .JctType = 17 Then
                                ' Type 17 entries look up their custom component by name and go on
                                ' only when a positive index is found.
                                TempCustomPmpIndex = GetCustomCompIndex(.CustomName)
                                If TempCustomPmpIndex > 0 Then
                                    Call ComponentData.CustomJctObj(TempCustomPmpIndex).SetUpCustomData(ErrFlag, "")
                                    Dim TempPmpProperties As New Pump
                                    TempPmpProperties = ComponentData.CustomJctObj(TempCustomPmpIndex).InternalJctObj
                                    With TempPmpProperties
                                        ' Configuration children are added only when the pump has
                                        ' more than one configuration and PumpType is 0. Each key
                                        ' is "P", then JctCnt formatted to four digits, then the
                                        ' configuration index; for example, junction 12 becomes
                                        ' "P0012" followed by that index.
                                        If .NumConfigs > 1 And .PumpType = 0 Then
                                            For CfgIndex = 1 To .NumConfigs
                                                JctNodeKey = "P" & Format(JctCnt, "0000") & ToSTR(CfgIndex)
                                                JctAns = CommonStrings.BuildPumpConfigReferToText(.PumpConfig(CfgIndex))
                                                NewNode = CommonControls.AddNodeToTreeView(TVW_Junctions, JctKey, JctNodeKey, JctAns, -1, Nothing)
                                            Next CfgIndex
                                        End If
                                    End With
                                End If
                            End If
                        End If
                    End With
                Next JctCnt
            End If
        Next JctNum
	End Sub
	
	
	''' <summary>
	''' After an edit, the focus row and column trackers are cleared, and the library is marked
	''' unsaved and the grid changed.
	''' </summary>
	Private Sub GRD_AddLossCosts_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AddLossCosts.AfterEdit
		RowOnFocusAddLoss = 0
		ColOnFocusAddLoss = 0
		CostDBSaved = False
		AddLossGridChanged = True
	End Sub

	''' <summary>
	''' Column 0 holds row labels and is never edited, and cells showing "NA" are locked by
	''' cancelling the edit. ComboList is cleared first, so rows without a case below edit as plain
	''' text. The rows are: 2 cost item, 3 material, 4 size, 5 type, 6 table usage, 8 cost per, 9
	''' units, 12 scale table, 13 time table.
	''' </summary>
	Private Sub GRD_AddLossCosts_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AddLossCosts.BeforeEdit
		Dim Col As Integer
		Dim Row As Integer
		Dim TypeIndex As Integer
		Dim MaterialIndex As Integer
		Dim SizeIndex As Integer
		Dim CostItemStr As String
		Dim JctFlag As Boolean
		Col = eventArgs.Col
		Row = eventArgs.Row
        With GRD_AddLossCosts
            .ComboList = ""
            If Col <> 0 Then
                If .TextMatrix(Row, Col) = "NA" Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                Select Case Row
                    Case 3
                        .ComboList = CostListMaterialNames(False)
                    Case 4
                        ' The size list depends on the material name already in row 3 of the same
                        ' column; the type list needs both row 3 and row 4.
                        MaterialIndex = GetMatNameIndex(CStr(.TextMatrix(3, Col)))
                        .ComboList = CostListMaterialSizes(MaterialIndex)
                    Case 5
                        MaterialIndex = GetMatNameIndex(CStr(.TextMatrix(3, Col)))
                        SizeIndex = ComponentData.PipeMaterialList(MaterialIndex).GetSizeIndex(CStr(.TextMatrix(4, Col)))
                        .ComboList = CostListMaterialTypes(MaterialIndex, SizeIndex)

                    Case 6
                        .ComboList = TableUsageList(0)
                    Case 2
                        .ComboList = CostListAddLoss()
                    ' The cost-per options depend on whether the row 2 item is recurring and
                    ' whether the row 6 usage is None. Row 9 is then checked against the current
                    ' row 8 value: no unit type sets it to "NA", and units outside the family are
                    ' replaced by the preferred units.
                    Case 8 'Cost per
                        CostItemStr = .TextMatrix(2, Col)
                        JctFlag = RecurringCostItem(CostItemStr)
                        CostItemStr = .TextMatrix(6, Col)
                        If GetTableUsageFromText(CostItemStr) = tableUsageEnum.tableUsageNone Then
                            .ComboList = CostPerListJunction(JctFlag, 0, False)
                        Else
                            .ComboList = CostPerListJunction(JctFlag, 0, True)
                        End If
                        CostItemStr = .TextMatrix(Row, Col)
                        TypeIndex = UnitTypeForCost(CostItemStr)
                        If TypeIndex = -1 Then
                            .TextMatrix(9, Col) = "NA"
                        Else
                            CostItemStr = .TextMatrix(9, Col)
                            If Not IsUnitsInFamily(TypeIndex, CostItemStr) Then 'must set units to preferred index
                                .TextMatrix(9, Col) = ComponentData.ParameterData.PreferredUnits(TypeIndex)
                            End If
                        End If
                    ' Units can be edited only when row 8 maps to a unit type; otherwise the edit
                    ' is cancelled.
                    Case 9
                        CostItemStr = .TextMatrix(8, Col)
                        TypeIndex = UnitTypeForCost(CostItemStr)
                        If TypeIndex = -1 Then
                            eventArgs.Cancel = True
                            Exit Sub
                        Else
                            .ComboList = GetGridComboUnitString(TypeIndex, False)
                        End If
                    ' A list of size tables is offered only for size cost items; for any other
                    ' item the cell edits as plain text.
                    Case 12 'Scale table
                        CostItemStr = .TextMatrix(2, Col)
                        If SizeCostItem(CostItemStr) Then
                            CostItemStr = .TextMatrix(6, Col)
                            .ComboList = CostDB.ListTablesInCombo(scaletableEnum.scaletableSize, GetTableUsageFromText(CostItemStr))
                        End If
                    ' Only recurring items can pick a time table, and only tables with multiplier
                    ' usage are listed.
                    Case 13
                        CostItemStr = .TextMatrix(2, Col)
                        If RecurringCostItem(CostItemStr) Then
                            .ComboList = CostDB.ListTablesInCombo(scaletableEnum.scaletableTime, tableUsageEnum.tableUsageMultiplier)
                        Else
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                End Select
            End If
        End With
		Exit Sub
	End Sub
	
	
	''' <summary>
	''' Sets each data cell's Data to 1 if it is a combo cell and 0 if not. Row 0 and column 0 are
	''' skipped because they hold headers.
	''' </summary>
	Private Sub SetPipeMaterialComboBoxIndices()
		Dim Row As Integer
		Dim Col As Integer
		With GRD_MaterialCosts
			For Col = 1 To .Cols - 1
				For Row = 1 To .Rows - 1
					If IsPipeMaterialCellCombo(Row, Col) Then
						.Cell(CellPropertySettings.flexcpData, Row, Col, Row, Col) = 1
					Else
						.Cell(CellPropertySettings.flexcpData, Row, Col, Row, Col) = 0
					End If
				Next Row
			Next Col
		End With
	End Sub
	
	
	''' <summary>
	''' Does the same marking for the additional-loss grid, using IsAddLossCellCombo.
	''' </summary>
	Private Sub SetAddLossComboBoxIndices()
		Dim Row As Integer
		Dim Col As Integer
		With GRD_AddLossCosts
			For Col = 1 To .Cols - 1
				For Row = 1 To .Rows - 1
					If IsAddLossCellCombo(Row, Col) Then
						.Cell(CellPropertySettings.flexcpData, Row, Col, Row, Col) = 1
					Else
						.Cell(CellPropertySettings.flexcpData, Row, Col, Row, Col) = 0
					End If
				Next Row
			Next Col
		End With
	End Sub
	
	''' <summary>
	''' Returns True for rows 2, 8, 9 and 10, and for row 13 when the row 2 item is recurring. A
	''' cell showing "NA" is never a combo, and rows 11, 12 and any others return False. For
	''' example, row 13 under a non-recurring item gives False.
	''' </summary>
	Private Function IsPipeMaterialCellCombo(ByRef Row As Integer, ByRef Col As Integer) As Boolean
		IsPipeMaterialCellCombo = False
		If GRD_MaterialCosts.TextMatrix(Row, Col) = "NA" Then Exit Function
		Select Case Row
			Case 2 'cost per
				IsPipeMaterialCellCombo = True
			Case 8 'area units
				IsPipeMaterialCellCombo = True
			Case 9 'density
				IsPipeMaterialCellCombo = True
			Case 10 'density units
				IsPipeMaterialCellCombo = True
			Case 13 'scale table
				Dim CostItemStr As String = GRD_MaterialCosts.TextMatrix(2, Col)
				If RecurringCostItem(CostItemStr) Then IsPipeMaterialCellCombo = True
			Case 11 'absolute roughness
			Case 12 'relative roughness
		End Select
	End Function
	
End Class
