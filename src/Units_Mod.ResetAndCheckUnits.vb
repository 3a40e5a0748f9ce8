' Provides unit-handling helpers: temperature and inverse-time conversion constants, insertion of
' a valid unit into a unit combo box, resetting preferred units for every family, and scanning
' junction loss-model units. The checks chain from CheckLossUnits, which picks a label and, by
' loss type, calls CheckPressureUnits and CheckFlowUnits. Those map the pressure or flow type to a
' unit family and call CheckAndSetUnits. The shared LastUsed array holds the last unit seen per
' family, so repeats skip the lookup, and ErrLocation gains one line per junction whose unit had
' to be enabled. Option Compare Text makes the string matches and the `<` ordering below
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Units_Mod
#Region "Unit Conversion"

#Region "Generic unit conversion functions"

    ''' <summary>
    ''' An unrecognized unit assigns nothing, so factor and OffSet keep whatever values the caller
    ''' passed in.
    ''' </summary>
    Friend Sub GetTemperatureConversionConstants(ByRef Units As String, ByRef factor As Single, ByRef OffSet As Single)
        Select Case Units
            Case "deg. C"
                factor = 5 / 9
                OffSet = -273.15
            Case "deg. F"
                factor = 1
                OffSet = -459.67
            Case "deg. K"
                factor = 5 / 9
                OffSet = 0
            Case "deg. R"
                factor = 1
                OffSet = 0
        End Select
    End Sub

    ''' <summary>
    ''' The result multiplies a per-second rate into the named unit, e.g. 0.01 1/s times 3600 gives
    ''' 36 1/hours. An unknown unit is reported and returns 1, so the value passes through
    ''' unconverted.
    ''' </summary>
    Friend Function Convert_From_inverseseconds(ByVal Units As String) As Single
        Units = Units.Trim
        Select Case Units
            Case "1/days"
                Convert_From_inverseseconds = 86400
            Case "1/hours"
                Convert_From_inverseseconds = 3600
            Case "1/minutes"
                Convert_From_inverseseconds = 60
            Case "1/seconds"
                Convert_From_inverseseconds = 1
            Case Else
                ShowUnitsConversionErrorMessage("inverse time", Units)
                Convert_From_inverseseconds = 1
        End Select

    End Function

#End Region

#Region "Load Missing Units"

    ''' <summary>
    ''' Returns True when the unit is already listed or has just been inserted. Returns False,
    ''' leaving the list untouched, when the unit is unknown or outside the UnitType family.
    ''' </summary>
    Friend Function LoadMissingUnitIntoCombo(ByVal LocalCombo As UnitComboBox, ByVal UnitType As Integer, ByVal MissingUnit As String, Optional ByVal SelectMissingUnits As Boolean = True) As Boolean
        Dim ListIndex As Integer
        Dim ListSize As Integer
        Dim Present As Boolean
        Dim NewIndex As Integer

        Present = CommonControls.Change_ComboBox_ListIndex(LocalCombo, MissingUnit, False, False, False)
        If Present Then
            LoadMissingUnitIntoCombo = True
            Exit Function
        End If

        If Not CommonStrings.UnitsExist(MissingUnit) Then
            LoadMissingUnitIntoCombo = False
            Exit Function
        End If

        If Not IsUnitsInFamily(UnitType, MissingUnit) Then
            LoadMissingUnitIntoCombo = False
            Exit Function
        End If

        ' The loop takes the first entry whose Name sorts after the new unit, which keeps a list
        ' already sorted by Name in order. For example, with "atm", "bar", "psia" and a new "kPa",
        ' the index is 2, so "kPa" goes before "psia".
        NewIndex = -1
        ListSize = LocalCombo.RENVEVIAList.Count - 1
        For ListIndex = 0 To ListSize
            If MissingUnit < LocalCombo.RENVEVIAList(ListIndex).Name Then
                NewIndex = ListIndex
                Exit For
            End If
        Next

        ' No larger name was found, so the unit is appended after the last entry.
        If NewIndex < 0 Then
            NewIndex = LocalCombo.RENVEVIAList.Count
        End If

        With LocalCombo
            .RENVEVIAListInsert(NewIndex, GetCustomDisplayUnit(UnitType, MissingUnit), MissingUnit, GetUnitIndex(UnitType, MissingUnit))
        End With

        LoadMissingUnitIntoCombo = True

        ' Selection is optional; the return value is already True whatever this second lookup
        ' finds.
        If SelectMissingUnits Then
            Present = CommonControls.Change_ComboBox_ListIndex(LocalCombo, MissingUnit, False, False, False)
        End If
    End Function

#End Region

#Region "Reset Defaults"
    ''' <summary>
    ''' Runs over families 0 through NUM_UNITS inclusive. English and SI first deselect everything,
    ''' so only that system stays selected, while Both adds both systems without deselecting. Both
    ''' with MetricDefault stores system code 0 but takes its preferred units from the SI defaults
    ''' (code 2).
    ''' </summary>
    Friend Sub ResetUnitSystem(ByRef UnitSystem As unitsystemEnum, ByRef MetricDefault As Boolean)
        Dim FamilyIndex As Integer
        Dim Flow As Integer
        Dim Pressure As Integer

        For FamilyIndex = 0 To NUM_UNITS
            If UnitSystem = unitsystemEnum.unitsystemEnglish Then
                DeselectAllUnits(FamilyIndex)
                SelectEnglishUnits(FamilyIndex)
                ComponentData.ParameterData.UnitSystem = 1
                ComponentData.ParameterData.SIDefault = False
                ComponentData.ParameterData.PreferredUnits(FamilyIndex) = GetDefaultUnits(FamilyIndex, 1, False)
            ElseIf UnitSystem = unitsystemEnum.unitsystemSI Then
                DeselectAllUnits(FamilyIndex)
                SelectSIUnits(FamilyIndex)
                ComponentData.ParameterData.UnitSystem = 2
                ComponentData.ParameterData.SIDefault = True
                ComponentData.ParameterData.PreferredUnits(FamilyIndex) = GetDefaultUnits(FamilyIndex, 2, False)
            ElseIf UnitSystem = unitsystemEnum.unitsystemBoth And Not MetricDefault Then
                SelectEnglishUnits(FamilyIndex)
                SelectSIUnits(FamilyIndex)
                ComponentData.ParameterData.UnitSystem = 0
                ComponentData.ParameterData.SIDefault = False
                ComponentData.ParameterData.PreferredUnits(FamilyIndex) = GetDefaultUnits(FamilyIndex, 0, False)
            ElseIf UnitSystem = unitsystemEnum.unitsystemBoth And MetricDefault Then
                SelectEnglishUnits(FamilyIndex)
                SelectSIUnits(FamilyIndex)
                ComponentData.ParameterData.UnitSystem = 0
                ComponentData.ParameterData.SIDefault = True
                ComponentData.ParameterData.PreferredUnits(FamilyIndex) = GetDefaultUnits(FamilyIndex, 2, False)
            End If
        Next FamilyIndex
    End Sub

    ''' <summary>
    ''' Sets Flag to 0 for "None", for a repeat of LastUsed, or for an already visible unit (status
    ''' 1). Sets -1 for a unit not found in the family, and 1 when a status-2 unit had to be
    ''' enabled. Any other status leaves Flag as passed in. LastUsed changes only once the unit has
    ''' been found.
    ''' </summary>
    Private Sub CheckAndSetUnits(ByRef LocalUnits As String, ByRef FamilyType As Integer, ByRef LastUsed As String, ByRef Flag As Integer)
        Dim FamilyIndex As Integer
        Dim Visible As Integer

        If LocalUnits = "None" Then
            Flag = 0
            Exit Sub
        End If

        If LocalUnits = LastUsed Then
            Flag = 0
            Exit Sub
        End If

        FamilyIndex = GetUnitIndex(FamilyType, LocalUnits)

        ' An index of zero or below counts as not found and does not update LastUsed.
        If (FamilyIndex <= 0) Then
            Flag = -1
            Exit Sub
        End If
        Visible = GetUnitStatus(FamilyType, FamilyIndex)
        If Visible = 2 Then
            Flag = 1
            EnableUnits(FamilyType, FamilyIndex, False)
        ElseIf Visible = 1 Then
            Flag = 0
        End If
        LastUsed = LocalUnits
    End Sub
    ''' <summary>
    ''' FlowType 0 maps to family 4, 1 to family 5 and 2 to family 3. Any other type leaves the
    ''' local Flag at 0, so nothing is reported.
    ''' </summary>
    Private Sub CheckFlowUnits(ByRef JctIndex As Integer, ByRef FlowType As Integer, ByRef FlowUnits As String, ByRef LastUsed As String(), ByRef ErrString As String, ByRef ErrLocation As String)
        Dim Flag As Integer

        If FlowType = 0 Then
            CheckAndSetUnits(FlowUnits, 4, LastUsed(4), Flag)
        ElseIf FlowType = 1 Then
            CheckAndSetUnits(FlowUnits, 5, LastUsed(5), Flag)
        ElseIf FlowType = 2 Then
            CheckAndSetUnits(FlowUnits, 3, LastUsed(3), Flag)
        End If
        ' Only a newly enabled unit (Flag 1) is reported, not a missing one (-1).
        If Flag > 0 Then
            ' Str pads positive numbers with a leading space, so junction 12 yields a line such as
            ' "Jct # 12 Loss Model Flow Rate" followed by the unit.
            ErrLocation = ErrLocation & vbCrLf & "Jct #" & Str(GlobalDeclarations.JctObj(JctIndex).Number) & " " & ErrString & " " & FlowUnits
        End If

    End Sub

    ''' <summary>
    ''' PressureType 0 maps to family 0 and 1 maps to family 6. Other types report nothing.
    ''' </summary>
    Private Sub CheckPressureUnits(ByRef JctIndex As Integer, ByRef PressureType As Integer, ByRef PressureUnits As String, ByRef LastUsed As String(), ByRef ErrString As String, ByRef ErrLocation As String)
        Dim Flag As Integer

        If PressureType = 0 Then
            CheckAndSetUnits(PressureUnits, 0, LastUsed(0), Flag)
        ElseIf PressureType = 1 Then
            CheckAndSetUnits(PressureUnits, 6, LastUsed(6), Flag)
        End If
        If Flag > 0 Then
            ErrLocation = ErrLocation & vbCrLf & "Jct #" & Str(GlobalDeclarations.JctObj(JctIndex).Number) & " " & ErrString & " " & PressureUnits
        End If

    End Sub

    Private Sub CheckLossUnits(ByRef JctIndex As Integer, ByRef LossType As Integer, ByRef PressureType As Integer, ByRef PressureUnits As String, ByRef FlowType As Integer, ByRef FlowUnits As String, ByRef LastUsed As String(), ByRef ErrLocation As String)
        Dim ErrString As String

        ErrString = ""


        If LossType = 99 Then
            ErrString = "Compressor Curve Pressure"
        Else
            ErrString = "Loss Model Pressure"
        End If


        ' Pressure is checked for loss types 3 and above, except 14. Loss type 99 is therefore
        ' checked for both pressure and flow.
        If LossType >= 3 And LossType <> 14 Then
            CheckPressureUnits(JctIndex, PressureType, PressureUnits, LastUsed, ErrString, ErrLocation)
        End If

        If LossType = 99 Then
            ErrString = "Compressor Curve Flow Rate"
        Else
            If FlowType = 2 Then
                ErrString = "Loss Model Velocity"
            Else
                ErrString = "Loss Model Flow Rate"
            End If
        End If


        ' Flow has a lower threshold than pressure, so loss type 2 checks flow but not pressure.
        ' Type 14 checks neither.
        If LossType >= 2 And LossType <> 14 Then
            CheckFlowUnits(JctIndex, FlowType, FlowUnits, LastUsed, ErrString, ErrLocation)
        End If
    End Sub

    ''' <summary>
    ''' Each value is the same temperature in its scale: 70 F equals 21.11 C, 529.67 R and 294.26 K.
    ''' An unmatched unit returns NaN rather than a number.
    ''' </summary>
    Private Function GasTempDefault(ByVal Units As String) As Single
        Select Case Units
            Case "deg. F"
                Return 70
            Case "deg. C"
                Return 21.11
            Case "deg. R"
                Return 529.67
            Case "deg. K"
                Return 294.26
        End Select
        Return Single.NaN
    End Function

#End Region

#End Region

End Module
