Option Compare Text

Partial Module FileIO_Mod

    ''' <summary>
    ''' Loads one output-parameter group's visual report selection for one mode. Returns False when
    ''' a required line is missing or the ID line holds descriptions instead of numbers; otherwise
    ''' returns True, including when the optional line is absent.
    ''' </summary>
    Friend Function ReadVRGroupParametersFromFileAndLoadVRObj(ByRef LocalVRDataUDT As Graphics.VisualPrefInfo, ByVal GroupEnum As ComponentData.OutputParamGroupEnum,
                                                              ByVal GroupName As String, ByVal NUM_PARAMS As Integer, ByVal VRMode As Graphics.VRModeEnum,
                                                              ByVal AllRequired As Boolean) As Boolean
        '---------------------------------------------------------------------------------------------
        '   Stead State or Transient VR
        '               Parameter Selection
        ' 
        '---------------------------------------------------------------------------------------------
        Dim NumLines, NumValues As Integer
        Dim DataLine, UnitLine As String
        Dim TempArrayUnit(0 To 100) As String
        Dim Units As Boolean
        Dim ErrLocation As String
        Dim NumDescriptions As Integer
        Dim TempArrayInt(0 To 100) As Integer
        Dim GroupNumArray As Integer()
        Dim ParamIDArray As Integer(,), UnitGroupArray As String(,)
        Dim PrefixLabel As String
        Dim TransLabel As String = ""
        Dim VRmodeIndex As Integer
        Dim OutParArray() As OutputParameter

        GroupNumArray = LocalVRDataUDT.GetVRNumGroupArray(GroupEnum)
        ParamIDArray = LocalVRDataUDT.GetVRParamIDGroupArray(GroupEnum)
        UnitGroupArray = LocalVRDataUDT.GetVRUnitsGroupArray(GroupEnum)
        OutParArray = ComponentData.GetOutputParamGroupFromGroupNumber(GroupEnum)

        '------------------------------------------------------

        Select Case VRMode
            ' The enum value also serves as the first index into the per-mode arrays, so each mode
            ' keeps its own selection.
            Case Graphics.VRModeEnum.ModeInput
                PrefixLabel = "Input"
                VRmodeIndex = Graphics.VRModeEnum.ModeInput
            Case Graphics.VRModeEnum.ModeSteadyOutput
                PrefixLabel = "Output"
                VRmodeIndex = Graphics.VRModeEnum.ModeSteadyOutput
            Case Graphics.VRModeEnum.ModeTransientOutput
                PrefixLabel = "Output"
                TransLabel = "Transient"
                VRmodeIndex = Graphics.VRModeEnum.ModeTransientOutput
        End Select

        ' The key is built as "VR", then "Transient" for transient output only, then the group
        ' name, then "Input" or "Output". A VRMode outside the three cases leaves PrefixLabel as
        ' Nothing, which concatenates as an empty string, and leaves VRmodeIndex at 0.
        GetInputLine("VR" & TransLabel & GroupName & PrefixLabel, NumLines, DataLine, ErrLocation)
        ' A missing line fails only when AllRequired is set. Otherwise the function returns True
        ' and leaves this mode's entries untouched.
        If (NumLines = 0 And AllRequired = True) Then
            Return False
        End If

        If (NumLines > 0) Then 'Input data is optional
            ' -1 goes in, and NumValues comes back as the upper bound of the loop below. If it is
            ' still -1 or 1, no IDs are read.
            NumValues = -1

            ErrLocation = "Visual Report " & TransLabel & GroupName & PrefixLabel & "Data Order"
            GetIntArray(DataLine, 1, NumValues, TempArrayInt, NumDescriptions, ErrLocation, False)
            ' A nonzero NumDescriptions from GetIntArray ends the read with False before anything
            ' is written into the VR arrays.
            If NumDescriptions > 0 Then Return False

            '*** Get the Units for the selected parameters ***
            GetInputLine("VR" & TransLabel & GroupName & PrefixLabel & "Units", NumLines, UnitLine, ErrLocation)
            ' A missing or rejected units line does not fail the read. Every kept parameter then
            ' gets "None" as its unit.
            If NumLines = 0 Then 'No Units Line Exists - will find it needed
                Units = True
            Else
                Units = False
                GetStringArray(UnitLine, 1, NumValues, TempArrayUnit, NumDescriptions, ErrLocation)
                If NumDescriptions > 0 Then Units = True 'No Units Exist
            End If

            '   Insert the Flowpath Number
            GroupNumArray(VRmodeIndex) = TempArrayInt(1)

            Dim ii As Integer = 0
            ' The first value in the line is the count, and the IDs start at index 2. Rejected
            ' entries are counted in ii, so kept ones are packed from slot 1 with no gaps. For
            ' example, the values 3,5,99,7 with NUM_PARAMS 50 (both 5 and 7 displayable) put 5 in
            ' slot 1 and 7 in slot 2, and the stored count drops from 3 to 2.
            For i As Integer = 2 To NumValues

                Dim TempParamID As Integer
                ' In transient mode a negative ID passes the range check by its magnitude, but the
                ' signed value is what gets stored below, so the sign is kept in ParamIDArray.
                TempParamID = If(VRmodeIndex = Graphics.VRModeEnum.ModeTransientOutput, Math.Abs(TempArrayInt(i)), TempArrayInt(i))
                If (TempParamID < 1 Or TempParamID > NUM_PARAMS) Then 'Known Limitation change as needed
                    'Has the potential to decrement the number of variables
                    'but will continue to read the data.
                    ii += 1

                ElseIf (OutParArray(TempParamID).DisplayStatus < 0) Then
                    ' OutParArray is indexed by an ID already checked to be within 1 to
                    ' NUM_PARAMS, so it needs at least NUM_PARAMS + 1 entries. Parameters with a
                    ' negative DisplayStatus are dropped and counted in ii, just like out-of-range
                    ' IDs.
                    ii += 1

                Else
                    'add the parameter ID into the VR array
                    ParamIDArray(VRmodeIndex, i - 1 - ii) = TempArrayInt(i)
                    'add the unit into the VR unit array
                    If Units = True Then
                        UnitGroupArray(VRmodeIndex, i - 1 - ii) = "None"
                    Else
                        ' Units are matched by position. The unit at index i belongs to the ID at
                        ' index i of the data line, and both land in the same packed slot.
                        UnitGroupArray(VRmodeIndex, i - 1 - ii) = TempArrayUnit(i)
                    End If
                End If
            Next i
            ' The stored count came from the first value in the line, not from NumValues. This
            ' subtraction gives the number of filled slots only when that first value matched the
            ' number of IDs that followed it.
            If ii > 0 Then
                'Decrement the number of pipe variables
                GroupNumArray(VRmodeIndex) -= ii
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same layout as the parameter group reader, but for design-requirement sets: the first value
    ''' is the count and the rest are constraint set numbers.
    ''' </summary>
    Friend Function ReadVRDesignRequirementsFromFileAndLoadVRObj(ByRef LocalVRDataUDT As Graphics.VisualPrefInfo, ByVal DRType As Optimization_Mod.DesignRequirementTypeEnum,
                            ByVal VRMode As Graphics.VRModeEnum, ByVal AllRequired As Boolean) As Boolean


        '---------------------------------------------------------------------------------------------
        '   Stead State or Transient Visual Report
        '           Contains Design Requirement Block Selection
        ' 
        '---------------------------------------------------------------------------------------------


        Dim NumLines, NumValues As Integer
        Dim TempArray(0 To 100) As Integer
        Dim DataLine, PrefixLabel, TransLabel As String
        Dim ErrLocation As String
        Dim NumDescriptions As Integer
        Dim VRDRNumDescriptor As Integer()
        Dim VRDRFPDescriptor As Integer(,)
        Dim CurrLabel As String
        Dim VRmodeIndex As Integer
        Dim ConsArr As DesignRequirementMgr


        TransLabel = ""
        Select Case VRMode
            Case Graphics.VRModeEnum.ModeInput
                PrefixLabel = "Input"
                VRmodeIndex = Graphics.VRModeEnum.ModeInput

            Case Graphics.VRModeEnum.ModeSteadyOutput
                PrefixLabel = "Output"
                VRmodeIndex = Graphics.VRModeEnum.ModeSteadyOutput

            Case Graphics.VRModeEnum.ModeTransientOutput
                PrefixLabel = "Output"
                TransLabel = "Transient"
                VRmodeIndex = Graphics.VRModeEnum.ModeTransientOutput
        End Select

        Select Case DRType
            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes
                CurrLabel = "PipeDR"
                VRDRNumDescriptor = LocalVRDataUDT.NumPipeDesignRequirements
                VRDRFPDescriptor = LocalVRDataUDT.PipeDesignRequirements
                ConsArr = Optimization_Mod.PipeConstraints

            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts
                CurrLabel = "JctDR"
                VRDRNumDescriptor = LocalVRDataUDT.NumJctDesignRequirements
                VRDRFPDescriptor = LocalVRDataUDT.JctDesignRequirements
                ConsArr = Optimization_Mod.JctConstraints

            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps
                CurrLabel = "PumpDR"
                VRDRNumDescriptor = LocalVRDataUDT.NumPumpDesignRequirements
                VRDRFPDescriptor = LocalVRDataUDT.PumpDesignRequirements
                ConsArr = Optimization_Mod.PumpConstraints

            Case Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves
                CurrLabel = "ValveDR"
                VRDRNumDescriptor = LocalVRDataUDT.NumValveDesignRequirements
                VRDRFPDescriptor = LocalVRDataUDT.ValveDesignRequirements
                ConsArr = Optimization_Mod.CVConstraints
        End Select

        '--------------------------------------------------------------------

        GetInputLine("VR" & TransLabel & CurrLabel & PrefixLabel, NumLines, DataLine, ErrLocation)
        If (NumLines = 0 And AllRequired = True) Then
            Return False
        End If

        If (NumLines > 0) Then 'Input data is optional
            NumValues = -1

            ErrLocation = "Visual Report " & TransLabel & CurrLabel & PrefixLabel & "Data Order"
            GetIntArray(DataLine, 1, NumValues, TempArray, NumDescriptions, ErrLocation, False)
            If NumDescriptions > 0 Then Return False

            '   Insert the Flowpath Number
            VRDRNumDescriptor(VRmodeIndex) = TempArray(1)

            Dim ii As Integer = 0
            For i As Integer = 2 To NumValues
                ' Valid numbers run from 1 to NumConstraintSets of the matching manager. No
                ' absolute value is taken here, so negative entries are dropped in every mode.
                If (TempArray(i) < 1 Or TempArray(i) > ConsArr.NumConstraintSets) Then
                    'Has the potential to decrement the number of design requirements
                    'but will continue to read the data.
                    ii += 1

                Else

                    ' Packed the same way as parameter IDs: i - 1 - ii closes the gaps left by
                    ' rejected entries.
                    VRDRFPDescriptor(VRmodeIndex, i - 1 - ii) = TempArray(i)

                End If
            Next i
            If ii > 0 Then
                'Decrement the number of design requirements
                VRDRNumDescriptor(VRmodeIndex) -= ii
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Reads [Solution Preferences] from the shared settings file into LocalUDT. There is no error
    ''' handler, so a FileOpen failure propagates to the caller.
    ''' </summary>
    Public Sub Read_INI_SolutionPreferences(ByRef LocalUDT As ComponentData.SolutionInfo)
        '----------------------------------------------------
        '   This subroutine will read the Solution
        '   Preferences in the [Solution Preferences]
        '   heading space of the AFT.INI file.
        '----------------------------------------------------
        Dim Heading As String = "[Solution Preferences]"
        Const SuppressMessage As Boolean = False
        Dim NumValues As Integer
        Dim ErrString As String
        Dim ErrLocation As String
        ErrLocation = "Opening " & INI_FileName
        Dim fileNum As Integer = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(fileNum, Heading, NumValues, False, SuppressMessage)
        ' A NumValues of zero means LoadHeadingData did not find the heading, and control falls
        ' through to the end-of-file test below.
        If NumValues = 0 Then
            ErrLocation = "Can't find heading " & Heading
        Else
            Dim NewFileVersion As Integer = 0  'Header did not contain a version number
            ReadSolutionControlFromFile(LocalUDT, ErrLocation)
            If (String.IsNullOrEmpty(ErrLocation) And NewFileVersion) = 0 Then
                FileClose(fileNum)
                Exit Sub
            End If
        End If
        ' The message and defaults appear only when the read position is not at the end of the
        ' file. Otherwise LocalUDT keeps the values it had on entry.
        If EOF(fileNum) = False Then
            ErrString = "Error reading " & INI_FileName & " custom solution control preferences. "
            ErrString = ErrString & AFTAppName & " default solution control preferences were used."
            If String.IsNullOrEmpty(ErrLocation) = False Then ErrString = ErrString & vbNewLine & ErrLocation
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            'Load solution control defaults
            ComponentData.LoadSolutionCtrlPrefDefaults(LocalUDT, False)
        End If
        FileClose(fileNum)
    End Sub

    ''' <summary>
    ''' Reads [System Data Preferences] in the same way. On a failed read it loads
    ''' LoadSystemDataATKFPrefDefaults.
    ''' </summary>
    Public Sub Read_INI_SystemDataPreferences(ByRef LocalUDT As ComponentData.SystemProperties)
        '----------------------------------------------------
        '   This subroutine will read the System Data
        '   Preferences in the [System Data Preferences]
        '   heading space of the AFT.INI file.
        '----------------------------------------------------
        Dim Heading As String = "[System Data Preferences]"
        Const SuppressMessage As Boolean = False
        Dim NumValues As Integer
        Dim ErrString As String
        Dim ErrLocation As String
        ErrLocation = "Opening " & INI_FileName
        Dim fileNum As Integer = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(fileNum, Heading, NumValues, False, SuppressMessage)
        If NumValues = 0 Then
            ErrLocation = "Can't find heading " & Heading
        Else
            Dim NewFileVersion As Integer = 0  'Header did not contain a version number
            ReadSystemDataPrefFromFile(LocalUDT, ErrLocation)
            If (Not String.IsNullOrEmpty(ErrLocation) And NewFileVersion) = 0 Then
                FileClose(fileNum)
                Exit Sub
            End If
        End If
        If EOF(fileNum) = False Then
            ErrString = "Error reading " & INI_FileName & " custom system data preferences. "
            ErrString = ErrString & AFTAppName & " default system data preferences were used."
            If String.IsNullOrEmpty(ErrLocation) = False Then ErrString = ErrString & vbNewLine & ErrLocation
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            'Load system data defaults
            ComponentData.LoadSystemDataATKFPrefDefaults(LocalUDT)
        End If
        FileClose(fileNum)
    End Sub


    Public Sub Read_INI_RuntimeEstimates()

    End Sub

    ''' <summary>
    ''' Rewrites the whole settings file through a temp copy so that other sections are kept. The
    ''' values come from ComponentData.SolutionData, not from any structure passed in.
    ''' </summary>
    Public Sub Write_INI_SolutionPreferences()
        '---------------------------------------------------------------------
        '   This subroutine will write the Solution Control (Convergence Criteria) constants
        '   to the AFT.INI file in the [Solution Preferences] header space
        '--------------------------------------------------------------------

        Dim TempFileName As String = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Dim NewSectionHeading As String = "[Solution Preferences]"

        ' Reader and writer both use Encoding.Default, the system ANSI code page under .NET
        ' Framework, so copied sections keep the file's encoding.
        Dim PrefStreamWriter As New IO.StreamWriter(TempFileName, False, System.Text.Encoding.Default)
        Dim ExistStreamReader As New IO.StreamReader(INI_FileName, System.Text.Encoding.Default)

        '   Write all of the other data except the previously stored [Solution Preferences]
        '   data in the Constantsection of the AFT.INI file
        Dim NextLine As String = ""
        ' Copies every line, trimmed, up to and including the section heading, so leading and
        ' trailing spaces in earlier lines are lost. Option Compare Text makes the heading match
        ' case-insensitive.
        Do Until ((NextLine = NewSectionHeading) Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
            NextLine = NextLine.Trim
            PrefStreamWriter.WriteLine(NextLine)
        Loop

        '   If there aren't any other parameters after the previously stored [Solution Preferences] data
        '   then finish the writing of the section and don't bother reading the remainder
        '   of the input file
        If ExistStreamReader.EndOfStream = True AndAlso NextLine <> NewSectionHeading Then
            ' Reaching the end of the stream here means the heading was never found, so the
            ' section is appended at the end after a blank separator line.
            PrefStreamWriter.WriteLine()
            PrefStreamWriter.WriteLine(NewSectionHeading)
        End If

        '   Write out the current SolutionPreference settings
        WriteSolutionControlToFile(PrefStreamWriter)
        PrefStreamWriter.WriteLine()

        '   Now write the remainder of the parameters
        NextLine = ""
        ' Skips the old section's lines up to the next bracketed heading, so the previous values
        ' are discarded. The empty-string test comes first because Substring(0, 1) throws on an
        ' empty line, and AndAlso stops it from being evaluated.
        Do Until ((NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[") Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
        Loop

        ' A heading left by the skip loop, even one on the last line, is written here before
        ' the rest of the file is copied.
        If NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[" Then
            ' Write the bracketed Text string to the temp file.
            PrefStreamWriter.WriteLine(NextLine)

            ' Resume reading and writing to temp file.
            NextLine = ""
            Do Until ExistStreamReader.EndOfStream = True
                NextLine = ExistStreamReader.ReadLine
                NextLine = NextLine.Trim
                PrefStreamWriter.WriteLine(NextLine)
            Loop
        End If

        ' Both streams are closed before FileCopy. Closing flushes the temp file and releases the
        ' reader's handle on the settings file that is about to be overwritten.
        PrefStreamWriter.Close()
        ExistStreamReader.Close()
        FileCopy(TempFileName, INI_FileName)
        Kill(TempFileName)
        'copy new constants into backup file for safe keeping:
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    ''' <summary>
    ''' Same rewrite scheme as the solution preferences writer, using the [System Data Preferences]
    ''' heading and WriteSystemDataToFile.
    ''' </summary>
    Public Sub Write_INI_SystemDataPreferences()
        '---------------------------------------------------------------------
        '   This subroutine will write the System Data Preferences
        '   to the AFT.INI file in the [System Data Preferences] header space
        '--------------------------------------------------------------------

        Dim TempFileName As String = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Dim NewSectionHeading As String = "[System Data Preferences]"

        Dim PrefStreamWriter As New IO.StreamWriter(TempFileName, False, System.Text.Encoding.Default)
        Dim ExistStreamReader As New IO.StreamReader(INI_FileName, System.Text.Encoding.Default)

        '   Write all of the other data except the previously stored [System Data Preferences]
        '   data in the Constants section of the AFT.INI file
        Dim NextLine As String = ""
        Do Until ((NextLine = NewSectionHeading) Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
            NextLine = NextLine.Trim
            PrefStreamWriter.WriteLine(NextLine)
        Loop

        '   If there aren't any other parameters after the previously stored [System Data Preferences] data
        '   then finish the writing of the section and don't bother reading the remainder
        '   of the input file
        If ExistStreamReader.EndOfStream = True AndAlso NextLine <> NewSectionHeading Then
            PrefStreamWriter.WriteLine()
            PrefStreamWriter.WriteLine(NewSectionHeading)
        End If

        '   Write out the System Data Preferences parameters
        WriteSystemDataToFile(PrefStreamWriter)
        PrefStreamWriter.WriteLine()

        '   Now write the remainder of the parameters
        NextLine = ""
        Do Until ((NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[") Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
        Loop

        If NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[" Then
            ' Write the bracketed Text string to the temp file.
            PrefStreamWriter.WriteLine(NextLine)

            ' Resume reading and writing to temp file.
            NextLine = ""
            Do Until ExistStreamReader.EndOfStream = True
                NextLine = ExistStreamReader.ReadLine
                NextLine = NextLine.Trim
                PrefStreamWriter.WriteLine(NextLine)
            Loop
        End If

        PrefStreamWriter.Close()
        ExistStreamReader.Close()
        FileCopy(TempFileName, INI_FileName)
        Kill(TempFileName)
        'copy new constants into backup file for safe keeping:
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    Friend Sub Write_INI_Sectioning()

    End Sub

    Friend Sub Write_INI_RuntimeEstimates()

    End Sub

    ''' <summary>
    ''' Each line is "Key= value". Absolute tolerances and the upper and lower limits carry their
    ''' unit after a comma.
    ''' </summary>
    Private Sub WriteSolutionControlToFile(ByRef StreamWriter As System.IO.StreamWriter)
        ' This routine writes out the SolutionPreferences 
        ' to a TextStreamUnit

        With ComponentData.SolutionData
            StreamWriter.WriteLine("PresTolType= " & CDecimalWrite(ToSTR(.PressureType)))
            StreamWriter.WriteLine("PresAbsTolType= " & CDecimalWrite(ToSTR(.AbsPressureType)))
            StreamWriter.WriteLine("PresAbsTol= " & CDecimalWrite(ToSTR(.AbsPressure)) & "," & .PressureUnits)
            StreamWriter.WriteLine("PresRelTol= " & CDecimalWrite(ToSTR(.RelPressure)))
            StreamWriter.WriteLine("Exhaustive= " & CDecimalWrite(ToSTR(.UseExhaustivePressureTolerance)))
            StreamWriter.WriteLine("EnthTolType= " & CDecimalWrite(ToSTR(.TemperatureEnthalpyType)))
            StreamWriter.WriteLine("EnthAbsTol= " & CDecimalWrite(ToSTR(.AbsTemperatureEnthalpy)) & "," & .TemperatureEnthalpyUnits)
            StreamWriter.WriteLine("EnthRelTol= " & CDecimalWrite(ToSTR(.RelTemperatureEnthalpy)))
            StreamWriter.WriteLine("FlowTolType= " & CDecimalWrite(ToSTR(.FlowType)))
            StreamWriter.WriteLine("FlowAbsTolType= " & CDecimalWrite(ToSTR(.AbsFlowType)))
            StreamWriter.WriteLine("FlowAbsTol= " & CDecimalWrite(ToSTR(.AbsFlow)) & "," & .FlowUnits)
            StreamWriter.WriteLine("FlowRelTol= " & CDecimalWrite(ToSTR(.RelFlow)))
            StreamWriter.WriteLine("ConsTolType= " & CDecimalWrite(ToSTR(.ConcentrationType)))
            StreamWriter.WriteLine("ConsAbsTol= " & CDecimalWrite(ToSTR(.AbsConcentration)) & "," & .ConcentrationUnits)
            StreamWriter.WriteLine("ConsRelTol= " & CDecimalWrite(ToSTR(.RelConcentration)))
            StreamWriter.WriteLine("Recommended Solution Method= " & CBooleanWrite(.UseRecommendedMethod))
            StreamWriter.WriteLine("Method= " & CDecimalWrite(ToSTR(.SolutionMethod)))
            StreamWriter.WriteLine("Increment Type= " & CDecimalWrite(ToSTR(.IncremType)))
            StreamWriter.WriteLine("Segment Units= " & CDecimalWrite(.LengthSegmentUnits))
            StreamWriter.WriteLine("Segments= " & CDecimalWrite(ToSTR(.LengthSegments)))
            StreamWriter.WriteLine("Mach Size= " & CDecimalWrite(ToSTR(.MachSize)))
            StreamWriter.WriteLine("IsothermalTemp= " & CDecimalWrite(ToSTR(.IsothermalTemperature)))
            StreamWriter.WriteLine("IsothermalTempUnits= " & CDecimalWrite(.IsothermalTemperatureUnits))
            StreamWriter.WriteLine("UsePipeIsothermal= " & CDecimalWrite(ToSTR(.UsePipeIsothermalWhenAvailable)))
            StreamWriter.WriteLine("UseLumpedMethodToInitialize= " & CDecimalWrite(ToSTR(.UseLumpedMethodToInitialize)))
            StreamWriter.WriteLine("RelaxationType= " & CDecimalWrite(ToSTR(.RelaxationType)))
            StreamWriter.WriteLine("FlowRelaxation= " & CDecimalWrite(ToSTR(.FlowRelaxation)))
            StreamWriter.WriteLine("PresRelaxation= " & CDecimalWrite(ToSTR(.PressureRelaxation)))
            StreamWriter.WriteLine("ResistRelaxation= " & CDecimalWrite(ToSTR(.ResistanceRelaxation)))
            StreamWriter.WriteLine("TempLimitUpper= " & CDecimalWrite(ToSTR(.MaxTemperatureLimit)) & "," & .MaxMinTemperatureLimitUnits.Trim)
            StreamWriter.WriteLine("TempLimitLower= " & CDecimalWrite(ToSTR(.MinTemperatureLimit)) & "," & .MaxMinTemperatureLimitUnits.Trim)
            StreamWriter.WriteLine("PresLimitUpper= " & CDecimalWrite(ToSTR(.MaxPressureLimit)) & "," & .MaxMinPressureLimitUnits.Trim)
            StreamWriter.WriteLine("PresLimitLower= " & CDecimalWrite(ToSTR(.MinPressureLimit)) & "," & .MaxMinPressureLimitUnits.Trim)
            StreamWriter.WriteLine("FlowBalance= " & CDecimalWrite(ToSTR(.FlowBalance)))
            StreamWriter.WriteLine("EnergyBalance= " & CDecimalWrite(ToSTR(.EnergyBalance)))
            StreamWriter.WriteLine("ConcentrationBalance= " & CDecimalWrite(ToSTR(.ConcentrationBalance)))
            StreamWriter.WriteLine("Maximum Iterations= " & CDecimalWrite(ToSTR(.MaxIterations)))
            StreamWriter.WriteLine("Maximum Local Iterations= " & CDecimalWrite(ToSTR(.Max_Local_Iterations)))
            StreamWriter.WriteLine("MaxLocalIterationRetries= " & CDecimalWrite(ToSTR(.MaxLocalIterationRetries)))
            StreamWriter.WriteLine("Local Iteration Tolerance= " & CDecimalWrite(ToSTR(.ToleranceOnLocalIteration)))
            StreamWriter.WriteLine("NumInternalSectionsSimplied= " & CDecimalWrite(ToSTR(.NumInternalSectionsForSimpliedMethods)))
            StreamWriter.WriteLine("SolverNonProgress= " & CDecimalWrite(ToSTR(.SolverNonProgressIterations)))
            StreamWriter.WriteLine("Keep Iteration History= " & CDecimalWrite(ToSTR(.KeepHistory)))
            StreamWriter.WriteLine("Matrix Method= " & CDecimalWrite(ToSTR(.MatrixMethod)))
            StreamWriter.WriteLine("GS Relax= " & CDecimalWrite(ToSTR(.GSRelax)))
            StreamWriter.WriteLine("AutoDetect= " & CDecimalWrite(ToSTR(.MaxIterBetweenFlowChangeLowering)))
            StreamWriter.WriteLine("AutoRelax= " & CDecimalWrite(ToSTR(.UseAutoRelaxWhenFixed)))
            StreamWriter.WriteLine("NumHEXThermSections= " & CDecimalWrite(ToSTR(.NumHEXThermSections)))
        End With

    End Sub

    Private Sub WriteSystemDataToFile(ByRef StreamWriter As System.IO.StreamWriter)

    End Sub

    ''' <summary>
    ''' Same rewrite scheme as the solution preferences writer, for the [Advanced Solution
    ''' Parameters] section.
    ''' </summary>
    Public Sub Write_INI_AdvancedSolutionParameters()
        '---------------------------------------------------------------------
        '   This subroutine will write the Advanced Solution (Convergence Criteria) constants
        '   to the AFT.INI file in the [Advanced Solution Parameters] header space
        '--------------------------------------------------------------------

        Dim TempFileName As String = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeINIFile)
        Dim NewSectionHeading As String = "[Advanced Solution Parameters]"

        Dim PrefStreamWriter As New IO.StreamWriter(TempFileName, False, System.Text.Encoding.Default)
        Dim ExistStreamReader As New IO.StreamReader(INI_FileName, System.Text.Encoding.Default)

        '   Write all of the other data except the previously stored [Advanced Solution Parameters]
        '   data in the Constants section of the AFT.INI file
        Dim NextLine As String = ""
        Do Until ((NextLine = NewSectionHeading) Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
            NextLine = NextLine.Trim
            PrefStreamWriter.WriteLine(NextLine)
        Loop

        '   If there aren't any other parameters after the previously stored [Advanced Solution Parameters] data
        '   then finish the writing of the section and don't bother reading the remainder
        '   of the input file
        If ExistStreamReader.EndOfStream = True AndAlso NextLine <> NewSectionHeading Then
            PrefStreamWriter.WriteLine()
            PrefStreamWriter.WriteLine(NewSectionHeading)
        End If

        '   Write out the current Advanced SolutionPreference settings
        WriteAdvancedSolutionControlToFile(PrefStreamWriter)
        PrefStreamWriter.WriteLine()

        '   Now write the remainder of the parameters
        NextLine = ""
        Do Until ((NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[") Or ExistStreamReader.EndOfStream)
            NextLine = ExistStreamReader.ReadLine
        Loop

        If NextLine <> vbNullString AndAlso NextLine.Substring(0, 1) = "[" Then
            ' Write the bracketed Text string to the temp file.
            PrefStreamWriter.WriteLine(NextLine)

            ' Resume reading and writing to temp file.
            NextLine = ""
            Do Until ExistStreamReader.EndOfStream = True
                NextLine = ExistStreamReader.ReadLine
                NextLine = NextLine.Trim
                PrefStreamWriter.WriteLine(NextLine)
            Loop
        End If

        PrefStreamWriter.Close()
        ExistStreamReader.Close()
        FileCopy(TempFileName, INI_FileName)
        Kill(TempFileName)
        'copy new constants into backup file for safe keeping:
        BackupFile(FilePathObj.pathtypeEnum.pathtypeINIFile)

    End Sub

    ''' <summary>
    ''' These key names are the ones ReadAdvancedSolutionControlFromFile looks up. Renaming a key on
    ''' one side only leaves that field unchanged on the next read.
    ''' </summary>
    Private Sub WriteAdvancedSolutionControlToFile(ByRef StreamWriter As System.IO.StreamWriter)
        ' This routine writes out the Advanced SolutionPreferences 
        ' to a TextStreamUnit

        With ComponentData.SolutionData
            StreamWriter.WriteLine("CheckRelaxResistance= " & CDecimalWrite(ToSTR(.CheckRelaxResistance)))
            StreamWriter.WriteLine("ResistanceTol= " & CDecimalWrite(ToSTR(.ResistanceTol)))
            StreamWriter.WriteLine("DisableEnthalpyMatchLogic= " & CDecimalWrite(ToSTR(.DisableEnthalpyMatchLogic)))
            StreamWriter.WriteLine("UseImprovedStagStaticMethod= " & CDecimalWrite(ToSTR(.UseImprovedStagStaticMethod)))
            StreamWriter.WriteLine("PressureMinAllowed= " & CDecimalWrite(ToSTR(.PressureMinAllowed)))
            StreamWriter.WriteLine("KnownCvxTTurbulentTolerance= " & CDecimalWrite(ToSTR(.KnownCvxTTurbulentTolerance)))
        End With


    End Sub

    ''' <summary>
    ''' Reads [Advanced Solution Parameters] into LocalUDT. On a failed read it loads
    ''' LoadSolutionCtrlPrefDefaults, the same defaults routine the solution preferences reader
    ''' uses.
    ''' </summary>
    Public Sub Read_INI_AdvancedSolutionParameters(ByRef LocalUDT As ComponentData.SolutionInfo)
        '----------------------------------------------------
        '   This subroutine will read the [Advanced Solution Parameters]
        '   header space of the AFT.INI file.
        '----------------------------------------------------
        Dim Heading As String = "[Advanced Solution Parameters]"
        Const SuppressMessage As Boolean = False
        Dim NumValues As Integer
        Dim ErrString As String
        Dim ErrLocation As String
        ErrLocation = "Opening " & INI_FileName
        Dim fileNum As Integer = FreeFile()
        FileOpen(fileNum, INI_FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
        LoadHeadingData(fileNum, Heading, NumValues, False, SuppressMessage)
        If NumValues = 0 Then
            ErrLocation = "Can't find heading " & Heading
        Else
            Dim NewFileVersion As Integer = 0  'Header did not contain a version number
            ReadAdvancedSolutionControlFromFile(LocalUDT, ErrLocation)
            If (Not String.IsNullOrEmpty(ErrLocation) And NewFileVersion) = 0 Then
                FileClose(fileNum)
                Exit Sub
            End If
        End If
        If EOF(fileNum) = False Then
            ErrString = "Error reading " & INI_FileName & " custom advanced solution control parameters. "
            ErrString = ErrString & AFTAppName & " default advanced solution control parameters were used."
            If String.IsNullOrEmpty(ErrLocation) = False Then ErrString = ErrString & vbNewLine & ErrLocation
            ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Error, Nothing, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
            'Load solution control defaults
            ComponentData.LoadSolutionCtrlPrefDefaults(LocalUDT, False)
        End If
        FileClose(fileNum)
    End Sub

    Private Sub ReadAdvancedSolutionControlFromFile(ByRef LocalUDT As ComponentData.SolutionInfo, ByRef ErrLocation As String)
        '--------------------------------------------------------------------------------------
        '   reads in the Advanced Solution Control Parameters
        '   This subroutine is similar to its partner following subroutines:
        '       - Read_ASC_File_Section
        '       - ReadSolutionControlFromFile
        '--------------------------------------------------------------------------------------
        Dim NumValues As Integer
        Dim DataLine As String
        Dim NO_PROMPT_TO_CONV_CALC_KB As Integer = 0
        NumValues = 0
        ' ErrLocation is cleared on entry, so the caller sees an empty string unless GetInputLine
        ' sets one.
        ErrLocation = ""

        GetInputLine("CheckRelaxResistance", NumValues, DataLine, ErrLocation)
        ' With the flag at 0, "NumValues = 0 And 0" is always 0, so this never exits. A missing
        ' key leaves that field as it was, and reading continues.
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.CheckRelaxResistance = CBoolean(DataLine)

        GetInputLine("ResistanceTol", NumValues, DataLine, ErrLocation)
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.ResistanceTol = CSingle(DataLine, False, False)

        GetInputLine("DisableEnthalpyMatchLogic", NumValues, DataLine, ErrLocation)
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.DisableEnthalpyMatchLogic = CBoolean(DataLine)

        GetInputLine("UseImprovedStagStaticMethod", NumValues, DataLine, ErrLocation)
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.UseImprovedStagStaticMethod = CBoolean(DataLine)

        GetInputLine("PressureMinAllowed", NumValues, DataLine, ErrLocation)
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.PressureMinAllowed = CSingle(DataLine, False, False)

        GetInputLine("KnownCvxTTurbulentTolerance", NumValues, DataLine, ErrLocation)
        If NumValues = 0 And NO_PROMPT_TO_CONV_CALC_KB Then Exit Sub
        If NumValues > 0 Then LocalUDT.KnownCvxTTurbulentTolerance = CDecimalRead(DataLine)

    End Sub


End Module
