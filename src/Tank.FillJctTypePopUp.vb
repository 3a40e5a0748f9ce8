' Builds the text lines shown in a tank junction's type pop-up. The tank's settings are checked in
' a fixed order, and each line that is shown is written into two parallel arrays, display text and
' a numeric ID, at the position held by one shared counter. With TypeFlag = 2, most settings that
' have no units or no value still appear, with a placeholder, instead of being skipped. Which
' lines appear also depends on XTSEnabled, the application number, TankType, AbsoluteTime and the
' sizing options. The line count is stored in NumJctTypePopUpLines and the text array is returned,
' so a caller needs both to read the result.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraBars


Imports System.Numerics

Imports System.Windows

Partial Friend Class Tank
	
	'Junction type - Tank (Reservoir)

	Public NumJctTypePopUpLines As Integer
''' <summary>
''' Returns the text array as an Object and sets NumJctTypePopUpLines as a side effect, so a caller
''' should read that field after this call returns. TypeFlag = 2 selects the fuller listing, in
''' which unset items are shown with placeholders.
''' </summary>
Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
    ' When EXE_Mode is set, a runtime error moves on to the next statement instead of ending the
    ' function, so a failing lookup can leave one line incomplete while the rest are still built.
    If EXE_Mode Then On Error Resume Next
    Dim TransStr1, TransStr2 As String
    Dim DefltStr As String
    Dim NumStringLines As Integer
    Dim usStrTemp() As String
    Dim usStrIDTemp() As Integer

    ' The arrays below are sized 0 to MaxCustPopUpLines, so at most 40 lines fit, because index 0
    ' is never written.
    Const MaxCustPopUpLines As Integer = 40

    ' The counter is incremented before each write, so lines sit at indices 1 through
    ' NumStringLines and slot 0 stays empty.
    ReDim usStrTemp(MaxCustPopUpLines)
    ReDim usStrIDTemp(MaxCustPopUpLines)

    ' Placeholder for missing values. Most such lines appear only when TypeFlag = 2.
    DefltStr = "Unspecified"

    NumStringLines = 0
    'Reservoir Type
    If XTSEnabled Then
        NumStringLines = NumStringLines + 1
        ' IDs are not unique across lines: 114 also tags the later Tank Model line, and 119 tags
        ' up to two tank area lines.
        usStrIDTemp(NumStringLines) = 114
        usStrTemp(NumStringLines) = "Reservoir Type: " & GetTankTypeText(TankType)
    End If

    'Known Parameters Initially
    If XTSEnabled Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 116
        usStrTemp(NumStringLines) = "Known Parameters Initially: "
        ' Values 0, 2 and 1 map to the three texts. Any other value leaves only the "Known
        ' Parameters Initially: " prefix on the line.
        Select Case KnownParametersInitially
            Case 0
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) & "Liquid Level and Surface Pressure"
            Case 2
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) & "Liquid Level Known, Surface Pressure To Be Calculated"
            Case 1
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) & "Surface Pressure Known, Liquid Level To Be Calculated"
        End Select
    End If

    ' The fluid line is added in every case, with the trimmed name or with the placeholder,
    ' whatever TypeFlag is.
    If Not EmptyString(FluidName) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 110
        usStrTemp(NumStringLines) = "Fluid= " & FluidName.Trim()
    Else
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 110
        usStrTemp(NumStringLines) = "Fluid= " & DefltStr
    End If
    ' This pattern repeats throughout: if units are set, the value is shown with its display unit.
    ' If not, a placeholder line is added only when TypeFlag = 2, and otherwise the item is left
    ' out.
    If UnitsExist(SurfacePressureUnits) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 103
        usStrTemp(NumStringLines) = "Pressure= " & ToSTR(SurfacePressure) & " " & GetCustomDisplayUnit(eUnitType.ePressureGauge, SurfacePressureUnits)
    Else
        If TypeFlag = 2 Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 103
            usStrTemp(NumStringLines) = "Pressure= " & DefltStr
        End If
    End If
    If UnitsExist(TemperatureUnits) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 105
        usStrTemp(NumStringLines) = "Temperature= " & ToSTR(Temperature) & " " & GetCustomDisplayUnit(eUnitType.eTemperature, TemperatureUnits)
    Else
        ' The temperature placeholder also requires heat transfer to be modeled, so TypeFlag = 2
        ' alone does not add it.
        If TypeFlag = 2 And IsHeatTransferModeled() Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 105
            usStrTemp(NumStringLines) = "Temperature= " & DefltStr
        End If
    End If
    ' ArrowNET always gets the tank model lines, while Mercury gets them only when XTSEnabled is
    ' set.
    If GetAppNumber("") = eAppID.RENVEVIA_ArrowNET OrElse (GetAppNumber("") = eAppID.RENVEVIA_Mercury AndAlso XTSEnabled) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 114
        ' TankType 0 reads "Infinite" and any other value reads "Finite", but the finite-tank
        ' details below are added only for TankType = 2. A TankType of 1 therefore shows "Finite"
        ' with no details.
        usStrTemp(NumStringLines) = "Tank Model= " & If(TankType = 0, "Infinite", "Finite")
        If TankType = 2 Then
            If UnitsExist(InitialTankVolume_Units) Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 132
                usStrTemp(NumStringLines) = "Volume= " & ToSTR(InitialTankVolume) & " " & GetCustomDisplayUnit(eUnitType.eVolume, InitialTankVolume_Units)
            Else
                If TypeFlag = 2 Then
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 132
                    usStrTemp(NumStringLines) = "Volume= " & DefltStr
                End If
            End If

            ' This thermodynamics line is always counted once TankType = 2. Its text comes from
            ' the four enum cases.
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 133
            Select Case FiniteTankThermodynamics
                Case FiniteTankThermodynamicType.Adiabatic
                    usStrTemp(NumStringLines) = "Thermodynamics= Adiabatic"
                Case FiniteTankThermodynamicType.Isothermal
                    usStrTemp(NumStringLines) = "Thermodynamics= Isothermal"
                Case FiniteTankThermodynamicType.KnownHeatAndVolume
                    usStrTemp(NumStringLines) = "Thermodynamics= Known Heat and Volume"
                Case FiniteTankThermodynamicType.UniformHeatTransferCoefficient
                    usStrTemp(NumStringLines) = "Thermodynamics= Uniform Heat Transfer Coefficient"
            End Select

            If UnitsExist(FiniteTankHeat_Units) Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 135
                usStrTemp(NumStringLines) = "Heat Units= " & GetCustomDisplayUnit(eUnitType.eExternalHeatRate, FiniteTankHeat_Units)
            Else
                If TypeFlag = 2 Then
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 135
                    usStrTemp(NumStringLines) = "Heat Units= " & DefltStr
                End If
            End If

            ' KnownInitialConditions chooses between "Known" and "Calculated". This line is always
            ' added for TankType = 2.
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 136
            If KnownInitialConditions Then
                usStrTemp(NumStringLines) = "Initial Conditions= Known"
            Else
                usStrTemp(NumStringLines) = "Initial Conditions= Calculated"
            End If
        End If
    End If
    ' Shown when heat transfer is modeled or in the full listing, except for Mercury with
    ' XTSEnabled. BalanceEnergy = -1 is VB's True and reads as ON, and any other value reads as
    ' OFF.
    If (IsHeatTransferModeled() Or TypeFlag = 2) And Not (GetAppNumber("") = eAppID.RENVEVIA_Mercury And XTSEnabled) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 106
        If BalanceEnergy = -1 Then
            usStrTemp(NumStringLines) = "Energy Balance= ON"
        Else
            usStrTemp(NumStringLines) = "Energy Balance= OFF"
        End If
    End If
    ' Added only in the full listing, with the same Mercury and XTS exclusion as the energy line.
    ' ON or OFF is chosen from BalanceEnergy.
    If TypeFlag = 2 And Not (GetAppNumber("") = eAppID.RENVEVIA_Mercury And XTSEnabled) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 107
        If BalanceEnergy = -1 Then
            usStrTemp(NumStringLines) = "Concentration Balance= ON"
        Else
            usStrTemp(NumStringLines) = "Concentration Balance= OFF"
        End If
    End If

    'If not infinite go on
    If XTSEnabled Then
        ' Tank geometry is shown only for a finite tank (TankType >= 1). Because the Else branch
        ' also runs when units exist but TankType = 0, an infinite tank with TypeFlag = 2 shows
        ' "Unspecified" even if its elevation has units.
        If UnitsExist(TankElevationBottomUnits) And TankType >= 1 Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 117
            usStrTemp(NumStringLines) = "Tank Bottom Elevation= " & ToSTR(TankElevationBottom) & " " & GetCustomDisplayUnit(eUnitType.eLinear, TankElevationBottomUnits)
        Else
            If TypeFlag = 2 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 117
                usStrTemp(NumStringLines) = "Tank Bottom Elevation= " & DefltStr
            End If
        End If

        If UnitsExist(TankHeightUnits) And TankType >= 1 Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 118
            usStrTemp(NumStringLines) = "Tank Height= " & ToSTR(TankHeight) & " " & GetCustomDisplayUnit(eUnitType.eLinear, TankHeightUnits)
        Else
            If TypeFlag = 2 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 118
                usStrTemp(NumStringLines) = "Tank Height= " & DefltStr
            End If
        End If
        ' Non-uniform area data takes priority over a single area value. It adds two lines, both
        ' with ID 119: the mode, and whether mvarTankVolumeData holds any points.
        If UseTankVolumeData > 0 And TankType >= 1 Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 119
            usStrTemp(NumStringLines) = "Non-Uniform Tank Area"
            'Check to see if Tank volume data has been especially input
            If mvarTankVolumeData.NumDataPoints > 0 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 119
                usStrTemp(NumStringLines) = "Tank Area Data Exists"
            Else
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 119
                usStrTemp(NumStringLines) = "Tank Area Data Does Not Exist"
            End If
        Else
            If UnitsExist(TankAreaUnits) And TankType >= 1 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 119
                usStrTemp(NumStringLines) = "Tank Area= " & ToSTR(TankArea) & " " & GetCustomDisplayUnit(eUnitType.eArea, TankAreaUnits)
            Else
                If TypeFlag = 2 Then
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 119
                    ' The placeholder here reads "None" rather than DefltStr.
                    usStrTemp(NumStringLines) = "Tank Area = None"
                End If
            End If
        End If

        ' With Option Strict Off, 1 And True is 1 And -1 = 1 (nonzero) and 1 And False is 0, so
        ' this test comes down to TankType = 2.
        If 1 And (TankType = 2) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 120
            usStrTemp(NumStringLines) = "Polytropic Constant= " & ToSTR(PolytropicConstant)
        Else
            If TypeFlag = 2 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 120
                usStrTemp(NumStringLines) = "Polytropic Constant= " & DefltStr
            End If
        End If

        ' The pressure limits, like the polytropic constant, are shown only when TankType = 2.
        If UnitsExist(PressureMaxUnits) And (TankType = 2) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 130
            usStrTemp(NumStringLines) = "Maximum Pressure= " & ToSTR(PressureMax) & " " & GetCustomDisplayUnit(eUnitType.ePressureGauge, PressureMaxUnits)
        Else
            If TypeFlag = 2 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 130
                usStrTemp(NumStringLines) = "Maximum Pressure= " & DefltStr
            End If
        End If

        If UnitsExist(PressureMinUnits) And (TankType = 2) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 131
            usStrTemp(NumStringLines) = "Minimum Pressure= " & ToSTR(PressureMin) & " " & GetCustomDisplayUnit(eUnitType.ePressureGauge, PressureMinUnits)
        Else
            If TypeFlag = 2 Then
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 131
                usStrTemp(NumStringLines) = "Minimum Pressure= " & DefltStr
            End If
        End If
    End If
    ' The full listing always adds a K factor entry, and it shows no value.
    If TypeFlag = 2 Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 108
        usStrTemp(NumStringLines) = "K Factor Data"
    End If

    ' TransStr1 and TransStr2 are assigned only through this call, and they supply the event texts
    ' used below.
    GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue,
                                  mvarEventValueUnits, mvarEventFirstLocation,
                                  mvarEventFirstObject, mvarEventSecondLocation,
                                  mvarEventSecondObject, TransStr1, TransStr2)

    'First Event for transient to occur
    If (TypeFlag = 2) Or (AbsoluteTime >= 1) And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0) Then
        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 128
        If mvarEventParameter(0) < 0 Then
            If TypeFlag = 2 Then
                usStrTemp(NumStringLines) = "First Event = Unspecified"
            End If
        Else
            usStrTemp(NumStringLines) = "First Event = " & TransStr1
        End If

        'Second Event for transient to occur
        If (AbsoluteTime >= 2) Or (TypeFlag = 2) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 129
            If mvarEventParameter(1) < 0 Then
                If TypeFlag = 2 Then
                    usStrTemp(NumStringLines) = "Second Event = Unspecified"
                End If
            Else
                usStrTemp(NumStringLines) = "Second Event = " & TransStr2
            End If

        End If
    End If
    ' VB Or evaluates every operand, so all four YDataVaries flags are read. The block runs if any
    ' transient data varies at index 1 or 2, or if TypeFlag = 2.
    If mvarTransientData(0).YDataVaries(1) _
    Or mvarTransientData(0).YDataVaries(2) _
    Or mvarTransientData(1).YDataVaries(1) _
    Or mvarTransientData(1).YDataVaries(2) _
    Or TypeFlag = 2 Then
        ' The transient model line is left out for both Mercury and ArrowNET. The initiation lines
        ' that follow are still added.
        If Not (GetAppNumber("") = eAppID.RENVEVIA_Mercury) And Not (GetAppNumber("") = eAppID.RENVEVIA_ArrowNET) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 121
            usStrTemp(NumStringLines) = "Transient Model: "
            ' AbsoluteTime drives both this model text and the initiation text below. Values 0 to
            ' 3 are mapped, and any other value leaves only the prefix.
            Select Case AbsoluteTime
                Case 0
                    usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + "None"
                Case 1
                    usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + "Liquid Surface Elevation"
                Case 2
                    usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + "Surface Pressure"
                Case 3
                    usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + "Relief Pressure"
            End Select
        End If

        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 127
        Select Case AbsoluteTime
            Case 0
                usStrTemp(NumStringLines) = "Transient Initiation: Start Time"
            Case 1
                usStrTemp(NumStringLines) = "Transient Initiation: Single Event"
            Case 2
                usStrTemp(NumStringLines) = "Transient Initiation: Cyclic Dual Events"
            Case 3
                usStrTemp(NumStringLines) = "Transient Initiation: Sequential Dual Events"
        End Select

        NumStringLines = NumStringLines + 1
        usStrIDTemp(NumStringLines) = 122
        usStrTemp(NumStringLines) = "First Transient Data"
        ' "Exists" is based only on the first transient data set varying at index 1 or 2.
        If mvarTransientData(0).YDataVaries(1) _
        Or mvarTransientData(0).YDataVaries(2) Then
            usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + " = Exists"
        Else
            usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + " = Unspecified"
        End If

        ' Same rule as for the second event: it is shown for the dual-event modes (AbsoluteTime >=
        ' 2) or in the full listing.
        If (AbsoluteTime >= 2) Or (TypeFlag = 2) Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 123
            usStrTemp(NumStringLines) = "Second Transient Data"
            If mvarTransientData(1).YDataVaries(1) _
            Or mvarTransientData(1).YDataVaries(2) Then
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + " = Exists"
            Else
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) + " = Unspecified"
            End If
        End If

        If TypeFlag = 2 Then
            NumStringLines = NumStringLines + 1
            usStrIDTemp(NumStringLines) = 126
            usStrTemp(NumStringLines) = "Repeat Transient= "
            ' The answer is "Yes" if either repeat flag is set.
            If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) & "Yes"
            Else
                usStrTemp(NumStringLines) = usStrTemp(NumStringLines) & "No"
            End If
        End If

        ' Condition 0 appears only in the full listing, condition 1 is always listed, and any
        ' other value adds no line.
        Select Case TransientSpecialCondition
            Case 0
                If TypeFlag = 2 Then
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 125
                    usStrTemp(NumStringLines) = "Transient Special Condition: None"
                End If
            Case 1
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 125
                usStrTemp(NumStringLines) = "Transient Special Condition: Ignore Data"
        End Select
    End If

    'Check if sizing level is known
    If IsAutomatedSizingUsedAny() Then
        ' 5 means sized, 3 means cost used in sizing, and 2 means cost report only. Any other flag
        ' value reads as no sizing.
        Select Case mvarOptimizeFlag
            Case 5
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 112
                usStrTemp(NumStringLines) = "Sizing Level= Sized"
            Case 2, 3
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 112
                If mvarOptimizeFlag = 3 Then
                    usStrTemp(NumStringLines) = "Sizing Level= CostUsed in Sizing"
                Else
                    usStrTemp(NumStringLines) = "Sizing Level= Cost Report Only"
                End If
            Case Else
                NumStringLines = NumStringLines + 1
                usStrIDTemp(NumStringLines) = 112
                usStrTemp(NumStringLines) = "Sizing Level= None"
        End Select
    Else
        ' When automated sizing is not used, the cost line appears only if full cost information
        ' is shown. Flag 2 means the report is included, and every other value means it is not.
        If ShowFullCostInfo() Then
            Select Case mvarOptimizeFlag
                Case 2
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 112
                    usStrTemp(NumStringLines) = "Cost Report= Included"
                Case Else
                    NumStringLines = NumStringLines + 1
                    usStrIDTemp(NumStringLines) = 112
                    usStrTemp(NumStringLines) = "Cost Report= Not Included"
            End Select
        End If
    End If

    ' The count is stored before returning because the returned array always has 41 slots and does
    ' not show how many are filled.
    NumJctTypePopUpLines = NumStringLines

    ' Entries past NumStringLines are left unassigned, so a caller should read only indices 1
    ' through NumJctTypePopUpLines.
    FillJctTypePopUp = usStrTemp

End Function
	
End Class
