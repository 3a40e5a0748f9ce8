' Links a data tree list, a chart and its crosshair so that picking a point in either one marks it
' in the other. Choosing a point node adds a temporary text annotation to that point, kept in
' CurrentPointAnnotation. It also recentres zoomed axes on the point and sets the popup menu
' items. Hovering the crosshair selects the matching tree node, drops that annotation and rewrites
' the crosshair label; both paths build text with FormatAnnotText in a monospaced font so values
' line up in columns. GetGraphs collects this control and the graphs in pnlMultiGraph so repaints
' and panel widths reach every graph in the group.
Imports DevExpress.XtraCharts

Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Acts only on a text annotation anchored to the pane by axis values. The clone is added to
    ''' the chart, moved right and down by 3% of each visible range, and becomes the only selected
    ''' item.
    ''' </summary>
    Private Sub tb_gr_AnnotationDuplicate_Click(sender As Object, e As EventArgs)
        If TypeOf currentGraphObject Is TextAnnotation AndAlso TypeOf CType(currentGraphObject, TextAnnotation).AnchorPoint Is PaneAnchorPoint Then
            Dim tmpAnnot As TextAnnotation = currentGraphObject
            Dim tmpAnnotDup As TextAnnotation

            tmpAnnotDup = tmpAnnot.Clone
            GRA_Data.AnnotationRepository.Add(tmpAnnotDup)

            ' Both casts assume the original is anchored to a pane by axis values. Other anchor
            ' types are excluded by the check above.
            Dim ViewXVal As Double = CType(CType(tmpAnnot.AnchorPoint, PaneAnchorPoint).AxisXCoordinate, AxisCoordinate).AxisValue
            Dim ViewYVal As Double = CType(CType(tmpAnnot.AnchorPoint, PaneAnchorPoint).AxisYCoordinate, AxisCoordinate).AxisValue

            ' A new anchor is set before its coordinates are written, so the copy's position is
            ' set on its own anchor and not on the one the clone carried.
            tmpAnnotDup.AnchorPoint = New PaneAnchorPoint
            ' For example, with a visible X range of 10..110 the copy lands 3 units right of the
            ' original; a Y range of 0..50 puts it 1.5 units lower, because that offset is
            ' subtracted.
            CType(CType(tmpAnnotDup.AnchorPoint, PaneAnchorPoint).AxisXCoordinate, AxisCoordinate).AxisValue = ViewXVal + (GraphAxisX.VisualRange.MaxValue - GraphAxisX.VisualRange.MinValue) * 0.03
            CType(CType(tmpAnnotDup.AnchorPoint, PaneAnchorPoint).AxisYCoordinate, AxisCoordinate).AxisValue = ViewYVal - (GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue) * 0.03

            GRA_Data.SelectedItems.Clear()
            GRA_Data.SelectedItems.Add(tmpAnnotDup)
        End If
    End Sub

    ''' <summary>
    ''' Only mouse or keyboard selections create the annotation and recentre the axes. A selection
    ''' made in code, such as the one from the crosshair handler, reaches only the menu update at
    ''' the end.
    ''' </summary>
    Private Sub lstData_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles lstData.AfterSelect
        If lstData.SelectedNode Is Nothing Then
            Exit Sub
        End If

        If e.Action = System.Windows.Forms.TreeViewAction.ByMouse Or
                 e.Action = System.Windows.Forms.TreeViewAction.ByKeyboard Then

            If CurrentPointAnnotation Is Nothing Then
                'Ok nothing has to be done
            Else
                ' If the same point is already annotated, the method returns at once, which also
                ' skips the menu update below.
                If CurrentPointAnnotation.Tag Is e.Node.Tag Then
                    Exit Sub
                End If
                GRA_Data.Annotations.Remove(CurrentPointAnnotation)
                CurrentPointAnnotation = Nothing
            End If

            Dim SeriesPoint As SeriesPoint
            ' Series nodes at level 0 carry a Series in Tag, so the cast gives Nothing and the
            ' method ends here without updating the menus.
            SeriesPoint = TryCast(lstData.SelectedNode.Tag, SeriesPoint)
            If SeriesPoint Is Nothing Then
                Exit Sub
            End If

            Dim svalRight As Double
            Dim svalLeft As Double

            Dim num1 As Double = SeriesPoint.NumericalArgument
            Dim num2 As Double = SeriesPoint.Values(0)


            If Not Single.IsNaN(CType(num2, Single)) Then
                If (num1 > num2) Then
                    svalRight = CLng(num1)
                    svalLeft = CLng(num2)
                Else
                    svalRight = CLng(num2)
                    svalLeft = CLng(num1)
                End If
            End If

            Dim sNewText As String = ""
            ' The Y title comes from the secondary axis when this point's series is drawn against
            ' it. The parent node's Tag is assumed to be a Series with a swift plot view. Units
            ' are passed empty because FormatAnnotText takes them from the titles.
            If TypeOf CType(DirectCast(lstData.SelectedNode.Parent.Tag, Series).View, SwiftPlotSeriesView).AxisY Is SwiftPlotDiagramSecondaryAxisY Then
                sNewText = FormatAnnotText(GraphAxisX.Title.Text.Trim, GraphAxisY2.Title.Text.Trim, "", "", FormattedNumber(num1, num1, num1, ComponentData.OutputData.Digits), FormattedNumber(num2, num2, num2, ComponentData.OutputData.Digits))
            Else
                sNewText = FormatAnnotText(GraphAxisX.Title.Text.Trim, GraphAxisY.Title.Text.Trim, "", "", FormattedNumber(num1, num1, num1, ComponentData.OutputData.Digits), FormattedNumber(num2, num2, num2, ComponentData.OutputData.Digits))
            End If
            CurrentPointAnnotation = SeriesPoint.Annotations.AddTextAnnotation("temp", sNewText)

            ' A fixed-width font keeps the padded columns built by FormatAnnotText aligned.
            CurrentPointAnnotation.Font = New Font("Consolas", 9, FontStyle.Regular)
            CurrentPointAnnotation.Padding.All = 8
            CurrentPointAnnotation.AutoSize = True
            CurrentPointAnnotation.TextAlignment = StringAlignment.Near

            ' The point is stored in Tag so that a later selection or click can tell, by
            ' reference, whether it targets the point already annotated.
            CurrentPointAnnotation.Tag = SeriesPoint
            CurrentPointAnnotation.RuntimeMoving = True
            Dim tmpRel As RelativePosition = CurrentPointAnnotation.ShapePosition
            tmpRel.ConnectorLength = 200
            ' Widths are taken before any recentring so that the moved window keeps its zoom
            ' width.
            Dim XVisualRange As Double = GraphAxisX.VisualRange.MaxValue - GraphAxisX.VisualRange.MinValue
            Dim YVisualRange As Double = GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue

            ' An axis is recentred only when it is zoomed. For example, a visible range of 40..60
            ' with the point at 100 becomes 90..110.
            If GraphAxisX.VisualRange.MaxValue = GraphAxisX.WholeRange.MaxValue And
                     GraphAxisX.VisualRange.MinValue = GraphAxisX.WholeRange.MinValue Then
                'no need, already in range
            Else
                GraphAxisX.VisualRange.MinValue = SeriesPoint.NumericalArgument - XVisualRange / 2
                GraphAxisX.VisualRange.MaxValue = SeriesPoint.NumericalArgument + XVisualRange / 2
            End If

            If GraphAxisY.VisualRange.MaxValue = GraphAxisY.WholeRange.MaxValue And
                     GraphAxisY.VisualRange.MinValue = GraphAxisY.WholeRange.MinValue Then
                'no need, already in range
            Else
                GraphAxisY.VisualRange.MinValue = SeriesPoint.Values(0) - YVisualRange / 2
                GraphAxisY.VisualRange.MaxValue = SeriesPoint.Values(0) + YVisualRange / 2
            End If
            ' Picks one of four connector angles from the point's argument against the horizontal
            ' centre of the visible X range, and its value against the vertical centre of the
            ' visible Y range.
            If SeriesPoint.NumericalArgument < GraphAxisX.VisualRange.MaxValue - XVisualRange / 2 Then
                'Angolo interno a sx
                If (SeriesPoint.Values(0) < GraphAxisY.VisualRange.MaxValue - YVisualRange / 2) Then
                    tmpRel.Angle = 35
                Else
                    tmpRel.Angle = 325
                End If
            Else
                ' After a recentre the argument equals the centre (90..110 around 100 gives 100 <
                ' 100, which is false), so recentred points always take this right-hand branch.
                If (SeriesPoint.Values(0) < GraphAxisY.VisualRange.MaxValue - YVisualRange / 2) Then
                    tmpRel.Angle = 145
                Else
                    tmpRel.Angle = 215
                End If

            End If
        End If

        ' Series nodes enable only Copy Series; point nodes also enable Copy Point and the
        ' annotation command. Exceptions here are ignored.
        Try
            Dim tmpNode As TreeNode = lstData.SelectedNode
            tb_gr_CreateAnnotationforPoint.Visible = True
            tb_gr_CopyPoint.Enabled = False
            tb_gr_CopySeries.Enabled = False
            If lstData.SelectedNode Is Nothing Then
                Exit Sub
            End If
            tb_gr_CopySeries.Enabled = True
            If lstData.SelectedNode.Level = 0 Then
                tb_gr_CreateAnnotationforPoint.Enabled = False
            Else
                tb_gr_CopyPoint.Enabled = True
                tb_gr_CreateAnnotationforPoint.Enabled = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds a two-line label, or three lines when Y2units is set. Titles are padded to a common
    ''' width and values are right-aligned to a common width. The XUnits and Yunits arguments are
    ''' replaced by units read from the titles.
    ''' </summary>
    Public Function FormatAnnotText(Xtitle As String, Ytitle As String, XUnits As String, Yunits As String, XVal As String, YVal As String, Optional Y2units As String = "", Optional Y2Val As String = "") As String
        ' A missing Y value gives a short form that keeps the raw titles and shows N/A with no
        ' padding.
        If YVal Is Nothing Then
            Return Xtitle & XVal & " " & XUnits & vbCrLf & Ytitle & "N/A" & " " & Yunits
        End If
        XUnits = GraphTitleGetUnits(Xtitle)
        Xtitle = GraphTitleGetParm(Xtitle)

        Yunits = GraphTitleGetUnits(Ytitle)
        Ytitle = GraphTitleGetParm(Ytitle)

        Dim MaxLen As Integer = XVal.Length
        If MaxLen < YVal.Length Then
            MaxLen = YVal.Length
        End If
        ' For example, with XVal "12.5" and YVal "1234.56", MaxLen is 7 and both are padded to 8
        ' characters, so their last digits line up.
        XVal = XVal.PadLeft(MaxLen + 1, " ")
        YVal = YVal.PadLeft(MaxLen + 1, " ")
        Y2Val = Y2Val.Trim.PadLeft(MaxLen + 1, " ")


        MaxLen = Xtitle.Length
        If MaxLen < Ytitle.Length Then
            MaxLen = Ytitle.Length
        End If
        Dim sFirst As String = ""
        ' A blank prefix the width of the titles places the third value under the first two.
        sFirst = sFirst.PadRight(MaxLen + 1, " ")
        Xtitle = Xtitle.PadRight(MaxLen + 1, " ")
        Ytitle = Ytitle.PadRight(MaxLen + 1, " ")

        If Y2units = "" Then
            Return Xtitle & XVal & " " & XUnits & vbCrLf & Ytitle & YVal & " " & Yunits
        Else
            Return Xtitle & XVal & " " & XUnits & vbCrLf & Ytitle & YVal & " " & Yunits & vbCrLf & sFirst & Y2Val & " " & Y2units
        End If

    End Function
    ''' <summary>
    ''' Any failure, such as a label with too few parts or a tree out of step with the series, is
    ''' caught and skips the rest of the update.
    ''' </summary>
    Private Sub GRA_Data_CustomDrawCrosshair(sender As Object, e As DevExpress.XtraCharts.CustomDrawCrosshairEventArgs) Handles GRA_Data.CustomDrawCrosshair

        Try
            If e.CrosshairElementGroups.Count = 0 Then
                Exit Sub
            End If
            If lstData.Nodes.Count = 0 Then
                Exit Sub
            End If
            ' Uses the series index as the top-level node and the point index as its child, so the
            ' tree must list series and points in chart order. Setting SelectedNode in code raises
            ' AfterSelect with a non-user action, which only updates the menus there.
            lstData.SelectedNode = lstData.Nodes(GRA_Data.Series.IndexOf(e.CrosshairElementGroups(0).CrosshairElements(0).Series)). _
             Nodes(e.CrosshairElementGroups(0).CrosshairElements(0).Series.Points.IndexOf(e.CrosshairElementGroups(0).CrosshairElements(0).SeriesPoint))

            ' The tree annotation is removed while the crosshair shows the same point.
            If CurrentPointAnnotation Is Nothing Then
                'Ok nothing has to be done
            Else
                GRA_Data.Annotations.Remove(CurrentPointAnnotation)
                CurrentPointAnnotation = Nothing
            End If

            For Each group As CrosshairElementGroup In e.CrosshairElementGroups
                ' Only the first element of each group is relabelled.
                Dim crosshairElement As CrosshairElement = group.CrosshairElements(0)

                crosshairElement.LabelElement.MarkerVisible = False

                ' Expects at least four "|"-separated parts: argument title, argument value, value
                ' title, value.
                Dim ConText() As String = CType(crosshairElement.LabelElement, DevExpress.XtraCharts.BaseCrosshairLabelElement).Text.Split(New Char() {"|"c})
                Dim num1 As Double
                Dim num2 As Double
                ' Text that is not numeric leaves the number at 0, which is then shown formatted.
                If IsNumeric(ConText(1)) Then
                    num1 = CommonNumbers.CDouble(CType(ConText(1), String), False, False)
                End If
                If IsNumeric(ConText(3)) Then
                    num2 = CommonNumbers.CDouble(CType(ConText(3), String), False, False)
                End If

                ConText(1) = FormattedNumber(num1, num1, 0, ComponentData.OutputData.Digits)
                ConText(3) = FormattedNumber(num2, num2, 0, ComponentData.OutputData.Digits)

                Dim num3 As Double = 0
                Dim Y2Unit As String = GraphTitleGetUnits(Me.GraphAxisY2.Tag.ToString)
                Dim CommonUnit As String = ""
                If SameYParameterCheck() Then
                    ' Strips the first and last characters, so "(m)" becomes "m". This happens
                    ' only when both Y axes show the same parameter.
                    If Y2Unit.Contains("(") Then
                        CommonUnit = Y2Unit.Substring(1)
                        CommonUnit = CommonUnit.Substring(0, CommonUnit.Length - 1)
                    End If
                End If
                Dim Y1Unit As String = GraphTitleGetUnits(Me.GraphAxisY.Tag.ToString)
                ' A blank primary unit is left blank. Otherwise it loses its outer characters just
                ' like the secondary unit.
                If Y1Unit.Trim = "" Then
                Else
                    Y1Unit = Y1Unit.Substring(1)
                    Y1Unit = Y1Unit.Substring(0, Y1Unit.Length - 1)
                End If

                If SameYParameterCheck() Then
                    ' The Y value is converted between the common unit and the primary unit, then
                    ' shown as a third line with the secondary axis unit.
                    num3 = Units_Mod.ConvertValue(GlobalDeclarations.TransObjTypeEnum.TransObjTypePipe, ConText(3), CommonUnit, Y1Unit, -1)
                    crosshairElement.LabelElement.Text = FormatAnnotText(ConText(0).Trim, ConText(2).Trim, "", "", ConText(1), ConText(3), Y2Unit, FormattedNumber(num3, num3, num3, ComponentData.OutputData.Digits))
                Else
                    CType(crosshairElement.LabelElement, DevExpress.XtraCharts.BaseCrosshairLabelElement).Text = FormatAnnotText(ConText(0).Trim, ConText(2).Trim, "", "", ConText(1), ConText(3))
                End If
                CType(crosshairElement.LabelElement, DevExpress.XtraCharts.BaseCrosshairLabelElement).Font = New Font("Consolas", 9, FontStyle.Regular)
                ' Blanking the header leaves the reformatted text as the only label content.
                CType(group.HeaderElement, DevExpress.XtraCharts.BaseCrosshairLabelElement).Text = ""

            Next

            If lstData.Visible Then
                lstData.Focus()
            End If

            ' Every other graph in the group is invalidated so it repaints after this crosshair
            ' change.
            Dim ListGrap As List(Of Graph_UC) = GetGraphs()
            For Each tmpGr As Graph_UC In ListGrap
                If tmpGr Is Me Then Continue For
                tmpGr.GRA_Data.Invalidate()
            Next
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Keeps the data panel the same width in every graph of the group.
    ''' </summary>
    Private Sub panelData_Resize(sender As Object, e As System.EventArgs) Handles panelData.Resize
        For Each Gra As Graph_UC In GetGraphs()
            If Gra Is Me Then Continue For
            Gra.panelData.Width = panelData.Width
        Next
    End Sub
    ''' <summary>
    ''' Compares parent names. Inside pnlMultiGraph it goes up three levels from the panel's first
    ''' child to reach the hosting graph; otherwise it returns itself.
    ''' </summary>
    Friend Function GetParentGraph() As Graph_UC
        If Me.Parent.Name = pnlMultiGraph.Name Then
            Return Me.Parent.Controls(0).Parent.Parent.Parent
        End If
        Return Me
    End Function

    ''' <summary>
    ''' Puts the hosting graph first, then each graph in the multi-graph panel. The list holds the
    ''' caller too, so callers skip Me, and it is empty when there is no parent.
    ''' </summary>
    Friend Function GetGraphs() As List(Of Graph_UC)
        Dim Ret As List(Of Graph_UC) = New List(Of Graph_UC)
        If Me.Parent Is Nothing Then
            Return Ret
        End If
        If Me.Parent.Name = pnlMultiGraph.Name Then
            Ret.Add(GetParentGraph())
            For Each FC As System.Windows.Forms.Control In Me.Parent.Controls
                If TypeOf FC Is Graph_UC Then
                    Ret.Add(FC)
                End If
            Next
        Else
            Ret.Add(Me)
            For Each FC As System.Windows.Forms.Control In Me.pnlMultiGraph.Controls
                If TypeOf FC Is Graph_UC Then
                    Ret.Add(FC)
                End If
            Next
        End If
        Return Ret
    End Function


    ''' <summary>
    ''' Hiding the panel removes the point annotation; showing it does nothing.
    ''' </summary>
    Private Sub panelData_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles panelData.VisibleChanged
        Try
            If panelData.Visible = True Then
                Exit Sub
            End If


            If CurrentPointAnnotation Is Nothing Then
                'Ok nothing has to be done
            Else
                GRA_Data.Annotations.Remove(CurrentPointAnnotation)
                CurrentPointAnnotation = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A right click selects the node under the pointer, then calls AfterSelect directly with a
    ''' mouse action. The annotation is therefore made as for a left click, even though the
    ''' SelectedNode assignment alone reports a non-user action.
    ''' </summary>
    Private Sub lstData_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles lstData.MouseDown
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                'select the node under the mouse pointer
                Dim tmptr As System.Windows.Forms.TreeNode = lstData.GetNodeAt(e.Location)
                If tmptr Is Nothing Then
                    Exit Sub
                End If
                lstData.SelectedNode = tmptr
                lstData_AfterSelect(lstData, New System.Windows.Forms.TreeViewEventArgs(tmptr, System.Windows.Forms.TreeViewAction.ByMouse))

                ' managing popup menu enabling/disabling

                tb_gr_CreateAnnotationforPoint.Visible = True
                tb_gr_CopyPoint.Enabled = False
                tb_gr_CopySeries.Enabled = False
                If lstData.SelectedNode Is Nothing Then
                    Exit Sub
                End If
                tb_gr_CopySeries.Enabled = True
                If lstData.SelectedNode.Level = 0 Then
                    tb_gr_CreateAnnotationforPoint.Enabled = False
                Else
                    tb_gr_CopyPoint.Enabled = True
                    tb_gr_CreateAnnotationforPoint.Enabled = True
                End If

                ' end pop up menu management
                cmDatasi.ShowPopup(System.Windows.Forms.Cursor.Position)
            End If
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' A left click with no annotation calls AfterSelect directly, since clicking a node that is
    ''' already selected raises no selection event. Clicking the annotated point's node again
    ''' removes the annotation, so the click toggles it.
    ''' </summary>
    Private Sub lstData_NodeMouseClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles lstData.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        If CurrentPointAnnotation Is Nothing Then
            Dim tmpArg As New System.Windows.Forms.TreeViewEventArgs(e.Node, System.Windows.Forms.TreeViewAction.ByMouse)
            lstData_AfterSelect(lstData, tmpArg)
        Else
            If CurrentPointAnnotation.Tag Is e.Node.Tag Then
                GRA_Data.Annotations.Remove(CurrentPointAnnotation)
                CurrentPointAnnotation = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repaints the toolbar button when the mouse hovers over it.
    ''' </summary>
    Private Sub tsb_Graph_Results_MouseHover(sender As System.Object, e As System.EventArgs)
        tsb_Graph_Results.Invalidate()
    End Sub

End Class
