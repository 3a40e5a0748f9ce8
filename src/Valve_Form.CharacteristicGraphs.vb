Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.XtraCharts
Imports System.Math
Imports DevExpress.Utils


Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

    Private Sub OPT_ValveSource_Characteristic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_ValveSource_Characteristic.CheckedChanged

        ' Unchecking also raises CheckedChanged, and only the button being checked should act.
        If OPT_ValveSource_Characteristic.Checked = False Then Exit Sub

        FormJctObj.JValve.ValveSource = GlobalDeclarations.valveSourceEnum.valveSourceCharacteristic

        ArrangeFormForLossSource()

        ' Only a user change resets the loss option. During load the stored option is kept.
        If LoadFlag = False Then
            OPT_Loss_CvConstant.Checked = True
        End If

        TXT_Loss.Text = ""
        If Not String.IsNullOrEmpty(TXT_PctOpen.Text) Then
            With FormJctObj.JValve
                Dim Loss As Single = .GetCVFromOpenPercent(CommonNumbers.CSingle(TXT_PctOpen.Text), False)
                ' A loss equal to special output flag 3 is shown as Undefined instead of as a
                ' number.
                If Loss = CommonNumbers.CSingle(CStr(GetSpecialOutputFlags(3, False))) Then
                    TXT_Loss.Text = "Undefined"
                Else
                    TXT_Loss.Text = FormatStandard(Loss)
                End If
            End With
        End If

        ' The transient basis switches to open percent only when both transient grids are empty,
        ' so entered transient data keeps its basis.
        If LoadFlag = False And Not DoesGridDataExist(GRD_TransientData_FirstTransient) And Not DoesGridDataExist(GRD_TransientData_SecondTransient) Then
            OPT_AbsoluteTransient_OpenPct.Checked = True
        End If
        ToggleHighlightTwice()

    End Sub

    Private Function DoesGridDataExist(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        Dim StartRow As Integer
        ' For app number 20 the scan starts at row 2, otherwise at row 1. Column 0 is never
        ' checked.
        StartRow = If(GetAppNumber = 20, 2, 1)

        With grid
            ' Any non-empty cell returns True. A grid with no data rows returns False.
            For I = StartRow To .Rows - 1
                For j = 1 To .Cols - 1
                    If Not String.IsNullOrEmpty(.TextMatrix(I, j)) Then Return True
                Next
            Next
        End With

        Return False

    End Function

    Private Sub BTN_UpdateCharGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UpdateCharGraph.Click
        UpdateCharacteristicGraph(True)
    End Sub

    Private Sub UpdateCharacteristicGraph(Optional ByVal UseUserMax As Boolean = False)

        With GRA_Characteristic

            'Clear the chart of all defined series
            .Series.Clear()

            'Create and add Cv VS Percent Open series
            Dim UnitString As String = "Cv"
            If OPT_Loss_KvConstant.Checked Then UnitString = "Kv"
            Dim Series_CvKv As Series = New Series(UnitString, ViewType.Line)
            ' Stops at the first row with a blank percent or coefficient, so rows after a gap
            ' never reach the chart. The area series below skips blank rows instead.
            For I As Integer = 1 To GRD_PctOpen.Rows - 1

                'If I'm at the bottom of the populated matrix, exit loop
                If GRD_PctOpen.TextMatrix(I, 1) = "" Or GRD_PctOpen.TextMatrix(I, 2) = "" Then Exit For

                'Xseries name, YseriesValues
                Series_CvKv.Points.Add(New SeriesPoint(GRD_PctOpen.ValueMatrix(I, 1), GRD_PctOpen.TextMatrix(I, 2)))
            Next
            .Series.Add(Series_CvKv)

            'Determine if I even have a second series:
            Dim DrawSecondSeries As Boolean = False
            ' Any numeric area cell turns the area series on, even in a row whose percent cell is
            ' blank.
            For I As Integer = 1 To GRD_PctOpen.Rows - 1
                If IsNumeric(GRD_PctOpen.TextMatrix(I, 3)) Then DrawSecondSeries = True
            Next

            'Create secondary axis
            Dim SA As SecondaryAxisY
            'Check to see if a secondary Y-Axis has already been created (only possible if the graph isn't cleared)
            If CType(.Diagram, DevExpress.XtraCharts.XYDiagram).SecondaryAxesY.Count = 0 Then


                ' Series.Clear leaves secondary axes on the diagram, so only the first update adds
                ' one and later updates reuse index 0. Without this check, every refresh would
                ' stack another axis.
                SA = New SecondaryAxisY
                CType(.Diagram, DevExpress.XtraCharts.XYDiagram).SecondaryAxesY.Add(SA)

            Else
                SA = CType(.Diagram, DevExpress.XtraCharts.XYDiagram).SecondaryAxesY(0)
            End If

            If DrawSecondSeries Then
                'populate area series
                Dim Series_PctArea As Series = New Series("Flow Area", ViewType.Line)

                'Set appropriate attributes for pct area series and associate the proper y-axis (only drawing secondary axis if I have data)
                CType(Series_PctArea.View, LineSeriesView).AxisY = SA
                For I As Integer = 1 To GRD_PctOpen.Rows - 1

                    'Skip rows without data
                    If GRD_PctOpen.TextMatrix(I, 1) = "" Or GRD_PctOpen.TextMatrix(I, 3) = "" Then Continue For

                    'Xseries name, YseriesValues
                    Series_PctArea.Points.Add(New SeriesPoint(GRD_PctOpen.ValueMatrix(I, 1), GRD_PctOpen.TextMatrix(I, 3)))
                Next
                .Series.Add(Series_PctArea)

            End If

            'Set default graph settings
            .SetDefaultStyle(True)
            .SetDefaultLinesStyle()

            'Set x axis range to default whole range
            'xaxis range
            With .AxisX
                If Not UseUserMax Then
                    ' Without a user maximum the axis keeps its current maximum. Either way the
                    ' text box below echoes the value in use.
                    .WholeRange.MaxValue = .WholeRange.MaxValue
                Else
                    .WholeRange.MaxValue = CommonNumbers.CSingle(TXT_CharGraphMaxVal.Text)
                End If
                ' Str puts a leading space before non-negative numbers.
                TXT_CharGraphMaxVal.Text = Str(.WholeRange.MaxValue)
                .WholeRange.MinValue = 0
                .Title.Text = "Percent Open"

            End With

            'yaxis title
            With .AxisY

                If OPT_Loss_KvConstant.Checked Then
                    .Title.Text = "Flow Coefficient (Kv)"
                Else
                    .Title.Text = "Flow Coefficient (Cv)"
                End If

            End With

            'Set additional chart properties
            .AxisX.WholeRange.SideMarginsValue = 0
            .AxisX.GridLines.Visible = True
            .AxisX.NumericScaleOptions.AutoGrid = True
            .AxisY.GridLines.Visible = True
            .AxisY.NumericScaleOptions.AutoGrid = True
            .AxisY.WholeRange.AutoSideMargins = True

            'yaxis2 label
            With SA
                .Title.Text = "Flow Area"
                .WholeRange.AlwaysShowZeroLevel = False
                .NumericScaleOptions.AutoGrid = True
                .WholeRange.AutoSideMargins = True
                .GridLines.Visible = False
                ' With no area data the axis is hidden rather than removed, so the reuse check
                ' above still finds it.
                If DrawSecondSeries Then
                    .Visibility = DefaultBoolean.True
                    .Title.Visibility = DefaultBoolean.True
                Else
                    .Visibility = DefaultBoolean.False
                    .Title.Visibility = DefaultBoolean.False
                End If

            End With

            'legend
            With .Legend

                .Visibility = DefaultBoolean.True
                .AlignmentVertical = LegendAlignmentVertical.Center

            End With

        End With

    End Sub

    Private Sub BTN_UpdateTransGraph_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_UpdateTransGraph.Click
        UpdateTransientGraph(True)
    End Sub

    Private Sub BuildTransientBehaviorSeries(ByRef Event1AbsCvKv As Series, ByRef Event1Percent As Series, ByRef Event2AbsCvKv As Series, ByRef Event2Percent As Series, ByRef Problems As List(Of String), ByRef CanDraw As Boolean)

        Problems = New List(Of String)
        CanDraw = True

        Event1AbsCvKv = New Series("Event 1 - Flow Coeff.", ViewType.Line)
        Event1Percent = New Series("Event 1 - Open %", ViewType.Line)

        Event2AbsCvKv = New Series("Event 2 - Flow Coeff.", ViewType.Line)
        Event2Percent = New Series("Event 2 - Open %", ViewType.Line)

        'Grab series from grids
        Dim InputSeriesFirstTrans As List(Of PointF) = CommonNumbers.GenerateInterpolatedSeriesFromGrid(GRD_TransientData_FirstTransient, 2)
        ' A single point does not make a series, so at least two points are needed.
        Dim HasFirstTransientData As Boolean = InputSeriesFirstTrans.Count > 1
        If Not HasFirstTransientData Then Problems.Add("No event 1 transient data exists.")

        Dim InputSeriesSecondTrans As List(Of PointF) = CommonNumbers.GenerateInterpolatedSeriesFromGrid(GRD_TransientData_SecondTransient, 2)
        Dim HasSecondTransientData As Boolean = InputSeriesSecondTrans.Count > 1
        If Not HasSecondTransientData Then Problems.Add("No event 2 transient data exists.")

        Dim SteadyStateOpenPct As Single
        Dim SteadysStateLossData As Single
        ' With the characteristic source, a percent open that parses is enough to count as
        ' steady-state data, and the loss is taken from the characteristic at that percent open.
        ' Otherwise the loss text must parse.
        Dim HasSteadyStateLossData As Boolean = If(OPT_ValveSource_Characteristic.Checked AndAlso Single.TryParse(TXT_PctOpen.Text, SteadyStateOpenPct), True, Single.TryParse(TXT_Loss.Text, SteadysStateLossData))
        If OPT_ValveSource_Characteristic.Checked AndAlso Single.TryParse(TXT_PctOpen.Text, SteadyStateOpenPct) Then SteadysStateLossData = FormJctObj.JValve.GetCVFromOpenPercent(SteadyStateOpenPct, False)
        If Not HasSteadyStateLossData Then Problems.Add("No steady-state loss value exists.")

        'Determine basis area
        Dim BasisArea_Ft2 As Single
        Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
            Case 1
                '1 = downstream pipe
                If FormJctObj.GetDownstreamPipeIndex > 0 Then
                    Dim DownstreamPipe As Pipe_Cls = PipeObj(FormJctObj.GetDownstreamPipeIndex)
                    ' 0.7853981633974483 is pi/4, so area = pi/4 * D^2. For example, D = 1 ft
                    ' gives 0.785 ft2. With no connected pipe the area stays 0 and is reported
                    ' below.
                    If DownstreamPipe IsNot Nothing Then BasisArea_Ft2 = CSng(0.7853981633974483 * Pow(DownstreamPipe.IDFeet(GlobalDeclarations.diaChangeEnum.diaSolver), 2))
                End If

            Case 2
                'Use user specified area
                If IsNumeric(TXT_UserBaseArea.Text) Then BasisArea_Ft2 = CSng(CDbl(TXT_UserBaseArea.Text) * Units_Mod.Convert_To_Feet_Squared(CMB_UserBaseAreaUnits.Text))

            Case 3
                'Use user specified diameter
                If IsNumeric(TXT_UserBaseArea.Text) Then BasisArea_Ft2 = CSng(0.7853981633974483 * (CDbl(TXT_UserBaseArea.Text) * Units_Mod.Convert_To_Feet(CMB_UserBaseAreaUnits.Text)) ^ 2)

            Case 0
                '0 = upstream pipe
                If FormJctObj.GetUpstreamPipeIndex(False) > 0 Then
                    Dim UpstreamPipe As Pipe_Cls = PipeObj(FormJctObj.GetUpstreamPipeIndex(False))
                    If UpstreamPipe IsNot Nothing Then BasisArea_Ft2 = CSng(0.7853981633974483 * Pow(UpstreamPipe.IDFeet(GlobalDeclarations.diaChangeEnum.diaSolver), 2))
                End If

        End Select

        ' An area of 0 covers a missing pipe, an unmatched selection, or an entered value of zero.
        Dim HasBasisArea As Boolean = BasisArea_Ft2 > 0
        If Not HasBasisArea Then Problems.Add("No basis area exists.")

        'Get series from the open % grid
        Dim InputSeriesOpenPct As List(Of PointF) = CommonNumbers.GenerateInterpolatedSeriesFromGrid(GRD_PctOpen, 2)
        Dim HasOpenPctData As Boolean = InputSeriesOpenPct.Count > 1
        If Not HasOpenPctData Then Problems.Add("No open percent data exists.")

        'If the user is using a characteristic, we'll need BOTH the open % and the characteristic, with a constant K or reduced port I'll need a basis area
        Dim HasAllMandatoryData As Boolean = False
        If OPT_ValveSource_Characteristic.Checked Then
            HasAllMandatoryData = HasFirstTransientData AndAlso HasSteadyStateLossData AndAlso HasOpenPctData
        ElseIf OPT_Loss_CvConstant.Checked OrElse OPT_Loss_KvConstant.Checked Then
            HasAllMandatoryData = HasFirstTransientData AndAlso HasSteadyStateLossData
        ElseIf OPT_Loss_KConstant.Checked OrElse OPT_Loss_ReducedPort.Checked Then
            HasAllMandatoryData = HasFirstTransientData AndAlso HasSteadyStateLossData AndAlso HasBasisArea
        End If

        ' The series are already new and empty here, so a caller that gets CanDraw False still
        ' holds valid, empty series.
        If HasAllMandatoryData = False Then
            CanDraw = False
            Exit Sub
        End If

        If OPT_AbsoluteTransient_OpenPct.Checked Then

            'With open pct transients, take all the open percents and find the Cvs that correspond 
            'to those open percents.
            If HasOpenPctData = False Then
                CanDraw = False
                Exit Sub
            End If

            For Each p As PointF In InputSeriesFirstTrans
                Event1Percent.Points.Add(New SeriesPoint(p.X, p.Y))
            Next
            ' The flag is False here, where the transient values are percents open, and True
            ' below, where they are flow coefficients. It picks which side of the open-percent
            ' table is matched.
            For Each p In CommonNumbers.GetCrossInterpolatedSeries(InputSeriesFirstTrans, InputSeriesOpenPct, False)
                Event1AbsCvKv.Points.Add(New SeriesPoint(p.X, p.Y))
            Next

            If HasSecondTransientData Then

                For Each p As PointF In InputSeriesSecondTrans
                    Event2Percent.Points.Add(New SeriesPoint(p.X, p.Y))
                Next

                For Each p In CommonNumbers.GetCrossInterpolatedSeries(InputSeriesSecondTrans, InputSeriesOpenPct, False)
                    Event2AbsCvKv.Points.Add(New SeriesPoint(p.X, p.Y))
                Next

            End If

            Exit Sub

        End If

        ' Any other transient basis returns empty series while CanDraw stays True.
        If Not (OPT_AbsoluteTransient_Absolute.Checked OrElse OPT_AbsoluteTransient_Relative.Checked) Then Exit Sub

        'Factor used by the transient conversions below
        Dim TransientFactor As Single

        'if user is using the relative option, translate the relative values to absolute values
        If OPT_AbsoluteTransient_Relative.Checked Then

            ' Relative entries are percent of the steady-state loss, so the factor is the loss per
            ' percent. For example, a loss of 250 gives 2.5.
            TransientFactor = SteadysStateLossData / 100

            'convert relative to absolute
            InputSeriesFirstTrans = InputSeriesFirstTrans.ConvertAll(Function(pt) ReplaceFirstTransient(pt, TransientFactor))
            InputSeriesSecondTrans = InputSeriesSecondTrans.ConvertAll(Function(pt) ReplaceSecondTransient(pt, TransientFactor))

        End If

        'With a constant K, translate the series to flow coefficient terms
        If OPT_Loss_KConstant.Checked Then

            Dim FlowAreaQ1 As Single = 14200 * BasisArea_Ft2
            ' This overwrites the relative factor, so the relative conversion above must already
            ' have run. The K conversion then works on absolute values.
            TransientFactor = CSng(BasisArea_Ft2 * Sqrt(29926318.226984765))

            'Expand to 50 data points and convert
            InputSeriesFirstTrans = CommonNumbers.ExpandSortedSeriesWithInterpolation(InputSeriesFirstTrans, 50, True)
            ' The series is expanded before conversion so the converted curve is sampled at
            ' interpolated points, not only at the grid rows.
            InputSeriesFirstTrans = InputSeriesFirstTrans.ConvertAll(Function(pt) ReplaceTransient(pt, FlowAreaQ1, TransientFactor))

            If HasSecondTransientData Then
                InputSeriesSecondTrans = CommonNumbers.ExpandSortedSeriesWithInterpolation(InputSeriesSecondTrans, 1000, True)
                InputSeriesSecondTrans = InputSeriesSecondTrans.ConvertAll(Function(pt) ReplaceTransient(pt, FlowAreaQ1, TransientFactor))
            End If

        End If

        'First create the absolute cv versus time series
        For Each p In InputSeriesFirstTrans
            Event1AbsCvKv.Points.Add(New SeriesPoint(p.X, p.Y))
        Next

        If HasSecondTransientData Then
            For Each p As PointF In InputSeriesSecondTrans
                Event2AbsCvKv.Points.Add(New SeriesPoint(p.X, p.Y))
            Next
        End If

        'Then create the percent versus time series
        'Find value along the characteristic open percent series where the cv of one of 
        'the two series is the same as the current point in the other series
        If HasOpenPctData Then

            ' Maps each flow coefficient back to a percent open through the same table, with the
            ' flag reversed from the open-percent branch.
            For Each p In CommonNumbers.GetCrossInterpolatedSeries(InputSeriesFirstTrans, InputSeriesOpenPct, True)
                Event1Percent.Points.Add(New SeriesPoint(p.X, p.Y))
            Next

            If HasSecondTransientData Then
                For Each p In CommonNumbers.GetCrossInterpolatedSeries(InputSeriesSecondTrans, InputSeriesOpenPct, True)
                    Event2Percent.Points.Add(New SeriesPoint(p.X, p.Y))
                Next
            End If

        End If

    End Sub

    Private Sub UpdateTransientGraph(Optional ByVal UseUserMax As Boolean = False)

    End Sub

    Private Sub GRD_PctOpen_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PctOpen.MouseWheel

        With GRD_PctOpen

            'If I can scroll up and there are rows to scroll up to, scroll up 3 lines
            If e.Delta > 0 And .TopRow >= 1 Then
                ' Each wheel event moves 3 rows whatever the size of Delta. Scrolling up requires
                ' TopRow of at least 1.
                .TopRow -= 3

                'If I can scroll down and there are rows below the bottom row, scroll down 3 lines
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                ' Scrolls down only while the bottom visible row is below the row count.
                .TopRow += 3

            End If
        End With

    End Sub

    Private Sub CMB_CharacteristicSource_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_CharacteristicSource.SelectedIndexChanged

        ' During load the locking and refilling are skipped, so stored tables are not overwritten.
        ' The rangeability state, coloring, graphs and profile assignment below still run.
        If LoadFlag = False Then

            'Selected a pre-defined valve type
            If CMB_CharacteristicSource.SelectedIndex <> 0 Then

                'Allow editing on the right two columns
                GRD_PctOpen.ColumnCollection(1).AllowEditing = False
                ' Predefined profiles fill percent and coefficient by code, so those columns are
                ' locked while the area column stays editable. Column 4 is touched only for app
                ' numbers 6 and 20.
                GRD_PctOpen.ColumnCollection(2).AllowEditing = False
                GRD_PctOpen.ColumnCollection(3).AllowEditing = True
                If GetAppNumber = 6 Or GetAppNumber = 20 Then
                    GRD_PctOpen.ColumnCollection(4).AllowEditing = True
                End If

                'Enable the fully open cv textbox
                TXT_Char_FullOpenCV.Enabled = True

                'Disable the autofill combobox and button
                CMB_AutofillGrid.Enabled = False
                BTN_AutofillGrid.Enabled = False

                'Fill in the right two columns
                If CMB_CharacteristicSource.SelectedIndex = 3 Then
                    ' Without a numeric fully-open value the grid is left as it was.
                    If IsNumeric(CStr(TXT_Char_FullOpenCV.Text)) Then
                        'Fill equal percentage series if selected
                        FillPctOpenGrid_EqualPct()
                    End If
                Else
                    If IsNumeric(CStr(TXT_Char_FullOpenCV.Text)) Then
                        'Otherwise, fill in from predefined
                        If CMB_CharacteristicSource.SelectedIndex = 5 Then
                            FillPctOpenGrid_Linear()
                        Else
                            'otherwise I'm one of the predefined valve types
                            FillCVVsPctOpenGridWithPreDefinedVals()
                        End If
                    End If
                End If

                ' Re-runs the percent-open leave handling against the refilled table. Note that e
                ' is Nothing in this call.
                If OPT_ValveSource_Characteristic.Checked AndAlso IsNumeric(TXT_PctOpen.Text) Then TXT_PctOpen_Leave(Me, Nothing)

            Else
                'allow editing for all columns
                GRD_PctOpen.ColumnCollection(1).AllowEditing = True
                GRD_PctOpen.ColumnCollection(2).AllowEditing = True
                GRD_PctOpen.ColumnCollection(3).AllowEditing = True
                If GetAppNumber = 6 Or GetAppNumber = 20 Then
                    GRD_PctOpen.ColumnCollection(4).AllowEditing = True
                End If

                'Disable fully open cv textbox
                TXT_Char_FullOpenCV.Enabled = False
                TXT_Char_Rangeability.Enabled = False

                'Enable the autofill
                CMB_AutofillGrid.Enabled = True
                BTN_AutofillGrid.Enabled = True
                TXT_Char_FullOpenCV.Text = ""
                TXT_Char_Rangeability.Text = ""
            End If

        End If

        'Enable the rangeability text box for the exponential form profiles...
        If CMB_CharacteristicSource.SelectedIndex = 3 Then
            ' Only the equal-percentage profile (index 3) uses rangeability, and every other
            ' choice clears it.
            TXT_Char_Rangeability.Enabled = True
        Else
            TXT_Char_Rangeability.Text = ""
            TXT_Char_Rangeability.Enabled = False
        End If

        'In both cases, I'll still want to color the top row
        SetEditGridButton(BTN_EditPctOpenGrid.Name)
        ColorPctOpenGrid()
        UpdateCharacteristicGraph()
        If GetAppNumber = 9 Or GetAppNumber = 20 Then UpdateTransientGraph()

        ' This index-to-profile mapping must match SetCharacteristicSourceOnLoad. Reordering the
        ' combo items breaks both.
        Select Case CMB_CharacteristicSource.SelectedIndex

            Case 0

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionUserDefined

            Case 1

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedBall

            Case 2

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly

            Case 3

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionEqualPercentage

            Case 4

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe

            Case 5

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfileOptionLinear

            Case 6

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedPlug

            Case 7

                FormJctObj.JValve.OpenPctProfile = OpenPctProfileEnum.OpenPctProfilePreDefinedQuick

        End Select

    End Sub

    Private Sub SetEditGridButton(ByVal EditButtonName As String)

        mPaste.Enabled = True
        mClear.Enabled = True
        mImport.Enabled = True
        mAddTime.Enabled = True
        mChangeMaxDataPoints.Enabled = True
        ' These menu items are disabled only for the open-percent grid under a predefined source,
        ' matching its locked columns.
        If EditButtonName = "BTN_EditPctOpenGrid" AndAlso CMB_CharacteristicSource.SelectedIndex <> 0 Then
            mPaste.Enabled = False
            mClear.Enabled = False
            mImport.Enabled = False
            mAddTime.Enabled = False
            mChangeMaxDataPoints.Enabled = False
        End If

    End Sub

    Private Sub SetCharacteristicSourceOnLoad()

        ' This is the inverse of the mapping in the characteristic-source handler. A profile not
        ' listed leaves the selection unchanged.
        Select Case FormJctObj.JValve.OpenPctProfile
            Case OpenPctProfileEnum.OpenPctProfileOptionUserDefined

                CMB_CharacteristicSource.SelectedIndex = 0

            Case OpenPctProfileEnum.OpenPctProfilePreDefinedBall

                CMB_CharacteristicSource.SelectedIndex = 1

            Case OpenPctProfileEnum.OpenPctProfilePreDefinedButterfly

                CMB_CharacteristicSource.SelectedIndex = 2

            Case OpenPctProfileEnum.OpenPctProfileOptionEqualPercentage

                CMB_CharacteristicSource.SelectedIndex = 3

            Case OpenPctProfileEnum.OpenPctProfilePreDefinedGlobe

                CMB_CharacteristicSource.SelectedIndex = 4


            Case OpenPctProfileEnum.OpenPctProfileOptionLinear

                CMB_CharacteristicSource.SelectedIndex = 5

            Case OpenPctProfileEnum.OpenPctProfilePreDefinedPlug

                CMB_CharacteristicSource.SelectedIndex = 6

            Case OpenPctProfileEnum.OpenPctProfilePreDefinedQuick

                CMB_CharacteristicSource.SelectedIndex = 7

        End Select

    End Sub

    Private Sub CMB_ValveSubtype_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_ValveSubtype.SelectedIndexChanged

        ' Skipped while the subtype list is being loaded.
        If ValveTypesLoadFlag = False Then

            Load_GenericValves()

            'Expand the width of the drop down list of types to accomodate all of the text
            Dim MaxWidth As Integer = CMB_GenericValves.Width
            Dim tWidth As Integer = MaxWidth
            Dim tString As String
            With CMB_GenericValves.CreateGraphics
                For tIndex As Integer = 0 To CMB_GenericValves.Items.Count - 1
                    tString = CMB_GenericValves.RENVEVIAList(tIndex).Name
                    ' CInt rounds the measured width. The drop-down is never narrower than the
                    ' combo itself.
                    tWidth = CInt(.MeasureString(tString, CMB_GenericValves.Font).Width)
                    If tWidth > MaxWidth Then
                        MaxWidth = tWidth
                    End If
                Next
                .Dispose()
            End With
            CMB_GenericValves.DropDownWidth = MaxWidth

        End If

    End Sub

    Private Sub GRD_LossMultiplier_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_LossMultiplier.MouseWheel

        With GRD_LossMultiplier

            'If I can scroll up and there are rows to scroll up to, scroll up 3 lines
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3

                'If I can scroll down and there are rows below the bottom row, scroll down 3 lines
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3

            End If
        End With

    End Sub

    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel

        With GRD_Constants

            'If I can scroll up and there are rows to scroll up to, scroll up 3 lines
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 3

                'If I can scroll down and there are rows below the bottom row, scroll down 3 lines
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 3

            End If
        End With

    End Sub

    Private Sub BTN_AltLossInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        HelpSource.HelpLinks(HelpSource.HelpEnum.Bend_3_K).OpenHelpFile()
    End Sub

    Private Sub OPT_SpecialCondition_Closed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SpecialCondition_Closed.CheckedChanged
        ' Switching between the two special-condition buttons raises both handlers, and each one
        ' reloads the first transient row.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub

    Private Sub OPT_SpecialCondition_None_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_SpecialCondition_None.CheckedChanged
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub

End Class
