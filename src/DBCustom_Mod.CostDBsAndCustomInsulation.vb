Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib

Partial Module DBCustom_Mod
	
	' Contains utility subroutines for accepting data changes from forms, adding new
	'    named elements to the custom database(s) and deleting elements.
	
	Friend Sub ChangeCustomFluidData(ByRef DBIndex As Integer, ByRef FluidObj As Fluid, ByRef OldNameForChanges As String)
		
		'changes data for this custom fluid in the user database
		
		Dim cLine As String
		Dim cname As String
		Dim NumElements As Integer
		Dim Ftr As Integer
		Dim CustomIndex As Integer
		Dim FileNum1 As Integer
		Dim FileNum2 As Integer
		Dim uapind As Integer
		Dim uaTfr As Integer
		Dim n As Integer
		Dim Msg As String
		Dim j As Integer
		Dim pindSta As Integer
		Dim pindEnd As Integer
		Dim IDTypeIn As String
		Dim FileName As String
		Dim RetVal As Integer
        Dim dummy As String
        Dim sep As Integer = 0

        FileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)

		FileNum1 = FreeFile 
		FileOpen(FileNum1, FileName, OpenMode.Output)
		
		FileNum2 = FreeFile 
		FileOpen(FileNum2, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
		
		cLine = ""
		' Every line up to and including the section header is copied trimmed; the header compare
		' ignores case under Option Compare Text.
		Do Until cLine = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldFluids) Or EOF(FileNum2)
			cLine = LineInput(FileNum2)
			cLine = cLine.Trim 
			PrintLine(FileNum1, cLine)
		Loop 
		' When the section header is never found, execution falls through to the error block
		' below, so the database file is not overwritten and the error message is shown.
		If EOF(FileNum2) Then
			'database is not formatted as expected
		Else
			cname = "Number"
			' A change replaces lines in place, so the Number card is written back with the same
			' count.
			ReadNumberOfItems(FileNum2, cname, NumElements, RetVal, False)
			If RetVal <> 0 Then GoTo fferror
			' replace Number card
			PrintLine(FileNum1, "Number= " & ToSTR(NumElements))
			
			' Each entry must occupy exactly one line; the Number card decides how many lines are
			' treated as entries.
			For n = 1 To NumElements
                cLine = LineInput(FileNum2)
                pindEnd = 1 ' init
                ' The parse position is reset so the first field of each line, the entry name, is
                ' read.
                GetStringData(cLine, pindEnd, sep, dummy, RetVal, True)

                ' Under Option Compare Text this match ignores case, and every line with the old
                ' name is replaced, not just the first.
                If dummy <> OldNameForChanges Then
                    ' just copy line to new file
                    PrintLine(FileNum1, cLine.Trim)
                Else
                    PrintLine(FileNum1, FluidObj.BuildData() )
                End If
            Next n
			
			' now copy rest of custom fluid database file (if any)
			Do Until EOF(FileNum2)
				' just copy line to new file
				cLine = LineInput(FileNum2)
				PrintLine(FileNum1, cLine.Trim)
			Loop 
			
			' Close file
			FileClose(FileNum1)
			' Both files must be closed before FileCopy so the temp file is flushed and the target
			' is not held open.
			FileClose(FileNum2)
			
			' copy temp file to use file
			FileCopy(FileName, DatabaseObj(DBIndex).FileName)
			
			' kill temp file
			Kill(FileName)
			
			' Only user-source databases are backed up after a change.
			If DatabaseObj(DBIndex).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
				' create a backup
				BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
				
			End If
			
			' The in-memory entry is found by its old name, so it is renamed only after the file
			' is rewritten; an index of 0 leaves the arrays untouched.
			CustomIndex = GetCustomFluidIndex(OldNameForChanges)
			If CustomIndex > 0 Then CustomFluidObj(CustomIndex).FluidName = FluidObj.FluidName
			Exit Sub
		End If

' Reached from a failed Number card read or from a file without the section header.
fferror: 
        ' close temp file
        FileClose(FileNum1)
        FileClose(FileNum2)

        ' When errors occur inside the itemUpdate() method the data can get trashed, so
        '   rebuild the indexes.
        RebuildIndexes()

        Cursor.Current = Cursors.Default

        Msg = "Error changing custom fluid in library:" & vbCrLf & vbCrLf
        Msg &= ErrorToString(Err.Number)
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error)

        RetVal = -1

    End Sub
	
    ' loads given list with the custom junctions of the given type
    Friend Sub LoadDBJctsIntoList(ByRef LocalList As RENVEVIAListBox, ByRef DBIndex As Integer, ByRef JctType As Integer, ByRef AddNoneToList As Boolean)

        ' In EXE mode a failing line is skipped, so the list may come back partly filled.
        If EXE_Mode Then On Error Resume Next

        LocalList.BindStart()

        For i As Integer = 1 To NumCustomJcts
            With CustomJctObj(i)
                If .JctType = JctType Then
                    ' A DBIndex of 0 lists matching junctions from every database.
                    If .DBSourceNum = DBIndex Or DBIndex = 0 Then
                        ' The item value is the position in CustomJctObj, so a selection maps
                        ' straight back to the array.
                        LocalList.RENVEVIAListAdd(.CustomName, i)
                    End If
                End If
            End With
        Next i

        LocalList.BindEnd()

        ' "None" carries -1 so that it cannot be taken for a real junction index.
        If LocalList.RENVEVIAList.Count = 0 And AddNoneToList Then
            LocalList.RENVEVIAListAdd("None", -1)
        End If
        ' The list starts with nothing selected, even when "None" was added.
        LocalList.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Searches available cost database file for databases 
    ''' </summary>
    Friend Sub LoadAvailableCostDBs(ByRef NumCostDBs As Integer, ByRef CostDBFilename() As String, ByRef CostDBType() As DatabaseObject.dbcategoryEnum, ByRef CostDBDescription() As String, ByRef CostDBEngLinkFilename() As String, ByRef CostDBEngLinkDesc() As String, ByRef CostDBLibFile() As DatabaseObject.dbsourcetypeEnum)

        If EXE_Mode Then On Error Resume Next

        Dim FileNum As Integer
        Dim sLine As String
        Dim cName As String
        Dim FilenameTemp As String
        Dim NumElements As Integer
        Dim pIndex As Integer
        Dim pPos As Integer = 1
        Dim RetVal As Integer
        Dim i As DatabaseObject.dbsourcetypeEnum
        Dim j As Integer
        Dim n As Integer
        Dim ms As Boolean
        Dim mc As Boolean
        Dim sep As Integer = 0
        Dim TestFilename As String

        ' now get available databases from network copy
        For i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeProjectFolder

            ' Only these two source types assign TestFilename; any other value in the range keeps
            ' the name set by the previous pass.
            If i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then TestFilename = NetworkAvailDBFileName
            If i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then TestFilename = UserAvailDBFileName


            FileNum = FreeFile()

            If FileExists(TestFilename) Then
                FileOpen(FileNum, TestFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                ' find the section that lists the cost databases
                ' we want to get to the "COST DB" section in the file but there may
                '   be "Name=" cards in some sections, so search 1st for "COST DB" heading
                FindHeading(FileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryCost), pIndex, False, False)

                If pIndex = 0 Then
                    ' we found the section, so now read and store the data for each element
                    cName = "Number"
                    ' pIndex is reused as the return code of the Number card read.
                    ReadNumberOfItems(FileNum, cName, NumElements, pIndex, False)
                    If pIndex = 0 Then
                        ' read the file here
                        For j = 1 To NumElements

                            ' read line
                            sLine = LineInput(FileNum)
                            ' this index should initially point to the beginning of the line
                            pPos = 1

                            ' read the filename
                            GetStringData(sLine, pPos, sep, FilenameTemp, pIndex, True)

                            ' the next item is a file name to the engineering lib
                            ' 2/18/2008 added code
                            '      we do not allow the same database file to be added twice
                            ms = True
                            mc = False
                            ' String.IndexOf is not affected by Option Compare Text, so this test
                            ' for ".mcd" is case-sensitive.
                            If FilenameTemp.IndexOf(".mcd") >= 0 Then
                                mc = True
                                If Not MeansCostDataAvailable Then ms = False
                            End If

                            If ms Then

                                ' first make sure we don't already have this database--
                                '     can happen if we are reading from network and from exe folder
                                If FileExists(FilenameTemp) Then
                                    RetVal = 0
                                    For n = 1 To NumCostDBs
                                        ' Under Option Compare Text this filename match ignores
                                        ' case, so names differing only by case count as
                                        ' duplicates and the earlier source wins.
                                        If FilenameTemp = CostDBFilename(n) Then
                                            RetVal = n
                                            Exit For
                                        End If
                                    Next n

                                    If RetVal = 0 Then
                                        NumCostDBs = NumCostDBs + 1
                                        ' All six arrays grow together so that one index refers to
                                        ' one database in each; they are filled from index 1.
                                        ReDim Preserve CostDBFilename(NumCostDBs), CostDBType(NumCostDBs), CostDBDescription(NumCostDBs), CostDBEngLinkFilename(NumCostDBs), CostDBEngLinkDesc(NumCostDBs), CostDBLibFile(NumCostDBs)

                                        ' store in DB records
                                        CostDBFilename(NumCostDBs) = FilenameTemp
                                        ' store the type
                                        If mc Then CostDBType(NumCostDBs) = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData Else CostDBType(NumCostDBs) = DatabaseObject.dbcategoryEnum.dbcategoryCost

                                        ' get the link file name
                                        GetStringData(sLine, pPos, sep, CostDBEngLinkFilename(NumCostDBs), pIndex, True)
                                        GetStringData(sLine, pPos, sep, CostDBEngLinkDesc(NumCostDBs), pIndex, True)

                                        ' get an appropriate db name
                                        CostDBDescription(NumCostDBs) = GetDBName(CostDBFilename(NumCostDBs), mc)
                                        ' The source type of the file the entry came from is kept
                                        ' so the caller knows where it was listed.
                                        CostDBLibFile(NumCostDBs) = i
                                    End If
                                End If
                            End If
                        Next j
                    End If
                End If

            End If

            FileClose(FileNum)
        Next i

    End Sub

    ''' <summary>
    ''' Searches available cost database file for databases and returns list in CostLibraryInfo type.
    ''' </summary>
    Friend Sub LoadAvailableCostLibraries(ByRef LibraryInfoIn As System.Collections.Generic.List(Of LibraryBrowser_UC.CostLibraryInfo))

        If EXE_Mode Then On Error Resume Next

        Dim FileNum As Integer
        Dim sLine As String
        Dim cName As String
        Dim FilenameTemp As String
        Dim NumElements As Integer
        Dim pIndex As Integer
        Dim pPos As Integer = 1
        Dim i As DatabaseObject.dbsourcetypeEnum
        Dim j As Integer
        Dim ms As Boolean
        Dim mc As Boolean
        Dim sep As Integer = 0
        Dim TestFilename As String

        ' now get available databases from network copy
        For i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork To DatabaseObject.dbsourcetypeEnum.dbsourcetypeProjectFolder

            If i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetwork Then TestFilename = NetworkAvailDBFileName
            If i = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then TestFilename = UserAvailDBFileName

            FileNum = FreeFile()

            If FileExists(TestFilename) Then
                FileOpen(FileNum, TestFilename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                ' find the section that lists the cost databases
                ' we want to get to the "COST DB" section in the file but there may
                '   be "Name=" cards in some sections, so search 1st for "COST DB" heading
                FindHeading(FileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryCost), pIndex, False, False)

                If pIndex = 0 Then
                    ' we found the section, so now read and store the data for each element
                    cName = "Number"
                    ReadNumberOfItems(FileNum, cName, NumElements, pIndex, False)
                    If pIndex = 0 Then
                        ' read the file here
                        For j = 1 To NumElements

                            ' read line
                            sLine = LineInput(FileNum)
                            ' this index should initially point to the beginning of the line
                            pPos = 1

                            ' read the filename
                            GetStringData(sLine, pPos, sep, FilenameTemp, pIndex, True)

                            ' the next item is a file name to the engineering lib
                            ' 2/18/2008 added code
                            '      we do not allow the same database file to be added twice
                            ms = True
                            mc = False
                            ' String.IndexOf is not affected by Option Compare Text, so this test
                            ' for ".mcd" is case-sensitive.
                            If FilenameTemp.IndexOf(".mcd") >= 0 Then
                                mc = True
                                If Not MeansCostDataAvailable Then ms = False
                            End If

                            If ms Then

                                ' first make sure we don't already have this database--
                                '     can happen if we are reading from network and from exe folder
                                If FileExists(FilenameTemp) Then
                                    Dim DBFound As Boolean = False
                                    For Each DBInfo As LibraryBrowser_UC.CostLibraryInfo In LibraryInfoIn

                                        ' Under Option Compare Text this filename match ignores
                                        ' case, and entries already in the passed list also count
                                        ' as duplicates.
                                        If FilenameTemp = DBInfo.Filename Then
                                            ' this database is already in list loaded from exe file,
                                            '   so don't add it twice
                                            DBFound = True
                                            Exit For
                                        End If
                                    Next

                                    If Not DBFound Then

                                        LibraryInfoIn.Add(New LibraryBrowser_UC.CostLibraryInfo)

                                        With LibraryInfoIn(LibraryInfoIn.Count - 1)
                                            .Filename = FilenameTemp

                                            ' store the type
                                            If mc Then .LibraryType = DatabaseObject.dbcategoryEnum.dbcategoryMeansCostData Else .LibraryType = DatabaseObject.dbcategoryEnum.dbcategoryCost

                                            ' get the link file name
                                            GetStringData(sLine, pPos, sep, .EngineeringLibraryLinkFile, pIndex, True)
                                            GetStringData(sLine, pPos, sep, .EngineeringLibraryLinkDescription, pIndex, True)

                                            ' get an appropriate db name
                                            .Description = GetDBName(FilenameTemp, mc)
                                            .SourceType = i

                                            ' The whole cost database is read into memory; in EXE
                                            ' mode a read failure leaves Contents unset and the
                                            ' loop carries on.
                                            Dim lines As New List(Of String)(File.ReadAllLines(FilenameTemp))
                                            .Contents = lines
                                        End With

                                    End If
                                End If
                            End If
                        Next j
                    End If
                End If
            End If

            FileClose(FileNum)
        Next i

    End Sub

    ' add custom Insulation to library
    Friend Sub AddCustomInsulation(ByRef InsulationObj As Insulation)

        ' the User database is open but blank if it didn't previously exist
        '   or was wiped out prior to calling this procedure

        ' determine the current number of user-added Insulation
        ' if this is the first one then user database may not contain the 
        '   required Insulation section or the Num record counter
        '   in which case they will both have to be added
        Dim TempFile As String
        Dim FileNum1 As Integer
        Dim FileNum2 As Integer
        Dim cLine As String
        Dim Msg As String
        Dim uDBName As String
        Dim uDBIndex As Integer
        Dim wFileNum As Integer
        Dim NumElements As Integer
        Dim i As Integer
        Dim RetVal As Integer

        ' this temp file will contain the new Insulation database file
        ' open temp file
        TempFile = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)

        FileNum1 = FreeFile()
        FileOpen(FileNum1, TempFile, OpenMode.Output)

        ' open user database file
        uDBName = GetDBName(UserData_FileName)
        uDBIndex = GetDBIndex(uDBName)

        ' if database file doesn't exist create a blank one
        If Not FileExists(UserData_FileName) Then
            FileNum2 = FreeFile()
            ' Opening for Output creates the file when it is missing, so the copy loop below
            ' then finds no header and starts a new section.
            FileOpen(FileNum2, UserData_FileName, OpenMode.Output)
            FileClose(FileNum2)
        End If
        ' A source number already on the object overrides the user database index found above.
        If InsulationObj.DBSourceNum > 0 Then uDBIndex = InsulationObj.DBSourceNum
        Dim TargetFile As String = If(uDBIndex > 0, DatabaseObj(uDBIndex).FileName, UserData_FileName)
        FileNum2 = FreeFile()
        FileOpen(FileNum2, TargetFile, OpenMode.Input, OpenAccess.Read)


        cLine = ""
        ' Every line up to and including the Insulation header is copied trimmed, so the header
        ' itself appears once in the output.
        Do Until cLine.Trim = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation) Or EOF(FileNum2)

            cLine = LineInput(FileNum2)
            cLine = cLine.Trim
            PrintLine(FileNum1, cLine)
        Loop
        If EOF(FileNum2) Then
            ' A blank line separates the new section from the previous text unless the last line
            ' read was empty, which also covers an empty file.
            If Not String.IsNullOrEmpty(cLine) Then PrintLine(FileNum1, " ")
            PrintLine(FileNum1, DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation))
            PrintLine(FileNum1, "Number= 1")
        Else
            ' we are at the beginning of the Insulation section
            ' read the number of Insulation elements
            ReadNumberOfItems(FileNum2, "Number", NumElements, RetVal, False)
            If RetVal <> 0 Then GoTo ferror
            ' replace Number card
            PrintLine(FileNum1, "Number= " & ToSTR(NumElements + 1))
            ' now copy all of the Insulations
            For i = 1 To NumElements
                cLine = LineInput(FileNum2)
                PrintLine(FileNum1, cLine.Trim)
            Next i
        End If
        ' add to custom arrays
        NumCustomInsulations = NumCustomInsulations + 1
        ' The in-memory array is extended before the file is written, and the new element is a
        ' separate copy of the passed object.
        ReDim Preserve CustomInsulationObj(NumCustomInsulations)
        CustomInsulationObj(NumCustomInsulations) = New Insulation
        With CustomInsulationObj(NumCustomInsulations)
            .CopyMeFrom(InsulationObj)
            .DBSourceNum = uDBIndex
        End With

        ' set some properties
        ' .DBSourceNum is set before the SetUpCustomData() call
        InsulationObj.DBSourceNum = uDBIndex
        InsulationObj.SetUpCustomData(RetVal)
        ' write data
        PrintLine(FileNum1, InsulationObj.BuildData())
        ' The blank line keeps the new entry apart from whatever follows the section.
        PrintLine(FileNum1, " ")

        ' now copy rest of data (if any)
        '    this includes at least one blank line
        Do Until EOF(FileNum2)
            cLine = LineInput(FileNum2)
            PrintLine(FileNum1, cLine.Trim)
        Loop

        ' Close files
        FileClose(FileNum1)
        ' Both files must be closed before FileCopy so the temp file is flushed and the target is
        ' not held open.
        FileClose(FileNum2)

        ' copy temp file to use file
        FileCopy(TempFile, TargetFile)

        ' kill temp file
        Kill(TempFile)

        ' create a backup
        BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)

        Exit Sub

' This block is reached only when the Number card cannot be read.
ferror:
        FileClose(FileNum1)
        FileClose(FileNum2)

        RebuildIndexes()
        Cursor.Current = Cursors.Default

        Msg = "Error adding custom Insulation to library:" & vbCrLf & vbCrLf
        Msg = Msg & ErrorToString(Err.Number)
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Friend Sub ChangeCustomInsulationData(ByRef DBIndex As Integer, ByRef InsulationObj As Insulation, ByRef OldNameForChanges As String)

        ' changes data for this custom Insulation in the user database

        Dim cLine As String
        Dim cname As String
        Dim NumElements As Integer
        Dim Ftr As Integer
        Dim CustomIndex As Integer
        Dim FileNum1 As Integer
        Dim FileNum2 As Integer
        Dim uapind As Integer
        Dim uaTfr As Integer
        Dim n As Integer
        Dim Msg As String
        Dim j As Integer
        Dim pindSta As Integer
        Dim pindEnd As Integer
        Dim IDTypeIn As String
        Dim FileName As String
        Dim RetVal As Integer
        Dim sep As Integer = 0

        FileName = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)

        FileNum1 = FreeFile() ' output file
        FileOpen(FileNum1, FileName, OpenMode.Output)

        FileNum2 = FreeFile() ' input file
        FileOpen(FileNum2, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

        cLine = ""
        Do Until cLine = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation) Or EOF(FileNum2)
            cLine = LineInput(FileNum2)
            cLine = cLine.Trim
            PrintLine(FileNum1, cLine)
        Loop
        If EOF(FileNum2) Then
            'database is not formatted as expected
        Else
            cname = "Number"
            ReadNumberOfItems(FileNum2, cname, NumElements, RetVal, False)
            If RetVal <> 0 Then GoTo fferror
            ' replace Number card
            PrintLine(FileNum1, "Number= " & ToSTR(NumElements))

            For n = 1 To NumElements
                cLine = LineInput(FileNum2)
                pindEnd = 1 ' init
                ' The entry name is read into cname, which is reused after holding the card name.
                GetStringData(cLine, pindEnd, sep, cname, RetVal, True)

                ' Under Option Compare Text this match ignores case, and every line with the old
                ' name is replaced, not just the first.
                If cname <> OldNameForChanges Then
                    ' just copy line to new file
                    PrintLine(FileNum1, cLine.Trim)
                Else
                    PrintLine(FileNum1, InsulationObj.BuildData())
                End If
            Next

            ' now copy rest of custom Insulation database file (if any)
            Do Until EOF(FileNum2)
                ' just copy line to new file
                cLine = LineInput(FileNum2)
                PrintLine(FileNum1, cLine.Trim)
            Loop

            ' Close file
            FileClose(FileNum1)
            ' Both files must be closed before FileCopy so the temp file is flushed and the target
            ' is not held open.
            FileClose(FileNum2)

            ' copy temp file to use file
            FileCopy(FileName, DatabaseObj(DBIndex).FileName)

            ' kill temp file
            Kill(FileName)

            If DatabaseObj(DBIndex).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeLocalUser Then
                ' create a backup
                BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)

            End If

            ' The in-memory entry is found by its old name, so it is renamed only after the file
            ' is rewritten; an index of 0 leaves the arrays untouched.
            CustomIndex = GetCustomInsulationIndex(OldNameForChanges)
            If CustomIndex > 0 Then CustomInsulationObj(CustomIndex).Name = InsulationObj.Name
            Exit Sub
        End If

fferror:
        ' close temp file
        FileClose(FileNum1)
        FileClose(FileNum2)

        ' When errors occur inside the itemUpdate() method the data can get trashed, so
        '   rebuild the indexes.
        RebuildIndexes()

        Cursor.Current = Cursors.Default

        Msg = "Error changing custom Insulation in library:" & vbCrLf & vbCrLf
        Msg &= ErrorToString(Err.Number)
        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error)

        RetVal = -1

    End Sub

    Friend Function GetCustomInsulationIndex(ByVal Insulationname As String) As Integer
        ' loops thru the custom Insulations and returns the index of the passed Insulationname

        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        ' Both sides go through ToUpperAFT, so the lookup ignores case; the ByVal parameter keeps
        ' the caller's string unchanged.
        Insulationname = ToUpperAFT(Insulationname)

        ' The first matching name wins; with no custom insulations the loop is skipped and 0 is
        ' returned.
        For i = 1 To NumCustomInsulations
            If ToUpperAFT(CustomInsulationObj(i).Name) = Insulationname Then
                GetCustomInsulationIndex = i
                Exit Function
            End If
        Next i

        GetCustomInsulationIndex = 0

    End Function
	
End Module
