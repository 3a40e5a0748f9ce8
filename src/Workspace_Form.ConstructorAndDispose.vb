' Sets up the workspace form's picture-box fields, toolbox item array and the shared mouse,
' snapping, junction and view state used by the form's other partial files. The constructor builds
' the designer controls through InitializeComponent, and Dispose releases the designer components
' container before the base form cleans up.
Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents PIC_FillCorner As PictureBox
    Public WithEvents IMG_Optimize As PictureBox
    Public WithEvents IMG_OptimizeConstraint As PictureBox
    Public WithEvents IMG_Constraint As PictureBox
    Public WithEvents IMG_Cost As PictureBox
    Public WithEvents IMG_CostConstraint As PictureBox
    Public WithEvents IMG_ComboUp As PictureBox
    Public WithEvents IMG_FingerJct As PictureBox
    Public WithEvents IMG_FingerPipe As PictureBox
    Public WithEvents IMG_HandPan As PictureBox
    Public WithEvents IMG_Transient As PictureBox
    Public WithEvents IMG_Optional As PictureBox
    Public WithEvents IMG_Clip As PictureBox
    Public WithEvents _IMG_HiddenJctIcon_0 As PictureBox

    ''' <summary>
    ''' Upper bound 29 gives 30 slots, indexed 0 to 29.
    ''' </summary>
    Public IMG_Toolbox(29) As ToolStripItem
    Dim GMouseEventArgs As New System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)
    Friend SuppressSnapping As Boolean = False
    Dim JunctionWasMoved As Boolean = False
    Dim mvarOrthogonalXVertex() As Single = {0, 0, 0, 0, 0, 0}
    Dim mvarOrthogonalYVertex() As Single = {0, 0, 0, 0, 0, 0}
    Friend Property ShowLockState As ShowLockStateEnum = ShowLockStateEnum.None
    Friend Property ToolboxInitialized As Boolean = False
    ''' <summary>
    ''' Starts at -1, outside any zero-based index.
    ''' </summary>
    Friend Property ISOPointIndex As Integer = -1

    Dim TempJunctions As New List(Of AFTView_Junction)
    Dim LastPan As DateTime = Now
    Dim PreventMiddleMouseUpRevertToSelectionMode As Boolean = False

    Friend Property tb_ZoomGlobalTrackEnable As Boolean = True
    Dim papersizes As New Dictionary(Of Printing.PaperKind, String)

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose, not during finalization.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Base cleanup runs whether or not Disposing is set.
        MyBase.Dispose(Disposing)
    End Sub

End Class
