' Holds junction lookup data and helpers: predefined valve curves that map percent open to a
' fraction of maximum Cv, fixed constant tables indexed by fluid type or orifice designation,
' conversion of a junction's stored exit or back pressure setting to a pressure, and selection of
' display units, plus interfaces that junction editing forms implement. GetPreDefinedCvFromPercent
' fills the shared curve dictionary on first use through PredefinedCVVsOpenPctValuesLoad, then
' scales MaxCv by a spline lookup or, for the equal-percentage profile, by a closed formula.
' GetJctBackOrExitPressure picks the pressure fields that belong to the junction's type and passes
' them to ConvertExitValueToPressure. The orifice value and letter functions share one 0 to 13
' index order, which is also the order of api526DesignationEnum.
Partial Module Junction_Mod
    ''' <summary>
    ''' One predefined curve: its enum key, display name, raw points of (percent open, fraction of
    ''' max Cv), and the spline built from those points. Each table shown starts at (0, 0) and ends
    ''' at (100, 1.0), so the interpolated result is a fraction to multiply by MaxCv.
    ''' </summary>
    Friend Structure OpenPctProfilesValues
        Dim OpenPctProfile As OpenPctProfileEnum
        Dim Name As String
        Dim Values() As Tuple(Of Double, Double)
        Dim Spline As SortedList(Of Double, Double())
    End Structure
    ''' <summary>
    ''' Shared by all callers and empty until the first load. The equal-percentage profile has no
    ''' entry here because it is computed from rangeability instead.
    ''' </summary>
    Friend PreDefinedCVVsOpenPctValuesList As New Dictionary(Of OpenPctProfileEnum, OpenPctProfilesValues)
    Public Sub PredefinedCVVsOpenPctValuesLoad()
        ' dummy is a Structure, so each Add stores a copy of its current fields, and refilling it
        ' in the next With block does not change entries already added.
        Dim dummy As OpenPctProfilesValues
        ' Only the first call fills the list; a second call does not add duplicate keys.
        If PreDefinedCVVsOpenPctValuesList.Count > 0 Then Return
        With dummy
            .Name = "Quick Opening"
            .OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedQuick
            ' Quick opening rises steeply early: 10 percent open already gives 0.328 of max Cv,
            ' while 90 percent gives 0.982.
            .Values = New Tuple(Of Double, Double)() {New Tuple(Of Double, Double)(0, 0), New Tuple(Of Double, Double)(5, 0.182), New Tuple(Of Double, Double)(10, 0.328), New Tuple(Of Double, Double)(20, 0.564), New Tuple(Of Double, Double)(30, 0.718), New Tuple(Of Double, Double)(40, 0.821), New Tuple(Of Double, Double)(50, 0.886), New Tuple(Of Double, Double)(60, 0.924), New Tuple(Of Double, Double)(70, 0.946), New Tuple(Of Double, Double)(80, 0.964), New Tuple(Of Double, Double)(90, 0.982), New Tuple(Of Double, Double)(100, 1.0)}
            ' The spline is built right after the points are set, so each stored entry carries
            ' both the raw points and its spline.
            .Spline = CommonNumbers.BuildSpline(.Values, 3)
            PreDefinedCVVsOpenPctValuesList.Add(OpenPctProfileEnum.OpenPctProfilePreDefinedQuick, dummy)
        End With
        With dummy
            .Name = "Globe"
            .OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe
            ' Globe curve: slow at first, 0.038 at 10 percent, then steeper through the middle
            ' range, 0.305 at 40 and 0.63 at 60.
            .Values = New Tuple(Of Double, Double)() {New Tuple(Of Double, Double)(0, 0), New Tuple(Of Double, Double)(10, 0.038), New Tuple(Of Double, Double)(20, 0.099), New Tuple(Of Double, Double)(30, 0.187), New Tuple(Of Double, Double)(40, 0.305), New Tuple(Of Double, Double)(50, 0.457), New Tuple(Of Double, Double)(60, 0.63), New Tuple(Of Double, Double)(70, 0.762), New Tuple(Of Double, Double)(80, 0.866), New Tuple(Of Double, Double)(90, 0.944), New Tuple(Of Double, Double)(100, 1.0)}
            .Spline = CommonNumbers.BuildSpline(.Values, 3)
            PreDefinedCVVsOpenPctValuesList.Add(OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe, dummy)
        End With
        With dummy
            .Name = "Plug"
            .OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedPlug
            .Values = New Tuple(Of Double, Double)() {New Tuple(Of Double, Double)(0, 0), New Tuple(Of Double, Double)(10, 0.04), New Tuple(Of Double, Double)(20, 0.099), New Tuple(Of Double, Double)(30, 0.17), New Tuple(Of Double, Double)(40, 0.257), New Tuple(Of Double, Double)(50, 0.357), New Tuple(Of Double, Double)(60, 0.469), New Tuple(Of Double, Double)(70, 0.59), New Tuple(Of Double, Double)(80, 0.721), New Tuple(Of Double, Double)(90, 0.857), New Tuple(Of Double, Double)(100, 1.0)}
            .Spline = CommonNumbers.BuildSpline(.Values, 3)
            PreDefinedCVVsOpenPctValuesList.Add(OpenPctProfileEnum.OpenPctProfilePreDefinedPlug, dummy)
        End With
        With dummy
            .Name = "Butterfly"
            .OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly
            ' Points need not be evenly spaced. This table jumps from 0 straight to 30 percent and
            ' then adds extra points at 75 and 95 where the curve bends.
            .Values = New Tuple(Of Double, Double)() {New Tuple(Of Double, Double)(0, 0), New Tuple(Of Double, Double)(30, 0.059), New Tuple(Of Double, Double)(40, 0.107), New Tuple(Of Double, Double)(50, 0.176), New Tuple(Of Double, Double)(60, 0.271), New Tuple(Of Double, Double)(70, 0.405), New Tuple(Of Double, Double)(75, 0.495), New Tuple(Of Double, Double)(80, 0.6), New Tuple(Of Double, Double)(90, 0.851), New Tuple(Of Double, Double)(95, 0.9425), New Tuple(Of Double, Double)(100, 1.0)}
            .Spline = CommonNumbers.BuildSpline(.Values, 3)
            PreDefinedCVVsOpenPctValuesList.Add(OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly, dummy)
        End With
        With dummy
            .Name = "Ball"
            .OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedBall
            ' Ball curve keeps small fractions up to 60 percent (0.167) and then climbs quickly,
            ' with denser points from 75 to 100.
            .Values = New Tuple(Of Double, Double)() {New Tuple(Of Double, Double)(0, 0), New Tuple(Of Double, Double)(30, 0.047), New Tuple(Of Double, Double)(40, 0.076), New Tuple(Of Double, Double)(50, 0.112), New Tuple(Of Double, Double)(60, 0.167), New Tuple(Of Double, Double)(70, 0.267), New Tuple(Of Double, Double)(75, 0.34), New Tuple(Of Double, Double)(80, 0.43), New Tuple(Of Double, Double)(85, 0.558), New Tuple(Of Double, Double)(90, 0.75), New Tuple(Of Double, Double)(95, 0.91), New Tuple(Of Double, Double)(100, 1.0)}
            .Spline = CommonNumbers.BuildSpline(.Values, 3)
            PreDefinedCVVsOpenPctValuesList.Add(OpenPctProfileEnum.OpenPctProfilePreDefinedBall, dummy)
        End With
    End Sub
    ''' <summary>
    ''' Rangeability defaults to Nothing, which is 0 for a Double, so it must be passed explicitly
    ''' for the equal-percentage profile or the assertion fires and 0 is returned. Any other profile
    ''' not listed also asserts and then falls out of the Select, so the function returns the Double
    ''' default of 0.
    ''' </summary>
    Friend Function GetPreDefinedCvFromPercent(OpenPctProfileEnum As OpenPctProfileEnum, PercentOpen As Double, MaxCv As Double, Optional Rangeability As Double = Nothing) As Double
        ' Lazy load, so a caller does not have to call the loader first.
        If PreDefinedCVVsOpenPctValuesList.Count = 0 Then PredefinedCVVsOpenPctValuesLoad()
        Select Case OpenPctProfileEnum
            Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedEqual
                If Rangeability <= 0.0 Then Debug.Assert(False, "Rangeability must be positive.") : Return Nothing
                ' Equivalent to MaxCv times Rangeability raised to (PercentOpen/100 minus 1).
                ' Example with MaxCv 100 and Rangeability 50: at 50 percent, 50^0.5 = 7.071,
                ' divided by 50 gives 0.1414, so 14.14; at 100 percent it returns MaxCv, and at 0
                ' percent it returns MaxCv/Rangeability = 2.
                Return MaxCv * Math.Exp(Math.Log(Rangeability) * PercentOpen / 100.0) / Rangeability
            Case GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly, GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe, GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedPlug, GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedBall, GlobalDeclarations.OpenPctProfileEnum.OpenPctProfilePreDefinedQuick
                ' These five keys are exactly the ones the loader adds, so the dictionary lookup
                ' finds them once the list is filled. The spline gives a fraction for the percent
                ' open, which is then scaled by MaxCv.
                Return MaxCv * CommonNumbers.InterpolateFromSpline(PreDefinedCVVsOpenPctValuesList(OpenPctProfileEnum).Spline, PercentOpen)

            Case Else
                Debug.Assert(False, "Unexpected valve profile enum encountered")
        End Select
    End Function

    ''' <summary>
    ''' Returns a fixed constant per fluid type: 1.4 for hot water, 2.5 for hot oil, and -1 for user
    ''' defined, where no fixed value applies. The numbers pass through a String and are converted
    ''' back with CSng.
    ''' </summary>
    Friend Function Get_PDAccHead_K_Value(ByRef FluidType As pdpumpAccHeadFluidType) As Single
        Dim TempStr As String

        Select Case FluidType
            Case pdpumpAccHeadFluidType.UserDefined
                TempStr = -1
            Case pdpumpAccHeadFluidType.HotWater
                TempStr = 1.4
            Case pdpumpAccHeadFluidType.HotOil
                TempStr = 2.5
        End Select

        Get_PDAccHead_K_Value = CSng(TempStr)

    End Function

    ''' <summary>
    ''' Index 0 to 13 picks a fixed value in the same order as the letters in
    ''' Get_API526_DesignationText, so index 0 is 0.11 for D and index 13 is 26.0 for T. Any other
    ''' index leaves the Single at its default 0.
    ''' </summary>
    Friend Function Get_API526_EffOrfDiameter(ByRef APIDesignation As Integer) As Single
        Dim TempString As Single

        Select Case APIDesignation
            Case 0
                TempString = 0.11
            Case 1
                TempString = 0.196
            Case 2
                TempString = 0.307
            Case 3
                TempString = 0.503
            Case 4
                TempString = 0.785
            Case 5
                TempString = 1.287
            Case 6
                TempString = 1.838
            Case 7
                TempString = 2.853
            Case 8
                TempString = 3.6
            Case 9
                TempString = 4.34
            Case 10
                TempString = 6.38
            Case 11
                TempString = 11.05
            Case 12
                TempString = 16.0
            Case 13
                TempString = 26.0
        End Select

        Get_API526_EffOrfDiameter = TempString

    End Function
    Friend Function Get_API526_DesignationText(ByRef APIDesignation As Integer) As String
        Select Case APIDesignation
            Case 0
                Return "D"
            Case 1
                Return "E"
            Case 2
                Return "F"
            Case 3
                Return "G"
            Case 4
                Return "H"
            Case 5
                Return "J"
            Case 6
                Return "K"
            Case 7
                Return "L"
            Case 8
                Return "M"
            Case 9
                Return "N"
            Case 10
                Return "P"
            Case 11
                Return "Q"
            Case 12
                Return "R"
            Case 13
                Return "T"
        End Select
    End Function
    ''' <summary>
    ''' Returns 0 when the units are not recognized, and also when ExitValType is neither HGL nor
    ''' pressure, since LocalExitPressure then keeps its default.
    ''' </summary>
    Friend Function ConvertExitValueToPressure(JctIndex As Integer, ExitValType As PressureTypeEnum, ExitValue As Single, ExitValUnits As String, JctElevLocationToUse As Integer) As Single
        'ExitValType = convert to this type (using exit type)
        'ExitValue = convert this value
        'ExitValUnits = for the exit value
        'JctElevLocationToUse = either 1 (connected pipe 1) or 2 (connected pipe 2) (NOTE: not the After elevation value since that is only for adjusted elev.)
        Dim JctElevation, LocalExitPressure As Single, PipeIndex As Integer
        If (UnitsExist(ExitValUnits)) Then
            Select Case ExitValType
                Case PressureTypeEnum.TYPE_HGL
                    'HGL
                    PipeIndex = JctObj(JctIndex).PipeIndex(Connected_Pipe.P1)
                    LocalExitPressure = ExitValue * Convert_To_Feet(ExitValUnits) 'not pressure yet! But need value in feet before changing to pressure
                    If ComponentData.SystemData.VariableGExists Then
                        ' Despite its name, JctElevation here holds the ambient pressure at the
                        ' junction's elevation, not an elevation.
                        JctElevation = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(JctElevLocationToUse), 0)
                        ' With variable gravity, only the head above the junction is turned into
                        ' pressure and the ambient pressure there is added. Example: HGL 120 ft,
                        ' elevation 20 ft, HToP 0.433 gives 100 * 0.433 = 43.3 plus ambient. HToP
                        ' always comes from the pipe on connection P1, whichever elevation
                        ' location is used.
                        LocalExitPressure = ((LocalExitPressure - JctObj(JctIndex).JctElevation(JctElevLocationToUse)) * PipeObj(PipeIndex).HToP) + JctElevation
                    Else
                        ' Without variable gravity the whole head in feet is multiplied by HToP
                        ' and no ambient pressure is added.
                        LocalExitPressure = LocalExitPressure * PipeObj(PipeIndex).HToP
                    End If
                Case PressureTypeEnum.TYPE_PRESSURE
                    'Pressure
                    JctElevation = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(JctElevLocationToUse), 0)
                    ' The ambient pressure at the elevation is handed to ConvertPressure together
                    ' with the value and its units to produce the result.
                    LocalExitPressure = ConvertPressure(ExitValue, ExitValUnits, "", JctElevation)
            End Select
            Return LocalExitPressure
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Reports problems through ErrValue instead of raising an error: 1 for a junction that is not
    ''' an exit type, 0 otherwise.
    ''' </summary>
    Friend Sub GetJctBackOrExitPressure(JctIndex As Integer, ByRef JctPressPSIA As Single, ByRef ErrValue As Integer)
        'Variation of the GetJctBackPressure that returns errvalue instead of popping a message
        Dim retvalue As Single
        If Is_Exit_Type(JctIndex) = False Then
            ' Non-exit junctions get 14.696 psia as a fallback, so callers always receive a number
            ' and must check ErrValue.
            JctPressPSIA = 14.696 'PSIA to return
            ErrValue = 1
            Exit Sub
        End If
        ' Each junction type keeps its pressure in different fields. The pump passes elevation
        ' location 1 and the other types pass 2. A junction type not listed leaves retvalue at 0
        ' while ErrValue is still set to 0.
        Select Case JctObj(JctIndex).JctType
            Case JctType.Orifice
                With JctObj(JctIndex).JOrifice
                    retvalue = ConvertExitValueToPressure(JctIndex, CType(.BackPressureType, PressureTypeEnum), .BackPressure, .BackPressureUnits, 2)
                End With
            Case JctType.PumpType
                With JctObj(JctIndex).JPump
                    retvalue = ConvertExitValueToPressure(JctIndex, CType(.SubmergedPumpSurfaceType, PressureTypeEnum), .SubmergedPumpPressure, .SubmergedPumpPressureUnits, 1)
                End With
            Case JctType.Valve
                With JctObj(JctIndex).JValve
                    retvalue = ConvertExitValueToPressure(JctIndex, CType(.BackPressureType, PressureTypeEnum), .BackPressure, .BackPressureUnits, 2)
                End With
            Case JctType.ReliefValve
                With JctObj(JctIndex).JReliefValve
                    ' The relief valve takes its pressure type from CrackPressureType but its
                    ' value and units from the BackPressure fields.
                    retvalue = ConvertExitValueToPressure(JctIndex, CType(.CrackPressureType, PressureTypeEnum), .BackPressure, .BackPressureUnits, 2)
                End With
            Case JctType.SprayNozzle
                'spray nozzle has 2 independent pressures used for calculations. Should not need this routine for spray
                With JctObj(JctIndex).JSpray
                    retvalue = ConvertExitValueToPressure(JctIndex, CType(.ExitPressureType, PressureTypeEnum), .ExitPressure, .ExitPressureUnits, 2)
                End With
        End Select
        JctPressPSIA = retvalue
        ErrValue = 0
    End Sub

    ''' <summary>
    ''' HGL types use the length display unit and pressure types use the pressure display unit. Any
    ''' other type returns the passed unit unchanged.
    ''' </summary>
    Friend Function GetCustomDisplayUnitFromPressureType(PressureType As PressureTypeEnum, AFTUnit As String) As String
        Select Case PressureType
            Case GlobalDeclarations.PressureTypeEnum.TYPE_HGL
                Return GetCustomDisplayUnit(GetCustomDisplayUnitEnum.CustomDisplayUnit_Length, AFTUnit)
            Case GlobalDeclarations.PressureTypeEnum.TYPE_PRESSURE
                Return GetCustomDisplayUnit(GetCustomDisplayUnitEnum.CustomDisplayUnit_Pressure, AFTUnit)
        End Select
        Return AFTUnit
    End Function
    ''' <summary>
    ''' Volume flow, mass flow and velocity each look up their own display-unit category. Any other
    ''' flow type returns the passed unit unchanged.
    ''' </summary>
    Friend Function GetCustomDisplayUnitFromFlowType(FlowType As FlowTypeEnum, AFTUnit As String) As String
        Select Case FlowType
            Case GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW
                Return GetCustomDisplayUnit(GetCustomDisplayUnitEnum.CustomDisplayUnit_VolumeFlow, AFTUnit)
            Case GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW
                Return GetCustomDisplayUnit(GetCustomDisplayUnitEnum.CustomDisplayUnit_MassFlow, AFTUnit)
            Case GlobalDeclarations.FlowTypeEnum.TYPE_VELOCITY
                Return GetCustomDisplayUnit(GetCustomDisplayUnitEnum.CustomDisplayUnit_Velocity, AFTUnit)
        End Select
        Return AFTUnit
    End Function

    ''' <summary>
    ''' Members take values 0 for D through 13 for T, matching the index used by the two orifice
    ''' functions. MaxValue is an alias of T, 13, not an extra member.
    ''' </summary>
    Friend Enum api526DesignationEnum
        D
        E
        F
        G
        H
        J
        K
        L
        M
        N
        P
        Q
        R
        T
        MaxValue = T
    End Enum

    ''' <summary>
    ''' Max is an alias of UserSpecified, 1, so the enum has two distinct values.
    ''' </summary>
    Friend Enum effectiveorfareaSourceEnum
        API526
        UserSpecified
        Max = UserSpecified
    End Enum

    ''' <summary>
    ''' Exposes an edit form's common junction controls and state through a common set of members.
    ''' Each implementing form returns its own controls, so shared code can read and set them
    ''' without knowing the form class.
    ''' </summary>
    Friend Interface iCommonJunctionForm
        Sub cSetupFormBeforeLoad()
        Sub cShowCustomJctEdit(ByRef CustomIndex As Integer)
        Property cJumpToPipeIndex As Integer
        Property cJumpToJctIndex As Integer
        ReadOnly Property cTXT_Elevation As TextBox
        ReadOnly Property cCMB_ElevationUnits As UnitComboBox
        ReadOnly Property cCHK_ElevationSame As CheckBox
        ReadOnly Property cTXT_InitialPressure As TextBox
        ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox
        ReadOnly Property cTXT_InitialTemperature As TextBox
        ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox
        ReadOnly Property cTXT_ElevationOut As TextBox
        ReadOnly Property cCMB_IconSize As RENVEVIAComboBox
        ReadOnly Property cTXT_Notes As TextBox
        ReadOnly Property cTab_Specs As RENVEVIATabPage
        ReadOnly Property cLBL_InitialTemperature As Label
        ReadOnly Property cCHK_DisplayNumber As CheckBox
        ReadOnly Property cCHK_DisplayName As CheckBox
        ReadOnly Property cIMG_Icon As PictureBox
        ReadOnly Property cFRM_Icon As GroupBox
        ReadOnly Property cCHK_DefaultIconSize As CheckBox
        ReadOnly Property cLBL_IconSize As Label

        ReadOnly Property cTXT_DesignFactorJct As TextBox
        ReadOnly Property cOPT_InitialPressureHead As RadioButton
        ReadOnly Property cOPT_InitialPressurePressure As RadioButton

        ReadOnly Property cOPT_ApplyTransientNone As RadioButton
        ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton
        ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton

        ReadOnly Property cOPT_SpecialCondition_None As RadioButton
        ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton
        ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton
        ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton

        ReadOnly Property cTXT_JctNumber As TextBox
        Property cCurrentJctIndex As Integer

        ReadOnly Property cCMB_Name As RENVEVIAComboBox
        Property cFormUsage As specwinUsageEnum
        Property cRawDataFileName As String
        ReadOnly Property cCMB_CustomList As RENVEVIAComboBox

        ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox
        ReadOnly Property cTXT_UserBaseArea As TextBox
        ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox
        ReadOnly Property cTXT_BaseArea As TextBox

        ReadOnly Property cLBL_ConnectedPipe_Upstream As Label
        ReadOnly Property cLBL_ConnectedPipe_Downstream As Label
        ReadOnly Property cFormJCTObj As JunctionCommon

        ReadOnly Property cBTN_Constants As Button

        ReadOnly Property cTXT_Loss As TextBox
        ReadOnly Property cLBL_Loss As Label

    End Interface

    ''' <summary>
    ''' Controls for the gas properties used during filling and draining, exposed by forms that
    ''' implement this interface in addition to the common junction one.
    ''' </summary>
    Friend Interface iFillingDraining
        'TO/FROM GAS DURING FILLING AND DRAINING
        ReadOnly Property cFRM_FillingDrainingVentProperties As GroupBox
        ReadOnly Property cCHK_FillingDrainingVentProperties As CheckBox
        ReadOnly Property cTXT_FillingDrainingGasCdA As TextBox
        ReadOnly Property cCMB_FillingDrainingGasCdAUnits As UnitComboBox
        ReadOnly Property cTXT_FillingDrainingGasTemperature As TextBox
        ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits As UnitComboBox


    End Interface


    ''' <summary>
    ''' Members a form exposes to show and edit a junction's curve data: graph, raw data set,
    ''' loss-model frame, equation image and constants grid.
    ''' </summary>
    Friend Interface iSpecWinCurveData
        ReadOnly Property cGRA_Curve As RENVEVIAGraph
        Property cTempRawDataObj As RawDataSet
        ReadOnly Property cFRM_LossModel As GroupBox
        ReadOnly Property cIMG_Equation As PictureBox
        ReadOnly Property cTXT_MaxAxisValue As TextBox
        ReadOnly Property cBTN_UpdateGraph As Button
        ReadOnly Property cFormJctObj As JunctionCommon
        ReadOnly Property cGRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

    End Interface

    ''' <summary>
    ''' Members a form exposes for its loss-multiplier grid and related labels and unit combo. The
    ''' label and combo are settable properties, unlike most members of the other interfaces.
    ''' </summary>
    Friend Interface iSpecWinOptimization
        ReadOnly Property cGRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Property cLBL_OptionalColor As Label
        Property cCMB_MultiplierDiameterUnits As UnitComboBox
        Property cLBL_ConnectedPipe_Upstream As Label
    End Interface

End Module
