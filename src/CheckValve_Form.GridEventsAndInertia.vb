Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form

    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

#Region "COMMON CONTROL EVENTS AND FORM METHODS"

#Region "MULTIPLIER SPREADSHEET CONTROL EVENTS"

    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^

    End Sub


    Private Sub GRD_LossMultiplier_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        If e.Button = MouseButtons.Right Then
            ' mEditGrid is shared with the transient grids. Only this grid hides the mAddTime
            ' item; the transient handlers make it and mCvVsTime visible again.
            mAddTime.Visible = False
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            ' Cancelling stops the grid from acting on the right-click itself, so only the menu
            ' responds.
            e.Cancel = True
        Else
            '^ DO NOTHING FOR NOW  
        End If

    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        If e.Modifiers = System.Windows.Forms.Keys.Control And e.KeyCode = System.Windows.Forms.Keys.V Then
            ' Focus moves off the grid before pasting, so the cell editor is no longer open while
            ' SpecWindowPasteMultipliers writes the cells.
            BTN_EditLossGrid.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the editor's own context menu, so a right-click inside an open cell shows the same
    ''' grid menu as a right-click on the grid.
    ''' </summary>
    Private Sub GRD_LossMultiplier_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        GRD_LossMultiplier.Editor.ContextMenuStrip = mEditGrid

    End Sub

    ''' <summary>
    ''' Blank cells pass. Any other text must be numeric, and columns 1 to 3 also go through a
    ''' magnitude check. A failure keeps the editor open.
    ''' </summary>
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^

        'Call grid data containing Control
        With GRD_LossMultiplier

            'Check for blank cell post-edit
            Dim ErrorsFound As Boolean
            Dim ErrorString As String

            If String.IsNullOrEmpty(.EditText) Then
                'Blank cells are permitted in this grid.

            ElseIf Not IsNumeric(.EditText) Then
                '^ Prepare error message
                ErrorString = "Only real numbers are allowed."
                ErrorString = ErrorString & " Please enter a new value."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                ' Cancelling keeps the editor open on the rejected text, and the cell keeps its
                ' previous value.
                e.Cancel = True
                Exit Sub

            Else
                'CHECK ALL AFTER EDITS
                ErrorsFound = False

                'Mirror updated cell in TextBox (for text only, not Commnumbers.CheckParameterMagnitude)
                TXT_Check.Text = .EditText

                ' CheckParameterMagnitude works on a text box, so the edit text is mirrored into
                ' TXT_Check before the check. Column 0 and columns past 3 are only checked for
                ' being numeric.
                Select Case e.Col

                    Case 1

                        Call CommonControls.CheckParameterMagnitude(TXT_Check, "Diameter", 0, 0, 0, 2, ErrorsFound)

                    Case 2

                        Call CommonControls.CheckParameterMagnitude(TXT_Check, "Multiplier", 0, 0, 0, 2, ErrorsFound)

                    Case 3

                        If (CBool(OPT_Loss_Cv.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked)) Then
                            ' Column 3 is range-checked only under the Cv, Kv constant or K
                            ' constant loss options. The parameter name passed is the column's
                            ' header text, so the check follows whatever caption that column
                            ' carries.
                            Call CommonControls.CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0, 0, 0, 2, ErrorsFound)
                        End If

                End Select

                ' ErrorsFound starts False, and only the magnitude check above can set it.
                If ErrorsFound Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            'CHECK PASSED (OK)    
            e.Cancel = False
        End With

    End Sub

#End Region

#Region "CONSTANTS SPREADSHEET CONTROL EVENTS"
    Private Sub GRD_Constants_ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs) Handles GRD_Constants.ValidateEdit
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^

        Dim Index As Integer
        Dim Category As Integer
        Dim uaa As Single

        ' Rows 0 to 3 list the constant names. Edits there are accepted with no numeric check at
        ' all.
        With GRD_Constants

            'Return from subroutine if the row is for listing constant names
            If (e.Row < 4) Then Exit Sub

            'Check for blank cell post-edit
            Dim ErrorString As String

            If String.IsNullOrEmpty(.EditText) Then
                ' Unlike the other grids, an emptied constant is stored as 0, so these cells never
                ' stay blank.
                .EditText = "0"

            ElseIf Not IsNumeric(.EditText) Then
                '^ Prepare error message
                ErrorString = "Only real numbers are allowed for constants."
                ErrorString = ErrorString & " Please enter a new constant."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                e.Cancel = True
                Exit Sub

            End If

            'Convert ROW data to constant Index
            Index = CInt(.RowData(e.Row))

            'Convert index into category
            Category = CInt(Int(Index / 100))

            e.Cancel = False
        End With

    End Sub
#End Region

#End Region

#Region "SPECIAL WINDOW EVENTS"

    '------------------------------------------------------------------------------------------------
    '   SPECIAL WINDOWS -- SPECIAL WINDOWS -- SPECIAL WINDOWS -- SPECIAL WINDOWS -- SPECIAL WINDOWS
    '------------------------------------------------------------------------------------------------

#Region "OPENING TRANSIENT"
    Private Sub GRD_TransientData_OpeningTransient_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_TransientData_OpeningTransient.BeforeEdit
        '^
        '^ Purpose:
        '^    Handles the editing of cells in the spreadsheet associated with the input of transient data.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        '^ Handles: 
        '^    ....
        '^
        If e.Col < 1 Then
            ' Column 0 can never be edited; editing is allowed only from column 1 onward.
            e.Cancel = True
        Else
            '^ DO NOTHING FOR NOW  
        End If

    End Sub
    Private Sub GRD_TransientData_ClosingTransient_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        '^
        '^ Purpose:
        '^    Handles the editing of cells in the spreadsheet associated with the input of transient data.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        '^ Handles: 
        '^    ....
        '^
        If e.Col < 1 Then
            ' Column 0 can never be edited; editing is allowed only from column 1 onward.
            e.Cancel = True
        Else
            '^ DO NOTHING FOR NOW  
        End If

    End Sub


    Private Sub GRD_TransientData_OpeningTransient_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs) Handles GRD_TransientData_OpeningTransient.KeyDownEdit
        '^
        '^ Purpose:
        '^    Enables copy and paste multiplers on grid
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        '^ Handles: 
        '^    ....
        '^

        If e.Modifiers = System.Windows.Forms.Keys.Control And e.KeyCode = System.Windows.Forms.Keys.V Then
            ' Focus moves off the grid first, so the cell editor is no longer open while the paste
            ' writes the cells.
            BTN_EditTransGrid_OpeningTransient.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(GRD_TransientData_OpeningTransient, False)
        End If

    End Sub
    Private Sub GRD_TransientData_ClosingTransient_KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs)
        '^
        '^ Purpose:
        '^    Enables copy and paste multiplers on grid
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        '^ Handles: 
        '^    ....
        '^

        If e.Modifiers = System.Windows.Forms.Keys.Control And e.KeyCode = System.Windows.Forms.Keys.V Then
            ' Focus moves off the grid first, so the cell editor is no longer open while the paste
            ' writes the cells.
            BTN_EditTransGrid_ClosingTransient.Focus()
            Junction_Mod.SpecWindowPasteMultipliers(GRD_TransientData_ClosingTransient, False)
        End If

    End Sub

    Private Sub GRD_TransientData_OpeningTransient_ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs) Handles GRD_TransientData_OpeningTransient.ValidateEdit
        '^
        '^ Purpose:
        '^    Validates numerics in the spreadsheet associated with the input of trasient data.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^ 

        Dim Magnitude As Single
        Dim ErrorString As String

        'Call grid data containing Control
        With GRD_TransientData_OpeningTransient
            ' Blank cells pass. Other text only has to be numeric; this grid has no range check.
            If String.IsNullOrEmpty(.EditText) Then
                'Blank cells are permitted in this grid.

            ElseIf Not IsNumeric(.EditText) Then
                '^ Prepare error message
                ErrorString = "Only real numbers are allowed."
                ErrorString = ErrorString & " Please enter a new value."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                e.Cancel = True
                Exit Sub

            End If

            'CHECK PASSED (OK)    
            e.Cancel = False
        End With

    End Sub
    Private Sub GRD_TransientData_ClosingTransient_ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs)
        '^
        '^ Purpose:
        '^    Validates numerics in the spreadsheet associated with the input of transient data.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^ 

        Dim Magnitude As Single
        Dim ErrorString As String

        'Call grid data containing Control
        With GRD_TransientData_ClosingTransient
            ' Blank cells pass. Other text only has to be numeric; this grid has no range check.
            If String.IsNullOrEmpty(.EditText) Then
                'Blank cells are permitted in this grid.

            ElseIf Not IsNumeric(.EditText) Then
                '^ Prepare error message
                ErrorString = "Only real numbers are allowed."
                ErrorString = ErrorString & " Please enter a new value."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                e.Cancel = True
                Exit Sub

            End If

            'CHECK PASSED (OK)    
            e.Cancel = False
        End With

    End Sub

    ''' <summary>
    ''' Right-clicking either the caption label or the number label shows the same tooltip, and both
    ''' read the pipe number from LBL_ConnectedPipe_Downstream.
    ''' </summary>
    Private Sub LBL_DownstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If e.Button = MouseButtons.Right Then
            With LBL_ConnectedPipe_Downstream
                Try
                    ' CInt throws on blank or non-numeric text, such as when no pipe number is
                    ' shown. The empty Catch then skips the tooltip without a message.
                    Dim PipeIndex As Integer = CInt(.Text)
                    ' The tooltip stays up only while the right button is held; the matching
                    ' MouseUp handler hides it.
                    Call Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, PipeIndex, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

                Catch ex As Exception
                End Try
            End With
        End If

    End Sub
    Private Sub LBL_DownstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If (e.Button = MouseButtons.Right) Then
            Call Workspace_Mod.globalToolTip.Hide()
        End If

    End Sub
    Private Sub LBL_UpstreamPipe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If e.Button = MouseButtons.Right Then
            With LBL_ConnectedPipe_Upstream
                Try
                    ' CInt throws on blank or non-numeric text, and the empty Catch then skips the
                    ' tooltip without a message.
                    Dim PipeIndex As Integer = CInt(.Text)
                    Call Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, PipeIndex, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

                Catch ex As Exception
                End Try
            End With
        End If

    End Sub
    Private Sub LBL_UpstreamPipe_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If (e.Button = MouseButtons.Right) Then
            Call Workspace_Mod.globalToolTip.Hide()
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If e.Button = MouseButtons.Right Then
            With LBL_ConnectedPipe_Downstream
                Try
                    Dim PipeIndex As Integer = CInt(.Text)
                    ' The conversion above throws before this call on non-numeric text, so the
                    ' tooltip only appears for a parsable pipe number.
                    Call Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)

                Catch ex As Exception
                End Try
            End With
        End If
    End Sub
    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If (e.Button = MouseButtons.Right) Then
            Call Workspace_Mod.globalToolTip.Hide()
        End If

    End Sub
    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If e.Button = MouseButtons.Right Then
            With LBL_ConnectedPipe_Upstream
                Try
                    Dim PipeIndex As Integer = CInt(.Text)
                    ' The conversion above throws before this call on non-numeric text, so the
                    ' tooltip only appears for a parsable pipe number.
                    Call Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)

                Catch ex As Exception
                End Try
            End With
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        '^
        '^ Purpose:
        '^
        '^ Called: ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Handles: ...
        '^
        If (e.Button = MouseButtons.Right) Then
            Call Workspace_Mod.globalToolTip.Hide()
        End If

    End Sub

#Region "GRID MENU EVENTS"

    Private Sub GRD_TransientData_OpeningTransient_BeforeMouseDown(ByVal sender As Object, ByVal e As BeforeMouseDownEventArgs) Handles GRD_TransientData_OpeningTransient.BeforeMouseDown
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        If e.Button = MouseButtons.Right Then
            mAddTime.Visible = True
            mCvVsTime.Visible = True
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True

        Else
            '^ DO NOTHING FOR NOW  
        End If
    End Sub
    Private Sub GRD_TransientData_OpeningTransient_SetupEditor(ByVal sender As Object, ByVal e As RowColEventArgs) Handles GRD_TransientData_OpeningTransient.SetupEditor
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        GRD_TransientData_OpeningTransient.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_TransientData_ClosingTransient_BeforeMouseDown(ByVal sender As Object, ByVal e As BeforeMouseDownEventArgs)
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        If e.Button = MouseButtons.Right Then
            mAddTime.Visible = True
            mCvVsTime.Visible = True
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True

        Else
            '^ DO NOTHING FOR NOW  
        End If
    End Sub
    Private Sub GRD_TransientData_ClosingTransient_SetupEditor(ByVal sender As Object, ByVal e As RowColEventArgs)
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : ... 
        '^ e : ...
        '^
        GRD_TransientData_ClosingTransient.Editor.ContextMenuStrip = mEditGrid

    End Sub

#End Region

#End Region

#End Region

#Region "FORM EVENTS"

    '------------------------------------------------------------------------------------------------
    '   FORM EVENTS -- FORM EVENTS -- FORM EVENTS -- FORM EVENTS  -- FORM EVENTS -- FORM EVENTS
    '------------------------------------------------------------------------------------------------

#Region "SPECIAL CONDITION CONTROL EVENTS"

    ''' <summary>
    ''' Allow Reopen applies only to the Closed condition, so it is enabled with that choice and
    ''' disabled otherwise. Disabling it does not change its checked state.
    ''' </summary>
    Private Sub OPT_SpecialCondition_Closed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        If OPT_SpecialCondition_Closed.Checked Then
            'Enable Allow Reopen choice
            CHK_AllowReopen.Enabled = True

        Else
            'Disable Allow Reopen choice
            CHK_AllowReopen.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' The Closed option's caption follows the checkbox, so the reopen behaviour shows on the
    ''' option itself.
    ''' </summary>
    Private Sub CHK_AllowReopen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CHK_AllowReopen.CheckedChanged
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        If CHK_AllowReopen.Checked Then
            'Change Check Closed test
            OPT_SpecialCondition_Closed.Text = "Closed (can reopen)"
        Else
            'Change Check Closed test
            OPT_SpecialCondition_Closed.Text = "Closed (stays closed)"
        End If

    End Sub

#End Region

#Region "DESIGN ALERT CONTROL EVENTS"

    Private Sub LST_DesignAlerts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^

        'Declare variables
        Dim SetNumber As Integer
        Dim Index As Integer
        Dim CheckedOption As Boolean

        'Don't run code during form initialization
        If (e.Index < 0) Then Exit Sub

        ' Every list item must be an AFTListItem. Its Value is the design alert set number, which
        ' is translated into an index below.
        SetNumber = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        ' ItemCheck fires before the list applies the change, so the new state must come from
        ' e.NewValue because the list still reports the old one. Indeterminate converts to True as
        ' well as Checked.
        CheckedOption = (CBool(e.NewValue))
        Index = ComponentData.DesignAlertMgr.GetDAIndexFromSetID(SetNumber)

        ' Only a positive index is passed on. A zero or negative result from GetDAIndexFromSetID
        ' leaves the junction unchanged, while the list item still toggles.
        If (Index > 0) Then
            Call JctObj(CurrentJctIndex).UpdateDesignAlertUsage(Index, CheckedOption)
        End If

        ' This runs while the list still shows the item's old check state, because ItemCheck comes
        ' before the change is applied.
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        '^
        '^ Purpose:
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^

        'Call sub to perform error checking
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAAll.Click
        '^
        '^ Purpose:
        '^ This button selects all DesignAlerts in the box.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^

        Call CommonControls.ListSelect(-1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DANone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DANone.Click
        '^
        '^ Purpose:
        '^ This button selects no design alerts in the box.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        Call CommonControls.ListSelect(0, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAInvert.Click
        '^
        '^ Purpose:
        '^    This button inverts the design alert selection box.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^

        Call CommonControls.ListSelect(1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()

    End Sub

    Private Sub BTN_DAManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DAManager.Click
        '^
        '^ Purpose:
        '^ This button shows the design alert manager dialog.
        '^
        '^ Called: Global ...
        '^ Calls: Global ...
        '^ Input Parameters:
        '^ sender : Reference to the file containing the object generating the event
        '^ e :   ...
        '^
        '^ Declare variables
        Dim FORM_DesignAlertMgr As New DesignAlertMgr_Form
        Dim Index As Integer
        Dim DesignAlertSetIndex As Integer

        FORM_DesignAlertMgr.HideObjectList = True

        'Show form as a dialog box so that rest of GUI is unavailable until dialog is closed
        Call FORM_DesignAlertMgr.ShowDialog(Me)
        FORM_DesignAlertMgr.Dispose()

        ' The manager may have changed the sets, so the list is rebuilt after the dialog closes
        ' and this junction's alerts are checked again afterwards.
        With LST_DesignAlerts

            'REBUILD THE DesignAlert LIST 
            '^ Sort and display all data structures for each Pipe
            Call ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 23, True)

            'Select the DesignAlert if the Pipe has one
            If CurrentJctIndex > 0 Then
                ' Runs only for a positive CurrentJctIndex; otherwise no checks are re-applied to
                ' the rebuilt list.
                For Index = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                    ' SetItemChecked raises ItemCheck when the state changes, so each re-check
                    ' here runs LST_DesignAlerts_ItemCheck and calls UpdateDesignAlertUsage with
                    ' True for an alert the junction already holds.
                    DesignAlertSetIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex)(Index))
                    ' A negative result means the junction's set is not in the rebuilt list, and
                    ' that set is skipped.
                    If (DesignAlertSetIndex >= 0) Then
                        LST_DesignAlerts.SetItemChecked(DesignAlertSetIndex, True)
                    End If
                Next
            End If

        End With

        'ReCheck DesignAlert errors
        Call CheckDesignAlertsOnTab()


    End Sub
#End Region

#End Region

    ''' <summary>
    ''' The swing check model shows the disk model and Loss vs. Θ frames and clears both transient
    ''' grids. It also moves the loss option off K constant and fixes the orientation to horizontal.
    ''' </summary>
    Private Sub OPT_Inertia_SwingCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Inertia_SwingCheck.CheckedChanged
        '*** PURPOSE ***'
        'This event is called when the selection is changed between the 3 options of flow rates and losses.
        '    If there is a change, the associated gridview grids are created.

        If (OPT_Inertia_SwingCheck.Checked) Then

            '^ Hide Controls on TabFolder 1
            FRM_CloseVelocity.Visible = False
            FRM_DeltaPressure.Visible = False
            FRM_SwingCheck_Model.Visible = True
            FRM_ValveCvData.Visible = True
            LBL_DynamicPerf.Visible = False
            PIC_DynamicPerf.Visible = False
            LBL_ThorleyReference.Visible = False
            CMB_DynPerformance.Visible = False

            'Move Cv vs Theta form to upper left corner (of TabFolder 1)
            FRM_ValveCvData.Left = 408
            FRM_ValveCvData.Top = 6
            FRM_ValveCvData.Text = "Valve Loss vs. Θ Data"

            Call LoadValveCvDataGridHeaders()

            '^ Clear out old grid data
            Call GRD_TransientData_OpeningTransient.Clear()
            Call GRD_TransientData_ClosingTransient.Clear()
            ' Headers are reloaded after both grids are cleared, so the emptied grids keep their
            ' captions.
            Call LoadTransientGridHeaders()

            Call CommonControls.EnableControlsInContainer(Me, _FRM_TabFolder_1, False, False, True)		'Form, PANEL, ENABLE?

            'If we only change the transient parameters from closed to reverse flowing, then the answers change.
            If (CBool(OPT_Loss_KConstant.Checked)) Then
                ' K constant is not offered with this model. A selected K constant falls back to
                ' Cv, and its old value is cleared rather than carried over as a Cv.
                OPT_Loss_Cv.Checked = True
                TXT_Loss.Text = ""
            End If
            OPT_Loss_KConstant.Enabled = False

            ' Orientation is forced to horizontal and the angle box is emptied and locked, so no
            ' angle is carried into this model.
            OPT_ValveOrientation_Horizontal.Checked = True
            CMB_ValveOrientationAngle.Text = ""
            CMB_ValveOrientationAngle.Enabled = False
            Call ToggleHighlightTwice

        End If

    End Sub

    Private Sub OPT_Inertia_Traditional_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Inertia_Traditional.CheckedChanged
        '*** PURPOSE ***'
        'This event is called when the selection is changed between the 3 options of flow rates and losses.
        '    If there is a change, the associated gridview grids are created.

        If (OPT_Inertia_Traditional.Checked) Then

            '^ Hide Controls on TabFolder 1
            FRM_CloseVelocity.Visible = True
            FRM_DeltaPressure.Visible = True
            FRM_SwingCheck_Model.Visible = False
            FRM_ValveCvData.Visible = False
            LBL_DynamicPerf.Visible = False
            PIC_DynamicPerf.Visible = False
            LBL_ThorleyReference.Visible = False
            CMB_DynPerformance.Visible = False

            ' The delta pressure frame takes the loss model frame's left edge and the close
            ' velocity frame's top.
            FRM_DeltaPressure.Left = FRM_LossModel.Left
            FRM_DeltaPressure.Top = FRM_CloseVelocity.Top

            'Move Cv vs Theta form to upper left corner (of TabFolder 1)
            FRM_ValveCvData.Left = 408
            FRM_ValveCvData.Top = 6

            OPT_Loss_KConstant.Enabled = True
            Call CommonControls.EnableControlsInContainer(Me, _FRM_TabFolder_1, True, False, True)		'Form, PANEL, ENABLE?

            'Clear any textboxes that maybe disabled now
            TXT_DiskInertia.Text = ""
            ' The swing-check disk fields are cleared when switching here, so their values are not
            ' kept for a later switch back. The transient grids are left untouched in this model.
            TXT_LengthToCG.Text = ""
            TXT_DiskArea.Text = ""
            TXT_DiskWeight.Text = ""
            TXT_SpringConstant.Text = ""
            FRM_ValveCvData.Text = "Valve Loss vs. Θ Data"
            Call LoadValveCvDataGridHeaders()

        End If

    End Sub

    Private Sub OPT_Inertia_Decelerate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Inertia_Decelerate.CheckedChanged
        '*** PURPOSE ***'
        'This event is called when the selection is changed between the 3 options of flow rates and losses.
        '    If there is a change, the associated gridview grids are created.

        If (OPT_Inertia_Decelerate.Checked) Then

            '^ Hide Controls on TabFolder 1
            FRM_CloseVelocity.Visible = False
            FRM_DeltaPressure.Visible = False
            FRM_SwingCheck_Model.Visible = False
            FRM_ValveCvData.Visible = False
            LBL_DynamicPerf.Visible = True
            PIC_DynamicPerf.Visible = True
            LBL_ThorleyReference.Visible = True
            CMB_DynPerformance.Visible = True

            ' K constant is allowed again here after the swing check model disabled it.
            OPT_Loss_KConstant.Enabled = True

            '^ Clear out old grid data
            Call GRD_TransientData_OpeningTransient.Clear()
            Call GRD_TransientData_ClosingTransient.Clear()
            Call LoadTransientGridHeaders()

            Call CommonControls.EnableControlsInContainer(Me, _FRM_TabFolder_1, False, False, True)		'Form, PANEL, ENABLE?


            ' Close velocity is cleared here as well; the traditional model keeps it.
            TXT_CloseVelocity.Text = ""
            TXT_DiskInertia.Text = ""
            TXT_LengthToCG.Text = ""
            TXT_DiskArea.Text = ""
            TXT_DiskWeight.Text = ""
            TXT_SpringConstant.Text = ""

            ' Only the entry at index 13 of CMB_DynPerformance shows the Cv data grid in place of
            ' the performance picture. The test depends on item order, so inserting or removing
            ' items ahead of it changes which entry does this.
            If (CMB_DynPerformance.SelectedIndex = 13) Then
                FRM_ValveCvData.Visible = True
                PIC_DynamicPerf.Visible = False
                LBL_ThorleyReference.Visible = False
            Else
                FRM_ValveCvData.Visible = False
                PIC_DynamicPerf.Visible = True
                LBL_ThorleyReference.Visible = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Copies the Loss vs. Θ grid into FormJctObj.JCheckValve. Column 1 becomes the first value of
    ''' each point, column 2 the second, and 0 is always passed as the third.
    ''' </summary>
    Private Sub TransferValveCvData()
        'Preconditions: Transfers the data from the grid to the Jobject

        Dim ValveData(2) As Single
        Dim NumColumns As Integer = 2

        Dim RowIndex As Integer
        Dim ColumnIndex As Integer

        With GRD_CvVsTheta

            ' All stored data is cleared first, so the grid becomes the only source. A row deleted
            ' from the grid disappears from the model, and a grid with no numeric cells in column
            ' 1 leaves the model empty.
            Call FormJctObj.JCheckValve.ClearAllValveCvData(False)

            For RowIndex = 1 To .Rows - 1

                ' Row 0 holds the headers, so reading starts at row 1. A row whose column 1 is
                ' blank or non-numeric is skipped entirely, whatever column 2 holds.
                If (IsNumeric(.TextMatrix(RowIndex, 1))) Then

                    ' With NumColumns = 2 this loop runs once, for column 2. ValveData is indexed
                    ' by grid column number, so the value lands in ValveData(2).
                    For ColumnIndex = 2 To NumColumns
                        If (IsNumeric(.TextMatrix(RowIndex, ColumnIndex))) Then
                            ValveData(ColumnIndex) = CommonNumbers.CSingle(.TextMatrix(RowIndex, ColumnIndex), False, False)
                        Else
                            ' A blank or non-numeric column 2 does not drop the row; it is stored
                            ' as the value from GetSpecialOutputFlags(3, False). For example, rows
                            ' "10"/"" and "20"/"0.8" add (10, that flag value) and (20, 0.8).
                            ValveData(ColumnIndex) = CommonNumbers.CSingle(CommonStrings.ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                        End If
                    Next ColumnIndex

                    Call FormJctObj.JCheckValve.AddValveCvData(CommonNumbers.CSingle(.TextMatrix(RowIndex, 1), False, False), ValveData(2), 0)

                End If
            Next RowIndex
        End With

    End Sub

    ''' <summary>
    ''' Leave cannot cancel the focus change. On a bad value, Focus pulls the caret back and selects
    ''' the text for retyping. When the box is disabled or hidden, only the message appears.
    ''' </summary>
    Private Sub TXT_DiskInertia_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_DiskInertia.Leave
        '^
        '^ Check to ensure that Disk Inertia is greater than or equal to zero
        '^
        Dim ErrorString As String

        If (Not String.IsNullOrEmpty(TXT_DiskInertia.Text)) Then
            ' Blank input is skipped, and zero is allowed for inertia; only a negative value is
            ' rejected.
            If (CommonNumbers.CSingle(TXT_DiskInertia.Text, False, False) < 0) Then
                '^ Prepare error message; Disk Inertia must be greater than or equal to zero.
                ErrorString = "Disk Inertia must be greater than or equal to zero."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                With TXT_DiskInertia
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

    End Sub

    Private Sub TXT_DiskArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_DiskArea.Leave
        '^
        '^ Check to ensure that Disk Area is greater than zero
        '^
        Dim ErrorString As String

        If (Not String.IsNullOrEmpty(TXT_DiskArea.Text)) Then
            ' Zero is rejected as well as negatives, unlike disk inertia.
            If (CommonNumbers.CSingle(TXT_DiskArea.Text, False, False) <= 0) Then
                '^ Prepare error message; Disk Area must be greater than zero.
                ErrorString = "Disk Area must be greater than zero."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                With TXT_DiskArea
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

    End Sub

    Private Sub TXT_DiskWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_DiskWeight.Leave
        '^
        '^ Check to ensure that Disk Weight is greater than zero
        '^
        Dim ErrorString As String

        If (Not String.IsNullOrEmpty(TXT_DiskWeight.Text)) Then
            ' Zero is rejected as well as negatives.
            If (CommonNumbers.CSingle(TXT_DiskWeight.Text, False, False) <= 0) Then
                '^ Prepare error message; Disk Weight must be greater than zero.
                ErrorString = "Disk Weight must be greater than zero."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                With TXT_DiskWeight
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

    End Sub

    Private Sub TXT_LengthToCG_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_LengthToCG.Leave
        '^
        '^ Check to ensure that Length to Center of Gravity of the valve disk is greater than zero
        '^
        Dim ErrorString As String

        If (Not String.IsNullOrEmpty(TXT_LengthToCG.Text)) Then
            ' Zero is rejected as well as negatives.
            If (CommonNumbers.CSingle(TXT_LengthToCG.Text, False, False) <= 0) Then
                '^ Prepare error message
                ErrorString = "Distance to disk center of gravity must be greater than zero."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                With TXT_LengthToCG
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

    End Sub

    Private Sub TXT_SpringConstant_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SpringConstant.Leave
        '^
        '^ Check to ensure that the Spring Constant is greater than or equal to zero
        '^
        Dim ErrorString As String

        If (Not String.IsNullOrEmpty(TXT_SpringConstant.Text)) Then
            ' Any value at or below 0.000001, negatives included, is rewritten as "0.0", so
            ' "0.0000005" becomes "0.0". The closed torque entry is then cleared too.
            If (CommonNumbers.CSingle(TXT_SpringConstant.Text, False, False) <= 0.000001) Then
                TXT_SpringConstant.Text = "0.0"
                If (Not String.IsNullOrEmpty(TXT_ValveClosedTorque.Text)) Then
                    TXT_ValveClosedTorque.Text = ""
                End If
            End If


            If (CommonNumbers.CSingle(TXT_SpringConstant.Text, False, False) < 0) Then
                '^ Prepare error message; SpringConstant be greater than or equal to zero.
                ErrorString = "Spring Constant must be greater than or equal to zero."
                Call ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)

                With TXT_SpringConstant
                    If .Enabled And .Visible Then
                        If .Enabled And .Visible Then .Focus()
                        .SelectionStart = 0
                        .SelectionLength = .Text.Length
                    End If
                End With
            End If
        End If

    End Sub
End Class
