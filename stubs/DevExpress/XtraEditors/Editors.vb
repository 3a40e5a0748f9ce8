' Stand-in for the DevExpress.XtraEditors value editors: TextEdit, ButtonEdit, SearchControl,
' BreadCrumbEdit, PopupContainerEdit, ComboBoxEdit, LookUpEdit, ColorEdit, ColorPickEdit,
' CheckEdit, ToggleSwitch, TrackBarControl, ZoomTrackBarControl, ProgressBarControl and
' PictureEdit. Each derives from the nearest Windows Forms control and keeps its settings in a
' repository item (Properties) whose events it raises along with its own.

Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>Helpers the editors share: appearance, border and hint settings.</summary>
    Friend Module EditorSupport

        Private _hints As ToolTip

        ''' <summary>One Windows Forms hint shared by the editors' ToolTip strings.</summary>
        Friend Sub SetHint(control As Control, text As String)
            If _hints Is Nothing Then _hints = New ToolTip()
            _hints.SetToolTip(control, text)
        End Sub

        ''' <summary>Hands an editor's hint to its tool tip controller, when it has one.</summary>
        Friend Sub SetControllerHint(controller As ToolTipController, control As Control, text As String, superTip As SuperToolTip)
            If controller Is Nothing Then Return
            controller.AddClientControl(control)
            If Not String.IsNullOrEmpty(text) Then controller.SetToolTip(control, text)
            If superTip IsNot Nothing Then controller.SetSuperTip(control, superTip)
        End Sub

        ''' <summary>Copies the colours and font an appearance sets onto a control.</summary>
        Friend Sub ApplyAppearance(control As Control, appearance As AppearanceObject)
            If appearance Is Nothing Then Return
            If appearance.Options.UseBackColor AndAlso Not appearance.BackColor.IsEmpty Then
                Try
                    control.BackColor = appearance.BackColor
                Catch ex As ArgumentException
                    ' A see-through colour on a control that cannot show one: keep the parent's colour.
                    If control.Parent IsNot Nothing Then control.BackColor = control.Parent.BackColor
                End Try
            End If
            If appearance.Options.UseForeColor AndAlso Not appearance.ForeColor.IsEmpty Then control.ForeColor = appearance.ForeColor
            If appearance.Options.UseFont Then control.Font = appearance.Font
        End Sub

        Friend Function ToBorderStyle(style As BorderStyles) As BorderStyle
            Select Case style
                Case BorderStyles.NoBorder : Return BorderStyle.None
                Case BorderStyles.Style3D : Return BorderStyle.Fixed3D
                Case Else : Return BorderStyle.FixedSingle
            End Select
        End Function

        Friend Function ToContentAlignment(h As HorzAlignment) As ContentAlignment
            Select Case h
                Case HorzAlignment.Center : Return ContentAlignment.MiddleCenter
                Case HorzAlignment.Far : Return ContentAlignment.MiddleRight
                Case Else : Return ContentAlignment.MiddleLeft
            End Select
        End Function

        Friend Function ToHorizontalAlignment(h As HorzAlignment) As HorizontalAlignment
            Select Case h
                Case HorzAlignment.Center : Return HorizontalAlignment.Center
                Case HorzAlignment.Far : Return HorizontalAlignment.Right
                Case Else : Return HorizontalAlignment.Left
            End Select
        End Function

        Friend Function IsNullValue(value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function
    End Module

    ''' <summary>Event arguments of the track bar's value hint, whose text a handler may set.</summary>
    Public Class TrackBarValueToolTipEventArgs
        Inherits EventArgs

        Public Sub New(showArgs As ToolTipControllerShowEventArgs)
            Me.ShowArgs = showArgs
        End Sub

        Public ReadOnly Property ShowArgs As ToolTipControllerShowEventArgs
    End Class

    Public Delegate Sub TrackBarValueToolTipEventHandler(sender As Object, e As TrackBarValueToolTipEventArgs)

    ' ---- Text editors -------------------------------------------------------------------

    ''' <summary>A single-line text editor.</summary>
    Public Class TextEdit
        Inherits TextBox

        Private ReadOnly _properties As RepositoryItemTextEdit
        Private _editValue As Object
        Private _settingText As Boolean
        Private _toolTip As String = ""
        Private _superTip As SuperToolTip
        Private _toolTipController As ToolTipController

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemTextEdit)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return _properties
            End Get
        End Property

        Protected Overridable Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            MyBase.ReadOnly = _properties.ReadOnly OrElse TextEditorHidden()
            MyBase.Enabled = _properties.Enabled
            MyBase.BorderStyle = ToBorderStyle(_properties.BorderStyle)
            If _properties.MaxLength > 0 Then MaxLength = _properties.MaxLength
            If _properties.PasswordChar <> Nothing Then PasswordChar = _properties.PasswordChar
            CharacterCasing = _properties.CharacterCasing
            ApplyAppearance(Me, _properties.Appearance)
            If _properties.Appearance.Options.UseTextOptions Then TextAlign = ToHorizontalAlignment(_properties.Appearance.TextOptions.HAlignment)
        End Sub

        Friend Overridable Function TextEditorHidden() As Boolean
            Return False
        End Function

        ''' <summary>The edited value; the text shows it, through the display text handlers.</summary>
        <Browsable(False)>
        Public Overridable Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                If Object.Equals(value, _editValue) Then Return
                Dim e As New ChangingEventArgs(_editValue, value)
                RaiseEvent EditValueChanging(Me, e)
                _properties.RaiseEditValueChanging(Me, e)
                If e.Cancel Then Return
                _editValue = e.NewValue
                _settingText = True
                Try
                    MyBase.Text = _properties.GetDisplayText(_editValue)
                Finally
                    _settingText = False
                End Try
                OnEditValueChanged()
            End Set
        End Property

        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not _settingText Then
                ' Typing changes the value to the text.
                Dim old As Object = _editValue
                Dim args As New ChangingEventArgs(old, MyBase.Text)
                RaiseEvent EditValueChanging(Me, args)
                _properties.RaiseEditValueChanging(Me, args)
                If args.Cancel Then
                    _settingText = True
                    Try
                        MyBase.Text = _properties.GetDisplayText(old)
                    Finally
                        _settingText = False
                    End Try
                    Return
                End If
                _editValue = args.NewValue
                MyBase.OnTextChanged(e)
                OnEditValueChanged()
                Return
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Public Property NullValuePrompt As String
            Get
                Return _properties.NullValuePrompt
            End Get
            Set(value As String)
                _properties.NullValuePrompt = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                SetHint(Me, _toolTip)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                SetControllerHint(_toolTipController, Me, Nothing, value)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                _toolTipController = value
                SetControllerHint(value, Me, _toolTip, _superTip)
            End Set
        End Property

        ''' <summary>
        ''' MenuManager is only stored here and no menu comes from it, unlike DevExpress, where the
        ''' editor takes its context menu from the menu manager set here. The same holds for the
        ''' MenuManager of the other editors in this stub.
        ''' </summary>
        Public Property MenuManager As Object

        ''' <summary>
        ''' IsModified is only stored here: typing and EditValue changes never set it. In
        ''' DevExpress, a change made by the user sets IsModified to True.
        ''' </summary>
        Public Property IsModified As Boolean

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
    End Class

    ''' <summary>A text editor with buttons at its side; pressing one raises ButtonClick and ButtonPressed.</summary>
    Public Class ButtonEdit
        Inherits TextEdit

        Private ReadOnly _buttonHosts As New List(Of Button)

        Public Sub New()
            Me.New(New RepositoryItemButtonEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemButtonEdit)
            MyBase.New(properties)
            ' The item's events come from every editor that shares it: pass on only this editor's.
            Dim onClick As ButtonPressedEventHandler = Sub(s, e)
                                                           If s Is Me Then RaiseEvent ButtonClick(Me, e)
                                                       End Sub
            Dim onPressed As ButtonPressedEventHandler = Sub(s, e)
                                                             If s Is Me Then RaiseEvent ButtonPressed(Me, e)
                                                         End Sub
            AddHandler properties.ButtonClick, onClick
            AddHandler properties.ButtonPressed, onPressed
            properties.OnDisconnect(Me, Sub()
                                            RemoveHandler properties.ButtonClick, onClick
                                            RemoveHandler properties.ButtonPressed, onPressed
                                        End Sub)
            BuildButtons()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property

        Friend Overrides Function TextEditorHidden() As Boolean
            Return Properties.TextEditStyle <> TextEditStyles.Standard
        End Function

        Protected Overrides Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            MyBase.OnPropertiesChanged(sender, e)
            BuildButtons()
        End Sub

        ''' <summary>Shows the visible buttons as small push buttons docked inside the text box.</summary>
        Private Sub BuildButtons()
            For Each b As Button In _buttonHosts
                Controls.Remove(b)
                b.Dispose()
            Next
            _buttonHosts.Clear()
            Dim props As RepositoryItemButtonEdit = Properties
            If props Is Nothing Then Return
            For Each eb As EditorButton In props.Buttons
                If Not eb.Visible Then Continue For
                Dim host As New Button()
                host.FlatStyle = FlatStyle.Flat
                host.FlatAppearance.BorderSize = 0
                host.Width = If(eb.Width > 0, eb.Width, 18)
                host.Dock = If(eb.IsLeft, DockStyle.Left, DockStyle.Right)
                host.Enabled = eb.Enabled
                host.TabStop = False
                host.Cursor = Cursors.Default
                host.Image = eb.ImageOptions.Image
                If host.Image Is Nothing Then host.Text = eb.DisplayText()
                If Not String.IsNullOrEmpty(eb.ToolTip) Then SetHint(host, eb.ToolTip)
                Dim pressed As EditorButton = eb
                AddHandler host.Click, Sub(s, e) PerformClick(pressed)
                _buttonHosts.Add(host)
                Controls.Add(host)
            Next
        End Sub

        ''' <summary>Acts as if the user pressed the button.</summary>
        Public Overridable Sub PerformClick(button As EditorButton)
            Properties.RaiseButtonClick(Me, button)
        End Sub

        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
    End Class

    ''' <summary>A text box that filters as the user types; its Text is the search text.</summary>
    Public Class SearchControl
        Inherits ButtonEdit

        Public Sub New()
            Me.New(New RepositoryItemSearchControl())
        End Sub

        Friend Sub New(properties As RepositoryItemSearchControl)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemSearchControl
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemSearchControl)
            End Get
        End Property

        Public Property ShowToolTips As Boolean = True
        ''' <summary>
        ''' Client is only stored, and nothing here filters it by the search text. A DevExpress
        ''' SearchControl applies its text as a find filter to the client control it is bound to.
        ''' </summary>
        Public Property Client As Object

        ''' <summary>The clear button empties the text; the search button keeps it as a recent item.</summary>
        Public Overrides Sub PerformClick(button As EditorButton)
            MyBase.PerformClick(button)
            If button.Kind = ButtonPredefines.Clear Then
                Text = ""
            ElseIf button.Kind = ButtonPredefines.Search Then
                Properties.RaiseAddingMRUItem(Me, Text)
            End If
        End Sub
    End Class

    Public Class RepositoryItemBreadCrumbEdit
        Inherits RepositoryItemButtonEdit

        Public Overrides Function CreateEditor() As Control
            Return New BreadCrumbEdit(Me)
        End Function
    End Class

    ''' <summary>A path editor: the text is the path, its parts separated by back slashes.</summary>
    Public Class BreadCrumbEdit
        Inherits ButtonEdit

        Public Sub New()
            Me.New(New RepositoryItemBreadCrumbEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemBreadCrumbEdit)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemBreadCrumbEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemBreadCrumbEdit)
            End Get
        End Property

        ''' <summary>
        ''' The path is just the editor's text, with no nodes or child lists. A DevExpress
        ''' BreadCrumbEdit shows the path as clickable nodes that can be browsed.
        ''' </summary>
        Public Property Path As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

    ''' <summary>An editor whose drop-down shows the PopupContainerControl of its Properties.</summary>
    Public Class PopupContainerEdit
        Inherits ButtonEdit

        Private _dropDown As ToolStripDropDown
        Private _closeMode As PopupCloseMode = PopupCloseMode.Normal

        Public Sub New()
            Me.New(New RepositoryItemPopupContainerEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemPopupContainerEdit)
            MyBase.New(properties)
            If properties.Buttons.Count = 0 Then properties.Buttons.Add(New EditorButton(ButtonPredefines.Combo))
            Dim onClosed As ClosedEventHandler = Sub(s, e)
                                                     If s Is Me Then RaiseEvent Closed(Me, e)
                                                 End Sub
            AddHandler properties.Closed, onClosed
            properties.OnDisconnect(Me, Sub() RemoveHandler properties.Closed, onClosed)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemPopupContainerEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupContainerEdit)
            End Get
        End Property

        Public Overrides Sub PerformClick(button As EditorButton)
            MyBase.PerformClick(button)
            If button.Kind = ButtonPredefines.Combo OrElse button.Kind = ButtonPredefines.DropDown Then
                If IsPopupOpen Then ClosePopup() Else ShowPopup()
            End If
        End Sub

        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return _dropDown IsNot Nothing AndAlso _dropDown.Visible
            End Get
        End Property

        ''' <summary>Shows the popup control under the editor.</summary>
        Public Sub ShowPopup()
            Dim popup As PopupContainerControl = Properties.PopupControl
            If popup Is Nothing OrElse IsPopupOpen Then Return
            If Not Properties.RaiseQueryPopUp(Me) Then Return
            popup.OwnerEdit = Me
            If _dropDown Is Nothing Then
                _dropDown = New ToolStripDropDown()
                _dropDown.AutoClose = Properties.CloseOnOuterMouseClick
                AddHandler _dropDown.Closed, AddressOf DropDownClosed
            End If
            _dropDown.Items.Clear()
            popup.Visible = True
            Dim host As New ToolStripControlHost(popup)
            host.Margin = Padding.Empty
            host.Padding = Padding.Empty
            host.AutoSize = False
            host.Size = popup.Size
            _dropDown.Padding = Padding.Empty
            _dropDown.Items.Add(host)
            _closeMode = PopupCloseMode.Normal
            _dropDown.Show(Me, New Point(0, Height))
            Properties.RaisePopup(Me)
        End Sub

        ''' <summary>Closes the popup; the value is taken as accepted.</summary>
        Public Sub ClosePopup()
            If IsPopupOpen Then
                _closeMode = PopupCloseMode.Normal
                _dropDown.Close()
            End If
        End Sub

        ''' <summary>Closes the popup and drops its changes.</summary>
        Public Sub CancelPopup()
            If IsPopupOpen Then
                _closeMode = PopupCloseMode.Cancel
                _dropDown.Close()
            End If
        End Sub

        Private Sub DropDownClosed(sender As Object, e As ToolStripDropDownClosedEventArgs)
            ' Give the popup control back to its own parent form, hidden, so it is not disposed with the drop-down.
            Dim popup As PopupContainerControl = Properties.PopupControl
            _dropDown.Items.Clear()
            If popup IsNot Nothing AndAlso FindForm() IsNot Nothing AndAlso popup.Parent Is Nothing Then
                popup.Visible = False
                FindForm().Controls.Add(popup)
            End If
            Properties.RaiseClosed(Me, _closeMode)
        End Sub

        Public Event Closed As ClosedEventHandler
    End Class

    ' ---- Lists ----------------------------------------------------------------------------

    ''' <summary>A combo box whose items are its Properties.Items.</summary>
    Public Class ComboBoxEdit
        Inherits ComboBox

        Private ReadOnly _properties As RepositoryItemComboBox
        Private _syncing As Boolean
        Private _toolTip As String = ""

        Public Sub New()
            Me.New(New RepositoryItemComboBox())
        End Sub

        Friend Sub New(properties As RepositoryItemComboBox)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            
            SyncItems()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return _properties
            End Get
        End Property

        Protected Overridable Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            MyBase.Enabled = _properties.Enabled
            DropDownStyle = If(_properties.TextEditStyle = TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
            If _properties.DropDownRows > 0 Then MaxDropDownItems = _properties.DropDownRows
            ApplyAppearance(Me, _properties.Appearance)
            SyncItems()
        End Sub

        ''' <summary>Copies Properties.Items into the list, keeping the selection where it still exists.</summary>
        Protected Sub SyncItems()
            If _syncing Then Return
            _syncing = True
            Try
                Dim selected As Object = SelectedItem
                Dim same As Boolean = (MyBase.Items.Count = _properties.Items.Count)
                If same Then
                    For i As Integer = 0 To _properties.Items.Count - 1
                        If Not Object.Equals(MyBase.Items(i), _properties.Items(i)) Then same = False : Exit For
                    Next
                End If
                If Not same Then
                    BeginUpdate()
                    MyBase.Items.Clear()
                    For Each o As Object In _properties.Items
                        MyBase.Items.Add(o)
                    Next
                    EndUpdate()
                    If selected IsNot Nothing AndAlso MyBase.Items.Contains(selected) Then SelectedItem = selected
                End If
            Finally
                _syncing = False
            End Try
        End Sub

        ''' <summary>The selected item, or the typed text when nothing is selected.</summary>
        <Browsable(False)>
        Public Property EditValue As Object
            Get
                If SelectedIndex >= 0 Then Return ValueOf(SelectedItem)
                If DropDownStyle = ComboBoxStyle.DropDownList Then Return Nothing
                Return Text
            End Get
            Set(value As Object)
                Dim old As Object = EditValue
                If Object.Equals(old, value) Then Return
                Dim e As New ChangingEventArgs(old, value)
                RaiseEvent EditValueChanging(Me, e)
                _properties.RaiseEditValueChanging(Me, e)
                If e.Cancel Then Return
                For i As Integer = 0 To MyBase.Items.Count - 1
                    If Object.Equals(ValueOf(MyBase.Items(i)), e.NewValue) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
                If DropDownStyle <> ComboBoxStyle.DropDownList Then Text = If(IsNullValue(e.NewValue), "", Convert.ToString(e.NewValue))
                OnEditValueChanged()
            End Set
        End Property

        Friend Overridable Function ValueOf(item As Object) As Object
            Dim ic As ImageComboBoxItem = TryCast(item, ImageComboBoxItem)
            If ic IsNot Nothing Then Return ic.Value
            Return item
        End Function

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            _properties.RaiseSelectedIndexChanged(Me)
            OnEditValueChanged()
        End Sub

        Protected Overrides Sub OnTextUpdate(e As EventArgs)
            MyBase.OnTextUpdate(e)
            If SelectedIndex < 0 Then OnEditValueChanged()
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            MyBase.OnDropDown(e)
            SyncItems()
        End Sub

        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub ShowPopup()
            DroppedDown = True
        End Sub

        Public Sub ClosePopup()
            DroppedDown = False
        End Sub

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                SetHint(Me, _toolTip)
            End Set
        End Property

        ''' <summary>
        ''' SuperTip and ToolTipController are only stored on this combo box and never reach a
        ''' controller, unlike TextEdit above. In DevExpress, both drive the editor's hint.
        ''' </summary>
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipController As ToolTipController
        Public Property MenuManager As Object

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
    End Class

    Public Class ImageComboBoxEdit
        Inherits ComboBoxEdit

        Public Sub New()
            Me.New(New RepositoryItemImageComboBox())
        End Sub

        Friend Sub New(properties As RepositoryItemImageComboBox)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemImageComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemImageComboBox)
            End Get
        End Property
    End Class

    ''' <summary>A drop-down list of a data source's rows; the value is the chosen row's value member.</summary>
    Public Class LookUpEdit
        Inherits ComboBox

        Private ReadOnly _properties As RepositoryItemLookUpEdit

        Public Sub New()
            Me.New(New RepositoryItemLookUpEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemLookUpEdit)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            DropDownStyle = ComboBoxStyle.DropDownList
            OnPropertiesChanged(Me, EventArgs.Empty)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return _properties
            End Get
        End Property

        Private Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            MyBase.Enabled = _properties.Enabled
            If Not Object.ReferenceEquals(DataSource, _properties.DataSource) Then
                DisplayMember = _properties.DisplayMember
                ValueMember = _properties.ValueMember
                DataSource = _properties.DataSource
            End If
        End Sub

        <Browsable(False)>
        Public Property EditValue As Object
            Get
                If SelectedIndex < 0 Then Return Nothing
                If String.IsNullOrEmpty(ValueMember) Then Return SelectedItem
                Return SelectedValue
            End Get
            Set(value As Object)
                If IsNullValue(value) Then
                    SelectedIndex = -1
                ElseIf String.IsNullOrEmpty(ValueMember) Then
                    SelectedItem = value
                Else
                    SelectedValue = value
                End If
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' This look-up has only EditValueChanged and raises no EditValueChanging, so a change
        ''' cannot be cancelled. In DevExpress, a LookUpEdit raises a cancellable EditValueChanging
        ''' before its value changes, as its other editors do.
        ''' </summary>
        Public Event EditValueChanged As EventHandler
    End Class

    ''' <summary>
    ''' A colour chooser: a drop-down list of named colours, each drawn with a swatch. The value is
    ''' a Color; a colour not in the list is added to it when set.
    ''' </summary>
    Public Class ColorEdit
        Inherits ComboBox

        Private ReadOnly _properties As RepositoryItemColorEdit
        Private _editValue As Object = Color.Empty
        Private _setting As Boolean

        Public Sub New()
            Me.New(New RepositoryItemColorEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemColorEdit)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            DropDownStyle = ComboBoxStyle.DropDownList
            DrawMode = DrawMode.OwnerDrawFixed
            FillColors()
            Dim onClosed As ClosedEventHandler = Sub(s, e)
                                                     If s Is Me Then RaiseEvent Closed(Me, e)
                                                 End Sub
            Dim onDisplayText As CustomDisplayTextEventHandler = Sub(s, e) RaiseEvent CustomDisplayText(Me, e)
            AddHandler _properties.Closed, onClosed
            AddHandler _properties.CustomDisplayText, onDisplayText
            _properties.OnDisconnect(Me, Sub()
                                             RemoveHandler _properties.Closed, onClosed
                                             RemoveHandler _properties.CustomDisplayText, onDisplayText
                                         End Sub)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemColorEdit
            Get
                Return _properties
            End Get
        End Property

        Protected Overridable Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            MyBase.Enabled = _properties.Enabled
            ApplyAppearance(Me, _properties.Appearance)
        End Sub

        Protected Overridable Sub FillColors()
            Items.Clear()
            For Each k As KnownColor In [Enum].GetValues(GetType(KnownColor))
                Dim c As Color = Color.FromKnownColor(k)
                If c.IsSystemColor AndAlso Not _properties.ShowSystemColors Then Continue For
                If Not c.IsSystemColor AndAlso Not _properties.ShowWebColors Then Continue For
                Items.Add(c)
            Next
        End Sub

        ''' <summary>The chosen Color (or its ARGB number when StoreColorAsInteger is set).</summary>
        <Browsable(False)>
        Public Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                If Object.Equals(value, _editValue) Then Return
                Dim e As New ChangingEventArgs(_editValue, value)
                RaiseEvent EditValueChanging(Me, e)
                _properties.RaiseEditValueChanging(Me, e)
                If e.Cancel Then Return
                _editValue = e.NewValue
                _setting = True
                Try
                    SelectColor(Color)
                Finally
                    _setting = False
                End Try
                OnEditValueChanged()
            End Set
        End Property

        <Browsable(False)>
        Public Property Color As Color
            Get
                If TypeOf _editValue Is Color Then Return DirectCast(_editValue, Color)
                If TypeOf _editValue Is Integer Then Return Color.FromArgb(CInt(_editValue))
                Return Color.Empty
            End Get
            Set(value As Color)
                EditValue = If(_properties.StoreColorAsInteger, CObj(value.ToArgb()), CObj(value))
            End Set
        End Property

        Private Sub SelectColor(c As Color)
            If c.IsEmpty Then
                SelectedIndex = -1
                Return
            End If
            For i As Integer = 0 To Items.Count - 1
                If TypeOf Items(i) Is Color AndAlso DirectCast(Items(i), Color).ToArgb() = c.ToArgb() AndAlso DirectCast(Items(i), Color).Name = c.Name Then
                    SelectedIndex = i
                    Return
                End If
            Next
            Items.Insert(0, c)
            SelectedIndex = 0
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _setting OrElse SelectedIndex < 0 Then Return
            OnItemChosen(Items(SelectedIndex))
        End Sub

        ''' <summary>A list item was chosen by the user.</summary>
        Friend Overridable Sub OnItemChosen(item As Object)
            If TypeOf item Is Color Then Color = DirectCast(item, Color)
        End Sub

        Protected Overridable Sub OnEditValueChanged()
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim item As Object = Items(e.Index)
                Dim box As New Rectangle(e.Bounds.Left + 2, e.Bounds.Top + 2, 20, e.Bounds.Height - 4)
                If TypeOf item Is Color Then
                    Using b As New SolidBrush(DirectCast(item, Color))
                        e.Graphics.FillRectangle(b, box)
                    End Using
                    e.Graphics.DrawRectangle(Pens.Gray, box)
                End If
                Dim text As String = If(TypeOf item Is Color, _properties.GetDisplayText(item), Convert.ToString(item))
                Using b As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(text, e.Font, b, e.Bounds.Left + 26, e.Bounds.Top + 1)
                End Using
            End If
            e.DrawFocusRectangle()
        End Sub

        Protected Overrides Sub OnDropDown(e As EventArgs)
            If Not _properties.RaiseQueryPopUp(Me) Then
                BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
                Return
            End If
            MyBase.OnDropDown(e)
            _properties.RaisePopup(Me)
        End Sub

        Protected Overrides Sub OnDropDownClosed(e As EventArgs)
            MyBase.OnDropDownClosed(e)
            _properties.RaiseClosed(Me, PopupCloseMode.Normal)
        End Sub

        Public Sub ShowPopup()
            DroppedDown = True
        End Sub

        Public Sub ClosePopup()
            DroppedDown = False
        End Sub

        Private _superTip As SuperToolTip
        Private _toolTipController As ToolTipController

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                SetControllerHint(_toolTipController, Me, Nothing, value)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                _toolTipController = value
                SetControllerHint(value, Me, Nothing, _superTip)
            End Set
        End Property

        Public Property MenuManager As Object

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event CustomDisplayText As CustomDisplayTextEventHandler
        Public Event Closed As ClosedEventHandler
    End Class

    ''' <summary>A colour chooser that also offers the automatic colour and a "More colours" dialog.</summary>
    Public Class ColorPickEdit
        Inherits ColorEdit

        Private Const MoreColors As String = "More Colors..."
        Private Const Automatic As String = "Automatic"

        Public Sub New()
            Me.New(New RepositoryItemColorPickEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemColorPickEdit)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemColorPickEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemColorPickEdit)
            End Get
        End Property

        Protected Overrides Sub FillColors()
            MyBase.FillColors()
            Items.Insert(0, Automatic)
            Items.Add(MoreColors)
        End Sub

        Friend Overrides Sub OnItemChosen(item As Object)
            If Object.Equals(item, Automatic) Then
                Color = Properties.AutomaticColor
            ElseIf Object.Equals(item, MoreColors) Then
                Using dlg As New ColorDialog()
                    dlg.Color = Color
                    dlg.FullOpen = True
                    If dlg.ShowDialog(Me) = DialogResult.OK Then Color = dlg.Color Else Color = Color
                End Using
            Else
                MyBase.OnItemChosen(item)
            End If
        End Sub
    End Class

    ' ---- Check editors --------------------------------------------------------------------

    ''' <summary>A check box whose caption and images are kept in its Properties.</summary>
    Public Class CheckEdit
        Inherits CheckBox

        Private ReadOnly _properties As RepositoryItemCheckEdit
        Private _toolTip As String = ""
        Private _superTip As SuperToolTip
        Private _toolTipController As ToolTipController
        Private _syncingText As Boolean

        Public Sub New()
            Me.New(New RepositoryItemCheckEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemCheckEdit)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            
            OnPropertiesChanged(Me, EventArgs.Empty)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return _properties
            End Get
        End Property

        Protected Overridable Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            AutoCheck = Not _properties.ReadOnly
            MyBase.Enabled = _properties.Enabled
            ThreeState = _properties.AllowGrayed
            If _properties.GlyphAlignment <> HorzAlignment.Default Then CheckAlign = ToContentAlignment(_properties.GlyphAlignment)
            If _properties.ContentAlignment <> HorzAlignment.Default Then TextAlign = ToContentAlignment(_properties.ContentAlignment)
            ApplyAppearance(Me, _properties.Appearance)
            SyncText()
            Invalidate()
        End Sub

        ''' <summary>Shows the caption (a toggle switch shows its on or off text).</summary>
        Friend Overridable Sub SyncText()
            _syncingText = True
            Try
                MyBase.Text = _properties.Caption
            Finally
                _syncingText = False
            End Try
        End Sub

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If Not _syncingText AndAlso Not TypeOf Me Is ToggleSwitch Then _properties.Caption = MyBase.Text
            MyBase.OnTextChanged(e)
        End Sub

        <Browsable(False)>
        Public Overridable Property EditValue As Object
            Get
                Select Case CheckState
                    Case CheckState.Checked : Return _properties.ValueChecked
                    Case CheckState.Unchecked : Return _properties.ValueUnchecked
                    Case Else : Return _properties.ValueGrayed
                End Select
            End Get
            Set(value As Object)
                CheckState = _properties.StateOf(value)
            End Set
        End Property

        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            _properties.RaiseCheckedChanged(Me)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            ' Ask the EditValueChanging handlers before the click changes the state.
            If AutoCheck Then
                Dim nextState As CheckState
                Select Case CheckState
                    Case CheckState.Unchecked : nextState = CheckState.Checked
                    Case CheckState.Checked : nextState = If(ThreeState, CheckState.Indeterminate, CheckState.Unchecked)
                    Case Else : nextState = CheckState.Unchecked
                End Select
                Dim oldValue As Object = EditValue
                Dim newValue As Object = If(nextState = CheckState.Checked, _properties.ValueChecked, If(nextState = CheckState.Unchecked, _properties.ValueUnchecked, _properties.ValueGrayed))
                Dim args As New ChangingEventArgs(oldValue, newValue)
                RaiseEvent EditValueChanging(Me, args)
                _properties.RaiseEditValueChanging(Me, args)
                If args.Cancel Then
                    AutoCheck = False
                    Try
                        MyBase.OnClick(e)
                    Finally
                        AutoCheck = True
                    End Try
                    Return
                End If
            End If
            MyBase.OnClick(e)
        End Sub

        ''' <summary>With the Custom style and images, draws the state's image in place of the box.</summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim img As Image = Nothing
            If _properties.CheckBoxOptions.Style = CheckBoxStyle.Custom Then img = _properties.ImageOptions.ImageFor(CheckState)
            If img Is Nothing Then
                MyBase.OnPaint(e)
                Return
            End If
            e.Graphics.Clear(If(Parent IsNot Nothing AndAlso BackColor = Color.Transparent, Parent.BackColor, BackColor))
            Dim y As Integer = Math.Max(0, (Height - img.Height) \ 2)
            Dim x As Integer = If(CheckAlign = ContentAlignment.MiddleCenter, Math.Max(0, (Width - img.Width) \ 2), 0)
            e.Graphics.DrawImage(img, x, y, img.Width, img.Height)
            If Text <> "" AndAlso CheckAlign <> ContentAlignment.MiddleCenter Then
                TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(img.Width + 3, 0, Width - img.Width - 3, Height), If(Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            If Focused AndAlso ShowFocusCues Then ControlPaint.DrawFocusRectangle(e.Graphics, ClientRectangle)
        End Sub

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                SetHint(Me, _toolTip)
            End Set
        End Property

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                SetControllerHint(_toolTipController, Me, Nothing, value)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                _toolTipController = value
                SetControllerHint(value, Me, _toolTip, _superTip)
            End Set
        End Property

        Public Property MenuManager As Object

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
    End Class

    ''' <summary>An on/off switch: a check box that shows the on or off text and raises Toggled.</summary>
    Public Class ToggleSwitch
        Inherits CheckEdit

        Public Sub New()
            Me.New(New RepositoryItemToggleSwitch())
        End Sub

        Friend Sub New(properties As RepositoryItemToggleSwitch)
            MyBase.New(properties)
            Appearance = Appearance.Button
            TextAlign = ContentAlignment.MiddleCenter
            AddHandler CheckedChanged, Sub(s, e)
                                           SyncText()
                                           RaiseEvent Toggled(Me, EventArgs.Empty)
                                       End Sub
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemToggleSwitch
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemToggleSwitch)
            End Get
        End Property

        Friend Overrides Sub SyncText()
            Dim p As RepositoryItemToggleSwitch = Properties
            If p Is Nothing Then Return
            MyBase.Text = If(Not p.ShowText, "", If(Checked, p.OnText, p.OffText))
        End Sub

        <Browsable(False)>
        Public Property IsOn As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property

        Public Sub Toggle()
            IsOn = Not IsOn
        End Sub

        Public Event Toggled As EventHandler
    End Class

    ' ---- Track bars, progress, pictures ----------------------------------------------------

    ''' <summary>A track bar whose range and steps are kept in its Properties.</summary>
    Public Class TrackBarControl
        Inherits TrackBar
        Implements ISupportInitialize

        Private ReadOnly _properties As RepositoryItemTrackBar
        Private _syncing As Boolean
        Private _lastValue As Integer
        Private _superTip As SuperToolTip
        Private _toolTipController As ToolTipController
        Private _valueHint As ToolTip

        Public Sub New()
            Me.New(New RepositoryItemTrackBar())
        End Sub

        Friend Sub New(properties As RepositoryItemTrackBar)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            
            OnPropertiesChanged(Me, EventArgs.Empty)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemTrackBar
            Get
                Return _properties
            End Get
        End Property

        Protected Overridable Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            _syncing = True
            Try
                Dim min As Integer = _properties.Minimum, max As Integer = Math.Max(_properties.Minimum, _properties.Maximum)
                SetRange(min, max)
                If MyBase.Value < min Then MyBase.Value = min
                If MyBase.Value > max Then MyBase.Value = max
                MyBase.SmallChange = Math.Max(0, _properties.SmallChange)
                MyBase.LargeChange = Math.Max(0, _properties.LargeChange)
                MyBase.TickFrequency = Math.Max(1, _properties.TickFrequency)
                MyBase.TickStyle = _properties.TickStyle
                MyBase.Orientation = _properties.Orientation
                MyBase.AutoSize = _properties.AutoSize
                MyBase.Enabled = _properties.Enabled
                ApplyAppearance(Me, _properties.Appearance)
                _lastValue = MyBase.Value
            Finally
                _syncing = False
            End Try
        End Sub

        <Browsable(False)>
        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                If IsNullValue(value) Then Return
                Me.Value = Convert.ToInt32(value)
            End Set
        End Property

        ''' <summary>The position, held within Minimum and Maximum (kept aside while the designer initializes).</summary>
        Public Shadows Property Value As Integer
            Get
                If _initializing AndAlso _pendingValue.HasValue Then Return _pendingValue.Value
                Return MyBase.Value
            End Get
            Set(value As Integer)
                If _initializing Then
                    _pendingValue = value
                    Return
                End If
                MyBase.Value = Math.Max(Minimum, Math.Min(Maximum, value))
            End Set
        End Property

        Private _initializing As Boolean
        Private _pendingValue As Integer?

        Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
            MyBase.BeginInit()
        End Sub

        Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
            MyBase.EndInit()
            _initializing = False
            If _pendingValue.HasValue Then
                Value = _pendingValue.Value
                _pendingValue = Nothing
            End If
        End Sub

        Public Property [ReadOnly] As Boolean
            Get
                Return _properties.ReadOnly
            End Get
            Set(value As Boolean)
                _properties.ReadOnly = value
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            If _syncing Then
                MyBase.OnValueChanged(e)
                Return
            End If
            If _properties.ReadOnly AndAlso MyBase.Value <> _lastValue Then
                ' A read-only bar keeps its value against the user.
                _syncing = True
                MyBase.Value = _lastValue
                _syncing = False
                Return
            End If
            Dim args As New ChangingEventArgs(_lastValue, MyBase.Value)
            RaiseEvent EditValueChanging(Me, args)
            _properties.RaiseEditValueChanging(Me, args)
            If args.Cancel Then
                _syncing = True
                MyBase.Value = _lastValue
                _syncing = False
                Return
            End If
            _lastValue = MyBase.Value
            MyBase.OnValueChanged(e)
            _properties.RaiseValueChanged(Me)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>While the user drags, shows the value (or the text a handler gives) as a hint.</summary>
        Protected Overrides Sub OnScroll(e As EventArgs)
            MyBase.OnScroll(e)
            If Not _properties.ShowValueToolTip Then Return
            Dim args As New ToolTipControllerShowEventArgs()
            args.ToolTip = Value.ToString()
            args.SelectedControl = Me
            Dim e2 As New TrackBarValueToolTipEventArgs(args)
            RaiseEvent BeforeShowValueToolTip(Me, e2)
            _properties.RaiseBeforeShowValueToolTip(Me, e2)
            If _valueHint Is Nothing Then _valueHint = New ToolTip()
            Dim p As Point = PointToClient(Cursor.Position)
            _valueHint.Show(args.ToolTip, Me, p.X, -20, 1500)
        End Sub

        Public Property SuperTip As SuperToolTip
            Get
                Return _superTip
            End Get
            Set(value As SuperToolTip)
                _superTip = value
                SetControllerHint(_toolTipController, Me, Nothing, value)
            End Set
        End Property

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                _toolTipController = value
                SetControllerHint(value, Me, Nothing, _superTip)
            End Set
        End Property

        Public Property MenuManager As Object

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event BeforeShowValueToolTip As TrackBarValueToolTipEventHandler
    End Class

    ''' <summary>A zoom track bar: a track bar whose ends step the value down and up.</summary>
    Public Class ZoomTrackBarControl
        Inherits TrackBarControl

        Public Sub New()
            Me.New(New RepositoryItemZoomTrackBar())
        End Sub

        ''' <summary>
        ''' Nothing is added to TrackBarControl here: no minus or plus buttons are shown at the
        ''' ends. A DevExpress ZoomTrackBarControl has such buttons, which step the value down and
        ''' up.
        ''' </summary>
        Friend Sub New(properties As RepositoryItemZoomTrackBar)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemZoomTrackBar
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemZoomTrackBar)
            End Get
        End Property
    End Class

    ''' <summary>A progress bar; Position is its value.</summary>
    Public Class ProgressBarControl
        Inherits ProgressBar

        Private ReadOnly _properties As RepositoryItemProgressBar

        Public Sub New()
            Me.New(New RepositoryItemProgressBar())
        End Sub

        Friend Sub New(properties As RepositoryItemProgressBar)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, AddressOf OnPropertiesChanged)
            
            OnPropertiesChanged(Me, EventArgs.Empty)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return _properties
            End Get
        End Property

        Private Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            Minimum = _properties.Minimum
            Maximum = Math.Max(_properties.Minimum, _properties.Maximum)
            ' Only one colour is used, EndColor before StartColor, as the bar's ForeColor.
            ' DevExpress can paint a progress bar as a blend from StartColor to EndColor.
            If Not _properties.EndColor.IsEmpty Then
                ForeColor = _properties.EndColor
            ElseIf Not _properties.StartColor.IsEmpty Then
                ForeColor = _properties.StartColor
            End If
            Dim marquee As RepositoryItemMarqueeProgressBar = TryCast(_properties, RepositoryItemMarqueeProgressBar)
            If marquee IsNot Nothing Then Style = If(marquee.Paused, ProgressBarStyle.Blocks, ProgressBarStyle.Marquee)
        End Sub

        Public Property Position As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, value))
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        <Browsable(False)>
        Public Property EditValue As Object
            Get
                Return Position
            End Get
            Set(value As Object)
                If Not IsNullValue(value) Then Position = Convert.ToInt32(value)
            End Set
        End Property

        Public Event EditValueChanged As EventHandler
    End Class

    ''' <summary>A picture box whose value is its image.</summary>
    Public Class PictureEdit
        Inherits PictureBox

        Private ReadOnly _properties As RepositoryItemPictureEdit

        Public Sub New()
            Me.New(New RepositoryItemPictureEdit())
        End Sub

        Friend Sub New(properties As RepositoryItemPictureEdit)
            _properties = properties
            _properties.OwnerEdit = Me
            _properties.Connect(Me, Sub(s, e) SizeMode = _properties.SizeMode)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItemPictureEdit
            Get
                Return _properties
            End Get
        End Property

        <Browsable(False)>
        Public Property EditValue As Object
            Get
                Return Image
            End Get
            Set(value As Object)
                ' Only an Image is kept. Any other value, such as a byte array of picture data,
                ' clears the picture in this stub, whereas a DevExpress PictureEdit also accepts a
                ' byte array as its EditValue.
                Image = TryCast(value, Image)
            End Set
        End Property

        Public Shadows Property Image As Image
            Get
                Return MyBase.Image
            End Get
            Set(value As Image)
                MyBase.Image = value
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                _properties.RaiseEditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Event EditValueChanged As EventHandler
    End Class

End Namespace
