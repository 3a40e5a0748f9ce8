Imports System.Math, DevExpress.XtraEditors, GlobalOverrides.Descriptions 					
Imports Named_Subgroups.GlobalDeclarations

Partial Friend Class Pump_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform

#Region "Declarations"
	''' <summary>
	''' Field initializers run when the form is constructed, so this holds ModelSavedFlag as it was
	''' when the form was created, not when the form closes.
	''' </summary>
	Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag

#Region "4Q Declarations"

	' this is 4Q declarations


	'hold 4Q data currently shown, without SSOP
	Dim temp4QData As New RawDataSet
	'hold previous 4Q data sets, if multiple
	'this maintains the order added to the graph
	Dim previous4QData As New RawDataSet
	Dim FourQuadSSOPOnEntry As Boolean = False

	'flag of if we automatically set the trackbar
	'in the table to the SSOP
	Dim SetTrackbarToSSOP As Boolean = True

	'standard object for this form
	Dim fourQuadEntryParams As New FourQuadEntryInfo
#End Region



	''' <summary>
	''' This stays transientTypeNone until code elsewhere on the form assigns another type.
	''' </summary>
	Private currentTransientType As pumpformTransientTypeEnum = pumpformTransientTypeEnum.transientTypeNone


	''' <summary>
	''' The members take the implicit values 0 to 4 in declaration order, so inserting or reordering
	''' members changes their numeric values.
	''' </summary>
	Public Enum pumpformTransientTypeEnum
		transientTypeNone
		transientTypeMC
		transientTypePAT
		transientType4Q
		transientType6DOF
	End Enum


#Region "Rendering"

	''' <summary>
	''' The diagram animation starts switched off.
	''' </summary>
	Private renderAnim As Boolean = False

	Private _4qIsAsc As Boolean = True

	'# times to hilight a cycles in the table
	Private _4qHiliteCycles As Int32 = 0
	Private _4qRedBoxHilite As Int32 = 0
	''' <summary>
	''' This starts True, so the first pass treats the 4Q options as just changed.
	''' </summary>
	Private _4qRecentOptionChange As Boolean = True

	' general flags
	Private animCycles As Int32 = 0

	' arrow flags for translation
	Private animStepTranslate As Int32 = 0
	Private animStepArrowFade As Int32 = 250

	Private animDurArrowShowHide As Int32 = 0
	Private isAscArr As Boolean = True
	Private isArrForward As Boolean = True

	' arrow flags for rotation
	Private animStepRot As Int32 = 0
	Private animStepRotFade As Int32 = 70

	Private animDurRotShowHide As Int32 = 0
	Private isAscRot As Boolean = True
	Private isRotForward As Boolean = True
	Private animStepSlowRot As Int32 = 0
	Private animStepRotTranslate As Int32 = 0

	Private animStepSubRotFade As Int32 = 0
	Private animStepSubShaftRot As Int32 = 0

	' hover color hilite
	Private hoverTank As Boolean = False		' tank
	Private hoverValve As Boolean = False		' valve
	Private hoverImpeller As Boolean = False		' impeller
	Private hoverSubPress As Boolean = False		' sub pressure
	Private hoverSubDepth As Boolean = False		' sub depth

	Private hoverInletElev As Boolean = False	' inlet pressure
	Private hoverOutletElev As Boolean = False	' outlet pressure

	Private arrow As New GraphicsArrow
	''' <summary>
	''' New Bitmap(image) makes a separate copy of the resource image, so each form instance holds
	''' its own set of these bitmaps.
	''' </summary>
	Private pump As New Bitmap(My.Resources.pmpfrm_diagramPump)				' basic pump
#End Region

#Region "Pump Bitmaps"
	Private pumpCover As New Bitmap(My.Resources.pmpfrm_diagramPumpCover)			' basic pump cover
	Private pumpSub As New Bitmap(My.Resources.pmpfrm_diagramSubmerged)				' basic submerged pump
	Private SubCover As New Bitmap(My.Resources.pmpfrm_diagramSubmergedCover)			' submerged pump cover
	Private SubGauge As New Bitmap(My.Resources.pmpfrm_diagramSubGauge)				' submerged gauge
	Private SubGaugeActive As New Bitmap(My.Resources.pmpfrm_diagramSubGaugeActive)			' submerged gauge active
	Private SubGaugeSurf As New Bitmap(My.Resources.pmpfrm_diagramSubGaugeSurface)		' submerged surface gauge
	Private SubGaugeSurfActive As New Bitmap(My.Resources.pmpfrm_diagramSubGaugeSurfaceActive)	' submerged gauge surface active
	Private SubHGL As New Bitmap(My.Resources.pmpfrm_diagramSubHead)				' submerged pump head pointer
	Private SubValve As New Bitmap(My.Resources.pmpfrm_diagramSubValve)				' submerged valve
	Private SubValveDash As New Bitmap(My.Resources.pmpfrm_diagramSubValveDash)			' submerged valve dash
	Private SubShaft As New Bitmap(My.Resources.pmpfrm_diagramSubShaft)				' submerged pump non-rotating shaft
	Private SubShaftRot As New Bitmap(My.Resources.pmpfrm_diagramSubShaftRot)			' submerged pump rotating shaft
	Private valve As New Bitmap(My.Resources.pmpfrm_diagramValve)					' valve
	Private valveDash As New Bitmap(My.Resources.pmpfrm_diagram_ValveDash)			' valve dash
	Private tank As New Bitmap(My.Resources.pmpfrm_diagramTank)					' tank
	Private tankDash As New Bitmap(My.Resources.pmpfrm_diagramTankDash)				' tank dash
	Private impeller As New Bitmap(My.Resources.pmpfrm_diagram_impellerTrimDash)			' impeller with radial fins (small)
	Private impellerDash As New Bitmap(My.Resources.pmpfrm_diagram_impellerTrim)			' impeller with radial fins (Small, dk. gray)
	Private impellerFull As New Bitmap(My.Resources.pmpfrm_diagram_impellerFull)			' impeller with radial fins (Large)
	Private reference As New Bitmap(My.Resources.pmpfrm_diagramReferenceDatum)			' reference line
	Private arrowRef As New Bitmap(My.Resources.pmpfrm_diagramRef)					' reference arrow
	Private arrowRefActive As New Bitmap(My.Resources.pmpfrm_diagramRefActive)			' reference arrow active
	Private refUpperHead As New Bitmap(My.Resources.pmpfrm_diagramRefUpperHead)			' inlet ref to head
	Private refUpperHeadActive As New Bitmap(My.Resources.pmpfrm_diagramRefUpperHeadActive)		' inlet ref to head active
	Private refUpperIn As New Bitmap(My.Resources.pmpfrm_diagramRefUpperInlet)			' inlet ref to inlet
	Private refUpperInActive As New Bitmap(My.Resources.pmpfrm_diagramRefUpperInletActive)		' inlet ref to inlet active
	Private refUpperSubIn As New Bitmap(My.Resources.pmpfrm_diagramRefUpperInletSub)		' inlet ref to sub pump inlet
	Private refUpperSubInActive As New Bitmap(My.Resources.pmpfrm_diagramRefUpperInletSubActive)	' inlet ref to sub pump inlet active
	Private refUpperOut As New Bitmap(My.Resources.pmpfrm_diagramRefUpperOutlet)			' ref to outlet
	Private refUpperOutActive As New Bitmap(My.Resources.pmpfrm_diagramRefUpperOutletActive)	' ref to outlet active
	Private cropRectDepth As New Rectangle(0, 0, 100, 110)						' depth indicator at tank
#End Region

#Region "Pump Graph Bitmaps"
	Private manuCurveGraph As New Bitmap(My.Resources.pmpfrm_graphMCDeadhead)			' Manufacturer's Curve Graph
	Private manuCurveNoExtrapGraph As New Bitmap(My.Resources.pmpfrm_graphMC)			' Manufacturer's Curve - No extrapolation!
	Private FourQuadGraph As New Bitmap(My.Resources.pmpfrm_graph4Q)				' 4Q waterhammer graph
	Private PATCurveGraph As New Bitmap(My.Resources.pmpfrm_graphPAT)				' Pseudo Affinity Transform Graph
#End Region

#Region "Pump Toolltip Bitmaps"
	Private ImpellerRatio As New Bitmap(My.Resources.pmpfrm_tipImpellerRatio)			' impeller ratio tip image
	Private ImpellerDiam As New Bitmap(My.Resources.pmpfrm_tipImpellerDiameter)			' impeller diameter tip image
	Private subPress As New Bitmap(My.Resources.pmpfrm_tipSubmergedPressure)			' submerged pressure tip image
	Private subHead As New Bitmap(My.Resources.pmpfrm_tipSubmergedHead)			' submerged head tip image
	Private valveTip As New Bitmap(My.Resources.pmpfrm_tipValve)	    			' valve tip image
	Private FlowReverseYes As New Bitmap(My.Resources.pmpfrm_tipReverseFlowYes)		' Reverse Flow = True
	Private FlowReverseNo As New Bitmap(My.Resources.pmpfrm_tipReverseFlowNo)			' Reverse Flow = False
	Private RotReverse As New Bitmap(My.Resources.pmpfrm_tipReverseRotation)			' Reverse rotation of the impeller
	Private impTip As New Bitmap(My.Resources.pmpfrm_tipImpeller)				' Impeller configuration
	Private subTip As New Bitmap(My.Resources.pmpfrm_tipSubmerged)				' Submerged configuration
#End Region

#Region "Pump Button Bitmaps"
	Private animStart As New Bitmap(My.Resources.pmpfrm_animStart)				' animation start
	Private animPause As New Bitmap(My.Resources.pmpfrm_animStop)				' animation stop
#End Region
	''' <summary>
	''' This is WithEvents so handlers declared with Handles on TTController attach automatically.
	''' It is created as a field initializer, so it already exists before the constructor body runs.
	''' </summary>
	Private WithEvents TTController As New DevExpress.Utils.ToolTipController()
#End Region

	''' <summary>
	''' The debugger steps over this constructor when Just My Code is enabled.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' This runs after InitializeComponent so the controls passed in through Me already exist.
		CommonControls.InitListControls(Me)
		' This is set after InitializeComponent so the designer's size does not overwrite it.
		Size = New System.Drawing.Size(868, 737)
	End Sub

	Private afm As Boolean
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		' The afm flag and the component container are only touched on an explicit Dispose, never
		' from the finalizer path.
		If Disposing Then
			If Not afm Then
				afm = True
			End If
			' The designer leaves components as Nothing when the form has no non-visual
			' components, so it is checked before disposing.
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		' The base class is disposed on both paths, including when Disposing is False.
		MyBase.Dispose(Disposing)
	End Sub

	'Required by the Windows Form Designer

	''' <summary>
	''' These designer fields are WithEvents so any Handles clause on them connects when
	''' InitializeComponent assigns them.
	''' </summary>
	Public WithEvents TIM_ButtonFlash As System.Windows.Forms.Timer
	Public WithEvents TXT_NPSHRefElevation As System.Windows.Forms.TextBox
	Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
	Public WithEvents CMB_ElevationUnits As UnitComboBox
	Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
	Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
	Public WithEvents LBL_NPSHElevation As System.Windows.Forms.Label
	Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label
	Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
	Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
	Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
	Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
	Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
	Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
	Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
	Public WithEvents CHK_PreventBackRotation As System.Windows.Forms.CheckBox
	Public WithEvents TXT_SubmergedPressure As System.Windows.Forms.TextBox
	Public WithEvents CMB_SubmergedPressureUnits As UnitComboBox
	Public WithEvents OPT_SubmergedPressureType_Head As System.Windows.Forms.RadioButton
	Public WithEvents OPT_SubmergedPressureType_Pressure As System.Windows.Forms.RadioButton
	Public WithEvents LBL_SubmergedPressure As System.Windows.Forms.Label
	Public WithEvents FRM_SubmergedPump As AFTCheckedGroupBox
	Public WithEvents OPT_Stagnation_Stagnation As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Stagnation_Static As System.Windows.Forms.RadioButton
	Public WithEvents FRM_Stagnation As System.Windows.Forms.GroupBox
	Public WithEvents BTN_PumpConfig As System.Windows.Forms.Button
	Public WithEvents OPT_Type_PressureRiseFixed As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Type_HeadRiseFixed As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Type_PumpCurve As System.Windows.Forms.RadioButton

End Class
