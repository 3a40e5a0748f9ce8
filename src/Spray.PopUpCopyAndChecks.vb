' Builds the Spray junction's summary text for the pipe data drop-down and diagram nameplate,
' copies Spray settings from another junction, and checks that the junction's connections and
' required data are complete. FillJctTypePopUp fills a local 1-based string array and, at the same
' indices, the shared ListItemData codes, then stores the line count in NumJctTypePopUpLines.
' CopyJctTypeFrom uses CopyOptimizationData for constraint lists, then refreshes the loss factor
' through UpdateLossFactor. JctConnectionsOK and JctPropertiesOK share a running checklist: each
' check adds a name to mvarPropDefString and a 1 (pass) or 0 (fail) to mvarPropDefStatus at the
' next mvarNumPropDefs index.
Partial Friend Class Spray
	
	' Transient Data
	
	' local drop-down list related variables
    ' variables used to keep track of jct section data and error checking

	Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
        ' Purpose:  Updates the drop-down list located on the Pipe Data Form
        '           Also updates the JctTypePopUpData for nameplate info on the diagram
        Dim DeliminString As String
        Dim NullString As String
		'UPGRADE_WARNING: Dim has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="9B7D5ADD-D8FE-4819-A36C-6DEDAF088CC8"'
		Dim EventString1, EventString2 As String
		Dim i, j As Integer

        ' In EXE_Mode any runtime error is skipped, so a failing line leaves its entry unset and
        ' the list is still returned.
        If EXE_Mode Then On Error Resume Next

        ' The constants separator must not match the decimal symbol, or the list could not be read
        ' back. When the decimal symbol is not the comma separator type, constants are joined with
        ' it; otherwise the colon separator type is used.
        If (DecimalSymbol <> CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)) Then
            DeliminString = CodeBase.CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.SepTypeComma)
        Else
            DeliminString = CodeBase.CommonStrings.GetSepTypeCharacter(GlobalDeclarations.sepTypeEnum.septypeColon)
        End If

        ' Placeholder shown for values with no units set. It appears mainly when TypeFlag is 2,
        ' which lists every entry, including unset ones.
        NullString = "Unspecified"

        ' first define a list for the junction type pop-up and fill it in
        Const MaxNumLines As Integer = 50
		' Index 0 is never filled. Lines begin at index 1, and j always holds the index of the
		' last line written.
		Dim lines(MaxNumLines) As String
        ' ListItemData runs parallel to lines and gives each line a code that identifies which
        ' setting it shows. Lines that never set a code keep the default value left by this ReDim.
        ReDim ListItemData(MaxNumLines)
        With Parent
			' Add special condition analysis if special condition is a modeling option
			j = 0
            ' Only SpecialCondition is read from Parent; every other value in this method comes
            ' from this Spray's own members. Condition 0 is listed only when TypeFlag is 2, while
            ' conditions 1 and 7 are always listed.
            Select Case .SpecialCondition
                Case 0 ' option
                    If TypeFlag = 2 Then
                        j = j + 1
                        lines(j) = "Special Condition: None"
                        ListItemData(j) = 101
                    End If
                Case 1
                    j = j + 1
                    lines(j) = "Special Condition: Closed"
                    ListItemData(j) = 101
                Case 7
                    j = j + 1
                    lines(j) = "Special Condition: No Inflow"
                    ListItemData(j) = 101
            End Select


            ' LossType 0 adds one line with LossValue. LossType 3 adds a units line and a
            ' constants or interpolation line, plus a reference density line when flow or pressure
            ' uses type 1.
            If LossType = 0 Then ' Cd or Cv loss option
                j = j + 1
                ListItemData(j) = 103
                lines(j) = "Cd= " & CodeBase.CommonStrings.ToSTR(LossValue)
            ElseIf LossType = 3 Then ' K calc
                ' one line for units
                j = j + 1
                ListItemData(j) = 103
                '"Delta P Units=  inH20 Sq Volume Units= ft3
                lines(j) = PopupCommonString(3, PressureType, FlowType, Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits))
                ' next line for curve fit constants (if any) or interpolation data type
                j = j + 1
                ListItemData(j) = 106
                ' Constants are joined in index order. For example, with three constants 1, 2 and
                ' 3 and the comma separator type, the line reads "Constants= 1,2,3". A count of
                ' zero shows the placeholder instead.
                If CurveFitType = 1 Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        lines(j) = "Constants= " & NullString
                    Else
                        lines(j) = "Constants= " & CodeBase.CommonStrings.ToSTR(CurveFitConstant(0))
                        For i = 1 To NumCurveFitConsts - 1
                            lines(j) = lines(j) & DeliminString & CodeBase.CommonStrings.ToSTR(CurveFitConstant(i))
                        Next i
                    End If
                ElseIf CurveFitType = 2 Then ' interpolated data
                    lines(j) = "Loss Data: X-Y Interpolated"
                End If
                ' last line for reference density if flow or pressure is mass flow or mass rate
                If FlowType = 1 Or PressureType = 1 Then
                    ' NoCorrection is hidden when TypeFlag is 0. WaterAtSTP and UserSpecified are
                    ' always listed, and the user value is shown with its unit from family 8.
                    Select Case RefDensityType
                        Case GlobalDeclarations.refdensityEnum.NoCorrection
                            If TypeFlag <> 0 Then
                                j = j + 1
                                lines(j) = "Reference Density= No Correction"
                            End If
                        Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                            j = j + 1
                            lines(j) = "Reference Density= Water @STP"
                        Case GlobalDeclarations.refdensityEnum.UserSpecified
                            j = j + 1
                            lines(j) = "Reference Density= " & RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(8, RefDensityUserUnits)
                    End Select
                End If
            End If

            ' exit pressure
            If UnitsExist(ExitPressureUnits) Then
                ' The exit pressure is shown only when its units exist. Otherwise a placeholder
                ' appears only when TypeFlag is 2.
                j = j + 1
                ListItemData(j) = 107
                '"Exit Pressure/HGL= inH20 "
                lines(j) = "Exit Pressure/HGL= " & CodeBase.CommonStrings.ToSTR(ExitPressure) & " " & Units_Mod.GetCustomDisplayUnit(GetPressureUnitFamily(), ExitPressureUnits)
            ElseIf TypeFlag = 2 Then
                j = j + 1
                ListItemData(j) = 107
                '"Exit Pressure/HGL= inH20 "
                lines(j) = "Exit Pressure/HGL== " & NullString
            End If

            ' exit temperature
            If UnitsExist(ExitTemperatureUnits) Then
                ' A missing exit temperature is listed as unspecified only when TypeFlag is 2 and
                ' heat transfer is modeled.
                j = j + 1
                ListItemData(j) = 108
                lines(j) = "Exit Temperature= " & CodeBase.CommonStrings.ToSTR(ExitTemperature) & " " & Units_Mod.GetCustomDisplayUnit(7, ExitTemperatureUnits)
            ElseIf TypeFlag = 2 And IsHeatTransferModeled() Then
                j = j + 1
                ListItemData(j) = 108
                lines(j) = "Exit Temperature= " & NullString
            End If

            ' flow area
            If SprayType = 0 Then
                ' For SprayType 0, the flow area appears only with the Cd loss option (LossType 0)
                ' and set units.
                If UnitsExist(FlowAreaUnits) AndAlso LossType = 0 Then
                    j = j + 1
                    ListItemData(j) = 109
                    '"Flow Area= ft2 "
                    lines(j) = "Flow Area= " & CodeBase.CommonStrings.ToSTR(FlowArea) & " " & Units_Mod.GetCustomDisplayUnit(1, FlowAreaUnits)
                Else
                    If TypeFlag = 2 Then
                        j = j + 1
                        ListItemData(j) = 109
                        lines(j) = "Flow Area= " & NullString
                    End If
                End If
            ElseIf SprayType = 1 Then
                ' For SprayType 1, the area is labelled per hole. The sparger hole count line is
                ' added whether or not the area units are set.
                If UnitsExist(FlowAreaUnits) Then
                    j = j + 1
                    ListItemData(j) = 109
                    '"Flow Area= ft2 "
                    lines(j) = "Flow Area Per Hole= " & CodeBase.CommonStrings.ToSTR(FlowArea) & " " & Units_Mod.GetCustomDisplayUnit(1, FlowAreaUnits)
                Else
                    If TypeFlag = 2 Then
                        j = j + 1
                        ListItemData(j) = 109
                        lines(j) = "Flow Area= " & NullString
                    End If
                End If
                j = j + 1
                ListItemData(j) = 112
                lines(j) = "Number of Sparger Holes= " & CodeBase.CommonStrings.ToSTR(SpargerHoles)
            End If

			' The K factor and elevation delta entries carry no values. They are added only when
			' TypeFlag is 2, with codes 110 and 114.
			If TypeFlag = 2 Then
                j = j + 1
                ListItemData(j) = 110
                lines(j) = "K Factor Data"
            End If

            If TypeFlag = 2 Then
                j = j + 1
                ListItemData(j) = 114
                lines(j) = "Pipe Elevation Deltas"
            End If

            ' Transient Event Conditions

            GenerateTransientEventStrings(mvarEventParameter, _
            mvarEventOperator, mvarEventValue, mvarEventValueUnits, mvarEventFirstLocation, _
            mvarEventFirstObject, mvarEventSecondLocation, mvarEventSecondObject, EventString1, EventString2)


            ' Event lines appear for TypeFlag 2, or when AbsoluteTime is at least 1 and either
            ' event slot has a parameter. A negative parameter means the slot is unset. The second
            ' slot is shown only for dual-event modes (AbsoluteTime 2 or higher) or when TypeFlag
            ' is 2.
            If TypeFlag = 2 Or (AbsoluteTime >= 1 And (mvarEventParameter(0) >= 0 Or mvarEventParameter(1) >= 0)) Then
                j = j + 1

                If mvarEventParameter(0) < 0 Then
                    If TypeFlag = 2 Then
                        'UPGRADE_WARNING: Couldn't resolve default property of object lines(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        lines(j) = "First Event = Unspecified"
                    End If
                Else
                    lines(j) = "First Event = " & EventString1
                End If

                If AbsoluteTime >= 2 Or TypeFlag = 2 Then

                    j = j + 1
                    If mvarEventParameter(1) < 0 Then
                        If TypeFlag = 2 Then
                            lines(j) = "Second Event = Unspecified"
                        End If
                    Else
                        lines(j) = "Second Event = " & EventString2
                    End If
                End If
            End If


            ' transient data
            If mvarTransientData(0).YDataVaries(1) Or mvarTransientData(1).YDataVaries(1) Or TypeFlag = 2 Then
                ' This block is entered when either transient slot has varying Y data, or when
                ' TypeFlag is 2.
                j = j + 1
                ListItemData(j) = 123
                ' AbsoluteTime picks the initiation mode: 0 start time, 1 single event, 2 cyclic
                ' dual, 3 sequential dual.
                Select Case AbsoluteTime
                    Case 0
                        lines(j) = "Transient Initiation: Start Time"
                    Case 1
                        lines(j) = "Transient Initiation: Single Event"
                    Case 2
                        lines(j) = "Transient Initiation: Cyclic Dual Events"
                    Case 3
                        lines(j) = "Transient Initiation: Sequential Dual Events"
                End Select

                j = j + 1
                ListItemData(j) = 118
                lines(j) = "First Transient Data"
                If mvarTransientData(0).YDataVaries(1) Then
                    lines(j) = lines(j) & " = Exists"
                Else
                    lines(j) = lines(j) & " = Unspecified"
                End If
                If AbsoluteTime >= 2 Or TypeFlag = 2 Then
                    j = j + 1
                    ListItemData(j) = 119
                    lines(j) = "Second Transient Data"
                    If mvarTransientData(1).YDataVaries(1) Then
                        lines(j) = lines(j) & " = Exists"
                    Else
                        lines(j) = lines(j) & " = Unspecified"
                    End If
                End If
                If TypeFlag = 2 Then
                    j = j + 1
                    ListItemData(j) = 122
                    lines(j) = "Repeat Transient= "
                    ' A single Yes is shown if either slot has repeat set.
                    If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                        lines(j) = lines(j) & "Yes"
                    Else
                        lines(j) = lines(j) & "No"
                    End If
                End If

                ' TransientSpecialCondition 1 is always listed. Condition 0 is listed only when
                ' TypeFlag is 2.
                Select Case TransientSpecialCondition
                    Case 0 ' option
                        If TypeFlag = 2 Then
                            j = j + 1
                            ListItemData(j) = 121
                            lines(j) = "Transient Special Condition: None"
                        End If
                    Case 1
                        j = j + 1
                        ListItemData(j) = 121
                        lines(j) = "Transient Special Condition: Ignore Data"
                End Select
            End If

            ' restricted area (CdA)
            If UnitsExist(RestrictedAreaUnits) Then ' restricted CdA
                ' The unit text is trimmed here, unlike the other unit strings in this method.
                j = j + 1
                lines(j) = "CdA= " & CodeBase.CommonStrings.ToSTR(RestrictedArea) & " " & Units_Mod.GetCustomDisplayUnit(1, RestrictedAreaUnits).Trim
                ListItemData(j) = 126
            ElseIf TypeFlag = 2 Then
                j = j + 1
                '"CdA= ft2"
                lines(j) = "CdA= " & NullString
                ListItemData(j) = 126
            End If

            ' automated sizing visibility set by form visibility
            If IsAutomatedSizingUsedAny() Then
                ' Flag 3 shows cost used in sizing, 2 shows cost report only, 5 shows sized, and
                ' any other value shows None.
                Select Case mvarOptimizeFlag

                    Case 2, 3
                        j = j + 1
                        ListItemData(j) = 115
                        If mvarOptimizeFlag = 3 Then
                            lines(j) = "Sizing Level= Cost Used in Sizing"
                        Else
                            lines(j) = "Sizing Level= Cost Report Only"
                        End If
                    Case 5
                        j = j + 1
                        ListItemData(j) = 115
                        lines(j) = "Sizing Level= Sized"
                    Case Else
                        j = j + 1
                        ListItemData(j) = 115
                        lines(j) = "Sizing Level= None"
                End Select

                j = j + 1
                ListItemData(j) = 116
                lines(j) = "# Design Requirements= " & CodeBase.CommonStrings.ToSTR(mvarNumConstraints)
                ' When there is exactly one constraint, its name is read from index 1 and appended
                ' in parentheses, for example "# Design Requirements= 1 (name)".
                If NumConstraints = 1 Then
                    lines(j) = lines(j) & " (" & mvarConstraintName(1) & ")"
                End If
            ElseIf ShowFullCostInfo() Then
                ' Without automated sizing, only flag 2 counts as a cost report being included.
                Select Case mvarOptimizeFlag
                    Case 2
                        j = j + 1
                        ListItemData(j) = 115
                        lines(j) = "Cost Report= Included"
                    Case Else
                        j = j + 1
                        ListItemData(j) = 115
                        lines(j) = "Cost Report= Not Included"
                End Select
            End If
            ' Callers read NumJctTypePopUpLines to know how many entries of the returned array,
            ' starting at index 1, are valid.
            NumJctTypePopUpLines = j
            'UPGRADE_WARNING: Couldn't resolve default property of object FillJctTypePopUp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            FillJctTypePopUp = lines
        End With

    End Function


    ''' <summary>
    ''' CopyLevel 6 copies only the loss curve definition and reference density. Any other level
    ''' copies the full junction, including its transient events.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)
        ' for model compare function, copy only to specific event number
        ' Source Arrow Copy Level Parameter Value
        '   CopyLevel = 0      Copy everything
        '	CopyLevel = 1-5	   Not used in COM applications
        '	CopyLevel = 6	   Copy physical data but ignore read-only data

        If EXE_Mode Then On Error Resume Next

        Dim TempOtherJct As Spray
        Dim i As Integer

        ' Nothing is copied unless the other junction is a Spray, but UpdateLossFactor still runs
        ' afterwards.
        If OtherJct.JctType = JunctionTypeEnum.SPRAY Then
            TempOtherJct = OtherJct.JSpray
            If CopyLevel = 6 Then
                With TempOtherJct
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX
                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    ' NumCurveFitConsts is assigned first so that the loop bound uses the copied
                    ' count.
                    For i = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(i) = .CurveFitConstant(i)
                    Next i
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits
                    ' This early exit also skips the UpdateLossFactor call at the end of the
                    ' method.
                    Exit Sub
                End With
            Else
                With TempOtherJct
                    SprayType = .SprayType
                    LossType = .LossType
                    PressureType = .PressureType
                    PressureUnits = .PressureUnits
                    FlowType = .FlowType
                    FlowUnits = .FlowUnits
                    MaxGraphX = .MaxGraphX
                    CurveFitType = .CurveFitType
                    NumCurveFitConsts = .NumCurveFitConsts
                    For i = 0 To NumCurveFitConsts - 1
                        mvarCurveFitConstant(i) = .CurveFitConstant(i)
                    Next i
                    RefDensityType = .RefDensityType
                    RefDensityUserValue = .RefDensityUserValue
                    RefDensityUserUnits = .RefDensityUserUnits

                    FlowArea = .FlowArea
                    FlowAreaUnits = .FlowAreaUnits
                    SpargerHoles = .SpargerHoles
                    LossValue = .LossValue
                    ExitPressureType = .ExitPressureType
                    ExitPressure = .ExitPressure
                    ExitPressureUnits = .ExitPressureUnits
                    ExitTemperature = .ExitTemperature
                    ExitTemperatureUnits = .ExitTemperatureUnits
                    ElevationDeltaUnits = .ElevationDeltaUnits
                    RestrictedArea = .RestrictedArea
                    RestrictedAreaUnits = .RestrictedAreaUnits

                    ' The per-pipe K_In, K_Out and ElevationDelta arrays are copied for indices 1
                    ' through the other junction's pipe count.
                    For i = 1 To OtherJct.NumberOfPipes
                        mvarK_In(i) = .K_In(i)
                        mvarK_Out(i) = .K_Out(i)
                        mvarElevationDelta(i) = .ElevationDelta(i)
                    Next i

                    ' The optimization flag and constraint names are rebuilt by name through
                    ' CopyOptimizationData.
                    CopyOptimizationData(OtherJct.JSpray)
                    PctDependentValues = .PctDependentValues

                    TransientSpecialCondition = .TransientSpecialCondition
                    RepeatTransient(0) = .RepeatTransient(0)
                    RepeatTransient(1) = .RepeatTransient(1)
                    AbsoluteTime = .AbsoluteTime
                    ' BUG 000741 loop through events =======================================================================
                    For i = 0 To 1
                        ' Slots 0 and 1 are the first and second events. Each slot's event
                        ' settings and transient data are copied together.
                        mvarEventParameter(i) = .EventParameter(i)
                        mvarEventOperator(i) = .EventOperator(i)
                        mvarEventValue(i) = .EventValue(i)
                        mvarEventValueUnits(i) = .EventValueUnits(i)
                        mvarEventFirstLocation(i) = .EventFirstLocation(i)
                        mvarEventFirstObject(i) = .EventFirstObject(i)
                        mvarEventSecondLocation(i) = .EventSecondLocation(i)
                        mvarEventSecondObject(i) = .EventSecondObject(i)
                        ' The local slot is cleared before CopyMeFrom, so the copied transient
                        ' data replaces the existing data instead of adding to it.
                        ClearAllTransientData(i, False)
                        mvarTransientData(i).CopyMeFrom(.TransientData(i))
                    Next i
                    ' BUG 000741 loop through events =======================================================================
                End With
            End If
        End If

        ' The loss factor is recalculated from the newly copied loss settings.
        UpdateLossFactor(diaChangeEnum.diaInput)

    End Sub

    ''' <summary>
    ''' Replaces this junction's optimization flag and constraint list with those of OtherSpray.
    ''' </summary>
    Public Sub CopyOptimizationData(ByRef OtherSpray As Spray)
        ' purpose:  Copies optimization data and penalty functions from other jct

        If EXE_Mode Then On Error Resume Next

        Dim i, C As Integer
		Dim ConstraintName As String
        Dim TempObj As Spray


        TempObj = OtherSpray

        ' Existing constraints are removed first, so a source with zero constraints leaves this
        ' junction with none.
        ClearConstraints()

        mvarOptimizeFlag = TempObj.OptimizeFlag

        C = TempObj.NumConstraints

        ' Constraints are numbered from 1 and are re-added by name in the same order.
        For i = 1 To C
            ConstraintName = TempObj.ConstraintName(i)
            AddConstraint(ConstraintName)
        Next i

    End Sub

    ''' <summary>
    ''' The result is True only when the pipe count is between 1 and mvarMaxNumPipes inclusive. One
    ''' "Pipe Connections" entry is added to the checklist.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        ' purpose: checks to see if junction has correct number of pipes

        JctConnectionsOK = True

        If Parent.NumberOfPipes < 1 Or Parent.NumberOfPipes > mvarMaxNumPipes Then JctConnectionsOK = False

        ' NumJctTypePipes is kept in step with the parent's pipe count, whether or not the count
        ' is valid.
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        ' The counter is not reset here, so each call adds another entry after any added by
        ' earlier checks.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = 1
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 0
        End If

    End Function

    ''' <summary>
    ''' Every check runs, even after one fails, so the checklist is complete. Result becomes False
    ''' if any check fails.
    ''' </summary>
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        ' purpose: checks to see if required data entered.  Also sets first rawdataunit object to primary

        Dim Result As Boolean
		Dim i As Integer
		Dim DSIndex As Integer
		Dim AAtLeastOne As Boolean

        Result = True
        ' exit pressure
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Exit Pressure" 'was ExitPressureUnits
        ' The units value "None" marks the exit pressure as unset.
        If ExitPressureUnits = "None" Then
            Result = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        ' Exit temperature is required only when heat transfer is modeled.
        If IsHeatTransferModeled() Then

            ' exit temperature
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Exit Temperature" 'was ExitPressureUnits
            If ExitTemperatureUnits = "None" Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

        If SprayType = 1 Then

            ' sparger holes
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Number of Sparger Holes"
            ' A sparger spray (SprayType 1) needs at least one hole, so zero or a negative count
            ' fails.
            If SpargerHoles <= 0 Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

        'Nightly Regression version "10.0.791.1065" Jun 15, 2005
        'changed if statement from just 1 option to a select with 3
        'added else section to determine status, needed for the cd option
        mvarNumPropDefs = mvarNumPropDefs + 1
        ' This entry's status depends on LossType: 0 needs a positive LossValue, 1 allows zero,
        ' and 3 needs a usable curve.
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"
        'cd or cv
        Select Case LossType

            'if <=0 then msg=incorrect, else status=good
            Case 0
                If LossValue <= 0 Then
                    Result = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                ' With LossType 0, a second entry, also named "Loss Value", records whether the
                ' flow area units are set.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Loss Value"
                If (FlowAreaUnits = "None") Then
                    Result = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

                'K calc
                'use this format: if <>correct then incorrect, else status=good
            Case 1
                If LossValue < 0 Then
                    Result = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If

                'K table
            Case 3
                AAtLeastOne = False
                ' With interpolated data (CurveFitType 2), the parent's raw data set must be found
                ' (index above 0) and hold more than one point.
                If CurveFitType = 2 Then
                    DSIndex = ComponentData.RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If DSIndex > 0 Then
                        If ComponentData.RawDataManager(DSIndex).NumDataPoints > 1 Then AAtLeastOne = True
                    End If
                Else

                    ' With curve fit data, the loop stops at the first nonzero constant. A count
                    ' of zero leaves AAtLeastOne False, so the check fails.
                    For i = 0 To NumCurveFitConsts - 1
                        ' at least one must be nonzero
                        If mvarCurveFitConstant(i) <> 0 Then
                            AAtLeastOne = True
                            Exit For
                        End If
                    Next i
                End If
                If Not AAtLeastOne Then
                    Result = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
        End Select


        If LossType = 3 Then
            ' reference density
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Reference Density"
            ' The reference density entry is added only for LossType 3. NoCorrection and
            ' WaterAtSTP always pass, while UserSpecified needs a positive value and existing
            ' units.
            Select Case RefDensityType

                Case GlobalDeclarations.refdensityEnum.NoCorrection
                    mvarPropDefStatus(mvarNumPropDefs) = 1

                Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                    mvarPropDefStatus(mvarNumPropDefs) = 1

                Case GlobalDeclarations.refdensityEnum.UserSpecified
                    If RefDensityUserValue <= 0 Or Not UnitsExist(RefDensityUserUnits) Then
                        Result = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If

            End Select
        End If

        ' event value
        If AbsoluteTime >= 1 And (EventParameterType(EventParameter(0)) <= 2) Then
            ' The label is "Event Value" for a single event (AbsoluteTime 1) and "First Event
            ' Value" for dual modes. Units are checked only when EventParameterType is 2 or less.
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If
            If Not UnitsExist(EventValueUnits(0)) Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
        ' for cyclic or seq dual events, second event
        If AbsoluteTime >= 2 And (EventParameterType(EventParameter(1)) <= 2) Then
            ' The second event value is checked only in dual-event modes (AbsoluteTime 2 or 3).
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not UnitsExist(EventValueUnits(1)) Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If

        If AbsoluteTime >= 1 Then
            ' Event Operator
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If

            ' An operator of 2 or a negative operator fails, except with parameter 31, whose
            ' operator field is checked by the multi-condition block below.
            If (EventOperator(0) = 2 Or EventOperator(0) < 0) And Not EventParameter(0) = 31 Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If

        End If

        ' The second operator is checked the same way, but only in dual-event modes.
        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If (EventOperator(1) = 2 Or EventOperator(1) < 0) And Not EventParameter(1) = 31 Then
                Result = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
		
        'related to 6502
        If AbsoluteTime >= 1 And EventParameter(0) = 31 Then
            ' For parameter 31 the operator is a multi-condition index. It forms the key "M" plus
            ' three digits, for example 7 gives "M007".
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If


            If EventOperator(0) > 0 Then
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                    With TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                        ' The first member that uses the equal-to operator sets Result to False,
                        ' marks the entry's status and ends the check.
                        For Each Evnt In .Events
                            If TransientEventSimpleList(Evnt).Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                                Result = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0
                                Exit For
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            End If
                        Next
                    End With
                End If
            End If
        End If
        'related to 6502
        If AbsoluteTime >= 2 And EventParameter(1) = 31 Then
            ' Event Operator
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"

            If EventOperator(1) > 0 Then
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                    With TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                        ' This loop is the same member check as for the first event, applied to
                        ' the second event's multi-condition entry.
                        For Each Evnt In .Events
                            If TransientEventSimpleList(Evnt).Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                                Result = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0
                                Exit For
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            End If
                        Next
                    End With
                End If
            End If

        End If

        ' The caller gets the combined outcome. Details of each check stay in mvarPropDefString
        ' and mvarPropDefStatus.
        JctPropertiesOK = Result

    End Function
End Class
