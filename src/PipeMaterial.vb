' Holds one pipe material: its pipe sizes, its named friction and insulation data sets kept in
' 1-based parallel arrays, five physical properties stored as curve-fit constants, and an optional
' raw data set. Data arrives as comma-separated lines. AddFrictionModels, AddInsulationModels and
' ParsePhysicalProperties each find their own block in the same line, merge new entries into the
' arrays, and the first two also pass the line on to every size so the sizes hold matching sets.
' BuildData writes that layout back, filtered by source database and origin, and PrintAllElements
' writes the material line, then each size's line, then each type schedule's line. Modify and
' remove operations change the material's arrays first and then repeat the change on every size,
' while default set names are chosen by comparing the source level of the databases that define
' them.
Option Strict Off
Option Explicit On

Imports System.Text


''' <summary>
''' Sizes, friction sets and insulation sets are all addressed from 1, leaving slot 0 of each array
''' unused, so 0 can serve as the not-found result of the index lookups.
''' </summary>
Friend Class PipeMaterial

    ''' <summary>
    ''' Starts at -1 in Class_Initialize_Renamed; nothing else in this class assigns it.
    ''' </summary>
    Public MSTSourceDBIndex As Integer

    ''' <summary>
    ''' Copied into each size's and type schedule's MaterialName by RenamePipeMaterial and into new
    ''' sizes by AddNewSize; assigning Name directly changes only this field and leaves those copies
    ''' as they were.
    ''' </summary>
    Private mvarName As String 'local copy
    ''' <summary>
    ''' After any add or delete the upper bound of mvarPipeSize equals this count; at construction
    ''' the bound is 1 while the count is 0.
    ''' </summary>
    Private mvarNumSizes As Integer
    ''' <summary>
    ''' Slot 1 holds a placeholder PipeSize from construction until AddNewSize puts the first real
    ''' size there.
    ''' </summary>
    Private mvarPipeSize() As PipeSize

    ' Friction factor variables
    Private mvarFrictionDescription() As String
    ''' <summary>
    ''' This and the other friction arrays run parallel to mvarFrictionDescription: entry i of each
    ''' describes data set i, for i from 1 to mvarNumFrictionDataSets, so every insertion, removal
    ''' and ReDim must touch all six together.
    ''' </summary>
    Private mvarFrictionModel() As Integer
    ''' <summary>
    ''' Database index the set came from; lookups with a negative SourceDBIndex ignore it, and
    ''' BuildData uses it to write only one database's sets.
    ''' </summary>
    Private mvarFrictionSourceDBIndex() As Integer
    ''' <summary>
    ''' Origin code of each set; AddFrictionModels stores 0 for every set it adds, and
    ''' NumFrictionDataSets and BuildData filter on it, with -1 matching any origin.
    ''' </summary>
    Private mvarFrictionDataStructureOrigin() As Integer
    ''' <summary>
    ''' Written and parsed as the third field of each four-field set entry: name, model, value,
    ''' units.
    ''' </summary>
    Private mvarFrictionValue() As Single
    Private mvarFrictionValueUnits() As String
    ''' <summary>
    ''' Name of the default friction set; empty until SetFrictionDataSetAsDefault picks one, and
    ''' renamed along with its set by ModifyFrictionDataSet.
    ''' </summary>
    Private mvarFrictionDataSetDefault As String
    Private mvarNumFrictionDataSets As Integer

    ''' <summary>
    ''' Cleared by every assignment to FrictionDataSetDefault; while True, BuildData still writes
    ''' the line even when no friction or insulation set passes its filter.
    ''' </summary>
    Public FrictionDataSetDefaultSetByUser As Boolean

    ''' <summary>
    ''' Written as the first field of the line; a nonzero value adds four empty fields ahead of the
    ''' friction block, and AddNewSize copies it into each new size as MaterialGeometry.
    ''' </summary>
    Public Geometry As Integer

    '  Physical property variables
    Private mvarNumPhysicalPropertyTypes As Integer
    ''' <summary>
    ''' The per-property arrays are indexed 0 to 4 by property type, matching the five property
    ''' entries BuildData writes.
    ''' </summary>
    Private mvarPropertyUnits() As String
    Private mvarCurveFitType() As Integer
    Private mvarNumCurveFitConsts() As Integer
    ''' <summary>
    ''' Rows are property types and columns are constant positions; Class_Initialize_Renamed leaves
    ''' it 5 by 5, so at most five constants per property fit.
    ''' </summary>
    Private mvarCurveFitConstant(,) As Single
    ''' <summary>
    ''' Starts as "None" and, like MaxTemp and MinTemp, is overwritten by ParsePhysicalProperties
    ''' whenever a line reaches the physical property block.
    ''' </summary>
    Public TemperatureUnits As String
    Public MaxTemp As Single
    Public MinTemp As Single

    ' insulation variables
    Private mvarInsulationDescription() As String
    ''' <summary>
    ''' Parallel to mvarInsulationDescription in the same way as the friction arrays, with seven
    ''' arrays here including the derived thickness in feet; this one holds the database name that
    ''' InsulationDatabaseNameAppend puts in parentheses.
    ''' </summary>
    Private mvarInsulationDatabase() As String
    Private mvarInsulationSourceDBIndex() As Integer
    Private mvarInsulationDataStructureOrigin() As Integer
    ''' <summary>
    ''' Thickness in the units stored alongside it, as parsed or as given to
    ''' ModifyInsulationDataSet.
    ''' </summary>
    Private mvarInsulationThickness() As Single
    Private mvarInsulationThicknessUnits() As String
    Private mvarInsulationDataSetDefault As String
    ''' <summary>
    ''' Count of insulation sets; it is also the upper bound of each insulation array after any add
    ''' or remove that leaves sets behind.
    ''' </summary>
    Private mvarNumInsulationDateSets As Integer
    Public InsulationDataSetDefaultSetByUser As Boolean
    ''' <summary>
    ''' Derived from thickness and units by SetInsulationThickness; it has to be recomputed whenever
    ''' either changes, as ModifyInsulationDataSet and AddInsulationModels do.
    ''' </summary>
    Private mvarInsulationThicknessFeet() As Single

    ' raw data
    Private mvarNumRawDataSets As Integer
    ''' <summary>
    ''' Only one RawDataSet object is kept, even when the count parsed from a line is larger than 1.
    ''' </summary>
    Private mvarRawDataSet As RawDataSet

    ' version numbers
    Private mvarInsulationVersion As Integer
    ''' <summary>
    ''' Both version numbers are fixed at construction and written ahead of the insulation and
    ''' physical property blocks; the parsers step over those fields without storing them.
    ''' </summary>
    Private mvarPhysPropVersion As Integer

    ' associates a physical property type with the closest unit family
    Public Function InterpolatedColumn(ByRef propertyIndex As Integer) As Integer
        ' Returns 1 for viscosity; every other property index falls through, and the function
        ' returns the Integer default 0.
        Select Case propertyIndex
            Case pipeMaterialPropertyEnum.pipeMaterialPropertyViscosity
                InterpolatedColumn = 1
        End Select
    End Function

    ' curve fit constants
    Default Public Property CurveFitConstant(ByVal PropertyType As Integer, ByVal Index As Integer) As Single
        Get
            ' A read outside 0 to NumCurveFitConsts-1 returns 0 instead of reading the array; when
            ' EXE_Mode is set, any runtime error here is skipped.
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index < NumCurveFitConsts(PropertyType) Then
                CurveFitConstant = mvarCurveFitConstant(PropertyType, Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            ' A position at or past the current count is set to 0 rather than to Value, so callers
            ' must raise NumCurveFitConsts before writing new constants, as
            ' CopyMeFromPhysicalProperties does.
            If Index >= 0 And Index < NumCurveFitConsts(PropertyType) Then
                mvarCurveFitConstant(PropertyType, Index) = Value
            Else
                mvarCurveFitConstant(PropertyType, Index) = 0
            End If
        End Set
    End Property

    ' associates a physical property type with a physical property
    Public ReadOnly Property PhysicalPropertyIsUsed(ByVal propertyIndex As Integer) As Boolean
        Get
            ' Only F_Theta and values outside the listed cases return False;
            ' DisplayMaterialInfoInListBox shows nothing for those properties.
            Select Case propertyIndex
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyDensity
                    PhysicalPropertyIsUsed = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyViscosity
                    PhysicalPropertyIsUsed = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyVaporPressure
                    PhysicalPropertyIsUsed = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertySurfaceTension
                    PhysicalPropertyIsUsed = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyF_Theta
                    PhysicalPropertyIsUsed = False
            End Select
        End Get
    End Property

    ' associates a physical property type with a physical property
    Public ReadOnly Property PhysicalPropertyIsPolynomial(ByVal propertyIndex As Integer) As Boolean
        Get
            ' DisplayMaterialInfoInListBox shows polynomial properties according to their
            ' CurveFitType and shows the others as a single constant; unlisted values return
            ' False.
            Select Case propertyIndex
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyDensity
                    PhysicalPropertyIsPolynomial = False
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyViscosity
                    PhysicalPropertyIsPolynomial = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyVaporPressure
                    PhysicalPropertyIsPolynomial = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertySurfaceTension
                    PhysicalPropertyIsPolynomial = True
                Case pipeMaterialPropertyEnum.pipeMaterialPropertyF_Theta
                    PhysicalPropertyIsPolynomial = False
            End Select
        End Get
    End Property

    ' friction default property
    Public Property FrictionDataSetDefault() As String
        Get
            FrictionDataSetDefault = mvarFrictionDataSetDefault
        End Get
        Set(ByVal Value As String)
            ' Every assignment clears the user flag, including the automatic choices made by
            ' SetFrictionDataSetAsDefault and the follow-up rename in ModifyFrictionDataSet.
            mvarFrictionDataSetDefault = Value
            FrictionDataSetDefaultSetByUser = False
        End Set
    End Property

    ' insulation default property
    Public Property InsulationDataSetDefault() As String
        Get
            InsulationDataSetDefault = mvarInsulationDataSetDefault
        End Get

        Set(ByVal Value As String)
            ' Clears the user flag on every assignment, just as the friction default does.
            mvarInsulationDataSetDefault = Value
            InsulationDataSetDefaultSetByUser = False
        End Set
    End Property

    ' friction data set property
    Public ReadOnly Property FrictionDescription(ByVal Index As Integer) As String
        Get
            ' Index is 1-based and not range-checked: 0 reads the unused slot, and values past the
            ' count raise an error.
            FrictionDescription = mvarFrictionDescription(Index)
        End Get
    End Property

    ' insulation data set property
    Public ReadOnly Property InsulationDescription(ByVal Index As Integer) As String
        Get
            InsulationDescription = mvarInsulationDescription(Index)
        End Get
    End Property

    ' friction data set cv model property
    Public ReadOnly Property FrictionModel(ByVal Index As Integer) As Integer
        Get
            ' Model number of the set, read as the integer field right after the set name in the
            ' line.
            FrictionModel = mvarFrictionModel(Index)
        End Get
    End Property

    ' insulation database property
    Public ReadOnly Property InsulationDatabase(ByVal Index As Integer) As String
        Get
            ' Database name parsed as the second field of each insulation set entry.
            InsulationDatabase = mvarInsulationDatabase(Index)
        End Get
    End Property

    ' friction database property
    Public ReadOnly Property FrictionSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            FrictionSourceDBIndex = mvarFrictionSourceDBIndex(Index)
        End Get
    End Property

    ' insulation database property
    Public ReadOnly Property InsulationSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            InsulationSourceDBIndex = mvarInsulationSourceDBIndex(Index)
        End Get
    End Property

    ' friction value property
    Public ReadOnly Property FrictionValue(ByVal Index As Integer) As Single
        Get
            FrictionValue = mvarFrictionValue(Index)
        End Get
    End Property

    ' insualation data set thickness property
    Public ReadOnly Property InsulationThickness(ByVal Index As Integer) As Single
        Get
            ' Thickness in its stored units; InsulationThicknessFeet holds the converted value.
            InsulationThickness = mvarInsulationThickness(Index)
        End Get
    End Property

    ' friction value units property
    Public ReadOnly Property FrictionValueUnits(ByVal Index As Integer) As String
        Get
            FrictionValueUnits = mvarFrictionValueUnits(Index)
        End Get
    End Property

    ' insulation data set thickness units property
    Public ReadOnly Property InsulationThicknessUnits(ByVal Index As Integer) As String
        Get
            InsulationThicknessUnits = mvarInsulationThicknessUnits(Index)
        End Get
    End Property

    ' origin property
    Public ReadOnly Property FrictionDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            FrictionDataStructureOrigin = mvarFrictionDataStructureOrigin(Index)
        End Get
    End Property

    ' origin property
    Public ReadOnly Property InsulationDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            InsulationDataStructureOrigin = mvarInsulationDataStructureOrigin(Index)
        End Get
    End Property

    ' pipe size array
    Public Property PipeSize(ByVal Index As Integer) As PipeSize
        Get
            If EXE_Mode Then On Error Resume Next
            ' There is no check against NumSizes, so before any size is added slot 1 returns the
            ' placeholder from construction.
            PipeSize = mvarPipeSize(Index)
        End Get
        Set(ByVal Value As PipeSize)
            If EXE_Mode Then On Error Resume Next
            ' Replacing a slot changes neither NumSizes nor the new object's MaterialName.
            mvarPipeSize(Index) = Value
        End Set
    End Property

    ' Size property
    Public ReadOnly Property NumSizes() As Integer
        Get
            NumSizes = mvarNumSizes
        End Get
    End Property

    ' name of pipe material
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal value As String)
            mvarName = value
        End Set
    End Property

    ' number of friction data sets
    Public ReadOnly Property NumFrictionDataSets(Optional ByVal BuildDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            ' A negative BuildDBIndex counts every database, so with Origin -1 too this is the
            ' total. An Origin of -1 matches any origin.
            If BuildDBIndex < 0 And Origin = -1 Then
                NumFrictionDataSets = mvarNumFrictionDataSets

            Else
                Dim NumDataSets, FrictionDataSetIndex As Integer
                NumDataSets = 0
                For FrictionDataSetIndex = 1 To mvarNumFrictionDataSets
                    ' Example: three sets with database indexes 1, 2, 2 and origins 0, 0, 1; a
                    ' call with BuildDBIndex 2 and Origin 0 counts only the second set and returns
                    ' 1.
                    If (mvarFrictionSourceDBIndex(FrictionDataSetIndex) = BuildDBIndex Or BuildDBIndex < 0) And (Origin = mvarFrictionDataStructureOrigin(FrictionDataSetIndex) Or Origin = -1) Then
                        NumDataSets = NumDataSets + 1
                    End If
                Next FrictionDataSetIndex

                NumFrictionDataSets = NumDataSets

            End If
        End Get
    End Property

    ' number of insulation data sets
    Public ReadOnly Property NumInsulationDataSets(Optional ByVal BuildDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            ' A negative BuildDBIndex counts every database, so with Origin -1 too this is the
            ' total. An Origin of -1 matches any origin.
            If BuildDBIndex < 0 And Origin = -1 Then
                NumInsulationDataSets = mvarNumInsulationDateSets

            Else
                Dim NumDataSets, InsulationDataSetIndex As Integer
                NumDataSets = 0
                For InsulationDataSetIndex = 1 To mvarNumInsulationDateSets
                    ' BuildData writes this count just ahead of the insulation entries its own
                    ' loop selects.
                    If (mvarInsulationSourceDBIndex(InsulationDataSetIndex) = BuildDBIndex Or BuildDBIndex < 0) And (Origin = mvarInsulationDataStructureOrigin(InsulationDataSetIndex) Or Origin = -1) Then
                        NumDataSets = NumDataSets + 1
                    End If
                Next InsulationDataSetIndex

                NumInsulationDataSets = NumDataSets

            End If
        End Get
    End Property

    ' unit property for a physical property
    Public Property PropertyUnits(ByVal PropertyType As Integer) As String
        Get
            ' PropertyType must lie in 0 to 4, the bounds set by Class_Initialize_Renamed.
            PropertyUnits = mvarPropertyUnits(PropertyType)
        End Get
        Set(ByVal Value As String)
            mvarPropertyUnits(PropertyType) = Value
        End Set
    End Property

    ' curve fit type for a physical property
    Public Property CurveFitType(ByVal PropertyType As Integer) As Integer
        Get
            CurveFitType = mvarCurveFitType(PropertyType)
        End Get
        Set(ByVal Value As Integer)
            mvarCurveFitType(PropertyType) = Value
        End Set
    End Property

    ' number of curvefit constants for a physical property
    Public Property NumCurveFitConsts(ByVal PropertyType As Integer) As Integer
        Get
            NumCurveFitConsts = mvarNumCurveFitConsts(PropertyType)
        End Get
        Set(ByVal Value As Integer)
            ' Only the count changes: constants beyond a lowered count stay in the array, and the
            ' constant array has five columns for each property.
            mvarNumCurveFitConsts(PropertyType) = Value
        End Set
    End Property

    ' number of raw data sets for liquid
    Public ReadOnly Property NumRawDataSets() As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property

    ' raw data objects
    Public Property RawDataSet() As RawDataSet
        Get
            If EXE_Mode Then On Error Resume Next
            ' Returns the held object itself, so a caller's changes affect this material.
            RawDataSet = mvarRawDataSet
        End Get
        Set(ByVal Value As RawDataSet)
            If EXE_Mode Then On Error Resume Next
            ' Assigning an object leaves mvarNumRawDataSets unchanged, so BuildData writes the set
            ' only after ParsePhysicalProperties or CreateRawDataSet has made the count positive.
            mvarRawDataSet = Value
        End Set
    End Property

    ' Property for thickness in feet
    Public ReadOnly Property InsulationThicknessFeet(ByVal Index As Integer) As Single
        Get
            ' Zero when the set's units were not recognized by UnitsExist.
            InsulationThicknessFeet = mvarInsulationThicknessFeet(Index)
        End Get
    End Property

    ' modify a friction loss data set
    Public Function ModifyFrictionDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalFrictionValue As Single, ByRef LocalFrictionValueUnits As String, ByRef LocalFrictionModel As Integer) As Boolean

        ' The old name is searched across all databases; 0 means there is no such set, and nothing
        ' changes.
        Dim DataSetIndex As Integer = FrictionDataSetIndex(OldDataSetName)
        If DataSetIndex = 0 Then
            Return False
        End If

        ' Keeping the same name skips the duplicate check, which would otherwise find the set
        ' itself and refuse the change.
        If OldDataSetName = NewDataSetName Then
            ' no problem
        ElseIf IsDuplicateFrictionName(NewDataSetName) Then
            Return False
        End If

        ' data set exists, modify it
        ModifyFrictionDataSet = True
        ' Only the name, value, units and model change; the set's source database and origin stay
        ' as they were.
        mvarFrictionDescription(DataSetIndex) = NewDataSetName
        ' The default follows the rename so it keeps naming an existing set; assigning through the
        ' property also clears FrictionDataSetDefaultSetByUser.
        If FrictionDataSetDefault = OldDataSetName Then
            FrictionDataSetDefault = NewDataSetName
        End If
        mvarFrictionValue(DataSetIndex) = LocalFrictionValue
        mvarFrictionValueUnits(DataSetIndex) = LocalFrictionValueUnits
        mvarFrictionModel(DataSetIndex) = LocalFrictionModel

        ' modify any data sets in any sizes
        Dim PipeSizeCounter As Integer
        Dim DummyFlag As Boolean

        For PipeSizeCounter = 1 To NumSizes
            ' Each size applies the same change, but its result is discarded, so the function
            ' returns True even when a size has no set of that name.
            DummyFlag = PipeSize(PipeSizeCounter).ModifyFrictionDataSet(OldDataSetName, NewDataSetName, LocalFrictionValue, LocalFrictionValueUnits, LocalFrictionModel)
        Next PipeSizeCounter

    End Function

    ' modify an insulation data set
    Public Function ModifyInsulationDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalInsulationThickness As Single, ByRef LocalInsulationThicknessUnits As String, ByRef LocalInsulationDatabase As String) As Boolean

        ' check if the insulation data set already exists
        Dim DataSetIndex As Integer = InsulationDataSetIndex(OldDataSetName)
        ' Same lookup and rename rules as ModifyFrictionDataSet, applied to the insulation arrays.
        If DataSetIndex = 0 Then
            Return False
        End If

        If OldDataSetName = NewDataSetName Then
            ' no problem
        ElseIf IsDuplicateInsulationName(NewDataSetName) Then
            Return False
        End If

        ' data set exists, modify it

        ModifyInsulationDataSet = True
        mvarInsulationDescription(DataSetIndex) = NewDataSetName
        If InsulationDataSetDefault = OldDataSetName Then
            InsulationDataSetDefault = NewDataSetName
        End If
        mvarInsulationThickness(DataSetIndex) = LocalInsulationThickness
        mvarInsulationThicknessUnits(DataSetIndex) = LocalInsulationThicknessUnits
        ' Runs after both the thickness and the units have been replaced, so the feet value is
        ' converted from the new pair.
        SetInsulationThickness(DataSetIndex)
        mvarInsulationDatabase(DataSetIndex) = LocalInsulationDatabase

        ' modify any data sets in any sizes
        Dim PipeSizeCounter As Integer
        Dim DummyFlag As Boolean

        For PipeSizeCounter = 1 To NumSizes
            ' Each size repeats the change; as with friction, the size results do not affect the
            ' return value.
            DummyFlag = PipeSize(PipeSizeCounter).ModifyInsulationDataSet(OldDataSetName, NewDataSetName, LocalInsulationThickness, LocalInsulationThicknessUnits, LocalInsulationDatabase)
        Next PipeSizeCounter

    End Function

    ' is duplicate friction data set
    Public Function IsDuplicateFrictionName(ByRef NewFrictionName As String) As Boolean

        Dim FrictionDataSetIndex As Integer

        ' is the name a duplicate?
        IsDuplicateFrictionName = False
        ' NumFrictionDataSets with no arguments is the total across all databases and origins, so
        ' a name used by any set counts as a duplicate.
        Dim NumberOfNames As Integer = NumFrictionDataSets()
        For FrictionDataSetIndex = 1 To NumberOfNames
            If NewFrictionName = FrictionDescription(FrictionDataSetIndex) Then
                IsDuplicateFrictionName = True
                Exit For
            End If
        Next

    End Function

    ' is duplicate insulation data set
    Public Function IsDuplicateInsulationName(ByRef NewInsulationName As String) As Boolean

        Dim InsulationDataSetIndex As Integer

        ' is the name a duplicate?
        IsDuplicateInsulationName = False
        ' Counts every insulation set regardless of database, as in the friction check.
        Dim NumberOfNames As Integer = NumInsulationDataSets()
        For InsulationDataSetIndex = 1 To NumberOfNames
            If NewInsulationName = InsulationDescription(InsulationDataSetIndex) Then
                IsDuplicateInsulationName = True
                Exit For
            End If
        Next

    End Function

    ' remove a friction loss data set
    Public Function RemoveFrictionDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        Dim DataSetIndex As Integer
        Dim PipeSizeDataSetIndex As Integer
        Dim OtherDataSetFailure As Boolean
        Dim LocalSuccess As Boolean

        ' initialize
        RemoveFrictionDataSet = False

        ' check if the friction data set already exists
        DataSetIndex = FrictionDataSetIndex(DataSetDescription, SourceDBIndex)
        ' With SourceDBIndex -1 every database is searched; any other value finds only a set from
        ' that database.
        If DataSetIndex = 0 Then
            Exit Function
        End If

        ' check if the database index is correct
        If SourceDBIndex = -1 Then
            ' database index not relevant
        ElseIf Not mvarFrictionSourceDBIndex(DataSetIndex) = SourceDBIndex Then
            Exit Function
        End If

        ' data set exists, delete it

        For PipeSizeDataSetIndex = DataSetIndex To mvarNumFrictionDataSets - 1
            ' Every later entry moves down one slot across all six arrays. Example: sets A, B, C
            ' with B removed (index 2): the loop runs once, copying C into slot 2, the count drops
            ' to 2 and the arrays shrink to upper bound 2.
            mvarFrictionDescription(PipeSizeDataSetIndex) = mvarFrictionDescription(PipeSizeDataSetIndex + 1)
            mvarFrictionModel(PipeSizeDataSetIndex) = mvarFrictionModel(PipeSizeDataSetIndex + 1)
            mvarFrictionSourceDBIndex(PipeSizeDataSetIndex) = mvarFrictionSourceDBIndex(PipeSizeDataSetIndex + 1)
            mvarFrictionDataStructureOrigin(PipeSizeDataSetIndex) = mvarFrictionDataStructureOrigin(PipeSizeDataSetIndex + 1)
            mvarFrictionValue(PipeSizeDataSetIndex) = mvarFrictionValue(PipeSizeDataSetIndex + 1)
            mvarFrictionValueUnits(PipeSizeDataSetIndex) = mvarFrictionValueUnits(PipeSizeDataSetIndex + 1)
        Next PipeSizeDataSetIndex
        mvarNumFrictionDataSets = mvarNumFrictionDataSets - 1
        ' When the last set goes, the arrays are erased to Nothing rather than shrunk to bound 0;
        ' ReDim Preserve in AddFrictionModels can recreate them later.
        If mvarNumFrictionDataSets > 0 Then
            ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)
        Else
            Erase mvarFrictionDescription
            Erase mvarFrictionModel
            Erase mvarFrictionSourceDBIndex
            Erase mvarFrictionDataStructureOrigin
            Erase mvarFrictionValue
            Erase mvarFrictionValueUnits
        End If

        ' The material's own removal has already happened here; False is still returned if any
        ' size fails to remove the same name.
        RemoveFrictionDataSet = True
        OtherDataSetFailure = False
        For PipeSizeDataSetIndex = 1 To NumSizes
            ' Each size gets the same description and database filter.
            LocalSuccess = PipeSize(PipeSizeDataSetIndex).RemoveFrictionDataSet(DataSetDescription, SourceDBIndex)
            If (Not LocalSuccess) Then OtherDataSetFailure = True
        Next PipeSizeDataSetIndex
        If OtherDataSetFailure Then
            RemoveFrictionDataSet = False
        End If

    End Function

    ' remove an insulation data set
    Public Function RemoveInsulationDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        Dim DataSetIndex As Integer
        Dim PipeSizeDataSetIndex As Integer
        Dim OtherDataSetFailure As Boolean
        Dim LocalSuccess As Boolean

        ' initialize
        RemoveInsulationDataSet = False

        ' check if the insulation data set already exists
        DataSetIndex = InsulationDataSetIndex(DataSetDescription, SourceDBIndex)
        ' Same lookup and database filter as RemoveFrictionDataSet.
        If DataSetIndex = 0 Then
            Exit Function
        End If

        ' check if the database index is correct
        If SourceDBIndex = -1 Then
            ' database index not relevant
        ElseIf Not mvarInsulationSourceDBIndex(DataSetIndex) = SourceDBIndex Then
            Exit Function
        End If

        ' data set exists, delete it

        For PipeSizeDataSetIndex = DataSetIndex To mvarNumInsulationDateSets - 1
            ' Seven arrays shift here; the feet value is copied along with its entry rather than
            ' recomputed.
            mvarInsulationDescription(PipeSizeDataSetIndex) = mvarInsulationDescription(PipeSizeDataSetIndex + 1)
            mvarInsulationDatabase(PipeSizeDataSetIndex) = mvarInsulationDatabase(PipeSizeDataSetIndex + 1)
            mvarInsulationSourceDBIndex(PipeSizeDataSetIndex) = mvarInsulationSourceDBIndex(PipeSizeDataSetIndex + 1)
            mvarInsulationDataStructureOrigin(PipeSizeDataSetIndex) = mvarInsulationDataStructureOrigin(PipeSizeDataSetIndex + 1)
            mvarInsulationThickness(PipeSizeDataSetIndex) = mvarInsulationThickness(PipeSizeDataSetIndex + 1)
            mvarInsulationThicknessUnits(PipeSizeDataSetIndex) = mvarInsulationThicknessUnits(PipeSizeDataSetIndex + 1)
            mvarInsulationThicknessFeet(PipeSizeDataSetIndex) = mvarInsulationThicknessFeet(PipeSizeDataSetIndex + 1)
        Next PipeSizeDataSetIndex
        mvarNumInsulationDateSets = mvarNumInsulationDateSets - 1
        ' As with friction, removing the last set erases all seven arrays to Nothing.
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
        OtherDataSetFailure = False
        For PipeSizeDataSetIndex = 1 To NumSizes
            ' The return value becomes False when any size fails to remove the set, though the
            ' material's own copy is already gone.
            LocalSuccess = PipeSize(PipeSizeDataSetIndex).RemoveInsulationDataSet(DataSetDescription, SourceDBIndex)
            If (Not LocalSuccess) Then OtherDataSetFailure = True
        Next PipeSizeDataSetIndex
        If OtherDataSetFailure Then
            RemoveInsulationDataSet = False
        End If

    End Function

    ''' <summary>
    ''' Renames the material and writes the new name into every size and every type schedule under
    ''' each size, keeping their MaterialName copies in step with mvarName.
    ''' </summary>
    Public Sub RenamePipeMaterial(ByRef NewName As String)

        Dim PipeTypeScheduleIndex As Integer
        Dim PipeSizeIndex As Integer
        Dim LocalPipeSize As PipeSize
        Dim LocalPipeTypeSchedule As PipeTypeSchedule

        mvarName = NewName
        For PipeSizeIndex = 1 To NumSizes
            LocalPipeSize = PipeSize(PipeSizeIndex)
            LocalPipeSize.MaterialName = NewName
            For PipeTypeScheduleIndex = 1 To LocalPipeSize.NumTypes
                LocalPipeTypeSchedule = LocalPipeSize.PipeType(PipeTypeScheduleIndex)
                LocalPipeTypeSchedule.MaterialName = NewName
                LocalPipeTypeSchedule = Nothing
            Next PipeTypeScheduleIndex
            LocalPipeSize = Nothing
        Next PipeSizeIndex

    End Sub

    ' looks for particular friction data set
    Private Function SpecificFrictionDataSetExists(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        ' Called without a SourceDBIndex, as AddFrictionModels does, a name held by any database
        ' counts as existing, so it blocks a second set of that name.
        If FrictionDataSetIndex(FrictionDataSet, SourceDBIndex) = 0 Then
            SpecificFrictionDataSetExists = False
        Else
            SpecificFrictionDataSetExists = True
        End If

    End Function

    ' looks for particular insulation data set
    Private Function SpecificInsulationDataSetExists(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean

        ' Same rule as the friction check: with the default -1, any database's set of that name
        ' counts.
        If InsulationDataSetIndex(InsulationDataSet, SourceDBIndex) = 0 Then
            SpecificInsulationDataSetExists = False
        Else
            SpecificInsulationDataSetExists = True
        End If

    End Function

    ' index of friction data set
    Public Function FrictionDataSetIndex(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Integer

        Dim UserIndex As Integer

        ' 0 signals not found; valid results start at 1, which is why slot 0 of the arrays is
        ' never filled.
        FrictionDataSetIndex = 0
        For UserIndex = 1 To mvarNumFrictionDataSets
            ' A negative SourceDBIndex matches every database; the first matching description in
            ' array order wins.
            If mvarFrictionSourceDBIndex(UserIndex) = SourceDBIndex Or SourceDBIndex < 0 Then
                If mvarFrictionDescription(UserIndex) = FrictionDataSet Then
                    FrictionDataSetIndex = UserIndex
                    Exit For
                End If
            End If
        Next UserIndex

    End Function

    ' choose the highest level MST that defines a friction data set in the given pipe material
    Private Sub SetFrictionDataSetAsDefault(ByRef ProposedDataSetDefault As String, Optional ByRef SourceDBIndex As Integer = 2, Optional ByRef DataStructureOrigin As Integer = 0)

        Dim ProposedIndex As Integer
        Dim OldIndex As Integer
        Dim OldSourceLevel As Integer
        Dim NewSourceLevel As Integer

        ' the proposed default data set is the first in a list of selected data sets

        If String.IsNullOrEmpty(mvarFrictionDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' choose the first data set in the list
            If mvarNumFrictionDataSets > 0 Then
                ' Neither a current default nor a proposal: the first set in the list becomes the
                ' default, or nothing changes when the list is empty.
                FrictionDataSetDefault = mvarFrictionDescription(1)
            End If
        ElseIf String.IsNullOrEmpty(mvarFrictionDataSetDefault) And Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' No current default but a proposal: it is taken if a set of that name exists in any
            ' database, otherwise the first set in the list is used.
            If SpecificFrictionDataSetExists(ProposedDataSetDefault) Then
                ' it exists, choose it
                FrictionDataSetDefault = ProposedDataSetDefault
            Else
                ' it doesn't exist, choose the first data set in the list
                If mvarNumFrictionDataSets > 0 Then
                    FrictionDataSetDefault = mvarFrictionDescription(1)
                End If
            End If
        ElseIf Not String.IsNullOrEmpty(mvarFrictionDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' keep the existing data set default
        ElseIf Not SpecificFrictionDataSetExists(ProposedDataSetDefault) Then
            ' no effect on default data set
        Else

            ' get the database source level of both of the data sets
            OldIndex = FrictionDataSetIndex(mvarFrictionDataSetDefault)
            ' Reached only when both names are set and the proposal exists; the DBSourceType of
            ' each set's source database decides between them.
            OldSourceLevel = ComponentData.DatabaseObj(mvarFrictionSourceDBIndex(OldIndex)).DBSourceType
            ProposedIndex = FrictionDataSetIndex(ProposedDataSetDefault)
            NewSourceLevel = ComponentData.DatabaseObj(mvarFrictionSourceDBIndex(ProposedIndex)).DBSourceType

            ' OldIndex 0 means the current default no longer names any set, so the proposal
            ' replaces it.
            If OldIndex = 0 Then
                FrictionDataSetDefault = ProposedDataSetDefault
            Else
                ' Equal levels keep the current default; a proposal at level 2 always wins; a
                ' current default at level 2 is kept against any other level.
                If NewSourceLevel = OldSourceLevel Then
                ElseIf NewSourceLevel = 2 Then
                    FrictionDataSetDefault = ProposedDataSetDefault
                ElseIf OldSourceLevel = 2 Then
                Else
                    ' Otherwise the proposal wins only at level 3 or above and from a database
                    ' with a larger index. Example: current default from database 3 at level 3,
                    ' proposal from database 5 at level 4: the levels differ, neither is 2, and 5
                    ' > 3, so the proposal becomes the default.
                    If NewSourceLevel >= 3 Then
                        ' choose the data set of higher access (of higher authority)
                        If (mvarFrictionSourceDBIndex(ProposedIndex) > mvarFrictionSourceDBIndex(OldIndex)) Then
                            FrictionDataSetDefault = ProposedDataSetDefault
                        End If
                    End If
                End If
            End If

        End If

    End Sub

    ' choose the highest level MST that defines an insulation data set in the given pipe material
    Private Sub SetInsulationDataSetAsDefault(ByRef ProposedDataSetDefault As String, Optional ByRef SourceDBIndex As Integer = 2, Optional ByRef DataStructureOrigin As Integer = 0)

        Dim ProposedIndex As Integer
        Dim OldIndex As Integer
        Dim OldSourceLevel As Integer
        Dim NewSourceLevel As Integer

        ' the proposed default data set is the first in a list of selected data sets

        If String.IsNullOrEmpty(mvarInsulationDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' choose the first data set in the list
            If mvarNumInsulationDateSets > 0 Then
                ' Same four cases and level comparison as SetFrictionDataSetAsDefault, applied to
                ' the insulation arrays and default.
                InsulationDataSetDefault = mvarInsulationDescription(1)
            End If
        ElseIf String.IsNullOrEmpty(mvarInsulationDataSetDefault) And Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If SpecificInsulationDataSetExists(ProposedDataSetDefault) Then
                ' it exists, choose it
                InsulationDataSetDefault = ProposedDataSetDefault
            Else
                ' it doesn't exist, choose the first data set in the list
                If mvarNumInsulationDateSets > 0 Then
                    InsulationDataSetDefault = mvarInsulationDescription(1)
                End If
            End If
        ElseIf Not String.IsNullOrEmpty(mvarInsulationDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            ' keep the existing data set default
        ElseIf Not SpecificInsulationDataSetExists(ProposedDataSetDefault) Then
            ' no effect on default data set
        Else

            ' get the database source level of both of the data sets
            OldIndex = InsulationDataSetIndex(mvarInsulationDataSetDefault)
            ' Both sets' database levels are compared exactly as for friction, with level 2
            ' preferred and otherwise the larger database index at level 3 or above.
            OldSourceLevel = ComponentData.DatabaseObj(mvarInsulationSourceDBIndex(OldIndex)).DBSourceType
            ProposedIndex = InsulationDataSetIndex(ProposedDataSetDefault)
            NewSourceLevel = ComponentData.DatabaseObj(mvarInsulationSourceDBIndex(ProposedIndex)).DBSourceType

            If OldIndex = 0 Then
                InsulationDataSetDefault = ProposedDataSetDefault
            Else
                If NewSourceLevel = OldSourceLevel Then
                ElseIf NewSourceLevel = 2 Then
                    InsulationDataSetDefault = ProposedDataSetDefault
                ElseIf OldSourceLevel = 2 Then
                Else
                    If NewSourceLevel >= 3 Then
                        ' choose the data set of higher access (of higher authority)
                        If (mvarInsulationSourceDBIndex(ProposedIndex) > mvarInsulationSourceDBIndex(OldIndex)) Then
                            InsulationDataSetDefault = ProposedDataSetDefault
                        End If
                    End If
                End If
            End If

        End If

    End Sub

    ' add friction models
    Public Sub AddFrictionModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)

        Dim FieldPosition As Integer
        Dim NumberOfFieldsRead As Integer
        Dim SepType As sepTypeEnum
        Dim StringData As String
        Dim FrictionModel As Integer
        Dim FrictionValue As Single
        Dim NumConstants As Integer
        Dim DataStructureOrigin As Integer = 0

        Dim NumNewFrictionDataSets As Integer
        Dim NumDataSetsBeforeAddition As Integer
        Dim LocalPipeSize As PipeSize
        Dim DefaultDataSetName As String
        Dim DataSetName As String
        Dim i As Integer

        FieldPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        ' Reads the third field; text there only changes the local origin value, and nothing else
        ' is read from the line.
        FieldPosition = GetFieldPosition(DataLine, SepType, 3, NumberOfFieldsRead, 1)
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        If Not String.IsNullOrEmpty(StringData) Then
            ' file origin is MST data base
            DataStructureOrigin = DataStructureOrigin + 1
        Else
            ' The fourth field comes next; text there means the line has no friction block, so the
            ' method returns.
            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
            If Not String.IsNullOrEmpty(StringData) Then
                ' file origin is MST file.
                ' the line does not contain friction factor data.
                Exit Sub
            Else
                ' The integer found in field 9 is used as the field number of the friction block;
                ' GetFieldPosition moves there, where the default set name and the number of sets
                ' come first.
                FieldPosition = GetFieldPosition(DataLine, SepType, 9, NumberOfFieldsRead, 1)
                GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)
                FieldPosition = GetFieldPosition(DataLine, SepType, NumConstants, NumberOfFieldsRead, 1)
                GetStringData(DataLine, FieldPosition, SepType, DefaultDataSetName, NumberOfFieldsRead, True)
                GetIntegerData(DataLine, FieldPosition, SepType, NumNewFrictionDataSets, NumberOfFieldsRead)
                ' This is the largest possible count after the addition: the arrays grow to it
                ' first and are trimmed to the real count once duplicates are skipped. Example: 2
                ' existing sets and 3 in the line, one already known: arrays grow to bound 5, then
                ' shrink to 4.
                NumDataSetsBeforeAddition = mvarNumFrictionDataSets + NumNewFrictionDataSets

                If NumNewFrictionDataSets > 0 Then

                    ReDim Preserve mvarFrictionDescription(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarFrictionModel(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarFrictionSourceDBIndex(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarFrictionDataStructureOrigin(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarFrictionValue(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarFrictionValueUnits(NumDataSetsBeforeAddition)

                    For i = 1 To NumNewFrictionDataSets

                        GetStringData(DataLine, FieldPosition, SepType, DataSetName, NumberOfFieldsRead, True)
                        ' A name already present from any database is not added, but its model,
                        ' value and units are still read so the position stays aligned with the
                        ' next set's name.
                        If Not SpecificFrictionDataSetExists(DataSetName) Then
                            mvarNumFrictionDataSets = mvarNumFrictionDataSets + 1
                            mvarFrictionDescription(mvarNumFrictionDataSets) = DataSetName
                            GetIntegerData(DataLine, FieldPosition, SepType, mvarFrictionModel(mvarNumFrictionDataSets), NumberOfFieldsRead)
                            GetSingleData(DataLine, FieldPosition, SepType, mvarFrictionValue(mvarNumFrictionDataSets), NumberOfFieldsRead)
                            GetStringData(DataLine, FieldPosition, SepType, mvarFrictionValueUnits(mvarNumFrictionDataSets), NumberOfFieldsRead, True)
                            ' New sets record the database they came from and origin 0.
                            mvarFrictionSourceDBIndex(mvarNumFrictionDataSets) = SourceDBIndex
                            mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets) = DataStructureOrigin

                        Else
                            GetIntegerData(DataLine, FieldPosition, SepType, FrictionModel, NumberOfFieldsRead)
                            GetSingleData(DataLine, FieldPosition, SepType, FrictionValue, NumberOfFieldsRead)
                            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
                            ' the data set already exists, discard these values
                        End If

                    Next i

                    ' Trims the arrays to the sets actually added, dropping slots reserved for
                    ' skipped duplicates.
                    ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
                    ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
                    ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
                    ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
                    ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
                    ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)

                ElseIf NumDataSetsBeforeAddition = 0 Then
                    ' With no sets in the line and none already held, the arrays are cleared to
                    ' Nothing.
                    Erase mvarFrictionDescription
                    Erase mvarFrictionModel
                    Erase mvarFrictionSourceDBIndex
                    Erase mvarFrictionDataStructureOrigin
                    Erase mvarFrictionValue
                    Erase mvarFrictionValueUnits
                End If

                ' choose the highest level MST that defines this data set as default
                SetFrictionDataSetAsDefault(DefaultDataSetName, SourceDBIndex, DataStructureOrigin)

                ' loop through the sizes reading them in
                If Not String.IsNullOrEmpty(DataLine) Then
                    ' Every size receives the same line and database index and reads its own part
                    ' of it.
                    For i = 1 To mvarNumSizes
                        LocalPipeSize = mvarPipeSize(i)
                        LocalPipeSize.AddFrictionModels(DataLine, SourceDBIndex)
                        LocalPipeSize = Nothing
                    Next i
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the starting state: no sizes but a placeholder in slot 1, no data sets, empty defaults,
    ''' MSTSourceDBIndex -1, and five property types each with fit type 1, five zero constants and
    ''' units "None".
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        Dim FitConst As Integer
        Dim PropertyIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ' initialize variables
        mvarNumSizes = 0
        ReDim mvarPipeSize(1)
        mvarPipeSize(1) = New PipeSize
        mvarNumFrictionDataSets = 0
        mvarNumInsulationDateSets = 0
        mvarFrictionDataSetDefault = ""
        mvarInsulationDataSetDefault = ""
        MSTSourceDBIndex = -1

        ' dimension arrays
        ReDim mvarCurveFitType(4)
        ReDim mvarNumCurveFitConsts(4)
        ReDim mvarPropertyUnits(4)
        TemperatureUnits = "None"
        MaxTemp = 0
        MinTemp = 0
        mvarNumPhysicalPropertyTypes = 4


        ' Each pass redimensions the whole constant array without Preserve; the last pass leaves
        ' it 5 by 5, and all constants are zero.
        For PropertyIndex = 0 To mvarNumPhysicalPropertyTypes
            mvarCurveFitType(PropertyIndex) = 1
            mvarNumCurveFitConsts(PropertyIndex) = 5
            ReDim mvarCurveFitConstant(PropertyIndex, mvarNumCurveFitConsts(PropertyIndex) - 1)
            For FitConst = 0 To mvarNumCurveFitConsts(PropertyIndex) - 1
                mvarCurveFitConstant(PropertyIndex, FitConst) = 0
            Next FitConst
            mvarPropertyUnits(PropertyIndex) = "None"
        Next PropertyIndex

        Geometry = 0

        ' initialize version numbers
        mvarInsulationVersion = 1
        mvarPhysPropVersion = 2

    End Sub

    ''' <summary>
    ''' Runs Class_Initialize_Renamed so the size and property arrays exist before any other member
    ''' is called.
    ''' </summary>
    Public Sub New()
        Call Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Multiplies the stored thickness by the factor Convert_To_Feet returns for its units, or
    ''' stores 0 when UnitsExist rejects the units. Example: with a factor of 1/12, a thickness of 3
    ''' becomes 0.25 feet.
    ''' </summary>
    Private Function SetInsulationThickness(ByRef Index As Integer) As Object

        If UnitsExist(mvarInsulationThicknessUnits(Index)) Then
            mvarInsulationThicknessFeet(Index) = mvarInsulationThickness(Index) * Convert_To_Feet(mvarInsulationThicknessUnits(Index))
        Else
            mvarInsulationThicknessFeet(Index) = 0
        End If

    End Function

    ' check whether curve fit data exists for a property type
    Public Function DataExists(ByRef DataType As Integer) As Boolean

        Dim FitConst As Integer
        Dim ConstantsArray() As Single

        ' A zero count means no data without asking PolyDataExists; otherwise the property's row
        ' is copied into a one-dimensional array of that length and passed with the count.
        If mvarNumCurveFitConsts(DataType) = 0 Then
            DataExists = False
        Else
            ReDim ConstantsArray(mvarNumCurveFitConsts(DataType) - 1)
            For FitConst = 0 To mvarNumCurveFitConsts(DataType) - 1
                ConstantsArray(FitConst) = mvarCurveFitConstant(DataType, FitConst)
            Next FitConst
            DataExists = PolyDataExists(mvarNumCurveFitConsts(DataType), ConstantsArray)
        End If

    End Function

    ''' <summary>
    ''' Releases the references this material holds: each size slot from 1 to the count, then the
    ''' raw data set through DestroyRawDataSet.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()

        If EXE_Mode Then On Error Resume Next

        ' release object memory
        Dim PipeSizeCounter As Integer
        For PipeSizeCounter = 1 To mvarNumSizes
            mvarPipeSize(PipeSizeCounter) = Nothing
        Next PipeSizeCounter

        DestroyRawDataSet()

    End Sub

    ' add a pipe size
    Public Function AddNewSize(ByRef SizeName As String) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim AlreadyExists As Boolean
        Dim Size As Integer

        ' check if a pipe size with the same diameter already exists
        AlreadyExists = False
        ' Names are compared exactly here, unlike GetSizeIndex, which ignores case; an existing
        ' match returns its index and adds nothing.
        For Size = 1 To mvarNumSizes
            If SizeName = mvarPipeSize(Size).Name Then
                AlreadyExists = True
                AddNewSize = Size
                Exit Function
            End If
        Next Size

        ' if it doesn't already exist, add it.
        If Not AlreadyExists Then
            Dim DBIndex As Integer
            Dim LocalPipeSize As PipeSize
            Dim DataLine As String = ""

            ' The new size always lands in the last slot; a fresh object replaces the construction
            ' placeholder when the first size is added.
            mvarNumSizes = mvarNumSizes + 1
            ReDim Preserve mvarPipeSize(mvarNumSizes)
            mvarPipeSize(mvarNumSizes) = New PipeSize
            LocalPipeSize = mvarPipeSize(mvarNumSizes)
            LocalPipeSize.Name = SizeName
            LocalPipeSize.MaterialName = mvarName
            LocalPipeSize.MaterialGeometry = Geometry

            ' add the friction and insulation data of each database to the new size
            For DBIndex = 1 To ComponentData.NumDatabases
                ' For each database, this material's line filtered to that database and any origin
                ' is handed to the new size, so it starts with the same friction and insulation
                ' sets; databases with nothing to write give an empty line and are skipped.
                DataLine = BuildData(DBIndex, -1)
                If Not String.IsNullOrEmpty(DataLine) Then
                    LocalPipeSize.AddFrictionModels(DataLine, DBIndex)
                    LocalPipeSize.AddInsulationModels(DataLine, DBIndex)
                End If
            Next DBIndex

            LocalPipeSize = Nothing

            ' The result is the new size's 1-based index, the same value NumSizes now returns.
            AddNewSize = mvarNumSizes

        End If

    End Function

    ' delete pipe size
    Public Sub DeleteSize(ByRef SizeIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        ' SizeIndex is 1-based; 0, negatives and values past the count leave everything unchanged.
        If SizeIndex <= 0 Or SizeIndex > mvarNumSizes Then Exit Sub

        ' delete from collection
        mvarPipeSize(SizeIndex) = Nothing

        ' move all of the data down
        Dim Index As Integer
        ' Example: sizes S1, S2, S3 with index 1 deleted: S2 and S3 move to slots 1 and 2, the
        ' count becomes 2 and the array shrinks to bound 2. Unlike RemoveSize, this neither
        ' removes types nor reports changed databases.
        For Index = SizeIndex + 1 To mvarNumSizes
            mvarPipeSize(Index - 1) = mvarPipeSize(Index)
        Next Index

        ' remove the last data element
        mvarNumSizes = mvarNumSizes - 1
        ReDim Preserve mvarPipeSize(mvarNumSizes)

    End Sub

    ' note that empty lines are written to maintain consistent format
    Public Sub PrintAllElements(ByRef FileNum As Integer, ByRef SourceDBIndex As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim SizeCounter As Integer
        Dim TypeCounter As Integer
        Dim DataLine As String
        Dim DataLineElement As String

        ' build the element parameters
        DataLine = BuildData(SourceDBIndex, 0)
        ' Origin 0 selects this material's own entries; an empty result is not printed.
        If Not String.IsNullOrEmpty(DataLine) Then
            PrintLine(FileNum, DataLine)
        End If

        ' build and print the size parameters
        For SizeCounter = 1 To mvarNumSizes
            ' Sizes are written with origin 1, all of them before any type schedule line.
            DataLineElement = mvarPipeSize(SizeCounter).BuildData(SourceDBIndex, 1)
            If Not String.IsNullOrEmpty(DataLineElement) Then
                PrintLine(FileNum, DataLineElement)
            End If
        Next SizeCounter

        ' loop through each size and pass back the array of the types and schedules for that size
        For SizeCounter = 1 To mvarNumSizes
            Dim LocalPipeSize As PipeSize = mvarPipeSize(SizeCounter)

            ' loop through the types of each size
            For TypeCounter = 1 To LocalPipeSize.NumTypes
                Dim LocalPipeType As PipeTypeSchedule = LocalPipeSize.PipeType(TypeCounter)

                ' Add the data from the building friction
                DataLineElement = LocalPipeType.BuildData(SourceDBIndex, 2)
                If Not String.IsNullOrEmpty(DataLineElement) Then
                    PrintLine(FileNum, DataLineElement)
                End If
            Next TypeCounter

            LocalPipeSize = Nothing
        Next SizeCounter

    End Sub

    ' get the index of a size given the size name
    Public Function GetSizeIndex(ByVal SizeName As String) As Integer

        If EXE_Mode Then On Error Resume Next

        Dim SizeCounter As Integer

        ' convert the string to uppercase
        SizeName = ToUpperAFT(SizeName)
        ' loop through the sizes
        GetSizeIndex = 0
        For SizeCounter = 1 To mvarNumSizes
            ' Both sides pass through ToUpperAFT, so the match ignores letter case; 0 means no
            ' size has that name.
            If SizeName = ToUpperAFT(mvarPipeSize(SizeCounter).Name) Then
                GetSizeIndex = SizeCounter
                Exit For
            End If
        Next SizeCounter

    End Function

    ' build a single data line of data
    Public Function BuildData(Optional ByRef BuildDBIndex As Integer = -1, Optional ByRef OriginMST As Integer = 0) As String

        Dim DataBuilder As StringBuilder = New StringBuilder
        Dim sepChar As String
        Dim NumFric, NumInsul As Integer
        Dim FricIndex, InsulIndex As Integer
        Dim PropertyIndex, FitConst As Integer

        If EXE_Mode Then On Error Resume Next

        ' don't write some pipe materials, if the data is from the database
        ' avoid writing data from the database
        NumFric = NumFrictionDataSets(BuildDBIndex, OriginMST)
        NumInsul = NumInsulationDataSets(BuildDBIndex, OriginMST)
        ' With nothing selected by this filter and neither default chosen by the user, an empty
        ' string is returned; PrintAllElements and AddNewSize treat that as nothing to write.
        If (NumFric = 0 And Not FrictionDataSetDefaultSetByUser And NumInsul = 0 And Not InsulationDataSetDefaultSetByUser) Then
            BuildData = ""
            Exit Function
        End If

        sepChar = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)

        ' write the standard data
        DataBuilder.Append(ToSTR(Geometry))
        DataBuilder.Append(String.Concat(sepChar, mvarName))
        ' Six empty fields follow the name, so fields 3 and 4 stay empty; AddFrictionModels,
        ' AddInsulationModels and ParsePhysicalProperties stop reading when either holds text.
        DataBuilder.Append(New String(sepChar, 6))

        ' This fills field 9, which AddFrictionModels and InsulationDataSetStartField read and
        ' pass to GetFieldPosition to reach the friction block.
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(MSTFrictionDataField(Geometry)))))

        If (Geometry <> 0) Then
            ' A nonzero Geometry adds four more empty fields before the default name.
            DataBuilder.Append(New String(sepChar, 4))
        End If

        ' write default friction data set
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(FrictionDataSetDefault)))

        ' build friction parameters
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(NumFric))))
        For FricIndex = 1 To mvarNumFrictionDataSets
            ' Each selected set takes four fields, name, model, value and units; the count written
            ' just before comes from NumFrictionDataSets with the same filter.
            If (mvarFrictionSourceDBIndex(FricIndex) = BuildDBIndex Or BuildDBIndex = -1) And (mvarFrictionDataStructureOrigin(FricIndex) = OriginMST Or OriginMST = -1) Then
                DataBuilder.Append(String.Concat(sepChar, mvarFrictionDescription(FricIndex)))
                DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarFrictionModel(FricIndex)))))
                DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarFrictionValue(FricIndex)))))
                DataBuilder.Append(String.Concat(sepChar, mvarFrictionValueUnits(FricIndex)))
            End If
        Next FricIndex

        ' build insulation version
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarInsulationVersion))))
        ' The insulation block is version, default name, count, then four fields per set (name,
        ' database, thickness, units); InsulationDataSetStartField and PhysicalPropertyStartField
        ' count these same widths.
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(InsulationDataSetDefault)))
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(NumInsul))))
        For InsulIndex = 1 To mvarNumInsulationDateSets
            If (mvarInsulationSourceDBIndex(InsulIndex) = BuildDBIndex Or BuildDBIndex = -1) And (mvarInsulationDataStructureOrigin(InsulIndex) = OriginMST Or OriginMST = -1) Then
                DataBuilder.Append(String.Concat(sepChar, mvarInsulationDescription(InsulIndex)))
                DataBuilder.Append(String.Concat(sepChar, mvarInsulationDatabase(InsulIndex)))
                DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarInsulationThickness(InsulIndex)))))
                DataBuilder.Append(String.Concat(sepChar, mvarInsulationThicknessUnits(InsulIndex)))
            End If
        Next InsulIndex

        ' add version number
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarPhysPropVersion))))

        ' build physical property parameters
        DataBuilder.Append(String.Concat(sepChar, TemperatureUnits))
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(MaxTemp))))
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(MinTemp))))

        ' The property count is always 5, followed by five entries of property index, units, fit
        ' type, constant count and that many constants, the order ParsePhysicalProperties reads.
        DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(5))))

        For PropertyIndex = 0 To 4
            DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(PropertyIndex))))
            DataBuilder.Append(String.Concat(sepChar, PropertyUnits(PropertyIndex)))
            DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(CurveFitType(PropertyIndex)))))
            DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(NumCurveFitConsts(PropertyIndex)))))
            For FitConst = 0 To NumCurveFitConsts(PropertyIndex) - 1
                DataBuilder.Append(String.Concat(sepChar, CDecimalWrite(ToSTR(mvarCurveFitConstant(PropertyIndex, FitConst)))))
            Next
        Next


        ' If there are no data sets for this pipe material, but the pipe
        ' material still exists, then we must say that there are no data
        ' sets.
        ' (The program only wants to bring in data sets, after retrieving
        ' data from the pipe material, never "add" data sets.)
        If mvarRawDataSet Is Nothing Then
            mvarNumRawDataSets = 0
        End If
        ' The raw data count always comes right after the last property, where
        ' ParsePhysicalProperties looks for it.
        DataBuilder.Append("," & CDecimalWrite(ToSTR(mvarNumRawDataSets)))
        ' if there are data sets, build them
        If mvarNumRawDataSets > 0 Then
            ' The raw data set appends its own fields after the count.
            DataBuilder.Append("," & mvarRawDataSet.BuildDataSetData(True))
        End If

        BuildData = DataBuilder.ToString

    End Function

    ' remove pipe size
    Public Function RemoveSize(ByRef SizeName As String, Optional ByRef SourceDBIndex As Integer = -1, Optional ByRef DBIndexesChanged As List(Of Integer) = Nothing) As Boolean

        Dim SizeIndex, UserIndex As Integer
        Dim FoundSize As Boolean = False
        Dim DoNotDelete As Boolean
        Dim LocalDBIndex As Integer
        Dim DummyFlag As Boolean

        ' Sizes are matched by exact name; an unknown name returns False with nothing changed.
        For SizeIndex = 1 To mvarNumSizes
            If (SizeName = mvarPipeSize(SizeIndex).Name) Then
                FoundSize = True
                Exit For
            End If
        Next SizeIndex
        If Not FoundSize Then Return False

        ' get the source database level of the pipe size and check the user's right to remove it
        LocalDBIndex = mvarPipeSize(SizeIndex).MSTSourceDBIndex

        ' With -1 any size may be removed; otherwise the size's MSTSourceDBIndex must equal
        ' SourceDBIndex, or the function returns False before the size is taken out of the array.
        If SourceDBIndex = -1 Then
            ' source database of the pipe size is irrelevant
            DoNotDelete = False
        ElseIf Not LocalDBIndex = SourceDBIndex Then
            ' source database does not match the current source database
            DoNotDelete = True
        End If

        ' remove types and schedules inside the pipe size
        Dim PipeSize As PipeSize = mvarPipeSize(SizeIndex)

        ' Types are removed from last to first so the indexes still to be visited are not shifted
        ' by earlier removals; DBIndexesChanged is passed through to each removal.
        For UserIndex = PipeSize.NumTypes To 1 Step -1
            DummyFlag = PipeSize.RemoveType(PipeSize.PipeType(UserIndex).Name, -1, DBIndexesChanged)
        Next UserIndex
        PipeSize = Nothing

        ' check user rights
        If DoNotDelete Then
            Return False
        End If

        ' remove pipesize
        For UserIndex = SizeIndex To mvarNumSizes - 1
            ' Shifts later sizes down one slot, clears the last slot and shrinks the array, as
            ' DeleteSize does.
            mvarPipeSize(UserIndex) = mvarPipeSize(UserIndex + 1)
        Next UserIndex
        mvarPipeSize(mvarNumSizes) = Nothing
        mvarNumSizes = mvarNumSizes - 1
        ReDim Preserve mvarPipeSize(mvarNumSizes)


        ' The size's source database is added once, only when it is positive and the caller
        ' supplied a list.
        If LocalDBIndex > 0 AndAlso DBIndexesChanged IsNot Nothing AndAlso Not DBIndexesChanged.Contains(LocalDBIndex) Then
            DBIndexesChanged.Add(LocalDBIndex)
        End If
        Return True
    End Function


    ''' <summary>
    ''' Returns 0 in every case.
    ''' </summary>
    Private Function ThisSourceMST() As Integer

        ThisSourceMST = 0

    End Function

    ''' <summary>
    ''' Copies temperature units, limits and all five property fits from another material; sizes,
    ''' data sets, defaults and raw data are not copied.
    ''' </summary>
    Public Sub CopyMeFromPhysicalProperties(ByRef OtherMaterialObj As PipeMaterial)

        Dim LocalPipeMaterial As PipeMaterial
        Dim PropertyIndex, FitConst As Integer

        If EXE_Mode Then On Error Resume Next

        LocalPipeMaterial = OtherMaterialObj
        TemperatureUnits = LocalPipeMaterial.TemperatureUnits
        MaxTemp = LocalPipeMaterial.MaxTemp
        MinTemp = LocalPipeMaterial.MinTemp
        For PropertyIndex = 0 To 4
            PropertyUnits(PropertyIndex) = LocalPipeMaterial.PropertyUnits(PropertyIndex)
            CurveFitType(PropertyIndex) = LocalPipeMaterial.CurveFitType(PropertyIndex)
            ' The count is copied before the constants because the CurveFitConstant setter zeroes
            ' positions at or past the current count.
            NumCurveFitConsts(PropertyIndex) = LocalPipeMaterial.NumCurveFitConsts(PropertyIndex)
            For FitConst = 0 To NumCurveFitConsts(PropertyIndex) - 1
                Me.CurveFitConstant(PropertyIndex, FitConst) = LocalPipeMaterial.CurveFitConstant(PropertyIndex, FitConst)
            Next FitConst
        Next PropertyIndex
        LocalPipeMaterial = Nothing

    End Sub

    ' parse physical property data
    Public Sub ParsePhysicalProperties(ByRef DataLine As String, ByRef SourceDBIndex As Integer)

        Dim FieldPosition, NumberOfFieldsRead As Integer
        Dim StringData As String
        Dim SepType As sepTypeEnum
        Dim FitTypeInt, NumConstants As Integer
        Dim ConstantsArray() As Single
        Dim PropertyIndex, FitConst As Integer
        Dim StartField As Integer

        ' initialize
        FieldPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        FieldPosition = GetFieldPosition(DataLine, SepType, 3, NumberOfFieldsRead, 1)

        ' check if the origin is not the referenced databases
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        ' Text in the third field ends the parse and leaves the current properties as they are.
        If Not String.IsNullOrEmpty(StringData) Then
            Exit Sub
        End If

        ' check if the origin is not a data file
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        If Not String.IsNullOrEmpty(StringData) Then
            ' the line does not contain thermophysical properties
            Exit Sub
        End If

        ' get the number of insulation data sets and skip them in order to find thermophysical properties data
        StartField = PhysicalPropertyStartField(DataLine)
        ' PhysicalPropertyStartField adds up the widths of the friction and insulation blocks to
        ' reach this field.
        FieldPosition = GetFieldPosition(DataLine, SepType, StartField, NumberOfFieldsRead, 1)
        ' When the computed position is at or past the end of the line, there is no physical
        ' property block and nothing changes.
        If FieldPosition >= DataLine.Length Then Exit Sub

        ' This first integer is the physical property version; it is read into NumConstants only
        ' to move past it and is overwritten below.
        GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)

        ' get the temperature limits
        GetStringData(DataLine, FieldPosition, SepType, TemperatureUnits, NumberOfFieldsRead, True)
        GetSingleData(DataLine, FieldPosition, SepType, MaxTemp, NumberOfFieldsRead)
        GetSingleData(DataLine, FieldPosition, SepType, MinTemp, NumberOfFieldsRead)

        ' read data for each physical property
        GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)
        ' Five property entries are always read, matching what BuildData writes, whatever count
        ' the line gives; they are stored in order 0 to 4.
        For PropertyIndex = 0 To 4

            ' The first integer of each entry is its property index; it goes into FitTypeInt only
            ' to move past it and is replaced by the fit type.
            GetIntegerData(DataLine, FieldPosition, SepType, FitTypeInt, NumberOfFieldsRead)

            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
            GetIntegerData(DataLine, FieldPosition, SepType, FitTypeInt, NumberOfFieldsRead)
            GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)

            If NumConstants > 0 Then
                ' A zero count still allocates the array, so ConstantsArray(0) can be compared as
                ' 0 below.
                ReDim ConstantsArray(NumConstants - 1)
            Else
                ReDim ConstantsArray(1)
            End If
            For FitConst = 0 To NumConstants - 1
                GetSingleData(DataLine, FieldPosition, SepType, ConstantsArray(FitConst), NumberOfFieldsRead)
            Next FitConst

            ' place data for this physical property type into the structure if there is no data
            If UnitsExist(StringData) = False And UnitsExist(mvarPropertyUnits(PropertyIndex)) = True Then

            Else
                ' Existing data is kept when the line has no units but the material does, when the
                ' line has no constants but the material has some, or when the line's first
                ' constant is 0 and the material's is not; otherwise units, fit type, count and
                ' constants are all replaced.
                If NumConstants = 0 And mvarNumCurveFitConsts(PropertyIndex) > 0 Then
                ElseIf ConstantsArray(0) = 0 And mvarCurveFitConstant(PropertyIndex, 0) <> 0 Then
                Else
                    mvarPropertyUnits(PropertyIndex) = StringData
                    mvarCurveFitType(PropertyIndex) = FitTypeInt
                    mvarNumCurveFitConsts(PropertyIndex) = NumConstants
                    For FitConst = 0 To NumConstants - 1
                        mvarCurveFitConstant(PropertyIndex, FitConst) = ConstantsArray(FitConst)
                    Next FitConst
                End If
            End If
        Next PropertyIndex

        ' The raw data count follows the five property entries.
        GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)
        ' Only when NumberOfFieldsRead comes back 0 and the count is positive is a new RawDataSet
        ' built, parsing the rest of the line from the current position; otherwise any existing
        ' raw data is dropped.
        If NumberOfFieldsRead = 0 And NumConstants > 0 Then
            mvarNumRawDataSets = NumConstants

            ' this is the first data set defined for this pipe material.
            mvarRawDataSet = Nothing
            mvarRawDataSet = New RawDataSet
            mvarRawDataSet.ParseDataSetData(DataLine, FieldPosition, True)
        Else
            mvarNumRawDataSets = 0
            mvarRawDataSet = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Replaces any raw data with a new RawDataSet filled from LocalRawDataObj through CopyMeFrom
    ''' and sets the count to 1, which BuildData needs before it writes the set.
    ''' </summary>
    Public Sub CreateRawDataSet(ByRef LocalRawDataObj As RawDataSet)

        ' destroy the current raw data set
        mvarRawDataSet = Nothing

        ' create another raw data set
        mvarRawDataSet = New RawDataSet
        mvarRawDataSet.CopyMeFrom(LocalRawDataObj)

        ' we will only allow one raw data set for now.
        mvarNumRawDataSets = 1

    End Sub

    ''' <summary>
    ''' Clears the object and its count together, so BuildData never writes a positive count without
    ''' an object.
    ''' </summary>
    Public Sub DestroyRawDataSet()

        mvarRawDataSet = Nothing
        mvarNumRawDataSets = 0

    End Sub

    ' start field of the insulation data in a pipe material data line
    Private Function InsulationDataSetStartField(ByRef DataLine As String) As Integer

        Dim FieldPosition, NumberOfFieldsRead As Integer
        Dim StringData As String
        Dim SepType As sepTypeEnum
        Dim NumFric As Integer
        Dim NumDataSets As Integer

        ' skip the sizes section at the front of the data line
        FieldPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        ' The integer read here is the same friction field number AddFrictionModels uses;
        ' GetFieldPosition then moves there to read the default name and the number of friction
        ' sets.
        FieldPosition = GetFieldPosition(DataLine, SepType, 9, NumberOfFieldsRead, 1)

        ' get the number of friction data sets
        GetIntegerData(DataLine, FieldPosition, SepType, NumFric, NumberOfFieldsRead)

        ' skip all of the friction data in order to find insulation data
        FieldPosition = GetFieldPosition(DataLine, SepType, NumFric, NumberOfFieldsRead, 1)
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        GetIntegerData(DataLine, FieldPosition, SepType, NumDataSets, NumberOfFieldsRead)

        ' determine the field where the insulation data begins
        InsulationDataSetStartField = NumFric
        ' The result is the friction field number plus the name and count fields plus four fields
        ' per friction set. Example: a field number of 10 with 3 friction sets gives 10 + 2 + 12 =
        ' 24.
        InsulationDataSetStartField = InsulationDataSetStartField + 2 + NumDataSets * 4

    End Function

    ' get the physical property unit family
    Public Function PhysicalPropertyUnitFamily(ByRef propertyIndex As Integer) As Integer
        ' initialize
        PhysicalPropertyUnitFamily = 0
        ' Maps each property to a fixed unit family number; F_Theta gets -1, which
        ' DisplayMaterialInfoInListBox treats as having no units, and unlisted values stay 0.
        Select Case propertyIndex
            Case pipeMaterialPropertyEnum.pipeMaterialPropertyDensity
                PhysicalPropertyUnitFamily = 8
            Case pipeMaterialPropertyEnum.pipeMaterialPropertyViscosity
                PhysicalPropertyUnitFamily = 15
            Case pipeMaterialPropertyEnum.pipeMaterialPropertyVaporPressure
                PhysicalPropertyUnitFamily = 16
            Case pipeMaterialPropertyEnum.pipeMaterialPropertySurfaceTension
                PhysicalPropertyUnitFamily = 6
            Case pipeMaterialPropertyEnum.pipeMaterialPropertyF_Theta
                PhysicalPropertyUnitFamily = -1
        End Select
    End Function

    ' index of insulation data set
    Private Function InsulationDataSetIndex(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1, Optional ByRef WithDatabaseName As Boolean = False) As Integer

        Dim UserIndex As Integer
        Dim DatabaseFieldtoAppend As String = ""

        InsulationDataSetIndex = 0
        For UserIndex = 1 To mvarNumInsulationDateSets
            ' A negative SourceDBIndex searches every database.
            If mvarInsulationSourceDBIndex(UserIndex) = SourceDBIndex Or SourceDBIndex < 0 Then
                ' With WithDatabaseName, the stored name plus InsulationDatabaseNameAppend is
                ' compared, so a set X from database D matches only "X (D)".
                If WithDatabaseName Then
                    DatabaseFieldtoAppend = InsulationDatabaseNameAppend(UserIndex)
                End If
                If (mvarInsulationDescription(UserIndex) & DatabaseFieldtoAppend) = InsulationDataSet Then
                    InsulationDataSetIndex = UserIndex
                    Exit For
                End If
            End If
        Next UserIndex

    End Function

    ' add an insulation data set
    Public Sub AddInsulationModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)

        Dim FieldPosition As Integer
        Dim NumberOfFieldsRead As Integer
        Dim SepType As sepTypeEnum
        Dim StringData As String
        Dim InsulationThickness As Single
        Dim NumConstants As Integer
        Dim DataStructureOrigin As Integer = 0

        Dim NumNewInsulationDataSets As Integer
        Dim NumDataSetsBeforeAddition As Integer
        Dim LocalPipeSize As PipeSize
        Dim DefaultDataSetName As String
        Dim DataSetName As String
        Dim StartField As Integer
        Dim i As Integer

        FieldPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        FieldPosition = GetFieldPosition(DataLine, SepType, 3, NumberOfFieldsRead, 1)
        ' Same origin checks as AddFrictionModels: text in field 3 means nothing is read, and text
        ' in field 4 means the line has no insulation block.
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        If Not String.IsNullOrEmpty(StringData) Then
            ' file origin is MST data base
            DataStructureOrigin = DataStructureOrigin + 1
        Else
            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
            If Not String.IsNullOrEmpty(StringData) Then
                ' file origin is MST file
                ' the line does not contain insulation data
                Exit Sub
            Else

                ' InsulationDataSetStartField skips the header and friction block; the first
                ' integer there is the insulation version, read into NumConstants only to move
                ' past it.
                StartField = InsulationDataSetStartField(DataLine)
                FieldPosition = GetFieldPosition(DataLine, SepType, StartField, NumberOfFieldsRead, 1)
                GetIntegerData(DataLine, FieldPosition, SepType, NumConstants, NumberOfFieldsRead)
                GetStringData(DataLine, FieldPosition, SepType, DefaultDataSetName, NumberOfFieldsRead, True)
                GetIntegerData(DataLine, FieldPosition, SepType, NumNewInsulationDataSets, NumberOfFieldsRead)
                ' The largest possible count after the addition; arrays grow to it and are trimmed
                ' once duplicates are skipped, as in AddFrictionModels.
                NumDataSetsBeforeAddition = mvarNumInsulationDateSets + NumNewInsulationDataSets

                If NumNewInsulationDataSets > 0 Then

                    ReDim Preserve mvarInsulationDescription(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationDatabase(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationSourceDBIndex(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationDataStructureOrigin(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationThickness(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationThicknessUnits(NumDataSetsBeforeAddition)
                    ReDim Preserve mvarInsulationThicknessFeet(NumDataSetsBeforeAddition)

                    For i = 1 To NumNewInsulationDataSets

                        GetStringData(DataLine, FieldPosition, SepType, DataSetName, NumberOfFieldsRead, True)
                        'if the insulation dataset name is not found in the list of existing insulation data sets then
                        'Add the Insulation value
                        If Not SpecificInsulationDataSetExists(DataSetName) Then
                            ' A new name takes the next slot; database, thickness and units are
                            ' read straight into the arrays, and the feet value is computed right
                            ' away.
                            mvarNumInsulationDateSets = mvarNumInsulationDateSets + 1
                            mvarInsulationDescription(mvarNumInsulationDateSets) = DataSetName
                            GetStringData(DataLine, FieldPosition, SepType, mvarInsulationDatabase(mvarNumInsulationDateSets), NumberOfFieldsRead, True)
                            GetSingleData(DataLine, FieldPosition, SepType, mvarInsulationThickness(mvarNumInsulationDateSets), NumberOfFieldsRead)
                            GetStringData(DataLine, FieldPosition, SepType, mvarInsulationThicknessUnits(mvarNumInsulationDateSets), NumberOfFieldsRead, True)
                            mvarInsulationSourceDBIndex(mvarNumInsulationDateSets) = SourceDBIndex
                            mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets) = DataStructureOrigin
                            SetInsulationThickness(mvarNumInsulationDateSets)

                        Else
                            ' A duplicate's three remaining fields are still read, so the next
                            ' set's name comes from the right place.
                            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
                            GetSingleData(DataLine, FieldPosition, SepType, InsulationThickness, NumberOfFieldsRead)
                            'Reads all the string values because the dataset was not added
                            GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
                        End If

                    Next i

                    ReDim Preserve mvarInsulationDescription(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationDatabase(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationSourceDBIndex(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThickness(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThicknessUnits(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThicknessFeet(mvarNumInsulationDateSets)

                ElseIf NumDataSetsBeforeAddition = 0 Then
                    ' With no sets in the line and none already held, all seven insulation arrays
                    ' are cleared to Nothing.
                    Erase mvarInsulationDescription
                    Erase mvarInsulationDatabase
                    Erase mvarInsulationSourceDBIndex
                    Erase mvarInsulationDataStructureOrigin
                    Erase mvarInsulationThickness
                    Erase mvarInsulationThicknessUnits
                    Erase mvarInsulationThicknessFeet
                End If

                ' choose the highest level MST that defines this data set as default
                SetInsulationDataSetAsDefault(DefaultDataSetName, SourceDBIndex, DataStructureOrigin)

                ' loop through the sizes reading them in
                If Not String.IsNullOrEmpty(DataLine) Then
                    ' Every size receives the same line and database index to read its own
                    ' insulation sets.
                    For i = 1 To mvarNumSizes
                        LocalPipeSize = mvarPipeSize(i)
                        LocalPipeSize.AddInsulationModels(DataLine, SourceDBIndex)
                        LocalPipeSize = Nothing
                    Next i
                End If

            End If
        End If

    End Sub

    ' start field of the physical property data in a pipe material data line
    Private Function PhysicalPropertyStartField(ByRef DataLine As String) As Integer

        Dim FieldPosition, NumberOfFieldsRead As Integer
        Dim StringData As String
        Dim SepType As sepTypeEnum
        Dim NumInsul As Integer
        Dim StartField As Integer

        ' determine the field where the phys prop data begins
        StartField = InsulationDataSetStartField(DataLine)
        FieldPosition = 1
        SepType = sepTypeEnum.SepTypeComma
        FieldPosition = GetFieldPosition(DataLine, SepType, StartField, NumberOfFieldsRead, 1)
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        GetStringData(DataLine, FieldPosition, SepType, StringData, NumberOfFieldsRead, True)
        ' NumInsul comes from the insulation count field, reached after the version and default
        ' name.
        GetIntegerData(DataLine, FieldPosition, SepType, NumInsul, NumberOfFieldsRead)
        ' The result is the insulation start plus its version, default name and count fields plus
        ' four fields per insulation set. Example: insulation starting at 24 with 2 sets gives 24
        ' + 3 + 8 = 35.
        PhysicalPropertyStartField = InsulationDataSetStartField(DataLine)
        ' skip the string after the number of constants.
        PhysicalPropertyStartField = PhysicalPropertyStartField + 3 + NumInsul * 4

    End Function

    ''' <summary>
    ''' Builds the suffix InsulationDataSetIndex uses when matching by name and database: a space
    ''' and the database name in parentheses. No return type is declared, so the result comes back
    ''' as Object.
    ''' </summary>
    Public Function InsulationDatabaseNameAppend(ByRef Index As Integer)

        InsulationDatabaseNameAppend = " (" & mvarInsulationDatabase(Index) & ")"

    End Function

    ' display pipe material info
    Friend Sub DisplayMaterialInfoInListBox(ByVal ListBox As ListBox)

        Dim PhysicalPropertyIndex As pipeMaterialPropertyEnum
        Dim PhysPropUnitFamily As Integer
        Dim PropertyString As String
        Dim IsPolynomial As Boolean
        Dim UnitsExitst As Boolean
        Dim NoData As Boolean

        ' loop through the physical properties
        For PhysicalPropertyIndex = pipeMaterialPropertyEnum.pipeMaterialPropertyDensity To pipeMaterialPropertyEnum.pipeMaterialPropertyF_Theta

            ' Properties that PhysicalPropertyIsUsed rejects add nothing to the list.
            If PhysicalPropertyIsUsed(PhysicalPropertyIndex) Then

                ' get the physical property name
                PropertyString = ToUpperAFT(GetPipeMaterialPropertyText(PhysicalPropertyIndex, True))
                IsPolynomial = PhysicalPropertyIsPolynomial(PhysicalPropertyIndex)

                ' process constant properties
                If Not IsPolynomial Then

                    ' check if any data exists
                    PhysPropUnitFamily = PhysicalPropertyUnitFamily(PhysicalPropertyIndex)
                    ' A negative unit family means the property has no units: the value is shown
                    ' as "a = ..." only when the first constant is positive.
                    If PhysPropUnitFamily < 0 Then
                        If Not (CurveFitConstant(PhysicalPropertyIndex, 0) <= 0) Then
                            ' print the constant
                            ListBox.Items.Add(PropertyString)
                            ListBox.Items.Add(Convert.ToChar(97) & " = " & ToSTR(CurveFitConstant(PhysicalPropertyIndex, 0)))
                        End If
                    Else
                        ' Other constant properties are shown with their display unit only when
                        ' the stored units are recognized.
                        If UnitsExist(PropertyUnits(PhysicalPropertyIndex)) Then
                            ' print the constant
                            ListBox.Items.Add(PropertyString & " (" & GetCustomDisplayUnit(PhysicalPropertyUnitFamily(PhysicalPropertyIndex), PropertyUnits(PhysicalPropertyIndex)) & ")")
                            ListBox.Items.Add(Convert.ToChar(97) & " = " & ToSTR(CurveFitConstant(PhysicalPropertyIndex, 0)))
                        End If
                    End If

                Else

                    ' data derived from curve fit
                    If CurveFitType(PhysicalPropertyIndex) = 1 Then

                        ' data derived from curve fit with 5 constants
                        ' print header
                        NoData = (NumCurveFitConsts(PhysicalPropertyIndex) = 0)
                        UnitsExitst = UnitsExist(PropertyUnits(PhysicalPropertyIndex))
                        PhysPropUnitFamily = PhysicalPropertyUnitFamily(PhysicalPropertyIndex)
                        ' Only the property name is shown when there are no constants, or when the
                        ' property has a unit family but its units are not recognized.
                        If NoData Or ((Not UnitsExitst) And PhysPropUnitFamily >= 0) Then
                            ' no data or unit not identified, print only the property name
                            ListBox.Items.Add(PropertyString)
                        Else
                            ListBox.Items.Add(PropertyString & " (" & GetCustomDisplayUnit(PhysicalPropertyUnitFamily(PhysicalPropertyIndex), PropertyUnits(PhysicalPropertyIndex)) & ")")
                            ' print curve fit constants
                            For FitConstIndex As Integer = 0 To NumCurveFitConsts(PhysicalPropertyIndex) - 1
                                ' Constants are labeled by letter from character code 97 upward,
                                ' so five constants are listed as a through e.
                                ListBox.Items.Add(Convert.ToChar(97 + FitConstIndex) & " = " & ToSTR(CurveFitConstant(PhysicalPropertyIndex, FitConstIndex)))
                            Next FitConstIndex
                        End If

                        ' data defined by interpolated data
                    ElseIf CurveFitType(PhysicalPropertyIndex) = 2 Then
                        ' print header
                        If ((Not UnitsExist(PropertyUnits(PhysicalPropertyIndex))) And PhysicalPropertyUnitFamily(PhysicalPropertyIndex) >= 0) Then
                            ' unit not identified, print only the property name
                            ListBox.Items.Add(PropertyString)
                        Else
                            ' Fit type 2 shows a header and a fixed "Interpolated Data" line
                            ' instead of constants; fit types other than 1 and 2 add nothing.
                            ListBox.Items.Add(PropertyString & " (" & GetCustomDisplayUnit(PhysicalPropertyUnitFamily(PhysicalPropertyIndex), PropertyUnits(PhysicalPropertyIndex)) & ")")
                            ' print data points
                            ListBox.Items.Add("Interpolated Data")
                        End If

                    End If

                End If

            End If

        Next PhysicalPropertyIndex

    End Sub

End Class
