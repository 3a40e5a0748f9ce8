' Declares a Windows form that carries buttons, a group box with a text box and two radio buttons,
' and private state fields for its own code. The constructor builds the controls through
' InitializeComponent, and Dispose releases the components container before the base form cleans
' up.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid.Classic
Imports System.Collections.Generic
Imports CodeBase.ComponentData
Imports System.Drawing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handlers for these buttons be attached with Handles clauses.
    ''' </summary>
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents BTN_SaveAsDefaults As System.Windows.Forms.Button
    Public WithEvents BTN_AppDefaults As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents FRM_GridHeaderColor As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_SetGridHeaderColor As System.Windows.Forms.Button
    Friend WithEvents TXT_GridHeaderColor As System.Windows.Forms.TextBox
    Friend WithEvents OPT_GridHeaderColor As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_GridHeaderBW As System.Windows.Forms.RadioButton

    Private RENVEVIAComboBoxesInitialized As Boolean = False
    Private RENVEVIAListBoxesInitialized As Boolean = False
    Private LineString() As String
    Dim ResetDBFlag As Integer
    Dim TopCoord As Single
    Dim ActiveJctType As Integer
    Dim JctSpecificStart As Integer
    Dim JctSpecificEnd As Integer
    Dim TempChangeColor As Color
    Dim SaveMDPrefStructure As ModelDataPref

    ''' <summary>
    ''' Friend, so code that opened the form can read this after the form closes.
    ''' </summary>
    Friend Cancelled As Boolean
    Private LoadFlag As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so managed components are released
        ' only then and not during finalization.
        If Disposing Then
            ' The container may never have been created, so it is checked before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
