' Builds the form's controls on construction, releases the components container when disposed with
' Disposing True, and keeps the form's controls in WithEvents fields.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Northwoods.Go
Imports DevExpress.XtraCharts
Imports System.Drawing.Drawing2D
Partial Friend Class TeeWye_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm


    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private bar As Boolean ' set once by Dispose(True)
    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed parts are released only when Disposing is True; a call with False goes straight
        ' to the base class.
        If Disposing Then
            If Not bar Then
                bar = True
            End If
            ' components can be Nothing, so it is checked before disposal.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Form dispose runs in both cases.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control moves
    ''' those handlers to it.
    ''' </summary>
    Public WithEvents CMB_ElevationUnits As CodeBase.UnitComboBox
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents CMB_Name As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_Left As System.Windows.Forms.Button
    Public WithEvents BTN_Right As System.Windows.Forms.Button
    Public WithEvents LBL_Message As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label

End Class
