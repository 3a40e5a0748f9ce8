Imports DevExpress.Utils

Imports C1.Win.C1FlexGrid.Classic
Imports System.Drawing.Drawing2D
Imports System.Text.RegularExpressions
Imports C1.Win.C1FlexGrid


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class WorkspaceLayers_DisplayText_Form
    Inherits System.Windows.Forms.UserControl

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public on a Friend class reaches no further than Friend. It is not WithEvents, so its events
    ''' need AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtFilter As TextBox
    Friend WithEvents PNL_SelectedParamButtoms As Panel
    Friend WithEvents mSelectedParams As ContextMenuStrip
    Friend WithEvents mRemove As ToolStripMenuItem
    Friend WithEvents mClearAll As ToolStripMenuItem
    Friend WithEvents mSameUnits As ToolStripMenuItem
    Friend WithEvents mPreferredUnits As ToolStripMenuItem
    ''' <summary>
    ''' This is the Windows Forms timer, so Tick is raised on the UI thread and its handler may
    ''' touch controls directly.
    ''' </summary>
    Friend WithEvents TIM_Tooltip As System.Windows.Forms.Timer
    Friend WithEvents BTN_SaveDisplayTextPrefs As Button
    Friend WithEvents BTN_LoadDisplayTextPrefs As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btn_Defaults As AFTButtonSplit
    Friend WithEvents mDefaults As ContextMenuStrip
    Friend WithEvents m_SaveAsUser As ToolStripMenuItem
    Friend WithEvents m_SetToUser As ToolStripMenuItem
    Friend WithEvents m_SetToApp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator

    ''' <summary>
    ''' These Integer fields start at 0 until first assigned.
    ''' </summary>
    Dim RefreshCheckBox As Integer
    Dim CheckedByUser As Integer

    Dim ResetDBFlag As Integer
    Dim LoadFlag As Boolean

    'Variable to Set by Calling Form to Control Parameter List and Delay One Time Setups
    Friend Usage As FormUsage

    ' Added for collapse/expand command

    ' Variables used to track mouse position and keyboard events
    ''' <summary>
    ''' The declared type is the Classic FlexGrid, so it can hold GRD_SelectedParameters. It stays
    ''' Nothing until assigned.
    ''' </summary>
    Dim TTGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Dim TTMouseRow As Integer

    ' Variables used to form group icons

End Class
