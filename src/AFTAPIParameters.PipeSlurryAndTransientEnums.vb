Partial Public Module AFTAPIParameters

  ''' <summary>
  ''' Numbering starts at 1 and runs without gaps to 88. Every member has an explicit value, so a
  ''' member inserted in the middle must not shift the numbers of the others.
  ''' </summary>
  Public Enum APIParamPipeSlurryOutput

    Name = 1
    Cv = 2
    Cm = 3
    RhoMix = 4
    RhoSolid = 5
    RhoFluid = 6
    Iw = 7
    Im = 8
    Jm = 9
    ViscMix = 10
    ViscFluid = 11
    V50 = 12
    Vt50 = 13
    Vsm50 = 14
    M = 15 'dimentionless M
    d50 = 16 'particle diameter, meters
    d85 = 17 'particle diameter, meters
    PipeDia = 18 'pipe inner diameter, meters
    dHw = 19 'fractional head loss meter/meter
    dHm = 20
    dPw = 21 'fractional pressure loss Pa/meter
    dPm = 22
    Velocity = 23
    Mdot = 24
    MdotSolids = 25
    MdotLiquid = 26
    Q = 27
    QSolids = 28
    QLiquid = 29
    Chw = 30
    Angle = 31
    Re = 32
    DeliveredSolids = 33
    Fm = 34      'Durand model
    Fw = 35
    ImIw_SmSw = 36
    ImIw = 37
    VsmRatio = 38
    SEC = 39          'kWh/1000 tonnes
    VMin = 40
    ImMin = 41
    QMin = 42
    MdotMin = 43
    VStandard = 44
    JmStandard = 45
    QStandard = 46
    MdotStandard = 47


    ''' <summary>
    ''' This continues straight on from MdotStandard = 47. The blank lines separate groups only and
    ''' leave no hole in the numbering.
    ''' </summary>
    Vs = 48
    VsRatio = 49
    BetaAngle = 50
    V1 = 51
    V2 = 52
    Xf = 53
    Xp = 54
    Xh = 55
    Xs = 56
    i1 = 57
    i2 = 58
    i3 = 59
    i4 = 60
    j1 = 61
    j2 = 62
    j3 = 63
    j4 = 64
    dPm1 = 65
    dPm2 = 66
    dPm3 = 67
    dPm4 = 68
    V50h = 69
    V50s = 70
    Vsmh = 71
    Vsms = 72
    d50p = 73
    d50h = 74
    d50s = 75
    ds = 76

    CCA = 77
    CCA95 = 78

    HomogeneousCv = 79
    HeterogeneousCv = 80
    HomogeneousDensity = 81
    HomogeneousViscosity = 82

    Homogeneousfriction = 83
    Homogeneousi = 84
    Heterogeneousi = 85
    ''' <summary>
    ''' This sits out of diameter order (after d85) so that it can take the next free value, 86,
    ''' without renumbering anything.
    ''' </summary>
    d95 = 86  'particle diameter 95 percent retained, meters
    tau = 87
    He = 88
  End Enum

  ''' <summary>
  ''' Unlike the slurry enum, numbering here starts at 0. Shared names therefore have different
  ''' values: Name is 1 for slurry but 26 here, and Velocity is 23 there but 10 here.
  ''' </summary>
  Friend Enum APIParamPipeTransientOutput
    PressureStagnation = 0
    PressureStatic = 1 ' Reporting in UNITS_PRESSURE_SMALL
    EGL = 2 ' Reporting in UNITS_PRESSURE_HEAD can be converted to UNITS_LENGTH in Imperial Units
    HGL = 3 ' Reporting in UNITS_PRESSURE_HEAD can be converted to UNITS_LENGTH in Imperial Units
    MassFlow = 4
    MassFlowUp = 5
    MassFlowDown = 6
    VolFlow = 7
    VolFlowUp = 8
    VolFlowDown = 9
    Velocity = 10
    VelocityUp = 11
    VelocityDown = 12
    VaporVolume = 13
    Elevation = 14
    CumulativeLength = 15

    MassFlowIntegrated = 16
    MassFlowUpIntegrated = 17
    MassFlowDownIntegrated = 18
    VolFlowIntegrated = 19
    VolFlowUpIntegrated = 20
    VolFlowDownIntegrated = 21

    LiquidHeight = 22
    LiquidElevation = 23
    PercentLiquidFull = 24
    FileLiquidStation = 25
    Name = 26

    VmVsm = 27
    Im = 28  'Slurry Modulated Gradient
    FFactor = 29

    ReynoldsNum = 30  'Reynolds number based on average velocity
    ReynoldsNumUp = 31  'Reynolds number based on upstream volume flow and average pipe diameter
    ReynoldsNumDown = 32  'Reynolds number based on downstream volume flow and average pipe diameter
    Enthalpy = 33
    EnthalpyStagnation = 34
    Temperature = 35
    TemperatureStagnation = 36
    MachNumber = 37
    Density = 38
    DensityStagnation = 39
    SonicVelocity = 40
    Beta = 41
    Gamma = 42
    SpecificHeat = 43
    DynamicViscosity = 44
    TemperatureSaturation = 45
    TemperatureSuperheat = 46
    TemperatureInnerSurface = 47
    TemperatureOuterSurface = 48
    TemperatureSelectLocation = 49
    MassFluidStation = 50
    MassFluidPipeTotal = 51

    VaporVolumePercent = 52
  End Enum

End Module
