' Supports the workspace form with lookups over the 1-based curve, pipe and junction arrays, a
' scale-to-shrink table, select-all and import clearing, tool palette docking and sizing, the
' transient time-step slider and the printer page-setup popup. The slider path runs from
' SetupSlider_WS, which sizes the track bar from TransientControl, to SLD_TimeStep_WS_Change,
' which turns a slider position into CurrentStep and CurrentTime and refreshes text and color
' maps. The step buttons only move the slider value and leave that work to the change handler.
' Printer settings flow both ways between PrintPageConfigs(1), DiagramWS.AFTPageConfiguration and
' the popup controls: LoadPrinterPageSettings fills the controls while PrinterSettingsLoading is
' set, and the popup's change handlers call SavePrinterPageSettings, which does nothing during
' loading and otherwise writes the controls back. Option Compare Text makes string = comparisons
' here, such as curve IDs, ignore case.
Option Compare Text

Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values combine as bit flags, so Both (3) is Shift (1) Or Ctrl (2).
    ''' </summary>
    Friend Enum CtrlKeyDownEnum
        None = 0
        Shift = 1
        Ctrl = 2
        Both = 3
    End Enum

    Friend Enum EPA_UnitType
        Imperial
        Metric
    End Enum

    Public Enum ShowLockStateEnum
        None
        All
        Selected
    End Enum


    ''' <summary>
    ''' Returns the first curve whose CurveID matches, ignoring case because of Option Compare Text,
    ''' or Nothing when none matches. Element 0 is never checked, so an array of length 0 or 1
    ''' always gives Nothing.
    ''' </summary>
    Public Function GetCurveFromNumber(ByVal CurveIDToFind As String, ByVal curves As EPANetFile.EPA_Curve()) As EPANetFile.EPA_Curve

        'gets curve from array of curves

        Dim index As Integer

        For index = 1 To curves.Length - 1
            If curves(index).CurveID = CurveIDToFind Then Return curves(index)
        Next index

        Return Nothing

    End Function
    ''' <summary>
    ''' A node counts as a dead end only when no pipe starts at it and exactly one pipe ends at it.
    ''' For example, node 5 with one incoming pipe and no outgoing pipe gives True, but two incoming
    ''' pipes give False.
    ''' </summary>
    Public Function EPA_IsDeadEnd(ByVal number As Integer, ByVal import As EPANetFile.EPA_Info) As Boolean

        'returns true if outfall node(deadend) 

        Dim index As Integer, numInPipes As Integer = 0
        Dim pipes As EPANetFile.EPA_Pipe() = CType(import.GetPipes, EPANetFile.EPA_Pipe())

        'cycle through pipes
        For index = 1 To pipes.Length - 1

            'if there is an upstream reference to node - not an outlet or invalid node
            With pipes(index)
                ' Any single outgoing pipe settles the answer at once, so the rest of the pipes
                ' are not scanned.
                If .UpstreamNumber = number Then Return False
                If .DownstreamNumber = number Then numInPipes += 1
            End With

        Next index

        If numInPipes = 1 Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Mirrors EPA_IsDeadEnd with the directions swapped: True only when no pipe ends at the node
    ''' and exactly one pipe starts at it.
    ''' </summary>
    Public Function EPA_IsAssignedFlow(ByVal number As Integer, ByVal import As EPANetFile.EPA_Info)

        'returns true if node with assigned flows

        Dim index As Integer, numInPipes As Integer = 0
        Dim pipes As EPANetFile.EPA_Pipe() = CType(import.GetPipes, EPANetFile.EPA_Pipe())

        'cycle through pipes
        For index = 1 To pipes.Length - 1

            'if there is a downstream reference to node - not an inlet
            With pipes(index)
                If .DownstreamNumber = number Then Return False
                If .UpstreamNumber = number Then numInPipes += 1
            End With

        Next index

        If numInPipes = 1 Then Return True Else Return False

    End Function

    ''' <summary>
    ''' Returns the index of the first matching junction from 1 upward, or 0 when nothing matches,
    ''' since the function result is never assigned in that case. With lookingForFormerLink set, a
    ''' junction matches only if it carries at least one of the valve, pump, control valve, relief
    ''' valve or check valve objects.
    ''' </summary>
    Public Function GetJunctionIndexFromJunctionNumber(ByVal number As Integer, ByVal lookingForFormerLink As Boolean) As Integer

        'gets junction index from array of junctions

        Dim index As Integer

        For index = 1 To JctObj.Length - 1
            If lookingForFormerLink Then
                'looking for former pump/control valve
                If JctObj(index).Number = number And (JctObj(index).JValve IsNot Nothing Or JctObj(index).JPump IsNot Nothing Or JctObj(index).JControlValve IsNot Nothing Or JctObj(index).JReliefValve IsNot Nothing Or JctObj(index).JCheckValve IsNot Nothing) Then
                    GetJunctionIndexFromJunctionNumber = index
                    Exit For
                End If
            Else
                'looking for actual junction
                If JctObj(index).Number = number Then
                    GetJunctionIndexFromJunctionNumber = index
                    Exit For
                End If
            End If
        Next index

    End Function
    ''' <summary>
    ''' Maps a scale to a shrink factor by band: below 31 gives 1, 31 to 248 gives 0.5, 249 to 498
    ''' gives 0.35, 499 to 1499 gives 0.25, 1500 to 2999 gives 0.1, and 3000 or more gives 0.05. For
    ''' example, a scale of 300 gives 0.35 and exactly 1500 gives 0.1. Negative scales fall in the
    ''' first band.
    ''' </summary>
    Public Function GetShrinkCoefficent(ByVal scale As Integer) As Double
        Dim shrink As Double
        If scale < 31 Then
            shrink = 1
        ElseIf scale >= 31 And scale < 249 Then
            shrink = 0.5
        ElseIf scale >= 249 And scale < 499 Then
            shrink = 0.35
        ElseIf scale >= 499 And scale < 1500 Then
            shrink = 0.25
        ElseIf scale > 1499 And scale < 3000 Then
            shrink = 0.1
        ElseIf scale > 2999 Then
            shrink = 0.05
        End If
        Return shrink
    End Function

    Friend Sub BuildDDCSystem()
    End Sub

    ''' <summary>
    ''' Each junction and pipe is both flagged Selected and added to the diagram's own selection, so
    ''' the model and the view agree before SetSelectedArrays rebuilds the selected lists and the
    ''' count is refreshed. Nothing slots and a Nothing array are skipped.
    ''' </summary>
    Public Sub SelectAll()
        Try
            If JctObj IsNot Nothing Then
                For index As Integer = 1 To JctObj.Length - 1
                    If JctObj(index) IsNot Nothing Then
                        JctObj(index).Selected = True
                        'add the junction to the selection
                        DiagramWS.Selection.Add(JctObj(index).GoJunction.Image)
                    End If
                Next index
            End If
            If PipeObj IsNot Nothing Then
                For index As Integer = 1 To PipeObj.Length - 1
                    If PipeObj(index) IsNot Nothing Then
                        PipeObj(index).Selected = True
                        'add the pipe to the selection
                        DiagramWS.Selection.Add(PipeObj(index).GoPipe)
                    End If
                Next index
            End If
            SetSelectedArrays()
            'update selection count
            UpdateSelectionCount(True, True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears everything on the workspace behind a wait message: SelectAll must run first because
    ''' MNU_EditDelete acts on the current selection. Zooming to fit and then to 100 resets the view
    ''' before the message form is closed.
    ''' </summary>
    Friend Sub Import_Cancel()

        Dim formImport As Cancel_Form
        formImport = New Cancel_Form
        formImport.Show()
        formImport.ShowGenericMessage(AFTAppName, "Clearing import components from file. Please wait...", False)
        SelectAll()
        FORMMDI.MNU_EditDelete()
        FORMMenus.DoZoom("Fit", DiagramWS)
        FORMMenus.DoZoom("100", DiagramWS)
        formImport.Close()

    End Sub


    Private Sub AftLabelPoweredBy1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AftLabelPoweredBy1.ItemClick
        Process.Start("https://www.vendor.example/products/")
    End Sub

    Private Sub BTN_AlertText_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BTN_AlertText.ItemClick
        FORMMDI.BTN_AlertText_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Hides the magnifier when the pointer leaves the diagram, but only if a magnifier form exists
    ''' and is showing.
    ''' </summary>
    Private Sub DiagramWS_MouseLeave(sender As Object, e As System.EventArgs) Handles DiagramWS.MouseLeave

        If FormMagnifier Is Nothing Then Exit Sub
        'hide magnifier control
        If FormMagnifier.Visible Then FormMagnifier.MagnifierHide()

    End Sub

    Private Sub Splitter_Undefined_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Splitter_Undefined.Paint
        'draw lines on either side of splitter for use on gray tool palette
        Dim r As Rectangle = Splitter_Undefined.ClientRectangle
        Using darkPen As New Pen(ControlPaint.Dark(Splitter_Undefined.BackColor))
            e.Graphics.DrawLine(darkPen, New Point(r.Location), New Point(r.Left, r.Bottom))
            ' The right edge of ClientRectangle is exclusive, so the last visible column is Width - 1.
            e.Graphics.DrawLine(darkPen, New Point(r.Left + r.Width - 1, r.Top), New Point(r.Left + r.Width - 1, r.Bottom))
        End Using
    End Sub

    Private Sub ToolboxPipe_MouseLeave(sender As Object, e As System.EventArgs) Handles ToolboxPipe.MouseLeave
        TooltipTools.HideToolTipHTML()
    End Sub
    Private Sub ToolboxAnnotation_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolboxAnnotation.MouseMove
        TooltipTools.HideToolTipHTML()
    End Sub

    Private Sub DockPanel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockPanel1.Click

    End Sub

    ''' <summary>
    ''' Closing the tools panel is refused; the panel is docked back to the left edge instead, so it
    ''' can never be lost.
    ''' </summary>
    Private Sub DockPanel1_ClosingPanel(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockPanel1.ClosingPanel
        e.Cancel = True
        DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
    End Sub

    ''' <summary>
    ''' The close button is shown only while the panel floats, and closing it then re-docks the
    ''' panel through DockPanel1_ClosingPanel.
    ''' </summary>
    Private Sub DockPanel1_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DockPanel1.DockChanged
        If DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Float Then
            DockPanel1.Options.ShowCloseButton = True
            DockPanel1.FloatForm.Name = "Tools"
        Else
            DockPanel1.Options.ShowCloseButton = False
        End If
    End Sub

    ''' <summary>
    ''' Snaps any requested width to one of three widths, each adding the tool strip's side padding
    ''' plus 4 to a base of 72, 108 or 144, and pairs each with a fixed height. With zero padding
    ''' the widths are 76, 112 and 148, so a request of 50 gives 76 by 540, 100 gives 112 by 400,
    ''' and 200 gives 148 by 300. A request of exactly 76 or 148 is not outside the range, so it
    ''' gets the middle width.
    ''' </summary>
    Private Function ToolbarSize(ByVal TestWidth As Integer) As Size

        'force size to collapse
        Dim Height As Integer = 600
        Dim MinimumWidth As Integer = 72 + ToolStrip1.Padding.Left + ToolStrip1.Padding.Right + 4
        Dim NormalWidth As Integer = 108 + ToolStrip1.Padding.Left + ToolStrip1.Padding.Right + 4
        Dim MaximumWidth As Integer = 144 + ToolStrip1.Padding.Left + ToolStrip1.Padding.Right + 4

        ' The tool strip's own width limits are reset on every call to the narrowest and widest
        ' snap widths, so it can't be sized past them.
        ToolStrip1.MinimumSize = New Size(MinimumWidth, 0)
        ToolStrip1.MaximumSize = New Size(MaximumWidth, 0)

        If TestWidth < MinimumWidth Then
            TestWidth = MinimumWidth
            Height = 540
        ElseIf TestWidth > MaximumWidth Then
            TestWidth = MaximumWidth
            Height = 300
        Else
            TestWidth = NormalWidth
            Height = 400
        End If

        Return New Size(TestWidth, Height)

    End Function

    ''' <summary>
    ''' Only the tools panel is snapped. The snapped size is applied to the panel and, when the
    ''' panel floats, also to its float form's client area.
    ''' </summary>
    Private Sub DockManager1_EndSizing(sender As Object, e As DevExpress.XtraBars.Docking.EndSizingEventArgs) Handles DockManager1.EndSizing
        If e.Panel IsNot DockPanel1 Then Exit Sub
        Dim newSize As Size = ToolbarSize(e.Panel.Width)
        newSize.Width += 4 'this accommodates something horizontal that consumes pixels in the form
        e.Panel.Size = newSize
        If e.Panel.FloatForm Is Nothing Then Exit Sub
        e.Panel.FloatForm.ClientSize = newSize

    End Sub

    ''' <summary>
    ''' Each time a panel starts docking, docking as a tabbed document, at the top, at the bottom or
    ''' as fill is turned off.
    ''' </summary>
    Private Sub DockManager1_StartDocking(sender As Object, e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockManager1.StartDocking
        e.Panel.Options.AllowDockAsTabbedDocument = False
        e.Panel.Options.AllowDockTop = False
        e.Panel.Options.AllowDockBottom = False
        e.Panel.Options.AllowDockFill = False
    End Sub
    ''' <summary>
    ''' Walks every diagram object and, for pipes only, sets ColorMapColor on a copy of the view
    ''' pipe. This happens only when the GetBit test on the color map options returns 0 or the
    ''' current image's color map entry is 0.
    ''' </summary>
    Private Sub LoopThroughWorkspacePipes()

        For Each goPipe As Northwoods.Go.GoObject In DiagramWS.Document

            'check for pipe
            If TypeOf goPipe Is AFTView_Pipe Then

                'make copy of object to prevent screen flash - not sure why links flash if you don't do this
                Dim goCopyPipe As AFTView_Pipe = goPipe.Copy

                Dim linkColor As Color = CType(goPipe, AFTView_Pipe).AFTPipe.WkspLinkPipeColor

                'var for map option bit value - check for link color
                Dim bitValue As Integer = 1
                If GetBit(bitValue, Graphics.VisualOutput.VRColorMapOptions) = 0 Or Graphics.VisualOutput.VRColorMaps(Graphics.VisualOutput.CurrentVRImage) = 0 Then
                    If CType(goCopyPipe, AFTView_Pipe).PenColor <> WorkspacePref.PipeColor Then
                        CType(goCopyPipe, AFTView_Pipe).ColorMapColor = CType(goCopyPipe, AFTView_Pipe).PenColor
                    Else
                        CType(goCopyPipe, AFTView_Pipe).ColorMapColor = WorkspacePref.PipeColor
                    End If
                    'catch link colors
                    If Not linkColor.IsEmpty Then
                        ' A non-empty link color takes precedence over the pen or default pipe
                        ' color chosen just above.
                        CType(goCopyPipe, AFTView_Pipe).ColorMapColor = linkColor
                    End If
                End If
            End If

        Next goPipe

    End Sub

    ''' <summary>
    ''' Turns the slider position into a time step by multiplying by TransientControl.Frequency and
    ''' shows that step's time in the label. For example, position 3 with frequency 10 shows the
    ''' time of step 30. Errors are resumed past only in EXE_Mode.
    ''' </summary>
    Friend Sub SLD_TimeStep_WS_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLD_TimeStep_WS.Scroll
        If EXE_Mode Then On Error Resume Next
        'scroll of initialize -  just setup for trackbar change

        'set time indicator
        With SLD_TimeStep_WS

            Dim TimeStep As Integer = CInt(.Value * TransientControl.Frequency)

            Dim timeStr As String = ""
            Dim TimeString As String = CStr(FORMOutput.CurrentTimeText(TimeStep, True))
            timeStr = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Time", "", "", "", "", "", "") & ": " & TimeString
            LBL_TimeStep_WS.Text = timeStr
        End With

    End Sub


    ''' <summary>
    ''' Fits the track bar to the current transient run and places the thumb at TimeStep, defaulting
    ''' to CurrentStep when TimeStep is -1. Because TimeStep is ByRef, a caller's variable passed as
    ''' -1 is overwritten with CurrentStep.
    ''' </summary>
    Friend Sub SetupSlider_WS(Optional ByRef TimeStep As Integer = -1)
        If TimeStep = -1 Then
            TimeStep = CurrentStep
        End If

        Dim maxValue As Integer
        Dim Step5 As Integer
        Dim MaxSteps As Integer = 50 'get 50 slider ticks[Note: reg sldr control can have a max of ~128]
        With SLD_TimeStep_WS

            'Setup Slider
            Do
                ' Finds the smallest whole step size that leaves at most 50 ticks. For example,
                ' 1000 total steps at frequency 2 give 500 positions, so the step size becomes 10.
                Step5 += 1
            Loop Until ((TransientControl.TotalTimeSteps / TransientControl.Frequency) / Step5 <= MaxSteps)
            .TickFrequency = Step5
            .LargeChange = Step5
            .SmallChange = Step5

            .Minimum = 0
            maxValue = NearLong(TransientControl.TotalTimeSteps / TransientControl.Frequency, False)
            ' The maximum is kept at least 1 so that a run with no output positions still gives a
            ' valid range.
            If maxValue > 0 Then .Maximum = maxValue Else .Maximum = 1

            ' Integer division maps a time step to its slider position; for example, step 35 at
            ' frequency 2 gives position 17. Maximum is set before this line so that the value
            ' lands inside the range.
            .Value = TimeStep \ TransientControl.Frequency

        End With

        ' Called directly so the time label is refreshed even when Value did not change and so no
        ' ValueChanged event was raised.
        SLD_TimeStep_WS_Scroll(SLD_TimeStep_WS, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' Setting Value raises ValueChanged when the position moves, and SLD_TimeStep_WS_Change then
    ''' recomputes the step and redraws.
    ''' </summary>
    Private Sub BTN_TimeStep_ToBeginning_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ToBeginning.Click
        With SLD_TimeStep_WS
            .Value = .Minimum
        End With
    End Sub

    ''' <summary>
    ''' Moves one slider position, which is Frequency time steps, not SmallChange. The bounds check
    ''' keeps Value inside the track bar's range.
    ''' </summary>
    Private Sub BTN_TimeStep_BackOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_BackOne.Click
        With SLD_TimeStep_WS
            If .Value > .Minimum Then .Value -= 1
        End With
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    Private Sub BTN_TimeStep_ForwardOne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ForwardOne.Click
        With SLD_TimeStep_WS
            If .Value < .Maximum Then .Value += 1
        End With
    End Sub

    Private Sub BTN_TimeStep_ToEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_TimeStep_ToEnd.Click
        With SLD_TimeStep_WS
            .Value = .Maximum
        End With
    End Sub

    Private Sub btn_PrinterPageSetupClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrinterPageSetupClose.Click
        RepositoryItemPopupContainerEdit1.PopupControl.OwnerEdit.ClosePopup()
    End Sub

    ''' <summary>
    ''' Recomputes the current step and time from the slider, then refreshes the label, the text
    ''' parameters and the active color map. For example, position 4 with frequency 5, a time step
    ''' of 0.01 and a start time of 0 gives CurrentStep 20 and CurrentTime 0.2.
    ''' </summary>
    Private Sub SLD_TimeStep_WS_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SLD_TimeStep_WS.ValueChanged
        If EXE_Mode Then On Error Resume Next

        Dim currentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        With SLD_TimeStep_WS

            'get number of steps to display value
            CurrentStep = CInt(.Value * TransientControl.Frequency)

            CurrentTime = (CurrentStep * TransientControl.TimeStep) + TransientControl.StartTime

        End With

        'then visual info
        SLD_TimeStep_WS_Scroll(SLD_TimeStep_WS, New System.EventArgs())

        'update text parameters for the current time step
        LayerApplySelectedTextParameters(objtypesEnum.objtypeBoth, CurrentStep)

        'update colormaps
        If FORMMDI.WorkspaceLayers.CurrentColorMapLayerID > -1 And ColorMapInfoByLayer.ContainsKey(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID) Then
            ColorMapInfoByLayer(FORMMDI.WorkspaceLayers.CurrentColorMapLayerID).ApplyMapOrAnimationToWorkspace(False)
        End If

        ' Restores whatever cursor was showing before the wait cursor, not simply the default.
        Cursor.Current = currentCursor

    End Sub

    ''' <summary>
    ''' The chosen menu text is stored in the annotation tool's Tag before the workspace enters
    ''' annotate mode.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        ToolboxAnnotation.Tag = e.ClickedItem.Text
        WorkspaceMode = workspaceModeEnum.workspaceModeAnnotate
    End Sub


    Friend Property PrinterPagesShowLines As Boolean


    Private Sub chk_PrinterSetAreaAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SavePrinterPageSettings()
    End Sub

    Private Sub chk_PrinterShowPageLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_PrinterShowPageLines.CheckedChanged
        'uncheck sizer until size or position change
        DiagramWS.PrintAreaSizer.AutoSize = False
        SavePrinterPageSettings()
    End Sub

    Private Sub cmb_PrinterPaperSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_PrinterPaperSize.SelectedIndexChanged
        SavePrinterPageSettings()
    End Sub

    ''' <summary>
    ''' Owner-draws each paper kind as its name followed by its inch dimensions from papersizes.
    ''' Selected or hot-lit items are drawn white on the highlight color and all other items black
    ''' on white. For index -1 only the focus rectangle is drawn.
    ''' </summary>
    Private Sub cmb_PrinterPaperSize_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmb_PrinterPaperSize.DrawItem


        If e.Index > -1 Then
            e.DrawBackground()

            Dim itemKind As System.Drawing.Printing.PaperKind = cmb_PrinterPaperSize.Items.Item(e.Index)
            Dim displayString As String = itemKind.ToString & "          (" & papersizes(itemKind) & ")"
            Select Case True
                Case (e.State And DrawItemState.Selected) = DrawItemState.Selected, (e.State And DrawItemState.HotLight) = DrawItemState.HotLight
                    e.Graphics.FillRectangle(SystemBrushes.Highlight, e.Bounds)
                    e.Graphics.DrawString(displayString, cmb_PrinterPaperSize.Font, Brushes.White, e.Bounds.Location)
                Case Else
                    e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                    e.Graphics.DrawString(displayString, cmb_PrinterPaperSize.Font, Brushes.Black, e.Bounds.Location)
            End Select
        End If
        e.DrawFocusRectangle()
    End Sub

    Private Sub opt_PrinterOrientation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opt_PrinterPortrait.CheckedChanged, opt_PrinterLandscape.CheckedChanged
        SavePrinterPageSettings()
    End Sub

    Private Sub tb_PrinterScale_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_PrinterScale.EditValueChanged
        SavePrinterPageSettings()
    End Sub

    Private Sub tb_PrinterScale_BeforeShowValueToolTip(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.TrackBarValueToolTipEventArgs) Handles tb_PrinterScale.BeforeShowValueToolTip
        ' Shows the diagram's current print scale as a percentage rather than the raw track bar
        ' value.
        e.ShowArgs.ToolTip = Format(DiagramWS.PrintScale * 100, "###") & "%"
    End Sub


    ''' <summary>
    ''' Sets the print scale so that the diagram fits cols by rows pages, using the smaller of the
    ''' width and height ratios. For example, a printable area of 800 by 1000 and a diagram of 1600
    ''' by 1000 on 1 by 1 page gives min(0.5, 1.0) = 0.5, or 50%. A diagram no larger than 1 in both
    ''' directions is treated as empty and leaves the scale unchanged.
    ''' </summary>
    Public Sub FitToPages(ByVal cols As Integer, ByVal Rows As Integer)
        Try
            Dim diagramSize As SizeF = DiagramWS.PrintDocumentSize()
            If diagramSize.Width > 1 OrElse diagramSize.Height > 1 Then
                Dim totalPageSize As Size = AFTDiagram.GetPaperSize(DiagramWS.AFTPageConfiguration.PaperKind.ToString())
                Dim totalPageRectangle As Rectangle = New Rectangle(New Point(0, 0), totalPageSize)
                ' Printing.Margins takes left, right, top and bottom in that order, matching the
                ' arguments here.
                Dim unprintableMargins As Printing.Margins = New Printing.Margins(
                    CInt(DiagramWS.AFTPageConfiguration.marginLeft),
                    CInt(DiagramWS.AFTPageConfiguration.marginRight),
                    CInt(DiagramWS.AFTPageConfiguration.marginTop),
                    CInt(DiagramWS.AFTPageConfiguration.marginBottom))
                Dim printableWidth As Single = CSng(totalPageRectangle.Width - (unprintableMargins.Left + unprintableMargins.Right))
                Dim printableHeight As Single = CSng(totalPageRectangle.Height - (unprintableMargins.Top + unprintableMargins.Bottom))


                Dim newScale As Single = Math.Min((CSng(printableWidth) * cols) / diagramSize.Width,
                                                  (CSng(printableHeight) * Rows) / diagramSize.Height)


                DiagramWS.PrintScale = newScale
            End If

            ' The track bar is pinned at its maximum when the scale exceeds it. Because
            ' SavePrinterPageSettings reads the scale back from the track bar, a later save brings
            ' the print scale down to that maximum.
            If (DiagramWS.PrintScale * 100) > tb_PrinterScale.Properties.Maximum Then
                tb_PrinterScale.Value = tb_PrinterScale.Properties.Maximum
            Else
                tb_PrinterScale.Value = CInt(DiagramWS.PrintScale * 100)
            End If
        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Takes the scale as a percentage, so 75 sets PrintScale to 0.75, and then moves the track bar
    ''' to match, clamped at its maximum.
    ''' </summary>
    Public Sub Setscale(ByVal scale As Single)

        Try
            DiagramWS.PrintScale = CSng(scale / 100)
            If (DiagramWS.PrintScale * 100) > tb_PrinterScale.Properties.Maximum Then
                tb_PrinterScale.Value = tb_PrinterScale.Properties.Maximum
            Else
                tb_PrinterScale.Value = CInt(DiagramWS.PrintScale * 100)
            End If
        Catch ex As Exception
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fits the diagram on one page and then saves, which also updates the button's percentage
    ''' text.
    ''' </summary>
    Private Sub btn_PrinterScale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrinterScale.Click
        FitToPages(1, 1)
        SavePrinterPageSettings()
    End Sub

    ''' <summary>
    ''' Copies the popup controls into the diagram's page configuration and stores a clone in
    ''' PrintPageConfigs(1). It does nothing while LoadPrinterPageSettings is filling the controls,
    ''' because those assignments raise the same change events and would save a half-loaded state.
    ''' An empty paper list also skips the save.
    ''' </summary>
    Public Sub SavePrinterPageSettings()
        If PrinterSettingsLoading Then Exit Sub
        If cmb_PrinterPaperSize.Items.Count() > 0 Then

            Setscale(tb_PrinterScale.Value)
            btn_PrinterScale.Text = Format(DiagramWS.PrintScale * 100, "###") & "%"
            DiagramWS.AFTPageConfiguration.PaperKind = cmb_PrinterPaperSize.SelectedItem
            DiagramWS.AFTPageConfiguration.Landscape = opt_PrinterLandscape.Checked
            DiagramWS.AFTPageConfiguration.ShowPages = chk_PrinterShowPageLines.Checked
            ' Every save resets the print area size and top-left offset to zero.
            DiagramWS.AFTPageConfiguration.PrintAreaSize = New SizeF(0, 0)
            DiagramWS.AFTPageConfiguration.PrintAreaTopLeft = New SizeF(0, 0)
            DiagramWS.AFTPageConfiguration.Scaling = CInt(DiagramWS.PrintScale * 100)
            ' A clone is stored so that later edits to the diagram's configuration don't change
            ' the saved entry until the next save.
            PrintPageConfigs.Item(1) = DiagramWS.AFTPageConfiguration.Clone
            DiagramWS.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the controls from the saved configuration each time the page-setup editor is shown.
    ''' </summary>
    Private Sub tb_PrinterPageSetup_ShownEditor(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tb_PrinterPageSetup.ShownEditor
        LoadPrinterPageSettings()
    End Sub
    ''' <summary>
    ''' ShowEditor must come before the cast because the popup editor only becomes
    ''' BarManager1.ActiveEditor once it is shown; opening the popup then shows the page-setup
    ''' controls.
    ''' </summary>
    Friend Sub showPrinterPageSetup()
        With tb_PrinterPageSetup
            Dim editorLink As DevExpress.XtraBars.BarEditItemLink = .Links.Item(0)
            editorLink.ShowHint()
            editorLink.ShowEditor()
            Dim editor As DevExpress.XtraEditors.PopupContainerEdit = CType(BarManager1.ActiveEditor, DevExpress.XtraEditors.PopupContainerEdit)
            editor.ShowPopup()
        End With
    End Sub

    Private Sub DiagramWS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagramWS.Click
    End Sub

    ''' <summary>
    ''' A user-defined print area turns off automatic sizing of the print area, and clearing the box
    ''' turns it back on.
    ''' </summary>
    Private Sub chk_PrinterUserDefinedPrintArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_PrinterUserDefinedPrintArea.CheckedChanged
        DiagramWS.PrintAreaSizer.AutoSize = Not chk_PrinterUserDefinedPrintArea.Checked
        SavePrinterPageSettings()
    End Sub

    ''' <summary>
    ''' AutoSize is switched on only for the duration of the ResetPrintArea(False) call and switched
    ''' off afterwards, leaving the sizer in manual mode.
    ''' </summary>
    Private Sub BTN_ResetPrintArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ResetPrintArea.Click
        DiagramWS.PrintAreaSizer.AutoSize = True
        DiagramWS.ResetPrintArea(False)
        DiagramWS.PrintAreaSizer.AutoSize = False
    End Sub

    ''' <summary>
    ''' Restores the saved configuration to the diagram and fills the popup from it and from the
    ''' default printer's paper list. PrinterSettingsLoading is cleared after the Try block, so it
    ''' is reset even when loading fails and the error is shown.
    ''' </summary>
    Public Sub LoadPrinterPageSettings()
        PrinterSettingsLoading = True
        Try
            Dim prsetting As New Printing.PrinterSettings
            DiagramWS.AFTPageConfiguration = PrintPageConfigs.Item(1).Clone
            cmb_PrinterPaperSize.Items.Clear()
            papersizes.Clear()
            For Each printerPaperSize As System.Drawing.Printing.PaperSize In prsetting.PaperSizes
                ' Paper kinds already listed and the Custom kind are skipped, so each kind appears
                ' once and every listed kind has a papersizes entry for DrawItem.
                If papersizes.ContainsKey(printerPaperSize.Kind) Or printerPaperSize.Kind = System.Drawing.Printing.PaperKind.Custom Then
                Else
                    ' PaperSize dimensions are in hundredths of an inch, so 850 by 1100 becomes
                    ' "8.5 X 11.0".
                    papersizes.Add(printerPaperSize.Kind, Format(printerPaperSize.Width / 100, "0.0") & " X " & Format(printerPaperSize.Height / 100, "0.0"))
                    cmb_PrinterPaperSize.Items.Add(printerPaperSize.Kind)
                End If

            Next
            cmb_PrinterPaperSize.DisplayMember = ""
            cmb_PrinterPaperSize.ValueMember = "Kind"
            ' These assignments raise the controls' change handlers, which return at once because
            ' PrinterSettingsLoading is still set.
            cmb_PrinterPaperSize.SelectedItem = DiagramWS.AFTPageConfiguration.PaperKind
            opt_PrinterLandscape.Checked = DiagramWS.AFTPageConfiguration.Landscape
            chk_PrinterShowPageLines.Checked = DiagramWS.AFTPageConfiguration.ShowPages
            tb_PrinterScale.Value = DiagramWS.AFTPageConfiguration.Scaling
        Catch ex As Exception
            ShowMessage(ex, Nothing, "")
        End Try
        PrinterSettingsLoading = False
    End Sub

    'Annotate---------------

    Private Sub ToolboxAnnotation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolboxAnnotation.MouseDown
        ' Pressing an annotation tool clears the workspace mode; annotate mode is set only after
        ' an item is picked from the context menu.
        setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
    End Sub
    Private Sub ToolboxGraphAnnotation_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ToolboxGraphAnnotation.MouseDown
        setWorkspaceMode(workspaceModeEnum.workspaceModeNone)
    End Sub

End Class
