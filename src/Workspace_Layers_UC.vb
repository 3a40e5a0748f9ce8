' Designer-side declarations for a DevExpress user control: toolbar and menu items for folders,
' layer saving and loading, folder colours and quick layers, plus private fields that track a
' tree-list root node, sort value, settings and setup forms, hovered nodes and Shift-key state.
Imports DevExpress.XtraTreeList.Nodes


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Workspace_Layers_UC
    Inherits DevExpress.XtraEditors.XtraUserControl

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these items WithEvents lets methods elsewhere in this partial class handle their
    ''' events through Handles clauses.
    ''' </summary>
    Friend WithEvents bbl_CreateFolder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbNewDesignAlert As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_SaveLayers As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_LoadLayers As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' BarSubItem opens a submenu, unlike the BarButtonItem fields around it.
    ''' </summary>
    Friend WithEvents bbl_FolderColorDropdown As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbl_FolderColorBlue As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorTeal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorGreen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorYellow As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorBrown As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorRed As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorPurple As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbl_FolderColorPink As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbQuickLayer As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbNewStandardFromOutputControl As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarToolbarsListItem1 As DevExpress.XtraBars.BarToolbarsListItem
    Friend WithEvents bbl_NewQuickLayer As DevExpress.XtraBars.BarSubItem
    Friend WithEvents bbl_NewStandardFromOutputControl As DevExpress.XtraBars.BarButtonItem

#Region " Public Properties & Variables "
    ''' <summary>
    ''' Class-level Dim fields are Private, so only this class can reach them.
    ''' </summary>
    Dim TreeList_LayerSet_RootNode As TreeListNode
    Dim CurrentSortVal As Integer
    Dim GlobalSettingsForm As WorkspaceLayers_GlobalSettings_Form
    ''' <summary>
    ''' Friend makes this form reference visible to other code in the same assembly.
    ''' </summary>
    Friend frmWorkspaceLayersSetup As Workspace_Layers_Setup_Form

    ''' <summary>
    ''' Both hover fields stay Nothing until assigned.
    ''' </summary>
    Dim hovernode As TreeListNode
    Dim PreviousHoverNode As TreeListNode

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private ShiftKeyDown As Boolean

#End Region
End Class
