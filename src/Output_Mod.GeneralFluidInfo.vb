' Writes a readable summary of the project's fluid properties into a Windows Forms list box, one
' line per item, with a layout chosen by the property library named in the system data. The
' standard-library and ASME branches describe only the first project fluid. The Chempak/REFPROP
' branch walks every project fluid and expands mixtures into their components. Labels come from
' the language object, and units come from the display-unit helpers. The gas constant is derived
' from molecular weight rather than read from the fluid. Because Option Compare Text is set, the
' alias-versus-name comparisons below ignore letter case.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module Output_Mod
#Region "Fluid Objects"
	''' <summary>
	''' Appends to whatever the list box already holds: first a blank separator line, then the
	''' property lines for the active library.
	''' </summary>
	Friend Sub GeneralFluidInfo_Arrow(ByVal List1 As System.Windows.Forms.ListBox)
        ' In EXE mode, a failing statement is skipped and the later lines are still written, so
        ' one bad property only drops its own line. In other modes, the error propagates to the
        ' caller.
        If EXE_Mode Then On Error Resume Next

        ' With no project fluids, nothing is written, not even the blank separator.
        If SystemData.NumberOfProjectFluids = 0 Then Exit Sub

        List1.Items.Add(" ")

        Dim chs As String
        Dim s As String
        Dim FluidCount As Integer
        Dim i As Integer
        With SystemData
            Select Case .DatabaseSource
                Case DatabaseSourceEnum.EngineeringEquationSolver
                    ' Only the first fluid is reported here; ProjectFluid is indexed from 1, as
                    ' the loop in the Chempak/REFPROP branch shows.
                    Dim f As Fluid = .ProjectFluid(1)
                    ' An unnamed first fluid leaves only the blank separator in the list.
                    If Not EmptyString(f.FluidName) Then
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", , , , , , ) & ": " & AFTAppName & " Standard")

                        ' The alias is shown with the real name in parentheses only when it is
                        ' non-empty and differs from the name, ignoring case.
                        If f.FluidNameAlias <> f.FluidName And EmptyString(f.FluidNameAlias) = False Then
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & ": " & f.FluidNameAlias & " (" & f.FluidName & ")")
                        Else
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & ": " & f.FluidName)
                        End If

                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Max Fluid Temperature Data", , , , , , ) & "= " & ToSTR(f.MaxTemp) & " " & GetCustomDisplayUnit(7, f.TemperatureUnits))
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Min Fluid Temperature Data", , , , , , ) & "= " & ToSTR(f.MinTemp) & " " & GetCustomDisplayUnit(7, f.TemperatureUnits))
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Molecular Weight", , , , , , ) & " =" & ToSTR(f.MolecularWeight) & " " & GetCustomDisplayUnit("amu"))

                        Dim sng As Single
                        ' The same preferred-unit entry drives both the conversion factor and the
                        ' unit label, so the printed number and its unit stay consistent.
                        Dim R_Lib As String = ParameterData.PreferredUnits(16)

                        If f.MolecularWeight > 0 Then
                            ' Specific gas constant is the universal constant in Btu per lbmol·R
                            ' divided by molecular weight, then scaled by the conversion factor.
                            ' For example, a weight of 28 gives about 1.98585 / 28 = 0.0709
                            ' Btu/lbm·R before conversion.
                            sng = Convert_From_Btu_p_lbm_R(R_Lib) * 1.9858532979618 / f.MolecularWeight
                        Else
                            ' A zero or negative molecular weight would divide by zero or give a
                            ' meaningless value, so 0 is shown instead.
                            sng = 0
                        End If

                        s = FormattedNumber(sng, sng, sng, 6)
                        chs = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Gas Constant"), , , , , , ) & " =" & s & " " & GetCustomDisplayUnit(16, R_Lib)
                        List1.Items.Add(chs)

                        ' Critical values are listed only when their units are defined. The
                        ' acentric factor is listed only when nonzero, so an actual zero is never
                        ' displayed.
                        If UnitsExist(f.PcUnits) Then List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Critical Pressure"), , , , , , ) & " =" & ToSTR(f.PC) & " " & GetCustomDisplayUnit(f.PcUnits))
                        If UnitsExist(f.TcUnits) Then List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Critical Temperature"), , , , , , ) & " =" & ToSTR(f.TC) & " " & GetCustomDisplayUnit(f.TcUnits))
                        If f.AcentricFactor <> 0 Then List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Acentric Factor"), , , , , , ) & " =" & ToSTR(f.AcentricFactor))

                        f = Nothing

                        ' The equation-of-state and enthalpy model lines are written only when the
                        ' first fluid has a name, because they sit inside that check.
                        With SystemData
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Equation of State"), , , , , , ) & "= " & GetStateModelText(.StateModel).Trim())
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Enthalpy Model"), , , , , , ) & "= " & GetEnthalpyModelText(.EnthalpyModel).Trim())

                        End With

                    End If

                Case DatabaseSourceEnum.ChempakLibrary, DatabaseSourceEnum.RefpropLibrary
                    ' Both libraries share the listing below; only the library label differs.
                    If SystemData.DatabaseSource = DatabaseSourceEnum.ChempakLibrary Then
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid Library", , , , , , ) & ": Chempak")
                    Else
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Fluid Library"), , , , , , ) & ": NIST REFPROP")
                    End If

                    ' The fraction-basis line appears only when the model contains mixtures. A
                    ' basis other than mass or mole writes nothing.
                    If FluidMixturesExistInModel() Then
                        Select Case .FractionUnitsType
                            Case ConcentrationBasisEnum.fractionMass
                                List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fraction Basis for Mixture", , , , , , ) & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Mass"), , , , , , ))

                            Case ConcentrationBasisEnum.fractionMole
                                List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fraction Basis for Mixture", , , , , , ) & "= " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Mole"), , , , , , ))

                        End Select

                    End If

                    For FluidCount = 1 To .NumberOfProjectFluids
                        With .ProjectFluid(FluidCount)

                            ' A lone fluid is labelled just "Fluid"; with several, each label gets
                            ' its index, e.g. "Fluid 2: ...".
                            If SystemData.NumberOfProjectFluids = 1 Then
                                chs = ""
                            Else
                                chs = " " & ToSTR(FluidCount)
                            End If

                            ' A component count of zero marks a pure fluid. Unlike the
                            ' single-fluid branches, the alias here is not checked for being
                            ' empty.
                            If .CPNumFluidsInMixture = 0 Then
                                If .FluidNameAlias <> .FluidName Then
                                    List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & chs & ": " & .FluidNameAlias & " (" & .FluidName & ")")
                                Else
                                    List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & chs & ": " & .FluidName)
                                End If

                            Else
                                List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & chs & ": " & .FluidName & " (mixture)")
                                ' Components are numbered from 1 and indented five spaces under
                                ' their mixture line. A fraction of 0.25 prints as 25%.
                                For i = 1 To .CPNumFluidsInMixture
                                    ' The component is reached again through SystemData because
                                    ' the outer With targets the project fluid, not the mixture
                                    ' array.
                                    With SystemData.ProjectFluid(FluidCount).CPMixture(i)
                                        If .FluidNameAlias <> .Fluidname Then
                                            List1.Items.Add("     " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Component", , , , , , ) & " " & ToSTR(i) & ": " & .FluidNameAlias & " (" & .Fluidname & ") (" & ToSTR(100 * .MixtureFraction) & "%)")
                                        Else
                                            List1.Items.Add("     " & LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Component", , , , , , ) & " " & ToSTR(i) & ": " & .Fluidname & " (" & ToSTR(100 * .MixtureFraction) & "%)")
                                        End If
                                    End With
                                Next i
                            End If
                        End With
                    Next FluidCount

                Case DatabaseSourceEnum.ASME
                    ' ASME output also covers only the first fluid. Its molecular weight is fixed
                    ' at 18.016 and written as literal English text rather than through the
                    ' language object.
                    Dim f As Fluid = .ProjectFluid(1)

                    If Not EmptyString(f.FluidName) Then
                        List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, ("Fluid Library"), , , , , , ) & ": ASME Steam Tables")

                        If f.FluidNameAlias <> f.FluidName Then
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & ": " & f.FluidNameAlias & " (" & f.FluidName & ")")
                        Else
                            List1.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Fluid", , , , , , ) & ": " & f.FluidName)
                        End If

                        '   worksheet properties
                        List1.Items.Add("Molecular Weight= 18.016 amu")

                        Dim sng As Single
                        Dim R_Lib As String = ParameterData.PreferredUnits(16)
                        ' Same gas-constant formula with the fixed weight: 1.98585 / 18.016 ≈
                        ' 0.1102 Btu/lbm·R before unit conversion.
                        sng = Convert_From_Btu_p_lbm_R(R_Lib) * 1.9858532979618 / 18.016
                        s = FormattedNumber(sng, sng, sng, 6)
                        chs = LanguageObj.GetLangString(LangGroupEnum.langgroupSYSTEM_PROPERTIES, "Gas Constant", , , , , , ) & " =" & s & " " & GetCustomDisplayUnit(16, R_Lib)
                        List1.Items.Add(chs)

                    End If

                    ' Runs whether or not the fluid had a name, since it sits outside the name
                    ' check.
                    f = Nothing
            End Select

        End With

    End Sub
#End Region
End Module
