' Turns a control valve's junction-type settings into one comma-separated string, builds text
' lines that describe the valve for a pop-up or an analytical report, copies those settings from
' another control-valve junction, and checks that the junction joins exactly two pipes.
' BuildJctTypeData and CopyJctTypeFrom work on largely the same fields, the event arrays and the
' open-percent and transient data sets. BuildJctTypeData also resets incomplete event and
' transient data as a side effect. FillJctTypePopUp returns its lines in an array and leaves their
' count in NumJctTypePopUpLines, so a caller needs both. JctConnectionsOK appends one status entry
' to the properties-editor arrays on every call.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Friend Class ControlValve

#Region "Variables"
	'Junction Type Data
	'Properties Editor Error Checking Data - These are status flags that indicate
	'should the data required to maintain pipes in certainly state
#End Region

    '********************************************************************************************
    'This builds the long string to be saved.
    '********************************************************************************************
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        ' Every field is appended with a comma in front of it. Nothing comes before the first
        ' comma, so the result starts with a comma, for example ",0,1,..." for ValveType 0 and
        ' ControlType 1. Fields carry no names, so position alone identifies each one, and
        ' inserting or reordering a field shifts the meaning of every later position.
        Dim sJctTypeDataString As New StringBuilder
        Dim iEvent, iData, iCV As Integer

        ' In EXE_Mode a field whose conversion raises an error is skipped and building goes on
        ' with the next field. Outside that mode the error reaches the caller.
        If EXE_Mode Then On Error Resume Next

        ' Appending an empty string adds nothing, so the first character written is the comma
        ' before ValveType.
        sJctTypeDataString.Append("")

        'Junction Data
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ValveType)))
        ' Numeric and enumerated fields go through ToSTR and then CDecimalWrite. Unit strings such
        ' as ControlUnits are written trimmed, with no conversion.
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ControlType)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(Stagnation)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ControlValue)))
        sJctTypeDataString.Append("," & ControlUnits.Trim)
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(RemoteJct)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(RemoteJctInOut)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ClosedType)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ValveState)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(LossType)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FullOpenLoss)))

        'open pct point data
        sJctTypeDataString.Append("," & mvarOpenPctInfo.BuildDataSetData(True))

        ' With CustomJctDataOnly set, this block and the two later ones guarded the same way are
        ' left out. Those blocks hold the optimization, constraint and cost fields, the event and
        ' transient fields, PctDependentValuesFailure and the third transient data set. What
        ' remains is a shorter layout with the same order for the fields that are kept.
        If Not CustomJctDataOnly Then

            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            ' Free-text fields such as list names, constraint names and the cost description pass
            ' through RemoveFluidComma before being embedded in the comma-separated string.
            sJctTypeDataString.Append("," & RemoveFluidComma(CVListName, "", True))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(LinkData)))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            ' The constraint count is written first and then exactly that many names follow. A
            ' count of 2 gives ",2,nameA,nameB", and a count of 0 writes no names.
            For iCV = 1 To mvarNumConstraints
                sJctTypeDataString.Append("," & RemoveFluidComma(mvarConstraintName(iCV), "", True))
            Next iCV

            sJctTypeDataString.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))

        End If

        ' AlwaysControl and UseDefaultFailureAction go through CBool and are written with
        ' CBooleanWrite rather than CDecimalWrite.
        sJctTypeDataString.Append("," & CBooleanWrite(CBool(ToSTR(AlwaysControl))))
        sJctTypeDataString.Append("," & CBooleanWrite(CBool(ToSTR(UseDefaultFailureAction))))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FailureActionInlet)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FailureActionOutlet)))

        If Not CustomJctDataOnly Then

            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))
            ' The two events (indexes 0 and 1) are each written as eight consecutive fields:
            ' parameter, operator, value, units, first location, first object, second location and
            ' second object.
            For iEvent = 0 To 1

                'clean up any data that is incomplete
                If IsNumeric(mvarEventValueUnits(iEvent)) Then
                    ' A numeric value in the units slot marks the event as incomplete. Every event
                    ' field except the value is then reset to -1, and the units to "None", on the
                    ' object itself before being written. Building the string therefore changes
                    ' this valve's state.
                    mvarEventParameter(iEvent) = -1
                    mvarEventOperator(iEvent) = -1
                    mvarEventValueUnits(iEvent) = "None"
                    mvarEventFirstLocation(iEvent) = -1
                    mvarEventFirstObject(iEvent) = -1
                    mvarEventSecondLocation(iEvent) = -1
                    mvarEventSecondObject(iEvent) = -1
                End If

                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(iEvent))))
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(iEvent))))
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventValue(iEvent))))
                sJctTypeDataString.Append("," & mvarEventValueUnits(iEvent).Trim)
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(iEvent))))
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(iEvent))))
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(iEvent))))
                sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(iEvent))))
            Next iEvent

            'filter out incomplete transient data sets before building Transient Data
            For iData = 0 To 1
                ' Transient sets 0 and 1 are cleared when their X units or first Y units are
                ' numeric. The call passes False, the same argument CopyJctTypeFrom passes as
                ' ClearEvents.
                If IsNumeric(mvarTransientData(iData).XUnits) Or IsNumeric(mvarTransientData(iData).YUnits(1)) Then
                    ClearAllTransientData(iData, False)
                End If
            Next

            ' Each data set writes its own block through BuildDataSetData, so the number of commas
            ' here depends on the set's contents, and every later field position depends on it
            ' too.
            sJctTypeDataString.Append("," & mvarTransientData(0).BuildDataSetData(True))
            sJctTypeDataString.Append("," & mvarTransientData(1).BuildDataSetData(True))

        End If

        'Continue junction data if needed
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FullOpenXt)))
        ' FullOpenXt, FD, FL, ID and IDUnits are written in both the full and the custom-only
        ' layouts.
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FD)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FL)))

        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ID)))
        sJctTypeDataString.Append("," & IDUnits.Trim)

        If Not CustomJctDataOnly Then

            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(PctDependentValuesFailure)))

            sJctTypeDataString.Append("," & mvarTransientData(2).BuildDataSetData(True))

        End If

        ' OverrideFunction and, further down, OpenPctProfile are passed through CInt, so they are
        ' stored as integers.
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(CInt(OverrideFunction))))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(OverrideType)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(OverrideStagnation)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(OverrideValue)))
        sJctTypeDataString.Append("," & OverrideUnits.Trim)
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(OverrideAtSteady)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(CvKvFromTable)))

        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ApplyClosingRate)))
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ApplyOpeningRate)))
        ' The rate table is written as its count followed by four values per point, indexed from
        ' 1. Two points give the count and then eight values in from, to, closing and opening
        ' order.
        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(NumberofRateDataPoints)))
        For iData = 1 To NumberofRateDataPoints
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(FromRatePercent(iData))))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(ToRatePercent(iData))))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(MaxUserClosingRate(iData))))
            sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(MaxUserOpeningRate(iData))))
        Next iData

        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(CInt(OpenPctProfile))))

        sJctTypeDataString.Append("," & CDecimalWrite(ToSTR(TransientParameter_Cv)))

        ' The returned string has no trailing comma, and its leading comma is kept.
        BuildJctTypeData = sJctTypeDataString.ToString

    End Function

    '********************************************************************************************
    'This fills the pop up information lines for the junction type
    '********************************************************************************************
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object

        ' In EXE_Mode a failing line is skipped, and any slot it would have filled stays empty
        ' while FillLine has already counted it.
        If EXE_Mode Then On Error Resume Next

        Dim NoEntryString As String = "Unspecified"

        Dim FillLine As Integer

        ' The array has slots 0 to 30. FillLine is always incremented before a write, so slot 0 is
        ' never filled and lines occupy slots 1 to FillLine.
        Dim PopUpInfoSize As Integer = 30
        Dim PopUpInfo(PopUpInfoSize) As String

        FillLine = 0

        Select Case Parent.SpecialCondition
            Case 0 'none
                ' TypeFlag 2 marks an analytical report. Throughout this method that mode adds the
                ' "None", "No" and "Unspecified" lines that a plain pop-up leaves out.
                If TypeFlag = 2 Then 'for analytical reports
                    FillLine += 1
                    PopUpInfo(FillLine) = "Special Condition: None"
                End If
            Case 1 'failed closed
                FillLine += 1
                PopUpInfo(FillLine) = "Special Condition: Failed Closed"
            ' Special conditions 2 and 6 are both shown as Failed Open. Any other value adds no
            ' line.
            Case 2, 6 'failed open, tripped
                FillLine += 1
                PopUpInfo(FillLine) = "Special Condition: Failed Open"
        End Select

        ' This slot is always counted for the valve type. A ValveType outside 0 to 3 leaves it
        ' empty but still counted.
        FillLine += 1

        'required info
        Select Case ValveType
            Case 0
                PopUpInfo(FillLine) = "Valve Type: Pressure Reducing (PRV)"
                ' The control value line appears only when UnitsExist accepts ControlUnits. For
                ' PRV and PSV, Stagnation 0 adds "(stagnation)" and any other value adds
                ' "(static)".
                If UnitsExist(ControlUnits) Then
                    FillLine += 1
                    PopUpInfo(FillLine) = "Control Pressure: " & ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits)
                    If Stagnation = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " (stagnation)"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " (static)"
                    End If
                End If
            Case 1
                PopUpInfo(FillLine) = "Valve Type: Pressure Sustaining (PSV)"
                If UnitsExist(ControlUnits) Then
                    FillLine += 1
                    PopUpInfo(FillLine) = "Control Pressure= " & ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits)
                    If Stagnation = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " (stagnation)"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " (static)"
                    End If
                End If
            Case 2
                PopUpInfo(FillLine) = "Valve Type: Flow Control (FCV)"
                If UnitsExist(ControlUnits) Then
                    FillLine += 1
                    PopUpInfo(FillLine) = "Control Flow= " & ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits)
                End If
            Case 3
                PopUpInfo(FillLine) = "Valve Type: Pressure Drop Control (PDCV)"
                If UnitsExist(ControlUnits) Then
                    FillLine += 1
                    PopUpInfo(FillLine) = "Control Pressure Drop= " & ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetContolUnitFamily(ValveType), ControlUnits)
                End If
        End Select

        ' A PDCV (ValveType 3) gets no always-control or failure-action lines. PRV and PSV get
        ' inlet and outlet actions, and an FCV gets only the inlet action.
        If ValveType <> 3 Then 'pdcv
            If AlwaysControl Then
                FillLine += 1
                PopUpInfo(FillLine) = "Always Control (add pressure if necessary): Yes"
            Else
                If TypeFlag = 2 Then 'for analytical reports
                    FillLine += 1
                    PopUpInfo(FillLine) = "Always Control (add pressure if necessary): No"
                End If
            End If
            Select Case ValveType
                Case 0 'prv
                    FillLine += 1
                    PopUpInfo(FillLine) = "Action if Unachievable Upstream Pressure: "
                    ' An action value of 0 is shown as "Open Fully". Any other value is shown as
                    ' "Close".
                    If FailureActionInlet = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Open Fully"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Close"
                    End If
                    FillLine += 1
                    PopUpInfo(FillLine) = "Action if Unachievable Downstream Pressure: "
                    If FailureActionOutlet = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Open Fully"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Close"
                    End If
                Case 1 'psv
                    FillLine += 1
                    PopUpInfo(FillLine) = "Action if Unachievable Upstream Pressure: "
                    If FailureActionInlet = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Open Fully"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Close"
                    End If
                    FillLine += 1
                    PopUpInfo(FillLine) = "Action if Unachievable Downstream Pressure: "
                    If FailureActionOutlet = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Open Fully"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Close"
                    End If
                Case 2 'fcv
                    FillLine += 1
                    PopUpInfo(FillLine) = "Action if Insufficient Pressure: "
                    If FailureActionInlet = 0 Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Open Fully"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Close"
                    End If
            End Select
        End If

        FillLine += 1

        ' LossType -1 means no loss, 0 a Cv and 7 a Kv, and every other value is shown as a K. A
        ' nonzero CvKvFromTable adds "from Table" to the Cv or Kv text. xT is listed only for Cv
        ' or Kv and only in reports.
        If LossType = -1 Then
            PopUpInfo(FillLine) = "No Loss When Fully Open"
        Else
            If LossType = 0 Then
                If CvKvFromTable = 0 Then
                    PopUpInfo(FillLine) = "Full Open Cv= " & ToSTR(FullOpenLoss)
                Else
                    PopUpInfo(FillLine) = "Full Open Cv from Table = " & ToSTR(FullOpenLoss)
                End If
                If TypeFlag = 2 Then 'for analytical reports
                    FillLine += 1
                    PopUpInfo(FillLine) = "xT= " & ToSTR(FullOpenXt)
                End If
            Else
                If LossType = 7 Then
                    If CvKvFromTable = 0 Then
                        PopUpInfo(FillLine) = "Full Open Kv= " & ToSTR(FullOpenLoss)
                    Else
                        PopUpInfo(FillLine) = "Full Open Kv from Table = " & ToSTR(FullOpenLoss)
                    End If
                    If TypeFlag = 2 Then 'for analytical reports
                        FillLine += 1
                        PopUpInfo(FillLine) = "xT= " & ToSTR(FullOpenXt)
                    End If
                Else
                    PopUpInfo(FillLine) = "Full Open K= " & ToSTR(FullOpenLoss)
                End If
            End If
        End If

        If TypeFlag = 2 Then 'for analytical reports
            If UnitsExist(IDUnits) Then
                FillLine += 1
                PopUpInfo(FillLine) = "Valve Diameter= " & ToSTR(ID) & " " & GetCustomDisplayUnit(10, IDUnits)
            End If
        End If

        If TypeFlag = 2 Then 'for analytical reports
            FillLine = FillLine + 1
            ' In reports this adds only a heading; this method writes no open-percent values
            ' beneath it.
            PopUpInfo(FillLine) = "Open Percentages"
        End If

        'generate event strings
        Dim NewParamString As String
        Dim NewParamString2 As String
        ' NewParamString and NewParamString2 are used below as the display texts of the first and
        ' second event.
        GenerateTransientEventStrings(mvarEventParameter, mvarEventOperator, mvarEventValue, mvarEventValueUnits, mvarEventFirstLocation, mvarEventFirstObject, mvarEventSecondLocation, mvarEventSecondObject, NewParamString, NewParamString2)

        If ShowTransientFeatures() Then

            ' Outside reports, event lines appear only for AbsoluteTime 1 or more with at least
            ' one event parameter of 0 or above. For example, AbsoluteTime 1 with parameters 3 and
            ' -1 gives one "First Event" line. The second event line needs AbsoluteTime 2 or more.
            ' With AbsoluteTime 2 and parameters -1 and 4, the first line is counted but left
            ' empty.
            If TypeFlag = 2 Or (AbsoluteTime >= 1 And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0)) Then
                FillLine += 1
                If mvarEventParameter(0) < 0 Then
                    If TypeFlag = 2 Then 'for analytical reports
                        PopUpInfo(FillLine) = "First Event = Unspecified"
                    End If
                Else
                    PopUpInfo(FillLine) = "First Event = " & NewParamString
                End If
                If (AbsoluteTime >= 2 Or TypeFlag = 2) Then
                    FillLine += 1
                    If mvarEventParameter(1) < 0 Then
                        If TypeFlag = 2 Then 'for analytical reports
                            PopUpInfo(FillLine) = "Second Event = Unspecified"
                        End If
                    Else
                        PopUpInfo(FillLine) = "Second Event = " & NewParamString2
                    End If
                End If
            End If

            ' The transient summary appears when any of the three transient sets varies in its
            ' first Y column, or always in reports. AbsoluteTime 0 to 3 selects the initiation
            ' text, and other values leave that slot empty.
            If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or mvarTransientData(2).YDataVaries(1) Or TypeFlag = 2 Then
                FillLine += 1
                Select Case AbsoluteTime
                    Case 0
                        PopUpInfo(FillLine) = "Transient Initiation: Start Time"
                    Case 1
                        PopUpInfo(FillLine) = "Transient Initiation: Single Event"
                    Case 2
                        PopUpInfo(FillLine) = "Transient Initiation: Cyclic Dual Events"
                    Case 3
                        PopUpInfo(FillLine) = "Transient Initiation: Sequential Dual Events"
                End Select
                FillLine += 1
                PopUpInfo(FillLine) = "First Transient Data"
                If mvarTransientData(0).YDataVaries(1) Then
                    PopUpInfo(FillLine) = PopUpInfo(FillLine) & " = Exists"
                Else
                    PopUpInfo(FillLine) = PopUpInfo(FillLine) & " = Unspecified"
                End If
                If AbsoluteTime >= 2 Or TypeFlag = 2 Then 'for analytical reports
                    FillLine += 1
                    PopUpInfo(FillLine) = "Second Transient Data"
                    If mvarTransientData(1).YDataVaries(1) Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " = Exists"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & " = Unspecified"
                    End If
                End If
                If TypeFlag = 2 Then 'for analytical reports
                    FillLine += 1
                    PopUpInfo(FillLine) = "Repeat Transient= "
                    ' Repeat is shown as "Yes" when either repeat flag is set.
                    If (mvarRepeatTransient(0) Or mvarRepeatTransient(1)) Then
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "Yes"
                    Else
                        PopUpInfo(FillLine) = PopUpInfo(FillLine) & "No"
                    End If
                End If

                Select Case TransientSpecialCondition
                    Case 0
                        If TypeFlag = 2 Then
                            FillLine += 1
                            PopUpInfo(FillLine) = "Transient Special Condition: None"
                        End If
                    Case 1
                        FillLine += 1
                        PopUpInfo(FillLine) = "Transient Special Condition: Ignore Data"
                End Select

            End If
        End If

        ' With automated sizing in use, flags 2 and 3 are shown as cost levels, 5 as sized and any
        ' other value as none. The design-requirement count follows.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case 2, 3
                    FillLine += 1
                    If mvarOptimizeFlag = 3 Then
                        PopUpInfo(FillLine) = "Sizing Level= Cost Used in Sizing"
                    Else
                        PopUpInfo(FillLine) = "Sizing Level= Cost Report Only"
                    End If
                Case 5
                    FillLine += 1
                    PopUpInfo(FillLine) = "Sizing Level= Sized"
                Case Else
                    FillLine += 1
                    PopUpInfo(FillLine) = "Sizing Level= None"
            End Select
            FillLine += 1
            PopUpInfo(FillLine) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            ' The requirement's name is appended only when there is exactly one.
            If NumConstraints = 1 Then
                PopUpInfo(FillLine) = PopUpInfo(FillLine) & " (" & mvarConstraintName(1) & ")"
            End If
        Else
            ' Without automated sizing, a cost line appears only if ShowFullCostInfo allows it.
            ' Only flag 2 counts as included; 3 and every other value are shown as not included.
            If ShowFullCostInfo() Then
                Select Case mvarOptimizeFlag
                    Case 2
                        FillLine += 1
                        PopUpInfo(FillLine) = "Cost Report= Included"
                    Case Else
                        FillLine += 1
                        PopUpInfo(FillLine) = "Cost Report= Not Included"
                End Select
            End If
        End If

        ' The line count is kept in NumJctTypePopUpLines because the returned array is always
        ' sized to 31 slots regardless of how many are used.
        NumJctTypePopUpLines = FillLine
        FillJctTypePopUp = PopUpInfo

    End Function

    '********************************************************************************************
    'This copies the JctTypeData from the passed junction
    '********************************************************************************************
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon)

        Dim iEvent As Integer
        'variables to support transient data
        Dim iData As Integer
        Dim ClearEvents As Boolean

        If EXE_Mode Then On Error Resume Next

        ' Settings are copied only from another control valve. For any other junction type this
        ' valve is left unchanged.
        If OtherJct.JctType = JunctionTypeEnum.CONTROL_VALVE Then
            With OtherJct.JControlValve
                Me.ValveType = .ValveType
                Me.ControlType = .ControlType
                Me.Stagnation = .Stagnation
                Me.ControlValue = .ControlValue
                Me.ControlUnits = .ControlUnits
                Me.RemoteJct = .RemoteJct

                Me.RemoteJctInOut = .RemoteJctInOut

                Me.ClosedType = .ClosedType
                Me.AlwaysControl = .AlwaysControl
                Me.UseDefaultFailureAction = .UseDefaultFailureAction
                ' Defaults are applied after UseDefaultFailureAction is copied and before the
                ' explicit inlet and outlet actions. The copied values therefore overwrite
                ' whatever SetDefaultFailureActions set.
                Me.SetDefaultFailureActions()  'need to call this since default failure actions changed in prvs from open to close
                Me.FailureActionInlet = .FailureActionInlet
                Me.FailureActionOutlet = .FailureActionOutlet
                Me.ValveState = .ValveState
                Me.LossType = .LossType
                Me.CvKvFromTable = .CvKvFromTable
                Me.FullOpenLoss = .FullOpenLoss
                Me.FullOpenXt = .FullOpenXt
                Me.ID = .ID
                Me.IDUnits = .IDUnits
                Me.FD = .FD
                Me.FL = .FL

                'add datset to current controlvalve
                'first clear the dataset collection - default clearing of events to Update Event
                'parameter
                ClearEvents = False
                ' Existing open-percent data is cleared with ClearEvents False before the other
                ' valve's set is copied in, so the result holds only the copied data.
                Call ClearAllOpenPctData(ClearEvents)
                'now add the new dataset collection
                Me.mvarOpenPctInfo.CopyMeFrom(.OpenPctInfo)

                Me.OpenPctProfile = .OpenPctProfile
                ' Optimization data, which includes the flag and constraints that BuildJctTypeData
                ' writes, is copied through CopyOptimizationData rather than field by field here.
                Call CopyOptimizationData(OtherJct.JControlValve)
                Me.PctDependentValues = .PctDependentValues
                Me.PctDependentValuesFailure = .PctDependentValuesFailure
                Me.TransientSpecialCondition = .TransientSpecialCondition
                Me.RepeatTransient(0) = .RepeatTransient(0)
                Me.RepeatTransient(1) = .RepeatTransient(1)
                Me.AbsoluteTime = .AbsoluteTime
                Me.TransientParameter_Cv = .TransientParameter_Cv
                For iEvent = 0 To 1
                    ' Event values are read through the other valve's indexed properties and
                    ' written straight into this valve's backing arrays for both events.
                    Me.mvarEventParameter(iEvent) = .EventParameter(iEvent)
                    Me.mvarEventOperator(iEvent) = .EventOperator(iEvent)
                    Me.mvarEventValue(iEvent) = .EventValue(iEvent)
                    Me.mvarEventValueUnits(iEvent) = .EventValueUnits(iEvent)
                    Me.mvarEventFirstLocation(iEvent) = .EventFirstLocation(iEvent)
                    Me.mvarEventFirstObject(iEvent) = .EventFirstObject(iEvent)
                    Me.mvarEventSecondLocation(iEvent) = .EventSecondLocation(iEvent)
                    Me.mvarEventSecondObject(iEvent) = .EventSecondObject(iEvent)
                Next iEvent
                'add datset to current controlvalve
                'first clear the dataset collection - default clearing of events to Update Event
                'parameter
                For iData = 0 To 2
                    ' Each of the three transient sets is cleared with ClearEvents False and then
                    ' filled from the matching set of the other valve.
                    ClearEvents = False
                    Call ClearAllTransientData(iData, ClearEvents)
                    'now add the new dataset collection
                    Me.mvarTransientData(iData).CopyMeFrom(.TransientData(iData))
                Next
                Me.OverrideFunction = .OverrideFunction
                Me.OverrideType = .OverrideType
                Me.OverrideStagnation = .OverrideStagnation
                Me.OverrideValue = .OverrideValue
                Me.OverrideUnits = .OverrideUnits
                Me.OverrideAtSteady = .OverrideAtSteady

            End With
        End If

    End Sub

    '********************************************************************************************
    'This verifies the two pipe connection requirement for this element; JctConnectionsOK
    '********************************************************************************************
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

        ' The result starts as True, and each of the three checks below can turn it False. All of
        ' them run, and none exits early.
        JctConnectionsOK = True

        ' The junction must have exactly two pipes.
        If Not (Parent.NumberOfPipes = 2) Then
            JctConnectionsOK = False
        End If

        ' The signs of the two pipe numbers must cancel, so one must be positive and the other
        ' negative. For example, 5 and -7 give 1 + -1 = 0 and pass, while 5 and 7 give 2 and fail.
        If Not (System.Math.Sign(Parent.PipeNumber(1)) + System.Math.Sign(Parent.PipeNumber(2)) = 0) Then
            JctConnectionsOK = False
        End If

        ' Both pipe numbers being 0 also sums the signs to 0, so a zero first pipe number is
        ' rejected here.
        If (Parent.PipeNumber(1) = 0) Then
            JctConnectionsOK = False
        End If

        If Not (NumJctTypePipes = Parent.NumberOfPipes) Then 'last resort
            ' NumJctTypePipes is brought in line with the parent's pipe count whether or not the
            ' connection checks passed.
            NumJctTypePipes = Parent.NumberOfPipes
        End If

        'save state for the properties editor
        mvarNumPropDefs = mvarNumPropDefs + 1
        ' Each call appends a new "Pipe Connections" entry with status 1 for pass and 0 for fail.
        ' Repeated calls add repeated entries unless mvarNumPropDefs is reset between them.
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

    End Function

End Class
