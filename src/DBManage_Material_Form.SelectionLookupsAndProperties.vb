Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

#Region "Support Methods"
	
	''' <summary>
	''' The first character of the selected node's tag gives the node kind: "t" type, "s" size, "m"
	''' material. Any other kind, or a kind without a size, yields 0. The selected node and its tag
	''' must be set, or Substring fails.
	''' </summary>
	Private Function GetSizeIndex() As Integer
		Dim LocalSizeIndex As Integer
		Dim TypeIndex As Integer ' type index for extracting proper tag substring
		Dim SizePosition As Integer ' position of size substring within tag
		Dim FieldLength As Integer ' returned by GetFieldPosition (=0 in this application)
		Dim NameString As String
		Dim PropString As String
		Dim TagString As String
		
		TypeIndex = 1
		SizePosition = 1
		TagString = CStr(TVW_Materials.SelectedNode.Tag)
		Select Case TagString.Substring(0,1)
			Case "t" ' return the size property of the type contained in the corresponding node tag
				' On a type tag the size field is field 2, so its position is looked up first. A
				' size tag holds its own index in field 1.
				SizePosition = GetFieldPosition(TagString, TypeIndex, 2, FieldLength, 1)
				Call GetStringData(TagString, SizePosition, TypeIndex, NameString, FieldLength, True)
				' The index is parsed from what RightX(…, 1) returns of the field.
				PropString = CommonStrings.RightX(NameString, 1)
				LocalSizeIndex = CInteger(PropString, False)
				
			Case "s" ' return the size property contained in the corresponding node tag
				Call GetStringData(TagString, SizePosition, TypeIndex, NameString, FieldLength, True)
				PropString = CommonStrings.RightX(NameString, 1)
				LocalSizeIndex = CInteger(PropString, False)
				
			Case "m" ' return zero
				LocalSizeIndex = 0
		End Select
		
		GetSizeIndex = LocalSizeIndex
	End Function
	
	''' <summary>
	''' Only type nodes carry a type index. Size and material nodes yield 0.
	''' </summary>
	Private Function GetTypeIndex() As Integer
		Dim LocalTypeIndex As Integer
		Dim TypeIndex As Integer ' type index for extracting proper tag substring
		Dim SizePosition As Integer ' position of size substring within tag
		Dim FieldLength As Integer ' field length (=0 in this application)
		Dim TagString As String
		Dim NameString As String
		Dim PropString As String
		
		
		TypeIndex = 1
		SizePosition = 1
		TagString = CStr(TVW_Materials.SelectedNode.Tag)
		Select Case TagString.Substring(0,1)
			Case "t" ' return the type property contained in the corresponding node tag
				Call GetStringData(TagString, SizePosition, TypeIndex, NameString, FieldLength, True)
				PropString = CommonStrings.RightX(NameString, 1)
				LocalTypeIndex = CInteger(PropString, False)
				
			Case "s" ' return zero
				LocalTypeIndex = 0
				
			Case "m" ' return zero
				LocalTypeIndex = 0
		End Select
		
		GetTypeIndex = LocalTypeIndex
	End Function
	
	''' <summary>
	''' An item must be selected in the friction list, or SelectedItems(0) fails.
	''' </summary>
	Private Function GetFrictionIndex() As Integer
		
		Dim NameString As String ' data string returned by GetStringData
		Dim PropSource As String ' complete unparsed property ByRef parameter
		Dim PTypeIndex As Integer ' always 1
		Dim SepTypeIndex As Integer ' always 1
		Dim FieldLen As Integer ' field length (=0 in this application)
		
		' Get the name string.
		PTypeIndex = 1
		SepTypeIndex = 1
		PropSource = CStr(LVW_FrictionDataSets.SelectedItems(0).Tag)
		
		Call GetStringData(PropSource, PTypeIndex, SepTypeIndex, NameString, FieldLen, True)
		GetFrictionIndex = CInteger(CommonStrings.RightX(NameString, 1), False)
		
	End Function
	
	''' <summary>
	''' All four indices are read before the node kind is checked. So a friction data set must be
	''' selected even for a material node, where the size and type indices are 0 and unused.
	''' </summary>
	Private Function GetFrictionSourceType() As Integer
		Dim MaterialIndex As Integer
		Dim SizeIndex As Integer
		Dim LocalTypeIndex As Integer
		Dim FrictionIndex As Integer
		Dim DatabaseIndex As Integer
		
		MaterialIndex = CInt(GetMaterialIndex())
		SizeIndex = GetSizeIndex()
		LocalTypeIndex = GetTypeIndex()
		FrictionIndex = GetFrictionIndex()
		
		Select Case TVW_Materials.SelectedNode.Tag.Substring(0,1)
			Case "t" ' return the friction data source property of the type contained in the corresponding node tag
				DatabaseIndex = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(LocalTypeIndex).FrictionSourceDBIndex(FrictionIndex)
				
			Case "s" ' return the friction data source property of the size contained in the corresponding node tag
				DatabaseIndex = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).FrictionSourceDBIndex(FrictionIndex)
				
			Case "m" ' return the friction data source property of the material contained in the corresponding node tag
				DatabaseIndex = PipeMaterialList(MaterialIndex).FrictionSourceDBIndex(FrictionIndex)
		End Select
		GetFrictionSourceType = DatabaseObj(DatabaseIndex).DBSourceType

	End Function
	
	''' <summary>
	''' Same as GetFrictionSourceType, but it needs a selected insulation data set instead.
	''' </summary>
	Private Function GetInsulationSourceType() As Integer
		Dim MaterialIndex As Integer
		Dim SizeIndex As Integer
		Dim LocalTypeIndex As Integer
		Dim InsulationIndex As Integer
		Dim DatabaseIndex As Integer
		
		MaterialIndex = CInt(GetMaterialIndex())
		SizeIndex = GetSizeIndex()
		LocalTypeIndex = GetTypeIndex()
		InsulationIndex = GetInsulationIndex()
		
		Select Case TVW_Materials.SelectedNode.Tag.Substring(0,1)
			Case "t" ' return the insulation data source property of the type contained in the corresponding node tag
				
				DatabaseIndex = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).PipeType(LocalTypeIndex).InsulationSourceDBIndex(InsulationIndex)
				
			Case "s" ' return the insulation data source property of the size contained in the corresponding node tag
				DatabaseIndex = PipeMaterialList(MaterialIndex).PipeSize(SizeIndex).InsulationSourceDBIndex(InsulationIndex)
				
			Case "m" ' return the insulation data source property of the material contained in the corresponding node tag
				DatabaseIndex = PipeMaterialList(MaterialIndex).InsulationSourceDBIndex(InsulationIndex)
		End Select
		GetInsulationSourceType = DatabaseObj(DatabaseIndex).DBSourceType
		
	End Function
	
	''' <summary>
	''' Selects the tree node reached by matching names level by level under the root. It stops
	''' without changing the selection at the first level with no match, but the friction list is
	''' already cleared by then.
	''' </summary>
	Private Sub SelectMST(ByRef MatName As String, Optional ByRef SizeName As String = "", Optional ByRef LocalTypeName As String = "")
		Dim setNode As System.Windows.Forms.TreeNode
		Dim arrMatNode As TreeNode
		Dim arrSizeNode As TreeNode
		Dim arrTypeNode As TreeNode
		Dim L As Integer
		Dim M As Integer
		Dim N As Integer
		Dim ParentText As String

		LVW_FrictionDataSets.Items.Clear()
		
		'*****Select the correct node with a matching MatName*********************************
		
		setNode = TVW_Materials.Nodes(0)
		arrMatNode = setNode
		L = 0
		' ParentText is read only once, from the first child. All children share one parent, so
		' this is enough. A node with no children fails here on Nodes(0).
		If arrMatNode.Nodes(L).Parent Is Nothing Then ParentText = "" Else ParentText = arrMatNode.Nodes(L).Parent.Text
		Do Until arrMatNode.Nodes(L).Text = MatName And ParentText = "Pipe Materials"
			L = L + 1
			If L > arrMatNode.Nodes.Count - 1 Then Exit Sub
		Loop
		
		
		'*****Select the correct node with a matching SizeName********************************
		
		If String.IsNullOrEmpty(SizeName) Then
			setNode.TreeView.SelectedNode = arrMatNode.Nodes(L)
			setNode.Expand
			Exit Sub
		End If
		arrSizeNode = arrMatNode.Nodes(L)
		M = 0
		If arrSizeNode.Nodes(M).Parent Is Nothing Then ParentText = "" Else ParentText = arrSizeNode.Nodes(M).Parent.Text
		Do Until arrSizeNode.Nodes(M).Text = SizeName And ParentText = MatName
			M = M + 1
			If M > arrSizeNode.Nodes.Count - 1 Then Exit Sub
		Loop
		arrSizeNode = Nothing
		
		
		'*****Select the correct node with a matching LocalTypeName***************************
		
		If String.IsNullOrEmpty(LocalTypeName) Then
			arrMatNode = setNode.Nodes(L)
			arrMatNode.TreeView.SelectedNode = arrMatNode.Nodes(M)
			arrMatNode.Expand
			Exit Sub
		End If
		
		arrTypeNode = setNode.Nodes(L).Nodes(M)
		N = 0
		If arrTypeNode.Nodes(N).Parent Is Nothing Then ParentText = "" Else ParentText = arrTypeNode.Nodes(N).Parent.Text
		Do Until arrTypeNode.Nodes(N).Text = LocalTypeName And ParentText = SizeName
			N = N + 1
			If N > arrTypeNode.Nodes.Count - 1 Then Exit Sub
		Loop
		
		' The full path is selected, and then the whole tree is expanded.
		TVW_Materials.SelectedNode = TVW_Materials.Nodes(0).Nodes(L).Nodes(M).Nodes(N)
		Call CommonControls.ExpandTreeView(True, TVW_Materials)
		
		Me.Refresh()
		arrTypeNode = Nothing
		arrMatNode = Nothing
	End Sub
	
	''' <summary>
	''' Tries the base name, then "New Friction Data Set 1", "… 2" and so on, until LocalMST reports
	''' no duplicate. LocalMST is late bound, so it must expose IsDuplicateFrictionName.
	''' </summary>
	Private Function GetNewFrictionName(ByRef LocalMST As Object) As Object
		Dim LocalFrictionName As String
		Const BaseName As String = "New Friction Data Set"
		Dim Index As Integer
		
		LocalFrictionName = BaseName
		Index = 0
		Do Until LocalMST.IsDuplicateFrictionName(LocalFrictionName) = False
			Index = Index + 1
			LocalFrictionName = BaseName & " " & ToSTR(Index)
		Loop
		
		GetNewFrictionName = LocalFrictionName
	End Function
	
	''' <summary>
	''' Whether a property is polynomial is taken from a new PipeMaterial, not from the selected
	''' material. The list is therefore the same for every material.
	''' </summary>
	Private Sub LoadPhysicalPropertyTypes()
		Dim Index As Integer
		Dim LocalMST As New PipeMaterial
		
		With CMB_GraphPropertyTypes
			.BindStart()
			For Index = 0 To 4
				If LocalMST.PhysicalPropertyIsPolynomial(Index) Then .RENVEVIAListAdd(GetPipeMaterialPropertyText(Index, False), Index)
			Next 
			.BindEnd()
			If .RENVEVIAList.Count > 0 Then .RENVEVIAListSetSelectedItem(1,True)
		End With
		
		LocalMST = Nothing
	End Sub
	Private Sub ShowPhysicalProperties()
		Dim I As Integer
		Dim J As Integer
		Dim LoadPrpFlag As Boolean
		Dim MaterialIndex As Integer
		MaterialIndex = GetMaterialIndex()
		With GRD_PhysicalProperties
			
			' The grid is cut back to one row. The first used property writes its header into row
			' 0, and later ones append, so no blank row is left at the top.
			.Rows = 1
			.Cols = 2
			.FixedRows = 0
			LoadPrpFlag = True
			
			' load grid by columns and rows
			For I = 0 To 4
				If PipeMaterialList(MaterialIndex).PhysicalPropertyIsUsed(I) Then
					If LoadPrpFlag Then
						.TextMatrix(0,0) = "Parameter"
						.TextMatrix(0,1) = ToUpperAFT(GetPipeMaterialPropertyText(I, True))
						LoadPrpFlag = False
					Else
						.AddItem("Parameter" & vbTab & ToUpperAFT(GetPipeMaterialPropertyText(I, True)))
					End If
					' Colours the row just added, which holds the header or units line.
					Call SetGridCellColor(GRD_PhysicalProperties,SystemColors.ButtonFace,.Rows - 1,.Cols - 1)
					
					If PipeMaterialList(MaterialIndex).PhysicalPropertyIsPolynomial(I) = False Then ' constant
						If PipeMaterialList(MaterialIndex).PhysicalPropertyUnitFamily(I) < 0 Then ' no units
							' A unitless constant of 0 or less counts as having no data.
							If PipeMaterialList(MaterialIndex).CurveFitConstant(I,0) <= 0 Then ' blank
								.AddItem("Data" & vbTab & "None")
							Else
								' Coefficients are labelled by letter from character 97, "a". For
								' example, three curve-fit constants give rows a, b and c.
								.AddItem(Convert.ToChar(97) & vbTab & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(I,0)))
							End If
						Else ' with units
							If UnitsExist(PipeMaterialList(MaterialIndex).PropertyUnits(I)) = False Then
								.AddItem("Data" & vbTab & "None")
							Else
								.AddItem("Units" & vbTab & PipeMaterialList(MaterialIndex).PropertyUnits(I))
								Call SetGridCellColor(GRD_PhysicalProperties,SystemColors.ButtonFace,.Rows - 1,.Cols - 1)
								.AddItem(Convert.ToChar(97) & vbTab & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(I,0)))
							End If
						End If
						
					Else ' If MST.PhysicalPropertyIsPolynomial(I) = False Then
						
						If PipeMaterialList(MaterialIndex).CurveFitType(I) = 1 Then
							
							' Missing units count as no data only when the property has a unit
							' family (0 or more). Unitless properties are shown without a units
							' row.
							If PipeMaterialList(MaterialIndex).NumCurveFitConsts(I) = 0 Or (UnitsExist(PipeMaterialList(MaterialIndex).PropertyUnits(I)) = False And PipeMaterialList(MaterialIndex).PhysicalPropertyUnitFamily(I) >= 0) Then
								.AddItem("Data" & vbTab & "None")
							Else
								.AddItem("Units" & vbTab & PipeMaterialList(MaterialIndex).PropertyUnits(I))
								Call SetGridCellColor(GRD_PhysicalProperties,SystemColors.ButtonFace,.Rows - 1,.Cols - 1)
								For J = 0 To PipeMaterialList(MaterialIndex).NumCurveFitConsts(I) - 1
									.AddItem(Convert.ToChar(97 + J) & vbTab & ToSTR(PipeMaterialList(MaterialIndex).CurveFitConstant(I,J)))
								Next J
							End If
							
						ElseIf PipeMaterialList(MaterialIndex).CurveFitType(I) = 2 Then
							If UnitsExist(PipeMaterialList(MaterialIndex).PropertyUnits(I)) = False And PipeMaterialList(MaterialIndex).PhysicalPropertyUnitFamily(I) >= 0 Then
								.AddItem("Data" & vbTab & "None")
							Else
								.AddItem("Interpolated Data" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
							End If
						End If
					End If
				End If
			Next 
			' Widths are read after SizeGridGeneric, so the grid width matches the sized columns
			' plus a 5-pixel margin. The button sits 10 below the grid, and the graph frame sits
			' 10 to its right.
			Call SizeGridGeneric(GRD_PhysicalProperties, 10, 0, False, False)
			.Height = 310
			BTN_SpecifyPhysicalProperties.Top = .Top + .Height + 10
			.Width = .ColWidth(0) + .ColWidth(1) + 5
			.ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
			.ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
			FRM_Graph.Left = .Left + .Width + 10
		End With
		
		
	End Sub
	Private Function GetNewInsulationName(ByRef LocalMST As Object) As Object
		Dim LocalInsulationName As String
		Const BaseName As String = "New Insulation Data Set"
		Dim Index As Integer
		
		LocalInsulationName = BaseName
		Index = 0
		
		GetNewInsulationName = LocalInsulationName
	End Function
	
	
	''' <summary>
	''' An item must be selected in the insulation list, or SelectedItems(0) fails.
	''' </summary>
	Private Function GetInsulationIndex() As Integer
		Dim LocalInsulationIndex As Integer
		Dim NameString As String ' data string returned by GetStringData
		Dim PropSource As String ' complete unparsed property ByRef parameter
		Dim PTypeIndex As Integer ' always 1
		Dim SepTypeIndex As Integer ' always 1
		Dim FieldLen As Integer ' field length (=0 in this application)
		
		' Get the name string.
		PTypeIndex = 1
		SepTypeIndex = 1
		PropSource = CStr(LVW_InsulationDataSets.SelectedItems(0).Tag)
		
		Call GetStringData(PropSource, PTypeIndex, SepTypeIndex, NameString, FieldLen, True)
		LocalInsulationIndex = CInteger(CommonStrings.RightX(NameString, 1), False)
		GetInsulationIndex = LocalInsulationIndex
	End Function
	
#End Region
End Class
