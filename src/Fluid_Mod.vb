' Provides the fluid helpers for a project: display text for model enums and the combo boxes that
' list them, a bridge to the native steam-property routine, lookups and edits on
' SystemData.ProjectFluid, and a loader that fills ChempakFluid from two random-access data files.
' Fluid list entries are keyed by six-character strings built by MixKey, with an identifier number
' appended after the sixth character; SysPropFluidType, SysPropGetMixNum and SysPropGetIR read
' those keys back, and IsFluidInChempakList and SearchChempak rely on them. Project fluids are
' stored 1-based in SystemData.ProjectFluid with NumberOfProjectFluids as the count, and pipes
' refer to them through PipeObj(...).FluidIndex, so FindProjectFluidIndex and
' RemoveFluidFromProject have to keep the two in step.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Module Fluid_Mod

    'Chempak mixture data
    '--------------------------------------
    Friend Class CCPMixture
        ''' <summary>
        ''' Component name as it appears in the fluid database; IsMixtureDifferent and GetFluidAlias
        ''' compare it by exact string equality.
        ''' </summary>
        Friend Fluidname As String
        ''' <summary>
        ''' Returned by GetFluidAlias in place of Fluidname when a mixture component matches.
        ''' </summary>
        Friend FluidNameAlias As String 'Name of fluid within Arrow project (internal only)
        ''' <summary>
        ''' Component identifier number, the same Long that SysPropGetIR extracts from a list item
        ''' key.
        ''' </summary>
        Friend Fluid_IR As Long
        ''' <summary>
        ''' Component fraction; IsMixtureDifferent compares it with exact equality, so fractions
        ''' that differ only by rounding count as different mixtures.
        ''' </summary>
        Friend MixtureFraction As Single

    End Class

    ''' <summary>
    ''' Narrows which phase the steam calculation may return; SteamCalcProp derives it from the
    ''' phase requested by the caller or from SystemData.ChempakPhase.
    ''' </summary>
    Friend Enum allowphaseEnum
        allowphaseAny
        allowphaseLiquidOnly
        allowphaseVaporOnly
    End Enum

    ''' <summary>
    ''' These three codes have the same values as the RPFLUID_ codes below, so a code taken from one
    ''' set can be tested against the other.
    ''' </summary>
    Friend Const CPFLUID_PURE As Integer = 0
    Friend Const CPFLUID_MIX_PARENT As Integer = 1
    Friend Const CPFLUID_MIX_CHILD As Integer = 2

    ''' <summary>
    ''' Passed to MixKey and returned by SysPropFluidType to mark the kind of entry a six-character
    ''' key stands for.
    ''' </summary>
    Friend Const RPFLUID_PURE As Integer = 0
    Friend Const RPFLUID_MIX_PARENT As Integer = 1
    Friend Const RPFLUID_MIX_CHILD As Integer = 2

    <DllImport("stmclc32.dll", EntryPoint:="_STMCALC@20", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Friend Function StmCalc(ByRef i As Integer, ByRef j As Integer, ByRef k As Integer, ByRef L As Double, ByRef M As Double) As Double  'VB6 declaration.
    End Function

    ''' <summary>
    ''' Each member is shown in the UI through WaspGradientCalcTypeText and
    ''' Load_WaspGradientCalcType_Text.
    ''' </summary>
    Friend Enum WaspGradientCalcMethod
        WaspDurand
        LiuDezhong
        FeiXiangjun
    End Enum

    ''' <summary>
    ''' Each member is shown in the UI through WaspSedimentationTypeText and
    ''' Load_WaspSedimentationType_Text.
    ''' </summary>
    Friend Enum WaspSedimentationVelocityModel
        LiuDezhong
        RubyZanke
    End Enum

    ''' <summary>
    ''' Each member is shown in the UI through WaspViscosityTypeText and
    ''' Load_WaspViscosityType_Text.
    ''' </summary>
    Friend Enum WaspViscType
        FeiXiangjunCoal
        FeiXiangjunMineral
        Thomas
    End Enum

    ''' <summary>
    ''' Values below zero describe single-phase states; phaseSaturatedLiquid takes the implicit
    ''' value 0, phaseSaturatedVapor 1 and phaseSaturated 2. SteamCalcProp compares its integer
    ''' ForceToPhase argument against these values.
    ''' </summary>
    Friend Enum phaseEnum    'User will specify the phase to a singe phase.
        phaseSupercritical = -3  'The idea of super-heated and sub-cooled used for single phase validation when the state is actually saturated.
        phaseSuperheated = -2
        phaseSubcooled = -1
        phaseSaturatedLiquid
        phaseSaturatedVapor
        phaseSaturated     'Only valid for mixtures -- need to return P, T, and QUALITY
    End Enum

    ''' <summary>
    ''' Property codes handed to the native steam routine as integers, so the numbering must not
    ''' change.
    ''' </summary>
    Friend Enum stmcalcPropEnum
        stmcalcPressure = 1
        stmcalcTemperature = 2
        stmcalcEnthalpy = 3
        stmcalcDensity = 4
        stmcalcSpecificVolume = 5
        stmcalcEntropy = 6
        stmcalcInternalEnergy = 7
        stmcalcQuality = 8
        stmcalcSaturatedLiquid = 9
        stmcalcSaturatedVapor = 10
        ''' <summary>
        ''' Shares the value 4 with stmcalcDensity, and stmcalcMax below shares 18 with
        ''' stmcalcBulkModulus. A value test therefore cannot tell these pairs apart, and
        ''' enumerating the enum yields the shared values twice.
        ''' </summary>
        stmcalcInputMax = 4 'The number of the higher property number to be defined as input conditions.
        stmcalcPhase = 11
        stmcalcThermalConductivity = 12
        stmcalcViscosity = 13
        stmcalcCp = 14
        stmcalcCv = 15
        stmcalcSonicVelocity = 16
        stmcalcGamma = 17
        stmcalcBulkModulus = 18
        stmcalcMax = 18

    End Enum


    'Global Fluid*.DTR variables
    '--------------------------------------
    Friend NumChempakFluids As Integer
    ''' <summary>
    ''' One entry per fluid record read by LoadChempakFluidsFromDisk; each string comes from its own
    ''' 40-byte record.
    ''' </summary>
    Public Structure ChempakDiskFluidInfo
        Dim Name As String
        Dim Formula As String
        Dim Synonym1 As String
        Dim Synonym2 As String
        Dim FluidStructure As String
    End Structure

    ''' <summary>
    ''' Sized 0 to NumChempakFluids, but only indices from 1 are filled; entries whose flag record
    ''' is not 1 keep Nothing in every field.
    ''' </summary>
    Friend ChempakFluid() As ChempakDiskFluidInfo

    'End Chempak variable definitions

    Private CPConstantsFilename As String
    ''' <summary>
    ''' Both paths are built from the primary project path each time LoadChempakFluidsFromDisk runs.
    ''' </summary>
    Private CPFluidInfoFilename As String

    ''' <summary>
    ''' Returns Nothing for a value that has no Case.
    ''' </summary>
    Friend Function WaspSedimentationTypeText(ByVal Type As WaspSedimentationVelocityModel) As String

        Select Case Type
            Case WaspSedimentationVelocityModel.LiuDezhong
                WaspSedimentationTypeText = "Liu Dezhong"
            Case WaspSedimentationVelocityModel.RubyZanke
                WaspSedimentationTypeText = "Ruby & Zanke (1977)"
        End Select
    End Function

    ''' <summary>
    ''' Adds every member of the enum, with its text as the label and the member as the value,
    ''' between BindStart and BindEnd so the combo is bound once after all items are in.
    ''' </summary>
    Public Sub Load_WaspSedimentationType_Text(ByRef LocalCombo As RENVEVIAComboBox)
        Dim LocalIndex As WaspSedimentationVelocityModel

        With LocalCombo
            .BindStart()
            ' With Option Strict Off, each boxed value from GetValues is converted implicitly to
            ' the enum type of the loop variable.
            For Each LocalIndex In [Enum].GetValues(GetType(WaspSedimentationVelocityModel))
                .RENVEVIAListAdd(WaspSedimentationTypeText(LocalIndex), LocalIndex)
            Next LocalIndex
            .BindEnd()
        End With

    End Sub

    ''' <summary>
    ''' Returns Nothing for a value that has no Case.
    ''' </summary>
    Friend Function WaspGradientCalcTypeText(ByVal Type As WaspGradientCalcMethod) As String

        Select Case Type
            Case WaspGradientCalcMethod.WaspDurand
                WaspGradientCalcTypeText = "Wasp-Durand"
            Case WaspGradientCalcMethod.LiuDezhong
                WaspGradientCalcTypeText = "Liu Dezhong"
            Case WaspGradientCalcMethod.FeiXiangjun
                WaspGradientCalcTypeText = "Fei Xiangjun"
        End Select

    End Function

    ''' <summary>
    ''' Fills the combo in the same way as Load_WaspSedimentationType_Text, with one item for each
    ''' gradient method.
    ''' </summary>
    Public Sub Load_WaspGradientCalcType_Text(ByRef LocalCombo As RENVEVIAComboBox)
        Dim LocalIndex As WaspGradientCalcMethod

        With LocalCombo
            .BindStart()
            For Each LocalIndex In [Enum].GetValues(GetType(WaspGradientCalcMethod))
                .RENVEVIAListAdd(WaspGradientCalcTypeText(LocalIndex), LocalIndex)
            Next LocalIndex
            .BindEnd()
        End With

    End Sub


    ''' <summary>
    ''' Returns Nothing for a value that has no Case.
    ''' </summary>
    Friend Function WaspViscosityTypeText(ByVal Type As WaspViscType) As String

        Select Case Type
            Case WaspViscType.FeiXiangjunCoal
                WaspViscosityTypeText = "Fei Xiangjun - Coal"
            Case WaspViscType.FeiXiangjunMineral
                WaspViscosityTypeText = "Fei Xiangjun - Mineral"
            Case WaspViscType.Thomas
                WaspViscosityTypeText = "Thomas (1965)"
        End Select

    End Function

    ''' <summary>
    ''' Fills the combo in the same way as Load_WaspSedimentationType_Text, with one item for each
    ''' viscosity type.
    ''' </summary>
    Public Sub Load_WaspViscosityType_Text(ByRef LocalCombo As RENVEVIAComboBox)
        Dim LocalIndex As WaspViscType

        With LocalCombo
            .BindStart()
            For Each LocalIndex In [Enum].GetValues(GetType(WaspViscType))
                .RENVEVIAListAdd(WaspViscosityTypeText(LocalIndex), LocalIndex)
            Next LocalIndex
            .BindEnd()
        End With

    End Sub

    Friend Function SolidsExistInModel() As Boolean    'This function will return a Yes or No based on whether or not there is a Solids model.

        Dim SolidYesNo_Renamed As Boolean

        SolidYesNo_Renamed = False

        SolidsExistInModel = SolidYesNo_Renamed
        Exit Function

    End Function

    'End Solids References

    Friend Function GetEnthalpyModelText(ByVal ParamIndex As EnthalpyModelEnum) As String

        ' A model with no Case here returns Nothing.
        Select Case ParamIndex
            Case EnthalpyModelEnum.EnthalpyModelReference
                GetEnthalpyModelText = "Reference"
            Case EnthalpyModelEnum.EnthalpyModelGeneralized
                GetEnthalpyModelText = "Generalized"
            Case EnthalpyModelEnum.EnthalpyModelTable
                GetEnthalpyModelText = "Table"
            Case EnthalpyModelEnum.EnthalpyModelSteamTables
                GetEnthalpyModelText = "Steam Tables"
            Case EnthalpyModelEnum.EnthalpyModelChempak
                GetEnthalpyModelText = "AFT Chempak"
        End Select

    End Function

    ''' <summary>
    ''' Scans every list item, takes the identifier from its Tag key with SysPropGetIR and counts
    ''' the items whose identifier equals FluidIR. When at least one matches, FluidAlias is set and
    ''' the result is True; when none does, a message is shown and the result is False.
    ''' </summary>
    Public Function IsFluidInChempakList(ByRef ListView1 As System.Windows.Forms.ListView, ByRef FluidIR As Long, Optional ByRef FluidAlias As String = "") As Boolean

        ' Error trapping is switched on only in EXE_Mode; in other modes a failing Tag conversion
        ' raises an exception to the caller.
        If EXE_Mode Then On Error Resume Next       'Unable to pass all fluids

        Dim i As Integer
        Dim NumFluids As Integer
        Dim LocalFluidIR As Long
        Dim PropForm As New General_Listbox_Form


        With ListView1
            NumFluids = 0

            ' The loop keeps going after a match, so when several items share the identifier
            ' FluidAlias ends up holding the text of the last one.
            For i = 0 To .Items.Count - 1
                'Get fluid IR number and find name in chempak list
                LocalFluidIR = SysPropGetIR(.Items(i).Tag)
                If LocalFluidIR = FluidIR Then
                    FluidAlias = .Items(i).Text.Trim()
                    NumFluids += 1
                End If

            Next i

        End With

        If NumFluids > 0 Then
            IsFluidInChempakList = True
        Else
            'No fluids found
            Dim SMsg As String

            SMsg = "Unable to import the selected Chempak mixture file. One or more of the Chempak mixture components are unavailable in " & AFTAppName & "."
            ShowMessage(SMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            IsFluidInChempakList = False
        End If

    End Function


    Friend Sub SetSolidInformationInPipes()

    End Sub

    'Functions to calculate steam properties

    Friend Function SteamCalcProp(ByRef KnownPropType1 As stmcalcPropEnum, _
                                  ByRef KnownPropType2 As stmcalcPropEnum, _
                                  ByRef FindPropType As stmcalcPropEnum, _
                                  ByRef KnownProp1 As Double, _
                                  ByRef KnownProp2 As Double, _
                                  Optional ByRef ForceToPhase As Integer = -1, _
                                  Optional ByRef IncludeSolids As Boolean = True, _
                                  Optional ByRef FluidIndex As Object = 1) As Double



        ' Only element 1 of each transfer array is filled and read, matching the count of 1 passed
        ' to CalcASME97Props.
        Dim TransferInArray(1) As Integer
        Dim TransferOutArray(1) As Double
        Dim StmCalcPropUnits1 As String
        Dim StmCalcPropUnits2 As String
        Dim ErrNum As Integer

        ' The known values must already be in the units returned here, such as psia and deg. R,
        ' because those unit strings go to the calculation alongside the values.
        StmCalcPropUnits1 = GetAppUnitsForStmCalc(KnownPropType1)
        StmCalcPropUnits2 = GetAppUnitsForStmCalc(KnownPropType2)

        TransferInArray(1) = CInteger(FindPropType)


        Dim AllowPhase As allowphaseEnum

        ' The default of -1 means the phase comes from SystemData.ChempakPhase: saturated liquid
        ' allows liquid only, and any other setting allows vapor only. phaseSubcooled also has the
        ' value -1, so passing it explicitly follows this same path.
        If ForceToPhase = -1 Then
            If SystemData.ChempakPhase = phaseEnum.phaseSaturatedLiquid Then
                'Liquid
                AllowPhase = allowphaseEnum.allowphaseLiquidOnly
            Else
                'Vapor
                AllowPhase = allowphaseEnum.allowphaseVaporOnly
            End If
        Else
            ' An explicit saturated liquid or saturated vapor limits the phase; any other explicit
            ' value allows any phase.
            If ForceToPhase = phaseEnum.phaseSaturatedLiquid Then
                AllowPhase = allowphaseEnum.allowphaseLiquidOnly
            ElseIf ForceToPhase = phaseEnum.phaseSaturatedVapor Then
                AllowPhase = allowphaseEnum.allowphaseVaporOnly
            Else
                AllowPhase = allowphaseEnum.allowphaseAny
            End If
        End If

        ' The two known properties travel as code, value and unit triples, and FindPropType in
        ' TransferInArray(1) chooses what is computed into TransferOutArray(1).
        CalcASME97Props(CInteger(KnownPropType1), KnownProp1, StmCalcPropUnits1, CInteger(KnownPropType2), KnownProp2, StmCalcPropUnits2, 1, TransferInArray, TransferOutArray, AllowPhase, ErrNum)

        ' Any nonzero error number counts as failure; the function then returns the Double default
        ' of 0 and leaves the message to the solver by way of SolverError.
        If ErrNum Then
            'Solve will handle the message when a solution is not found
            SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR

        Else
            SteamCalcProp = TransferOutArray(1)

        End If

    End Function

    ''' <summary>
    ''' Returns Nothing for codes that have no Case, such as specific volume, entropy, internal
    ''' energy, quality, phase and bulk modulus.
    ''' </summary>
    Friend Function GetAppUnitsForStmCalc(ByRef UnitType As stmcalcPropEnum) As String
        Select Case UnitType

            Case stmcalcPropEnum.stmcalcPressure
                GetAppUnitsForStmCalc = "psia"

            Case stmcalcPropEnum.stmcalcTemperature
                GetAppUnitsForStmCalc = "deg. R"

            Case stmcalcPropEnum.stmcalcEnthalpy
                GetAppUnitsForStmCalc = "Btu/lbm"

            Case stmcalcPropEnum.stmcalcDensity
                GetAppUnitsForStmCalc = "lbm/ft3"

            Case stmcalcPropEnum.stmcalcThermalConductivity
                GetAppUnitsForStmCalc = "Btu/hr-ft-R"

            Case stmcalcPropEnum.stmcalcViscosity
                GetAppUnitsForStmCalc = "lbm/s-ft"

            Case stmcalcPropEnum.stmcalcCp
                GetAppUnitsForStmCalc = "Btu/lbm-R"

            Case stmcalcPropEnum.stmcalcCv
                GetAppUnitsForStmCalc = "Btu/lbm-R"

            Case stmcalcPropEnum.stmcalcSonicVelocity
                GetAppUnitsForStmCalc = "ft/sec"

            Case stmcalcPropEnum.stmcalcGamma
                GetAppUnitsForStmCalc = "None"

            ' The saturation codes are requests for a state rather than quantities, so they get
            ' "None" so that every known-property code passed in has a unit string.
            Case stmcalcPropEnum.stmcalcSaturatedLiquid, stmcalcPropEnum.stmcalcSaturatedVapor    'This case added to handle all values for function call.
                GetAppUnitsForStmCalc = "None"

        End Select


    End Function

    ''' <summary>
    ''' Returns True as soon as any project fluid has at least one mixture component. The scan runs
    ''' only when the database source is Chempak or REFPROP; any other source jumps to the label and
    ''' returns False.
    ''' </summary>
    Friend Function FluidMixturesExistInModel() As Boolean

        Dim FluidIndex As Integer
        Dim LocalFluidObj As Fluid
        Dim FluidMixExistYesNo As Boolean

        FluidMixExistYesNo = False

        If SystemData.DatabaseSource <> DatabaseEnum.DatabaseChempak Then
            If SystemData.DatabaseSource <> DatabaseEnum.DatabaseREFPROP Then
                GoTo NoMixtures
            End If
        End If

        With SystemData
            For FluidIndex = 1 To .NumberOfProjectFluids
                LocalFluidObj = .ProjectFluid(FluidIndex)
                If LocalFluidObj.CPNumFluidsInMixture > 0 Then
                    FluidMixExistYesNo = True
                    Exit For
                End If
            Next FluidIndex

        End With
NoMixtures:
        'No Mixtures exist in model
        FluidMixturesExistInModel = FluidMixExistYesNo

    End Function

    ''' <summary>
    ''' Matches on both FluidName and FluidType. For a pipe in solids mode, the pipe's own fluid
    ''' index is tried before the list is scanned. Returns 0 when nothing matches.
    ''' </summary>
    Friend Function FindProjectFluidIndex(ByRef LocalUDT As SystemProperties, ByRef FluidName As String, ByRef FluidType As Integer, Optional ByRef PipeIndex As Integer = 0, Optional ByVal FormPipeObj As Pipe_Cls = Nothing) As Integer
        If EXE_Mode Then On Error Resume Next       'Can't find the fluid

        'Returns the index of LOCALUDT.ProjectFluid() for a given fluid name and type
        '   Returns 0 if the fluid is not present in LOCALUDT.ProjectFluid()

        Dim FluidIndex As Integer
        Dim FluidIndexInPipe As Integer

        FindProjectFluidIndex = 0

        ' In settling slurry mode the pipe's index is taken from FormPipeObj when one is given, so
        ' a pipe being edited in a form is checked against its unsaved object rather than PipeObj.
        If IsSettlingSlurryMode() And LocalUDT.VariableProperties = variablepropertyCode.varpropSolids And PipeIndex > 0 Then
            If FormPipeObj Is Nothing Then
                FluidIndexInPipe = PipeObj(PipeIndex).FluidIndex
            Else
                FluidIndexInPipe = FormPipeObj.FluidIndex
            End If
            ' A pipe with no fluid assigned ends the search here with 0, and the general scan
            ' below is not reached.
            If FluidIndexInPipe = 0 Then Exit Function
            If FluidName = LocalUDT.ProjectFluid(FluidIndexInPipe).FluidName And FluidType = LocalUDT.ProjectFluid(FluidIndexInPipe).FluidType Then
                FindProjectFluidIndex = FluidIndexInPipe
                Exit Function
            End If
        End If

        ' This check reads PipeObj(PipeIndex) even when FormPipeObj was given, and it runs only
        ' when the pipe's viscosity mode is ModelChempakTable.
        If PipeIndex > 0 And LocalUDT.VariableProperties = variablepropertyCode.varpropSolids Then
            If PipeObj(PipeIndex).ViscosityData.chb = modeCodeEnum.ModelChempakTable Then
                FluidIndexInPipe = PipeObj(PipeIndex).FluidIndex
                If FluidName = LocalUDT.ProjectFluid(FluidIndexInPipe).FluidName And FluidType = LocalUDT.ProjectFluid(FluidIndexInPipe).FluidType Then
                    FindProjectFluidIndex = FluidIndexInPipe
                    Exit Function
                End If
            End If
        End If

        ' General case: a linear scan from index 1 that returns the first fluid matching both name
        ' and type.
        For FluidIndex = 1 To LocalUDT.NumberOfProjectFluids
            If FluidName = LocalUDT.ProjectFluid(FluidIndex).FluidName And FluidType = LocalUDT.ProjectFluid(FluidIndex).FluidType Then
                FindProjectFluidIndex = FluidIndex
                Exit For
            End If
        Next FluidIndex

    End Function

    ''' <summary>
    ''' Starts from True and clears it on any failed check: the first project fluid must have a
    ''' name, the ambient and STP units must exist, and gravity must not be negative. When
    ''' ProjectFluid is Nothing no check runs and the result stays True.
    ''' </summary>
    Friend Function IsFluidAllDefined() As Boolean      'Checks to see if all of the fluid species are defined before proceeding to the next step of data input.

        Dim AllFluidPropertiesExist As Boolean

        AllFluidPropertiesExist = True

        With SystemData
            If (.ProjectFluid IsNot Nothing) Then
                ' Length greater than 1 means element 1 exists, because the array is used from
                ' index 1 and element 0 is left unused.
                If (.ProjectFluid.Length > 1) Then
                    If EmptyString(.ProjectFluid(1).FluidName) Then AllFluidPropertiesExist = False
                Else
                    AllFluidPropertiesExist = False
                End If
                If Not UnitsExist(.AmbientPressureUnits) Then AllFluidPropertiesExist = False
                If .Gravity < 0 Then AllFluidPropertiesExist = False
                If Not UnitsExist(.STPPressureUnits) Then AllFluidPropertiesExist = False
                If Not UnitsExist(.STPTemperatureUnits) Then AllFluidPropertiesExist = False
            End If

        End With

        IsFluidAllDefined = AllFluidPropertiesExist

    End Function

    ''' <summary>
    ''' Any fluid that is not a mixture parent counts as different. Components are compared position
    ''' by position, so the same components listed in another order count as different: {A 0.3, B
    ''' 0.7} against {B 0.7, A 0.3} fails at component 1 on the name.
    ''' </summary>
    Friend Function IsMixtureDifferent(ByRef Fluid1 As Fluid, ByRef Fluid2 As Fluid) As Boolean

        If EXE_Mode Then On Error Resume Next
        'This will compare two mixtures to see if the are the same

        Dim ComponentIndex As Integer

        IsMixtureDifferent = False

        'We have already determined that both are mixture (fluid type=3)
        If Fluid1.FluidType <> variabilityModeCodeChempakMixParent Or Fluid2.FluidType <> variabilityModeCodeChempakMixParent Then
            IsMixtureDifferent = True
            Exit Function
        End If

        ' Comparing the counts first ensures the loop below never indexes past the end of Fluid2's
        ' components.
        If Fluid1.CPNumFluidsInMixture <> Fluid2.CPNumFluidsInMixture Then
            IsMixtureDifferent = True
            Exit Function
        End If

        For ComponentIndex = 1 To Fluid1.CPNumFluidsInMixture
            If Fluid1.CPMixture(ComponentIndex).Fluidname <> Fluid2.CPMixture(ComponentIndex).Fluidname Then
                IsMixtureDifferent = True
                Exit Function
            ElseIf Fluid1.CPMixture(ComponentIndex).MixtureFraction <> Fluid2.CPMixture(ComponentIndex).MixtureFraction Then
                IsMixtureDifferent = True
                Exit Function
            End If
        Next

    End Function

    Friend Sub RemoveUnusedProjectFluids()


    End Sub

    Friend Function IsFluidUsedInOtherPipes(ByRef LocalFluidObj As Fluid, Optional ByRef PipeNumber As Integer = 0) As Boolean

    End Function

    'Functions for adding/removing chempak data to/from the database.
    '----------------------------------------------------------------
    'Function to convert chempak data between (Chempak)text file and the internal two-file random access files

    Friend Sub LoadChempakFluidsFromDisk()
        Dim j As Integer
        Dim CPRecord As Long
        Dim ChempakFileIRNumber As Short
        Dim CPConstantsFileNum As Integer
        Dim CPFluidInfoFileNum As Integer
        Dim CPTempBytetmp(39) As Byte
        Dim CPTempBytetmp2(39) As Byte 'synonym 2
        Dim recVar As Long
        Dim ifile2 As Integer
        Dim c40(39) As Byte 'Formula
        Dim str40 As String 'Formula
        Dim c41(39) As Byte 'Name
        Dim str41 As String 'name
        Dim c42(39) As Byte 'synonyms
        Dim str42(1) As String 'synonym
        Dim c43(39) As Byte 'Molecular Structure line notation instead of actual structure
        Dim str43 As String


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' Fluid text fields come from CP18.DTR, read in 40-byte records, and the per-fluid flags
        ' come from CP0.DTR, read in 2-byte records; both are looked up in the primary project
        ' path.
        CPConstantsFilename = PathObj(PathEnum.PrimaryProjectPath).CurrentPath & ("\" & "CP0.DTR").Trim
        CPFluidInfoFilename = PathObj(PathEnum.PrimaryProjectPath).CurrentPath & ("\" & "CP18.DTR").Trim


        'Now read in the chempak fluid names and structures from the datafile
        Dim LocalDebugMessage, FullDebugMessage As String   'Debug purposes


        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
            LocalDebugMessage = "In LoadChempakFluidsFromDisk"
            WriteDebugLineToFile(LocalDebugMessage)
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
            FullDebugMessage = "CPFluidInfoFilename = " & CPFluidInfoFilename
            WriteDebugLineToFile(FullDebugMessage)
        End If

        ' The count is fixed rather than read from the files, so the loop reads this many fluid
        ' slots whatever the files contain.
        NumChempakFluids = 826 'Number of chempak fluids
        ReDim ChempakFluid(NumChempakFluids)
        ifile2 = NumChempakFluids


        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
            LocalDebugMessage = "Opening CPFluidInfoFilename = " & CPFluidInfoFilename
            WriteDebugLineToFile(LocalDebugMessage)
        End If

        ' If either file fails to open, NumChempakFluids is set to 0 and the sub returns, so
        ' callers that loop to that count see no fluids.
        CPFluidInfoFileNum = FreeFile()
        Try
            FileOpen(CPFluidInfoFileNum, CPFluidInfoFilename, OpenMode.Random, , , 40) 'record length 40 bytes
        Catch ex As Exception
            Dim strError As String = "Cannot find Chempak data file " & CPFluidInfoFilename & ". Chempak fluids cannot be loaded."
            ShowMessage(strError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            NumChempakFluids = 0
            Exit Sub
        End Try

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
            LocalDebugMessage = "Opening CPConstantsFilename = " & CPConstantsFilename
            WriteDebugLineToFile(LocalDebugMessage)
        End If

        CPConstantsFileNum = FreeFile()
        Try
            FileOpen(CPConstantsFileNum, CPConstantsFilename, OpenMode.Random, , , 2) 'record length 2 bytes
        Catch ex As Exception
            ' The first file is already open at this point, so it is closed before returning.
            FileClose(CPFluidInfoFileNum)
            Dim strError As String = "Cannot find Chempak data file " & CPConstantsFilename & ". Chempak fluids cannot be loaded."
            ShowMessage(strError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            NumChempakFluids = 0
            Exit Sub
        End Try

        ' Fluid j owns five 40-byte records starting at 5*(j-1)+1 and six 2-byte records starting
        ' at 6*(j-1)+1. For j = 3, the text records are 11 to 15 and the flag is record 17, the
        ' fifth of that fluid's six.
        For j = 1 To ifile2
            recVar = CLng(5 * (j - 1))
            CPRecord = CLng(6 * (j - 1))
            FileGet(CPConstantsFileNum, ChempakFileIRNumber, CPRecord + 5)
            ' Only fluids whose flag reads 1 are filled in; any other value leaves that
            ' ChempakFluid entry empty.
            If ChempakFileIRNumber = 1 Then
                FileGet(CPFluidInfoFileNum, c40, recVar + 1)   'formula
                FileGet(CPFluidInfoFileNum, c41, recVar + 2)  'Complete Name of fluid
                FileGet(CPFluidInfoFileNum, c42, recVar + 3)   'synonym 1
                FileGet(CPFluidInfoFileNum, CPTempBytetmp2, recVar + 4)  'synonym 2
                FileGet(CPFluidInfoFileNum, c43, recVar + 5)   'structure
                'byte to string formula
                str40 = System.Text.Encoding.ASCII.GetString(c40).Trim()
                ' Each 40-byte record is decoded as ASCII and trimmed; the order is formula, name,
                ' synonym 1, synonym 2, structure.
                str41 = System.Text.Encoding.ASCII.GetString(c41).Trim()
                str42(0) = System.Text.Encoding.ASCII.GetString(c42).Trim() 'synonym1
                str42(1) = System.Text.Encoding.ASCII.GetString(CPTempBytetmp2).Trim() 'synonym2
                str43 = System.Text.Encoding.ASCII.GetString(c43).Trim()

                ChempakFluid(j).Formula = str40
                ChempakFluid(j).Name = str41
                ChempakFluid(j).Synonym1 = str42(0)
                ChempakFluid(j).Synonym2 = str42(1)
                ChempakFluid(j).FluidStructure = str43

                'change water to steam
                If ChempakFluid(j).Name = "water" Then
                    If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
                        LocalDebugMessage = "Changing name to steam for Arrow"
                        WriteDebugLineToFile(LocalDebugMessage)
                    End If


                    ' The match on "water" is exact and case-sensitive, so only that spelling is
                    ' renamed.
                    ChempakFluid(j).Name = "steam"
                End If

                ' Empty synonyms become "-" so that every loaded entry has text for display.
                If String.IsNullOrEmpty(ChempakFluid(j).Synonym1) Then
                    ChempakFluid(j).Synonym1 = "-"
                End If

                If String.IsNullOrEmpty(ChempakFluid(j).Synonym2) Then
                    ChempakFluid(j).Synonym2 = "-"
                End If

            End If
        Next j

        If GeneralDebugFlag = gendebugEnum.gendebugCPLoad Then
            FullDebugMessage = "Closing files"
            WriteDebugLineToFile(FullDebugMessage)
        End If

        'Close both files that are open
        FileClose(CPFluidInfoFileNum)
        ' The wait cursor is put back only on this path; the early returns above leave it as it
        ' is.
        FileClose(CPConstantsFileNum)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    ''' <summary>
    ''' Keys are always six characters: "PXXXXX" for every pure fluid, whatever MixNum is, and
    ''' "MP0007" or "MC0007" for parent or child mixture 7. An AType with no Case returns Nothing.
    ''' </summary>
    Friend Function MixKey(ByVal AType As Integer, ByVal MixNum As Integer) As String

        Select Case AType

            Case RPFLUID_PURE
                MixKey = "PX" & New String("X"c, 4)
            Case RPFLUID_MIX_PARENT
                MixKey = "MP" & MixNum.ToString("0000")
            Case RPFLUID_MIX_CHILD
                MixKey = "MC" & MixNum.ToString("0000")

        End Select

    End Function


    ''' <summary>
    ''' Reads only the first two characters of the key: "PX", "MP" or "MC" map to the fluid type
    ''' codes, and a key shorter than two characters gives -1.
    ''' </summary>
    Friend Function SysPropFluidType(ByVal KeyString As String) As Integer

        If KeyString.Length < 2 Then
            SysPropFluidType = -1
            Exit Function

        End If

        Select Case KeyString.Substring(0, 2)

            Case "PX"
                'Pure fluid
                SysPropFluidType = RPFLUID_PURE
                Exit Function

            Case "MP"
                'Mixture parent
                SysPropFluidType = RPFLUID_MIX_PARENT
                Exit Function

            Case "MC"
                'Mixture child

                SysPropFluidType = RPFLUID_MIX_CHILD
                Exit Function

            Case Else

        End Select
    End Function

    ''' <summary>
    ''' The identifier is whatever follows the six-character prefix, so "PXXXXX123" gives 123. A key
    ''' of six characters or fewer returns the Long default of 0, and a suffix that is not numeric
    ''' makes CLng throw.
    ''' </summary>
    Friend Function SysPropGetIR(ByVal KeyString As String) As Long

        If Not String.IsNullOrEmpty(KeyString) AndAlso KeyString.Length > 6 Then
            Dim numString As String = KeyString.Substring(6)
            Return CLong(numString)
        End If

    End Function

    ''' <summary>
    ''' Reads the four digits after the two-letter prefix, so "MP0007" gives 7. A key shorter than
    ''' six characters returns 0.
    ''' </summary>
    Friend Function SysPropGetMixNum(ByVal KeyString As String) As Integer

        If Not String.IsNullOrEmpty(KeyString) AndAlso KeyString.Length >= 6 Then
            Return CInt(KeyString.Substring(2, 4))
        End If

    End Function

    ''' <summary>
    ''' Returns the alias of the first project fluid, or mixture component, whose full name matches
    ''' exactly, and returns the name unchanged when nothing matches.
    ''' </summary>
    Friend Function GetFluidAlias(ByRef FullFluidName As String) As String
        Dim LocalFluidObj As Fluid
        Dim FluidMix As CCPMixture
        Dim FluidIndex As Integer
        Dim CompIndex As Integer

        'We find the fluid object and then search to see if the full fluid name matches up to the full fluid name.
        'If a mixtures, we need to loop through for each of the components 

        GetFluidAlias = FullFluidName

        With SystemData
            For FluidIndex = 1 To .NumberOfProjectFluids
                'If a regular fluid, just check.  If a mixture, we want to check each component for a match.

                LocalFluidObj = .ProjectFluid(FluidIndex)

                ' CPMixtureNumber is checked here rather than CPNumFluidsInMixture; a fluid with a
                ' nonzero mixture number is matched only through its components and never on its
                ' own name.
                If LocalFluidObj.CPMixtureNumber = 0 Then       'This means no mixtures exist
                    If FullFluidName = LocalFluidObj.FluidName Then
                        'We have a match (at least in the name.)
                        GetFluidAlias = LocalFluidObj.FluidNameAlias
                        Exit For
                    End If
                Else        'We have a mixture
                    With LocalFluidObj
                        For CompIndex = 1 To .CPNumFluidsInMixture
                            FluidMix = .CPMixture(CompIndex)

                            ' Exit Function stops both loops together, so the first matching
                            ' component of the first matching mixture wins.
                            If FullFluidName = FluidMix.Fluidname Then
                                'We found a match
                                GetFluidAlias = FluidMix.FluidNameAlias
                                Exit Function
                            End If

                        Next CompIndex
                    End With 'LocalFluidObj

                End If


            Next FluidIndex
        End With 'LOCALUDT
    End Function

    ''' <summary>
    ''' Removes by swapping the last fluid into the freed slot and then shrinking the array, so the
    ''' order of project fluids is not preserved. With RemoveIndex = 0 the first fluid matching name
    ''' and type is removed; otherwise only the fluid at that index is.
    ''' </summary>
    Private Sub RemoveFluidFromProject(ByVal LocalFluidName As String, ByVal LocalFluidtype As Integer, Optional ByVal RemoveIndex As Integer = 0)
        'This will remove a given fluid from the project

        Dim FluidIndex As Integer
        Dim PipeIndex As Integer
        Dim LocalFluidObj As Fluid

        'Find the fluid
        With SystemData
            For FluidIndex = 1 To .NumberOfProjectFluids
                LocalFluidObj = .ProjectFluid(FluidIndex)
                ' Both the name and the type must match, so a pure fluid and a mixture with the
                ' same name are treated as separate fluids.
                If LocalFluidObj.FluidName = LocalFluidName And LocalFluidObj.FluidType = LocalFluidtype And (RemoveIndex = 0 Or RemoveIndex = FluidIndex) Then              'We found the fluid
                    'We need to now find all other fluids that are greater than the found index and move down one.
                    If FluidIndex < SystemData.NumberOfProjectFluids Then
                        ' For example, with five fluids and fluid 2 removed, slot 2 takes fluid 5,
                        ' pipes that pointed at 5 are redirected to 2, and the count drops to 4.
                        .ProjectFluid(FluidIndex) = .ProjectFluid(.NumberOfProjectFluids)
                    End If

                    'Now for reassign all of the PipeObj() references to the fluid. For most models, we need to reassign and determine if the pipe is allowed to have the fluid
                    If (IsSettlingSlurryMode() Or (.VariableProperties = variablepropertyCode.varpropSolids Or .VariableProperties = variablepropertyCode.varpropTemperaturePowerLaw)) And RemoveIndex > 0 Then
                        ' Pipe indices are remapped only in these property modes and only when
                        ' RemoveIndex is given; in every other case pipes that held the last index
                        ' keep it after the array shrinks.
                        For PipeIndex = 1 To MaxPipeIndex
                            If PipeObj(PipeIndex).FluidIndex = .NumberOfProjectFluids Then PipeObj(PipeIndex).FluidIndex = FluidIndex
                        Next PipeIndex
                    End If

                    'Last, we reassign the last reference to ProjectFluid to Nothing so that the last project fluid is removed.
                    .ProjectFluid(.NumberOfProjectFluids) = Nothing
                    ' ReDim Preserve keeps elements 0 through the new count, which drops the slot
                    ' that was just set to Nothing.
                    .NumberOfProjectFluids = .NumberOfProjectFluids - 1
                    'Resize by copying the array
                    ReDim Preserve .ProjectFluid(.NumberOfProjectFluids)

                    'Exit the function
                    Exit For

                Else
                    LocalFluidObj = Nothing

                End If
            Next FluidIndex

        End With 'LOCALUDT
    End Sub

    ''' <summary>
    ''' textType 0 gives a descriptive phrase and textType 1 gives the symbol used in equations. Any
    ''' other textType, or a property mode with no Case, returns Nothing.
    ''' </summary>
    Friend Function FluidIndVarText(ByVal VarType_Renamed As Integer, Optional ByVal UpperCase As Boolean = True, Optional ByVal textType As Integer = 0) As String

        Select Case textType
            Case 0          'Generic description
                Select Case VarType_Renamed
                    Case variablepropertyCode.varpropAllTemperature
                        If UpperCase Then
                            FluidIndVarText = "Temperature"
                        Else
                            FluidIndVarText = "temperature"
                        End If
                    Case variablepropertyCode.varpropSolids
                        If UpperCase Then
                            FluidIndVarText = "Solids Concentration (Newtonian)"
                        Else
                            FluidIndVarText = "solids concentration (Newtonian)"
                        End If
                    Case variablepropertyCode.varpropSolidBingham
                        If UpperCase Then
                            FluidIndVarText = "Solids Concentration (Bingham Plastic)"
                        Else
                            FluidIndVarText = "solids concentration (Bingham Plastic)"
                        End If
                    Case variablepropertyCode.varpropTemperaturePowerLaw
                        If UpperCase Then
                            FluidIndVarText = "Temperature-based Power Law Constants"
                        Else
                            FluidIndVarText = "temperature-based power law constants"
                        End If
                    Case variablepropertyCode.varpropTemperatureBingham
                        If UpperCase Then
                            FluidIndVarText = "Temperature-based Bingham Plastic Constants"
                        Else
                            FluidIndVarText = "temperature-based Bingham Plastic constants"
                        End If
                    Case variablepropertyCode.varpropHerschelBulkley
                        If UpperCase Then
                            FluidIndVarText = "Temperature-based Herschel Bulkley Constants"
                        Else
                            FluidIndVarText = "temperature-based Herschel Bulkley constants"
                        End If
                End Select

            ' All the temperature-based modes share the symbol T, and both solids modes share
            ' "Solids".
            Case 1          'For use in equations
                Select Case VarType_Renamed
                    Case variablepropertyCode.varpropAllTemperature, variablepropertyCode.varpropTemperaturePowerLaw, variablepropertyCode.varpropTemperatureBingham, variablepropertyCode.varpropHerschelBulkley
                        If UpperCase Then
                            FluidIndVarText = "T"
                        Else
                            FluidIndVarText = "t"
                        End If
                    Case variablepropertyCode.varpropSolids
                        If UpperCase Then
                            FluidIndVarText = "Solids"
                        Else
                            FluidIndVarText = "solids"
                        End If

                    Case variablepropertyCode.varpropSolidBingham
                        If UpperCase Then
                            FluidIndVarText = "Solids"
                        Else
                            FluidIndVarText = "solids"
                        End If
                End Select
        End Select

    End Function

    ''' <summary>
    ''' Select Case on a Boolean: the named constants LongText (False) and ShortText (True) select
    ''' the descriptive or abbreviated label. A property with no Case returns Nothing.
    ''' </summary>
    Friend Function GetFluidPropertyText(ByRef propIndex As Integer, Optional ByRef ShortForm As Boolean = False) As String

        Const LongText As Boolean = False    'parameter more info
        Const ShortText As Boolean = True  'brief parameter name

        Select Case ShortForm
            Case LongText
                Select Case propIndex
                    Case FluidProperty.CPFluidDens, FluidProperty.SolidDensity
                        GetFluidPropertyText = "Density"
                    Case FluidProperty.CPFluidVisc
                        GetFluidPropertyText = "Viscosity"
                    Case FluidProperty.CPFluidSpecHeat
                        GetFluidPropertyText = "Specific Heat"
                    Case FluidProperty.CPFluidThermCond
                        GetFluidPropertyText = "Thermal Conductivity"
                    Case FluidProperty.SaturationPressure
                        GetFluidPropertyText = "Saturation Pressure"
                    Case FluidProperty.BulkModulus
                        GetFluidPropertyText = "Bulk Modulus of Elasticity"
                    Case FluidProperty.RigidityCoef
                        GetFluidPropertyText = "Rigidity Coefficient"
                    Case FluidProperty.YieldStress
                        GetFluidPropertyText = "Yield Stress"
                    Case FluidProperty.CPFluidEnth
                        GetFluidPropertyText = "Enthalpy"
                    Case FluidProperty.SlurryKConst
                        GetFluidPropertyText = "K Constant"
                    Case FluidProperty.SlurryNConst
                        GetFluidPropertyText = "n Constant"
                End Select
            Case ShortText
                Select Case propIndex
                    ' Both density codes give the same label, and "K" is used for both bulk
                    ' modulus and the slurry K constant, so a short label does not always identify
                    ' a single property.
                    Case FluidProperty.CPFluidDens, FluidProperty.SolidDensity
                        GetFluidPropertyText = "Rho"
                    Case FluidProperty.CPFluidVisc
                        GetFluidPropertyText = "Mu"
                    Case FluidProperty.CPFluidSpecHeat
                        GetFluidPropertyText = "Cp"
                    Case FluidProperty.CPFluidThermCond
                        GetFluidPropertyText = "k"
                    Case FluidProperty.SaturationPressure
                        GetFluidPropertyText = "Pv"
                    Case FluidProperty.BulkModulus
                        GetFluidPropertyText = "K"
                    Case FluidProperty.RigidityCoef
                        GetFluidPropertyText = "Rig. Coef."
                    Case FluidProperty.YieldStress
                        GetFluidPropertyText = "Yld Stress" 'With units inserted between property and "("
                    Case FluidProperty.CPFluidEnth
                        GetFluidPropertyText = "h"
                    Case FluidProperty.SlurryKConst
                        GetFluidPropertyText = "K"
                    Case FluidProperty.SlurryNConst
                        GetFluidPropertyText = "n"
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Only an index of 0 gives Dittus-Boelter; every other value, 1 included, gives Gnielinski.
    ''' </summary>
    Friend Function GetInternalConvectionModelText(ByRef Index As Object) As String
        Select Case CommonNumbers.NearInteger(Index, True)
            Case 0
                Return "Dittus-Boelter"
            Case 1
                Return "Gnielinski"
        End Select
        Return "Gnielinski"
    End Function 'GetInternalConvectionModelText

    Friend Function GetExternalConvectionModelText(ByRef Index As Object) As String
        Select Case CommonNumbers.NearInteger(Index, True)
            Case 0
                Return "Forced (Churchill-Bernstein)"
            Case 1
                Return "Free-Horizontal (Churchill-Chu)"
            Case 2
                Return "Free-Vertical (Churchill-Chu)"
            Case Else
                Return "Forced (Churchill-Bernstein)"
        End Select
    End Function

    ''' <summary>
    ''' The reverse of GetInternalConvectionModelText. Text that matches neither model falls back to
    ''' 1, the same index as the fallback text.
    ''' </summary>
    Friend Function GetInternalConvectionModelIndex(ByRef modelText As String) As Integer
        Dim SearchIndex As Integer
        GetInternalConvectionModelIndex = 1
        For SearchIndex = 0 To 1
            If GetInternalConvectionModelText(SearchIndex) = modelText Then
                GetInternalConvectionModelIndex = SearchIndex
                Exit For
            End If
        Next SearchIndex
    End Function

    ''' <summary>
    ''' The reverse of GetExternalConvectionModelText, except that text matching none of the three
    ''' models returns -1 rather than a default index.
    ''' </summary>
    Friend Function GetExternalConvectionModelIndex(ByRef modelText As String) As Integer
        Dim SearchIndex As Integer
        GetExternalConvectionModelIndex = -1
        For SearchIndex = 0 To 2
            If GetExternalConvectionModelText(SearchIndex) = modelText Then
                GetExternalConvectionModelIndex = SearchIndex
                Exit For
            End If
        Next SearchIndex
    End Function

    ''' <summary>
    ''' Builds a "|"-separated list of the internal model names, ordered by Sort_String_Array, with
    ''' no separator before the first item or after the last.
    ''' </summary>
    Friend Function GetInternalConvectionComboString() As String
        Dim SearchIndex As Integer
        Dim LocalComboString As String
        Dim LocalModelControl As String
        Dim FirstItem As Boolean
        Dim uboundInternalConvectionModel As Integer


        uboundInternalConvectionModel = 0
        ' This loop counts the indices accepted by GetInternalConvectionModelText, giving 2, so
        ' the array below runs 0 to 1.
        For SearchIndex = 0 To 1
            uboundInternalConvectionModel += 1
        Next SearchIndex

        Dim LocalArray(CInt(uboundInternalConvectionModel - 1)) As String

        LocalModelControl = "|"
        LocalComboString = ""

        FirstItem = True

        For SearchIndex = 0 To uboundInternalConvectionModel - 1
            LocalArray(SearchIndex) = GetInternalConvectionModelText(SearchIndex)
        Next
        ' Sort_String_Array is given the last index, not the count.
        Sort_String_Array(LocalArray, uboundInternalConvectionModel - 1)

        ' The FirstItem flag puts a separator in front of every item after the first, so two names
        ' A and B become "A|B".
        For SearchIndex = 0 To uboundInternalConvectionModel - 1
            If FirstItem = False Then LocalComboString = LocalComboString & LocalModelControl
            LocalComboString = LocalComboString & LocalArray(SearchIndex)
            FirstItem = False
        Next SearchIndex

        GetInternalConvectionComboString = LocalComboString

        Exit Function

    End Function 'GetInternalConvectionComboString

    Friend Function GetExternalConvectionComboString() As String
        Dim SearchIndex As Integer
        Dim LocalComboString As String
        Dim LocalModelControl As String
        Dim FirstItem As Boolean
        Dim uboundExternalConvectionModel As Integer

        uboundExternalConvectionModel = 0
        For SearchIndex = 0 To 2
            uboundExternalConvectionModel += 1
        Next SearchIndex

        Dim LocalArray(CInt(uboundExternalConvectionModel - 1)) As String

        LocalModelControl = "|"
        LocalComboString = ""

        FirstItem = True


        For SearchIndex = 0 To uboundExternalConvectionModel - 1
            LocalArray(SearchIndex) = GetExternalConvectionModelText(SearchIndex)
        Next
        Sort_String_Array(LocalArray, uboundExternalConvectionModel - 1)

        For SearchIndex = 0 To uboundExternalConvectionModel - 1
            If FirstItem = False Then LocalComboString = LocalComboString & LocalModelControl
            LocalComboString = LocalComboString & LocalArray(SearchIndex)
            FirstItem = False
        Next SearchIndex

        GetExternalConvectionComboString = LocalComboString

    End Function

    ''' <summary>
    ''' Asks for search text, gathers every list item whose text, or any subitem column, contains
    ''' that text, and lets the user pick one of them; the chosen item is then selected and scrolled
    ''' into view.
    ''' </summary>
    Friend Sub SearchChempak(ByRef ListView1 As System.Windows.Forms.ListView)
        If EXE_Mode Then On Error Resume Next           'Can't find the fluid

        'Prompts for a string to search for and then searches and lists the items
        Dim SMsg, SName As String
        Dim Offset As Short
        Dim Cnt As Integer
        Dim ColumnCnt As Integer
        Dim KeyStr As String
        Dim NameForm As New General_Textbox_Form
        Dim PropForm As General_Listbox_Form

        NameForm.Text = "Search for Fluid"

        NameForm.ShowDialog()

        ' Shows the dialog again until it is cancelled or the text box holds something, warning
        ' about empty text before each repeat.
        While Not (NameForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or Not String.IsNullOrEmpty(NameForm.TXT_Name.Text))
            If String.IsNullOrEmpty(NameForm.TXT_Name.Text) Then
                SMsg = "Please enter a search text."
                ShowMessage(SMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            NameForm.ShowDialog()
        End While

        If NameForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            NameForm.Close()
            Exit Sub
        End If

        ' Both the search text and the item texts go through ToUpperAFT, so the substring test
        ' ignores case.
        SName = ToUpperAFT(NameForm.TXT_Name.Text)
        NameForm.Close()

        Cnt = 0

        PropForm = New General_Listbox_Form

        With ListView1
            ' A match on the main text adds the item once and skips its columns; otherwise each
            ' matching column adds its own entry labelled "column text (item text)", so one fluid
            ' can appear more than once.
            For Offset = 0 To .Items.Count - 1
                If ToUpperAFT(.Items(Offset).Text).IndexOf(SName) >= 0 Then
                    Cnt = Cnt + 1
                    PropForm.RENVEVIAListAdd(.Items(Offset).Text, SysPropGetIR(.Items(Offset).Tag))
                Else
                    For ColumnCnt = 1 To .Columns.Count - 1
                        If ToUpperAFT(.Items(Offset).SubItems(ColumnCnt).Text).IndexOf(ToUpperAFT(SName)) >= 0 Then
                            Cnt = Cnt + 1
                            PropForm.RENVEVIAListAdd(.Items(Offset).SubItems(ColumnCnt).Text & " (" & .Items(Offset).Text & ")", SysPropGetIR(.Items(Offset).Tag))
                        End If
                    Next ColumnCnt
                End If
            Next Offset
        End With

        If Cnt > 0 Then
            With PropForm
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    ' The key is rebuilt as "PXXXXX" plus the chosen identifier, so only
                    ' pure-fluid keys can be located here; a key that is not present makes the
                    ' indexer return Nothing.
                    KeyStr = MixKey(RPFLUID_PURE, 0) & ToSTR(.SelectedValue)
                    ListView1.Items(KeyStr).Selected = True
                    ListView1.Items(KeyStr).EnsureVisible()
                End If
            End With
            PropForm.Close()
        Else
            SMsg = "Could not find any matches to """ & SName & """."
            ShowMessage(SMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' A model with no Case here returns Nothing.
    ''' </summary>
    Friend Function GetStateModelText(ByRef ParamIndex As StateModelEnum) As String

        Select Case ParamIndex
            Case StateModelEnum.StateModelZConstant
                GetStateModelText = "Constant Z"
            Case StateModelEnum.StateModelIdealGas
                GetStateModelText = "Ideal Gas"
            Case StateModelEnum.StateModelTable
                GetStateModelText = "Table"
            Case StateModelEnum.StateModelRedlichKwong
                GetStateModelText = "Redlich-Kwong"
            Case StateModelEnum.StateModelThreeParameter
                GetStateModelText = "Three-parameter"
            Case StateModelEnum.StateModelSteamTables
                GetStateModelText = "Steam Tables"
            Case StateModelEnum.StateModelChempak
                GetStateModelText = "AFT Chempak"
            Case StateModelEnum.StateModelRefProp
                GetStateModelText = "NIST REFPROP"
            Case StateModelEnum.StateModelSoaveRedlichKwong
                GetStateModelText = "Soave-Redlich-Kwong"
            Case StateModelEnum.StateModelPengRobinson
                GetStateModelText = "Peng-Robinson"
        End Select
    End Function

    Friend Sub SetFluidSolidInfoOnReadin()

    End Sub

    ''' <summary>
    ''' Defaults are taken from project fluid 1 only. The state model is Redlich-Kwong when both Pc
    ''' and Tc units exist, and ideal gas otherwise. The enthalpy model is generalized when those
    ''' units exist and the acentric factor is nonzero; otherwise it is table when the first table
    ''' pressure point is above zero, and reference as the last choice.
    ''' </summary>
    Friend Sub ResetStateAndEnthalpyModels()
        Dim LocalFluidObj As Fluid

        With SystemData
            ' ProjectFluid(1) must exist before this is called, because its fields are read
            ' without a check.
            LocalFluidObj = .ProjectFluid(1)

            'Determine default state model
            If UnitsExist(LocalFluidObj.PcUnits) And UnitsExist(LocalFluidObj.TcUnits) Then
                .StateModel = StateModelEnum.StateModelRedlichKwong
            Else
                .StateModel = StateModelEnum.StateModelIdealGas
            End If

            'Determine default enthalpy model
            If UnitsExist(LocalFluidObj.PcUnits) And UnitsExist(LocalFluidObj.TcUnits) And LocalFluidObj.AcentricFactor <> 0 Then
                .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelGeneralized
            ElseIf LocalFluidObj.EnthalpyTablePressurePoint(1) > 0 Then
                .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelTable
            Else
                .EnthalpyModel = EnthalpyModelEnum.EnthalpyModelReference
            End If


        End With

    End Sub

End Module
