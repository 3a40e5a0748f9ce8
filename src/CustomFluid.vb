' Holds a user-defined fluid: its unit labels, temperature limits, five sets of five polynomial
' coefficients, equation labels and reference values. Property values are evaluated as a
' fourth-degree polynomial in temperature. The record can come from three places. BuildData writes
' it as one comma-separated line, and ParseData reads that line back in the same field order.
' SetUpCustomData instead scans a database file for a line whose first field equals CustomName.
' Because these three must agree on field order, a new field has to be added at the same position
' in all of them.
Option Strict Off
Option Explicit On

Imports System.Text

Friend Class CustomFluid

    Friend CustomName As String
    Friend DBSourceNum As Integer
    Friend Duplicate As Boolean
    Friend ReadOnly_Renamed As Boolean
    Friend TemperatureUnits As String
    Friend DensityUnits As String
    Friend ViscosityUnits As String
    Friend VaporPressureUnits As String
    Friend SpecificHeatUnits As String
    Friend ThermalConductivityUnits As String
    Friend MaxTemp As Single
    Friend MinTemp As Single
    ''' <summary>
    ''' Each coefficient array has indices 0 to 4. Element n multiplies Temperature^n in the
    ''' matching Get...Value function, and the indexed properties below are the only outside access.
    ''' </summary>
    Dim mvarDensityConstant(4) As Single
    Dim mvarViscosityConstant(4) As Single
    Dim mvarVaporPressureConstant(4) As Single
    Dim mvarSpecificHeatConstant(4) As Single
    Dim mvarThermalConductivityConstant(4) As Single
    Friend DensityEquation As String
    Friend ViscosityEquation As String
    Friend VaporPressureEquation As String
    Friend SpecificHeatEquation As String
    Friend ThermalConductivityEquation As String
    Friend FileName As String
    Friend RefTemp As Single
    Friend RefEnthalpy As Single
    Friend RefEnthalpyUnits As String

    ''' <summary>
    ''' Writes 43 fields in this order: the name, six unit labels, MaxTemp, MinTemp, 25 coefficients
    ''' (five per property), five equation labels, FileName, RefTemp, RefEnthalpy and
    ''' RefEnthalpyUnits. DBSourceNum, Duplicate and ReadOnly_Renamed are not written, so they do
    ''' not survive a BuildData/ParseData round trip.
    ''' </summary>
    Friend Function BuildData() As String

        ' ------------------------------------------------------------
        ' Purpose: Create a string containing all the data to save.
        '
        ' Note   : Data is added to the string in the order the
        '          parameters are defined above
        '
        ' Returns: Complete string
        ' -------------------------------------------------------------

        Dim n As Integer
        Dim db As StringBuilder = New StringBuilder

        ' When EXE_Mode is true, a runtime error skips the failing statement and the method
        ' carries on, so a partial string can still be returned. The same guard appears in every
        ' member below.
        If EXE_Mode Then On Error Resume Next

        ' The name goes first with no leading separator. Every later field is preceded by ", ", so
        ' the result has no trailing separator.
        db.Append(CustomName)
        db.Append(", " & TemperatureUnits)
        db.Append(", " & DensityUnits)
        db.Append(", " & ViscosityUnits)
        db.Append(", " & VaporPressureUnits)
        db.Append(", " & SpecificHeatUnits)
        db.Append(", " & ThermalConductivityUnits)
        ' Numeric fields go through CDecimalWrite rather than plain string concatenation.
        ' ParseData reads these back with GetSingleData.
        db.Append(", " & CDecimalWrite(MaxTemp))
        db.Append(", " & CDecimalWrite(MinTemp))

        ' The five loops must stay in the order density, viscosity, vapor pressure, specific heat,
        ' thermal conductivity, because ParseData and SetUpCustomData read the coefficients in
        ' exactly this sequence.
        For n = 0 To 4
            db.Append(", " & CDecimalWrite(mvarDensityConstant(n)))
        Next n

        For n = 0 To 4
            db.Append(", " & CDecimalWrite(mvarViscosityConstant(n)))
        Next n

        For n = 0 To 4
            db.Append(", " & CDecimalWrite(mvarVaporPressureConstant(n)))
        Next n

        For n = 0 To 4
            db.Append(", " & CDecimalWrite(mvarSpecificHeatConstant(n)))
        Next n

        For n = 0 To 4
            db.Append(", " & CDecimalWrite(mvarThermalConductivityConstant(n)))
        Next n

        db.Append(", " & DensityEquation)
        db.Append(", " & ViscosityEquation)
        db.Append(", " & VaporPressureEquation)
        db.Append(", " & SpecificHeatEquation)
        db.Append(", " & ThermalConductivityEquation)
        db.Append(", " & FileName)

        db.Append(", " & CDecimalWrite(RefTemp))
        db.Append(", " & CDecimalWrite(RefEnthalpy))
        db.Append(", " & RefEnthalpyUnits)

        Return db.ToString
    End Function

    ''' <summary>
    ''' Copies only the identity fields: the name, the database source index and the read-only flag.
    ''' Units, coefficients and equations are left as they are. A caller that wants the full data
    ''' afterwards would need SetUpCustomData, which looks the fluid up by the copied name and
    ''' source.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherFluidObj As CustomFluid)

        ' ------------------------------------------------------------
        ' Purpose: Copies the name, database source and read-only flag
        '          from another object.
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        With OtherFluidObj
            CustomName = .CustomName
            DBSourceNum = .DBSourceNum
            ReadOnly_Renamed = .ReadOnly_Renamed
        End With
    End Sub

    ''' <summary>
    ''' Because this is the Default property, obj(i) on a CustomFluid means its density coefficient
    ''' i. An index outside 0..4 returns 0 on Get and is silently ignored on Set, so no out-of-range
    ''' error reaches the caller.
    ''' </summary>
    Default Friend Property DensityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                DensityConstant = mvarDensityConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                mvarDensityConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded access as DensityConstant, applied to the specific heat coefficients. For
    ''' example, SpecificHeatConstant(5) = 3 stores nothing, and reading it back gives 0.
    ''' </summary>
    Friend Property SpecificHeatConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                SpecificHeatConstant = mvarSpecificHeatConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                mvarSpecificHeatConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded access for the thermal conductivity coefficients. An index outside 0..4 reads
    ''' as 0 and writes nothing.
    ''' </summary>
    Friend Property ThermalConductivityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                ThermalConductivityConstant = mvarThermalConductivityConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                mvarThermalConductivityConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded access for the vapor pressure coefficients.
    ''' </summary>
    Friend Property VaporPressureConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                VaporPressureConstant = mvarVaporPressureConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                mvarVaporPressureConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guarded access for the viscosity coefficients.
    ''' </summary>
    Friend Property ViscosityConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                ViscosityConstant = mvarViscosityConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next

            If Index >= 0 And Index <= 4 Then
                mvarViscosityConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads a line in the exact field layout BuildData produces. StartPos and DBSection are passed
    ''' by reference into every helper call so that each call resumes where the previous one
    ''' stopped.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String)

        ' ------------------------------------------------------------
        ' Purpose: Turn a string into object data
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' Parsing starts at character position 1, which matches the 1-based string positions of VB
        ' string functions.
        Dim StartPos As Integer = 1
        Dim DBSection As Integer = 0
        ' ErrFlag is overwritten by each helper call and never checked here. A malformed field
        ' does not stop the remaining reads, and no error status is returned to the caller.
        Dim ErrFlag As Integer
        Dim n As Integer

        GetStringData(DataString, StartPos, DBSection, CustomName, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, TemperatureUnits, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, DensityUnits, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, ViscosityUnits, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, VaporPressureUnits, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, SpecificHeatUnits, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, ThermalConductivityUnits, ErrFlag, True)

        GetSingleData(DataString, StartPos, DBSection, MaxTemp, ErrFlag)
        GetSingleData(DataString, StartPos, DBSection, MinTemp, ErrFlag)

        ' The coefficients are read directly into the private arrays, bypassing the indexed
        ' property setters. This needs exactly five values per property, in the same order that
        ' BuildData writes them.
        For n = 0 To 4
            GetSingleData(DataString, StartPos, DBSection, mvarDensityConstant(n), ErrFlag)
        Next n
        For n = 0 To 4
            GetSingleData(DataString, StartPos, DBSection, mvarViscosityConstant(n), ErrFlag)
        Next n
        For n = 0 To 4
            GetSingleData(DataString, StartPos, DBSection, mvarVaporPressureConstant(n), ErrFlag)
        Next n
        For n = 0 To 4
            GetSingleData(DataString, StartPos, DBSection, mvarSpecificHeatConstant(n), ErrFlag)
        Next n
        For n = 0 To 4
            GetSingleData(DataString, StartPos, DBSection, mvarThermalConductivityConstant(n), ErrFlag)
        Next n

        GetStringData(DataString, StartPos, DBSection, DensityEquation, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, ViscosityEquation, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, VaporPressureEquation, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, SpecificHeatEquation, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, ThermalConductivityEquation, ErrFlag, True)
        GetStringData(DataString, StartPos, DBSection, FileName, ErrFlag, True)

        GetSingleData(DataString, StartPos, DBSection, RefTemp, ErrFlag)
        GetSingleData(DataString, StartPos, DBSection, RefEnthalpy, ErrFlag)
        GetStringData(DataString, StartPos, DBSection, RefEnthalpyUnits, ErrFlag, True)

    End Sub

    ''' <summary>
    ''' Opens the database file selected by DBSourceNum and checks its format heading. It then reads
    ''' the item count and scans up to that many lines for one whose first field equals CustomName,
    ''' filling this object from the matching line. On return, ErrFlag is non-zero if the heading or
    ''' count could not be read or if no line matched.
    ''' </summary>
    Friend Sub SetUpCustomData(ByRef ErrFlag As Integer)
        ' ------------------------------------------------------------
        ' Purpose: Look for desired data in the datbase file and set
        '          all parameters for the object.
        '
        ' Variables: Output -> ErrFlag: If non-zero, something is wrong
        '
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' ErrFlag is cleared first so that a zero return means the heading, the count and the
        ' match all succeeded.
        ErrFlag = 0

        Dim NumCompounds As Integer
        Dim DBFileName As String
        Dim FileHandle As Integer
        Dim NewCustomName As String
        Dim DataString As String
        Dim StartPos As Integer
        Dim DBSection = 0

        'The next line is from a leftover piece of code(searchpath). This was used
        'to look for databases in the database folder and search the path for
        'alternative versions of the database. We only use this for the main
        'databases now(custom things like fluids will be in the project folder)
        DBFileName = DatabaseObj(DBSourceNum).FileName
        ' FreeFile supplies an unused file number. Every exit path below closes that number again,
        ' so the handle is not left open.
        FileHandle = FreeFile()

        ' Before we read data, we must make sure we can open the file
        FileOpen(FileHandle, DBFileName, OpenMode.Input, OpenAccess.Default, OpenShare.Shared, -1)

        Dim n As Integer
        Dim k As Integer
        Dim TempString As String

        ' Look to see if the data being requested exists in the file
        TempString = DatabaseObj(1).GetDBSectionHeader(1, False) ' Returns the DB file format string
        FindHeading(FileHandle, TempString, ErrFlag, False, False)

        'If ErrFlag is non-zero, then the file format was not correct.
        If ErrFlag Then
            FileClose(FileHandle)
            Exit Sub
        End If

        'Find out how many items exist in this section.
        ReadNumberOfItems(FileHandle, "Number", NumCompounds, ErrFlag, False)
        ' The count must be valid before the loop, because NumCompounds sets how many lines are
        ' read.
        If ErrFlag Then
            FileClose(FileHandle)
            Exit Sub
        End If

        'Read in data until the right fluid is found.
        For n = 1 To NumCompounds

            ' StartPos is reset for each new line, because field positions are relative to the
            ' line just read.
            StartPos = 1

            If EOF(FileHandle) Then Exit For
            DataString = LineInput(FileHandle)
            GetStringData(DataString, StartPos, DBSection, NewCustomName, ErrFlag, True)

            ' Only an exact string match selects the line. If two lines share a name, the first
            ' one in the file wins, because the sub exits as soon as it has read that line.
            If (NewCustomName = CustomName) Then
                'We have found what we are looking for.  Get the data.
                GetStringData(DataString, StartPos, DBSection, TemperatureUnits, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, DensityUnits, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, ViscosityUnits, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, VaporPressureUnits, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, SpecificHeatUnits, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, ThermalConductivityUnits, ErrFlag, True)

                GetSingleData(DataString, StartPos, DBSection, MaxTemp, ErrFlag)
                GetSingleData(DataString, StartPos, DBSection, MinTemp, ErrFlag)

                For k = 0 To 4
                    GetSingleData(DataString, StartPos, DBSection, mvarDensityConstant(k), ErrFlag)
                Next k
                For k = 0 To 4
                    GetSingleData(DataString, StartPos, DBSection, mvarViscosityConstant(k), ErrFlag)
                Next k
                For k = 0 To 4
                    GetSingleData(DataString, StartPos, DBSection, mvarVaporPressureConstant(k), ErrFlag)
                Next k
                For k = 0 To 4
                    GetSingleData(DataString, StartPos, DBSection, mvarSpecificHeatConstant(k), ErrFlag)
                Next k
                For k = 0 To 4
                    GetSingleData(DataString, StartPos, DBSection, mvarThermalConductivityConstant(k), ErrFlag)
                Next k

                GetStringData(DataString, StartPos, DBSection, DensityEquation, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, ViscosityEquation, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, VaporPressureEquation, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, SpecificHeatEquation, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, ThermalConductivityEquation, ErrFlag, True)
                GetStringData(DataString, StartPos, DBSection, FileName, ErrFlag, True)

                GetSingleData(DataString, StartPos, DBSection, RefTemp, ErrFlag)
                GetSingleData(DataString, StartPos, DBSection, RefEnthalpy, ErrFlag)
                GetStringData(DataString, StartPos, DBSection, RefEnthalpyUnits, ErrFlag, True)

                ' This path returns with whatever ErrFlag the last helper call left, which is
                ' normally zero for a well-formed line.
                FileClose(FileHandle)
                Exit Sub
            End If
        Next n

        FileClose(FileHandle)
        ' Reached only when no line matched within NumCompounds lines or end of file came first.
        ' Setting 1 tells the caller the fluid was not found.
        ErrFlag = 1
    End Sub

    ''' <summary>
    ''' Sets the defaults that a new instance has until ParseData or SetUpCustomData overwrites
    ''' them. DBSourceNum, Duplicate and ReadOnly_Renamed are not touched here, so they keep the
    ''' language defaults of 0 and False.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        ' ------------------------------------------------------------
        ' Purpose: Initialize all data for the object
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' Equation labels start as "None", which is one of the two values the Get...Value
        ' functions accept for polynomial evaluation. With every coefficient at zero, a fresh
        ' object therefore returns 0 for every property.
        CustomName = "None"
        TemperatureUnits = "None"
        MaxTemp = 0
        MinTemp = 0
        ViscosityUnits = "None"
        ViscosityEquation = "None"
        SpecificHeatUnits = "None"
        SpecificHeatEquation = "None"
        ThermalConductivityUnits = "None"
        ThermalConductivityEquation = "None"
        DensityUnits = "None"
        DensityEquation = "None"
        VaporPressureUnits = "None"
        VaporPressureEquation = "None"

        Dim n As Integer

        For n = 0 To 4
            mvarViscosityConstant(n) = 0
            mvarSpecificHeatConstant(n) = 0
            mvarThermalConductivityConstant(n) = 0
            mvarDensityConstant(n) = 0
            mvarVaporPressureConstant(n) = 0
        Next n

        ' RefTemp starts at -99999 rather than 0, and the other reference fields start at 0 and
        ' "None".
        RefTemp = -99999
        RefEnthalpy = 0
        RefEnthalpyUnits = "None"
        ' FileName starts as vbNullString, which BuildData appends after ", " like any other text
        ' field.
        FileName = vbNullString

    End Sub

    ''' <summary>
    ''' The constructor only delegates to Class_Initialize_Renamed, so the defaults are in place
    ''' before any caller can read or write a field.
    ''' </summary>
    Friend Sub New()
        MyBase.New()

        ' ------------------------------------------------------------
        ' Purpose: Call this procedure when the class instance is
        '          instantiated so that initializations can take place.
        ' ------------------------------------------------------------

        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Computes c0 + c1*T + c2*T^2 + c3*T^3 + c4*T^4 from the density coefficients. For example,
    ''' with coefficients {1000, -0.5, 0, 0, 0} and T = 300, the sum is 1000 - 150 = 850.
    ''' Temperature is passed by reference but is never changed.
    ''' </summary>
    Friend Function GetDensityValue(ByRef Temperature As Single) As Single

        ' ------------------------------------------------------------
        ' Purpose: Get a density value for the fluid at a given
        '          temperature
        '
        ' Variables: Input  -> Temperature, Temperature in Kelvin
        '            Output -> GetDensityValue, the density in
        '                      kg/m3
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' The polynomial is evaluated only when DensityEquation is "None" or empty.
        If (DensityEquation = "None" Or DensityEquation = vbNullString) Then

            GetDensityValue = 0

            Dim H As Integer

            For H = 0 To 4
                ' Temperature ^ H produces a Double, so each term is computed in Double and then
                ' stored back into the Single return value on every pass.
                GetDensityValue = GetDensityValue + mvarDensityConstant(H) * Temperature ^ H
            Next H

        Else

        End If

    End Function

    ''' <summary>
    ''' Evaluates the same fourth-degree polynomial using the viscosity coefficients.
    ''' </summary>
    Friend Function GetViscosityValue(ByRef Temperature As Single) As Single

        ' ------------------------------------------------------------
        ' Purpose: Get a viscosity value for the fluid at a given
        '          temperature
        '
        ' Variables: Input  -> Temperature, Temperature in Kelvin
        '            Output -> GetViscosityValue, the viscosity
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' As with density, the polynomial runs only when ViscosityEquation is "None" or empty.
        If (ViscosityEquation = "None" Or ViscosityEquation = vbNullString) Then

            GetViscosityValue = 0

            Dim H As Integer

            For H = 0 To 4
                GetViscosityValue = GetViscosityValue + mvarViscosityConstant(H) * Temperature ^ H
            Next H

        Else

        End If

    End Function

    ''' <summary>
    ''' Evaluates the fourth-degree polynomial with the vapor pressure coefficients. Unlike the
    ''' other property functions, it accumulates in a Double and converts to Single only once at the
    ''' end.
    ''' </summary>
    Friend Function GetVaporPressureValue(ByRef Temperature As Single) As Single

        ' ------------------------------------------------------------
        ' Purpose: Get a vapor pressure value for the fluid at a given
        '          temperature
        '
        ' Variables: Input  -> Temperature, Temperature in Kelvin
        '            Output -> GetVaporPressureValue, the Vapor Pressure
        '                      in Pa
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' Because the running sum is a Double, no rounding to Single happens between terms. Terms
        ' like c4*T^4 can be large compared with the final result.
        Dim TempResult As Double

        If (VaporPressureEquation = "None" Or VaporPressureEquation = vbNullString) Then

            TempResult = 0

            Dim H As Integer

            For H = 0 To 4
                TempResult = TempResult + mvarVaporPressureConstant(H) * Temperature ^ H
            Next H

        Else

        End If

        ' CSng rounds the Double sum once. A sum outside the Single range raises an overflow
        ' error, which is skipped when EXE_Mode is set.
        GetVaporPressureValue = CSng(TempResult)
    End Function

    ''' <summary>
    ''' Evaluates the fourth-degree polynomial with the specific heat coefficients. For example,
    ''' coefficients {4000, 1, 0, 0, 0} at T = 350 give 4350.
    ''' </summary>
    Friend Function GetSpecificHeatValue(ByRef Temperature As Single) As Single

        ' ------------------------------------------------------------
        ' Purpose: Get a specific heat value for the fluid at a given
        '          temperature
        '
        ' Variables: Input  -> Temperature, Temperature in Kelvin
        '            Output -> GetSpecificHeatValue, the specific heat in
        '                      J/kg-K
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' The polynomial runs only when SpecificHeatEquation is "None" or empty.
        If (SpecificHeatEquation = "None" Or SpecificHeatEquation = vbNullString) Then

            GetSpecificHeatValue = 0

            Dim H As Integer

            For H = 0 To 4
                GetSpecificHeatValue = GetSpecificHeatValue + mvarSpecificHeatConstant(H) * Temperature ^ H
            Next H

        Else

        End If

    End Function


    ''' <summary>
    ''' Evaluates the fourth-degree polynomial with the thermal conductivity coefficients,
    ''' accumulating directly in the Single return value as the density and viscosity functions do.
    ''' </summary>
    Friend Function GetThermalConductivityValue(ByRef Temperature As Single) As Single

        ' ------------------------------------------------------------
        ' Purpose: Get a thermal conductivy value for the fluid at a given
        '          temperature
        '
        ' Variables: Input  -> Temperature, Temperature in Kelvin
        '            Output -> GetThermalConductivityValue, the thermal conductivy
        '                      in W/m-K
        ' ------------------------------------------------------------

        If EXE_Mode Then On Error Resume Next

        ' The polynomial runs only when ThermalConductivityEquation is "None" or empty.
        If (ThermalConductivityEquation = "None" Or ThermalConductivityEquation = _
         vbNullString) Then

            GetThermalConductivityValue = 0

            Dim H As Integer

            For H = 0 To 4
                GetThermalConductivityValue = GetThermalConductivityValue + mvarThermalConductivityConstant(H) * Temperature ^ H
            Next H

        Else

        End If

    End Function
End Class
