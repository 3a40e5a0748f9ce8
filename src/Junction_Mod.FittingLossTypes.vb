' Turns the numeric fitting loss-type codes of elbows, valves and tees into Darby 3-K constants
' and display names, and fills combo boxes with those names. The constant setters write through
' ByRef arguments and leave them untouched for codes they do not list, so a user-specified type
' keeps whatever the caller already holds. The name functions return an empty string for an
' unlisted code. The combo loaders call them for every code from 0 up to the User code and store
' each code as the item's value, so a chosen item maps straight back to these functions.
Partial Module Junction_Mod

    ''' <summary>
    ''' Darby 3-K constants of an elbow type (darby3KLossTypeElbowEnum): K = K1/Re + Ki*(1 + Kd/D^0.3),
    ''' D in inches. The user type, and any number outside the table, leaves the three values as
    ''' they are.
    ''' </summary>
    Friend Sub Darby3KLossTypeValues_Elbows(ByVal LossType As Integer, ByRef K1 As Single, ByRef Ki As Single, ByRef Kd As Single)
        ' With no Case Else, the User code and any unlisted number fall through. Worked example
        ' for the threaded standard 90 deg elbow in a 2 inch pipe at Re = 100000: 2^0.3 is about
        ' 1.231, so K = 800/100000 + 0.14*(1 + 4/1.231) = 0.008 + 0.14*4.249, about 0.603.
        Select Case LossType
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90ThreadedStandard : K1 = 800 : Ki = 0.14 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90ThreadedLongRadius : K1 = 800 : Ki = 0.071 : Kd = 4.2
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD1 : K1 = 800 : Ki = 0.091 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD2 : K1 = 800 : Ki = 0.056 : Kd = 3.9
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD4 : K1 = 800 : Ki = 0.066 : Kd = 3.9
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD6 : K1 = 800 : Ki = 0.075 : Kd = 4.2
            ' The single-weld miter has the largest K1 and Ki of the 90 deg elbows, so it gives
            ' the highest K of them at a given size and Reynolds number.
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered1Weld : K1 = 1000 : Ki = 0.27 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered2Welds : K1 = 800 : Ki = 0.068 : Kd = 4.1
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered3Welds : K1 = 800 : Ki = 0.035 : Kd = 4.2
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45ThreadedStandard : K1 = 500 : Ki = 0.071 : Kd = 4.2
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45LongRadius : K1 = 500 : Ki = 0.052 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45Mitered1Weld : K1 = 500 : Ki = 0.086 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45Mitered2Welds : K1 = 500 : Ki = 0.052 : Kd = 4.0
            ' The three 180 deg returns share K1 = 1000 and Kd = 4.0 and differ only in Ki.
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180Threaded : K1 = 1000 : Ki = 0.23 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180Flanged : K1 = 1000 : Ki = 0.12 : Kd = 4.0
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180All : K1 = 1000 : Ki = 0.1 : Kd = 4.0
        End Select
    End Sub

    ''' <summary>
    ''' Darby 3-K constants of a valve type (darby3KLossTypeValveEnum), as for the elbows.
    ''' </summary>
    Friend Sub Darby3KLossTypeValues_Valves(ByVal LossType As Integer, ByRef K1 As Single, ByRef Ki As Single, ByRef Kd As Single)
        ' Same fall-through as the elbows. For a gate valve in a 4 inch pipe at Re = 1000000:
        ' 4^0.3 is about 1.516, so K = 300/1000000 + 0.037*(1 + 3.9/1.516) = 0.0003 + 0.037*3.573,
        ' about 0.13.
        Select Case LossType
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveAngle45Degrees : K1 = 950 : Ki = 0.25 : Kd = 4.0
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveAngle90Degrees : K1 = 1000 : Ki = 0.69 : Kd = 4.0
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveGlobeStandard : K1 = 1500 : Ki = 1.7 : Kd = 3.6
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugBranch : K1 = 500 : Ki = 0.41 : Kd = 4.0
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugStraight : K1 = 300 : Ki = 0.084 : Kd = 3.9
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugThreeWay : K1 = 300 : Ki = 0.14 : Kd = 4.0
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveGate : K1 = 300 : Ki = 0.037 : Kd = 3.9
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveBall : K1 = 300 : Ki = 0.017 : Kd = 3.5
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveDiaphragm : K1 = 1000 : Ki = 0.69 : Kd = 4.9
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveSwingCheck : K1 = 1500 : Ki = 0.46 : Kd = 4.0
            ' The lift check has the largest K1 and Ki of the valves, so it gives the highest K of
            ' them at a given size and Reynolds number.
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveLiftCheck : K1 = 2000 : Ki = 2.85 : Kd = 3.8
        End Select
    End Sub

    ''' <summary>
    ''' Name of an elbow 3-K type. ShortText leaves out the leading "Elbow, " where the context
    ''' already says it (a fitting's geometry text).
    ''' </summary>
    Friend Function Darby3KLossTypeText_Elbows(ByVal LossType As Integer, Optional ByVal ShortText As Boolean = False) As String
        ' T stays empty for an unlisted code, which the prefix check below relies on.
        Dim T As String = ""
        Select Case LossType
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90ThreadedStandard : T = "90 deg, Threaded, Standard (r/D = 1)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90ThreadedLongRadius : T = "90 deg, Threaded, Long Radius (r/D = 1.5)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD1 : T = "90 deg, Flanged/Welded, r/D = 1"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD2 : T = "90 deg, Flanged/Welded, r/D = 2"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD4 : T = "90 deg, Flanged/Welded, r/D = 4"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90FlangedWeldedRD6 : T = "90 deg, Flanged/Welded, r/D = 6"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered1Weld : T = "90 deg, Mitered, 1 Weld"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered2Welds : T = "90 deg, Mitered, 2 Welds"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow90Mitered3Welds : T = "90 deg, Mitered, 3 Welds"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45ThreadedStandard : T = "45 deg, Threaded, Standard (r/D = 1)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45LongRadius : T = "45 deg, Long Radius (r/D = 1.5)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45Mitered1Weld : T = "45 deg, Mitered, 1 Weld"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow45Mitered2Welds : T = "45 deg, Mitered, 2 Welds"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180Threaded : T = "180 deg, Threaded, Close Return (r/D = 1)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180Flanged : T = "180 deg, Flanged (r/D = 1)"
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbow180All : T = "180 deg, All Types (r/D = 1.5)"
            ' The User type has a name here but no case in Darby3KLossTypeValues_Elbows, so
            ' choosing it keeps the constants already entered.
            Case darby3KLossTypeElbowEnum.darby3KLossTypeElbowUser : T = "User Specified"
        End Select
        ' The prefix is added only to a non-empty name, so an unknown code gives "" and not
        ' "Elbow, ". For example, the 45 deg long radius type reads "Elbow, 45 deg, Long Radius
        ' (r/D = 1.5)" in full, and without "Elbow, " when ShortText is set.
        If ShortText Or T = "" Then Return T
        Return "Elbow, " & T
    End Function

    ''' <summary>
    ''' Name of a valve 3-K type. ShortText leaves out the leading "Valve, ".
    ''' </summary>
    Friend Function Darby3KLossTypeText_Valves(ByVal LossType As Integer, Optional ByVal ShortText As Boolean = False) As String
        ' Built like the elbow names: T stays empty for an unlisted code.
        Dim T As String = ""
        Select Case LossType
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveAngle45Degrees : T = "Angle, 45 deg"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveAngle90Degrees : T = "Angle, 90 deg"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveGlobeStandard : T = "Globe, Standard"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugBranch : T = "Plug, Branch Flow"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugStraight : T = "Plug, Straight Through"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValvePlugThreeWay : T = "Plug, Three-Way (Flow Through)"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveGate : T = "Gate, Standard"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveBall : T = "Ball, Standard"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveDiaphragm : T = "Diaphragm, Dam Type"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveSwingCheck : T = "Swing Check"
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveLiftCheck : T = "Lift Check"
            ' As with the elbows, the User type has a name but no constants in
            ' Darby3KLossTypeValues_Valves, so the entered values stay.
            Case darby3KLossTypeValveEnum.darby3KLossTypeValveUser : T = "User Specified"
        End Select
        ' An empty name gets no prefix; the gate valve reads "Valve, Gate, Standard" in full and
        ' "Gate, Standard" short.
        If ShortText Or T = "" Then Return T
        Return "Valve, " & T
    End Function

    ''' <summary>
    ''' Name of an equivalent-length elbow type (equivLengthLossTypeElbowEnum).
    ''' </summary>
    Friend Function EquivLengthLossTypeText_Elbows(ByVal LossType As Integer) As String
        ' These names already say the fitting kind, so unlike the 3-K names they take no prefix;
        ' an unlisted code leaves the Select and gets the empty string.
        Select Case LossType
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow45 : Return "45 deg Elbow"
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90Standard : Return "90 deg Standard Elbow"
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbow90LR : Return "90 deg Long Radius Elbow"
            Case equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser : Return "User Specified"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Name of an equivalent-length valve type (equivLengthLossTypeValveEnum).
    ''' </summary>
    Friend Function EquivLengthLossTypeText_Valves(ByVal LossType As Integer) As String
        ' Same pattern as the elbow names: the three valves that have tables, the User type, and
        ' an empty string otherwise.
        Select Case LossType
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveButterfly : Return "Butterfly Valve"
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveGate : Return "Gate Valve"
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveSwingCheck : Return "Swing Check Valve"
            Case equivLengthLossTypeValveEnum.equivLengthLossTypeValveUser : Return "User Specified"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Name of an equivalent-length tee type (equivLengthLossTypeTeeEnum).
    ''' </summary>
    Friend Function EquivLengthLossTypeText_Tees(ByVal LossType As Integer) As String
        ' Only the 90 deg branch tee has a name; every other code gives an empty string.
        If LossType = equivLengthLossTypeTeeEnum.equivLengthLossTypeTee90Branch Then Return "Tee, Flow Turned 90 deg"
        Return ""
    End Function

    ''' <summary>
    ''' Fill a combo with the elbow 3-K types, each item's value being its type number.
    ''' </summary>
    Friend Sub LoadDarby3KLossTypeText_Elbows(ByRef Combo As RENVEVIAComboBox)
        ' Each code from 0 through the User code is added in order, even one with an empty name;
        ' BindStart and BindEnd bracket all the additions.
        Combo.BindStart()
        For I As Integer = 0 To darby3KLossTypeElbowEnum.darby3KLossTypeElbowUser
            Combo.RENVEVIAListAdd(Darby3KLossTypeText_Elbows(I), I)
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>
    ''' Fills a combo with the valve 3-K types the same way, each item's value being its type
    ''' number, so the selection can be passed back to Darby3KLossTypeValues_Valves.
    ''' </summary>
    Friend Sub LoadDarby3KLossTypeText_Valves(ByRef Combo As RENVEVIAComboBox)
        Combo.BindStart()
        For I As Integer = 0 To darby3KLossTypeValveEnum.darby3KLossTypeValveUser
            Combo.RENVEVIAListAdd(Darby3KLossTypeText_Valves(I), I)
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>
    ''' Fills a combo with the equivalent-length elbow types; an item's value is the code that
    ''' EquivLengthLossTypeValues_Elbows takes.
    ''' </summary>
    Friend Sub LoadEquivLengthLossTypeText_Elbows(ByRef Combo As RENVEVIAComboBox)
        Combo.BindStart()
        For I As Integer = 0 To equivLengthLossTypeElbowEnum.equivLengthLossTypeElbowUser
            Combo.RENVEVIAListAdd(EquivLengthLossTypeText_Elbows(I), I)
        Next
        Combo.BindEnd()
    End Sub

    ''' <summary>
    ''' Fills a combo with the equivalent-length valve types the same way, each value being the code
    ''' that EquivLengthLossTypeValues_Valves takes.
    ''' </summary>
    Friend Sub LoadEquivLengthLossTypeText_Valves(ByRef Combo As RENVEVIAComboBox)
        Combo.BindStart()
        For I As Integer = 0 To equivLengthLossTypeValveEnum.equivLengthLossTypeValveUser
            Combo.RENVEVIAListAdd(EquivLengthLossTypeText_Valves(I), I)
        Next
        Combo.BindEnd()
    End Sub

End Module
