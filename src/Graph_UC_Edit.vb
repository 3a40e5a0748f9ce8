' Handles the editing side of a chart user control: font sizes, legend position, axis ranges and
' tick entry, and the follow-up work after a graph is reset. The font and axis handlers branch on
' the text of cmGraphObject to pick which chart element they change. Legend position is stored in
' GRA_Data.Legend and shown on a grid of nine AFTContentAlign pickers. LegendSetAlignValue copies
' the legend state into one picker, and the ValueChanged handler turns a picker choice back into
' legend alignment; both clear every picker first, so at most one shows a selection.
' CheckOtherGraphs reapplies the saved format after a reset and, during animation, rescales every
' graph.
Imports System.Reflection
Imports DevExpress.XtraCharts

Imports System.Security.Cryptography
Imports DevExpress.Charts.Native
Imports DevExpress.Utils.Serializing.Helpers
Imports DevExpress.XtraEditors

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    'Graph properties objects

    Private Sub tbL_Scroll(sender As Object, e As ScrollEventArgs) Handles tbL.Scroll

        ' The track bar value becomes the new point size, while the current font family and style
        ' of the chosen element are kept; any other selection changes no font.
        Select Case cmGraphObject.Text
            Case "Legend"
                GraphSetFonts(GraphAreaEnum.Legend, New Font(GRA_Data.Legend.Font.FontFamily.Name, CSng(tbL.Value), GRA_Data.Legend.Font.Style))
            Case "AxisX"
                GraphSetFonts(GraphAreaEnum.XAxis, _
                                New Font(GraphAxisX.Title.Font.FontFamily.Name, CSng(tbL.Value), GraphAxisX.Title.Font.Style))
            Case "AxisY"
                GraphSetFonts(GraphAreaEnum.YAxis, _
                                New Font(GraphAxisY.Title.Font.FontFamily.Name, CSng(tbL.Value), GraphAxisY.Title.Font.Style))
            Case "AxisY2"
                GraphSetFonts(GraphAreaEnum.YAxis2, _
                                New Font(GraphAxisY2.Title.Font.FontFamily.Name, CSng(tbL.Value), GraphAxisY2.Title.Font.Style))
            Case "Header"
                GraphSetFonts(GraphAreaEnum.Header, _
                   New Font(GraphHeader.Font.FontFamily.Name, CSng(tbL.Value), GraphHeader.Font.Style))
            Case Else
        End Select
        ' The label is updated even when no element matched, so it always shows the track bar
        ' position.
        lblFont.Text = CStr(tbL.Value)
    End Sub

    ''' <summary>
    ''' Maps one of the nine ContentAlignment values to a horizontal and vertical alignment inside
    ''' the plot. For example, BottomLeft gives Left plus Bottom. Any other value leaves the legend
    ''' unchanged.
    ''' </summary>
    Sub LegendSetInsideAlign(ByVal ca As ContentAlignment)

        Select Case ca

            Case System.Drawing.ContentAlignment.BottomCenter
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
            Case System.Drawing.ContentAlignment.BottomLeft
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
            Case System.Drawing.ContentAlignment.BottomRight
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
            Case System.Drawing.ContentAlignment.MiddleCenter
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
            Case System.Drawing.ContentAlignment.MiddleLeft
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
            Case System.Drawing.ContentAlignment.MiddleRight
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
            Case System.Drawing.ContentAlignment.TopCenter
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
            Case System.Drawing.ContentAlignment.TopLeft
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
            Case System.Drawing.ContentAlignment.TopRight
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
        End Select

    End Sub
    ''' <summary>
    ''' Sets the values of the legend alignment when a graph set is opened
    ''' </summary>
    Function LegendSetAlignValue() As ContentAlignment
        ' Every picker is reset first, so only the picker set below shows a selection. Each value
        ' set is the integer of a ContentAlignment member, as the ValueChanged handler reads it
        ' back. For example, Center plus Bottom sets caMC to 512, which is BottomCenter, and
        ' LegendSetInsideAlign maps that back to Center plus Bottom.
        LegendClearAlignValues()
        Select Case GRA_Data.Legend.AlignmentHorizontal
            Case LegendAlignmentHorizontal.Center
                Select Case GRA_Data.Legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom
                        ' Inside positions all go to the centre picker caMC, using the full
                        ' three-by-three grid of ContentAlignment values.
                        caMC.Value = 512
                    Case LegendAlignmentVertical.BottomOutside
                        ' For a legend below the plot, caBC encodes only the horizontal part,
                        ' using the top-row values 1, 2 and 4, which the handler reads as Left,
                        ' Center and Right.
                        caBC.Value = 2
                    Case LegendAlignmentVertical.Center
                        caMC.Value = 32
                    Case LegendAlignmentVertical.Top
                        caMC.Value = 2
                    Case LegendAlignmentVertical.TopOutside
                        caTC.Value = 2
                End Select

            Case LegendAlignmentHorizontal.Left
                Select Case GRA_Data.Legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom
                        caMC.Value = 256
                    Case LegendAlignmentVertical.BottomOutside
                        caBC.Value = 1
                    Case LegendAlignmentVertical.Center
                        caMC.Value = 16
                    Case LegendAlignmentVertical.Top
                        caMC.Value = 1
                    Case LegendAlignmentVertical.TopOutside
                        caTC.Value = 1
                End Select
            Case LegendAlignmentHorizontal.LeftOutside
                Select Case GRA_Data.Legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom
                        ' For a legend left of the plot, caML encodes only the vertical part,
                        ' using 256, 16 and 1 (BottomLeft, MiddleLeft, TopLeft), which match the
                        ' cases the handler tests.
                        caML.Value = 256
                    Case LegendAlignmentVertical.BottomOutside
                        ' Corner pickers such as caBL only need some selected value, because the
                        ' handler sets both alignments from the picker name alone.
                        caBL.Value = 32
                    Case LegendAlignmentVertical.Center
                        caML.Value = 16
                    Case LegendAlignmentVertical.Top
                        caML.Value = 1
                    Case LegendAlignmentVertical.TopOutside
                        caTL.Value = 32
                End Select
            Case LegendAlignmentHorizontal.Right
                Select Case GRA_Data.Legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom
                        caMC.Value = 1024
                    Case LegendAlignmentVertical.BottomOutside
                        caBC.Value = 4
                    Case LegendAlignmentVertical.Center
                        caMC.Value = 64
                    Case LegendAlignmentVertical.Top
                        caMC.Value = 4
                    Case LegendAlignmentVertical.TopOutside
                        caTC.Value = 4
                End Select
            Case LegendAlignmentHorizontal.RightOutside
                Select Case GRA_Data.Legend.AlignmentVertical
                    Case LegendAlignmentVertical.Bottom
                        ' The right-outside picker reuses the left-column values, because the
                        ' handler's caMR branch tests BottomLeft, MiddleLeft and TopLeft.
                        caMR.Value = 256
                    Case LegendAlignmentVertical.BottomOutside
                        caBR.Value = 32
                    Case LegendAlignmentVertical.Center
                        caMR.Value = 16
                    Case LegendAlignmentVertical.Top
                        caMR.Value = 1
                    Case LegendAlignmentVertical.TopOutside
                        caTR.Value = 32
                End Select
        End Select
    End Function
    Private Sub txtMajor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMajor.KeyPress, _
                                    txtMin.KeyPress, txtMax.KeyPress, txtMinor.KeyPress
        ' Only backspace, digits, minus, period and comma are let through; setting Handled to True
        ' stops any other typed character from reaching the text box.
        Select Case e.KeyChar
            Case ControlChars.Back, CChar("0"), CChar("1"), CChar("2"), CChar("3"), CChar("4"), _
                 CChar("5"), CChar("6"), CChar("7"), CChar("8"), CChar("9"), CChar("-"), CChar("."), CChar(",")
            Case Else
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBoxTextChanged(sender As Object, e As EventArgs) Handles txtMajor.TextChanged, _
                     txtMin.TextChanged, txtMax.TextChanged, txtMinor.TextChanged
        ' doTextchange lets other code fill these boxes without pushing the values back into the
        ' axes.
        If doTextchange Then
            Try
                ' The text is converted to Decimal below, so thousand separators are removed
                ' first.
                CType(sender, TextBox).Text = CommonStrings.StripThousandSep(CType(sender, TextBox).Text)
                Select Case cmGraphObject.Text
                    Case "AxisX"
                        If CType(sender, Control).Name = txtMax.Name Then GraphAxisX.WholeRange.MaxValue = CType(txtMax.Text, Decimal)
                        If CType(sender, Control).Name = txtMin.Name Then GraphAxisX.WholeRange.MinValue = CType(txtMin.Text, Decimal)
                        ' A major spacing of zero is replaced by 1. The minor tick count is
                        ' floored at 1 only when negative, so 0 passes through, and CInt rounds,
                        ' so 2.6 becomes 3.
                        If CType(sender, Control).Name = txtMajor.Name Then GraphAxisX.NumericScaleOptions.GridSpacing = CDbl(If(CType(txtMajor.Text, Decimal) = 0, 1D, CType(txtMajor.Text, Decimal)))
                        If CType(sender, Control).Name = txtMinor.Name Then GraphAxisTickCountSet(GraphAreaEnum.XAxis, CInt(If(CType(txtMinor.Text, Decimal) < 0, 1D, CType(txtMinor.Text, Decimal))))
                    Case "AxisY"
                        If CType(sender, Control).Name = txtMax.Name Then GraphAxisY.WholeRange.MaxValue = CType(txtMax.Text, Decimal)
                        If CType(sender, Control).Name = txtMin.Name Then GraphAxisY.WholeRange.MinValue = CType(txtMin.Text, Decimal)
                        If CType(sender, Control).Name = txtMajor.Name Then GraphAxisY.NumericScaleOptions.GridSpacing = CDbl(If(CType(txtMajor.Text, Decimal) = 0, 1D, CType(txtMajor.Text, Decimal)))
                        If CType(sender, Control).Name = txtMinor.Name Then GraphAxisTickCountSet(GraphAreaEnum.YAxis, CInt(If(CType(txtMinor.Text, Decimal) < 0, 1D, CType(txtMinor.Text, Decimal))))
                        ' Only a Y axis change also rebuilds the junction series and applies the
                        ' shared Y scale.
                        ResetJunctionSeries()
                        SameYParameterSetScale()
                    Case "AxisY2"
                        If CType(sender, Control).Name = txtMax.Name Then GraphAxisY2.WholeRange.MaxValue = CType(txtMax.Text, Decimal)
                        If CType(sender, Control).Name = txtMin.Name Then GraphAxisY2.WholeRange.MinValue = CType(txtMin.Text, Decimal)
                        If CType(sender, Control).Name = txtMajor.Name Then GraphAxisY2.NumericScaleOptions.GridSpacing = CDbl(If(CType(txtMajor.Text, Decimal) = 0, 1D, CType(txtMajor.Text, Decimal)))
                        If CType(sender, Control).Name = txtMinor.Name Then GraphAxisTickCountSet(GraphAreaEnum.YAxis2, CInt(If(CType(txtMinor.Text, Decimal) < 0, 1D, CType(txtMinor.Text, Decimal))))
                    ' Partial input such as a lone "-" makes the Decimal conversion throw. The
                    ' catch drops that keystroke's update without any message, and the follow-up
                    ' below still runs.
                    Case "Header"
                End Select
            Catch ex As Exception
            End Try
            ' The stacked graphs are reformatted and every visual range is switched back to
            ' automatic after each edit, so the view follows the new whole range.
            FormatStackedGraphs()
            GraphAxisX.VisualRange.Auto = True
            GraphAxisY.VisualRange.Auto = True
            GraphAxisY2.VisualRange.Auto = True
        End If


    End Sub
    Private Sub AftContentAlign1_ValueChanged(ByVal o As AFTContentAlign) Handles _
        caMC.ValueChanged, caTL.ValueChanged, caTC.ValueChanged, caTR.ValueChanged, caMR.ValueChanged, _
        caML.ValueChanged, caBL.ValueChanged, caBC.ValueChanged, caBR.ValueChanged

        ' The picked value is captured before clearing, because LegendClearAlignValues sets every
        ' picker, this one included, to -1.
        Dim ca As ContentAlignment = CType(o.Value, ContentAlignment)
        LegendClearAlignValues()
        Select Case o.Name
            Case caMC.Name
                LegendSetInsideAlign(ca)
            Case caML.Name
                ' The side pickers only set the vertical part; the horizontal part is fixed to
                ' outside after the inner Select. A value with no match keeps the previous
                ' vertical alignment.
                Select Case ca
                    Case System.Drawing.ContentAlignment.BottomLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
                    Case System.Drawing.ContentAlignment.MiddleLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
                    Case System.Drawing.ContentAlignment.TopLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
                End Select
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside
            Case caMR.Name
                Select Case ca
                    Case System.Drawing.ContentAlignment.BottomLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Bottom
                    Case System.Drawing.ContentAlignment.MiddleLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Center
                    Case System.Drawing.ContentAlignment.TopLeft
                        GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.Top
                End Select
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
            Case caTC.Name
                ' The top and bottom centre pickers only set the horizontal part from the top-row
                ' values, and the vertical part is fixed to outside.
                Select Case ca
                    Case ContentAlignment.TopLeft
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                    Case ContentAlignment.TopCenter
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                    Case ContentAlignment.TopRight
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                End Select
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
            Case caBC.Name
                Select Case ca

                    Case ContentAlignment.TopLeft
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Left
                    Case ContentAlignment.TopCenter
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                    Case ContentAlignment.TopRight
                        GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Right
                End Select
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
            ' Corner pickers ignore the picked value and set both alignments from the picker
            ' itself.
            Case caTL.Name
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
            Case caTR.Name
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.TopOutside
            Case caBR.Name
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
            Case caBL.Name
                GRA_Data.Legend.AlignmentHorizontal = LegendAlignmentHorizontal.LeftOutside
                GRA_Data.Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
            Case Else

        End Select
        ' Restores the captured selection on the sender after the clear, so the clicked picker
        ' still shows its choice.
        o.Value = CInt(ca)
    End Sub
    ''' <summary>
    ''' Only direct children of TableLayoutPanel1 are cleared; -1 marks a picker with no selection.
    ''' </summary>
    Sub LegendClearAlignValues()
        Dim objCtrl As Control
        For Each objCtrl In TableLayoutPanel1.Controls
            If TypeOf objCtrl Is AFTContentAlign Then
                CType(objCtrl, AFTContentAlign).Value = -1
            End If
        Next
    End Sub

    Sub MenuFormatEasy()
        ' The dialog is shown modally and disposed once it closes, because a form shown with
        ' ShowDialog is not disposed when it closes.
        Dim frmFormat As New GraphFormat_Form
        frmFormat.StartPosition = FormStartPosition.CenterScreen
        frmFormat.ShowDialog()
        frmFormat.Dispose()

    End Sub

    ''' <summary>
    ''' The handler does nothing except stop the timer, so each Start gives a single tick.
    ''' </summary>
    Private Sub Timrefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimRefresh.Tick
        Try

        Catch ex As Exception

        Finally
            TimRefresh.Stop()
        End Try
    End Sub
    ''' <summary>
    ''' When True, the next CheckOtherGraphs call skips reapplying the saved format. That call then
    ''' sets it back to False.
    ''' </summary>
    Friend Property Generated As Boolean
    Sub CheckOtherGraphs()
        'Check if other graphs have to be modified as well
        If GraphExists Then
            ' The whole graph is reset first, so the saved format and stacked formatting below are
            ' laid over a fresh chart.
            GraphReset(GraphAreaEnum.Graph)

            If Generated Then
            Else
                ' Saved format properties are applied only when some exist. OriginalFormat is then
                ' set to the applied properties, so CheckChanges starts from them.
                If GraphGraphset.Format.GetProperties() <> "" Then
                    GraphGraphset.Format.ApplyProperties(Me, True)
                    GraphGraphset.OriginalFormat = GraphGraphset.Format.GetProperties
                End If
            End If


            FormatStackedGraphs()
            ' An empty OriginalFormat stays empty, and any other value is refreshed to the format
            ' as it is after FormatStackedGraphs.
            If GraphGraphset.OriginalFormat = "" Then
                'do nothing
            Else
                GraphGraphset.OriginalFormat = GraphGraphset.Format.GetProperties
            End If

            CheckChanges()
            ' The flag is set and Generated is cleared on every pass through this branch, so a
            ' later call applies the saved format again unless Generated is set in between.
            CheckedOtherGraphs = True
            Generated = False

            ' During either animation mode, each graph gets its animation slider set to 1, its Y
            ' axis scale reset, and the slider set back to 0. This order leaves every slider at 0.
            If AnimationType = GlobalDeclarations.paramValEnum.paramValAnimateOutfile Or AnimationType = GlobalDeclarations.paramValEnum.paramValAnimateSolver Then
                For Each G As Graph_UC In GetGraphs()
                    G.sld_AnimateTime.Value = 1
                    G.GraphReset(GraphAreaEnum.YAxisScale)
                    G.sld_AnimateTime.Value = 0

                Next
            End If

        End If
    End Sub
End Class
