' Loads groups of user preferences from the file named by INI_FileName into shared state
' (GeneralPref, WorkspacePref, ParameterData, UnitFamily, GraphMaxTotalPoints and the main MDI
' form) and pushes some of them to the UI. Each loader stands alone: it opens the file under its
' own FreeFile number for shared input, finds a section heading with LoadHeadingData, then reads
' keys one by one with GetInputLine, converting and range-checking the text. Six loaders share a
' tail, reached when the heading is missing or a read is rejected, that loads the group's
' defaults, shows a critical message and closes the file.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.IO
Imports System.Text.Json
Imports System.ServiceModel.Channels

Partial Friend Class UserOptions_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Reads the theme, window-title, menu color and scenario panel settings from the General
	''' Preferences section onto the live menu form, then restyles that form.
	''' </summary>
	Friend Sub LoadUserOptions_General_VisualOptions()
		
        Dim FN As Integer
        Dim temp_Renamed As String
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn, err_FN As Boolean
        Dim MainForm As MDI_Form
		
		' Seeded with the opening step so the failure message still carries context when nothing
		' later replaces it.
		ErrorMessage = "Opening " & INI_FileName
		HeadingNum = FreeFile
		
        ' Shared input mode lets other code read the same file while this handle is open.
        FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		TempString = "[General Preferences]"
		IsOptional = False
		ErrorMsgIsOn = False
        ' HeadingLoc comes back zero when the heading is absent, which skips the Else block and
        ' falls straight into the defaults tail.
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
		If HeadingLoc = 0 Then
			ErrorMessage = "Can't find [General Preferences] heading"
		Else
			err_FN = False
			
			' MainForm is only a shorter name for GlobalDeclarations.FORMMenus, so every
			' assignment below lands on the running form.
			MainForm = GlobalDeclarations.FORMMenus
			
			'visual options
			TempString = "VisualTheme"
			' GetInputLine looks up the key held in TempString; FN above zero means the key was
			' found and temp_Renamed holds its text, while zero leaves the current property
			' untouched.
			GetInputLine(TempString, FN, temp_Renamed, ErrorMessage)
			If FN = 0 And err_FN = True Then GoTo Read_Error
            ' An empty or unmapped theme name falls back to the "Default" entry, so currentTheme
            ' ends up as either the file's name, when it is a key of AFTtoDevExprThemeNames, or
            ' "Default".
            If Not String.IsNullOrEmpty(temp_Renamed) AndAlso AFTtoDevExprThemeNames.ContainsKey(temp_Renamed) Then
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames(temp_Renamed))
                MainForm.currentTheme = temp_Renamed
            Else
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(AFTtoDevExprThemeNames("Default"))
                MainForm.currentTheme = "Default"
            End If
            
			TempString = "ShowWindowTitles"
			GetInputLine(TempString, FN, temp_Renamed, ErrorMessage)
			If FN = 0 And err_FN = True Then GoTo Read_Error
			If FN > 0 Then MainForm.MDIShowTitles = CBoolean(temp_Renamed)
			
			TempString = "MenuBackColor"
            GetInputLine(TempString, FN, temp_Renamed, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            If FN > 0 Then
                ' The stored value is an OLE color integer; FromOle turns OLE system-color values
                ' back into known system colors rather than plain ARGB values.
                MainForm.MDIBackColor = System.Drawing.ColorTranslator.FromOle(CInteger(temp_Renamed))
            End If

            ' Set the new default background color if necessary
            If (MainForm.MDIBackColor = SystemColors.Control) Then
                MainForm.MDIBackColor = Color.FromArgb(227, 230, 232)
            End If
			
			
			TempString = "ScenarioPanelDock"
			GetInputLine(TempString, FN, temp_Renamed, ErrorMessage)
			If FN = 0 And err_FN = True Then GoTo Read_Error
			If FN > 0 Then MainForm.ScenarioPanelDock = CInteger(temp_Renamed)
			
			MainForm = Nothing
			
            ' Restyling happens only on this success path, after all four values are stored; the
            ' defaults tail below does not call SetStyles.
            GlobalDeclarations.FORMMenus.SetStyles()
            ' Every path out of this method closes the number taken from FreeFile, so it is
            ' returned before the early exit.
            FileClose(HeadingNum)
            Exit Sub
			
' Reached by falling out of the If when the heading is missing; the tail restores only this
' group's settings, appends any ErrorMessage detail to the message and closes the handle.
Read_Error: 
		End If
		
		'Problem in file - use defaults instead
		Call LoadDefaultPrefs_General_VisualOptions()
		TempString = "Error reading " & INI_FileName & " General Preferences. "
		TempString = TempString & AppName & " default preferences were used."
		If ErrorMessage <> "" Then TempString = TempString & vbNewLine & ErrorMessage
		Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
		FileClose(HeadingNum)
	End Sub

	''' <summary>
	''' Reads table size, flash count, Enter-to-close and the graph point limit from the General
	''' Preferences section into GeneralPref and the shared GraphMaxTotalPoints.
	''' </summary>
	Friend Sub LoadUserOptions_General_Other()
		
		Dim FN As Integer
        Dim NewValue As Integer
        Dim temp As String
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn, err_FN As Boolean
		
		ErrorMessage = "Opening " & INI_FileName
		HeadingNum = FreeFile
		
		FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		TempString = "[General Preferences]"
		IsOptional = False
		ErrorMsgIsOn = False
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
		If HeadingLoc = 0 Then
			ErrorMessage = "Can't find [General Preferences] heading"
		Else
			err_FN = False
			
            With GeneralPref
                TempString = "MaxDataPointsInTables"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .MaxDataPointsInTables = CInteger(temp)
                ' Checked even when the key is absent, so a zero or negative value from the file
                ' or from earlier state becomes 50.
                If .MaxDataPointsInTables <= 0 Then .MaxDataPointsInTables = 50
            
                TempString = "NumFlashes"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .NumFlashes = CInteger(temp)
            
                TempString = "EnterToCloseForm"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .EnterToCloseForm = CBoolean(temp)
            
                TempString = "GraphMaxTotalPoints"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then
                    ' Non-numeric text sends the section to defaults.
                    If Not Integer.TryParse(temp, NewValue) Then GoTo Read_Error
                    ' Values under 10,000 reset to 500,000 rather than to the lower bound, and
                    ' values over 1,000,000 are capped: 5000 becomes 500000, 2000000 becomes
                    ' 1000000, and 250000 is kept as is.
                    If NewValue < 10000 Then
                        GraphMaxTotalPoints = 500000
                    ElseIf NewValue > 1000000 Then
                        GraphMaxTotalPoints = 1000000
                    Else
                        GraphMaxTotalPoints = NewValue
                    End If
                End If
            End With
            FileClose(HeadingNum)
            Exit Sub
			
Read_Error: 
		End If
		
		'Problem in file - use defaults instead
		Call LoadDefaultPrefs_General_Other()
		TempString = "Error reading " & INI_FileName & " General Preferences. "
		TempString = TempString & AppName & " default preferences were used."
		If ErrorMessage <> "" Then TempString = TempString & vbNewLine & ErrorMessage
		Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
		FileClose(HeadingNum)
	End Sub
	
    ''' <summary>
    ''' Reads the unit system, filters, preferred unit per family and the enabled or disabled units
    ''' of every family from the unit section of the file.
    ''' </summary>
    Friend Sub LoadUserOptions_PrefUnits()
		Dim FN As Integer
        Dim Icnt, iNumChars, FamilyIndex, j, i As Integer
        Dim temp As String
        Dim err_FN As Boolean
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn As Boolean

        ErrorMessage = "Opening " & INI_FileName
		HeadingNum = FreeFile
		
		FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		' Section 8 of DatabaseObj(1) supplies the heading text; the error message below rebuilds
		' the same text.
		TempString = DatabaseObj(1).GetDBSectionHeader(8)
		IsOptional = False
		ErrorMsgIsOn = False
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
        If HeadingLoc = 0 Then
            ErrorMessage = "Can't find " & DatabaseObj(1).GetDBSectionHeader(8) & " heading"
        Else

            err_FN = False

            '********************    Unit Preferences    *********************
            'Get the Definitions for each parameter unit to use as defaults
            TempString = "Unit System"
            GetInputLine(TempString, FN, temp, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            ' Must be read before Preferred Units, because the repair loop below chooses
            ' replacement units by ParameterData.UnitSystem.
            If FN > 0 Then ParameterData.UnitSystem = CInteger(temp)

            '   Get if display in defaults units
            TempString = "SI Defaults"
            GetInputLine(TempString, FN, temp, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            If FN > 0 Then ParameterData.SIDefault = CBoolean(temp)

            TempString = "Unit Filter"
            GetInputLine(TempString, FN, temp, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            If FN > 0 Then ParameterData.UnitFilter = CInteger(temp)

            '    Get Unit Industries
            TempString = "Unit Industries"
            GetInputLine(TempString, FN, temp, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            If FN > 0 Then ParameterData.UnitIndustries = CommonStrings.ReadCSVDataToIntList(temp, True)

            '   Get the Preferred Units
            TempString = "Preferred Units"
            GetInputLine(TempString, FN, temp, ErrorMessage)
            If FN = 0 And err_FN = True Then GoTo Read_Error
            If FN > 0 Then
                iNumChars = 45
                ErrorMessage = "Preferred Units"
                ' ErrorMessage is set to the key name just before parsing so that any error
                ' reported by GetStringArray is labeled with it.
                GetStringArray(temp, 0, iNumChars, ParameterData.PreferredUnits, Icnt, ErrorMessage)
                ' Ensure that the index for each preferred unit is consistent with the unit system, and then set unit names to corresponding default values
                For FamilyIndex = 0 To NUM_UNITS_IN_UNITFAMILY_ARRAY - 1
                    ' VB Or evaluates both sides, so GetUnitIndex is called even when
                    ' IsUnitsInFamily already failed. An entry that belongs to another family or
                    ' resolves to an index of zero or less is replaced with GetDefaultUnits for
                    ' that family and the loaded unit system.
                    If IsUnitsInFamily(FamilyIndex, ParameterData.PreferredUnits(FamilyIndex)) = False Or GetUnitIndex(FamilyIndex, ParameterData.PreferredUnits(FamilyIndex)) <= 0 Then
                        ParameterData.PreferredUnits(FamilyIndex) = GetDefaultUnits(FamilyIndex, ParameterData.UnitSystem, False)
                    End If
                Next FamilyIndex
            End If

            '******************** Get Preference Based Family Units and Constants   *********************
            For i = 0 To NUM_UNITS_IN_UNITFAMILY_ARRAY - 1
                ' Each family's line is keyed by its FamilyName; a family whose line is missing
                ' keeps its current enabled and disabled units.
                With UnitFamily(i)
                    GetInputLine(.FamilyName, FN, temp, ErrorMessage)
                    If FN > 0 Then

                        ' UnitNames covers indices 0 to 46 and is filled from index 1; iNumChars
                        ' goes in as -1 and afterwards bounds the j loop as the count of names
                        ' read.
                        Dim UnitNames(46) As String
                        iNumChars = -1
                        ErrorMessage = .FamilyName
                        GetStringArray(temp, 1, iNumChars, UnitNames, Icnt, ErrorMessage)

                        ' Names are applied only when Icnt is zero, the same value the pipe loader
                        ' treats as a clean parse.
                        If Icnt = 0 Then
                            Dim kk As Integer = 0
                            For j = 1 To iNumChars
                                Dim status As Integer
                                ' A leading star marks a unit to disable: "*abc" becomes "abc"
                                ' with status 2, while names without a star are enabled.
                                If UnitNames(j).Substring(0, 1) = "*" Then
                                    status = 2
                                    Mid(UnitNames(j), 1, 1) = " "
                                    UnitNames(j) = UnitNames(j).Trim
                                Else
                                    status = 1
                                End If

                                ' kk guesses the unit's position as one past the last matched
                                ' index, capped at NumUnits so UnitType(kk) stays in range.
                                kk = kk + 1
                                ' if more units in list than defined then need to stop
                                If kk > .NumUnits Then
                                    kk = .NumUnits
                                End If
                                ' Fast path when the name sits in the guessed slot; otherwise the
                                ' name is searched for across the family.
                                If UnitNames(j) = .UnitType(kk).Name Then
                                    If status = 2 Then
                                        Call DisableUnits(i, kk)
                                    Else
                                        Call EnableUnits(i, kk, False)
                                    End If
                                Else
                                    ' The lookup result becomes the new position, so guessing
                                    ' resumes after it. If the list omits unit 2, the second name
                                    ' misses slot 2, the lookup returns 3, and the next guess is
                                    ' 4. An unknown name is skipped and resets kk so the next
                                    ' guess is slot 1.
                                    kk = GetUnitIndex(i, UnitNames(j))
                                    If kk > 0 Then
                                        If status = 2 Then
                                            Call DisableUnits(i, kk)
                                        Else
                                            Call EnableUnits(i, kk, False)
                                        End If
                                    Else
                                        kk = 0
                                    End If
                                End If
                            Next j
                        End If

                        ' Checked only for families whose line was found; any text left in
                        ' ErrorMessage abandons the remaining families and restores every unit
                        ' preference through LoadDefaultPrefs_PrefUnits.
                        If ErrorMessage <> "" Then GoTo Read_Error
                    End If

                End With
            Next i

            FileClose(HeadingNum)
            Exit Sub
			
Read_Error: 
		End If
		
		'Problem in file - use defaults instead
		Call LoadDefaultPrefs_PrefUnits()
		TempString = "Error reading " & INI_FileName & " Unit Preferences. "
		TempString = TempString & AppName & " default preferences were used."
		If ErrorMessage <> "" Then TempString = TempString & vbNewLine & ErrorMessage
		Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
		FileClose(HeadingNum)
	End Sub
	
	''' <summary>
	''' Locates the unit section and hands custom-unit reading to UnitPrefRead_CustomOnly. A missing
	''' heading closes the file with no message and no defaults, and a failed read falls back to
	''' LoadUnitPrefDefaults.
	''' </summary>
	Friend Sub LoadUserOptions_CustomUnits()
        
        Dim FN, ErrorText, temp As String
        Dim Err_Message As String
        Dim TypeNum As Integer
        Dim HeadingNum As Integer
		
        Err_Message = "Opening " & INI_FileName
		Dim FileNumber As Integer = FreeFile()
		
        FileOpen(FileNumber, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
        ' Uses the same section 8 heading as LoadUserOptions_PrefUnits.
        Dim TempString As String = DatabaseObj(1).GetDBSectionHeader(8)
        Dim IsOptional As Boolean = False
        Dim ErrorMsgIsOn As Boolean = False
        Call LoadHeadingData(FileNumber, TempString, HeadingNum, IsOptional, ErrorMsgIsOn)

		If HeadingNum = 0 Then
            FileClose(FileNumber)
        Else
            TypeNum = 0
            ' Err_Message starts as "Opening ...", so the read counts as a success only if this
            ' call leaves it empty, in which case the file is closed and the method returns.
            Call UnitPrefRead_CustomOnly(Err_Message)
            If Not String.IsNullOrEmpty(Err_Message) Then

            Else

                FileClose(FileNumber)
                Exit Sub
            End If

            ' The message appears only while the handle still has data left to read; a failure at
            ' end of file loads defaults without telling the user.
            If Not EOF(FileNumber) Then
                'There are more unit to read
                ErrorText = "Error reading " & INI_FileName & " custom unit preferences. "
                ErrorText = ErrorText & AppName & " default unit preferences were used."
                If Not String.IsNullOrEmpty(Err_Message) Then ErrorText = ErrorText & vbNewLine & Err_Message
                Call ShowMessage(ErrorText, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
            End If

            ' Runs on every failure path, whether or not a message was shown.
            Call LoadUnitPrefDefaults()
            FileClose(FileNumber)
        End If

    End Sub
	
	''' <summary>
	''' Reads pipe draw mode, grid size, visibility, line style and snapping from the workspace
	''' section into WorkspacePref and applies the draw mode, grid and snap state to the UI.
	''' </summary>
	Friend Sub LoadUserOptions_Workspace_Grid()
		
		Dim FN As Integer
		Dim temp As String
		Dim wasOff As Boolean
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn, err_FN As Boolean
		
		ErrorMessage = "Opening " & INI_FileName
		HeadingNum = FreeFile
		
		FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
        TempString = DatabaseObj(1).GetDBSectionHeader(5)
        IsOptional = False
        ErrorMsgIsOn = False
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
        If HeadingLoc = 0 Then
            ErrorMessage = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5) & " heading"
        Else

            err_FN = False

            With WorkspacePref

                TempString = "OrthogonalGridOnly"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then
                    'modVersionTwo: this is really just pipe draw mode !  No longer just orthogonal mode
                    .PipeDrawMode = CInteger(temp)
                End If

                ' Applied even when the key is absent, using the current PipeDrawMode: isometric,
                ' orthogonal, or otherwise orthogonal switched off.
                If .PipeDrawMode = ComponentData.PipeDrawModeEnum.Isometric Then
                    SetIsometricState(True, True)
                Else
                    If .PipeDrawMode = ComponentData.PipeDrawModeEnum.Orthogonal Then
                        SetOrthogonalState(True, True)
                    Else
                        SetOrthogonalState(False, True)
                    End If
                End If

                TempString = "GridSize"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .GridSizeIndex = CInteger(temp)

                TempString = "GridShow"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .ShowGrid = CBoolean(temp)

                ' FN still holds the GridShow result here; it must be tested before the next
                ' GetInputLine overwrites it. wasOff is true when GridShow was missing.
                wasOff = False
                If FN = 0 Then wasOff = True

                TempString = "GridLineStyle"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .GridLineStyle = CInteger(temp)

                ' Without GridShow, the sign of the line style decides visibility: -1 hides the
                ' grid and resets the style to 0, while 2 shows it. With GridShow, a negative
                ' style is clamped to 0. Either way, GridLineStyle is not negative after this
                ' block.
                If wasOff Then
                    If .GridLineStyle >= 0 Then
                        .ShowGrid = True
                    Else
                        .ShowGrid = False
                        .GridLineStyle = 0
                    End If
                Else
                    If .GridLineStyle < 0 Then .GridLineStyle = 0
                End If

                TempString = "GridOn"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .SnapToGrid = CInteger(temp)

                ' Visibility and snapping reach the UI only after every grid key is read, and only
                ' on the success path.
                SetShowGrid(.ShowGrid, True)
                SetSnapToState(.SnapToGrid)

            End With

            FileClose(HeadingNum)
			
            Exit Sub
Read_Error: 
        End If

        'Problem in file - use defaults instead
        Call LoadDefaultPrefs_Workspace_Grid()
        TempString = "Error reading " & INI_FileName & " custom workspace preferences. "
        TempString = TempString & AppName & " default workspace preferences were used."
        If ErrorMessage <> "" Then TempString = TempString & vbCrLf & ErrorMessage
        Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
        FileClose(HeadingNum)

    End Sub


    ''' <summary>
    ''' Reads pipe thickness, thickness variation, DiaThickValues and their units, closed-pipe
    ''' style, arrow spacing and AutoAdjust from the workspace section into WorkspacePref.
    ''' </summary>
    Friend Sub LoadUserOptions_Workspace_Pipe()

        Dim FN As Integer
        Dim Icnt As String
        Dim temp As String
        Dim iSec As Integer
        Dim ThickValues() As Single
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn, err_FN As Boolean

        ErrorMessage = "Opening " & INI_FileName
        HeadingNum = FreeFile

        FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        TempString = DatabaseObj(1).GetDBSectionHeader(5)
        IsOptional = False
        ErrorMsgIsOn = False
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
        If HeadingLoc = 0 Then
            ErrorMessage = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5) & " heading"
        Else

            err_FN = False

            '****************** Pipe Options ******************

            With WorkspacePref

                '************ Pipe Names ************
                TempString = "Pipe Thickness"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .PipeLineThickness = CInteger(temp)


                '************** Choice of Thickness Presentation
                TempString = "Vary Thickness"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .VaryThickness = CInteger(temp)

                '************** Dimension Values
                ReDim ThickValues(4)
                TempString = "Thickness Parameters"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then
                    iSec = 4
                    ErrorMessage = "Thickness Parameters"
                    ' Asks for four values starting at index 1; a nonzero Icnt is treated as a
                    ' parse failure and resets the whole pipe group.
                    GetSingleArray(temp, 1, iSec, ThickValues, Icnt, ErrorMessage)
                    If Icnt > 0 Then GoTo Read_Error
                    ' Values 1 and 2 fill row 1 of DiaThickValues, and values 3 and 4 fill row 2.
                    .DiaThickValues(1, 1) = ThickValues(1)
                    .DiaThickValues(1, 2) = ThickValues(2)
                    .DiaThickValues(2, 1) = ThickValues(3)
                    .DiaThickValues(2, 2) = ThickValues(4)
                    'modVersion5:  Remove Dia-Thick values when no variation allowed
                    If .DiaThickValues(2, 2) - .DiaThickValues(2, 1) <= 0 And .VaryThickness = 2 Then .VaryThickness = 0
                End If

                TempString = "Thick Units"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                ' Stored as raw text with no conversion or check.
                If FN > 0 Then .DiaThickUnits = temp

                '******** Closed Pipe Style
                TempString = "Closed Pipe Style"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .ClosedPipeStyle = CInteger(temp)

                '********* Arrows on Pipes
                TempString = "PipeArrow"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                ' A missing key gives 150. The range check below then maps negatives, 1 to 124,
                ' and anything above 500 to 150, keeping 0 and 125 to 500: 100 becomes 150, 0
                ' stays 0, 300 stays 300, and 600 becomes 150.
                If FN > 0 Then
                    .ArrowsOnPipes = CInteger(temp)
                Else
                    .ArrowsOnPipes = 150
                End If
                If .ArrowsOnPipes < 0 Then
                    .ArrowsOnPipes = 150
                ElseIf .ArrowsOnPipes > 0 And .ArrowsOnPipes < 125 Then 'This has to account for rounding errors
                    .ArrowsOnPipes = 150
                ElseIf .ArrowsOnPipes > 500 Then
                    .ArrowsOnPipes = 150
                End If

                TempString = "AutoAdjust"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .AutoAdjust = CBoolean(temp)

            End With

            FileClose(HeadingNum)
            Exit Sub
Read_Error: 
        End If

        'Problem in file - use defaults instead
        Call LoadDefaultPrefs_Workspace_Pipe()
        TempString = "Error reading " & INI_FileName & " custom workspace preferences. "
        TempString = TempString & AppName & " default workspace preferences were used."
        If ErrorMessage <> "" Then TempString = TempString & vbNewLine & ErrorMessage
        Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
        FileClose(HeadingNum)

    End Sub
	
	''' <summary>
	''' Reads junction icon style, icon size, label location and closed-border display from the
	''' workspace section into WorkspacePref, then rearranges the workspace toolbox.
	''' </summary>
	Friend Sub LoadUserOptions_Workspace_Jct()
		
		Dim FN As Integer
		Dim temp As String
        Dim ErrorMessage As String
        Dim HeadingNum, HeadingLoc As Integer
        Dim TempString As String
        Dim IsOptional, ErrorMsgIsOn, err_FN As Boolean
		
		ErrorMessage = "Opening " & INI_FileName
		HeadingNum = FreeFile
		
		FileOpen(HeadingNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
        TempString = DatabaseObj(1).GetDBSectionHeader(5)
        IsOptional = False
        ErrorMsgIsOn = False
        Call LoadHeadingData(HeadingNum, TempString, HeadingLoc, IsOptional, ErrorMsgIsOn)
        If HeadingLoc = 0 Then
            ErrorMessage = "Can't find " & DatabaseObj(1).GetDBSectionHeader(5) & " heading"
        Else

            err_FN = False

            With WorkspacePref
                '************ Junction Options ************
                '********** Junction Style
                TempString = "JunctionIconStyle"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                ' WorkspacePref.JctIconStyle addresses the same target as the With block's
                ' shorthand.
                If FN > 0 Then WorkspacePref.JctIconStyle = CInteger(temp)

                '********** Junction Default Size
                TempString = "Junction Size"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .JunctionIconSize = CInteger(temp)

                '********** Junction Default Location of Label
                TempString = "JunctionLableLocation"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then .JctLabelLoc = CInteger(temp)

                '********** Junction Showing Border
                TempString = "Show Closed Jct Border"
                GetInputLine(TempString, FN, temp, ErrorMessage)
                If FN = 0 And err_FN = True Then GoTo Read_Error
                If FN > 0 Then WorkspacePref.ShowClosedJctBorder = CInteger(temp)

                ' Runs after all four junction values are stored and only on the success path; the
                ' defaults tail calls LoadDefaultPrefs_Workspace_Jct instead.
                Call ArrangeWorkspaceToolbox()


            End With
	
            FileClose(HeadingNum)
            Exit Sub
Read_Error: 
        End If

        'Problem in file - use defaults instead
        Call LoadDefaultPrefs_Workspace_Jct()
        TempString = "Error reading " & INI_FileName & " custom workspace preferences. "
        TempString = TempString & AppName & " default workspace preferences were used."
        If ErrorMessage <> "" Then TempString = TempString & vbNewLine & ErrorMessage
        Call ShowMessage(TempString, MsgBoxStyle.OkOnly, MsgBoxStyle.Critical)
        FileClose(HeadingNum)

    End Sub
	
End Class
