' Appends one relief valve's settings to a tab-separated clipboard text buffer, one column group
' at a time, with ParamNum choosing which group is written. Each case either turns a coded setting
' (loss model, valve type, area basis, opening and closing modes) into a display label, or writes
' a value followed by its display unit. When a unit is missing, a value is not positive or an
' option does not apply, it writes empty or "N/A" cells instead. Every appended cell starts with a
' tab, so the number of tabs a case writes is the number of columns it fills. The StringBuilder is
' only appended to, never cleared, so successive calls build up one row of text.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraTreeList
Imports System.Text
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraCharts

Partial Friend Class ReliefValve

    ''' <summary>
    ''' ParamNum values with no matching case, and those marked as no longer used, append nothing.
    ''' ClipSB is the only argument this method changes, and it only appends to it.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)
        ' In EXE_Mode, a runtime error skips to the next statement, so a failing lookup such as a
        ' unit name or pipe index leaves the row partly written instead of raising. Outside that
        ' mode, errors reach the caller.
        If EXE_Mode Then On Error Resume Next
        Select Case (ParamNum)
            ' Case 102 writes the loss model's name. The Cv constant (0) and Kv constant (7)
            ' models are named only when the user value is positive and otherwise get a blank
            ' cell. Loss types not listed here append nothing.
            Case 102 : If LossType = 0 Then
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & "Cv Constant")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 7 Then
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & "Kv Constant")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf LossType = 2 Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf LossType = 3 Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                ElseIf LossType = 5 Then
                    ClipSB.Append(vbTab & "Cv Variable")
                ElseIf LossType = 8 Then
                    ClipSB.Append(vbTab & "Kv Variable")
                ElseIf LossType = 12 Then
                    ClipSB.Append(vbTab & "Cd Constant")
                End If
            ' Case 103 writes the value that goes with the name written for 102. Constant models
            ' write the number, while the curve and variable models (2, 3, 5, 8) write "Variable".
            ' The K factor (1) writes its value even when it is zero or negative, unlike Cv, Kv
            ' and Cd.
            Case 103 : If LossType = 0 Then
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 7 Then
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf LossType = 1 Then
                    ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                ElseIf LossType = 2 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 3 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 5 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 8 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf LossType = 12 Then
                    If mvarUserLossValue > 0 Then
                        ClipSB.Append(vbTab & ToSTR(mvarUserLossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                End If
            Case 104
                Select Case LossType
                    Case 0, 1, 7, 12
                        ' Constant models fill the four cells that variable models use for two
                        ' label and unit pairs. For example, LossType 2 with FlowType 0 writes
                        ' "Vol. Flow Rate", the flow unit, "K" and "None".
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                    Case Else
                        ' For variable Cv and Kv, the first pair describes the loss (head or
                        ' pressure) rather than flow, and the second pair (below) is Cv or Kv. For
                        ' example, LossType 5 with a pressure crack type writes "Pressure Loss",
                        ' the unit, "Cv" and the Cv unit.
                        If LossType = 5 Or LossType = 8 Then
                            If CrackPressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(0, CrackPressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ' The unit family depends on Balanced: 11 when not balanced, 6
                                ' when balanced. The same choice is repeated for the resistance
                                ' curve below.
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(If(Balanced = False, 11, 6), CrackPressureUnits).Trim)
                            End If
                        ElseIf FlowType = 0 Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(4, FlowUnits).Trim)
                        ElseIf FlowType = 1 Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(5, FlowUnits).Trim)
                        ElseIf FlowType = 2 Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(3, FlowUnits).Trim)
                        ElseIf FlowType = 3 Then
                            ' Reynolds number has no unit, so its unit cell holds "None".
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                        End If
                        ' The second label and unit pair names the dependent quantity: K, head or
                        ' pressure loss, Cv or Kv.
                        If LossType = 2 Then
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf LossType = 3 Then
                            If CrackPressureType = 0 Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(0, CrackPressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(If(Balanced = False, 11, 6), CrackPressureUnits).Trim)
                            End If
                        ElseIf LossType = 5 Then
                            ' The Cv and Kv units come from the base unit of families 31 and 40,
                            ' not from a stored user unit. These unit strings are not trimmed.
                            ClipSB.Append(vbTab & "Cv" & vbTab & GetCustomDisplayUnit(31, UnitFamily(31).BaseUnit.Trim))
                        ElseIf LossType = 8 Then
                            ClipSB.Append(vbTab & "Kv" & vbTab & GetCustomDisplayUnit(40, UnitFamily(40).BaseUnit.Trim))
                        End If
                End Select
            Case 105
                Select Case LossType
                    Case 0, 1, 7, 12
                        ' Five blank cells, one for each curve-fit constant column, keep constant
                        ' models aligned with the curve-fit output.
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                    Case Else
                        If CurveFitType = 1 Or CurveFitType = -2 Then
                            ' Always five cells. Constants at index 0 through NumCurveFitConsts - 1
                            ' are written and the rest are padded with 0. For example,
                            ' NumCurveFitConsts = 2 gives c0, c1, 0, 0, 0.
                            For i As Integer = 0 To 4
                                If i < NumCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(mvarCurveFitConstant(i)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next
                        ElseIf CurveFitType = 2 Then
                            ' Tabulated XY data has no constants, so each of the five cells says
                            ' "XY-Data". Other CurveFitType values append nothing.
                            For i As Integer = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                End Select
            Case 106
                ' ValveType values other than 1 to 3 append nothing.
                If ValveType = 1 Then
                    ClipSB.Append(vbTab & "Relief Internal")
                ElseIf ValveType = 2 Then
                    ClipSB.Append(vbTab & "Relief At Exit")
                ElseIf ValveType = 3 Then
                    ClipSB.Append(vbTab & "Relief Inline")
                End If
            Case 107 :
                ' The pressure unit family comes from GetPressureUnitFamily rather than a fixed
                ' number. The value and its unit are written together, or two blank cells when the
                ' unit does not exist.
                If UnitsExist(CrackPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(CrackPressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, CrackPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 108
                If UnitsExist(BackPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(BackPressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, BackPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 109
                ' Both branches write three cells. With a unit, they are the value, the unit and a
                ' blank. Without a unit, a positive area goes in the third cell after two blanks.
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                    ClipSB.Append(vbTab)
                Else
                    If RestrictedArea > 0 Then
                        ClipSB.Append(vbTab & vbTab & vbTab & ToSTR(RestrictedArea))
                    Else
                        ClipSB.Append(vbTab & vbTab & vbTab)
                    End If
                End If
            Case 110
                ' Every listed basis fills two cells. The pipe choices write a label and a blank,
                ' while the user-value choices write the value with a unit from family 1 (case 2)
                ' or family 10 (case 3).
                Select Case BaseAreaType
                    Case 0 : ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case 1 : ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case 2 : ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(1, BaseAreaUnits).Trim)
                    Case 3 : ClipSB.Append(vbTab & ToSTR(mvarBaseAreaValue) & vbTab & GetCustomDisplayUnit(10, BaseAreaUnits).Trim)
                    Case 4 : ClipSB.Append(vbTab & "Upstream Pipe Reduced" & vbTab)
                    Case 5 : ClipSB.Append(vbTab & "Downstream Pipe Reduced" & vbTab)
                End Select
            Case 111
                ' Any flag other than 5, 3 or 2, including 0, is shown as "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            Case 112 'no longer used
            Case 113
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    Dim ConstraintList As String = ""
                    ' Constraint names are stored from index 1 and joined into a single cell. For
                    ' example, two names A and B give "A, B".
                    For I As Integer = 1 To mvarNumConstraints
                        If I > 1 Then ConstraintList &= ", "
                        ConstraintList &= mvarConstraintName(I)
                    Next
                    ClipSB.Append(vbTab & ConstraintList)
                End If
            Case 114 'no longer used
            Case 115
                ' Zero or negative values of FD and FL show a blank cell rather than a number.
                If FD > 0 Then
                    ClipSB.Append(vbTab & ToSTR(FD))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 116
                If FL > 0 Then
                    ClipSB.Append(vbTab & ToSTR(FL))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case 117
                If UnitsExist(IDUnits) Then
                    ' ID uses unit family 10, the same family as the base area in case 3.
                    ClipSB.Append(vbTab & ToSTR(ID))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(10, IDUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            ' A PctDependentValues of 0 is shown as "Yes", and any other value as "No".
            Case 118 : If Me.PctDependentValues = 0 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
            ' TransientSpecialCondition values other than 0 and 1 append nothing.
            Case 119 : Select Case TransientSpecialCondition
                    Case 0 : ClipSB.Append(vbTab & "None")
                    Case 1 : ClipSB.Append(vbTab & "Ignore Transient")
                End Select
            Case 120
                ' Cases 120 and 121 read transient data sets 0 and 1 respectively. Each reports
                ' whether YDataVaries(1) is true for that set.
                Dim RDS As RawDataSet = mvarTransientData(0)
                If RDS.YDataVaries(1) Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")
            Case 121
                Dim RDS As RawDataSet = mvarTransientData(1)
                If RDS.YDataVaries(1) Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")
            Case 122
                Select Case RefDensityType
                    ' The two fixed choices write a label and a blank cell. The user-specified
                    ' choice writes the value with ToString instead of ToSTR, followed by an
                    ' untrimmed unit from family 8.
                    Case refdensityEnum.NoCorrection : ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case refdensityEnum.WaterAtSTP : ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case refdensityEnum.UserSpecified : ClipSB.Append(vbTab & RefDensityUserValue.ToString & vbTab & GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select
            Case 123
                Select Case OpeningType
                    Case 0 : ClipSB.Append(vbTab & "Instant")
                    Case 1 : ClipSB.Append(vbTab & "Time")
                    Case 2 : ClipSB.Append(vbTab & "Pressure")
                End Select
            Case 124
                ' Closing adds a "Never" option (3) that opening lacks. Unlisted codes append
                ' nothing.
                Select Case ClosingType
                    Case 0 : ClipSB.Append(vbTab & "Instant")
                    Case 1 : ClipSB.Append(vbTab & "Time")
                    Case 2 : ClipSB.Append(vbTab & "Pressure")
                    Case 3 : ClipSB.Append(vbTab & "Never")
                End Select
            Case 125
                If Balanced Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")
            Case 126
                Select Case VariableDataType
                    Case 0 : ClipSB.Append(vbTab & "Linear")
                    Case 1 : ClipSB.Append(vbTab & "Non-linear")
                End Select
            Case 127
                If UnitsExist(OverPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(OverPressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, OverPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 128
                If UnitsExist(BlowdownPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(BlowdownPressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, BlowdownPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 129 'no longer used
            Case 130
                ' When remote sensing is off, five cells are written: "No", two "N/A", "None" and
                ' "N/A". When it is on, the same five columns hold the flag, setpoint, unit, pipe
                ' and location.
                If UseRemoteSensing Then
                    ClipSB.Append(vbTab & "Yes")
                    ClipSB.Append(vbTab & ToSTR(RemoteSetpointHigh))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, RemoteSetpointHighUnits).Trim)
                    ' RemotePipeNumber is a pipe tag that PipeIndexFromTag converts to an array
                    ' index. The pipe's displayed number is then prefixed with "P". A negative tag
                    ' means no pipe is set.
                    If RemotePipeNumber >= 0 Then ClipSB.Append(vbTab & "P" & PipeObj(PipeIndexFromTag(RemotePipeNumber)).Number) Else ClipSB.Append(vbTab & "None")
                    ' A RemoteLocationType other than 1 or 2 appends nothing here, leaving four
                    ' cells in this case.
                    Select Case RemoteLocationType
                        Case 1 : ClipSB.Append(vbTab & "Inlet")
                        Case 2 : ClipSB.Append(vbTab & "Outlet")
                    End Select
                Else
                    ClipSB.Append(vbTab & "No")
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "N/A")
                    ClipSB.Append(vbTab & "None")
                    ClipSB.Append(vbTab & "N/A")
                End If
            ' "Yes" is written if either the opening rate or the closing rate is applied.
            Case 131 : If ApplyClosingRate Or ApplyOpeningRate Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")
            Case 132 'CdA Data Source
                ' Case 132 always writes three cells. The first is the area data source, filled
                ' only for the Cd constant model (12). The flow area value and unit follow, or two
                ' blanks.
                If LossType = 12 Then
                    ' For an API 526 source, the cell includes designation text from
                    ' Get_API526_DesignationText.
                    If CdADataSource = effectiveorfareaSourceEnum.API526 Then ClipSB.Append(vbTab & "API 526, Designation " & Get_API526_DesignationText(API526Designation)) _
                    Else ClipSB.Append(vbTab & "User Specified")
                Else
                    ClipSB.Append(vbTab)
                End If
                If UnitsExist(mvarFlowAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(mvarFlowArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, mvarFlowAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 133
                ' "Yes" is written when mvarUserCvKv_XtInfo holds at least one data point.
                If Me.mvarUserCvKv_XtInfo.NumDataPoints > 0 Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
            Case 134
                If UnitsExist(ExitTemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ExitTemperature) & vbTab & GetCustomDisplayUnit(7, ExitTemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case 135
                If FillingDrainingVentable Then ClipSB.Append(vbTab & "Yes") Else ClipSB.Append(vbTab & "No")
            Case 136
                ' Cases 136 and 137 each write two cells. When the valve is not ventable, both
                ' cells are "N/A". The units written here come from families 1 and 7 and are not
                ' trimmed.
                If FillingDrainingVentable Then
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
            Case 137
                If FillingDrainingVentable Then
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
