' Builds the multi-line text that describes system-level fluid, viscosity, environment and
' non-Newtonian correction settings for each SystemPropertyParameterID, copies SystemProperties
' values from another instance one section at a time, and checks whether a fluid name is among the
' project fluids. GetSystemPropertyParameterValue and CopyMeFrom work only on the fields of the
' instance they are called on. FluidExists reads the module-level ComponentData.SystemData
' instead, so it gives the same answer whichever instance calls it. Option Compare Text makes
' every string "=" in this file case-insensitive; String.Contains and String.Replace are not
' affected by it. SolutionInfo adds public solver and tolerance settings with no logic of their
' own.
Option Compare Text
Imports ReporterEngine
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Reflection
Imports ThermophysicalProperties
Imports System.ComponentModel
Imports ArrowGlobal
Imports ArrowPropertiesBase

Partial Module ComponentData
#Region " Section SystemProperties - Public "

   Partial Structure SystemProperties

      ''' <summary>
      ''' Returns an Object, not always a String. Power Law, Bingham and Herschel-Bulkley models
      ''' whose constants come from rheological table data return a Tuple(Of String, RawDataSet),
      ''' while most other shown cases give a String, so callers must test the type before using the
      ''' result. Text lines are joined with vbCrLf, and each Case builds its text in PValue or
      ''' ModelName before the function result is set.
      ''' </summary>
      Friend Function GetSystemPropertyParameterValue(SysPropID As ComponentData.SystemProperties.SystemPropertyParameterID _
                                           ) As Object
         Dim PValue As String
         Select Case SysPropID
            ' Names are joined with ", " and no trailing separator. The separator is added only
            ' before entries after the first. For example, "Water" and "Air" give "Water, Air".
            ' With zero project fluids the loop does not run and the result is "".
            Case SystemPropertyParameterID.SysPropIDFluidName
               PValue = ""
               ' ProjectFluid is used 1-based here, matching CopyMeFrom, which sizes the array to
               ' the count and fills indices 1 to N.
               For i = 1 To NumberOfProjectFluids
                  If i <> 1 Then
                     PValue = PValue & ", "
                  End If
                  PValue &= ProjectFluid(i).FluidName
               Next
               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.SysPropIDFluidDB
               PValue = ""
               For i = 1 To NumberOfProjectFluids
                  If i <> 1 Then
                     PValue = PValue & ", "
                  End If
                  With ProjectFluid(i)
                     ' A fluid type with no Case below adds nothing, but its ", " separator has
                     ' already been appended.
                     Select Case .FluidType
                        Case GlobalDeclarations.FluidTypeEnum.Arrow
                           ' GetCustomFluidIndex is called twice. Zero counts as not found, and
                           ' AndAlso keeps CustomFluidObj from being indexed with 0. A found
                           ' custom fluid whose DBSourceNum is not 1 gets "User Library". Index 0,
                           ' or DBSourceNum 1, falls through to the standard label built from
                           ' AFTAppName.
                           If DBCustom_Mod.GetCustomFluidIndex(.FluidName) <> 0 AndAlso ComponentData.CustomFluidObj(DBCustom_Mod.GetCustomFluidIndex(.FluidName)).DBSourceNum <> 1 Then
                              PValue &= "User Library"
                           Else
                              PValue &= GlobalDeclarations.AFTAppName & " Standard"
                           End If
                        Case GlobalDeclarations.FluidTypeEnum.BayerLiquor
                           PValue &= "Bayer Liquor"
                        Case GlobalDeclarations.FluidTypeEnum.Steam
                           PValue &= "ASME Steam Tables"
                        Case GlobalDeclarations.FluidTypeEnum.ChemPlant, GlobalDeclarations.FluidTypeEnum.StandardChempak
                           ' The " (mixture)" suffix is added only when CPNumFluidsInMixture is
                           ' greater than 1, so a single-component fluid of this type gets the
                           ' bare label. The REFPROP case below uses the same rule.
                           PValue &= "Chempak" & If(.CPNumFluidsInMixture > 1, " (mixture)", "")
                        Case GlobalDeclarations.FluidTypeEnum.NISTREFPROP, GlobalDeclarations.FluidTypeEnum.MultiREFPROP
                           PValue &= "NIST REFPROP" & If(.CPNumFluidsInMixture > 1, " (mixture)", "")
                        Case GlobalDeclarations.FluidTypeEnum.UserSpecified
                           PValue &= "User Specified"
                     End Select
                  End With
               Next
               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.SysPropIDEquationOfState
               ' Only the first project fluid's type decides this. With no project fluids, AndAlso
               ' stops before ProjectFluid(1) is read and the result is "N/A".
               If NumberOfProjectFluids > 0 AndAlso (ProjectFluid(1).FluidType = GlobalDeclarations.FluidTypeEnum.Arrow OrElse ProjectFluid(1).FluidType = GlobalDeclarations.FluidTypeEnum.Arrow) Then
                  GetSystemPropertyParameterValue = Fluid_Mod.GetStateModelText(StateModel)
               Else
                  GetSystemPropertyParameterValue = "N/A"
               End If
            Case SystemPropertyParameterID.SysPropIDEnthalpyModel
               If NumberOfProjectFluids > 0 AndAlso (ProjectFluid(1).FluidType = GlobalDeclarations.FluidTypeEnum.Arrow OrElse ProjectFluid(1).FluidType = GlobalDeclarations.FluidTypeEnum.Arrow) Then
                  GetSystemPropertyParameterValue = Fluid_Mod.GetEnthalpyModelText(EnthalpyModel)
               Else
                  GetSystemPropertyParameterValue = "N/A"
               End If
            Case SystemPropertyParameterID.SysPropIDFluidProps
               PValue = ""
               ' Each property line shows value and units only when UnitsExist accepts the units
               ' string; otherwise it shows "N/A". Only the first line has no leading vbCrLf. For
               ' example, Pressure 14.7 with units "psia" gives "Pressure = 14.7 psia".
               If CommonStrings.UnitsExist(PressureUnits) Then
                  PValue &= "Pressure = " & Pressure & " " & PressureUnits
               Else
                  PValue &= "Pressure = N/A"
               End If

               If CommonStrings.UnitsExist(TemperatureUnits) Then
                  PValue &= vbCrLf & "Temperature = " & Temperature & " " & TemperatureUnits
               Else
                  PValue &= vbCrLf & "Temperature = N/A"
               End If

               If CommonStrings.UnitsExist(DensityUnits) Then
                  PValue &= vbCrLf & "Density = " & Density & " " & DensityUnits
               Else
                  PValue &= vbCrLf & "Density = N/A"
               End If
               If CommonStrings.UnitsExist(BulkModulusUnits) Then
                  PValue &= vbCrLf & "Bulk Modulus = " & BulkModulus & " " & BulkModulusUnits
               Else
                  PValue &= vbCrLf & "Bulk Modulus = N/A"
               End If

               If CommonStrings.UnitsExist(VaporPressureUnits) Then
                  PValue &= vbCrLf & "Vapor Pressure = " & VaporPressure & " " & VaporPressureUnits
               Else
                  PValue &= vbCrLf & "Vapor Pressure = N/A"
               End If
               ' A VariableProperties value with no Case here adds no final line.
               Select Case VariableProperties
                  Case GlobalDeclarations.FluidPropertyTypeEnum.ConstantProps
                     PValue &= vbCrLf & "Constant Fluid Properties"
                  Case GlobalDeclarations.FluidPropertyTypeEnum.VariableProps
                     PValue &= vbCrLf & "Variable Fluid Properties"
                  Case GlobalDeclarations.FluidPropertyTypeEnum.HeatXferSinglePhase
                     PValue &= vbCrLf & "Heat Transfer With Energy Balance (Single Fluid)"
                  Case GlobalDeclarations.FluidPropertyTypeEnum.HeatXferMultiPhase
                     PValue &= vbCrLf & "Heat Transfer With Energy Balance (Multiple Fluids)"
               End Select
               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.SysPropIDFluidAccuracy
               PValue = ""
               ' When the source is not one of these four, nothing is added here, so the returned
               ' text begins with the vbCrLf that the next line prepends.
               If DatabaseSource = GlobalDeclarations.FluidLibrarySourceEnum.StandardChempak _
                  Or DatabaseSource = GlobalDeclarations.FluidLibrarySourceEnum.Chempak _
                  Or DatabaseSource = GlobalDeclarations.FluidLibrarySourceEnum.REFPROP _
                  Or DatabaseSource = GlobalDeclarations.FluidLibrarySourceEnum.MultiREFPROP Then
                  PValue &= "Fraction Basis for Mixtures = Mass"
               End If
               ' FilteredExhaustive is shown as "Standard". Every other interpolation setting is
               ' shown as "High". The sonic velocity and specific heat ratio lines below use the
               ' same mapping.
               If InterpolationAccuracy = GlobalDeclarations.FluidInterpolationTypeEnum.FilteredExhaustive Then
                  PValue &= vbCrLf & "State Properties = Standard"
               Else
                  PValue &= vbCrLf & "State Properties = High"
               End If

               If SonicSpeedAccuracy = GlobalDeclarations.FluidInterpolationTypeEnum.FilteredExhaustive Then
                  PValue &= vbCrLf & "Sonic Velocity = Standard"
               Else
                  PValue &= vbCrLf & "Sonic Velocity = High"
               End If

               If GammaAccuracy = GlobalDeclarations.FluidInterpolationTypeEnum.FilteredExhaustive Then
                  PValue &= vbCrLf & "Specific Heat Ratio = Standard"
               Else
                  PValue &= vbCrLf & "Specific Heat Ratio = High"
               End If
               ' Any source other than Library is reported as user-entered, with GammaUser in
               ' parentheses.
               If GammaSource = GlobalDeclarations.FluidGammaSourceEnum.Library Then
                  PValue &= vbCrLf & "Specific Heat Ratio Source = Library"
               Else
                  PValue &= vbCrLf & "Specific Heat Ratio Source = User (" & GammaUser & ")"
               End If
               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.SysPropIDViscosityModel
               Dim ModelName As String
               ' Chooses the model text from ViscosityData.chb. Values indexed as
               ' ViscosityData(...) use the ViscosityModel default property with a
               ' ViscosityConstantEnum key.
               Select Case ViscosityData.chb
                  Case GlobalDeclarations.nslODEenum.None
                     ModelName = "Newtonian"
                  Case GlobalDeclarations.nslODEenum.NSLDuffy
                     ModelName = "Paper Stock - Duffy"
                     ModelName &= vbCrLf & "Type = " & ViscosityData.StockTextDuffy(ViscosityData.PulpType)
                     ModelName &= vbCrLf & "Pulp Consistency = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.KB)
                     ' A negative CorrFact is reported as "Automatic" and any other value is
                     ' printed as stored. For example, -1 gives "Automatic" and 0.8 gives "0.8".
                     ModelName &= vbCrLf & "Correction Factor = " & If(ViscosityData(GlobalDeclarations.ViscosityConstantEnum.CorrFact) < 0, "Automatic", ViscosityData(GlobalDeclarations.ViscosityConstantEnum.CorrFact))
                  Case GlobalDeclarations.nslODEenum.NSLBrecht
                     ModelName = "Paper Stock - Brecht & Heller"
                     ModelName &= vbCrLf & "Type = " & ViscosityData.StockTextBH(ViscosityData.PulpType)
                     ModelName &= vbCrLf & "Pulp Consistency = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.KB)
                  Case GlobalDeclarations.nslODEenum.PowerLaw
                     ModelName = "Power Law"
                     ' A nonzero NSLDataUsed means the constants come from the table. In that case
                     ' NSLRawDataType 1 is reported as shear rheometer data and any other value as
                     ' tube flow. With no table data, the data type line reads "N/A".
                     If ViscosityData.NSLDataUsed <> 0 Then
                        ModelName &= vbCrLf & "Constants Source = Rheological Data - Table"
                     Else
                        ModelName &= vbCrLf & "Constants Source = User Entered"
                     End If
                     If ViscosityData.NSLDataUsed <> 0 Then
                        If ViscosityData.NSLRawDataType = 1 Then
                           ModelName &= vbCrLf & "Rheological Data Type = Shear Rheometer (du/dy)"
                        Else
                           ModelName &= vbCrLf & "Rheological Data Type = Tube Flow (8V/D)"
                        End If
                     Else
                        ModelName &= vbCrLf & "Rheological Data Type = N/A"
                     End If
                     ' The K line appears only when its units string passes UnitsExist. The n line
                     ' appears only when n is greater than 0, so a zero or negative n is left out.
                     If CommonStrings.UnitsExist(ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.KHB)) Then
                        ModelName &= vbCrLf & "K = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.KHB) & " " & ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.KHB)
                     End If
                     If ViscosityData(GlobalDeclarations.ViscosityConstantEnum.nHB) > 0 Then
                        ModelName &= vbCrLf & "n = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.nHB)
                     End If
                     If ViscosityData.NSLDataUsed <> 0 Then
                        ' Only the table-based branch returns early with a tuple. With
                        ' user-entered constants, execution reaches the plain-string assignment
                        ' after End Select.
                        Dim Results = New RawDataSet
                        Results.CopyMeFrom(ViscosityData.NSLData)
                        Results.HeaderColumnNames.Clear()
                        Results.HeaderColumnNames.Add("")
                        Results.HeaderColumnNames.Add("Shear Rate")
                        Results.HeaderColumnNames.Add("Shear Stress")
                        Results.CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                        ' Returning here skips the final assignment below. Before it goes back,
                        ' the copied data set's headers are replaced by a blank column, Shear Rate and
                        ' Shear Stress, and its curve type is set to polynomial.
                        Return System.Tuple.Create(Of String, RawDataSet)(ModelName, Results)
                     End If
                  Case GlobalDeclarations.nslODEenum.Bingham
                     ModelName = "Bingham Plastic"
                     If ViscosityData.NSLDataUsed <> 0 Then
                        ModelName &= vbCrLf & "Constants Source = Rheological Data - Table"
                     Else
                        ModelName &= vbCrLf & "Constants Source = User Entered"
                     End If
                     If ViscosityData.NSLDataUsed <> 0 Then
                        If ViscosityData.NSLRawDataType = 1 Then
                           ModelName &= vbCrLf & "Rheological Data Type = Shear Rheometer (du/dy)"
                        Else
                           ModelName &= vbCrLf & "Rheological Data Type = Tube Flow (8V/D)"
                        End If
                     Else
                        ModelName &= vbCrLf & "Rheological Data Type = N/A"
                     End If
                     ' The µp and τo lines follow the same rule as K above: each is written only
                     ' when its own units string passes UnitsExist.
                     If CommonStrings.UnitsExist(ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.MuP)) Then
                        ModelName &= vbCrLf & "µp = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.MuP) & " " & ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.MuP)
                     End If
                     If CommonStrings.UnitsExist(ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.Tau0)) Then
                        ModelName &= vbCrLf & "τo = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.Tau0) & " " & ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.Tau0)
                     End If
                     If ViscosityData.NSLDataUsed <> 0 Then
                        ' Builds the same three-column, polynomial-curve data set as the Power Law
                        ' branch and returns it paired with the Bingham text.
                        Dim Results = New RawDataSet
                        Results.CopyMeFrom(ViscosityData.NSLData)
                        Results.HeaderColumnNames.Clear()
                        Results.HeaderColumnNames.Add("")
                        Results.HeaderColumnNames.Add("Shear Rate")
                        Results.HeaderColumnNames.Add("Shear Stress")
                        Results.CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                        Return System.Tuple.Create(Of String, RawDataSet)(ModelName, Results)
                     End If
                  Case GlobalDeclarations.nslODEenum.Wilson
                     ' Returns the bare name at once and skips the common assignment after End
                     ' Select. The other name-only models below instead set ModelName and reach
                     ' that assignment.
                     Return "Settling Slurry - Wilson, Addie, Clift"
                  Case GlobalDeclarations.nslODEenum.Homogeneous
                     ModelName = "Homogeneous Scale-up"
                  Case GlobalDeclarations.nslODEenum.Wasp
                     ModelName = "Settling Slurry - SRC 2-Layer"
                  Case GlobalDeclarations.nslODEenum.HerschelBulkley
                     ModelName = "Herschel-Bulkley"
                     ' Herschel-Bulkley reports only the constants source and has no rheological
                     ' data type line, unlike Power Law and Bingham.
                     If ViscosityData.NSLDataUsed <> 0 Then
                        ModelName &= vbCrLf & "Constants Source = Rheological Data - Table"
                     Else
                        ModelName &= vbCrLf & "Constants Source = User Entered"
                     End If
                     If CommonStrings.UnitsExist(ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.KHB)) Then
                        ModelName &= vbCrLf & "K = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.KHB) & " " & ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.KHB)
                     End If
                     If ViscosityData(GlobalDeclarations.ViscosityConstantEnum.nHB) > 0 Then
                        ModelName &= vbCrLf & "n = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.nHB)
                     End If
                     If CommonStrings.UnitsExist(ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.Tau0)) Then
                        ModelName &= vbCrLf & "τo = " & ViscosityData(GlobalDeclarations.ViscosityConstantEnum.syHB) & " " & ViscosityData.ViscosityConstantUnits(GlobalDeclarations.ViscosityConstantEnum.Tau0)
                     End If
                     ' Table-based Herschel-Bulkley data is returned as a tuple in the same form
                     ' as the Power Law and Bingham branches.
                     If ViscosityData.NSLDataUsed <> 0 Then
                        Dim Results = New RawDataSet
                        Results.CopyMeFrom(ViscosityData.NSLData)
                        Results.HeaderColumnNames.Clear()
                        Results.HeaderColumnNames.Add("")
                        Results.HeaderColumnNames.Add("Shear Rate")
                        Results.HeaderColumnNames.Add("Shear Stress")
                        Results.CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                        Return System.Tuple.Create(Of String, RawDataSet)(ModelName, Results)
                     End If
                  Case GlobalDeclarations.nslODEenum.FCFSlurry
                     ModelName = "Settling Slurry - 4-Component Model"
                  Case GlobalDeclarations.nslODEenum.Heterogeneous
                     ModelName = "Settling Slurry - Wasp-Durand Heterogeneous Model"
               End Select
               GetSystemPropertyParameterValue = ModelName
            Case SystemPropertyParameterID.sysPropIDSolidDefinition
            Case SystemPropertyParameterID.sysPropIDSlurryDefinition

            Case SystemPropertyParameterID.SysPropIDEnvironmentalProps
               PValue = ""
               ' Each environmental line shows value and units when UnitsExist accepts the units,
               ' or "Undefined" otherwise.
               PValue &= "Atmospheric Pressure = " & If(CommonStrings.UnitsExist(AmbientPressureUnits), AmbientPressure & " " & AmbientPressureUnits, "Undefined")
               ' The same Gravity field is labeled in g's for gNewtonian and in rpm for every
               ' other acceleration source.
               If AccelerationSource = GlobalDeclarations.GravSourceEnum.gNewtonian Then
                  PValue &= vbCrLf & "Acceleration = Gravitational (" & Gravity & " g's)"
               Else
                  PValue &= vbCrLf & "Acceleration = Relative (" & Gravity & " rpm)"
               End If
               PValue &= vbCrLf & "STP Temperature = " & If(CommonStrings.UnitsExist(STPTemperatureUnits), STPTemperature & " " & STPTemperatureUnits, "Undefined")
               PValue &= vbCrLf & "STP Pressure = " & If(CommonStrings.UnitsExist(STPPressureUnits), STPPressure & " " & STPPressureUnits, "Undefined")
               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.sysPropIDReynoldThresholds
               ' A threshold greater than -1 is printed as its number. A value of -1 or below is
               ' reported as "Undefined". For example, ReTransLam 2300 with ReTransTurb -1 gives a
               ' laminar line with 2300 and a turbulent line reading "Undefined".
               GetSystemPropertyParameterValue = "Laminar Flow for Reynolds Number Less Than " & If(ReTransLam > -1, ReTransLam, "Undefined") & vbCrLf & "Turbulent Flow for Reynolds Number Greater Than " & If(ReTransTurb > -1, ReTransTurb, "Undefined")
            Case SystemPropertyParameterID.sysPropIDCorrectionType
               PValue = ""
               ' When corrections are not applied, the result is "None". Otherwise the text comes
               ' from KCorrectForNonnewtonianMethod.
               If KCorrectForNonnewtonianApplied Then
                  If KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectATKF Then
                     PValue &= "Use Adjusted Turbulent K Factor Method"
                     ' Picks one of four suffixes. Both UseATKFInTurbulent and atkfImproved give
                     ' the combined suffix, either one alone gives its own suffix, and neither
                     ' gives no suffix.
                     If UseATKFInTurbulent And ATKFMethod = ATKFMethodEnum.atkfImproved Then
                        PValue &= " (apply in turbulent region, improved method)"
                     ElseIf UseATKFInTurbulent Then
                        PValue &= " (apply in turbulent region)"
                     ElseIf ATKFMethod = ATKFMethodEnum.atkfImproved Then
                        PValue &= " (improved method)"
                     End If
                  Else
                     ' A method that is neither ATKF nor pipe friction leaves the text empty.
                     If KCorrectForNonnewtonianMethod = kcorrectTypeEnum.kcorrectPipeFriction Then
                        PValue &= "Use Non-Newtonian to Newtonian Pipe Friction Ratio Multiplier"
                     End If
                  End If
               Else
                  PValue &= "None"
               End If

               GetSystemPropertyParameterValue = PValue
            Case SystemPropertyParameterID.sysPropIDCorrectionApplications
               PValue = ""
               ' Returns "N/A" at once when corrections are not applied, so none of the bit flags
               ' below are read.
               If KCorrectForNonnewtonianApplied = False Then
                  Return "N/A"
               End If
               ' Bits 1 through 4 of KCorrectForNonnewtonian, as numbered by GetBit, each give one
               ' Yes/No line in a fixed order. Any nonzero bit counts as Yes.
               PValue &= "Pipe Fittings and Losses = " & If(CommonNumbers.GetBit(1I, KCorrectForNonnewtonian) <> 0, "Yes", "No")
               PValue &= vbCrLf & "Junction K Factors = " & If(CommonNumbers.GetBit(2I, KCorrectForNonnewtonian) <> 0, "Yes", "No")
               PValue &= vbCrLf & "Junction Special Losses = " & If(CommonNumbers.GetBit(3I, KCorrectForNonnewtonian) <> 0, "Yes", "No")
               PValue &= vbCrLf & "Junction Polynomials = " & If(CommonNumbers.GetBit(4I, KCorrectForNonnewtonian) <> 0, "Yes", "No")

               ' A SortedSet orders the junction lines by the default string comparer and drops
               ' exact duplicate strings. The output therefore follows the alphabetical order of
               ' the junction names, not the enum order.
               Dim JunctionStrings = New SortedSet(Of String)
               ' Runs over every junction type from BRANCH to MaxJctType inclusive. The same value
               ' i is both the bit position in KCorrectForNonnewtonianJctsUsed and the
               ' JunctionTypeText index.
               For i = GlobalDeclarations.JunctionTypeEnum.BRANCH To GlobalDeclarations.JunctionTypeEnum.MaxJctType
                  JunctionStrings.Add(ComponentData.JunctionTypeText(CInt(i)) & " = " & If(CommonNumbers.GetBit(i, KCorrectForNonnewtonianJctsUsed) = 1, "Yes", "No"))
               Next
               For Each JctString In JunctionStrings
                  PValue &= vbCrLf & JctString
               Next
               GetSystemPropertyParameterValue = PValue

         End Select
      End Function

      ''' <summary>
      ''' Copies fields from OtherSystemData into this instance, one group per matching Section.
      ''' ALL_SECTIONS_IN_GROUP enables every group except that the slurry and solids fluid-list
      ''' blocks also need IncludeProjectFluids. Fields outside the chosen groups keep their current
      ''' values. StartIndex is copied for every Section value. With ALL_SECTIONS_IN_GROUP and
      ''' IncludeProjectFluids True, ProjectFluid is rebuilt three times from the same source, and
      ''' the last copy is what remains.
      ''' </summary>
      Friend Sub CopyMeFrom(ByRef OtherSystemData As ComponentData.SystemProperties, Optional Section As CodeBase.AnalysisSetup.Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, Optional IncludeProjectFluids As Boolean = True)
         'This subroutine copies other data into this one...
         If Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Or Section = Section.Fluid Or Section = Section.SSL_CarrierFluid Then
            ' Fluid and SSL_CarrierFluid share this block. SlurryType and SlurryCalcMethod are
            ' also copied here, not only in the SSL_SlurryModel block further down.
            Me.Density = OtherSystemData.Density
            Me.DensityUnits = OtherSystemData.DensityUnits
            Me.Viscosity = OtherSystemData.Viscosity
            Me.ViscosityUnits = OtherSystemData.ViscosityUnits
            Me.BulkModulus = OtherSystemData.BulkModulus
            Me.BulkModulusUnits = OtherSystemData.BulkModulusUnits
            Me.Temperature = OtherSystemData.Temperature
            Me.TemperatureUnits = OtherSystemData.TemperatureUnits
            Me.Pressure = OtherSystemData.Pressure
            Me.PressureUnits = OtherSystemData.PressureUnits
            Me.VaporPressure = OtherSystemData.VaporPressure
            Me.VaporPressureUnits = OtherSystemData.VaporPressureUnits
            Me.SlurryType = OtherSystemData.SlurryType
            Me.SlurryCalcMethod = OtherSystemData.SlurryCalcMethod
            Me.FractionUnitsType = OtherSystemData.FractionUnitsType
            Me.InterpolationAccuracy = OtherSystemData.InterpolationAccuracy
            Me.DatabaseSource = OtherSystemData.DatabaseSource
            ' IncludeProjectFluids guards this copy. The slurry and solids definition blocks
            ' below rebuild the fluid list too, checking it only for ALL_SECTIONS_IN_GROUP.
            If IncludeProjectFluids = True Then
               Me.NumberOfProjectFluids = OtherSystemData.NumberOfProjectFluids
               ' ReDim to the count creates indices 0 to N. Index 0 is left unset because every
               ' loop in this file starts at 1. Each filled entry is a new Fluid filled by
               ' CopyMeFromFluidData.
               ReDim Me.ProjectFluid(Me.NumberOfProjectFluids)
               For i = 1 To Me.NumberOfProjectFluids
                  Me.ProjectFluid(i) = New Fluid()
                  Me.ProjectFluid(i).CopyMeFromFluidData(OtherSystemData.ProjectFluid(i), False, False, True)
               Next
            End If
            Me.StateModel = OtherSystemData.StateModel
            Me.EnthalpyModel = OtherSystemData.EnthalpyModel
            Me.GammaAccuracy = OtherSystemData.GammaAccuracy
            Me.SonicSpeedAccuracy = OtherSystemData.SonicSpeedAccuracy
            Me.GammaSource = OtherSystemData.GammaSource
            Me.GammaUser = OtherSystemData.GammaUser
            Me.CompressibilityFactorUser = OtherSystemData.CompressibilityFactorUser

            Me.AccelerationSource = OtherSystemData.AccelerationSource
            Me.ChempakPhase = OtherSystemData.ChempakPhase
         End If

         If Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Or Section = Section.ViscosityModel Then
            ' Me.ViscosityData is given a new ViscosityModel before CopyMeFrom runs, so the object
            ' it held before is not written to.
            Me.ViscosityData = New ViscosityModel
            Me.ViscosityData.CopyMeFrom(OtherSystemData.ViscosityData)
            Me.SyBinghamSolver = OtherSystemData.SyBinghamSolver
            Me.RcBinghamSolver = OtherSystemData.RcBinghamSolver
            Me.KPowerLawSolver = OtherSystemData.KPowerLawSolver
            Me.nPowerLawSolver = OtherSystemData.nPowerLawSolver
            Me.KHerschelBulkleySolver = OtherSystemData.KHerschelBulkleySolver
            Me.nHerschelBulkleySolver = OtherSystemData.nHerschelBulkleySolver
            Me.SyHerschelBulkleySolver = OtherSystemData.SyHerschelBulkleySolver
         End If

         If Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Or Section = Section.HeatTransfer Then
            ' VariableProperties picks which fluid property mode GetSystemPropertyParameterValue
            ' reports, so it has to be copied along with the heat transfer group.
            Me.VariableProperties = OtherSystemData.VariableProperties
            Me.ConstantDensity = OtherSystemData.ConstantDensity
            Me.HeatXferAvailable = OtherSystemData.HeatXferAvailable
         End If

         If Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Or Section = Section.LaminarNonNewtonianCorrections Then
            Me.KCorrectForNonnewtonian = OtherSystemData.KCorrectForNonnewtonian
            Me.KCorrectForNonnewtonianMethod = OtherSystemData.KCorrectForNonnewtonianMethod
            Me.KCorrectForNonnewtonianJctsUsed = OtherSystemData.KCorrectForNonnewtonianJctsUsed
            Me.UseATKFInTurbulent = OtherSystemData.UseATKFInTurbulent
            Me.ATKFMethod = OtherSystemData.ATKFMethod
            Me.AltLossFactorMethod_DEAD = OtherSystemData.AltLossFactorMethod_DEAD
            ' KCorrectForNonnewtonianApplied controls whether the correction text reads "None" or
            ' "N/A", so it travels with the bit fields and method settings it governs.
            Me.KCorrectForNonnewtonianApplied = OtherSystemData.KCorrectForNonnewtonianApplied
         End If

         If Section = CodeBase.AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP Or Section = Section.EnvironmentalProperties Then
            Me.AmbientPressureVariation = OtherSystemData.AmbientPressureVariation
            ' AmbientPressureTable is always replaced with a new RawDataSet. When the source table
            ' is Nothing, the result is an empty data set, not Nothing.
            Me.AmbientPressureTable = New RawDataSet
            If OtherSystemData.AmbientPressureTable IsNot Nothing Then
               Me.AmbientPressureTable.CopyMeFrom(OtherSystemData.AmbientPressureTable)
            End If
            Me.AmbientPressSubZeroDensity = OtherSystemData.AmbientPressSubZeroDensity
            Me.AmbientPressSubZeroDensityUnits = OtherSystemData.AmbientPressSubZeroDensityUnits
            Me.AmbientPressSubZeroDenity_Lbm_p_ft3 = OtherSystemData.AmbientPressSubZeroDenity_Lbm_p_ft3
            Me.AmbientPressure = OtherSystemData.AmbientPressure
            Me.AmbientPressureUnits = OtherSystemData.AmbientPressureUnits
            Me.PAmbientPSIA = OtherSystemData.PAmbientPSIA
            Me.Gravity = OtherSystemData.Gravity
            ' The Reynolds transition thresholds travel with the environmental group, not with the
            ' non-Newtonian corrections.
            Me.ReTransLam = OtherSystemData.ReTransLam
            Me.ReTransTurb = OtherSystemData.ReTransTurb
            Me.STPTemperature = OtherSystemData.STPTemperature
            Me.STPTemperatureUnits = OtherSystemData.STPTemperatureUnits
            Me.STPPressure = OtherSystemData.STPPressure
            Me.STPPressureUnits = OtherSystemData.STPPressureUnits
         End If

         ' SSL_SlurryDefinition copies DatabaseSource and rebuilds the fluid list whatever
         ' IncludeProjectFluids says. ALL_SECTIONS_IN_GROUP does this only when
         ' IncludeProjectFluids is True.
         If Section = CodeBase.AnalysisSetup.Section.SSL_SlurryDefinition Or (Section = Section.ALL_SECTIONS_IN_GROUP AndAlso IncludeProjectFluids) Then
            Me.DatabaseSource = OtherSystemData.DatabaseSource
            Me.NumberOfProjectFluids = OtherSystemData.NumberOfProjectFluids
            ReDim Me.ProjectFluid(Me.NumberOfProjectFluids)
            For i = 1 To Me.NumberOfProjectFluids
               Me.ProjectFluid(i) = New Fluid()
               Me.ProjectFluid(i).CopyMeFromFluidData(OtherSystemData.ProjectFluid(i), False, False, True)
            Next
         End If

         ' Here the slurry model fields are copied for SSL_SlurryModel or ALL_SECTIONS_IN_GROUP.
         ' The fluid block above also copies them for Fluid and SSL_CarrierFluid.
         If Section = CodeBase.AnalysisSetup.Section.SSL_SlurryModel Or Section = Section.ALL_SECTIONS_IN_GROUP Then
            Me.SlurryType = OtherSystemData.SlurryType
            Me.SlurryCalcMethod = OtherSystemData.SlurryCalcMethod
         End If

         ' SSL_SolidsDefinition rebuilds DatabaseSource and the fluid list the same way as the
         ' slurry definition block, with the same IncludeProjectFluids rule for
         ' ALL_SECTIONS_IN_GROUP.
         If Section = CodeBase.AnalysisSetup.Section.SSL_SolidsDefinition Or (Section = Section.ALL_SECTIONS_IN_GROUP AndAlso IncludeProjectFluids) Then
            Me.DatabaseSource = OtherSystemData.DatabaseSource
            Me.NumberOfProjectFluids = OtherSystemData.NumberOfProjectFluids
            ReDim Me.ProjectFluid(Me.NumberOfProjectFluids)
            For i = 1 To Me.NumberOfProjectFluids
               Me.ProjectFluid(i) = New Fluid()
               Me.ProjectFluid(i).CopyMeFromFluidData(OtherSystemData.ProjectFluid(i), False, False, True)
            Next
         End If

         ' Copied outside every Section test, so even a single-section copy brings over
         ' StartIndex.
         Me.StartIndex = OtherSystemData.StartIndex
      End Sub

      ''' <summary>
      ''' Checks ComponentData.SystemData, not Me. Under Option Compare Text the name match ignores
      ''' case. With no project fluids the loop does not run and the result is False.
      ''' </summary>
      Friend Function FluidExists(FluidName As String) As Boolean
         'This function returns whether the specifid fluid or a portion of it exists
         For Index = 1 To ComponentData.SystemData.NumberOfProjectFluids
            ' Returns True at the first fluid whose name matches exactly, apart from case, without
            ' checking any later fluids.
            If ComponentData.SystemData.ProjectFluid(Index).FluidName = FluidName Then Return True
            'This is for NIST REFPROP:
            If FluidName.Contains("mixture") And (ComponentData.SystemData.ProjectFluid(Index).FluidName = FluidName.Replace(" (mixture)", "") AndAlso ComponentData.SystemData.ProjectFluid(Index).CPMixtureNumber > 0) Then Return True
         Next
         ' Reached only when neither the exact-name test nor the mixture test matched for any
         ' project fluid.
         Return False
      End Function


      ''' <summary>
      ''' Numbering starts at 1 and each later member adds one, ending at sysPropIDSlurryDefinition
      ''' = 13. No member has the value 0, so a default-initialized variable of this type matches no
      ''' Case in GetSystemPropertyParameterValue.
      ''' </summary>
      Friend Enum SystemPropertyParameterID
         SysPropIDFluidName = 1
         SysPropIDFluidDB
         SysPropIDEquationOfState
         SysPropIDEnthalpyModel
         SysPropIDFluidProps
         SysPropIDFluidAccuracy
         SysPropIDViscosityModel
         SysPropIDEnvironmentalProps
         sysPropIDReynoldThresholds
         sysPropIDCorrectionType
         sysPropIDCorrectionApplications
         sysPropIDSolidDefinition
         sysPropIDSlurryDefinition
      End Enum
   End Structure

#End Region
#Region " Section SolutionInfo - Public "

   ''' <summary>
   ''' Everything here deals with the uniqueness of the current analysis.
   ''' </summary>
   Partial Structure SolutionInfo

      ''' <summary>
      ''' Pressure, temperature or enthalpy, flow and concentration each use the same group of
      ''' fields: Integer type selectors, an absolute Single value with its own units string, and a
      ''' relative Single value.
      ''' </summary>
      Public PressureType As Integer
      Public AbsPressureType As Integer
      Public AbsPressure As Single
      Public PressureUnits As String
      Public RelPressure As Single

      Public UseExhaustivePressureTolerance As Boolean
      Public TemperatureEnthalpyType As Integer
      Public AbsTemperatureEnthalpy As Single
      Public TemperatureEnthalpyUnits As String
      Public RelTemperatureEnthalpy As Single

      Public FlowType As Integer
      Public AbsFlowType As Integer
      Public AbsFlow As Single
      Public FlowUnits As String
      Public RelFlow As Single
      Public ConcentrationType As Integer
      Public AbsConcentration As Single
      Public ConcentrationUnits As String
      Public RelConcentration As Single

      Public UseRecommendedMethod As Boolean 'recommended method for calculation.
      Public SolutionMethod As Integer    'How to solve this pipe or component.
      Public IncremType As Integer        'How resistance is evaluated
      Public LengthSegmentUnits As String

      ''' <summary>
      ''' LengthSegments is a Single, not an Integer, while its units are kept apart in
      ''' LengthSegmentUnits.
      ''' </summary>
      Public LengthSegments As Single     'Number increments along pipe
      Public MachSize As Single
      Public IsothermalTemperature As Single
      Public IsothermalTemperatureUnits As String
      ''' <summary>
      ''' The isothermal temperature is held both as entered, with its units string, and in
      ''' IsothermalTemperatureDegR.
      ''' </summary>
      Public IsothermalTemperatureDegR As Single
      Public UsePipeIsothermalWhenAvailable As Boolean
      Public UseLumpedMethodToInitialize As Boolean

      ''' <summary>
      ''' The flow, pressure and resistance relaxation factors sit beside RelaxationType, and the
      ''' temperature and pressure limits each share one units string per min/max pair.
      ''' </summary>
      Public RelaxationType As Integer
      Public FlowRelaxation As Single
      Public PressureRelaxation As Single
      Public ResistanceRelaxation As Single
      Public MaxTemperatureLimit As Single
      Public MinTemperatureLimit As Single
      Public MaxMinTemperatureLimitUnits As String
      Public MaxPressureLimit As Single
      Public MinPressureLimit As Single
      Public MaxMinPressureLimitUnits As String
      ''' <summary>
      ''' Three separate Boolean flags select the flow, energy and concentration balances.
      ''' </summary>
      Public FlowBalance As Boolean
      Public EnergyBalance As Boolean
      Public ConcentrationBalance As Boolean
      ''' <summary>
      ''' Iteration limits mix types: MaxIterations is an Integer, while Max_Local_Iterations and
      ''' SolverNonProgressIterations are Long.
      ''' </summary>
      Public MaxIterations As Integer
      Public Max_Local_Iterations As Long
      Public MaxLocalIterationRetries As Integer
      Public NumInternalSectionsForSimpliedMethods As Integer
      Public ToleranceOnLocalIteration As Single
      Public SolverNonProgressIterations As Long
      Public KeepHistory As Integer
      Public MatrixMethod As Integer
      Public GSRelax As Single
      Public MaxIterBetweenFlowChangeLowering As Integer
      Public UseAutoRelaxWhenFixed As Integer
      Public VsmMultiplier As Single


      Public NumPipeThermSections As Integer
      Public NumHEXThermSections As Integer

      Public CheckRelaxResistance As Boolean
      Public ResistanceTol As Single
      Public DisableEnthalpyMatchLogic As Boolean
      Public UseImprovedStagStaticMethod As Boolean

      Public PressureMinAllowed As Single
      ''' <summary>
      ''' KnownCvxTTurbulentTolerance is the one Double in this structure, while the other
      ''' tolerances are Single.
      ''' </summary>
      Public KnownCvxTTurbulentTolerance As Double

   End Structure
#End Region

End Module
