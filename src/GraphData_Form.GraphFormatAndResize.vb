' Carries graph formats over to rebuilt charts, colours and lays out the graph-spec tabs, reacts
' to edits of the spec controls, and builds force tooltips for the forces list. SaveGraphFormat
' writes the stored format indexes from the global graph form into its graphset. Unless the graph
' type changed, it then rebuilds each chart's format from a table of saved formats, resetting kept
' titles and autoscale for any axis whose units or parameter moved. Most control handlers call
' ValidateMe, and the slurry and XTS handlers also set DirtySet. Size, show and resize events all
' end in ResizeMe, which sizes the spec tab control and bottom strip from the modal state, the
' enabled state and the selected page's panel, and then places any error text. The force tooltip
' code turns a row of GRD_ForcesGraphData into an HTML table, and uses lasttip so an unchanged tip
' is not shown again.
Option Compare Text
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic

Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Format is read here only for its PrevGraphType. SavedFormats maps a GraphFormatIndex to a
    ''' CGraphSetFormat, and because that is a class, an entry found there is the same object that
    ''' is modified and applied below.
    ''' </summary>
    Private Sub SaveGraphFormat(ByRef Format As CGraphSetFormat, ByRef SavedFormats As Hashtable)
        ' The format indexes are written after SetProperties runs, so they land on the format
        ' object it leaves in place.
        GlobalDeclarations.FORMGraph.GraphGraphset.Format.SetProperties(GlobalDeclarations.FORMGraph)

        Dim iChild As Integer
        ' Entry 0 of GraphFormatIndexes belongs to the parent format and entry i (i ≥ 1) to
        ' FormatChildList(i - 1). With three indexes, [0] goes to the parent, [1] to child 0 and
        ' [2] to child 1, so the child list must hold at least Count - 1 formats.
        For iChild = 0 To GlobalDeclarations.FORMGraph.GraphFormatIndexes.Count - 1
            If iChild = 0 Then
                GlobalDeclarations.FORMGraph.GraphGraphset.Format.GraphFormatIndex = GlobalDeclarations.FORMGraph.GraphFormatIndexes(iChild)
            Else
                GlobalDeclarations.FORMGraph.GraphGraphset.Format.FormatChildList(iChild - 1).GraphFormatIndex = GlobalDeclarations.FORMGraph.GraphFormatIndexes(iChild)
            End If
        Next

        Dim FORMGraphs As List(Of Graph_UC)
        FORMGraphs = GlobalDeclarations.FORMGraph.GetGraphs

        Dim GraphTypeChanged As Boolean
        GraphTypeChanged = False
        ' Only the first graph's type is compared, so FORMGraphs must hold at least one graph.
        If Format.PrevGraphType <> FORMGraphs.Item(0).GraphGraphset.GraphType Then
            GraphTypeChanged = True
        End If

        ' After a graph type change no saved format is reused: the first graph's area is reset and
        ' given a fresh CGraphSetFormat, and any exception is swallowed so the method still
        ' returns normally.
        If GraphTypeChanged Then
            Try
                FORMGraphs.Item(0).GraphReset(Graph_UC.GraphAreaEnum.Graph)
                FORMGraphs.Item(0).GraphGraphset.Format = New CGraphSetFormat

            Catch ex As Exception

            End Try
        Else

            ' ParentFormat holds the format built for chart 0 so that every later chart's format
            ' can be appended to its child list.
            Dim ParentFormat As CGraphSetFormat
            Dim ChartIdx As Integer
            For ChartIdx = 0 To FORMGraphs.Count - 1
                ' A chart whose X and Y axis titles both lack a Tag gets no new format. If chart 0
                ' is skipped this way, ParentFormat stays Nothing and the formats of later charts
                ' are not attached to any parent.
                If CType(FORMGraphs.Item(ChartIdx).GraphAxisX.Title, DevExpress.XtraCharts.ChartElement).Tag Is Nothing And CType(FORMGraphs.Item(ChartIdx).GraphAxisY.Title, DevExpress.XtraCharts.ChartElement).Tag Is Nothing Then Continue For
                Dim NewFormat As CGraphSetFormat
                ' Chart 0 is looked up by its own GraphFormatIndex and chart n by chart 0's
                ' FormatChildList(n - 1), which is the same parent/child mapping written above. A
                ' key that is not found yields a fresh CGraphSetFormat with no kept titles.
                If ChartIdx = 0 Then
                    If SavedFormats.Contains(FORMGraphs.Item(ChartIdx).GraphGraphset.Format.GraphFormatIndex) Then
                        NewFormat = SavedFormats.Item(FORMGraphs.Item(ChartIdx).GraphGraphset.Format.GraphFormatIndex)
                    Else
                        NewFormat = New CGraphSetFormat
                    End If
                Else
                    If SavedFormats.Contains(FORMGraphs.Item(0).GraphGraphset.Format.FormatChildList(ChartIdx - 1).GraphFormatIndex) Then
                        NewFormat = SavedFormats.Item(FORMGraphs.Item(0).GraphGraphset.Format.FormatChildList(ChartIdx - 1).GraphFormatIndex)
                    Else
                        NewFormat = New CGraphSetFormat
                    End If
                End If

                ' The current units and parameter of each axis are read back from the title Tags
                ' through the chart's own helpers. Y2 is read as well, although its Tag plays no
                ' part in the skip test above.
                NewFormat.NewXUnits = FORMGraphs.Item(ChartIdx).GraphTitleGetUnits(CType(FORMGraphs.Item(ChartIdx).GraphAxisX.Title, DevExpress.XtraCharts.ChartElement).Tag)
                NewFormat.NewYUnits = FORMGraphs.Item(ChartIdx).GraphTitleGetUnits(CType(FORMGraphs.Item(ChartIdx).GraphAxisY.Title, DevExpress.XtraCharts.ChartElement).Tag)
                NewFormat.NewY2Units = FORMGraphs.Item(ChartIdx).GraphTitleGetUnits(CType(FORMGraphs.Item(ChartIdx).GraphAxisY2.Title, DevExpress.XtraCharts.ChartElement).Tag)

                NewFormat.NewXParm = FORMGraphs.Item(ChartIdx).GraphTitleGetParm(CType(FORMGraphs.Item(ChartIdx).GraphAxisX.Title, DevExpress.XtraCharts.ChartElement).Tag)
                NewFormat.NewYParm = FORMGraphs.Item(ChartIdx).GraphTitleGetParm(CType(FORMGraphs.Item(ChartIdx).GraphAxisY.Title, DevExpress.XtraCharts.ChartElement).Tag)
                NewFormat.NewY2Parm = FORMGraphs.Item(ChartIdx).GraphTitleGetParm(CType(FORMGraphs.Item(ChartIdx).GraphAxisY2.Title, DevExpress.XtraCharts.ChartElement).Tag)

                ' When an axis's units or parameter differ from the Prev values recorded in the
                ' format, its kept title no longer fits, so the title is dropped and autoscale is
                ' turned on. A change on X or Y also drops the kept header, but a change on Y2
                ' does not. For example, if only Y changes, KeepY and KeepHeader are emptied while
                ' KeepX survives, so only the X title is restored below.
                If NewFormat.NewXUnits <> NewFormat.PrevXUnits Or NewFormat.NewXParm <> NewFormat.PrevXParm Then
                    NewFormat.KeepX = ""
                    NewFormat.KeepHeader = ""
                    NewFormat.AutoScaleX = True
                End If
                If NewFormat.NewYUnits <> NewFormat.PrevYUnits Or NewFormat.NewYParm <> NewFormat.PrevYParm Then
                    NewFormat.KeepY = ""
                    NewFormat.KeepHeader = ""
                    NewFormat.AutoScaleY = True
                End If
                If NewFormat.NewY2Units <> NewFormat.PrevY2Units Or NewFormat.NewY2Parm <> NewFormat.PrevY2Parm Then
                    NewFormat.KeepY2 = ""
                    NewFormat.AutoScaleY2 = True
                End If

                ' The kept texts are assigned after ApplyProperties, so they replace whatever
                ' title text it set.
                NewFormat.ApplyProperties(FORMGraphs.Item(ChartIdx), False)

                ' Marks the graphset as edited; tab_Paint picks the edit highlight colour from a
                ' graphset's ChangedFormat flag.
                FORMGraphs.Item(ChartIdx).GraphGraphset.OriginalFormat = ""
                FORMGraphs.Item(ChartIdx).GraphGraphset.ChangedFormat = True
                If NewFormat.KeepHeader <> "" Then
                    ' Only the header's first line is replaced, and everything from the first CRLF
                    ' on is kept. For example, header "A" & vbCrLf & "B" with KeepHeader "Z"
                    ' becomes "Z" & vbCrLf & "B".
                    If CType(FORMGraphs.Item(ChartIdx).GraphHeader, DevExpress.XtraCharts.Title).Text.Contains(vbCrLf) Then
                        CType(FORMGraphs.Item(ChartIdx).GraphHeader, DevExpress.XtraCharts.Title).Text = NewFormat.KeepHeader & CType(FORMGraphs.Item(ChartIdx).GraphHeader, DevExpress.XtraCharts.Title).Text.Substring(CType(FORMGraphs.Item(ChartIdx).GraphHeader, DevExpress.XtraCharts.Title).Text.IndexOf(vbCrLf))
                    Else
                        CType(FORMGraphs.Item(ChartIdx).GraphHeader, DevExpress.XtraCharts.Title).Text = NewFormat.KeepHeader
                    End If
                End If
                If NewFormat.KeepX <> "" Then
                    CType(FORMGraphs.Item(ChartIdx).GraphAxisX.Title, DevExpress.XtraCharts.Title).Text = NewFormat.KeepX
                End If
                If NewFormat.KeepY <> "" Then
                    CType(FORMGraphs.Item(ChartIdx).GraphAxisY.Title, DevExpress.XtraCharts.Title).Text = NewFormat.KeepY
                End If
                If NewFormat.KeepY2 <> "" Then
                    CType(FORMGraphs.Item(ChartIdx).GraphAxisY2.Title, DevExpress.XtraCharts.Title).Text = NewFormat.KeepY2
                End If

                ' Each later chart's format is appended to the parent's existing FormatChildList
                ' rather than replacing it.
                If ChartIdx = 0 Then
                    ParentFormat = NewFormat
                ElseIf ParentFormat IsNot Nothing Then
                    ParentFormat.FormatChildList.Add(NewFormat)
                End If
            Next
        End If
    End Sub
    Private Sub tab_PvS_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles tab_PvS.MouseMove

    End Sub
    ''' <summary>
    ''' Recolours the direct Panel children of whichever listed tab page is painting. A modal form
    ''' fills the clip area and the panels with the standard control colour. Otherwise the colour
    ''' follows the global graphset: an empty Name gives the new-edit colour, ChangedFormat gives
    ''' the edit colour, and anything else gives the normal highlight.
    ''' </summary>
    Private Sub tab_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tab_PvS.Paint, tab_SystemCurve.Paint, tab_TransientPipe.Paint, tab_TransientJct.Paint, tab_Profile.Paint, tab_Gradeline.Paint, tab_Solutions.Paint, tab_XTS.Paint, tab_SlurrySystem.Paint, tab_Forces.Paint, tab_PFA.Paint
        If Me.DesignMode Then Exit Sub
        Dim c As Control = sender
        If MODAL Then
            e.Graphics.FillRectangle(SystemBrushes.Control, e.Graphics.ClipBounds)
            For Each ctrl As Control In c.Controls
                If TypeOf ctrl Is Panel Then
                    ' BackColor is assigned only when it differs, because assigning it invalidates
                    ' the panel and would otherwise request another paint on every paint.
                    If ctrl.BackColor.Equals(SystemColors.Control) = False Then ctrl.BackColor = SystemColors.Control
                End If
            Next
        Else
            Dim Color As Color
            If GlobalDeclarations.FORMGraph.GraphGraphset.Name = "" Then
                Color = GlobalDeclarations.GraphHighlightcolorEditNew
            ElseIf GlobalDeclarations.FORMGraph.GraphGraphset.ChangedFormat Then
                Color = GlobalDeclarations.GraphHighlightcolorEdit
            Else
                Color = GlobalDeclarations.GraphHighlightcolor
            End If
            For Each ctrl As Control In c.Controls
                If TypeOf ctrl Is Panel Then
                    If ctrl.BackColor.Equals(Color) = False Then ctrl.BackColor = Color
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Relays panel size changes to ResizeMe only while both the form and that panel are visible,
    ''' so hidden tab pages cause no layout work.
    ''' </summary>
    Private Sub tab_SizeChanged(sender As Object, e As System.EventArgs) Handles pnl_PVS.SizeChanged, pnl_SystemCurve.SizeChanged, pnl_Profile.SizeChanged, pnl_Gradeline.SizeChanged, pnl_Solutions.SizeChanged, pnl_XTS.SizeChanged, pnl_Slurry.SizeChanged, pnl_TransientPipe.SizeChanged, pnl_TransientJunction.SizeChanged, pnl_ForcesAll.SizeChanged
        If Me.DesignMode Then Exit Sub
        If Me.Visible Then
            If CType(sender, Control).Visible Then
                ResizeMe()
            End If
        End If
    End Sub
    Private Sub GraphDataForm_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ResizeMe()
    End Sub

    ''' <summary>
    ''' After validation, updates the composite text of the multi-pump tree, unless the curve type
    ''' list is still empty or a batch export is running.
    ''' </summary>
    Private Sub txt_PvSFlowEnd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PvSFlowEnd.TextChanged
        ValidateMe()

        If (Me.cmb_PvSCurveType.Items.Count = 0) Then

            Exit Sub

        End If

        If SolveMod.BatchFlagExportOutput = True Then

            Exit Sub

        End If

        If SolveMod.BatchFlagJSONExport = True Then

            Exit Sub

        End If

        Dim total_Flow_In_Single As Single

        If Me.cmb_PvSCurveType.SelectedIndex = 1 Then ' Combine

            Dim the_Json_Index As Integer

            ' In Combine mode the flows of PumpData(1) to the last element are summed, and element
            ' 0 is never counted. Flows of 10 and 15 at indexes 1 and 2 give "25" followed by the
            ' start units text.
            For the_Json_Index = 1 To Me.PumpData.Length - 1 Step 1

                total_Flow_In_Single = total_Flow_In_Single + Me.PumpData(the_Json_Index).Flow

            Next the_Json_Index

            Me.tvw_PVSMultiPump.SetCompositeText(total_Flow_In_Single.ToString() + " " + Me.lbl_PvSFlowStartUnits.Text)

        Else

            ' In the other modes the first pump's flow is shown as is, and the length test keeps
            ' index 1 in range.
            If Me.PumpData.Length > 1 Then

                If (Me.PumpData(1).Flow) IsNot Nothing Then

                    Me.tvw_PVSMultiPump.SetCompositeText(Me.PumpData(1).Flow.ToString() + " " + Me.lbl_PvSFlowStartUnits.Text)

                End If

            End If

        End If


    End Sub

    Private Sub txt_PvSFlowStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PvSFlowStart.TextChanged
        ValidateMe()
    End Sub

    ''' <summary>
    ''' Wired to TextChanged rather than SelectedIndexChanged, so typed values revalidate as well as
    ''' picked ones.
    ''' </summary>
    Private Sub cmb_PvSDataPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_PvSDataPoints.TextChanged
        ValidateMe()
    End Sub

    Private Sub chk_ProfileSteadyState_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ProfileSteadyState.CheckedChanged
        ValidateMe()
    End Sub

    Private Sub chk_ProfileDesignAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ProfileDesignAlerts.CheckedChanged
        ValidateMe()
    End Sub

    Private Sub chk_ProfileShowJct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ValidateMe()
    End Sub

    Private Sub cmb_GradelineMaxMin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ValidateMe()
    End Sub

    Private Sub chk_GradelineDesignAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_GradelineDesignAlerts.CheckedChanged
        ValidateMe()
    End Sub

    Private Sub chk_GradelineShowJct_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ValidateMe()
    End Sub

    Private Sub LST_JunctionsSystemCurve_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        DirtySet = True

    End Sub

    Private Sub cmb_SystemSearchMethod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SystemSearchMethod.SelectedIndexChanged
        ValidateMe()
    End Sub

    Private Sub txt_SystemFlowStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SystemFlowStart.TextChanged
        ValidateMe()
    End Sub

    Private Sub txt_SystemFlowEnd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SystemFlowEnd.TextChanged
        ValidateMe()
    End Sub

    Private Sub cmb_SystemJunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SystemJunctions.SelectedIndexChanged
        ValidateMe()
    End Sub

    Private Sub chk_SystemValveStateChanges_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SystemValveStateChanges.CheckedChanged
        ValidateMe()
    End Sub

    Private Sub cmb_SystemDataPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SystemDataPoints.SelectedIndexChanged
        ValidateMe()
    End Sub

    ''' <summary>
    ''' The list boxes are reloaded for the new parameter before ValidateMe runs, so validation sees
    ''' the new lists.
    ''' </summary>
    Private Sub cmb_SolutionsParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SolutionsParameter.SelectedIndexChanged
        Load_ListBoxes()
        ValidateMe()
    End Sub

    ''' <summary>
    ''' The parameter trees are resized outside the Try, so an exception there escapes before layout
    ''' is suspended. Everything after SuspendLayout is covered by the Finally block, which resumes
    ''' layout on every path.
    ''' </summary>
    Public Sub ResizeMe()

        Me.tvw_ProfileParameters.ResizeTree()
        Me.tvw_TransientPipeParameters.ResizeTree()
        Me.tvw_TransientJunctionParameters.ResizeTree()
        Me.tvw_XTSParameters.ResizeTree()
        Me.tvw_PVSMultiPump.ResizeTree()

        Try
            Me.SuspendLayout()

            Dim PNL_Center As Control
            ' If the selected page has more than one Panel child, the last one found is used. If
            ' it has none, PNL_Center stays Nothing and the height falls back to the form height.
            For Each ctrl As Control In CType(Me.tab_Specs.SelectedTabPage, Control).Controls
                If TypeOf ctrl Is Panel Then

                    PNL_Center = ctrl
                End If

            Next

            ' When the form is modal, the tab control fills the form and the apply panel is 200
            ' wide. Otherwise the tab control is undocked at (-1, 8), made 6 pixels wider than the
            ' form, and sized in height below.
            If Modal Then

                Me.tab_Specs.Dock = DockStyle.Fill
                Me.tab_Specs.BringToFront()

                Me.pnlBottom.Height = 42

                Me.tab_Specs.Height = Me.pnlBottom.Top - 5 - Me.tab_Specs.Top
                Me.pnl_Apply.Visible = True
                Me.pnl_Apply.Width = 200
                ' Centres the apply panel in the client area. With a client width of 600 and a
                ' panel width of 200, Left = 300 - 100 = 200.
                Me.pnl_Apply.Left = (Me.ClientRectangle.Width / 2) - (Me.pnl_Apply.Width / 2)
                Me.BringToFront()
            Else
                If Me.BackColor.Equals(GlobalDeclarations.FORMMDI.BackColor) = False Then
                    Me.BackColor = GlobalDeclarations.FORMMDI.BackColor
                End If

                If Me.tab_Specs.Dock <> System.Windows.Forms.DockStyle.None Then
                    Me.tab_Specs.Dock = DockStyle.None
                End If
                If Me.tab_Specs.Top <> 8 Or Me.tab_Specs.Left <> -1 Then
                    Me.tab_Specs.Location = New Point(-1, 8)
                End If
                Dim PnlWidth As Integer = Me.Width + 6

                Me.pnl_Apply.Visible = True
                Me.pnl_Apply.Width = 100
                Me.pnl_Apply.Left = (Me.ClientRectangle.Width / 2) - (Me.pnl_Apply.Width / 2)

                Dim PnlHeight As Integer
                ' With no content panel, the tab control takes the form height minus the 42-pixel
                ' bottom strip, plus 2. A disabled form only grows the bottom strip by the height
                ' of lbl_Stacked.
                If PNL_Center Is Nothing Then
                    PnlHeight = Me.Height - 42 + 2
                    Me.pnlBottom.Height = 42
                    If Me.Enabled Then
                    Else
                        Me.pnlBottom.Height = 42 + Me.lbl_Stacked.Height
                    End If
                Else
                    Dim TopOFPanel As Integer
                    ' The height needed to show the page's panel in full: page top plus panel
                    ' height plus vertical padding plus 10.
                    TopOFPanel = Me.tab_Specs.SelectedTabPage.Top + PNL_Center.Height + Me.tab_Specs.SelectedTabPage.Padding.Top + Me.tab_Specs.SelectedTabPage.Padding.Bottom + 10

                    If Me.Enabled Then
                        ' If that height leaves less than 42 pixels, the tab control is capped and
                        ' the bottom strip stays at 42. Otherwise the tab control shrinks to its
                        ' content and the strip takes the rest. With Height 600 and TopOFPanel
                        ' 400, PnlHeight is 402 and the strip is 200; with TopOFPanel 580 (more
                        ' than 558), PnlHeight is 560 and the strip is 42.
                        If TopOFPanel > Me.Height - 42 Then
                            PnlHeight = Me.Height - 42 + 2
                            Me.pnlBottom.Height = 42
                        Else
                            PnlHeight = TopOFPanel + 2
                            Me.pnlBottom.Height = Me.Height - TopOFPanel
                        End If
                    Else
                        ' While lbl_Stacked is visible on a disabled form, the threshold and the
                        ' minimum strip are both raised by the label's height so the label fits in
                        ' the strip.
                        If Me.lbl_Stacked.Visible = True Then
                            If TopOFPanel > Me.Height - 42 - Me.lbl_Stacked.Height Then
                                PnlHeight = Me.Height - 42 + 2 - Me.lbl_Stacked.Height
                                Me.pnlBottom.Height = 42 + Me.lbl_Stacked.Height
                            Else
                                PnlHeight = TopOFPanel + 2
                                Me.pnlBottom.Height = Me.Height - TopOFPanel
                            End If
                        Else
                            If TopOFPanel > Me.Height - 42 Then
                                PnlHeight = Me.Height - 42 + 2
                                Me.pnlBottom.Height = 42
                            Else
                                PnlHeight = TopOFPanel + 2
                                Me.pnlBottom.Height = Me.Height - TopOFPanel
                            End If
                        End If


                    End If

                End If
                ' Size is assigned only when it changes, which avoids a relayout on every resize.
                If Me.tab_Specs.Width <> PnlWidth Or Me.tab_Specs.Height <> PnlHeight Then
                    Me.tab_Specs.Size = New Size(PnlWidth, PnlHeight)
                End If
                Me.BringToFront()
                Me.pnlBottom.BringToFront()
            End If

            ' The apply panel's error is cleared on every pass and set again below only when a
            ' non-modal message is shown.
            ErrorProvider1.SetError(pnl_Apply, "")

            ' The first message is shown only when no more than two scenarios are selected. When
            ' no message is shown, ProfileDisabledPipesCheck runs instead, in the same way as when
            ' there are no messages or the label is hidden.
            If GlobalDeclarations.FORMGraph.ErrorMessages.Count > 0 And Me.lbl_Error.Visible Then
                Me.lbl_Error.Text = ""
                If Me.ScenarioIDXsSelected.Count > 2 Then
                    Me.lbl_Error.Text = ""
                Else
                    Me.lbl_Error.Text = GlobalDeclarations.FORMGraph.ErrorMessages.Item(0)
                End If
                If Me.lbl_Error.Text = "" Then
                    ProfileDisabledPipesCheck()
                End If
                Me.lbl_Error.AutoSize = True

                Me.lbl_Error.Dock = DockStyle.Top
                ' The width limit makes the auto-sized label wrap at the tab width, and a height
                ' of 0 leaves its height unlimited.
                Me.lbl_Error.MaximumSize = New Size(Me.tab_Specs.Width, 0)
                ' A modal form puts the label inside the selected tab page. A non-modal form also
                ' attaches the message to pnl_Apply through the ErrorProvider, with its icon at
                ' the top right and 8 pixels of padding.
                If Me.MODAL Then
                    CType(Me.tab_Specs.SelectedTabPage, Control).Controls.Add(Me.lbl_Error)
                    Me.lbl_Error.BringToFront()
                Else
                    Me.lbl_Error.Dock = DockStyle.Top
                    Me.lbl_Error.Padding = New Padding(4)
                    Me.lbl_Error.Top = Me.pnl_Apply.Top + Me.pnl_Apply.Height
                    Me.lbl_Error.AutoSize = True
                    Me.lbl_Error.BringToFront()
                    ErrorProvider1.SetError(pnl_Apply, Me.lbl_Error.Text)
                    ErrorProvider1.SetIconAlignment(pnl_Apply, ErrorIconAlignment.TopRight)
                    ErrorProvider1.SetIconPadding(pnl_Apply, 8)
                End If
            Else
                ProfileDisabledPipesCheck()
            End If

            ' Fixes the transient parameter columns at 12 pixels narrower than their time-frame
            ' labels.
            Me.tvw_TransientPipeParameters.clParameter.OptionsColumn.FixedWidth = True
            Me.tvw_TransientJunctionParameters.clParameter.OptionsColumn.FixedWidth = True
            Me.tvw_TransientPipeParameters.clParameter.Width = Me.lbl_TransientPipeTimeFrame.Width - 12
            Me.tvw_TransientJunctionParameters.clParameter.Width = Me.lbl_TransientJunctionsTimeFrame.Width - 12
        Catch ex As Exception

        Finally
            Me.ResumeLayout()

        End Try

    End Sub

    Friend Property GraphParametersString As String

    Private Sub GraphDataForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fonts are set before ReLoad fills the controls.
        SetFonts(Me)
        ReLoad()

    End Sub

    Private Sub ControlsClick(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Walks every descendant in tab order, starting at the form, until GetNextControl returns
    ''' Nothing, and hooks Click on each control that is not a Label or Panel. Removing the handler
    ''' before adding it means repeated calls leave only one subscription.
    ''' </summary>
    Private Sub InitializeClickHandlers()
        Dim objControl As Control
        objControl = Me
        Do
            objControl = Me.GetNextControl(objControl, True)
            If objControl Is Nothing Then Exit Sub
            If TypeOf objControl Is Label = True Or TypeOf objControl Is Panel = True Then
                'do nothing
            Else

                RemoveHandler objControl.Click, AddressOf ControlsClick
                AddHandler objControl.Click, AddressOf ControlsClick

            End If
        Loop
    End Sub

    Private Sub cmb_SlurryPressureParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SlurryPressureParameter.SelectedIndexChanged
        ' Index -1 means the selection was cleared, so the units and the checkboxes are left as
        ' they are.
        If Me.cmb_SlurryPressureParameter.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The chosen parameter decides the Y units list and which overlay curves are allowed. Only
        ' the Total parameters can show a pump curve, and only when SlurryPumpsExistAllHaveCurves
        ' is true. SEC turns off both curves, and Im/Jm leave the water curve checkbox untouched.
        ' A name not listed keeps the current units.
        Select Case Me.cmb_SlurryPressureParameter.RENVEVIAListSelectedNameText()
            Case "Head Frictional"
                Load_Length_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowPumpCurve.Enabled = False
                chk_SlurryShowWaterCurve.Enabled = True

            Case "Head Total"
                Load_Length_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.Enabled = SlurryPumpsExistAllHaveCurves
                chk_SlurryShowWaterCurve.Enabled = True

            Case "Im", "Jm"
                Load_HeadGradient_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowPumpCurve.Enabled = False

            Case "Pressure Frictional"
                Load_PressureDifferential_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowPumpCurve.Enabled = False
                chk_SlurryShowWaterCurve.Enabled = True

            Case "Pressure Total"
                Load_PressureDifferential_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.Enabled = SlurryPumpsExistAllHaveCurves
                chk_SlurryShowWaterCurve.Enabled = True

            Case "SEC"
                Load_SEC_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowPumpCurve.Enabled = False
                chk_SlurryShowWaterCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowWaterCurve.Enabled = False

            Case "Tau"
                Load_PressureAbsolute_Units(Me.cmb_SlurryYUnits)
                chk_SlurryShowPumpCurve.CheckState = CheckState.Unchecked
                chk_SlurryShowPumpCurve.Enabled = False
                chk_SlurryShowWaterCurve.Enabled = True

        End Select

        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub cmb_SlurryFlowParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SlurryFlowParameter.SelectedIndexChanged
        If Me.cmb_SlurryFlowParameter.SelectedIndex = -1 Then Exit Sub

        ' The label is hidden first and shown again only for 8V/D, whose X axis uses time units.
        lbl_SlurryInverseTime.Visible = False

        Select Case Me.cmb_SlurryFlowParameter.RENVEVIAListSelectedNameText()
            Case "Mass Flowrate"
                Load_MassFlowRate_Units(Me.cmb_SlurryXUnits)
            Case "Velocity"
                Load_Velocity_Units(Me.cmb_SlurryXUnits)
            Case "Volumetric Flowrate"
                Load_VolumetricFlowRate_Units(Me.cmb_SlurryXUnits)
            Case "8V/D"
                Load_Time_Units(Me.cmb_SlurryXUnits)
                lbl_SlurryInverseTime.Visible = True
        End Select

        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub txt_SlurryStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SlurryStart.TextChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub txt_SlurryEnd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_SlurryEnd.TextChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub cmb_SlurryDataPoints_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_SlurryDataPoints.TextChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub chk_SlurryShowWaterCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SlurryShowWaterCurve.CheckedChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub chk_SlurryShowPumpCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SlurryShowPumpCurve.CheckedChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub chklst_XTSObjects_ItemCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chklst_XTSObjects.SelectedIndexChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub txt_XTSTimeRangeStart_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_XTSTimeRangeStart.TextChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub txt_XTSTimeRangeStop_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_XTSTimeRangeStop.TextChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub chk_XTSDesignAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_XTSDesignAlerts.CheckedChanged
        ValidateMe()
        DirtySet = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' GraphProcessEnd sits in the Finally, so it pairs with GraphProcessStart even when BuildGraph
    ''' fails or throws. The form closes only when it is modal and BuildGraph returns True, and
    ''' exceptions are swallowed.
    ''' </summary>
    Private Sub btnApplyTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            GlobalDeclarations.FORMMDI.GraphList.GraphProcessStart(False)

            If BuildGraph("") Then

                Me.Cursor = Cursors.Default
                If Me.Modal Then Me.Close()

            End If


        Catch ex As Exception

        Finally
            GlobalDeclarations.FORMMDI.GraphList.GraphProcessEnd(False, False)
        End Try


    End Sub

    Private Sub GraphDataForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ResizeMe()
    End Sub
    ''' <summary>
    ''' Pairs each header label in row 0, from column 1 on, with the value in the given row. A label
    ''' is cut before its first "(", so "Force X (lbf)" becomes "Force X ". The first pair's value
    ''' becomes the bold heading and is dropped before the rest is rendered with ToHTMLTable. The
    ''' grid needs at least two columns, or ToolTipData(0) does not exist.
    ''' </summary>
    Public Function GetForceTooltip(row As Integer) As String

        Dim ToolTipData As New List(Of String())

        For icol As Integer = 1 To GRD_ForcesGraphData.Cols - 1


            Dim Data(1) As String
            Data(0) = GRD_ForcesGraphData.Cell(CellPropertySettings.flexcpText, 0, icol)


            If Data(0).Contains("(") Then
                Data(0) = Data(0).Substring(0, Data(0).IndexOf("("))
            End If
            ToolTipData.Add(Data)

        Next

        For icol As Integer = 0 To GRD_ForcesGraphData.Cols - 2

            ' Column icol + 1 of the grid fills entry icol, matching the one-column offset of the
            ' first loop.
            ToolTipData(icol)(1) = GRD_ForcesGraphData.Cell(CellPropertySettings.flexcpText, row, icol + 1)

        Next
        Dim ToolTip As String = "<TABLE cellpadding=4><TR><TD><strong>" & ToolTipData(0)(1) & "</strong></TD><TR><TD>"
        ToolTipData.RemoveAt(0)
        ToolTip = ToolTip & CommonStrings.ToHTMLTable(ToolTipData, "", "", "") & "</TD></TR></TABLE>"

        Return ToolTip
    End Function

    ''' <summary>
    ''' Clearing lasttip means that the next hover shows the tip again, even if the text is the
    ''' same.
    ''' </summary>
    Private Sub AftCheckedListBox1_MouseLeave(sender As Object, e As EventArgs) Handles chklst_Forces.MouseLeave, chklist_PFAForces.MouseLeave
        tip.HideToolTipHTML()

        lasttip = ""
    End Sub

    Private Sub chklst_Forces_MouseMove(sender As Object, e As MouseEventArgs) Handles chklst_Forces.MouseMove
        chklst_Forces_ShowTooltip(e)

    End Sub
    Private Sub chklst_Forces_ShowTooltip(e As MouseEventArgs)

        ' List item i matches grid row i + 1, because row 0 of the grid holds the headers.
        Dim iIdx As Integer = chklst_Forces.IndexFromPoint(e.Location)

        If iIdx > -1 Then
            chklst_Forces.SelectedIndex = iIdx

            Dim TipText As String = GetForceTooltip(iIdx + 1)
            ' The tip is redrawn only when its text changes, so moving within one item does not
            ' show it again. Hovering also selects the item and gives the list focus.
            If TipText <> lasttip Then
                Dim ItemRect As Rectangle = chklst_Forces.GetItemRectangle(iIdx)
                Dim P As Point = New Point(ItemRect.Left - 200, ItemRect.Bottom + 50)

                Me.tip.ShowToolTipHTML(TipText, Me, P, 200)
                lasttip = TipText
                Me.ActiveControl = chklst_Forces

            End If
        Else
            tip.HideToolTipHTML()
            lasttip = ""

        End If
    End Sub


End Class
