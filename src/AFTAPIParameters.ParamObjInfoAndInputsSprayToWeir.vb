Imports RENVEVIAWrapper

Partial Public Module AFTAPIParameters
    ''' <summary>
    ''' A high-level summary of the parameter information for an RENVEVIA API parameter
    ''' object type, including the individual-parameter information for the subsidiary
    ''' parameters for the object.
    ''' </summary>
    Friend Class APIParamObjInfo
        Friend Property Name As String

        Friend Property ParamObj As APIParamObj

        Friend Property ParamObjCategory As APIParamObjCategory

        ''' <summary>
        ''' Holds the enum type itself, not a value of that enum.
        ''' </summary>
        Friend Property APIParamListEnum As Type

        Friend Property InternalParamListEnum As Type

        Friend Property IsInternallyTypedJunction As Boolean

        Friend Property InternalJunctionTypes As List(Of JunctionTypeEnum)

        Friend Property IsOutput As Boolean

        Friend Property IsValidInAppContext As Boolean

        Friend Property SupportsXTSTransientOutput As Boolean

        Friend Property IsTransientParameter As Boolean

        ''' <summary>
        ''' Keyed by Integer rather than by a specific parameter enum, so one dictionary type serves
        ''' every parameter object.
        ''' </summary>
        Friend Property ParameterInfos As Dictionary(Of Integer, APIParamInfoExt)

        ''' <summary>
        ''' Set from IsOutput in the constructor, but the setter stays open within the assembly, so
        ''' the value can later differ from Not IsOutput.
        ''' </summary>
        Friend Property SupportsSet As Boolean

        ''' <summary>
        ''' Every property is filled from paramObj here, with one lookup call each. The instance
        ''' keeps those results rather than querying again on each read.
        ''' </summary>
        Friend Sub New(paramObj As APIParamObj)
            Me.ParamObj = paramObj

            ' Get info about the parameter object overall
            Name = APIParamObjName(paramObj)
            ' Computed once, when the object is built. The stored value is not refreshed if the
            ' application context changes later, so a long-lived instance can hold a stale answer.
            IsValidInAppContext = APIParamObjIsValidInAppContext(paramObj)
            IsOutput = APIParamObjIsOutput(paramObj)

            APIParamListEnum = APIParamObjAPIParamListEnum(paramObj)
            InternalParamListEnum = APIParamObjInternalParamListEnum(paramObj)
            ' Starts empty. Nothing in this constructor adds entries, so the dictionary holds no
            ' parameter details until entries are added to it.
            ParameterInfos = New Dictionary(Of Integer, APIParamInfoExt)
            IsInternallyTypedJunction = APIParamObjIsInternallyTypedJunction(paramObj)
            InternalJunctionTypes = APIParamObjInternalJunctionTypes(paramObj)

            ' SupportsSet is derived from IsOutput, so this line must stay after IsOutput is
            ' assigned above. Moved earlier, it would read the default False and mark every object
            ' as settable. Output objects are never settable, and every non-output object is
            ' reported as settable whatever its individual parameters allow.
            SupportsSet = Not IsOutput

            ParamObjCategory = APIParamGetObjCategory(paramObj)
            SupportsXTSTransientOutput = APIParamSupportsXTSTransientOutput(paramObj)
            IsTransientParameter = APIIsTransientParameter(paramObj)
        End Sub
    End Class

#Region "Junction Spray Inputs"
    ''' <summary>
    ''' Gets the type for a spray input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSprayInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the spray input parameter.
    ''' </returns>
    Friend Function APIParamJunctionSprayInputType(Parameter As APIParamJunctionSprayInput) As Type
        ' Measured values are Single and counts or selection codes are Integer. Any member not
        ' listed, including one added to the enum later, throws instead of getting a default type.
        Select Case Parameter
            Case APIParamJunctionSprayInput.LossValue,
                 APIParamJunctionSprayInput.FlowArea,
                 APIParamJunctionSprayInput.ExitPressure,
                 APIParamJunctionSprayInput.ExitTemperature,
                 APIParamJunctionSprayInput.CdA

                Return GetType(Single)
            Case APIParamJunctionSprayInput.NumHoles,
                 APIParamJunctionSprayInput.Geometry,
                 APIParamJunctionSprayInput.ExitType,
                 APIParamJunctionSprayInput.LossType

                Return GetType(Integer)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input spray parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSprayInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the spray input parameter.
    ''' </returns>
    Friend Function APIParamJunctionSprayInputEquivalentInternalId(Parameter As APIParamJunctionSprayInput) As ComponentData.ChangeParamsEnum
        ' Each member maps to exactly one internal change parameter. A member added to the enum
        ' needs a case here as well as in the type lookup, or this throws
        ' ArgumentOutOfRangeException.
        Select Case Parameter
            Case APIParamJunctionSprayInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctSprayLossValue
            Case APIParamJunctionSprayInput.FlowArea : Return ComponentData.ChangeParamsEnum.prmJctSprayFlowArea
            Case APIParamJunctionSprayInput.NumHoles : Return ComponentData.ChangeParamsEnum.prmJctSprayNumHoles
            Case APIParamJunctionSprayInput.ExitPressure : Return ComponentData.ChangeParamsEnum.prmJctSprayExitPres
            Case APIParamJunctionSprayInput.ExitTemperature : Return ComponentData.ChangeParamsEnum.prmJctSprayExitTemp
            Case APIParamJunctionSprayInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctSprayCdA
            Case APIParamJunctionSprayInput.Geometry : Return ComponentData.ChangeParamsEnum.prmJctSprayGeometry
            Case APIParamJunctionSprayInput.ExitType : Return ComponentData.ChangeParamsEnum.prmJctSprayExitType
            Case APIParamJunctionSprayInput.LossType : Return ComponentData.ChangeParamsEnum.prmJctSprayLossType
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input spray parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSprayInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionSprayInputIsValidInAppContext(Parameter As APIParamJunctionSprayInput) As Boolean
        ' Returns True for every value, including values outside the enum, so unlike the type and
        ' ID lookups this never throws.
        Return True
    End Function
#End Region

#Region "Junction Surge Tank Inputs"
    ''' <summary>
    ''' Gets the unit family for a surge tank input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSurgeTankInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the surge tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionSurgeTankInputUnitFamily(Parameter As APIParamJunctionSurgeTankInput) As Integer
        ' SurfacePressure shares family 6 with the tank and weir surface pressures, and TankArea
        ' shares family 1 with the other area inputs. A member missing here throws even if the
        ' type and ID lookups list it.
        Select Case Parameter
            Case APIParamJunctionSurgeTankInput.SurfacePressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionSurgeTankInput.TankArea : Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a surge tank input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSurgeTankInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the surge tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionSurgeTankInputType(Parameter As APIParamJunctionSurgeTankInput) As Type
        Select Case Parameter
            Case APIParamJunctionSurgeTankInput.SurfacePressure,
                 APIParamJunctionSurgeTankInput.TankArea

                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input surge tank parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSurgeTankInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the surge tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionSurgeTankInputEquivalentInternalId(Parameter As APIParamJunctionSurgeTankInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionSurgeTankInput.SurfacePressure : Return ComponentData.ChangeParamsEnum.prmJctSurgeTankSurfacePres
            ' The internal name says ContArea rather than TankArea. The pairing is fixed by this
            ' case, not by matching names.
            Case APIParamJunctionSurgeTankInput.TankArea : Return ComponentData.ChangeParamsEnum.prmJctSurgeTankContArea
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input surge tank parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionSurgeTankInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionSurgeTankInputIsValidInAppContext(Parameter As APIParamJunctionSurgeTankInput) As Boolean
        Return True
    End Function
#End Region

#Region "Junction Tank Inputs"
    ''' <summary>
    ''' Gets the unit family for a tank input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionTankInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionTankInputUnitFamily(Parameter As APIParamJunctionTankInput) As Integer
        ' The elevations use family 0, the same family as the weir widths, heights and bottom
        ' elevations.
        Select Case Parameter
            Case APIParamJunctionTankInput.SurfPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionTankInput.Temperature : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionTankInput.LiqSurfElev : Return UNIT_LENGTH
            Case APIParamJunctionTankInput.LiqSurfType : Return -1 'This parameter doesn't have a unit family so we'll just have -1 as a placeholder
            Case APIParamJunctionTankInput.BottomElev : Return UNIT_LENGTH
            Case APIParamJunctionTankInput.Area : Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a tank input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionTankInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionTankInputType(Parameter As APIParamJunctionTankInput) As Type
        Select Case Parameter
            Case APIParamJunctionTankInput.SurfPressure,
                 APIParamJunctionTankInput.Temperature,
                 APIParamJunctionTankInput.LiqSurfElev,
                 APIParamJunctionTankInput.BottomElev,
                 APIParamJunctionTankInput.Area

                Return GetType(Single)
            ' LiqSurfType is the only tank input typed Integer, matching its -1 placeholder
            ' family.
            Case APIParamJunctionTankInput.LiqSurfType
                Return GetType(Integer)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input tank parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionTankInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the tank input parameter.
    ''' </returns>
    Friend Function APIParamJunctionTankInputEquivalentInternalId(Parameter As APIParamJunctionTankInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionTankInput.SurfPressure : Return ComponentData.ChangeParamsEnum.prmJctTankSurfPres
            Case APIParamJunctionTankInput.Temperature : Return ComponentData.ChangeParamsEnum.prmJctTankTemp
            Case APIParamJunctionTankInput.LiqSurfElev : Return ComponentData.ChangeParamsEnum.prmJctTankLiqSurfElev
            Case APIParamJunctionTankInput.LiqSurfType : Return ComponentData.ChangeParamsEnum.prmJctTankLiqSurfType
            Case APIParamJunctionTankInput.BottomElev : Return ComponentData.ChangeParamsEnum.prmJctTankBottomElev
            Case APIParamJunctionTankInput.Area : Return ComponentData.ChangeParamsEnum.prmJctTankArea
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input tank parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionTankInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionTankInputIsValidInAppContext(Parameter As APIParamJunctionTankInput) As Boolean
        Return True
    End Function
#End Region

#Region "Junction ThreeWayValve Inputs"
    ''' <summary>
    ''' Gets the unit family for a three way valve input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionThreeWayValveInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the three way valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionThreeWayValveInputUnitFamily(Parameter As APIParamJunctionThreeWayValveInput) As Integer
        Select Case Parameter
            Case APIParamJunctionThreeWayValveInput.OpenPercentage : Return 22
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a three way valve input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionThreeWayValveInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the three way valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionThreeWayValveInputType(Parameter As APIParamJunctionThreeWayValveInput) As Type
        Select Case Parameter
            Case APIParamJunctionThreeWayValveInput.OpenPercentage : Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input three way valve parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionThreeWayValveInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the three way valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionThreeWayValveInputEquivalentInternalId(Parameter As APIParamJunctionThreeWayValveInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionThreeWayValveInput.OpenPercentage : Return ComponentData.ChangeParamsEnum.prmJctThreeWayValveOpenPercentage
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input three way valve parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionThreeWayValveInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionThreeWayValveInputIsValidInAppContext(Parameter As APIParamJunctionThreeWayValveInput) As Boolean
        Return True
    End Function
#End Region

#Region "Junction Valve Inputs"
    ''' <summary>
    ''' Gets the unit family for a valve input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionValveInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionValveInputUnitFamily(Parameter As APIParamJunctionValveInput) As Integer
        ' Members without a unit family return -1, so that value must not be passed on as a real
        ' family.
        Select Case Parameter
            Case APIParamJunctionValveInput.LossValue,
                 APIParamJunctionValveInput.OpenPercentage,
                 APIParamJunctionValveInput.Xt

                Return -1 'As of now none of these have a unit family, so just use -1
            Case APIParamJunctionValveInput.RestrictArea,
                 APIParamJunctionValveInput.CdA
                Return UNIT_AREA
            ' BackPres uses family 6, the same as the other pressure inputs.
            Case APIParamJunctionValveInput.BackPres
                Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionValveInput.BackTemp
                Return UNIT_TEMPERATURE_ABS
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a valve input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionValveInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionValveInputType(Parameter As APIParamJunctionValveInput) As Type
        ' Every valve input is Single, including OpenPercentage and Xt, which report no unit
        ' family.
        Select Case Parameter
            Case APIParamJunctionValveInput.LossValue,
                 APIParamJunctionValveInput.RestrictArea,
                 APIParamJunctionValveInput.OpenPercentage,
                 APIParamJunctionValveInput.BackPres,
                 APIParamJunctionValveInput.BackTemp,
                 APIParamJunctionValveInput.Xt,
                 APIParamJunctionValveInput.CdA

                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input valve parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionValveInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the valve input parameter.
    ''' </returns>
    Friend Function APIParamJunctionValveInputEquivalentInternalId(Parameter As APIParamJunctionValveInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionValveInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctVlvLossValue
            Case APIParamJunctionValveInput.RestrictArea : Return ComponentData.ChangeParamsEnum.prmJctVlvRestrictArea
            Case APIParamJunctionValveInput.OpenPercentage : Return ComponentData.ChangeParamsEnum.prmJctVlvOpenPercentage
            Case APIParamJunctionValveInput.BackPres : Return ComponentData.ChangeParamsEnum.prmJctVlvBackPres
            Case APIParamJunctionValveInput.BackTemp : Return ComponentData.ChangeParamsEnum.prmJctVlvBackTemp
            Case APIParamJunctionValveInput.Xt : Return ComponentData.ChangeParamsEnum.prmJctVlvXt
            Case APIParamJunctionValveInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctVlvCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input valve parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionValveInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionValveInputIsValidInAppContext(Parameter As APIParamJunctionValveInput) As Boolean
        Return True
    End Function
#End Region

#Region "Junction Venturi Inputs"
    ''' <summary>
    ''' Gets the unit family for a venturi input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionVenturiInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the venturi input parameter.
    ''' </returns>
    Friend Function APIParamJunctionVenturiInputUnitFamily(Parameter As APIParamJunctionVenturiInput) As Integer
        ' CdA and FlowArea use family 1, the same as the other area inputs.
        Select Case Parameter
            Case APIParamJunctionVenturiInput.LossValue : Return -1 'This unit has no unit family so we'll use -1 as a placeholder
            Case APIParamJunctionVenturiInput.CdA,
                 APIParamJunctionVenturiInput.FlowArea

                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a venturi input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionVenturiInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the venturi input parameter.
    ''' </returns>
    Friend Function APIParamJunctionVenturiInputType(Parameter As APIParamJunctionVenturiInput) As Type
        Select Case Parameter
            Case APIParamJunctionVenturiInput.LossValue,
                 APIParamJunctionVenturiInput.CdA,
                 APIParamJunctionVenturiInput.FlowArea

                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input venturi parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionVenturiInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the venturi input parameter.
    ''' </returns>
    Friend Function APIParamJunctionVenturiInputEquivalentInternalId(Parameter As APIParamJunctionVenturiInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionVenturiInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctVenturiLossValue
            Case APIParamJunctionVenturiInput.FlowArea : Return ComponentData.ChangeParamsEnum.prmJctVenturiFlowArea
            Case APIParamJunctionVenturiInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctVenturiCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input venturi parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionVenturiInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionVenturiInputIsValidInAppContext(Parameter As APIParamJunctionVenturiInput) As Boolean
        Return True
    End Function
#End Region

#Region "Junction Weir Inputs"
    ''' <summary>
    ''' Gets the unit family for a weir input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionWeirInput"/> indicating which parameter to get
    ''' the unit family of.
    ''' </param>
    ''' <returns>
    ''' The unit family of the weir input parameter.
    ''' </returns>
    Friend Function APIParamJunctionWeirInputUnitFamily(Parameter As APIParamJunctionWeirInput) As Integer
        ' Type is the only weir input without a unit family, and the only one typed Integer. The
        ' widths, heights and bottom elevations share family 0 with the tank elevations.
        Select Case Parameter
            Case APIParamJunctionWeirInput.Type : Return -1 'This unit has no unit family so we'll use -1 as a placeholder
            Case APIParamJunctionWeirInput.SurfacePressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionWeirInput.NotchWidth,
                 APIParamJunctionWeirInput.ChannelWidth,
                 APIParamJunctionWeirInput.UpstreamBottomElevation,
                 APIParamJunctionWeirInput.UpstreamWeirHeight,
                 APIParamJunctionWeirInput.DownstreamBottomElevation,
                 APIParamJunctionWeirInput.DownstreamWeirHeight

                Return UNIT_LENGTH
            Case APIParamJunctionWeirInput.UpstreamArea,
                 APIParamJunctionWeirInput.DownstreamArea

                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the type for a weir input parameter indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionWeirInput"/> indicating which parameter to get
    ''' the type of.
    ''' </param>
    ''' <returns>
    ''' The <see cref="Type"/> of the weir input parameter.
    ''' </returns>
    Friend Function APIParamJunctionWeirInputType(Parameter As APIParamJunctionWeirInput) As Type
        Select Case Parameter
            Case APIParamJunctionWeirInput.Type : Return GetType(Integer)
            Case APIParamJunctionWeirInput.SurfacePressure,
                 APIParamJunctionWeirInput.NotchWidth,
                 APIParamJunctionWeirInput.ChannelWidth,
                 APIParamJunctionWeirInput.UpstreamBottomElevation,
                 APIParamJunctionWeirInput.UpstreamWeirHeight,
                 APIParamJunctionWeirInput.UpstreamArea,
                 APIParamJunctionWeirInput.DownstreamBottomElevation,
                 APIParamJunctionWeirInput.DownstreamWeirHeight,
                 APIParamJunctionWeirInput.DownstreamArea

                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets the internal API equivalent for the input weir parameter
    ''' indicated by <paramref name="Parameter"/>.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionWeirInput"/> indicating which parameter to get
    ''' the equivalent internal API parameter for.
    ''' </param>
    ''' <returns>
    ''' The internal API equivalent for the weir input parameter.
    ''' </returns>
    Friend Function APIParamJunctionWeirInputEquivalentInternalId(Parameter As APIParamJunctionWeirInput) As ComponentData.ChangeParamsEnum
        ' Keep this list in step with the unit family and type lookups. A member present in one
        ' and absent from another throws only in the lookup that lacks it.
        Select Case Parameter
            Case APIParamJunctionWeirInput.Type : Return ComponentData.ChangeParamsEnum.prmJctWeirType
            Case APIParamJunctionWeirInput.SurfacePressure : Return ComponentData.ChangeParamsEnum.prmJctWeirSurfacePres
            Case APIParamJunctionWeirInput.NotchWidth : Return ComponentData.ChangeParamsEnum.prmJctWeirNotchWidth
            Case APIParamJunctionWeirInput.ChannelWidth : Return ComponentData.ChangeParamsEnum.prmJctWeirChannelWidth
            Case APIParamJunctionWeirInput.UpstreamBottomElevation : Return ComponentData.ChangeParamsEnum.prmJctWeirUpstreamBottomElev
            Case APIParamJunctionWeirInput.UpstreamWeirHeight : Return ComponentData.ChangeParamsEnum.prmJctWeirUpstreamWeirHeight
            Case APIParamJunctionWeirInput.UpstreamArea : Return ComponentData.ChangeParamsEnum.prmJctWeirUpstreamArea
            Case APIParamJunctionWeirInput.DownstreamBottomElevation : Return ComponentData.ChangeParamsEnum.prmJctWeirDownstreamBottomElev
            Case APIParamJunctionWeirInput.DownstreamWeirHeight : Return ComponentData.ChangeParamsEnum.prmJctWeirDownstreamWeirHeight
            Case APIParamJunctionWeirInput.DownstreamArea : Return ComponentData.ChangeParamsEnum.prmJctWeirDownstreamArea
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Gets whether the input weir parameter indicated by <paramref name="Parameter"/> is valid
    ''' in the current RENVEVIA application.
    ''' </summary>
    ''' <param name="Parameter">
    ''' An <see cref="AFTAPIParameters.APIParamJunctionWeirInput"/> indicating which parameter to get
    ''' whether it is valid in the current application context.
    ''' </param>
    ''' <returns>
    ''' True if the parameter is valid; otherwise false.
    ''' </returns>
    Friend Function APIParamJunctionWeirInputIsValidInAppContext(Parameter As APIParamJunctionWeirInput) As Boolean
        Return True
    End Function
#End Region

#Region "FluidProperties inputs"
    ''' <summary>
    ''' Unlike the junction lookups, unknown members here throw NotImplementedException rather than
    ''' ArgumentOutOfRangeException. A handler that catches only the latter will not catch these.
    ''' </summary>
    Friend Function APIParamFluidPropertiesUnitFamily(parameter As APIParamFluidProperties) As Integer
        Select Case parameter
            Case APIParamFluidProperties.UserSpecifiedDensity : Return 8
            Case APIParamFluidProperties.FirstFluidAliasName
                Return -1 'No unit family for this property
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Must list the same members as the unit family and name lookups. Any member missing from one
    ''' of them throws only from that lookup.
    ''' </summary>
    Friend Function APIParamFluidPropertiesType(parameter As APIParamFluidProperties) As Type
        Select Case parameter
            Case APIParamFluidProperties.UserSpecifiedDensity : Return GetType(Single)
            Case APIParamFluidProperties.FirstFluidAliasName
                Return GetType(String) 'The USP returns as Strings so return as string instead of the actual multi-string array.
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' These are display strings kept apart from the enum member names. Renaming a member does not
    ''' change them, and changing them does not affect the enum.
    ''' </summary>
    Friend Function APIParamFluidPropertiesName(parameter As APIParamFluidProperties) As String
        Select Case parameter
            Case APIParamFluidProperties.UserSpecifiedDensity : Return "User Specified Density"
            Case APIParamFluidProperties.FirstFluidAliasName : Return "Fluid Alias Name"
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Gets whether a specified FluidProperties member is valid in the current application context
    ''' </summary>
    ''' <param name="parameter">The item enum value</param>
    ''' <returns>Boolean</returns>
    Friend Function APIParamFluidPropertiesIsValidInAppContext(parameter As APIParamFluidProperties) As Boolean
        Return True 'This parameter is valid for all applications
    End Function
#End Region

#Region "Impulse Sectioning Inputs"
    Friend Function APIParamImpulseSectioningUnitFamily(parameter As APIParamImpulseSectioning) As Integer
        Select Case parameter
            ' Neither sectioning input has a unit family. One is a Boolean flag and the other a
            ' count.
            Case APIParamImpulseSectioning.UseStandardVariance, APIParamImpulseSectioning.FixedSectionCount
                Return UNIT_NONE
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    Friend Function APIParamImpulseSectioningType(parameter As APIParamImpulseSectioning) As Type
        Select Case parameter
            Case APIParamImpulseSectioning.UseStandardVariance : Return GetType(Boolean)
            Case APIParamImpulseSectioning.FixedSectionCount : Return GetType(Integer)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    Friend Function APIParamImpulseSectioningName(parameter As APIParamImpulseSectioning) As String
        Select Case parameter
            Case APIParamImpulseSectioning.UseStandardVariance : Return "Use Standard Variance"
            Case APIParamImpulseSectioning.FixedSectionCount : Return "Fixed Section Count"
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Gets whether a specified parameter is valid in the current application context
    ''' </summary>
    ''' <param name="parameter">The parameter enum value</param>
    ''' <returns>Boolean</returns>
    Friend Function APIParamImpulseSectioningIsValidInAppContext(parameter As APIParamImpulseSectioning) As Boolean
        ' Unlike the junction checks, which always return True, unknown members here throw.
        ' GetAppNumber is called once per comparison, so FixedSectionCount may call it twice.
        Select Case parameter
            Case APIParamImpulseSectioning.UseStandardVariance
                ' UseStandardVariance is valid only when GetAppNumber returns 9. FixedSectionCount
                ' below is also valid when it returns 20.
                Return GetAppNumber("") = 9
            Case APIParamImpulseSectioning.FixedSectionCount
                Return GetAppNumber("") = 9 OrElse
                    GetAppNumber("") = 20
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function
#End Region

#Region "Global Results inputs"
    Friend Function APIParamGlobalResultsUnitFamily(parameter As APIParamGlobalResults) As Integer
        Select Case parameter
            ' Both transient stagnation pressures use family 6, the same as the junction surface
            ' pressures.
            Case APIParamGlobalResults.PressureStagnationTransientMaximum, APIParamGlobalResults.PressureStagnationTransientMinimum
                Return UNIT_PRESSURE_GAUGE
            ' A percentage, reported with no unit family.
            Case APIParamGlobalResults.MaxPercentOverAPI674Or618Limit
                Return UNIT_NONE
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' All three global results are Single, including the percentage that has no unit family.
    ''' </summary>
    Friend Function APIParamGlobalResultsType(parameter As APIParamGlobalResults) As Type
        Select Case parameter
            Case APIParamGlobalResults.PressureStagnationTransientMaximum : Return GetType(Single)
            Case APIParamGlobalResults.PressureStagnationTransientMinimum : Return GetType(Single)
            Case APIParamGlobalResults.MaxPercentOverAPI674Or618Limit : Return GetType(Single)
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    Friend Function APIParamGlobalResultsName(parameter As APIParamGlobalResults) As String
        Select Case parameter
            Case APIParamGlobalResults.PressureStagnationTransientMaximum : Return "Pressure Stag. Transient Maximum"
            Case APIParamGlobalResults.PressureStagnationTransientMinimum : Return "Pressure Stag. Transient Minimum"
            ' The display name leaves out the 674 and 618 that appear in the member name.
            Case APIParamGlobalResults.MaxPercentOverAPI674Or618Limit : Return "Max Percent Above API Limit"
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Gets whether a specified parameter is valid in the current application context
    ''' </summary>
    ''' <param name="parameter">The parameter enum value</param>
    ''' <returns>Boolean</returns>
    Friend Function APIParamGlobalResultsIsValidInAppContext(parameter As APIParamGlobalResults) As Boolean
        ' Both branches give the same result: valid only when GetAppNumber returns 9 or 20.
        Select Case parameter
            Case APIParamGlobalResults.PressureStagnationTransientMaximum, APIParamGlobalResults.PressureStagnationTransientMinimum
                Return GetAppNumber("") = 9 OrElse
                                GetAppNumber("") = 20
            Case APIParamGlobalResults.MaxPercentOverAPI674Or618Limit
                Return GetAppNumber("") = 9 OrElse
                                GetAppNumber("") = 20
            Case Else
                Throw New NotImplementedException()
        End Select
    End Function
#End Region

End Module
