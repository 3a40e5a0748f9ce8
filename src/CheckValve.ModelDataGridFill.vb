' Writes one parameter's cells for a check-valve junction onto a tab-separated row in ClipSB, with
' ParamNum choosing which parameter. Most cases put a tab before each value, so one cell can
' become several columns: a value and its unit, or a label and a filler. When a field does not
' apply to the current loss type or inertia model, the branch appends the same number of empty
' tabs as the filled branch, which keeps later columns lined up. All data comes from the class's
' own state, except case 122, which reads ParentObj.SpecialCondition. When EXE_Mode is set, On
' Error Resume Next lets a failing append be skipped instead of stopping the row.
Option Strict Off
Option Explicit On

Partial Friend Class CheckValve
	
    '
    '
    '
    '
    '
    '
    '
    '
    '
    '
    '

    '
    '
    '
    '
    '
    '
    '
    '
    '
    '
    '
    '
    '
    'Transient properties
    'Purpose: Model flow reversal though checkvalves
    '
    'common transient properties
    'these properties are used no matter what transient data exists
    '
    '

    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        '
        'Purpose: Fill JctTypeMDTable with appropriate parameter data for Check-Valve junction
        Dim temp_ As String
        ' Used as the loop counter for both the five curve-fit cells in case 105 and the
        ' constraint-name loop in case 110.
        Dim ConstraintNum As Integer
        '
        '-----------------------------------------------------------------------------------------
        'General:
        '-----------------------------------------------------------------------------------------
        '
        If EXE_Mode Then On Error Resume Next
        '
        Select Case ParamNum
            ' Loss label. The two constant types show a label only when the user loss value is
            ' positive, so a value of 0 gives one empty cell. LossType values that are not listed
            ' here append nothing.
            Case 102
                '
                'Loss Data
                '---------
                '
                Select Case LossType
                    Case 0 'ckvConstant
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & "Cv Constant")
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ' Kv constant follows the same rule as the Cv constant: with no positive
                    ' value, the cell stays blank.
                    Case 7 'ckvKV_Constant
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & "Kv Constant")
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ' A fixed K always shows its label, even when the value is zero or negative.
                    Case 1 'ckvFixed_K
                        ClipSB.Append(vbTab & "K Factor")
                    Case 2 'ckvVariable
                        ClipSB.Append(vbTab & "K Variable")
                    Case 3 '"ckvResistanceCurve"
                        ClipSB.Append(vbTab & "Resistance Curve")
                End Select
                '
            Case 103
                '
                'Value
                '-----
                '
                Select Case LossType
                    ' The value column uses the same positive-value test as the label column in
                    ' case 102, so the label and the number are blank or filled together.
                    Case 0 '"ckvConstant"
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    Case 7 '"ckvKV_Constant"
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ' A fixed K writes the user loss value as it is, with no positive check, to
                    ' match its unconditional label.
                    Case 1 '"ckvFixed_K"
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Case 2 '"ckvVariable"
                        ' The variable and resistance-curve types have no single number, so the
                        ' value cell shows the word "Variable".
                        ClipSB.Append(vbTab & "Variable")
                    Case 3 '"ckvResistanceCurve"
                        ClipSB.Append(vbTab & "Variable")
                End Select
                '
            Case 104
                '
                'Flow Type & Flow Units
                '----------------------
                '
                Select Case LossType
                    ' For the three constant types, four empty cells stand in for the flow-type
                    ' label, its unit, the second-quantity label and its unit that the Else branch
                    ' writes.
                    Case 0, 1, 7 'ckvConstant, ckvFixed_K or ckvKV_Constant
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                    Case Else
                        ' FlowType picks the first label/unit pair: 0 volumetric, 1 mass, 2
                        ' velocity, 3 Reynolds. Reynolds number is dimensionless, so its unit cell
                        ' holds "None". A FlowType outside 0 to 3 appends no cells here.
                        If FlowType = 0 Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ' The first argument of GetCustomDisplayUnit picks the unit family to
                            ' display. The trailing comments pair 4 with volumetric flow, 5 with
                            ' mass flow and 3 with velocity.
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(4, FlowUnits).Trim) 'vol. flow rate
                        ElseIf FlowType = 1 Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(5, FlowUnits).Trim) 'mass flow rate
                        ElseIf FlowType = 2 Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(3, FlowUnits).Trim) 'velocity
                        ElseIf FlowType = 3 Then
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None") 'Reynolds
                        End If
                        ' The second pair depends on the loss type. The variable type is tabulated
                        ' against K, which has no unit. A resistance curve uses head or pressure
                        ' loss. Example: LossType 2 with FlowType 0 gives "Vol. Flow Rate", the
                        ' unit, "K" and "None", which is four cells.
                        If LossType = 2 Then ' ckvVariable
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf LossType = 3 Then
                            ' PressureType 0 selects head with unit family 0. Any other value
                            ' selects pressure with family 6.
                            If PressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(0, PressureUnits).Trim) 'Head
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(6, PressureUnits).Trim) 'Pressure
                            End If
                        End If
                End Select
                '
            Case 105
                '
                'Entry Type & Values
                '-------------------
                '
                Select Case LossType
                    ' Five blank cells match the five curve-fit constants or the five "XY-Data"
                    ' cells that the variable types write.
                    Case 0, 1, 7 'ckvConstant, ckvFixed_K or ckvKV_Constant
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                    Case Else
                        ' Any CurveFitType other than 1, -2 or 2 appends no cells in this case.
                        If CurveFitType = 1 Or CurveFitType = -2 Then 'equation or standard
                            'Show curve fit equation constants
                            For ConstraintNum = 0 To 4
                                ' CurveFitConstant gives 0 from NumCurveFitConsts on. For example,
                                ' NumCurveFitConsts = 2 shows constants 0 and 1 and pads the last
                                ' three cells with 0.
                                ClipSB.Append(vbTab & ToSTR(CurveFitConstant(ConstraintNum)))
                            Next
                        ElseIf CurveFitType = 2 Then 'table
                            ' A tabular fit has no equation constants, so each of the five columns
                            ' shows "XY-Data" instead.
                            For ConstraintNum = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                End Select
                '
            Case 106
                '
                'Restricted Area
                '---------------
                '
                If UnitsExist(RestrictedAreaUnits) Then
                    ' The restricted area is shown only when its unit string exists. Without one,
                    ' both the value cell and the unit cell are left blank.
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
                '
            Case 107
                '
                'Test Pipe/Base Area
                '-------------------
                '
                Select Case mvarBaseAreaType
                    ' Each base-area option fills two cells. A pipe-based choice shows its label
                    ' and an empty unit cell. A value choice or an area choice shows the number
                    ' and its area unit (family 1).
                    Case 0 'apUpstream
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case 1 'apDownstream
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case 2 'apValue
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim)
                    ' The area choice is formatted the same way as the value choice, with the same
                    ' stored value and units.
                    Case 3 'apArea
                        ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(1, mvarBaseAreaUnits).Trim)
                    Case 4 'apUpstreamReduced
                        ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case 5 'apDownstreamReduced
                        ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                End Select
            ' Size-control status comes from mvarOptimizeFlag. Only 5, 3 and 2 have their own
            ' labels. Any other value, zero included, shows "None".
            Case 108
                '
                'Size Control Vessel
                '-------------------
                '
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
        '
            Case 109
                '
                'Placeholder (therefore nothing to do here)
                '------------------------------------------

            Case 110
                '
                'Constraints
                '-----------
                '
                If mvarNumConstraints = 0 Then
                    ' A count of exactly zero shows "None". Any other count takes the Else branch.
                    ClipSB.Append(vbTab & "None")
                Else
                    'at least one constraint
                    temp_ = ""
                    ' Constraint names are read from index 1 up to the count, so slot 0 is never
                    ' used. Example: a count of 2 gives "name1, name2" in one cell. A negative
                    ' count runs no loop and leaves one empty cell.
                    For ConstraintNum = 1 To mvarNumConstraints
                        ' A comma separator goes before every name except the first, so the joined
                        ' text has no leading or trailing comma.
                        If ConstraintNum > 1 Then
                            temp_ = temp_ & ", "
                        End If
                        temp_ = temp_ & mvarConstraintName(ConstraintNum)
                    Next 'constraintNum
                    ' Every constraint name goes into a single cell, so the column count does not
                    ' change with the number of constraints.
                    ClipSB.Append(vbTab & temp_)
                End If

            ' No cells are appended for this number, or for the other cases with empty bodies.
            Case 111
                '
                'Placeholder (therefore nothing to do here)
                '------------------------------------------
                '
            Case 112
                '
                'Delta Pressure
                '--------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The swing-check model does not use this delta-pressure entry. Both the value
                    ' cell and the unit cell get the special output text from
                    ' GetSpecialOutputFlags(3, False).
                    ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                Else
                    ' With transient features hidden, the same special text fills both cells, as
                    ' it does for a swing check.
                    If ShowTransientFeatures() = False Then
                        ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                        ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    Else
                        ' A delta pressure is printed only when its unit exists. The unit is shown
                        ' in display family 11.
                        If UnitsExist(DeltaPressureUnits) Then
                            ClipSB.Append(vbTab & ToSTR(DeltaPressure))
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(11, DeltaPressureUnits).Trim)
                        Else 'no units for pressure
                            ClipSB.Append(vbTab & vbTab)
                        End If 'units for pressure exist
                    End If
                End If
                '
            Case 113
                '
            Case 114
                '
            Case 115
                '
                'ID
                '--
                '
                If Not EmptyString(mvarIDUnits) Then
                    ' The ID is written only when mvarIDUnits is not empty. Otherwise this case
                    ' appends no cells at all.
                    ClipSB.Append(vbTab & ToSTR(mvarID))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(10, IDUnits))
                End If
                '
            Case 116
                '
                '"% Dependent Valve Values"
                '--------------------------
                '
                If PctDependentValues = 0 Then
                    ' A PctDependentValues of 0 shows "Yes". Every nonzero value shows "No".
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
                '
            Case 117
                '
                'Transient Special Condition
                '---------------------------
                '
                Select Case TransientSpecialCondition
                    ' Only conditions 0 and 1 have text. Any other value appends nothing.
                    Case 0 ' ckvNormal
                        ClipSB.Append(vbTab & "None")
                    Case 1 ' ckvIgnoreTransient
                        ClipSB.Append(vbTab & "Ignore Transient")
                End Select
                '
            Case 118
                '
                'Check Valve Motion (Opening)
                '----------------------------
                '
                If mvarTransientData(0).YDataVaries(1) = True Then
                    ' Entry 0 of mvarTransientData is read for the opening motion and entry 1 for
                    ' closing motion. "Yes" is shown when YDataVaries(1) is True for that entry.
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
                '
            Case 119
                '
                'Check Valve Motion (Closing)
                '---------------------------
                '
                If mvarTransientData(1).YDataVaries(1) = True Then
                    ' Closing motion uses the same YDataVaries(1) test on the second
                    ' transient-data entry.
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
                '
            Case 120
                '
                ' Deceleration Constraints
                '-------------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' A swing check does not use the close velocity, so both cells show the
                    ' special output text.
                    ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    ClipSB.Append(vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                Else
                    ' For the other inertia models, the close velocity and its velocity unit
                    ' (family 3) appear only when the unit exists. Otherwise two blanks keep the
                    ' width.
                    If UnitsExist(CloseVelocityUnits) Then '"closeVelocity"
                        ClipSB.Append(vbTab & ToSTR(CloseVelocity))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(3, CloseVelocityUnits).Trim)
                    Else 'no units for velocity
                        ClipSB.Append(vbTab & vbTab)
                    End If 'units for velocity exist
                End If
            Case 121
                '
                'Auto Reference Density Correction
                '---------------------------------
                '
                Select Case RefDensityType
                    ' Each density option takes two cells. The fixed options add an empty unit
                    ' cell after their label.
                    Case refdensityEnum.NoCorrection '"None"
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case refdensityEnum.WaterAtSTP '"Water"
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case refdensityEnum.UserSpecified '"User Specified"
                        ' A user-specified density writes its number with ToString and its unit in
                        ' family 8.
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString & vbTab & GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select
            Case 123
                '
                'Inertial Model
                '--------------
                '
                If ValveInertiaModel = checkvalveInertiaType.Traditional Then
                    ' Only the four listed inertia models produce a label. Any other value appends
                    ' no cell.
                    ClipSB.Append(vbTab & "Traditional")
                ElseIf ValveInertiaModel = checkvalveInertiaType.CloseOnDeceleration Then
                    'It's a deceleration valve
                    ClipSB.Append(vbTab & "Fluid Deceleration")
                ElseIf ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    'it's a swing check valve
                    ClipSB.Append(vbTab & "Swing Check")
                ElseIf ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    'use translating disk
                    ClipSB.Append(vbTab & "Translating Check")
                End If
                '
            Case 124
                '
            Case 125
                '
            Case 126
                '
            Case 127
                '
            Case 128
                '
            Case 129
                '
            Case 130
                '
            Case 131
                '
            Case 132
                '
            Case 133
                '
            Case 134
                '
            Case 135
                '
                'Perf Data Type
                '--------------
                '
                If ValveInertiaModel = checkvalveInertiaType.CloseOnDeceleration Then
                    ' Only the fluid-deceleration model fills these columns: type label, minimum
                    ' fully-open velocity, its unit, window size and data source, which makes five
                    ' cells. Every other model gets five blanks.
                    Select Case PerformanceDataType
                        Case checkvalvePerformanceDataType.NonDimensional
                            ClipSB.Append(vbTab & "Non-dimensional")
                            ' The non-dimensional type is the only one that shows the minimum
                            ' fully-open velocity. It is concatenated directly, using the implicit
                            ' conversion that Option Strict Off allows.
                            If UnitsExist(MinFullOpenVelocityUserUnits) Then
                                ClipSB.Append(vbTab & MinFullOpenVelocityUser & vbTab & GetCustomDisplayUnit(3, MinFullOpenVelocityUserUnits))
                            Else 'no units for velocity
                                ClipSB.Append(vbTab & vbTab)
                            End If 'units for velocity exist
                        Case checkvalvePerformanceDataType.Dimensional
                            ' The dimensional and user-defined types have no minimum velocity, so
                            ' special output text fills the value and unit cells. This gives three
                            ' cells, the same as the non-dimensional branch.
                            ClipSB.Append(vbTab & "Dimensional" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)) & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                        Case checkvalvePerformanceDataType.UserDefined
                            ClipSB.Append(vbTab & "User Defined" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)) & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    End Select
                    'append set Decel Window Size
                    If DecelWindowSize > 0 Then
                        ' Only a positive window size shows its value. At zero or below an empty
                        ' cell is appended, so the data-source text that follows stays in the
                        ' same column as when a size is set.
                        ClipSB.Append(vbTab & DecelWindowSize & " seconds")
                    Else
                        'Leave the entry blank so the user knows the value must be changed
                        ClipSB.Append(vbTab)
                    End If
                    ' The data-source cell comes from GetCheckValveDynamicPerformanceText. The
                    ' non-dimensional type passes (False, True) and the other two pass (True,
                    ' False).
                    Select Case PerformanceDataType
                        Case checkvalvePerformanceDataType.NonDimensional
                            ClipSB.Append(vbTab & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, False, True))
                        Case checkvalvePerformanceDataType.Dimensional
                            ClipSB.Append(vbTab & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, True, False))
                        Case checkvalvePerformanceDataType.UserDefined
                            ClipSB.Append(vbTab & GetCheckValveDynamicPerformanceText(DynamicPerformanceDataSource, True, False))
                    End Select
                Else
                    ' Five blanks, one for each of the five cells the fluid-deceleration branch
                    ' writes.
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
                '
                'Minimum Fully Open Velocity
                'Fluid Deceleration Window Size
                'Dynamic Performance Data Source
                '
            Case 136
                '
            Case 137
                '
            Case 138
                '
            Case 139
                '
                'Length to CG
                '------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' Every block in this case writes only for the swing check model. For any
                    ' other model, the final Else adds 25 empty cells in one append.
                    If UnitsExist(LengthToCGUserUnits) Then
                        ' The swing-check length to the centre of gravity is shown with a length
                        ' unit (family 0). The value is concatenated without ToSTR.
                        ClipSB.Append(vbTab & LengthToCGUser & vbTab & GetCustomDisplayUnit(0, LengthToCGUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Disk Area
                '---------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The swing-check disk area is shown with the area unit family. It uses fields
                    ' separate from the _Trans fields that the translating model reads in case
                    ' 141.
                    If UnitsExist(DiskAreaUserUnits) Then
                        ClipSB.Append(vbTab & DiskAreaUser & vbTab & GetCustomDisplayUnit(1, DiskAreaUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Disk Weight
                '-----------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The disk weight uses unit family 36, which this case also uses for total
                    ' weight and holding torque.
                    If UnitsExist(DiskWeightUserUnits) Then
                        ClipSB.Append(vbTab & DiskWeightUser & vbTab & GetCustomDisplayUnit(36, DiskWeightUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Disk Inertia
                '------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The disk inertia uses unit family 32, the same family as the total
                    ' rotational inertia below.
                    If UnitsExist(DiskInertiaUserUnits) Then
                        ClipSB.Append(vbTab & DiskInertiaUser & vbTab & GetCustomDisplayUnit(32, DiskInertiaUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Fluid Mass
                '----------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The fluid mass shows two cells for each listed type. "Calculated" and "None"
                    ' pair their label with special output text. A user mass shows its value and
                    ' unit, or two blanks when it has no unit. A FluidMassType that is not listed
                    ' appends nothing.
                    Select Case FluidMassType
                        Case checkvalveFluidMassType.Calculated '"CalculateMass"
                            ClipSB.Append(vbTab & "Calculated" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                        Case checkvalveFluidMassType.User '"UserSpecifiedMass"
                            If UnitsExist(FluidMassUserUnits) Then
                                ClipSB.Append(vbTab & CStr(FluidMassUser) & vbTab & GetCustomDisplayUnit(28, FluidMassUserUnits))
                            Else
                                ClipSB.Append(vbTab & vbTab)
                            End If
                        Case checkvalveFluidMassType.None '"Nada"
                            ClipSB.Append(vbTab & "None" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    End Select
                End If
                '
                'CG from pivot (lever radius)
                '---------------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The lever centre-of-gravity distance from the pivot is shown with length
                    ' family 0. It is converted with CStr, not ToSTR.
                    If UnitsExist(LeverCGLocationUserUnits) Then
                        ClipSB.Append(vbTab & CStr(LeverCGLocationUser) & vbTab & GetCustomDisplayUnit(0, LeverCGLocationUserUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Total Weight
                '------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The total weight is shown with family 36, and its unit is not trimmed here.
                    If UnitsExist(LeverTotalWeightUserUnits) Then
                        ClipSB.Append(vbTab & CStr(LeverTotalWeightUser) & vbTab & GetCustomDisplayUnit(36, LeverTotalWeightUserUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Total Rotational Inertia
                '------------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The total rotational inertia is shown with family 32, and its unit is not
                    ' trimmed here.
                    If UnitsExist(LeverTotalInertiaUserUnits) Then
                        ClipSB.Append(vbTab & CStr(LeverTotalInertiaUser) & vbTab & GetCustomDisplayUnit(32, LeverTotalInertiaUserUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If

                '
                'Lever Angle
                '---------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The limits are inclusive, so -180 and 180 are shown. An in-range angle and
                    ' its unit share one cell, as does an out-of-range value such as the -999
                    ' default, which gives one empty cell.
                    If (LeverAngle >= -180# And LeverAngle <= 180#) Then
                        ' The angle and the unit from family 37 are joined with no tab between
                        ' them, so they take a single column.
                        ClipSB.Append(vbTab & CStr(LeverAngle) & GetCustomDisplayUnit(37, "deg"))
                    Else
                        'Default out of range include =-999
                        ClipSB.Append(vbTab)
                    End If
                End If
                '
                'Spring Constant
                '---------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The swing-check spring constant is shown with unit family 42. The
                    ' translating model reads its own _Trans spring fields instead.
                    If UnitsExist(SpringConstantUserUnits) Then
                        ClipSB.Append(vbTab & CStr(SpringConstantUser) & vbTab & GetCustomDisplayUnit(42, SpringConstantUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Holding Torque at Closed
                '------------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    ' The holding torque at closed is written with family 36, and the unit is
                    ' trimmed.
                    If UnitsExist(ValveClosedTorqueUserUnits) Then
                        ClipSB.Append(vbTab & CStr(ValveClosedTorqueUser) & vbTab & GetCustomDisplayUnit(36, ValveClosedTorqueUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    '
                    'Minimum Angle
                    '-------------
                    '
                    If ThetaMin >= 0 Then
                        ' A negative ThetaMin means the value is not set and gives one empty cell.
                        ' Zero and above are written with "deg" attached directly, with no space.
                        ClipSB.Append(vbTab & CStr(ThetaMin) & "deg")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                    '
                    'Maximum Angle
                    '-------------
                    '
                    If ThetaMax >= 0 Then
                        ' ThetaMax uses the same rule that a negative value means unset, and it
                        ' also leaves a single empty cell.
                        ClipSB.Append(vbTab & CStr(ThetaMax) & "deg")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                    '
                    'Type of Orientation
                    '-------------------
                    '
                    'make orientation not dimmed fix #39504
                    Select Case ValveOrientationType
                        ' An orientation type that is not listed appends no cell, so the row is
                        ' left one column short.
                        Case checkvalveOrientation.Horizontal
                            ClipSB.Append(vbTab & "Horizontal")
                        Case checkvalveOrientation.Vertical
                            ClipSB.Append(vbTab & "Vertical (Upward Flow)")
                        Case checkvalveOrientation.SpecifyAngle
                            ClipSB.Append(vbTab & "Specified Angle")
                    End Select
                    '
                    If ValveOrientationAngle >= 0 Then
                        ' The orientation angle follows the same non-negative rule as the theta
                        ' limits, but it adds a space before "deg".
                        ClipSB.Append(vbTab & CStr(ValveOrientationAngle) & " deg")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ' Twenty-five blanks: ten value/unit pairs make 20 cells. The lever angle,
                    ' minimum angle, maximum angle, orientation type and orientation angle add one
                    ' cell each, for 25 in total.
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
                '
            Case 140
                '
            Case 141
                '
                'Max Disk Travel Length
                '----------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    'We are modeling a translating valve, not a swing check valve
                    If UnitsExist(MaxTravelLengthUserUnits) Then
                        ' Every block in this case checks for the translating-disk model. For any
                        ' other model, only the final Else writes cells, which is the 14 blanks
                        ' below.
                        ClipSB.Append(vbTab & CStr(MaxTravelLengthUser) & vbTab & GetCustomDisplayUnit(0, MaxTravelLengthUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Disk Area
                '---------
                'This is a common entry but specific units
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    If UnitsExist(DiskAreaUserUnits_Trans) Then
                        ' The translating model has its own _Trans area fields, so a swing-check
                        ' disk area does not leak into this column.
                        ClipSB.Append(vbTab & CStr(DiskAreaUser_Trans) & vbTab & GetCustomDisplayUnit(1, DiskAreaUserUnits_Trans).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Disk Weight
                '-----------
                'This is a common entry but specific units
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    If UnitsExist(DiskWeightUserUnits_Trans) Then
                        ' The translating disk weight uses weight family 36 with its own _Trans
                        ' value and units.
                        ClipSB.Append(vbTab & CStr(DiskWeightUser_Trans) & vbTab & GetCustomDisplayUnit(36, DiskWeightUserUnits_Trans).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Fluid Mass
                '----------
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    ' The fluid-mass fields are shared with the swing-check branch of case 139.
                    ' Both models read the same FluidMassType, FluidMassUser and units.
                    Select Case FluidMassType
                        Case checkvalveFluidMassType.Calculated '"CalculateMass"
                            ClipSB.Append(vbTab & "Calculated" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                        Case checkvalveFluidMassType.User '"UserSpecifiedMass"
                            If UnitsExist(FluidMassUserUnits) Then
                                ClipSB.Append(vbTab & CStr(FluidMassUser) & vbTab & GetCustomDisplayUnit(28, FluidMassUserUnits))
                            Else
                                ClipSB.Append(vbTab & vbTab)
                            End If
                        Case checkvalveFluidMassType.None '"Nada"
                            ClipSB.Append(vbTab & "None" & vbTab & GetSpecialOutputText(GetSpecialOutputFlags(3, False)))
                    End Select
                End If
                '
                'Spring Constant
                '---------------
                'This is a common entry but specific units
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    If UnitsExist(SpringConstantUserUnits_Trans) Then
                        ' The translating spring constant is written with family 42 from the
                        ' _Trans fields.
                        ClipSB.Append(vbTab & CStr(SpringConstantUser_Trans) & vbTab & GetCustomDisplayUnit(42, SpringConstantUserUnits_Trans).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Holding Force at Closed
                '-----------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    If UnitsExist(ValveClosedForceUserUnits) Then
                        ' The holding force at closed is written with family 36, which case 139
                        ' also uses for holding torque.
                        ClipSB.Append(vbTab & CStr(ValveClosedForceUser) & vbTab & GetCustomDisplayUnit(36, ValveClosedForceUserUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
                '
                'Type of Orientation
                '-------------------
                '
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    ' Six value/unit pairs (12 cells) plus the orientation type and orientation
                    ' angle give 14 columns. This matches the 14 blanks written when the model is
                    ' not translating.
                    Select Case ValveOrientationType
                        Case checkvalveOrientation.Horizontal
                            ClipSB.Append(vbTab & "Horizontal")
                        Case checkvalveOrientation.Vertical
                            ClipSB.Append(vbTab & "Vertical (Upward Flow)")
                        Case checkvalveOrientation.SpecifyAngle
                            ClipSB.Append(vbTab & "Specified Angle")
                    End Select
                    '
                    If ValveOrientationAngle >= 0 Then
                        ClipSB.Append(vbTab & CStr(ValveOrientationAngle) & " deg")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else 
                    'Not displayed
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
                '
            Case 151
                'Valve Loss Coefficient vs Theta Exists
                '---------------------------------------
                '
                If (mvarValveLossVsTheta.NumDataPoints > 1) Then
                    ' A curve needs more than one point to be reported. A single point shows
                    ' "Undefined", the same as none.
                    ClipSB.Append(vbTab & "Exists")
                Else
                    ClipSB.Append(vbTab & "Undefined")
                End If
                '
            Case 152
                'Valve Loss Coefficient vs Translation Exists
                '---------------------------------------------
                '
                If (mvarValveLossVsTranslation.NumDataPoints > 1) Then
                    ' The translation curve uses the same more-than-one-point rule as the theta
                    ' curve.
                    ClipSB.Append(vbTab & "Exists")
                Else
                    ClipSB.Append(vbTab & "Undefined")
                End If
                '
            Case 122
                '
                'Allow Opening in Transient
                '--------------------------
                '
                If ParentObj.SpecialCondition = 1 Then
                    ' Case 122 sits after 151 and 152 in the source, but Select Case matches the
                    ' value, so its position has no effect. The Yes/No answer is shown only when
                    ' the parent's SpecialCondition is 1. Any other condition shows "N/A".
                    If AllowOpenInTransient Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A")
                End If
                '
        End Select
        '
    End Sub
End Class
