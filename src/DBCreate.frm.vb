Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraSpreadsheet
Imports EGIS.ShapeFileLib
Imports MatLibArrow11.OptimizationFunctions
Imports System.Text
Imports C1.Win.C1Report
Imports MatLibArrow11
Imports Unit_Functions
Imports DevExpress.XtraSpreadsheet.Model

Partial Friend Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

#Region "Varibles"

	''' <summary>
	''' Set to False whenever a change in the fitting grid is committed.
	''' </summary>
	Private CostDBSaved As Boolean
	Private CostDBLoaded As Boolean

	Private TempMaterials() As PipeMaterial
	Private TempCustomJct() As CustomJct

	Private CostDB As CostMgr

	Private AddLossGridChanged As Boolean

	Friend WithEvents TVW_Junctions As System.Windows.Forms.TreeView
	Friend WithEvents TVW_Summary As System.Windows.Forms.TreeView

#End Region

#Region "General Form Subroutines"

	''' <summary>
	''' Builds the summary tree in three passes over all cost groups: pipes, then junctions, then
	''' fittings. Each pass adds its top-level node only if it finds a group of its kind.
	''' </summary>
	Private Sub FillSummaryTree()

		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim i As Integer
		Dim CostGroup1NodeKey As String, CostGroup2NodeKey As String, CostGroup3NodeKey As String, CostItemTxt As String
		Dim CostGroup1Node As System.Windows.Forms.TreeNode, CostGroup2Node As System.Windows.Forms.TreeNode
		Dim CostGroup3Node As System.Windows.Forms.TreeNode, CostGroup4Node As System.Windows.Forms.TreeNode, CostItemNode As System.Windows.Forms.TreeNode
		'UPGRADE_WARNING: Variable index was upgraded to numeric expression which has different behavior or may require a Option Base statement. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="1EFB8C81-5DA4-4BE4-96BE-BA8DDAC0AE07"'
		Dim CAG As CostGroup
		Dim CI As CostItem
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim SourceType As Integer
		Dim sKey As String
		Dim pumpcfg As String

		Dim junctionType As Integer

		Dim costDBRef As CostMgr

		Dim nrCostgroups As Integer
		Dim costGroupTypeText As String

		Dim jctTypeText As String

		' The tree is cleared before the loaded check, so an unloaded database leaves it empty.
		TVW_Summary.Nodes.Clear()

		If Not CostDBLoaded Then Exit Sub

		' Only the first cost item is checked. When it is a K-Base cost, FillKBaseSummary builds
		' the whole tree and none of the pipe, junction or fitting passes below run.
		If CostDB.NumberOfCostItems > 0 Then
			'if our database has first item with KBase cost, then we must have a K-Base db
			If CostDB.CostItem(1).IsKBaseCost Then
				FillKBaseSummary()
				Exit Sub
			End If
		End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Turn Pipe Icon Form Source Value To Integer
        'CURRENT ICON VALUES:

        'MDBSrc    = 101 '  Color DBError Icon(Red X)
        'MDM1      = 1   '   PipeIconFrom()
        'KBase     = 2   '   PipeIconFrom2()
        'OIM1      = 3   '   PipeIconWhat1

        'UPGRADE_WARNING: Couldn't resolve default property of object TVW_Summary.ImageList. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        TVW_Summary.Visible = False
        ' The tree stays hidden while it is filled and is shown again at the end, so the node adds
        ' do not repaint one by one.
        TVW_Summary.ImageList = CostDBIcons

        ' One flag makes sure the top-level "Pipe Costs" node is added once, and only when at
        ' least one pipe group exists. The same flag is reset and reused for the junction and
        ' fitting passes.
        Dim PipeGroupAdded As Boolean = False
        costDBRef = CostDB
        nrCostgroups = costDBRef.NumberOfCostGroups

        For i = 1 To nrCostgroups

            CAG = costDBRef.CostGroup(i)

            'do pipe items
            If CAG.RefersToType = optCostRefersToTypeEnum.optCostRefersToPipe Then

                'add "parent" node for pipe costs
                If (PipeGroupAdded = False) Then
                    PipeGroupAdded = True
                    CostGroup1Node = TVW_Summary.Nodes.Add("PipeCosts", "Pipe Costs", 11, 11)
                    ' Source type is read once from TempMaterials(1) and reused for every pipe
                    ' material in this pass, so all material, size and type nodes share one icon
                    ' set. TempMaterials must have an element at index 1 whenever a pipe cost
                    ' group exists.
                    SourceType = GetMatDBSourceType(TempMaterials(1).MSTSourceDBIndex)
                End If

                'add node for material name
                CostItemTxt = GetFieldFromReference(1, CAG.RefersToName, sepTypeEnum.SepTypeComma)
                ' Keys nest by prefix so the same size or type under different materials stays
                ' separate. For example, material Steel, size 2 and type STD give "mSteel",
                ' "mSteel-s2" and "mSteel-s2-tSTD".
                CostGroup1NodeKey = "m" & CostItemTxt

                ' Several cost groups can share a material, size or type, so each level is added
                ' only when its key is not yet in the tree. Cost items of all such groups end up
                ' under the same type node.
                If (FindTreeNodeByNameKey(TVW_Summary, CostGroup1NodeKey) Is Nothing) Then
                    Select Case SourceType
                        Case optMatDBTypeEnum.optMatDBTypeDefault
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup2Node = AddNodeToTreeView(TVW_Summary, "PipeCosts", CostGroup1NodeKey, CostItemTxt, 1, Nothing)
                        Case optMatDBTypeEnum.optMatDBTypeSTP
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup2Node = AddNodeToTreeView(TVW_Summary, "PipeCosts", CostGroup1NodeKey, CostItemTxt, 3, Nothing)
                        Case Else
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup2Node = AddNodeToTreeView(TVW_Summary, "PipeCosts", CostGroup1NodeKey, CostItemTxt, 2, Nothing)
                    End Select
                End If

                'add node for size
                CostItemTxt = GetFieldFromReference(2, CAG.RefersToName, sepTypeEnum.SepTypeComma)
                CostGroup2NodeKey = CostGroup1NodeKey & "-s" & CostItemTxt
                If (FindTreeNodeByNameKey(TVW_Summary, CostGroup2NodeKey) Is Nothing) Then
                    Select Case SourceType
                        Case optMatDBTypeEnum.optMatDBTypeDefault
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup3Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 4, Nothing)
                        Case optMatDBTypeEnum.optMatDBTypeSTP
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup3Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 6, Nothing)
                        Case Else
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup3Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 5, Nothing)
                    End Select
                End If

                'add node for type
                CostItemTxt = GetFieldFromReference(3, CAG.RefersToName, sepTypeEnum.SepTypeComma)
                sKey = CostGroup2NodeKey & "-t" & CostItemTxt
                If (FindTreeNodeByNameKey(TVW_Summary, sKey) Is Nothing) Then
                    Select Case SourceType
                        Case optMatDBTypeEnum.optMatDBTypeDefault
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup1Node = AddNodeToTreeView(TVW_Summary, CostGroup2NodeKey, sKey, CostItemTxt, 7, Nothing)
                        Case optMatDBTypeEnum.optMatDBTypeSTP
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup1Node = AddNodeToTreeView(TVW_Summary, CostGroup2NodeKey, sKey, CostItemTxt, 9, Nothing)
                        Case Else
                            'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            CostGroup1Node = AddNodeToTreeView(TVW_Summary, CostGroup2NodeKey, sKey, CostItemTxt, 8, Nothing)
                    End Select
                End If



                'add cost data nodes
                For j As Integer = 1 To CAG.NumberOfCostItems
                    CI = CAG(j)

                    If EmptyString(CI.Name) Then
                        CostItemTxt = GetObjectiveCostTypeNameFromID(CI.CostID, False) & "= "
                    Else
                        CostItemTxt = GetObjectiveCostTypeNameFromID(CI.CostID, False) & " (" & CI.Name.Trim() & ")= "
                    End If

                    ' For pipes, capital and salvage costs are per one dependent unit. Every other
                    ' cost type is per two units and may add a time table.
                    Select Case GetObjectiveCostTypeFromID(CI.CostID)
                        Case optobjCostTypeEnum.optobjCostTypeCapital
                            CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per " & CI.DependentUnits
                        Case optobjCostTypeEnum.optobjCostTypeSalvage
                            CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per " & CI.DependentUnits
                        Case Else
                            CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per " & CI.DependentUnits & " per " & CI.Dependent2Units

                            If (Not EmptyString(CI.TimeScaleTable)) Then
                                CostItemTxt = CostItemTxt & " (Time table: " & CI.TimeScaleTable & ")"
                            End If
                    End Select

                    CI = Nothing

                    'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    CostItemNode = AddNodeToTreeView(TVW_Summary, sKey, sKey & "-c" & ToSTR(j), CostItemTxt, 10, Nothing)

                Next j

            End If

            CAG = Nothing

        Next i

		costDBRef = Nothing

		'do junctions
		PipeGroupAdded = False
		costDBRef = CostDB
		nrCostgroups = costDBRef.NumberOfCostGroups
		For i = 1 To nrCostgroups

			CAG = costDBRef.CostGroup(i)

			If CAG.RefersToType = optCostRefersToTypeEnum.optCostRefersToJct Then

                'add "parent" node for junctin costs
                If (PipeGroupAdded = False) Then
                    PipeGroupAdded = True
                    CostGroup1Node = TVW_Summary.Nodes.Add("JctCosts", "Junction Costs", 12, 12)
                End If

				'junction type

				costGroupTypeText = JunctionTypeText(CAG.JctType)

				' Junction type nodes are keyed "j" plus the type text, and names add "-n", so the
				' same name under two types stays distinct.
				CostGroup1NodeKey = "j" & costGroupTypeText

				If (FindTreeNodeByNameKey(TVW_Summary, CostGroup1NodeKey) Is Nothing) Then
					'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					CostGroup3Node = AddNodeToTreeView(TVW_Summary, "JctCosts", CostGroup1NodeKey, costGroupTypeText, 18, Nothing)
				End If

				' Groups with JctType 17 get an extra level. The second field of RefersToName is
				' split into a name and a config, and when the config is non-empty the cost items
				' go under a config node instead of the name node.
				If CAG.JctType = 17 Then
					'resource junctions are grouped by config

					CostItemTxt = GetFieldFromReference(2, CAG.RefersToName, sepTypeEnum.SepTypeComma)
					Junction_Mod.SplitPumpConfigRefersTo(CostItemTxt, pumpcfg)

					CostGroup2NodeKey = CostGroup1NodeKey & "-n" & CostItemTxt
					If (FindTreeNodeByNameKey(TVW_Summary, CostGroup2NodeKey) Is Nothing) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						CostGroup2Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 15, Nothing)
					End If

					' CostGroup3NodeKey is the parent of this group's cost item nodes. It stays
					' the name key when there is no config.
					CostGroup3NodeKey = CostGroup2NodeKey
					If Not String.IsNullOrEmpty(pumpcfg) Then
						CostGroup3NodeKey = CostGroup2NodeKey & "-cfg" & pumpcfg
						If (FindTreeNodeByNameKey(TVW_Summary, CostGroup3NodeKey) Is Nothing) Then
							'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
							CostGroup4Node = AddNodeToTreeView(TVW_Summary, CostGroup2NodeKey, CostGroup3NodeKey, pumpcfg, 21, Nothing)
						End If
					End If

				Else

					'add node for junction name
					CostItemTxt = GetFieldFromReference(2, CAG.RefersToName, sepTypeEnum.SepTypeComma)

					CostGroup2NodeKey = CostGroup1NodeKey & "-n" & CostItemTxt

					If (FindTreeNodeByNameKey(TVW_Summary, CostGroup2NodeKey) Is Nothing) Then
						'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
						CostGroup2Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 15, Nothing)
					End If

					CostGroup3NodeKey = CostGroup2NodeKey

				End If

				'add cost data nodes
				For j As Integer = 1 To CAG.NumberOfCostItems
					CI = CAG(j)

					If EmptyString(CI.Name) Then
						CostItemTxt = GetObjectiveCostTypeNameFromID(CI.CostID, False) & "= "
					Else
						CostItemTxt = GetObjectiveCostTypeNameFromID(CI.CostID, False) & " (" & CI.Name.Trim() & ")= "
					End If

					' Only capital, maintenance and salvage costs get a value appended. Any other
					' cost type leaves the line as just the name and "= ".
					Select Case GetObjectiveCostTypeFromID(CI.CostID)

						'capital costs
						'fixed costs
						'salvage costs
						Case optobjCostTypeEnum.optobjCostTypeCapital,
							optobjCostTypeEnum.optobjCostTypeMaintenance,
							optobjCostTypeEnum.optobjCostTypeSalvage

							' With a cost table, CostValue is shown as a multiplier on that table.
							' Otherwise it is shown per item or per dependent unit, and a
							' multiplier table is named only when one is set.
							If CI.TableUsage = tableUsageEnum.tableUsageCost Then
								CostItemTxt = CostItemTxt & "Multiplier: " & ToSTR(CI.CostValue)
								CostItemTxt = CostItemTxt & " (Cost table: " & CI.SizeScaleTable & ")"

							Else
								If GetCostPerFromID(CI.CostID) = costperEnum.costperItem Then
									CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per item"
								Else
									CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per " & CI.DependentUnits
								End If
								If CI.TableUsage = tableUsageEnum.tableUsageMultiplier And Not EmptyString(CI.SizeScaleTable) Then
									CostItemTxt = CostItemTxt & " (Multiplier table: " & CI.SizeScaleTable & ")"
								End If
							End If

							If (Not EmptyString(CI.TimeScaleTable)) Then
								CostItemTxt = CostItemTxt & " (Time table: " & CI.TimeScaleTable & ")"
							End If

					End Select
					CI = Nothing

					'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					CostItemNode = AddNodeToTreeView(TVW_Summary, CostGroup3NodeKey, CostGroup3NodeKey & "-c" & ToSTR(j), CostItemTxt, 10, Nothing)

				Next j

			End If

			CAG = Nothing

		Next i

		costDBRef = Nothing

		'do add loss items
		PipeGroupAdded = False
		costDBRef = CostDB
		nrCostgroups = costDBRef.NumberOfCostGroups
		For i = 1 To nrCostgroups

			CAG = costDBRef.CostGroup(i)

			If CAG.RefersToType = optCostRefersToTypeEnum.optCostRefersToAddLoss Then

                'add "parent" node for add loss costs
                If (PipeGroupAdded = False) Then
                    PipeGroupAdded = True
                    CostGroup1Node = TVW_Summary.Nodes.Add("AddLossCosts", "Fittings/Losses Costs", 13, 13)
                End If

                'types of fittings
                junctionType = ComponentData.AddLossMgr.GetAddLossIndex(CInteger(CAG.RefersToName, False))

                ' A fitting index of zero or less skips the group entirely, although the
                ' "Fittings/Losses Costs" parent has already been added.
                If (junctionType > 0) Then

                    jctTypeText = ComponentData.AddLossMgr.GetAddLossCatText(ComponentData.AddLossMgr.AddLossItem(junctionType).Category, 0)

                    CostGroup1NodeKey = "alt" & jctTypeText

                    If (FindTreeNodeByNameKey(TVW_Summary, CostGroup1NodeKey) Is Nothing) Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CostGroup3Node = AddNodeToTreeView(TVW_Summary, "AddLossCosts", CostGroup1NodeKey, jctTypeText, 19, Nothing)
                    End If

                    'add node for fittings/loss name
                    CostItemTxt = ComponentData.AddLossMgr.AddLossItem(junctionType).GetDisplayName(2, True)

                    ' The name key nests under the category key, so equal display names in
                    ' different categories stay separate.
                    CostGroup2NodeKey = CostGroup1NodeKey & "-n" & CostItemTxt

                    If (FindTreeNodeByNameKey(TVW_Summary, CostGroup2NodeKey) Is Nothing) Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CostGroup2Node = AddNodeToTreeView(TVW_Summary, CostGroup1NodeKey, CostGroup2NodeKey, CostItemTxt, 16, Nothing)
                    End If

                    'add cost data nodes
                    For j As Integer = 1 To CAG.NumberOfCostItems
                        CI = CAG(j)

                        CostItemTxt = GetObjectiveCostTypeNameFromID(CI.CostID, False)

                        ' Each fitting cost line carries its own material name, size and type,
                        ' since the fitting nodes above it are not split by pipe material.
                        CostItemTxt = CostItemTxt & " (" & CI.MaterialName & ", " & CI.MaterialSize & ", " & CI.MaterialType & ") ="

                        Select Case GetObjectiveCostTypeFromID(CI.CostID)

                            'capital costs
                            'fixed costs
                            'salvage costs
                            Case optobjCostTypeEnum.optobjCostTypeCapital,
                                optobjCostTypeEnum.optobjCostTypeMaintenance,
                                optobjCostTypeEnum.optobjCostTypeSalvage

                                If CI.TableUsage = tableUsageEnum.tableUsageCost Then
                                    CostItemTxt = CostItemTxt & "Multiplier: " & ToSTR(CI.CostValue)
                                    CostItemTxt = CostItemTxt & " (Cost table: " & CI.SizeScaleTable & ")"

                                Else

                                    If GetCostPerFromID(CI.CostID) = costperEnum.costperItem Then
                                        CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per item"
                                    Else
                                        CostItemTxt = CostItemTxt & ToSTR(CI.CostValue) & " per " & CI.DependentUnits
                                    End If
                                    If CI.TableUsage = tableUsageEnum.tableUsageMultiplier And Not EmptyString(CI.SizeScaleTable) Then
                                        CostItemTxt = CostItemTxt & " (Multiplier table: " & CI.SizeScaleTable & ")"
                                    End If
                                End If

                                If (Not EmptyString(CI.TimeScaleTable)) Then
                                    CostItemTxt = CostItemTxt & " (Time table: " & CI.TimeScaleTable & ")"
                                End If
                        End Select
                        CI = Nothing

                        'UPGRADE_WARNING: Couldn't resolve default property of object CostDBIcons. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        CostItemNode = AddNodeToTreeView(TVW_Summary, CostGroup2NodeKey, CostGroup2NodeKey & "-c" & ToSTR(j), CostItemTxt, 10, Nothing)

                    Next j

                End If

            End If

            CAG = Nothing

        Next i

        costDBRef = Nothing

        TVW_Summary.Visible = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        CostGroup1Node = Nothing

	End Sub

	''' <summary>
	''' Fills the global multiplier grid from CostDB, so CostDB has to be set before this runs.
	''' </summary>
	Private Sub LoadGlobalMultiplierTable()

		' In EXE_Mode a failing cell is skipped and the remaining multipliers still load.
		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim row, col As Integer
		Dim globalmult As globalmultEnum
		Dim grd As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

		grd = GRD_GlobalMultipliers

		' Row 1 holds pipe multipliers, row 2 junction and row 3 fitting. Columns start at 1 and
		' advance once per enum member, so each range must be contiguous and in column order; a
		' four-member range fills columns 1 to 4.
		row = 1
		col = 0
		For globalmult = globalmultEnum.globalmultPipeMaterial To globalmultEnum.globalmultPipeFrictionFact
			col = col + 1
			grd.set_TextMatrix(row, col, CostDB.GetGlobalMultiplierValue(globalmult, 1))
		Next globalmult

		row = 2
		col = 0
		For globalmult = globalmultEnum.globalmultJctMaterial To globalmultEnum.globalmultJctMaintenance
			col = col + 1
			grd.set_TextMatrix(row, col, CostDB.GetGlobalMultiplierValue(globalmult, 1))
		Next globalmult

		row = 3
		col = 0
		For globalmult = globalmultEnum.globalmultAddLossMaterial To globalmultEnum.globalmultAddLossMaintenance
			col = col + 1
			grd.set_TextMatrix(row, col, CostDB.GetGlobalMultiplierValue(globalmult, 1))
		Next globalmult

		grd = Nothing

	End Sub

	''' <summary>
	''' Flattens the summary tree into LST_Summary and copies its lines to the clipboard as one text
	''' block.
	''' </summary>
	Private Sub BTN_Copy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Copy.Click

		'copies list box contents to clipboard

		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim i As Integer
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim CopyString As String

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Call TransferTreeViewToListBox(TVW_Summary, LST_Summary, 4, False)

		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.ListCount. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If LST_Summary.RENVEVIAList.Count = 0 Then Exit Sub

		'add first row so that we don't have extra CR
		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.List. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		CopyString = LST_Summary.RENVEVIAList.Item(0).Name

		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.ListCount. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		For i = 1 To LST_Summary.RENVEVIAList.Count - 1
			'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.List. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			CopyString = CopyString & vbCrLf & LST_Summary.RENVEVIAList.Item(i).Name
		Next i

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(CopyString)

        System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	'UPGRADE_WARNING: Event BTN_File.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub BTN_File_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_File.Click

		Dim FilterText As String = "Text (*.txt)|*.txt|Data (*.dat)|*.dat"
        Dim fileName As String = "*.txt"
        Dim selectResult As DialogResult = DisplaySaveFileDialog("Save Cost Library Summary As", FilterText, ".txt", fileName, Me, Nothing, True)
		' Cancelling the dialog leaves any existing file untouched.
		If selectResult = DialogResult.Cancel Then Exit Sub
		' A nonzero Err.Number after the dialog is reported with its CMDialogErrorCheck text,
		' indented six spaces, and nothing is written.
		If Err.Number Then

            Dim aSb As New System.Text.StringBuilder
            aSb.AppendLine("The following error occurred while saving to file:")
            aSb.AppendLine()
            aSb.Append(Chr(32), 6)
            aSb.Append(CMDialogErrorCheck(Err.Number))

            ShowMessage(aSb.ToString, MessageBoxButtons.OK, MessageBoxIcon.Error, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
			Exit Sub
		End If

		Dim fid As Integer
		Dim i As Integer

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        Call TransferTreeViewToListBox(TVW_Summary, LST_Summary, 4, False)

		' OPEN THE FILE
		fid = FreeFile()
		' The path comes from FORMMDI.CMDialogSave.FileName, not from fileName, so the save dialog
		' call above has to leave the chosen path there. OpenMode.Output replaces any existing
		' file, and PrintLine ends every line, including the last, with a line break, unlike the
		' clipboard text.
		FileOpen(fid, FORMMDI.CMDialogSave.FileName, OpenMode.Output)

		' WRITE DATA
		'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.ListCount. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		For i = 0 To LST_Summary.RENVEVIAList.Count - 1
			'UPGRADE_WARNING: Couldn't resolve default property of object LST_Summary.List. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			PrintLine(fid, LST_Summary.RENVEVIAList.Item(i).Name)
		Next i

		' CLOSE THE FILE
		FileClose(fid)

        System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	'UPGRADE_WARNING: Event BTN_Help.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		Call HelpSource.HelpLinks(HelpSource.HelpEnum.Cost_Database_Window).OpenHelpFile()
	End Sub

	'UPGRADE_WARNING: Event BTN_JctEngData.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub BTN_JctEngData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_JctEngData.Click
		'edit selected junction

		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim sTmp As String
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim TmpIndex As Integer
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim TmpJctType As Integer
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim JctIndex As Integer
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim jctErrorsList() As Integer
		ReDim jctErrorsList(MaxJctIndex)

		' In EXE_Mode a failing step is skipped, so the later cleanup calls still run.
		If EXE_Mode Then
			On Error Resume Next
		End If

		With TVW_Junctions
			'get junction type
			If .SelectedNode Is Nothing Then
				Exit Sub
			End If
			sTmp = CStr(.SelectedNode.Tag)
		End With

		'if not junction node, exit
		'junctions are last
		'nodes are "<type>-<index>"
		If sTmp.Substring(0, 1) = "T" Then Exit Sub

		'determine junction type

		TmpIndex = CInteger(RightX(sTmp, 1), False)
		' TmpIndex, parsed from the node's Tag, must be a valid index into TempCustomJct.
		TmpJctType = TempCustomJct(TmpIndex).JctType

		'warning: have to mimic creating custom jct name
		' since jct library stores jct objects as string-value
		Call DestroyJctObject(0, False, JctIndex, True)

		Call CreateJctObject(vbNullString, 0, TmpJctType, False, JctIndex)

		' WorkspaceJctIndex points at the same slot 0 that the review junction occupies.
		FORMWorkspace.WorkspaceJctIndex = 0

		'UPGRADE_WARNING: Could not resolve the default property of object TempCustomJct().SetUpCustomData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		TempCustomJct(TmpIndex).SetUpCustomData(JctIndex, vbNullString)

        ' Custom data is set up before the internals and custom name are copied into slot 0, and
        ' stays loaded until the spec form call returns.
        GlobalDeclarations.JctObj(0).SetInternalToCustomJct(TempCustomJct(TmpIndex))
        GlobalDeclarations.JctObj(0).CustomName = TempCustomJct(TmpIndex).CustomName

		Call ShowJctSpecForm(1, False, specwinUsageEnum.specwinUsageCustomJctReview, 0)

		'UPGRADE_WARNING: Could not resolve the default property of object TempCustomJct().UnloadCustomData. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		TempCustomJct(TmpIndex).UnloadCustomData()
		' After the review the custom data is unloaded and slot 0 is destroyed again, leaving no
		' review junction behind.
		Call DestroyJctObject(0, False, JctIndex, True)

        System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	'UPGRADE_WARNING: Event GRD_AddLossCosts.ComboCloseUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub GRD_AddLossCosts_ComboCloseUp(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_AddLossCosts.ComboCloseUp

		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim TmpText As String
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim ListIndex As Integer
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim ObjCostType As optobjCostTypeEnum
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim CostPer As costperEnum
		'UPGRADE_WARNING: Dimension statement moved to the top of its container. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		Dim LastText As String

		With GRD_AddLossCosts
			' Closing the combo without picking a different value exits here, so the database is
			' not marked unsaved and no dependent cells are touched.
			If .EditText = .get_TextMatrix(eventArgs.Row, eventArgs.Col) Then Exit Sub
			LastText = .EditText
			' The edit text is written into the cell before the checks below, because they read
			' the chosen value back with get_TextMatrix rather than from EditText.
			.set_TextMatrix(eventArgs.Row, eventArgs.Col, .EditText)
			Select Case eventArgs.Row

				' When the cost type changes, a cost-per setting that is invalid for it is reset.
				' Capital and salvage fall back to per item with units "NA", maintenance to per
				' time with PreferredUnits(35). Row 13 is always "NA" for capital and salvage.
				Case 2
					ObjCostType = GetObjectiveCostTypeFromName(.get_TextMatrix(2, eventArgs.Col), True)
					CostPer = GetCostPerFromText(.get_TextMatrix(8, eventArgs.Col))

					Select Case ObjCostType
						Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeSalvage

                            If Not IsValidObjCost(objtypesEnum.objtypeAddLoss, CostPer, ObjCostType, 0) Then
                                .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperItem))
                                .set_TextMatrix(9, eventArgs.Col, "NA")
                                ' Rows 12 and 13 are only moved from "NA" to "(None)", so a table
                                ' the user already picked is kept.
                                If .get_TextMatrix(12, eventArgs.Col) = "NA" Then .set_TextMatrix(12, eventArgs.Col, "(None)")
                            End If

                            .set_TextMatrix(13, eventArgs.Col, "NA")

                        Case optobjCostTypeEnum.optobjCostTypeMaintenance

                            If Not IsValidObjCost(objtypesEnum.objtypeAddLoss, CostPer, ObjCostType, 0) Then
                                .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperTime))
                                .set_TextMatrix(9, eventArgs.Col, ComponentData.ParameterData.PreferredUnits(35))
                                If .get_TextMatrix(13, eventArgs.Col) = "NA" Then .set_TextMatrix(13, eventArgs.Col, "(None)")
                            End If
                    End Select


				' Row 6 holds the table usage. Each choice decides which of rows 7, 8, 9, 11 and
				' 12 apply, with "NA" marking the cells that do not.
				Case 6
					ObjCostType = GetObjectiveCostTypeFromName(.get_TextMatrix(2, eventArgs.Col), True)
					CostPer = GetCostPerFromText(.get_TextMatrix(8, eventArgs.Col))
					Select Case ObjCostType
						Case optobjCostTypeEnum.optobjCostTypeCapital, optobjCostTypeEnum.optobjCostTypeSalvage
							TmpText = .get_TextMatrix(6, eventArgs.Col)
                            Select Case GetTableUsageFromText(TmpText)
                                Case tableUsageEnum.tableUsageNone
                                    .set_TextMatrix(11, eventArgs.Col, "NA")
                                    If .get_TextMatrix(7, eventArgs.Col) = "NA" Then .set_TextMatrix(7, eventArgs.Col, "")
                                    .set_TextMatrix(12, eventArgs.Col, "NA")

                                    If Not IsValidObjCost(objtypesEnum.objtypeAddLoss, CostPer, ObjCostType, 0) Then
                                        .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperItem))
                                        .set_TextMatrix(9, eventArgs.Col, "NA")
                                    End If

                                ' A multiplier table forces per item for capital and salvage, or
                                ' per time for maintenance. Row 7 is cleared only when it held
                                ' "NA", so an entered value is kept.
                                Case tableUsageEnum.tableUsageMultiplier
                                    .set_TextMatrix(11, eventArgs.Col, "NA")
                                    If .get_TextMatrix(7, eventArgs.Col) = "NA" Then .set_TextMatrix(7, eventArgs.Col, "")
                                    .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperItem))
                                    .set_TextMatrix(9, eventArgs.Col, "NA")
                                    If .get_TextMatrix(12, eventArgs.Col) = "NA" Then .set_TextMatrix(12, eventArgs.Col, "(None)")

                                ' With a cost table, row 11 starts at "1" if it was "NA", and rows
                                ' 7 to 9 no longer apply.
                                Case tableUsageEnum.tableUsageCost
                                    If .get_TextMatrix(11, eventArgs.Col) = "NA" Then .set_TextMatrix(11, eventArgs.Col, "1")
                                    If .get_TextMatrix(12, eventArgs.Col) = "NA" Then .set_TextMatrix(12, eventArgs.Col, "(None)")
                                    .set_TextMatrix(7, eventArgs.Col, "NA")
                                    .set_TextMatrix(8, eventArgs.Col, "NA")
                                    .set_TextMatrix(9, eventArgs.Col, "NA")

                            End Select

                        Case optobjCostTypeEnum.optobjCostTypeMaintenance
                            TmpText = .get_TextMatrix(6, eventArgs.Col)
                            Select Case GetTableUsageFromText(TmpText)
                                Case tableUsageEnum.tableUsageNone
                                    .set_TextMatrix(11, eventArgs.Col, "NA")
                                    If .get_TextMatrix(7, eventArgs.Col) = "NA" Then .set_TextMatrix(7, eventArgs.Col, "")
                                    .set_TextMatrix(12, eventArgs.Col, "NA")
                                    If Not IsValidObjCost(objtypesEnum.objtypeAddLoss, CostPer, ObjCostType, 0) Then
                                        .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperTime))
                                        .set_TextMatrix(9, eventArgs.Col, ComponentData.ParameterData.PreferredUnits(35))
                                    End If

                                Case tableUsageEnum.tableUsageMultiplier
                                    .set_TextMatrix(11, eventArgs.Col, "NA")
                                    If .get_TextMatrix(7, eventArgs.Col) = "NA" Then .set_TextMatrix(7, eventArgs.Col, "")
                                    .set_TextMatrix(8, eventArgs.Col, GetCostPerText(costperEnum.costperTime))
                                    If Not IsValidObjCost(objtypesEnum.objtypeAddLoss, CostPer, ObjCostType, 0) Then
                                        .set_TextMatrix(9, eventArgs.Col, ComponentData.ParameterData.PreferredUnits(35))
                                    End If
                                    If .get_TextMatrix(12, eventArgs.Col) = "NA" Then .set_TextMatrix(12, eventArgs.Col, "(None)")

                                Case tableUsageEnum.tableUsageCost
                                    If .get_TextMatrix(11, eventArgs.Col) = "NA" Then .set_TextMatrix(11, eventArgs.Col, "1")
                                    If .get_TextMatrix(12, eventArgs.Col) = "NA" Then .set_TextMatrix(12, eventArgs.Col, "(None)")
                                    .set_TextMatrix(7, eventArgs.Col, "NA")
                                    .set_TextMatrix(8, eventArgs.Col, "NA")
                                    .set_TextMatrix(9, eventArgs.Col, "NA")
                            End Select

                    End Select

				' UnitTypeForCost returns -1 when the cost-per choice has no unit family, and then
				' row 9 becomes "NA". Otherwise units outside the family are replaced with that
				' family's preferred units, and units already in it are kept.
				Case 8

					ListIndex = UnitTypeForCost(.get_TextMatrix(eventArgs.Row, eventArgs.Col))
					If ListIndex = -1 Then
						.set_TextMatrix(9, eventArgs.Col, "NA")
                    ElseIf Not IsUnitsInFamily(ListIndex, .get_TextMatrix(9, eventArgs.Col)) Then
                        .set_TextMatrix(9, eventArgs.Col, ComponentData.ParameterData.PreferredUnits(ListIndex))
                    End If


			End Select
		End With

		'need to save db
		CostDBSaved = False
		' Any committed change, in any row, marks the database unsaved and the fitting grid
		' changed.
		AddLossGridChanged = True

		' Colors and combo indices are refreshed after the dependent cells are rewritten, so they
		' reflect the final values of this column.
		Call SetGridCellColors(GRD_AddLossCosts, eventArgs.Col)

		Call SetAddLossComboBoxIndices()

	End Sub


#End Region

End Class
