#Region "Imports"
Imports VB = Microsoft.VisualBasic
#End Region ' Imports

Partial Class Pipe_Cls

    ''' <summary>
    ''' Each member is a fixed numeric code for one stored pipe property, used when pipe data is
    ''' read or written. Changing an existing value would make earlier stored data be read as a
    ''' different property. The enum is private, so only code inside Pipe_Cls can use these names.
    ''' </summary>
    Private Enum pipelistItems

        ''' <summary>
        ''' Codes start at 1, so the default value 0 of an unset pipelistItems variable matches no
        ''' member.
        ''' </summary>
        pipelistName = 1                         'Name (aka Junction1, Junction2) 
        pipelistShow = 2                         'Visible on worksheet? 
        pipelistSpecial = 3                      'Property, or special feature (dyke, road, etc) 
        pipelistMaterial = 4                     'Material type (steel, wood, concrete, etc) 
        pipelistSize = 5                         'Size of pipe 
        pipelistType = 6                         'Type of pipe (standard pipe, schedule 110 pipe, etc) 
        pipelistLength = 7                       'Length of pipe 
        pipelistGeometry = 8                     'round orSquare duct 
        pipelistID = 9                           'Inside (hydraulic) diameter 
        pipelistDefined = 10                     'Diameter defined? 
        pipelistRoughness = 11                   'Roughness specified? 
        pipelistNumParallelPipes = 12            'Number of parallel pipes (1 to XX) 
        pipelistLosses = 13                      'Minor loss flag 
        pipelistSysProps = 14                    'Flag to initialize pipe with system properties 
        pipelistSysPropPress = 15                'Pressure (used with system properties) 
        pipelistSysPropTemp = 16                 'Temperature (used with system properties) 
        pipelistSysPropDen = 17                  'Density (used with system properties) 
        pipelistSysPropVisc = 18                 'Viscosity (used with system properties) 
        pipelistSysPropVP = 19                   'Vapor Pressure (used with system properties) 
        pipelistSysPropBulkMod = 20              'Bulk modulus (used with system properties) 
        pipelistSysPropU = 21                    'u Corr Factor (used with system properties) 
        pipelistSysPropHCoef = 22                'Heat Coeff (u * A) (used with system properties) 
        ''' <summary>
        ''' The numbering has gaps. No member uses 23, 29, 39, 44 to 50, 68, 74, 78 to 97, 100, 103,
        ''' 111 to 120 or 122 to 129.
        ''' </summary>
        pipelistHTArea = 24                      'Heat transfer area 
        pipelistHTModel = 25                     'Heat transfer model (u*A, temp profile, etc) 
        pipelistAmbTemp = 26                     'Ambient temp for pipe 
        pipelistHeatFlux = 27                    'Heat flux for the pipe 
        pipelistInitFlow = 28                    'Initial flow 
        pipelistOptFlag = 30                    'Optimize Flag:  0 = No optimization, 1 = Optimize, 2 = Replace Global
        pipelistOptSize = 31                    'Optimum pipe size 
        pipelistOptConstraint = 32              'Optimization constraint 
        pipelistOptLink = 33                    'Optimization links 
        pipelistCostDBsUsed = 34                'Cost databases used 
        pipelistCostMultMaterial = 35           'link multiplier data for pipe 
        pipelistCostMultAddLoss = 36            '(installation, maintenance, etc) 
        pipelistCostMultInstall = 37            '(installation, maintenance, etc) 
        pipelistCostMultMaint = 38              '(installation, maintenance, etc) 
        pipelistJunctions = 40                   'junction data for pipe 
        pipelistShowOnWksp = 41                  'Show Link on screen 
        pipelistShowInOutput = 42                'Show Link in output reports 
        pipelistShowOnVR = 43                    'Show Link on VR screen 
        pipelistDesignFactorHeatTransfer = 51    'Design factor for heat transfer 
        pipelistDesignAlert = 52                 'Design factor alert level 
        pipelistDesignFactor = 53                'Design factor for velocities 
        pipelistDesignFactorLoss = 54            'Design factor for system loss 
        pipelistOuterPipeID = 55                 'Annulus - Outer Pipe Inside (hydraulic) diameter 
        pipelistInnerPipeOD = 56                 'Annulus - Inner Pipe Outside Diameter 
        pipelistFlowArea = 57                    'Flow Area 
        pipelistWetPerimiter = 58                'Wetted Perimeter 
        pipelistCoilDia = 59                     'Coil diameter for moody model 
        pipelistViscModel = 60                   'viscosity model 
        pipelistStockType = 61                   'Tube or pipe (also defines pipe schedule used to compute thickness) 
        pipelistViscConst1 = 62                  'viscosity constant 1 
        pipelistViscConst2 = 63                  'viscosity constant 2 
        pipelistViscConst3 = 64                  'viscosity constant 3 
        pipelistViscConst4 = 65                  'viscosity constant 4 
        pipelistDuctWidth = 66                   'Duct width 
        pipelistDuctHeight = 67                  'Duct height 
        pipelistStaticBoundary = 69              'Static Boundary 
        pipelistHTResistance = 70                'Heat transfer resistance 
        pipelistConductivityUnits = 71           'Static Boundary conductivity units 
        pipelistThicknessUnits = 72              'Static Boundary thickness units 
        pipelistResistanceGeometry = 73         'Static Boundary parameters 
        pipelistPipeColor = 75                   'Pipe color 
        pipelistPipeStype = 76                   'Pipe line style 
        pipelistPipeThickness = 77              'Pipe line/font thickness 
        pipelistNotes = 98                      'Pipe notes 
        pipelistClosedBy = 99

        pipelistServiceStart = 101               'Service Start measured from node 1 
        pipelistServiceEnd = 102                 'Service End measured from node 1
        pipelistScalingFactor = 104              'Scaling Factor for Viscosity Fouling factor, Default = 1.0
        pipelistScaledHydDiameter = 105         'Scaled Hyd. Diam.

        pipelistInsulationType = 106            'Insulation Type
        pipelistInsulationSource = 107          'Source Data
        pipelistInsulationThickness = 108       'Thickness value data

        pipelistOptZeroInitalCost = 110

        pipelistPartialFull = 121

        pipelistWallThickness = 130                 'Pipe wall thickness
        pipelistModulusElasticity = 131             'Pipe material modulus of elasticity
        pipelistPoissonRatio = 132                  'Pipe material Poisson's ratio
        pipelistRestraintType = 133
        pipelistRestraintValue = 134
        pipelistWavespeed = 135                     'Pipe wave speed
        pipelistWavespeedSource = 136               'Pipe wave speed source
        pipelistImpedance = 137                      'Acoustic Impedance
        pipelistNumThermalSections = 138            'Initial number of thermal sections

        pipelistReferencePressure = 139                ' Reference pressure for wall (junction) to fluid (link) pressure head
        pipelistEquivalentLengths = 140                 ' "Equivalent Lengths"
        pipelistFluidVelocity = 141                    ' Fluid Velocity
        pipelisetAmbientFluid = 142                    ' Ambient Fluid
        pipelistBuriedPipeDepth = 143                   ' Buried Pipe Monthly Rock/Soil Properties
        pipelistHeatTrace = 144                         ' Skin Effect Heat Trace Model Input Parameters
        pipelistRockSoilRigidity = 145
        pipelistTraceType = 146
        pipelistPowerPerLen = 147
        pipelistNumTurnsPerLen = 148
        pipelistNumTransSections = 149
        pipelistIsJctConnector = 150
        pipelistUseTemperatureOverride = 151

        pipelistNumIntermediateElevations = 152              'Intermediate elevations data point
        pipelistRoughnessDataset = 153              'Link to saved roughness schedules
        pipelistShowEquivalentLengths = 154         'Show equivalent lengths object data 
        pipelistEquivalentLengthUnits = 155         ' Equivalent length user unit

        ' Filling and Draining with Gas and/or Water
        pipelistBuriedPipeWaveSpeedIncrease = 156               ' Wave speed increase due to soil coupling for buried pipes
        ''' <summary>
        ''' Visual Basic accepts two members with the same value without error. A new member must
        ''' take a number no other member uses, or two properties would share one stored code. The
        ''' highest code in use is 180.
        ''' </summary>
        pipelistFillingDrainingInitialState = 157                   'Filling/Draining Initial State
        pipelistFillingDrainingInterfaceLocation = 158              'Filling/Draining Initial Liquid-Gas Interface Location
        pipelistFillingDrainingGasInitialPressure = 159           'Filling/Draining Pipe Initial Gas Pressure
        pipelistFillingDrainingGasInitialTemperature = 160           'Filling/Draining Pipe Initial Gas Temperature

        ' Codes that GetPipePropertiesDependentOnPipeProperty (Pipe_Cls.DesignConditionsAndMST.vb) chains through. They
        ' take unused numbers after 160 so that no two of its Select cases share a value.
        pipelistMaterialSubType = 161
        pipelistNonCylinderDimension1 = 162
        pipelistRoughnessHagenWilliams = 163
        pipelistRoughnessColeFanning = 164
        pipelistRoughnessManning = 165
        pipelistRoughnessLamiFlo = 166
        pipelistRoughnessGPPS3 = 167
        pipelistP2KLossModel = 168
        pipelistRoughnessPPIDP = 169
        pipelistPVVDLD = 170
        pipelistNonCylinderDimension2 = 171
        pipelistAmbConvResistance = 172
        pipelistAmbElevation = 173
        pipelistAmbWindVel = 174
        pipelistHTAmbientTemp = 175
        pipelistHTIsothermalTemp = 176
        pipelistHTHFwithConvnVal = 177
        pipelistHT_ConstantHFValue = 178
        pipelistHT_ConstantHRValue = 179
        pipelistHTParam = 180

    End Enum


End Class
