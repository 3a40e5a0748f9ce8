' A Windows Forms form class, split across partial files, that holds the state its other code
' shares. The constructor only builds the designer controls, and Dispose frees the designer's
' component container before the base form cleans up. Fields keep an object type and index, a
' JunctionCommon and a Pipe_Cls instance, lists of cost database names with their counts, a
' junction sort setting, and a grid row and column pair.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class CostApplicationMgr_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call. The field can still be Nothing
        ' when the designer added no components, so it is checked first.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

#Region "Common Declarations"
    Private mvarFormObjType As ComponentData.objtypesEnum
    Private mvarFormObjIndex As Integer
    Private LocalBackupJctObj As JunctionCommon
    Private LocalBackupPipeObj As Pipe_Cls


    ''' <summary>
    ''' Column constants reuse the values 0 and 1, so each one is only meaningful for the grid it
    ''' belongs to.
    ''' </summary>
    Private Const grdcolObjType As Integer = 0
    Private Const grdcolObjTagName As Integer = 0


    Private Const grdcolCategory As Integer = 0
    Private Const grdcolDBAllSelect As Integer = 1
    Private Const grdcolDBDesc As Integer = 1


    Private Const grdcolCatItemDesc As Integer = 1
    Private Const grdcolCatItemValue As Integer = 2


    Private Const PipeFlag As String = "P"
    Private Const JctTypeFlag As String = "JT"
    Private Const RangeSetFlag As String = "RS"
    Private Const CostDBFlag As String = "CD"
    Private Const EnergyCostDBFlag As String = "ECD"
    Private Const MultiplierFlag As String = "M"
    Private Const MaxCostGroupFlag As String = "MCG"
    ''' <summary>
    ''' ServiceFlag, StartFlag and SelectedFlag all hold "S", so that text alone can't tell them
    ''' apart.
    ''' </summary>
    Private Const ServiceFlag As String = "S"
    Private Const StartFlag As String = "S"
    Private Const EndFlag As String = "E"
    Private Const AllFlag As String = "A"
    Private Const SelectedFlag As String = "S"
    Private Const UnitsFlag As String = "U"
    Private Const SepChar As String = "-"
    Private Const AllJctFlag As Integer = 9999


#End Region

#Region "Common Enumerators"

    Private mvarNumPipeCostDBs As Integer
    Private mvarPipeCostDBs() As String
    Private mvarNumJctCostDBs As Integer
    Private mvarJctCostDBs() As String
    Private mvarNumEnergyCostDBs As Integer
    Private mvarEnergyCostDBs() As String

    Private mvarJctSortType As jctsortEnum


    Private mvarSaveNumCostDBs As Integer
    Private mvarSaveCostDBDesc() As String


#End Region

#Region "Form Specific Variables"
    Private ColOnFocus As Integer
    Private RowOnFocus As Integer
#End Region

End Class
