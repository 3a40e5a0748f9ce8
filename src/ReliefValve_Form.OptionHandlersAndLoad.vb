' Event handlers for the relief valve form react to option buttons, check boxes, pipe labels and
' transient grids, and the form's Load handler prepares images and takes snapshots of the junction
' on entry. Most option handlers reshape the form: they reload unit combos, show, enable or clear
' frames, tabs and grids, then call ConfigureReliefValveControls, redisplay curve data and re-run
' ToggleHighlightTwice when HighlightOn is set. LoadFlag is the shared guard: steps that change
' data or draw attention run only when it is False, so loading the form does not alter stored
' values. FormJctObj is the junction being edited, and these handlers write CurveFitType,
' PressureType and RawDataFileName into it. Option Compare Text makes every string comparison in
' the file case-insensitive.
Option Compare Text

#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports C1.C1Report
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.Utils
#End Region ' Imports used by this file

Partial Friend Class ReliefValve_Form
   Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Switches the form into resistance-curve mode when the option becomes checked; when it is
   ''' unchecked only ChkCustomVal runs, and only outside loading. On Error Resume Next means a
   ''' failing statement is skipped and the rest of the layout still runs.
   ''' </summary>
   Private Sub OPT_Loss_ResistanceCurve_CheckedChanged(sender As Object, e As EventArgs)
       Dim ctrl As New Control

       'Turns on and off pressure/flow curve data controls for the user.
       On Error Resume Next

       ' ChkCustomVal runs only on user changes, not while the form is being filled in.
       If Not LoadFlag Then
           ChkCustomVal(CMB_CustomList)
       End If

       If OPT_Loss_ResistanceCurve.Checked Then
           If Not LoadFlag Then
               ' Any curve fit type outside the range Polynomial to XYInterpolation is reset to
               ' Polynomial; for example, a value below Polynomial becomes Polynomial. A value
               ' inside the range is kept, and nothing changes while loading.
               If (FormJctObj.SpecificJunctionType.CurveFitType < curvefittypeEnums.curvefittypePolynomial) _
               OrElse (FormJctObj.SpecificJunctionType.CurveFitType > curvefittypeEnums.curvefittypeXYInterpolation) Then
                   FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
               End If
           End If

           ' Curve mode implies nonlinear loss, so the full-open loss entry is disabled and
           ' blanked, and the curve tab is shown in its place.
           OPT_NonlinearLoss.Checked = True
           BTN_ConstantsArrow.Visible = True
           BTN_ConstantsArrow.Enabled = True
           TXT_FullOpenLoss.Enabled = False
           LBL_FullOpenLoss.Enabled = False
           TAB_Curve.Top = 19
           TAB_Curve.Visible = True
           TXT_FullOpenLoss.Text = ""
           TAB_Curve.Enabled = True

           'Added on 09/27/2012 to highlight the Edit Arrow Curve button when needed.
           If BTN_ConstantsArrow.Visible And BTN_ConstantsArrow.Enabled And Not LoadFlag Then
               BTN_ConstantsArrow.Focus()
               ButtonFlash(True)
           End If
           '------------------------

           OPT_ApplyTransient_None.Checked = True
           ' Curve mode resets the transient settings to None and empties both opening and closing
           ' transient grids before disabling their frames.
           GRD_TransientData_OpeningTransient.Clear()
           GRD_TransientData_ClosingTransient.Clear()
           EnableControlsInContainer(Me, FRM_ApplyTransient, False, False, True)
           EnableControlsInContainer(Me, FRM_TransientData, False, False, True)

           TAB_Curve.Visible = True
           TAB_Curve_Graph.TabVisible = True
           TAB_Curve_ParametersAndConstants.TabVisible = True
           FRM_Loss.Visible = False
           FRM_CdALoss.Visible = False
           ' Places the restricted-area frame 8 pixels right of the base-area text box; with Left
           ' 100 and Width 80 it lands at 188.
           FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 8
           EnableControlsInContainer(Me, FRM_RestrictedArea, True, False, True)   'Added to check disabled controls and disable/enable parent GB on 09/07/2012.


           ' The loss-multipliers tab is selected only when automated sizing is used, and the
           ' multiplier controls are laid out in their taller arrangement (Shorten False).
           If IsAutomatedSizingUsedAny() Then
               TAB_Curve.SelectedTab = TAB_Curve_LossMultipliers
               ResizeLossMultipliersControlsForArrowANS(False)
           Else
               TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants
           End If
           LossControlArrangement(Me, 1)

           'Update the curve data grids. (Added 08/28/2012)
           DisplaySpecWinCurveData(Me, FormJctObj, 0)

           'Update the optimization data grid.
           SpecWindowLoadMultiplierHeaders(Me, False, "", True, False, False, 0)

           'Added 08/20/2014:
           'If in this form we are using non-linear loss (as we used to use), then we should probably highlight the 
           '"Edit Conditions" button before going to the constants form in order that we can avoid clearing the 
           'curve grid data.  Otherwise the program will automatically empty the curve data if we choose to go to 
           'the Edit Conditions form before the Edit Constants form.  This characteristic of selecting the next
           'form to be highlighted after another form is visited depends on the value of the FormActivate variable
           'determined by which button is pushed (in the ButtonFlash subroutine).
           'Modified 11/21/2012
           'User Request: When switching from curves to loss multipliers the program should encourage the user
           'to go to the Edit Constants button....
           '-------------------------------------------------------
           If OPT_NonlinearLoss.Checked Then
               ' Because OPT_NonlinearLoss was checked earlier in this branch, the jump normally
               ' skips the BTN_Constants flash, and only the arrow button is focused and flashed.
               GoTo AfterConstantsButtonFlash
           Else
               If BTN_Constants.Visible And BTN_Constants.Enabled And Not LoadFlag Then
                   BTN_Constants.Focus()
                   ButtonFlash(True)
               End If
           End If

AfterConstantsButtonFlash:
           ' Focus and flashing are skipped during loading so that opening the form does not steal
           ' focus.
           If BTN_ConstantsArrow.Visible And BTN_ConstantsArrow.Enabled And Not LoadFlag Then
               BTN_ConstantsArrow.Focus()
               ButtonFlash(True)
           End If

           ' The constants grid is resized after the tab choice and before the highlight is
           ' refreshed.
           SizeGridGeneric(GRD_Constants, 10, 0, False, False)

           'Need to decide which tab should be active, based on if the user is using Optimization or not.
           If Not IsAutomatedSizingUsedAny() Then
               TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants
           End If

           If HighlightOn Then
               ToggleHighlightTwice()
           End If

           'Reset the C(v) - X(T) grid and tab upon conversion away from using pipe friction. 11/20/2012
           GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
           ' After the C(v) - X(T) grid content is cleared its headers are reloaded, and its frame
           ' is disabled because curve mode does not use it.
           LoadCvXtGridHeaders()
           FRM_Cv_Xt.Enabled = False
       End If
   End Sub

   ''' <summary>
   ''' Sets fixed pixel positions for the loss-multiplier tab. True gives a lower, shorter tab (Top
   ''' 200, Height 195). False makes it taller (Height 228) and leaves its Top unchanged. Each label
   ''' sits 3 pixels below its combo in both layouts so their text lines up.
   ''' </summary>
   Private Sub ResizeLossMultipliersControlsForArrowANS(Shorten As Boolean)
       If Shorten Then
           TAB_Curve.Top = 200
           TAB_Curve.Height = 195
           GRD_LossMultiplier.Height = 103
           LBL_MultiplierDiameterUnits.Top = 116
           CMB_MultiplierDiameterUnits.Top = 113
           LBL_OptionalColor.Top = 113
           BTN_EditLossGrid.Top = 139
           BTN_GetNominalID.Top = 139
           BTN_ScaleMultiplier.Top = 139
       Else
           TAB_Curve.Height = 228
           GRD_LossMultiplier.Height = 126
           LBL_MultiplierDiameterUnits.Top = 139
           CMB_MultiplierDiameterUnits.Top = 136
           LBL_OptionalColor.Top = 136
           BTN_EditLossGrid.Top = 152
           BTN_GetNominalID.Top = 177
           BTN_ScaleMultiplier.Top = 177
       End If
   End Sub

   ''' <summary>
   ''' The absolute and relative handlers both just reload the transient grid headers, so each
   ''' change of the pair, checked or unchecked, rebuilds them.
   ''' </summary>
   Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(sender As Object, e As System.EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged
       Call LoadTransientGridHeaders()
   End Sub

   Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(sender As Object, e As System.EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
       Call LoadTransientGridHeaders()
   End Sub

   ''' <summary>
   ''' Head loads unit set 0 into the initial pressure combo and the pressure option loads set 1;
   ''' both run on check and uncheck.
   ''' </summary>
   Private Sub OPT_InitialPressure_Head_CheckedChanged(sender As Object, e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
       LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
   End Sub

   Private Sub OPT_InitialPressure_Pressure_CheckedChanged(sender As Object, e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
       LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
   End Sub

   ''' <summary>
   ''' Enables the cost database list and set-cost button only when the cost data type is monetary.
   ''' </summary>
   Private Sub OPT_IncludeCost_All_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
       If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
           LBL_CostDBDesc.Enabled = True
           LST_CostsInfo.Enabled = True
           BTN_SetJctCost.Enabled = True
       Else
           LBL_CostDBDesc.Enabled = False
           LST_CostsInfo.Enabled = False
           BTN_SetJctCost.Enabled = False
       End If

       ' Picks arguments from whichever cost option is checked, not from the sender, so either
       ' handler of a toggling pair yields the same call: DoNotInclude gives (-1, 0),
       ' CostReportOnly (0, 1) and All (1, 2), each with the count of selected constraints.
       If OPT_IncludeCost_DoNotInclude.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_All.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
       End If
   End Sub

   Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
       'Implemented 03/22/2016.
       'Added on 12/05/2014 (modified from the OPT_IncludeCost_DoNotInclude_CheckedChanged() subroutine).
       '------------------------------------------------------------
       'Modified 04/09/2014:
       'I added this block check for the optimization radio button change. 
       'This matches the check made in the OPT_IncludeCost_DoNotInclude_Checked subroutine below.
       If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
           LBL_CostDBDesc.Enabled = True
           LST_CostsInfo.Enabled = True
           BTN_SetJctCost.Enabled = True
       Else
           LBL_CostDBDesc.Enabled = False
           LST_CostsInfo.Enabled = False
           BTN_SetJctCost.Enabled = False
       End If

       If OPT_IncludeCost_DoNotInclude.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_All.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
       End If
   End Sub

   ''' <summary>
   ''' Unlike the other two cost options, this handler always disables the cost controls, whatever
   ''' the cost data type.
   ''' </summary>
   Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
       'Added on 08/16/2013:
       LBL_CostDBDesc.Enabled = False
       LST_CostsInfo.Enabled = False
       BTN_SetJctCost.Enabled = False

       If OPT_IncludeCost_DoNotInclude.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
       ElseIf OPT_IncludeCost_All.Checked Then
           CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
       End If
   End Sub

   ''' <summary>
   ''' A right-button press shows the pipe tooltip for the number in LBL_ConnectedPipe_Downstream,
   ''' anchored to that label. The matching MouseUp hides it, so it stays visible only while the
   ''' button is held.
   ''' </summary>
   Private Sub LBL_DownstreamPipe_MouseDown(sender As System.Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseDown
       If e.Button = Windows.Forms.MouseButtons.Right Then
           Try
               Dim lbl As String = LBL_ConnectedPipe_Downstream.Text
               ' CInt throws on text such as "None", and the Catch then shows nothing. Numeric
               ' text is rounded, so "7.6" selects pipe 8.
               Dim Datum As Integer = CInt(lbl)
               globalToolTipShow(objtypesEnum.objtypePipe, Datum, LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)       'High-level subroutine
           Catch ex As Exception
               'Just display nothing because the string in the pipe connection label is not a numeric.
           End Try
       End If
   End Sub

   ''' <summary>
   ''' Hides the shared tooltip on right-button release; the left button never shows or hides it.
   ''' </summary>
   Private Sub LBL_DownstreamPipe_MouseUp(sender As System.Object, e As MouseEventArgs) Handles LBL_DownstreamPipe.MouseUp
       If e.Button = Windows.Forms.MouseButtons.Right Then
           globalToolTip.Hide()
       End If
   End Sub

   ''' <summary>
   ''' Same behaviour as the downstream label, reading and anchoring to LBL_ConnectedPipe_Upstream.
   ''' </summary>
   Private Sub LBL_UpstreamPipe_MouseDown(sender As System.Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseDown
       If e.Button = Windows.Forms.MouseButtons.Right Then
           Try
               Dim lbl As String = LBL_ConnectedPipe_Upstream.Text
               Dim Datum As Integer = CInt(lbl)
               globalToolTipShow(objtypesEnum.objtypePipe, Datum, LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)          'High-level subroutine
           Catch ex As Exception
               'Just display nothing because the string in the pipe connection label is not a numeric.
           End Try
       End If
   End Sub

   Private Sub LBL_UpstreamPipe_MouseUp(sender As System.Object, e As MouseEventArgs) Handles LBL_UpstreamPipe.MouseUp
       If e.Button = Windows.Forms.MouseButtons.Right Then
           globalToolTip.Hide()
       End If
   End Sub

   ''' <summary>
   ''' Right-clicking the connected-pipe label itself behaves like right-clicking
   ''' LBL_DownstreamPipe.
   ''' </summary>
   Private Sub LBL_ConnectedPipe_Downstream_MouseDown(sender As System.Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseDown
       If e.Button = Windows.Forms.MouseButtons.Right Then
           Try
               Dim lbl As String = LBL_ConnectedPipe_Downstream.Text
               Dim Datum As Integer = CInt(LBL_ConnectedPipe_Downstream.Text)
               globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Downstream.Text), LBL_ConnectedPipe_Downstream, PopUpConstants.popupSelectData, False)       'High-level subroutine
           Catch ex As Exception
               'Just display nothing because the string in the pipe connection label is not a numeric.
           End Try
       End If
   End Sub

   Private Sub LBL_ConnectedPipe_Downstream_MouseUp(sender As System.Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Downstream.MouseUp
       If e.Button = Windows.Forms.MouseButtons.Right Then
           globalToolTip.Hide()
       End If
   End Sub

   ''' <summary>
   ''' Upstream counterpart of the connected-pipe handler above.
   ''' </summary>
   Private Sub LBL_ConnectedPipe_Upstream_MouseDown(sender As System.Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseDown
       If e.Button = Windows.Forms.MouseButtons.Right Then
           Try
               Dim lbl As String = LBL_ConnectedPipe_Upstream.Text
               Dim Datum As Integer = CInt(LBL_ConnectedPipe_Upstream.Text)
               globalToolTipShow(objtypesEnum.objtypePipe, CInt(LBL_ConnectedPipe_Upstream.Text), LBL_ConnectedPipe_Upstream, PopUpConstants.popupSelectData, False)       'High-level subroutine
           Catch ex As Exception
               'Just display nothing because the string in the pipe connection label is not a numeric.
           End Try
       End If
   End Sub

   Private Sub LBL_ConnectedPipe_Upstream_MouseUp(sender As System.Object, e As MouseEventArgs) Handles LBL_ConnectedPipe_Upstream.MouseUp
       If e.Button = Windows.Forms.MouseButtons.Right Then
           globalToolTip.Hide()
       End If
   End Sub

   ''' <summary>
   ''' Rebuilds the pressure illustration image list from resources and sets the three valve-type
   ''' option images.
   ''' </summary>
   Private Sub LoadImages()
       IMG_PressureIllustrations.Images.Clear()

       ' Images are added in sequence, so each illustration's list index equals its resource
       ' suffix, 0 to 8.
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations00)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations01)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations02)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations03)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations04)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations05)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations06)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations07)
       IMG_PressureIllustrations.Images.Add(My.Resources.ValveRelief_Impulse_PressureIllustrations08)

       OPT_ValveType_Exit.Image = My.Resources.ValveRelief_Impulse_ValveType_Exit

       OPT_ValveType_InlineExit.Image = My.Resources.ValveRelief_Impulse_ValveType_InlineExit

       OPT_ValveType_Internal.Image = My.Resources.ValveRelief_Impulse_ValveType_Internal
   End Sub

   ''' <summary>
   ''' Sets the Enter-key behaviour, fonts and image transparency, refreshes the highlight, and
   ''' records two BuildData strings for the junction.
   ''' </summary>
   Private Sub ReliefValveForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
       ' With EnterToCloseForm set, pressing Enter triggers BTN_OK; otherwise Enter has no
       ' form-level action.
       If GeneralPref.EnterToCloseForm Then
           Me.AcceptButton = BTN_OK
       Else
           Me.AcceptButton = Nothing
       End If

       SetFonts(Me)

       ' The images are cast to Bitmap so MakeTransparent can be applied. Each one is then
       ' assigned back to its control so the control shows the changed bitmap.
       Dim bmValveInternal As Bitmap = CType(OPT_ValveType_Internal.Image, Bitmap)
       Dim bmValveExit = CType(OPT_ValveType_Exit.Image, Bitmap)
       Dim bmValveInlineExit = CType(OPT_ValveType_InlineExit.Image, Bitmap)
       Dim bmPressureIllustrations = CType(PIC_PressureIllustration.Image, Bitmap)

       ' Every pixel of exactly this RGB color becomes transparent; other shades stay opaque.
       bmValveInternal.MakeTransparent(Color.FromArgb(255, 174, 201))
       OPT_ValveType_Internal.Image = bmValveInternal

       bmValveExit.MakeTransparent(Color.FromArgb(255, 174, 201))
       OPT_ValveType_Exit.Image = bmValveExit

       bmValveInlineExit.MakeTransparent(Color.FromArgb(255, 174, 201))
       OPT_ValveType_InlineExit.Image = bmValveInlineExit

       bmPressureIllustrations.MakeTransparent(Color.FromArgb(255, 174, 201))
       PIC_PressureIllustration.Image = bmPressureIllustrations

       If HighlightOn Then
           Call ToggleHighlightTwice()
       End If

       ' SuppressClearOutput is raised before the two BuildData calls. They differ only in the
       ' second argument (False for the full string, True for the output-dependent one) and are
       ' stored in separate form fields.
       SuppressClearOutput = True
       FullBuildStringUponFormEntry = FormJctObj.BuildData(False, False)
       OutputDependentBuildStringUponEntry = FormJctObj.BuildData(False, True)

   End Sub

   ''' <summary>
   ''' A right click opens the mEditGrid menu at the mouse position.
   ''' </summary>
   Private Sub GRD_TransientData_ClosingTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_ClosingTransient.BeforeMouseDown
       If e.Button = System.Windows.Forms.MouseButtons.Right Then
           Me.mEditGrid.Show(sender, e.X, e.Y)
           ' Cancelling stops the grid from also handling the right click itself.
           e.Cancel = True
       End If
   End Sub

   ''' <summary>
   ''' Gives the active cell editor the same mEditGrid menu, so right-clicking while editing shows
   ''' it too.
   ''' </summary>
   Private Sub GRD_TransientData_ClosingTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_ClosingTransient.SetupEditor
       GRD_TransientData_ClosingTransient.Editor.ContextMenuStrip = mEditGrid
   End Sub
   Private Sub GRD_TransientData_OpeningTransient_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_TransientData_OpeningTransient.BeforeMouseDown
       If e.Button = System.Windows.Forms.MouseButtons.Right Then
           Me.mEditGrid.Show(sender, e.X, e.Y)
           e.Cancel = True
       End If
   End Sub

   Private Sub GRD_TransientData_OpeningTransient_SetupEditor(sender As Object, e As RowColEventArgs) Handles GRD_TransientData_OpeningTransient.SetupEditor
       GRD_TransientData_OpeningTransient.Editor.ContextMenuStrip = mEditGrid
   End Sub

   ''' <summary>
   ''' Head mode: the setpoint, overpressure, blowdown and back-pressure combos all get length
   ''' units.
   ''' </summary>
   Private Sub OPT_PressureControlType_Head_CheckedChanged(sender As Object, e As System.EventArgs)
       ' IsLoadingUnits stays raised while the combos are refilled and is lowered just before
       ' ValidateControlInputs.
       IsLoadingUnits = True

       'Turns on and off pressure/flow curve data controls for the user.
       On Error Resume Next

       If Not LoadFlag Then
           ChkCustomVal(CMB_CustomList)
       End If

       Dim idx As Integer

       If OPT_PressureControlType_Head.Checked = True Then
           Load_Length_Units(CMB_PressureUnits)
           Load_Length_Units(CMB_OverpressureUnits)
           Load_Length_Units(CMB_BlowdownPressureUnits)
           Load_Length_Units(CMB_BackPressureUnits)

           ' Remote setpoint combos are refilled only when their feature box is checked.
           If CHK_RemoteSensing.Checked Then
               Load_Length_Units(CMB_RemoteSetpointUnits_High)
           End If
           If CHK_SurgeAnticipation.Checked Then
               Load_Length_Units(CMB_RemoteSetpointUnits_Low)
           End If
           IsLoadingUnits = False
           ValidateControlInputs()
       End If


       ConfigureReliefValveControls(False)

       ' PressureType is taken from the Head option in both pressure handlers, so whichever one
       ' fires last, the stored type matches the visible selection.
       If OPT_PressureControlType_Head.Checked Then
           FormJctObj.JReliefValve.PressureType = PressureTypeEnum.TYPE_HGL
       Else
           FormJctObj.JReliefValve.PressureType = PressureTypeEnum.TYPE_PRESSURE
       End If


       'Update the curve data grids. (Added 08/28/2012)
       DisplaySpecWinCurveData(Me, FormJctObj, 0)

       ' Set on both check and uncheck. The & makes the following letter the label's access key.
       LBL_BackPressure.Text = "Exit He&ad (HGL):"

       If HighlightOn Then
           Call ToggleHighlightTwice()
       End If
   End Sub

   ''' <summary>
   ''' Pressure mode chooses between absolute and differential pressure units depending on constant
   ''' backpressure.
   ''' </summary>
   Private Sub OPT_PressureControlType_Pressure_CheckedChanged(sender As Object, e As System.EventArgs)
       IsLoadingUnits = True

       'Turns on and off pressure/flow curve data controls for the user.
       On Error Resume Next

       If Not LoadFlag Then
           ChkCustomVal(CMB_CustomList)
       End If

       Dim idx As Integer

       'Set applicable units based on user choice (head/pressure).
       'Load pipeline profile specific units.
       If OPT_PressureControlType_Pressure.Checked = True Then
           ' With constant backpressure the three setpoint-related combos take plain pressure
           ' units; otherwise they take pressure-differential units.
           If CHK_ConstantBackpressure.Checked Then
               Load_Pressure_Units(CMB_PressureUnits)
               Load_Pressure_Units(CMB_OverpressureUnits)
               Load_Pressure_Units(CMB_BlowdownPressureUnits)
           Else
               'Modified 08/12/2020:
               Load_PressureDifferential_Units(CMB_PressureUnits)
               Load_PressureDifferential_Units(CMB_OverpressureUnits)
               Load_PressureDifferential_Units(CMB_BlowdownPressureUnits)
           End If

           If CHK_RemoteSensing.Checked Then
               Load_Pressure_Units(CMB_RemoteSetpointUnits_High)
           End If
           If CHK_SurgeAnticipation.Checked Then
               Load_Pressure_Units(CMB_RemoteSetpointUnits_Low)
           End If

           ' The back-pressure combo always takes plain pressure units, whatever the backpressure
           ' setting.
           Load_Pressure_Units(CMB_BackPressureUnits)

           IsLoadingUnits = False
           ValidateControlInputs()
       End If

       ConfigureReliefValveControls(False)

       If OPT_PressureControlType_Head.Checked Then
           FormJctObj.JReliefValve.PressureType = PressureTypeEnum.TYPE_HGL
       Else
           FormJctObj.JReliefValve.PressureType = PressureTypeEnum.TYPE_PRESSURE
       End If

       'Update the curve data grids. (Added 08/28/2012)
       DisplaySpecWinCurveData(Me, FormJctObj, 0)

       LBL_BackPressure.Text = "Exit Press&ure:"

       If HighlightOn Then
           Call ToggleHighlightTwice()
       End If
   End Sub

   ''' <summary>
   ''' Re-uses the Update Graph button's click handler, and only while that button is enabled.
   ''' </summary>
   Private Sub GRA_Curve_DoubleClick(sender As Object, e As EventArgs)
       'Added 03/29/2016.
       If BTN_UpdateGraph.Enabled Then
           BTN_UpdateGraph_Click(BTN_UpdateGraph, New System.EventArgs())
       End If
   End Sub

   ''' <summary>
   ''' Pressure and Snap opening types clear the opening transient grid's content; Time keeps it.
   ''' </summary>
   Private Sub OPT_OpenType_Pressure_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_OpenType_Pressure.Checked = True Then
           GRD_TransientData_OpeningTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
           ConfigureReliefValveControls(False)
       End If
       ' SetRemoteSensing runs on both check and uncheck, unlike the other opening and closing
       ' handlers, which do nothing on uncheck.
       SetRemoteSensing()
   End Sub

   Private Sub OPT_OpenType_Snap_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_OpenType_Snap.Checked = True Then
           GRD_TransientData_OpeningTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
           ConfigureReliefValveControls(False)
       Else
           Exit Sub
       End If
   End Sub

   ''' <summary>
   ''' The Time opening type reconfigures the controls without touching the opening grid.
   ''' </summary>
   Private Sub OPT_OpenType_Time_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_OpenType_Time.Checked = True Then
           ConfigureReliefValveControls(False)
       Else
           Exit Sub
       End If
   End Sub


   ''' <summary>
   ''' Closing counterparts: Pressure and Snap clear the closing transient grid's content, and Time
   ''' only reconfigures the controls.
   ''' </summary>
   Private Sub OPT_CloseType_Pressure_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_CloseType_Pressure.Checked = True Then
           GRD_TransientData_ClosingTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
           ConfigureReliefValveControls(False)
       Else
           Exit Sub
       End If
   End Sub

   Private Sub OPT_CloseType_Snap_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_CloseType_Snap.Checked = True Then
           GRD_TransientData_ClosingTransient.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
           ConfigureReliefValveControls(False)
       Else
           Exit Sub
       End If
   End Sub

   Private Sub OPT_CloseType_Time_CheckedChanged(sender As Object, e As EventArgs)
       If OPT_CloseType_Time.Checked = True Then
           ConfigureReliefValveControls(False)
       Else
           Exit Sub
       End If
   End Sub

   ''' <summary>
   ''' Outside loading, this handler resets nonlinear curve data and ties remote sensing to constant
   ''' backpressure. Reconfiguring and SetRemoteSensing run in every case, including during loading.
   ''' </summary>
   Private Sub CHK_ConstantBackpressure_CheckedChanged(sender As Object, e As EventArgs)
       If Not LoadFlag Then
           'Reset the loss curve data to empty 7/26/2011 and I added the next line to avoid overwriting curve data with 0's every
           'time the form gets loaded via the LoadLossGrid call in DisplayCurveData.
           If OPT_NonlinearLoss.Checked Then
               ' A fresh RawDataSet and the file name "None" on both the junction and the form
               ' empty the curve data before it is redisplayed.
               TempRawDataObj = New RawDataSet()
               FormJctObj.RawDataFileName = "None"              'Added for pipe diameter curves.

               RawDataFileName = "None"
               DisplaySpecWinCurveData(Me, FormJctObj, 0)
           End If

           ' Remote sensing is allowed only with constant backpressure; turning backpressure off
           ' also unchecks remote sensing.
           If CHK_ConstantBackpressure.Checked Then
               CHK_RemoteSensing.Enabled = True
           Else
               CHK_RemoteSensing.Checked = False
               CHK_RemoteSensing.Enabled = False
           End If

       End If
       ' This is the one option handler here that passes True to ConfigureReliefValveControls, and
       ' SetRemoteSensing runs after it.
       ConfigureReliefValveControls(True)
       SetRemoteSensing()


   End Sub

End Class
