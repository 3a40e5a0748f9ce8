' Partial half of a Windows Form that holds its designer-style setup: the constructor calls
' InitializeComponent, and Dispose tears the form down. It also declares the form's buttons,
' integer arrays, image lists, a tree-node list and two flags for the rest of the class to share.
Imports FTOOLS
Imports Northwoods.Go
Imports EGIS.Projection
Imports ParametricDataDotNetStandard
Imports Arrow.MathUtils
Imports System.ComponentModel
Imports CodeBase.MathUtils
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports Arrow.DiagramModule
Imports Arrow.GoScenarioDiagram
Imports CodeBase.PrintFunctions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SizingSummary_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The component container is released only on an explicit Dispose, not during
        ' finalization, while the base form is disposed in both cases.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods bind to these buttons through Handles clauses, and assigning a new
    ''' Button moves those handlers to it.
    ''' </summary>
    Public WithEvents BTN_ExpandNode As System.Windows.Forms.Button
    Public WithEvents BTN_CollapseTree As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandTree As System.Windows.Forms.Button
    Public WithEvents BTN_File As System.Windows.Forms.Button

    ''' <summary>
    ''' These arrays stay Nothing until something assigns them, so reading them before that fails.
    ''' </summary>
    Dim PipeTags() As Integer
    Dim PipeIndexes() As Integer
    Dim JctTags() As Integer
    Dim JctIndexes() As Integer
    Dim CostDBIcons As New ImageList
    Dim RangeSetIcons As New ImageList
    Dim LinkingIcons As New ImageList
    Dim ConstraintSetIcons As New ImageList
    Dim LstCommonSizeGroupNodes As New List(Of TreeNode)
    ''' <summary>
    ''' Starts as True for each new form instance.
    ''' </summary>
    Friend Property tb_ZoomGlobalTrackEnable As Boolean = True
    Private pipesLoaded As Boolean
End Class
