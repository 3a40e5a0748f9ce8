' Holds an editable copy of solver settings for heat-transfer sectioning and advanced solution
' parameters. The values are read from ComponentData.SolutionData when the object is constructed
' and written back there by TransferDataToExternalObjects. CopyMeFrom, IsEquivalentTo and
' GetMyDifferencesListRelativeTo each take another DataSection and work field by field, limited to
' the sub-section asked for; ALL_SECTIONS_IN_GROUP covers every one. Status reports whether a
' sub-section still holds its built-in defaults, and for the whole group it folds the per-section
' results together. Only the HeatTransferSectioning and AdvancedParameters branches move or
' compare any fields.
Imports ParametricDataDotNetStandard
Imports AnalysisSetupDll

Namespace AnalysisSetup
    Friend Class MiscData
        Inherits DataSection
        ''' <summary>
        ''' Counts of thermal sections used for pipes and for heat exchangers; Status treats 10 for
        ''' both as the default.
        ''' </summary>
        Friend NumPipeThermSections As Integer,
           NumHEXThermSections As Integer
        ''' <summary>
        ''' Status treats these defaults as untouched: EnergyBalance, FlowBalance and
        ''' CheckRelaxResistance True, ResistanceTol 1/1000 as a Single, DisableEnthalpyMatchLogic
        ''' False.
        ''' </summary>
        Friend EnergyBalance As Boolean, FlowBalance As Boolean, CheckRelaxResistance As Boolean, ResistanceTol As Single, DisableEnthalpyMatchLogic As Boolean
        ''' <summary>
        ''' Status counts False as the default.
        ''' </summary>
        Friend UseImprovedStagStaticMethod As Boolean
        ''' <summary>
        ''' Status counts 1/10000, rounded to a Single, as the default.
        ''' </summary>
        Friend PressureMinAllowed As Single
        ''' <summary>
        ''' Held as a Double, unlike the Single tolerances, so comparisons here use Double equality;
        ''' Status counts 10/1000000 as the default.
        ''' </summary>
        Friend KnownCvxTTurbulentTolerance As Double

        ''' <summary>
        ''' Snapshots the current shared solution settings, so ComponentData.SolutionData must be
        ''' set up before any MiscData is created. Edits made here stay local until
        ''' TransferDataToExternalObjects runs.
        ''' </summary>
        Sub New()

            NumPipeThermSections = ComponentData.SolutionData.NumPipeThermSections
            NumHEXThermSections = ComponentData.SolutionData.NumHEXThermSections
            EnergyBalance = ComponentData.SolutionData.EnergyBalance
            FlowBalance = ComponentData.SolutionData.FlowBalance
            CheckRelaxResistance = ComponentData.SolutionData.CheckRelaxResistance
            ResistanceTol = ComponentData.SolutionData.ResistanceTol
            DisableEnthalpyMatchLogic = ComponentData.SolutionData.DisableEnthalpyMatchLogic
            UseImprovedStagStaticMethod = ComponentData.SolutionData.UseImprovedStagStaticMethod
            PressureMinAllowed = ComponentData.SolutionData.PressureMinAllowed
            KnownCvxTTurbulentTolerance = ComponentData.SolutionData.KnownCvxTTurbulentTolerance
        End Sub

        ''' <summary>
        ''' Overwrites this object's fields from another MiscData, for the chosen sub-section only.
        ''' Any other DataSection type leaves every field unchanged and raises no error.
        ''' </summary>
        Friend Overrides Sub CopyMeFrom(MiscDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)
            ' TryCast yields Nothing for a different type, and the TypeOf test below keeps the
            ' With block from touching that Nothing.
            Dim MiscData As MiscData = TryCast(MiscDataIn, MiscData)
            If TypeOf MiscDataIn Is MiscData Then
                With MiscData

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.NFPA Then


                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.HeatTransferSectioning Then
                        NumPipeThermSections = .NumPipeThermSections
                        NumHEXThermSections = .NumHEXThermSections
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.ArtificialTransientDetection Then

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Threading Then


                    End If

                    ' All eight advanced parameters travel as one group, matching the set compared
                    ' in IsEquivalentTo and written out in TransferDataToExternalObjects.
                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.AdvancedParameters Then
                        EnergyBalance = .EnergyBalance
                        FlowBalance = .FlowBalance
                        CheckRelaxResistance = .CheckRelaxResistance
                        ResistanceTol = .ResistanceTol
                        DisableEnthalpyMatchLogic = .DisableEnthalpyMatchLogic
                        UseImprovedStagStaticMethod = .UseImprovedStagStaticMethod
                        PressureMinAllowed = .PressureMinAllowed
                        KnownCvxTTurbulentTolerance = .KnownCvxTTurbulentTolerance
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverAdvancedParameters Then

                    End If
                End With
            End If
        End Sub

        ''' <summary>
        ''' Returns False at the first field that differs in the chosen sub-section, or when the
        ''' argument is not a MiscData. Comparison is exact: a ResistanceTol of 0.001 against
        ''' 0.0010001 is not equivalent.
        ''' </summary>
        Friend Overrides Function IsEquivalentTo(MiscDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Boolean
            Dim MiscData As MiscData = TryCast(MiscDataIn, MiscData)
            If TypeOf MiscDataIn Is MiscData Then
                With MiscData

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.NFPA Then

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.HeatTransferSectioning Then

                        If Not NumPipeThermSections = .NumPipeThermSections Then Return False
                        If Not NumHEXThermSections = .NumHEXThermSections Then Return False

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.ArtificialTransientDetection Then
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Threading Then


                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.AdvancedParameters Then

                        If Not EnergyBalance = .EnergyBalance Then Return False
                        If Not FlowBalance = .FlowBalance Then Return False
                        If Not CheckRelaxResistance = .CheckRelaxResistance Then Return False
                        If Not ResistanceTol = .ResistanceTol Then Return False
                        If Not DisableEnthalpyMatchLogic = .DisableEnthalpyMatchLogic Then Return False
                        If Not UseImprovedStagStaticMethod = .UseImprovedStagStaticMethod Then Return False
                        If Not PressureMinAllowed = .PressureMinAllowed Then Return False
                        If Not KnownCvxTTurbulentTolerance = .KnownCvxTTurbulentTolerance Then Return False


                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverAdvancedParameters Then


                    End If

                End With
            Else
                Return False 'datasection is not miscdata
            End If

            ' Reached only when every checked field matched.
            Return True
        End Function

        ''' <summary>
        ''' Builds one line per differing field through GetDifferenceStringForInput, passing the
        ''' other object's value before this object's. The labels are user-facing names; for
        ''' example, FlowBalance is reported as Mass Balance. A non-MiscData argument yields an
        ''' empty builder.
        ''' </summary>
        Friend Overrides Function GetMyDifferencesListRelativeTo(MiscDataIn As DataSection, Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As System.Text.StringBuilder
            Dim DifferencesList As New System.Text.StringBuilder

            Dim MiscData1 As MiscData = TryCast(MiscDataIn, MiscData)
            If TypeOf MiscDataIn Is MiscData Then
                With MiscData1

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.NFPA Then

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.HeatTransferSectioning Then

                        If Not NumPipeThermSections = .NumPipeThermSections Then DifferencesList.AppendLine(GetDifferenceStringForInput("Pipe Thermal Sections", .NumPipeThermSections, NumPipeThermSections))
                        If Not NumHEXThermSections = .NumHEXThermSections Then DifferencesList.AppendLine(GetDifferenceStringForInput("HEX Thermal Sections", .NumHEXThermSections, NumHEXThermSections))

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.ArtificialTransientDetection Then
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Threading Then

                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.AdvancedParameters Then

                        ' FlowBalance is listed before EnergyBalance here, the reverse of the
                        ' field order elsewhere, so the output order follows these lines rather
                        ' than the declarations.
                        If Not FlowBalance = .FlowBalance Then DifferencesList.AppendLine(GetDifferenceStringForInput("Mass Balance", .FlowBalance, FlowBalance))
                        If Not EnergyBalance = .EnergyBalance Then DifferencesList.AppendLine(GetDifferenceStringForInput("Energy Balance", .EnergyBalance, EnergyBalance))
                        If Not CheckRelaxResistance = .CheckRelaxResistance Then DifferencesList.AppendLine(GetDifferenceStringForInput("Check Relaxation", .CheckRelaxResistance, CheckRelaxResistance))
                        If Not ResistanceTol = .ResistanceTol Then DifferencesList.AppendLine(GetDifferenceStringForInput("Resistance Tolerance", .ResistanceTol, ResistanceTol))
                        If Not DisableEnthalpyMatchLogic = .DisableEnthalpyMatchLogic Then DifferencesList.AppendLine(GetDifferenceStringForInput("Enthalpy Match", .DisableEnthalpyMatchLogic, DisableEnthalpyMatchLogic))
                        If Not UseImprovedStagStaticMethod = .UseImprovedStagStaticMethod Then DifferencesList.AppendLine(GetDifferenceStringForInput("Improved Stag/Static Method", .UseImprovedStagStaticMethod, UseImprovedStagStaticMethod))
                        If Not PressureMinAllowed = .PressureMinAllowed Then DifferencesList.AppendLine(GetDifferenceStringForInput("Minimum Pressure Allowed", .PressureMinAllowed, PressureMinAllowed))
                        If Not KnownCvxTTurbulentTolerance = .KnownCvxTTurbulentTolerance Then DifferencesList.AppendLine(GetDifferenceStringForInput("Known Cv/xT Turbulent Tolerance", .KnownCvxTTurbulentTolerance, KnownCvxTTurbulentTolerance))
                    End If

                    If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverAdvancedParameters Then


                    End If
                End With
            End If

            ' A leading line break is added only when something was found, so callers can append
            ' the result directly and an empty result stays empty.
            If DifferencesList.Length > 0 Then DifferencesList.Insert(0, vbCrLf)
            Return DifferencesList
        End Function

        ''' <summary>
        ''' Writes the local values back into ComponentData.SolutionData for the chosen sub-section,
        ''' the reverse of the constructor. Shared fields outside that sub-section keep whatever
        ''' they already hold.
        ''' </summary>
        Friend Overrides Sub TransferDataToExternalObjects(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP)

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.NFPA Then

            End If

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.HeatTransferSectioning Then
                ComponentData.SolutionData.NumPipeThermSections = NumPipeThermSections
                ComponentData.SolutionData.NumHEXThermSections = NumHEXThermSections
            End If

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.ArtificialTransientDetection Then

            End If

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.Threading Then


            End If

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.AdvancedParameters Then
                ComponentData.SolutionData.FlowBalance = FlowBalance
                ComponentData.SolutionData.EnergyBalance = EnergyBalance
                ComponentData.SolutionData.CheckRelaxResistance = CheckRelaxResistance
                ComponentData.SolutionData.ResistanceTol = ResistanceTol
                ComponentData.SolutionData.DisableEnthalpyMatchLogic = DisableEnthalpyMatchLogic
                ComponentData.SolutionData.UseImprovedStagStaticMethod = UseImprovedStagStaticMethod
                ComponentData.SolutionData.PressureMinAllowed = PressureMinAllowed
                ComponentData.SolutionData.KnownCvxTTurbulentTolerance = KnownCvxTTurbulentTolerance
            End If

            If SubSection = Section.ALL_SECTIONS_IN_GROUP Or SubSection = Section.TransientSolverAdvancedParameters Then


            End If
        End Sub

        ''' <summary>
        ''' Reports OptionalDefault when a sub-section's fields equal the built-in defaults, and
        ''' OptionalUserDefined when any differs. For the whole group, the result is set through the
        ''' Status name and returned at End Function.
        ''' </summary>
        Friend Overrides Function Status(Optional SubSection As Section = Section.ALL_SECTIONS_IN_GROUP) As Status
            Select Case SubSection
                Case Section.NFPA

                    Return Status.OptionalDefault
                Case Section.ArtificialTransientDetection
                    Return Status.OptionalDefault
                Case Section.Threading
                    Return Status.OptionalDefault

                Case Section.HeatTransferSectioning

                    ' Example: 10 pipe sections with 12 heat-exchanger sections gives
                    ' OptionalUserDefined; only 10 and 10 gives OptionalDefault.
                    If NumPipeThermSections <> 10 Or
                            NumHEXThermSections <> 10 Then Return Status.OptionalUserDefined

                    Return Status.OptionalDefault

                Case Section.AdvancedParameters

                    ' Each field is compared exactly against its default. The Single defaults go
                    ' through Convert.ToSingle so they match the rounded value stored in a Single
                    ' field rather than the Double quotient.
                    If Not CheckRelaxResistance = True Or
                            Not ResistanceTol = Convert.ToSingle(1 / 1000) Or
                            Not FlowBalance = True Or
                            Not EnergyBalance = True Or
                            Not DisableEnthalpyMatchLogic = False Or
                            Not UseImprovedStagStaticMethod = False Or
                            Not PressureMinAllowed = Convert.ToSingle(1 / 10000) Or
                             Not KnownCvxTTurbulentTolerance = 10 / 1000000 Then _
                            Return Status.OptionalUserDefined
                    Return Status.OptionalDefault

                ' No statements, so this case leaves the result at the enum's zero value, which
                ' the group loop below accepts.
                Case Section.TransientSolverAdvancedParameters

                Case Section.ALL_SECTIONS_IN_GROUP
                    ' Starts at Defined and drops to Undefined if any section valid for this app
                    ' reports something other than zero, OptionalDefault or OptionalUserDefined.
                    Status = Status.Defined
                    ' Walks the numeric range of Section values from NFPA through
                    ' TransientSolverAdvancedParameters, so it depends on those members being
                    ' declared in that order.
                    For CurrentSection As Section = Section.NFPA To Section.TransientSolverAdvancedParameters
                        If GlobalDeclarations.IsAnalysisSetupSectionValidForApp(CurrentSection) Then
                            ' Me.Status calls the per-section form of this function recursively;
                            ' the bare Status assigned here is the function's own return value.
                            If (Me.Status(CurrentSection) <> 0 And Not Me.Status(CurrentSection) = Status.OptionalDefault And Not Me.Status(CurrentSection) = Status.OptionalUserDefined) Then Status = Status.Undefined
                        End If
                    Next CurrentSection

            End Select
        End Function

        Private Function xStreamAdvancedParamsStatus() As Status

        End Function

        Private Function ArtificialTransientIgnoreFlowString()

        End Function

        Private Function ThreadingString() As String

        End Function

    End Class
End Namespace
