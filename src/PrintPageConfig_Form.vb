' Edits a print page layout held in config through a dialog with a live preview. Each control
' handler writes its value straight into config, repaints BottomPanel (whose Paint handler passes
' a built PrintPageEventArgs to config.PaintPage), then calls AlignButton to move the image browse
' button. PrintPageConfig_Load fills the controls from config, and it is run again whenever config
' is replaced by a clone from the shared PrintPageConfigs list. That happens for user or
' application defaults, a loaded .dat file, or another window's settings. Loaded must be False
' while the controls are filled so that most handlers skip writing back. Edits reach the shared
' list only when set-as-default or copy-to clones config into it.
Imports System.IO
Imports System.Drawing.Printing
Friend Class PrintPageConfig_Form
    ''' <summary>
    ''' The layout every handler reads and writes in place. Reload actions replace it with a clone,
    ''' so edits never touch the shared PrintPageConfigs entry it came from.
    ''' </summary>
    Friend Property config As AFTPageConfig


    ''' <summary>Flag to indicate if dialog is done loading</summary>
    Private Loaded As Boolean

#Region "Form Code"

    ''' <summary>
    ''' Also called directly with Nothing arguments after config is replaced. Callers must reset
    ''' Loaded to False first so the combo selections below don't write into config mid-load.
    ''' </summary>
    Private Sub PrintPageConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call SetFonts(Me)
        'now fill combo boxes
        Me.cmbLineCount.BindEnum(GetType(Print_Form.LineCountEnum))
        ' Runs while Loaded is still False, so cmbLineCount_SelectedIndexChanged exits without
        ' touching config.
        Me.cmbLineCount.RENVEVIAListSetSelectedItem(config.LineCount, True)
        Me.cmbDashStyle.BindEnum(GetType(Drawing2D.DashStyle))
        ' Drops the final entry the enum binding added, so that style can't be picked from the
        ' list.
        Me.cmbDashStyle.RENVEVIAList.RemoveAt(cmbDashStyle.RENVEVIAList.Count - 1)
        Me.cmbDashStyle.RENVEVIAListSetSelectedItem(config.LineStyle, True)

        'configure the Page box
        Me.cmbBoxPos.BindEnum(GetType(Print_Form.BoxPositionEnum))
        Me.cmbBoxPos.RENVEVIAListSetSelectedItem(config.BoxPosition, True)
        ' txtMidText_TextChanged has no Loaded check, so this assignment (and the title fallback
        ' when the stored text is empty) is written straight back into config.BoxMiddleText.
        Me.txtMidText.Text = config.BoxMiddleText
        If Me.txtMidText.Text = "" Then
            Me.txtMidText.Text = OutputData.Title
        End If
        ' The ampersand makes the following letter the button's keyboard access key.
        BTN_AppDefaults.Text = AFTAppName & " &Defaults"

        ' Set before the trackbars are assigned, so tbBoxHeight_ValueChanged and
        ' tbLineWidth_Scroll run if the value changes and update their labels and config with the
        ' same value.
        Loaded = True
        tbBoxHeight.Value = config.BoxHeight
        tbLineWidth.Value = config.LineWidth
        cmdColor.BackColor = config.LineColor
        txtMidText.Font = config.BoxFont
        ' Also fires txtImage_TextChanged, which has no Loaded check and copies the path back into
        ' config.ImagePath.
        txtImage.Text = config.ImagePath
        chkStretch.Checked = config.StretchImage
        BottomPanel.Refresh()
        AlignButton()


        ' Hides the copy-from and copy-to menu items for the active window itself, so copying
        ' never targets the same window.
        Select Case FORMMDI.PrimaryWindowActive
            Case PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
                mnuCopyFromGraph.Visible = False
                mnuCopyToGraph.Visible = False
            Case PrimaryWindowEnum.MODEL_DATA_WINDOW
                mnuCopyFromInput.Visible = False
                mnuCopyToInput.Visible = False
            Case PrimaryWindowEnum.OUTPUT_WINDOW
                mnuCopyFromOutput.Visible = False
                mnuCopyToOutput.Visible = False
            Case PrimaryWindowEnum.VISUAL_REPORT_WINDOW
                mnuCopyFromVisualReport.Visible = False
                mnuCopyToVisual.Visible = False
            Case PrimaryWindowEnum.WORKSPACE_WINDOW
                mnuCopyFromWorkspace.Visible = False
                mnuCopyToWorkspace.Visible = False
        End Select

    End Sub
    Friend Property MarginLeft As Integer
    Friend Property MarginRight As Integer


#End Region

#Region "Rectangle Form Code"

    Private Sub cmdColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdColor.Click
        Dim colorDlg As New ColorDialog
        colorDlg.Color = config.LineColor
        If colorDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            cmdColor.BackColor = colorDlg.Color
            config.LineColor = colorDlg.Color
            BottomPanel.Refresh()
            AlignButton()
        End If

    End Sub
    ''' <summary>
    ''' The margin bounds passed to PaintPage become the area left after the 20 pixel border and the
    ''' box height. The full client rectangle serves as the page bounds.
    ''' </summary>
    Private Sub BottomPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles BottomPanel.Paint

        'Get the area bounded to the actual sheet of paper.
        Dim PageSetup As New Printing.PageSettings

        'Get the main rectangle for the box
        Dim pBoundsBox As Rectangle
        ' Any BoxPosition value outside these three cases leaves pBoundsBox as an empty rectangle.
        Select Case config.BoxPosition
            Case Print_Form.BoxPositionEnum.Bottom
                ' The preview keeps a 20 pixel margin on every side and reserves BoxHeight at the
                ' bottom or top. For example, a 300 by 200 panel with height 100 at Top gives Y =
                ' 120 and height 60.
                pBoundsBox = New Rectangle(BottomPanel.ClientRectangle.X + 20, BottomPanel.ClientRectangle.Y + 20, BottomPanel.ClientRectangle.Width - 40, BottomPanel.ClientRectangle.Height - 40 - config.BoxHeight)
            Case Print_Form.BoxPositionEnum.Top
                pBoundsBox = New Rectangle(BottomPanel.ClientRectangle.X + 20, BottomPanel.ClientRectangle.Y + 20 + config.BoxHeight, BottomPanel.ClientRectangle.Width - 40, BottomPanel.ClientRectangle.Height - 40 - config.BoxHeight)
            Case Print_Form.BoxPositionEnum.None
                pBoundsBox = New Rectangle(BottomPanel.ClientRectangle.X + 20, BottomPanel.ClientRectangle.Y + 20, BottomPanel.ClientRectangle.Width - 40, BottomPanel.ClientRectangle.Height - 40)
        End Select

        'Get new PrintPageEventArgs 
        Dim myPrintPageEventArgs As New Printing.PrintPageEventArgs(e.Graphics, pBoundsBox, BottomPanel.ClientRectangle, PageSetup)

        config.PaintPage(myPrintPageEventArgs, 1, 1, 4, 4, 1)


    End Sub
    ''' <summary>
    ''' Centres btnBrowseImg over the right third of the box strip. For example, a 340 wide panel
    ''' with BoxHeight 60 at Bottom gives a strip 100 wide at X 220. If the panel is 200 high, Y is
    ''' 120. Divisions produce Double values, which are rounded when stored into the Integer fields.
    ''' </summary>
    Sub AlignButton()
        'align the select image button to the box space
        Dim boxRect As Rectangle
        boxRect = New Rectangle
        boxRect.Width = (BottomPanel.Width - 40) / 3
        boxRect.Height = config.BoxHeight
        ' Places the strip two thirds of the way across the drawable width, offset by the 20 pixel
        ' left margin.
        boxRect.X = 2 * ((BottomPanel.Width - 40) / 3) + 20
        Select Case config.BoxPosition
            Case Print_Form.BoxPositionEnum.Bottom
                boxRect.Y = BottomPanel.Height - config.BoxHeight - 20
            Case Print_Form.BoxPositionEnum.Top
                boxRect.Y = 20
            ' With no box, Y stays 0, but the button is hidden below anyway.
            Case Print_Form.BoxPositionEnum.None
                'do nothing
        End Select
        ' The button is only offered when a box exists and no image is loaded yet. Removing the
        ' image sets config.Image to Nothing, which brings the button back.
        If config.BoxPosition = Print_Form.BoxPositionEnum.None Or config.Image IsNot Nothing Then
            'don't need button
            btnBrowseImg.Visible = False
        Else
            btnBrowseImg.Visible = True
            btnBrowseImg.Left = boxRect.X + boxRect.Width / 2 - btnBrowseImg.Width / 2
            btnBrowseImg.Top = boxRect.Y + boxRect.Height / 2 - btnBrowseImg.Height / 2
        End If
    End Sub
    Private Sub BottomPanel_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles BottomPanel.Resize
        ' Only queues a repaint at the new client size. AlignButton is not called here.
        Me.BottomPanel.Invalidate()

    End Sub

    Private Sub cmbDashStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDashStyle.SelectedIndexChanged
        ' Skips writes while controls are being filled. Without this check, the reload paths would
        ' overwrite config with the controls' stale selections.
        If Not Loaded Then Exit Sub
        ' Each list entry is an AFTListItem whose Value holds the enum member supplied by
        ' BindEnum.
        config.LineStyle = DirectCast(DirectCast(Me.cmbDashStyle.SelectedItem, AFTListItem).Value, Drawing2D.DashStyle)
        BottomPanel.Refresh()
        AlignButton()
    End Sub

    Private Sub tbLineWidth_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLineWidth.ValueChanged
        If Not Loaded Then Exit Sub
        Me.lblLineWidth.Text = tbLineWidth.Value
        config.LineWidth = tbLineWidth.Value
        BottomPanel.Refresh()
        AlignButton()

    End Sub
    Private Sub cmbLineCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLineCount.SelectedIndexChanged
        If Not Loaded Then Exit Sub
        config.LineCount = DirectCast(DirectCast(Me.cmbLineCount.SelectedItem, AFTListItem).Value, Print_Form.LineCountEnum)
        BottomPanel.Refresh()
        AlignButton()
    End Sub
    ''' <summary>
    ''' Cancel only sets the result. Anything already written into config by the handlers stays in
    ''' config.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.OK
        'you do not have to set data here because pointers pass data back to class
        Me.Close()

    End Sub

    Private Sub cmbBoxPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBoxPos.SelectedIndexChanged
        If Not Loaded Then Exit Sub
        config.BoxPosition = DirectCast(DirectCast(Me.cmbBoxPos.SelectedItem, AFTListItem).Value, Print_Form.BoxPositionEnum)
        BottomPanel.Refresh()
        AlignButton()
    End Sub
    'change the font in the box
    Private Sub cmdFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFont.Click
        Dim floatingFont As New FontDialog
        floatingFont.Font = config.BoxFont
        Dim tempFont As Font = config.BoxFont
        Try
            If floatingFont.ShowDialog = Windows.Forms.DialogResult.OK Then
                config.BoxFont = floatingFont.Font
                BottomPanel.Refresh()
                AlignButton()
                Me.txtMidText.Font = floatingFont.Font
            End If
        Catch ex As Exception
            config.BoxFont = tempFont
            BottomPanel.Refresh()
            AlignButton()
            Me.txtMidText.Font = tempFont
        End Try

    End Sub

    Private Sub tbBoxHeight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBoxHeight.ValueChanged
        If Not Loaded Then Exit Sub
        ' The new height moves both the preview margins and the browse button, so the redraw and
        ' realignment follow the assignment.
        config.BoxHeight = tbBoxHeight.Value
        Me.lblBoxHeight.Text = tbBoxHeight.Value
        BottomPanel.Refresh()
        AlignButton()

    End Sub

    ''' <summary>
    ''' Builds the filter "Images (*.jpg;*.png)|*.jpg;*.png|Bitmaps (*.bmp)|*.bmp|All files
    ''' (*.*)|*.*". The chosen file is only written to txtImage. Its TextChanged handler then stores
    ''' the path in config.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Const jpg As String = "*.jpg;*.png"
        Const bmp As String = "*.bmp"
        Dim FD As OpenFileDialog
        FD = New OpenFileDialog
        FD.FileName = txtImage.Text
        FD.Multiselect = False
        FD.Filter = "Images (" & jpg & ")|" & jpg & "|Bitmaps (" & bmp & ")|" & bmp & "|All files (*.*)|*.*"
        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtImage.Text = FD.FileName
        End If
        ' Redraws even when the dialog is cancelled.
        BottomPanel.Refresh()
        AlignButton()
    End Sub

    ''' <summary>
    ''' No Loaded check, so this also runs during load, on removal and on browse. It is the single
    ''' place the typed or chosen path enters config.
    ''' </summary>
    Private Sub txtImage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtImage.TextChanged
        config.ImagePath = txtImage.Text
        BottomPanel.Refresh()
        AlignButton()
    End Sub

    Private Sub chkStretch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStretch.CheckedChanged
        If Not Loaded Then Exit Sub
        If chkStretch.Checked = True Then
            config.StretchImage = True
        Else
            config.StretchImage = False
        End If
        BottomPanel.Refresh()
        AlignButton()
    End Sub
    ''' <summary>
    ''' No Loaded check, so the load-time assignment and btnResetOC_Click both flow into config
    ''' through this handler.
    ''' </summary>
    Private Sub txtMidText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMidText.TextChanged
        config.BoxMiddleText = txtMidText.Text
        BottomPanel.Refresh()
        AlignButton()
    End Sub

    Private Sub BTN_UserDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UserDefault.Click
        ' Rereads the saved user settings into the shared list, then edits a clone of the active
        ' window's entry so the stored default stays untouched.
        Read_INI_PrintPageConfig()
        config = PrintPageConfigs(FORMMDI.PrimaryWindowActive).Clone()

        Loaded = False
        PrintPageConfig_Load(Nothing, Nothing)
    End Sub

    Private Sub BTN_AppDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_AppDefaults.Click
        ' Resets the shared list to application values, then reloads the dialog from a clone of
        ' the active window's entry, as with user defaults.
        PrintPageConfigsInitialize(True)
        config = PrintPageConfigs(FORMMDI.PrimaryWindowActive).Clone()

        Loaded = False
        PrintPageConfig_Load(Nothing, Nothing)

    End Sub

    Private Sub BTN_SetAsDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SetAsDefault.Click
        ' Stores a clone so later edits in this dialog don't alter the saved default, then
        ' persists the whole list.
        PrintPageConfigs(FORMMDI.PrimaryWindowActive) = config.Clone
        Write_INI_PrintPageConfig()
    End Sub

    ''' <summary>
    ''' Reads a .dat file with the runtime's numbered file I/O. After the read, config is refreshed
    ''' from the active window's entry in the shared list and the controls are reloaded. Read errors
    ''' are reported through ShowMessage, and the dialog keeps its current config.
    ''' </summary>
    Private Sub BTN_LoadControlFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LoadControlFormat.Click
        Dim FD As OpenFileDialog
        FD = New OpenFileDialog

        Err.Clear()
        FD.ShowReadOnly = False
        FD.CheckPathExists = True
        FD.Title = "Recall Print Page Configuration"
        FD.Filter = "Data (*.dat)|*.dat|All (*.*)|*.*"
        FD.FilterIndex = 1
        FD.DefaultExt = "dat"
        FD.FileName = "*.dat"

        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Cursor.Current = Cursors.WaitCursor
                Dim FileName As String
                FileName = FD.FileName

                Dim FN As Integer = FreeFile()

                FileOpen(FN, FileName, OpenMode.Input)
                Try
                    Dim section, sLabel As String
                    Dim indexnum As Integer
                    Dim success As Boolean

                    section = DatabaseObj(1).GetDBSectionHeader(23, False)
                    success = False
                    Dim bc_fromOlderVersion As Boolean = False
                    ' Reads the file heading for the given section and reports through indexnum
                    ' whether configuration data follows.
                    LoadHeadingData(FN, section, indexnum, success, bc_fromOlderVersion)

                    If indexnum > 0 Then
                        PrintPageConfigRead(sLabel)
                    End If
                Finally
                    ' Closes the file number even if reading throws, before the outer Catch
                    ' reports the error.
                    FileClose(FN)
                End Try

                config = PrintPageConfigs(FORMMDI.PrimaryWindowActive).Clone()

                Loaded = False
                PrintPageConfig_Load(Nothing, Nothing)

                Cursor.Current = Cursors.Default

            Catch ex As Exception
                ShowMessage(ex, Me, "")
            End Try


        End If


        ' Runs whether or not a file was chosen. It hides both the load and save buttons once the
        ' complexity level is 100 or more.
        If ComplexityLevel >= 100 Then
            BTN_LoadControlFormat.Visible = False
            BTN_SaveControlFormat.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Writes a heading line, the section header line, then the configuration body. The output uses
    ''' the system default encoding and overwrites the file after a prompt.
    ''' </summary>
    Private Sub BTN_SaveControlFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SaveControlFormat.Click

        Dim FD As SaveFileDialog

        FD = New SaveFileDialog
        FD.OverwritePrompt = True
        FD.CheckPathExists = True
        FD.Title = "Save Print Page Configuration As"
        FD.Filter = "Data (*.dat)|*.dat"
        FD.FilterIndex = 1
        FD.DefaultExt = "dat"
        FD.FileName = "*.dat"

        If FD.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor.Current = Cursors.WaitCursor

            ' Temporarily puts the dialog's settings into the active window's shared entry for the
            ' write. The held copy is restored in the Finally, so saving leaves the shared list as
            ' it was even if writing fails.
            Dim hold As AFTPageConfig = PrintPageConfigs(FORMMDI.PrimaryWindowActive).Clone()
            PrintPageConfigs(FORMMDI.PrimaryWindowActive) = config.Clone

            Dim SW As StreamWriter = Nothing
            Try
                ' Open File
                SW = New StreamWriter(FD.FileName, False, System.Text.Encoding.Default)

                ' Print heading
                SW.WriteLine(AppNameVer & "PrintPageConfig")

                ' Print print page configuration data
                SW.WriteLine(DatabaseObj(1).GetDBSectionHeader(23, False))
                SavePrintPageConfig(SW)
            Finally
                If SW IsNot Nothing Then SW.Close()

                PrintPageConfigs(FORMMDI.PrimaryWindowActive) = hold.Clone
            End Try

            Cursor.Current = Cursors.Default
        End If
    End Sub

    Private Sub btnCopyTo_Click(sender As Object, e As EventArgs) Handles btnCopyTo.Click
        ' Drops the menu just below the button, aligned with its left edge.
        cmCopyTo.Show(sender, 0, CType(sender, Button).Height)
    End Sub
    Private Sub BTNCopyFrom_Click(sender As Object, e As EventArgs) Handles BTNCopyFrom.Click
        cmCopyFrom.Show(sender, 0, CType(sender, Button).Height)
    End Sub
    ''' <summary>
    ''' Replaces config with a clone of the chosen window's stored layout but keeps the current
    ''' orientation and paper size. For example, copying from the graph window while set to
    ''' landscape yields the graph's lines and box, still in landscape.
    ''' </summary>
    Private Sub cmCopyFrom_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmCopyFrom.ItemClicked
        Try
            Dim hLand As Boolean = config.Landscape()
            Dim pPaperKind As PaperKind = config.PaperKind
            Select Case e.ClickedItem.Name
                Case mnuCopyFromGraph.Name
                    config = PrintPageConfigs(4).Clone
                Case mnuCopyFromInput.Name
                    config = PrintPageConfigs(2).Clone
                Case mnuCopyFromOutput.Name
                    config = PrintPageConfigs(3).Clone
                Case mnuCopyFromVisualReport.Name
                    config = PrintPageConfigs(5).Clone
                Case mnuCopyFromWorkspace.Name
                    config = PrintPageConfigs(1).Clone
            End Select
            config.Landscape = hLand
            config.PaperKind = pPaperKind
            ' Reloads the controls from the new config. Loaded is cleared first so the combo
            ' handlers don't write while they are being set.
            Loaded = False
            PrintPageConfig_Load(Nothing, Nothing)


        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Clones config into the chosen window's shared entry, or into all five entries for the All
    ''' item, including the active window's own. Each target keeps its own orientation and paper
    ''' size. Only the in-memory list changes; nothing is written to the settings file here.
    ''' </summary>
    Private Sub cmCopyTo_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmCopyTo.ItemClicked
        Try
            Dim hLand As Boolean
            Dim pPaperKind As PaperKind
            ' Or evaluates both name comparisons, which is harmless here because they have no side
            ' effects.
            If (e.ClickedItem.Name = mnuCopyToAll.Name Or e.ClickedItem.Name = mnuCopyToGraph.Name) Then
                hLand = PrintPageConfigs(4).Landscape
                pPaperKind = PrintPageConfigs(4).PaperKind
                PrintPageConfigs(4) = config.Clone
                PrintPageConfigs(4).Landscape = hLand
                PrintPageConfigs(4).PaperKind = pPaperKind
            End If
            If (e.ClickedItem.Name = mnuCopyToAll.Name Or e.ClickedItem.Name = mnuCopyToInput.Name) Then
                hLand = PrintPageConfigs(2).Landscape
                pPaperKind = PrintPageConfigs(2).PaperKind
                PrintPageConfigs(2) = config.Clone
                PrintPageConfigs(2).Landscape = hLand
                PrintPageConfigs(2).PaperKind = pPaperKind
            End If
            If (e.ClickedItem.Name = mnuCopyToAll.Name Or e.ClickedItem.Name = mnuCopyToOutput.Name) Then
                hLand = PrintPageConfigs(3).Landscape
                pPaperKind = PrintPageConfigs(3).PaperKind
                PrintPageConfigs(3) = config.Clone
                PrintPageConfigs(3).Landscape = hLand
                PrintPageConfigs(3).PaperKind = pPaperKind
            End If

            If (e.ClickedItem.Name = mnuCopyToAll.Name Or e.ClickedItem.Name = mnuCopyToVisual.Name) Then
                hLand = PrintPageConfigs(5).Landscape
                pPaperKind = PrintPageConfigs(5).PaperKind
                PrintPageConfigs(5) = config.Clone
                PrintPageConfigs(5).Landscape = hLand
                PrintPageConfigs(5).PaperKind = pPaperKind
            End If
            If (e.ClickedItem.Name = mnuCopyToAll.Name Or e.ClickedItem.Name = mnuCopyToWorkspace.Name) Then
                hLand = PrintPageConfigs(1).Landscape
                pPaperKind = PrintPageConfigs(1).PaperKind
                PrintPageConfigs(1) = config.Clone
                PrintPageConfigs(1).Landscape = hLand
                PrintPageConfigs(1).PaperKind = pPaperKind
            End If

        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
    End Sub

    Private Sub btnBrowseImg_Click(sender As Object, e As EventArgs) Handles btnBrowseImg.Click
        ' Reuses the browse logic, so the path flows through txtImage into config and the preview
        ' is redrawn.
        btnBrowse_Click(Nothing, Nothing)
    End Sub

    Private Sub btnRemoveImage_Click(sender As Object, e As EventArgs) Handles btnRemoveImage.Click
        ' Clearing the text already stores an empty path through txtImage_TextChanged. The loaded
        ' image is then dropped explicitly, so AlignButton can show the browse button again.
        txtImage.Text = ""
        config.Image = Nothing
        config.ImagePath = ""
        BottomPanel.Refresh()
        AlignButton()
    End Sub
    Private Sub btnResetOC_Click(sender As Object, e As EventArgs) Handles btnResetOC.Click
        ' The TextChanged handler copies the title into config.BoxMiddleText and redraws the
        ' preview.
        txtMidText.Text = OutputData.Title
    End Sub
#End Region


End Class
