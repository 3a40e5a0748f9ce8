''' <summary>
''' Keeps one family's unit types in a 1-based array (slot 0 unused) sorted by upper-cased name,
''' plus three default-unit slots, one per unit system 0 to 2, each holding an array index or 0 for
''' unset. AddUnitType inserts each new unit at its sorted position and records that slot in
''' mvarNewUnitTypeIndex, which CopyMeFrom reads straight after each add to fill the remaining
''' conversion fields. DeleteUnitType and RemoveCustomUnits shrink the array and then repair the
''' default slots so they still name valid units. When EXE_Mode is True, many members skip runtime
''' errors instead of raising them.
''' </summary>
Class UnitFamily_Cls
    Friend FamilyName As String
    Friend FamilyStatus As Integer
    Private mvarNumUnits As Integer
    Friend BaseUnit As String
    Private mvarDefaultUnitIndex(2) As Integer
    Private mvarNewUnitTypeIndex As Integer
    Private mvarUnitType() As UnitType

    Friend Sub AddUnitType(ByRef UnitName As String, ByRef UnitSystem As Integer, _
                    ByRef UnitStatus As Integer, ByRef UnitDescription As String, _
                    ByRef UnitSource As Integer, _
                    Optional ByVal CommonUnitLevel As Units_Mod.unitcommonlevelEnum = Units_Mod.unitcommonlevelEnum.unitcommonlevelComplete, Optional ByVal NewUserUnit As Boolean = False)
        'insert a new unittype in the list as instructed

        Dim CheckIndex As Integer
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        'check whether the units is already there
        '1. if there is one already, then exit sub
        '2. if current unit type is not, then add another unit type
        For CheckIndex = 1 To mvarNumUnits
            ' The duplicate check is an exact, case-sensitive match, while the ordering below
            ' compares upper-cased names, so two names differing only in case are both stored. On
            ' a duplicate, mvarNewUnitTypeIndex keeps its previous value.
            If (mvarUnitType(CheckIndex).Name = UnitName) Then
                Exit Sub
            End If
        Next CheckIndex

        'Increase unit array first
        mvarNumUnits = mvarNumUnits + 1
        ' The array grows by one, leaving the new last slot empty for the shift below.
        ReDim Preserve mvarUnitType(mvarNumUnits)

        'search for the insertion index
        mvarNewUnitTypeIndex = 1
        ' Insertion step walking down from the old last entry: each entry whose name sorts after
        ' the new name moves up one slot. Example: with A, C, D and new name B, D moves to 4, C
        ' moves to 3, A stops the loop and B goes to slot 2. If every name sorts after it, or the
        ' list was empty, the slot stays 1.
        For Index = mvarNumUnits - 1 To 1 Step -1
            If CommonStrings.ToUpperAFT(mvarUnitType(Index).Name) > CommonStrings.ToUpperAFT(UnitName) Then
                'copy the element one notch up
                mvarUnitType(Index + 1) = mvarUnitType(Index)
                mvarUnitType(Index) = Nothing
            Else
                mvarNewUnitTypeIndex = Index + 1
                Exit For
            End If
        Next Index

        'fill in the new unit type
        mvarUnitType(mvarNewUnitTypeIndex) = New UnitType
        mvarUnitType(mvarNewUnitTypeIndex).Name = UnitName
        mvarUnitType(mvarNewUnitTypeIndex).UnitSystem = UnitSystem
        mvarUnitType(mvarNewUnitTypeIndex).Status = UnitStatus
        mvarUnitType(mvarNewUnitTypeIndex).Description = UnitDescription
        mvarUnitType(mvarNewUnitTypeIndex).Source = UnitSource
        mvarUnitType(mvarNewUnitTypeIndex).CommonLevel = CommonUnitLevel
        'Alternate unit as itself in case it is a new user unit
        If NewUserUnit Then
            ' Only new user units get an alternate unit here; otherwise AlternateUnit is left as
            ' the new object has it.
            mvarUnitType(mvarNewUnitTypeIndex).AlternateUnit = UnitName
        End If

        ' Defaults at or after the insertion slot move up one so they keep naming the same unit,
        ' e.g. a default of 2 becomes 3 when the new unit lands at 2. Unset defaults (0) never
        ' match because the slot is at least 1.
        For Index = 0 To 2
            If mvarDefaultUnitIndex(Index) >= mvarNewUnitTypeIndex Then
                mvarDefaultUnitIndex(Index) = mvarDefaultUnitIndex(Index) + 1
            End If
        Next Index
    End Sub

    ''' <summary>
    ''' The array is rebuilt through AddUnitType rather than copied slot by slot, so ordering and
    ''' mvarNewUnitTypeIndex are computed here. Fields that AddUnitType does not take are then
    ''' written into the slot it reports.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherUnitFamily As UnitFamily_Cls)
        ' copy all information from OtherUnitFamily object
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        'remove any existing data in this object
        For Index = 1 To mvarNumUnits
            mvarUnitType(Index) = Nothing
        Next Index
        ' With the count at 0, AddUnitType treats the array as empty, and its ReDim Preserve
        ' resizes it to match the units copied.
        mvarNumUnits = 0

        With OtherUnitFamily
            FamilyName = .FamilyName
            FamilyStatus = .FamilyStatus
            'copy all units categories
            For Index = 1 To .NumUnits
                With .UnitType(Index)
                    AddUnitType(.Name, .UnitSystem, .Status, .Description, .Source, .CommonLevel)
                    mvarUnitType(mvarNewUnitTypeIndex).ConvertAdd = .ConvertAdd
                    mvarUnitType(mvarNewUnitTypeIndex).ConvertMultiply = .ConvertMultiply
                    mvarUnitType(mvarNewUnitTypeIndex).UsesOffset = .UsesOffset
                    mvarUnitType(mvarNewUnitTypeIndex).IsAbsloute = .IsAbsloute
                    mvarUnitType(mvarNewUnitTypeIndex).AlternateUnit = .AlternateUnit
                End With
            Next Index
            BaseUnit = .BaseUnit
            'default units
            For Index = 0 To 2
                ' Defaults are resolved by name into this object's own slots. A source default of
                ' "None" (empty family) gives 0 unless a unit has that name.
                mvarDefaultUnitIndex(Index) = GetCustomIndex(.DefaultUnits(Index))
            Next Index
        End With
    End Sub

    ''' <summary>
    ''' Falls back to the first unit when the system's default is unset, and to "None" when the
    ''' family has no units.
    ''' </summary>
    Default Friend ReadOnly Property DefaultUnits(ByVal UnitSystem As Units_Mod.unitsystemEnum) As String
        Get
            If EXE_Mode = True Then On Error Resume Next

            If mvarDefaultUnitIndex(UnitSystem) > 0 Then
                DefaultUnits = mvarUnitType(mvarDefaultUnitIndex(UnitSystem)).Name
            Else
                If mvarNumUnits > 0 Then
                    DefaultUnits = mvarUnitType(1).Name
                Else
                    DefaultUnits = "None"
                End If
            End If
        End Get

    End Property

    Friend ReadOnly Property NewUnitTypeIndex() As Integer
        Get
            NewUnitTypeIndex = mvarNewUnitTypeIndex
        End Get
    End Property

    ''' <summary>
    ''' An out-of-range index returns Nothing on read and is ignored on write.
    ''' </summary>
    Friend Property UnitType(ByVal Index As Integer) As UnitType
        Get
            If EXE_Mode = True Then On Error Resume Next

            If Index > 0 And Index <= mvarNumUnits Then
                UnitType = mvarUnitType(Index)
            End If
        End Get

        Set(ByVal Value As UnitType)
            If EXE_Mode = True Then On Error Resume Next

            If Index > 0 And Index <= mvarNumUnits Then
                mvarUnitType(Index) = Nothing
                mvarUnitType(Index) = Value
            End If
        End Set

    End Property

    Friend ReadOnly Property NumUnits() As Integer
        Get
            NumUnits = mvarNumUnits
        End Get
    End Property


    Friend Sub DeleteUnitType(ByRef UnitName As String)
        Dim RemoveIndex As Integer
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        RemoveIndex = GetCustomIndex(UnitName)
        If RemoveIndex = 0 Then Exit Sub
        ' Entries after the removed one shift down one slot, and the freed last slot is cleared
        ' before the array shrinks.
        For Index = RemoveIndex + 1 To mvarNumUnits
            mvarUnitType(Index - 1) = mvarUnitType(Index)
        Next Index
        mvarUnitType(mvarNumUnits) = Nothing
        mvarNumUnits = mvarNumUnits - 1
        ReDim Preserve mvarUnitType(mvarNumUnits)

        ' Example with five units, defaults 2, 4, 5 and unit 4 removed: 2 stays, 4 stays and now
        ' names the old fifth unit, and 5 becomes 4.
        For Index = 0 To 2
            ' A default pointing at the removed unit now refers to the unit that followed it,
            ' or is unset (0) when the removed unit was the last one.
            If mvarDefaultUnitIndex(Index) > RemoveIndex Then
                mvarDefaultUnitIndex(Index) = mvarDefaultUnitIndex(Index) - 1
            ElseIf mvarDefaultUnitIndex(Index) > mvarNumUnits Then
                mvarDefaultUnitIndex(Index) = 0
            End If
        Next Index

    End Sub

    ''' <summary>
    ''' Exact, case-sensitive linear search; 0 means not found, which callers use as the absent
    ''' marker.
    ''' </summary>
    Friend Function GetCustomIndex(ByRef UnitName As String) As Integer
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        For Index = 1 To mvarNumUnits
            If mvarUnitType(Index).Name = UnitName Then
                GetCustomIndex = Index
                Exit Function
            End If
        Next Index
        GetCustomIndex = 0
    End Function


    Friend Sub RemoveCustomUnits()
        ' for each family remove entries whose source == custom
        '   also if family member is status custom then remove from list of unit types
        Dim CustomCount As Integer
        Dim DefaultUnit(2) As String
        Dim UnitFamilyFromNameTemp As Integer
        Dim UnitIndexInFamily As Integer
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        ' Only families whose FamilyStatus is 1 are pruned.
        If Me.FamilyStatus <> 1 Then Exit Sub

        ' Default names are captured before compaction so the defaults can be found again by name
        ' once indices have moved.
        DefaultUnit(0) = mvarUnitType(mvarDefaultUnitIndex(0)).Name
        DefaultUnit(1) = mvarUnitType(mvarDefaultUnitIndex(1)).Name
        DefaultUnit(2) = mvarUnitType(mvarDefaultUnitIndex(2)).Name
        CustomCount = 0
        ' Single-pass compaction: each kept entry moves down by the number of Source = 1 entries
        ' seen so far. Example: sources 0,1,0,1,0 move entry 3 to 2 and entry 5 to 3, leaving
        ' three units.
        For Index = 1 To mvarNumUnits
            If mvarUnitType(Index).Source = 1 Then
                CustomCount = CustomCount + 1
            Else
                If CustomCount > 0 Then
                    mvarUnitType(Index - CustomCount) = mvarUnitType(Index)
                End If
            End If
        Next Index
        If CustomCount > 0 Then
            For Index = mvarNumUnits - CustomCount + 1 To mvarNumUnits
                mvarUnitType(Index) = Nothing
            Next Index
            mvarNumUnits = mvarNumUnits - CustomCount
            ReDim Preserve mvarUnitType(mvarNumUnits)
        End If

        If CustomCount > 0 Then

            UnitFamilyFromNameTemp = GetUnitFamilyFromName(FamilyName)
            If UnitFamilyFromNameTemp >= 0 Then

                For Index = 0 To 2
                    UnitIndexInFamily = GetUnitIndex(UnitFamilyFromNameTemp, DefaultUnit(Index))
                    ' A default whose unit was removed falls back to the first unit.
                    If UnitIndexInFamily <= 0 Then UnitIndexInFamily = 1
                    mvarDefaultUnitIndex(Index) = UnitIndexInFamily
                Next Index
            End If
        End If

        If CustomCount > 0 Then

            UnitFamilyFromNameTemp = GetUnitFamilyFromName(FamilyName)
            If UnitFamilyFromNameTemp >= 0 Then

                UnitIndexInFamily = GetUnitIndex(UnitFamilyFromNameTemp, ComponentData.ParameterData.PreferredUnits(UnitFamilyFromNameTemp))
                ' If the family's preferred unit no longer exists, it is replaced by this family's
                ' default for the current unit system.
                If UnitIndexInFamily <= 0 Then ComponentData.ParameterData.PreferredUnits(UnitFamilyFromNameTemp) = mvarUnitType(mvarDefaultUnitIndex(ComponentData.ParameterData.UnitSystem)).Name
            End If
        End If

    End Sub

    Friend Sub SetDefaultUnitType(ByRef DefaultUnit As String, ByRef UnitSystem As Integer)
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        For Index = 1 To mvarNumUnits
            If mvarUnitType(Index).Name = DefaultUnit Then
                ' A negative UnitSystem sets the slot for its absolute value and also slot 0, so
                ' -2 sets slots 2 and 0. An unknown name leaves every slot unchanged.
                mvarDefaultUnitIndex(Math.Abs(UnitSystem)) = Index
                If UnitSystem < 0 Then mvarDefaultUnitIndex(0) = Index
                Exit For
            End If
        Next Index

    End Sub

    Private Sub Class_Initialize_Renamed()
        Dim Index As Integer
        FamilyStatus = 0
        mvarNumUnits = 0
        mvarNewUnitTypeIndex = 0
        For Index = 0 To 2
            mvarDefaultUnitIndex(Index) = 0
        Next Index
    End Sub
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        Dim Index As Integer

        If EXE_Mode = True Then On Error Resume Next

        For Index = 1 To mvarNumUnits
            mvarUnitType(Index) = Nothing
        Next Index
    End Sub

    ''' <summary>
    ''' Sets Status to 1 on the first exact name match only; when nothing matches, nothing changes.
    ''' </summary>
    Friend Sub MakePreferredUnitAvailable(ByRef PreferredUnit As String)
        Dim Index As Integer

        With Me
            For Index = 1 To .NumUnits
                If .UnitType(Index).Name = PreferredUnit Then
                    .UnitType(Index).Status = 1
                    Exit For
                End If
            Next Index
        End With

    End Sub


End Class
