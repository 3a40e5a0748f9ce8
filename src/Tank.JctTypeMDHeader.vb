Imports C1.Win.C1FlexGrid

Partial Friend Class Tank

#Region "Class Member Variable Declarations"
  Public Density As Single
  ''' <summary>
  ''' This sets how many per-pipe header columns the pipe coefficient and pipe depth cases create,
  ''' one per pipe.
  ''' </summary>
  Private mvarMaxNumPipes As Integer
#End Region

  ''' <summary>
  ''' Writes the header cell or cells for one parameter and leaves GridCol on the last column it
  ''' wrote, so the caller's next parameter starts at GridCol + 1. A ParamNum that matches no Case
  ''' writes nothing and leaves GridCol unchanged. The same is true of a transient case while
  ''' transient features are hidden.
  ''' </summary>
  Public Sub LoadJctTypeMDHeader(ByRef LocalGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic,
                                 ByRef GridCol As Integer,
                                 ByRef ParamNum As Integer)
    'Purpose: Load the multi-dimensional parameter grid headers for this model.
    'Parameters-In: GridCol - The delineated column corresponding with ParamNum.
    '               ParamNum - The parameter number the program is searching for.
    '               LocalGrid - The grid we are working with in the form class.
    'Parameters-Out: GridCol - Incremented if this junction contains this parameter.
    'References: Component Form Load Subs.

    If EXE_Mode Then On Error Resume Next
    ' When EXE_Mode is set, a failing statement is skipped and the next one runs, so GridCol can
    ' still be advanced past a column whose header was not written.
    Dim Idx As Integer

    With LocalGrid
      ' Only the first matching Case runs. If two parameter constants held the same value, the
      ' later header would never be produced.
      Select Case ParamNum
        Case 103
          'Load the pressure input columns.
          GridCol = GridCol + 1
          ' .Text writes to the grid's current cell, so .Col must be moved first. The row is
          ' whatever row the caller left current.
          .Col = GridCol
          .Text = "Pressure"
          ' Numeric value columns align right, units and text columns align left, and check box
          ' columns align center. The fixed header cells are set to center-top on the next line.
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Pressure" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        ' Single-column parameters advance GridCol by exactly one.
        Case TankTypeParam
          'Load the Tank Type drop down arrow boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Model"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case LiqLevelParam
          '12/5/2005 - Added the length type.
          'Load the liquid level input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Liquid Elev."
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Liquid Elev." & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case FluidParam
          'Load the fluid input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Fluid"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case KnownParamParam
          'Load the Known Parameter drop down arrow boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Known Parameters" & vbNewLine & "Initially"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case TankElevParam
          '12/5/2005 - Added the length type.
          'Load the tank bottom elevation input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Bottom" & vbNewLine & "Elev."
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Bottom" & vbNewLine & "Elev. Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case TankHtParam
          '12/5/2005 - Added the length type.
          'Load the tank height input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Height"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Height" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case CrossSectAreaParam
          '12/5/2005 - Added the area type.
          'Load the cross-sectional area input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Area"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Tank Area" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case TankConstParam
          'Load the tank polytropic constant input column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Polytropic" & vbNewLine & "Constant"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case TankMaxPParam
          'Load the tank maximum pressure input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Max Pressure"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Max Pressure" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case TankMinPParam
          'Load the tank minimum pressure input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Min Pressure"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Min Pressure" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case FluidDensityParam
          'Load the fluid density input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Density"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Density" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case FluidDensTempParam
          'Load the fluid density and temperature initial update step column change.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Update Dens. With Temp."
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case FluidTempParam
          'Load the fluid temperature input columns.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Temperature"
          SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          'This is the units column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Temperature" & vbNewLine & "Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case BalEnergyParam
          'Load the balance energy check boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Balance" & vbNewLine & "Energy"
          SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case BalConcParam
          'Load the balance concentration check boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Balance" & vbNewLine & "Concentration"
          SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case PipeCoefParam
          '12/8/2005 - Added the pipe position type.
          'Load the pipe inlet and outlet loss coefficient input columns.
          For Idx = 1 To mvarMaxNumPipes
            ' One column per pipe, numbered from 1. With mvarMaxNumPipes = 3 and GridCol = 5 on
            ' entry, columns 6 to 8 get headers and GridCol returns as 8. With mvarMaxNumPipes at
            ' 0 or below, no column is added.
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "(Pipe #" & ToSTR(Idx) & ")" & vbNewLine & "K In, K Out"
            SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          Next Idx

        Case PipeDepthParam
          '12/8/2005 - Added the pipe position type.
          'Load the spill pipe depth/elevation input columns.
          For Idx = 1 To mvarMaxNumPipes
            ' The per-pipe columns are built as in the coefficient case, then one shared units
            ' column follows. With mvarMaxNumPipes = 3 and GridCol = 5 on entry, depths fill
            ' columns 6 to 8, units go in column 9, and GridCol returns as 9.
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "(Pipe #" & ToSTR(Idx) & ")" & vbNewLine & "Depth/Elev."
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          Next Idx
          'This is the units column.
          GridCol = GridCol + 1
          ' There is only one units column for all pipes, so it is written once, after the loop.
          .Col = GridCol
          .Text = "Pipe Depth/" & vbNewLine & "Elev. Units"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        Case PipeElevParam
          'Load the pipe depth/elevation check boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Depth As" & vbNewLine & "Elevation"
          SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        ' Every transient case reserves its column only when ShowTransientFeatures() is true.
        ' Otherwise GridCol is left as it was, so the caller must fill the columns under the same
        ' setting that built them.
        Case XientModelParam
          'Load the transient model type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Transient" & vbNewLine & "Model"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientFirstParam
          'Load the first transient data existence type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "First Transient" & vbNewLine & "Data Exists"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientSecondParam
          'Load the second transient data existence type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Second Transient" & vbNewLine & "Data Exists"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientAbsDataType
          'Load the absolute transient data type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Absolute" & vbNewLine & "Transient Data"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientSpecialConditionParam
          'Load the transient data special condition.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Transient" & vbNewLine & "Special Condition"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientPeriodicParam
          'Load the repeat transient check box.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Repeat" & vbNewLine & "Transient"
            SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientStartType
          'Load the transient start type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Transient" & vbNewLine & "Start"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientFirstEvent
          'Load the first status change type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "First" & vbNewLine & "Event"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case XientSecondEvent
          'Load the second status change type.
          If ShowTransientFeatures() Then
            GridCol = GridCol + 1
            .Col = GridCol
            .Text = "Second" & vbNewLine & "Event"
            SetGridColAlignment(LocalGrid, TextAlignEnum.RightBottom, GridCol, 1, TextAlignEnum.CenterTop)
            .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop
          End If 'Check for Transient Mode.

        Case SizingLevelParam
          '1/19/2007 - Added for EPANet demand pattern capabilities.
          'Load the sizing level check boxes.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Sizing" & vbNewLine & "Level"
          SetGridColAlignment(LocalGrid, TextAlignEnum.CenterBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

        '6/14/2010 - Added for SWMM support.
        Case CostCurvesParam
          'Load the jct cost library input column.
          GridCol = GridCol + 1
          .Col = GridCol
          .Text = "Jct. Cost" & vbNewLine & "Library"
          SetGridColAlignment(LocalGrid, TextAlignEnum.LeftBottom, GridCol, 1, TextAlignEnum.CenterTop)
          .FixedAlignment(GridCol) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterTop

      End Select 'ParamNum

    End With 'LocalGrid

  End Sub 'LoadJctTypeMDHeader

  ''' <summary>
  ''' Resets this instance's parameter list to empty.
  ''' </summary>
  Public Sub ClearAllJctTypeMDParams()
    'Purpose: Clears and empties all the multi-dimensional parameters for this model.
    'Parameters-In: Remember to Dim jct you wish to work with as an object.
    'Reference: Job Manager Load Subs
    '           ComponentData.ClearAllMDParameters
    '           ClearMDParam

    If EXE_Mode Then On Error Resume Next

    'Clear all the multi-dimensional parameters for this model.
    mvarNumMDParameters = 0
    ' ReDim without Preserve discards every stored value and leaves an array with indices 0 and 1.
    ' Neither entry is valid while the count is 0.
    ReDim mvarMDParameters(1)
  End Sub 'ClearAllJctTypeMDParams

  ''' <summary>
  ''' Copies the parameter list from the shared AllJctTypeObj.JTank object into this instance,
  ''' replacing whatever this instance held. The shared object itself is only read.
  ''' </summary>
  Public Sub TransferMDSettings()
    'Purpose: Transfers the multi-dimensional parameter settings to the
    '         object that presently represents the shared memory of this model type.
    'Parameters-In: Remember to Dim jct you wish to work with as an object.
    'References: ToolManager.ProcDuplicateSelectedToolsMode
    '            ToolManager.ProcSelectDuplicateTools

    If EXE_Mode Then On Error Resume Next

    Dim jct As CodeBase.Tank
    Dim Pass As Integer

    'Transfer all the multi-dimensional data to the class module first.
    jct = AllJctTypeObj.JTank
    ' The count is taken first so that the ReDim below can size the array to hold it.
    mvarNumMDParameters = jct.NumMDParams
    ' ReDim without Preserve drops the old values and gives indices 0 to N. With NumMDParams = 4,
    ' the array spans 0 to 4 and entries 1 to 4 are copied. With 0, the loop does not run and the
    ' list is empty.
    ReDim mvarMDParameters(mvarNumMDParameters)

    For Pass = 1 To mvarNumMDParameters
      mvarMDParameters(Pass) = jct.MDParam(Pass)
    Next Pass

    ' This clears only the local reference, and the shared object stays as it is.
    jct = Nothing
  End Sub 'TransferMDSettings


End Class 'Tank
