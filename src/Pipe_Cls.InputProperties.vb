' Exposes a pipe object's inputs and results as properties: inlet and outlet stagnation values,
' vertex coordinates, diameter and area, roughness, wall and wave-speed inputs, ambient
' temperature and the pipe's tag. Several getters take a diaChangeEnum argument and choose between
' the input value, the solver value, or a reduced value. A reduced value is either scaled by
' ScalingFactor or taken from the internal-insulation calculation. Setters usually ignore an
' unchanged value, store the new one, then call a recalculation routine such as IDChange,
' RoughnessChange, SetPipeLength, UpdateWavespeed or UpdateImpedance, so derived values track
' their inputs. Changing Number carries the new tag through the tag register, scenarios,
' bookmarks, groups and linked pipes before the field itself is replaced.
Option Strict Off
Option Explicit On

Imports System.Math
Imports ZedGraph
Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.C1Excel
Imports Microsoft.Office.Interop
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop.Excel

Partial Friend Class Pipe_Cls

#Region "Output Property Declarations"

    ''' <summary>
    ''' Location 1 reads or writes the inlet value; any other Location, not only 2, maps to the
    ''' outlet.
    ''' </summary>
    Friend Property OutputTemperatureStag(ByVal Location As Integer) As Double
        Get
            ' When EXE_Mode is true, a runtime error in this accessor is skipped and execution
            ' resumes at the next statement instead of raising; the same guard recurs in many
            ' accessors below.
            If EXE_Mode Then On Error Resume Next
            If Location = 1 Then
                OutputTemperatureStag = mvarPipeTempInlet
            Else
                OutputTemperatureStag = mvarPipeTempOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = 1 Then
                mvarPipeTempInlet = Value
            Else
                mvarPipeTempOutlet = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same inlet/outlet split as OutputTemperatureStag: Location 1 is the inlet pressure, every
    ''' other value the outlet pressure.
    ''' </summary>
    Friend Property OutputPressureStag(ByVal Location As Integer) As Double
        Get
            If EXE_Mode Then On Error Resume Next
            If Location = 1 Then
                OutputPressureStag = mvarPipePressureInlet
            Else
                OutputPressureStag = mvarPipePressureOutlet
            End If
        End Get
        Set(ByVal Value As Double)
            If EXE_Mode Then On Error Resume Next
            If Location = 1 Then
                mvarPipePressureInlet = Value
            Else
                mvarPipePressureOutlet = Value
            End If
        End Set
    End Property


#End Region

#Region "Input Property Declarations"
    Friend ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property
    ''' <summary>
    ''' Constraint names are 1-based; an Index of 0, a negative Index or one beyond
    ''' mvarNumConstraints returns an empty string without touching the array.
    ''' </summary>
    Friend ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property


    'old input settunings
    Friend ReadOnly Property AmbientTemperatureDegR() As Single
        Get
            AmbientTemperatureDegR = mvarAmbientTemperatureDegR
        End Get
    End Property

    Friend Property AmbientConvectionCoef() As Single
        Get
            AmbientConvectionCoef = mvarAmbientConvectionCoef
        End Get
        Set(ByVal Value As Single)
            mvarAmbientConvectionCoef = Value
        End Set
    End Property

    Friend ReadOnly Property Coil_D_Ratio() As Single
        Get
            Coil_D_Ratio = mvarCoil_D_Ratio
        End Get
    End Property

    ''' <summary>
    ''' Input modes return mvareps. Every other mode, including the default diaSolver, uses
    ''' epsSolver when it is positive and falls back to mvareps otherwise, so an epsSolver of 0
    ''' means the input value is used.
    ''' </summary>
    Friend ReadOnly Property eps(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver) As Single
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
                    eps = mvareps
                Case Else
                    If epsSolver > 0 Then
                        eps = epsSolver
                    Else
                        eps = mvareps
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The vertex count comes from the drawn link, and the coordinate properties below use it as
    ''' the upper bound for their 1-based indices.
    ''' </summary>
    Friend ReadOnly Property NumVerticies() As Integer
        Get
            NumVerticies = mGoPipe.RealLink.PointsCount
        End Get
    End Property

    ''' <summary>
    ''' Reduced modes treat ScalingFactor as a percent cut in diameter, so area scales by its
    ''' square: a factor of 10 gives (90/100)^2 = 0.81 of the base area. When internal insulation
    ''' exists, the reduced value comes from ReducedAreaForInternalInsulation or
    ''' mvarSolverAreaSqFtReduced instead.
    ''' </summary>
    Friend ReadOnly Property Area(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolverReduced) As Single
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput
                    Area = mvarArea
                Case GlobalDeclarations.diaChangeEnum.diaInputReduced
                    If InternalInsulationExists Then
                        Area = ReducedAreaForInternalInsulation(diaChangeEnum.diaInput)
                    ElseIf ScalingFactor(diaChangeEnum.diaInput) > 0 Then
                        Area = mvarArea * ((100 - ScalingFactor(diaChangeEnum.diaInput)) / 100) ^ 2
                    Else
                        Area = mvarArea
                    End If
                Case GlobalDeclarations.diaChangeEnum.diaSolver
                    Area = mvarSolverAreaSqFt
                Case GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    If InternalInsulationExists Then
                        Area = mvarSolverAreaSqFtReduced
                    ElseIf ScalingFactor(diaChangeType) > 0 Then
                        ' This solver branch passes diaSolverReduced itself to ScalingFactor,
                        ' while the input branch above passes diaInput.
                        Area = mvarSolverAreaSqFt * ((100 - ScalingFactor(diaChangeType)) / 100) ^ 2
                    Else
                        Area = mvarSolverAreaSqFt
                    End If
            End Select

            ' Every mode is multiplied by the number of parallel pipes. For example, a base area
            ' of 0.5 with scaling 10 and 2 parallel pipes gives 0.5 × 0.81 × 2 = 0.81. A mode not
            ' listed above leaves Area at 0, so the product is 0.
            Area = Area * mvarNumParallelPipes

        End Get
    End Property

    Friend ReadOnly Property LengthTotalFeet() As Single
        Get
            LengthTotalFeet = mvarLengthTotalFeet
        End Get
    End Property

    ''' <summary>
    ''' Same selection as Area, but the scaling is linear in diameter (a factor of 10 gives 0.9 of
    ''' mvarIDFeet). There is no multiplication by the number of parallel pipes, and modes not
    ''' listed return 0.
    ''' </summary>
    Friend ReadOnly Property IDFeet(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolverReduced) As Double
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput
                    IDFeet = mvarIDFeet
                Case GlobalDeclarations.diaChangeEnum.diaInputReduced
                    If InternalInsulationExists Then
                        IDFeet = ReducedHydraulicDiameterForInternalInsulation(diaChangeEnum.diaInput)
                    ElseIf ScalingFactor(diaChangeEnum.diaInput) > 0 Then
                        IDFeet = mvarIDFeet * (100 - ScalingFactor(diaChangeEnum.diaInput)) / 100
                    Else
                        IDFeet = mvarIDFeet
                    End If
                Case GlobalDeclarations.diaChangeEnum.diaSolver
                    IDFeet = mvarSolverIDFeet
                Case GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    If InternalInsulationExists Then
                        IDFeet = mvarSolverIDFeetReduced
                    ElseIf ScalingFactor(diaChangeType) > 0 Then
                        IDFeet = mvarSolverIDFeet * (100 - ScalingFactor(diaChangeType)) / 100
                    Else
                        IDFeet = mvarSolverIDFeet
                    End If
                ' The sized modes read the value back from the transient output file for this
                ' pipe's index, opening the file first if it is not already open.
                Case GlobalDeclarations.diaChangeEnum.diaANSSized, GlobalDeclarations.diaChangeEnum.diaANSSizedReduced
                    Try
                        If Not TransOutFile.FileIsOpen Then TransOutFile.OpenFile(False)
                        ' Only the slot at this pipe's index is filled in. The arrays are sized to
                        ' MaxPipeIndex so that index is valid, and NumElements is 1.
                        Dim varpvals(MaxPipeIndex) As Double
                        Dim varIndexes(MaxPipeIndex) As Integer
                        Dim PipeIndex As Integer = PipeIndexFromTag(Number)
                        varIndexes(PipeIndex) = PipeIndex
                        Dim NumElements As Integer = 1
                        Dim OutputType As Integer = 4
                        Dim LengthUnit As String = "feet"
                        Dim FirstTime As Boolean = True
                        GetPipeOptOutputVars(NumElements, varIndexes, varpvals, OutputType, LengthUnit, PipeIndex, FirstTime)
                        Dim CurrentTransientLengthVal As Double = varpvals(PipeIndex)
                        ' The file value is used only when it exceeds the threshold from
                        ' GetSpecialOutputFlags; otherwise, or if any step throws, the input
                        ' diameter mvarIDFeet is returned.
                        If CurrentTransientLengthVal > GetSpecialOutputFlags(0, True) Then
                            IDFeet = varpvals(PipeIndex)
                        Else
                            IDFeet = mvarIDFeet
                        End If
                    Catch ex As Exception
                        IDFeet = mvarIDFeet
                    End Try

            End Select

        End Get
    End Property

    Friend Property ID() As Single
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            ' An unchanged value returns before IDChange, so recalculation runs only on a real
            ' change; zero or negative input is stored as 0.
            If mvarID = Value Then Exit Property
            If Value > 0 Then
                mvarID = Value
            Else
                mvarID = 0
            End If

            IDChange()
        End Set
    End Property

    Friend Property IDUnits() As String
        Get
            IDUnits = mvarIDUnits
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next
            ' Unlike ID, this setter runs IDChange whenever the stored units are recognized by
            ' UnitsExist, even if they did not change.
            If Not mvarIDUnits = Value Then

                mvarIDUnits = Value
            End If
            If UnitsExist(mvarIDUnits) Then
                IDChange()
            End If
        End Set
    End Property

    Friend Property OptimizeFlag() As Integer
        Get
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set
    End Property

    Friend Property LengthUnits() As String
        Get
            LengthUnits = mvarLengthUnits
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next

            'set the input property
            mvarLengthUnits = Value.Trim

            ' An empty elevation unit is replaced by "None" every time the length units are
            ' assigned.
            If mvarElevationUnits = "" Then mvarElevationUnits = "None"

            ' SetPipeLength only runs for recognized units, so an unknown unit string is stored
            ' but leaves the length values as they were.
            If UnitsExist(mvarLengthUnits) Then
                SetPipeLength()
            End If
        End Set
    End Property


    Friend Property Roughness() As Single
        Get
            Roughness = mvarRoughness
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            ' RoughnessChange runs only when the value actually changes, and input and solver
            ' roughness are kept equal.
            If mvarRoughness = Value Then Exit Property
            mvarRoughness = Value

            'always set the solver value here
            mvarSolverRoughness = mvarRoughness

            'update everything that is effected when the roughness changes
            RoughnessChange()

        End Set
    End Property


    ''' <summary>
    ''' Input modes return the entered roughness and solver modes the solver copy; any other mode
    ''' returns 0.
    ''' </summary>
    Friend ReadOnly Property RoughnessSelect(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver) As Single
        Get
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    RoughnessSelect = mvarRoughness
                Case diaChangeEnum.diaSolver, diaChangeEnum.diaSolverReduced
                    RoughnessSelect = mvarSolverRoughness
            End Select
        End Get
    End Property

    Friend Property RoughnessUnits() As String
        Get
            RoughnessUnits = mvarRoughnessUnits
        End Get
        Set(ByVal Value As String)
            If EXE_Mode Then On Error Resume Next
            ' If the trimmed value already matches the input units, the jump goes straight to
            ' syncing the solver units. Units that UnitsExist does not recognize are stored as
            ' "None".
            If mvarRoughnessUnits = Value.Trim Then GoTo CheckSolverUnits
            If UnitsExist(Value) Then
                mvarRoughnessUnits = Value.Trim
            Else
                mvarRoughnessUnits = "None"
            End If
            RoughnessChange()

CheckSolverUnits:
            ' The solver units are then copied from the input units, with a second
            ' RoughnessChange. For example, switching between two valid units updates the input
            ' units and recalculates, then finds the solver units differ, copies them and
            ' recalculates again.
            If mvarSolverRoughnessUnits = mvarRoughnessUnits Then Exit Property
            mvarSolverRoughnessUnits = mvarRoughnessUnits
            RoughnessChange()

        End Set
    End Property


    ''' <summary>
    ''' Mirrors RoughnessSelect for the unit strings; RoughnessTypeSelect below applies the same
    ''' split to the roughness type.
    ''' </summary>
    Friend ReadOnly Property RoughnessUnitsSelect(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver) As String
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
                    RoughnessUnitsSelect = mvarRoughnessUnits
                Case GlobalDeclarations.diaChangeEnum.diaSolver, GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    RoughnessUnitsSelect = mvarSolverRoughnessUnits
            End Select
        End Get
    End Property

    Friend Property RoughnessType() As Integer
        Get
            RoughnessType = mvarRoughnessType
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode Then On Error Resume Next
            ' As with Roughness, an unchanged type exits early, and the solver type is always
            ' overwritten with the input type.
            If mvarRoughnessType = Value Then Exit Property

            mvarRoughnessType = Value

            'always set the solver value here
            mvarSolverRoughnessType = mvarRoughnessType

            'update everything that is effected when the roughness changes
            RoughnessChange()
        End Set
    End Property

    Friend ReadOnly Property RoughnessTypeSelect(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaSolver) As Integer
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
                    RoughnessTypeSelect = mvarRoughnessType
                Case GlobalDeclarations.diaChangeEnum.diaSolver, GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    RoughnessTypeSelect = mvarSolverRoughnessType
            End Select
        End Get
    End Property

    Friend Property Number() As Integer
        Get
            Return mvarNumber
        End Get
        Set(ByVal newNum As Integer)

            If EXE_Mode Then On Error Resume Next

            ' Setting the same number does nothing. While LoadFlag is set, the register, scenario,
            ' bookmark, group and link updates are skipped, but the later graph, alert, junction
            ' and layer updates still run.
            If newNum = mvarNumber Then Exit Property

            If Not LoadFlag Then

                'see if the tag is valid
                Dim IsOK2UseTag As Boolean = PipeTagRegister.IsTagOKToUse(newNum)
                ' A tag the register rejects is still accepted when it is 100000 and RenumberFlag
                ' is set.
                If Not IsOK2UseTag And newNum = 100000 And RenumberFlag Then IsOK2UseTag = True

                'set the new tag in this scenario
                If Not IsOK2UseTag Then
                    Dim msg As String = "Pipe P" & ToSTR(mvarNumber) & " cannot be changed to P" & ToSTR(newNum) & "."
                    ' On rejection the user sees a message naming the old and new tags, and the
                    ' number is left unchanged.
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Property
                End If

                'change the pipe tag
                PipeTagRegister.ChangeTag(mvarNumber, newNum, ScenarioMgr.CurrentPathName, PipeIndex)

                ' Each call here and below receives both the old number (mvarNumber) and the new
                ' one. mvarNumber is overwritten only at the end, so every update can still find
                ' entries under the old tag.
                ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ChangeScenarioJctPipe(objtypesEnum.objtypePipe, mvarNumber, newNum, mvarName, 0)

                'change any connections (jcts. etc. that go to this pipe)
                'note: only allow connections from the current scenario and its parents or children
                '      since changes in a child scenario should not effect objects in its parents
                'for the current scenario and Lower (parent) branches
                'Change the connection tags for ANC and ANCCompleted lists
                ScenarioMgr.ChangeChildrenTags(2, ScenarioMgr.CurrentPathName, mvarNumber, newNum, mvarName, 0)

                'change the pipe tag in the bookmark object
                Bookmarks.ChangeBookmarkTag(mvarNumber, newNum, 2)

                'change the pipe tag in the groups object
                WkspGroups.ChangeObjTag(objtypesEnum.objtypePipe, mvarNumber, newNum)

                'if the tag is not used in a parent, then change it
                'additionally, any other scenario will have the most up-to-date version of the object
                If Not PipeTagRegister.IsTagUsedInAParentScenario(mvarNumber) Then GSCManager.ChangeObjTag(2, mvarNumber, newNum)

                Dim i As Integer
                For i = 1 To MaxPipeIndex
                    If i <> PipeIndex Then
                        With PipeObj(i)
                            ' Every other pipe whose positive LinkData equals this pipe's old
                            ' number is pointed at the new number; this pipe's own slot is
                            ' skipped.
                            If .LinkData = mvarNumber And .LinkData > 0 Then
                                .LinkData = newNum
                            End If
                        End With
                    End If
                Next

                'Set All Scenario Comparison Layers To Reload
                SetAllScenarioComparisonLayersReloadFlag()
            End If


            'change any graph items that use this object
            If mvarNumber <> 0 Then
                ' Graph items are renumbered only when there was a previous, nonzero number.
                GraphItemsUpdatePipeTags(mvarNumber, newNum)
            End If

            ' check if any designalerts have this object's tag or a related tag
            If NumDesignAlerts > 0 Then
                ' Refresh the DesignAlert Mgr Tags
                DesignAlertMgr.ReMapAllObjectsAndSets()
            End If

            'a graphics update is now required
            If Not ThisIsATempObj Then GraphicsChange = True

            'change the jct tags
            ChangeJctsOnNumChange(mvarNumber, newNum)

            'update any floating units for this object
            LayerRenumberObject(mvarNumber, newNum, True)

            'change the object number
            mvarNumber = newNum

            ' The label is redrawn with the new number unless loading.
            If Not LoadFlag Then UpdateLabel(True)
        End Set
    End Property

    Friend Property Name() As String
        Get
            Return mvarName
        End Get
        Set(ByVal Value As String)


            If EXE_Mode Then On Error Resume Next

            Dim newName As String
            ' The name is passed through Clean_String before comparison, so a value that cleans to
            ' the current name changes nothing.
            newName = Clean_String(Value)
            If mvarName = newName Then GoTo ExitHop
            ' Temporary objects take the new name without raising GraphicsChange.
            If ThisIsATempObj Then GoTo SetName

            'a graphics update is now required
            GraphicsChange = True
SetName:
            'reset the pipe name
            mvarName = newName
            Exit Property
ExitHop:
        End Set
    End Property

    Friend Property NSections() As Integer
        Get
            NSections = mvarNSections
        End Get
        Set(ByVal Value As Integer)
            mvarNSections = Value
        End Set
    End Property

    Friend Overloads ReadOnly Property GetErrorString() As String
        Get
            GetErrorString = mvarErrorString
            ' Reading clears the stored message, so a second read without a new error returns an
            ' empty string.
            mvarErrorString = ""
        End Get
    End Property


    ' multiple pipes definition
    Friend Property NumParallelPipes() As Integer
        Get
            NumParallelPipes = mvarNumParallelPipes
        End Get
        Set(ByVal Value As Integer)
            mvarNumParallelPipes = Value
            ' Counts below 1 are raised to 1 (0 or -3 both become 1), which keeps the Area
            ' multiplier positive.
            If mvarNumParallelPipes < 1 Then mvarNumParallelPipes = 1
        End Set
    End Property


    Friend ReadOnly Property YCenter() As Single
        Get
            ' The center is the midpoint of the first and last vertices only, not of every vertex.
            ' The arrays are 1-based, so the last vertex is at index PointsCount.
            Return 0.5 * (mvarY(1) + mvarY(mGoPipe.RealLink.PointsCount))
        End Get
    End Property

    Friend ReadOnly Property XCenter() As Single
        Get
            Return 0.5 * (mvarX(1) + mvarX(mGoPipe.RealLink.PointsCount))
        End Get
    End Property


    ''' <summary>
    ''' An index outside 1 to mvarNumCostDBsUsed assigns nothing, so the getter returns Nothing.
    ''' </summary>
    Friend ReadOnly Property CostDBDesc(ByVal Index As Integer) As String
        Get
            If Index > 0 And Index <= mvarNumCostDBsUsed Then
                CostDBDesc = mvarCostDBDesc(Index)
            End If
        End Get
    End Property

    Friend Property CostMultUnits() As String
        Get
            CostMultUnits = mvarCostMultUnits
        End Get
        Set(ByVal value As String)
            ' Units outside the cost-multiplier family are ignored and the previous units are
            ' kept.
            If IsUnitsInFamily(GlobalDeclarations.unitsTypesEnum.unitsCostMult, value) Then
                mvarCostMultUnits = value
            End If
        End Set
    End Property

    Friend Property Xwksp(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Coordinates are 1-based up to the link's vertex count. An out-of-range read returns
            ' 0 and an out-of-range write is ignored. The wksp properties use mvarX/mvarY/mvarZ,
            ' and the Actual properties use the matching actual arrays.
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                Xwksp = 0
            Else
                Xwksp = mvarX(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
                mvarX(Index) = Value
            End If
        End Set
    End Property

    Friend Property XActual(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                XActual = 0
            Else
                XActual = mvarXactual(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
                mvarXactual(Index) = Value
            End If
        End Set
    End Property

    Friend Property YActual(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                YActual = 0
            Else
                YActual = mvarYactual(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
                mvarYactual(Index) = Value
            End If
        End Set
    End Property

    Friend Property Ywksp(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                Ywksp = 0
            Else
                Ywksp = mvarY(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
                mvarY(Index) = Value
            End If
        End Set
    End Property

    Friend Property ZActual(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                ZActual = 0
            Else
                ZActual = mvarZactual(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
                mvarZactual(Index) = Value
            End If
        End Set
    End Property

    Friend Property Zwksp(ByVal Index As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            If Index <= 0 Or Index > mGoPipe.RealLink.PointsCount Then
                Zwksp = 0
            Else
                Zwksp = mvarZ(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode Then On Error Resume Next
            If Index > 0 And Index <= mGoPipe.RealLink.PointsCount Then
            End If
        End Set
    End Property

    Friend ReadOnly Property PointEnd() As PointF
        Get
            Try
                ' The link's own points are 0-based, so the end is at PointsCount - 1. If GetPoint
                ' throws, the exception is swallowed and the default PointF (0,0) is returned;
                ' PointStart below behaves the same way.
                PointEnd = mGoPipe.RealLink.GetPoint(mGoPipe.RealLink.PointsCount - 1)
            Catch ex As Exception
            End Try
        End Get
    End Property

    Friend ReadOnly Property PointStart() As PointF
        Get
            Try
                PointStart = mGoPipe.RealLink.GetPoint(0)
            Catch ex As Exception
            End Try
        End Get
    End Property

    Friend Property HTResistance(ByVal Index As Integer) As HeatTransferResistance
        Get
            If EXE_Mode Then On Error Resume Next
            HTResistance = mvarHTResistance(Index)
        End Get
        Set(ByVal Value As HeatTransferResistance)
            If EXE_Mode Then On Error Resume Next
            ' The slot is cleared before the new value is stored. Only indices 1 and 6 then
            ' refresh convection coefficients through UpdateConvCoefficients.
            mvarHTResistance(Index) = Nothing
            mvarHTResistance(Index) = Value
            Select Case Index
                Case 1
                    UpdateConvCoefficients(Index)
                Case 6
                    UpdateConvCoefficients(Index)
            End Select
        End Set
    End Property

    Friend ReadOnly Property OutputPipePressureAverage(Optional ByVal SectionNumber As Integer = -1) As Double
        Get
            ' Stored results are used when inlet plus outlet is nonzero. With no section number
            ' the result is the plain mean, so 100 and 80 give 90. With a section number,
            ' Interpolate_Y_Variant receives the range 0 to twice the wall section count plus the
            ' inlet and outlet pressures.
            If mvarPipePressureInlet + mvarPipePressureOutlet <> 0 Then
                If SectionNumber < 0 Then
                    OutputPipePressureAverage = (mvarPipePressureInlet + mvarPipePressureOutlet) / 2
                Else
                    OutputPipePressureAverage = CDbl(Interpolate_Y_Variant(SectionNumber, 0, 2 * mvarPipeWallHT.NumSections, mvarPipePressureInlet, mvarPipePressureOutlet))
                End If
            Else
                ' Without stored results, the mean of the two junction stagnation pressures is
                ' tried, but only when both junction indices are set.
                If UpstreamJctIndex > 0 And DownstreamJctIndex > 0 Then
                    OutputPipePressureAverage = (JctObj(UpstreamJctIndex).OutputPressureStag + JctObj(DownstreamJctIndex).OutputPressureStag) / 2
                    ' A junction mean of zero or less, or missing junctions, falls back to 14.7
                    ' psia when FluidGroup is nonzero. Otherwise it uses FluidPressure converted
                    ' to psia if its units are recognized, and 14.7 psia if they are not.
                    If OutputPipePressureAverage <= 0 Then
                        If FluidGroup <> 0 Then
                            OutputPipePressureAverage = 14.7 'psia
                        Else
                            If UnitsExist(FluidPressureUnits) Then
                                OutputPipePressureAverage = ConvertPressure(FluidPressure, FluidPressureUnits, "psia", -1)
                            Else
                                OutputPipePressureAverage = 14.7
                            End If
                        End If
                    End If
                Else
                    If FluidGroup <> 0 Then
                        OutputPipePressureAverage = 14.7
                    Else
                        If UnitsExist(FluidPressureUnits) Then
                            OutputPipePressureAverage = ConvertPressure(FluidPressure, FluidPressureUnits, "psia", -1)
                        Else
                            OutputPipePressureAverage = 14.7 'psia
                        End If
                    End If
                End If
            End If
        End Get
    End Property

    Friend ReadOnly Property PipeElevationFeet(ByVal Location As Integer) As Single
        Get
            If EXE_Mode Then On Error Resume Next
            ' Location 1 is the start elevation and 2 is the end elevation of the last length
            ' segment; any other value returns 0.
            If Location = 1 Then
                PipeElevationFeet = mvarBeginElevationFeet
            ElseIf Location = 2 Then
                PipeElevationFeet = mvarLengthSegmentEndElevFeet(mvarNumLengthSegments)
            End If
        End Get
    End Property

    Friend WriteOnly Property WallConductivityConstantData(ByVal Index As Integer) As Single
        Set(ByVal Value As Single)
            mvarWallConductivityConstantData(Index) = Value
        End Set
    End Property

    Friend Property WallThickness() As Single
        Get
            WallThickness = mvarWallThickness
        End Get
        Set(ByVal Value As Single)
            ' Each wave-speed input below exits on an unchanged value. Those with units call
            ' UpdateWavespeed only when their own unit string is recognized, so a value entered
            ' before its units is stored without recalculation. PoissonRatio, the restraint fields
            ' and the buried-pipe percent always recalculate.
            If mvarWallThickness = Value Then Exit Property
            mvarWallThickness = Value
            If UnitsExist(mvarWallThicknessUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property WallThicknessUnits() As String
        Get
            WallThicknessUnits = mvarWallThicknessUnits
        End Get
        Set(ByVal Value As String)
            If mvarWallThicknessUnits = Value Then Exit Property
            mvarWallThicknessUnits = Value
            ' Setting recognized units triggers the recalculation that was skipped if the
            ' thickness was entered before valid units existed.
            If UnitsExist(mvarWallThicknessUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property ModulusElasticity() As Single
        Get
            ModulusElasticity = mvarModulusElasticity
        End Get
        Set(ByVal Value As Single)
            If mvarModulusElasticity = Value Then Exit Property
            mvarModulusElasticity = Value
            If UnitsExist(mvarModulusElasticityUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property ModulusElasticityUnits() As String
        Get
            ModulusElasticityUnits = mvarModulusElasticityUnits
        End Get
        Set(ByVal Value As String)
            If mvarModulusElasticityUnits = Value Then Exit Property
            mvarModulusElasticityUnits = Value
            If UnitsExist(mvarModulusElasticityUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property PoissonRatio() As Single
        Get
            PoissonRatio = mvarPoissonRatio
        End Get
        Set(ByVal Value As Single)
            If mvarPoissonRatio = Value Then Exit Property
            mvarPoissonRatio = Value
            UpdateWavespeed()
        End Set
    End Property

    Friend Property RestraintType() As Integer
        Get
            RestraintType = mvarRestraintType
        End Get
        Set(ByVal Value As Integer)
            If mvarRestraintType = Value Then Exit Property
            mvarRestraintType = Value
            UpdateWavespeed()
        End Set
    End Property

    Friend Property RestraintValue() As Single
        Get
            RestraintValue = mvarRestraintValue
        End Get
        Set(ByVal Value As Single)
            If mvarRestraintValue = Value Then Exit Property
            mvarRestraintValue = Value
            UpdateWavespeed()
        End Set
    End Property

    Friend Property RockSoilRigidity() As Single
        Get
            RockSoilRigidity = mvarRockSoilRigidity
        End Get
        Set(ByVal Value As Single)
            If mvarRockSoilRigidity = Value Then Exit Property
            mvarRockSoilRigidity = Value
            If UnitsExist(mvarRockSoilRigidityUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property RockSoilRigidityUnits() As String
        Get
            RockSoilRigidityUnits = mvarRockSoilRigidityUnits
        End Get
        Set(ByVal Value As String)
            If mvarRockSoilRigidityUnits = Value Then Exit Property
            mvarRockSoilRigidityUnits = Value
            If UnitsExist(mvarRockSoilRigidityUnits) Then UpdateWavespeed()
        End Set
    End Property

    Friend Property BuriedPipePercentWavespeedIncreased() As Single
        Get
            BuriedPipePercentWavespeedIncreased = mvarBuriedPipePercentWavespeedIncreased
        End Get
        Set(ByVal Value As Single)
            If mvarBuriedPipePercentWavespeedIncreased = Value Then Exit Property
            mvarBuriedPipePercentWavespeedIncreased = Value
            UpdateWavespeed()
        End Set
    End Property

    Friend Property Wavespeed() As Single
        Get
            Wavespeed = mvarWavespeed
        End Get
        Set(ByVal Value As Single)
            ' Wave speed and its units feed UpdateImpedance rather than UpdateWavespeed.
            If mvarWavespeed = Value Then Exit Property
            mvarWavespeed = Value
            UpdateImpedance()
        End Set
    End Property

    Friend Property WavespeedUnits() As String
        Get
            WavespeedUnits = mvarWavespeedUnits
        End Get
        Set(ByVal Value As String)
            If mvarWavespeedUnits = Value Then Exit Property
            mvarWavespeedUnits = Value
            UpdateImpedance()
        End Set
    End Property

    Friend Property WallConductivityIndex(ByVal Index As Integer) As Integer
        Get
            WallConductivityIndex = mvarWallConductivityIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarWallConductivityIndex(Index) = Value
        End Set
    End Property

    Friend Property AmbientTemperature() As Single
        Get
            AmbientTemperature = mvarAmbientTemperature
        End Get
        Set(ByVal Value As Single)
            mvarAmbientTemperature = Value
            ' The isothermal temperature is reset to -1 first and restored only when the units are
            ' recognized and the model is Isothermal. With unrecognized units the value is stored,
            ' but mvarAmbientTemperatureDegR keeps its previous value.
            mvarIsothermalTemperatureDegR = -1
            If UnitsExist(mvarAmbientTemperatureUnits) Then
                ' ConvertTemperature turns the entered value into the field that
                ' AmbientTemperatureDegR returns.
                mvarAmbientTemperatureDegR = ConvertTemperature(mvarAmbientTemperature, mvarAmbientTemperatureUnits, "")
                If mvarHeatTransferModel = GlobalDeclarations.HT.Isothermal Then mvarIsothermalTemperatureDegR = mvarAmbientTemperatureDegR
            End If
        End Set
    End Property

#End Region

End Class
