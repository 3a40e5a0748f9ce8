' Fills the model data grids on the input form, one grid per junction type and a pair of grids for
' pipes and their additional losses. Each object gets a single row of current data, or in ancestor
' mode a stack of rows for each scenario along the current scenario's path. In ancestor mode the
' current scenario's full path is read one enclosure at a time. For each prefix path that resolves
' to a scenario, that scenario's stored entry for the object is merged into a growing data string,
' parsed into the scratch object in slot 0, and written as a row labelled with the enclosure name.
' History rows get RowData 0 and the object's last row gets its real index, which is how rows map
' back to objects. FillMDPipeGrid with a positive RowFill patches one existing pipe row instead of
' rebuilding.
Option Compare Text
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Module ModelData_Mod

  ''' <summary>
  ''' Rebuilds the grid for one junction type, hiding it when the type has no components or when no
  ''' junction produced a row; RowCntr always holds the last row written, so FillMDGrid, coloring
  ''' and borders all address that row.
  ''' </summary>
  Private Sub FillMDGridForType(ByRef JctType As Integer, ByRef LocalGrid As RENVEVIAGrid, ByVal RowFill As Integer)
    ' Errors are only suppressed in EXE_Mode; otherwise they propagate to the caller.
    If EXE_Mode = True Then On Error Resume Next

    LocalGrid.Clear()
    LocalGrid.InitRENVEVIAGrid(FORMInput.Name, True)
    If NumberOfComponentTypes(JctType) = 0 Then
      LocalGrid.Visible = False
      Exit Sub
    End If

    Dim sCurrPath, sNewPath, sNewData, sOldData As String
    Dim hScenario, Int1, Int2 As Integer
    Dim sepType As sepTypeEnum
    Dim EndofList As Integer
    Dim CurrentGen As Integer

    Dim RowCntr As Integer
    Dim hasData As Boolean
    Dim TempString As String
    Dim ScenarioListIndex As Integer
    Dim ScenarioJctData As String
    Dim ScenarioObj As Scenario
    Dim NewColor As Color
    Dim JctIndex As Integer

    sepType = sepTypeEnum.sepTypePageMarker
    CurrentGen = ScenarioMgr.Generation
    RowCntr = 0

    With LocalGrid
      .Rows = 1
      .Cols = 150
    End With

    If LocalGrid.Cols <= 1 Then
      LocalGrid.Visible = False
      Exit Sub
    End If

    ' Slot 0 of JctObj is a scratch junction set up for this type; in ancestor mode it is reparsed
    ' for every history row, so real junction data is never overwritten.
    JctObj(0) = Nothing
    JctObj(0) = New JunctionCommon
    JctObj(0).InitializeJctType(JctType)
    JctObj(0).ThisIsATempObj = True
    ' The current scenario's full path drives the enclosure walk for every junction.
    sCurrPath = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath

    ' Junctions are visited in sorted order, and the list values are JctObj indices; an index of 0
    ' would be the scratch slot and is skipped below.
    For JctIndex = 0 To JctSortedListByType(JctType).Count - 1
      Int2 = JctSortedListByType(JctType).Values(JctIndex)
      ' The merged data and the path cursor are reset per junction so one junction's history
      ' cannot leak into the next.
      sOldData = ""
      hasData = False
      Int1 = 1
      If Int2 > 0 Then
        If JctObj(Int2).ShowInModelData Then
          ' This block is used to show ONLY the current data
          Select Case MDPref.MDDisplayType
            Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly
              RowCntr = RowCntr + 1
              JctObj(Int2).FillMDGrid(JctType, RowCntr, LocalGrid, RowFill, "")
            Case MDDisplayTypeEnum.mddisplaytypeAncentors
              ' This block is used to show past AND current data 
              GetStringData(sCurrPath, Int1, sepType, sNewData, EndofList, True)   ' Gets the first Enclosure
              sNewPath = sNewData
              Do Until EndofList <> 0
                hScenario = ScenarioMgr.GetScenarioIndex(sNewPath)
                ' A prefix that resolves to no scenario stops the walk, so deeper scenarios on the
                ' path get no rows.
                If hScenario = 0 Then
                  Exit Do
                End If
                ScenarioObj = ScenarioMgr.Scenario(hScenario)
                ScenarioListIndex = ScenarioObj.FindObjIndexInScenarioList(nodeTypeEnum.nttJunction, JctObj(Int2).Number, 0, False)
                ' Only scenarios that hold an entry for this junction number change sOldData, each
                ' merged on top of what was gathered so far.
                If ScenarioListIndex > -1 Then
                  hasData = True
                  ScenarioJctData = ScenarioObj.ScenarioJctListData(ScenarioListIndex, False)
                  TempString = ScenarioMgr.BuildJctScenarioData(jctDataTypeEnum.jdtData, sOldData, ScenarioJctData, ScenarioObj.Name)
                  sOldData = TempString
                End If
                ' Once any scenario has supplied data, every later scenario on the path adds a
                ' row, even with no entry of its own; such a row repeats the inherited values.
                If hasData Then
                  JctObj(0).ParseData(sOldData, False, appNumbers.appNumberCurrent, 0, -1)
                  RowCntr = RowCntr + 1
                  JctObj(0).FillMDGrid(JctType, RowCntr, LocalGrid, RowFill, sNewData)
                  ' RowData 0 marks a history row that belongs to no junction object.
                  LocalGrid.RowData(RowCntr) = 0
                  If MDPref.NumScenarioColors > 0 Then
                    With LocalGrid
                      NewColor = GetScenarioColorToUse(sNewPath, CurrentGen)
                      ' An empty color from GetScenarioColorToUse falls back to the grid
                      ' background; column 0, the label column, is never colored.
                      If NewColor.IsEmpty Then
                        NewColor = .BackColor
                      End If
                      CommonControls.SetGridCellColor(LocalGrid, NewColor, RowCntr, 1, RowCntr, .Cols - 1)
                    End With
                  End If
                End If
                ScenarioObj = Nothing
                GetStringData(sCurrPath, Int1, sepType, sNewData, EndofList, True)
                ' The lookup path is rebuilt with ScenarioPathSeparator, e.g. enclosures A then B
                ' give lookups "A" and then "A" & separator & "B".
                sNewPath = sNewPath & ScenarioMgr.ScenarioPathSeparator & sNewData
              Loop

              ' After the walk, the junction's last row gets its real index, so only that row
              ' identifies the junction; the bottom border separates junction groups.
              LocalGrid.RowData(RowCntr) = Int2

              With LocalGrid
                .Select(RowCntr, 0, RowCntr, .Cols - 1)
                .DrawBottomBorder(RowCntr, 0, RowCntr, .Cols - 1, 1)
              End With
          End Select
        End If
      End If
    Next JctIndex

    If RowCntr = 0 Then
      LocalGrid.Visible = False
      Exit Sub
    End If

    AllJctTypeObj.LoadMDHeader(JctType, LocalGrid)

    With LocalGrid

      CommonControls.SizeGridGeneric(LocalGrid, 10, 0, False, False)

      ' Every row is 15 high, then the header row is raised to 29.
      .RowHeight(-1) = 15
      .RowHeight(0) = 29

      If MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors Then
        CommonControls.SetGridColAlignment(LocalGrid, 2, 0, 1, -1)
      Else
        CommonControls.SetGridColAlignment(LocalGrid, 5, 0, 1, -1)
      End If
      ' Selects the first data cell only when a data row and a data column exist.
      If .Cols > 1 And .Rows > 1 Then
        .Select(1, 1)
      End If

    End With

  End Sub

  ''' <summary>
  ''' Displays the model data on the input form for ALL pipe items, or refreshes a single pipe row when RowFill is positive.
  ''' </summary>
  Friend Sub FillMDPipeGrid(ByRef RowFill As Integer)
    ' Errors are only suppressed in EXE_Mode.
    If EXE_Mode = True Then On Error Resume Next

    ' All four pipe controls are hidden first; the input and loss grids are shown again at the end
    ' of the refresh path and of the rebuild, but not when the rebuild writes no rows.
    FORMInput.GRD_PipeInput.Visible = False
    FORMInput.GRD_PipeLossInput.Visible = False
    FORMInput.LST_PipeDetail.Visible = False
    FORMInput.GRD_PipeElevation.Visible = False

    Dim PipeObjIndex As Integer
    Dim LossCurrentRow As Integer
    Dim NewColor As Color
    Dim hasAddLoss As Boolean

    ' A positive RowFill is an existing pipe grid row; its RowData gives the pipe index to refresh
    ' in place.
    If RowFill > 0 Then
      PipeObjIndex = FORMInput.GRD_PipeInput.RowData(RowFill)
      Select Case MDPref.MDDisplayType
        Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly
          PipeObj(PipeObjIndex).FillMDGrid(RowFill, FORMInput.GRD_PipeInput, "")
          With FORMInput
            CommonControls.SetGridCellAlignment(.GRD_PipeInput, 5, RowFill, 0)
          End With
        Case MDDisplayTypeEnum.mddisplaytypeAncentors
          ' In ancestor mode only the pipe's current row is refreshed, labelled with the active
          ' scenario name and colored with the last configured scenario color, or with the
          ' background when there are none.
          PipeObj(PipeObjIndex).FillMDGrid(RowFill, FORMInput.GRD_PipeInput, ScenarioMgr.ActiveScenario.Name)
          With FORMInput
            CommonControls.SetGridCellAlignment(.GRD_PipeInput, 2, RowFill, 0)
          End With
          With FORMInput.GRD_PipeInput
            LossCurrentRow = RowFill

            If MDPref.NumScenarioColors > 0 Then
              NewColor = MDPref.ScenarioColors(MDPref.NumScenarioColors)
            Else
              NewColor = FORMInput.GRD_PipeInput.BackColor
            End If
            CommonControls.SetGridCellColor(FORMInput.GRD_PipeInput, NewColor, LossCurrentRow, 1, LossCurrentRow, .Cols - 1)

            ' The final row gets no bottom border.
            If LossCurrentRow < .Rows - 1 Then
              FORMInput.GRD_PipeInput.DrawBottomBorder(LossCurrentRow, 0, LossCurrentRow, .Cols - 1, 1)
            End If
          End With
      End Select

      ' Locates the loss grid row for the same pipe; a result above 0 means the pipe already has a
      ' loss row.
      LossCurrentRow = CommonControls.GridRowForObjIndex(FORMInput.GRD_PipeLossInput, PipeObjIndex, 1)

      ' When the additional losses changed, this patch is skipped and control falls through to the
      ' full rebuild below.
      If Not DidAddLossesChange(PipeObjIndex) Then

        If LossCurrentRow > 0 Then
          Select Case MDPref.MDDisplayType
            Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly
              If PipeObj(PipeObjIndex).AddLossObj.NumAddLosses > 0 Then
                FillMDPipeLossGrid(LossCurrentRow, PipeObjIndex, "", System.Drawing.Color.White, hasAddLoss)
              Else
                ' With current data only, a pipe that no longer has losses loses its loss row.
                FORMInput.GRD_PipeLossInput.RemoveItem(LossCurrentRow)
              End If
            Case MDDisplayTypeEnum.mddisplaytypeAncentors
              If PipeObj(PipeObjIndex).AddLossObj.NumAddLosses > 0 Then
                FillMDPipeLossGrid(LossCurrentRow, PipeObjIndex, ScenarioMgr.ActiveScenario.Name, System.Drawing.Color.White, hasAddLoss)
              End If
              With FORMInput.GRD_PipeLossInput
                If MDPref.NumScenarioColors > 0 Then
                  NewColor = MDPref.ScenarioColors(MDPref.NumScenarioColors)
                Else
                  NewColor = FORMInput.GRD_PipeLossInput.BackColor
                End If
                CommonControls.SetGridCellColor(FORMInput.GRD_PipeLossInput, NewColor, LossCurrentRow, 1, LossCurrentRow, .Cols - 1)

                .Row = LossCurrentRow : .Col = 0
                If LossCurrentRow < .Rows - 1 Then
                  .DrawBottomBorder(LossCurrentRow, 1, LossCurrentRow, .Cols - 1, 1)
                End If
              End With
          End Select
        End If
        FillMDPipeDetail()
        ' Change highlighting uses NewColor, which the ancestor branch above always set.
        If MDPref.DataChangeType > 0 And MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors Then
          With FORMInput
            CommonControls.ShowDataChangesOnGrid(.GRD_PipeInput, RowFill, NewColor)
            If LossCurrentRow > 0 Then
              CommonControls.ShowDataChangesOnGrid(.GRD_PipeLossInput, LossCurrentRow, NewColor)
            End If
          End With
        End If

        ' Both grids are re-added to their tabs and docked before being shown again.
        FORMInput.TAB_Pipes.Controls.Add(FORMInput.GRD_PipeInput)
        FORMInput.GRD_PipeInput.Dock = DockStyle.Fill

        FORMInput.GRD_PipeInput.Visible = True

        FORMInput.TAB_FittingsAndLosses.Controls.Add(FORMInput.GRD_PipeLossInput)
        FORMInput.GRD_PipeLossInput.Dock = DockStyle.Fill
        FORMInput.GRD_PipeLossInput.Visible = True

        FORMInput.GRD_PipeInput.AutoSizeCols()
        FORMInput.GRD_PipeLossInput.AutoSizeCols()
        ' Leaves before the full rebuild.
        Exit Sub
      End If
    End If

    Dim sCurrPath, sNewPath, sNewData, sOldData As String
    Dim hScenario, Int2, Int0, MaxAddLoses As Integer
    Dim Int1 As Integer
    Dim LossRow As Integer
    Dim sepType As sepTypeEnum
    Dim EndofList As Integer
    Dim CurrentGen, NewRow As Integer
    Dim hasAnyAddLoss, hasData As Boolean
    Dim TempString As String
    Dim ScenarioListIndex As Integer
    Dim ScenarioPipeData As String
    Dim ScenarioObj As Scenario

    FORMInput.GRD_PipeInput.Clear()
    FORMInput.GRD_PipeInput.InitRENVEVIAGrid(FORMInput.Name, True)

    sepType = sepTypeEnum.sepTypePageMarker
    CurrentGen = ScenarioMgr.Generation
    NewRow = 0

    With FORMInput.GRD_PipeInput
      .Rows = 1
      ' One label column plus one column per model data parameter.
      .Cols = GeneralPipeDataObj.NumMDParams + 1
      .InitRENVEVIAGrid(FORMInput.Name, True)
    End With
    ' SetAddLossInfo runs before the loss grid is sized from NumUniqueAddLoses.
    SetAddLossInfo(True)

    With FORMInput.GRD_PipeLossInput
      .Clear()
      .Rows = 1
      .Cols = NumUniqueAddLoses
      .InitRENVEVIAGrid(FORMInput.Name, True)
    End With

    Call GeneralPipeDataObj.ResetMDGridSize(FORMInput.GRD_PipeInput)
    ' Slot 0 of PipeObj is a scratch pipe that is reparsed for every history row.
    PipeObj(0) = Nothing
    PipeObj(0) = New Pipe_Cls
    PipeObj(0).ThisIsATempObj = True
    sCurrPath = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).FullPath

    For Int0 = 1 To MaxPipeIndex
      ' The sorted list is zero-based while Int0 runs from 1 to MaxPipeIndex, hence Int0 - 1.
      PipeObjIndex = PipeSortedListForInput.Values(Int0 - 1)
      sOldData = ""
      hasData = False
      hasAnyAddLoss = False
      Int1 = 1

      If PipeObj(PipeObjIndex).ShowInModelData Then
        ' This block is used to show ONLY the current data
        Select Case MDPref.MDDisplayType
          Case MDDisplayTypeEnum.mddisplaytypeCurrentOnly

            PipeObjIndex = PipeSortedListForInput.Values(Int0 - 1)
            NewRow = NewRow + 1
            ' Row 0 is passed, and the row just filled is then treated as the last grid row (.Rows
            ' - 1), as the loss grid code below does; NewRow is counted alongside so it indexes
            ' that row.
            PipeObj(PipeObjIndex).FillMDGrid(0, FORMInput.GRD_PipeInput, "")
            FillMDPipeLossGrid(0, PipeObjIndex, "", System.Drawing.Color.White, hasAddLoss)
            With FORMInput.GRD_PipeLossInput
              ' A loss row is kept and tagged with the pipe index only when the pipe has losses;
              ' otherwise the row just appended is removed.
              If hasAddLoss Then
                .RowData(.Rows - 1) = PipeObjIndex
              Else
                .RemoveItem(.Rows - 1)
              End If
            End With

          Case MDDisplayTypeEnum.mddisplaytypeAncentors
            ' This block is used to show past AND current data 
            GetStringData(sCurrPath, Int1, sepType, sNewData, EndofList, True)   ' Gets the first Enclosure
            sNewPath = sNewData
            Do Until EndofList <> 0
              hScenario = ScenarioMgr.GetScenarioIndex(sNewPath)
              If hScenario = 0 Then
                Exit Do
              End If
              ScenarioObj = ScenarioMgr.Scenario(hScenario)
              ScenarioListIndex = ScenarioObj.FindObjIndexInScenarioList(nodeTypeEnum.nttPipe, PipeObj(PipeObjIndex).Number, 0, False)
              If ScenarioListIndex > -1 Then
                hasData = True
                ScenarioPipeData = ScenarioObj.ScenarioPipeListData(ScenarioListIndex, False)
                TempString = ScenarioMgr.BuildPipeScenarioData(jctDataTypeEnum.jdtData, sOldData, ScenarioPipeData, ScenarioObj.Name, False, appNumbers.appNumberCurrent, 0)
                sOldData = TempString
              End If
              If hasData Then

                PipeObj(0).ParseData(sOldData, appNumbers.appNumberCurrent, 0)

                NewRow = NewRow + 1

                ' add the row
                ' GRD_PipeInput
                PipeObj(0).FillMDGrid(0, FORMInput.GRD_PipeInput, sNewData)

                FORMInput.GRD_PipeInput.RowData(NewRow) = 0

                If MDPref.NumScenarioColors > 0 Then
                  With FORMInput.GRD_PipeInput
                    NewColor = GetScenarioColorToUse(sNewPath, CurrentGen)
                    If NewColor.IsEmpty Then
                      NewColor = .BackColor
                    End If
                    CommonControls.SetGridCellColor(FORMInput.GRD_PipeInput, NewColor, NewRow, 1, NewRow, .Cols - 1)
                  End With
                Else
                  ' With no scenario colors, Empty is passed on to the matching loss row.
                  NewColor = System.Drawing.Color.Empty
                End If

              End If ' hasData
              ScenarioObj = Nothing
              ' add the loss row
              If hasData Then
                ' Each history row gets a matching loss row filled with pipe index 0;
                ' hasAnyAddLoss records whether any of them had losses.
                FillMDPipeLossGrid(0, 0, sNewData, NewColor, hasAddLoss)
                hasAnyAddLoss = hasAnyAddLoss Or hasAddLoss
              End If
              GetStringData(sCurrPath, Int1, sepType, sNewData, EndofList, True)   ' Gets an nth Enclosure
              sNewPath = sNewPath & ScenarioMgr.ScenarioPathSeparator & sNewData
            Loop

            ' The pipe's last row carries its real index, so later single-row refreshes can find
            ' it through RowData.
            FORMInput.GRD_PipeInput.RowData(NewRow) = PipeObjIndex

            ' No border after the final pipe.
            If Not Int0 = MaxPipeIndex Then
              With FORMInput.GRD_PipeInput
                .DrawBottomBorder(NewRow, 0, NewRow, .Cols - 1, 1)
              End With
            End If

            With FORMInput.GRD_PipeLossInput
              If hasAnyAddLoss Then
                .RowData(.Rows - 1) = PipeObjIndex

                If Not Int0 = MaxPipeIndex Then
                  .DrawBottomBorder(.Rows - 1, 0, .Rows - 1, .Cols - 1, 1)
                End If
              Else
                ' With no losses in any history row, trailing loss rows are removed back to the
                ' header or the previous pipe's tagged row. For example, with the earlier pipe
                ' tagged at row 4 and rows 5 to 7 appended with RowData 0, rows 7, 6 and 5 are
                ' removed.
                LossRow = .Rows - 1
                While Not (LossRow = 0 Or .RowData(LossRow) > 0)
                  .RemoveItem(LossRow)
                  LossRow = LossRow - 1
                End While
              End If
            End With
        End Select
      End If
    Next Int0

    ' With no pipe rows written, the grid stays hidden and the loss grid and details are not
    ' finalized.
    If NewRow = 0 Then
      FORMInput.GRD_PipeInput.Visible = False
      Exit Sub
    End If

    GeneralPipeDataObj.LoadMDHeader(FORMInput.GRD_PipeInput)

    With FORMInput.GRD_PipeInput

      .RowHeight(-1) = 15
      .RowHeight(0) = 29

      If .Rows > 1 Then
        If MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors Then
          CommonControls.SetGridColAlignment(FORMInput.GRD_PipeInput, 2, 0, 1, -1)
          ' Column 0 holds scenario labels in ancestor mode and is left-aligned; otherwise it is
          ' centered.
          .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
        Else
          CommonControls.SetGridColAlignment(FORMInput.GRD_PipeInput, 5, 0, 1, -1)
          .ColAlignment(0) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterBottom
        End If
      End If

      .AutoSizeCols()
      ' Clears the selection and scrolls back to the first data row and column.
      .Row = -1 : .Col = -1
      .TopRow = 1 : .LeftCol = 1

    End With

    With FORMInput.GRD_PipeLossInput
      Call FillPipeLossColHead()
      .ColData(0) = 1
      .ColData(1) = 1

      CommonControls.RemoveUnusedColumns(FORMInput.GRD_PipeLossInput, 0)

      ' Removing unused columns shifts positions, so the category and type tables are re-keyed by
      ' column position from the header text in row 0, starting at column 2.
      MaxAddLoses = .Cols - 1
      For Int2 = 2 To MaxAddLoses
        AddLossCats(Int2) = AddLossCats(CommonControls.GetGridCellDataString(FORMInput.GRD_PipeLossInput, 0, Int2))
        AddLossTypes(Int2) = AddLossTypes(CommonControls.GetGridCellDataString(FORMInput.GRD_PipeLossInput, 0, Int2))
      Next

      ' Storing the trimmed count means the next rebuild sizes the loss grid to the columns still
      ' in use.
      NumUniqueAddLoses = .Cols - 1

      .RowHeight(-1) = 15
      .RowHeight(0) = 29

      If .Rows > 1 Then
        If MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors Then
          CommonControls.SetGridColAlignment(FORMInput.GRD_PipeLossInput, 2, 0, 1, TextAlignEnum.CenterCenter)
        Else
          CommonControls.SetGridColAlignment(FORMInput.GRD_PipeLossInput, 5, 0, 1, TextAlignEnum.CenterCenter)
        End If
      End If

      .AutoSizeCols()
      .Row = -1 : .Col = -1
      .TopRow = 1 : .LeftCol = 1

    End With

    ' Change highlighting runs over both whole grids, each then scrolled to its top-left corner.
    If MDPref.DataChangeType > 0 And MDPref.MDDisplayType = MDDisplayTypeEnum.mddisplaytypeAncentors Then
      CommonControls.ShowDataChangesOnGrid(FORMInput.GRD_PipeInput, 0, Nothing)
      FORMInput.GRD_PipeInput.TopRow = 0
      FORMInput.GRD_PipeInput.LeftCol = 0

      CommonControls.ShowDataChangesOnGrid(FORMInput.GRD_PipeLossInput, 0, Nothing)
      FORMInput.GRD_PipeLossInput.TopRow = 0
      FORMInput.GRD_PipeLossInput.LeftCol = 0
    End If

    ' The pipe detail list and the elevation grid are refreshed after both main grids are
    ' complete.
    FillMDPipeDetail()

    FillOrHidePipeElevations()

    FORMInput.TAB_Pipes.Controls.Add(FORMInput.GRD_PipeInput)
    FORMInput.GRD_PipeInput.Dock = DockStyle.Fill
    FORMInput.GRD_PipeInput.Visible = True

    FORMInput.TAB_FittingsAndLosses.Controls.Add(FORMInput.GRD_PipeLossInput)
    FORMInput.GRD_PipeLossInput.Dock = DockStyle.Fill
    FORMInput.GRD_PipeLossInput.Visible = True

    ' Ends by choosing the pipe tab with index 2.
    SetPipeGridToTab(2)

  End Sub

End Module
