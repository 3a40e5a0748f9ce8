' Declares the construction, disposal and control fields of a Windows Forms dialog. The
' constructor builds the controls first and then passes the form to
' CommonControls.InitListControls, so that call depends on InitializeComponent having run. Dispose
' releases the components container only on an explicit dispose, and always defers to the base
' form afterwards. The Public WithEvents fields hold the form's controls so that handlers can bind
' to their events through Handles clauses.
Imports DevExpress.XtraCharts
Imports C1.Win.C1FlexGrid

Partial Friend Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both fields get their values as each instance is created, before the constructor body runs.
    ''' During InitializeComponent, FormIsLoaded therefore reads False and the image list already
    ''' exists but holds no images.
    ''' </summary>
    Private FormIsLoaded As Boolean = False
    Private OCButtonIcons As New System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' This call comes after InitializeComponent so it receives a form whose controls are
        ' already built. Moving it earlier would hand it a form whose WithEvents control fields
        ' are still Nothing.
        CommonControls.InitListControls(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True for an explicit Dispose call and False when the finalizer runs.
        ' Managed objects such as the components container are released only in the first case,
        ' because during finalization they may already have been collected.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own window and resources are released
        ' even when components is Nothing.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls with Handles clauses.
    ''' Assigning a new control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Public WithEvents CHK_ShowDescriptions As System.Windows.Forms.CheckBox
    Public WithEvents TBS_OutputType As System.Windows.Forms.TabControl
    Public WithEvents BTN_MakeSameUnits As System.Windows.Forms.Button
    Public WithEvents BTN_ClearAllOutputParams As System.Windows.Forms.Button
    Public WithEvents BTN_UsePreferred As System.Windows.Forms.Button
    Public WithEvents BTN_RemoveOutputParam As System.Windows.Forms.Button
    Public WithEvents BTN_AddOutputParam As System.Windows.Forms.Button
    Public WithEvents CHK_OutputFilter_Inlet As System.Windows.Forms.CheckBox
    Public WithEvents CHK_OutputFilter_Outlet As System.Windows.Forms.CheckBox
    Public WithEvents CHK_OutputFilter_Average As System.Windows.Forms.CheckBox
    Public WithEvents CHK_OutputFilter_Other As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Several fields use CodeBase list box, tab and combo box types. Changing a field's type
    ''' requires its Handles clauses to name events that the new type actually raises.
    ''' </summary>
    Public WithEvents LST_OutputTypeParameters As CodeBase.RENVEVIAListBox
    Public WithEvents TAB_OutputTypeParameters_Alphabetical As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_OutputTypeParameters_Categorized As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_OutputTypeParameters As CodeBase.RENVEVIATab
    Public WithEvents GRD_OutputTypeParamsShown As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_Reorder_DisplayParameters As System.Windows.Forms.Label
    Public WithEvents LBL_AllOutputTypeParameters As System.Windows.Forms.Label
    Public WithEvents LBL_OutputTypeParamsShown As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_DisplayParameters As CodeBase.RENVEVIATabPage
    Public WithEvents TXT_Title As System.Windows.Forms.TextBox
    Public WithEvents TXT_ReferenceInfo As System.Windows.Forms.TextBox
    Public WithEvents LBL_Title As System.Windows.Forms.Label
    Public WithEvents LBL_Documentation As System.Windows.Forms.Label
    Public WithEvents LBL_GeneralOutput As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_General As CodeBase.RENVEVIATabPage
    ''' <summary>
    ''' The order of these declarations has no effect on layout, nesting or tab order, which come
    ''' from each control's properties and parent.
    ''' </summary>
    Public WithEvents CHK_LimitMessages As System.Windows.Forms.CheckBox
    Public WithEvents CMB_MaxMessages As CodeBase.RENVEVIAComboBox
    Public WithEvents LBL_MaxMessage As System.Windows.Forms.Label
    Public WithEvents FRM_MaxMessage As System.Windows.Forms.GroupBox
    Public WithEvents OPT_MaxMin_Summary As System.Windows.Forms.RadioButton
    Public WithEvents OPT_MaxMin_Detailed As System.Windows.Forms.RadioButton
    Public WithEvents FRM_MaxMinTable As System.Windows.Forms.GroupBox
    Public WithEvents CMB_UnitStyle As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_NumDecPlaces_Items As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_NumDecPlaces_Subtotals As CodeBase.RENVEVIAComboBox
    Public WithEvents LBL_NumDecItem As System.Windows.Forms.Label
    Public WithEvents LBL_NumDecSubtotal As System.Windows.Forms.Label
    Public WithEvents FRM_NumDecimal As System.Windows.Forms.GroupBox
    Public WithEvents CHK_ShowSubtotals As System.Windows.Forms.CheckBox
    Public WithEvents CHK_ShowOptOnly As System.Windows.Forms.CheckBox
    Public WithEvents CHK_HighlightOpt As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DontShowOptZero As System.Windows.Forms.CheckBox
    Public WithEvents CHK_GroupPipeCosts As System.Windows.Forms.CheckBox
    Public WithEvents LBL_UnitStyle As System.Windows.Forms.Label
    Public WithEvents FRM_CostReportFormat As System.Windows.Forms.GroupBox
    Public WithEvents CHK_XferVlvState As System.Windows.Forms.CheckBox
    Public WithEvents CHK_SaveModel As System.Windows.Forms.CheckBox
    Public WithEvents CHK_TransferToInitial As System.Windows.Forms.CheckBox
    Public WithEvents CHK_OutputToPrinter As System.Windows.Forms.CheckBox
    Public WithEvents CHK_OutputToFile As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Actions As System.Windows.Forms.GroupBox
End Class
