' Renders a spray junction's model-data parameters for display, keyed by numeric parameter IDs
' between 102 and 130. FillJctTypeMDGrid appends tab-prefixed cells for one ID to a caller's
' StringBuilder, building one row of a tab-separated grid. GetMDParameterValue returns the same
' information as one object: usually a string, and sometimes a tuple that pairs a label with a
' RawDataSet for table display. Both methods read the same instance state: loss, spray, flow and
' curve-fit settings, units, and transient and optimization fields. The parent junction is used
' only to list its connected pipes and, for curve data, to find its raw data file. Neither method
' changes those settings, but GetMDParameterValue rewrites the header names and curve type of the
' data sets it returns.
Option Strict Off
Option Explicit On

Imports System.Text


Partial Friend Class Spray

    'Data of a junction fitting



    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As StringBuilder)

        ' When EXE_Mode is set, an error in any statement below is skipped and execution moves on
        ' to the next statement, so the row can end up with missing cells instead of failing.
        ' Otherwise exceptions reach the caller.
        If EXE_Mode Then On Error Resume Next

        Dim Msg As String
        Dim cnt As Integer 'Generic counter

        ' Every cell starts with a tab, so the caller's row stays aligned only if each ID writes
        ' the same number of cells for each setting. The branches below pad with empty cells for
        ' that reason. IDs not listed here append nothing.
        Select Case ParamNum
            Case 102
                ' LossType 2 gets an empty cell, and a LossType outside 0 to 3 appends no cell at
                ' all.
                If Me.LossType = 0 Then
                    If SprayType = 0 Then
                        ClipSB.Append(vbTab & "Nozzle")
                    Else
                        ClipSB.Append(vbTab & "Sparger")
                    End If
                ElseIf Me.LossType = 1 Then
                    ClipSB.Append(vbTab & "Fire Sprinkler")
                ElseIf Me.LossType = 2 Then
                    ClipSB.Append(vbTab)
                ElseIf Me.LossType = 3 Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                End If

            Case 109
                ' With no units set, two empty cells take the place of the value cell and the unit
                ' cell, keeping the width at two.
                If UnitsExist(FlowAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(FlowArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, FlowAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 107
                If UnitsExist(ExitPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ExitPressure))
                    ' Unlike the other quantities, which pass a literal first argument, the first
                    ' argument to GetCustomDisplayUnit here is computed by GetPressureUnitFamily.
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPressureUnitFamily, ExitPressureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 108
                If UnitsExist(ExitTemperatureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ExitTemperature))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(7, ExitTemperatureUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 103
                If Me.LossType = 0 Then
                    ' A Cd of zero or less is shown as a blank cell, not as a number.
                    If LossValue > 0 Then
                        ClipSB.Append(vbTab & "Cd Constant")
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf Me.LossType = 1 Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf Me.LossType = 2 Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf Me.LossType = 3 Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                End If

            Case 104
                If Me.LossType = 0 Then
                    If LossValue > 0 Then
                        ClipSB.Append(vbTab & ToSTR(LossValue))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf Me.LossType = 1 Then
                    ClipSB.Append(vbTab & ToSTR(LossValue))
                ElseIf Me.LossType = 2 Then
                    ClipSB.Append(vbTab & "Variable")
                ElseIf Me.LossType = 3 Then
                    ClipSB.Append(vbTab & "Variable")
                End If

            Case 105
                ' LossType 0 or 1 writes four empty cells to match the four cells written below:
                ' flow label, flow unit, loss label and loss unit.
                If Me.LossType <= 1 Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                ElseIf Me.LossType >= 2 Then

                    If Me.FlowType = 0 Then
                        ClipSB.Append(vbTab & "Vol. Flow Rate")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(4, FlowUnits).Trim)
                    ElseIf Me.FlowType = 1 Then
                        ClipSB.Append(vbTab & "Mass Flow Rate")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(5, FlowUnits).Trim)
                    ElseIf Me.FlowType = 2 Then
                        ClipSB.Append(vbTab & "Velocity")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(3, FlowUnits).Trim)
                    ElseIf Me.FlowType = 3 Then
                        ' Reynolds number has no unit, so "None" fills the unit cell and keeps
                        ' this branch at two cells like the others.
                        ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                    End If

                    ' K is written with "None" as its unit cell, so LossType 2 and 3 both produce
                    ' two loss cells.
                    If Me.LossType = 2 Then
                        ClipSB.Append(vbTab & "K" & vbTab & "None")
                    ElseIf Me.LossType = 3 Then
                        If PressureType = 0 Then
                            ClipSB.Append(vbTab & "Head Loss")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(0, PressureUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & "Pressure Loss")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(6, PressureUnits).Trim)
                        End If
                    End If
                End If

            Case 106
                If Me.LossType <= 1 Then
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                Else
                    ' A CurveFitType other than 1, -2 or 2 writes no cells here, so the row is
                    ' five cells shorter.
                    If (CurveFitType = 1) Or (CurveFitType = -2) Then
                        ' Always five cells, to match the five empty cells written for LossType 0
                        ' and 1. NumCurveFitConsts is a count. With NumCurveFitConsts = 2,
                        ' constants 0 and 1 are written, then three zeros.
                        For cnt = 0 To 4
                            If cnt < NumCurveFitConsts Then
                                ClipSB.Append(vbTab & ToSTR(mvarCurveFitConstant(cnt)))
                            Else
                                ClipSB.Append(vbTab & ToSTR(0))
                            End If
                        Next cnt
                    ElseIf (CurveFitType = 2) Then
                        ' Tabulated curve data has no constants to list, so the label fills all
                        ' five constant cells.
                        For cnt = 0 To 4
                            ClipSB.Append(vbTab & "XY-Data")
                        Next cnt
                    End If
                End If

            Case 127
                ' Each listed case writes two cells; the first two cases leave the second (unit)
                ' cell empty. A RefDensityType outside these three cases writes nothing.
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ClipSB.Append(vbTab & (RefDensityUserValue.ToString() & vbTab & GetCustomDisplayUnit(8, RefDensityUserUnits)))
                End Select

            Case 126
                If UnitsExist(RestrictedAreaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(RestrictedArea))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case 112
                If SprayType = 0 Then
                    ClipSB.Append(vbTab)
                Else
                    ClipSB.Append(vbTab & ToSTR(SpargerHoles))
                End If

            Case 113
                ' Pipes are indexed from 1. The row holds mvarMaxNumPipes cells whatever the pipe
                ' count, with empty cells after the last connected pipe. Example: mvarMaxNumPipes
                ' = 4, NumberOfPipes = 2 and PipeNumber(1) = -7 give "(P7) Kin, Kout", the second
                ' pipe's cell, then two empty cells. The sign of the pipe number is dropped.
                For cnt = 1 To mvarMaxNumPipes
                    If cnt <= ParentObj.NumberOfPipes Then
                        Msg = "(" & "P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(cnt))) & ")"
                        Msg = Msg & " " & ToSTR(mvarK_In(cnt))
                        Msg = Msg & ", " & ToSTR(mvarK_Out(cnt))
                        ClipSB.Append(vbTab & Msg)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next cnt

            Case 114
                For cnt = 1 To mvarMaxNumPipes
                    If cnt <= ParentObj.NumberOfPipes Then
                        Msg = "(" & "P" & ToSTR(System.Math.Abs(ParentObj.PipeNumber(cnt))) & ")"
                        Msg = Msg & " " & ToSTR(mvarElevationDelta(cnt))
                        ClipSB.Append(vbTab & Msg)
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Next cnt
                ' One more cell after the per-pipe cells holds the shared elevation unit, or stays
                ' empty when no unit is set.
                If UnitsExist(ElevationDeltaUnits) Then
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(0, ElevationDeltaUnits).Trim)
                Else
                    ClipSB.Append(vbTab)
                End If

            Case 118
                ' When transient features are hidden, this ID and IDs 119 to 125 append no cell at
                ' all, rather than an empty one.
                If ShowTransientFeatures() Then
                    Dim Area1Data As RawDataSet = mvarTransientData(0)
                    ' Reads the first transient data set; ID 119 reads the second one in the same
                    ' way.
                    If Area1Data.YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 119
                If ShowTransientFeatures() Then
                    Dim Area2Data As RawDataSet = mvarTransientData(1)
                    If Area2Data.YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case 120
                If ShowTransientFeatures() Then
                    ' Zero gives "Yes". In GetMDParameterValue, that same zero selects the headers
                    ' without the "%" prefix.
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 121
                If ShowTransientFeatures() Then
                    ' A TransientSpecialCondition other than 0, 1, 2 or -1 appends no cell.
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                        Case 2
                            ClipSB.Append(vbTab & "Infinite Pipe")
                        Case -1
                            ClipSB.Append(vbTab & "N/A")
                    End Select
                End If

            Case 122
                If ShowTransientFeatures() Then
                    If mvarRepeatTransient(0) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If

            Case 123
                If ShowTransientFeatures() Then
                    ' Only zero gives "Start Time"; any other AbsoluteTime value gives "Event".
                    If AbsoluteTime = 0 Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If

            Case 124
                If ShowTransientFeatures() Then
                    ' A negative event parameter means no event; zero or more counts as existing.
                    ' ID 125 checks the second entry in the same way.
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 125
                If ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If

            Case 115
                ' Only the flag values 5, 3 and 2 have labels; any other value, 0 included, shows
                ' "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If

            Case 116
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    Msg = ""
                    ' Constraint names are indexed from 1 and joined into one cell. Example: two
                    ' constraints named A and B give "A, B".
                    For cnt = 1 To mvarNumConstraints
                        If cnt > 1 Then Msg = Msg & ", "
                        Msg = Msg & mvarConstraintName(cnt)
                    Next cnt
                    ClipSB.Append(vbTab & Msg)
                End If

            Case 128
                If FillingDrainingVentable Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If


            Case 129
                ' When not ventable, both the value cell and the unit cell read "N/A", so the
                ' width stays at two. Unlike most units above, the unit text here is not trimmed.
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

            Case 130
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

    ''' <summary>
    ''' Returns Nothing for an ID not listed below and for the transient IDs when transient features
    ''' are hidden, because ReturnValue is never assigned in those cases. Callers must test whether
    ''' the result is a string or a Tuple(Of String, RawDataSet) before using it.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object
        Dim ReturnValue As Object
        Select Case ModelDataID
            Case 102
                ' Unlike the grid version, the label here depends only on SprayType and not on
                ' LossType.
                If SprayType = 0 Then
                    ReturnValue = "Nozzle"
                Else
                    ReturnValue = "Sparger"
                End If

            Case 109
                If UnitsExist(FlowAreaUnits) Then
                    ReturnValue = ToSTR(FlowArea) & " " & GetCustomDisplayUnit(1, FlowAreaUnits).Trim
                Else
                    ' With no area units, LossType 0 reports "Undefined" and every other loss type
                    ' reports "N/A".
                    If Me.LossType = 0 Then
                        ReturnValue = "Undefined"
                    Else
                        ReturnValue = "N/A"
                    End If
                End If

            Case 107
                If UnitsExist(ExitPressureUnits) Then
                    ReturnValue = ToSTR(ExitPressure) & " " & GetCustomDisplayUnit(GetPressureUnitFamily, ExitPressureUnits).Trim
                Else
                    ReturnValue = "Undefined"
                End If

            Case 108
                If UnitsExist(ExitTemperatureUnits) Then
                    ReturnValue = ToSTR(ExitTemperature) & " " & GetCustomDisplayUnit(7, ExitTemperatureUnits).Trim
                Else
                    ' When no area units are set, the system-wide HeatXferAvailable setting
                    ' decides between "Undefined" and "N/A".
                    If ComponentData.SystemData.HeatXferAvailable Then
                        ReturnValue = "Undefined"
                    Else
                        ReturnValue = "N/A"
                    End If
                End If

            Case 103
                If Me.LossType = 0 Then
                    ' For LossType 0, a positive LossValue gives "Cd Constant" and anything else
                    ' gives "Undefined". A LossType outside 0 to 3 leaves the result Nothing.
                    If LossValue > 0 Then
                        ReturnValue = "Cd Constant"
                    ElseIf Me.LossType = 0 Then
                        ReturnValue = "Undefined"
                    Else
                        ReturnValue = "N/A"
                    End If
                ElseIf Me.LossType = 1 Then
                    ReturnValue = "K Factor"
                ElseIf Me.LossType = 2 Then
                    ReturnValue = "K Variable"
                ElseIf Me.LossType = 3 Then
                    ReturnValue = "Resistance Curve"
                Else
                End If

            Case 104
                ' LossType 1 shows LossValue even when it is zero or negative; only LossType 0
                ' treats a nonpositive value as "Undefined".
                If Me.LossType = 0 Then
                    If LossValue > 0 Then
                        ReturnValue = ToSTR(LossValue)
                    Else
                        ReturnValue = "Undefined"
                    End If
                ElseIf Me.LossType = 1 Then
                    ReturnValue = ToSTR(LossValue)
                ElseIf Me.LossType = 2 Then
                    ReturnValue = "Variable"
                ElseIf Me.LossType = 3 Then
                    ReturnValue = "Variable"
                Else
                End If


            Case 105
                If Me.LossType <= 1 Then
                    ReturnValue = "N/A"
                ElseIf Me.LossType >= 2 Then
                    ' Builds a two-line string. Example: LossType 3, FlowType 1 and PressureType 1
                    ' give "Flow: Mass Flow Rate, <unit>", a new line, then "Loss: Pressure Loss,
                    ' <unit>". For LossType 2 the second line is just "Loss: K".
                    Dim ReturnString As String = "Flow: "
                    If Me.FlowType = 0 Then
                        ReturnString = ReturnString & "Vol. Flow Rate, " & GetCustomDisplayUnit(4, FlowUnits).Trim
                    ElseIf Me.FlowType = 1 Then
                        ReturnString = ReturnString & "Mass Flow Rate, " & GetCustomDisplayUnit(5, FlowUnits).Trim
                    ElseIf Me.FlowType = 2 Then
                        ReturnString = ReturnString & "Velocity, " & GetCustomDisplayUnit(3, FlowUnits).Trim
                    ElseIf Me.FlowType = 3 Then
                        ReturnString = ReturnString & "Reynolds No."
                    End If

                    ReturnString = ReturnString & vbNewLine & "Loss: "
                    If Me.LossType = 2 Then
                        ReturnString = ReturnString & "K"
                    ElseIf Me.LossType = 3 Then
                        If Me.PressureType = 0 Then
                            ReturnString = ReturnString & "Head Loss, " & GetCustomDisplayUnit(0, PressureUnits).Trim
                        Else
                            ReturnString = ReturnString & "Pressure Loss, " & _
                                GetCustomDisplayUnit(6, PressureUnits).Trim
                        End If
                    End If
                    ReturnValue = ReturnString
                Else
                End If


            Case 106
                If Me.LossType <= 1 Then
                    ReturnValue = "N/A"
                ElseIf (CurveFitType = 1) Or (CurveFitType = -2) Then
                    Dim ReturnString As String = ""
                    ' Gives five comma-separated numbers. NumCurveFitConsts = 2 gives "c0, c1, 0,
                    ' 0, 0".
                    For c As Integer = 0 To 4
                        If c < NumCurveFitConsts Then
                            If c <> 0 Then ReturnString &= ", "
                            ReturnString = ReturnString & ToSTR(mvarCurveFitConstant(c))
                        Else
                            If c <> 0 Then ReturnString &= ", "
                            ReturnString = ReturnString & "0"
                        End If
                    Next

                    ' Finds the data set named by the parent junction's RawDataFileName. When none
                    ' is found, only the constants string is returned. Otherwise the headers are
                    ' cleared before three are added, so repeated calls do not pile up headers.
                    ' The data set's CurveType is set from CurveFitType before the set is returned
                    ' in a tuple with the constants.
                    Dim CmpntDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If CmpntDataSet Is Nothing Then
                        ReturnValue = ReturnString
                    Else
                        CmpntDataSet.HeaderColumnNames.Clear()
                        CmpntDataSet.HeaderColumnNames.Add("")
                        CmpntDataSet.HeaderColumnNames.Add("Flow")
                        CmpntDataSet.HeaderColumnNames.Add("Head/Pressure")
                        CmpntDataSet.CurveType = CType(CurveFitType, GlobalDeclarations.curvefittypeEnums)
                        ReturnValue = Tuple.Create(ReturnString, CmpntDataSet)
                    End If

                ElseIf CurveFitType = 2 Then
                    ' For tabulated data, a missing data set gives "Undefined"; a found one is set
                    ' up the same way and returned labelled "XY-Data". Any other CurveFitType
                    ' leaves the result Nothing.
                    Dim CmpntDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                    If CmpntDataSet Is Nothing Then
                        ReturnValue = "Undefined"
                    Else
                        CmpntDataSet.HeaderColumnNames.Clear()
                        CmpntDataSet.HeaderColumnNames.Add("")
                        CmpntDataSet.HeaderColumnNames.Add("Flow")
                        CmpntDataSet.HeaderColumnNames.Add("Head/Pressure")
                        CmpntDataSet.CurveType = CType(CurveFitType, GlobalDeclarations.curvefittypeEnums)
                        ReturnValue = Tuple.Create("XY-Data", CmpntDataSet)
                    End If

                Else
                End If

            Case 127
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ReturnValue = "No Correction"
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ReturnValue = "Water @STP"
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ReturnValue = (RefDensityUserValue.ToString() & " " & GetCustomDisplayUnit(8, RefDensityUserUnits))
                End Select

            Case 126
                If UnitsExist(RestrictedAreaUnits) Then
                    ReturnValue = ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                ElseIf Me.LossType = 0 Then
                    ReturnValue = "Undefined"
                Else
                    ReturnValue = "N/A"
                End If

            Case 112
                If SprayType = 0 Then
                    ReturnValue = "N/A"
                Else
                    ReturnValue = ToSTR(SpargerHoles)
                End If

            Case 113
                ' Each connected pipe adds one line, with a new line before every pipe but the
                ' first. With NumberOfPipes = 0 the string stays empty and the result is
                ' "Undefined".
                Dim ReturnString As String = ""
                For cnt As Integer = 1 To mvarMaxNumPipes
                    If cnt <= ParentJct.NumberOfPipes Then
                        If cnt <> 1 Then ReturnString &= vbNewLine

                        ReturnString = ReturnString & "(" & "P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(cnt))) & ")"

                        ReturnString = ReturnString & " " & ToSTR(mvarK_In(cnt))
                        ReturnString = ReturnString & ", " & ToSTR(mvarK_Out(cnt))
                    End If
                Next cnt

                If ReturnString = vbNullString Then
                    ReturnValue = "Undefined"
                Else
                    ReturnValue = ReturnString
                End If

            Case 114
                Dim ReturnString As String = ""
                For cnt As Integer = 1 To mvarMaxNumPipes
                    If cnt <= ParentJct.NumberOfPipes Then
                        If cnt <> 1 Then ReturnString &= vbNewLine

                        ReturnString = ReturnString & "(" & "P" & ToSTR(System.Math.Abs(ParentJct.PipeNumber(cnt))) & ")"

                        ReturnString = ReturnString & " " & ToSTR(mvarElevationDelta(cnt))
                    End If
                Next cnt

                ' The units line is added after the pipe lines. When there are no pipes but units
                ' exist, the string is not empty, so the result is that units line, starting with
                ' a new line, and not "Undefined".
                If UnitsExist(ElevationDeltaUnits) Then
                    ReturnString &= vbNewLine & "Units = " & GetCustomDisplayUnit(0, ElevationDeltaUnits).Trim
                End If

                If ReturnString = vbNullString Then
                    ReturnValue = "Undefined"
                Else
                    ReturnValue = ReturnString
                End If

            Case 118
                If ShowTransientFeatures() Then
                    Dim Area1Data As RawDataSet = mvarTransientData(0)
                    If Area1Data.YDataVaries(1) Then
                        ' Area1Data and mvarTransientData(0) are the same element. Its headers are
                        ' cleared and set to four columns (point, time and two CdA columns), and
                        ' it is marked for XY interpolation before being returned with the label
                        ' "Yes - Table".
                        With mvarTransientData(0)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            If PctDependentValues = 0 Then
                                .HeaderColumnNames.Add("Subsonic CdA")
                                .HeaderColumnNames.Add("Sonic CdA")
                            Else
                                .HeaderColumnNames.Add("% Subsonic CdA")
                                .HeaderColumnNames.Add("% Sonic CdA")
                            End If
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                            ReturnValue = Tuple.Create("Yes - Table", mvarTransientData(0))
                        End With
                    Else
                        ReturnValue = "No"
                    End If
                End If

            Case 119
                If ShowTransientFeatures() Then
                    Dim Area2Data As RawDataSet = mvarTransientData(1)
                    If Area2Data.YDataVaries(1) Then
                        ' Same set-up as ID 118, applied to the second transient data set.
                        With mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            .HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                            .HeaderColumnNames.Add("Time")
                            If PctDependentValues = 0 Then
                                .HeaderColumnNames.Add("Subsonic CdA")
                                .HeaderColumnNames.Add("Sonic CdA")
                            Else
                                .HeaderColumnNames.Add("% Subsonic CdA")
                                .HeaderColumnNames.Add("% Sonic CdA")
                            End If
                            .CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                            ReturnValue = Tuple.Create("Yes - Table", mvarTransientData(1))
                        End With
                    Else
                        ReturnValue = "No"
                    End If
                End If

            Case 120
                If ShowTransientFeatures() Then
                    ' The labels here match the grid method, so a zero PctDependentValues gives
                    ' "Yes" in both.
                    If PctDependentValues = 0 Then
                        ReturnValue = "Yes"
                    Else
                        ReturnValue = "No"
                    End If
                End If

            Case 121
                If ShowTransientFeatures() Then
                    Select Case TransientSpecialCondition
                        Case 0
                            ReturnValue = "None"
                        Case 1
                            ReturnValue = "Ignore Transient"
                        Case 2
                            ReturnValue = "Infinite Pipe"
                        Case -1
                            ReturnValue = "N/A"
                    End Select
                End If

            Case 122
                If ShowTransientFeatures() Then
                    If mvarRepeatTransient(0) Then
                        ReturnValue = "Yes"
                    Else
                        ReturnValue = "No"
                    End If
                End If

            Case 123
                If ShowTransientFeatures() Then
                    If AbsoluteTime = 0 Then
                        ReturnValue = "Start Time"
                    Else
                        ReturnValue = "Event"
                    End If
                End If

            Case 124
                If ShowTransientFeatures() Then
                    If mvarEventParameter(0) >= 0 Then
                        ReturnValue = "Exists"
                    Else
                        ReturnValue = "Does Not Exist"
                    End If
                End If

            Case 125
                If ShowTransientFeatures() Then
                    If mvarEventParameter(1) >= 0 Then
                        ReturnValue = "Exists"
                    Else
                        ReturnValue = "Does Not Exist"
                    End If
                End If

            Case 128
                If FillingDrainingVentable Then
                    ReturnValue = "Yes"
                Else
                    ReturnValue = "No"
                End If

            Case 129
                ' When not ventable the result is "N/A"; when ventable but with no units set it is
                ' "Undefined". As in the grid method, the unit text here is not trimmed.
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingCdAreaUnits) Then
                        ReturnValue = ToSTR(FillingDrainingCdArea) & " " & GetCustomDisplayUnit(1, FillingDrainingCdAreaUnits)
                    Else
                        ReturnValue = "Undefined"
                    End If
                Else
                    ReturnValue = "N/A"
                End If

            Case 130
                If FillingDrainingVentable Then
                    If UnitsExist(FillingDrainingExternalTemperatureUnits) Then
                        ReturnValue = ToSTR(FillingDrainingExternalTemperature) & " " & GetCustomDisplayUnit(7, FillingDrainingExternalTemperatureUnits)
                    Else
                        ReturnValue = "Undefined"
                    End If
                Else
                    ReturnValue = "N/A"
                End If

            Case 115
                ' Uses the same flag mapping as the grid method: only 5, 3 and 2 have labels, and
                ' any other value gives "None".
                If mvarOptimizeFlag = 5 Then
                    ReturnValue = "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    ReturnValue = "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    ReturnValue = "Cost Report Only"
                Else
                    ReturnValue = "None"
                End If

            Case 116
                If mvarNumConstraints = 0 Then
                    ReturnValue = "None"
                Else
                    Dim ReturnString As String = ""
                    ' Same comma-joined list of 1-based constraint names as the grid cell,
                    ' returned as a string.
                    For c As Integer = 1 To mvarNumConstraints
                        If c > 1 Then ReturnString &= ", "
                        ReturnString &= mvarConstraintName(c)
                    Next
                    ReturnValue = ReturnString
                End If

        End Select

        ' Still Nothing if no case above assigned a value.
        Return ReturnValue

    End Function


End Class
