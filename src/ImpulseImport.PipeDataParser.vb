' Reads one pipe record, and separately the check-valve part of a junction record, from a
' delimited text string into the component objects. Fields are read strictly in order, and a
' shared cursor (IPos) and separator state (SepType) are passed to every Get*Data call. Reading
' order must match the order the fields were written, because one missing or extra read shifts
' every later field. Each routine calls SetLoadFlagForObj(True) before assigning and resets it at
' the end. Older add-loss strings, material data and design alerts are converted to the current
' form as they are read.
Option Strict Off
Option Explicit On

Imports CodeBase.ComponentData
Imports CodeBase.GlobalDeclarations

Partial Module ImpulseImport

    ''' <summary>
    ''' Starts its own cursor at position 1, so DataString must hold exactly one pipe record
    ''' beginning at its first character. The pipe object is filled in place.
    ''' </summary>
    Friend Sub ParsePipeDataFromImpulse(ByRef LocalPipeObj As Pipe_Cls, ByRef DataString As String)
        Dim ValStr As String
        Dim IValue As Integer
        Dim RValue As Single
        Dim bTmp As Boolean
        Dim DValue As Double
        Dim Segment_Len As Single, Segment_Diam As Single
        Dim DisX_Pix As Single, DisY_Pix As Single, DisZ_Pix As Single
        Dim ErrFlag As Integer
        Dim TmpStr As String
        Dim SetVal As ViscosityModel
        Dim IPos As Integer, SepType As Integer, i As Integer

        ' When EXE_Mode is set, a runtime error jumps to the next statement and parsing carries
        ' on, so a bad field can leave a property holding whatever the shared variable last held.
        If EXE_Mode Then On Error Resume Next

        With LocalPipeObj
            .SetLoadFlagForObj(True)
            ' IPos is 1-based, which is why the notes block below subtracts 1 before calling
            ' Substring.
            IPos = 1
            SepType = 0

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .Number = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .Name = ValStr
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .LengthUnits = ValStr
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .ElevationUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .BeginElevation = RValue

            ' Segment count, followed by that many length/diameter pairs. Existing segments are
            ' cleared first, so a count of 0 or less leaves the pipe with no segments.
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ClearAllLengthSegments()
            For i = 1 To IValue
                GetSingleData(DataString, IPos, SepType, Segment_Len, ErrFlag)
                GetSingleData(DataString, IPos, SepType, Segment_Diam, ErrFlag)
                .AddLengthSegment(Segment_Len, Segment_Diam)
            Next i

            ' VertexType is read before the vertex count and governs every vertex that follows.
            GetIntegerData(DataString, IPos, SepType, .VertexType, ErrFlag)
            ' Each vertex takes three Single fields (X, Y, Z) in twips, so the cursor moves past 3
            ' × count values whatever is done with them.
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            For i = 1 To IValue
                'Note:  Dummy read the 3 X,Y,Z coords - we
                '       always read/save them as pixels to avoid conversions
                '       these dimensions are all SCALED relative and not used
                GetSingleData(DataString, IPos, SepType, DisX_Pix, ErrFlag)
                GetSingleData(DataString, IPos, SepType, DisY_Pix, ErrFlag)
                GetSingleData(DataString, IPos, SepType, DisZ_Pix, ErrFlag)

                ' Z is converted with the Y factor, the same as Y.
                DisX_Pix = ConvertTwipsToPixelsX(DisX_Pix)
                DisY_Pix = ConvertTwipsToPixelsY(DisY_Pix)
                DisZ_Pix = ConvertTwipsToPixelsY(DisZ_Pix)

                ' Only X and Y become points on the pipe's graphic stroke, and Z is read just to
                ' keep the cursor aligned.
                CType(LocalPipeObj.GoPipe.RealLink, Northwoods.Go.GoStroke).AddPoint(DisX_Pix, DisY_Pix)

                If (.VertexType = VertexEnum.Z_Vertex) Then
                End If
            Next i
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .ActualXYZUnits = ValStr
            GetBooleanData(DataString, IPos, SepType, bTmp, ErrFlag)
            .Defined = bTmp
            GetBooleanData(DataString, IPos, SepType, bTmp, ErrFlag)
            .Locked = bTmp
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .UpstreamJctLabel = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .DownstreamJctLabel = IValue

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .ID = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .IDUnits = ValStr

            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .RoughnessDB = ValStr
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .RoughnessType = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .Roughness = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .RoughnessUnits = ValStr

            ' A fresh ViscosityModel parses its own fields starting at the current IPos. It is
            ' then attached to the pipe, and the local reference is dropped.
            SetVal = New ViscosityModel
            SetVal.ParseData(DataString, IPos)
            .ViscosityData = SetVal
            SetVal = Nothing

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .Geometry = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .Material = ValStr
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .Size = ValStr
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .MaterialType = ValStr

            'To handle OLD pre FM-268 and pre FM-75 0.301 pipe material data
            Call ConvertOldRENVEVIAMaterial(.Material, .Size, .MaterialType)

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .Losses = RValue

            ' Add-loss string. Its first addLossVer.Length characters are a version tag that
            ' decides how the rest is converted.
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)

            ' A string shorter than the tag cannot carry one and is treated as having no losses.
            If ValStr.Length < AddLossMgr.addLossVer.Length Then
                LocalPipeObj.PipeLossString = ""
            Else
                TmpStr = ValStr.Substring(0, AddLossMgr.addLossVer.Length)
                ' "06 " is used as stored after RightX with the tag length. "05 " goes through the
                ' version-5 converter. Any other tag is treated as version 4 and passed whole
                ' through both converters in sequence.
                Select Case TmpStr
                    Case "06 "
                        ValStr = RightX(ValStr, AddLossMgr.addLossVer.Length)
                    Case "05 "
                        ValStr = RightX(ValStr, AddLossMgr.addLossVer.Length)
                        ValStr = ConvertF5AddLossString(ValStr)
                        ' If conversion produced nothing but a scalar Losses value exists, a
                        ' single entry is built from it. For example, Losses = 2.5 gives
                        ' "800:1:2.5:-1".
                        If ((.Losses > 0.0!) And EmptyString(ValStr)) Then
                            ValStr = ToSTR(800) & ":1:" & ToSTR(.Losses) & ":-1"
                        End If
                    Case Else
                        'convert old version 4 string and pass to F5 converter
                        ValStr = ConvertF4AddLossString(ValStr)
                        ValStr = ConvertF5AddLossString(ValStr)
                        If ((.Losses > 0.0!) And EmptyString(ValStr)) Then
                            ValStr = ToSTR(800) & ":1:" & ToSTR(.Losses) & ":-1"
                        End If
                End Select

                ' Normalizes whatever EmptyString treats as empty to a true empty string.
                If EmptyString(ValStr) Then
                    LocalPipeObj.PipeLossString = ""
                Else
                    LocalPipeObj.PipeLossString = ValStr
                End If

            End If
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            ' Stored under the diaInput slot of the indexed DesignFactor property.
            .DesignFactor(diaChangeEnum.diaInput) = RValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .DesignFactorLosses = RValue

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .InitialFlowType = IValue
            GetDoubleData(DataString, IPos, SepType, DValue, ErrFlag)
            .InitialFlow = DValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .InitialFlowUnits = ValStr

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .FluidType = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidName = ValStr
            ' "None" in the file stands for no value and is stored as an empty string. The same
            ' mapping is applied to later unit and name fields.
            .FluidName = If(.FluidName = "None", "", .FluidName)
            ' Only fluid types 2, 3, 4, 6 and 7 carry a pressure and pressure-unit field. For
            ' other types these fields are absent from the string, so reading them would misalign
            ' everything after.
            Select Case .FluidType
                Case 2, 3, 4, 6, 7
                    GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
                    .FluidPressure = RValue
                    GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
                    .FluidPressureUnits = ValStr
                    .FluidPressureUnits = If(.FluidPressureUnits = "None", "", .FluidPressureUnits)
                Case Else
                    'nothing
            End Select
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .FluidTemperature = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidTemperatureUnits = ValStr
            .FluidTemperatureUnits = If(.FluidTemperatureUnits = "None", "", .FluidTemperatureUnits)

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .FluidDensity = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidDensityUnits = ValStr

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .FluidViscosity = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidViscosityUnits = ValStr

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .FluidBulkModulus = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidBulkModulusUnits = ValStr

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .FluidVaporPressure = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FluidVaporPressureUnits = ValStr

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ModelStatus = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .PipeClosedBy = ValStr
            .PipeClosedBy = If(.PipeClosedBy = "None", "", .PipeClosedBy)

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .WorkspaceID = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            ' Label positions are stored as twip offsets from the pipe centre. For example, if
            ' XCenter is 100 and the offset converts to 20 pixels, LabelX becomes 120.
            .LabelX = .XCenter + ConvertTwipsToPixelsX(RValue)
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .LabelY = .YCenter + ConvertTwipsToPixelsY(RValue)

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            ' Same centre-relative conversion as the workspace label, applied to the VR label.
            .VRLabelX = .XCenter + ConvertTwipsToPixelsX(RValue)
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .VRLabelY = .YCenter + ConvertTwipsToPixelsY(RValue)

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ShowNameNum = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ShowOnWorkspace = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ShowInModelData = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ShowInOutput = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ShowOnVR = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            ' -1 marks "no colour" and maps to Color.Empty. Other values are OLE colours with red
            ' in the low byte, so 255 yields pure red.
            If IValue = -1 Then
                .PipeColor = Color.Empty
            Else
                .PipeColor = System.Drawing.ColorTranslator.FromOle(IValue)
            End If
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .PipeStyle = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .PipeThickness = IValue

            ' Alert count is read before existing alerts are cleared. Each alert then takes four
            ' fields: ID, old state, a Single value and a string.
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ClearAllDesignAlerts()
            For i = 1 To IValue
                Dim iAlertID As Integer, iOldAlertState As Integer
                GetIntegerData(DataString, IPos, SepType, iAlertID, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, iOldAlertState, ErrFlag)

                'old true/set false
                If iOldAlertState = 1 Then iOldAlertState = 0 Else iOldAlertState = 1

                GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
                GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)

                If (iOldAlertState = 2) Then
                    .AddDesignAlert(iAlertID, 2)
                Else
                    ' The manager converts the old ID, state, value and text into a design-alert
                    ' set and returns its index. The pipe then records that set's DASetID with
                    ' state 2. Reusing IValue does not change the loop count, because VB evaluates
                    ' a For bound once at entry.
                    IValue = DesignAlertMgr.ConvertAndAddOldDA(iAlertID, iOldAlertState, RValue, ValStr)

                    .AddDesignAlert(DesignAlertMgr.DesignAlertSet(IValue).DASetID, 2)
                End If
            Next i

            ' Notes are length-prefixed raw text. When the length is positive and fits in the
            ' string, that many characters are taken and the cursor skips them plus one separator.
            ' For example, IPos = 50 and length 10 takes characters 50–59 and moves IPos to 61.
            ' Otherwise only one character is skipped.
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            If (IValue > 0) And (IPos - 1 + IValue) <= DataString.Length Then 'Pipe has notes
                .Notes = DataString.Substring(IPos - 1, IValue)
                IPos += IValue + 1
            Else
                IPos += 1
            End If

            GetBooleanData(DataString, IPos, SepType, bTmp, ErrFlag)
            .WSLabelDefaultLocation = bTmp
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .WSLabelFontname = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .WSLabelFontSize = RValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .WSLabelFontBold = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .WSLabelFontItalic = IValue
            ' A font name of "None" clears the font object while keeping the name string as read.
            If (.WSLabelFontname = "None") Then .WSLabelFont = Nothing
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .WSLabelColor = Color.Empty

            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .WallThickness = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .WallThicknessUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .ModulusElasticity = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .ModulusElasticityUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .PoissonRatio = RValue

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .WavespeedSource = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .Wavespeed = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .WavespeedUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .B = RValue

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .NSections = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .RestraintType = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .RestraintValue = RValue

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .TransientOutputType = IValue
            ' Exactly five user section values are always read, whatever TransientOutputType is,
            ' so the section count is fixed at 5 to match.
            .NumTransientOutputSections = 5
            For i = 1 To 5
                GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
                .TransientOutputSectionsUser(i) = IValue
            Next i

            'reserved for: 5 is for multi pipes
            IValue = 1 'reserved
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .NumParallelPipes = IValue

            'reserved for: alternate %pipefull
            RValue = -1
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .PartialFullPct = RValue
            'reserved for: 5 is for multi pipes
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            ' Last pipe field, stored under the diaInput slot of ScalingFactor.
            .ScalingFactor(diaChangeEnum.diaInput) = RValue
        End With
        With LocalPipeObj
            ' 0 converts to False under Option Strict Off, which closes the load started at the
            ' top.
            .SetLoadFlagForObj(0)
        End With

    End Sub

    ''' <summary>
    ''' Continues from the caller's cursor. IPos, SepType and ErrFlag are ByRef, so the caller sees
    ''' the position just past the check-valve fields and can keep reading the junction record from
    ''' there.
    ''' </summary>
    Private Sub ParseJctTypeDataCheckValve(
                                                ByRef LocalJctObj As JunctionCommon,
                                                ByRef DataString As String,
                                                ByRef IPos As Integer,
                                                ByRef SepType As Integer,
                                                ByRef CustomJctDataOnly As Boolean,
                                                ByRef DataStringVersion As Integer,
                                                ByRef ErrFlag As Integer
                                            )

        Dim ValStr As String
        Dim IValue As Integer
        Dim RValue As Single
        Dim i As Integer


        ' Same error behaviour as the pipe parser: under EXE_Mode a failing read is skipped and
        ' later fields are still assigned.
        If EXE_Mode Then On Error Resume Next

        With LocalJctObj.JCheckValve
            .SetLoadFlagForObj(True)
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            ' Values above 1 are clamped down to 1 (a stored 2 becomes 1). Zero and negative
            ' values pass through unchanged.
            If (IValue > 1) Then IValue = 1
            .LossType = IValue

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .PressureType = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .PressureUnits = ValStr

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .FlowType = IValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .FlowUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .MaxGraphX = RValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .CurveFitType = IValue

            ' The constant count controls how many Single values follow. They fill indices 0 to
            ' count − 1, and a count of 0 or less reads none.
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .NumCurveFitConsts = IValue

            For i = 0 To .NumCurveFitConsts - 1
                GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
                .CurveFitConstant(i) = RValue
            Next i

            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .ValveState = IValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .DeltaPressureType = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .DeltaPressure = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .DeltaPressureUnits = ValStr
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .LossValueUser = RValue
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .BaseAreaType = IValue
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            .BaseAreaValue = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .BaseAreaUnits = ValStr
            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .PctDependentValues = IValue


            GetIntegerData(DataString, IPos, SepType, IValue, ErrFlag)
            .TransientSpecialCondition = IValue

            ' Two transient data sets, 0 and 1, are each cleared and then parsed from the string
            ' at the current IPos, in that order, before the trailing close-velocity fields.
            .ClearAllTransientData(0, False)
            .TransientData(0).ParseDataSetData(DataString, IPos, True)

            .ClearAllTransientData(1, False)
            .TransientData(1).ParseDataSetData(DataString, IPos, True)

            'new fields for 5.1
            GetSingleData(DataString, IPos, SepType, RValue, ErrFlag)
            ' These are the last fields read here, so IPos ends just past the close-velocity
            ' units.
            .CloseVelocity = RValue
            GetStringData(DataString, IPos, SepType, ValStr, ErrFlag, True)
            .CloseVelocityUnits = ValStr

        End With
        With LocalJctObj.JCheckValve
            ' Resets the valve's load flag with 0, which converts to False, matching the True set
            ' at the start.
            .SetLoadFlagForObj(0)
        End With

    End Sub

End Module
