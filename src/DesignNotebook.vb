' Collects the custom libraries a model uses into a per-category store and writes them, with their
' counts, under a "[DESIGN NOTEBOOK DATA]" section of a model file. The notebook's own
' attachments, changelog and approvals are written as one JSON line and merged back on load.
' GatherAllUsedLibrariesInModel rebuilds NotebookLibraries and NotebookLibraryCountDict from the
' global pipe, junction and component arrays, and WriteLibrariesToModelFile calls it before
' writing. On load, ReadHeadingData restores the flag and counts. WriteAndConnectCostDBs then
' rescans the project file, writes each embedded cost library to disk and registers any database
' not already present.
Imports System.IO

<Serializable>
Public Class DesignNotebook


	''' <summary>
	''' Gates whether WriteLibrariesToModelFile writes library data after its flag line;
	''' ReadHeadingData restores it from the "DesignNotebookLibrariesSaved" key.
	''' </summary>
	Public WriteDesignNotebookLibrariesToModelFile As Boolean
	''' <summary>
	''' Every category loop runs from PipeMaterials to DatabaseTypeLast, and the integer values are
	''' the outer keys of NotebookLibraries and NotebookLibraryCountDict. A member added after
	''' EnergyCosts is skipped unless DatabaseTypeLast is moved to it.
	''' </summary>
	Public Enum DatabaseType
		PipeMaterials
		Junctions
		Fluids
		Fittings
		Insulations
		Solids
		PipeJctCosts
		EnergyCosts
		DatabaseTypeLast = EnergyCosts
	End Enum


	''' <summary>
	''' Written on its own "Version=" line and inside the JSON; ReadFromFileJSON replaces it with
	''' the saved object's value.
	''' </summary>
	Private mvarNotebookVersion As Integer = 1
	Public Property NotebookVersion() As Integer
		Get
			Return mvarNotebookVersion
		End Get
		Set(ByVal value As Integer)
			mvarNotebookVersion = value
		End Set
	End Property

	Private mvarNotebookAttachments As List(Of String)
	Public Property NotebookAttachments() As List(Of String) 'attachment file names
		Get
			Return mvarNotebookAttachments
		End Get
		Set(ByVal value As List(Of String))
			mvarNotebookAttachments = value
		End Set
	End Property

	''' <summary>
	''' ReadFromFileJSON merges saved entries by key, so a saved entry replaces an existing one with
	''' the same integer key.
	''' </summary>
	Private mvarNotebookChangelog As Dictionary(Of Integer, Tuple(Of String, String))
	Public Property NotebookChangelog() As Dictionary(Of Integer, Tuple(Of String, String)) 'date, item
		Get
			Return mvarNotebookChangelog
		End Get
		Set(ByVal value As Dictionary(Of Integer, Tuple(Of String, String)))
			mvarNotebookChangelog = value
		End Set
	End Property

	Private mvarNotebookApprovals As Dictionary(Of Integer, Tuple(Of String, String, String))
	Public Property NotebookApprovals() As Dictionary(Of Integer, Tuple(Of String, String, String)) 'date, user initials, item approved
		Get
			Return mvarNotebookApprovals
		End Get
		Set(ByVal value As Dictionary(Of Integer, Tuple(Of String, String, String)))
			mvarNotebookApprovals = value
		End Set
	End Property

	''' <summary>
	''' Outer key is a DatabaseType value. The middle key is the junction type for Junctions and 0
	''' for every other category GatherAllUsedLibrariesInModel fills. The inner key is the library
	''' name, mapping to the lines written for it; for the two cost categories that list holds one
	''' string, the DatabaseObj index.
	''' </summary>
	Private mvarNotebookLibraries As Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of String, List(Of String))))
	Public Property NotebookLibraries() As Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of String, List(Of String))))
		Get
			Return mvarNotebookLibraries
		End Get
		Set(ByVal value As Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of String, List(Of String)))))
			mvarNotebookLibraries = value
		End Set
	End Property

	''' <summary>
	''' For PipeMaterials this counts the non-empty component lines, not the materials; for the
	''' other categories it counts distinct library names. The values feed both the "Num..." heading
	''' lines and each section's "Number =" line.
	''' </summary>
	Private NotebookLibraryCountDict As Dictionary(Of Integer, Integer) 'database type, count

	''' <summary>
	''' Gives every category an empty group dictionary and a zero count, so later lookups by any
	''' category key find an entry.
	''' </summary>
	Public Sub New()
		NotebookAttachments = New List(Of String)
		NotebookChangelog = New Dictionary(Of Integer, Tuple(Of String, String))
		NotebookApprovals = New Dictionary(Of Integer, Tuple(Of String, String, String))
		NotebookLibraries = New Dictionary(Of Integer, Dictionary(Of Integer, Dictionary(Of String, List(Of String))))
		NotebookLibraryCountDict = New Dictionary(Of Integer, Integer)

		' The loop variable is the enum itself; its values become the integer keys.
		For iDBType = DatabaseType.PipeMaterials To DatabaseType.DatabaseTypeLast
			NotebookLibraries.Add(iDBType, New Dictionary(Of Integer, Dictionary(Of String, List(Of String))))
			NotebookLibraryCountDict.Add(key:=iDBType, value:=0)
		Next

		WriteDesignNotebookLibrariesToModelFile = False
	End Sub

	''' <summary>
	''' Only the version field is set here; the collections and the count dictionary are left
	''' unassigned.
	''' </summary>
	Public Sub New(ByVal StreamReader As System.IO.StreamReader, ByRef ErrLocation As String)
		'This is called when opening a model file
		'Determine what data is present in the file and initialize any variables or objects needed
		'ReadFromFileJSON will add the data to the existing objects
		mvarNotebookVersion = 1
	End Sub

	''' <summary>
	''' The whole object is serialized onto the single "Notebook=" line, which is the key
	''' ReadFromFileJSON looks up. The version therefore appears both on its own line and inside the
	''' JSON.
	''' </summary>
	Public Sub WriteToFileJSON(ByVal StreamWriter As StreamWriter)

		StreamWriter.WriteLine()
		StreamWriter.WriteLine("[DESIGN NOTEBOOK DATA]")
		StreamWriter.WriteLine("Version=" & mvarNotebookVersion)
		StreamWriter.WriteLine("Notebook=" & ParametricDataDotNetStandard.Generic.FileIO.WriteObjectAsJsonToString(Me, False))

	End Sub

	''' <summary>
	''' Reads the notebook line that WriteToFileJSON wrote, from the [DESIGN NOTEBOOK DATA] section
	''' loaded from an opened model file, and adds its entries to this notebook. ErrLocation is
	''' cleared first, as the parametric manager's reader does.
	''' </summary>
	Public Sub ReadFromFileJSON(ByRef ErrLocation As String)
		Dim lineNumber As Integer = 0, valueData As String = ""
		ErrLocation = ""
		GetInputLine("Notebook", lineNumber, valueData, ErrLocation)
		' A line number of 0 means the "Notebook" key was not found, and the notebook is left
		' unchanged.
		If lineNumber = 0 Then Return
		Dim Saved As DesignNotebook = ParametricDataDotNetStandard.Generic.FileIO.ReadObjectFromJsonString(Of DesignNotebook)(valueData)
		mvarNotebookVersion = Saved.NotebookVersion
		' Attachments are appended, not merged, so a name already present is kept twice.
		NotebookAttachments.AddRange(Saved.NotebookAttachments)
		For Each Entry In Saved.NotebookChangelog
			' Assigning through the indexer adds or overwrites. Existing {1:a} merged with saved
			' {1:b, 2:c} gives {1:b, 2:c}.
			NotebookChangelog(Entry.Key) = Entry.Value
		Next
		For Each Entry In Saved.NotebookApprovals
			NotebookApprovals(Entry.Key) = Entry.Value
		Next
		For Each Entry In Saved.NotebookLibraries
			' Each saved category replaces the whole existing category dictionary, not just its
			' libraries.
			NotebookLibraries(Entry.Key) = Entry.Value
		Next
	End Sub

	''' <summary>
	''' Always regathers first, so the counts and lines match the current model. The flag line is
	''' written even when the flag is False; only the data after it is skipped.
	''' </summary>
	Public Sub WriteLibrariesToModelFile(ByVal StreamWriter As StreamWriter)
		'get all the libraries that are used in the model and save to file
		'Write libraries for each data type to model file
		'Pipe Materials Libraries
		'Custom Pipe/Fitting Libraries
		'User-Defined Fluid Libraries
		'Custom Fitting/Loss Libraries
		'Custom Insulation Libraries
		'User-Defined Solid Libraries
		'Pipe/Junction Cost Libraries
		'Energy Cost Libraries
		GatherAllUsedLibrariesInModel()

		StreamWriter.WriteLine()
		StreamWriter.WriteLine("[DESIGN NOTEBOOK DATA]")
		' The value follows "= " with a space; ReadHeadingData reads it back by key name.
		StreamWriter.WriteLine("DesignNotebookLibrariesSaved= " & CBooleanWrite(WriteDesignNotebookLibrariesToModelFile))
		If Not WriteDesignNotebookLibrariesToModelFile Then Return

		For iDBType = DatabaseType.PipeMaterials To DatabaseType.DatabaseTypeLast
			Dim numLibs = Me.NotebookLibraryCountDict(CInt(iDBType))
			Dim headerText As String = Me.GetHeaderTextForDBType(CType(iDBType, DatabaseType))
			' Spaces, slashes and hyphens are stripped from the display text. "Custom
			' Fittings/Losses" becomes "NumCustomFittingsLosses" and "User-Defined Fluids" becomes
			' "NumUserDefinedFluids", the exact keys ReadHeadingData reads.
			StreamWriter.WriteLine("Num" & headerText.Replace(" ", "").Replace("/", "").Replace("-", "") & "= " & numLibs)
		Next

		StreamWriter.WriteLine()

		For iDBType = DatabaseType.PipeMaterials To DatabaseType.DatabaseTypeLast
			' Categories that gathering refills always get a key 0 group, so they are written even
			' when empty, with "Number = 0". Solids is never filled here and Junctions gets no
			' group without custom junctions, so either can be skipped.
			If Me.NotebookLibraries(CInt(iDBType)).Keys.Count = 0 Then Continue For

			Dim lineToWrite As String
			Dim headerText As String

			' Non-junction categories get one file header and the category total. Junctions
			' instead get a header and count per junction-type group inside the loop below.
			If CInt(iDBType) <> DatabaseType.Junctions Then

				headerText = Me.GetHeaderTextForDBType(CType(iDBType, DatabaseType), True)
				StreamWriter.WriteLine(headerText)
				StreamWriter.WriteLine("Number = " & Me.NotebookLibraryCountDict(CInt(iDBType)))

			End If

			For Each groupKVP In Me.NotebookLibraries(CInt(iDBType))

				'each component is the list of attributes for that component in a string
				If CInt(iDBType) = DatabaseType.Junctions Then
					' The group key is a junction type; initializing a JunctionCommon with it
					' supplies the type-specific header text.
					Dim jctCommon As New JunctionCommon
					jctCommon.InitializeJctType(groupKVP.Key)
					headerText = Me.GetHeaderTextForDBType(CType(iDBType, DatabaseType), True, jctCommon)
					StreamWriter.WriteLine(headerText)
					StreamWriter.WriteLine("Number = " & groupKVP.Value.Count)
				End If

				For Each libraryKVP In groupKVP.Value
					For Each lineToWrite In libraryKVP.Value
						' For cost categories the single list entry is the DatabaseObj index
						' stored as text by the gathering step. Instead of that entry, a "[DN COST
						' LIBRARY - name]" or "[DN ENERGY COST LIBRARY - name]" header is written,
						' followed by a copy of the database file. WriteAndConnectCostDBs parses
						' these headers back.
						If CInt(iDBType) = DatabaseType.PipeJctCosts Or CInt(iDBType) = DatabaseType.EnergyCosts Then
							StreamWriter.WriteLine()
							StreamWriter.WriteLine("[DN " & If(CInt(iDBType) = DatabaseType.EnergyCosts, "ENERGY ", "") & "COST LIBRARY - " & libraryKVP.Key & "]")
							GetAndWriteCostDBToModelFile(StreamWriter, CInt(libraryKVP.Value(0)), libraryKVP.Key)
						Else
							StreamWriter.WriteLine(lineToWrite)
						End If
					Next
				Next

			Next

			' A blank line separates each written category.
			StreamWriter.WriteLine()

		Next

	End Sub

	''' <summary>
	''' Copies the cost database file into the model file and tags each of its section headers with
	''' the library name. WriteAndConnectCostDBs strips that tag again when it recreates the file.
	''' </summary>
	Private Sub GetAndWriteCostDBToModelFile(ByVal StreamWriter As StreamWriter, ByVal CostDBIndex As Integer, ByVal CostDBName As String)
		'read the file and write to model file
		'skip blank lines at end of file

		Dim filePath As String = ComponentData.DatabaseObj(CostDBIndex).FileName
		Dim linesToWrite As New List(Of String)
		Dim line As String = ""
		' The file path comes from the DatabaseObj entry at the index stored in NotebookLibraries.
		Dim SR As New StreamReader(filePath)
		While Not SR.EndOfStream
			line = SR.ReadLine
			If line.Contains("[") Then
				' Anything after the first "]" on a header line is dropped. "[COST DATA]" with
				' name "Steel" becomes "[COST DATA - Steel]".
				Dim substrings = line.Split("]"c)
				Dim firstSubstring = substrings(0)
				firstSubstring = firstSubstring & " - " & CostDBName & "]"
				line = firstSubstring
			End If
			linesToWrite.Add(line)
		End While
		SR.Close()

		Dim lastIndex = linesToWrite.Count - 1
		' Walks back from the end and removes only the trailing empty lines; a file of only blank
		' lines writes nothing.
		For i = lastIndex To 0 Step -1
			If String.IsNullOrEmpty(linesToWrite(i)) Then
				linesToWrite.RemoveAt(i)
			Else
				Exit For
			End If
		Next

		For Each lineToWrite In linesToWrite
			StreamWriter.WriteLine(lineToWrite)
		Next
	End Sub

	''' <summary>
	''' Each category is cleared and its count reset before rescanning, so repeated calls don't
	''' accumulate. The global arrays are read from index 1. A library is skipped when its
	''' DatabaseObj entry is Nothing or has DBSourceType 1; pipe materials also skip DBSourceType 7.
	''' Solids are not touched here.
	''' </summary>
	Public Sub GatherAllUsedLibrariesInModel()
		'Pipe material for each pipe
		'Junction custom library for each pipe and junction
		'Fluid custom library for each pipe
		Dim iDBIndex As Integer
		Dim customDataIndex As Integer
		Dim libName As String
		Dim componentLine As String
		Dim jctCustomLibName As String
		Dim jctGroupName As Integer

		'pipe material
		Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeMaterials)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials)).Clear()
		' All pipe materials share the single group key 0.
		Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		For m = 1 To ComponentData.PipeMaterialList.Length - 1

			iDBIndex = ComponentData.PipeMaterialList(m).MSTSourceDBIndex
			If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 7 OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For

			For p = 1 To GlobalDeclarations.MaxPipeIndex
				' The ContainsKey check below means only the first pipe using a material adds it;
				' later pipes with the same material add nothing.
				If GlobalDeclarations.PipeObj(p).Material = ComponentData.PipeMaterialList(m).Name Then

					libName = ComponentData.PipeMaterialList(m).Name

					If Not Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials))(0).ContainsKey(libName) Then

						' The name is added before any line is built, so a material whose lines
						' are all empty still appears with an empty list.
						Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials))(0).Add(libName, New List(Of String))

						' The list holds the material line (level 0), then every size line (level
						' 1), then every type line grouped by size (level 2). A material with 2
						' sizes of 3 types each, all non-empty, adds 1+2+6 = 9 lines and 9 to the
						' count.
						componentLine = ComponentData.PipeMaterialList(m).BuildData(iDBIndex, 0)
						If Not String.IsNullOrEmpty(componentLine) Then
							Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials))(0)(libName).Add(componentLine)
							Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeMaterials)) += 1
						End If

						For s = 1 To ComponentData.PipeMaterialList(m).NumSizes
							With ComponentData.PipeMaterialList(m).PipeSize(s)
								componentLine = .BuildData(iDBIndex, 1)
								If Not String.IsNullOrEmpty(componentLine) Then
									Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials))(0)(libName).Add(componentLine)
									Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeMaterials)) += 1
								End If
							End With
						Next

						For s = 1 To ComponentData.PipeMaterialList(m).NumSizes
							With ComponentData.PipeMaterialList(m).PipeSize(s)
								For t = 1 To .NumTypes
									componentLine = .PipeType(t).BuildData(iDBIndex, 2)
									If Not String.IsNullOrEmpty(componentLine) Then
										Me.NotebookLibraries(CInt(DatabaseType.PipeMaterials))(0)(libName).Add(componentLine)
										Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeMaterials)) += 1
									End If
								Next
							End With
						Next
					End If
				End If
			Next
		Next

		'junctions
		Me.NotebookLibraryCountDict(CInt(DatabaseType.Junctions)) = 0
		' No key 0 group is added for junctions; a group is created per junction type as one is
		' met.
		Me.NotebookLibraries(CInt(DatabaseType.Junctions)).Clear()

		For j = 1 To GlobalDeclarations.MaxJctIndex
			' Skips junctions whose custom name is "NONE" in any case, or whose name has no custom
			' component (index 0).
			If GlobalDeclarations.JctObj(j).CustomName.ToUpper = "NONE" OrElse GetCustomCompIndex(GlobalDeclarations.JctObj(j).CustomName) = 0 Then Continue For

			jctCustomLibName = CStr(GetCustomJctData(j))
			libName = GlobalDeclarations.JctObj(j).CustomName
			jctGroupName = GlobalDeclarations.JctObj(j).JctType

			If jctCustomLibName = "" Then Continue For
			' Grouping by JctType lets WriteLibrariesToModelFile write one header per junction
			' type; the count rises once per distinct type and name pair.
			If Not Me.NotebookLibraries(CInt(DatabaseType.Junctions)).ContainsKey(jctGroupName) Then Me.NotebookLibraries(CInt(DatabaseType.Junctions)).Add(jctGroupName, New Dictionary(Of String, List(Of String)))
			If Not Me.NotebookLibraries(CInt(DatabaseType.Junctions))(jctGroupName).ContainsKey(libName) Then
				Me.NotebookLibraries(CInt(DatabaseType.Junctions))(jctGroupName).Add(libName, New List(Of String) From {jctCustomLibName})
				Me.NotebookLibraryCountDict(CInt(DatabaseType.Junctions)) += 1
			End If
		Next

		'fittings
		Me.NotebookLibraryCountDict(CInt(DatabaseType.Fittings)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.Fittings)).Clear()
		Me.NotebookLibraries(CInt(DatabaseType.Fittings)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		For pipeIndex As Integer = 1 To GlobalDeclarations.MaxPipeIndex
			Dim addLossCount As Integer = GlobalDeclarations.PipeObj(pipeIndex).AddLossObj.NumAddLosses
			For al As Integer = 1 To addLossCount

				' An index of 0 means the loss ID has no matching item; the same lookup is
				' repeated for each field read below.
				If ComponentData.AddLossMgr.GetAddLossIndex(GlobalDeclarations.PipeObj(pipeIndex).AddLossObj.LossID(al)) = 0 Then Continue For

				iDBIndex = ComponentData.AddLossMgr.AddLossItem(ComponentData.AddLossMgr.GetAddLossIndex(GlobalDeclarations.PipeObj(pipeIndex).AddLossObj.LossID(al))).DBSourceNum
				If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For
				componentLine = ComponentData.AddLossMgr.AddLossItem(ComponentData.AddLossMgr.GetAddLossIndex(GlobalDeclarations.PipeObj(pipeIndex).AddLossObj.LossID(al))).BuildData()
				libName = ComponentData.AddLossMgr.AddLossItem(ComponentData.AddLossMgr.GetAddLossIndex(GlobalDeclarations.PipeObj(pipeIndex).AddLossObj.LossID(al))).GetDisplayName(1, True)
				' Keyed by display name, so the first pipe to use a fitting supplies its line and
				' later uses are ignored.
				If Not Me.NotebookLibraries(CInt(DatabaseType.Fittings))(0).ContainsKey(libName) Then
					Me.NotebookLibraries(CInt(DatabaseType.Fittings))(0).Add(libName, New List(Of String) From {componentLine})
					Me.NotebookLibraryCountDict(CInt(DatabaseType.Fittings)) += 1
				End If
			Next
		Next

		'fluids
		Me.NotebookLibraryCountDict(CInt(DatabaseType.Fluids)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.Fluids)).Clear()
		Me.NotebookLibraries(CInt(DatabaseType.Fluids)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		For f = 1 To ComponentData.SystemData.ProjectFluid.Length - 1
			'See if the fluid is a user-defined fluid or not
			Dim foundMatch As Boolean = False
			Dim customFluidIndex As Integer
			' Linear search for the first custom fluid of type CustomFluid whose name equals the
			' project fluid's name; project fluids without such a match are skipped.
			For f1 As Integer = 1 To ComponentData.NumCustomFluids
				With ComponentData.CustomFluidObj(f1)
					If .FluidType = FluidCompType.CustomFluid AndAlso .FluidName = ComponentData.SystemData.ProjectFluid(f).FluidName Then
						foundMatch = True
						customFluidIndex = f1
						Exit For
					End If
				End With
			Next

			If Not foundMatch Then Continue For

			' Prepares the custom fluid's data before its DBSourceNum and line are read below.
			ComponentData.CustomFluidObj(customFluidIndex).SetUpCustomData(customDataIndex, True)
			iDBIndex = ComponentData.CustomFluidObj(customFluidIndex).DBSourceNum
			If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For
			componentLine = ComponentData.CustomFluidObj(customFluidIndex).BuildData(False, False)
			libName = ComponentData.SystemData.ProjectFluid(f).FluidName
			If Not Me.NotebookLibraries(CInt(DatabaseType.Fluids))(0).ContainsKey(libName) Then
				Me.NotebookLibraries(CInt(DatabaseType.Fluids))(0).Add(libName, New List(Of String) From {componentLine})
				Me.NotebookLibraryCountDict(CInt(DatabaseType.Fluids)) += 1
			End If
		Next

		'insulation
		Me.NotebookLibraryCountDict(CInt(DatabaseType.Insulations)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.Insulations)).Clear()
		Me.NotebookLibraries(CInt(DatabaseType.Insulations)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		' Custom insulations are read from index 1; Nothing entries are skipped.
		For i = 1 To ComponentData.NumCustomInsulations
			If ComponentData.CustomInsulationObj(i) Is Nothing Then Continue For
			iDBIndex = ComponentData.CustomInsulationObj(i).DBSourceNum

			If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For

			For p As Integer = 1 To GlobalDeclarations.MaxPipeIndex

				' The same test is repeated for HTResistance entries 3, 4 and 5. An insulation is
				' added when any pipe's entry has ConductivitySourceType 2 and a source name equal
				' to the insulation's name, and only once per name.
				If GlobalDeclarations.PipeObj(p).HTResistance(3).ConductivitySourceType = 2 Then
					If ComponentData.CustomInsulationObj(i).Name = GlobalDeclarations.PipeObj(p).HTResistance(3).ConductivitySourceName Then
						componentLine = ComponentData.CustomInsulationObj(i).BuildData()
						libName = ComponentData.CustomInsulationObj(i).Name
						If Not Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).ContainsKey(libName) Then
							Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).Add(libName, New List(Of String) From {componentLine})
							Me.NotebookLibraryCountDict(CInt(DatabaseType.Insulations)) += 1
						End If
					End If
				End If
				If GlobalDeclarations.PipeObj(p).HTResistance(4).ConductivitySourceType = 2 Then
					If ComponentData.CustomInsulationObj(i).Name = GlobalDeclarations.PipeObj(p).HTResistance(4).ConductivitySourceName Then
						componentLine = ComponentData.CustomInsulationObj(i).BuildData()
						libName = ComponentData.CustomInsulationObj(i).Name
						If Not Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).ContainsKey(libName) Then
							Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).Add(libName, New List(Of String) From {componentLine})
							Me.NotebookLibraryCountDict(CInt(DatabaseType.Insulations)) += 1
						End If
					End If
				End If
				If GlobalDeclarations.PipeObj(p).HTResistance(5).ConductivitySourceType = 2 Then
					If ComponentData.CustomInsulationObj(i).Name = GlobalDeclarations.PipeObj(p).HTResistance(5).ConductivitySourceName Then
						componentLine = ComponentData.CustomInsulationObj(i).BuildData()
						libName = ComponentData.CustomInsulationObj(i).Name
						If Not Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).ContainsKey(libName) Then
							Me.NotebookLibraries(CInt(DatabaseType.Insulations))(0).Add(libName, New List(Of String) From {componentLine})
							Me.NotebookLibraryCountDict(CInt(DatabaseType.Insulations)) += 1
						End If
					End If
				End If

			Next
		Next

		'cost libraries
		Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeJctCosts)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts)).Clear()
		' Pipes and junctions both fill this one group, so a cost database used by both is stored
		' once under its description.
		Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		'pipes
		For p = 1 To GlobalDeclarations.MaxPipeIndex
			For ic = 1 To GlobalDeclarations.PipeObj(p).NumCostDBsUsed
				iDBIndex = DBCustom_Mod.GetDBIndex(GlobalDeclarations.PipeObj(p).CostDBDesc(ic))
				If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For
				libName = GlobalDeclarations.PipeObj(p).CostDBDesc(ic)
				If Not Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts))(0).ContainsKey(libName) Then
					' The index is stored as text; WriteLibrariesToModelFile turns it back with
					' CInt to find the file to copy.
					Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts))(0).Add(libName, New List(Of String) From {CStr(iDBIndex)})
					Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeJctCosts)) += 1
				End If
			Next
		Next
		'junctions
		For j = 1 To GlobalDeclarations.MaxJctIndex
			For ic = 1 To GlobalDeclarations.JctObj(j).NumCostDBsUsed
				iDBIndex = DBCustom_Mod.GetDBIndex(GlobalDeclarations.JctObj(j).CostDBDesc(ic))
				If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For
				libName = GlobalDeclarations.JctObj(j).CostDBDesc(ic)
				If Not Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts))(0).ContainsKey(libName) Then
					Me.NotebookLibraries(CInt(DatabaseType.PipeJctCosts))(0).Add(libName, New List(Of String) From {CStr(iDBIndex)})
					Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeJctCosts)) += 1
				End If
			Next
		Next

		' Energy cost libraries are gathered only from junctions.
		Me.NotebookLibraryCountDict(CInt(DatabaseType.EnergyCosts)) = 0
		Me.NotebookLibraries(CInt(DatabaseType.EnergyCosts)).Clear()
		Me.NotebookLibraries(CInt(DatabaseType.EnergyCosts)).Add(key:=0, value:=New Dictionary(Of String, List(Of String)))

		For j = 1 To GlobalDeclarations.MaxJctIndex
			For ic = 1 To GlobalDeclarations.JctObj(j).NumEnergyCostDBsUsed
				iDBIndex = DBCustom_Mod.GetDBIndex(GlobalDeclarations.JctObj(j).EnergyCostDBDesc(ic))
				If ComponentData.DatabaseObj(iDBIndex) Is Nothing OrElse ComponentData.DatabaseObj(iDBIndex).DBSourceType = 1 Then Continue For
				libName = GlobalDeclarations.JctObj(j).EnergyCostDBDesc(ic)
				If Not Me.NotebookLibraries(CInt(DatabaseType.EnergyCosts))(0).ContainsKey(libName) Then
					Me.NotebookLibraries(CInt(DatabaseType.EnergyCosts))(0).Add(libName, New List(Of String) From {CStr(iDBIndex)})
					Me.NotebookLibraryCountDict(CInt(DatabaseType.EnergyCosts)) += 1
				End If
			Next
		Next
	End Sub


	''' <summary>
	''' Builds one text line for a junction's custom data. It starts with the custom name, the app
	''' version and the junction data version, joined by commas. Then come the raw data sets, then
	''' the custom junction's own type-only data.
	''' </summary>
	Private Function GetCustomJctData(ByVal JctIndex As Integer) As String

		'mimics DBCustomJunction_Mod.WriteCustomJunctions - without the column headers
		Dim strData As String = ""
		Dim rdfi As Integer

		strData = GlobalDeclarations.JctObj(JctIndex).CustomName & "," & GlobalDeclarations.AppVersion & "," & GlobalDeclarations.JctObj(JctIndex).JctDataVersion & ","
		Select Case CStr(GlobalDeclarations.JctObj(JctIndex).JctType)
			' Pumps write their config count, then for each config its raw data set, or "None"
			' when the file name is empty or not found.
			Case eJunction.Pump
				With GlobalDeclarations.JctObj(JctIndex).JPump
					strData = strData & ToSTR(.NumConfigs)
					For n = 1 To .NumConfigs
						With .PumpConfig(n)
							If Not EmptyString(.RawDataFileName) Then
								rdfi = ComponentData.RawDataManager.GetDataSetIndex(.RawDataFileName)
								If rdfi > 0 Then
									strData = strData & ComponentData.RawDataManager(rdfi).BuildDataSetData(True)
								Else
									strData = strData & "None"
								End If
							Else
								strData = strData & "None"
							End If
						End With
					Next
				End With
			Case Else
				rdfi = 0
				' For other types, a file name of "None" or empty leaves rdfi at 0. "1" followed
				' by the data set is written when the set is found, otherwise "0".
				If GlobalDeclarations.JctObj(JctIndex).RawDataFileName <> "None" AndAlso Not EmptyString(GlobalDeclarations.JctObj(JctIndex).RawDataFileName) Then
					rdfi = ComponentData.RawDataManager.GetDataSetIndex(GlobalDeclarations.JctObj(JctIndex).RawDataFileName)
				End If
				If rdfi > 0 Then
					strData = strData & ToSTR(1)
					strData = strData & ComponentData.RawDataManager(rdfi).BuildDataSetData(True)
				Else
					strData = strData & ToSTR(0)
				End If
		End Select
		'BuildJctTypeOnlyData will return the line for the junction type (coefficient table, single value, coefficient equation, etc.)
		strData = strData & ComponentData.CustomJctObj(GetCustomCompIndex(GlobalDeclarations.JctObj(JctIndex).CustomName)).BuildJctTypeOnlyData()

		GetCustomJctData = strData

	End Function

	''' <summary>
	''' Reads the flag first and returns when it is False or absent, so the counts are only read for
	''' files that saved libraries. A missing "Num..." key leaves that count unchanged. The key
	''' names are the ones WriteLibrariesToModelFile builds from the display headers.
	''' </summary>
	Public Sub ReadHeadingData(ByVal FileNum As Integer)
		'call this before reading any of the library data

		Dim lineNumber As Integer, valueData As String, moreDataOnLine As String
		Dim arrayIndex As Integer

		GetInputLine("DesignNotebookLibrariesSaved", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.WriteDesignNotebookLibrariesToModelFile = CBoolean(valueData)
		If Not Me.WriteDesignNotebookLibrariesToModelFile Then Return

		GetInputLine("NumPipeMaterialLibraries", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeMaterials)) = CInteger(valueData, False)

		GetInputLine("NumCustomJunctions", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.Junctions)) = CInteger(valueData, False)

		GetInputLine("NumUserDefinedFluids", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.Fluids)) = CInteger(valueData, False)

		GetInputLine("NumCustomFittingsLosses", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.Fittings)) = CInteger(valueData, False)

		GetInputLine("NumCustomInsulations", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.Insulations)) = CInteger(valueData, False)

		GetInputLine("NumUserDefinedSolids", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.Solids)) = CInteger(valueData, False)

		GetInputLine("NumPipeJunctionCostLibraries", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.PipeJctCosts)) = CInteger(valueData, False)

		GetInputLine("NumEnergyCostLibraries", lineNumber, valueData, moreDataOnLine)
		If lineNumber > 0 Then Me.NotebookLibraryCountDict(CInt(DatabaseType.EnergyCosts)) = CInteger(valueData, False)

		'initialize each custom junction library - setting jct type
		For j = 1 To ComponentData.CustomJctObj.Length - 1
			With ComponentData.CustomJctObj(j)
				valueData = ""
				.SetUpCustomData(arrayIndex, valueData)
			End With
		Next

	End Sub

	''' <summary>
	''' Works directly on the project file at ProjectPathName with a single reader. It looks for
	''' "[OBJECT COST DB FILES]" and then "[ENERGY COST DB FILES]", so the energy section is found
	''' only if it comes after the pipe/junction section. Output goes under a folder in the
	''' process's current directory, not the project's folder.
	''' </summary>
	Friend Sub WriteAndConnectCostDBs()

		'for pipe and junction cost DBs and energy cost DBs, write the .cst and .ecd file needed for the database
		'add the database to the library

		Dim costData As String = ""
		Dim jctCostData As String
		Dim OutputFileNum As StreamWriter
		Dim jctOrPipeCostData As System.Collections.Generic.List(Of String)
		Dim iLine As Integer
		Dim costDBName As String = ""
		Dim costPath As String = System.Environment.CurrentDirectory & "\" & GlobalDeclarations.ProjectName & " - Cost Libraries"
		Dim FileNum As New IO.StreamReader(GlobalDeclarations.ProjectPathName)

		For t = 0 To 1  'pipe and junction costs; energy cost
			' costData keeps the last line read, so the second pass resumes where the first
			' stopped and reads on to the energy header.
			While Not FileNum.EndOfStream AndAlso costData <> Me.GetHeaderTextForDBType(If(t = 0, DesignNotebook.DatabaseType.PipeJctCosts, DesignNotebook.DatabaseType.EnergyCosts), True)
				costData = FileNum.ReadLine
			End While

			' Reaching the end of the file without the header skips that pass.
			If FileNum.EndOfStream Then Continue For
			' The line after the header is "Number = N"; the text after "=" is the library count.
			jctCostData = FileNum.ReadLine.Trim.Split("="c)(1)
			If CInt(jctCostData) <= 0 Then Continue For
			'For each database - write the cost database to a library folder then add the files to the database library
			If Not My.Computer.FileSystem.DirectoryExists(costPath) Then My.Computer.FileSystem.CreateDirectory(costPath)
			Dim engDBFileName As String = ""
			Dim engDBDescription As String = ""
			For s = 1 To CInt(jctCostData)
				jctOrPipeCostData = New List(Of String)
				costData = FileNum.ReadLine
				' One blank line before a library header is tolerated, matching the blank line
				' written before each "[DN ..." header.
				If costData = "" Then costData = FileNum.ReadLine

				' For "[DN COST LIBRARY - Steel]" the "-" is at 17, so nameStart is 18 and "]" is
				' at 24. Substring(19, 5) gives "Steel".
				Dim nameStart As Integer = costData.IndexOf("-"c) + 1
				costDBName = costData.Substring(nameStart + 1, costData.LastIndexOf("]"c) - nameStart - 1)

				jctOrPipeCostData.Add(costDBName)

				'read to the line for the engineering database path
				costData = FileNum.ReadLine
				costData = FileNum.ReadLine()
				' Simplified, the loop runs while not at end of file, the line starts with none of
				' the four cost headers, and the line does not start with "[REFERENCE". The line
				' read when the end is reached is not copied.
				While Not (Not (Not FileNum.EndOfStream AndAlso Not costData.StartsWith("[DN ENERGY COST") AndAlso Not costData.StartsWith("[DN COST") AndAlso Not costData.StartsWith("[OBJECT COST") AndAlso Not costData.StartsWith("[ENERGY COST DB")) OrElse costData.StartsWith("[REFERENCE"))
					If costData.Contains("[") Then
						' Strips the " - name" tag added when writing: "[COST DATA - Steel]"
						' becomes "[COST DATA]".
						costData = costData.Split("-"c)(0).Trim & "]"
					End If
					jctOrPipeCostData.Add(costData)
					If costData.StartsWith("EngDataFileName") Then
						' These two values are declared outside the per-library loop, so a library
						' without these lines keeps the previous library's values.
						engDBFileName = costData.Split("="c)(1)
					ElseIf costData.StartsWith("EngDataDescription") Then
						engDBDescription = costData.Split("="c)(1)
					End If
					costData = FileNum.ReadLine
				End While

				' Trailing empty lines are removed, as when the file was copied into the model.
				For iLine = jctOrPipeCostData.Count - 1 To 0 Step -1
					If String.IsNullOrEmpty(jctOrPipeCostData(iLine)) Then
						jctOrPipeCostData.RemoveAt(iLine)
					Else
						Exit For
					End If
				Next
				Dim costFilePath As String = costPath & "\" & GlobalDeclarations.ProjectName & " - " & costDBName & If(t = 0, ".cst", ".ecd")
				' A library whose name would place the file outside the cost folder is neither
				' written nor registered.
				If Not IsPathInsideFolder(costFilePath, costPath) Then Continue For
				OutputFileNum = New StreamWriter(costFilePath)
				For Each jctCostLine In jctOrPipeCostData
					OutputFileNum.WriteLine(jctCostLine)
				Next
				OutputFileNum.Close()

				'Add the DB to the DBLibrary if it is not there yet
				Dim dbLibFound As Boolean = False
				For db As Integer = 1 To ComponentData.DatabaseObj.Length - 1
					' Descriptions are compared case-insensitively, so an existing database with
					' the same name in any case is not added again.
					If ComponentData.DatabaseObj(db).Description.ToUpper = costDBName.ToUpper Then
						dbLibFound = True
						Exit For
					End If
				Next
				If Not dbLibFound Then
					'Add to db library
					If t = 1 Then
						AddEnergyCostDatabaseToLibrary(costPath & "\" & GlobalDeclarations.ProjectName & " - " & costDBName & ".ecd", costDBName, engDBFileName, engDBDescription)
					Else
						AddCostDatabaseToLibrary(costPath & "\" & GlobalDeclarations.ProjectName & " - " & costDBName & ".cst", costDBName, engDBFileName, engDBDescription)
					End If
				End If
			Next
		Next
		FileNum.Close()
	End Sub


	''' <summary>
	''' Both paths are made absolute, and the folder gets exactly one trailing separator, so a
	''' folder "Costs" does not match a file inside "Costs2". The comparison ignores case.
	''' </summary>
	Private Shared Function IsPathInsideFolder(ByVal FilePath As String, ByVal FolderPath As String) As Boolean
		Dim fullFolder As String = Path.GetFullPath(FolderPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
		Return Path.GetFullPath(FilePath).StartsWith(fullFolder, StringComparison.OrdinalIgnoreCase)
	End Function

	''' <summary>
	''' Registers a cost file by passing one-element, 1-based arrays to AddFilesToDatabaseLib, then
	''' appends a new DatabaseObject at NumDatabases + 1.
	''' </summary>
	Private Sub AddCostDatabaseToLibrary(LibraryPath As String, FileDesc As String, EngDBFile As String, EngDBDesc As String)

		Dim strBuild As String
		Dim libName As String = LibraryPath.Split("\"c)(LibraryPath.Split("\"c).Length - 1)
		Dim NumFiles As Integer = 1

		' In Visual Basic these arrays run 0 to NumFiles, so index 1 holds the single file and
		' index 0 is left empty.
		Dim pFileNames(NumFiles) As String
		Dim pDescriptions(NumFiles) As String
		Dim pCategories(NumFiles) As DatabaseObject.dbcategoryEnum
		Dim pEngDBFileNames(NumFiles) As String
		Dim pEngDBDescriptions(NumFiles) As String

		pFileNames(NumFiles) = LibraryPath
		pDescriptions(NumFiles) = FileDesc
		pCategories(NumFiles) = DatabaseObject.dbcategoryEnum.dbcategoryCost
		pEngDBFileNames(NumFiles) = EngDBFile
		pEngDBDescriptions(NumFiles) = EngDBDesc

		AddFilesToDatabaseLib(NumFiles, pFileNames, pDescriptions, pCategories, pEngDBFileNames, pEngDBDescriptions)

		ComponentData.NumDatabases += 1
		ReDim Preserve ComponentData.DatabaseObj(ComponentData.NumDatabases)
		ComponentData.DatabaseObj(ComponentData.NumDatabases) = New DatabaseObject

		' The comma-separated fields are fixed leading values, then the description, two more
		' fixed values, the engineering description, the library path and the engineering file;
		' ParseDBInfo reads them in that order.
		strBuild = "4," & ToSTR(11) & "," & ToSTR(1) & "," & ToSTR(12) & "," & ToSTR(1)
		strBuild = strBuild & "," & ToSTR(13) & "," & ToSTR(1) & "," & ToSTR(14) & "," & ToSTR(1)
		strBuild = strBuild & "," & FileDesc
		strBuild = strBuild & "," & ToSTR(2)
		strBuild = strBuild & "," & ToSTR(4)
		strBuild = strBuild & "," & EngDBDesc
		strBuild = strBuild & "," & LibraryPath
		strBuild = strBuild & "," & EngDBFile

		ComponentData.DatabaseObj(ComponentData.NumDatabases).ParseDBInfo(strBuild, LibraryPath, False)

	End Sub

	''' <summary>
	''' Same registration as for cost files, except that the engineering file and description are
	''' not placed in the arrays or the build string; an empty field stands before the library path.
	''' </summary>
	Private Sub AddEnergyCostDatabaseToLibrary(LibraryPath As String, FileDesc As String, EngDBFile As String, EngDBDesc As String)

		Dim strBuild As String

		Dim NumFiles As Integer = 1

		Dim pFileNames(NumFiles) As String
		Dim pDescriptions(NumFiles) As String
		Dim pCategories(NumFiles) As DatabaseObject.dbcategoryEnum
		Dim pEngDBFileNames(NumFiles) As String
		Dim pEngDBDescriptions(NumFiles) As String

		pFileNames(NumFiles) = LibraryPath
		pDescriptions(NumFiles) = FileDesc
		pCategories(NumFiles) = DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost

		AddFilesToDatabaseLib(NumFiles, pFileNames, pDescriptions, pCategories, pEngDBFileNames, pEngDBDescriptions)

		ComponentData.NumDatabases += 1
		ReDim Preserve ComponentData.DatabaseObj(ComponentData.NumDatabases)
		ComponentData.DatabaseObj(ComponentData.NumDatabases) = New DatabaseObject

		Dim builder As New System.Text.StringBuilder
		builder.Append("2").Append(",").Append(ToSTR(15)).Append(",").Append(ToSTR(1)).Append(",").Append(ToSTR(14)).Append(",").Append(ToSTR(1))
		builder.Append(",").Append(FileDesc).Append(",").Append(ToSTR(5)).Append(",").Append(ToSTR(4)).Append(",").Append(",").Append(LibraryPath)
		strBuild = builder.ToString

		ComponentData.DatabaseObj(ComponentData.NumDatabases).ParseDBInfo(strBuild, LibraryPath, False)

	End Sub

	''' <summary>
	''' Returns display text unless GetFileHeader is True, in which case it returns the section
	''' marker used in the model file. Junctions keep "Custom Junctions" unless a JunctionCommon is
	''' also given, in which case its type-specific header is upper-cased. Display text feeds the
	''' "Num..." keys, and WriteAndConnectCostDBs matches the cost markers exactly, so changing any
	''' string changes what existing files read back.
	''' </summary>
	Friend Function GetHeaderTextForDBType(ByVal DBType As DatabaseType, Optional ByVal GetFileHeader As Boolean = False, Optional Jct As JunctionCommon = Nothing) As String

		Dim headerText As String = ""

		Select Case DBType
			Case DatabaseType.PipeMaterials
				headerText = "Pipe Material Libraries"
				If GetFileHeader Then headerText = "[PIPE MATERIAL LIST]"
			Case DatabaseType.Junctions
				headerText = "Custom Junctions"
				If GetFileHeader And Jct IsNot Nothing Then headerText = ToUpperAFT(CStr(Jct.SpecificJunctionType.GetCustomHeader()))
			Case DatabaseType.Fluids
				headerText = "User-Defined Fluids"
				If GetFileHeader Then headerText = "[FLUID LIST]"
			Case DatabaseType.Fittings
				headerText = "Custom Fittings/Losses"
				If GetFileHeader Then headerText = "[ADDITIONAL LOSSES]"
			Case DatabaseType.Insulations
				headerText = "Custom Insulations"
				If GetFileHeader Then headerText = "[INSULATION DATA]"
			Case DatabaseType.Solids
				headerText = "User-Defined Solids"
				If GetFileHeader Then headerText = "[SOLIDS DATA]"
			Case DatabaseType.PipeJctCosts
				headerText = "Pipe/Junction Cost Libraries"
				If GetFileHeader Then headerText = "[OBJECT COST DB FILES]"
			Case DatabaseType.EnergyCosts
				headerText = "Energy Cost Libraries"
				If GetFileHeader Then headerText = "[ENERGY COST DB FILES]"
		End Select

		Return headerText
	End Function

End Class
