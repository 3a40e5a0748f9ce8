Partial Module Optimization_Mod
    ''' <summary>
    ''' Every listed type sets ReturnValue from network results in the user's units; ReturnStatus
    ''' and the normalized multiplier are then derived from it and ConstraintInputValue.
    ''' ReturnStatus is always assigned, even for an unlisted type.
    ''' </summary>
    Friend Sub CalcConstraintValue_Arrow(ByVal ConstraintType As Integer, ByVal ConstraintObjIndex As Integer, ByVal ConstraintInputValue As Double, ByVal ConstraintInputUserUnits As String, ByVal NormalizeValue As Boolean, ByVal UnitType As Integer, ByVal NewUnits As String, ByRef ReturnValue As Double, ByRef ReturnStatus As Integer, Optional ByVal AddPad As Boolean = True, Optional ByVal UseOutputFile As Boolean = True)
        ' ******************************************************************************************
        ' * Routine: CalcConstraintValue
        ' *
        ' * Purpose: Calculate the value of a constraint given its type and object index
        ' *
        ' * Input variables:
        ' *     ConstraintType - constraint type
        ' *     ConstraintObjIndex - constraint object index
        ' *     ConstraintInputUserUnits - constraint user input units
        ' *     NormalizeValue - flag indicating whether constraint value should be normalized
        ' *     UnitType - The unit type (1=English, 0=SI, -1=all others) to use when printing constraint values
        ' *     NewUnits - Optional new user units to use when printing constraint values
        ' *     AddPad - flag indicating whether pad should be added to returned constraint value to make it non-active
        ' *
        ' * Return variables:
        ' *     ReturnValue - the constraint value
        ' *     ReturnStatus = indicates violation status of constraint (0=normal, 1=active, 2=violated)
        ' *                    (only valid if constraint was calculated)
        ' *
        ' *****************************************************************************************

        Dim ConstraintMultiplier As Double
        ' Sized to the larger of the highest pipe and junction index so one buffer serves both the
        ' pipe and junction getters. Each case reads its value back from the slot at
        ' ConstraintObjIndex.
        Dim ConstraintValue(CInt(Maximum(MaxPipeIndex, MaxJctIndex))) As Double
        Dim Sign As Integer
        Dim ConstraintValues(1) As Integer
        ' Values are requested in the units the limit was entered in, so ReturnValue and
        ' ConstraintInputValue can be compared directly.
        Dim NewUnitNum As String

        ' In EXE mode a runtime error skips to the next statement. A failing getter or an
        ' out-of-range index then leaves ReturnValue as zero from the fresh buffer, or as the
        ' caller's incoming value, and a status is still computed from it.
        If EXE_Mode Then On Error Resume Next

        'Initialize local variables
        NewUnitNum = ConstraintInputUserUnits

        ' Sign = 1 and Sign = -1 decide which side of ConstraintInputValue counts as violation in
        ' the multiplier below. A type not listed here leaves ReturnValue as passed in and Sign at
        ' 0.
        Select Case ConstraintType

            Case 1          'minimum absolute pipe flow rate
                GetPipeOutputVarsSpecial(ConstraintValue, 1, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 2          'maximum absolute pipe flow rate
                GetPipeOutputVarsSpecial(ConstraintValue, 2, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 70         'minimum pipe upstream pressure
                Call GetPipeOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 71         'maximum pipe upstream pressure
                Call GetPipeOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 72         'minimum pipe downstream pressure
                Call GetPipeOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 73         'maximum pipe downstream pressure
                Call GetPipeOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 3          'minimum average pipe pressure
                Call GetPipeOutputVars(ConstraintValue, 14, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 4          'maximum average pipe pressure
                Call GetPipeOutputVars(ConstraintValue, 15, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 5          'minimum pipe distance to critical point
                Call GetPipeOutputVars(ConstraintValue, 23, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 6          'maximum pipe distance to critical point
                Call GetPipeOutputVars(ConstraintValue, 23, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 7          'minimum absolute pipe fluid velocity
                GetPipeOutputVarsSpecial(ConstraintValue, 7, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 8          'maximum absolute pipe fluid velocity
                GetPipeOutputVarsSpecial(ConstraintValue, 8, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 74         'minimum pipe upstream volumetric flow rate
                Call GetPipeOutputVars(ConstraintValue, 1, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 75         'maximum pipe upstream volumetric flow rate
                Call GetPipeOutputVars(ConstraintValue, 1, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 76         'minimum pipe downstream volumetric flow rate
                Call GetPipeOutputVars(ConstraintValue, 2, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 77         'maximum pipe downstream volumetric flow rate
                Call GetPipeOutputVars(ConstraintValue, 2, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 9          'minimum pipe upstream temperature
                Call GetPipeOutputVars(ConstraintValue, 4, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 10         'maximum pipe upstream temperature
                Call GetPipeOutputVars(ConstraintValue, 4, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 14         'minimum pipe temperature
                Call GetPipeOutputVars(ConstraintValue, 11, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Call GetPipeOutputVars(ConstraintValue, 12, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ' The second call overwrites the same buffer slot, so output 11 has to be saved in
                ' ReturnValue first. The larger of outputs 11 and 12 is kept.
                If ConstraintValue(ConstraintObjIndex) > ReturnValue Then ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 19         'maximum pipe temperature
                Call GetPipeOutputVars(ConstraintValue, 11, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Call GetPipeOutputVars(ConstraintValue, 12, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ' As for type 14, output 11 is saved before output 12 overwrites the slot, but
                ' here the smaller of the two is kept.
                If ConstraintValue(ConstraintObjIndex) < ReturnValue Then ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 15         'minimum pipe overall temperature difference
                Call GetPipeOutputVars(ConstraintValue, 11, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 16         'minimum pipe temperature change due to elevation effects
                Call GetPipeOutputVars(ConstraintValue, 8, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 17         'minimum pipe outside temperature
                Call GetPipeOutputVars(ConstraintValue, 12, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 18         'minimum pipe downstream temperature
                Call GetPipeOutputVars(ConstraintValue, 9, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 20         'maximum pipe overall temperature difference
                Call GetPipeOutputVars(ConstraintValue, 11, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 21         'maximum pipe temperature change due to elevation effects
                Call GetPipeOutputVars(ConstraintValue, 8, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 22         'maximum pipe outside temperature
                Call GetPipeOutputVars(ConstraintValue, 12, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 23         'maximum pipe downstream temperature
                Call GetPipeOutputVars(ConstraintValue, 9, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 38         'minimum Froude number
                GetPipeOutputVarsSpecial(ConstraintValue, 38, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 39         'maximum Froude number
                GetPipeOutputVarsSpecial(ConstraintValue, 39, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 40         'minimum pipe CO2 velocity at point of no return
                Call GetPipeOutputVars(ConstraintValue, 87, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 41         'maximum pipe CO2 velocity at point of no return
                Call GetPipeOutputVars(ConstraintValue, 87, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 42         'minimum pipe Mach number at point of no return
                Call GetPipeOutputVars(ConstraintValue, 88, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 43         'maximum pipe Mach number at point of no return
                Call GetPipeOutputVars(ConstraintValue, 88, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 44         'minimum velocity ratio in HD pipe
                GetPipeOutputVarsSpecial(ConstraintValue, 44, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 45         'maximum velocity ratio in HD pipe
                GetPipeOutputVarsSpecial(ConstraintValue, 45, NewUnitNum, ConstraintObjIndex)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 46         'minimum wave speed in slurry pipe
                Call GetPipeOutputVars(ConstraintValue, 83, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 47         'maximum wave speed in slurry pipe
                Call GetPipeOutputVars(ConstraintValue, 83, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 48         'minimum hydrostatic pressure in upward slurry pipe
                Call GetPipeOutputVars(ConstraintValue, 84, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 49         'maximum hydrostatic pressure in upward slurry pipe
                Call GetPipeOutputVars(ConstraintValue, 84, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 50         'minimum pipe temperature drop across pressure-reducing device
                Call GetPipeOutputVars(ConstraintValue, 22, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 51         'maximum pipe temperature drop across pressure-reducing device
                Call GetPipeOutputVars(ConstraintValue, 22, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 52         'minimum pipe viscosity
                Call GetPipeOutputVars(ConstraintValue, 17, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 53         'maximum pipe viscosity
                Call GetPipeOutputVars(ConstraintValue, 17, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 54         'minimum pipe erosional velocity ratio
                Call GetPipeOutputVars(ConstraintValue, 35, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 55         'minimum pipe total heat flux
                Call GetPipeOutputVars(ConstraintValue, 32, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 61         'maximum pipe solar power flux
                Call GetPipeOutputVars(ConstraintValue, 33, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 56         'minimum pipe overall HTC
                Call GetPipeOutputVars(ConstraintValue, 36, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 57         'minimum pipe solar power flux
                Call GetPipeOutputVars(ConstraintValue, 33, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 58         'maximum pipe erosional velocity ratio
                Call GetPipeOutputVars(ConstraintValue, 35, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 59         'maximum pipe total heat flux
                Call GetPipeOutputVars(ConstraintValue, 32, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 60         'maximum pipe overall HTC
                Call GetPipeOutputVars(ConstraintValue, 36, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 62         'minimum pipe Darcy friction factor velocity correction factor
                Call GetPipeOutputVars(ConstraintValue, 42, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 63         'minimum pipe Darcy friction factor governing velocity
                Call GetPipeOutputVars(ConstraintValue, 39, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 64         'minimum pipe Darcy friction factor velocity correction factor
                Call GetPipeOutputVars(ConstraintValue, 43, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 65         'minimum pipe average temperature across pressure-reducing device
                Call GetPipeOutputVars(ConstraintValue, 40, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 66         'maximum pipe Darcy friction factor velocity correction factor
                Call GetPipeOutputVars(ConstraintValue, 42, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 67         'maximum pipe Darcy friction factor governing velocity
                Call GetPipeOutputVars(ConstraintValue, 39, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 68         'maximum pipe Darcy friction factor velocity correction factor
                Call GetPipeOutputVars(ConstraintValue, 43, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 69         'maximum pipe average temperature across pressure-reducing device
                Call GetPipeOutputVars(ConstraintValue, 40, NewUnitNum, ConstraintObjIndex, False, True, -1, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 101        'minimum pressure at node
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 102        'maximum pressure at node
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 103        'minimum out of service node flow into network
                GetJctOutputVarsSpecial(ConstraintValue, 103, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                ' A result below the special output flag is replaced by 1 / Convert_To_Decimal of
                ' the requested units before the general flag test further down. These types skip
                ' the 0.1 / 1.1 substitution whenever that replacement lies above the flag.
                If ReturnValue < GetSpecialOutputFlags(0, True) Then ReturnValue = 1 / Convert_To_Decimal(NewUnitNum)
                Sign = 1

            Case 104        'maximum out of service node flow into network
                GetJctOutputVarsSpecial(ConstraintValue, 104, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                If ReturnValue < GetSpecialOutputFlags(0, True) Then ReturnValue = 1 / Convert_To_Decimal(NewUnitNum)
                Sign = -1

            Case 108        'minimum node flow residual
                GetJctOutputVarsSpecial(ConstraintValue, 108, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                ' A flagged residual becomes 1.0E+30. With a positive limit this gives a very
                ' large positive multiplier for type 108 and a very large negative one for type
                ' 109.
                If ReturnValue < GetSpecialOutputFlags(0, True) Then ReturnValue = 1.0E+30
                Sign = 1

            Case 109        'maximum node flow residual
                GetJctOutputVarsSpecial(ConstraintValue, 109, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                If ReturnValue < GetSpecialOutputFlags(0, True) Then ReturnValue = 1.0E+30
                Sign = -1

            Case 110        'minimum node pressure from known pressure groups
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 111        'maximum node pressure from known pressure groups
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 205        'minimum pressurizer ullage volume
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ' The result is negated, so an output of 5 is tested as -5, and the limit has to
                ' be given on that negated scale.
                ReturnValue = -ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 206        'maximum pressurizer ullage volume
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = -ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 210        'minimum group flow rate
                Call GetJctOutputVars(ConstraintValue, 2, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 211        'maximum group flow rate
                Call GetJctOutputVars(ConstraintValue, 2, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 212        'minimum pump Net Positive Suction Head (NPSH)
                GetJctOutputVarsSpecial(ConstraintValue, 212, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 213        'maximum pump Net Positive Suction Head (NPSH)
                ' Reads the same special output as type 212; only Sign differs.
                GetJctOutputVarsSpecial(ConstraintValue, 212, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 218        'minimum pumping station net head developed
                GetJctOutputVarsSpecial(ConstraintValue, 218, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 219        'maximum pumping station net head developed
                GetJctOutputVarsSpecial(ConstraintValue, 219, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 220        'minimum pumping station net energy produced
                GetJctOutputVarsSpecial(ConstraintValue, 220, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 221        'maximum pumping station net energy produced
                GetJctOutputVarsSpecial(ConstraintValue, 221, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 222        'minimum pumping station power generated
                GetJctOutputVarsSpecial(ConstraintValue, 222, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 223        'maximum pumping station power generated
                GetJctOutputVarsSpecial(ConstraintValue, 223, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 224        'minimum maximum volumetric output flow rate
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ' Negated like types 205 and 206, so the limit is compared against minus the
                ' output.
                ReturnValue = -ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 225        'maximum maximum volumetric output flow rate
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = -ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 302        'minimum ambient temperature above node elevation
                GetJctOutputVarsSpecial(ConstraintValue, 302, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 306        'minimum ambient temperature
                GetJctOutputVarsSpecial(ConstraintValue, 306, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 307        'maximum ambient temperature
                GetJctOutputVarsSpecial(ConstraintValue, 307, NewUnitNum, ConstraintObjIndex, UseOutputFile)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 308        'minimum height above sea level above node elevation
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 309        'maximum height above sea level above node elevation
                Call GetJctOutputVars(ConstraintValue, 6, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 312        'minimum relative humidity
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = 1

            Case 313        'maximum relative humidity
                Call GetJctOutputVars(ConstraintValue, 5, NewUnitNum, ConstraintObjIndex, True, -1, UseOutputFile, 3, True)
                ReturnValue = ConstraintValue(ConstraintObjIndex)
                Sign = -1

            Case 401        'cost of initially constructing the pipe network
                ' The only cost type. The construction cost is converted from US dollars into the
                ' requested currency unit and uses Sign = 1.
                ReturnValue = CalcInitalCostOnly() * Convert_From_USDollars(NewUnitNum)
                Sign = 1

        End Select          'ConstraintType

        'handle the problem of comparing to 0.d (i.e., Froude number based constraints)
        If ReturnValue <= GetSpecialOutputFlags(0, True) Then
            ' A result at or below the special output flag, which includes a zero such as a Froude
            ' number, is replaced with a multiple of the limit. With a positive limit of 2 and
            ' Sign = 1, the value becomes 0.2 and the multiplier 0.2 / 2 - 1 = -0.9. With Sign =
            ' -1 it becomes 2.2 and the multiplier 1 - 2.2 / 2 = -0.1. Both are negative, so a
            ' flagged result is not reported as violated.
            If Sign = 1 Then
                ReturnValue = 0.1 * ConstraintInputValue
            ElseIf Sign = -1 Then
                ReturnValue = 1.1 * ConstraintInputValue
            End If
        End If

        ' Near-zero limits use a plain difference instead of a ratio, so the quotient never blows
        ' up. The multiplier is then in the user's units rather than a fraction. With a limit of 0
        ' and Sign = 1, the multiplier equals ReturnValue.
        If Math.Abs(ConstraintInputValue) < MinSettingForNormalization Then
            If Sign = 1 Then
                ConstraintMultiplier = ReturnValue - ConstraintInputValue
            Else
                ConstraintMultiplier = ConstraintInputValue - ReturnValue
            End If
        Else
            ' For a limit at or above MinSettingForNormalization the multiplier is Sign *
            ' (ReturnValue - ConstraintInputValue) / |ConstraintInputValue|. With a limit of 50
            ' and a value of 60, Sign = 1 gives 0.2 and Sign = -1 gives -0.2.
            If ConstraintInputValue > 0.0# Then
                If Sign = 1 Then
                    ConstraintMultiplier = ReturnValue / ConstraintInputValue - 1.0#
                Else
                    ConstraintMultiplier = 1.0# - ReturnValue / ConstraintInputValue
                End If
            Else
                ' A negative limit flips the sign of the ratio, so the two formulas swap to keep
                ' the rule above. With Sign = -1, a limit of -10 and a value of -12: -12 / -10 - 1
                ' = 0.2, which has the same sign as -1 * (-12 - -10) = 2.
                If Sign = -1 Then
                    ConstraintMultiplier = ReturnValue / ConstraintInputValue - 1.0#
                Else
                    ConstraintMultiplier = 1.0# - ReturnValue / ConstraintInputValue
                End If
            End If
        End If

        ' The violated test comes first, so a multiplier above both thresholds is reported as 2,
        ' not 1. The violated threshold depends on AddPad.
        If ConstraintMultiplier > CTMIN(AddPad) Then
            ReturnStatus = 2
        ElseIf ConstraintMultiplier > CT_ACTIVE() Then
            ReturnStatus = 1
        Else
            ReturnStatus = 0
        End If

        If NormalizeValue Then
            ' The status above always uses the unscaled multiplier. Only the returned value is
            ' scaled, and only when control parameter 15 is positive. Without NormalizeValue,
            ' ReturnValue stays in the user's units, including any substitution made above.
            If OptimizationData.DOTCtrlData(15).ParamVal > 0.0# Then
                ReturnValue = ConstraintMultiplier * OptimizationData.DOTCtrlData(15).ParamVal
            Else
                ReturnValue = ConstraintMultiplier
            End If
        End If

    End Sub

    ''' <summary>
    ''' Index and Default_Renamed are passed ByRef but are only read here.
    ''' </summary>
    Friend Function GetDerivativeMethodText(ByRef Index As Integer, Optional ByRef Default_Renamed As Boolean = False) As String
        ' ****************************************************************************************************
        ' * Routine: GetDerivativeMethodText
        ' *
        ' * Purpose: Returns the text name of the optimization derivative method
        ' *
        ' * Input variable:
        ' *      Index - derivative method index
        ' *
        ' * Return variable:
        ' *      returns the text name of the derivative method
        ' ****************************************************************************************************

        Select Case Index
            Case -1
                GetDerivativeMethodText = "Central Difference"
            Case 0
                GetDerivativeMethodText = "Forward Difference"
                ' The " (Default)" suffix is only ever appended to the forward-difference name.
                If Default_Renamed Then GetDerivativeMethodText = GetDerivativeMethodText & " (Default)"
            Case Else
                ' Any other index is logged, and the function returns Nothing because no name is
                ' assigned.
                WriteLog()
        End Select

    End Function
End Module
