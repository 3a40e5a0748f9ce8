' Builds the read-only property grid for a control valve junction, works out the valve's loss
' coefficient when fully open, and removes an entry from the valve's list of constraint names.
' FillJctTypeGrid first changes the elevation rows already in the grid. It then adds labelled rows
' under the headings "Control Valve Model", "Transient Data", "Optional" and "Cost". The values
' come from the valve's type, setpoint, failure action, loss settings, overrides, transient
' settings, the parent junction's common fields and its cost flag. FullyOpenK chooses a Cv/Kv
' source and hands the calculation to K_From_Cv_Or_Kv_Arrow. RemoveConstraint shifts the later
' names down and then shrinks the name array.
#If Not _MIDEVB6_ Then
Imports System.Math
Imports DevExpress.Charts.Native
Imports DevExpress.XtraPivotGrid.Headers
Imports DevExpress.XtraPrinting.Native
Imports Northwoods.Go
Imports SharedCode
Imports ACTIVEX
Imports ParametricDataDotNetStandard
Imports C1.Win.C1FlexGrid.Classic
#End If

Partial Class ControlValve
    'valve overrides allow the user to specify a condition which will induce a greater pressure drop than normal operation.
    'Using this feature is a way to query control valves for possible damage conditions due to pressure drops above what the controls can handle

  Public Function FillJctTypeGrid(ByRef GEGrid As C1FlexGridClassic, ByRef Parent As JunctionCommon) As Object
#If Not _MIDEVB6_ Then
    ' In EXE mode any failing grid call is skipped and filling carries on, so a partly built grid
    ' is possible rather than an exception.
    If EXE_Mode Then On Error Resume Next
#End If
    Dim P As Integer
    Dim ReadOnlyRow As Boolean
    Dim HasTheString As Boolean
    Dim FailAction As String

    '---->  reset inlet eleavtion to valve elevation and delete outlet elevation. Outlet elevation
    '       is automatically calculated
    Dim ControlTrafficLight As String = "Unspecified"
        '------------------------------
        'Add details for the control valve type
        With GEGrid
            ' Walks the rows from last to first, so removing row P cannot shift a row that has not
            ' been visited yet. Column 3 holds the row label that is matched here.
            For P = .Rows - 1 To 0 Step -1
                If (.Cell(CellPropertySettings.flexcpText, P, 3)) = "Inlet Elevation" Then
                    .TextMatrix(P, 3) = "Elevation"
                Else
                    If .Cell(CellPropertySettings.flexcpText, P, 3) = "Outlet Elevation" Then
                        .RemoveItem(P)
                    End If
                End If
            Next P
        End With
            'Heading goes here
            HasTheString = AddCheckBoxGridHeaderSection(GEGrid, "Control Valve Model", 0, 0, False, False)
            ' Only ValveType values 0 to 3 add a type row and a setpoint row. Any other value
            ' leaves this section without them. The setpoint row also needs
            ' UnitsExist(ControlUnits) to be true.
            Select Case ValveType
                Case 0 'PRV
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Valve Type", "Pressure Reducing (PRV)", 0, 102, "")
                    'Show Control Pressure 
                    If UnitsExist(ControlUnits) Then
                        ' A Stagnation value of 0 labels the setpoint as stagnation pressure, and
                        ' any other value labels it as static. PSV below follows the same rule.
                        If Stagnation = 0 Then
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Pressure", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits) & " (stagnation)", 0, 103, "")
                        Else
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Pressure", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits) & " (static)", 0, 103, "")
                        End If
                    End If
                Case 1 'PSV
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Valve Type", "Pressure Sustaining (PSV)", 0, 102, "")
                    If UnitsExist(ControlUnits) Then
                        If Stagnation = 0 Then
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Pressure", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits) & " (stagnation)", 0, 103, "")
                        Else
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Pressure", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits) & " (static)", 0, 103, "")
                        End If
                    End If
                Case 2 'FCV
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Valve Type", "Flow Control (FCV)", 0, 102, "")
                    ' The flow setpoint passes unit family 6 directly instead of calling
                    ' GetContolUnitFamily.
                    If UnitsExist(ControlUnits) Then ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Flow", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(6, ControlUnits), 0, 103, "")
                Case 3 'PDCV
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Valve Type", "Pressure Drop Control (PDCV)", 0, 102, "")
                    If UnitsExist(ControlUnits) Then
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Pressure Drop", ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits), 0, 103, "")
                    End If
            End Select
            'Always Control
            If AlwaysControl Then
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Always Control (add pressure if necessary)", "Yes", 0, 132, "")
            Else
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Always Control (add pressure if necessary)", "No", 0, 132, "")
            End If

            If UseDefaultFailureAction = True Then
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Action if Setpoint Not Achievable", "Default", 0, 104, "")
            Else
                ' The string is built in two parts joined by a slash. For example,
                ' FailureActionInlet = 0 and FailureActionOutlet = 1 give "Open if insufficient
                ' upstream/Close if excessive downstream". Any nonzero value selects the Close
                ' wording.
                FailAction = ""
                If FailureActionInlet = 0 Then
                    FailAction = FailAction & "Open if insufficient upstream"
                Else
                    FailAction = FailAction & "Close if insufficient upstream"
                End If
                If FailureActionOutlet = 0 Then
                    FailAction = FailAction & "/Open if excessive downstream"
                Else
                    FailAction = FailAction & "/Close if excessive downstream"
                End If
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Control Failure Action", FailAction, 0, 104, "")
            End If

            'Full Open Loss
            If LossType = -1 Then
                ' LossType -1 shows no loss, 0 shows Cv and 7 shows Kv. Every other value falls
                ' through to the K row. The xT row appears only when Cv/Kv is entered directly
                ' rather than taken from the table.
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "No Loss", 0, 105, "")
            ElseIf LossType = 0 Then
                If CvKvFromTable = 0 Then
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "Cv = " & ToSTR(FullOpenLoss), 0, 105, "")
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open xT", "xT = " & ToSTR(FullOpenXt), 0, 137, "")
                Else
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "Cv from Table = " & ToSTR(FullOpenLoss), 0, 105, "")
                End If
            ElseIf LossType = 7 Then
                If CvKvFromTable = 0 Then
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "Kv = " & ToSTR(FullOpenLoss), 0, 105, "")
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open xT", "xT = " & ToSTR(FullOpenXt), 0, 137, "")
                Else
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "Kv from Table = " & ToSTR(FullOpenLoss), 0, 105, "")
                End If
            Else 'LossType is KonlyKTYPE
                ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Full Open Loss Type", "K = " & ToSTR(FullOpenLoss), 0, 105, "")
            End If

            ' An OverrideFunction value outside the four listed cases adds no override row. All
            ' three active overrides format their value with the unit family of the current
            ' ValveType and with OverrideUnits.
            If UseControlValveOverrides Then
                'Override Function
                Select Case OverrideFunction
                    Case cvoverrideFunctionEnum.cvoverrideFunctionNone
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Override Function", "No Override", 0, 135, "")
                    Case cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Override Function", "Low Inlet Pressure = " & ToSTR(OverrideValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), OverrideUnits), 0, 135, "")
                    Case cvoverrideFunctionEnum.cvoverrideFunctionHighOutletPressure
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Override Function", "High Outlet Pressure = " & ToSTR(OverrideValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), OverrideUnits), 0, 135, "")
                    Case cvoverrideFunctionEnum.cvoverrideFunctionHighFlow
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Override Function", "High Flowrate = " & ToSTR(OverrideValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), OverrideUnits), 0, 135, "")
                End Select
            End If

            If XTSEnabled = True Then
                'Transient Data Heading
                HasTheString = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)
                ' A negative backing-field value marks the event as undefined. Otherwise the text
                ' is produced from the EventParameter property.
                If mvarEventParameter(0) < 0 Then
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 130, "")
                Else
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 130, "")
                End If
                'Second Event
                If mvarEventParameter(1) < 0 Then
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 131, "")
                Else
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 131, "")
                End If

                'Enable Transient Data
                Select Case AbsoluteTime
                    ' AbsoluteTime values 0 to 3 map to the four initiation modes. Any other value
                    ' adds no initiation row.
                    Case 0
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 129, "")
                    Case 1
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 129, "")
                    Case 2
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 129, "")
                    Case 3
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 129, "")
                End Select

                'First Transient Data Option
                With mvarTransientData(0)
                    ' Only element 1 of YDataVaries is tested to decide whether this data set is
                    ' shown as applied.
                    If .YDataVaries(1) Then
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 122, "")
                    Else
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 122, "")
                    End If
                End With
                'Second Transient Data Option
                With mvarTransientData(1)
                    If .YDataVaries(1) Then
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 123, "")
                    Else
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 123, "")
                    End If
                End With

                'Repeat Transient
                If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                    ' Shows "Yes" when either of the two repeat flags is set.
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 128, "")
                Else
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 128, "")
                End If

                'Transient Special Condition
                Select Case TransientSpecialCondition
                    Case 0
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 127, "")
                    Case 1
                        ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 127, "")
                End Select

            End If

            'Show Optional Items (Special Condition etc)
            HasTheString = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
            ' The parent junction's common rows go under the "Optional" heading before the special
            ' condition row, so their order in the grid depends on this call coming first.
            Parent.FillEditGridJctCommon(GEGrid, Parent, False)
            ' A SpecialCondition value that matches none of these cases adds no row.
            Select Case Parent.SpecialCondition
                Case 0
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "")
                Case JCTSPCDEF.jscClosed
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Special Condition", "Closed", 0, 101, "")
                Case JCTSPCDEF.jscFullyOpen
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Special Condition", "Fully Open - No Control", 0, 101, "")
                Case JCTSPCDEF.jscAlwaysControl
                    ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Special Condition", "Fully Open - Never Control", 0, 101, "")
            End Select
            ' Always added with the same fixed text, whatever the open-percentage table holds.
            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Open Percentages", "Apply New Table", 0, 107, "")

            If ShowFullCostInfo() = True Then
                'Option Optimization
                HasTheString = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)

                'Show option for optimization only if full cost information is to be shown
                If ShowFullCostInfo() = True Then
                    Select Case mvarOptimizeFlag
                        ' Only an optimize flag of 2 is reported as included. Every other value
                        ' shows "Not Included".
                        Case 2
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 108, "") 'OptimizeFlag=2
                        Case Else
                            ReadOnlyRow = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 108, "") ' optimizeflag=1 or 0
                    End Select
                End If
            End If

End Function

    ''' <summary>
    ''' Returns the fully open K as a Single. LossType 0 (Cv) and 7 (Kv) delegate to
    ''' K_From_Cv_Or_Kv_Arrow, or return -1 when no usable coefficient or downstream pipe is found.
    ''' LossType 1 returns the entered K. Any other LossType, -1 included, reaches no Return, so the
    ''' function yields the Single default of 0.
    ''' </summary>
    Public Function FullyOpenK(ByRef JctIndex As Integer, ByVal mdot As Double) As Single
        'Calculate the value of K when fully open
        '1. If LossType = LOSSBYCVORKV, Use Cv, Kv from table at 100% open or use Cv, Kv set by user
        '2. If LossType = LOSSBYK ' K-loss needs no calculation (only the one value)
        '-----------------------------------------------------------------------------------------------
        Dim LCV, H_Ratio As Single
        Dim DownPipe As Integer
        Select Case LossType
            Case 0, 7
                ' The downstream pipe is read from the junction at ParentJctIndex, not from the
                ' JctIndex argument. A value of 0 counts as no downstream pipe.
                DownPipe = GlobalDeclarations.JctObj(ParentJctIndex).PipeIndex(1)
                If CvKvFromTable = 0 Then
                    LCV = FullOpenLoss 'Results in a full open K-value only
                    H_Ratio = FullOpenXt
                Else
                    ' Interpolates the open-percentage table at 100 percent open. Selector 1 gives
                    ' the Cv/Kv value and selector 3 gives the xT value.
                    LCV = OpenPctInfo.GetInterpolatedValue(CSng(100), 1, True, False, 0)
                    H_Ratio = OpenPctInfo.GetInterpolatedValue(CSng(100), 3, True, False, 0)
                End If
                ' A non-positive ratio is replaced by 1, so an xT of 0 or -0.5 becomes 1.
                If H_Ratio <= 0 Then H_Ratio = 1
                ' Both a positive coefficient and a nonzero downstream pipe are needed. For
                ' example, LCV = 0 or DownPipe = 0 returns -1, so callers must treat -1 as meaning
                ' no fully open K is available.
                If LCV > 0 And DownPipe <> 0 Then
                    If LossType = 0 Then 'CV was entered
                        Return K_From_Cv_Or_Kv_Arrow(JctIndex, mdot)
                    Else
                        Return K_From_Cv_Or_Kv_Arrow(JctIndex, mdot)
                    End If
                Else
                    Return -1
                End If

            ' The entered K is returned unchanged, with no dependence on the flow rate.
            Case 1
                Return FullOpenLoss 'K-value was entered
        End Select
    End Function

    ''' <summary>
    ''' Always reports True. In EXE mode any array error is skipped because of On Error Resume Next.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean

#If Not _MIDEVB6_ Then
        If EXE_Mode Then On Error Resume Next
#End If

        Dim CIndex As Integer
        ' The shift runs only when the index is below the current count. Names at higher indices
        ' each move down one slot.
        If ConstraintIndex < mvarNumConstraints Then
            For CIndex = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(CIndex) = mvarConstraintName(CIndex + 1)
            Next CIndex
        End If
        ' After the loop, CIndex equals the old count, and that last slot still holds a copy of
        ' its neighbour, so it is blanked. For example, with a count of 3 and index 1 removed,
        ' slot 1 takes slot 2, slot 2 takes slot 3, and slot 3 is cleared.
        mvarConstraintName(CIndex) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ' The new upper bound equals the reduced count, so in the example the array keeps slots 0
        ' to 2 and drops the cleared slot 3.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)
        RemoveConstraint = True

    End Function

End Class
