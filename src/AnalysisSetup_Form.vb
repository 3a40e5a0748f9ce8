<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Windows Forms timer: Tick runs on the UI thread, so its handler may touch controls directly,
    ''' but a slow handler stalls painting and input for the whole form.
    ''' </summary>
    Friend WithEvents TIM_Highlight As Timer
    Friend WithEvents GRP_Modules As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_Modules As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents PNL_SectionSpace As System.Windows.Forms.Panel
    Friend WithEvents PNL_NavSeparator As System.Windows.Forms.Panel
    Friend WithEvents PNL_Title As System.Windows.Forms.Panel
    Friend WithEvents LBL_Title As System.Windows.Forms.Label
    Friend WithEvents PAGE_General As DevExpress.XtraBars.Navigation.NavigationPage
    Friend WithEvents PNL_SectionUCSpace As System.Windows.Forms.Panel
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents PIC_FormGrip As System.Windows.Forms.PictureBox
    Friend WithEvents BTN_SameAsParent As CodeBase.AFTButtonSplit
    Friend WithEvents mSameAsParent As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mSimMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mArrowSteadySolution As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mMOCSteadySolution As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mFluid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mEnvProps As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPulsation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mSectioning As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mMOCTransient As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mForces As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAdvancedParams As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Ticks on the UI thread like TIM_Highlight, so the two handlers run one after the other and
    ''' never overlap unless one of them pumps messages.
    ''' </summary>
    Friend WithEvents TIM_RefreshStatus As System.Windows.Forms.Timer
    Friend WithEvents CHK_AdvancedOptions As CheckBox
    Friend WithEvents PIC_AdvancedOptions As System.Windows.Forms.PictureBox
    Friend WithEvents ACC_TransientCheckpoint As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_TransientInitiation As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents ACC_NFPA As DevExpress.XtraBars.Navigation.AccordionControlElement
    Friend WithEvents PNL_AutoTransfer As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TOG_AutoTransfer As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents Label3 As Label

#Region "Declarations"

    'Contains Initial Pipetype for each group
    'Contains Initial FluidID for each pipe
    'Contains the initial data for JctCtrlType, SwingCheckOpen, and SwingCheckClose for each junction

    'Holding Data for Setup
    'Holding Data for Current Action

    'For Steady Solutions pipe properties section will open to the first undefined section
    'For other types of solution the input will open to the section defined by OpenToSection

    'Number of Pipes to be Combined when Analysis Setup is Expanded (Indicator that form is in 'Combine Pipes Mode')


    'Icons to be displayed next to the group headers

    'Indicates that no action should be taken in the event of an action being aborted

    'Stores list of currently active modules

    Private FormPipeObj As Pipe_Cls

#End Region

End Class
