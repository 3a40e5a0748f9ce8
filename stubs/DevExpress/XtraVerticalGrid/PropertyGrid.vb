' Stand-in for DevExpress.XtraVerticalGrid: the property grid control (PropertyGridControl), its
' rows (one category row per category and one editor row per property of the selected objects),
' the per-row and per-type repository editors, its events, and the toolbar, search box, sort
' buttons and table panel that go with it. A Windows Forms PropertyGrid shows the rows.

Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.Design
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraVerticalGrid.Events
Imports DevExpress.XtraVerticalGrid.Rows

Namespace DevExpress.XtraVerticalGrid

    Public Enum PropertyGridView
        Classic = 0
        Office
    End Enum

    Public Enum ShowButtonModeEnum
        [Default] = 0
        ShowAlways
        ShowForFocusedRow
        ShowOnlyInEditor
    End Enum

    Public Class PGAppearanceCollection
        Public ReadOnly Property Category As New AppearanceObject()
        Public ReadOnly Property RowHeaderPanel As New AppearanceObject()
    End Class

    Public Class PGOptionsBehavior
        Friend Owner As PropertyGridControl
        Private _sort As PropertySort = PropertySort.CategorizedAlphabetical
        ''' <summary>How the rows are ordered: by category, alphabetically, both, or as the properties come.</summary>
        Public Property PropertySort As PropertySort
            Get
                Return _sort
            End Get
            Set(value As PropertySort)
                _sort = value
                If Owner IsNot Nothing Then Owner.Grid.PropertySort = value
            End Set
        End Property
    End Class

    Public Class PGOptionsFind
        Public Property FindFilterColumns As String = "Caption"
    End Class

    Public Class PGOptionsView
        Public Property AllowReadOnlyRowAppearance As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowRowHeaderReadOnlyAppearance As DefaultBoolean = DefaultBoolean.Default
        Public Property FixedLineWidth As Integer = 2
        Public Property MinRowAutoHeight As Integer
        Public Property ShowRootLevelIndent As Boolean = True
    End Class

    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)
    Public Delegate Sub CustomDrawRowHeaderCellEventHandler(sender As Object, e As CustomDrawRowHeaderCellEventArgs)
    Public Delegate Sub CustomDrawRowValueCellEventHandler(sender As Object, e As CustomDrawRowValueCellEventArgs)
    Public Delegate Sub CustomPropertyDescriptorsEventHandler(sender As Object, e As CustomPropertyDescriptorsEventArgs)

    ''' <summary>Shows and edits the properties of the selected objects, one row per property under its category.</summary>
    Public Class PropertyGridControl
        Inherits Control
        Implements ISupportInitialize

        Friend ReadOnly Grid As New PropertyGrid()
        Private _selected As Object()
        Private ReadOnly _rows As New List(Of BaseRow)()
        Private _borderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Private _viewType As PropertyGridView = PropertyGridView.Classic

        Public Sub New()
            Grid.Dock = DockStyle.Fill
            Grid.ToolbarVisible = False
            Grid.HelpVisible = False
            Controls.Add(Grid)
            OptionsBehavior.Owner = Me
            LookAndFeel = New DevExpress.LookAndFeel.UserLookAndFeel(Me)
            AddHandler DefaultEditors.CollectionChanged, Sub(s, e) RefreshGrid()
            AddHandler Grid.PropertyValueChanged, AddressOf Grid_PropertyValueChanged
            AddHandler Grid.SelectedGridItemChanged, AddressOf Grid_SelectedGridItemChanged
            AddHandler Grid.KeyPress, Sub(s, e) OnKeyPress(e)
        End Sub

        Public ReadOnly Property Appearance As New PGAppearanceCollection()
        Public ReadOnly Property OptionsBehavior As New PGOptionsBehavior()
        Public ReadOnly Property OptionsFind As New PGOptionsFind()
        Public ReadOnly Property OptionsView As New PGOptionsView()
        Public ReadOnly Property LookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()
        ''' <summary>The editors used for every property of a type, unless a row has its own RowEdit.</summary>
        Public ReadOnly Property DefaultEditors As New DefaultEditorCollection()
        ''' <summary>
        ''' ShowButtonMode, BandsInterval, RecordWidth and RowHeaderWidth are only stored here, and
        ''' nothing in this stub reads them. DevExpress uses them to decide when editor buttons show
        ''' and how wide the bands, records and row headers are.
        ''' </summary>
        Public Property ShowButtonMode As ShowButtonModeEnum = ShowButtonModeEnum.Default
        Public Property BandsInterval As Integer = 2

        Public Property RecordWidth As Integer = 100
        Public Property RowHeaderWidth As Integer = 100

        Public Property ActiveViewType As PropertyGridView
            Get
                Return _viewType
            End Get
            Set(value As PropertyGridView)
                ' The view type is only stored here, so the grid looks the same in either view.
                ' DevExpress switches between its classic and Office layouts on this value.
                _viewType = value
            End Set
        End Property

        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                _borderStyle = value
                Padding = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, Padding.Empty, New Padding(1))
            End Set
        End Property

        ''' <summary>The objects whose properties show; the rows are made again for them.</summary>
        Public Property SelectedObjects As Object()
            Get
                Return _selected
            End Get
            Set(value As Object())
                _selected = value
                BuildRows()
                RefreshGrid()
            End Set
        End Property

        Public Property SelectedObject As Object
            Get
                If _selected Is Nothing OrElse _selected.Length = 0 Then Return Nothing
                Return _selected(0)
            End Get
            Set(value As Object)
                SelectedObjects = If(value Is Nothing, Nothing, New Object() {value})
            End Set
        End Property

        ''' <summary>The category and editor rows, categories first in their order of appearance.</summary>
        Friend ReadOnly Property Rows As IList(Of BaseRow)
            Get
                Return _rows.AsReadOnly()
            End Get
        End Property

        Public Function GetRowByName(name As String) As BaseRow
            For Each r As BaseRow In _rows
                If r.Name = name Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>The row of the property that has focus in the grid.</summary>
        Public Property FocusedRow As BaseRow
            Get
                Return RowOfItem(Grid.SelectedGridItem)
            End Get
            Set(value As BaseRow)
                If value Is Nothing Then Return
                Dim root As GridItem = Grid.SelectedGridItem
                While root IsNot Nothing AndAlso root.Parent IsNot Nothing
                    root = root.Parent
                End While
                If root Is Nothing Then Return
                Dim found As GridItem = FindItem(root, value)
                If found IsNot Nothing Then found.Select()
            End Set
        End Property

        Private Function FindItem(item As GridItem, row As BaseRow) As GridItem
            If RowOfItem(item) Is row Then Return item
            For Each c As GridItem In item.GridItems
                Dim f As GridItem = FindItem(c, row)
                If f IsNot Nothing Then Return f
            Next
            Return Nothing
        End Function

        Private Function RowOfItem(item As GridItem) As BaseRow
            If item Is Nothing Then Return Nothing
            If item.GridItemType = GridItemType.Category Then
                Return _rows.OfType(Of CategoryRow)().FirstOrDefault(Function(c) c.Properties.Caption = item.Label OrElse c.CategoryName = item.Label)
            End If
            If item.PropertyDescriptor Is Nothing OrElse item.Parent Is Nothing OrElse item.Parent.GridItemType = GridItemType.Property Then Return Nothing
            Return _rows.OfType(Of PGridEditorRow)().FirstOrDefault(Function(r) r.Properties.FieldName = item.PropertyDescriptor.Name)
        End Function

        Private Sub BuildRows()
            _rows.Clear()
            If _selected Is Nothing OrElse _selected.Length = 0 Then Return
            Dim props As PropertyDescriptorCollection = CommonProperties()
            Dim ce As New CustomPropertyDescriptorsEventArgs(props, _selected(0))
            ' Raised once per rebuild, with the first selected object as Source. DevExpress also
            ' raises it for the nested properties of expandable rows, while here nested properties
            ' come from the Windows Forms grid's own type converters.
            RaiseEvent CustomPropertyDescriptors(Me, ce)
            props = If(ce.Properties, props)
            For Each pd As PropertyDescriptor In props
                If Not pd.IsBrowsable Then Continue For
                Dim catName As String = If(String.IsNullOrEmpty(pd.Category), "Misc", pd.Category)
                Dim cat As CategoryRow = _rows.OfType(Of CategoryRow)().FirstOrDefault(Function(c) c.CategoryName = catName)
                If cat Is Nothing Then
                    cat = New CategoryRow(Me, catName)
                    _rows.Add(cat)
                End If
                Dim r As New PGridEditorRow(Me, pd, cat)
                cat.ChildRowsList.Add(r)
                _rows.Add(r)
            Next
        End Sub

        ''' <summary>The properties all selected objects share.</summary>
        Private Function CommonProperties() As PropertyDescriptorCollection
            Dim first As PropertyDescriptorCollection = TypeDescriptor.GetProperties(_selected(0), New Attribute() {BrowsableAttribute.Yes})
            Dim list As New List(Of PropertyDescriptor)()
            For Each pd As PropertyDescriptor In first
                Dim ok As Boolean = True
                For i As Integer = 1 To _selected.Length - 1
                    Dim other As PropertyDescriptor = TypeDescriptor.GetProperties(_selected(i)).Find(pd.Name, False)
                    If other Is Nothing OrElse other.PropertyType IsNot pd.PropertyType Then ok = False : Exit For
                Next
                If ok Then list.Add(pd)
            Next
            Return New PropertyDescriptorCollection(list.ToArray())
        End Function

        ''' <summary>Shows the selected objects again, with the rows' captions, editors and states.</summary>
        Friend Sub RefreshGrid()
            If _selected Is Nothing OrElse _selected.Length = 0 Then
                Grid.SelectedObjects = New Object() {}
                Return
            End If
            Grid.SelectedObjects = _selected.Select(Function(o) CObj(New RowsTypeDescriptor(Me, o))).ToArray()
        End Sub

        Friend Function EditorFor(row As PGridEditorRow) As RepositoryItem
            If row.Properties.RowEdit IsNot Nothing Then Return row.Properties.RowEdit
            For Each d As DefaultEditor In DefaultEditors
                If d.EditingType Is row.Descriptor.PropertyType Then Return d.Editor
            Next
            Return Nothing
        End Function

        ''' <summary>Writes the value of the open cell editor (the grid writes a value when its editor is left).</summary>
        Public Sub PostEditor()
            ' DevExpress posts the active in-place editor's value to the selected objects without
            ' closing the editor. Here it only refreshes the Windows Forms grid, which writes a
            ' value when its own editor is left.
            Grid.Refresh()
        End Sub

        Private Sub Grid_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs)
            Dim row As BaseRow = RowOfItem(e.ChangedItem)
            Dim v As Object = If(e.ChangedItem IsNot Nothing, e.ChangedItem.Value, Nothing)
            ' Both events are raised with the same arguments, after the Windows Forms grid has
            ' already written the value. In DevExpress, CellValueChanging fires while the user is
            ' still typing, before the value is posted, so a handler here cannot see or stop the
            ' edit before it takes effect.
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(row, v))
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(row, v))
        End Sub

        Private Sub Grid_SelectedGridItemChanged(s As Object, e As SelectedGridItemChangedEventArgs)
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(RowOfItem(e.NewSelection), RowOfItem(e.OldSelection)))
        End Sub

        Friend Sub RaiseEditorKeyDown(e As KeyEventArgs)
            RaiseEvent EditorKeyDown(Me, e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Grid.PropertySort = OptionsBehavior.PropertySort
        End Sub

        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        ''' <summary>Declared for handlers; the Windows Forms grid underneath paints its own cells.</summary>
        Public Event CustomDrawRowHeaderCell As CustomDrawRowHeaderCellEventHandler
        ''' <summary>Declared for handlers; the Windows Forms grid underneath paints its own cells.</summary>
        Public Event CustomDrawRowValueCell As CustomDrawRowValueCellEventHandler
        Public Event CustomPropertyDescriptors As CustomPropertyDescriptorsEventHandler
        Public Event EditorKeyDown As KeyEventHandler

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            ' Here EditorKeyDown is raised for keys this control itself receives and for keys in a
            ' dropped-down repository editor. Keys typed into the Windows Forms grid's own text
            ' box do not reach it, unlike DevExpress, which raises it for keys in any active
            ' in-place editor.
            RaiseEditorKeyDown(e)
        End Sub
    End Class

    ''' <summary>What the Windows Forms grid sees for one selected object: its properties as the rows say.</summary>
    Friend Class RowsTypeDescriptor
        Inherits CustomTypeDescriptor

        Private ReadOnly _owner As PropertyGridControl
        Private ReadOnly _target As Object

        Public Sub New(owner As PropertyGridControl, target As Object)
            MyBase.New(TypeDescriptor.GetProvider(target).GetTypeDescriptor(target))
            _owner = owner
            _target = target
        End Sub

        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Dim list As New List(Of PropertyDescriptor)()
            For Each r As PGridEditorRow In _owner.Rows.OfType(Of PGridEditorRow)()
                If Not r.Shown OrElse Not r.ParentRow.Visible Then Continue For
                list.Add(New RowPropertyDescriptor(_owner, r))
            Next
            Return New PropertyDescriptorCollection(list.ToArray())
        End Function

        Public Overrides Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection
            Return GetProperties()
        End Function

        Public Overrides Function GetPropertyOwner(pd As PropertyDescriptor) As Object
            Return _target
        End Function
    End Class

    ''' <summary>A property as its row shows it: the row's caption, category caption, state and editor.</summary>
    Friend Class RowPropertyDescriptor
        Inherits PropertyDescriptor

        Private ReadOnly _owner As PropertyGridControl
        Private ReadOnly _row As PGridEditorRow

        Public Sub New(owner As PropertyGridControl, row As PGridEditorRow)
            MyBase.New(row.Descriptor)
            _owner = owner
            _row = row
        End Sub

        Private ReadOnly Property Inner As PropertyDescriptor
            Get
                Return _row.Descriptor
            End Get
        End Property

        Public Overrides ReadOnly Property DisplayName As String
            Get
                Return _row.Properties.Caption
            End Get
        End Property

        Public Overrides ReadOnly Property Category As String
            Get
                Return _row.ParentRow.Properties.Caption
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return Inner.ComponentType
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return Inner.IsReadOnly OrElse Not _row.Enabled OrElse _row.Properties.ReadOnly
            End Get
        End Property

        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return Inner.PropertyType
            End Get
        End Property

        Public Overrides Function CanResetValue(component As Object) As Boolean
            Return Inner.CanResetValue(component)
        End Function

        Public Overrides Function GetValue(component As Object) As Object
            Return Inner.GetValue(component)
        End Function

        Public Overrides Sub ResetValue(component As Object)
            Inner.ResetValue(component)
        End Sub

        Public Overrides Sub SetValue(component As Object, value As Object)
            Inner.SetValue(component, value)
        End Sub

        Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
            Return Inner.ShouldSerializeValue(component)
        End Function

        Public Overrides Function GetEditor(editorBaseType As Type) As Object
            Dim item As RepositoryItem = _owner.EditorFor(_row)
            If item IsNot Nothing AndAlso editorBaseType Is GetType(UITypeEditor) AndAlso Not TypeOf item Is RepositoryItemCheckEdit Then
                Return New RepositoryItemTypeEditor(_owner, item)
            End If
            Return Inner.GetEditor(editorBaseType)
        End Function

        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                Dim item As RepositoryItem = _owner.EditorFor(_row)
                If item IsNot Nothing AndAlso Not TypeOf item Is RepositoryItemCheckEdit Then Return New DisplayTextConverter(item, Inner.Converter)
                Return Inner.Converter
            End Get
        End Property
    End Class

    ''' <summary>Shows a value as the row's repository editor displays it.</summary>
    Friend Class DisplayTextConverter
        Inherits TypeConverter

        Private ReadOnly _item As RepositoryItem
        Private ReadOnly _inner As TypeConverter

        Public Sub New(item As RepositoryItem, inner As TypeConverter)
            _item = item
            _inner = inner
        End Sub

        Public Overrides Function CanConvertTo(context As ITypeDescriptorContext, destinationType As Type) As Boolean
            Return destinationType Is GetType(String) OrElse _inner.CanConvertTo(context, destinationType)
        End Function

        Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object, destinationType As Type) As Object
            If destinationType Is GetType(String) Then Return _item.GetDisplayText(value)
            Return _inner.ConvertTo(context, culture, value, destinationType)
        End Function

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return _inner.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
            Return _inner.ConvertFrom(context, culture, value)
        End Function

        Public Overrides Function GetPropertiesSupported(context As ITypeDescriptorContext) As Boolean
            Return _inner.GetPropertiesSupported(context)
        End Function

        Public Overrides Function GetProperties(context As ITypeDescriptorContext, value As Object, attributes As Attribute()) As PropertyDescriptorCollection
            Return _inner.GetProperties(context, value, attributes)
        End Function
    End Class

    ''' <summary>
    ''' Edits a grid value with a repository item: a button editor raises its ButtonClick (its handler
    ''' sets the value), other editors drop down the item's editor control.
    ''' </summary>
    Friend Class RepositoryItemTypeEditor
        Inherits UITypeEditor

        Private ReadOnly _owner As PropertyGridControl
        Private ReadOnly _item As RepositoryItem

        Public Sub New(owner As PropertyGridControl, item As RepositoryItem)
            _owner = owner
            _item = item
        End Sub

        Private ReadOnly Property IsButtonEdit As Boolean
            Get
                Return TypeOf _item Is RepositoryItemButtonEdit AndAlso Not TypeOf _item Is RepositoryItemPopupBase
            End Get
        End Property

        Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return If(IsButtonEdit, UITypeEditorEditStyle.Modal, UITypeEditorEditStyle.DropDown)
        End Function

        Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
            If IsButtonEdit Then
                Dim be As RepositoryItemButtonEdit = DirectCast(_item, RepositoryItemButtonEdit)
                Dim button As DevExpress.XtraEditors.Controls.EditorButton = If(be.Buttons.Count > 0, be.Buttons(0), Nothing)
                be.RaiseButtonClick(_owner, button)
                If context IsNot Nothing AndAlso context.Instance IsNot Nothing AndAlso context.PropertyDescriptor IsNot Nothing Then
                    Dim inst As Object = context.Instance
                    If TypeOf inst Is Array Then inst = DirectCast(inst, Array).GetValue(0)
                    If TypeOf inst Is ICustomTypeDescriptor Then inst = DirectCast(inst, ICustomTypeDescriptor).GetPropertyOwner(context.PropertyDescriptor)
                    Return context.PropertyDescriptor.GetValue(inst)
                End If
                Return value
            End If
            Dim svc As IWindowsFormsEditorService = TryCast(provider?.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            If svc Is Nothing Then Return value
            Dim ed As Control = _item.CreateEditor()
            Dim p As Reflection.PropertyInfo = ed.GetType().GetProperty("EditValue")
            If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(ed, value, Nothing) Else ed.Text = Convert.ToString(value)
            ed.Width = Math.Max(ed.Width, 160)
            AddHandler ed.KeyDown, Sub(s, e)
                                       _owner.RaiseEditorKeyDown(e)
                                       If e.KeyCode = Keys.Enter Then svc.CloseDropDown()
                                   End Sub
            svc.DropDownControl(ed)
            Dim result As Object = If(p IsNot Nothing, p.GetValue(ed, Nothing), ed.Text)
            ed.Dispose()
            If result IsNot Nothing AndAlso value IsNot Nothing AndAlso Not value.GetType().IsInstanceOfType(result) Then
                Try
                    result = Convert.ChangeType(result, value.GetType())
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    Return value
                End Try
            End If
            Return result
        End Function
    End Class

    ''' <summary>Lays out a property grid and its toolbar in rows and columns.</summary>
    Public Class PGPanel
        Inherits TableLayoutPanel
        Implements ISupportInitialize

        Public Sub New()
            AddHandler Columns.Changed, Sub(s, e) ApplyStyles()
            AddHandler Rows.Changed, Sub(s, e) ApplyStyles()
        End Sub

        Public ReadOnly Property Columns As New TablePanelEntityCollection(Of DevExpress.Utils.Layout.TablePanelColumn)()
        Public ReadOnly Property Rows As New TablePanelEntityCollection(Of DevExpress.Utils.Layout.TablePanelRow)()

        Private Sub ApplyStyles()
            ColumnStyles.Clear()
            For Each c As DevExpress.Utils.Layout.TablePanelColumn In Columns
                ColumnStyles.Add(New ColumnStyle(c.ToSizeType(), If(c.ToSizeType() = SizeType.Percent, c.Width * 100, c.Width)))
            Next
            ColumnCount = Math.Max(1, Columns.Count)
            RowStyles.Clear()
            For Each r As DevExpress.Utils.Layout.TablePanelRow In Rows
                ' an auto-size row that holds a docked grid takes the rest of the height
                RowStyles.Add(New RowStyle(r.ToSizeType(), If(r.ToSizeType() = SizeType.Percent, r.Height * 100, r.Height)))
            Next
            RowCount = Math.Max(1, Rows.Count)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ' the row that holds the property grid fills the height left by the others
            For i As Integer = 0 To RowStyles.Count - 1
                For Each c As Control In Controls
                    If TypeOf c Is PropertyGridControl AndAlso GetRow(c) = i Then
                        RowStyles(i) = New RowStyle(SizeType.Percent, 100)
                        c.Dock = DockStyle.Fill
                    End If
                Next
            Next
        End Sub
    End Class

    Public Class TablePanelEntityCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Public Event Changed As EventHandler
        Public Sub AddRange(entities As T())
            For Each i As T In entities
                Items.Add(i)
            Next
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The strip above a property grid holding its buttons and search box.</summary>
    Public Class PGToolbar
        Inherits Panel
        Implements ISupportInitialize

        Public Sub New()
            AddHandler Appearance.Changed, Sub(s, e)
                                               If Appearance.Options.UseBackColor Then BackColor = Appearance.BackColor
                                           End Sub
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject()

        ''' <summary>A stretched control widens with the toolbar.</summary>
        Public Sub SetStretched(control As Control, stretched As Boolean)
            If stretched Then
                control.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Else
                control.Anchor = AnchorStyles.Top Or AnchorStyles.Left
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor Then BackColor = Appearance.BackColor
        End Sub
    End Class

    ''' <summary>A toolbar button that switches its property grid between two sort orders.</summary>
    Public MustInherit Class PGSortCheckButton
        Inherits DevExpress.XtraEditors.SimpleButton

        Public Property PropertyGrid As PropertyGridControl
        Protected MustOverride ReadOnly Property Sort As PropertySort

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If PropertyGrid IsNot Nothing Then PropertyGrid.OptionsBehavior.PropertySort = Sort
        End Sub
    End Class

    Public Class PGCategoryCheckButton
        Inherits PGSortCheckButton
        Protected Overrides ReadOnly Property Sort As PropertySort
            Get
                Return PropertySort.CategorizedAlphabetical
            End Get
        End Property
    End Class

    Public Class PGAlphabeticalCheckButton
        Inherits PGSortCheckButton
        Protected Overrides ReadOnly Property Sort As PropertySort
            Get
                Return PropertySort.Alphabetical
            End Get
        End Property
    End Class

    ''' <summary>A search box that shows only the rows whose caption holds its text.</summary>
    Public Class PGSearchControl
        Inherits DevExpress.XtraEditors.SearchControl

        Public Sub New()
            MyBase.New(New RepositoryItemPGSearchControl())
            AddHandler TextChanged, AddressOf ApplyFilter
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemPGSearchControl
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPGSearchControl)
            End Get
        End Property

        Private Sub ApplyFilter(sender As Object, e As EventArgs)
            Dim pg As PropertyGridControl = TryCast(If(Client, Properties.Client), PropertyGridControl)
            If pg Is Nothing Then Return
            Dim t As String = Text.Trim()
            For Each r As PGridEditorRow In pg.Rows.OfType(Of PGridEditorRow)()
                ' Only the caption is matched, whatever OptionsFind.FindFilterColumns holds,
                ' whereas DevExpress searches the columns that setting names. A filtered row is
                ' left out of the grid until the text no longer excludes it.
                r.SetFiltered(t.Length > 0 AndAlso r.Properties.Caption.IndexOf(t, StringComparison.CurrentCultureIgnoreCase) < 0)
            Next
            pg.RefreshGrid()
        End Sub
    End Class

    ''' <summary>The settings of a property grid's search box: the grid it searches.</summary>
    Public Class RepositoryItemPGSearchControl
        Inherits RepositoryItemSearchControl
        Public Property Client As Object
    End Class

End Namespace

Namespace DevExpress.XtraVerticalGrid.Rows

    ''' <summary>The editor used for every property of a type.</summary>
    Public Class DefaultEditor
        Public Sub New()
        End Sub
        Public Sub New(editingType As Type, editor As RepositoryItem)
            Me.EditingType = editingType
            Me.Editor = editor
        End Sub
        Public Property EditingType As Type
        Public Property Editor As RepositoryItem
    End Class

    Public Class DefaultEditorCollection
        Inherits System.Collections.ObjectModel.Collection(Of DefaultEditor)
        Public Event CollectionChanged As EventHandler
        Public Sub AddRange(editors As DefaultEditor())
            For Each d As DefaultEditor In editors
                Items.Add(d)
            Next
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As DefaultEditor)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>The settings of a row: caption, field, editor.</summary>
    Public Class RowProperties
        Friend Owner As BaseRow
        Private _caption As String = ""
        Private _rowEdit As RepositoryItem
        Private _readOnly As Boolean

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Owner?.Changed()
            End Set
        End Property

        Public Property FieldName As String = ""

        Public Property RowEdit As RepositoryItem
            Get
                Return _rowEdit
            End Get
            Set(value As RepositoryItem)
                _rowEdit = value
                Owner?.Changed()
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                Owner?.Changed()
            End Set
        End Property

        ''' <summary>The value of the row's property on the first selected object.</summary>
        Public Property Value As Object
            Get
                Dim r As PGridEditorRow = TryCast(Owner, PGridEditorRow)
                Dim o As Object = Owner?.Grid?.SelectedObject
                If r Is Nothing OrElse o Is Nothing Then Return Nothing
                Return r.Descriptor.GetValue(o)
            End Get
            Set(value As Object)
                Dim r As PGridEditorRow = TryCast(Owner, PGridEditorRow)
                If r Is Nothing OrElse Owner.Grid.SelectedObjects Is Nothing Then Return
                For Each o As Object In Owner.Grid.SelectedObjects
                    r.Descriptor.SetValue(o, value)
                Next
                Owner.Grid.RefreshGrid()
            End Set
        End Property
    End Class

    ''' <summary>A row of the property grid.</summary>
    Public MustInherit Class BaseRow
        Friend ReadOnly Grid As PropertyGridControl
        Private _visible As Boolean = True
        Private _enabled As Boolean = True

        Friend Sub New(grid As PropertyGridControl)
            Me.Grid = grid
        End Sub

        Public Property Name As String = ""
        Public ReadOnly Property Properties As New RowProperties()
        Public Property Tag As Object

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Changed()
            End Set
        End Property

        Public MustOverride ReadOnly Property ParentRow As BaseRow

        Public ReadOnly Property Level As Integer
            Get
                Return If(ParentRow Is Nothing, 0, ParentRow.Level + 1)
            End Get
        End Property

        Friend Sub Changed()
            Grid?.RefreshGrid()
        End Sub
    End Class

    ''' <summary>The row that heads one category of properties.</summary>
    Public Class CategoryRow
        Inherits BaseRow

        Friend ReadOnly ChildRowsList As New List(Of PGridEditorRow)()

        Friend Sub New(grid As PropertyGridControl, category As String)
            MyBase.New(grid)
            CategoryName = category
            Properties.Caption = category
            Name = "category_" & Regex.Replace(category, "[^A-Za-z0-9_]", "_")
            Properties.Owner = Me
        End Sub

        Friend ReadOnly Property CategoryName As String

        Public Overrides ReadOnly Property ParentRow As BaseRow
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>The row of one property.</summary>
    Public Class PGridEditorRow
        Inherits BaseRow

        Private ReadOnly _category As CategoryRow
        Private _filtered As Boolean

        Friend Sub New(grid As PropertyGridControl, descriptor As PropertyDescriptor, category As CategoryRow)
            MyBase.New(grid)
            Me.Descriptor = descriptor
            _category = category
            Name = "row" & descriptor.Name
            Properties.FieldName = descriptor.Name
            Properties.Caption = If(String.IsNullOrEmpty(descriptor.DisplayName), descriptor.Name, descriptor.DisplayName)
            Properties.ReadOnly = descriptor.IsReadOnly
            Properties.Owner = Me
        End Sub

        Friend ReadOnly Property Descriptor As PropertyDescriptor

        Friend Sub SetFiltered(value As Boolean)
            _filtered = value
        End Sub

        Friend ReadOnly Property Shown As Boolean
            Get
                Return MyBase.Visible AndAlso Not _filtered
            End Get
        End Property

        Public Overrides ReadOnly Property ParentRow As BaseRow
            Get
                Return _category
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraVerticalGrid.Events

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(row As BaseRow, value As Object)
            Me.Row = row
            Me.Value = value
        End Sub
        Public ReadOnly Property Row As BaseRow
        Public ReadOnly Property Value As Object
    End Class

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(row As BaseRow, oldRow As BaseRow)
            Me.Row = row
            Me.OldRow = oldRow
        End Sub
        Public ReadOnly Property Row As BaseRow
        Public ReadOnly Property OldRow As BaseRow
    End Class

    Public Class CustomDrawRowHeaderCellEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, row As BaseRow, caption As String)
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.Row = row
            Me.Caption = caption
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Row As BaseRow
        Public Property Caption As String
        Public Property Handled As Boolean
    End Class

    Public Class CustomDrawRowValueCellEventArgs
        Inherits EventArgs
        Public Sub New(graphics As Graphics, bounds As Rectangle, row As BaseRow, cellValue As Object)
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.Row = row
            Me.CellValue = cellValue
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Row As BaseRow
        Public ReadOnly Property CellValue As Object
        Public Property Handled As Boolean
    End Class

    ''' <summary>Lets a handler replace or reorder the properties that become rows.</summary>
    Public Class CustomPropertyDescriptorsEventArgs
        Inherits EventArgs
        Public Sub New(properties As PropertyDescriptorCollection, source As Object)
            Me.Properties = properties
            Me.Source = source
        End Sub
        Public Property Properties As PropertyDescriptorCollection
        Public ReadOnly Property Source As Object
    End Class

End Namespace
