' A partial Windows Forms dialog that declares the designer's buttons, check boxes and
' input/output radio buttons, plus the drawing brushes, fonts and value-range fields it shares
' across its partial class. The constructor builds the controls first and then passes the finished
' form to CommonControls.InitListControls. Dispose releases the designer container and the brushes
' the form creates itself. Friend fields keep mouse position, column, row and a collapsed flag,
' with one set for pipe results and one set for junction results.
Partial Friend Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls with Handles clauses.
    ''' </summary>
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents CHK_AutoRefresh As System.Windows.Forms.CheckBox
    Public WithEvents OPT_InputOutput_TransientOutput As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InputOutput_Output As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InputOutput_Input As System.Windows.Forms.RadioButton
    Public WithEvents FRM_InputOutputMode As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DB As System.Windows.Forms.CheckBox
    Public WithEvents BTN_DefaultLocation As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_RecallOptions As System.Windows.Forms.Button
    Public WithEvents BTN_SaveOptions As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Show As System.Windows.Forms.Button

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This has to follow InitializeComponent so that the controls already exist when the form
        ' is handed over.
        CommonControls.InitListControls(Me)

        ' This is set after InitializeComponent, so it replaces any forecolor the designer
        ' assigned.
        Me.ForeColor = SystemColors.WindowText
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed objects are released only on the explicit-dispose path. When disposing is False,
        ' only the base call runs.
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
            ' These brushes are created by field initializers and are not in the components
            ' container, so each one has to be disposed here.
            brName.Dispose()
            brData.Dispose()
            brIcon.Dispose()
            brNum.Dispose()
            brSelect.Dispose()
            brHiLite.Dispose()
            brHiLiteText.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region
    Private chkwidth As Integer = 18
    Friend AFTComboBoxesInitialized As Boolean = False
    Friend AFTListBoxesInitialized As Boolean = False
    ''' <summary>
    ''' In VB the upper bound is 4, so this array has five elements, indices 0 to 4.
    ''' </summary>
    Dim Oper(4) As String ' Array used with input fields to indicate if a node is Pinned or Floating
    ''' <summary>
    ''' Four slots, indices 0 to 3, each Nothing until assigned.
    ''' </summary>
    Dim FontArray(3) As Font
    Dim Max As Single = 0
    Dim Min As Single = 0
    Dim ConvertedMax As Single = 0
    Dim ConvertedMin As Single = 0
    Dim MaxForDigits As Single = 0
    Dim MinForDigits As Single = 0
    ''' <summary>
    ''' Keys stay sorted by string, and adding a key that already exists throws.
    ''' </summary>
    Dim JCTTypes As New SortedList(Of String, GlobalDeclarations.JunctionTypeEnum)
    Dim brName As New SolidBrush(Color.LemonChiffon)
    Dim brData As New SolidBrush(Color.PeachPuff)
    Dim brIcon As New SolidBrush(Color.PaleGreen)
    Dim brNum As New SolidBrush(Color.MistyRose)
    Dim brSelect As New SolidBrush(Color.PowderBlue)
    Dim brHiLite As New SolidBrush(SystemColors.Highlight)
    Dim brHiLiteText As New SolidBrush(SystemColors.HighlightText)
    Dim jctImage As Image = My.Resources.aft32_GenericJct
    ''' <summary>
    ''' The pipe-results and junction-results fields each start at 0 or False.
    ''' </summary>
    Friend MouseX_PipeResults As Integer = 0
    Friend MouseY_PipeResults As Integer = 0
    Friend Collapsed_PipeResults As Boolean = False
    Friend MouseCol_PipeResults As Integer = 0
    Friend MouseRow_PipeResults As Integer = 0
    Friend MouseX_JctResults As Integer = 0
    Friend MouseY_JctResults As Integer = 0
    Friend Collapsed_JctResults As Boolean = False
    Friend MouseCol_JctResults As Integer = 0
    Friend MouseRow_JctResults As Integer = 0

End Class
