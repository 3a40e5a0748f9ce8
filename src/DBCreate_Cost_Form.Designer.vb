Partial Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    Private CostDBIcons As New System.Windows.Forms.ImageList()
    Friend LoadCostLib As String = ""
    Private MaterialCostHeaders(3)() As String
    Private MaterialCostCategories() As String = {"Material Name", "Size", "Type", "Material", "Installation", "Maintenance"}
    Private JunctionCostHeaders(2)() As String
    Private JunctionCostCategories() As String = {"Junction Type", "Name", "Cost Per", "Cost Per Units", "Material", "Installation", "Maintenance"}

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents BTN_SaveAs As Button
    Public WithEvents BTN_OpenAny As Button
    Public WithEvents BTN_Save As Button
    Public WithEvents BTN_Open As Button
    Public WithEvents BTN_New As Button
    Public WithEvents BTN_Close As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents LBL_NoDBMessage As Label
    Public WithEvents BTN_NoneGlobal As Button
    Public WithEvents OPT_CostType_NonMonetary As RadioButton
    Public WithEvents OPT_CostType_Monetary As RadioButton
    Public WithEvents TXT_Association As TextBox
    Public WithEvents CMB_MonetaryUnit As UnitComboBox
    Public WithEvents TXT_Description As TextBox
    Public WithEvents TXT_Notes As TextBox
    Public WithEvents GRD_GlobalMultipliers As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_Global As Label
    Public WithEvents LBL_CostType As Label
    Public WithEvents LBL_Association As Label
    Public WithEvents LBL_MonetaryUnit As Label
    Public WithEvents LBL_Description As Label
    Public WithEvents LBL_Notes As Label
    Public WithEvents LBL_CostFilename2 As Label
    Public WithEvents LBL_EngineeringFilename2 As Label
    Public WithEvents LBL_EngineeringDescription2 As Label
    Public WithEvents LBL_EngineeringDescription As Label
    Public WithEvents LBL_EngineeringFilename As Label
    Public WithEvents LBL_CostFilename As Label
    Public WithEvents _FRM_TabFolder_0 As Panel
    Public WithEvents TAB_General As RENVEVIATabPage
    Public WithEvents BTN_ExpandTree_PipeMaterials As Button
    Public WithEvents BTN_CollapseTree_PipeMaterials As Button
    Public WithEvents BTN_ExpandNode_PipeMaterials As Button
    Public WithEvents OPT_Sort_MaterialSizeType As RadioButton
    Public WithEvents OPT_Sort_MaterialTypeSize As RadioButton
    Public WithEvents FRM_Sort As GroupBox
    Public WithEvents GRD_MaterialCosts As RENVEVIAGrid
    Public WithEvents BTN_DeleteMaterialCost As Button
    Public WithEvents BTN_NewMaterialCost As Button
    Public WithEvents LBL_Diameter As Label
    Public WithEvents LBL_CurrentPipe As Label
    Public WithEvents LBL_MSTHeader As Label
    Public WithEvents _FRM_TabFolder_1 As Panel
    Public WithEvents TAB_PipeMaterials As RENVEVIATabPage
    Public WithEvents BTN_ExpandTree_Junctions As Button
    Public WithEvents BTN_CollapseTree_Junctions As Button
    Public WithEvents BTN_ExpandNode_Junctions As Button
    Public WithEvents BTN_JctEngData As Button
    Public WithEvents BTN_NewJctCost As Button
End Class
