' Designer-side half of a user control. It disposes the designer's component container, declares
' the WithEvents controls (a lock checkbox, grouping context-menu items, a timer, a picture box, a
' tooltip and three dropdown buttons), and holds private state for grid column positions, mouse
' tracking, sorting and lock-icon timing. The constructor only runs InitializeComponent, so every
' other field keeps its declared default until other code in the class changes it.
Imports DevExpress.XtraBars.ToolbarForm
Imports DevExpress.XtraEditors.PropertyGrid.Views.VGridView
Imports Microsoft.VisualBasic.Devices
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only when disposing is True; on a finalizer call (disposing
            ' False) managed objects are left alone, and a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Always reached, so the base UserControl releases its handle and child controls on
            ' both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in the class attach to these controls' events through Handles
    ''' clauses; each field is Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents CHK_Lock As System.Windows.Forms.CheckBox
    Friend WithEvents mOrganizeGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mOrgSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mEditGroupingSingle As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TIM_ShowLock As System.Windows.Forms.Timer
    Friend WithEvents PIC_LockMouseIcon As System.Windows.Forms.PictureBox
    Friend WithEvents TT_DisableInfo As System.Windows.Forms.ToolTip
    Friend WithEvents mColorSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mColorGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSelectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_MoveSelected As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents BTN_DeleteGroup As DevExpress.XtraEditors.DropDownButton
    Friend WithEvents BTN_RenameGroup As DevExpress.XtraEditors.DropDownButton

    Private LoadFlag As Boolean     'flag to indicate that in process of initially loading form and then filling in values.
    'This flag prevents the grid click events from triggering since when the grid clicks are cleared, they normally cause a
    'click event call.
    Private grdcolObjType As Integer = 0
    ''' <summary>
    ''' Together with grdcolObjType these give the first grid columns, in declared order, positions
    ''' 0 through 5.
    ''' </summary>
    Private grdcolSizeObject As Integer = 1
    Private grdcolSizeObjIgnoreExisting As Integer = 2
    Private grdcolDontSizeIncCost As Integer = 3
    Private grdcolDontSizeNoCost As Integer = 4
    Private grdcolIndidual As Integer = 5
    ''' <summary>
    ''' Starts at -1, which matches no grid column, since grid columns are numbered from 0.
    ''' </summary>
    Private grdcolStartGroupNames As Integer = -1
    Private grdcolMaterialStart As Integer = 5
    Private grdcolInstallationStart As Integer = 6
    Private grdcolMaintenanceStart As Integer = 7
    Private GridSelectionArray() As Boolean
    Private MouseRowRangeStart As Integer
    Private MouseRowRangeEnd As Integer
    Private MouseRow As Integer
    Private MouseCol As Integer
    Private PreviousRowSelection As Boolean
    Private PreviouslySelectedRow As Integer
    Private MouseX As Integer
    Private MouseY As Integer
    Private RightMouseButton As Boolean
    Private LeftMouseIsDown As Boolean
    Private PipeGroupingLeft As Integer
    Private SizeOptionsLeft As Integer
    Private HeaderBottom As Integer
    Private FilledRow As Integer
    Private FilledCol As Integer
    Private AlreadySetButtonsAfterScroll As Boolean
    Private Const PipeFlag As String = "P"
    Private Const JctTypeFlag As String = "JT"
    Private Const CandidateSetFlag As String = "CS"
    Private Const SepChar As String = "-"
    Private Const AllJctFlag As Integer = 9999
    Private ActiveSizeCostObjType As sizecostTypeEnum
    ''' <summary>
    ''' Both sort columns start at -1, so before any sort neither names a real column.
    ''' </summary>
    Private SortColumn As Integer = -1
    Private previousSortColumn As Integer = -1
    Private sortedGroup As String = ""
    ''' <summary>
    ''' A new sort starts ascending, by number type, with no sorted group name.
    ''' </summary>
    Private SortAscending As Boolean = True
    Private sortType As sortTypeEnum = sortTypeEnum.sortTypeNumber
    Private previousSortType As sortTypeEnum = sortTypeEnum.sortTypeNumber
    Private groupEditMenuIsSingleCSG As Boolean = False
    Private ignoreNextGridClick As Boolean = False
    Private SortingIndeterminate As Boolean = False
    Private OptimizationButtonIcons As New ImageList()
    Private GroupNameListUse As groupNameListUseType


    'For grid mouse hovering:
    Private hoverCell As Boolean = False
    'Flag to prevent duplicate status update requests:
    Private StatusUpdateQueued As Boolean = False

    'Counter to force Lock Icon to remain and show longer, in case the key press is brief:
    Private LockShowDelay As Integer = 20
    ''' <summary>
    ''' At 20 ticks of 0.02 s each, the lock stays visible for about 0.4 s.
    ''' </summary>
    Private LockDelayMax As Integer = 20    'number of timer ticks (of .02 seconds) to display the lock.

    ''' <summary>
    ''' InitializeComponent must run before any WithEvents control field is used, because those
    ''' fields are Nothing until it assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
