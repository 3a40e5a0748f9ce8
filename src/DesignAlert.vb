''' <summary>
''' Holds one design-alert limit, made of an object type, an output parameter, a min/max flag, a
''' limit value and its units. It also keeps a per-object table, keyed by object tag, that records
''' the limit converted to the checking basis and whether, when and where each object broke it.
''' ResetAllDAHitStatus must run first, and again whenever the object lists change, to rebuild that
''' table; checking code then reads it through DAParamValueToCheck, DAParamMustBeConverted and
''' HasObjectDAHitAlready and records hits with UpdateHitListTimeLoc. GetOutFileRecArray and
''' SetOutFileRecArray write and read the hit table as a flat integer block sized by
''' GetTotalDAOutputRecords, while BuildData and ParseData save and load only the four user fields
''' as a comma-separated string. GetDisplayString and AddDAHitsToMessageManager turn the limit and
''' its hits into user-facing text and messages.
''' </summary>
Friend Class DesignAlert

    'One instance of DA object per DA_Set....

    Friend ObjType As ComponentData.objtypesEnum
    ''' <summary>
    ''' Parameter indexes the output-parameter table of ObjType, and for pipes a negative value
    ''' selects the slurry table entry at its absolute value. MinMax 0 shows as "&lt;=" and picks
    ''' the Min message types; any other value shows as "&gt;=" and picks the Max types.
    ''' </summary>
    Friend Parameter, MinMax As Integer ''SND899 - convert Min & Max to integer data - do need to check for blank entries (min1=0) should be unintialized (?)
    ''' <summary>
    ''' Limit exactly as entered, in Units; ResetAllDAHitStatus converts it per object into
    ''' ParameterConvertedForChecking, while display, file and equivalence code use this raw number.
    ''' </summary>
    Friend Value As Single
    ''' <summary>
    ''' Unit name behind every conversion of Value; ParseData sets it to "None" when the stored
    ''' field is blank, and display code appends it only when CommonStrings.UnitsExist accepts it.
    ''' </summary>
    Friend Units As String
    'these two fields had a much more complicated definition earlier, but now I usually refer to them by their full names below....
    Friend DAHitStatusDict As New SortedDictionary(Of Integer, DAObjHitStruct) 'array TO access pipe record AND hit status,time,and station
    ''' <summary>
    ''' Per-object entry of the hit table; as a value type, a copy read from the dictionary must be
    ''' stored back for any change to stick.
    ''' </summary>
    Friend Structure DAObjHitStruct
        ''' <summary>
        ''' Set from the set-wide object type on reset; GetOutFileRecArray writes the last entry's
        ''' value as the block's object type.
        ''' </summary>
        Public ObjType As ComponentData.objtypesEnum
        ''' <summary>
        ''' Index into GlobalDeclarations.PipeObj for pipes, or JctObj for the other object types,
        ''' used for names, numbers and per-object conversion data.
        ''' </summary>
        Public ObjIndex As Integer
        Public ObjLocation As Integer 'used only for jct fill now (when other records are possible.....)
        ''' <summary>
        ''' Value converted into the basis the checker compares against, filled per object by
        ''' ResetAllDAHitStatus and returned by DAParamValueToCheck. The companion SpecialCalcFlag
        ''' is 1 for pipe pressure limits entered in gage units and 2 for pipe psig parameters under
        ''' non-constant ambient pressure and for pipe parameters 140 and 141;
        ''' DAParamMustBeConverted tests only for 2.
        ''' </summary>
        Public ParameterConvertedForChecking As Single 'maybe not always used (?)...
        ''' <summary>
        ''' Set True by UpdateHitListTimeLoc or SetOutFileRecArray, and cleared on every reset.
        ''' </summary>
        Public DAHitStatus As Boolean 'whether object hit - used only in steady state?
        ''' <summary>
        ''' After a reset -1 means no hit, while SetOutFileRecArray stores 0 when it reads a no-hit
        ''' entry. AddDAHitsToMessageManager multiplies it by the section time step to get the hit
        ''' time.
        ''' </summary>
        Public DAHitTimeStep As Long '(or station index)
        ''' <summary>
        ''' For junction-type objects AddDAHitsToMessageManager reports 0 as "Inlet" and any other
        ''' value as "Outlet"; for pipes the number is shown as is.
        ''' </summary>
        Public DAHitStation As Long '(or station index) all right, this is location within a pipe (index not ftg)
        'now another field to calcuate once - like diff or GP with velocity head?
        Public SpecialCalcFlag As Integer 'can be 1 for gp, can be 2 for jct diff (doesn't use velocity head)
        'not used currently, but later we may add ability to deal with multiple violations (within a single DA).....and this will be useful then....
        Public SteadyViolatingValue As Single 'not used currently....steady and transient
        ''' <summary>
        ''' Written by UpdateHitListTimeLoc with the value that broke the limit and passed on in the
        ''' hit message; SetOutFileRecArray does not restore it from the output file.
        ''' </summary>
        Public TransientViolatingValue As Single 'not used currently....steady and transient
    End Structure

    ''' <summary>
    ''' Rebuilds the hit table from scratch with one entry per object, keyed by ObjTagArray(I), with
    ''' hit fields cleared and Value converted into that object's checking basis by the set's object
    ''' type and Parameter. The arrays are read from index 1 to NumItems, so each must hold at least
    ''' NumItems + 1 elements. Any exception, such as a duplicate tag, ends the loop inside the Try
    ''' and leaves only the entries added before it.
    ''' </summary>
    Friend Sub ResetAllDAHitStatus(ByVal DASetObjType As ComponentData.objtypesEnum, ByVal NumItems As Integer, ByVal ObjTagArray() As Integer, ByVal ObjIndexArray() As Integer, ByVal ObjLocationArray() As Integer)
        '***Resets dictionary AND sets up new values....
        'we are now also calling everytime we solve the objects, sine the object tag/index array can change in some circumstances......including from opening the model....

        DAHitStatusDict.Clear()
        ' Declared outside the loop, so when no Case below assigns it the previous object's
        ' converted value is stored again, or 0 for the first object.
        Dim ParamValToCheck As Single
        ' Declared once; each Add stores a copy of the structure, so reusing it is sound because
        ' every field set at the top of the loop is rewritten on each pass.
        Dim NewDAParamHitRecord As New DAObjHitStruct
        Try
            For I As Integer = 1 To NumItems
                NewDAParamHitRecord.ObjType = DASetObjType
                NewDAParamHitRecord.ObjIndex = ObjIndexArray(I)
                NewDAParamHitRecord.ObjLocation = ObjLocationArray(I)
                ' Hit fields start cleared; -1 marks no time step or station yet, the same value
                ' GetOutFileRecArray writes for unhit entries.
                NewDAParamHitRecord.DAHitStatus = False
                NewDAParamHitRecord.DAHitTimeStep = -1
                NewDAParamHitRecord.DAHitStation = -1
                ' Reset on each pass because only some pressure and head cases below set a
                ' non-zero flag.
                NewDAParamHitRecord.SpecialCalcFlag = 0
                ' The conversion follows the object type passed in for the set, not the ObjType
                ' field.
                Select Case DASetObjType
                    Case ComponentData.objtypesEnum.objtypePipe
                        Select Case Parameter
                            Case ComponentData.PipeOutputParams_HeaderOnly.FlowRate_lbm_s
                                ' The factor is looked up with the pipe index, so the same Value
                                ' can give a different converted limit for each pipe.
                                ParamValToCheck = Units_Mod.Convert_To_lbm_s(Units, ObjIndexArray(I)) * Value
                            Case ComponentData.PipeOutputParams_HeaderOnly.FlowRate_cfs
                                ' A volumetric limit is multiplied by the pipe's density, putting
                                ' it on the same basis as the mass-flow case; e.g. factor 1, Value
                                ' 2 and rho 62.4 give 124.8.
                                ParamValToCheck = Units_Mod.Convert_To_CFS(Units) * Value * GlobalDeclarations.PipeObj(ObjIndexArray(I)).rho
                            Case ComponentData.PipeOutputParams_HeaderOnly.Velocity
                                ' A velocity limit becomes factor × Value × rho × reduced-diameter
                                ' area, the product form of a mass flow; e.g. factor 1, Value 10,
                                ' rho 62.4 and area 0.05 give 31.2.
                                ParamValToCheck = Units_Mod.Convert_to_FPS(Units) * Value * GlobalDeclarations.PipeObj(ObjIndexArray(I)).rho * GlobalDeclarations.PipeObj(ObjIndexArray(I)).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)
                            Case ComponentData.PipeOutputParams_HeaderOnly.Pressure_psia_Avg, ComponentData.PipeOutputParams_HeaderOnly.Pressure_psia_Max_W

                                ' A gage limit on these absolute-pressure parameters is converted
                                ' to psig, flagged 1, then made absolute by adding the system
                                ' ambient pressure when it is constant; e.g. 20 psig with ambient
                                ' 14.7 gives 34.7. With varying ambient the stored value is set to
                                ' -9999 and the flag stays 1.
                                If Units_Mod.IsGagePress(Units) = True Then
                                    ParamValToCheck = ConvertPressure(Value, Units, "psig")
                                    NewDAParamHitRecord.SpecialCalcFlag = 1
                                    If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                                        ParamValToCheck = ParamValToCheck + ComponentData.SystemData.PAmbientPSIA
                                    Else
                                        ParamValToCheck = -9999
                                    End If
                                Else
                                    ' Absolute units go straight to psia with the flag left at 0.
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If

                            Case ComponentData.PipeOutputParams_HeaderOnly.Pressure_psig_Avg, ComponentData.PipeOutputParams_HeaderOnly.Pressure_psig_Max, ComponentData.PipeOutputParams_HeaderOnly.Pressure_psig_Max_W, ComponentData.PipeOutputParams_HeaderOnly.Pressure_psig_Min, ComponentData.PipeOutputParams_HeaderOnly.Pressure_psig_Min_W
                                ' The psig parameters take the same gage path, but with varying
                                ' ambient pressure they keep the psig value and switch the flag to
                                ' 2, so DAParamMustBeConverted reports True for these objects.
                                If Units_Mod.IsGagePress(Units) = True Then
                                    ParamValToCheck = ConvertPressure(Value, Units, "psig")
                                    NewDAParamHitRecord.SpecialCalcFlag = 1
                                    If ComponentData.SystemData.AmbientPressureVariation = AmbientPressureVariationEnum.ConstantPressure Then
                                        ParamValToCheck = ParamValToCheck + ComponentData.SystemData.PAmbientPSIA
                                    Else
                                        NewDAParamHitRecord.SpecialCalcFlag = 2
                                    End If
                                Else
                                    ' Absolute units on a psig parameter are still converted to
                                    ' psia, with the flag left at 0.
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If

                            Case ComponentData.PipeOutputParams_HeaderOnly.Gradient_Psi_per_ft
                                ' Gradient limits are scaled by a single unit factor.
                                ParamValToCheck = Units_Mod.Convert_To_PsiaPerFt(Units) * Value
                            Case ComponentData.PipeOutputParams_HeaderOnly.Level
                                'The Solids Level hIs only used for settling slurry analysis that has not yet begun -
                                'SO, since the slurrymodeEnum.slurrymodeSettling is rare, I don't check the
                                'If the solids are settled they will start moving....
                                If Workspace_Mod.SlurryMode = slurrymodeEnum.slurrymodeSettling Then
                                    ' Outside settling slurry mode nothing is assigned, so the
                                    ' stored value is whatever ParamValToCheck held before.
                                    ParamValToCheck = Value
                                End If
                            Case ComponentData.PipeOutputParams_HeaderOnly.Temp_K_Avg,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_K_Max,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_K_Max_W,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_K_Min,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_K_Min_W,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_F_Avg,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_F_Max,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_F_Max_W,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_F_Min,
                                ComponentData.PipeOutputParams_HeaderOnly.Temp_F_Min_W
                                ' Every listed Kelvin and Fahrenheit parameter is compared in
                                ' degrees Rankine, whatever its own display scale.
                                ParamValToCheck = ConvertTemperature(Value, Units, "deg. R")
                            Case ComponentData.PipeOutputParams_HeaderOnly.Pressure_psia_Min_W
                                ' This parameter is not in the psia group above, so it reaches
                                ' here and is converted with the differential "psid" target.
                                ParamValToCheck = ConvertPressure(Value, Units, "psid")
                            Case 140, 141
                                ' Parameters 140 and 141 take the feet factor and are always
                                ' flagged 2.
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                NewDAParamHitRecord.SpecialCalcFlag = 2
                            Case 41, 44
                                ' Parameters 41 and 44 take the Btu-per-lbm factor.
                                ParamValToCheck = Convert_To_Btu_p_lbm(Units) * Value
                            Case 123
                                ' Parameter 123 is converted to degrees Rankine like the
                                ' temperature group.
                                ParamValToCheck = ConvertTemperature(Value, Units, "deg. R")
                            Case ComponentData.PipeOutputParams_HeaderOnly.JctHead 'these only occur at the junction end of a pipe, only occur at junctions.....
                                ' Unlike the other cases, the factor here comes from the
                                ' from-delta-Rankine conversion and is multiplied onto Value.
                                ParamValToCheck = Value * Convert_From_DeltaRankine(Units)
                        End Select
                        ' Stored for every pipe parameter, whether or not a case matched.
                        NewDAParamHitRecord.ParameterConvertedForChecking = ParamValToCheck
                    Case ComponentData.objtypesEnum.objtypeJct
                        Select Case Parameter
                            Case ComponentData.jctOutputParams_HeaderOnly.psia_Inlet, ComponentData.jctOutputParams_HeaderOnly.psig_Inlet
                                ' A gage limit on a junction pressure uses the local ambient at
                                ' the inlet elevation, JctElevation(1), passed to ConvertPressure
                                ' with an empty target, so the gage offset follows this junction's
                                ' own height.
                                If Units_Mod.IsGagePress(Units) = True Then
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(1))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            Case ComponentData.jctOutputParams_HeaderOnly.psia_Outlet, ComponentData.jctOutputParams_HeaderOnly.psig_Outlet
                                ' Same path as the inlet case, but at the outlet elevation
                                ' JctElevation(2).
                                If Units_Mod.IsGagePress(Units) = True Then
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(2))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            Case ComponentData.jctOutputParams_HeaderOnly.Pressure_Drop, ComponentData.jctOutputParams_HeaderOnly.Pressure_Drop_W, ComponentData.jctOutputParams_HeaderOnly.Pressure_Rise, ComponentData.jctOutputParams_HeaderOnly.Pressure_Rise_W
                                ' Drops and rises are pressure differences, so no ambient offset
                                ' is involved and they use psid.
                                ParamValToCheck = ConvertPressure(Value, Units, "psid")
                            Case ComponentData.jctOutputParams_HeaderOnly.jctOutputParams_head_head_oft_Inlet
                                Dim LocPipeIndex As Integer
                                ' Head limits are converted to feet, then to pressure with HToP on
                                ' the junction's first connected pipe, PipeIndex(1), so that
                                ' pipe's fluid sets the conversion; e.g. 100 ft with an HToP
                                ' result of 0.433 gives 43.3.
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                            Case ComponentData.jctOutputParams_HeaderOnly.jctOutputParams_head_head_oft_Outlet
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                            Case ComponentData.jctOutputParams_HeaderOnly.pressure_head_oft_Inlet
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                            Case ComponentData.jctOutputParams_HeaderOnly.pressure_head_oft_Outlet
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                        End Select
                        NewDAParamHitRecord.ParameterConvertedForChecking = ParamValToCheck
                    Case ComponentData.objtypesEnum.objtypePumpSummary
                        Select Case Parameter
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.actual_head_oft 'french doesn't have this....
                                Dim LocPipeIndex As Integer
                                ' Pump head limits use the same feet-then-HToP path as junction
                                ' heads, through the pump junction's first pipe.
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.pressurerise
                                ParamValToCheck = ConvertPressure(Value, Units, "psid")
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.Flowrate_cfs
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ' Pump volumetric flow is put on a mass basis with the density of
                                ' the pump's first pipe.
                                ParamValToCheck = Convert_To_CFS(Units) * Value * GlobalDeclarations.PipeObj(LocPipeIndex).rho
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.Flowrate_lbm_s
                                ' The pipe index argument here is -1 and the junction index is
                                ' passed third, so the lookup is by junction.
                                ParamValToCheck = Units_Mod.Convert_To_lbm_s(Units, -1, ObjIndexArray(I)) * Value
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.required_npsha_oft
                                ' NPSH stays in feet with no pressure conversion, unlike the head
                                ' case above.
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.slurry_friction_ft_oft
                                ' Scaled by the decimal-units factor, like fractioncritical below.
                                ParamValToCheck = Convert_To_Decimal(Units) * Value
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.power_Btu_per_sec
                                ParamValToCheck = Convert_To_Btu_p_s(Units) * Value
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.fractioncritical
                                ParamValToCheck = Convert_To_Decimal(Units) * Value
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.Pressure_psia_Inlet, ComponentData.pumpsumOutputParams_HeaderOnly.pressure_head_oft_Inlet
                                ' Pump inlet and outlet pressures, including the pressure-head
                                ' parameters grouped with them, take the elevation-based gage path
                                ' used for junctions.
                                If Units_Mod.IsGagePress(Units) = True Then
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(1))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.Pressure_psia_Outlet, ComponentData.pumpsumOutputParams_HeaderOnly.pressure_head_oft_Outlet
                                If Units_Mod.IsGagePress(Units) = True Then
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(2))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            ' These two parameters have empty cases, so the stored value is the
                            ' one left in ParamValToCheck from before.
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.NPSHR_ft
                            Case ComponentData.pumpsumOutputParams_HeaderOnly.DifferentialHead_ft
                        End Select
                        NewDAParamHitRecord.ParameterConvertedForChecking = ParamValToCheck
                    Case ComponentData.objtypesEnum.objtypeValveSummary
                        Select Case Parameter
                            Case ComponentData.valvesumOutputParams_HeaderOnly.pressuredrop
                                ' Valve pressure drop is a difference and uses psid.
                                ParamValToCheck = ConvertPressure(Value, Units, "psid")
                            Case ComponentData.valvesumOutputParams_HeaderOnly.pressure_head_oft_Inlet
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ParamValToCheck = Convert_To_Feet(Units) * Value
                                ParamValToCheck *= HToP(LocPipeIndex, G, True, False)
                            Case ComponentData.valvesumOutputParams_HeaderOnly.factor, ComponentData.valvesumOutputParams_HeaderOnly.KE, ComponentData.valvesumOutputParams_HeaderOnly.flowcurvatureindex 'maybe should have min/max calc here....
                                ' These dimensionless values are stored as entered, with no unit
                                ' conversion.
                                ParamValToCheck = Value
                            Case ComponentData.valvesumOutputParams_HeaderOnly.velocityratio
                                ParamValToCheck = Convert_To_Decimal(Units) * Value
                            Case ComponentData.valvesumOutputParams_HeaderOnly.xsarea_oft
                                ' Area limits use the square-feet factor.
                                ParamValToCheck = Convert_To_Feet_Squared(Units) * Value
                            Case ComponentData.valvesumOutputParams_HeaderOnly.Flowrate_cfs
                                Dim LocPipeIndex As Integer
                                LocPipeIndex = GlobalDeclarations.JctObj(ObjIndexArray(I)).PipeIndex(1)
                                ' As for pumps, volumetric flow is weighted by the density of the
                                ' valve's first pipe.
                                ParamValToCheck = Convert_To_CFS(Units) * Value * GlobalDeclarations.PipeObj(LocPipeIndex).rho
                            Case ComponentData.valvesumOutputParams_HeaderOnly.Flowrate_lbm_s
                                ParamValToCheck = Units_Mod.Convert_To_lbm_s(Units, -1, ObjIndexArray(I)) * Value
                            Case ComponentData.valvesumOutputParams_HeaderOnly.Pressure_psia_Inlet, ComponentData.valvesumOutputParams_HeaderOnly.pressure_head_oft_Inlet
                                ' Valve inlet and outlet pressures follow the same elevation-based
                                ' gage path as junctions.
                                If Units_Mod.IsGagePress(Units) = True Then   ''SND461, 429
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(1))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            Case ComponentData.valvesumOutputParams_HeaderOnly.Pressure_Gage_psia_Outlet, ComponentData.valvesumOutputParams_HeaderOnly.pressure_head_oft_Outlet
                                If Units_Mod.IsGagePress(Units) = True Then   ''SND461, 429
                                    Dim LocalPIsGage As Single
                                    LocalPIsGage = GetPAmbientAt(PressureAmbientLocationEnum.UseElevation, 0, 0, GlobalDeclarations.JctObj(ObjIndexArray(I)).JctElevation(2))
                                    ParamValToCheck = ConvertPressure(Value, Units, "", LocalPIsGage)
                                Else
                                    ParamValToCheck = ConvertPressure(Value, Units, "psia")
                                End If
                            ' The relief-valve and differential cases from here down assign
                            ' nothing, so each keeps the prior ParamValToCheck.
                            Case ComponentData.valvesumOutputParams_HeaderOnly.ReliefValveFlowrate_cfs
                            Case ComponentData.valvesumOutputParams_HeaderOnly.ReliefValveHead_ft
                            Case ComponentData.valvesumOutputParams_HeaderOnly.ReliefValvePressure_Inlet_psia, ComponentData.valvesumOutputParams_HeaderOnly.ReliefValvePressure_Inlet_psig
                            Case ComponentData.valvesumOutputParams_HeaderOnly.ReliefValvePressure_Outlet_psia, ComponentData.valvesumOutputParams_HeaderOnly.ReliefValvePressure_Outlet_psig
                            Case ComponentData.valvesumOutputParams_HeaderOnly.DifferentialHead_ft
                            Case ComponentData.valvesumOutputParams_HeaderOnly.DifferentialPressure
                        End Select
                        NewDAParamHitRecord.ParameterConvertedForChecking = ParamValToCheck
                    Case ComponentData.objtypesEnum.objtypeForceSet
                        Select Case Parameter
                            Case ComponentData.forceSumOutputParams_HeaderOnly.fluidforce, ComponentData.forceSumOutputParams_HeaderOnly.requiredforce, ComponentData.forceSumOutputParams_HeaderOnly.nominalforce
                                ' All three force parameters share one force factor; any other
                                ' force parameter keeps the prior value.
                                ParamValToCheck = Convert_To_lbf(Units) * Value
                        End Select
                        NewDAParamHitRecord.ParameterConvertedForChecking = ParamValToCheck
                End Select
                ' Add throws on a tag already present, and the Catch below turns that into an
                ' early end of the loop.
                DAHitStatusDict.Add(ObjTagArray(I), NewDAParamHitRecord)
            Next I
        Catch ex As Exception
            'no code needed, but you must always have a CATCH block.  In Debug.Print (ex.Message) can be used to see error (when it occurs) if makes sense to?
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether the stored limit for this tag was flagged 2; an unknown tag makes the
    ''' indexer throw, and the empty Catch lets the function return its default False.
    ''' </summary>
    Friend Function DAParamMustBeConverted(ByVal LocalObjTag As Integer) As Boolean
        Try
            If DAHitStatusDict(LocalObjTag).SpecialCalcFlag = 2 Then
                DAParamMustBeConverted = True
            Else
                DAParamMustBeConverted = False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns whether the tagged object has been marked hit; tags not in the table count as not
    ''' hit.
    ''' </summary>
    Friend Function HasObjectDAHitAlready(ByVal LocalTagKey As Integer) As Boolean
        Try
            If DAHitStatusDict.ContainsKey(LocalTagKey) = True Then
                HasObjectDAHitAlready = DAHitStatusDict(LocalTagKey).DAHitStatus
            Else
                HasObjectDAHitAlready = False
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the per-object converted limit; tags not in the table give 0, so a 0 result cannot
    ''' tell an unknown tag from a real limit of 0.
    ''' </summary>
    Friend Function DAParamValueToCheck(ByVal LocalTagKey As Integer) As Single
        Try
            If DAHitStatusDict.ContainsKey(LocalTagKey) = True Then
                DAParamValueToCheck = DAHitStatusDict(LocalTagKey).ParameterConvertedForChecking
            Else
                DAParamValueToCheck = 0
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Marks the tagged object as hit and overwrites its time step, station and violating value, so
    ''' a later call replaces an earlier hit instead of keeping the first. Tags not in the table are
    ''' ignored.
    ''' </summary>
    Friend Sub UpdateHitListTimeLoc(ByVal LocalTagKey As Integer, ByVal LocalObjType As ComponentData.objtypesEnum, ByVal LocalIndex As Integer, ByVal LocalTimeStep As Long, ByVal LocalStation As Long, ByVal ViolatingValue As Single)
        Dim TempHitRecord As DAObjHitStruct
        'I'm thinking that not checking if it has already hit is the right approach.....
        Try
            If DAHitStatusDict.ContainsKey(LocalTagKey) = True Then
                ' The indexer returns a copy of the structure, so the changes are made on the copy
                ' and then written back.
                TempHitRecord = DAHitStatusDict(LocalTagKey)
                TempHitRecord.DAHitStatus = True
                TempHitRecord.DAHitTimeStep = LocalTimeStep
                TempHitRecord.DAHitStation = LocalStation
                TempHitRecord.TransientViolatingValue = ViolatingValue
                ' Remove followed by Add puts the changed copy back under the same key.
                DAHitStatusDict.Remove(LocalTagKey)
                DAHitStatusDict.Add(LocalTagKey, TempHitRecord)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the parameter caption from the output table for ObjType. For pipes, a negative
    ''' Parameter reads the slurry table at its absolute value, Pressure_psia_Min_W drops its
    ''' max/min words, and every other entry drops its average wording through StripAvg. Object
    ''' types not listed leave the result Nothing.
    ''' </summary>
    Private Function GetDisplayParamString() As String


        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                If Parameter >= 0 Then
                    Select Case Parameter
                        '' --- cases where UNAVERAGED parameter...changing "avg" to "max"
                        ''SND861 - min pressure at end of pipe should be Pressure.psia_Min
                        Case ComponentData.PipeOutputParams_HeaderOnly.Pressure_psia_Min_W
                            GetDisplayParamString = CommonStrings.StripMaxMinWords(ComponentData.PipeOutputParams(Parameter).OutputCtrlName)
                        Case Else 'convert to max only if it is avg.....
                            GetDisplayParamString = CommonStrings.StripAvg(ComponentData.PipeOutputParams(Parameter).OutputCtrlName)
                    End Select
                Else
                    ' Abs maps, for example, Parameter -3 to slurry entry 3.
                    GetDisplayParamString = ComponentData.SlurryOutputParams(System.Math.Abs(Parameter)).OutputCtrlName
                End If
            Case ComponentData.objtypesEnum.objtypeJct
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.JctOutputParams(Parameter).OutputCtrlName)
                End Select
            Case ComponentData.objtypesEnum.objtypePumpSummary
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.PumpSumOutputParams(Parameter).OutputCtrlName)

                End Select
            Case ComponentData.objtypesEnum.objtypeValveSummary
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.ValveSumOutputParams(Parameter).OutputCtrlName)
                End Select
            Case ComponentData.objtypesEnum.objtypeHexSummary
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.HexSumOutputParams(Parameter).OutputCtrlName)
                End Select
            Case ComponentData.objtypesEnum.objtypeTankSummary
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.TankSumOutputParams(Parameter).OutputCtrlName)
                End Select
            Case ComponentData.objtypesEnum.objtypeForceSet
                Select Case Parameter
                    Case Else
                        GetDisplayParamString = CommonStrings.StripAvg(ComponentData.ForceSumOutputParams(Parameter).OutputCtrlName)
                End Select
        End Select


    End Function

    ''' <summary>
    ''' Joins caption, comparison, limit and unit into one line; e.g. a pipe limit with MinMax 1,
    ''' Value 150 and Units psia reads as the caption, " &gt;= ", the formatted 150, a space and the
    ''' custom psia label.
    ''' </summary>
    Friend Function GetDisplayString() As String

        GetDisplayString = GetDisplayParamString()

        ' Force sets get no comparison sign, so the caption runs straight into the value.
        If ObjType = ComponentData.objtypesEnum.objtypeForceSet Then
            ' we have no units attached....
        Else
            If MinMax = 0 Then
                GetDisplayString = GetDisplayString & " <= "
            Else
                GetDisplayString = GetDisplayString & " >= "
            End If
        End If


        ' ToSTR formats the raw entered Value, not the converted one.
        GetDisplayString = GetDisplayString & CommonStrings.ToSTR(Value)

        If CommonStrings.UnitsExist(Units) Then
            Dim T As Integer
            ' The unit tables are read with the absolute parameter value, and negative pipe
            ' parameters use the slurry table entry at that index.
            T = System.Math.Abs(Parameter)
            Dim TempCustomUnit As String
            ' Cost report, solver and force set types leave TempCustomUnit as Nothing, which
            ' concatenates as an empty string, so only a trailing space is added.
            Select Case ObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    If Parameter < 0 Then
                        TempCustomUnit = GetCustomDisplayUnit(ComponentData.SlurryOutputParams(T).UnitType, Units)
                    Else
                        TempCustomUnit = GetCustomDisplayUnit(ComponentData.PipeOutputParams(T).UnitType, Units)
                    End If
                Case ComponentData.objtypesEnum.objtypeJct
                    TempCustomUnit = GetCustomDisplayUnit(ComponentData.JctOutputParams(T).UnitType, Units)
                Case ComponentData.objtypesEnum.objtypePumpSummary
                    TempCustomUnit = GetCustomDisplayUnit(ComponentData.PumpSumOutputParams(T).UnitType, Units)
                Case ComponentData.objtypesEnum.objtypeValveSummary
                    TempCustomUnit = GetCustomDisplayUnit(ComponentData.ValveSumOutputParams(T).UnitType, Units)
                Case ComponentData.objtypesEnum.objtypeHexSummary
                    TempCustomUnit = GetCustomDisplayUnit(ComponentData.HexSumOutputParams(T).UnitType, Units)
                Case ComponentData.objtypesEnum.objtypeTankSummary
                    TempCustomUnit = GetCustomDisplayUnit(ComponentData.TankSumOutputParams(T).UnitType, Units)
                Case ComponentData.objtypesEnum.objtypeCostReport
                Case ComponentData.objtypesEnum.objtypeSetSolver
            End Select
            GetDisplayString = GetDisplayString & " " & TempCustomUnit
        End If

    End Function

    ''' <summary>
    ''' Reads the output value of Parameter for one object from the saved results, in this alert's
    ''' own Units, at the given time step. The tag comes from the pipe Number for pipes and the
    ''' junction Number for every other type; the result is 0 when that tag is not in the hit table
    ''' or no output exists.
    ''' </summary>
    Friend Function GetValueThatViolatedDAInUserUnits(ByVal ObjIndex As Integer, Optional ByVal TimeStep As Integer = -1) As Single
        'This function could be used to check or verify against DA values....
        'this may use a different function for checking than the VAlueToCheck variable, but, well....
        'Unless they differ...call this fuction from transient case in run/report manager.... raw data file report...
        'Or have that function call this.....

        With DAHitStatusDict
            Dim Tag As Integer
            If ObjType <> ComponentData.objtypesEnum.objtypePipe Then
                Tag = GlobalDeclarations.JctObj(ObjIndex).Number
            Else
                Tag = GlobalDeclarations.PipeObj(ObjIndex).Number
            End If

            If .ContainsKey(Tag) = False Then
                GetValueThatViolatedDAInUserUnits = 0 'there is no jct DA for this junction
            Else
                If Not ComponentData.OutputData.IsThereOutput Then
                    GetValueThatViolatedDAInUserUnits = 0
                Else
                    Dim TransientOutputWasOpen As Boolean
                    TransientOutputWasOpen = True
                    ' The transient output file is opened only when it was closed, and closed
                    ' again at the end only in that case, so a caller's open file stays open.
                    If GlobalDeclarations.TransOutFile.FileIsOpen = False Then
                        TransientOutputWasOpen = False
                        GlobalDeclarations.TransOutFile.OpenFile(False)
                    End If
                    ' Both arrays are sized so that index ObjIndex exists; the getters fill the
                    ' slot at ObjIndex, and RecordsArray tells the summary getters which record to
                    ' read.
                    Dim RecordsArray(ObjIndex) As Integer
                    RecordsArray(ObjIndex) = ObjIndex
                    Dim Result(ObjIndex) As Double
                    ' Force sets and types not listed match no case and return 0.
                    Select Case ObjType
                        Case ComponentData.objtypesEnum.objtypeJct
                            ' The junction getter receives TimeStep <> 0 as a flag rather than the
                            ' step itself.
                            SolveMod.GetJctOutputVars(Result, Parameter, Units, ObjIndex, True, , TimeStep <> 0, 3, True)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                        Case ComponentData.objtypesEnum.objtypePipe
                            SolveMod.GetPipeOutputVars(Result, Parameter, Units, ObjIndex, , True, TimeStep, False)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                        Case ComponentData.objtypesEnum.objtypePumpSummary
                            SolveMod.GetPumpSumOutputVars(1, RecordsArray, Result, Parameter, Units, ObjIndex, False, True, TimeStep, False)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                        Case ComponentData.objtypesEnum.objtypeHexSummary
                            SolveMod.GetHexSumOutputVars(1, RecordsArray, Result, Parameter, Units, ObjIndex, True, TimeStep, False)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                        Case ComponentData.objtypesEnum.objtypeValveSummary
                            SolveMod.GetValveSumOutputVars(1, RecordsArray, Result, Parameter, Units, ObjIndex, True, TimeStep, False)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                        Case ComponentData.objtypesEnum.objtypeTankSummary
                            SolveMod.GetTankSumOutputVars(1, RecordsArray, Result, Parameter, Units, ObjIndex, True, TimeStep, False)
                            GetValueThatViolatedDAInUserUnits = Result(ObjIndex)
                    End Select
                    If TransientOutputWasOpen = False Then
                        GlobalDeclarations.TransOutFile.CloseFile()
                    End If
                End If
            End If
        End With
    End Function

    '***File I/O Calls and management....
    Friend Function BuildData() As String
        'can call from within another object when we get there......
        Dim SBAllData As New System.Text.StringBuilder
        ' Writes the user fields as Parameter,MinMax,Value,Units, the order ParseData reads them;
        ' e.g. Parameter 12, MinMax 1, Value 150 and Units psia give "12,1,", the written 150,
        ' then ",psia". The hit table is not saved here.
        SBAllData.Append(Parameter.ToString)
        SBAllData.Append("," & MinMax.ToString)
        ' Value passes through CommonNumbers.CDecimalWrite before being appended.
        SBAllData.Append("," & CommonNumbers.CDecimalWrite(Value.ToString))
        SBAllData.Append("," & Units)
        Return SBAllData.ToString
    End Function

    ''' <summary>
    ''' Reads back the four fields BuildData writes, in the same order, through the shared
    ''' model-file readers; ErrFlag carries the result of the numeric reads.
    ''' </summary>
    Friend Sub ParseData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef ErrFlag As Integer)
        Dim TempInteger As Integer
        Dim TempSingle As Single
        Dim TempErrFlag As Integer

        ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, TempInteger, ErrFlag)
        ' Each value lands in a typed temporary first and is then copied into its field.
        Parameter = TempInteger
        ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, TempInteger, ErrFlag)
        MinMax = TempInteger
        ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, TempSingle, ErrFlag)
        Value = TempSingle
        Dim TempString As String
        ' Keeps the flag from before the units read, so a blank units field can be accepted
        ' without error.
        TempErrFlag = ErrFlag
        ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, TempString, ErrFlag, True) 'would like to be able
        'to prevent the blank units....doesn't exist with blank....
        If TempString Is Nothing Then 'issue is that it won't give me an error
            'message
            Units = "None"
            ' Blank or missing units become "None" and the flag is put back to its value from
            ' before the units read.
            ErrFlag = TempErrFlag
        ElseIf TempString.Length = 0 Then
            ' An empty string is handled the same way as a missing one.
            Units = "None"
            ErrFlag = TempErrFlag
        Else
            ' A non-empty units string is kept as read, with ErrFlag left as the string reader set
            ' it.
            Units = TempString
        End If
    End Sub

    ''' <summary>
    ''' Prints each tag, its object index and converted limit, plus hit time and station for hit
    ''' entries; Debug.Print output appears only in debug builds.
    ''' </summary>
    Friend Sub dbgPrintAllHitStatus()
        Dim HitRecord As DAObjHitStruct
        For Each Tag As Integer In DAHitStatusDict.Keys
            HitRecord = DAHitStatusDict(Tag)
            Debug.Print(vbTab & vbTab & vbTab & "-> Tag = " & Tag.ToString & "(" & HitRecord.ObjIndex & "), Check param = " & HitRecord.ParameterConvertedForChecking.ToString)
            If HitRecord.DAHitStatus = True Then
                Debug.Print(vbTab & vbTab & vbTab & vbTab & "** Hit = " & HitRecord.DAHitStatus.ToString & ", t=" & HitRecord.DAHitTimeStep.ToString & ", st=" & HitRecord.DAHitStation.ToString)
            Else
                Debug.Print(vbTab & vbTab & vbTab & vbTab & "** NOT Hit")
            End If
        Next Tag
    End Sub

    Friend Sub GetOutputDisplayStrings_DEAD(ByRef CheckObjectType As ComponentData.objtypesEnum, ByRef NumItemsInHitString As Integer, ByRef HitDispString() As String)
    End Sub

    'number of records per DA is 3N + 3 where N is the number of items in the hit list...
    Friend Function GetTotalDAOutputRecords() As Integer
        ' Three records per entry plus three header records; e.g. 4 entries give 4 × 3 + 3 = 15,
        ' matching what GetOutFileRecArray writes.
        Dim TotalRecords As Integer = DAHitStatusDict.Count
        TotalRecords = TotalRecords * 3
        TotalRecords = TotalRecords + 3
        Return TotalRecords
    End Function

    'Pipe has now been handled separately, even though the pipe code is currently the same
    Friend Sub GetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer, ByRef TempCount As Integer)
        Dim HitRecord As DAObjHitStruct
        Try
            '********' I need to write out a single record per DA Set with the tag for that number of object hits, whatever that is...
            TempCount += 1
            ' Block layout after the caller's TempCount is Parameter, object type, entry count,
            ' then tag, time step and station for each entry. E.g. starting at 10 with two
            ' entries, 11 holds Parameter, 12 the type, 13 the count 2, 14–16 the first entry and
            ' 17–19 the second, leaving TempCount at 19.
            OutFileRecs(TempCount) = Parameter
            TempCount += 1
            ' The object type slot is reserved now and filled after the loop.
            Dim ObjTypeCounterPosition As Integer = TempCount
            TempCount += 1
            OutFileRecs(TempCount) = DAHitStatusDict.Count
            For Each Tag As Integer In DAHitStatusDict.Keys
                HitRecord = DAHitStatusDict(Tag)
                TempCount += 1
                OutFileRecs(TempCount) = Tag 'aready have this one
                ' Unhit entries write -1 for both time and station.
                If HitRecord.DAHitStatus = True Then
                    TempCount += 1
                    OutFileRecs(TempCount) = HitRecord.DAHitTimeStep
                    TempCount += 1
                    OutFileRecs(TempCount) = HitRecord.DAHitStation
                Else
                    TempCount += 1
                    OutFileRecs(TempCount) = -1
                    TempCount += 1
                    OutFileRecs(TempCount) = -1
                End If
            Next Tag
            ' Takes the type from the last entry visited; with an empty table HitRecord is the
            ' default structure, so the slot gets the enum's zero value. A write past the end of
            ' OutFileRecs throws, and the empty Catch stops the block there.
            OutFileRecs(ObjTypeCounterPosition) = HitRecord.ObjType
        Catch
        End Try
    End Sub

    'Again, pipe is now being handled here.
    'I believe that we save the DA's systemwide, but reset them for every object after executing a steady state run....
    'And then determine whether objects hit at particular time in transient output or single itme in steady output.....
    Friend Sub SetOutFileRecArray(ByRef NumRecords As Integer, ByRef OutFileRecs() As Integer, ByRef ReadNumNumRecsPerObj As Integer, ByRef CurrentRecord As Integer)
        Dim HitRecord As DAObjHitStruct
        Try
            ' Reads one block written by GetOutFileRecArray, starting with the entry count at
            ' CurrentRecord + 1, so on entry CurrentRecord must point at the object type record.
            CurrentRecord = CurrentRecord + 1 'update this once...?
            Dim ThisItemNumHits As Integer = OutFileRecs(CurrentRecord)
            Dim TempTag As Integer
            Dim TempHitOccurrTime As Long
            For I As Integer = 1 To ThisItemNumHits
                'PROBABLY A BAD APPROACH, BUT I THINK I NEED TO CHECK THAT THE TAG IS AT LEAST IN THE LIST.....am not doing this....
                CurrentRecord = CurrentRecord + 1
                TempTag = OutFileRecs(CurrentRecord)
                ' Only tags already in the table, from a prior ResetAllDAHitStatus, take the saved
                ' status; the rest are skipped.
                If DAHitStatusDict.ContainsKey(TempTag) = True Then
                    HitRecord = DAHitStatusDict(TempTag)
                    'for hit record time step
                    CurrentRecord = CurrentRecord + 1
                    ' A time step of 0 or more restores the hit; a negative one, as written for
                    ' unhit entries, clears it with time and station set to 0 rather than -1.
                    TempHitOccurrTime = OutFileRecs(CurrentRecord)
                    'this just means that for method reasons, only one DA criteria is hit when we get to these object
                    'not an indication that this is a bug.....in this case just reset the object hit status....
                    If TempHitOccurrTime >= 0 Then
                        HitRecord.DAHitStatus = True
                        HitRecord.DAHitTimeStep = TempHitOccurrTime
                        CurrentRecord = CurrentRecord + 1
                        HitRecord.DAHitStation = OutFileRecs(CurrentRecord)
                    Else
                        HitRecord.DAHitStatus = False
                        HitRecord.DAHitTimeStep = 0
                        ' The station record is still stepped over so the next tag is read from
                        ' the right position.
                        CurrentRecord = CurrentRecord + 1
                        HitRecord.DAHitStation = 0
                    End If
                    DAHitStatusDict.Remove(TempTag)
                    DAHitStatusDict.Add(TempTag, HitRecord)
                Else
                    'read past data - pipe is in
                    'pipe is in.....bug fixed
                    CurrentRecord = CurrentRecord + 1
                    CurrentRecord = CurrentRecord + 1
                End If
            Next I
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Posts one message per hit entry to the global message manager. The list carries the caption,
    ''' the limit with units, object number and name, station or Inlet/Outlet, the formatted hit
    ''' time, the time step, the violating value and this set's ID. The message type depends on
    ''' object type and MinMax.
    ''' </summary>
    Friend Sub AddDAHitsToMessageManager()
        Dim HitRecord As DAObjHitStruct
        Dim TimeString As String
        'JUNCTION NUMBERS ARE ZERO BASE IN MODEL FILE, NOT IN THE DICTIONARY....
        Dim LocalNodeNumber As Integer
        Dim LocalStationString As String

        For Each Tag As Integer In DAHitStatusDict.Keys
            HitRecord = DAHitStatusDict(Tag)
            If HitRecord.DAHitStatus = True Then
                Dim ParameterList As New List(Of String)
                'with the wonders of new methods.....things magically come together....
                'this was done a long time ago, but with A LOT of common code that I had to write earlier....
                ParameterList.Add(GetDisplayParamString())
                If CommonStrings.UnitsExist(Units) Then
                    ' Uses Value.ToString here, not the ToSTR formatting of GetDisplayString.
                    TimeString = Value.ToString & " " & Units
                Else
                    TimeString = Value.ToString
                End If
                ParameterList.Add(TimeString)
                Dim NewMessType As MessageMgr.messageTypeEnum

                'List befor passing to the message manager should have:
                'Parameterized output name, comparison/value string, object name, hit location and/or time
                Select Case Me.ObjType
                    Case ComponentData.objtypesEnum.objtypePipe
                        '2 entries - hit, ambient....
                        ParameterList.Add(GlobalDeclarations.PipeObj(HitRecord.ObjIndex).NumberAndName(False, 1, True))
                        ' Pipes report the station number itself.
                        ParameterList.Add(HitRecord.DAHitStation.ToString)
                        If Me.MinMax = 0 Then
                            NewMessType = MessageMgr.messageTypeEnum.DAPipeMinWH
                        Else
                            NewMessType = MessageMgr.messageTypeEnum.DAPipeMaxWH
                        End If
                        LocalNodeNumber = GlobalDeclarations.PipeObj(HitRecord.ObjIndex).Number
                    Case ComponentData.objtypesEnum.objtypeJct
                        '2 entries - hit, ambient....
                        ParameterList.Add(GlobalDeclarations.JctObj(HitRecord.ObjIndex).NumberAndName(False, 1, True))
                        If Me.MinMax = 0 Then
                            ' Junction stations are reported as Inlet for 0 and Outlet for any
                            ' other value.
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            NewMessType = MessageMgr.messageTypeEnum.DAGenJctMinWH
                        Else
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            NewMessType = MessageMgr.messageTypeEnum.DAGenJctMaxWH
                        End If
                        LocalNodeNumber = GlobalDeclarations.JctObj(HitRecord.ObjIndex).Number
                    Case ComponentData.objtypesEnum.objtypePumpSummary
                        ParameterList.Add(GlobalDeclarations.JctObj(HitRecord.ObjIndex).NumberAndName(False, 1, True))
                        If Me.MinMax = 0 Then
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            ' Within this case ObjType is pump summary, so the pump message types
                            ' are the ones chosen.
                            If Me.ObjType = ComponentData.objtypesEnum.objtypePumpSummary Then
                                NewMessType = MessageMgr.messageTypeEnum.DAPumpMinWH
                            Else
                                NewMessType = MessageMgr.messageTypeEnum.DAValveMinWH
                            End If
                        Else
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            If Me.ObjType = ComponentData.objtypesEnum.objtypePumpSummary Then
                                NewMessType = MessageMgr.messageTypeEnum.DAPumpMaxWH
                            Else
                                NewMessType = MessageMgr.messageTypeEnum.DAValveMaxWH
                            End If
                        End If
                        LocalNodeNumber = GlobalDeclarations.JctObj(HitRecord.ObjIndex).Number
                    Case ComponentData.objtypesEnum.objtypeValveSummary

                        ParameterList.Add(GlobalDeclarations.JctObj(HitRecord.ObjIndex).NumberAndName(False, 1, True))
                        If Me.MinMax = 0 Then
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            ' Within this case ObjType is valve summary, so the valve message
                            ' types are the ones chosen.
                            If Me.ObjType = ComponentData.objtypesEnum.objtypePumpSummary Then
                                NewMessType = MessageMgr.messageTypeEnum.DAPumpMinWH
                            Else
                                NewMessType = MessageMgr.messageTypeEnum.DAValveMinWH
                            End If
                        Else
                            If HitRecord.DAHitStation = 0 Then
                                ParameterList.Add("Inlet")
                            Else
                                ParameterList.Add("Outlet")
                            End If
                            If Me.ObjType = ComponentData.objtypesEnum.objtypePumpSummary Then
                                NewMessType = MessageMgr.messageTypeEnum.DAPumpMaxWH
                            Else
                                NewMessType = MessageMgr.messageTypeEnum.DAValveMaxWH
                            End If
                        End If
                        LocalNodeNumber = GlobalDeclarations.JctObj(HitRecord.ObjIndex).Number
                End Select
                'add actual time, val violating, obj num, cond num - as many as possible....
                Dim ActualTime As Single
                ' Hit time is the start time plus the step times the section time step in seconds,
                ' then converted to the transient time units; e.g. start 0, step 40 and time step
                ' 0.005 give 0.2 s, which a unit factor of 1000 would show as 200.
                ActualTime = CSng(ComponentData.TransientControl.StartTime + HitRecord.DAHitTimeStep * ComponentData.SectioningData.TimeStep)
                ActualTime = Units_Mod.Convert_From_seconds(ComponentData.TransientControl.TimeUnits) * ActualTime 'regardless of current time does to the correct units....
                ' The time is formatted to the output digit setting, followed by its unit name,
                ' and wrapped by AddParen.
                LocalStationString = CommonStrings.AddParen(CommonNumbers.FormattedNumber(ActualTime, ActualTime, ActualTime, ComponentData.OutputData.Digits) & " " & ComponentData.TransientControl.TimeUnits, False)
                ParameterList.Add(LocalStationString)
                ParameterList.Add(HitRecord.DAHitTimeStep)
                ParameterList.Add(HitRecord.TransientViolatingValue)
                ParameterList.Add(GetMyID())
                ' LocalNodeNumber is the object's Number, handed to the manager alongside the
                ' list.
                GlobalDeclarations.MessageManager.addMessage(NewMessType, ParameterList, LocalNodeNumber)
            End If
        Next Tag

        'using tags where possible not location index
    End Sub

    ''' <summary>
    ''' Finds the set whose first DesignAlertParam is this exact instance, by reference, and returns
    ''' its DASetID; with no match the loop ends and the function returns 0.
    ''' </summary>
    Private Function GetMyID() As Integer
        For N As Integer = 1 To ComponentData.DesignAlertMgr.NumDesignAlertSets
            If ComponentData.DesignAlertMgr.DesignAlertSet(N).DesignAlertParam(1) Is Me Then
                Return ComponentData.DesignAlertMgr.DesignAlertSet(N).DASetID
            End If
        Next
    End Function

    ''' <summary>
    ''' Compares only the five user-defined fields, ignoring the hit table, so alerts with different
    ''' hit histories still match; Value is compared as an exact Single.
    ''' </summary>
    Friend Function IsEquivalentTo(ByVal OtherDA As DesignAlert) As Boolean
        If ObjType <> OtherDA.ObjType Then Return False
        If Parameter <> OtherDA.Parameter Then Return False
        If MinMax <> OtherDA.MinMax Then Return False
        If Value <> OtherDA.Value Then Return False
        If Units <> OtherDA.Units Then Return False
        Return True
    End Function

End Class
