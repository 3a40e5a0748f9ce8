' Copies relief-valve settings from another junction, checks that the valve's pipe connections and
' required properties are present, and moves loss value and restricted area between user and
' solver fields. CopyJctTypeFrom takes either a narrow set of settings for a data file update
' (CopyLevel 6) or the full set from the source valve. The full copy includes its optimization
' constraints through CopyOptimizationData. Both paths end by running CalcBaseArea with LoadFlag
' briefly cleared. JctConnectionsOK and JctPropertiesOK share the
' mvarPropDefString/mvarPropDefStatus lists, each appending labelled entries at mvarNumPropDefs
' with status 1 for satisfied and 0 for missing. The three solver methods handle GSC parameter 0
' (loss value) and 1 (restricted area), and a reset call restores the user value saved by an
' earlier non-reset call.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Linq
Imports DevExpress.XtraTreeList.Nodes
Imports FieldAttributes = EGIS.ShapeFileLib.FieldAttributes
Imports DevExpress.XtraTreeList

Partial Friend Class ReliefValve

  '******************************************************************************************
  '* globals local to this class module and their initial values

  '************************************************************************************
  '* Properties used to set and retrieve component data - Definition
  '************************************************************************************
  '* Properties used to set and retrieve component data - Initial Conditions

  '* Own properties and Get/Set methods

  'CommonUI Properties

  Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByRef CopyLevel As Integer = 0)

    '************************************************************************
    '*  Copy the specified data from one component to the other

    Dim JctIndex, DumInt As Integer
    ' X holds the source relief valve taken from the other junction and is set to Nothing before
    ' each exit.
    Dim X As ReliefValve
    Dim OldLoad As Boolean

    ' In EXE_Mode an error in any copy step is skipped and the remaining assignments still run.
    If EXE_Mode Then On Error Resume Next

    ' The caller's LoadFlag is saved and LoadFlag is held True while properties are assigned; both
    ' exit paths restore the saved value after CalcBaseArea.
    OldLoad = LoadFlag
    LoadFlag = True

    '* ADD A REFERENCE TO THE JUNCTION OBJECT
    JctIndex = OtherJct.JctType
    ' Only a source junction whose JctType is 21 supplies relief-valve data; for any other type
    ' nothing is copied, but CalcBaseArea still runs at the end.
    If JctIndex = 21 Then
      X = OtherJct.JReliefValve
      ' CopyLevel 6 copies only pressure and flow settings, the graph limit, curve fit and
      ' reference density, then returns early. Valve type, loss data, set points, transient and
      ' rate data keep their current values.
      If CopyLevel = 6 Then '* Data File Update
        PressureType = X.PressureType
        PressureUnits = X.PressureUnits
        FlowType = X.FlowType
        FlowUnits = X.FlowUnits
        MaxGraphX = X.MaxGraphX
        CurveFitType = X.CurveFitType
        ' The count is assigned before the loop, so the loop uses the copied count; constants at
        ' indexes at or above the new count are left untouched.
        NumCurveFitConsts = X.NumCurveFitConsts
        For DumInt = 0 To NumCurveFitConsts - 1
          mvarCurveFitConstant(DumInt) = X.CurveFitConstant(DumInt)
        Next DumInt
        RefDensityType = X.RefDensityType
        RefDensityUserValue = X.RefDensityUserValue
        RefDensityUserUnits = X.RefDensityUserUnits
        X = Nothing
        LoadFlag = False
        ' CalcBaseArea runs with LoadFlag False, and LoadFlag is then put back to the value saved
        ' on entry.
        CalcBaseArea()
        LoadFlag = OldLoad
        Exit Sub
      End If
      '* not a data file update but has similar option levels when copying components
      ValveType = X.ValveType
      LossType = X.LossType
      PressureType = X.PressureType
      PressureUnits = X.PressureUnits
      FlowType = X.FlowType
      FlowUnits = X.FlowUnits
      MaxGraphX = X.MaxGraphX
      FlowArea = X.FlowArea
      FlowAreaUnits = X.FlowAreaUnits
      CdADataSource = X.CdADataSource
      API526Designation = X.API526Designation
      CurveFitType = X.CurveFitType
      NumCurveFitConsts = X.NumCurveFitConsts
      For DumInt = 0 To NumCurveFitConsts - 1
        mvarCurveFitConstant(DumInt) = X.CurveFitConstant(DumInt)
      Next DumInt
      RefDensityType = X.RefDensityType
      RefDensityUserValue = X.RefDensityUserValue
      RefDensityUserUnits = X.RefDensityUserUnits
      ValveState = X.ValveState
      CrackPressureType = X.CrackPressureType
      CrackPressure = X.CrackPressure
      CrackPressureUnits = X.CrackPressureUnits
      BackPressure = X.BackPressure
      BackPressureUnits = X.BackPressureUnits
      RestrictedArea = X.RestrictedArea
      RestrictedAreaUnits = X.RestrictedAreaUnits
      ExitTemperature = X.ExitTemperature
      ExitTemperatureUnits = X.ExitTemperatureUnits
      FD = X.FD
      FL = X.FL
      '* leave DiaChanges to default value
      ID = X.ID
      IDUnits = X.IDUnits
      LossValueUser = X.LossValueUser
      BaseAreaType = X.BaseAreaType
      BaseAreaValue = X.BaseAreaValue
      BaseAreaUnits = X.BaseAreaUnits
      ' Loss multipliers are cleared before the source's set is copied in, and
      ' SetLossMultDiamUnitFactor runs only after the copy so it sees the new multipliers.
      ClearAllLossMultipliers(False)
      mvarLossMultipliers.CopyMeFrom(X.LossMultipliers)
      SetLossMultDiamUnitFactor()
      ' Same clear-then-copy order for the Cv/Kv xT data, read directly from the source's field.
      ClearAllCvXtData(False)
      mvarUserCvKv_XtInfo.CopyMeFrom(X.mvarUserCvKv_XtInfo)
      ' Passes the same relief valve held in X, so the optimization flag and constraint list
      ' follow the rest of the copied data.
      CopyOptimizationData(OtherJct.JReliefValve)
      PctDependentValues = X.PctDependentValues
      TransientSpecialCondition = X.TransientSpecialCondition
      ' Both transient data slots, 0 and 1, are cleared before each is copied from the matching
      ' source slot.
      ClearAllTransientData(0, False)
      TransientData(0).CopyMeFrom(X.TransientData(0))
      ClearAllTransientData(1, False)
      TransientData(1).CopyMeFrom(X.TransientData(1))
      OpeningType = X.OpeningType
      ClosingType = X.ClosingType
      Balanced = X.Balanced
      VariableDataType = X.VariableDataType
      OverPressure = X.OverPressure
      OverPressureUnits = X.OverPressureUnits
      BlowdownPressure = X.BlowdownPressure
      BlowdownPressureUnits = X.BlowdownPressureUnits
      PresetProfileType = X.PresetProfileType
      UseRemoteSensing = X.UseRemoteSensing
      RemotePipeNumber = X.RemotePipeNumber
      RemoteLocationType = X.RemoteLocationType
      UseSurgeAnticipation = X.UseSurgeAnticipation
      RemoteSetpointHigh = X.RemoteSetpointHigh
      RemoteSetpointHighUnits = X.RemoteSetpointHighUnits
      RemoteSetpointLow = X.RemoteSetpointLow
      RemoteSetpointLowUnits = X.RemoteSetpointLowUnits
      NumberofRateDataPoints = X.NumberofRateDataPoints
      ' ReDim without Preserve discards the old rate entries. Copying starts at index 1, so index
      ' 0 keeps its default. For example, with 3 points each array gets indexes 0 to 3, and slots
      ' 1 to 3 are filled.
      ReDim FromRatePercent(NumberofRateDataPoints)
      ReDim ToRatePercent(NumberofRateDataPoints)
      ReDim MaxUserClosingRate(NumberofRateDataPoints)
      ReDim MaxUserOpeningRate(NumberofRateDataPoints)
      For DumInt = 1 To X.NumberofRateDataPoints
        FromRatePercent(DumInt) = X.FromRatePercent(DumInt)
        ToRatePercent(DumInt) = X.ToRatePercent(DumInt)
        MaxUserClosingRate(DumInt) = X.MaxUserClosingRate(DumInt)
        MaxUserOpeningRate(DumInt) = X.MaxUserOpeningRate(DumInt)
      Next DumInt
      ApplyClosingRate = X.ApplyClosingRate
      ApplyOpeningRate = X.ApplyOpeningRate
      ApplyOpeningRate_SurgeAnticipationOnly = X.ApplyOpeningRate_SurgeAnticipationOnly

      X = Nothing
    End If

    ' Reached for every JctType, including sources that copied nothing.
    LoadFlag = False
    CalcBaseArea()
    LoadFlag = OldLoad
  End Sub

  ''' <summary>
  ''' Replaces this valve's constraints with those of OtherReliefVlv. Existing constraints are
  ''' cleared first. Then each source constraint is read through its default indexed member from 1
  ''' to NumConstraints, converted to a string and re-added with AddConstraint.
  ''' </summary>
  Public Sub CopyOptimizationData(ByRef OtherReliefVlv As ReliefValve)

    '******************************************************************************************
    '*  Transfer optimization data from the specified object

    Dim NumConst As Integer
    Dim InString As String
    Dim DumInt As Integer
    Dim X As ReliefValve

    ' In EXE_Mode a failing step is skipped and the remaining constraints are still processed.
    If EXE_Mode Then On Error Resume Next

    X = OtherReliefVlv

    '*  Clear all of the constraints
    ClearConstraints()

    '*  Copy the optimize flag
    mvarOptimizeFlag = X.OptimizeFlag

    '*  Add the constraints and multiplier references to this pipes data
    NumConst = X.NumConstraints

    ' With zero source constraints the loop does not run, so this valve ends with none after
    ' ClearConstraints.
    For DumInt = 1 To NumConst
      InString = CStr(X(DumInt))
      Call AddConstraint(InString)
    Next DumInt

    X = Nothing

  End Sub

  ''' <summary>
  ''' Checks pipe count and direction by ValveType. Types 1 and 3 need exactly two pipes whose
  ''' numbers have opposite signs, with a nonzero first pipe. Type 2 needs one pipe with a positive
  ''' number. Any other ValveType passes.
  ''' </summary>
  Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean

    'Return a boolean indicating whether this component is in a OK state at this time

    JctConnectionsOK = True

    If ValveType = 1 Or ValveType = 3 Then
      If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
      ' The sign sum is 0 only for one positive and one negative number, or for zeros. Pipes 4 and
      ' -9 give 1 + -1 = 0 and pass; pipes 4 and 9 give 2 and fail.
      If Math.Sign(Parent.PipeNumber(1)) + Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
      ' Pipes 0 and 0 also sum to 0, so this test rejects an unset first pipe.
      If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False
    ElseIf ValveType = 2 Then
      If Parent.NumberOfPipes <> 1 Then JctConnectionsOK = False
      If Math.Sign(Parent.PipeNumber(1)) <= 0 Then JctConnectionsOK = False
    End If

    '* This is how the user picks the number of pipes to attach
    If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

    ' Every call appends one "Pipe Connections" entry, so the counter grows by one each time the
    ' check runs.
    mvarNumPropDefs = mvarNumPropDefs + 1
    mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
    If JctConnectionsOK = True Then
      mvarPropDefStatus(mvarNumPropDefs) = 1
    Else
      mvarPropDefStatus(mvarNumPropDefs) = 0
    End If

  End Function

  ''' <summary>
  ''' Each required item appends an entry with status 0 or 1, and any 0 makes the result False.
  ''' Checks continue after a failure, so every missing item is listed, not just the first.
  ''' </summary>
  Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean

    Dim RawDataNum As Integer
    Dim HasData As Boolean
    Dim InName As String

    'Return a boolean indicating whether this component is in a OK state at this time

    JctPropertiesOK = True

    '*  Check basic properties common to all relief and break valves

    Select Case ValveType

      ' Valve type 1 needs a set pressure only without remote sensing, and always needs blowdown
      ' pressure. Only the units are tested, not the values.
      Case 1
        If UseRemoteSensing = False Then
          mvarNumPropDefs = mvarNumPropDefs + 1
          mvarPropDefString(mvarNumPropDefs) = "Set Pressure"
          If UnitsExist(CrackPressureUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Blowdown Pressure"
        If UnitsExist(BlowdownPressureUnits) = False Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

      ' Types 2 and 3 need blowdown unless ClosingType is 3 and always need exit pressure. Exit
      ' temperature is required only when heat transfer is modeled.
      Case 2, 3
        If UseRemoteSensing = False Then
          mvarNumPropDefs = mvarNumPropDefs + 1
          mvarPropDefString(mvarNumPropDefs) = "Set Pressure"
          If UnitsExist(CrackPressureUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If

        If ClosingType <> 3 Then
          mvarNumPropDefs = mvarNumPropDefs + 1
          mvarPropDefString(mvarNumPropDefs) = "Blowdown Pressure"
          If UnitsExist(BlowdownPressureUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If

        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Exit Pressure"
        If UnitsExist(BackPressureUnits) = False Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

        If IsHeatTransferModeled() = True Then
          mvarNumPropDefs = mvarNumPropDefs + 1
          mvarPropDefString(mvarNumPropDefs) = "Exit Temperature"
          If UnitsExist(ExitTemperatureUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If
    End Select

    ' Overpressure is required when either the opening or the closing type is 2, whatever the
    ' valve type.
    If OpeningType = 2 Or ClosingType = 2 Then
      mvarNumPropDefs = mvarNumPropDefs + 1
      mvarPropDefString(mvarNumPropDefs) = "Overpressure"
      If UnitsExist(OverPressureUnits) = False Then
        JctPropertiesOK = False
        mvarPropDefStatus(mvarNumPropDefs) = 0
      Else
        mvarPropDefStatus(mvarNumPropDefs) = 1
      End If
    End If

    '*  Check data required for the specified flow type model

    mvarNumPropDefs = mvarNumPropDefs + 1
    ' The entry starts labelled "Loss Value", and the cases below relabel it for their own data.
    mvarPropDefString(mvarNumPropDefs) = "Loss Value"

    Select Case LossType

      ' Types 0 and 7 need a positive loss value, reported as Cv, and a positive restricted area,
      ' reported as a second entry labelled xT.
      Case 0, 7
        mvarPropDefString(mvarNumPropDefs) = "Cv"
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

      Case 1
        ' Type 1 accepts zero; only a negative loss value fails.
        If mvarUserLossValue < 0 Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

      ' Types 2 and 3 need curve data. With CurveFitType 2, the parent's raw data file must
      ' resolve to an index above 0 holding at least two points. Otherwise one nonzero constant is
      ' enough: constants 0, 0, 3.5 pass, while all zeros or a count of 0 fail.
      Case 2, 3
        HasData = False
        '* Check to see which type of data we are using
        If CurveFitType = 2 Then
          '* Get a reference to the raw data
          RawDataNum = ComponentData.RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
          If RawDataNum > 0 Then
            If ComponentData.RawDataManager(RawDataNum).NumDataPoints > 1 Then HasData = True
          End If
        Else
          For index As Integer = 0 To NumCurveFitConsts - 1
            If mvarCurveFitConstant(index) <> 0 Then
              HasData = True
              Exit For
            End If
          Next
        End If

        If HasData = False Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

      ' Types 5 and 8 run identical checks. Fixed data (VariableDataType 0) needs a positive
      ' full-open loss value. Variable data goes to VariableCvKvOK, whose returned name replaces
      ' the label on failure. Both then require a positive restricted area, reported as Xt.
      Case 5
        If VariableDataType = 0 Then
          mvarPropDefString(mvarNumPropDefs) = "Full Open Loss Value"
          If mvarUserLossValue <= 0 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        Else
          If VariableCvKvOK(Parent, InName) = False Then
            mvarPropDefString(mvarNumPropDefs) = InName
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Xt"
        If mvarRestrictedArea <= 0 Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

      Case 8
        If VariableDataType = 0 Then
          mvarPropDefString(mvarNumPropDefs) = "Full Open Loss Value"
          If mvarUserLossValue <= 0 Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        Else
          If VariableCvKvOK(Parent, InName) = False Then
            mvarPropDefString(mvarNumPropDefs) = InName
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
        End If
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Xt"
        If mvarRestrictedArea <= 0 Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

      ' Type 12 accepts a zero discharge coefficient but requires a positive FlowArea.
      Case 12
        mvarPropDefString(mvarNumPropDefs) = "Discharge Coefficient"
        If mvarUserLossValue < 0 Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Effective Orifice Area"
        If FlowArea <= 0 Then
          JctPropertiesOK = False
          mvarPropDefStatus(mvarNumPropDefs) = 0
        Else
          mvarPropDefStatus(mvarNumPropDefs) = 1
        End If

    End Select

    ' Reference density matters only for LossType 3. NoCorrection and WaterAtSTP always pass; a
    ' user value must be positive and have known units.
    If LossType = 3 Then

      mvarNumPropDefs = mvarNumPropDefs + 1
      mvarPropDefString(mvarNumPropDefs) = "Reference Density"

      Select Case RefDensityType
        Case refdensityEnum.NoCorrection
          mvarPropDefStatus(mvarNumPropDefs) = 1

        Case refdensityEnum.WaterAtSTP
          mvarPropDefStatus(mvarNumPropDefs) = 1

        Case refdensityEnum.UserSpecified
          If RefDensityUserValue <= 0 Or UnitsExist(RefDensityUserUnits) = False Then
            JctPropertiesOK = False
            mvarPropDefStatus(mvarNumPropDefs) = 0
          Else
            mvarPropDefStatus(mvarNumPropDefs) = 1
          End If
      End Select
    End If
    ' Base area types 2 and 3 require a positive value with known units; other types add no entry.
    If mvarBaseAreaType = 2 Or mvarBaseAreaType = 3 Then
      mvarNumPropDefs = mvarNumPropDefs + 1
      mvarPropDefString(mvarNumPropDefs) = "Base Area"
      If mvarBaseAreaValue <= 0 Or UnitsExist(mvarBaseAreaUnits) = False Then
        JctPropertiesOK = False
        mvarPropDefStatus(mvarNumPropDefs) = 0
      Else
        mvarPropDefStatus(mvarNumPropDefs) = 1
      End If
    End If

    '*  Check for high pressure setpoint
    If UseRemoteSensing = True Then
      ' With remote sensing on, the high setpoint must be positive. This takes the place of the
      ' set pressure entry skipped above. The low setpoint is not checked here.
      mvarNumPropDefs = mvarNumPropDefs + 1
      mvarPropDefString(mvarNumPropDefs) = "Remote Sensing High Pressure Setpoint"
      If RemoteSetpointHigh <= 0 Then
        JctPropertiesOK = False
        mvarPropDefStatus(mvarNumPropDefs) = 0
      Else
        mvarPropDefStatus(mvarNumPropDefs) = 1
      End If
    End If

  End Function

  ''' <summary>
  ''' Acts only for solverValueTypeAll or solverValueTypeGSC, and only for GSC parameter 0 or 1.
  ''' Without ResetFlag, the current user value is saved and replaced by the solver value in user
  ''' units. With ResetFlag, the saved value is restored, so a reset must follow a non-reset call
  ''' for the same parameter.
  ''' </summary>
  Public Sub TransferSolverValuesToUser(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

    '************************************************************************
    '* Purpose: transfer solver values to user unit values (e.g., area)

    '*  Reset restricted area to user value from solver value
    If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
      Select Case GSCParameter
        Case 0 '*  Loss Value
          If ResetFlag = False Then
            mvarStoredLossValueUser = LossValueUser
            ' The solver value is always fetched as GSC type, even when the caller passed
            ' solverValueTypeAll. For parameter 0 it returns mvarSolverLossValue unchanged.
            LossValueUser = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
          Else
            LossValueUser = mvarStoredLossValueUser
          End If
        Case 1 '*  Restricted Area
          If ResetFlag = False Then
            mvarStoredRestrictedArea = RestrictedArea
            RestrictedArea = GetSolverValueInUserUnits(GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
          Else
            RestrictedArea = mvarStoredRestrictedArea
          End If
      End Select
    End If

  End Sub

  ''' <summary>
  ''' Parameter 0 stores ValueToSet in mvarSolverLossValue, which GetSolverValueInUserUnits later
  ''' reads back. Parameter 1 passes it to the parent junction's CdASolverSet, whose value is read
  ''' back through CdASolver.
  ''' </summary>
  Public Sub TransferXTSAndGSCValuesToSolver(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ValueToSet As Single = 0)

    '************************************************************************
    '*  Transfer data to solver variables - if needed for transient analysis

    If solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeAll Or solverValueType = GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC Then
      Select Case GSCParameter
        Case 0 '* Valve Loss Value
          mvarSolverLossValue = ValueToSet

        Case 1 '* Set Valve restricted area
          JctObj(ParentJctIndex).CdASolverSet(ValueToSet)
      End Select
    End If

  End Sub

  ''' <summary>
  ''' ReturnUnits and SolverValue are ByRef outputs. ReturnUnits is cleared first, so a type other
  ''' than GSC, or a parameter other than 0 or 1, returns 0 with empty units.
  ''' </summary>
  Public Function GetSolverValueInUserUnits(ByRef solverValueType As GlobalDeclarations.solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

    '*  If ReturnUnits = "", then use user unit values
    ReturnUnits = ""

    Select Case solverValueType

      Case GlobalDeclarations.solverValueTypeEnum.solverValueTypeGSC
        'GSC values
        Select Case GSCParameter
          Case 0 'Loss Value
            SolverValue = mvarSolverLossValue
            GetSolverValueInUserUnits = mvarSolverLossValue
            ReturnUnits = "None"

          Case 1 'Restricted Area
            ' The parent junction's solver area is multiplied by the Convert_From_Feet_Squared
            ' factor for the user's units. For example, a factor of 144 turns a solver value of
            ' 0.5 into 72.
            SolverValue = CSng(JctObj(ParentJctIndex).CdASolver(False))
            ' With unknown units the result stays 0, while SolverValue still holds the raw solver
            ' area and ReturnUnits is still set to the stored unit string.
            If UnitsExist(RestrictedAreaUnits) Then
              GetSolverValueInUserUnits = SolverValue * Convert_From_Feet_Squared(RestrictedAreaUnits)
            Else
              'Some error has occurred with restricted area units
            End If
            ReturnUnits = RestrictedAreaUnits

        End Select
    End Select

  End Function

End Class
