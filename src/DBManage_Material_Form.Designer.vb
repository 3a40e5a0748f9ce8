Imports System.ComponentModel
Imports System.Data.Common
Imports System.Runtime.InteropServices.WindowsRuntime
Imports DevExpress.Utils.Extensions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip
    Public WithEvents BTN_ExpandNode As Button
    Public WithEvents BTN_CollapseTree As Button
    Public WithEvents BTN_ExpandTree As Button
    Public WithEvents BTN_EditFrictionDataSet As Button
    Public WithEvents BTN_SetAsDefaultFrictionDataSet As Button
    Public WithEvents BTN_NewFrictionDataSet As Button
    Public WithEvents BTN_DeleteFrictionDataSet As Button
    Public WithEvents BTN_SetAsDefaultFrictionAll As Button
    Public WithEvents LVW_FrictionDataSets As ListView
    Public WithEvents _FRM_TabFolder_0 As Panel
    Public WithEvents TAB_FrictionDataSets As RENVEVIATabPage
    Public WithEvents BTN_SetAsDefaultInsulationAll As Button
    Public WithEvents BTN_DeleteInsulationDataSet As Button
    Public WithEvents BTN_NewInsulationDataSet As Button
    Public WithEvents BTN_SetAsDefaultInsulationDataSet As Button
    Public WithEvents BTN_EditInsulationDataSet As Button
    Public WithEvents LVW_InsulationDataSets As ListView
    Public WithEvents _FRM_TabFolder_1 As Panel
    Public WithEvents TAB_InsulationDataSets As RENVEVIATabPage
    Public WithEvents CMB_GraphPropertyTypes As RENVEVIAComboBox
    Public WithEvents BTN_Graph As Button
    Public WithEvents FRM_Graph As GroupBox
    Public WithEvents BTN_SpecifyPhysicalProperties As Button
    Public WithEvents GRD_PhysicalProperties As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents _FRM_TabFolder_2 As Panel

    Private DBChanged As Boolean
    Private SaveMaterial() As PipeMaterial
    Private SaveNumMaterial As Integer
    Friend DBIndexesChanged As List(Of Integer)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

End Class
