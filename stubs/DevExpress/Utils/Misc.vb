' Stand-in for smaller DevExpress.Utils types: KeyShortcut, DXMouseEventArgs, CheckObjectInfoArgs
' (declared here rather than in a DevExpress.Utils.Drawing namespace, so that files importing
' DevExpress.Utils keep reading Drawing.Color as System.Drawing.Color), PeekFormButton,
' Svg.SvgImage, Behaviors.BehaviorManager and the Layout table-panel rows and columns.

Imports System.ComponentModel

Namespace DevExpress.Utils

    ''' <summary>A keyboard shortcut.</summary>
    Public Class KeyShortcut
        Public Shared ReadOnly Empty As New KeyShortcut(Keys.None)

        Public Sub New()
            Me.New(Keys.None)
        End Sub

        Public Sub New(key As Keys)
            Me.Key = key
        End Sub

        Public ReadOnly Property Key As Keys

        Public ReadOnly Property IsExist As Boolean
            Get
                Return Key <> Keys.None
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return If(IsExist, New KeysConverter().ConvertToString(Key), "")
        End Function
    End Class

    ''' <summary>Mouse arguments that a handler can mark as handled.</summary>
    Public Class DXMouseEventArgs
        Inherits MouseEventArgs

        Public Sub New(buttons As MouseButtons, clicks As Integer, x As Integer, y As Integer, delta As Integer)
            MyBase.New(buttons, clicks, x, y, delta)
        End Sub

        Public Property Handled As Boolean

        ''' <summary>The arguments themselves when they are DXMouseEventArgs, otherwise a copy.</summary>
        Public Shared Function GetMouseArgs(e As MouseEventArgs) As DXMouseEventArgs
            Dim dx As DXMouseEventArgs = TryCast(e, DXMouseEventArgs)
            If dx IsNot Nothing Then Return dx
            Return New DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)
        End Function
    End Class

    ''' <summary>What a check box painter draws: where, with which graphics and in which style.</summary>
    Public Class CheckObjectInfoArgs
        Inherits EventArgs

        Public Property Graphics As Graphics
        Public Property CheckStyle As DevExpress.XtraEditors.Controls.CheckStyles
        Public Property CheckState As CheckState
        Public Property Bounds As Rectangle
        Public Property GlyphRect As Rectangle
        Public Property Caption As String = ""
        Public ReadOnly Property Appearance As New AppearanceObject()
    End Class

    ''' <summary>The peek button of a flyout panel's button panel.</summary>
    Public Class PeekFormButton
        Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton, DevExpress.XtraEditors.ButtonPanel.IButtonProperties

        Public ReadOnly Property Properties As DevExpress.XtraEditors.ButtonPanel.IButtonProperties Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Properties
            Get
                Return Me
            End Get
        End Property

        Public Property Caption As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Caption
        Public Property Image As Image Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Image
        Public Property ToolTip As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.ToolTip
        Public Property Visible As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Visible
        Public Property Enabled As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Enabled
        Public Property Checked As Boolean Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Checked
        Public Property Tag As Object Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Tag
        Public Property UseCaption As Boolean Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.UseCaption
        Public Property Style As DevExpress.XtraEditors.ButtonPanel.ButtonStyle Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.Style
        Public Property GroupIndex As Integer = -1 Implements DevExpress.XtraEditors.ButtonPanel.IButtonProperties.GroupIndex
    End Class

    Public Class FlyoutPanelEventArgs
        Inherits EventArgs
        Public Property Cancel As Boolean
    End Class

End Namespace

Namespace DevExpress.Utils.Svg

    ''' <summary>An SVG picture, kept as its XML text; Render draws a plain bitmap of its size.</summary>
    <Serializable>
    Public Class SvgImage
        Public Sub New()
        End Sub

        Public Sub New(stream As IO.Stream)
            Using r As New IO.StreamReader(stream)
                Xml = r.ReadToEnd()
            End Using
        End Sub

        Public Property Xml As String = ""
        ''' <summary>
        ''' Width and Height stay 16 whatever the SVG text says, because the stream is stored as
        ''' text and never parsed; DevExpress takes the picture's size from the SVG document itself.
        ''' </summary>
        Public Property Width As Double = 16
        Public Property Height As Double = 16

        Public Shared Function FromFile(path As String) As SvgImage
            Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read)
                Return New SvgImage(fs)
            End Using
        End Function

        ''' <summary>A transparent bitmap of the picture's size (SVG shapes are not drawn).</summary>
        Public Function Render(palette As Object) As Image
            Return New Bitmap(Math.Max(1, CInt(Width)), Math.Max(1, CInt(Height)))
        End Function
    End Class

End Namespace

Namespace DevExpress.Utils.Behaviors

    ''' <summary>A component that attaches behaviors to controls; the program adds none in code.</summary>
    Public Class BehaviorManager
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Layout

    ''' <summary>Common part of a table panel's rows and columns.</summary>
    Public MustInherit Class TablePanelEntity
        Protected Sub New(style As TablePanelEntityStyle, size As Single)
            Me.Style = style
            Me.Size = size
        End Sub

        Public Property Style As TablePanelEntityStyle
        Public Property Size As Single
        Public Property Visible As Boolean = True

        ''' <summary>The matching Windows Forms table-layout style.</summary>
        Public Function ToSizeType() As SizeType
            Select Case Style
                Case TablePanelEntityStyle.AutoSize : Return SizeType.AutoSize
                Case TablePanelEntityStyle.Relative : Return SizeType.Percent
                Case Else : Return SizeType.Absolute
            End Select
        End Function
    End Class

    Public Class TablePanelColumn
        Inherits TablePanelEntity
        Public Sub New()
            MyBase.New(TablePanelEntityStyle.Relative, 1.0F)
        End Sub
        Public Sub New(style As TablePanelEntityStyle, width As Single)
            MyBase.New(style, width)
        End Sub
        Public Property Width As Single
            Get
                Return Size
            End Get
            Set(value As Single)
                Size = value
            End Set
        End Property
    End Class

    Public Class TablePanelRow
        Inherits TablePanelEntity
        Public Sub New()
            MyBase.New(TablePanelEntityStyle.AutoSize, 1.0F)
        End Sub
        Public Sub New(style As TablePanelEntityStyle, height As Single)
            MyBase.New(style, height)
        End Sub
        Public Property Height As Single
            Get
                Return Size
            End Get
            Set(value As Single)
                Size = value
            End Set
        End Property
    End Class

End Namespace
