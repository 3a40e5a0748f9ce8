Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' Parameter list of a graph request in the graph data panel, one stacked graph per top-level
''' row. A row chooses the Y1 parameter, its units and which of maximum, minimum, steady state
''' and design alert curves go with it; its one child row does the same for the Y2 axis
''' ("(none)" leaves Y2 off). The owner fills the parameters and their units (ParametersAdd,
''' UnitsAdd) into ParametersAndUnits; GetGraphs and SetGraphs exchange the rows as
''' GraphMultiParms, and AddParametersToGraphInstruction turns them into graph parameters.
''' </summary>
Friend Class GraphDataMultiGraph_Form
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised when the user changes a row, adds or removes one.
    ''' </summary>
    Friend Event Changed()

    ''' <summary>
    ''' Parameter value of the Y2 row meaning no second axis.
    ''' </summary>
    Private Const NoParameter As Integer = -1

    Friend WithEvents tvw_Params As TreeList
    Friend WithEvents clParameter As Columns.TreeListColumn
    Friend WithEvents clUnits As Columns.TreeListColumn
    Friend WithEvents clMaximum As Columns.TreeListColumn
    Friend WithEvents clMinimum As Columns.TreeListColumn
    Friend WithEvents clSteadyState As Columns.TreeListColumn
    Friend WithEvents clDesignAlerts As Columns.TreeListColumn
    Friend WithEvents cmbParameters As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents cmbUnits As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents chkValue As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents pnlButtons As FlowLayoutPanel
    Friend WithEvents btnAddGraph As Button
    Friend WithEvents btnRemoveGraph As Button
    Friend WithEvents ErrorProvider1 As ErrorProvider

    ''' <summary>
    ''' Table "Parameters" (Parameter, ParameterValue, UnitType) and table "Units" (Unit,
    ''' UnitValue, UnitType, TypeValue).
    ''' </summary>
    Friend WithEvents ParametersAndUnits As DataSet

    Private mShowMaximum As Boolean = True
    Private mShowMinimum As Boolean = True
    Private mShowSteadyState As Boolean = True
    Private mShowDesignAlerts As Boolean = True
    Private mContext As PrimaryWindowEnum = PrimaryWindowEnum.GRAPH_RESULTS_WINDOW
    Private Loading As Boolean = False

    ''' <summary>
    ''' Parameter given to new rows.
    ''' </summary>
    Friend Property AFTDefaultParameter As Integer = 0
    ''' <summary>
    ''' When set, ValidateMe also requires a maximum, minimum or steady state curve on every row.
    ''' </summary>
    Friend Property AFTNeedsChecks As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.tvw_Params = New TreeList()
        Me.clParameter = New Columns.TreeListColumn()
        Me.clUnits = New Columns.TreeListColumn()
        Me.clMaximum = New Columns.TreeListColumn()
        Me.clMinimum = New Columns.TreeListColumn()
        Me.clSteadyState = New Columns.TreeListColumn()
        Me.clDesignAlerts = New Columns.TreeListColumn()
        Me.cmbParameters = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.cmbUnits = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.chkValue = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.pnlButtons = New FlowLayoutPanel()
        Me.btnAddGraph = New Button()
        Me.btnRemoveGraph = New Button()
        Me.ErrorProvider1 = New ErrorProvider()
        Me.ParametersAndUnits = New DataSet("ParametersAndUnits")
        CType(Me.tvw_Params, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUnits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ParametersAndUnits
        '
        Dim parameters As New DataTable("Parameters")
        parameters.Columns.Add("Parameter", GetType(String))
        parameters.Columns.Add("ParameterValue", GetType(Integer))
        parameters.Columns.Add("UnitType", GetType(Integer))
        parameters.PrimaryKey = New DataColumn() {parameters.Columns("ParameterValue")}
        Dim units As New DataTable("Units")
        units.Columns.Add("Unit", GetType(String))
        units.Columns.Add("UnitValue", GetType(Integer))
        units.Columns.Add("UnitType", GetType(Integer))
        units.Columns.Add("TypeValue", GetType(String))
        Me.ParametersAndUnits.Tables.Add(parameters)
        Me.ParametersAndUnits.Tables.Add(units)
        '
        'cmbParameters
        '
        Me.cmbParameters.Name = "cmbParameters"
        Me.cmbParameters.DataSource = parameters
        Me.cmbParameters.DisplayMember = "Parameter"
        Me.cmbParameters.ValueMember = "ParameterValue"
        Me.cmbParameters.ShowHeader = False
        Me.cmbUnits.Name = "cmbUnits"
        Me.chkValue.Name = "chkValue"
        '
        'columns
        '
        SetColumn(Me.clParameter, "clParameter", "Parameter", 0, Me.cmbParameters)
        SetColumn(Me.clUnits, "clUnits", "Units", 1, Me.cmbUnits)
        SetColumn(Me.clMaximum, "clMaximum", "Max", 2, Me.chkValue)
        SetColumn(Me.clMinimum, "clMinimum", "Min", 3, Me.chkValue)
        SetColumn(Me.clSteadyState, "clSteadyState", "Steady", 4, Me.chkValue)
        SetColumn(Me.clDesignAlerts, "clDesignAlerts", "Alerts", 5, Me.chkValue)
        Me.clParameter.Width = 150
        Me.clUnits.Width = 70
        For Each c As Columns.TreeListColumn In New Columns.TreeListColumn() {Me.clMaximum, Me.clMinimum, Me.clSteadyState, Me.clDesignAlerts}
            c.Width = 40
        Next
        '
        'tvw_Params
        '
        Me.tvw_Params.Columns.AddRange(New Columns.TreeListColumn() {Me.clParameter, Me.clUnits, Me.clMaximum, Me.clMinimum, Me.clSteadyState, Me.clDesignAlerts})
        Me.tvw_Params.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.cmbParameters, Me.cmbUnits, Me.chkValue})
        Me.tvw_Params.Dock = DockStyle.Fill
        Me.tvw_Params.Name = "tvw_Params"
        '
        'buttons
        '
        Me.btnAddGraph.AutoSize = True
        Me.btnAddGraph.Name = "btnAddGraph"
        Me.btnAddGraph.Text = "Add Graph"
        Me.btnAddGraph.UseVisualStyleBackColor = True
        Me.btnRemoveGraph.AutoSize = True
        Me.btnRemoveGraph.Name = "btnRemoveGraph"
        Me.btnRemoveGraph.Text = "Remove Graph"
        Me.btnRemoveGraph.UseVisualStyleBackColor = True
        Me.pnlButtons.AutoSize = True
        Me.pnlButtons.Controls.Add(Me.btnAddGraph)
        Me.pnlButtons.Controls.Add(Me.btnRemoveGraph)
        Me.pnlButtons.Dock = DockStyle.Bottom
        Me.pnlButtons.Name = "pnlButtons"
        Me.ErrorProvider1.ContainerControl = Me
        '
        'GraphDataMultiGraph_Form
        '
        Me.Controls.Add(Me.tvw_Params)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "GraphDataMultiGraph_Form"
        Me.Size = New Size(435, 120)
        CType(Me.chkValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUnits, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbParameters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvw_Params, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Shared Sub SetColumn(ByVal c As Columns.TreeListColumn, ByVal name As String, ByVal caption As String, ByVal index As Integer,
                                 ByVal editor As DevExpress.XtraEditors.Repository.RepositoryItem)
        c.Name = name
        c.FieldName = name
        c.Caption = caption
        c.ColumnEdit = editor
        c.Visible = True
        c.VisibleIndex = index
    End Sub

#Region "Column switches"

    Friend Property AFTShowMaximum As Boolean
        Get
            Return mShowMaximum
        End Get
        Set(value As Boolean)
            mShowMaximum = value
            SetColumnVisibility()
        End Set
    End Property

    Friend Property AFTShowMinimum As Boolean
        Get
            Return mShowMinimum
        End Get
        Set(value As Boolean)
            mShowMinimum = value
            SetColumnVisibility()
        End Set
    End Property

    Friend Property AFTShowSteadyState As Boolean
        Get
            Return mShowSteadyState
        End Get
        Set(value As Boolean)
            mShowSteadyState = value
            SetColumnVisibility()
        End Set
    End Property

    Friend Property AFTShowDesignAlerts As Boolean
        Get
            Return mShowDesignAlerts
        End Get
        Set(value As Boolean)
            mShowDesignAlerts = value
            SetColumnVisibility()
        End Set
    End Property

    ''' <summary>
    ''' Graphs drawn on the workspace show only the parameter curves and design alerts, so the
    ''' maximum, minimum and steady state columns are hidden there.
    ''' </summary>
    Friend Sub FilterGraphInputOptions(ByVal Context As PrimaryWindowEnum)
        mContext = Context
        SetColumnVisibility()
    End Sub

    Private Sub SetColumnVisibility()
        Dim onWorkspace As Boolean = (mContext = PrimaryWindowEnum.WORKSPACE_WINDOW)
        clMaximum.Visible = mShowMaximum AndAlso Not onWorkspace
        clMinimum.Visible = mShowMinimum AndAlso Not onWorkspace
        clSteadyState.Visible = mShowSteadyState AndAlso Not onWorkspace
        clDesignAlerts.Visible = mShowDesignAlerts
    End Sub

#End Region

#Region "Parameters and units"

    Friend Sub ParametersClear()
        ParametersAndUnits.Tables(0).Rows.Clear()
    End Sub

    ''' <summary>
    ''' Offers a parameter; UnitType is the unit family of its values (-1 for none).
    ''' </summary>
    Friend Sub ParametersAdd(ByVal Name As String, ByVal Value As Integer, ByVal UnitType As Integer)
        If ParametersAndUnits.Tables(0).Rows.Find(Value) IsNot Nothing Then Exit Sub
        ParametersAndUnits.Tables(0).Rows.Add(Name, Value, UnitType)
    End Sub

    Friend Sub UnitsClear()
        ParametersAndUnits.Tables(1).Rows.Clear()
    End Sub

    ''' <summary>
    ''' Offers a unit (by name and index) for the parameters of unit family UnitType. The callers
    ''' pass names as LoadUnitsInDictionary gives them, "display~internal": the internal name is kept.
    ''' </summary>
    Friend Sub UnitsAdd(ByVal Name As String, ByVal Value As Integer, ByVal UnitType As Integer)
        Name = Name.Substring(Name.LastIndexOf("~"c) + 1)
        For Each r As DataRow In ParametersAndUnits.Tables(1).Rows
            If CStr(r("Unit")) = Name AndAlso CInt(r("UnitType")) = UnitType Then Exit Sub
        Next
        ParametersAndUnits.Tables(1).Rows.Add(Name, Value, UnitType, CStr(UnitType))
    End Sub

    Private Function UnitTypeOf(ByVal parameter As Integer) As Integer
        Dim r As DataRow = ParametersAndUnits.Tables(0).Rows.Find(parameter)
        If r Is Nothing OrElse IsDBNull(r("UnitType")) Then Return -1
        Return CInt(r("UnitType"))
    End Function

    Private Function ParameterName(ByVal parameter As Integer) As String
        Dim r As DataRow = ParametersAndUnits.Tables(0).Rows.Find(parameter)
        If r Is Nothing Then Return ""
        Return CStr(r("Parameter"))
    End Function

    Private Function UnitsFor(ByVal parameter As Integer) As List(Of String)
        Dim ret As New List(Of String)
        Dim family As Integer = UnitTypeOf(parameter)
        For Each r As DataRow In ParametersAndUnits.Tables(1).Rows
            If CInt(r("UnitType")) = family Then ret.Add(CStr(r("Unit")))
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Gives every row a unit that belongs to its parameter: the preferred unit of the family
    ''' when the row's unit is not offered for it.
    ''' </summary>
    Friend Sub CheckUnits()
        Loading = True
        For Each nd As TreeListNode In AllRows()
            Dim p As Integer = ParameterOf(nd)
            Dim offered As List(Of String) = UnitsFor(p)
            Dim current As String = CStr(nd.GetValue(clUnits))
            If offered.Count = 0 Then
                nd.SetValue(clUnits, "")
            ElseIf Not offered.Contains(current) Then
                Dim family As Integer = UnitTypeOf(p)
                Dim preferred As String = If(family >= 0, ComponentData.ParameterData.PreferredUnits(family), "")
                nd.SetValue(clUnits, If(offered.Contains(preferred), preferred, offered(0)))
            End If
        Next
        Loading = False
    End Sub

#End Region

#Region "Rows"

    Private Function ParameterOf(ByVal nd As TreeListNode) As Integer
        Dim v As Object = nd.GetValue(clParameter)
        If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return NoParameter
        Return CInt(v)
    End Function

    Private Function BoolOf(ByVal nd As TreeListNode, ByVal col As Columns.TreeListColumn) As Boolean
        Dim v As Object = nd.GetValue(col)
        Return v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v)
    End Function

    Private Iterator Function AllRows() As IEnumerable(Of TreeListNode)
        For Each nd As TreeListNode In tvw_Params.Nodes
            Yield nd
            For Each child As TreeListNode In nd.Nodes
                Yield child
            Next
        Next
    End Function

    ''' <summary>
    ''' Adds a graph row with its Y2 row, using the default parameter for Y1 and none for Y2.
    ''' </summary>
    Private Function AddGraphRow() As TreeListNode
        Dim nd As TreeListNode = tvw_Params.AppendNode(New Object() {AFTDefaultParameter, "", False, False, False, False}, CType(Nothing, TreeListNode))
        tvw_Params.AppendNode(New Object() {NoParameter, "", False, False, False, False}, nd)
        Return nd
    End Function

    Private Sub EnsureOneRow()
        If tvw_Params.Nodes.Count = 0 Then AddGraphRow()
        For Each nd As TreeListNode In tvw_Params.Nodes
            If nd.Nodes.Count = 0 Then tvw_Params.AppendNode(New Object() {NoParameter, "", False, False, False, False}, nd)
        Next
    End Sub

    ''' <summary>
    ''' Fills a graph row and its Y2 row from saved settings.
    ''' </summary>
    Friend Sub TreeNodeSetData(ByVal nd As TreeListNode, ByVal mp As GraphMultiParms)
        Loading = True
        nd.SetValue(clParameter, mp.Y1)
        nd.SetValue(clUnits, mp.Y1Units)
        nd.SetValue(clMaximum, mp.Y1Maximum)
        nd.SetValue(clMinimum, mp.Y1Minimum)
        nd.SetValue(clSteadyState, mp.Y1SteadyState)
        nd.SetValue(clDesignAlerts, mp.Y1DesignAlerts)
        If nd.Nodes.Count = 0 Then tvw_Params.AppendNode(New Object() {NoParameter, "", False, False, False, False}, nd)
        Dim y2 As TreeListNode = nd.Nodes(0)
        y2.SetValue(clParameter, If(mp.Y2Show, mp.Y2, NoParameter))
        y2.SetValue(clUnits, mp.Y2Units)
        y2.SetValue(clMaximum, mp.Y2Maximum)
        y2.SetValue(clMinimum, mp.Y2Minimum)
        y2.SetValue(clSteadyState, mp.Y2SteadyState)
        y2.SetValue(clDesignAlerts, mp.Y2DesignAlerts)
        Loading = False
    End Sub

    ''' <summary>
    ''' Replaces the rows with the saved graphs (one row when the list is empty).
    ''' </summary>
    Friend Sub SetGraphs(ByVal graphs As List(Of GraphMultiParms))
        Loading = True
        tvw_Params.ClearNodes()
        For Each mp As GraphMultiParms In graphs
            TreeNodeSetData(AddGraphRow(), mp)
        Next
        EnsureOneRow()
        Loading = False
        ResizeTree()
    End Sub

    ''' <summary>
    ''' The rows as graph settings, numbered from 1. With OnlyValid, rows without a Y1 parameter
    ''' are left out.
    ''' </summary>
    Friend Function GetGraphs(ByVal OnlyValid As Boolean) As List(Of GraphMultiParms)
        Dim ret As New List(Of GraphMultiParms)
        Dim number As Integer = 0
        For Each nd As TreeListNode In tvw_Params.Nodes
            Dim p1 As Integer = ParameterOf(nd)
            If OnlyValid AndAlso p1 = NoParameter Then Continue For
            number += 1
            Dim mp As New GraphMultiParms
            mp.Number = number
            mp.FormatIndex = number - 1
            mp.Y1 = p1
            mp.Y1Show = p1 <> NoParameter
            mp.Y1Units = CStr(nd.GetValue(clUnits))
            mp.Y1UnitsDisplay = mp.Y1Units
            mp.Y1Maximum = BoolOf(nd, clMaximum)
            mp.Y1Minimum = BoolOf(nd, clMinimum)
            mp.Y1SteadyState = BoolOf(nd, clSteadyState)
            mp.Y1DesignAlerts = BoolOf(nd, clDesignAlerts)
            If nd.Nodes.Count > 0 Then
                Dim y2 As TreeListNode = nd.Nodes(0)
                mp.Y2 = ParameterOf(y2)
                mp.Y2Show = mp.Y2 <> NoParameter
                mp.Y2Units = CStr(y2.GetValue(clUnits))
                mp.Y2UnitsDisplay = mp.Y2Units
                mp.Y2Maximum = BoolOf(y2, clMaximum)
                mp.Y2Minimum = BoolOf(y2, clMinimum)
                mp.Y2SteadyState = BoolOf(y2, clSteadyState)
                mp.Y2DesignAlerts = BoolOf(y2, clDesignAlerts)
            Else
                mp.Y2Show = False
            End If
            ret.Add(mp)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Adds one graph parameter per row to the instruction, its Y2 parameter linked to it, all
    ''' against the given X units and X unit family.
    ''' </summary>
    Friend Sub AddParametersToGraphInstruction(ByVal GI As AFTGraphFunctions.AFTGraphInstruction_Standard, ByVal XUnits As String, ByVal XUnitFamily As Integer)
        For Each mp As GraphMultiParms In GetGraphs(True)
            Dim info As New AFTGraphFunctions.AFTGraphParameterInfo(ParameterName(mp.Y1), mp.Y1, XUnits, XUnitFamily, mp.Y1Units, UnitTypeOf(mp.Y1))
            info.FormatIndex = mp.FormatIndex
            info.UpdateParameterSettings(mp.Y1DesignAlerts, mp.Y1Maximum, mp.Y1Minimum, mp.Y1SteadyState)
            If mp.Y2Show Then
                Dim info2 As New AFTGraphFunctions.AFTGraphParameterInfo(ParameterName(mp.Y2), mp.Y2, XUnits, XUnitFamily, mp.Y2Units, UnitTypeOf(mp.Y2))
                info2.FormatIndex = mp.FormatIndex
                info2.UpdateParameterSettings(mp.Y2DesignAlerts, mp.Y2Maximum, mp.Y2Minimum, mp.Y2SteadyState)
                info.LinkedParameters.Add(info2)
            End If
            GI.Parameters.Add(info)
        Next
    End Sub

    ''' <summary>
    ''' Every graph row needs a Y1 parameter with units (when its family has units). With
    ''' AFTNeedsChecks each row also needs a maximum, minimum or steady state curve. Marks the
    ''' tree when a row fails.
    ''' </summary>
    Friend Function ValidateMe() As Boolean
        ErrorProvider1.Clear()
        Dim message As String = ""
        If tvw_Params.Nodes.Count = 0 Then message = "Add a graph."
        For Each nd As TreeListNode In tvw_Params.Nodes
            If message <> "" Then Exit For
            Dim p As Integer = ParameterOf(nd)
            If p = NoParameter Then
                message = "Select a parameter for every graph."
            ElseIf UnitsFor(p).Count > 0 AndAlso String.IsNullOrEmpty(CStr(nd.GetValue(clUnits))) Then
                message = "Select units for every parameter."
            ElseIf AFTNeedsChecks AndAlso Not (BoolOf(nd, clMaximum) OrElse BoolOf(nd, clMinimum) OrElse BoolOf(nd, clSteadyState)) Then
                message = "Check a maximum, minimum or steady state curve for every graph."
            End If
        Next
        If message <> "" Then
            ErrorProvider1.SetIconAlignment(tvw_Params, ErrorIconAlignment.TopLeft)
            ErrorProvider1.SetError(tvw_Params, message)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Makes the control tall enough for its rows, up to six, plus the headers and buttons.
    ''' </summary>
    Friend Sub ResizeTree()
        Const RowHeight As Integer = 18
        Dim rows As Integer = 0
        For Each nd As TreeListNode In tvw_Params.Nodes
            rows += 1 + If(nd.Expanded, nd.Nodes.Count, 0)
        Next
        rows = Math.Max(1, Math.Min(6, rows))
        Dim h As Integer = (rows + 1) * RowHeight + 4 + pnlButtons.Height
        If Me.Height <> h Then Me.Height = h
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Called by the graph data form when it loads: makes sure there is a row to edit.
    ''' </summary>
    Friend Sub GraphDatMultiGraph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        EnsureOneRow()
        SetColumnVisibility()
        CheckUnits()
        ResizeTree()
    End Sub

    Private Sub tvw_Params_FocusedNodeChanged(sender As Object, e As FocusedNodeChangedEventArgs) Handles tvw_Params.FocusedNodeChanged
        cmbUnits.Items.Clear()
        If e.Node Is Nothing Then Exit Sub
        cmbUnits.Items.AddRange(UnitsFor(ParameterOf(e.Node)).ToArray)
    End Sub

    Private Sub tvw_Params_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles tvw_Params.CellValueChanged
        If Loading Then Exit Sub
        If e.Column Is clParameter Then
            CheckUnits()
            cmbUnits.Items.Clear()
            cmbUnits.Items.AddRange(UnitsFor(ParameterOf(e.Node)).ToArray)
        End If
        RaiseEvent Changed()
    End Sub

    Private Sub btnAddGraph_Click(sender As Object, e As EventArgs) Handles btnAddGraph.Click
        Dim nd As TreeListNode = AddGraphRow()
        CheckUnits()
        tvw_Params.FocusedNode = nd
        ResizeTree()
        RaiseEvent Changed()
    End Sub

    Private Sub btnRemoveGraph_Click(sender As Object, e As EventArgs) Handles btnRemoveGraph.Click
        Dim nd As TreeListNode = tvw_Params.FocusedNode
        If nd Is Nothing Then Exit Sub
        If nd.Level > 0 Then nd = nd.ParentNode
        If tvw_Params.Nodes.Count <= 1 Then Exit Sub
        tvw_Params.Nodes.Remove(nd)
        ResizeTree()
        RaiseEvent Changed()
    End Sub

#End Region

End Class
