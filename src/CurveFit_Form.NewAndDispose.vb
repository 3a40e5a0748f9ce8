' Partial form class that holds the curve-fit dialog's controls as WithEvents fields and a tooltip
' controller. The constructor runs the base Form constructor and then InitializeComponent. Dispose
' marks the form as disposed, releases the components container, and then hands off to the base
' Form.
Partial Friend Class CurveFit_Form

    Inherits System.Windows.Forms.Form

    Public TTController As New DevExpress.Utils.ToolTipController()

    ''' <summary>
    ''' WithEvents fields stay Nothing until assigned, and any handlers declared with Handles attach
    ''' on assignment and detach on reassignment.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As Timer
    Public WithEvents CMB_FluidPropertyIndependentVariable As RENVEVIAComboBox
    Public WithEvents TXT_MaxTemp As TextBox
    Public WithEvents TXT_MinTemp As TextBox
    Public WithEvents LBL_MaxTemp As Label
    Public WithEvents LBL_MinTemp As Label
    Public WithEvents FRM_Independent As GroupBox
    Public WithEvents BTN_Accept As Button
    Public WithEvents OPT_ConfigurationMethod_Multiple As RadioButton
    Public WithEvents OPT_ConfigurationMethod_Simple As RadioButton
    Public WithEvents FRM_ConfigurationMethod As GroupBox
    Public WithEvents BTN_GraphXYData As Button
    Public WithEvents BTN_CreateQuadratic As Button
    Public WithEvents BTN_Select_None As Button
    Public WithEvents BTN_Select_All As Button
    Public WithEvents BTN_Select_Invert As Button
    Public WithEvents BTN_PerformCurveFit As Button
    Public WithEvents LBL_CurveOrder As Label
    Public WithEvents LBL_CurveFitType As Label
    Public WithEvents FRM_CurveFitTo As GroupBox
    Public WithEvents GRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents GRD_Data As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_OptionalColor As Label
    Public WithEvents IMG_Equation As PictureBox
    Public WithEvents LBL_RawData As Label
    Public WithEvents _FRM_TabFolder_0 As Panel
    Public WithEvents TAB_PumpData As RENVEVIATabPage
    Public WithEvents TXT_D50 As TextBox
    Public WithEvents TXT_D85 As TextBox
    Public WithEvents CHK_UseMeshData As CheckBox
    Public WithEvents TXT_CheckPct As TextBox
    Public WithEvents GRD_MeshData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_MeshData As GroupBox
    Public WithEvents LBL_D50 As Label
    Public WithEvents LBL_D85 As Label
    Public WithEvents FRM_ParticleSize As GroupBox
    Public WithEvents TXT_MValue As TextBox
    Public WithEvents BTN_SlurryCalcM As Button
    Public WithEvents OPT_MCalc_User As RadioButton
    Public WithEvents OPT_MCalc_Calculated As RadioButton
    Public WithEvents FRM_MExponent As GroupBox

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so Shadows hides the inherited IsDisposed within
    ''' this class, and isDisposed here reads this field.
    ''' </summary>
    Private Shadows isDisposed As Boolean ' set once by Dispose(True); Form.IsDisposed is read-only
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed resources are released only on an explicit Dispose; the finalizer path
        ' (Disposing False) skips this block.
        If Disposing Then
            ' The flag is set once, but the components container below is still disposed on every
            ' call with Disposing True.
            If Not isDisposed Then
                isDisposed = True
            End If

            ' components can be Nothing, and this check avoids a NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If

        ' The base Dispose runs on both paths, so the Form releases its own resources after this
        ' class's cleanup.
        MyBase.Dispose(Disposing)
    End Sub

End Class
