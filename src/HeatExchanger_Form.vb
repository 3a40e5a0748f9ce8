' A Windows Forms dialog for one heat exchanger junction that also implements four junction
' interfaces. The constructor sets its state flags and a tooltip controller before building the
' controls. The WithEvents fields hold those controls, grouped into elevation, connected pipes,
' base area, loss model and tube geometry inputs.
Partial Friend Class HeatExchanger_Form
  Inherits System.Windows.Forms.Form
  Implements Junction_Mod.iCommonJunctionForm
  Implements Junction_Mod.iCommonJunctionTransientform
  Implements Junction_Mod.iSpecWinCurveData
  Implements Junction_Mod.iSpecWinOptimization

  <DebuggerNonUserCode()>
  Public Sub New()
    ' Set before InitializeComponent so any WithEvents handler raised while controls are created
    ' already sees these values.
    IsLoadingUnits = False
    ' Captures the global saved flag at construction, before any edit on this form can change it.
    ModelSavedStateAfterClose = GlobalDeclarations.ModelSavedFlag
    TTController = New DevExpress.Utils.ToolTipController()
    InitializeComponent()
  End Sub

  Private su As Boolean
  <DebuggerNonUserCode()>
  Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
    If Disposing Then
      ' Records that an explicit disposal has run.
      If Not su Then su = True
      ' Child components are released only on the explicit path, not when Disposing is False
      ' during finalization.
      If components IsNot Nothing Then components.Dispose()
    End If
    ' The base form is disposed on both paths, whatever Disposing is.
    MyBase.Dispose(Disposing)
  End Sub

  ''' <summary>
  ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a field
  ''' moves its handlers to that control.
  ''' </summary>
  Public WithEvents TIM_ButtonFlash As Timer
  Public WithEvents TXT_Elevation As TextBox
  Public WithEvents CMB_ElevationUnits As UnitComboBox
  Public WithEvents TXT_ElevationOut As TextBox
  Public WithEvents CHK_ElevationSame As CheckBox
  Public WithEvents LBL_ElevationIn As Label
  Public WithEvents LBL_ElevationOut As Label
  Public WithEvents FRM_Elevation As GroupBox
  Public WithEvents LBL_ConnectedPipe_Downstream As Label
  Public WithEvents LBL_ConnectedPipe_Upstream As Label
  Public WithEvents LBL_DownstreamPipe As Label
  Public WithEvents LBL_UpstreamPipe As Label
  Public WithEvents FRM_Pipes As GroupBox
  Public WithEvents CMB_SameAs As RENVEVIAComboBox
  Public WithEvents BTN_Jump As Button
  Public WithEvents CMB_Name As RENVEVIAComboBox
  Public WithEvents BTN_OK As Button
  Public WithEvents BTN_Cancel As Button
  Public WithEvents BTN_Help As Button
  Public WithEvents TXT_JctNumber As TextBox
  Public WithEvents CMB_CustomList As RENVEVIAComboBox


  Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
  Public WithEvents TXT_UserBaseArea As TextBox
  Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
  Public WithEvents FRM_BaseAreaType As GroupBox

  Public WithEvents BTN_Constants As Button
  Public WithEvents OPT_Loss_KConstant As RadioButton
  Public WithEvents OPT_Loss_ResistanceCurve As RadioButton
  Public WithEvents OPT_Loss_TubeConfiguration As RadioButton
  Public WithEvents FRM_LossModel As GroupBox

  Public WithEvents CMB_Material As RENVEVIAComboBox
  Public WithEvents CMB_Size As RENVEVIAComboBox
  Public WithEvents CMB_Type As RENVEVIAComboBox
  Public WithEvents TXT_InnerDiameter As TextBox
  Public WithEvents CMB_InnerDiameterUnits As UnitComboBox

  Public WithEvents TXT_Length As TextBox
  Public WithEvents CMB_LengthUnits As UnitComboBox

  Public WithEvents TXT_NumTubes As TextBox
  Public WithEvents TXT_NumPasses As TextBox
  Public WithEvents TXT_PctBlocked As TextBox
  Public WithEvents TXT_ScaleFactor As TextBox
  Public WithEvents TXT_AddLoss As TextBox
  Public WithEvents LBL_Size As Label
  Public WithEvents LBL_Type As Label
  Public WithEvents LBL_InnerDiameter As Label


End Class
