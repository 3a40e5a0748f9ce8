' Rebuilds a scenario's settings in layers: defaults and INI preferences are loaded into the
' parent-level objects, each ancestor scenario named in Parent then applies its stored values in
' turn, and the current scenario's own values can then be applied on a copy. Each Build routine
' first calls SendDataToReadMod on the source scenario and then pulls labelled lines with
' GetInputLine, so the request call must come before the reads. The source is this instance when
' the index is 0, otherwise the scenario manager's entry. Database connections and junction deltas
' are 1-based arrays whose counts are passed by reference beside them, with slot 0 unused.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text.Json
Imports EGIS.ShapeFileLib
Imports System.Numerics
Imports C1.C1Zip
Imports DevExpress.XtraVerticalGrid
Imports Microsoft.VisualBasic.FileIO
Imports DevExpress.CodeParser
Imports ArrowActiveX.MatAPIArrow
Imports Network_Graph.Link
Imports System.IO
Imports System.Runtime.InteropServices.ComTypes
Imports DevExpress.XtraCharts

Partial Friend Class Scenario
	
	''' <summary>
	''' Merges the database rows of one scenario into DBConnect, matching on Description, so a later
	''' layer can replace, add or remove a connection that an earlier layer set up.
	''' </summary>
	Private Sub BuildDBConnects(ByRef ScenarioIndex As Integer, ByRef NumDBConnects As Integer, ByRef DBConnect() As DatabaseObject, ByRef ErrLocation As String)
		
		'get all DBMS connection info
		'requires Sunk Cost loaded
		
        If GlobalDeclarations.EXE_Mode Then
            ' In EXE_Mode a runtime error skips to the next statement, so a failed conversion
            ' leaves the target variable unchanged and the routine keeps going.
            On Error Resume Next
        End If

        Dim NumDBs As Integer
        Dim InputStr As String
        Dim UDTIndex As Integer
        Dim DBObj As DatabaseObject
        Dim IORqst As Integer
        Dim i As Integer
        Dim NumReadLeft As Integer
        Dim NumRead As Integer
        Dim InIoFile As Integer
        Dim BadData As Integer
        Dim ErrLocStart As String
        Dim QueryStr As String
        Dim DBConnIdx As Integer
		
		InIoFile = 0
		NumRead = 0
		ErrLocation = vbNullString
		BadData = PR_FALSE
		
		' Index 0 reads from this instance; any other index reads from that scenario in the
		' manager. This routine sends request code -1, while the output routine sends 1.
		If ScenarioIndex = 0 Then
			IORqst = -1
			SendDataToReadMod(IORqst)
		Else
            Dim CurrentScenario As Scenario = ComponentData.Scenariomgr.Scenario(ScenarioIndex)
			IORqst = -1
            CurrentScenario.SendDataToReadMod(IORqst)
        End If
		
		NumReadLeft = NumDBConnects
		NumDBs = 0
		
		QueryStr = "Number of Databases"
		' The count row sets how many Database rows are read; if it is absent, NumDBs stays 0 and
		' no rows are read.
		GetInputLine(QueryStr,NumRead,InputStr,ErrLocation)
		If NumRead = 0 And InIoFile <> PR_FALSE Then
			Exit Sub
		End If
		If NumRead > 0 Then
			NumDBs = CInteger(InputStr)
		End If
		
        For i = 1 To NumDBs
            ErrLocStart = "Database"

            ' Row keys are "Database" followed by the loop index, so rows are read in order from 1
            ' to NumDBs.
            QueryStr = ErrLocStart & ToSTR(i)

            GetInputLine(QueryStr, NumRead, InputStr, ErrLocation)

            If NumRead = 0 And InIoFile <> PR_FALSE Then Exit Sub
			
			If NumRead > 0 Then
				
				DBObj = Nothing
				DBObj = New DatabaseObject
				
				DBObj.ParseDBInfo(InputStr, "", False)
				
				DBConnIdx = 0
				
				' Entries are searched from 1 upward and the first matching Description wins;
				' DBConnIdx stays 0 when nothing matches.
				For UDTIndex = 1 To NumDBConnects
					If DBConnect(UDTIndex).Description = DBObj.Description Then
						DBConnIdx = UDTIndex
						Exit For
					End If
				Next UDTIndex
				
				If Not DBObj.DBDeletedFlag Then
					
					'add column or create new column
					
					If DBConnIdx = 0 Then
						' Appending grows the array by one, e.g. a count of 3 becomes 4 and the
						' new object lands in slot 4.
						NumDBConnects = NumDBConnects + 1
						ReDim Preserve DBConnect(NumDBConnects)
						DBConnIdx = NumDBConnects
					End If
					
					' A matched entry is replaced by the freshly parsed object rather than updated
					' field by field.
					DBConnect(DBConnIdx) = DBObj
				Else
					
					'column has been deleted
					
					If DBConnIdx > 0 Then
						
						'column is primary database so shift array
						For UDTIndex = DBConnIdx + 1 To NumDBConnects
							'UPGRADE_NOTE: Object DBConnect() may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
							'UPGRADE_NOTE: Object DBConnect() may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
							DBConnect(UDTIndex - 1) = DBConnect(UDTIndex)
						Next UDTIndex
						
						NumReadLeft = NumReadLeft - 1
						
						' Deleting entry 2 of A,B,C copies C into slot 2, drops the count to 2,
						' and the Preserve resize then removes the duplicate last slot. A deleted
						' row with no matching Description changes nothing.
						NumDBConnects = NumDBConnects - 1
						ReDim Preserve DBConnect(NumDBConnects)
						
					End If
				End If
			End If
		Next i
		
		DBObj = Nothing
		
	End Sub
	
	''' <summary>
	''' Reads this scenario's output style and then four parallel junction-delta rows (type, units,
	''' upstream, downstream) into DeltaArray.
	''' </summary>
	Private Sub BuildOutputDataAndJctDeltas(ByRef ScenarioIndex As Integer, ByRef LocalOutputUDT As ComponentData.OutputStyle, ByRef NumDeltas As Integer, ByRef DeltaArray() As ComponentData.JctDeltaType, ByRef ErrLocation As String)
		
		'get all output stuff
		
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim InputStr As String
        Dim IntVar() As Integer
        Dim StrVar() As String
        Dim Int1 As Integer
        Dim InIoFile As Integer
        Dim NumRead As Integer
        Dim BadData As Integer
        Dim QueryStr As String
        Dim IORqst As Integer
        Dim i As Integer
		
		InIoFile = 0
		NumRead = 0
		ErrLocation = vbNullString
		
		If ScenarioIndex = 0 Then
			IORqst = 1
			SendDataToReadMod(IORqst)
		Else
            Dim CurrentScenario As Scenario = ComponentData.Scenariomgr.Scenario(ScenarioIndex)
			IORqst = 1
            CurrentScenario.SendDataToReadMod(IORqst)
        End If
		
        ' Output data is read in the same read session as the delta rows, so it must come after
        ' the request call and before the "Num Jct Deltas" query.
        BuildOutputData(ScenarioIndex, LocalOutputUDT, ErrLocation)

		NumRead = 0
		
		QueryStr = "Num Jct Deltas"
		GetInputLine(QueryStr,NumRead,InputStr,ErrLocation)
		If NumRead = 0 And InIoFile <> PR_FALSE Then
			Exit Sub
		End If
		If NumRead > 0 Then
			NumDeltas = CInteger(InputStr)
			If NumDeltas > 0 Then
				' ReDim without Preserve replaces DeltaArray with fresh default entries, so values
				' passed in survive only when the count row is absent or gives zero.
				ReDim DeltaArray(NumDeltas)
				ReDim IntVar(NumDeltas)
				ReDim StrVar(NumDeltas)
				
				QueryStr = "Jct Delta Type"
				GetInputLine(QueryStr,NumRead,InputStr,ErrLocation)
				If NumRead = 0 And InIoFile <> PR_FALSE Then
					Exit Sub
				End If
				If NumRead > 0 Then
                    ' Int1 gives the parser the expected item count, and ErrLocation names the row
                    ' so a parse failure can be traced to it.
                    Int1 = NumDeltas
                    ErrLocation = "Jct Delta Type"

                    GetIntArray(InputStr, 1, Int1, IntVar, BadData, Errlocation:=ErrLocation)

                    ' Leaving here keeps the later delta fields at their defaults for every entry.
                    If BadData > 0 Then Exit Sub

                    ' Item i of the row goes to delta i, e.g. with three deltas a row of three
                    ' types fills entries 1 to 3.
                    For i = 1 To NumDeltas
                        DeltaArray(i).DeltaType = IntVar(i)
                    Next i
                End If
				
                QueryStr = "Jct Delta Units"

                GetInputLine(QueryStr, NumRead, InputStr, ErrLocation)

                If NumRead = 0 And InIoFile <> PR_FALSE Then Exit Sub

                If NumRead > 0 Then
                    Int1 = NumDeltas
                    ErrLocation = "Jct Delta Units"
                    ' Units are kept as strings, one per delta, in the same order as the type row.
                    GetStringArray(InputStr, 1, Int1, StrVar, BadData, Errlocation:=ErrLocation)

                    If BadData > 0 Then Exit Sub

                    For i = 1 To NumDeltas
                        DeltaArray(i).JctDeltaUnits = StrVar(i)
                    Next i
                End If
				
                QueryStr = "Jct Delta Upstream"

                GetInputLine(QueryStr, NumRead, InputStr, ErrLocation)

                If NumRead = 0 And InIoFile <> PR_FALSE Then Exit Sub

                If NumRead > 0 Then
                    Int1 = NumDeltas
                    ErrLocation = "Jct Delta Upstream"

                    ' IntVar is reused from the type row and overwritten here before its values
                    ' are copied.
                    GetIntArray(InputStr, 1, Int1, IntVar, BadData, Errlocation:=ErrLocation)

                    If BadData > 0 Then Exit Sub

                    For i = 1 To NumDeltas
                        DeltaArray(i).UpJct = IntVar(i)
                    Next i
                End If
				
                QueryStr = "Jct Delta Downstream"

                GetInputLine(QueryStr, NumRead, InputStr, ErrLocation)

                If NumRead = 0 And InIoFile <> PR_FALSE Then Exit Sub

                If NumRead > 0 Then
                    Int1 = NumDeltas
                    ErrLocation = "Jct Delta Downstream"

                    GetIntArray(InputStr, 1, Int1, IntVar, BadData, Errlocation:=ErrLocation)

                    If BadData > 0 Then Exit Sub

                    For i = 1 To NumDeltas
                        DeltaArray(i).DownJct = IntVar(i)
                    Next i
                End If

            End If
        End If
		
	End Sub
	
	''' <summary>
	''' Sets the parent objects to defaults, applies each ancestor scenario along the Parent path,
	''' and then either layers this scenario's own data on copies or only copies the GSC arrays and
	''' Excel list.
	''' </summary>
	Friend Sub BuildScenarioUDTs(ByRef IncludeCurrentScenario As Boolean)
		
		'called when scenario is created or when lead UDTs has changed
		'build all data items that vary by scenario first
		
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim LocalSearchStart As Integer
        Dim ScenarioPath As String
        Dim ScenarioIndex As Integer
        Dim OutStr As String
        Dim StartInt As Integer
        Dim StartSep As Integer
        Dim DBDescription As String
        Dim ErrLocation As String
        Dim i As Integer

		StartInt = 1
		StartSep = 5 'scenario file separator
		
		'send the read model no data- it will reset to system defaults
		
		ComponentData.LoadSysDataDefaults(mvarParentSysProps)
		' Defaults are loaded first so that every layer below starts from the same known state on
		' each rebuild.
		ComponentData.LoadSolutionCtrlPrefDefaults(mvarParentSolutionCtrl, False)
        ComponentData.LoadTransientControlDefaults(mvarParentTransientControlData)
		Read_INI_OutputPref(0,mvarParentOutputData)
		SetJctDeltaDefaults()
		mvarParentVRData.Initialize()
        ResetVRSettings(mvarParentVRData)
		mvarParentOptCtrl.Initialize()
		LoadOptControlDefaults(mvarParentOptCtrl, PR_FALSE, PR_FALSE, PR_FALSE, True)
		mvarParentGSCCtrl.Initialize()
		LoadOptControlDefaults(mvarParentGSCCtrl, PR_TRUE, PR_FALSE, PR_TRUE, True)
		mvarParentCostSettings.Initialize()
		LoadCostSettingsDefaults(mvarParentCostSettings)
		' The INI preference reads run after the defaults, so any values they set replace them.
		Read_INI_SolutionPreferences(mvarParentSolutionCtrl)
		Read_INI_TransientControlPreferences(mvarParentTransientControlData)
		Read_INI_GSCPreferences(mvarParentGSCCtrl)
		' A new list is created so entries from an earlier rebuild do not carry into this walk.
		mvarParentExcelExportApply = New List(Of Integer)
        ' Takes the first piece of Parent; LocalSearchStart reports whether more remain and
        ' controls the loop below.
        GetStringData(Parent, StartInt, CType(StartSep, sepTypeEnum), ScenarioPath, LocalSearchStart, True)
		
		OutStr = ScenarioPath

        While LocalSearchStart = 0

            ' A path prefix with no known scenario yields 0 and ends the walk, keeping the layers
            ' already applied.
            ScenarioIndex = Scenariomgr.GetScenarioIndex(OutStr)

            If ScenarioIndex = 0 Then Exit While

            ' Every ancestor writes into the same parent objects, so later ancestors override
            ' earlier ones field by field.
            BuildSysProps_Arrow(ScenarioIndex, mvarParentSysProps, ErrLocation)
            BuildSettings(ScenarioIndex, mvarParentSolutionCtrl, ErrLocation)
            BuildTransientControlData(ScenarioIndex, mvarParentTransientControlData, ErrLocation)
            BuildGSCCtrl(ScenarioIndex, mvarParentGSCCtrl, mvarParentGSCVariables, mvarParentGSCGoals, ErrLocation)
            BuildOptCtrl(ScenarioIndex, mvarParentOptCtrl, ErrLocation)
            BuildCostSettings(ScenarioIndex, mvarParentCostSettings, ErrLocation)

            'set mvarParentCostSettings.CostReportParamAvailible(1) based on cost data type and optimization or size
            If ScenarioSizingAccess = eSizingOptimization.SizingAccess Or ScenarioSizingAccess = eSizingOptimization.Undefined Then 'cost mode is valid for sizing
                ' In sizing or undefined mode availability follows the cost calculation mode, data
                ' type and first cost type. Otherwise it follows the optimizer's objective
                ' category and first objective cost type.
                Optimization_Mod.SetCostReportParamAvailibility(ScenarioCostCalcMode, CInteger(CStr(mvarParentCostSettings.CostDataType)), mvarParentCostSettings.CostType(1))
            Else 'cost for objective
                Optimization_Mod.SetCostReportParamAvailibility(eSizingOptimization.OptimizeAccess, mvarParentOptCtrl.ObjectiveCategory, mvarParentOptCtrl.ObjectiveCostType(1))
            End If

            BuildExcelExportApplyInfo(ScenarioIndex, mvarParentExcelExportApply, ErrLocation)

            BuildOutputDataAndJctDeltas(ScenarioIndex, mvarParentOutputData, NumParentJctDeltas, ParentJctDeltas, ErrLocation)

            BuildVRControl(ScenarioIndex, mvarParentVRData, ErrLocation)

            ' The connection count and array both grow or shrink in place as each ancestor adds or
            ' deletes databases.
            BuildDBConnects(ScenarioIndex, mvarNumParentDBConnects, mvarParentDBObjs, ErrLocation)

            GetStringData(Parent, StartInt, CType(StartSep, sepTypeEnum), ScenarioPath, LocalSearchStart, True)

            ' The next piece is joined with the path separator, so each pass looks up a longer
            ' prefix of the parent path.
            OutStr = OutStr & Scenariomgr.ScenarioPathSeparator & ScenarioPath

        End While
		
		' The current scenario is found by FullPath, and each of its settings starts as a copy of
		' the finished parent value.
		If IncludeCurrentScenario Then
			
			'copy lead to current scenario and sent to read mod
			'get all data for scenario
			
            ScenarioIndex = ComponentData.Scenariomgr.GetScenarioIndex(FullPath)

            'UPGRADE_WARNING: Couldn't resolve default property of object ScenarioSysProps.CopyMeFrom. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            ScenarioSysProps.CopyMeFrom(mvarParentSysProps, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

            ' Index 0 makes the build read this instance's own stored data on top of the copied
            ' parent values.
            BuildSysProps_Arrow(0, ScenarioSysProps, ErrLocation)
			ScenarioBackgroundPicturePath = mvarParentBackgroundPicturePath
			ScenarioBackgroundPictureHeight = mvarParentBackgroundPictureHeight
			ScenarioBackgroundPictureWidth = mvarParentBackgroundPictureWidth
			ScenarioBackgroundPictureKeepRatio = mvarParentBackgroundPictureKeepRatio
			
			mvarScenarioSolutionCtrl = mvarParentSolutionCtrl
            BuildSettings(0, mvarScenarioSolutionCtrl, ErrLocation)

            ScenarioGSCCtrl.CopyMeFrom(mvarParentGSCCtrl)
            BuildGSCCtrl(0, ScenarioGSCCtrl, ScenarioGSCVariables, ScenarioGSCGoals, ErrLocation)

            ScenarioOptCtrl.CopyMeFrom(mvarParentOptCtrl)
            BuildOptCtrl(0, ScenarioOptCtrl, ErrLocation)

            ScenarioCostSettings.CopyMeFrom(mvarParentCostSettings, PR_FALSE)
            BuildCostSettings(0, ScenarioCostSettings, ErrLocation)

            If ScenarioSizingAccess = eSizingOptimization.SizingAccess Or ScenarioSizingAccess = eSizingOptimization.Undefined Then 'cost mode is valid for sizing
                Optimization_Mod.SetCostReportParamAvailibility(ScenarioCostCalcMode, CInteger(CStr(ScenarioCostSettings.CostDataType)), ScenarioCostSettings.CostType(1))
            Else 'cost for objective
                Optimization_Mod.SetCostReportParamAvailibility(eSizingOptimization.OptimizeAccess, ScenarioOptCtrl.ObjectiveCategory, ScenarioOptCtrl.ObjectiveCostType(1))
            End If


            ScenarioTransientControlData = mvarParentTransientControlData
            BuildTransientControlData(0, ScenarioTransientControlData, ErrLocation)

            ScenarioOutputData.CopyMeFrom(mvarParentOutputData)
            ' The copied deltas are kept only if this scenario's own data has no count row or a
            ' count of zero, because of the ReDim in BuildOutputDataAndJctDeltas.
            NumScenarioJctDeltas = NumParentJctDeltas
            ReDim ScenarioJctDeltas(NumScenarioJctDeltas)
            For i = 1 To NumScenarioJctDeltas
                ScenarioJctDeltas(i) = ParentJctDeltas(i)
            Next

            ' Unlike most calls in this branch, this one and the Excel export call pass the index
            ' found from FullPath rather than 0.
            BuildOutputDataAndJctDeltas(ScenarioIndex, ScenarioOutputData, NumScenarioJctDeltas, ScenarioJctDeltas, ErrLocation)

            mvarScenarioExcelExportApply = New List(Of Integer)
            CopyListToList(mvarParentExcelExportApply, mvarScenarioExcelExportApply)

            BuildExcelExportApplyInfo(ScenarioIndex, mvarScenarioExcelExportApply, ErrLocation)


            ScenarioVRData.CopyMeFrom(mvarParentVRData)

            BuildVRControl(0, ScenarioVRData, ErrLocation)

            mvarNumScenarioDBConnects = mvarNumParentDBConnects
            ReDim ScenarioDBObjs(mvarNumScenarioDBConnects)

            ' Each parent connection is written to a string and parsed into a new DatabaseObject,
            ' so scenario entries are separate instances from the parent ones.
            For i = 1 To mvarNumScenarioDBConnects
                DBDescription = mvarParentDBObjs(i).BuildDBString()
                ScenarioDBObjs(i) = New DatabaseObject
                ScenarioDBObjs(i).ParseDBInfo(DBDescription, "", False)
            Next

            ' The scenario's own database rows are then applied to the copies, with the same
            ' replace, append and delete rules.
            BuildDBConnects(0, mvarNumScenarioDBConnects, ScenarioDBObjs, ErrLocation)
        Else

            'set scenario GSC variables to parent variables

            ScenarioGSCVariables.CopyArrayFrom(mvarParentGSCVariables)
            ' Without a current-scenario pass, the scenario's GSC goals and variables are taken
            ' straight from the parent results.
            ScenarioGSCGoals.CopyArrayFrom(mvarParentGSCGoals)

            'easiest implementation to prevent scenarios from overwriting excel spreadsheets in writing
            mvarScenarioExcelExportApply = New List(Of Integer)
            CopyListToList(mvarParentExcelExportApply, mvarScenarioExcelExportApply)

        End If


    End Sub

    ''' <summary>
    ''' Changes only the output reference of this scenario's output data, leaving the parent output
    ''' data as it is.
    ''' </summary>
    Friend Sub ResetOutputReference(ByRef NewReference As String) 'yes at Scenario level because output is only available as Scenario level
        ScenarioOutputData.OutputReference = NewReference
    End Sub
End Class
