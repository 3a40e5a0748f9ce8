' Holds the designer-declared part of a Windows Forms user control: the constructor builds the
' child controls through InitializeComponent, and Dispose releases the designer's component
' container. The remaining fields are private state and public controls that other code of this
' class reads and changes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the component container is
        ' released only then and never from the finalizer.
        If Disposing Then
            ' The container can be Nothing when no designer component needed one.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths so the control's own window handle and children are
        ' still released.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls.
    ''' </summary>
    Public WithEvents TXT_Z As System.Windows.Forms.TextBox
    Public WithEvents CMB_EquationOfState As CodeBase.RENVEVIAComboBox
    Public WithEvents OPT_SonicAccuracy_High As System.Windows.Forms.RadioButton
    Friend WithEvents cmData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mFluidData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSystemData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mAllData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_SameAsParent As CodeBase.AFTButtonSplit
    Friend WithEvents FRM_Accuracy As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_FluidAccuracySettings As System.Windows.Forms.CheckBox
    Friend WithEvents OPT_Database_UserLib As System.Windows.Forms.RadioButton

    Private SaveSystemData As ComponentData.SystemProperties
    Private CloseFormFlag As Boolean
    Private Loaded As Boolean
    Private LoadFlag As Boolean
    Private TempNumChempakFluids As Integer
    Private CPFluidName() As String
    Private CPFluidNameAlias() As String
    Private NumFluidAlias As Integer
    Private DemoChempakFluids() As String
    Private FluidFlag As Integer
    Private LastDatabaseChoice As Integer 'this determines what happens when databases are changed
    Private mvarFormUsageType As Integer
    Private TempMaxTemperature As Single
    Private TempMinTemperature As Single
    Public Cancelled As Boolean
    ''' <summary>
    ''' Created when the instance is constructed, so it exists before InitializeComponent runs.
    ''' </summary>
    Private lvwColumnSorter As New CommonSort.ListViewColumnSorter

End Class
