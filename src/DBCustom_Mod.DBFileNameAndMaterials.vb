' Locates database library files by their description, rewrites the user library directory file,
' asks the user for a library file, reads a library's name from its first line, and loads pipe
' materials, custom fluids and custom components into shared lists. GetDBFileName reads the same
' directory layout that WriteDatabaseLib writes: a category header, a "Number= n" line, then n
' file lines. Cost lines carry extra comma-separated fields. The routines share the 1-based
' DatabaseObj array and the ComponentData counts and lists, and each opens its own file number
' from FreeFile. Option Compare Text makes every plain = string comparison here ignore letter
' case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib
Imports System.IO

Partial Module DBCustom_Mod

    ''' <summary>
    ''' Searches in a fixed order and returns at the first hit: first loaded DatabaseObj entries,
    ''' then the scenario's Kbase output for "Kbase Cost Information", then the network directory
    ''' file and then the user directory file. It returns "None" when nothing matches.
    ''' </summary>
    Friend Function GetDBFileName(ByVal DBDescr As String) As String
        Dim DBFileName As String
        Dim i As Integer
        Dim FileNum As Integer
        Dim LineString As String
        Dim ObjNumber As Integer
        Dim NumIdent As Integer
        Dim NumCostDBs As Integer
        Dim NumEngDBs As Integer
        Dim NumEnergyCostDBs As Integer
        Dim IsEncryptFile As Boolean

        Dim NumFiles As Integer = ComponentData.NumDatabases
        For i = 1 To NumFiles
            With DatabaseObj(i)
                ' DBDescr is trimmed but the stored Description is not, so stray spaces in a
                ' stored description prevent a match.
                If .Description = DBDescr.Trim Then
                    ' An entry whose FileName is "None" does not end the search, so a later entry
                    ' or a directory file can still supply a path.
                    If .FileName <> "None" Then
                        GetDBFileName = .FileName
                        Exit Function
                    End If
                End If
            End With 'DBCategories
        Next i

        ' This test runs only when no loaded entry matched. Unlike the loop above, it compares the
        ' untrimmed DBDescr.
        If DBDescr = "Kbase Cost Information" Then
            With ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber)
                If EmptyString(.KBaseOutputFileName) Then
                    GetDBFileName = "None"
                Else
                    GetDBFileName = .KBaseOutputFileNameFullPath
                End If
            End With
            Exit Function
        End If

        'Find available user database files
        For i = 1 To 2
            ' Pass 1 reads the network directory and pass 2 the user directory. If a description
            ' appears in both, the network path wins.
            If i = 1 Then
                DBFileName = NetworkAvailDBFileName
            End If
            If i = 2 Then
                DBFileName = UserAvailDBFileName
            End If

            FileNum = FreeFile()
            If FileExists(DBFileName) Then
                FileOpen(FileNum, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                With DatabaseObj(1)
                    ' The code treats a NumIdent of 0 as the heading having been found, here and
                    ' in the two sections below.
                    FindHeading(FileNum, .GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEngineering), NumIdent, False, False)
                    If NumIdent = 0 Then
                        ' The count comes from the "Number=" line, so exactly that many following
                        ' lines are tested as paths.
                        ReadNumberOfItems(FileNum, "Number", NumEngDBs, NumIdent, False)
                        For ObjNumber = 1 To NumEngDBs
                            LineString = LineInput(FileNum)
                            ' A path beginning with "." is expanded through BuildFilePath before
                            ' the library is opened.
                            If LineString.Substring(0, 1) = "." Then
                                LineString = BuildFilePath(LineString, 1, 0)
                            End If
                            ' GetDBName opens the candidate file and reads its first line. An
                            ' unreadable file yields an empty name, which cannot equal a non-empty
                            ' description.
                            If GetDBName(LineString.Trim) = DBDescr.Trim Then
                                GetDBFileName = LineString.Trim
                                FileClose(FileNum)
                                Exit Function
                            End If
                        Next
                    Else
                        ' When the engineering heading is missing, every remaining line in the
                        ' file is tried as a library path.
                        Do Until EOF(FileNum)
                            LineString = LineInput(FileNum)
                            If GetDBName(LineString.Trim) = DBDescr.Trim Then
                                GetDBFileName = LineString.Trim
                                FileClose(FileNum)
                                Exit Function
                            End If
                        Loop
                    End If
                    FindHeading(FileNum, .GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryCost), NumIdent, False, False)

                    If NumIdent = 0 Then
                        ReadNumberOfItems(FileNum, "Number", NumCostDBs, NumIdent, False)
                        For ObjNumber = 1 To NumCostDBs
                            LineString = LineInput(FileNum)
                            ' Cost lines have the form "file, link file, link description", as
                            ' written by WriteDatabaseLib. Only the text before the first comma is
                            ' kept, and unlike the other sections it is not trimmed.
                            LineString = LineString.Substring(0, LineString.IndexOf(","))
                            If LineString.Substring(0, 1) = "." Then
                                LineString = BuildFilePath(LineString, 1, 0)
                            End If
                            ' Any path containing ".mcd", in any letter case, is read through the
                            ' encrypted reader.
                            If Not LineString.IndexOf(".mcd", StringComparison.OrdinalIgnoreCase) < 0 Then
                                IsEncryptFile = True
                            Else
                                IsEncryptFile = False
                            End If
                            ' The ".mcd" test above picks the encrypted first-line reader for this
                            ' file.
                            If GetDBName(LineString, IsEncryptFile) = DBDescr.Trim Then
                                GetDBFileName = LineString
                                FileClose(FileNum)
                                Exit Function
                            End If
                        Next
                    End If

                    FindHeading(FileNum, .GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost), NumIdent, False, False)

                    If NumIdent = 0 Then
                        ReadNumberOfItems(FileNum, "Number", NumEnergyCostDBs, NumIdent, False)
                        For ObjNumber = 1 To NumEnergyCostDBs
                            LineString = LineInput(FileNum)
                            If LineString.Substring(0, 1) = "." Then
                                LineString = BuildFilePath(LineString, 1, 0)
                            End If
                            If GetDBName(LineString.Trim) = DBDescr.Trim Then
                                GetDBFileName = LineString.Trim
                                FileClose(FileNum)
                                Exit Function
                            End If
                        Next
                    End If
                End With 'DBCategories
            End If
            FileClose(FileNum)
        Next i
        ' Reached only when neither directory file held a match.
        GetDBFileName = "None"
        FileClose(FileNum)

    End Function

    ''' <summary>
    ''' Replaces the user directory file with a fixed layout: a title line, a blank line, then an
    ''' engineering section that is written even when its count is 0. Cost and energy sections are
    ''' written only when they have entries. Arrays are read from index 1 up to each count.
    ''' </summary>
    Friend Sub WriteDatabaseLib(ByRef NumEngDBs As Integer, ByRef EngDBFilename() As String, ByRef EngDBSourceType() As DatabaseObject.dbsourcetypeEnum, ByRef NumCostDBs As Integer, ByRef CostDBFilename() As String, ByRef CostDBEngLinkFilename() As String,
                        ByRef CostDBEngLinkDesc() As String, ByRef CostDBLibFile() As Integer, ByRef NumEnergyCostDBs As Integer, ByRef EnergyDBFilename() As String, ByRef EnergyDBLibFile() As Integer)


        ' In EXE_Mode a failing write is skipped and the remaining lines are still written.
        ' Otherwise the error passes to the caller.
        If EXE_Mode Then On Error Resume Next


        Dim FileNum As Integer = FreeFile()
        FileOpen(FileNum, UserAvailDBFileName, OpenMode.Output)
        PrintLine(FileNum, "AFT User Library Directory")
        PrintLine(FileNum, "")
        PrintLine(FileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEngineering))
        Dim Cnt As Integer = 0
        Dim DBIndex As Integer
        ' The count is found first because "Number=" must precede the entries; GetDBFileName reads
        ' exactly that many lines. For example, three engineering entries of types NetworkUser,
        ' Internal and NetworkUser give "Number= 2" followed by the first and third paths.
        For DBIndex = 1 To NumEngDBs
            If EngDBSourceType(DBIndex) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then Cnt += 1
        Next
        PrintLine(FileNum, "Number= " & CStr(Cnt))
        For DBIndex = 1 To NumEngDBs
            If EngDBSourceType(DBIndex) = DatabaseObject.dbsourcetypeEnum.dbsourcetypeNetworkUser Then
                PrintLine(FileNum, EngDBFilename(DBIndex))
            End If
        Next

        ' Cost lines join the file name, link file name and link description with ", ".
        ' GetDBFileName later keeps only the part before the first comma.
        Dim Msg As String = ", "
        Cnt = 0
        For DBIndex = 1 To NumCostDBs
            ' Only cost entries whose CostDBLibFile code is 4 are written; energy entries are
            ' filtered the same way below.
            If CostDBLibFile(DBIndex) = 4 Then Cnt += 1
        Next DBIndex
        If Cnt > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryCost))
            PrintLine(FileNum, "Number= " & CStr(Cnt))
            For DBIndex = 1 To NumCostDBs
                If CostDBLibFile(DBIndex) = 4 Then
                    PrintLine(FileNum, CostDBFilename(DBIndex) & Msg & CostDBEngLinkFilename(DBIndex) & Msg & CostDBEngLinkDesc(DBIndex))
                End If
            Next
        End If
        Cnt = 0
        For DBIndex = 1 To NumEnergyCostDBs
            If EnergyDBLibFile(DBIndex) = 4 Then Cnt += 1
        Next DBIndex
        If Cnt > 0 Then
            PrintLine(FileNum, "")
            PrintLine(FileNum, DatabaseObj(1).GetCategoryHeader(DatabaseObject.dbcategoryEnum.dbcategoryEnergyCost))
            PrintLine(FileNum, "Number= " & CStr(Cnt))
            For DBIndex = 1 To NumEnergyCostDBs
                If EnergyDBLibFile(DBIndex) = 4 Then
                    PrintLine(FileNum, EnergyDBFilename(DBIndex))
                End If
            Next
        End If

        FileClose(FileNum)
    End Sub

    ''' <summary>
    ''' Each supported Flag maps to a dialog title, filter, default extension and pattern. Any other
    ''' Flag returns "None" without showing a dialog.
    ''' </summary>
    Friend Function PromptForFileName(ByRef Flag As Integer) As String

        ' This function prompts the user for the name of a file.  Flag determines the
        ' file type:
        ''    1 = Network Engineering or Personal Engineering
        ''    2 = Network Cost or Personal Cost
        ''    5 = Network Energy Cost

        Dim Msg As String
        Dim Asking As System.Windows.Forms.DialogResult
        Dim Title As String
        Dim Filter As String
        Dim DefaultExt As String
        Dim FilePatern As String

        If Flag = 1 Then
            Title = "Select Engineering Library"
            ' The engineering dialog also offers *.ecd files as a second filter choice.
            Filter = "Library (*.dat)|*.dat|Energy Cost Library (*.ecd)|*.ecd|All (*.*)|*.*"
            DefaultExt = ".dat"
            FilePatern = "*.dat"
        ElseIf Flag = 2 Then
            Title = "Select Cost Library"
            Filter = "Cost Library (*.cst;*.mcd)|*.cst;*.mcd|Means Cost Library (*.mcd)|*.mcd|All (*.*)|*.*"
            DefaultExt = ".cst"
            FilePatern = "*.cst"
        ElseIf Flag = 5 Then
            Title = "Select Energy Cost Library"
            Filter = "Library (*.ecd)|*.ecd|All (*.*)|*.*"
            DefaultExt = ".ecd"
            FilePatern = "*.ecd"
        Else
            PromptForFileName = "None"
            Exit Function
        End If
        ' The chosen path is not the return value of DisplayOpenFileDialog; it is read afterwards
        ' from FORMMDI.CMDialogOpen.
        Asking = DisplayOpenFileDialog(Title, Filter, DefaultExt, FilePatern, Nothing, Nothing)

        If Asking = System.Windows.Forms.DialogResult.Cancel Then
            PromptForFileName = "None"
            Exit Function
        End If

        ' A non-zero Err.Number still set at this point is shown through CMDialogErrorCheck, and
        ' the function then returns "None".
        If Err.Number <> 0 Then
            PromptForFileName = "None"
            Msg = "The following error occurred while opening library:" & vbCrLf & vbCrLf & "".PadLeft(6) & CMDialogErrorCheck(Err.Number)
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        PromptForFileName = FORMMDI.CMDialogOpen.FileName

    End Function
    ''' <summary>
    ''' The file is opened only long enough to read its first line. Every exception, including a
    ''' missing file or LineInput's EndOfStreamException on an empty file, is caught and gives "".
    ''' </summary>
    Friend Function GetDBName(ByVal FileName As String, Optional ByRef IsEncryptFile As Boolean = False) As String

        ' This subroutine returns the description of specified library file.
        ' If the file cannot be opened, returns an empty string.

        Dim DBName As String = ""
        Dim StatusFlag As Integer
        Dim FileNum As Integer
        Dim LineString As String

        FileNum = FreeFile()

        Try 'Do not show error message--- just ignore them
            If IsEncryptFile Then
                FileOpen(FileNum, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                ' Encrypted files get their first line through GetEncryptLine instead of
                ' LineInput. StatusFlag is not examined afterwards.
                LineString = GetEncryptLine(FileNum, 1, StatusFlag)
            Else
                FileOpen(FileNum, FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)
                LineString = LineInput(FileNum)
            End If


            ' A first line of "  Steel Pipes " returns "Steel Pipes". An empty first line, or one
            ' starting with "[" such as a section header, returns "UNTITLED LIBRARY".
            If Not String.IsNullOrEmpty(LineString) AndAlso LineString.Substring(0, 1) <> "[" Then
                DBName = LineString.Trim
            Else
                DBName = "UNTITLED LIBRARY"
            End If

            FileClose(FileNum)
        Catch ex As Exception
            DBName = ""
            FileClose(FileNum)
        End Try

        Return DBName

    End Function


    ''' <summary>
    ''' Returns the 1-based position of the first pipe material whose name matches MatName
    ''' regardless of case, or 0 when none matches, because Index starts at 0.
    ''' </summary>
    Friend Function GetMatNameIndex(ByVal MatName As String) As Integer

        Dim Index As Integer
        Dim MatIndex As Integer
        Dim NumMaterials As Integer

        MatName = ToUpperAFT(MatName)
        GetMatNameIndex = 0

        NumMaterials = ComponentData.NumberOfPipeMaterials
        For MatIndex = 1 To NumMaterials
            If MatName = ToUpperAFT(PipeMaterialList(MatIndex).Name) Then
                Index = MatIndex
                Exit For
            End If
        Next

        GetMatNameIndex = Index

    End Function

    ''' <summary>
    ''' Returns 0, 1 or 2. The result is 0 when there is no fluid or when specific heat or reference
    ''' enthalpy units are missing. It is 2 for FluidType 2 or above, 1 when only thermal
    ''' conductivity units are missing, and 2 otherwise.
    ''' </summary>
    Friend Function HTModel(ByRef FluidObj As Fluid) As Integer
        ' This returns the heat transfer model required based on the fluid data

        If FluidObj Is Nothing Then
            Return 0
        ElseIf FluidObj.FluidType >= 2 Then   ' coals and solids do not have specific heats
            Return 2
        ElseIf FluidObj.SpecificHeatUnits = "None" Or FluidObj.RefEnthalpyUnits = "None" Or String.IsNullOrEmpty(FluidObj.RefEnthalpyUnits) Then
            Return 0
        Else
            If FluidObj.ThermalConductivityUnits = "None" Then
                Return 1
            Else
                Return 2
            End If
        End If

    End Function

    Friend Function IsDatabaseFieldUsed(ByRef TitleString As String, ByVal DBType As Integer) As Integer
        ' GetConnectedDBIndex returns 0 when no database is linked to TitleString. In that case
        ' the result stays 0.
        Dim DBIndex As Integer = GetConnectedDBIndex(TitleString)

        IsDatabaseFieldUsed = 0
        If DBIndex = 0 Then
            Exit Function
        Else
            IsDatabaseFieldUsed = CInt(DatabaseObj(DBIndex).IsDBFieldConnected(DBType))
        End If

    End Function

    ''' <summary>
    ''' Counts non-empty BuildData entries for SourceNumber at three levels: material (column 0),
    ''' size (column 1) and type (column 2). For example, a material with its own entry, two sizes
    ''' of which one has an entry, and one type with an entry under each size counts 1 + 1 + 2 = 4.
    ''' </summary>
    Private Function NumMatEntries(ByRef SourceNumber As Integer) As Integer
        Dim i, j, k As Integer
        Dim NumEntries As Integer

        NumEntries = 0
        For i = 1 To ComponentData.NumberOfPipeMaterials
            With PipeMaterialList(i)
                If Not String.IsNullOrEmpty(.BuildData(SourceNumber, 0)) Then
                    NumEntries += 1
                End If
                For j = 1 To .NumSizes
                    With .PipeSize(j)
                        If Not String.IsNullOrEmpty(.BuildData(SourceNumber, 1)) Then
                            NumEntries += 1
                        End If
                        For k = 1 To .NumTypes
                            With .PipeType(k)
                                If Not String.IsNullOrEmpty(.BuildData(SourceNumber, 2)) Then
                                    NumEntries += 1
                                End If
                            End With 'PipeSize().PipeType
                        Next
                    End With 'PipeMaterialList().PipeSize
                Next
            End With 'ComponentData.PipeMaterialList
        Next
        NumMatEntries = NumEntries

    End Function


    Friend Sub PutMatInDB(ByRef DataLine As String, ByRef SourceNumber As Integer)

        ' This subroutine stores the pipe material information and checks to see if the
        ' information already exists.

        'Material= SpecialPVC, Optional_Geometry,        Optional_PipeSize,         Optional_Pipe_Type
        'Material= PVC,        1 or 2 or 3,              1st_LineSize,                    Ref_Number
        'Material= Cast_Iron,  2,   3=Non-Cylinder,      2nd_LineSize,                    Ref_Number
        'Material= Stainless, Optional_ID, Optional_ID_Unit        , Optional_wall_thickness, Optional_Wall_Thickness_Unit,
        'Optional_NonCylinder1=Non-Cylinder,      Optional_NonCylinder1_Unit,     3rd_line_size,         Ref_Number
        'Optional_NonCylinder2, Optional_NonCylinder2_Unit, Optional_Friction, {Data or File Name}
        'Optional_Thermal_Model,           Optional_Thermal_Zone_Data

        Dim MatIndex, SizeIndex, TypeIndex As Integer
        Dim PipeMaterialName As String
        Dim PipeSize As String
        Dim PipeType As String
        Dim MatIDInfo As Boolean
        Dim MatID As Single
        Dim IDUnit As String
        Dim MatWT As Single
        Dim WTUnit As String
        Dim NonCylDim1 As Single
        Dim NCD1Unit As String
        Dim Geom As Integer
        Dim NonCylGeom As Integer
        Dim NonCylDim2 As Single
        Dim NCD2Unit As String
        Dim AllowedArray As Integer
        Dim StartPos As Integer

        StartPos = 1
        ' StartPos moves past each comma-separated field, so the fields must be read in line
        ' order: geometry, material, size and type.
        GetIntegerData(DataLine, StartPos, sepTypeEnum.SepTypeComma, Geom, AllowedArray)
        GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, PipeMaterialName, AllowedArray, True)
        GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, PipeSize, AllowedArray, True)
        GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, PipeType, AllowedArray, True)

        ' A line without a material name changes nothing.
        If String.IsNullOrEmpty(PipeMaterialName) Then Exit Sub

        'See if this Pipe Material Name has already been added
        MatIDInfo = False
        For MatIndex = 1 To ComponentData.NumberOfPipeMaterials
            ' Under Option Compare Text, "pvc" and "PVC" refer to the same material.
            If PipeMaterialName = PipeMaterialList(MatIndex).Name Then
                MatIDInfo = True
                Exit For
            End If
        Next
        If Not MatIDInfo Then
            ' A new material is appended at the next 1-based slot, and its geometry and source are
            ' set from this line. For an existing material, Geometry is never updated from later
            ' lines.
            ComponentData.NumberOfPipeMaterials = ComponentData.NumberOfPipeMaterials + 1
            ReDim Preserve ComponentData.PipeMaterialList(ComponentData.NumberOfPipeMaterials)
            ComponentData.PipeMaterialList(ComponentData.NumberOfPipeMaterials) = New PipeMaterial
            With ComponentData.PipeMaterialList(ComponentData.NumberOfPipeMaterials)
                .Name = PipeMaterialName
                .Geometry = Geom
                .MSTSourceDBIndex = SourceNumber
            End With
            MatIndex = ComponentData.NumberOfPipeMaterials
        Else
            'Material database entries are prioritized as follows:
            '1. Users Personal Data
            '2. Network Shared Data
            '3. Program Master Data
            If DatabaseObj(SourceNumber).DBSourceType = 3 Then   'Program Master Data
                ' The stored source index changes only when this database has DBSourceType 3 and
                ' the stored one has DBSourceType 2. In every other case the first recorded source
                ' is kept.
                If DatabaseObj(PipeMaterialList(MatIndex).MSTSourceDBIndex).DBSourceType = 2 Then  'Only allow overrides be Network Shared Data
                    PipeMaterialList(MatIndex).MSTSourceDBIndex = SourceNumber
                End If
            End If
        End If

        ' These defaults leave any dimension not read from the line at 0, so the "> 0" tests below
        ' ignore it.
        MatWT = 0
        WTUnit = "None"
        NonCylDim1 = 0
        NCD1Unit = "None"
        NonCylDim2 = 0
        NCD2Unit = "None"
        ' The most specific level named on the line receives the data: type if present, else size,
        ' else the material itself. A type with an empty size still takes this branch and adds a
        ' size named "".
        If Not String.IsNullOrEmpty(PipeType) Then
            SizeIndex = PipeMaterialList(MatIndex).AddNewSize(PipeSize)
            ' ID, its unit, wall thickness and its unit follow the type field. The two
            ' non-cylinder dimensions come next only when Geom is non-zero, which shifts any later
            ' field positions.
            GetSingleData(DataLine, StartPos, sepTypeEnum.SepTypeComma, MatID, AllowedArray)
            GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, IDUnit, AllowedArray, True)
            GetSingleData(DataLine, StartPos, sepTypeEnum.SepTypeComma, MatWT, AllowedArray)
            GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, WTUnit, AllowedArray, True)
            If Geom <> 0 Then
                GetIntegerData(DataLine, StartPos, sepTypeEnum.SepTypeComma, NonCylGeom, AllowedArray)
                GetSingleData(DataLine, StartPos, sepTypeEnum.SepTypeComma, NonCylDim1, AllowedArray)
                GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, NCD1Unit, AllowedArray, True)
                GetSingleData(DataLine, StartPos, sepTypeEnum.SepTypeComma, NonCylDim2, AllowedArray)
                GetStringData(DataLine, StartPos, sepTypeEnum.SepTypeComma, NCD2Unit, AllowedArray, True)
            End If
            With PipeMaterialList(MatIndex).PipeSize(SizeIndex)
                TypeIndex = .AddNewType(PipeType)
                ' An MSTSourceDBIndex below 0 marks the size as not yet sourced, so the first
                ' database that touches it keeps it.
                If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = SourceNumber

                'Material database entries are prioritized as follows:
                '1. Users Personal Data
                '2. Network Shared Data
                '3. Program Master Data
                With .PipeType(TypeIndex)
                    ' Each dimension is filled only if the incoming value is positive and the
                    ' stored one is unset, meaning 0 or less or with unit "None". A stored ID of
                    ' 2.5 with units therefore stays 2.5 when a later line gives 3.0.
                    If MatID > 0 And (.ID <= 0 Or .IDUnits = "None") Then
                        .ID = MatID
                        .IDUnits = IDUnit
                    End If
                    If MatWT > 0 And (.WallThickness <= 0 Or .WallThicknessUnits = "None") Then
                        .WallThickness = MatWT
                        .WallThicknessUnits = WTUnit
                    End If
                    If NonCylDim1 > 0 And (.NonCylinder1 <= 0 Or .NonCylinder1Units = "None") Then
                        .NonCylinder1 = NonCylDim1
                        .NonCylinder1Units = NCD1Unit
                    End If
                    If NonCylDim2 > 0 And (.NonCylinder2 <= 0 Or .NonCylinder2Units = "None") Then
                        .NonCylinder2 = NonCylDim2
                        .NonCylinder2Units = NCD2Unit
                    End If

                    ' Friction and insulation models receive the whole line, not StartPos, so they
                    ' locate their own fields.
                    .AddFrictionModels(DataLine, SourceNumber)
                    .AddInsulationModels(DataLine, SourceNumber)

                    If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = SourceNumber
                End With 'PipeSize().PipeType
            End With 'PipeMaterialList().PipeSize
        ElseIf Not String.IsNullOrEmpty(PipeSize) Then
            SizeIndex = PipeMaterialList(MatIndex).AddNewSize(PipeSize)
            With PipeMaterialList(MatIndex).PipeSize(SizeIndex)
                .AddFrictionModels(DataLine, SourceNumber)
                .AddInsulationModels(DataLine, SourceNumber)
                If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = SourceNumber
            End With
        Else
            With PipeMaterialList(MatIndex)
                .AddFrictionModels(DataLine, SourceNumber)
                .AddInsulationModels(DataLine, SourceNumber)
                ' Physical properties are parsed only from material-level lines.
                .ParsePhysicalProperties(DataLine, SourceNumber)
                If .MSTSourceDBIndex < 0 Then .MSTSourceDBIndex = SourceNumber
            End With
        End If

    End Sub


    Private Sub ReadCompNames()

        ' In EXE_Mode a failing read is skipped and loading continues. Otherwise the first error
        ' jumps to ErrLabel, which leaves the remaining databases unread.
        If EXE_Mode Then
            On Error Resume Next
        Else
            On Error GoTo ErrLabel
        End If

        Dim DBIndex As Integer
        Dim CompTypeIndex As Integer
        Dim FileNum As Integer
        Dim IdentLine As Integer

        'Delete all existing custom component objects
        For DBIndex = NumCustomJcts To 1 Step -1
            ' Slots are released from the top down and the count is reset.
            ' ReadCustCompTypeFromFile then refills CustomJctObj and NumCustomJcts from 1.
            CustomJctObj(DBIndex) = Nothing
        Next
        NumCustomJcts = 0

        'Retrieve comp name information from network database
        For DBIndex = 1 To ComponentData.NumDatabases
            With DatabaseObj(DBIndex)
                ' Only databases with field 2 connected are opened for custom components.
                If .IsDBFieldConnected(2) Then
                    FileNum = FreeFile()
                    FileOpen(FileNum, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    For CompTypeIndex = 1 To 29
                        ' Each component type valid for the application is looked up under its own
                        ' custom header in the same open file.
                        If IsJctTypeValidForApp(CompTypeIndex) Then
                            FindHeading(FileNum, AllJctTypeObj.GetCustomHeader(CompTypeIndex), IdentLine, False, False)

                            If IdentLine = 0 Then ' was found then read it
                                ReadCustCompTypeFromFile(FileNum, DBIndex, CompTypeIndex, CustomJctObj, NumCustomJcts)
                            End If
                        End If
                    Next
                    FileClose(FileNum)
                End If
            End With  'DatabaseObj(DBIndex)
        Next DBIndex

        Exit Sub

ErrLabel:
        ' Closes the file that was open when the error occurred. Components read before the error
        ' stay in the list.
        FileClose(FileNum)

    End Sub

    Private Sub ReadFluidNames()


        If EXE_Mode Then
            On Error Resume Next
        Else
            On Error GoTo ErrLabel
        End If

        Dim DBIndex As Integer
        Dim FileNum As Integer
        Dim FluidName As String
        Dim FluidType As Integer
        Dim IdentLine As Integer
        Dim NumberOfIDs As Integer
        Dim i As Integer

        'Delete all existing custom fluid objects
        For DBIndex = ComponentData.NumCustomFluids To 1 Step -1
            ComponentData.CustomFluidObj(DBIndex) = Nothing
        Next
        ComponentData.NumCustomFluids = 0

        'Retrieve fluid name information from network database
        For DBIndex = 1 To ComponentData.NumDatabases
            With DatabaseObj(DBIndex)
                ' Only databases with field 1 connected are read for fluids.
                If .IsDBFieldConnected(1) Then
                    FileNum = FreeFile()
                    FileOpen(FileNum, DatabaseObj(DBIndex).FileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

                    With DatabaseObj(1)
                        ' The section header text is taken from DatabaseObj(1) for every database
                        ' being read.
                        FindHeading(FileNum, .GetDBSectionHeader(1, False), IdentLine, False, False)

                        If IdentLine = 0 Then
                            ReadNumberOfItems(FileNum, "Number", NumberOfIDs, IdentLine, False)
                            If IdentLine = 0 Then
                                For i = 1 To NumberOfIDs
                                    ' Err is cleared before each record so that Err.Number
                                    ' reflects only these two reads. When error handling jumps to
                                    ' ErrLabel instead, this check is never reached.
                                    Err.Clear()
                                    Input(FileNum, FluidName)
                                    Input(FileNum, FluidType)
                                    If Err.Number <> 0 Then Exit For
                                    ComponentData.NumCustomFluids = ComponentData.NumCustomFluids + 1

                                    ReDim Preserve ComponentData.CustomFluidObj(ComponentData.NumCustomFluids)
                                    ComponentData.CustomFluidObj(ComponentData.NumCustomFluids) = New Fluid
                                    With ComponentData.CustomFluidObj(ComponentData.NumCustomFluids)
                                        .FluidName = FluidName
                                        .FluidType = FluidType
                                        .DBSourceNum = DBIndex
                                        ' Fluids from Internal or AFTPipeMat sources are marked
                                        ' read-only, and fluids from all other sources are
                                        ' editable.
                                        If DatabaseObj(DBIndex).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeInternal _
                                            Or DatabaseObj(DBIndex).DBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeAFTPipeMat Then
                                            .FluidReadOnly = True
                                        Else
                                            .FluidReadOnly = False
                                        End If
                                    End With
                                    ' Consumes the rest of the current line so the next Input
                                    ' starts on the next record. The value placed in FluidName is
                                    ' discarded.
                                    FluidName = LineInput(FileNum)
                                Next
                            End If
                        End If  'IdentLine = 0

                    End With 'DatabaseObj(1)

                    FileClose(FileNum)

                End If  'IsDBFieldConnected(1)
            End With 'DatabaseObj(DBIndex)
        Next DBIndex

        Exit Sub

ErrLabel:
        ' Closes the file that was open when the error occurred. Fluids read before the error stay
        ' in the list.
        FileClose(FileNum)

    End Sub

End Module
