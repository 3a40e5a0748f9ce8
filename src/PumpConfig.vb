' Serializes one pump configuration's settings and head, NPSH and efficiency curve-fit constants
' to comma-separated text, and reads them back. BuildData writes the fields in a fixed order.
' ParseData reads that same order, and both skip or include the same version-gated groups, so a
' string built for version N can be parsed as version N. BuildConfigScenarioData walks a scenario
' string and a parent string together in that same field order. The NPSH and efficiency
' data-exists flags are cached; they are refreshed only through UpdateCheckForDataExist, which
' ParseData calls at its end.
Imports System.Text
Imports System.Math

''' <summary>
''' Holds each curve as a fit type, a constant count and an array of constants, plus a parallel
''' solver array. The count, not the array length, decides how many constants are read, written or
''' reachable through the indexed properties.
''' </summary>
Friend Class PumpConfig
    ''' <summary>
    ''' Passed through RemoveFluidComma in BuildData; ParseData applies AddFluidComma to the same
    ''' field when reading it back.
    ''' </summary>
    Friend ConfigName As String
    ''' <summary>
    ''' Class_Initialize_Renamed sets this and ImpellerDia to -1 until real design-point data is
    ''' assigned or parsed.
    ''' </summary>
    Friend RPM As Single
    Friend ImpellerDia As Single
    Friend ImpellerDiaUnits As String
    Friend IGV_Angle As Single
    Friend CompressorMapType As CompressorMapTypeEnum

    ''' <summary>
    ''' Defaults to -1 and is written and read as the fifth field of the data string.
    ''' </summary>
    Friend MaxGraphX As Single

    'CurveFit variables for Head:
    Friend CurveFitType As Integer
    ''' <summary>
    ''' Governs the head arrays. Index guards in CurveFitConstant and CurveFitConstantSolver compare
    ''' against it, and BuildData and ParseData loop Abs(NumCurveFitConsts) times over the
    ''' constants.
    ''' </summary>
    Friend NumCurveFitConsts As Integer
    ''' <summary>
    ''' Stored head curve-fit constants. They are zeroed to five entries on construction, filled by
    ''' ParseData and copied by CopyCurveConstantsFrom.
    ''' </summary>
    Private mvarCurveFitConstant() As Single
    Private mvarCurveFitConstantSolverUnits() As Single
    Friend RawDataFileName As String

    'CurveFit variables for NPSH:
    Friend NPSHCurveFitType As Integer
    ''' <summary>
    ''' Count of NPSH constants. It bounds the default indexer and the NPSH solver setter, and
    ''' decides how many NPSH values are serialized.
    ''' </summary>
    Friend NumNPSHCurveFitConsts As Integer
    Private mvarNPSHCurveFitConstant() As Single
    ''' <summary>
    ''' Initialised to 1.7, then overwritten by the thirteenth serialized field when a string is
    ''' parsed.
    ''' </summary>
    Friend NPSHAffinityExponent As Single
    ''' <summary>
    ''' Initialised to -9999 and serialized directly after NPSHAffinityExponent.
    ''' </summary>
    Friend NPSHMinAllowable As Single

    'CurveFit variables for Efficiency:
    Friend EffCurveFitType As Integer
    ''' <summary>
    ''' Count of efficiency constants. It bounds both efficiency properties and the efficiency loops
    ''' in BuildData, ParseData and CheckEfficiencyDataExists.
    ''' </summary>
    Friend NumEffCurveFitConsts As Integer
    Private mvarEffCurveFitConstant() As Single
    Private mvarEffCurveFitConstantSolverUnits() As Single

    'Flow limits:
    Friend RunoutFlowType As Integer
    ''' <summary>
    ''' RunoutFlowType, RunoutFlow and RunoutFlowUnits are serialized as fields 18 to 20.
    ''' BuildConfigScenarioData treats a scenario RunoutFlowType of "0" specially.
    ''' </summary>
    Friend RunoutFlow As Single
    Friend RunoutFlowEstimated As Single
    Friend RunoutFlowUnits As String

    ''' <summary>
    ''' Serialized only when the build or parse version is at least 1, together with BEPUserUnits.
    ''' </summary>
    Friend BEPUser As Single
    Friend BEPUserUnits As String
    Friend BEPCalc As Single
    Friend LastBEPDensity As Single
    ''' <summary>
    ''' Together with PORUpper, PORLower and the four AOR fields, this makes up the eight version-11
    ''' fields. Construction and ParseData both leave them at -1, with AORFlowUnits at "None".
    ''' </summary>
    Friend PORSourceType As Integer
    Friend PORUpper As Single
    Friend PORLower As Single

    Friend AORLowFlowFullSpeed As Single
    Friend AORLowFlowMinSpeed As Single
    Friend AORHighFlowFullSpeed As Single
    Friend AORHighFlowMinSpeed As Single
    Friend AORFlowUnits As String

    'Initialization variables for the solution algorithm:
    Private mvarCurveFitConstantSolver() As Single
    ''' <summary>
    ''' Solver copies of the three constant sets. They are not part of the serialized string; they
    ''' are zeroed on construction and carried across only by CopyCurveConstantsFrom.
    ''' </summary>
    Private mvarNPSHCurveFitConstantSolver() As Single
    Private mvarEffCurveFitConstantSolver() As Single

    'Units to which the impeller size was adjusted for solving:
    Friend ImpellerDiaSolver As Single

    'True if data exists to be plotted or accessed through the Curve Fit functions:
    Private mvarNPSHDataExists As Boolean
    ''' <summary>
    ''' This flag and mvarNPSHDataExists cache the results of CheckEfficiencyDataExists and
    ''' CheckNPSHDataExists. They go stale if constants, fit types or RawDataFileName change without
    ''' a call to UpdateCheckForDataExist.
    ''' </summary>
    Private mvarEfficiencyDataExists As Boolean

    ''' <summary>
    ''' Replaces this object's three curve definitions with those of the configuration at
    ''' ConfigIndex in TempJctObj's pump. That covers the fit types, counts, stored and solver
    ''' constants, and the two cached data-exists flags; name, speed, diameter and flow limits are
    ''' left unchanged.
    ''' </summary>
    Friend Sub CopyCurveConstantsFrom(ByRef TempJctObj As JunctionCommon, ByRef ConfigIndex As Integer)

        ' In EXE_Mode any runtime error skips to the next statement instead of stopping the copy.
        ' The same pattern is used throughout the class.
        If EXE_Mode Then On Error Resume Next

        Dim IIndex As Integer
        Dim PumpFrom As PumpConfig

        PumpFrom = TempJctObj.JPump.PumpConfig(ConfigIndex)

        'Copy the pump curve constant data for this config:
        With PumpFrom
            CurveFitType = .CurveFitType
            NumCurveFitConsts = .NumCurveFitConsts
            ' Each array is re-dimensioned from the source count before copying. The source values
            ' are then read through its properties, so the stored constants go through the
            ' index-guarded getters.
            ReDim mvarCurveFitConstant(.NumCurveFitConsts)
            ReDim mvarCurveFitConstantSolver(.NumCurveFitConsts)
            ' With a source count of 0 this loop does not run, and the freshly dimensioned arrays
            ' stay zero.
            For IIndex = 0 To .NumCurveFitConsts - 1
                mvarCurveFitConstant(IIndex) = .CurveFitConstant(IIndex)
                mvarCurveFitConstantSolver(IIndex) = .CurveFitConstantSolver(IIndex)
            Next IIndex
            NPSHCurveFitType = .NPSHCurveFitType
            NumNPSHCurveFitConsts = .NumNPSHCurveFitConsts
            ReDim mvarNPSHCurveFitConstant(.NumNPSHCurveFitConsts)
            ReDim mvarNPSHCurveFitConstantSolver(.NumNPSHCurveFitConsts)
            For IIndex = 0 To .NumNPSHCurveFitConsts - 1
                mvarNPSHCurveFitConstant(IIndex) = .NPSHCurveFitConstant(IIndex)
                mvarNPSHCurveFitConstantSolver(IIndex) = .NPSHCurveFitConstantSolver(IIndex)
            Next IIndex
            EffCurveFitType = .EffCurveFitType
            NumEffCurveFitConsts = .NumEffCurveFitConsts
            ReDim mvarEffCurveFitConstant(.NumEffCurveFitConsts)
            ReDim mvarEffCurveFitConstantSolver(.NumEffCurveFitConsts)
            For IIndex = 0 To .NumEffCurveFitConsts - 1
                mvarEffCurveFitConstant(IIndex) = .EffCurveFitConstant(IIndex)
                mvarEffCurveFitConstantSolver(IIndex) = .EffCurveFitConstantSolver(IIndex)
            Next IIndex
            ' The flags are copied rather than recomputed, so this object reports whatever the
            ' source last cached.
            mvarNPSHDataExists = .NPSHDataExists
            mvarEfficiencyDataExists = .EfficiencyDataExists
        End With
        ' Releases only this local reference; the source configuration itself is untouched.
        PumpFrom = Nothing

    End Sub

    ''' <summary>
    ''' Sets defaults. Unknown numeric values get -1 sentinels, unit strings get "None", and each of
    ''' the three curves gets fit type 1 with five zeroed constants in both its stored and solver
    ''' arrays.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()

        Dim IIndex As Integer

        If EXE_Mode Then On Error Resume Next

        ConfigName = "Default"

        'Set design point data to zero:
        RPM = -1
        ImpellerDia = -1
        ImpellerDiaUnits = "None"
        CompressorMapType = CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
        IGV_Angle = -1

        MaxGraphX = -1

        'CurveFit variables:
        CurveFitType = 1
        ' Five zero constants mean CheckNPSHDataExists and CheckEfficiencyDataExists both report
        ' False for a new object, because neither finds a constant above 0.
        NumCurveFitConsts = 5
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        ReDim mvarCurveFitConstantSolver(NumCurveFitConsts - 1)
        For IIndex = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(IIndex) = 0
            mvarCurveFitConstantSolver(IIndex) = 0
        Next IIndex
        RawDataFileName = "None"

        'CurveFit variables for NPSH:
        NPSHCurveFitType = 1
        NumNPSHCurveFitConsts = 5
        ReDim mvarNPSHCurveFitConstant(NumNPSHCurveFitConsts - 1)
        ReDim mvarNPSHCurveFitConstantSolver(NumNPSHCurveFitConsts - 1)
        For IIndex = 0 To NumNPSHCurveFitConsts - 1
            mvarNPSHCurveFitConstant(IIndex) = 0
            mvarNPSHCurveFitConstantSolver(IIndex) = 0
        Next IIndex
        NPSHAffinityExponent = 1.7!
        NPSHMinAllowable = -9999

        'CurveFit variables for Efficiency:
        EffCurveFitType = 1
        NumEffCurveFitConsts = 5
        ReDim mvarEffCurveFitConstant(NumEffCurveFitConsts - 1)
        ReDim mvarEffCurveFitConstantSolver(NumEffCurveFitConsts - 1)
        For IIndex = 0 To NumEffCurveFitConsts - 1
            mvarEffCurveFitConstant(IIndex) = 0
            mvarEffCurveFitConstantSolver(IIndex) = 0
        Next IIndex

        'Flow limits:
        RunoutFlowType = ParameterData.FlowType
        RunoutFlowType = ParameterData.FlowType
        RunoutFlow = 0
        RunoutFlowUnits = "None"
        BEPUser = 0
        BEPUserUnits = "None"
        BEPCalc = 0

        LastBEPDensity = -1

        PORSourceType = -1
        PORUpper = -1.0#
        PORLower = -1.0#

        AORLowFlowFullSpeed = -1.0#
        AORLowFlowMinSpeed = -1.0#
        AORHighFlowFullSpeed = -1.0#
        AORHighFlowMinSpeed = -1.0#
        AORFlowUnits = "None"

    End Sub

    ''' <summary>
    ''' Runs all field defaults through Class_Initialize_Renamed.
    ''' </summary>
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub

    ''' <summary>
    ''' Builds the comma-separated record that ParseData reads. BuildToVersionNum gates the optional
    ''' groups: BEP fields when above 0, the POR/AOR group at 11 or above, and compressor map type
    ''' and IGV angle at 15 or above. The default of 9999 writes every group.
    ''' </summary>
    Friend Function BuildData(Optional ByRef BuildToVersionNum As Integer = 9999) As String

        Dim ReturnString As New StringBuilder
        Dim i As Integer
        If EXE_Mode Then On Error Resume Next
        ' Appending an empty string adds nothing. Every field starts with its own comma, so the
        ' result begins with a comma, for example ",Default,...".
        ReturnString.Append("")
        ReturnString.Append("," & RemoveFluidComma(ConfigName, "", True))
        ReturnString.Append("," & CDecimalWrite(ToSTR(RPM)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(ImpellerDia)))
        ReturnString.Append("," & ImpellerDiaUnits.Trim)
        ReturnString.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        ' Exactly Abs(NumCurveFitConsts) values follow the count, which is how ParseData knows how many
        ' to read back. With the default count of 5 this writes ",5" followed by five constants.
        For i = 0 To Math.Abs(NumCurveFitConsts) - 1
            ReturnString.Append("," & CDecimalWrite(mvarCurveFitConstant(i).ToString))
        Next i
        ReturnString.Append("," & RemoveFluidComma(RawDataFileName, "", True))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NPSHCurveFitType)))
        ' The NPSH count is written without CDecimalWrite, unlike the head and efficiency counts.
        ReturnString.Append("," & ToSTR(NumNPSHCurveFitConsts))
        ' As with the head constants, Abs(count) values follow the count. A count of -3 writes
        ' three constants, and ParseData reads back three.
        For i = 0 To Math.Abs(NumNPSHCurveFitConsts) - 1
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarNPSHCurveFitConstant(i))))
        Next i
        ReturnString.Append("," & CDecimalWrite(ToSTR(NPSHAffinityExponent)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NPSHMinAllowable)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(EffCurveFitType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(NumEffCurveFitConsts)))
        For i = 0 To Math.Abs(NumEffCurveFitConsts) - 1
            ReturnString.Append("," & CDecimalWrite(ToSTR(mvarEffCurveFitConstant(i))))
        Next i
        ReturnString.Append("," & CDecimalWrite(ToSTR(RunoutFlowType)))
        ReturnString.Append("," & CDecimalWrite(ToSTR(RunoutFlow)))
        ReturnString.Append("," & RunoutFlowUnits.Trim)
        If BuildToVersionNum > 0 Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(BEPUser)))
            ReturnString.Append("," & BEPUserUnits.Trim)
        End If
        ' This runs after BEPUser has already been appended. The returned string keeps the old
        ' value, while this object is left holding 0 whenever UnitsExist rejects BEPUserUnits.
        If UnitsExist(BEPUserUnits) = False Then BEPUser = 0.0#

        ' These eight values are fields 23 to 30 of the record, in the order
        ' BuildConfigScenarioData compares them.
        If BuildToVersionNum >= 11 Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(PORSourceType)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(PORUpper)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(PORLower)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(AORLowFlowFullSpeed)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(AORLowFlowMinSpeed)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(AORHighFlowFullSpeed)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(AORHighFlowMinSpeed)))
            ' A Nothing unit string is written as "None", so Trim is never called on Nothing.
            If AORFlowUnits Is Nothing Then
                ReturnString.Append(",None")
            Else
                ReturnString.Append("," & AORFlowUnits.Trim)
            End If

        End If
        ' Fields 31 and 32. CompressorMapType is written through ToSTR of the enum value, and
        ' ParseData reads it back with GetIntegerData.
        If BuildToVersionNum >= 15 Then
            ReturnString.Append("," & CDecimalWrite(ToSTR(CompressorMapType)))
            ReturnString.Append("," & CDecimalWrite(ToSTR(IGV_Angle)))
        End If
        Return ReturnString.ToString

    End Function
    '********************************
    'PUBLIC PROPERTIES
    '*******************************
    Default Friend Property NPSHCurveFitConstant(ByVal Index As Integer) As Single
        Get
            ' An out-of-range index skips the read, so the getter returns the Single default of 0
            ' instead of failing. Declared as Default, this property is what config(i) reads.
            If EXE_Mode Then On Error Resume Next
            If (Index >= 0) And (Index < NumNPSHCurveFitConsts) Then
                NPSHCurveFitConstant = mvarNPSHCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            ' Writes outside 0 to NumNPSHCurveFitConsts - 1 are silently ignored.
            If (Index >= 0) And (Index < NumNPSHCurveFitConsts) Then
                mvarNPSHCurveFitConstant(Index) = Value
            End If
        End Set
    End Property

    Friend Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Same guard as the NPSH indexer: an index outside the current count reads 0, and
            ' writes to such an index are dropped.
            If (Index >= 0) And (Index < NumCurveFitConsts) Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 0) And (Index < NumCurveFitConsts) Then
                mvarCurveFitConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the stored-constant getters, the solver getters index the array directly. An index
    ''' beyond the array's bounds raises IndexOutOfRangeException to the caller.
    ''' </summary>
    Friend Property CurveFitConstantSolver(ByVal Index As Integer) As Single
        Get
            'No error handling for Get for speed (so no warning messages on startup when getting this property before setting it the first time):
            CurveFitConstantSolver = mvarCurveFitConstantSolver(Index)
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            ' The setter is still bounded by NumCurveFitConsts rather than by the solver array's
            ' own length.
            If (Index >= 0) And (Index < NumCurveFitConsts) Then
                mvarCurveFitConstantSolver(Index) = Value
            End If
        End Set
    End Property

    Friend Property NPSHCurveFitConstantSolver(ByVal Index As Integer) As Single
        Get
            'No error handling for Get for speed (so no warning messages on startup when getting this property before setting it the first time):
            NPSHCurveFitConstantSolver = mvarNPSHCurveFitConstantSolver(Index)
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 0) And (Index < NumNPSHCurveFitConsts) Then
                mvarNPSHCurveFitConstantSolver(Index) = Value
            End If
        End Set
    End Property

    Friend Property EffCurveFitConstantSolver(ByVal Index As Integer) As Single
        Get
            'No error handling for Get for speed (so no warning messages on startup when getting this property before setting it the first time):
            EffCurveFitConstantSolver = mvarEffCurveFitConstantSolver(Index)
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 0) And (Index < NumEffCurveFitConsts) Then
                mvarEffCurveFitConstantSolver(Index) = Value
            End If
        End Set
    End Property

    Friend Property EffCurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Same guard as the other stored-constant getters: out of range yields 0.
            If (Index >= 0) And (Index < NumEffCurveFitConsts) Then EffCurveFitConstant = mvarEffCurveFitConstant(Index)
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If (Index >= 0) And (Index < NumEffCurveFitConsts) Then
                mvarEffCurveFitConstant(Index) = Value
            End If
        End Set
    End Property

    '********************************
    'Public Read Only Properties
    '*******************************
    Friend ReadOnly Property NPSHDataExists() As Boolean
        Get
            ' Returns the cached value only; call UpdateCheckForDataExist first if the NPSH curve
            ' has changed.
            NPSHDataExists = mvarNPSHDataExists
        End Get
    End Property

    Friend ReadOnly Property EfficiencyDataExists() As Boolean
        Get
            EfficiencyDataExists = mvarEfficiencyDataExists
        End Get
    End Property

    '******************************************
    'Public Procedures
    '******************************************
    Friend Sub ParseData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer)

        Dim TStr As String
        Dim i As Integer
        Dim TInt As Integer
        Dim TSng As Single
        Dim IIndex As Integer
        Try
            GetStringData(DataString, IPos, SepType, TStr, ErrFlag, True)
            ConfigName = AddFluidComma(TStr, True)
            GetSingleData(DataString, IPos, SepType, RPM, ErrFlag)
            GetSingleData(DataString, IPos, SepType, ImpellerDia, ErrFlag)
            GetStringData(DataString, IPos, SepType, ImpellerDiaUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
            'Versions prior to 1.1 could incorrectly write CurveFitType as 0:
            If CurveFitType = 0 Then CurveFitType = 1
            ' The count is read before the constants, and the loop reads Abs(count) values into
            ' the existing array; the array is not re-dimensioned here.
            GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
            For i = 0 To Math.Abs(NumCurveFitConsts) - 1
                GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(i), ErrFlag)
            Next
            GetStringData(DataString, IPos, SepType, RawDataFileName, ErrFlag, True)
            ' A zero NPSH type falls back to the head CurveFitType, which has already been
            ' corrected away from 0. For example, stored types 0 and 0 both end up as 1.
            GetIntegerData(DataString, IPos, SepType, NPSHCurveFitType, ErrFlag)
            'Versions prior to 1.1 could incorrectly write CurveFitType as 0:
            If NPSHCurveFitType = 0 Then NPSHCurveFitType = CurveFitType
            GetIntegerData(DataString, IPos, SepType, NumNPSHCurveFitConsts, ErrFlag)
            For i = 0 To Math.Abs(NumNPSHCurveFitConsts) - 1
                GetSingleData(DataString, IPos, SepType, mvarNPSHCurveFitConstant(i), ErrFlag)
            Next
            GetSingleData(DataString, IPos, SepType, NPSHAffinityExponent, ErrFlag)
            GetSingleData(DataString, IPos, SepType, NPSHMinAllowable, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, EffCurveFitType, ErrFlag)
            'Versions prior to 1.1 could incorrectly write CurveFitType as 0:
            If EffCurveFitType = 0 Then EffCurveFitType = CurveFitType
            GetIntegerData(DataString, IPos, SepType, NumEffCurveFitConsts, ErrFlag)
            For i = 0 To Math.Abs(NumEffCurveFitConsts) - 1
                GetSingleData(DataString, IPos, SepType, mvarEffCurveFitConstant(i), ErrFlag)
            Next
            GetIntegerData(DataString, IPos, SepType, RunoutFlowType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, RunoutFlow, ErrFlag)
            GetStringData(DataString, IPos, SepType, RunoutFlowUnits, ErrFlag, True)
            ' The version gates here match BuildData's: above 0, at 11 or above, and at 15 or
            ' above. Older strings simply leave those fields at their current values.
            If DataStringVersion >= 1 Then
                GetSingleData(DataString, IPos, SepType, BEPUser, ErrFlag)
                GetStringData(DataString, IPos, SepType, BEPUserUnits, ErrFlag, True)

            End If

            If DataStringVersion >= 11 Then
                GetIntegerData(DataString, IPos, SepType, PORSourceType, ErrFlag)
                GetSingleData(DataString, IPos, SepType, PORUpper, ErrFlag)
                GetSingleData(DataString, IPos, SepType, PORLower, ErrFlag)
                GetSingleData(DataString, IPos, SepType, AORLowFlowFullSpeed, ErrFlag)
                GetSingleData(DataString, IPos, SepType, AORLowFlowMinSpeed, ErrFlag)
                GetSingleData(DataString, IPos, SepType, AORHighFlowFullSpeed, ErrFlag)
                GetSingleData(DataString, IPos, SepType, AORHighFlowMinSpeed, ErrFlag)
                GetStringData(DataString, IPos, SepType, AORFlowUnits, ErrFlag, True)

            End If
            If DataStringVersion >= 15 Then
                GetIntegerData(DataString, IPos, SepType, CompressorMapType, ErrFlag)
                GetSingleData(DataString, IPos, SepType, IGV_Angle, ErrFlag)
            End If
            'NOTE: PLEASE NEVER WRITE THESE VARIABLES OUTSIDE, OR IMMEDIATELY AFTER PARSING ROUTINE:
            PORSourceType = -1
            ' Whatever was read into the POR and AOR fields is replaced with the sentinels here.
            ' Reading fields 23 to 30 therefore serves only to move IPos to the version-15 fields.
            PORUpper = -1.0#
            PORLower = -1.0#

            AORLowFlowFullSpeed = -1.0#
            AORLowFlowMinSpeed = -1.0#
            AORHighFlowFullSpeed = -1.0#
            AORHighFlowMinSpeed = -1.0#
            AORFlowUnits = "None"

            ' Recomputes both cached flags from the constants and fit types just parsed.
            UpdateCheckForDataExist()
        Catch ex As Exception
            ' On an exception the remaining fields are not read. Fields parsed before the failure
            ' keep their new values, later ones keep their previous values, and the flags are not
            ' refreshed.
            WriteLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the scenario string from IPos and the parent string from ParentPos in step, one field
    ''' at a time, using BuildData's field numbering. It passes each pair to CompareDataString,
    ''' which appends to ReturnString. Variable-length constant blocks go to
    ''' CompareVariableDataString, and ActionType 3 triggers the substitutions noted below.
    ''' </summary>
    Friend Function BuildConfigScenarioData(ByRef ActionType As Integer, ByRef IPos As Integer, ByRef ScenarioString As String, ByRef ParentPos As Integer, ByRef ParentString As String, ByRef SepType As Integer, ByRef ConfigDataSource As datasourceEnum, ByRef ScenarioName As String, ByRef ScenarioAppNum As Integer, ByRef ScenarioDataVer As Integer, ByRef ParentAppNum As Integer, ByRef ParentDataVer As Integer) As String

        If EXE_Mode Then On Error Resume Next
        Dim ReturnString As String
        Dim SString As String
        Dim PString As String
        Dim TempStr As String
        Dim ParentString_Input As String
        Dim ScenarioString_Input As String
        Dim ParentDataType As Integer
        Dim SDataType As Integer
        Dim SDataError As Integer
        Dim PDataError As Integer
        Dim UseParentUnits As Boolean
        Dim DefaultDataSource As datasourceEnum
        Dim VariableNumFlds As Integer
        Dim FieldCounter As Integer

        Dim ErrFlag As Integer
        Dim StartPosScenario As Integer
        Dim StartPosParent As Integer
        Dim ScenarioNum As Integer
        Dim ParentNum As Integer

        Dim ExitLoop As Boolean
        Dim TempSource As datasourceEnum
        Dim MyCode As Boolean

        ReturnString = ""
        ' SetCounterFieldInfo sets this when a constant-count field is reached; every other field
        ' passes 0.
        Dim ApparentLocation As Integer = 0


        'Fields 1 thru 7:
        FieldCounter = 1
        Dim InputValue7thru1 As Boolean
        ' Fields 1 to 7 run from ConfigName to NumCurveFitConsts. Field 7 is a count, so
        ' SetCounterFieldInfo records where the constant block that follows begins.
        Do While (FieldCounter <= 7)
            GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
            GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
            If FieldCounter = 7 Then
                SetCounterFieldInfo(ActionType, 1, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, SString, PString, SDataType, ApparentLocation, 0)
            Else
                ApparentLocation = 0
            End If
            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, ApparentLocation)
            FieldCounter = FieldCounter + 1
        Loop
        ScenarioNum = 8
        ' Field 8 is the variable block of head constants, compared from the start positions saved
        ' at field 7.
        CompareVariableDataString(ActionType, 1, ScenarioNum, 1, ReturnString, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, ConfigDataSource, ScenarioName, ApparentLocation, False)

        InputValue7thru1 = False

        'Fields 9 thru 11:
        FieldCounter = 9
        Do While (FieldCounter <= 11)
            GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
            GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
            ' Field 11 is NumNPSHCurveFitConsts. A positive scenario count, or ActionType 3, sets
            ' InputValue7thru1, which changes how the following NPSH block is compared. With
            ' ActionType 3 the count strings are blanked instead of set to "0".
            If FieldCounter = 11 Then
                SetCounterFieldInfo(ActionType, 1, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, SString, PString, SDataType, ApparentLocation, 0)
                If CInteger(SString, False) > 0 Then
                    InputValue7thru1 = True
                    SDataType = 0
                    SString = "0"
                    PString = "0"
                End If
                'If scenario is an input to impeller solver, zero out number of constants:
                If ActionType = 3 Then
                    ApparentLocation = 0
                    InputValue7thru1 = True
                    SDataType = 0
                    SString = ""
                    PString = ""
                End If
            Else
                ' Field 9 is RawDataFileName. ActionType 3 blanks both sides, and a scenario value
                ' of "-" is turned into an empty value flagged with SDataType 1.
                If FieldCounter = 9 Then
                    ApparentLocation = 0
                    If ActionType = 3 Then
                        SString = ""
                        PString = ""
                    ElseIf SString = "-" Then
                        SString = ""
                        SDataType = 1
                    End If
                Else
                    ApparentLocation = 0
                End If
            End If
            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, ApparentLocation)
            FieldCounter = FieldCounter + 1
        Loop
        'DefaultDataSource = Input Data Source from Type 7/Fields 7-1:
        DefaultDataSource = ConfigDataSource
        ScenarioNum = 12
        ' Field 12 is the NPSH constant block, compared with InputValue7thru1 from field 11.
        ' ConfigDataSource may change inside that call, which is why it was saved in
        ' DefaultDataSource first.
        CompareVariableDataString(ActionType, 1, ScenarioNum, 1, ReturnString, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, ConfigDataSource, ScenarioName, ApparentLocation, InputValue7thru1)
        'Reset config data source to the Input value, if ScenarioValue is 0:
        If ActionType = 3 And InputValue7thru1 Then
            ConfigDataSource = DefaultDataSource
        End If

        'Fields 13 thru 16:
        FieldCounter = 13
        ' Fields 13 to 16 run from NPSHAffinityExponent to NumEffCurveFitConsts; field 16 is the
        ' count that starts the efficiency block.
        Do While (FieldCounter <= 16)
            GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
            GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
            If FieldCounter = 16 Then
                SetCounterFieldInfo(ActionType, 1, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, SString, PString, SDataType, ApparentLocation, 0)
            Else
                ApparentLocation = 0
            End If
            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, ApparentLocation)
            FieldCounter = FieldCounter + 1
        Loop
        ScenarioNum = 17
        ' Field 17 is the efficiency constant block; the flag is always False here.
        CompareVariableDataString(ActionType, 1, ScenarioNum, 1, ReturnString, StartPosScenario, IPos, ScenarioString, StartPosParent, ParentPos, ParentString, SepType, ConfigDataSource, ScenarioName, ApparentLocation, False)

        InputValue7thru1 = False

        'Fields 18 thru 20:
        FieldCounter = 18
        Do While (FieldCounter <= 20)
            GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
            GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
            'Version 1.2.3 dec 12/91 - data source is the input data source from
            'any other record (Except ScenarioNum 19)
            If FieldCounter = 18 And SString = "0" Then InputValue7thru1 = True

            ' Once field 18 (RunoutFlowType) reads "0", fields 18 to 20 are replaced with "1", "0"
            ' and "None". For example, a scenario "0,250,gpm" is compared as "1,0,None".
            If InputValue7thru1 = True Then
                SDataType = 0
                If FieldCounter = 18 Then
                    SString = "1"
                ElseIf FieldCounter = 19 Then
                    SString = "0"
                ElseIf FieldCounter = 20 Then
                    SString = "None"
                End If
            End If
            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
            FieldCounter = FieldCounter + 1
        Loop
        FieldCounter = 21
        'Pair of fields 21 and 22, Units data
        'If Scenario doesn't exist, use parent instead.
        'If neither exist, the flow is not output
        Do While FieldCounter <= 22
            ' Field 21 reads both the BEP value and its units at once, because the unit check must
            ' happen before the value is compared. Field 22 then reuses the saved units. Sides
            ' with version below 1 are treated as absent.
            If ScenarioDataVer >= 1 Then
                If FieldCounter = 21 Then
                    GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
                    GetStringData(ScenarioString, IPos, SepType, TempStr, SDataType, True)
                    If ActionType = 3 And UnitsExist(TempStr) = False Then
                        UseParentUnits = True
                    Else
                        UseParentUnits = False
                    End If
                ElseIf FieldCounter = 22 Then
                    SString = TempStr
                End If
            Else
                SDataType = 1
                SString = ""
            End If

            If ParentDataVer >= 1 Then
                If FieldCounter = 21 Then
                    GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
                    GetStringData(ParentString, ParentPos, SepType, ParentString_Input, PDataError, True)
                    ' With ActionType 3 and scenario units that UnitsExist rejects, the scenario
                    ' BEP value is replaced by the parent's value. The scenario units still go to
                    ' field 22.
                    If UseParentUnits Then SString = PString
                ElseIf FieldCounter = 22 Then
                    PString = ParentString_Input
                End If

            Else
                PDataError = 1
                PString = ""
            End If

            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
            FieldCounter = FieldCounter + 1
        Loop
        'GET NEW VARIABLES ADDED FOR VERSION 10.0 SCENARIOS:
        If ScenarioDataVer >= 11 And ParentDataVer >= 11 Then
            ' Fields 23 to 30 are the eight POR/AOR values, compared only when both sides carry
            ' them.
            FieldCounter = 23
            Do Until FieldCounter > 30
                GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
                GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
                'Compare the data:
                CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
                FieldCounter = FieldCounter + 1
            Loop
        ElseIf ScenarioDataVer >= 11 Then
            'Parent data doesn't exist, so just scenario data version 10.0 or greater:
            FieldCounter = 139
            ' The counter runs from 139 to 146, eight passes, matching the eight POR/AOR fields.
            ' Only the scenario side is read, and the parent is marked absent.
            Do Until FieldCounter > 146
                GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
                PDataError = 1
                PString = ""
                CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
                FieldCounter = FieldCounter + 1
            Loop
        ElseIf ParentDataVer >= 11 Then

            FieldCounter = 139
            ' This is the mirror case: only the parent has the eight fields, so the scenario side
            ' is sent as empty with SDataType 1. If neither side is at version 11, nothing is
            ' appended for these fields.
            Do Until FieldCounter > 146
                SDataType = 1
                SString = ""
                GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
                CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
                FieldCounter = FieldCounter + 1
            Loop

        End If

        'GET NEW VARIABLES ADDED FOR VERSION 11.2 SCENARIOS/14.0 parent:
        FieldCounter = 31
        ' Fields 31 and 32 are CompressorMapType and IGV_Angle. Each side is read only if its own
        ' version is 15 or above, and otherwise treated as absent.
        Do Until FieldCounter > 32
            If ScenarioDataVer >= 15 Then
                GetStringData(ScenarioString, IPos, SepType, SString, SDataType, True)
            Else
                SDataType = 1
                SString = ""
            End If
            If ParentDataVer >= 15 Then
                GetStringData(ParentString, ParentPos, SepType, PString, PDataError, True)
            Else
                PDataError = 1
                PString = ""
            End If
            CompareDataString(ActionType, ReturnString, SString, PString, TempSource, ConfigDataSource, SDataType, PDataError, 0)
            FieldCounter = FieldCounter + 1
        Loop


        Return (ReturnString)

    End Function

    ''' <summary>
    ''' For fit type 1 it reports True as soon as any constant is above 0; for example, constants 0,
    ''' 0, 0.8, 0, 0 give True, while all-zero or negative constants give False. Fit type 2 asks
    ''' RawDataManager about the data set named by RawDataFileName, and only an index above 0 counts
    ''' as found. Any other type gives False.
    ''' </summary>
    Friend Function CheckEfficiencyDataExists() As Boolean
        CheckEfficiencyDataExists = False
        Dim i As Integer

        Select Case EffCurveFitType
            Case 1
                For i = 0 To NumEffCurveFitConsts - 1
                    If mvarEffCurveFitConstant(i) > 0 Then
                        CheckEfficiencyDataExists = True
                        Exit For
                    End If
                Next i
            Case 2
                If EmptyString(RawDataFileName) = False Then
                    Dim RIndex As Integer
                    RIndex = RawDataManager.GetDataSetIndex(RawDataFileName)
                    If RIndex > 0 Then
                        CheckEfficiencyDataExists = RawDataManager(RIndex).YDataExists(2)
                    End If
                End If
        End Select


    End Function

    Private Sub Class_Terminate_Renamed()

    End Sub

    ''' <summary>
    ''' Uses the same rules as CheckEfficiencyDataExists, applied to the NPSH fit type and NPSH
    ''' constants. It queries the same YDataExists(2) of the raw data set for fit type 2.
    ''' </summary>
    Private Function CheckNPSHDataExists() As Boolean

        Dim i As Integer
        Dim RIndex_Renamed As Integer

        CheckNPSHDataExists = False

        Select Case NPSHCurveFitType
            Case 1
                For i = 0 To NumNPSHCurveFitConsts - 1
                    If mvarNPSHCurveFitConstant(i) > 0 Then
                        CheckNPSHDataExists = True
                        Exit For
                    End If
                Next i
            Case 2
                If EmptyString(RawDataFileName) = False Then
                    RIndex_Renamed = RawDataManager.GetDataSetIndex(RawDataFileName)
                    If RIndex_Renamed > 0 Then
                        CheckNPSHDataExists = RawDataManager(RIndex_Renamed).YDataExists(2)
                    End If
                End If
        End Select

    End Function

    ''' <summary>
    ''' Recomputes both cached flags that NPSHDataExists and EfficiencyDataExists return. Call it
    ''' after changing constants, fit types or RawDataFileName.
    ''' </summary>
    Friend Sub UpdateCheckForDataExist()

        mvarNPSHDataExists = CheckNPSHDataExists
        mvarEfficiencyDataExists = CheckEfficiencyDataExists

    End Sub
End Class
