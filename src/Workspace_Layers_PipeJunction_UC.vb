' Declares the child controls of a designer-generated Windows Forms user control that sets how
' pipes and junctions are shown on a layer, as one part of a partial class. Pipes and junctions
' each get a matching set of selection menu items, a visibility tree list column, a
' label-visibility column and a header check edit. A separate group covers varied pipe thickness:
' a checkbox, thickness trackbars, diameter up-down boxes, a units box and a flyout panel. Every
' control field is WithEvents, so methods of the class can bind to their events through Handles
' clauses.
Imports DevExpress.XtraTreeList.Nodes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Pipe selection items match the junction items below one for one: All, None, Invert, Wksp, a
    ''' separator, Special and ShownOnLayer.
    ''' </summary>
    Friend WithEvents mPipe_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPipe_None As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPipe_Invert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPipe_Wksp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mPipe_Special As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPipe_ShownOnLayer As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Context menu that holds the junction selection items.
    ''' </summary>
    Friend WithEvents mJctSelection As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mJct_All As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJct_None As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJct_Invert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJct_Wksp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mJct_Special As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJct_ShownOnLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IMG_ListFromAllScenariosHelp As System.Windows.Forms.PictureBox
    Friend WithEvents IMG_NewObjSettingsHelp As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Toolbar buttons for pipes shown and junctions shown, one for each object type.
    ''' </summary>
    Friend WithEvents tb_PipesShown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_JctsShown As System.Windows.Forms.ToolStripButton
    Friend WithEvents TTController_NewObjSettings As DevExpress.Utils.ToolTipController
    ''' <summary>
    ''' The button and the flyout panel with its control belong to the varied pipe thickness editing
    ''' group.
    ''' </summary>
    Friend WithEvents BTN_VariedPipeThicknessEdit As System.Windows.Forms.Button
    Friend WithEvents FLY_VariedPipeThicknessEdit As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FLY_VariedPipeThicknessEditControl As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents LBL_Maximum As System.Windows.Forms.Label
    Friend WithEvents LBL_Minimum As System.Windows.Forms.Label
    Friend WithEvents LBL_Diameter As System.Windows.Forms.Label
    ''' <summary>
    ''' UnitComboBox is a project type, not a standard WinForms control.
    ''' </summary>
    Friend WithEvents CMB_ThicknessUnits As UnitComboBox
    Friend WithEvents CHK_VariedPipeThickness As System.Windows.Forms.CheckBox
    Friend WithEvents IMG_PipeThicknessVarianceHelp As System.Windows.Forms.PictureBox
    Friend WithEvents CHK_CustomVariance As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The minimum and maximum thickness trackbars pair with the minimum and maximum diameter
    ''' up-down boxes declared below.
    ''' </summary>
    Friend WithEvents tbr_maxThickness As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents tbr_minThickness As DevExpress.XtraEditors.TrackBarControl
    Friend WithEvents LBL_MaxThickness As System.Windows.Forms.Label
    Friend WithEvents LBL_MinThickness As System.Windows.Forms.Label
    Friend WithEvents LBL_Thickness As System.Windows.Forms.Label
    Friend WithEvents NUD_MaximumDiameter As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_MinimumDiameter As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Both pipe columns are declared here but not yet tied to a tree list or a check editor.
    ''' </summary>
    Friend WithEvents cl_PipeVisibility As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeLabelVisibility As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemCheckEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Header check edits for all pipe labels and all junction labels, one for each label column.
    ''' </summary>
    Friend WithEvents clh_chk_AllPipeLabels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CHK_MatchConnectedObjects As System.Windows.Forms.CheckBox
    Friend WithEvents IMG_LabelMatchHelp As System.Windows.Forms.PictureBox
    Friend WithEvents cl_JctVisibility As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents clh_chk_AllJctLabels As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cl_JctLabelVisibility As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemCheckEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents Divider As System.Windows.Forms.Label

    ''' <summary>
    ''' Private flag, False until it is assigned.
    ''' </summary>
    Private LoadFlag As Boolean

    ''' <summary>
    ''' TreeListNode comes from the DevExpress.XtraTreeList.Nodes import; the field is Nothing until
    ''' it is assigned.
    ''' </summary>
    Private hovernode As TreeListNode

End Class
