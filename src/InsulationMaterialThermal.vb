' Builds a table of the wall and insulation materials whose conductivity the pipes take from a
' library, then evaluates conductivity, density or specific heat for a table entry at a given
' temperature. SetupObj walks every pipe that uses a convection, heat-flux, heat-trace or buried
' model. For each applied resistance layer it either stores a constant conductivity on the pipe or
' registers the named material and stores that material's table index on the pipe. AddItem appends
' one entry to all the parallel arrays and copies its curve-fit constants or raw data set from the
' pipe material list or the custom insulation list. SetupObj must run before Conductivity, Density
' or SpecificHeat are called with those indexes.
Option Strict Off
Option Explicit On
Friend Class InsulationMaterialThermal
	
	
	''' <summary>
	''' Mirrors the integer source codes passed to AddItem and ConductivitySourceIndex: 0 means a
	''' pipe material and 1 means an insulation.
	''' </summary>
	Private Enum condSourceEnum
		condSourcePipe = 0
		condSourceInsulation = 1
	End Enum
	
	''' <summary>
	''' Holds the count of registered entries and is also the upper bound of every parallel array
	''' below. Entries are 1-based, so slot 0 is never filled.
	''' </summary>
	Private mvarNumMaterials As Integer
	Private mvarConductivityCurveFitType() As Integer
	Private mvarDensityCurveFitType() As Integer
	Private mvarSpecificHeatCurveFitType() As Integer
	Private mvarNumConductivityCurveFitConsts() As Integer
	Private mvarNumDensityCurveFitConsts() As Integer
	Private mvarNumSpecificHeatCurveFitConsts() As Integer
	''' <summary>
	''' The first dimension is the power of temperature, from 0 to 4, so a fit can hold up to five
	''' terms. The second dimension is the entry index.
	''' </summary>
	Private mvarConductivityCurveFitConstant(,) As Single
	Private mvarDensityCurveFitConstant(,) As Single
	Private mvarSpecificHeatCurveFitConstant(,) As Single
	Private mvarMaterialType() As Integer
	Private mvarDatabaseObjectName() As String
	''' <summary>
	''' Gives the units of the material's own temperature data, so the solver temperature can be
	''' converted before a fit is evaluated.
	''' </summary>
	Private mvarNativeTemperatureUnitsIndex() As Integer
	''' <summary>
	''' These are used instead of the constants when the entry's curve-fit type is 2.
	''' </summary>
	Private RawDataConductivity() As RawDataSet
	Private RawDataDensity() As RawDataSet
	Private RawDataSpecificHeat() As RawDataSet
	
	''' <summary>
	''' Set True at the start of SetupObj and cleared when a conductivity curve fit has no
	''' recognized units.
	''' </summary>
	Friend AllDataOK As Boolean
	
	Friend Sub SetupObj()
		
		
		Dim i As Integer 'Pipe index
		Dim MatName As String
		Dim cndx As Integer 'conductivity index
		Dim J As Integer
		Dim procIndexMat As Integer
		Dim ProcIndexSize As Integer
		Dim pTypeIndex As Integer
		Dim dsn As Integer
		
		AllDataOK = True
		With PipeObj
			
			' Restarting the count at 0 makes the next AddItem use a plain ReDim, so a repeated
			' SetupObj rebuilds the table rather than appending to it.
			mvarNumMaterials = 0
			For i = 1 To MaxPipeIndex
                With PipeObj(i)
                    ' Only these four models use layer conductivities. Pipes with any other model
                    ' are left untouched.
                    If .HeatTransferModel = HT.Convection Or .HeatTransferModel = HT.Convection_HeatFlux Or .HeatTransferModel = HT.Convection_HeatTrace Or .HeatTransferModel = HT.BuriedPipe Then
                        ' If the pipe's conductivity units are not recognized, the pipe is
                        ' switched to Adiabatic (see the Else branch) rather than run with
                        ' unconverted values.
                        If UnitsExist(.ConductivityUnits) Then
                            ' Layer 2 is the pipe wall. Source 0 is a value entered on the pipe,
                            ' and source 1 takes the pipe's own Material from the pipe material
                            ' list.
                            With .HTResistance(2)
                                If .Applied Then
                                    Select Case .ConductivitySourceType
                                        Case 0
                                            PipeObj(i).WallConductivityConstantData(2) = .Conductivity * Convert_To_Btu_p_hr_ft_R(PipeObj(i).ConductivityUnits)
                                        Case 1
                                            ' A value of -1 means there is no constant and the
                                            ' conductivity comes from WallConductivityIndex.
                                            ' Layers that are not applied also get -1.
                                            PipeObj(i).WallConductivityConstantData(2) = -1
                                            MatName = PipeObj(i).Material
                                            ' Looks up the material first so that pipes sharing a
                                            ' material share one entry. On a miss (0), AddItem
                                            ' appends the entry at position mvarNumMaterials. For
                                            ' example, the first steel pipe adds entry 1, and a
                                            ' second steel pipe finds entry 1 again.
                                            cndx = ConductivitySourceIndex(MatName, 0)
                                            If cndx = 0 Then
                                                AddItem(MatName, 0)
                                                cndx = mvarNumMaterials
                                            End If
                                            PipeObj(i).WallConductivityIndex(2) = cndx
                                        Case 2
                                            'Not expected
                                    End Select
                                Else
                                    PipeObj(i).WallConductivityConstantData(2) = -1
                                End If
                            End With

                            ' Layers 3 to 5 are insulation layers, all registered with source type
                            ' 1. Source 1 goes through the pipe library's insulation data sets,
                            ' and source 2 uses the solver source name directly.
                            For J = 3 To 5
                                With .HTResistance(J)
                                    If .Applied Then
                                        Select Case .ConductivitySourceType
                                            Case 0
                                                PipeObj(i).WallConductivityConstantData(J) = .Conductivity * Convert_To_Btu_p_hr_ft_R(PipeObj(i).ConductivityUnits)
                                            Case 1
                                                PipeObj(i).WallConductivityConstantData(J) = -1
                                                MatName = .SolverConductivitySourceName
                                                'IT IS POSSIBLE THAT THE PIPE LIBRARY HAS BEEN CHANGED SO THAT THE MATERIAL NO LONGER EXISTS FOR THIS PIPE
                                                'OR MATERIAL HAS BEEN DELETED. IN THAT CASE, ADIABATIC WILL ALSO BE USED
                                                With PipeObj(i)
                                                    ' All three indexes must be positive for the library
                                                    ' lookup. Otherwise MatName stays as the solver
                                                    ' source name.
                                                    GetPipeMST(.Material, .Size, .MaterialType, procIndexMat, ProcIndexSize, pTypeIndex)
                                                End With
                                                If procIndexMat > 0 And ProcIndexSize > 0 And pTypeIndex > 0 Then
                                                    With PipeMaterialList(procIndexMat).PipeSize(ProcIndexSize).PipeType(pTypeIndex)
                                                        'Get rid of the source
                                                        dsn = .InsulationDataSetIndex(MatName, -1, True)
                                                        MatName = .InsulationDescription(dsn)
                                                    End With
                                                End If
                                                ' The search uses type 1, so a pipe material and an
                                                ' insulation with the same name get separate
                                                ' entries.
                                                cndx = ConductivitySourceIndex(MatName, 1)
                                                If cndx = 0 Then
                                                    AddItem(MatName, 1)
                                                    cndx = mvarNumMaterials
                                                End If
                                                PipeObj(i).WallConductivityIndex(J) = cndx
                                            Case 2
                                                PipeObj(i).WallConductivityConstantData(J) = -1
                                                MatName = .SolverConductivitySourceName
                                                cndx = ConductivitySourceIndex(MatName, 1)
                                                If cndx = 0 Then
                                                    AddItem(MatName, 1)
                                                    cndx = mvarNumMaterials
                                                End If
                                                PipeObj(i).WallConductivityIndex(J) = cndx
                                        End Select
                                    Else
                                        PipeObj(i).WallConductivityConstantData(J) = -1
                                    End If
                                End With
                            Next
                        Else
                            .HeatTransferModel = HT.Adiabatic
                        End If
                    End If
                End With
            Next i

        End With
	End Sub
	
	''' <summary>
	''' Performs a linear search that needs both the source type and the name to match. It returns
	''' the first matching index, or 0 when nothing matches, because the function result starts at
	''' 0.
	''' </summary>
	Private Function ConductivitySourceIndex(ByRef DBName As String, ByRef condSource As Integer) As Integer
		'This same function should be in InsulationMaterial object etc...
		
		Dim i As Integer
		
		For i = 1 To mvarNumMaterials
			If mvarMaterialType(i) = condSource And mvarDatabaseObjectName(i) = DBName Then
				ConductivitySourceIndex = i
				Exit For
			End If
		Next 
		
	End Function
	
	''' <summary>
	''' Appends one entry and grows every parallel array to the new count, so all the arrays keep
	''' the same upper bound. Only conductivity data is filled here.
	''' </summary>
	Private Sub AddItem(ByRef conductivityName As String, ByRef condSource As Integer)
		Dim DBIndex As Integer 'index of material in database
		Dim i As Integer
		Dim endKey As String
		
		mvarNumMaterials = mvarNumMaterials + 1
		
		'Re-dimension the arrays
		If mvarNumMaterials = 1 Then
			ReDim mvarConductivityCurveFitType(mvarNumMaterials)
			ReDim mvarDensityCurveFitType(mvarNumMaterials)
			ReDim mvarSpecificHeatCurveFitType(mvarNumMaterials)
			ReDim mvarNumConductivityCurveFitConsts(mvarNumMaterials)
			ReDim mvarNumDensityCurveFitConsts(mvarNumMaterials)
			ReDim mvarNumSpecificHeatCurveFitConsts(mvarNumMaterials)
			ReDim mvarConductivityCurveFitConstant(4, mvarNumMaterials)
			ReDim mvarDensityCurveFitConstant(4, mvarNumMaterials)
			ReDim mvarSpecificHeatCurveFitConstant(4, mvarNumMaterials)
			ReDim mvarMaterialType(mvarNumMaterials)
			ReDim mvarDatabaseObjectName(mvarNumMaterials)
			ReDim mvarNativeTemperatureUnitsIndex(mvarNumMaterials)
			ReDim RawDataConductivity(mvarNumMaterials)
			ReDim RawDataDensity(mvarNumMaterials)
			ReDim RawDataSpecificHeat(mvarNumMaterials)
		Else
			ReDim Preserve mvarConductivityCurveFitType(mvarNumMaterials)
			ReDim Preserve mvarDensityCurveFitType(mvarNumMaterials)
			ReDim Preserve mvarSpecificHeatCurveFitType(mvarNumMaterials)
			ReDim Preserve mvarNumConductivityCurveFitConsts(mvarNumMaterials)
			ReDim Preserve mvarNumDensityCurveFitConsts(mvarNumMaterials)
			ReDim Preserve mvarNumSpecificHeatCurveFitConsts(mvarNumMaterials)
			ReDim Preserve mvarConductivityCurveFitConstant(4, mvarNumMaterials)
			ReDim Preserve mvarDensityCurveFitConstant(4, mvarNumMaterials)
			ReDim Preserve mvarSpecificHeatCurveFitConstant(4, mvarNumMaterials)
			ReDim Preserve mvarMaterialType(mvarNumMaterials)
			ReDim Preserve mvarDatabaseObjectName(mvarNumMaterials)
			ReDim Preserve mvarNativeTemperatureUnitsIndex(mvarNumMaterials)
			ReDim Preserve RawDataConductivity(mvarNumMaterials)
			ReDim Preserve RawDataDensity(mvarNumMaterials)
			ReDim Preserve RawDataSpecificHeat(mvarNumMaterials)
		End If
		
		mvarMaterialType(mvarNumMaterials) = condSource
		
		Select Case condSource
			Case 0 'Pipe
				' If the name is not in the pipe material list, the new entry keeps an empty name
				' and fit type 0. Conductivity then evaluates that entry to 0, and a later search
				' will not find it by that name.
				DBIndex = GetMatNameIndex(conductivityName)
				If DBIndex > 0 Then
                    With PipeMaterialList(DBIndex)
                        mvarDatabaseObjectName(mvarNumMaterials) = .Name
                        ' Property index 1 holds conductivity in the library's CurveFitType,
                        ' NumCurveFitConsts, PropertyUnits and CurveFitConstant arrays.
                        mvarConductivityCurveFitType(mvarNumMaterials) = .CurveFitType(1)
                        mvarNativeTemperatureUnitsIndex(mvarNumMaterials) = SolveMod.GetTemperatureUnitsIndex(.TemperatureUnits)
                        Select Case mvarConductivityCurveFitType(mvarNumMaterials)
                            Case 1
                                mvarNumConductivityCurveFitConsts(mvarNumMaterials) = .NumCurveFitConsts(1)
                                If UnitsExist(.PropertyUnits(1)) Then
                                    For i = 1 To mvarNumConductivityCurveFitConsts(mvarNumMaterials)
                                        ' Constant i-1 multiplies T^(i-1), and each constant is
                                        ' scaled into Btu/hr-ft-R. For example, two constants a0
                                        ' and a1 give k = a0 + a1*T.
                                        mvarConductivityCurveFitConstant(i - 1, mvarNumMaterials) = Convert_To_Btu_p_hr_ft_R(.PropertyUnits(1)) * .CurveFitConstant(1, i - 1)
                                    Next
                                Else
                                    ' Without recognized units, the user is warned, AllDataOK is
                                    ' cleared and the constants are zeroed. The entry then
                                    ' evaluates to 0 conductivity.
                                    AllDataOK = False
                                    endKey = "No thermal conductivity data exists for the " & .Name & " pipe material. Without this data, the heat transfer calculations will not be accurate. Please enter the appropriate values in the Pipe Material Library or in the pipes directly."
                                    ShowMessage(endKey, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                    For i = 1 To mvarNumConductivityCurveFitConsts(mvarNumMaterials)
                                        mvarConductivityCurveFitConstant(i - 1, mvarNumMaterials) = 0
                                    Next
                                End If
                            Case 2
                                ' The raw data set is prepared in solver units now, so that
                                ' Conductivity only interpolates at evaluation time.
                                RawDataConductivity(mvarNumMaterials) = .RawDataSet
                                RawDataConductivity(mvarNumMaterials).SetupArraysInSolverUnits( _
                                    -1, -1, -1, False, -1)
                        End Select
                    End With
                End If
            Case 1 'Insulation

                With CustomInsulationObj
                    Dim ObjIndex As Integer
                    ' The scan has no Exit For, so if several custom insulations share the name,
                    ' the last one wins. If none match, the entry stays empty with fit type 0.
                    For ObjIndex = 1 To NumCustomInsulations
                        With CustomInsulationObj(ObjIndex)
                            If conductivityName = .Name Then
                                
                                mvarDatabaseObjectName(mvarNumMaterials) = .Name
                                mvarConductivityCurveFitType(mvarNumMaterials) = .CurveFitType(1)
                                mvarNativeTemperatureUnitsIndex(mvarNumMaterials) = SolveMod.GetTemperatureUnitsIndex(.TemperatureUnits)
                                Select Case mvarConductivityCurveFitType(mvarNumMaterials)
                                    Case 1
                                        mvarNumConductivityCurveFitConsts(mvarNumMaterials) = .NumCurveFitConsts(1)
                                        If UnitsExist(.PropertyUnits(1)) Then
                                            For i = 1 To mvarNumConductivityCurveFitConsts(mvarNumMaterials)
                                                mvarConductivityCurveFitConstant(i - 1, mvarNumMaterials) = Convert_To_Btu_p_hr_ft_R(.PropertyUnits(1)) * .CurveFitConstant(1, i - 1)
                                            Next
                                        Else
                                            AllDataOK = False
                                            endKey = "No thermal conductivity data exists for the " & .Name & " insulation material. Without this data, the heat transfer calculations will not be accurate. Please enter the appropriate values in the Insulation Material Library or in the pipes directly."
                                            ShowMessage(endKey, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                                            For i = 1 To mvarNumConductivityCurveFitConsts(mvarNumMaterials)
                                                mvarConductivityCurveFitConstant(i - 1, mvarNumMaterials) = 0
                                            Next
                                        End If
                                    Case 2
                                        RawDataConductivity(mvarNumMaterials) = .RawDataSet
                                        RawDataConductivity(mvarNumMaterials).SetupArraysInSolverUnits( _
                                            -1, -1, -1, False, -1)
                                End Select
                                
                            End If
                        End With
                    Next 
                End With
        End Select
		
	End Sub
	
	''' <summary>
	''' Converts the temperature to the material's units, then evaluates either the polynomial or
	''' the interpolated data. Index must lie between 1 and mvarNumMaterials. The Single result is
	''' returned boxed as an Object.
	''' </summary>
	Friend Function Conductivity(ByRef Index As Integer, ByRef Temperature As Single) As Object 'used to be Single
		Dim i As Integer
		Dim Temp As Single
		Temp = GetTemperatureForProperty(Temperature, mvarNativeTemperatureUnitsIndex(Index))
		Dim Value As Single
		
		Select Case mvarConductivityCurveFitType(Index)
			Case 1 'Single equation
				Value = 0
				For i = 1 To mvarNumConductivityCurveFitConsts(Index)
                ' Because Temp^0 is 1, the first constant is the intercept. For example, constants
                ' 0.02 and 0.0001 at Temp 100 give 0.02 + 0.01 = 0.03.
                Value = Value + mvarConductivityCurveFitConstant(i - 1, Index) * Temp ^ (i - 1)
				Next 
			Case 2 'Interpolation to a  data set
				Value = RawDataConductivity(Index).GetInterpolatedValueSolverUnits(Temp, 1, True, 0, False, False, False)
		End Select
		
		' Negative and zero results are clamped to 0. Fit types other than 1 or 2 leave Value at
		' 0, so they also return 0.
		If Value > 0 Then
			Return Value
		Else
			Return 0
		End If
		
	End Function
	
	''' <summary>
	''' Works like Conductivity, with an extra fit type 0 that returns the first constant with no
	''' temperature dependence.
	''' </summary>
	Friend Function Density(ByRef Index As Integer, ByRef Temperature As Single) As Object 'used to be single
		Dim i As Integer
		Dim Temp As Single
		Temp = GetTemperatureForProperty(Temperature, mvarNativeTemperatureUnitsIndex(Index))
		Dim Value As Single
		
		Select Case mvarDensityCurveFitType(Index)
			Case 0
				' Fit type 0 ignores Temp, so the density is the same at every temperature.
				Value = mvarDensityCurveFitConstant(0, Index)
			Case 1 'Single equation
				Value = 0
				For i = 1 To mvarNumDensityCurveFitConsts(Index)
                Value = Value + mvarDensityCurveFitConstant(i - 1, Index) * Temp ^ (i - 1)
				Next 
			Case 2 'Interpolation to a  data set
				' The raw data set is interpolated at the converted temperature, with the same
				' arguments Conductivity uses.
				Value = RawDataDensity(Index).GetInterpolatedValueSolverUnits(Temp, 1, True, 0, False, False, False)
		End Select
		
		' Results at or below zero are returned as 0, so callers never receive a negative density.
		If Value > 0 Then
			Return Value
		Else
			Return 0
		End If
		
	End Function
	
	''' <summary>
	''' Evaluates specific heat the same way Conductivity evaluates conductivity: a polynomial for
	''' type 1, interpolation for type 2, and 0 otherwise or when the result is not positive.
	''' </summary>
	Friend Function SpecificHeat(ByRef Index As Integer, ByRef Temperature As Single) As Object 'used to be single
        
		Dim i As Integer
		Dim Temp As Single
		Temp = GetTemperatureForProperty(Temperature, mvarNativeTemperatureUnitsIndex(Index))
		Dim Value As Single
		
		Select Case mvarSpecificHeatCurveFitType(Index)
			Case 1 'Single equation
				Value = 0
				' The number of terms comes from mvarNumSpecificHeatCurveFitConsts, and constant
				' i-1 multiplies Temp^(i-1), as in the other two properties.
				For i = 1 To mvarNumSpecificHeatCurveFitConsts(Index)
                Value = Value + mvarSpecificHeatCurveFitConstant(i - 1, Index) * Temp ^ (i - 1)
				Next 
			Case 2 'Interpolation to a  data set
				Value = RawDataSpecificHeat(Index).GetInterpolatedValueSolverUnits(Temp, 1, True, 0, False, False, False)
		End Select
		
		If Value > 0 Then
			Return Value
		Else
			Return 0
		End If
		
	End Function
	
	''' <summary>
	''' Releases each raw data set and then the arrays themselves. In EXE mode, errors are
	''' suppressed so teardown can continue.
	''' </summary>
	Private Sub Class_Terminate_Renamed()
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim Index As Integer
		' With mvarNumMaterials at 0 this loop does nothing, so only the array references below
		' are cleared.
		For Index = 1 To mvarNumMaterials
			RawDataConductivity(Index) = Nothing
			RawDataDensity(Index) = Nothing
			RawDataSpecificHeat(Index) = Nothing
		Next 
		RawDataConductivity = Nothing
		RawDataDensity = Nothing
		RawDataSpecificHeat = Nothing
		
	End Sub
End Class
