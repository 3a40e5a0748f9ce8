' Declares the sizing configuration form's shared state fields, builds the form through
' InitializeComponent, and releases its component container on disposal. Field initializers,
' including loading the three status bitmaps from resources, run before the constructor body.
Imports Northwoods.Go.Draw
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Partial Class SizingConfigPanel_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend mostRecentCostAssignObjectType As sizingpanelObjectTypes = sizingpanelObjectTypes.sizingpanelPipes
    Friend mostRecentDRObjectType As sizingpanelObjectTypes = sizingpanelObjectTypes.sizingpanelPipes
    Friend mostRecentCostDBObjectType As sizingpanelObjectTypes = sizingpanelObjectTypes.sizingpanelPipes
    Friend mostRecentDDCObjectType As sizingpanelObjectTypes = sizingpanelObjectTypes.sizingpanelPipes
    ''' <summary>
    ''' Declared with upper bound 6, so it has seven slots, indices 0 to 6, each Nothing until a
    ''' list is assigned.
    ''' </summary>
    Friend undefinedItems(6) As List(Of String)
    Private FirstPanelLoad As Boolean = True
    Private CurrentButton As sizingpanelButtonsEnum = sizingpanelButtonsEnum.sizingpanelObjective
    ''' <summary>
    ''' Starts equal to CurrentButton, so both begin on the objective button.
    ''' </summary>
    Private PreviousButton As sizingpanelButtonsEnum = sizingpanelButtonsEnum.sizingpanelObjective
    Private LockImage As Bitmap = My.Resources.Sizing_16x16_Locked
    Private DefinedImage As Bitmap = My.Resources.Sizing_16x16_Defined
    Private UndefinedImage As Bitmap = My.Resources.Sizing_16x16_Undefined
    Private RefreshingScenario As Boolean = False
    Private SuppressCheckEvent As Boolean = False
    Private RefreshingPanel As Boolean = False
    Private PendingSummaryChange As Boolean = False
    Private PendingChanges As Boolean = False
    Private ContractingOrExpandingAll As Boolean = False
    Private LockingAllFlag As Boolean = False
    Private SuppressNavGroupResize As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is only disposed on an explicit Dispose call, not from a finalizer,
            ' and only if the designer created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is still disposed even if disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
