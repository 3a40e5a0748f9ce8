Partial Class DBManager_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public IML_Databases As New System.Windows.Forms.ImageList()
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Close As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandNode_ConnectedDB As System.Windows.Forms.Button
    Public WithEvents BTN_CollapseTree_ConnectedDB As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandTree_ConnectedDB As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandNode_AvailableDB As System.Windows.Forms.Button
    Public WithEvents BTN_CollapseTree_AvailableDB As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandTree_AvailableDB As System.Windows.Forms.Button
    Public WithEvents BTN_AddConnection As System.Windows.Forms.Button
    Public WithEvents BTN_DisconnectDB As System.Windows.Forms.Button
    Public WithEvents BTN_Content As System.Windows.Forms.Button
    Public WithEvents BTN_UserDefaults As System.Windows.Forms.Button
    Public WithEvents BTN_SetDefaults As System.Windows.Forms.Button
    Public WithEvents LST_ConnectedDB As RENVEVIACheckedListBox
    Public WithEvents LBL_DBInternalColor As Label
    Public WithEvents LBL_DBExternalColor As Label
    Public WithEvents LBL_DBLocalUserColor As Label
    Public WithEvents LBL_FileName As Label
    Public WithEvents LBL_AvailableDB As Label
    Public WithEvents LBL_FileNameTitle As Label
    Public WithEvents LBL_ConnectedDB As Label
    Public WithEvents LBL_DBSelections As Label
    Public WithEvents TAB_ConnectToDatabase As RENVEVIATabPage
    Public WithEvents CHK_ScaleTableFlags_PumpPower As CheckBox
    Public WithEvents CHK_ScaleTableFlags_ControlValveCv As CheckBox
    Public WithEvents BTN_UserCostUnity As Button

    Public WithEvents LST_CostDatabases As RENVEVIAListBox
    Public WithEvents GRD_GlobalMultipliers As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

    Public WithEvents LBL_Comment As Label
    Public WithEvents LBL_ScaleTableFlags As Label
    Public WithEvents LBL_CostDatabases As Label
    Public WithEvents LBL_Global As Label
    Public WithEvents TAB_CostDatabaseInfo As RENVEVIATabPage
    Public WithEvents TAB_Associations As RENVEVIATabPage
    Public WithEvents BTN_TransferItems_Move As Button
    Public WithEvents BTN_TransferItems_Copy As Button
    Public WithEvents BTN_SelTarget_All As Button
    Public WithEvents BTN_SelTarget_None As Button
    Public WithEvents BTN_DeleteTargetItem As Button
    Public WithEvents BTN_SelTarget_Invert As Button
    Public WithEvents CMB_TargetSection As RENVEVIAComboBox
    Public WithEvents BTN_DeleteSection As Button
    Public WithEvents LST_TargetDBItems As RENVEVIACheckedListBox
    Public WithEvents BTN_DeleteDB As Button
    Public WithEvents BTN_AddNewDB As Button
    Public WithEvents BTN_SelectTargetDB As Button
    Public WithEvents BTN_TargetContent As Button
    Public WithEvents LBL_ChangingSectionType As Label
    Public WithEvents LBL_TargetDBFileName As Label
    Public WithEvents LBL_ChangingDBTitleHeader As Label
End Class
