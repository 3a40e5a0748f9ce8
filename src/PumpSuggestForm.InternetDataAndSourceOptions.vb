' Imports Intelliquip pump curve data into temporary custom pumps and handles the pump-suggest
' form's choice of source library, sort order, graph menu and grid scrolling. ParseIntelliquipFile
' first has ParseIntelliquipPumpData read the model, impeller size and speed. It then reads the
' head, efficiency and NPSH curves and rescales them from the default Intelliquip units to the
' preferred units. The result is stored as a new TempPump entry and copied into the database pump
' list. The source-type radio handlers use RecentDatabase to skip re-selecting the current source
' and to warn before Internet pumps are discarded.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Text.Json
Imports ParametricDataDotNetStandard


Partial Friend Class PumpSuggestForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Sort modes for the pump list; the three sort radio buttons below each trigger
	''' DisplayValidPumps to redisplay the list.
	''' </summary>
	Private Enum PumpSortEnum
		PumpSortPressure = 0
		PumpSortBEP
		PumpSortAlphabet
	End Enum
	
	''' <summary>
	''' Source library kinds; RecentDatabase holds the last one applied so each radio handler can
	''' skip work when its own source is already active.
	''' </summary>
	Private Enum dbmSourceDBType
		dbmSourceAvailable = 0 'Available External Databases
		dbmSourceAllConnected
		dbmSourceUser
		dbmSourceOtherExt
		dbmSourceAllAvailable
		dbmSourceInternet
	End Enum
	''' <summary>
	''' InternetDBMax shares its value with the last real entry and is the upper bound for the loop
	''' in LoadInternetPumpList, so a new database needs both a new member and a larger
	''' InternetDBMax.
	''' </summary>
	Friend Enum InternetDBEnum
		InternetDBNone = 0
		InternetDBIntelliquip = 1
		InternetDBMax = 1
	End Enum
	
	''' <summary>
	''' The arrays are ByRef and are scanned in full by each helper call, so all three curves come
	''' from the same set of lines.
	''' </summary>
	Private Sub ParseIntelliquipFile(ByRef NumDataFileLines As Integer, ByRef DataFileLine() As String)
		Dim PumpModel As String
		Dim PumpCurveImpellerDia As String
		Dim PumpCurveSpeed As String
		Dim HasHead As Boolean
		Dim HasEff As Boolean
		Dim HasNPSH As Boolean
		Dim NumHeadCurveFitConsts As Integer
		' Five polynomial terms, indices 0 to 4, for each curve; the loops below rescale all five
		' whether or not the curve is a fit.
		Dim TempHeadCurveFitConst(4) As Double
		Dim TempHead() As Single
		Dim TempNPSH() As Single
		Dim TempFluxRate() As Single
		Dim NumEffCurveFitConsts As Integer
		Dim TempEffCurveFitConst(4) As Double
		Dim TempEff() As Single
		Dim TempEffFluxRate() As Single
		Dim NumNPSHCurveFitConsts As Integer
		Dim TempNPSHCurveFitConst(4) As Double
		Dim TempFluxRate2() As Single
		Dim HeadFoundFlag As Boolean
		Dim EffFoundFlag As Boolean
		Dim NPSHFoundFlag As Boolean
		Dim HeadConv As Double
		Dim VolFlowConv As Double
        Dim i As Integer

        ParseIntelliquipPumpData(NumDataFileLines, DataFileLine, PumpModel, PumpCurveImpellerDia, PumpCurveSpeed) 'sets pump model, impeller and RPM

        ' Factors from the default Intelliquip units to the user's preferred units; every head,
        ' NPSH and flow value below is multiplied by one of them.
        HeadConv = GetConversionFactor(MapParamEnum.Head, DefaultIQHeadUnits, ComponentData.ParameterData.PreferredUnits(MapParamEnum.Head))
		VolFlowConv = GetConversionFactor(MapParamEnum.VolumeFlow, DefaultIQVolFlowUnits, ComponentData.ParameterData.PreferredUnits(MapParamEnum.VolumeFlow))

		ParseIntelliquipCurveData(NumDataFileLines, DataFileLine, HeadCurveName, TempHeadCurveFitConst, TempFluxRate, TempHead, NumHeadCurveFitConsts, HeadFoundFlag, HasHead)
		
		' Without a head curve no pump is created at all, so NumTempPumps and TempPump stay as
		' they were.
		If HasHead = False Then
			Exit Sub
		End If
		
		' For H = sum of c_i*Q^i with new units Q' = Q*VolFlowConv and H' = H*HeadConv, each term
		' becomes c_i*HeadConv/VolFlowConv^i; e.g. HeadConv 3, VolFlowConv 2, c_2 = 1 gives 3/4 =
		' 0.75.
		For i = 0 To 4
			TempHeadCurveFitConst(i) = TempHeadCurveFitConst(i) * (HeadConv / (VolFlowConv ^ i))
		Next i
		' The count returned by ParseIntelliquipCurveData is used as the number of point pairs to
		' rescale.
		For i = 0 To NumHeadCurveFitConsts - 1
			TempFluxRate(i) = TempFluxRate(i) * VolFlowConv
			TempHead(i) = TempHead(i) * HeadConv
		Next 
		
		ParseIntelliquipCurveData(NumDataFileLines, DataFileLine, EfficiencyCurveName, TempEffCurveFitConst, TempEffFluxRate, TempEff, NumEffCurveFitConsts, EffFoundFlag, HasEff)
		
		If HasEff Then
			For i = 0 To 4
				' Efficiency stays in percent, so only the flow term is rescaled:
				' c_i/VolFlowConv^i.
				TempEffCurveFitConst(i) = TempEffCurveFitConst(i) / (VolFlowConv ^ i)
			Next i
			For i = 0 To NumEffCurveFitConsts - 1
				TempEffFluxRate(i) = TempEffFluxRate(i) * VolFlowConv
			Next 
		End If
		
		ParseIntelliquipCurveData(NumDataFileLines, DataFileLine, NPSHCurveName, TempNPSHCurveFitConst, TempFluxRate2, TempNPSH, NumNPSHCurveFitConsts, NPSHFoundFlag, HasNPSH)
		
		If HasNPSH Then
			For i = 0 To 4
				' NPSH is a head quantity, so it uses the same coefficient scaling as the head
				' curve.
				TempNPSHCurveFitConst(i) = TempNPSHCurveFitConst(i) * (HeadConv / (VolFlowConv ^ i))
			Next i
			For i = 0 To NumNPSHCurveFitConsts - 1
				TempFluxRate2(i) = TempFluxRate2(i) * VolFlowConv
				TempNPSH(i) = TempNPSH(i) * HeadConv
			Next 
		End If
		'Add the pump to the temporary pump array.
		NumTempPumps = NumTempPumps + 1
		' Grows the array by one and keeps earlier pumps; the new pump sits at the updated
		' NumTempPumps index.
		ReDim Preserve TempPump(NumTempPumps)
		TempPump(NumTempPumps) = New CustomJct
		TempPump(NumTempPumps).JctType = JunctionTypeEnum.PUMP
		TempPump(NumTempPumps).InitializeJctType()
		
		TempPump(NumTempPumps).InitializeRawDataSet()
        ' Three Y groups: 1 is head, 2 is NPSH and 3 is efficiency, matching the AddXYData group
        ' numbers and YUnits set below.
        TempPump(NumTempPumps).RawDataSet(1).ResetNumYGroups(3)
		' The reference key joins "IQ" and the pump's index, so each imported pump gets a
		' different key.
		TempPump(NumTempPumps).RawDataSet(1).RefKey = "IQ" & ToSTR(NumTempPumps)

        TempPump(NumTempPumps).CustomName = PumpModel

        With TempPump(NumTempPumps).RawDataSet(1)
			' Each Y group is filled using its own curve's point count.
			For i = 0 To NumHeadCurveFitConsts - 1
				.AddXYData(TempFluxRate(i), TempHead(i), 1, -3, False)
			Next 
			If HasNPSH Then
				For i = 0 To NumNPSHCurveFitConsts - 1
					.AddXYData(TempFluxRate2(i), TempNPSH(i), 2, -3, False)
				Next 
			End If
			If HasEff Then
				For i = 0 To NumEffCurveFitConsts - 1
					.AddXYData(TempEffFluxRate(i), TempEff(i), 3, -3, False)
				Next 
			End If
			
			' The points were already converted above, so the units stated here must match those
			' conversion targets.
			.XUnits = ComponentData.ParameterData.PreferredUnits(MapParamEnum.VolumeFlow)
			.YUnits(1) = ComponentData.ParameterData.PreferredUnits(MapParamEnum.Head)
			.YUnits(2) = ComponentData.ParameterData.PreferredUnits(MapParamEnum.Head)
			.YUnits(3) = "Percent"
		End With

        ' The pump object behind the new custom junction is configured directly through this
        ' reference.
        Dim tempPmp As Pump = TempPump(NumTempPumps).InternalJctObj

        With tempPmp
            .PumpType = PumpTypeEnum.UndefinedType
            ' Clearing and adding one configuration leaves exactly one config, which is made
            ' current so PumpConfig(1) below is the one edited.
            .ClearConfigs()

            .AddPumpConfig()
            .CurrentConfig = 1

            .PressureType = PumpCurveType.HeadCapacity
            .FlowType = PumpCapacityType.VolumeFlow

            .PowerType = PumpPowerType.PercentEff

            .PressureUnits = ComponentData.ParameterData.PreferredUnits(MapParamEnum.Head)
            .FlowUnits = ComponentData.ParameterData.PreferredUnits(MapParamEnum.VolumeFlow)
            .PowerUnits = "Percent"

            With .PumpConfig(1)
                ' Polynomial fits are used only when none of the three found flags is set; if any
                ' is set, all three curves use the point pairs added above.
                If HeadFoundFlag = False And EffFoundFlag = False And NPSHFoundFlag = False Then
                    .CurveFitType = CurveFitTypeEnum.fitPolynomial
                    .NPSHCurveFitType = CurveFitTypeEnum.fitPolynomial
                    .EffCurveFitType = CurveFitTypeEnum.fitPolynomial
                    .NumCurveFitConsts = 5
                    .NumNPSHCurveFitConsts = 5
                    .NumEffCurveFitConsts = 5
                    For i = 0 To 4
                        ' CSng narrows the converted Double constants to Single for storage.
                        .CurveFitConstant(i) = CSng(TempHeadCurveFitConst(i))
                        .NPSHCurveFitConstant(i) = CSng(TempNPSHCurveFitConst(i))
                        .EffCurveFitConstant(i) = CSng(TempEffCurveFitConst(i))
                    Next 
                Else
                    .CurveFitType = CurveFitTypeEnum.PointPairs
                    .NPSHCurveFitType = CurveFitTypeEnum.PointPairs
                    .EffCurveFitType = CurveFitTypeEnum.PointPairs
                End If

                .RPM = CommonNumbers.CSingle(PumpCurveSpeed) 'set schedule rpm

                ' The impeller size is treated as millimetres and converted to the preferred
                ' length unit. It is formatted and then parsed back, so the stored diameter is the
                ' rounded value.
                PumpCurveImpellerDia = CommonNumbers.FormattedNumber(CommonNumbers.CSingle(PumpCurveImpellerDia) * GetConversionFactor(MapParamEnum.AxialLength, "mm", ComponentData.ParameterData.PreferredUnits(MapParamEnum.AxialLength)), 3, 3, 3)
                .ImpellerDia = CommonNumbers.CSingle(PumpCurveImpellerDia)
                .ImpellerDiaUnits = ComponentData.ParameterData.PreferredUnits(MapParamEnum.AxialLength)
                ' The graph's X range comes from the largest flow among the raw points just added.
                .MaxGraphX = TempPump(NumTempPumps).RawDataSet(1).GetMaxXValue()

            End With

        End With

        ' Copies the finished temporary pump into the database pump list, passing its index.
        CopyCustomDataToAllDBPumps(TempPump(NumTempPumps), NumTempPumps)

	End Sub

	
	Private Sub ParseIntelliquipPumpData(ByRef NumDataFileLines As Integer, ByRef DataFileLine() As String, ByRef PumpModel As String, ByRef PumpImpellerSize As String, ByRef PumpSpeed As String)
		Dim BeginTagPos As Integer
		Dim EndTagPos As Integer
		Dim ItemString As String
		Dim ValueString As String
		Dim ReadModel As Boolean
		Dim ReadImpellerSize As Boolean
		Dim ReadSpeed As Boolean
		Dim TitleMatch As Boolean
		Dim LineCount As Integer
		
		TitleMatch = False
		For LineCount = 1 To NumDataFileLines
			ItemString = DataFileLine(LineCount)
			' Only the first tag on each line is examined; a line with no "<", or with no ">"
			' after it, is skipped.
			BeginTagPos = ItemString.IndexOf("<")
			EndTagPos = ItemString.IndexOf(">") + 1
			If BeginTagPos < 0 Or EndTagPos <= BeginTagPos Then Continue For
            ValueString = ItemString.Substring(BeginTagPos, EndTagPos - BeginTagPos)
            ' TitleMatch never resets, so every line from the first tag that contains NodeTitle
            ' onward is searched.
            If ValueString.Contains(NodeTitle) Then TitleMatch = True
			If TitleMatch = False Then Continue For

            ' Tags are compared whole with brackets. For a line like "<X>1750</X>", the first tag
            ' spans positions 0 to 2, so the value starts at 3. It ends at the second "<" at 7,
            ' giving "1750".
            If ValueString = PumpModelHeading Then
                BeginTagPos = EndTagPos
                EndTagPos = GetPosOfNthCharacter(ItemString, "<", 2)
                ValueString = ItemString.Substring(BeginTagPos, EndTagPos - BeginTagPos)
                PumpModel = ValueString
                PumpModel = CommonNumbers.CDecimalRead(PumpModel)
                ReadModel = True
            ElseIf ValueString = PumpImpellerSizeHeading Then
                BeginTagPos = EndTagPos
                EndTagPos = GetPosOfNthCharacter(ItemString, "<", 2)
                ValueString = ItemString.Substring(BeginTagPos, EndTagPos - BeginTagPos)
                PumpImpellerSize = ValueString
                PumpImpellerSize = CommonNumbers.CDecimalRead(PumpImpellerSize)
                ReadImpellerSize = True
            ElseIf ValueString = PumpSpeedHeading Then
                BeginTagPos = EndTagPos
                EndTagPos = GetPosOfNthCharacter(ItemString, "<", 2)
                ValueString = ItemString.Substring(BeginTagPos, EndTagPos - BeginTagPos)
                PumpSpeed = ValueString
                PumpSpeed = CommonNumbers.CDecimalRead(PumpSpeed)
                ReadSpeed = True
            End If
            ' Stops scanning once all three values have been read; later duplicates of a heading
            ' are then ignored.
            If ReadModel And ReadImpellerSize And ReadSpeed Then
                Exit Sub
            End If

        Next LineCount
    End Sub
	
	''' <summary>
	''' Fills the database combo with entries 1 to InternetDBMax between BindStart and BindEnd, then
	''' selects the first entry.
	''' </summary>
	Private Sub LoadInternetPumpList()
        Dim Index As Integer
        With CMB_InternetDatabase
            .BindStart()
            For Index = 1 To InternetDBEnum.InternetDBMax
                .RENVEVIAListAdd(InternetDatabaseTextFromIndex(Index), Index)
            Next 
            .BindEnd()
            .SelectedIndex = 0
        End With
    End Sub
	
	''' <summary>
	''' Any index without a Case returns an empty string.
	''' </summary>
	Private Function InternetDatabaseTextFromIndex(ByRef Index As Integer) As String
		
		InternetDatabaseTextFromIndex = ""
		Select Case Index
			Case InternetDBEnum.InternetDBIntelliquip
				InternetDatabaseTextFromIndex = "Intelliquip"
		End Select
	End Function
	
	Private Sub OPT_Sort_Alphabetically_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Sort_Alphabetically.CheckedChanged
		' LoadFlag suppresses the redisplay while the form is still being set up.
		If LoadFlag Then Exit Sub
		DisplayValidPumps()
	End Sub
	
	Private Sub OPT_Sort_BEPProximity_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Sort_BEPProximity.CheckedChanged
		If LoadFlag Then Exit Sub
		DisplayValidPumps()
	End Sub
	
	Private Sub OPT_Sort_OPProximity_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Sort_OPProximity.CheckedChanged
		If LoadFlag Then Exit Sub
		DisplayValidPumps()
	End Sub
	
	Private Sub OPT_SourceDBType_AllAvailable_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_AllAvailable.CheckedChanged
		' When EXE_Mode is set, errors in this handler are ignored and the next statement runs.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If RecentDatabase = dbmSourceDBType.dbmSourceAllAvailable Then Exit Sub
		
		' The warning appears only when leaving the Internet source while Internet pumps are
		' listed.
		If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
			Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
			If Response = System.Windows.Forms.DialogResult.No Then
				' Re-checking the Internet button fires its handler, which exits at once because
				' RecentDatabase is still Internet.
				Me.OPT_SourceDBType_Internet.Checked = True
				Exit Sub
			End If
		End If
		
		BTN_SelectSourceDB.Enabled = False
		LBL_SourceDBFileNameHeader.Enabled = True
		LBL_SourceDBTitleHeader.Enabled = True
		' The header labels stay enabled while the grid clears and DoEvents repaints, then are
		' disabled once the source info is cleared.
		ClearGrid(True, True)
		System.Windows.Forms.Application.DoEvents()
		ClearSourceDBInfo()
		LBL_SourceDBFileNameHeader.Enabled = False
		LBL_SourceDBTitleHeader.Enabled = False
		' Builds the pump list for this source before enabling the criteria and pointing the user
		' to Search.
		BuildAllPumpArray()
		EnableControlsInContainer(Me, FRM_Criteria, True, True, True)
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        ' Recorded last, so an early exit above leaves the previous source as current.
        RecentDatabase = dbmSourceDBType.dbmSourceAllAvailable

    End Sub

    Private Sub OPT_SourceDBType_AllConnected_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_AllConnected.CheckedChanged
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' Same sequence as the All Available handler, differing only in the source recorded at the
		' end.
		If RecentDatabase = dbmSourceDBType.dbmSourceAllConnected Then Exit Sub
		
		If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
			Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
			If Response = System.Windows.Forms.DialogResult.No Then
				Me.OPT_SourceDBType_Internet.Checked = True
				Exit Sub
			End If
		End If
		
		BTN_SelectSourceDB.Enabled = False
		LBL_SourceDBFileNameHeader.Enabled = True
		LBL_SourceDBTitleHeader.Enabled = True
		ClearGrid(True, True)
		System.Windows.Forms.Application.DoEvents()
		ClearSourceDBInfo()
		LBL_SourceDBFileNameHeader.Enabled = False
		LBL_SourceDBTitleHeader.Enabled = False
		BuildAllPumpArray()
		EnableControlsInContainer(Me, FRM_Criteria, True, True, True)
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        RecentDatabase = dbmSourceDBType.dbmSourceAllConnected

    End Sub
    Private Sub OPT_SourceDBType_AvailableExternal_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_AvailableExternal.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' For an external database the user must first pick a file, so Search is disabled and
        ' focus goes to the select button instead.
        If RecentDatabase = dbmSourceDBType.dbmSourceAvailable Then Exit Sub

        If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
            If Response = System.Windows.Forms.DialogResult.No Then
                Me.OPT_SourceDBType_Internet.Checked = True
                Exit Sub
            End If
        End If

        BTN_SelectSourceDB.Enabled = False
        LBL_SourceDBFileNameHeader.Enabled = True
        LBL_SourceDBTitleHeader.Enabled = True
        ClearGrid(True, True)
        System.Windows.Forms.Application.DoEvents()
        EnableControlsInContainer(Me, FRM_Criteria, True, True, True)
        ' Re-enabled after the criteria controls are enabled, and before ClearSourceDBInfo runs.
        BTN_SelectSourceDB.Enabled = True
        ClearSourceDBInfo()
        With BTN_Search
            .Enabled = False
        End With
        With BTN_SelectSourceDB
            If .Enabled = True And .Visible = True Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        RecentDatabase = dbmSourceDBType.dbmSourceAvailable

    End Sub

    Private Sub OPT_SourceDBType_Internet_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_Internet.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If
        If RecentDatabase = dbmSourceDBType.dbmSourceInternet Then Exit Sub

        If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
            If Response = System.Windows.Forms.DialogResult.No Then
                Me.OPT_SourceDBType_Internet.Checked = True
                Exit Sub
            End If
        End If

        BTN_SelectSourceDB.Enabled = False
        LBL_SourceDBFileNameHeader.Enabled = True
        LBL_SourceDBTitleHeader.Enabled = True
        ClearGrid(True, True)
        System.Windows.Forms.Application.DoEvents()
        ' Internet pumps replace any loaded form pumps, so those are cleared before the Internet
        ' database list is loaded.
        ClearAllFormPumps()
        EnableControlsInContainer(Me, FRM_Criteria, False, False, True)
        ClearSourceDBInfo()
        LBL_SourceDBFileNameHeader.Enabled = False
        LBL_SourceDBTitleHeader.Enabled = False
        ' The combo is enabled explicitly after EnableControlsInContainer runs with the False,
        ' False, True flags.
        CMB_InternetDatabase.Enabled = True
        LoadInternetPumpList()
        With BTN_Search
            ' Search is enabled at once, because the Internet source needs no file selection.
            .Enabled = True
            If .Enabled And .Visible Then
                .Focus()
            End If
        End With
        RecentDatabase = dbmSourceDBType.dbmSourceInternet

    End Sub
    Private Sub OPT_SourceDBType_LocalUserDB_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_LocalUserDB.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        If RecentDatabase = dbmSourceDBType.dbmSourceUser Then Exit Sub

        If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))
            If Response = System.Windows.Forms.DialogResult.No Then
                Me.OPT_SourceDBType_Internet.Checked = True
                Exit Sub
            End If
        End If
        BTN_SelectSourceDB.Enabled = False
        LBL_SourceDBFileNameHeader.Enabled = True
        LBL_SourceDBTitleHeader.Enabled = True
        ClearGrid(True, True)
        System.Windows.Forms.Application.DoEvents()
        ClearSourceDBInfo()
        ' The file and description entries for the user library are indexed by the dbmSourceUser
        ' value.
        LBL_SourceDBFileName.Text = TrimFileName(EngDBFilename(dbmSourceDBType.dbmSourceUser), 100)
        LBL_SourceDBTitle.Text = EngDBDescription(dbmSourceDBType.dbmSourceUser)
        ' SourceDBNum is set before LoadSourceDBInfo and BuildAllPumpArray run.
        SourceDBNum = dbmSourceDBType.dbmSourceUser
        LoadSourceDBInfo()
        BuildAllPumpArray()
        EnableControlsInContainer(Me, FRM_Criteria, True, True, True)
        With BTN_Search
            If .Enabled And .Visible Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        RecentDatabase = dbmSourceDBType.dbmSourceUser

    End Sub

    Private Sub OPT_SourceDBType_Other_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_SourceDBType_Other.CheckedChanged
        If EXE_Mode Then
            On Error Resume Next
        End If

        If RecentDatabase = dbmSourceDBType.dbmSourceOtherExt Then Exit Sub

        If RecentDatabase = dbmSourceDBType.dbmSourceInternet And NumValidDBPumps > 0 Then
            Dim Response As System.Windows.Forms.DialogResult = ShowMessage("All displayed Internet pumps will be erased if you change libraries. Continue to change libraries?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button2, Nothing, CType(0, MessageBoxOptions))

            If Response = System.Windows.Forms.DialogResult.No Then
                Me.OPT_SourceDBType_Internet.Checked = True
                Exit Sub
            End If
        End If

        BTN_SelectSourceDB.Enabled = False
        LBL_SourceDBFileNameHeader.Enabled = True
        LBL_SourceDBTitleHeader.Enabled = True
        ClearGrid(True, True)
        System.Windows.Forms.Application.DoEvents()
        ' As with Available External, the user must choose a file before searching, so Search
        ' stays disabled until then.
        BTN_SelectSourceDB.Enabled = True
        ClearSourceDBInfo()
        With BTN_Search
            .Enabled = False
        End With
        EnableControlsInContainer(Me, FRM_Criteria, True, True, True)

        With BTN_SelectSourceDB
            If .Enabled And .Visible Then
                .Focus()
                ButtonFlash(True)
            End If
        End With
        RecentDatabase = dbmSourceDBType.dbmSourceOtherExt

    End Sub

    Private Sub cmFlow_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmFlow.ItemClicked
		
		Dim Index As Integer
		
		' The grid row's RowData holds the index of the pump in ValidDBPumps.
		Index = GRD_Pumps.RowData(GRD_Pumps.Row)
		
		PumpSuggestGraph_Form.Show()
		
		PumpSuggestGraph_Form.FormJctObj = ValidDBPumps(Index)
		' The matching temporary pump is found through the ValidDBPumps entry's IconRotation
		' value, used as an index into TempPump.
		PumpSuggestGraph_Form.LocalCustomJctObj = TempPump(ValidDBPumps(Index).IconRotation)
		' All graph inputs are set after Show and before ShowForm, which draws with them.
		PumpSuggestGraph_Form.OperatingDensity = OperatingDensity
		Select Case e.ClickedItem.Name
			Case mVolFlow.Name
				PumpSuggestGraph_Form.ParameterSource = PumpContributedEnum.SuggestPump
				' The operating flow is stored in cubic feet per second and converted to the
				' preferred volume-flow unit.
				PumpSuggestGraph_Form.OperatingFlow = OperatingFlowCFS * Convert_From_CFS(ComponentData.ParameterData.PreferredUnits(MapParamEnum.VolumeFlow))
				PumpSuggestGraph_Form.OperatingFlowType = PumpCapacityType.VolumeFlow
				' Operating pressure is held in psid and converted to the preferred pressure unit.
				PumpSuggestGraph_Form.OperatingPressure = ConvertPressure(OperatingPressurePSID, "psid", ComponentData.ParameterData.PreferredUnits(MapParamEnum.Pressure), -1)
			Case mMassFlow.Name
				PumpSuggestGraph_Form.ParameterSource = PumpContributedEnum.SuggestPump
				' Multiplying density by the CFS flow gives mass flow in lbm/s when density is in
				' lbm per cubic foot. For example, 2 cfs × 62.4 = 124.8 lbm/s, which is then
				' converted to the preferred unit.
				PumpSuggestGraph_Form.OperatingFlow = OperatingDensity * OperatingFlowCFS * Convert_from_lbm_s(ComponentData.ParameterData.PreferredUnits(MapParamEnum.MassFlow), -1, -1, -1)
				PumpSuggestGraph_Form.OperatingFlowType = PumpCapacityType.MassFlow
				PumpSuggestGraph_Form.OperatingPressure = ConvertPressure(OperatingPressurePSID, "psid", ComponentData.ParameterData.PreferredUnits(MapParamEnum.Pressure), -1)
			Case mInUnits.Name
				PumpSuggestGraph_Form.ParameterSource = PumpContributedEnum.PumpInUnits
				' Uses the selected pump's own flow and pressure units; if its flow type is
				' neither volume nor mass, OperatingFlow is left unchanged.
				PumpSuggestGraph_Form.OperatingFlowType = ValidDBPumps(Index).JPump.FlowType
				If ValidDBPumps(Index).JPump.FlowType = PumpCapacityType.VolumeFlow Then
					PumpSuggestGraph_Form.OperatingFlow = OperatingFlowCFS * Convert_From_CFS(ValidDBPumps(Index).JPump.FlowUnits)
				ElseIf ValidDBPumps(Index).JPump.FlowType = PumpCapacityType.MassFlow Then 
					PumpSuggestGraph_Form.OperatingFlow = OperatingDensity * OperatingFlowCFS * Convert_from_lbm_s(ValidDBPumps(Index).JPump.FlowUnits, -1, -1, -1)
				End If
				PumpSuggestGraph_Form.OperatingPressure = ConvertPressure(OperatingPressurePSID, "psid", ValidDBPumps(Index).JPump.PressureUnits, -1)
		End Select
		
		PumpSuggestGraph_Form.ShowForm()
		
		
	End Sub
	
	
	
	
	Private Sub GRD_Pumps_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Pumps.MouseWheel

		With GRD_Pumps
            ' Scrolls three rows per wheel step. Upward scrolling needs TopRow of at least 1, so
            ' TopRow 5 becomes 2. Downward scrolling runs only while BottomRow is below Rows.
            If eventArgs.Delta > 0 And .TopRow >= 1 Then
                .TopRow = .TopRow - 3
            ElseIf eventArgs.Delta < 0 And .BottomRow < .Rows Then
                .TopRow = .TopRow + 3
            End If
        End With
    End Sub
End Class
