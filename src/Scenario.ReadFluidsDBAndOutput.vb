' Reads the fluid, database-connection and output-control sections of one scenario from an open
' input file into the scenario's dictionaries, then rewrites entries saved by older application
' versions into the current form. Each reader looks for its heading the same way: scenario 1 first
' tries a general heading and falls back to one carrying the scenario number and name, while later
' scenarios try only the numbered heading. NEWLoadHeadingData locates and loads the lines under
' the heading, and ReturnLinesStoredAsDictionary then copies them into mvarSysPropData,
' mvarDBConnection or mvarOutputData, so the two calls must run in that order. The conversions
' that follow are chosen by the originating application number and file version and edit keys and
' values in place; the connection reader can also rewrite library files on disk. ErrLocation names
' the section while a reader runs and is emptied only when the reader reaches its end.
Option Strict Off
Option Explicit On


Imports RENVEVIA.Controls
Imports System.Collections.Generic
Imports System.Text

Partial Friend Class Scenario

#Region "   Read Scenarios from File"
    ''' <summary>
    ''' Loads the fluid section into mvarSysPropData, then applies the Arrow version 2 block, the
    ''' Arrow up-to-version-4 block and the Arrow or Titan pre-version-5 block in sequence, so an
    ''' Arrow version 2 file passes through all three.
    ''' </summary>
    Friend Sub ReadScenarioFluids_Arrow(ByRef FileNum As Integer, ByRef ScenarioNum As Integer,
                                 ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single,
                                 ByRef ErrLocation As String)

        Dim Section As String
        Dim StateModel As Integer
        Dim EnthalpyModel As Integer
        Dim DataPos As Long
        Dim ErrCode As Integer
        Dim Spec As Fluid
        Dim FluidName As String
        Dim i As Integer

        ' In EXE_Mode a failing step is skipped and execution carries on, so a bad field does not
        ' stop the remaining conversions; otherwise an error leaves ErrLocation set to this
        ' section for the caller.
        If EXE_Mode Then On Error Resume Next


        ErrLocation = "Scenario Fluids"

        ' Fluid Data
        Section = "[FLUID DATA]"
        ' NEWLoadHeadingData sets this above zero when the heading it was given is found.
        Dim FluidSectionFound As Integer = 0
        If ScenarioNum = 1 Then
            NEWLoadHeadingData(FileNum, Section, FluidSectionFound, False, False, True)
            If FluidSectionFound = 0 Then
                Section = "[FLUID DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                NEWLoadHeadingData(FileNum, Section, FluidSectionFound, False, False, True)
            End If
        Else
            Section = "[FLUID DATA -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            NEWLoadHeadingData(FileNum, Section, FluidSectionFound, False, False, True)
        End If
        ' When neither heading is found the dictionary is not cleared, so any entries it already
        ' held still go through the conversions below.
        If FluidSectionFound > 0 Then
            mvarSysPropData.Clear()
            ReturnLinesStoredAsDictionary(mvarSysPropData)
        End If

        'Special Handling for Arrow Version 02 File
        If OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer = 2 Then
            'Get Data Source to use in Code Below
            Dim ThisLeftStr As String
            ThisLeftStr = ""
            ' Keys are compared in upper case through ToUpperAFT and the loop stops at the first
            ' match, so the stored key keeps its original spelling for the write-back.
            For Each tstr In mvarSysPropData.Keys
                If ToUpperAFT(tstr) = "FLUID DATABASE SOURCE" Then
                    ThisLeftStr = tstr
                    Exit For
                End If
            Next
            Dim PhysPropSearchData As Integer
            ' If no source key exists, PhysPropSearchData keeps its default of 0 and neither fluid
            ' branch below runs.
            If ThisLeftStr <> "" Then
                PhysPropSearchData = CInteger(mvarSysPropData.Item(ThisLeftStr))
                ' A stored source of 0 is treated as 2 and written back, so a file holding '0'
                ' continues as '2' and takes the second branch.
                If PhysPropSearchData = 0 Then
                    PhysPropSearchData = 2
                End If
                mvarSysPropData.Item(ThisLeftStr) = ToSTR(PhysPropSearchData)
            End If

            ThisLeftStr = ""
            For Each tstr In mvarSysPropData.Keys
                If ToUpperAFT(tstr) = "FRACTION UNITS" Then
                    ThisLeftStr = tstr
                    Exit For
                End If
            Next
            ' The value moves to the key 'Fraction Units Type'; removing first keeps the old name
            ' from remaining beside the new one.
            If ThisLeftStr <> "" Then
                Dim ThisVal As String = mvarSysPropData.Item(ThisLeftStr)
                mvarSysPropData.Remove(ThisLeftStr)
                mvarSysPropData.Add("Fraction Units Type", ThisVal)
            End If

            'Get Data about the Fluids
            ThisLeftStr = ""
            ' The first key beginning with FLUID holds the comma-separated fluid description that
            ' both branches rewrite.
            For Each tstr In mvarSysPropData.Keys
                If ToUpperAFT(tstr).StartsWith("FLUID") Then
                    ThisLeftStr = tstr
                    Exit For
                End If
            Next
            If ThisLeftStr <> "" Then
                Dim FPos As Integer
                ' Steam (Simplified) is reduced to plain Steam before the description is parsed.
                FPos = mvarSysPropData.Item(ThisLeftStr).IndexOf("Steam (Simplified)")
                If FPos >= 0 Then
                    mvarSysPropData.Item(ThisLeftStr) = ReplaceStringWithString(mvarSysPropData.Item(ThisLeftStr), " (Simplified)", "")
                End If
                ' DataPos is the read position that GetStringData and GetIntegerData move past
                ' each field they consume.
                DataPos = 1
                ' Source 1: the first field is the fluid name, ten more fields are read into
                ' Section only to advance DataPos, and the next two integers are the models; e.g.
                ' a name, ten values, then ',1,2' gives StateModel 1 and EnthalpyModel 2.
                If PhysPropSearchData = 1 Then
                    'Handle Custom Fluids and ESP Fluids (check for a "-"), and .FLU Fluids
                    GetStringData(mvarSysPropData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, FluidName, ErrCode, True)

                    'Special Handling for things like State and Enthalpy Models
                    For i = 2 To 11
                        'Skip Density, Viscosity, Spec Heat Ratio, Conductivity, Surface Tension, Vapor Press
                        GetStringData(mvarSysPropData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, Section, ErrCode, True)
                    Next
                    'Handle State and Enthalpy Models
                    GetIntegerData(mvarSysPropData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, StateModel, ErrCode)
                    GetIntegerData(mvarSysPropData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, EnthalpyModel, ErrCode)

                    ' A fresh Fluid receives either the custom-fluid setup, when
                    ' GetCustomFluidIndex returns a positive index for the name, or a parse of the
                    ' whole stored string.
                    Spec = Nothing
                    Spec = New Fluid
                    If GetCustomFluidIndex(FluidName) > 0 Then
                        'Custom Fluid Handling
                        SetUpCustomFluidData(FluidName, Spec, 0, ErrCode)
                    Else
                        'Other Fluid Types
                        Spec.ReadInArrow2FluidString(mvarSysPropData.Item(ThisLeftStr))
                    End If
                    'Reset the ModelNumbers for the Fluid
                    Spec.StateModel_NOTUSED = 0
                    ' The models were captured in the locals above and are stored as separate keys
                    ' after the branches, so the fluid itself carries zero.
                    Spec.EnthalpyModel_NOTUSED = 0

                    'Build the New Part of the String
                    mvarSysPropData.Item(ThisLeftStr) = Spec.BuildData(False, False)

                ElseIf PhysPropSearchData = 2 Then
                    'Handle KY-7 Fluids Only.  Others are no longer available
                    mvarSysPropData.Item(ThisLeftStr) = RemoveFluidComma(mvarSysPropData.Item(ThisLeftStr), "", True)
                    ' After RemoveFluidComma, tabs become commas so the whole value can be split
                    ' with the comma separator.
                    mvarSysPropData.Item(ThisLeftStr) = ReplaceStringWithString(mvarSysPropData.Item(ThisLeftStr), vbTab, ",")
                    GetStringData(mvarSysPropData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, FluidName, ErrCode, True)
                    ' The name just read is cut from the front of the value, leaving the remaining
                    ' fields to be appended after the rebuilt prefix.
                    mvarSysPropData.Item(ThisLeftStr) = RightX(mvarSysPropData.Item(ThisLeftStr), FluidName.Length + 1)

                    ' Prefix layout is name, version 2, two zeros and a temperature unit; for a
                    ' fluid named Water with remaining fields R the value becomes
                    ' 'Water,2,0,0,deg. F,R'.
                    Section = FluidName
                    Section &= "," & ToSTR(2) 'For Version 2
                    Section &= ",0"
                    Section &= ",0"
                    Section &= ",deg. F" 'no longer want to have to update old files

                    'Rebuild Data
                    mvarSysPropData.Item(ThisLeftStr) = Section & "," & mvarSysPropData.Item(ThisLeftStr)

                End If
            End If

            ' These keys are added whenever the version 2 block runs; in the source-2 path, or
            ' when no source or fluid key was found, both models are still 0, so both keys hold
            ' '0'.
            mvarSysPropData.Add("StateModel", ToSTR(StateModel))
            mvarSysPropData.Add("EnthalpyModel", ToSTR(EnthalpyModel))

        End If

        'Special Handling for Arrow Version 04 File
        If (OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer <= 4) Then
            'Steam (Simplified) -- correct -- no longer supported -- only model
            'Sulfer once --- Sulfur must be used
            Dim ThisLeftStr As String
            ThisLeftStr = ""
            For Each tstr In mvarSysPropData.Keys
                ' As in the version 2 block, only the first key beginning with FLUID is examined.
                If ToUpperAFT(tstr).StartsWith("FLUID") Then ' there was no underscore until version 5.
                    ThisLeftStr = tstr
                    Exit For
                End If
            Next
            If ThisLeftStr <> "" Then
                Dim FPos As Integer
                ' IndexOf is case-sensitive, so only the exact spelling 'Sulfer' triggers the
                ' replacement.
                FPos = mvarSysPropData.Item(ThisLeftStr).IndexOf("Sulfer")
                If FPos >= 0 Then
                    mvarSysPropData.Item(ThisLeftStr) = ReplaceStringWithString(mvarSysPropData.Item(ThisLeftStr), "Sulfer", "Sulfur")
                End If
            End If
        End If

        ' ambient is the first to add "pressure" at the end 
        If (OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberTitan) And OrigFileVer < 5 Then
            ' For Arrow or Titan files before version 5, the atmospheric pressure entry is carried
            ' over under the key 'AMBIENT PRESSURE' with its value unchanged.
            Dim ThisLeftStr As String
            ThisLeftStr = ""
            For Each tstr In mvarSysPropData.Keys
                If ToUpperAFT(tstr) = "ATMOSPHERIC PRESSURE" Then
                    ThisLeftStr = tstr
                    Exit For
                End If
            Next
            If ThisLeftStr <> "" Then
                Dim ThisVal As String = mvarSysPropData.Item(ThisLeftStr)
                mvarSysPropData.Remove(ThisLeftStr)
                mvarSysPropData.Add("AMBIENT PRESSURE", ThisVal)
            End If
        End If

        'Done
        ErrLocation = ""

    End Sub


    ''' <summary>
    ''' Loads the connection lines into mvarDBConnection, may pull libraries from an old file, and
    ''' for Mercury or Titan files up to version 7 converts internal pipe cost library files on disk
    ''' and rebuilds each affected connection string.
    ''' </summary>
    Friend Sub ReadScenarioDBConnections(ByRef FileNum As Integer, ByRef ScenarioNum As Integer,
                                 ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single,
                                 ByRef ErrLocation As String)

        Dim DB As DatabaseObject
        Dim InFile As Integer
        Dim OutFile As Integer
        Dim pcID As Integer
        Dim PipeSectionFound As Boolean
        Dim Section As String
        Dim Err, ErrCode As Integer
        Dim StartPos As Integer
        Dim ThisLine As New StringBuilder(128)
        Dim descID As Integer
        Dim descMaterial As String
        Dim descType As String
        Dim descWall As String
        Dim NewLine As String
        Dim NumberRecords As Integer
        Dim MatlConverted As Boolean
        Dim TempStr1, TempStr2, TempStr3 As String
        Dim FilePath As String

        If EXE_Mode Then On Error Resume Next
        ErrLocation = "Scenario Database Connections"

        Dim SectionFound As Integer = 0
        If ScenarioNum = 1 Then
            NEWLoadHeadingData(FileNum, "[DATABASE CONNECTIONS]", SectionFound, False, False, True)
            If SectionFound = 0 Then
                NEWLoadHeadingData(FileNum, "[DATABASE CONNECTIONS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]", SectionFound, False, False, True)
            End If

        Else
            NEWLoadHeadingData(FileNum, "[DATABASE CONNECTIONS -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]", SectionFound, False, False, True)
        End If
        ' Unlike the fluid and output readers, mvarDBConnection is not cleared before loading.
        If SectionFound > 0 Then
            ReturnLinesStoredAsDictionary(mvarDBConnection)
        End If

        ' Runs only for the first scenario and only when the file came from this application at an
        ' older version than the one running, so libraries are loaded once per file.
        If ScenarioNum = 1 And OrigFileVer < GetAppVersion() And OrigFileAppNum = GetAppNumber() Then
            LoadNewLibrariesFromOldFile()
        End If

        'Need to convert an old file.
        If (OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan) And OrigFileVer <= 7 Then
            ' Connection lines are keyed by their index as text, '0' up to NumDBConnectionLines -
            ' 1.
            For i = 0 To NumDBConnectionLines - 1
                'Pass Over the Number of Databases Connections...shouldn't be here
                If ToUpperAFT(mvarDBConnection.Item(CStr(i))) <> "NUMBER OF DATABASES" Then
                    ' Each line is parsed into a new DatabaseObject so its fields can be tested
                    ' and later rebuilt into a string.
                    DB = New DatabaseObject
                    DB.ParseDBInfo(mvarDBConnection.Item(CStr(i)), "", False)

                    ' Only connections with field 12 connected whose parent description is the
                    ' internal library are converted; all others keep the line as read.
                    If DB.IsDBFieldConnected(12) Then
                        If DB.DBParentDesc = "RENVEVIA INTERNAL LIBRARY" Then
                            ' The INI path puts the library name in the project's folder, while
                            ' the existence check and the file copies below use DB.FileName as
                            ' stored.
                            FilePath = GetFolderPathOnly(ProjectPathName) & "\" & DB.FileName
                            If FileExists(DB.FileName) Then
                                ' GetPrivateProfileString fills ThisLine with EngDataDescription
                                ' from the GENERAL section, or 'NONE' when the key is absent,
                                ' limited by ThisLine's capacity of 128.
                                ErrCode = GetPrivateProfileString("GENERAL", "EngDataDescription", "NONE", ThisLine, ThisLine.Capacity, FilePath)
                                ' Only a file whose own description still names the internal
                                ' library is rewritten.
                                If ThisLine.ToString.Trim = "RENVEVIA INTERNAL LIBRARY" Then
                                    'Prepare to Read the File
                                    InFile = FreeFile()
                                    FileOpen(InFile, DB.FileName, OpenMode.Input, , OpenShare.Shared)
                                    OutFile = FreeFile()
                                    ' Output goes to a side file ending in '-new'; the original is
                                    ' replaced only after both files are closed.
                                    FileOpen(OutFile, DB.FileName & "-new", OpenMode.Output)
                                    PipeSectionFound = False

                                    Section = ""
                                    ' Every line up to and including the [PIPE COST DATA] heading
                                    ' is copied unchanged; if end of file comes first nothing is
                                    ' converted, but the side file still replaces the original
                                    ' below.
                                    Do Until Section = "[PIPE COST DATA]" Or EOF(InFile)
                                        Section = LineInput(InFile)
                                        Section = Section.Trim
                                        PrintLine(OutFile, Section)
                                    Loop
                                    If Section = "[PIPE COST DATA]" Then
                                        'found a section, and can pass TRUE for the SectionFound
                                        PipeSectionFound = True

                                        ' The line after the heading is copied as read;
                                        ' Substring(8) drops its first eight characters and the
                                        ' rest is taken as the record count.
                                        Section = LineInput(InFile)
                                        Section = Section.Trim
                                        PrintLine(OutFile, Section)
                                        Section = Section.Substring(8)

                                        NumberRecords = CInteger(Section)
                                        MatlConverted = False
                                        ' Each record begins with an integer ID and three text
                                        ' fields, material, type and wall; afterwards StartPos
                                        ' points just past the wall field.
                                        For pcID = 1 To NumberRecords
                                            Section = LineInput(InFile)

                                            StartPos = 1
                                            GetIntegerData(Section, StartPos, sepTypeEnum.SepTypeComma, descID, Err)
                                            GetStringData(Section, StartPos, sepTypeEnum.SepTypeComma, descMaterial, Err, True)
                                            GetStringData(Section, StartPos, sepTypeEnum.SepTypeComma, descType, Err, True)
                                            GetStringData(Section, StartPos, sepTypeEnum.SepTypeComma, descWall, Err, True)
                                            NewLine = Section
                                            TempStr1 = descMaterial
                                            TempStr2 = descType
                                            TempStr3 = descWall
                                            ' The converter works on copies so the original fields
                                            ' stay available for the comparison below.
                                            ConvertOldRENVEVIAMaterial(TempStr1, TempStr2, TempStr3)
                                            ' A record is rewritten only when its material
                                            ' changed: ID, the three converted fields trimmed,
                                            ' then the unread remainder, where StartPos - 1 turns
                                            ' the 1-based position into the 0-based Substring
                                            ' index.
                                            If TempStr1 <> descMaterial Then
                                                NewLine = descID.ToString
                                                NewLine &= "," & TempStr1.Trim
                                                NewLine &= "," & TempStr2.Trim
                                                NewLine &= "," & TempStr3.Trim
                                                NewLine &= "," & Section.Substring(StartPos - 1)
                                            End If

                                            PrintLine(OutFile, NewLine)

                                            ' Only the first record sets the parent connection,
                                            ' using its material, converted or not, with '.dat'
                                            ' appended.
                                            If MatlConverted = False Then
                                                'If we made the change once, do not need to make the change again
                                                DB.ResetParentConnectionOnConvert(TempStr1 & ".dat", TempStr1)
                                                MatlConverted = True
                                            End If
                                        Next
                                    End If

                                    ' Both handles are closed before the INI keys are written and
                                    ' before any copy, so the new file is complete when it is
                                    ' stamped and copied.
                                    FileClose(InFile)
                                    FileClose(OutFile)
                                    FilePath = GetFolderPathOnly(ProjectPathName) & "\" & DB.FileName & "-new"
                                    ' The parent file name and description are written into the
                                    ' GENERAL section of the new file; the original is then copied
                                    ' to '-old' before it is deleted, so a copy of it survives the
                                    ' swap.
                                    ErrCode = WritePrivateProfileString("GENERAL", "EngDataFileName", DB.DBParentFileName, FilePath)
                                    ErrCode = WritePrivateProfileString("GENERAL", "EngDataDescription", DB.DBParentDesc, FilePath)
                                    'Save Copy of Original File
                                    FileCopy(DB.FileName, DB.FileName & "-old")
                                    'Delete Original
                                    Kill(DB.FileName)
                                    'Rename New File
                                    FileCopy(DB.FileName & "-new", DB.FileName)
                                End If
                            Else
                                ' When the library file is not found, the parent connection is
                                ' reset from the text currently in ThisLine with '.dat' appended.
                                DB.ResetParentConnectionOnConvert(ThisLine.ToString.Trim & ".dat", ThisLine.ToString.Trim)
                            End If
                            'Rebuild String
                            mvarDBConnection.Item(CStr(i)) = DB.BuildDBString()
                        End If

                    End If
                End If
            Next
        End If


        'Done
        ErrLocation = ""

    End Sub

    ''' <summary>
    ''' Loads the output-control lines into mvarOutputData, then renames keys or renumbers stored
    ''' order lists for older Fathom, Mercury, Arrow and Titan files.
    ''' </summary>
    Friend Sub ReadScenarioOutput(ByRef FileNum As Integer, ByRef ScenarioNum As Integer,
                                 ByRef OrigFileAppNum As appNumbers, ByRef OrigFileVer As Single,
                                 ByRef ErrLocation As String)

        Dim Section As String
        Dim ThisLeftStr As String = ""
        Dim ObjNum As Integer
        Dim DataPos As Integer
        Dim ErrCode As Integer

        If EXE_Mode Then On Error Resume Next
        ErrLocation = "Scenario Output Control"

        Dim OutputSectionFound As Integer = 0
        If ScenarioNum = 1 Then
            ' For scenario 1 the first heading tried comes from
            ' DatabaseObj(1).GetDBSectionHeader(4, False); the numbered heading is the fallback.
            Section = DatabaseObj(1).GetDBSectionHeader(4, False)
            NEWLoadHeadingData(FileNum, Section, OutputSectionFound, False, False, True)
            If OutputSectionFound = 0 Then
                Section = "[OUTPUT -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
                NEWLoadHeadingData(FileNum, Section, OutputSectionFound, False, False, True)
            End If
        Else
            Section = "[OUTPUT -- SCENARIO #" & ToSTR(ScenarioNum) & " -- " & Name & "]"
            NEWLoadHeadingData(FileNum, Section, OutputSectionFound, False, False, True)
        End If
        ' Cleared only when a section is found, so otherwise the conversions act on whatever
        ' mvarOutputData already holds.
        If OutputSectionFound > 0 Then
            mvarOutputData.Clear()
            ReturnLinesStoredAsDictionary(mvarOutputData)
        End If

        'Special Handling for Old Files Cost Report
        'May still exist in the current version of the file
        If (OrigFileAppNum = appNumbers.appNumberFathom Or OrigFileAppNum = appNumbers.appNumberMercury) And OrigFileVer <= 6 Then
            ThisLeftStr = ""
            ' There is no Exit For in these key searches, so when several keys match, the last one
            ' wins.
            For Each tstr In mvarOutputData.Keys
                If ToUpperAFT(tstr) = "COST REPORT ORDER" Then
                    ThisLeftStr = tstr
                End If
            Next
            If ThisLeftStr <> "" Then
                Section = ""
                DataPos = 1
                ' Each pass reads one comma-separated number; a nonzero ErrCode ends the list.
                Do
                    GetIntegerData(mvarOutputData.Item(ThisLeftStr), DataPos, sepTypeEnum.SepTypeComma, ObjNum, ErrCode)
                    If ErrCode <> 0 Then Exit Do
                    'Old Setting            New Settings
                    'Comp Element           Tank Element
                    'Control Valve Element  No Change
                    'No Change              Turbine Elements
                    'No Change              Agitators
                    'Compressors            No Change
                    'Pumps                  Virtual Pump (Circulation)
                    'Vessels                Vessels
                    'No Change              No Change
                    'Mixed Flow Pump        No Change
                    'Axial Flow Pump        No Change
                    'Hourly Machine         No Change
                    'Fixed Operating        Labor, Material, Equipment Cost
                    'No Change              Water Treatment
                    Select Case ObjNum
                        ' Old numbers map by range: 1 and 2 stay, 3 to 10 gain 7, 11 to 14 gain 9,
                        ' and any other number is dropped; e.g. '1,3,10,12' becomes '1,10,17,21'.
                        Case 1, 2
                            Section &= ToSTR(ObjNum) & ","
                        Case 3 To 10
                            Section &= ToSTR((ObjNum + 7)) & ","
                        Case 11 To 14
                            Section &= ToSTR((ObjNum + 9)) & ","
                    End Select
                Loop While ErrCode = 0
                ' Every kept number was followed by a comma, so the last one is trimmed; an empty
                ' result stays empty.
                If Section.Length > 0 Then Section = Section.Substring(0, Section.Length - 1)
                ' The key is removed and added again with the renumbered value.
                mvarOutputData.Remove(ThisLeftStr)
                mvarOutputData.Add(ThisLeftStr, Section)
            End If
        End If

        'Special Handling for Old Files Reservoir Summary Order
        'May still exist in the current version of the file
        If (OrigFileAppNum = appNumbers.appNumberFathom Or OrigFileAppNum = appNumbers.appNumberMercury) And OrigFileVer <= 7 Then
            ThisLeftStr = ""
            For Each tstr In mvarOutputData.Keys
                ' Contains finds the phrase anywhere in the key, and only that phrase is changed
                ' to Tank Summary Order, keeping the rest of the key text.
                If ToUpperAFT(tstr).Contains(ToUpperAFT("Reservoir Summary Order")) Then
                    ThisLeftStr = tstr
                End If
            Next
            If ThisLeftStr <> "" Then
                Section = mvarOutputData.Item(ThisLeftStr)
                mvarOutputData.Remove(ThisLeftStr)
                mvarOutputData.Add(ReplaceStringWithString(ThisLeftStr, "Reservoir Summary Order", "Tank Summary Order"), Section)
            End If
        End If


        'Special Handling for Old Files Data Units Type (Fraction vs Decimal)
        'May still exist in the current version of the file
        If (OrigFileAppNum = appNumbers.appNumberArrow Or OrigFileAppNum = appNumbers.appNumberTitan) And OrigFileVer <= 4 Then
            ' Within this block, version 2 and version 3 files get their own value fixes, while
            ' the pump rename at the end applies to every version up to 4.
            If OrigFileVer = 2 Then
                ThisLeftStr = ""
                For Each tstr In mvarOutputData.Keys
                    If ToUpperAFT(tstr).Contains(ToUpperAFT("Data Units")) Then
                        ThisLeftStr = tstr
                    End If
                Next
                If ThisLeftStr <> "" Then
                    Section = mvarOutputData.Item(ThisLeftStr)
                    ' Data Units values that say Fraction are changed to Decimal.
                    Section = ReplaceStringWithString(Section, "Fraction", "Decimal")
                    mvarOutputData.Item(ThisLeftStr) = Section
                End If
            End If

            If OrigFileVer = 3 Then
                'Special Handling for Valves
                'May still exist in the current version of the file
                ThisLeftStr = ""
                For Each tstr In mvarOutputData.Keys
                    If ToUpperAFT(tstr).Contains(ToUpperAFT("Valve Summary Order")) Then
                        ThisLeftStr = tstr
                    End If
                Next
                If ThisLeftStr <> "" Then
                    Section = mvarOutputData.Item(ThisLeftStr)
                    ' The mappings run from the highest old number down so a value written by one
                    ' step is not rewritten by a later one: 13 becomes 17 only after the old 17
                    ' has already become 21.
                    Section = ReplaceStringWithString(Section, "17", "21")
                    Section = ReplaceStringWithString(Section, "16", "20")
                    Section = ReplaceStringWithString(Section, "15", "19")
                    Section = ReplaceStringWithString(Section, "14", "18")
                    Section = ReplaceStringWithString(Section, "13", "17")
                    mvarOutputData.Item(ThisLeftStr) = Section
                End If

                'Special Handling for Compressors
                'May still exist in the current version of the file
                ThisLeftStr = ""
                For Each tstr In mvarOutputData.Keys
                    If ToUpperAFT(tstr).Contains(ToUpperAFT("Compressor Summary Order")) Then
                        ThisLeftStr = tstr
                    End If
                Next
                If ThisLeftStr <> "" Then
                    Section = mvarOutputData.Item(ThisLeftStr)

                    ' Each new number (29 and 31 to 35) differs from the old numbers still to be
                    ' replaced, so a value moves only once; e.g. 25 becomes 35 and stays there.
                    Section = ReplaceStringWithString(Section, "27", "31")
                    Section = ReplaceStringWithString(Section, "26", "29")
                    Section = ReplaceStringWithString(Section, "25", "35")
                    Section = ReplaceStringWithString(Section, "24", "34")
                    Section = ReplaceStringWithString(Section, "23", "33")
                    Section = ReplaceStringWithString(Section, "22", "32")

                    mvarOutputData.Item(ThisLeftStr) = Section
                End If

                'Special Handling for Hex
                'May still exist in the current version of the file
                ThisLeftStr = ""
                For Each tstr In mvarOutputData.Keys
                    If ToUpperAFT(tstr).Contains(ToUpperAFT("Hex Summary Order")) Then
                        ThisLeftStr = tstr
                    End If
                Next
                If ThisLeftStr <> "" Then
                    Section = mvarOutputData.Item(ThisLeftStr)

                    ' None of the new numbers 22, 14, 20, 21 and 19 matches a pattern applied
                    ' after it, so each value changes at most once.
                    Section = ReplaceStringWithString(Section, "13", "22")
                    Section = ReplaceStringWithString(Section, "12", "14")
                    Section = ReplaceStringWithString(Section, "10", "20")
                    Section = ReplaceStringWithString(Section, "11", "21")
                    ' Matching ',9' leaves the 9 inside values such as 19 untouched but misses a
                    ' first item, which has no comma before it.
                    Section = ReplaceStringWithString(Section, ",9", ",19")
                    ' A leading 9, alone or before a comma, becomes 19.
                    If Section = "9" OrElse Section.StartsWith("9,") Then Section = "1" & Section

                    mvarOutputData.Item(ThisLeftStr) = Section
                End If
            End If

            'Special Handling for Pumps
            'May still exist in the current version of the file
            ThisLeftStr = ""
            For Each tstr In mvarOutputData.Keys
                ' The key is found by its old name, so the version 3 compressor renumbering above
                ' must run before this rename to Pump Summary Order, which keeps the value.
                If ToUpperAFT(tstr).Contains(ToUpperAFT("Compressor Summary Order")) Then
                    ThisLeftStr = tstr
                End If
            Next
            If ThisLeftStr <> "" Then
                Section = mvarOutputData.Item(ThisLeftStr)
                mvarOutputData.Remove(ThisLeftStr)
                mvarOutputData.Add(ReplaceStringWithString(ThisLeftStr, "Compressor Summary Order", "Pump Summary Order"), Section)
            End If
        End If

        'Special Handling for Old Files Cost Report Ordering
        'May still exist in the current version of the file
        If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
            ' For every Mercury or Titan file, whatever its version, a key containing Optimization
            ' is renamed to use Sizing, in both capitalisations handled below.
            ThisLeftStr = ""
            For Each tstr In mvarOutputData.Keys
                If ToUpperAFT(tstr).Contains(ToUpperAFT("Optimization")) Then
                    ThisLeftStr = tstr
                End If
            Next
            If ThisLeftStr <> "" Then
                'Change Optimization to Sizing
                Section = ReplaceStringWithString(ThisLeftStr, "Optimization", "Sizing")
                Section = ReplaceStringWithString(Section, "OPTIMIZATION", "SIZING")

                ' The value moves unchanged under the renamed key.
                Dim ThisVal As String = mvarOutputData.Item(ThisLeftStr)
                mvarOutputData.Remove(ThisLeftStr)
                mvarOutputData.Add(Section, ThisVal)
            End If

        End If

        'Done
        ErrLocation = ""

    End Sub


#End Region


End Class
