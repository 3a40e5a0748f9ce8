' Declares the controls and per-instance state of a Windows form: event-capable check boxes and
' labels, a diameter value, a cancellation flag, a text field and three arrays that hold no
' storage until they are sized elsewhere.
Imports System.Environment
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports C1.C1Report
Imports System.Math
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Public rather than Friend, so code outside this assembly can reach this tooltip.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents IML_AreaChange As System.Windows.Forms.ImageList
    ''' <summary>
    ''' WithEvents lets methods of this class attach to these check boxes' events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents CHK_ShowFavorites_Bend As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_Flange As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_Valve As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_CheckValve As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_Orifice As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_Entrance As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ShowFavorites_Other As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_TotalBends As Label
    Friend WithEvents LBL_TotalValves As Label
    Friend WithEvents LBL_TotalCheckValves As Label
    Friend WithEvents LBL_TotalOrifices As Label
    Friend WithEvents LBL_TotalEntExit As Label
    Friend WithEvents LBL_TotalOthers As Label
    Friend WithEvents LBL_TotalFlanges As Label

    ''' <summary>
    ''' Friend scope lets other code in the same assembly read or set this value directly.
    ''' </summary>
    Friend PipeDiameter As Single
    Private mvarCancelled As Boolean 'local copy
    Private mvarLossDataString As String
    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until ReDim sizes them, and
    ''' indexing them before that throws NullReferenceException.
    ''' </summary>
    Private mvarTotalCatK() As Single
    Private mvarCatCount() As Integer
    Private mvarCatTotalCount() As Integer

    'LoadFlag keeps the Minor Loss K Value check boxes from redefining the summary during a form load
    Private LoadFlag As Boolean

    'Fitting Loss Code Conversion Project - constants kept at class level
    Private Const ACStartTag As Integer = -9999

End Class
