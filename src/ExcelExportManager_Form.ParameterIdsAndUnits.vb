' Maps parameter display names, parameter IDs and unit keys and strings back and forth for the
' export form's combo boxes, where a combo list is a pipe-separated string. The IDs -1, -999 and
' -1000 pair with NONE_STRING, NA_STRING and ALL_STRING in both directions. When IsGSCSearch is
' true, parameters are matched on GSCObjectID as well, and units come from each entry's
' GSCUnitsString. Otherwise units come from the parameter's unit family. The unit methods share
' CurrentParameterUnitsSortedList, which BuildParameterUnitsSortedList clears and refills, so a
' key is only meaningful for the object type and parameter the list was last built for.
Partial Class ExcelExportManager_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For a GSC search, returns the output control name of the first entry whose GSCObjectID
    ''' matches; with no match it returns FirstParameter, which is still Nothing. Otherwise it
    ''' returns the first entry's name.
    ''' </summary>
    Private Function GetFirstParameter(ByVal ObjectType As objtypesEnum,
                                       ByVal GSCObjectID As Integer) As String

        Dim FirstParameter As String

        If IsGSCSearch(ObjectType) Then

            Select Case GSCObjectID

                ' Each of the three sentinel IDs gives N/A here, not its own matching string.
                Case -1000, -999, -1
                    Return ExcelExportManager.NA_STRING
                Case Else
                    'Set the first available parameter as selected
                    For Each exp In GetWhichParameterListToUse(ObjectType)
                        If exp.GSCObjectID = GSCObjectID Then
                            Return exp.OutputControlName
                        End If
                    Next
            End Select

        Else
            ' Requires the parameter list to be non-empty.
            FirstParameter = GetWhichParameterListToUse(ObjectType)(0).OutputControlName.ToString
        End If

        Return FirstParameter

    End Function

    ''' <summary>
    ''' The reverse of GetOutputControlNameFromParameterID: sentinel strings become sentinel IDs,
    ''' and any other name gives the ID of the first entry with that name. An unknown name falls off
    ''' the end and returns 0.
    ''' </summary>
    Private Function GetParameterIDFromOutputControlName(ByVal ObjectType As Integer,
                                        ByVal Parameter As String) As Integer

        If Parameter = ExcelExportManager.NONE_STRING Then Return -1
        If Parameter = ExcelExportManager.NA_STRING Then Return -999
        If Parameter = ExcelExportManager.ALL_STRING Then Return -1000

        For Each exp In GetWhichParameterListToUse(ObjectType)
            If exp.OutputControlName = Parameter Then
                Return exp.ParameterID
            End If
        Next

    End Function

    ''' <summary>
    ''' Works like GetFirstParameter but returns the ID: any sentinel GSCObjectID gives -999, and no
    ''' GSC match returns 0.
    ''' </summary>
    Private Function GetFirstParamaterID(ByVal ObjectType As objtypesEnum,
                                         ByVal GSCObjectID As Integer) As Integer

        If IsGSCSearch(ObjectType) Then

            Select Case GSCObjectID

                Case -1000, -999, -1
                    Return -999
                Case Else
                    'Set the first available parameter as selected
                    For Each exp In GetWhichParameterListToUse(ObjectType)
                        If exp.GSCObjectID = GSCObjectID Then
                            Return exp.ParameterID
                        End If
                    Next
            End Select

        Else
            Return GetWhichParameterListToUse(ObjectType)(0).ParameterID
        End If

    End Function

    ''' <summary>
    ''' Produces names such as "A|B|C" in list order; for a GSC search, only entries with the given
    ''' GSCObjectID are included.
    ''' </summary>
    Private Function BuildComboListParameters(ByVal ObjectType As objtypesEnum,
                                              Optional ByVal GSCObjectID As Integer = 0) As String

        Dim ParamString As New Text.StringBuilder
        Dim First As Boolean = True
        Dim lst As SortedList(Of Integer, String)

        For Each exp In GetWhichParameterListToUse(ObjectType)

            Dim AlreadyAdded As Boolean = False
            Dim Add As Boolean = True

            If IsGSCSearch(ObjectType) Then
                If exp.GSCObjectID = GSCObjectID Then

                    If lst Is Nothing Then
                        lst = New SortedList(Of Integer, String)
                    End If

                    ' Both checks run over the whole list on their own, so an entry is skipped
                    ' when its ID is already a key and its name is any stored value, not
                    ' necessarily the value under that ID.
                    If lst.ContainsKey(exp.ParameterID) And lst.ContainsValue(exp.OutputControlName) Then
                        AlreadyAdded = True
                    Else
                        lst.Add(exp.ParameterID, exp.OutputControlName)
                    End If
                Else
                    Add = False
                End If
            End If

            If Add And (AlreadyAdded = False) Then

                ' A separator goes before every name except the first, so the string has no
                ' leading or trailing pipe.
                If Not (First) Then
                    ParamString.Append("|")
                Else
                    First = False
                End If

                ParamString.Append(exp.OutputControlName)

            End If
        Next

        Return ParamString.ToString

    End Function

    ''' <summary>
    ''' Matches on GSCObjectID as well only for GSC goal and variable types; this tests the type
    ''' alone, not the checked-out state that IsGSCSearch needs. An ID with no match returns
    ''' Nothing.
    ''' </summary>
    Private Function GetOutputControlNameFromParameterID(ByVal ObjectType As objtypesEnum,
                                            ByVal ParameterID As Integer,
                                            ByVal GSCObjectID As Integer) As String

        If ParameterID = -1 Then Return ExcelExportManager.NONE_STRING
        If ParameterID = -999 Then Return ExcelExportManager.NA_STRING
        If ParameterID = -1000 Then Return ExcelExportManager.ALL_STRING

        For Each Param In GetWhichParameterListToUse(ObjectType)

            Select Case ObjectType

                Case objtypesEnum.objtypeGSCGoal, objtypesEnum.objtypeGSCVariable

                    If (Param.GSCObjectID = GSCObjectID) AndAlso
                    (Param.ParameterID = ParameterID) Then
                        Return Param.OutputControlName
                    End If

                Case Else

                    If Param.ParameterID = ParameterID Then
                        Return Param.OutputControlName
                    End If
            End Select
        Next


    End Function

    ''' <summary>
    ''' True only when the GSC token is checked out and the type is a GSC goal or variable; every
    ''' GSC-versus-standard branch in this class depends on it.
    ''' </summary>
    Private Function IsGSCSearch(ByVal ObjectType As objtypesEnum)

        If (GSCTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut) AndAlso
            (ObjectType = objtypesEnum.objtypeGSCGoal Or ObjectType = objtypesEnum.objtypeGSCVariable) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Refills the shared unit list that the combo, preferred-unit and key/string methods read. Any
    ''' earlier contents are discarded.
    ''' </summary>
    Private Sub BuildParameterUnitsSortedList(ByVal ObjectType As objtypesEnum,
                                              ByVal ParameterID As Integer,
                                              Optional ByVal GSCObjectID As Integer = 0)

        CurrentParameterUnitsSortedList.Clear()

        If IsGSCSearch(ObjectType) Then

            For Each Param In GetWhichParameterListToUse(ObjectType)

                If Param.ParameterID = ParameterID And Param.GSCObjectID = GSCObjectID Then

                    ' Each distinct unit string is stored once. For example, units "m", "ft", "m"
                    ' give keys 1 and 2, and the third entry's GSCUnitKey is left as it was.
                    If (CurrentParameterUnitsSortedList.ContainsValue(Param.GSCUnitsString) = False) Then
                        ' Count + 1 gives keys 1, 2, 3… in order of first appearance. The key is
                        ' written back to the entry so that GetPreferredParameterUnits can read
                        ' it.
                        Param.GSCUnitKey = CurrentParameterUnitsSortedList.Count + 1
                        CurrentParameterUnitsSortedList.Add(Param.GSCUnitKey, Param.GSCUnitsString)
                    End If

                End If
            Next

        Else
            For Each Param In GetWhichParameterListToUse(ObjectType)

                If Param.ParameterID = ParameterID Then

                    ' A unit family of -1 means the parameter has no units, so the list holds a
                    ' single -1 entry.
                    If Param.UnitFamily = -1 Then
                        CurrentParameterUnitsSortedList.Add(-1, ExcelExportManager.NONE_STRING)

                    Else

                        For Each kvp In LoadUnitsInDictionary(Param.UnitFamily)
                            ' Only the text before the first "~" of each unit value is kept as the
                            ' display string.
                            CurrentParameterUnitsSortedList.Add(kvp.Key, kvp.Value.Split("~")(0))
                        Next

                    End If

                    ' Only the first entry with this ParameterID is used, so later duplicates add
                    ' no units.
                    Exit For

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the shared list, then joins its values in ascending key order with "|".
    ''' </summary>
    Private Function GetUnitStringsForComboBox(ByVal ObjectType As objtypesEnum,
                                               ByVal ParameterID As Integer,
                                               Optional ByVal GSCObjectID As Integer = 0) As String

        Dim UnitsString As New Text.StringBuilder
        Dim First As Boolean = True

        BuildParameterUnitsSortedList(ObjectType, ParameterID, GSCObjectID)

        For Each kvp In CurrentParameterUnitsSortedList

            ' A -1 (no units) entry is written with a trailing pipe, and nothing after it is
            ' added.
            If kvp.Key = -1 Then
                UnitsString.Append(kvp.Value)
                UnitsString.Append("|")

                Exit For
            End If

            If Not (First) Then
                UnitsString.Append("|")
            Else
                First = False
            End If

            UnitsString.Append(kvp.Value)
        Next

        Return UnitsString.ToString

    End Function

    ''' <summary>
    ''' Returns the display string of the parameter's default unit, using the sentinel strings for
    ''' sentinel IDs; a parameter with no match returns Nothing.
    ''' </summary>
    Private Function GetPreferredParameterUnits(ByVal ObjectType As Integer,
                                                ByVal ParameterID As Integer,
                                                Optional ByVal GSCObjectID As Integer = 0) As String

        If ParameterID = -1 Then Return ExcelExportManager.NONE_STRING
        If ParameterID = -999 Then Return ExcelExportManager.NA_STRING
        If ParameterID = -1000 Then Return ExcelExportManager.ALL_STRING

        If IsGSCSearch(ObjectType) Then

            BuildParameterUnitsSortedList(ObjectType, ParameterID, GSCObjectID)

            For Each exp In GetWhichParameterListToUse(ObjectType)
                If exp.GSCObjectID = GSCObjectID And exp.ParameterID = ParameterID Then
                    ' Depends on the rebuild just above having set GSCUnitKey on entries whose
                    ' unit string was new to the list.
                    Return CurrentParameterUnitsSortedList(exp.GSCUnitKey)
                End If
            Next
        Else

            For Each exp In GetWhichParameterListToUse(ObjectType)
                If exp.ParameterID = ParameterID Then

                    If exp.UnitFamily >= 0 Then
                        ' A negative unit family, such as -1, means no units, so NONE_STRING is
                        ' returned instead of indexing PreferredUnits.
                        Return ComponentData.ParameterData.PreferredUnits(exp.UnitFamily)
                    Else
                        Return ExcelExportManager.NONE_STRING
                    End If

                End If
            Next

        End If


    End Function

    ''' <summary>
    ''' Returns the key under which UnitString sits in the shared list, rebuilding the list first
    ''' when a type and parameter are given.
    ''' </summary>
    Private Function GetUnitsKeyFromString(ByVal UnitString As String,
                                           Optional ByVal ObjectType As Integer = -999,
                                           Optional ByVal ParameterID As Integer = -999,
                                           Optional ByVal GSCObjectID As Integer = 0) As Integer


        If UnitString = ExcelExportManager.NONE_STRING Then Return -1
        If UnitString = ExcelExportManager.NA_STRING Then Return -999
        If UnitString = ExcelExportManager.ALL_STRING Then Return -1000

        Select Case ObjectType

            ' Object types 51 to 54 always give key 1, before any list lookup.
            Case 51 To 54

                Return 1
        End Select

        If IsGSCSearch(ObjectType) Then

            ' If ObjectType or ParameterID is left at the -999 default, the list from the previous
            ' build is reused.
            If (ObjectType <> -999 And ParameterID <> -999) Then
                BuildParameterUnitsSortedList(ObjectType, ParameterID, GSCObjectID)
            End If

            ' UnitString must be in the list, because IndexOfValue returns -1 when it is absent.
            Return CurrentParameterUnitsSortedList.Keys(CurrentParameterUnitsSortedList.IndexOfValue(UnitString))

        Else

            If (ObjectType <> -999 And ParameterID <> -999) Then
                BuildParameterUnitsSortedList(ObjectType, ParameterID, 0)
            End If

            ' A string not in the list falls back to the custom display form of the parameter's
            ' preferred unit. That string must itself be in the list.
            If CurrentParameterUnitsSortedList.IndexOfValue(UnitString) = -1 Then

                For Each param In GetWhichParameterListToUse(ObjectType)

                    If param.ParameterID = ParameterID Then
                        Dim UnitString1 As String = GetCustomDisplayUnit(param.UnitFamily, ComponentData.ParameterData.PreferredUnits(param.UnitFamily))
                        Return CurrentParameterUnitsSortedList.Keys(CurrentParameterUnitsSortedList.IndexOfValue(UnitString1))
                    End If

                Next

            Else
                Return CurrentParameterUnitsSortedList.Keys(CurrentParameterUnitsSortedList.IndexOfValue(UnitString))
            End If

        End If

    End Function

    ''' <summary>
    ''' Gives the display string for a unit key, with sentinel keys mapped to their strings.
    ''' </summary>
    Private Function GetUnitStringFromKey(ByVal ObjectType As objtypesEnum,
                                          ByVal ParameterID As Integer,
                                          ByVal Key As Integer,
                                          Optional ByVal GSCObjectID As Integer = 0) As String

        If Key = -1 Then Return ExcelExportManager.NONE_STRING
        If Key = -999 Then Return ExcelExportManager.NA_STRING
        If Key = -1000 Then Return ExcelExportManager.ALL_STRING

        If (ObjectType <> -999 And ParameterID <> -999) Then
            BuildParameterUnitsSortedList(ObjectType, ParameterID, GSCObjectID)
        End If

        ' Any other key must be in the rebuilt or previous list, or the SortedList indexer throws.
        Return CurrentParameterUnitsSortedList(Key)

    End Function

End Class
