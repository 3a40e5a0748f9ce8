' Fills the system fluid properties, solver control settings, non-Newtonian K-correction flags,
' unit preferences and workspace drawing preferences with fixed starting values. It also holds
' helpers that react to model edits, detach a deleted pipe from its junctions, choose a combo box
' unit and print junction and pipe tables to debug output. LoadSysDataDefaults calls
' LoadSystemDataATKFPrefDefaults, which in turn calls GetNonNewtonianJctApplyDefault to build a
' junction-type bit mask. SetModelDefinedStatus calls ModelChangeEffect, which clears output
' windows and updates the save, change and defined flags. The routines share module-level state
' such as ParameterData, WorkspacePref, FORMMDI(3), JctObj and PipeObj.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports DXSpreadsheet = DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports System.Math
Imports System.Security.Cryptography
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports AFT.Base.Common
Imports AFT.Base.Physics.Thermo

Partial Module ComponentData

#Region "Friend Subs"


    ''' <summary>
    ''' Resets the passed SystemProperties in place through ByRef. Unit strings start as "None" and
    ''' the project fluid list holds only a placeholder, while NumberOfProjectFluids stays 0 so that
    ''' placeholder is not counted as a real fluid.
    ''' </summary>
    Friend Sub LoadSysDataDefaults(ByRef LocalUDT As SystemProperties)

        LocalUDT.NumberOfProjectFluids = 0

        ' ReDim without Preserve discards any fluids already present; slot 0 is left empty and the
        ' placeholder lives at index 1.
        ReDim LocalUDT.ProjectFluid(1)
        LocalUDT.ProjectFluid(1) = New Fluid
        LocalUDT.ProjectFluid(1).FluidType = PresetFluidTypeEnum.fluidCustom
        LocalUDT.ProjectFluid(1).FluidName = "None"

        LocalUDT.TemperatureUnits = "None"
        LocalUDT.PressureUnits = "None"
        LocalUDT.DensityUnits = "None"

        LocalUDT.ViscosityUnits = "None"
        LocalUDT.BulkModulusUnits = "None"
        LocalUDT.VaporPressureUnits = "None"
        LocalUDT.DatabaseSource = FluidDatabase.RENVEVIAStandard
        LocalUDT.InterpolationAccuracy = FluidAccuracyEnum.LowAccuracy
        LocalUDT.StateModel = StateModelEnum.StateModelRedlichKwong
        LocalUDT.EnthalpyModel = EnthalpyModelEnum.EnthalpyModelGeneralized
        LocalUDT.GammaAccuracy = 1
        LocalUDT.GammaSource = 0
        LocalUDT.GammaUser = 0
        LocalUDT.CompressibilityFactorUser = 0
        LocalUDT.SonicSpeedAccuracy = CompressibleFlow.AccuracyEnum.Detailed
        LocalUDT.FractionUnitsType = FractionType.Percent
        LocalUDT.AmbientPressure = 1.0#
        LocalUDT.AmbientPressureUnits = "atm"
        LocalUDT.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure
        LocalUDT.AmbientPressSubZeroDensityUnits = "None"
        LocalUDT.AmbientPressureTable = New RawDataSet
        ' This must come after AmbientPressure and AmbientPressureUnits are assigned, or the
        ' conversion would read the old values; it turns the 1 atm default into psia.
        LocalUDT.PAmbientPSIA = ConvertPressure(LocalUDT.AmbientPressure, LocalUDT.AmbientPressureUnits, "psia", -1)

        LocalUDT.AmbientPressSubZeroDenity_Lbm_p_ft3 = 0
        LocalUDT.AccelerationSource = accelSourceEnum.accelGravity
        LocalUDT.Gravity = 1
        LocalUDT.SlurryType = slrSlurryTypeEnum.slurrytypeNotSet
        LocalUDT.SlurryCalcMethod = CodeBase.slurrycalcEnum.slurrycalcDetailed

        ' Reynolds numbers 2300 and 4000 mark the limits of laminar and turbulent flow, with
        ' transitional flow between them.
        LocalUDT.ReTransLam = 2300
        LocalUDT.ReTransTurb = 4000

        ' A new ViscosityModel object is created here, so any object held before is replaced
        ' rather than changed.
        LocalUDT.ViscosityData = Nothing
        LocalUDT.ViscosityData = New ViscosityModel
        LocalUDT.ViscosityData.ChB = ViscosityModelEnum.ViscosityModelWater
        ' Fills the K-correction fields in the same SystemProperties, including the junction mask
        ' from GetNonNewtonianJctApplyDefault.
        LoadSystemDataATKFPrefDefaults(LocalUDT)

        LocalUDT.AltLossFactorMethod_DEAD = alternateLossMethodEnum.alternateLossMethodNone
        LocalUDT.ChempakPhase = 0 'Default is gas

        ' Standard conditions are 60 deg. F and 14.696 psia, each stored with its own unit string.
        LocalUDT.STPTemperature = 60
        LocalUDT.STPTemperatureUnits = "deg. F"
        LocalUDT.STPPressure = 14.696#
        LocalUDT.STPPressureUnits = "psia"

    End Sub
    ''' <summary>
    ''' Builds an integer bit mask over junction type codes 1 to 29, which fits in a 32-bit Integer.
    ''' A type gets its bit only if IsJctTypeValidForApp accepts it and it is not listed in any
    ''' Case. Every listed Case runs no code, whatever its comment says, so those bits stay clear.
    ''' For example, a valid type 1 turns on bit 1, but type 11 leaves its bit at 0.
    ''' </summary>
    Friend Function GetNonNewtonianJctApplyDefault() As Integer
        Dim returnVal As Integer = 0
        Dim jj As Integer
        For jj = 1 To 29
            If IsJctTypeValidForApp(jj) Then
                Select Case jj
                    Case 8, 10, 12, 13, 14, 15, 16, 17, 20, 27
                        'apply = false
                    Case 11, 18, 19
                        'apply = True
                    Case 22, 23, 25
                        'apply = True
                    Case 28
                        'apply = true
                    Case 9
                        'apply false
                    Case Else
                        ' Turns on position jj in returnVal through CommonNumbers.PutBit.
                        CommonNumbers.PutBit(1, jj, returnVal)
                End Select
            End If
        Next
        Return returnVal
    End Function
    ''' <summary>
    ''' Fills the passed SolutionInfo in place. When CheckingForAnalysisSetup is True, the
    ''' automated-sizing branch is skipped, so the iteration limits match the ordinary defaults even
    ''' if sizing is in use.
    ''' </summary>
    Friend Sub LoadSolutionCtrlPrefDefaults(ByRef LocalUDT As SolutionInfo, Optional ByVal CheckingForAnalysisSetup As Boolean = False)
        LocalUDT.MatrixMethod = 0
        LocalUDT.MaxIterBetweenFlowChangeLowering = 100
        LocalUDT.PressureType = ToleranceCriteriaEnum.Absolute
        ' The absolute tolerance kinds are copied from ParameterData, so the result depends on
        ' whatever preferences are loaded at call time.
        LocalUDT.AbsPressureType = ParameterData.PressureType
        LocalUDT.RelPressure = 0.0001
        LocalUDT.PressureUnits = "None"
        LocalUDT.UseExhaustivePressureTolerance = True
        LocalUDT.TemperatureEnthalpyType = ToleranceCriteriaEnum.Absolute
        LocalUDT.RelTemperatureEnthalpy = 0.0001
        LocalUDT.TemperatureEnthalpyUnits = "None"
        LocalUDT.FlowType = ToleranceCriteriaEnum.Absolute
        LocalUDT.AbsFlowType = ParameterData.FlowType
        LocalUDT.RelFlow = 0.0001
        LocalUDT.FlowUnits = "None"
        LocalUDT.ConcentrationType = ToleranceCriteriaEnum.Absolute
        LocalUDT.RelConcentration = 0.0001
        LocalUDT.ConcentrationUnits = "None"
        'set relaxation to default weighting 
        LocalUDT.RelaxationType = relaxationtypeEnum.relaxationtypeDefault
        LocalUDT.FlowRelaxation = 1.0#
        LocalUDT.PressureRelaxation = 1.0#


        'This is the logic that sets the max iterations to an exhaustive solution if the
        'program is doing automated sizing.  Otherwise, the iterations are set to the same
        'default value that has always existed.

        If IsAutomatedSizingUsedAny() And CheckingForAnalysisSetup = False Then
            ' With automated sizing in use, the run may go to 1,000,000 iterations but gives up
            ' after 200 iterations without progress.
            LocalUDT.MaxIterations = 1000000
            LocalUDT.SolverNonProgressIterations = 200
        Else
            ' Without sizing, the limit is 50,000 iterations, and the non-progress count is set so
            ' high that it does not stop the run in practice.
            LocalUDT.MaxIterations = 50000
            LocalUDT.SolverNonProgressIterations = 100000000 'This is a very large number
        End If


        LocalUDT.KeepHistory = 0
        LocalUDT.EnergyBalance = True
        LocalUDT.FlowBalance = True
        LocalUDT.ConcentrationBalance = True
        LocalUDT.Max_Local_Iterations = 500
        LocalUDT.MaxLocalIterationRetries = 3
        LocalUDT.NumInternalSectionsForSimpliedMethods = 10
        LocalUDT.ToleranceOnLocalIteration = 50.0#

        LocalUDT.UseRecommendedMethod = True
        LocalUDT.SolutionMethod = 5
        LocalUDT.MachSize = 0.01
        LocalUDT.LengthSegments = 2
        LocalUDT.LengthSegmentUnits = "None"
        LocalUDT.IsothermalTemperatureUnits = "None"
        LocalUDT.IsothermalTemperature = 0.0
        LocalUDT.UsePipeIsothermalWhenAvailable = False
        LocalUDT.UseLumpedMethodToInitialize = False

        ' These limits are read in the unit strings set just before them, deg. R for temperature
        ' and psia for pressure.
        LocalUDT.MaxMinTemperatureLimitUnits = "deg. R"
        LocalUDT.MaxTemperatureLimit = 10000.0
        LocalUDT.MinTemperatureLimit = 0.00001

        LocalUDT.MaxMinPressureLimitUnits = "psia"
        LocalUDT.MaxPressureLimit = 100000.0
        LocalUDT.MinPressureLimit = 0.001

        LocalUDT.VsmMultiplier = 2.0
        LocalUDT.NumPipeThermSections = 10
        LocalUDT.NumHEXThermSections = 10
        LocalUDT.CheckRelaxResistance = True
        LocalUDT.ResistanceTol = 1.0E-03
        LocalUDT.DisableEnthalpyMatchLogic = False
        LocalUDT.UseImprovedStagStaticMethod = False
        LocalUDT.PressureMinAllowed = 0.0001

        LocalUDT.KnownCvxTTurbulentTolerance = 0.00001

    End Sub
    ''' <summary>
    ''' Clears KCorrectForNonnewtonian and then turns on bits 1 through 4 one at a time;
    ''' CInteger(ToSTR(1), False) turns the text "1" back into the value 1 that PutBit receives.
    ''' </summary>
    Friend Sub LoadSystemDataATKFPrefDefaults(ByRef LocalUDT As SystemProperties)
        LocalUDT.KCorrectForNonnewtonian = 0
        CommonNumbers.PutBit(CInteger(ToSTR(1), False), 1, LocalUDT.KCorrectForNonnewtonian)
        CommonNumbers.PutBit(CInteger(ToSTR(1), False), 2, LocalUDT.KCorrectForNonnewtonian)
        CommonNumbers.PutBit(CInteger(ToSTR(1), False), 3, LocalUDT.KCorrectForNonnewtonian)
        CommonNumbers.PutBit(CInteger(ToSTR(1), False), 4, LocalUDT.KCorrectForNonnewtonian)
        ' The junction types the correction applies to come from the default mask of valid,
        ' unlisted junction types.
        LocalUDT.KCorrectForNonnewtonianJctsUsed = GetNonNewtonianJctApplyDefault()
        LocalUDT.UseATKFInTurbulent = False  'off by default
        LocalUDT.KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF
        LocalUDT.ATKFMethod = ATKFMethodEnum.atkfImproved
        LocalUDT.KCorrectForNonnewtonianApplied = False
    End Sub

    ''' <summary>
    ''' Resets the unit system in ParameterData to 0 with SIDefault off and clears the industry
    ''' list. Each preferred unit then comes from GetDefaultUnits for that system. Every unit in
    ''' each family gets its own name as its alternate name and US customary as its source.
    ''' </summary>
    Friend Sub LoadUnitPrefDefaults()
        Dim jj As Integer
        Dim IND As Integer

        ParameterData.UnitSystem = 0
        ParameterData.SIDefault = False
        ParameterData.UnitFilter = unitcommonlevelEnum.unitcommonlevelComplete 'Set to complete so that all unit types come into view
        ParameterData.UnitIndustries = New List(Of Integer)()

        ' The upper bound is inclusive, so PreferredUnits must hold at least UnitTypesLastItem + 1
        ' entries.
        For jj = 0 To UnitTypesLastItem
            ParameterData.PreferredUnits(jj) = GetDefaultUnits(jj, ParameterData.UnitSystem, ParameterData.SIDefault)
        Next

        For Each Family As UnitFamily_Cls In UnitFamily
            IND = Family.NumUnits

            ' Units in a family are indexed from 1 to NumUnits; index 0 is not visited.
            For jj = 1 To IND
                Family.UnitType(jj).AlternateUnit = Family.UnitType(jj).Name
                Family.UnitType(jj).Source = UnitSourceEnum.UnitSourceUSCustomary
                ' Units marked unavailable keep that status, and all the others become active.
                If Family.UnitType(jj).Status <> UnitStatusEnum.unitstatusUnavailable Then Family.UnitType(jj).Status = UnitStatusEnum.unitstatusActive
            Next
        Next

    End Sub


    ''' <summary>
    ''' Fills WorkspacePref with default colors, grid, symbols and label settings, then pushes the
    ''' grid, snap and orthogonal states to the workspace through SetShowGrid, SetSnapToState and
    ''' SetOrthogonalState. When the startup debug flag is set, progress lines trace each stage in
    ''' the debug file.
    ''' </summary>
    Friend Sub LoadWorkspacePrefDefaults()

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("In LoadWorkspacePrefDefaults", 0, "", 8, 0, False)

        If EXE_Mode Then
            ' In EXE_Mode a failing line is skipped and execution continues, so one bad setting
            ' does not stop the rest of the defaults from loading.
            On Error Resume Next
        End If

        With WorkspacePref
            .JctLabelColor = ColorTranslator.FromOle(0)
            .PipeLabelColor = ColorTranslator.FromOle(0)
            .PipeColor = ColorTranslator.FromOle(8421504)

            .SelectColor = ColorTranslator.FromOle(255)
            .WorkspaceBaseColor = ColorTranslator.FromOle(16777215)
            ' Every nested workspace level and the optimized workspace start with the same color
            ' as the base workspace.
            .WorkspaceChildColor = .WorkspaceBaseColor
            .WorkspaceGrandChildColor = .WorkspaceBaseColor
            .WorkspaceGen3Color = .WorkspaceBaseColor
            .WorkspaceGen4Color = .WorkspaceBaseColor
            .WorkspaceOptimizedColor = .WorkspaceBaseColor
            .UndefinedColor = ColorTranslator.FromOle(255)

            .ClosedJctColor = ColorTranslator.FromOle(255)

            .GridColor = ColorTranslator.FromOle(16777088)


            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done setting colors", 0, "", 8, 0, False)

            ' For these Integer flags, -1 matches the value of True in Visual Basic, and 0 matches
            ' False.
            .SnapToGrid = -1
            .GridSizeIndex = 2
            .GridLineStyle = -1
            .ShowGrid = False
            ' ShowGrid and SnapToGrid are assigned first, so the following calls apply the new
            ' values rather than the old ones.
            SetShowGrid(.ShowGrid, True)
            SetSnapToState(.SnapToGrid)

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done showing the grid", 0, "", 8, 0, False)

            .JunctionIconSize = 100
            ' The workspace font is copied from FORMWorkspace, so that form must already exist
            ' when this runs.
            .WkspFont = FORMWorkspace.Font


            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Font Name = " + .WkspFont.Name, 0, "", 8, 0, False)
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done setting fonts", 0, "", 8, 0, False)

            .UseFlowSymbols = -1
            .InflowSymbol = "v"c
            .OutflowSymbol = "^"c
            .PipeLineThickness = 3
            .ClosedPipeStyle = Drawing2D.DashStyle.Dot
            .VaryThickness = 0
            ' The maximum starts very low and the minimum very high, so any real diameter lies
            ' between the two starting values.
            .MaxDiameter = -999999.0
            .MinDiameter = 999999.0
            .UseClosedSymbols = -1
            .ShowClosedJctBorder = -1
            .ClosedPipeSymbol = "X"c
            .ClosedJctSymbol = "X"c
            .PipeFittingSymbol = "&"c
            .TransientSpecialConditionSymbol = "#"c
            .TransientExistsSymbol = "T"c
            .GSCVariable = "V"c
            .GSCGoal = "G"c

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done setting symbols", 0, "", 8, 0, False)

            .ReverseCTRL = -1
            .UseShiftForLabelDrags = 0
            .ShowNameNum = 1
            .JctLabelLoc = 0
            .JctIconStyle = JctIconStyleEnum.jcticonstyleTransparent
            .AutoIncPipeLabel = 1
            .AutoIncJctLabel = 1
            .ArrowsOnPipes = 150
            .ReverseSelectBehavior = -1
            .Popup = True
            .AutoAdjust = True
            .BackgroundPictureScaling = 1.0

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Done setting other defaults", 0, "", 8, 0, False)

            .PipeDrawMode = PipeDrawModeEnum.Line
            ' The pipe draw mode is set to plain lines before the orthogonal state is turned off
            ' through SetOrthogonalState.
            SetOrthogonalState(False, True)

            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("Back from SetOrthogonalState", 0, "", 8, 0, False)
        End With

    End Sub

    ''' <summary>
    ''' Clears the output windows unless clearing is suppressed, an import is running, or tee
    ''' auto-arrange or its background orientation worker is busy. UserCancel is passed by reference
    ''' into ClearOutputWindows, and if it comes back True nothing else changes. Otherwise the model
    ''' is marked unsaved and WorkspaceChangeFlag is raised.
    ''' </summary>
    Public Sub ModelChangeEffect(ByRef ClearDefinedCheck As Integer, Optional ByRef ConfirmOutputClear As Boolean = False, Optional ByRef UserCancel As Boolean = False)
        If Not SuppressClearOutput And Not IsImportInProgress And Not Graphics.SolvingTeeAutoArrange And Not Graphics.TeeWyeAutoOrientBackgroundWorker.IsBusy Then
            Graphics.ClearOutputWindows(False, True, ConfirmOutputClear, UserCancel, False)
        End If

        If Not UserCancel Then
            ' An existing "erase output required" state is kept, because it must not be downgraded
            ' to the weaker not-saved state.
            If Not (ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired) Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            If ClearDefinedCheck = -1 Then
                ' Only a ClearDefinedCheck of -1 checks for connection changes; a change clears
                ' the model-defined flag FORMMDI(3).
                If WorkspaceComparer.DidConnectionsChange(False, False, False) Then FORMMDI(3) = False
            End If
            WorkspaceChangeFlag = True
        End If
    End Sub

    ''' <summary>
    ''' For each junction index from 1 to MaxJctIndex, writes one debug line with the index, tag,
    ''' pipe count and connected pipe numbers. It then writes each pipe's tag followed by its
    ''' upstream and downstream junction labels.
    ''' </summary>
    Sub PrintConnections()
        Dim ii As Integer
        Dim kk As Integer
        Dim jj As Integer

        Dim Jct As JunctionCommon

        For ii = 1 To MaxJctIndex
            Jct = JctObj(ii)

            Debug.Write("J" + ToSTR(ii) + " Tg=" + ToSTR(Jct.Number) + " #=" + ToSTR(Jct.NumberOfPipes))

            For kk = 1 To Jct.NumberOfPipes
                jj = 0
                jj = Jct.PipeNumber(kk)
                Debug.Write(jj)
            Next

            Jct = Nothing
            Debug.Print(" ")
        Next

        For jj = 1 To MaxPipeIndex
            Debug.Print("P" + ToSTR(jj) + " Tg=" + ToSTR(PipeObj(jj).Number) + CStr(PipeObj(jj).UpstreamJctLabel) + CStr(PipeObj(jj).DownstreamJctLabel))
        Next
    End Sub

    ''' <summary>
    ''' Prints a fixed-width debug table in which each numeric column is padded to five characters.
    ''' When ImageIndex is not positive, "N/A" is appended after the image value.
    ''' </summary>
    Sub printjctinfo()
        Dim ii As Integer
        Dim Js As String

        Debug.Print("Number of Junction = " + CStr(MaxJctIndex))
        Debug.Print("Number of Images = " + CStr(MaxImageIndex))
        Debug.Print("  Jct  Tag  Image ImgTag ShowWsp   #Con")
        For ii = 1 To MaxJctIndex

            Js = ii.ToString.PadLeft(5)
            Js = Js + JctObj(ii).Number.ToString.PadLeft(5)
            Js = Js + JctObj(ii).ImageIndex.ToString.PadLeft(5)
            If JctObj(ii).ImageIndex > 0 Then
            Else
                Js = Js + "    N/A "
            End If
            Js = Js + "  "
            Js = Js + JctObj(ii).ShowOnWorkspace.ToString.PadLeft(5)
            Js = Js + "   "
            Js = Js + JctObj(ii).NumberOfPipes.ToString.PadLeft(5)
            Debug.Print(Js)
        Next

    End Sub

    ''' <summary>
    ''' Finds the junction at each end of the pipe by its tag and removes the pipe number from it.
    ''' An end whose tag gives an index of 0 or less is skipped, so a pipe with an unconnected end
    ''' is still handled. The value returned by RemovePipe is not used.
    ''' </summary>
    Sub RemovePipeConnections(ByRef PipeIndex As Integer) 'This routine removes the pipe from its connected junctions, for when a pipe is being deleted.

        Dim jctpt As Integer

        Dim pipept As Integer
        Dim pipept2 As Integer
        Dim Js As JunctionCommon
        Dim PipeK As Pipe_Cls

        PipeK = (PipeObj(PipeIndex))
        pipept = jctIndexFromTag(PipeK.UpstreamJctLabel)
        If pipept > 0 Then
            Js = JctObj(pipept)
            With PipeK
                jctpt = Js.RemovePipe(.Number, False, False)
            End With

        End If

        pipept2 = jctIndexFromTag(PipeK.DownstreamJctLabel)
        If pipept2 > 0 Then
            Js = JctObj(pipept2)
            With PipeK
                jctpt = Js.RemovePipe(.Number, False, False)
            End With
        End If

        PipeK = Nothing

    End Sub

    ''' <summary>
    ''' Tries InputUnits first, then preferred unit 0, then preferred unit 6, and stops at the first
    ''' one Change_ComboBox_ListIndex accepts. If none of them is accepted, the routine ends without
    ''' doing anything more.
    ''' </summary>
    Sub SetListIndexToUnits(ByRef ListBox As RENVEVIAComboBox, ByRef InputUnits As String)

        'find if listbox has a pressure unit, property name = InputUnits
        If Change_ComboBox_ListIndex(ListBox, InputUnits, False, False, False) Then Exit Sub

        If Change_ComboBox_ListIndex(ListBox, ParameterData.PreferredUnits(0), False, False, False) Then Exit Sub

        If Change_ComboBox_ListIndex(ListBox, ParameterData.PreferredUnits(6), False, False, False) Then Exit Sub

    End Sub
    ''' <summary>
    ''' This is the same fallback order for UnitComboBox, so both overloads must be changed
    ''' together.
    ''' </summary>
    Sub SetListIndexToUnits(ByRef ListBox As UnitComboBox, ByRef InputUnits As String)

        'find if listbox has a pressure unit, property name = InputUnits
        If Change_ComboBox_ListIndex(ListBox, InputUnits, False, False, False) Then Exit Sub

        If Change_ComboBox_ListIndex(ListBox, ParameterData.PreferredUnits(0), False, False, False) Then Exit Sub

        If Change_ComboBox_ListIndex(ListBox, ParameterData.PreferredUnits(6), False, False, False) Then Exit Sub

    End Sub

    ''' <summary>
    ''' An OneOrAll of 0 recomputes the defined status from every object in the workspace.
    ''' Otherwise, for a model that is already defined, ModelChangeEffect(-1) may clear the status
    ''' when connections changed; for a model that is not defined, ModelChangeEffect(0) skips that
    ''' check.
    ''' </summary>
    Friend Sub SetModelDefinedStatus(ByRef OneOrAll As Integer, ByRef CurrentObjDefined As Boolean)
        'sets the defined status for data defining (toolbar, etc) for the delete of an object.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If OneOrAll = 0 Then ' OneOrAll = 0 means check the whole Workspace
            FORMMDI(3) = AreAllObjDefined()

        Else

            If FORMMDI(3) Then
                ModelChangeEffect(-1, False, False)
                ' If the current object is defined, the defined status is set back to True after
                ' ModelChangeEffect may have cleared it.
                If CurrentObjDefined Then
                    FORMMDI(3) = True
                End If
            Else
                ModelChangeEffect(0, False, False)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when XTSEnabled is set, and False in every other case.
    ''' </summary>
    Friend Function ShowTransientFeatures() As Boolean
        If XTSEnabled Then Return True

        Return False
    End Function
#End Region

End Module
