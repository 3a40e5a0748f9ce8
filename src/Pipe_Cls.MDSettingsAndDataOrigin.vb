#Region "Option Statements"
Option Strict Off
Option Explicit On
#End Region

Partial Friend Class Pipe_Cls


    Friend Sub ResetCostTypeAmounts(ByRef NumCostTypes As Integer, Optional ByRef LocalPipeCostType As objtypesEnum = objtypesEnum.objtypePipe)

        ' Errors are suppressed only in EXE_Mode. In other modes they propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        Select Case LocalPipeCostType
            Case objtypesEnum.objtypePipe
                ' Arrays are 1-based, so index 0 is unused and the bound equals the count. With
                ' zero cost types the loop is skipped and each array holds only index 0.
                ReDim mvarCostTypeAmount(NumCostTypes)
                ReDim mvarCostType(NumCostTypes)
                ReDim mvarCostTypeDBDesc(NumCostTypes)
                ' Cost type entries are reallocated but not filled here, so they hold default
                ' values until set elsewhere. Object types other than pipe and additional loss
                ' leave every list untouched.
                mvarNumCostTypeAmounts = NumCostTypes
                For I = 1 To NumCostTypes
                    mvarCostTypeAmount(I) = Common_Mod.GetSpecialOutputFlags(3, False)
                    mvarCostTypeDBDesc(I) = ""
                Next I

            Case objtypesEnum.objtypeAddLoss
                ReDim mvarAddLossCostTypeAmount(NumCostTypes)
                ReDim mvarAddLossCostType(NumCostTypes)
                ReDim mvarAddLossCostTypeDBDesc(NumCostTypes)
                mvarNumAddLossCostTypeAmounts = NumCostTypes
                For I = 1 To NumCostTypes
                    mvarAddLossCostTypeAmount(I) = Common_Mod.GetSpecialOutputFlags(3, False)
                    mvarAddLossCostTypeDBDesc(I) = ""
                Next I

        End Select

    End Sub

    Friend Sub ResetMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        Dim I As Integer
        'Clears the MD to temp settings - between Dialog and scenario pipes.
        'reset to temp does two things...clears out the mdparams and adds back
        'the ones in Store.  That occurs in all cases except in when ok is clicked
        'in the dialog, in which case it is only cleared by the calling sub

        If EXE_Mode Then On Error Resume Next

        If ClearTempOnly Then
            ' Only the stored copy is dropped, and the current parameter list is left as it is.
            mvarMDStore = Nothing
        Else
            ' The parameter list is rebuilt from the store in store order. SetMDParam skips
            ' entries already present, so the rebuilt list has no duplicates.
            ClearAllMDParams() 'Only do if okd to save to work on pvtMD.
            With mvarMDStore ' If Empty means nothing has changed
                For I = 1 To .NumElements
                    SetMDParam(.Element(I), True)
                Next
            End With
        End If

    End Sub

    Friend Sub ResetPipeIDandArea()

        ''FROM DIALOG
        ''when type not de or IntType is double, the dimension properties are
        ''the public structure.  if de and intType is single, the dimension properties
        ''Go with the dbl Option structure if not DE
        SolverSize = Size 'Note special variable used.
        SolverMaterialType = MaterialType

        ' Solver dimensions are Single copies of the Double input dimensions. They must be set
        ' before the area and wall-thickness updates that read them.
        mvarSolverIDFeet = CSng(mvarIDFeet)
        mvarSolverDuctWidthFeet = CSng(mvarDuctWidthFeet)
        mvarSolverDuctHeightFeet = CSng(mvarDuctHeightFeet)
        'to solver code

        UpdateHTWallThickness(diaChangeEnum.diaInput)
        'convert the double thermal coefficient, which is always the one from PipeCoeff
        'to the smaller solver one
        UpdateConvCoefficients(0)

        CalcPipeArea(diaChangeEnum.diaInput, False)
        RoughnessChange()

        ' This copy must come after CalcPipeArea so the solver area picks up the newly computed
        ' mvarArea.
        mvarSolverAreaSqFt = mvarArea

    End Sub
    Friend Sub SetDataOrigin(ByRef SlotNumber As Integer, ByRef ScenarioName As String)

        'Set pipe(?).dataorigin(Slotnumber) = ScenarioName is being called a lot the programmed methodology
        'needs to be changed from a scenario oriented model to a parameter model!
        ''there is a limit of slots this proc handles need to undrstand the indexes better
        'See timing tests for issues
        Exit Sub

        If EXE_Mode Then On Error Resume Next

        '***********************NOte this should read slotnumber not slot! *********
        'Also- note elements of sew arrays are always paired with something else(by
        'index number)-these complimentary elements have to have the same data origin
        'we may be able to test for incorrect data origin changes this way or enforce
        'good ones-also all these sew arrays can be optimized

        ''  If its zero we skip the change.(as in new tag scenario or some other situation
        '''' where we dont understand the data origin assignment well enough to change it

        Select Case SlotNumber
            Case 2 'length
                mvarDataOrigin(1) = ScenarioName
            Case 3, 4, 5, 6, 7 'materialtype, matl, ed?, id, dia, size (in bin case)
                mvarDataOrigin(7) = ScenarioName
                'note (1) there is a bunch of special stuff

            Case 8, 9, 10 'lossratio, lossratio2, lengtheq

            Case 14, 15 'K and f (part is reused!) notissue uses 13 to point to this fricfactor
                mvarDataOrigin(40) = ScenarioName       'and 80 to mean only f
            Case 16, 17
                mvarDataOrigin(9) = ScenarioName
            Case 18, 19
                mvarDataOrigin(55) = ScenarioName
                mvarDataOrigin(57) = ScenarioName
                mvarDataOrigin(59) = ScenarioName
            Case 20, 21
                mvarDataOrigin(56) = ScenarioName
                mvarDataOrigin(58) = ScenarioName
            Case 22, 23, 24, 25
                mvarDataOrigin(11) = ScenarioName
            Case 26 'drag pipe number
                mvarDataOrigin(60) = ScenarioName
            Case 27
                mvarDataOrigin(8) = ScenarioName
            Case 28
                mvarDataOrigin(4) = ScenarioName
            Case 29 'install temp
                mvarDataOrigin(5) = ScenarioName
            Case 30 'install pressure
                mvarDataOrigin(6) = ScenarioName
            Case 31, 32 'Heat Transfer Switch and htcoeff
                mvarDataOrigin(13) = ScenarioName
            Case 33 'HT temperature
                mvarDataOrigin(53) = ScenarioName
            Case 34 'Specified Heat Flux
                mvarDataOrigin(54) = ScenarioName
            Case 35, 36, 37
                mvarDataOrigin(28) = ScenarioName
            Case 38, 39
                mvarDataOrigin(14) = ScenarioName
            Case 40, 41
                mvarDataOrigin(15) = ScenarioName
            Case 42, 43
                mvarDataOrigin(16) = ScenarioName
            Case 44, 45
                mvarDataOrigin(17) = ScenarioName
            Case 46, 47
                mvarDataOrigin(18) = ScenarioName
            Case 48, 49
                mvarDataOrigin(19) = ScenarioName
            Case 50 'xewCalcModel &Property setting
                mvarDataOrigin(3) = ScenarioName
            Case 66 'xewTDoptionsAsmp(1)
                mvarDataOrigin(25) = ScenarioName
            Case 67, 68 'xewTDoptionsAsmp(2/3)
                mvarDataOrigin(21) = ScenarioName
            Case 69 'xewTDoptionsSolve(1)
                mvarDataOrigin(22) = ScenarioName
            Case 70, 71 'xewtDoptionsSolve(2)
                mvarDataOrigin(26) = ScenarioName
            Case 72 'xewTDoptionsControl
                mvarDataOrigin(24) = ScenarioName
                ''MACH HOLD
            Case 73, 74
                mvarDataOrigin(52) = ScenarioName
            Case 75, 76
                mvarDataOrigin(98) = ScenarioName
            Case 77
                mvarDataOrigin(51) = ScenarioName
            Case 84
                mvarDataOrigin(30) = ScenarioName
            Case 85
                mvarDataOrigin(31) = ScenarioName
            Case 86
                mvarDataOrigin(33) = ScenarioName
            Case 87, 88
                mvarDataOrigin(32) = ScenarioName

            Case 89, 100, 101 'Added to reflect slot 89 on dialog change
                mvarDataOrigin(69) = ScenarioName
            Case 90
                mvarDataOrigin(71) = ScenarioName
            Case 91
                mvarDataOrigin(72) = ScenarioName
            Case 92
                mvarDataOrigin(73) = ScenarioName
            Case 93, 94
                mvarDataOrigin(70) = ScenarioName

            Case 102
                mvarDataOrigin(104) = ScenarioName
            Case 104
                mvarDataOrigin(12) = ScenarioName
                'Changed 115 in case in DispDefdTSOLpressdrop to 12
                'So as to check all is solved for

        End Select


    End Sub

    Friend Sub SetMDParam(ByRef Param As Integer, ByRef Selected As Boolean, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef OrigFileVer As Single = 0)
        Dim Index As Integer

        If EXE_Mode Then On Error Resume Next

        'This is a sub to convert MD params from I4 files into the same I3 param.
        'For I4 files file pre-Version 4, we need to adjust the MD settings to reflect
        'changes made to the solvers or bugs in the code.  The easiest way to do this
        'is to convert the stored MD parameter when reading in the older file
        If OrigFileAppNum = appNumbers.appNumberImpulse And OrigFileVer > 0.5 And OrigFileVer <= 4 Then
            Param = ConvertI4MDParam(Param)
        End If
        ' An index of 0 means the parameter is not in the list. Adding a parameter that is already
        ' present, or removing one that is absent, changes nothing, so the list never holds
        ' duplicates.
        Index = MDParamIndex(Param)
        If Selected And Index = 0 Then
            'add it if not there
            mvarNumMDParameters = mvarNumMDParameters + 1 'preincrementing works with zero elements also
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
            mvarMDParameters(mvarNumMDParameters) = Param
        ElseIf Not Selected And Index > 0 Then
            'remove it
            Dim I As Integer
            ' Removal shifts later entries down by one and shrinks the array. Removing index 2
            ' from [1, 10, 150] leaves [1, 150] with a count of 2.
            For I = Index + 1 To mvarNumMDParameters
                mvarMDParameters(I - 1) = mvarMDParameters(I)
            Next
            mvarNumMDParameters = mvarNumMDParameters - 1
            ReDim Preserve mvarMDParameters(mvarNumMDParameters)
        End If

    End Sub
    Private Function ConvertI4MDParam(ByVal OldI4Param As Integer) As Integer

        'Convert a I3 MD Param into the equilavent I4 Param

        Select Case OldI4Param
            Case 21 'xewPRENoHold - No hold on pressure solution, specifically used in TOP and TOS
                Return 121
            ' Network parameters 30 to 37 move up by 100, so 30 becomes 130. Parameter 21 becomes
            ' 121, 100 becomes 104 and 101 becomes 105.
            Case 30, 31, 32, 33, 34, 35, 36, 37 'xewWPmp - Network parameters
                Return OldI4Param + 100
            Case 100 ' Second solving option for No hold on pressure
                Return 104
            Case 101
                Return 105
            ' Parameters 22 to 29 reach the final Return and come back unchanged.
            Case 22, 23, 24, 25, 26, 27, 28, 29 'not used (these are now in the 120 range) - may be blank space for WS
                'for now we are leaving these blank
            Case Else
                Return OldI4Param
        End Select

        Return OldI4Param

    End Function

    Friend Sub SetMDDefaults()
        If EXE_Mode Then On Error Resume Next

        ' The default list holds 16 parameters at indexes 1 to 16, and index 0 is unused.
        mvarNumMDParameters = 16
        ReDim mvarMDParameters(mvarNumMDParameters)
        ''Added Nov 2003
        mvarMDParameters(1) = 1 'xewTRCFriction
        mvarMDParameters(2) = 10 'xewTRCLength
        mvarMDParameters(3) = 150 'xewTRCPD
        mvarMDParameters(4) = 7
        mvarMDParameters(5) = 9
        mvarMDParameters(6) = 11
        mvarMDParameters(7) = 13
        mvarMDParameters(8) = 28
        mvarMDParameters(9) = 40 'Darcy F
        mvarMDParameters(10) = 8 'Pipe Length
        mvarMDParameters(11) = 4 'up Elev
        mvarMDParameters(12) = 5 'down elev
        mvarMDParameters(13) = 6 'no drag
        mvarMDParameters(14) = 25 'UpHeat
        mvarMDParameters(15) = 26
        mvarMDParameters(16) = 3

    End Sub
    Friend Sub TransientUpdate()
    End Sub

    Friend Sub TransientUpdateThermal()

    End Sub
    'Return Ambient temperature if necessary.  Here, we don't return a value.
    Friend Function GetAmbientTemperature() As Double

    End Function
    Private Function GetConductivityOfLayerAtTemp(ByVal Layer As SolveMod.wallNodeEnum, ByVal Temperature As Double) As Double


    End Function
    'Return the density for the setup conditions.  These are on a per axial length basis.
    Private Function GetDensityOfLayerAtTemp(ByVal Layer As SolveMod.wallNodeEnum, ByVal Temperature As Double) As Double
    End Function
    Private Function GetNodeInjectedHeatPerLength(ByVal Node As Integer)
    End Function
    Private Function GetSpecificHeatOfLayerAtTemp(ByVal Layer As SolveMod.wallNodeEnum, ByVal Temperature As Double) As Double

    End Function
    Private Function GetConvectionCoefficientForLayer(ByVal Layer As SolveMod.wallNodeEnum, ByVal PipeSection As Integer) As Double

    End Function
    Private Function CompatibilityFScript(ByVal FrictionFactor As Double, ByVal Rho As Double, ByVal Vel As Double, ByVal ID As Double, ByVal NetHeatPerVolumeIn As Double) As Double
        ' Abs(Vel ^ 3) equals |V|³, so the friction heating term is never negative whatever the
        ' flow direction. 32.17404 is standard gravity in ft/s².
        CompatibilityFScript = FrictionFactor * Rho * System.Math.Abs(Vel ^ 3) / (2 * ID * 32.17404) + NetHeatPerVolumeIn
    End Function
    Private Function CompatibilityF1(ByVal FScript As Double, ByVal Beta As Double, ByVal SonicVel As Double, ByVal Cp As Double) As Double
        CompatibilityF1 = Beta * (SonicVel ^ 2) * FScript / (32.17404 * Cp)
    End Function
    Private Function CompatibilityF2(ByVal FrictionFactor As Double, ByVal Vel As Double, ByVal ID As Double, ByVal dz As Double, ByVal dx As Double) As Double
        ' V·|V| gives the friction term the opposite sign to the flow. The elevation term uses
        ' dz/dx, so dx must be nonzero.
        CompatibilityF2 = -FrictionFactor * Vel * System.Math.Abs(Vel) / (2 * ID) + (32.17404 * (dz / dx))
    End Function
    Private Function CompatibilityF(ByVal FrictionFactor As Double, ByVal Beta As Double, ByVal Cp As Double, ByVal Rho As Double, ByVal Vel As Double, ByVal ID As Double, ByVal SonicVel As Double, ByVal dz As Double, ByVal dx As Double, ByVal NetHeatPerVolumeIn As Double) As Double
        Dim FScript As Double
        Dim F1 As Double
        Dim F2 As Double
        'compatibility F equations for momentum compatibility equations
        FScript = CompatibilityFScript(FrictionFactor, Rho, Vel, ID, NetHeatPerVolumeIn)
        F1 = CompatibilityF1(FScript, Beta, SonicVel, Cp)
        F2 = CompatibilityF2(FrictionFactor, Vel, ID, dz, dx)

        ' F and G share F1 and differ only in the sign of the ρ·a·F2 term. F belongs to the C+
        ' path and G to the C- path, and the two must stay mirror images.
        CompatibilityF = F1 + Rho * SonicVel * F2 / 32.17404

    End Function
    Private Function CompatibilityG(ByVal FrictionFactor As Double, ByVal Beta As Double, ByVal Cp As Double, ByVal Rho As Double, ByVal Vel As Double, ByVal ID As Double, ByVal SonicVel As Double, ByVal dz As Double, ByVal dx As Double, ByVal NetHeatPerVolumeIn As Double) As Double
        Dim FScript As Double
        Dim F1 As Double
        Dim F2 As Double

        'compatibility G equations for momentum compatibility equations
        FScript = CompatibilityFScript(FrictionFactor, Rho, Vel, ID, NetHeatPerVolumeIn)
        F1 = CompatibilityF1(FScript, Beta, SonicVel, Cp)
        F2 = CompatibilityF2(FrictionFactor, Vel, ID, dz, dx)

        CompatibilityG = F1 - Rho * SonicVel * F2 / 32.17404

    End Function
    Private Function CompatibilityH(ByVal FrictionFactor As Double, ByVal Beta As Double, ByVal Cp As Double, ByVal Rho As Double, ByVal Vel As Double, ByVal ID As Double, ByVal NetHeatPerVolumeIn As Double) As Double
        Dim FScript As Double

        'compatibility H equation from energy compatibility equation
        FScript = CompatibilityFScript(FrictionFactor, Rho, Vel, ID, NetHeatPerVolumeIn)

        ' H uses the same FScript as F and G, so friction or heat changes made in FScript reach
        ' all three equations.
        CompatibilityH = -Beta * FScript / Cp

    End Function
    Private Function CompatibilityWaveCP(ByVal BaseP As Double, ByVal F As Double, ByVal dt As Double, ByVal BaseRho As Double, ByVal BaseSonicVel As Double, ByVal BaseVel As Double) As Double

        'solution along C+ characteristic path, giving dP/dT and dRho/dT
        CompatibilityWaveCP = BaseP + F * dt * 0.0069444438888889 + BaseRho * BaseSonicVel * BaseVel * 0.0069444438888889 / 32.17404

    End Function
    Private Function CompatibilityWaveCM(ByVal BaseP As Double, ByVal G As Double, ByVal dt As Double, ByVal BaseRho As Double, ByVal BaseSonicVel As Double, ByVal BaseVel As Double) As Double

        'solution along C- characteristic path, giving dP/dT and dRho/dT
        CompatibilityWaveCM = BaseP + G * dt * 0.0069444438888889 - BaseRho * BaseSonicVel * BaseVel * 0.0069444438888889 / 32.17404

    End Function
    Private Function CompatibilityWaveBP(ByVal BaseRho As Double, ByVal BaseSonicVel As Double) As Double
        ' BP is the negative of BM. The C+ and C- coefficients differ only in sign.
        CompatibilityWaveBP = (-BaseRho * BaseSonicVel * 0.0069444438888889 / 32.17404)
    End Function
    Private Function CompatibilityWaveBM(ByVal BaseRho As Double, ByVal BaseSonicVel As Double) As Double
        CompatibilityWaveBM = (BaseRho * BaseSonicVel * 0.0069444438888889 / 32.17404)

    End Function
    Private Function CompatibilityPathC(ByVal BaseP As Double, ByVal H As Double, ByVal dt As Double, ByVal BaseRho As Double, ByVal BaseSonicVel As Double) As Double

        'solution along path line, giving dp/dz and drho/dz
        CompatibilityPathC = BaseRho + H * dt - BaseP / 0.0069444438888889 * 32.17404 / (BaseSonicVel ^ 2)

    End Function
    Private Function CompatibilityPathB(ByVal BaseSonicVel As Double) As Double

        CompatibilityPathB = 32.17404 / ((BaseSonicVel ^ 2) * 0.0069444438888889)

    End Function
    Private Function CompatibilityInterpolation(ByVal x1 As Double, ByVal x2 As Double, ByVal dx As Double) As Double
        ' This is linear interpolation with dx as a fraction between the two points. With x1 = 2,
        ' x2 = 6 and dx = 0.25 the result is 3. A dx of 0 gives x1 and a dx of 1 gives x2.
        CompatibilityInterpolation = (x2 - x1) * dx + x1
    End Function
    Friend Sub TransferMDSettings()
        'doesn't assume a store or anything else. expects that the two sides
        'are loaded with the MD params from this pipe
        '
        'Method: usually called with the GeneralPipedata as passsed pipe
        'reads in its values of mdparams.
        'creates a dynamicarray of the length of those
        'Sets to the GeneralFormpipe's valueof mdparams(typically a subset)
        If EXE_Mode Then On Error Resume Next

        Dim I As Integer
        With GeneralPipeDataObj
            ' The list is replaced wholesale by GeneralPipeDataObj's list in the same order. Any
            ' parameters held here before are discarded.
            mvarNumMDParameters = .NumMDParams()
            ReDim mvarMDParameters(mvarNumMDParameters)

            For I = 1 To mvarNumMDParameters
                mvarMDParameters(I) = .MDParam(I)
            Next I

        End With

    End Sub

    Friend Sub AddLengthSegment(ByRef SegLen As Single, Optional ByRef EndElev As Single = 0)

        If EXE_Mode Then On Error Resume Next

        mvarNumLengthSegments = mvarNumLengthSegments + 1

        'The segement lengths are saved in Length Units.
        'The segment end elevations are saved in Elevation Units
        ReDim Preserve mvarLengthSegmentLength(mvarNumLengthSegments)
        ReDim Preserve mvarLengthSegmentEndElev(mvarNumLengthSegments)
        ReDim Preserve mvarLengthSegmentLengthFeet(mvarNumLengthSegments)
        ReDim Preserve mvarLengthSegmentEndElevFeet(mvarNumLengthSegments)
        mvarLengthSegmentLength(mvarNumLengthSegments) = SegLen
        mvarLengthSegmentEndElev(mvarNumLengthSegments) = EndElev
        ' Feet values are filled only when the units are known. Otherwise the feet entry for this
        ' segment stays 0 until SetPipeLength or SetPipeElevs converts it.
        If UnitsExist(mvarLengthUnits) Then
            mvarLengthSegmentLengthFeet(mvarNumLengthSegments) = Convert_To_Feet(mvarLengthUnits) * mvarLengthSegmentLength(mvarNumLengthSegments)
            SetPipeLength()
        End If

        If UnitsExist(mvarElevationUnits) Then
            mvarLengthSegmentEndElevFeet(mvarNumLengthSegments) = Convert_To_Feet(mvarElevationUnits) * mvarLengthSegmentEndElev(mvarNumLengthSegments)
            CalcSinePipe()
        End If
    End Sub

    Friend Sub ClearAllLengthSegments()

        If EXE_Mode Then On Error Resume Next


        ' After this, the segment arrays are Nothing until the next AddLengthSegment, so callers
        ' must check mvarNumLengthSegments before indexing.
        mvarLengthSegmentLength = Nothing
        mvarLengthSegmentEndElev = Nothing
        mvarLengthSegmentLengthFeet = Nothing
        mvarLengthSegmentEndElevFeet = Nothing
        mvarNumLengthSegments = 0

        mvarLengthTotal = 0#
        mvarLengthTotalFeet = 0#
        SinePipe = 0#

    End Sub
    Friend Function ClearErrorArray()
        ' A count of 0 marks the error list as empty. The array keeps bound 1 so it stays
        ' allocated.
        mvarNumErrorArray = 0 'last index of Errorarraytext. if 0,Nothing
        ReDim mvarErrorArray(1)
    End Function
    Friend Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)

        ' An index outside 1 to mvarNumConstraints is ignored and no name changes.
        If Index > 0 And Index <= mvarNumConstraints Then
            mvarConstraintName(Index) = NewName
        End If

    End Sub
    Private Sub ResetIDData()
        Dim TempLoadFlag As Boolean

        If EXE_Mode Then On Error Resume Next


        TempLoadFlag = LoadFlag
        ' LoadFlag is forced on only for the duration of IDChange. Its previous value is restored
        ' afterwards, whether it was on or off.
        LoadFlag = True
        'sets the Solver's dimensional variables in Feet
        IDChange()
        LoadFlag = TempLoadFlag

    End Sub
    Private Sub SetPipeElevs()
        Dim I As Integer

        If EXE_Mode Then On Error Resume Next

        If UnitsExist(mvarElevationUnits) Then
            mvarBeginElevationFeet = Convert_To_Feet(mvarElevationUnits) * mvarBeginElevation


            ' Every segment's end elevation is reconverted, not just the last, so a change of
            ' elevation units reaches all segments.
            For I = 1 To mvarNumLengthSegments
                mvarLengthSegmentEndElevFeet(I) = Convert_To_Feet(mvarElevationUnits) * mvarLengthSegmentEndElev(I)

            Next I
            CalcSinePipe()
        End If

    End Sub
    Friend Sub SetPipeLength()
        Dim I As Integer

        If EXE_Mode Then On Error Resume Next
        If UnitsExist(mvarLengthUnits) Then
            mvarLengthTotal = 0
            mvarLengthTotalFeet = 0
            For I = 1 To mvarNumLengthSegments
                ' Each running total is added in Decimal before narrowing back to Single. This
                ' keeps the sum of many segment lengths from drifting by binary rounding, so 0.1 +
                ' 0.2 stays 0.3.
                mvarLengthTotal = CSng(CDec(mvarLengthTotal) + CDec(mvarLengthSegmentLength(I)))
            Next I
            ' The feet total is derived only after the sum is complete. Slope and volume are
            ' recomputed afterwards because both depend on it.
            mvarLengthTotalFeet = Convert_To_Feet(mvarLengthUnits) * mvarLengthTotal
            CalcSinePipe()
            CalcPipeVolume()
        End If

    End Sub
    Private Sub CalcSinePipe()
        'Syncronizes the Length Total and Elevs. Sets SinePipe Const

        If mvarNumLengthSegments = 0 Then
            SinePipe = 0.0#

        Else
            ' Slope is the elevation change over total length in feet. For example, elevations 0
            ' and 10 ft over 100 ft give 0.1. The result is clamped to [-1, 1] because stored
            ' elevations can differ by more than the stored length. Equal elevations or a zero
            ' length give 0 rather than dividing by zero.
            If PipeElevationFeet(1) <> PipeElevationFeet(2) And mvarLengthTotalFeet > 0 Then
                SinePipe = (PipeElevationFeet(2) - PipeElevationFeet(1)) / mvarLengthTotalFeet
                If SinePipe < -1 Then SinePipe = -1
                If SinePipe > 1 Then SinePipe = 1
            Else
                SinePipe = 0.0#
            End If

        End If
    End Sub

    Private Sub CalcPipeVolume(Optional ByRef ForceUpdate As Boolean = False)
        'called whenever Length or Area is Recalculated.
        Volume = Area(diaChangeEnum.diaSolverReduced) * LengthTotalFeet
    End Sub
    Friend Sub UpdateRangeSetForLinkedPipes()
        Dim I As Integer
        If EXE_Mode Then On Error Resume Next

        ' Only pipes whose LinkData equals this pipe's number are considered. Each one whose
        ' current size is outside this pipe's range set is overwritten from this pipe.
        If LinkData <> UninitializedLong Then
            'must be be called when adding and removing link, as well as site setup
            If mvarPipeSizeRangeName = "None" Then
                'This situation is not a concern with only a single MST in the optimmization
                Exit Sub
            End If
            For I = 1 To MaxPipeIndex
                With PipeObj(I)
                    If .LinkData = mvarNumber Then
                        If Not MSTInRangeSet(.Material, .Size, .MaterialType, mvarPipeSizeRangeName) Then
                            .CopyMeFromMST(Me, True)
                        End If
                    End If
                End With
            Next
        End If
    End Sub
    Friend Sub UpdateOptimizedParams()
        Dim I As Integer
        Dim IsInRangeSet As Boolean
        Dim Index As Integer
        Dim TempMultip As Single
        Dim TempMultin As Single

        If EXE_Mode Then On Error Resume Next

        ' Nothing is recomputed unless automated sizing is used somewhere in the model.
        If Not IsAutomatedSizingUsedAny() Then Exit Sub

        If IsPipeDiscreteOrDependent Then

            TempMultip = 1.001
            TempMultin = 0.999

            IsInRangeSet = False
            Index = GetPipeSizeRangeNumber(mvarPipeSizeRangeName)

            ' A range number of 0 means no range was found, which leaves IsInRangeSet False and
            ' produces the "Unavailable" result.
            If Index > 0 Then 'changed ge 0 to gt 0 to repair Mult Mat Param problem
                With PipeSizeRange(Index)
                    If .DiameterVariation = 0 Then 'DiameterVariationDiscrete
                        If .Geometry = sizeGeometryHtTransfer Then

                            ' Duct sizes are compared with width kept as the larger side. The
                            ' discrete counts and continuous dimensions are swapped together so
                            ' each width stays paired with its height.
                            If mvarSolverDuctWidthFeet < mvarSolverDuctHeightFeet Then
                                SwapSingle(mvarSolverDuctWidthFeet, mvarSolverDuctHeightFeet)
                                SwapIntegers(WidthNumDiscreteFromCont, HeightNumDiscreteFromCont)
                                SwapSingle(ContinuousWidthFt, ContinuousHeightFt)
                            End If

                        End If
                        For I = 1 To .NumDiscreteSizes


                            If Not .Geometry = sizeGeometryHtTransfer Then
                                ' Discrete match allows ±0.1%. A list entry with a true diameter
                                ' of 0.5 ft matches solver IDs from 0.4995 to 0.5005 ft. The first
                                ' matching entry wins, so with overlapping sizes the list order
                                ' decides.
                                If mvarSolverIDFeet >= .DiscreteSizeList(I).TrueDiameter * TempMultin And mvarSolverIDFeet <= .DiscreteSizeList(I).TrueDiameter * TempMultip Then
                                    SolverSize = .DiscreteSizeList(I).MSize
                                    SolverMaterialType = .DiscreteSizeList(I).MType
                                    CalcPipeArea(diaChangeEnum.diaSolver, False)
                                    UpdateHTWallThickness(diaChangeEnum.diaSolver)
                                    IsInRangeSet = True
                                    Exit For
                                End If
                            Else
                                If .Geometry = sizeGeometryHtTransfer Then
                                    If mvarSolverDuctWidthFeet >= .DiscreteSizeList(I).TrueDuctWidth * TempMultin And _
                                        mvarSolverDuctWidthFeet <= .DiscreteSizeList(I).TrueDuctWidth * TempMultip And _
                                        mvarSolverDuctHeightFeet >= .DiscreteSizeList(I).TrueDuctHeight * TempMultin And _
                                        mvarSolverDuctHeightFeet <= .DiscreteSizeList(I).TrueDuctHeight * TempMultip Then
                                        SolverSize = .DiscreteSizeList(I).MSize
                                        SolverMaterialType = .DiscreteSizeList(I).MType
                                        CalcPipeArea(diaChangeEnum.diaSolver, False)
                                        IsInRangeSet = True
                                        Exit For
                                    End If
                                End If
                            End If
                        Next I
                    End If
                End With
            End If

            ' When the optimizer's range set has no match, size and material type show the
            ' "Unavailable" language text instead of keeping the previous values.
            If Not IsInRangeSet Then
                SolverSize = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Unavailable", "", "", "", "", "", "")
                SolverMaterialType = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_STATUS, "Unavailable", "", "", "", "", "", "")
            End If


        Else
            mvarSolverIDFeet = CSng(mvarIDFeet)
            mvarSolverAreaSqFt = mvarArea
            SolverSize = GetSpecialOutputTextNA()
            SolverMaterialType = GetSpecialOutputTextNA()
            mvarSolverDuctWidthFeet = CSng(mvarDuctWidthFeet)
            mvarSolverDuctHeightFeet = CSng(mvarDuctHeightFeet)
        End If

    End Sub
    Friend Property OutputEnthalpyStag(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            ' Any Location other than LOCATION_INLET reads and writes the outlet value. The same
            ' rule holds for every inlet and outlet property below.
            If Location = LOCATION_INLET Then
                OutputEnthalpyStag = mvarPipeEnthInlet
            Else
                OutputEnthalpyStag = mvarPipeEnthOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeEnthInlet = Value
            Else
                mvarPipeEnthOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputRg(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputRg = mvarPipeRgInlet
            Else
                OutputRg = mvarPipeRgOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeRgInlet = Value
            Else
                mvarPipeRgOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputASonic(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputASonic = mvarPipeAInlet
            Else
                OutputASonic = mvarPipeAOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeAInlet = Value
            Else
                mvarPipeAOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputGamma(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputGamma = mvarPipeGammaInlet
            Else
                OutputGamma = mvarPipeGammaOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeGammaInlet = Value
            Else
                mvarPipeGammaOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputZ(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputZ = mvarPipeZInlet
            Else
                OutputZ = mvarPipeZOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeZInlet = Value
            Else
                mvarPipeZOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputRhoStatic(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputRhoStatic = mvarPipeRhoInlet
            Else
                OutputRhoStatic = mvarPipeRhoOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeRhoInlet = Value
            Else
                mvarPipeRhoOutlet = Value
            End If
        End Set
    End Property
    Friend Property OutputMachNumber(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                OutputMachNumber = mvarPipeMachInlet
            Else
                OutputMachNumber = mvarPipeMachOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = LOCATION_INLET Then
                mvarPipeMachInlet = Value
            Else
                mvarPipeMachOutlet = Value
            End If
        End Set
    End Property
End Class
