Option Compare Text

Imports EGIS.ShapeFileLib
Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Math

Partial Module FileIO_Mod

#Region "INI"

#Region "Global"
    ''' <summary>
    ''' Opens the INI, finds the Advanced Solution Parameters heading and hands the reader LocalUDT.
    ''' The handle is closed on every path.
    ''' </summary>
    Public Sub Read_INI_AdvancedSolutionParameters_Impulse(ByRef LocalUDT As ComponentData.TransientControlStyle)

        Dim AnInputLine As String
        Dim FileSection As String
        Dim FoundFlag As Integer
        Dim ErrLocation As String
        Dim LoadOption As Integer
        Dim FileHandle As Integer
        FileSection = ("[Advanced Solution Parameters]")
        ErrLocation = "Opening " & INI_FileName
        FileHandle = FreeFile()
        ' Shared input mode matches the GSC reader. A missing INI file raises an error here before
        ' any warning.
        FileOpen(FileHandle, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(FileHandle, FileSection, FoundFlag, False,
                            False)

        If FoundFlag = 0 Then
            ErrLocation = "Can't find heading " & FileSection
        Else
            ' read in the solution parameters from the INI file
            LoadOption = 0
            ReadAdvancedSolutionControlFromFile_Impulse(LocalUDT, ErrLocation)
            If ((Not String.IsNullOrEmpty(ErrLocation)) And LoadOption) Then
                GoTo ErrorExit
            End If
            ' The FreeFile handle must be closed before leaving, or the number stays allocated.
            FileClose(FileHandle)
            Exit Sub
        End If

' The warning is shown only while the handle is not at end of file.
ErrorExit:
        ' check for error
        If EOF(FileHandle) = False Then
            AnInputLine = "Error reading " & INI_FileName & " custom advanced solution control parameters. "
            AnInputLine = AnInputLine & AFTAppName & " default advanced solution control parameters were used."
            If Not String.IsNullOrEmpty(ErrLocation) Then AnInputLine = AnInputLine & vbCrLf & ErrLocation
            ShowMessage(AnInputLine, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
        End If

        FileClose(FileHandle)

    End Sub

    ''' <summary>
    ''' ErrLocation is cleared on entry, so an empty value after the call means no read error was
    ''' recorded.
    ''' </summary>
    Private Sub ReadAdvancedSolutionControlFromFile_Impulse(ByRef LocalUDT As ComponentData.TransientControlStyle, ByRef ErrLocation As String)
        Dim i As Integer
        Dim LookedForFlag As Integer
        Dim ErrLocation2 As String
        Dim ErrFlag As Integer

        ' initialize error code
        ErrFlag = 0
        LookedForFlag = 0
        ErrLocation = ""

    End Sub

#End Region

#Region "GSC"
    ''' <summary>
    ''' Rewrites only the GSC Preferences section. It copies the INI through a temporary file,
    ''' replaces the original, then backs it up.
    ''' </summary>
    Friend Sub Write_INI_GSCPreferences()

        Dim ANewFileName As String
        Dim StreamWriter As StreamWriter
        Dim StreamReader As StreamReader = Nothing
        Dim WriteLine As String
        Dim ReadLine As String
        Dim FileSection As String
        ' The temporary file is created alongside the INI file type so the final copy stays on the
        ' same path kind.
        ANewFileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        FileSection = ("[GSC Preferences]")
        ' False overwrites any existing temporary file instead of appending to it. Reader and
        ' writer both use Encoding.Default, so text round-trips in the system ANSI code page.
        StreamWriter = New StreamWriter(ANewFileName, False, System.Text.Encoding.Default)
        Try
        StreamReader = New StreamReader(INI_FileName, System.Text.Encoding.Default)

        ' create the temporary file and save solution data it to the file
        ReadLine = ""
        ' get to the first section
        Do Until ((ReadLine = FileSection) Or StreamReader.EndOfStream)
            ReadLine = StreamReader.ReadLine
            ' Trimming before the comparison lets an indented header still be found. It also means
            ' every copied line loses its leading and trailing spaces.
            ReadLine = ReadLine.Trim
            StreamWriter.WriteLine(ReadLine)
        Loop

        ' see if we were at the end of the file
        If StreamReader.EndOfStream And ReadLine <> FileSection Then
            StreamWriter.WriteLine()
            StreamWriter.WriteLine(FileSection)
        End If

        ' write out a new section
        WriteGSCPrefToFile(StreamWriter)
        StreamWriter.WriteLine()
        ' find next section
        ReadLine = ""
        ' AndAlso keeps Substring from running on an empty line. This loop discards the old
        ' section's entries until the next line starting with "[".
        Do Until ((Not String.IsNullOrEmpty(ReadLine)) AndAlso ReadLine.Substring(0, 1) = "[") Or StreamReader.EndOfStream
            ReadLine = StreamReader.ReadLine
        Loop
        ' The header that ended the skip is written back first, then the rest of the file follows.
        If (Not String.IsNullOrEmpty(ReadLine)) AndAlso ReadLine.Substring(0, 1) = "[" Then
            ' write current line or next line to file
            StreamWriter.WriteLine(ReadLine)
            ReadLine = ""
            Do Until StreamReader.EndOfStream
                ReadLine = StreamReader.ReadLine
                ReadLine = ReadLine.Trim
                StreamWriter.WriteLine(ReadLine)
            Loop
        End If
        ' Both streams must be closed before FileCopy. Closing flushes the temporary file, and the
        ' reader still holds the INI file open.
        Finally
            StreamWriter.Close()
            If StreamReader IsNot Nothing Then StreamReader.Close()
        End Try
        ' The rebuilt file replaces the INI only after it is complete. If writing fails earlier,
        ' the INI on disk is left as it was.
        FileCopy(ANewFileName, INI_FileName)
        Kill(ANewFileName)
        ' The backup is taken from the updated INI, after the temporary file is gone.
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    ''' <summary>
    ''' Writes one line per entry, keyed from 1: with NumDOTCtrlData = 3 this gives "GSC Data1="
    ''' through "GSC Data3=". CDecimalWrite here pairs with CDecimalRead in
    ''' ReadGSCPreferencesFromFile; change both together.
    ''' </summary>
    Private Sub WriteGSCPrefToFile(ByRef StreamWriter As StreamWriter)

        Dim i As Integer

        With GSCData
            For i = 1 To .NumDOTCtrlData
                ' write parameter value and units
                StreamWriter.WriteLine("GSC Data" & ToSTR(i) & "=" & CDecimalWrite(ToSTR(.DOTCtrlData(i).ParamVal)))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Loads the GSC Preferences section into LocalUDT. On failure it warns the user and resets
    ''' GSCData to defaults.
    ''' </summary>
    Friend Sub Read_INI_GSCPreferences(ByRef LocalUDT As Optimization_Mod.OptimizationInfo)

        Dim AnInputLine As String
        Dim FileSection As String
        Dim FoundFlag As Integer
        Dim ErrLocation As String
        Dim LoadOption As Integer
        Dim FileHandle As Integer
        FileSection = ("[GSC Preferences]")
        ErrLocation = "Opening " & INI_FileName
        FileHandle = FreeFile()
        ' Shared input mode lets other readers keep the INI open. A missing file raises an error
        ' from FileOpen rather than reaching the warning below.
        FileOpen(FileHandle, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(FileHandle, FileSection, FoundFlag, False,
                            False)

        If FoundFlag = 0 Then
            ErrLocation = "Can't find heading " & FileSection
        Else
            ' read in the solution parameters from the INI file
            LoadOption = 0
            ReadGSCPreferencesFromFile(LocalUDT, ErrLocation)
            If ((Not String.IsNullOrEmpty(ErrLocation)) And LoadOption) Then
                GoTo ErrorExit
            End If
            ' Every exit path closes the FreeFile handle; otherwise that file number stays in use.
            FileClose(FileHandle)
            Exit Sub
        End If

' The warning is shown only while the handle is not at end of file.
ErrorExit:
        ' check for error
        If EOF(FileHandle) = False Then
            AnInputLine = "Error reading " & INI_FileName & " custom GSC preferences. "
            AnInputLine = AnInputLine & AFTAppName & " default GSC preferences were used."
            If Not String.IsNullOrEmpty(ErrLocation) Then AnInputLine = AnInputLine & vbCrLf & ErrLocation
            ShowMessage(AnInputLine, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))

            ' On a failed read only the global GSCData is reset to defaults. LocalUDT keeps
            ' whatever was loaded before the failure.
            LoadOptControlDefaults(GSCData, True, False, True, True)
        End If

        FileClose(FileHandle)

    End Sub

    ''' <summary>
    ''' ErrLocation is emptied first so the caller can treat a non-empty value as a read failure.
    ''' </summary>
    Private Sub ReadGSCPreferencesFromFile(ByRef LocalUDT As Optimization_Mod.OptimizationInfo, ByRef ErrLocation As String)
        Dim i As Integer
        Dim AnInputString As String
        Dim LookedForFlag As Integer
        Dim ErrLocation2 As String
        Dim ErrFlag As Integer

        ' initialize error code
        ErrFlag = 0
        LookedForFlag = 0
        ErrLocation = ""

        With LocalUDT
            ' The count comes from LocalUDT, not from the file. Stored entries beyond
            ' NumDOTCtrlData are ignored, and missing ones keep their current ParamVal.
            For i = 1 To .NumDOTCtrlData
                ' Key names are built per index. Index 2 looks for "GSC Data2", the same text
                ' WriteGSCPrefToFile produces.
                ErrLocation2 = "GSC Data" & ToSTR(i)
                GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
                If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
                If LookedForFlag > 0 Then
                    LocalUDT.DOTCtrlData(i).ParamVal = CDecimalRead(AnInputString)
                End If
            Next i
        End With

    End Sub
#End Region


    ''' <summary>
    ''' Every key is optional. A key missing from the file leaves that field of LocalUDT at whatever
    ''' value it held on entry. Reading stops early only when a value-and-units split fails.
    ''' </summary>
    Private Sub ReadSolutionControlFromFile(ByRef LocalUDT As ComponentData.SolutionInfo, ByRef ErrLocation As String)
        Dim i As Integer
        Dim AnInputString As String
        Dim LookedForFlag As Integer
        Dim ErrLocation2 As String
        Dim ErrFlag As Integer

        ' initialize error code
        ErrFlag = 0
        LookedForFlag = 0
        ErrLocation = ""

        ' *************************************************************************************************************************************

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS PRESSURE TOLERANCE TYPE.
        ErrLocation2 = "PresTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.PressureType = CInteger(AnInputString)
        End If
        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS PRESSURE TOLERANCE TYPE.
        ErrLocation2 = "PresAbsTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.AbsPressureType = CInteger(AnInputString)
        End If

        '	GET INPUT STRING FROM UNIT DATA FILE.
        '	SEE IF IT REPRESENTS A PRESSURE TOLERANCE.
        ErrLocation2 = "PresAbsTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then

            ' The label doubles as the error text. Unless SplitValueAndUnits empties it, reading
            ' stops here and every later key keeps its prior value.
            ErrLocation = "Absolute Pressure Tolerance"
            SplitValueAndUnits(AnInputString, LocalUDT.AbsPressure,
                LocalUDT.PressureUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        '	GET INPUT STRING FROM UNIT DATA FILE.
        '	SEE IF IT REPRESENTS A PRESSURE TOLERANCE.
        ErrLocation2 = "PresRelTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.RelPressure = CSingle(AnInputString)
        End If

        ErrLocation2 = "Exhaustive"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                   ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.UseExhaustivePressureTolerance = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS ENTHALPY TOLERANCE TYPE.
        ErrLocation2 = "EnthTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.TemperatureEnthalpyType = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS ENTHALPY TOLERANCE.
        ErrLocation2 = "EnthAbsTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ErrLocation = "Absolute Temperature Tolerance"
            SplitValueAndUnits(AnInputString, LocalUDT.AbsTemperatureEnthalpy,
                LocalUDT.TemperatureEnthalpyUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS ENTHALPY TOLERANCE.
        ErrLocation2 = "EnthRelTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.RelTemperatureEnthalpy = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS FLOW TOLERANCE TYPE.
        ErrLocation2 = "FlowTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.FlowType = CInteger(AnInputString)
        End If
        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS FLOW TOLERANCE TYPE.
        ErrLocation2 = "FlowAbsTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.AbsFlowType = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS FLOW TOLERANCE.
        ErrLocation2 = "FlowAbsTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ErrLocation = "Absolute Flow Tolerance"
            SplitValueAndUnits(AnInputString, LocalUDT.AbsFlow,
                LocalUDT.FlowUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS FLOW TOLERANCE.
        ErrLocation2 = "FlowRelTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.RelFlow = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS CONSENTRATION TOLERANCE TYPE.
        ErrLocation2 = "ConsTolType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.ConcentrationType = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS consentration TOLERANCE.
        ErrLocation2 = "ConsAbsTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ' Unlike the other value-and-units keys, a failed split here does not stop the read.
            ' The units fall back to "Percent" and the remaining keys are still loaded.
            ErrLocation = "Absolute Consentration Tolerance"
            SplitValueAndUnits(AnInputString, LocalUDT.AbsConcentration,
                LocalUDT.ConcentrationUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then LocalUDT.ConcentrationUnits = "Percent"
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS consentration TOLERANCE.
        ErrLocation2 = "ConsRelTol"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.RelConcentration = CSingle(AnInputString)
        End If
        ' Recommended solution method
        ErrLocation2 = "Recommended Solution Method"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.UseRecommendedMethod = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS SOLUTION METHOD.
        ErrLocation2 = "Method"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.SolutionMethod = CInteger(AnInputString)
            ' Only methods 2 through 7 are accepted. Any other stored number, for example 1 or 8,
            ' is replaced by 5.
            If ((LocalUDT.SolutionMethod < 2) Or (LocalUDT.SolutionMethod >
                7)) Then LocalUDT.SolutionMethod = 5
        End If

        ErrLocation2 = "Increment Type"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.IncremType = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS SEGMENTATION UNITS.
        ErrLocation2 = "Segment Units"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ' The units are trimmed so a comparison such as the None check below is not thrown off
            ' by stray spaces.
            LocalUDT.LengthSegmentUnits = AnInputString.Trim
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS SEGMENTATION.
        ErrLocation2 = "Segments"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.LengthSegments = CSingle(AnInputString)
            ' This check relies on Segment Units being read first, so keep that order. Option
            ' Compare Text makes "none" and "NONE" match as well. A stored 0.5 with units None
            ' becomes 2.
            If ((LocalUDT.LengthSegments < 1) And LocalUDT.LengthSegmentUnits =
                "None") Then LocalUDT.LengthSegments = 2
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "Mach Size"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.MachSize = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS isothermal TEMPERATURE.
        ErrLocation2 = "IsothermalTemp"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.IsothermalTemperature = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS isothermal TEMPERATURE UNITS.
        ErrLocation2 = "IsothermalTempUnits"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ' Trimmed for the same reason as the segment units; the value is kept as text, not
            ' parsed.
            LocalUDT.IsothermalTemperatureUnits = AnInputString.Trim
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS OPTION TO USE SPECIFIED isothermal
        ' TEMPERATURES IN PIPES.
        ErrLocation2 = "UsePipeIsothermal"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.UsePipeIsothermalWhenAvailable = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS OPTION TO USE LUMPED METHOD TO INITIALIZE
        ' state VARIABLES.
        ErrLocation2 = "UseLumpedMethodToInitialize"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.UseLumpedMethodToInitialize = CBoolean(AnInputString)
        End If

        ' TEMPORARILY NOT ALLOWED FOR PSEUDO-TRANSIENT.
        If ((LocalUDT.SolutionMethod = 6) Or (LocalUDT.SolutionMethod = 7)) Then LocalUDT.UseLumpedMethodToInitialize = False

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS RELAX TYPE.
        ErrLocation2 = "RelaxationType"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.RelaxationType = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS FLOW RELAX.
        ErrLocation2 = "FlowRelaxation"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.FlowRelaxation = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS PRESSURE RELAX.
        ErrLocation2 = "PresRelaxation"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.PressureRelaxation = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS RESISTRelax.
        ErrLocation2 = "ResistRelaxation"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.ResistanceRelaxation = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS MAX TEMPERATURE LIMIT.
        ErrLocation2 = "TempLimitUpper"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then

            ' KLUDGE, didn't save units before
            ErrLocation = "Upper Temperature Limit"
            SplitValueAndUnits(AnInputString, LocalUDT.MaxTemperatureLimit,
                LocalUDT.MaxMinTemperatureLimitUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS MIN TEMPERATURE LIMIT.
        ErrLocation2 = "TempLimitLower"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then

            ' KLUDGE, didn't save units before
            ErrLocation = "Lower Temperature Limit"
            ' Upper and lower temperature limits share MaxMinTemperatureLimitUnits, so the units
            ' on TempLimitLower overwrite those read with TempLimitUpper. The two keys should
            ' always be written with the same units.
            SplitValueAndUnits(AnInputString, LocalUDT.MinTemperatureLimit,
                LocalUDT.MaxMinTemperatureLimitUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS MAX PRESSURE LIMIT.
        ErrLocation2 = "PresLimitUpper"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then

            ErrLocation = "Upper Pressure Limit"
            SplitValueAndUnits(AnInputString, LocalUDT.MaxPressureLimit,
                LocalUDT.MaxMinPressureLimitUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS MIN PRESSURE LIMIT.
        ErrLocation2 = "PresLimitLower"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then

            ErrLocation = "Lower Pressure Limit"
            ' As with temperature, both pressure limits write into MaxMinPressureLimitUnits.
            ' Whichever of the two keys is read last decides the units for both values.
            SplitValueAndUnits(AnInputString, LocalUDT.MinPressureLimit,
                LocalUDT.MaxMinPressureLimitUnits, ErrLocation)
            ' CHECK IF LOAD WAS SUCCESSFUL.
            ' IF YES, PROCEED WITH NEXT VALUE.
            If Not String.IsNullOrEmpty(ErrLocation) Then Exit Sub
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS OPTION TO OUTPUT FLOW BALANCE
        ErrLocation2 = "FlowBalance"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.FlowBalance = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS OPTION TO OUTPUT ENERGY BALANCE
        ErrLocation2 = "EnergyBalance"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.EnergyBalance = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS OPTION TO OUTPUT consentration balance
        ErrLocation2 = "ConcentrationBalance"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.ConcentrationBalance = CBoolean(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS MAX Iterations
        ErrLocation2 = "Maximum Iterations"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.MaxIterations = CInteger(AnInputString)
        End If

        ErrLocation2 = "Maximum Local Iterations"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ' This value is converted with CLong, not CInteger, so it may exceed the Integer
            ' range.
            LocalUDT.Max_Local_Iterations = CLong(AnInputString)
        End If

        ErrLocation2 = "MaxLocalIterationRetries"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        ' The retry count is kept separate from Maximum Local Iterations and is read as an
        ' Integer.
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.MaxLocalIterationRetries = CInteger(AnInputString)
        End If

        ' Key text is matched as written, including its spelling. Changing it here stops existing
        ' INI files from supplying this value.
        ErrLocation2 = "NumInternalSectionsSimplied"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.NumInternalSectionsForSimpliedMethods = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ' SEE IF IT REPRESENTS Local Iteration Tolerance
        ErrLocation2 = "Local Iteration Tolerance"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.ToleranceOnLocalIteration = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "SolverNonProgress"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            ' This value is also converted with CLong to match a Long-sized field.
            LocalUDT.SolverNonProgressIterations = CLong(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "Keep Iteration History"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.KeepHistory = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "Matrix Method"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.MatrixMethod = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "GS Relax"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.GSRelax = CSingle(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "AutoDetect"
        ' The key name differs from the field it fills. Existing files store it under AutoDetect,
        ' so rename only the field.
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.MaxIterBetweenFlowChangeLowering = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "AutoRelax"
        ' As with AutoDetect, the stored key AutoRelax feeds UseAutoRelaxWhenFixed and must keep
        ' this name.
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                    ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.UseAutoRelaxWhenFixed = CInteger(AnInputString)
        End If

        ' GET INPUT STRING FROM UNIT DATA FILE.
        ErrLocation2 = "NumHEXThermSections"
        GetInputLine(ErrLocation2, LookedForFlag, AnInputString,
                  ErrLocation)
        If ((LookedForFlag = 0) And ErrFlag) Then Exit Sub
        If LookedForFlag > 0 Then
            LocalUDT.NumHEXThermSections = CInteger(AnInputString)
        End If

    End Sub

#End Region

End Module
