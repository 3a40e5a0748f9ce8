' Reads one input setting of a pipe or junction and returns it as text, together with the units it
' is expressed in, converting it to the caller's units where possible. Control runs in three
' stages. Junction common settings are served first and jump straight to conversion. Every other
' ID goes through one large Select Case that reads PipeObj or JctObj and decides, per setting,
' whether the setting applies. The ConvertUnits block then rescales numeric results. Option
' Compare Text makes every string comparison here case-insensitive, including the unit-name
' comparison and the "ERR" test.
Option Compare Text

Partial Module ComponentData

    ''' <summary>
    ''' Fills ParamInfo with one input setting of the pipe or junction at ObjInfo.Index, chosen by
    ''' ParamInfo.ChangeParamEquivalentID. On entry, ParamInfo.ReturnUnits holds the caller's
    ''' requested units (possibly empty) and ParamInfo.UnitFamily names their family. On exit, Value
    ''' holds the setting as a string and ReturnUnits names the units it is in, and DataType and
    ''' Name describe the setting. A setting that does not apply to the object's current
    ''' configuration normally comes back as "N/A" in both Value and ReturnUnits. ParamError is only
    ''' ever set here, never cleared, so a reused ParamInfo can still carry an earlier error.
    ''' ObjInfo.Index goes straight into PipeObj or JctObj with no range check.
    ''' </summary>
    Friend Sub APIGetInputParameterData(ByRef ParamInfo As APIParameterInfo, ByVal ObjInfo As APIObjectInfo)

        ' Keeps the caller's requested target units. Nearly every case below overwrites
        ' ParamInfo.ReturnUnits with the units the object stores the value in. Without this copy,
        ' ConvertUnits would have nothing to convert to and could not tell whether the caller
        ' asked for a change of units at all.
        Dim ReturnUnits As String

        ReturnUnits = ParamInfo.ReturnUnits

        ' A junction's common settings carry the numbers of the pipe settings below
        ' (prmJctCommElevIn to prmJctCommInitialGuessPressure, as ChangeJctParams reads them), so
        ' for a junction they are read here from the junction and the pipe cases are skipped.
        If ObjInfo.Type = AFTAPI.ObjectType.Junction AndAlso ParamInfo.ChangeParamEquivalentID < ChangeParamsEnum.prmJctCommInitialGuessTemperature Then
            ' These are the defaults for the whole common-settings branch. Every setting is typed
            ' Single and reported with units "None". Only elevation and initial pressure replace
            ' the units with the junction's own. An ID below the threshold that matches none of
            ' the cases listed leaves Value exactly as the caller passed it in, with ReturnUnits
            ' "None".
            ParamInfo.DataType = "Single"
            ' The display name is looked up as a junction parameter using the raw ID, the same
            ' numbering the common settings share with the pipe settings.
            ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ParamInfo.ChangeParamEquivalentID)
            ParamInfo.ReturnUnits = "None"
            With JctObj(ObjInfo.Index)
                Select Case ParamInfo.ChangeParamEquivalentID
                    Case ChangeParamsEnum.prmJctCommElevIn
                        ' Inlet and outlet elevation share the single ElevationUnits field, so
                        ' both come back in the same units and convert with the same factor.
                        ParamInfo.Value = CStr(.Elevation)
                        ParamInfo.ReturnUnits = .ElevationUnits
                    Case ChangeParamsEnum.prmJctCommElevOut
                        ParamInfo.Value = CStr(.ElevationOut)
                        ParamInfo.ReturnUnits = .ElevationUnits
                    Case ChangeParamsEnum.prmJctCommDesignFct
                        ParamInfo.Value = CStr(.DesignFactor)
                    Case ChangeParamsEnum.prmJctCommSpecialCond
                        ParamInfo.Value = CStr(.SpecialCondition)
                    Case ChangeParamsEnum.prmJctCommOptLevel
                        ParamInfo.Value = CStr(.JctOptimizationLevel)
                    Case ChangeParamsEnum.prmJctCommName
                        ' The junction name is returned as stored. It reaches the unit logic at
                        ' ConvertUnits only if the text happens to parse as a number.
                        ParamInfo.Value = .Name
                    Case ChangeParamsEnum.prmJctCommInitialGuessPressure
                        ' The initial pressure guess carries its own InitialPressureUnits. It can
                        ' therefore be converted when the caller passes a pressure family in
                        ' UnitFamily.
                        ParamInfo.Value = CStr(.InitialPressure)
                        ParamInfo.ReturnUnits = .InitialPressureUnits
                End Select
            End With
            ' A GoTo is used here rather than Exit Sub, so the common settings still pass through
            ' the Name check and the unit conversion shared with every other case.
            GoTo ConvertUnits
        End If

        ' Otherwise the parameter ID alone decides which collection is read. ObjInfo.Index is
        ' taken as a pipe index for pipe settings and as a junction index for junction settings.
        Select Case ParamInfo.ChangeParamEquivalentID

            'PIPES
            '-----
            Case ChangeParamsEnum.prmPipeLength
                ' The pipe length reported is LengthTotal, expressed in the pipe's LengthUnits. A
                ' caller asking for different length units gets it rescaled at ConvertUnits by the
                ' single-factor branch, unless UnitFamily names a pressure or temperature family.
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeLength)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).LengthTotal)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).LengthUnits

            Case ChangeParamsEnum.prmPipeDesignFctAddLoss
                ' The three design factors (additional losses, heat transfer and overall, in this
                ' case and the next two) are dimensionless and report units "None". If the caller
                ' requested other units, conversion proceeds only when IsUnitsInFamily accepts
                ' "None" for the family given. Otherwise ParamError reports incompatible units and
                ' the value is left as is.
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDesignFctAddLoss)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).DesignFactorLosses)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeDesignFctHT
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDesignFctHT)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).DesignFactorHeatTransfer)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeDesignFct
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDesignFct)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).DesignFactor)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeSpecialCond
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeSpecialCond)
                ' The special condition is returned through CStr with no units. It is treated like
                ' any other number at ConvertUnits if its text is numeric.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).SpecialCondition)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeOptLevel
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeOptLevel)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).OptimizeFlag)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeName
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeName)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).ScalingFactor)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeNameValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDesignFctHT)
                ' The pipe name is text, so no CStr is needed. It is converted only if it parses
                ' as numeric.
                ParamInfo.Value = PipeObj(ObjInfo.Index).Name
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeInitialGuessFlowrate
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeInitialGuessFlowrate)
                ' The initial flow guess uses its own InitialFlowUnits, so a flow family in
                ' UnitFamily lets it be rescaled.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).InitialFlow)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).InitialFlowUnits

            Case ChangeParamsEnum.prmPipeNominalSizeSet
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeNominalSizeSet)
                ' Nominal size, material type and material (this case and the next two) are
                ' assigned directly from the pipe, with units "None". They keep DataType "Single"
                ' even though the values are text.
                ParamInfo.Value = PipeObj(ObjInfo.Index).Size
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeNominalTypeSet
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeNominalTypeSet)
                ParamInfo.Value = PipeObj(ObjInfo.Index).MaterialType
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeMaterial
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeMaterial)
                ParamInfo.Value = PipeObj(ObjInfo.Index).Material
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeID
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeID)
                ' The inner diameter is reported in IDUnits, separately from the non-cylindrical
                ' dimension units used by the cases that follow.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).ID)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).IDUnits

            Case ChangeParamsEnum.prmPipeDuctHeight
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDuctHeight)
                ' Duct height and width come from the two generic non-cylindrical slots,
                ' NonCylinderDimension1 and NonCylinderDimension2, each with its own units field.
                ' The same two slots also back flow area and wetted perimeter, and annular inner
                ' and outer diameter, further down. None of these cases looks at the pipe's
                ' cross-section shape, so the value is returned whatever shape the pipe has.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension1)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension1Units

            Case ChangeParamsEnum.prmPipeDuctWidth
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeDuctWidth)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension2)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension2Units

            Case ChangeParamsEnum.prmPipeFlowArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeFlowArea)
                ' Flow area reuses slot 1 and wetted perimeter (next case) reuses slot 2. This is
                ' the same storage as duct height and width above, so for one pipe both pairs
                ' return the same numbers.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension1)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension1Units

            Case ChangeParamsEnum.prmPipeWetPerim
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeWetPerim)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension2)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension2Units

            Case ChangeParamsEnum.prmPipeSpecifiedLoss
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeSpecifiedLoss)
                ' Specified losses are a unitless number read from Losses.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).Losses)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmPipeRoughnessValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeRoughnessValue)
                ' Roughness carries its own RoughnessUnits, so it can be rescaled through a
                ' length-type family.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).Roughness)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).RoughnessUnits

            Case ChangeParamsEnum.prmPipeHeatFlux
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeHeatFlux)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).U)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).U_Units

            Case ChangeParamsEnum.prmPipeHeatRate
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeHeatRate)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).U)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).U_Units

            Case ChangeParamsEnum.prmPipeAmbTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeAmbTemp)
                ' The ambient temperature comes with its units. A temperature UnitFamily sends it
                ' through ConvertTemperature rather than a plain factor.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).AmbientTemperature)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).AmbientTemperatureUnits


            Case ChangeParamsEnum.prmPipeAmbVelocity
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeAmbVelocity)
                ' The ambient fluid velocity uses AmbientFluidVelocityUnits and converts by a
                ' single factor.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).AmbientFluidVelocity)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).AmbientFluidVelocityUnits

            Case ChangeParamsEnum.prmPipeSoilTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeSoilTemp)
                ' The soil temperature reads the same AmbientTemperature field and units as the
                ' ambient temperature case above, so both settings always report the same value.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).AmbientTemperature)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).AmbientTemperatureUnits

            Case ChangeParamsEnum.prmPipeBuriedDepth
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeBuriedDepth)
                ' The burial depth is the Thickness of the ground entry (idxGround) in the pipe's
                ' HTResistance array. Its units, however, come from the separate
                ' PipeSoilDepthUnits field on the pipe.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).HTResistance(HTResistanceIndexEnum.idxGround).Thickness)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).PipeSoilDepthUnits

            Case ChangeParamsEnum.prmPipeUserExtConvectionCoeff
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeUserExtConvectionCoeff)
                ' The external convection coefficient is read from the ground entry of
                ' HTResistance, and the internal one (next case) from the inner-pipe entry. Both
                ' are reported in the pipe's U_Units rather than in a per-entry units field.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).HTResistance(HTResistanceIndexEnum.idxGround).ConvectionCoeff)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).U_Units

            Case ChangeParamsEnum.prmPipeUserIntConvectionCoeff
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeUserIntConvectionCoeff)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).HTResistance(HTResistanceIndexEnum.idxInnerPipe).ConvectionCoeff)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).U_Units

            Case ChangeParamsEnum.prmPipeAnnularOD
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeAnnularOD)
                ' The annular outer diameter comes from slot 2 and the inner diameter (next case)
                ' from slot 1. This is the reverse pairing of duct height and width, where height
                ' is slot 1.
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension2)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension2Units

            Case ChangeParamsEnum.prmPipeAnnularID
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypePipe, ChangeParamsEnum.prmPipeAnnularID)
                ParamInfo.Value = CStr(PipeObj(ObjInfo.Index).NonCylinderDimension1)
                ParamInfo.ReturnUnits = PipeObj(ObjInfo.Index).NonCylinderDimension1Units

                'JUNCTIONS
                '---------
            Case ChangeParamsEnum.prmJctCommInitialGuessTemperature
                ' The initial temperature guess is the first junction ID that the common-settings
                ' branch does not handle. That branch only takes IDs strictly below
                ' prmJctCommInitialGuessTemperature, so this value is read here with its own
                ' InitialTemperatureUnits.
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCommInitialGuessTemperature)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).InitialTemperature)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).InitialTemperatureUnits

            Case ChangeParamsEnum.prmJctAChangeLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctAChangeLossValue)
                ' The area-change user loss value is dimensionless and applies whatever the area
                ' change's configuration.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JAreaChange.LossValueUser)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctAChangeCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctAChangeCdA)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JAreaChange.RestrictedArea)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctBranchImposedFlow
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctBranchImposedFlow)
                ' The imposed branch flow and temperature (this case and the next) are read
                ' unconditionally, each with its own units field on JBranch.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JBranch.BoundaryFlow)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JBranch.BoundaryFlowUnits

            Case ChangeParamsEnum.prmJctBranchImposedTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctBranchImposedTemp)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JBranch.BoundaryTemperature)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JBranch.BoundaryTemperatureUnits

            Case ChangeParamsEnum.prmJctCheckVlvLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvLossValue)
                ' The check valve loss value applies only to the coefficient, Fanno and Crane loss
                ' types. Every other LossType gets N/A.
                Select Case (JctObj(ObjInfo.Index).JCheckValve.LossType)
                    Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossFanno, lossTypeEnum.lossCrane
                        ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JCheckValve.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Case Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                End Select

            Case ChangeParamsEnum.prmJctCheckVlvFBArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBArea)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Swing-check and translating-disk models keep separate disk-area fields (the
                    ' _Trans variants), so the inertia model picks which pair is returned. Any
                    ' other model has no disk area.
                    Select Case (.ValveInertiaModel)
                        Case CheckValve.checkvalveInertiaType.SwingCheck
                            ParamInfo.Value = CStr(.DiskAreaUser)
                            ParamInfo.ReturnUnits = .DiskAreaUserUnits
                        Case CheckValve.checkvalveInertiaType.TranslatingDisk
                            ParamInfo.Value = CStr(.DiskAreaUser_Trans)
                            ParamInfo.ReturnUnits = .DiskAreaUserUnits_Trans
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The deceleration window is returned only for the CloseOnDeceleration model,
                    ' as a unitless number from DecelWindowSize.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.CloseOnDeceleration) Then
                        ParamInfo.Value = CStr(.DecelWindowSize)
                        ParamInfo.ReturnUnits = "None"
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The distance to the centre of gravity exists only for swing-check disks, and
                    ' is read with its own LengthToCGUserUnits.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck) Then
                        ParamInfo.Value = CStr(.LengthToCGUser)
                        ParamInfo.ReturnUnits = .LengthToCGUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The forward closing velocity belongs to the Traditional inertia model only,
                    ' as does the pressure to open further down.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional) Then
                        ParamInfo.Value = CStr(.CloseVelocity)
                        ParamInfo.ReturnUnits = .CloseVelocityUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingInertia
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBSwingInertia)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Disk inertia is swing-check only, like the distance to the centre of gravity
                    ' above.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck) Then
                        ParamInfo.Value = CStr(.DiskInertiaUser)
                        ParamInfo.ReturnUnits = .DiskInertiaUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Maximum travel length applies only to translating-disk valves.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.TranslatingDisk) Then
                        ParamInfo.Value = CStr(.MaxTravelLengthUser)
                        ParamInfo.ReturnUnits = .MaxTravelLengthUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' This setting requires both the CloseOnDeceleration model and non-dimensional
                    ' performance data. The And here does not short-circuit, so both properties
                    ' are read. With two Boolean comparisons it gives the same result as AndAlso.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.CloseOnDeceleration And _
                        .PerformanceDataType = checkvalvePerformanceDataType.NonDimensional) Then
                        ParamInfo.Value = CStr(.MinFullOpenVelocityUser)
                        ParamInfo.ReturnUnits = .MinFullOpenVelocityUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The pressure to open is reported from DeltaPressure in its own units. A
                    ' pressure UnitFamily routes it through ConvertPressure.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.Traditional) Then
                        ParamInfo.Value = CStr(.DeltaPressure)
                        ParamInfo.ReturnUnits = .DeltaPressureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBSpringConst
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBSpringConst)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The spring constant follows the disk-area pattern: swing-check reads
                    ' SpringConstantUser, translating-disk reads the _Trans pair, and any other
                    ' model gets N/A.
                    Select Case (.ValveInertiaModel)
                        Case CheckValve.checkvalveInertiaType.SwingCheck
                            ParamInfo.Value = CStr(.SpringConstantUser)
                            ParamInfo.ReturnUnits = .SpringConstantUserUnits
                        Case CheckValve.checkvalveInertiaType.TranslatingDisk
                            ParamInfo.Value = CStr(.SpringConstantUser_Trans)
                            ParamInfo.ReturnUnits = .SpringConstantUserUnits_Trans
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' The closed-valve spring force applies to translating-disk valves only.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.TranslatingDisk) Then
                        ParamInfo.Value = CStr(.ValveClosedForceUser)
                        ParamInfo.ReturnUnits = .ValveClosedForceUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Besides the swing-check model, the torque requires UnitsExist to be true for
                    ' SpringConstantUserUnits, the spring constant's units. The value itself is
                    ' then returned in ValveClosedTorqueUserUnits.
                    If (.ValveInertiaModel = CheckValve.checkvalveInertiaType.SwingCheck And UnitsExist(.SpringConstantUserUnits)) Then
                        ParamInfo.Value = CStr(.ValveClosedTorqueUser)
                        ParamInfo.ReturnUnits = .ValveClosedTorqueUserUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctCheckVlvFBWeight
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvFBWeight)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Disk weight follows the same swing-check versus translating-disk split as
                    ' disk area and spring constant.
                    Select Case (.ValveInertiaModel)
                        Case CheckValve.checkvalveInertiaType.SwingCheck
                            ParamInfo.Value = CStr(.DiskWeightUser)
                            ParamInfo.ReturnUnits = .DiskWeightUserUnits
                        Case CheckValve.checkvalveInertiaType.TranslatingDisk
                            ParamInfo.Value = CStr(.DiskWeightUser_Trans)
                            ParamInfo.ReturnUnits = .DiskWeightUserUnits_Trans
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCheckVlvXt
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvXt)
                With JctObj(ObjInfo.Index).JCheckValve
                    ' Xt and CdA (next case) both return RestrictedArea with RestrictedAreaUnits.
                    ' The loss type alone decides which name applies: coefficient or Crane gives
                    ' Xt, while Fanno-with-Cd or user-given gives CdA. For any one valve, at most
                    ' one of the two is not N/A.
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossCrane
                            ParamInfo.Value = CStr(.RestrictedArea)
                            ParamInfo.ReturnUnits = .RestrictedAreaUnits
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCheckVlvCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCheckVlvCdA)
                With JctObj(ObjInfo.Index).JCheckValve
                    Select Case (.LossType)
                        Case lossTypeEnum.FannoFlowGivenCd, lossTypeEnum.UserGiven
                            ParamInfo.Value = CStr(.RestrictedArea)
                            ParamInfo.ReturnUnits = .RestrictedAreaUnits
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCtrlValveSetting
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCtrlValveSetting)
                ' The control valve setting is returned unitless from ControlValue, whatever the
                ' valve's loss type.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JControlValve.ControlValue)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctCtrlValveFullOpenLoss
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCtrlValveFullOpenLoss)
                With JctObj(ObjInfo.Index).JControlValve
                    ' The full-open loss applies to the coefficient, Fanno and Crane loss types.
                    ' The full-open Xt (next case) applies only to coefficient and Crane, so a
                    ' Fanno valve has a loss but no Xt.
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossFanno, lossTypeEnum.lossCrane
                            ParamInfo.Value = CStr(.FullOpenLoss)
                            ParamInfo.ReturnUnits = "None"
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctCtrlValveXt
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctCtrlValveXt)
                With JctObj(ObjInfo.Index).JControlValve
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossCrane
                            ParamInfo.Value = CStr(.FullOpenXt)
                            ParamInfo.ReturnUnits = "None"
                        Case Else
                            ParamInfo.Value = "N/A"
                            ParamInfo.ReturnUnits = "N/A"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctElbowLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctElbowLossValue)
                With JctObj(ObjInfo.Index).JElbow
                    ' The user loss value is returned only when ElbowType is 3. Every other elbow
                    ' type gets N/A.
                    If (.ElbowType = 3) Then
                        ParamInfo.Value = CStr(.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctElbowCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctElbowCdA)
                ' The elbow CdA is read unconditionally from RestrictedArea in
                ' RestrictedAreaUnits.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JElbow.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JElbow.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctFlowKnownFlowSet
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctFlowKnownFlowSet)
                ' The known flow and its temperature (next case) are read unconditionally, each in
                ' its own units field on JFlowKnown.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JFlowKnown.Flow)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JFlowKnown.FlowUnits

            Case ChangeParamsEnum.prmJctFlowKnownFlowTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctFlowKnownFlowTemp)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JFlowKnown.Temperature)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JFlowKnown.TemperatureUnits

            Case ChangeParamsEnum.prmJctGenCompLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctGenCompLossValue)
                With JctObj(ObjInfo.Index).JGenComp
                    ' LossType 0 or 1 enables the user loss value for general components. Heat
                    ' exchangers and screens further down use the same test.
                    If (.LossType = 0 Or .LossType = 1) Then
                        ParamInfo.Value = CStr(.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctGenCompCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctGenCompCdA)
                ' The general component CdA is returned whatever the loss type.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JGenComp.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JGenComp.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctHEXLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXLossValue)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.LossType = 0 Or .LossType = 1) Then
                        ParamInfo.Value = CStr(.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXHeatRate
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXHeatRate)
                With JctObj(ObjInfo.Index).JHeatExch
                    ' The heat rate applies only when HexType is 0.
                    If (.HexType = 0) Then
                        ParamInfo.Value = CStr(.HeatRate)
                        ParamInfo.ReturnUnits = .HeatRateUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXControlTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXControlTemp)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.HexType = 7 Or .HexType = 8) Then
                        ParamInfo.Value = CStr(.HeatRate)
                        ParamInfo.ReturnUnits = .HeatRateUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXSecFlow
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXSecFlow)
                With JctObj(ObjInfo.Index).JHeatExch
                    ' HexType values 1 through 6 enable the secondary-side settings. Secondary
                    ' flow, inlet temperature, specific heat, overall coefficient and heat
                    ' transfer area all use this same range test, joined with non-short-circuit
                    ' And.
                    If (.HexType >= 1 And .HexType <= 6) Then
                        ParamInfo.Value = CStr(.SecondFlowRate)
                        ParamInfo.ReturnUnits = .SecondFlowRateUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXSecTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXSecTemp)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.HexType >= 1 And .HexType <= 6) Then
                        ParamInfo.Value = CStr(.SecondInletTemp)
                        ParamInfo.ReturnUnits = .SecondInletTempUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXSecSpecHeat
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXSecSpecHeat)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.HexType >= 1 And .HexType <= 6) Then
                        ParamInfo.Value = CStr(.SecondSpecificHeat)
                        ParamInfo.ReturnUnits = .SecondSpecificHeatUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXOverallHTCoef
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXOverallHTCoef)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.HexType >= 1 And .HexType <= 6) Then
                        ParamInfo.Value = CStr(.SecondConvCoefficient)
                        ParamInfo.ReturnUnits = .SecondConvCoefficientUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXHTArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXHTArea)
                With JctObj(ObjInfo.Index).JHeatExch
                    If (.HexType >= 1 And .HexType <= 6) Then
                        ParamInfo.Value = CStr(.SecondArea)
                        ParamInfo.ReturnUnits = .SecondAreaUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXDesignFctHT
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctHEXDesignFctHT)
                ' The heat transfer design factor is unitless and returned for every exchanger
                ' type.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JHeatExch.DesignFactorHeatTransfer)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctHEXThermalModel
                ' The thermal model is reported as a String. Its Name is a fixed literal rather
                ' than a GetChangeParamText lookup, and its Value is the text HeatExchTypeText
                ' gives for HexType.
                ParamInfo.DataType = "String"
                ParamInfo.Name = "Thermal Model"
                ParamInfo.Value = Junction_Mod.HeatExchTypeText(JctObj(ObjInfo.Index).JHeatExch.HexType)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctHEXSecConvectionCoeff
                ParamInfo.DataType = "Single"
                ' This case and the estimated-U cases after it use literal names. They apply only
                ' for HexType 1 to 6 with OverallUCalculationMode set to Estimated. AndAlso skips
                ' the mode check when the type test is false.
                ParamInfo.Name = "Secondary Convection Coefficient"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ParamInfo.Value = CStr(.SecondConvectionCoefficient)
                        ParamInfo.ReturnUnits = .SecondConvectionCoefficientUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXOverallUCalcMode
                ParamInfo.DataType = "String"
                ParamInfo.Name = "Overall U Calculation Mode"
                ' The U calculation mode is reported as text from UCalculationModeText, typed
                ' String with units "None".
                ParamInfo.Value = Junction_Mod.UCalculationModeText(JctObj(ObjInfo.Index).JHeatExch.OverallUCalculationMode)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctHEXRefConvectionCoeff
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Reference Convection Coefficient"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ParamInfo.Value = CStr(.ConvectionCoeff_Ref)
                        ParamInfo.ReturnUnits = .ConvectionCoeffUnits_Ref
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXRefMassFlow
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Reference Mass Flow"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ParamInfo.Value = CStr(.MassFlow_Ref)
                        ParamInfo.ReturnUnits = .MassFlowUnits_Ref
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXRefDynamicViscosity
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Reference Dynamic Viscosity"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ParamInfo.Value = CStr(.DynamicViscosity_Ref)
                        ParamInfo.ReturnUnits = .DynamicViscosityUnits_Ref
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXReynoldsRatioExponent
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Reynolds Ratio Exponent"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ' The Reynolds ratio exponent has no units field, so ReturnUnits is set to
                        ' "None" after the If. This happens even when Value is N/A, unlike the
                        ' neighbouring estimated-U cases, which report N/A units as well.
                        ParamInfo.Value = CStr(.ReynoldsRatioExponent)
                    Else
                        ParamInfo.Value = "N/A"
                    End If
                    ParamInfo.ReturnUnits = "None"
                End With

            Case ChangeParamsEnum.prmJctHEXMetalConductivity
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Metal Conduction Coefficient"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ParamInfo.Value = CStr(.MetalConductivity)
                        ParamInfo.ReturnUnits = .MetalConductivityUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctHEXConductiveLength
                ParamInfo.DataType = "Single"
                ParamInfo.Name = "Effective Conductive Length"
                With JctObj(ObjInfo.Index).JHeatExch
                    If ((.HexType >= 1 And .HexType <= 6) AndAlso .OverallUCalculationMode = HeatExchanger.OverallUMode.Estimated) Then
                        ' The effective conductive length is served from MetalThickness and
                        ' MetalThicknessUnits.
                        ParamInfo.Value = CStr(.MetalThickness)
                        ParamInfo.ReturnUnits = .MetalThicknessUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctOrificeLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctOrificeLossValue)
                With JctObj(ObjInfo.Index).JOrifice
                    ' The orifice loss value and area-or-diameter (further down) apply for
                    ' LossType 0, 1 or 14. OrElse stops at the first match.
                    If (.LossType = 0 OrElse .LossType = 1 OrElse .LossType = 14) Then
                        ParamInfo.Value = CStr(.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctOrificeBackPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctOrificeBackPres)
                With JctObj(ObjInfo.Index).JOrifice
                    ' Back pressure applies whenever ExitType is non-zero.
                    If (.ExitType <> 0) Then
                        ParamInfo.Value = CStr(.BackPressure)
                        ParamInfo.ReturnUnits = .BackPressureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctOrificeBackTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctOrificeBackTemp)
                With JctObj(ObjInfo.Index).JOrifice
                    If (.ExitType And Output_Mod.IsHeatTransferModeled()) Then
                        ParamInfo.Value = CStr(.BackTemperature)
                        ParamInfo.ReturnUnits = .BackTemperatureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctOrificeAreaOrDiameter
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctOrificeAreaOrDiameter)
                With JctObj(ObjInfo.Index).JOrifice
                    If (.LossType = 0 OrElse .LossType = 1 OrElse .LossType = 14) Then
                        ' The flow area is returned in FlowAreaUnits under the same 0, 1 or 14
                        ' loss-type test as the loss value.
                        ParamInfo.Value = CStr(.FlowArea)
                        ParamInfo.ReturnUnits = .FlowAreaUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctOrificeCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctOrificeCdA)
                ' The orifice CdA is unconditional, in RestrictedAreaUnits.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JOrifice.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JOrifice.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctPresKnownPressureSet
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPresKnownPressureSet)
                ' The known pressure is read unconditionally in PressureUnits. A pressure
                ' UnitFamily converts it through ConvertPressure.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JPresKnown.Pressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JPresKnown.PressureUnits

            Case ChangeParamsEnum.prmJctPresKnownTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPresKnownTemp)
                ' The known-pressure temperature is reported only when
                ' Output_Mod.IsHeatTransferModeled is true. Without heat transfer it is N/A, even
                ' though a value is stored.
                If (Output_Mod.IsHeatTransferModeled()) Then
                    ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JPresKnown.Temperature)
                    ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JPresKnown.TemperatureUnits
                Else
                    ParamInfo.Value = "N/A"
                    ParamInfo.ReturnUnits = "N/A"
                End If

            Case ChangeParamsEnum.prmJctReliefVlvLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvLossValue)
                ' The relief valve loss value and crack pressure (next case) are read regardless
                ' of valve configuration.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JReliefValve.LossValueUser)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctReliefVlvSetPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvSetPres)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JReliefValve.CrackPressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JReliefValve.CrackPressureUnits

            Case ChangeParamsEnum.prmJctReliefVlvBackPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvBackPres)
                With JctObj(ObjInfo.Index).JReliefValve
                    ' ValveType 2 enables both the back pressure and the exit temperature further
                    ' down.
                    If (.ValveType = 2) Then
                        ParamInfo.Value = CStr(.BackPressure)
                        ParamInfo.ReturnUnits = .BackPressureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctReliefVlvXt
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvXt)
                With JctObj(ObjInfo.Index).JReliefValve
                    Select Case (.LossType)
                        ' LossType 0, 5, 7 or 8 selects Xt, and 1, 3 or 12 selects CdA (next
                        ' case); both read RestrictedArea. With no Case Else, any other loss type
                        ' assigns nothing here. Value keeps what the caller passed in, and
                        ' ReturnUnits keeps the requested units, so ConvertUnits sees no
                        ' difference in units and converts nothing.
                        Case 0, 5, 7, 8
                            ParamInfo.Value = CStr(.RestrictedArea)
                            ParamInfo.ReturnUnits = .RestrictedAreaUnits
                    End Select
                End With

            Case ChangeParamsEnum.prmJctReliefVlvCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvCdA)
                With JctObj(ObjInfo.Index).JReliefValve
                    Select Case (.LossType)
                        Case 1, 3, 12
                            ParamInfo.Value = CStr(.RestrictedArea)
                            ParamInfo.ReturnUnits = .RestrictedAreaUnits
                    End Select
                End With

            Case ChangeParamsEnum.prmJctReliefVlvBlowdownPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvBlowdownPres)
                ' Blowdown pressure, overpressure and the remote high setpoint (the next two
                ' cases) are returned unconditionally, each with its own units.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JReliefValve.BlowdownPressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JReliefValve.BlowdownPressureUnits

            Case ChangeParamsEnum.prmJctReliefVlvOverPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvOverPres)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JReliefValve.OverPressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JReliefValve.OverPressureUnits

            Case ChangeParamsEnum.prmJctReliefVlvRemoteHighPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvRemoteHighPres)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JReliefValve.RemoteSetpointHigh)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JReliefValve.RemoteSetpointHighUnits

            Case ChangeParamsEnum.prmJctReliefVlvRemoteLowPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvRemoteLowPres)
                With JctObj(ObjInfo.Index).JReliefValve
                    ' The remote low setpoint needs both remote sensing and surge anticipation
                    ' enabled. Either flag being false gives N/A.
                    If (.UseRemoteSensing And .UseSurgeAnticipation) Then
                        ParamInfo.Value = CStr(.RemoteSetpointLow)
                        ParamInfo.ReturnUnits = .RemoteSetpointLowUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctReliefVlvExitTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctReliefVlvExitTemp)
                With JctObj(ObjInfo.Index).JReliefValve
                    If (.ValveType = 2) Then
                        ParamInfo.Value = CStr(.ExitTemperature)
                        ParamInfo.ReturnUnits = .ExitTemperatureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With


                'PUMPS - Standard Models
                '-----------------------
            Case ChangeParamsEnum.prmJctPumpFlow
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpFlow)
                With JctObj(ObjInfo.Index).JPump
                    ' PumpType 1 or 2 enables both the design flow or head and the nominal
                    ' efficiency further down.
                    If (.PumpType = 1 Or .PumpType = 2) Then
                        ParamInfo.Value = CStr(.DesignFlowHead)
                        ParamInfo.ReturnUnits = .DesignFlowHeadUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpControlPoint
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpControlPoint)
                With JctObj(ObjInfo.Index).JPump
                    'Control point set up is only available for variable speed pumps at this time.
                    If (.PumpType = pumpTypeEnum.PumpTypeCurve And .ControlType > 0) Then
                        ' ControlValue is returned with units "None", whatever ControlType is set
                        ' to.
                        ParamInfo.Value = CStr(.ControlValue)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpSpeedRPM
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpSpeedRPM)
                With JctObj(ObjInfo.Index).JPump
                    If (.PumpCategory = PumpCategoryEnum.StandardModels) Then
                        ' The rated speed applies only to pumps in the standard-models category,
                        ' and is unitless.
                        ParamInfo.Value = CStr(.RatedPumpSpeedRPM)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpChkVlvVelToClose
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpChkVlvVelToClose)
                With JctObj(ObjInfo.Index).JPump
                    ' Closing velocity and reopen pressure difference (next case) exist only when
                    ' the pump has an integral check valve.
                    If (.IntegralCheckValve = True) Then
                        ParamInfo.Value = CStr(.CloseVelocity)
                        ParamInfo.ReturnUnits = .CloseVelocityUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen)
                With JctObj(ObjInfo.Index).JPump
                    If (.IntegralCheckValve = True) Then
                        ParamInfo.Value = CStr(.DeltaPressure)
                        ParamInfo.ReturnUnits = .DeltaPressureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpSubmergedSuctionPress
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpSubmergedSuctionPress)
                With JctObj(ObjInfo.Index).JPump
                    ' The submerged pump settings split by surface type. Pressure gives the
                    ' suction pressure. Any other surface type gives the surface pressure or HGL
                    ' from the same SubmergedPumpPressure field. SurfaceConditions also enables
                    ' liquid depth and suction temperature.
                    If (.SubmergedPump And .SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Pressure) Then
                        ParamInfo.Value = CStr(.SubmergedPumpPressure)
                        ParamInfo.ReturnUnits = .SubmergedPumpPressureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpImpellerRatioPct
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpImpellerRatioPct)
                With JctObj(ObjInfo.Index).JPump
                    ' The impeller percentage is returned only when the impeller variation type is
                    ' ImpellerRatio.
                    If (.ImpellerVariationType = ImpellerTypeEnum.ImpellerRatio) Then
                        ParamInfo.Value = CStr(.ImpellerData)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpPDNumHeads
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpPDNumHeads)
                With JctObj(ObjInfo.Index).JPump
                    ' The number of heads applies to positive-displacement pumps whose flow comes
                    ' from speed, or from speed and preset. Because And binds tighter than Or, the
                    ' parentheses are what keep the two flowrate tests together.
                    If (.PumpCategory = PumpCategoryEnum.PositiveDisplacement And _
                        (.PD_FlowrateType = PositiveDisplacementFlowrateTypeEnum.FromSpeed Or _
                         .PD_FlowrateType = PositiveDisplacementFlowrateTypeEnum.FromSpeedAndPreset)) Then
                        ParamInfo.Value = CStr(.PD_NumHeads)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpPDOperatingSpeed
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpPDOperatingSpeed)
                With JctObj(ObjInfo.Index).JPump
                    ' The operating speed uses AndAlso and OrElse. The pump must be positive
                    ' displacement and either take its flow from speed or have PumpType 6.
                    ' FromSpeedAndPreset alone, which qualifies for the number of heads, does not
                    ' qualify here.
                    If _
                        (.PumpCategory = PumpCategoryEnum.PositiveDisplacement) AndAlso
                            (.PD_FlowrateType = PositiveDisplacementFlowrateTypeEnum.FromSpeed OrElse
                             .PumpType = 6) Then
                        ParamInfo.Value = CStr(.PD_SpeedRPM)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpNominalEff
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpNominalEff)
                With JctObj(ObjInfo.Index).JPump
                    If (.PumpType = 1 Or .PumpType = 2) Then
                        ' The nominal efficiency comes with its own NominalEfficiencyUnits, unlike
                        ' most ratio settings here, which report "None".
                        ParamInfo.Value = CStr(.NominalEfficiency)
                        ParamInfo.ReturnUnits = .NominalEfficiencyUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpSurfacePressureHGL
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpSurfacePressureHGL)
                With JctObj(ObjInfo.Index).JPump
                    If (.SubmergedPump And .SubmergedPumpSurfaceType <> SubmergedPumpSurfaceTypeEnum.Pressure) Then
                        ' This reads the same SubmergedPumpPressure field as the suction pressure
                        ' case. The two differ only in which surface type lets them through.
                        ParamInfo.Value = CStr(.SubmergedPumpPressure)
                        ParamInfo.ReturnUnits = .SubmergedPumpPressureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If

                End With

            Case ChangeParamsEnum.prmJctPumpLiquidDepth
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpLiquidDepth)
                With JctObj(ObjInfo.Index).JPump
                    If (.SubmergedPump And .SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions) Then
                        ' The liquid depth needs a submerged pump with SurfaceConditions as its
                        ' surface type.
                        ParamInfo.Value = CStr(.SubmergedPumpDepth)
                        ParamInfo.ReturnUnits = .SubmergedPumpDepthUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpSuctionTeperature
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpSuctionTeperature)
                With JctObj(ObjInfo.Index).JPump
                    ' The suction temperature also requires heat transfer to be modelled. The
                    ' three conditions are joined with non-short-circuit And, so
                    ' IsHeatTransferModeled is called even for a pump that is not submerged.
                    If (.SubmergedPump = True And .SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions _
                    And Output_Mod.IsHeatTransferModeled()) Then
                        ParamInfo.Value = CStr(.SubmergedPumpTemperature)
                        ParamInfo.ReturnUnits = .SubmergedPumpTemperatureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctPumpPolyConst
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpPolyConst)
                With JctObj(ObjInfo.Index).JPump
                    ' The polytropic constant applies only when ThermalEffType is 1.
                    If (.ThermalEffType = 1) Then
                        ParamInfo.Value = CStr(.PolytropicConstant)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

                'JUNCTIONS

            Case ChangeParamsEnum.prmJctScreenLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctScreenLossValue)
                With JctObj(ObjInfo.Index).JScreen
                    ' The screen loss value uses the same LossType 0 or 1 test as general
                    ' components.
                    If (.LossType = 0 Or .LossType = 1) Then
                        ParamInfo.Value = CStr(.LossValueUser)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctScreenCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctScreenCdA)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JScreen.RestrictedArea)
                ' The screen CdA is returned unconditionally from RestrictedArea.
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JScreen.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctSprayLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayLossValue)
                With JctObj(ObjInfo.Index).JScreen
                    If (.LossType = 0 Or .LossType = 1) Then
                        ParamInfo.Value = CStr(.LossValue)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctSprayFlowArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayFlowArea)
                With JctObj(ObjInfo.Index).JSpray
                    ' The spray flow area and exit temperature (further down) apply only for
                    ' LossType 0.
                    If (.LossType = 0) Then
                        ParamInfo.Value = CStr(.FlowArea)
                        ParamInfo.ReturnUnits = .FlowAreaUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctSprayNumHoles
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayNumHoles)
                With JctObj(ObjInfo.Index).JSpray
                    ' And binds tighter than Or in VB, so this reads as (LossType 0 and SprayType
                    ' 1) or LossType 1. A LossType 1 spray therefore reports its holes whatever
                    ' its SprayType.
                    If (.LossType = 0 And .SprayType = 1 Or .LossType = 1) Then
                        ParamInfo.Value = CStr(.SpargerHoles)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctSprayExitPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayExitPres)
                ' The spray exit pressure is unconditional, in ExitPressureUnits.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JSpray.ExitPressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JSpray.ExitPressureUnits

            Case ChangeParamsEnum.prmJctSprayExitTemp

                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayExitTemp)
                With JctObj(ObjInfo.Index).JSpray
                    If (.LossType = 0) Then
                        ParamInfo.Value = CStr(.ExitTemperature)
                        ParamInfo.ReturnUnits = .ExitTemperatureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctSprayCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayCdA)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JSpray.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JSpray.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctSprayLossType
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayLossType)
                ' Loss type, geometry and exit type (the next two cases) return the raw stored
                ' codes through CStr. The text is numeric with units "None", so it reaches the
                ' unit check at ConvertUnits like any other number.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JSpray.LossType)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctSprayGeometry
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayGeometry)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JSpray.SprayType)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctSprayExitType
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctSprayExitType)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JSpray.ExitPressureType)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctTankSurfPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankSurfPres)
                ' The tank surface pressure and liquid surface elevation (further down) are read
                ' unconditionally.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JTank.SurfacePressure)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JTank.SurfacePressureUnits

            Case ChangeParamsEnum.prmJctTankTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankTemp)
                With JctObj(ObjInfo.Index).JTank
                    ' The tank temperature follows the heat-transfer rule: it is N/A unless
                    ' Output_Mod.IsHeatTransferModeled is true.
                    If (Output_Mod.IsHeatTransferModeled()) Then
                        ParamInfo.Value = CStr(.Temperature)
                        ParamInfo.ReturnUnits = .TemperatureUnits
                    Else
                        ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctTankLiqSurfElev
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankLiqSurfElev)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JTank.LiquidElevation)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JTank.LiquidElevationUnits

            Case ChangeParamsEnum.prmJctTankLiqSurfType
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankLiqSurfType)
                With JctObj(ObjInfo.Index).JTank
                    ' The liquid surface type, bottom elevation and tank area are reported only
                    ' when FORMMDI.AnalysisType is the transient XTS analysis. In any other
                    ' analysis they are N/A.
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                        ParamInfo.Value = CStr(.LiquidSurfaceType)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctTankBottomElev
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankBottomElev)
                With JctObj(ObjInfo.Index).JTank
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                        ParamInfo.Value = CStr(.TankElevationBottom)
                        ParamInfo.ReturnUnits = .TankElevationBottomUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctTankArea

                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctTankArea)
                With JctObj(ObjInfo.Index).JTank
                    If (FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS) Then
                        ParamInfo.Value = CStr(.TankArea)
                        ParamInfo.ReturnUnits = .TankAreaUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctThreeWayValveOpenPercentage
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctThreeWayValveOpenPercentage)
                ' The three-way valve open percentage is unitless and unconditional.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JThreeWayValve.PctOpen)
                ParamInfo.ReturnUnits = "None"

            Case ChangeParamsEnum.prmJctVlvLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvLossValue)
                With JctObj(ObjInfo.Index).JValve
                    ' With no Case Else, a valve whose LossType is not coefficient, Fanno or Crane
                    ' gets no assignment here. Value and ReturnUnits keep the caller's values, as
                    ' in the relief valve Xt case.
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossFanno, lossTypeEnum.lossCrane
                            ParamInfo.Value = CStr(.LossValueUser)
                            ParamInfo.ReturnUnits = "None"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctVlvRestrictArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvRestrictArea)
                ' The valve restricted area is returned whatever the loss type, in
                ' RestrictedAreaUnits.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JValve.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JValve.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctVlvOpenPercentage
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvOpenPercentage)
                With JctObj(ObjInfo.Index).JValve
                    ' Percent open needs a user-sourced valve, a coefficient or Crane loss type,
                    ' and the two-way table setting for Cv or Kv. The parentheses group the two
                    ' loss types because And binds tighter than Or.
                    If (.ValveSource = valveSourceEnum.valveSourceUser And _
                    (.LossType = lossTypeEnum.lossCoefficient Or .LossType = lossTypeEnum.lossCrane) And .CvKvFromTable = ThreeOrTwoWayECTCVKV.TwoWay) Then
                        ParamInfo.Value = CStr(.PctOpen)
                        ParamInfo.ReturnUnits = "None"
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctVlvBackPres
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvBackPres)
                With JctObj(ObjInfo.Index).JValve
                    ' The If converts ExitType to Boolean, so any non-zero value enables the back
                    ' pressure.
                    If (.ExitType) Then
                        ParamInfo.Value = CStr(.BackPressure)
                        ParamInfo.ReturnUnits = .BackPressureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctVlvBackTemp
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvBackTemp)
                With JctObj(ObjInfo.Index).JValve
                    If (Output_Mod.IsHeatTransferModeled() And .ExitType) Then
                        ParamInfo.Value = CStr(.BackTemperature)
                        ParamInfo.ReturnUnits = .BackTemperatureUnits
                    Else : ParamInfo.Value = "N/A"
                        ParamInfo.ReturnUnits = "N/A"
                    End If
                End With

            Case ChangeParamsEnum.prmJctVlvXt
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVlvXt)
                With JctObj(ObjInfo.Index).JValve
                    ' Xt is assigned only for the coefficient and Crane loss types. With no Case
                    ' Else, other types leave the caller's Value and ReturnUnits in place.
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossCrane
                            ParamInfo.Value = CStr(.XT)
                            ParamInfo.ReturnUnits = "None"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctVenturiLossValue
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVenturiLossValue)
                With JctObj(ObjInfo.Index).JValve
                    Select Case (.LossType)
                        Case lossTypeEnum.lossCoefficient, lossTypeEnum.lossFanno
                            ParamInfo.Value = CStr(.LossValueUser)
                            ParamInfo.ReturnUnits = "None"
                    End Select
                End With

            Case ChangeParamsEnum.prmJctVenturiCdA
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVenturiCdA)
                ' The venturi CdA and flow area (next case) are unconditional, each with its own
                ' units field.
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JVenturi.RestrictedArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JVenturi.RestrictedAreaUnits

            Case ChangeParamsEnum.prmJctVenturiFlowArea
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctVenturiFlowArea)
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JVenturi.FlowArea)
                ParamInfo.ReturnUnits = JctObj(ObjInfo.Index).JVenturi.FlowAreaUnits

            Case ChangeParamsEnum.prmJctPumpSpeed
                ParamInfo.DataType = "Single"
                ParamInfo.Name = GetChangeParamText(objtypesEnum.objtypeJct, ChangeParamsEnum.prmJctPumpSpeed)
                ' The stored Speed is multiplied by 100 before being returned, so a stored 0.85
                ' comes back as "85", with units "None".
                ParamInfo.Value = CStr(JctObj(ObjInfo.Index).JPump.Speed * 100)
                ParamInfo.ReturnUnits = "None"

            Case Else
                ' Unknown IDs mark DataType, Value and ReturnUnits as "ERR" but leave Name
                ' untouched. An empty Name then becomes "ERR" at the check below, and the "ERR"
                ' Value skips conversion.
                ParamInfo.ParamError = "This parameter is not supported by ELMENEX"
                ParamInfo.DataType = "ERR"
                ParamInfo.Value = "ERR"
                ParamInfo.ReturnUnits = "ERR"

        End Select

' This is reached either by falling out of the Select Case or by the GoTo from the junction common
' branch, so both paths share the same checks.
ConvertUnits:
        'Test validity of the units conversion. 
        If (ParamInfo.Name = "") Then
            ' An empty Name, from an unmatched case or a blank GetChangeParamText result, is
            ' replaced by "ERR". Because this is the first branch of the If chain, no conversion
            ' is attempted for that call.
            ParamInfo.Name = "ERR"
        ElseIf (ParamInfo.Value <> "ERR" AndAlso IsNumeric(ParamInfo.Value)) Then
            ' Only numeric Values are converted, so "N/A", text settings and "ERR" pass through
            ' unchanged. Conversion is attempted only when the caller named units and they differ,
            ' case-insensitively, from the stored units. Example: stored "ft" and requested "FT"
            ' compare equal, so nothing is converted.
            If Not String.IsNullOrEmpty(ReturnUnits) AndAlso ReturnUnits <> ParamInfo.ReturnUnits Then
                ' A UnitFamily of -2 marks a parameter whose units cannot be inferred. Only the
                ' error text is set, and Value stays in the stored units.
                If (ParamInfo.UnitFamily = -2) Then
                    ParamInfo.ParamError = "The target parameter uses a dynamic unit and the unit conversion cannot be inferred. Return Value is expressed in the given object's current units."
                ElseIf (IsUnitsInFamily(ParamInfo.UnitFamily, ParamInfo.ReturnUnits)) Then
                    ' IsUnitsInFamily tests the stored units, ParamInfo.ReturnUnits, against the
                    ' caller's family. Every conversion call below takes the stored units as its
                    ' source and the requested units as its target. ReturnUnits is not reassigned
                    ' afterwards, so it still names the stored units.
                    Select Case ParamInfo.UnitFamily
                        Case UnitTypeEnum.Pressure, UnitTypeEnum.ABSPressure, UnitTypeEnum.DPPressure, UnitTypeEnum.Manometric,
                             UnitTypeEnum.NegPressure, UnitTypeEnum.WaterPressure
                            ' All pressure-type families share ConvertPressure. The Value text is
                            ' parsed back with CSng, converted, and written back with CStr.
                            ParamInfo.Value = CStr(Units_Mod.ConvertPressure(CSng(ParamInfo.Value), ParamInfo.ReturnUnits, ReturnUnits))
                        Case UnitTypeEnum.PercentOpen, UnitTypeEnum.Ratio, UnitTypeEnum.Counter, UnitTypeEnum.Speed
                            ' These families are rescaled by one multiplicative factor from
                            ' GetConversionFactor. Example: Value "2" with a factor of 3 becomes
                            ' "6". CDbl keeps Double precision here, where the pressure and
                            ' temperature branches go through Single.
                            ParamInfo.Value = CStr(CDbl(ParamInfo.Value) * Units_Mod.GetConversionFactor(ParamInfo.UnitFamily, ParamInfo.ReturnUnits, ReturnUnits)) 'Single factor
                        Case UnitTypeEnum.Temperature
                            ' Temperature has its own routine because temperature scales differ by
                            ' an offset as well as a factor, which a single multiplier cannot
                            ' express.
                            ParamInfo.Value = CStr(Units_Mod.ConvertTemperature(CSng(ParamInfo.Value), ParamInfo.ReturnUnits, ReturnUnits))
                        Case Else
                            ' Any family not listed above is also rescaled by the single factor
                            ' from GetConversionFactor.
                            ParamInfo.Value = CStr(CDbl(ParamInfo.Value) * Units_Mod.GetConversionFactor(ParamInfo.UnitFamily, ParamInfo.ReturnUnits, ReturnUnits)) 'Single factor
                    End Select
                Else
                    ' This is reached when the stored units do not belong to the caller's
                    ' UnitFamily. Value stays in the stored units and only ParamError records the
                    ' mismatch.
                    ParamInfo.ParamError = "The given units are incompatible with the target parameter. Return Value is expressed in the given object's current units."
                End If
            End If
        End If

    End Sub

End Module
