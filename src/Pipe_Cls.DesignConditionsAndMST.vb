' Part of Pipe_Cls that holds the pipe's heat-transfer design conditions, output and flow results,
' duct dimensions, and the checks that keep material, size and type consistent. Most setters store
' a raw value with its unit string and then re-derive a normalized copy, such as degrees R, Btu
' per hour per square foot or feet. Each setter first resets that copy to -1 or 0, so the marker
' stays in place when the units are missing or the current heat-transfer model does not use the
' value. Several getters take a diaChangeEnum to choose between input-side and solver-side copies,
' with or without the internal-insulation reduction. The loss methods keep the additional-loss
' object and the pipe loss string in step and then call UpdateAdditionalLossK. The dependency
' helpers walk a chain of pipe-list property IDs to find the grid rows that need refreshing.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports DevExpress.XtraEditors.Filtering
Imports System.Linq
Imports DevExpress.XtraSpreadsheet.Model


Partial Friend Class Pipe_Cls


#Region "Properties"

#End Region

#Region "Design Conditions Data"

#Region "Design Conditions"
    ''' <summary>
    ''' Changing the ambient units re-derives the ambient temperature in degrees R from the stored
    ''' ambient value. When the model is Isothermal, that result also becomes the isothermal
    ''' temperature.
    ''' </summary>
    Friend Property AmbientTemperatureUnits() As String
        Get
            AmbientTemperatureUnits = mvarAmbientTemperatureUnits
        End Get
        Set(ByVal Value As String)
            ' The isothermal temperature is reset before the units are checked, so unusable units
            ' leave it at -1. mvarAmbientTemperatureDegR is left holding its previous value in
            ' that case.
            mvarAmbientTemperatureUnits = Value
            'MOD 7.0.4.1 Bug 6226/6959 resetting Initial Pipe Temp back to its default tied to Fluid Ambient Temperature
            mvarIsothermalTemperatureDegR = -1
            If CommonStrings.UnitsExist(mvarAmbientTemperatureUnits) Then
                mvarAmbientTemperatureDegR = Units_Mod.ConvertTemperature(mvarAmbientTemperature, mvarAmbientTemperatureUnits, "")
                If mvarHeatTransferModel = GlobalDeclarations.HT.Isothermal Then
                    mvarIsothermalTemperatureDegR = mvarAmbientTemperatureDegR
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting the model decides whether an isothermal temperature exists at all; this setter and
    ''' AmbientTemperatureUnits are the two places in this file that write it.
    ''' </summary>
    Friend Property HeatTransferModel() As GlobalDeclarations.HT
        Get
            HeatTransferModel = mvarHeatTransferModel
        End Get
        Set(ByVal Value As GlobalDeclarations.HT)

            'MOD 7.0.4.1 Bug 6226/6959 resetting Initial Pipe Temp back to its default tied to Fluid Ambient Temperature
            mvarHeatTransferModel = Value

            ' The temperature is converted again from the raw ambient value and units rather than
            ' copied from mvarAmbientTemperatureDegR. `And` evaluates both operands, so UnitsExist
            ' is always called.
            If mvarHeatTransferModel = GlobalDeclarations.HT.Isothermal And CommonStrings.UnitsExist(mvarAmbientTemperatureUnits) Then
                mvarIsothermalTemperatureDegR = Units_Mod.ConvertTemperature(mvarAmbientTemperature, mvarAmbientTemperatureUnits, "")
            Else
                '7.0.1.8, this means "N/A" which needs to be an equivalent to an anonymous object
                mvarIsothermalTemperatureDegR = - 1
            End If
        End Set
    End Property


    ''' <summary>
    ''' The value and the units setters share the same derivation, so whichever is set last decides
    ''' the stored per-hour flux. Setting the units before the value briefly derives from the old
    ''' value.
    ''' </summary>
    Friend Property HeatFluxWithConvection() As Single
        Get
            HeatFluxWithConvection = mvarHeatFluxWithConvection
        End Get
        Set(ByVal Value As Single)
            Dim HTModel As GlobalDeclarations.HT
            mvarHeatFluxWithConvection = Value

            'Heat Flux w/ Convn changed - update heat flux
            mvarPipeHeatFluxWithConvection = 0
            ' The derived flux stays 0 unless the units exist and the model is Convection_HeatFlux
            ' or Convection_HeatTrace. Example: value 2 with a conversion factor of 1 gives 2 * 1
            ' * 3600 = 7200.
            If CommonStrings.UnitsExist(mvarHeatFluxWithConvectionUnits) Then
                HTModel = HeatTransferModel
                Select Case HTModel
                    Case GlobalDeclarations.HT.Convection_HeatFlux, GlobalDeclarations.HT.Convection_HeatTrace
                        mvarPipeHeatFluxWithConvection = mvarHeatFluxWithConvection * Units_Mod.Convert_To_Btu_p_s_ft2(mvarHeatFluxWithConvectionUnits) * 3600I
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirrors HeatFluxWithConvection: changing the units re-derives the per-hour flux from the
    ''' current raw value.
    ''' </summary>
    Friend Property HeatFluxWithConvectionUnits() As String
        Get
            HeatFluxWithConvectionUnits = mvarHeatFluxWithConvectionUnits
        End Get
        Set(ByVal Value As String)
            Dim HTModel As GlobalDeclarations.HT
            mvarHeatFluxWithConvectionUnits = Value

            'Heat Flux w/ Convn changed - update heat flux
            mvarPipeHeatFluxWithConvection = 0
            If CommonStrings.UnitsExist(mvarHeatFluxWithConvectionUnits) Then
                HTModel = HeatTransferModel
                Select Case HTModel
                    Case GlobalDeclarations.HT.Convection_HeatFlux, GlobalDeclarations.HT.Convection_HeatTrace
                        mvarPipeHeatFluxWithConvection = mvarHeatFluxWithConvection * Units_Mod.Convert_To_Btu_p_s_ft2(mvarHeatFluxWithConvectionUnits) * 3600I
                End Select
            End If
        End Set
    End Property

#End Region

#Region "Output"
    ''' <summary>
    ''' Location 1 selects the inlet, and any other number, such as 0 or 2, selects the outlet.
    ''' </summary>
    Friend Property OutputPressureStatic(ByVal Location As Integer) As Double
        Get

            ' The handler is armed only in EXE_Mode. It re-raises the same error number with the
            ' property name as the source.
            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                OutputPressureStatic = mvarPipePressureInletStatic
            Else
                OutputPressureStatic = mvarPipePressureOutletStatic
            End If

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "OutputPressureStatic", Err.Description)
        End Get
        Set(ByVal Value As Double)
            ' Same inlet/outlet rule as the getter: only Location 1 writes the inlet field.
            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                mvarPipePressureInletStatic = Value
            Else
                mvarPipePressureOutletStatic = Value
            End If

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "OutputPressureStatic", Err.Description)
        End Set
    End Property

    ''' <summary>
    ''' Location 1 reads or writes the inlet temperature, and every other value reads or writes the
    ''' outlet.
    ''' </summary>
    Friend Property OutputTemperatureStatic(ByVal Location As Integer) As Double
        Get

            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                OutputTemperatureStatic = mvarPipeTempInletStatic
            Else
                OutputTemperatureStatic = mvarPipeTempOutletStatic
            End If

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "OutputTemperatureStatic", Err.Description)
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                mvarPipeTempInletStatic = Value
            Else
                mvarPipeTempOutletStatic = Value
            End If
            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "OutputTemperatureStatic", Err.Description)
        End Set
    End Property

#End Region

#End Region

#Region "Information - Primary/Results Data Editable in Pipe Dialog"

    ''' <summary>
    ''' Changing the U units resets four derived values to -1 and re-derives only those that the
    ''' current heat-transfer model uses.
    ''' </summary>
    Friend Property U_Units() As String
        Get
            U_Units = mvarU_Units
        End Get
        Set(ByVal Value As String)
            Dim HTModel As GlobalDeclarations.HT
            mvarU_Units = Value

            'Heat Flux or Rate changed - update value
            mvarAmbientConvectionCoef = -1
            mvarInternalConvectionCoefUser = -1
            mvarPipeHeatFlux = -1
            mvarPipeHeatRate = -1
            If CommonStrings.UnitsExist(mvarU_Units) Then
                HTModel = HeatTransferModel
                Select Case HTModel
                    ' For the convection-type models, the coefficients come from the heat-transfer
                    ' resistance entries, not from U, and are scaled into Btu/hr-ft2-R.
                    Case GlobalDeclarations.HT.Convection, GlobalDeclarations.HT.Convection_HeatFlux, GlobalDeclarations.HT.Convection_HeatTrace, GlobalDeclarations.HT.BuriedPipe
                        Dim convFac As Single = Units_Mod.Convert_To_Btu_p_hr_ft2_R(mvarU_Units)

                        ' The internal coefficient is set only when that resistance is applied and
                        ' its coefficient is positive; otherwise it keeps -1.
                        If mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgInternalConvection).Applied And mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgInternalConvection).ConvectionCoeff > 0 Then
                            mvarInternalConvectionCoefUser = convFac * mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgInternalConvection).ConvectionCoeff
                        End If
                        If mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgAmbientConvection).Applied Then
                            ' The ambient coefficient needs an applied resistance whose
                            ' conductivity source is AllInput. It is never set for BuriedPipe,
                            ' even though BuriedPipe reaches this case.
                            If mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgAmbientConvection).ConductivitySourceType = GlobalDeclarations.HTSolvedEnum.AllInput And HeatTransferModel <> GlobalDeclarations.HT.BuriedPipe Then
                                mvarAmbientConvectionCoef = convFac * mvarHTResistance(GlobalDeclarations.HTResGroupEnum.hrgAmbientConvection).ConvectionCoeff
                            End If
                        End If
                    ' For HeatFlux and FixedHeatRate, U itself is the flux or rate. It is
                    ' converted to Btu/s-ft2 or Btu/s respectively.
                    Case GlobalDeclarations.HT.HeatFlux
                        mvarPipeHeatFlux = Me.U * Units_Mod.Convert_To_Btu_p_s_ft2(mvarU_Units)
                    Case GlobalDeclarations.HT.FixedHeatRate
                        mvarPipeHeatRate = Me.U * Units_Mod.Convert_To_Btu_p_s(mvarU_Units)
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting U re-derives only the flux and rate. The convection coefficients do not depend on U,
    ''' so they are left alone.
    ''' </summary>
    Friend Property U() As Single
        Get

            U = mvarU

        End Get
        Set(ByVal Value As Single)
            Dim HTModel As GlobalDeclarations.HT

            mvarU = Value

            'Heat Flux or Rate changed - update value
            mvarPipeHeatFlux = -1
            mvarPipeHeatRate = -1
            ' Without usable units, both derived values remain -1.
            If CommonStrings.UnitsExist(mvarU_Units) Then
                HTModel = HeatTransferModel
                Select Case HTModel
                    Case GlobalDeclarations.HT.HeatFlux
                        mvarPipeHeatFlux = Me.U * Units_Mod.Convert_To_Btu_p_s_ft2(mvarU_Units)
                    Case GlobalDeclarations.HT.FixedHeatRate
                        mvarPipeHeatRate = Me.U * Units_Mod.Convert_To_Btu_p_s(mvarU_Units)
                End Select
            End If

        End Set
    End Property

#End Region

#Region "Information - Primary/Results Data Not Editable in Pipe Dialog"

    ''' <summary>
    ''' Setting the input roughness database also overwrites the solver copy, so both match until
    ''' the solver-side value is changed elsewhere.
    ''' </summary>
    Friend Property RoughnessDB() As String
        Get
            RoughnessDB = mvarRoughnessDB
        End Get
        Set(ByVal Value As String)
            mvarRoughnessDB = Value
            mvarSolverRoughnessDB = mvarRoughnessDB
        End Set
    End Property

    ''' <summary>
    ''' Input kinds, reduced or not, return the input copy, and solver kinds return the solver copy.
    ''' With no argument, the solver copy is returned.
    ''' </summary>
    Friend ReadOnly Property RoughnessDBSelect(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaSolver) As String
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
                    RoughnessDBSelect = mvarRoughnessDB
                Case GlobalDeclarations.diaChangeEnum.diaSolver, GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    RoughnessDBSelect = mvarSolverRoughnessDB
            End Select
        End Get
    End Property

    Friend ReadOnly Property InternalConvectionCoefUser() As Single
        Get
            InternalConvectionCoefUser = mvarInternalConvectionCoefUser
        End Get
    End Property

    ''' <summary>
    ''' The default is diaSolverReduced. Input-reduced is computed on demand from the input width,
    ''' while solver-reduced uses a stored value. Without internal insulation, both reduced kinds
    ''' equal their unreduced widths.
    ''' </summary>
    Friend ReadOnly Property DuctWidthFeet(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaSolverReduced) As Double
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput
                    DuctWidthFeet = mvarDuctWidthFeet
                Case GlobalDeclarations.diaChangeEnum.diaInputReduced
                    If InternalInsulationExists Then
                        ' The width is narrowed to Single before the reduction helper is called,
                        ' so the result carries Single precision.
                        DuctWidthFeet = ReducedDuctDimensionForInternalInsulation(CSng(mvarDuctWidthFeet), False)
                    Else
                        DuctWidthFeet = mvarDuctWidthFeet
                    End If
                Case GlobalDeclarations.diaChangeEnum.diaSolver
                    DuctWidthFeet = mvarSolverDuctWidthFeet
                Case GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    If InternalInsulationExists Then
                        DuctWidthFeet = mvarSolverDuctWidthFeetReduced
                    Else
                        DuctWidthFeet = mvarSolverDuctWidthFeet
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same four-way selection as DuctWidthFeet, applied to the duct height.
    ''' </summary>
    Friend ReadOnly Property DuctHeightFeet(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaSolverReduced) As Double
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput
                    DuctHeightFeet = mvarDuctHeightFeet
                Case GlobalDeclarations.diaChangeEnum.diaInputReduced
                    If InternalInsulationExists Then
                        DuctHeightFeet = ReducedDuctDimensionForInternalInsulation(CSng(mvarDuctHeightFeet), False)
                    Else
                        DuctHeightFeet = mvarDuctHeightFeet
                    End If
                Case GlobalDeclarations.diaChangeEnum.diaSolver
                    DuctHeightFeet = mvarSolverDuctHeightFeet
                Case GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    If InternalInsulationExists Then
                        DuctHeightFeet = mvarSolverDuctHeightFeetReduced
                    Else
                        DuctHeightFeet = mvarSolverDuctHeightFeet
                    End If
            End Select
        End Get
    End Property

    'ArrayData

    Friend Property SP_X(ByVal Index As Integer) As Single
        Get
            ' Index goes straight into the array with no range check, so an out-of-range index
            ' raises an error.
            SP_X = mvarSP_X(Index)
        End Get
        Set(ByVal Value As Single)
            mvarSP_X(Index) = Value
        End Set
    End Property

    Friend Property SP_Y(ByVal Index As Integer) As Single
        Get
            SP_Y = mvarSP_Y(Index)
        End Get
        Set(ByVal Value As Single)
            mvarSP_Y(Index) = Value
        End Set
    End Property

#End Region

#Region "Results Data"

    ''' <summary>
    ''' HToP is read-only here and is recomputed by the rho setter each time density changes.
    ''' </summary>
    Friend ReadOnly Property HToP() As Single
        Get
            HToP = mvarHToP
        End Get
    End Property

#Region "Distribution Components"
    ''' <summary>
    ''' Location defaults to 1, the inlet. Any other value reads or writes the outlet.
    ''' </summary>
    Friend Property vp(Optional ByVal Location As Integer = 1) As Single
        Get

            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                vp = mvarvpInlet
            Else
                vp = mvarvpOutlet
            End If

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "vp", Err.Description)
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error GoTo ErrorHandler

            If Location = 1 Then
                mvarvpInlet = Value
            Else
                mvarvpOutlet = Value
            End If
            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "vp", Err.Description)
        End Set
    End Property
    Friend Property rho() As Single
        Get

            rho = mvarrho

        End Get
        Set(ByVal Value As Single)
            Dim CurrentFluid As Fluid
            ' An unchanged density returns at once. This skips recomputing HToP, the downstream
            ' pump update and the non-Newtonian rescale.
            If mvarrho = Value Then
                ' No need to recalculate HToP or update Non-Newtonian pipe data
                Exit Property
            End If
            mvarrho = Value
            ' HToP is density times the system gravity times a fixed constant. For example, rho 72
            ' and Gravity 2 give about 72 * 2 * 0.0069444 = 1.0.
            mvarHToP = mvarrho * SystemData.Gravity * 0.0069444438888889

            ' Only a pump directly downstream is told to refresh its density-dependent values.
            ' Index 0 means there is no downstream junction.
            If DownstreamJctIndex > 0 Then
                If GlobalDeclarations.JctObj(DownstreamJctIndex).JctType = GlobalDeclarations.eJctType.jctPump Then
                    GlobalDeclarations.JctObj(DownstreamJctIndex).JPump.UpdateDensityDependentValues()
                End If
            End If

            ' The rescale needs both a positive density and a positive inner diameter, so zero or
            ' negative values skip it.
            If mvarrho > 0 And Me.IDFeet > 0 Then
                'May need to rescale non-Newtonian pipe data.
                Select Case SystemData.VariableProperties
                    ' With per-pipe or per-segment variable properties, the pipe's own viscosity
                    ' model and fluid are used. Otherwise, the system viscosity model and project
                    ' fluid 1 are used.
                    Case GlobalDeclarations.eVariablePropType.Pipe, GlobalDeclarations.eVariablePropType.PipeSegment
                        If ViscosityData.chb = GlobalDeclarations.eViscDataType.NSL Then
                            CurrentFluid = SystemData.ProjectFluid(FluidIndex)
                            ' A curve is rescaled only when the fluid has a positive reference
                            ' diameter for its NSL scale data.
                            If CurrentFluid.NSLScaleIDFeet > 0 Then
                                NSLCalcScaledCurve(CurrentFluid.NSLScaleIDFeet, CurrentFluid.NSLScaleData, Me.IDFeet, NSLResistanceData, mvarrho)
                            End If
                            CurrentFluid = Nothing
                        End If
                    Case Else
                        CurrentFluid = SystemData.ProjectFluid(1)
                        If SystemData.ViscosityData.chb = GlobalDeclarations.eViscDataType.NSL Then
                            CurrentFluid = SystemData.ProjectFluid(1)
                            If CurrentFluid.NSLScaleIDFeet > 0 Then
                                NSLCalcScaledCurve(CurrentFluid.NSLScaleIDFeet, CurrentFluid.NSLScaleData, Me.IDFeet, NSLResistanceData, rho)
                            End If
                            CurrentFluid = Nothing
                        End If
                End Select
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Calculated Data"

    Friend Property mu() As Single
        Get
            mu = mvarmu
        End Get
        Set(ByVal Value As Single)
            mvarmu = Value
        End Set
    End Property

    Friend ReadOnly Property LengthTotalMeters() As Single
        Get
            LengthTotalMeters = mvarLengthTotalMeters
        End Get
    End Property

    ''' <summary>
    ''' The getter and setter use the same EXE_Mode-only handler that re-raises with the property
    ''' name.
    ''' </summary>
    Friend Property ViscosityData() As ViscosityModel
        Get

            If EXE_Mode Then On Error GoTo ErrorHandler

            ViscosityData = mvarViscosityData

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "ViscosityData", Err.Description)
        End Get
        Set(ByVal Value As ViscosityModel)

            If EXE_Mode Then On Error GoTo ErrorHandler

            mvarViscosityData = Nothing
            mvarViscosityData = Value

            Exit Property
ErrorHandler:
            Err.Raise(Err.Number, "ViscosityData", Err.Description)
        End Set
    End Property

#End Region

#Region "Friend_Methods"

    ''' <summary>
    ''' Reloads the true inner diameter, or the non-cylindrical dimensions, from the material, size
    ''' and type tables into this pipe. ErrorFlag and ErrorString report failure. SourcePipeIndex 0
    ''' means this pipe and its own geometry; otherwise the given index and geometry are used.
    ''' </summary>
    Friend Sub ChkPipeMSTConsistency(ByRef SourcePipeIndex As Integer, ByRef SourcePipeGeom As Integer, ByRef ErrorFlag As Integer, ByRef ErrorString As String)

        Dim TrueID As Single

        Dim TrueIDUnits As String
        Dim TrueNonCylinderDimension1 As Single
        Dim TrueNonCylinderDimension1Units As String
        Dim TrueNonCylinderDimension2 As Single
        Dim TrueNonCylinderDimension2Units As String

        Dim pn As Integer
        Dim pg As Integer
        ' The outputs are cleared first, so a caller sees 0 and an empty string whenever no error
        ' is found.
        ErrorFlag = 0
        ErrorString = ""

        If SourcePipeIndex = 0 Then
            pn = Me.PipeIndex
            pg = Me.mvarGeometry
        Else
            pn = SourcePipeIndex
            pg = SourcePipeGeom
        End If

        ' Geometry 0 is cylindrical and needs only the diameter. Any other geometry also fetches
        ' two cross-section dimensions.
        If pg = 0 Then
            Pipe_Mod.GetTrueSize(pn, TrueID, TrueIDUnits)
        Else
            Pipe_Mod.GetTrueDimNonCyl(pn, TrueNonCylinderDimension1, TrueNonCylinderDimension1Units, TrueNonCylinderDimension2, TrueNonCylinderDimension2Units, TrueID, TrueIDUnits)
        End If

        If TrueID > 0 And pg = 0 Then
            ' For this pipe, with both unit strings present, the true value is converted through
            ' feet into the units the pipe already shows. For example, 6 in inches becomes 0.5
            ' when the pipe shows feet. Otherwise, the true value and its units are taken as they
            ' are.
            If SourcePipeIndex = 0 And CommonStrings.UnitsExist(TrueIDUnits) And CommonStrings.UnitsExist(mvarIDUnits) Then
                mvarID = TrueID * Units_Mod.Convert_To_Feet(TrueIDUnits) * Units_Mod.Convert_From_Feet(mvarIDUnits)
                mvarIDUnits = mvarIDUnits.Trim
            Else
                mvarID = TrueID
                mvarIDUnits = TrueIDUnits.Trim
            End If
        ElseIf TrueNonCylinderDimension1 > 0 And TrueNonCylinderDimension2 > 0 And pg <> 0 Then
            If SourcePipeIndex = 0 And CommonStrings.UnitsExist(TrueNonCylinderDimension1Units) And CommonStrings.UnitsExist(mvarNonCylinderDimension1Units) Then
                mvarNonCylinderDimension1 = TrueNonCylinderDimension1 * Units_Mod.Convert_To_Feet(TrueNonCylinderDimension1Units) * Units_Mod.Convert_From_Feet(mvarNonCylinderDimension1Units)
                mvarNonCylinderDimension1Units = mvarNonCylinderDimension1Units.Trim
            Else
                mvarNonCylinderDimension1 = TrueNonCylinderDimension1
                mvarNonCylinderDimension1Units = TrueNonCylinderDimension1Units
            End If
            If SourcePipeIndex = 0 And CommonStrings.UnitsExist(TrueNonCylinderDimension2Units) And CommonStrings.UnitsExist(mvarNonCylinderDimension2Units) Then
                mvarNonCylinderDimension2 = TrueNonCylinderDimension2 * Units_Mod.Convert_To_Feet(TrueNonCylinderDimension2Units) * Units_Mod.Convert_From_Feet(mvarNonCylinderDimension2Units)
                mvarNonCylinderDimension2Units = mvarNonCylinderDimension2Units.Trim
            Else
                mvarNonCylinderDimension2 = TrueNonCylinderDimension2
                mvarNonCylinderDimension2Units = TrueNonCylinderDimension2Units
            End If
            If SourcePipeIndex = 0 And CommonStrings.UnitsExist(TrueIDUnits) And CommonStrings.UnitsExist(mvarIDUnits) Then
                mvarID = TrueID * Units_Mod.Convert_To_Feet(TrueIDUnits) * Units_Mod.Convert_From_Feet(mvarIDUnits)
                mvarIDUnits = mvarIDUnits.Trim
            Else
                mvarID = TrueID
                mvarIDUnits = TrueIDUnits.Trim
            End If
        Else
            ' When no positive size is found, an error is reported only if material, size or type
            ' is filled in. An entirely blank pipe passes silently.
            If CommonStrings.EmptyString(Material) And CommonStrings.EmptyString(Size) And CommonStrings.EmptyString(MaterialType) Then
                'do nothing - no diameter info is defined - should be slack pipe
            Else
                'error - what else could it be?
                ErrorString = "Pipe " & CommonStrings.ToSTR(mvarNumber) & ", error setting '" & Material & " " & Size & " " & MaterialType
                ErrorFlag = 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refreshes everything derived from the diameter after a material, size, type or ID change.
    ''' The steps always run in this order on input-side dimensions. ForceJctLossUpdate reaches only
    ''' CalcPipeArea.
    ''' </summary>
    Friend Sub UpdatePipeOnMSTAndIDChange(Optional ByVal ForceJctLossUpdate As Boolean = False)
        Dim diaChangeType As GlobalDeclarations.diaChangeEnum

        Me.IDChange()
        diaChangeType = GlobalDeclarations.diaChangeEnum.diaInput
        CalcPipeArea(diaChangeType, ForceJctLossUpdate)
        ' The additional-loss K is recomputed only when the pipe has a loss string.
        If Not String.IsNullOrEmpty(PipeLossString) Then
            diaChangeType = GlobalDeclarations.diaChangeEnum.diaInput
            UpdateAdditionalLossK(diaChangeType)
        End If
        diaChangeType = GlobalDeclarations.diaChangeEnum.diaInput
        UpdateHTWallThickness(diaChangeType)
        Dim runDmdSrchInit As Integer = 0
        ' The convection coefficients are updated last, with the search-initialization flag passed
        ' as 0.
        UpdateConvCoefficients(runDmdSrchInit)
    End Sub

    ''' <summary>
    ''' Removes cost databases that can no longer be found or that have neither a pipe-material-cost
    ''' nor an added-loss-cost field connected. Returns True if any such database was found. With
    ''' CheckOnly set, it only reports.
    ''' </summary>
    Friend Function RemoveDisconnectedDBs(Optional ByRef CheckOnly As Boolean = False) As Boolean
        If EXE_Mode Then On Error GoTo ErrorHandler

        Dim CostDBIndex As Integer
        Dim CostDBRemoved As Boolean
        Dim CostDBDesc As String
        Dim MoreDBsToRemove As Boolean
        Dim DBConIndex As Integer

        RemoveDisconnectedDBs = False
        CostDBRemoved = False

        MoreDBsToRemove = True
        ' Each pass stops at the first database it removes and then rescans from the start,
        ' because removal changes the list being indexed.
        Do While MoreDBsToRemove
            MoreDBsToRemove = False
            For CostDBIndex = 1 To mvarNumCostDBsUsed
                ' The "%ALL%" entry ends the scan, so entries after it are never checked.
                If mvarCostDBDesc(CostDBIndex) = "%ALL%" Then Exit For
                CostDBDesc = mvarCostDBDesc(CostDBIndex)
                DBConIndex = DBCustom_Mod.GetDBIndex(CostDBDesc)
                If DBConIndex = 0 Then
                    ' In CheckOnly mode, MoreDBsToRemove stays False, so the loop ends after the
                    ' first database is found, and nothing is removed.
                    If Not CheckOnly Then
                        RemoveCostDB(CostDBDesc)
                        MoreDBsToRemove = True
                    End If
                    CostDBRemoved = True
                    Exit For
                End If
                'MOD 4.0.4.5 Bug 3781
                If ComponentData.DatabaseObj(DBConIndex).IsDBFieldConnected(DatabaseObject.dbFieldTypes.dbFieldPipeMaterialCost) = False And ComponentData.DatabaseObj(DBConIndex).IsDBFieldConnected(DatabaseObject.dbFieldTypes.dbFieldAddLossCost) = False Then
                    If Not CheckOnly Then
                        RemoveCostDB(CostDBDesc)
                        MoreDBsToRemove = True
                    End If
                    CostDBRemoved = True
                    Exit For
                End If
            Next
        Loop

        ' An empty list gets the "%ALL%" entry back. This can also happen in CheckOnly mode.
        If mvarNumCostDBsUsed = 0 Then
            'MOD 7.0.1.0 Add "all" to list of Cost DBs
            AddCostDB("%ALL%")
        End If

        RemoveDisconnectedDBs = CostDBRemoved

        Exit Function

' Any error is reported to the user, and the function returns False instead of raising.
ErrorHandler:
        ErrorMessage(ProgramName & ": Error while removing disconnected databases.")
        Return False

    End Function


    ''' <summary>
    ''' Appends one additional loss to this pipe, rebuilds the loss string and recomputes the loss
    ''' K. A RefID of 0 or less returns without any change.
    ''' </summary>
    Friend Sub AddNewLossToPipe(ByRef RefID As Integer, ByRef LocalQuantity As Integer, Optional ByRef LossCategory As FittingLossItem.addlossCatEnum = -1, Optional ByRef LocalAngle As Single = 0, Optional ByRef LocalAreaRatio As Single = 0)

        If EXE_Mode Then On Error GoTo ErrorHandler
        Dim AddLossIndex As Integer
        If RefID <= 0 Then Return
        'MOD 7.0.4.2 Bug 6345/ Bug 6957  - replacing code that converted some losses to branch losses that can no longer be done

        If LossCategory = -1 Then
            LossCategory = (ComponentData.AddLossMgr.GetAddLossCatFromRef(RefID))
        End If
        AddLossIndex = ComponentData.AddLossMgr.GetAddLossIndex(RefID)
        mvarAddLossObj.AddNewLoss(LossCategory, RefID, LocalQuantity, LocalAngle, LocalAreaRatio, AddLossIndex)
        ' The string is written to the field rather than a property, so the K update is requested
        ' explicitly just below, with diaChangeType 0.
        mvarPipeLossString = mvarAddLossObj.BuildLossString

        'Setting the Pipe Loss String caused an update of pipe loss K - unless loss has multiple sections
        Dim diaChangeType As GlobalDeclarations.diaChangeEnum = 0
        UpdateAdditionalLossK(diaChangeType)


        Exit Sub

ErrorHandler:
        Err.Raise(Err.Number, "NewLossChange", Err.Description)

    End Sub

    ''' <summary>
    ''' Appends every additional loss of another pipe, at its 1-based positions, onto this pipe's
    ''' list. The other pipe's losses are left in place. A missing other pipe makes this a no-op.
    ''' </summary>
    Friend Sub CombineLossesFromPipe(ByRef OtherPipeIndex As Integer)
        ' MOD V7.0.9 Converting 'GoTos' to 'Exit Subs'
        If EXE_Mode Then On Error GoTo ErrorHandler
        Dim AddLossIndex As Integer
        Dim ALRef As Integer
        Dim ALQty As Integer
        Dim ALCat As FittingLossItem.addlossCatEnum
        Dim ALAngle As Single
        Dim ALArea As Single
        Dim AddLossCount As Integer

        Dim OtherPipeAddLossObj As PipeFittingLoss

        If Not GlobalDeclarations.PipeObj(OtherPipeIndex) Is Nothing Then
            OtherPipeAddLossObj = GlobalDeclarations.PipeObj(OtherPipeIndex).AddLossObj
            For AddLossCount = 1 To OtherPipeAddLossObj.NumAddLosses
                ' The manager index is looked up from each loss's ID, so entries are matched
                ' through the manager's table rather than copied by position.
                AddLossIndex = ComponentData.AddLossMgr.GetAddLossIndex(OtherPipeAddLossObj.LossID(AddLossCount))

                With mvarAddLossObj
                    ALCat = OtherPipeAddLossObj.LossCategory(AddLossCount)
                    ALRef = OtherPipeAddLossObj.LossID(AddLossCount)
                    ALQty = OtherPipeAddLossObj.Quantity(AddLossCount)
                    ALAngle = OtherPipeAddLossObj.Angle(AddLossCount)
                    ALArea = OtherPipeAddLossObj.AreaRatio(AddLossCount)
                    .AddNewLoss(ALCat, ALRef, ALQty, ALAngle, ALArea, AddLossIndex)
                End With
            Next
            OtherPipeAddLossObj = Nothing

            'Setting Pipe Loss String causes update of pipe loss K.
            mvarPipeLossString = mvarAddLossObj.BuildLossString

            Dim diaChangeType As GlobalDeclarations.diaChangeEnum = 0
            UpdateAdditionalLossK(diaChangeType)

        End If

        Exit Sub

ErrorHandler:
        ' The error source is "NewLossChange", the same as in AddNewLossToPipe, so errors from the
        ' two routines cannot be told apart by source.
        Err.Raise(Err.Number, "NewLossChange", Err.Description)

    End Sub

    ''' <summary>
    ''' Returns the row numbers of GEGrid that show properties depending, directly or through a
    ''' chain, on pipeProperty. Row 0 is not scanned.
    ''' </summary>
    Public Function GetGridRowsOfDependentPipeProperties(ByVal GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal pipeProperty As Integer) As List(Of Integer)

        Dim gridRows As List(Of Integer) = New List(Of Integer)
        Dim dependentProperties As List(Of Integer) = New List(Of Integer)

        GetPipePropertiesDependentOnPipeProperty(GEGrid, pipeProperty, dependentProperties)

        Dim r, hrFirstRow As Integer
        For r = 1 To GEGrid.Rows - 1
            ' Ordinary rows match on their RowData ID. Heat-transfer resistance rows that are not
            ' matched that way are mapped by their position instead.
            If dependentProperties.Contains(GEGrid.get_RowData(r)) Then
                gridRows.Add(r)
            ElseIf GEGrid.get_RowData(r) = pipelistItems.pipelistHTResistance Then
                ' The first heat-transfer resistance row becomes offset 0. For example, if those
                ' rows are 20, 21 and 22, they map to pipelistbase, pipelistbase+1 and
                ' pipelistbase+2 before the membership test.
                If hrFirstRow = 0 Then
                    hrFirstRow = r
                End If
                If dependentProperties.Contains(r - hrFirstRow + pipelistbase) Then
                    gridRows.Add(r)
                End If
            End If
        Next r

        Return gridRows

    End Function

    ''' <summary>
    ''' Builds the dependency chain recursively. Each property maps to at most one next property,
    ''' which is added and then expanded in turn. The chain ends at a property with no case, such as
    ''' pipelistPVVDLD, pipelistGeometry or pipelistHTParam.
    ''' </summary>
    Friend Sub GetPipePropertiesDependentOnPipeProperty(ByVal GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal pipeProperty As Integer, ByRef dependentPipeProperties As List(Of Integer))

        Dim refMaterial As String = ""
        Dim dependentPipeProperty As Integer

        'This function returns properties dependent on the passed property.
        Select Case pipeProperty
            Case pipelistItems.pipelistMaterial
                dependentPipeProperty = pipelistItems.pipelistSize
            Case pipelistItems.pipelistSize
                dependentPipeProperty = pipelistItems.pipelistMaterialSubType
            Case pipelistItems.pipelistMaterialSubType
                ' The branch after the material subtype depends on GetAppNumber. A result of 9
                ' continues through the non-cylindrical dimensions, and any other result continues
                ' through the ID and roughness chain.
                If Common_Mod.GetAppNumber(refMaterial) = 9 Then
                    dependentPipeProperty = pipelistItems.pipelistNonCylinderDimension1
                Else
                    dependentPipeProperty = pipelistItems.pipelistID
                End If
            Case pipelistItems.pipelistID
                dependentPipeProperty = pipelistItems.pipelistRoughnessHagenWilliams
            Case pipelistItems.pipelistRoughnessHagenWilliams
                dependentPipeProperty = pipelistItems.pipelistRoughnessColeFanning
            Case pipelistItems.pipelistRoughnessColeFanning
                dependentPipeProperty = pipelistItems.pipelistRoughnessManning
            Case pipelistItems.pipelistRoughnessManning
                dependentPipeProperty = pipelistItems.pipelistRoughnessLamiFlo
            Case pipelistItems.pipelistRoughnessLamiFlo
                dependentPipeProperty = pipelistItems.pipelistRoughnessGPPS3
            Case pipelistItems.pipelistRoughnessGPPS3
                dependentPipeProperty = pipelistItems.pipelistP2KLossModel
            Case pipelistItems.pipelistP2KLossModel
                dependentPipeProperty = pipelistItems.pipelistRoughnessPPIDP
            Case pipelistItems.pipelistRoughnessPPIDP
                dependentPipeProperty = pipelistItems.pipelistPVVDLD
            Case pipelistItems.pipelistNonCylinderDimension1
                dependentPipeProperty = pipelistItems.pipelistNonCylinderDimension2
            Case pipelistItems.pipelistNonCylinderDimension2
                dependentPipeProperty = pipelistItems.pipelistGeometry

            ' The model, ambient convection, elevation and wind-speed IDs lead to the
            ' heat-transfer resistance rows, which in turn lead to pipelistHTParam.
            Case pipelistItems.pipelistHTModel, pipelistItems.pipelistAmbConvResistance, pipelistItems.pipelistAmbElevation, pipelistItems.pipelistAmbWindVel
                dependentPipeProperty = pipelistItems.pipelistHTResistance

            ' The IDs 10001 to 10004 join the heat-transfer values here, so they also lead to
            ' pipelistHTParam.
            Case pipelistItems.pipelistHTAmbientTemp, pipelistItems.pipelistHTIsothermalTemp, pipelistItems.pipelistHTHFwithConvnVal, pipelistItems.pipelistHT_ConstantHFValue, pipelistItems.pipelistHT_ConstantHRValue, 10001 To 10004, pipelistItems.pipelistHTResistance
                dependentPipeProperty = pipelistItems.pipelistHTParam

        End Select

        ' Zero means no case matched and stops the recursion. For example, starting from Material
        ' when GetAppNumber is not 9 gives Size, MaterialSubType, ID, the roughness entries,
        ' P2KLossModel, RoughnessPPIDP and PVVDLD.
        If dependentPipeProperty <> 0 Then
            dependentPipeProperties.Add(dependentPipeProperty)
            GetPipePropertiesDependentOnPipeProperty(GEGrid, dependentPipeProperty, dependentPipeProperties)
        End If

    End Sub

#End Region

#Region "Private_Methods"

    ''' <summary>
    ''' Maps the initial flow type to a unit-family number: Static 4, Stagnation 5, Velocity 3. Any
    ''' other type returns 0, the function's default value.
    ''' </summary>
    Private Function GetInitialFlowUnitFamily() As Integer

        If InitialFlowType = GlobalDeclarations.SystemInitialFlowTypeEnum.Static Then
            GetInitialFlowUnitFamily = 4
        ElseIf InitialFlowType = GlobalDeclarations.SystemInitialFlowTypeEnum.Stagnation Then
            GetInitialFlowUnitFamily = 5
        ElseIf InitialFlowType = GlobalDeclarations.SystemInitialFlowTypeEnum.Velocity Then
            GetInitialFlowUnitFamily = 3
        End If

    End Function

    ''' <summary>
    ''' Only a junction static pressure reference gets family 6, and every other reference type gets
    ''' 0.
    ''' </summary>
    Private Function GetReferencePressureUnitFamily() As Integer

        If ReferencePressureType = GlobalDeclarations.SystemFittingLossPressureTypeEnum.JunctionStaticPressure Then
            GetReferencePressureUnitFamily = 6
        Else
            GetReferencePressureUnitFamily = 0
        End If

    End Function

#End Region

End Class
