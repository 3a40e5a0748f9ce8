Partial Friend Class JunctionCommon

    ''' <summary>
    ''' Reads one junction line written by BuildData, field by field in the same order, and hands
    ''' the type-specific part that follows the -999 marker to the internal junction type.
    ''' CommonJctDataOnly reads the general data only. OrigJctType is the type the line was
    ''' written for (-1 when it is the junction's own type).
    ''' </summary>
    Public Sub ParseData(ByRef DataString As String, Optional ByRef CommonJctDataOnly As Boolean = False, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0, Optional ByRef OrigJctType As Integer = -1)
        If EXE_Mode Then On Error Resume Next

        Dim IPos As Integer = 1
        Dim SepType As Integer = 0
        Dim ErrFlag As Integer
        Dim i As Integer
        Dim IntTmp As Integer
        Dim SngTmp As Single
        Dim DblTmp As Double
        Dim StrTmp As String = ""
        Dim BlnTmp As Boolean
        Dim NumPipes As Integer
        Dim PipeTag As Integer
        Dim ReturnFlag As Integer = -1

        SetLoadFlagForObj(ReturnFlag)

        'General Junction Data
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        If mvarInternalType Is Nothing Then InitializeJctType(IntTmp)
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        Number = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        JctDataAppNum = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        JctDataVersion = IntTmp
        GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
        Name = StrTmp

        ' The pipe count comes before the pipe numbers, as BuildData writes them.
        If ThisIsATempObj = False Then
            RemoveAllPipes()
        ElseIf SpecificJunctionType IsNot Nothing Then
            AddPipe(0, 0)
            SpecificJunctionType.NumJctTypePipes = 0
        End If
        GetIntegerData(DataString, IPos, SepType, NumPipes, ErrFlag)
        For i = 1 To NumPipes
            GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
            If ThisIsATempObj = False Then
                AddPipe(PipeTag, 0, False)
            Else
                AddPipe(PipeTag, 0)
                If SpecificJunctionType IsNot Nothing Then SpecificJunctionType.NumJctTypePipes = i
            End If
        Next

        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        CenterX = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        CenterY = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        ImageSize = SngTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        IconRotation = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        IconIndex = IntTmp
        ' A line written for another junction type carries that type's icon.
        If OrigJctType >= 0 And OrigJctType <> JctType Then
            IconIndex = ComponentData.ToolboxData(JctType).UserDefaultIcon
            IconRotation = 0
        End If

        GetBooleanData(DataString, IPos, SepType, BlnTmp, ErrFlag)
        Defined = BlnTmp
        GetBooleanData(DataString, IPos, SepType, BlnTmp, ErrFlag)
        Locked = BlnTmp

        'Elevation Data
        GetSingleData(DataString, IPos, SepType, mvarElevation, ErrFlag)
        GetSingleData(DataString, IPos, SepType, mvarElevationOut, ErrFlag)
        GetStringData(DataString, IPos, SepType, mvarElevationUnits, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, SecondElevationUsed, ErrFlag)
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        XActual = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        YActual = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        ZActual = SngTmp
        GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
        ActualXYZUnits = StrTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        DesignFactor = SngTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        mvarInitialPressureType = IntTmp
        GetDoubleData(DataString, IPos, SepType, DblTmp, ErrFlag)
        mvarInitialPressure = DblTmp
        GetStringData(DataString, IPos, SepType, mvarInitialPressureUnits, ErrFlag)
        GetDoubleData(DataString, IPos, SepType, DblTmp, ErrFlag)
        mvarInitialTemperature = DblTmp
        GetStringData(DataString, IPos, SepType, mvarInitialTemperatureUnits, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, NumInitialConcentrations, ErrFlag)

        GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
        CustomName = AddFluidComma(StrTmp)
        GetStringData(DataString, IPos, SepType, RawDataFileName, ErrFlag)

        GetIntegerData(DataString, IPos, SepType, mvarSpecialCondition, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, mvarModelStatus, ErrFlag)

        GetStringData(DataString, IPos, SepType, JctClosedBy, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        WorkspaceID = IntTmp

        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        LabelX = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        LabelY = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        VRLabelX = SngTmp
        GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
        VRLabelY = SngTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        ShowNameNum = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        ShowOnWorkspace = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        ShowInModelData = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        ShowInOutput = IntTmp
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        ShowOnVR = IntTmp

        ' Notes are taken by their written length, so commas in them do not split them.
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        If IntTmp > 0 And (IPos + IntTmp - 1) <= DataString.Length Then
            Notes = DataString.Substring(IPos - 1, IntTmp)
            IPos = IPos + IntTmp + 1
        Else
            Notes = ""
            IPos = IPos + 1
        End If

        'Workspace label data: the number of sets, then each set
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        For i = 1 To IntTmp
            GetBooleanData(DataString, IPos, SepType, BlnTmp, ErrFlag)
            WSLabelDefaultLocation = BlnTmp
            GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
            WSLabelFontname = StrTmp
            GetSingleData(DataString, IPos, SepType, SngTmp, ErrFlag)
            WSLabelFontSize = SngTmp
            GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
            WSLabelFontBold = PipeTag
            GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
            WSLabelFontItalic = PipeTag
            GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
            WSLabelColor = ColorTranslator.FromOle(PipeTag)
        Next i

        ' Numbered blocks follow (2 = component type, 3 = cost and service, 4 = transient output,
        ' 5 = design alerts) until the -999 marker that ends the general data.
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, KbaseComponentType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        Do While ErrFlag = 0 And IntTmp <> -999
            Select Case IntTmp
                Case 3
                    GetIntegerData(DataString, IPos, SepType, mvarNumCostDBsUsed, ErrFlag)
                    ReDim mvarCostDBDesc(mvarNumCostDBsUsed)
                    For i = 1 To mvarNumCostDBsUsed
                        GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
                        mvarCostDBDesc(i) = AddFluidComma(StrTmp)
                    Next i
                    If JctType = 17 Then
                        GetIntegerData(DataString, IPos, SepType, mvarNumEnergyCostDBsUsed, ErrFlag)
                        ReDim mvarEnergyCostDBDesc(mvarNumEnergyCostDBsUsed)
                        For i = 1 To mvarNumEnergyCostDBsUsed
                            GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
                            mvarEnergyCostDBDesc(i) = AddFluidComma(StrTmp)
                        Next i
                    End If
                    GetIntegerData(DataString, IPos, SepType, mvarNumCostMults, ErrFlag)
                    GetStringData(DataString, IPos, SepType, mvarCostMultUnits, ErrFlag)
                    ReDim mvarCostMultType(mvarNumCostMults)
                    ReDim mvarCostMultValue(mvarNumCostMults)
                    For i = 1 To mvarNumCostMults
                        GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
                        mvarCostMultType(i) = PipeTag
                        GetSingleData(DataString, IPos, SepType, mvarCostMultValue(i), ErrFlag)
                    Next i
                    GetIntegerData(DataString, IPos, SepType, mvarNumMaxCostGps, ErrFlag)
                    ReDim mvarMaxCostGroupType(mvarNumMaxCostGps)
                    ReDim mvarMaxCostGroupName(mvarNumMaxCostGps)
                    For i = 1 To mvarNumMaxCostGps
                        GetIntegerData(DataString, IPos, SepType, PipeTag, ErrFlag)
                        mvarMaxCostGroupType(i) = PipeTag
                        GetStringData(DataString, IPos, SepType, StrTmp, ErrFlag)
                        mvarMaxCostGroupName(i) = AddFluidComma(StrTmp)
                    Next

                    'service info
                    GetIntegerData(DataString, IPos, SepType, NumService, ErrFlag)
                    GetStringData(DataString, IPos, SepType, ServiceUnits, ErrFlag)
                    GetSingleData(DataString, IPos, SepType, ServiceStart, ErrFlag)
                    GetSingleData(DataString, IPos, SepType, ServiceEnd, ErrFlag)
                Case 4
                    GetIntegerData(DataString, IPos, SepType, TransientOutput, ErrFlag)
                Case 5
                    GetIntegerData(DataString, IPos, SepType, NumDesignAlerts, ErrFlag)
                    ReDim mvarDesignAlertSetID(NumDesignAlerts)
                    ReDim mvarDesignAlertVersion(NumDesignAlerts)
                    ReDim mvarDesignAlertObjType(NumDesignAlerts)
                    For i = 1 To NumDesignAlerts
                        GetIntegerData(DataString, IPos, SepType, mvarDesignAlertSetID(i), ErrFlag)
                        GetIntegerData(DataString, IPos, SepType, mvarDesignAlertVersion(i), ErrFlag)
                        GetIntegerData(DataString, IPos, SepType, mvarDesignAlertObjType(i), ErrFlag)
                    Next
            End Select
            GetIntegerData(DataString, IPos, SepType, IntTmp, ErrFlag)
        Loop

        'Type-specific data
        If Not CommonJctDataOnly And mvarInternalType IsNot Nothing Then
            ' A line written for another junction type has no data for this type.
            If OrigJctType < 0 Or OrigJctType = JctType Then
                mvarInternalType.ParseJctTypeData(DataString, IPos, SepType, False, JctDataVersion, ErrFlag, OrigFileAppNum, OrigFileVer)
            End If
            JctDataAppNum = GetAppNumber()
            JctDataVersion = mvarInternalType.JctTypeVerNum()
        End If

        SetLoadFlagForObj(0)
    End Sub

    ''' <summary>
    ''' Makes this object the given junction type, so that a junction line of that type can be
    ''' read into it. The type is created anew when Reinitialize is set or the type differs.
    ''' The object of all junction types (AllJctTypeObj, which the program asks about any type
    ''' afterwards) keeps its other types: only the type asked for is created anew.
    ''' Returns True when the object now holds that type.
    ''' </summary>
    Public Function SetInternalToJctType(ByVal NewJctType As Integer, Optional ByVal Reinitialize As Boolean = False) As Integer
        If EXE_Mode Then On Error Resume Next
        If Reinitialize Or mvarInternalType Is Nothing Or JctType <> NewJctType Then
            If Me Is AllJctTypeObj Then JctType = JunctionTypeEnum.None
            InitializeJctType(NewJctType)
        End If
        If mvarInternalType IsNot Nothing And JctType = NewJctType Then Return -1
        Return 0
    End Function

    ''' <summary>
    ''' After a duplication, connects this junction to its (new) pipes and moves each per-pipe
    ''' value of the type to the slot of the pipe that replaced the original one. SourceJctIndex
    ''' is the junction that still holds the values in the original pipe order; OldPipeNumber
    ''' gives, by pipe index, the number each duplicated pipe was copied from.
    ''' </summary>
    Public Sub ResetJctTypePipeValues(ByVal SourceJctIndex As Integer, ByVal OldNumPipes As Integer, ByRef OldPipeNumber() As Integer)
        If EXE_Mode Then On Error Resume Next
        Dim Slot As Integer
        Dim SourceSlot As Integer
        Dim PipeIdx As Integer
        Dim OldTag As Integer

        SetConnectedPipes(True)
        If mvarInternalType Is Nothing Then Exit Sub
        For Slot = 1 To mvarNumberOfPipes
            OldTag = Math.Abs(mvarPipeNumber(Slot))
            PipeIdx = PipeIndexFromTag(OldTag)
            If PipeIdx > OldNumPipes Then OldTag = Math.Abs(OldPipeNumber(PipeIdx))
            For SourceSlot = 1 To JctObj(SourceJctIndex).NumberOfPipes
                If Math.Abs(JctObj(SourceJctIndex).PipeNumber(SourceSlot)) = OldTag Then
                    mvarInternalType.ShiftPipeValues(SourceSlot, Slot, SourceJctIndex)
                    Exit For
                End If
            Next SourceSlot
        Next Slot
    End Sub
End Class
