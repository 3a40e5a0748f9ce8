' Maps goal-seek calculator goals and variables, keyed by an integer object type and a zero-based
' index, to display text, the highest valid index, an input/output flag, a unit-type code and a
' result-parameter code. The per-type Select Case tables must stay aligned: GetGSCGoalMaxIndex
' bounds the loops that GetGSCGoalIndexFromText runs over GetGSCGoalText, and callers pass the
' same ObjType and GoalIndex pair to the text, in/out, unit and output-parameter functions, so an
' index must name the same goal in every table. An index that a known type does not list usually
' calls WriteLog, while an unknown type falls through to an empty string, -1, False or the Integer
' default 0, depending on the function. The variable lookups follow the same pattern through
' GetGSCVarMaxIndex, with the shared ComplexityLevel setting deciding whether type 1 offers a
' variable at all, and GetDesignVariableValue reads DesignVariableValue by position.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Arrow.GlobalDeclarations
Imports CommonCalcs
Imports CommonCalcs.Flash
Imports Arrow.CompDataMod
Imports FileMode = System.IO.FileMode
Imports System.Management
Imports Arrow.Enums
Imports Arrow.LegacyModule

Partial Module Optimization_Mod

    ''' <summary>
    ''' Returns the display name of goal GoalIndex for object type ObjType through a nested Select
    ''' Case. The ByRef arguments are only read, so the caller's variables are never changed. An
    ''' index that a known type does not list calls WriteLog and returns the empty string, and an
    ''' unknown ObjType returns the empty string without logging. GetGSCGoalIndexFromText inverts
    ''' this function by scanning 0 to GetGSCGoalMaxIndex, so every index up to that maximum needs
    ''' text here, and two indices in one type sharing the same text would leave the higher one
    ''' unreachable by text.
    ''' </summary>
    Friend Function GetGSCGoalText(ByRef ObjType As Integer, ByRef GoalIndex As Integer) As String

        'Goal Seek Calculator Goal Function

        Dim GoalDescription As String = ""

        Select Case ObjType
            ' Five goals, 0 to 4, matching the maximum of 4 that GetGSCGoalMaxIndex returns for
            ' this type; GetGSCGoalUnitType gives each of these five its own commented unit code.
            Case -1 'Cold box
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Pressure Drop Friction"
                    Case 3
                        GoalDescription = "Head Loss"
                    Case 4
                        GoalDescription = "Heat Rate In"
                    Case Else
                        WriteLog()
                End Select


            ' Type 0 has 28 goals, 0 to 27. Select Case matches by value, so the listing order
            ' below does not change any result, but the index numbers are what the in/out, unit
            ' and output-parameter tables key on.
            Case 0
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Velocity"
                    Case 3
                        GoalDescription = "Pressure Stagnation"
                    Case 4
                        GoalDescription = "Pressure Static"
                    Case 5
                        GoalDescription = "Pressure Static Maximum"
                    Case 6
                        GoalDescription = "Pressure Static Minimum"
                    Case 7
                        GoalDescription = "Energy Gradeline"
                    Case 8
                        GoalDescription = "Hydraulic Gradeline"
                    Case 9
                        GoalDescription = "Pressure Drop Friction"
                    Case 10
                        GoalDescription = "Pressure Gradient"
                    Case 11
                        GoalDescription = "Head Loss"
                    Case 12
                        GoalDescription = "Head Gradient"
                    Case 13
                        GoalDescription = "Temperature Stagnation"
                    Case 14
                        GoalDescription = "Temperature Loss Stagnation"
                    ' 17 and 18 are listed ahead of 15 and 16, so index 15 is Wall Temperature and
                    ' 17 is Temperature Static; when adding a goal, take the next number after 27
                    ' rather than the next slot in the listing.
                    Case 17
                        GoalDescription = "Temperature Static"
                    Case 18
                        GoalDescription = "Temperature Loss Static"
                    Case 15
                        GoalDescription = "Wall Temperature"
                    Case 16
                        GoalDescription = "Heat Rate Into Pipe"
                    Case 19
                        GoalDescription = "Reynolds Number"
                    Case 20
                        GoalDescription = "Enthalpy Stagnation"
                    Case 21
                        GoalDescription = "Enthalpy Static"
                    Case 22
                        GoalDescription = "Mach Number"
                    Case 23
                        GoalDescription = "Temperature Insulation #1 Surface"
                    Case 24
                        GoalDescription = "Temperature Insulation #2 Surface"
                    Case 25
                        GoalDescription = "Temperature Insulation #3 Surface"
                    Case 26
                        GoalDescription = "Temperature Superheat"
                    Case 27
                        GoalDescription = "Temperature Outer Surface"
                    Case Else
                        WriteLog()
                End Select

            ' Eleven object types share this one table of eight goals, 0 to 7. GetGSCGoalMaxIndex,
            ' GetGSCGoalInOutType, GetGSCGoalUnitType and GetGSCGoalOutParam list the same group,
            ' so moving a type into or out of it needs the same change in all of them.
            Case 5, 6, 8, 10, 12, 13, 14, 18, 19, 20, 21

                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Pressure Stagnation"
                    Case 3
                        GoalDescription = "Pressure Static"
                    Case 5
                        GoalDescription = "Energy Gradeline"
                    Case 6
                        GoalDescription = "Hydraulic Gradeline"
                    ' Temperature is index 4 here even though it is listed after 5 and 6; type 1
                    ' puts Temperature at 6 and the valve at 10, so the same text does not carry
                    ' the same index across types.
                    Case 4
                        GoalDescription = "Temperature"
                    Case 7
                        GoalDescription = "Sound Power"
                    Case Else
                        WriteLog()
                End Select

            ' Same goals as the shared group except Sound Power, but the numbering differs: the
            ' gradelines move down to 4 and 5 and Temperature sits at 6, giving a maximum index of
            ' 6.
            Case 1
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Pressure Stagnation"
                    Case 3
                        GoalDescription = "Pressure Static"
                    Case 4
                        GoalDescription = "Energy Gradeline"
                    Case 5
                        GoalDescription = "Hydraulic Gradeline"
                    Case 6
                        GoalDescription = "Temperature"
                    Case Else
                        WriteLog()
                End Select

            ' Twelve goals, 0 to 11. Kv takes the highest index, 11, while Open Percentage and
            ' Temperature keep 9 and 10, and GetGSCGoalMaxIndex returns 11 so the reverse lookup
            ' reaches Kv.
            Case 9 'Valve
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Pressure Stagnation"
                    Case 3
                        GoalDescription = "Pressure Static"
                    Case 4
                        GoalDescription = "Energy Gradeline"
                    Case 5
                        GoalDescription = "Hydraulic Gradeline"
                    Case 6
                        GoalDescription = "Pressure Loss"
                    Case 7
                        GoalDescription = "Head Loss"
                    Case 8
                        GoalDescription = "Cv"
                    Case 11
                        GoalDescription = "Kv"
                    Case 9
                        GoalDescription = "Open Percentage"
                    Case 10
                        GoalDescription = "Temperature"
                    Case Else
                        WriteLog()
                End Select

            ' Only two goals; pressure appears as plain "Pressure" rather than the stagnation and
            ' static pair the other types use.
            Case 11
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Pressure"
                    Case 1
                        GoalDescription = "Hydraulic Gradeline"
                    Case Else
                        WriteLog()
                End Select

            ' Four goals with no flow rate entry, so flow rate text passed to
            ' GetGSCGoalIndexFromText for this type yields -1.
            Case 3 'Nozzle
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Pressure Stagnation"
                    Case 1
                        GoalDescription = "Pressure Static"
                    Case 2
                        GoalDescription = "Energy Gradeline"
                    Case 3
                        GoalDescription = "Hydraulic Gradeline"
                    Case Else
                        WriteLog()
                End Select

            ' Heat Rate In takes index 0 here, which pushes the flow rates to 1 and 2; Temperature
            ' is 5 though listed after 6 and 7.
            Case 15
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Heat Rate In"
                    Case 1
                        GoalDescription = "Volumetric Flow Rate"
                    Case 2
                        GoalDescription = "Mass Flow Rate"
                    Case 3
                        GoalDescription = "Pressure Stagnation"
                    Case 4
                        GoalDescription = "Pressure Static"
                    Case 6
                        GoalDescription = "Energy Gradeline"
                    Case 7
                        GoalDescription = "Hydraulic Gradeline"
                    Case 5
                        GoalDescription = "Temperature"
                    Case Else
                        WriteLog()
                End Select

            ' Types 4 and 2 have identical two-goal tables for flow rate net into the junction,
            ' while type 16 uses the same two indices for flow rate out.
            Case 4
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Vol. Flow Rate Net Into Jct"
                    Case 1
                        GoalDescription = "Mass Flow Rate Net Into Jct"
                    Case Else
                        WriteLog()
                End Select

            ' Fourteen goals, 0 to 13, matching the maximum GetGSCGoalMaxIndex returns for type
            ' 17.
            Case 17 'Pump/Compressor
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate"
                    Case 1
                        GoalDescription = "Mass Flow Rate"
                    Case 2
                        GoalDescription = "Pressure Stagnation"
                    Case 3
                        GoalDescription = "Pressure Static"
                    Case 4
                        GoalDescription = "Energy Gradeline"
                    Case 5
                        GoalDescription = "Hydraulic Gradeline"
                    Case 6
                        GoalDescription = "Pressure Rise"
                    Case 7
                        GoalDescription = "Head Rise"
                    Case 8
                        GoalDescription = "Power Overall"
                    Case 9
                        GoalDescription = "Temperature"
                    Case 10
                        GoalDescription = "NPSH Margin Absolute"
                    Case 11
                        GoalDescription = "NPSH Margin Ratio"
                    Case 12
                        GoalDescription = "% of BEP"
                    Case 13
                        GoalDescription = "Compression Ratio Stagnation"
                    Case Else
                        WriteLog()
                End Select

            Case 2
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Vol. Flow Rate Net Into Jct"
                    Case 1
                        GoalDescription = "Mass Flow Rate Net Into Jct"
                    Case Else
                        WriteLog()
                End Select

            Case 16
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Volumetric Flow Rate Out"
                    Case 1
                        GoalDescription = "Mass Flow Rate Out"
                    Case Else
                        WriteLog()
                End Select

            ' Types 7 and 27 have identical five-goal tables here, and their unit and
            ' output-parameter tables also match each other.
            Case 7 ' Heat Exchanger 
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Pressure Stagnation"
                    Case 1
                        GoalDescription = "Pressure Static"
                    Case 2
                        GoalDescription = "Energy Gradeline"
                    Case 3
                        GoalDescription = "Hydraulic Gradeline"
                    Case 4
                        GoalDescription = "Temperature"
                    Case Else
                        WriteLog()
                End Select

            Case 27
                Select Case GoalIndex
                    Case 0
                        GoalDescription = "Pressure Stagnation"
                    Case 1
                        GoalDescription = "Pressure Static"
                    Case 2
                        GoalDescription = "Energy Gradeline"
                    Case 3
                        GoalDescription = "Hydraulic Gradeline"
                    Case 4
                        GoalDescription = "Temperature"
                    Case Else
                        WriteLog()
                End Select

        End Select

        ' Assigning to the function name sets the return value; this is the single exit point, so
        ' every path returns GoalDescription.
        GetGSCGoalText = GoalDescription

    End Function

    ''' <summary>
    ''' Returns the highest valid goal index for ObjType, so the number of goals is one more: the
    ''' cold box returns 4 for its five goals 0 to 4. Each value must equal the largest Case in the
    ''' matching GetGSCGoalText branch, or GetGSCGoalIndexFromText will either miss goals or call
    ''' GetGSCGoalText with indices that log.
    ''' </summary>
    Friend Function GetGSCGoalMaxIndex(ByRef ObjType As Integer) As Integer

        'Returns the number of goals available for the specified object

        Dim MaxIndex As Integer = -1

        Select Case ObjType
            Case -1 'Cold box
                MaxIndex = 4
            Case 0
                ' 27 covers the 28 pipe goals, including the out-of-order indices 15 to 18.
                MaxIndex = 27
            Case 5, 6, 8, 10, 12, 13, 14, 18, 19, 20, 21
                MaxIndex = 7
            Case 1
                MaxIndex = 6
            Case 9
                ' 11 rather than 10 so that Kv at index 11 is included.
                MaxIndex = 11
            Case 11
                MaxIndex = 1
            Case 3
                MaxIndex = 3
            Case 15
                MaxIndex = 7
            Case 4
                MaxIndex = 1
            Case 17
                ' 13 covers Compression Ratio Stagnation, the last pump/compressor goal.
                MaxIndex = 13
            Case 2
                MaxIndex = 1
            Case 16
                MaxIndex = 1
            Case 7
                MaxIndex = 4
            Case 27
                MaxIndex = 4
        End Select

        GetGSCGoalMaxIndex = MaxIndex

    End Function

    ''' <summary>
    ''' Scans variable indices 0 to GetGSCVarMaxIndex(JunctionType), skips any index
    ''' IsValidVariableForApp rejects, and returns the first index whose GetGSCVarText equals
    ''' VarText, or -1. For example, type 1 with ComplexityLevel at 100 or above has a maximum of
    ''' -1, the loop never runs, and the result is -1 whatever text is passed.
    ''' </summary>
    Friend Function GetGSCVarIndexFromText(ByRef JunctionType As Integer, ByRef VarText As String) As Integer

        'Returns the index of the variable in the list of available variables for the junction type
        'Returns -1 if no matching index found

        Dim Index As Integer = -1
        Dim i As Integer
        Dim MaxIndex As Integer

        ' Read once before the loop; because the type 1 maximum depends on ComplexityLevel, a
        ' change to that setting between calls can change which indices are searched.
        MaxIndex = GetGSCVarMaxIndex(JunctionType)

        For i = 0 To MaxIndex
            ' Validity is checked before the text comparison, so a variable whose text matches but
            ' which IsValidVariableForApp rejects is skipped and the search continues to higher
            ' indices.
            If IsValidVariableForApp(JunctionType, i) Then
                If GetGSCVarText(JunctionType, i) = VarText Then
                    Index = i
                    ' Leaving at the first match means that if two valid indices had the same
                    ' text, the lower index is always the one returned.
                    Exit For
                End If
            End If
        Next

        GetGSCVarIndexFromText = Index

    End Function

    ''' <summary>
    ''' Inverse of GetGSCGoalText: tries each index from 0 to GetGSCGoalMaxIndex and returns the
    ''' first whose text equals GoalText, or -1. For example, JunctionType 9 with "Kv" runs 0 to 11
    ''' and matches at 11. Unlike the variable lookup, no validity filter is applied here.
    ''' </summary>
    Friend Function GetGSCGoalIndexFromText(ByRef JunctionType As Integer, ByRef GoalText As String) As Integer

        'Returns the index of the specified goal text for the given object type in the goal seek calculator

        Dim Index As Integer = -1
        Dim i As Integer
        Dim MaxIndex As Integer

        MaxIndex = GetGSCGoalMaxIndex(JunctionType)

        For i = 0 To MaxIndex

            ' The comparison covers the whole string, so "Temperature" does not match "Temperature
            ' Static". Every index tried lies within the type's table as long as the maximum index
            ' agrees with it, so this call does not reach the WriteLog branch.
            If GetGSCGoalText(JunctionType, i) = GoalText Then
                Index = i
                Exit For
            End If

        Next i

        GetGSCGoalIndexFromText = Index

    End Function

    ''' <summary>
    ''' Returns the highest variable index for JunctionType, with -1 meaning the type offers no
    ''' variables; GetGSCVarIndexFromText uses it as the upper bound of its scan.
    ''' </summary>
    Friend Function GetGSCVarMaxIndex(ByRef JunctionType As Integer) As Integer

        'Returns the maximum index for variables in the Goal Seek Calculator

        Dim MaxIndex As Integer = -1

        Select Case JunctionType
            Case 0 'BC
                MaxIndex = 3
            Case 1 'CV
                ' ComplexityLevel is shared state read at call time: below 100 this type offers
                ' one variable at index 0, and at 100 or above it offers none.
                If ComplexityLevel < 100 Then
                    MaxIndex = 0 'Only Cv or Kv for simple and normal calculations
                Else
                    MaxIndex = -1
                End If
            Case 10 'PI
                MaxIndex = 1
            Case 9 'NL
                MaxIndex = 0
            Case 3 'PU -10 and earlier
                MaxIndex = 2 'volumetric flow rate, head rise, power overall
            Case 20 'PE
                MaxIndex = 1 'mass flow rate, volumetric flow rate
            Case 15 'HX
                MaxIndex = 8
            Case 12 'PP
                MaxIndex = 4
            Case 4 'PV
                MaxIndex = 2
            ' These types have no inline names; each value is again the highest index, so 5 here
            ' means six variables, 0 to 5.
            Case 17
                MaxIndex = 5
            Case 21
                MaxIndex = 1
            Case 2
                MaxIndex = 2
            Case 14
                MaxIndex = 2
            Case 16
                MaxIndex = 5
            Case 27
                MaxIndex = 0
            Case 8
                MaxIndex = 3
            Case 13
                MaxIndex = 1
        End Select

        GetGSCVarMaxIndex = MaxIndex

    End Function

    ''' <summary>
    ''' Returns True for a goal the inline comments describe as output from the goal seek calculator
    ''' and False for an input. Several types return False for every index without checking it.
    ''' Unlike GetGSCGoalText, an unknown ObjType here calls WriteLog. An index named in neither
    ''' list of a type also logs and returns False, the same value an input goal gives.
    ''' </summary>
    Friend Function GetGSCGoalInOutType(ByRef ObjType As Integer, ByRef GoalIndex As Integer) As Boolean

        ' False is the fallback on every unmatched path, so an unlisted index reads as an input
        ' goal to the caller.
        Dim OutFlag As Boolean = False

        Select Case ObjType
            Case -1 'Cold Box

                OutFlag = False 'All goals values are input to the GSC

            Case 0 'start of Pipe
                Select Case GoalIndex
                    ' Example: GoalIndex 0, Volumetric Flow Rate, returns True, while GoalIndex 1,
                    ' Mass Flow Rate, returns False.
                    Case 1, 5, 6, 9, 10, 14, 16 'Direction 1 values
                        OutFlag = False 'value is input to the GSC
                    Case 0, 2, 3, 4, 13, 15, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27 'Direction 2 values
                        OutFlag = True 'value is output from the GSC
                    Case Else
                        WriteLog()
                End Select
            Case 5, 6, 8, 10, 12, 13, 14, 18, 19, 20, 21
                Select Case GoalIndex
                    ' Mass flow rate and sound power are inputs here while volumetric flow rate,
                    ' the pressures and temperature are outputs; indices 5 and 6 appear in neither
                    ' list, so they take the Case Else path.
                    Case 1, 7 'Values
                        OutFlag = False 'values are input to the GSC
                    Case 0, 2, 3, 4 'Values
                        OutFlag = True 'values are output from the GSC
                    Case Else
                        WriteLog()
                End Select

            Case 1
                Select Case GoalIndex
                    Case 1 'value
                        OutFlag = False 'value is input to the GSC
                    Case 0, 2, 3, 6 'value
                        OutFlag = True 'value is output from the GSC
                    Case Else
                        WriteLog()
                End Select

            Case 9
                Select Case GoalIndex
                    ' Mass flow rate, pressure loss, Cv and open percentage are inputs; volumetric
                    ' flow rate, the two pressures and temperature are outputs.
                    Case 1, 6, 8, 9
                        OutFlag = False 'value is input to the GSC
                    Case 0, 2, 3, 10
                        OutFlag = True 'value is output from the GSC
                    Case Else
                        WriteLog()
                End Select

            Case 11
                OutFlag = False 'All values are input so set output flag to false
            Case 3
                OutFlag = False 'All values are input so set output flag to false
            Case 15
                Select Case GoalIndex
                    ' For this type, heat rate in and mass flow rate are inputs, and volumetric
                    ' flow rate, the pressures and temperature are outputs.
                    Case 0, 2
                        OutFlag = False 'value is input to the GSC
                    Case 1, 3, 4, 5
                        OutFlag = True 'value is output from the GSC
                    Case Else
                        WriteLog()
                End Select
            Case 4
                OutFlag = False 'All values are input so set output flag to false
            Case 17
                Select Case GoalIndex
                    ' Flow rates, pressure and head rise, power, the NPSH margins, percentage of
                    ' BEP and compression ratio are inputs; only the pressures, gradelines and
                    ' temperature are outputs.
                    Case 0, 1, 6, 7, 8, 10, 11, 12, 13
                        OutFlag = False 'value is input to the GSC
                    Case 2, 3, 4, 5, 9
                        OutFlag = True 'value is output from the GSC
                    Case Else
                        WriteLog()
                End Select
            Case 2
                OutFlag = False 'All values are input so set output flag to false
            Case 16
                OutFlag = False 'All values are input so set output flag to false
            Case 7
                OutFlag = False 'All values are input so set output flag to false
            Case 27
                OutFlag = False 'All values are input so set output flag to false
            Case Else
                WriteLog()
        End Select

        GetGSCGoalInOutType = OutFlag

    End Function

    ''' <summary>
    ''' Returns an integer unit-type code for the goal by assigning to the function name.
    ''' IsDifferential, optional and False by default, swaps the pressure code 6 for 11 and the
    ''' temperature code 7 for 26. No default is assigned, so an unknown ObjType or an unlisted
    ''' index returns the Integer default 0, which is also the code the gradeline and head goals
    ''' use; an unknown ObjType does this without logging. Example: type 0, GoalIndex 3 gives 6, and
    ''' with IsDifferential True gives 11, the code Pressure Drop Friction at index 9 always has.
    ''' </summary>
    Friend Function GetGSCGoalUnitType(ByRef ObjType As Integer, ByRef GoalIndex As Integer, Optional ByRef IsDifferential As Boolean = False) As Integer

        Select Case ObjType
            Case -1 'For Cold box
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4 'Volumetric flow rate
                    Case 1
                        GetGSCGoalUnitType = 5 'Mass flow rate
                    Case 2
                        GetGSCGoalUnitType = 11 'Pressure drop friction
                    Case 3
                        GetGSCGoalUnitType = 0 'Head loss
                    Case 4
                        GetGSCGoalUnitType = 25 'Heat rate in
                    Case Else
                        WriteLog()
                End Select

            Case 0 'For start of Pipe
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case 2
                        GetGSCGoalUnitType = 3
                    Case 3, 4, 5, 6
                        GetGSCGoalUnitType = 6
                        ' The override has to follow the plain assignment; placed before it, the
                        ' differential code would be overwritten by 6.
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 7, 8, 11
                        GetGSCGoalUnitType = 0
                    Case 12
                        ' Head Gradient, Reynolds Number and Mach Number all get -1, the value
                        ' another branch comments as meaning no units.
                        GetGSCGoalUnitType = -1
                    Case 9
                        GetGSCGoalUnitType = 11
                    Case 10 'gradient
                        GetGSCGoalUnitType = 13
                    Case 13, 15, 17
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    ' The two loss temperatures always use 26, the same code any temperature goal
                    ' takes when IsDifferential is True; Temperature Superheat below does the
                    ' same.
                    Case 14, 18
                        GetGSCGoalUnitType = 26
                    Case 16
                        GetGSCGoalUnitType = 25
                    Case 19
                        GetGSCGoalUnitType = -1
                    Case 20, 21
                        GetGSCGoalUnitType = 21
                    Case 22
                        GetGSCGoalUnitType = -1
                    ' The insulation surface and outer surface temperatures follow the same 7 or
                    ' 26 rule as the other absolute temperatures.
                    Case 23, 24, 25, 27
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case 26
                        GetGSCGoalUnitType = 26
                    Case Else
                        WriteLog()
                End Select

            Case 5, 6, 8, 10, 12, 13, 14, 18, 19, 20, 21
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case 2, 3
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 5, 6
                        GetGSCGoalUnitType = 0
                    Case 4
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case 7
                        ' Sound Power is the only goal in this file that uses code 44.
                        GetGSCGoalUnitType = 44
                    Case Else
                        WriteLog()
                End Select

            Case 1
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case 2, 3
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 4, 5
                        GetGSCGoalUnitType = 0
                    Case 6
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case Else
                        WriteLog()
                End Select

            Case 9
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case 2, 3
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 4, 5, 7
                        GetGSCGoalUnitType = 0
                    Case 6
                        GetGSCGoalUnitType = 11
                    ' Cv and Kv carry no unit code, while open percentage shares 22 with the
                    ' pump/compressor percentage of BEP and compression ratio goals.
                    Case 8, 11
                        GetGSCGoalUnitType = -1

                    Case 9
                        GetGSCGoalUnitType = 22

                    Case 10
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26


                    Case Else
                        WriteLog()
                End Select

            Case 11
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 6 'pressure
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 1
                        GetGSCGoalUnitType = 0 'hydraulic gradeline
                    Case Else
                        WriteLog()
                End Select

            ' The nozzle table has only pressures and gradelines, matching its four goals in
            ' GetGSCGoalText.
            Case 3
                Select Case GoalIndex
                    Case 0, 1
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 2, 3
                        GetGSCGoalUnitType = 0
                    Case Else
                        WriteLog()
                End Select

            Case 15
                Select Case GoalIndex
                    Case 0
                        ' Heat Rate In uses 25 here, the same code as the cold box heat rate and
                        ' the pipe heat rate.
                        GetGSCGoalUnitType = 25
                    Case 1
                        GetGSCGoalUnitType = 4
                    Case 2
                        GetGSCGoalUnitType = 5
                    Case 3, 4
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 6, 7
                        GetGSCGoalUnitType = 0
                    Case 5
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case Else
                        WriteLog()
                End Select

            ' Types 4, 2 and 16 return only the two flow rate codes, with no differential handling
            ' since they have no pressure or temperature goals.
            Case 4 'Flow branch joint
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case Else
                        WriteLog()
                End Select

            Case 17 'Compressor
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case 2, 3
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 4, 5, 7, 10
                        GetGSCGoalUnitType = 0
                    Case 6
                        GetGSCGoalUnitType = 11
                    Case 8
                        ' Power Overall is the only goal in this file mapped to 9.
                        GetGSCGoalUnitType = 9
                    Case 9
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26

                    ' The NPSH margin ratio gets -1 while the absolute margin at index 10 shares 0
                    ' with head rise and the gradelines.
                    Case 11 'no units
                        GetGSCGoalUnitType = -1
                    Case 12, 13
                        GetGSCGoalUnitType = 22
                    Case Else
                        WriteLog()
                End Select

            Case 2
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case Else
                        WriteLog()
                End Select

            Case 16
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalUnitType = 4
                    Case 1
                        GetGSCGoalUnitType = 5
                    Case Else
                        WriteLog()
                End Select

            Case 7
                Select Case GoalIndex
                    Case 0, 1
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 2, 3
                        GetGSCGoalUnitType = 0
                    Case 4
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case Else
                        WriteLog()
                End Select

            ' Same mapping as type 7, goal for goal.
            Case 27
                Select Case GoalIndex
                    Case 0, 1
                        GetGSCGoalUnitType = 6
                        If IsDifferential Then GetGSCGoalUnitType = 11
                    Case 2, 3
                        GetGSCGoalUnitType = 0
                    Case 4
                        GetGSCGoalUnitType = 7
                        If IsDifferential Then GetGSCGoalUnitType = 26
                    Case Else
                        WriteLog()
                End Select

        End Select


    End Function

    ''' <summary>
    ''' Returns a code naming which computed result a goal is read from. For paired goals, Direction
    ''' = 1 picks one code and any other value, including the default 0, picks the other, usually
    ''' the next number, as 1 and 2. Goals with a single code ignore Direction. Codes are read per
    ''' type: 29 is Energy Gradeline for a pipe with Direction 1 but Mass Flow Rate for types 1, 9,
    ''' 15, 17 and the shared group. An unlisted index logs; an unknown type returns the Integer
    ''' default 0 without logging.
    ''' </summary>
    Friend Function GetGSCGoalOutParam(ByRef ObjType As Integer, ByRef GoalIndex As Integer, Optional ByRef Direction As Integer = 0) As Integer

        'This function returns a unique value representing a listed property at a location or an at a specific direction in a component
        'Nagative values are used to indicate values at the point in the direction opposite the component flow direction.
        'Positive values are used to indicate values at the point in the same direction as the component flow direction.
        'These unique values are only used in this function (All other negative use is fine)

        'This function does not assign values to elements in an array
        Select Case ObjType
            ' Although labelled All, this is the type GetGSCGoalText calls the cold box; its mass
            ' flow rate, friction pressure drop, head loss and heat rate codes 4, 18, 31 and 69
            ' match the pipe goals of the same names, while its volumetric flow rate uses 3
            ' instead of the pipe's direction pair.
            Case -1 'All 
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalOutParam = 3
                    Case 1
                        GetGSCGoalOutParam = 4
                    Case 2
                        GetGSCGoalOutParam = 18
                    Case 3
                        GetGSCGoalOutParam = 31
                    Case 4
                        GetGSCGoalOutParam = 69
                    Case Else
                        WriteLog()
                End Select
            Case 0 'start of Pipe
                Select Case GoalIndex
                    Case 0
                        ' Only a Direction of exactly 1 selects the first code; a caller that
                        ' omits Direction always gets the second one, here 2.
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 1
                        GetGSCGoalOutParam = 4
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 5
                        Else
                            GetGSCGoalOutParam = 6
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 11
                        Else
                            GetGSCGoalOutParam = 12
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 8
                        Else
                            GetGSCGoalOutParam = 9
                        End If
                    Case 5
                        ' Maximum and minimum static pressure have fixed codes and ignore
                        ' Direction.
                        GetGSCGoalOutParam = 14
                    Case 6
                        GetGSCGoalOutParam = 15
                    Case 7
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 29
                        Else
                            GetGSCGoalOutParam = 30
                        End If
                    Case 8
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 27
                        Else
                            GetGSCGoalOutParam = 28
                        End If
                    Case 9
                        GetGSCGoalOutParam = 18
                    Case 10
                        GetGSCGoalOutParam = 24
                    Case 11
                        GetGSCGoalOutParam = 31
                    Case 12
                        GetGSCGoalOutParam = 26
                    Case 13
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 35
                        Else
                            GetGSCGoalOutParam = 36
                        End If
                    Case 17
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 32
                        Else
                            GetGSCGoalOutParam = 33
                        End If

                    Case 14
                        GetGSCGoalOutParam = 38
                    Case 18
                        GetGSCGoalOutParam = 152
                    Case 15
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 71
                        Else
                            GetGSCGoalOutParam = 72
                        End If

                    Case 16
                        GetGSCGoalOutParam = 69

                    Case 19
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 87
                        Else
                            GetGSCGoalOutParam = 88
                        End If
                    Case 20 'enthalpy stagnation
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 42
                        Else
                            GetGSCGoalOutParam = 43
                        End If
                    Case 21 'enthalpy static
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 39
                        Else
                            GetGSCGoalOutParam = 40
                        End If
                    Case 22 'Mach number
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 83
                        Else
                            GetGSCGoalOutParam = 84
                        End If
                    Case 23 'temperature insulation #1 surface
                        ' The insulation surface pairs are negative and not consecutive: Direction
                        ' 1 gives -5, -6 or -7 and any other Direction gives -11, -12 or -13.
                        If Direction = 1 Then
                            GetGSCGoalOutParam = -5
                        Else
                            GetGSCGoalOutParam = -11
                        End If
                    Case 24 'temperature insulation #2 surface
                        If Direction = 1 Then
                            GetGSCGoalOutParam = -6
                        Else
                            GetGSCGoalOutParam = -12
                        End If
                    Case 25 'temperature insulation #3 surface
                        If Direction = 1 Then
                            GetGSCGoalOutParam = -7
                        Else
                            GetGSCGoalOutParam = -13
                        End If
                    Case 26 'temperature superheat
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 125
                        Else
                            GetGSCGoalOutParam = 126
                        End If
                    Case 27
                        ' 01 is the integer literal 1, so this test is the same as in the other
                        ' branches.
                        If Direction = 01 Then
                            GetGSCGoalOutParam = 165
                        Else
                            GetGSCGoalOutParam = 166
                        End If
                    Case Else
                        WriteLog()
                End Select
            ' Only indices 1 to 7 have codes in this group; index 0 reaches Case Else, logs and
            ' leaves the result at 0, and the same holds for types 1 and 9.
            Case 5, 6, 8, 10, 12, 13, 14, 18, 19, 20, 21
                Select Case GoalIndex
                    Case 1
                        GetGSCGoalOutParam = 29
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 5
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 6
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case 7 'Stagnation Sound Power
                        ' The same 69 that the cold box and pipe use for heat rate is used here
                        ' for sound power, so the code alone does not identify a quantity without
                        ' the type.
                        GetGSCGoalOutParam = 69
                    Case Else
                        WriteLog()
                End Select
            Case 1
                Select Case GoalIndex
                    Case 1
                        GetGSCGoalOutParam = 29
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 5
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 6
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case Else
                        WriteLog()
                End Select
            Case 9
                Select Case GoalIndex
                    Case 1
                        GetGSCGoalOutParam = 29
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 5
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 6
                        GetGSCGoalOutParam = 52

                    Case 7
                        GetGSCGoalOutParam = 11

                    Case 8
                        ' Cv, Kv and open percentage get fixed negative codes that ignore
                        ' Direction; -7 is also the code type 15 gives heat rate in and type 17
                        ' gives power overall.
                        GetGSCGoalOutParam = -7
                    Case 11 'Kv
                        GetGSCGoalOutParam = -23
                    Case 9 'open percentage
                        GetGSCGoalOutParam = -9
                    Case 10
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case Else
                        WriteLog()
                End Select

            Case 11
                Select Case GoalIndex
                    Case 0
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 1
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case Else
                        WriteLog()
                End Select
            Case 3
                Select Case GoalIndex
                    Case 0
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 1
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case Else
                        WriteLog()
                End Select
            Case 15
                Select Case GoalIndex
                    Case 0
                        ' Heat rate in is -7 and the flow rates are 30 and 29, volumetric and mass
                        ' in that order, as for the pump/compressor.
                        GetGSCGoalOutParam = -7
                    Case 1
                        GetGSCGoalOutParam = 30
                    Case 2
                        GetGSCGoalOutParam = 29

                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 6
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 7
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 5
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case Else
                        WriteLog()
                End Select
            Case 4
                Select Case GoalIndex
                    Case 0
                        ' The junction-style types 4, 2 and 16 map volumetric flow to 28 and mass
                        ' flow to 27, the reverse order from the 30 and 29 pair used by types 15
                        ' and 17.
                        GetGSCGoalOutParam = 28
                    Case 1
                        GetGSCGoalOutParam = 27
                    Case Else
                        WriteLog()
                End Select

            Case 17 '"PU" compressor
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalOutParam = 30
                    Case 1
                        GetGSCGoalOutParam = 29
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 5
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 6
                        ' Pressure rise, head rise and power overall use fixed negative codes with
                        ' no direction pair.
                        GetGSCGoalOutParam = -3
                    Case 7
                        GetGSCGoalOutParam = -4
                    Case 8
                        GetGSCGoalOutParam = -7

                    Case 9
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case 10
                        ' The NPSH margins, percentage of BEP and compression ratio are also fixed
                        ' negative codes; -9 here is the same value the valve uses for open
                        ' percentage.
                        GetGSCGoalOutParam = -28
                    Case 11 'no units
                        GetGSCGoalOutParam = -37
                    Case 12
                        GetGSCGoalOutParam = -9
                    Case 13
                        GetGSCGoalOutParam = -33
                    Case Else
                        WriteLog()
                End Select

            Case 2
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalOutParam = 28
                    Case 1
                        GetGSCGoalOutParam = 27
                    Case Else
                        WriteLog()
                End Select

            Case 16
                Select Case GoalIndex
                    Case 0
                        GetGSCGoalOutParam = 28
                    Case 1
                        GetGSCGoalOutParam = 27
                    Case Else
                        WriteLog()
                End Select

            Case 7
                Select Case GoalIndex
                    Case 0
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 1
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If
                    Case Else
                        WriteLog()
                End Select

            ' Same codes as type 7 for every index, including the direction pairs.
            Case 27
                Select Case GoalIndex
                    Case 0
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 3
                        Else
                            GetGSCGoalOutParam = 4
                        End If
                    Case 1
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 1
                        Else
                            GetGSCGoalOutParam = 2
                        End If
                    Case 2
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 9
                        Else
                            GetGSCGoalOutParam = 10
                        End If
                    Case 3
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 7
                        Else
                            GetGSCGoalOutParam = 8
                        End If
                    Case 4
                        If Direction = 1 Then
                            GetGSCGoalOutParam = 14
                        Else
                            GetGSCGoalOutParam = 15
                        End If

                    Case Else
                        WriteLog()
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Returns the DesignVariableValue entry at position Index; Index is passed through unchanged,
    ''' with no range check or default in this function, and the ByRef argument is only read.
    ''' </summary>
    Friend Function GetDesignVariableValue(ByRef Index As Integer) As Double

        GetDesignVariableValue = DesignVariableValue(Index)

    End Function

End Module
