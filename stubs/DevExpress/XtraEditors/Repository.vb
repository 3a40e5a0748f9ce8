' Stand-in for DevExpress.XtraEditors.Repository: the repository items, that is the settings
' objects behind each editor (a control's Properties, a grid column's or a bar item's editor),
' and the collection that holds them.

Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>
    ''' Settings and events of one editor. A control keeps one as its Properties; grids and bars
    ''' keep them in their RepositoryItems and make an editor from one with CreateEditor.
    ''' </summary>
    <ToolboxItem(False)>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private _updateCount As Integer
        Private _readOnly As Boolean
        Private _enabled As Boolean = True

        ''' <summary>Raised when a setting changes, so that the editor using this item can update.</summary>
        Friend Event PropertiesChanged As EventHandler

        Public Sub New()
            AddHandler Appearance.Changed, AddressOf OnAppearanceChanged
        End Sub

        Private Sub OnAppearanceChanged(sender As Object, e As EventArgs)
            OnPropertiesChanged()
        End Sub

        Protected Sub OnPropertiesChanged()
            If _updateCount = 0 Then RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' Setting AutoHeight, AllowFocused, AllowHtmlDraw or NullText raises no PropertiesChanged
        ''' here, so a connected editor is not told of the change; in DevExpress, changing such a
        ''' setting notifies the editor, which then refreshes.
        ''' </summary>
        Public Property AutoHeight As Boolean = True
        Public Property AllowFocused As Boolean = True
        Public Property AllowHtmlDraw As DefaultBoolean = DefaultBoolean.Default
        Public Property NullText As String = ""

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                OnPropertiesChanged()
            End Set
        End Property

        Private _borderStyle As BorderStyles = BorderStyles.Default
        Public Property BorderStyle As BorderStyles
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyles)
                _borderStyle = value
                OnPropertiesChanged()
            End Set
        End Property

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject()
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject()
        Public ReadOnly Property AppearanceFocused As New AppearanceObject()
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)

        ''' <summary>The editor control that uses these settings as its Properties, if any.</summary>
        <Browsable(False)>
        Public Property OwnerEdit As Control

        ''' <summary>The editor's type name, as the vendor's editors name themselves.</summary>
        Public Overridable ReadOnly Property EditorTypeName As String
            Get
                Return Me.GetType().Name.Replace("RepositoryItem", "") & "Edit"
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Public Overridable Sub BeginUpdate()
            _updateCount += 1
        End Sub

        Public Overridable Sub EndUpdate()
            If _updateCount > 0 Then _updateCount -= 1
            OnPropertiesChanged()
        End Sub

        Public Overridable Sub CancelUpdate()
            If _updateCount > 0 Then _updateCount -= 1
        End Sub

        ''' <summary>Copies the common settings of another item.</summary>
        Public Overridable Sub Assign(item As RepositoryItem)
            ' Only the base settings below are copied. No item type in this stub overrides Assign,
            ' so values such as MaxLength, Buttons, Items or DataSource are not carried over. In
            ' DevExpress, each item type also copies its own settings.
            If item Is Nothing Then Return
            BeginUpdate()
            AutoHeight = item.AutoHeight
            AllowFocused = item.AllowFocused
            AllowHtmlDraw = item.AllowHtmlDraw
            NullText = item.NullText
            [ReadOnly] = item.ReadOnly
            Enabled = item.Enabled
            BorderStyle = item.BorderStyle
            Appearance.Assign(item.Appearance)
            AppearanceReadOnly.Assign(item.AppearanceReadOnly)
            AppearanceDisabled.Assign(item.AppearanceDisabled)
            AppearanceFocused.Assign(item.AppearanceFocused)
            EndUpdate()
        End Sub

        ''' <summary>
        ''' Makes a new editor control that works on this item: its events are raised through this
        ''' item, as for an in-place editor of a grid or bar.
        ''' </summary>
        Public Overridable Function CreateEditor() As Control
            Return New TextEdit(Me)
        End Function

        ''' <summary>The text shown for a value, after the CustomDisplayText handlers.</summary>
        Public Overridable Function GetDisplayText(editValue As Object) As String
            Dim text As String
            If editValue Is Nothing OrElse TypeOf editValue Is DBNull Then
                text = NullText
            Else
                text = Convert.ToString(editValue)
            End If
            Dim e As New CustomDisplayTextEventArgs(editValue, text)
            RaiseEvent CustomDisplayText(Me, e)
            Return e.DisplayText
        End Function

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event CustomDisplayText As CustomDisplayTextEventHandler
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event Validating As CancelEventHandler

        ' The editors raise the item's events through these, with themselves as sender.
        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
        Friend Sub RaiseEditValueChanging(sender As Object, e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
        End Sub
        Friend Sub RaiseClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
        Friend Sub RaiseDoubleClick(sender As Object, e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
        End Sub
        Friend Sub RaiseKeyDown(sender As Object, e As KeyEventArgs)
            RaiseEvent KeyDown(sender, e)
        End Sub
        Friend Sub RaiseKeyUp(sender As Object, e As KeyEventArgs)
            RaiseEvent KeyUp(sender, e)
        End Sub
        Friend Sub RaiseKeyPress(sender As Object, e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Friend Sub RaiseEnter(sender As Object, e As EventArgs)
            RaiseEvent Enter(sender, e)
        End Sub
        Friend Sub RaiseLeave(sender As Object, e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub
        Friend Sub RaiseMouseDown(sender As Object, e As MouseEventArgs)
            RaiseEvent MouseDown(sender, e)
        End Sub
        Friend Sub RaiseMouseUp(sender As Object, e As MouseEventArgs)
            RaiseEvent MouseUp(sender, e)
        End Sub
        Friend Sub RaiseMouseMove(sender As Object, e As MouseEventArgs)
            RaiseEvent MouseMove(sender, e)
        End Sub
        Friend Sub RaiseValidating(sender As Object, e As CancelEventArgs)
            RaiseEvent Validating(sender, e)
        End Sub

        Private ReadOnly _disconnects As New Dictionary(Of Control, List(Of Action))

        ''' <summary>
        ''' Wires an editor to this item: the item's setting changes reach onChanged, and the
        ''' editor's own mouse, key and focus events are raised as the item's events. Disposing the
        ''' editor undoes it all.
        ''' </summary>
        Friend Sub Connect(editor As Control, onChanged As EventHandler)
            AddHandler PropertiesChanged, onChanged
            Dim click As EventHandler = AddressOf RaiseClick
            Dim doubleClick As EventHandler = AddressOf RaiseDoubleClick
            Dim keyDown As KeyEventHandler = AddressOf RaiseKeyDown
            Dim keyUp As KeyEventHandler = AddressOf RaiseKeyUp
            Dim keyPress As KeyPressEventHandler = AddressOf RaiseKeyPress
            Dim enter As EventHandler = AddressOf RaiseEnter
            Dim leave As EventHandler = AddressOf RaiseLeave
            Dim mouseDown As MouseEventHandler = AddressOf RaiseMouseDown
            Dim mouseUp As MouseEventHandler = AddressOf RaiseMouseUp
            Dim mouseMove As MouseEventHandler = AddressOf RaiseMouseMove
            Dim validating As CancelEventHandler = AddressOf RaiseValidating
            AddHandler editor.Click, click
            AddHandler editor.DoubleClick, doubleClick
            AddHandler editor.KeyDown, keyDown
            AddHandler editor.KeyUp, keyUp
            AddHandler editor.KeyPress, keyPress
            AddHandler editor.Enter, enter
            AddHandler editor.Leave, leave
            AddHandler editor.MouseDown, mouseDown
            AddHandler editor.MouseUp, mouseUp
            AddHandler editor.MouseMove, mouseMove
            AddHandler editor.Validating, validating
            OnDisconnect(editor, Sub()
                                     RemoveHandler PropertiesChanged, onChanged
                                     RemoveHandler editor.Click, click
                                     RemoveHandler editor.DoubleClick, doubleClick
                                     RemoveHandler editor.KeyDown, keyDown
                                     RemoveHandler editor.KeyUp, keyUp
                                     RemoveHandler editor.KeyPress, keyPress
                                     RemoveHandler editor.Enter, enter
                                     RemoveHandler editor.Leave, leave
                                     RemoveHandler editor.MouseDown, mouseDown
                                     RemoveHandler editor.MouseUp, mouseUp
                                     RemoveHandler editor.MouseMove, mouseMove
                                     RemoveHandler editor.Validating, validating
                                     If OwnerEdit Is editor Then OwnerEdit = Nothing
                                 End Sub)
            AddHandler editor.Disposed, AddressOf EditorDisposed
        End Sub

        ''' <summary>Keeps an action that undoes an editor's wiring when the editor is disposed.</summary>
        Friend Sub OnDisconnect(editor As Control, undo As Action)
            Dim list As List(Of Action) = Nothing
            If Not _disconnects.TryGetValue(editor, list) Then
                list = New List(Of Action)
                _disconnects(editor) = list
            End If
            list.Add(undo)
        End Sub

        Private Sub EditorDisposed(sender As Object, e As EventArgs)
            Dim editor As Control = DirectCast(sender, Control)
            RemoveHandler editor.Disposed, AddressOf EditorDisposed
            Dim list As List(Of Action) = Nothing
            If Not _disconnects.TryGetValue(editor, list) Then Return
            _disconnects.Remove(editor)
            For Each undo As Action In list
                undo()
            Next
        End Sub

        ''' <summary>Takes an image by index from an ImageList, an ImageCollection or an image list.</summary>
        Friend Shared Function ImageFrom(images As Object, index As Integer) As Image
            If images Is Nothing OrElse index < 0 Then Return Nothing
            Try
                If TypeOf images Is ImageList Then
                    Dim list As ImageList = DirectCast(images, ImageList)
                    If index < list.Images.Count Then Return list.Images(index)
                    Return Nothing
                End If
                If TypeOf images Is IList Then
                    Dim list As IList = DirectCast(images, IList)
                    If index < list.Count Then Return TryCast(list(index), Image)
                    Return Nothing
                End If
                Dim inner As Object = images.Images
                If index < inner.Count Then Return TryCast(inner(index), Image)
            Catch ex As MissingMemberException
            End Try
            Return Nothing
        End Function
    End Class

    ''' <summary>The repository items of a grid, tree list, bar manager or property grid.</summary>
    Public Class RepositoryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RepositoryItem)

        Public Sub AddRange(items As RepositoryItem())
            If items Is Nothing Then Return
            For Each item As RepositoryItem In items
                Add(item)
            Next
        End Sub

        ''' <summary>Makes a new item of the given editor name (for example "TextEdit"), adds it and returns it.</summary>
        Public Overloads Function Add(editorName As String) As RepositoryItem
            ' The item type is built from the name by reflection. "TextEdit" becomes
            ' RepositoryItemTextEdit. "ComboBoxEdit" becomes RepositoryItemComboBoxEdit, which
            ' does not exist, so that name, like any other unknown name, gives a
            ' RepositoryItemTextEdit. DevExpress looks the name up in its editor registry, so
            ' "ComboBoxEdit" gives a RepositoryItemComboBox there.
            Dim t As Type = Type.GetType(GetType(RepositoryItem).Namespace & ".RepositoryItem" & editorName.Replace("Edit", "") & "Edit")
            If t Is Nothing Then t = Type.GetType(GetType(RepositoryItem).Namespace & ".RepositoryItem" & editorName)
            If t Is Nothing Then t = GetType(RepositoryItemTextEdit)
            Dim item As RepositoryItem = DirectCast(Activator.CreateInstance(t), RepositoryItem)
            Add(item)
            Return item
        End Function

        Default Public Overloads ReadOnly Property Item(name As String) As RepositoryItem
            Get
                For Each r As RepositoryItem In Me
                    If r.Name = name Then Return r
                Next
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>A component that holds repository items shared by several controls.</summary>
    Public Class PersistentRepository
        Inherits Component

        Public ReadOnly Property Items As New RepositoryItemCollection()
    End Class

    ' ---- Text editors -------------------------------------------------------------------

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Public Property NullValuePrompt As String = ""
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property MaxLength As Integer
        Public Property PasswordChar As Char
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal

        Public Overrides Function CreateEditor() As Control
            Return New TextEdit(Me)
        End Function
    End Class

    ''' <summary>A text editor with buttons (combo arrow, glyphs, search...).</summary>
    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private _textEditStyle As TextEditStyles = TextEditStyles.Standard

        Public Sub New()
            AddHandler Buttons.CollectionChanged, Sub(s, e) OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Buttons As New EditorButtonCollection()

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _textEditStyle
            End Get
            Set(value As TextEditStyles)
                _textEditStyle = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler

        ''' <summary>Raises ButtonPressed and then ButtonClick, as a press and release of the button do.</summary>
        Friend Sub RaiseButtonClick(sender As Object, button As EditorButton)
            Dim e As New ButtonPressedEventArgs(button)
            RaiseEvent ButtonPressed(sender, e)
            RaiseEvent ButtonClick(sender, e)
        End Sub

        Public Overrides Function CreateEditor() As Control
            Return New ButtonEdit(Me)
        End Function
    End Class

    ''' <summary>
    ''' No CreateEditor override here, so CreateEditor gives a plain ButtonEdit. In DevExpress this
    ''' item makes a HyperLinkEdit.
    ''' </summary>
    Public Class RepositoryItemHyperLinkEdit
        Inherits RepositoryItemButtonEdit

        Public Property SingleClick As Boolean
        ''' <summary>
        ''' OpenLink is declared but never raised anywhere in this stub. In DevExpress it is raised
        ''' when the user opens the link.
        ''' </summary>
        Public Event OpenLink As EventHandler
    End Class

    Public Class RepositoryItemPopupBase
        Inherits RepositoryItemButtonEdit

        Public Property CloseOnOuterMouseClick As Boolean = True
        Public Property PopupSizeable As Boolean = True
        Public Property ShowPopupCloseButton As Boolean = True
        Public Property PopupFormSize As Size
        Public Property PopupFormMinSize As Size

        Public Event BeforePopup As EventHandler
        Public Event Popup As EventHandler
        Public Event Closed As ClosedEventHandler
        Public Event QueryPopUp As CancelEventHandler

        Friend Function RaiseQueryPopUp(sender As Object) As Boolean
            Dim e As New CancelEventArgs()
            RaiseEvent QueryPopUp(sender, e)
            If e.Cancel Then Return False
            RaiseEvent BeforePopup(sender, EventArgs.Empty)
            Return True
        End Function

        Friend Sub RaisePopup(sender As Object)
            RaiseEvent Popup(sender, EventArgs.Empty)
        End Sub

        Friend Sub RaiseClosed(sender As Object, mode As PopupCloseMode)
            RaiseEvent Closed(sender, New ClosedEventArgs(mode))
        End Sub
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemPopupBase

        Public Sub New()
            AddHandler Items.CollectionChanged, Sub(s, e) OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Items As New ComboBoxItemCollection()
        Public Property ImmediatePopup As Boolean
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public Property DropDownRows As Integer = 7
        Public Property Sorted As Boolean

        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler

        Friend Sub RaiseSelectedIndexChanged(sender As Object)
            RaiseEvent SelectedIndexChanged(sender, EventArgs.Empty)
            RaiseEvent SelectedValueChanged(sender, EventArgs.Empty)
        End Sub

        Public Overrides Function CreateEditor() As Control
            Return New ComboBoxEdit(Me)
        End Function
    End Class

    ''' <summary>A combo box whose items carry a value and an image.</summary>
    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemComboBox

        Public Property SmallImages As Object
        Public Property LargeImages As Object
        Public Property HtmlImages As Object

        ''' <summary>Adds one item per member of an enumeration: its name as text, the member as value.</summary>
        Public Sub AddEnum(enumType As Type)
            Items.BeginUpdate()
            For Each v As Object In [Enum].GetValues(enumType)
                Items.Add(New ImageComboBoxItem([Enum].GetName(enumType, v), v, -1))
            Next
            Items.EndUpdate()
        End Sub

        Public Overrides Function CreateEditor() As Control
            Return New ImageComboBoxEdit(Me)
        End Function

        Public Overrides Function GetDisplayText(editValue As Object) As String
            For Each o As Object In Items
                Dim item As ImageComboBoxItem = TryCast(o, ImageComboBoxItem)
                If item IsNot Nothing AndAlso Object.Equals(item.Value, editValue) Then Return MyBase.GetDisplayText(item.Description)
            Next
            Return MyBase.GetDisplayText(editValue)
        End Function
    End Class

    ''' <summary>A drop-down that lists rows of a data source and returns the value member of the chosen row.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemPopupBase

        Public Sub New()
            AddHandler Columns.CollectionChanged, Sub(s, e) OnPropertiesChanged()
        End Sub

        Private _dataSource As Object
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
        Public ReadOnly Property Columns As New LookUpColumnInfoCollectionWithEvents()
        Public Property BestFitMode As BestFitMode
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property ShowLines As Boolean = True
        Public Property DropDownRows As Integer = 7

        Public Overrides Function CreateEditor() As Control
            Return New LookUpEdit(Me)
        End Function
    End Class

    ''' <summary>The columns of a look-up editor, telling of changes.</summary>
    Public Class LookUpColumnInfoCollectionWithEvents
        Inherits LookUpColumnInfoCollection

        Public Event CollectionChanged As EventHandler

        Protected Overrides Sub InsertItem(index As Integer, item As LookUpColumnInfo)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RepositoryItemColorEdit
        Inherits RepositoryItemPopupBase

        Public Property ShowSystemColors As Boolean = True
        Public Property ShowWebColors As Boolean = True
        Public Property StoreColorAsInteger As Boolean

        Public Overrides Function GetDisplayText(editValue As Object) As String
            If TypeOf editValue Is Color Then
                Dim c As Color = DirectCast(editValue, Color)
                Return MyBase.GetDisplayText(If(c.IsNamedColor, c.Name, String.Format("{0}, {1}, {2}", c.R, c.G, c.B)))
            End If
            Return MyBase.GetDisplayText(editValue)
        End Function

        Public Overrides Function CreateEditor() As Control
            Return New ColorEdit(Me)
        End Function
    End Class

    Public Class RepositoryItemColorPickEdit
        Inherits RepositoryItemColorEdit

        Public Property AutomaticColor As Color = Color.Black
        Public Property NullColor As Color = Color.Empty

        Public Overrides Function CreateEditor() As Control
            Return New ColorPickEdit(Me)
        End Function
    End Class

    ''' <summary>An editor whose drop-down shows a PopupContainerControl.</summary>
    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemPopupBase

        Private _popupControl As PopupContainerControl
        Public Property PopupControl As PopupContainerControl
            Get
                Return _popupControl
            End Get
            Set(value As PopupContainerControl)
                _popupControl = value
            End Set
        End Property

        Public Property ShowPopupShadow As Boolean = True

        Public Overrides Function CreateEditor() As Control
            Return New PopupContainerEdit(Me)
        End Function
    End Class

    ''' <summary>A text editor whose drop-down is a multi-line text box.</summary>
    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemPopupBase

        ''' <summary>
        ''' No CreateEditor override here, so CreateEditor gives a plain ButtonEdit, and the popup
        ''' settings below are only stored. In DevExpress this item makes a MemoExEdit with a
        ''' multi-line popup.
        ''' </summary>
        Public Property PopupWidthMode As PopupWidthMode
        Public Property ShowIcon As Boolean = True
        Public Property UseAdvancedMode As DefaultBoolean = DefaultBoolean.Default
        Public Property WordWrap As Boolean = True
    End Class

    ''' <summary>
    ''' No CreateEditor override here, so CreateEditor gives a plain ButtonEdit. In DevExpress this
    ''' item makes an ImageEdit that shows the picture in its popup.
    ''' </summary>
    Public Class RepositoryItemImageEdit
        Inherits RepositoryItemPopupBase

        Public Property Images As Object
    End Class

    Public Class RepositoryItemSearchControl
        Inherits RepositoryItemButtonEdit

        Public Property DropDownRows As Integer = 7
        Public Property UseCtrlScroll As Boolean = True
        Public Property ShowMRUButton As Boolean
        Public Property ShowClearButton As Boolean = True
        Public Property ShowSearchButton As Boolean = True
        Public Property FindDelay As Integer = 1000

        Public Event AddingMRUItem As AddingMRUItemEventHandler

        Friend Function RaiseAddingMRUItem(sender As Object, item As Object) As Boolean
            Dim e As New AddingMRUItemEventArgs(item)
            RaiseEvent AddingMRUItem(sender, e)
            Return Not e.Cancel
        End Function

        Public Overrides Function CreateEditor() As Control
            Return New SearchControl(Me)
        End Function
    End Class

    ' ---- Check editors -------------------------------------------------------------------

    Public Class CheckEditImageOptions
        Public Property Images As Object
        Public Property ImageIndexChecked As Integer = -1
        Public Property ImageIndexUnchecked As Integer = -1
        Public Property ImageIndexGrayed As Integer = -1
        Public Property ImageChecked As Image
        Public Property ImageUnchecked As Image
        Public Property ImageGrayed As Image
        Public Property SvgImageSize As Size

        ''' <summary>The image for a check state: the own image, else the indexed one.</summary>
        Friend Function ImageFor(state As CheckState) As Image
            Select Case state
                Case CheckState.Checked
                    Return If(ImageChecked, RepositoryItem.ImageFrom(Images, ImageIndexChecked))
                Case CheckState.Unchecked
                    Return If(ImageUnchecked, RepositoryItem.ImageFrom(Images, ImageIndexUnchecked))
                Case Else
                    Return If(ImageGrayed, RepositoryItem.ImageFrom(Images, ImageIndexGrayed))
            End Select
        End Function
    End Class

    Public Class CheckBoxOptions
        Public Property Style As CheckBoxStyle
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public ReadOnly Property ImageOptions As New CheckEditImageOptions()
        Public ReadOnly Property CheckBoxOptions As New CheckBoxOptions()
        Public Property GlyphAlignment As HorzAlignment = HorzAlignment.Default
        Public Property ContentAlignment As HorzAlignment = HorzAlignment.Default
        Public Property NullStyle As StyleIndeterminate = StyleIndeterminate.Grayed
        Public Property AllowGrayed As Boolean
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object

        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler

        Friend Sub RaiseCheckedChanged(sender As Object)
            RaiseEvent CheckedChanged(sender, EventArgs.Empty)
            RaiseEvent CheckStateChanged(sender, EventArgs.Empty)
        End Sub

        ''' <summary>The check state that an edit value stands for.</summary>
        Friend Function StateOf(value As Object) As CheckState
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Select Case NullStyle
                    Case StyleIndeterminate.Checked : Return CheckState.Checked
                    Case StyleIndeterminate.Unchecked : Return CheckState.Unchecked
                    Case Else : Return CheckState.Indeterminate
                End Select
            End If
            If Object.Equals(value, ValueChecked) Then Return CheckState.Checked
            If Object.Equals(value, ValueUnchecked) Then Return CheckState.Unchecked
            If TypeOf value Is Boolean Then Return If(CBool(value), CheckState.Checked, CheckState.Unchecked)
            If TypeOf value Is CheckState Then Return DirectCast(value, CheckState)
            Return CheckState.Indeterminate
        End Function

        Public Overrides Function CreateEditor() As Control
            Return New CheckEdit(Me)
        End Function
    End Class

    Public Class RepositoryItemToggleSwitch
        Inherits RepositoryItemCheckEdit

        Private _onText As String = "On"
        Private _offText As String = "Off"

        Public Property OnText As String
            Get
                Return _onText
            End Get
            Set(value As String)
                _onText = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public Property OffText As String
            Get
                Return _offText
            End Get
            Set(value As String)
                _offText = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public Property ShowText As Boolean = True

        Public Overrides Function CreateEditor() As Control
            Return New ToggleSwitch(Me)
        End Function
    End Class

    ' ---- Track bars ---------------------------------------------------------------------

    Public Class RepositoryItemTrackBar
        Inherits RepositoryItem

        Private _minimum As Integer
        Private _maximum As Integer = 10
        Private _smallChange As Integer = 1
        Private _largeChange As Integer = 5
        Private _tickFrequency As Integer = 1

        Public Property Minimum As Integer
            Get
                Return _minimum
            End Get
            Set(value As Integer)
                _minimum = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return _maximum
            End Get
            Set(value As Integer)
                _maximum = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property SmallChange As Integer
            Get
                Return _smallChange
            End Get
            Set(value As Integer)
                _smallChange = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property LargeChange As Integer
            Get
                Return _largeChange
            End Get
            Set(value As Integer)
                _largeChange = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property TickFrequency As Integer
            Get
                Return _tickFrequency
            End Get
            Set(value As Integer)
                _tickFrequency = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property TickStyle As TickStyle = TickStyle.BottomRight
        Public Property Orientation As Orientation = Orientation.Horizontal
        Public Property ShowLabels As Boolean
        Public Property ShowValueToolTip As Boolean
        Public Property AutoSize As Boolean = True
        Public Property AllowMouseWheel As Boolean = True
        Public ReadOnly Property LabelAppearance As New AppearanceObject()

        Public Event ValueChanged As EventHandler
        Public Event BeforeShowValueToolTip As TrackBarValueToolTipEventHandler

        Friend Sub RaiseValueChanged(sender As Object)
            RaiseEvent ValueChanged(sender, EventArgs.Empty)
        End Sub

        Friend Sub RaiseBeforeShowValueToolTip(sender As Object, e As TrackBarValueToolTipEventArgs)
            RaiseEvent BeforeShowValueToolTip(sender, e)
        End Sub

        Public Overrides Function CreateEditor() As Control
            Return New TrackBarControl(Me)
        End Function
    End Class

    ''' <summary>A track bar with zoom buttons at its ends and a middle mark.</summary>
    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItemTrackBar

        Public Sub New()
            AutoSize = False
            TickStyle = TickStyle.None
        End Sub

        Public Property Middle As Integer
        Public Property ScrollThumbStyle As ScrollThumbStyle

        Public Event ButtonPressed As ButtonPressedEventHandler
        Public Event ButtonClick As ButtonPressedEventHandler

        Friend Sub RaiseButtonClick(sender As Object, button As EditorButton)
            Dim e As New ButtonPressedEventArgs(button)
            RaiseEvent ButtonPressed(sender, e)
            RaiseEvent ButtonClick(sender, e)
        End Sub

        Public Overrides Function CreateEditor() As Control
            Return New ZoomTrackBarControl(Me)
        End Function
    End Class

    ' ---- Pictures, progress, labels ------------------------------------------------------

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Public Property PictureAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property SizeMode As PictureBoxSizeMode = PictureBoxSizeMode.Normal
        Public Property HtmlImages As Object
        Public Property ShowMenu As Boolean = True

        Public Overrides Function CreateEditor() As Control
            Return New PictureEdit(Me)
        End Function
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property StartColor As Color
        Public Property EndColor As Color
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True

        Public Overrides Function CreateEditor() As Control
            Return New ProgressBarControl(Me)
        End Function
    End Class

    Public Class RepositoryItemMarqueeProgressBar
        Inherits RepositoryItemProgressBar

        Public Property Paused As Boolean
        Public Property MarqueeAnimationSpeed As Integer = 100

        Public Overrides Function CreateEditor() As Control
            Dim bar As New ProgressBarControl(Me)
            ' Paused is read only once, when the editor is made, so later changes do not reach an
            ' existing bar, and MarqueeAnimationSpeed is never used. In DevExpress, both settings
            ' act on a running marquee bar.
            bar.Style = If(Paused, ProgressBarStyle.Blocks, ProgressBarStyle.Marquee)
            Return bar
        End Function
    End Class

    ''' <summary>A label that shows text with hyperlinks.</summary>
    Public Class RepositoryItemHypertextLabel
        Inherits RepositoryItem

        Public Event OpenHyperlink(sender As Object, e As OpenHyperlinkEventArgs)

        Friend Sub RaiseOpenHyperlink(sender As Object, e As OpenHyperlinkEventArgs)
            RaiseEvent OpenHyperlink(sender, e)
        End Sub

        Public Overrides Function CreateEditor() As Control
            Dim label As New HyperlinkLabelControl()
            AddHandler label.LinkClicked, Sub(s, e) RaiseOpenHyperlink(s, New OpenHyperlinkEventArgs(TryCast(e.Link.LinkData, String)))
            Connect(label, Sub(s, e) label.Invalidate())
            Return label
        End Function
    End Class

    ''' <summary>The zoom track bar's minus and plus buttons.</summary>
    Public Class ClearButton
        Inherits EditorButton

        Public Sub New()
            MyBase.New(ButtonPredefines.Clear)
        End Sub
    End Class

    Public Class SearchButton
        Inherits EditorButton

        Public Sub New()
            MyBase.New(ButtonPredefines.Search)
        End Sub

        Public Sub New(caption As String, width As Integer, enabled As Boolean, visible As Boolean, imageOptions As EditorButtonImageOptions, isLeft As Boolean,
                       shortcut As KeyShortcut, appearance As AppearanceObject, toolTip As String, tag As Object, superTip As SuperToolTip, isDefaultButton As Boolean)
            MyBase.New(ButtonPredefines.Search, caption, width, enabled, visible, isLeft, imageOptions, shortcut, appearance, Nothing, Nothing, Nothing, toolTip, tag, superTip, ToolTipAnchor.Default)
            Me.IsDefaultButton = isDefaultButton
        End Sub

        Public Property IsDefaultButton As Boolean
    End Class

End Namespace
