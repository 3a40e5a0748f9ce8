Option Explicit On

Imports System.Collections.Generic
Imports ArrowGlobal.ArrowEnums
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports ArrowGlobal.RangeStringEnum
Imports ArrowGlobal.AlertEnums
Imports System.Diagnostics.Eventing.Reader
Imports DevExpress.Utils.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BTN_CreateDesignAlert As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BTN_MoveUpInList As System.Windows.Forms.ToolStripButton
    Friend WithEvents BTN_MoveDownInList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BTN_DuplicateAlert As System.Windows.Forms.ToolStripButton
    Friend WithEvents BTN_DeleteDesignAlert As System.Windows.Forms.ToolStripButton
    Friend WithEvents BTN_DeleteAllAlerts As System.Windows.Forms.ToolStripButton
    Friend WithEvents CMB_OutputParamRange As System.Windows.Forms.ComboBox

    Private FormDesignAlertSet As DesignAlertGroup                  'Collection of Design Alerts being configured in this form
    Private CurrentDASetIndex As Integer
    Private ObjTypeChangeCancel As Boolean
    Friend HideObjectList As Boolean                             'Friend variable to control the visibility of the object selection list where applicable
    Private LoadFlag As Boolean                                     'flag to keep track if the screen is currently loading data, rather than user defined values
    Private DirtyFlag As Boolean
    ''' <summary>
    ''' These flags start False explicitly, which matches the Boolean default. Fields without an
    ''' initializer, such as LoadFlag and DirtyFlag, also start False.
    ''' </summary>
    Private NewAlertFlag As Boolean = False
    Private ParamUpdateFlag As Boolean = False
    Private PreventParamUpdateFlag As Boolean = False
    Private SearchTypedFlag As Boolean = False
    Private DuplicateFlag As Boolean = False
    Private DeleteFlag As Boolean = False
    ''' <summary>
    ''' Until first set, this holds the enum's zero value, whether or not a named member has that
    ''' value.
    ''' </summary>
    Private ListObjType As ComponentData.objtypesEnum               'stores the current object type in the left hand list of objects
    Private SaveDAManager As DesignAlertMgr_Cls                     'store the DA manager so that reference can be retained to the form of objects 
    Private NewAlertNameNum As Integer = 1                          'Holds the number used when creating a new alert. It will be incremented each time creating a new alert. 
    Private AllObjArray() As AFTListItem
    ''' <summary>
    ''' This starts as Nothing, so any code reading it has to cope with a tree that has no root node
    ''' yet.
    ''' </summary>
    Private AlertTreeRootNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
    ''' <summary>
    ''' This holds the normal usage value until it is assigned another DAFormUsageEnum value.
    ''' </summary>
    Private FormUsage As DAFormUsageEnum = DAFormUsageEnum.formusageNormal

    ''' <summary>
    ''' InitializeComponent must run first, because every control field is Nothing until it is
    ''' assigned there, and assigning a WithEvents field is what attaches its Handles-clause event
    ''' handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserForm overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form still releases its window handle and child controls
        ' even if disposing the component container throws.
        Try
            ' Other managed objects are only disposed on the explicit disposing path, never from a
            ' finalizer call, and the Nothing check covers a container that was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
