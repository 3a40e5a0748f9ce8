' Holds the custom-name handling for the unit tables and the scale factors used to convert values
' between unit names. Each Convert_To_ or Convert_From_ function maps a trimmed unit name to a
' Single multiplier toward or away from a fixed base unit. Unknown names are reported through
' ShowUnitsConversionErrorMessage, and the function then falls back to 1. The setup and write
' routines walk the shared UnitFamily array, with families 0 through NUM_UNITS and units indexed
' from 1 to NumUnits, to reset or mark alternate names and to write unit settings to a
' caller-supplied StreamWriter. Option Compare Text makes every Select Case match on a unit name
' ignore letter case.
Option Compare Text
Option Strict Off
Option Explicit On

#Region "Imports"

Imports System.Collections.Generic

#End Region

Partial Module Units_Mod

    'Description: stores the 4 character type and names for units system

#Region "Custom Units"

    ''' <summary>
    ''' When Enable is True, loading is handed to Read_INI_UnitPref. Otherwise every AlternateUnit
    ''' is reset to its own Name, which leaves custom display names identical to the defaults.
    ''' </summary>
    Friend Sub SetupCustomUnits(ByVal Enable As Boolean) ' reads from ini file

        If Enable Then
            Read_INI_UnitPref(1)
        Else
            '---------------------------------------------------------------------------------------
            ' this will overwrite your existing preferences and set units back to defaults
            Dim UnitFamily_i, UnitTypes_j As Integer
            For UnitFamily_i = 0 To NUM_UNITS
                With UnitFamily(UnitFamily_i)
                    ' Units are 1-based within each family, so index 0 of UnitType is never
                    ' touched here.
                    For UnitTypes_j = 1 To .NumUnits
                        .UnitType(UnitTypes_j).AlternateUnit = .UnitType(UnitTypes_j).Name
                    Next
                End With
            Next
            '---------------------------------------------------------------------------------------
        End If

    End Sub
    ''' <summary>
    ''' Add x's to duplicate units after you switch to Custom Units. This makes obvious those that are duplicated in the default and therefore should be fixed to unique units
    ''' </summary>
    ''' <remarks>added 9/7/10</remarks>
    Friend Sub DEV_SetupxUnitx() 'DEV must be recompiled with x's added
        ' Maps each distinct default name to its marked form. Dictionary keys use the default
        ' comparer, so unlike the Select Case matches below they are case-sensitive despite Option
        ' Compare Text.
        Dim MDefaultUnitDict As New Dictionary(Of String, String)
        Dim Default_Units As New List(Of String)
        Dim Unit As Integer
        Dim UnitFamily_k As Integer
        Dim UnitTypes_k As Integer
        Dim U As String

        MDefaultUnitDict.Clear()
        For UnitFamily_k = 0 To NUM_UNITS
            With UnitFamily(UnitFamily_k)
                For UnitTypes_k = 1 To .NumUnits
                    ' Only the first occurrence of a name is recorded, so a name shared by several
                    ' families gets a single entry.
                    If MDefaultUnitDict.ContainsKey(.UnitType(UnitTypes_k).Name) = False Then
                        MDefaultUnitDict.Add(.UnitType(UnitTypes_k).Name, .UnitType(UnitTypes_k).Name)
                        ' The list keeps first-seen order and gives a separate sequence to walk
                        ' while the dictionary values are rewritten in the next loop.
                        Default_Units.Add(.UnitType(UnitTypes_k).Name)
                    End If
                Next
            End With
        Next

        Unit = 1
        For Each U In Default_Units
            ' For example, a name "ft" becomes "xftx". Every distinct name is wrapped, and units
            ' that share a name all receive the same wrapped text.
            MDefaultUnitDict(U) = "x" & U & "x"
            Unit = Unit + 1
        Next

        ' This pass walks every element of UnitFamily with For Each rather than 0 To NUM_UNITS.
        ' Each unit whose Name was collected gets the wrapped string as its AlternateUnit.
        For Each Family As UnitFamily_Cls In UnitFamily
            With Family
                For UnitTypes_k = 1 To .NumUnits
                    If MDefaultUnitDict.ContainsKey(.UnitType(UnitTypes_k).Name) = True Then .UnitType(UnitTypes_k).AlternateUnit = MDefaultUnitDict(.UnitType(UnitTypes_k).Name)
                Next
            End With
        Next

    End Sub
    ''' <summary>
    ''' Returns the multiplier from a per-time unit to per-second. For example, 6 per minute times
    ''' 1/60 gives 0.1 per second.
    ''' </summary>
    Friend Function Convert_To_inverseseconds(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "1/days" : S = 1 / 86400
            Case "1/hours" : S = 1 / 3600
            Case "1/minutes" : S = 1 / 60
            Case "1/seconds" : S = 1
            Case Else
                ShowUnitsConversionErrorMessage("inverse time", Units)
                S = 1
        End Select

        ' An unrecognised name has already produced a message and yields 1, so the caller's value
        ' passes through unchanged.
        Convert_To_inverseseconds = S

    End Function


    ''' <summary>
    ''' Multiplier into the "decimal" base. Each factor is approximately the reciprocal of the
    ''' matching one in Convert_From_DecimalSEC; for example, 0.18752995 for hp-hr/ton-mile times
    ''' 5.3324814 is about 1.0.
    ''' </summary>
    Friend Function Convert_To_DecimalSEC(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "decimal" : S = 1.0!
            Case "hp-hr/lbm-ft" : S = 1.98031624E+06
            Case "hp-hr/lbm-mile" : S = 375.0599
            Case "hp-hr/ton-ft" : S = 990.15812857526
            Case "hp-hr/ton-mile" : S = 0.18752995285906
            Case "kW-hr/kg-km" : S = 367.343538024752
            Case "kW-hr/kg-m" : S = 367343.538024752
            Case "kW-hr/mton-km" : S = 0.36734352
            Case "kW-hr/mton-m" : S = 367.343538024752
            Case Else
                ShowUnitsConversionErrorMessage("SEC", Units)
                S = 1
        End Select

        Convert_To_DecimalSEC = S
    End Function

    ''' <summary>
    ''' Multiplier out of the "decimal" base, the inverse direction of Convert_To_DecimalSEC.
    ''' </summary>
    Friend Function Convert_From_DecimalSEC(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "decimal" : S = 1
            Case "hp-hr/lbm-ft" : S = 5.04969808E-07
            Case "hp-hr/lbm-mile" : S = 2.6662408199895E-03
            Case "hp-hr/ton-ft" : S = 0.0010099397
            Case "hp-hr/ton-mile" : S = 5.3324814
            Case "kW-hr/kg-km" : S = 2.7222475E-03
            Case "kW-hr/kg-m" : S = 2.7222475E-06
            Case "kW-hr/mton-km" : S = 2.7222476
            Case "kW-hr/mton-m" : S = 2.7222475E-03
            Case Else
                ShowUnitsConversionErrorMessage("SEC", Units)
                S = 1
        End Select

        Convert_From_DecimalSEC = S
    End Function

    ''' <summary>
    ''' Makes two passes over the same Source = 1 test. The first counts the custom units so the
    ''' NumberCustomUnits header can be written before the entries, and the second writes them
    ''' numbered from 1.
    ''' </summary>
    Friend Sub WriteCustomUnits(ByRef StreamWriter As System.IO.StreamWriter)

        Dim Number As Integer
        Dim Line As String
        Dim Unit As Integer
        Dim UnitFamily As Integer


        ' In EXE_Mode, any failing statement is skipped and writing continues. In other modes,
        ' errors go back to the caller.
        If EXE_Mode Then
            On Error Resume Next
        Else
        End If
        '---------------------------------------------------------------------------------------
        Number = 0
        For UnitFamily = 0 To NUM_UNITS
            With Units_Mod.UnitFamily(UnitFamily)
                For Unit = 1 To .NumUnits
                    If .UnitType(Unit).Source = 1 Then Number = Number + 1
                Next
            End With
        Next

        StreamWriter.WriteLine("NumberCustomUnits=" & ToSTR(Number))
        Number = 0
        For UnitFamily = 0 To NUM_UNITS
            With Units_Mod.UnitFamily(UnitFamily)
                For Unit = 1 To .NumUnits
                    With .UnitType(Unit)
                        If .Source = 1 Then
                            Number = Number + 1
                            ' This builds lines such as "CustomUnit2 =
                            ' 5,name,description,system,multiply,add", where 5 is the family
                            ' index. The comma-separated field order here is the order a reader of
                            ' this file must expect.
                            Line = "CustomUnit" & ToSTR(Number) & " = "
                            Line = Line & ToSTR(UnitFamily)
                            Line = Line & "," & .Name
                            ' The description is the only free-text field, and it passes through
                            ' RemoveFluidComma before being joined into the comma-delimited line.
                            Line = Line & "," & RemoveFluidComma(.Description, "", True)
                            Line = Line & "," & ToSTR(.UnitSystem)
                            ' Both numeric factors go through ToSTR and then CDecimalWrite before
                            ' being written.
                            Line = Line & "," & CDecimalWrite(ToSTR(.ConvertMultiply))
                            Line = Line & "," & CDecimalWrite(ToSTR(.ConvertAdd))
                            StreamWriter.WriteLine(Line)
                        End If
                    End With
                Next
            End With
        Next
        '---------------------------------------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Writes two lines per family. The first is "FamilyName=" followed by units whose Status is
    ''' not 0, with Status 2 marked by a leading "*". The second is "Custom FamilyName=" followed by
    ''' the AlternateUnit of those same units.
    ''' </summary>
    Friend Sub WriteUnitConfig(ByRef StreamWriter As System.IO.StreamWriter)

        Dim UnitFamily_i As Integer
        Dim UnitTypes_j As Integer
        Dim AnyWritten As Boolean

        For UnitFamily_i = 0 To NUM_UNITS
            With UnitFamily(UnitFamily_i)
                StreamWriter.Write(.FamilyName & "=")
                ' The AnyWritten flag puts commas only between items, so the result is "a,*b,c"
                ' with no leading or trailing comma. A family with no active units writes just
                ' "FamilyName=".
                AnyWritten = False

                For UnitTypes_j = 1 To .NumUnits
                    With .UnitType(UnitTypes_j)
                        If .Status <> 0 Then
                            If AnyWritten Then StreamWriter.Write(",")
                            AnyWritten = True
                            If .Status = 2 Then StreamWriter.Write("*")
                            StreamWriter.Write(.Name)
                        End If
                    End With
                Next
                StreamWriter.WriteLine()
                StreamWriter.Write("Custom " & .FamilyName & "=")
                AnyWritten = False
                ' This loop uses the same Status filter and order as the first line, so the nth
                ' custom name lines up with the nth default name.
                For UnitTypes_j = 1 To .NumUnits
                    With .UnitType(UnitTypes_j)
                        If .Status <> 0 Then
                            If AnyWritten Then StreamWriter.Write(",")
                            AnyWritten = True
                            StreamWriter.Write(.AlternateUnit)
                        End If
                    End With
                Next
                StreamWriter.WriteLine()
            End With
        Next
    End Sub
#End Region

#Region "Conversions and String Units"

    ''' <summary>
    ''' Returns the multiplier from the given time unit to hours. For example, 90 minutes times 1/60
    ''' gives 1.5 hours, and "years" uses a 365-day year, giving 8760.
    ''' </summary>
    Friend Function Convert_To_hrs(ByVal Units As String) As Single

        Dim S As Single

        Units = Units.Trim

        Select Case Units
            Case "days" : S = 24
            Case "hours" : S = 1
            Case "minutes" : S = 1 / 60
            Case "seconds" : S = 1 / 3600
            Case "milliseconds" : S = 1 / 3600000
            Case "years" : S = 365 * 24
            Case Else
                ShowUnitsConversionErrorMessage("time", Units)
                S = 1
        End Select

        Convert_To_hrs = S

    End Function


    ''' <summary>
    ''' Returns the multiplier to seconds. For "years", 365*24*3600 is 31,536,000, computed in
    ''' Integer arithmetic, which stays well within range.
    ''' </summary>
    Friend Function Convert_To_seconds(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "days" : S = 86400
            Case "hours" : S = 3600
            Case "minutes" : S = 60
            Case "seconds" : S = 1
            Case "milliseconds" : S = 1 / 1000
            Case "years" : S = 365 * 24 * 3600
            Case Else
                ShowUnitsConversionErrorMessage("time", Units)
                S = 1
        End Select

        Convert_To_seconds = S

    End Function


    ''' <summary>
    ''' This is the inverse of Convert_To_hrs. For example, 1.5 hours times 60 gives 90 minutes, and
    ''' 1 hour gives 3,600,000 milliseconds.
    ''' </summary>
    Friend Function Convert_From_hrs(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "days" : S = 1 / 24
            Case "hours" : S = 1
            Case "minutes" : S = 60
            Case "seconds" : S = 3600
            Case "years" : S = 1 / (365 * 24)
            Case "milliseconds" : S = 3600000
            Case Else
                ShowUnitsConversionErrorMessage("time", Units)
                S = 1
        End Select

        Convert_From_hrs = S

    End Function


    ''' <summary>
    ''' This is the inverse of Convert_To_seconds. For example, 7200 seconds times 1/3600 gives 2
    ''' hours.
    ''' </summary>
    Friend Function Convert_From_seconds(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "days" : S = 1 / 86400
            Case "hours" : S = 1 / 3600
            Case "minutes" : S = 1.0! / 60
            Case "seconds" : S = 1
            Case "milliseconds" : S = 1000
            Case "years" : S = 1 / (365 * 24 * 3600)
            Case Else
                ShowUnitsConversionErrorMessage("time", Units) : S = 1
        End Select

        Convert_From_seconds = S

    End Function

    ''' <summary>
    ''' Builds a "|"-separated list of the family's units with Status exactly 1, such as "ft|in|m".
    ''' It uses either the default Name or the AlternateUnit. Unlike WriteUnitConfig, units with
    ''' Status 2 are left out.
    ''' </summary>
    Friend Function GetGridComboUnitString(ByRef UnitType As Integer, Optional ByVal UseCustomUnits As Boolean = False) As String
        '--- Assumes Unit Family is 0-44
        Dim Units_j As Integer

        Dim U As String = "|"
        Dim S As String = ""
        Dim F As Boolean = True

        ' A UnitType of -1 yields "None". Any other negative value exits without assigning a
        ' result, so the function returns Nothing.
        If UnitType = -1 Then
            GetGridComboUnitString = "None"
            Exit Function
        ElseIf UnitType < 0 Then
            Exit Function
        End If

        With UnitFamily(UnitType)
            For Units_j = 1 To .NumUnits
                If .UnitType(Units_j).Status = 1 Then
                    ' F is True until the first unit is appended, which keeps the separator from
                    ' appearing before the first name.
                    If F = False Then S = S & U
                    S = S & If(UseCustomUnits, .UnitType(Units_j).AlternateUnit, .UnitType(Units_j).Name)
                    F = False
                End If
            Next
        End With
        Return S

    End Function

    ''' <summary>
    ''' Names that IsGagePress already accepts are returned unchanged. Other pressure names are
    ''' mapped to their gage counterpart, and both "atm" and the psi variants give "psig".
    ''' </summary>
    Friend Function GetGagePressureUnits(ByVal Units As String) As String

        If IsGagePress(Units) Then
            GetGagePressureUnits = Units
            Exit Function
        End If

        Select Case Units
            Case "atm" : GetGagePressureUnits = "psig"
            Case "bar" : GetGagePressureUnits = "barG"
            Case "dyn/cm2" : GetGagePressureUnits = "dyn/cm2 (g)"
            Case "ft. H2O std." : GetGagePressureUnits = "ft. H2O std. (g)"
            Case "in. H2O std." : GetGagePressureUnits = "in. H2O std. (g)"
            Case "in. Hg" : GetGagePressureUnits = "in. Hg (g)"
            Case "kg/cm2" : GetGagePressureUnits = "kg/cm2 (g)"
            Case "kPa" : GetGagePressureUnits = "kPa (g)"
            Case "mbar" : GetGagePressureUnits = "mbarG"
            Case "mm Hg" : GetGagePressureUnits = "mm Hg (g)"
            Case "mm H2O std." : GetGagePressureUnits = "mm H2O std. (g)"
            Case "MPa" : GetGagePressureUnits = "MPa (g)"
            Case "Pascals" : GetGagePressureUnits = "Pascals (g)"
            Case "psid", "psi", "psia" : GetGagePressureUnits = "psig"
            Case "psf", "psfa", "psfd" : GetGagePressureUnits = "psfg"
            ' For a name with no case, only WriteLog is called, and the result is left unassigned.
            Case Else
                WriteLog()
        End Select

    End Function

    ''' <summary>
    ''' Returns the multiplier to lbm/ft. For example, 2 lbm/in times about 12 gives 24 lbm/ft.
    ''' </summary>
    Friend Function Convert_To_lbm_p_ft(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "kg/cm" : S = 67.19691
            Case "kg/m" : S = 0.67196906
            Case "lbm/ft" : S = 1
            Case "lbm/in" : S = 12.0000011832775
            Case Else
                ShowUnitsConversionErrorMessage("weight per unit length", Units)
                S = 1
        End Select

        Convert_To_lbm_p_ft = S
    End Function

    ''' <summary>
    ''' Each factor is written as 1 divided by the matching constant in Convert_To_lbm_p_ft, so the
    ''' two functions stay reciprocal by construction.
    ''' </summary>
    Friend Function Convert_From_lbm_p_ft(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "kg/cm" : S = 1 / 67.19691
            Case "kg/m" : S = 1 / 0.67196906
            Case "lbm/ft" : S = 1
            Case "lbm/in" : S = 1 / 12.0000011832775
            Case Else
                ShowUnitsConversionErrorMessage("weight per unit length", Units) : S = 1
        End Select

        Convert_From_lbm_p_ft = S
    End Function

    ''' <summary>
    ''' Returns the multiplier from kW-hr to the named energy unit. For example, 2 kW-hr times 3600
    ''' gives 7200 kJ.
    ''' </summary>
    Friend Function Convert_From_kW_hr(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "Btu" : S = 3414.426!
            Case "cal" : S = 861358.7!
            Case "hp-hr" : S = 1.34170559!
            Case "kcal" : S = 861.3587!
            Case "kJ" : S = 3600!
            Case "kW-hr" : S = 1
            Case "MJ" : S = 3.6!
            Case "MW-hr" : S = 0.001!
            Case "W-hr" : S = 1000!
            Case Else
                ShowUnitsConversionErrorMessage("energy", Units) : S = 1
        End Select

        Convert_From_kW_hr = S
    End Function

    ''' <summary>
    ''' This is the inverse of Convert_From_kW_hr. For example, 7200 kJ times 1/3600 gives 2 kW-hr,
    ''' and "MW-hr" gives 1000 where the From function gives 0.001.
    ''' </summary>
    Friend Function Convert_To_kW_hr(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "Btu" : S = 0.000292875
            Case "cal" : S = 0.0000011609565
            Case "hp-hr" : S = 0.74532
            Case "kcal" : S = 0.0011609565
            Case "kJ" : S = 1 / 3600
            Case "kW-hr" : S = 1
            Case "MJ" : S = 1 / 3.6
            Case "MW-hr" : S = 1000.0
            Case "W-hr" : S = 0.001
            Case Else
                ShowUnitsConversionErrorMessage("energy", Units) : S = 1.0
        End Select

        Convert_To_kW_hr = S
    End Function

    ''' <summary>
    ''' Returns the multiplier to lbm, accepting both "gram" and "g". For example, 3 kg times 2.2046
    ''' gives about 6.61 lbm, and "ton" counts as 2000 lbm.
    ''' </summary>
    Friend Function Convert_To_lbm(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "gram", "g" : S = 0.00220462316062911
            Case "kg" : S = 2.20462316062911
            Case "lbm" : S = 1
            Case "m-ton" : S = 2204.62316062911
            Case "ton" : S = 2000
            Case Else
                ShowUnitsConversionErrorMessage("mass", Units)
                S = 1
        End Select

        Convert_To_lbm = S
    End Function

    ''' <summary>
    ''' Returns the multiplier to lbf-ft. For example, 24 lbf-in times 0.08333333 gives about 2
    ''' lbf-ft.
    ''' </summary>
    Friend Function Convert_To_lbf_ft(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "kg-m" : S = 7.2330155
            Case "N-m" : S = 0.7373104
            Case "lbf-ft" : S = 1
            Case "lbf-in" : S = 0.08333333
            Case Else
                ShowUnitsConversionErrorMessage("torque", Units)
                S = 1
        End Select

        Convert_To_lbf_ft = S
    End Function


    ''' <summary>
    ''' This is the inverse of Convert_To_lbm. For example, 1 lbm gives 453.5923 g, and "ton" gives
    ''' 0.0005, which matches 2000 lbm per ton.
    ''' </summary>
    Friend Function Convert_From_lbm(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "gram", "g" : S = 453.5923
            Case "kg" : S = 0.4535923
            Case "lbm" : S = 1
            Case "m-ton" : S = 0.00045359228
            Case "ton" : S = 0.0005
            Case Else
                ShowUnitsConversionErrorMessage("mass", Units)
                S = 1
        End Select

        Convert_From_lbm = S
    End Function

    ''' <summary>
    ''' Returns the multiplier from lbm-ft2 to the named inertia unit. For example, 1 lbm-ft2 gives
    ''' about 144 lbm-in2.
    ''' </summary>
    Friend Function Convert_From_lbm_ft2(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "kg-m2" : S = 0.0421401
            Case "lbm-ft2" : S = 1
            Case "lbm-in2" : S = 144.000023
            Case Else
                ShowUnitsConversionErrorMessage("inertia", Units)
                S = 1
        End Select

        Convert_From_lbm_ft2 = S
    End Function

    ''' <summary>
    ''' Percent is scaled by 0.01, so 25 Percent gives 0.25. Because comparison ignores case,
    ''' "percent" and "decimal" in lowercase also match.
    ''' </summary>
    Friend Function Convert_To_Decimal(ByVal Units As String) As Single

        Dim S As Single

        Units = Units.Trim

        Select Case Units
            Case "Percent" : S = 0.01
            Case "Decimal" : S = 1
            Case Else
                ShowUnitsConversionErrorMessage("decimal/percent", Units)
                S = 1
        End Select

        Convert_To_Decimal = S
    End Function

    ''' <summary>
    ''' Returns the multiplier to degrees. For example, 1 radian times 57.29578 gives about 57.3
    ''' degrees.
    ''' </summary>
    Friend Function Convert_To_DegreesAngle(ByVal Units As String) As Single

        Dim S As Single

        Units = Units.Trim

        Select Case Units
            Case "degrees" : S = 1
            Case "radians" : S = 57.29578
            Case Else
                ShowUnitsConversionErrorMessage("degrees (angle)", Units)
                S = 1
        End Select

        Convert_To_DegreesAngle = S
    End Function

    ''' <summary>
    ''' This is the inverse of Convert_To_Decimal. For example, 0.25 times 100 gives 25 Percent.
    ''' </summary>
    Friend Function Convert_From_decimal(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "Percent" : S = 100
            Case "Decimal" : S = 1
            Case Else
                ShowUnitsConversionErrorMessage("decimal/percent", Units)
                S = 1
        End Select
        Convert_From_decimal = S

    End Function


    ''' <summary>
    ''' This is the inverse of Convert_To_DegreesAngle. For example, 180 degrees times 0.0174532924
    ''' gives about 3.1416 radians.
    ''' </summary>
    Friend Function Convert_From_DegreesAngle(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "degrees" : S = 1
            Case "radians" : S = 0.0174532924
            Case Else
                ShowUnitsConversionErrorMessage("degrees (angle)", Units)
                S = 1
        End Select

        Convert_From_DegreesAngle = S
    End Function

    ''' <summary>
    ''' Gradients are unit-free ratios, so "m/m" and "ft/ft" are both 1. For example, 2 ft/100 ft
    ''' gives 0.02.
    ''' </summary>
    Friend Function Convert_To_FtPerFt(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "m/m" : S = 1
            Case "m/100 m" : S = 1 / 100
            Case "ft/ft" : S = 1
            Case "ft/100 ft" : S = 0.01
            Case "m/km" : S = 1 / 1000
            Case Else
                ShowUnitsConversionErrorMessage("head gradient", Units)
                S = 1
        End Select

        Convert_To_FtPerFt = S

    End Function

    ''' <summary>
    ''' This is the inverse of Convert_To_FtPerFt. For example, 0.02 times 1000 gives 20 m/km.
    ''' </summary>
    Friend Function Convert_From_FtPerFt(ByVal Units As String) As Single

        Dim S As Single
        Units = Units.Trim

        Select Case Units
            Case "m/m" : S = 1
            Case "m/100 m" : S = 100
            Case "ft/ft" : S = 1
            Case "ft/100 ft" : S = 100
            Case "m/km" : S = 1000
            Case Else
                ShowUnitsConversionErrorMessage("head gradient", Units)
                S = 1
        End Select

        Convert_From_FtPerFt = S
    End Function
    ''' <summary>
    ''' A name counts as gage only if IsUnitsInFamily accepts it for family 6 and IsPressAbsolute
    ''' rejects it. A name outside that family keeps the initial False.
    ''' </summary>
    Friend Function IsGagePress(ByVal PressureUnits As String) As Boolean

        IsGagePress = False
        If IsUnitsInFamily(6, PressureUnits) Then
            If IsPressAbsolute(PressureUnits) Then
                IsGagePress = False
            Else
                IsGagePress = True
            End If
        End If

    End Function
#End Region

End Module
