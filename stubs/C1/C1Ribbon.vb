' Stand-in for the ComponentOne C1Ribbon status bar and its items (namespace C1.Win.C1Ribbon),
' built on the Windows Forms status strip and tool strip items.

Imports System.ComponentModel

Namespace C1.Win.C1Ribbon

    ''' <summary>
    ''' Imitates the ribbon status bar on the Windows Forms status strip. A spring label added first
    ''' pushes everything added through RightPaneItems to the right end, and the item classes map
    ''' their properties onto the tool strip item or hosted TrackBar they wrap. VisualStyle is only
    ''' stored and changes nothing on screen, unlike the library, where it sets the bar's look.
    ''' </summary>
    Public Enum VisualStyle
        Custom = 0
        Office2010Black = 1
    End Enum

    ''' <summary>A status bar whose right pane holds ribbon items.</summary>
    Public Class C1StatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Private ReadOnly _rightPane As RibbonItemCollection
        Private ReadOnly _spring As New ToolStripStatusLabel With {.Spring = True}

        Public Sub New()
            Items.Add(_spring)
            _rightPane = New RibbonItemCollection(Me)
        End Sub

        ''' <summary>The items shown at the right end of the bar.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property RightPaneItems As RibbonItemCollection
            Get
                Return _rightPane
            End Get
        End Property

        Public Property VisualStyle As VisualStyle = VisualStyle.Custom

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    ''' <summary>
    ''' Offers only Add, unlike the library's collection, which also removes, counts and indexes
    ''' items.
    ''' </summary>
    Public Class RibbonItemCollection
        Private ReadOnly _owner As ToolStrip

        Friend Sub New(owner As ToolStrip)
            _owner = owner
        End Sub

        ''' <summary>Adds an item after the ones already in the pane.</summary>
        Public Function Add(item As ToolStripItem) As Integer
            Return _owner.Items.Add(item)
        End Function
    End Class

    Public Class RibbonLabel
        Inherits ToolStripLabel
    End Class

    Public Class RibbonSeparator
        Inherits ToolStripSeparator
    End Class

    Public Class RibbonButton
        Inherits ToolStripButton

        Private _largeImage As Image

        Public Property ToolTip As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property

        Public Property SmallImage As Image
            Get
                Return Image
            End Get
            Set(value As Image)
                Image = value
            End Set
        End Property

        ''' <summary>The image for large display; shown when no small image is set.</summary>
        Public Property LargeImage As Image
            Get
                Return _largeImage
            End Get
            Set(value As Image)
                _largeImage = value
                If Image Is Nothing Then Image = value
            End Set
        End Property
    End Class

    ''' <summary>A slider hosted in the bar; ValueChanged follows the slider.</summary>
    Public Class RibbonTrackBar
        Inherits ToolStripControlHost

        Public Event ValueChanged As EventHandler

        Public Sub New()
            MyBase.New(New TrackBar With {.AutoSize = False, .Height = 20, .TickStyle = TickStyle.None, .Minimum = 0, .Maximum = 100})
            AutoSize = False
            AddHandler Slider.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Private ReadOnly Property Slider As TrackBar
            Get
                Return DirectCast(Control, TrackBar)
            End Get
        End Property

        Public Property Minimum As Integer
            Get
                Return Slider.Minimum
            End Get
            Set(value As Integer)
                Slider.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return Slider.Maximum
            End Get
            Set(value As Integer)
                Slider.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return Slider.Value
            End Get
            Set(value As Integer)
                Slider.Value = Math.Max(Slider.Minimum, Math.Min(Slider.Maximum, value))
            End Set
        End Property

        ''' <summary>How far one arrow-key or click step moves the slider.</summary>
        Public Property StepFrequency As Integer
            Get
                Return Slider.SmallChange
            End Get
            Set(value As Integer)
                Slider.SmallChange = Math.Max(1, value)
                Slider.LargeChange = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>Distance between tick marks; 0 shows none.</summary>
        Public Property TickFrequency As Integer
            Get
                Return If(Slider.TickStyle = TickStyle.None, 0, Slider.TickFrequency)
            End Get
            Set(value As Integer)
                If value <= 0 Then
                    Slider.TickStyle = TickStyle.None
                Else
                    Slider.TickStyle = TickStyle.BottomRight
                    Slider.TickFrequency = value
                End If
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return ToolTipText
            End Get
            Set(value As String)
                ToolTipText = value
            End Set
        End Property
    End Class

End Namespace
