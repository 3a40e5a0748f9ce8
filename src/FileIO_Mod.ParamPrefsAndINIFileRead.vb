' Reads the application's settings file and the model parameter lists into shared program state.
' Most readers open the file by a free VB file number and locate a section heading with
' LoadHeadingData. They then pull named entries with GetInputLine, where a zero count means the
' entry was absent and the current or default value is kept. The two top-level entry points first
' open and close the file, then call the section readers in a set order. The layer-preferences
' writer rebuilds the file through a temporary copy and replaces only its own section, and Option
' Compare Text makes the = and <> string comparisons here, including heading matches,
' case-insensitive.
Option Compare Text
Imports System.IO

Partial Module FileIO_Mod
#Region "Parameter and Favorites Read"
    ''' <summary>
    ''' Fills ComponentData.ParameterData from the keyword entries available to GetInputLine. When
    ''' AllRequired is nonzero, the first missing entry ends the read, with ErrLocation as
    ''' GetInputLine left it. Otherwise missing entries keep their current values. The test ct = 0
    ''' And AllRequired is a bitwise And on an Integer, where True becomes -1: for AllRequired = 1,
    ''' a missing entry gives -1 And 1 = 1 (nonzero, exit), while ct = 3 gives 0 And 1 = 0.
    ''' </summary>
    Public Sub ParamPrefRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
        Dim ct As Integer = 0
        ErrLocation = ""
        With ComponentData.ParameterData
            ' Pressure and flow types are set to 1 on every read; they are not taken from any
            ' entry.
            .PressureType = 1
            .FlowType = 1
            Dim Line As String
            Dim RdngType As Integer
            Dim RdngText As String
            Dim i As Integer
            Line = "Power/Efficiency"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .PowerEffType = CInteger(RdngText, False)
            '================================================================================
            Line = "Loss Model"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .LossType = CInteger(RdngText, False)
            '================================================================================
            Line = "Elevation Specified"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then ComponentData.ParameterData.ElevationSpecified = CInteger(RdngText, False)
            'in 5.0.4, earlier versions allowed one of three displays of elevations
            '(relative to datum, not displayed, or absolute values).  Only relative is available now.
            If ComponentData.ParameterData.ElevationSpecified = -1 Then ComponentData.ParameterData.ElevationSpecified = 1 'old value for relative elevations
            '================================================================================
            Line = "Default Elevation"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then
                ' The label is set before parsing so a failure names this entry. The read goes on
                ' only if SplitValueAndUnits leaves ErrLocation empty, and this exit keeps the
                ' message even when AllRequired is zero.
                ErrLocation = "Default Elevation"
                SplitValueAndUnits(RdngText, .DefaultElevation, .DefaultElevationUnits, ErrLocation)
                If Len(ErrLocation) > 0 Then Exit Sub
            End If

            '================================================================================
            Line = "TankUseElev"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then ComponentData.ParameterData.TankDefaultUseElevation = CBoolean(RdngText)
            '================================================================================
            Line = "Always Control"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .ControlValveDefaultAlwaysControl = CBoolean(RdngText)
            '================================================================================
            Line = "PipeDesign"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .DesignFactorPipe = CSingle(RdngText, True, False)
            '================================================================================
            Line = "PipeDesignLosses"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then ComponentData.ParameterData.DesignFactorPipeLosses = CSingle(RdngText, True, False)
            '================================================================================
            Line = "PipeDesignHeatTransfer"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .DesignFactorHeatTransfer = CSingle(RdngText, True, False)
            '================================================================================
            Line = "JctDesign"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .DesignFactorJct = CSingle(RdngText, True, False)
            '================================================================================
            Line = "PumpDesign"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .DesignFactorPump = CSingle(RdngText, True, False)
            '================================================================================
            Line = "UseLastPipe"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .UseLastPipeAsDefault = CInteger(RdngText, False)
            '================================================================================
            Line = "LastMaterial"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            ' Text entries are stored trimmed, so spaces around the value in the file are dropped.
            If ct > 0 Then .LastMaterial = RdngText.Trim
            '================================================================================
            Line = "LastSize"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .LastSize = RdngText.Trim
            '================================================================================
            Line = "LastType"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .LastType = RdngText.Trim
            '================================================================================
            Line = "DefaultMaterial"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .DefaultMaterial = RdngText.Trim
            '================================================================================
            Line = "MaxDataPointsInTablesThisModel"
            GetInputLine(Line, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then .MaxDataPointsInTablesThisModel = CInteger(RdngText, False)
            '================================================================================
        End With
        ' Clearing here keeps missing optional entries from surfacing as an error; the early exits
        ' above never reach this line.
        If Not AllRequired Then ErrLocation = ""
    End Sub

    ''' <summary>
    ''' Reads one favorites entry per fitting category, from addlossCatElbow through addlossCatMax
    ''' inclusive. Each category's text serves as the entry name, and the value is handed to that
    ''' category's ParseFavoriteString. Missing entries follow the same AllRequired rule as
    ''' ParamPrefRead.
    ''' </summary>
    Public Sub FittingAndLossesFavoriteRead(ByRef AllRequired As Integer, ByRef ErrLocation As String)
        Dim ct As Integer = 0
        ErrLocation = ""
        Dim RdngText As String
        Dim LineString As String
        For FittingType As FittingLossItem.addlossCatEnum = FittingLossItem.addlossCatEnum.addlossCatElbow To FittingLossItem.addlossCatEnum.addlossCatMax
            LineString = ComponentData.AddLossMgr.GetAddLossCatText(FittingType)
            GetInputLine(LineString, ct, RdngText, ErrLocation)
            If ct = 0 And AllRequired Then Exit Sub
            If ct > 0 Then ComponentData.AddLossMgr(FittingType).ParseFavoriteString(RdngText)
        Next FittingType
        If Not AllRequired Then ErrLocation = ""
    End Sub
#End Region
#Region "READ.INI FILE"

    ''' <summary>
    ''' Reads the [DATABASE CONNECTIONS] section when it is present; without it, the static
    ''' databases and the pipe material connection are set up instead. The file is closed on both
    ''' paths.
    ''' </summary>
    Public Sub Read_INI_Database()
        Dim ErrLocation As String = "Opening " & INI_FileName
        Dim RecordNo, ct As Integer
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        ErrLocation = "Reading Library Connections"
        Dim ConnectErr As Integer
        LoadHeadingData(INIFileNo, "[DATABASE CONNECTIONS]", ct, False, False)
        If ct > 0 Then
            RecordNo = 0
            DBConnectRead(RecordNo, ErrLocation)
            ' The error dialog appears whenever ErrLocation is nonempty after DBConnectRead, which
            ' receives the reading label as its starting value.
            If Not String.IsNullOrEmpty(ErrLocation) Then Dialog_Mod.DispErrMsg(ErrLocation, GlobalDeclarations.appNumbers.appNumberCurrent, 0, "")
        Else
            DBCustom_Mod.SetStaticDatabases()
            SetPipeMaterialDBConnect(ConnectErr)
        End If
        FileClose(INIFileNo)
    End Sub

    ''' <summary>
    ''' Opening and at once closing the file makes an unopenable file fail here, before any section
    ''' reader runs; each reader then opens the file on its own.
    ''' </summary>
    Public Sub Read_INI_File(ByVal SourceType As Integer)
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        FileClose(INIFileNo)

        ' All section readers receive the same SourceType and run in this order, so later readers
        ' see the state set by earlier ones.
        Read_INI_UnitPref(SourceType)
        Read_INI_MDPref(SourceType)
        Read_INI_ToolboxPref(SourceType)
        Read_INI_ParameterPref(SourceType)
        Read_INI_WorkspacePref(SourceType)
        Read_INI_GraphPrefences(SourceType)
        Read_INI_PrintPageConfig()
        If EnableHPTFeatures Then Read_INI_AutoVaryControls()
        ComponentData.SizingPrefs.Read_INI()

        ' The highlight menu handler is called only when the menu's checked state disagrees with
        ' the Highlight value just read.
        If Not (GlobalDeclarations.FORMMenus.tb_Options_Highlight.Checked = ComponentData.ParameterData.Highlight) Then
            GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(False)
            GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(False)
        End If

        FileClose(INIFileNo)
    End Sub

    ''' <summary>
    ''' Reads the application-wide sections used at startup. As in Read_INI_File, the open and close
    ''' first confirm the file can be opened before each reader opens it again.
    ''' </summary>
    Friend Sub ReadApplicationInitializationFile()
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        FileClose(INIFileNo)

        Read_INI_LastFiles()

        Read_INI_RecentFluids()

        Read_INI_Primary()

        Read_INI_Language()

        Dim SourceType As Integer = 0
        Read_INI_GeneralPref(SourceType)
        Read_INI_PrintPageConfig()
        SourceType = 0
        Read_INI_GuideSettings(SourceType)
        Read_INI_AdvancedFeatures()
        Read_INI_VisualStyle()

        Read_INI_GlobalLayerPrefs()

        FileClose(INIFileNo)

    End Sub

    Public Sub Read_INI_HighlightPref_DEAD()
    End Sub

    ''' <summary>
    ''' Returns the value of an AnnotDef entry, which must be the line right after an [Annotation
    ''' Defaults] heading, or an empty string. The heading match is whole-line and case-insensitive,
    ''' and the heading line is not trimmed, so spaces around it prevent a match.
    ''' </summary>
    Friend Function Read_INI_AnnotDefault() As String
        Dim AnnotDefault As String = ""

        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        Dim Text As String = ""
        Do Until Text = "[Annotation Defaults]" Or EOF(INIFileNo)
            Text = LineInput(INIFileNo)
        Loop
        ' EOF is also true when the heading is the last line, so a heading with nothing after it
        ' yields an empty string.
        If EOF(INIFileNo) Then
            AnnotDefault = ""
        Else
            Text = LineInput(INIFileNo)
            Text = Text.Trim
            If Strings.Left(Text, 8) = "AnnotDef" Then
                ' Mid from position 10 skips the 8-character key and one separator, so
                ' "AnnotDef=Flow" gives "Flow". The trim then removes a space after the separator,
                ' as in "AnnotDef= Flow".
                Text = Mid(Text, 10)
                AnnotDefault = Text.Trim
                FileClose(INIFileNo)
                Return AnnotDefault
            End If
        End If

        FileClose(INIFileNo)
        Return AnnotDefault
    End Function

#Region "Advanced Pref"
    ''' <summary>
    ''' Sets option globals from [Advanced Features]. Each option is reset to its default just
    ''' before its entry is looked up, so a missing entry leaves the default. SpecialValveCurve is
    ''' reset before the heading check, but the other options are reset only when the heading is
    ''' found; without it they keep whatever values they held.
    ''' </summary>
    Public Sub Read_INI_AdvancedFeatures()
        Dim TestLine As String
        Dim RdngName, RdngText As String
        Dim ErrLocation As String, ct As Long
        SpecialValveCurve = False

        ErrLocation = "Opening " & INI_FileName
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input)
        Dim HeadingCt As Long
        RdngName = "[Advanced Features]"
        LoadHeadingData(INIFileNo, RdngName, HeadingCt, False, False)
        If HeadingCt > 0 Then
            RdngName = "SpecialValveCurve"
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then SpecialValveCurve = CommonNumbers.CBoolean(RdngText)

            'Version 8 preferences
            PipeStaticPressureBoundaryAvailable = False
            RdngName = "StaticPressure"
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then
                PipeStaticPressureBoundaryAvailable = CommonNumbers.CBoolean(RdngText)
            End If

            RdngName = "NusseltCorrelation"
            NusseltCorrelation = 0 'default
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then
                NusseltCorrelation = CommonNumbers.CInteger(RdngText, False)
            End If
            UseFilmReynolds = False
            RdngName = "UseFilmReynolds"
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then
                UseFilmReynolds = CommonNumbers.CBoolean(RdngText)
            End If
            UseAlternateSmoothFriction = False
            RdngName = "UseAlternateSmoothFriction"
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then
                UseAlternateSmoothFriction = CommonNumbers.CBoolean(RdngText)
            End If

            UseAltMomentumMixing = False
            RdngName = "UseAlternateMomentumMixing"
            GetInputLine(RdngName, ct, RdngText, ErrLocation)
            If ct > 0 Then
                UseAltMomentumMixing = CommonNumbers.CBoolean(RdngText)
            End If
        End If

        FileClose(INIFileNo)
    End Sub

#End Region

#End Region

#Region " User Interface GuiStateLibrary"
    ''' <summary>
    ''' Loads defaults first, then lets INIControlsRead overlay entries from [INI Controls].
    ''' ColorKey is set to 32 on every call, before either step.
    ''' </summary>
    Public Sub Read_INI_INIControls()
        Dim ErrLocation As String = "Opening " & INI_FileName
        Dim INIFileNo As Integer = FreeFile()
        Dim RecordNo As Integer
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        ComponentData.WorkspacePref.ColorKey = 32

        Dim ct As Integer
        LoadHeadingData(INIFileNo, "[INI Controls]", ct, False, False)
        If ct > 0 Then
            RecordNo = 0
            ComponentData.LoadINIControlDefaults()
            INIControlsRead(RecordNo, ErrLocation)
            FileClose(INIFileNo)
            Exit Sub
        Else
            ' A missing heading reaches ErrTrap whether or not the file is at its end, since the
            ' GoTo and the fall-through lead to the same label.
            If EOF(INIFileNo) Then GoTo ErrTrap
        End If

ErrTrap:
        ComponentData.LoadINIControlDefaults()
        ' Defaults are always applied here, but the error message appears only when reading
        ' stopped before the end of the file; a missing section at the end stays silent.
        If Not EOF(INIFileNo) Then
            Dim ErrMsg As String = "Error reading " & INI_FileName & " [INI Controls] section. "
            ErrMsg = ErrMsg & AppName & " default parameters were used."
            If Not String.IsNullOrEmpty(ErrLocation) Then ErrMsg = ErrMsg & ControlChars.CrLf & ErrLocation
            ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
        End If
        FileClose(INIFileNo)
    End Sub

#End Region

#Region "INI Language File"
    ''' <summary>
    ''' Builds LanguageObj from [Language Preferences]. An Output Language of 99 selects the file
    ''' named by the User Language File entry, and any other number is passed to Language as the
    ''' choice. A missing Output Language entry writes the section out through Write_INI_Language
    ''' and uses English. A missing heading or user file entry goes to SetEnglish.
    ''' </summary>
    Public Sub Read_INI_Language()
        Dim ErrLocation As String = "Opening " & INI_FileName
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LanguageObj = Nothing
        'the the section in the file
        Dim RdngName As String = "[Language Preferences]"
        Dim ct As Integer
        LoadHeadingData(INIFileNo, RdngName, ct, False, False)
        If ct = 0 Then
            ErrLocation = "Can't find [Language Preferences] heading"
            GoTo SetEnglish
        End If

        Dim RecordNo As Integer = 0
        Dim RdngType As Integer
        Dim RdngText As String
        RdngName = "Output Language"
        GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
        If RdngType = 0 And RecordNo Then GoTo SetEnglish
        If RdngType > 0 Then
            If CInteger(RdngText, False) = 99 Then
                RdngName = "User Language File"
                GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
                If RdngType = 0 Then GoTo SetEnglish
                If RdngType > 0 Then
                    LanguageObj = New Language(languageNames.UserSpecified, False, RdngText)
                Else
                    LanguageObj.UserFileName = ""
                    LanguageObj = New Language(languageNames.English, False, "")
                End If
            Else
                LanguageObj = New Language(CInteger(RdngText, False), False, "")
            End If
        Else
            ' The read handle is closed before Write_INI_Language runs, so this file number does
            ' not hold the file open during that call.
            FileClose(INIFileNo)
            Write_INI_Language()
            LanguageObj = New Language(languageNames.English, False, "")
            Exit Sub
        End If
        FileClose(INIFileNo)
        Exit Sub

' At end of file the fallback to English is silent, and the section is written out after the
' handle is closed. Otherwise the user sees the error text, with ErrLocation appended, before
' English is used.
SetEnglish:
        If EOF(INIFileNo) Then
            LanguageObj = New Language(languageNames.English, False, "")
            FileClose(INIFileNo)
            Write_INI_Language()
            Exit Sub
        End If
        Dim ErrMsg As String = "Error reading " & INI_FileName & " language preferences. "
        ErrMsg = ErrMsg & AppName & " default language preferences were used."
        If Not String.IsNullOrEmpty(ErrLocation) Then ErrMsg = ErrMsg & ControlChars.CrLf & ErrLocation
        ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

        LanguageObj = New Language(languageNames.English, False, "")
        FileClose(INIFileNo)

    End Sub
#End Region

#Region " Layer Preferences Read"
    ''' <summary>
    ''' Fills GlobalLayerPrefs from [Global Layer Preferences]; without the heading nothing changes,
    ''' and missing entries keep their current values.
    ''' </summary>
    Public Sub Read_INI_GlobalLayerPrefs()

        Dim ErrLocation As String = "Opening " & INI_FileName
        Dim INIFileNo As Integer = FreeFile()
        FileOpen(INIFileNo, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        Dim RdngType As Integer
        Dim RdngText, RdngName As String

        'Default Layer Preferences
        Dim ct As Integer
        RdngName = "[Global Layer Preferences]"
        LoadHeadingData(INIFileNo, RdngName, ct, False, False)
        If ct = 0 Then
            ErrLocation = "Can't find [Global Layer Preferences] heading"
            FileClose(INIFileNo)
            Exit Sub
        End If

        With GlobalLayerPrefs


            'Default Layer Preferences
            RdngName = "NumDigits"
            GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
            If RdngType > 0 Then
                .NumDigits = CommonNumbers.CInteger(RdngText, False)
            End If
            ' The existing TextOptions count, not the file, sets how many TextOptN entries are
            ' read. With 4 options, TextOpt0 to TextOpt3 are read and any TextOpt4 is ignored.
            ' Values go through CBool, which accepts True/False text or numeric text.
            For ndx As Integer = 0 To GlobalLayerPrefs.TextOptions.Count - 1
                RdngName = "TextOpt" & ndx
                GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
                If RdngType > 0 Then
                    .TextOptions(ndx) = CBool(RdngText)
                End If
            Next

            RdngName = "LabelFont"
            GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
            If RdngType > 0 Then
                ' Fonts are stored as name,size,style, so "Arial,8.25,1" gives 8.25-point Arial
                ' with style 1, which is FontStyle.Bold. An entry with fewer than three
                ' comma-separated parts throws when parse is indexed.
                Dim parse() As String = RdngText.Split(","c)
                .LabelFont = New Font(parse(0), CommonNumbers.CSingle(parse(1), True, False), CType(CInt(parse(2)), System.Drawing.FontStyle))
            End If

            RdngName = "TitleFont"
            GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
            If RdngType > 0 Then
                Dim parse() As String = RdngText.Split(","c)
                .TitleFont = New Font(parse(0), CommonNumbers.CSingle(parse(1), True, False), CType(CInt(parse(2)), System.Drawing.FontStyle))
            End If

            RdngName = "LegendFont"
            GetInputLine(RdngName, RdngType, RdngText, ErrLocation)
            If RdngType > 0 Then
                Dim parse() As String = RdngText.Split(","c)
                .LegendFont = New Font(parse(0), CommonNumbers.CSingle(parse(1), True, False), CType(CInt(parse(2)), System.Drawing.FontStyle))
            End If

        End With

        FileClose(INIFileNo)

    End Sub

    ''' <summary>
    ''' Rewrites the settings file with a new [Global Layer Preferences] section built from
    ''' GlobalLayerSettings. Lines up to the heading are copied, trimmed, into a temporary file,
    ''' then the new entries are written. The old section's lines are dropped up to the next heading
    ''' and the rest is copied. The temporary file then replaces the original, and a backup is made.
    ''' </summary>
    Public Sub Write_INI_GlobalLayerPrefs()
        Dim WriteFile As String
        Dim sw As System.IO.StreamWriter
        Dim sr As System.IO.StreamReader
        Try
            WriteFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)

            sw = New System.IO.StreamWriter _
                        (WriteFile, False, System.Text.Encoding.Default)
            sr = New System.IO.StreamReader _
                        (INI_FileName, System.Text.Encoding.Default)

            Dim Line As String = ""
            ' The heading line itself is copied too. The match is case-insensitive, and every
            ' copied line loses its leading and trailing whitespace.
            Do Until Line = "[Global Layer Preferences]" Or sr.EndOfStream
                Line = sr.ReadLine
                Line = Line.Trim
                sw.WriteLine(Line)
            Loop

            ' The Line check keeps a heading that is the file's last line from being written
            ' twice; only an absent heading is appended, after a blank line.
            If sr.EndOfStream AndAlso Line <> "[Global Layer Preferences]" Then
                sw.WriteLine()
                sw.WriteLine("[Global Layer Preferences]")
            End If

            With GlobalLayerSettings
                sw.WriteLine("NumDigits= " & .NumDigits)
                For ndx As Integer = 0 To .TextOptions.Count - 1
                    sw.WriteLine("TextOpt" & ndx & "= " & CBooleanWrite(.TextOptions(ndx)))
                Next
                ' Fonts are written as name,size,style to match the split in
                ' Read_INI_GlobalLayerPrefs; the style is the integer value of the FontStyle
                ' flags.
                sw.WriteLine("LabelFont= " & .LabelFont.Name & "," & _
                    CDecimalWrite(CStr(.LabelFont.Size)) & "," & _
                    CStr(CInt(.LabelFont.Style)))
                sw.WriteLine("TitleFont= " & .TitleFont.Name & "," & _
                    CDecimalWrite(CStr(.TitleFont.Size)) & "," & _
                    CStr(CInt(.TitleFont.Style)))
                sw.WriteLine("LegendFont= " & .LegendFont.Name & "," & _
                   CDecimalWrite(CStr(.LegendFont.Size)) & "," & _
                   CStr(CInt(.LegendFont.Style)))
                sw.WriteLine()
            End With


            Line = ""
            ' Skips the old entries of this section. These lines are not trimmed, so the next
            ' heading is found only if its first character is [. When this section is last, the
            ' loop reads to the end and nothing more is copied.
            Do Until (Not String.IsNullOrEmpty(Line) AndAlso Line.Substring(0, 1) = "[") Or sr.EndOfStream
                Line = sr.ReadLine
            Loop
            If (Not String.IsNullOrEmpty(Line)) AndAlso Line.Substring(0, 1) = "[" Then
                sw.WriteLine(Line)
                Line = ""
                Do Until sr.EndOfStream
                    Line = sr.ReadLine
                    Line = Line.Trim
                    sw.WriteLine(Line)
                Loop
            End If
            sw.Close()
            sr.Close()
            ' Both streams are closed before the copy, so neither file is held open when the
            ' temporary file overwrites the settings file and is deleted.
            FileCopy(WriteFile, INI_FileName)
            Kill(WriteFile)

            BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

        Catch
            Dim INIFileNo As System.IO.StreamWriter

            ' If the settings file could not be opened for reading because it does not exist, an
            ' empty file of that name is created. If the reader was opened, it is closed so the
            ' file is not left open.
            If sr IsNot Nothing Then
                sr.Close()
            ElseIf Not CommonFiles.FileExists(INI_FileName) Then
                INIFileNo = New IO.StreamWriter(INI_FileName, False, System.Text.Encoding.Default)
                INIFileNo.Close()
            End If
            ' The message takes Err.Number and Err.Description from the caught exception;
            ' afterward any open writer is closed and the temporary file is deleted if it exists.
            Dim ErrMsg As String = "Error updating initialization file general preferences. User updates not made. Error #" &
                    CommonStrings.ToSTR(Err.Number) & ": " & Err.Description
            ShowMessage(ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            If sw IsNot Nothing Then sw.Close()
            If CommonFiles.FileExists(WriteFile) Then Kill(WriteFile)
        End Try
    End Sub

#End Region

End Module
