Partial Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Public WithEvents pnl_ShowPipes As CodeBase.AFTPanel
    Public WithEvents pnl_ShowJcts As CodeBase.AFTPanel
    Public WithEvents BTN_SelectJcts_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJcts_None As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJcts_Invert As System.Windows.Forms.Button
    Friend WithEvents ToolStrip_PipeList As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_PipesSpecial As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_PipesAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_PipesInvert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_PipesWorkspace As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_JctList As System.Windows.Forms.ToolStrip
    Friend WithEvents tb_JctsAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_JctsNone As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_JunctionsSpecial As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_PipesNone As System.Windows.Forms.ToolStripButton
    Public WithEvents tab_PipesAndJunctions As CodeBase.RENVEVIATabPage
    Public WithEvents pnl_PipesAndJcts As System.Windows.Forms.Panel
    Public WithEvents FRM_EventTab_FirstEvent As System.Windows.Forms.Panel
    Friend WithEvents tb_JctsInvert As System.Windows.Forms.ToolStripButton
    Friend WithEvents tb_JctsWorkspace As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Cat2 As Panel
    Friend WithEvents pnl_Labels As Panel
    Friend WithEvents pnl_Cat4 As Panel
    Friend WithEvents TreeList_Pipes As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cl_PipeName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeTag As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeColor As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeThickness As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeList_Jcts As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cl_JctName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_JctTag As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_JctIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_JctSize As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemColorEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents cl_JctColor As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents RepositoryItemColorEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
End Class
