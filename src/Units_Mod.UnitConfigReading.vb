' Reads saved per-family unit settings, removes custom units, enables groups of units and gives
' the dollar factor for monetary units. ReadUnitConfig reads two lines per family: the first
' enables or disables each listed unit and records which unit each listed word matched. The second
' line uses that record to put alternate-unit text on the matched units. The Select helpers only
' enable units and never disable any. Option Compare Text makes every string comparison here,
' including the Select Case labels, ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Arrow
Imports DevExpress.Utils.Menu.Helpers
Imports Microsoft.VisualBasic.FileIO

Partial Module Units_Mod


    ''' <summary>
    ''' Family 20 is always used. "U.S. Dollars" gives 1; any other name is looked up among that
    ''' family's custom units. An unknown name shows a message and also returns 1, so callers still
    ''' get a usable factor.
    ''' </summary>
    Friend Function Convert_To_USDollars(ByVal Units As String) As Single
        Dim WhichFamily As Integer
        Dim WhichUnit As Integer

        'Find which family is being used
        WhichFamily = 20
        Units = Trim(Units)
        Select Case Units
            Case "U.S. Dollars"
                Convert_To_USDollars = 1
            Case Else
                WhichUnit = UnitFamily(WhichFamily).GetCustomIndex(Units)
                If WhichUnit > 0 Then
                    Convert_To_USDollars = UnitFamily(WhichFamily).UnitType(WhichUnit).ConvertMultiply
                Else
                    ShowUnitsConversionErrorMessage("monetary", Units)
                    Convert_To_USDollars = 1
                End If
        End Select
    End Function

    ''' <summary>
    ''' CustomUnitsOnly skips every enable and disable call, but the word-to-unit record is still
    ''' built, so alternate units are still read.
    ''' </summary>
    Public Sub ReadUnitConfig(ByRef ErrLocation As String, Optional ByVal CustomUnitsOnly As Boolean = False)

        Dim VersionNumb As Integer
        Dim InputLine As String
        Dim NumWords As Integer
        Dim n As Integer
        ' Holds one entry per word on the first line, in order: the matched unit index, or 0 when
        ' no unit matched.
        Dim VariableList As List(Of Integer)
        Dim IsModified As Integer
        Dim pos As Integer
        Dim Temp() As String
        Dim NumUnitsFound As Integer
        Dim GoodField As Integer

        For n = 0 To NUM_UNITS
            VariableList = New List(Of Integer)
            With UnitFamily(n)
                Call GetInputLine(.FamilyName, VersionNumb, InputLine, ErrLocation)

                If VersionNumb > 0 Then

                    ReDim Temp(46)
                    NumWords = -1
                    ErrLocation = .FamilyName
                    Call GetStringArray(InputLine, 1, NumWords, Temp, pos, ErrLocation)
                    If pos = 0 Then             'If no errors
                        NumUnitsFound = 0
                        For GoodField = 1 To NumWords
                            ' A leading "*" marks the unit as disabled. It is turned into a space
                            ' and trimmed off so the bare name can be matched.
                            If Temp(GoodField).Substring(0, 1) = "*" Then
                                IsModified = 2
                                Mid(Temp(GoodField), 1, 1) = " "
                                Temp(GoodField) = Temp(GoodField).Trim
                            Else
                                IsModified = 1
                            End If

                            ' Each word is first checked against the unit just after the last
                            ' match, clamped to the family's last unit. For saved words "a b *c"
                            ' and units a, b, c, the checks go to units 1, 2 and 3, and unit 3 is
                            ' disabled.
                            NumUnitsFound = NumUnitsFound + 1
                            If NumUnitsFound > .NumUnits Then NumUnitsFound = .NumUnits

                            If Temp(GoodField) = .UnitType(NumUnitsFound).Name Then
                                If CustomUnitsOnly = False Then       'The unit is already at defaults, and is exactly as the config file says it should be, except possibly "disabled"
                                    If IsModified = 2 Then
                                        Call DisableUnits(n, NumUnitsFound)
                                    Else
                                        Call EnableUnits(n, NumUnitsFound, False)
                                    End If
                                End If
                                VariableList.Add(NumUnitsFound)
                            Else
                                ' If the unit at that position does not match, the name is looked
                                ' up anywhere in the family. The found index becomes the new
                                ' position, so the next word is checked against the unit after it.
                                NumUnitsFound = GetUnitIndex(n, Temp(GoodField))
                                If NumUnitsFound > 0 Then       'Units are different because the Config file unit was modified (or the order was changed since the user last quit the program)
                                    If CustomUnitsOnly = False Then
                                        If IsModified = 2 Then
                                            Call DisableUnits(n, NumUnitsFound)
                                        Else
                                            Call EnableUnits(n, NumUnitsFound, False)
                                        End If
                                    End If
                                    VariableList.Add(NumUnitsFound)
                                Else  'Units are different because the Config file unit was changed significantly (or added), so it should be treated as a custom unit
                                    ' Resetting to 0 records "no match" and restarts the next
                                    ' positional check at unit 1.
                                    NumUnitsFound = 0
                                    VariableList.Add(NumUnitsFound)
                                End If
                            End If


                        Next GoodField     'Unit loop Temp(), VariableList for one UnitFamily
                    End If
                End If


                ' The custom line is read even if the first line was absent, but it is mapped
                ' through VariableList built from the first line.
                Call GetInputLine("Custom " & .FamilyName, VersionNumb, InputLine, ErrLocation)

                If VersionNumb > 0 Then

                    ReDim Temp(46)
                    NumWords = -1
                    ErrLocation = .FamilyName
                    Call GetStringArray(InputLine, 1, NumWords, Temp, pos, ErrLocation)
                    If pos = 0 Then             'If no errors
                        For GoodField = 1 To NumWords
                            ' VariableList is zero-based while words start at 1, hence GoodField -
                            ' 1. Under Option Strict Off a nonzero index counts as True, so words
                            ' whose matching first-line entry is 0 are skipped.
                            If VariableList.Item(GoodField - 1) Then            'Since the Custom Units file contains the source of Custom Units in alternate units, it can use the same UnitList that the regular Units file used.
                                .UnitType(VariableList.Item(GoodField - 1)).AlternateUnit = Temp(GoodField)
                            End If
                        Next GoodField     'Unit loop Temp(), VariableList for one UnitFamily

                    End If
                End If
            End With
        Next n      'UnitFamily loop

    End Sub
    Friend Sub RemoveAllCustomUnits()
        Dim n As Integer

        ' In EXE mode, an error in one family is ignored and the loop goes on to the rest.
        ' Otherwise the error reaches the caller.
        If EXE_Mode Then On Error Resume Next

        For n = 0 To NUM_UNITS
            UnitFamily(n).RemoveCustomUnits()
        Next n

    End Sub
    Public Sub SelectAllUnits(ByRef FamilyType As Integer)
        Dim n As Integer
        Dim UnitsInFamily As Integer


        UnitsInFamily = UnitFamily(FamilyType).NumUnits

        ' Unit indexes are 1-based, up to NumUnits.
        For n = 1 To UnitsInFamily
            EnableUnits(FamilyType, n, False)
        Next n

    End Sub
    Friend Sub SelectEnglishUnits(ByRef FamilyType As Integer)
        Dim n As Integer
        With UnitFamily(FamilyType)
            For n = 1 To .NumUnits
                ' NonMetric units are enabled both here and in SelectSIUnits. Units of other
                ' systems keep their current state.
                If .UnitType(n).UnitSystem = UnitSystemConstants.USCUSTOMARY Or .UnitType(n).UnitSystem = UnitSystemConstants.NonMetric Then
                    EnableUnits(FamilyType, n, False)
                End If
            Next n
        End With
    End Sub
    Friend Sub SelectSIUnits(ByRef FamilyType As Integer)
        Dim n As Integer
        With UnitFamily(FamilyType)
            For n = 1 To .NumUnits
                ' Units whose system is neither SI nor NonMetric are left as they are, not
                ' disabled.
                If .UnitType(n).UnitSystem = UnitSystemConstants.SI Or .UnitType(n).UnitSystem = UnitSystemConstants.NonMetric Then
                    EnableUnits(FamilyType, n, False)
                End If
            Next n
        End With

    End Sub


End Module
