' Rebuilds a junction object from one delimited text record in the Impulse format. The record is
' read strictly in order through shared GetXxxData helpers that advance a single 1-based cursor
' (IPos), so each read depends on all earlier reads having consumed exactly their field. The
' record is read in this order: common fields, the attached-pipe list, layout data, a
' length-prefixed notes block, and tagged optional blocks. A type-specific parser then continues
' from the same cursor unless only common data is wanted. The object's load flag is set to -1 on
' entry and cleared to 0 at the end, bracketing all property assignments made during the load.
Partial Module ImpulseImport
#Region "Impulse File Parsers"
    ''' <summary>
    ''' Fills LocalJctObj from DataString by reading fields in a fixed sequence, where every reader
    ''' call moves IPos past the field it consumed. OrigFileAppNum and OrigFileVer describe the
    ''' source file. OrigJctType is the junction type as recorded in the file, and it can differ
    ''' from the object's current JctType. That difference changes icon handling, how
    ''' SpecialCondition is mapped, and whether Branch data is read.
    ''' </summary>
    Friend Sub ParseDataJctCommonFromImpulse(ByRef LocalJctObj As JunctionCommon, ByRef DataString As String, ByRef CommonJctDataOnly As Boolean, ByRef OrigFileAppNum As GlobalDeclarations.appNumbers, ByRef OrigFileVer As Single, ByRef OrigJctType As Integer)
        ' Error suppression is turned on only in EXE_Mode. In that mode a failing read or property
        ' set continues with the next statement rather than aborting the whole load.
        If EXE_Mode Then On Error Resume Next
        With LocalJctObj
            Dim ReturnFlag As Integer = -1
            .SetLoadFlagForObj(ReturnFlag)
        End With
        Dim I As Integer
        Dim NumPipes As Integer
        Dim ChildJctNum As Integer
        Dim AddPipeResult As Integer
        Dim IPos As Integer = 1
        Dim SepType As Integer = 0
        Dim ReadFromImpulseFile As Boolean = True
        Dim ErrFlag_ As Integer
        With LocalJctObj
            ' The first integer field is read and then overwritten by the next read, so it is
            ' consumed only to keep the cursor aligned; the junction number is the second field.
            Dim JctNumber As Integer : GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)

            .Number = JctNumber
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .JctDataAppNum = JctNumber
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .JctDataVersion = JctNumber

            Dim TextString As String : GetStringData(DataString, IPos, SepType, TextString, ErrFlag_)
            .Name = TextString

            '*********************************************************************************************
            '   Setup Connecting pipes
            '*********************************************************************************************
            'IF THIS IS A NEW JUNCTION OBJECT THEN JUST REMOVE ALL PIPES ATTACHED TO THE GRAPH OBJECT. (THAT SHOULD JUST BE DETACHED PIPES)
            '   Otherwise if the layer original pipe attachment is deleted and replaced, this will not update the connecting pipes
            '   properly and bad things can happen.
            If .ThisIsATempObj = False Then
                ' For an existing junction, all attached pipes are removed first so the list read
                ' below replaces the old connections instead of adding to them.
                .RemoveAllPipes() 'False allows the function to default the type of action to take
                ' on the rare occassion that the FromPipe has been deleted the mergecurrent action will not change the CloseBy
                ' Status.
            Else
                'NOTE: ThisIsATempJunction attribute should only be set when the JunctionObject that we are assigning name values to
                '   has not been previously defined
                If .SpecificJunctionType IsNot Nothing Then
                    ' For a temporary object with a specific type, a placeholder pipe is added and
                    ' the type's pipe count is reset to zero before the real list is read.
                    .AddPipe(0, 0)
                    .SpecificJunctionType.NumJctTypePipes = 0
                End If
            End If
            '*********************************************************************************************
            '   Setup the pipes that attach to the junction
            '*********************************************************************************************
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            ' The pipe count comes from the record; a count of zero or less skips the loop, so no
            ' pipe ids are read.
            NumPipes = JctNumber
            For I = 1 To NumPipes
                GetIntegerData(DataString, IPos, SepType, ChildJctNum, ErrFlag_)
                If .ThisIsATempObj = False Then
                    ' Existing objects use the three-argument AddPipe overload with False, while
                    ' temporary objects below use the two-argument form.
                    AddPipeResult = .AddPipe(ChildJctNum, 0, False)
                Else
                    .AddPipe(ChildJctNum, 0)
                    If .SpecificJunctionType IsNot Nothing Then
                        ' JctNumber still holds the pipe count here because each pipe id is read
                        ' into ChildJctNum. The type's pipe count is therefore set to the full
                        ' count on every pass through the loop.
                        .SpecificJunctionType.NumJctTypePipes = JctNumber
                    End If
                End If
            Next

            '*********************************************************************************************
            '   Setup VR data
            '*********************************************************************************************
            Dim XPos, YPos As Single : GetSingleData(DataString, IPos, SepType, XPos, ErrFlag_)
            GetSingleData(DataString, IPos, SepType, YPos, ErrFlag_)

            Dim CWidth As Single : GetSingleData(DataString, IPos, SepType, CWidth, ErrFlag_)
            If ReadFromImpulseFile Then
                ' The file stores a size code rather than a width, and codes are rounded to the
                ' nearest integer band. For example, 2.0 falls in the "< 2.5" band and becomes 50,
                ' while 4.9 becomes 150. Values below -0.5 are kept unchanged, and any code of 5.5
                ' or more falls back to 100.
                Select Case CWidth
                    Case Is < -0.5! 'Do Nothing
                    Case Is < 0.5! : CWidth = 100
                    Case Is < 1.5! : CWidth = 75
                    Case Is < 2.5! : CWidth = 50
                    Case Is < 3.5! : CWidth = 25
                    Case Is < 4.5! : CWidth = 200
                    Case Is < 5.5! : CWidth = 150
                    Case Else : CWidth = 100
                End Select
            End If
            ' For a temporary object loaded from a file with a positive version, ThisIsATempObj is
            ' forced to False only while ImageSize is assigned and is restored right after. This
            ' lets the size be applied as it would be for a non-temporary object.
            If (.ThisIsATempObj) And OrigFileVer > 0 Then
                .ThisIsATempObj = Not (.ThisIsATempObj)
                .ImageSize = CWidth
                .ThisIsATempObj = Not (.ThisIsATempObj)
            Else
                .ImageSize = CWidth
            End If

            Dim Rotation As Integer : GetIntegerData(DataString, IPos, SepType, Rotation, ErrFlag_)
            .IconRotation = Rotation

            'Added in JCTVer1Point
            Call GetIntegerData(DataString, IPos, SepType, Rotation, ErrFlag_)
            LocalJctObj.IconIndex = Rotation
            ' Icon indexes of 1 or below are clamped to 1.
            If LocalJctObj.IconIndex <= 1 Then LocalJctObj.IconIndex = 1
            ' If the object's type changed from the type recorded in the file, the stored icon no
            ' longer applies. The icon is replaced by the toolbox default for the current type,
            ' and rotation is reset to 0.
            If LocalJctObj.JctType <> OrigJctType Then 'NOTE: Must do the test using original type not current Specific Junction type
                LocalJctObj.IconIndex = ComponentData.ToolboxData(LocalJctObj.JctType).UserDefaultIcon
                LocalJctObj.IconRotation = 0
            End If

            'JunctionRectanglesDefined
            Dim TmpBln As Boolean : GetBooleanData(DataString, IPos, SepType, TmpBln, ErrFlag_)
            .Defined = TmpBln

            GetBooleanData(DataString, IPos, SepType, TmpBln, ErrFlag_)
            .Locked = TmpBln

            Dim JctElevation, JctElevationOut As Single : GetSingleData(DataString, IPos, SepType, JctElevation, ErrFlag_)
            GetSingleData(DataString, IPos, SepType, JctElevationOut, ErrFlag_)

            Dim ElevationUnits As String : GetStringData(DataString, IPos, SepType, ElevationUnits, ErrFlag_)
            Dim DistanceUnits As Integer : GetIntegerData(DataString, IPos, SepType, DistanceUnits, ErrFlag_)
            '   Assign Data to junction
            .ElevationUnits = ElevationUnits
            .Elevation = JctElevation
            'New Code for Version 4.2
            If JctElevationOut >= 1.0E+30 Then JctElevationOut = 0
            .ElevationOut = JctElevationOut
            .ElevationUnits = ElevationUnits

            Dim Xa, Ya, Za As Single
            GetSingleData(DataString, IPos, SepType, Xa, ErrFlag_)
            .XActual = Xa
            GetSingleData(DataString, IPos, SepType, Ya, ErrFlag_)
            .YActual = Ya
            GetSingleData(DataString, IPos, SepType, Za, ErrFlag_)
            .ZActual = Za
            Dim UnitString As String : GetStringData(DataString, IPos, SepType, UnitString, ErrFlag_)
            .ActualXYZUnits = UnitString

            Dim DFactor As Single : GetSingleData(DataString, IPos, SepType, DFactor, ErrFlag_)
            .DesignFactor = DFactor 'New version 7 Attribute
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .InitialPressureType = JctNumber 'New version 6 Attribute (Default Pressure Multiphase Flag)
            Dim FData As Double : GetDoubleData(DataString, IPos, SepType, FData, ErrFlag_)
            .InitialPressure = FData 'New version 6 Attribute (Default Pressure Multiphase Flag)
            GetStringData(DataString, IPos, SepType, UnitString, ErrFlag_)
            .InitialPressureUnits = UnitString
            '---
            GetDoubleData(DataString, IPos, SepType, FData, ErrFlag_)
            .InitialTemperature = FData 'New version 6 Attribute (Default Pressure Multiphase Flag)
            GetStringData(DataString, IPos, SepType, UnitString, ErrFlag_)
            .InitialTemperatureUnits = UnitString
            '---
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .NumInitialConcentrations = JctNumber
            '---
            GetStringData(DataString, IPos, SepType, UnitString, ErrFlag_)
            .CustomName = UnitString
            GetStringData(DataString, IPos, SepType, UnitString, ErrFlag_)
            .RawDataFileName = UnitString
            '---
            Dim SCond As Integer : GetIntegerData(DataString, IPos, SepType, SCond, ErrFlag_)
            'New Code for Version 4.2
            Select Case OrigJctType
                Case JunctionType.ReliefValve
                    If SCond = 0 Or SCond = 2 Then
                        .SpecialCondition = SCond
                    Else
                        .SpecialCondition = 0
                    End If
                Case JunctionType.GasAccumulator, JunctionType.Vessel, JunctionType.SurgeTank, JunctionType.AirValve
                    .SpecialCondition = 0
                Case Else
                    If SCond = 3 Then
                        .SpecialCondition = 5
                    Else
                        .SpecialCondition = SCond
                    End If
            End Select
            '---
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ModelStatus = JctNumber 'New version 6 Attribute (Default Pressure Multiphase Flag)
            ' The string is read straight into JctClosedBy, and the literal "None" is then turned
            ' into an empty string.
            GetStringData(DataString, IPos, SepType, .JctClosedBy, ErrFlag_)
            .JctClosedBy = If(.JctClosedBy = "None", "", .JctClosedBy)
            '---
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .WorkspaceID = JctNumber 'New to BETA033
            Dim LabelX, LabelY As Single
            GetSingleData(DataString, IPos, SepType, LabelX, ErrFlag_)
            GetSingleData(DataString, IPos, SepType, LabelY, ErrFlag_)
            If ReadFromImpulseFile Then
                'Convert Twips to pixels
                .LabelX = ConvertTwipsToPixelsX(LabelX)
                .LabelY = ConvertTwipsToPixelsY(LabelY)
            Else
                .LabelX = LabelX
                .LabelY = LabelY
            End If
            Dim VRXLeft, VRYLeft As Single
            GetSingleData(DataString, IPos, SepType, VRXLeft, ErrFlag_)
            GetSingleData(DataString, IPos, SepType, VRYLeft, ErrFlag_)
            If ReadFromImpulseFile Then
                '     Convert Twips to pixels
                If VRXLeft > -999999.0! Then .VRLabelX = ConvertTwipsToPixelsX(VRXLeft) Else .VRLabelX = VRXLeft
                If VRYLeft > -999999.0! Then .VRLabelY = ConvertTwipsToPixelsY(VRYLeft) Else .VRLabelY = VRYLeft
            Else
                .VRLabelX = VRXLeft  'New to BETA046
                .VRLabelY = VRYLeft  'New to BETA046
            End If

            Call GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ShowNameNum = JctNumber 'New to BETA043
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ShowOnWorkspace = JctNumber 'New to BETA046
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ShowInModelData = JctNumber 'New to BETA046
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ShowInOutput = JctNumber 'New to BETA078
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            .ShowOnVR = JctNumber 'New to BETA046
            GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
            ' Notes are stored as a character count followed by the raw text, so they can contain
            ' separators. With IPos 10 and a count of 5, Substring(9, 5) takes characters 10 to
            ' 14, and IPos moves to 16, skipping the separator after the text. If the count is 0
            ' or the text would run past the end of the string, Notes is left unchanged and only
            ' one character is skipped.
            If JctNumber > 0 And (IPos + JctNumber - 1) <= DataString.Length Then
                .Notes = DataString.Substring(IPos - 1, JctNumber)
                IPos = IPos + JctNumber + 1
            Else
                IPos = IPos + 1
            End If
            ' After the notes comes a sequence of tagged optional blocks, each introduced by an
            ' integer tag.
            GetIntegerData(DataString, IPos, SepType, I, ErrFlag_)
            ' If the first tag cannot be read, four more integers are read only to move the cursor
            ' along, and the error flag is cleared so later reads start clean.
            If ErrFlag_ Then
                I = -999
                'Bad string pointer so go to the next line
                GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                ErrFlag_ = 0
            End If
            ' The loop runs until a tag read fails or a tag of -999 is read. Only tag 1 consumes
            ' data; any other tag reads nothing before the next tag is read, so its payload, if
            ' any, would be misread as further tags.
            While I <> -999
                Select Case I
                    Case 1
                        GetBooleanData(DataString, IPos, SepType, TmpBln, ErrFlag_)
                        .WSLabelDefaultLocation = TmpBln 'Default to Above
                        GetStringData(DataString, IPos, SepType, TextString, ErrFlag_)
                        .WSLabelFontname = TextString
                        GetSingleData(DataString, IPos, SepType, CWidth, ErrFlag_)
                        .WSLabelFontSize = CWidth
                        GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                        .WSLabelFontBold = JctNumber
                        GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                        .WSLabelFontItalic = JctNumber
                        ' An empty or numeric font name means no valid font was saved. The label
                        ' then falls back to system defaults, with -1 as the marker for size, bold
                        ' and italic.
                        If CommonStrings.EmptyString(.WSLabelFontname) Or IsNumeric(.WSLabelFontname) Then
                            .WSLabelFontname = "" 'Use the System Defaults
                            .WSLabelFontSize = -1
                            .WSLabelFontBold = -1
                            .WSLabelFontItalic = -1
                        End If
                        GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                        ' The color integer is read only to keep the cursor aligned; the label
                        ' color is always set to Color.Empty whatever value was stored.
                        .WSLabelColor = Color.Empty 'To Use the Default for this object we will use the color.empty value
                        GetIntegerData(DataString, IPos, SepType, JctNumber, ErrFlag_)
                        .TransientOutput = JctNumber '1=Head, 2=Pressure, 3=Flow
                End Select
                'Bad string pointer so quit
                GetIntegerData(DataString, IPos, SepType, I, ErrFlag_)
                If ErrFlag_ Then I = -999
            End While

            'If we are only updating the common data there is no need to read in all the junction type data.
            If Not CommonJctDataOnly Then
                '*********************************************************************************************
                '   LimitedVersionList
                '*********************************************************************************************
                Select Case .JctType
                    ' Air valve, general FM component, gas accumulator, vessel, surge tank and
                    ' transition junctions have empty cases here, so no type-specific data is read
                    ' for them.
                    Case JunctionType.AirValve
                    Case JunctionType.AreaChange
                        ParseJctTypeDataAreaChange(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Branch
                        ' Branch data is parsed only when the file also recorded a Branch. A
                        ' junction whose type became Branch after the file was written has its
                        ' branch data left untouched.
                        If OrigJctType = JunctionType.Branch Then
                            ParseJctTypeDataBranch(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_, 0) '0 Does nothing with the components in 4.0 (keeps in file in case the file is saved as 3.0 format)
                        End If
                    Case JunctionType.CheckValve
                        ParseJctTypeDataCheckValve(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.ControlValve
                        ParseJctTypeDataControlValve(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.FMGeneralComponent
                    Case JunctionType.FlowKnown
                        ParseJctTypeDataFlowKnown(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.GasAccumulator
                    Case JunctionType.GeneralComponent
                        ParseJctTypeDataGenComp(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, OrigJctType, ErrFlag_)
                    Case JunctionType.Vessel
                    Case JunctionType.PressureKnown
                        ParseJctTypeDataPressureKnown(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Pump
                        ParseJctTypeDataPump(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.ReliefValve
                        ParseJctTypeDataReliefValve(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Reservoir
                        ParseJctTypeDataReservoir(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.SurgeTank
                    Case JunctionType.Spray
                        ParseJctTypeDataSpray(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Tee
                        ParseJctTypeDataTeeWye(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Valve
                        ParseJctTypeDataValve(LocalJctObj, DataString, IPos, SepType, CommonJctDataOnly, .JctDataVersion, ErrFlag_)
                    Case JunctionType.Transition
                End Select

                'Up date the JctDataAppNum & JctDataVersion back to it's original value
                .JctDataAppNum = GetAppNumber()
                .JctDataVersion = .SpecificJunctionType.JctTypeVerNum()
            End If
            '--------------------------------------------------------------------------------------
            '   We use to assume that the center of the flowsheet symbol was at the center of this object
            '   to save space in the symbol this is no longer true as it is easier to leave this point at the 
            '   lower left corner of the symbol.
            '--------------------------------------------------------------------------------------
            .CenterX = ConvertTwipsToPixelsX(XPos) + LocalJctObj.GoJunction.Image.Image.Size.Width / 2
            .CenterY = ConvertTwipsToPixelsY(YPos) + LocalJctObj.GoJunction.Image.Image.Size.Height / 2

            ' VR label positions are read as offsets and are turned into absolute positions by
            ' adding GoJunction's Left and Top, as they stand after the center has been set.
            .VRLabelX = LocalJctObj.GoJunction.Left + .VRLabelX
            .VRLabelY = LocalJctObj.GoJunction.Top + .VRLabelY
            ' Clears the loading flag set at the start, ending the load bracket around all the
            ' property assignments above.
            .SetLoadFlagForObj(0)
        End With
    End Sub

#Region "Parse DataString for Air/Vacuum valve object"
    ''' <summary>
    ''' Takes the same parameters as the other type parsers, but its body is empty, so it reads
    ''' nothing and leaves IPos unchanged.
    ''' </summary>
    Private Sub ParseJctTypeDataAirValve(ByRef LocalJctObj As JunctionCommon, _
                                     ByRef DataString As String, _
                                     ByRef IPos As Integer, _
                                     ByRef SepType As Integer, _
                                     ByRef CustomJctDataOnly As Boolean, _
                                     ByRef DataStringVersion As Integer, _
                                     ByRef ErrFlag As Integer)
    End Sub


    ''' <summary>
    ''' Has an empty body like the air valve parser, so no surge tank fields are consumed from the
    ''' record.
    ''' </summary>
    Private Sub ParseJctTypeDataSurgeTank(ByRef LocalJctObj As JunctionCommon, _
                                      ByRef DataString As String, _
                                      ByRef IPos As Integer, _
                                      ByRef SepType As Integer, _
                                      ByRef CustomJctDataOnly As Boolean, _
                                      ByRef DataStringVersion As Integer, _
                                      ByRef ErrFlag As Integer)
    End Sub

    ''' <summary>
    ''' Has an empty body, so no gas accumulator fields are read and the cursor does not move.
    ''' </summary>
    Private Sub ParseJctTypeDataGasAccumulator(ByRef LocalJctObj As JunctionCommon, _
                                      ByRef DataString As String, _
                                      ByRef IPos As Integer, _
                                      ByRef SepType As Integer, _
                                      ByRef CustomJctDataOnly As Boolean, _
                                      ByRef DataStringVersion As Integer, _
                                      ByRef ErrFlag As Integer)
    End Sub


#End Region
#End Region

End Module
