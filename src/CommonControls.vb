' Helper routines for WinForms screens: user32 interop for window text, icon conversion and
' list-box tab stops, a tab-page lookup by name, a modal quick-graph dialog built from a
' RawDataSet, and formatting for DevExpress chart axes. DisplayQuickGraphData builds a new
' QuickGraph_Form chart. It draws series through Graphics.DrawXYDataOnGraph, sets titles and axis
' ranges, and passes data extents to FormatGraphVisualsBestFit before showing the dialog modally.
' QuickGraphAxisChangedEvent reacts to a change in an axis's grid spacing and uses
' FindNumberOfTicks to pick the minor tick count. The module keeps no state of its own; it reads
' global settings such as Graphics.GraphPreference, the FORMMDI font and
' GlobalDeclarations.DecimalSymbol.
Imports System.Runtime.InteropServices

Partial Module CommonControls

#Region "User32 APIs"
    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow")>
    Friend Function GetForegroundWindow() As System.IntPtr
    End Function
    ''' <summary>
    ''' SetLastError lets a caller read Marshal.GetLastWin32Error after a zero result, to tell an
    ''' empty title from a failed call.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowTextLength", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Function GetWindowTextLength(ByVal hwnd As System.IntPtr) As Integer
    End Function
    ''' <summary>
    ''' The caller sizes the StringBuilder and passes its capacity as nMaxCount; the return value is
    ''' the number of characters copied, excluding the terminator.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowTextW")>
    Friend Function GetWindowTextW(<[In]> ByVal hWnd As IntPtr, <Out, MarshalAs(UnmanagedType.LPWStr)> ByVal lpString As System.Text.StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function
    <DllImport("user32.dll")>
    Private Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
    ''' <summary>
    ''' Returns an icon that owns its own copy of bmp's image. The HICON taken from bmp is freed
    ''' here; bmp stays with the caller.
    ''' </summary>
    Friend Function IconFromBitmap(ByVal bmp As Bitmap) As Icon
        ' GetHicon creates a new unmanaged icon handle that the Bitmap does not track, so it has
        ' to be released by hand further down.
        Dim hIcon As IntPtr = bmp.GetHicon
        Using tmpIcon As Icon = Icon.FromHandle(hIcon)
            ' Icon.FromHandle does not take ownership of hIcon, so the clone is made first; the
            ' clone survives both the Using block and the DestroyIcon below.
            IconFromBitmap = CType(tmpIcon.Clone(), Icon)
        End Using
        Try
            ' DestroyIcon runs only after the clone exists; running it first would leave tmpIcon
            ' wrapping a freed handle while it is cloned.
            DestroyIcon(hIcon)
        Catch
            ' No user32 under Mono: the handle stays, as it did before.
        End Try
    End Function
#End Region


#Region "Info functions"

    <DllImport("user32.dll", EntryPoint:="SendMessage")>
    Private Function SendMessage(ByVal hWnd As System.IntPtr, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' 402 is the LB_SETTABSTOPS message: wParam carries the number of stops and lParam points to
    ''' the Integer array. The return value is the message result, nonzero when every stop was set.
    ''' </summary>
    Friend Function SetTabStopsInRENVEVIAListBox(ByRef LocalRENVEVIAListBox As RENVEVIAListBox, ByRef TabStops() As Integer) As Integer
        ' Pin the data so the garbage collector can't move it
        Dim handle As GCHandle = GCHandle.Alloc(TabStops, GCHandleType.Pinned)
        ' Get the raw memory address of the pinned data
        Dim pointer As IntPtr = handle.AddrOfPinnedObject()
        ' The array must stay pinned until SendMessage returns, because the list box reads it
        ' through the raw pointer; SendMessage is synchronous, so freeing right after is enough.
        Dim RTN As Integer
        ' TabStops.Length gives the count, so for example {40, 80, 120} sets three stops.
        RTN = SendMessage(LocalRENVEVIAListBox.Handle, 402, New IntPtr(TabStops.Length), pointer)
        ' Release the handle so the GC can take care of it
        handle.Free()

        Return RTN
    End Function
    ''' <summary>
    ''' Same LB_SETTABSTOPS call as SetTabStopsInRENVEVIAListBox, for a plain ListBox.
    ''' </summary>
    Friend Function SetTabStopsInListBox(ByRef LocalListBox As System.Windows.Forms.ListBox, ByRef TabStops() As Integer) As Integer
        ' Pin the data so the garbage collector can't move it
        Dim handle As GCHandle = GCHandle.Alloc(TabStops, GCHandleType.Pinned)
        ' Get the raw memory address of the pinned data
        Dim pointer As IntPtr = handle.AddrOfPinnedObject()
        Dim RTN As Integer
        ' Identical to the RENVEVIAListBox version except for the control type; any change to the
        ' message or pinning must be made in all three copies.
        RTN = SendMessage(LocalListBox.Handle, 402, New IntPtr(TabStops.Length), pointer)
        ' Release the handle so the GC can take care of it
        handle.Free()

        Return RTN
    End Function

    ''' <summary>
    ''' Same LB_SETTABSTOPS call as SetTabStopsInRENVEVIAListBox, for the checked list box.
    ''' </summary>
    Friend Function SetTabStopsInCheckedListBox(ByRef LocalRENVEVIACheckedListBox As RENVEVIACheckedListBox, ByRef TabStops() As Integer) As Integer
        ' Pin the data so the garbage collector can't move it
        Dim handle As GCHandle = GCHandle.Alloc(TabStops, GCHandleType.Pinned)
        ' Get the raw memory address of the pinned data
        Dim pointer As IntPtr = handle.AddrOfPinnedObject()
        Dim RTN As Integer
        ' Same pinned-array LB_SETTABSTOPS send, aimed at the checked list box's window handle.
        RTN = SendMessage(LocalRENVEVIACheckedListBox.Handle, 402, New IntPtr(TabStops.Length), pointer)
        ' Release the handle so the GC can take care of it
        handle.Free()

        Return RTN
    End Function

    ''' <summary>
    ''' Returns the index of the first tab page whose Name equals LocalKey. When no page matches,
    ''' the result is 0, so a missing key cannot be told apart from a match on the first page.
    ''' </summary>
    Friend Function GetTabStripIndexFromKey(ByRef LocalTab As TabControl, ByRef LocalKey As String) As Integer
        Dim Index As Integer = 0
        With LocalTab
            Dim j As Integer
            ' The scan stops at the first match, so when two pages share a Name the lower index
            ' wins.
            For j = 0 To .TabPages.Count - 1
                If .TabPages(j).Name = LocalKey Then
                    Index = j
                    Exit For
                End If
            Next j
        End With
        ' Leaves the legacy Err object at zero, so callers that test Err.Number afterwards see no
        ' leftover error.
        Err.Clear()
        Return Index
    End Function


#End Region
#Region "Quick Display of Graph Data"
    ''' <summary>
    ''' Sentinel defaults mark the options as unused: MaxXVal only applies above 0, MinXVal only
    ''' below 100000 and MajorXTick only above 0. SizeScale only enlarges the form. The sign of
    ''' OverlayColumn picks the overlay mode, and 0 means no overlay.
    ''' </summary>
    Friend Sub DisplayQuickGraphData(ByRef OriginalForm As Form, ByRef LocalRawDataObj As RawDataSet, _
        Optional ByRef XTitle As String = "", Optional ByRef YTitle As String = "", Optional ByRef GraphTitle As String = "", _
        Optional ByRef OverlayColumn As Integer = 0, Optional ByRef OverlayTitle As String = "", _
        Optional ByRef Legend1 As String = "", Optional ByRef Legend2 As String = "", _
        Optional SizeScale As Single = 1, Optional MaxXVal As Single = -1, Optional MinXVal As Single = 100000, _
            Optional MajorXTick As Single = -1, Optional MinorXTick As Single = -1, Optional AlwaysShowZero As Boolean = True)
        '******************************************************************************
        '   Original Taken From Send To ES Scenario
        '   Displays the dir heading of the current Y data in the RawData object
        '   with respect to the X data
        '******************************************************************************
        Dim GraphDirHeadingExists As Boolean
        ' With no data points nothing is drawn on the chart; the axis titles and ranges are still
        ' set.
        If LocalRawDataObj.NumDataPoints > 0 Then GraphDirHeadingExists = True
        ' A new form is created on every call and disposed after its modal run, so no chart state
        ' carries over between calls.
        Dim QuickGraph As New QuickGraph_Form(False)
        With QuickGraph.GRA_Curve
            Dim SaveLabelString As String = ""
            .Series.Clear()
            ' The default styles are applied after Series.Clear and before any drawing, so the
            ' per-series settings made below override them.
            Call QuickGraph.GRA_Curve.SetDefaultStyle()
            Call QuickGraph.GRA_Curve.SetDefaultLinesStyle()
            ' An empty title hides the chart title instead of showing a blank one; the font is set
            ' either way.
            If String.IsNullOrEmpty(GraphTitle) = False Then
                CType(.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.True
                .Titles(0).Text = GraphTitle
            Else
                CType(.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.False
            End If
            ' Builds a new Font from the current family at 12pt bold; the same pattern below sets
            ' 10pt axis titles.
            .Titles(0).Font = New Font(.Titles(0).Font.FontFamily, 12, FontStyle.Bold)
            If GraphDirHeadingExists = True Then
                Graphics.DrawXYDataOnGraph(QuickGraph.GRA_Curve, LocalRawDataObj)
            End If
            If String.IsNullOrEmpty(XTitle) = False Then
                ' Embedded CRLFs in a unit label become spaces so the axis title stays on one
                ' line.
                SaveLabelString = XTitle.Replace(vbCrLf, " ")
            Else
                SaveLabelString = LocalRawDataObj.XUnits.Replace(vbCrLf, " ")
            End If
            QuickGraph.GRA_Curve.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
            .AxisX.Title.Text = SaveLabelString
            .AxisX.Title.Font = New Font(.AxisX.Title.Font.FontFamily, 10)

            If String.IsNullOrEmpty(YTitle) = False Then
                SaveLabelString = YTitle.Replace(vbCrLf, " ")
            Else
                ' YUnits(1) is used when no Y title is given, matching the primary series, which
                ' comes from data column 1.
                SaveLabelString = LocalRawDataObj.YUnits(1).Replace(vbCrLf, " ")
            End If
            QuickGraph.GRA_Curve.AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
            .AxisY.Title.Text = SaveLabelString
            .AxisY.Title.Font = New Font(.AxisY.Title.Font.FontFamily, 10)
            ' A positive OverlayColumn adds that column as a second series on the secondary Y axis
            ' (the True argument), with its own range and title.
            If OverlayColumn > 0 And GraphDirHeadingExists = True Then
                Graphics.DrawXYDataOnGraph(QuickGraph.GRA_Curve, LocalRawDataObj, OverlayColumn, True)
                ' show the y2 axis
                QuickGraph.GRA_Curve.AxisY2.Visibility = DevExpress.Utils.DefaultBoolean.True
                ' The Y2 minimum follows the data only when it is negative and above
                ' GetSpecialOutputFlags(0, True); otherwise the axis starts at 0. For example, a
                ' column minimum of -3 starting Y2 at -3 needs -3 to be greater than that flag
                ' value.
                If LocalRawDataObj.GetMinYValue(OverlayColumn) < 0 And LocalRawDataObj.GetMinYValue(OverlayColumn) > GetSpecialOutputFlags(0, True) Then
                    QuickGraph.GRA_Curve.AxisY2.WholeRange.MinValue = LocalRawDataObj.GetMinYValue(OverlayColumn)
                Else
                    QuickGraph.GRA_Curve.AxisY2.WholeRange.MinValue = 0
                End If
                ' The Y2 maximum is always the overlay column's own maximum, with no padding.
                QuickGraph.GRA_Curve.AxisY2.WholeRange.MaxValue = LocalRawDataObj.GetMaxYValue(OverlayColumn)

                If String.IsNullOrEmpty(OverlayTitle) = False Then
                    SaveLabelString = OverlayTitle.Replace(vbCrLf, " ")
                Else
                    SaveLabelString = LocalRawDataObj.YUnits(OverlayColumn).Replace(vbCrLf, " ")
                End If
                QuickGraph.GRA_Curve.AxisY2.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
                .AxisY2.Title.Text = SaveLabelString
                ' Change Y2 Axis title font and color to match Y1
                .AxisY2.Title.Font = .AxisY.Title.Font
                .AxisY2.Title.TextColor = .AxisY.Title.TextColor
                If String.IsNullOrEmpty(Legend1) = False Then
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    ' Legend names go to Series(0) and Series(1), which assumes the primary series
                    ' was added before the overlay series.
                    QuickGraph.GRA_Curve.Series(0).Name = Legend1
                Else
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                End If
                If String.IsNullOrEmpty(Legend2) = False Then
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    QuickGraph.GRA_Curve.Series(1).Name = Legend2
                Else
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                End If
            ElseIf OverlayColumn < 0 And GraphDirHeadingExists = True Then
                ' A negative OverlayColumn draws column Abs(OverlayColumn) on the primary axes
                ' with no Y2 axis, so -3 plots column 3 against the same Y scale as column 1.
                Graphics.DrawXYDataOnGraph(QuickGraph.GRA_Curve, LocalRawDataObj, Math.Abs(OverlayColumn))
                If String.IsNullOrEmpty(Legend1) = False Then
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    QuickGraph.GRA_Curve.Series(0).Name = Legend1
                Else
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                End If
                If String.IsNullOrEmpty(Legend2) = False Then
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
                    QuickGraph.GRA_Curve.Series(1).Name = Legend2
                Else
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.False
                End If
            End If
            Dim ColorSeriesIndex As Integer
            ' For |OverlayColumn| > 1 the extra series is styled at index |OverlayColumn| - 1. For
            ' example, OverlayColumn 3 or -3 gives index 2, colour GraphLineColor(2), and a legend
            ' centred below the plot. In every other case only series 0 is styled.
            If Math.Abs(OverlayColumn) > 1 Then
                ColorSeriesIndex = Math.Abs(OverlayColumn) - 1
                QuickGraph.GRA_Curve(ColorSeriesIndex).Color = Graphics.GraphPreference.GraphLineColor(ColorSeriesIndex)
                ' Both branches take the thickness from GraphLineThickness(1), whichever series
                ' index is coloured.
                QuickGraph.GRA_Curve(ColorSeriesIndex).LineStyle.Thickness = Graphics.GraphPreference.GraphLineThickness(1)
                QuickGraph.GRA_Curve(ColorSeriesIndex).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                QuickGraph.GRA_Curve(ColorSeriesIndex).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
                QuickGraph.GRA_Curve.Legend.AlignmentHorizontal = DevExpress.XtraCharts.LegendAlignmentHorizontal.Center
                QuickGraph.GRA_Curve.Legend.AlignmentVertical = DevExpress.XtraCharts.LegendAlignmentVertical.BottomOutside
            Else
                QuickGraph.GRA_Curve(0).Color = Graphics.GraphPreference.GraphLineColor(0)
                QuickGraph.GRA_Curve(0).LineStyle.Thickness = Graphics.GraphPreference.GraphLineThickness(1)
                QuickGraph.GRA_Curve(0).LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                QuickGraph.GRA_Curve(0).MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
            End If

        End With
        ' These X-axis settings are applied after the With block, so they override whatever
        ' DrawXYDataOnGraph set.
        If MaxXVal > 0 Then
            QuickGraph.GRA_Curve.AxisX.WholeRange.MaxValue = MaxXVal
            ' A 360 maximum gets a grid every 45 units, giving 8 divisions; a MajorXTick above 0
            ' replaces that spacing on the next step.
            If MaxXVal = 360 Then
                QuickGraph.GRA_Curve.AxisX.NumericScaleOptions.GridSpacing = 45
            End If
        End If
        If MinXVal < 100000 Then QuickGraph.GRA_Curve.AxisX.WholeRange.MinValue = MinXVal
        If MajorXTick > 0 Then QuickGraph.GRA_Curve.AxisX.NumericScaleOptions.GridSpacing = MajorXTick
        ' A zero side margin makes the X range end exactly at the data or the supplied limits.
        QuickGraph.GRA_Curve.AxisX.WholeRange.SideMarginsValue = 0
        If SizeScale > 1 Then
            ' Only the window is scaled; for example, SizeScale 1.5 turns an 800×600 form into
            ' 1200×900.
            QuickGraph.Width = CInt(QuickGraph.Width * SizeScale)
            QuickGraph.Height = CInt(QuickGraph.Height * SizeScale)
        End If
        Dim UseMinYForYLimit As Double = Double.NaN
        Dim UseMaxYForYLimit As Double = Double.NaN
        ' Y limits for the extra column are passed on only when it is beyond column 1. A missing
        ' minimum or maximum, or one equal to the special flag values 3 or 4, is replaced with
        ' NaN, and NaN tells the best-fit step to ignore that bound.
        If Math.Abs(OverlayColumn) > 1 Then
            If LocalRawDataObj.GetMinYValue(Math.Abs(OverlayColumn)) IsNot Nothing AndAlso
                Not LocalRawDataObj.GetMinYValue(Math.Abs(OverlayColumn)) = CSng(GetSpecialOutputFlags(3, False)) AndAlso
                Not LocalRawDataObj.GetMinYValue(Math.Abs(OverlayColumn)) = CSng(GetSpecialOutputFlags(4, False)) Then
                UseMinYForYLimit = LocalRawDataObj.GetMinYValue(Math.Abs(OverlayColumn))
            Else
                UseMinYForYLimit = Double.NaN
            End If
            If LocalRawDataObj.GetMaxYValue(Math.Abs(OverlayColumn)) IsNot Nothing AndAlso
                Not LocalRawDataObj.GetMaxYValue(Math.Abs(OverlayColumn)) = CSng(GetSpecialOutputFlags(3, False)) AndAlso
                Not LocalRawDataObj.GetMaxYValue(Math.Abs(OverlayColumn)) = CSng(GetSpecialOutputFlags(4, False)) Then
                UseMaxYForYLimit = LocalRawDataObj.GetMaxYValue(Math.Abs(OverlayColumn))
            Else
                UseMaxYForYLimit = Double.NaN
            End If
        End If
        ' The X extent and the column 1 Y extent always feed the best fit; the overlay limits
        ' computed above are passed alongside them.
        Call FormatGraphVisualsBestFit(QuickGraph.GRA_Curve, AlwaysShowZero,
             CDbl(LocalRawDataObj.GetMinXValue()), CDbl(LocalRawDataObj.GetMaxXValue()), CDbl(LocalRawDataObj.GetMinYValue(1)),
             CDbl(LocalRawDataObj.GetMaxYValue(1)), UseMinYForYLimit, UseMaxYForYLimit, 10, False, False)
        ' ShowDialog blocks until the user closes the graph, so Dispose runs only after that.
        QuickGraph.ShowDialog()
        QuickGraph.Dispose()
    End Sub
    Friend Sub DisplayMultiQuickGraphsData(ByRef OriginalForm As Form, ByVal LocalRawDataObj As List(Of RawDataSet), ByRef TabTitleList As List(Of String),
        Optional XTitle As List(Of String) = Nothing, Optional YTitle As List(Of String) = Nothing, Optional GraphTitle As List(Of String) = Nothing,
        Optional OverlayColumn As List(Of Integer) = Nothing, Optional OverlayTitle As List(Of String) = Nothing,
        Optional Legend1 As List(Of String) = Nothing, Optional Legend2 As List(Of String) = Nothing,
        Optional SizeScale As List(Of Single) = Nothing, Optional MaxXVal As List(Of Single) = Nothing, Optional MinXVal As List(Of Single) = Nothing,
        Optional MajorXTick As List(Of Single) = Nothing, Optional MinorXTick As List(Of Single) = Nothing)
    End Sub
    Friend Sub DisplayMultiQuickGraphsData(ByRef OriginalUC As UserControl, ByVal LocalRawDataObj As List(Of RawDataSet), ByRef TabTitleList As List(Of String),
        Optional XTitle As List(Of String) = Nothing, Optional YTitle As List(Of String) = Nothing, Optional GraphTitle As List(Of String) = Nothing,
        Optional OverlayColumn As List(Of Integer) = Nothing, Optional OverlayTitle As List(Of String) = Nothing,
        Optional Legend1 As List(Of String) = Nothing, Optional Legend2 As List(Of String) = Nothing,
        Optional SizeScale As List(Of Single) = Nothing, Optional MaxXVal As List(Of Single) = Nothing, Optional MinXVal As List(Of Single) = Nothing,
        Optional MajorXTick As List(Of Single) = Nothing, Optional MinorXTick As List(Of Single) = Nothing)
    End Sub

#End Region


#Region "RENVEVIAGraph Formatting Events"
    ''' <summary>
    ''' Runs when an axis's grid spacing changes and turns the new spacing into a minor tick count
    ''' through FindNumberOfTicks.
    ''' </summary>
    Friend Sub QuickGraphAxisChangedEvent(sender As Object, e As DevExpress.XtraCharts.AxisScaleChangedEventArgs)
        Dim CalcSpacingString As String = CStr(e.GridSpacingChange.NewValue)
        ' A value in scientific notation is kept whole. Otherwise only the digits after the
        ' decimal symbol are kept, up to three, so 2.5 becomes 5 and 0.125 becomes 125, while 20
        ' with no decimal part stays 20.
        If CalcSpacingString.Contains("E") Then
        Else
            If CalcSpacingString.Contains(GlobalDeclarations.DecimalSymbol) Then
                CalcSpacingString = CalcSpacingString.Substring(CalcSpacingString.IndexOf(GlobalDeclarations.DecimalSymbol) + 1)
                If CalcSpacingString.Length > 3 Then CalcSpacingString = CalcSpacingString.Substring(0, 3)
            End If
        End If

        ' For a fractional spacing such as 2.5, the tick search below therefore works on the
        ' fraction digits (5), not on the full value.
        Dim CalcSpacing As Double = CDbl(CalcSpacingString)
        Dim NumTicksResults As KeyValuePair(Of Boolean, Double)
        ' Worked example with spacing 20: 20 is divisible by 5 but gives 4, which the multiples
        ' 10, 5 and 1 cannot reduce to a listed value. Next, 20 is divisible by 4 and gives 5,
        ' which is listed, so the result is (True, 3) and each grid step gets 3 minor ticks.
        NumTicksResults = FindNumberOfTicks(CalcSpacing, MaxNumberOfTicksAllowed:=5, ListOfAcceptableSpacingMultiples:=New List(Of Double) From {1, 5, 10})
        If NumTicksResults.Key = True Then
            ' Use the found number of minor ticks
            e.Axis.MinorCount = CInt(NumTicksResults.Value)
        Else
            ' Otherwise use the whole grid spacing minus 1
            If e.GridSpacingChange.NewValue > 1 And e.GridSpacingChange.NewValue <= 100 Then
                ' Fallback for spacings above 1 and up to 100: one minor tick per whole unit. For
                ' example, a spacing of 7 gives 6 minor ticks. Any other spacing gets a single
                ' minor tick.
                e.Axis.MinorCount = CInt(e.GridSpacingChange.NewValue - 1)
            Else
                e.Axis.MinorCount = 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns (True, n - 1), where n is the largest tick count from MaxNumberOfTicksAllowed down
    ''' to 2 that divides the value evenly and whose quotient reduces to a listed multiple. When no
    ''' such n exists the result is (False, 0).
    ''' </summary>
    Private Function FindNumberOfTicks(WholeValueNoDecimal As Double, MaxNumberOfTicksAllowed As Integer,
        ListOfAcceptableSpacingMultiples As List(Of Double)) As KeyValuePair(Of Boolean, Double)
        ' returns the max number of even divisible whole number divisible by so lon as using the only given number factors
        ' in the list of acceptable spacing multiples
        ' If there is no acceptable match, returns false.
        If MaxNumberOfTicksAllowed = 1 Then Return New KeyValuePair(Of Boolean, Double)(True, 1)
        Dim TempReturn As New KeyValuePair(Of Boolean, Double)(False, 0)
        ' Sorting and then reversing puts the multiples in descending order. The caller's list is
        ' changed in place; QuickGraphAxisChangedEvent passes a new list each time, so nothing is
        ' shared.
        ListOfAcceptableSpacingMultiples.Sort()
        ListOfAcceptableSpacingMultiples.Reverse()
        ' Counts are tried from the largest down, and the comparison below keeps only a higher
        ' result, so the first n that matches decides the answer.
        For NumTicks = MaxNumberOfTicksAllowed To 2 Step -1
            Dim IsDivisibleByThisNumber As Boolean = False
            If WholeValueNoDecimal Mod NumTicks = 0 Then
                IsDivisibleByThisNumber = True
            End If
            If IsDivisibleByThisNumber = True Then
                ' now test if all the factors going into the number of ticks are all in the list
                Dim TestValue As Double = WholeValueNoDecimal / NumTicks
                ' Each multiple is converted to Integer as it is read, so fractional entries in
                ' the list would be truncated before they are used.
                For Each ValueInList As Integer In ListOfAcceptableSpacingMultiples
                    Dim UsehValue As Double = TestValue
                    Dim StartOver As Boolean = False
                    If ValueInList <> 1 AndAlso UsehValue <> 0 Then
                        ' Divides repeatedly by the multiple while it still divides evenly and has
                        ' not reached the multiple itself. For example, a quotient of 50 with
                        ' multiple 10 gives 5, which is then found in the list.
                        Do
                            If UsehValue <> ValueInList AndAlso UsehValue Mod ValueInList = 0 Then
                                UsehValue = UsehValue / ValueInList
                            Else
                                StartOver = True
                            End If
                        Loop Until StartOver = True
                    End If
                    ' The multiple 1 skips the division loop, so it only accepts a quotient that
                    ' is already in the list.
                    If ListOfAcceptableSpacingMultiples.Contains(UsehValue) AndAlso NumTicks - 1 > TempReturn.Value Then
                        TempReturn = New KeyValuePair(Of Boolean, Double)(True, NumTicks - 1)
                    End If
                Next
            End If
        Next
        Return TempReturn
    End Function

    ''' <summary>
    ''' Applies the shared look to a chart: antialiased text and lines, solid lines for every
    ''' LineSeriesView, small fonts from the FORMMDI font family, and grid lines on X and Y but not
    ''' Y2. TopAndBottomVisualBuffer decides whether the vertical axes get automatic padding.
    ''' </summary>
    Friend Sub FormatGraphVisuals(ByRef GraphObject As RENVEVIAGraph, TopAndBottomVisualBuffer As Boolean,
        AlwaysShowZeroLevel As Boolean)
        GraphObject.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False

        GraphObject.Titles(0).EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisX.Title.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY.Title.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY2.Title.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisX.Label.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY.Label.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY2.Label.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
        ' Only LineSeriesView series get antialiasing and solid dashes; series with other view
        ' types are left as they are.
        For ii = 0 To GraphObject.Series.Count - 1
            If TypeOf GraphObject.Series(ii).View Is DevExpress.XtraCharts.LineSeriesView Then
                With CType(GraphObject.Series(ii).View, DevExpress.XtraCharts.LineSeriesView)
                    .EnableAntialiasing = DevExpress.Utils.DefaultBoolean.True
                    .LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                End With
            End If
        Next
        GraphObject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        GraphObject.BackColor = System.Drawing.SystemColors.Window

        GraphObject.AxisX.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
        GraphObject.AxisY2.Title.Visibility = DevExpress.Utils.DefaultBoolean.True
        ' Labels use 7pt and titles 9pt in the main window's font family, so charts follow the
        ' application font.
        GraphObject.AxisX.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)
        GraphObject.AxisY.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)
        GraphObject.AxisY2.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)

        GraphObject.AxisX.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)
        GraphObject.AxisY.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)
        GraphObject.AxisY2.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)

        GraphObject.AxisX.GridLines.Visible = True
        GraphObject.AxisY.GridLines.Visible = True
        GraphObject.AxisY2.GridLines.Visible = False
        ' Turning off AllowHide keeps every axis label visible even when labels overlap.
        GraphObject.AxisX.Label.ResolveOverlappingOptions.AllowHide = False
        GraphObject.AxisY.Label.ResolveOverlappingOptions.AllowHide = False
        GraphObject.AxisY2.Label.ResolveOverlappingOptions.AllowHide = False

        GraphObject.AxisX.GridLines.Visible = True
        ' AlwaysShowZeroLevel forces each axis range to include 0, which can stretch the range
        ' when all the data sits far from zero.
        GraphObject.AxisX.WholeRange.AlwaysShowZeroLevel = AlwaysShowZeroLevel
        GraphObject.AxisX.NumericScaleOptions.AutoGrid = True
        ' The X axis always has zero side margins, whatever TopAndBottomVisualBuffer is; only Y
        ' and Y2 use that flag.
        GraphObject.AxisX.WholeRange.AutoSideMargins = False
        GraphObject.AxisX.WholeRange.SideMarginsValue = 0

        GraphObject.AxisY.GridLines.Visible = True
        GraphObject.AxisY.WholeRange.AlwaysShowZeroLevel = AlwaysShowZeroLevel
        GraphObject.AxisY.NumericScaleOptions.AutoGrid = True
        ' When the buffer is on, the chart adds padding above and below the data; when it is off,
        ' the vertical range ends exactly at the extreme values.
        If TopAndBottomVisualBuffer = True Then
            GraphObject.AxisY.WholeRange.AutoSideMargins = True
        Else
            GraphObject.AxisY.WholeRange.AutoSideMargins = False
            GraphObject.AxisY.WholeRange.SideMarginsValue = 0
        End If

        GraphObject.AxisY2.GridLines.Visible = False
        GraphObject.AxisY2.WholeRange.AlwaysShowZeroLevel = AlwaysShowZeroLevel
        GraphObject.AxisY2.NumericScaleOptions.AutoGrid = True
        If TopAndBottomVisualBuffer = True Then
            GraphObject.AxisY2.WholeRange.AutoSideMargins = True
        Else
            GraphObject.AxisY2.WholeRange.AutoSideMargins = False
            GraphObject.AxisY2.WholeRange.SideMarginsValue = 0
        End If
    End Sub
#End Region

End Module
