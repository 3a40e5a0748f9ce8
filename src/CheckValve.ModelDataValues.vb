' Turns a check valve's stored settings into display values, chosen by a numeric model data ID
' that the caller passes with the owning junction. One Select Case maps each ID to one of three
' kinds of String: a short label, a formatted number with its unit text, or "N/A"/"Undefined" when
' the setting does not apply or is unset. IDs backed by tabular data instead return a Tuple of a
' summary string and a RawDataSet, after overwriting that data set's header column names and curve
' type. Many IDs first test the loss model, the valve inertia model or ShowTransientFeatures
' before formatting anything. An ID or inner branch that matches none of the listed cases falls
' out of the Select and yields Nothing.
#Region "Imports"
Imports CodeBase.CommonStrings
Imports CodeBase.ComponentData
Imports CodeBase.GlobalDeclarations
Imports CodeBase.Junction_Mod
Imports CodeBase.Units_Mod
#End Region

Partial Class CheckValve
    ''' <summary>
    ''' Declared As Object so one method can return either a String or a Tuple(Of String,
    ''' RawDataSet). ParentJct is read only for its RawDataFileName (ID 105) and its
    ''' SpecialCondition (ID 122).
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Select Case ModelDataID
            ' Cv and Kv constants are named only when the stored loss value is above zero; zero or
            ' a negative value reads "Undefined". A loss model other than the five tested falls
            ' out of the If chain, and the function returns Nothing.
            Case 102 'Valve Type
                If LossType = CheckValve.checkvalveLossModel.CheckLosses Then
                    If mvarUserLossValue > 0.0# Then
                        Return "Cv Constant"
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = CheckValve.checkvalveLossModel.KvLosses Then
                    If mvarUserLossValue > 0.0# Then
                        Return "Kv Constant"
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = CheckValve.checkvalveLossModel.KFactorLosses Then
                    ' K Factor is reported without the positivity test that Cv and Kv need.
                    Return "K Factor"
                ElseIf LossType = CheckValve.checkvalveLossModel.KVariableLosses Then
                    Return "K Variable"
                ElseIf LossType = CheckValve.checkvalveLossModel.ResistanceCurveLosses Then
                    Return "Resistance Curve"
                End If

            Case 103 'Valve Sizing
                ' Uses the same positivity test as ID 102 to choose between the number and
                ' "Undefined" for Cv and Kv, while a K factor is formatted whatever its sign.
                If LossType = CheckValve.checkvalveLossModel.CheckLosses Then
                    If mvarUserLossValue > 0.0# Then
                        Return ToSTR(mvarUserLossValue)
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = CheckValve.checkvalveLossModel.KvLosses Then
                    If mvarUserLossValue > 0.0# Then
                        Return ToSTR(mvarUserLossValue)
                    Else
                        Return "Undefined"
                    End If
                ElseIf LossType = CheckValve.checkvalveLossModel.KFactorLosses Then
                    Return ToSTR(mvarUserLossValue)
                ElseIf LossType = CheckValve.checkvalveLossModel.KVariableLosses Then
                    ' Both curve-based models give the fixed text "Variable" instead of a number.
                    Return "Variable"
                ElseIf LossType = CheckValve.checkvalveLossModel.ResistanceCurveLosses Then
                    Return "Variable"
                End If

            Case 104 'Loss Reporting
                Select Case LossType
                    ' Only the curve-based models get a reporting description; the three constant
                    ' models stop here with "N/A".
                    Case CheckValve.checkvalveLossModel.CheckLosses, CheckValve.checkvalveLossModel.KFactorLosses, CheckValve.checkvalveLossModel.KvLosses
                        Return "N/A"
                End Select

                ' Builds two lines joined by vbCrLf. For example, FlowType = MassFlowRate with
                ' LossType = KVariableLosses gives "Flow: Mass Flow Rate, <unit>" and then "Loss:
                ' K". Reynolds No. carries no unit, and a FlowType outside the four tested leaves
                ' the first line as just "Flow: ".
                Dim strLossReporting As String = "Flow: "
                If FlowType = CheckValve.checkvalveFlowVariable.VolFlowRate Then
                    strLossReporting &= "Vol. Flow Rate, "
                    ' Each flow kind passes a different first argument to GetCustomDisplayUnit
                    ' with the same FlowUnits, and Trim strips surrounding spaces from the
                    ' returned text.
                    strLossReporting &= GetCustomDisplayUnit(4, FlowUnits).Trim
                ElseIf FlowType = CheckValve.checkvalveFlowVariable.MassFlowRate Then
                    strLossReporting &= "Mass Flow Rate, "
                    strLossReporting &= GetCustomDisplayUnit(5, FlowUnits).Trim
                ElseIf FlowType = CheckValve.checkvalveFlowVariable.Velocity Then
                    strLossReporting &= "Velocity, "
                    strLossReporting &= GetCustomDisplayUnit(3, FlowUnits).Trim
                ElseIf FlowType = CheckValve.checkvalveFlowVariable.ReynoldsNo Then
                    strLossReporting &= "Reynolds No."
                End If
                strLossReporting &= vbCrLf & "Loss: "
                ' After the earlier N/A exit, K gets no unit, while a resistance curve is labelled
                ' by PressureType, with any value other than HeadLoss reported as pressure loss;
                ' any other loss model leaves the line as just "Loss: ".
                If LossType = CheckValve.checkvalveLossModel.KVariableLosses Then
                    strLossReporting &= "K"
                ElseIf LossType = CheckValve.checkvalveLossModel.ResistanceCurveLosses Then
                    If PressureType = CheckValve.checkvalvePressureType.HeadLoss Then
                        strLossReporting &= "Head Loss, "
                        strLossReporting &= GetCustomDisplayUnit(0, PressureUnits).Trim
                    Else
                        strLossReporting &= "Pressure Loss, "
                        strLossReporting &= GetCustomDisplayUnit(6, PressureUnits).Trim
                    End If
                End If
                Return strLossReporting

            Case 105 'Resistance Curve 
                Select Case LossType
                    Case CheckValve.checkvalveLossModel.CheckLosses,
                        CheckValve.checkvalveLossModel.KvLosses,
                        CheckValve.checkvalveLossModel.KFactorLosses
                        Return "N/A"
                End Select

                ' Coefficient text is produced only for Constants and Deceleration fits; a
                ' CurveFitType that is none of these nor TableOfPoints returns Nothing.
                If CheckValve.checkvalveCurveFitType.Constants = CurveFitType Or CheckValve.checkvalveCurveFitType.Deceleration = CurveFitType Then
                    Dim strCoefs As String = ""
                    ' Only the first five coefficients, indices 0 to 4, are listed. An index of
                    ' NumCurveFitConsts or above prints "0". For example, NumCurveFitConsts = 2
                    ' gives "c0, c1, 0, 0, 0".
                    For Ndx As Integer = 0 To 4
                        If Ndx <> 0 Then strCoefs &= ", "
                        strCoefs &= ToSTR(CurveFitConstant(Ndx))
                    Next Ndx

                    ' The data set is found through the parent junction's RawDataFileName. When
                    ' none is found, the coefficient text alone is returned as a String, so
                    ' callers must handle both a String and a Tuple for this ID.
                    Dim rdsTemp As RawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If rdsTemp Is Nothing Then Return strCoefs
                    'Add the list of default column names
                    rdsTemp.HeaderColumnNames.Clear()
                    rdsTemp.HeaderColumnNames.Add("")
                    rdsTemp.HeaderColumnNames.Add("Flow")
                    rdsTemp.HeaderColumnNames.Add("Head/Pressure")
                    rdsTemp.CurveType = CurveFitType
                    Return System.Tuple.Create(Of String, RawDataSet)(strCoefs, rdsTemp)

                ElseIf CheckValve.checkvalveCurveFitType.TableOfPoints = CurveFitType Then
                    ' A table of points has no coefficient text, so a missing data set gives
                    ' "Undefined" and a found one is returned under the fixed label "XY-Data".
                    Dim rdsTemp As RawDataSet = RawDataManager(RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If rdsTemp Is Nothing Then Return "Undefined"
                    'Add the list of default column names
                    rdsTemp.HeaderColumnNames.Clear()
                    rdsTemp.HeaderColumnNames.Add("")
                    rdsTemp.HeaderColumnNames.Add("Flow")
                    rdsTemp.HeaderColumnNames.Add("Head/Pressure")
                    rdsTemp.CurveType = CurveFitType
                    Return System.Tuple.Create(Of String, RawDataSet)("XY-Data", rdsTemp)
                End If

            Case 106 'Restricted Area
                ' The area is shown with its trimmed unit only when UnitsExist accepts
                ' RestrictedAreaUnits.
                If UnitsExist(RestrictedAreaUnits) Then Return ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                Return "N/A"

            Case 107 'Base Area for %
                ' ValveArea maps to "Upstream Pipe" and ValveOrificeArea to "Downstream Pipe".
                ' UserArea and CoIncident share one format, the stored base area value with its
                ' unit. Any other value returns Nothing.
                Select Case mvarBaseAreaType
                    Case CheckValve.checkvalveBaseAreaType.ValveArea
                        Return "Upstream Pipe"
                    Case CheckValve.checkvalveBaseAreaType.ValveOrificeArea
                        Return "Downstream Pipe"
                    Case CheckValve.checkvalveBaseAreaType.UserArea
                        Return ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim
                    Case CheckValve.checkvalveBaseAreaType.CoIncident
                        Return ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim
                    Case CheckValve.checkvalveBaseAreaType.ReducedAreaUpstream
                        Return "Upstream Pipe Reduced"
                    Case CheckValve.checkvalveBaseAreaType.ReducedAreaDownstream
                        Return "Downstream Pipe Reduced"
                End Select

            Case 108 'Optimization
                ' Any flag other than the three named values reports "None".
                If mvarOptimizeFlag = CheckValve.checkvalveOptimizationType.Sized Then 'The valve was sized and locked in.
                    Return "Sized"
                ElseIf mvarOptimizeFlag = CheckValve.checkvalveOptimizationType.OptimizeWithCost Then 'The program is sizing the valve with cost
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = CheckValve.checkvalveOptimizationType.ReportOnly Then 'the program is reporting cost
                    Return "Cost Report Only"
                Else 'No optimization
                    Return "None"
                End If

            ' ID 109 has no body, so this ID always returns Nothing.
            Case 109 'Constraint Set

            Case 110 'Constraint List
                ' Constraint names are read from index 1 up to mvarNumConstraints and joined with
                ' ", "; with two names A and B the text is "A, B". A count of zero reports "None",
                ' while a negative count skips the loop and returns an empty string.
                If mvarNumConstraints = 0 Then Return "None"
                Dim strList As String = ""
                For Ndx As Integer = 1 To mvarNumConstraints
                    If Ndx > 1 Then strList &= ", "
                    strList &= mvarConstraintName(Ndx)
                Next Ndx
                Return strList

            Case 112 'Transient Properties
                ' The swing check test comes first, so a swing check reads "N/A" even when
                ' transient features are shown. Otherwise a delta pressure is shown only when
                ' UnitsExist accepts its unit, and "Undefined" is returned when it does not.
                If ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck Then Return "N/A"
                If Not ShowTransientFeatures() Then Return "N/A"
                If UnitsExist(DeltaPressureUnits) Then
                    Return ToSTR(DeltaPressure) & " " & GetCustomDisplayUnit(11, DeltaPressureUnits).Trim
                Else
                    Return "Undefined"
                End If

            ' IDs 113 and 114 format their value only when it is positive; zero or a negative
            ' value reads "N/A".
            Case 113
                If FD > 0 Then
                    Return ToSTR(FD)
                Else
                    Return "N/A"
                End If

            Case 114
                If FL > 0 Then
                    Return ToSTR(FL)
                Else
                    Return "N/A"
                End If

            Case 115 'Valve Diameter
                ' The test here is EmptyString on mvarIDUnits rather than UnitsExist, the unit is
                ' looked up from IDUnits, and the unit text is not trimmed.
                If Not EmptyString(mvarIDUnits) Then
                    Return ToSTR(mvarID) & " " & GetCustomDisplayUnit(10, IDUnits)
                Else
                    Return "N/A"
                End If

            Case 116 'Entrance Pressure % Correction
                ' Only MfrSupplied counts as "Yes"; every other correction type reads "No".
                If PctDependentValues = CheckValve.checkvaleEntranceCorrectionType.MfrSupplied Then Return "Yes" Else Return "No"

            Case 117 'Transient Special Condition
                ' When transient features are hidden, or the condition is outside the four listed,
                ' no branch returns and the result is Nothing rather than "N/A".
                If ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case CheckValve.checkvalveTransientSpecialCondition.NA
                            Return "N/A"
                        Case CheckValve.checkvalveTransientSpecialCondition.None
                            Return "None"
                        Case CheckValve.checkvalveTransientSpecialCondition.IgnoreTransient
                            Return "Ignore Transient"
                        Case CheckValve.checkvalveTransientSpecialCondition.InfinitePipe
                            Return "Infinite Pipe"
                    End Select
                End If

            Case 118 'Face 1 Pressure Varies
                ' Element 0 of mvarTransientData backs face 1 and element 1 backs face 2, and both
                ' call YDataVaries with the same argument, 1.
                If mvarTransientData(0).YDataVaries(1) Then Return "Yes" Else Return "No"

            Case 119 'Face 2 Pressure Varies
                If mvarTransientData(1).YDataVaries(1) Then Return "Yes" Else Return "No"

            Case 120 'Closing Velocity
                ' As in ID 112, a swing check reports "N/A" before its units are examined.
                If ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck Then Return "N/A"
                If UnitsExist(CloseVelocityUnits) Then
                    Return ToSTR(CloseVelocity) & " " & GetCustomDisplayUnit(3, CloseVelocityUnits).Trim
                Else
                    Return "N/A"
                End If

            Case 121 'Ref. Density for % Correction
                ' The user value is converted with ToString rather than ToSTR, and its unit text
                ' is not trimmed; a density type outside the three cases returns Nothing.
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        Return RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits)
                End Select

            Case 122
                ' The flag is reported only when the parent junction's special condition is
                ' Dynamic; any other condition reads "N/A".
                If ParentJct.SpecialCondition = Junction_Mod.specialConditionType.Dynamic Then
                    If AllowOpenInTransient Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If

            Case 123
                ' TranslatingDisk is labelled "Translating Check"; an inertia model outside the
                ' four listed returns Nothing.
                If ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional Then
                    Return "Traditional"
                ElseIf ValveInertiaModel = CheckValve.checkvalveInertiaType.CloseOnDeceleration Then
                    Return "Fluid Deceleration"
                ElseIf ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck Then
                    Return "Swing Check"
                ElseIf ValveInertiaModel = CheckValve.checkvalveInertiaType.TranslatingDisk Then
                    Return "Translating Check"
                End If

            Case 151
                ' A loss table is offered only for a swing check with more than one data point;
                ' one point or none reads "Undefined".
                If ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck Then
                    If mvarValveLossVsTheta.NumDataPoints > 1 Then
                        With mvarValveLossVsTheta
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("")
                            .HeaderColumnNames.Add("Theta")
                            ' The third column is headed Cv only for CheckLosses; every other loss
                            ' model, including K factor and the curve models, gets Kv.
                            If LossType = CheckValve.checkvalveLossModel.CheckLosses Then .HeaderColumnNames.Add("Cv") Else .HeaderColumnNames.Add("Kv")
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        ' The valve's own mvarValveLossVsTheta is handed back, so the headers and
                        ' interpolation curve type set above stay on that member data set after
                        ' the call.
                        Return System.Tuple.Create(Of String, RawDataSet)("Table", mvarValveLossVsTheta)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If

            Case 152
                If ValveInertiaModel = CheckValve.checkvalveInertiaType.TranslatingDisk Then
                    ' Uses the same pattern as ID 151, here for a translating disk, with Travel
                    ' Length as the second column and mvarValveLossVsTranslation as the table.
                    If mvarValveLossVsTranslation.NumDataPoints > 1 Then
                        With mvarValveLossVsTranslation
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("")
                            .HeaderColumnNames.Add("Travel Length")
                            If LossType = CheckValve.checkvalveLossModel.CheckLosses Then .HeaderColumnNames.Add("Cv") Else .HeaderColumnNames.Add("Kv")
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        End With
                        Return System.Tuple.Create(Of String, RawDataSet)("Table", mvarValveLossVsTranslation)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If

            Case 135 'Deceleration Definition
                ' Only the close-on-deceleration model has a definition. For example, Dimensional
                ' with DecelWindowSize = 0.5 gives three lines: "Performance Type = Dimensional",
                ' "Deceleration Window = 0.5 seconds" and "Performance Curve = " followed by the
                ' performance text.
                If ValveInertiaModel <> CheckValve.checkvalveInertiaType.CloseOnDeceleration Then Return "N/A"
                Dim strDefinition As String = ""
                Select Case PerformanceDataType
                    Case GlobalDeclarations.checkvalvePerformanceDataType.NonDimensional
                        If UnitsExist(MinFullOpenVelocityUserUnits) Then
                            ' Numbers here and in IDs 139 and 141 are joined with & and so use the
                            ' default string conversion, not ToSTR.
                            strDefinition &= "Performance Type = Non-dimensional - " & MinFullOpenVelocityUser & " " & GetCustomDisplayUnit(3, MinFullOpenVelocityUserUnits)
                        Else
                            strDefinition &= "Performance Type = Non-dimensional - Minimum Open Velocity Undefined"
                        End If
                    Case GlobalDeclarations.checkvalvePerformanceDataType.Dimensional
                        strDefinition &= "Performance Type = Dimensional"
                    Case GlobalDeclarations.checkvalvePerformanceDataType.UserDefined
                        strDefinition &= "Performance Type = User Defined"
                End Select
                ' A window of zero or below adds no line, so the performance curve line then
                ' follows the performance type directly.
                If DecelWindowSize > 0.0# Then strDefinition &= vbCrLf & "Deceleration Window = " & DecelWindowSize & " seconds"
                Select Case PerformanceDataType
                    Case GlobalDeclarations.checkvalvePerformanceDataType.NonDimensional
                        ' Non-dimensional data passes the flag pair (False, True) to
                        ' GetCheckValveDynamicPerformanceText, while Dimensional and UserDefined
                        ' both pass (True, False).
                        strDefinition &= vbCrLf & "Performance Curve = " & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, False, True)
                    Case GlobalDeclarations.checkvalvePerformanceDataType.Dimensional
                        strDefinition &= vbCrLf & "Performance Curve = " & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, True, False)
                    Case GlobalDeclarations.checkvalvePerformanceDataType.UserDefined
                        strDefinition &= vbCrLf & "Performance Curve = " & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, True, False)
                End Select

                ' Only user-defined performance data carries a table: mvarDecelUserRawData is
                ' returned with Deceleration and Velocity columns, while the other types return
                ' the text alone.
                If PerformanceDataType = GlobalDeclarations.checkvalvePerformanceDataType.UserDefined Then
                    With mvarDecelUserRawData
                        .HeaderColumnNames.Clear()
                        .HeaderColumnNames.Add("")
                        .HeaderColumnNames.Add("Deceleration")
                        .HeaderColumnNames.Add("Velocity")
                        .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                    End With
                    Return System.Tuple.Create(Of String, RawDataSet)(strDefinition, mvarDecelUserRawData)
                End If
                Return strDefinition

            Case 139 'Swing Check Properties
                ' Builds one line per property, each ending in vbCrLf, and ends with an
                ' orientation line that has no trailing break. A property whose unit fails
                ' UnitsExist reads "N/A" instead of a value.
                If ValveInertiaModel <> CheckValve.checkvalveInertiaType.SwingCheck Then Return "N/A"
                Dim strSwingCheckProperties As String = ""
                If UnitsExist(LengthToCGUserUnits) Then
                    strSwingCheckProperties &= "Length to CG = " & LengthToCGUser & " " & GetCustomDisplayUnit(0, LengthToCGUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Length to CG = N/A" & vbCrLf
                End If

                If UnitsExist(DiskAreaUserUnits) Then
                    strSwingCheckProperties &= "Disk Area = " & DiskAreaUser & " " & GetCustomDisplayUnit(1, DiskAreaUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Disk Area = N/A" & vbCrLf
                End If

                If UnitsExist(DiskWeightUserUnits) Then
                    strSwingCheckProperties &= "Disk Weight = " & DiskWeightUser & " " & GetCustomDisplayUnit(36, DiskWeightUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Disk Weight = N/A" & vbCrLf
                End If

                If UnitsExist(DiskInertiaUserUnits) Then
                    strSwingCheckProperties &= "Disk Inertia = " & DiskInertiaUser & " " & GetCustomDisplayUnit(32, DiskInertiaUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Disk Inertia = N/A" & vbCrLf
                End If

                ' FluidMassType and FluidMassUser are the same fields that the translating disk
                ' branch of ID 141 reads, whereas its disk and spring values come from separate
                ' _Trans fields.
                Select Case FluidMassType
                    Case GlobalDeclarations.checkvalveFluidMassType.Calculated
                        strSwingCheckProperties &= "Fluid Mass = Calculated" & vbCrLf
                    Case GlobalDeclarations.checkvalveFluidMassType.User
                        If UnitsExist(FluidMassUserUnits) Then
                            strSwingCheckProperties &= "Fluid Mass = " & FluidMassUser & " " & GetCustomDisplayUnit(28, FluidMassUserUnits) & vbCrLf
                        Else
                            strSwingCheckProperties &= "Fluid Mass = N/A" & vbCrLf
                        End If
                    Case GlobalDeclarations.checkvalveFluidMassType.None
                        strSwingCheckProperties &= "Fluid Mass = N/A" & vbCrLf
                End Select

                If UnitsExist(LeverCGLocationUserUnits) Then
                    ' The three counterweight lines have no space after "=", and their unit text
                    ' is not trimmed.
                    strSwingCheckProperties &= "Counterweight Length to CG =" & LeverCGLocationUser & " " & GetCustomDisplayUnit(0, LeverCGLocationUserUnits) & vbCrLf
                Else
                    strSwingCheckProperties &= "Counterweight Length to CG = N/A" & vbCrLf
                End If

                If UnitsExist(LeverTotalWeightUserUnits) Then
                    strSwingCheckProperties &= "Counterweight Weight =" & LeverTotalWeightUser & " " & GetCustomDisplayUnit(36, LeverTotalWeightUserUnits) & vbCrLf
                Else
                    strSwingCheckProperties &= "Counterweight Weight = N/A" & vbCrLf
                End If

                If UnitsExist(LeverTotalInertiaUserUnits) Then
                    strSwingCheckProperties &= "Counterweight Inertia =" & LeverTotalInertiaUser & " " & GetCustomDisplayUnit(32, LeverTotalInertiaUserUnits) & vbCrLf
                Else
                    strSwingCheckProperties &= "Counterweight Inertia = N/A" & vbCrLf
                End If

                ' The lever angle is shown only from -180 to 180 inclusive, with the unit text
                ' placed right after the number and no space between.
                If LeverAngle >= -180.0# And LeverAngle <= 180.0# Then
                    strSwingCheckProperties &= "Lever Angle =" & LeverAngle & GetCustomDisplayUnit(37, "deg") & vbCrLf
                Else
                    strSwingCheckProperties &= "Lever Angle = N/A" & vbCrLf
                End If


                If UnitsExist(SpringConstantUserUnits) Then
                    strSwingCheckProperties &= "Spring Constant = " & SpringConstantUser & " " & GetCustomDisplayUnit(42, SpringConstantUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Spring Constant = N/A" & vbCrLf
                End If


                If UnitsExist(ValveClosedTorqueUserUnits) Then
                    strSwingCheckProperties &= "Closed Torque = " & ValveClosedTorqueUser & " " & GetCustomDisplayUnit(36, ValveClosedTorqueUserUnits).Trim & vbCrLf
                Else
                    strSwingCheckProperties &= "Closed Torque = N/A" & vbCrLf
                End If

                ' A theta of 0 or more is printed with "deg" appended directly; a negative theta
                ' reads "N/A".
                If ThetaMin >= 0.0# Then
                    strSwingCheckProperties &= "Minimum Theta = " & ThetaMin & "deg" & vbCrLf
                Else
                    strSwingCheckProperties &= "Minimum Theta = N/A" & vbCrLf
                End If

                If ThetaMax >= 0.0# Then
                    strSwingCheckProperties &= "Maximum Theta = " & ThetaMax & "deg" & vbCrLf
                Else
                    strSwingCheckProperties &= "Maximum Theta = N/A" & vbCrLf
                End If

                strSwingCheckProperties &= "Orientation = "

                Select Case ValveOrientationType
                    Case CheckValve.checkvalveOrientation.Horizontal
                        strSwingCheckProperties &= "Horizontal"
                    Case CheckValve.checkvalveOrientation.Vertical
                        strSwingCheckProperties &= "Vertical (Upward Flow)"
                    Case CheckValve.checkvalveOrientation.SpecifyAngle
                        strSwingCheckProperties &= "Specified Angle"
                End Select

                ' The angle is appended for any orientation type whenever it is 0 or more, so
                ' Horizontal with an angle of 0 reads "Orientation = Horizontal (0 deg)".
                If ValveOrientationAngle >= 0.0# Then strSwingCheckProperties &= " (" & ValveOrientationAngle & " deg)"
                Return strSwingCheckProperties

            Case 141 'Translating Disk Properties 
                ' Follows the layout of ID 139 but reads the _Trans fields for disk area, disk
                ' weight and spring constant, and has no inertia, counterweight, lever or theta
                ' lines.
                If ValveInertiaModel <> CheckValve.checkvalveInertiaType.TranslatingDisk Then Return "N/A"
                Dim strTranslatingCheckProperties As String = ""

                If UnitsExist(MaxTravelLengthUserUnits) Then
                    strTranslatingCheckProperties &= "Max Travel Length = " & MaxTravelLengthUser & " " & GetCustomDisplayUnit(0, MaxTravelLengthUserUnits).Trim & vbCrLf
                Else
                    strTranslatingCheckProperties &= "Max Travel Length = N/A" & vbCrLf
                End If

                If UnitsExist(DiskAreaUserUnits_Trans) Then
                    strTranslatingCheckProperties &= "Disk Area = " & DiskAreaUser_Trans & " " & GetCustomDisplayUnit(1, DiskAreaUserUnits_Trans).Trim & vbCrLf
                Else
                    strTranslatingCheckProperties &= "Disk Area = N/A" & vbCrLf
                End If

                If UnitsExist(DiskWeightUserUnits_Trans) Then
                    strTranslatingCheckProperties &= "Disk Weight = " & DiskWeightUser_Trans & " " & GetCustomDisplayUnit(36, DiskWeightUserUnits_Trans).Trim & vbCrLf
                Else
                    strTranslatingCheckProperties &= "Disk Weight = N/A" & vbCrLf
                End If

                Select Case FluidMassType
                    Case GlobalDeclarations.checkvalveFluidMassType.Calculated
                        strTranslatingCheckProperties &= "Fluid Mass = Calculated" & vbCrLf
                    Case GlobalDeclarations.checkvalveFluidMassType.User
                        If UnitsExist(FluidMassUserUnits) Then
                            strTranslatingCheckProperties &= "Fluid Mass = " & FluidMassUser & " " & GetCustomDisplayUnit(28, FluidMassUserUnits) & vbCrLf
                        Else
                            strTranslatingCheckProperties &= "Fluid Mass = N/A" & vbCrLf
                        End If
                    Case GlobalDeclarations.checkvalveFluidMassType.None
                        strTranslatingCheckProperties &= "Fluid Mass = N/A" & vbCrLf
                End Select

                If UnitsExist(SpringConstantUserUnits_Trans) Then
                    strTranslatingCheckProperties &= "Spring Constant = " & SpringConstantUser_Trans & " " & GetCustomDisplayUnit(42, SpringConstantUserUnits_Trans).Trim & vbCrLf
                Else
                    strTranslatingCheckProperties &= "Spring Constant = N/A" & vbCrLf
                End If

                If UnitsExist(ValveClosedForceUserUnits) Then
                    strTranslatingCheckProperties &= "Closed Force = " & ValveClosedForceUser & " " & GetCustomDisplayUnit(36, ValveClosedForceUserUnits).Trim & vbCrLf
                Else
                    strTranslatingCheckProperties &= "Closed Force = N/A" & vbCrLf
                End If

                strTranslatingCheckProperties &= "Orientation = "

                Select Case ValveOrientationType
                    Case CheckValve.checkvalveOrientation.Horizontal
                        strTranslatingCheckProperties &= "Horizontal"
                    Case CheckValve.checkvalveOrientation.Vertical
                        strTranslatingCheckProperties &= "Vertical (Upward Flow)"
                    Case CheckValve.checkvalveOrientation.SpecifyAngle
                        strTranslatingCheckProperties &= "Specified Angle"
                End Select

                ' As in ID 139, a non-negative angle is appended whatever the orientation type.
                If ValveOrientationAngle >= 0.0# Then strTranslatingCheckProperties &= " (" & ValveOrientationAngle & " deg)"

                Return strTranslatingCheckProperties

        End Select
    End Function

End Class
