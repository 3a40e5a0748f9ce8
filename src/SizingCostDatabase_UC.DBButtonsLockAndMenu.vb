Option Compare Text

Imports RENVEVIA.RTF
Imports Arrow.Library
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D
Imports Arrow.Pump_Data
Imports PressureUnit = RENVEVIA.RTF.ReportTextFormatter.PressureUnit
Imports Arrow.TableRTF


Partial Friend Class SizingCostDatabase_UC
    Inherits UserControl

#Region "Add/Manage Databases"
    Private Sub BTN_AddCBD_Click(sender As Object, e As EventArgs) Handles BTN_AddCDB.Click
        CostDBCreate()
        ' Restarting the count gives a full flash cycle, and the grids are rebuilt for the current
        ' tab so a new library shows as a column.
        FlashTicks = 0
        TIM_Flash.Start()
        Setup_Grids(Me.selectedTab)
    End Sub

    Private Sub BTN_AddEDB_Click(sender As Object, e As EventArgs) Handles BTN_AddEDB.Click
        Dim EnergyCostForm As New DBCreate_EnergyCost_Form
        EnergyCostForm.ShowDialog(Me)
        EnergyCostForm.Dispose()
        FlashTicks = 0
        TIM_Flash.Start()
        Setup_Grids(Me.selectedTab)
    End Sub

    Private Sub BTN_DBManager_Click(sender As Object, e As EventArgs) Handles BTN_DBManager.Click
        FORMMDI.MNU_DatabaseLibraryManager()
        FlashTicks = 0
        TIM_Flash.Start()
        Setup_Grids(Me.selectedTab)
    End Sub

#End Region

#Region "User Control Flashing Code"
    Private Sub TIM_Flash_Tick(sender As Object, e As EventArgs) Handles TIM_Flash.Tick
        ' When both buttons flash, the CDB phase is forced to match the EDB phase before either
        ' toggles.
        If FlashCDBs = True And FlashEDBs = True Then
            'both CDBs and EDBs are flashing
            If FlashStateCDB <> FlashStateEDB Then
                'stop/start state of CDBs match EDBs so that they continue to flash together
                'if they flash 180 degrees out of phase with each other, the unwary user can thing that no flashing is occuring
                FlashStateCDB = FlashStateEDB
            End If
        End If
        'flash control state is toggled to keep them 180 degrees out of phase
        If FlashCDBs = True Then
            If FlashStateCDB = True Then
                BTN_AddCDB.BackColor = Color.AntiqueWhite
                FlashStateCDB = False
            Else
                BTN_AddCDB.BackColor = SystemColors.Control
                FlashStateCDB = True
            End If
        Else
            'flasing for this control is complete, ensure that back of control is set to normal backcolor
            BTN_AddCDB.BackColor = SystemColors.Control
        End If

        If FlashEDBs = True Then
            If FlashStateEDB = True Then
                BTN_AddEDB.BackColor = Color.AntiqueWhite
                FlashStateEDB = False
            Else
                BTN_AddEDB.BackColor = SystemColors.Control
                FlashStateEDB = True
            End If
        Else
            'flasing for this control is complete, ensure that back of control is set to normal backcolor
            BTN_AddEDB.BackColor = SystemColors.Control
        End If
        FlashTicks += 1
        ' On the 21st tick after a reset both buttons return to the normal color. Later ticks
        ' leave them there because the flags are now cleared.
        If FlashTicks > 20 Then
            BTN_AddCDB.BackColor = SystemColors.Control
            BTN_AddEDB.BackColor = SystemColors.Control
            FlashCDBs = False
            FlashEDBs = False
        End If
    End Sub


#End Region

#Region "Pipe Paramter Grid Collapsing Panel"
    Private Sub SPL_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SPL.SplitterMoved
        'working with the collapsing panel for ALL pipes

        'check that splitter was moved with a click
        If pnlClickFlag = False Then
            ' The position is remembered only while pnlClickFlag is False, so moves made with the
            ' flag set leave the saved position alone.
            previousSplitterPosition = SPL.SplitPosition
        End If
    End Sub


#End Region

#Region "Object Lock Handling Code"


    Private Sub CHK_Lock_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_Lock.CheckedChanged
        ' The sizing panel gets the new lock state before SetOptControlStatus refreshes the
        ' controls that depend on it.
        FORMSizingPanel.SetLockStatus(OptControlLockType.CostDB, CHK_Lock.Checked)
        If CHK_Lock.Checked Then
            CHK_Lock.Image = My.Resources.Sizing_16x16_Locked
            CHK_Lock.BackColor = System.Windows.Forms.ControlPaint.Light(SystemColors.Info)
        Else
            CHK_Lock.Image = My.Resources.Sizing_16x16_Unlocked
            CHK_Lock.BackColor = SystemColors.ControlLight
        End If
        SetOptControlStatus()
    End Sub

    Private Sub ShowLockNearMouse(ByVal grid As gridTypeEnum)

        'set the delay that the locl icon is visible, the lock delay max should generate the desired value of milliseconds
        'when multiplied by the #ms of the visual basic timer control
        LockShowDelay = 20

        'ensure that the picture is correct
        PIC_LockMouseIcon.Image = My.Resources.Sizing_16x16_Locked

        If grid = gridTypeEnum.Assign Then
            ' The icon is moved into the grid that was clicked, so the stored mouse coordinates
            ' for that grid are grid-relative.
            GRD_DBAssignments.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(MouseX_Assign, MouseY_Assign)
        ElseIf grid = gridTypeEnum.Modify Then
            GRD_DBModify.Controls.Add(PIC_LockMouseIcon)
            PIC_LockMouseIcon.Location = New Point(MouseX_Mod, MouseY_Mod)
        End If

        'set the icon visible and start the timer used to flash the lock icon
        PIC_LockMouseIcon.Visible = True
        TIM_ShowLock.Start()

    End Sub

    Private Sub HideLockNearMouse()
        'called by the timer event function when the display count near the mouse is out
        'make the icon invisible
        PIC_LockMouseIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Alpha is Floor(LockShowDelay / LockDelayMax * 255), set before the decrement. With both at
    ''' 20 the ticks give 255, 242, … and last 12 (1/20*255 = 12.75); the icon is hidden once the
    ''' count reaches 0, so it fades over 20 ticks.
    ''' </summary>
    Private Sub timer_tick() Handles TIM_ShowLock.Tick
        'this timer is started when an item near the mouse location needs to be flashed
        'it ramps from solid to invisible and then quits increasing the visibility


        'ensure that the picture is correct, do this rather than resetting the transparency adjust because someone might click on the lock
        'and we would want them to still see it
        PIC_LockMouseIcon.Image = GetTranslucentImageFromBitmap(My.Resources.Sizing_16x16_Locked, CInt(Math.Floor(LockShowDelay / LockDelayMax * 255)))

        LockShowDelay -= 1
        If LockShowDelay = 0 Then
            TIM_ShowLock.Stop()
            HideLockNearMouse()
        End If

    End Sub

    Friend Sub LockStatusChanged()
        SetOptControlStatus()
    End Sub
#End Region

#Region "Context Menu Setup"

    Friend Sub SetupMenu(ByVal col As Integer)

        'build menu items for assigning a cost DB to all pipes or unassign items on all pipes


        'clear the menu
        MNU_SizingCDBOptions.Items.Clear()

        'find location for clicking
        Dim dLocation = New Point(GRD_DBAssignments.GetCellRect(1, col).X, GRD_DBAssignments.GetCellRect(1, col).Y + GRD_DBAssignments.GetCellRect(1, col).Height)

        'find selected column, for the selected tab, populate a menu that allows the user to select all on
        'make an entry for each DB type
        Select Case col
            Case 2
                'cdb  All  group

                'create menu items
                Dim itemA As New ToolStripMenuItem
                itemA.Text = "Select 'All Cost Libraries' on All Pipes"
                ' Index -1 marks the 'All' column and is only ever paired with flag 1.
                itemA.Tag = 1 & "|" & "-1"
                AddHandler itemA.Click, AddressOf MenuClick
                MNU_SizingCDBOptions.Items.Add(itemA)

                'show the menu
                MNU_SizingCDBOptions.Show(GRD_DBAssignments, dLocation)
            Case Else
                'individual cdb

                Dim itemA As New ToolStripMenuItem
                ' Grid column col holds CostDBs(col - 4): column 4 is the first cost library,
                ' column 2 is the 'All' group and column 3 is the 'Selected' radio.
                itemA.Text = "Select '" & CostDBs(col - 3 - 1) & "' on All Pipes"
                ' The tag is "flag|index": flag 1 selects and 0 deselects, and index -1 means
                ' every library.
                itemA.Tag = 1 & "|" & col - 3 - 1
                AddHandler itemA.Click, AddressOf MenuClick

                Dim itemB As New ToolStripMenuItem
                itemB.Text = "Deselect '" & CostDBs(col - 3 - 1) & "' on All Pipes"
                itemB.Tag = 0 & "|" & col - 3 - 1
                AddHandler itemB.Click, AddressOf MenuClick


                'add the menu items
                MNU_SizingCDBOptions.Items.Add(itemA)
                MNU_SizingCDBOptions.Items.Add(itemB)

                'show the menu
                MNU_SizingCDBOptions.Show(GRD_DBAssignments, dLocation)

        End Select

    End Sub

    Private Sub MenuClick(ByVal s As Object, ByVal e As EventArgs)
        Dim menuItem As ToolStripMenuItem = CType(s, ToolStripMenuItem)

        'retrieve the tag for further processing
        Dim onOffFlag As Integer = CInt(menuItem.Tag.split("|")(0))
        ' MenuClick relies on the "flag|index" tag built in SetupMenu, so both sides must change
        ' together.
        Dim menuVal As Integer = CInt(menuItem.Tag.split("|")(1))

        Select Case onOffFlag
            Case 0
                'deselect
                Dim switchFlag As Boolean
                ' A deselect tag always carries an index of 0 or more, so the 'All' column has no
                ' deselect path.
                If menuVal >= 0 Then
                    'all 'menuVal' column
                    For r = 2 To GRD_DBAssignments.Rows - 1
                        If GRD_DBAssignments.RowData(r) = dbGRDAssignPipeRowTypeEnum.rowRangeSet Then
                            'range set, change all others
                            switchFlag = True
                        ElseIf GRD_DBAssignments.RowData(r) = dbGRDAssignPipeRowTypeEnum.rowPipe Then
                            'set actual pipes only
                            switchFlag = False
                        Else
                            'nothing else should happen if the rowData does not match either of the set or pipe types
                            Continue For
                        End If
                        GRD_DBAssignments.SetCellCheck(r, menuVal + 3 + 1, CheckEnum.Unchecked)
                        ' switchFlag is True only for range-set rows, so the change reaches the
                        ' whole set rather than a single pipe.
                        UpdateObjectField(dbChangeType.dbAssignCDBUncheckSingle, r, menuVal + 3 + 1, "", switchFlag, CostDBs(menuVal), menuVal)
                        ' Once any library is cleared the row can no longer be 'All', so the radio
                        ' moves to 'Selected'.
                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Unchecked, r, 2)
                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Checked, r, 3)
                        CheckForInvalidCDBSelectionByRow(r)
                    Next
                End If
            Case 1
                'selct
                For r = 2 To GRD_DBAssignments.Rows - 1
                    Dim switchFlag As Boolean
                    Dim pipeIndex As Integer
                    If GRD_DBAssignments.RowData(r) = dbGRDAssignPipeRowTypeEnum.rowRangeSet Then
                        'range set row
                        switchFlag = True
                        'set the pipe index to something
                        pipeIndex = r - 2
                    ElseIf GRD_DBAssignments.RowData(r) = dbGRDAssignPipeRowTypeEnum.rowPipe Then
                        'pipe only row
                        switchFlag = False
                        'pipe index is stored in column 0 of this row
                        pipeIndex = GetGridCellDataInteger(GRD_DBAssignments, r, 0)
                    Else
                        'nothing else should happen if the rowData does not match either of the set or pipe types
                        Continue For
                    End If

                    If menuVal >= 0 Then
                        'a specific cost DB
                        UpdateObjectField(dbChangeType.dbAssignCBDCheckSingle, r, menuVal + 3 + 1, "", switchFlag, CostDBs(menuVal), menuVal)
                        ' The row's checkboxes are reloaded from the updated object before the
                        ' scan below reads them.
                        LoadAssignGridCDBCheckBoxesByRow(pipeIndex, r, True, switchFlag)
                        'determine what should be done to the other check boxes
                        Dim maxCheck As Boolean = True
                        ' With no cost libraries this loop does not run, maxCheck stays True and
                        ' the row is switched to 'All'.
                        For c = 4 To 3 + CostDBs.Count
                            If GRD_DBAssignments.GetCellCheck(r, c) <> CheckEnum.Checked Then
                                maxCheck = False
                            End If
                        Next
                        ' Checking the last remaining library turns the row into the 'All' group
                        ' instead of a full 'Selected' list.
                        If maxCheck = True Then
                            'all CDBs checked
                            UpdateObjectField(dbChangeType.dbAssignCBDAll, r, 2, "", switchFlag, "", 0)
                            'if this is a set of pipes, need to have ALL be the same
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Checked, r, 2)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Unchecked, r, 3)
                        Else
                            'not all CDBs checked, update the col=2 cbd group
                            UpdateObjectField(dbChangeType.dbAssignCBDSelected, r, 2, "", switchFlag, "", 0)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Unchecked, r, 2)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Checked, r, 3)
                        End If
                    Else
                        'check all
                        UpdateObjectField(dbChangeType.dbAssignCBDAll, r, 2, "", switchFlag, "", 0)
                        For c = 4 To 3 + CostDBs.Count
                            GRD_DBAssignments.SetCellCheck(r, c, CheckEnum.Checked)
                        Next
                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Checked, r, 2)
                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.Unchecked, r, 3)
                        CheckForInvalidCDBSelectionByRow(r)
                    End If

                Next


        End Select


    End Sub

#End Region

End Class
