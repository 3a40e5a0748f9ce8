' Stand-in for DevExpress.XtraGrid: a grid control that shows the rows of its data source
' (a DataGridView does the drawing and editing), its grid view with columns, options and the
' row style and cell editor events, and the view collection.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Class ViewRepositoryCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseView)
        Public Sub AddRange(views As BaseView())
            For Each v As BaseView In views
                Add(v)
            Next
        End Sub
    End Class

    ''' <summary>Shows the rows of its data source through its main view.</summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly Table As New DataGridView()
        Private _dataSource As Object
        Private _mainView As BaseView

        Public Sub New()
            Table.Dock = DockStyle.Fill
            Table.AutoGenerateColumns = False
            Table.AllowUserToAddRows = False
            Table.AllowUserToDeleteRows = False
            Table.RowHeadersVisible = True
            Table.BackgroundColor = SystemColors.Window
            Table.BorderStyle = BorderStyle.FixedSingle
            Table.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Controls.Add(Table)
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
            AddHandler Table.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            AddHandler Table.MouseClick, Sub(s, e) OnMouseClick(e)
        End Sub

        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property ViewCollection As New ViewRepositoryCollection()

        Public Property MainView As BaseView
            Get
                Return _mainView
            End Get
            Set(value As BaseView)
                _mainView = value
                If value IsNot Nothing Then value.SetGrid(Me)
                Bind()
            End Set
        End Property

        ''' <summary>A list, data table, data view or binding source whose rows the grid shows.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Bind()
            End Set
        End Property

        Friend Sub Bind()
            Table.DataSource = _dataSource
            Dim view As GridView = TryCast(_mainView, GridView)
            If view IsNot Nothing Then view.OnDataSourceChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Bind()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Friend Owner As GridColumn
        Private _allowEdit As Boolean = True
        Private _readOnly As Boolean
        Public Property AllowFocus As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property AllowEdit As Boolean
            Get
                Return _allowEdit
            End Get
            Set(value As Boolean)
                _allowEdit = value
                Owner?.Apply()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                Owner?.Apply()
            End Set
        End Property
    End Class

    ''' <summary>One column of a grid view, bound to a field of the rows.</summary>
    Public Class GridColumn
        Friend View As GridView
        Friend Cell As DataGridViewColumn
        Private _caption As String = ""
        Private _width As Integer = 75
        Private _visible As Boolean = True
        Private _columnEdit As RepositoryItem
        Private _sortOrder As DevExpress.Data.ColumnSortOrder = DevExpress.Data.ColumnSortOrder.None

        Public Sub New()
            OptionsColumn.Owner = Me
        End Sub

        Public Property Name As String = ""
        Public Property FieldName As String = ""
        Public ReadOnly Property OptionsColumn As New OptionsColumn()
        Public Property SortIndex As Integer = -1

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Apply()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Apply()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Apply()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return _columnEdit
            End Get
            Set(value As RepositoryItem)
                _columnEdit = value
                View?.RebuildColumns()
            End Set
        End Property

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return _sortOrder
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                _sortOrder = value
                View?.ApplySort()
            End Set
        End Property

        ''' <summary>Puts the column's settings on the table column that shows it.</summary>
        Friend Sub Apply()
            If Cell Is Nothing Then Return
            Cell.HeaderText = If(_caption <> "", _caption, FieldName)
            Cell.Visible = _visible
            Cell.Width = Math.Max(Cell.MinimumWidth, _width)
            Cell.ReadOnly = OptionsColumn.ReadOnly OrElse Not OptionsColumn.AllowEdit OrElse (View IsNot Nothing AndAlso Not View.OptionsBehavior.Editable)
            Cell.AutoSizeMode = If(OptionsColumn.FixedWidth, DataGridViewAutoSizeColumnMode.None, DataGridViewAutoSizeColumnMode.Fill)
        End Sub
    End Class

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)

        ''' <summary>The column bound to this field (or with this name).</summary>
        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                For Each c As GridColumn In Me
                    If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                For Each c As GridColumn In Me
                    If c.Name = fieldName Then Return c
                Next
                Return Nothing
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    ''' <summary>A way of showing the grid's data.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private _grid As GridControl

        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                SetGrid(value)
            End Set
        End Property

        Friend Sub SetGrid(value As GridControl)
            If _grid Is value Then Return
            _grid = value
            OnGridChanged()
        End Sub

        Protected Overridable Sub OnGridChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _grid?.Bind()
        End Sub
    End Class

    ''' <summary>A view made of columns.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView

        Public ReadOnly Property Columns As New GridColumnCollection()
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class GridOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    ''' <summary>
    ''' RebuildColumns reads only the resizing and moving flags. The filter and group flags here are
    ''' stored but change nothing, as are the filter, menu and selection options below and
    ''' ShowGroupPanel. XtraGrid acts on all of them.
    ''' </summary>
    Public Class GridOptionsCustomization
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowGroup As Boolean = True
    End Class

    Public Class GridOptionsFilter
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class GridOptionsHint
        Public Property ShowColumnHeaderHints As Boolean = True
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
    End Class

    Public Class GridOptionsView
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
    End Class

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    Public Class CustomRowCellEditEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, repositoryItem As RepositoryItem)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.RepositoryItem = repositoryItem
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public Property RepositoryItem As RepositoryItem
    End Class
    Public Delegate Sub CustomRowCellEditEventHandler(sender As Object, e As CustomRowCellEditEventArgs)

    ''' <summary>Shows the data as rows and columns; row handles are the row indexes.</summary>
    Public Class GridView
        Inherits ColumnView

        Private _table As DataGridView
        Private _building As Boolean

        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization()
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter()
        Public ReadOnly Property OptionsHint As New GridOptionsHint()
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu()
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
        Public ReadOnly Property OptionsView As New GridOptionsView()

        Public Event RowStyle As RowStyleEventHandler
        Public Event CustomRowCellEdit As CustomRowCellEditEventHandler

        Protected Overrides Sub OnGridChanged()
            If _table IsNot Nothing Then
                RemoveHandler _table.RowPrePaint, AddressOf Table_RowPrePaint
                RemoveHandler _table.CellBeginEdit, AddressOf Table_CellBeginEdit
                RemoveHandler _table.CurrentCellDirtyStateChanged, AddressOf Table_DirtyStateChanged
                RemoveHandler _table.CellValueChanged, AddressOf Table_CellValueChanged
            End If
            _table = If(GridControl IsNot Nothing, GridControl.Table, Nothing)
            If _table IsNot Nothing Then
                AddHandler _table.RowPrePaint, AddressOf Table_RowPrePaint
                AddHandler _table.CellBeginEdit, AddressOf Table_CellBeginEdit
                AddHandler _table.CurrentCellDirtyStateChanged, AddressOf Table_DirtyStateChanged
                AddHandler _table.CellValueChanged, AddressOf Table_CellValueChanged
            End If
        End Sub

        ''' <summary>Makes a column for each field of the new data source (keeping the settings of columns already made).</summary>
        Friend Sub OnDataSourceChanged()
            If _table Is Nothing Then Return
            Dim ds As Object = GridControl.DataSource
            ' This stub adds a column for every field that has none, even when the view already
            ' has designed columns. XtraGrid creates columns from the data source only when the
            ' view has no columns.
            If ds IsNot Nothing Then
                Dim props As PropertyDescriptorCollection = ListBindingHelper.GetListItemProperties(ds)
                For Each pd As PropertyDescriptor In props
                    If Columns(pd.Name) Is Nothing Then
                        Columns.Add(New GridColumn() With {.FieldName = pd.Name, .Name = "col" & pd.Name, .Caption = pd.DisplayName})
                    End If
                Next
            End If
            RebuildColumns()
        End Sub

        Friend Sub RebuildColumns()
            If _table Is Nothing OrElse _building Then Return
            _building = True
            Try
                _table.Columns.Clear()
                _table.RowHeadersVisible = OptionsView.ShowIndicator
                _table.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing
                _table.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving
                _table.ShowCellToolTips = OptionsHint.ShowColumnHeaderHints
                _table.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                For Each c As GridColumn In Columns
                    c.View = Me
                    Dim dc As DataGridViewColumn
                    ' Only a check editor changes the cell here, which becomes a check box column.
                    ' Every other repository item gets a plain text box cell, whereas XtraGrid
                    ' edits and shows the cell with the assigned editor, such as a combo box or a
                    ' date editor.
                    If TypeOf c.ColumnEdit Is RepositoryItemCheckEdit Then
                        dc = New DataGridViewCheckBoxColumn()
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.DataPropertyName = c.FieldName
                    dc.Name = c.FieldName
                    dc.SortMode = DataGridViewColumnSortMode.Automatic
                    _table.Columns.Add(dc)
                    c.Cell = dc
                    c.Apply()
                Next
            Finally
                _building = False
            End Try
            ApplySort()
        End Sub

        Friend Sub ApplySort()
            If _table Is Nothing OrElse _table.DataSource Is Nothing Then Return
            ' Sorting uses only the sorted column with the lowest SortIndex, and only when the
            ' bound list can sort itself. XtraGrid sorts by every sorted column and sorts any data
            ' source on its own.
            Dim c As GridColumn = Columns.Where(Function(x) x.SortOrder <> DevExpress.Data.ColumnSortOrder.None AndAlso x.Cell IsNot Nothing).OrderBy(Function(x) x.SortIndex).FirstOrDefault()
            If c Is Nothing Then Return
            Dim bl As IBindingList = TryCast(ListBindingHelper.GetList(_table.DataSource), IBindingList)
            If bl Is Nothing OrElse Not bl.SupportsSorting Then Return
            _table.Sort(c.Cell, If(c.SortOrder = DevExpress.Data.ColumnSortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
        End Sub

        ''' <summary>The data row at this row handle (a DataRowView for a data table).</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If _table Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= _table.Rows.Count Then Return Nothing
            Return _table.Rows(rowHandle).DataBoundItem
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing OrElse column Is Nothing Then Return Nothing
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(column.FieldName, True)
            Return If(pd Is Nothing, Nothing, pd.GetValue(row))
        End Function

        ''' <summary>Ends the cell edit in progress; True when the value went to the row.</summary>
        Public Function PostEditor() As Boolean
            If _table Is Nothing Then Return False
            If Not _table.IsCurrentCellInEditMode AndAlso Not _table.IsCurrentCellDirty Then Return True
            Return _table.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Function

        ''' <summary>Writes the current row's changes to the data source.</summary>
        Public Function UpdateCurrentRow() As Boolean
            If _table Is Nothing Then Return False
            Dim ok As Boolean = _table.EndEdit()
            Dim cm As CurrencyManager = TryCast(_table.BindingContext?(_table.DataSource, _table.DataMember), CurrencyManager)
            cm?.EndCurrentEdit()
            Return ok
        End Function

        Private Function ColumnOf(index As Integer) As GridColumn
            If index < 0 OrElse index >= _table.Columns.Count Then Return Nothing
            Dim dc As DataGridViewColumn = _table.Columns(index)
            Return Columns.FirstOrDefault(Function(c) c.Cell Is dc)
        End Function

        Private Sub Table_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs)
            ' A new appearance is made for each row paint, and only its back and fore colours are
            ' applied. Fonts and other appearance settings made in a RowStyle handler are ignored,
            ' unlike XtraGrid.
            Dim a As New AppearanceObject()
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(e.RowIndex, a))
            Dim style As DataGridViewCellStyle = _table.Rows(e.RowIndex).DefaultCellStyle
            Dim back As Color = If(a.BackColor.IsEmpty, Color.Empty, a.BackColor)
            If style.BackColor <> back Then style.BackColor = back
            Dim fore As Color = If(a.ForeColor.IsEmpty, Color.Empty, a.ForeColor)
            If style.ForeColor <> fore Then style.ForeColor = fore
        End Sub

        ''' <summary>Asks CustomRowCellEdit for the cell's editor; a cell whose editor is not a check editor is not toggled.</summary>
        Private Sub Table_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs)
            Dim c As GridColumn = ColumnOf(e.ColumnIndex)
            If c Is Nothing Then Return
            If Not OptionsBehavior.Editable Then e.Cancel = True : Return
            Dim ce As New CustomRowCellEditEventArgs(e.RowIndex, c, c.ColumnEdit)
            RaiseEvent CustomRowCellEdit(Me, ce)
            ' The editor that a handler returns is never used to edit the cell. It only decides
            ' whether the edit is cancelled, whereas XtraGrid edits the cell with the returned
            ' editor.
            If ce.RepositoryItem IsNot c.ColumnEdit Then
                If ce.RepositoryItem Is Nothing OrElse ce.RepositoryItem.ReadOnly OrElse Not ce.RepositoryItem.Enabled OrElse
                   TypeOf _table.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn AndAlso Not TypeOf ce.RepositoryItem Is RepositoryItemCheckEdit Then
                    e.Cancel = True
                End If
            End If
        End Sub

        Private Sub Table_DirtyStateChanged(sender As Object, e As EventArgs)
            If _table.IsCurrentCellDirty AndAlso TypeOf _table.CurrentCell Is DataGridViewCheckBoxCell Then
                _table.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Private Sub Table_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 Then Return
            Dim c As GridColumn = ColumnOf(e.ColumnIndex)
            Dim ce As RepositoryItemCheckEdit = TryCast(c?.ColumnEdit, RepositoryItemCheckEdit)
            If ce IsNot Nothing Then ce.RaiseCheckedChanged(Me)
        End Sub
    End Class

End Namespace
