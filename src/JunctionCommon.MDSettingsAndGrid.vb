' Routes per-junction-type MD work to the member object that matches a junction type code, and
' turns a junction's MD parameters into display text. FillMDGrid and GetMDParameterValue walk
' parameter IDs and format the common ones here, for example name, elevation, initial guesses,
' connected pipes and special condition. Any ID they do not recognise goes to mvarInternalType for
' type-specific text. GetMDParamDictionary builds the ID-to-label map in three blocks: common
' entries, then the type's own entries, then display options, and it reports where the type block
' starts and ends. MakeTempMDSettings and ResetMDToTempSettings treat type code 0 as every type
' code from 1 to 29, and any other code as that single type.
Imports System.Text
Imports C1.Win.C1FlexGrid

Partial Friend Class JunctionCommon

#Region "Global Declarations For This Class"

#Region "Declaration Of Variables For Properties"

  ''' <summary>
  ''' Reported as MD parameter 14 through ToSTR, in both the grid row and the single-value lookup.
  ''' </summary>
  Public DesignFactor As Single
  ''' <summary>
  ''' The methods here read temperature units through InitialTemperatureUnits, not through this
  ''' field.
  ''' </summary>
  Private mvarInitialTemperatureUnits As String
  ''' <summary>
  ''' Holds the special-condition code shown under MD parameter 101, where -1 and 0 are generic and
  ''' 1 to 7 map to labels. For codes 1, 2 and 5 the label also depends on JctType.
  ''' </summary>
  Private mvarSpecialCondition As Integer
  ''' <summary>
  ''' Read under MD parameter 12, where -1 means "Shown" and 0 means "Not Shown". Any other value
  ''' writes no grid cell and leaves the lookup result as Nothing.
  ''' </summary>
  Public ShowInOutput As Integer
  ''' <summary>
  ''' Emptied together with mvarNumCostDBsUsed by ClearAllCostDBs.
  ''' </summary>
  Private mvarCostDBDesc() As String
  ''' <summary>
  ''' Emptied together with mvarNumEnergyCostDBsUsed by ClearAllCostDBs when it is called with
  ''' IsEnergyCost True.
  ''' </summary>
  Private mvarEnergyCostDBDesc() As String

#End Region

#End Region

#Region "Methods"
    ''' <summary>
    ''' Passes the clear request to the one member object that matches LocalJctType. A code with no
    ''' Case here does nothing, and the ByRef argument is read but never written.
    ''' </summary>
    Public Sub ClearAllMDParams(ByRef LocalJctType As Integer)
        ' In EXE_Mode, any statement that raises an error is skipped and execution goes on with
        ' the next one. In other modes the error goes back to the caller.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Select Case LocalJctType
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                mvarAreaChange.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                mvarBranch.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                mvarCheckValve.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                mvarControlValve.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                mvarDeadEnd.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                mvarElbow.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                mvarFlowKnown.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                mvarGenComp.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                mvarHeatExch.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                mvarOrifice.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                mvarPressureKnown.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                mvarPump.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                mvarReliefValve.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                mvarScreen.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                mvarSeparator.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                mvarSpray.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                mvarTank.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                mvarTeeWye.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                mvarThreeWayValve.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                mvarValve.ClearAllJctTypeMDParams()
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                mvarVenturi.ClearAllJctTypeMDParams()
        End Select
    End Sub

    ''' <summary>
    ''' Empties one of the two description arrays and zeroes its matching count, so the count and
    ''' the array stay in step. After Erase the array is Nothing, so code that reads it must check
    ''' the count first instead of indexing.
    ''' </summary>
    Public Sub ClearAllCostDBs(Optional ByRef IsEnergyCost As Boolean = False)
        If Not IsEnergyCost Then
            mvarNumCostDBsUsed = 0
            Erase mvarCostDBDesc
        Else
            mvarNumEnergyCostDBsUsed = 0
            Erase mvarEnergyCostDBDesc
        End If
    End Sub

    ''' <summary>
    ''' The count goes to zero, but ReDim with an upper bound of 1 leaves a two-slot array (indexes
    ''' 0 and 1) instead of Nothing. Index 1 can still be addressed after the clear.
    ''' </summary>
    Public Sub ClearAllKBaseCostIndexes()
        mvarNumKBaseCosts = 0
        ReDim mvarKBaseCostIndex(1)
    End Sub

    ''' <summary>
    ''' A type code of 0 means every code from 1 to 29. For example, passing 0 makes the loop visit
    ''' each code, while passing the PUMP code makes it run once and call only mvarPump. Codes in
    ''' the range that have no Case below are passed over without effect.
    ''' </summary>
    Public Sub MakeTempMDSettings(ByRef LocalJctType As Integer)
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' The bounds are set so that one loop covers both the all-types request and the
        ' single-type request.
        Dim FirstType, LastType As Integer
        If LocalJctType = 0 Then
            FirstType = 1
            LastType = 29
        Else
            FirstType = LocalJctType
            LastType = LocalJctType
        End If
        Dim JctTypeIdx As Integer
        For JctTypeIdx = FirstType To LastType
            Select Case JctTypeIdx
                Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                    mvarAreaChange.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                    mvarBranch.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                    mvarCheckValve.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                    mvarControlValve.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                    mvarDeadEnd.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                    mvarElbow.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                    mvarFlowKnown.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                    mvarGenComp.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                    mvarHeatExch.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                    mvarOrifice.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                    mvarPressureKnown.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                    mvarPump.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                    mvarReliefValve.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                    mvarScreen.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                    mvarSeparator.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                    mvarSpray.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.TANK
                    mvarTank.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                    mvarTeeWye.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                    mvarThreeWayValve.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.VALVE
                    mvarValve.MakeTempJctTypeMDSettings()
                Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                    mvarVenturi.MakeTempJctTypeMDSettings()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Uses the same rule as MakeTempMDSettings, where 0 selects codes 1 to 29 and any other code
    ''' selects only that type. ClearTempOnly is passed unchanged to each type object, which decides
    ''' what it means.
    ''' </summary>
    Public Sub ResetMDToTempSettings(ByRef LocalJctType As Integer, Optional ByRef ClearTempOnly As Boolean = False)
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' The loop bounds mirror MakeTempMDSettings, so a call with 0 reaches the same set of type
        ' objects there and here.
        Dim FirstType, LastType As Integer
        If LocalJctType = 0 Then
            FirstType = 1
            LastType = 29
        Else
            FirstType = LocalJctType
            LastType = LocalJctType
        End If
        Dim JctTypeIdx As Integer
        For JctTypeIdx = FirstType To LastType
            Select Case JctTypeIdx
                Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                    mvarAreaChange.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                    mvarBranch.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                    mvarCheckValve.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                    mvarControlValve.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                    mvarDeadEnd.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                    mvarElbow.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                    mvarFlowKnown.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                    mvarGenComp.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                    mvarHeatExch.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                    mvarOrifice.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                    mvarPressureKnown.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                    mvarPump.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                    mvarReliefValve.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                    mvarScreen.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                    mvarSeparator.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                    mvarSpray.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.TANK
                    mvarTank.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                    mvarTeeWye.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                    mvarThreeWayValve.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.VALVE
                    mvarValve.ResetJctTypeMDToTempSettings(ClearTempOnly)
                Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                    mvarVenturi.ResetJctTypeMDToTempSettings(ClearTempOnly)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Builds one tab-separated row, with the junction number first and then one cell per MD
    ''' parameter ID in the order mvarInternalType lists them. Grid columns must be laid out in the
    ''' same order. A RowFill of 0 appends a new row; any other value overwrites row GridRow. Either
    ''' way, the row's RowData is tagged with JctIndex so the row can be traced back to its
    ''' junction.
    ''' </summary>
    Public Sub FillMDGrid(ByRef LocalJctType As Integer, ByRef GridRow As Integer, ByRef LocalGrid As RENVEVIAGrid, ByVal RowFill As Integer, Optional ByRef ScenarioName As String = "")
        Dim GridString As New StringBuilder
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' Runs before the loop reads NumMDParams and MDParam from mvarInternalType.
        mvarInternalType.TransferMDSettings()
        If ScenarioName = "" Then
            ' The "###0" format gives digits with no grouping separator, so 7 becomes "7" and
            ' 12345 becomes "12345". With a scenario name such as "Base", the first cell becomes
            ' "12345 - Base".
            GridString.Append(Format(mvarNumber, "###0"))
        Else
            GridString.Append(Format(mvarNumber, "###0") & " - " & ScenarioName)
        End If
        Dim MDParamID, PipeIdx As Integer
        Dim TempStr As String
        Dim ParamIdx As Integer
        ' Each pass appends a tab and then the parameter's cell or cells. Elevation, pressure and
        ' temperature take two cells (value and unit), and the delegated IDs let the type object
        ' append what it needs.
        For ParamIdx = 1 To mvarInternalType.NumMDParams
            MDParamID = mvarInternalType.MDParam(ParamIdx)
            Select Case MDParamID
                Case 2
                    GridString.Append(vbTab & mvarName)
                Case 9
                    If Defined Then
                        GridString.Append(vbTab & "Yes")
                    Else
                        GridString.Append(vbTab & "No")
                    End If
                Case 5
                    ' When no elevation unit exists, two tabs are still written, so the missing
                    ' value and unit cells keep the following columns aligned.
                    If CommonStrings.UnitsExist(ElevationUnits) Then
                        If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                            GridString.Append(vbTab & CommonStrings.ToSTR(Elevation) & vbTab & Units_Mod.GetCustomDisplayUnit(0, ElevationUnits))
                        Else
                            GridString.Append(vbTab & CommonStrings.ToSTR(Elevation) & vbTab & Units_Mod.GetCustomDisplayUnit(0, ElevationUnits))
                        End If
                    Else
                        GridString.Append(vbTab & vbTab)
                    End If
                Case 14
                    GridString.Append(vbTab & CommonStrings.ToSTR(DesignFactor))
                Case 6
                    ' FormattedNumber gets the pressure as all three of its numeric arguments,
                    ' along with the output digit setting. The unit family comes from
                    ' getInitialPressureUnitFam, not from a fixed family number.
                    If CommonStrings.UnitsExist(InitialPressureUnits) Then
                        If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                            TempStr = CommonNumbers.FormattedNumber(InitialPressure, InitialPressure, InitialPressure, ComponentData.OutputData.Digits)
                            GridString.Append(vbTab & TempStr & vbTab & Units_Mod.GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits))
                        Else
                            TempStr = CommonNumbers.FormattedNumber(InitialPressure, InitialPressure, InitialPressure, ComponentData.OutputData.Digits)
                            GridString.Append(vbTab & TempStr & vbTab & Units_Mod.GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits))
                        End If
                    Else
                        ' Two empty cells stand in for the value and unit columns when pressure
                        ' units are missing.
                        GridString.Append(vbTab & vbTab)
                    End If
                Case 7
                    If CommonStrings.UnitsExist(InitialTemperatureUnits) Then
                        ' Tanks and other types both map the stored temperature unit through
                        ' GetCustomDisplayUnit with family 7. Elevation and
                        ' pressure make the same call in both branches.
                        If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                            TempStr = CommonNumbers.FormattedNumber(InitialTemperature, InitialTemperature, InitialTemperature, ComponentData.OutputData.Digits)
                            GridString.Append(vbTab & TempStr & vbTab & Units_Mod.GetCustomDisplayUnit(7, InitialTemperatureUnits))
                        Else
                            TempStr = CommonNumbers.FormattedNumber(InitialTemperature, InitialTemperature, InitialTemperature, ComponentData.OutputData.Digits)
                            GridString.Append(vbTab & TempStr & vbTab & Units_Mod.GetCustomDisplayUnit(7, InitialTemperatureUnits))
                        End If
                    Else
                        ' Two empty cells stand in for the temperature value and unit when its
                        ' units are missing.
                        GridString.Append(vbTab & vbTab)
                    End If
                Case 10
                    ' All connected pipe numbers share one cell, joined by commas. For example,
                    ' pipes 3 and 8 give "3,8", and a junction with no pipes gives an empty cell.
                    GridString.Append(vbTab)
                    For PipeIdx = 1 To mvarNumberOfPipes
                        If PipeIdx > 1 Then
                            GridString.Append(",")
                        End If
                        GridString.Append(CommonStrings.ToSTR(mvarPipeNumber(PipeIdx)))
                    Next
                Case 3
                    ' An empty custom name still writes a tab, so the column is kept as a blank
                    ' cell.
                    If Not CommonStrings.EmptyString(CustomName) Then
                        GridString.Append(vbTab & CustomName)
                    Else
                        GridString.Append(vbTab)
                    End If
                Case 30
                    TempStr = CommonStrings.ToSTR(NumDesignAlerts)
                    GridString.Append(vbTab & TempStr)
                Case 101
                    ' Turns the stored code into a label. For example, code 1 on a pump gives
                    ' "Off" and code 1 on an orifice gives "Closed", while code 2 on a control
                    ' valve gives "Fully Open - No Control". A code outside the listed ones, such
                    ' as 8, falls to "N/A".
                    Select Case mvarSpecialCondition
                        Case -1
                            GridString.Append(vbTab & "N/A")
                        Case 0
                            GridString.Append(vbTab & "None")
                        Case 1
                            Select Case JctType
                                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                                    GridString.Append(vbTab & "Failed Closed")
                                Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                                    GridString.Append(vbTab & "Flow Off")
                                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                                    GridString.Append(vbTab & "Off")
                                Case Else
                                    GridString.Append(vbTab & "Closed")
                            End Select
                        Case 2
                            Select Case JctType
                                Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                                    GridString.Append(vbTab & "Failed Open")
                                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                                    GridString.Append(vbTab & "Fully Open - No Control")
                                Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                                    GridString.Append(vbTab & "No Heat Transfer")
                                Case GlobalDeclarations.JunctionTypeEnum.PUMP
                                    GridString.Append(vbTab & "Off With Flow Through")
                                Case Else
                                    GridString.Append(vbTab & "Open")
                            End Select
                        ' Only a control valve has a label for code 6 here.
                        Case 6
                            Select Case JctType
                                Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                                    GridString.Append(vbTab & "Fully Open - Never Control")
                            End Select
                        Case 3
                            GridString.Append(vbTab & "Pipe #1 Closed")
                        Case 4
                            GridString.Append(vbTab & "Pipe #2 Closed")
                        Case 5
                            GridString.Append(vbTab & "Ignored")
                        Case 7
                            GridString.Append(vbTab & "No Inflow")
                        Case Else
                            GridString.Append(vbTab & "N/A")
                    End Select
                Case 4
                    ' Maps the 0 to 3 display choice to its label. A value outside that range
                    ' appends nothing.
                    Select Case ShowNameNum
                        Case 0
                            GridString.Append(vbTab & "None")
                        Case 1
                            GridString.Append(vbTab & "Number")
                        Case 2
                            GridString.Append(vbTab & "Name")
                        Case 3
                            GridString.Append(vbTab & "Number & Name")
                    End Select
                Case 11
                    ' Only the values 0 and 5 are recognised here as the workspace setting.
                    Select Case ShowOnWorkspace
                        Case 0
                            GridString.Append(vbTab & "Not Shown")
                        Case 5
                            GridString.Append(vbTab & "Shown")
                    End Select
                Case 12
                    Select Case ShowInOutput
                        Case -1
                            GridString.Append(vbTab & "Shown")
                        Case 0
                            GridString.Append(vbTab & "Not Shown")
                    End Select
                ' Any ID not handled above goes to the type object, along with this junction and
                ' the builder. The type object appends its own tab-prefixed cells to the same row.
                Case Else
                    mvarInternalType.FillJctTypeMDGrid(Me, MDParamID, GridString)
            End Select
        Next
        ' When appending, the new row is last, so Rows - 1 is its index both for setting up cell
        ' data and for tagging RowData.
        If RowFill = 0 Then
            With LocalGrid
                .AddItem(GridString.ToString())
                .InitCellDataStructForRow(.Rows - 1)
                .RowData(.Rows - 1) = JctIndex
            End With
        Else
            ' When overwriting, the selection is set to span row GridRow from column 0 to the last
            ' column. Assigning Clip then spreads the tab-separated text across the selected cells
            ' from left to right.
            With LocalGrid
                .RowSel = GridRow
                .Row = GridRow
                .Col = 0
                .ColSel = .Cols - 1
                .Clip = GridString.ToString()
                .RowData(.Row) = JctIndex
            End With
        End If
    End Sub

    ''' <summary>
    ''' Returns one MD parameter as an Object, mostly a String with value and unit joined by a space
    ''' instead of a tab. ID -1 returns a Boolean for scenario membership. Missing units give
    ''' "Undefined" for elevation but "N/A" for pressure and temperature. IDs this method does not
    ''' know go to the type object, and a Nothing from it becomes an empty string.
    ''' </summary>
    Friend Function GetMDParameterValue(ByVal ModelDataID As Integer, ByVal LocalJctType As GlobalDeclarations.JunctionTypeEnum, Optional ByVal ScenarioIndex As Integer = -1) As Object
        Dim ParamValue As Object = Nothing
        Dim ScenarioPath As String
        Dim TagIndex As Integer
        Dim PipeList As String
        Dim PipeIdx As Integer
        Dim VRList As String
        Select Case ModelDataID
            ' If no scenario index is given, scenario 1 is used. The junction's Number is looked
            ' up in the tag register, where a result of -1 means no tag and gives False. Otherwise
            ' the tag is asked whether it belongs to that scenario's full path.
            Case -1
                If ScenarioIndex = -1 Then ScenarioIndex = 1
                ScenarioPath = ComponentData.ScenarioMgr.Scenario(ScenarioIndex).FullPath
                TagIndex = ComponentData.JctTagRegister.GetTagRegIndex(Number)
                If TagIndex = -1 Then
                    ParamValue = False
                Else
                    ParamValue = ComponentData.JctTagRegister(TagIndex).IsTagInScenario(ScenarioPath)
                End If
            Case 2
                ParamValue = mvarName
            Case 9
                If Defined Then
                    ParamValue = "Yes"
                Else
                    ParamValue = "No"
                End If
            Case 5
                If CommonStrings.UnitsExist(ElevationUnits) Then
                    If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                        ParamValue = CommonStrings.ToSTR(Elevation) & " " & Units_Mod.GetCustomDisplayUnit(0, ElevationUnits)
                    Else
                        ParamValue = CommonStrings.ToSTR(Elevation) & " " & Units_Mod.GetCustomDisplayUnit(0, ElevationUnits)
                    End If
                Else
                    ParamValue = "Undefined"
                End If
            Case 14
                ParamValue = CommonStrings.ToSTR(DesignFactor)
            Case 6
                If CommonStrings.UnitsExist(InitialPressureUnits) Then
                    If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                        ParamValue = CommonNumbers.FormattedNumber(InitialPressure, InitialPressure, InitialPressure, ComponentData.OutputData.Digits) & " " & Units_Mod.GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits)
                    Else
                        ParamValue = CommonNumbers.FormattedNumber(InitialPressure, InitialPressure, InitialPressure, ComponentData.OutputData.Digits) & " " & Units_Mod.GetCustomDisplayUnit(getInitialPressureUnitFam(), InitialPressureUnits)
                    End If
                Else
                    ParamValue = "N/A"
                End If
            Case 7
                If CommonStrings.UnitsExist(InitialTemperatureUnits) Then
                    If LocalJctType = GlobalDeclarations.JunctionTypeEnum.TANK Then
                        ParamValue = CommonNumbers.FormattedNumber(InitialTemperature, InitialTemperature, InitialTemperature, ComponentData.OutputData.Digits) & " " & Units_Mod.GetCustomDisplayUnit(7, InitialTemperatureUnits)
                    Else
                        ParamValue = CommonNumbers.FormattedNumber(InitialTemperature, InitialTemperature, InitialTemperature, ComponentData.OutputData.Digits) & " " & Units_Mod.GetCustomDisplayUnit(7, InitialTemperatureUnits)
                    End If
                Else
                    ParamValue = "N/A"
                End If
            ' Uses the same comma-joined pipe list as the grid row, but an empty list is returned
            ' as "None", not as an empty string.
            Case 10
                PipeList = ""
                For PipeIdx = 1 To mvarNumberOfPipes
                    If PipeIdx > 1 Then PipeList &= ","
                    PipeList &= CommonStrings.ToSTR(mvarPipeNumber(PipeIdx))
                Next
                If PipeList = "" Then PipeList = "None"
                ParamValue = PipeList
            Case 3
                If Not CommonStrings.EmptyString(CustomName) Then
                    ParamValue = CustomName
                Else
                    ParamValue = "N/A"
                End If
            Case 30
                ParamValue = CommonStrings.ToSTR(NumDesignAlerts)
            ' These labels differ from FillMDGrid in places. Code 1 on a control valve reads
            ' "Closed (stays closed)", code 2 on a relief valve reads "Failed Open", and code 5
            ' names the kind of junction being ignored. Codes with no Case here, such as 6, leave
            ' ParamValue as Nothing.
            Case 101
                Select Case mvarSpecialCondition
                    Case -1
                        ParamValue = "N/A"
                    Case 0
                        ParamValue = "None"
                    Case 1
                        Select Case JctType
                            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                                ParamValue = "Failed Closed"
                            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                                ParamValue = "Flow Off"
                            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                                ParamValue = "Off"
                            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                                ParamValue = "Closed (stays closed)"
                            Case Else
                                ParamValue = "Closed"
                        End Select
                    Case 2
                        Select Case JctType
                            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                                ParamValue = "Failed Open"
                            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                                ParamValue = "Fully Open - No Control"
                            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                                ParamValue = "No Heat Transfer"
                            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                                ParamValue = "Off With Flow Through"
                            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                                ParamValue = "Failed Open"
                            Case Else
                                ParamValue = "Open"
                        End Select
                    Case 3
                        ParamValue = "Pipe #1 Closed"
                    Case 4
                        ParamValue = "Pipe #2 Closed"
                    Case 5
                        ' Gas and liquid accumulators share one label, and any junction type not
                        ' listed falls back to "Ignore Junction".
                        Select Case JctType
                            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                                ParamValue = "Ignore Relief Valve"
                            Case GlobalDeclarations.JunctionTypeEnum.GAS_ACCUMULATOR, GlobalDeclarations.JunctionTypeEnum.LIQUID_ACCUMULATOR
                                ParamValue = "Ignore Accumulator"
                            Case GlobalDeclarations.JunctionTypeEnum.SURGE_TANK
                                ParamValue = "Ignore Surge Tank"
                            Case GlobalDeclarations.JunctionTypeEnum.AIR_VALVE
                                ParamValue = "Ignore Air Valve"
                            Case GlobalDeclarations.JunctionTypeEnum.WEIR
                                ParamValue = "Ignore Weir"
                            Case Else
                                ParamValue = "Ignore Junction"
                        End Select
                    Case 7
                        ParamValue = "No Inflow"
                End Select
            Case 4
                ' Values outside 0 to 3 match no Case and leave ParamValue as Nothing.
                Select Case ShowNameNum
                    Case 0
                        ParamValue = "None"
                    Case 1
                        ParamValue = "Number"
                    Case 2
                        ParamValue = "Name"
                    Case 3
                        ParamValue = "Number & Name"
                End Select
            Case 11
                Select Case ShowOnWorkspace
                    Case 0
                        ParamValue = "Not Shown"
                    Case 5
                        ParamValue = "Shown"
                End Select
            Case 12
                Select Case ShowInOutput
                    Case -1
                        ParamValue = "Shown"
                    Case 0
                        ParamValue = "Not Shown"
                End Select
            ' Builds a list from bits of ShowOnVR, checked in the order bit 5, 1, 2 and 4. For
            ' example, with bits 1 and 2 set the text is "Number,Name," and the trailing comma is
            ' then trimmed to "Number,Name". With bits 5 and 4 set the result is "Jct,Data", which
            ' needs no trim because "Data" is added without a comma.
            Case 13
                VRList = ""
                If CommonNumbers.GetBit(5, ShowOnVR) = 1 Then VRList &= "Jct,"
                If CommonNumbers.GetBit(1, ShowOnVR) = 1 Then VRList &= "Number,"
                If CommonNumbers.GetBit(2, ShowOnVR) = 1 Then VRList &= "Name,"
                If CommonNumbers.GetBit(4, ShowOnVR) = 1 Then VRList &= "Data"
                ' With no bits set the text is empty and "None" is returned. This check must come
                ' before Substring, which would fail on a string of length zero.
                If String.IsNullOrEmpty(VRList) Then
                    ParamValue = "None"
                Else
                    If VRList.Substring(VRList.Length - 1) = "," Then VRList = VRList.Substring(0, VRList.Length - 1)
                    ParamValue = VRList
                End If
            Case Else
                ' The If operator with two arguments replaces a Nothing from the type object with
                ' an empty string, so callers of this branch get a String.
                ParamValue = If(mvarInternalType.GetMDParameterValue(Me, ModelDataID), "")
        End Select
        Return ParamValue
    End Function

    ''' <summary>
    ''' Builds the ordered ID-to-label map that the other methods share. ByRef TypeSpecificStart
    ''' receives the zero-based position of the last common entry, and TypeSpecificEnd receives the
    ''' position of the last type-specific entry. Entries after Start and up to End belong to the
    ''' type. The function's return variable is the same dictionary that each type object adds its
    ''' entries to.
    ''' </summary>
    Friend Function GetMDParamDictionary(ByRef LocalJctType As GlobalDeclarations.JunctionTypeEnum, ByRef TypeSpecificStart As Integer, ByRef TypeSpecificEnd As Integer) As Dictionary(Of Integer, String)
        GetMDParamDictionary = New Dictionary(Of Integer, String)
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        ' Dictionary.Add throws on a duplicate key. Outside EXE_Mode, a type object that reuses
        ' any ID added here or at the end would raise an error. In EXE_Mode that failing Add is
        ' skipped.
        With GetMDParamDictionary
            .Add(-1, "_Exists in Scenario")
            .Add(2, "Junction Name")
            .Add(9, "Junction Defined")
            .Add(5, "Elevation")
            .Add(14, "Design Factor")
            .Add(6, "Initial Pressure Guess")
            ' At ComplexityLevel 100 or more, the temperature guess, library source and alert
            ' count are left out, which moves every later position.
            If GlobalDeclarations.ComplexityLevel < 100 Then
                .Add(7, "Initial Temperature Guess")
            End If
            .Add(10, "Connected Pipes")
            If GlobalDeclarations.ComplexityLevel < 100 Then
                .Add(3, "Library Source")
                .Add(30, "Number of Design Alerts")
            End If
            ' With ComplexityLevel below 100 there are ten common entries, so Start is 9.
            ' Otherwise there are seven, so Start is 6.
            TypeSpecificStart = .Count - 1
        End With
        ' Only the matching type object adds its entries. A type code with no Case here adds
        ' nothing, and then TypeSpecificEnd equals TypeSpecificStart.
        Select Case LocalJctType
            Case GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE
                mvarAreaChange.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.BRANCH
                mvarBranch.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.CHECK_VALVE
                mvarCheckValve.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE
                mvarControlValve.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.DEAD_END
                mvarDeadEnd.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.ELBOW
                mvarElbow.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.FLOW_KNOWN
                mvarFlowKnown.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.GENCOMP
                mvarGenComp.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.HEAT_EXCH
                mvarHeatExch.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.ORIFICE
                mvarOrifice.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.PRESSURE_KNOWN
                mvarPressureKnown.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.PUMP
                mvarPump.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.RELIEF_VALVE
                mvarReliefValve.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.SEPARATOR_JCT
                mvarSeparator.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS
                mvarScreen.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.SPRAY
                mvarSpray.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.TANK
                mvarTank.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.TEE_AND_WYE
                mvarTeeWye.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.THREE_WAY_VALVE
                mvarThreeWayValve.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.VALVE
                mvarValve.GetJctTypeMDParamDictionary(GetMDParamDictionary)
            Case GlobalDeclarations.JunctionTypeEnum.VENTURI
                mvarVenturi.GetJctTypeMDParamDictionary(GetMDParamDictionary)
        End Select
        ' End is taken before the four display entries are added, so they fall outside the
        ' type-specific range. For example, with Start at 9 and three type entries, End is 12 and
        ' the display entries take positions 13 to 16.
        TypeSpecificEnd = GetMDParamDictionary.Count - 1
        GetMDParamDictionary.Add(4, "Show Number/Name")
        GetMDParamDictionary.Add(11, "Show On Workspace")
        GetMDParamDictionary.Add(12, "Show In Output")
        GetMDParamDictionary.Add(13, "Show On Visual Report")
    End Function

#End Region

End Class
