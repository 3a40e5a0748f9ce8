''' <summary>
''' Holds one database file's connection state: which numbered sections it has and how each is
''' connected, plus its description, category, source type, parent database and, for cost
''' categories, ten user cost multipliers. ParseDBInfo loads this state from a comma-separated
''' string and BuildDBString writes the same layout back; BuildScenarioData walks that layout field
''' by field to compare a scenario string with its parent's. When a file name is given, ParseDBInfo
''' (through SetInternalFields) scans the file for section headers. Section edits go through a
''' second status array: InitTempFields copies the live statuses, SetTempField and SelectDBSections
''' work on the copy, and TransferTempFields commits it. The FillDBSections routines fill list and
''' combo controls with section names using the same section numbers.
''' </summary>
Friend Class DatabaseObject

    ''' <summary>
    ''' Read-only flag for .DB files
    ''' </summary>
    Friend DBReadOnly As Boolean

    ''' <summary>
    ''' Source type is kept as a plain Integer in mvarDBSourceType, so these values are what
    ''' ParseDBInfo reads and BuildDBString writes as numbers in the database string.
    ''' </summary>
    Friend Enum dbsourcetypeEnum
        dbsourcetypeInternal = 1
        dbsourcetypeLocalUser = 2
        dbsourcetypeNetwork = 3 '//reserved for future version
        dbsourcetypeNetworkUser = 4
        dbsourcetypeExternal = 5 '//RESERVED FOR FUTURE VERSION
        dbsourcetypeKBase = 6
        ''' <summary>
        ''' ParseDBInfo switches a KBase source to this value when the material section is connected
        ''' and the description is one of a fixed set of names.
        ''' </summary>
        dbsourcetypeAFTPipeMat = 7 '//reserved field for the material library in the demo
        dbsourcetypeModelFile = 8  '//used for saved objects that need fields but no separate DB
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        dbsourcetypeAFTCustom = 9
        dbsourcetypeImportedASCII = 10
        dbsourcetypeProjectFolder = 11
        UserTextFileSourceType = 12
        dbsourcetypeXML = 13
        dbsourcetypeIndUser = 14
        dbSourceTypeLibrary = 15
        dbsourcetypeLastResult = 16
        dbsourcetypeOriginalFile = 17
        dbsourcetypeMAT = 18
    End Enum

    ''' <summary>
    ''' The category decides the string layout: Cost, MeansCostData and KBaseCostData add the
    ''' multiplier blocks in ParseDBInfo, BuildDBString and BuildScenarioData, and MeansCostData
    ''' files are read with GetEncryptLine in SetInternalFields.
    ''' </summary>
    Friend Enum dbcategoryEnum
        dbcategoryEngineering = 1
        dbcategoryCost = 2
        dbcategoryMeansCostData = 3
        dbcategoryKBaseCostData = 4
        dbcategoryEnergyCost = 5
        ''' <summary>
        ''' Alias of dbcategoryEnergyCost, so both names carry the value 5.
        ''' </summary>
        dbcategoryLast = dbcategoryEnergyCost
        ' Names the code uses for which no stored value is known: numbered after the last
        ' member, so they match no value stored or compared elsewhere.
        dbtypeCost = 6
        dbtypeCEDD = 7
        dbCategorySub_Pressure = 8
        dbCategorySub_InputSelary = 9
        dbcategoryGeneratedResults = 10
    End Enum

    ''' <summary>
    ''' Used only as the length of the leading block that ParseDBInfo takes from a database string
    ''' that contains no comma.
    ''' </summary>
    Private Const NUM_FIELDS30 As Integer = 15

    ''' <summary>
    ''' Held as Integer rather than the enum, so it compares directly against enum members and can
    ''' hold any number read from a string.
    ''' </summary>
    Private mvarDBCategory As Integer
    Private mvarDBSourceType As Integer

    Private mvarDBIsPipeMaterial As Boolean

    Private mvarDBParentDesc As String
    Private mvarDBParentFile As String
    Private mvarDescription As String
    Private mvarFileName As String
    ''' <summary>
    ''' Status of each section, one of the dbFieldStatusEnum values, indexed by dbFieldTypes from 1
    ''' to dbFieldLastField; slot 0 is never read by the loops.
    ''' </summary>
    Private mvarFields() As Integer
    ''' <summary>
    ''' Editing copy of mvarFields; it has no effect on BuildDBString until TransferTempFields
    ''' copies it back.
    ''' </summary>
    Private mvarTempFields() As Integer
    ''' <summary>
    ''' Sets both the upper bound of mvarUserCostMult and the multiplier count that BuildDBString
    ''' writes and BuildScenarioData expects.
    ''' </summary>
    Private Const NumUserCostMult As Integer = 10

    ''' <summary>
    ''' Cost multipliers indexed 1 to NumUserCostMult; slot 0 is left at 0 and never written to the
    ''' string.
    ''' </summary>
    Private mvarUserCostMult() As Single
    ''' <summary>
    ''' Set by ParseDBInfo when the leading field count in the string is negative.
    ''' </summary>
    Friend DBDeletedFlag As Boolean

    ''' <summary>
    ''' Members are numbered 1 upward in declaration order, so dbFieldGraphParameterPref is 24;
    ''' these numbers are stored in database strings and used as ranges in FillDBSections (1 to 10,
    ''' 11 and above), so inserting or reordering members changes saved data and list contents.
    ''' </summary>
    Friend Enum dbFieldTypes
        dbFieldFluids = 1
        dbFieldComponent
        dbFieldMaterial
        dbFieldOutputControl
        dbFieldWorkspacePref
        dbFieldToolboxPref
        dbFieldParameterPref
        dbFieldUnitPref
        dbFieldModelDataPref
        dbFieldVisualPref
        dbFieldComponentCost
        dbFieldPipeMaterialCost
        dbFieldAddLossCost
        dbFieldScaleTables
        dbFieldEnergyCosts
        dbFieldInsulation
        ''' <summary>
        ''' Both _DEAD members still occupy numbers 17 and 18, which keeps the later members at
        ''' their stored values; neither has a header in GetDBSectionHeader or a name in
        ''' GetDBListNames.
        ''' </summary>
        dbFieldFlange_DEAD
        dbFieldFlangeCosts_DEAD
        dbFieldSolids
        dbFieldCustomFittingLoss
        dbFieldGraphDefaults
        dbFieldFittingFavorites
        dbFieldPrintPageConfig
        dbFieldGraphParameterPref
        ''' <summary>
        ''' Upper bound for every per-section loop and for the sizes of both status arrays.
        ''' </summary>
        dbFieldLastField = dbFieldGraphParameterPref
    End Enum

    ''' <summary>
    ''' Unavailable (-1) is the reset value in ParseDBInfo and means the section was not found;
    ''' SetInternalFields raises it to NotConnected when the file has the header, and only Connected
    ''' and Inactive are written by BuildDBString.
    ''' </summary>
    Friend Enum dbFieldStatusEnum
        dbFieldUnavailable = -1
        dbFieldNotConnected = 0
        dbFieldConnected = 1
        dbFieldInactive = 2
    End Enum


    ''' <summary>
    ''' Runs the default setup so every new object starts with sized arrays and neutral values
    ''' before ParseDBInfo is called.
    ''' </summary>
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Gives the object a usable default state: engineering category, KBase source, no parent, no
    ''' file and all multipliers at 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' Errors are skipped only when EXE_Mode is True; otherwise they propagate to the caller.
        ' The same pattern opens most methods here.
        If EXE_Mode Then On Error Resume Next

        ' Sizes give indexes 0 to 24, matching the 1-based loops over dbFieldTypes; all statuses
        ' start at 0 (NotConnected).
        ReDim mvarFields(DatabaseObject.dbFieldTypes.dbFieldLastField)
        ReDim mvarTempFields(dbFieldTypes.dbFieldLastField)
        mvarDBCategory = dbcategoryEnum.dbcategoryEngineering
        mvarDBSourceType = DatabaseObject.dbsourcetypeEnum.dbsourcetypeKBase


        mvarDBParentDesc = "None"
        mvarDBParentFile = "None"
        mvarDescription = ""
        mvarFileName = FILENAME_NONE
        ReDim mvarUserCostMult(NumUserCostMult)

        Dim ArrayIndex As Integer
        ' Multipliers start at 1.0 so an unparsed cost database scales nothing; index 0 stays 0.
        For ArrayIndex = 1 To NumUserCostMult
            mvarUserCostMult(ArrayIndex) = 1.0!
        Next

        DBDeletedFlag = False
    End Sub

    ''' <summary>
    ''' Scans this cost database's scale-table section and reports whether any row has a nonzero
    ''' parameter for the requested table type. Non-cost categories return -1 without opening the
    ''' file; a missing header or count returns 0 after closing the file.
    ''' </summary>
    Friend Function GetScaleTableFlag(ByVal type As scaletableEnum) As Integer
        'Returns -1 for no scale tables, 1 for 1 scale table, 0 for 0 scale tables

        If Me.DBCategory <> dbcategoryEnum.dbcategoryCost Then Return -1

        Dim ZeroFlag As Boolean = False
        Dim OneFlag As Boolean = False

        Dim NewDBName As String = Me.FileName

        Dim TempFileNum As Integer = FreeFile()
        ' The file is opened for reading by the object's own FileName; every return path after
        ' this closes it.
        FileOpen(TempFileNum, NewDBName, OpenMode.Input,,, -1)

        Dim arrParams(2) As Integer

        If EXE_Mode Then On Error Resume Next

        'Find scale table header
        Dim SectionPos As Integer = 1
        Dim SepChar As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim ErrFlag As Integer
        Dim NumItems As Integer
        Dim ScanString As String
        Dim Section As String
        Dim tableType As scaletableEnum
        Dim UseFlag As Optimization_Mod.tableUsageEnum
        Dim ScaleTables As RawDataSet
        Dim TestFluid As String


        ' The header text comes from the shared engineering object, but GetDBSectionHeader depends
        ' only on the section number, so any instance gives the same text.
        Section = DatabaseObj(DatabaseObjectEnum.DB_Engineering).GetDBSectionHeader(dbFieldTypes.dbFieldScaleTables)
        ' A nonzero ErrFlag from FindHeading is treated as a missing section, and the method
        ' returns 0.
        Call FindHeading(TempFileNum, Section, ErrFlag, False, False)
        If ErrFlag Then
            FileClose(TempFileNum)
            Return 0
        End If
        ' Reads the row count that follows the header; each row is then one line of the file.
        Call ReadNumberOfItems(TempFileNum, "Number", NumItems, ErrFlag, False)
        If ErrFlag Then
            FileClose(TempFileNum)
            Return 0
        End If
        Dim N As Integer
        For N = 1 To NumItems
            ScanString = LineInput(TempFileNum)
            SectionPos = 1
            ' Each row is read in order: fluid name, table type, usage flag, a data set, then two
            ' integer parameters; SectionPos is reset per line so parsing starts at its first
            ' field.
            Call GetStringData(ScanString, SectionPos, SepChar, TestFluid, ErrFlag, True)
            TestFluid = AddFluidComma(TestFluid, True)
            Call GetIntegerData(ScanString, SectionPos, SepChar, tableType, ErrFlag)
            Call GetIntegerData(ScanString, SectionPos, SepChar, UseFlag, ErrFlag)
            ' A stored usage of 0 is replaced with UseModifyOnFirstCopy.
            If UseFlag = 0 Then
                UseFlag = UseModifyOnFirstCopy
            End If
            ScaleTables = New RawDataSet
            ' ParseDataSetData advances SectionPos past the data set, so the two integer
            ' parameters that follow are read from the right place.
            Call ScaleTables.ParseDataSetData(ScanString, SectionPos, True)
            ' A failed read of either parameter leaves it at 0, so a short row counts as a zero
            ' table.
            Call GetIntegerData(ScanString, SectionPos, SepChar, arrParams(1), ErrFlag)
            If ErrFlag = 0 Then
                arrParams(1) = arrParams(1)
            Else : arrParams(1) = 0
            End If
            Call GetIntegerData(ScanString, SectionPos, SepChar, arrParams(2), ErrFlag)
            If ErrFlag = 0 Then
                arrParams(2) = arrParams(2)
            Else : arrParams(2) = 0
            End If

            ' Cv tables look at the second parameter and Power tables at the first; any other type
            ' sets neither flag. Example: three rows whose second parameters are 0, 3 and 0 give
            ' ZeroFlag and OneFlag both True for Cv.
            If type = scaletableEnum.scaletableCv Then
                If arrParams(2) = 0 Then 'is zero indicated 0 indicated table?
                    ZeroFlag = True
                Else : OneFlag = True
                End If

            ElseIf type = scaletableEnum.scaletablePower Then
                If arrParams(1) = 0 Then
                    ZeroFlag = True
                Else
                    OneFlag = True
                End If
            End If
            ScaleTables = Nothing
        Next
        FileClose(TempFileNum)

        ' Both branches that test OneFlag return 1, so the result is 1 whenever any row had a
        ' nonzero parameter and 0 otherwise, including when there are no rows.
        If OneFlag And Not ZeroFlag Then
            Return 1
        ElseIf OneFlag Then
            Return 1
        Else : Return 0
        End If

    End Function

    ''' <summary>
    ''' Default indexed property over the committed section statuses; indexes outside 1 to 24 read
    ''' as 0 and writes to them are ignored.
    ''' </summary>
    Default Friend Property DBField(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= dbFieldTypes.dbFieldLastField Then
                DBField = mvarFields(Index)
            Else
                DBField = 0
            End If
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next

            If Index > 0 And Index <= dbFieldTypes.dbFieldLastField Then
                mvarFields(Index) = Value
            End If
        End Set
    End Property

    Friend ReadOnly Property Description() As String
        Get
            Description = mvarDescription
        End Get
    End Property

    Friend ReadOnly Property DBCategory() As Integer
        Get
            DBCategory = mvarDBCategory
        End Get
    End Property

    Friend ReadOnly Property DBSourceType() As Integer
        Get
            DBSourceType = mvarDBSourceType
        End Get
    End Property

    Friend ReadOnly Property FileName() As String
        Get
            FileName = mvarFileName
        End Get
    End Property

    Friend ReadOnly Property DBParentDesc() As String
        Get
            DBParentDesc = mvarDBParentDesc
        End Get
    End Property

    Friend ReadOnly Property DBParentFileName() As String
        Get
            DBParentFileName = mvarDBParentFile
        End Get
    End Property

    Friend Sub ResetParentConnectionOnConvert(ByVal NewParentFileName As String, ByVal NewParentDesc As String)
        mvarDBParentFile = NewParentFileName
        mvarDBParentDesc = NewParentDesc
    End Sub

    ''' <summary>
    ''' Returns 24, which counts the _DEAD members and every other declared section.
    ''' </summary>
    Friend ReadOnly Property NumberOfFields() As Integer
        Get
            NumberOfFields = dbFieldTypes.dbFieldLastField
        End Get
    End Property

    ''' <summary>
    ''' Counts the same statuses that BuildDBString writes, so the result equals the leading count
    ''' in the string it builds.
    ''' </summary>
    Friend ReadOnly Property NumberOfFieldsConnectedOrInactive() As Integer
        Get
            If EXE_Mode Then On Error Resume Next

            Dim Count As Integer = 0
            Dim N As Integer

            For N = 1 To dbFieldTypes.dbFieldLastField
                Select Case mvarFields(N)
                    Case DatabaseObject.dbFieldStatusEnum.dbFieldConnected, DatabaseObject.dbFieldStatusEnum.dbFieldInactive
                        Count += 1
                End Select
            Next

            Return Count

        End Get
    End Property

    Friend ReadOnly Property NumUserCostMultipliers() As Integer
        Get
            NumUserCostMultipliers = NumUserCostMult
        End Get
    End Property

    ''' <summary>
    ''' Indexes outside 1 to 10 read as 1.0, the neutral multiplier, and writes to them are ignored.
    ''' </summary>
    Friend Property UserCostMultiplier(ByVal MultIndex As globalmultEnum) As Single
        Get
            If MultIndex > 0 And MultIndex <= NumUserCostMult Then
                UserCostMultiplier = mvarUserCostMult(MultIndex)
            Else
                UserCostMultiplier = 1.0!
            End If
        End Get
        Set(ByVal Value As Single)
            If MultIndex > 0 And MultIndex <= NumUserCostMult Then
                mvarUserCostMult(MultIndex) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Walks ScenarioString and ParentString in step, advancing IPos and ParentPos, and appends
    ''' each compared field to the result through CompareDataString and CompareVariableDataString.
    ''' The order of fields mirrors BuildDBString: a count with its field/status pairs, six text
    ''' fields, then for cost categories the multiplier count and values and the trailing count.
    ''' Reading out of this order misaligns every later field.
    ''' </summary>
    Friend Function BuildScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, Optional ByRef ScenarioName As String = "") As String
        If EXE_Mode Then On Error Resume Next

        BuildScenarioData = ""

        Dim SaveDesc As String
        Dim ParentDesc As String
        Dim SaveInt, ParentInt As Integer
        Dim SaveUnknown, ParentUnknown As datasourceEnum
        Dim SaveScenStat, ParentScenStat As Integer
        Dim FieldCount As Integer


        FieldCount = 1
        ' Runs once: field 1 is the leading count of field/status pairs.
        Do While FieldCount <= 1

            Call GetStringData(ScenarioString, IPos, SepType, SaveDesc, SaveScenStat, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentDesc, ParentScenStat, True)
            Call CompareDataString(ActionType, BuildScenarioData, SaveDesc, ParentDesc, SaveUnknown, ParentUnknown, SaveScenStat, ParentScenStat, 0)
            FieldCount = FieldCount + 1
        Loop

        ' When reading the scenario's value gave a nonzero status, the parent's value is used as
        ' the count; the parent's count is always taken from the parent.
        If SaveScenStat Then
            SaveInt = CommonNumbers.CInteger(ParentDesc, False)
        Else : SaveInt = CommonNumbers.CInteger(SaveDesc, False)
        End If
        ParentInt = CommonNumbers.CInteger(ParentDesc, False)

        Dim Num As Integer = 2

        ' Num takes the values 2, 10 and 12 in the three variable-block calls, the positions the
        ' loops skip in their field numbering (1, 3 to 8, 9, 11); the fourth argument is 2 here
        ' for the pairs and 1 later for single values.
        Call CompareVariableDataString(ActionType, 30, Num, 2, BuildScenarioData, SaveInt, IPos, ScenarioString, ParentInt, ParentPos, ParentString, SepType, ParentUnknown, ScenarioName, 0, False, -999)

        FieldCount = 3
        ' Fields 3 to 8 are description, category, source type, parent description, file name and
        ' parent file name, in BuildDBString order.
        Do While FieldCount <= 8

            Call GetStringData(ScenarioString, IPos, SepType, SaveDesc, SaveScenStat, True)
            Call GetStringData(ParentString, ParentPos, SepType, ParentDesc, ParentScenStat, True)
            Call CompareDataString(ActionType, BuildScenarioData, SaveDesc, ParentDesc, SaveUnknown, ParentUnknown, SaveScenStat, ParentScenStat, 0)
            FieldCount = FieldCount + 1
        Loop

        ' Only cost categories carry the multiplier blocks, matching the test in ParseDBInfo and
        ' BuildDBString; for other categories the walk ends here.
        If mvarDBCategory = dbcategoryEnum.dbcategoryCost Or mvarDBCategory = dbcategoryEnum.dbcategoryMeansCostData Or mvarDBCategory = dbcategoryEnum.dbcategoryKBaseCostData Then
            FieldCount = 9
            Do While FieldCount <= 9

                Call GetStringData(ScenarioString, IPos, SepType, SaveDesc, SaveScenStat, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentDesc, ParentScenStat, True)
                Call CompareDataString(ActionType, BuildScenarioData, SaveDesc, ParentDesc, SaveUnknown, ParentUnknown, SaveScenStat, ParentScenStat, 0)
                FieldCount = FieldCount + 1
            Loop


            If SaveScenStat Then
                SaveInt = CommonNumbers.CInteger(ParentDesc, False)
            Else : SaveInt = CommonNumbers.CInteger(SaveDesc, False)
            End If
            ParentInt = CommonNumbers.CInteger(ParentDesc, False)

            ' NumUserCostMult is 10, which is also the position of the multiplier values in this
            ' field numbering.
            Num = NumUserCostMult

            Call CompareVariableDataString(ActionType, 30, Num, 1, BuildScenarioData, SaveInt, IPos, ScenarioString, ParentInt, ParentPos, ParentString, SepType, ParentUnknown, ScenarioName, 0, False, -999)
            FieldCount = 11

            Do While FieldCount <= 11

                Call GetStringData(ScenarioString, IPos, SepType, SaveDesc, SaveScenStat, True)
                Call GetStringData(ParentString, ParentPos, SepType, ParentDesc, ParentScenStat, True)
                Call CompareDataString(ActionType, BuildScenarioData, SaveDesc, ParentDesc, SaveUnknown, ParentUnknown, SaveScenStat, ParentScenStat, 0)
                FieldCount = FieldCount + 1
            Loop


            If SaveScenStat Then
                SaveInt = CommonNumbers.CInteger(ParentDesc, False)
            Else : SaveInt = CommonNumbers.CInteger(SaveDesc, False)
            End If
            ParentInt = CommonNumbers.CInteger(ParentDesc, False)

            ' Position 12 holds the trailing count, which BuildDBString writes as 0.
            Num = 12
            Call CompareVariableDataString(ActionType, 30, Num, 1, BuildScenarioData, SaveInt, IPos, ScenarioString, ParentInt, ParentPos, ParentString, SepType, ParentUnknown, ScenarioName, 0, False, -999)
        End If

    End Function

    ''' <summary>
    ''' Maps a category to its bracketed group header; MeansCostData and KBaseCostData have empty
    ''' cases, so they, like unknown values, return Nothing.
    ''' </summary>
    Friend Function GetCategoryHeader(ByRef FileCategory As dbcategoryEnum) As String
        Select Case FileCategory
            Case dbcategoryEnum.dbcategoryEngineering
                GetCategoryHeader = "[ENGINEERING DATABASES]"
            Case dbcategoryEnum.dbcategoryCost
                GetCategoryHeader = "[COST DATABASES]"
            Case dbcategoryEnum.dbcategoryMeansCostData
            Case dbcategoryEnum.dbcategoryKBaseCostData
            Case dbcategoryEnum.dbcategoryEnergyCost
                GetCategoryHeader = "[ENERGY COST DATABASES]"
        End Select
    End Function

    ''' <summary>
    ''' Returns the heading text used to find each section in a database file; FindHeading and
    ''' SetInternalFields match against it.
    ''' </summary>
    Friend Function GetDBSectionHeader(ByRef Section As Integer, Optional ByRef StripLastCharacter As Boolean = False) As String
        'StripLastCharacter - used when checking teh actual databases to return text without [ ]

        If EXE_Mode Then On Error Resume Next

        Select Case Section
            Case dbFieldTypes.dbFieldFluids
                GetDBSectionHeader = "[Fluid List]"
            Case dbFieldTypes.dbFieldComponent
                ' This text has no brackets; component sections are located by each junction
                ' type's custom header instead, in SetInternalFields, FillDBSections and
                ' FindAnyComponentField.
                GetDBSectionHeader = "Components"
            Case dbFieldTypes.dbFieldMaterial
                GetDBSectionHeader = "[Pipe Material List]"
            Case dbFieldTypes.dbFieldOutputControl
                GetDBSectionHeader = "[OUTPUT PREFERENCES]"
            Case dbFieldTypes.dbFieldWorkspacePref
                GetDBSectionHeader = "[WORKSPACE PREFERENCES]"
            Case dbFieldTypes.dbFieldToolboxPref
                GetDBSectionHeader = "[TOOLBOX PREFERENCES]"
            Case dbFieldTypes.dbFieldPrintPageConfig
                GetDBSectionHeader = "[PrintPageConfig]"
            Case dbFieldTypes.dbFieldParameterPref
                GetDBSectionHeader = "[PARAMETER PREFERENCES]"
            Case dbFieldTypes.dbFieldUnitPref
                GetDBSectionHeader = "[UNIT PREFERENCES]"
            Case dbFieldTypes.dbFieldModelDataPref
                GetDBSectionHeader = "[MODEL DATA PREFERENCES]"
            Case dbFieldTypes.dbFieldVisualPref
                GetDBSectionHeader = "[VISUAL PREFERENCES]"
            Case dbFieldTypes.dbFieldComponentCost
                GetDBSectionHeader = "[COMPONENT COST DATA]"
            Case dbFieldTypes.dbFieldPipeMaterialCost
                GetDBSectionHeader = "[PIPE COST DATA]"
            Case dbFieldTypes.dbFieldAddLossCost
                GetDBSectionHeader = "[ADDITIONAL LOSS COST DATA]"
            Case dbFieldTypes.dbFieldScaleTables
                GetDBSectionHeader = "[COST SCALE TABLES]"
            Case dbFieldTypes.dbFieldEnergyCosts
                GetDBSectionHeader = "[ENERGY COST DATA]"
            Case dbFieldTypes.dbFieldInsulation
                GetDBSectionHeader = "[INSULATION DATA]"
            Case dbFieldTypes.dbFieldGraphDefaults
                GetDBSectionHeader = "[GRAPH PREFERENCES]"
            Case dbFieldTypes.dbFieldCustomFittingLoss
                GetDBSectionHeader = "[ADDITIONAL LOSSES]"
            Case dbFieldTypes.dbFieldFittingFavorites
                GetDBSectionHeader = "[FITTING FAVORITES]"
            Case dbFieldTypes.dbFieldGraphParameterPref
                GetDBSectionHeader = "[GRAPH PARAMETER PREFERENCES]"
            ' Sections 17 to 19 have no case and fall here.
            Case Else
                GetDBSectionHeader = "UNDEFINED"
        End Select

        ' Removes the final character, so "[Fluid List]" becomes "[Fluid List".
        If StripLastCharacter Then
            GetDBSectionHeader = GetDBSectionHeader.Substring(0, GetDBSectionHeader.Length - 1)
        End If
    End Function


    ''' <summary>
    ''' Fills a list box with section names, each tagged with its section number. Flag -2 lists
    ''' sections whose status is not Unavailable, leaving out scale tables; Flag -1 lists sections
    ''' whose header is found in the file; 0, 1 and 2 list fixed ranges of section numbers.
    ''' </summary>
    Friend Sub FillDBSections_List(ByRef LocalList As RENVEVIAListBox, ByVal Flag As Integer, Optional ByVal FileName As String = "", Optional ByRef ShowComponentTypes As Boolean = False)
        'Flag -3 loads all database, -2 and -1 load existing sections
        '-2 - from current window, -1 - from File, 0 - not connected only, 1 - connected or not connected, 2 - connected or 3 - connected or not connected
        'LocalList contains the listbox reference 
        'use FileName to access a name other than the object FileName (used to see what is in an optional file)
        'ShowComponentTypes flag will show each component type header in the sections list if True

        If EXE_Mode Then On Error Resume Next

        Dim NewDBName As String
        Dim FileNum As Integer

        ' With Flag -1 the file is opened here; an empty name switches Flag to 0, so no file is
        ' opened and none is closed at the end.
        If Flag = -1 Then
            If FileName = "" Then
                NewDBName = mvarFileName
            Else : NewDBName = FileName
            End If
            If Not CommonStrings.EmptyString(NewDBName) Then
                FileNum = FreeFile()
                FileOpen(FileNum, NewDBName, OpenMode.Input,,, -1)
            Else
                Flag = 0
            End If
        End If

        Dim Section As String
        Dim TotalNum As Integer
        Dim FluidNum As Integer
        Dim DBSection As Integer

        With LocalList
            .BindStart()
            For DBSection = 1 To dbFieldTypes.dbFieldLastField
                ' Any status of 0 or above passes, so NotConnected sections are listed as well as
                ' Connected and Inactive ones.
                If Flag = -2 Then
                    If mvarFields(DBSection) >= 0 And Not DBSection = dbFieldTypes.dbFieldScaleTables Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If
                ElseIf Flag = -1 Then
                    Section = GetDBSectionHeader(DBSection)
                    TotalNum = 0

                    ' Components pass when any valid junction type's custom header is found. With
                    ' ShowComponentTypes each found type gets its own entry tagged
                    ' JctTypeListStartVal plus its index; otherwise one Components entry is added
                    ' and the loop stops.
                    If DBSection = dbFieldTypes.dbFieldComponent Then
                        For FluidNum = 1 To NumJctTypes
                            If IsJctTypeValidForApp(FluidNum) Then

                                Dim CusHead As String = AllJctTypeObj.GetCustomHeader(FluidNum)
                                FindHeading(FileNum, CusHead, TotalNum, False, False)
                                If TotalNum = 0 Then
                                    If ShowComponentTypes Then
                                        .RENVEVIAListAdd(GetDBListNames(DBSection) & " - " & AllJctTypeObj.GetCustomHeader(FluidNum), JctTypeListStartVal + FluidNum)
                                    Else
                                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next FluidNum
                    Else
                        ' A zero status from FindHeading is treated as found, so only sections
                        ' present in the file are listed.
                        FindHeading(FileNum, Section, TotalNum, False, False)
                        If TotalNum = 0 Then
                            .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    End If


                Else
                    ' The bound is NumUserCostMult (10) compared with section numbers: Flag 0
                    ' lists sections 1 to 10, Flag 1 skips 1 to 9 and lists only 10, Flag 2 lists
                    ' 11 to 24, and any other Flag value adds nothing.
                    If (Flag = 0 Or Flag = 1) And DBSection <= NumUserCostMult Then
                        If Flag = 1 And DBSection <= dbFieldTypes.dbFieldModelDataPref Then
                        Else : .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    ElseIf Flag = 2 And DBSection >= dbFieldTypes.dbFieldComponentCost Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If
                End If
            Next
            .BindEnd()
        End With

        ' Closes the file opened at the start; this runs only when Flag is still -1.
        If Flag = -1 Then FileClose(FileNum)

    End Sub
    ''' <summary>
    ''' Same filling rules as the list box version, for a checked list box whose items
    ''' SelectDBSections can later tick by section number.
    ''' </summary>
    Friend Sub FillDBSections_List(ByRef LocalList As RENVEVIACheckedListBox, ByVal Flag As Integer, Optional ByVal FileName As String = "", Optional ByRef ShowComponentTypes As Boolean = False)
        'Flag -3 loads all database, -2 and -1 load existing sections
        '-2 - from current window, -1 - from File, 0 - not connected only, 1 - connected or not connected, 2 - connected or 3 - connected or not connected
        'LocalList contains the listbox reference 
        'use FileName to access a name other than the object FileName (used to see what is in an optional file)
        'ShowComponentTypes flag will show each component type header in the sections list if True

        If EXE_Mode Then On Error Resume Next

        Dim NewDBName As String
        Dim FileNum As Integer

        If Flag = -1 Then
            If FileName = "" Then
                NewDBName = mvarFileName
            Else : NewDBName = FileName
            End If
            If Not CommonStrings.EmptyString(NewDBName) Then
                FileNum = FreeFile()
                FileOpen(FileNum, NewDBName, OpenMode.Input,,, -1)
            Else
                Flag = 0
            End If
        End If

        Dim Section As String
        Dim TotalNum As Integer
        Dim FluidNum As Integer
        Dim DBSection As Integer

        With LocalList
            .BindStart()
            For DBSection = 1 To dbFieldTypes.dbFieldLastField
                If Flag = -2 Then
                    If mvarFields(DBSection) >= 0 And Not DBSection = dbFieldTypes.dbFieldScaleTables Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If

                ElseIf Flag = -1 Then
                    Section = GetDBSectionHeader(DBSection)
                    TotalNum = 0

                    If DBSection = dbFieldTypes.dbFieldComponent Then
                        For FluidNum = 1 To NumJctTypes
                            If IsJctTypeValidForApp(FluidNum) Then

                                Dim CusHead As String = AllJctTypeObj.GetCustomHeader(FluidNum)
                                FindHeading(FileNum, CusHead, TotalNum, False, False)
                                If TotalNum = 0 Then
                                    If ShowComponentTypes Then
                                        .RENVEVIAListAdd(GetDBListNames(DBSection) & " - " & AllJctTypeObj.GetCustomHeader(FluidNum), JctTypeListStartVal + FluidNum)
                                    Else
                                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                                        Exit For
                                    End If
                                End If
                            End If
                        Next FluidNum
                    Else
                        FindHeading(FileNum, Section, TotalNum, False, False)
                        If TotalNum = 0 Then
                            .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    End If


                Else
                    If (Flag = 0 Or Flag = 1) And DBSection <= NumUserCostMult Then
                        If Flag = 1 And DBSection <= dbFieldTypes.dbFieldModelDataPref Then
                        Else : .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    ElseIf Flag = 2 And DBSection >= dbFieldTypes.dbFieldComponentCost Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If
                End If
            Next
            .BindEnd()
        End With

        If Flag = -1 Then FileClose(FileNum)

    End Sub
    ''' <summary>
    ''' Same rules as the list versions, except that a single Components entry is tagged 1 and Flag
    ''' 1 lists sections 9 and 10.
    ''' </summary>
    Friend Sub FillDBSections_Combo(ByRef LocalCombo As RENVEVIAComboBox, ByVal Flag As Integer, Optional ByVal FileName As String = "", Optional ByRef ShowComponentTypes As Boolean = False)
        'Flag -3 loads all database, -2 and -1 load existing sections
        '-2 - from current window, -1 - from File, 0 - not connected only, 1 - connected or not connected, 2 - connected or 3 - connected or not connected
        'LocalList contains the listbox reference 
        'use FileName to access a name other than the object FileName (used to see what is in an optional file)
        'ShowComponentTypes flag will show each component type header in the sections list if True

        If EXE_Mode Then On Error Resume Next

        Dim NewDBName As String
        Dim FileNum As Integer

        If Flag = -1 Then
            If FileName = "" Then
                NewDBName = mvarFileName
            Else : NewDBName = FileName
            End If
            If Not CommonStrings.EmptyString(NewDBName) Then
                FileNum = FreeFile()
                FileOpen(FileNum, NewDBName, OpenMode.Input,,, -1)
            Else
                Flag = 0
            End If
        End If

        Dim Section As String
        Dim TotalNum As Integer
        Dim FluidNum As Integer
        Dim DBSection As Integer

        With LocalCombo
            .BindStart()
            For DBSection = 1 To dbFieldTypes.dbFieldLastField

                If Flag = -2 Then
                    If mvarFields(DBSection) >= 0 And Not DBSection = dbFieldTypes.dbFieldScaleTables Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If

                ElseIf Flag = -1 Then
                    Section = GetDBSectionHeader(DBSection)
                    TotalNum = 0

                    If DBSection = dbFieldTypes.dbFieldComponent Then
                        For FluidNum = 1 To NumJctTypes
                            If IsJctTypeValidForApp(FluidNum) Then
                                Dim CusHead As String = AllJctTypeObj.GetCustomHeader(FluidNum)
                                FindHeading(FileNum, CusHead, TotalNum, False, False)
                                If TotalNum = 0 Then
                                    If ShowComponentTypes Then
                                        .RENVEVIAListAdd(GetDBListNames(DBSection) & " - " & AllJctTypeObj.GetCustomHeader(FluidNum), JctTypeListStartVal + FluidNum)
                                    Else
                                        .RENVEVIAListAdd(GetDBListNames(DBSection), 1) '1 here makes this component filled and allows subsequent filling
                                        Exit For
                                    End If
                                End If
                            End If
                        Next FluidNum
                    Else
                        FindHeading(FileNum, Section, TotalNum, False, False)
                        If TotalNum = 0 Then
                            .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    End If


                Else
                    If (Flag = 0 Or Flag = 1) And DBSection <= NumUserCostMult Then
                        ' Skipping sections up to dbFieldUnitPref (8) leaves sections 9 and 10 for
                        ' Flag 1.
                        If Flag = 1 And DBSection <= dbFieldTypes.dbFieldUnitPref Then
                        Else : .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                        End If
                    ElseIf Flag = 2 And DBSection >= dbFieldTypes.dbFieldComponentCost Then
                        .RENVEVIAListAdd(GetDBListNames(DBSection), DBSection)
                    End If
                End If

            Next
            .BindEnd()
        End With

        If Flag = -1 Then FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' Maps a cost section to the engineering section it prices: component, pipe material or
    ''' fitting losses; any other section gives 0.
    ''' </summary>
    Friend Function GetEngFieldFromCost(ByRef CostField As Integer) As Integer
        Select Case CostField
            Case dbFieldTypes.dbFieldComponentCost
                GetEngFieldFromCost = dbFieldTypes.dbFieldComponent
            Case dbFieldTypes.dbFieldPipeMaterialCost
                GetEngFieldFromCost = dbFieldTypes.dbFieldMaterial
            Case dbFieldTypes.dbFieldAddLossCost
                GetEngFieldFromCost = dbFieldTypes.dbFieldCustomFittingLoss
            Case Else
                GetEngFieldFromCost = 0
        End Select
    End Function

    ''' <summary>
    ''' Reads the editing copy; numbers outside 1 to 24 leave the result at its default 0, the
    ''' NotConnected value.
    ''' </summary>
    Friend Function GetTempField(ByRef FieldNum As Integer) As dbFieldStatusEnum
        If FieldNum >= 1 And FieldNum <= dbFieldTypes.dbFieldLastField Then
            GetTempField = mvarTempFields(FieldNum)
        End If
    End Function


    ''' <summary>
    ''' Only the Connected status returns True; Inactive and NotConnected both return False.
    ''' </summary>
    Friend Function IsDBFieldConnected(ByRef FieldNum As Integer) As Boolean

        If EXE_Mode Then On Error Resume Next

        If mvarFields(FieldNum) = dbFieldStatusEnum.dbFieldConnected Then
            IsDBFieldConnected = True
        Else
            IsDBFieldConnected = False
        End If

    End Function

    ''' <summary>
    ''' Loads state from a database string. A string with no comma uses the fixed-width form;
    ''' otherwise fields are read in the order BuildDBString writes them. FileName decides the file:
    ''' empty takes the name from the string, "*" keeps the current one, and any other value is
    ''' stored and, unless ReadingModelFile, scanned for section headers.
    ''' </summary>
    Friend Sub ParseDBInfo(ByRef DBInfoString As String, Optional ByRef FileName As String = "", Optional ByVal ReadingModelFile As Boolean = False)

        If EXE_Mode Then On Error Resume Next

        Dim Section As String
        Dim NewFileName As String
        Dim ModelFileVersionNum As Integer
        Dim N As Integer
        Dim SectionPos As Integer = 0
        Dim SepChar As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim TotalVar As Integer
        Dim FileField As Integer
        Dim ErrFlag As Integer
        Dim TotalFlag As Integer
        Dim UserCostMult As Single
        Dim FileCostMult As Integer = 0

        'Default values in case there is no connection to this object (no parsed string for object)
        SectionPos = 1

        ' Every section starts Unavailable, so sections not named in the string stay -1 unless
        ' SetInternalFields later finds their headers.
        For N = 1 To dbFieldTypes.dbFieldLastField
            mvarFields(N) = -1
        Next N

        ' With no comma the first 15 characters are taken, the description starts at index 16, and
        ' the category, source, parent and file name get fixed defaults.
        If DBInfoString.IndexOf(",") = -1 Then
            'old version of model file
            Section = DBInfoString.Substring(0, NUM_FIELDS30)
            mvarDescription = DBInfoString.Substring(16)
            mvarDBCategory = 1
            mvarDBSourceType = dbsourcetypeEnum.dbsourcetypeKBase

            mvarDBParentDesc = "None"
            mvarDBParentFile = "None"
            NewFileName = "None"
        Else
            'new version of model file


            Call GetIntegerData(DBInfoString, SectionPos, SepChar, TotalVar, ErrFlag)
            ' A negative count flags the database as deleted and is treated as zero pairs, so the
            ' description is the next field read.
            If TotalVar < 0 Then
                DBDeletedFlag = True
                TotalVar = 0
            End If

            For N = 1 To TotalVar
                Call GetIntegerData(DBInfoString, SectionPos, SepChar, FileField, ErrFlag)
                Call GetIntegerData(DBInfoString, SectionPos, SepChar, TotalFlag, ErrFlag)
                ' Pairs with a section number outside 1 to 24 are still consumed, which keeps the
                ' position aligned, but are not stored.
                If FileField > 0 And FileField <= dbFieldTypes.dbFieldLastField Then
                    mvarFields(FileField) = TotalFlag
                End If
            Next N

            Call GetStringData(DBInfoString, SectionPos, SepChar, mvarDescription, ErrFlag, True)

            Call GetIntegerData(DBInfoString, SectionPos, SepChar, mvarDBCategory, ErrFlag)
            Call GetIntegerData(DBInfoString, SectionPos, SepChar, mvarDBSourceType, ErrFlag)

            Call GetStringData(DBInfoString, SectionPos, SepChar, mvarDBParentDesc, ErrFlag, True)
            NewFileName = "None"
            Call GetStringData(DBInfoString, SectionPos, SepChar, NewFileName, ErrFlag, True)

            ' The stored parent file name is used only when looking up the parent description
            ' gives FILENAME_NONE; an empty parent description gives FILENAME_NONE directly.
            Dim LegacyParentFilename As String = "None"
            Call GetStringData(DBInfoString, SectionPos, SepChar, LegacyParentFilename, ErrFlag, True)

            If Not CommonStrings.EmptyString(mvarDBParentDesc) Then
                mvarDBParentFile = GetDBFileName(mvarDBParentDesc)
                If mvarDBParentFile = FILENAME_NONE Then mvarDBParentFile = LegacyParentFilename
            Else : mvarDBParentFile = FILENAME_NONE
            End If

            ' Cost categories carry a multiplier count and values, then a second count of
            ' integers. Example: a count of 12 stores the first 10 values and reads and drops the
            ' last two; a count of 0 leaves the multipliers untouched.
            If mvarDBCategory = dbcategoryEnum.dbcategoryCost Or mvarDBCategory = dbcategoryEnum.dbcategoryMeansCostData Or mvarDBCategory = dbcategoryEnum.dbcategoryKBaseCostData Then
                Call GetIntegerData(DBInfoString, SectionPos, SepChar, ModelFileVersionNum, ErrFlag)
                If ModelFileVersionNum > 0 Then
                    ReDim mvarUserCostMult(NumUserCostMult)
                    For N = 1 To ModelFileVersionNum
                        If N <= NumUserCostMult Then
                            Call GetSingleData(DBInfoString, SectionPos, SepChar, mvarUserCostMult(N), ErrFlag)
                        Else
                            Call GetSingleData(DBInfoString, SectionPos, SepChar, UserCostMult, ErrFlag)
                        End If
                    Next
                End If
                ' Values in this block are read only to move past them.
                Call GetIntegerData(DBInfoString, SectionPos, SepChar, FileCostMult, ErrFlag)
                If FileCostMult > 0 Then
                    For N = 1 To FileCostMult
                        Call GetIntegerData(DBInfoString, SectionPos, SepChar, UserCostMult, ErrFlag)
                    Next
                End If
            End If
        End If

        ' A connected material section from a KBase source whose description is in this list is
        ' marked as coming from the pipe-material library by changing its source type.
        If (mvarFields(dbFieldTypes.dbFieldMaterial) = dbFieldStatusEnum.dbFieldConnected) And mvarDBSourceType = dbsourcetypeEnum.dbsourcetypeKBase Then
            Select Case mvarDescription
                'these materials are moved to the pipe materials library
                Case "Copper Pipe - ASTM", "Copper Tubing - ASTM", "Ductile Iron - ANSI", "Fiberglass - Green Thread", "HDPE - AFT Customary", "HDPE - DISP", "HDPE - ISP", "PVC - ASTM", "PVDF - AFT Customary", "Rectangular Duct - AFT Customary", "Stainless Steel - ANSI", "Stainless Tubing - AFT Customary", "Steel - AFT Customary", "Steel - ANSI", "Steel - DIN 2391-1", "Steel - DIN 2458", "Steel - EN 10216-1 (s1)", "Steel - EN 10216-2 (s1)", "Steel - EN 10217-1 (s1)", "Steel - EN 10217-2 (s1)", "Steel - EN 10217-4 (s1)", "Steel - EN 10217-5 (s1)", "Steel - EN 10217-6 (s1)"
                    Me.mvarDBSourceType = dbsourcetypeEnum.dbsourcetypeAFTPipeMat
            End Select
        End If

        ' BuildDBString writes only the file-name part, so a name taken from the string here has
        ' no folder.
        If EmptyString(FileName) Then
            mvarFileName = NewFileName

        ElseIf FileName = "*" Then
            '//used when reading in connected files ahead of model file to link
        Else
            mvarFileName = FileName
            ' Scanning raises Unavailable sections the file contains to NotConnected and sets
            ' DBReadOnly; model-file reads skip it.
            If Not ReadingModelFile Then Call SetInternalFields()
        End If

    End Sub

    ''' <summary>
    ''' Writes the layout ParseDBInfo reads. Example: with sections 1 and 3 Connected and 11
    ''' Inactive the string starts "3,1,1,3,1,11,2", followed by description, category, source type,
    ''' parent description, file name and parent file name; cost categories then add ",10", the ten
    ''' multipliers and ",0".
    ''' </summary>
    Friend Function BuildDBString() As String
        If EXE_Mode Then On Error Resume Next

        Dim N As Integer
        Dim TotalVar As Integer = 0

        BuildDBString = ""
        For N = 1 To dbFieldTypes.dbFieldLastField
            Select Case mvarFields(N)
                Case dbFieldStatusEnum.dbFieldConnected, dbFieldStatusEnum.dbFieldInactive

                    TotalVar = TotalVar + 1
                    ' Only Connected and Inactive sections are written; NotConnected and
                    ' Unavailable both come back as Unavailable when the string is parsed.
                    BuildDBString = BuildDBString & "," & ToSTR(N) & "," & ToSTR(mvarFields(N))
            End Select
        Next N

        ' The count is known only after the loop, so it is prefixed afterwards.
        BuildDBString = ToSTR(TotalVar) & BuildDBString

        BuildDBString = BuildDBString & "," & mvarDescription.Trim
        BuildDBString = BuildDBString & "," & CStr(mvarDBCategory)
        BuildDBString = BuildDBString & "," & CStr(mvarDBSourceType)
        BuildDBString = BuildDBString & "," & mvarDBParentDesc.Trim

        ' Folders are dropped from both file names.
        BuildDBString = BuildDBString & "," & CommonFiles.GetFileNameOnly(mvarFileName)
        BuildDBString = BuildDBString & "," & CommonFiles.GetFileNameOnly(mvarDBParentFile)

        If mvarDBCategory = dbcategoryEnum.dbcategoryCost Or mvarDBCategory = dbcategoryEnum.dbcategoryMeansCostData Or mvarDBCategory = dbcategoryEnum.dbcategoryKBaseCostData Then
            BuildDBString = BuildDBString & "," & ToSTR(NumUserCostMult)
            For N = 1 To NumUserCostMult
                BuildDBString = BuildDBString & "," & ToSTR(mvarUserCostMult(N))
            Next
            ' The trailing 0 is the second count that ParseDBInfo reads and skips.
            BuildDBString = BuildDBString & "," & ToSTR(0)
        End If

    End Function

    ''' <summary>
    ''' Sets a section in the editing copy and returns 0 or -1. With any setting other than
    ''' Connected it returns 0. Connecting the listed sections also returns 0; connecting fluids,
    ''' components, materials, model data, visual, fitting favorites or sections 17 to 19 returns
    ''' -1.
    ''' </summary>
    Friend Function SetTempField(ByRef FieldNum As Integer, ByRef Setting As dbFieldStatusEnum) As Integer

        If EXE_Mode Then On Error Resume Next

        ' Sections whose editing status is Unavailable keep it, so a missing section cannot be
        ' switched on through this method.
        If mvarTempFields(FieldNum) > dbFieldStatusEnum.dbFieldUnavailable Then
            mvarTempFields(FieldNum) = Setting
        End If

        If Setting = dbFieldStatusEnum.dbFieldConnected Then
            Select Case FieldNum
                Case dbFieldTypes.dbFieldOutputControl, dbFieldTypes.dbFieldWorkspacePref, dbFieldTypes.dbFieldToolboxPref
                    SetTempField = 0
                Case dbFieldTypes.dbFieldPrintPageConfig, dbFieldTypes.dbFieldParameterPref, dbFieldTypes.dbFieldUnitPref
                    SetTempField = 0
                Case dbFieldTypes.dbFieldComponentCost, dbFieldTypes.dbFieldPipeMaterialCost, dbFieldTypes.dbFieldAddLossCost, dbFieldTypes.dbFieldScaleTables, dbFieldTypes.dbFieldEnergyCosts, dbFieldTypes.dbFieldInsulation
                    SetTempField = 0
                Case dbFieldTypes.dbFieldGraphDefaults, dbFieldTypes.dbFieldGraphParameterPref, dbFieldTypes.dbFieldCustomFittingLoss
                    SetTempField = 0
                Case Else
                    SetTempField = -1
            End Select
        Else
            SetTempField = 0
        End If
    End Function

    ''' <summary>
    ''' Keeps the current file when its database name matches the description; otherwise looks up
    ''' the file by description, stores it and returns it, using "None" when the lookup is empty.
    ''' </summary>
    Friend Function CheckDBFileName() As String
        If EXE_Mode Then On Error Resume Next

        Dim NewFileName As String

        If Not CommonStrings.EmptyString(mvarFileName) Then
            If GetDBName(mvarFileName, False) = mvarDescription Then
                CheckDBFileName = mvarFileName
                Exit Function
            End If
        End If

        NewFileName = GetDBFileName(mvarDescription)
        If String.IsNullOrEmpty(NewFileName) Then NewFileName = "None"
        mvarFileName = NewFileName
        CheckDBFileName = NewFileName
    End Function

    ''' <summary>
    ''' Ticks each item whose tag, read as a section number, has an editing status above 0, which is
    ''' Connected or Inactive; all other items are unticked.
    ''' </summary>
    Friend Sub SelectDBSections(ByRef LocalListBox As RENVEVIACheckedListBox)
        If EXE_Mode Then On Error Resume Next

        Dim FieldNum As Integer
        Dim ItemIndex As Integer

        With LocalListBox
            For ItemIndex = 0 To .RENVEVIAList.Count - 1
                FieldNum = LocalListBox.RENVEVIAList(ItemIndex).Value
                If mvarTempFields(FieldNum) > 0 Then
                    .SetItemChecked(ItemIndex, True)
                Else
                    .SetItemChecked(ItemIndex, False)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Starts an edit by copying every committed status into the editing copy; call it before
    ''' SetTempField or SelectDBSections.
    ''' </summary>
    Friend Sub InitTempFields()
        If EXE_Mode Then On Error Resume Next

        Dim N As Integer
        For N = 1 To dbFieldTypes.dbFieldLastField
            mvarTempFields(N) = mvarFields(N)
        Next N
    End Sub

    ''' <summary>
    ''' Commits every editing status and returns True when at least one section's status changed.
    ''' </summary>
    Friend Function TransferTempFields() As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim N As Integer

        TransferTempFields = False
        For N = 1 To dbFieldTypes.dbFieldLastField
            If mvarFields(N) <> mvarTempFields(N) Then
                TransferTempFields = True
            End If
            mvarFields(N) = mvarTempFields(N)
        Next N
    End Function

    ''' <summary>
    ''' Display name for each section, used for the entries added by FillDBSections; sections 17 to
    ''' 19 have no case and return Nothing.
    ''' </summary>
    Friend Function GetDBListNames(ByRef Section As Integer) As String
        If EXE_Mode Then On Error Resume Next

        Select Case Section
            Case dbFieldTypes.dbFieldFluids
                GetDBListNames = "Fluids"
            Case dbFieldTypes.dbFieldComponent
                GetDBListNames = "Components"
            Case dbFieldTypes.dbFieldMaterial
                GetDBListNames = "Pipe Materials"
            Case dbFieldTypes.dbFieldOutputControl
                GetDBListNames = "Output Control"
            Case dbFieldTypes.dbFieldWorkspacePref
                GetDBListNames = "Workspace Preferences"
            Case dbFieldTypes.dbFieldToolboxPref
                GetDBListNames = "Toolbox Preferences"
            Case dbFieldTypes.dbFieldPrintPageConfig
                GetDBListNames = "Print Page Configuration"
            Case dbFieldTypes.dbFieldParameterPref
                GetDBListNames = "Parameter Preferences"
            Case dbFieldTypes.dbFieldUnitPref
                GetDBListNames = "Unit Preferences"
            Case dbFieldTypes.dbFieldModelDataPref
                GetDBListNames = "Model Data Preferences"
            Case dbFieldTypes.dbFieldVisualPref
                GetDBListNames = "Visual Report Preferences"
            Case dbFieldTypes.dbFieldComponentCost
                GetDBListNames = "Junction/Component Costs"
            Case dbFieldTypes.dbFieldPipeMaterialCost
                GetDBListNames = "Pipe Material Costs"
            Case dbFieldTypes.dbFieldAddLossCost
                GetDBListNames = "Fitting & Losses Costs"
            Case dbFieldTypes.dbFieldScaleTables
                GetDBListNames = "Cost Scale Tables"
            Case dbFieldTypes.dbFieldEnergyCosts
                GetDBListNames = "Energy Costs"
            Case dbFieldTypes.dbFieldInsulation
                GetDBListNames = "Insulation Materials"
            Case dbFieldTypes.dbFieldGraphDefaults
                GetDBListNames = "Graph Preferences"
            Case dbFieldTypes.dbFieldCustomFittingLoss
                GetDBListNames = "Fitting & Losses"
            Case dbFieldTypes.dbFieldFittingFavorites
                GetDBListNames = "Fitting & Losses Favorites"
            Case dbFieldTypes.dbFieldGraphParameterPref
                GetDBListNames = "Graph Parameter Preferences"
        End Select
    End Function

    ''' <summary>
    ''' Scans the database file for bracketed headers and marks each section found; sections already
    ''' Connected or Inactive from ParseDBInfo keep their status. With no file name every section is
    ''' set Unavailable.
    ''' </summary>
    Private Sub SetInternalFields()
        If EXE_Mode Then On Error Resume Next

        Dim FileOpened As Boolean
        Dim FileNum As Integer
        Dim EncryptPos As Integer
        Dim FoundField As Integer
        Dim ScanString As String
        Dim LineCount As Integer
        Dim DBSection As Integer
        Dim JctNum As Integer

        If Not CommonStrings.EmptyString(mvarFileName) Then
            FileNum = FreeFile()
            FileOpen(FileNum, mvarFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)
            FileOpened = True
            LineCount = 0
        Else
            FileOpened = False
        End If

        If FileOpened Then
            Do While Not EOF(FileNum)
                ' MeansCostData files are read through GetEncryptLine; all other categories are
                ' read as plain text lines.
                If mvarDBCategory = dbcategoryEnum.dbcategoryMeansCostData Then
                    ScanString = GetEncryptLine(FileNum, 1, EncryptPos)
                Else
                    ScanString = LineInput(FileNum)
                End If
                LineCount = LineCount + 1
                ' Skipping empty lines guarantees the Substring call below has a first character
                ' to read.
                If String.IsNullOrEmpty(ScanString) Then Continue Do

                ' Only lines that start with "[" are compared, case-insensitively, with the
                ' section headers.
                If ScanString.Substring(0, 1) = "[" Then
                    FoundField = 0
                    For DBSection = 1 To dbFieldTypes.dbFieldLastField
                        ' A component match ends only the junction-type loop, so the search goes
                        ' on through higher section numbers; for other sections the first match
                        ' ends the search.
                        If DBSection = dbFieldTypes.dbFieldComponent Then
                            For JctNum = 1 To NumJctTypes
                                If IsJctTypeValidForApp(JctNum) Then
                                    If CommonStrings.ToUpperAFT(ScanString).IndexOf(CommonStrings.ToUpperAFT(AllJctTypeObj.GetCustomHeader(JctNum))) > -1 Then
                                        FoundField = DBSection
                                        Exit For
                                    End If
                                End If
                            Next JctNum
                        Else
                            If CommonStrings.ToUpperAFT(ScanString).IndexOf(CommonStrings.ToUpperAFT(GetDBSectionHeader(DBSection, False))) > -1 Then
                                FoundField = DBSection
                                Exit For
                            End If
                        End If
                    Next DBSection

                    ' Only Unavailable sections are raised to NotConnected; FoundField 0 means no
                    ' header matched.
                    If FoundField > 0 And FoundField <= dbFieldTypes.dbFieldLastField Then
                        If mvarFields(FoundField) = dbFieldStatusEnum.dbFieldUnavailable Then
                            mvarFields(FoundField) = dbFieldStatusEnum.dbFieldNotConnected
                        End If
                    End If
                End If
            Loop
            ' The read-only flag is refreshed only when a file was opened.
            DBReadOnly = FileIO_Mod.CheckDatbaseReadOnly(mvarFileName)
        Else
            For FoundField = 1 To dbFieldTypes.dbFieldLastField
                mvarFields(FoundField) = dbFieldStatusEnum.dbFieldUnavailable
            Next FoundField
        End If

        If FileOpened Then FileClose(FileNum)
    End Sub

    ''' <summary>
    ''' Rewrites the object's file through a temporary copy, replacing each line that contains
    ''' "[Pump List]" with the compressor/fan heading and copying all other lines unchanged.
    ''' </summary>
    Private Sub ChangePumpToCompressorList()

        Dim TempFileNum As Integer
        Dim FileNum As Integer
        Dim ScanString, TempString As String

        Dim TempFile As String = FileIO_Mod.GetTempFileName(FilePathObj.pathtypeEnum.pathtypeUserData)
        TempFileNum = FreeFile()
        FileOpen(TempFileNum, TempFile, OpenMode.Output)

        FileNum = FreeFile()
        FileOpen(FileNum, mvarFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

        Do While Not EOF(FileNum)
            TempString = LineInput(FileNum)

            ' The whole line is replaced, so any text around the old heading on that line is lost.
            If TempString.IndexOf("[Pump List]") >= 0 Then
                ScanString = "[Compressor/Fan List]"
            Else : ScanString = TempString
            End If
            PrintLine(TempFileNum, ScanString)
        Loop

        FileClose(FileNum)
        FileClose(TempFileNum) 'close temp file

        ' The temp file overwrites the original and is then deleted; both files are closed first.
        FileCopy(TempFile, mvarFileName)
        Kill(TempFile)

    End Sub
    ''' <summary>
    ''' Returns True when any section status is not Unavailable, when the description is the local
    ''' user library, or, with AllowHeaderOnly, when the file holds one line or only a blank second
    ''' line.
    ''' </summary>
    Friend Function IsValidDBFile(Optional ByVal AllowHeaderOnly As Boolean = False) As Boolean
        'any setting except unavailable is valid
        'returns true if this is a valid file with data to read
        If EXE_Mode Then On Error Resume Next

        Dim ScanString As String
        Dim FileNum As Integer

        Dim LN As Integer
        For LN = 1 To dbFieldTypes.dbFieldLastField
            If mvarFields(LN) <> -1 Then Return True
        Next LN

        If UCase(Me.mvarDescription) = "LOCAL USER LIBRARY" Then Return True 'always allow the user input database to be used.

        If AllowHeaderOnly Then
            'only reads first filetype if header only is true
            If Not CommonStrings.EmptyString(Me.mvarFileName) Then

                Err.Clear()
                FileNum = FreeFile()
                FileOpen(FileNum, Me.mvarFileName, OpenMode.Input,,, -1)
                ' The first line is skipped; a file that ends after it counts as header-only and
                ' is accepted.
                ScanString = LineInput(FileNum)  ' skip first line for encrypted file
                If EOF(FileNum) = True Then
                    FileClose(FileNum)
                    Return True
                End If
                ScanString = LineInput(FileNum)  ' get version string

                ' A blank second line that is also the last line is accepted as header-only;
                ' anything else returns False.
                If String.IsNullOrWhiteSpace(ScanString) And EOF(FileNum) = True Then
                    FileClose(FileNum)
                    Return True
                End If
                FileClose(FileNum)
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Looks for any valid junction type's custom header, trying types 1 to MaxJctType in order,
    ''' and stops at the first one FindHeading reports with ErrFlag 0; if none is found ErrFlag is
    ''' set to -1.
    ''' </summary>
    Friend Sub FindAnyComponentField(ByRef FileNum As Integer, ByRef ErrFlag As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim jj As Integer
        For jj = 1 To GlobalDeclarations.JunctionTypeEnum.MaxJctType
            If IsJctTypeValidForApp(jj) Then
                Call FindHeading(FileNum, AllJctTypeObj.GetCustomHeader(jj), ErrFlag, False, False)
                If ErrFlag = 0 Then Exit Sub
            End If
        Next jj
        ErrFlag = -1

    End Sub
End Class
