' Declares, in one part of a partial form class, the control fields for a loss-model option, a
' design-alert panel with its buttons and checked list, three inertia-model radio buttons and the
' entry controls for swing check model data. Each field is declared WithEvents, so any method
' whose Handles clause names it receives that control's events once the field is assigned. Until
' something assigns them, the fields hold Nothing, so code that touches them must run after that
' assignment.
Imports C1.Win.C1FlexGrid
Imports AFT.RTF
Imports DevExpress.XtraBars.Alerter

Partial Friend Class CheckValve_Form
    Inherits System.Windows.Forms.Form

#Region "  Code Scope: Public "

#Region "   Properties   "

#Region "   Context Menus   "
#End Region

#Region "   Curve   "
    ''' <summary>
    ''' Reassigning a WithEvents field moves Handles-based event wiring from the old control to the
    ''' new one.
    ''' </summary>
    Public WithEvents OPT_Loss_KvConstant As System.Windows.Forms.RadioButton

#End Region

#Region "   Design Alerts   "
    ''' <summary>
    ''' The four buttons and the checked list are kept beside the panel field, and being WithEvents
    ''' their events can be handled by field name.
    ''' </summary>
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
#End Region

#End Region

#End Region

#Region "  Code Scope: Hydraulic GLC Form Specific Procedures "

#Region "   CvTheta Curve Data   "
#End Region

#Region "   Inertia and Swing Check Control Group   "
    ''' <summary>
    ''' If these three radio buttons share one parent container, Windows Forms lets only one of them
    ''' be checked at a time.
    ''' </summary>
    Public WithEvents OPT_Inertia_SwingCheck As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Inertia_Traditional As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Inertia_Decelerate As System.Windows.Forms.RadioButton
    Public WithEvents BTN_Inertia_Info As System.Windows.Forms.Button
#End Region

#Region "   Inertia and Swing Check Model Data   "
    ''' <summary>
    ''' Six quantities here pair a TextBox with a Label and a UnitComboBox. The two angle boxes have
    ''' no unit combo, and only the fully closed angle has a label field.
    ''' </summary>
    Public WithEvents TXT_FullyClosedAngle As System.Windows.Forms.TextBox
    Public WithEvents CMB_SpringConstantUnits As UnitComboBox
    Public WithEvents LBL_FullyClosedAngle As System.Windows.Forms.Label
    Public WithEvents LBL_SpringConstant As System.Windows.Forms.Label
    Public WithEvents TXT_FullyOpenAngle As System.Windows.Forms.TextBox
    Public WithEvents TXT_SpringConstant As System.Windows.Forms.TextBox
    Public WithEvents TXT_ValveClosedTorque As System.Windows.Forms.TextBox
    Public WithEvents LBL_ValveClosedTorque As System.Windows.Forms.Label
    Public WithEvents CMB_DiskInertiaUnits As UnitComboBox
    Public WithEvents CMB_DiskAreaUnits As UnitComboBox
    Public WithEvents LBL_DiskInertia As System.Windows.Forms.Label
    Public WithEvents CMB_LengthToCGUnits As UnitComboBox
    Public WithEvents TXT_DiskInertia As System.Windows.Forms.TextBox
    Public WithEvents CMB_DiskWeightUnits As UnitComboBox
    Public WithEvents TXT_DiskArea As System.Windows.Forms.TextBox
    Public WithEvents LBL_DiskArea As System.Windows.Forms.Label
    Public WithEvents TXT_DiskWeight As System.Windows.Forms.TextBox
    Public WithEvents TXT_LengthToCG As System.Windows.Forms.TextBox
    Public WithEvents LBL_DiskWeight As System.Windows.Forms.Label
    Public WithEvents LBL_LengthToCG As System.Windows.Forms.Label
    Public WithEvents CMB_ValveClosedTorqueUnits As UnitComboBox
    Public WithEvents FRM_ValveCvData As GroupBox
    Public WithEvents BTN_ShowCVThetaGraph As Button
    Public WithEvents PIC_CvThetaButton As PictureBox
    Public WithEvents BTN_EditCvThetaGrid As Button
#End Region

#End Region

End Class
