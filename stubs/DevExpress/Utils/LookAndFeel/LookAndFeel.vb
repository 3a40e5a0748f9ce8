' Stand-in for DevExpress.LookAndFeel.UserLookAndFeel (the style and skin settings of a control,
' falling back to the application-wide Default) and for DevExpress.Skins (the skin manager with
' the skins the program names, their colours and properties) and DevExpress.UserSkins.

Imports System.Reflection

Namespace DevExpress.Skins

    ''' <summary>Something that names the skin to paint with.</summary>
    Public Interface ISkinProvider
        ReadOnly Property SkinName As String
    End Interface

    Public Enum SkinProductId
        Common = 0
        Editors = 1
        Bars = 2
        Tab = 3
        Docking = 4
        Grid = 5
        NavBar = 6
        Ribbon = 7
        Charts = 8
    End Enum

    ''' <summary>Names of tab skin properties.</summary>
    Public NotInheritable Class TabSkinProperties
        Private Sub New()
        End Sub
        Public Const RowIndentNear As String = "RowIndentNear"
        Public Const RowIndentFar As String = "RowIndentFar"
        Public Const SelectedHeaderUpIncrement As String = "SelectedHeaderUpIncrement"
    End Class

    ''' <summary>The named colours of a skin.</summary>
    Public Class SkinColors
        Private ReadOnly _colors As New Dictionary(Of String, Color)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(name As String) As Color
            Get
                Return GetColor(name)
            End Get
            Set(value As Color)
                _colors(name) = value
            End Set
        End Property

        Public Function GetColor(name As String) As Color
            Dim c As Color
            If name IsNot Nothing AndAlso _colors.TryGetValue(name, c) Then Return c
            Return Color.Empty
        End Function

        Public Function GetColor(name As String, defaultColor As Color) As Color
            Dim c As Color = GetColor(name)
            Return If(c.IsEmpty, defaultColor, c)
        End Function
    End Class

    ''' <summary>One part (product) of a skin: its colours and free properties.</summary>
    Public Class Skin
        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Colors As New SkinColors()
        Private ReadOnly _properties As New Dictionary(Of Object, Object)

        Public Property Properties(key As Object) As Object
            Get
                Dim v As Object = Nothing
                _properties.TryGetValue(key, v)
                Return v
            End Get
            Set(value As Object)
                _properties(key) = value
            End Set
        End Property

        Public Function GetInteger(key As Object, defaultValue As Integer) As Integer
            Dim v As Object = Properties(key)
            Return If(v Is Nothing, defaultValue, Convert.ToInt32(v))
        End Function
    End Class

    ''' <summary>A registered skin: its name and its parts per product.</summary>
    Public Class SkinContainer
        Private ReadOnly _parts As New Dictionary(Of SkinProductId, Skin)
        Private ReadOnly _palette As Dictionary(Of String, Color)

        Public Sub New(skinName As String, palette As Dictionary(Of String, Color))
            Me.SkinName = skinName
            _palette = palette
        End Sub

        Public ReadOnly Property SkinName As String

        ''' <summary>
        ''' This stub gives every product the same set of colours: it copies the skin's palette into
        ''' a new part the first time that product is asked for. In the library, each product part
        ''' has its own elements.
        ''' </summary>
        Public Function GetSkin(product As SkinProductId) As Skin
            Dim s As Skin = Nothing
            If Not _parts.TryGetValue(product, s) Then
                s = New Skin(SkinName)
                For Each kv In _palette
                    s.Colors(kv.Key) = kv.Value
                Next
                _parts(product) = s
            End If
            Return s
        End Function

        Public Overrides Function ToString() As String
            Return SkinName
        End Function
    End Class

    Public Class SkinContainerCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, SkinContainer)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(item As SkinContainer) As String
            Return item.SkinName
        End Function
    End Class

    ''' <summary>Knows every skin by name.</summary>
    Public Class SkinManager
        Private Shared _default As SkinManager

        Public Shared ReadOnly Property [Default] As SkinManager
            Get
                If _default Is Nothing Then _default = New SkinManager()
                Return _default
            End Get
        End Property

        Public ReadOnly Property Skins As New SkinContainerCollection()
        Private ReadOnly _registered As New HashSet(Of Assembly)

        ''' <summary>
        ''' Unlike the library, whose skins carry images and many skin elements, this stub makes
        ''' each built-in skin from eight hex colours alone, with Info, InfoText and DisabledText
        ''' taken from the Windows system colours.
        ''' </summary>
        Private Sub New()
            ' Light skins: window, text, control, hot-track and selection colours.
            AddSkin("DevExpress Style", "#FFFFFF", "#202020", "#F0F0F0", "#202020", "#C9DEF5", "#202020", "#5A7EDC", "#FFFFFF")
            AddSkin("Office 2013", "#FFFFFF", "#444444", "#FFFFFF", "#444444", "#D5E1F2", "#262626", "#217346", "#FFFFFF")
            AddSkin("Office 2019 Colorful", "#FFFFFF", "#262626", "#F3F3F3", "#262626", "#C5C5C5", "#262626", "#2B579A", "#FFFFFF")
            AddSkin("Office 2019 White", "#FFFFFF", "#262626", "#FFFFFF", "#262626", "#E1E1E1", "#262626", "#2B579A", "#FFFFFF")
            AddSkin("Office 2010 Blue", "#FFFFFF", "#1E395B", "#CFDDEE", "#1E395B", "#FFE38A", "#1E395B", "#FFD35A", "#1E395B")
            AddSkin("Office 2010 Black", "#FFFFFF", "#000000", "#6F6F6F", "#FFFFFF", "#FFE38A", "#000000", "#FFD35A", "#000000")
            AddSkin("Office 2010 Silver", "#FFFFFF", "#3B3B3B", "#E9EDF1", "#3B3B3B", "#FFE38A", "#3B3B3B", "#FFD35A", "#3B3B3B")
            AddSkin("The Bezier", "#FFFFFF", "#1F1F1F", "#EDEDED", "#1F1F1F", "#D2D2D2", "#1F1F1F", "#4A6B8A", "#FFFFFF")
            AddSkin("VS2010", "#FFFFFF", "#000000", "#DBE0EC", "#000000", "#FFF29D", "#000000", "#3399FF", "#FFFFFF")
            AddSkin("Visual Studio 2013 Light", "#FFFFFF", "#1E1E1E", "#EEEEF2", "#1E1E1E", "#C9DEF5", "#1E1E1E", "#3399FF", "#FFFFFF")
            ' Skins that ship in this library's own user-skin classes.
            RegisterAssembly(GetType(SkinManager).Assembly)
        End Sub

        Private Sub AddSkin(name As String, window As String, windowText As String, control As String, controlText As String,
                            hottrack As String, hottrackText As String, highlight As String, highlightText As String)
            If Skins.Contains(name) Then Return
            Dim p As New Dictionary(Of String, Color)(StringComparer.OrdinalIgnoreCase)
            p("Window") = ColorTranslator.FromHtml(window)
            p("WindowText") = ColorTranslator.FromHtml(windowText)
            p("Control") = ColorTranslator.FromHtml(control)
            p("ControlText") = ColorTranslator.FromHtml(controlText)
            p("Hottrack") = ColorTranslator.FromHtml(hottrack)
            p("HottrackText") = ColorTranslator.FromHtml(hottrackText)
            p("Highlight") = ColorTranslator.FromHtml(highlight)
            p("HighlightText") = ColorTranslator.FromHtml(highlightText)
            p("Info") = SystemColors.Info
            p("InfoText") = SystemColors.InfoText
            p("DisabledText") = SystemColors.GrayText
            Skins.Add(New SkinContainer(name, p))
        End Sub

        ''' <summary>Adds the skins of an assembly: each public type of DevExpress.UserSkins that
        ''' has a Palette field (window, text, control, text, hot-track, text, selection, text).</summary>
        Public Sub RegisterAssembly(asm As Assembly)
            ' Unlike the library, which loads skins packed as resources in skin assemblies, this
            ' stub takes a skin only from a public type in DevExpress.UserSkins. That type needs a
            ' public static Palette string array with at least eight HTML colours, and the skin is
            ' named after the type. Any other type is skipped without notice.
            If asm Is Nothing OrElse Not _registered.Add(asm) Then Return
            For Each t As Type In asm.GetTypes()
                If t.IsPublic AndAlso t.Namespace = "DevExpress.UserSkins" Then
                    Dim f As FieldInfo = t.GetField("Palette", BindingFlags.Public Or BindingFlags.Static)
                    Dim pal As String() = If(f Is Nothing, Nothing, TryCast(f.GetValue(Nothing), String()))
                    If pal IsNot Nothing AndAlso pal.Length >= 8 Then
                        AddSkin(t.Name, pal(0), pal(1), pal(2), pal(3), pal(4), pal(5), pal(6), pal(7))
                    End If
                End If
            Next
        End Sub

        Public Function GetSkin(product As SkinProductId, skinName As String) As Skin
            If Skins.Contains(skinName) Then Return Skins(skinName).GetSkin(product)
            Return Skins("DevExpress Style").GetSkin(product)
        End Function

        Public Function GetSkin(product As SkinProductId, provider As ISkinProvider) As Skin
            Return GetSkin(product, If(provider Is Nothing, Nothing, provider.SkinName))
        End Function
    End Class

    Public NotInheritable Class CommonSkins
        Private Sub New()
        End Sub
        Public Shared Function GetSkin(provider As ISkinProvider) As Skin
            Return SkinManager.Default.GetSkin(SkinProductId.Common, provider)
        End Function
    End Class

End Namespace

Namespace DevExpress.UserSkins

    ''' <summary>The program's own skin, registered under the name "AFT".</summary>
    Public Class AFT
        Public Shared ReadOnly Palette As String() = {"#FFFFFF", "#262626", "#F3F3F3", "#262626", "#CCE4F7", "#262626", "#0063B1", "#FFFFFF"}
    End Class

End Namespace

Namespace DevExpress.LookAndFeel

    ''' <summary>The style and skin a control paints with; unless told otherwise it follows Default.</summary>
    Public Class UserLookAndFeel
        Implements Skins.ISkinProvider

        Private Shared _default As UserLookAndFeel

        ''' <summary>The application-wide look and feel.</summary>
        Public Shared ReadOnly Property [Default] As UserLookAndFeel
            Get
                If _default Is Nothing Then _default = New UserLookAndFeel(Nothing) With {.UseDefaultLookAndFeel = False, ._skinName = "DevExpress Style"}
                Return _default
            End Get
        End Property

        Public Event StyleChanged As EventHandler

        Private ReadOnly _owner As Object
        Private _useDefault As Boolean = True
        Private _skinName As String = "DevExpress Style"
        Private _style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Private _useXP As Boolean = True
        Private _mask, _mask2 As Color
        Private _parent As UserLookAndFeel

        Public Sub New(owner As Object)
            _owner = owner
            If _default IsNot Nothing Then AddHandler _default.StyleChanged, AddressOf Parent_StyleChanged
        End Sub

        Public ReadOnly Property Owner As Object
            Get
                Return _owner
            End Get
        End Property

        ''' <summary>The look and feel this one follows while UseDefaultLookAndFeel is True.</summary>
        Public Property ParentLookAndFeel As UserLookAndFeel
            Get
                Return _parent
            End Get
            Set(value As UserLookAndFeel)
                _parent = value
                OnStyleChanged()
            End Set
        End Property

        Private Sub Parent_StyleChanged(sender As Object, e As EventArgs)
            If _useDefault Then OnStyleChanged()
        End Sub

        Protected Overridable Sub OnStyleChanged()
            RaiseEvent StyleChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The settings in force: Default (or the parent) while UseDefaultLookAndFeel is True.</summary>
        Public ReadOnly Property ActiveLookAndFeel As UserLookAndFeel
            Get
                If _useDefault AndAlso Me IsNot _default Then
                    Return If(_parent, [Default]).ActiveLookAndFeel
                End If
                Return Me
            End Get
        End Property

        Public Property UseDefaultLookAndFeel As Boolean
            Get
                Return _useDefault
            End Get
            Set(value As Boolean)
                If _useDefault = value Then Return
                _useDefault = value
                OnStyleChanged()
            End Set
        End Property

        Public Property SkinName As String Implements Skins.ISkinProvider.SkinName
            Get
                Return _skinName
            End Get
            Set(value As String)
                If _skinName = value Then Return
                _skinName = value
                OnStyleChanged()
            End Set
        End Property

        Public Property Style As LookAndFeelStyle
            Get
                Return _style
            End Get
            Set(value As LookAndFeelStyle)
                If _style = value Then Return
                _style = value
                OnStyleChanged()
            End Set
        End Property

        Public Property UseWindowsXPTheme As Boolean
            Get
                Return _useXP
            End Get
            Set(value As Boolean)
                _useXP = value
                OnStyleChanged()
            End Set
        End Property

        Public Property SkinMaskColor As Color
            Get
                Return _mask
            End Get
            Set(value As Color)
                _mask = value
                OnStyleChanged()
            End Set
        End Property

        Public Property SkinMaskColor2 As Color
            Get
                Return _mask2
            End Get
            Set(value As Color)
                _mask2 = value
                OnStyleChanged()
            End Set
        End Property

        ''' <summary>Paints with the named skin from now on.</summary>
        Public Sub SetSkinStyle(skinName As String)
            _style = LookAndFeelStyle.Skin
            _useXP = False
            _skinName = skinName
            If Me IsNot _default Then _useDefault = False
            OnStyleChanged()
        End Sub

        Public Sub SetSkinStyle(style As SkinStyle)
            Select Case style
                Case SkinStyle.Office2013 : SetSkinStyle("Office 2013")
                Case SkinStyle.Office2019Colorful : SetSkinStyle("Office 2019 Colorful")
                Case SkinStyle.Office2019White : SetSkinStyle("Office 2019 White")
                Case SkinStyle.TheBezier : SetSkinStyle("The Bezier")
                Case SkinStyle.VisualStudio2013Light : SetSkinStyle("Visual Studio 2013 Light")
                Case Else : SetSkinStyle("DevExpress Style")
            End Select
        End Sub

        Public Sub SetFlatStyle()
            Style = LookAndFeelStyle.Flat
        End Sub

        Public Sub SetUltraFlatStyle()
            Style = LookAndFeelStyle.UltraFlat
        End Sub

        ''' <summary>A colour of the active skin (e.g. "Control", "Window", "Hottrack").</summary>
        Public Function GetSkinColor(name As String) As Color
            Return Skins.CommonSkins.GetSkin(ActiveLookAndFeel).Colors.GetColor(name)
        End Function

        Public Sub Assign(source As UserLookAndFeel)
            If source Is Nothing Then Return
            _useDefault = source._useDefault : _skinName = source._skinName : _style = source._style
            _useXP = source._useXP : _mask = source._mask : _mask2 = source._mask2
            OnStyleChanged()
        End Sub

        Public Sub Reset()
            Assign(New UserLookAndFeel(_owner))
        End Sub
    End Class

End Namespace
