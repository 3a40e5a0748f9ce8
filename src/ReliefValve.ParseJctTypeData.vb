' Keeps a relief valve's list of selected multi-dimension parameter codes and reads the valve's
' saved properties back from a delimited data string. SetJctTypeMDParam edits a 1-based code array
' that MDParamIndex searches; JctTypeMDParamIsSelected and the list-box routine read selection
' through that same lookup. ParseJctTypeData pulls fields in a fixed order through the Get*Data
' helpers, which share the ByRef IPos cursor, so reordering any read shifts every later field.
' Blocks are gated by DataStringVersion and CustomJctDataOnly, then older formats are normalized
' and CalcBaseArea runs last.
Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve

#Region "Member Variables"

#End Region

#Region "  Multiple Dimension Data Type Routines......."

    ''' <summary>
    ''' Appends Param when it is being selected and MDParamIndex returns 0, or removes it by
    ''' shifting later entries down one slot and shrinking the array; selecting a present code or
    ''' deselecting an absent one changes nothing. Example: list (101,106,108), deselect 106: index
    ''' 2, slot 2 takes 108, count drops to 2.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)

        Dim iMDParam As Integer
        Dim iParam As Integer

        ' In EXE_Mode any runtime error is skipped and execution continues with the next
        ' statement, so a failing step can leave the list partly updated.
        If EXE_Mode Then On Error Resume Next

        iMDParam = MDParamIndex(Param)

        If Selected And iMDParam = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ' ReDim to the count gives slots 0..count; entries live in 1..count and slot 0 stays
            ' unused.
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf (Not Selected) And iMDParam > 0 Then
            For iParam = iMDParam + 1 To mvarNumMDParameters
                mvarMDParameters(iParam - 1) = mvarMDParameters(iParam)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub

    ''' <summary>
    ''' Adds code-to-label pairs to the caller's dictionary. Dictionary.Add throws on a key already
    ''' present, which in EXE_Mode is skipped, so a non-empty dictionary keeps its old label. Codes
    ''' 130 and 133 appear only below complexity level 100, and 111 and 114 only when automated
    ''' sizing is used anywhere.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As System.Collections.Generic.Dictionary(Of Integer, String))

        If EXE_Mode Then On Error Resume Next

        With LocalDictionary
            .Add(101, "Special Condition")
            .Add(106, "Valve Type")
            .Add(108, "Exit Pressure")
            .Add(125, "Constant Backpressure")
            .Add(107, "Set Pressure")
            .Add(134, "Exit Temperature")
            If ComplexityLevel < 100 Then .Add(130, "Remote Sensing")
            .Add(102, "Loss Model")
            .Add(103, "Loss Value")
            .Add(132, "Effective Orifice Area")
            .Add(109, "xT or CdA")
            .Add(115, "FD")
            .Add(116, "FL")
            .Add(117, "Valve Diameter")
            .Add(110, "Base Area")
            .Add(104, "Curve Fit Parameters")
            .Add(105, "Polynomial Constants")
            If ComplexityLevel < 100 Then .Add(133, "Cv Vs. xT Data")
            If IsAutomatedSizingUsedAny() Then
                .Add(111, "Sizing Level")
                .Add(114, "Cost Library")
            End If
        End With

    End Sub

    ''' <summary>
    ''' A code counts as selected exactly when MDParamIndex finds it at a positive position.
    ''' </summary>
    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean

        JctTypeMDParamIsSelected = (MDParamIndex(iMDParam) > 0)

    End Function

    ''' <summary>
    ''' Checks or unchecks each item by its position, using the Value of the matching RENVEVIAList
    ''' entry, so the visible items and that list must share the same order.
    ''' </summary>
    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)

        With LocalList
            For Cnt As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(Cnt, JctTypeMDParamIsSelected(LocalList.RENVEVIAList(Cnt).Value))
            Next
        End With

    End Sub

#End Region

#Region "  Property Data Type Routines.........."

    ''' <summary>
    ''' Returns a fixed section header string.
    ''' </summary>
    Public Function GetCustomHeader() As String

        GetCustomHeader = "[Relief Valve List]"

    End Function

    ''' <summary>
    ''' Reads fields starting at IPos and leaves IPos past the last one read; ErrFlag is set by the
    ''' helpers and later tested only before the reference density fields.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, _
                         ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, _
                         Optional ByRef ConvertFromVer As Single = 0)

        Dim TempValue As Integer
        Dim TempString As String
        Dim iReadPt As Integer
        Dim TempSingle As Single
        Dim LoadFlagLocal As Boolean
        Dim PressureTypeNone As Boolean
        Dim iTemp As Integer
        Dim AreTextDescripsNeeded As Boolean

        AreTextDescripsNeeded = False

        If EXE_Mode Then On Error Resume Next

        ' LoadFlag is held True while fields are assigned and is only changed back around the
        ' final CalcBaseArea call.
        LoadFlagLocal = LoadFlag
        LoadFlag = True

        PressureTypeNone = False

        Call GetIntegerData(DataString, IPos, SepType, ValveType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' Remembered now because PressureType is only normalized after all reads, where this flag
        ' also zeroes the curve fit constants.
        If PressureType = 0 Then PressureTypeNone = True

        Call GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' Reads NumCurveFitConsts values into slots 0 onward; the array is not resized here, so it
        ' must already hold that many slots, and a count of zero reads none.
        For iReadPt = 0 To NumCurveFitConsts - 1
            Call GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(iReadPt), ErrFlag)
        Next iReadPt
        Call GetIntegerData(DataString, IPos, SepType, ValveState, ErrFlag)
        Call GetIntegerData(DataString, IPos, SepType, CrackPressureType, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, CrackPressure, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, CrackPressureUnits, ErrFlag, True)
        Call GetSingleData(DataString, IPos, SepType, BackPressure, ErrFlag)
        Call GetStringData(DataString, IPos, SepType, BackPressureUnits, ErrFlag, True)

        'If pressure type = PRESSURE_TYPE_NONE then set "Crack" and "Backpressure" to zero.
        If CrackPressureType = 0 Then
            ' A crack pressure type of 0 becomes type 1 with both pressures zeroed and units
            ' "None", before the version 0 conversion below sees them.
            CrackPressureType = 1
            CrackPressure = 0.0#
            CrackPressureUnits = "None"
            BackPressure = 0.0#
            BackPressureUnits = "None"
        End If

        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        RestrictedArea = TempSingle
        Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
        RestrictedAreaUnits = TempString

        'Convert "crack" pressure to psid.  This updates input file conversion from previous versions.
        If DataStringVersion = 0 Then
            ' For version 0 strings only: valve type 1 drops the crack pressure; otherwise type 1
            ' subtracts backpressure in psid and other types subtract in feet, converting back to
            ' the crack units. Example with both units at factor 1: crack 100, back 30 gives 70.
            ' Unknown units zero it.
            If ValveType = 1 Then
                CrackPressure = 0.0#
                CrackPressureUnits = "None"
            ElseIf CrackPressureType <= 1 Then
                If UnitsExist(CrackPressureUnits) Then
                    If CrackPressureType = 1 Then
                        CrackPressure = Convert_From_psid(CrackPressureUnits) * (CrackPressure * Convert_To_psid(CrackPressureUnits) - BackPressure * Convert_To_psid(BackPressureUnits))
                        CrackPressureUnits = ComponentData.ParameterData.PreferredUnits(11)
                    Else
                        CrackPressure = Convert_From_Feet(CrackPressureUnits) * (CrackPressure * Convert_To_Feet(CrackPressureUnits) - BackPressure * Convert_To_Feet(BackPressureUnits))
                        CrackPressureUnits = ComponentData.ParameterData.PreferredUnits(0)
                    End If
                Else
                    CrackPressure = 0.0#
                    CrackPressureUnits = "None"
                End If
            End If
        End If

        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        LossValueUser = TempSingle
        Call GetIntegerData(DataString, IPos, SepType, TempValue, ErrFlag)
        BaseAreaType = TempValue
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        BaseAreaValue = TempSingle
        Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
        BaseAreaUnits = TempString

        ' The loss multiplier set is reset before parsing its own block from the same string; the
        ' following reads land correctly only if that parser moves IPos past its block.
        Call ClearAllLossMultipliers(False)
        Call mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        Call SetLossMultDiamUnitFactor()
        ' Strings carrying only custom junction data omit the optimization flag, constraint list
        ' and cost description, so these reads must be skipped to stay aligned; the same gating
        ' recurs below.
        If Not CustomJctDataOnly Then
            Call GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, TempValue, ErrFlag)
            For iReadPt = 1 To TempValue
                Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
                ' Each constraint string passes through AddFluidComma before being added, as does
                ' the cost description.
                TempString = AddFluidComma(TempString, True)
                Call AddConstraint(TempString)
            Next iReadPt
            Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(TempString, True)
        End If
        Call GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
        Call GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        ID = TempSingle
        ' Preset so IDUnits keeps "None" if the read leaves TempString unchanged.
        TempString = "None"
        Call GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True)
        IDUnits = TempString

        ' Transient sets 0 and 1 exist only from version 3 in full data; each is cleared before
        ' parsing, and their point counts later pick the opening and closing types for older
        ' strings.
        If Not CustomJctDataOnly And DataStringVersion >= 3 Then
            Call GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, TempValue, ErrFlag)
            TransientSpecialCondition = TempValue
            Call ClearAllTransientData(0, False)
            Call mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
            Call ClearAllTransientData(1, False)
            Call mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
        End If

        ' The reference density block is read only while ErrFlag is still 0, so an earlier failure
        ' leaves the existing density settings untouched.
        Call GetIntegerData(DataString, IPos, SepType, TempValue, ErrFlag)
        If ErrFlag = 0 Then
            RefDensityType = TempValue
            Call GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
        End If

        If DataStringVersion >= 4 Then
            Call GetIntegerData(DataString, IPos, SepType, OpeningType, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, ClosingType, ErrFlag)
            Call GetBooleanData(DataString, IPos, SepType, Balanced, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, VariableDataType, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, OverPressure, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, OverPressureUnits, ErrFlag, True)
            Call GetSingleData(DataString, IPos, SepType, BlowdownPressure, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, BlowdownPressureUnits, ErrFlag, True)
            Call GetIntegerData(DataString, IPos, SepType, PresetProfileType, ErrFlag)
            If Not CustomJctDataOnly Then
                Call GetBooleanData(DataString, IPos, SepType, UseRemoteSensing, ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, RemotePipeNumber, ErrFlag)
                Call GetIntegerData(DataString, IPos, SepType, RemoteLocationType, ErrFlag)
            End If
            Call GetBooleanData(DataString, IPos, SepType, ApplyClosingRate, ErrFlag)
            Call GetBooleanData(DataString, IPos, SepType, ApplyOpeningRate, ErrFlag)
            ' Rate arrays are sized 0..N and filled from index 1; each row holds from, to, closing
            ' rate, then opening rate in that order.
            Call GetIntegerData(DataString, IPos, SepType, NumberofRateDataPoints, ErrFlag)
            ReDim FromRatePercent(NumberofRateDataPoints)
            ReDim ToRatePercent(NumberofRateDataPoints)
            ReDim MaxUserOpeningRate(NumberofRateDataPoints)
            ReDim MaxUserClosingRate(NumberofRateDataPoints)
            For iReadPt = 1 To NumberofRateDataPoints
                Call GetSingleData(DataString, IPos, SepType, FromRatePercent(iReadPt), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, ToRatePercent(iReadPt), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, MaxUserClosingRate(iReadPt), ErrFlag)
                Call GetSingleData(DataString, IPos, SepType, MaxUserOpeningRate(iReadPt), ErrFlag)
            Next iReadPt
        End If
        If Not CustomJctDataOnly Then
            Call GetBooleanData(DataString, IPos, SepType, UseSurgeAnticipation, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, RemoteSetpointHigh, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RemoteSetpointHighUnits, ErrFlag, True)
            Call GetSingleData(DataString, IPos, SepType, RemoteSetpointLow, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, RemoteSetpointLowUnits, ErrFlag, True)
            Call GetBooleanData(DataString, IPos, SepType, ApplyOpeningRate_SurgeAnticipationOnly, ErrFlag)
        End If

        ' Version 9 adds the CdA source, area, Cv/xT data set and exit temperature; version 10
        ' adds the filling/draining fields.
        If DataStringVersion >= 9 Then
            Call GetIntegerData(DataString, IPos, SepType, CdADataSource, ErrFlag)
            Call GetIntegerData(DataString, IPos, SepType, API526Designation, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, mvarFlowArea, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, mvarFlowAreaUnits, ErrFlag, True)
            Call ClearAllCvXtData(False)
            Call mvarUserCvKv_XtInfo.ParseDataSetData(DataString, IPos, True)
            Call GetSingleData(DataString, IPos, SepType, ExitTemperature, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, ExitTemperatureUnits, ErrFlag, True)
        End If

        If DataStringVersion >= 10 Then
            Call GetBooleanData(DataString, IPos, SepType, FillingDrainingVentable, ErrFlag)
            Call GetSingleData(DataString, IPos, SepType, FillingDrainingCdArea, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, FillingDrainingCdAreaUnits, ErrFlag, True)
            Call GetSingleData(DataString, IPos, SepType, FillingDrainingExternalTemperature, ErrFlag)
            Call GetStringData(DataString, IPos, SepType, FillingDrainingExternalTemperatureUnits, ErrFlag, True)
        End If

        ' A pressure type read as 0 is stored as 1 with pressure and flow units "None", and any
        ' curve fit constants just read are zeroed.
        If PressureTypeNone Then
            PressureType = 1
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"
            For iReadPt = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(iReadPt) = 0.0#
            Next iReadPt
        End If

        'Set pop-testing, blowdown, and valve opening/closing options to defaults.
        If DataStringVersion <= 3 Then
            ' For version 3 and earlier, blowdown copies the crack pressure as already adjusted
            ' above, and opening or closing type is 1 only when the matching transient set has
            ' points, else 0.
            Balanced = False
            PresetProfileType = 0
            VariableDataType = 0
            BlowdownPressure = CrackPressure
            BlowdownPressureUnits = CrackPressureUnits
            OverPressure = 0
            OverPressureUnits = "None"
            If Me.TransientData(0).NumDataPoints = 0 Then
                OpeningType = 0
            Else
                OpeningType = 1
            End If
            If Me.TransientData(1).NumDataPoints = 0 Then
                ClosingType = 0
            Else
                ClosingType = 1
            End If
            ' Loss type 5 switches both rate types to 2 and, when the parent junction names a raw
            ' data file found by the manager, takes overpressure from that set's last X value and
            ' units.
            If LossType = 5 Then
                VariableDataType = 1
                OpeningType = 2
                ClosingType = 2
                If JctObj(ParentJctIndex) IsNot Nothing Then
                    If Not EmptyString(JctObj(ParentJctIndex).RawDataFileName) Then
                        If ComponentData.RawDataManager IsNot Nothing Then
                            iTemp = ComponentData.RawDataManager.GetDataSetIndex(JctObj(ParentJctIndex).RawDataFileName)
                            With ComponentData.RawDataManager(iTemp)
                                OverPressure = .XValue(.NumDataPoints)
                                OverPressureUnits = .XUnits
                            End With
                        End If
                    End If
                End If
            End If
        End If
        ' Loss type 2 is replaced by type 0 with zero loss, and a parent with a positive index is
        ' marked undefined.
        If LossType = 2 Then
            LossType = 0
            LossValueUser = 0.0#
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).Defined = False
        End If
        ' Profile type 3 is not kept for a balanced valve.
        If PresetProfileType = 3 And Balanced Then PresetProfileType = 0

        ' CalcBaseArea runs with LoadFlag False, then the caller's saved value is restored.
        LoadFlag = False
        Call CalcBaseArea()
        LoadFlag = LoadFlagLocal

    End Sub

    ''' <summary>
    ''' Either releases the multiplier object or empties it, keeping two Y groups with every unit
    ''' "None"; both paths reset the multiplier value to 1.
    ''' </summary>
    Public Sub ClearAllLossMultipliers(Optional ByRef TerminateObject As Boolean = False)

        If TerminateObject Then
            mvarLossMultipliers = Nothing
        Else
            With mvarLossMultipliers
                .ClearAllXYData()
                .ResetNumYGroups(2)
                .XUnits = "None"
                .YUnits(1) = "None"
                .YUnits(2) = "None"
            End With
        End If

        mvarLossMultiplierValue = 1.0#

    End Sub

#End Region

End Class
