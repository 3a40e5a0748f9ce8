Partial Module CommonControls
#Region "Graph and Grid Realted Commands"

  ''' <summary>
  ''' Publicly available function to establish general graph formatting with automatic range selected to specific but differing values on axis
  ''' </summary>
  ''' <param name="GraphObject"></param>
  ''' <param name="AlwaysShowZeroLevel"></param>
  ''' <param name="MinXValue"></param>
  ''' <param name="MaxXValue"></param>
  ''' <param name="MinYValue"></param>
  ''' <param name="MaxYValue"></param>
  ''' <param name="MinY2Value"></param>
  ''' <param name="MaxY2Value"></param>
  ''' <param name="MaxNumTicks">Suggested maximum number of ticks</param>
  ''' <param name="ForceXInteger"></param>
  ''' <param name="ForceYInteger"></param>
  ''' <remarks></remarks>
  Friend Sub FormatGraphVisualsBestFit(ByRef GraphObject As RENVEVIAGraph, ByVal AlwaysShowZeroLevel As Boolean, ByVal MinXValue As Double, ByVal MaxXValue As Double, ByVal MinYValue As Double, ByVal MaxYValue As Double, Optional ByVal MinY2Value As Double = Double.NaN, Optional ByVal MaxY2Value As Double = Double.NaN, Optional ByVal MaxNumTicks As Integer = 10, Optional ByVal ForceXInteger As Boolean = False, Optional ByVal ForceYInteger As Boolean = False)

    ' These copies keep the caller's values from before any substitution, widening or zero
    ' adjustment. The padding checks below compare the nice range against them.
    Dim OriginalMinY As Double = MinYValue
    Dim OriginalMaxY As Double = MaxYValue
    Dim OriginalMinY2 As Double = MinY2Value
    Dim OriginalMaxY2 As Double = MaxY2Value

    'start with generic formatting
    FormatGraphVisuals(GraphObject, False, AlwaysShowZeroLevel)


    'then turn off auto range on each axis
    GraphObject.AxisX.WholeRange.Auto = False
    GraphObject.AxisY.WholeRange.Auto = False
    GraphObject.AxisY2.WholeRange.Auto = False


    ' NaN compares False with everything, so a NaN minimum enters this branch too. A minimum at or
    ' below the value from GetSpecialOutputFlags(0, True) is also replaced, in that case by the
    ' axis's current minimum.
    If Not (MinYValue > Common_Mod.GetSpecialOutputFlags(0, True)) Then

      MinYValue = GraphObject.AxisY.WholeRange.MinValue
    End If

    If Not (MinY2Value > Common_Mod.GetSpecialOutputFlags(0, True)) Then

      MinY2Value = GraphObject.AxisY2.WholeRange.MinValue
    End If


    'Set resonable x axis and show gridlines

    If Double.IsNaN(MinXValue) = False And Double.IsNaN(MaxXValue) = False Then

      ' Side margins are zeroed so the axis shows exactly the nice range set below, with no extra
      ' space added by the chart.
      GraphObject.AxisX.WholeRange.AutoSideMargins = False
      GraphObject.AxisX.WholeRange.SideMarginsValue = 0

      If AlwaysShowZeroLevel = True Then
        If MinXValue > 0 Then
          MinXValue = 0
        End If

        If MaxXValue < 0 Then
          MaxXValue = 0
        End If
      End If

      Dim CurrentScale As New NiceScale(MinXValue, MaxXValue, MaxNumTicks, ForceXInteger)
      GraphObject.AxisX.WholeRange.MinValue = CurrentScale.GetNiceMin
      GraphObject.AxisX.WholeRange.MaxValue = CurrentScale.GetNiceMax
      GraphObject.AxisX.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
      ' With Ones alignment, grid lines fall at every GridSpacing units from the nice range.
      GraphObject.AxisX.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

    End If


    'Set resonable Y axis and show gridlines
    If Double.IsNaN(MinYValue) = False And Double.IsNaN(MaxYValue) = False Then

      GraphObject.AxisY.WholeRange.AutoSideMargins = False
      GraphObject.AxisY.WholeRange.SideMarginsValue = 0

      ' Equal minimum and maximum would give a zero span, so one end moves out by 1%. Examples:
      ' 50..50 becomes 50..50.5, -50..-50 becomes -50.5..-50, and 0..0 becomes -1..1.
      If MinYValue = MaxYValue Then
        If MaxYValue > 0 Then
          MaxYValue = MaxYValue * 1.01
        ElseIf MaxYValue < 0 Then
          MinYValue = MinYValue * 1.01
        ElseIf MaxYValue = 0 Then

          MinYValue = -1
          MaxYValue = 1

        End If

      End If

      ' Widens the range to take in zero. Example: 5..20 becomes 0..20 and -8..-2 becomes -8..0.
      ' This runs after the equal-value widening, so 50..50 ends as 0..50.5.
      If AlwaysShowZeroLevel = True Then
        If MinYValue > 0 Then
          MinYValue = 0
        End If

        If MaxYValue < 0 Then
          MaxYValue = 0
        End If
      End If

      Dim CurrentScale As New NiceScale(MinYValue, MaxYValue, MaxNumTicks, ForceYInteger)

      'Assign new Y range
      'Plot labels on top and bottom make buffer larger than needed

      If CurrentScale.GetNiceMin = OriginalMinY Then
        ' When the nice minimum lands exactly on the caller's original minimum, the axis goes one
        ' tick lower than the adjusted minimum. Example: minimum 0 with tick 10 gives an axis
        ' minimum of -10, so labels at the edge are not clipped.
        GraphObject.AxisY.WholeRange.MinValue = MinYValue - CurrentScale.GetTickSpacing
      Else
        GraphObject.AxisY.WholeRange.MinValue = CurrentScale.GetNiceMin
      End If

      If CurrentScale.GetNiceMax = OriginalMaxY Then
        ' Mirrors the minimum rule. Example: maximum 100 with tick 20 gives an axis maximum of
        ' 120.
        GraphObject.AxisY.WholeRange.MaxValue = MaxYValue + CurrentScale.GetTickSpacing
      Else
        GraphObject.AxisY.WholeRange.MaxValue = CurrentScale.GetNiceMax
      End If


      GraphObject.AxisY.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
      GraphObject.AxisY.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

    End If


    If Double.IsNaN(MinY2Value) = False And Double.IsNaN(MaxY2Value) = False Then

      GraphObject.AxisY2.WholeRange.AutoSideMargins = False
      GraphObject.AxisY2.WholeRange.SideMarginsValue = 0

      If MinY2Value = MaxY2Value Then
        If MaxY2Value > 0 Then
          MaxY2Value = MaxY2Value * 1.01
        ElseIf MaxY2Value < 0 Then
          MinY2Value = MinY2Value * 1.01
        ElseIf MaxY2Value = 0 Then

          MinY2Value = -1
          MaxY2Value = 1

        End If

      End If

      If AlwaysShowZeroLevel = True Then
        If MinY2Value > 0 Then
          MinY2Value = 0
        End If

        If MaxY2Value < 0 Then
          MaxY2Value = 0
        End If
      End If

      Dim CurrentScale As New NiceScale(MinY2Value, MaxY2Value, MaxNumTicks, ForceYInteger)


      GraphObject.AxisY2.WholeRange.MinValue = CurrentScale.GetNiceMin
      If CurrentScale.GetNiceMin = OriginalMinY2 Then
        GraphObject.AxisY2.WholeRange.MinValue = MinY2Value - CurrentScale.GetTickSpacing
      Else
        GraphObject.AxisY2.WholeRange.MinValue = CurrentScale.GetNiceMin
      End If

      If CurrentScale.GetNiceMax = OriginalMaxY2 Then
        GraphObject.AxisY2.WholeRange.MaxValue = MaxY2Value + CurrentScale.GetTickSpacing
      Else
        GraphObject.AxisY2.WholeRange.MaxValue = CurrentScale.GetNiceMax
      End If

      GraphObject.AxisY2.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
      GraphObject.AxisY2.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

    End If

  End Sub
  ''' <summary>
  ''' Version of Graph formatting that works with a chart control instead of an AFT Graph control, note usage of series forces a max value of two y axis that will update but use first secondary axis in all cases that apply
  ''' </summary>
  ''' <param name="GraphObject"></param>
  ''' <param name="AlwaysShowZeroLevel"></param>
  ''' <param name="MaxNumTicks"></param>
  ''' <param name="ForceXInteger"></param>
  ''' <param name="ForceYInteger"></param>
  ''' <remarks></remarks>
  Friend Sub FormatGraphVisualsBestFit(ByRef GraphObject As DevExpress.XtraCharts.ChartControl, ByVal AlwaysShowZeroLevel As Boolean, Optional ByVal MaxNumTicks As Integer = 10, Optional ByVal ForceXInteger As Boolean = False, Optional ByVal ForceYInteger As Boolean = False)


    ' Every series runs the whole sequence on its own axes. Series that share axes re-range them
    ' once per series, and the last pass sets the final values.
    For Each iTempSeries As DevExpress.XtraCharts.Series In GraphObject.Series

      ' Each series view must be a SwiftPlotSeriesView, and the diagram a SwiftPlotDiagram. Any
      ' other type makes these casts throw.
      Dim PrimaryAxisX As DevExpress.XtraCharts.Axis2D = CType(iTempSeries.View, DevExpress.XtraCharts.SwiftPlotSeriesView).AxisX
      Dim PrimaryAxisY As DevExpress.XtraCharts.Axis2D = CType(iTempSeries.View, DevExpress.XtraCharts.SwiftPlotSeriesView).AxisY
      ' This stays Nothing when the diagram has no secondary axes. The Y2 values then become NaN
      ' and the secondary block is skipped.
      Dim SecondaryAxisY As DevExpress.XtraCharts.Axis2D

      If CType(GraphObject.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Count > 0 Then
        SecondaryAxisY = CType(GraphObject.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Item(0)

        ' Unlike the primary axes, the secondary axis is not returned to automatic ranging. Its
        ' range is read as it currently stands.
        SecondaryAxisY.WholeRange.Auto = False
      End If


      ' Auto is switched on first, so the values read below come from the chart's own range for
      ' the data rather than a range fixed earlier.
      PrimaryAxisX.WholeRange.Auto = True
      PrimaryAxisY.WholeRange.Auto = True

      Dim MinYValue As Double = PrimaryAxisY.WholeRange.MinValue
      Dim MaxYValue As Double = PrimaryAxisY.WholeRange.MaxValue
      Dim MinY2Value As Double = If(SecondaryAxisY Is Nothing, Double.NaN, SecondaryAxisY.WholeRange.MinValue)
      Dim MaxY2Value As Double = If(SecondaryAxisY Is Nothing, Double.NaN, SecondaryAxisY.WholeRange.MaxValue)


      'start with generic formatting
      FormatGraphVisuals(GraphObject, False, AlwaysShowZeroLevel)


      'then turn off auto range on each axis
      PrimaryAxisX.WholeRange.Auto = False
      PrimaryAxisY.WholeRange.Auto = False

      ' These are read after Auto is switched off, so they hold the automatically computed range.
      Dim MinXValue As Double = PrimaryAxisX.WholeRange.MinValue
      Dim MaxXValue As Double = PrimaryAxisX.WholeRange.MaxValue

      Dim OriginalMinY As Double = MinYValue
      Dim OriginalMaxY As Double = MaxYValue
      Dim OriginalMinY2 As Double = MinY2Value
      Dim OriginalMaxY2 As Double = MaxY2Value


      'Set reasonable x axis and show gridlines

      If Double.IsNaN(MinXValue) = False And Double.IsNaN(MaxXValue) = False Then

        PrimaryAxisX.WholeRange.AutoSideMargins = False
        PrimaryAxisX.WholeRange.SideMarginsValue = 0

        If AlwaysShowZeroLevel = True Then
          If MinXValue > 0 Then
            MinXValue = 0
          End If

          If MaxXValue < 0 Then
            MaxXValue = 0
          End If
        End If

        Dim CurrentScale As New NiceScale(MinXValue, MaxXValue, MaxNumTicks, ForceXInteger)
        PrimaryAxisX.WholeRange.MinValue = CurrentScale.GetNiceMin
        PrimaryAxisX.WholeRange.MaxValue = CurrentScale.GetNiceMax
        PrimaryAxisX.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
        PrimaryAxisX.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

      End If


      'Set resonable Y axis and show gridlines
      If Double.IsNaN(MinYValue) = False And Double.IsNaN(MaxYValue) = False Then

        PrimaryAxisY.WholeRange.AutoSideMargins = False
        PrimaryAxisY.WholeRange.SideMarginsValue = 0

        If MinYValue = MaxYValue Then
          If MaxYValue > 0 Then
            MaxYValue = MaxYValue * 1.01
          ElseIf MaxYValue < 0 Then
            MinYValue = MinYValue * 1.01
          ElseIf MaxYValue = 0 Then

            MinYValue = -1
            MaxYValue = 1

          End If

        End If

        If AlwaysShowZeroLevel = True Then
          If MinYValue > 0 Then
            MinYValue = 0
          End If

          If MaxYValue < 0 Then
            MaxYValue = 0
          End If
        End If

        Dim CurrentScale As New NiceScale(MinYValue, MaxYValue, MaxNumTicks, ForceYInteger)

        'Assign new Y range

        If CurrentScale.GetNiceMin = OriginalMinY Then
          PrimaryAxisY.WholeRange.MinValue = MinYValue - CurrentScale.GetTickSpacing
        Else
          PrimaryAxisY.WholeRange.MinValue = CurrentScale.GetNiceMin
        End If

        If CurrentScale.GetNiceMax = OriginalMaxY Then
          PrimaryAxisY.WholeRange.MaxValue = MaxYValue + CurrentScale.GetTickSpacing
        Else
          PrimaryAxisY.WholeRange.MaxValue = CurrentScale.GetNiceMax
        End If

        PrimaryAxisY.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
        PrimaryAxisY.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

      End If


      If Double.IsNaN(MinY2Value) = False And Double.IsNaN(MaxY2Value) = False Then

        SecondaryAxisY.WholeRange.AutoSideMargins = False
        SecondaryAxisY.WholeRange.SideMarginsValue = 0

        If MinY2Value = MaxY2Value Then
          If MaxY2Value > 0 Then
            MaxY2Value = MaxY2Value * 1.01
          ElseIf MaxY2Value < 0 Then
            MinY2Value = MinY2Value * 1.01
          ElseIf MaxY2Value = 0 Then

            MinY2Value = -1
            MaxY2Value = 1

          End If

        End If

        If AlwaysShowZeroLevel = True Then
          If MinY2Value > 0 Then
            MinY2Value = 0
          End If

          If MaxY2Value < 0 Then
            MaxY2Value = 0
          End If
        End If

        Dim CurrentScale As New NiceScale(MinY2Value, MaxY2Value, MaxNumTicks, ForceYInteger)


        SecondaryAxisY.WholeRange.MinValue = CurrentScale.GetNiceMin
        If CurrentScale.GetNiceMin = OriginalMinY2 Then
          SecondaryAxisY.WholeRange.MinValue = MinY2Value - CurrentScale.GetTickSpacing
        Else
          SecondaryAxisY.WholeRange.MinValue = CurrentScale.GetNiceMin
        End If

        If CurrentScale.GetNiceMax = OriginalMaxY2 Then
          SecondaryAxisY.WholeRange.MaxValue = MaxY2Value + CurrentScale.GetTickSpacing
        Else
          SecondaryAxisY.WholeRange.MaxValue = CurrentScale.GetNiceMax
        End If

        SecondaryAxisY.NumericScaleOptions.GridSpacing = CurrentScale.GetTickSpacing
        SecondaryAxisY.NumericScaleOptions.GridAlignment = DevExpress.XtraCharts.NumericGridAlignment.Ones

      End If

    Next

  End Sub

  ''' <summary>
  ''' Common formatting options that should be followed for all graphs and easiest to manage here vs everywhere
  ''' </summary>
  ''' <param name="GraphObject"></param>
  ''' <param name="TopAndBottomVisualBuffer">Provide padding on top and bottom of graph for labels, etc</param>
  ''' <param name="AlwaysShowZeroLevel"></param>
  ''' <remarks></remarks>
  Friend Sub FormatGraphVisuals(ByRef GraphObject As DevExpress.XtraCharts.ChartControl, ByVal TopAndBottomVisualBuffer As Boolean, ByVal AlwaysShowZeroLevel As Boolean)

    ' The crosshair is turned off for every chart passed through here.
    GraphObject.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False 'Turns off the crosshair timeline as user moves - DefaultBoolean.Default is the default setting

  End Sub


  ''' <summary>
  ''' Removes a given tab with associated key from TabPages
  ''' </summary>
  ''' <param name="LocalTab"></param>
  ''' <param name="LocalKey"></param>
  ''' <remarks></remarks>
  Friend Sub RemoveTabFromTabStrip(ByRef LocalTab As RENVEVIATab, ByRef LocalKey As String)

    Try

      ' A key with no page leaves the tabs unchanged. Any exception from the lookup or removal is
      ' swallowed.
      Dim currentTab As RENVEVIATabPage = LocalTab.TabPageFromKey(LocalKey)
      If currentTab IsNot Nothing Then LocalTab.TabPages.Remove(currentTab)

    Catch ex As Exception
    End Try

    ' Resets the VB Err object so an error raised here is not seen by callers that check Err.
    Err.Clear()
  End Sub

  ''' <summary>
  ''' Version of procedure that works with an old forms based tab control
  ''' </summary>
  ''' <param name="LocalTab"></param>
  ''' <param name="LocalKey"></param>
  ''' <remarks></remarks>
  Friend Sub RemoveTabFromTabStrip(ByRef LocalTab As Windows.Forms.TabControl, ByRef LocalKey As String)

    Dim i As Integer

    With LocalTab

      ' Only the first page whose Name matches is removed. Exit For is needed because removal
      ' shifts the indices while the loop bound stays fixed.
      For i = 0 To .TabPages.Count - 1

        If .TabPages.Item(i).Name = LocalKey Then
          .TabPages.Remove(.TabPages.Item(i))
          Exit For
        End If

      Next

    End With

    Err.Clear()

  End Sub

#Region "Grid Routines"
  ''' <summary>
  ''' Replaces any matching text in a grid
  ''' </summary>
  ''' <param name="Grid1"></param>
  ''' <param name="OldText"></param>
  ''' <param name="NewText"></param>
  ''' <remarks></remarks>
  Friend Sub ReplaceTextInGrid(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef OldText As String, ByRef NewText As String)

    Dim row As Integer
    Dim col As Integer

    With Grid1

      ' Both loops start at 1, so row 0 and column 0 are never examined. A cell matches only when
      ' its whole text equals OldText.
      For row = 1 To .Rows - 1

        For col = 1 To .Cols - 1

          If .TextMatrix(row, col) = OldText Then .TextMatrix(row, col) = NewText

        Next

      Next

    End With


  End Sub

  ''' <summary>
  ''' Y is measured from the grid's top edge. Row 0's height is counted first, then the heights of
  ''' rows from TopRow down. Example: row 0 is 20 high, every row is 20 high and TopRow is 1; Y=30
  ''' returns row 1. A Y past the last row returns 0.
  ''' </summary>
  Friend Function GridRowForY(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Y As Single) As Integer

    With Grid1

      Dim h As Single = .RowHeight(0)
      Dim r As Integer
      If .TopRow < 0 Then
        GridRowForY = 0
      Else
        r = .TopRow - 1
        Do While Y > h
          r += 1
          If r > .Rows - 1 Then
            Exit Do
          Else
            h += .RowHeight(r)
          End If
        Loop

        If r < .Rows Then
          GridRowForY = r
        Else
          GridRowForY = 0
        End If
      End If

    End With

  End Function


  ''' <summary>
  ''' Works like GridRowForY across columns: column 0's width first, then columns from LeftCol. A
  ''' position past the last column returns 0.
  ''' </summary>
  Friend Function GridColForX(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef X As Single) As Integer

    With Grid1
      Dim w As Single = .ColWidth(0)
      Dim c As Integer
      c = .LeftCol - 1
      Do While X > w
        c += 1
        If c > .Cols - 1 Then
          Exit Do
        Else
          w += .ColWidth(c)
        End If
      Loop
      If c < .Cols Then
        GridColForX = c
      Else
        GridColForX = 0
      End If
    End With

  End Function

  Friend Function SaveCheckedItemsInList(ByRef ListLocal As RENVEVIACheckedListBox) As List(Of AFTListItem)

    SaveCheckedItemsInList = New List(Of AFTListItem)()

    For Each iTLI As AFTListItem In ListLocal.CheckedItems
      ' New items are built, so the returned list holds none of the list box's own item objects.
      SaveCheckedItemsInList.Add(New AFTListItem(iTLI.Name, iTLI.Value))
    Next
  End Function

#End Region

#End Region

#Region "Graph Formatting Commands"
  ''' <summary>
  ''' Version of procedure for manually entering desired tick spacing
  ''' </summary>
  ''' <param name="GraphObject"></param>
  ''' <param name="AlwaysShowZeroLevel"></param>
  ''' <param name="MajorXTick"></param>
  ''' <param name="MinorXTick"></param>
  ''' <param name="MajorYTick"></param>
  ''' <param name="MinorYTick"></param>
  ''' <param name="MajorY2Tick"></param>
  ''' <param name="MinorY2Tick"></param>
  ''' <remarks></remarks>
  Friend Sub FormatGraphVisualsManuallyTickSpacing(ByRef GraphObject As RENVEVIAGraph, ByVal AlwaysShowZeroLevel As Boolean, ByVal MajorXTick As Double, ByVal MinorXTick As Double, ByVal MajorYTick As Double, ByVal MinorYTick As Double, Optional ByVal MajorY2Tick As Double = Double.NaN, Optional ByVal MinorY2Tick As Double = Double.NaN)
    FormatGraphVisuals(GraphObject, True, AlwaysShowZeroLevel)

    'format axis by pre-set increments
    If Double.IsNaN(MajorXTick) = False And Double.IsNaN(MinorXTick) = False Then
      ' Both spacings must be positive. Otherwise the axis keeps its current grid settings.
      If MajorXTick > 0 And MinorXTick > 0 Then
        GraphObject.AxisX.NumericScaleOptions.AutoGrid = False
        GraphObject.AxisX.NumericScaleOptions.GridSpacing = MajorXTick
        ' Sets the number of minor ticks between two major ticks. Example: major 10 with minor 2
        ' gives 4, and major 10 with minor 3 rounds 2.33 to 2.
        GraphObject.AxisX.MinorCount = CInt(MajorXTick / MinorXTick - 1)
      End If
    End If

    If Double.IsNaN(MajorYTick) = False And Double.IsNaN(MinorYTick) = False Then
      If MajorYTick > 0 And MinorYTick > 0 Then
        GraphObject.AxisY.NumericScaleOptions.AutoGrid = False
        GraphObject.AxisY.NumericScaleOptions.GridSpacing = MajorYTick
        GraphObject.AxisY.MinorCount = CInt(MajorYTick / MinorYTick - 1)
      End If
    End If

    If Double.IsNaN(MajorY2Tick) = False And Double.IsNaN(MinorY2Tick) = False Then
      If MajorY2Tick > 0 And MinorY2Tick > 0 Then
        GraphObject.AxisY2.NumericScaleOptions.AutoGrid = False
        GraphObject.AxisY2.NumericScaleOptions.GridSpacing = MajorY2Tick
        GraphObject.AxisY2.MinorCount = CInt(MajorY2Tick / MinorY2Tick - 1)
      End If
    End If

  End Sub
  ''' <summary>
  ''' Version of procedure set the axis to the desired min and max values
  ''' </summary>
  ''' <param name="GraphObject"></param>
  ''' <param name="AlwaysShowZeroLevel"></param>
  ''' <param name="MinXValue"></param>
  ''' <param name="MaxXValue"></param>
  ''' <param name="MinYValue"></param>
  ''' <param name="MaxYValue"></param>
  ''' <param name="MinY2Value"></param>
  ''' <param name="MaxY2Value"></param>
  ''' <remarks></remarks>
  Friend Sub FormatGraphVisualsManuallyAxisMaxMin(ByRef GraphObject As RENVEVIAGraph, ByVal AlwaysShowZeroLevel As Boolean, ByVal MinXValue As Double, ByVal MaxXValue As Double, ByVal MinYValue As Double, ByVal MaxYValue As Double, Optional ByVal MinY2Value As Double = Double.NaN, Optional ByVal MaxY2Value As Double = Double.NaN)

    'start with generic formatting
    FormatGraphVisuals(GraphObject, False, AlwaysShowZeroLevel)

    'turn off auto range on each axis
    GraphObject.AxisX.WholeRange.Auto = False
    GraphObject.AxisY.WholeRange.Auto = False
    GraphObject.AxisY2.WholeRange.Auto = False

    'Set resonable x axis and show gridlines

    If Double.IsNaN(MinXValue) = False Or Double.IsNaN(MaxXValue) = False Then

      ' Or lets a single bound be set by itself. A NaN bound keeps its current value.
      GraphObject.AxisX.WholeRange.AutoSideMargins = False
      GraphObject.AxisX.WholeRange.SideMarginsValue = 0

      If Double.IsNaN(MinXValue) = False Then GraphObject.AxisX.WholeRange.MinValue = MinXValue
      If Double.IsNaN(MaxXValue) = False Then GraphObject.AxisX.WholeRange.MaxValue = MaxXValue
    End If


    'Set resonable Y axis and show gridlines
    If Double.IsNaN(MinYValue) = False Or Double.IsNaN(MaxYValue) = False Then

      GraphObject.AxisY.WholeRange.AutoSideMargins = False
      GraphObject.AxisY.WholeRange.SideMarginsValue = 0

      If Double.IsNaN(MinYValue) = False Then GraphObject.AxisY.WholeRange.MinValue = MinYValue
      If Double.IsNaN(MaxYValue) = False Then GraphObject.AxisY.WholeRange.MaxValue = MaxYValue

    End If


    If Double.IsNaN(MinY2Value) = False Or Double.IsNaN(MaxY2Value) = False Then

      GraphObject.AxisY2.WholeRange.AutoSideMargins = False
      GraphObject.AxisY2.WholeRange.SideMarginsValue = 0

      If Double.IsNaN(MinY2Value) = False Then GraphObject.AxisY2.WholeRange.MinValue = MinY2Value
      If Double.IsNaN(MaxY2Value) = False Then GraphObject.AxisY2.WholeRange.MaxValue = MaxY2Value

    End If
  End Sub
#End Region

#Region "UI Interface Commands"

  Friend Sub SaveItemsInListToArray(ByRef ListLocal As RENVEVIACheckedListBox, ByRef ItemArray() As Integer, Optional ByRef SetUnselectedToNegative As Boolean = True)

    With ListLocal

      'Catch in case user is not populating commonly selected things
      If .RENVEVIAList.Count = 0 Then

        ' An empty list leaves ItemArray as Nothing, so callers must check before indexing.
        ItemArray = Nothing
        Exit Sub
      End If

      If .SelectionMode = SelectionMode.None And .SelectionMode = SelectionMode.One Then SetUnselectedToNegative = False

      ReDim ItemArray(.RENVEVIAList.Count - 1)

      For i As Integer = 0 To .RENVEVIAList.Count - 1
        ItemArray(i) = ListLocal.RENVEVIAList(i).Value
        If SetUnselectedToNegative = True Then
          ' Unchecked items are stored as the negated Value. A Value of 0 reads the same whether
          ' checked or not.
          If Not .GetItemChecked(i) Then ItemArray(i) = -ItemArray(i)
        End If
      Next


    End With
  End Sub

  Friend Function GridRowForObjIndex(ByRef Grid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef ObjIndex As Integer, Optional ByRef StartRow As Integer = 1) As Integer

    Dim tempRow As Integer
    GridRowForObjIndex = -1

    With Grid1

      For tempRow = StartRow To .Rows - 1
        ' The loop does not stop at a match, so the last matching row at or after StartRow is
        ' returned. It returns -1 when there is none.
        If .RowData(tempRow) = ObjIndex Then GridRowForObjIndex = tempRow
      Next

    End With



  End Function
#End Region

#Region "TreeView Basics"
  ''' <summary>
  ''' Utility method for setting the current node in treeview (without specific click event firing) and optionally then expanding to show the whole path to current node
  ''' </summary>
  ''' <param name="ActiveTreeView"></param>
  ''' <param name="CurrentKey"></param>
  ''' <remarks></remarks>
  Friend Sub HighlightCurrentNode(ByRef ActiveTreeView As System.Windows.Forms.TreeView, ByRef CurrentKey As String)
    'Lots of recursive calls

    If GlobalDeclarations.EXE_Mode Then
      ' In EXE mode, errors in the rest of this routine are skipped rather than raised.
      On Error Resume Next
    End If

    ' The key "None" means nothing is selected or expanded.
    If CurrentKey = "None" Then
      Exit Sub
    End If

    ' A key with no matching node sets SelectedNode to Nothing, which clears the selection.
    ActiveTreeView.SelectedNode = FindTreeNodeByNameKey(ActiveTreeView, CurrentKey) 'set current node to scenario group of Runs being looked at


    'Expand tree
    ExpandTreeView(True, ActiveTreeView)

    'After whole treeview is adjusted to display everything easily, change focus to show
    'Run### but only if called externally for routines (i.e., current scenario button click would execute here)
    If Not (AFTAPI.APICall) Then
      With ActiveTreeView
        ' Focus is only requested when the tree can take it, and only for calls not made through
        ' the API.
        If .Enabled And .Visible Then .Focus()
      End With
    End If

  End Sub

  Friend Function FindTreeNodeByNameKey(ByVal LocalTreeView As System.Windows.Forms.TreeView, ByVal TargetNodeNameKey As String) As System.Windows.Forms.TreeNode

    ' The search is depth-first in node order, and the first node whose Name equals the key wins.
    For Each startNode As TreeNode In LocalTreeView.Nodes
      Dim result = FindTreeNodeByNameKey_Recursive(TargetNodeNameKey, startNode)
      If result IsNot Nothing Then
        Return result
      End If
    Next
    Return Nothing
  End Function

  Private Function FindTreeNodeByNameKey_Recursive(ByVal TargetNodeNameKey As String, ByVal RootNode As TreeNode) As System.Windows.Forms.TreeNode

    If RootNode.Name = TargetNodeNameKey Then
      Return RootNode
    Else
      For Each subNode As TreeNode In RootNode.Nodes
        If subNode.Name = TargetNodeNameKey Then
          Return subNode
        End If
        Dim search = FindTreeNodeByNameKey_Recursive(TargetNodeNameKey, subNode)
        If search IsNot Nothing Then
          Return search
        End If
      Next
    End If

    Return Nothing
  End Function

#End Region

End Module
