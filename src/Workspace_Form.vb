Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars.Docking
Imports MatLibArrow11
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Workspace_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AftLabelPoweredBy1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents mShapeRoundedRectangle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeEllipse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapePentagon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeRectangle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeOctagon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeDiamond As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeHexagon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mShapeCloud As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BAR_Animation As DevExpress.XtraBars.Bar
    Friend WithEvents StandaloneBarDockControl2 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents StandaloneBarDockControl3 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BTN_Play As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents IMGCollection_Animation As DevExpress.Utils.ImageCollection
    Friend WithEvents BTN_Stop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTN_Pause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TXT_Time As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents TXT_Step As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents TB_Step As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents TB_Speed As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar3 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so controls on this form must not be touched from it.
    ''' ProgressChanged and RunWorkerCompleted run on the UI thread when RunWorkerAsync is called
    ''' from it. CancelAsync only sets CancellationPending, which the work must check itself.
    ''' </summary>
    Friend WithEvents WSAnimationWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents mShapeTriangle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tb_PrinterPageSetup As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents pnl_PrinterPageSetup As DevExpress.XtraEditors.PopupContainerControl
    Friend WithEvents opt_PrinterLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents opt_PrinterPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents chk_PrinterShowPageLines As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_PrinterPageOrientation As System.Windows.Forms.Label
    Friend WithEvents pnl_PrinterOrientation As System.Windows.Forms.Panel
    Friend WithEvents cmb_PrinterPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_PrinterPaperSize As System.Windows.Forms.Label
    Friend WithEvents btn_PrinterPageSetupClose As System.Windows.Forms.Button
    Friend WithEvents lbl_PrinterHorizontalPageFit As System.Windows.Forms.Label
    Friend WithEvents tb_PrinterScale As DevExpress.XtraEditors.ZoomTrackBarControl
    Friend WithEvents btn_PrinterScale As System.Windows.Forms.Button
    Friend WithEvents AftPanel1 As CodeBase.AFTPanel
    Friend WithEvents lbl_PrinterPageBorders As System.Windows.Forms.Label
    Friend WithEvents AftPanel2 As CodeBase.AFTPanel
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_AutoPrintArea As System.Windows.Forms.Label
    Friend WithEvents chk_PrinterUserDefinedPrintArea As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_ResetPrintArea As System.Windows.Forms.Button
    Friend WithEvents ToolboxGraphAnnotation As System.Windows.Forms.ToolStripButton

    Private PipeVertex As Integer 'Selected (highlighted) vertex of the current pipe
    Private PipeAnchor1 As Integer 'Selected (highlighted) anchor1 of the current pipe
    Private CursorHandOpen As Cursor 'ME.Cursor while Workspace is in pan   hand mode
    Private CursorHandGrab As Cursor 'ME.Cursor while in pan hand mode depressed
    Private CursorRenumberJct As Cursor 'ME.Cursor while Workspace is in Junction Renumber mode
    Private CursorRenumberPipe As Cursor 'ME.Cursor while Workspace is in Pipe Renumber mode)
    Friend CursorMove As Cursor
    Private CursorEmpty As Cursor 'ME.Cursor while not over an object
    Private FirstDrag As Boolean 'True from mouse-down until the first drag move has been handled
    Private PipeAnchor2 As Integer 'Selected (highlighted) anchor2 of the current pipe
    Private OldDeltaX As Single 'Previous delta x for mouse-down/mouse-move/mouse-up events
    Private OldDeltaY As Single 'Previous delta y for mouse-down/mouse-move/mouse-up events
    Private AnchorX As Single 'X coordinate of the selected anchor/vertex/junction
    Private AnchorY As Single 'Y coordinate of the selected anchor/vertex/junction
    Private PipeIndex As Integer 'Pipe index referenced by cPIPE_GraphicSelection_Sub
    Private DroppedOnJunction As Boolean
    Private jct As Integer 'current junction selected
    Private JctSize As Single 'Current junction size
    Private JctIndex As Integer 'Selected junction on workspace
    Private msg As String 'message text
    Private TempSize As Integer 'temporary size
    Private NewTag As Integer 'tag number.  Pipe tag number in Pipe Properties form, junction tag number in ... junction form
    Private CurrentPipe As Integer 'Draw current pipe
    Private CurrentJct As Integer 'Draw current junction
    Private CurrentAnnotation As Integer 'Draw current annotation
    Private HandleAnchorX As Single 'Used when drawing a pipe on the workspace
    Private HandleAnchorY As Single 'Used when drawing a pipe on the workspace
    Private FirstGraphic As Boolean
    Private DoNotMovePipeOnResize As Boolean
    Private DoNotMovePipeOnClose As Boolean
    ''' <summary>
    ''' This is 0 until assigned. Dividing a Single by 0 gives Infinity or NaN instead of throwing,
    ''' so a scale computed before it is set spreads those values silently.
    ''' </summary>
    Friend Zoom As Single
    Friend ReadyToUpdate As Boolean
    Friend WorkspacePipeIndex As Integer 'workspace pipe which is changing colors
    Friend WorkspaceJctIndex As Integer 'workspace junction which is changing colors
    Private mSaveLastViewFlag As Boolean
    Private XOffset As Double
    Private YOffset As Double
    ''' <summary>
    ''' This is 0 until assigned. As with Zoom, dividing by it gives Infinity or NaN rather than an
    ''' exception.
    ''' </summary>
    Private WorkspaceScalingFactor As Double
    ''' <summary>
    ''' Array fields start as Nothing. Reading Length or an element before ReDim or assignment
    ''' throws NullReferenceException, so an empty state must be checked as Nothing and not only as
    ''' zero length.
    ''' </summary>
    Private JunctionMovedNotificationString() As String
    ''' <summary>
    ''' This starts as Nothing until ReDim or assignment, the same as the notification array above.
    ''' </summary>
    Private DataConversionErrorString() As String
    Friend CurrentStep As Integer
    ''' <summary>
    ''' Single keeps about 7 significant digits. Near 10000 the gap between values is about 0.001
    ''' (2^-10), and 0.1 added ten times is not exactly 1.0. Compare times with a tolerance rather
    ''' than =.
    ''' </summary>
    Friend CurrentTime As Single
    ''' <summary>
    ''' This is a Long while CurrentStep is an Integer. Assigning it to CurrentStep throws
    ''' OverflowException once it passes Integer.MaxValue (2,147,483,647), because Visual Basic
    ''' checks integer overflow by default.
    ''' </summary>
    Friend CurrentAnimStep As Long
    Friend CurrentAnimTime As Single
    Private PipeAnimationIsRecording As Boolean
    Friend UndoString As String
    ''' <summary>
    ''' Until assigned, this holds the zero value of editEnum.
    ''' </summary>
    Private mUndoFlag As editEnum

    'Spacer-specific properties
    Private mvarMaxWorkspaceWidth As Single
    Private mvarMaxWorkspaceHeight As Single
    Friend MarginLeft As Integer
    Friend MarginRight As Integer
    Friend MarginTop As Integer
    Friend MarginBottom As Integer
    ''' <summary>
    ''' Only 0 and 1 are defined here. Any other value falls into whichever branch the reading code
    ''' treats as the default.
    ''' </summary>
    Friend Orientation As Integer 'orientation is either portrait (0) or Landscape (1)
    Friend PaperSize As Integer
    Friend PaperBin As Integer
    Friend DeviceName As String
    Friend AllBW As Integer 'printing option:  All black and white
    Friend PrintBWIcons As Integer 'printing option:  black and white icons
    Friend FitToPage As Integer 'printing option:  Fit to page:  0 = no fit, 1 = fit to page
    Friend HCenter As Integer 'printing option:  Centering Options - horizontal centering
    Friend VCenter As Integer 'printing option:  Centering Options - vertical centering
    Friend PrintBackgroundPicture As Integer 'printing option:  print background picture
    Friend PrintGrid As Integer 'printing option:  autoprint area

    Private LabelDragX As Single
    Private LabelDragY As Single
    Private ActiveLabelObjectTag As Integer

    'Workspace Toolbox
    Friend MaxNumHandles As Integer 'number of handles for selected object
    ''' <summary>
    ''' Until assigned, this holds the enum's zero value, which need not be a named member.
    ''' </summary>
    Private mvarWorkspaceMode As wsTBBtnStateEnum 'pan (hand), arrow (selection), flow, pipe, etc.
    Private DebugCounter As Integer
    'Form-leve variable that checks for mouse down occurring on the workspace prior to checking for mouse_click
    Private MouseDownOccurred As Boolean
    Friend OpeningSpecWindow As Boolean
    Friend PopupFlag As Boolean 'When true, indicates that the pipe/junction property popup window is open
    'Label dragging
    Private LabelSource As Boolean
    'Toolbox
    Private mvarToolboxState As Integer
    Private ResizingToolbox As Boolean
    Private mvarToolboxDefaultWidthSmall As Integer
    Private mvarToolboxDefaultWidthLarge As Integer
    'Orthogonal Line Drawing Properties
    Private mvarDrawOldLine As Boolean 'Boolean flag to determine which x- and y-coordinates to set
    Private ThreeVerticesInARow As Boolean
    Private IsIntermediateVertex As Boolean
    Private WorkspaceDoubleClickFlag As Boolean
    Private NewPipeDrawnFromJctIndex As Integer 'Jct index of the junction used to draw new pipe

    Private mvarbackgroundPicturePath As String

    Private tbLoaded As Boolean
    ''' <summary>
    ''' Releases a native icon handle. An Icon made with Icon.FromHandle does not free its handle
    ''' when disposed, so a handle from Bitmap.GetHicon must be passed here once, after nothing uses
    ''' it. Each drag cursor built that way otherwise costs one GDI handle. The result is nonzero on
    ''' success and zero on failure.
    ''' </summary>
    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As IntPtr
    Private crDrag As Cursor
    Private bmpDrag As Bitmap
    ''' <summary>
    ''' If this icon wraps a handle from Bitmap.GetHicon, dispose it before calling DestroyIcon on
    ''' that handle. Do not use it afterwards, because the handle is then invalid.
    ''' </summary>
    Private icoDrag As Icon

    Friend GoCurrentPipe As AFTView_Pipe
    Friend GoCurrentAnnotation As AFTView_Annotation
    Friend GoCurrentJunction As AFTView_Junction

    Friend StartPoint As PointF ' Start point Drag
    ''' <summary>
    ''' This starts as Nothing until a selection is copied into it.
    ''' </summary>
    Private selArray() As Northwoods.Go.GoObject
    Private MouseDownPoint As PointF

    ' Opening/Closing
    Friend SelectionMoved As Boolean
    Friend ToolTipPropertiesShown As Boolean

    Private onTitle As Boolean
    Private controlHost As ToolStripControlHost
    Private dropDown As ToolStripDropDown
    Private HoldWorkspaceState As Boolean

    Private currentMultiJct As JunctionTypeEnum
    Private currentMultiJctButton As ToolStripButton

    ' Printing variables
    Private PrinterSettingsLoading As Boolean
End Class
