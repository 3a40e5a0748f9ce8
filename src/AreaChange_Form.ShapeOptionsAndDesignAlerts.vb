' Handles the controls for choosing the transition type, the pipe-label popups and the design
' alerts linked to the current junction. The three type handlers share one sequence: check the
' custom list unless LoadFlag is set, caption the image from ExpandContractType, decide which of
' the angle and loss boxes can be edited, rearrange images and restore highlighting. A
' right-button press on a pipe label shows a popup for the pipe number held in a label's text, and
' releasing the button hides it. The design-alert handlers keep the checks in LST_DesignAlerts and
' the junction's JctObj usage in step, and call CheckDesignAlertsOnTab after each change.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.ComboBox
Imports DevExpress.XtraEditors

Partial Friend Class AreaChange_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm

    Private Sub OPT_Type_Conical_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_Conical.CheckedChanged
        ' Errors are skipped statement by statement only when EXE_Mode is True; otherwise they
        ' propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        ' ChkCustomVal is not called while LoadFlag is True, so setting the options from code at
        ' that time does not trigger it.
        If Not LoadFlag Then Call ChkCustomVal(CMB_CustomList)

        ' Only the values 1 and 2 change the caption; any other ExpandContractType leaves the
        ' current text as it is.
        If ExpandContractType = 1 Then
            LBL_Image.Text = "Expansion"  'Step expansion change defaults
        ElseIf ExpandContractType = 2 Then
            LBL_Image.Text = "Contraction"  'Step contraction change defaults
        End If

        ' Conical is the only type whose angle box is editable; the angle and loss boxes are
        ' cleared so no value carries over from the previous type.
        FRM_Angle.Enabled = True
        TXT_Angle.Enabled = True
        TXT_Angle.Text = ""
        TXT_Loss.Text = ""

        'Arrange image on the conical label
        Call ArrangeImages()

        With TXT_Angle
            If .Enabled And .Visible Then .Focus()
        End With

        'Toggle highlight
        If HighlightOn = True Then ToggleHighlightTwice()

        ' The loss box is made non-editable only at the end, so the focus test above still sees
        ' its earlier state.
        Call EnableTextBox(TXT_Loss, False, False, False)

    End Sub

	Private Sub OPT_Type_Abrupt_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_Abrupt.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then Call ChkCustomVal(CMB_CustomList)

        If ExpandContractType = 1 Then
            LBL_Image.Text = "Expansion"  'Step expansion change defaults
        ElseIf ExpandContractType = 2 Then
            LBL_Image.Text = "Contraction"  'Step contraction change defaults
        End If

        ' An abrupt transition has no angle, so the angle box is disabled and cleared.
        FRM_Angle.Enabled = False
        TXT_Angle.Enabled = False
        TXT_Angle.Text = ""
        TXT_Loss.Text = ""

        'Arrange image on the abrupt label
        Call ArrangeImages()

        ' This focus test runs before EnableTextBox disables the loss box below, so whether focus
        ' lands here depends on the box's state from the previous type.
        With TXT_Loss
            If .Enabled And .Visible Then .Focus()
        End With

        ' UpdateLossValue runs after the loss text is cleared, so the box is refilled from it and
        ' not from the old entry.
        Call UpdateLossValue()

        'Toggle highlight
        If HighlightOn = True Then ToggleHighlightTwice()

        Call EnableTextBox(TXT_Loss, False, False, False)

    End Sub

	Private Sub OPT_Type_User_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_Type_User.CheckedChanged
        If EXE_Mode Then On Error Resume Next

        If Not LoadFlag Then Call ChkCustomVal(CMB_CustomList)

        If ExpandContractType = 1 Then
            LBL_Image.Text = "Expansion"  'Step expansion change defaults
        ElseIf ExpandContractType = 2 Then
            LBL_Image.Text = "Contraction"  'Step contraction change defaults
        End If

        FRM_Angle.Enabled = False
        TXT_Angle.Enabled = False
        TXT_Angle.Text = ""

        ' The loss box is not cleared for a user-defined type, so a value already typed there
        ' stays and becomes editable.
        Call EnableTextBox(TXT_Loss, True, False, True)

        'Arrange image on the user label
        Call ArrangeImages()

        With TXT_Loss
            If .Enabled And .Visible Then .Focus()
        End With

        'Toggle highlight
        If HighlightOn = True Then ToggleHighlightTwice()

    End Sub

    Private Sub LBL_DownstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                ' CInt throws if the label text is not a whole number, and the empty Catch then
                ' just leaves the popup unshown.
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_DownStream.Text), LBL_ConnectedPipe_DownStream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_DownstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
        ' The popup is hidden when the right button is released, so it stays visible only while
        ' the button is held down.
        If e.Button = MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    Private Sub LBL_UpstreamPipe_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_UpstreamPipe_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
        If e.Button = MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    ''' <summary>
    ''' This label and LBL_DownstreamPipe both anchor the popup on LBL_ConnectedPipe_DownStream and
    ''' read the pipe number from it, so either label gives the same result.
    ''' </summary>
    Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_DownStream.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_DownStream.Text), LBL_ConnectedPipe_DownStream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_DownStream.MouseUp
        If e.Button = MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
        If e.Button = MouseButtons.Right Then
            Try
                Call globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
        If e.Button = MouseButtons.Right Then globalToolTip.Hide()
    End Sub

    '---JCT002---BEGIN
    Private Sub BTN_DAManager_Click(sender As Object, e As EventArgs) Handles BTN_DAManager.Click
        Dim DA_ListIndex As Integer
        Dim DA_Index As Integer

        Dim popupform As DesignAlertMgr_Form

        popupform = New DesignAlertMgr_Form()
        popupform.HideObjectList = True
        popupform.ShowDialog(Me)
        'UPGRADE_NOTE: Object popupForm may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        popupform = Nothing

        ' The list is refilled after the dialog closes because alerts may have been added or
        ' removed there; the existing checks are then restored from the junction's own set IDs.
        Call DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

        If CurrentJctIndex > 0 Then
            'Associate Design Alerts - check the checkboxes if an association exists
            For DA_Index = 1 To JctObj(CurrentJctIndex).NumDesignAlerts
                DA_ListIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, JctObj(CurrentJctIndex).DesignAlertSetID(DA_Index))
                ' SetItemChecked raises ItemCheck, so each restored check also passes through
                ' LST_DesignAlerts_ItemCheck and writes the same usage back to the junction.
                If DA_ListIndex >= 0 Then LST_DesignAlerts.SetItemChecked(DA_ListIndex, True)
            Next
        End If

        Call CheckDesignAlertsOnTab()
        popupform.Dispose()
    End Sub

    Private Sub LST_DesignAlerts_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles LST_DesignAlerts.ItemCheck
        If e.Index < 0 Then Exit Sub

        ' Each list item is an AFTListItem whose Value holds the design alert's set ID, not its
        ' list position.
        Dim DA_SetID As Integer = CType(LST_DesignAlerts.Items(e.Index), AFTListItem).Value
        Dim DA_Index As Integer
        ' CheckState Unchecked converts to False, while Checked and Indeterminate both convert to
        ' True.
        Dim IsChecked As Boolean = CBool(e.NewValue)

        DA_Index = DesignAlertMgr.GetDAIndexFromSetID(DA_SetID)
        If DA_Index > 0 Then JctObj(CurrentJctIndex).UpdateDesignAlertUsage(DA_Index, IsChecked)

        ' ItemCheck fires before the list commits the new state, so at this call the list's
        ' checked items do not yet include this change.
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_DesignAlerts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LST_DesignAlerts.SelectedIndexChanged
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAAll_Click(sender As Object, e As EventArgs) Handles BTN_DAAll.Click
        ' Each of the three buttons passes a different mode to ListSelect: -1 for All, 0 for None
        ' and 1 for Invert.
        ListSelect(-1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DANone_Click(sender As Object, e As EventArgs) Handles BTN_DANone.Click
        ListSelect(0, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub BTN_DAInvert_Click(sender As Object, e As EventArgs) Handles BTN_DAInvert.Click
        ListSelect(1, LST_DesignAlerts, True)
        Call CheckDesignAlertsOnTab()
    End Sub

    Private Sub LBL_LayersInfoHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LBL_LayersInfoHelp.LinkClicked
        ' Opens the help entry registered under Layers_SettingsMoved.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Layers_SettingsMoved).OpenHelpFile()
    End Sub
End Class
