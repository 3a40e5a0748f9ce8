Imports System.Drawing.Drawing2D
Imports DevExpress.Data.Helpers
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Guid

Partial Friend Class WorkspaceLayers_ColorMap_Form

    Inherits System.Windows.Forms.UserControl

    Friend AFTComboBoxesInitialized As Boolean = False
    Friend AFTListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds five strings, 0 to 4.
    ''' </summary>
    Private Oper(4) As String

    Private FontArray(3) As System.Drawing.Font

    Private IsLayerVisible As Boolean = False

    'Color Map
    Private Max As Single = 0.0
    Private Min As Single = 0.0
    Private MaxForDigits As Single = 0.0
    Private MinForDigits As Single = 0.0

    Private ParamGroupAvailable As New List(Of ComponentData.OutputParamGroupEnum)
    Private GroupEnumByParameterName As New Dictionary(Of String, ComponentData.OutputParamGroupEnum)
    Private LoadingColorMap As Boolean = False

    Dim TTController As New DevExpress.Utils.ToolTipController()

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so the designer-created list controls already exist.
        CommonControls.InitListControls(Me)

        ' Add any initialization after the InitializeComponent() call.
        Me.ForeColor = SystemColors.WindowText
    End Sub


    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, where other managed objects must not be
        ' touched.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base control always releases its own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents BTN_DefaultLocation As System.Windows.Forms.Button
End Class
