' Declares the fields of a Windows Forms user control. It holds a context menu whose items name
' tolerance, relaxation, maximum-iteration, temperature-limit, solution-method and other data
' groups. A tab page carries group boxes with text boxes for a slurry multiplier, heat-transfer
' section counts and a pulsation tolerance, plus a split button. Four Boolean flags and a
' SolutionControlData field sit alongside them. With Option Strict Off, implicit narrowing
' conversions and late binding are allowed in this file.
Option Strict Off
Option Explicit On

Imports Analysis

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AS_SolutionMethodUC
	Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handler methods bind to this menu's events through Handles clauses, and the
    ''' controls below are declared the same way.
    ''' </summary>
    Friend WithEvents cmData As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mToleranceData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mRelaxationData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mMaximumIterationData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mTemperatureLimitData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAllData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SSTab_SpecialControls As RENVEVIATabPage
    Friend WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Friend WithEvents FRM_SlurryParams As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_VsmMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents LBL_VsmMultiplier As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FRM_HTSectioning As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_NumHEXThermSections As System.Windows.Forms.TextBox
    Friend WithEvents LBL_NumHEXThermSections As System.Windows.Forms.Label
    Friend WithEvents TXT_NumPipeThermSections As System.Windows.Forms.TextBox
    Friend WithEvents LBL_NumPipeThermSections As System.Windows.Forms.Label
    Friend WithEvents LBL_HEXLimitation As System.Windows.Forms.Label
    Friend WithEvents mSolutionMethodData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mOtherData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAdvancedData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FRM_SSPulTol As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_SSPulsationTolerance As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit

	''' <summary>
	''' These flags start as False, the Boolean default, until something sets them.
	''' </summary>
	Private CloseFormFlag As Boolean
	Private mvarCancelled As Boolean
	Private mvarCalledFromMenu As Boolean
	Private LoadFlag As Boolean


	''' <summary>
	''' Friend access lets any code in the same assembly read or replace this settings object
	''' directly.
	''' </summary>
	Friend SolutionMethodData As CodeBase.AnalysisSetup.SolutionControlData

End Class
