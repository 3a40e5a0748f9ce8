Partial Module SolveMod
    ''' <summary>
    ''' Ambient fluid properties in the argument order of the ambient convection code
    ''' (SolveMod.PipeHTNonDimNumbers.vb): density, specific heat, viscosity, thermal conductivity, viscosity for
    ''' natural convection and expansion coefficient. ViscosityNC gets the same viscosity.
    ''' </summary>
    Private Sub CalcAmbientFluidProps(ByRef Pipe As Integer, ByRef Temperature As Double, ByRef Density As Single,
                                      ByRef SpecificHeat As Single, ByRef Viscosity As Single, ByRef ThermalCond As Single,
                                      ByRef ViscosityNC As Single, ByRef Beta As Single)
        CalcAmbientFluidProps(Pipe, Temperature, Density, Viscosity, ThermalCond, SpecificHeat, Beta)
        ViscosityNC = Viscosity
    End Sub
End Module
