' Declares the designer-side fields of a Windows Form built around a DevExpress navigation bar
' with seven groups and seven group control containers, alongside panels, three rich text boxes, a
' close picture box, a timer, undo and redo popup menus and two bar buttons. A few private fields
' sit beside the controls to hold the form's own state. Because the control fields are WithEvents,
' any handler bound to one through Handles is attached when that field is assigned and detached
' when it is reassigned or cleared.
Option Strict On
Imports DevExpress.XtraTab
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Imports System.Threading
Imports C1.C1Excel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports DevExpress.XtraWaterfallChart.ViewInfo
Imports DevExpress.XtraBars.ViewInfo
Imports DevExpress.XtraEditors.ViewInfo
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraEditors.Repository
Imports Ong.Controls

Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraSpreadsheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SizingConfigPanel_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls directly, not only the
    ''' form itself.
    ''' </summary>
    Friend WithEvents NVB_Status As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents GRP_Objective As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_CandSets As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_CostDBs As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_DesReqs As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarItem1 As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents NavBarGroupControlContainer1 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroupControlContainer2 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroupControlContainer3 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents NavBarGroupControlContainer4 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents PIC_Close As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents NavBarGroupControlContainer5 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RTB_CostAssignments As RichTextBox
    Friend WithEvents NavBarGroupControlContainer6 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents Panel3 As Panel
    Friend WithEvents RTB_Method As RichTextBox
    Friend WithEvents NavBarGroupControlContainer7 As DevExpress.XtraNavBar.NavBarGroupControlContainer
    Friend WithEvents Panel4 As Panel
    Friend WithEvents RTB_DDCs As RichTextBox
    Friend WithEvents GRP_CostAssign As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_Method As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents GRP_DDCs As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents BTN_Redo As AFTBarButtonItem
    Friend WithEvents MNU_Undo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents MNU_Redo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem

    ''' <summary>
    ''' Holds 0 until code assigns it, so any layout math that uses it before then sees no height.
    ''' </summary>
    Private DescriptionHeight As Integer
    ''' <summary>
    ''' Starts as False whenever a new instance of the form is created.
    ''' </summary>
    Private LoadFlag As Boolean


#Region "Form-level Variable Declaration"


    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until assigned, and indexing it before then
    ''' raises a NullReferenceException.
    ''' </summary>
    Private SizingIcons() As Bitmap

    ''' <summary>
    ''' Also Nothing until assigned; once sized, each element starts as False.
    ''' </summary>
    Private IsDefined() As Boolean
#End Region


End Class
