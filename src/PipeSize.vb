''' <summary>
''' Holds one pipe size of a material: its name and geometry code, two 1-based lists of named data
''' sets (friction and insulation), and a 1-based array of PipeTypeSchedule objects. Each list is
''' kept as parallel arrays with a count and a default name. AddFrictionModels and
''' AddInsulationModels read comma-separated lines, append only sets whose names are not yet stored,
''' choose a default and pass the same line on to every type. BuildData writes the same layout back
''' out, filtered by database index and origin. Modify and remove calls change the size's own arrays
''' first and then repeat the change on every type, and AddNewType seeds a new type from this size's
''' sets, one database at a time.
''' </summary>
Class PipeSize


    Public MSTSourceDBIndex As Integer


    ''' <summary>
    ''' Material name, written as field 2 by BuildData and copied to each new type by AddNewType.
    ''' </summary>
    Private mvarMaterialName As String
    ''' <summary>
    ''' Geometry code, written as field 1 and passed to MSTFrictionDataField for field 9; when it is
    ''' not 0, BuildData adds four empty fields before the friction default.
    ''' </summary>
    Public MaterialGeometry As Integer

    Public Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
        End Set
    End Property

    ''' <summary>
    ''' Size name behind Name; BuildData writes it as field 3, and a filled field 3 is what makes a
    ''' parsed set origin 1.
    ''' </summary>
    Private mvarName As String


    Public Property MaterialName() As String
        Get
            Return mvarMaterialName
        End Get
        Set(ByVal Value As String)
            mvarMaterialName = Value
        End Set
    End Property


    ''' <summary>
    ''' Number of live types; slots 1 to mvarNumTypes of mvarPipeType are used and slot 0 never is.
    ''' </summary>
    Private mvarNumTypes As Integer
    ''' <summary>
    ''' 1-based array of types; the constructor fills slot 1 while the count is still 0, and
    ''' AddNewType replaces that object when it adds the first type.
    ''' </summary>
    Private mvarPipeType() As PipeTypeSchedule

    Public Property PipeType(ByVal Index As Integer) As PipeTypeSchedule
        Get
            ' In EXE_Mode a bad Index is skipped instead of raised, so Get then returns Nothing
            ' and Set changes nothing.
            If EXE_Mode Then On Error Resume Next
            PipeType = mvarPipeType(Index)
        End Get
        Set(ByVal Value As PipeTypeSchedule)
            If EXE_Mode Then On Error Resume Next
            mvarPipeType(Index) = Value
        End Set
    End Property

    Public ReadOnly Property NumTypes() As Integer
        Get
            Return mvarNumTypes
        End Get
    End Property

    ''' <summary>
    ''' Parallel friction arrays: slot i of each belongs to the same set, for i from 1 to
    ''' mvarNumFrictionDataSets, so every insert, shift and resize must touch all six together.
    ''' </summary>
    Private mvarFrictionDescription() As String
    Private mvarFrictionModel() As Integer
    Private mvarFrictionSourceDBIndex() As Integer
    Private mvarFrictionDataStructureOrigin() As Integer
    Private mvarFrictionValue() As Single
    Private mvarFrictionValueUnits() As String
    ''' <summary>
    ''' Name of the default friction set, reached through FrictionDataSetDefault, whose setter also
    ''' clears FrictionDataSetDefaultSetByUser.
    ''' </summary>
    Private mvarFrictionDataSetDefault As String

    Private mvarNumFrictionDataSets As Integer

    ''' <summary>
    ''' Origin of the current friction default, kept as text and turned back into a number with CInt
    ''' when SetFrictionDataSetAsDefault compares origins.
    ''' </summary>
    Friend FrictionDataSetDefaultDataStructureOrigin As String
    ''' <summary>
    ''' BuildData checks this flag: while it is True, a size with no matching sets still produces a
    ''' line.
    ''' </summary>
    Friend FrictionDataSetDefaultSetByUser As Boolean

    ''' <summary>
    ''' Parallel insulation arrays with the same 1-based layout as the friction ones;
    ''' mvarInsulationThicknessFeet below belongs to the group and must be resized with them.
    ''' </summary>
    Private mvarInsulationDescription() As String
    Private mvarInsulationDatabase() As String
    Private mvarInsulationSourceDBIndex() As Integer
    Private mvarInsulationDataStructureOrigin() As Integer
    Private mvarInsulationThickness() As Single
    Private mvarInsulationThicknessUnits() As String
    Private mvarInsulationDataSetDefault As String
    Private mvarNumInsulationDateSets As Integer
    Friend InsulationDataSetDefaultSetByUser As Boolean


    ''' <summary>
    ''' Thickness converted to feet by SetInsulationThickness, 0 when the units are not known; it is
    ''' always derived, never parsed from a line.
    ''' </summary>
    Private mvarInsulationThicknessFeet() As Single
    ''' <summary>
    ''' Written by BuildData as the first insulation field and set to 1 by the constructor;
    ''' AddInsulationModels reads that field only to move past it.
    ''' </summary>
    Private mvarInsulationVersion As Integer

    ''' <summary>
    ''' Marked Default, so indexing an instance directly, as in size(i), returns the database name
    ''' of insulation set i.
    ''' </summary>
    Default Public ReadOnly Property InsulationDatabase(ByVal Index As Integer) As String
        Get
            Return mvarInsulationDatabase(Index)
        End Get
    End Property

    Public ReadOnly Property InsulationDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            Return mvarInsulationDataStructureOrigin(Index)
        End Get
    End Property

    ''' <summary>
    ''' The indexed accessors take 1 to NumInsulationDataSets; slot 0 exists in each array but never
    ''' holds a set.
    ''' </summary>
    Public ReadOnly Property InsulationDescription(ByVal Index As Integer) As String
        Get
            Return mvarInsulationDescription(Index)
        End Get
    End Property

    Public ReadOnly Property InsulationSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarInsulationSourceDBIndex(Index)
        End Get
    End Property

    Public ReadOnly Property InsulationThickness(ByVal Index As Integer) As Single
        Get
            Return mvarInsulationThickness(Index)
        End Get
    End Property

    Public ReadOnly Property InsulationThicknessUnits(ByVal Index As Integer) As String
        Get
            Return mvarInsulationThicknessUnits(Index)
        End Get
    End Property

    Public ReadOnly Property InsulationThicknessFeet(ByVal Index As Integer) As Single
        Get
            Return mvarInsulationThicknessFeet(Index)
        End Get
    End Property


        ''' <summary>
        ''' Scans slots in order for the first insulation set whose description matches. A
        ''' SourceDBIndex below 0 accepts any database, otherwise only sets from that database. With
        ''' WithDatabaseName the database suffix is added before comparing, so a set with
        ''' description Foam and database Lib is compared as "Foam (Lib)". Returns 0 when nothing
        ''' matches, which callers read as not found because sets start at slot 1.
        ''' </summary>
        Private Function InsulationDataSetIndex(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1, Optional ByRef WithDatabaseName As Boolean = False) As Integer

        '''********************************************************************************************
        '''* This function will search the InsulationDataSet input string for a matching dataset name *
        '''* within the InsulationDescription array. If found the index number identifing the match  *
        '''* is returned.                                                                             *
        '''********************************************************************************************

        Dim ReturnStr As Integer
        Dim DBName As String
        Dim Index As Integer

        ReturnStr = 0

        ' Stays empty unless WithDatabaseName is set, so by default the plain description is
        ' compared.
        DBName = ""
        For Index = 1 To mvarNumInsulationDateSets
            If mvarInsulationSourceDBIndex(Index) = SourceDBIndex Or SourceDBIndex < 0 Then
                If WithDatabaseName Then DBName = CStr(InsulationDatabaseNameAppend(Index))
                If mvarInsulationDescription(Index) & DBName = InsulationDataSet Then
                    ReturnStr = Index
                    Exit For
                End If
            End If
        Next Index

        InsulationDataSetIndex = ReturnStr

    End Function

        ''' <summary>
        ''' Builds the " (database)" suffix that InsulationDataSetIndex appends to descriptions; no
        ''' return type is declared, so the caller converts the result with CStr.
        ''' </summary>
        Public Function InsulationDatabaseNameAppend(ByRef Index As Integer)
            Return " (" & mvarInsulationDatabase(Index) & ")"
        End Function

        ''' <summary>
        ''' Finds the field where the insulation section begins by skipping the whole friction
        ''' section: field 9 names the field holding the friction default, the next field holds the
        ''' friction set count, and each set takes four fields. For a friction default in field 10
        ''' with 3 sets the result is 10 + 2 + 3 * 4 = 24, the field where BuildData writes the
        ''' insulation version.
        ''' </summary>
        Private Function InsulationDataSetStartField(ByRef DataLine As String) As Integer

        Dim InsulationDataSetName As String
        Dim SDBIndex As Integer
        Dim NumPipeTypes As Integer
        Dim Position As Integer
        Dim CharPosition As Integer

        Dim ReturnValue As Integer

        Position = 1
        ' Field 9 holds the friction start field as BuildData writes it; SDBIndex ends up holding
        ' that field number, not a database index.
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, 9, CharPosition, 1)
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, SDBIndex, CharPosition)
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, SDBIndex, CharPosition, 1)
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSetName, CharPosition, True)
        ' NumPipeTypes receives the friction set count, which fixes how many four-field sets to
        ' skip.
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, NumPipeTypes, CharPosition)

        ReturnValue = SDBIndex
        ReturnValue = ReturnValue + 2 + NumPipeTypes * 4

        InsulationDataSetStartField = ReturnValue

    End Function

        ''' <summary>
        ''' True when any insulation set in any database already has this exact description; the
        ''' database suffix plays no part in the comparison.
        ''' </summary>
        Public Function IsDuplicateInsulationName(ByRef NewInsulationName As String) As Boolean

        Dim Index As Integer

            IsDuplicateInsulationName = False
            For Index = 1 To NumInsulationDataSets(-1, -1)
                If NewInsulationName = InsulationDescription(Index) Then
                    IsDuplicateInsulationName = True
                    Exit For
                End If
            Next Index

        End Function

        ''' <summary>
        ''' Renames and updates the insulation set found by its old name in any database, then
        ''' repeats the change on every type. Returns False, having changed nothing, when the old
        ''' name is not found or the new name differs from it and is already taken.
        ''' </summary>
        Public Function ModifyInsulationDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalInsulationThickness As Single, ByRef LocalInsulationThicknessUnits As String, ByRef LocalInsulationDatabase As String) As Boolean

        Dim DataSetBeingModified As Integer
        Dim PipeTypeIndex As Integer
        Dim ReturnValue As Boolean
        Dim TypeDataSetModified As Boolean

        DataSetBeingModified = InsulationDataSetIndex(OldDataSetName)
        If DataSetBeingModified = 0 Then
            ModifyInsulationDataSet = False
            Exit Function

        Else
            ' Keeping the same name skips the duplicate test, which would otherwise find the set
            ' itself and refuse the change.
            If OldDataSetName = NewDataSetName Then

            ElseIf IsDuplicateInsulationName(NewDataSetName) Then
                ModifyInsulationDataSet = False
                Exit Function

            End If
            ReturnValue = True
        End If

        mvarInsulationDescription(DataSetBeingModified) = NewDataSetName
        ' The default is tracked only by name, so it has to follow the rename; assigning it
        ' through the property also clears InsulationDataSetDefaultSetByUser.
        If InsulationDataSetDefault = OldDataSetName Then
            InsulationDataSetDefault = NewDataSetName
        End If
        mvarInsulationThickness(DataSetBeingModified) = LocalInsulationThickness
        mvarInsulationThicknessUnits(DataSetBeingModified) = LocalInsulationThicknessUnits
        ' Must run after thickness and units are stored, since it reads both to recompute the feet
        ' value.
        SetInsulationThickness(DataSetBeingModified)
        mvarInsulationDatabase(DataSetBeingModified) = LocalInsulationDatabase

        ' Each type gets the same old and new names; the return value comes from the size-level
        ' checks alone, not from the types' results.
        For PipeTypeIndex = 1 To NumTypes
            TypeDataSetModified = PipeType(PipeTypeIndex).ModifyInsulationDataSet(OldDataSetName, NewDataSetName, LocalInsulationThickness, LocalInsulationThicknessUnits, LocalInsulationDatabase)
        Next PipeTypeIndex

        ModifyInsulationDataSet = ReturnValue

    End Function

    ''' <summary>
    ''' True when FrictionDataSetIndex finds the name; the default SourceDBIndex of -1 searches
    ''' every database.
    ''' </summary>
    Private Function SpecificFrictionDataSetExists(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        If FrictionDataSetIndex(FrictionDataSet, SourceDBIndex) = 0 Then
            SpecificFrictionDataSetExists = False
        Else
            SpecificFrictionDataSetExists = True
        End If

    End Function

        ''' <summary>
        ''' A SourceDBIndex below 0 widens the search to every database, and the first match in slot
        ''' order wins.
        ''' </summary>
        Public Function FrictionDataSetIndex(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Integer

        '''************************************************************************************************
        '''* This function returns the array interior subscript of the friciton data set matching the     *
        '''* name in FrictionDataSet. If no match is found a 0 is returned.                               *
        '''************************************************************************************************

        Dim ReturnValue As Integer
        Dim DataSetIndex As Integer

        ReturnValue = 0
        For DataSetIndex = 1 To mvarNumFrictionDataSets
            If mvarFrictionSourceDBIndex(DataSetIndex) = SourceDBIndex Or SourceDBIndex < 0 Then
                If mvarFrictionDescription(DataSetIndex) = FrictionDataSet Then
                    ReturnValue = DataSetIndex
                    Exit For
                End If
            End If
        Next DataSetIndex

        FrictionDataSetIndex = ReturnValue

    End Function

    ''' <summary>
    ''' Decides whether a proposed name replaces the current friction default. An empty current
    ''' default takes the proposal when it names a stored set, else the first set; an empty proposal
    ''' leaves an existing default alone. When both are set, a proposal naming no stored set is
    ''' ignored, and otherwise the source types of the two sets' databases decide, as the branches
    ''' below show.
    ''' </summary>
    Private Sub SetFrictionDataSetAsDefault(ByRef ProposedDataSetDefault As String, _
                                            Optional ByRef SourceDBIndex As Integer = 2, _
                                            Optional ByRef DataStructureOrigin As Integer = 1)

        Dim ExistingIndex As Integer
        Dim ProposedIndex As Integer
        Dim ExistingSourceType As Integer
        Dim ProposedSourceType As Integer

        ' Neither a default nor a proposal: fall back to the first stored set, or stay empty when
        ' there are no sets.
        If String.IsNullOrEmpty(mvarFrictionDataSetDefault) And _
           String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If mvarNumFrictionDataSets > 0 Then
                FrictionDataSetDefault = mvarFrictionDescription(1)
                FrictionDataSetDefaultDataStructureOrigin = _
                    ToSTR(mvarFrictionDataStructureOrigin(1))
            End If
            Exit Sub
        End If

        If String.IsNullOrEmpty(mvarFrictionDataSetDefault) And _
           Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' A proposal that names no stored set is replaced by the first set rather than kept as
            ' a dangling name.
            If SpecificFrictionDataSetExists(ProposedDataSetDefault) Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            Else
                If mvarNumFrictionDataSets > 0 Then
                    FrictionDataSetDefault = mvarFrictionDescription(1)
                    FrictionDataSetDefaultDataStructureOrigin = _
                        ToSTR(mvarFrictionDataStructureOrigin(1))
                End If
            End If
            Exit Sub
        End If

        ' An empty proposal never clears an existing default.
        If Not String.IsNullOrEmpty(mvarFrictionDataSetDefault) And _
           String.IsNullOrEmpty(ProposedDataSetDefault) Then
            Exit Sub
        End If

        If Not SpecificFrictionDataSetExists(ProposedDataSetDefault) Then Exit Sub

        ' Both lookups search every database, so the first set with each name is the one whose
        ' database type is compared.
        ExistingIndex = FrictionDataSetIndex(mvarFrictionDataSetDefault)
        ExistingSourceType = DatabaseObj(mvarFrictionSourceDBIndex(ExistingIndex)).DBSourceType
        ProposedIndex = FrictionDataSetIndex(ProposedDataSetDefault)
        ProposedSourceType = DatabaseObj(mvarFrictionSourceDBIndex(ProposedIndex)).DBSourceType

        ' The old default names no stored set any more, so the proposal takes over along with its
        ' origin.
        If ExistingIndex = 0 Then
            FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            FrictionDataSetDefault = ProposedDataSetDefault
        ElseIf ProposedSourceType = ExistingSourceType Then
            If DataStructureOrigin > CInt(FrictionDataSetDefaultDataStructureOrigin) Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            End If
        ElseIf ProposedSourceType = 2 Then
            FrictionDataSetDefault = ProposedDataSetDefault
            FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
        ElseIf ExistingSourceType = 2 Then
            Exit Sub
        ElseIf ProposedSourceType >= 3 Then
            If mvarFrictionSourceDBIndex(ProposedIndex) > mvarFrictionSourceDBIndex(ExistingIndex) Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses the friction section of one comma-separated line and appends each set whose name is
    ''' not yet stored, tagging it with SourceDBIndex and with origin 1 when field 3 is filled, else
    ''' 0. It then offers the line's default to SetFrictionDataSetAsDefault and hands the same line
    ''' to every type. A line with a filled field 4 is ignored entirely.
    ''' </summary>
    Public Sub AddFrictionModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)

        Dim Index As Integer
        Dim CharPosition As Integer
        Dim Position As Integer
        Dim LocalDataStructureOrigin As Integer
        Dim FrictionDataSet As String
        ' Holds the default named in the line; within this method it hides the property of the
        ' same name.
        Dim FrictionDataSetDefault As String
        Dim FrictionSourceDBIndex As Integer
        Dim NumFrictionDataSets As Integer
        Dim NewNumFrictionDataSets As Integer
        Dim LocalFrictionValue As Single
        Dim LocalFrictionModel As Integer
        Dim LocalFrictionValueUnits As String

        LocalDataStructureOrigin = 0

        Position = 1
        ' Read Material Geometry
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, 3, CharPosition, 1)
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, FrictionDataSet, CharPosition, True)
        If Not String.IsNullOrEmpty(FrictionDataSet) Then LocalDataStructureOrigin = LocalDataStructureOrigin + 1
        ' Read Material name
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, FrictionDataSet, CharPosition, True)
        ' Only lines whose field 4 is empty are parsed; BuildData always leaves fields 4 to 8
        ' empty.
        If Not String.IsNullOrEmpty(FrictionDataSet) Then Exit Sub
        ' Field 9 gives the field number where the friction section starts; the variable that
        ' receives it is named like a database index but holds that field number.
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, 9, CharPosition, 1)
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, FrictionSourceDBIndex, CharPosition)
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, FrictionSourceDBIndex, CharPosition, 1)
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, FrictionDataSetDefault, CharPosition, True)
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, NumFrictionDataSets, CharPosition)
        ' Upper bound if every incoming set is new; the arrays are trimmed to the real count after
        ' the loop.
        NewNumFrictionDataSets = mvarNumFrictionDataSets + NumFrictionDataSets
        If NumFrictionDataSets > 0 Then
            ReDim Preserve mvarFrictionDescription(NewNumFrictionDataSets)
            ReDim Preserve mvarFrictionModel(NewNumFrictionDataSets)
            ReDim Preserve mvarFrictionSourceDBIndex(NewNumFrictionDataSets)
            ReDim Preserve mvarFrictionDataStructureOrigin(NewNumFrictionDataSets)
            ReDim Preserve mvarFrictionValue(NewNumFrictionDataSets)
            ReDim Preserve mvarFrictionValueUnits(NewNumFrictionDataSets)

            For Index = 1 To NumFrictionDataSets
                GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, FrictionDataSet, CharPosition, True)
                ' A name already stored in any database is not added again, but its remaining
                ' three fields are still read so Position lands on the next set.
                If Not SpecificFrictionDataSetExists(FrictionDataSet) Then
                    mvarNumFrictionDataSets = mvarNumFrictionDataSets + 1
                    mvarFrictionDescription(mvarNumFrictionDataSets) = FrictionDataSet
                    GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarFrictionModel(mvarNumFrictionDataSets), CharPosition)
                    GetSingleData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarFrictionValue(mvarNumFrictionDataSets), CharPosition)
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarFrictionValueUnits(mvarNumFrictionDataSets), CharPosition, True)
                    ' New sets take the caller's database index, not any index found in the line.
                    mvarFrictionSourceDBIndex(mvarNumFrictionDataSets) = SourceDBIndex
                    mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets) = LocalDataStructureOrigin
                Else
                    GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, LocalFrictionModel, CharPosition)
                    GetSingleData(DataLine, Position, sepTypeEnum.SepTypeComma, LocalFrictionValue, CharPosition)
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, LocalFrictionValueUnits, CharPosition, True)
                End If
            Next Index

            ' Trims back to the count actually added, dropping slots reserved for skipped
            ' duplicates.
            ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)

        ElseIf NewNumFrictionDataSets = 0 Then
            Erase mvarFrictionDescription
            Erase mvarFrictionModel
            Erase mvarFrictionSourceDBIndex
            Erase mvarFrictionDataStructureOrigin
            Erase mvarFrictionValue
            Erase mvarFrictionValueUnits
        End If

        ' Runs after the new sets are stored, so a default that this same line introduces is found
        ' by SpecificFrictionDataSetExists.
        SetFrictionDataSetAsDefault(FrictionDataSetDefault, SourceDBIndex, LocalDataStructureOrigin)
        ' Each type receives the same line and database index as the size did.
        If Not String.IsNullOrEmpty(DataLine) Then
            For Index = 1 To mvarNumTypes
                With mvarPipeType(Index)
                    .AddFrictionModels(DataLine, SourceDBIndex)
                End With
            Next Index
        End If

    End Sub

    ''' <summary>
    ''' Insulation counterpart of AddFrictionModels with the same field 3 origin rule and field 4
    ''' rejection, except that the section start comes from InsulationDataSetStartField, each set
    ''' also carries a database name, and each stored set has its feet thickness computed at once.
    ''' </summary>
    Public Sub AddInsulationModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)

        Dim Index As Integer
        Dim CharPosition As Integer
        Dim Position As Integer
        Dim LocalDataStructureOrigin As Integer
        Dim InsulationDataSet As String
        Dim InsulationDataSetDefault As String
        Dim InsulationSourceDBIndex As Integer
        Dim NumInsulationDataSets As Integer
        Dim NewNumInsulationDataSets As Integer
        Dim LocalInsulationThickness As Single
        Dim LocalInsulationThicknessUnits As String
        Dim StartField As Integer

        LocalDataStructureOrigin = 0

        Position = 1
        ' Read Material Geometry
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, 3, CharPosition, 1)
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSet, CharPosition, True)
        If Not String.IsNullOrEmpty(InsulationDataSet) Then LocalDataStructureOrigin = LocalDataStructureOrigin + 1
        ' Read Material name
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSet, CharPosition, True)
        If Not String.IsNullOrEmpty(InsulationDataSet) Then Exit Sub
        ' The insulation section sits after the whole friction section, so its start depends on
        ' the friction set count in this same line.
        StartField = InsulationDataSetStartField(DataLine)
        Position = GetFieldPosition(DataLine, sepTypeEnum.SepTypeComma, StartField, CharPosition, 1)
        ' This first insulation field is the version that BuildData writes; it is read here only
        ' to move past it.
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationSourceDBIndex, CharPosition)
        GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSetDefault, CharPosition, True)
        GetIntegerData(DataLine, Position, sepTypeEnum.SepTypeComma, NumInsulationDataSets, CharPosition)
        NewNumInsulationDataSets = mvarNumInsulationDateSets + NumInsulationDataSets
        If NumInsulationDataSets > 0 Then
            ReDim Preserve mvarInsulationDescription(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationDatabase(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationSourceDBIndex(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationDataStructureOrigin(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationThickness(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationThicknessUnits(NewNumInsulationDataSets)
            ReDim Preserve mvarInsulationThicknessFeet(NewNumInsulationDataSets)

            For Index = 1 To NumInsulationDataSets
                GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSet, CharPosition, True)
                ' A name already stored in any database is skipped, while its database, thickness
                ' and units fields are still consumed to keep Position aligned.
                If Not SpecificInsulationDataSetExists(InsulationDataSet) Then
                    mvarNumInsulationDateSets = mvarNumInsulationDateSets + 1
                    mvarInsulationDescription(mvarNumInsulationDateSets) = InsulationDataSet
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarInsulationDatabase(mvarNumInsulationDateSets), CharPosition, True)
                    GetSingleData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarInsulationThickness(mvarNumInsulationDateSets), CharPosition)
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, mvarInsulationThicknessUnits(mvarNumInsulationDateSets), CharPosition, True)
                    mvarInsulationSourceDBIndex(mvarNumInsulationDateSets) = SourceDBIndex
                    mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets) = LocalDataStructureOrigin
                    ' Called only after thickness and units are read, because it converts that
                    ' pair to feet.
                    SetInsulationThickness(mvarNumInsulationDateSets)
                Else
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, InsulationDataSet, CharPosition, True)
                    GetSingleData(DataLine, Position, sepTypeEnum.SepTypeComma, LocalInsulationThickness, CharPosition)
                    GetStringData(DataLine, Position, sepTypeEnum.SepTypeComma, LocalInsulationThicknessUnits, CharPosition, True)
                End If
            Next Index

            ReDim Preserve mvarInsulationDescription(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDatabase(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationSourceDBIndex(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThickness(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessUnits(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessFeet(mvarNumInsulationDateSets)

        ElseIf NewNumInsulationDataSets = 0 Then
            Erase mvarInsulationDescription
            Erase mvarInsulationDatabase
            Erase mvarInsulationSourceDBIndex
            Erase mvarInsulationDataStructureOrigin
            Erase mvarInsulationThickness
            Erase mvarInsulationThicknessUnits
            Erase mvarInsulationThicknessFeet
        End If

        ' Passes the default read from the line, held in a local that hides the property of the
        ' same name.
        SetInsulationDataSetAsDefault(InsulationDataSetDefault, SourceDBIndex, LocalDataStructureOrigin)
        If Not String.IsNullOrEmpty(DataLine) Then
            For Index = 1 To mvarNumTypes
                With mvarPipeType(Index)
                    .AddInsulationModels(DataLine, SourceDBIndex)
                End With
            Next Index
        End If

    End Sub

    ''' <summary>
    ''' Removes one insulation set from this size, closing the gap by shifting later slots down,
    ''' then asks every type to remove it too. Returns False when the set is not found, and also
    ''' when any type reports failure, though by then the size's own set is already gone. The
    ''' default name is not touched.
    ''' </summary>
    Public Function RemoveInsulationDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        Dim Index, Index2, DataSetIndex As Integer
        Dim DatasetDeleted, RemoveFailure As Boolean

        RemoveInsulationDataSet = False

        ' With SourceDBIndex -1 the first set of that name in any database is the one removed.
        DataSetIndex = InsulationDataSetIndex(DataSetDescription, SourceDBIndex)
        If DataSetIndex = 0 Then
            Exit Function
        End If
        If SourceDBIndex = -1 Then
        ElseIf Not mvarInsulationSourceDBIndex(DataSetIndex) = SourceDBIndex Then
            Exit Function
        End If

        ' Moves every later slot down one across all seven arrays, so sets stay contiguous from
        ' slot 1.
        For Index = DataSetIndex To mvarNumInsulationDateSets - 1
            mvarInsulationDescription(Index) = mvarInsulationDescription(Index + 1)
            mvarInsulationDatabase(Index) = mvarInsulationDatabase(Index + 1)
            mvarInsulationSourceDBIndex(Index) = mvarInsulationSourceDBIndex(Index + 1)
            mvarInsulationDataStructureOrigin(Index) = mvarInsulationDataStructureOrigin(Index + 1)
            mvarInsulationThickness(Index) = mvarInsulationThickness(Index + 1)
            mvarInsulationThicknessUnits(Index) = mvarInsulationThicknessUnits(Index + 1)
            mvarInsulationThicknessFeet(Index) = mvarInsulationThicknessFeet(Index + 1)
        Next Index
        mvarNumInsulationDateSets = mvarNumInsulationDateSets - 1
        ' Shrinking to 0 would keep an empty slot 0, so removing the last set erases the arrays
        ' instead.
        If mvarNumInsulationDateSets > 0 Then
            ReDim Preserve mvarInsulationDescription(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDatabase(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationSourceDBIndex(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThickness(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessUnits(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessFeet(mvarNumInsulationDateSets)
        Else
            Erase mvarInsulationDescription
            Erase mvarInsulationDatabase
            Erase mvarInsulationSourceDBIndex
            Erase mvarInsulationDataStructureOrigin
            Erase mvarInsulationThickness
            Erase mvarInsulationThicknessUnits
            Erase mvarInsulationThicknessFeet
        End If
        RemoveInsulationDataSet = True

        RemoveFailure = False
        ' The size's removal has already happened; a failing type only changes the return value.
        For Index2 = 1 To NumTypes
            DatasetDeleted = PipeType(Index2).RemoveInsulationDataSet(DataSetDescription, SourceDBIndex)
            If Not DatasetDeleted Then RemoveFailure = True
        Next Index2
        If RemoveFailure Then RemoveInsulationDataSet = False

    End Function

    ''' <summary>
    ''' Follows the same steps as SetFrictionDataSetAsDefault, but insulation keeps no default
    ''' origin, so when both sets' databases share a source type the current default is always kept.
    ''' </summary>
    Private Sub SetInsulationDataSetAsDefault(ByRef ProposedDataSetDefault As String, _
                                              Optional ByRef SourceDBIndex As Integer = 2, _
                                              Optional ByRef DataStructureOrigin As Integer = 0)

        Dim ExistingIndex As Integer
        Dim ProposedIndex As Integer
        Dim ExistingSourceType As Integer
        Dim ProposedSourceType As Integer

        If String.IsNullOrEmpty(mvarInsulationDataSetDefault) And _
           String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If mvarNumInsulationDateSets > 0 Then
                InsulationDataSetDefault = mvarInsulationDescription(1)
            End If
            Exit Sub
        End If

        If String.IsNullOrEmpty(mvarInsulationDataSetDefault) And _
           Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If SpecificInsulationDataSetExists(ProposedDataSetDefault) Then
                InsulationDataSetDefault = ProposedDataSetDefault
            Else
                If mvarNumInsulationDateSets > 0 Then
                    InsulationDataSetDefault = mvarInsulationDescription(1)
                End If
            End If
            Exit Sub
        End If

        If Not String.IsNullOrEmpty(mvarInsulationDataSetDefault) And _
           String.IsNullOrEmpty(ProposedDataSetDefault) Then
            Exit Sub
        End If

        If Not SpecificInsulationDataSetExists(ProposedDataSetDefault) Then Exit Sub

        ' An ExistingIndex of 0 means the stored default names no set, and the proposal then takes
        ' over.
        ExistingIndex = InsulationDataSetIndex(mvarInsulationDataSetDefault)
        ExistingSourceType = DatabaseObj(mvarInsulationSourceDBIndex(ExistingIndex)).DBSourceType
        ProposedIndex = InsulationDataSetIndex(ProposedDataSetDefault)
        ProposedSourceType = DatabaseObj(mvarInsulationSourceDBIndex(ProposedIndex)).DBSourceType

        If ExistingIndex = 0 Then
            InsulationDataSetDefault = ProposedDataSetDefault
        ElseIf ProposedSourceType = ExistingSourceType Then
            Exit Sub
        ElseIf ProposedSourceType = 2 Then
            InsulationDataSetDefault = ProposedDataSetDefault
        ElseIf ExistingSourceType = 2 Then
            Exit Sub
        ElseIf ProposedSourceType >= 3 Then
            If mvarInsulationSourceDBIndex(ProposedIndex) > mvarInsulationSourceDBIndex(ExistingIndex) Then
                InsulationDataSetDefault = ProposedDataSetDefault
            End If
        End If

    End Sub

    Private Function SpecificInsulationDataSetExists(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        If InsulationDataSetIndex(InsulationDataSet, SourceDBIndex) = 0 Then
            SpecificInsulationDataSetExists = False
        Else
            SpecificInsulationDataSetExists = True
        End If

    End Function

    ''' <summary>
    ''' Fixed origin value 1; AddNewType asks BuildData for this origin and for this value minus 1,
    ''' that is origin 0.
    ''' </summary>
    Private Function ThisSourceMST() As Integer

        ThisSourceMST = 1

    End Function

    ''' <summary>
    ''' Writes this size back out as one comma-separated line in the layout the Add methods parse,
    ''' keeping only sets from BuildDBIndex (-1 for all) with origin OriginMST (-1 for all). The
    ''' counts are taken with the same filter, so each count matches the sets written after it.
    ''' Returns an empty string when no set of either kind passes the filter and neither SetByUser
    ''' flag is on.
    ''' </summary>
    Public Function BuildData(Optional ByRef BuildDBIndex As Integer = -1, _
                              Optional ByRef OriginMST As Integer = 1) As String

        Dim CommaSep As String
        Dim Index As Integer 'Declares the variable Index as type Integer
        Dim DataLine As New System.Text.StringBuilder
        Dim LocalNumFrictionDataSets, LocalNumInsulationDataSets As Integer

        ' In EXE_Mode a failing step is skipped and the line is built from whatever follows it.
        If EXE_Mode Then On Error Resume Next   ' Turn on local error handling.

        LocalNumFrictionDataSets = NumFrictionDataSets(BuildDBIndex, OriginMST)
        LocalNumInsulationDataSets = NumInsulationDataSets(BuildDBIndex, OriginMST)
        If LocalNumFrictionDataSets = 0 And LocalNumInsulationDataSets = 0 And _
           Not FrictionDataSetDefaultSetByUser And Not InsulationDataSetDefaultSetByUser Then
            BuildData = ""
            Exit Function
        End If

        CommaSep = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        DataLine.Append(ToSTR(MaterialGeometry))
        DataLine.Append(CommaSep & mvarMaterialName)
        DataLine.Append(CommaSep & mvarName)
        ' Fields 4 to 8 stay empty, which AddFrictionModels and AddInsulationModels require of
        ' field 4.
        DataLine.Append(New String(CChar(CommaSep), 5))              ' Comma separators for contents of fields 4 - 8
        DataLine.Append(CommaSep & CDecimalWrite(ToSTR(MSTFrictionDataField(MaterialGeometry))))
        ' Non-zero geometries get four more empty fields, so the friction default lands in field
        ' 10 for geometry 0 and in field 14 otherwise; field 9 must name that same field for the
        ' parsers to find the section.
        If MaterialGeometry <> 0 Then DataLine.Append(New String(CChar(CommaSep), 4))
        ' The defaults are written whatever the filter, so a line may name a default that none of
        ' its sets carries.
        DataLine.Append(CommaSep & CDecimalWrite(FrictionDataSetDefault))
        DataLine.Append(CommaSep & CDecimalWrite(ToSTR(LocalNumFrictionDataSets)))
        ' Each set takes four fields, the width InsulationDataSetStartField relies on when it
        ' skips this section.
        For Index = 1 To mvarNumFrictionDataSets
            If (mvarFrictionSourceDBIndex(Index) = BuildDBIndex Or BuildDBIndex = -1) And _
               (mvarFrictionDataStructureOrigin(Index) = OriginMST Or OriginMST = -1) Then
                DataLine.Append(CommaSep & mvarFrictionDescription(Index))
                DataLine.Append(CommaSep & CDecimalWrite(ToSTR(mvarFrictionModel(Index))))
                DataLine.Append(CommaSep & CDecimalWrite(ToSTR(mvarFrictionValue(Index))))
                DataLine.Append(CommaSep & mvarFrictionValueUnits(Index))
            End If
        Next Index
        ' Version, default and count open the insulation section at the field
        ' InsulationDataSetStartField computes.
        DataLine.Append(CommaSep & CDecimalWrite(ToSTR(mvarInsulationVersion)))
        DataLine.Append(CommaSep & CDecimalWrite(InsulationDataSetDefault))
        DataLine.Append(CommaSep & CDecimalWrite(ToSTR(LocalNumInsulationDataSets)))
        For Index = 1 To mvarNumInsulationDateSets
            If (mvarInsulationSourceDBIndex(Index) = BuildDBIndex Or BuildDBIndex = -1) And _
               (mvarInsulationDataStructureOrigin(Index) = OriginMST Or OriginMST = -1) Then
                DataLine.Append(CommaSep & mvarInsulationDescription(Index))
                DataLine.Append(CommaSep & mvarInsulationDatabase(Index))
                DataLine.Append(CommaSep & CDecimalWrite(ToSTR(mvarInsulationThickness(Index))))
                DataLine.Append(CommaSep & mvarInsulationThicknessUnits(Index))
            End If
        Next Index

        BuildData = DataLine.ToString

    End Function

    ''' <summary>
    ''' Removes the first type with exactly this name, unless SourceDBIndex is given and differs
    ''' from the type's own, or that type's database is read-only. On success the type's database
    ''' index, when above 0, is added to DBIndexesChanged once, so the caller learns which databases
    ''' were affected.
    ''' </summary>
    Public Function RemoveType(ByRef LocalTypeName As String, Optional ByRef SourceDBIndex As Integer = -1, _
                               Optional ByRef DBIndexesChanged As List(Of Integer) = Nothing) As Boolean

        Dim Index, TypeIndex As Integer
        Dim TypeFound As Boolean
        Dim TypeSourceDBIndex As Integer

        TypeFound = False
        For TypeIndex = 1 To mvarNumTypes
            If LocalTypeName = mvarPipeType(TypeIndex).Name Then
                TypeFound = True
                Exit For
            End If
        Next TypeIndex

        If Not TypeFound Then
            Return False
        End If
        TypeSourceDBIndex = mvarPipeType(TypeIndex).MSTSourceDBIndex
        If SourceDBIndex = -1 Then
        ElseIf Not TypeSourceDBIndex = SourceDBIndex Then
            Return False
        End If
        ' Checked against the type's own database, even when SourceDBIndex is -1.
        If DatabaseObj(TypeSourceDBIndex).DBReadOnly Then Return False

        ' Later types move down one slot, and the last slot is cleared before the array shrinks.
        For Index = TypeIndex To mvarNumTypes - 1
            mvarPipeType(Index) = mvarPipeType(Index + 1)
        Next Index
        mvarPipeType(mvarNumTypes) = Nothing
        mvarNumTypes = mvarNumTypes - 1
        ReDim Preserve mvarPipeType(mvarNumTypes)
        ' The Contains test keeps the list free of repeats across several removals.
        If TypeSourceDBIndex > 0 AndAlso DBIndexesChanged IsNot Nothing AndAlso Not DBIndexesChanged.Contains(TypeSourceDBIndex) Then DBIndexesChanged.Add(TypeSourceDBIndex)
        Return True

    End Function

    ''' <summary>
    ''' Both names go through ToUpperRENVEVIA before MSTMatch compares them. 0 means no type matched.
    ''' </summary>
    Public Function GetTypeIndex(ByVal TypeName_Renamed As String) As Integer

        Dim ReturnValue As Integer
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next
        ' TypeName_Renamed is passed ByVal, so upper-casing it here leaves the caller's string
        ' unchanged.
        TypeName_Renamed = ToUpperAFT(TypeName_Renamed)
        ReturnValue = 0

        ' The first match in slot order is returned, so an earlier type shadows any later one that
        ' MSTMatch also accepts.
        For Index = 1 To mvarNumTypes
            If MSTMatch(TypeName_Renamed, ToUpperAFT(mvarPipeType(Index).Name)) Then
                ReturnValue = Index
                Exit For
            End If
        Next Index
        GetTypeIndex = ReturnValue

    End Function

    ''' <summary>
    ''' Returns the index of a type with exactly this name, with no ToUpperRENVEVIA step as
    ''' GetTypeIndex uses. If there is none, it adds a type and copies every database's friction and
    ''' insulation sets into it.
    ''' </summary>
    Public Function AddNewType(ByRef TypeName_Renamed As String) As Integer


        Dim LocalTypeIndex As Integer
        Dim Index As Integer
        Dim InsulationData, FrictionData As String
        Dim TypeExists As Boolean
        Dim FieldPosition, CharPosition As Integer


        If EXE_Mode Then On Error Resume Next

        Dim SepType As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim CommaSep As String = GetSepTypeCharacter(SepType)

        ' An existing type of that name is returned as it is, without loading any sets again.
        TypeExists = False
        For Index = 1 To mvarNumTypes
            If TypeName_Renamed = mvarPipeType(Index).Name Then
                TypeExists = True
                LocalTypeIndex = Index
                AddNewType = LocalTypeIndex
                Exit Function
            End If
        Next Index

        If Not TypeExists Then
            mvarNumTypes = mvarNumTypes + 1
            ReDim Preserve mvarPipeType(mvarNumTypes)
            ' Name, material, size name and geometry are set on the new type before any sets are
            ' passed to it.
            mvarPipeType(mvarNumTypes) = New PipeTypeSchedule
            With mvarPipeType(mvarNumTypes)
                .Name = TypeName_Renamed
                .MaterialName = mvarMaterialName
                .SizeName = mvarName
                .MaterialGeometry = MaterialGeometry
                ' For each database, origin-1 sets are passed as BuildData writes them, with the
                ' size name in field 3.
                For Index = 1 To NumDatabases
                    FrictionData = BuildData(Index, ThisSourceMST)
                    If Not String.IsNullOrEmpty(FrictionData) Then
                        .AddFrictionModels(FrictionData, Index)
                    End If

                    ' Origin-0 sets are rebuilt with fields 3 and 4 empty, the form this class's
                    ' own parser reads as origin 0 and does not reject.
                    FrictionData = BuildData(Index, ThisSourceMST - 1)
                    If Not String.IsNullOrEmpty(FrictionData) Then
                        FieldPosition = GetFieldPosition(FrictionData, SepType, 4, CharPosition, 1)
                        FrictionData = ToSTR(MaterialGeometry) & CommaSep & mvarMaterialName & CommaSep & _
                                      CommaSep & CommaSep & RightX(FrictionData, FieldPosition)
                        .AddFrictionModels(FrictionData, Index)
                    End If

                    InsulationData = BuildData(Index, ThisSourceMST)
                    If Not String.IsNullOrEmpty(InsulationData) Then
                        .AddInsulationModels(InsulationData, Index)
                    End If
                    InsulationData = BuildData(Index, ThisSourceMST - 1)
                    If Not String.IsNullOrEmpty(InsulationData) Then
                        FieldPosition = GetFieldPosition(FrictionData, SepType, 4, CharPosition, 1)
                        FrictionData = ToSTR(MaterialGeometry) & CommaSep & mvarMaterialName & CommaSep & _
                                       CommaSep & CommaSep & RightX(FrictionData, FieldPosition)
                        .AddInsulationModels(FrictionData, Index)
                    End If
                Next Index
            End With
            ' The new type sits in the last slot, so its index equals the new count.
            AddNewType = mvarNumTypes
        End If

    End Function

    ''' <summary>
    ''' Removes the type at a given slot with no name, database or read-only checks; an index
    ''' outside 1 to NumTypes is ignored. Later types shift down, so any index a caller holds for
    ''' one of them drops by one.
    ''' </summary>
    Public Sub DeleteType(ByRef TypeIndex As Integer)

        Dim Index As Integer


        If EXE_Mode Then On Error Resume Next

        If TypeIndex <= 0 Or TypeIndex > mvarNumTypes Then Exit Sub

        mvarPipeType(TypeIndex) = Nothing
        For Index = TypeIndex + 1 To mvarNumTypes
            mvarPipeType(Index - 1) = mvarPipeType(Index)
        Next Index
        mvarNumTypes = mvarNumTypes - 1
        ' Deleting the only type leaves the array with just slot 0.
        ReDim Preserve mvarPipeType(mvarNumTypes)

    End Sub

    ''' <summary>
    ''' Run by New; leaves no sets, empty defaults, both SetByUser flags off, MSTSourceDBIndex at -1
    ''' and insulation version 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()


        If EXE_Mode Then On Error Resume Next

        mvarNumTypes = 0
        ' Slot 1 gets an object although the count stays 0, so the array and NumTypes disagree
        ' until AddNewType adds the first type.
        ReDim mvarPipeType(1)
        mvarPipeType(1) = New PipeTypeSchedule

        FrictionDataSetDefaultSetByUser = False
        InsulationDataSetDefaultSetByUser = False

        mvarNumFrictionDataSets = 0
        mvarNumInsulationDateSets = 0
        mvarFrictionDataSetDefault = ""
        mvarInsulationDataSetDefault = ""
        MSTSourceDBIndex = -1
        mvarInsulationVersion = 1

    End Sub

    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()

    End Sub

    ''' <summary>
    ''' Recomputes the feet thickness of set Index from its thickness and units, giving 0 rather
    ''' than an error for units that UnitsExist rejects; callers ignore its result.
    ''' </summary>
    Private Function SetInsulationThickness(ByRef Index As Integer)

        If UnitsExist(mvarInsulationThicknessUnits(Index)) Then
            mvarInsulationThicknessFeet(Index) = mvarInsulationThickness(Index) * Convert_To_Feet(mvarInsulationThicknessUnits(Index))
        Else
            mvarInsulationThicknessFeet(Index) = 0
        End If
    End Function

    ''' <summary>
    ''' Friction counterpart of ModifyInsulationDataSet: the old name is looked up in every
    ''' database, a new name already taken fails, the default follows the rename, and each type gets
    ''' the same change. Model, value and units are replaced outright, with no derived value to
    ''' recompute.
    ''' </summary>
    Public Function ModifyFrictionDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalFrictionValue As Single, ByRef LocalFrictionValueUnits As String, ByRef LocalFrictionModel As Integer) As Boolean
        Dim DataSetBeingModified As Integer
        Dim PipeTypeIndex As Integer
        Dim ReturnValue As Boolean
        Dim TypeDataSetModified As Boolean

        DataSetBeingModified = FrictionDataSetIndex(OldDataSetName)
        If DataSetBeingModified = 0 Then
            Return False
        Else
            If OldDataSetName = NewDataSetName Then
                'Same name no problem
            ElseIf IsDuplicateFrictionName(NewDataSetName) Then
                Return False
            End If
            ReturnValue = True
        End If

        mvarFrictionDescription(DataSetBeingModified) = NewDataSetName
        ' Assigning through the property also clears FrictionDataSetDefaultSetByUser.
        If FrictionDataSetDefault = OldDataSetName Then
            FrictionDataSetDefault = NewDataSetName
        End If
        mvarFrictionValue(DataSetBeingModified) = LocalFrictionValue
        mvarFrictionValueUnits(DataSetBeingModified) = LocalFrictionValueUnits
        mvarFrictionModel(DataSetBeingModified) = LocalFrictionModel

        For PipeTypeIndex = 1 To NumTypes
            TypeDataSetModified = PipeType(PipeTypeIndex).ModifyFrictionDataSet(OldDataSetName, NewDataSetName, LocalFrictionValue, LocalFrictionValueUnits, LocalFrictionModel)
        Next PipeTypeIndex

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Clears each type slot from 1 to the current count.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        Dim TypeIndex As Integer

        If EXE_Mode Then On Error Resume Next

        For TypeIndex = 1 To mvarNumTypes
            mvarPipeType(TypeIndex) = Nothing
        Next TypeIndex

    End Sub

    ''' <summary>
    ''' Sets the size name behind Name and copies it to every type's SizeName; MaterialName is not
    ''' changed.
    ''' </summary>
    Public Sub RenamePipeMaterial(ByRef NewName As String)
        Dim LocalPipeTypeIndex As Integer

        mvarName = NewName
        For LocalPipeTypeIndex = 1 To NumTypes
            With PipeType(LocalPipeTypeIndex)
                .SizeName = NewName
            End With
        Next LocalPipeTypeIndex

    End Sub

    ''' <summary>
    ''' With BuildDBIndex below 0 every database counts, so with Origin -1 too this is the total.
    ''' </summary>
    Public ReadOnly Property NumInsulationDataSets(Optional ByVal BuildDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            Dim Index As Integer
            Dim ReturnValue As Integer

            ' With both filters open the stored count is returned without a scan.
            If BuildDBIndex < 0 And Origin = -1 Then
                NumInsulationDataSets = mvarNumInsulationDateSets
            Else
                ReturnValue = 0
                For Index = 1 To mvarNumInsulationDateSets
                    ' A BuildDBIndex of 0 or more must equal the set's database index, and Origin
                    ' must equal the set's origin unless it is -1.
                    If (mvarInsulationSourceDBIndex(Index) = BuildDBIndex Or BuildDBIndex < 0) And (Origin = mvarInsulationDataStructureOrigin(Index) Or Origin = -1) Then
                        ReturnValue = ReturnValue + 1
                    End If
                Next Index
                NumInsulationDataSets = ReturnValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' Every assignment through this property clears InsulationDataSetDefaultSetByUser, including
    ''' those made inside the Add, Modify and default-choosing methods.
    ''' </summary>
    Public Property InsulationDataSetDefault() As String
        Get
            InsulationDataSetDefault = mvarInsulationDataSetDefault
        End Get
        Set(ByVal Value As String)
            mvarInsulationDataSetDefault = Value
            InsulationDataSetDefaultSetByUser = False
        End Set
    End Property

    ''' <summary>
    ''' Every assignment through this property clears FrictionDataSetDefaultSetByUser, including
    ''' those made by SetFrictionDataSetAsDefault and ModifyFrictionDataSet.
    ''' </summary>
    Public Property FrictionDataSetDefault() As String
        Get
            FrictionDataSetDefault = mvarFrictionDataSetDefault
        End Get
        Set(ByVal Value As String)
            mvarFrictionDataSetDefault = Value
            FrictionDataSetDefaultSetByUser = False
        End Set
    End Property

    ''' <summary>
    ''' With BuildDBIndex below 0 every database counts, so with Origin -1 too this is the total.
    ''' </summary>
    Public ReadOnly Property NumFrictionDataSets(Optional ByVal BuildDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            Dim LocalNumFrictionDataSets As Integer
            Dim Index As Integer

            If BuildDBIndex < 0 And Origin = -1 Then
                LocalNumFrictionDataSets = mvarNumFrictionDataSets
            Else
                LocalNumFrictionDataSets = 0
                For Index = 1 To mvarNumFrictionDataSets
                    If (mvarFrictionSourceDBIndex(Index) = BuildDBIndex Or BuildDBIndex < 0) And (Origin = mvarFrictionDataStructureOrigin(Index) Or Origin = -1) Then
                        LocalNumFrictionDataSets = LocalNumFrictionDataSets + 1
                    End If
                Next Index
            End If

            Return LocalNumFrictionDataSets
        End Get
    End Property

    Public ReadOnly Property FrictionModel(ByVal Index As Integer) As Integer
        Get
            Return mvarFrictionModel(Index)
        End Get
    End Property

    Public ReadOnly Property FrictionSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarFrictionSourceDBIndex(Index)
        End Get
    End Property

    Public ReadOnly Property FrictionValue(ByVal Index As Integer) As Single
        Get
            Return mvarFrictionValue(Index)
        End Get
    End Property

    Public ReadOnly Property FrictionValueUnits(ByVal Index As Integer) As String
        Get
            Return mvarFrictionValueUnits(Index)
        End Get
    End Property

    Public ReadOnly Property FrictionDescription(ByVal Index As Integer) As String
        Get
            Return mvarFrictionDescription(Index)
        End Get
    End Property

    Public ReadOnly Property FrictionDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            Return mvarFrictionDataStructureOrigin(Index)
        End Get
    End Property

    ''' <summary>
    ''' Scans all friction sets, from every database, for an exact description match.
    ''' </summary>
    Public Function IsDuplicateFrictionName(ByRef NewFrictionName As String) As Boolean
        Dim Index As Integer

        IsDuplicateFrictionName = False
        For Index = 1 To NumFrictionDataSets(-1, -1)
            If NewFrictionName = FrictionDescription(Index) Then
                IsDuplicateFrictionName = True
                Exit For
            End If
        Next Index
    End Function

    ''' <summary>
    ''' Friction counterpart of RemoveInsulationDataSet. Here the arrays are resized even when the
    ''' count reaches 0, which leaves only slot 0 rather than erasing them.
    ''' </summary>
    Public Function RemoveFrictionDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        Dim Index, DataSetIndex As Integer
        Dim DatasetDeleted, RemoveFailure As Boolean

        RemoveFrictionDataSet = False

        DataSetIndex = FrictionDataSetIndex(DataSetDescription, SourceDBIndex)
        If DataSetIndex = 0 Then
            Exit Function
        End If
        If SourceDBIndex = -1 Then
        ElseIf Not mvarFrictionSourceDBIndex(DataSetIndex) = SourceDBIndex Then
            Exit Function
        End If

        For Index = DataSetIndex To mvarNumFrictionDataSets - 1
            mvarFrictionDescription(Index) = mvarFrictionDescription(Index + 1)
            mvarFrictionModel(Index) = mvarFrictionModel(Index + 1)
            mvarFrictionSourceDBIndex(Index) = mvarFrictionSourceDBIndex(Index + 1)
            mvarFrictionDataStructureOrigin(Index) = mvarFrictionDataStructureOrigin(Index + 1)
            mvarFrictionValue(Index) = mvarFrictionValue(Index + 1)
            mvarFrictionValueUnits(Index) = mvarFrictionValueUnits(Index + 1)
        Next Index
        mvarNumFrictionDataSets = mvarNumFrictionDataSets - 1
        ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
        ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
        ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
        ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
        ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
        ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)
        RemoveFrictionDataSet = True

        RemoveFailure = False
        ' As with insulation, a failing type turns the result to False but does not restore the
        ' set already removed from this size.
        For Index = 1 To NumTypes
            DatasetDeleted = PipeType(Index).RemoveFrictionDataSet(DataSetDescription, SourceDBIndex)
            If Not DatasetDeleted Then RemoveFailure = True
        Next Index
        If RemoveFailure Then RemoveFrictionDataSet = False

    End Function


End Class
