Partial Class Output_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        PrintFormat = New PrintFormatProps(Me)
        mvarGridTagJctConstraints = New System.Collections.Generic.SortedList(Of Integer, String)()
        mvarGridTagJctAll = New String(29) {}
        mvarGridTagSummary = New String(11) {}
        GRDLST_JunctionOutput = New System.Collections.Generic.List(Of Output_Form.JunctionOutputGrid)()
        GRDLST_JunctionConstraints = New System.Collections.Generic.List(Of Output_Form.JunctionConstraintsGrid)()
        GRDLST_Summary = New System.Collections.Generic.List(Of Output_Form.SummaryGrid)()
        LoadingResults = False
        ViewResultsQueue = New System.Collections.Generic.Queue(Of System.Tuple(Of Boolean, Boolean, Boolean, Integer))()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not bin Then
                bin = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents LST_SonicChoking As System.Windows.Forms.ListBox
    Public WithEvents LST_EventMessagesByTime As System.Windows.Forms.ListBox
    Public WithEvents LST_EventMessagesByJct As System.Windows.Forms.ListBox
    Public WithEvents BTN_TimeStep_ToEnd As System.Windows.Forms.Button
    Public WithEvents BTN_TimeStep_ForwardOne As System.Windows.Forms.Button
    Public WithEvents SLD_TimeStep As TrackBar
    Public WithEvents BTN_TimeStep_ToBeginning As System.Windows.Forms.Button
    Public WithEvents BTN_TimeStep_BackOne As System.Windows.Forms.Button
    Public WithEvents LBL_TimeStep As System.Windows.Forms.Label
    Public WithEvents PIC_TimeStep As System.Windows.Forms.Panel
    Public WithEvents GRD_PipeOutput As RENVEVIAGrid
    Public WithEvents GRD_JunctionLoss As RENVEVIAGrid
    Public WithEvents LST_GeneralOutput As System.Windows.Forms.ListBox
    Public WithEvents GRD_PipeComposition As RENVEVIAGrid
    Public WithEvents GRD_JctComposition As RENVEVIAGrid
    Public WithEvents GRD_PipeConstraints As RENVEVIAGrid
    Public WithEvents GRD_PipeOptOutput As RENVEVIAGrid
    Public WithEvents GRD_CostReport As RENVEVIAGrid
    Public WithEvents GRD_PipeDBSource As RENVEVIAGrid
    Public WithEvents GRD_JunctionDBSource As RENVEVIAGrid
    Public WithEvents GRD_PipeHeatTransfer As RENVEVIAGrid
    Public WithEvents GRD_TransientPipeOutput As RENVEVIAGrid
    Public WithEvents GRD_JunctionTransient As RENVEVIAGrid
    Public WithEvents GRD_GSCVariables As RENVEVIAGrid
    Public WithEvents GRD_GSCGoals As RENVEVIAGrid
    Public WithEvents GRD_PipeInternal As RENVEVIAGrid
    Public WithEvents GRD_TransientPipeMaxMin As RENVEVIAGrid
End Class
