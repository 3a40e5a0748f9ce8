' Keeps a graph's document tab in step with its graph set and sets up the chart when the control
' loads. Form_Load subscribes GraphPropertiesChanged to the graph set's PropertiesChanged event.
' GraphPropertiesChanged chooses the tab and panel icons and the Tag text, then refreshes the
' error label, layout and PFA records. The step buttons move this graph's animation and then each
' graph in GraphsToAnimate. Axis titles carry their units in parentheses, and each axis Tag holds
' that units text. The title helpers separate the parameter from the units, and the same-parameter
' routines use this to match the secondary Y axis to the primary one.
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports Northwoods.Go
Imports Northwoods.Go.Draw

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns at once when DocPanel is missing. When docTabMain is missing it stops after the
    ''' chart update, so no icons, Tag text or error label are set. Later assignments win: a tiler
    ''' that holds graphs overrides the panel icon, and a graph group overrides the tab icon.
    ''' </summary>
    Public Sub GraphPropertiesChanged(ByVal GS As Graph_Cls)

        If DocPanel Is Nothing Then Return
        Dim BD As DevExpress.XtraBars.Docking2010.Views.BaseDocument
        BD = docTabMain
        DocPanel.Text = ""

        If TypeOf Parent Is GraphTilerGroup_UC Then
            ShowToolbar(True)
        Else
            ShowToolbar(False)
        End If
        GRA_Data.Update()
        If BD Is Nothing Then Return

        ' The icon index is the graph type plus an offset. An unnamed graph set uses the changed
        ' offset. A named one uses the loaded offset, plus the multi-scenario offset when more
        ' than one scenario exists. For example, type 2 with two scenarios gives 2 +
        ' GraphIconsloaded + GraphIconsMultiScenario.
        If (GraphGraphset.Name = "") Then
            BD.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsChanged)
            DocPanel.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsChanged)
        Else
            If ScenarioIDXsExisting.Count > 1 Then
                BD.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsloaded + GraphIconsMultiScenario)
                DocPanel.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsloaded + GraphIconsMultiScenario)
            Else

                ' With a single scenario, an out-of-date status replaces the type-based icon with
                ' a fixed image.
                Select Case GraphGraphset.ScenarioData.UpToDateStatus
                    Case CGraphScenario.UpToDateStatusEnum.OutOfDate
                        BD.Image = GraphIcons.Images(78) ' Debug Shows Out Of Date Status
                        DocPanel.Image = GraphIcons.Images(78) ' Debug Shows Out Of Date Status
                    Case Else
                        BD.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsloaded)
                        DocPanel.Image = GraphIcons.Images(CInt(GraphGraphset.GraphType) + GraphIconsloaded)
                End Select

            End If
        End If

        If docGraphTiler.Graphs.Count > 0 Then
            DocPanel.Image = GraphIcons.Images(12 + GraphIconsloaded)
        End If

        ' Caption is always cleared and the descriptive text goes to Tag instead. A graph type of
        ' -1 marks an empty graph.
        If (CInt(GraphGraphset.GraphType) = -1) Then
            BD.Caption = ""
            BD.Tag = "New Graph (empty)"
        Else
            If docGraphTiler.GraphGroup Is Nothing = False Then
                If docGraphTiler.GraphGroup.Name = "" Then
                    BD.Caption = ""
                    BD.Tag = "Graph Folder: " & docGraphTiler.GraphGroup.DisplayName
                Else
                    BD.Caption = ""
                    BD.Tag = "Graph Folder: " & docGraphTiler.GraphGroup.Name
                End If
                BD.Image = GraphIcons.Images(12 + GraphIconsChanged)
            Else
                If (GraphGraphset.Name = "") Then
                    BD.Caption = ""
                    BD.Tag = "Title: " & GraphHeaderNoTime
                Else
                    BD.Caption = ""
                    BD.Tag = "Title: " & GraphHeaderNoTime & vbNewLine & vbNewLine & "Graph List Item: " & GraphGraphset.Name
                End If
            End If
        End If

        RangeControl1.Client = GRA_Data
        ShowErrorMessages()
        ResizeMe()

        AddPFARecords(False)

    End Sub


    ''' <summary>
    ''' With several scenarios, or one named scenario, each distinct message is listed on its own
    ''' line in first-seen order, so messages A, B, A give two lines. Otherwise only the first
    ''' message is shown. btnError stays hidden in both cases, and any exception is ignored.
    ''' </summary>
    Friend Sub ShowErrorMessages()
        Try
            If ErrorMessages.Count > 0 Then
                lblError.Text = ""
                If GraphGraphset.Scenarios.Count > 1 Then
                    Dim Messages As New List(Of String)
                    For Each M In ErrorMessages
                        If Messages.Contains(M) = True Then Continue For
                        lblError.Text += M + vbNewLine
                        Messages.Add(M)
                    Next
                Else
                    If GraphGraphset.ScenarioData.ScenarioName.Length > 0 Then
                        Dim Messages As New List(Of String)
                        For Each M In ErrorMessages
                            If Messages.Contains(M) = True Then Continue For
                            lblError.Text += M + vbNewLine
                            Messages.Add(M)
                        Next
                    Else
                        lblError.Text = ErrorMessages(0)
                    End If
                End If

                lblError.Visible = True
                btnError.Visible = False
            Else
                lblError.Text = ""
                lblError.Visible = False
                btnError.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Makes the graph tabber the active content unless the graph results window is already
    ''' primary.
    ''' </summary>
    Private Sub GraphForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW Then
            Else
                FORMMDI.ActiveContentChanged(FormGraphTabber)
            End If
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does nothing in the designer or while the application exits. Bar items of type
    ''' AFTBarButtonItem are routed to CommandClick.
    ''' </summary>
    Friend Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Return
        If FORMMDI.ApplicationExiting Then Return
        sld_AnimateTime.ColorElapsedInner = System.Drawing.SystemColors.ControlDark
        sld_AnimateTime.ColorElapsedOuter = System.Drawing.SystemColors.ControlDark
        sld_AnimateSpeed.ColorElapsedInner = System.Drawing.SystemColors.ControlDark
        sld_AnimateSpeed.ColorElapsedOuter = System.Drawing.SystemColors.ControlDark
        AddHandler GraphGraphset.PropertiesChanged, AddressOf GraphPropertiesChanged
        clear(False)
        If TypeOf Parent Is GraphTilerGroup_UC Then
            ShowToolbar(True)
        Else
            ShowToolbar(False)
        End If
        CommonControls.SetFonts(Me)
        For Each obj As BarItem In BarManager1.Items
            If TypeOf obj Is AFTBarButtonItem Then AddHandler obj.ItemClick, AddressOf CommandClick
        Next
        AnimationMode = AnimationModeEnum.AnimationModeNotUsed
        RunningSolverForSystemCurve = False
        Tag = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
        ' Set Default Properties
        With GRA_Data
            .SetBounds(16, 24, 0, 0, BoundsSpecified.Location)
            .Series.Clear()
            .Text = AFTAppName + " Graph"
            .Dock = System.Windows.Forms.DockStyle.Fill
            .BringToFront()
        End With
        SetupSpeedSlider()
        sld_AnimateSpeed.Value = 10
        ' Builds a 3 by 3 system from the workspace colour array. Each entry is a three-digit
        ' slice of Str(value), read as d.dd by putting the culture's decimal symbol after the
        ' first digit. The right-hand side B(L) holds the slice position J. The arrays start at
        ' index 1, and index 0 is unused.
        Dim PrevColor As String
        Dim CurColor As String
        Dim A(,) As Double
        Dim B() As Double
        Dim J, K, L, I As Integer
        ReDim A(3, 3)
        ReDim B(3)
        J = 3
        K = ComponentData.WorkspacePref.ColorKey
        ' J cycles 3, 1, 2 over the rows. For example, Str gives " 123456789", with a leading
        ' space for a positive number. With J = 3 the slice is 123 and the entry is 1.23; J = 1
        ' gives 789 and J = 2 gives 456.
        For L = 1 To 3
            B(L) = J
            For I = 1 To 3
                PrevColor = Str(ComponentData.WorkspacePref.ColorArray(K - L + I))
                ' A value too short for the slice, or a slice of 000, falls back to 1.23.
                If PrevColor.Length < (J * 3) Then
                    PrevColor = "1" & DecimalSymbol & "23"
                Else
                    PrevColor = PrevColor.Substring(PrevColor.Length - (J * 3)).Substring(0, 3)
                    PrevColor = PrevColor.Substring(0, 1) & DecimalSymbol & PrevColor.Substring(1)
                    If PrevColor = "0" & DecimalSymbol & "00" Then
                        PrevColor = "1" & DecimalSymbol & "23"
                    End If
                End If
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then
                    CurColor = "R=" + ToSTR(L) + " C=" + ToSTR(I) + " S=" + PrevColor
                    WriteDebugLineToFile("GraphForm: " + CurColor, 0, "", 8, 0, False)
                End If
                A(L, I) = CDbl(PrevColor)
            Next
            J += 1
            If J > 3 Then J = 1
        Next
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("GraphForm: Getting RGB Settings", 0, "", 8, 0, False)
        ' The values left in B after elimination are stored as the three ColorRGB settings that
        ' SetDemoColors runs after.
        GaussElimStandard(A, B, 3)
        For L = 1 To 3
            ComponentData.WorkspacePref.ColorRGB(L) = B(L)
            If GeneralDebugFlag = gendebugEnum.gendebugMatLib Then WriteDebugLineToFile("WorkspacePref.ColorRGB(" + L.ToString + ") = " + ComponentData.WorkspacePref.ColorRGB(L).ToString, 0, "", 8, 0, False)
        Next
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("GraphForm: Setting Colors", 0, "", 8, 0, False)
        SetDemoColors()
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then WriteDebugLineToFile("GraphForm:Load Done", 0, "", 8, 0, False)
        ilErrors.Images.Add(My.Resources.Small_Dot_Grey_fwdw_09)
        ilErrors.Images.Add(My.Resources.aft16_Help)
    End Sub

    ''' <summary>
    ''' Shows the step and time for the slider position. In output-file mode the step is the slider
    ''' value times Frequency; in solver mode it is the value itself; in other modes it stays 0. For
    ''' example, value 5, Frequency 10, TimeStep 0.01 and start 0 give step 50 and time 0.5 times
    ''' TimeFactor, shown as 5.00000E-01 when the factor is 1.
    ''' </summary>
    Private Sub SLD_AnimateTime_Scroll_DEAD(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sld_AnimateTime.Scroll

        With sld_AnimateTime
            Dim i As Integer
            If AnimationType = paramValEnum.paramValAnimateOutfile Then
                i = .Value * ComponentData.TransientControl.Frequency
            ElseIf AnimationType = paramValEnum.paramValAnimateSolver Then
                i = .Value
            End If
            Dim t As Single = ((i * ComponentData.SectioningData.TimeStep) + ComponentData.TransientControl.StartTimeSeconds) * TimeFactor
            LBL_Time.Text = Format(t, "0.00000E+00")
            LBL_TimeStep.Text = ToSTR(i)
        End With
    End Sub

    ''' <summary>
    ''' Acts only in output-file animation. This graph steps first, then AnimationStepped is raised,
    ''' then each linked graph steps. In EXE_Mode, errors are passed over line by line.
    ''' </summary>
    Friend Sub BTN_PreviousStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PreviousStep.Click
        If EXE_Mode Then
            On Error Resume Next
        End If
        If AnimationType = paramValEnum.paramValAnimateOutfile Then
            StepAnimation(False)
            RaiseEvent AnimationStepped(Me, AnimationMode)
            For Each Gc As Graph_UC In GraphsToAnimate
                With Gc
                    .StepAnimation(False)
                End With
            Next

        End If
    End Sub


    ''' <summary>
    ''' Steps forward in any animation mode, in the same order as the previous-step button.
    ''' </summary>
    Friend Sub BTN_NextStep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_NextStep.Click
        If EXE_Mode Then
            On Error Resume Next
        End If

        StepAnimation(True)
        RaiseEvent AnimationStepped(Me, AnimationMode)
        For Each Gc As Graph_UC In GraphsToAnimate
            With Gc
                .StepAnimation(True)
            End With
        Next

    End Sub

    ''' <summary>
    ''' Compares the two Y axes by parameter name only, after removing each axis Tag's units text
    ''' from its title Tag. So "Pressure (psia)" and "Pressure (bar)" match. An empty secondary
    ''' title, or any exception, gives False.
    ''' </summary>
    Public Function SameYParameterCheck() As Boolean
        If GraphAxisY2.Title.Tag Is Nothing Then Return False
        If GraphAxisY2.Title.Tag.ToString.Trim = "" Then Return False
        Try
            Dim P1 As String
            If GraphAxisY.Tag.ToString.Trim = "" Then
                P1 = GraphAxisY.Title.Tag.ToString
            Else
                P1 = GraphAxisY.Title.Tag.ToString.Replace(GraphAxisY.Tag.ToString, "").Trim
            End If
            Dim P2 As String
            If GraphAxisY2.Tag.ToString.Trim = "" Then
                P2 = GraphAxisY2.Title.Tag.ToString
            Else
                P2 = GraphAxisY2.Title.Tag.ToString.Replace(GraphAxisY2.Tag.ToString, "").Trim
            End If
            Dim U1 As String = GraphAxisY.Tag.ToString.Replace("(", "").Replace(")", "")
            Dim U2 As String = GraphAxisY2.Tag.ToString.Replace("(", "").Replace(")", "")

            If P1 = P2 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Y2's automatic range is turned off before the comparison, so it stays manual even when the
    ''' parameters differ.
    ''' </summary>
    Public Sub SameYParameterSetScale()
        If GraphAxisY2.Title.Tag Is Nothing Then Return
        If GraphAxisY2.Title.Tag.ToString.Trim = "" Then Return


        Dim P1 As String
        Dim P2 As String
        Dim U1 As String
        Dim U2 As String
        Try
            GraphAxisY2.WholeRange.Auto = False
            If GraphAxisY.Tag.ToString.Trim <> "" Then
                P1 = GraphAxisY.Title.Tag.ToString.Replace(GraphAxisY.Tag.ToString, "").Trim
            Else
                P1 = GraphAxisY.Title.Tag.ToString
            End If
            If GraphAxisY2.Tag.ToString.Trim <> "" Then
                P2 = GraphAxisY2.Title.Tag.ToString.Replace(GraphAxisY2.Tag.ToString, "").Trim
            Else
                P2 = GraphAxisY2.Title.Tag.ToString
            End If

            U1 = GraphTitleGetUnits(GraphAxisY.Tag.ToString)
            U2 = GraphTitleGetUnits(GraphAxisY2.Tag.ToString)

            ' GraphTitleGetUnits returns units such as (psia); the outer characters are dropped to
            ' give psia. If trimming fails, the partly trimmed value is kept.
            Try
                If U1.Trim = "" Then
                Else
                    U1 = U1.Substring(1)
                    U1 = U1.Substring(0, U1.Length - 1)
                End If
                If U2.Trim = "" Then
                Else
                    U2 = U2.Substring(1)
                    U2 = U2.Substring(0, U2.Length - 1)
                End If
            Catch ex As Exception

            End Try

            If P1 = P2 Then
                ' With equal units, Y2 keeps its range. With different units, Y's limits and both
                ' unit names go through ConvertValue and become Y2's range. SetMinMaxVals then
                ' supplies the count that, rounded, sets the grid spacing.
                If U1 = U2 Then
                Else
                    Dim MaxValue As Double = ConvertValue(TransObjTypeEnum.TransObjTypePipe, GraphAxisY.WholeRange.MaxValue, U2, U1, -1)
                    Dim MinValue As Double = ConvertValue(TransObjTypeEnum.TransObjTypePipe, GraphAxisY.WholeRange.MinValue, U2, U1, -1)

                    GraphAxisY2.WholeRange.MaxValue = MaxValue
                    GraphAxisY2.WholeRange.MinValue = MinValue

                    Dim ValueLow As Double = MinValue
                    Dim ValueHigh As Double = MaxValue
                    Dim ValueIncrement As Double
                    Dim ValueTargetCount As Double
                    SetMinMaxVals(ValueLow, ValueHigh, ValueIncrement, ValueTargetCount)

                    GraphAxisY2.NumericScaleOptions.GridSpacing = RoundNumber(ValueTargetCount, 1, 2)

                    GraphAxisY2.MinorCount = 1
                End If
                ' In both cases every series on the secondary swift-plot axis is hidden, except
                ' Junctions, so Y2 becomes a scale only.
                For i1 = 0 To GRA_Data.Series.Count - 1
                    If GRA_Data.Series(i1).Name = "Junctions" Then Continue For
                    If TypeOf GRA_Data.Series(i1).View Is SwiftPlotSeriesView Then
                        If TypeOf CType(GRA_Data.Series(i1).View, SwiftPlotSeriesView).AxisY Is SwiftPlotDiagramSecondaryAxisY Then
                            GRA_Data.Series(i1).Visible = False
                        End If
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Takes the text from the first "(" onward. If at least two ")" follow and the text does not
    ''' end in "))", only the last parenthesised group is kept. For example, "Pressure (psia)" gives
    ''' "(psia)", "Flow (kg/s) at (J1)" gives "(J1)", and "Head (m (abs))" stays "(m (abs))".
    ''' Nothing, no parenthesis, or an error gives an empty string.
    ''' </summary>
    Public Function GraphTitleGetUnits(ByVal str As String) As String
        If str Is Nothing Then
            Return ""
        End If
        Dim L As Integer = 0
        Try
            If str.Contains("(") Then
                str = str.Substring(str.IndexOf("(")).Trim
                L = str.Split(")"c).Length
                If L > 2 Then
                    If str.Substring(str.Length - 2) = "))" Then
                    Else
                        str = str.Substring(str.LastIndexOf("("))
                    End If

                End If
                Return str
            Else
                Return ""
            End If
        Catch e1 As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Removes every copy of the units text and trims, so "Pressure (psia)" gives "Pressure".
    ''' Nothing equals "" in Visual Basic, so Nothing also returns empty.
    ''' </summary>
    Public Function GraphTitleGetParm(ByVal str As String) As String
        Dim L As Integer = 0
        Try
            If str = "" Then Return ""

            Dim U As String = GraphTitleGetUnits(str)
            If U = "" Then
                Return str
            Else
                Return str.Replace(U, "").Trim
            End If


        Catch e1 As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Removes the axis Tag text from the title text without trimming, so any space before the
    ''' units stays. Any exception or unknown area yields an empty string.
    ''' </summary>
    Public Function GraphTitleStripUnits(ByVal GraphArea As GraphAreaEnum) As String
        Try
            Select Case GraphArea

                Case GraphAreaEnum.XAxis
                    If GraphAxisX.Tag.ToString.Trim = "" Then
                        Return GraphAxisX.Title.Text
                    Else
                        Return GraphAxisX.Title.Text.Replace(GraphAxisX.Tag.ToString, "")
                    End If
                Case GraphAreaEnum.YAxis
                    If GraphAxisY.Tag Is Nothing Then Return ""
                    If GraphAxisY.Tag.ToString.Trim = "" Then
                        Return GraphAxisY.Title.Text
                    Else
                        Return GraphAxisY.Title.Text.Replace(GraphAxisY.Tag.ToString, "")
                    End If
                Case GraphAreaEnum.YAxis2
                    If GraphAxisY2.Tag.ToString.Trim = "" Then
                        Return GraphAxisY2.Title.Text
                    Else
                        Return GraphAxisY2.Title.Text.Replace(GraphAxisY2.Tag.ToString, "")
                    End If
                Case Else
                    Return ""
            End Select
        Catch ex As Exception

        End Try
        Return ""
    End Function

End Class
