''' <summary>
''' Holds one insulation material's record: temperature units and range, and for each of three
''' physical property slots (thermal conductivity, heat, density) a unit string, a curve-fit type, a
''' constant count and the fit constants, plus an optional raw data set. BuildData flattens the
''' record into one comma-separated line, and ParseData reads the same fields back in the same
''' order, so the two must change together. SetUpCustomData finds this object's line by Name in its
''' database file and hands it to ParseData. CreateRawDataSet, DestroyRawDataSet and ParseData keep
''' the raw data set and its count in step.
''' </summary>
Friend Class Insulation

    Private mvarName As String 'local copy used to store values
    Friend DBSourceNum As Integer
    Friend Duplicate As Boolean
    Friend InsulationReadOnly As Boolean

    Private mvarNumPhysicalPropertyTypes As Integer 'The number of physical properties, now limited to 3 as of 3/2006
    Private mvarPropertyUnits() As String
    Private mvarCurveFitType() As Integer
    Private mvarNumCurveFitConsts() As Integer
    ''' <summary>
    ''' The row is the property index 0 to 2 and the column is the constant index; construction
    ''' sizes it 3 by 5.
    ''' </summary>
    Private mvarCurveFitConstant(,) As Single 'changed from double to single   12/12/2016

    Friend TemperatureUnits As String 'Only Deg F or C for now
    Friend MaxTemp As Single
    Friend MinTemp As Single

    ''' <summary>
    ''' Set to 1 by CreateRawDataSet, 0 by DestroyRawDataSet, and to the stored count by ParseData;
    ''' BuildData uses it to decide whether to write the raw set.
    ''' </summary>
    Private mvarNumRawDataSets As Integer

    Private mvarRawDataSet As RawDataSet

    Private mvarVersion As Integer

    ''' <summary>
    ''' Only the heat index maps to column 1; any other index falls through the Select and returns
    ''' the Integer default 0.
    ''' </summary>
    Friend Function InterpolatedColumn(ByRef propertyIndex As Integer) As Integer
        Select Case propertyIndex
            Case PropertyType.iHeat
                InterpolatedColumn = 1
        End Select
    End Function

    Friend Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal Value As String)
            mvarName = Value
        End Set
    End Property

    ''' <summary>
    ''' A constant index outside 0 to NumCurveFitConsts-1 reads as 0 because the return value is
    ''' never assigned, so that property's count must be set before its constants are read or
    ''' written.
    ''' </summary>
    Default Friend Property CurveFitConstant(ByVal PropertyType As Integer, ByVal Index As Integer) As Single
        Get
            ' In EXE_Mode, runtime errors are passed over and execution continues with the next
            ' statement instead of raising to the caller.
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 0 And Index < NumCurveFitConsts(PropertyType) Then
                CurveFitConstant = mvarCurveFitConstant(PropertyType, Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then
                On Error Resume Next
            End If
            If Index >= 0 And Index < NumCurveFitConsts(PropertyType) Then
                mvarCurveFitConstant(PropertyType, Index) = Value
            Else
                mvarCurveFitConstant(PropertyType, Index) = 0
            End If
        End Set
    End Property

    Friend Property CurveFitType(ByVal PropertyType As Integer) As Integer
        Get
            CurveFitType = mvarCurveFitType(PropertyType)
        End Get
        Set(ByVal Value As Integer)
            mvarCurveFitType(PropertyType) = Value
        End Set
    End Property

    Friend Property NumCurveFitConsts(ByVal PropertyType As Integer) As Integer
        Get
            NumCurveFitConsts = mvarNumCurveFitConsts(PropertyType)
        End Get
        Set(ByVal Value As Integer)
            mvarNumCurveFitConsts(PropertyType) = Value
        End Set
    End Property

    ''' <summary>
    ''' Index values other than the three listed return False by default.
    ''' </summary>
    Public ReadOnly Property PhysicalPropertyIsPolynomial(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case PropertyType.iThermalCond
                    PhysicalPropertyIsPolynomial = False
                Case PropertyType.iHeat
                    PhysicalPropertyIsPolynomial = True
                Case PropertyType.iDensity
                    PhysicalPropertyIsPolynomial = True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' All three property indexes count as used; any other value returns False.
    ''' </summary>
    Public ReadOnly Property PhysicalPropertyIsUsed(ByVal propertyIndex As Integer) As Boolean
        Get
            Select Case propertyIndex
                Case PropertyType.iThermalCond
                    PhysicalPropertyIsUsed = True
                Case PropertyType.iHeat
                    PhysicalPropertyIsUsed = True
                Case PropertyType.iDensity
                    PhysicalPropertyIsUsed = True
            End Select
        End Get
    End Property

    Friend Property PropertyUnits(ByVal PropertyType As Integer) As String
        Get
            PropertyUnits = mvarPropertyUnits(PropertyType)
        End Get
        Set(ByVal Value As String)
            mvarPropertyUnits(PropertyType) = Value
        End Set
    End Property

    Friend ReadOnly Property Version() As Integer
        Get
            Version = mvarVersion
        End Get
    End Property

    Friend ReadOnly Property NumRawDataSets() As Integer
        Get
            NumRawDataSets = mvarNumRawDataSets
        End Get
    End Property

    ''' <summary>
    ''' Assigning through this property does not change NumRawDataSets, so BuildData writes the set
    ''' only if the count is already above zero; CreateRawDataSet sets both.
    ''' </summary>
    Friend Property RawDataSet() As RawDataSet
        Get
            If EXE_Mode Then
                On Error Resume Next
            End If
            RawDataSet = mvarRawDataSet
        End Get
        Set(ByVal Value As RawDataSet)
            If EXE_Mode Then
                On Error Resume Next
            End If
            mvarRawDataSet = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds one comma-separated record. With the construction defaults, there are 6 header
    ''' fields, then 3 blocks of 4+5 fields, then the raw-set count: 34 fields before any raw data.
    ''' </summary>
    Friend Function BuildData() As String
        Dim StringBuilder As New System.Text.StringBuilder
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim sSeparator As String = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        'Name:Version:TempUnits:MaxTemp:MinTemp:NumPhysicalProps:HThermalCond:Units:CurveFit:NumConsts
        '  :Const1:Const2:Const3:Const4:Const5:0:Const1:Const2:Const3
        '  :Const4:Const5:PropertyType2 again if we add another one...
        StringBuilder.Append(Name)
        ' Name and Version are joined by a literal comma, as is the raw-set count below; the other
        ' fields use sSeparator.
        StringBuilder.Append("," & CDecimalWrite(ToSTR(mvarVersion)))
        StringBuilder.Append(sSeparator & TemperatureUnits)
        StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(MaxTemp)))
        StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(MinTemp)))
        ' The property count is written as the constant 3 to match the fixed loop; ParseData reads
        ' it and then discards it.
        StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(3)))
        For i As Integer = 0 To 2
            ' Each block is its index, units, fit type, constant count and exactly that many
            ' constants, so the block length varies with the count.
            StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(i)))
            StringBuilder.Append(sSeparator & PropertyUnits(i))
            StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(CurveFitType(i))))
            StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(NumCurveFitConsts(i))))
            For j As Integer = 0 To NumCurveFitConsts(i) - 1
                StringBuilder.Append(sSeparator & CDecimalWrite(ToSTR(mvarCurveFitConstant(i, j))))
            Next j
        Next i
        ' Without a raw set, the count is forced to 0, so nothing follows the count field.
        If mvarRawDataSet Is Nothing Then
            mvarNumRawDataSets = 0
        End If
        StringBuilder.Append("," & CDecimalWrite(ToSTR(mvarNumRawDataSets)))
        If mvarNumRawDataSets > 0 Then
            StringBuilder.Append("," & mvarRawDataSet.BuildDataSetData(True))
        End If
        Return StringBuilder.ToString
    End Function

    ''' <summary>
    ''' Copies the temperature data and all three fit definitions, but not Name, DBSourceNum or the
    ''' raw data set; CopyMeFrom covers the identity fields.
    ''' </summary>
    Friend Sub CopyMeFromPhysicalProperties(ByRef OtherInsulationObj As Insulation)
        If EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer
        Dim j As Integer
        With OtherInsulationObj
            TemperatureUnits = .TemperatureUnits
            MaxTemp = .MaxTemp
            MinTemp = .MinTemp
            For i = 0 To 2
                PropertyUnits(i) = .PropertyUnits(i)
                CurveFitType(i) = .CurveFitType(i)
                ' The count is copied before the constants so that the CurveFitConstant setter's
                ' range check uses the new count; in the other order, constants beyond the old
                ' count would be stored as zeros.
                NumCurveFitConsts(i) = .NumCurveFitConsts(i)
                For j = 0 To NumCurveFitConsts(i) - 1
                    CurveFitConstant(i, j) = .CurveFitConstant(i, j)
                Next j
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Copies only Name, DBSourceNum and InsulationReadOnly; Duplicate, the physical properties and
    ''' the raw data are left unchanged.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherInsulationObj As Insulation)
        If EXE_Mode Then
            On Error Resume Next
        End If
        With OtherInsulationObj
            Name = .Name
            DBSourceNum = .DBSourceNum
            InsulationReadOnly = .InsulationReadOnly
        End With
    End Sub
    ''' <summary>
    ''' Requires Name and DBSourceNum to be set first. Scans the insulation section of that database
    ''' file and loads the first line whose leading name equals Name; if none matches, the object is
    ''' left unchanged.
    ''' </summary>
    Friend Sub SetUpCustomData(ByRef ErrFlag As Integer)
        Dim NumberOfItems As Integer
        Dim FileNum As Integer = 0
        Dim Filename As String
        Dim nextLine As String
        Dim sHeaderName As String
        Dim LPos As Integer
        Dim TheName As String = Nothing
        Dim ITemp As Integer
        Try
            ErrFlag = 0
            ITemp = 0
            ' The file comes from the DBSourceNum entry, while the section header comes from the
            ' InsulationIndex entry.
            Filename = ComponentData.DatabaseObj(Me.DBSourceNum).FileName
            FileNum = FreeFile()
            FileOpen(FileNum, Filename, OpenMode.Input, OpenAccess.Default, OpenShare.Shared)

            sHeaderName = ComponentData.DatabaseObj(DatabaseEnum.InsulationIndex).GetDBSectionHeader(DatabaseEnum.InsulSectionIndex, False)
            ' go to the insulation section
            FindHeading(FileNum, sHeaderName, ErrFlag, False, False)
            ' A nonzero ErrFlag from the section search ends the load with the file closed and the
            ' flag left for the caller.
            If ErrFlag Then
                FileClose(FileNum)
                Exit Sub
            End If
            'Read the number of insulations in the database
            sHeaderName = "Number"
            ReadNumberOfItems(FileNum, sHeaderName, NumberOfItems, ErrFlag, False)
            If ErrFlag Then
                FileClose(FileNum)
                Exit Sub
            End If
            'Read each insulation in the database
            For I As Integer = 1 To NumberOfItems
                ' Each line is parsed from its first character, and only the leading name field is
                ' read here.
                LPos = 1
                nextLine = LineInput(FileNum)
                Call GetStringData(nextLine, LPos, ITemp, TheName, ErrFlag, True)
                ' On a match, the whole line goes to ParseData, which restarts at position 1 and
                ' rereads the name.
                If TheName = Me.Name Then
                    'Load up values from database into this object
                    ParseData(nextLine, LPos)
                    FileClose(FileNum)
                    Exit Sub
                End If
            Next I
            FileClose(FileNum)
        Catch ex As Exception
            ' Errors are logged and reported as ErrFlag = 1 rather than rethrown.
            Call WriteLog(ex)
            FileClose(FileNum)
            ErrFlag = 1
        End Try
    End Sub
    ''' <summary>
    ''' Maps a property index to the unit family of its values; other indexes return 0.
    ''' </summary>
    Friend Function PhysicalPropertyUnitFamily(ByRef propertyIndex As Integer) As Integer
        Select Case propertyIndex
            Case PropertyType.iThermalCond
                PhysicalPropertyUnitFamily = UnitTypeEnum.utThrmCond
            Case PropertyType.iHeat
                PhysicalPropertyUnitFamily = UnitTypeEnum.utSpecHeat
            Case PropertyType.iDensity
                PhysicalPropertyUnitFamily = UnitTypeEnum.utLiqDensity
        End Select
    End Function
    ''' <summary>
    ''' Each of the three slots starts as a five-constant polynomial fit with zero constants and
    ''' units "None", and the version starts at 1.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ReDim mvarCurveFitType(2)
        ReDim mvarNumCurveFitConsts(2)
        ReDim mvarPropertyUnits(2)

        TemperatureUnits = "None"
        MaxTemp = 0
        MinTemp = 0
        mvarNumPhysicalPropertyTypes = 2
        Dim I As Integer
        Dim J As Integer
        For I = 0 To 2
            mvarCurveFitType(I) = CurveFitTypeEnum.iPolynomial5
            mvarNumCurveFitConsts(I) = 5
            ' ReDim without Preserve reallocates the whole array on each pass; only the last
            ' pass's 3-by-5 shape remains.
            ReDim mvarCurveFitConstant(I, mvarNumCurveFitConsts(I) - 1)
            For J = 0 To mvarNumCurveFitConsts(I) - 1
                mvarCurveFitConstant(I, J) = 0
            Next J
            mvarPropertyUnits(I) = "None"
        Next I
        mvarVersion = 1
    End Sub
    ''' <summary>
    ''' The arrays exist only after this initialisation, so every indexed property depends on it.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Reads the fields in exactly the order BuildData writes them; IPos is reset to 1, so the
    ''' caller's starting position is ignored.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String, ByRef IPos As Integer)
        Dim ITemp As Integer
        Dim ErrFlag As Integer
        Dim I As Integer
        Dim NumPoints As Integer
        Dim NumberOfQuestions As Integer
        Dim TempPropertyIndex As Integer
        ITemp = 0
        IPos = 1
        GetStringData(DataString, IPos, ITemp, Name, ErrFlag, True)
        GetIntegerData(DataString, IPos, ITemp, mvarVersion, ErrFlag)

        GetStringData(DataString, IPos, ITemp, TemperatureUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, ITemp, MaxTemp, ErrFlag)
        GetSingleData(DataString, IPos, ITemp, MinTemp, ErrFlag)
        ' Reads the property count that BuildData writes as 3; the value is overwritten below, and
        ' the loop always reads three blocks.
        GetIntegerData(DataString, IPos, ITemp, NumPoints, ErrFlag)

        For I = 0 To 2
            ' The stored index is discarded; a block's slot comes from its position in the string.
            GetIntegerData(DataString, IPos, ITemp, TempPropertyIndex, ErrFlag)
            GetStringData(DataString, IPos, ITemp, mvarPropertyUnits(I), ErrFlag, True)
            GetIntegerData(DataString, IPos, ITemp, mvarCurveFitType(I), ErrFlag)
            ' This count decides how many constants follow, so a wrong count shifts every later
            ' field.
            GetIntegerData(DataString, IPos, ITemp, mvarNumCurveFitConsts(I), ErrFlag)
            For NumberOfQuestions = 0 To mvarNumCurveFitConsts(I) - 1
                GetSingleData(DataString, IPos, ITemp, mvarCurveFitConstant(I, NumberOfQuestions), ErrFlag)
            Next NumberOfQuestions
        Next I

        GetIntegerData(DataString, IPos, ITemp, NumPoints, ErrFlag)
        ' A raw set is built only when the count is positive and the error flag is 0; it parses
        ' from IPos onward, after all the fixed fields.
        If ErrFlag = 0 And NumPoints > 0 Then
            mvarNumRawDataSets = NumPoints
            mvarRawDataSet = Nothing
            mvarRawDataSet = New RawDataSet

            mvarRawDataSet.ParseDataSetData(DataString, IPos, True)
        Else
            mvarNumRawDataSets = 0
            mvarRawDataSet = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Stores a new RawDataSet filled through its CopyMeFrom, not the caller's object, and sets the
    ''' count to 1 so BuildData writes it.
    ''' </summary>
    Friend Sub CreateRawDataSet(ByRef LocalRawDataObj As RawDataSet)
        mvarRawDataSet = Nothing
        mvarRawDataSet = New RawDataSet
        mvarRawDataSet.CopyMeFrom(LocalRawDataObj)
        mvarNumRawDataSets = 1
    End Sub

    ''' <summary>
    ''' Clearing both fields together keeps BuildData from writing a set that no longer exists.
    ''' </summary>
    Friend Sub DestroyRawDataSet()
        mvarRawDataSet = Nothing
        mvarNumRawDataSets = 0
    End Sub

    ''' <summary>
    ''' Releases the raw data set and zeroes its count through DestroyRawDataSet.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        DestroyRawDataSet()
    End Sub
End Class
