' Exposes the orifice window's designer controls and state fields to shared junction code through
' four interfaces, so common routines can read and change this form without knowing its concrete
' type. Most members are pass-through accessors that return a control or a backing field of the
' form itself. A few return a new RadioButton or Nothing, so callers get something that is not on
' the form. On FormClosing the whole form is handed to CommonControls.DisposeControls. ArrangeForm
' reshapes the layout: it hides elevation-out, back-pressure-type, initial-pressure-option and
' vent controls, relabels the loss frames, and shows, hides or retitles the sizing, cost and
' design-alert tabs from global sizing, cost-mode and complexity settings.
Partial Class Orifice_Form
    Inherits System.Windows.Forms.Form

    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization
    Implements Junction_Mod.iFillingDraining

    ''' <summary>
    ''' Declared WithEvents so handlers in the partial class can attach through Handles clauses. The
    ''' filling/draining vent controls below are the ones returned through iFillingDraining.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As CodeBase.RENVEVIACheckedListBox
    Public WithEvents OPT_Loss_Cd_Inline As System.Windows.Forms.RadioButton
    Public WithEvents FRM_FillingDrainingVentProperties As System.Windows.Forms.GroupBox
    Public WithEvents TXT_FillingDrainingGasTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_FillingDrainingGasTemperatureUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_FillingDrainingGasCdA As System.Windows.Forms.TextBox
    Public WithEvents CMB_FillingDrainingGasCdAUnits As CodeBase.UnitComboBox

    ''' <summary>
    ''' Forwards the interface call to the form's own SetupFormBeforeLoad, so shared code can start
    ''' the form's setup through iCommonJunctionForm.
    ''' </summary>
    Public Sub cSetupFormBeforeLoad() Implements iCommonJunctionForm.cSetupFormBeforeLoad
        SetupFormBeforeLoad
    End Sub
    ''' <summary>
    ''' Reads and writes the JumpToPipeIndex field directly, with no range check, so any integer a
    ''' caller sets is stored as is.
    ''' </summary>
    Public Property cJumpToPipeIndex As Integer Implements iCommonJunctionForm.cJumpToPipeIndex
        Get
            Return JumpToPipeIndex
        End Get
        Set(value As Integer)
            JumpToPipeIndex = value
        End Set
    End Property
    Public Property cJumpToJctIndex As Integer Implements iCommonJunctionForm.cJumpToJctIndex
        Get
            Return JumpToJctIndex
        End Get
        Set(value As Integer)
            JumpToJctIndex = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only control accessors hand out the form's own control instance, not a copy. Any change
    ''' a caller makes to items, text or visibility shows up on this window.
    ''' </summary>
    Public ReadOnly Property cCMB_CustomList As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_CustomList
        Get
            Return CMB_CustomList
        End Get
    End Property
    Public ReadOnly Property cCMB_Name As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_Name
        Get
            Return CMB_Name
        End Get
    End Property
    ''' <summary>
    ''' Writes go straight to CurrentJctIndex, so shared code that changes it changes which junction
    ''' index this form itself reports.
    ''' </summary>
    Public Property cCurrentJctIndex As Integer Implements iCommonJunctionForm.cCurrentJctIndex
        Get
            Return CurrentJctIndex
        End Get
        Set(value As Integer)
            CurrentJctIndex = value
        End Set
    End Property
    Public Property cFormUsage As specwinUsageEnum Implements iCommonJunctionForm.cFormUsage
        Get
            return FormUsage
        End Get
        Set(value As specwinUsageEnum)
            FormUsage = value
        End Set
    End Property
    ''' <summary>
    ''' Stores whatever string the caller passes, including Nothing, in RawDataFileName without
    ''' checking it.
    ''' </summary>
    Public Property cRawDataFileName As String Implements iCommonJunctionForm.cRawDataFileName
        Get
            Return RawDataFileName
        End Get
        Set(value As String)
            RawDataFileName = value
        End Set
    End Property
    Public ReadOnly Property cTXT_JctNumber As TextBox Implements iCommonJunctionForm.cTXT_JctNumber
        Get
            Return TXT_JctNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_DefaultIconSize As CheckBox Implements iCommonJunctionForm.cCHK_DefaultIconSize
        Get
            Return CHK_DefaultIconSize
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayName As CheckBox Implements iCommonJunctionForm.cCHK_DisplayName
        Get
            Return CHK_DisplayName
        End Get
    End Property
    Public ReadOnly Property cCHK_DisplayNumber As CheckBox Implements iCommonJunctionForm.cCHK_DisplayNumber
        Get
            Return CHK_DisplayNumber
        End Get
    End Property
    Public ReadOnly Property cCHK_ElevationSame As CheckBox Implements iCommonJunctionForm.cCHK_ElevationSame
        Get
            Return CHK_ElevationSame
        End Get
    End Property
    Public ReadOnly Property cCMB_ElevationUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_ElevationUnits
        Get
            Return CMB_ElevationUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_IconSize As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_IconSize
        Get
            Return CMB_IconSize
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialPressureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialPressureUnits
        Get
            Return CMB_InitialPressureUnits
        End Get
    End Property
    Public ReadOnly Property cCMB_InitialTemperatureUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_InitialTemperatureUnits
        Get
            Return CMB_InitialTemperatureUnits
        End Get
    End Property
    Public ReadOnly Property cFRM_Icon As GroupBox Implements iCommonJunctionForm.cFRM_Icon
        Get
            Return FRM_Icon
        End Get
    End Property
    Public ReadOnly Property cIMG_Icon As PictureBox Implements iCommonJunctionForm.cIMG_Icon
        Get
            Return IMG_Icon
        End Get
    End Property
    Public ReadOnly Property cLBL_IconSize As Label Implements iCommonJunctionForm.cLBL_IconSize
        Get
            Return LBL_IconSize
        End Get
    End Property
    Public ReadOnly Property cLBL_InitialTemperature As Label Implements iCommonJunctionForm.cLBL_InitialTemperature
        Get
            Return LBL_InitialTemperature
        End Get
    End Property
    ''' <summary>
    ''' The interface member is named for a specs tab, but it returns TAB_Notes. Callers working
    ''' through cTab_Specs act on the notes page.
    ''' </summary>
    Public ReadOnly Property cTab_Specs As RENVEVIATabPage Implements iCommonJunctionForm.cTab_Specs
        Get
            Return TAB_Notes
        End Get
    End Property
    Public ReadOnly Property cTXT_DesignFactorJct As TextBox Implements iCommonJunctionForm.cTXT_DesignFactorJct
        Get
            Return TXT_DesignFactorJct
        End Get
    End Property
    Public ReadOnly Property cTXT_Elevation As TextBox Implements iCommonJunctionForm.cTXT_Elevation
        Get
            Return TXT_Elevation
        End Get
    End Property
    ''' <summary>
    ''' TXT_ElevationOut is still returned although ArrangeForm hides it. Callers can read or write
    ''' its text even though the user cannot see it.
    ''' </summary>
    Public ReadOnly Property cTXT_ElevationOut As TextBox Implements iCommonJunctionForm.cTXT_ElevationOut
        Get
            Return TXT_ElevationOut

        End Get
    End Property

    Public ReadOnly Property cTXT_InitialPressure As TextBox Implements iCommonJunctionForm.cTXT_InitialPressure
        Get
            Return TXT_InitialPressure
        End Get
    End Property
    Public ReadOnly Property cTXT_InitialTemperature As TextBox Implements iCommonJunctionForm.cTXT_InitialTemperature
        Get
            Return TXT_InitialTemperature
        End Get
    End Property
    Public ReadOnly Property cTXT_Notes As TextBox Implements iCommonJunctionForm.cTXT_Notes
        Get
            Return TXT_Notes
        End Get
    End Property
    ''' <summary>
    ''' Both initial-pressure option buttons are handed out here and below, but ArrangeForm hides
    ''' both, so the user cannot change their Checked state on this form.
    ''' </summary>
    Public ReadOnly Property cOPT_InitialPressureHead As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressureHead
        Get
            Return OPT_InitialPressure_Head
        End Get
    End Property
    Public ReadOnly Property cOPT_InitialPressurePressure As RadioButton Implements iCommonJunctionForm.cOPT_InitialPressurePressure
        Get
            Return OPT_InitialPressure_Pressure
        End Get
    End Property
    ''' <summary>
    ''' Each read builds a new RadioButton that is not added to the form or kept. Setting Checked on
    ''' it changes nothing visible, reading it gives a default unchecked button, and two reads
    ''' return two different instances. The next five members behave the same way.
    ''' </summary>
    Public ReadOnly Property cOPT_ApplyTransientIgnore As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientIgnore
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientNone As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientNone
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_ApplyTransientInfinitePipe As RadioButton Implements iCommonJunctionForm.cOPT_ApplyTransientInfinitePipe
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_None As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_None
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt1 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt1
        Get
            Return New RadioButton
        End Get
    End Property
    Public ReadOnly Property cOPT_SpecialCondition_Alt2 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt2
        Get
            Return New RadioButton
        End Get
    End Property
    ''' <summary>
    ''' Unlike its siblings, this returns Nothing. Any caller that uses its members without checking
    ''' for Nothing will get a NullReferenceException.
    ''' </summary>
    Public ReadOnly Property cOPT_SpecialCondition_Alt3 As RadioButton Implements iCommonJunctionForm.cOPT_SpecialCondition_Alt3
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Base-area type, user area, its units and the computed area box are passed through as the
    ''' form's own controls.
    ''' </summary>
    Public ReadOnly Property cCMB_BaseAreaType As RENVEVIAComboBox Implements iCommonJunctionForm.cCMB_BaseAreaType
        Get
            Return CMB_BaseAreaType
        End Get
    End Property
    Public ReadOnly Property cTXT_UserBaseArea As TextBox Implements iCommonJunctionForm.cTXT_UserBaseArea
        Get
            Return TXT_UserBaseArea
        End Get
    End Property
    Public ReadOnly Property cCMB_UserBaseAreaUnits As UnitComboBox Implements iCommonJunctionForm.cCMB_UserBaseAreaUnits
        Get
            Return CMB_UserBaseAreaUnits
        End Get
    End Property
    Public ReadOnly Property cTXT_BaseArea As TextBox Implements iCommonJunctionForm.cTXT_BaseArea
        Get
            Return TXT_BaseArea
        End Get
    End Property

    ''' <summary>
    ''' One property satisfies both iSpecWinOptimization and iCommonJunctionForm. The setter only
    ''' replaces the field's reference; it neither adds the new label to the form's Controls nor
    ''' removes the old one.
    ''' </summary>
    Public Property cLBL_ConnectedPipe_Upstream As Label Implements iSpecWinOptimization.cLBL_ConnectedPipe_Upstream, iCommonJunctionForm.cLBL_ConnectedPipe_Upstream
        Get
            Return LBL_ConnectedPipe_Upstream
        End Get
        Set(value As Label)
            LBL_ConnectedPipe_Upstream = value
        End Set
    End Property
    Public ReadOnly Property cLBL_ConnectedPipe_Downstream As Label Implements iCommonJunctionForm.cLBL_ConnectedPipe_Downstream
        Get
            Return LBL_ConnectedPipe_Downstream
        End Get
    End Property
    Public ReadOnly Property cBTN_Constants As Button Implements iCommonJunctionForm.cBTN_Constants
        Get
            Return BTN_Constants
        End Get
    End Property
    Public ReadOnly Property cTXT_Loss As TextBox Implements iCommonJunctionForm.cTXT_Loss
        Get
            Return TXT_Loss
        End Get
    End Property

    Public ReadOnly Property cLBL_Loss As Label Implements iCommonJunctionForm.cLBL_Loss
        Get
            Return LBL_Loss
        End Get
    End Property

    ''' <summary>
    ''' The graph accessor and the loss-model members that follow serve iSpecWinCurveData, which
    ''' shares the form's controls with curve-handling code.
    ''' </summary>
    Public ReadOnly Property cGRA_Curve As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
        Get
            Return GRA_Curve
        End Get
    End Property

    ''' <summary>
    ''' Read/write access to the working raw data set. Assigning replaces the form's reference, so
    ''' later reads through either name see the new object.
    ''' </summary>
    Public Property cTempRawDataObj As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
        Get
            Return TempRawDataObj
        End Get
        Set(value As RawDataSet)
            TempRawDataObj = value
        End Set
    End Property
    Public ReadOnly Property cFRM_LossModel As GroupBox Implements iSpecWinCurveData.cFRM_LossModel
        Get
            Return FRM_LossModel
        End Get
    End Property
    Public ReadOnly Property cIMG_Equation As PictureBox Implements iSpecWinCurveData.cIMG_Equation
        Get
            Return IMG_Equation
        End Get
    End Property
    Public ReadOnly Property cTXT_MaxAxisValue As TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
        Get

            Return TXT_MaxAxisValue
        End Get
    End Property
    Public ReadOnly Property cBTN_UpdateGraph As Button Implements iSpecWinCurveData.cBTN_UpdateGraph
        Get
            Return BTN_UpdateGraph
        End Get
    End Property
    ''' <summary>
    ''' One read-only property implements both interfaces. The iCommonJunctionForm member is spelled
    ''' cFormJCTObj, which matches because Visual Basic names are case-insensitive.
    ''' </summary>
    Public ReadOnly Property cFormJctObj As JunctionCommon Implements iSpecWinCurveData.cFormJctObj, iCommonJunctionForm.cFormJCTObj
        Get
            Return FormJctObj
        End Get
    End Property

    ''' <summary>
    ''' Both grids are C1FlexGridClassic controls. The loss-multiplier grid goes through
    ''' iSpecWinOptimization and is capped in ArrangeForm.
    ''' </summary>
    Public ReadOnly Property cGRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
        Get
            Return GRD_Constants
        End Get
    End Property

    Public ReadOnly Property cGRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
        Get
            Return GRD_LossMultiplier
        End Get
    End Property

    ''' <summary>
    ''' Settable, like cLBL_OptionalColor, so optimization code can swap the field's reference.
    ''' Swapping does not move the control on the form.
    ''' </summary>
    Public Property cCMB_MultiplierDiameterUnits As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
        Get
            Return CMB_MultiplierDiameterUnits
        End Get
        Set(value As UnitComboBox)
            CMB_MultiplierDiameterUnits = value
        End Set
    End Property

    Public Property cLBL_OptionalColor As Label Implements iSpecWinOptimization.cLBL_OptionalColor
        Get
            Return LBL_OptionalColor
        End Get
        Set(value As Label)
            LBL_OptionalColor = value
        End Set
    End Property

    ''' <summary>
    ''' The vent group and its check box are exposed here, but ArrangeForm hides the group, so its
    ''' child controls stay out of view unless a caller shows it again.
    ''' </summary>
    Public ReadOnly Property cFRM_FillingDrainingVentProperties As GroupBox Implements iFillingDraining.cFRM_FillingDrainingVentProperties
        Get
            Return FRM_FillingDrainingVentProperties
        End Get
    End Property

    Public ReadOnly Property cCHK_FillingDrainingVentProperties As CheckBox Implements iFillingDraining.cCHK_FillingDrainingVentProperties
        Get
            Return CHK_FillingDrainingVentProperties
        End Get
    End Property

    Public ReadOnly Property cTXT_FillingDrainingGasCdA As TextBox Implements iFillingDraining.cTXT_FillingDrainingGasCdA
        Get
            Return TXT_FillingDrainingGasCdA
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasCdAUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasCdAUnits
        Get
            Return CMB_FillingDrainingGasCdAUnits
        End Get
    End Property

    Public ReadOnly Property cTXT_FillingDrainingGasTemperature As TextBox Implements iFillingDraining.cTXT_FillingDrainingGasTemperature
        Get
            Return TXT_FillingDrainingGasTemperature
        End Get
    End Property

    Public ReadOnly Property cCMB_FillingDrainingGasTemperatureUnits As UnitComboBox Implements iFillingDraining.cCMB_FillingDrainingGasTemperatureUnits
        Get
            Return CMB_FillingDrainingGasTemperatureUnits
        End Get
    End Property

    ''' <summary>
    ''' Hands the form to DisposeControls when it starts closing. Any exception is caught and
    ''' dropped so that the close still goes ahead.
    ''' </summary>
    Private Sub FrmClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            CommonControls.DisposeControls(me)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Adjusts layout, labels and tab visibility for an orifice junction. The later steps move
    ''' controls by fixed pixel amounts from their current positions, so running it twice would
    ''' shift them twice.
    ''' </summary>
    Private Sub ArrangeForm()
        Dim TbStopRet As Integer
        Dim totalTabstop1 As Integer
        Dim TotalTabstop As Integer
        ' Passes 1 as the maximum-row setting for the loss-multiplier grid.
        CommonControls.SetGridMaxRows(GRD_LossMultiplier, 1)
        SetFormStyles(Me, 0) 'Sets Font of the form including all child controls

        'Changes in constituent layers frame
        LBL_ElevationIn.Visible = False
        LBL_ElevationOut.Visible = False
        TXT_ElevationOut.Visible = False
        CHK_ElevationSame.Visible = False
        TXT_Elevation.Left = 18
        CMB_ElevationUnits.Left = 85
        FRM_Elevation.Height = 51


        'Changes in type of connection frame
        OPT_BackPressureType_Head.Visible = False
        OPT_BackPressureType_Pressure.Visible = False
        LBL_BackPressure.Left = 10
        TXT_BackPressure.Left = 103
        CMB_BackPressureUnits.Left = 170
        LBL_BackTemperature.Left = 10
        TXT_BackTemperature.Left = 103
        CMB_BackTemperatureUnits.Left = 170

        'Changes to exit sink frame
        FRM_ExitOrifice.Width = 275
        FRM_LossModel.Text = "Subsonic Loss Model"
        FRM_RestrictedArea.Text = "Cd&A (for Sonic Choking - Optional)"
        OPT_Loss_Cd.Text = "C&d (Exit)"

        ' The initial-pressure option buttons and the filling/draining vent frame are hidden for
        ' this form.
        OPT_InitialPressure_Head.Visible = False
        OPT_InitialPressure_Pressure.Visible = False
        FRM_FillingDrainingVentProperties.Visible = False

        ' When no automated sizing is in use anywhere, full-cost mode turns the sizing tab into a
        ' Cost tab; any other cost mode hides it. When sizing is in use, the Else branch hides the
        ' tab.
        If Not GlobalDeclarations.IsAutomatedSizingUsedAny Then
            If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
                TAB_Sizing.Text = "Cost" 'Changed from SIZING to FULL COST
                OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
                OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
                OPT_IncludeCost_All.Visible = False
                ' Shrinks the frame by 20 to take up the space left by the hidden "All" option.
                ' For example, a height of 120 becomes 100.
                FRM_Sizing.Height = FRM_Sizing.Height - 20
                FRM_Sizing.Text = "Cost Report" 'Changed from EQUIPMENT COST SPECIFICATIONS
            Else
                TAB_Sizing.TabVisible = False
            End If
            TAB_Curve_LossMultipliers.TabVisible = False
            LST_Constraints.Visible = False
            LBL_Constraints.Visible = False
            BTN_SizingSummary.Visible = False
            BTN_Constraints.Visible = False
            BTN_SelectConstraint_All.Visible = False
            BTN_SelectConstraint_None.Visible = False
            BTN_SelectConstraint_Invert.Visible = False
            ' The cost label and list each move down 8, and the list is fixed at height 212. The
            ' button then sits 6 below the list's bottom: a list top of 40 becomes 48, giving a
            ' button top of 48 + 212 + 6 = 266.
            LBL_CostDBDesc.Top = LBL_CostDBDesc.Top + 8
            LST_CostsInfo.Top = LST_CostsInfo.Top + 8
            LST_CostsInfo.Height = 212
            BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6
        Else
            TAB_Sizing.TabVisible = False
        End If
        ' Sets a single tab stop at 50 in the cost list so tab-separated text in its entries lines
        ' up in a second column.
        TbStopRet = CommonControls.SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer() {50})


        ' Runs when ComplexityLevel is 100 or more. It hides the design-alert and sizing tabs, the
        ' initial-temperature row and the design frame, and tightens the initial-pressure frame.
        If Not GlobalDeclarations.ComplexityLevel < 100 Then
            TAB_DesignAlerts.TabVisible = False
            TAB_Sizing.TabVisible = False 'do not add in front of all the controls, after the end if statement there is some control moving code
            LBL_InitialTemperature.Visible = False
            TXT_InitialTemperature.Visible = False
            CMB_InitialTemperatureUnits.Visible = False
            ' Nudges the pressure box and units down 5 and gives the pressure frame the display
            ' frame's height. The icon frame then goes 7 below it: a frame top of 100 with height
            ' 60 puts the icon at 167.
            TXT_InitialPressure.Top = TXT_InitialPressure.Top + 5
            CMB_InitialPressureUnits.Top = CMB_InitialPressureUnits.Top + 5
            FRM_InitialPressure.Height = FRM_Display.Height
            FRM_Design.Visible = False
            FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
        End If
        ' Selects page 0 so the window opens on the first tab after the visibility changes above.
        TAB_Specs.SelectedIndex = 0
    End Sub

End Class
