' Declares the designer-managed half of a Windows Forms user control: the Dispose override, the
' component container, the WithEvents fields for its menus, tabs, panels, grid-related settings,
' timer, tooltip and background worker, and a group of private state fields. Event handling and
' layout live outside this declaration and reach the controls through these fields.
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Dispose run even if disposing the component container
        ' throws, so the control's own window and resources are still released.
        Try
            ' Components are disposed only when disposing is True, because on the finalizer path
            ' other managed objects must not be touched; AndAlso skips the call when no container
            ' was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses bind to these controls' events, and assigning a
    ''' new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents mEditRangeAndConstraint As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mDeleteSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mRenameSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSaveSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSaveAllSets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mLoadSets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PIC_ObjType As System.Windows.Forms.PictureBox
    Friend WithEvents TAB_Pipes As System.Windows.Forms.TabPage
    Friend WithEvents TAB_Pumps As System.Windows.Forms.TabPage
    Friend WithEvents TAB_ControlValves As System.Windows.Forms.TabPage
    Friend WithEvents TAB_GeneralJunctions As System.Windows.Forms.TabPage
    Friend WithEvents PNL_DefineDR As AFTPanelXpand
    Friend WithEvents PNL_AssignDR As AFTPanelXpand
    Friend WithEvents PNL_DR As Panel
    Friend WithEvents SPL_DR As Splitter
    Friend WithEvents FRM_DefineDR_Buttons As AFTPanel
    Friend WithEvents FRM_AssignDR_Buttons As Panel
    Friend WithEvents PNL_DRAssignControls As Panel
    Friend WithEvents PNL_DRDefineControls As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents CMB_DesignReqEditor As ComboBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents CHK_Lock As CheckBox
    Friend WithEvents PIC_LockMouseIcon As PictureBox
    Friend WithEvents TIM_ShowLock As System.Windows.Forms.Timer
    Friend WithEvents TT_DisableInfo As ToolTip
    Friend WithEvents mColorDRPipes As ContextMenuStrip
    Friend WithEvents mColorPipes As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents LBL_DRInfo As Label

#Region "Declarations"
    ''' <summary>
    ''' These fields start at their type defaults (False, 0, Nothing, or the enum's zero value)
    ''' until code assigns them.
    ''' </summary>
    Private LoadFlag As Boolean
    Private FilledRow As Integer
    Private FilledCol As Integer
    Private PreviousParameterSelection As String
    Private ActiveDesignReqObjType As constraintTypeEnum
    Private DR_MouseRow As Integer
    Private DR_MouseCol As Integer
    Private DRA_MouseRow As Integer
    Private DRA_MouseCol As Integer
    Private SectionCheckBoxSetting As C1.Win.C1FlexGrid.Classic.CellCheckedSettings
    Private PreviousRowSelection As Boolean
    Private PreviouslySelectedRow As Integer
    Private previousSplitLoc As Integer

    'lock add delay
#End Region

End Class
