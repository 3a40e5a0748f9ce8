' Hosts the Model Data window, which shows the pipe, junction and general input grids and lists in
' tabs by re-parenting controls that belong to FORMInput. Form_Load builds the tabs and one
' junction grid per valid junction type, and RefreshForm refills them whenever WorkspaceChangeFlag
' is set and no edit is in progress. Double-clicking a pipe or junction row selects that object on
' the workspace and opens the spec window with ModelDataEditMode set. The handlers then re-sort
' and refill the grids, keeping the clicked row when it still shows the same object. Right-click
' menus, zoom, mouse-wheel scrolling and selection queries share the grids through ActiveControl
' and RowData, which holds each row's object number.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls

Partial Class ModelData_Form

    Inherits System.Windows.Forms.Form


    Private PipeLossMouseX As Integer
    ''' <summary>
    ''' True only while Form_Load runs, so that RefreshForm does not call ArrangeFormInput on a
    ''' half-built form.
    ''' </summary>
    Private LoadFlag As Boolean
    Private HasFormBeenLoaded As Boolean
    Private mvarJumpToJctIndex As Integer
    Private mvarJumpToPipeIndex As Integer
    Friend PrintFormat As New PrintFormatProps(Me)
    ''' <summary>
    ''' Indexed by junction type: slot i holds the grid for type i, or Nothing for slot 0 and for
    ''' types the application does not support.
    ''' </summary>
    Friend GRDLST_JunctionInput As New List(Of JunctionInputGrid)

    ''' <summary>
    ''' A junction grid that remembers which junction-type slot it fills, so a double-click can
    ''' refill that grid at the clicked row.
    ''' </summary>
    Friend Class JunctionInputGrid
        Inherits RENVEVIAGrid
        Private mvarInputGridIndex As Integer
        Friend Property InputGridIndex() As Integer
            Get
                Return mvarInputGridIndex
            End Get
            Set(ByVal value As Integer)
                mvarInputGridIndex = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Jump targets are zeroed before a spec window opens. A nonzero value afterwards makes the
    ''' double-click handlers refill everything instead of only the clicked grid.
    ''' </summary>
    Friend Property JumpToJctIndex() As Integer
        Get
            Return mvarJumpToJctIndex
        End Get
        Set(ByVal value As Integer)
            mvarJumpToJctIndex = value
        End Set
    End Property
    Friend Property JumpToPipeIndex() As Integer
        Get
            Return mvarJumpToPipeIndex
        End Get
        Set(ByVal value As Integer)
            mvarJumpToPipeIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Refills only when the workspace has changed and no spec-window edit is running. Errors from
    ''' FormInputFillData are swallowed so that print setup and the grid menus are still applied.
    ''' The change flag is cleared whether or not a refill ran.
    ''' </summary>
    Friend Sub RefreshForm()
        If (WorkspaceChangeFlag And Not ModelDataEditMode) Then
            Try
                FormInputFillData()
            Catch ex As Exception

            End Try
            If Not LoadFlag Then ArrangeFormInput()
        End If
        SetupPrintFormatting()
        WorkspaceChangeFlag = False
        AddGridMenu(Controls)
    End Sub
    ''' <summary>
    ''' Walks the control tree recursively, so grids nested in panels and tab pages also get the
    ''' right-click handlers.
    ''' </summary>
    Friend Sub AddGridMenu(ctrls As Control.ControlCollection)
        For Each c As Control In ctrls
            If c.Controls.Count > 0 Then AddGridMenu(c.Controls)
            If TypeOf c Is RENVEVIAGrid Then
                ' Removing each handler before adding it keeps one subscription per grid, even
                ' though RefreshForm calls this on every refresh.
                RemoveHandler c.MouseDown, AddressOf GRDMouseDown
                RemoveHandler CType(c, RENVEVIAGrid).BeforeMouseDown, AddressOf GRDBeforeMouseDown
                AddHandler c.MouseDown, AddressOf GRDMouseDown
                AddHandler CType(c, RENVEVIAGrid).BeforeMouseDown, AddressOf GRDBeforeMouseDown
            End If
        Next
    End Sub
    ''' <summary>
    ''' Making the clicked grid the active control lets mFindObject_Click find it later through
    ''' ActiveControl.
    ''' </summary>
    Private Sub GRDMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me.ActiveControl = sender
        If e.Button = MouseButtons.Right Then
            Dim g As RENVEVIAGrid = CType(sender, RENVEVIAGrid)
            ' Row 0 is the header row, so right-clicks there show no menu.
            If g.MouseRow > 0 Then
                Dim c As Integer = g.Col
                Dim x As Single = e.X
                Dim y As Single = e.Y
                ' Moves the current cell to the clicked one, so menu commands that read Row and
                ' Col act on what was right-clicked.
                g.Col = g.MouseCol
                g.Row = g.MouseRow
                mRightClick.Show(g, x, y)
            End If

        End If

    End Sub
    Private Sub GRDBeforeMouseDown(ByVal sender As Object, ByVal e As BeforeMouseDownEventArgs)

    End Sub
    Private Sub mFindObject_Click(sender As Object, e As EventArgs) Handles mFindObject.Click
        If TypeOf (Me.ActiveControl) Is RENVEVIAGrid Then
            Dim g As RENVEVIAGrid = CType(Me.ActiveControl, RENVEVIAGrid)
            If g.Row = 0 Then Exit Sub
            ' Works on the current cell, which GRDMouseDown moved to the right-clicked cell. A -1
            ' in either part of the result means the cell maps to no object.
            Dim RetVal As Tuple(Of objtypesEnum, Integer) = g.GetObjectTypeAndTag(g.Row, g.Col)
            If RetVal.Item1 = -1 Or RetVal.Item2 = -1 Then Exit Sub
            Output_Form.FindObjectOnWorkspace(RetVal.Item1, RetVal.Item2)

        End If
    End Sub


    Private Sub Form_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyAscii As Integer = eventArgs.KeyCode
        ' Integer-dividing KeyData by &H10000 moves the modifier bits down: Shift gives 1, Control
        ' 2, Alt 4, so Ctrl+Shift gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Dim MsgBoxResult As Boolean

        ' In EXE mode any runtime error in this handler is skipped and execution continues with
        ' the next statement.
        If EXE_Mode Then On Error Resume Next

        ' A key press in this window makes it the primary window if it is not one already.
        If FORMMDI.PrimaryWindowActive = PrimaryWindowEnum.MODEL_DATA_WINDOW Then

        Else
            'Reset back to main display if not already done so
            FORMMDI.ActiveContentChanged(Me)
        End If

        If MsgBoxResult Then
            KeyAscii = 0
            Shift = 0
        End If

        ' F10 in EXE mode reloads the toolbar combos and the last-files list, but only when the
        ' developer table file exists.
        If KeyAscii = System.Windows.Forms.Keys.F10 And EXE_Mode Then
            'CREATE A TITANDEVELOPER DBF FILES IF ENOUGH INFO
            Dim Fpath As String = BuildFilePath("DEVELOPERTITAN.TB", 1, 0)
            If FileExists(Fpath) Then
                FORMMDI.SetupAllToolbarCombos()
                Read_INI_LastFiles()
                Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
        End If

    End Sub

    Public Sub SetupPrintFormatting()
        ' Covers the general, pipe and junction tab sets. It runs again on every RefreshForm so
        ' the print layout follows the current tab contents.
        PrintFormat.Setup(TAB_MDGeneral, TAB_MDPipes, TAB_MDJunctions, Nothing, True)
    End Sub
    ''' <summary>
    ''' Matches on the page's Name and returns Nothing when no page has it. Form_Load uses that
    ''' Nothing to decide whether an optional tab must be created.
    ''' </summary>
    Private Function FindTabPageByName(ByVal tabs As RENVEVIATab, ByVal key As String) As DevExpress.XtraTab.XtraTabPage
        For Each p As DevExpress.XtraTab.XtraTabPage In tabs.TabPages
            If p.Name = key Then Return p
        Next
        Return Nothing
    End Function
    Friend Sub Form_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The icon is made from a copy of the toolbar image, so the copy is disposed once the icon
        ' exists.
        Dim sbm As New System.Drawing.Bitmap(FORMMenus.tb_Window_ModelData.Image)
        AddToolBar(StandaloneBarDockControl1, FORMMenus.tsb_Input)
        Icon = IconFromBitmap(sbm)
        sbm.Dispose()
        tb_ZoomGlobalTrack.EditValue = 100
        Me.SuspendLayout()
        Call SetFonts(Me)
        AFTPanelXpand.SetupPanels(Me.pnlTabs)


        Me.pnlTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTabs.BringToFront()

        ' The three FORMInput grids are initialized under FORMInput's name before they are moved
        ' into this form's tabs.
        Dim vColWidth(1) As Integer
        FORMInput.GRD_PipeInput.InitRENVEVIAGrid(FORMInput.Name, True)
        FORMInput.GRD_PipeLossInput.InitRENVEVIAGrid(FORMInput.Name, True)
        FORMInput.GRD_PipeElevation.InitRENVEVIAGrid(FORMInput.Name, True)
        PrintFormat.PrintReference = True
        PrintFormat.PrintIgnoreEmpty = False
        PrintFormat.PrintSectionNewPage = False
        Try
            SetupPrintFormatting()
        Catch ex As Exception
            ShowMessage(ex, Me, "")
        End Try
        ' LoadFlag blocks layout arrangement during the build. Setting the change flag makes the
        ' first RefreshForm fill every grid.
        LoadFlag = True
        WorkspaceChangeFlag = True 'fill the boxes with data the first time


        With TAB_MDGeneral
            ' These controls belong to FORMInput. Adding them to this form's tab pages moves them
            ' here, and Dock Fill makes each one fill its page.
            .TabPageFromKey("TAB_General").Controls.Add(FORMInput.LST_GeneralInput)
            .TabPageFromKey("TAB_General").BackColor = SystemColors.Control
            FORMInput.LST_GeneralInput.Dock = DockStyle.Fill
            .TabPageFromKey("TAB_Notes").Controls.Add(FORMInput.LST_GeneralNotes)
            .TabPageFromKey("TAB_Notes").BackColor = SystemColors.Control
            FORMInput.LST_GeneralNotes.Dock = DockStyle.Fill


            If GSCEnabled Then
                ' The Goal Seek tab is created only if no page of that name exists, so a repeated
                ' load does not add a duplicate page.
                If FindTabPageByName(TAB_MDGeneral, "TAB_GoalSeekControl") Is Nothing Then
                    Dim NewGsc As New RENVEVIATabPage() With {
                        .Name = "TAB_GoalSeekControl",
                        .Text = "Goal Seek and Control",
                        .Tag = CommonStrings.ToSTR(0),
                        .Padding = New Padding(8)
                    }
                    .TabPages.Add(NewGsc)
                End If
                FindTabPageByName(TAB_MDGeneral, "TAB_GoalSeekControl").Controls.Add(FORMInput.LST_GeneralGSC)
                FindTabPageByName(TAB_MDGeneral, "TAB_GoalSeekControl").BackColor = SystemColors.Control
                FORMInput.LST_GeneralGSC.Dock = DockStyle.Fill
            End If

            ' The Bill of Materials tab appears only when the model preference equals 1, and is
            ' created once in the same way as the Goal Seek tab.
            If MDPref.IncludeBillOfMaterials = 1 Then
                If FindTabPageByName(TAB_MDGeneral, "TAB_BillOfMaterials") Is Nothing Then
                    Dim newBOMTab As New RENVEVIATabPage() With {
                        .Name = "TAB_BillOfMaterials",
                        .Text = "Bill of Materials",
                        .Tag = CommonStrings.ToSTR(0),
                        .Padding = New Padding(8)
                    }
                    .TabPages.Add(newBOMTab)
                End If
                FindTabPageByName(TAB_MDGeneral, "TAB_BillOfMaterials").Controls.Add(FORMInput.LST_BillOfMaterials)
                FindTabPageByName(TAB_MDGeneral, "TAB_BillOfMaterials").BackColor = SystemColors.Control
                FORMInput.LST_BillOfMaterials.Dock = DockStyle.Fill
            End If

        End With
        ' The pipe and junction tab sets stay hidden here; their grids are filled and arranged
        ' later.
        TAB_MDPipes.Visible = False
        With TAB_MDPipes
            .TabPageFromKey("TAB_Pipes").Controls.Add(FORMInput.GRD_PipeInput)
            .TabPageFromKey("TAB_Pipes").BackColor = SystemColors.Control
            FORMInput.GRD_PipeInput.Dock = DockStyle.Fill
            .TabPageFromKey("TAB_FittingsAndLosses").Controls.Add(FORMInput.GRD_PipeLossInput)
            .TabPageFromKey("TAB_FittingsAndLosses").BackColor = SystemColors.Control
            FORMInput.GRD_PipeLossInput.Dock = DockStyle.Fill
            .TabPageFromKey("TAB_PipeDetail").Controls.Add(FORMInput.LST_PipeDetail)
            .TabPageFromKey("TAB_PipeDetail").BackColor = SystemColors.Control
            FORMInput.LST_PipeDetail.Dock = DockStyle.Fill
        End With

        TAB_MDJunctions.Visible = False
        ' Adds exactly one entry per i from 0 to 29, so after the loop list position i matches
        ' junction type i. That is why the grid can be addressed as GRDLST_JunctionInput(i) right
        ' after Add.
        For i As Integer = 0 To 29
            ' Type 0 and unsupported types get a Nothing placeholder, which keeps later indices
            ' aligned. Every loop over this list must skip Nothing.
            If i > 0 And IsJctTypeValidForApp(i) Then
                Dim NewGrd As New JunctionInputGrid
                AddHandler NewGrd.DoubleClick, AddressOf JunctionInputGrid_DoubleClick
                GRDLST_JunctionInput.Add(NewGrd)
                GRDLST_JunctionInput(i).InputGridIndex = i
                GRDLST_JunctionInput(i).Tag = CommonStrings.ToSTR(i)
                GRDLST_JunctionInput(i).InitRENVEVIAGrid(FORMOutput.Name, True)
            Else
                GRDLST_JunctionInput.Add(Nothing)
            End If
        Next

        vColWidth(0) = 15
        vColWidth(1) = 75

        Call SetFormStyles(Me, 0)

        ' Clears the load guard before layout resumes, so later refreshes may arrange the form.
        LoadFlag = False
        Me.ResumeLayout()

    End Sub
    Private Sub GRD_PipeInput_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeInput.DoubleClick

        Dim y As Integer
        Dim Idx As Integer
        Dim Pnum As Integer
        Dim TextNum As Integer


        If EXE_Mode Then On Error Resume Next

        ' Row -1 means no current row, so there is nothing to open.
        If GRD_PipeInput.Row = -1 Then Exit Sub

        With GRD_PipeInput
            y = .Col
            Idx = .MouseRow
            Idx = .Row
            ' RowData holds the pipe number behind the row. Column 0's text is the number shown,
            ' which is later checked to see whether the row still shows the same pipe after
            ' re-sorting.
            Pnum = CInt(.RowData(.Row))
            .Col = 0
            TextNum = CInteger(CStr(.Text), False)
        End With


        ' Rows with no positive pipe number (empty or header-like rows) do nothing.
        If Pnum > 0 Then
            With FORMWorkspace
                .WorkspaceJctIndex = 0
                .WorkspacePipeIndex = Pnum
            End With
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            ' Marks an edit in progress for the life of the spec window, so RefreshForm will not
            ' refill the grids under it.
            ModelDataEditMode = True
            If Not ViewerVersion Then
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormal)
            Else
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageDataReview)
            End If
            ModelDataEditMode = False

            ' The spec window may have changed data that sets the order, so the data is re-sorted
            ' before any refill.
            SortInputDataByTag()

            If (JumpToPipeIndex = 0 And JumpToJctIndex = 0) Then
                ' If the row at Idx still shows the same pipe, only that position is refilled.
                ' Otherwise the sort moved it and the grid is rebuilt from row 0 under a wait
                ' cursor.
                If PipeObj(Pnum).Number = TextNum Then
                    FillMDPipeGrid(Idx)
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    FillMDPipeGrid(0)
                End If
                FillMDNotes()
            Else
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                FillMDPipeGrid(0)
                ' A junction jump also refills the junction grids, transient data and raw data
                ' before the layout is re-arranged.
                If JumpToJctIndex > 0 Then

                    FillMDJctGrid(0, 0)
                    FillMDJctTransient()
                    FillOrHideJctRawData()
                End If
                FillMDNotes()
                ArrangeFormInput()
            End If
            ' Jump targets are cleared after use so the next double-click starts clean.
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            If Not GraphicsChange Then HidePipeHandles(True)
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the pipe-input double-click, driven by the fittings-and-losses grid. It refills
    ''' the pipe grids the same way.
    ''' </summary>
    Private Sub GRD_PipeLossInput_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeLossInput.DoubleClick


        Dim Y As Integer
        Dim Idx As Integer
        Dim Pnum As Integer
        Dim TextNum As Integer

        If EXE_Mode Then On Error Resume Next

        With GRD_PipeLossInput
            Y = .Col
            Idx = .MouseRow
            Idx = .Row
            Pnum = CInt(.RowData(.Row))
            .Col = 0
            TextNum = CInteger(CStr(.Text), False)
        End With


        If Pnum > 0 Then
            With FORMWorkspace
                .WorkspaceJctIndex = 0
                .WorkspacePipeIndex = Pnum
            End With
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            ModelDataEditMode = True
            If Not ViewerVersion Then
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormal)
            Else
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageDataReview)
            End If
            ModelDataEditMode = False
            SortInputDataByTag()

            If (JumpToPipeIndex = 0 And JumpToJctIndex = 0) Then
                If PipeObj(Pnum).Number = TextNum Then
                    FillMDPipeGrid(Idx)
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    FillMDPipeGrid(0)
                End If
                FillMDNotes()
            Else
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                FillMDPipeGrid(0)
                If JumpToJctIndex > 0 Then

                    FillMDJctGrid(0, 0)
                    FillMDJctTransient()
                    FillOrHideJctRawData()
                End If
                FillMDNotes()
                ArrangeFormInput()
            End If
            JumpToPipeIndex = 0
            JumpToJctIndex = 0
            If Not GraphicsChange Then HidePipeHandles(True)
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    Private Sub LST_GeneralGSC_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_GeneralGSC.SelectedIndexChanged

        ' Changes made while hidden are ignored. When visible, any pending undo action is cleared
        ' and the edit menus are brought up to date.
        If Visible Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            UpdateEditMenus()
        End If
        Exit Sub
    End Sub
    Private Sub LST_GeneralInput_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_GeneralInput.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Clears the whole selection when focus leaves, but only while Model Data is the primary
    ''' window. SelectedIndex alone does not clear a multi-selection, hence the loop.
    ''' </summary>
    Private Sub LST_GeneralInput_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_GeneralInput.Leave

        Dim I As Integer

        If FORMMDI.PrimaryWindowActive <> PrimaryWindowEnum.MODEL_DATA_WINDOW Then Exit Sub
        LST_GeneralInput.SelectedIndex = -1
        For I = 0 To LST_GeneralInput.Items.Count - 1
            LST_GeneralInput.SetSelected(I, False)
        Next I
    End Sub

    Private Sub LST_GeneralNotes_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_GeneralNotes.SelectedIndexChanged

        If Visible Then
            FORMWorkspace.UndoFlag = editEnum.EditNone
            UpdateEditMenus()
        End If
        Exit Sub
    End Sub

    Private Sub TAB_MDJunctions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If EXE_Mode Then On Error Resume Next

        SetJctGridToTab(2)

    End Sub
    Private Sub TAB_MDPipes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If EXE_Mode Then On Error Resume Next

        SetPipeGridToTab(2)

    End Sub
    Private Sub TAB_MDGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If EXE_Mode Then On Error Resume Next

        SetGeneralToTab(2)

    End Sub
    ''' <summary>
    ''' Junction counterpart of the pipe double-click. It refills the grid of this junction type at
    ''' the clicked row when the row still shows the same junction.
    ''' </summary>
    Private Sub JunctionInputGrid_DoubleClick(sender As Object, e As EventArgs)
        Dim y As Integer
        Dim Idx As Integer
        Dim Jnum As Integer
        Dim gIdx As Integer
        Dim TextNum As Integer
        Dim jg As JunctionInputGrid = CType(sender, JunctionInputGrid)


        If EXE_Mode Then On Error Resume Next

        With jg
            y = .Col
            Idx = .MouseRow
            Idx = .Row
            Jnum = CInt(.RowData(.Row))
            ' The grid's type slot is captured so FillMDJctGrid can refill just this grid, at row
            ' Idx.
            gIdx = .InputGridIndex
            .Col = 0

            TextNum = CInteger(CStr(.Text), False)
        End With


        If Jnum > 0 Then
            With FORMWorkspace
                .WorkspaceJctIndex = Jnum
                .WorkspacePipeIndex = 0
            End With
            FORMInput.JumpToJctIndex = 0
            FORMInput.JumpToPipeIndex = 0
            ModelDataEditMode = True
            ' The scroll position is saved before the spec window opens and restored after the
            ' refill, so the view does not jump back to the top.
            Dim CurScroll As Point = CType(jg, C1.Win.C1FlexGrid.Util.BaseControls.ScrollableControl).ScrollPosition


            If Not ViewerVersion Then
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormal)
            Else
                OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageDataReview)
            End If


            ModelDataEditMode = False
            SortInputDataByTag()
            If FORMInput.JumpToPipeIndex = 0 And FORMInput.JumpToJctIndex = 0 Then
                If JctObj(Jnum).Number = TextNum Then
                    FillMDJctGrid(gIdx, Idx)
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    FillMDJctGrid(0, 0)
                End If
                FillMDNotes()
            Else
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' A pipe jump also refills the pipe grid. The junction grids are always refilled
                ' on this path.
                If JumpToPipeIndex > 0 Then
                    FillMDPipeGrid(0)
                End If
                FillMDJctGrid(0, 0)
                FillMDJctTransient()
                FillOrHideJctRawData()
                FillMDNotes()
                ArrangeFormInput()
            End If
            CType(jg, C1.Win.C1FlexGrid.Util.BaseControls.ScrollableControl).ScrollPosition = CurScroll
            FORMInput.JumpToPipeIndex = 0
            FORMInput.JumpToJctIndex = 0
            If Not GraphicsChange Then HidePipeHandles(True)
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Layout is re-arranged only while visible. Errors from panel expansion are ignored so that a
    ''' resize never fails.
    ''' </summary>
    Private Sub InputForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.Visible Then
            ArrangeFormInput()
        End If
        lbltop.Visible = False
        lblmid.Left = 1
        lblmid.Width = Me.Width - 2
        Try
            AFTPanelXpand.ExpandAllPanels(pnlTabs, False)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Toggles the headers of all three panels together, using P1's current state as the guide.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        If P1.HasHeader Then
            P1.HasHeader = False
            P3.HasHeader = False
            P2.HasHeader = False
        Else
            P1.HasHeader = True
            P3.HasHeader = True
            P2.HasHeader = True
        End If

    End Sub
    Private Sub RepositoryItemZoomTrackBar1_ButtonPressed(sender As Object, e As ButtonPressedEventArgs) Handles RepositoryItemZoomTrackBar1.ButtonPressed
        ' Rounds the zoom down to a multiple of 10, for example 137 becomes 130.
        tb_ZoomGlobalTrack.EditValue -= tb_ZoomGlobalTrack.EditValue Mod 10
    End Sub
    Friend Sub tb_ZoomGlobalTrack_ValueChanged(sender As Object, e As EventArgs) Handles RepositoryItemZoomTrackBar1.ValueChanged
        Dim vValue As Integer = 3
        ' Scales the 8.25-point base font by the zoom percentage, for example 150 gives 12.375
        ' points. The same size is applied to the form's controls and to the print font.
        Output_Form.SetFontsize(Me, CSng((tb_ZoomGlobalTrack.EditValue / 100) * 8.25), vValue)
        PrintFormat.Font = New Font(PrintFormat.Font.FontFamily, CSng((tb_ZoomGlobalTrack.EditValue / 100) * 8.25))
        tb_Zoom100.Caption = Format(tb_ZoomGlobalTrack.EditValue, "0") + "%"
    End Sub

    Friend Property ActiveControlLast As Control 'Used to store the active control for the Specifications form.
    ''' <summary>
    ''' This runs when the form's active control changes. The control is recorded so the
    ''' Specifications form can see what was last active.
    ''' </summary>
    Protected Overrides Sub UpdateDefaultButton()
        MyBase.UpdateDefaultButton()
        ActiveControlLast = Me.ActiveControl
    End Sub
    Private Sub BTN_AlertText_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BTN_AlertText.ItemClick
        FORMMDI.BTN_AlertText_Click(sender, e)
    End Sub
    Private Sub tb_Zoom100_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tb_Zoom100.ItemClick
        tb_ZoomGlobalTrack.EditValue = 100
        ' The handler is called directly after resetting to 100, so fonts and the caption are
        ' reset even if no change event fires.
        tb_ZoomGlobalTrack_ValueChanged(Nothing, Nothing)
    End Sub
    Private Sub AftLabelPoweredBy1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles AftLabelPoweredBy1.ItemClick
        Process.Start("https://www.vendor.example/products/solver")
    End Sub
    ''' <summary>
    ''' Scrolls five rows per wheel step. It moves up only when TopRow is at least 1, and down only
    ''' while the last visible row is above the row count. The next three handlers apply the same
    ''' rule to their grids.
    ''' </summary>
    Private Sub GRD_ForcePairs_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_ForcePairs.MouseWheel
        With GRD_ForcePairs
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Sub GRD_PipeElevation_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PipeElevation.MouseWheel
        With GRD_PipeElevation
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Sub GRD_PipeInput_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PipeInput.MouseWheel
        With GRD_PipeInput
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    Private Sub GRD_PipeLossInput_MouseWheel(sender As Object, e As MouseEventArgs) Handles GRD_PipeLossInput.MouseWheel
        With GRD_PipeLossInput
            If e.Delta > 0 And .TopRow >= 1 Then
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                .TopRow += 5
            End If
        End With
    End Sub
    ''' <summary>
    ''' Starts at row 1 to skip the header. Selected rows without a positive pipe number are left
    ''' out, so an empty selection returns an empty list.
    ''' </summary>
    Friend Function GetListOfSelectedPipeIndices() As List(Of Integer)
        Dim Idx As New List(Of Integer)
        For i As Integer = 1 To GRD_PipeInput.Rows - 1
            If GRD_PipeInput.RowSelected(i) Then
                Dim p As Integer = CInt(GRD_PipeInput.RowData(i))
                If p > 0 Then Idx.Add((p))
            End If
        Next
        Return Idx
    End Function
    ''' <summary>
    ''' Collects selected junction numbers from every junction grid in list order, skipping the
    ''' Nothing placeholders and each grid's header row.
    ''' </summary>
    Friend Function GetListOfSelectedJunctionIndices() As List(Of Integer)
        Dim Idx As New List(Of Integer)
        For Each g As JunctionInputGrid In GRDLST_JunctionInput
            If g Is Nothing Then Continue For
            For i As Integer = 1 To g.Rows - 1
                If g.RowSelected(i) Then
                    Dim j As Integer = CInt(g.RowData(i))
                    If j > 0 Then Idx.Add((j))
                End If
            Next
        Next
        Return Idx
    End Function
End Class
