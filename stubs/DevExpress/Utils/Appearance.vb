' Stand-in for the appearance classes of DevExpress.Utils: AppearanceObject (colours, font,
' image and text options of a painted element), its Options flags and TextOptions.

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevExpress.Utils

    ''' <summary>Which settings of an appearance are in force.</summary>
    Public Class AppearanceOptions
        Public Event Changed As EventHandler
        Private _useBackColor, _useForeColor, _useBorderColor, _useFont, _useImage, _useTextOptions As Boolean

        Private Sub SetFlag(ByRef field As Boolean, value As Boolean)
            If field = value Then Return
            field = value
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property UseBackColor As Boolean
            Get
                Return _useBackColor
            End Get
            Set(value As Boolean)
                SetFlag(_useBackColor, value)
            End Set
        End Property
        Public Property UseForeColor As Boolean
            Get
                Return _useForeColor
            End Get
            Set(value As Boolean)
                SetFlag(_useForeColor, value)
            End Set
        End Property
        Public Property UseBorderColor As Boolean
            Get
                Return _useBorderColor
            End Get
            Set(value As Boolean)
                SetFlag(_useBorderColor, value)
            End Set
        End Property
        Public Property UseFont As Boolean
            Get
                Return _useFont
            End Get
            Set(value As Boolean)
                SetFlag(_useFont, value)
            End Set
        End Property
        Public Property UseImage As Boolean
            Get
                Return _useImage
            End Get
            Set(value As Boolean)
                SetFlag(_useImage, value)
            End Set
        End Property
        Public Property UseTextOptions As Boolean
            Get
                Return _useTextOptions
            End Get
            Set(value As Boolean)
                SetFlag(_useTextOptions, value)
            End Set
        End Property

        Public Sub Assign(source As AppearanceOptions)
            If source Is Nothing Then Return
            _useBackColor = source.UseBackColor : _useForeColor = source.UseForeColor
            _useBorderColor = source.UseBorderColor : _useFont = source.UseFont
            _useImage = source.UseImage : _useTextOptions = source.UseTextOptions
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Reset()
            Assign(New AppearanceOptions())
        End Sub
    End Class

    ''' <summary>Alignment, wrapping and trimming of an appearance's text.</summary>
    Public Class TextOptions
        Public Event Changed As EventHandler
        Private _h As HorzAlignment, _v As VertAlignment, _wrap As WordWrap, _trim As Trimming, _prefix As HKeyPrefix

        Public Property HAlignment As HorzAlignment
            Get
                Return _h
            End Get
            Set(value As HorzAlignment)
                _h = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property VAlignment As VertAlignment
            Get
                Return _v
            End Get
            Set(value As VertAlignment)
                _v = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property WordWrap As WordWrap
            Get
                Return _wrap
            End Get
            Set(value As WordWrap)
                _wrap = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Trimming As Trimming
            Get
                Return _trim
            End Get
            Set(value As Trimming)
                _trim = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property HotkeyPrefix As HKeyPrefix
            Get
                Return _prefix
            End Get
            Set(value As HKeyPrefix)
                _prefix = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub Assign(source As TextOptions)
            If source Is Nothing Then Return
            _h = source.HAlignment : _v = source.VAlignment : _wrap = source.WordWrap
            _trim = source.Trimming : _prefix = source.HotkeyPrefix
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Sub Reset()
            Assign(New TextOptions())
        End Sub

        ''' <summary>A StringFormat that draws text as these options say.</summary>
        Public Function GetStringFormat() As StringFormat
            Dim sf As New StringFormat()
            Select Case _h
                Case HorzAlignment.Center : sf.Alignment = StringAlignment.Center
                Case HorzAlignment.Far : sf.Alignment = StringAlignment.Far
                Case Else : sf.Alignment = StringAlignment.Near
            End Select
            Select Case _v
                Case VertAlignment.Top : sf.LineAlignment = StringAlignment.Near
                Case VertAlignment.Bottom : sf.LineAlignment = StringAlignment.Far
                Case Else : sf.LineAlignment = StringAlignment.Center
            End Select
            If _wrap <> WordWrap.Wrap Then sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoWrap
            Select Case _trim
                Case Trimming.None : sf.Trimming = StringTrimming.None
                Case Trimming.Word : sf.Trimming = StringTrimming.Word
                Case Trimming.EllipsisCharacter : sf.Trimming = StringTrimming.EllipsisCharacter
                Case Trimming.EllipsisWord : sf.Trimming = StringTrimming.EllipsisWord
                Case Trimming.EllipsisPath : sf.Trimming = StringTrimming.EllipsisPath
                Case Else : sf.Trimming = StringTrimming.Character
            End Select
            Select Case _prefix
                Case HKeyPrefix.Show : sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show
                Case HKeyPrefix.Hide : sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Hide
                Case Else : sf.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None
            End Select
            Return sf
        End Function
    End Class

    ''' <summary>Colours, font, image and text options used to paint one element.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class AppearanceObject
        Implements ICloneable

        Private Shared _defaultFont As Font = SystemFonts.DefaultFont

        ''' <summary>The font that appearances use unless their own font is set.</summary>
        Public Shared Property DefaultFont As Font
            Get
                Return _defaultFont
            End Get
            Set(value As Font)
                If value IsNot Nothing Then _defaultFont = value
            End Set
        End Property

        ''' <summary>Raised when any setting changes, so that the owner can repaint.</summary>
        Public Event Changed As EventHandler

        Private ReadOnly _options As New AppearanceOptions()
        Private ReadOnly _textOptions As New TextOptions()
        Private _backColor, _backColor2, _foreColor, _borderColor As Color
        Private _font As Font
        Private _fontStyleDelta As FontStyle
        Private _fontSizeDelta As Integer
        Private _gradientMode As LinearGradientMode = LinearGradientMode.Horizontal
        Private _image As Image

        Public Sub New()
            AddHandler _options.Changed, AddressOf OnPartChanged
            AddHandler _textOptions.Changed, AddressOf OnPartChanged
        End Sub

        Private Sub OnPartChanged(sender As Object, e As EventArgs)
            OnChanged()
        End Sub

        Protected Overridable Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public ReadOnly Property Options As AppearanceOptions
            Get
                Return _options
            End Get
        End Property

        Public ReadOnly Property TextOptions As TextOptions
            Get
                Return _textOptions
            End Get
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                _options.UseBackColor = Not value.IsEmpty
                OnChanged()
            End Set
        End Property

        Public Property BackColor2 As Color
            Get
                Return _backColor2
            End Get
            Set(value As Color)
                _backColor2 = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                _options.UseForeColor = Not value.IsEmpty
                OnChanged()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                _borderColor = value
                _options.UseBorderColor = Not value.IsEmpty
                OnChanged()
            End Set
        End Property

        ''' <summary>The font, with FontStyleDelta and FontSizeDelta applied.</summary>
        Public Property Font As Font
            Get
                Dim f As Font = If(_font, _defaultFont)
                If _fontStyleDelta = FontStyle.Regular AndAlso _fontSizeDelta = 0 Then Return f
                Return New Font(f.FontFamily, Math.Max(1.0F, f.Size + _fontSizeDelta), f.Style Or _fontStyleDelta, f.Unit)
            End Get
            Set(value As Font)
                _font = value
                _options.UseFont = value IsNot Nothing
                OnChanged()
            End Set
        End Property

        Public Property FontStyleDelta As FontStyle
            Get
                Return _fontStyleDelta
            End Get
            Set(value As FontStyle)
                _fontStyleDelta = value
                OnChanged()
            End Set
        End Property

        Public Property FontSizeDelta As Integer
            Get
                Return _fontSizeDelta
            End Get
            Set(value As Integer)
                _fontSizeDelta = value
                OnChanged()
            End Set
        End Property

        Public Property GradientMode As LinearGradientMode
            Get
                Return _gradientMode
            End Get
            Set(value As LinearGradientMode)
                _gradientMode = value
                OnChanged()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                _options.UseImage = value IsNot Nothing
                OnChanged()
            End Set
        End Property

        ''' <summary>Copies every setting of another appearance.</summary>
        Public Overridable Sub Assign(source As AppearanceObject)
            If source Is Nothing Then Return
            _backColor = source._backColor : _backColor2 = source._backColor2
            _foreColor = source._foreColor : _borderColor = source._borderColor
            _font = source._font : _fontStyleDelta = source._fontStyleDelta : _fontSizeDelta = source._fontSizeDelta
            _gradientMode = source._gradientMode : _image = source._image
            _options.Assign(source._options)
            _textOptions.Assign(source._textOptions)
            OnChanged()
        End Sub

        ''' <summary>Returns every setting to its default.</summary>
        Public Overridable Sub Reset()
            Assign(New AppearanceObject())
        End Sub

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim copy As AppearanceObject = DirectCast(Activator.CreateInstance(Me.GetType()), AppearanceObject)
            copy.Assign(Me)
            Return copy
        End Function

        ''' <summary>Fills a rectangle with the back colour (a gradient when BackColor2 is set).</summary>
        Public Sub FillRectangle(g As Graphics, bounds As Rectangle)
            ' This method takes a plain Graphics and draws with GDI+ brushes. The DevExpress
            ' FillRectangle draws through a GraphicsCache instead.
            If bounds.Width <= 0 OrElse bounds.Height <= 0 OrElse _backColor.IsEmpty Then Return
            If _backColor2.IsEmpty Then
                Using b As New SolidBrush(_backColor)
                    g.FillRectangle(b, bounds)
                End Using
            Else
                Using b As New LinearGradientBrush(bounds, _backColor, _backColor2, _gradientMode)
                    g.FillRectangle(b, bounds)
                End Using
            End If
        End Sub

        ''' <summary>Draws text in the bounds with this appearance's font, colour and text options.</summary>
        Public Sub DrawString(g As Graphics, text As String, bounds As Rectangle)
            ' Like FillRectangle, this takes a plain Graphics and draws with GDI+. The DevExpress
            ' DrawString takes a GraphicsCache.
            Using sf As StringFormat = _textOptions.GetStringFormat(), b As New SolidBrush(If(_foreColor.IsEmpty, SystemColors.ControlText, _foreColor))
                g.DrawString(text, Font, b, bounds, sf)
            End Using
        End Sub
    End Class

    ''' <summary>An appearance that designers store in the form's code.</summary>
    Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class

End Namespace
