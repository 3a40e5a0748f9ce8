' Copies one check valve's settings from another junction, checks its pipe connections and user
' inputs, and moves GSC values between the solver and the user fields. CopyJctTypeFrom holds
' LoadFlag True while it assigns fields, then recalculates the base area and restores the caller's
' flag. Both check functions append to the shared arrays mvarPropDefString and mvarPropDefStatus:
' each check raises mvarNumPropDefs by one, writes a label there and records 1 for pass or 0 for
' fail. The GSC parameters 0 (loss value) and 1 (restricted area) link the last three methods:
' values pushed to the solver can be read back in user units and swapped into the user fields, and
' then restored from a saved copy.
Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Partial Friend Class CheckValve

	'the following variables are saved in the network file -------------------------

	'the following variables are not saved in the network file --------------------
	'the following variables are for Swing Check type --------------------

	'the following variables are for Translating Disk type checkvalves ---------------------

	'disk weight

	'disk area

	'distance traveled to fully open/close check valve

	'spring constant

	'spring force when valve is closed


	'the following variables are used for transient operation


	'the following variables are used in the deceleration function to determine Cd vs. Theta

	'the following variables are used in the deceleration function for a check valve that is
	' modeled by Cd(throat exposure/base area ratio)

	Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Int32 = 0)
		'This function copies the data contained in JctTypeObject
		'from jct number copyJct to jct number jctObjNum

		Dim J As Int32
		Dim Objnum As Int32
		Dim Temp_LoadFlag As Boolean
		Dim RawDataObjectRef As RawDataSet

		' When EXE_Mode is set, a runtime error in any copy step is skipped and the copy goes on
		' with the next assignment; otherwise errors propagate to the caller.
		If EXE_Mode Then On Error Resume Next

		' The caller's LoadFlag is saved here and put back at the end, so a copy made during a
		' file load leaves the flag as it found it.
		Temp_LoadFlag = LoadFlag
		LoadFlag = True

		Objnum = OtherJct.JctType
		' Only a source junction whose JctType is 10 is copied; for any other type no field
		' changes, though the base area is still recalculated below.
		If Objnum = 10 Then
			With OtherJct.JCheckValve
				' CopyLevel 6 copies only the pressure and flow units, the curve fit and the
				' reference density; every other level, including the default 0, takes the full
				' copy in the Else branch.
				If CopyLevel = 6 Then


					'if pressure and flow units set at Group Level (6) , ONLY copy pressure and flow info
					'Remaining 'stuff' dealt with by other CopyLevels
					PressureType = .PressureType
					PressureUnits = .PressureUnits
					FlowType = .FlowType
					FlowUnits = .FlowUnits
					MaxGraphX = .MaxGraphX
					CurveFitType = .CurveFitType
					NumCurveFitConsts = .NumCurveFitConsts
					' Only the first NumCurveFitConsts entries are copied; with a count of zero
					' the loop does nothing, and slots past the count keep their old values.
					For J = 0 To NumCurveFitConsts - 1
						mvarCurveFitConstant(J) = .CurveFitConstant(J)
					Next J
					RefDensityType = .RefDensityType
					RefDensityUserValue = .RefDensityUserValue
					RefDensityUserUnits = .RefDensityUserUnits
				Else
					'copy general info from other junction

					ValveInertiaModel = .ValveInertiaModel
					LossType = .LossType
					PressureType = .PressureType
					PressureUnits = .PressureUnits
					FlowType = .FlowType
					FlowUnits = .FlowUnits
					MaxGraphX = .MaxGraphX
					CurveFitType = .CurveFitType
					NumCurveFitConsts = .NumCurveFitConsts
					For J = 0 To NumCurveFitConsts - 1
						mvarCurveFitConstant(J) = .CurveFitConstant(J)
					Next J
					RefDensityType = .RefDensityType
					RefDensityUserValue = .RefDensityUserValue
					RefDensityUserUnits = .RefDensityUserUnits

					ValveState = .ValveState
					RestrictedArea = .RestrictedArea
					RestrictedAreaUnits = .RestrictedAreaUnits
					LossValueUser = .LossValueUser
					BaseAreaType = .BaseAreaType
					BaseAreaValue = .BaseAreaValue
					BaseAreaUnits = .BaseAreaUnits
					' The multipliers are cleared before CopyMeFrom so that only the source's
					' points end up here; the copy goes through the local RawDataObjectRef into
					' the object held in mvarLossMultipliers.
					ClearAllLossMultipliers(False)
					RawDataObjectRef = mvarLossMultipliers
					RawDataObjectRef.CopyMeFrom(.LossMultipliers)
					' Runs after the multipliers are copied, so it works on the source's data and
					' not on the data this valve held before.
					SetLossMultDiamUnitFactor()

					' Constraint names and the optimize flag go through CopyOptimizationData,
					' which clears this valve's constraints first.
					CopyOptimizationData(OtherJct.JCheckValve)

					DeltaPressureType = .DeltaPressureType
					DeltaPressure = .DeltaPressure
					DeltaPressureUnits = .DeltaPressureUnits
					FD = .FD
					FL = .FL
					ID = .ID
					IDUnits = .IDUnits
					PctDependentValues = .PctDependentValues
					TransientSpecialCondition = .TransientSpecialCondition
					' Transient sets 0 and 1 are each cleared and then copied in turn, with the
					' same clear-then-copy pattern as the loss multipliers.
					ClearAllTransientData(0, False)
					RawDataObjectRef = TransientData(0)
					RawDataObjectRef.CopyMeFrom(.TransientData(0))
					ClearAllTransientData(1, False)
					RawDataObjectRef = TransientData(1)
					RawDataObjectRef.CopyMeFrom(.TransientData(1))
					CloseVelocity = .CloseVelocity
					CloseVelocityUnits = .CloseVelocityUnits

					DiskInertiaUser = .DiskInertiaUser
					DiskInertiaUserUnits = .DiskInertiaUserUnits

					LengthToCGUser = .LengthToCGUser
					LengthToCGUserUnits = .LengthToCGUserUnits
					DiskAreaUser = .DiskAreaUser
					DiskAreaUserUnits = .DiskAreaUserUnits
					DiskWeightUser = .DiskWeightUser
					DiskWeightUserUnits = .DiskWeightUserUnits
					SpringConstantUser = .SpringConstantUser
					SpringConstantUserUnits = .SpringConstantUserUnits
					ValveClosedTorqueUser = .ValveClosedTorqueUser
					ValveClosedTorqueUserUnits = .ValveClosedTorqueUserUnits
					ThetaMin = .ThetaMin
					ThetaMax = .ThetaMax
					PerformanceDataType = .PerformanceDataType
					DynamicPerformanceDataSource = .DynamicPerformanceDataSource
					MinFullOpenVelocityUser = .MinFullOpenVelocityUser
					MinFullOpenVelocityUserUnits = .MinFullOpenVelocityUserUnits
					ValveOrientationType = .ValveOrientationType
					ValveOrientationAngle = .ValveOrientationAngle
					LeverCGLocationUser = .LeverCGLocationUser
					LeverCGLocationUserUnits = .LeverCGLocationUserUnits
					LeverTotalWeightUser = .LeverTotalWeightUser
					LeverTotalWeightUserUnits = .LeverTotalWeightUserUnits
					LeverTotalInertiaUser = .LeverTotalInertiaUser
					LeverTotalInertiaUserUnits = .LeverTotalInertiaUserUnits
					LeverAngle = .LeverAngle
					' One ClearAllValveCvData call comes before both Cv tables (versus angle and
					' versus translation) are copied from the source.
					ClearAllValveCvData(False)
					RawDataObjectRef = mvarValveLossVsTheta
					RawDataObjectRef.CopyMeFrom(.ValveLossVsTheta)
					RawDataObjectRef = mvarValveLossVsTranslation
					RawDataObjectRef.CopyMeFrom(.ValveLossVsTranslation)

					DiskWeightUser_Trans = .DiskWeightUser_Trans
					DiskWeightUserUnits_Trans = .DiskWeightUserUnits_Trans

					DiskAreaUser_Trans = .DiskAreaUser_Trans
					DiskAreaUserUnits_Trans = .DiskAreaUserUnits_Trans

					MaxTravelLengthUser = .MaxTravelLengthUser
					MaxTravelLengthUserUnits = .MaxTravelLengthUserUnits

					SpringConstantUser_Trans = .SpringConstantUser_Trans
					SpringConstantUserUnits_Trans = .SpringConstantUserUnits_Trans

					ValveClosedForceUser = .ValveClosedForceUser
					ValveClosedForceUserUnits = .ValveClosedForceUserUnits

					FluidMassType = .FluidMassType
					FluidMassUser = .FluidMassUser
					FluidMassUserUnits = .FluidMassUserUnits
					AllowOpenInTransient = .AllowOpenInTransient

					DecelMaxGraphX = .DecelMaxGraphX
					DecelCurveFitType = .DecelCurveFitType
					DecelNumCurveFitConsts = .DecelNumCurveFitConsts
					DecelWindowSize = .DecelWindowSize
					' The deceleration curve-fit constants follow the same count-limited copy rule
					' as the main curve fit above.
					For J = 0 To DecelNumCurveFitConsts - 1
						mvarDecelCurveFitConstant(J) = .DecelCurveFitConstant(J)
					Next J
					RawDataObjectRef = mvarDecelUserRawData
					RawDataObjectRef.CopyMeFrom(.DecelUserRawData)
				End If
			End With
		End If

		' LoadFlag is forced False while CalcBaseArea runs, so the base area is recomputed from
		' the copied data even when the copy happens during a load; afterwards the caller's value
		' is restored.
		LoadFlag = False
		CalcBaseArea()
		LoadFlag = Temp_LoadFlag
	End Sub

	''' <summary>
	''' Get and Set pass the RawDataSet reference held in mvarValveLossVsTheta straight through.
	''' JctPropertiesOK needs at least two points here for the SwingCheck model.
	''' </summary>
	Public Property ValveLossVsTheta() As RawDataSet
		Get
			'valve Cv vs throttle port coverage

			ValveLossVsTheta = mvarValveLossVsTheta

		End Get
		Set(ByVal Value As RawDataSet)
			mvarValveLossVsTheta = Value
		End Set
	End Property

	''' <summary>
	''' Same pass-through as ValveLossVsTheta; for the TranslatingDisk model JctPropertiesOK needs
	''' at least two points in this table.
	''' </summary>
	Public Property ValveLossVsTranslation() As RawDataSet
		Get
			'valve Cv vs translation (distance moved by disk from closed position)

			ValveLossVsTranslation = mvarValveLossVsTranslation

		End Get
		Set(ByVal Value As RawDataSet)
			mvarValveLossVsTranslation = Value
		End Set
	End Property

	Public Sub CopyOptimizationData(ByRef OtherCheckVlv As CheckValve)

		Dim NumConstraints As Int32
		Dim DummyStr As String
		Dim I As Int32

		' With EXE_Mode set, a failing constraint lookup or add is skipped and the loop goes on.
		If EXE_Mode Then On Error Resume Next

		With OtherCheckVlv

			'set constraint flags for this valve

			ClearConstraints()
			' Constraints are cleared before the copy so none build up across copies; the source's
			' names are read from index 1 to NumConstraints, and a count of zero leaves the list
			' empty.
			mvarOptimizeFlag = .OptimizeFlag
			NumConstraints = .NumConstraints
			For I = 1 To NumConstraints
				DummyStr = .ConstraintName(I)
				AddConstraint(DummyStr)
			Next I

		End With

	End Sub

	''' <summary>
	''' Valid only with exactly two pipes whose numbers have opposite signs and a non-zero first
	''' pipe. For example, pipes 5 and -7 give Sign sums of 1 + -1 = 0 and pass, while 5 and 7 give
	''' 2 and fail. Pipes 0 and 0 also sum to 0, but the third check rejects them.
	''' </summary>
	Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
		'This function test if the pipes attached to the
		'junction object are valid for its junction type

		JctConnectionsOK = True
		If Not Parent.NumberOfPipes = 2 Then JctConnectionsOK = False
		If System.Math.Sign(Parent.PipeNumber(1)) + System.Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
		If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False

		' The junction-type pipe count is synced to the parent's count whether or not the
		' connections pass.
		If Not NumJctTypePipes = Parent.NumberOfPipes Then
			NumJctTypePipes = Parent.NumberOfPipes
		End If

		' Adds one "Pipe Connections" entry to the shared list; the counter is not reset here, so
		' entries pile up after any that the caller or earlier checks wrote.
		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
		If JctConnectionsOK Then
			mvarPropDefStatus(mvarNumPropDefs) = 1
		Else
			mvarPropDefStatus(mvarNumPropDefs) = 0
		End If

	End Function

	''' <summary>
	''' Every failing check sets the result False, but checking goes on, so each applicable input
	''' gets its own pass or fail entry in the shared arrays for display.
	''' </summary>
	Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
		'This function tests if the values passed by the user for the junction's
		'properties make sense.

		Dim J As Int32

		JctPropertiesOK = True

		mvarNumPropDefs = mvarNumPropDefs + 1
		mvarPropDefString(mvarNumPropDefs) = "Loss Value"
		Select Case LossType
			' LossType 0 and 7 need a loss value and a restricted area that are both strictly
			' positive; the area gets its own "xT" entry.
			Case 0, 7 'Constant, or find Theta given xT, Angle, Velocity pairs

				If mvarUserLossValue <= 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "xT"
				If mvarRestrictedArea <= 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

			Case 1 'User
				' For a user loss only negatives fail, so a loss of exactly zero is accepted,
				' unlike LossType 0 and 7.
				If mvarUserLossValue < 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			Case 2, 3 'K(Area or L/D) function

				Dim DataSetIndex As Int32

				'test validity of Curve fit data
				Dim DataFileOK As Boolean = False

				' With CurveFitType 2 the raw data set named by Parent.RawDataFileName must be
				' found (index above 0) and hold at least two points. Otherwise a single non-zero
				' curve-fit constant is enough, and all-zero constants fail.
				If CurveFitType = 2 Then
					'raw data - test existence
					DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
					If DataSetIndex > 0 Then
						If ComponentData.RawDataManager(DataSetIndex).NumDataPoints > 1 Then DataFileOK = True
					End If
				Else
					For J = 0 To NumCurveFitConsts - 1
						If CurveFitConstant(J) <> 0 Then
							DataFileOK = True
							Exit For
						End If
					Next J
				End If

				If Not DataFileOK Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
		End Select

		' Only LossType 3 adds a reference-density entry: NoCorrection and WaterAtSTP pass as they
		' are, while UserSpecified needs a positive value and known units.
		Select Case LossType
			Case 3 'tabular function of Reynolds No.
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Reference Density"
				Select Case RefDensityType
					Case refdensityEnum.NoCorrection
						mvarPropDefStatus(mvarNumPropDefs) = 1
					Case refdensityEnum.WaterAtSTP
						mvarPropDefStatus(mvarNumPropDefs) = 1
					Case refdensityEnum.UserSpecified
						If RefDensityUserValue <= 0 Or Not UnitsExist(RefDensityUserUnits) Then
							JctPropertiesOK = False
							mvarPropDefStatus(mvarNumPropDefs) = 0
						Else
							mvarPropDefStatus(mvarNumPropDefs) = 1
						End If
				End Select
		End Select


		If ValveInertiaModel = checkvalveInertiaType.Traditional Then

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Forward Velocity to Close Valve"

			If UnitsExist(CloseVelocityUnits) Then
				mvarPropDefStatus(mvarNumPropDefs) = 1
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 0
			End If

		End If

		If ValveInertiaModel = checkvalveInertiaType.Traditional Then
			' The reopen delta-pressure entry is added only when ShowTransientFeatures returns
			' True, so without it this input is never checked.
			If ComponentData.ShowTransientFeatures() Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Delta Pressure to Reopen"
				If Not UnitsExist(DeltaPressureUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If
		End If

		'check base area data, if necessary
		If mvarBaseAreaType = 2 Or mvarBaseAreaType = 3 Then
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Base Area"
			If mvarBaseAreaValue <= 0 Or Not UnitsExist(mvarBaseAreaUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If
		End If

		If ValveInertiaModel = checkvalveInertiaType.CloseOnDeceleration Then

			' The Vo entry applies only to non-dimensional performance data.
			If PerformanceDataType = checkvalvePerformanceDataType.NonDimensional Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Minimum Velocity Required to Fully Open Valve (Vo)"
				If Not UnitsExist(MinFullOpenVelocityUserUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Valve Type"
			' The Valve Type entry fails when dimensional or non-dimensional data is chosen but
			' DynamicPerformanceDataSource is still -1; other data types always pass it.
			If (PerformanceDataType = checkvalvePerformanceDataType.NonDimensional Or PerformanceDataType = checkvalvePerformanceDataType.Dimensional) AndAlso DynamicPerformanceDataSource = -1 Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

		End If

		If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Distance to CG"
			If Not UnitsExist(LengthToCGUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Area"
			If Not UnitsExist(DiskAreaUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Submerged Weight"
			If Not UnitsExist(DiskWeightUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Inertia"
			If Not UnitsExist(DiskInertiaUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			' Displaced fluid mass is checked only when its type is User.
			If FluidMassType = checkvalveFluidMassType.User Then
				mvarNumPropDefs += 1
				mvarPropDefString(mvarNumPropDefs) = "Mass of Displaced Fluid"
				If Not UnitsExist(FluidMassUserUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Fully Open Angle"
			' Both angles need only be non-negative; their order relative to each other is not
			' checked.
			If ThetaMin < 0 Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If


			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Fully Closed Angle"
			If ThetaMax < 0 Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Valve Cv Vs. Angle"
			If mvarValveLossVsTheta.NumDataPoints < 2 Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			' The counterweight group is checked only when any of the three lever unit strings
			' exists; each value must then be non-negative, and the lever angle must lie in -180
			' to 180 inclusive.
			If UnitsExist(LeverCGLocationUserUnits) Or UnitsExist(LeverTotalWeightUserUnits) Or UnitsExist(LeverTotalInertiaUserUnits) Then

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Counterweight Length to CG"
				If LeverCGLocationUser < 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Counterweight Total Weight"
				If LeverTotalWeightUser < 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Counterweight Total Inertia"
				If LeverTotalInertiaUser < 0 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Lever Angle"
				If LeverAngle > 180 Or LeverAngle < -180 Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

			End If

			' The spring group starts when either unit string exists, and then both are required,
			' so giving a spring constant without a closed torque fails.
			If UnitsExist(SpringConstantUserUnits) Or UnitsExist(ValveClosedTorqueUserUnits) Then

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Spring Constant"
				If Not UnitsExist(SpringConstantUserUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Closed Spring Torque"
				If Not UnitsExist(ValveClosedTorqueUserUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If

			End If

		ElseIf ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then

			' Unlike the swing check, the translating disk always requires spring constant and
			' closed-force units; there is no optional group.
			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Max Travel Length"
			If Not UnitsExist(MaxTravelLengthUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Area"
			If Not UnitsExist(DiskAreaUserUnits_Trans) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Weight"
			If Not UnitsExist(DiskWeightUserUnits_Trans) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			If FluidMassType = checkvalveFluidMassType.User Then
				mvarNumPropDefs = mvarNumPropDefs + 1
				mvarPropDefString(mvarNumPropDefs) = "Mass of Displaced Fluid"
				If Not UnitsExist(FluidMassUserUnits) Then
					JctPropertiesOK = False
					mvarPropDefStatus(mvarNumPropDefs) = 0
				Else
					mvarPropDefStatus(mvarNumPropDefs) = 1
				End If
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Valve Cv Vs. Travel Length"
			If mvarValveLossVsTranslation.NumDataPoints < 2 Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Spring Constant"
			If Not UnitsExist(SpringConstantUserUnits_Trans) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

			mvarNumPropDefs = mvarNumPropDefs + 1
			mvarPropDefString(mvarNumPropDefs) = "Spring Force with Valve Closed"
			If Not UnitsExist(ValveClosedForceUserUnits) Then
				JctPropertiesOK = False
				mvarPropDefStatus(mvarNumPropDefs) = 0
			Else
				mvarPropDefStatus(mvarNumPropDefs) = 1
			End If

		End If

	End Function

	Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Int32 = 0, Optional ByRef ResetFlag As Boolean = False)
		'this procedure transfers values for losses from the solver into the user variables
		'the object is then passed to the user interface for display

		If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then

			' Acts only for the All or GSC value types. A normal call saves the current user value
			' in the stored field and then overwrites it with the solver value; a call with
			' ResetFlag True puts the saved value back. A reset with no earlier save restores
			' whatever the stored field holds.
			Select Case GSCParameter
				Case 0 'Loss Value
					If Not ResetFlag Then
						mvarStoredLossValueUser = LossValueUser
						' For parameter 0, GetSolverValueInUserUnits returns mvarSolverLossValue
						' as it is, with no unit conversion.
						LossValueUser = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
					Else
						LossValueUser = mvarStoredLossValueUser
					End If
				Case 1 'restricted area
					If Not ResetFlag Then
						mvarStoredRestrictedArea = RestrictedArea
						RestrictedArea = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter, "", 0)
					Else
						RestrictedArea = mvarStoredRestrictedArea
					End If
			End Select

		End If

	End Sub

	Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Int32 = 0, Optional ByRef ValueToSet As Single = 0)
		'this procedure transfers values for losses from the GSC into a module variable
		'which is used directly by the solver

		If solverValueType = solverValueTypeEnum.solverValueTypeAll Or solverValueType = solverValueTypeEnum.solverValueTypeGSC Then

			' Parameter 0 is kept in mvarSolverLossValue, which GetSolverValueInUserUnits reads
			' back. Parameter 1 is handed to the parent junction's CdASolverSet, and any other
			' parameter is ignored.
			Select Case GSCParameter
				Case 0 'loss value
					mvarSolverLossValue = ValueToSet
				Case 1 'restricted area
					JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
			End Select
		End If

	End Sub

	Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Int32 = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single
		'This function returns the Solver value requested in "user" or "drop-in" units

		ReturnUnits = ""
		Select Case solverValueType
			Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC

				Select Case GSCParameter
					Case 0 'loss value
						SolverValue = mvarSolverLossValue
						GetSolverValueInUserUnits = mvarSolverLossValue
						ReturnUnits = "None"
					Case 1 'restricted area
						' The area comes from the parent junction's CdASolver and is scaled by the
						' factor Convert_From_Feet_Squared gives for RestrictedAreaUnits; with a
						' factor of 144, a solver value of 0.5 returns 72. If the units do not
						' exist, the return value stays 0, but SolverValue and ReturnUnits are
						' still set.
						SolverValue = JctObj(ParentJctIndex).CdASolver(False)
						If UnitsExist(RestrictedAreaUnits) Then
							GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
						End If
						ReturnUnits = RestrictedAreaUnits
				End Select
		End Select
	End Function

End Class
