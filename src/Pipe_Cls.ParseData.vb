Partial Friend Class Pipe_Cls

    'Parse the object data from a string
    Friend Sub ParseData( _
    ByRef DataString As String, _
    Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, _
    Optional ByRef OrigFileVer As Single = 0.0)

        Dim Pos As Integer
        Dim ItemTypeSep As Integer
        Dim LenData As Integer
        Dim sData As String
        Dim OldSingle As Single
        Dim OldBoolean As Boolean
        Dim OldInteger As Integer
        Dim i As Integer
        Dim Y As Single
        Dim X As Single
        Dim Alert As Integer
        Dim AlertType As Integer
        Dim Value As Single
        Dim iTmp As Integer
        Dim AddVersion As String
        Dim IntTmp As Integer
        Dim numThermSec As Integer
        Dim NumConstraints As Integer
        Dim bFoundType As Boolean
        Dim sideIndex As Integer
        Dim rType As Integer
        Dim nUpdated As HeatTransferResistance
        Dim ARGBValue As Integer
        Dim bOldLoadFlag As Boolean

        ' In EXE_Mode a failing statement is skipped and parsing continues with the next one. A
        ' field whose read fails may keep its previous value.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The caller's LoadFlag is saved here and restored at the end.
        bOldLoadFlag = LoadFlag
        LoadFlag = True

        Dim bWasHTData As Boolean = False

        Pos = 1
        ItemTypeSep = 0

        Dim bUpdateSize As Boolean = False

        'Process pipe data
        'Get the number of this pipe from the data string
        If (((OrigFileAppNum = appNumbers.appNumberFathom) And (OrigFileVer <= 7.0)) _
            Or ((OrigFileAppNum = appNumbers.appNumberArrow) And (OrigFileVer <= 4.0)) _
            Or ((OrigFileAppNum = appNumbers.appNumberImpulse) And (OrigFileVer <= 4.0)) _
            Or ((OrigFileAppNum = appNumbers.appNumberMercury) And (OrigFileVer <= 7.0)) _
            Or ((OrigFileAppNum = appNumbers.appNumberTitan) And (OrigFileVer <= 4.0))) Then
            ' For these older versions, vertex coordinates and label offsets are converted from
            ' twips to pixels, and materials go through the old-name conversion.
            bUpdateSize = True
        End If

        ' Every Get call advances Pos past one field. Adding, removing or reordering a read
        ' misaligns every field after it.
        GetIntegerData(DataString, Pos, ItemTypeSep, mvarNumber, LenData)

        'Get the pipe name
        GetStringData(DataString, Pos, ItemTypeSep, mvarName, LenData)

        'Get the length units
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        LengthUnits = sData

        'Get the elevation units
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        ' Empty elevation units fall back to the length units.
        If (EmptyString(sData)) Then
            sData = LengthUnits
        End If
        ElevationUnits = sData

        'Get the beginning elevation
        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        BeginElevation = OldSingle
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        ClearAllLengthSegments()
        For i = 1 To OldInteger
            GetSingleData(DataString, Pos, ItemTypeSep, Y, LenData)
            GetSingleData(DataString, Pos, ItemTypeSep, X, LenData)
            AddLengthSegment(Y, X)
        Next i
        ' Several length segments are collapsed into one segment of LengthTotal. It keeps the end
        ' elevation of the last segment, for example three segments ending at 10 become one
        ' segment ending at 10.
        If (mvarNumLengthSegments > 1) Then
            X = LengthSegmentEndElev(mvarNumLengthSegments)
            ClearAllLengthSegments()
            AddLengthSegment(LengthTotal, X)
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, VertexType, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, IntTmp, LenData)

        'Get the vertices
        ReDim mvarXactual(IntTmp)
        ReDim mvarYactual(IntTmp)
        ReDim mvarZactual(IntTmp)

        ' Points are cleared before they are re-added, so reloading replaces the stroke instead of
        ' appending to it.
        CType(mGoPipe.RealLink, Northwoods.Go.GoStroke).ClearPoints() '18.0.0.1 tricky because second vertex with points with same index and different values

        For i = 0 To IntTmp - 1

            ' The first value read is stored in Y but passed as the x argument of AddPoint. That
            ' is why Y goes through ConvertTwipsToPixelsX and X through ConvertTwipsToPixelsY.
            GetSingleData(DataString, Pos, ItemTypeSep, Y, LenData)
            GetSingleData(DataString, Pos, ItemTypeSep, X, LenData)

            'Special Case of Arrow 2.32 and earlier and Fathom
            'For Fathom and Arrow, convert the coordinates from twips to pixels
            If (bUpdateSize = True) Then
                Y = ConvertTwipsToPixelsX(Y)
                X = ConvertTwipsToPixelsY(X)
            End If

            CType(mGoPipe.RealLink, Northwoods.Go.GoStroke).AddPoint(Y, X)

            GetSingleData(DataString, Pos, ItemTypeSep, mvarZ(i), LenData)

            ' Actual X, Y and Z values are stored per vertex only when VertexType is 1. Otherwise
            ' the data has no such fields.
            If (VertexType = 1) Then
                GetSingleData(DataString, Pos, ItemTypeSep, Me.mvarXactual(i), LenData)
                GetSingleData(DataString, Pos, ItemTypeSep, Me.mvarYactual(i), LenData)
                GetSingleData(DataString, Pos, ItemTypeSep, Me.mvarZactual(i), LenData)
            End If

        Next i

        GetStringData(DataString, Pos, ItemTypeSep, ActualXYZUnits, LenData)

        GetBooleanData(DataString, Pos, ItemTypeSep, Defined, LenData)
        GetBooleanData(DataString, Pos, ItemTypeSep, Locked, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, UpstreamJctLabel, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, DownstreamJctLabel, LenData)

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        ID = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        IDUnits = sData
        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        NonCylinderDimension1 = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        NonCylinderDimension1Units = sData
        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        NonCylinderDimension2 = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        NonCylinderDimension2Units = sData

        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        RoughnessDB = sData
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        RoughnessType = OldInteger

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        Roughness = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        RoughnessUnits = sData
        mvarViscosityData = Nothing
        mvarViscosityData = New ViscosityModel
        mvarViscosityData.ParseData(DataString, Pos)
        mvarViscosityData.chb = 0

        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        Geometry = OldInteger
        GetStringData(DataString, Pos, ItemTypeSep, Material, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, Size, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, MaterialType, LenData)

        ' A Steel pipe whose type ends in "S" and does not start with "X" is renamed Stainless
        ' Steel. For example, type "40S" becomes Stainless Steel while "XS" stays Steel.
        If Material = "Steel" And MaterialType.Length > 1 Then
            If MaterialType.Substring(MaterialType.Length - 1) = "S" And MaterialType.Substring(0, 1) <> "X" Then
                Material = "Stainless Steel"
            End If
        End If

        If bUpdateSize = True Then
            ConvertOldRENVEVIAMaterial(Material, Size, MaterialType)
        Else
            'for Fathom 8.0 legacy ANSI Stainless Steel models updating
            'written with a previous implementation that worked before with MST pipes without error but we now want user to select appropriate material (and pipe size/type)
            If Material = "Stainless Steel - ANSI" Then
                If ((OrigFileAppNum = appNumbers.appNumberFathom) And (OrigFileVer = 8.0)) Then
                    ' For example, type "10" becomes "10S" only when the unchanged
                    ' material/size/type combination is not found in the database.
                    If ToUpperAFT(MaterialType.Substring(MaterialType.Length - 1)) <> "S" Then
                        If Not IsPipeMSTInDatabase(Material, Size, MaterialType) Then
                            MaterialType = MaterialType & "S" 'only if pipe size/type doesn't exist for schedule 10S because we alter what they saw in earlier versions of the model so be safe and wait to see if the schedule 10S pipe is updated in a later 8.0 release
                        End If
                    End If
                ElseIf ((OrigFileAppNum = appNumbers.appNumberCurrent) And (Common_Mod.GetAppNumber = 1) And (Common_Mod.GetAppVersion = 8.0)) Then
                    If ToUpperAFT(MaterialType.Substring(MaterialType.Length - 1)) <> "S" Then
                        If Not IsPipeMSTInDatabase(Material, Size, MaterialType) Then
                            MaterialType = MaterialType & "S" 'only if pipe size/type doesn't exist for schedule 10S because we alter what they saw in earlier versions of the model so be safe and wait to see if the schedule 10S pipe is updated in a later 8.0 release
                        End If
                    End If
                End If
            End If
        End If

        Dim TempComboBox As New RENVEVIAComboBox
        Load_Roughness_Text(TempComboBox)
        ' RoughnessType is only checked here against the current roughness list. The result is
        ' applied after all fields are read, where an unknown type is remapped.
        bFoundType = False
        For i = 0 To TempComboBox.RENVEVIAList.Count - 1
            If TempComboBox.RENVEVIAList.Item(i).Value = RoughnessType Then
                bFoundType = True
            End If
        Next i

        GetSingleData(DataString, Pos, ItemTypeSep, mvarLosses, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)

        'convert versions 4.0 and earlier
        If (sData.Length < AddLossMgr.addLossVer.Length) Then
            PipeLossString = ""

        Else
            AddVersion = sData.Substring(0, AddLossMgr.addLossVer.Length)

            Select Case AddVersion
                Case "06 " 'current version
                    sData = RightX(sData, AddLossMgr.addLossVer.Length)

                Case "05 " 'convert from 5.0 to 6.0
                    sData = RightX(sData, AddLossMgr.addLossVer.Length)
                    sData = ConvertF5AddLossString(sData)
                    'Special case for Arrow files that are missing first K = 8.0
                    If (mvarLosses > 0 And EmptyString(sData)) Then
                        sData = ToSTR(800) & ":1:" & CDecimalWrite(ToSTR(mvarLosses)) & ":-1"
                    End If
                Case Else 'No version number (earlier than version 5)
                    sData = ConvertF4AddLossString(sData)
                    sData = ConvertF5AddLossString(sData)
                    'Special case for Arrow files that are missing first K = 8.0
                    If (mvarLosses > 0 And EmptyString(sData)) Then 'special case for Arrow files that are missing first K = 8.0
                        sData = ToSTR(800) & ":1:" & CDecimalWrite(ToSTR(mvarLosses)) & ":-1"
                    End If
            End Select

            If EmptyString(sData) Then
                PipeLossString = ""
            Else
                PipeLossString = sData
            End If

        End If

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        DesignFactor(diaChangeEnum.diaInput) = OldSingle
        GetSingleData(DataString, Pos, ItemTypeSep, DesignFactorLosses, LenData)

        ' The flow type is read to advance the position, but the stored value is always replaced
        ' by 1.
        GetIntegerData(DataString, Pos, ItemTypeSep, InitialFlowType, LenData)
        InitialFlowType = 1
        GetDoubleData(DataString, Pos, ItemTypeSep, InitialFlow, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, InitialFlowUnits, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, FluidType, LenData)

        GetStringData(DataString, Pos, ItemTypeSep, FluidName, LenData)
        FluidName = AddFluidComma(FluidName)
        If FluidName = "None" Then FluidName = ""

        ' Fluid pressure and its units are present only for fluid types 2 to 4, 6 and 7. Other
        ' types have no such fields, so no read is done.
        Select Case FluidType
            Case 2 To 4, 6, 7
                GetSingleData(DataString, Pos, ItemTypeSep, FluidPressure, LenData)
                GetStringData(DataString, Pos, ItemTypeSep, FluidPressureUnits, LenData)
                If FluidPressureUnits = "None" Then FluidPressureUnits = ""
            Case Else
        End Select

        GetSingleData(DataString, Pos, ItemTypeSep, FluidTemperature, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FluidTemperatureUnits, LenData)
        If FluidTemperatureUnits = "None" Then FluidTemperatureUnits = ""
        GetSingleData(DataString, Pos, ItemTypeSep, FluidDensity, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FluidDensityUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FluidViscosity, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FluidViscosityUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FluidVaporPressure, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FluidVaporPressureUnits, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        SpecialCondition = OldInteger
        GetIntegerData(DataString, Pos, ItemTypeSep, ModelStatus, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, PipeClosedBy, LenData)
        If PipeClosedBy = "None" Then PipeClosedBy = ""
        GetIntegerData(DataString, Pos, ItemTypeSep, WorkspaceID, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, X, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, Y, LenData)

        'need to translate data on label locs and VR label loc for pipe
        If (bUpdateSize = True) Then
            ' For the older versions in bUpdateSize, label positions are offsets in twips from the
            ' pipe center. They are converted and added to the center. Other files store the
            ' position directly.
            Me.LabelX = Me.XCenter + (ConvertTwipsToPixelsX(X))
            Me.LabelY = Me.YCenter + (ConvertTwipsToPixelsY(Y))
        Else
            Me.LabelX = X
            Me.LabelY = Y
        End If

        GetSingleData(DataString, Pos, ItemTypeSep, Me.VRLabelX, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, Me.VRLabelY, LenData)

        ' A VR label X at or below -99999 is left as read and not converted or offset.
        If (bUpdateSize = True) And Me.VRLabelX > -99999 Then
            Me.VRLabelX = ConvertTwipsToPixelsX(VRLabelX)
            Me.VRLabelY = ConvertTwipsToPixelsY(VRLabelY)
            Me.VRLabelX = XCenter + VRLabelX
            Me.VRLabelY = YCenter + VRLabelY
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, Me.ShowNameNum, LenData)
        ' This integer is read only to keep the position aligned and is not used.
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, Me.ShowInModelData, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, Me.ShowInOutput, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, Me.ShowOnVR, LenData)

        GetIntegerData(DataString, Pos, ItemTypeSep, ARGBValue, LenData)
        If ARGBValue = -1 Then
            PipeColor = Color.Empty
        Else
            PipeColor = System.Drawing.ColorTranslator.FromOle(ARGBValue)
        End If
        GetIntegerData(DataString, Pos, ItemTypeSep, PipeStyle, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, PipeThickness, LenData)

        ' Arrow 2.0 files always get the default color, style and thickness, whatever values were
        ' read.
        If OrigFileAppNum = appNumbers.appNumberArrow And OrigFileVer = 2.0 Then
            PipeColor = Color.Empty
            PipeStyle = -1
            PipeThickness = -1
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        If OldInteger = 8 Then
            'had previously saved the value of 8 for adiabatic because heat transfer model could be adiabatic (0) or isothermal (1)
            HeatTransferModel = HT.Adiabatic
        Else
            HeatTransferModel = OldInteger
        End If
        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        U = OldSingle

        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        U_Units = sData

        GetIntegerData(DataString, Pos, ItemTypeSep, Internal_hc, LenData)

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        AmbientTemperature = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        AmbientTemperatureUnits = sData

        Call GetSingleData(DataString, Pos, ItemTypeSep, HTAreaRatio, LenData)
        ' A zero or negative area ratio becomes 1.
        If HTAreaRatio <= 0 Then HTAreaRatio = 1

        ' Arrow 2.0 and Fathom 4.0 files carry no conductivity units, thickness units, resistance
        ' geometry or resistance list. Their U, Internal_hc and area ratio are mapped onto the
        ' resistances below instead.
        If ((OrigFileAppNum = appNumbers.appNumberArrow) And (OrigFileVer = 2.0)) Then
            bWasHTData = True
        ElseIf ((OrigFileAppNum = appNumbers.appNumberFathom) And (OrigFileVer = 4.0)) Then
            bWasHTData = True
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)

        ClearAllDesignAlerts()
        For i = 1 To OldInteger
            GetIntegerData(DataString, Pos, ItemTypeSep, Alert, LenData)
            GetIntegerData(DataString, Pos, ItemTypeSep, AlertType, LenData)

            'All current design alerts are stored as double
            'Also need to handle conversions for Fathom 7.0 and earlier
            'and Arrow/Impulse 4.0 and earlier
            'If appNumberFathom or appNumberMercury, and version is <= 7.0 then change AlertType buttons
            'If appNumberImpulse, appNumberArrow, or appNumberTitan and version is <= 4.0 then change AlertType buttons
            Select Case OrigFileAppNum
                ' For the older versions listed, alert type 1 becomes 0 and every other value
                ' becomes 1, including 2. A converted type-2 alert is therefore handled by
                ' ConvertAndAddOldDA rather than as a design alert set ID.
                Case appNumbers.appNumberFathom, appNumbers.appNumberMercury
                    If OrigFileVer <= 7.0 Then
                        If AlertType = 1 Then
                            AlertType = 0
                        Else
                            AlertType = 1
                        End If
                    End If
                Case appNumbers.appNumberImpulse, appNumbers.appNumberArrow, appNumbers.appNumberTitan
                    If OrigFileVer <= 4.0 Then
                        If AlertType = 1 Then
                            AlertType = 0
                        Else
                            AlertType = 1
                        End If
                    End If
            End Select

            ' Value and the string are read for every alert, even when unused, so the position
            ' stays aligned for the next alert.
            GetSingleData(DataString, Pos, ItemTypeSep, Value, LenData)
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)

            ' Types 2 and above treat Alert as a design alert set ID. Type 2 also adds every ID
            ' mapped to that alert in ConvertedAlertIDs. Types 0 and 1 are turned into a set by
            ' ConvertAndAddOldDA, which returns an index into DesignAlertSet.
            If Not (AlertType < 2) Then
                AddDesignAlert(Alert, 3)
                If (AlertType = 2) Then
                    If ConvertedAlertIDs IsNot Nothing AndAlso ConvertedAlertIDs.Keys.Count > 0 Then
                        If ConvertedAlertIDs.ContainsKey(Alert) Then
                            For k As Integer = 0 To ConvertedAlertIDs(Alert).Count - 1
                                AddDesignAlert(ConvertedAlertIDs(Alert)(k), 3) 'new design alert mandated by user's setting for originating alert
                            Next
                        End If
                    End If
                End If
            Else
                'Always Convert this bool to a true DA set
                OldInteger = DesignAlertMgr.ConvertAndAddOldDA(Alert, AlertType, Value, sData)

                AddDesignAlert(DesignAlertMgr.DesignAlertSet(OldInteger).DASetID, 3)

            End If

        Next i

        'Get the notes
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        ' Notes are a length-prefixed raw substring, and Pos is 1-based while Substring is
        ' 0-based. With Pos = 50 and length 5, this reads Substring(49, 5) and moves Pos to 56 to
        ' skip one separator. On zero length or an overrun only the separator is skipped, and
        ' Notes keeps its previous value.
        If (OldInteger > 0 And (Pos + OldInteger - 1 <= DataString.Length)) Then
            Notes = DataString.Substring(Pos - 1, OldInteger)
            Pos = Pos + OldInteger + 1
        Else
            Pos = Pos + 1
        End If

        GetSingleData(DataString, Pos, ItemTypeSep, DesignFactorHeatTransfer, LenData)

        GetBooleanData(DataString, Pos, ItemTypeSep, WSLabelDefaultLocation, LenData)

        GetStringData(DataString, Pos, ItemTypeSep, WSLabelFontname, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, WSLabelFontSize, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, WSLabelFontBold, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, WSLabelFontItalic, LenData)

        If EmptyString(WSLabelFontname) Then
            WSLabelFont = Nothing
        End If

        ' The saved label color is read only to advance the position; WSLabelColor is always reset
        ' to empty.
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        WSLabelColor = Color.Empty

        GetIntegerData(DataString, Pos, ItemTypeSep, mvarOptimizeFlag, LenData)
        ' Both -1 and 4 are stored as 5.
        If (mvarOptimizeFlag = -1) Or (mvarOptimizeFlag = 4) Then mvarOptimizeFlag = 5 'user has selected "Default" so resolve that to an assignement determined by code

        ' When no pipe uses automated sizing, any positive optimize flag becomes 2. Files from
        ' Mercury or Titan keep the value read.
        If IsAutomatedSizingUsedAny() = False Then
            If OrigFileAppNum = appNumbers.appNumberMercury Or OrigFileAppNum = appNumbers.appNumberTitan Then
                'separate handling of this implementation
            ElseIf mvarOptimizeFlag > 0 Then
                mvarOptimizeFlag = 2
            End If
        End If

        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        PipeSizeRangeName = AddFluidComma(sData)
        GetIntegerData(DataString, Pos, ItemTypeSep, mvarLinkData, LenData)

        GetIntegerData(DataString, Pos, ItemTypeSep, NumConstraints, LenData)
        For i = 1 To NumConstraints
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            AddConstraint(AddFluidComma(sData))
        Next i

        GetSingleData(DataString, Pos, ItemTypeSep, StaticBoundaryAngle, LenData)

        ' Items 8 to 10 exist only in files that are not among the old heat transfer formats
        ' above.
        If bWasHTData = False Then
            'Item 8 in mod file
            GetStringData(DataString, Pos, ItemTypeSep, ConductivityUnits, LenData)
            'Item 9 in mod file
            sData = "None"
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            ThicknessUnits = sData
            'Item 10 in mod file
            GetIntegerData(DataString, Pos, ItemTypeSep, ResistanceGeometry, LenData)
        End If

        ClearHTResistance()

        If bWasHTData = False Then

            ' Fields are read in a fixed order, and values are assigned only while LenData stays 0
            ' after each read. A nonzero LenData is treated as the end of the available data, so
            ' the rest of this block and the later LenData-gated blocks are skipped.
            If LenData = 0 Then 'skip over for version 18.0.0
                GetIntegerData(DataString, Pos, ItemTypeSep, numThermSec, LenData)

                For i = 1 To numThermSec

                    nUpdated = Nothing
                    nUpdated = New HeatTransferResistance
                    nUpdated.ParseData(DataString, Pos, OrigFileAppNum, OrigFileVer)

                    ' Each parsed resistance replaces the slot indexed by its own type. If a type
                    ' appears twice, the later one is kept.
                    rType = nUpdated.ResistanceType
                    'replace the current resistance object with the newly created one from the data file
                    mvarHTResistance(rType) = Nothing
                    mvarHTResistance(rType) = nUpdated

                Next i
                nUpdated = Nothing

            End If

        Else
            'old data file we have convection coeff so set resistances for it
            'just set for all resistances just to handle if old file had negative type value for adibatic or it has no outside heat transfer applied
            'general analysis of data for heat transfer is we now expect a single resistance for internal pipe wall convection coeff and a single resistance for the external convection coeff and if expected zero value stuff was found then set things to something that makes sense so as not to have to symbolically look for them during solve or with models in later releases
            For i = 1 To 6
                Me.mvarHTResistance(i).ResistanceType = i
                Me.mvarHTResistance(i).Applied = 0
            Next i
            Me.mvarHTResistance(6).Applied = True
            Me.mvarHTResistance(6).ConvectionCoeff = U

            If Me.Internal_hc = -1 Then
                'was never allowed to be -1 but let's handle for something else not in sync
                With mvarHTResistance(1)
                    .Applied = Internal_hc
                    .ConvectionCoeff = 0
                    .ConductivitySourceType = 1 'conductivity of pipe material
                    .HTAreaRatio = HTAreaRatio
                End With
            Else
                'keep convection coeff and area ratio at old areas
                With mvarHTResistance(1)
                    .ConductivitySourceType = 1 'conductivity of pipe material
                    .Applied = 0
                End With
                Me.mvarHTResistance(6).HTAreaRatio = HTAreaRatio
            End If
            'do this so in subsequent ParseData calls stuff not overwritten with these old values of U and Internal_hc and HTAreaRatio for the external resistance
            HTAreaRatio = 1
            U = -1
            Internal_hc = 0

            If Not UnitsExist(ConductivityUnits) Then ConductivityUnits = ParameterData.PreferredUnits(eParameterDataType.Conductivity)
            If Not UnitsExist(ThicknessUnits) Then ThicknessUnits = ParameterData.PreferredUnits(eParameterDataType.Thickness)

        End If

        ' Arrow 2.0 files have no cost database section, so none of these fields are read for
        ' them.
        If Not ((OrigFileAppNum = appNumbers.appNumberArrow) And (OrigFileVer = 2.0)) Then

            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            ' VB evaluates a For loop's upper bound once, so reusing OldInteger for the per-entry
            ' integer inside this loop does not change how many name/integer pairs are read. Both
            ' values are read only to keep the position aligned and are then discarded.
            For i = 1 To OldInteger
                GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
                GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)

                sData = AddFluidComma(sData)
            Next i

            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            PipeCostDBDesc = AddFluidComma(sData)

            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            AddLossCostDBDesc = AddFluidComma(sData)

            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)

        End If

        GetSingleData(DataString, Pos, ItemTypeSep, StaticBoundaryAngleDownstream, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, MomentumMixingLossUpstream, LenData)

        'when new pipe segment is added, this gets done
        'but when model is loaded from file, it is needed so model will function in the GUI and for save or for solve
        'there is what assures this is a static pressure boundary
        'but no where was done any initialization of a temporary section that may be created when pressure bounadary element is deleted
        If StaticBoundaryAngleDownstream > 0 Then
            PipeStaticPressureBoundaryAvailable = True
        End If
        If MomentumMixingLossUpstream = -1 Then
            PipeStaticPressureBoundaryAvailable = True
        End If

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        If (LenData = 0) Then
            ScalingFactor(diaChangeEnum.diaInput) = OldSingle
        End If
        GetIntegerData(DataString, Pos, ItemTypeSep, KbaseComponentType, LenData)

        OldInteger = NumParallelPipes
        GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
        NumParallelPipes = OldInteger

        'obtain the data describing cost databases that are available for pipes
        Call Me.ClearAllCostDBs()
        IntTmp = 0 'need to initialize because if file was changed and details for NumParallelPipes was changed so that more recently pipes were using MST database, then 13.1 files would not have had a line of data for NumParallelPipes defined and the order and how items sequence thereafter would not be lined up but just assign same value that was assigned when no such datum was read to begin with
        Call GetIntegerData(DataString, Pos, ItemTypeSep, IntTmp, LenData)
        If IntTmp > 0 Then
            For i = 1 To IntTmp
                sData = ""
                GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
                If String.IsNullOrEmpty(sData) = False Then
                    sData = AddFluidComma(sData)
                    AddCostDB(sData)
                End If
            Next i

        ElseIf LenData <> 0 Then 'no database available in data file
            'this can not happen
            AddCostDB("%ALL%")

        End If

        'determine the databases that are sellected for use with optimization
        'note this will overwrite the above which is mostly initially saved but we need for PipeCostDBDesc used by UI whereas this affects the optimization and does not affect PipeCostDBDesc
        If PipeCostDBDesc = "All Cost Databases" And mvarNumCostDBsUsed = 0 Then
            AddCostDB("%ALL%")
        ElseIf (String.IsNullOrEmpty(PipeCostDBDesc) = False And mvarNumCostDBsUsed = 0 And PipeCostDBDesc <> "NA") Then 'NA is legacy and can be removed eventually
            AddCostDB(PipeCostDBDesc)
        End If
        PipeCostDBDesc = "NA" 'has no meaning now

        IntTmp = 0
        GetIntegerData(DataString, Pos, ItemTypeSep, IntTmp, LenData)

        If IntTmp > 0 Then
            sData = ""
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If Not String.IsNullOrEmpty(sData) Then
                Me.mvarCostMultUnits = sData.Trim
            End If
            ' Cost multipliers are merged by type into 1-based arrays. A type already present has
            ' its value overwritten, and a new type grows both arrays by one. If a type repeats in
            ' the file, its last value wins.
            For i = 1 To IntTmp
                GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
                GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
                iTmp = 0
                For sideIndex = 1 To mvarNumCostMults
                    If Me.mvarCostMultType(sideIndex) = OldInteger Then
                        iTmp = sideIndex
                        Exit For
                    End If
                Next
                If iTmp = 0 Then
                    Me.mvarNumCostMults += 1
                    ReDim Preserve Me.mvarCostMultType(mvarNumCostMults)
                    ReDim Preserve Me.mvarCostMultValue(mvarNumCostMults)
                    iTmp = mvarNumCostMults
                End If
                ' OldInteger is always cast to the cost type enum before it is stored, whether it
                ' updated an existing entry or was just appended.
                Me.mvarCostMultType(iTmp) = CType(OldInteger, optobjCostTypeEnum)
                Me.mvarCostMultValue(iTmp) = OldSingle
            Next
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, NumService, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, ServiceUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, ServiceStart, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, ServiceEnd, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, ZeroCostIfOptIsInitial, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, FluidIndex, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FluidBulkModulus, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FluidBulkModulusUnits, LenData)

        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        ' From here on, each value is assigned only if its read left LenData at 0.
        If LenData = 0 Then PartialFullPct = OldSingle

        'Thermal data
        If LenData = 0 Then
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then WallThickness = OldSingle
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If LenData = 0 Then
                WallThicknessUnits = sData
            End If
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then ModulusElasticity = OldSingle
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If LenData = 0 Then ModulusElasticityUnits = sData
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then PoissonRatio = OldSingle
            GetIntegerData(DataString, Pos, ItemTypeSep, WavespeedSource, LenData)
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then
                Wavespeed = OldSingle
            End If
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If LenData = 0 Then
                WavespeedUnits = sData
            End If
            GetSingleData(DataString, Pos, ItemTypeSep, Me.B, LenData)
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                NSections = OldInteger
            End If
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                RestraintType = OldInteger
            End If
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then
                RestraintValue = OldSingle
            End If
            GetIntegerData(DataString, Pos, ItemTypeSep, TransientOutputType, LenData)
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                NumTransientOutputSections = OldInteger
            End If
            ' The loop count comes from NumTransientOutputSectionsUser, not from the value just
            ' read into NumTransientOutputSections.
            For i = 1 To Me.NumTransientOutputSectionsUser
                GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
                If LenData = 0 Then
                    Me.TransientOutputSectionsUser(i) = OldInteger
                End If
            Next i
        End If
        If LenData = 0 Then
            GetIntegerData(DataString, Pos, ItemTypeSep, NumThermalPipeSections, LenData)
        End If
        If LenData = 0 Then
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then
                HeatFluxWithConvection = OldSingle
            End If
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If LenData = 0 Then
                HeatFluxWithConvectionUnits = sData
            End If
        End If
        If LenData = 0 Then
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                ReferencePressureType = OldInteger
            End If
            GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
            If LenData = 0 Then
                ReferencePressure = OldSingle
            End If
            GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
            If LenData = 0 Then
                ReferencePressureUnits = sData
            End If
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                ReferencePressureLocation = OldInteger
            End If
        End If

        Dim bGoodData As Object = False
        If LenData = 0 Then
            GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
            If LenData = 0 Then
                NumberOfEquivLengthTypes = OldInteger
            End If
            For i = 1 To NumberOfEquivLengthTypes
                GetIntegerData(DataString, Pos, ItemTypeSep, OldInteger, LenData)
                ' The equivalent-length list ends at the first entry whose type is zero or
                ' negative. That entry clears the equivalent lengths and sets IncludeInSectioning
                ' from its value: -1 gives True and 0 gives False. The jump then skips every field
                ' after it, including the ambient, trace, filling/draining and override fields.
                If LenData = 0 AndAlso (OldInteger > 0) Then
                    GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
                    If LenData = 0 Then
                        Me.PipeEquivLengthTableQuantities(OldInteger) = OldSingle
                    End If
                ElseIf Not (OldInteger > 0) Then 'there is no good data left
                    NumberOfEquivLengthTypes = 0
                    ShowEquivalentLengths = False
                    IncludeInSectioning = OldInteger <> 0
                    bGoodData = True
                    GoTo SkipRemainingData
                End If
            Next i
        End If

        If Not bGoodData Then 'values that get skipped over for ShowEquivalentLengths and NumberOfEquivLengthTypes
            GetBooleanData(DataString, Pos, ItemTypeSep, OldBoolean, LenData) 'Somehow this had values of 0 and 1 in an old file
            If LenData = 0 Then
                IncludeInSectioning = OldBoolean 'for shortness point, if you include a short length that is truely short, your segment would have negative length and you code segment might not model flow therein
            End If
        End If

        GetIntegerData(DataString, Pos, ItemTypeSep, SegmentLenghtDisplayType, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, AmbientFluidDB, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, AmbientFluidType, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, AmbientFluidName, LenData)
        GetLongData(DataString, Pos, ItemTypeSep, AmbientFluidID, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, Me.AmbientFluidPressure, LenData)

        GetStringData(DataString, Pos, ItemTypeSep, Me.AmbientFluidPressureUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, Me.AmbientFluidVelocity, LenData)

        GetStringData(DataString, Pos, ItemTypeSep, Me.AmbientFluidVelocityUnits, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, Me.PipeSoilDepthUnits, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, Me.AmbientFluidPhase, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, OldSingle, LenData)
        If LenData = 0 Then RockSoilRigidity = OldSingle
        GetStringData(DataString, Pos, ItemTypeSep, sData, LenData)
        If LenData = 0 Then RockSoilRigidityUnits = sData

        GetIntegerData(DataString, Pos, ItemTypeSep, TraceType, LenData)

        GetSingleData(DataString, Pos, ItemTypeSep, PowerPerLen, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, PowerPerLenUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, NumTurnsPerLen, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, NumTurnsPerLenUnits, LenData)
        GetBooleanData(DataString, Pos, ItemTypeSep, NoSnap, LenData)

        GetBooleanData(DataString, Pos, ItemTypeSep, Me.isJctConnector, LenData)

        GetBooleanData(DataString, Pos, ItemTypeSep, UseTemperatureOverride, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, TemperatureOverride, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, TemperatureOverrideUnits, LenData)
        GetBooleanData(DataString, Pos, ItemTypeSep, ShowEquivalentLengths, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, EquivLengthUnits, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, BuriedPipePercentWavespeedIncreased, LenData)

        GetIntegerData(DataString, Pos, ItemTypeSep, FillingDrainingInitialState, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FillingDrainingInitialInterfaceLocation, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FillingDrainingInitialInterfaceLocationUnits, LenData)
        GetIntegerData(DataString, Pos, ItemTypeSep, FillingDrainingInitialInterfaceLocationType, LenData)
        GetBooleanData(DataString, Pos, ItemTypeSep, FillingDrainingGasUsesAmbientPressure, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FillingDrainingGasInitialUserSpecifiedPressure, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FillingDrainingGasInitialUserSpecifiedPressureUnits, LenData)
        GetBooleanData(DataString, Pos, ItemTypeSep, FillingDrainingGasUsesLiquidTemperature, LenData)
        GetSingleData(DataString, Pos, ItemTypeSep, FillingDrainingGasInitialUserSpecifiedTemperature, LenData)
        GetStringData(DataString, Pos, ItemTypeSep, FillingDrainingGasInitialUserSpecifiedTemperatureUnits, LenData)

SkipRemainingData:
        ' For Fathom files older than 13.0, equivalent-length units and visibility come from the
        ' system loss method and override the values read above.
        If OriginalFileAppNum = appNumbers.appNumberFathom And OriginalFileVersion < 13.0 Then
            'for version earlier than 13.0 adjust equivalent lengths to allow us to load and auto assign values to set up external bends and tees
            Select Case ComponentData.SystemData.AltLossFactorMethod_DEAD
                Case alternateLossMethodEnum.alternateLossMethodEquivLength_English
                    EquivLengthUnits = "feet"
                    ShowEquivalentLengths = True

                Case alternateLossMethodEnum.alternateLossMethodEquivLength_Metric
                    EquivLengthUnits = "meters"
                    ShowEquivalentLengths = True

                Case Else
                    EquivLengthUnits = "None"
                    ShowEquivalentLengths = False

            End Select
        End If

        ' Only application number 1 keeps equivalent lengths; every other application clears them.
        If GetAppNumber() <> 1 Then
            'in case current user model load is not Standard with additional basic equivalent length data for total equivalent length of pipe directional change, do not maintain it
            If (ShowEquivalentLengths = True) Then
                ShowEquivalentLengths = False
                EquivLengthUnits = "None"
            End If
        End If

        ' An unknown roughness type becomes 3 when equivalent lengths are shown, otherwise the
        ' parameter default, and its units are cleared.
        If bFoundType = False Then
            'map to older models with updated computed good roughnesses if roughness type no longer exists
            If ShowEquivalentLengths = True Then
                RoughnessType = 3
            Else
                RoughnessType = ParameterData.LossType
            End If
            RoughnessUnits = "None"
        End If

        'no specific user settings for this anymore but maintain these values for older data files so to avoid errors
        UseTemperatureOverride = False
        TemperatureOverride = 0.0
        TemperatureOverrideUnits = "None"

        ThicknessUnits = Me.mvarThicknessUnits
        U_Units = Me.mvarU_Units
        ' LoadFlag is cleared before the recalculation calls below. It is restored to the caller's
        ' value at the end, so a load nested inside another keeps the outer flag.
        Me.LoadFlag = False

        ' A thermal section count below 1 takes the solution default. Counts of 1 or more are
        ' kept.
        If NumThermalPipeSections < 1 Then NumThermalPipeSections = ComponentData.SolutionData.NumPipeThermSections 'don't override models that are wrong
        ' Temporary objects are not registered in the pipe tag map.
        If Not ThisIsATempObj Then
            ComponentData.PipeTagRegister.UpdateTagIndexMap(Me.mvarNumber, PipeIndex)
        End If
        Call CalcPipeArea(diaChangeEnum.diaInput, False) 'default value
        Call RoughnessChange() 'this infers a call to CalcEpsilonD and CalcPipeArea
        Call UpdateHTWallThickness(diaChangeEnum.diaInput)
        Call UpdateConvCoefficients()

        'need to rebuild total equivalent length so to be accurate to this precision
        PipeTotalEquivLengthFeet = 0
        If (ShowEquivalentLengths = True) Then PipeTotalEquivLengthFeet = Update_Pipe_EquivLength_Total()

        Call UpdateHTResistanceOrder()

        Me.LoadFlag = bOldLoadFlag

    End Sub


End Class
