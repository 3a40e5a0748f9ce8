' Handles the toolbar and context-menu commands of a graph user control, and shows its floating
' format panels. CommandClick first hides an open graph guide form. It then deactivates helper
' forms and branches on the clicked bar item. The branches toggle chart options, copy data to the
' clipboard, save the graph set, open format panels or dialogs, or move through the data tree.
' After most commands it runs ResetJunctionSeries, CheckChanges and FormatStackedGraphs.
' LoadControlForm places a chosen panel in the borderless form held by ControlForm and shows it on
' top, so that property must be set first.
Imports System.IO.Compression
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraSpreadsheet.Menu
Imports DevExpress.XtraSpreadsheet
Imports CodeBase.GlobalDeclarations
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports DevExpress.XtraBars

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    Private Sub CommandClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        ' Every item except tb_gr_GraphGuide hides an open graph guide form with animation. The
        ' guide button leaves it open, and it later leaves the method early without the trailing
        ' refresh calls.
        Select Case True
            Case e.Item Is tb_gr_GraphGuide

            Case Else
                If Graph.FormGraphGuide Is Nothing Then
                Else
                    Graph.FormGraphGuide.HideAndAnimate()
                End If
        End Select

        FORMMDI.DeactivateHelperForms(True)
        ' Only the select-data branch sets this flag. It is checked after the Select so that the
        ' trailing refresh calls are skipped for that command.
        Dim bSelectDataRequested As Boolean = False
        Select Case True
            Case e.Item Is tb_gr_ShowPointMarkers
                ShowPoints(tb_gr_ShowPointMarkers.Checked, False)
            Case e.Item Is tb_GR_SelectGraphData
                bSelectDataRequested = True
                ' Select-data and the save commands act on the first control returned by
                ' GetGraphs, which is not necessarily Me.
                Dim g As Graph_UC = GetGraphs()(0)
                g.SelectGraphData()

            Case e.Item Is tb_GR_Copy
                FORMMDI.MNU_EditCopy()
            ' Three items share this branch, and tb_gr_CopyDataandHeaders below makes the
            ' identical call, so all four put the same text on the clipboard.
            Case e.Item Is tb_GR_CopyData, e.Item Is tb_gr_CopyDataMenu, e.Item Is cmCopyData
                My.Computer.Clipboard.SetText(Graphics.CopyGraphDataToStr(Nothing, Nothing, vbTab))
            Case e.Item Is tb_gr_CopyDataandHeaders
                My.Computer.Clipboard.SetText(Graphics.CopyGraphDataToStr(Nothing, Nothing, vbTab))
            Case e.Item Is tb_gr_ShowData
                ' The new checked state comes from the panel's current visibility, not from the
                ' button's own state. This keeps the panel, splitter and list in step with each
                ' other, after which the point data is redrawn.
                If panelData.Visible = True Then
                    tb_gr_ShowData.Checked = False
                Else
                    tb_gr_ShowData.Checked = True
                End If
                panelData.Visible = tb_gr_ShowData.Checked
                Me.Splitter2.Visible = tb_gr_ShowData.Checked
                Me.lstData.Visible = tb_gr_ShowData.Checked
                ShowDataPointData(True)
                Me.Splitter2.BringToFront()
                Me.Splitter2.BackColor = System.Drawing.SystemColors.Control
            Case e.Item Is tb_Gr_Label
                CreateAnnotation(e.Link)
            Case e.Item Is tb_Gr_ShowJctOverlay
                ShowJunctionLabels(tb_Gr_ShowJctOverlay.Checked)
            Case e.Item Is tb_GR_Legend
                CheckLegend(CType(e.Item, AFTBarButtonItem).Checked)
            Case e.Item Is tb_gr_SaveAs
                Dim g As Graph_UC = GetGraphs()(0)
                Dim NewGraphName As String = FORMMDI.GraphList.menuNew("", "")
                ' menuNew returns the chosen name, and a blank or whitespace-only name means
                ' nothing is renamed or saved.
                If NewGraphName.Trim <> "" Then
                    Dim name As String = ""
                    g.GraphGraphset.Name = NewGraphName
                    g.saveGraph(name)
                    ' OriginalFormat is taken after saving. tb_ResetLast later restores this
                    ' snapshot.
                    g.GraphGraphset.OriginalFormat = g.GraphGraphset.Format.GetProperties
                    FormGraphTabber.SetTabStyles()

                    g.saveGraph(name)
                    ' Marks the model as changed, but keeps the stronger erase-output-required
                    ' state if it is already set.
                    If GlobalDeclarations.ModelSavedFlag <> GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
                End If
            Case e.Item Is tb_gr_Save
                Dim g As Graph_UC = GetGraphs()(0)
                Dim name As String = ""
                g.saveGraph(name)
                g.saveGraph(name)
                If GlobalDeclarations.ModelSavedFlag <> GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
            Case e.Item Is tb_gr_SaveOverwrite
                Dim g As Graph_UC = GetGraphs()(0)
                Dim node As System.Windows.Forms.TreeNode = FORMMDI.GraphList.lst_Current.SelectedNode
                ' Overwrite acts only on a level-1 node, which is a graph under a group node. With
                ' no selection or a group node selected, nothing happens.
                If node Is Nothing Then
                Else
                    If node.Level = 1 Then
                        ' The node's Tag is cast to Graph_Cls. The stored graph takes its
                        ' properties from the current graph set and its format from this control,
                        ' and its index and group from the node's position in the tree.
                        Dim gc As Graph_Cls = node.Tag
                        gc.SetProperties(g.GraphGraphset.GetProperties)
                        gc.Format.SetProperties(Me)
                        gc.Index = node.Index
                        gc.Group = node.Parent.Text

                        ' The live graph set gets the same name, group and index as the node, so
                        ' both sides match before state is reloaded and saved.
                        g.GraphGraphset.Name = node.Text
                        g.GraphGraphset.Group = node.Parent.Text
                        g.GraphGraphset.Index = node.Index
                        g.GraphPropertiesChanged(GraphGraphset)
                        FORMMDI.GraphList.GraphStateLoadList(node.Text)
                        Dim name As String = ""
                        g.saveGraph(name)
                        g.GraphGraphset.OriginalFormat = g.GraphGraphset.Format.GetProperties
                        FormGraphTabber.SetTabStyles()
                        If GlobalDeclarations.ModelSavedFlag <> GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired Then ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedDoNotEraseOutput
                    End If
                End If
            Case e.Item Is tb_gr_LegendShowCheckMarks
                GRA_Data.Legend.UseCheckBoxes = tb_gr_LegendShowCheckMarks.Checked
            Case e.Item Is tb_gr_CrossHair
                If tb_gr_CrossHair.Checked = False Then
                    GRA_Data.CrosshairEnabled = False
                End If
                ' CrosshairEnabled is a DefaultBoolean. This test flips it and sets the button's
                ' checked state to match the result.
                If GRA_Data.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.True Then
                    GRA_Data.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.False
                    tb_gr_CrossHair.Checked = False
                Else
                    GRA_Data.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.True
                    tb_gr_CrossHair.Checked = True
                End If
            Case e.Item Is tb_gr_ShowRangeFinder
                'RangeSelector
                If RangeControl1.Visible Then
                    RangeControl1.Visible = False
                    tb_gr_ShowRangeFinder.Checked = False
                Else
                    RangeControl1.Visible = True
                    tb_gr_ShowRangeFinder.Checked = True
                End If

            Case e.Item Is tb_gr_Zoom100
                Zoom100()
            Case e.Item Is cmFormat

            Case e.Item Is tb_gr_FontGet
                Dim fontDialog As New System.Windows.Forms.FontDialog
                fontDialog.Font = Me.GraphHeader.Font
                ' Only the family and style come from the dialog, and each area keeps its own
                ' current size. For example, with a 14pt header and a 10pt X-axis title, choosing
                ' Arial Bold 8 gives a 14pt Arial Bold header and a 10pt Arial Bold axis title.
                If fontDialog.ShowDialog() = DialogResult.OK Then
                    Me.GraphSetFonts(GraphAreaEnum.Header, New System.Drawing.Font(fontDialog.Font.FontFamily.Name, GraphHeader.Font.Size, fontDialog.Font.Style))
                    Me.GraphSetFonts(GraphAreaEnum.XAxis, New System.Drawing.Font(fontDialog.Font.FontFamily.Name, GraphAxisX.Title.Font.Size, fontDialog.Font.Style))
                    Me.GraphSetFonts(GraphAreaEnum.YAxis, New System.Drawing.Font(fontDialog.Font.FontFamily.Name, GraphAxisY.Title.Font.Size, fontDialog.Font.Style))
                    Me.GraphSetFonts(GraphAreaEnum.YAxis2, New System.Drawing.Font(fontDialog.Font.FontFamily.Name, GraphAxisY2.Title.Font.Size, fontDialog.Font.Style))
                    Me.GraphSetFonts(GraphAreaEnum.Legend, New System.Drawing.Font(fontDialog.Font.FontFamily.Name, GRA_Data.Legend.Font.Size, fontDialog.Font.Style))
                End If
            Case e.Item Is tb_gr_DeleteAnnot
                ' Deletion happens only when the current object is an annotation and the user
                ' answers Yes. Clearing currentGraphObject afterwards stops later commands from
                ' using the removed annotation.
                If TypeOf currentGraphObject Is DevExpress.XtraCharts.Annotation Then
                    Dim annot As DevExpress.XtraCharts.Annotation = currentGraphObject
                    If ShowMessage("Are you sure you want to delete this annotation?", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me) = DialogResult.Yes Then
                        GRA_Data.Annotations.Remove(annot)
                        currentGraphObject = Nothing
                    End If
                Else
                End If
            Case e.Item Is tb_ResetDefault
                ' cmGraphObject.Text holds the name of the area last targeted. Only these exact
                ' strings reset an area, and any other text does nothing.
                Select Case Me.cmGraphObject.Text
                    Case "Legend"
                        GraphReset(GraphAreaEnum.Legend)
                    Case "AxisX"
                        GraphReset(GraphAreaEnum.XAxis)
                    Case "AxisY"
                        GraphReset(GraphAreaEnum.YAxis)
                    Case "AxisY2"
                        GraphReset(GraphAreaEnum.YAxis2)
                    Case "Header"
                        GraphReset(GraphAreaEnum.Header)
                    Case "Series"
                        GraphReset(GraphAreaEnum.Series)
                    Case "Graph"
                        GraphReset(GraphAreaEnum.Graph)
                End Select
            Case e.Item Is tb_ResetLast
                ' Restores the format captured in OriginalFormat at the last save, then reapplies
                ' it to this control.
                GraphGraphset.Format.SetProperties(GraphGraphset.OriginalFormat)
                GraphGraphset.Format.ApplyProperties(Me, True)
            Case e.Item Is tb_gr_Series
                Me.cmGraphObject.Text = "Series"
                ' The series dialog is modal and is disposed as soon as it closes.
                Dim frm As New GraphFormatSeries_Form
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.SetSeries(GRA_Data, Nothing)
                frm.ShowDialog()
                frm.Dispose()
            Case e.Item Is tb_Gr_FmtTitle
                SetupFormatMenu(GraphAreaEnum.Header, False)
                ' The title panel opens centred and without the scale section, while the axis
                ' panels open centred with the scale section.
                LoadControlForm(Me.pnlTextScale, True, False)
            Case e.Item Is tb_Gr_FmtAxisX
                SetupFormatMenu(GraphAreaEnum.XAxis, False)
                LoadControlForm(Me.pnlTextScale, True, True)
            Case e.Item Is tb_gr_FmtAxisY
                SetupFormatMenu(GraphAreaEnum.YAxis, False)
                LoadControlForm(Me.pnlTextScale, True, True)
            Case e.Item Is tb_gr_FmtPlotLines
                SetupFormatMenu(GraphAreaEnum.Series, True)
            Case e.Item Is tb_gr_BackColor
                Dim ColorDlg As New ColorDialog
                ColorDlg.Color = GraphBackColor
                ColorDlg.FullOpen = True
                If ColorDlg.ShowDialog() = DialogResult.OK Then
                    GraphBackColor = ColorDlg.Color
                End If
            Case e.Item Is tb_gr_FmtLegend
                SetupFormatMenu(GraphAreaEnum.Legend, False)
                LoadControlForm(Me.pnlLegendPop, False, True)
            Case e.Item Is tb_gr_FormatDetail
                ' Indexes are taken highest first, so if unregistering shrinks Pages, the lower
                ' indexes still point at the pages intended.
                Dim wz As New DevExpress.XtraCharts.Wizard.ChartWizard(GRA_Data)
                Dim g As DevExpress.XtraCharts.Wizard.WizardGroup = wz.Groups(0)
                g.UnregisterPage(g.Pages(3))
                g.UnregisterPage(g.Pages(2))
                g.UnregisterPage(g.Pages(0))
                wz.ShowDialog()
            Case e.Item Is tb_gr_showhide

            Case e.Item Is tb_gr_FormatQuick
                MenuFormatEasy()
            Case e.Item Is tb_gr_AddNewTab
                FormGraphTabber.AddNewGraph(Nothing, Nothing, True)
            Case e.Item Is cmData

            Case e.Item Is tb_gr_CopyPoint
                Try
                    ' Only a level-1 node whose Tag is a SeriesPoint is copied, as the argument, a
                    ' tab and the first value: a point at 2.5 with value 10 gives "2.5<tab>10".
                    ' Any exception, such as a Tag that is not a point, is swallowed.
                    If lstData.SelectedNode Is Nothing Then
                    Else
                        If lstData.SelectedNode.Level = 1 Then
                            Dim DataPoint As DevExpress.XtraCharts.SeriesPoint = TryCast(lstData.SelectedNode.Tag, DevExpress.XtraCharts.SeriesPoint)
                            Dim X As String = DataPoint.Argument.ToString
                            Dim Y As String = DataPoint.Values(0).ToString
                            Clipboard.SetText(X + vbTab + Y)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Case e.Item Is tb_gr_FindMaximum
                Try
                    ' If a point node is selected, its parent series is searched. If a series node
                    ' is selected, that series is searched. AfterSelect is then called directly so
                    ' that the display follows the new selection.
                    If lstData.SelectedNode Is Nothing Then
                    Else
                        If lstData.SelectedNode.Level = 1 Then
                            lstData.SelectedNode = GetNodeMaxorMin(lstData.SelectedNode.Parent, True)
                        Else
                            lstData.SelectedNode = GetNodeMaxorMin(lstData.SelectedNode, True)
                        End If
                    End If
                    Me.lstData_AfterSelect(lstData, New System.Windows.Forms.TreeViewEventArgs(lstData.SelectedNode, TreeViewAction.ByMouse))
                Catch ex As Exception
                End Try
            Case e.Item Is tb_gr_FindMinimum
                Try
                    If lstData.SelectedNode Is Nothing Then
                    Else
                        ' Same search as FindMaximum, asking GetNodeMaxorMin for the smallest
                        ' value.
                        If lstData.SelectedNode.Level = 1 Then
                            lstData.SelectedNode = GetNodeMaxorMin(lstData.SelectedNode.Parent, False)
                        Else
                            lstData.SelectedNode = GetNodeMaxorMin(lstData.SelectedNode, False)
                        End If
                        Me.lstData_AfterSelect(lstData, New System.Windows.Forms.TreeViewEventArgs(lstData.SelectedNode, TreeViewAction.ByMouse))
                    End If
                Catch ex As Exception
                End Try
            Case e.Item Is tb_gr_CreateAnnotationforPoint
                CreateAnnotationfromPoint()
            Case e.Item Is tb_gr_CopySeries
                Try
                    If lstData.SelectedNode Is Nothing Then
                    Else
                        ' The series comes from the parent when a point is selected. The Finally
                        ' block restores the normal cursor even when copying fails.
                        Me.Cursor = Cursors.WaitCursor
                        Dim s As DevExpress.XtraCharts.Series
                        If lstData.SelectedNode.Level = 1 Then
                            s = DirectCast(lstData.SelectedNode.Parent.Tag, DevExpress.XtraCharts.Series)
                        Else
                            s = DirectCast(lstData.SelectedNode.Tag, DevExpress.XtraCharts.Series)
                        End If
                        Clipboard.SetText(Graphics.CopyGraphDataToStr(GRA_Data, s, vbTab))
                    End If
                Catch ex As Exception

                Finally
                    Me.Cursor = Cursors.Default
                End Try
            Case e.Item Is tbtest

            Case e.Item Is tb_gr_FmtAxisY2
                SetupFormatMenu(GraphAreaEnum.YAxis2, False)
                ' The secondary Y axis uses the object popup at the cursor rather than a floating
                ' panel.
                Me.cmGraphObjectsi.ShowPopup(Cursor.Position)
            Case e.Item Is tb_gr_GraphGuide
                ' Leaving here skips the trailing refresh calls for the guide button.
                Exit Sub
            Case e.Item Is tb_gr_LegendDirection
                ' Switches between left-to-right and top-to-bottom, and any other direction
                ' becomes left-to-right.
                If GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.LeftToRight Then
                    GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.TopToBottom
                Else
                    GRA_Data.Legend.Direction = DevExpress.XtraCharts.LegendDirection.LeftToRight
                End If
            Case e.Item Is tb_gr_ExportExcel
                Export(GRA_Data, "D:\graph.xls")
            Case e.Item Is tb_gr_LegendDirection
            Case e.Item Is tb_gr_Font
                Me.LoadControlForm(Me.pnlFont, False, True)
            Case e.Item Is cmGraph

            Case e.Item Is cmGraphObject

            Case e.Item Is tb_gr_LegendAlign
                Me.LoadControlForm(Me.pnlLegendPop, False, True)
            Case e.Item Is tb_gr_Text
                Me.LoadControlForm(Me.pnlText, False, True)
            Case e.Item Is tb_gr_Scale
                Me.LoadControlForm(Me.pnlScale, False, True)
            Case e.Item Is cmAnnot

        End Select
        If bSelectDataRequested Then Exit Sub ''bSelectDataRequested will naturaly trigger this event, so do not repeat it
        ' These run after every command except select-data and the guide button, so format changes
        ' are checked and stacked graphs are re-laid out.
        ResetJunctionSeries()
        CheckChanges()
        FormatStackedGraphs()
    End Sub

    ''' <summary>
    ''' Holds the form that LoadControlForm fills, and LoadControlForm dereferences it without a
    ''' null check.
    ''' </summary>
    Friend Property ControlForm() As System.Windows.Forms.Form
        Set(ByVal Value As System.Windows.Forms.Form)
            _ControlForm = Value
        End Set
        Get
            Return _ControlForm
        End Get
    End Property
    Public Sub LoadControlForm(ByVal ctrl As Panel, Optional ByVal Center As Boolean = False, Optional ByVal ShowScale As Boolean = True)
        ' Removing before adding leaves exactly one VisibleChanged handler attached, no matter how
        ' often panels are shown. In Visual Basic, RemoveHandler does nothing when no handler is
        ' attached.
        RemoveHandler Me.ControlForm.VisibleChanged, AddressOf PanelFormVisibleChanged
        AddHandler Me.ControlForm.VisibleChanged, AddressOf PanelFormVisibleChanged
        Me.ControlForm.ShowInTaskbar = False
        Me.ControlForm.Text = FORMMDI.Text
        If ctrl Is pnlTextScale Then
            If ShowScale Then
                ' With the scale section the panel is 140 high, and 90 without it. The reset
                ' button moves to 111 or 62 so that it stays near the bottom edge.
                ctrl.Height = 140
                btnResetDefaultsText.Top = 111
                pnlScale.Visible = True
            Else
                ctrl.Height = 90
                btnResetDefaultsText.Top = 62
                pnlScale.Visible = False
            End If
            ' pnlFont is shared between panels. Adding it here re-parents it out of whatever
            ' container held it before, because a Windows Forms control has only one parent.
            If pnlFontSizeTextScale.Contains(Me.pnlFont) Then
            Else
                pnlFontSizeTextScale.Controls.Add(Me.pnlFont)
            End If
        ElseIf ctrl Is pnlLegendPop Then
            ' The scenario-path check boxes are shown only when at least two scenario IDs exist,
            ' and pnlFont grows from 244 to 300 to make room for them.
            If Me.ScenarioIDXsExisting.Count < 2 Then
                chkShowScenarioPath.Visible = False
                chkHiLiteScenarioPath.Visible = False
                pnlFont.Height = 244
            Else
                chkShowScenarioPath.Visible = True
                chkHiLiteScenarioPath.Visible = True
                pnlFont.Height = 300
            End If
            If pnlFontSizeLegend.Controls.Contains(Me.pnlFont) Then
            Else
                pnlFontSizeLegend.Controls.Add(Me.pnlFont)
            End If
        ElseIf ctrl Is pnlTimeOptions Then
            'pnlTimeOptions
            chkShowTime.Checked = (GRA_Data.Legend.Visibility = False)
            ' The slider takes the animation label's current font size. The label text uses CInt,
            ' which rounds half to even, so 10.5 shows as 10.
            tblTime.Value = lblAnimation.Font.SizeInPoints
            lblFontTime.Text = CInt(lblAnimation.Font.SizeInPoints)

        End If
        Me.ControlForm.Controls.Add(ctrl)
        ' The form is sized to fit the panel exactly, and the panel sits at the form's origin with
        ' a single border.
        Me.ControlForm.ClientSize = ctrl.Size
        ctrl.BorderStyle = BorderStyle.FixedSingle
        ctrl.Location = New Point(0, 0)
        Me.ControlForm.FormBorderStyle = FormBorderStyle.None
        Me.ControlForm.BackColor = Color.White
        Me.ControlForm.StartPosition = FormStartPosition.Manual
        If Center Then
            ' Centres the form over this control in screen coordinates. For a control at screen
            ' (100,200) sized 800x600 and a 300x140 form, x = 100+400-150 = 350 and y = 200+300-70
            ' = 430.
            Dim x As Integer = Me.PointToScreen(New Point(0, 0)).x + Me.Width / 2 - Me.ControlForm.Width / 2
            Dim y As Integer = Me.PointToScreen(New Point(0, 0)).y + Me.Height / 2 - Me.ControlForm.Height / 2
            Me.ControlForm.Location = New Point(x, y)
        Else
            ' Otherwise the form opens with its left edge at the cursor and its bottom near the
            ' pointer, because its top is the cursor's Y minus the panel height.
            Me.ControlForm.Location = New Point(Cursor.Position.X, System.Windows.Forms.Cursor.Position.Y - ctrl.Height)
        End If

        ' Only the top edge is clamped, so a panel opened near the top of the screen stays
        ' visible. Horizontal position is not adjusted.
        If Me.ControlForm.Top < 0 Then Me.ControlForm.Top = 0
        ctrl.Visible = True
        ' The form is set TopMost and brought to the front so that it stays above the main window
        ' while open.
        Me.ControlForm.TopMost = True
        Me.ControlForm.Show()
        Me.ControlForm.BringToFront()
    End Sub
End Class
