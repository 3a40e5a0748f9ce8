' Applies one parameter change to a pipe and returns a status code. The parameter selector picks
' the property. Its current value is copied into a local, and the local is handed with ChangeCode
' and the typed new value to ChangeSingleValue, ChangeIntegerValue or ChangeStringValue. The
' result is range-checked before it is written back, so a rejected value leaves the pipe as it
' was. Many cases first settle units from NewUnitsParam. They then require a matching geometry,
' material or heat transfer model and return chngerrParamConflict otherwise. Dimension changes
' then call IDChange and CalcPipeArea, length changes rebuild the length segments, and loss
' changes rewrite and reparse the loss string.
Option Strict Off
Option Explicit On

Partial Friend Class Pipe_Cls

    ''' <summary>
    ''' Only one of NewSingleParam, NewIntParam and NewStringParam is used per call, chosen by
    ''' PrameterID. SetInfo is used only by the length case, to record the previous and resulting
    ''' totals. NewUnitsParam is read by the cases that carry units, where Nothing or "None" keeps
    ''' the stored units (or a solver default when they are unknown) and any other text replaces
    ''' them.
    ''' </summary>
    Friend Function ChangePipeParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, _
                                                         ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByRef SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum

        ' In EXE_Mode a runtime error anywhere below is skipped and execution continues with the
        ' next statement, so the function still returns whatever status it had reached.
        If EXE_Mode Then On Error Resume Next

        ' The function's own return variable is passed by reference to the change helpers, which
        ' may set an error in it. Each case checks it against chngerrNone before writing, so the
        ' status must start as success here.
        ChangePipeParams = ChangeObjErrorEnum.chngerrNone

        ' Working copies: each case loads the current property into one of these, lets the helper
        ' apply the change to it, and assigns it back only after validation.
        Dim LocalSingleVar As Single
        Dim LocalIntVar As Integer
        Dim LocalStringVar As String
        ' A PrameterID that matches none of the cases falls through with chngerrNone and changes
        ' nothing.
        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeDesignFctAddLoss
                LocalSingleVar = DesignFactorLosses
                ' The helper applies ChangeCode and NewSingleParam to the local copy; from here on
                ' the local is treated as the proposed value.
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    ' Design factors must be strictly positive; zero or a negative result is
                    ' reported as chngerrParamValueInvalid and the old factor stays.
                    If LocalSingleVar > 0 Then
                        DesignFactorLosses = LocalSingleVar
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case ChangeParamsEnum.prmPipeDesignFctHT
                LocalSingleVar = DesignFactorHeatTransfer
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    If LocalSingleVar > 0 Then
                        DesignFactorHeatTransfer = LocalSingleVar
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
            
            ' DesignFactor and ScalingFactor are indexed by diaChangeEnum, and this method always
            ' reads and writes the diaInput entry.
            Case ChangeParamsEnum.prmPipeDesignFct
                LocalSingleVar = DesignFactor(diaChangeEnum.diaInput)
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    If LocalSingleVar > 0 Then
                        DesignFactor(diaChangeEnum.diaInput) = LocalSingleVar
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case ChangeParamsEnum.prmPipeSpecialCond
                LocalIntVar = SpecialCondition
                Call ChangeIntegerValue(ChangeCode, NewIntParam, LocalIntVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    ' SpecialCondition accepts only 0 or 1; for example, a result of 2 is rejected
                    ' and the old value kept.
                    Select Case LocalIntVar
                        Case 0, 1
                            SpecialCondition = LocalIntVar
                        Case Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End Select
                End If

            Case ChangeParamsEnum.prmPipeOptLevel
                LocalIntVar = OptimizeFlag
                Call ChangeIntegerValue(ChangeCode, NewIntParam, LocalIntVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    ' Optimization level 1 is not in the accepted set, so only 0, 2 and 3 are
                    ' stored.
                    Select Case LocalIntVar
                        Case 0, 2, 3
                            OptimizeFlag = LocalIntVar
                        Case Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End Select
                End If

            Case ChangeParamsEnum.prmPipeScaleFactor
                LocalSingleVar = ScalingFactor(diaChangeEnum.diaInput)
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    ' The scaling factor range is 0 up to but not including 100. For example, 0
                    ' and 99.9 are stored, while 100 or -1 are rejected. Both comparisons are
                    ' evaluated, since And does not short-circuit.
                    If LocalSingleVar >= 0 And LocalSingleVar < 100 Then
                        ScalingFactor(diaChangeEnum.diaInput) = LocalSingleVar
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If

            Case ChangeParamsEnum.prmPipeName
                ' The working copy is read from the backing field mvarName but written back
                ' through the Name property.
                LocalStringVar = mvarName
                Call ChangeStringValue(ChangeCode, NewStringParam, LocalStringVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    Name = LocalStringVar
                    ' When IsTextShownOnWksp(2) is false, PutBit is called with 1 and 2 on
                    ' ShowNameNum, tying the name change to that same index.
                    If Not IsTextShownOnWksp(2) Then
                        PutBit(1, 2, ShowNameNum)
                    End If
                Else
                    ' A failure from the string helper is reported as chngerrParamValueInvalid,
                    ' replacing whatever code the helper set.
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmPipeInitialGuessFlowrate
                LocalSingleVar = InitialFlow
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    ' The initial guess is stored only if InitialFlowUnits already names known
                    ' units; there is no range check on the value itself.
                    If UnitsExist(InitialFlowUnits) Then
                        InitialFlow = LocalSingleVar
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
            
            ' Length is held as a list of segments whose sum is LengthTotal. This case reshapes
            ' that list so its sum matches the new total and then calls SetPipeLength.
            Case ChangeParamsEnum.prmPipeLength
                LocalSingleVar = LengthTotal
                ' Units are resolved before the value is validated, so a later rejection still
                ' leaves LengthUnits updated. With no units given, existing valid units are kept,
                ' otherwise SolverUnits(0) is used.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(LengthUnits) Then LengthUnits = SolverUnits(0)
                Else
                    LengthUnits = NewUnitsParam
                End If
                Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    Dim LCaseZero As Single
                    Dim LengthReduction As Single
                    Dim LengthDiff As Single

                    ' The prior total is recorded before any segment is touched, so the caller
                    ' sees the value as it was before this change.
                    If SetInfo IsNot Nothing Then SetInfo.ParamPreviousValue = LengthTotal

                    ' Zero or negative lengths are rejected; the segment list is only modified for
                    ' a positive target.
                    If LocalSingleVar > 0 Then

                        ' With a single segment the new total is simply that segment's length.
                        If mvarNumLengthSegments = 1 Then
                            mvarLengthSegmentLength(1) = LocalSingleVar
                        ElseIf mvarNumLengthSegments = 0 Then
                            'There are no length segments yet so create just one
                            If DownstreamJctIndex > 0 And DownstreamJctIndex < MaxJctIndex Then
                                'Set the length segment elevation to the downstream junction's elevation
                                With JctObj(DownstreamJctIndex)
                                    ' A new pipe's first segment takes the downstream junction's
                                    ' elevation when the index is inside the range checked above;
                                    ' otherwise zero is passed instead.
                                    Call AddLengthSegment(LocalSingleVar, .Elevation)
                                End With
                            Else
                                LCaseZero = 0
                                Call AddLengthSegment(LocalSingleVar, LCaseZero)
                            End If
                        Else
                            ' Equal totals take this branch too, which rebuilds the last segment
                            ' with its current length.
                            If LengthTotal <= LocalSingleVar Then
                                'We are increasing the total length so replace the last length segment
                                ' with one that reaches the new total length
                                LengthDiff = LocalSingleVar - (LengthTotal - mvarLengthSegmentLength(mvarNumLengthSegments))
                                ' Growing keeps all but the last segment and re-adds the last one
                                ' stretched to the new total. For example, segments 10, 20 and 30
                                ' (total 60) with a target of 70 give LengthDiff = 70 - (60 - 30)
                                ' = 40, so the count drops to 2 and a 40 segment is added. Added
                                ' segments get zero as the second argument.
                                mvarNumLengthSegments = mvarNumLengthSegments - 1
                                LCaseZero = 0
                                Call AddLengthSegment(LengthDiff, LCaseZero)
                            Else
                                'We are decreasing the total length so we must remove length segments
                                ' until we have reached the new total length
                                Dim LI As Integer
                                ' Shrinking keeps whole leading segments while their running sum
                                ' stays within the target, then adds one partial segment for the
                                ' remainder. Later segments are dropped only by lowering the
                                ' count.
                                LengthReduction = 0
                                LengthDiff = LocalSingleVar
                                ' The loop exits at the first segment that would push the running
                                ' sum past the target. For example, with segments 10, 20 and 30
                                ' and a target of 25, it stops at LI = 2 with LengthReduction =
                                ' 10.
                                For LI = 1 To mvarNumLengthSegments
                                    If LengthReduction + mvarLengthSegmentLength(LI) > LengthDiff Then Exit For
                                    LengthReduction = LengthReduction + mvarLengthSegmentLength(LI)
                                Next LI
                                ' LI - 1 is the number of whole segments kept, which is 1 in the
                                ' example.
                                mvarNumLengthSegments = LI - 1
                                ' LengthReduction is reused here as the remainder, 25 - 10 = 15 in
                                ' the example, giving segments 10 and 15.
                                LengthReduction = LengthDiff - LengthReduction
                                LCaseZero = 0
                                Call AddLengthSegment(LengthReduction, LCaseZero)
                            End If
                        End If

                        ' SetPipeLength runs after the segment list is final, and LengthTotal is
                        ' read only after it, for the SetInfo value below.
                        Call SetPipeLength()
                        ' SectioningChange is raised by the cases that alter length,
                        ' cross-section, wall or wave properties; the name, loss, roughness and
                        ' heat-transfer cases never set it.
                        SectioningChange = True
                        If SetInfo IsNot Nothing Then SetInfo.ParamInfo.Value = CStr(LengthTotal)
                    Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                End If
            
            ' Nominal size applies only to cylindrical pipes whose material comes from the
            ' material list, not "(User Specified)". Other pipes get chngerrParamConflict without
            ' calling the helper.
            Case ChangeParamsEnum.prmPipeNominalSizeSet
                LocalStringVar = Size
                If Geometry = PipeGeometries.cylindrical And Not (Material = "(User Specified)") Then
                    ' The new size name is trimmed before the helper sees it, so surrounding
                    ' spaces do not break the lookup below.
                    Call ChangeStringValue(ChangeCode, NewStringParam.Trim(), LocalStringVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        Dim MatIndex As Integer
                        Dim Sizeindex As Integer
                        ' Material and size are resolved to 1-based positions, where 0 means not
                        ' found. A size name absent from this material's list is rejected and Size
                        ' is left unchanged.
                        MatIndex = GetMatNameIndex(Material)
                        If MatIndex > 0 Then
                            Sizeindex = PipeMaterialList(MatIndex).GetSizeIndex(LocalStringVar)
                            If Sizeindex > 0 Then
                                Size = LocalStringVar
                                ' After any dimension change, IDChange runs before CalcPipeArea;
                                ' every dimension case in this method uses that same order and the
                                ' diaInput entry.
                                Call IDChange()
                                Call CalcPipeArea(diaChangeEnum.diaInput, False)
                                SectioningChange = True
                            Else
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        Else
                            'This condition should not happen
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
            
            ' Here the change acts on the size's position in the material's size list rather than
            ' on its name. For example, if the current size is entry 4 and the helper yields 5,
            ' Size becomes the name of entry 5, provided 5 does not exceed NumSizes.
            Case ChangeParamsEnum.prmPipeNominalSizeInc
                If Geometry = PipeGeometries.cylindrical And Not (Material = "(User Specified)") Then
                    Dim MatIndex As Integer
                    Dim Sizeindex As Integer
                    MatIndex = GetMatNameIndex(Material)
                    ' An unknown material or a current size missing from the material's list is
                    ' reported as a conflict, because the increment needs a starting position.
                    If MatIndex = 0 Then
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                    Else
                        Sizeindex = PipeMaterialList(MatIndex).GetSizeIndex(Size)
                        If MatIndex > 0 And Sizeindex > 0 Then
                            LocalIntVar = Sizeindex
                            Call ChangeIntegerValue(ChangeCode, NewIntParam, LocalIntVar, ChangePipeParams)
                            ' Results outside 1..NumSizes, such as stepping below the first size,
                            ' are rejected and Size keeps its old name.
                            If LocalIntVar > 0 And LocalIntVar <= PipeMaterialList(MatIndex).NumSizes Then
                                Size = PipeMaterialList(MatIndex).PipeSize(LocalIntVar).Name
                                Call IDChange()
                                Call CalcPipeArea(diaChangeEnum.diaInput, False)
                                SectioningChange = True
                            Else
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        Else
                            'This condition should not happen
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
            
            
            ' The material type is looked up among the types of the current size, so a type valid
            ' for one size may be rejected for another.
            Case ChangeParamsEnum.prmPipeNominalTypeSet
                LocalStringVar = MaterialType
                If Geometry = PipeGeometries.cylindrical And Not (Material = "(User Specified)") Then
                    Call ChangeStringValue(ChangeCode, NewStringParam.Trim(), LocalStringVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        Dim MatIndex As Integer
                        Dim Sizeindex As Integer
                        Dim Typeindex As Integer
                        MatIndex = GetMatNameIndex(Material)
                        If MatIndex = 0 Then
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                        Else
                            ' If the current size is not in the material's list there is nothing
                            ' to attach a type to, so this is a conflict rather than an invalid
                            ' value.
                            Sizeindex = PipeMaterialList(MatIndex).GetSizeIndex(Size)
                            If Sizeindex = 0 Then
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                            Else
                                Typeindex = PipeMaterialList(MatIndex).PipeSize(Sizeindex).GetTypeIndex(LocalStringVar)
                                If Typeindex > 0 Then
                                    MaterialType = LocalStringVar
                                    Call IDChange()
                                    Call CalcPipeArea(diaChangeEnum.diaInput, False)
                                    SectioningChange = True
                                Else
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                                End If
                            End If
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmPipeID
                ' ID units default to SolverUnits(10) when none are given and the stored ones are
                ' unknown. This runs even when the geometry check below fails.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(IDUnits) Then IDUnits = SolverUnits(10)
                Else
                    IDUnits = NewUnitsParam
                End If
                ' A directly entered ID is accepted only for cylindrical geometry.
                If Geometry = PipeGeometries.cylindrical Then
                    LocalSingleVar = ID
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            'Reset the units for ID to inches unless other units exist
                            ID = LocalSingleVar
                            ' This second check falls back to "inches" if the units are still
                            ' unknown after the defaulting above.
                            If UnitsExist(IDUnits) = False Then
                                IDUnits = "inches"
                            End If
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
            
            ' For rectangular ducts, NonCylinderDimension1 holds the height and
            ' NonCylinderDimension2 the width. The same two fields hold other quantities for the
            ' noncylindrical and annular geometries below, so Geometry decides what they mean.
            Case ChangeParamsEnum.prmPipeDuctHeight
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(NonCylinderDimension1Units) Then NonCylinderDimension1Units = SolverUnits(0)
                Else
                    NonCylinderDimension1Units = NewUnitsParam
                End If
                ' Units are updated before this geometry test, so a conflict still leaves
                ' NonCylinderDimension1Units changed.
                If Geometry = PipeGeometries.Rectangular Then 'rectangular duct
                    LocalSingleVar = NonCylinderDimension1
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension1 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
            
            Case ChangeParamsEnum.prmPipeDuctWidth
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(NonCylinderDimension2Units) Then NonCylinderDimension2Units = SolverUnits(0)
                Else
                    NonCylinderDimension2Units = NewUnitsParam
                End If
                If Geometry = PipeGeometries.Rectangular Then 'rectangular duct
                    LocalSingleVar = NonCylinderDimension2
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension2 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
            
            ' For noncylindrical geometry, flow area is held in NonCylinderDimension1 and wetted
            ' perimeter in NonCylinderDimension2. These two cases leave the units fields alone.
            Case ChangeParamsEnum.prmPipeFlowArea
                If Geometry = PipeGeometries.noncylindrical Then
                    LocalSingleVar = NonCylinderDimension1
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension1 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmPipeWetPerim
                If Geometry = PipeGeometries.noncylindrical Then
                    LocalSingleVar = NonCylinderDimension2
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension2 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' A specified loss can be edited only when the pipe's losses are a single plain value.
            ' Either there is exactly one added-loss entry with the shape checked below, or there
            ' are no loss string entries at all. Anything else is a conflict.
            Case ChangeParamsEnum.prmPipeSpecifiedLoss
                LocalSingleVar = Losses
                LocalStringVar = PipeLossString
                Dim ChangeOp As Integer = 0
                Dim TrueLoss As Boolean = False
                If AddLossObj.NumAddLosses = 1 Then
                    ' The single entry must have a zero default value and loss ID 800, the same ID
                    ' written back below. ChangeOp 1 means rewrite that entry.
                    If AddLossObj(1) = 0 Then
                        If AddLossObj.LossID(1) = 800 Then
                            TrueLoss = True
                            ChangeOp = 1
                        End If
                    End If
                Else
                    ' With no loss string, ChangeOp is 2 when Losses is already positive, so the
                    ' value is kept as a bare number. Otherwise it stays 0 and a fresh entry is
                    ' written.
                    If EmptyString(PipeLossString) Then
                        TrueLoss = True
                        If LocalSingleVar > 0 Then ChangeOp = 2
                    End If
                End If

                If TrueLoss Then
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        ' Zero or negative losses are rejected before the loss string is touched.
                        If LocalSingleVar > 0 Then
                            Select Case ChangeOp
                                ' Clearing the string and reparsing it keeps AddLossObj in step
                                ' with PipeLossString. For example, Losses 2.5 with no string and
                                ' a new value of 3 leaves the string empty and Losses at 3.
                                Case 2
                                    'Reset
                                    PipeLossString = ""
                                    AddLossObj.ParseLossString(PipeLossString, False)
                                    Losses = LocalSingleVar
                                ' ChangeOp 0 and 1 both build a single four-field entry from ID
                                ' 800, "1", the value formatted through ToSTR and CDecimalWrite,
                                ' and "-1". The entry is parsed into AddLossObj, and Losses is set
                                ' to the same value.
                                Case Else
                                    'Modify
                                    PipeLossString = ToSTR(800) & ":" & "1" & ":" & CDecimalWrite(ToSTR(LocalSingleVar)) & ":" & "-1"
                                    AddLossObj.ParseLossString(PipeLossString, False)
                                    Losses = LocalSingleVar
                            End Select
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' What the roughness value may be changed to depends on mvarRoughnessType. Types 2 and
            ' 5 to 9 are a conflict, and types not listed match no case, so the status stays
            ' chngerrNone and nothing changes.
            Case ChangeParamsEnum.prmPipeRoughnessValue
                Select Case mvarRoughnessType
                    Case 0
                        'Reset the units for Roughness unless other units exist
                        If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                            ' The check reads mvarRoughnessUnits while the write goes through the
                            ' RoughnessUnits property. The default is SolverUnits(10), the same
                            ' default used for ID.
                            If Not UnitsExist(mvarRoughnessUnits) Then RoughnessUnits = SolverUnits(10)
                        Else
                            RoughnessUnits = NewUnitsParam
                        End If

                        ' For type 0 the value is accepted only when the roughness units are
                        ' known; types 1, 3 and 4 skip any units check.
                        If UnitsExist(mvarRoughnessUnits) Then
                            LocalSingleVar = mvarRoughness
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                                If LocalSingleVar > 0 Then
                                    Roughness = LocalSingleVar
                                Else
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                                End If
                            End If
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case 1, 3, 4
                        LocalSingleVar = mvarRoughness
                        Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                        If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                            If LocalSingleVar > 0 Then
                                Roughness = LocalSingleVar
                            Else
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case 2, 5, 6, 7, 8, 9
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            ' U holds the heat flux under the HeatFlux model and the heat rate under
            ' FixedHeatRate, so both cases share U_Units with different defaults (SolverUnits(14)
            ' here, 25 below). The units are reset even when the model check fails.
            Case ChangeParamsEnum.prmPipeHeatFlux
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(U_Units) Then U_Units = SolverUnits(14)
                Else
                    U_Units = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.HeatFlux
                        If UnitsExist(U_Units) Then
                            LocalSingleVar = U
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            ' Heat flux values are stored without a sign or zero check.
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then U = LocalSingleVar
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If

                    ' Under the coefficient-based models the flux goes to HeatFluxWithConvection
                    ' instead of U, gated on its own units field rather than the U_Units just set.
                    Case HT.HeatTransferCoeff, HT.FreeHeatTransferCoeff
                        If UnitsExist(HeatFluxWithConvectionUnits) Then
                            LocalSingleVar = HeatFluxWithConvection
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then HeatFluxWithConvection = LocalSingleVar
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If

                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmPipeHeatRate
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(U_Units) Then U_Units = SolverUnits(25)
                Else
                    U_Units = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.FixedHeatRate
                        If UnitsExist(U_Units) Then
                            LocalSingleVar = U
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then U = LocalSingleVar
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            ' The ambient and soil temperature cases both write AmbientTemperature; the active
            ' HeatTransferModel decides which parameter may edit it.
            Case ChangeParamsEnum.prmPipeAmbTemp
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(AmbientTemperatureUnits) Then AmbientTemperatureUnits = SolverUnits(7)
                Else
                    AmbientTemperatureUnits = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.Convection, HT.HeatTransferCoeff, HT.FreeHeatTransferCoeff
                        If UnitsExist(AmbientTemperatureUnits) Then
                            LocalSingleVar = AmbientTemperature
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then AmbientTemperature = LocalSingleVar
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmPipeAmbVelocity
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(AmbientFluidVelocityUnits) Then AmbientFluidVelocityUnits = SolverUnits(3)
                Else
                    AmbientFluidVelocityUnits = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.Convection, HT.HeatTransferCoeff, HT.FreeHeatTransferCoeff
                        If UnitsExist(AmbientFluidVelocityUnits) Then
                            LocalSingleVar = AmbientFluidVelocity
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                                ' Ambient fluid velocity must be strictly positive; the
                                ' temperature cases above store any value.
                                If LocalSingleVar > 0 Then
                                    AmbientFluidVelocity = LocalSingleVar
                                Else
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                                End If
                            End If
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmPipeSoilTemp
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(AmbientTemperatureUnits) Then AmbientTemperatureUnits = SolverUnits(7)
                Else
                    AmbientTemperatureUnits = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.BuriedPipe
                        If UnitsExist(AmbientTemperatureUnits) Then
                            LocalSingleVar = AmbientTemperature
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then AmbientTemperature = LocalSingleVar
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            ' Burial depth lives in HTResistance(6).Thickness, the same layer whose
            ' ConvectionCoeff holds the external convection coefficient.
            Case ChangeParamsEnum.prmPipeBuriedDepth
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(PipeSoilDepthUnits) Then PipeSoilDepthUnits = SolverUnits(0)
                Else
                    PipeSoilDepthUnits = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.BuriedPipe
                        If UnitsExist(PipeSoilDepthUnits) Then
                            LocalSingleVar = HTResistance(6).Thickness
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                                If LocalSingleVar > 0 Then
                                    HTResistance(6).Thickness = LocalSingleVar
                                Else
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                                End If
                            End If
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmPipeWallThickness
                ' Wall thickness, modulus and Poisson ratio are editable only for cylindrical
                ' pipes with a user-specified or empty material; list materials supply these
                ' properties themselves.
                If Geometry = PipeGeometries.cylindrical And (Material = "(User Specified)" Or EmptyString(Material)) Then
                    LocalSingleVar = WallThickness
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        ' Missing units here return chngerrParamNoUnits, checked after the helper
                        ' has run but before anything is stored.
                        If Not UnitsExist(mvarWallThicknessUnits) Then
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamNoUnits
                        Else
                            If LocalSingleVar > 0 Then
                                WallThickness = LocalSingleVar
                                SectioningChange = True
                            Else
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmPipeModElasticity
                If Geometry = PipeGeometries.cylindrical And (Material = "(User Specified)" Or EmptyString(Material)) Then
                    LocalSingleVar = ModulusElasticity
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If Not UnitsExist(mvarModulusElasticityUnits) Then
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamNoUnits
                        Else
                            If LocalSingleVar > 0 Then
                                ModulusElasticity = LocalSingleVar
                                SectioningChange = True
                            Else
                                ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' Material is stored as given, with no lookup in the material list and no
            ' recalculation of size or area.
            Case ChangeParamsEnum.prmPipeMaterial
                LocalStringVar = Material
                Call ChangeStringValue(ChangeCode, NewStringParam, LocalStringVar, ChangePipeParams)
                If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                    Material = LocalStringVar
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmPipePoissonRatio
                If Geometry = PipeGeometries.cylindrical And (Material = "(User Specified)" Or EmptyString(Material)) Then
                    LocalSingleVar = PoissonRatio
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            PoissonRatio = LocalSingleVar
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' A wavespeed is stored only when WavespeedSource is UserEntered; the units default to
            ' SolverUnits(3), the same slot as ambient velocity.
            Case ChangeParamsEnum.prmPipeUserWavespeed
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(WavespeedUnits) Then WavespeedUnits = SolverUnits(3)
                Else
                    WavespeedUnits = NewUnitsParam
                End If
                If WavespeedSource = WaveSpeedSources.UserEntered Then
                    LocalSingleVar = Wavespeed
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            Wavespeed = LocalSingleVar
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            ' The external coefficient is stored in HTResistance(6).ConvectionCoeff and editable
            ' only when that layer's conductivity source is user-entered.
            Case ChangeParamsEnum.prmPipeUserExtConvectionCoeff
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(U_Units) Then U_Units = SolverUnits(17)
                Else
                    U_Units = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.Convection, HT.HeatTransferCoeff, HT.FreeHeatTransferCoeff
                        If UnitsExist(U_Units) AndAlso HTResistance(6).ConductivitySourceType = ConductivityModelSourceTypes.ctUserEntered Then
                            LocalSingleVar = HTResistance(6).ConvectionCoeff
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                                If LocalSingleVar > 0 Then
                                    HTResistance(6).ConvectionCoeff = LocalSingleVar
                                Else
                                    ' A non-positive coefficient returns chngerrChangeTypeInvalid,
                                    ' unlike the other cases, which use chngerrParamValueInvalid.
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                                End If
                            End If
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            ' The internal coefficient goes to HTResistance(1) and also allows
            ' InternalHeatTransferCoeff, but its gate reads the conductivity source of
            ' HTResistance(6).
            Case ChangeParamsEnum.prmPipeUserIntConvectionCoeff
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(U_Units) Then U_Units = SolverUnits(17)
                Else
                    U_Units = NewUnitsParam
                End If
                Select Case HeatTransferModel
                    Case HT.Convection, HT.HeatTransferCoeff, HT.FreeHeatTransferCoeff, HT.InternalHeatTransferCoeff
                        If UnitsExist(U_Units) AndAlso HTResistance(6).ConductivitySourceType = ConductivityModelSourceTypes.ctUserEntered Then
                            LocalSingleVar = HTResistance(1).ConvectionCoeff
                            Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                            If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                                If LocalSingleVar > 0 Then
                                    HTResistance(1).ConvectionCoeff = LocalSingleVar
                                Else
                                    ChangePipeParams = ChangeObjErrorEnum.chngerrChangeTypeInvalid
                                End If
                            End If
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                        End If
                    Case Else
                        ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End Select
            
            ' For annular geometry the outer diameter is NonCylinderDimension2 and the inner
            ' diameter NonCylinderDimension1, with units defaulting to SolverUnits(10) as for a
            ' cylindrical ID.
            Case ChangeParamsEnum.prmPipeAnnularOD
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(NonCylinderDimension2Units) Then NonCylinderDimension2Units = SolverUnits(10)
                Else
                    NonCylinderDimension2Units = NewUnitsParam
                End If
                If Geometry = PipeGeometries.Annular Then 'annulus 
                    LocalSingleVar = NonCylinderDimension2
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension2 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmPipeAnnularID
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(NonCylinderDimension2Units) Then NonCylinderDimension2Units = SolverUnits(10)
                Else
                    NonCylinderDimension2Units = NewUnitsParam
                End If
                If Geometry = PipeGeometries.Annular Then 'annulus 
                    ' The inner diameter is written to NonCylinderDimension1, while the units set
                    ' above go to NonCylinderDimension2Units.
                    LocalSingleVar = NonCylinderDimension1
                    Call ChangeSingleValue(ChangeCode, NewSingleParam, LocalSingleVar, ChangePipeParams)
                    If ChangePipeParams = ChangeObjErrorEnum.chngerrNone Then
                        If LocalSingleVar > 0 Then
                            NonCylinderDimension1 = LocalSingleVar
                            Call IDChange()
                            Call CalcPipeArea(diaChangeEnum.diaInput, False)
                            SectioningChange = True
                        Else
                            ChangePipeParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    End If
                Else
                    ChangePipeParams = ChangeObjErrorEnum.chngerrParamConflict
                End If
        End Select
    End Function
End Class
