#Region "Imports"
Imports System.Windows.Forms
Imports System.Drawing
Imports Northwoods.Go
Imports System.Math
Imports System.IO
Imports File = System.IO.File
#End Region

Partial Friend Class JunctionCommon

#Region "Integer and Transient Dimensions"
#End Region
    '
#Region "Transient mode variables"
    Public TransientDataExtrapolated As Boolean
    Public TransEventFlag As Integer 'Flag used during a transient event to indicate an event is occuring and maybe just coming on-line
    Public StartIndex As Integer 'Index into TR array used during a transient event.
    Public EventStartTime As Single 'HGS start tiem of this Junction during the transient event
    Public EventStartTimeOffset As Single 'Modify actual EventStartTime for optfileDataPrecision using Math_Mod.SinglePrecisionDifference SUB
    Public TimeLastEvent As Double 'Time when any Junction last had a transient event start time
    Public PressureLocalPrevious As Double 'Set the next time step pressure for history and graphing purposes
    Public FlowLocalPrevious As Double 'Set the next time step flow for history and graphing purposes
    Public PartialConnectedPipeStatus As Integer
    Public GasPocketExists As Boolean
    Public SavedErrorMessageExists As Boolean = False
    Public Property TransientJctNetFlow As Double
    Public TransientJctPressure As Double 'Actual connected pipe pressure computed by transient solver
    Public VaporPressure As Single 'Vapor presusre of the fluid in the Jct
#End Region 'Transient mode variables

#Region "SGA Variables"
    Public Property VRObject As AFTView_Junction 'GO Object in the VR drawing pane associated with this Junction object
    Public ReadOnly Property GoJunction As AFTView_Junction
        Get
            Return mGoJunction
        End Get
    End Property

    Public Property Locked As Boolean
        Get
            ' Locked is read from the image alone, but setting it changes both the image and
            ' the label. If the label's Movable flag is changed elsewhere, the two can
            ' disagree.
            Return Not mGoJunction.Image.Movable
        End Get
        Set(Value As Boolean)
            mGoJunction.Image.Movable = Not Value
            mGoJunction.AFTLabel.Movable = Not Value
        End Set
    End Property
    Public Property LabelX As Single
        Get
            ' The label position is kept as an offset from the image's left edge. Example:
            ' image Left 100 and a set of 15 put the label Left at 115, and the getter returns
            ' 15.
            Return mGoJunction.AFTLabel.Left - mGoJunction.Image.Left
        End Get
        Set(value As Single)
            ' The center is read before the label moves. While the junction is not in a view,
            ' it is written back afterwards, so the label offset changes without the junction
            ' itself shifting. Inside a view the center is not restored.
            Dim OldX As Single = CenterX
            Dim OldY As Single = CenterY
            mGoJunction.AFTLabel.Left = mGoJunction.Image.Left + value
            If mGoJunction.View Is Nothing Then
                CenterX = OldX
                CenterY = OldY
            End If
        End Set
    End Property
    Public Property LabelY As Single
        Get
            ' The offset is measured from the image's top edge, like LabelX.
            Return mGoJunction.AFTLabel.Top - mGoJunction.Image.Top
        End Get
        Set(value As Single)
            ' The center is saved and restored for the same reason as in LabelX. This only
            ' happens when the junction has no view.
            Dim OldX As Single = CenterX
            Dim OldY As Single = CenterY
            mGoJunction.AFTLabel.Top = mGoJunction.Image.Top + value
            If mGoJunction.View Is Nothing Then
                CenterX = OldX
                CenterY = OldY
            End If
        End Set
    End Property
#End Region

#Region "Laminar / Non-Newtonian Pressure Drop Variables"
    Friend LaminarOrNonNewtonianCorrectionValue As Double 'Correction value pressure drop when auto-correct laminar loss coeff option is selected
    Friend LaminarOrNonNewtonianCorrectionWasApplied As Boolean 'Lami9nar / non-newtonian correction was applied on this analysis
#End Region

#Region "Generic Jct Type Variables"
    Friend SoundPowerLevel As Double
    Friend Expansibility As Double 'Avoid having to re-compute just to do this one overall Analysis Information output data
#End Region

#Region "Junction Data Variables"
    Private mvarTempNumPipes As Integer
    Public FillingDrainingIsJunctionDrained As Boolean
    Public FillingDrainingGasPressure As Single
    Public StartRecord As Integer
    Public Property WSLabelColor As Color
    Public Property WSLabelFont As Font
    Public Property WSLabelFontItalic As Integer
    Public Property WSLabelFontBold As Integer
    Public Property WSLabelFontSize As Single
    Public Property WSLabelFontname As String = ""
#End Region

#Region "Input / Output Cost Data Variables"
    Public ZeroCostIfOptIsInitial As Integer
#End Region

#Region "Design Alert Variables"

    ''' <summary>
    ''' Declared Default, so indexing a junction directly, as in Jct(i), reads or writes
    ''' DesignAlertSetID(i). No range check is made against NumDesignAlerts.
    ''' </summary>
    Default Public Property DesignAlertSetID(Index As Integer) As Integer
        Get
            Return mvarDesignAlertSetID(Index)
        End Get
        Set(value As Integer)
            mvarDesignAlertSetID(Index) = value
        End Set
    End Property
    Public Property DesignAlertVersion(Index As Integer) As Integer
        Get
            Return mvarDesignAlertVersion(Index)
        End Get
        Set(value As Integer)
            mvarDesignAlertVersion(Index) = value
        End Set
    End Property
    Public Property DesignAlertObjType(Index As Integer) As Integer
        Get
            Return mvarDesignAlertObjType(Index)
        End Get
        Set(value As Integer)
            mvarDesignAlertObjType(Index) = value
        End Set
    End Property
#End Region

#Region "Extra Variables"
    Public JctTypeIndex As Integer
    Public VRIndex As Integer
#End Region

#Region "Global/private System Working Variables"
    Private mvarJctElevationOut As Single 'This is not used anymore since sizing now handled by JunctionList().optjobjIcon.optobjIconVertex() object
    Private mvarSolutionStatus As Integer 'Master flag indicating the solution status of this Junction
    Private mvarAbsoluteLabelX As Single 'X label location in drawing units measured from the left hand side of the sheet
    Private mvarAbsoluteLabelY As Single 'Y label location in drawing units measured from the BOTTOM of the sheet
    Public SourceJctNumber As Integer 'used for custom application boundary jcts
    Public CustomJctStatusFlag As customjctstatusEnum 'used for custom application boundary jcts
    Public JctDoneStatus As Integer 'used for custom application boundary jcts
    Public OutputGridRow As Integer
    Public OutputTransGridStartRow As Integer
    Public OutputSumTransGridStartRow As Integer
    Public OriginalTotalCost As Single
    Public OutputPressureStatic As Double
    Public OutputTemperatureStatic As Double
    Public IsDynamicMixture As Boolean 'Flag indicating this Junction has mixture data
    Public FluidComposition() As Double   'New fluid composition variable for use during the solution sequence
    Public FlowJct As Double 'Array of volume flows out of the eact Junction during solution sequence
    Public OutputMassFlowAcc As Double
    Public OutputVolFlowAcc As Double
    Public OutputMassFlowThruAcc As Double
    Public OutputVolFlowThruAcc As Double
    Public OldOutputPressureStag As Double
    Private mvarRecentOutputTemperatureStag As Double 'Actual (last) temperature computed at this Junction independent of any reset temps that may have been selected.
    Private mvarRecentOutputPressureStag As Double 'Actual (last) temperature computed at this Junction independent of any reset temps that may have been selected.
    Public GSCDesignVariableDirty As Boolean
    Public GSCDesignVariableElevation As Boolean
    Public PctDependentValues As Integer
    Public AbsoluteTime As Integer
    'Note the location 1 - 3 are used for the old Wrap Sections 3 - 5,
    'Start = 1, End = 2, and Other = 3, Location 4-99 are percetage points
    Public TransientData0 As RawDataSet 'raw data points that define the Jct during the time step STARTING time
    Public TransientData1 As RawDataSet 'raw data points that define the Jct during the time step MIDDLE time
    Public TransientData2 As RawDataSet 'raw data points that define the Jct during the time step ENDING time
    Public TransientExists As Boolean  'Flag indicating whether there are ANY transient events on this Jct.
    Public JctHasEvents As Boolean 'Flag indicating if this Junction has any events
    Public PartialPipeIndex As Integer 'File the array with the pipe index that is not vacced off from this jct
    Public SolverCost As Double 'Used to store the output from result.aft file temporarily
    Public SolverCustomName As String 'Used to store the output from result.aft file temporarily
    Private mvarStoredCdAUser As Single 'Temporary varaible used to store the UserCd for this discharge device since the MODELFILEREAD sub will recompute its value as demanded by the solver
    Public InitialCost As Double  'Used to store the original cost of an object that has contraintns applied to it
    Private mvarErrorString As String
    Public ReadOnly Property GetNumErrorArray() As Integer
        Get
            GetNumErrorArray = mvarNumErrorArray
        End Get
    End Property 'Fixed error handling variables
    'System Curve Flow Pump Variables
    Public SystemCurveMdot As Single
    'Flags to show the numbers and names only when doing batch transient output after each time step.
    Private IsNumberShown As Boolean
    Private IsNameShown As Boolean
#End Region

#Region "Data types used specifically for each individual Junction Type"
    'These data objects are used only for one type of Junction and allow the Junction code
    'to not have a ton of if/then Jct type statements.
    ' (Taken from the junction Parent class data structure)
#End Region

#Region "Tooltip Info Variables"
    Public SPID As String 'ActualComponent UniqueString
    Public SPObjType As String 'Object Data Type
    Public SPDrawingID As String 'Drawing ID
    Public SPOPCID As String 'Tag Name
    Public SPImageCenterX As Single 'Drawing Position X
    Public SPImageCenterY As Single 'Drawing Position Y
    'Data Origin of the plant data
    'Modifcation of the load profile the require resolving the model data
#End Region

#Region "Methods"

    ''' <summary>
    ''' The Static counter i lives across calls on the same junction. A setting of 1 to 3 adds
    ''' one to it and scales the color by the count. A setting of -3 to -1, or anything else,
    ''' sets it back to 0 and returns the plain value. Example: after a reset, three calls in a
    ''' row with setting 2 return ColorRGB(2)/MatrixInfo(2) times 1, then 2, then 3. A call with
    ''' -2 then returns the same base value unscaled.
    ''' </summary>
    Public Function CheckAndSetIconColors(ByRef RGBSetting As Short) As Double
        'Set the icon color on the screen
        Static i As Integer
        Dim NewColor As Double
        Select Case RGBSetting
            Case -3 To -1
                i = 0
                NewColor = ComponentData.WorkspacePref.ColorRGB(Abs(RGBSetting)) / MatLibTest.MatrixInfo(Abs(RGBSetting))
            Case 1 To 3
                i += 1
                NewColor = ComponentData.WorkspacePref.ColorRGB(RGBSetting) / MatLibTest.MatrixInfo(RGBSetting)
            Case Else
                i = 0
                NewColor = ComponentData.WorkspacePref.ColorRGB(1) / MatLibTest.MatrixInfo(1)
        End Select
        If i = 0 Then
            If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("CheckAndSetIconColors = " & NewColor, 0, "", 8, 0, False)
            CheckAndSetIconColors = NewColor
        Else
            If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("CheckAndSetIconColors = " & NewColor * i, 0, "", 8, 0, False)
            CheckAndSetIconColors = NewColor * i
        End If
    End Function

#End Region

#Region "Properties"

#Region "Junction Type Specific Layer Data"

    Friend ReadOnly Property SpecialConditionOptions As Dictionary(Of SpecCondEnum, String)
        Get
            ' Each junction type supplies its own options through the type object held in
            ' mvarInternalType.
            Return mvarInternalType.SpecialConditionOptions
        End Get
    End Property

#Region "Junction Type Specific Interface Methods and Data Variables"
    Public Property CenterX As Single
        Get
            Return mGoJunction.Center.X
        End Get
        Set(value As Single)
            'value may be negative if you use something like the mouse movement in a complex way outside the view
            If value < 0 Then value = 0
            mGoJunction.Center = New PointF(value, mGoJunction.Center.Y)
        End Set
    End Property
    Public Property CenterY As Single
        Get
            Return mGoJunction.Center.Y
        End Get
        Set(value As Single)
            'value may be negative if you use something like the mouse movement in a complex way outside the view
            If value < 0 Then value = 0
            mGoJunction.Center = New PointF(mGoJunction.Center.X, value)
        End Set
    End Property

#End Region

#End Region

#Region "Properties / Methods / Events from the Old C1Report Call Back routine"
    Public Property LabelText As String
        Get
            Return mGoJunction.AFTLabel.Text
        End Get
        Set(value As String)
            mGoJunction.AFTLabel.Text = value
        End Set
    End Property

#End Region

    Public ReadOnly Property TransientMessages(Index As Integer) As String
        Get
            ' Callers use 1-based indexes and the list is 0-based, so Index 1 reads element 0.
            ' Index 0 or an index above the list count raises an exception from List(Of T).
            Return mvarTransientMessagesList(Index - 1)
        End Get
    End Property
    Public ReadOnly Property TransientMessageTime(Index As Integer) As Single
        Get
            ' Indexed the same way as TransientMessages, so the same Index gives a message and
            ' its time.
            Return mvarTransientMessageTimeList(Index - 1)
        End Get
    End Property
#Region "Input / Output General Constraint Data Interface Modules"
    'Update the Status of the Continuous Constraint Parameters at this Junction
    Public Property ContinousConstraintStatus(ByVal nConst As Integer, ByVal nParam As Integer) As Integer
        Get
            ' Returns the default 0 when the junction has no constraints or nConst is outside
            ' 1 to NumConstraints. nParam has only a lower bound here. In EXE_Mode any error
            ' from the array access is skipped, and the value returned is still 0.
            If EXE_Mode Then On Error Resume Next
            If mvarInternalType.JctHasConstraints Then
                If nConst > 0 And nConst <= mvarInternalType.NumConstraints And nParam > 0 Then
                    Return mvarContinousConstraintStatus(nConst, nParam)
                End If
            End If
        End Get
        Set(value As Integer)
            ' The same range rules as the getter apply. A rejected index stores nothing and
            ' raises no error.
            If EXE_Mode Then On Error Resume Next
            If mvarInternalType.JctHasConstraints Then
                If nConst > 0 And nConst <= mvarInternalType.NumConstraints And nParam > 0 Then
                    mvarContinousConstraintStatus(nConst, nParam) = Value
                End If
            End If
        End Set
    End Property

#End Region

#Region "Input / Output Cost Data Interface Methods"
    Public ReadOnly Property CostDBDesc(Index As Integer) As String
        Get
            ' Names are stored from index 1. An index of 0 or above mvarNumCostDBsUsed returns
            ' Nothing.
            If Index > 0 And Index <= mvarNumCostDBsUsed Then CostDBDesc = mvarCostDBDesc(Index)
        End Get
    End Property

    Public Property CostItem(ByVal Index As Integer) As CostItem
        Get
            If EXE_Mode Then On Error Resume Next
            ' An index outside 1 to mvarNumCostItems returns Nothing on read and is ignored on
            ' write.
            If Index > 0 And Index <= mvarNumCostItems Then
                CostItem = mvarCostItem(Index)
            End If
        End Get
        Set(value As CostItem)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumCostItems Then
                mvarCostItem(Index) = Value
            End If
        End Set
    End Property

    Public Property CostMultUnits As String
        Get
            Return mvarCostMultUnits
        End Get
        Set(value As String)
            ' Units outside family 22 are ignored without error, and the previous units are
            ' kept.
            If Units_Mod.IsUnitsInFamily(22, Value) = True Then mvarCostMultUnits = Value
        End Set
    End Property

    Public Property CostType(ByVal Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error Resume Next
            ' Index 0 is accepted on read so that slot 0, paired with the total amount, can be
            ' reached. The setter only accepts 1 and above.
            If Index >= 0 And Index <= mvarNumCostTypeAmounts Then CostType = mvarCostType(Index)
        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumCostTypeAmounts Then mvarCostType(Index) = Value
        End Set
    End Property
    Public Property CostTypeAmount(ByVal Index As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Index >= 0 And Index <= mvarNumCostTypeAmounts Then CostTypeAmount = mvarCostTypeAmount(Index)
        End Get
        Set(value As Double)
            If EXE_Mode Then On Error Resume Next
            ' Slot 0 holds the computed total, so only slots 1 to mvarNumCostTypeAmounts can
            ' be set here. The getters also accept 0 so the total can be read.
            If Index > 0 And Index <= mvarNumCostTypeAmounts Then mvarCostTypeAmount(Index) = Value
            'Make the total cost the sum of all the costs that are displayed
            mvarCostTypeAmount(0) = 0.0#
            ' The total in slot 0 is rebuilt on every set, even when Index was out of range
            ' and nothing was stored. Only amounts greater than GetSpecialOutputFlags(0, True)
            ' are added. Example: slots 1 to 3 holding 100, 50 and a value at or below that
            ' flag give a total of 150. Index is ByVal, so reusing it as the loop variable
            ' does not touch the caller's value.
            For Index = 1 To mvarNumCostTypeAmounts
                If mvarCostTypeAmount(Index) > GetSpecialOutputFlags(0, True) Then mvarCostTypeAmount(0) = mvarCostTypeAmount(0) + mvarCostTypeAmount(Index)
            Next Index
        End Set
    End Property

    Public Property CostTypeDBDesc(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            ' Tabs in the stored list are shown as ", " for display. Index 0 is allowed on
            ' read.
            If Index >= 0 And Index <= mvarNumCostTypeAmounts Then CostTypeDBDesc = CommonStrings.ReplaceStringWithString(mvarCostTypeDBDesc(Index), vbTab, ", ", False)
        End Get
        Set(value As String)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mvarNumCostTypeAmounts Then
                Dim Element As Integer = 0
                Dim StrLenValue As Integer = mvarCostTypeDBDesc(Index).Length
                Dim SearchDone As Boolean = False
                ' The loop ends only on a match or when Element reaches the string length. It
                ' therefore depends on GetStringData moving Element past each tab-separated
                ' entry it reads.
                While Not SearchDone And Element < StrLenValue
                    Dim ptrData As String
                    Dim iDispose As Integer
                    GetStringData(mvarCostTypeDBDesc(Index), Element, sepTypeEnum.sepTypeTab, ptrData, iDispose, True)
                    If ptrData = Value Then SearchDone = True
                End While
                ' The list is tab-separated and holds no duplicates, and the first entry has
                ' no leading tab. Example: "A" followed by a set of "B" gives "A" & vbTab &
                ' "B", and a later set of "A" leaves it unchanged. The getter shows this as
                ' "A, B".
                If SearchDone = False Then 'This database name is not already in the list, so add it!
                    If StrLenValue = 0 Then
                        mvarCostTypeDBDesc(Index) = Value
                    Else
                        mvarCostTypeDBDesc(Index) = mvarCostTypeDBDesc(Index) & vbTab & Value
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property EnergyCostDBDesc(Index As Integer) As String
        Get
            ' Index range is 1 to mvarNumEnergyCostDBsUsed. An index outside it returns
            ' Nothing.
            If Index > 0 And Index <= mvarNumEnergyCostDBsUsed Then EnergyCostDBDesc = mvarEnergyCostDBDesc(Index)
        End Get
    End Property
#End Region

#Region "Prerequisite Junction Double Check for Custom Applications"
    ''' <summary>
    ''' The event accessors read the event-rule arrays at the given Index with no range check.
    ''' An index beyond the array bounds raises an exception. One rule's parameter, operator,
    ''' value, locations and objects share the same Index.
    ''' </summary>
    Public ReadOnly Property EventFirstLocation(Index As Integer) As Integer
        Get
            EventFirstLocation = mvarEventFirstLocation(Index)
        End Get
    End Property
    Public ReadOnly Property EventFirstObject(Index As Integer) As Integer
        Get
            EventFirstObject = mvarEventFirstObject(Index)
        End Get
    End Property
    Public ReadOnly Property EventFirstObjectIndex(Index As Integer) As Integer
        Get
            EventFirstObjectIndex = mvarEventFirstObjectIndex(Index)
        End Get
    End Property
    Public ReadOnly Property EventOperator(Index As Integer) As Integer
        Get
            EventOperator = mvarEventOperator(Index)
        End Get
    End Property
    Public ReadOnly Property EventParameter(Index As Integer) As Integer
        Get
            EventParameter = mvarEventParameter(Index)
        End Get
    End Property
    Public ReadOnly Property EventSecondLocation(Index As Integer) As Integer
        Get
            EventSecondLocation = mvarEventSecondLocation(Index)
        End Get
    End Property
    Public ReadOnly Property EventSecondObject(Index As Integer) As Integer
        Get
            EventSecondObject = mvarEventSecondObject(Index)
        End Get
    End Property
    Public ReadOnly Property EventSecondObjectIndex(Index As Integer) As Integer
        Get
            EventSecondObjectIndex = mvarEventSecondObjectIndex(Index)
        End Get
    End Property
    Public ReadOnly Property EventValueSolver(Index As Integer) As Single
        Get
            EventValueSolver = mvarEventValueSolver(Index)
        End Get
    End Property
    Public ReadOnly Property RepeatTransient(Index As Integer) As Boolean
        Get
            ' Any non-zero stored value reads as True.
            RepeatTransient = (mvarRepeatTransient(Index) <> 0)
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Code 0 returns the version of this junction's own type object. The other codes read the
    ''' shared type object for each junction type. Any code not listed returns 0.
    ''' </summary>
    Public ReadOnly Property GetJctTypeVerNum(LocalJctType As Integer) As Integer
        Get
            Select Case LocalJctType
                Case 0
                    GetJctTypeVerNum = mvarInternalType.JctTypeVerNum
                Case 5
                    GetJctTypeVerNum = JAreaChange.JctTypeVerNum
                Case 1
                    GetJctTypeVerNum = JBranch.JctTypeVerNum
                Case 10
                    GetJctTypeVerNum = JCheckValve.JctTypeVerNum
                Case 9
                    GetJctTypeVerNum = JControlValve.JctTypeVerNum
                Case 11
                    GetJctTypeVerNum = JDeadEnd.JctTypeVerNum
                Case 6
                    GetJctTypeVerNum = JElbow.JctTypeVerNum
                Case 3
                    GetJctTypeVerNum = JFlowKnown.JctTypeVerNum
                Case 20
                    GetJctTypeVerNum = JGenComp.JctTypeVerNum
                Case 15
                    GetJctTypeVerNum = JHeatExch.JctTypeVerNum
                Case 12
                    GetJctTypeVerNum = JOrifice.JctTypeVerNum
                Case 4
                    GetJctTypeVerNum = JPresKnown.JctTypeVerNum
                Case 17
                    GetJctTypeVerNum = JPump.JctTypeVerNum
                Case 21
                    GetJctTypeVerNum = JReliefValve.JctTypeVerNum
                Case 2
                    GetJctTypeVerNum = JTank.JctTypeVerNum
                Case 14
                    GetJctTypeVerNum = JScreen.JctTypeVerNum
                Case 26
                    GetJctTypeVerNum = JSeparator.JctTypeVerNum
                Case 16
                    GetJctTypeVerNum = JSpray.JctTypeVerNum
                Case 7
                    GetJctTypeVerNum = JTeeWye.JctTypeVerNum
                Case 27
                    GetJctTypeVerNum = JThreeWayValve.JctTypeVerNum
                Case 8
                    GetJctTypeVerNum = JValve.JctTypeVerNum
                Case 13
                    GetJctTypeVerNum = JVenturi.JctTypeVerNum
                Case Else
                    GetJctTypeVerNum = 0
            End Select
        End Get

    End Property

    'Fixed error handling variables
    Public ReadOnly Property GetErrorArray(Index As Integer) As String
        Get
            ' Messages are stored from index 1. An index outside 1 to mvarNumErrorArray
            ' returns Nothing.
            If Index > 0 And Index <= mvarNumErrorArray Then GetErrorArray = mvarErrorArray(Index)
        End Get
    End Property

    Public ReadOnly Property NumOpenLegsAtJct() As Integer
        Get
            ' Example: 4 legs with 1 closed gives 3 open. The result is only right if
            ' NumClosedLegsAtJct counts closed legs among the mvarNumLegsAtJct legs.
            NumOpenLegsAtJct = mvarNumLegsAtJct - NumClosedLegsAtJct
        End Get
    End Property

#Region "General Constraint Data Access Variables and Methods"
    Public ReadOnly Property JctUsesGeneralConstraints As Boolean
        Get
            JctUsesGeneralConstraints = False

            'a Jct may use general constraints if the JctType has the possiblity but it is turned off OR
            'a jct does not need to use general constraints, FIRST ask if it CAN, then ask if the constraints data exists
            Select Case JctType
                ' These two codes are never reported as using general constraints, even when
                ' constraint data exists. In GetJctTypeVerNum they map to the control valve
                ' and pump type objects. Every other type depends only on JctHasConstraints.
                Case 9, 17
                    JctUsesGeneralConstraints = False

                Case Else
                    'Other elements use the general constraints, IF the general constraint data IS available
                    If mvarInternalType.JctHasConstraints Then
                        JctUsesGeneralConstraints = True
                    End If
            End Select
        End Get
    End Property

#End Region

#Region "Legs at Junction Property Data"
    Public ReadOnly Property LegsAtJct(ByVal Index As Integer) As Integer
        Get
            ' The sign of the stored leg number is dropped here. Example: -7 reads as 7. Use
            ' LegsAtJctSigned to keep it. An index outside 1 to NumLegsAtJct returns 0.
            If Index > 0 And Index <= mvarNumLegsAtJct Then LegsAtJct = Abs(mvarLegsAtJct(Index))
        End Get
    End Property

    Public ReadOnly Property LegsAtJctSigned(ByVal Index As Integer) As Integer
        Get
            ' Returns the stored value with its sign. An index outside 1 to NumLegsAtJct
            ' returns 0.
            If Index > 0 And Index <= mvarNumLegsAtJct Then LegsAtJctSigned = mvarLegsAtJct(Index)
        End Get
    End Property
#End Region

#Region "Input / Output Cost Data General Interface Methods"

    Public ReadOnly Property GetCostForType(ByVal LocalCostType As optobjCostTypeEnum) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Returns the amount for the first slot whose type matches, or 0 if none does.
            ' Slot 0, the total, is never searched. The Double amount is narrowed to Single on
            ' return.
            GetCostForType = 0.0#
            'Check each of the costs used for this component
            For Index = 1 To mvarNumCostTypeAmounts
                If (mvarCostType(Index) = LocalCostType) Then
                    GetCostForType = mvarCostTypeAmount(Index)
                    Exit For
                End If
            Next Index
            If (GetCostForType > GetSpecialOutputFlags(0, True)) Then Exit Property
        End Get
    End Property

#End Region

    Public ReadOnly Property NumLegsAtJct() As Integer
        Get
            NumLegsAtJct = mvarNumLegsAtJct
        End Get
    End Property

#End Region

End Class
