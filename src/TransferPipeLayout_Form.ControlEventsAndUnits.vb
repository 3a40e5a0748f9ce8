' Event handlers and helpers for the transfer pipe layout import form. They cover the temporary
' preview objects in the workspace diagram, the owner-drawn object grid, the selection buttons,
' the scale and minimum-size inputs, the status nav bar group heights, the import unit combo boxes
' and a floating window for the upstream/downstream panel. Most option changes call ParseFile.
' Visibility toggles call ShowObjects, and selection changes end with CheckSelections. Shared
' state includes TempObjects, TempGrp, the PCFObject stored as each grid row's RowData, and the
' SuppressNavGroupResize flag. TempObjectsClear must run before a newly selected file is parsed,
' so earlier preview objects leave the diagram document.
Imports Northwoods.Go
Imports DevExpress.XtraBars
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraNavBar

Partial Friend Class TransferPipeLayout_Form
    Inherits Form

#Region "Common Paths, Subs & Functions"

    ''' <summary>
    ''' Removes every preview object in TempObjects from the workspace diagram document, then
    ''' empties the tracking collections and resets the summary fields, so the next parse starts
    ''' from an empty preview.
    ''' </summary>
    Sub TempObjectsClear()
        For Each goObj As GoObject In TempObjects.Values
            FORMWorkspace.DiagramWS.Document.Remove(goObj)
        Next
        ' The group is removed from the document and then replaced with a new instance, so later
        ' additions go into a group that is not already detached.
        FORMWorkspace.DiagramWS.Document.Remove(TempGrp)
        TempGrp = New TempGroup
        TempSelectedJunctions.Clear()
        TempSelectedPipes.Clear()
        TempObjects.Clear()

        ' Counters and summary fields return to "0" or blank so no totals from the previous file
        ' remain on screen.
        pipemod = 0
        lstProperties.Items.Clear()
        txtMinPipe.Text = "0"
        txtMaxPipe.Text = "0"
        lblMinMaxPipeUnits.Text = ""
        lblSmallestPipeLengthUnits.Text = ""
        txtIgnoredPipeCount.Text = "0"
    End Sub

#End Region

#Region "Form Level Subs and Functions"

    ''' <summary>
    ''' The properties dialog only opens in CNF mode and gets the current CNF object before it is
    ''' shown modally.
    ''' </summary>
    Private Sub btn_CaesarProperties_Click(sender As Object, e As EventArgs) Handles btn_CaesarProperties.Click
        If FormUsage = FormUsageEnum.FormUsageENumCNF Then
            Dim TransferPipeLayoutCNFProperties As New TransferPipeLayoutCNFProperties_Form
            TransferPipeLayoutCNFProperties.CNF = CNF
            TransferPipeLayoutCNFProperties.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The help topic is chosen by import mode; a mode not listed here opens nothing.
    ''' </summary>
    Private Sub btn_Help_Click(sender As Object, e As EventArgs) Handles btn_Help.Click
        Select Case FormUsage
            Case FormUsageEnum.FormUsageENumCNF
                HelpLinks(HelpEnum.Caesar_Import).OpenHelpFile()
            Case FormUsageEnum.FormUsageENumPCF
                HelpLinks(HelpEnum.PCF_Import).OpenHelpFile()
            Case FormUsageEnum.FormUsageENumEPA
                HelpLinks(HelpEnum.EPA_Import).OpenHelpFile()
        End Select
    End Sub

    ''' <summary>
    ''' Re-parses because this option decides whether BEND rows count as ignored, as DrawCell and
    ''' ShowObjects both check it.
    ''' </summary>
    Private Sub chk_ImportBendsAsPipes_CheckedChanged(sender As Object, e As EventArgs) Handles chk_ImportBendsAsPipes.CheckedChanged
        ParseFile()
    End Sub

    ''' <summary>
    ''' Selecting a file resets options, clears the old preview and parses the new file. Auto-scale
    ''' defaults to off for EPA and on otherwise. If that assignment changes the check state,
    ''' chkAutoScale_CheckedChanged also runs and calls ParseFile before the call below.
    ''' </summary>
    Private Sub lstFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFiles.SelectedIndexChanged
        If FormUsage = FormUsageEnum.FormUsageENumEPA Then
            chkAutoScale.Checked = False
        Else
            chkAutoScale.Checked = True
        End If
        ' The smallest length and diameter filters return to 0 before parsing, so limits from the
        ' previous file are not applied.
        txtSmallestPipeLength.Text = 0
        txtSmallestPipeDiameter.Text = 0
        ' The old preview must be removed before ParseFile adds the new file's objects.
        TempObjectsClear()
        ' Both flags are re-armed so the new file gets its own warning and initial unit load.
        DisplayFiniteTankWarning = True
        NeedToLoadInitialUnits = True
        ParseFile()
        ' Only zooms when a file is selected and auto-zoom is off. After the fit, dividing the
        ' scale by 1.1 (e.g. 1.0 becomes about 0.909) leaves a margin, and the 100 by 100
        ' rectangle at Origin is scrolled into view.
        If lstFiles.SelectedIndex > -1 And chkAutoZoom.Checked = False Then
            FORMMenus.DoZoom("Fit", FORMWorkspace.DiagramWS)
            FORMWorkspace.DiagramWS.DocScale = FORMWorkspace.DiagramWS.DocScale / 1.1
            FORMWorkspace.DiagramWS.ScrollRectangleToVisible(New RectangleF(Origin.X, Origin.Y, 100, 100))
            'force a scroll left
            btn_CaesarProperties.Enabled = True
        End If
    End Sub

    Private Sub grdPCFObjects_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs) Handles grdPCFObjects.OwnerDrawCell
        DrawCell(grdPCFObjects, e)
    End Sub

    ''' <summary>
    ''' Paints one grid cell. The header row and column 0 get the icon brush plus default border and
    ''' content. In other cells, checked rows use the highlight colours. Unchecked rows get white
    ''' with gray text when ignored, red text when overridden, and black otherwise. Any exception
    ''' during painting is caught and dropped, so one bad row cannot stop the grid from drawing.
    ''' </summary>
    Sub DrawCell(grd As C1FlexGridClassic, e As OwnerDrawCellEventArgs)
        Try
            Dim sf As New StringFormat()
            sf.LineAlignment = StringAlignment.Center
            If e.Row = 0 Then
                e.Graphics.FillRectangle(brIcon, e.Bounds)
                e.DrawCell(DrawCellFlags.Border)
                e.DrawCell(DrawCellFlags.Content)
            Else
                ' Every data row's RowData is expected to hold a PCFObject; a row without one
                ' raises an error here that the Catch swallows.
                Dim pcfObj As PCFObject = grdPCFObjects.RowData(e.Row)
                Dim ignoreObject As Boolean = False
                Dim objectOverrided As Boolean = False
                ' A row counts as ignored when it has no object type, or when it is a BEND while
                ' bends are imported as pipes.
                If pcfObj.PCFObjectType = PCFObjectTypeEnum.None Then ignoreObject = True
                If pcfObj.PCFOriginalType = "BEND" And chk_ImportBendsAsPipes.Checked = True Then ignoreObject = True
                ' -1 means no type override, so any other value marks the row as overridden.
                If pcfObj.PCFObjectTypeOverride <> -1 Then
                    objectOverrided = True
                End If

                Select Case e.Col
                Case 0
                    e.Graphics.FillRectangle(brIcon, e.Bounds)
                    e.DrawCell(DrawCellFlags.Border)
                    e.DrawCell(DrawCellFlags.Content)
                Case 2
                    ' In column 2 the grid's current row is shown light green, ahead of the
                    ' checked highlight.
                    If e.Row = grdPCFObjects.Row Then
                        e.Graphics.FillRectangle(Brushes.LightGreen, e.Bounds)
                        e.DrawCell(DrawCellFlags.Border)
                        e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Black, e.Bounds, sf)
                    Else
                        If grd.GetCellCheck(e.Row, 0) = CheckEnum.Checked Then
                            e.Graphics.FillRectangle(brHiLite, e.Bounds)
                            e.DrawCell(DrawCellFlags.Border)
                            e.Graphics.DrawString(e.Text, e.Style.Font, brHiLiteText, e.Bounds, sf)
                        Else
                            ' Ignored takes precedence over overridden, so an ignored row with an
                            ' override still shows gray rather than red.
                            If ignoreObject Then
                                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                                e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.LightGray, e.Bounds, sf)
                            ElseIf objectOverrided Then
                                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                                e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Red, e.Bounds, sf)
                            Else
                                e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                                e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Black, e.Bounds, sf)
                            End If
                            e.DrawCell(DrawCellFlags.Border)
                        End If
                    End If
                ' Other columns follow the same colour rules as column 2, minus the current-row
                ' highlight.
                Case Else
                    If grd.GetCellCheck(e.Row, 0) = CheckEnum.Checked Then
                        e.Graphics.FillRectangle(brHiLite, e.Bounds)
                        e.DrawCell(DrawCellFlags.Border)
                        e.Graphics.DrawString(e.Text, e.Style.Font, brHiLiteText, e.Bounds, sf)
                    Else
                        If ignoreObject Then
                            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                            e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.LightGray, e.Bounds, sf)
                        ElseIf objectOverrided Then
                            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                            e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Red, e.Bounds, sf)
                        Else
                            e.Graphics.FillRectangle(Brushes.White, e.Bounds)
                            e.Graphics.DrawString(e.Text, e.Style.Font, Brushes.Black, e.Bounds, sf)
                        End If
                        e.DrawCell(DrawCellFlags.Border)
                    End If
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the current cell to the clicked button first, so propsClick works on the row whose
    ''' button was pressed.
    ''' </summary>
    Private Sub grdPCFObjects_CellButtonClick(sender As Object, e As RowColEventArgs) Handles grdPCFObjects.CellButtonClick
        grdPCFObjects.Row = e.Row
        grdPCFObjects.Col = e.Col
        propsClick()
    End Sub
    Private Sub btnProperties_Click(sender As Object, e As EventArgs) Handles btnProperties.Click
        propsClick()
    End Sub

    ''' <summary>
    ''' Hides rather than closes frmProps, so it can be shown again.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        frmProps.Hide()
    End Sub

    ''' <summary>
    ''' Enter commits the value the same way leaving the box does.
    ''' </summary>
    Private Sub txtScale_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSmallestPipeLength.KeyDown, txtScale.KeyDown, txtSmallestPipeDiameter.KeyDown
        If e.KeyCode = Keys.Return Then UpdateValues()
    End Sub

    Private Sub txtScale_Leave(sender As System.Object, e As System.EventArgs) Handles txtSmallestPipeLength.Leave, txtScale.Leave, txtSmallestPipeDiameter.Leave
        UpdateValues()
    End Sub

    ''' <summary>
    ''' Clamps the three inputs before re-parsing. Length and diameter are limited to 0 through
    ''' 100000, with non-numeric text set to 0. Scale is capped at 1000, and zero, negative or
    ''' non-numeric text becomes 100; e.g. a scale of "2500" becomes 1000, "-5" becomes 100, and a
    ''' length of "-5" becomes 0.
    ''' </summary>
    Sub UpdateValues()
        If IsNumeric(txtSmallestPipeLength.Text) Then
            If Val(txtSmallestPipeLength.Text) > 100000 Then txtSmallestPipeLength.Text = 100000
            If Val(txtSmallestPipeLength.Text) < 0 Then txtSmallestPipeLength.Text = 0
        Else
            txtSmallestPipeLength.Text = 0
        End If
        If IsNumeric(txtSmallestPipeDiameter.Text) Then
            If Val(txtSmallestPipeDiameter.Text) > 100000 Then txtSmallestPipeDiameter.Text = 100000
            If Val(txtSmallestPipeDiameter.Text) < 0 Then txtSmallestPipeDiameter.Text = 0
        Else
            txtSmallestPipeDiameter.Text = 0
        End If

        If IsNumeric(txtScale.Text) Then
            If Val(txtScale.Text) > 1000 Then txtScale.Text = 1000
            If Val(txtScale.Text) <= 0 Then txtScale.Text = 100
        Else
            txtScale.Text = 100
        End If
        ParseFile()
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Unchecks every data row, hidden ones included; row 0 is the header and is skipped.
    ''' </summary>
    Private Sub btnSelectNone_Click(sender As Object, e As EventArgs) Handles btnSelectNone.Click, mSelectNone.Click
        For i As Integer = 1 To grdPCFObjects.Rows - 1
            grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexUnchecked
        Next
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Hidden rows are skipped, so inverting never checks rows that ShowObjects has hidden.
    ''' </summary>
    Private Sub btnSelectInvert_Click(sender As Object, e As EventArgs) Handles btnSelectInvert.Click, mSelectInvert.Click
        For i As Integer = 1 To grdPCFObjects.Rows - 1
            If grdPCFObjects.RowHidden(i) Then Continue For
            Dim selection As CellCheckedSettings
            selection = grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0)
            If selection = CellCheckedSettings.flexChecked Then
                grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexUnchecked
            Else
                grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexChecked
            End If
        Next
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Unlike invert, this checks every data row, including hidden ones.
    ''' </summary>
    Private Sub RenveviaButtonSplit1_Click(sender As Object, e As EventArgs) Handles RenveviaButtonSplit1.Click
        For i As Integer = 1 To grdPCFObjects.Rows - 1
            grdPCFObjects.Cell(CellPropertySettings.flexcpChecked, i, 0) = CellCheckedSettings.flexChecked
        Next
        CheckSelections()
    End Sub


    Private Sub chkShow_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowJunctions.CheckedChanged, chkShowPipes.CheckedChanged
        ShowObjects()
    End Sub

    ''' <summary>
    ''' Applies the display options. Preview pipes follow chkShowPipes and all other preview objects
    ''' follow chkShowJunctions, and pipe labels follow chkShowText. Grid rows are hidden when the
    ''' object has no points, or when it is ignored and ignored objects are not shown. With no
    ''' preview objects the method exits at once, leaving row visibility unchanged.
    ''' </summary>
    Friend Sub ShowObjects()
        If TempObjects.Count = 0 Then Exit Sub
        Dim make As Boolean

        For Each tmpObj As GoObject In TempObjects.Values
            If TypeOf tmpObj Is TempPipe Then
                tmpObj.Visible = chkShowPipes.Checked
            Else
                tmpObj.Visible = chkShowJunctions.Checked
            End If
            If TypeOf tmpObj Is TempPipe Then
                CType(tmpObj, TempPipe).VisibleText = chkShowText.Checked
            End If
        Next

        If chkShowIgnored.Checked Then
        End If

        Dim pcfObj As PCFObject
        For i As Integer = 1 To grdPCFObjects.Rows - 1
            pcfObj = grdPCFObjects.RowData(i)
            make = True
            If pcfObj.PCFPoints.Count = 0 Then make = False
            If pcfObj.PCFObjectType = PCFObjectTypeEnum.None Then make = make And chkShowIgnored.Checked
            If pcfObj.PCFOriginalType.ToUpper = "BEND" And chk_ImportBendsAsPipes.Checked = True Then make = make And chkShowIgnored.Checked
            grdPCFObjects.RowHidden(i) = Not make
        Next

        ' With the current row cleared, DrawCell's light green highlight matches no row, so a row
        ' that was just hidden cannot stay marked as current.
        grdPCFObjects.Row = -1
        FORMWorkspace.DiagramWS.Invalidate()

        grdPCFObjects.Invalidate()
    End Sub

    ''' <summary>
    ''' Auto-scale locks the manual scale box; unchecking it resets the scale to 100 before
    ''' re-parsing.
    ''' </summary>
    Private Sub chkAutoScale_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoScale.CheckedChanged
        If chkAutoScale.Checked Then
            txtScale.Enabled = False
        Else
            txtScale.Enabled = True
            txtScale.Text = 100
        End If
        ParseFile()
    End Sub

    Private Sub chkAutoZoom_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoZoom.CheckedChanged
        ParseFile()
    End Sub

    Private Sub chkCombinePipes_CheckedChanged(sender As Object, e As EventArgs) Handles chkCombinePipes.CheckedChanged
        ParseFile()
    End Sub

    Private Sub chkShowIgnored_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowIgnored.CheckedChanged
        ShowObjects()
        CheckSelections()
    End Sub

    ''' <summary>
    ''' Joins all list items with no separator. Exits when the list is empty, since s then stays
    ''' Nothing.
    ''' </summary>
    Private Sub btn_copy_Click(sender As Object, e As EventArgs) Handles btn_copy.Click
        Dim s As String
        For Each item In lstProperties.Items
            s += item
        Next
        If String.IsNullOrEmpty(s) Then Exit Sub
        Clipboard.SetText(s)

        ShowMessage("Information copied to clipboard.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Reruns the grid's row/column change handler with Nothing arguments, so that handler must not
    ''' rely on sender or e.
    ''' </summary>
    Private Sub chkAdvanced_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdvanced.CheckedChanged
        grdPCFObjects_RowColChange(Nothing, Nothing)
    End Sub

    Private Sub chkShowText_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowText.CheckedChanged
        ShowObjects()
    End Sub

    Private Sub chkIgnoreFittingLengths_CheckedChanged(sender As Object, e As EventArgs) Handles chkIgnoreFittingLengths.CheckedChanged
        ParseFile()
    End Sub

    ''' <summary>
    ''' Each wheel notch moves the top row five rows up or down, within the checks on TopRow and
    ''' BottomRow.
    ''' </summary>
    Private Sub grdPCFObjects_MouseWheel(sender As Object, e As MouseEventArgs) Handles grdPCFObjects.MouseWheel
        With grdPCFObjects
            If e.Delta > 0 And .TopRow >= 1 Then 'Up
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < grdPCFObjects.Rows Then 'Down
                .TopRow += 5
            End If
        End With
    End Sub


    ''' <summary>
    ''' Shares the nav bar's height among expanded, visible groups. The Options group gets the fixed
    ''' height kept in its Tag. Other groups share what is left of the nav bar height after 26 per
    ''' group plus 40. E.g. height 600 with 4 groups leaves 456; with an Options Tag of 150, 306
    ''' remains. With three other expanded groups that is 306 / (3 - 1) = 153 each. GRP_Folder is
    ''' counted but never resized.
    ''' </summary>
    Friend Sub SetStatusGroupHeights()
        ' Skipped while an expand-all or collapse-all is in progress.
        If ContractingOrExpandingAll Then Exit Sub

        ' Setting this flag makes the GroupExpanded/GroupCollapsed handlers ignore events raised
        ' by the resizing below, preventing re-entry.
        SuppressNavGroupResize = True

        NVB_Status.BeginUpdate()

        Dim TotalHeight As Integer = NVB_Status.Height - ((26 * NVB_Status.Groups.Count) + 40)

        Dim ExpandedCount As Integer = 0

        For Each grp As NavBarGroup In NVB_Status.Groups
            If grp.Expanded And grp.Visible Then
                If grp.Name = GRP_Options.Name Then
                    TotalHeight -= grp.Tag
                    grp.GroupClientHeight = CType(grp.Tag, Integer)
                Else
                    ExpandedCount += 1
                End If
            End If
        Next

        ' With nothing expanded there is nothing to size; the flag and the BeginUpdate must still
        ' be undone before leaving.
        If ExpandedCount = 0 And GRP_Options.Expanded = False Then
            SuppressNavGroupResize = False
            NVB_Status.EndUpdate()
            Exit Sub
        End If

        ' Options expanded on its own counts as one group, so the code continues and the divide
        ' below is skipped.
        If GRP_Options.Expanded And ExpandedCount = 0 Then
            ExpandedCount += 1
        End If

        ' With one counted group the remaining height is not divided.
        If ExpandedCount > 1 Then TotalHeight = CInt(TotalHeight / (ExpandedCount - 1))

        For Each grp As NavBarGroup In NVB_Status.Groups
            If grp.Expanded And grp.Visible Then
                If grp.Name = GRP_Options.Name Then
                    grp.GroupClientHeight = CType(grp.Tag, Integer)
                ElseIf grp IsNot GRP_Folder Then
                    grp.GroupClientHeight = TotalHeight
                End If
            End If
        Next

        SuppressNavGroupResize = False

        NVB_Status.EndUpdate()
    End Sub

    ''' <summary>
    ''' Resizes after a user collapse, but not when the collapse was caused by SetStatusGroupHeights
    ''' itself.
    ''' </summary>
    Private Sub NVB_Status_GroupCollapsed(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles NVB_Status.GroupCollapsed
        If SuppressNavGroupResize Then Exit Sub
        SetStatusGroupHeights()
    End Sub

    ''' <summary>
    ''' Same guard as the collapse handler, for expansions.
    ''' </summary>
    Private Sub NVB_Status_GroupExpanded(ByVal sender As Object, ByVal e As DevExpress.XtraNavBar.NavBarGroupEventArgs) Handles NVB_Status.GroupExpanded
        If SuppressNavGroupResize Then Exit Sub
        SetStatusGroupHeights()
    End Sub

    ''' <summary>
    ''' Opens the materials dialog modally, centred on screen, after initializing it with this form.
    ''' </summary>
    Private Sub btn_Materials_Click(sender As Object, e As EventArgs) Handles btn_Materials.Click
        Dim frmMaterials As New TransferpipeMaterials
        frmMaterials.InitializeForm(Me)
        frmMaterials.StartPosition = FormStartPosition.CenterScreen
        frmMaterials.ShowDialog()
    End Sub

    Private Sub grdPCFObjects_PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs) Handles grdPCFObjects.PrintPage
    End Sub

    ''' <summary>
    ''' Shows the grid menu at the cursor. When the menu's right edge is past the screen width, it
    ''' is shifted left by its own width.
    ''' </summary>
    Private Sub cmGrd_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmGrd.Opening
        Dim pt As New Point(Cursor.Position.X, Cursor.Position.Y)
        If cmGrd.Bounds.Right > Screen.FromPoint(cmGrd.Bounds.Location).Bounds.Width Then pt.X = pt.X - cmGrd.Width
        cmGrd.Show(Me, Me.PointToClient(pt))
    End Sub

    ''' <summary>
    ''' Converts the displayed minimum, maximum and smallest pipe lengths into the chosen length
    ''' units. The source units are feet or meters from the EPA unit type in EPA mode, otherwise
    ''' PCFObjs.CoordUnits. In EXE_Mode, errors resume at the next statement.
    ''' </summary>
    Private Sub CMB_ImportUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ImportLengthUnits.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        ' Unknown unit text changes nothing, not even the labels.
        If UnitsExist(CMB_ImportLengthUnits.Text) = False Then Exit Sub
        lblSmallestPipeLengthUnits.Text = CMB_ImportLengthUnits.Text
        lblMinMaxPipeUnits.Text = CMB_ImportLengthUnits.Text
        ' Labels can update before a file is loaded, but values are only converted once PCFObjs
        ' exists and both min/max boxes have text.
        If PCFObjs Is Nothing Then Exit Sub
        With CMB_ImportLengthUnits
            If String.IsNullOrEmpty(txtMinPipe.Text) Then Exit Sub
            If String.IsNullOrEmpty(txtMaxPipe.Text) Then Exit Sub

            Dim selectedUnits As String = .Text
            Dim currentObjectcoordUnits As String
            If FormUsage = FormUsageEnum.FormUsageENumEPA Then
                Dim units As EPA_UnitType = EPA_GetUnitType(EPA.EPAInfo.options.Units)
                If units = EPA_UnitType.Imperial Then
                    currentObjectcoordUnits = "feet"
                Else
                    currentObjectcoordUnits = "meters"
                End If
            Else
                currentObjectcoordUnits = PCFObjs.CoordUnits
            End If

            ' The values are read again from PCFObjs each time, rather than from the text boxes,
            ' so switching units repeatedly does not compound rounding.
            Dim LENGTHMIN_STR As String = PCFObjs.CalcPipeLengthMin
            Dim minLength As String = CommonNumbers.CSingle(LENGTHMIN_STR, False, False)

            Dim LENGTHMAX_STR As String = PCFObjs.CalcPipeLengthMax
            Dim maxLength As Single = CommonNumbers.CSingle(LENGTHMAX_STR, False, False)

            Dim Smallest_PIPE_LENGTH_CUSTOM_STR As String = PCFObjs.CalcSmallestPipeLengthOverride
            Dim Smallest_PIPE_LENGTH_CUSTOM As Single = CommonNumbers.CSingle(Smallest_PIPE_LENGTH_CUSTOM_STR, False, False)

            If Not String.IsNullOrEmpty(currentObjectcoordUnits) And Not String.IsNullOrEmpty(selectedUnits) Then
                ' Converts through feet: value × Convert_To_Feet(source) ×
                ' Convert_From_Feet(target). maxval holds the converted minimum and goes to
                ' txtMinPipe; minval holds the converted maximum and goes to txtMaxPipe.
                Dim maxval As Single = minLength * Convert_To_Feet(currentObjectcoordUnits) * Convert_From_Feet(selectedUnits)
                Dim minval As Single = maxLength * Convert_To_Feet(currentObjectcoordUnits) * Convert_From_Feet(selectedUnits)
                Dim shortestval As Single = Smallest_PIPE_LENGTH_CUSTOM * Convert_To_Feet(currentObjectcoordUnits) * Convert_From_Feet(selectedUnits)
                txtMinPipe.Text = ToSTR(maxval)
                txtMaxPipe.Text = ToSTR(minval)
                txtSmallestPipeLength.Text = ToSTR(shortestval)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Converts the smallest pipe diameter into the chosen diameter units, with inches or mm as the
    ''' EPA source and PCFObjs.BoreUnits otherwise. In PCF mode the piping spec diameters are
    ''' converted too.
    ''' </summary>
    Private Sub CMB_ImportDiameterUnits_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_ImportDiameterUnits.SelectedIndexChanged
        If EXE_Mode Then On Error Resume Next
        If UnitsExist(CMB_ImportDiameterUnits.Text) = False Then Exit Sub
        lblSmallestPipeDiameterUnits.Text = CMB_ImportDiameterUnits.Text
        If PCFObjs Is Nothing Then Exit Sub
        With CMB_ImportDiameterUnits
            If String.IsNullOrEmpty(txtMinPipe.Text) Then Exit Sub
            If String.IsNullOrEmpty(txtMaxPipe.Text) Then Exit Sub

            Dim selectedUnits As String = .Text
            Dim currentObjectcoordUnits As String
            If FormUsage = FormUsageEnum.FormUsageENumEPA Then
                Dim units As EPA_UnitType = EPA_GetUnitType(EPA.EPAInfo.options.Units)
                If units = EPA_UnitType.Imperial Then
                    currentObjectcoordUnits = "inches"
                Else
                    currentObjectcoordUnits = "mm"
                End If
            Else
                currentObjectcoordUnits = PCFObjs.BoreUnits
            End If

            Dim Smallest_PIPE_LENGTH_CUSTOM_STR As String = PCFObjs.CalcSmallestPipeLengthOverride
            Dim Smallest_PIPE_LENGTH_CUSTOM As Single = CommonNumbers.CSingle(Smallest_PIPE_LENGTH_CUSTOM_STR, False, False)

            Dim Smallest_PIPE_DIAMETER_CUSTOM_STR As String = PCFObjs.CalcSmallestPipeDiameterOverride
            Dim Smallest_PIPE_DIAMETER_CUSTOM As Single = CommonNumbers.CSingle(Smallest_PIPE_DIAMETER_CUSTOM_STR, False, False)

            If Not String.IsNullOrEmpty(currentObjectcoordUnits) And Not String.IsNullOrEmpty(selectedUnits) Then
                ' Uses the same conversion through feet as the length handler.
                Dim outval As Single = Smallest_PIPE_DIAMETER_CUSTOM * Convert_To_Feet(currentObjectcoordUnits) * Convert_From_Feet(selectedUnits)
                txtSmallestPipeDiameter.Text = ToSTR(outval)
            End If
            If FormUsage = FormUsageEnum.FormUsageENumPCF Then
                ConvertPCFPipingSpecDiameterUnits()
            End If
        End With
    End Sub

#Region "Upstream Downstream End Form Click"
    ''' <summary>
    ''' A plain form created on demand to host PNL_UpstreamDownstream, and created again if it has
    ''' been disposed.
    ''' </summary>
    Private WithEvents frmUpstreamDownstream As Form
    ''' <summary>
    ''' Toggles the connections window. When it is visible it is hidden. Otherwise the panel is
    ''' moved into it and docked to fill. The window, at least 400 wide, is placed so its right edge
    ''' meets this form's left edge and its top is level with BTN_UpstreamDownstream, and it is
    ''' shown owned by this form.
    ''' </summary>
    Private Sub upstreamDownStreamClick()
        If frmUpstreamDownstream Is Nothing OrElse frmUpstreamDownstream.IsDisposed Then
            frmUpstreamDownstream = New Form
        End If
        frmUpstreamDownstream.Text = "Edit Pipe Connections"

        If frmUpstreamDownstream.Visible Then
            frmUpstreamDownstream.Hide()
        Else
            frmUpstreamDownstream.Padding = New Padding(1)
            frmUpstreamDownstream.Controls.Add(PNL_UpstreamDownstream)
            PNL_UpstreamDownstream.Visible = True
            PNL_UpstreamDownstream.Dock = DockStyle.Fill

            frmUpstreamDownstream.ShowIcon = False
            frmUpstreamDownstream.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            frmUpstreamDownstream.MinimizeBox = False
            frmUpstreamDownstream.MaximizeBox = False
            frmUpstreamDownstream.ControlBox = True

            If frmUpstreamDownstream.Width < 400 Then frmUpstreamDownstream.Width = 400
            frmUpstreamDownstream.StartPosition = FormStartPosition.Manual
            frmUpstreamDownstream.TopMost = False
            frmUpstreamDownstream.Top = BTN_UpstreamDownstream.PointToScreen(New Point(0, 0)).Y
            frmUpstreamDownstream.Left = Me.PointToScreen(New Point(0, 0)).X - frmUpstreamDownstream.Width
            frmUpstreamDownstream.ShowInTaskbar = False
            frmUpstreamDownstream.Show(Me)
        End If
    End Sub
    ''' <summary>
    ''' Takes the panel out before the window closes, so it is not disposed with the window and can
    ''' be hosted again in a new one.
    ''' </summary>
    Private Sub frmUpstreamDownstream_FormClosed(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles frmUpstreamDownstream.FormClosing
        frmUpstreamDownstream.Controls.Remove(PNL_UpstreamDownstream)
    End Sub
#End Region

#End Region

End Class
