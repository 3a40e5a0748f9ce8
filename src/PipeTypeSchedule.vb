''' <summary>
''' Holds one pipe type (material, size, name, inside diameter, wall thickness, optional
''' non-cylinder dimensions) plus two variable-length lists of named data sets, friction and
''' insulation, each kept as parallel arrays indexed from 1 with a counter and a default name.
''' AddFrictionModels and AddInsulationModels read a comma-separated record laid out the way
''' BuildData writes it. They append only sets whose names are new, tag each with its source
''' database index and a structure origin, then pass the record's default to
''' SetFrictionDataSetAsDefault or SetInsulationDataSetAsDefault to rank it against the current
''' default. BuildData writes the object back as one record, optionally filtered by database and
''' origin. The Modify and Remove functions edit sets by name and keep every parallel array, and the
''' derived feet values, aligned.
''' </summary>
Friend Class PipeTypeSchedule

    'Data fields
    Public MSTSourceDBIndex As Integer
    Public MaterialName As String
    ''' <summary>
    ''' Written first in BuildData's record; any nonzero value makes BuildData add the four
    ''' NonCylinder fields after field 9, which moves where the friction block begins.
    ''' </summary>
    Public MaterialGeometry As Integer
    Public SizeName As String
    Public Name As String
    ''' <summary>
    ''' Starts at -1; BuildData treats ID &gt; 0, or IDUnits other than "None", as content worth a
    ''' record when building for MSTSourceDBIndex.
    ''' </summary>
    Public ID As Single
    Public IDUnits As String
    'end Data fields


    'Variables for derived fields
    Private mvarWallThickness As Single
    Private mvarWallThicknessUnits As String
    ''' <summary>
    ''' Wall thickness converted to feet; recomputed by both the WallThickness and
    ''' WallThicknessUnits setters, and 0 whenever UnitsExist rejects the units.
    ''' </summary>
    Private mvarWallThicknessFeet As Single
    Friend RoughnessType As Integer
    Friend Roughness As Single
    Friend RoughnessUnits As String
    Public NonCylinder1 As Single
    Public NonCylinder1Units As String
    Public NonCylinder2 As Single
    Public NonCylinder2Units As String

    ''' <summary>
    ''' Friction sets live in these six parallel arrays, sized with upper bound
    ''' mvarNumFrictionDataSets and read from index 1; every add, remove and resize touches all six
    ''' together so index i describes one set in each.
    ''' </summary>
    Private mvarFrictionDescription() As String
    Private mvarFrictionModel() As Integer
    Private mvarFrictionSourceDBIndex() As Integer
    Private mvarFrictionDataStructureOrigin() As Integer
    Private mvarFrictionValue() As Single
    Private mvarFrictionValueUnits() As String
    Private mvarFrictionDataSetDefault As String
    ''' <summary>
    ''' Number of friction sets, which is also the upper bound the friction arrays are trimmed to.
    ''' </summary>
    Private mvarNumFrictionDataSets As Integer


    ''' <summary>
    ''' Origin of the current friction default kept as numeric text via ToSTR and parsed back with
    ''' CInt when two defaults of the same source type are compared, so it must hold an integer
    ''' string once a default is chosen.
    ''' </summary>
    Friend FrictionDataSetDefaultDataStructureOrigin As String
    ''' <summary>
    ''' Cleared by every assignment to FrictionDataSetDefault; when true, BuildData writes the
    ''' record even if no friction or insulation sets pass its filter.
    ''' </summary>
    Friend FrictionDataSetDefaultSetByUser As Boolean
    ''' <summary>
    ''' Insulation sets use seven parallel arrays indexed from 1, with mvarNumInsulationDateSets as
    ''' count and upper bound; adds, removes and resizes always touch all seven.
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
    ''' Per-set thickness in feet, derived by SetInsulationThickness whenever a set's thickness or
    ''' units are stored.
    ''' </summary>
    Private mvarInsulationThicknessFeet() As Single
    ''' <summary>
    ''' Set to 1 on construction and written by BuildData as the first field of the insulation
    ''' block; AddInsulationModels reads that field only to step past it.
    ''' </summary>
    Private mvarInsulationVersion As Integer

    ''' <summary>
    ''' Merges the insulation block of one record into this object. Sets whose names already exist
    ''' are skipped, and new ones are appended with SourceDBIndex and an origin score. The record's
    ''' default is then offered to SetInsulationDataSetAsDefault, even when the record carried no
    ''' sets.
    ''' </summary>
    Friend Sub AddInsulationModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)
        Dim ErrorCount As Integer
        Dim FieldPos As Integer
        Dim i As Integer
        Dim SepType As sepTypeEnum
        Dim TempStr As String
        Dim TempSng As Single
        Dim DataStartField As Integer
        Dim NumNew As Integer
        Dim NumField As Integer
        Dim DataStructureOrigin As Integer
        Dim TotalDataSets As Integer
        Dim DataSetDefault As String
        Dim DataSetName As String

        DataStructureOrigin = 0

        FieldPos = 1
        SepType = sepTypeEnum.SepTypeComma
        ErrorCount = 0

        ' Fields 3 and 4 are the size name and name in BuildData's layout; each non-empty one adds
        ' 1 to DataStructureOrigin, so both filled gives 2, one gives 1, neither gives 0. The
        ' second read takes the field after the first.
        FieldPos = GetFieldPosition(DataLine, SepType, 3, ErrorCount, 1)
        GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
        If Not String.IsNullOrEmpty(TempStr) Then
            DataStructureOrigin = DataStructureOrigin + 1
        End If

        GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
        If Not String.IsNullOrEmpty(TempStr) Then
            DataStructureOrigin = DataStructureOrigin + 1
        End If

        ' The insulation block's position depends on how many friction sets precede it, so it is
        ' computed from the friction block rather than fixed.
        DataStartField = InsulationDataSetStartField(DataLine)

        FieldPos = GetFieldPosition(DataLine, SepType, DataStartField, ErrorCount, 1)

        ' The first field of the insulation block is the version BuildData writes; it is read into
        ' i only to step past it before the default name and the count of sets.
        GetIntegerData(DataLine, FieldPos, SepType, i, ErrorCount)
        GetStringData(DataLine, FieldPos, SepType, DataSetDefault, ErrorCount)
        GetIntegerData(DataLine, FieldPos, SepType, NumNew, ErrorCount)
        ' Arrays grow to hold every incoming set first; skipped duplicates leave trailing slots,
        ' which the trim after the loop removes. Example: 3 existing plus 2 incoming sizes them to
        ' bound 5; if one incoming name is a duplicate they are cut back to 4.
        TotalDataSets = mvarNumInsulationDateSets + NumNew
        If NumNew > 0 Then
            ReDim Preserve mvarInsulationDescription(TotalDataSets)
            ReDim Preserve mvarInsulationDatabase(TotalDataSets)
            ReDim Preserve mvarInsulationSourceDBIndex(TotalDataSets)
            ReDim Preserve mvarInsulationDataStructureOrigin(TotalDataSets)
            ReDim Preserve mvarInsulationThickness(TotalDataSets)
            ReDim Preserve mvarInsulationThicknessUnits(TotalDataSets)
            ReDim Preserve mvarInsulationThicknessFeet(TotalDataSets)
            For NumField = 1 To NumNew
                GetStringData(DataLine, FieldPos, SepType, DataSetName, ErrorCount)

                ' Names are matched across all source databases, so a set already loaded from any
                ' database keeps its earlier values and source index.
                If Not SpecificInsulationDataSetExists(DataSetName) Then
                    mvarNumInsulationDateSets = mvarNumInsulationDateSets + 1

                    mvarInsulationDescription(mvarNumInsulationDateSets) = DataSetName
                    GetStringData(DataLine, FieldPos, SepType, mvarInsulationDatabase(mvarNumInsulationDateSets), ErrorCount)
                    GetSingleData(DataLine, FieldPos, SepType, mvarInsulationThickness(mvarNumInsulationDateSets), ErrorCount)
                    GetStringData(DataLine, FieldPos, SepType, mvarInsulationThicknessUnits(mvarNumInsulationDateSets), ErrorCount)

                    mvarInsulationSourceDBIndex(mvarNumInsulationDateSets) = SourceDBIndex
                    mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets) = DataStructureOrigin

                    ' Must follow the thickness and units reads, since the feet value is derived
                    ' from both.
                    SetInsulationThickness(mvarNumInsulationDateSets)
                Else
                    'Insulation already existed so just advance the file pointer
                    GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
                    GetSingleData(DataLine, FieldPos, SepType, TempSng, ErrorCount)
                    GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
                End If
            Next NumField
            ReDim Preserve mvarInsulationDescription(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDatabase(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationSourceDBIndex(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThickness(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessUnits(mvarNumInsulationDateSets)
            ReDim Preserve mvarInsulationThicknessFeet(mvarNumInsulationDateSets)
        Else
            ' When the record adds nothing and the object had no sets, the arrays are erased,
            ' returning them to the unallocated state a new object starts in.
            If TotalDataSets = 0 Then
                'No insulation datasets existed originally and none have been added.
                'make sure all insulation datasets for this pipe type have been removed.
                Erase mvarInsulationDescription
                Erase mvarInsulationDatabase
                Erase mvarInsulationSourceDBIndex
                Erase mvarInsulationDataStructureOrigin
                Erase mvarInsulationThickness
                Erase mvarInsulationThicknessUnits
                Erase mvarInsulationThicknessFeet
            End If
        End If
        ' Runs on every call, so a record's default can replace the current one even when it
        ' brings no new sets.
        SetInsulationDataSetAsDefault(DataSetDefault, SourceDBIndex, DataStructureOrigin)
    End Sub

    ''' <summary>
    ''' Serializes the pipe type into one comma-separated record in the field order the Add*Models
    ''' readers expect. BuildDBIndex -1 takes sets from every database and OriginMST -1 any origin;
    ''' otherwise only matching sets are written, and n and m use the same filter so the count
    ''' fields agree with the sets that follow.
    ''' </summary>
    Friend Function BuildData(Optional ByRef BuildDBIndex As Integer = -1, Optional ByRef OriginMST As Integer = 2) As String
        Dim sb As New System.Text.StringBuilder
        Dim i As Integer
        Dim ca As String

        ' In EXE_Mode, errors in the rest of the method are ignored and building continues with
        ' whatever has been appended.
        If EXE_Mode Then
            On Error Resume Next
        End If
        'format potential data for model file

        Dim n As Integer = NumFrictionDataSets(BuildDBIndex, OriginMST)
        Dim m As Integer = NumInsulationDataSets(BuildDBIndex, OriginMST)

        ' Returns empty when there is nothing to write: no matching sets, no user-chosen default,
        ' and no meaningful inside diameter for this pipe type's own database. Example: n = 0, m =
        ' 0, both flags false, ID = -1 and IDUnits = "None" returns "" for any BuildDBIndex.
        If n = 0 And m = 0 And Not (FrictionDataSetDefaultSetByUser Or InsulationDataSetDefaultSetByUser Or ((ID > 0 Or IDUnits <> "None") And BuildDBIndex = MSTSourceDBIndex)) Then Return ""

        ca = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)

        sb.Append(ToSTR(MaterialGeometry))
        sb.Append(ca & MaterialName)
        sb.Append(ca & SizeName)
        sb.Append(ca & Name)
        sb.Append(ca & CDecimalWrite(ToSTR(ID)))
        sb.Append(ca & IDUnits)
        sb.Append(ca & CDecimalWrite(ToSTR(mvarWallThickness)))
        sb.Append(ca & mvarWallThicknessUnits)
        ' Field 9. AddFrictionModels and InsulationDataSetStartField read it as the field number
        ' where the friction default begins, so it has to account for the four optional fields
        ' below.
        sb.Append(ca & CDecimalWrite(ToSTR(MSTFrictionDataField(MaterialGeometry))))

        ' Integer used as a condition: any nonzero geometry appends the two non-cylinder
        ' dimensions with their units.
        If MaterialGeometry Then
            sb.Append(ca & CDecimalWrite(ToSTR(NonCylinder1)))
            sb.Append(ca & NonCylinder1Units)
            sb.Append(ca & CDecimalWrite(ToSTR(NonCylinder2)))
            sb.Append(ca & NonCylinder2Units)
        End If

        ' Friction block: default name, count, then four fields per set (description, model,
        ' value, units).
        sb.Append(ca & CDecimalWrite(FrictionDataSetDefault))
        sb.Append(ca & CDecimalWrite(ToSTR(n)))
        With Me
            ' Loops over all stored sets but writes only those passing the same filter
            ' NumFrictionDataSets applied when computing n.
            For i = 1 To mvarNumFrictionDataSets
                If (mvarFrictionSourceDBIndex(i) = BuildDBIndex Or BuildDBIndex = -1) And (mvarFrictionDataStructureOrigin(i) = OriginMST Or OriginMST = -1) Then
                    sb.Append(ca & mvarFrictionDescription(i))
                    sb.Append(ca & CDecimalWrite(ToSTR(mvarFrictionModel(i))))
                    sb.Append(ca & CDecimalWrite(ToSTR(mvarFrictionValue(i))))
                    sb.Append(ca & mvarFrictionValueUnits(i))
                End If
            Next i


            ' Insulation block: version, default name, count, then four fields per set
            ' (description, database, thickness, units); the feet value is derived, so it is not
            ' written.
            sb.Append(ca & CDecimalWrite(ToSTR(mvarInsulationVersion)))
            sb.Append(ca & CDecimalWrite(InsulationDataSetDefault))
            sb.Append(ca & CDecimalWrite(ToSTR(m)))

            For i = 1 To mvarNumInsulationDateSets
                If (mvarInsulationSourceDBIndex(i) = BuildDBIndex Or BuildDBIndex = -1) And (mvarInsulationDataStructureOrigin(i) = OriginMST Or OriginMST = -1) Then
                    sb.Append(ca & mvarInsulationDescription(i))
                    sb.Append(ca & mvarInsulationDatabase(i))
                    sb.Append(ca & CDecimalWrite(ToSTR(mvarInsulationThickness(i))))
                    sb.Append(ca & mvarInsulationThicknessUnits(i))
                End If
            Next i
        End With

        BuildData = sb.ToString()
    End Function
    ''' <summary>
    ''' Every assignment through this property clears FrictionDataSetDefaultSetByUser, including the
    ''' automatic ones from SetFrictionDataSetAsDefault and renames in ModifyFrictionDataSet; a
    ''' caller recording a user choice must set the flag after assigning.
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
    ''' Default indexed property, so obj(i) returns the database name of insulation set i; valid
    ''' indexes run from 1 to the count.
    ''' </summary>
    Default Public ReadOnly Property InsulationDatabase(ByVal Index As Integer) As String
        Get
            InsulationDatabase = mvarInsulationDatabase(Index)
        End Get
    End Property

    ''' <summary>
    ''' As with the friction default, assigning here clears InsulationDataSetDefaultSetByUser.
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
    ''' Looks up the default by plain description across all databases and, when found, formats it
    ''' as "Name (Database)", the same text InsulationDatabaseNameAppend and InsulationComboString
    ''' produce; an unknown or empty default comes back unchanged.
    ''' </summary>
    Friend ReadOnly Property InsulationDataSetAndDatabaseDefault() As String
        Get
            Dim IndexNum As Integer

            IndexNum = InsulationDataSetIndex(mvarInsulationDataSetDefault)
            If IndexNum > 0 Then
                InsulationDataSetAndDatabaseDefault = mvarInsulationDataSetDefault & " (" & mvarInsulationDatabase(IndexNum) & ")"
            Else
                InsulationDataSetAndDatabaseDefault = mvarInsulationDataSetDefault
            End If
        End Get
    End Property

    Public ReadOnly Property InsulationThicknessUnits(ByVal Index As Integer) As String
        Get
            InsulationThicknessUnits = mvarInsulationThicknessUnits(Index)
        End Get

    End Property

    Public ReadOnly Property InsulationDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            InsulationDataStructureOrigin = mvarInsulationDataStructureOrigin(Index)
        End Get

    End Property

    Public ReadOnly Property InsulationDescription(ByVal Index As Integer) As String
        Get
            InsulationDescription = mvarInsulationDescription(Index)
        End Get

    End Property

    Public ReadOnly Property InsulationSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            InsulationSourceDBIndex = mvarInsulationSourceDBIndex(Index)
        End Get

    End Property

    Public ReadOnly Property InsulationThickness(ByVal Index As Integer) As Single
        Get
            InsulationThickness = mvarInsulationThickness(Index)
        End Get

    End Property

    ''' <summary>
    ''' A negative BuildDBIndex counts every database, so with Origin -1 too it returns the total.
    ''' Origin -1 matches any origin.
    ''' </summary>
    Public ReadOnly Property NumInsulationDataSets(Optional ByVal BuildDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            Dim Count As Integer
            Dim i As Integer

            If BuildDBIndex < 0 And Origin = -1 Then
                NumInsulationDataSets = mvarNumInsulationDateSets
            Else
                Count = 0
                For i = 1 To mvarNumInsulationDateSets
                    If (mvarInsulationSourceDBIndex(i) = BuildDBIndex Or BuildDBIndex < 0) And (Origin = mvarInsulationDataStructureOrigin(i) Or Origin = -1) Then
                        Count = Count + 1
                    End If
                Next i
                NumInsulationDataSets = Count
            End If
        End Get
    End Property

    Public ReadOnly Property FrictionDescription(ByVal Index As Integer) As String
        Get
            FrictionDescription = mvarFrictionDescription(Index)
        End Get

    End Property

    Public ReadOnly Property FrictionModel(ByVal Index As Integer) As Integer
        Get
            FrictionModel = mvarFrictionModel(Index)
        End Get

    End Property

    Public ReadOnly Property FrictionSourceDBIndex(ByVal Index As Integer) As Integer
        Get
            FrictionSourceDBIndex = mvarFrictionSourceDBIndex(Index)
        End Get

    End Property

    Public ReadOnly Property FrictionValue(ByVal Index As Integer) As Single
        Get
            FrictionValue = mvarFrictionValue(Index)
        End Get

    End Property

    Public ReadOnly Property FrictionValueUnits(ByVal Index As Integer) As String
        Get
            FrictionValueUnits = mvarFrictionValueUnits(Index)
        End Get

    End Property

    Public ReadOnly Property FrictionDataStructureOrigin(ByVal Index As Integer) As Integer
        Get
            FrictionDataStructureOrigin = mvarFrictionDataStructureOrigin(Index)
        End Get

    End Property

    ''' <summary>
    ''' A negative CheckDBIndex counts every database, so with Origin -1 too it returns the total.
    ''' Origin -1 matches any origin.
    ''' </summary>
    Public ReadOnly Property NumFrictionDataSets(Optional ByVal CheckDBIndex As Integer = -1, Optional ByVal Origin As Integer = -1) As Integer
        Get
            Dim Count As Integer
            Dim i As Integer

            If CheckDBIndex < 0 And Origin = -1 Then
                NumFrictionDataSets = mvarNumFrictionDataSets
            Else
                Count = 0
                For i = 1 To mvarNumFrictionDataSets
                    If (mvarFrictionSourceDBIndex(i) = CheckDBIndex Or CheckDBIndex < 0) And (Origin = mvarFrictionDataStructureOrigin(i) Or Origin = -1) Then
                        Count = Count + 1
                    End If
                Next i
                NumFrictionDataSets = Count
            End If
        End Get
    End Property

    Friend ReadOnly Property InsulationThicknessFeet(ByVal Index As Integer) As Single
        Get
            InsulationThicknessFeet = mvarInsulationThicknessFeet(Index)
        End Get

    End Property

    ''' <summary>
    ''' Setting the value recomputes the feet value with the current units, and setting the units
    ''' does the same with the current value, so either order of assignment leaves WallThicknessFeet
    ''' consistent.
    ''' </summary>
    Public Property WallThickness() As Single
        Get
            WallThickness = mvarWallThickness
        End Get

        Set(ByVal Value As Single)

            mvarWallThickness = Value
            If UnitsExist(mvarWallThicknessUnits) Then
                mvarWallThicknessFeet = mvarWallThickness * Convert_To_Feet(mvarWallThicknessUnits)
            Else
                mvarWallThicknessFeet = 0
            End If
        End Set
    End Property

    Friend ReadOnly Property WallThicknessFeet() As Single
        Get
            WallThicknessFeet = mvarWallThicknessFeet
        End Get
    End Property

    Public Property WallThicknessUnits() As String
        Get
            WallThicknessUnits = mvarWallThicknessUnits
        End Get

        Set(ByVal Value As String)
            mvarWallThicknessUnits = Value

            If UnitsExist(mvarWallThicknessUnits) Then
                mvarWallThicknessFeet = mvarWallThickness * Convert_To_Feet(mvarWallThicknessUnits)
            Else
                mvarWallThicknessFeet = 0
            End If
        End Set
    End Property


    ''' <summary>
    ''' Returns the lowest index whose description matches, or 0 when none does. A negative
    ''' SourceDBIndex searches every database; WithDatabaseName compares against "Description
    ''' (Database)", the form InsulationComboString lists.
    ''' </summary>
    Friend Function InsulationDataSetIndex(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1, Optional ByRef WithDatabaseName As Boolean = False) As Integer
        Dim TempStr As String
        Dim i As Integer

        TempStr = ""
        InsulationDataSetIndex = 0
        With Me
            For i = 1 To mvarNumInsulationDateSets
                If mvarInsulationSourceDBIndex(i) = SourceDBIndex Or SourceDBIndex < 0 Then
                    If WithDatabaseName Then
                        TempStr = InsulationDatabaseNameAppend(i)
                    End If

                    ' TempStr stays empty unless WithDatabaseName is set, in which case it is
                    ' rebuilt for each candidate before comparing.
                    If mvarInsulationDescription(i) & TempStr = InsulationDataSet Then
                        InsulationDataSetIndex = i
                        Exit For
                    End If
                End If
            Next i
        End With

    End Function
    ''' <summary>
    ''' Same search as InsulationDataSetIndex with WithDatabaseName set: matches the "Description
    ''' (Database)" form and returns 0 when nothing matches.
    ''' </summary>
    Private Function InsulationDataSetAndDatabaseIndex(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Integer
        Dim i As Integer

        InsulationDataSetAndDatabaseIndex = 0
        With Me
            For i = 1 To mvarNumInsulationDateSets
                If mvarInsulationSourceDBIndex(i) = SourceDBIndex Or SourceDBIndex < 0 Then
                    If mvarInsulationDescription(i) & " (" & mvarInsulationDatabase(i) & ")" = InsulationDataSet Then
                        InsulationDataSetAndDatabaseIndex = i
                        Exit For
                    End If
                End If
            Next i
        End With

    End Function
    ''' <summary>
    ''' Walks the friction block to find the field number where the insulation block starts. Field 9
    ''' gives the friction default's field number; the friction count follows that name, and each
    ''' friction set takes four fields. Example: field 9 holding 10 and a count of 3 gives 10 + 2 +
    ''' 12 = 24, the insulation version field.
    ''' </summary>
    Private Function InsulationDataSetStartField(ByRef DataLine As String) As Integer
        Dim ErrorCount As Integer
        Dim FieldPos As Integer
        Dim SepType As sepTypeEnum
        Dim NumberNonFriction As Integer
        Dim NumberFriction As Integer
        Dim TempStr As String

        FieldPos = 1
        SepType = sepTypeEnum.SepTypeComma

        FieldPos = GetFieldPosition(DataLine, SepType, 9, ErrorCount, 1)
        GetIntegerData(DataLine, FieldPos, SepType, NumberFriction, ErrorCount)
        FieldPos = GetFieldPosition(DataLine, SepType, NumberFriction, ErrorCount, 1)
        GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
        GetIntegerData(DataLine, FieldPos, SepType, NumberNonFriction, ErrorCount)

        InsulationDataSetStartField = NumberFriction + 2 + NumberNonFriction * 4
    End Function


    ''' <summary>
    ''' Compares against every friction description regardless of source database.
    ''' </summary>
    Public Function IsDuplicateFrictionName(ByRef NewFrictionName As String) As Boolean
        Dim i As Integer

        IsDuplicateFrictionName = False
        For i = 1 To NumFrictionDataSets()
            If NewFrictionName = FrictionDescription(i) Then
                IsDuplicateFrictionName = True
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Compares against every insulation description regardless of source database, so the same
    ''' name from two databases counts as a duplicate.
    ''' </summary>
    Public Function IsDuplicateInsulationName(ByRef NewInsulationName As String) As Boolean
        Dim i As Integer

        IsDuplicateInsulationName = False
        For i = 1 To NumInsulationDataSets()
            If NewInsulationName = InsulationDescription(i) Then
                IsDuplicateInsulationName = True
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Renames and updates one insulation set found by its old description in any database. Returns
    ''' False when the old name is missing or the new name belongs to another set; keeping the same
    ''' name skips the duplicate check, which would otherwise match the set being edited.
    ''' </summary>
    Friend Function ModifyInsulationDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalInsulationThickness As Single, ByRef LocalInsulationThicknessUnits As String, ByRef LocalInsulationDatabase As String) As Boolean
        Dim ModifyIndex As Integer

        ModifyIndex = InsulationDataSetIndex(OldDataSetName)

        If ModifyIndex = 0 Then
            ModifyInsulationDataSet = False
        Else
            If OldDataSetName = NewDataSetName Then
            ElseIf IsDuplicateInsulationName(NewDataSetName) Then
                ModifyInsulationDataSet = False
                Exit Function
            End If

            ModifyInsulationDataSet = True
            mvarInsulationDescription(ModifyIndex) = NewDataSetName

            ' A rename carries the default along; assigning through the property also clears
            ' InsulationDataSetDefaultSetByUser.
            If InsulationDataSetDefault = OldDataSetName Then
                InsulationDataSetDefault = NewDataSetName
            End If
            mvarInsulationThickness(ModifyIndex) = LocalInsulationThickness
            mvarInsulationThicknessUnits(ModifyIndex) = LocalInsulationThicknessUnits
            ' Placed after both thickness and units are stored, since the feet value is derived
            ' from the pair.
            SetInsulationThickness(ModifyIndex)
            mvarInsulationDatabase(ModifyIndex) = LocalInsulationDatabase
        End If

    End Function

    ''' <summary>
    ''' Removes one insulation set by description and returns True if it did. With SourceDBIndex -1
    ''' the first matching name in any database is removed; with a database index only a set loaded
    ''' from that database qualifies. Each call removes one entry, so sets sharing a name need
    ''' repeated calls.
    ''' </summary>
    Friend Function RemoveInsulationDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean
        Dim RemoveIndex As Integer
        Dim i As Integer

        RemoveInsulationDataSet = False
        RemoveIndex = InsulationDataSetIndex(DataSetDescription, SourceDBIndex)

        If RemoveIndex = 0 Then
            'invalid data set name
        Else
            If SourceDBIndex = -1 Then
                'remove all data sets with the passed data set name
            ElseIf mvarInsulationSourceDBIndex(RemoveIndex) <> SourceDBIndex Then
                'the data set is part of a database other than the one being removed
                Exit Function
            Else
                'the data set was added from this database and does not match any data sets in a lower level database
            End If

            'found a data set to remove
            With Me
                ' Shifts every later set down one slot in all seven arrays to close the gap,
                ' keeping index i aligned across them.
                For i = RemoveIndex To mvarNumInsulationDateSets - 1
                    mvarInsulationDescription(i) = mvarInsulationDescription(i + 1)
                    mvarInsulationDatabase(i) = mvarInsulationDatabase(i + 1)
                    mvarInsulationSourceDBIndex(i) = mvarInsulationSourceDBIndex(i + 1)
                    mvarInsulationDataStructureOrigin(i) = mvarInsulationDataStructureOrigin(i + 1)
                    mvarInsulationThickness(i) = mvarInsulationThickness(i + 1)
                    mvarInsulationThicknessUnits(i) = mvarInsulationThicknessUnits(i + 1)
                    mvarInsulationThicknessFeet(i) = mvarInsulationThicknessFeet(i + 1)
                Next i
                mvarNumInsulationDateSets = mvarNumInsulationDateSets - 1
                ' When the last set goes, the arrays are erased rather than shrunk to bound 0,
                ' matching their state before any set was added.
                If mvarNumInsulationDateSets > 0 Then
                    ReDim Preserve mvarInsulationDescription(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationDatabase(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationSourceDBIndex(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationDataStructureOrigin(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThickness(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThicknessUnits(mvarNumInsulationDateSets)
                    ReDim Preserve mvarInsulationThicknessFeet(mvarNumInsulationDateSets)
                Else
                    'all insulation data sets were removed
                    Erase mvarInsulationDescription
                    Erase mvarInsulationDatabase
                    Erase mvarInsulationSourceDBIndex
                    Erase mvarInsulationDataStructureOrigin
                    Erase mvarInsulationThickness
                    Erase mvarInsulationThicknessUnits
                    Erase mvarInsulationThicknessFeet
                End If
            End With

            RemoveInsulationDataSet = True
        End If

    End Function

    ''' <summary>
    ''' Decides whether ProposedDataSetDefault replaces the current insulation default. An empty
    ''' current default takes the proposal if it names a stored set, otherwise the first set. An
    ''' empty proposal keeps the current default. With both present, the database source types of
    ''' the two sets rank them.
    ''' </summary>
    Private Sub SetInsulationDataSetAsDefault(ByRef ProposedDataSetDefault As String, Optional ByRef SourceDBIndex As Integer = 2, Optional ByRef DataStructureOrigin As Integer = 0)
        Dim n1 As Integer
        Dim n2 As Integer
        Dim r1 As Integer
        Dim r2 As Integer

        If String.IsNullOrEmpty(mvarInsulationDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If mvarNumInsulationDateSets > 0 Then
                InsulationDataSetDefault = mvarInsulationDescription(1)
            End If
        ElseIf String.IsNullOrEmpty(mvarInsulationDataSetDefault) And Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If SpecificInsulationDataSetExists(ProposedDataSetDefault) Then
                InsulationDataSetDefault = ProposedDataSetDefault
            ElseIf mvarNumInsulationDateSets > 0 Then
                InsulationDataSetDefault = mvarInsulationDescription(1)
            End If
        ElseIf Not String.IsNullOrEmpty(mvarInsulationDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            'no-op
        Else
            'both have values
            If Not SpecificInsulationDataSetExists(ProposedDataSetDefault) Then Exit Sub
            ' r1 and r2 are the DBSourceType of the databases the current and proposed sets were
            ' loaded from.
            n1 = InsulationDataSetIndex(mvarInsulationDataSetDefault)
            r1 = DatabaseObj(mvarInsulationSourceDBIndex(n1)).DBSourceType
            n2 = InsulationDataSetIndex(ProposedDataSetDefault)
            r2 = DatabaseObj(mvarInsulationSourceDBIndex(n2)).DBSourceType
            ' A current default naming no stored set yields; equal source types keep the current;
            ' a type 2 proposal wins; a type 2 current stays; a proposal of type 3 or above wins
            ' only from a higher database index. Example: r1 = 3, r2 = 4, indexes 1 and 5 gives 5
            ' > 1, so the proposal wins.
            If n1 = 0 Then
                InsulationDataSetDefault = ProposedDataSetDefault
            ElseIf r2 = r1 Then
            ElseIf r2 = 2 Then
                InsulationDataSetDefault = ProposedDataSetDefault
            ElseIf r1 = 2 Then
            ElseIf r2 >= 3 Then
                'the first one added is outranking the one being added
                If mvarInsulationSourceDBIndex(n2) > mvarInsulationSourceDBIndex(n1) Then
                    InsulationDataSetDefault = ProposedDataSetDefault
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Searches every database unless SourceDBIndex is given; callers in this class use the
    ''' default, so a name loaded from any database counts.
    ''' </summary>
    Private Function SpecificInsulationDataSetExists(ByRef InsulationDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean
        'returns true if the specific insulation data set exists, false otherwise
        If InsulationDataSetIndex(InsulationDataSet, SourceDBIndex) = 0 Then
            SpecificInsulationDataSetExists = False
        Else
            SpecificInsulationDataSetExists = True
        End If
    End Function

    ''' <summary>
    ''' Builds the " (Database)" suffix used in display strings and in name-plus-database lookups.
    ''' </summary>
    Friend Function InsulationDatabaseNameAppend(ByRef Index As Integer)

        InsulationDatabaseNameAppend = " (" & mvarInsulationDatabase(Index) & ")"

    End Function

    ''' <summary>
    ''' Merges the friction block of one record; fields 3 and 4 set DataStructureOrigin as in
    ''' AddInsulationModels, and the record's default is offered to SetFrictionDataSetAsDefault on
    ''' every call.
    ''' </summary>
    Friend Sub AddFrictionModels(ByRef DataLine As String, ByRef SourceDBIndex As Integer)
        Dim ErrorCount As Integer
        Dim FieldPos As Integer
        Dim SepType As sepTypeEnum
        Dim TempStr As String
        Dim TempSng As Single
        Dim TempInt As Integer
        Dim NumNew As Integer
        Dim NumField As Integer
        Dim DataStructureOrigin As Integer
        Dim TotalDataSets As Integer
        Dim DataSetDefault As String
        Dim DataSetName As String

        DataStructureOrigin = 0

        FieldPos = 1
        SepType = sepTypeEnum.SepTypeComma
        ErrorCount = 0

        FieldPos = GetFieldPosition(DataLine, SepType, 3, ErrorCount, 1)
        GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
        If Not String.IsNullOrEmpty(TempStr) Then
            DataStructureOrigin = DataStructureOrigin + 1
        End If

        GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
        If Not String.IsNullOrEmpty(TempStr) Then
            DataStructureOrigin = DataStructureOrigin + 1
        End If

        ' Field 9 holds the field number of the friction default; jumping there lands on the
        ' default name followed by the count of sets.
        FieldPos = GetFieldPosition(DataLine, SepType, 9, ErrorCount, 1)
        GetIntegerData(DataLine, FieldPos, SepType, TempInt, ErrorCount)
        FieldPos = GetFieldPosition(DataLine, SepType, TempInt, ErrorCount, 1)
        GetStringData(DataLine, FieldPos, SepType, DataSetDefault, ErrorCount)
        GetIntegerData(DataLine, FieldPos, SepType, NumNew, ErrorCount)
        ' Arrays are sized for all incoming sets, then trimmed to the real count once duplicates
        ' have been skipped.
        TotalDataSets = mvarNumFrictionDataSets + NumNew
        If NumNew > 0 Then
            ReDim Preserve mvarFrictionDescription(TotalDataSets)
            ReDim Preserve mvarFrictionModel(TotalDataSets)
            ReDim Preserve mvarFrictionSourceDBIndex(TotalDataSets)
            ReDim Preserve mvarFrictionDataStructureOrigin(TotalDataSets)
            ReDim Preserve mvarFrictionValue(TotalDataSets)
            ReDim Preserve mvarFrictionValueUnits(TotalDataSets)
            For NumField = 1 To NumNew
                GetStringData(DataLine, FieldPos, SepType, DataSetName, ErrorCount)

                ' Names are matched across all databases; a duplicate keeps the values and source
                ' index of the set loaded first.
                If Not SpecificFrictionDataSetExists(DataSetName) Then
                    mvarNumFrictionDataSets = mvarNumFrictionDataSets + 1

                    mvarFrictionDescription(mvarNumFrictionDataSets) = DataSetName
                    GetIntegerData(DataLine, FieldPos, SepType, mvarFrictionModel(mvarNumFrictionDataSets), ErrorCount)
                    GetSingleData(DataLine, FieldPos, SepType, mvarFrictionValue(mvarNumFrictionDataSets), ErrorCount)
                    GetStringData(DataLine, FieldPos, SepType, mvarFrictionValueUnits(mvarNumFrictionDataSets), ErrorCount)
                    mvarFrictionSourceDBIndex(mvarNumFrictionDataSets) = SourceDBIndex
                    mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets) = DataStructureOrigin
                Else
                    'Friction model already existed so just advance the file pointer
                    GetIntegerData(DataLine, FieldPos, SepType, TempInt, ErrorCount)
                    GetSingleData(DataLine, FieldPos, SepType, TempSng, ErrorCount)
                    GetStringData(DataLine, FieldPos, SepType, TempStr, ErrorCount)
                End If
            Next NumField
            ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
            ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)
        Else
            If TotalDataSets = 0 Then
                'No friction models existed originally and none have been added.
                'make sure all friction models for this pipe type have been removed.
                Erase mvarFrictionDescription
                Erase mvarFrictionModel
                Erase mvarFrictionSourceDBIndex
                Erase mvarFrictionDataStructureOrigin
                Erase mvarFrictionValue
                Erase mvarFrictionValueUnits
            End If

        End If
        SetFrictionDataSetAsDefault(DataSetDefault, SourceDBIndex, DataStructureOrigin)

    End Sub
    ''' <summary>
    ''' Sets up the empty state: no sets, empty default names, "None" units, ID -1 and no owning
    ''' database. WallThicknessUnits goes through its setter, so WallThicknessFeet is computed here
    ''' too.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        mvarNumFrictionDataSets = 0
        mvarNumInsulationDateSets = 0
        mvarFrictionDataSetDefault = ""
        mvarInsulationDataSetDefault = ""
        WallThicknessUnits = "None"
        IDUnits = "None"
        ID = -1
        FrictionDataSetDefaultSetByUser = False
        InsulationDataSetDefaultSetByUser = False
        MSTSourceDBIndex = -1
        mvarInsulationVersion = 1
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Friction counterpart of SetInsulationDataSetAsDefault; besides the name, it keeps
    ''' FrictionDataSetDefaultDataStructureOrigin in step with the chosen set.
    ''' </summary>
    Private Sub SetFrictionDataSetAsDefault(ByRef ProposedDataSetDefault As String, Optional ByRef SourceDBIndex As Integer = 2, Optional ByRef DataStructureOrigin As Integer = 2)
        Dim n1 As Integer
        Dim n2 As Integer
        Dim r1 As Integer
        Dim r2 As Integer

        ' Every assignment in this method records the chosen set's origin as text, which the
        ' equal-source-type comparison below reads back.
        If String.IsNullOrEmpty(mvarFrictionDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If mvarNumFrictionDataSets > 0 Then
                FrictionDataSetDefault = mvarFrictionDescription(1)
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(mvarFrictionDataStructureOrigin(1))
            End If
        ElseIf String.IsNullOrEmpty(mvarFrictionDataSetDefault) And Not String.IsNullOrEmpty(ProposedDataSetDefault) Then
            If SpecificFrictionDataSetExists(ProposedDataSetDefault) Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            ElseIf mvarNumFrictionDataSets > 0 Then
                FrictionDataSetDefault = mvarFrictionDescription(1)
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(mvarFrictionDataStructureOrigin(1))
            End If
        ElseIf Not String.IsNullOrEmpty(mvarFrictionDataSetDefault) And String.IsNullOrEmpty(ProposedDataSetDefault) Then
            'no-op
        Else
            'both have values
            If Not SpecificFrictionDataSetExists(ProposedDataSetDefault) Then Exit Sub
            n1 = FrictionDataSetIndex(mvarFrictionDataSetDefault)
            r1 = DatabaseObj(mvarFrictionSourceDBIndex(n1)).DBSourceType
            n2 = FrictionDataSetIndex(ProposedDataSetDefault)
            r2 = DatabaseObj(mvarFrictionSourceDBIndex(n2)).DBSourceType
            ' Same ranking as the insulation version except for equal source types, where the
            ' higher structure origin wins. Example: stored origin "1" and proposed origin 2 gives
            ' 2 > 1, so the proposal replaces the default; equal origins keep the current one.
            If n1 = 0 Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            ElseIf r2 = r1 Then
                'compare data structure origins
                If DataStructureOrigin > CInt(FrictionDataSetDefaultDataStructureOrigin) Then
                    FrictionDataSetDefault = ProposedDataSetDefault
                    FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
                End If
            ElseIf r2 = 2 Then
                FrictionDataSetDefault = ProposedDataSetDefault
                FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
            ElseIf r1 = 2 Then
            ElseIf r2 >= 3 Then
                'the first one added is outranking the one being added
                If mvarFrictionSourceDBIndex(n2) > mvarFrictionSourceDBIndex(n1) Then
                    FrictionDataSetDefault = ProposedDataSetDefault
                    FrictionDataSetDefaultDataStructureOrigin = ToSTR(DataStructureOrigin)
                End If
            End If
        End If

    End Sub

    Private Function SpecificFrictionDataSetExists(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean
        'returns true if the specific friction data set exists, false otherwise
        If FrictionDataSetIndex(FrictionDataSet, SourceDBIndex) = 0 Then
            SpecificFrictionDataSetExists = False
        Else
            SpecificFrictionDataSetExists = True
        End If
    End Function
    ''' <summary>
    ''' Returns the lowest index whose description matches, or 0; a negative SourceDBIndex searches
    ''' every database.
    ''' </summary>
    Friend Function FrictionDataSetIndex(ByRef FrictionDataSet As String, Optional ByRef SourceDBIndex As Integer = -1) As Integer
        Dim FrictionDataSetNum As Integer

        FrictionDataSetIndex = 0
        For FrictionDataSetNum = 1 To mvarNumFrictionDataSets
            If mvarFrictionSourceDBIndex(FrictionDataSetNum) = SourceDBIndex Or SourceDBIndex < 0 Then
                If mvarFrictionDescription(FrictionDataSetNum) = FrictionDataSet Then
                    FrictionDataSetIndex = FrictionDataSetNum
                    Exit For
                End If
            End If
        Next FrictionDataSetNum

    End Function
    ''' <summary>
    ''' Always returns 2.
    ''' </summary>
    Private Function ThisSourceMST() As Integer
        ThisSourceMST = 2
    End Function

    ''' <summary>
    ''' Removes one friction set by description under the same rules as RemoveInsulationDataSet.
    ''' When the last set goes, the arrays are resized to bound 0 rather than erased, so only slot 0
    ''' remains.
    ''' </summary>
    Friend Function RemoveFrictionDataSet(ByRef DataSetDescription As String, Optional ByRef SourceDBIndex As Integer = -1) As Boolean
        Dim RemoveIndex As Integer
        Dim FldNum As Integer

        RemoveFrictionDataSet = False
        RemoveIndex = FrictionDataSetIndex(DataSetDescription, SourceDBIndex)

        If RemoveIndex = 0 Then
            'invalid data set name
        Else
            If SourceDBIndex = -1 Then
                'remove all data sets with the passed data set name
            ElseIf mvarFrictionSourceDBIndex(RemoveIndex) <> SourceDBIndex Then
                'the data set is part of a database other than the one being removed
                Exit Function
            Else
                'the data set was added from this database and does not match any data sets in a lower level database
            End If

            'found a data set to remove
            With Me
                For FldNum = RemoveIndex To mvarNumFrictionDataSets - 1
                    mvarFrictionDescription(FldNum) = mvarFrictionDescription(FldNum + 1)
                    mvarFrictionModel(FldNum) = mvarFrictionModel(FldNum + 1)
                    mvarFrictionSourceDBIndex(FldNum) = mvarFrictionSourceDBIndex(FldNum + 1)
                    mvarFrictionDataStructureOrigin(FldNum) = mvarFrictionDataStructureOrigin(FldNum + 1)
                    mvarFrictionValue(FldNum) = mvarFrictionValue(FldNum + 1)
                    mvarFrictionValueUnits(FldNum) = mvarFrictionValueUnits(FldNum + 1)
                Next FldNum
                mvarNumFrictionDataSets = mvarNumFrictionDataSets - 1
                ReDim Preserve mvarFrictionDescription(mvarNumFrictionDataSets)
                ReDim Preserve mvarFrictionModel(mvarNumFrictionDataSets)
                ReDim Preserve mvarFrictionSourceDBIndex(mvarNumFrictionDataSets)
                ReDim Preserve mvarFrictionDataStructureOrigin(mvarNumFrictionDataSets)
                ReDim Preserve mvarFrictionValue(mvarNumFrictionDataSets)
                ReDim Preserve mvarFrictionValueUnits(mvarNumFrictionDataSets)
            End With

            RemoveFrictionDataSet = True
        End If

    End Function

    ''' <summary>
    ''' Renames and updates one friction set by old description; returns False if it is missing or
    ''' the new name belongs to another set. The same-name branch skips the duplicate check so a set
    ''' can be edited without renaming.
    ''' </summary>
    Friend Function ModifyFrictionDataSet(ByRef OldDataSetName As String, ByRef NewDataSetName As String, ByRef LocalFrictionValue As Single, ByRef LocalFrictionValueUnits As String, ByRef LocalFrictionModel As Integer) As Boolean
        Dim ModifyIndex As Integer


        ModifyIndex = FrictionDataSetIndex(OldDataSetName)

        If ModifyIndex = 0 Then
            ModifyFrictionDataSet = False
        Else
            If OldDataSetName = NewDataSetName Then
            ElseIf IsDuplicateFrictionName(NewDataSetName) Then
                ModifyFrictionDataSet = False
                Exit Function
            End If

            ModifyFrictionDataSet = True
            mvarFrictionDescription(ModifyIndex) = NewDataSetName

            ' The default follows a rename; going through the property also clears
            ' FrictionDataSetDefaultSetByUser.
            If FrictionDataSetDefault = OldDataSetName Then
                FrictionDataSetDefault = NewDataSetName
            End If
            mvarFrictionValue(ModifyIndex) = LocalFrictionValue
            mvarFrictionValueUnits(ModifyIndex) = LocalFrictionValueUnits
            mvarFrictionModel(ModifyIndex) = LocalFrictionModel
        End If

    End Function

    ''' <summary>
    ''' Builds a "|"-separated list of "Description (Database)" entries, one for each insulation
    ''' set, ordered by Sort_String_Array, or "" when there are none. Two sets give two entries
    ''' joined by one "|", with no leading or trailing delimiter.
    ''' </summary>
    Friend Function InsulationComboString() As String
        Dim TempStr() As String
        Dim Delim As String
        Dim List As String
        Dim Index As Integer
        Dim FirstString As Boolean
        Dim NumIns As Integer

        NumIns = mvarNumInsulationDateSets
        If NumIns = 0 Then Return ""

        ' TempStr is filled from index 1 to match the 1-based layout, and NumIns is passed with it
        ' as the count of filled slots.
        ReDim TempStr(NumIns)
        Delim = "|"
        List = ""
        FirstString = True

        For Index = 1 To NumIns
            TempStr(Index) = mvarInsulationDescription(Index) & InsulationDatabaseNameAppend(Index)
        Next Index
        Sort_String_Array(TempStr, NumIns)

        For Index = 1 To NumIns
            ' The delimiter is added only before the second and later entries.
            If FirstString = False Then
                List = List & Delim
            End If
            List = List & TempStr(Index)
            FirstString = False
        Next Index

        Return List
    End Function

    ''' <summary>
    ''' Recomputes one set's feet value from its thickness and units, giving 0 when UnitsExist
    ''' rejects the units; both values must already be stored.
    ''' </summary>
    Private Function SetInsulationThickness(ByRef Index As Integer)
        If UnitsExist(mvarInsulationThicknessUnits(Index)) Then
            mvarInsulationThicknessFeet(Index) = mvarInsulationThickness(Index) * Convert_To_Feet(mvarInsulationThicknessUnits(Index))
        Else
            mvarInsulationThicknessFeet(Index) = 0
        End If
    End Function

End Class
