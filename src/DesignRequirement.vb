''' <summary>
''' Holds an ordered list of constraint parameters, each a position in a shared manager's
''' constraint-type table plus a value and a units string, kept 1-based in three parallel arrays
''' whose live length is the parameter count. A manager must be attached through SetLocalManager
''' before adding, reading, copying or formatting, because every lookup of type ID, name, family,
''' location, unit type and min/max text goes through it. Parameters enter only through
''' AddConstraintParam, called directly, from a comma-separated file line in ReadDataLine, or from
''' another instance in CopyMeFrom. BuildData writes each one back in the field order ReadDataLine
''' parses.
''' </summary>
Friend Class DesignRequirement
    Friend SetName As String
    'Constraints - always show a constraint parameter
    Private mvarNumConstraintParams As Integer = 0
    'Dimensions of constraint arrays, if created, will be
    'mvarConstraintIndex(0 to mvarNumConstraintParams)
    'mvarConstraintValue(0 to mvarNumConstraintParams)
    'mvarConstraintUnits(0 to mvarNumConstraintParams)

    Private mvarConstraintIndex() As Integer 'Index into ConstraintManager
    Private mvarConstraintValue() As Single
    Private mvarConstraintUnits() As String
    ''' <summary>
    ''' Shared table of constraint types; every stored position points into it, so positions only
    ''' mean something against this same manager.
    ''' </summary>
    Private mvarLocalConstraintManager As DesignRequirementMgr

    ''' <summary>
    ''' Sizes the value array to slot 0 only and fills it with -Single.MaxValue, the same marker the
    ''' ConstraintValue getter returns for an out-of-range index; the index and units arrays stay
    ''' unallocated until the first add or clear.
    ''' </summary>
    Friend Sub New()
        ReDim mvarConstraintValue(mvarNumConstraintParams)
        mvarConstraintValue(0) = -Single.MaxValue
    End Sub

    ''' <summary>
    ''' Resolves the parameter to a position in the manager's type table, matching by ID first when
    ''' ParamID is positive and otherwise by exact name. It returns 0 and stores nothing when
    ''' neither matches; otherwise it appends and returns the new 1-based position. For example,
    ''' with two parameters already stored, a match returns 3.
    ''' </summary>
    Friend Function AddConstraintParam(ByRef ParamID As Integer, ByRef ParamName As String, ByRef ParamValue As Single, ByRef ParamUnits As String) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim NewIndex As Integer = 0 'Not Found Yet
        AddConstraintParam = 0
        If ParamID > 0 Then
            With Me.mvarLocalConstraintManager
                ' The first matching position wins, so a duplicate ID in the manager resolves to
                ' its lowest position.
                For Index = 1 To .NumConstraintTypes
                    If .ConstraintType(Index) = ParamID Then
                        NewIndex = Index 'Gotcha
                        Exit For 'Required
                    End If
                Next Index
            End With
        End If

        If NewIndex = 0 Then
            With Me.mvarLocalConstraintManager
                For Index = 1 To .NumConstraintTypes
                    ' Reached only when the ID search found nothing, including every call with
                    ' ParamID zero or negative.
                    If .ConstraintTypeName(Index) = ParamName Then
                        NewIndex = Index 'Gotcha
                        Exit For 'Required
                    End If
                Next Index
            End With
        End If

        If NewIndex = 0 Then
            Exit Function 'Name not found, cannot add this one
        End If

        ' Preserve keeps earlier entries while each array grows by one slot; slot 0 is never
        ' written here, so entries run from 1 to the count.
        mvarNumConstraintParams = mvarNumConstraintParams + 1
        'REDIM PRESERVE COULD FAIL - IF RUNNING OUT OF SPACE, ROUTINE EXITS WITH ERR = TRUE
        ReDim Preserve mvarConstraintIndex(mvarNumConstraintParams)
        ReDim Preserve mvarConstraintValue(mvarNumConstraintParams)
        ReDim Preserve mvarConstraintUnits(mvarNumConstraintParams)
        mvarConstraintIndex(mvarNumConstraintParams) = NewIndex
        mvarConstraintValue(mvarNumConstraintParams) = ParamValue
        mvarConstraintUnits(mvarNumConstraintParams) = ParamUnits
        'Return the index of added parameter
        AddConstraintParam = mvarNumConstraintParams
    End Function

    ''' <summary>
    ''' Returns Nothing for an index outside 1 to the count. Otherwise it joins the type ID, type
    ''' name, value and trimmed units with commas after a five-space indent, the same field order
    ''' ReadDataLine reads back.
    ''' </summary>
    Friend Function BuildData(ByRef ParamIndex As Integer) As String
        If EXE_Mode Then On Error Resume Next
        If ParamIndex <= 0 Or ParamIndex > mvarNumConstraintParams Then Exit Function
        Dim Work As String = ""
        ' Padding an empty string to width 5 gives five spaces of indentation.
        Work = Work.PadLeft(5)
        Work = Work & CDecimalWrite(ToSTR(mvarLocalConstraintManager.ConstraintType(mvarConstraintIndex(ParamIndex)))) & ","
        Dim Astr As String = mvarLocalConstraintManager.ConstraintTypeName(mvarConstraintIndex(ParamIndex))
        Work = Work & Astr & ","
        Work = Work & CDecimalWrite(ToSTR(mvarConstraintValue(ParamIndex))) & ","
        Work = Work & mvarConstraintUnits(ParamIndex).Trim()
        BuildData = Work
    End Function

    ''' <summary>
    ''' Has no range check on ParamIndex, so callers pass 1 to the count. It builds the family name,
    ''' then a location word, then the min/max text on the same line or the next, then "= value"
    ''' unless the value is exactly zero, then the units if UnitsExist accepts them.
    ''' </summary>
    Friend Overloads Function ToString(Optional ParamIndex As Integer = 1, Optional OneLine As Boolean = False) As String
        Dim Text As String = mvarLocalConstraintManager.ConstraintTypeFamilyName(mvarConstraintIndex(ParamIndex))
        Select Case mvarLocalConstraintManager.ConstraintTypeLocation(mvarConstraintIndex(ParamIndex))
            '    -1=not applicable; 0=inlet; 1=outlet; 2=overall
            Case -1 'Not Applicable
            ' Location -1 falls through the Select and adds no word.
            Case 0 'Inlet
                Text = Text + " Inlet"
            Case 1 'Outlet
                Text = Text + " Outlet"
            Case 2 'Overall
                Text = Text + " Overall"
        End Select
        If OneLine Then
            Text = Text + " " + GetConstraintMaxMinText(mvarLocalConstraintManager.ConstraintMinMax(mvarConstraintIndex(ParamIndex)))
        Else
            Text = Text + vbCrLf + GetConstraintMaxMinText(mvarLocalConstraintManager.ConstraintMinMax(mvarConstraintIndex(ParamIndex)))
        End If
        ' A stored zero is left out of the text, so a zero value reads the same as no value.
        If mvarConstraintValue(ParamIndex) <> 0 Then
            Text = Text + " = " + mvarConstraintValue(ParamIndex).ToString
        End If
        If UnitsExist(mvarConstraintUnits(ParamIndex)) Then
            Text = Text + " " + mvarConstraintUnits(ParamIndex).ToString
        End If
        Return Text
    End Function

    ''' <summary>
    ''' Resets the count to zero but allocates slots 0 and 1 rather than emptying the arrays; each
    ''' accessor checks against the count, so slot 1 stays hidden until the next add overwrites it.
    ''' </summary>
    Friend Sub ClearConstraintParams()
        If EXE_Mode Then On Error Resume Next
        mvarNumConstraintParams = 0
        'DIMENSION NEW ARRAYS
        ReDim mvarConstraintIndex(1)
        ReDim mvarConstraintValue(1)
        mvarConstraintValue(0) = -Single.MaxValue
        mvarConstraintValue(1) = -Single.MaxValue
        ReDim mvarConstraintUnits(1)
    End Sub

    ''' <summary>
    ''' Default property, so instance(i) reads or writes the stored manager position for parameter
    ''' i; out-of-range reads return 0 and out-of-range writes are ignored.
    ''' </summary>
    Default Friend Property ConstraintIndex(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                ConstraintIndex = mvarConstraintIndex(Index)
            End If
        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                mvarConstraintIndex(Index) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the stored position back to the manager's type ID; out-of-range reads return 0.
    ''' </summary>
    Friend ReadOnly Property ConstraintType(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= Me.mvarNumConstraintParams Then
                ConstraintType = Me.mvarLocalConstraintManager.ConstraintType(mvarConstraintIndex(Index))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range reads return -Single.MaxValue rather than 0, so a missing parameter can be told
    ''' apart from a zero value.
    ''' </summary>
    Friend Property ConstraintValue(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                ConstraintValue = mvarConstraintValue(Index)
            Else
                ConstraintValue = -Single.MaxValue
            End If
        End Get
        Set(Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                mvarConstraintValue(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Out-of-range reads return Nothing; out-of-range writes are ignored.
    ''' </summary>
    Friend Property ConstraintUnits(Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                ConstraintUnits = mvarConstraintUnits(Index)
            End If
        End Get
        Set(Value As String)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumConstraintParams Then
                mvarConstraintUnits(Index) = Value
            End If
        End Set
    End Property

    Friend ReadOnly Property NumConstraintParams() As Integer
        Get
            NumConstraintParams = mvarNumConstraintParams
        End Get
    End Property

    ''' <summary>
    ''' The unit type comes from the manager entry, not from the stored units string.
    ''' </summary>
    Friend Function ConstraintUnitType(ByRef Index As Integer) As Integer
        If EXE_Mode Then On Error Resume Next
        If Index > 0 And Index <= mvarNumConstraintParams Then
            ConstraintUnitType = Me.mvarLocalConstraintManager.ConstraintUnitType(Me.mvarConstraintIndex(Index))
        End If
    End Function

    ''' <summary>
    ''' Reads one line from the open file and parses four comma-separated fields in order: type ID,
    ''' type name, value, units; IDum carries the parse position from field to field. The returned
    ''' position is not kept, so a line whose ID and name the manager does not know adds no
    ''' parameter, and only the parsers' ErrFlag reports problems.
    ''' </summary>
    Friend Sub ReadDataLine(ByRef FileNum As Integer, ByRef ErrFlag As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim ConstraintTypeName As String
        Dim ConstraintNumber As Integer
        Dim ConstraintValue As Single
        Dim ConstraintUnits As String
        Dim ConstraintIndex As Integer
        Dim ALine As String
        Dim IDum As Integer
        Dim SepType As GlobalDeclarations.sepTypeEnum = sepTypeEnum.SepTypeComma
        ALine = NewLineInput(FileNum)
        IDum = 1
        GetIntegerData(ALine, IDum, SepType, ConstraintNumber, ErrFlag)
        GetStringData(ALine, IDum, SepType, ConstraintTypeName, ErrFlag, True)
        GetSingleData(ALine, IDum, SepType, ConstraintValue, ErrFlag)
        GetStringData(ALine, IDum, SepType, ConstraintUnits, ErrFlag, True)
        ConstraintIndex = Me.AddConstraintParam(ConstraintNumber, ConstraintTypeName, ConstraintValue, ConstraintUnits)
    End Sub

    ''' <summary>
    ''' Needed before any add, copy or lookup, since each of those dereferences this manager.
    ''' </summary>
    Friend Sub SetLocalManager(ByRef SetManager As DesignRequirementMgr)
        'Set to same manager in which the constraint type is persistent
        If EXE_Mode Then On Error Resume Next
        mvarLocalConstraintManager = SetManager
    End Sub

    Private Sub Class_Terminate_Renamed()
        mvarLocalConstraintManager = Nothing
    End Sub

    ''' <summary>
    ''' Clears this instance first, so copying an instance onto itself leaves it empty. Each source
    ''' parameter is re-resolved by its type ID in this instance's own manager, and the name looked
    ''' up here is only AddConstraintParam's fallback. A type this manager lacks is dropped.
    ''' </summary>
    Friend Sub CopyMeFrom(ByVal OtherConstraint As DesignRequirement)
        'Clear at start and then add from the other constraint
        Me.ClearConstraintParams()
        With OtherConstraint
            Dim NumConstraintParams As Integer = .NumConstraintParams
            For Index As Integer = 1 To NumConstraintParams
                Dim ConstraintID As Integer = .ConstraintType(Index)
                Dim ConstraintIndex As Integer = Me.mvarLocalConstraintManager.GetConstrintIndexFromID(ConstraintID)
                Dim ConstraintTypeName As String = Me.mvarLocalConstraintManager.ConstraintTypeName(ConstraintIndex)
                Dim ConstraintValue As Single = .ConstraintValue(Index)
                Dim ConstraintUnits As String = .ConstraintUnits(Index)
                Dim PositionIndex As Integer = Me.AddConstraintParam(ConstraintID, ConstraintTypeName, ConstraintValue, ConstraintUnits)
            Next
        End With
    End Sub

End Class
