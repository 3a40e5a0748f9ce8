Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars
Imports EGIS.ShapeFileLib
Imports System.IO

Partial Friend Class Pump


    ''' <summary>
    ''' Reads the pump's fields from DataString in a fixed order, starting at IPos and leaving IPos
    ''' just past the last field read. Every Get call, discarded reads included, must stay in step
    ''' with the order in which the string was written, or every field after it shifts.
    ''' DataStringVersion gates the fields added later, and CustomJctDataOnly skips or discards the
    ''' fields that belong only to a placed junction. On Error Resume Next means a failing statement
    ''' is skipped and parsing carries on, so problems show up only through ErrFlag or default
    ''' values.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)

        ' reads in the string passed from the model file or the clipboard and
        ' initializes the object.  An error code is passed back:
        '   ErrFlag = 0 means no errors
        '   ErrFlag = 1 means not enough pipes for fitting specifications
        '   ErrFlag = 2 means a component type mismatch
        '   ErrFlag = 3 means an undefined fluid
        '   ErrFlag = 4 means error encountered in reading the model file
        '   ErrFlag = 5 means more fluids/motorproperties in the clipboard than will be used
        '   ErrFlag = 6 messages generated earlier in reading the model file.

        On Error Resume Next

        Dim X As String
        Dim Y As Integer
        Dim NewNumConfigs As Integer
        Dim Z As Single
        Dim OldLoadFlag As Boolean
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim dX As Double

        ' LoadFlag stays True while the fields are assigned. It is set False only for
        ' UpdateControlSettings and InitializeSolverVariables, then restored to the caller's
        ' value.
        OldLoadFlag = LoadFlag
        LoadFlag = True

        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        PumpType = Y

        'Changed in Arrow v3.5.  If PumpType = 6, set it to 5 to consolidate positive displacement pumps
        'into a single category
        If PumpType = 6 Then PumpType = 5

        ' The first integer here is read and dropped. Its slot must still be consumed.
        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        GetSingleData(DataString, IPos, SepType, Z, ErrFlag)

        DesignFlowHead = Z
        GetStringData(DataString, IPos, SepType, X, ErrFlag)
        DesignFlowHeadUnits = X

        GetIntegerData(DataString, IPos, SepType, Stagnation, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)

        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag)

        'Code added in 8.5p2 to update percentage suction pressuretype in versions prior to v6.9p2 and 8.0 to
        'the new value (1->8)
        If DataStringVersion <= 13 Then
            ' Only strings from a classic app at version 9.0 with "Percent" units have their
            ' pressure type moved to 8.
            If Not String.IsNullOrEmpty(PrevAppVersion) And PressureType = 1 Then
                If GetAppNumber(PrevAppVersion) = appNumbers.appNumberClassic And GetAppVersion(PrevAppVersion) = 9.0! Then
                    If PressureUnits = "Percent" Then PressureType = 8
                End If
            End If
        End If

        GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, PowerType, ErrFlag)
        GetStringData(DataString, IPos, SepType, PowerUnits, ErrFlag)

        ' Configurations are cleared first so AddPumpConfig fills slots from 1 and
        ' mvarPumpConfig(I) is the slot just added. A count of zero or less leaves no
        ' configurations.
        ClearConfigs()

        'Changed in Arrow v6.3.  Store current config separate from
        '  model default configuration, always read it
        GetIntegerData(DataString, IPos, SepType, CurrentConfig, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        NewNumConfigs = Y
        For I = 1 To NewNumConfigs
            AddPumpConfig()
            ' Each configuration parses its own fields and advances IPos past them.
            mvarPumpConfig(I).ParseData(DataString, IPos, SepType, DataStringVersion, ErrFlag)
        Next I

        GetSingleData(DataString, IPos, SepType, Speed, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, PumpState, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, CurrentSealDrag, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, NumSealDrags, ErrFlag)
        If NumSealDrags > 0 Then
            ' ReDim's upper bound is inclusive, so the arrays have NumSealDrags + 1 slots. Slot 0
            ' is not used.
            ReDim mvarSealDragName(NumSealDrags)
            ReDim mvarSealDrag(NumSealDrags)
            ReDim mvarSealDragUnits(NumSealDrags)
        End If
        For I = 1 To NumSealDrags
            GetStringData(DataString, IPos, SepType, X, ErrFlag)
            mvarSealDragName(I) = AddFluidComma(X)
            GetSingleData(DataString, IPos, SepType, mvarSealDrag(I), ErrFlag)
            'Changed in Arrow v10.0.  Made None first entry in pressurecoefficientunits array
            'to avoid link change when the user added support for a new pressure coefficient unit
            GetStringData(DataString, IPos, SepType, mvarSealDragUnits(I), ErrFlag)
        Next I

        GetSingleData(DataString, IPos, SepType, ShaftSize, ErrFlag)
        GetStringData(DataString, IPos, SepType, ShaftSizeUnits, ErrFlag)

        'Changed in Arrow v6.6.  Added variables MinImpellerDia, MaxImpellerDia, MaxMinImpellerDia to track impeller settings.
        GetSingleData(DataString, IPos, SepType, MaxImpellerDia, ErrFlag)
        GetSingleData(DataString, IPos, SepType, MinImpellerDia, ErrFlag)
        GetStringData(DataString, IPos, SepType, MaxMinImpellerDiaUnits, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        ' J keeps the first integer of this group. It is used only when converting version 0 and 1
        ' strings below.
        J = Y
        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        ControlType = Y
        GetSingleData(DataString, IPos, SepType, ControlValue, ErrFlag)
        GetStringData(DataString, IPos, SepType, ControlUnits, ErrFlag)

        'Changed in Arrow v9.1.  Added controlifexceeded
        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        ' A saved value of -1 means the field was missing. It is treated as 1 so it cannot be
        ' confused with a real 0.
        ControlIfExceeded = Y
        'Changed to allow using -1 for missing data on controlifexceeded.  Need a different value so it doesn't conflict with a value of 0
        If ControlIfExceeded = -1 Then ControlIfExceeded = 1

        'Sets control timing for old data strings
        If DataStringVersion <= 1 Then
            ' Maps the old control timing code held in J. A J of 1 with no control or type 1
            ' becomes type 4. A J of 2 with either becomes type 2. Other pairs keep their type. A
            ' J below 1 means no control at all.
            If J >= 1 Then
                If J = 1 And ControlType = ControlValueTypes.NoControl Then
                    ControlType = 4
                ElseIf J = 1 And ControlType = 1 Then
                    ControlType = 4
                ElseIf J = 2 And ControlType = ControlValueTypes.NoControl Then
                    ControlType = 2
                ElseIf J = 2 And ControlType = 1 Then
                    ControlType = 2
                End If

                ' In these old strings, any nonzero value here counts as 1.
                If ControlIfExceeded <> 0& Then ControlIfExceeded = 1
            Else
                ControlType = ControlValueTypes.NoControl
            End If
        End If

        'Changed in Arrow v9.2.  If the user chose a control type that uses control value units, but they're not there, make sure
        'the control type is set to no control before moving on to the next section that reads the control value units
        If UnitsExist(ControlUnits) = False Then ControlType = ControlValueTypes.NoControl

        GetIntegerData(DataString, IPos, SepType, RemoteJct, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, RemoteJctInOut, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, ViscosityCorrection, ErrFlag)

        'Changed in Arrow v9.0.  Read in additional data describing how pump
        'efficiency curve is specified
        GetIntegerData(DataString, IPos, SepType, MaxEfficiencyType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, MaxEfficiencyFlow, ErrFlag)
        GetStringData(DataString, IPos, SepType, MaxEfficiencyFlowUnits, ErrFlag)

        'Changed in Arrow v6.1.  Read in ThermalEffType 
        GetIntegerData(DataString, IPos, SepType, ThermalEffType, ErrFlag)

        GetSingleData(DataString, IPos, SepType, ThermalPercentage, ErrFlag)
        'If DataStringVersion = 0 then if makes sense to set this if an old Arrow file.  Otherwise leave it alone if it's
        'the clipboard
        If DataStringVersion = 0 Then
            ' Only version 0 strings turn a positive thermal percentage into constant efficiency.
            ' Newer strings keep the type that was read.
            If ThermalPercentage > 0! Then ThermalEffType = ThermalEffTypes.ConstantEfficiency
        End If

        GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
        ' A negative reference density type falls back to the density of water.
        If Y < 0 Then Y = refdensityEnum.DensityOfWater
        RefDensityType = Y
        GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
        GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag)

        'JCT only data starts here
        'Skip reading in this portion of the clipboard if we're reading in custom configs
        If CustomJctDataOnly = False Then
            ' A saved value of -1 becomes 0, and so does any other negative value.
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            'Model file may have a value of -1 for this variable.  If encountered,
            '  change it to zero.
            If mvarOptimizeFlag < 0 Then mvarOptimizeFlag = 0

            GetStringData(DataString, IPos, SepType, X, ErrFlag)
            PumpListName = AddFluidComma(X)
            GetIntegerData(DataString, IPos, SepType, LinkData, ErrFlag)

            ' K is the number of constraint names that follow. Zero or less reads none.
            GetIntegerData(DataString, IPos, SepType, K, ErrFlag)
            For I = 1 To K
                GetStringData(DataString, IPos, SepType, X, ErrFlag)
                X = AddFluidComma(X)
                AddConstraint(X)
            Next
        End If

        'Set nominal efficiency references
        GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
        NPSHRefElevation = Z

        GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
        NominalEfficiency = Z
        'Changed in Arrow v8.5p13.  If a number was saved in place of the units, treat the units as None
        GetStringData(DataString, IPos, SepType, X, ErrFlag)
        ' If a number was stored where units belong, for example "75", the units become "None". A
        ' real unit name such as "Percent" is kept. Double.TryParse uses the current culture's
        ' number format.
        If Double.TryParse(X, dX) Then
            NominalEfficiencyUnits = "None"
        Else
            NominalEfficiencyUnits = X
        End If

        GetSingleData(DataString, IPos, SepType, NominalNPSH, ErrFlag)
        GetStringData(DataString, IPos, SepType, X, ErrFlag)
        'Changed in Arrow v8.5p13.  If a number was saved in place of the units, treat the units as None
        If Double.TryParse(X, dX) Then
            NominalNPSHUnits = "None"
        Else
            NominalNPSHUnits = X
        End If

        If CustomJctDataOnly = False Then
            GetStringData(DataString, IPos, SepType, X, ErrFlag)
            JctCostDBDesc = AddFluidComma(X)
            'Old cost data, read and discarded
            If DataStringVersion <= 1 Then
                GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
                GetStringData(DataString, IPos, SepType, X, ErrFlag)

                GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
                GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
                GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
                GetStringData(DataString, IPos, SepType, X, ErrFlag)
                GetStringData(DataString, IPos, SepType, X, ErrFlag)
                GetStringData(DataString, IPos, SepType, X, ErrFlag)
                GetStringData(DataString, IPos, SepType, X, ErrFlag)
            End If
        End If

        GetIntegerData(DataString, IPos, SepType, ControlPressureStagnation, ErrFlag)

        'Read in motor and vfd efficiency data
        ClearAllMotorAndVFDEffData()
        ' Motor and VFD efficiency tables are read only when text remains and the string is not
        ' custom-only. Otherwise they stay cleared from the line above.
        If IPos < DataString.Length And CustomJctDataOnly = False Then
            mvarMotorEfficiency.ParseDataSetData(DataString, IPos, True)
            mvarVFDEfficiency.ParseDataSetData(DataString, IPos, True)
        End If

        If CustomJctDataOnly = False Then
            ' Y and Z are preset, so if a read leaves them untouched, NumPumps becomes 0 and
            ' ImpellerData becomes 1001.
            Y = 0
            GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
            NumPumps = Y

            Z = 1001!
            GetSingleData(DataString, IPos, SepType, Z, ErrFlag)
            ImpellerData = Z
        End If

        'Changed in Arrow v9.1.  Bug - any time separate time inputs are entered (typically starting in Arrow 4.01), it appends it to the
        'sheet's DataString, even if it's only used for 1 time period.  The code is trying to be backwards compatible, starting in Arrow
        'v4.01 I believe the Separate Time inputs are used for rotating equipment.  When using backwards compatibility code reading in the
        'TransientSpecialCondition variable, it should only be attempted for rotating equipment, not periodic operation.  Otherwise, it misreads
        'the transient numbers.
        If CustomJctDataOnly = False Then

            GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)

            'Model file may have data entered here that is not used.
            '  Version 3 must use it for storing the local pump number.
            '  Version 4 must use it for storing a sorting index.
            Y = TransientSpecialCondition
            GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
            TransientSpecialCondition = Y

            'Input Repeat parameters if defined
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            Y = AbsoluteTime
            GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
            AbsoluteTime = Y

            'Changed in Arrow v9.1.  Backward compatibility issue, if AbsoluteTime is 0, then eventparameter, eventoperator
            'parameters won't be read in correctly.  Keep reading in value in the file, but it won't be used, before reading
            'in the transient data.
            For I = 0 To 1
                GetIntegerData(DataString, IPos, SepType, mvarEventParameter(I), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventOperator(I), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarEventValue(I), ErrFlag)
                GetStringData(DataString, IPos, SepType, mvarEventValueUnits(I), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(I), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(I), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(I), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(I), ErrFlag)
            Next I

            'Number of special conditions is hard-coded to 2
            ClearAllTransientData(0, False)
            ' Both special-condition tables are cleared before parsing, so nothing from a previous
            ' load survives in either slot.
            mvarTransientData(0).ParseDataSetData(DataString, IPos, True)

            ClearAllTransientData(1, False)
            mvarTransientData(1).ParseDataSetData(DataString, IPos, True)

        End If

        If CustomJctDataOnly = False Then
            GetBooleanData(DataString, IPos, SepType, IntegralCheckValve, ErrFlag)
        End If


        'Initially set to "None" so we can detect this as blank in the case that a pre-v9.3 string is being read in
        'Now read it in
        ThermalPercentageUnits = "None"
        GetStringData(DataString, IPos, SepType, ThermalPercentageUnits, ErrFlag)
        'Change in Arrow v10.1.  If units don't exist in the model file or can't be read, reset the thermal settings
        If ThermalEffType > 0 And UnitsExist(ThermalPercentageUnits) = False Then
            ' have the thermal settings default to the old they pre 8.5 style.
            ThermalEffType = 0   ' pre 8.5 setting 
            ThermalPercentage = 0!
            ThermalPercentageUnits = "Percent" ' default this to the old setting
        End If

        'Changed in Arrow v10.0x96.  Attempt to read RatedPumpSpeedRPM
        If DataStringVersion >= 2 Then
            GetSingleData(DataString, IPos, SepType, RatedPumpSpeedRPM, ErrFlag)
        End If

        'Changed in Arrow v11.0.  Added in settling slurry effect type and parameters
        If DataStringVersion >= 3 Then
            GetIntegerData(DataString, IPos, SepType, SlurryFlowType, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, SlurryDerateMethod, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, SlurryDerateImpellerLink, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SlurryDerateImpellerSize, ErrFlag)
            GetStringData(DataString, IPos, SepType, SlurryDerateImpellerSizeUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SlurryDeratePercentFines, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, SlurryEffDeratingType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SlurryEffDeratingValue, ErrFlag)
        End If

        'Changed in Arrow v11.0.  Added submerged pump type information
        If DataStringVersion >= 4 Then
            GetIntegerData(DataString, IPos, SepType, SubmergedPump, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, SubmergedPumpSurfaceType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SubmergedPumpPressure, ErrFlag)
            GetStringData(DataString, IPos, SepType, SubmergedPumpPressureUnits, ErrFlag)

            'Changed in Arrow v11.0.  Added periodic input options
            GetIntegerData(DataString, IPos, SepType, Periodic, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, ChoppedSine, ErrFlag)
            GetSingleData(DataString, IPos, SepType, Frequency, ErrFlag)
            GetSingleData(DataString, IPos, SepType, Amplitude, ErrFlag)
            GetStringData(DataString, IPos, SepType, AmplitudeUnits, ErrFlag)

            'Changed in Arrow v11.0.  Added inertia and model type settings for four quadrant operation
            GetIntegerData(DataString, IPos, SepType, TransientModel, ErrFlag)
            ' The model type is still read to keep IPos aligned, but custom configs always load as
            ' Normal.
            If CustomJctDataOnly Then TransientModel = TransientModelTypes.Normal
            GetSingleData(DataString, IPos, SepType, Inertia, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, RatedSpeed, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
            FourQuadSource = Y
            GetIntegerData(DataString, IPos, SepType, Y, ErrFlag)
            NumAngleIncr = Y
            GetIntegerData(DataString, IPos, SepType, FourQuadDataAngleType, ErrFlag)
            ' Only angle types 0 and 1 are accepted. Anything else becomes 0.
            If FourQuadDataAngleType < 0 Or FourQuadDataAngleType > 1 Then
                FourQuadDataAngleType = 0
            End If
            FourQuadData.ClearAllXYData()
            ' The four-quadrant table is set up with two Y groups before its data is parsed.
            FourQuadData.ResetNumYGroups(2)
            FourQuadData.ParseDataSetData(DataString, IPos, True)

            If FourQuadSource > 0 Then
                Y = FourQuadSource
                ' Passing through -1 means the final assignment is never a same-value assignment,
                ' so whatever the property does when FourQuadSource changes runs even though the
                ' stored value ends up the same as what was read.
                FourQuadSource = -1
                FourQuadSource = Y
            End If

            'Changed in Arrow v9.4x7.  Added closure settings to custom configurations for transient models
            ' Changed in Arrow v11.0.  Removed settings for closevelocity and changed to be separate for closing and opening.
            If CustomJctDataOnly Then
                ' Older custom-config strings still hold the closing velocity fields. They are
                ' read only to move IPos past them and are then reset, because custom configs no
                ' longer carry these settings.
                If DataStringVersion < 13 Then
                    GetSingleData(DataString, IPos, SepType, CloseVelocity, ErrFlag)
                    GetStringData(DataString, IPos, SepType, CloseVelocityUnits, ErrFlag)
                    CloseVelocity = 0.0
                    CloseVelocityUnits = "None"
                End If
            Else
                GetSingleData(DataString, IPos, SepType, CloseVelocity, ErrFlag)
                GetStringData(DataString, IPos, SepType, CloseVelocityUnits, ErrFlag)
            End If

            GetBooleanData(DataString, IPos, SepType, BackwardsRotationAllowed, ErrFlag)

            'Using delta pressure data only for closing, so set all values to zero/none in case no value is saved in the configuration
            DeltaPressureType = ComponentData.ParameterData.PressureType
            If DeltaPressureType = PressureTypes.Gauge_Pressure Then
                DeltaPressure = 0.0
                DeltaPressureUnits = ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.eParameterUnitSettings.Pressure)
            ElseIf DeltaPressureType = PressureTypes.Differential_Pressure Then
                DeltaPressure = 0.0
                DeltaPressureUnits = ComponentData.ParameterData.PreferredUnits(GlobalDeclarations.eParameterUnitSettings.DeltaPressure)
            End If

            If CustomJctDataOnly Then
                ' Same pattern as the closing velocity fields above: old custom strings are
                ' consumed to keep IPos aligned, then reset to the parameter pressure type, zero
                ' and "None".
                If DataStringVersion < 13 Then
                    ' Changed in Arrow v11.0.  Removed settings for deltapressureunits and changed to be separate for closing and opening.
                    GetIntegerData(DataString, IPos, SepType, DeltaPressureType, ErrFlag)
                    GetSingleData(DataString, IPos, SepType, DeltaPressure, ErrFlag)
                    GetStringData(DataString, IPos, SepType, DeltaPressureUnits, ErrFlag)
                    DeltaPressureType = ComponentData.ParameterData.PressureType
                    DeltaPressure = 0.0
                    DeltaPressureUnits = "None"
                End If
            Else
                GetIntegerData(DataString, IPos, SepType, DeltaPressureType, ErrFlag)
                GetSingleData(DataString, IPos, SepType, DeltaPressure, ErrFlag)
                GetStringData(DataString, IPos, SepType, DeltaPressureUnits, ErrFlag)
            End If

        Else
            ' Strings older than version 4 have no transient model fields, so the model is set to
            ' 1 and cleared.
            TransientModel = 1
            CheckAndClearTransientModel()
        End If

        'Changed in Arrow v9.5.  Added user specified pump settings for Hsu wave speed model.
        If DataStringVersion >= 5 Then
            GetSingleData(DataString, IPos, SepType, UserPumpCH, ErrFlag)
            GetSingleData(DataString, IPos, SepType, UserPumpCQ, ErrFlag)
            GetSingleData(DataString, IPos, SepType, UserPumpCE, ErrFlag)
        End If


        'Changed in Arrow v13.x8.  Added in interface for entering InertiaEstimate data
        If DataStringVersion >= 6 Then
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_RatedSpeed, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_RatedHead, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaEstimate_RatedHeadUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_RatedFlow, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaEstimate_RatedFlowUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_RatedEff, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaEstimate_RatedEffUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_FluidDensity, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaEstimate_FluidDensityUnits, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, InertiaEstimate_UseSystemProperties, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, FourQuadRatedConditions, ErrFlag)
        End If

        'Changed in Arrow v14.1.  Added submerged pump temperature setting
        If DataStringVersion >= 7 Then
            GetSingleData(DataString, IPos, SepType, SubmergedPumpTemperature, ErrFlag)
            GetStringData(DataString, IPos, SepType, SubmergedPumpTemperatureUnits, ErrFlag)
        End If

        'Changed in Arrow v10.0x95.  Read in turndown specifications
        If DataStringVersion = 9 Or DataStringVersion = 10 Then
            Dim tempTurndownType As Integer
            Dim tempPORUpper As Single
            Dim tempPORLower As Single
            Dim tempAORLowFlowFullSpeed As Single
            Dim tempAORLowFlowMinSpeed As Single
            Dim tempAORHighFlowFullSpeed As Single
            Dim tempAORHighFlowMinSpeed As Single
            Dim tempAORUnits As String
            GetIntegerData(DataString, IPos, SepType, tempTurndownType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempPORUpper, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempPORLower, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempAORLowFlowFullSpeed, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempAORLowFlowMinSpeed, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempAORHighFlowFullSpeed, ErrFlag)
            GetSingleData(DataString, IPos, SepType, tempAORHighFlowMinSpeed, ErrFlag)
            GetStringData(DataString, IPos, SepType, tempAORUnits, ErrFlag)

            ' This loop runs over mvarNumConfigs, so it covers only the configurations actually
            ' added by the loop above.
            For I = 1 To mvarNumConfigs
                With mvarPumpConfig(I)
                    .PORSourceType = tempTurndownType
                    .PORUpper = tempPORUpper
                    .PORLower = tempPORLower
                    .AORLowFlowFullSpeed = tempAORLowFlowFullSpeed
                    .AORLowFlowMinSpeed = tempAORLowFlowMinSpeed
                    .AORHighFlowFullSpeed = tempAORHighFlowFullSpeed
                    .AORHighFlowMinSpeed = tempAORHighFlowMinSpeed
                    .AORFlowUnits = tempAORUnits
                End With
            Next I
        End If

        If DataStringVersion >= 9 Then
            GetSingleData(DataString, IPos, SepType, MinPumpSpeed, ErrFlag)
            GetStringData(DataString, IPos, SepType, PipingGroup, ErrFlag)
        End If

        'Changed in Arrow v13.x4.  Added different categories of pumps
        If DataStringVersion >= 10 Then
            GetIntegerData(DataString, IPos, SepType, PumpCategory, ErrFlag)
            ' Category 1 is not kept for pump types 5 or 0. Those pumps drop back to category 0.
            If PumpType = 5 And PumpCategory = 1 Then
                PumpCategory = 0
            ElseIf PumpType = 0 And PumpCategory = 1 Then
                PumpCategory = 0
            End If
            GetIntegerData(DataString, IPos, SepType, UpstreamJctForTakeoffCalcs, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, DownstreamJctForTakeoffCalcs, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, CalcPDAccHead, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, PDAccHead_PumpType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PDAccHead_C, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, PDAccHead_FluidType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PDAccHead_K, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PDAccHead_SpeedRPM, ErrFlag)
        End If

        'Changed in Arrow v14.1.  Added positive displacement pump information
        If DataStringVersion >= 12 Then

            If CustomJctDataOnly Then
                If DataStringVersion < 13 Then
                    ' Old custom strings are read to advance IPos, then reverse flow is forced to
                    ' Prevention_Disallowed.
                    GetIntegerData(DataString, IPos, SepType, ReverseFlowAllowed, ErrFlag)
                    If CustomJctDataOnly Then ReverseFlowAllowed = ReverseFlowTypes.Prevention_Disallowed
                End If
            Else
                GetIntegerData(DataString, IPos, SepType, ReverseFlowAllowed, ErrFlag)
            End If

            GetIntegerData(DataString, IPos, SepType, RotationalInertiaType, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, PD_FlowrateType, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, PD_NumHeads, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PD_SpeedRPM, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, PAT_CurveKnown, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PAT_MinFlowrate, ErrFlag)
            GetStringData(DataString, IPos, SepType, PAT_MinFlowrateUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PAT_TurbineSpeed, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PAT_PumpSpeed, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, InertiaEstimate_FlowType, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, InertiaEstimate_PressType, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, InertiaEstimate_isCustom, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, InertiaEstimate_NumStages, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_ImpellerMax, ErrFlag)
            GetSingleData(DataString, IPos, SepType, InertiaEstimate_ImpellerActual, ErrFlag)
            GetStringData(DataString, IPos, SepType, InertiaEstimate_ImpellerUnits, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, FourQuadEntry_TransformType, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, FourQuadEntry_TransformFlowType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FourQuadEntry_TransformFlow, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, FourQuadEntry_TransformPressureType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FourQuadEntry_TransformPressure, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FourQuadEntry_TransformTestedOP, ErrFlag)

            GetSingleData(DataString, IPos, SepType, PD_Bore, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_BoreUnits, ErrFlag)

            GetSingleData(DataString, IPos, SepType, PD_Stroke, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_StrokeUnits, ErrFlag)

            GetSingleData(DataString, IPos, SepType, PD_RodLength, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_RodLengthUnits, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, StartupSpeedType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SynchronousMotorSpeedRPM, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, RefInletConditionsType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, RefInletPressure, ErrFlag)
            GetSingleData(DataString, IPos, SepType, RefInletTemperature, ErrFlag)

            GetStringData(DataString, IPos, SepType, RefInletPressureUnits, ErrFlag)
            GetStringData(DataString, IPos, SepType, RefInletTemperatureUnits, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, FourQuadAutomaticSelection, ErrFlag)

            ' Submerged pump depth is only in full junction strings, not custom-config strings.
            If CustomJctDataOnly = False Then
                GetSingleData(DataString, IPos, SepType, SubmergedPumpDepth, ErrFlag)
                GetStringData(DataString, IPos, SepType, SubmergedPumpDepthUnits, ErrFlag)
            End If

            GetSingleData(DataString, IPos, SepType, PD_ClearanceVolume, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_ClearanceVolumeUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SuctionValve_OpeningAngle, ErrFlag)
            GetSingleData(DataString, IPos, SepType, SuctionValve_ClosingAngle, ErrFlag)
            GetSingleData(DataString, IPos, SepType, DischargeValve_OpeningAngle, ErrFlag)
            GetSingleData(DataString, IPos, SepType, DischargeValve_ClosingAngle, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PD_InitialCrankAngleOffset, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PD_RodDiameter, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_RodDiameterUnits, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PD_CrankEndClearanceVolume, ErrFlag)
            GetStringData(DataString, IPos, SepType, PD_CrankEndClearanceVolumeUnits, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, PD_CylinderArrangement, ErrFlag)
            GetBooleanData(DataString, IPos, SepType, PD_CylindersAreDoubleActing, ErrFlag)

        End If

        'Valve timing estimate data
        If DataStringVersion >= 16 Then
            GetBooleanData(DataString, IPos, SepType, isValveTimingEstimated, ErrFlag)

            GetSingleData(DataString, IPos, SepType, ClearancePercent_ForValveTimingEstimate, ErrFlag)
            GetSingleData(DataString, IPos, SepType, PressureRise_ForValveTimingEstimate, ErrFlag)
            GetStringData(DataString, IPos, SepType, PressureRiseUnits_ForValveTimingEstimate, ErrFlag)
        End If

        'For older data strings, make sure the rated speed variables agree with each other
        If DataStringVersion < 12 Then
            ' Picks the rated speed by priority: RatedSpeed, then RatedPumpSpeedRPM, then
            ' InertiaEstimate_RatedSpeed. For example, RatedSpeed 0 and RatedPumpSpeedRPM 1780
            ' gives RatedSpeed 1780. In the third case only RatedSpeed is set.
            If RatedSpeed > 0! Then
                RatedPumpSpeedRPM = RatedSpeed
            ElseIf RatedPumpSpeedRPM > 0 Then
                RatedSpeed = RatedPumpSpeedRPM
            ElseIf InertiaEstimate_RatedSpeed > 0! Then
                RatedSpeed = InertiaEstimate_RatedSpeed
            End If

            'StartupSpeedType defaults to 1
            StartupSpeedType = 1
        End If

        'Clear the transient data if no transient model is used
        If TransientModel = TransientModelTypes.Normal Then
            ' With no transient model, special conditions, both transient tables and event timing
            ' are cleared, whatever was read.
            mvarTransientSpecialCondition = 0
            ClearAllTransientData(0, False)
            ClearAllTransientData(1, False)
            AbsoluteTime = 0
        End If

        ' For transient models 0 and 1, four-quadrant source and angle increments are always
        ' zeroed.
        If TransientModel <= 1 Then
            'Changed in Arrow v13.4.  Check if coupled, if so don't change inertiaunits
            If PumpCategory = PumpCategoryTypes.Coupled = False Then InertiaUnits = "None"
            FourQuadSource = 0
            NumAngleIncr = 0
        End If

        'Overwrite the percent correction for head for those pumps where control type does not allow it
        If PumpType = 0 And mvarControlType = ControlValueTypes.NoControl And TransientModel = 1 Then
            PctDependentValues = 0
        End If

        ' since the version lacking certain options, just do blanket things here for now.
        Select Case TransientModel
            Case TransientModelTypes.TwoE, TransientModelTypes.TwoE_TwoV
                ' Two-equation models need at least one event. If none was set, a start event is
                ' created at the transient start time in transient time units.
                If AbsoluteTime = 0 Then
                    AbsoluteTime = 1
                    EventParameter(0) = 0
                    EventOperator(0) = 1    ' Start
                    EventValue(0) = ComponentData.TransientControl.StartTime ' start time
                    EventValueUnits(0) = ComponentData.TransientControl.TimeUnits ' time units
                End If
        End Select

        'Changed in arrow v13.3.  Set default references
        If RefDensityType = refdensityEnum.UserSpecified And (RefDensityUserValue <= 0! Or
            UnitsExist(RefDensityUserUnits) = False) Then
            RefDensityType = refdensityEnum.NoCorrection
            RefDensityUserValue = 0!
            RefDensityUserUnits = "None"
        End If

        If SubmergedPump <> 0 Then
            SubmergedPump = 0
            SubmergedPumpPressureUnits = "None"
        End If

        'Change in Arrow v14.1.  A PATSystem instance is no longer allowed.  Return it to the standard pump type
        If PumpCategory = PumpCategoryTypes.PATSystem Then
            PumpCategory = PumpCategoryTypes.Not_Assigned
            UpstreamJctForTakeoffCalcs = -1
            DownstreamJctForTakeoffCalcs = -1
        End If

        'Added in Arrow v14.1.1.  Turn off calc account head.
        CalcPDAccHead = False

        ' Category 3 pumps have their allowed-operating-region limits cleared to -1 and "None".
        ' For every other category, any POR source above Not_Defined is pulled back to
        ' Not_Defined. Values at or below it are kept.
        For I = 1 To mvarNumConfigs
            With mvarPumpConfig(I)
                If PumpCategory = 3 Then
                    .PORSourceType = -1
                    .AORLowFlowFullSpeed = -1.0
                    .AORLowFlowMinSpeed = -1.0
                    .AORHighFlowFullSpeed = -1!
                    .AORHighFlowMinSpeed = -1!
                    .AORFlowUnits = "None"
                ElseIf .PORSourceType > PORSourceTypes.Not_Defined Then
                    .PORSourceType = PORSourceTypes.Not_Defined
                End If
            End With
        Next I

        'Updated in Arrow v5.0.
        UpdateBEP(CurrentConfig)

        LoadFlag = False

        ' Runs with LoadFlag False so the control settings are refreshed as a normal update rather
        ' than during loading.
        UpdateControlSettings()

        'Changed in Arrow v13.2.  Moved up in code so that when slurry friction loss input menu appears, slurry table
        'has been added to the object for the first time
        InitializeSolverVariables(True)

        LoadFlag = OldLoadFlag

        ' This check runs after the solver variables are initialized. Any mode other than settling
        ' slurry forces clean flow.
        If SlurryMode() <> slurrymodeEnum.slurrymodeSettling Then
            SlurryFlowType = SlurryFlowTypes.Clean
        End If
    End Sub


End Class
