' Declares a Windows Forms user control: disposal of its designer component container,
' event-raising menu items and a panel, and private state for tree-node selection, engineering and
' cost library lists, connected databases, modifier keys and loading. The constructor builds the
' designer's controls.
Imports ArrowGlobal
Imports ArrowGlobal.Library
Imports Arrow.GlobalMatLib
Imports ArrowGlobal.Reporting
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports ArrowGlobal.CodeReplacement
Imports Arrow.AdminTools
Imports System.Web.Security
Imports System.ComponentModel
Imports DevExpress.XtraPrinting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LibraryBrowser_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not from a finalizer, and the
            ' container is Nothing when the designer added none.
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
    ''' WithEvents lets handler methods attach to these items through Handles clauses.
    ''' </summary>
    Friend WithEvents mSep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mConnectAllPipeMaterials As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mDisconnectAllPipeMaterials As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Private RENVEVIAInternalLibraryColor As Color = Color.LightBlue
    Private ReadOnlyColor As Color = Color.BlanchedAlmond
    Private PreviousSelectedNode As TreeNode
    Private SelectedNodes As New List(Of TreeNode)
    Private LoadFlag As Boolean
    Private EngLibraries As New List(Of EngineeringLibraryInfo)
    Private CostLibraries As New List(Of CostLibraryInfo)
    Private DoNotWriteFiles As New List(Of String)
    Private ConnectedLibraries As New Dictionary(Of String, DatabaseObject)
    Private ContentTypeHeaders As New Dictionary(Of ContentType, List(Of String))
    Private CtrlDown As Boolean = False
    Private ShiftDown As Boolean = False
    Private ActionNode As TreeNode
    ''' <summary>
    ''' Built from an empty array, so the list starts with no content types.
    ''' </summary>
    Private HideContentTypes As New List(Of ContentType)({})
    Private SuppressUpdateConnectedLibraries As Boolean = False
    Private MouseDown As Boolean


#Region "0. Form Level"

    ''' <summary>
    ''' In VB, field initializers run after the base constructor and before InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

End Class
