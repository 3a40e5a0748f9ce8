' Holds the per-instance state, constructor and disposal for a user control. The constructor runs
' InitializeComponent first, so the child controls exist when CommonControls.InitListControls
' receives the control.
Imports DevExpress.Utils

Partial Friend Class WorkspaceLayers_DisplayText_Form
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only when disposing explicitly, not during finalization.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base disposal runs whether or not Disposing is True.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents BTN_DefaultLocation As Button

    ''' <summary>
    ''' Both flags start False for every new instance.
    ''' </summary>
    Friend AFTComboBoxesInitialized As Boolean = False
    Friend AFTListBoxesInitialized As Boolean = False

    ''' <summary>
    ''' VB array bounds are upper bounds, so this holds four fonts, indices 0 to 3.
    ''' </summary>
    Dim FontArray(3) As Font

    Private MaxForDigits As Single = 0
    Private MinForDigits As Single = 0

    ''' <summary>
    ''' Each instance gets its own empty list of row indices.
    ''' </summary>
    Private SelectedRows As New List(Of Integer)
    Dim SelectedColor As Color = SystemColors.Highlight
    Dim NoLongerAvailableBackColor As Color = SystemColors.ControlLight
    Dim NoLongerAvailableTextColor As Color = SystemColors.ControlDark

    Private ParamGroupAvailable As New List(Of ComponentData.OutputParamGroupEnum)

    Private MouseX_PipeResults As Integer = 0
    Private MouseY_PipeResults As Integer = 0
    Private Collapsed_PipeResults As Boolean = False

    Private MouseCol_AvailableParams As Integer = 0
    Private MouseRow_AvailableParams As Integer = 0

    Private CtrlPressed As Boolean = False
    Private ShiftPressed As Boolean = False

    Private MouseRow_Selections As Integer = 0
    Private RightClick As Boolean = False

    Private Icons As New Dictionary(Of ComponentData.OutputParamGroupEnum, Bitmap)

    Private TTController As New ToolTipController()

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        CommonControls.InitListControls(Me)
        ' This runs last, so it replaces any foreground color set earlier in the constructor.
        Me.ForeColor = SystemColors.WindowText
    End Sub
End Class
