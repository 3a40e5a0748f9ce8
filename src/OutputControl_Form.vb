' Declares the controls and private working-state fields of a partial Windows Forms form marked as
' designer generated, and holds no logic of its own. Each control sits in a Friend WithEvents
' field, apart from the Public tooltip. None of the private fields below the controls has an
' initializer, so each starts at its type's default value.
Imports System.Data.OleDb
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid.Rows
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the other controls, the tooltip is Public and not WithEvents, so code outside the
    ''' class can reach it but no Handles clause can bind to its events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one moves any
    ''' Handles-bound handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents CHK_WrapHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_UseExponent As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_Digits As System.Windows.Forms.Label
    Friend WithEvents FRM_Formatting As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Typed as RENVEVIATabPage rather than a standard Windows Forms tab page.
    ''' </summary>
    Friend WithEvents TAB_FormatAndAction As RENVEVIATabPage
    Friend WithEvents BTN_SelectSpecialPipes As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectPipes_All As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectPipes_None As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectPipes_Invert As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectPipes_Workspace As System.Windows.Forms.Button
    Friend WithEvents FRA_ShowPipes As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_SelectJcts_All As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectJcts_None As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectSpecialJcts As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectJcts_Invert As System.Windows.Forms.Button
    Friend WithEvents BTN_SelectJcts_Workspace As System.Windows.Forms.Button
    Friend WithEvents FRA_ShowJcts As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Friend WithEvents BTN_ClearAllDeltas As System.Windows.Forms.Button
    Friend WithEvents OPT_Outlet_Upstream As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_SelectJct_Upstream As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_Outlet_Downstream As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_SelectJct_Downstream As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_AddDelta As System.Windows.Forms.Button
    Friend WithEvents BTN_RemoveDelta As System.Windows.Forms.Button
    Friend WithEvents LBL_Reorder_JctDeltas As System.Windows.Forms.Label
    Friend WithEvents LBL_Units As System.Windows.Forms.Label
    Friend WithEvents LBL_Parameter As System.Windows.Forms.Label
    Friend WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel

    Private ScrollFlag As Integer
    Private SaveOutputDataStructure As ComponentData.OutputStyle
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is ReDim'd or assigned;
    ''' TempNumDeltas beside it is a separate Integer that starts at 0.
    ''' </summary>
    Private TempDelta() As ComponentData.JctDeltaType
    Private TempNumDeltas As Integer
    ''' <summary>
    ''' Starts as False until set.
    ''' </summary>
    Private LoadFlag As Boolean
    ''' <summary>
    ''' With no initializer the flag starts at 0, which the note maps to form loading.
    ''' </summary>
    Private ResetDBFlag As Integer   '0=formloading; -1=not; 1=Yes, regardless; 2=prompt

    Private TopCoord As Single
    Private WorkingOutputType As ComponentData.objtypesEnum
    Private WorkingShownParamRow As Integer
    ''' <summary>
    ''' Holds Nothing, not an empty string, until it is assigned.
    ''' </summary>
    Private DefaultTitle As String
    Private ColOnFocusSummary As Integer
    Private RowOnFocusSummary As Integer
    Private MovingSummaryRows As Boolean
    Private UnitsForMoveReset As String
    Private GridLeftShow As Single
    Private GridClickY As Single
    Private GridCellChange As Boolean
    Private Popup As Integer
End Class
