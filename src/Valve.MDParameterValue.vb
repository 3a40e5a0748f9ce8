' Turns a numeric model-data ID into the display value of one valve input setting, for a list or
' table of parameters. Most IDs yield a string: a formatted number with its unit, a Yes/No/N/A
' text, or a label picked from a stored code. A few IDs yield a Tuple of label text and a
' RawDataSet, and before returning it the code rewrites that dataset's header names and curve type
' in place, on every call. The result depends on several settings read together, chiefly
' ValveSource, LossType, the Darby and equivalent-length subtypes and whether transient features
' are shown. IDs that are not listed, and branches left empty, return Nothing.
Option Strict Off
Option Explicit On

Partial Friend Class Valve


    'Pressure Options

    'Discharge options

    'Percent Open

    'Back Pressure type options

    '*** NOTE : 2002 SPRING VERSION CHANGE :  NEW OPTION
    'Back Temperature type options

    'Restriction (Valves, Meters, Orifice Plate) Options ****************************************

    '*** NOTE : 2002 SPRING VERSION CHANGE :  NEW OPTION
    '   Use Red Port Loss checkbox allows user to activate/deactivate red port loss for globes w/ LossType<>0

    '
    'code which determines if this valve is sized
    '   Integer 0 - 5    - Uses Cv/Kv Curve, RedPortArea, Key Dimension Ratios
    '   Integer 6        - Uses Red Port Loss
    '   Integer 10 - 11  - Uses Equiv Length
    '   Integer 20 - 24  - Uses Darby 3K
    '
    'user specified loss value

    'type of valve loss to use. This depends on ValveSource property.
    'if valveSourceHandbook this should be -1
    'Darby 3K Valve Data - Uses LossType
    '   20: 3K Constants
    '   21: d1/d Ratio
    '   22: d2/d Ratio
    '   23: angle ratio
    '   24: user specified values
    'Resistance Curve - Uses LossType
    '   Variable           = -3   Standard Resistance Curve
    'Darby 2K Valve Data
    '       normal, angle, Fr at 60 degrees, Fr at 30 degrees

    'Equivalent Length Data
    '   10: Condition A
    '   11: SSD Condition A
    '   12: Condition B
    '   13: SSD Condition B
    '   14: user specified loss

    'Handbook Valve Data
    'handles no, 45, 90, weird cases as well as open-rounded reductions
    '       RedPortStandard    = 0    No reduction at all, use constant flow
    '       RedPort45Deg        = 1    reducing fitting with angle of 45
    '       RedPort90Deg        = 2    reducing fitting with angle ot 90
    '       RedPortOpenRound    = 3    reducing fitting with an open rounded angle (63.4 degrees per Crane tables)
    '
    'GLOBE DATA
    '       RedPortGlobeStandard    = 4   no reduction at all, use constant flow
    '       RedPortGlobe(*)        = 5   reducing fitting with open round angle (60 degrees per Crane tables)

    'Loss type options
    '
    '*** NOTE : 2002 SPRING VERSION CHANGE :  ADDED 'valveSourceEquivLength'

    'wave transient support
    '    only defined for User loss type

    'optimization parameters

    'Method to determine the reference density

    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        ' res stays Nothing for any ID not handled below and for every branch that assigns nothing
        ' (unexpected codes, hidden transient features), so callers must accept a Nothing result
        ' as well as a String or a Tuple.
        Dim res As Object = Nothing
        Select Case ModelDataID
            ' Only an ExitType of exactly -1 reads as Yes; every other value, 0 included, reads as
            ' No.
            Case 106 'autocollapse
                If ExitType = -1 Then
                    res = getYesText()
                Else
                    res = getNoText()
                End If
            Case 107 'BackPressure
                ' The value is printed only when a units string exists, as value, one space, then
                ' the trimmed display unit. The unit family is not fixed here; it comes from
                ' GetBackPressureUnitFamily, so the unit shown follows whatever that method
                ' returns.
                If CommonStrings.UnitsExist(BackPressureUnits) Then
                    res = ToSTR(BackPressure) & " " & Units_Mod.GetCustomDisplayUnit(GetBackPressureUnitFamily(), BackPressureUnits).Trim
                Else
                    res = getNATextNoInfo()
                End If
            Case 108 'BackTemperature
                ' Same value-space-unit pattern as case 107, but with a fixed family argument.
                ' Without units the no-info N/A text is returned.
                If UnitsExist(BackTemperatureUnits) Then
                    res = ToSTR(BackTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, BackTemperatureUnits).Trim
                Else
                    res = getNATextNoInfo()
                End If
            Case 109 'RestrictedArea
                ' Same pattern again. Cases 110 and 143 also pass family argument 1 for area-type
                ' values.
                If UnitsExist(RestrictedAreaUnits) Then
                    res = ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                Else
                    res = getNATextNoInfo()
                End If
            Case 102 'LossType
                ' Cv (0) and Kv (7) get an "(Undefined)" suffix unless the user loss value is
                ' strictly positive, so a stored 0 reads as undefined. Code 1 is worded by
                ' ValveSource. Code 10 gets a label only under the equivalent-length source. Any
                ' other code, including 2, leaves res as Nothing.
                Select Case LossType
                    Case 0
                        If mvarUserLossValue > 0 Then
                            res = "Cv"
                        Else
                            res = "Cv (Undefined)"
                        End If
                    Case 7
                        If mvarUserLossValue > 0 Then
                            res = "Kv"
                        Else
                            res = "Kv (Undefined)"
                        End If
                    Case 1
                        If ValveSource = valveSourceEnum.valveSourceDarby3K Then
                            res = "K Variable"
                        Else
                            res = "K Factor"
                        End If
                    Case 10
                        If ValveSource = valveSourceEnum.valveSourceEquivLength Then
                            res = "Equivalent Length"
                        Else
                            'unexpected condition
                        End If
                    Case 3
                        res = "Resistance Curve"
                    Case Else
                        'unexpected condition
                End Select
            Case 134 'Darby3KLossType
                ' Darby3KLossTypeText_Valves is given the subtype with False as its second
                ' argument. Any source other than Darby 3K shows the special N/A text.
                If ValveSource = valveSourceEnum.valveSourceDarby3K Then
                    res = Junction_Mod.Darby3KLossTypeText_Valves(Darby3KLossType, False)
                Else
                    res = getSpecialOutputTextNA()
                End If
            Case 137 'EquivLengthLossType
                ' The subtype text is produced only for the equivalent-length source; every other
                ' source gets the special N/A text.
                If ValveSource = valveSourceEnum.valveSourceEquivLength Then
                    res = Junction_Mod.EquivLengthLossTypeText_Valves(EquivLengthLossType)
                Else
                    res = getSpecialOutputTextNA()
                End If
            Case 103 'UserLossValue
                ' A, B and C are declared in each Case block. VB scopes them to that block, so
                ' cases 135 and 136 can declare the same names again.
                Dim A As Single
                Dim B As Single
                Dim C As Single
                If ValveSource = valveSourceEnum.valveSourceDarby3K Then
                    ' Under Darby 3K, subtype 11 shows the stored user value: 0 counts as defined
                    ' and only a negative value is Undefined. Every other subtype shows a constant
                    ' looked up from the subtype instead of the stored value.
                    If Darby3KLossType = 11 Then
                        If mvarUserLossValue >= 0 Then
                            res = ToSTR(mvarUserLossValue)
                        Else
                            res = "Undefined"
                        End If
                    Else
                        ' Cases 135 and 136 make this same lookup and print B and C, while this
                        ' case prints A. The three constants of one Darby subtype are therefore
                        ' split across IDs 103, 135 and 136.
                        Junction_Mod.Darby3KLossTypeValues_Valves(Darby3KLossType, A, B, C)
                        res = ToSTR(A)
                    End If
                ElseIf ValveSource = valveSourceEnum.valveSourceEquivLength Then
                    ' Equivalent length accepts 0 as a real value: a stored 0 prints "0" and only
                    ' a negative value prints Undefined.
                    If mvarUserLossValue >= 0 Then
                        res = ToSTR(mvarUserLossValue)
                    Else
                        res = "Undefined"
                    End If
                Else
                    ' Cv and Kv need a strictly positive value. For example, 0 prints "Undefined"
                    ' here, while the same 0 under the equivalent-length branch above prints "0".
                    If LossType = 0 Or LossType = 7 Then
                        If mvarUserLossValue > 0 Then
                            res = ToSTR(mvarUserLossValue)
                        Else
                            res = "Undefined"
                        End If
                    ElseIf LossType = 1 Then
                        ' For a K factor, the positive check applies only when reduced-port loss
                        ' is on. With it off, the stored value is printed as it is, even when it
                        ' is 0 or negative.
                        If UseRedPortLoss = True Then
                            If mvarUserLossValue > 0 Then
                                res = ToSTR(mvarUserLossValue)
                            Else
                                res = "Undefined"
                            End If
                        Else
                            res = ToSTR(mvarUserLossValue)
                        End If
                    ElseIf LossType = 3 Then
                        res = "Variable"
                    Else
                        res = "N/A"
                    End If
                End If

            ' Mirrors case 103 for the second slot: it reads mvarUserLossValue2 for Darby subtype
            ' 11 and constant B otherwise. For every non-Darby source it shows N/A.
            Case 135 'UserLossValue2
                Dim A As Single
                Dim B As Single
                Dim C As Single
                If ValveSource = valveSourceEnum.valveSourceDarby3K Then
                    If Darby3KLossType = 11 Then
                        If mvarUserLossValue2 >= 0 Then
                            res = ToSTR(mvarUserLossValue2)
                        Else
                            res = "Undefined"
                        End If
                    Else
                        Junction_Mod.Darby3KLossTypeValues_Valves(Darby3KLossType, A, B, C)
                        res = ToSTR(B)
                    End If
                Else
                    res = getSpecialOutputTextNA()
                End If
            ' Third slot: it reads mvarUserLossValue3 for Darby subtype 11 and constant C
            ' otherwise, with the same rules as case 135.
            Case 136 'UserLossValue3
                Dim A As Single
                Dim B As Single
                Dim C As Single
                If ValveSource = valveSourceEnum.valveSourceDarby3K Then
                    If Darby3KLossType = 11 Then
                        If mvarUserLossValue3 >= 0 Then
                            res = ToSTR(mvarUserLossValue3)
                        Else
                            res = "Undefined"
                        End If
                    Else
                        Junction_Mod.Darby3KLossTypeValues_Valves(Darby3KLossType, A, B, C)
                        res = ToSTR(C)
                    End If
                Else
                    res = getSpecialOutputTextNA()
                End If
            Case 139 'Cdarea
                ' This also reads mvarUserLossValue2, the slot case 135 uses under Darby 3K, so
                ' its meaning depends on the active loss settings. A value is shown only for
                ' LossType 10 with EquivLengthLossType other than 3 and a non-negative stored
                ' value.
                If LossType = 10 Then
                    If EquivLengthLossType = 3 Then
                        res = getSpecialOutputTextNA()
                    Else
                        If mvarUserLossValue2 >= 0 Then
                            res = ToSTR(mvarUserLossValue2)
                        Else
                            res = getSpecialOutputTextNA()
                        End If
                    End If
                Else
                    res = getSpecialOutputTextNA()
                End If
            Case 138 'EquivLengthUnits
                ' For LossType 10, the literal units string "None" marks units as unset and is
                ' shown as Undefined. Any other string, an empty one included, is shown as it is.
                If LossType = 10 Then
                    If Me.EquivLengthUnits = "None" Then
                        res = "Undefined"
                    Else
                        res = Me.EquivLengthUnits
                    End If
                Else
                    res = getSpecialOutputTextNA()
                End If
            Case 130 'XT
                ' Shown only for Cv or Kv with a positive value read at the diaInput index. VB's
                ' And evaluates both operands, so XT is read even when the loss type does not
                ' match.
                If (LossType = 0 Or LossType = 7) And XT(diaChangeEnum.diaInput) > 0 Then
                    res = ToSTR(XT(diaChangeEnum.diaInput))
                Else
                    res = "N/A"
                End If
            Case 127 'FD
                ' Same rule as XT: Cv or Kv loss type and a strictly positive value, otherwise
                ' "N/A".
                If (LossType = 0 Or LossType = 7) And FD > 0 Then
                    res = ToSTR(FD)
                Else
                    res = "N/A"
                End If
            Case 128 'FL
                ' Same rule again for FL: Cv or Kv loss type and a value above zero.
                If (LossType = 0 Or LossType = 7) And FL > 0 Then
                    res = ToSTR(FL)
                Else
                    res = "N/A"
                End If
            Case 129 'ID
                ' ID needs a Cv or Kv loss type and an existing units string. Its value is not
                ' range-checked, so a 0 with units still prints.
                If (LossType = 0 Or LossType = 7) And CommonStrings.UnitsExist(IDUnits) Then
                    res = ToSTR(ID) & " " & Units_Mod.GetCustomDisplayUnit(10, IDUnits).Trim
                Else
                    res = "N/A"
                End If
            Case 126 'PctOp
                ' A percent open of 0 or less shows as "N/A" instead of a number, so a fully
                ' closed setting of 0 never prints as "0".
                If PctOpen > 0 Then
                    res = ToSTR(PctOpen)
                Else
                    res = "N/A"
                End If
            Case 125 'ValveOpenPctInfo
                ' The table counts as present only when it has data points. The headers are
                ' cleared before they are added, so repeated calls do not pile up columns on this
                ' stored dataset. The third header follows LossType: 7 gives Kv and any other
                ' value gives Cv.
                If mvarOpenPctInfo.NumDataPoints > 0 Then
                    With mvarOpenPctInfo
                        .HeaderColumnNames.Clear()
                        .HeaderColumnNames.Add("")
                        .HeaderColumnNames.Add("Open Pct.")
                        .HeaderColumnNames.Add(If(Me.LossType = 7, "Kv", "Cv"))
                        .HeaderColumnNames.Add("Flow Area")
                        .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                    End With
                    ' The tuple carries mvarOpenPctInfo itself. RawDataSet is a reference type
                    ' (case 105 tests it with Is Nothing), so the caller gets the object whose
                    ' headers were just rewritten.
                    res = Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarOpenPctInfo)
                Else
                    res = getNoText()
                End If
            Case 104 'FlowType
                ' Flow and loss descriptions apply only to the curve-style loss types, meaning
                ' anything except 0, 1 and 7. Each part gets its own unit family argument.
                If LossType <> 0 And LossType <> 1 And LossType <> 7 Then
                    Dim msg As String = "Flow: "
                    If FlowType = 0 Then
                        msg = msg & "Vol. Flow Rate, " & Units_Mod.GetCustomDisplayUnit(4, FlowUnits).Trim
                    ElseIf FlowType = 1 Then
                        msg = msg & "Mass Flow Rate, " & Units_Mod.GetCustomDisplayUnit(5, FlowUnits).Trim
                    ElseIf FlowType = 2 Then
                        msg = msg & "Velocity, " & Units_Mod.GetCustomDisplayUnit(3, FlowUnits).Trim
                    ElseIf FlowType = 3 Then
                        msg = msg & "Reynolds No."
                    End If
                    ' This builds a two-line text. For example, FlowType 1, LossType 3 and
                    ' PressureType 0 give "Flow: Mass Flow Rate, <unit>", a new line, then "Loss:
                    ' Head Loss, <unit>". A FlowType outside 0-3 leaves "Flow: " bare, and a
                    ' LossType other than 2 or 3 leaves "Loss: " bare.
                    msg = msg & vbNewLine & "Loss: "
                    If LossType = 2 Then
                        msg = msg & "K"
                    ElseIf LossType = 3 Then
                        If PressureType = 0 Then
                            msg = msg & "Head Loss, " & Units_Mod.GetCustomDisplayUnit(0, PressureUnits).Trim
                        Else
                            msg = msg & "Pressure Loss, " & Units_Mod.GetCustomDisplayUnit(6, PressureUnits).Trim
                        End If
                    End If
                    res = msg
                Else
                    res = "N/A"
                End If
            Case 105 'ResistCurve
                If LossType <> 0 And LossType <> 1 And LossType <> 7 Then
                    ' Fit types 1 and -2 print the constants text, plus the dataset when one is
                    ' found. Fit type 2 relies on the dataset alone. Any other fit type leaves res
                    ' as Nothing.
                    If CurveFitType = 1 Or CurveFitType = -2 Then
                        Dim Text As String = ""
                        ' Always prints exactly five constants. Indices below NumCurveFitConsts
                        ' come from mvarCurveFitConstant, and the rest print as "0". With
                        ' NumCurveFitConsts = 2 and stored constants 1.5 and 0.2, the text
                        ' holds those two values followed by "0, 0, 0". The array must have at
                        ' least Min(NumCurveFitConsts, 5) elements. A count of 0 or less prints
                        ' five zeros.
                        For i = 0 To 4
                            If i < NumCurveFitConsts Then
                                If i <> 0 Then
                                    Text = Text & ", "
                                End If
                                Text = Text & ToSTR(mvarCurveFitConstant(i))
                            Else
                                If i <> 0 Then
                                    Text = Text & ", "
                                End If
                                Text = Text & "0"
                            End If
                        Next
                        ' The dataset is found by the parent junction's raw data file name in the
                        ' shared RawDataManager. If the lookup yields Nothing, only the constants
                        ' text is returned.
                        Dim tmpCollection = ComponentData.RawDataManager
                        Dim data As RawDataSet = tmpCollection(tmpCollection.GetDataSetIndex(ParentJct.RawDataFileName))
                        If data Is Nothing Then
                            res = Text
                        Else
                            With data
                                ' Editing the headers and curve type changes the entry held by
                                ' RawDataManager, not a private copy. The curve type is set
                                ' straight from CurveFitType by casting.
                                .HeaderColumnNames.Clear()
                                .HeaderColumnNames.Add("")
                                .HeaderColumnNames.Add("Flow")
                                .HeaderColumnNames.Add("Head/Pressure")
                                .CurveType = CType(CurveFitType, GlobalDeclarations.curvefittypeEnums)
                            End With
                            res = Tuple.Create(Of String, RawDataSet)(Text, data)
                        End If
                    ElseIf CurveFitType = 2 Then
                        ' XY data has no constants text, so a missing dataset gives "Undefined"
                        ' instead of an empty string.
                        Dim tmpCollection = ComponentData.RawDataManager
                        Dim data As RawDataSet = tmpCollection(tmpCollection.GetDataSetIndex(ParentJct.RawDataFileName))
                        If data Is Nothing Then
                            res = "Undefined"
                        Else
                            With data
                                .HeaderColumnNames.Clear()
                                .HeaderColumnNames.Add("")
                                .HeaderColumnNames.Add("Flow")
                                .HeaderColumnNames.Add("Head/Pressure")
                                .CurveType = CType(CurveFitType, GlobalDeclarations.curvefittypeEnums)
                            End With
                            res = Tuple.Create(Of String, RawDataSet)("XY-Data", data)
                        End If
                    End If
                Else
                    res = "N/A"
                End If
            Case 133 'use reference density
                ' The user-specified value is formatted with ToString rather than ToSTR, and its
                ' unit is not trimmed. Its text can therefore differ in format from the other
                ' numbers. An unknown enum value returns Nothing.
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        res = "No Correction"
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        res = "Water @STP"
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        res = RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits)
                    Case Else
                        'unexpected
                End Select
            Case 132 'RedPortType
                ' RedPortType indexes RedPortTypeNames directly. PortDia is joined into the text
                ' by implicit conversion, which Option Strict Off allows, and this unit is not
                ' trimmed either.
                If UseRedPortLoss Then
                    res = RedPortTypeNames(RedPortType) & ", Port Size = " & PortDia & " " & Units_Mod.GetCustomDisplayUnit(GetRedPortUnitFamily(), RedPortUnits)
                Else
                    res = "N/A"
                End If
            Case 110 'BaseArea
                ' Codes 2 and 3 print the stored area value with different unit family arguments
                ' (1 and 10). Codes 0, 1, 4 and 5 name the pipe the area is taken from. Any other
                ' code gives Nothing.
                Select Case BaseAreaType
                    Case 2
                        res = ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(1, BaseAreaUnits).Trim
                    Case 3
                        res = ToSTR(mvarBaseAreaValue) & " " & Units_Mod.GetCustomDisplayUnit(10, BaseAreaUnits).Trim
                    Case 0
                        res = "Upstream Pipe"
                    Case 1
                        res = "Downstream Pipe"
                    Case 4
                        res = "Upstream Pipe Reduced"
                    Case 5
                        res = "Downstream Pipe Reduced"
                    Case Else
                        'unexpected condition
                End Select
            Case 111 'ValveSource
                ' The handbook source shows as "Generic". A ValveSource outside the four named
                ' members gives Nothing.
                Select Case ValveSource
                    Case valveSourceEnum.valveSourceHandbook
                        res = "Generic"
                    Case valveSourceEnum.valveSourceUser
                        res = "User Specified"
                    Case valveSourceEnum.valveSourceDarby3K
                        res = "3-K (Darby)"
                    Case valveSourceEnum.valveSourceEquivLength
                        res = "Equivalent Length"
                    Case Else
                        'unexpected condition
                End Select
            Case 116 'ValveTransientData_PctCv
                ' When transient features are hidden, nothing is assigned and the result is
                ' Nothing. Otherwise the table is offered only if YDataVaries(1) is true for
                ' element 0, else No.
                If ShowTransientFeatures() Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        With mvarTransientData(0)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            ' PctDependentValues = 0 labels the third column with the absolute Cv,
                            ' Kv or K name. Any other value labels it as a percent of steady
                            ' state. A LossType other than 0, 7 or 1 adds no third header, which
                            ' leaves just two.
                            If Me.PctDependentValues = 0 Then
                                Select Case LossType
                                    Case 0
                                        .HeaderColumnNames.Add("Cv")
                                    Case 7
                                        .HeaderColumnNames.Add("Kv")
                                    Case 1
                                        .HeaderColumnNames.Add("K")
                                End Select
                            Else
                                Select Case LossType
                                    Case 0
                                        .HeaderColumnNames.Add("% Cv of" & vbNewLine & "Steady State")
                                    Case 7
                                        .HeaderColumnNames.Add("% Kv of" & vbNewLine & "Steady State")
                                    Case 1
                                        .HeaderColumnNames.Add("% K of " & vbNewLine & "Steady State")
                                End Select
                            End If
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With


                        res = Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(0))
                    Else
                        res = getNoText()
                    End If
                Else
                    'not showing transient features
                End If
            Case 117 'ValveTransientData_PctOp
                ' Same header logic as case 116, applied to element 1 of mvarTransientData.
                ' Changes to the labels must be made in both cases to keep the two tables
                ' matching.
                If ShowTransientFeatures() Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        With mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            If Me.PctDependentValues = 0 Then
                                Select Case LossType
                                    Case 0
                                        .HeaderColumnNames.Add("Cv")
                                    Case 7
                                        .HeaderColumnNames.Add("Kv")
                                    Case 1
                                        .HeaderColumnNames.Add("K")
                                End Select
                            Else
                                Select Case LossType
                                    Case 0
                                        .HeaderColumnNames.Add("% Cv of" & vbNewLine & "Steady State")
                                    Case 7
                                        .HeaderColumnNames.Add("% Kv of" & vbNewLine & "Steady State")
                                    Case 1
                                        .HeaderColumnNames.Add("% K of " & vbNewLine & "Steady State")
                                End Select
                            End If
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        res = Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(1))
                    Else
                        res = getNoText()
                    End If
                Else
                    'not showing transient features
                End If
            Case 118 'Percent dependent transient data
                If ShowTransientFeatures() Then
                    ' The Yes/No here follows the same PctDependentValues = 0 test that picks the
                    ' absolute headers in cases 116 and 117.
                    If PctDependentValues = 0 Then
                        res = getYesText()
                    Else
                        res = getNoText()
                    End If
                Else
                    'valve transient features not valid.
                End If
            Case 119 'TransientSpecialCondition
                If ShowTransientFeatures() Then
                    ' Codes -1 to 2 have labels. Any other code, like hidden transient features,
                    ' returns Nothing.
                    Select Case TransientSpecialCondition
                        Case -1
                            res = "N/A"
                        Case 0
                            res = "None"
                        Case 1
                            res = "Ignore Transient"
                        Case 2
                            res = "Infinite Pipe"
                    End Select
                Else
                    'valve transient features not valid.
                End If
            Case 120 'Repeat transient data
                If ShowTransientFeatures() Then
                    ' Only element 0 of mvarRepeatTransient is checked: 0 reads as No and any
                    ' nonzero value reads as Yes.
                    If mvarRepeatTransient(0) = 0 Then
                        res = getNoText()
                    Else
                        res = getYesText()
                    End If
                Else
                    'valve transient features not valid.
                End If
            Case 121 'Absolute time
                If ShowTransientFeatures() Then
                    ' 0 means timing from the start time; any nonzero value is reported as timing
                    ' from an event.
                    If AbsoluteTime = 0 Then
                        res = "Start Time"
                    Else
                        res = "Event"
                    End If
                Else
                    'valve transient features not valid.
                End If
            Case 122 'Event Parameter
                If ShowTransientFeatures() Then
                    ' Element 0 is checked here and element 1 in case 123. Any non-negative value,
                    ' 0 included, counts as an existing event parameter, so only a negative value
                    ' marks absence.
                    If mvarEventParameter(0) >= 0 Then
                        res = "Exists"
                    Else
                        res = "Does Not Exist"
                    End If
                Else
                    'valve transient features not valid.
                End If
            Case 123 'Position Event Parameter
                If ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        res = "Exists"
                    Else
                        res = "Does Not Exist"
                    End If
                Else
                    'valve transient features not valid.
                End If
            Case 142 'FillingDrainingVentable
                If FillingDrainingVentable Then
                    res = getYesText()
                Else
                    res = getNoText()
                End If
            Case 143 'FillingDrainingCdArea
                ' The area is reported only for a ventable valve. A missing units string gives the
                ' undefined text, while a valve that is not ventable gives the no-info N/A text.
                ' Unlike most cases, the unit here is not trimmed.
                If FillingDrainingVentable Then
                    If CommonStrings.UnitsExist(FillingDrainingCdAreaUnits) Then
                        res = ToSTR(FillingDrainingCdArea) & " " & Units_Mod.GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits)
                    Else
                        res = getUndefinedText()
                    End If
                Else
                    res = getNATextNoInfo()
                End If
            Case 144 'FillingDrainingExternalTemperature
                ' Same rules as the Cd area in case 143: ventable first, then units. This unit is
                ' not trimmed either.
                If FillingDrainingVentable Then
                    If CommonStrings.UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        res = ToSTR(FillingDrainingExternalTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits)
                    Else
                        res = getUndefinedText()
                    End If
                Else
                    res = getNATextNoInfo()
                End If
            Case 112 'OptimizeFlag
                ' Only codes 5, 3 and 2 have names. Every other value, including 0, 1 and 4, is
                ' reported as "None".
                If mvarOptimizeFlag = 5 Then
                    res = "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    res = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    res = "Cost Report Only"
                Else
                    res = "None"
                End If
            Case 113 'Constraints
                ' Constraint names are read from index 1 up to mvarNumConstraints, so that array
                ' must reach at least that index. For example, a count of 2 with names A and B
                ' gives "A, B".
                If mvarNumConstraints = 0 Then
                    res = "None"
                Else
                    Dim sct As String = ""
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then
                            sct = sct & ", "
                        End If
                        sct = sct & mvarConstraintName(i)
                    Next
                    res = sct
                End If
        End Select
        ' Every case falls through to this single return, so a case that assigns nothing returns
        ' the Nothing set at the start.
        Return res
    End Function

End Class
