' Keeps a working copy of the shared system fluid settings so the analysis setup can edit, compare
' and report them before writing them back. The constructor and SyncInternalData fill
' LocalFluidData from ComponentData.SystemData. TransferDataToExternalObjects pushes it back one
' section at a time, and SetCorrectionsForSSL writes to SystemData directly and then resyncs.
' IsEquivalentTo and GetMyDifferencesListRelativeTo compare two instances for a chosen Section:
' the first checks field by field, the second mostly through the private description strings.
' Status grades each section as defined, undefined, or optional default or user defined, using
' LocalPipeObj's viscosity data when that field is set.
Imports System.Text


Namespace AnalysisSetup

    ''' <summary>
    ''' Analysis-setup data section for fluid properties. Every comparison and status check reads
    ''' LocalFluidData, LocalPipeObj or a freshly loaded default set, never SystemData itself, so
    ''' edits stay local until they are transferred.
    ''' </summary>
    Friend Class FluidPropertiesData
        Inherits DataSection

        ' for testing - don't make properties.
        Friend LocalFluidData As ComponentData.SystemProperties
        ''' <summary>
        ''' When set, this pipe's viscosity data replaces LocalFluidData.ViscosityData in
        ''' ViscosityStatus. No other member of this class reads it, and CopyMeFrom does not carry
        ''' it across.
        ''' </summary>
        Friend LocalPipeObj As Pipe_Cls

        Public Sub New()
            ' Snapshots the shared SystemData at construction, so a new section starts out
            ' matching the current project settings. Later changes to SystemData are not seen
            ' until SyncInternalData runs.
            LocalFluidData.CopyMeFrom(ComponentData.SystemData, , True)
        End Sub

        Friend Sub SyncInternalData()
            ' Re-copies LocalFluidData from SystemData with the same call as the constructor.
            ' SetCorrectionsForSSL relies on this after writing to SystemData, so a later transfer
            ' does not push older local values back.
            LocalFluidData.CopyMeFrom(ComponentData.SystemData, , True)
        End Sub

        Friend Overrides Sub CopyMeFrom(FluidDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
            ' Copies only the part chosen by SubSection from another instance's LocalFluidData. An
            ' argument of another DataSection type leaves this object unchanged.
            Dim FluidData As FluidPropertiesData = TryCast(FluidDataIn, FluidPropertiesData)
            If FluidData IsNot Nothing Then
                LocalFluidData.CopyMeFrom(FluidData.LocalFluidData, SubSection, True)
            End If
        End Sub

        ''' <summary>
        ''' Returns False at the first difference found. Each If block below applies when SubSection
        ''' names that section or is ALL_SECTIONS_IN_GROUP, and the solids and slurry definition
        ''' blocks check nothing.
        ''' </summary>
        Friend Overrides Function IsEquivalentTo(FluidDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
            Dim FluidData As FluidPropertiesData = TryCast(FluidDataIn, FluidPropertiesData)
            If FluidData IsNot Nothing Then
                With FluidData
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.Fluid Or
                    SubSection = AnalysisSetup.Section.SSL_CarrierFluid Then
                        ' The database source is checked first because it decides which
                        ' database-specific fields are compared further down.
                        If Not LocalFluidData.DatabaseSource = .LocalFluidData.DatabaseSource Then
                            Return False
                        End If
                        If Not LocalFluidData.NumberOfProjectFluids = .LocalFluidData.NumberOfProjectFluids Then
                            Return False
                        End If
                        ' Fluids are matched by position, so the same fluids in another order
                        ' count as different: Water then Air against Air then Water fails at n =
                        ' 1.
                        For n As Integer = 1 To LocalFluidData.NumberOfProjectFluids
                            If Not LocalFluidData.ProjectFluid(n).FluidName = .LocalFluidData.ProjectFluid(n).FluidName Then
                                Return False
                            End If
                            ' Each value is compared together with its units, so the same
                            ' temperature entered in other units still counts as a difference.
                            If Not LocalFluidData.Temperature = .LocalFluidData.Temperature Or Not LocalFluidData.TemperatureUnits = .LocalFluidData.TemperatureUnits Then
                                Return False
                            End If
                            If Not LocalFluidData.Density = .LocalFluidData.Density Or Not LocalFluidData.DensityUnits = .LocalFluidData.DensityUnits Then
                                Return False
                            End If
                            If Not LocalFluidData.Viscosity = .LocalFluidData.Viscosity Or Not LocalFluidData.ViscosityUnits = .LocalFluidData.ViscosityUnits Then
                                Return False
                            End If
                            If Not LocalFluidData.VaporPressure = .LocalFluidData.VaporPressure Or Not LocalFluidData.VaporPressureUnits = .LocalFluidData.VaporPressureUnits Then
                                Return False
                            End If
                        Next
                        If Not LocalFluidData.GammaSource = .LocalFluidData.GammaSource Then
                            Return False
                        End If
                        ' The user-entered ratio is compared only when the source is user, so with
                        ' any other source GammaUser may differ without making the two sets
                        ' unequal.
                        If LocalFluidData.GammaSource = GlobalDeclarations.GammaSourceEnum.GammaSourceUser Then
                            If Not LocalFluidData.GammaUser = .LocalFluidData.GammaUser Then
                                Return False
                            End If
                        End If
                        If Not LocalFluidData.GammaAccuracy = .LocalFluidData.GammaAccuracy Then
                            Return False
                        End If
                        ' The extra settings compared depend on the database. A source with no
                        ' Case here adds no checks in this block.
                        Select Case LocalFluidData.DatabaseSource
                            Case GlobalDeclarations.FluidDatabaseEnum.RENVEVIA_DATABASE
                                If Not LocalFluidData.StateModel = .LocalFluidData.StateModel Then
                                    Return False
                                End If
                                If Not LocalFluidData.EnthalpyModel = .LocalFluidData.EnthalpyModel Then
                                    Return False
                                End If
                                ' The user compressibility factor matters only under the
                                ' constant-Z state model, which is also the only model whose
                                ' description in StateEquationString includes it.
                                If LocalFluidData.StateModel = GlobalDeclarations.StateModelEnum.StateModelZConstant Then
                                    If Not LocalFluidData.CompressibilityFactorUser = .LocalFluidData.CompressibilityFactorUser Then
                                        Return False
                                    End If
                                End If
                            Case GlobalDeclarations.FluidDatabaseEnum.CHEMPAK, GlobalDeclarations.FluidDatabaseEnum.SSL_CHEMPAK_DEFAULT
                                If Not LocalFluidData.SonicSpeedAccuracy = .LocalFluidData.SonicSpeedAccuracy Then
                                    Return False
                                End If
                                If Not LocalFluidData.InterpolationAccuracy = .LocalFluidData.InterpolationAccuracy Then
                                    Return False
                                End If
                                If Not LocalFluidData.FractionUnitsType = .LocalFluidData.FractionUnitsType Then
                                    Return False
                                End If
                            Case GlobalDeclarations.FluidDatabaseEnum.NIST_REFPROP, GlobalDeclarations.FluidDatabaseEnum.SSL_NIST_DEFAULT
                                If Not LocalFluidData.FractionUnitsType = .LocalFluidData.FractionUnitsType Then
                                    Return False
                                End If
                        End Select


                        ' Mixture composition is compared only for the Chempak and NIST sources.
                        ' Per fluid, the component counts must match first, so the inner loop runs
                        ' to the same count on both sides.
                        If LocalFluidData.DatabaseSource = GlobalDeclarations.FluidDatabaseEnum.CHEMPAK Or LocalFluidData.DatabaseSource = GlobalDeclarations.FluidDatabaseEnum.SSL_CHEMPAK_DEFAULT Or
                        LocalFluidData.DatabaseSource = GlobalDeclarations.FluidDatabaseEnum.NIST_REFPROP Or LocalFluidData.DatabaseSource = GlobalDeclarations.FluidDatabaseEnum.SSL_NIST_DEFAULT Then

                            For nChemp As Integer = 1 To LocalFluidData.NumberOfProjectFluids
                                If Not LocalFluidData.ProjectFluid(nChemp).CPNumFluidsInMixture = .LocalFluidData.ProjectFluid(nChemp).CPNumFluidsInMixture Then
                                    Return False
                                End If
                                For nChempMix As Integer = 1 To LocalFluidData.ProjectFluid(nChemp).CPNumFluidsInMixture

                                    ' Components are matched by position, and fractions are
                                    ' compared exactly: 0.3 against 0.30000001 counts as a
                                    ' difference.
                                    If Not LocalFluidData.ProjectFluid(nChemp).CPMixture(nChempMix).Fluidname = .LocalFluidData.ProjectFluid(nChemp).CPMixture(nChempMix).Fluidname Then
                                        Return False
                                    End If
                                    If Not LocalFluidData.ProjectFluid(nChemp).CPMixture(nChempMix).MixtureFraction = .LocalFluidData.ProjectFluid(nChemp).CPMixture(nChempMix).MixtureFraction Then
                                        Return False
                                    End If
                                Next

                            Next

                        End If

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.ViscosityModel Then

                        ' the .chb is the viscosity model specifier - for all models
                        If Not LocalFluidData.ViscosityData.chb = .LocalFluidData.ViscosityData.chb Then
                            Return False
                        End If
                        ' the FirstViscosityConstant/ (l_2..ISSCLX) are the model dependent variables
                        If Not LocalFluidData.ViscosityData.IsEquivalentTo(.LocalFluidData.ViscosityData) Then
                            Return False
                        End If
                        ' homo-scaleup - also tests need data
                        If LocalFluidData.NumberOfProjectFluids > 0 And .LocalFluidData.NumberOfProjectFluids > 0 Then ' until have active section
                            ' Only the scale-up values of fluid 1 are compared, however many
                            ' project fluids there are.
                            If Not LocalFluidData.ProjectFluid(1).NSLScaleData.Equals(.LocalFluidData.ProjectFluid(1).NSLScaleData) Then
                                Return False
                            End If
                            If Not LocalFluidData.ProjectFluid(1).NSLScaleSize = .LocalFluidData.ProjectFluid(1).NSLScaleSize Then
                                Return False
                            End If
                            If Not LocalFluidData.ProjectFluid(1).NSLScaleMaterialType = .LocalFluidData.ProjectFluid(1).NSLScaleMaterialType Then
                                Return False
                            End If
                            If Not LocalFluidData.ProjectFluid(1).NSLScaleMaterial = .LocalFluidData.ProjectFluid(1).NSLScaleMaterial Then
                                Return False
                            End If
                            If Not LocalFluidData.ProjectFluid(1).NSLScaleIDUnits = .LocalFluidData.ProjectFluid(1).NSLScaleIDUnits Then
                                Return False
                            End If
                        ElseIf LocalFluidData.NumberOfProjectFluids > 0 Or .LocalFluidData.NumberOfProjectFluids > 0 Then
                            ' Reached when exactly one side has fluids: 0 against 2 returns False.
                            ' With 0 against 0, the scale-up checks are skipped and this block
                            ' passes.
                            Return False
                        End If
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                        SubSection = Section.HeatTransfer Then
                        If Not LocalFluidData.VariableProperties = .LocalFluidData.VariableProperties Then
                            Return False
                        End If
                        If Not LocalFluidData.ConstantDensity = .LocalFluidData.ConstantDensity Then
                            Return False
                        End If
                    End If

                    ' Status grades MultipleFluids from VariableProperties alone, so that section
                    ' is judged here by the same two fields as heat transfer.
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.HeatTransfer Or
                    SubSection = Section.MultipleFluids Then
                        If Not LocalFluidData.VariableProperties = .LocalFluidData.VariableProperties Then
                            Return False
                        End If
                        If Not LocalFluidData.ConstantDensity = .LocalFluidData.ConstantDensity Then
                            Return False
                        End If
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.LaminarNonNewtonianCorrections Then
                        ' The whole KCorrectForNonnewtonian value is compared here, whereas
                        ' CorrectionsStatus looks only at its bits 1 to 4.
                        If Not LocalFluidData.KCorrectForNonnewtonianApplied = .LocalFluidData.KCorrectForNonnewtonianApplied Then
                            Return False
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonian = .LocalFluidData.KCorrectForNonnewtonian Then
                            Return False
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonianMethod = .LocalFluidData.KCorrectForNonnewtonianMethod Then
                            Return False
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonianJctsUsed = .LocalFluidData.KCorrectForNonnewtonianJctsUsed Then
                            Return False
                        End If
                        If Not LocalFluidData.UseATKFInTurbulent = .LocalFluidData.UseATKFInTurbulent Then
                            Return False
                        End If
                        If Not LocalFluidData.ATKFMethod = .LocalFluidData.ATKFMethod Then
                            Return False
                        End If
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.SSL_SolidsDefinition Then
                        ' SSL data
                        ' skip what we haven't put in yet...
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.SSL_SlurryDefinition Then
                        ' skip what we haven't put in yet...

                    End If


                End With
            End If
            ' Reached when no check failed, and also whenever FluidDataIn is not a
            ' FluidPropertiesData.
            Return True

        End Function
        ''' <summary>
        ''' Builds a readable list of changes, treating FluidDataIn as the earlier state and this
        ''' instance as the later one, so each entry reads from the argument to this object. Most
        ''' checks compare the description strings below rather than raw fields, so settings that
        ''' print the same text give no entry.
        ''' </summary>
        Friend Overrides Function GetMyDifferencesListRelativeTo(FluidDataIn As DataSection, Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder

            Dim DiffsSB As New StringBuilder
            Dim FluidData As FluidPropertiesData = TryCast(FluidDataIn, FluidPropertiesData)
            If FluidData IsNot Nothing Then

                With FluidData
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.Fluid Or
                    SubSection = AnalysisSetup.Section.SSL_CarrierFluid Then
                        ' The overview text covers the database prefix, fluid names and mixture
                        ' fractions in one comparison, so any change among them gives a single
                        ' entry quoting both full texts.
                        If Not OverviewString() = .OverviewString() Then
                            DiffsSB.AppendLine("Fluid changed from: " & vbCrLf & "'" & .OverviewString() & "'" & vbCrLf & "to" & vbCrLf & "'" & OverviewString() & "'")
                        End If
                        ' All eight basic property values and units collapse into one message that
                        ' shows no values.
                        If Not LocalFluidData.Temperature = .LocalFluidData.Temperature Or Not LocalFluidData.TemperatureUnits = .LocalFluidData.TemperatureUnits Or
                        Not LocalFluidData.Density = .LocalFluidData.Density Or Not LocalFluidData.DensityUnits = .LocalFluidData.DensityUnits Or
                        Not LocalFluidData.Viscosity = .LocalFluidData.Viscosity Or Not LocalFluidData.ViscosityUnits = .LocalFluidData.ViscosityUnits Or
                        Not LocalFluidData.VaporPressure = .LocalFluidData.VaporPressure Or Not LocalFluidData.VaporPressureUnits = .LocalFluidData.VaporPressureUnits Then
                            DiffsSB.AppendLine("Fluid Properties changed.")
                        End If
                        ' When both sides use a database other than RENVEVIA, both strings read
                        ' N/A, so a differing stored state model gives no entry.
                        If Not StateEquationString() = .StateEquationString() Then
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Equation of State", .StateEquationString(), StateEquationString()))
                        End If
                        If Not EnthalpyModelString() = .EnthalpyModelString() Then
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Enthalpy Model", .EnthalpyModelString(), EnthalpyModelString()))
                        End If
                        If Not MixtureUnitString() = .MixtureUnitString() Then
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Fraction Basis for Mixtures", .MixtureUnitString(), MixtureUnitString()))
                        End If
                        ' GammaString shows the user value only when GammaSource is 1, so a
                        ' changed GammaUser under any other source is not reported.
                        If Not GammaString() = .GammaString() Then
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Specific Heat Ratio", .GammaString(), GammaString()))
                        End If
                        If Not AccuracyString() = .AccuracyString() Then
                            ' Both accuracy texts span several lines, and the whole block is
                            ' quoted on each side.
                            DiffsSB.AppendLine("Accuracy changed from: " & vbCrLf & "'" & .AccuracyString() & "'" & vbCrLf & "to" & vbCrLf & "'" & AccuracyString() & "'")
                        End If

                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.SSL_SlurryModel Then
                        ' skip what we haven't put in yet...
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.ViscosityModel Then

                        ' the .chb is the viscosity model specifier - for all models
                        If Not ViscosityModelString() = .ViscosityModelString() Then
                            ' Only the model name is compared here; changed model constants under
                            ' the same model give no entry, although IsEquivalentTo would report
                            ' them.
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Viscosity Model", .ViscosityModelString(), ViscosityModelString()))
                        End If
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.HeatTransfer Then
                        If Not HeatTransferModelString() = .HeatTransferModelString() Then
                            ' The heat-transfer text also carries the constant-density note for
                            ' the settings that use it, so toggling ConstantDensity under those
                            ' settings shows up here.
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Fluid Properties (Heat Transfer)", .HeatTransferModelString(), HeatTransferModelString()))
                        End If
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.MultipleFluids Then
                        ' Status for MultipleFluids only tells whether VariableProperties is the
                        ' constant setting. A switch between two non-constant settings gives no
                        ' entry here, though the heat-transfer line above reports it.
                        If Not Status(Section.MultipleFluids) = .Status(Section.MultipleFluids) Then
                            DiffsSB.AppendLine("Variable Fluids changed.")
                        End If
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.LaminarNonNewtonianCorrections Then
                        If Not LocalFluidData.KCorrectForNonnewtonianApplied = .LocalFluidData.KCorrectForNonnewtonianApplied Then
                            ' The raw values are shown through CStr rather than a description
                            ' string.
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Apply Corrections", CStr(.LocalFluidData.KCorrectForNonnewtonianApplied), CStr(LocalFluidData.KCorrectForNonnewtonianApplied)))
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonianMethod = .LocalFluidData.KCorrectForNonnewtonianMethod Or
                        Not LocalFluidData.ATKFMethod = .LocalFluidData.ATKFMethod Then
                            ' A change in either the correction method or the ATKF variant gives
                            ' one entry, because CorrectionMethodString folds both into a single
                            ' text.
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Correction  Method", .CorrectionMethodString(), CorrectionMethodString()))
                        End If

                        If Not LocalFluidData.UseATKFInTurbulent = .LocalFluidData.UseATKFInTurbulent Then
                            DiffsSB.AppendLine(GetDifferenceStringForInput("Apply ATKF in Turbulent Region", CStr(.LocalFluidData.UseATKFInTurbulent), CStr(LocalFluidData.UseATKFInTurbulent)))
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonian = .LocalFluidData.KCorrectForNonnewtonian Then
                            ' The corrections mask and the junction-type setting are only flagged
                            ' as changed, without old or new values.
                            DiffsSB.AppendLine("'Apply Corrections To' changed")
                        End If
                        If Not LocalFluidData.KCorrectForNonnewtonianJctsUsed = .LocalFluidData.KCorrectForNonnewtonianJctsUsed Then
                            DiffsSB.AppendLine("'Apply Corrections to Junction Types' changed")
                        End If
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.SSL_SolidsDefinition Then
                        ' skip what we haven't put in yet...
                    End If
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or
                    SubSection = Section.SSL_SlurryDefinition Then
                        ' skip what we haven't put in yet...
                    End If

                End With
            End If
            ' The leading line break is added only when something was found, so an empty result
            ' stays at length zero and callers can test Length to see whether anything changed.
            If DiffsSB.Length > 0 Then
                DiffsSB.Insert(0, vbCrLf)
            End If
            Return DiffsSB
        End Function

        Friend Overrides Sub TransferDataToExternalObjects(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
            ' Writes the local copy into SystemData one section at a time. SubSection is not
            ' consulted, so every section is pushed on each call.
            ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.Fluid, True)
            ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.HeatTransfer, True)
            ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.ViscosityModel, True)
            ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.LaminarNonNewtonianCorrections, True)
            ' The slurry sections are pushed only when SSL is enabled; otherwise SystemData's
            ' slurry values are left as they are.
            If GlobalDeclarations.SSLEnabled Then
                ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.SSL_CarrierFluid, True)
                ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.SSL_SlurryModel, True)
                ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.SSL_SlurryDefinition, True)
                ComponentData.SystemData.CopyMeFrom(LocalFluidData, Section.SSL_SolidsDefinition, True)

            End If
        End Sub
        ''' <summary>
        ''' Writes straight to SystemData rather than to the local copy. Turning SSL on clears only
        ''' the applied flag. Turning it off restores the correction bits, method, junction setting
        ''' and ATKF options from defaults, but leaves the applied flag unchanged.
        ''' </summary>
        Friend Sub SetCorrectionsForSSL(SSL_ON As Boolean)
            If SSL_ON Then
                ComponentData.SystemData.KCorrectForNonnewtonianApplied = False

            Else
                Dim DefaultSysPropsForDefaults As ComponentData.SystemProperties = Nothing
                ' Defaults go into a separate variable, so only the fields assigned below change
                ' in SystemData.
                ComponentData.LoadSysDataDefaults(DefaultSysPropsForDefaults)
                With ComponentData.SystemData
                    ' Each line reads one bit from the default mask and writes it at the same
                    ' position in SystemData's mask; only positions 1 to 4 are restored.
                    PutBit(GetBit(1, DefaultSysPropsForDefaults.KCorrectForNonnewtonian), 1, .KCorrectForNonnewtonian)
                    PutBit(GetBit(2, DefaultSysPropsForDefaults.KCorrectForNonnewtonian), 2, .KCorrectForNonnewtonian)
                    PutBit(GetBit(3, DefaultSysPropsForDefaults.KCorrectForNonnewtonian), 3, .KCorrectForNonnewtonian)
                    PutBit(GetBit(4, DefaultSysPropsForDefaults.KCorrectForNonnewtonian), 4, .KCorrectForNonnewtonian)
                    .KCorrectForNonnewtonianMethod = DefaultSysPropsForDefaults.KCorrectForNonnewtonianMethod
                    .KCorrectForNonnewtonianJctsUsed = DefaultSysPropsForDefaults.KCorrectForNonnewtonianJctsUsed
                    .UseATKFInTurbulent = DefaultSysPropsForDefaults.UseATKFInTurbulent
                    .ATKFMethod = DefaultSysPropsForDefaults.ATKFMethod
                End With

            End If
            ' Must come last, so LocalFluidData picks up the SystemData changes made above.
            SyncInternalData()

        End Sub


        ''' <summary>
        ''' Sends each section to its own grading. The carrier-fluid section reuses the fluid check,
        ''' and MultipleFluids follows the same rule as HeatTransferStatus. A section with no Case
        ''' returns the default value of the Status type.
        ''' </summary>
        Friend Overrides Function Status(Optional ByVal SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As AnalysisSetup.Status
            Select Case SubSection
                Case Section.Fluid
                    Return FluidStatus()
                Case Section.ViscosityModel
                    Return ViscosityStatus()
                Case Section.HeatTransfer
                    Return HeatTransferStatus()
                Case Section.MultipleFluids
                    If LocalFluidData.VariableProperties = GlobalDeclarations.FluidPropertiesEnum.FluidPropertiesConstant Then
                        Return AnalysisSetup.Status.OptionalDefault
                    Else
                        Return AnalysisSetup.Status.OptionalUserDefined
                    End If
                Case Section.LaminarNonNewtonianCorrections
                    Return CorrectionsStatus()
                Case Section.SSL_SlurryModel
                    With LocalFluidData
                        ' User defined as soon as the calculation method is not the detailed one,
                        ' or the slurry type is neither simple nor zero. For example, detailed
                        ' with type 0 is default, while detailed with any other non-simple type is
                        ' user defined.
                        If (.SlurryCalcMethod <> GlobalDeclarations.slurrycalcEnum.slurrycalcDetailed) Or
                            ((.SlurryType <> GlobalDeclarations.slrSlurryTypeEnum.slurrytypeSimple) And
                                (.SlurryType <> 0)) Then
                            Return AnalysisSetup.Status.OptionalUserDefined
                        Else
                            Return AnalysisSetup.Status.OptionalDefault
                        End If
                    End With
                Case Section.SSL_CarrierFluid
                    Return FluidStatus()
                Case Section.SSL_SolidsDefinition
                    Return SolidsDefinitionStatus()
                Case Section.SSL_SlurryDefinition
                    Return SlurryDefinitionStatus()
                Case Section.ALL_SECTIONS_IN_GROUP
                    ' honestly, the group would only be used for comparisons.
                    Dim TempStatus As AnalysisSetup.Status = AnalysisSetup.Status.Defined
                    ' if any subsection defined, then it's defined.  Any undefined, so it's undefined.
                    For n As Section = Section.Fluid To CType(10, Section)
                        ' Only sections valid for this application are graded, each through a
                        ' recursive Status call. Any graded value other than zero, OptionalDefault
                        ' or OptionalUserDefined turns the group Undefined; otherwise it stays
                        ' Defined.
                        If IsAnalysisSetupSectionValidForApp(n) Then
                            If Status(n) <> 0 And Status(n) <> AnalysisSetup.Status.OptionalDefault And Status(n) <> AnalysisSetup.Status.OptionalUserDefined Then
                                TempStatus = AnalysisSetup.Status.Undefined
                            End If
                        End If
                    Next
                    Return TempStatus
                Case Else
                    Exit Select
            End Select
        End Function

        ''' <summary>
        ''' Arrays are read from index 1, so a Length of 1 counts as having no fluid and gives
        ''' Undefined, as does an empty first name. An array that is Nothing is graded Defined.
        ''' </summary>
        Private Function FluidStatus() As AnalysisSetup.Status
            ' For SSL fluid can be unknown.
            With LocalFluidData
                If Not .ProjectFluid Is Nothing Then
                    If .ProjectFluid.Length > 1 Then
                        If EmptyString(.ProjectFluid(1).FluidName) Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                    Else
                        Return AnalysisSetup.Status.Undefined
                    End If
                End If
            End With

            Return AnalysisSetup.Status.Defined
        End Function

        ''' <summary>
        ''' Checks that each parameter the chosen model needs is strictly positive. A missing
        ''' viscosity source or the Newtonian model gives OptionalDefault, and a model that passes
        ''' its checks gives OptionalUserDefined.
        ''' </summary>
        Private Function ViscosityStatus() As AnalysisSetup.Status
            ' AnalysisVariableType = 3 - pressure drop ->length 4 - Flow Rate -> Pressure.
            ' AnalysisVariableType = 5 - length->pressure drop 6- pressure->flow rate
            'AnalysisVariableType = 7 - Variable Pipe (multiple pipes)
            If LocalFluidData.NumberOfProjectFluids > 0 Then
                ' Only the first fluid's independent-variable type decides this early return.
                Select Case LocalFluidData.ProjectFluid(1).IndependentVariableType
                    Case GlobalDeclarations.AnalysisVariableTypes.PressureDrop2Length, GlobalDeclarations.AnalysisVariableTypes.FlowRate2Pressure, GlobalDeclarations.AnalysisVariableTypes.Length2PressureDrop, GlobalDeclarations.AnalysisVariableTypes.Pressure2FlowRate, GlobalDeclarations.AnalysisVariableTypes.PressureDrop2Length_VarPipe
                        ' these analyses do not require viscosity data
                        Return AnalysisSetup.Status.OptionalUserDefined

                End Select
            End If

            ' Holds the model to be graded: taken from LocalPipeObj when it is set, otherwise from
            ' the local fluid data.
            Dim HoldingViscModel As New ViscosityModel

            If LocalPipeObj Is Nothing Then
                If LocalFluidData.ViscosityData Is Nothing Then
                    ' 1.3.5-1 not sure this ever will get called, without a pipe, with a valid NewFluidData model.  Keep just in case.
                    Return AnalysisSetup.Status.OptionalDefault
                Else
                    ' 1.3.5-1 expected usage
                    HoldingViscModel.CopyMeFrom(LocalFluidData.ViscosityData)
                End If
            Else
                If Not (LocalPipeObj.ViscosityData Is Nothing) Then
                    HoldingViscModel.CopyMeFrom(LocalPipeObj.ViscosityData)
                Else
                    ' 1.3.5-1 expected usage
                    Return AnalysisSetup.Status.OptionalDefault
                End If
            End If

            With HoldingViscModel
                ' Any required parameter that is zero or negative gives Undefined. For example,
                ' Power Law with a first constant of 0.5 and an exponent of 0 fails at the
                ' exponent check.
                Select Case .chb

                    Case ViscosityModel.ViscosityModelEnum.VISCOS_NHNC
                        Return AnalysisSetup.Status.OptionalDefault
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_DUFFY
                        If Not .FirstViscosityConstant > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_BRECHT
                        If Not .FirstViscosityConstant > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_POWLAW
                        If Not .FirstViscosityConstant > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                        If Not .PowerLawExponentN > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_BINGHAM
                        If Not .FirstViscosityConstant > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                        If Not .BinghamYieldStress > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                    ' MISSING has no checks and, like a model that passes its checks, ends at
                    ' OptionalUserDefined.
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_MISSING
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_HOMO_SCALEUP
                        ' either data points or the generic - using pipe diameter
                        If LocalFluidData.ProjectFluid(1).NSLScaleData.NumDataPoints > 1 Then
                            ' do nothing
                        Else
                            ' With one data point or none, NSLScaleIDFeet must be positive: one
                            ' point and 0 gives Undefined. These values always come from fluid 1
                            ' of the local data, even when the model came from LocalPipeObj.
                            If LocalFluidData.ProjectFluid(1).NSLScaleIDFeet <= 0 Then
                                Return AnalysisSetup.Status.Undefined
                            End If
                        End If
                    Case ViscosityModel.ViscosityModelEnum.VISCOS_HERSCHEL_BULKLEY
                        If Not .FirstViscosityConstant > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                        If Not .HerschelBulkleyExponentN > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If
                        If Not .HerschelBulkleyYieldStress > 0 Then
                            Return AnalysisSetup.Status.Undefined
                        End If

                End Select

            End With

            Return AnalysisSetup.Status.OptionalUserDefined

        End Function

        ''' <summary>
        ''' OptionalDefault only for the constant-properties setting; every other VariableProperties
        ''' value counts as user defined.
        ''' </summary>
        Private Function HeatTransferStatus() As AnalysisSetup.Status
            If LocalFluidData.VariableProperties = GlobalDeclarations.FluidPropertiesEnum.FluidPropertiesConstant Then
                Return AnalysisSetup.Status.OptionalDefault
            Else
                Return AnalysisSetup.Status.OptionalUserDefined
            End If

        End Function

        ''' <summary>
        ''' Loads a fresh default set on every call and returns OptionalDefault only when every
        ''' compared setting matches it, with bits 1 to 4 of KCorrectForNonnewtonian compared one by
        ''' one. Any single difference gives OptionalUserDefined, and bits above 4 are not looked
        ''' at.
        ''' </summary>
        Private Function CorrectionsStatus() As AnalysisSetup.Status
            Dim DefaultLoadedInSysData As New ComponentData.SystemProperties

            ComponentData.LoadSysDataDefaults(DefaultLoadedInSysData)

            With LocalFluidData
                If GetBit(1, .KCorrectForNonnewtonian) = GetBit(1, DefaultLoadedInSysData.KCorrectForNonnewtonian) Then
                    If GetBit(2, .KCorrectForNonnewtonian) = GetBit(2, DefaultLoadedInSysData.KCorrectForNonnewtonian) Then
                        If GetBit(3, .KCorrectForNonnewtonian) = GetBit(3, DefaultLoadedInSysData.KCorrectForNonnewtonian) Then
                            If GetBit(4, .KCorrectForNonnewtonian) = GetBit(4, DefaultLoadedInSysData.KCorrectForNonnewtonian) Then
                                If .KCorrectForNonnewtonianMethod = DefaultLoadedInSysData.KCorrectForNonnewtonianMethod Then
                                    If .KCorrectForNonnewtonianJctsUsed = DefaultLoadedInSysData.KCorrectForNonnewtonianJctsUsed Then
                                        If .UseATKFInTurbulent = DefaultLoadedInSysData.UseATKFInTurbulent Then
                                            If .ATKFMethod = DefaultLoadedInSysData.ATKFMethod Then
                                                If .KCorrectForNonnewtonianApplied = DefaultLoadedInSysData.KCorrectForNonnewtonianApplied Then
                                                    Return AnalysisSetup.Status.OptionalDefault
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End With
            Return AnalysisSetup.Status.OptionalUserDefined

        End Function

        Private Function SlurryDefinitionStatus() As AnalysisSetup.Status
            ' Always OptionalDefault, whatever the data, so the solids and slurry definitions
            ' never make the group Undefined.
            Return AnalysisSetup.Status.OptionalDefault

        End Function

        Private Function SolidsDefinitionStatus() As AnalysisSetup.Status
            ' Always OptionalDefault, whatever the data.
            Return AnalysisSetup.Status.OptionalDefault

        End Function


        ''' <summary>
        ''' Builds the text GetMyDifferencesListRelativeTo compares and quotes: a database prefix,
        ''' then one line per fluid with any mixture components and fractions. A source with no Case
        ''' gets no prefix. For example, Chempak with two fluids, the second a two-component mix,
        ''' gives the prefix, a line break, the first name, then a second line reading the second
        ''' name, a dash, then A (0.3), B (0.7).
        ''' </summary>
        Private Function OverviewString() As String
            ' Get basic fluid properties
            Dim AllFluidData As String = ""

            Select Case LocalFluidData.DatabaseSource
                Case GlobalDeclarations.FluidDatabaseEnum.RENVEVIA_DATABASE
                    AllFluidData &= GlobalDeclarations.AFTAppName & " Standard: "
                Case GlobalDeclarations.FluidDatabaseEnum.CREST
                    AllFluidData &= "ASME Steam Tables: "
                Case GlobalDeclarations.FluidDatabaseEnum.CHEMPAK, GlobalDeclarations.FluidDatabaseEnum.SSL_CHEMPAK_DEFAULT
                    AllFluidData &= "Chempak: "
                Case GlobalDeclarations.FluidDatabaseEnum.NIST_REFPROP, GlobalDeclarations.FluidDatabaseEnum.SSL_NIST_DEFAULT
                    AllFluidData &= "NIST REFPROP: "
            End Select

            If LocalFluidData.NumberOfProjectFluids < 1 Then
                ' With no fluids, the text is just the prefix followed by Undefined.
                Return AllFluidData & "Undefined"
            Else
                Dim ListOfFluids As String = ""
                ' compile list of fluids with percentages.
                For n As Integer = 1 To LocalFluidData.NumberOfProjectFluids
                    If n <> 1 Then
                        ListOfFluids &= vbCrLf
                    End If
                    If GlobalDeclarations.SSLEnabled Then
                        ' Under SSL, a fluid named User Specified with a database source of 0 is
                        ' shown as Unspecified.
                        If LocalFluidData.DatabaseSource = 0 AndAlso
                                LocalFluidData.ProjectFluid(n).FluidName = "User Specified" Then
                            ListOfFluids &= "Unspecified"
                        Else
                            ListOfFluids &= LocalFluidData.ProjectFluid(n).FluidName
                        End If
                    Else
                        ListOfFluids &= LocalFluidData.ProjectFluid(n).FluidName
                    End If

                    If LocalFluidData.ProjectFluid(n).CPNumFluidsInMixture > 0 Then
                        ListOfFluids &= " - "
                        For k As Integer = 1 To LocalFluidData.ProjectFluid(n).CPNumFluidsInMixture
                            ' The separator follows every component except the last, so no
                            ' trailing comma remains.
                            ListOfFluids &= LocalFluidData.ProjectFluid(n).CPMixture(k).Fluidname & " (" & LocalFluidData.ProjectFluid(n).CPMixture(k).MixtureFraction & ")" &
                                If(k <> LocalFluidData.ProjectFluid(n).CPNumFluidsInMixture, ", ", "")
                        Next
                    End If
                Next

                ' The line break after the prefix appears only with two or more fluids; a single
                ' fluid stays on the same line as the prefix.
                Return AllFluidData & If(LocalFluidData.NumberOfProjectFluids > 1, vbCrLf, "") & ListOfFluids
            End If

        End Function

        ''' <summary>
        ''' Declared without a return type, so it returns Object. Chempak and NIST sources fall out
        ''' of the Select to the final Return, where FractionUnitsType 1 gives Mass and any other
        ''' value gives Mole. Every other source gives N/A.
        ''' </summary>
        Private Function MixtureUnitString()
            Select Case LocalFluidData.DatabaseSource
                Case GlobalDeclarations.FluidDatabaseEnum.CHEMPAK, GlobalDeclarations.FluidDatabaseEnum.SSL_CHEMPAK_DEFAULT
                Case GlobalDeclarations.FluidDatabaseEnum.NIST_REFPROP, GlobalDeclarations.FluidDatabaseEnum.SSL_NIST_DEFAULT
                Case Else
                    Return "N/A"
            End Select
            ' FractionUnitsType = type of weighting used for mixtures
            '                   1 = mass based
            '                   2 = mole based (default)
            Return If(LocalFluidData.FractionUnitsType = 1, "Mass", "Mole")

        End Function

        ''' <summary>
        ''' Chempak sources report the interpolation and sonic-speed accuracy; other sources show
        ''' N/A for both. For each, 2 reads Standard and any other value High, and a GammaSource of
        ''' 1 shows N/A for the specific heat ratio.
        ''' </summary>
        Private Function AccuracyString() As String
            Dim StrTemp As String = ""

            ' get information identical for all fluids.  Accuracy info.
            Select Case LocalFluidData.DatabaseSource
                Case GlobalDeclarations.FluidDatabaseEnum.CHEMPAK, GlobalDeclarations.FluidDatabaseEnum.SSL_CHEMPAK_DEFAULT
                    StrTemp &= "State: " & If(LocalFluidData.InterpolationAccuracy = 2, "Standard", "High") & vbCrLf
                    StrTemp &= "Sonic Velocity: " & If(LocalFluidData.SonicSpeedAccuracy = 2, "Standard", "High") & vbCrLf
                    StrTemp &= "Specific Heat Ratio: " & If(LocalFluidData.GammaSource = 1, "N/A", If(LocalFluidData.GammaAccuracy = 2, "Standard", "High"))
                Case Else
                    StrTemp = "State: N/A" & vbCrLf & "Sonic Velocity: N/A" & vbCrLf & "Specific Heat Ratio: " & If(LocalFluidData.GammaSource = 1, "N/A", If(LocalFluidData.GammaAccuracy = 2, "Standard", "High"))
            End Select
            Return StrTemp

        End Function

        Private Function GammaString() As String

            ' A GammaSource of 1 shows the user value after the User label; any other source shows
            ' Library.
            Return If(LocalFluidData.GammaSource = 1, "User: " & LocalFluidData.GammaUser, "Library")

        End Function

        Private Function StateEquationString() As String
            Dim FluidEnquatonOfState As String

            ' The equation of state applies only to the RENVEVIA database. A state model not listed
            ' below leaves the result as Nothing.
            If LocalFluidData.DatabaseSource <> GlobalDeclarations.FluidDatabaseEnum.RENVEVIA_DATABASE Then
                FluidEnquatonOfState = "N/A"
            Else
                Select Case LocalFluidData.StateModel
                    Case GlobalDeclarations.StateModelEnum.StateModelZConstant
                        ' Only this case puts a number in the text, so a changed compressibility
                        ' factor is reported only under the constant-Z model.
                        FluidEnquatonOfState = "Constant Z: " & LocalFluidData.CompressibilityFactorUser
                    Case GlobalDeclarations.StateModelEnum.StateModelIdealGas
                        FluidEnquatonOfState = "Ideal Gas"
                    Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong
                        FluidEnquatonOfState = "Redlich-Kwong"
                    Case GlobalDeclarations.StateModelEnum.StateModelThreeParameter
                        FluidEnquatonOfState = "Three-Parameter"
                    Case GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong
                        FluidEnquatonOfState = "Soave-Redlich-Kwong"
                    Case GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                        FluidEnquatonOfState = "Peng-Robinson"

                End Select
            End If
            Return FluidEnquatonOfState

        End Function

        Private Function EnthalpyModelString() As String
            Dim FluidEnthalpyModel As String

            ' As with the state equation, only RENVEVIA has an enthalpy model. An unlisted value
            ' returns Nothing.
            If LocalFluidData.DatabaseSource <> GlobalDeclarations.FluidDatabaseEnum.RENVEVIA_DATABASE Then
                FluidEnthalpyModel = "N/A"
            Else
                Select Case LocalFluidData.EnthalpyModel
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelGeneralized
                        FluidEnthalpyModel = "Generalized"
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelReference
                        FluidEnthalpyModel = "Reference"
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelTable
                        FluidEnthalpyModel = "Table"
                End Select
            End If
            Return FluidEnthalpyModel

        End Function

        Private Function ViscosityModelString() As String

            ' Maps the viscosity model specifier to its display name for the difference list. A
            ' value with no Case falls out of the Select and returns Nothing.
            Select Case LocalFluidData.ViscosityData.chb
                Case ViscosityModel.ViscosityModelEnum.VISCOS_NHNC
                    Return "Newtonian"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_DUFFY
                    Return "Paper Stock - Duffy"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_BRECHT
                    Return "Paper Stock - Brecht and Heller"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_POWLAW
                    Return "Power Law"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_BINGHAM
                    Return "Bingham Plastic"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_MISSING
                    Return "MISSING_VISC"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_HOMO_SCALEUP
                    Return "Homogeneous Scale-up"
                Case ViscosityModel.ViscosityModelEnum.VISCOS_HERSCHEL_BULKLEY
                    Return "Herschel-Bulkley"
            End Select

        End Function

        Private Function HeatTransferModelString() As String

            ' Only the variable and single-fluid energy-balance settings add the constant-density
            ' note. The multiple-fluids text ignores ConstantDensity, and a value with no Case
            ' returns Nothing.
            Select Case LocalFluidData.VariableProperties
                Case GlobalDeclarations.FluidPropertiesEnum.FluidPropertiesConstant
                    Return "Constant"
                Case GlobalDeclarations.FluidPropertiesEnum.FluidPropertiesVariable
                    Return "Variable" & If(LocalFluidData.ConstantDensity, " (Constant Density)", "")
                Case GlobalDeclarations.FluidPropertiesEnum.FluidEnergyBalanceSingleFluid
                    Return "Heat Transfer With Energy Balance (Single Fluid)" & If(LocalFluidData.ConstantDensity, " (Constant Density)", "")
                Case GlobalDeclarations.FluidPropertiesEnum.FluidEnergyBalanceMultipleFluids
                    Return "Heat Transfer With Energy Balance (Multiple Fluids)"
            End Select

        End Function
        Private Function CorrectionMethodString() As String

            ' The ATKF variant is shown only when the method is ATKF, and only the improved
            ' variant adds a suffix. A method other than ATKF or pipe friction reads None.
            If LocalFluidData.KCorrectForNonnewtonianMethod = ComponentData.kcorrectTypeEnum.kcorrectATKF Then
                Return "Adjusted Turbulent K Factor Method" & If(LocalFluidData.ATKFMethod = ComponentData.ATKFMethodEnum.atkfImproved, " (Improved)", "")
            ElseIf LocalFluidData.KCorrectForNonnewtonianMethod = ComponentData.kcorrectTypeEnum.kcorrectPipeFriction Then
                Return "Non-Newtonian to Newtonian Friction Ratio Multiplier"
            Else
                Return "None"
            End If
        End Function

    End Class
End Namespace
