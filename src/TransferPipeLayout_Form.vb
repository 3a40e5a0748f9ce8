' Declares the controls of a Windows Forms window and a few private state fields, with no methods
' of its own, so other parts of this partial class supply all behaviour. The controls mix standard
' WinForms parts (text box, check box, panels, buttons, labels, picture box) with DevExpress
' parts: a navigation bar with groups and containers, a tree list with columns, and repository
' editors. The private fields hold a view position and zoom, a file list, a second form, an index
' and two flags, each starting at its language default.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports Northwoods.Go
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransferPipeLayout_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any part of this partial class handle the control's events through a
    ''' Handles clause, and assigning a new control to the field moves those handlers from the old
    ''' instance to the new one.
    ''' </summary>
    Friend WithEvents txtSmallestPipeDiameter As System.Windows.Forms.TextBox
    Friend WithEvents lblSmallestPipeDiameter As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkIgnoreFittingLengths As System.Windows.Forms.CheckBox
    Friend WithEvents NVB_Status As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents GRP_Folder As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroupControlContainer5 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents GRP_Objects As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_Options As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents pnlAllCollapse As System.Windows.Forms.Panel
    Friend WithEvents pnlAll As System.Windows.Forms.Panel
    Friend WithEvents btn_Materials As System.Windows.Forms.Button
    Friend WithEvents CMB_ImportLengthUnits As UnitComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TreeList_Pipes As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cl_JctName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_Upstream As DevExpress.XtraTreeList.Columns.TreeListColumn
    ''' <summary>
    ''' DevExpress repository items describe in-place editors that columns or cells can share, so
    ''' each field here is one editor instance reused wherever it is assigned.
    ''' </summary>
    Friend WithEvents RepositoryItemCheckEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents cl_Downstream As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemColorEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemToggleSwitch1 As DevExpress.XtraEditors.Repository.RepositoryItemToggleSwitch
    Friend WithEvents RepositoryItemButtonEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents BTN_UpstreamDownstream As Button
    Friend WithEvents PNL_UpstreamDownstream As Panel
    Friend WithEvents BTN_CloseUpstreamDownstream As Button
    Friend WithEvents cl_JctUniqueIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_UpstreamDisplay As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents Cl_DownstreamDisplay As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_Reverse As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BTN_EditPipeSpecs As Button
    Friend WithEvents PNL_PipeSpecs As Panel
    Friend WithEvents BTN_ClosePipeSpecs As Button
    Friend WithEvents LBL_Roughness As Label
    Friend WithEvents LBL_PipeSpec As Label
    Friend WithEvents PIC_LinkMaterialsWarning As PictureBox
    Friend WithEvents LBL_LinkMaterialsWarning As Label

#Region "   Parameters"

#Region "Graphing Parameters"
    ''' <summary>
    ''' Size is a structure, so this starts at zero width and height rather than Nothing.
    ''' </summary>
    Private SimpleSize As Size

    ''' <summary>
    ''' Together with the zoom field below, this starts at zero (an origin point and a zero scale)
    ''' until assigned, so code that reads it first gets those values.
    ''' </summary>
    Private lastloc As System.Drawing.PointF
    Private lastzoom As Single
    Private ObjectsExist As Boolean

    ''' <summary>
    ''' As a reference field this is Nothing until a List is created, and adding to it before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Private SelectedFiles As List(Of String)

    ''' <summary>
    ''' Holds no form until one is assigned, so any use must first check for Nothing.
    ''' </summary>
    Private frmProps As Form

#End Region

#End Region
#Region " Temp Pipe Parameters "
    ''' <summary>
    ''' Starts at 0, which is also a valid list index, so a value of 0 alone does not show whether
    ''' it was ever set.
    ''' </summary>
    Private pipeindex As Integer
#End Region

#Region "Graphing Brushes"
#End Region

#Region "NavBar Parameters"
    ''' <summary>
    ''' Both flags start as False.
    ''' </summary>
    Private ContractingOrExpandingAll As Boolean
    Private SuppressNavGroupResize As Boolean
#End Region

#Region "Upstream/Downstream Form"
#End Region

End Class
