' Provides lookup, classification and list-loading helpers over the shared UnitFamily array, where
' each family index holds UnitType entries numbered from 1 to NumUnits, each with an internal
' Name, a display AlternateUnit, a Status and a UnitSystem. The Load_* subs each pass one fixed
' family index to LoadUnitsInCombo, which fills the control with currently available units. It
' then selects the preferred unit, falling back to the family default for the current unit system
' and then to the first entry. ReadCustomUnits appends project-specific units read from the model
' file, and the display/internal name converters map between AlternateUnit and Name. Option
' Compare Text makes every string comparison here, including Select Case, case-insensitive, and
' when EXE_Mode is set several routines suppress runtime errors with On Error Resume Next.
Option Compare Text

Partial Module Units_Mod
    'Stores System Units Data (Units and their conversion data)

    Public Function GetUnitFamilyStatus(ByRef FamilyType As Integer) As Integer
        ' There is no range check here, so the caller must pass an index that exists in UnitFamily
        ' or an index exception is raised.
        Return UnitFamily(FamilyType).FamilyStatus
    End Function

    Friend Function GetUnitFamilyName(ByRef FamilyType As Integer) As String
        ' Indexes 0 to 44 are the family range that LoadUnitsInCombo also accepts; anything
        ' outside that range yields an empty string instead of throwing.
        If FamilyType >= 0 And FamilyType <= 44 Then
            Return UnitFamily(FamilyType).FamilyName
        Else
            Return ""
        End If
    End Function

    Friend Function GetUnitFamilyFromName(ByRef FamilyName As String) As Integer
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer
        ' This is a linear scan that returns the first family whose name matches, ignoring case
        ' because of Option Compare Text; falling out of the loop means no match.
        For I = 0 To NUM_UNITS
            If FamilyName = UnitFamily(I).FamilyName Then
                Return I
            End If
        Next
        'Control ran to end of loop, unit not found
        Return -1
    End Function

    ''' <summary>
    ''' The result is an Integer flag rather than a Boolean. Family 21 is the same family that
    ''' Load_Enthalpy_Units fills, and the match is on the internal unit Name.
    ''' </summary>
    Public Function IsEnthalpyUnits(ByVal UnitText As String) As Integer
        'Returns True if unit is in enthalpy unit family
        If IsUnitsInFamily(21, UnitText) Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Friend Function IsPressAbsolute(ByVal PressureUnits As String) As Boolean
        'Returns True if defined pressure units type is absolute
        Select Case PressureUnits
            ' Because comparisons ignore case, "PSIA" also matches. Any unit not listed, a gauge
            ' unit such as "psig" for example, falls to Case Else and returns False, while "None"
            ' is treated as absolute.
            Case "atm", "bar", "dyn/cm2", "ft. H2O std.", "in. H2O std.", "in. Hg", "mbar"
                Return True
            Case "kg/cm2", "kPa", "mm Hg", "mm H2O std.", "MPa", "Pascals", "m H2O std.", "cm H2O std."
                Return True
            Case "psia", "psfa", "psid", "psfd", "psi"
                Return True
            Case "None"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function IsStdNormFlow(ByVal MassFlowUnits As String) As Boolean
        'Returns True if defined mass flow units are standard/normal volumetric flowing units
        Select Case MassFlowUnits
            ' Both the normal (N-prefixed) and standard (s-prefixed) volumetric units count here,
            ' so the set is a superset of the one IsStdMassFlowType accepts.
            Case "MMNcfh", "MMNcfd", "MMNm3/h", "MMNm3/d"
                Return True
            Case "Ncfs", "Ncfm", "Ncfh", "Ncfd", "Nm3/s", "Nm3/m", "Nm3/h", "Nm3/d"
                Return True
            Case "MMscfh", "MMscfd", "MMsm3/h", "MMsm3/d", "scfs", "scfh", "scfm", "scfd"
                Return True
            Case "sm3/s", "sm3/m", "sm3/h", "sm3/d"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function IsStdMassFlowType(ByVal MassFlowUnits As String) As Boolean
        'Returns True if defined mass flow units are standard volumetric flow units
        Select Case MassFlowUnits
            ' Only the standard units are accepted. "Nm3/h", for example, returns True from
            ' IsStdNormFlow but False here.
            Case "MMscfh", "MMscfd", "MMsm3/h", "MMsm3/d", "scfs", "scfh", "scfm", "scfd"
                Return True
            Case "sm3/s", "sm3/m", "sm3/h", "sm3/d"
                Return True
            Case Else
                Return False
        End Select
    End Function

    Friend Function IsUnitEng(ByRef FamilyType As Integer, ByRef UnitString As String) As Boolean
        Dim I As Integer
        IsUnitEng = False
        With UnitFamily(FamilyType)
            ' UnitType is 1-based. The match is on the internal Name, and a name match whose
            ' system is SI-only does not stop the scan, so a later entry with the same name marked
            ' Eng or Both can still return True.
            For I = 1 To .NumUnits
                If .UnitType(I).Name = UnitString Then
                    If .UnitType(I).UnitSystem = unitsystemEnum.unitsystemEng Or .UnitType(I).UnitSystem = unitsystemEnum.unitsystemBoth Then
                        IsUnitEng = True
                        Exit Function
                    End If
                End If
            Next
        End With
    End Function

    Public Function IsUnitSI(ByRef FamilyType As Integer, ByRef UnitString As String) As Boolean
        Dim I As Integer
        IsUnitSI = False
        With UnitFamily(FamilyType)
            ' This mirrors IsUnitEng but accepts SI or Both. An unknown name, or a family with
            ' NumUnits of 0, leaves the result False.
            For I = 1 To .NumUnits
                If .UnitType(I).Name = UnitString Then
                    If .UnitType(I).UnitSystem = unitsystemEnum.unitsystemSI Or .UnitType(I).UnitSystem = unitsystemEnum.unitsystemBoth Then
                        IsUnitSI = True
                        Exit Function
                    End If
                End If
            Next
        End With
    End Function

    Friend Function IsUnitsInFamily(ByRef FamilyType As Integer, ByRef CheckUnitName As String) As Boolean
        'Returns True if unit type name in family matches unit name passed
        If EXE_Mode Then On Error Resume Next
        Dim J As Integer
        IsUnitsInFamily = False
        With UnitFamily(FamilyType)
            ' The match is on the internal Name only. Display names are checked by
            ' IsCustomUnitsInFamily.
            For J = 1 To .NumUnits
                If .UnitType(J).Name = CheckUnitName Then
                    IsUnitsInFamily = True
                    Exit For
                End If
            Next
        End With
    End Function

    Friend Function IsCustomUnitsInFamily(ByRef FamilyType As Integer, ByRef CheckUnitName As String) As Boolean
        'Returns True if custom unit type name in family matches unit name passed
        If EXE_Mode Then On Error Resume Next
        Dim J As Integer
        IsCustomUnitsInFamily = False
        With UnitFamily(FamilyType)
            For J = 1 To .NumUnits
                ' The match is against AlternateUnit, the display name that custom units carry,
                ' rather than the internal Name.
                If .UnitType(J).AlternateUnit = CheckUnitName Then
                    IsCustomUnitsInFamily = True
                    Exit For
                End If
            Next
        End With
    End Function

    Friend Function IsUnitsInDfaultUnitSystem(ByRef FamilyType As Integer, ByRef CheckUnitName As String) As Boolean
        'Returns true if unit is in unit family (basic units, not custom names) and unit system
        If IsEnglishDefaultUnits() = True Then
            Return IsUnitEng(FamilyType, CheckUnitName)
        Else
            Return IsUnitSI(FamilyType, CheckUnitName)
        End If
    End Function

    Friend Function IsUnitsCurrentlyAvaiable(ByRef FamilyType As Integer, ByRef CheckUnitName As String) As Boolean
        ' GetCustomIndex resolves the passed name to a UnitType slot, and only positive results
        ' are treated as found because UnitType slots start at 1.
        Dim UnitIndex As Integer = UnitFamily(FamilyType).GetCustomIndex(CheckUnitName)
        If UnitIndex > 0 Then
            ' A unit that exists but is not marked currently available returns False, the same
            ' filter the list loaders apply.
            If UnitFamily(FamilyType).UnitType(UnitIndex).Status = UnitCurrentStatusEnum.UnitCurrentlyAvailable Then
                Return True
            End If
        End If
        Return False
    End Function

    Friend Sub Load_Area_Units(ByRef Combo As UnitComboBox)
        ' Each Load_* wrapper hard-codes one family index, so changing a family's position in
        ' UnitFamily means updating the matching wrapper as well.
        LoadUnitsInCombo(Combo, 1)
    End Sub

    Friend Sub Load_Conductivity_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 15)
    End Sub

    Public Sub Load_ConvectionCoefficent_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 17)
    End Sub

    Friend Sub Load_Density_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 8)
    End Sub

    Friend Sub Load_Diameter_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 10)
    End Sub

    Friend Sub Load_Power_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 9)
    End Sub

    Friend Sub Load_HeatRate_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 25)
    End Sub

    Friend Sub Load_Enthalpy_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 21)
    End Sub

    Friend Sub Load_HeatFlux_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 14)
    End Sub

    Friend Sub Load_Length_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 0)
    End Sub

    Friend Sub Load_Inertia_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 32)
    End Sub

    Friend Sub Load_MassFlowRate_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 5)
    End Sub

    Friend Sub Load_Monetary_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 20)
    End Sub

    Friend Sub Load_Percent_Units(ByRef Combo As UnitComboBox, Optional ByRef PercentOnly As Boolean = False)
        'Load percent units into combo, included string unit percents and also % as shown with combo
        If PercentOnly Then
            ' The local variable only copies the reference, so setting it to Nothing at the end
            ' does not clear the caller's combo.
            Dim LocalCombo As UnitComboBox = Combo
            ' BindStart and BindEnd bracket the additions, the same pattern LoadUnitsInCombo uses.
            LocalCombo.BindStart()

            For ItemIndex As Integer = 1 To UnitFamily(22).NumUnits
                ' Only family-22 entries whose internal name is "Percent" are added. Each is shown
                ' by its AlternateUnit and keeps "Percent" as its internal name.
                If UnitFamily(22).UnitType(ItemIndex).Name = "Percent" Then
                    LocalCombo.RENVEVIAListAdd(UnitFamily(22).UnitType(ItemIndex).AlternateUnit, "Percent", GetUnitIndex(22, "Percent"))
                End If
            Next

            LocalCombo.BindEnd()
            ' The first added entry is selected directly, with no lookup of preferred or default
            ' units as the full loader does.
            LocalCombo.SelectedIndex = 0
            LocalCombo = Nothing
        Else
            LoadUnitsInCombo(Combo, 22)
        End If
    End Sub

    Friend Function GetCustomDisplayUnit(ByVal UNIT_FAMILY As Integer, ByVal InternalUnitName As String) As String
        'All computation is done in internal units. This returns the custom display name given the internal name
        If UNIT_FAMILY < 0 Then
            Return InternalUnitName
        End If
        If UNIT_FAMILY <= UnitFamily.Length Then
            ' The scan maps the first internal Name match to its display AlternateUnit; if no
            ' entry matches, the input is returned as it was.
            For UnitIndex As Integer = 1 To UnitFamily(UNIT_FAMILY).NumUnits
                If UnitFamily(UNIT_FAMILY).UnitType(UnitIndex).Name = InternalUnitName Then
                    Return UnitFamily(UNIT_FAMILY).UnitType(UnitIndex).AlternateUnit
                End If
            Next
            Return InternalUnitName
        Else
            Return InternalUnitName
        End If
    End Function

    Friend Function GetCustomDisplayUnit(ByVal InternalUnitName As String) As String
        ' The family is resolved from the internal name first, and the two-argument overload then
        ' handles any index that is negative or past the array.
        Return GetCustomDisplayUnit(GetUnitFamilyIndexFromUnitName(InternalUnitName), InternalUnitName)
    End Function

    Friend Function GetRENVEVIAInternalUnit(ByVal UNIT_FAMILY As Integer, ByVal DisplayUnitName As String) As String
        'Converts the custom unit name to the internal unit name
        If UNIT_FAMILY <= UnitFamily.Length Then
            If UNIT_FAMILY > -1 Then
                For UnitIndex As Integer = 1 To UnitFamily(UNIT_FAMILY).NumUnits
                    ' Either the display name or the internal name is accepted, and the first slot
                    ' matching either one supplies the internal Name.
                    If UnitFamily(UNIT_FAMILY).UnitType(UnitIndex).AlternateUnit = DisplayUnitName Or UnitFamily(UNIT_FAMILY).UnitType(UnitIndex).Name = DisplayUnitName Then
                        Return UnitFamily(UNIT_FAMILY).UnitType(UnitIndex).Name
                    End If
                Next
            Else
                ' A negative family, an index past the array, or no matching unit all give "None",
                ' which IsPressAbsolute also treats as absolute.
                Return "None"
            End If
            Return "None"
        Else
            Return "None"
        End If
    End Function

    Friend Sub Load_Pressure_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 6)
    End Sub

    Friend Sub Load_PressureDifferential_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 11)
    End Sub

    Public Sub Load_PressureGradient_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 13)
    End Sub

    Friend Sub Load_Resistance_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 18)
    End Sub

    Friend Sub Load_SpecificHeat_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 16)
    End Sub

    Friend Sub Load_Temperature_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 7)
    End Sub

    Public Sub Load_TemperatureDiff_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 26)
    End Sub
    Public Sub Load_ThermalResistance_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 23)
    End Sub
    Public Sub Load_Velocity_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 3)
    End Sub

    Friend Sub Load_Torque_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 33)
    End Sub

    Friend Sub Load_PowerPerLength_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 43)
    End Sub

    Friend Sub Load_Sound_PowerLevel_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 44)
    End Sub

    Friend Sub Load_Viscosity_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 19)
    End Sub

    Friend Sub Load_Volume_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 2)
    End Sub

    Friend Sub Load_VolumetricFlowRate_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 4)
    End Sub

    Friend Sub Load_PressureAbsolute_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 12)
    End Sub

    Friend Sub Load_Time_Inverse_Units(ByVal Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 39)
    End Sub

    Friend Sub Load_SEC_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 38)
    End Sub
    Friend Sub Load_Time_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 24)
    End Sub

    Friend Sub Load_Time_Long_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 35)
    End Sub

    Friend Sub Load_WeightPerLength_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 27)
    End Sub

    Friend Sub Load_Energy_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 29)
    End Sub

    Friend Sub Load_Mass_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 28)
    End Sub

    Friend Sub Load_HeadGradient_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 30)
    End Sub

    Friend Sub Load_Force_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 36)
    End Sub

    Friend Sub Load_Acceleration_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 41)
    End Sub

    Friend Sub Load_Linear_Spring_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 42)
    End Sub

    Friend Sub Load_Cv_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 31)
    End Sub

    Friend Sub Load_Kv_Units(ByRef Combo As UnitComboBox)
        LoadUnitsInCombo(Combo, 40)
    End Sub

    Friend Sub LoadUnitsInList(ByRef LocalList As RENVEVIAListBox, ByRef UnitType As Integer, Optional ByVal LoadCustomUnits As Boolean = True)
        'Returns all units in specific family except custom or not in use units
        'So, user cannot select custom units when selecting, or priniting
        'modify to give option to load custom

        If EXE_Mode Then On Error Resume Next
        Dim FoundIndex As Integer
        Dim I As Integer
        Dim NumItems As Integer

        ' Families above 44 leave the list empty, so the selection check that follows cannot pick
        ' anything.
        If UnitType > 44 Then
            LocalList.Items.Clear()
            If LocalList.SelectedIndex = -1 And LocalList.Items.Count > 0 Then
                LocalList.SelectedIndex = 0
            End If
            Exit Sub
        End If
        NumItems = UnitFamily(UnitType).NumUnits
        LocalList.BindStart()
        With UnitFamily(UnitType)
            For I = 1 To NumItems
                ' Only units with status UnitCurrentlyAvailable are listed. Each item carries its
                ' 1-based slot I, so item values match UnitType indexes even when units are
                ' skipped.
                If .UnitType(I).Status = UnitCurrentStatusEnum.UnitCurrentlyAvailable Then
                    ' LoadCustomUnits chooses whether the text shown is the display AlternateUnit
                    ' or the internal Name.
                    LocalList.RENVEVIAListAdd(If(LoadCustomUnits = True, .UnitType(I).AlternateUnit, .UnitType(I).Name), I)
                End If
            Next
        End With
        LocalList.BindEnd()
        FoundIndex = -1

        ' Selection follows a fixed order: the preferred unit stored for this family in the
        ' parameter data, then the family default for the current UnitSystem, then the first item.
        FoundIndex = Find_ListBox_ListIndex(LocalList, ComponentData.ParameterData.PreferredUnits(UnitType), False, False)
        If FoundIndex >= 0 Then
            LocalList.SelectedIndex = FoundIndex
        Else
            FoundIndex = Find_ListBox_ListIndex(LocalList, UnitFamily(UnitType).DefaultUnits(ComponentData.ParameterData.UnitSystem), False, False)
            If FoundIndex >= 0 Then
                LocalList.SelectedIndex = FoundIndex
            Else
                If LocalList.Items.Count > 0 Then
                    LocalList.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    Friend Sub LoadUnitsInCombo(ByRef LocalCombo As UnitComboBox, ByRef UnitType As Integer)
        'Returns all units in specific family except custom or not in use units
        If EXE_Mode Then On Error Resume Next
        Dim FoundIndex As Integer
        Dim I As Integer
        Dim NumItems As Integer
        If UnitType <= 44 And UnitType >= 0 Then
            ' The family is attached to the combo before filling so the control can refer to its
            ' unit data.
            LocalCombo.UnitFamily = UnitFamily(UnitType)
            NumItems = UnitFamily(UnitType).NumUnits
            LocalCombo.BindStart()
            With UnitFamily(UnitType)
                For I = 1 To NumItems
                    If .UnitType(I).Status = UnitCurrentStatusEnum.UnitCurrentlyAvailable Then
                        ' Each entry stores the display text, the internal Name and the slot
                        ' index, so callers can read back either name.
                        LocalCombo.RENVEVIAListAdd(.UnitType(I).AlternateUnit, .UnitType(I).Name, I)
                    End If
                Next
            End With
            LocalCombo.BindEnd()
            FoundIndex = -1

            ' The same fallback order as LoadUnitsInList applies (preferred unit, then unit-system
            ' default, then first entry), but the selection is made through SelectedItem on the
            ' RENVEVIAList entry.
            FoundIndex = LocalCombo.RENVEVIAListGetIndex(ComponentData.ParameterData.PreferredUnits(UnitType))
            If FoundIndex >= 0 Then
                LocalCombo.SelectedItem = LocalCombo.RENVEVIAList(FoundIndex)
            Else
                FoundIndex = LocalCombo.RENVEVIAListGetIndex(UnitFamily(UnitType).DefaultUnits(ComponentData.ParameterData.UnitSystem))
                If FoundIndex >= 0 Then
                    LocalCombo.SelectedItem = LocalCombo.RENVEVIAList(FoundIndex)
                Else
                    If LocalCombo.RENVEVIAList.Count > 0 Then
                        LocalCombo.SelectedItem = LocalCombo.RENVEVIAList(0)
                    End If
                End If
            End If
        Else
            ' For an out-of-range family no items are added between BindStart and BindEnd, and the
            ' first entry is selected only if the combo still holds items with nothing selected.
            LocalCombo.BindStart()
            LocalCombo.BindEnd()
            If LocalCombo.SelectedIndex = -1 And LocalCombo.Items.Count > 0 Then
                LocalCombo.SelectedItem = LocalCombo.RENVEVIAList(0)
            End If
        End If
    End Sub
    Friend Function LoadUnitsInDictionary(ByRef UnitType As Integer) As Dictionary(Of Integer, String)
        'Returns all units in specific family except custom or not in use units
        'Received dictionary of value pairs with a unit index and and a #unit name~unit alternate name#, unit index is because the main unit
        'families have share units with different families. The value are separated by a ~ because a # # is used to wrap around text, but a , breaks it up
        'when it should not.
        'Dictionary used because a filter should be done to check for units that have been entered
        Dim ReturnDictionary As New Dictionary(Of Integer, String)
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer
        Dim NumItems As Integer

        ' Families above 44 return an empty dictionary rather than raising an error.
        If UnitType > 44 Then
            Return ReturnDictionary
        End If

        NumItems = UnitFamily(UnitType).NumUnits
        With UnitFamily(UnitType)
            For I = 1 To NumItems
                If .UnitType(I).Status = UnitCurrentStatusEnum.UnitCurrentlyAvailable Then
                    ' Keys are the distinct slot indexes, so Add cannot hit a duplicate key. A
                    ' value has the form display~internal, for example "A~B" for AlternateUnit A
                    ' and Name B.
                    ReturnDictionary.Add(I, .UnitType(I).AlternateUnit & "~" & .UnitType(I).Name)
                End If
            Next
        End With

        Return ReturnDictionary
    End Function

    Public Sub LoadUnUsedUnitsInControl(ByRef List As RENVEVIAListBox, ByRef UnitType As Integer)
        'Returns all units not used in model
        If EXE_Mode Then On Error Resume Next
        Dim I As Integer
        With List
            .BindStart()
            With UnitFamily(UnitType)
                For I = 1 To .NumUnits
                    ' This is the reverse of the other loaders: only units with status
                    ' UnitNotLoaded are listed, shown by internal Name, with the slot index as the
                    ' value.
                    If .UnitType(I).Status = UnitCurrentStatusEnum.UnitNotLoaded Then
                        List.RENVEVIAListAdd(.UnitType(I).Name, I)
                    End If
                Next
            End With
            .BindEnd()
        End With
    End Sub

    Friend Sub ReadCustomUnits(ByRef ErrLocation As String)
        'Reads custom units stored with project

        If EXE_Mode Then On Error Resume Next
        Dim NumUnits As Integer
        Dim LineKeyWord As String
        Dim IsUsed As Integer
        Dim UnitFamilyString As String
        Dim UnitString As String
        Dim UnitCode As Integer
        Dim NewFamilyIndex As Integer
        Dim ConvertMultiply As Single
        Dim ConvertAdd As Single
        Dim DecodedUnitIndex As Integer
        Dim CharNumber As Integer
        Dim LineText As String
        Dim ReadError As Integer
        Dim Separator As sepTypeEnum = sepTypeEnum.SepTypeComma
        Dim Index As Integer
        Dim IsError As Boolean

        LineKeyWord = "NumberCustomUnits"
        ' UnitCode greater than 0 indicates that the keyword line was found. A missing line is
        ' treated as zero custom units.
        ModelFileRead_Mod.GetInputLine(LineKeyWord, UnitCode, LineText, ErrLocation)
        If UnitCode > 0 Then
            NumUnits = CommonNumbers.CInteger(LineText, IsError)
        Else
            NumUnits = 0
        End If
        If NumUnits = 0 Then
            ' With no custom units the error location is cleared and nothing else is read.
            ErrLocation = ""
            Exit Sub
        End If
        For Index = 1 To NumUnits
            ' The lines are keyed CustomUnit1 to CustomUnitN in sequence, so the count read above
            ' must match the numbered lines in the file.
            LineKeyWord = "CustomUnit" & ToSTR(Index)
            ModelFileRead_Mod.GetInputLine(LineKeyWord, UnitCode, LineText, ErrLocation)
            If UnitCode > 0 Then
                'Get Unit Family
                CharNumber = 1
                ' Fields are comma separated and read left to right, with CharNumber advancing
                ' after each read. The order is family index, internal name, display text, IsUsed,
                ' multiplier, then offset.
                GetIntegerData(LineText, CharNumber, Separator, NewFamilyIndex, ReadError)
                'Get Unit String Used in XML file
                GetStringData(LineText, CharNumber, Separator, UnitFamilyString, ReadError, True)
                'Get Unit Display Text (string comma fluid)
                GetStringData(LineText, CharNumber, Separator, LineKeyWord, ReadError, True)
                ' LineKeyWord is reused to hold the raw display text. It is safe to overwrite
                ' because the keyword is rebuilt at the top of each iteration.
                UnitString = AddFluidComma(LineKeyWord, True)
                'Get IsUsed boolean
                GetIntegerData(LineText, CharNumber, Separator, IsUsed, ReadError)
                'Get Convert Multiply Value
                GetSingleData(LineText, CharNumber, Separator, ConvertMultiply, ReadError)
                'Try to get convert add value
                GetSingleData(LineText, CharNumber, Separator, ConvertAdd, ReadError)
                ' A unit is added only when ReadError is 0 after the last field has been parsed;
                ' otherwise the line is skipped and the loop continues.
                If ReadError = 0 Then
                    'Add Unit
                    UnitFamily(NewFamilyIndex).AddUnitType(UnitFamilyString, IsUsed, 1, UnitString, 1, unitcommonlevelEnum.unitcommonlevelCommon, False)
                    ' AddUnitType puts the unit in a new slot, and NewUnitTypeIndex gives that
                    ' slot so the conversion factors read from the file can be stored on it.
                    DecodedUnitIndex = UnitFamily(NewFamilyIndex).NewUnitTypeIndex
                    With UnitFamily(NewFamilyIndex).UnitType(DecodedUnitIndex)
                        .ConvertAdd = ConvertAdd
                        .ConvertMultiply = ConvertMultiply
                        ' Custom units are stored without an offset flag, even though an additive
                        ' value is kept in ConvertAdd.
                        .UsesOffset = False
                    End With
                End If
            End If
        Next
    End Sub

    Friend Function Convert_From_USDollars(ByVal Units As String) As Single
        Dim Value As Single
        ' The input is trimmed before comparison, so surrounding spaces do not defeat the match,
        ' and case is ignored as well.
        Units = Units.Trim()
        Select Case Units
            Case "U.S. Dollars"
                Value = 1.0
            Case Else
                ' Family 20 is the monetary family also loaded by Load_Monetary_Units. Any
                ' currency other than U.S. Dollars must exist there as a custom unit.
                Dim UnitIndex As Integer = UnitFamily(20).GetCustomIndex(Units) 'check for custom unit
                If UnitIndex > 0 Then
                    With UnitFamily(20).UnitType(UnitIndex)
                        ' The factor is the reciprocal of the stored multiplier. A ConvertMultiply
                        ' of 4, for example, gives 0.25 per U.S. dollar.
                        Value = 1.0F / .ConvertMultiply
                    End With
                Else 'monetary unit not found
                    ShowUnitsConversionErrorMessage("monetary", Units) 'shows error message for loading model properties
                    ' After the error message is shown, 1.0 is returned so that the caller keeps
                    ' running with an unscaled value.
                    Value = 1.0
                End If
        End Select
        Return Value
    End Function

End Module
