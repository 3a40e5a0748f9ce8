' Formats one valve junction parameter as tab-prefixed text cells and appends them to a shared
' StringBuilder row for the multidialog output grid. FillJctTypeMDGrid chooses the parameter by
' number. It builds the text from the fields declared here and from members such as LossType, XT,
' ID and the transient arrays, which the rest of the Valve class supplies. Every cell starts with
' a tab, so calling the method once per parameter on the same StringBuilder builds one
' tab-separated row. The number of cells a parameter adds depends on its case and on state such as
' LossType, ValveSource and whether transient features are shown.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class Valve

    ''' <summary>
    ''' Selects the pressure label in the curve-fit group (case 104): 0 gives "Head Loss" with unit
    ''' family 0, and any other value gives "Pressure Loss" with unit family 6.
    ''' </summary>
    Public PressureType As Integer
    Public PressureUnits As String
    ''' <summary>
    ''' Selects the flow column of the curve-fit group: 0 is volumetric, 1 is mass, 2 is velocity
    ''' and 3 is Reynolds number. Any other value appends no flow cells.
    ''' </summary>
    Public FlowType As Integer
    Public FlowUnits As String
    Public PctOpen As Single
    ''' <summary>
    ''' Open-percent data; a NumDataPoints above zero makes case 125 print "Yes" and lets case 141
    ''' show a characteristic name.
    ''' </summary>
    Private mvarOpenPctInfo As RawDataSet
    Public OpenPctProfile As GlobalDeclarations.OpenPctProfileEnum
    Public CurveFitType As Integer
    Public NumCurveFitConsts As Integer
    ''' <summary>
    ''' Curve-fit constants, read 0-based up to index 4 by case 105 but only below
    ''' NumCurveFitConsts.
    ''' </summary>
    Private mvarCurveFitConstant() As Single
    Public BackPressure As Single
    Public BackPressureUnits As String
    Public BackTemperature As Single
    Public BackTemperatureUnits As String
    Public RedPortType As Integer
    Public PortDia As Single
    Public RedPortUnits As String
    Public UseRedPortLoss As Boolean
    ''' <summary>
    ''' Main user loss value; what it holds depends on LossType. It is the Cv or Kv for types 0 and
    ''' 7, the K value for type 1, and the first Darby constant for type 9 with Darby type 11.
    ''' </summary>
    Private mvarUserLossValue As Single
    ''' <summary>
    ''' Second loss value: the second Darby constant for Darby type 11, and the equivalent length in
    ''' feet for handbook equivalent-length valves. Cases 103 and 139 scale it by Convert_From_Feet.
    ''' </summary>
    Private mvarUserLossValue2 As Single
    ''' <summary>
    ''' Third Darby constant, shown by case 136 only when Darby3KLossType is 11.
    ''' </summary>
    Private mvarUserLossValue3 As Single
    Public Darby3KLossType As Integer
    Public EquivLengthLossType As Integer
    Public EquivLengthUnits As String
    Private mvarBaseAreaValue As Single
    Public FD As Single
    Public FL As Single
    Public ValveSource As GlobalDeclarations.valveSourceEnum
    Public AddLossIndex As Integer
    ''' <summary>
    ''' Zero is shown as "Yes" by case 118, and any other value as "No".
    ''' </summary>
    Public PctDependentValues As Integer
    ''' <summary>
    ''' Compared against False under Option Strict Off, so 0 reads as "Start Time" and any nonzero
    ''' value reads as "Event".
    ''' </summary>
    Public AbsoluteTime As Integer
    ''' <summary>
    ''' Flag values 5, 3 and 2 have their own labels in case 112; all other values print "None".
    ''' </summary>
    Private mvarOptimizeFlag As Integer
    Private mvarNumConstraints As Integer
    ''' <summary>
    ''' Read from index 1 to mvarNumConstraints by case 113, so index 0 is never shown.
    ''' </summary>
    Private mvarConstraintName() As String
    Public RefDensityType As GlobalDeclarations.refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    ''' <summary>
    ''' Gates cases 143 and 144: when False, both print two "N/A" cells instead of a value and unit.
    ''' </summary>
    Public FillingDrainingVentable As Boolean
    Public FillingDrainingCdArea As Single
    Public FillingDrainingCdAreaUnits As String
    Public FillingDrainingExternalTemperature As Single
    Public FillingDrainingExternalTemperatureUnits As String


    ''' <summary>
    ''' Appends the cell or cells for parameter ParamNum to ClipSB. A ParamNum matching no case
    ''' appends nothing. Some cases also append nothing when an enum value has no branch or
    ''' transient features are hidden.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)

        ' In EXE mode, errors raised while formatting are skipped and the method carries on with
        ' the next statement. In other modes, errors reach the caller.
        If GlobalDeclarations.EXE_Mode = True Then
            On Error Resume Next
        End If

        ' Scratch outputs for Darby3KLossTypeValues_Valves; cases 103, 135 and 136 print whatever
        ' that call leaves in them, and an untouched Single stays 0.
        Dim UserLoss As Single, UserLoss2 As Single, UserLoss3 As Single
        Dim idx As Integer

        '   this procedure fills the multidialog output grid with the string that represents the junction value
        '   for the given parameter number


        Select Case ParamNum

            Case 106
                '   exit
                If ExitType = -1 Then
                    ' An ExitType of -1 (True in VB) is the only value that prints "Yes".
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case 107
                '   back pressure value
                If UnitsExist(BackPressureUnits) Then
                    ' Value and unit go in two cells. When the unit is missing, two empty cells
                    ' are appended instead, so the row width stays the same.
                    ClipSB.Append(vbTab & ToSTR(BackPressure))
                    ' The unit family for back pressure comes from GetBackPressureUnitFamily
                    ' instead of a fixed number, unlike the temperature (7) and area (1) cases
                    ' below.
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetBackPressureUnitFamily, BackPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 108
                '   back temperature value
                If UnitsExist(BackTemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(BackTemperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(7, BackTemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 109
                '   restricted area value
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 102   '   resistance type

                ' Cv and Kv are named only when a positive value has been entered; with 0 the cell
                ' is left empty. A LossType not listed in this chain appends no cell at all.
                If LossType = 0 Then 'CV
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & "Cv")
                    Else
                        ClipSB.Append(vbTab)
                    End If

                ElseIf LossType = 7 Then 'KV
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & "Kv")
                    Else
                        ClipSB.Append(vbTab)
                    End If

                ElseIf LossType = 1 Then 'K FACTOR
                    ClipSB.Append(vbTab & "K Factor")

                ElseIf LossType = 9 Then 'DARBY 3K
                    ClipSB.Append(vbTab & "3-K (Darby)")

                ElseIf LossType = 10 Then 'EQUIVALENT LENGTH
                    ClipSB.Append(vbTab & "Equivalent Length")

                ElseIf LossType = 3 Then 'CURVE FIT
                    ClipSB.Append(vbTab & "Resistance Curve")

                ElseIf LossType = 13 Then  ' REDUCED PORT
                    ClipSB.Append(vbTab & "Reduced Port")

                End If

            Case 140
                '   additional loss index
                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook Then
                    Select Case LossType
                        Case 1
                            If AddLossIndex > 0 Then
                                ' AddLossIndex is used only when above 0; 0 or a negative index
                                ' prints the special N/A text instead of looking up an item.
                                ClipSB.Append(vbTab & ComponentData.AddLossMgr.AddLossItem(AddLossIndex).GetDisplayName(2, True))
                            Else
                                ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                            End If
                        Case 13
                            If UseRedPortLoss Then
                                ' PortDia is joined through implicit string conversion rather than
                                ' ToSTR, and the unit text is not trimmed.
                                ClipSB.Append(vbTab & RedPortTypeNames(RedPortType) & ", Port Size = " & PortDia & " " & GetCustomDisplayUnit(GetRedPortUnitFamily, RedPortUnits))
                            Else
                                ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                            End If
                        Case 10
                            ClipSB.Append(vbTab & EquivLengthLossTypeText_Valves(EquivLengthLossType))
                        Case 9
                            ClipSB.Append(vbTab & Darby3KLossTypeText_Valves(Darby3KLossType, False))
                        Case Else
                            ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                    End Select
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 134
                '   darby type
                If LossType = 9 Then
                    ClipSB.Append(vbTab & Darby3KLossTypeText_Valves(Darby3KLossType, False))
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If


            Case 137
                '   equivalent length loss type
                If LossType = 10 Then
                    ClipSB.Append(vbTab & EquivLengthLossTypeText_Valves(EquivLengthLossType))
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 103
                '   resistance value
                If LossType = 9 Then
                    ' Darby type 11 means the three constants are entered by the user and stored
                    ' in the mvarUserLossValue fields. Every other Darby type gets its constants
                    ' from Darby3KLossTypeValues_Valves.
                    If Darby3KLossType = 11 Then
                        ' A zero value still prints here; only a negative value leaves the cell
                        ' empty.
                        If mvarUserLossValue >= 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Else
                        Darby3KLossTypeValues_Valves(Darby3KLossType, UserLoss, UserLoss2, UserLoss3)
                        ClipSB.Append(vbTab & ToSTR(UserLoss))
                    End If
                ElseIf LossType = 10 Then
                    ' Handbook equivalent-length valves show the stored length converted from feet
                    ' into EquivLengthUnits. For example, a stored 10 with a factor of 0.5 prints
                    ' as 5. Other sources print mvarUserLossValue directly.
                    If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook Then
                        If mvarUserLossValue2 >= 0 AndAlso UnitsExist(EquivLengthUnits) Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue2 * Convert_From_Feet(EquivLengthUnits)))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Else
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    End If
                ElseIf LossType = 0 Or LossType = 7 Then
                    ' For Cv and Kv, zero counts as not entered and leaves the cell empty.
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 1 Then
                    ' With the reduced-port loss in use, a zero K leaves the cell empty; without
                    ' it, the K value prints even when it is 0.
                    If UseRedPortLoss Then
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Else
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    End If
                ElseIf LossType = 3 Then
                    ' Curve-fit resistance depends on flow, so no single number is shown.
                    ClipSB.Append(vbTab & "Variable")
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 135
                '   second resistance value
                If LossType = 9 Then
                    If Darby3KLossType = 11 Then
                        If mvarUserLossValue2 >= 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue2))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Else
                        Darby3KLossTypeValues_Valves(Darby3KLossType, UserLoss, UserLoss2, UserLoss3)
                        ClipSB.Append(vbTab & ToSTR(UserLoss2))
                    End If
                ElseIf LossType = 13 Then
                    ' The reduced-port case shows the port diameter as a bare number in this cell,
                    ' with no unit cell after it.
                    If PortDia >= 0 Then
                        ClipSB.Append(vbTab & ToSTR(PortDia))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 136
                '   third resistance value
                If LossType = 9 Then
                    If Darby3KLossType = 11 Then
                        If mvarUserLossValue3 >= 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue3))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Else
                        Darby3KLossTypeValues_Valves(Darby3KLossType, UserLoss, UserLoss2, UserLoss3)
                        ClipSB.Append(vbTab & ToSTR(UserLoss3))
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 139
                '   equivalent length
                If LossType = 10 Then
                    ' Equivalent-length loss type 3 has no length to show, so it prints N/A even
                    ' when a length is stored.
                    If EquivLengthLossType = 3 Then
                        ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                    Else
                        If mvarUserLossValue2 >= 0 AndAlso UnitsExist(EquivLengthUnits) Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue2 * Convert_From_Feet(EquivLengthUnits)))
                        Else
                            ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                        End If
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 138
                '   equivalent length units
                If LossType = 10 Then
                    ' The stored unit "None" is shown as "Undefined"; any other unit string prints
                    ' as it is stored, without GetCustomDisplayUnit.
                    If EquivLengthUnits = "None" Then
                        ClipSB.Append(vbTab & "Undefined")
                    Else
                        ClipSB.Append(vbTab & EquivLengthUnits)
                    End If
                Else
                    ClipSB.Append(vbTab & GetSpecialOutputTextNA)
                End If

            Case 130
                '   dia change
                If (LossType = 0 Or LossType = 7) And XT(GlobalDeclarations.diaChangeEnum.diaInput) > 0 Then
                    ClipSB.Append(vbTab & ToSTR(XT(GlobalDeclarations.diaChangeEnum.diaInput)))
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 127
                '   fd
                If (LossType = 0 Or LossType = 7) And FD > 0 Then
                    ClipSB.Append(vbTab & ToSTR(FD))
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 128
                '   fl
                If (LossType = 0 Or LossType = 7) And FL > 0 Then
                    ClipSB.Append(vbTab & ToSTR(FL))
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 129
                '   id value
                If (LossType = 0 Or LossType = 7) And UnitsExist(IDUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ID))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(10, IDUnits).Trim)
                Else
                    ClipSB.Append(vbTab)
                    ClipSB.Append(vbTab)
                End If

            Case 126
                '   pctopen value
                If PctOpen > 0 Then
                    ClipSB.Append(vbTab & ToSTR(PctOpen))
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 125
                '   pct open vs flow rate
                If mvarOpenPctInfo.NumDataPoints > 0 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case 104
                '   pressure/flow type group
                Select Case LossType
                    Case 3
                        'CurveFit
                        If FlowType = 0 Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(4, FlowUnits).Trim)
                        ElseIf FlowType = 1 Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(5, FlowUnits).Trim)
                        ElseIf FlowType = 2 Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(3, FlowUnits).Trim)
                        ElseIf FlowType = 3 Then
                            ' Reynolds number has no unit, so the literal "None" fills the unit
                            ' cell.
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                        End If
                        If LossType = 2 Then
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf LossType = 3 Then
                            If PressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(0, PressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(6, PressureUnits).Trim)
                            End If
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                End Select

            Case 105
                '   curve fit type group
                Select Case LossType
                    Case 3
                        'CurveFit
                        If CurveFitType = 1 Or CurveFitType = -2 Then
                            For idx = 0 To 4
                                ' Constants run from index 0 up to NumCurveFitConsts - 1, and the
                                ' rest are padded with 0. With NumCurveFitConsts = 2 the row is
                                ' c0, c1, 0, 0, 0. A CurveFitType other than 1, -2 or 2 appends no
                                ' cells at all.
                                If idx < NumCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(mvarCurveFitConstant(idx)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next
                        ElseIf CurveFitType = 2 Then
                            For idx = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                    Case Else
                        ' Five tabs make five empty cells, matching the five constant columns
                        ' above.
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End Select

            Case 133
                '   reference density selection
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ' The user density is formatted with ToString rather than ToSTR, and its
                        ' unit text is not trimmed, unlike most units in this method.
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString & vbTab & GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select

            Case 132
                '   reduced port loss
                If UseRedPortLoss Then
                    ' Prints the same text as the handbook reduced-port branch of case 140, but
                    ' uses a literal "N/A" instead of GetSpecialOutputTextNA when it is off.
                    ClipSB.Append(vbTab & RedPortTypeNames(RedPortType) & ", Port Size = " & PortDia & " " & GetCustomDisplayUnit(GetRedPortUnitFamily, RedPortUnits))
                Else
                    ClipSB.Append(vbTab & "N/A")
                End If

            Case 110
                '   base area selection
                Select Case BaseAreaType
                    Case baseAreaEnum.baseAreaUserUPStream
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab _
                                          & GetCustomDisplayUnit(1, BaseAreaUnits).Trim)

                    Case baseAreaEnum.baseAreaUserDnStream
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab _
                                          & GetCustomDisplayUnit(1, BaseAreaUnits).Trim)

                    Case baseAreaEnum.baseAreaPipeUpstream
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)

                    Case baseAreaEnum.baseAreaPipeDnstream
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)

                    Case baseAreaEnum.baseAreaPipeUpstreamReduced
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)

                    Case baseAreaEnum.baseAreaPipeDnstreamReduced
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                End Select

            Case 111
                '   loss coefficient source selection
                Select Case ValveSource
                    Case GlobalDeclarations.valveSourceEnum.valveSourceHandbook
                        ClipSB.Append(vbTab & "Handbook")
                    Case GlobalDeclarations.valveSourceEnum.valveSourceUser
                        ClipSB.Append(vbTab & "User Specified")
                    Case GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic
                        ClipSB.Append(vbTab & "Characteristic")
                    Case GlobalDeclarations.valveSourceEnum.valveSourceEquivLength
                        ClipSB.Append(vbTab & "Equivalent Length")
                End Select

            Case 141
                '   characteristic name
                If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic Then
                    ClipSB.Append(vbTab & GetCharacteristicName(OpenPctProfile))
                Else
                    If mvarOpenPctInfo.NumDataPoints > 0 Then
                        ClipSB.Append(vbTab & GetCharacteristicName(OpenPctProfile))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                End If

            Case 116
                '   pressure varies with time
                If ComponentData.ShowTransientFeatures() Then
                    ' Transient data slot 0 is pressure and slot 1 is flow; YDataVaries(1) reports
                    ' whether that series changes over time.
                    If mvarTransientData(0).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 117
                '   flowrate varies with time
                If ComponentData.ShowTransientFeatures() Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 118
                '   pct open dependent values
                If ComponentData.ShowTransientFeatures() Then
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 119
                '   special condition
                If ComponentData.ShowTransientFeatures() Then
                    ' Special conditions other than 0 and 1 append no cell.
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                    End Select
                End If

            Case 120
                '   repeat transient
                If ComponentData.ShowTransientFeatures() Then
                    ' Only the first repeat-transient flag is shown.
                    If mvarRepeatTransient(0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 121
                '   absolute time
                If ComponentData.ShowTransientFeatures() Then
                    If AbsoluteTime = False Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If

            Case 122
                '   pressure event parameter
                If ComponentData.ShowTransientFeatures() Then
                    ' Event parameter slot 0 is pressure and slot 1 is flow; a negative value
                    ' means no event is set.
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 123
                '   flow event parameter
                If ComponentData.ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 112
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case 113
                ' With 0 constraints the cell reads "None". A negative count skips the loop and
                ' leaves one empty cell.
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    Dim n As String = ""
                    ' Names are read 1-based and joined with ", ", so two constraints named A and
                    ' B give "A, B".
                    For i As Integer = 1 To mvarNumConstraints
                        If i > 1 Then n = n & ", "
                        n = n & mvarConstraintName(i)
                    Next i
                    ClipSB.Append(vbTab & n)
                End If

            Case 142
                If FillingDrainingVentable Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If

            Case 143
                '   filling/draining discharge coef * area
                If FillingDrainingVentable Then
                    ' Gives value and area unit (family 1) as two cells, or two empty cells when
                    ' the unit is missing; the unit text is not trimmed here.
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingCdArea))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")
                End If

            Case 144
                '   filling/draining external temperature and units
                If FillingDrainingVentable Then
                    ' Gives temperature and unit (family 7) as two cells; a missing unit gives two
                    ' empty cells, so the width matches the non-ventable "N/A" pair.
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        ClipSB.Append(vbTab & ToSTR(FillingDrainingExternalTemperature))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")
                End If

        End Select

    End Sub

End Class
