' Parses a check valve's saved data string, field by field, into this object's properties, and
' keeps the list of selected MD parameter IDs that drives which parameters a checked list box
' shows as ticked. The list is a 1-based array, mvarMDParameters, with its length in
' mvarNumMDParameters. MDParamIndex searches it, SetJctTypeMDParam adds or removes entries, and
' the dictionary and list box methods build their labels and checks from it. ParseJctTypeData
' reads every field in a fixed order, each read moving IPos forward, so the writer and this reader
' must agree on the layout for each DataStringVersion and CustomJctDataOnly setting.
Option Strict Off
Option Explicit On

Partial Friend Class CheckValve

    'Check valve pressure units

    'Index which graph to use
    'Delta Pressure needed to open vavle   set by input statement

    'Ref Density Value

    'state transient based data


    'decel_area_open data on valve


    Function MDParamIndex(ByRef Param As Integer) As Integer
        ' In EXE mode a runtime error skips to the next statement instead of stopping, so a failed
        ' compare leaves the result as it was.
        If EXE_Mode Then On Error Resume Next
        Dim i As Integer

        ' Zero means "not in the list". Slot 0 is never used, so a real position is always 1 or
        ' more.
        MDParamIndex = 0
        ' Linear search that stops at the first match. For example, with the list {101, 112} and
        ' Param 112, the loop ends at i = 2 and returns 2.
        For i = 1 To mvarNumMDParameters
            If mvarMDParameters(i) = Param Then
                MDParamIndex = i
                Exit For
            End If
        Next i
    End Function
    ''' <summary>
    ''' Param and Selected are taken ByRef but never written. Adding only happens when Param is
    ''' absent, so the list never holds duplicates, and asking for what is already true changes
    ''' nothing.
    ''' </summary>
    Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        If EXE_Mode Then On Error Resume Next
        Dim Ptr As Integer
        Dim i As Integer

        Ptr = Me.MDParamIndex(Param)
        ' Add only when selected and absent, remove only when deselected and present. The other
        ' two cases leave the list untouched.
        If Selected And Ptr = 0 Then
            'Add it at the end of the list
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And Ptr > 0 Then
            'remove it from the list
            For i = Ptr + 1 To mvarNumMDParameters
                ' Shifts later entries down one slot to close the gap. For example, removing 103
                ' from {101, 103, 112} (Ptr 2) copies 112 into slot 2, then the count drops to 2
                ' and the array is shrunk to match.
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next i
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub
    ''' <summary>
    ''' Fills the caller's dictionary with parameter IDs and their labels, in display order.
    ''' Dictionary.Add throws on a key that already exists, so the dictionary passed in must not
    ''' hold any of these keys yet.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Collections.Generic.Dictionary(Of Integer, String))
        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(101, "Special Condition")

            ' 112 appears only when transient features are shown; 120, 121, 107 and 106 only when
            ' ComplexityLevel is below 100; 108 and 111 only when automated sizing is in use. All
            ' other keys are always added.
            If ShowTransientFeatures() Then
                .Add(112, "Reopening Delta Pressure")
            End If
            If ComplexityLevel < 100 Then
                .Add(120, "Closure Velocity")
            End If
            .Add(102, "Loss Model")
            .Add(103, "Loss Value")
            If ComplexityLevel < 100 Then
                .Add(121, "Reference Density")
                .Add(107, "Base Area")
                .Add(106, "Restricted Area")
            End If
            .Add(104, "Curve Fit Parameters")
            .Add(105, "Polynomial Constants")
            .Add(113, "FD")
            .Add(114, "FL")
            .Add(115, "Valve Diameter")
            If IsAutomatedSizingUsedAny() Then
                .Add(108, "Sizing Level")
                .Add(111, "Cost Library")
            End If
        End With
    End Sub
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean

        ' True exactly when MDParamIndex finds the ID at position 1 or higher.
        JctTypeMDParamIsSelected = (Me.MDParamIndex(iMDParam) > 0)

    End Function
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)

        With LocalList
            ' Item i is ticked if and only if its Value is in the selected list. Option Strict Off
            ' lets Value convert implicitly to the Integer parameter.
            For i As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(i, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(i).Value))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Fixed section header text for this junction type's custom data.
    ''' </summary>
    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Check Valve List]"
    End Function
    ''' <summary>
    ''' Fields must be read in exactly this order, because each Get call consumes the next field and
    ''' advances IPos. MatchDiam and UnitString are scratch variables reused for several unrelated
    ''' fields.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        If EXE_Mode Then On Error Resume Next
        Dim n As Integer
        Dim NumCurveFit As Integer
        Dim L As Integer
        Dim UnitString As String
        Dim temp_integer As Integer
        Dim MatchDiam As Single
        Dim SaveLoadFlag As Boolean

        ' LoadFlag is forced True while parsing and the caller's value is put back at the end.
        SaveLoadFlag = LoadFlag
        LoadFlag = True

        Dim PressureUnitFlag As Boolean = False

        GetIntegerData(DataString, IPos, SepType, temp_integer, ErrFlag)
        LossType = temp_integer

        GetIntegerData(DataString, IPos, SepType, Me.PressureType, ErrFlag)
        GetStringData(DataString, IPos, SepType, Me.PressureUnits, ErrFlag, True)
        ' A notDefined pressure type is remembered here so the pressure and flow settings and the
        ' curve-fit constants can be reset after all reads are done.
        If (Me.PressureType = pressureEnum.notDefined) Then PressureUnitFlag = True

        GetIntegerData(DataString, IPos, SepType, Me.FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, Me.FlowUnits, ErrFlag, True)

        GetSingleData(DataString, IPos, SepType, Me.MaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, Me.CurveFitType, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, Me.NumCurveFitConsts, ErrFlag)
        ' Reads NumCurveFitConsts constants into slots 0 through count minus 1. A count of 0 reads
        ' none.
        For n = 0 To NumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(n), ErrFlag)
        Next n

        GetIntegerData(DataString, IPos, SepType, Me.ValveState, ErrFlag)

        GetSingleData(DataString, IPos, SepType, MatchDiam, ErrFlag)
        Me.RestrictedArea = MatchDiam
        GetStringData(DataString, IPos, SepType, UnitString, ErrFlag, True)
        Me.RestrictedAreaUnits = UnitString

        GetSingleData(DataString, IPos, SepType, MatchDiam, ErrFlag)
        Me.LossValueUser = MatchDiam

        GetIntegerData(DataString, IPos, SepType, temp_integer, ErrFlag)
        Me.BaseAreaType = temp_integer
        GetSingleData(DataString, IPos, SepType, MatchDiam, ErrFlag)
        Me.BaseAreaValue = MatchDiam
        GetStringData(DataString, IPos, SepType, UnitString, ErrFlag, True)
        Me.BaseAreaUnits = UnitString

        ' The multipliers are cleared first so that anything the data set does not supply keeps
        ' its reset value. ParseDataSetData then moves IPos past the data set.
        Call ClearAllLossMultipliers()
        Call mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        Call Me.SetLossMultDiamUnitFactor()

        ' With CustomJctDataOnly, the optimize flag, the constraints and the cost DB description
        ' are not in the string and must not be read.
        If Not (CustomJctDataOnly) Then

            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)

            ' NumCurveFit here is the count of constraint strings; each one is passed through
            ' AddFluidComma and added with AddConstraint.
            GetIntegerData(DataString, IPos, SepType, NumCurveFit, ErrFlag)
            For L = 1 To NumCurveFit
                GetStringData(DataString, IPos, SepType, UnitString, ErrFlag, True)
                UnitString = AddFluidComma(UnitString, True)
                Call AddConstraint(UnitString)
            Next L
            GetStringData(DataString, IPos, SepType, UnitString, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(UnitString, True)

        End If

        ' Version 0 strings carry no delta pressure fields. Only the units are set here, picked by
        ' the DeltaPressureType the object already holds.
        If DataStringVersion = 0 Then
            If DeltaPressureType = pressureEnum.notDefined Then
                DeltaPressureUnits = ParameterData.PreferredUnits(0)
            Else
                DeltaPressureUnits = ParameterData.PreferredUnits(11)
            End If
        Else
            GetIntegerData(DataString, IPos, SepType, DeltaPressureType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, DeltaPressure, ErrFlag)
            GetStringData(DataString, IPos, SepType, DeltaPressureUnits, ErrFlag, True)
            ' After a read, a notDefined type is replaced by gauge type, a value of 0 and units
            ' "None".
            If DeltaPressureType = pressureEnum.notDefined Then
                DeltaPressureType = pressureEnum.gaugePressureType
                DeltaPressure = 0
                DeltaPressureUnits = "None"
            End If
        End If
        'version 1.31

        'Reopening Delta pressure is not defined in earlier versions, 
        'so set to a command default in this case (set the default here)
        'version 1.27
        GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
        GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
        'Moved the diameter input up to the main input form
        GetSingleData(DataString, IPos, SepType, MatchDiam, ErrFlag)
        Me.ID = MatchDiam
        ' UnitString still holds the base area units at this point, so it is reset to "None"
        ' before being read into IDUnits.
        UnitString = "None"
        GetStringData(DataString, IPos, SepType, UnitString, ErrFlag, True)
        Me.IDUnits = UnitString

        If Not (CustomJctDataOnly) Then

            GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)

            ' The integer is always read so IPos stays aligned, but it is stored only when the
            ' current TransientSpecialCondition is not negative.
            GetIntegerData(DataString, IPos, SepType, temp_integer, ErrFlag)
            'allow removal of transient open special condition in 1.31 and higher
            If TransientSpecialCondition >= 0 Then TransientSpecialCondition = temp_integer

            ' Transient data sets 0 and 1 are each cleared and then parsed in that order, matching
            ' their order in the string.
            Call ClearAllTransientData(0, False)
            Call mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
            Call ClearAllTransientData(1, False)
            Call mvarTransientData(1).ParseDataSetData(DataString, IPos, True)

            GetSingleData(DataString, IPos, SepType, CloseVelocity, ErrFlag)

            GetStringData(DataString, IPos, SepType, CloseVelocityUnits, ErrFlag, True)

        End If

        ' The reference density type, value and units are taken only if ErrFlag is still 0 after
        ' this read. Otherwise those three properties keep their earlier values and their fields
        ' are not consumed.
        GetIntegerData(DataString, IPos, SepType, temp_integer, ErrFlag)
        'Version 1.33/2
        If ErrFlag = 0 Then
            RefDensityType = temp_integer
            GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        GetIntegerData(DataString, IPos, SepType, AllowOpenInTransient, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, ValveInertiaModel, ErrFlag)
        GetSingleData(DataString, IPos, SepType, DiskInertiaUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, DiskInertiaUserUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, LengthToCGUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, LengthToCGUserUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, DiskAreaUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, DiskAreaUserUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, DiskWeightUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, DiskWeightUserUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SpringConstantUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, SpringConstantUserUnits, ErrFlag, True)

        ' Units stored as a numeric code are turned into a units string; the code is kept in
        ' SpringConstantUserUnitsInteger.
        If IsNumeric(SpringConstantUserUnits) Then    'Version 1.33/2
            SpringConstantUserUnitsInteger = CommonNumbers.CInteger(SpringConstantUserUnits, False)
            SpringConstantUserUnits = GetSpringConstantUnitsValue(SpringConstantUserUnitsInteger)
        End If

        GetSingleData(DataString, IPos, SepType, ValveClosedTorqueUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, ValveClosedTorqueUserUnits, ErrFlag, True)

        ' Same handling as the spring units above: a numeric code becomes a torque units string,
        ' and the integer is kept.
        If IsNumeric(ValveClosedTorqueUserUnits) Then
            ValveClosedTorqueUserUnitsInteger = CommonNumbers.CInteger(ValveClosedTorqueUserUnits, False)
            ValveClosedTorqueUserUnits = GetTorqueUnitsValue(ValveClosedTorqueUserUnitsInteger)
        End If

        GetSingleData(DataString, IPos, SepType, ThetaMin, ErrFlag)
        GetSingleData(DataString, IPos, SepType, ThetaMax, ErrFlag)
        Call mvarValveLossVsTheta.ParseDataSetData(DataString, IPos, True)
        GetIntegerData(DataString, IPos, SepType, DynamicPerformanceDataSource, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, ValveOrientationType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, ValveOrientationAngle, ErrFlag)

        ' These _Trans fields are read separately from the disk weight, disk area and spring
        ' values read above.
        GetSingleData(DataString, IPos, SepType, DiskWeightUser_Trans, ErrFlag)
        GetStringData(DataString, IPos, SepType, DiskWeightUserUnits_Trans, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, DiskAreaUser_Trans, ErrFlag)
        GetStringData(DataString, IPos, SepType, DiskAreaUserUnits_Trans, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MaxTravelLengthUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, MaxTravelLengthUserUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SpringConstantUser_Trans, ErrFlag)
        GetStringData(DataString, IPos, SepType, SpringConstantUserUnits_Trans, ErrFlag, True)

        GetSingleData(DataString, IPos, SepType, ValveClosedForceUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, ValveClosedForceUserUnits, ErrFlag, True)

        mvarValveLossVsTranslation.ParseDataSetData(DataString, IPos, True)
        GetIntegerData(DataString, IPos, SepType, FluidMassType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, FluidMassUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, FluidMassUserUnits, ErrFlag, True)
        GetIntegerData(DataString, IPos, SepType, PerformanceDataType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, MinFullOpenVelocityUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, MinFullOpenVelocityUserUnits, ErrFlag, True)

        GetSingleData(DataString, IPos, SepType, DecelMaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, DecelCurveFitType, ErrFlag)
        ' A stored decel curve-fit type of 0 is replaced by 1.
        If DecelCurveFitType = 0 Then   'version 1.40/26
            DecelCurveFitType = 1
        End If

        ' Reads the decel constants into slots 0 through DecelNumCurveFitConsts minus 1, just like
        ' the main curve-fit constants.
        GetIntegerData(DataString, IPos, SepType, DecelNumCurveFitConsts, ErrFlag)
        For n = 0 To DecelNumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarDecelCurveFitConstant(n), ErrFlag)
        Next

        mvarDecelUserRawData.ParseDataSetData(DataString, IPos, True)

        'version 1.40/37
        GetSingleData(DataString, IPos, SepType, DecelWindowSize, ErrFlag)

        'version 1.40/35
        GetSingleData(DataString, IPos, SepType, LeverCGLocationUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, LeverCGLocationUserUnits, ErrFlag, True)
        'version 1.40/35
        GetSingleData(DataString, IPos, SepType, LeverTotalWeightUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, LeverTotalWeightUserUnits, ErrFlag, True)
        'version 1.40/35
        GetSingleData(DataString, IPos, SepType, LeverTotalInertiaUser, ErrFlag)
        GetStringData(DataString, IPos, SepType, LeverTotalInertiaUserUnits, ErrFlag, True)
        'version 1.40/35
        GetSingleData(DataString, IPos, SepType, LeverAngle, ErrFlag)

        ' Runs only when the pressure type read near the start was notDefined. It resets the
        ' pressure and flow types and units, and zeroes every curve-fit constant read earlier.
        If PressureUnitFlag Then
            PressureType = pressureEnum.gaugePressureType
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"
            For n = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(n) = 0
            Next

        End If

        ' A ROWELink loss type is replaced by 0 with a zero loss value, and the parent junction,
        ' when its index is positive, is marked as not defined.
        If LossType = lossTypeEnum.ROWELink Then
            LossType = 0
            LossValueUser = 0
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).Defined = False
        End If

        'Only set this when loading
        LoadFlag = False

        ' CalcBaseArea runs with LoadFlag set to False, after every field has been read.
        CalcBaseArea()

        LoadFlag = SaveLoadFlag

    End Sub
    ''' <summary>
    ''' TerminateObject True releases the loss multiplier object; otherwise the existing object is
    ''' reset in place. ParseJctTypeData calls this without arguments, so the object it parses into
    ''' is kept.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)

        'Creates or initializes the Loss Multiplier raw data
        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            ' Clears all XY data, sets 4 Y groups, and sets the X units and Y units 1 through 8 to
            ' "None".
            With mvarLossMultipliers
                .ClearAllXYData()
                Call .ResetNumYGroups(4)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
                .YUnits(3) = "None"
                .YUnits(4) = "None"
                .YUnits(5) = "None"
                .YUnits(6) = "None"
                .YUnits(7) = "None"
                .YUnits(8) = "None"

            End With
        End If

        ' The multiplier value is set back to 1 in both branches.
        mvarLossMultiplierValue = 1

    End Sub

End Class
