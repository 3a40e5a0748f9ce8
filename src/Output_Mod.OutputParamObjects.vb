Partial Module Output_Mod

    ''' <summary>
    ''' Creates and fills the output parameter tables that the output side reads (ComponentData's
    ''' *OutputParams, PipeInternalParams and the special tables). Called at startup and again when
    ''' the active modules change, so every call builds new tables from scratch.
    ''' The parameters come from the program's own catalogue: the AFTAPIParameters output enums,
    ''' their internal IDs and value types, and for tables the catalogue does not cover, the internal
    ''' output enums of GlobalDeclarations. Every slot from 0 to the table's size exists; a slot no
    ''' list names stays a placeholder with DisplayStatus -1 (not applicable), which no list shows.
    ''' </summary>
    Friend Sub SetUpOutputParamObjects()
        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If

        ' All slots are created before any catalogue function is called, so nothing that reads the
        ' tables can find an empty slot. The sizes are the fixed counts the output code loops over.
        PipeOutputParams = NewOutputParamTable(198, objtypesEnum.objtypePipe)
        PipeTransOutputParams = NewOutputParamTable(198, objtypesEnum.objtypePipeTransient)
        JctOutputParams = NewOutputParamTable(70, objtypesEnum.objtypeJct)
        JctTransOutputParams = NewOutputParamTable(70, objtypesEnum.objtypeJctTransient)
        JctTransGraphOutputParams = NewOutputParamTable(70, objtypesEnum.objtypeJctTransient)
        PumpSumOutputParams = NewOutputParamTable(55, objtypesEnum.objtypePumpSummary)
        PumpTransSumOutputParams = NewOutputParamTable(55, objtypesEnum.objtypePumpTransient)
        ValveSumOutputParams = NewOutputParamTable(31, objtypesEnum.objtypeValveSummary)
        ValveTransSumOutputParams = NewOutputParamTable(31, objtypesEnum.objtypeValveTransient)
        HexSumOutputParams = NewOutputParamTable(25, objtypesEnum.objtypeHexSummary)
        HexTransSumOutputParams = NewOutputParamTable(25, objtypesEnum.objtypeHexTransient)
        TankSumOutputParams = NewOutputParamTable(16, objtypesEnum.objtypeTankSummary)
        TankTransSumOutputParams = NewOutputParamTable(16, objtypesEnum.objtypeTankTransient)
        PipeOptOutputParams = NewOutputParamTable(19, objtypesEnum.objtypePipeOptOutput)
        CostReportOutputParams = NewOutputParamTable(23, objtypesEnum.objtypeCostReport)
        PipeHTOutputParams = NewOutputParamTable(30, objtypesEnum.objtypePipeHTOutput)
        SlurryOutputParams = NewOutputParamTable(90, objtypesEnum.objtypeSlurryOutput)
        SlurryTransOutputParams = NewOutputParamTable(90, objtypesEnum.objtypeSlurryTransient)
        PipeInternalParams = NewOutputParamTable(33, objtypesEnum.objtypePipeInternal)
        ForceSumOutputParams = NewOutputParamTable(GlobalDeclarations.ForceSumOutputEnum.forcesumoutputLast, objtypesEnum.objtypeForceSet)
        PipeSpecialParams = NewOutputParamTable(5, objtypesEnum.objtypePipe)
        JctSpecialParams = NewOutputParamTable(3, objtypesEnum.objtypeJct)

        ' The catalogue is built from the main window's analysis type the first time the
        ' AFTAPIParameters module is used. At start-up the tables are made before the main window
        ' exists, so there the start-up fills them once it has made it (Start_Form.InitialInfo),
        ' before the first model takes its output columns from them.
        If FORMMDI IsNot Nothing Then FillOutputParamTablesFromCatalogue()
        Exit Sub
ErrHandler:
        HandleError(True, "SetUpOutputParamObjects", Err.Number, Err.Description, "Output_Mod")
    End Sub

    ''' <summary>Fills the tables SetUpOutputParamObjects made from the parameter catalogue.</summary>
    Friend Sub FillOutputParamTablesFromCatalogue()
        If EXE_Mode Then
            On Error GoTo ErrHandler
        End If

        ' Pipe table. Apps 1 and 6 number the pipe transient table like the pipe table (the name
        ' is 114 there, see IsNameParam); the other apps use the transient catalogue (name 27).
        FillPipeOutputParams(PipeOutputParams)
        If GetAppNumber("") = 1 Or GetAppNumber("") = 6 Then
            FillPipeOutputParams(PipeTransOutputParams)
        Else
            For Each out As APIParamPipeTransientOutput In [Enum].GetValues(GetType(APIParamPipeTransientOutput))
                SetOutputParamFromName(PipeTransOutputParams(APIParamPipeTransientOutputEquivalentInternalId(out)), out.ToString, APIParamPipeTransientOutputType(out))
            Next
        End If

        ' Junction tables. The transient and transient graph tables use the junction numbering
        ' (the transient lists compare their IDs with JctOutputParamID).
        FillJctOutputParams(JctOutputParams)
        FillJctOutputParams(JctTransOutputParams)
        FillJctOutputParams(JctTransGraphOutputParams)

        ' Summary tables and their transient twins share the internal numbering.
        FillPumpSumOutputParams(PumpSumOutputParams)
        FillPumpSumOutputParams(PumpTransSumOutputParams)
        FillValveSumOutputParams(ValveSumOutputParams)
        FillValveSumOutputParams(ValveTransSumOutputParams)
        FillHexSumOutputParams(HexSumOutputParams)
        FillHexSumOutputParams(HexTransSumOutputParams)
        FillTankSumOutputParams(TankSumOutputParams)
        FillTankSumOutputParams(TankTransSumOutputParams)
        FillSlurryOutputParams(SlurryOutputParams)
        FillSlurryOutputParams(SlurryTransOutputParams)

        For Each out As APIParamPipeHeatTransferOutput In [Enum].GetValues(GetType(APIParamPipeHeatTransferOutput))
            SetOutputParamFromName(PipeHTOutputParams(APIParamPipeHeatTransferOutputEquivalentInternalId(out)), out.ToString, APIParamPipeHeatTransferOutputType(out))
        Next

        For Each out As APIParamPipeForcesOutput In [Enum].GetValues(GetType(APIParamPipeForcesOutput))
            SetOutputParamFromName(ForceSumOutputParams(APIParamPipeForcesOutputEquivalentInternalId(out)), out.ToString, APIParamPipeForcesOutputType(out))
        Next

        FillPipeOptOutputParams(PipeOptOutputParams)
        FillCostReportOutputParams(CostReportOutputParams)
        FillPipeInternalParams(PipeInternalParams, PipeOutputParams)

        ' Commonly used parameters: all are text shown on the workspace.
        For Each Special As GlobalDeclarations.PipeSpecialParameters In [Enum].GetValues(GetType(GlobalDeclarations.PipeSpecialParameters))
            SetOutputParamFromName(PipeSpecialParams(Special), Special.ToString, GetType(String))
        Next
        SetOutputParamTexts(PipeSpecialParams(GlobalDeclarations.PipeSpecialParameters.TypeSchedule), "Type/Schedule", True)
        For Each Special As GlobalDeclarations.JctSpecialParameters In [Enum].GetValues(GetType(GlobalDeclarations.JctSpecialParameters))
            SetOutputParamFromName(JctSpecialParams(Special), Special.ToString, GetType(String))
        Next

        ' The catalogue's output entries take their names and applicability from these tables, and
        ' the first use of the catalogue above built it from the placeholders: build it again.
        APIParamObjInfos = APIGenerateInfos()

        Exit Sub
ErrHandler:
        HandleError(True, "FillOutputParamTablesFromCatalogue", Err.Number, Err.Description, "Output_Mod")
    End Sub

    ''' <summary>
    ''' A table of UpperBound + 1 placeholders: ID equal to the slot, no units, empty texts and
    ''' DisplayStatus -1, so a slot no parameter fills is never listed.
    ''' </summary>
    Private Function NewOutputParamTable(ByVal UpperBound As Integer, ByVal ObjType As Integer) As OutputParameter()
        Dim Table(UpperBound) As OutputParameter
        Dim i As Integer

        For i = 0 To UpperBound
            Table(i) = New OutputParameter
            With Table(i)
                .ID = i
                .ObjType = ObjType
                .UnitType = -1
                .UsesUnits = False
                .DisplayStatus = -1
                .ArchiveTransient = archivelevelEnum.archivelevelNever
            End With
            SetOutputParamTexts(Table(i), "", True)
        Next i

        Return Table
    End Function

    ''' <summary>Makes the given parameters a table's default columns, in the order given.</summary>
    Private Sub SetAppDefaults(ByVal Table() As OutputParameter, ByVal ParamArray IDs() As Integer)
        For i As Integer = 0 To IDs.Length - 1
            Table(IDs(i)).AppDefault = i + 1
        Next
    End Sub

    ''' <summary>
    ''' Makes a slot a listed parameter named after a catalogue member (split into words). Text
    ''' values carry no units; numeric ones take the unit family their name stands for.
    ''' </summary>
    Private Sub SetOutputParamFromName(ByVal Param As OutputParameter, ByVal MemberName As String, ByVal ValueType As Type, Optional ByVal UnitType As Integer = -2)
        Dim IsText As Boolean = ValueType Is GetType(String)

        If UnitType = -2 Then UnitType = GetOutputParamUnitFamily(MemberName)
        With Param
            .TextOnlyOutput = IsText
            .UnitType = If(IsText, -1, UnitType)
            .UsesUnits = .UnitType >= 0
            .DisplayStatus = 1
            .CanBeSorted = True
            .ArchiveTransient = If(IsText, archivelevelEnum.archivelevelNever, archivelevelEnum.archivelevelAlways)
        End With
        SetOutputParamTexts(Param, SplitOutputParamName(MemberName), IsText)
    End Sub

    ''' <summary>
    ''' Sets the shown texts and their English copies, which the language code restores from.
    ''' </summary>
    Private Sub SetOutputParamTexts(ByVal Param As OutputParameter, ByVal Name As String, ByVal IsText As Boolean)
        With Param
            .OutputCtrlNameENGLISH = Name
            .HeaderTextENGLISH = Name
            .VRTextENGLISH = If(IsText Or Name = "", "", Name & " = ")
            .DescriptionTextENGLISH = Name
            .OutputCtrlName = .OutputCtrlNameENGLISH
            .SetHeaderText(.HeaderTextENGLISH)
            .VRText = .VRTextENGLISH
            .Description = .DescriptionTextENGLISH
        End With
    End Sub

    ''' <summary>
    ''' "VolFlowRateInlet" gives "Vol Flow Rate Inlet", "NPSHMarginAbsolute" gives
    ''' "NPSH Margin Absolute"; an underscore becomes a space.
    ''' </summary>
    Private Function SplitOutputParamName(ByVal MemberName As String) As String
        Dim SB As New System.Text.StringBuilder
        Dim i As Integer
        Dim c As Char

        For i = 0 To MemberName.Length - 1
            c = MemberName(i)
            If c = "_"c Then
                SB.Append(" "c)
                Continue For
            End If
            If i > 0 AndAlso Char.IsUpper(c) Then
                If Char.IsLower(MemberName(i - 1)) Or Char.IsDigit(MemberName(i - 1)) Then
                    SB.Append(" "c)
                ElseIf i > 1 AndAlso Char.IsUpper(MemberName(i - 1)) AndAlso Char.IsUpper(MemberName(i - 2)) AndAlso
                        i + 1 < MemberName.Length AndAlso Char.IsLower(MemberName(i + 1)) Then
                    SB.Append(" "c)
                End If
            End If
            SB.Append(c)
        Next i

        Return SB.ToString
    End Function

    Private Sub FillPipeOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamPipeOutput In [Enum].GetValues(GetType(APIParamPipeOutput))
            SetOutputParamFromName(Table(APIParamPipeOutputEquivalentInternalId(out)), out.ToString, APIParamPipeOutputType(out))
        Next
        ' Default columns: a run's flow and pressures (mass flow, velocity and static pressure in and
        ' out). The data file the catalogue once came from held the defaults; no code names others.
        SetAppDefaults(Table, 4, 5, 6, 8, 9)

        ' Plain labels of the size, schedule and cost parameters, as UpdateOutputParamsForANS
        ' restores them when automated sizing is off.
        SetOutputParamTexts(Table(112), "Nominal Size", True)
        Table(112).SetHeaderText("Pipe Nominal Size")
        Table(112).HeaderTextENGLISH = "Pipe Nominal Size"
        Table(112).Description = "Nominal size of pipe"
        Table(112).DescriptionTextENGLISH = "Nominal size of pipe"
        SetOutputParamTexts(Table(113), "Schedule/Type", True)
        Table(113).SetHeaderText("Pipe Schedule/Type")
        Table(113).HeaderTextENGLISH = "Pipe Schedule/Type"
        Table(113).Description = "Schedule or type of material for pipe"
        Table(113).DescriptionTextENGLISH = "Schedule or type of material for pipe"
        SetOutputParamTexts(Table(121), "Pipe Cost/Value Total", False)
        Table(121).SetHeaderText("Cost/Value")
        Table(121).HeaderTextENGLISH = "Cost/Value"
        Table(121).VRText = "Cost = "
        Table(121).VRTextENGLISH = "Cost="
        Table(121).Description = "Cost or value of the pipe. Preferred units will be used."
        Table(121).DescriptionTextENGLISH = "Cost or value of the pipe. Preferred units will be used."
        Table(121).OutputGroup = 12

        ' IDs the pipe input routine (SolveMod.GetPipeInputVars) reads from the model data.
        For Each InputID As Integer In New Integer() {89, 105, 108, 109, 110, 111, 112, 113, 114, 115, 169, 170, 176}
            Table(InputID).InputType = True
        Next
    End Sub

    Private Sub FillJctOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamJunctionCommonOutput In [Enum].GetValues(GetType(APIParamJunctionCommonOutput))
            SetOutputParamFromName(Table(APIParamJunctionCommonOutputEquivalentInternalId(out)), out.ToString, APIParamJunctionCommonOutputType(out))
        Next
        ' Default columns: static and stagnation pressure in and the flow through the junction.
        SetAppDefaults(Table, 1, 3, 29)

        ' IDs the junction input routine (SolveMod.GetJctInputVars) reads from the model data.
        For Each InputID As Integer In New Integer() {37, 38, 39, 40, 41, 43, 68}
            Table(InputID).InputType = True
        Next
    End Sub

    Private Sub FillPumpSumOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamJunctionPumpOutput In [Enum].GetValues(GetType(APIParamJunctionPumpOutput))
            SetOutputParamFromName(Table(APIParamJunctionPumpOutputEquivalentInternalId(out)), out.ToString, APIParamJunctionPumpOutputType(out))
        Next
    End Sub

    ''' <summary>
    ''' The catalogue covers IDs 1 to 26; 27 to 31 come from valvesumOutputEnum and are numbers
    ''' without units.
    ''' </summary>
    Private Sub FillValveSumOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamJunctionValveOutput In [Enum].GetValues(GetType(APIParamJunctionValveOutput))
            SetOutputParamFromName(Table(APIParamJunctionValveOutputEquivalentInternalId(out)), out.ToString, APIParamJunctionValveOutputType(out))
        Next
        For Each ID As valvesumOutputEnum In New valvesumOutputEnum() {valvesumOutputEnum.valvesumY, valvesumOutputEnum.valvesumXSizing,
                valvesumOutputEnum.valvesumX, valvesumOutputEnum.valvesumXChoked, valvesumOutputEnum.valvesumXTP}
            SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("valvesum")), GetType(Single), -1)
        Next
    End Sub

    Private Sub FillHexSumOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamJunctionHeatExchangerOutput In [Enum].GetValues(GetType(APIParamJunctionHeatExchangerOutput))
            SetOutputParamFromName(Table(APIParamJunctionHeatExchangerOutputEquivalentInternalId(out)), out.ToString, APIParamJunctionHeatExchangerOutputType(out))
        Next
    End Sub

    Private Sub FillTankSumOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamJunctionTankOutput In [Enum].GetValues(GetType(APIParamJunctionTankOutput))
            SetOutputParamFromName(Table(APIParamJunctionTankOutputEquivalentInternalId(out)), out.ToString, APIParamJunctionTankOutputType(out))
        Next
    End Sub

    ''' <summary>
    ''' The catalogue covers IDs 1 to 88; 89 and 90 come from SlurryOutputEnum.
    ''' </summary>
    Private Sub FillSlurryOutputParams(ByVal Table() As OutputParameter)
        For Each out As APIParamPipeSlurryOutput In [Enum].GetValues(GetType(APIParamPipeSlurryOutput))
            SetOutputParamFromName(Table(APIParamPipeSlurryOutputEquivalentInternalId(out)), out.ToString, APIParamPipeSlurryOutputType(out), GetSlurryOutputUnitFamily(out.ToString))
        Next
        For Each ID As SlurryOutputEnum In New SlurryOutputEnum() {SlurryOutputEnum.slurryoutdHwfrictional, SlurryOutputEnum.slurryoutdHmfrictional}
            SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("slurryout")), GetType(Single), GetSlurryOutputUnitFamily("dHw"))
        Next
    End Sub

    ''' <summary>
    ''' Sizing results, from PipeOptOutputEnum. Material, sizes, schedules, link and name are text.
    ''' </summary>
    Private Sub FillPipeOptOutputParams(ByVal Table() As OutputParameter)
        Dim UnitType As Integer

        For Each ID As PipeOptOutputEnum In [Enum].GetValues(GetType(PipeOptOutputEnum))
            Select Case ID
                Case PipeOptOutputEnum.pipeoptoutMaterial, PipeOptOutputEnum.pipeoptoutSize, PipeOptOutputEnum.pipeoptoutSchedule,
                        PipeOptOutputEnum.pipeoptoutLink, PipeOptOutputEnum.pipeoptoutName, PipeOptOutputEnum.pipeoptoutOrigSize,
                        PipeOptOutputEnum.pipeoptoutOrigSchedule
                    SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("pipeoptout")), GetType(String))
                Case Else
                    Select Case ID
                        Case PipeOptOutputEnum.pipeoptoutID, PipeOptOutputEnum.pipeoptoutContID
                            UnitType = 10 'Diameter Units
                        Case PipeOptOutputEnum.pipeoptoutArea
                            UnitType = 1 'Area Units
                        Case PipeOptOutputEnum.pipeoptoutCost, PipeOptOutputEnum.pipeoptoutOrigCost
                            UnitType = 20 'Monetary Units
                        Case PipeOptOutputEnum.pipeoptoutDuctWidth, PipeOptOutputEnum.pipeoptoutDuctHeight,
                                PipeOptOutputEnum.pipeoptoutContDuctWidth, PipeOptOutputEnum.pipeoptoutContDuctHeight
                            UnitType = 0 'Length Units
                        Case Else
                            UnitType = -1
                    End Select
                    SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("pipeoptout")), GetType(Single), UnitType)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Cost report columns, from costreportOutputEnum. The object type and name are text; the
    ''' cost items are money, the rest volume, area and mass.
    ''' </summary>
    Private Sub FillCostReportOutputParams(ByVal Table() As OutputParameter)
        Dim UnitType As Integer

        For Each ID As costreportOutputEnum In [Enum].GetValues(GetType(costreportOutputEnum))
            Select Case ID
                Case costreportOutputEnum.costreportObjType, costreportOutputEnum.costreportObjName
                    SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("costreport")), GetType(String))
                Case Else
                    Select Case ID
                        Case costreportOutputEnum.costreportFlowVolume
                            UnitType = 2 'Volume Units
                        Case costreportOutputEnum.costreportInnerSurface
                            UnitType = 1 'Area Units
                        Case costreportOutputEnum.costreportPipeWeight, costreportOutputEnum.costreportPipeFluidWeight
                            UnitType = 28 'Mass Units
                        Case Else
                            UnitType = 20 'Monetary Units
                    End Select
                    SetOutputParamFromName(Table(ID), ID.ToString.Substring(Len("costreport")), GetType(Single), UnitType)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Internal pipe result columns. 1 to 16 are PipeInternalParamID; 17 to 33 carry the pipe
    ''' output each is built from in SetPipeInternalOutputs, named without its location. Slot 30
    ''' has no source there and stays a placeholder.
    ''' </summary>
    Private Sub FillPipeInternalParams(ByVal Table() As OutputParameter, ByVal PipeTable() As OutputParameter)
        Dim UnitType As Integer
        Dim i As Integer
        Dim Name As String
        ' Pipe output ID each internal parameter from 17 to 33 takes (0 = none).
        Dim PipeSource() As Integer = {1, 4, 93, 96, 86, 81, 80, 71, 21, 20, 19, 18, 168, 0, 174, 123, 125}

        For Each ID As PipeInternalParamID In [Enum].GetValues(GetType(PipeInternalParamID))
            Select Case ID
                Case PipeInternalParamID.FlowRegime
                    SetOutputParamFromName(Table(ID), ID.ToString, GetType(String))
                Case Else
                    Select Case ID
                        Case PipeInternalParamID.SegmentLength
                            UnitType = 0 'Length Units
                        Case PipeInternalParamID.Jm
                            UnitType = 30 'Head Gradient Units
                        Case PipeInternalParamID.VRelative, PipeInternalParamID.RMSVelocity
                            UnitType = 3 'Velocity Units
                        Case Else
                            UnitType = -1
                    End Select
                    SetOutputParamFromName(Table(ID), ID.ToString, GetType(Single), UnitType)
            End Select
        Next

        For i = 17 To 33
            If PipeSource(i - 17) > 0 Then
                With PipeTable(PipeSource(i - 17))
                    Name = .OutputCtrlNameENGLISH
                    For Each Location As String In New String() {" Inlet", " Outlet", " Average"}
                        If Name.EndsWith(Location) Then Name = Name.Substring(0, Name.Length - Location.Length)
                    Next
                    SetOutputParamFromName(Table(i), Name.Replace(" ", ""), If(.TextOnlyOutput, GetType(String), GetType(Single)), .UnitType)
                End With
            End If
        Next i
    End Sub

    ''' <summary>
    ''' The unit family (index into Units_Mod.UnitFamily, -1 for none) that an output catalogue
    ''' member's name stands for. The first rule that matches wins.
    ''' </summary>
    Private Function GetOutputParamUnitFamily(ByVal Name As String) As Integer
        If Name.Contains("Fraction") Then Return -1 'composition lists
        If Name.Contains("Percent") Or Name.Contains("Pct") Or Name.EndsWith("Eff") Or Name = "Speed" Then Return 22 'Percent/Fractional
        If Name.Contains("Accumulated") Or Name.Contains("Integrated") Or Name.EndsWith("Acc") Then
            If Name.Contains("Mass") Then Return 28 'Mass
            If Name.Contains("Vol") Then Return 2 'Volume
            Return 29 'Energy
        End If
        If Name.Contains("Time") Then Return 24 'Time
        If Name.Contains("Cost") Then Return 20 'Monetary
        If Name.Contains("SoundPower") Then Return 44 'Sound Power Level
        If Name.Contains("PressureGradient") Then Return 13 'Pressure Gradient
        If Name.Contains("HeadGradient") Then Return 30 'Head Gradient
        If Name.Contains("PressureLoss") Or Name.Contains("PressureDrop") Or Name.Contains("VaporPressureMargin") Or
                Name = "DP" Or Name = "DPo" Then Return 11 'Pressure Differential
        If Name.Contains("VaporPressure") Then Return 12 'Pressure Absolute
        If Name.Contains("Pressure") Or Name.StartsWith("PStatic") Or Name.StartsWith("PStag") Then Return 6 'Pressure
        If Name.Contains("Gradeline") Or Name.Contains("Egl") Or Name.Contains("EGL") Or Name.Contains("Hgl") Or Name.Contains("HGL") Or
                Name.Contains("Head") Or Name.Contains("Elev") Or Name.Contains("Length") Or Name.Contains("Depth") Or
                Name.Contains("Submergence") Or Name.Contains("Height") Or Name = "DH" Or Name = "NPSHA" Or Name = "NPSHR" Or
                Name = "NPSHMarginAbsolute" Then Return 0 'Length
        If Name.Contains("Diameter") Then Return 10 'Diameter
        If Name.Contains("TemperatureLoss") Or Name.Contains("TemperatureSuperheat") Or Name = "DToLoss" Or Name = "DTLoss" Or
                Name = "LMTD" Then Return 26 'Temperature Differential
        If Name.Contains("Temp") Or Name = "TOut" Or Name = "TIn" Or Name = "ToOut" Or Name = "ToIn" Then Return 7 'Temperature
        If Name.Contains("Enthalpy") Then Return 21 'Enthalpy
        If Name.Contains("SpecificVolume") Then Return 34 'Specific Volume
        If Name.Contains("SpecificHeat") Then Return 16 'Specific Heat
        If Name.Contains("Density") Or Name.StartsWith("Rho") Then Return 8 'Density
        If Name.Contains("Viscosity") Then Return 19 'Viscosity
        If Name.Contains("Conductivity") Then Return 15 'Conductivity
        If Name.Contains("HeatRate") Then Return 25 'Heat Rate
        If Name.Contains("HeatFlux") Then Return 14 'Heat Flux
        If Name.Contains("ConvectionCoe") Or Name = "OverallU" Then Return 17 'Convection Coefficient
        If Name.Contains("ResistanceWall") Then Return 23 'Thermal Resistance
        If Name.Contains("Resistance") Then Return 18 'Resistance
        If Name.Contains("Vel") Or Name.Contains("Wavespeed") Then Return 3 'Velocity
        If Name.Contains("VolFlow") Or Name.Contains("VolumeFlow") Or Name.Contains("VolumetricFlow") Or Name = "BEP" Or
                Name.StartsWith("AOR") Or Name.StartsWith("POR") Then Return 4 'Volumetric Flow Rate
        If Name.Contains("MassFlow") Or Name = "BEPMass" Then Return 5 'Mass Flow Rate
        If Name.Contains("Area") Then Return 1 'Area
        If Name.Contains("Volume") Then Return 2 'Volume
        If Name.Contains("Mass") Then Return 28 'Mass
        If Name.Contains("Power") Then Return 9 'Power
        If Name.Contains("Force") Or Name = "RMS" Or Name = "PeaktoPeak" Then Return 36 'Force
        If Name = "Cv" Or Name = "CvEstimated" Then Return 31 'Valve Cv
        If Name = "Kv" Or Name = "KvEstimated" Then Return 40 'Valve Kv
        Return -1
    End Function

    ''' <summary>
    ''' Unit family of a slurry output. The short names follow the comments of
    ''' APIParamPipeSlurryOutput: I and J are head per length, dP pressure per length, d particle or
    ''' pipe diameters, C and X concentrations or fractions.
    ''' </summary>
    Private Function GetSlurryOutputUnitFamily(ByVal Name As String) As Integer
        Select Case Name
            Case "Cv", "Cm", "CCA", "CCA95", "HomogeneousCv", "HeterogeneousCv", "Xf", "Xp", "Xh", "Xs"
                Return 22 'Percent/Fractional
            Case "RhoMix", "RhoSolid", "RhoFluid", "HomogeneousDensity"
                Return 8 'Density
            Case "Iw", "Im", "Jm", "dHw", "dHm", "ImIw", "ImMin", "JmStandard", "i1", "i2", "i3", "i4", "j1", "j2", "j3", "j4",
                    "Homogeneousi", "Heterogeneousi"
                Return 30 'Head Gradient
            Case "dPw", "dPm", "dPm1", "dPm2", "dPm3", "dPm4"
                Return 13 'Pressure Gradient
            Case "ViscMix", "ViscFluid", "HomogeneousViscosity"
                Return 19 'Viscosity
            Case "V50", "Vt50", "Vsm50", "Velocity", "VMin", "VStandard", "Vs", "V1", "V2", "V50h", "V50s", "Vsmh", "Vsms"
                Return 3 'Velocity
            Case "d50", "d85", "d95", "PipeDia", "d50p", "d50h", "d50s", "ds"
                Return 10 'Diameter
            Case "Mdot", "MdotSolids", "MdotLiquid", "MdotMin", "MdotStandard"
                Return 5 'Mass Flow Rate
            Case "Q", "QSolids", "QLiquid", "QMin", "QStandard"
                Return 4 'Volumetric Flow Rate
            Case "Angle", "BetaAngle"
                Return 37 'Angle
            Case "SEC"
                Return 38 'SEC
            Case "tau"
                Return 6 'Pressure
            Case Else
                Return -1
        End Select
    End Function

End Module
