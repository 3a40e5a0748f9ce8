Partial Friend Class Valve

#Region "Member variables"
    '----------------------------------------------------
    Private mvarExitType As Integer
    ''' <summary>
    ''' The parser assigns through LossType, while DoesJctUseOpenPctTable reads this field directly.
    ''' </summary>
    Private mvarLossType As Integer
    '----------------------------------------------------

    '----------------------------------------------------
    Public MaxGraphX As Single
    ''' <summary>
    ''' A value of 1 with loss type 0 or 7 makes DoesJctUseOpenPctTable return True. Older files get
    ''' 1 when LossType 6 is converted.
    ''' </summary>
    Public CvKvFromTable As Integer
    '----------------------------------------------------

    '----------------------------------------------------
    '----------------------------------------------------

    '----------------------------------------------------
    '----------------------------------------------------

    '----------------------------------------------------
    '----------------------------------------------------

    '----------------------------------------------------
    Public BackPressureType As Integer
    '----------------------------------------------------

    '----------------------------------------------------
    '----------------------------------------------------
    Public InletAngle As Single
    Public OutletAngle As Single
    Public AngleSame As Boolean
    '----------------------------------------------------
    '----------------------------------------------------
    '----------------------------------------------------
    '----------------------------------------------------
    '----------------------------------------------------
    '----------------------------------------------------

    Public SpecialLossType As Integer
    Public AddLossID As Integer
    ' ----------------------------------------------
    ' --------------------------------------------

    Private mvarLossMultipliers As RawDataSet
    ' --------------------------------------------
    Public GroveFlexflowUsed As Boolean

    '----------------------------------------------------

    Public XtSource As Integer

    '----------------------------------------------------

    Public JctCostDBDesc As String
    Public ParentJctIndex As Integer
    ' Fill/Drain options
    '----------------------------------------------------
    '----------------------------------------------------
    Private LoadFlag As Boolean '--- flag to tell if loading
    '----------------------------------------------------
#End Region

#Region "Private methods"

#Region "Per Component Interface Implementation"

#End Region

#End Region


#Region "Sizing"


#End Region

#Region "List of Multi-Dimension Parameters from this object"

    ''' <summary>
    ''' mvarMDParameters is 1-based with slot 0 unused, and an index of 0 is treated as absent.
    ''' Selecting a value already present, or deselecting one that is absent, changes nothing, so
    ''' duplicates never arise.
    ''' </summary>
    Public Sub SetJctTypeMDParam(ByRef Param As Integer, ByRef Selected As Boolean)
        ' In EXE_Mode any runtime error skips to the next statement, so a failure leaves the list
        ' partly updated.
        If EXE_Mode = True Then On Error Resume Next
        Dim Index As Integer
        Index = MDParamIndex(Param)
        If Selected And Index = 0 Then
            mvarNumMDParameters = mvarNumMDParameters + 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf (Not Selected) And (Index > 0) Then
            '--- must shift array to the left 
            Dim i As Integer
            ' Example: list 5, 8, 9 with count 3. Removing 8 at index 2 copies 9 into slot 2, the
            ' count becomes 2, and the array shrinks to bounds 0 to 2.
            For i = Index + 1 To mvarNumMDParameters
                mvarMDParameters(i - 1) = mvarMDParameters(i)
            Next i
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If
    End Sub

    ''' <summary>
    ''' Dictionary.Add raises an error on a key already present, so LocalDictionary must not already
    ''' hold these keys. In EXE_Mode the duplicate is skipped instead.
    ''' </summary>
    Friend Sub GetJctTypeMDParamDictionary(ByRef LocalDictionary As Dictionary(Of Integer, String))
        If EXE_Mode = True Then On Error Resume Next

        With LocalDictionary

            .Add(JunctionMD.ValveExitTemperatureMode, "Special Condition")
            .Add(JunctionMD.ValveExitMode, "Exit Valve")
            .Add(JunctionMD.ValveExitPressureMode, "Exit Pressure")
            ' Entries gated by ComplexityLevel below 100 are left out of the list at higher
            ' levels.
            If ComplexityLevel < 100 Then
                .Add(JunctionMD.ValveExitTemperature, "Exit Temperature")
            End If
            .Add(JunctionMD.ValveCdATimesArea, "CdA")
            .Add(JunctionMD.ValveLossSource, "Loss Source")
            .Add(JunctionMD.ValveLossModel, "Loss Model")
            .Add(JunctionMD.ValveLossValue, "Loss Factor")
            .Add(JunctionMD.ValveType, "Valve Type")
            .Add(JunctionMD.LossValue2, "2nd Loss Factor")

            .Add(JunctionMD.ValvexTValue, "xT")

            If ComplexityLevel < 100 Then
                .Add(JunctionMD.ValveReferenceDensity, "Reference Density")
            End If

            If ComplexityLevel < 100 Then
                .Add(JunctionMD.ValveReducedPortConfiguration, "Reduced Port Config")

                .Add(JunctionMD.ValveCharacteristicSource, "Characteristic Source")

                .Add(JunctionMD.ValveOpeningPctValue, "Open Pecentage Value")
                .Add(JunctionMD.ValveOpeningPctSeries, "Open Percentage Data")
            End If


            .Add(JunctionMD.ValveBaseArea, "Base Area")

            '---- always for now add these two candidates 
            .Add(JunctionMD.ValveLoss, "Curve Fit Parameters")
            .Add(JunctionMD.ValvePolyFitConstants, "Polynomial Constants")

            ' for Darby 3K 
            .Add(JunctionMD.ValveFD, "FD")
            .Add(JunctionMD.ValveFL, "FL")
            .Add(JunctionMD.ValveDiameter, "Valve Diameter")
        End With

        ' Transient entries are listed only when transient features are shown.
        If ComponentData.ShowTransientFeatures() Then

            With LocalDictionary

                .Add(JunctionMD.ValvePctOpenForTransientSequence0, "First Transient Data Exists")
                .Add(JunctionMD.ValvePctOpenForTransientSequence1, "Second Transient Data Exists")

                .Add(JunctionMD.ValveIsTransientAbsoluteTime, "Absolute Transient Data")
                .Add(JunctionMD.ValveMaxTempMode, "Transient Special Condition")
                .Add(JunctionMD.ValveRepeatTransient, "Repeat Transient")

                .Add(JunctionMD.ValveInitialEventTime, "Transient Start")
                .Add(JunctionMD.ValveEventData, "First Event")
                .Add(JunctionMD.ValveEventDataSecond, "Second Event")

            End With

        End If

        ' Sizing entries are listed only when automated sizing is in use.
        If IsAutomatedSizingUsedAny() Then

            With LocalDictionary
                .Add(JunctionMD.SizingLevel, "Sizing Level")
                .Add(JunctionMD.AddLossConstraintsList, "Design Requirement List")
                .Add(JunctionMD.AddLossIDCostDatabase, "Cost Library")
            End With
        End If
    End Sub

    Friend Function JctTypeMDParamIsSelected(ByVal iMDParam As Integer) As Boolean
        JctTypeMDParamIsSelected = MDParamIndex(iMDParam) > 0
    End Function

    Friend Sub SelectJctTypeMDParamsInListBox(ByVal LocalList As RENVEVIACheckedListBox)
        With LocalList
            ' The list box is 0-based while mvarMDParameters is 1-based. Each item's Value is
            ' looked up, not its position.
            For I As Integer = 0 To .RENVEVIAList.Count - 1
                .SetItemChecked(I, JctTypeMDParamIsSelected(LocalList.RENVEVIAList.Item(I).Value))
            Next I
        End With
    End Sub

#End Region

#Region "3 functions for loading and saving custom component data"


    Public Function GetCustomHeader() As String
        GetCustomHeader = "[Valve List]"
    End Function


    ''' <summary>
    ''' Reads the valve fields in exactly the order they were written. Each Get call moves IPos past
    ''' one field, so adding, dropping or moving a read shifts every later field. With the optional
    ''' arguments left at their defaults, the Arrow 2.0 conversion below does not run.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
        If EXE_Mode = True Then On Error Resume Next

        Dim iNumConstraints As Integer
        Dim Str As String
        Dim i As Integer
        Dim LossIntValue As Integer
        '--- load in order written
        Dim LoadFlagHold As Boolean = LoadFlag
        LoadFlag = True '--- set flag 
        Dim ZeroPresFlag As Boolean = False '--- flag to tell if we should zero out the pressures later. 

        GetIntegerData(DataString, IPos, SepType, mvarExitType, ErrFlag)

        ' Get loss type
        GetIntegerData(DataString, IPos, SepType, LossIntValue, ErrFlag)
        LossType = LossIntValue

        GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' The reset is only flagged here. It is applied at the end, after every field has been
        ' read and NumCurveFitConsts is known.
        If PressureType = 0 Then ZeroPresFlag = True
        GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' mvarCurveFitConstant is not resized here, so it must already hold at least
        ' NumCurveFitConsts entries. A count of 0 reads no constants.
        For i = 0 To NumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(i), ErrFlag)
        Next i

        ' The stored type is still read to keep the position aligned, even though it is
        ' overwritten just below.
        GetIntegerData(DataString, IPos, SepType, BackPressureType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, BackPressure, ErrFlag)
        GetStringData(DataString, IPos, SepType, BackPressureUnits, ErrFlag, True)
        BackPressureType = 1    'We are not allowing delta pressure on valve in this version (#126376)
        ' Back pressure in units outside family 6 is discarded, leaving value 0 and units "None".
        ' When UnitsExist is false, the value is kept as read.
        If UnitsExist(BackPressureUnits) Then
            If Not IsUnitsInFamily(6, BackPressureUnits) Then
                BackPressure = 0
                BackPressureUnits = "None"
            End If
        End If
        GetSingleData(DataString, IPos, SepType, BackTemperature, ErrFlag)
        GetStringData(DataString, IPos, SepType, BackTemperatureUnits, ErrFlag, True)

        Dim TempRestrictedArea As Single
        GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
        RestrictedArea = TempRestrictedArea

        GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
        RestrictedAreaUnits = Str

        ' TempRestrictedArea is reused as a scratch single for several unrelated fields below.
        GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)

        LossValueUser = TempRestrictedArea

        '--- get the User Loss Value. Since there were 3 for Arrow2, map to the first value only.
        If OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberArrow And ConvertFromVer = 2.0! Then
            If LossType < 2 Then
                mvarUserLossValue = mvarCurveFitConstant(0)
                mvarCurveFitConstant(0) = 0
            End If
        End If

        '--- Get Base Area
        GetIntegerData(DataString, IPos, SepType, LossIntValue, ErrFlag)
        BaseAreaType = LossIntValue
        GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
        BaseAreaValue = TempRestrictedArea
        GetStringData(DataString, IPos, SepType, Str, ErrFlag, True) ' new for Version 6.0 is units .. 
        BaseAreaUnits = Str

        '--- get the Special Loss Type Selected 
        GetIntegerData(DataString, IPos, SepType, SpecialLossType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, ValveSource, ErrFlag)

        Dim TempLossID As Integer
        GetIntegerData(DataString, IPos, SepType, TempLossID, ErrFlag)
        AddLossID = TempLossID
        ' Example: a version 1 handbook valve stores an add-loss index, which
        ' GetIDFromF5AddLossIndex turns into an ID. The custom name is cleared only when
        ' ParentJctIndex is set.
        If DataStringVersion <= 1 Then
            ' Old file format stored add loss Index rather than database ID
            If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook Then
                AddLossID = GetIDFromF5AddLossIndex(AddLossID)
                ' Clear custom name if database located based on Index
                If ParentJctIndex > 0 Then
                    JctObj(ParentJctIndex).CustomName = NONE_TEXT
                End If
            End If
        Else
            If ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceHandbook Then
                ' Make sure have a valid database AddLossID
                ' This can occur if User input a known database.
                If AddLossID = 0 Then
                    ' Set source to user
                    ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser
                End If
            End If
        End If

        ' An ID that the add-loss manager resolves to index 0 drops the valve back to user source
        ' with ID 0. After this block, AddLossIndex 0 goes with AddLossID 0.
        If AddLossID > 0 Then
            AddLossIndex = ComponentData.AddLossMgr.GetAddLossIndex(AddLossID)
            If AddLossIndex = 0 Then
                '--- there is no defintion or no exisintance of this addloss in table.........
                ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceUser
                AddLossID = 0
            End If
        Else
            AddLossIndex = 0
        End If


        '--- get the multipliers info 
        '--- clear it first
        ClearAllLossMultipliers(False)
        '--- then parse
        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        ' Runs after the parse so it works on the newly loaded multipliers.
        SetLossMultDiamUnitFactor()


        '------------- END LOSS stuff
        '--- if only passing custom data, then this final bit of data
        '--- must be skipped.
        If CustomJctDataOnly = False Then
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)

            GetIntegerData(DataString, IPos, SepType, iNumConstraints, ErrFlag)
            For i = 1 To iNumConstraints
                GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
                AddConstraint(AddFluidComma(Str, True))
            Next i

            ' Get cost database description
            GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(Str, True)
        End If

        '----- NOW GET THE rest of the specific data
        If OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberArrow And DataStringVersion < 2 Then
            '--- new variables for this doing away with the try to find diameters.....
            GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
            GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
            ID = CDbl(TempRestrictedArea)
            Str = NONE_TEXT
            GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            IDUnits = Str
        End If

        ' The same rule applies here: these transient fields exist only in full data. Slots 0 and
        ' 1 hold the first and second event, so the event arrays and mvarRepeatTransient need at
        ' least two entries.
        If Not CustomJctDataOnly Then
            GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, TransientSpecialCondition, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, AbsoluteTime, ErrFlag)
            For i = 0 To 1
                GetIntegerData(DataString, IPos, SepType, mvarEventParameter(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventOperator(i), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarEventValue(i), ErrFlag)
                GetStringData(DataString, IPos, SepType, mvarEventValueUnits(i), ErrFlag, True)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(i), ErrFlag)
            Next i
            '---- if we have existing elements at this point, clear the transient data array out (don't delete
            '     the structures, we are going to fill them next.
            ClearAllTransientData(0, False, 1)
            mvarTransientData(0).ParseDataSetData(DataString, IPos, True)

            '---- if we have existing elements at this point, clear the transient data array out (don't delete
            '     the structures, we are going to fill them next.
            ClearAllTransientData(1, False, 1)
            mvarTransientData(1).ParseDataSetData(DataString, IPos, True)

        End If

        GetIntegerData(DataString, IPos, SepType, CvKvFromTable, ErrFlag)
        GetSingleData(DataString, IPos, SepType, PctOpen, ErrFlag)

        ClearAllOpenPctData(False)
        '--- then parse
        mvarOpenPctInfo.ParseDataSetData(DataString, IPos, True)

        '---- version 3 stuff 
        If DataStringVersion >= 2 Then
            GetSingleData(DataString, IPos, SepType, FD, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FL, ErrFlag)
            GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
            ID = CDbl(TempRestrictedArea)
            Str = NONE_TEXT
            GetStringData(DataString, IPos, SepType, Str, ErrFlag, True)
            IDUnits = Str
        End If

        ' Arrow files up to data version 2 with LossType 0 read no extra area field here. The
        ' restricted area already loaded is passed to XtSet and then zeroed. Every other file
        ' carries one more single at this position.
        If OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberArrow And DataStringVersion <= 2 Then
            ' Change handling of Arrow2.0 restricted areas to differentiate between base area and restricted area
            If LossType = 0 Then
                ' Move restricted area to base area and clear restricted area
                XtSet(RestrictedArea, diaChangeEnum.diaInput)
                RestrictedArea = 0.0!
            Else
                ' Keep restricted area and base area value the same
                GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
                XtSet(TempRestrictedArea, diaChangeEnum.diaInput)
            End If
        Else
            GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)

            XtSet(TempRestrictedArea, diaChangeEnum.diaInput)
        End If

        '--- get the status of the cost engine flag
        GroveFlexflowUsed = False   'Defaults to false if not present
        GetBooleanData(DataString, IPos, SepType, GroveFlexflowUsed, ErrFlag)

        ' This only ever sets GroveFlexFlo to True. A valve without the flag never clears it.
        If GroveFlexflowUsed Then GroveFlexFlo = True

        '--- RED PORT FLAG
        GetBooleanData(DataString, IPos, SepType, UseRedPortLoss, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, RedPortType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, PortDia, ErrFlag)
        GetSingleData(DataString, IPos, SepType, InletAngle, ErrFlag)
        GetSingleData(DataString, IPos, SepType, OutletAngle, ErrFlag)
        GetStringData(DataString, IPos, SepType, RedPortUnits, ErrFlag, True)
        GetBooleanData(DataString, IPos, SepType, AngleSame, ErrFlag)

        Dim LocalRefDensityType As Integer
        GetIntegerData(DataString, IPos, SepType, LocalRefDensityType, ErrFlag)
        ' RefDensityType changes only when ErrFlag is 0 after this read. Otherwise it keeps its
        ' current value.
        If ErrFlag = 0 Then RefDensityType = LocalRefDensityType
        GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
        GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)

        '--- NEW DARBY3K ENTRIES
        GetIntegerData(DataString, IPos, SepType, Darby3KLossType, ErrFlag)
        GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
        mvarUserLossValue2 = TempRestrictedArea
        GetSingleData(DataString, IPos, SepType, TempRestrictedArea, ErrFlag)
        mvarUserLossValue3 = TempRestrictedArea

        '--- added for equivalant length load
        GetIntegerData(DataString, IPos, SepType, EquivLengthLossType, ErrFlag)

        '--- ADDED FOR 3.XX VALVE Model
        GetIntegerData(DataString, IPos, SepType, OpenPctProfile, ErrFlag)

        '--- NEW for Version 5.10:
        GetIntegerData(DataString, IPos, SepType, XtSource, ErrFlag)

        If ZeroPresFlag Then
            PressureType = 1
            PressureUnits = NONE_TEXT
            FlowType = 1
            FlowUnits = "None"
            For i = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(i) = 0
            Next i
        End If

        '--------- ELIMINATE THE FOLLOWING CASES ---
        '--- LOSS TYPE of Hexdata raw
        If LossType = 2 Then ' reaches the dialog cancel loading data out of it. 
            LossType = 0
            LossValueUser = 0#
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).Defined = False
        ElseIf LossType = 6 Then  ' reaches the curve fit disabled erase data out of it. 
            LossType = 0        ' user specifies
            CvKvFromTable = 1
            '--- set the Cv to user specific....
        End If

        '---- version 9 stuff 
        If DataStringVersion >= 9 Then
            GetStringData(DataString, IPos, SepType, EquivLengthUnits, ErrFlag, True)
        End If

        '---- version 10 stuff 
        If DataStringVersion >= 10 Then
            GetSingleData(DataString, IPos, SepType, CharRangeability, ErrFlag)
        End If

        '---- version 11 stuff 
        If DataStringVersion >= 11 Then
            GetBooleanData(DataString, IPos, SepType, FillingDrainingVentable, ErrFlag)
            GetSingleData(DataString, IPos, SepType, FillingDrainingCdArea, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingCdAreaUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, FillingDrainingExternalTemperature, ErrFlag)
            GetStringData(DataString, IPos, SepType, FillingDrainingExternalTemperatureUnits, ErrFlag, True)
        End If

        '--- set the sources of the valves to the previous configuration
        If DataStringVersion < 9 Then
            Select Case ValveSource
                Case valveSourceEnum.valveSourceHandbook
                    '--- this is fine.
                Case valveSourceEnum.valveSourceUser
                    '--- there are 4 values and we assert a non existing equivlent on everything but input CdA or Fully open defined.
                    Select Case LossType
                        Case 0 '--- input CdA
                            Select Case CvKvFromTable
                                Case 0 '--- don't care
                                Case 1 '--- defined vs table
                                    ValveSource = valveSourceEnum.valveSourceCharacteristic
                                    LossType = 0
                            End Select
                        Case 1 '--- fully open defined
                            If UseRedPortLoss Then
                                ValveSource = valveSourceEnum.valveSourceHandbook
                                LossType = 13
                            Else
                                '--- existing so we don't have to change anything. 
                            End If
                        Case 2 '--- Loss Value Fixed Area
                        Case 3 '--- Loss Value Fixed Area
                        Case 7 '--- loss value open percent
                            Select Case CvKvFromTable
                                Case 0 '--- don't care
                                Case 1 '--- defined vs table
                                    ValveSource = valveSourceEnum.valveSourceCharacteristic
                                    LossType = 7
                            End Select
                    End Select
                Case valveSourceEnum.valveSourceDarby3K
                    Select Case Darby3KLossType
                        Case 11
                            ValveSource = valveSourceEnum.valveSourceUser
                            LossType = 9
                        Case Else ' case 10 and no definition at all
                            ValveSource = valveSourceEnum.valveSourceHandbook
                            LossType = 9
                    End Select
                Case valveSourceEnum.valveSourceEquivLength
                    Select Case EquivLengthLossType
                        Case 3
                            ValveSource = valveSourceEnum.valveSourceUser
                            LossType = 10
                        Case Else ' that is case 1, 2 
                            ValveSource = valveSourceEnum.valveSourceHandbook
                            LossType = 10
                    End Select
                    ' The feet or meters unit comes from the system-wide AltLossFactorMethod_DEAD
                    ' setting, not from the file.
                    Select Case ComponentData.SystemData.AltLossFactorMethod_DEAD
                        Case alternateLossMethodEnum.alternateLossMethodEquivLength_English
                            EquivLengthUnits = "feet"
                        Case alternateLossMethodEnum.alternateLossMethodEquivLength_Metric
                            EquivLengthUnits = "meters"
                        Case Else
                            Debug.Assert(False)
                    End Select
                Case Else
                    Debug.Assert(False)
            End Select
        Else

            '--- Valve had a bug that was allowing invalid setting in versions before 6.5.0.  
            '   Make sure we fix these problems here:

            If Not GetAppNumber("") = appNumbers.appNumberMultiFlash Then        ' keep the Equiv length stuff in multiflash
                ' Outside MultiFlash, a Darby 3K or equivalent-length valve is reset to a user
                ' valve with LossType 0 and all three user loss values set to -1.
                If ValveSource = valveSourceEnum.valveSourceDarby3K Or ValveSource = valveSourceEnum.valveSourceEquivLength _
                                                Or LossType = 9 Or LossType = 10 Then
                    '--- Set everything to default for Valve
                    ValveSource = valveSourceEnum.valveSourceUser
                    LossType = 0
                    mvarUserLossValue = -1
                    mvarUserLossValue2 = -1
                    mvarUserLossValue3 = -1
                End If
            End If
        End If

        ' CalcBaseArea runs with LoadFlag off. The caller's value is then restored, so a parse
        ' nested in another load leaves LoadFlag as it found it.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = LoadFlagHold
    End Sub
#End Region

#Region "Others"


#End Region

#Region "Open Percentage Methods"

    ''' <summary>
    ''' Returns TRUE if the JunctionType can access an open percentage table
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>Used to hide the Open Percentage column in the Input Data based on the selected loss model</remarks>
    Public Function DoesJctUseOpenPctTable() As Boolean

        ' Reads the backing field directly. Only loss type 0 or 7 with CvKvFromTable = 1 returns
        ' True.
        Select Case mvarLossType
            Case 0, 7

                ' Open Percentage Changes
                If CvKvFromTable = 1 Then
                    Return True
                End If

        End Select

        Return False

    End Function

#End Region
End Class
