' Holds one spray junction's type data: the loss model and its curve fit constants, per-pipe K
' factors and elevation deltas, exit pressure and temperature, restricted area, filling/draining
' values, event and optimization settings, and solver-side copies of several inputs.
' CopyJctTypeDataFromGrid pulls chosen groups of these values from another junction's JSpray, one
' group per checked grid row. Copying the loss model also moves the parent junction's raw data
' file reference through RawDataManager under the current scenario. Transient data is copied only
' when its units agree with the flow area units. Two private helpers turn FlowType and
' PressureType into integer unit family codes.
Option Strict Off
Option Explicit On

Imports Arrow.GlobalDeclarations
Imports Arrow.ListManagement
Imports Arrow.CommonStrings
Imports Arrow.Extensions
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports System.Windows.Forms
Imports GoCommonAssembly
Imports Arrow.DialogManagement
Imports System.Web
Imports System.Web.Util
Imports Arrow.EnumUtils

Partial Friend Class Spray

	Public ExitFlowrate As Double
	Public LastCdA As Double 'The last CdA Value added/edited on Loss Model tab

	' Private Objects
	Private mvarK_In() As Single
	''' <summary>
	''' Per-pipe loss factors, written at indices 1 through NumJctTypePipes by the copy routine, so
	''' the array must reach at least that upper bound.
	''' </summary>
	Private mvarK_Out() As Single
	''' <summary>
	''' Per-pipe elevation deltas, indexed 1 through NumJctTypePipes like the K factor arrays; all
	''' share the single unit string ElevationDeltaUnits.
	''' </summary>
	Private mvarElevationDelta() As Single
	Public SprayType As Integer
	Private mvarLossType As Integer
	Public PressureType As Integer
	Public PressureUnits As String
	Public FlowType As Integer
	Public FlowUnits As String
	Public MaxGraphX As Single
	Public CurveFitType As Integer
	''' <summary>
	''' Count of curve fit constants in use; the copy loop reads entries 0 through NumCurveFitConsts
	''' - 1, so 3 means entries 0, 1 and 2.
	''' </summary>
	Public NumCurveFitConsts As Integer
	''' <summary>
	''' Curve fit constants for the loss model, read from index 0; entries past NumCurveFitConsts
	''' keep whatever they held before a copy.
	''' </summary>
	Private mvarCurveFitConstant() As Single
	Public FlowArea As Single
	Public FlowAreaUnits As String
	''' <summary>
	''' Copied in the loss-type group only when the loss type actually changes, but always copied by
	''' the sprinkler and number-of-holes rows.
	''' </summary>
	Public SpargerHoles As Integer
	Public LossValue As Single
	Public ExitPressureType As Integer
	Public ExitPressure As Single
	Public ExitPressureUnits As String
	Public ExitTemperature As Single
	Public ExitTemperatureUnits As String
	Public ElevationDeltaUnits As String
	Public FlowState As Integer

	''' <summary>
	''' Taken from the source junction along with either transient data set, so copying one set also
	''' overwrites the value the other set was using.
	''' </summary>
	Public PctDependentValues As Integer

	' Need to know this for deciding which transient header to write, the one for
	' special conditions without data, or the one for condition with or without data.
	Private mvarTransientSpecialCondition As Integer

	Public AbsoluteTime As Integer

	' These arrays for storing last selected objects.  Used when cell
	' is not being edited.

	'4 flags to indicate if event objects become corrupt
	' bit0 means first object is bad
	' bit1 means first location is bad
	' bit2 means second object is bad
	' bit3 means second location is bad
	Private mvarEventStatusFlag() As Integer

	'Optimization
	Private mvarOptimizeFlag As Integer
	Private mvarNumConstraints As Integer
	Private mvarConstraintName() As String

	' ==RawData==

	Public JctCostDBDesc As String

	''' <summary>
	''' Kept only when LossType is 3; any other loss type resets it to NoCorrection with units
	''' "None" during a loss-model copy.
	''' </summary>
	Public RefDensityType As refdensityEnum
	Public RefDensityUserValue As Single
	Public RefDensityUserUnits As String

	Private mvarRestrictedArea As Single
	Private mvarRestrictedAreaUnits As String

	'Steady value stored here, solver solves and uses transient value
	'in simulation from storage field
	Public RestrictedAreaSteady As Single

	Private mvarNumMDParameters As Integer
	Private mvarMDParameters() As Integer
	Private mvarMDStore As DynamicArray

	'Affected by simulation and output routines
	Public RSpray As Single
	Public IsChoked As Boolean
	Public FlowOut As Double
	Public RestrictedAreaSqFt As Single

	Public JctHasPipeValues As Boolean
	Public JctHasRestrictedArea As Boolean
	Public JctHasConstraints As Boolean
	Public JctHasEvents As Boolean
	Public JctHasCostData As Boolean
	Public JctSupportsSpecialCondition As Boolean
	Public JctSupportsTransientData As Boolean
	Public JctSupportsTransientDataInOutfile As Boolean
	Public JctSupportsReferencePressure As Boolean
	Public JctDirectionalType As Boolean

	Public NumTransientDataTypes As Integer

	' Number of dependent transient variables that can be output to
	' the archive file.
	Public NumTransientOutput As Integer

	Public JctTypeName As String
	Public JctTypeVerNum As Integer

	' Object variables
	Public ParentJctIndex As Integer
	''' <summary>
	''' Pipe count for this junction type, used as the bound of the per-pipe copy loops and compared
	''' with the source junction's pipe count.
	''' </summary>
	Public NumJctTypePipes As Integer
	Private mvarMaxNumPipes As Integer

	Public NumJctTypePopUpLines As Integer

	' Listviewdata
	Private ListItemData() As Integer

	Public TransientExists As Boolean

	Public ExitPressureSolver As Single

	' Steady state values stored here, debugging used to check solver values
	Public SteadyCdA As Double

	'Pipe index # of first pipe which has restricted area
	Public StartIndex As Integer
	Public CdASolver As Single
	Public SpargerHolesSolver As Single

	'Array to store index of first and second object, avoid a lot of
	' redundant locates for same objects

	'Values for changing lossType, used for display and unit care
	Private mvarStoredLossValueUser As Single

	'=local copies updated during iteration loop=
	Private mvarStoredFlowArea As Single
	Private mvarStoredElevation As Single
	Private mvarStoredSpargerHoles As Single
	Private mvarStoredRestrictedArea As Single

	Public FillingDrainingVentable As Boolean
	Public FillingDrainingCdArea As Single
	Public FillingDrainingCdAreaUnits As String
	Public FillingDrainingCdASolver As Single
	Public FillingDrainingExternalTemperature As Single
	Public FillingDrainingExternalTemperatureUnits As String
	Public FillingDrainingExternalTemperatureSolver As Single

	Private mvarNumPropDefs As Integer
	Private mvarPropDefString() As String
	Private mvarPropDefStatus() As Integer

	' Special condition options as specificed by the enumeration
	Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

	''' <summary>
	''' Walks every grid row whose column 1 is checked and copies the group named by that row's
	''' RowData from SourceJct.JSpray. Returns True only when a transient data row was refused for
	''' unit mismatch; those messages go to the parent junction's error array instead of stopping
	''' the copy. Rows are handled top to bottom, so a flow area row above a transient row changes
	''' the units that row is checked against.
	''' </summary>
	Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

		' In EXE_Mode a runtime error in any step is passed over and execution continues with the
		' next statement, so the remaining rows are still copied.
		If EXE_Mode Then On Error Resume Next

        Dim RowCtr As Integer
        Dim PipeCtr As Integer
        Dim ErrorReported As Boolean
        Dim TypeDataTemp As Spray
        Dim PipeNumber As Integer
        Dim CurveFitCtr As Integer
        Dim LossTypeChanged As Boolean
        Dim dBFetch As Integer

        ErrorReported = False

        For RowCtr = 0 To GEGrid.Rows - 1
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, RowCtr, 1) = CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(RowCtr)
                    ' These three rows all copy the whole loss model together: type, value,
                    ' pressure and flow settings, curve fit constants and reference density.
                    Case jctspraylistItems.jctsprayLossType, jctspraylistItems.jctsprayLossConstants, jctspraylistItems.jctsprayRefDensity
                        TypeDataTemp = SourceJct.JSpray
                        SprayType = TypeDataTemp.SprayType
                        ' The change test has to run before LossType is overwritten on the next
                        ' line; afterwards both values would be equal.
                        If LossType = TypeDataTemp.LossType Then LossTypeChanged = False Else LossTypeChanged = True
                        LossType = TypeDataTemp.LossType
                        LossValue = TypeDataTemp.LossValue
                        PressureType = TypeDataTemp.PressureType
                        FlowType = TypeDataTemp.FlowType
                        PressureUnits = TypeDataTemp.PressureUnits
                        FlowUnits = TypeDataTemp.FlowUnits
                        MaxGraphX = TypeDataTemp.MaxGraphX
                        'set flow area blank, force change to flowarea
                        'get a chance to set it when not blank(new units)
                        If LossTypeChanged Then FlowAreaUnits = "None"
                        ' Hole count follows the source only when the loss type changes; otherwise
                        ' this junction keeps its own count.
                        If LossTypeChanged Then
                            SpargerHoles = TypeDataTemp.SpargerHoles
                        End If
                        CurveFitType = TypeDataTemp.CurveFitType
                        NumCurveFitConsts = TypeDataTemp.NumCurveFitConsts
                        For CurveFitCtr = 0 To NumCurveFitConsts - 1
                            mvarCurveFitConstant(CurveFitCtr) = TypeDataTemp.CurveFitConstant(CurveFitCtr)
                        Next CurveFitCtr
                        ' Branches on the LossType just copied from the source, not the value held
                        ' before the copy.
                        Select Case LossType
                            Case 3
                                RefDensityType = TypeDataTemp.RefDensityType
                                RefDensityUserValue = TypeDataTemp.RefDensityUserValue
                                RefDensityUserUnits = TypeDataTemp.RefDensityUserUnits
                            Case Else
                                RefDensityType = refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                        End Select
                        TypeDataTemp = Nothing
                        With JctObj(ParentJctIndex)
                            ' The raw data reference changes only when the file names differ: the
                            ' old name's reference is removed if it is not empty, then the new
                            ' name is registered under the current scenario.
                            If .RawDataFileName <> SourceJct.RawDataFileName Then
                                If Not EmptyString(.RawDataFileName) Then
                                    RawDataManager.RemoveRawDataReference((.RawDataFileName), (.Number), ScenarioMgr.CurrentNumber)
                                End If
                                .RawDataFileName = SourceJct.RawDataFileName
                                If Not EmptyString(SourceJct.RawDataFileName) Then
                                    dBFetch = RawDataManager.AddRawDataReference((.RawDataFileName), (.Number), ScenarioMgr.CurrentNumber, 1)
                                    ' A zero return from AddRawDataReference means registration
                                    ' did not succeed, so the name is set to "None" instead of
                                    ' pointing at an unregistered file.
                                    If dBFetch = 0 Then
                                        .RawDataFileName = "None"
                                    End If
                                End If
                            End If
                        End With
                    ' Both rows copy the hole count; the loss type, value, pressure/flow settings
                    ' and MaxGraphX follow only when the loss types differ, while curve fit
                    ' constants and reference density are not copied here.
                    Case jctspraylistItems.jctspraySprinkler, jctspraylistItems.jctsprayNumHoles
                        TypeDataTemp = SourceJct.JSpray
                        SpargerHoles = TypeDataTemp.SpargerHoles
                        If LossType <> TypeDataTemp.LossType Then
                            LossType = TypeDataTemp.LossType
                            LossValue = TypeDataTemp.LossValue
                            PressureType = TypeDataTemp.PressureType
                            FlowType = TypeDataTemp.FlowType
                            PressureUnits = TypeDataTemp.PressureUnits
                            FlowUnits = TypeDataTemp.FlowUnits
                            MaxGraphX = TypeDataTemp.MaxGraphX
                        End If
                        TypeDataTemp = Nothing

                    Case jctspraylistItems.jctsprayExitPressure
                        ExitPressureType = SourceJct.JSpray.ExitPressureType
                        ExitPressure = SourceJct.JSpray.ExitPressure
                        ExitPressureUnits = SourceJct.JSpray.ExitPressureUnits

                    Case jctspraylistItems.jctsprayExitTemperature
                        ExitTemperature = SourceJct.JSpray.ExitTemperature
                        ExitTemperatureUnits = SourceJct.JSpray.ExitTemperatureUnits

                    Case jctspraylistItems.jctsprayFlowArea
                        FlowArea = SourceJct.JSpray.FlowArea
                        FlowAreaUnits = SourceJct.JSpray.FlowAreaUnits
                        'cant depend on currently defined data in raw data object
                        'have to set it up in new variables
                        If XTSEnabled Or GetAppNumber = 9 Or GetAppNumber = 20 Then
                            ' Each transient data set reached through the default indexer gets the
                            ' new flow area units on its series 1 only when that series already
                            ' holds data.
                            If Me(0).YDataExists(1) Then
                                Me(0).YUnits(1) = SourceJct.JSpray.FlowAreaUnits
                            End If
                            If Me(1).YDataExists(1) Then
                                Me(1).YUnits(1) = SourceJct.JSpray.FlowAreaUnits
                            End If
                        End If

                    Case jctspraylistItems.jctsprayKFactors
                        For PipeCtr = 1 To NumJctTypePipes
                            'if pipelist size same as source number, then from same sized pipe list
                            ' use same k factors
                            If NumJctTypePipes = (SourceJct.NumberOfPipes) Then
                                PipeNumber = (PipeCtr)
                            Else
                                'if junc types are different with different number of pipes,
                                'then use the first k factor
                                PipeNumber = 1
                            End If
                            mvarK_In(PipeCtr) = SourceJct.JSpray.K_In(PipeNumber)
                            mvarK_Out(PipeCtr) = SourceJct.JSpray.K_Out(PipeNumber)
                        Next
                    Case jctspraylistItems.jctsprayElevDelta
                        For PipeCtr = 1 To NumJctTypePipes
                            'if pipelist size same as source number, then from same sized pipe list
                            ' use same elevation deltas
                            If NumJctTypePipes = (SourceJct.NumberOfPipes) Then
                                PipeNumber = (PipeCtr)
                            Else
                                'if junc types are different with different number of pipes,
                                'then use the first elevation delta
                                PipeNumber = 1
                            End If
                            mvarElevationDelta(PipeCtr) = SourceJct.JSpray.ElevationDelta(PipeNumber)
                        Next
                        ' Units are copied once after the loop, because all pipes share one unit
                        ' string.
                        ElevationDeltaUnits = SourceJct.JSpray.ElevationDeltaUnits

                    Case jctspraylistItems.jctsprayCdA 'restricted area
                        RestrictedArea = SourceJct.JSpray.RestrictedArea
                        ' Trailing and leading spaces are dropped from the source units before
                        ' they are stored.
                        RestrictedAreaUnits = SourceJct.JSpray.RestrictedAreaUnits.Trim
                    Case jctspraylistItems.jctsprayOptFlag
                        OptimizeFlag = SourceJct.JSpray.OptimizeFlag
                    Case jctspraylistItems.jctsprayFirstTransientData
                        ' Accepted only when the source series 1 units equal this junction's
                        ' FlowAreaUnits or are "Percent". For example, FlowAreaUnits "in2" with
                        ' source units "ft2" adds three error lines, sets the return flag and
                        ' leaves this junction's first transient set untouched.
                        If FlowAreaUnits <> SourceJct.JSpray(0).YUnits(1) And SourceJct.JSpray(0).YUnits(1) <> "Percent" Then
                            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourceJct.JSpray(0).YUnits(1) & ") do not match original Flow Area units (" & FlowAreaUnits & ").")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Flow Area units")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Flow Area.")
                            ErrorReported = True
                        Else
                            ' The set is cleared before CopyMeFrom so no points from the old data
                            ' remain next to the copied ones.
                            ClearAllTransientData(0, False)
                            mvarTransientData(0).CopyMeFrom(SourceJct.JSpray(0))
                            PctDependentValues = SourceJct.JSpray.PctDependentValues
                        End If

                    Case jctspraylistItems.jctspraySecondTransientData
                        ' Same unit check as the first transient set, applied to the second set at
                        ' index 1.
                        If FlowAreaUnits <> SourceJct.JSpray(1).YUnits(1) And SourceJct.JSpray(1).YUnits(1) <> "Percent" Then
                            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourceJct.JSpray(1).YUnits(1) & ") do not match original Flow Area units (" & FlowAreaUnits & ").")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Flow Area units")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Flow Area.")
                            ErrorReported = True
                        Else
                            ClearAllTransientData(1, False)
                            mvarTransientData(1).CopyMeFrom(SourceJct.JSpray(1))
                            PctDependentValues = SourceJct.JSpray.PctDependentValues
                        End If
                    Case jctspraylistItems.jctsprayTransientSpecialCondition
                        TransientSpecialCondition = SourceJct.JSpray.TransientSpecialCondition
                    Case jctspraylistItems.jctsprayRepeatTransient
                        ' Both repeat flags are copied together, one for each transient data set.
                        mvarRepeatTransient(0) = SourceJct.JSpray.RepeatTransient(0)
                        mvarRepeatTransient(1) = SourceJct.JSpray.RepeatTransient(1)
                    Case jctspraylistItems.jctsprayAbsoluteTime
                        AbsoluteTime = SourceJct.JSpray.AbsoluteTime

                    Case jctspraylistItems.jctsprayFirstEvent
                        With SourceJct.JSpray
                            ' The first event occupies slot 0; parameter, operator, value, units
                            ' and both object/location pairs are copied as one unit so the event
                            ' stays self-consistent.
                            EventParameter(0) = .EventParameter(0)
                            EventOperator(0) = .EventOperator(0)
                            EventValue(0) = .EventValue(0)
                            EventValueUnits(0) = .EventValueUnits(0)
                            EventFirstLocation(0) = .EventFirstLocation(0)
                            EventFirstObject(0) = .EventFirstObject(0)
                            EventSecondLocation(0) = .EventSecondLocation(0)
                            EventSecondObject(0) = .EventSecondObject(0)
                        End With

                    Case jctspraylistItems.jctspraySecondEvent
                        With SourceJct.JSpray
                            ' The second event occupies slot 1 and is copied field by field
                            ' exactly like the first.
                            EventParameter(1) = .EventParameter(1)
                            EventOperator(1) = .EventOperator(1)
                            EventValue(1) = .EventValue(1)
                            EventValueUnits(1) = .EventValueUnits(1)
                            EventFirstLocation(1) = .EventFirstLocation(1)
                            EventFirstObject(1) = .EventFirstObject(1)
                            EventSecondLocation(1) = .EventSecondLocation(1)
                            EventSecondObject(1) = .EventSecondObject(1)
                        End With

                    Case jctspraylistItems.jctspraylistFillDrainVentable
                        ' The filling/draining rows each copy one value, plus its units where it
                        ' has any.
                        FillingDrainingVentable = SourceJct.JSpray.FillingDrainingVentable

                    Case jctspraylistItems.jctspraylistFillDrainCdA
                        FillingDrainingCdArea = SourceJct.JSpray.FillingDrainingCdArea
                        FillingDrainingCdAreaUnits = SourceJct.JSpray.FillingDrainingCdAreaUnits

                    Case jctspraylistItems.jctspraylistFillDrainTemperature
                        FillingDrainingExternalTemperature = SourceJct.JSpray.FillingDrainingExternalTemperature
                        FillingDrainingExternalTemperatureUnits = SourceJct.JSpray.FillingDrainingExternalTemperatureUnits


                End Select
            End If
        Next RowCtr
        ' False when every checked row copied; True when at least one transient data set was
        ' refused for mismatched units.
        CopyJctTypeDataFromGrid = ErrorReported
    End Function
    ''' <summary>
    ''' Maps FlowType 0, 1 and 2 to unit families 4, 5 and 3; any other FlowType matches no case and
    ''' returns the Integer default 0.
    ''' </summary>
    Private Function GetFlowUnitFamily() As Integer
        Select Case FlowType
            Case 0 'Flow 
                GetFlowUnitFamily = 4
            Case 1 'Velocity 
                GetFlowUnitFamily = 5
            Case 2 ' Specific Volume Flow Rate
                GetFlowUnitFamily = 3
        End Select
    End Function

    ''' <summary>
    ''' PressureType 1 maps to unit family 6; every other value, including 0 and 2, maps to family
    ''' 0.
    ''' </summary>
    Private Function GetPressureUnitFamily() As Integer
        Select Case PressureType
            Case 1
                GetPressureUnitFamily = 6
            Case Else '0 & 2
                GetPressureUnitFamily = 0
        End Select
    End Function
End Class
