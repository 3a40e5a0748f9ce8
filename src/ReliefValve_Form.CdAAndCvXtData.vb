' Manages the relief valve form's constant-CdA loss input, the Cv vs. xT resistance table, and the
' opening and closing profile settings. Choosing the CdA option resets the area and Cd inputs,
' fills the API 526 designation combo and switches the area source to API 526. From then on, the
' two area-source radio buttons decide whether the effective area is a read-only standard value or
' typed by the user. Changes to area, Cd or units all go through UpdateCdAValue. Grid edits are
' validated cell by cell, and TransferCvXtData copies them into FormJctObj.JReliefValve before the
' graph reads that data back. Profile choices set which open and close options are enabled, and
' SetRemoteSensing then gates the remote-sensing checkbox on those choices.
#Region " Imports "

Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports DevExpress.Utils

#End Region

Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

#Region "Loss Element Calculation input"

    ''' <summary>
    ''' Checked is never tested, so this reset runs on every change of the option, whether it is
    ''' being checked or cleared.
    ''' </summary>
    Private Sub OPT_Loss_CdAConstant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Loss_CdAConstant.CheckedChanged
        FRM_Loss.Visible = False
        FRM_CdALoss.Visible = True
        FRM_CdALoss.Top = FRM_LossModel.Top
        FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 8
        EnableControlsInContainer(Me, FRM_RestrictedArea, True, False, True)
        TXT_OrificeEffArea.Text = ""
        TXT_OrificeCd.Text = ""
        LBL_CdAValue.Text = "Undefined"
        ' Both area-source buttons are cleared first, so setting the API 526 button at the end is
        ' a real change and raises its CheckedChanged handler.
        OPT_AreaSource_API526.Checked = False
        OPT_AreaSource_User.Checked = False
        LBL_PictureCv.Text = "CdA"

        With CMB_API526Designation
            .BindStart()
            ' Adds designations 0 through 13, which is 14 items. Each item stores its own index as
            ' its value, so RENVEVIAListSelectedValue returns that index.
            For Designation As Integer = 0 To 13
                .RENVEVIAListAdd(Get_API526_DesignationText(Designation), Designation)
            Next
            .BindEnd()
            ' Selecting index 0 raises the designation handler, which fills the area text. Cd was
            ' just cleared, so the CdA label stays "Undefined".
            .SelectedIndex = 0
        End With

        ' FormatNumber with TriState.False for the leading digit gives three decimals without a
        ' leading zero; for example, 0.11 is shown as ".110".
        TXT_OrificeEffArea.Text = FormatNumber(CStr(Get_API526_EffOrfDiameter(CMB_API526Designation.RENVEVIAListSelectedValue)), 3, TriState.False)
        Load_Area_Units(CMB_OrificeEffArea_Units)
        ' This raises the API 526 handler, which rebuilds the designation combo again and replaces
        ' the units list just loaded with a single inches2 entry.
        OPT_AreaSource_API526.Checked = True

        'Cv-xT graph is unusable when Cv is not used.
        If IsAutomatedSizingUsedAny() Then
            TAB_Curve.Enabled = True
            TAB_Curve.Visible = True
            ' Places the tab control so that it overlaps the CdA frame's bottom edge by 5 pixels.
            ' Only the first tab page is left showing.
            TAB_Curve.Top = FRM_CdALoss.Bottom - 5
            ResizeLossMultipliersControlsForArrowANS(True)
            TAB_Curve_Graph.TabVisible = False
            TAB_Curve_ParametersAndConstants.TabVisible = False
            TAB_Curve.SelectedIndex = 0
            TAB_Curve.TabPages(1).Visible = False
            TAB_Curve.TabPages(2).Visible = False
        Else
            TAB_Curve.Visible = False
        End If

        'clear, fill and freeze Cv grid
        GRD_Cv_Xt.Clear(ClearFlags.Content)
        LoadCvXtGridHeaders()
        ' The Cv/xT table is cleared and re-headed but left disabled, so it cannot be edited while
        ' CdA is in use.
        FRM_Cv_Xt.Enabled = False
    End Sub

    Private Sub OPT_AreaSource_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AreaSource_User.CheckedChanged
        ' Acts only when the option becomes checked. When it is cleared, the API 526 option is
        ' being checked, and that option's handler does the rebuilding.
        If OPT_AreaSource_User.Checked = True Then
            'clear API526 combo since no orifice type will be set for user specified areas. 
            With CMB_API526Designation
                ' A BindStart followed directly by BindEnd leaves the combo with no items.
                .BindStart()
                .BindEnd()
            End With
            LBL_API526Designation.Enabled = False
            CMB_API526Designation.Enabled = False

            LoadUnitsInCombo(CMB_OrificeEffArea_Units, 1)
            ' Selects the preferred unit stored at index 1 of PreferredUnits, the same index 1
            ' that was passed to LoadUnitsInCombo.
            CMB_OrificeEffArea_Units.RENVEVIAListSetSelectedItem(CMB_OrificeEffArea_Units.RENVEVIAListGetValue(ComponentData.ParameterData.PreferredUnits(1)), True)
            'load the area in entered units. 
            TXT_OrificeEffArea.Text = ""
            'not automatically loading area here
            UpdateCdAValue()
            ToggleHighlightTwice()
        End If
    End Sub

    Private Sub CMB_API526Designation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_API526Designation.SelectedIndexChanged
        ' A negative selected value clears the area text, so UpdateCdAValue falls back to
        ' "Undefined".
        If CMB_API526Designation.RENVEVIAListSelectedValue < 0 Then
            TXT_OrificeEffArea.Text = ""
        Else
            TXT_OrificeEffArea.Text = FormatNumber(CStr(Get_API526_EffOrfDiameter(CMB_API526Designation.RENVEVIAListSelectedValue)), 3, TriState.False)
            'the value of area here is always entered in "inches". thus a default combo having Inches2 will be selected when a selection is made.
        End If
        UpdateCdAValue()
    End Sub

    ''' <summary>
    ''' Shows area times Cd with four decimals and no leading zero, followed by the units combo's
    ''' text. For example, area 0.2 and Cd 0.9 give ".1800". If either text box is empty, the label
    ''' shows "Undefined" instead.
    ''' </summary>
    Private Sub UpdateCdAValue()
        If (Not String.IsNullOrEmpty(TXT_OrificeEffArea.Text)) And (Not String.IsNullOrEmpty(TXT_OrificeCd.Text)) Then
            Dim Area As Single = CSingle(TXT_OrificeEffArea.Text, False, False)
            Dim Cd As Single = CSingle(TXT_OrificeCd.Text, False, False)
            LBL_CdAValue.Text = FormatNumber(CStr(Area * Cd), 4, TriState.False) & " " & CMB_OrificeEffArea_Units.Text
        Else
            LBL_CdAValue.Text = "Undefined"
        End If
    End Sub

    ''' <summary>
    ''' This runs both when the option is checked and when it is cleared. In each case it re-enables
    ''' the designation controls, refills the 14 designations and limits the units combo to the
    ''' single inches2 entry, whose display text comes from GetCustomDisplayUnit.
    ''' </summary>
    Private Sub OPT_AreaSource_API526_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AreaSource_API526.CheckedChanged
        LBL_API526Designation.Enabled = True
        CMB_API526Designation.Enabled = True
        With CMB_API526Designation
            .BindStart()
            For Designation As Integer = 0 To 13
                .RENVEVIAListAdd(Get_API526_DesignationText(Designation), Designation)
            Next
            .BindEnd()
            .SelectedIndex = 0
        End With
        'clear user orifice area text box and combo
        Dim DisplayUnit As String = GetCustomDisplayUnit(1, "inches2")
        With CMB_OrificeEffArea_Units
            .BindStart()
            .RENVEVIAListAdd(DisplayUnit, "inches2", 0)
            .BindEnd()
            .RENVEVIAListSetSelectedItem(CMB_OrificeEffArea_Units.RENVEVIAListGetValue("inches2"), True)
        End With

        TXT_OrificeEffArea.Text = ""

        'put default orifice area into effective area text box.
        TXT_OrificeEffArea.Text = FormatNumber(CStr(Get_API526_EffOrfDiameter(CMB_API526Designation.RENVEVIAListSelectedValue)), 3, TriState.False)
        UpdateCdAValue()
        ToggleHighlightTwice()
    End Sub

    Private Sub TXT_OrificeEffArea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_OrificeEffArea.KeyPress
        Dim KeyAscii As Integer = Convert.ToInt32(e.KeyChar)

        ' While API 526 is the area source, every typed character is swallowed and the user is
        ' told to switch to User Specified. The key becomes character 0 and Handled is set, so the
        ' text box ignores it.
        If OPT_AreaSource_API526.Checked Then
            Dim s As String = "Standard orifice effective areas cannot be modified. To enter a custom orifice effective area, select the User Specified option in CdA Data Source."
            ShowMessage(s, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
            KeyAscii = 0
            e.KeyChar = System.Convert.ToChar(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The CdA label is refreshed only when focus leaves the box, so it lags behind typing until
    ''' then.
    ''' </summary>
    Private Sub TXT_OrificeEffArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_OrificeEffArea.Leave
        UpdateCdAValue()
    End Sub

    Private Sub TXT_OrificeCd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_OrificeCd.Leave
        UpdateCdAValue()
    End Sub

    ''' <summary>
    ''' A units change recomputes the CdA label, whose text ends with the units, and also rebuilds
    ''' the transient grid headers.
    ''' </summary>
    Private Sub CMB_OrificeEffArea_Units_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_OrificeEffArea_Units.SelectedIndexChanged
        UpdateCdAValue()
        LoadTransientGridHeaders()
    End Sub

#End Region

#Region "Resistance Coefficient Data"
    'Handles the grid work supporting the Cv vs. xT for Automated sizing
    'This is only available to R1 and up releases. 

    ''' <summary>
    ''' Validate the Cv vs. xT data, save it and update the table.  
    ''' Do this when entering or leaving the grid area, deleting a table, or pasting data.
    ''' Does not do a simulation.
    ''' </summary>
    Private Sub TransferCvXtData()
        ' Values is indexed 0 to 2, but only index 2 (xT) is filled. Rows whose Cv is not numeric
        ' are skipped. A non-numeric xT is replaced by the value of special output flag 3. Each
        ' kept row is added with open percent and flow area set to 0. For example, rows (10, 0.7),
        ' (abc, 0.5) and (20, blank) add (10, 0.7, 0, 0) and (20, flag, 0, 0).
        Dim LastCol As Integer = 2
        Dim Values(LastCol) As Single

        With GRD_Cv_Xt
            ' Clearing the stored data first means repeated transfers replace the table rather
            ' than append duplicate rows.
            FormJctObj.JReliefValve.ClearAllCvXtData(False)
            ' Row 0 is the header row, so data starts at row 1. Column 1 holds Cv and column 2
            ' holds xT.
            For Row As Integer = 1 To .Rows - 1
                If IsNumeric(.TextMatrix(Row, 1)) Then
                    'the column used for open % is left blank and added to the data generated in the JRV object
                    For Col As Integer = 2 To LastCol
                        If IsNumeric(.TextMatrix(Row, Col)) Then
                            Values(Col) = CSingle(.TextMatrix(Row, Col), False, False)
                        Else
                            Values(Col) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
                        End If
                    Next
                    FormJctObj.JReliefValve.AddCvXtDataRow(CSingle(.TextMatrix(Row, 1), False, False), Values(2), 0.0F, 0.0F)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Scans column 1 of every data row, using Single.MinValue as a starting sentinel. For example,
    ''' Cv values 5, 12 and 8 return 12. If the grid has only its header row, the sentinel is never
    ''' replaced and -1 is returned.
    ''' </summary>
    Private Function GetMaxCvFromTable() As Single
        Dim MaxValue As Single = Single.MinValue
        Dim Value As Single = 0.0F

        With GRD_Cv_Xt
            For Row As Integer = 1 To .Rows - 1
                Value = CSingle(.TextMatrix(Row, 1), False, False)
                If Value > MaxValue Then MaxValue = Value
            Next
        End With

        If MaxValue = Single.MinValue Then
            Return -1.0F
        Else
            Return MaxValue
        End If
    End Function

    ''' <summary>
    ''' Works the same way as GetMaxCvFromTable, but reads column 2 (xT). It also returns -1 when
    ''' there are no data rows.
    ''' </summary>
    Private Function GetMaxXtFromTable() As Single
        Dim MaxValue As Single = Single.MinValue
        Dim Value As Single = 0.0F

        With GRD_Cv_Xt
            For Row As Integer = 1 To .Rows - 1
                Value = CSingle(.TextMatrix(Row, 2), False, False)
                If Value > MaxValue Then MaxValue = Value
            Next
        End With

        If MaxValue = Single.MinValue Then
            Return -1.0F
        Else
            Return MaxValue
        End If
    End Function

    ''' <summary>
    ''' The edit menu is shared with the Cv vs. Time table, so its time-only items are hidden here.
    ''' The menu then opens just below the button, at an offset equal to the button's height.
    ''' </summary>
    Private Sub BTN_EditPctOpenGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EditPctOpenGrid.Click
        'Grid Editing Menu for Cv vs. xT table(sames as CV vs Time table)
        mAddTime.Visible = False
        mCvVsTime.Visible = False
        'set the sub menu items to false
        mEditGrid.Show(sender, 0, CType(sender, Button).Height)
    End Sub

    Private Sub GRD_Cv_Xt_BeforeEdit(ByVal Sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Cv_Xt.BeforeEdit
        ' Column 0 is the row-header column. Editing it is cancelled and the row and column focus
        ' trackers are reset to 0.
        If e.Col < 1 Then
            ColOnFocus = 0
            RowOnFocus = 0
            e.Cancel = True
        End If
    End Sub

    Private Sub GRD_Cv_Xt_AfterEdit(ByVal Sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Cv_Xt.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub

    ''' <summary>
    ''' An empty edit is accepted. Non-numeric text is rejected through Double.TryParse. Numeric
    ''' text is copied into TXT_CheckCvXt so that CheckParameterMagnitude can check it against each
    ''' column's bounds: Cv at least 0, xT above 0 and at most 1, open percent from 0 to 100, and
    ''' flow area at least 0. The edit is cancelled only when NegativeEntry comes back True.
    ''' </summary>
    Private Sub GRD_Cv_Xt_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        With GRD_Cv_Xt
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim NumVal As Double = Nothing
                Dim Msg As String
                If Not Double.TryParse(.EditText, NumVal) Then
                    'entry is not numeric
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
                    e.Cancel = True
                    Exit Sub
                End If
                'the entry is numeric
                Dim NegativeEntry As Boolean = False
                TXT_CheckCvXt.Text = .EditText
                Select Case e.Col
                    Case 1
                        'this is Cv column
                        CheckParameterMagnitude(TXT_CheckCvXt, "Cv", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NegativeEntry, False, True, "")
                    Case 2
                        CheckParameterMagnitude(TXT_CheckCvXt, "xT", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NegativeEntry, False, True, "")
                    Case 3
                        CheckParameterMagnitude(TXT_CheckCvXt, "Open Percentage", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 100.0F, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NegativeEntry, False, True, "")
                    Case 4
                        CheckParameterMagnitude(TXT_CheckCvXt, "Flow Area", 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, NegativeEntry, False, True, "")
                End Select
                If NegativeEntry = True Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub

    Private Sub GRD_Cv_Xt_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_Cv_Xt.BeforeMouseDown
        ' A right-click opens the edit menu at the pointer. Cancelling the event stops the grid
        ' from handling that mouse-down itself.
        If e.Button = MouseButtons.Right Then
            mEditGrid.Show(sender, e.X, e.Y)
            e.Cancel = True
        Else
            'do nothing
        End If
    End Sub

    Private Sub GRD_Cv_Xt_SetupEditor(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Cv_Xt.SetupEditor
        ' Gives the in-cell editor the same context menu, so a right-click while editing shows the
        ' grid's edit menu.
        GRD_Cv_Xt.Editor.ContextMenuStrip = mEditGrid
    End Sub

    Private Sub GRD_Cv_Xt_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Cv_Xt.KeyDownEdit
        ' Moving focus ends the cell edit before SpecWindowPasteMultipliers fills the grid from
        ' the paste.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            'ctrl-V has been pressed. Focus is set to a control that won't cause a problem.
            BTN_EditPctOpenGrid.Focus()
            SpecWindowPasteMultipliers(GRD_Cv_Xt, False)
        End If
        'The following code is to traverse the grid when the right/left arrows or Enter are pressed while in editing mode.
        With GRD_Cv_Xt
            ' Right moves one column forward and Left one column back. Both stop at the row's
            ' ends, which are the last column and column 1, since column 0 holds row headers.
            ' Enter moves one row down. At any edge the current cell stays selected and editing is
            ' finished.
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    'to end of row. Stop editing
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    'to the beginning of the row. Stop editing.
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    'Go down a row.
                    .Select(e.Row + 1, .Col)
                Else
                    'At the end of the grid. Stop editing.
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

    Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any exception raised while disposing controls is swallowed, so a disposal failure
            ' cannot stop the form from closing.
            DisposeControls(Me)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BTN_ShowCVOpenPctGraph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowCVOpenPctGraph.Click
        ' The grid is transferred first, so the graph shows the current grid contents rather than
        ' data stored earlier.
        TransferCvXtData()
        Dim DataSet As RawDataSet = FormJctObj.JReliefValve.GetCvXtRawData
        Dim ResistanceName As String
        ' Both the axis label and the graph title use "Kv" when the Kv option is checked and "Cv"
        ' otherwise.
        If OPT_Loss_KvConstant.Checked Then
            ResistanceName = "Kv"
        Else
            ResistanceName = "Cv"
        End If
        DisplayQuickGraphData(Me, DataSet, ResistanceName, "xT", ResistanceName & " vs. xT", 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
    End Sub

#End Region

#Region "Common Settings"

    Private Sub SetLossVsPressureImage()
        ' Image 0 is the default when no open-type option is checked. Snap and time opening pick
        ' the image by close type. Pressure opening ignores close type and picks image 8 with
        ' remote sensing, or image 3 without it.
        Dim NewPic As Bitmap = IMG_PressureIllustrations.Images(0)
        'Show the correct image.
        If OPT_OpenType_Snap.Checked = True Then
            If OPT_CloseType_Snap.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(0)
            ElseIf OPT_CloseType_Time.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(7)
            ElseIf OPT_CloseType_Pressure.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(3)
            ElseIf OPT_CloseType_Never.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(5)
            End If
        ElseIf OPT_OpenType_Time.Checked = True Then
            If OPT_CloseType_Snap.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(1)
            ElseIf OPT_CloseType_Time.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(2)
            ElseIf OPT_CloseType_Pressure.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(4)
            ElseIf OPT_CloseType_Never.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(6)
            End If
        ElseIf OPT_OpenType_Pressure.Checked = True Then
            If CHK_RemoteSensing.Checked = True Then
                NewPic = IMG_PressureIllustrations.Images(8)
            Else
                NewPic = IMG_PressureIllustrations.Images(3)
            End If
        End If

        PIC_PressureIllustration.Image = NewPic
    End Sub

    ''' <summary>
    ''' The selected profile value, 0 to 4, decides which open and close options are enabled.
    ''' Default checks are applied only when both ChangeOpenCloseStates and
    ''' SetProfileDefaultSettings are True. For any other profile value, only SetRemoteSensing runs.
    ''' </summary>
    Private Sub SetOpeningClosingRadiobuttonEnabledStates(ByVal ChangeOpenCloseStates As Boolean) 'This is used by PV types
        Select Case LST_Profiles.RENVEVIAListSelectedValue
            Case 0
                'Set initial states of controls
                If ChangeOpenCloseStates = True And SetProfileDefaultSettings = True Then
                    OPT_OpenType_Snap.Checked = True
                    OPT_CloseType_Snap.Checked = True
                    CHK_RemoteSensing.Checked = False
                    CHK_SurgeAnticipation.Checked = False
                End If

                'Enable the appropriate Data Entry controls
                OPT_OpenType_Snap.Enabled = True
                OPT_OpenType_Time.Enabled = True
                OPT_OpenType_Pressure.Enabled = True
                OPT_CloseType_Snap.Enabled = True
                OPT_CloseType_Time.Enabled = True
                OPT_CloseType_Pressure.Enabled = True
                OPT_CloseType_Never.Enabled = True
                CHK_RemoteSensing.Enabled = True
            Case 1
                'Set initial states of controls
                If ChangeOpenCloseStates = True And SetProfileDefaultSettings = True Then
                    OPT_OpenType_Pressure.Checked = True
                    OPT_CloseType_Pressure.Checked = True
                    CHK_RemoteSensing.Checked = False
                    CHK_SurgeAnticipation.Checked = False
                End If
                'Enable the appropriate Data Entry controls
                OPT_OpenType_Snap.Enabled = False
                OPT_OpenType_Time.Enabled = False
                OPT_OpenType_Pressure.Enabled = True
                OPT_CloseType_Snap.Enabled = False
                OPT_CloseType_Time.Enabled = False
                OPT_CloseType_Pressure.Enabled = True
                OPT_CloseType_Never.Enabled = False
                CHK_RemoteSensing.Enabled = True
            Case 2
                'Set initial states of controls
                If ChangeOpenCloseStates = True And SetProfileDefaultSettings = True Then
                    OPT_OpenType_Time.Checked = True
                    OPT_CloseType_Pressure.Checked = True
                    CHK_RemoteSensing.Checked = False
                    CHK_SurgeAnticipation.Checked = False
                End If
                'Enable the appropriate Data Entry controls
                OPT_OpenType_Snap.Enabled = False
                OPT_OpenType_Time.Enabled = True
                OPT_OpenType_Pressure.Enabled = False
                OPT_CloseType_Snap.Enabled = False
                OPT_CloseType_Time.Enabled = False
                OPT_CloseType_Pressure.Enabled = True
                OPT_CloseType_Never.Enabled = False
                CHK_RemoteSensing.Enabled = True
            Case 3
                'Set initial states of controls
                If ChangeOpenCloseStates = True And SetProfileDefaultSettings = True Then
                    OPT_OpenType_Snap.Checked = True
                    OPT_CloseType_Never.Checked = True
                    CHK_ApplyOpeningRate.Checked = False
                    CHK_ApplyClosingRate.Checked = False
                    CHK_RemoteSensing.Checked = False
                    CHK_SurgeAnticipation.Checked = False
                End If
                'Enable the appropriate Data Entry controls
                OPT_OpenType_Snap.Enabled = True
                OPT_OpenType_Time.Enabled = False
                OPT_OpenType_Pressure.Enabled = False
                OPT_CloseType_Snap.Enabled = False
                OPT_CloseType_Time.Enabled = False
                OPT_CloseType_Pressure.Enabled = False
                OPT_CloseType_Never.Enabled = True
                ' For this profile the rate-limits grid is cleared, set up again and recoloured,
                ' and remote sensing is disabled.
                GRD_RateLimits.Clear()
                SetUpRateLimitsGrid()
                SetRateGridEditColors()
                CHK_RemoteSensing.Enabled = False
            Case 4
                'Set initial states of controls
                If ChangeOpenCloseStates = True And SetProfileDefaultSettings = True Then
                    OPT_OpenType_Pressure.Checked = True
                    OPT_CloseType_Pressure.Checked = True
                    CHK_ConstantBackpressure.Checked = True
                    CHK_RemoteSensing.Checked = True
                    CHK_SurgeAnticipation.Checked = True
                End If
                'Enable the appropriate Data Entry controls
                OPT_OpenType_Snap.Enabled = False
                OPT_OpenType_Time.Enabled = False
                OPT_OpenType_Pressure.Enabled = True
                OPT_CloseType_Snap.Enabled = False
                OPT_CloseType_Time.Enabled = False
                OPT_CloseType_Pressure.Enabled = True
                OPT_CloseType_Never.Enabled = False
                CHK_RemoteSensing.Enabled = True
        End Select
        ' SetRemoteSensing runs last, so it can override the remote-sensing enable state set
        ' above. For example, profile 4's defaults (pressure/pressure with constant backpressure)
        ' keep the box enabled and checked. Profile 0's snap/snap defaults cause it to be cleared
        ' and disabled.
        SetRemoteSensing()
    End Sub

    Private Sub SetPressureSetpointEnableStates()
    End Sub

    Private Sub SetRemoteSensing()
        ' Remote sensing needs pressure opening, pressure closing and constant backpressure
        ' together. If any of the three is off, the box is cleared and disabled, and the info
        ' label is shown to explain why.
        If OPT_OpenType_Pressure.Checked = False Or OPT_CloseType_Pressure.Checked = False Or CHK_ConstantBackpressure.Checked = False Then 'Disable the control
            If CHK_RemoteSensing.Checked = True Then
                CHK_RemoteSensing.Checked = False
            End If
            CHK_RemoteSensing.Enabled = False
            LBL_DisableInfo_RemoteSensing.Visible = True
        Else 'Enable the control
            CHK_RemoteSensing.Enabled = True
            LBL_DisableInfo_RemoteSensing.Visible = False
        End If
    End Sub

    Private Sub LBL_DisableInfo_RemoteSensing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_DisableInfo_RemoteSensing.Click
        ' The message lists the same three conditions that SetRemoteSensing checks. It is shown
        ' with no owner form.
        Dim Msg As String = "To enable the Remote Sensing feature:" & _
                            vbNewLine & "1) the valve must be set to Constant Backpressure (Balanced)" & _
                            vbNewLine & "2) the Profiles for Opening and Closing must both be set to ""Pressure"". "

        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
    End Sub

    Private Sub LBL_DisableInfo_RemoteSensing_NoPipes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBL_DisableInfo_RemoteSensing_NoPipes.Click
        Dim Msg As String = "At least one pipe must be present to enter the Remote Sensing information."

        ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, Nothing)
    End Sub


#End Region

#Region "Grids"

    Private Sub GRD_RateLimits_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_RateLimits.KeyDownEdit
        ' Works the same way as the Cv/xT grid's key handling, except that focus moves to the
        ' clear-table button before pasting.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            'ctrl-V has been pressed. Focus is set to a control that won't cause a problem.
            BTN_ClearRateLimitTable.Focus()
            SpecWindowPasteMultipliers(GRD_RateLimits, False)
        End If
        'The following code is to traverse the grid when the right/left arrows or Enter are pressed while in editing mode.
        With GRD_RateLimits
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    'to end of row. Stop editing
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    'to the beginning of the row. Stop editing.
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    'Go down a row.
                    .Select(e.Row + 1, .Col)
                Else
                    'At the end of the grid. Stop editing.
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

    Private Sub GRD_Constants_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_Constants.MouseWheel
        With GRD_Constants
            ' A positive wheel delta moves the top row up by 5 and a negative delta moves it down
            ' by 5. Each direction applies only while its row test passes.
            If e.Delta > 0 And .TopRow >= 1 Then
                'The wheel has been rolled up, so scroll up.
                .TopRow -= 5
            ElseIf e.Delta < 0 And .BottomRow < .Rows Then
                'The wheel has been rolled down, so scroll down.
                .TopRow += 5
            End If
        End With
    End Sub

#End Region

End Class
