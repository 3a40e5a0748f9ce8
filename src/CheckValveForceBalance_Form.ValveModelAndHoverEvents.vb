' Lets the user choose between a swing check valve model and a translating nozzle/plug model, and
' relabels, shows or hides the form's controls to suit the chosen model. TransferValveCvData
' replaces the junction's check valve loss data with the rows typed into GRD_CvVsTheta. The OK
' button runs DataOnCloseOK, then Transfer_Inertia_Data, and closes the form only when the check
' passes. Load sets LoadFlag around Load_Inertia_Data, and the F2 key path inverts HighlightOn and
' repaints the entry fields. Hover handlers restart a timer and show a rotated valve picture in a
' flyout, and mouse enter and leave handlers set shared Boolean ...Active flags, one per field or
' frame.
Option Strict Off
Option Explicit On

Imports DevExpress.Utils

Partial Public Class CheckValveForceBalance_Form

    Inherits System.Windows.Forms.Form

    ' form variables

    Public WithEvents BTN_OK As System.Windows.Forms.Button
    ''' <summary>
    ''' These controls are declared WithEvents so that handler procedures can bind to their events
    ''' through Handles clauses.
    ''' </summary>
    Public WithEvents LBL_ValveClosedTorque As System.Windows.Forms.Label
    Public WithEvents TXT_SpringConstant As System.Windows.Forms.TextBox
    Public WithEvents CMB_ValveClosedTorqueUnits As CodeBase.UnitComboBox
    Public WithEvents CMB_SpringConstantUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_ValveClosedTorque As System.Windows.Forms.TextBox
    Public WithEvents FRM_ValveCvData As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Row 0 holds the headers and column 1 holds the position. Column 2 holds the loss, and column
    ''' 3 is read only for the swing check model.
    ''' </summary>
    Public WithEvents GRD_CvVsTheta As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents BTN_Help_SubmergedWeight As System.Windows.Forms.Button
    Public WithEvents TXT_FullyClosedAngle As System.Windows.Forms.TextBox
    Public WithEvents LBL_FullyClosedAngle As System.Windows.Forms.Label
    Public WithEvents TXT_FullyOpenAngle As System.Windows.Forms.TextBox
    Public WithEvents TXT_DiskArea As System.Windows.Forms.TextBox
    Public WithEvents LBL_DiskArea As System.Windows.Forms.Label
    Public WithEvents TXT_DiskWeight As System.Windows.Forms.TextBox
    Public WithEvents TXT_LengthToCG As System.Windows.Forms.TextBox
    Public WithEvents LBL_DiskWeight As System.Windows.Forms.Label
    Public WithEvents LBL_LengthToCG As System.Windows.Forms.Label
    Public WithEvents LBL_FullyOpenAngle As System.Windows.Forms.Label
    Public WithEvents OPT_ValveOrientation_SpecifyAngle As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ValveOrientation_Horizontal As System.Windows.Forms.RadioButton
    Public WithEvents OPT_TranslatingNozzlePlug As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SwingCheck As System.Windows.Forms.RadioButton
    Public WithEvents TXT_DiskInertia As System.Windows.Forms.TextBox
    Public WithEvents BTN_Help_SwingCheckInertia As System.Windows.Forms.Button
    Public WithEvents LBL_DiskInertia As System.Windows.Forms.Label
    Public WithEvents CMB_DiskInertiaUnits As CodeBase.UnitComboBox

#Region " Form Control Button Events "

    ''' <summary>
    ''' Rebuilds the valve's loss data from the grid. All existing points are cleared first, then
    ''' one point is added for each grid row whose column 1 is numeric. If neither model option is
    ''' checked, NumDataColumns stays 0, the inner loop and both Add branches are skipped, and the
    ''' valve ends up with no data.
    ''' </summary>
    Private Sub TransferValveCvData()
        Dim R As Integer
        Dim C As Integer
        Dim NumDataColumns As Integer
        ' Elements 0 and 1 are never used, so the grid column number can index this array
        ' directly.
        Dim RowData(3) As Single
        '**************************************************************************************
        '
        '  This sub transfers all of the valve Cv data from the grid to raw data set,
        '   performs any necessary unit conversions, and stores the data in the valve object.
        '
        '**************************************************************************************
        ' Clear out all the existing valve Cv data.  It is assumed that all of the Cv
        '  data should be replaced.
        If OPT_SwingCheck.Checked = True Then
            ' For the swing check model, columns 2 and 3 are read.
            NumDataColumns = 3
        ElseIf OPT_TranslatingNozzlePlug.Checked = True Then
            ' For the nozzle/plug model, only column 2 is read, and RowData(3) is not filled.
            NumDataColumns = 2
        End If


        With GRD_CvVsTheta

            ' The clear happens before any row is added, so the grid's rows replace the stored
            ' data instead of being appended to it.
            FormJctObj.JCheckValve.ClearAllValveCvData(False)

            ' Now get all the valve Cv data back out in base units.  The data in the grid
            '  is assumed to be already in base units.
            '****************************************************************************
            For R = 1 To (.Rows - 1)
                ' A row with a non-numeric position is skipped whole, so blank or partly typed
                ' rows add no point.
                If IsNumeric(.TextMatrix(R, 1)) = True Then
                    For C = 2 To NumDataColumns
                        If IsNumeric(.TextMatrix(R, C)) = True Then
                            ' Unit conversion is not done here; the grid's values are passed as
                            ' they stand.
                            RowData(C) = CommonNumbers.CSingle(.TextMatrix(R, C), False, False)
                        Else
                            ' A non-numeric cell in a row that has a numeric position is filled
                            ' with GetSpecialOutputFlags(3, False). That value is converted to a
                            ' string and then back to a Single.
                            RowData(C) = CommonNumbers.CSingle(CommonStrings.ToSTR(Common_Mod.GetSpecialOutputFlags(3, False)), False, False)
                        End If
                    Next

                    If NumDataColumns = 2 Then
                        ' The nozzle/plug model has no third column, so 0 is passed in its place.
                        FormJctObj.JCheckValve.AddValveCvData(CommonNumbers.CSingle(.TextMatrix(R, 1), False, False), RowData(2), 0)
                    ElseIf NumDataColumns = 3 Then
                        FormJctObj.JCheckValve.AddValveCvData(CommonNumbers.CSingle(.TextMatrix(R, 1), False, False), RowData(2), RowData(3))
                    End If
                End If
            Next
        End With
        ' Only for the swing check model, this second pass looks at each stored column-2 value.
        ' Any value below GetSpecialOutputFlags(0, True) is overwritten with the value
        ' GetInterpolatedValue returns at that row's X. The loop bound comes from the grid's row
        ' count, not from the stored data.
        If OPT_SwingCheck.Checked = True Then
            With FormJctObj.JCheckValve
                For R = 1 To (GRD_CvVsTheta.Rows - 1)
                    If .ValveLossVsTheta.YValue(R, 2) < Common_Mod.GetSpecialOutputFlags(0, True) Then
                        .ValveLossVsTheta.SetYValue(R, .ValveLossVsTheta.GetInterpolatedValue(.ValveLossVsTheta.XValue(R), 2, True, False, 0), 2)
                    End If
                Next
            End With
        End If

    End Sub

#End Region

#Region " Form-Level Events "


    ''' <summary>
    ''' No Handles clause is attached here. When DataOnCloseOK returns False, nothing is transferred
    ''' and the form stays open so the user can correct the entries.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        '
        ' This procedure is called from the BTN_OK click event.
        '
        '******************************************************************************
        If DataOnCloseOK() = True Then
            Transfer_Inertia_Data()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes without calling Transfer_Inertia_Data or TransferValveCvData, so edits made on the
    ''' form are not passed on by this handler.
    ''' </summary>
    Private Sub BTN_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        '******************************************************************************
        ' This procedure is called if the form is canceled.
        '******************************************************************************
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters here. The accept button is chosen from the preference, and LoadFlag is raised
    ''' before the data load. HighlightOn is read and then inverted once by the simulated F2 press.
    ''' Load_Inertia_Data runs, LoadFlag is cleared, and then the picture and highlight are
    ''' refreshed.
    ''' </summary>
    Private Sub CheckValveInertiaModel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Check for entering data
        If ComponentData.GeneralPref.EnterToCloseForm = True Then
            ' With this preference on, pressing Enter anywhere on the form clicks BTN_OK.
            Me.AcceptButton = Me.BTN_OK
        Else
            ' With the preference off, Enter does not close the form.
            Me.AcceptButton = Nothing
        End If

        ' Set the loadflag to avoid junction counting formgotfocus procedure
        LoadFlag = True

        ' Set all the form fonts according to user preference
        CommonControls.SetFonts(Me)

        ' Call CheckHighlight to determine if the highlight is on or off
        '  load the highlight value from the junction module
        HighlightOn = Junction_Mod.CheckHighlight()

        'Toggle highlight for default display
        CheckValveInertiaModel_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

        ' By this point, the simulated F2 press has already inverted HighlightOn from
        ' CheckHighlight's value and painted the fields. For example, True from CheckHighlight
        ' becomes False here, and the fields are painted with SystemColors.Window.
        Load_Inertia_Data()

        ' Clear the loadflag so that the junction count procedures can run.
        LoadFlag = False

        ' The picture is drawn after the data load, from whatever state the model and orientation
        ' controls are in at that point.
        UpdateValvePicture()
        Call ToggleHighlightTwice()
    End Sub

    ''' <summary>
    ''' The Load handler also calls this directly with a made-up F2 event. Only F2 and F1 are
    ''' handled; every other key falls through the Select without effect.
    ''' </summary>
    Private Sub CheckValveInertiaModel_KeyDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '***********************************************************************************************
        ' 
        ' This procedure is called by the form-level keydown event
        ' 
        '***********************************************************************************************
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' KeyData keeps the modifier flags above bit 16 (Shift &H10000, Control &H20000, Alt
        ' &H40000). Integer division by &H10000 leaves 1, 2 or 4, or their sum, so Shift+F2 gives
        ' 1 and Ctrl+Shift+F2 gives 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' In EXE_Mode, any error in this handler is skipped and execution continues at the next
        ' statement.
        If EXE_Mode Then On Error Resume Next

        ' The cases below call the Event procedures for each type of control        
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F2
                ' Turn highlight data entry on and off.
                HighlightOn = Not HighlightOn

                ' Set the menu checkbox to the current highlight status
                If HighlightOn <> ComponentData.ParameterData.Highlight Then
                    ' The menu routine is called only when the form's new state differs from the
                    ' stored parameter setting.
                    FORMMDI.MNU_OptionsHighlight(True)
                End If
                Dim BackColor As Color
                Dim FlyOutBackColor As Color
                ' Check if the value is on or off.  Set the variable BackColor accordingly.
                If HighlightOn = True Then
                    ' When highlighting is on, every field listed below that qualifies gets the
                    ' same highlight color.
                    BackColor = GetHighlightColor()
                    FlyOutBackColor = BackColor
                Else
                    BackColor = SystemColors.Window
                    FlyOutBackColor = SystemColors.Control
                End If

                ' Change the color of the data entry fields
                TXT_DiskInertia.BackColor = BackColor
                TXT_LengthToCG.BackColor = BackColor
                TXT_DiskArea.BackColor = BackColor
                TXT_DiskWeight.BackColor = BackColor
                ' The user fluid mass box is highlighted only while it is enabled. When disabled,
                ' it always gets the window color, whatever HighlightOn is.
                If TXT_FluidMass_User.Enabled Then TXT_FluidMass_User.BackColor = BackColor Else TXT_FluidMass_User.BackColor = SystemColors.Window

                ' Change the spring fields color too
                If Me.OPT_TranslatingNozzlePlug.Checked Then
                    ' The spring fields are highlighted only under the nozzle/plug model. Under
                    ' the swing check model they keep the window color, even when the spring group
                    ' is shown.
                    TXT_SpringConstant.BackColor = BackColor
                    TXT_ValveClosedTorque.BackColor = BackColor
                Else
                    TXT_SpringConstant.BackColor = SystemColors.Window
                    TXT_ValveClosedTorque.BackColor = SystemColors.Window
                End If

                TXT_FullyOpenAngle.BackColor = BackColor
                TXT_FullyClosedAngle.BackColor = BackColor
                ' The orientation angle combo is highlighted only while the specify-angle option
                ' is checked, which matches when that combo is enabled.
                If Me.OPT_ValveOrientation_SpecifyAngle.Checked = True Then
                    CMB_ValveOrientationAngle.BackColor = BackColor
                Else
                    CMB_ValveOrientationAngle.BackColor = SystemColors.Window
                End If

            Case CInt(System.Windows.Forms.Keys.F1)
                ' F1 is marked as handled so the key press is not passed on to the focused
                ' control.
                eventArgs.SuppressKeyPress = True

        End Select
    End Sub

    ''' <summary>
    ''' Shows the swing check image in the flyout, turned to match Rotate. A value of 90 rotates the
    ''' image 270 degrees and makes the panel portrait at 100 by 150. A value of 270 rotates it 90
    ''' degrees and keeps the 150 by 100 panel. Any other value shows the image unrotated.
    ''' </summary>
    Private Sub ShowPicture()
        PIC_ValveOrientationAngle.Image = My.Resources.swing_check_valve
        ' The panel size is reset to landscape on every call, so a portrait size left over from an
        ' earlier 90-degree display does not carry over.
        Me.FlyoutPanel1.Size = New Size(150, 100)
        If Rotate = 90 Then
            PIC_ValveOrientationAngle.Image.RotateFlip(RotateFlipType.Rotate270FlipNone)
            PIC_ValveOrientationAngle.Size = New Size(94, 144)
            Me.FlyoutPanel1.Size = New Size(100, 150)
        ElseIf Rotate = 270 Then
            PIC_ValveOrientationAngle.Image.RotateFlip(RotateFlipType.Rotate90FlipNone)

        End If
        ' With AutoSize, the picture box resizes itself to the rotated image, which takes
        ' precedence over the explicit size set above.
        PIC_ValveOrientationAngle.SizeMode = PictureBoxSizeMode.AutoSize
        PIC_ValveOrientationAngle.Visible = True
        ' The DevExpress flyout panel is shown as a beak popup beside its OwnerControl, which the
        ' hover handler sets.
        FlyoutPanel1.ShowBeakForm()

    End Sub

    ''' <summary>
    ''' Anchors the flyout to the specify-angle option and restarts TIM_WaitToShow. For example,
    ''' "90" leaves Rotate at 90 with the timer running. Text that does not parse, such as "abc",
    ''' makes TryParse leave 0 with the timer still running. "-90" is forced to 0 and the timer is
    ''' stopped.
    ''' </summary>
    Private Sub OPT_ValveOrientation_SpecifyAngle_MouseHover(sender As Object, e As EventArgs)
        Me.FlyoutPanel1.OwnerControl = Me.OPT_ValveOrientation_SpecifyAngle
        ' A Windows Forms timer restarts its interval only when it goes from disabled to enabled,
        ' so it is turned off first. Without this, repeated hovers would not push the delay back.
        Me.TIM_WaitToShow.Enabled = False
        Me.TIM_WaitToShow.Enabled = True
        Integer.TryParse(Me.CMB_ValveOrientationAngle.Text, Me.Rotate)
        If Me.Rotate < 0 Then
            Me.Rotate = 0
            TIM_WaitToShow.Enabled = False
        End If

    End Sub
#End Region
#Region "Translating Nozzle Plug"
    ''' <summary>
    ''' CheckedChanged fires for both checking and unchecking, so work is done only when this option
    ''' becomes checked. The swing check handler does the matching work for the other option.
    ''' </summary>
    Private Sub OPT_TranslatingDiskPlug_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_TranslatingNozzlePlug.Checked = True Then
            Me.FRM_SwingCheck_Model.Text = "Nozzle/Plug Properties"
            Me.LBL_LengthToCG.Text = "Max Travel Length (L):"

            Me.LBL_ValveClosedTorque.Text = "Spring Force with" & vbNewLine & "Valve Closed (F):"
            Me.LBL_DiskArea.Text = "Area (A):"
            Me.LBL_DiskWeight.Text = "Weight (W):"
            Me.BTN_Help_SubmergedWeight.Visible = False
            Dim Index As Integer = 0


            ' In this model the closed-state field holds a force, and the spring constant uses the
            ' SpringConstant unit family.
            LoadUnitsInCombo(Me.CMB_ValveClosedTorqueUnits, UnitFamilyEnum.Force)
            LoadUnitsInCombo(Me.CMB_SpringConstantUnits, UnitFamilyEnum.SpringConstant)
            ' Disk inertia and the open and closed angles play no part in this model, so their
            ' label, box, units and help button are hidden.
            Me.LBL_DiskInertia.Visible = False
            Me.TXT_DiskInertia.Visible = False
            Me.CMB_DiskInertiaUnits.Visible = False
            Me.BTN_Help_SwingCheckInertia.Visible = False
            Me.OPT_FluidMass_Calculated.Text = "Calculated (recommended)"
            Me.FRM_ValveCvData.Text = "Valve Loss vs. Position (Travel Length)"
            Me.LBL_FullyOpenAngle.Visible = False
            Me.LBL_FullyClosedAngle.Visible = False
            Me.TXT_FullyOpenAngle.Visible = False
            Me.TXT_FullyClosedAngle.Visible = False
            Me.LBL_FullyOpenDeg.Visible = False
            Me.LBL_FullyClosedDeg.Visible = False

            ' Switching models discards every row typed into the loss grid, then the headers are
            ' rebuilt for this model's column count.
            GRD_CvVsTheta.Clear()
            LoadValveCvDataGridHeaders()

            Me.CHK_SwingIncludeSpring.Visible = False
            ' The include-spring box is hidden but forced on, because this model always has a
            ' spring. If the value changes, its handler expands the spring group and shows its
            ' controls.
            Me.CHK_SwingIncludeSpring.Checked = True

            Me.GRP_CounterweightLever.Visible = False
            ' Unchecking the counterweight box runs its handler when the value changes, which
            ' collapses the group and hides its contents, along with hiding the group itself.
            Me.CHK_SwingEnableCounterweight.Checked = False
            Me.GRP_SpringProperties.Text = "Spring Properties"
            UpdateValvePicture()
            ToggleHighlightTwice()

        End If
    End Sub

#End Region

#Region " Swing Check "

    ''' <summary>
    ''' Runs only when the swing check option becomes checked. It mirrors the nozzle/plug handler,
    ''' but it loads torque units and builds a per-degree torque list for the spring constant. It
    ''' also loads the counterweight unit combos and shows the inertia and angle controls. It clears
    ''' the loss grid, leaves the spring optional, and clears the counterweight box.
    ''' </summary>
    Private Sub OPT_SwingCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If OPT_SwingCheck.Checked = True Then
            ' This procedure switches frame and labels for proper swing check valve model
            ' calculations with counterweights and inertia
            Me.FRM_SwingCheck_Model.Text = "Disk Properties"

            Me.LBL_LengthToCG.Text = "Distance to CG (L):"

            Me.LBL_ValveClosedTorque.Text = "Spring Torque with" & vbNewLine & "Valve Closed (T):"
            Me.LBL_DiskArea.Text = "Area (A):"
            Me.LBL_DiskWeight.Text = "Weight (submerged, W):"
            Me.BTN_Help_SubmergedWeight.Visible = True
            Dim Index As Integer

            ' Load the torque units into the combo.
            LoadUnitsInCombo(Me.CMB_ValveClosedTorqueUnits, UnitFamilyEnum.Torque)


            '***************************************************************************
            ' Swing Check Counterweight/Lever
            '***************************************************************************

            ''Load units Counterweight tab
            LoadUnitsInCombo(Me.CMB_Counterweight_CGUnits, UnitFamilyEnum.Length)
            ' The counterweight weight uses force units, and its inertia uses the Inertia family.
            LoadUnitsInCombo(Me.CMB_Counterweight_WeightUnits, UnitFamilyEnum.Force)
            LoadUnitsInCombo(Me.CMB_Counterweight_InertiaUnits, UnitFamilyEnum.Inertia)

            ' Load the torque per degree units into the spring constant combo.
            With Me.CMB_SpringConstantUnits
                ' Suspend drawing.
                Index = 0
                ' The per-degree list is built by hand because no unit family supplies torque per
                ' degree. Binding is bracketed so the combo does not redraw for each added item.
                .BindStart()
                With UnitFamily(UnitFamilyEnum.Torque)

                    ' Unit indices in UnitFamily run from 1 to NumUnits.
                    For Index = 1 To UnitFamily(UnitFamilyEnum.Torque).NumUnits
                        ' Only units whose Status is 1 are offered. Each entry's display and name
                        ' texts get "/deg" appended, and the family index is kept as the item
                        ' value.
                        If .UnitType(Index).Status = 1 Then
                            Me.CMB_SpringConstantUnits.RENVEVIAListAdd(.UnitType(Index).AlternateUnit & "/deg", .UnitType(Index).Name & "/deg", Index)
                        End If
                    Next
                End With
                ' Resume drawing.
                .BindEnd()

                Dim ListIndex As Integer = -1
                ' The first choice is the preferred torque unit with "/deg" appended, for example
                ' a preferred unit "X" is looked up as "X/deg". A result of -1 means no match was
                ' found.
                ListIndex = CMB_SpringConstantUnits.RENVEVIAListGetIndex(ComponentData.ParameterData.PreferredUnits(UnitFamilyEnum.Torque) & "/deg")
                If ListIndex >= 0 Then
                    Me.CMB_SpringConstantUnits.SelectedItem = Me.CMB_SpringConstantUnits.RENVEVIAList(ListIndex)
                Else
                    ' The fallback looks up the torque family's entry for the current unit system,
                    ' passed as it stands without "/deg".
                    ListIndex = Me.CMB_SpringConstantUnits.RENVEVIAListGetIndex(UnitFamily(UnitFamilyEnum.Torque)(ComponentData.ParameterData.UnitSystem))

                    If ListIndex >= 0 Then
                        Me.CMB_SpringConstantUnits.SelectedItem = Me.CMB_SpringConstantUnits.RENVEVIAList(ListIndex)
                    ElseIf Me.CMB_SpringConstantUnits.RENVEVIAList.Count > 0 Then
                        Me.CMB_SpringConstantUnits.SelectedItem = Me.CMB_SpringConstantUnits.RENVEVIAList(0)
                    End If
                End If
            End With

            Me.LBL_DiskInertia.Visible = True
            Me.TXT_DiskInertia.Visible = True
            Me.CMB_DiskInertiaUnits.Visible = True
            Me.BTN_Help_SwingCheckInertia.Visible = True
            Me.OPT_FluidMass_Calculated.Text = "Sphere (disk diameter, recommended)"
            Me.FRM_ValveCvData.Text = "Valve Loss vs. Position (Θ)"
            Me.LBL_FullyOpenAngle.Visible = True
            Me.LBL_FullyClosedAngle.Visible = True
            Me.LBL_FullyOpenAngle.Text = "Θ when Fully Open:"
            Me.LBL_FullyClosedAngle.Text = "Θ when Fully Closed:"
            Me.LBL_FullyOpenDeg.Visible = True
            Me.LBL_FullyClosedDeg.Visible = True
            Me.TXT_FullyClosedAngle.Visible = True
            Me.TXT_FullyOpenAngle.Visible = True
            ' As with the other model, changing model clears the grid's contents before the
            ' headers are rebuilt.
            GRD_CvVsTheta.Clear()
            LoadValveCvDataGridHeaders()

            Me.CHK_SwingIncludeSpring.Visible = True
            ' The spring is optional for swing check valves. Unchecking collapses the spring group
            ' through its handler when the value changes.
            Me.CHK_SwingIncludeSpring.Checked = False
            Me.GRP_CounterweightLever.Visible = True
            Me.CHK_SwingEnableCounterweight.Checked = False

            Me.GRP_SpringProperties.Text = ""

            UpdateValvePicture()
            ToggleHighlightTwice()
        End If

    End Sub


    ''' <summary>
    ''' CWRefActive is raised only while counterweighting is enabled. Entering the collapsed,
    ''' disabled group leaves it as it was.
    ''' </summary>
    Private Sub GRP_CounterweightLever_MouseEnter(sender As Object, e As EventArgs) Handles GRP_CounterweightLever.MouseEnter
        If Me.CHK_SwingEnableCounterweight.Checked = True Then
            CWRefActive = True
        End If

    End Sub

    ''' <summary>
    ''' MouseLeave also fires when the pointer moves onto a child control inside the group. Testing
    ''' the cursor against the display rectangle keeps the flag set in that case and clears it only
    ''' when the pointer has really left.
    ''' </summary>
    Private Sub GRP_CounterweightLever_MouseLeave(sender As Object, e As EventArgs) Handles GRP_CounterweightLever.MouseLeave
        Dim pt As Point
        pt = GRP_CounterweightLever.PointToClient(Cursor.Position)
        If GRP_CounterweightLever.DisplayRectangle.Contains(pt) = False Then
            CWRefActive = False
        End If
    End Sub

    ''' <summary>
    ''' This shares the BaseRefActive flag with the Cv data frame, so either frame sets it.
    ''' </summary>
    Private Sub FRM_SwingCheckModel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        BaseRefActive = True
    End Sub

    ''' <summary>
    ''' Uses the same child-control check as the counterweight group, so moving onto a text box
    ''' inside the frame does not clear BaseRefActive.
    ''' </summary>
    Private Sub FRM_SwingCheckModel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        Dim pt As Point
        pt = FRM_SwingCheck_Model.PointToClient(Cursor.Position)
        If FRM_SwingCheck_Model.DisplayRectangle.Contains(pt) = False Then
            BaseRefActive = False
        End If
    End Sub

    Private Sub FRM_ValveCvData_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        BaseRefActive = True
    End Sub

    ''' <summary>
    ''' This can clear BaseRefActive even when it was set by the other frame. Both frames use the
    ''' same in-bounds test.
    ''' </summary>
    Private Sub FRM_ValveCvData_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        Dim pt As Point
        pt = FRM_ValveCvData.PointToClient(Cursor.Position)
        If FRM_ValveCvData.DisplayRectangle.Contains(pt) = False Then
            BaseRefActive = False
        End If
    End Sub

    ''' <summary>
    ''' Each text box below sets its own flag on enter and clears it on leave. The text boxes have
    ''' no children, so no bounds check is needed.
    ''' </summary>
    Private Sub TXT_LengthToCG_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        LengthActive = True
    End Sub

    Private Sub TXT_LengthToCG_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        LengthActive = False
    End Sub

    Private Sub TXT_DiskArea_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        AreaActive = True
    End Sub

    Private Sub TXT_DiskArea_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        AreaActive = False
    End Sub

    Private Sub TXT_DiskWeight_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        WeightActive = True
    End Sub

    Private Sub TXT_DiskWeight_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        WeightActive = False
    End Sub

    Private Sub TXT_DiskInertia_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        InertiaActive = True
    End Sub

    Private Sub TXT_DiskInertia_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        InertiaActive = False
    End Sub

    ''' <summary>
    ''' Both angle boxes share ThetaActive. Leaving either one clears it.
    ''' </summary>
    Private Sub TXT_FullyClosedAngle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        ThetaActive = True

    End Sub

    Private Sub TXT_FullyClosedAngle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        ThetaActive = False
    End Sub

    Private Sub TXT_FullyOpenAngle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        ThetaActive = True
    End Sub

    Private Sub TXT_FullyOpenAngle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        ThetaActive = False
    End Sub

    Private Sub TXT_SpringConstant_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        SpringActive = True
    End Sub

    Private Sub TXT_SpringConstant_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        SpringActive = False
    End Sub

    ''' <summary>
    ''' This box holds a torque under the swing check model and a force under the nozzle/plug model,
    ''' so its flag covers both meanings.
    ''' </summary>
    Private Sub TXT_ValveClosedTorque_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is within this control
        '******************************************************************************
        TorqueForceActive = True
    End Sub

    Private Sub TXT_ValveClosedTorque_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' The cursor is outside this control
        '******************************************************************************
        TorqueForceActive = False
    End Sub
    ''' <summary>
    ''' The counterweight fields use their own CW flags, separate from the disk fields.
    ''' </summary>
    Private Sub TXT_Counterweight_CG_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_CG.MouseEnter
        ' This TXT is active when the cursor is inside the TXT box.
        '******************************************************************************

        CWLengthActive = True
    End Sub

    Private Sub TXT_Counterweight_CG_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_CG.MouseLeave
        '******************************************************************************
        ' This TXT is inactive when the cursor is outside the TXT box.
        '******************************************************************************
        CWLengthActive = False
    End Sub
    Private Sub TXT_Counterweight_LeverWeight_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverWeight.MouseEnter
        ' This TXT is active when the cursor is inside the TXT box.
        '******************************************************************************
        CWWeightActive = True
    End Sub

    Private Sub TXT_Counterweight_LeverWeight_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverWeight.MouseLeave
        '******************************************************************************
        ' This TXT is inactive when the cursor is outside the TXT box.
        '******************************************************************************
        CWWeightActive = False
    End Sub
    Private Sub TXT_Counterweight_LeverInertia_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverInertia.MouseEnter
        ' This TXT is active when the cursor is inside the TXT box.
        '******************************************************************************

        CWInertiaActive = True
    End Sub

    Private Sub TXT_Counterweight_LeverInertia_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverInertia.MouseLeave
        '******************************************************************************
        ' This TXT is inactive when the cursor is outside the TXT box.
        '******************************************************************************
        CWInertiaActive = False
    End Sub
    ''' <summary>
    ''' The lever angle box drives CWBetaActive.
    ''' </summary>
    Private Sub TXT_Counterweight_LeverAngle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverAngle.MouseEnter
        ' This TXT is active when the cursor is inside the TXT box.
        '******************************************************************************

        CWBetaActive = True
    End Sub

    Private Sub TXT_Counterweight_LeverAngle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_Counterweight_LeverAngle.MouseLeave
        '******************************************************************************
        ' This TXT is inactive when the cursor is outside the TXT box.
        '******************************************************************************
        CWBetaActive = False
    End Sub

    ''' <summary>
    ''' The orientation angle combo drives AlphaActive.
    ''' </summary>
    Private Sub CMB_ValveOrientationAngle_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' This combobox is active when the cursor is inside the combobox
        '******************************************************************************
        AlphaActive = True
    End Sub

    Private Sub CMB_ValveOrientationAngle_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '******************************************************************************
        ' This combobox is inactive when the cursor is outside the combobox
        '******************************************************************************
        AlphaActive = False
    End Sub

    ''' <summary>
    ''' Unchecking only disables the angle combo. Checking enables it, then redraws the picture and
    ''' refreshes the highlight so the combo takes the highlight color.
    ''' </summary>
    Private Sub OPT_ValveOrientation_SpecifyAngle_CheckedChanged(sender As Object, e As EventArgs)
        If OPT_ValveOrientation_SpecifyAngle.Checked = False Then
            CMB_ValveOrientationAngle.Enabled = False
        Else
            CMB_ValveOrientationAngle.Enabled = True
            UpdateValvePicture()
            Call ToggleHighlightTwice()
        End If
    End Sub
    ''' <summary>
    ''' Expanding the group to 100 shows the horizontal option, and collapsing it to 24 hides that
    ''' option. In both cases the horizontal option is then checked and the angle combo disabled, so
    ''' any chosen angle option is reset. The picture is redrawn before that reset happens.
    ''' </summary>
    Private Sub GRP_ValveOrientation_CheckedChanged()
        If GRP_ValveOrientation.AFTCheckBox.Checked Then
            GRP_ValveOrientation.Height = 100
            OPT_ValveOrientation_Horizontal.Visible = True
            GRP_ValveOrientation.AFTText = "Custom Orientation"
        Else
            GRP_ValveOrientation.Height = 24
            OPT_ValveOrientation_Horizontal.Visible = False
            GRP_ValveOrientation.AFTText = "Custom Orientation (Horizontal Default)"
        End If
        UpdateValvePicture()
        OPT_ValveOrientation_Horizontal.Checked = True
        CMB_ValveOrientationAngle.Enabled = False
    End Sub
    ''' <summary>
    ''' Expands the counterweight group to 155 and shows its contents, or collapses it to 24 and
    ''' hides them. CWRefActive is set to match, and the picture is redrawn afterwards.
    ''' </summary>
    Private Sub CHK_SwingEnableCounterweight_CheckedChanged() Handles CHK_SwingEnableCounterweight.CheckedChanged
        Dim sourceContainer As Object
        If CHK_SwingEnableCounterweight.Checked Then
            GRP_CounterweightLever.Height = 155
            CWRefActive = True
            sourceContainer = GRP_CounterweightLever
            ' HideUnhideGroupBoxControls takes its container ByRef as Object, so the group box is
            ' routed through an Object variable. The same reference is then assigned back to the
            ' field.
            HideUnhideGroupBoxControls(sourceContainer, True)
            GRP_CounterweightLever = sourceContainer
        Else
            GRP_CounterweightLever.Height = 24
            CWRefActive = False
            sourceContainer = GRP_CounterweightLever
            HideUnhideGroupBoxControls(sourceContainer, False)
            GRP_CounterweightLever = sourceContainer
        End If
        UpdateValvePicture()

    End Sub
    ''' <summary>
    ''' The user mass box and its units are enabled only while this option is checked. Enabled is
    ''' changed before ToggleHighlightTwice runs, and the F2 branch of the key handler colors this
    ''' box by its Enabled state.
    ''' </summary>
    Private Sub OPT_FluidMass_User_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FluidMass_User.CheckedChanged
        If OPT_FluidMass_User.Checked = False Then
            Me.TXT_FluidMass_User.Enabled = False
            Me.CMB_FluidMass_UserUnits.Enabled = False
        Else
            Me.TXT_FluidMass_User.Enabled = True
            Me.CMB_FluidMass_UserUnits.Enabled = True
        End If
        ToggleHighlightTwice()
    End Sub
    ''' <summary>
    ''' Expands the spring group to 84 or collapses it to 20, then moves the orientation group to
    ''' sit 3 pixels below it. For example, with the spring group's top at 200, checking puts the
    ''' orientation group at 287 and unchecking puts it at 223.
    ''' </summary>
    Private Sub CHK_SwingIncludeSpring_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CHK_SwingIncludeSpring.CheckedChanged
        Dim sourceContainer As Object
        If CHK_SwingIncludeSpring.Checked Then
            GRP_SpringProperties.Height = 84
            GRP_ValveOrientation.Location = New Point(GRP_ValveOrientation.Location.X, GRP_SpringProperties.Bottom + 3)
            sourceContainer = GRP_SpringProperties
            HideUnhideGroupBoxControls(sourceContainer, True)
            GRP_SpringProperties = sourceContainer
        Else
            GRP_SpringProperties.Height = 20
            GRP_ValveOrientation.Location = New Point(GRP_ValveOrientation.Location.X, GRP_SpringProperties.Bottom + 3)

            sourceContainer = GRP_SpringProperties
            HideUnhideGroupBoxControls(sourceContainer, False)
            GRP_SpringProperties = sourceContainer

        End If
        UpdateValvePicture()
    End Sub
    'Hide unhide groupbox Controls Container inside other container i.e. sourceContainer.Controls
    Private Sub HideUnhideGroupBoxControls(ByRef SourceContainer As Object, ByVal Visible As Boolean)
        ' The loop is late-bound through Option Strict Off, and only the container's direct
        ' children are touched. Check boxes are skipped so the group's own enabling check box
        ' stays visible and clickable while the group is collapsed.
        For Each ctl As Object In SourceContainer.Controls
            'exclude checkbox from invisiblity in group box
            If Not TypeOf ctl Is CheckBox Then
                ctl.Visible = Visible
            End If
        Next ctl
    End Sub
    ''' <summary>
    ''' This handler only disables the user mass fields. They are enabled again by the user-option
    ''' handler when that option becomes checked.
    ''' </summary>
    Private Sub OPT_FluidMass_None_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_FluidMass_None.CheckedChanged
        If OPT_FluidMass_None.Checked = True Then
            Me.CMB_FluidMass_UserUnits.Enabled = False
            Me.TXT_FluidMass_User.Enabled = False
        End If
    End Sub
#End Region
End Class
