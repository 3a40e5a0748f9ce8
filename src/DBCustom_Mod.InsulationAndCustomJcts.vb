Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Math
Partial Module DBCustom_Mod


    Friend Sub ChngCstmInsulationName(ByRef DBIndex As Integer, ByVal OldInsulationName As String, ByVal NewInsulationName As String, ByRef ErrorCode As Integer)
        Dim CTRL As String
        Dim strTmp As String
        Dim FN1 As Integer
        Dim FNTemp As String
        Dim FN2 As Integer
        Dim ierr As Integer
        Dim MatchString As String
        Dim N As Integer
        Dim i As Integer
        Dim tSingle As Integer
        Dim DBStartLineIndex As Integer

        FNTemp = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
        FN1 = FreeFile()
        FileOpen(FN1, FNTemp, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        FN2 = FreeFile()
        FileOpen(FN2, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

        CTRL = ""                    ' clear out ctrl
        ' Copies every line up to and including the insulation header. The header comes from the
        ' first database whatever DBIndex is, and Option Compare Text makes the comparison
        ' case-insensitive.
        Do While CTRL <> DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation, False) And Not EOF(FN2)
            CTRL = LineInput(FN2)
            CTRL = CTRL.Trim
            PrintLine(FN1, CTRL)
        Loop

        ' Reaching end of file means the header was not found, or nothing follows it.
        If EOF(FN2) Then GoTo DBError        'Corrupt database

        ReadNumberOfItems(FN2, "Number", N, ErrorCode, False)
        If ErrorCode <> 0 Then GoTo DBError
        ' The count is rewritten unchanged, because renaming neither adds nor removes records.
        PrintLine(FN1, "Number= " & CommonStrings.ToSTR(N))

        For i = 1 To N

            strTmp = LineInput(FN2)
            tSingle = 1
            GetStringData(strTmp, tSingle, sepTypeEnum.septypeNone, MatchString, ierr, True)

            ' Option Compare Text makes this match case-insensitive, so "foam" and "Foam" are the
            ' same record.
            If MatchString = OldInsulationName Then
                ' Keeps everything after the first OldInsulationName.Length characters of the
                ' untrimmed line, so the name must start in the first column. E.g. old "Foam" in
                ' "Foam, 0.03" renamed to "Foam2" gives "Foam2, 0.03".
                PrintLine(FN1, NewInsulationName + strTmp.Substring(If(String.IsNullOrEmpty(OldInsulationName), 0, OldInsulationName.Length)))   ' write in new line
            Else
                PrintLine(FN1, strTmp.Trim)
            End If
        Next i

        Do Until EOF(FN2)

            strTmp = LineInput(FN2)
            PrintLine(FN1, strTmp.Trim)

        Loop

        ' Both files must be closed before the copy so the database file can be overwritten.
        FileClose(FN1)
        FileClose(FN2)

        ' The original database changes only here, after the whole temporary file is written.
        FileCopy(FNTemp, DatabaseObj(DBIndex).FileName)
        Kill(FNTemp)            ' delete new temperate file

        If DatabaseObj(DBIndex).DBSourceType = 2 Then BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
        'Okay. All finished, so reselect the new database

        DBStartLineIndex = GetCustomInsulationIndex(OldInsulationName)
        ' The in-memory entry is found by the old name, which it still carries until the next line
        ' changes it.
        If DBStartLineIndex > 0 Then
            CustomInsulationObj(DBStartLineIndex).Name = NewInsulationName
        End If
        ErrorCode = 0
        Exit Sub
' Jumps here happen before the copy, so the database file is unchanged. Stop breaks only when not
' running as an executable.
DBError:
        FileClose(FN1)
        FileClose(FN2)
        If EXE_Mode = False Then
            Stop
        End If
        ErrorCode = -1
    End Sub
    Friend Sub DelCstmInsulation(ByRef DBIndex As Integer, ByVal Insulationname As String)
        Dim CTRL As String
        Dim strTmp As String
        Dim FN1 As Integer
        Dim FNTemp As String
        Dim FN2 As Integer
        Dim ierr As Integer
        Dim MatchString As String
        Dim N As Integer
        Dim i As Integer
        Dim tSingle As Integer
        Dim DBStartLineIndex As Integer

        FNTemp = GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
        FN1 = FreeFile()
        FileOpen(FN1, FNTemp, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)

        FN2 = FreeFile()
        FileOpen(FN2, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

        CTRL = ""                    ' clear out ctrl
        Do While CTRL <> DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation, False) And Not EOF(FN2)
            CTRL = LineInput(FN2)
            CTRL = CTRL.Trim
            PrintLine(FN1, CTRL)
        Loop

        If EOF(FN2) Then GoTo DBError        'Corrupt database

        ReadNumberOfItems(FN2, "Number", N, ierr, False)
        If ierr <> 0 Then GoTo DBError
        ' The kept records are gathered first so the written count matches them.
        Dim KeptRecords As New System.Collections.Generic.List(Of String)

        For i = 1 To N

            strTmp = LineInput(FN2)
            tSingle = 1
            GetStringData(strTmp, tSingle, sepTypeEnum.septypeNone, MatchString, ierr, True)

            ' Every record whose first field matches is dropped, compared without regard to case.
            If MatchString <> Insulationname Then
                KeptRecords.Add(strTmp.Trim)
            End If
        Next i
        PrintLine(FN1, "Number= " & CommonStrings.ToSTR(KeptRecords.Count))
        For Each KeptRecord As String In KeptRecords
            PrintLine(FN1, KeptRecord)
        Next KeptRecord
        Do Until EOF(FN2)

            strTmp = LineInput(FN2)
            PrintLine(FN1, strTmp.Trim)

        Loop

        FileClose(FN1)

        FileClose(FN2)

        FileCopy(FNTemp, DatabaseObj(DBIndex).FileName)
        Kill(FNTemp)            ' delete new temperate file

        If DatabaseObj(DBIndex).DBSourceType = 2 Then BackupFile(FilePathObj.pathtypeEnum.pathtypeUserData)
        'Okay. All finished, so reselect the new database
        DBStartLineIndex = GetCustomInsulationIndex(Insulationname)
        ' Removes the entry by moving the last one into its slot, so order is not kept. E.g. with
        ' 5 entries, deleting index 2 moves entry 5 to index 2 and shrinks the list to 4.
        CustomInsulationObj(DBStartLineIndex) = CustomInsulationObj(NumCustomInsulations)
        CustomInsulationObj(NumCustomInsulations) = Nothing
        NumCustomInsulations = NumCustomInsulations - 1
        ReDim Preserve CustomInsulationObj(NumCustomInsulations)
        Exit Sub
' As above, the database file has not been overwritten when this point is reached.
DBError:
        FileClose(FN1)
        FileClose(FN2)
        If EXE_Mode = False Then Stop

    End Sub
    Friend Sub SetUpCustomInsulationData(ByRef Insulationname As String, ByRef InsulationObj As Insulation, ByVal InsulationIndex As Integer, ByRef ErrFlag As Integer)

        ' if insulation is located in a read-only database, this procedure is called to set up the zoo data.

        ' IMPORTANT: When SetUpCustomInsulationData is called from Junction_class, the read-only insulation is passed as InsulationObj.  This
        '   function copies the information from insulationobj.

        If EXE_Mode Then On Error Resume Next

        ' An index of 0 means look the insulation up by name. If the name is not found, ErrFlag is
        ' left untouched; if it is found, ErrFlag is set to 2. An out-of-range index sets it to 1.
        If InsulationIndex = 0 Then
            InsulationIndex = GetCustomInsulationIndex(Insulationname)
            If InsulationIndex = 0 Then Exit Sub
            ErrFlag = 2
        Else
            If InsulationIndex < 0 Or InsulationIndex > NumCustomInsulations Then
                ErrFlag = 1
                Exit Sub
            End If
        End If


        ' Copies the zoo entry into the caller's object before its data is loaded, so the caller's
        ' object ends up with the zoo entry's key fields.
        InsulationObj.CopyMeFrom(CustomInsulationObj(InsulationIndex))        'Copy Key fOR Zoo over to As object

        InsulationObj.SetUpCustomData(ErrFlag)                            ' now, load all the data into this object.

    End Sub
    Friend Sub AddCustomFlange_DEAD()

    End Sub

    Friend Sub ReadInsulationNames()
        ' This procedure looks in each database for the insulations names, and reads them into the
        ' custom insulation array (zoo)
        If EXE_Mode Then On Error Resume Next

        Dim FN As Integer
        Dim Readline As String
        Dim nCustomInsulation As Integer
        Dim Number As Integer
        Dim ier As Integer
        Dim i, j As Integer

        ' Clears entries from the top down. Element 0 is never touched, and the array keeps its
        ' old size until ReDim Preserve below resizes it.
        j = NumCustomInsulations

        For i = j To 1 Step -1    ' clean out internal description

            CustomInsulationObj(i) = Nothing

        Next i

        NumCustomInsulations = 0


        '    Find all custom insulations names
        For j = 1 To NumDatabases


            If DatabaseObj(j).IsDBFieldConnected(DatabaseObject.dbFieldTypes.dbFieldInsulation) Then   ' all insulations are stored in DB_Insulation

                FN = FreeFile()
                FileOpen(FN, DatabaseObj(j).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, 1)

                ' The section header is always taken from the first database and used for every
                ' file.
                FindHeading(FN, DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldInsulation, False), ier, False, False)
                If ier = 0 Then
                    ReadNumberOfItems(FN, "Number", Number, ier, False)
                    If ier = 0 Then

                        For nCustomInsulation = 1 To Number
                            ' The first item in the record is the insulation name.

                            Input(FN, Readline)

                            ' Zoo indices follow database order and then file order. Indices held
                            ' elsewhere become stale after a reload.
                            NumCustomInsulations = NumCustomInsulations + 1
                            ReDim Preserve CustomInsulationObj(NumCustomInsulations)
                            CustomInsulationObj(NumCustomInsulations) = New Insulation

                            With CustomInsulationObj(NumCustomInsulations)
                                .Name = Readline
                                .DBSourceNum = j
                                ' Databases whose source type is 1 or 3 give read-only
                                ' insulations.
                                If DatabaseObj(j).DBSourceType = 1 Or DatabaseObj(j).DBSourceType = 3 Then
                                    .InsulationReadOnly = True
                                Else
                                    .InsulationReadOnly = False
                                End If
                                .SetUpCustomData(ier)
                            End With

                            Readline = LineInput(FN)                    ' skip to next line

                        Next nCustomInsulation
                    End If
                End If

                FileClose(FN)
            End If

        Next j

    End Sub
    Friend Sub UpdateCustomJcts(ByRef CustomIndex As Integer, ByRef NumJctsToChange As Integer, ByRef JctIndexArray() As Integer, ByRef CustomDataAlreadyLoaded As Boolean, Optional ByRef Create0thObject As Boolean = True)
        ' updates all junctions of the same type to match a custom junc that has been selected.
        'which was just chosen as an alternative

        'Arguments:
        ' CustomIndex - index of custom junc soon to be duplicated.(= 0 if custom = none.)

        Dim PumpRawDataFileNames() As String
        Dim replacementPumpRawDataFileNames As String
        Dim NewKey As String
        Dim JctType As Integer
        Dim ier As Integer
        Dim i As Integer
        Dim cJ As Integer
        ' Every entry stays False, so no junction is excluded from the scenario update.
        Dim IgnoreArray(ScenarioMgr.NumParentJcts) As Boolean
        If EXE_Mode Then On Error Resume Next

        If NumJctsToChange = 0 Then Exit Sub

        If CustomIndex > 0 Then
            ' Extract from iCustomIndex all of the info needed to update the juncs in the same family
            ' to send to iCustomIndex.
            JctType = CustomJctObj(CustomIndex).JctType
            ' JctObj(0) is the template copied into each junction, and it is rebuilt here as the
            ' custom type.
            If Create0thObject Then
                DestroyJctObject(0, False, ier, True)

                CreateJctObject("", 0, JctType, False, ier)
            End If
            If Not CustomDataAlreadyLoaded Then
                CustomJctObj(CustomIndex).SetUpCustomData(ier, "")
            End If
            JctObj(0).SetInternalToCustomJct(CustomJctObj(CustomIndex))

            JctObj(0).CustomName = CustomJctObj(CustomIndex).CustomName

            If JctType = 17 Then

                For cJ = 1 To CustomJctObj(CustomIndex).NumRawDataSets
                    If CustomJctObj(CustomIndex).IsThereRawData(cJ) Then
                        ' put raw data into program
                        SetRawData(CustomJctObj(CustomIndex).RawDataSet(cJ), 1)
                    End If
                Next
            Else

                If CustomJctObj(CustomIndex).IsThereRawData(1) Then
                    ' put raw data into program
                    SetRawData(CustomJctObj(CustomIndex).RawDataSet(1), 1)
                End If
            End If
            NewKey = CustomJctObj(CustomIndex).CustomName
        Else
            ' With CustomIndex <= 0 the type is taken from JctObj(0), so it must already exist
            ' when Create0thObject is False or nothing is created.
            NewKey = "None"
            JctType = JctObj(0).JctType
        End If

        For i = 1 To NumJctsToChange

            ' Only junctions of the same type are changed, and only those already named NewKey. A
            ' negative CustomIndex drops the name test and matches every junction of the type.
            If JctObj(JctIndexArray(i)).JctType = JctType And (JctObj(JctIndexArray(i)).CustomName = NewKey Or CustomIndex < 0) Then
                ' found junction to replace

                ' its custom, so remove all references to rawdata in junc to be deleted
                If JctType = 17 Then
                    ' Old raw data names are saved before CopyMeFrom overwrites them, because the
                    ' references are released and remapped afterwards.
                    ReDim PumpRawDataFileNames(JctObj(JctIndexArray(i)).JPump.NumConfigs)
                    For cJ = 1 To JctObj(JctIndexArray(i)).JPump.NumConfigs
                        PumpRawDataFileNames(cJ) = JctObj(JctIndexArray(i)).JPump.PumpConfig(cJ).RawDataFileName
                        If PumpRawDataFileNames(cJ) <> "None" Then
                            ' the replacement is going to be zero in every case, since the nodes themselves are being
                            ' replaced by the custom node (which is readOnly)
                            RawDataManager.RemoveRawDataReference(PumpRawDataFileNames(cJ), JctObj(JctIndexArray(i)).Number, ScenarioMgr.CurrentNumber)
                            replacementPumpRawDataFileNames = "None"
                            RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(JctIndexArray(i)).Number, 1, PumpRawDataFileNames(cJ), replacementPumpRawDataFileNames)
                        End If
                    Next cJ

                    ' A new junction of the same type should be selected.  Get the numbers, and
                    ' copy the new element into the juntion.

                    ' Because Pump input data is actually stored in a subclass, make sure that GenPump has these values.
                    ' Otherwise, key info may be lost.  (These GenPump values are filled in by a call to GetOptimizationData
                    '   from the GUI while displaying optimization control data.)
                    If JctObj(JctIndexArray(i)).JctOptimizationLevel > -1 Then
                        JctObj(0).SpecificJunctionType.CopyOptimizationData(JctObj(JctIndexArray(i)).SpecificJunctionType)
                    End If

                    JctObj(JctIndexArray(i)).CopyMeFrom(JctObj(0), JunctionCommon.whatCopyEnum.none)

                    ' The copy can change the number of configurations. Preserve keeps the saved
                    ' names, and any new slots stay empty until they are set to "None" below.
                    ReDim Preserve PumpRawDataFileNames(JctObj(JctIndexArray(i)).JPump.NumConfigs)
                    For cJ = 1 To JctObj(JctIndexArray(i)).JPump.NumConfigs
                        If CustomIndex > 0 AndAlso CustomJctObj(CustomIndex).IsThereRawData(cJ) Then
                            RawDataManager.RemoveRawDataReference(JctObj(JctIndexArray(i)).JPump.PumpConfig(cJ).RawDataFileName, JctObj(JctIndexArray(i)).Number, ScenarioMgr.CurrentNumber)
                            JctObj(JctIndexArray(i)).JPump.PumpConfig(cJ).RawDataFileName = CustomJctObj(CustomIndex).RawDataSet(cJ).RefKey
                            With JctObj(JctIndexArray(i))
                                .JPump.UpdateRawDataRefs(.JPump.PumpConfig(cJ).RawDataFileName, .Number)
                            End With
                        End If

                    Next cJ

                    ' update up any scenarios

                    ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateScenarioJct(JctIndexArray(i), IgnoreArray, False)

                    For cJ = 1 To JctObj(JctIndexArray(i)).JPump.NumConfigs
                        If String.IsNullOrEmpty(PumpRawDataFileNames(cJ)) Then
                            PumpRawDataFileNames(cJ) = "None"
                        End If
                        RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(JctIndexArray(i)).Number, 1, PumpRawDataFileNames(cJ), JctObj(JctIndexArray(i)).JPump.PumpConfig(cJ).RawDataFileName)
                        ' Resets the best efficiency point of each configuration after the copied
                        ' data replaces it.
                        JctObj(JctIndexArray(i)).JPump.UpdateBEP(cJ, 0.0, -1.0, 0)
                    Next cJ

                Else

                    ReDim PumpRawDataFileNames(1)

                    PumpRawDataFileNames(1) = JctObj(JctIndexArray(i)).RawDataFileName

                    ' A new junction of the same type should be selected.  Get the numbers, and
                    ' copy the new element into the junction.

                    ' Because Pump input data is actually stored in a subclass, make sure that GenPump has these values.
                    ' Otherwise, key info may be lost.  (These GenPump values are filled in by a call to GetOptimizationData
                    '   from the GUI while displaying optimization control data.)
                    If JctObj(JctIndexArray(i)).JctOptimizationLevel > -1 Then
                        JctObj(0).SpecificJunctionType.CopyOptimizationData(JctObj(JctIndexArray(i)).SpecificJunctionType)
                    End If

                    JctObj(JctIndexArray(i)).CopyMeFrom(JctObj(0), JunctionCommon.whatCopyEnum.none)

                    ' Pipe area is recomputed from the input diameter because the copy replaced
                    ' the geometry.
                    JctObj(JctIndexArray(i)).UpdatePipeAreaForLoss(diaChangeEnum.diaInput)


                    ' Uses the name saved before the copy, because the junction now holds the
                    ' template's value.
                    If PumpRawDataFileNames(1) <> "None" Then
                        RawDataManager.RemoveRawDataReference(PumpRawDataFileNames(1), JctObj(JctIndexArray(i)).Number, ScenarioMgr.CurrentNumber)
                    End If

                    ' update up any scenarios
                    If CustomIndex > 0 AndAlso CustomJctObj(CustomIndex).IsThereRawData(1) Then
                        JctObj(JctIndexArray(i)).RawDataFileName = CustomJctObj(CustomIndex).RawDataSet(1).RefKey
                        ' Raw data references are refreshed only when the old or the new name is
                        ' something other than "None".
                        If CustomJctObj(CustomIndex).RawDataSet(1).RefKey <> "None" Or PumpRawDataFileNames(1) <> "None" Then
                            JctObj(JctIndexArray(i)).UpdateRawDataRefs()
                            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateScenarioJct(JctIndexArray(i), IgnoreArray, False)
                            RawDataManager.ChangeRawDataRefsOnDataSetChange(JctObj(JctIndexArray(i)).Number, 1, PumpRawDataFileNames(1), JctObj(JctIndexArray(i)).RawDataFileName)
                        End If
                    End If

                End If
            End If                  'end if-then for proper junction type
        Next i                'move to next junction

        ' Unloads custom data only if this call loaded it, and destroys the template only if this
        ' call created it.
        If CustomIndex > 0 Then
            If CustomDataAlreadyLoaded = False Then
                CustomJctObj(CustomIndex).UnloadCustomData()
            End If
            If Create0thObject Then
                DestroyJctObject(0, False, ier, True)
            End If

        End If

    End Sub
    Friend Function GetMaterialDuctWidth_Feet(ByRef Material As String, ByRef MSize As String, ByRef MType As String) As Single
        ' returns the duct width of prespecified material/type/size.  Units are returned in FEET.

        If EXE_Mode Then On Error Resume Next

        Dim M As Integer, S As Integer, T As Integer

        GetPipeMST(Material, MSize, MType, M, S, T)

        ' An M of 0 means the material/size/type was not found, and the result is 0.
        If M = 0 Then
            GetMaterialDuctWidth_Feet = 0.0
            Exit Function
        End If
        With PipeMaterialList(M).PipeSize(S).PipeType(T)
            ' convert into feet
            GetMaterialDuctWidth_Feet = .NonCylinder1 * Convert_To_Feet(.NonCylinder1Units)
        End With

    End Function
    Friend Function GetMaterialDuctHeight_Feet(ByRef Material As String, ByRef MSize As String, ByRef MType As String) As Single
        ' returns the height of the duct of prespecified material/type/size.  Units are returned in FEET.

        If EXE_Mode Then On Error Resume Next

        Dim M As Integer, S As Integer, T As Integer

        GetPipeMST(Material, MSize, MType, M, S, T)

        If M = 0 Then
            GetMaterialDuctHeight_Feet = 0.0
            Exit Function
        End If
        With PipeMaterialList(M).PipeSize(S).PipeType(T)
            ' convert into feet
            GetMaterialDuctHeight_Feet = .NonCylinder2 * Convert_To_Feet(.NonCylinder2Units)
        End With
    End Function
    Friend Sub LoadCostDBCombo(ByVal LocalCombo As RENVEVIAComboBox, ByVal ItemType As Integer)
        ' Load Local DBs for printing
        Dim i As Integer
        With LocalCombo
            .BindStart()
            ' Item data is the DatabaseObj index, so 0 stands for all cost databases and any other
            ' value maps straight back to DatabaseObj.
            .RENVEVIAListAdd("All Cost Databases", 0)
            For i = 1 To NumDatabases
                If (DatabaseObj(i).DBCategory = DatabaseObject.dbcategoryEnum.dbtypeCost) Or (DatabaseObj(i).DBCategory = DatabaseObject.dbcategoryEnum.dbtypeCEDD) Then
                    ' An ItemType of 0 lists every cost or CEDD database, without checking
                    ' connected fields.
                    If ItemType = 0 Then
                        .RENVEVIAListAdd(DatabaseObj(i).Description, i)
                    ElseIf DatabaseObj(i).IsDBFieldConnected(ItemType) Then
                        .RENVEVIAListAdd(DatabaseObj(i).Description, i)
                    End If
                End If
            Next i
            .BindEnd()
        End With
    End Sub
    Friend Function LoadCostDBGridCombo(ByVal ItemType As Integer) As String
        ' Load Local DBs for printing
        Dim i As Integer
        Dim TempString As String = "|"
        Dim ComboString As String

        ' Returns a "|"-separated list such as "All Cost Databases|Local|Shared". Positions count
        ' only qualifying databases, not DatabaseObj indices.
        ComboString = "All Cost Databases"
        For i = 1 To NumDatabases
            With DatabaseObj(i)
                If (.DBCategory = DatabaseObject.dbcategoryEnum.dbtypeCost) Or (.DBCategory = DatabaseObject.dbcategoryEnum.dbtypeCEDD) Then
                    If ItemType = 0 Then
                        ComboString = ComboString & TempString & .Description
                    ElseIf .IsDBFieldConnected(ItemType) Then
                        ComboString = ComboString & TempString & .Description
                    End If
                End If
            End With
        Next i
        LoadCostDBGridCombo = ComboString
    End Function
    Friend Sub TransferDB()
        Dim DBI As Integer
        Dim FieldNum As Integer
        Dim DBIndex As Integer
        Dim dbname As String
        Dim FileNumber As Integer
        Dim sectionHeader As String
        Dim NumCategoriesFound As Integer
        Dim ReadString As String
        Dim i As Integer
        Dim WorkspacePrefTemp As ComponentData.WorkspaceInfo

        ' The structure is initialised before it is used as the saved copy.
        WorkspacePrefTemp.Initialize()
        Dim FieldEverAsked() As Boolean

        ' The array is sized from the first database's field count, or from a temporary object
        ' when no database is loaded.
        If NumDatabases > 0 Then
            ReDim FieldEverAsked(DatabaseObj(1).NumberOfFields)
        Else
            Dim dbo As New DatabaseObject
            ReDim FieldEverAsked(dbo.NumberOfFields)
            dbo = Nothing
        End If


        For DBI = 4 To UBound(FieldEverAsked)   ' note.  DBI 4 is the same database as printing  (it makes everything link up.)
            If FieldEverAsked(DBI) Then
                GetDBDefault(DBI, FieldNum, DBIndex)
                ' A DBIndex of 0 means no database is set for this field.
                If DBIndex > 0 Then    ' if db = none, skip to next DB
                    dbname = DatabaseObj(DBIndex).FileName
                    If FileExists(dbname) Then

                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        FileNumber = FreeFile()
                        FileOpen(FileNumber, dbname, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)



                        Select Case DBI
                            Case DatabaseObject.dbFieldTypes.dbFieldComponent
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldComponent, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    BuildOutputData(-1, OutputData, ReadString)
                                End If

                            Case DatabaseObject.dbFieldTypes.dbFieldWorkspacePref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldWorkspacePref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    ' The current preferences are kept so UpdateViewSettings can
                                    ' compare them with what is read.
                                    WorkspacePrefTemp = WorkspacePref
                                    WorkspacePrefRead(i, ReadString)
                                    WorkspaceFlowSymbolRead(i, ReadString)
                                    UpdateViewSettings(WorkspacePref, FORMWorkspace.DiagramWS, WorkspacePrefTemp, True)
                                End If
                            Case DatabaseObject.dbFieldTypes.dbFieldToolboxPref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldToolboxPref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    ToolboxPrefRead(i, ReadString)
                                End If

                            Case DatabaseObject.dbFieldTypes.dbFieldPrintPageConfig
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldPrintPageConfig, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    PrintPageConfigRead(ReadString)
                                End If

                            Case DatabaseObject.dbFieldTypes.dbFieldParameterPref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldParameterPref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    ParamPrefRead(i, ReadString)
                                End If
                            Case DatabaseObject.dbFieldTypes.dbFieldUnitPref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldUnitPref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    UnitPrefRead(i, ReadString, False)
                                End If
                            Case DatabaseObject.dbFieldTypes.dbFieldModelDataPref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldModelDataPref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    MDPrefRead(i, ReadString, appNumbers.appNumberCurrent, 0)
                                End If
                            Case DatabaseObject.dbFieldTypes.dbFieldVisualPref
                                sectionHeader = DatabaseObj(1).GetDBSectionHeader(DatabaseObject.dbFieldTypes.dbFieldVisualPref, False)
                                LoadHeadingData(FileNumber, sectionHeader, NumCategoriesFound, False, False)
                                If NumCategoriesFound > 0 Then
                                    ' start reading DB ctrl + ending with blank line, then we are done
                                    i = 0
                                    BuildVRControlData(-1, VisualOutput, "", ReadString)
                                End If

                        End Select
                        ' Each file is closed before the next field is looked at, so only one file
                        ' number is in use at a time.
                        FileClose(FileNumber)
                    End If
                End If
            End If
        Next DBI
        ' Restores the cursor even when no file was opened.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
End Module
