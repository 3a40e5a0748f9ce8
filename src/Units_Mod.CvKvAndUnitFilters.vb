' Converts between Cv and Kv flow coefficients, shortens time-unit names, and decides from
' ParameterData whether metric units are the default. FilterUnits goes through every unit family
' and enables or disables each unit by the active unit system and a common or complete level. It
' then checks each family's preferred unit against the new statuses and resets it to the family
' default when it no longer qualifies. dbgWriteOutAllUnits dumps the same tables to a CSV file,
' and LoadUnitTypeIntoTreeview lists one family's active units under a tree node. Families are
' indexed from 0 and units within a family from 1.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units_Mod


    ' convert Cv to Kv (M3ph/bar^.5)
    Friend Function Cv_To_Kv(LocalCv As Single) As Single

        ' The two constant ratios turn a gpm flow into m3/h, and multiplying by the square root of
        ' BAR_TO_PSI rescales the pressure term, because Cv is taken per square root of psi and Kv
        ' per square root of bar.
        Cv_To_Kv = CSng(LocalCv * GPM_TO_FT3PS / M3PH_TO_FT3PS * Sqrt(BAR_TO_PSI))

    End Function

    ' convert Kv (M3ph/Bar^.5) to Cv (gpm^2/psi)
    Friend Function Kv_To_Cv(LocalKv As Single) As Single

        ' Divides by exactly the factor Cv_To_Kv multiplies by, so a round trip gives back the
        ' input apart from Single rounding.
        Kv_To_Cv = CSng(LocalKv / (GPM_TO_FT3PS / M3PH_TO_FT3PS * Sqrt(BAR_TO_PSI)))

    End Function


    ' displays either a long version or abbreviated version of time units, complete does not want abbreviated version
    Friend Function ShortTimeUnits(ByVal Units As String) As String
        ' DEVNOTE: there are no abbreviations to meters, feet, gallons, second, hour, minute

        Select Case Units
            ' Option Compare Text makes these matches case-insensitive, so "Hours" also gives
            ' "hrs"; any unit not listed, such as "feet", is returned unchanged.
            Case "hours" : Return "hrs"
            Case "milliseconds" : Return "ms"
            Case "minutes" : Return "min"
            Case "seconds" : Return "sec"
            Case "years" : Return "yrs"
            Case Else
                Return Units

        End Select

    End Function


    Friend Function IsMetricDefaultUnits() As Boolean

        ' The result stays False unless one of the two checks below returns True, so the English
        ' system falls through to False.
        IsMetricDefaultUnits = False

        If (ParameterData.UnitSystem = CInt(unitsystemEnum.unitsystemSI)) Then Return True

        ' Under the Both system, metric is the default only when SIDefault is set.
        If (ParameterData.UnitSystem = CInt(unitsystemEnum.unitsystemBoth) And ParameterData.SIDefault) Then Return True

        ' returns true if Metric is default option (is unitsystem metric or is both and SIDefault is active)

    End Function

    Friend Function IsEnglishDefaultUnits() As Boolean

        ' Every case that is not metric counts as English, including Both with SIDefault off.
        Return Not IsMetricDefaultUnits()

    End Function


    Friend Sub FilterUnits(ByVal FilterLevel As unitcommonlevelEnum)
        ' FilterLevel = 1 complete additionally
        '               else common

        For i As Integer = 0 To NumUnitFamilies - 1
            For j As Integer = 1 To UnitFamily(i).NumUnits
                With UnitFamily(i).UnitType(j)
                    ' A unit is changed only if it belongs to the active system, belongs to both
                    ' systems, or the active system is Both; units of the other system keep
                    ' whatever status they already had.
                    If .UnitSystem = ParameterData.UnitSystem Or .UnitSystem = unitsystemEnum.unitsystemBoth Or ParameterData.UnitSystem = unitsystemEnum.unitsystemBoth Then
                        Select Case FilterLevel
                            ' The complete level enables every eligible unit, while any other
                            ' level enables only common units and disables the rest.
                            Case unitcommonlevelEnum.unitcommonlevelComplete
                                EnableUnits(i, j, False)

                            Case Else
                                If .CommonLevel = unitcommonlevelEnum.unitcommonlevelCommon Then
                                    EnableUnits(i, j, False)
                                Else
                                    DisableUnits(i, j)
                                End If

                        End Select

                    End If
                End With

            Next j

            Dim sPreferredUnit As String = ParameterData.PreferredUnits(i)
            ' A returned index of 0 is accepted without reading any status, so such a preference
            ' is never reset.
            Dim iUnitIndex As Integer = GetUnitIndex(i, sPreferredUnit)
            Dim bUnitIsAcceptable As Boolean
            If iUnitIndex = 0 Then
                bUnitIsAcceptable = True
            Else
                ' Active and Visible statuses both keep the preference; any other status replaces
                ' it with the family default for the active unit system.
                Select Case UnitFamily(i).UnitType(iUnitIndex).Status
                    Case unitstatusEnum.unitstatusActive
                        ' enabled, so ok
                        bUnitIsAcceptable = True
                    Case unitstatusEnum.unitstatusVisible
                        ' special case, is active unit only, so allow
                        bUnitIsAcceptable = True
                    Case Else
                        bUnitIsAcceptable = False
                End Select
            End If
            If bUnitIsAcceptable Then
                ' active unit works, keep it current
            Else
                ' disabled/hidden, so reset to default
                ParameterData.PreferredUnits(i) = UnitFamily(i).DefaultUnits(ParameterData.UnitSystem)
            End If
        Next

    End Sub


    Friend Sub dbgWriteOutAllUnits(Optional ShowOnlyCommon As Boolean = False)
        ' writes out a file listing the units in each family.  Nice way to verify that
        '   the current set of units that we have are the ones that we need.

        Dim i As Integer
        Dim j As Integer
        Dim s As String
        ' FreeFile supplies an unused file number, which every PrintLine and the final FileClose
        ' use.
        Dim iFreeFile As Integer = FreeFile()
        Dim FileName As String
        Dim k As Integer
        If ShowOnlyCommon Then
            FileName = CommonFiles.BuildFilePath("Unit Def Common.csv", 1, 0)
        Else
            FileName = CommonFiles.BuildFilePath("Unit Def.csv", 1, 0)
        End If
        FileOpen(iFreeFile, FileName, OpenMode.Output, , , -1)
        For i = 0 To NumUnitFamilies - 1
            s = "Unit Family:,"
            ' Each family starts with a header row naming the family and its English and SI
            ' default units in brackets.
            s &= UnitFamily(i).FamilyName & " (" & UnitFamily(i).DefaultUnits(unitsystemEnum.unitsystemEnglish) & " - " & UnitFamily(i).DefaultUnits(unitsystemEnum.unitsystemSI) & ")"

            PrintLine(iFreeFile, s)

            For j = 1 To UnitFamily(i).NumUnits
                ' Each unit row has four columns: name, a "Common" flag or an empty field, the
                ' system (English, Metric or Both), and the description.
                If (Not ShowOnlyCommon) Or (ShowOnlyCommon And UnitFamily(i).UnitType(j).CommonLevel = unitcommonlevelEnum.unitcommonlevelCommon) Then
                    s = UnitFamily(i).UnitType(j).Name
                    If UnitFamily(i).UnitType(j).CommonLevel = unitcommonlevelEnum.unitcommonlevelCommon Then
                        s &= ",Common"
                    Else
                        s &= ","
                    End If

                    Select Case UnitFamily(i).UnitType(j).UnitSystem
                        Case unitsystemEnum.unitsystemEnglish
                            s &= ",English"
                        Case unitsystemEnum.unitsystemSI
                            s &= ",Metric"
                        Case unitsystemEnum.unitsystemBoth
                            s &= ",Both"
                    End Select

                    s &= "," & UnitFamily(i).UnitType(j).Description

                    PrintLine(iFreeFile, s)
                End If
            Next j
            ' This check reads the DefaultUnits entries at indexes 1 and 2 and writes a row for
            ' each default that is not a common unit. It runs even when the full list is being
            ' written.
            For k = 1 To 2
                Dim sPreferred As String = UnitFamily(i).DefaultUnits(k)
                Dim iIndex As Integer = GetUnitIndex(i, sPreferred)
                If UnitFamily(i).UnitType(iIndex).CommonLevel = unitcommonlevelEnum.unitcommonlevelCommon Then
                Else
                    s = "," & UnitFamily(i).UnitType(iIndex).Name & " is not common"
                    PrintLine(iFreeFile, s)
                End If
            Next

            PrintLine(iFreeFile, " =============== ")
        Next i

        FileClose({iFreeFile})
    End Sub

    Friend Sub LoadUnitTypeIntoTreeview(ByRef LocalTree As System.Windows.Forms.TreeView, ByRef ParentNode As TreeNode, ShowUnitFamily As Integer, ByVal ShowCustomName As Boolean)
        ' Any exception is caught and ignored, so nodes added before the failure stay in the tree.
        Try
            Dim NewNode, UnitNode As TreeNode
            Dim Local_UnitFamily As UnitFamily_Cls
            Dim unitname As String
            Dim i As Integer
            Local_UnitFamily = UnitFamily(ShowUnitFamily)
            ' Node keys carry the indices: "U3" for family 3, and "U3-2" for its unit 2.
            unitname = "U" & ShowUnitFamily.ToString
            NewNode = AddNodeToTreeView(LocalTree, "", unitname, Local_UnitFamily.FamilyName, -1, ParentNode)
            For i = 1 To Local_UnitFamily.NumUnits
                ' Only Active units are listed; Visible units are left out here, though
                ' FilterUnits accepts them as preferred units.
                If Local_UnitFamily.UnitType(i).Status = unitstatusEnum.unitstatusActive Then
                    unitname = "U" & ShowUnitFamily.ToString & "-" & i.ToString
                    ' With ShowCustomName set, the node shows the unit's AlternateUnit text
                    ' instead of its Name.
                    If ShowCustomName Then
                        UnitNode = AddNodeToTreeView(LocalTree, "", unitname, Local_UnitFamily.UnitType(i).AlternateUnit, -1, NewNode)
                    Else
                        UnitNode = AddNodeToTreeView(LocalTree, "", unitname, Local_UnitFamily.UnitType(i).Name, -1, NewNode)
                    End If
                End If
            Next i
        Catch ex As Exception

        End Try


    End Sub

End Module
